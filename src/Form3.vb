' Builds a pulse-width-modulated test signal on one logic channel: a train of fixed-length carrier
' periods whose high time follows a sine, triangle or sawtooth envelope. Load copies the depth and
' rate choices from form_scanalogic2, and the rate handler then sets the sample period and default
' frequency limits. Button1_Click, which Enter also triggers, validates the inputs and writes one
' 0/1 value per sample into plot through merge_data, which overwrites, ANDs or ORs according to
' the radios. It then packs plot into bytes in brute_samples and switches the direction combo to
' index 1. Escape and Cancel instead restore the direction index saved when the form was
' activated.
Imports System.Math
Public Class Form3

    'Private Definitions
    Dim samples_per_carrier_period As Integer
    ''' <summary>
    ''' Set in Button1_Click to a whole number of carrier periods times the samples per carrier
    ''' period, so each envelope cycle ends on a carrier boundary.
    ''' </summary>
    Dim samples_per_envelope_period As Integer
    ''' <summary>
    ''' Set in milliseconds by the rate handler from the selected rate index; the carrier frequency
    ''' check divides by it.
    ''' </summary>
    Dim sample_period_ms As Double
    Dim carrier_frequency As Double
    Dim envelope_frequency As Double
    ''' <summary>
    ''' Untyped holder for the direction combo index seen on load or activation; Escape and Cancel
    ''' write it back so a cancelled dialog leaves the main form's mode as it was.
    ''' </summary>
    Dim old_data_direction_combo
    ''' <summary>
    ''' Saved on every activation, not just on load, because the form is hidden and reshown rather
    ''' than recreated.
    ''' </summary>
    Private Sub Form3_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        old_data_direction_combo = form_scanalogic2.data_direction_combo.SelectedIndex
    End Sub

    Private Sub Form3_Deactivate(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Deactivate
        Form1.Enabled = True
    End Sub

    Private Sub Form3_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Enter

    End Sub

    ''' <summary>
    ''' Escape (character 27) is handled like Cancel; Enter (vbCr) runs the same path as the
    ''' generate button.
    ''' </summary>
    Private Sub Form3_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles MyBase.KeyPress
        If e.KeyChar.ToString = Chr(27) Then
            form_scanalogic2.data_direction_combo.SelectedIndex = old_data_direction_combo
            Me.Hide()
        End If
        If e.KeyChar.ToString = vbCr Then Button1_Click(sender, e)
    End Sub

    Private Sub Form3_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Leave
        Form1.Focus()
        Form1.TopMost = True
    End Sub

    Private Sub Form3_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        old_data_direction_combo = form_scanalogic2.data_direction_combo.SelectedIndex

        'Default waveform
        wavefrom_combo.SelectedIndex = 0

        'Populate combo boxes 
        duty_max.Items.Clear()
        duty_min.Items.Clear()

        Dim i As Integer = 0
        ' Items 0 to 100 are added in order, so each duty combo's SelectedIndex equals the
        ' percentage its item shows; the duty handlers rely on this.
        For i = 0 To 100
            duty_max.Items.Add(i.ToString)
            duty_min.Items.Add(i.ToString)
        Next
        duty_min.SelectedIndex = 0
        duty_max.SelectedIndex = 100

        sampling_depth.Items.Clear()
        ' Mirrors the main form's depth list item for item, so the two combos' indexes stay
        ' interchangeable and the depth handler can copy the index straight back.
        For Each Item In form_scanalogic2.sampling_depth.Items
            sampling_depth.Items.Add(Item)
        Next
        sampling_depth.SelectedIndex = form_scanalogic2.sampling_depth.SelectedIndex

        ' When this changes the index, it raises the rate handler, which fills in sample_period_ms
        ' and the default frequency texts.
        sampling_rate_combo.SelectedIndex = form_scanalogic2.sampling_rate_combo.SelectedIndex
        target_channel_combo.SelectedIndex = 0

    End Sub

    Private Sub radio_overwrite_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles radio_overwrite.CheckedChanged

    End Sub

    Private Sub carrier_freq_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles carrier_freq.Leave

    End Sub

    Private Sub carrier_freq_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles carrier_freq.TextChanged

    End Sub

    ''' <summary>
    ''' val is 0 or 1. Overwrite replaces the sample, AND leaves a high only where the old and new
    ''' samples were both high, and any other radio state ORs the new value in.
    ''' </summary>
    Public Sub merge_data(ByVal channel, ByVal sample, ByVal val)

        If radio_overwrite.Checked Then
            plot(channel, sample) = val
        ElseIf radio_and.Checked Then
            plot(channel, sample) = val And plot(channel, sample)
        Else
            plot(channel, sample) = val Or plot(channel, sample)
        End If

    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click

        Dim lag_angle As Double
        Dim i As Double
        Dim j As Double
        Dim k As Double
        Dim target_channel_index As Integer
        Dim low_pulse_samples As Integer
        Dim high_pulse_samples As Integer
        Dim pulse_samples As Integer
        Dim lower_high As Boolean
        Dim lag_count As Integer
        Dim env_start As Double
        Dim pulse_start As Double
        Dim depth_max As Double
        Dim data_sample As Double
        Dim sampling_resolution As Integer
        Dim data_sample_byte As Byte
        Dim data_bit As Integer

        ' Refresh paints the centred wait label before the generation loops, which run on the UI
        ' thread and keep it busy until they finish.
        wait_label.Visible = True
        wait_label.Left = (Me.Width / 2) - (wait_label.Width / 2)
        wait_label.Top = (Me.Height / 2) - (wait_label.Height / 2)
        Me.Refresh()

        ' The carrier, in kHz, must be nonzero, at least 0.005, at most 20000, and at most a tenth
        ' of the sample rate. For example, a 0.001 ms period gives a 100 kHz limit. Text that Val
        ' cannot read becomes 0 and is rejected.
        If Val(carrier_freq.Text) = 0 Or Val(carrier_freq.Text) > 20000 Or Val(carrier_freq.Text) > (1 / (sample_period_ms)) / 10 Or Val(carrier_freq.Text) < 0.005 Then
            MsgBox("Error in carrier frequency", , "SCANALOGIC 2")
            wait_label.Visible = False
            Exit Sub
        End If

        ' Capping the envelope at a tenth of the carrier ensures that each envelope cycle spans at
        ' least ten carrier periods.
        If Val(env_freq.Text) = 0 Or Val(env_freq.Text) > 20000 Or Val(env_freq.Text) > (Val(carrier_freq.Text) / 10) Or Val(env_freq.Text) < 0.0005 Then
            MsgBox("Error in envelope frequency", , "SCANALOGIC 2")
            wait_label.Visible = False
            Exit Sub

        End If

        If Val(lag.Text) < 0 Or Val(lag.Text) > 360 Then
            MsgBox("Error in phase lag angle", , "SCANALOGIC 2")
            wait_label.Visible = False
            Exit Sub
        End If

        Form1.changes_occured = True

        'Calculate timing parameters
        carrier_frequency = Val(carrier_freq.Text)
        envelope_frequency = Val(env_freq.Text)

        ' Each case is the sample rate in kHz (1 divided by sample_period_ms for the same index)
        ' divided by the carrier, rounded on assignment to Integer. Example: index 4 (1000 kHz)
        ' with a 30 kHz carrier gives 1000/30 = 33.3, stored as 33.
        Select Case (sampling_rate_combo.SelectedIndex)
            Case 0
                samples_per_carrier_period = (1000 * 20) / carrier_frequency
            Case 1
                samples_per_carrier_period = (1000 * 10) / carrier_frequency
            Case 2
                samples_per_carrier_period = (1000 * 5) / carrier_frequency
            Case 3
                samples_per_carrier_period = (1000 * 2.5) / carrier_frequency
            Case 4
                samples_per_carrier_period = (1000 * 1) / carrier_frequency
            Case 5
                samples_per_carrier_period = (1000 * 0.5) / carrier_frequency
            Case 6
                samples_per_carrier_period = (1000 * 0.25) / carrier_frequency
            Case 7
                samples_per_carrier_period = (1000 * 0.1) / carrier_frequency
            Case 8
                samples_per_carrier_period = (1000 * 0.05) / carrier_frequency
            Case 9
                samples_per_carrier_period = (1000 * 0.01) / carrier_frequency
            Case 10
                samples_per_carrier_period = (1000 * 0.00125) / carrier_frequency
        End Select


        ' Stores the period that the rounded count implies. Example: 1/(33*30) ≈ 0.00101 ms, not
        ' the nominal 0.001.
        Form1.sample_period_ms = 1 / (samples_per_carrier_period * carrier_frequency)

        ' Example: a 30 kHz carrier with a 3 kHz envelope gives CInt(10) = 10 periods, times 33 =
        ' 330 samples.
        samples_per_envelope_period = CInt(carrier_frequency / envelope_frequency) * samples_per_carrier_period

        ' Duty percentages become sample counts within one carrier period. Example: 0% and 100% of
        ' 33 give 0 and 33.
        low_pulse_samples = (samples_per_carrier_period * Val(duty_min.SelectedItem)) / 100
        high_pulse_samples = (samples_per_carrier_period * Val(duty_max.SelectedItem)) / 100

        target_channel_index = target_channel_combo.SelectedIndex

        Select Case wavefrom_combo.SelectedIndex

            Case 0 'SIN
                ' The lag in degrees is converted to a negative angle in radians. Each carrier
                ' period then advances the angle by 2π·spc/spe, one full turn per envelope cycle,
                ' and the angle carries over between envelope cycles.
                lag_angle = -2 * (PI * Val(lag.Text) / 360)
                For j = 0 To Val(sampling_depth.SelectedItem) Step samples_per_envelope_period
                    For k = j To j + samples_per_envelope_period Step samples_per_carrier_period
                        lag_angle = lag_angle + (2 * (PI * samples_per_carrier_period / samples_per_envelope_period))
                        ' Maps sine −1..+1 onto low..high samples. Example with lag 0, 10 periods
                        ' and 0..33: the first angle is 2π/10, sin ≈ 0.588, and floor(0.794*33) =
                        ' 26 samples high.
                        pulse_samples = low_pulse_samples + Floor(((Sin(lag_angle) + 1) / 2) * (high_pulse_samples - low_pulse_samples))
                        For i = k To k + samples_per_carrier_period
                            ' The signal stops at the selected depth, so a final carrier period
                            ' can be cut short.
                            If i > Val(sampling_depth.SelectedItem) Then Exit For
                            If ((i - k) < pulse_samples) Then
                                Call merge_data(target_channel_index, i, 1)
                            Else
                                Call merge_data(target_channel_index, i, 0)
                            End If
                        Next i
                    Next k
                Next j

            Case 1 'TRIANGLE
                ' lag_count is the position along the triangle, 0 to spe, and lower_high is true
                ' while it rises. Both are recomputed at the start of each envelope cycle.
                lower_high = True
                For env_start = 0 To Val(sampling_depth.SelectedItem) Step samples_per_envelope_period
                    ' A lag of 0 to 180 starts the ramp falling from lag·spe/180. A larger lag
                    ' wraps by spe and starts it rising. Example with spe 330: a lag of 90 gives
                    ' −165, so the ramp falls from 165; a lag of 270 gives −495, then −165, then
                    ' 165, so the ramp rises from 165.
                    lag_count = -Floor(Val(lag.Text) * samples_per_envelope_period / 180)
                    While lag_count < 0
                        If (Val(lag.Text)) <= 180 Then
                            lower_high = False
                            lag_count = -lag_count
                        Else
                            lag_count = lag_count + samples_per_envelope_period
                            lower_high = True
                        End If
                    End While
                    For pulse_start = env_start To env_start + samples_per_envelope_period Step samples_per_carrier_period
                        If lower_high = True Then
                            ' The position moves two carrier periods per step, so one full sweep
                            ' between 0 and spe takes half an envelope cycle. The checks below
                            ' clamp it at 0 and spe and reverse direction there.
                            lag_count = lag_count + (2 * samples_per_carrier_period)
                        Else
                            lag_count = lag_count - (2 * samples_per_carrier_period)
                        End If
                        If lag_count < 0 Then
                            If lower_high = False Then
                                lower_high = True
                                lag_count = 0
                            Else
                                lag_count = lag_count + samples_per_envelope_period
                            End If
                        ElseIf lag_count > samples_per_envelope_period Then
                            If lower_high = True Then
                                lower_high = False
                                lag_count = samples_per_envelope_period
                            Else
                                lag_count = lag_count - samples_per_envelope_period
                            End If
                        End If
                        ' The rounded fraction of high is added to low. The waveform handler
                        ' forces low to 0 and high to a full period for this waveform, so the
                        ' pulse spans 0 to spc samples.
                        pulse_samples = low_pulse_samples + Floor(((high_pulse_samples * (lag_count / samples_per_envelope_period)) + (0.5)))
                        For depth_max = pulse_start To pulse_start + samples_per_carrier_period
                            If depth_max > Val(sampling_depth.SelectedItem) Then Exit For
                            If ((depth_max - pulse_start) < pulse_samples) Then
                                Call merge_data(target_channel_index, depth_max, 1)
                            Else
                                Call merge_data(target_channel_index, depth_max, 0)
                            End If
                        Next depth_max
                    Next pulse_start
                Next env_start

            Case 2 'SAWTOOTH
                lag_angle = 0
                For env_start = 0 To Val(sampling_depth.SelectedItem) Step samples_per_envelope_period
                    ' The sawtooth is offset by lag/360 of an envelope cycle and climbs one
                    ' carrier period per step, wrapping into the range 0 to spe. Example with spe
                    ' 330 and a lag of 90: −82, then −49 on the first step, then 281 after the
                    ' wrap.
                    lag_count = (-Floor(Val(lag.Text) * samples_per_envelope_period / 360))
                    For pulse_start = env_start To env_start + samples_per_envelope_period Step samples_per_carrier_period
                        lag_count = lag_count + samples_per_carrier_period
                        If lag_count < 0 Then
                            lag_count = lag_count + samples_per_envelope_period
                        End If
                        If lag_count > samples_per_envelope_period Then
                            lag_count = lag_count - samples_per_envelope_period
                        End If
                        pulse_samples = low_pulse_samples + Floor((high_pulse_samples * (lag_count / samples_per_envelope_period)))
                        For depth_max = pulse_start To pulse_start + samples_per_carrier_period
                            If depth_max > Val(sampling_depth.SelectedItem) Then Exit For
                            If ((depth_max - pulse_start) < pulse_samples) Then
                                Call merge_data(target_channel_index, depth_max, 1)
                            Else
                                Call merge_data(target_channel_index, depth_max, 0)
                            End If
                        Next depth_max
                    Next pulse_start
                Next env_start
        End Select

        ' Packs eight plot samples per byte, with the earliest sample in the most significant bit.
        ' Example: samples 1,1,0,0,0,0,0,0 give 128 + 64 = 192.
        For data_sample = 0 To Val(sampling_depth.SelectedItem) / 8
            data_sample_byte = 0
            For data_bit = 0 To 7 Step 1
                sampling_resolution = plot(target_channel_index, (data_sample * 8) + (data_bit))
                data_sample_byte = data_sample_byte + (sampling_resolution * (2 ^ (7 - (data_bit))))
            Next
            brute_samples(target_channel_index, data_sample) = data_sample_byte
        Next data_sample

        sampling_done = True
        Form1.drawing_changed = True

        Form1.n_samples_v2 = Val(sampling_depth.SelectedItem)

        wait_label.Visible = False
        Me.Hide()

        Form1.log("Data generated on Channel " & (target_channel_index + 1).ToString & ".", 1) 'LOG
        Form1.log("Device have been set to generator mode.", 1)
        ' Index 1 is generator mode. Cancel and Escape restore the index saved at activation instead.
        form_scanalogic2.data_direction_combo.SelectedIndex = 1

    End Sub

    Private Sub Form3_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown

    End Sub


    ''' <summary>
    ''' Cancel hides the form without generating and puts back the direction index saved on
    ''' activation.
    ''' </summary>
    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cancel_button.Click
        form_scanalogic2.data_direction_combo.SelectedIndex = old_data_direction_combo
        Me.Hide()

    End Sub

    Private Sub TabPage1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TabPage1.Click

    End Sub

    Private Sub TabPage1_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TabPage1.Enter

    End Sub

    ''' <summary>
    ''' Pushes the rate index to the main form, sets the sample period in ms for that index, and
    ''' then resets the carrier to its largest allowed value (a tenth of the sample rate) and the
    ''' envelope to a tenth of that. Example: index 4 gives 0.001 ms, so the carrier becomes 100 and
    ''' the envelope 10.
    ''' </summary>
    Private Sub sampling_rate_combo_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles sampling_rate_combo.SelectedIndexChanged
        form_scanalogic2.sampling_rate_combo.SelectedIndex = sampling_rate_combo.SelectedIndex

        Select Case sampling_rate_combo.SelectedIndex

            Case 0
                sample_period_ms = 0.00005
            Case 1
                sample_period_ms = 0.0001
            Case 2
                sample_period_ms = 0.0002
            Case 3
                sample_period_ms = 0.0004
            Case 4
                sample_period_ms = 0.001
            Case 5
                sample_period_ms = 0.002
            Case 6
                sample_period_ms = 0.004
            Case 7
                sample_period_ms = 0.01
            Case 8
                sample_period_ms = 0.02
            Case 9
                sample_period_ms = 0.1
            Case 10
                sample_period_ms = 0.8

        End Select


        ' Str puts a leading space before positive numbers; Val ignores it when the texts are read
        ' back.
        carrier_freq.Text = Str(1 / (sample_period_ms) / 10)
        env_freq.Text = Str(Val(carrier_freq.Text) / 10)

        Label4.Text = "KHz. (MAX=" & carrier_freq.Text & ")"
        Label7.Text = "KHz. (MAX=" & env_freq.Text & " )"

        Label2.Text = "(MIN= 0.005 )"
        Label13.Text = "(MIN= 0.0005 )"


    End Sub

    Private Sub sampling_depth_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles sampling_depth.SelectedIndexChanged

        ' Keeps the main form's depth choice in step, relying on the two lists having identical
        ' items.
        form_scanalogic2.sampling_depth.SelectedIndex = sampling_depth.SelectedIndex

    End Sub


    Private Sub data_direction_combo_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub duty_max_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles duty_max.SelectedIndexChanged
        ' The item text equals its index, so this compares the two percentages. On a conflict, the
        ' combo just changed is set back to equal the other one.
        If duty_max.SelectedItem < duty_min.SelectedIndex Then
            MsgBox("Maximum duty cycle must be bigger or equal to minimum duty cycle", , "SCANALOGIC 2")
            duty_max.SelectedIndex = duty_min.SelectedIndex
        End If
    End Sub

    Private Sub duty_min_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles duty_min.SelectedIndexChanged
        If duty_max.SelectedItem < duty_min.SelectedIndex Then
            MsgBox("Minimum duty cycle must be smaller or equal to maximum duty cycle", , "SCANALOGIC 2")
            duty_min.SelectedIndex = duty_max.SelectedIndex
        End If
    End Sub

    Private Sub target_channel_combo_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles target_channel_combo.SelectedIndexChanged

    End Sub

    Private Sub GroupBox2_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GroupBox2.Enter

    End Sub

    Private Sub wavefrom_combo_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles wavefrom_combo.SelectedIndexChanged
        ' Triangle and sawtooth add low to a fraction of high, so they are locked to 0..100 to
        ' sweep the whole carrier period; only the sine uses the chosen range.
        If (wavefrom_combo.SelectedIndex <> 0) Then
            duty_max.SelectedIndex = 100
            duty_min.SelectedIndex = 0
            duty_max.Enabled = False
            duty_min.Enabled = False
        Else
            duty_max.Enabled = True
            duty_min.Enabled = True
        End If
    End Sub

    Private Sub env_freq_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles env_freq.TextChanged

    End Sub

    Private Sub lag_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lag.TextChanged

    End Sub
End Class
