Public Class form_sl2_gen_timing_options

    'close button 
    Private Sub form_sl2_gen_timing_options_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' Cancelling the close and hiding instead keeps this one instance alive, so pop() can show
        ' it again with its selections intact.
        If e.CloseReason <> System.Windows.Forms.CloseReason.UserClosing Then Exit Sub
        e.Cancel = True
        Me.Hide()
    End Sub

    Private Sub form_sl2_gen_timing_options_Load(sender As Object, e As EventArgs) Handles MyBase.Load

    End Sub
    Public Sub pop()

        Me.TopMost = True
        Me.BringToFront()
        If (Me.Visible = False) Then
            Me.Show()
            ' Centers this form on Form1, but only when it first appears. E.g. Form1.Left 100,
            ' Width 800 and Me.Width 400 give (200+800)/2-200 = 300.
            Me.Left = ((2 * Form1.Left) + Form1.Width) / 2 - Me.Width / 2
            Me.Top = ((2 * Form1.Top) + Form1.Height) / 2 - Me.Height / 2
        End If
        Me.Refresh()

        but_ok.Focus()

    End Sub
    ''' <summary>
    ''' The index is copied straight across, so both combos must list their rates in the same order.
    ''' </summary>
    Public Sub gen_samp_rate_combo_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles gen_samp_rate_combo.SelectedIndexChanged
        'set the sampling rate:
        form_scanalogic2.sampling_rate_combo.SelectedIndex = gen_samp_rate_combo.SelectedIndex

        With Form_sl2_gen.pwm_carrier_freq
            'update pwm slider
            'carrier: 1/2 cycles per second
            .Maximum = (1 / Form1.sample_period_ms) / 10 * 1000
            .Value = .Maximum
            .Minimum = 100
            'begin with 10 samples period
            .SmallChange = 100
            .LargeChange = 1000
            .Value = (.Maximum + .Minimum) / 2
        End With


        'update the envelope frequency for the pwm slider: 1/2 per sec
        With Form_sl2_gen.pwm_envelope_freq
            ' The envelope is capped at a tenth of the carrier value set just above, so this block
            ' must run after the carrier block.
            .Maximum = Form_sl2_gen.pwm_carrier_freq.Value / 10
            .Value = .Maximum
            .Minimum = 5
            .SmallChange = 5
            .LargeChange = 50
            .Value = (.Maximum + .Minimum) / 2
        End With


        'update our variables with the new freqquencies:
        Form_sl2_gen.update_pwm_variables()


        '------fm stuff--------
        With Form_sl2_gen.fm_carrier_f_max
            ' The top is half the sample rate and the bottom is a period of 100 samples.
            .Maximum = (1 / Form1.sample_period_ms) / 2 * 1000
            .Value = .Maximum
            'begin with 100 samples period
            .Minimum = (1 / Form1.sample_period_ms) / 100 * 1000
            .SmallChange = .Minimum
            .LargeChange = .Minimum * 10
            .Value = .Maximum
        End With
        With Form_sl2_gen.fm_carrier_f_min
            .Maximum = (1 / Form1.sample_period_ms) / 2 * 1000
            .Value = .Maximum
            'begin with 100 samples period
            .Minimum = (1 / Form1.sample_period_ms) / 100 * 1000
            .SmallChange = .Minimum
            .LargeChange = .Minimum * 10
            ' f_max starts at its top and f_min at its bottom, giving the widest span.
            .Value = .Minimum
        End With

        With Form_sl2_gen.fm_env_freq
            'first, put a slider on the envelope frequecy, which is also relative to the sample rate
            '1/2 cycle per second, means 2 * sample_period_ms per cycle
            .Maximum = (1 / Form1.sample_period_ms) / 1000 * 1000
            .Value = .Maximum
            .Minimum = 5
            .SmallChange = .Minimum
            .LargeChange = .Minimum * 10
            .Value = (.Maximum + .Minimum) / 2
        End With


        With Form_sl2_gen.simple_freq
            .Maximum = (1 / Form1.sample_period_ms) / 2 * 1000
            .Value = .Maximum
            .Minimum = (1 / Form1.sample_period_ms) / 100 * 1000
            .SmallChange = .Minimum
            .LargeChange = .Minimum * 10
            .Value = (.Maximum + .Minimum) / 2
        End With


        'then, based on the env freq, calculate actual carrier frequency values:
        Form_sl2_gen.update_fm_variables()

        'update the MAX BAUD LABEL:
        Form_sl2_gen.Label56.Text = "Max. BAUD rate: " & Str(1000 / Form1.sample_period_ms)

    End Sub

    Private Sub gen_samp_depth_SelectedIndexChanged(sender As Object, e As EventArgs) Handles gen_samp_depth.SelectedIndexChanged
        'set the sampling depth in the DAQ (copying what's in the generator options)
        form_scanalogic2.sampling_depth.SelectedIndex = gen_samp_depth.SelectedIndex
        data_builder_modified = True
    End Sub
   
    Private Sub but_add_dec_Click(sender As Object, e As EventArgs) Handles but_ok.Click
        Me.Hide()
        Form1.new_workspace(False)
        data_builder_modified = True
    End Sub

End Class
