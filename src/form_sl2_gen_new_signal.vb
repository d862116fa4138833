''' <summary>
''' A dialog where the user chooses a signal kind with three radio buttons, optionally fills in a
''' second page, and picks a target channel, then writes one entry into the shared gen_signals array
''' using values read from Form_sl2_gen. pop shows it centred on Form1 at page one, and but_ok_Click
''' either moves to page two or commits the entry. A user close or Escape only hides the form, so
''' its controls keep their state between uses. Committing also adjusts form_scanalogic2's direction
''' combo and unhides the channel on Form1, while Timer1 colours a label with the selected channel's
''' colour.
''' </summary>
Public Class form_sl2_gen_new_signal


    ''' <summary>
    ''' Each call resets the dialog to the first page and sets the button caption from RadioButton3.
    ''' The position is computed only when the form was hidden, centring it on Form1: with
    ''' Form1.Left 100 and Width 800 the centre is 500, so a 300-wide dialog gets Left 350.
    ''' </summary>
    Sub pop()
        Me.TopMost = True
        Me.BringToFront()
        If Me.Visible = False Then
            Me.Show()
            Me.Left = ((2 * Form1.Left + Form1.Width) / 2) - Me.Width / 2
            Me.Top = ((2 * Form1.Top + Form1.Height) / 2) - Me.Height / 2
        End If
        Me.Refresh()
        but_ok.Focus()
        GroupBox1.Visible = True
        GroupBox2.Visible = False
        If RadioButton3.Checked Then
            but_ok.Text = "OK"
        Else
            but_ok.Text = "Next"
        End If

    End Sub
    Private Sub form_sl2_gen_new_signal_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' Only user-initiated closes are cancelled and turned into a hide; any other close reason
        ' lets the form really close.
        If e.CloseReason <> System.Windows.Forms.CloseReason.UserClosing Then Exit Sub
        e.Cancel = True
        Me.Hide()
    End Sub
    Private Sub form_sl2_gen_new_signal_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress
        ' Chr(27) is the Escape character, which hides the dialog without committing anything.
        If e.KeyChar.ToString = Chr(27) Then
            Me.Hide()
        End If
    End Sub

    Private Sub form_sl2_gen_new_signal_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Both group boxes sit at the same point so that toggling their visibility makes them act
        ' as two pages in one place.
        GroupBox1.Location = New Point(1, 37)
        GroupBox2.Location = New Point(1, 37)
    End Sub
    ''' <summary>
    ''' Clicking a picture selects its matching radio button; the MouseEnter and MouseLeave handlers
    ''' underline that button's caption as a hover hint, always building from RadioButton1's font.
    ''' </summary>
    Private Sub PictureBox1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PictureBox1.Click
        RadioButton1.Checked = True
    End Sub
    Private Sub PictureBox2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PictureBox2.Click
        RadioButton2.Checked = True
    End Sub
    Private Sub PictureBox3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PictureBox3.Click
        RadioButton3.Checked = True
    End Sub

    Private Sub PictureBox1_MouseEnter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PictureBox1.MouseEnter
        Dim fnt As Font = New Font(RadioButton1.Font, FontStyle.Underline)
        RadioButton1.Font = fnt
    End Sub

    Private Sub PictureBox1_MouseLeave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PictureBox1.MouseLeave
        Dim fnt As Font = New Font(RadioButton1.Font, FontStyle.Regular)
        RadioButton1.Font = fnt
    End Sub

    Private Sub PictureBox2_MouseEnter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PictureBox2.MouseEnter
        Dim fnt As Font = New Font(RadioButton1.Font, FontStyle.Underline)
        RadioButton2.Font = fnt
    End Sub

    Private Sub PictureBox2_MouseLeave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PictureBox2.MouseLeave
        Dim fnt As Font = New Font(RadioButton1.Font, FontStyle.Regular)
        RadioButton2.Font = fnt
    End Sub
    Private Sub PictureBox3_MouseEnter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PictureBox3.MouseEnter
        Dim fnt As Font = New Font(RadioButton1.Font, FontStyle.Underline)
        RadioButton3.Font = fnt
    End Sub

    Private Sub PictureBox3_MouseLeave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PictureBox3.MouseLeave
        Dim fnt As Font = New Font(RadioButton1.Font, FontStyle.Regular)
        RadioButton3.Font = fnt
    End Sub

    Private Sub but_ok_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles but_ok.Click
        ' The caption doubles as the page state: "Next" only flips to page two and renames the
        ' button, so the commit happens on the following click.
        If but_ok.Text = "Next" Then
            GroupBox1.Visible = False
            GroupBox2.Visible = True
            but_ok.Text = "OK"
            Exit Sub
        End If
        Dim target_channel As Integer = target_channel_combo.SelectedIndex
        Dim j As Integer
        Dim i As Integer
        ' ReDim with the old length 0 as upper bound yields one default element, whose empty
        ' type_str makes the next test pick slot 0.
        If gen_signals.Length = 0 Then
            ReDim gen_signals(gen_signals.Length)
        End If

        ' A lone entry with no type_str is an unused placeholder and is filled without prompting.
        If (gen_signals.Length = 1) And (gen_signals(0).type_str = Nothing) Then
            i = 0
        Else
            ' A slot on the target channel is reused: if it holds a signal the user must confirm
            ' the overwrite, and answering No leaves everything unchanged. With no match the array
            ' grows by one, e.g. length 3 becomes 4 and i = 3.
            For j = 0 To gen_signals.Length - 1 Step 1
                If gen_signals(j).channel = target_channel Then
                    i = j
                    If Not gen_signals(j).type = gen_sig_type.NONE Then
                        If MsgBox("There is already a signal on channel " & (target_channel + 1).ToString & vbCrLf & "Overwrite it?", vbYesNo) = MsgBoxResult.Yes Then
                            GoTo signal_slot_found
                        Else
                            Exit Sub
                        End If
                    Else
                        GoTo signal_slot_found
                    End If

                End If
            Next
            ReDim Preserve gen_signals(gen_signals.Length)
            i = gen_signals.Length - 1
        End If
