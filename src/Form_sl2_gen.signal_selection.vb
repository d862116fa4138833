' Holds the signal-editing handlers of the generator form. Picking an entry in gen_list looks up
' that signal in gen_signals and copies its stored settings into the matching panel: PWM, FM
' (advanced or simple view) or serial. It shows that panel, hides the others and paints a channel
' label. Scrollbar edits and the end of a selection both funnel into update_pwm_variables and
' update_fm_variables, so those routines see the controls after they have been loaded. The list's
' index order must match the order of gen_signals.
Partial Public Class Form_sl2_gen
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Set to the list index only after a selection passes both guards, so it keeps the last signal
    ''' that was actually loaded.
    ''' </summary>
    Private gen_list_SelectedIndex As Object

    ''' <summary>
    ''' This handler and the next three send any PWM scrollbar change to one shared routine instead
    ''' of acting on their own bar.
    ''' </summary>
    Public Sub pwm_envelope_freq_Scroll(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ScrollEventArgs) Handles pwm_envelope_freq.Scroll
        update_pwm_variables()
    End Sub

    Private Sub pwm_duty_min_Scroll(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ScrollEventArgs) Handles pwm_duty_min.Scroll
        update_pwm_variables()
    End Sub

    Private Sub pwm_duty_max_Scroll(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ScrollEventArgs) Handles pwm_duty_max.Scroll
        update_pwm_variables()
    End Sub

    Private Sub pwm_lag_Scroll(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ScrollEventArgs) Handles pwm_lag.Scroll
        update_pwm_variables()
    End Sub

    ''' <summary>
    ''' Adding a signal is handed to pop on the new-signal form; this handler does not touch
    ''' gen_list or gen_signals itself.
    ''' </summary>
    Private Sub but_add_dec_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles but_add_sig.Click
        form_sl2_gen_new_signal.pop()
    End Sub

    ''' <summary>
    ''' The FM lag bar goes through the same FM routine that runs at the end of a selection.
    ''' </summary>
    Private Sub fm_lag_scroll_Scroll(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ScrollEventArgs) Handles fm_lag_scroll.Scroll
        update_fm_variables()
    End Sub

    Private Sub gen_list_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles gen_list.SelectedIndexChanged
        ' A SelectedIndex of -1 means nothing is selected, and it would fail as an index into
        ' gen_signals.
        If (gen_list.SelectedIndex < 0) Then Exit Sub

        ' An entry whose type_str is empty is left alone: no panel changes and no update routine
        ' runs.
        If gen_signals(gen_list.SelectedIndex).type_str = "" Then
            Exit Sub
        End If

        gen_list_SelectedIndex = gen_list.SelectedIndex

        Dim l As Label
        Select Case (gen_signals(gen_list.SelectedIndex).type)
            Case gen_sig_type.PWM
                group_pwm.Visible = True
                group_fm.Visible = False
                group_serial.Visible = False
                group_simple.Visible = False

                ' Stored frequencies are scaled by 1000 for the bars, so a carrier of 2.5 becomes
                ' 2500 and the envelope bound below becomes 250.
                pwm_carrier_freq.Value = gen_signals(gen_list.SelectedIndex).pwm.carrier_freq * 1000
                ' Maximum is set before Value so the new bound applies. With that carrier, an
                ' env_freq above 0.25 gives a Value past Maximum, and the scrollbar throws.
                pwm_envelope_freq.Maximum = pwm_carrier_freq.Value / 10 ' the envelope's bound for this carrier
                pwm_envelope_freq.Value = gen_signals(gen_list.SelectedIndex).pwm.env_freq * 1000

                ' Duty fractions become percentages: 0.3 loads as 30.
                pwm_duty_min.Value = gen_signals(gen_list.SelectedIndex).pwm.duty_min * 100
                pwm_duty_max.Value = gen_signals(gen_list.SelectedIndex).pwm.duty_max * 100
                ' The lag is loaded first: the combo's handler stores every control into the signal.
                ' SelectedIndex must be below the combo's item count or the assignment throws.
                pwm_lag.Value = gen_signals(gen_list.SelectedIndex).pwm.lag
                wavefrom_combo.SelectedIndex = gen_signals(gen_list.SelectedIndex).pwm.wave_form_index

                l = ch_pwm
                ' Offsetting the channel by one maps -1 to white and 0–3 to the profile's four
                ' channel colours. Any other value leaves the previous back colour in place.
                Select Case (gen_signals(gen_list.SelectedIndex).channel + 1)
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
                ' Text takes the profile's background colour so it reads against the channel
                ' colour.
                l.ForeColor = Form1.setting_c_bg(Form1.current_profile)
                l.BorderStyle = BorderStyle.FixedSingle
                ' The caption shows the offset number, so channel 0 reads "CH 1" and -1 reads "CH
                ' 0".
                l.Text = "CH " + (gen_signals(gen_list.SelectedIndex).channel + 1).ToString
                l = Nothing

            Case gen_sig_type.FM
                ' Unlike the PWM branch, the FM values are loaded before any group is shown. Each
                ' frequency uses the same ×1000 scaling.
                fm_env_freq.Value = gen_signals(gen_list.SelectedIndex).fm.env_freq * 1000
                fm_carrier_f_max.Value = gen_signals(gen_list.SelectedIndex).fm.carrier_freq_max * 1000
                fm_carrier_f_min.Value = gen_signals(gen_list.SelectedIndex).fm.carrier_freq_min * 1000
                fm_duty_scroll.Value = gen_signals(gen_list.SelectedIndex).fm.duty
                fm_lag_scroll.Value = gen_signals(gen_list.SelectedIndex).fm.lag
                fm_waveform_combo.SelectedIndex = gen_signals(gen_list.SelectedIndex).fm.wave_form_index

                ' The simple view mirrors the FM maximum carrier and duty, so it matches whichever
                ' FM view appears.
                simple_freq.Value = fm_carrier_f_max.Value
                simple_duty.Value = fm_duty_scroll.Value

                ' advanced_mode decides whether the full FM panel or the simple panel is shown for
                ' the same stored signal.
                If gen_signals(gen_list.SelectedIndex).advanced_mode = True Then
                    group_pwm.Visible = False
                    group_fm.Visible = True
                    group_serial.Visible = False
                    group_simple.Visible = False
                Else
                    group_pwm.Visible = False
                    group_fm.Visible = False
                    group_serial.Visible = False
                    group_simple.Visible = True
                End If

                ' Both the FM and simple labels are painted, because either panel may be the one
                ' on screen.
                l = ch_fm
                Select Case (gen_signals(gen_list.SelectedIndex).channel + 1)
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
                l.Text = "CH " + (gen_signals(gen_list.SelectedIndex).channel + 1).ToString
                l = Nothing

                l = ch_simple
                Select Case (gen_signals(gen_list.SelectedIndex).channel + 1)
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
                l.Text = "CH " + (gen_signals(gen_list.SelectedIndex).channel + 1).ToString
                l = Nothing

            Case gen_sig_type.SERIAL

                group_pwm.Visible = False
                group_fm.Visible = False
                group_serial.Visible = True
                group_simple.Visible = False

                ' A serial signal carries only its data script, so the text box is the only field
                ' loaded.
                serial_data_text.Text = gen_signals(gen_list.SelectedIndex).serial.data_script

                l = ch_serial
                Select Case (gen_signals(gen_list.SelectedIndex).channel + 1)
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
                l.Text = "CH " + (gen_signals(gen_list.SelectedIndex).channel + 1).ToString
                l = Nothing

        End Select

        ' Both routines run for every signal type once the controls hold the new values. These are
        ' the same calls the scroll handlers make after a user edit.
        update_pwm_variables()
        update_fm_variables()
    End Sub

End Class