' From here i indexes the slot being filled, and fields not written below keep whatever that slot
' held before.
signal_slot_found:

        gen_signals(i).channel = target_channel
        gen_signals(i).advanced_mode = advanced_wf.Checked

        ' With index 0, a channel below 2 selects index 2 and any other selects 3; index 2 with a
        ' channel above 1 becomes 1; index 3 with a channel below 2 becomes 1; index 1 stays.
        Select Case form_scanalogic2.data_direction_combo.SelectedIndex
            Case 0 ' both
                If gen_signals(i).channel < 2 Then
                    form_scanalogic2.data_direction_combo.SelectedIndex = 2
                Else
                    form_scanalogic2.data_direction_combo.SelectedIndex = 3
                End If
            Case 1 ' in only
                'Do Nothing
            Case 2 ' out only
                If gen_signals(i).channel > 1 Then
                    form_scanalogic2.data_direction_combo.SelectedIndex = 1
                End If
            Case 3 ' in Out
                If gen_signals(i).channel < 2 Then
                    form_scanalogic2.data_direction_combo.SelectedIndex = 1
                End If
        End Select

        Dim f As Form_sl2_gen
        ' PWM needs RadioButton1 and advanced mode. FM is chosen for RadioButton2, or for
        ' RadioButton1 without advanced mode. Every case with RadioButton3 falls through to
        ' serial.
        If (RadioButton1.Checked And advanced_wf.Checked) = True Then
            ' pwm_gen - advanced
            gen_signals(i).type = gen_sig_type.PWM
            gen_signals(i).type_str = "PWM"
            f = Form_sl2_gen

            ' Frequencies are divided by 1000 and duties by 100, so a control value of 2500 is
            ' stored as 2.5 and a duty of 75 as 0.75.
            gen_signals(i).pwm.carrier_freq = f.pwm_carrier_freq.Value / 1000.0#
            gen_signals(i).pwm.env_freq = f.pwm_envelope_freq.Value / 1000.0#
            gen_signals(i).pwm.duty_max = f.pwm_duty_max.Value / 100.0#
            gen_signals(i).pwm.duty_min = f.pwm_duty_min.Value / 100.0#
            gen_signals(i).pwm.lag = f.pwm_lag.Value
            gen_signals(i).pwm.wave_form_index = f.wavefrom_combo.SelectedIndex

            f = Nothing
        ElseIf RadioButton2.Checked Or ((advanced_wf.Checked = False) And (RadioButton3.Checked = False)) Then
            ' fm_gen - simple or advanced
            gen_signals(i).type = gen_sig_type.FM
            f = Form_sl2_gen
            If advanced_wf.Checked Then
                gen_signals(i).type_str = "FM"
                gen_signals(i).fm.carrier_freq_max = f.fm_carrier_f_max.Value / 1000.0#
                gen_signals(i).fm.carrier_freq_min = f.fm_carrier_f_min.Value / 1000.0#
                gen_signals(i).fm.env_freq = f.fm_env_freq.Value / 1000.0#
                ' FM duty and lag are stored as the raw scroll values, unlike the PWM duties
                ' above.
                gen_signals(i).fm.duty = f.fm_duty_scroll.Value
                gen_signals(i).fm.lag = f.fm_lag_scroll.Value
                gen_signals(i).fm.wave_form_index = f.fm_waveform_combo.SelectedIndex
            Else
                gen_signals(i).type_str = "Simple signal"
                ' Simple mode writes fm_carrier_f_max into both max and min, so the carrier
                ' frequency does not vary. wave_form_index is not written here.
                gen_signals(i).fm.carrier_freq_max = f.fm_carrier_f_max.Value / 1000.0#
                gen_signals(i).fm.carrier_freq_min = f.fm_carrier_f_max.Value / 1000.0#
                gen_signals(i).fm.env_freq = f.fm_env_freq.Value / 1000.0#
                gen_signals(i).fm.duty = f.fm_duty_scroll.Value
                gen_signals(i).fm.lag = f.fm_lag_scroll.Value
            End If
            f = Nothing
        Else
            ' serial gen
            gen_signals(i).type = gen_sig_type.SERIAL
            gen_signals(i).type_str = "SERIAL"
            f = Form_sl2_gen
            ' The serial script is stored with a trailing newline appended.
            gen_signals(i).serial.data_script = f.serial_data_text.Text & vbNewLine
            f = Nothing
        End If
        ' The generator list is rebuilt from gen_signals, and the target channel's hidden flag is
        ' cleared so the channel is shown.
        Form_sl2_gen.rebuild_gen_list(True)
        Form1.ch_hidden(target_channel).Checked = False
        Me.Hide()
    End Sub

    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        ' Adding 1 to SelectedIndex maps no selection (-1) to case 0 and white, and indexes 0 to 3
        ' to that channel's colour in the current profile. The text takes the profile's background
        ' colour.
        Dim l As Label = Label51
        Select Case (target_channel_combo.SelectedIndex + 1)
            Case 0
                l.BackColor = Color.White
            Case 1
                l.BackColor = Form1.setting_c_ch(0, Form1.current_profile)
            Case 2
                l.BackColor = Form1.setting_c_ch(1, Form1.current_profile)
            Case 3
                l.BackColor = Form1.setting_c_ch(2, Form1.current_profile)
            Case 4
                l.BackColor = Form1.setting_c_ch(3, Form1.current_profile)
        End Select
        l.ForeColor = Form1.setting_c_bg(Form1.current_profile)
        l.BorderStyle = BorderStyle.FixedSingle
        l = Nothing
    End Sub

    Private Sub RadioButton3_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton3.CheckedChanged
        ' RadioButton3 has no second page, so its selection makes the first click commit directly.
        If RadioButton3.Checked Then
            but_ok.Text = "OK"
        Else
            but_ok.Text = "Next"
        End If
    End Sub
End Class
