' Turns the generator's signal definitions into sample data, and runs the controls that edit those
' definitions. A background worker walks gen_signals and writes each PWM, FM or serial signal into
' plot through merge_data. When it completes, samples are rebuilt and decoders refreshed, and the
' docked form is closed if saving was requested. Scrollbar handlers push edits through
' update_fm_variables. A shared text box, placed over a clicked label by manual_adjust, lets a
' value be typed, then runs that scrollbar's Scroll handler by name; fix_signals and unfix_signals
' lock and unlock editing through Form1.gen_signal_fixed.
Imports System.ComponentModel
Imports Tao.Platform.Windows.Timer
Imports Tao.OpenGl.Gl
Imports Tao.OpenGl
Imports Tao.FreeGlut
Imports Tao.FreeGlut.Glut
Imports System.Math
Partial Public Class Form_sl2_gen
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The parameters have no type, so they arrive as late-bound Objects and are converted at the
    ''' array store; every generator branch below writes through here.
    ''' </summary>
    Public Sub merge_data(ByVal channel, ByVal sample, ByVal val)
        plot(channel, sample) = val
    End Sub

    ''' <summary>
    ''' Builds each signal of gen_signals into plot on its channel: samples 0 to
    ''' gen_form_sampling_depth at gen_sample_period_ms, as Timer1_Tick reads them. Frequencies are
    ''' in kHz, so a time in ms times a frequency counts periods (rounded to 1E-9, so that sums of
    ''' sample periods land on whole periods). A serial script that does not
    ''' parse is reported and its channel left as it was.
    ''' </summary>
    Private Sub bg_generate_DoWork(ByVal sender As Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles bg_generate.DoWork
        Dim k, row, last As Integer
        Dim t, phase As Double
        For Each signal As gen_signal In gen_signals
            Select Case signal.type
                Case gen_sig_type.PWM
                    With signal.pwm
                        For k = 0 To gen_form_sampling_depth
                            ' phase is the start time of the current carrier period in ms, times
                            ' env_freq, plus lag in degrees taken as a fraction of one envelope
                            ' period.
                            t = k * gen_sample_period_ms
                            ' Each carrier period takes the duty that the envelope has at its start.
                            phase = Floor(Round(t * .carrier_freq, 9)) / .carrier_freq * .env_freq + .lag / 360
                            ' The output is 1 while the position inside the carrier period is
                            ' below the duty, so duty_min and duty_max are fractions from 0 to 1.
                            ' E.g. carrier 1 kHz, 0.1 ms samples, k = 13: t = 1.3 and the position
                            ' is 0.3; with duty 0.2 to 0.6 and envelope 0.5 the duty is 0.4, so
                            ' the sample is 1.
                            merge_data(signal.channel, k, If(Round(Round(t * .carrier_freq, 9) Mod 1, 9) < Round(.duty_min + (.duty_max - .duty_min) * envelope(.wave_form_index, phase), 9), 1, 0))
                        Next
                    End With
                Case gen_sig_type.FM
                    With signal.fm
                        phase = 0
                        For k = 0 To gen_form_sampling_depth
                            ' The level is read before phase advances, so sample 0 sits at phase 0
                            ' and is 1 whenever duty is above 0; FM duty is a percentage, hence
                            ' the division by 100.
                            merge_data(signal.channel, k, If(Round(Round(phase, 9) Mod 1, 9) < .duty / 100, 1, 0))
                            ' phase counts carrier periods: each step adds the sample period times
                            ' the instantaneous frequency, which the envelope sweeps between
                            ' carrier_freq_min and carrier_freq_max at time k * period. E.g. 0.1
                            ' ms at 2 kHz adds 0.2, so with duty 50 the samples go 1, 1, 1, 0, 0
                            ' and repeat.
                            phase += gen_sample_period_ms * (.carrier_freq_min + (.carrier_freq_max - .carrier_freq_min) * envelope(.wave_form_index, k * gen_sample_period_ms * .env_freq + .lag / 360))
                        Next
                    End With
                Case gen_sig_type.SERIAL
                    ' A True result is the failure case; otherwise bit_table and bit_count hold
                    ' one row per bit, with the level in column 0 and the rate in column 1.
                    If process_serial_text(signal.serial.data_script) Then
                        bg_generate.ReportProgress(0)
                        Continue For
                    End If
                    ' Each row lasts one bit at its own rate, in bit/s.
                    k = 0
                    t = 0
                    For row = 0 To bit_count - 1
                        ' A zero rate would divide by zero below, so the loop stops here and the
                        ' samples already written stay.
                        If bit_table(row, 1) = 0 Then
                            syntax_last_error = "Bit rate or period error, or undefined bit rate or period"
                            bg_generate.ReportProgress(0)
                            Exit For
                        End If
                        ' t is the end time of this bit in ms, and CInt snaps it to the nearest
                        ' sample. E.g. 1000 bit/s with 0.1 ms samples gives t = 1 and last = 10,
                        ' filling samples 0 to 9; because last is capped at
                        ' gen_form_sampling_depth, the final sample is written only by the tail
                        ' fill.
                        t += 1000 / bit_table(row, 1)
                        last = Min(gen_form_sampling_depth, CInt(t / gen_sample_period_ms))
                        While k < last
                            merge_data(signal.channel, k, bit_table(row, 0))
                            k += 1
                        End While
                    Next
                    ' The line stays at its last level.
                    If row = bit_count And bit_count > 0 Then
                        ' row equals bit_count only when the loop ran to completion, so a stop on
                        ' a zero rate skips this fill; with no rows, nothing is written.
                        For k = k To gen_form_sampling_depth
                            merge_data(signal.channel, k, bit_table(bit_count - 1, 0))
                        Next
                    End If
            End Select
        Next
    End Sub

    ''' <summary>
    ''' The envelope, 0 to 1, at a phase counted in envelope periods: sine, triangle or sawtooth as
    ''' the waveform combos list them.
    ''' </summary>
    Private Function envelope(ByVal wave_form_index As Integer, ByVal phase As Double) As Double
        ' Subtracting Floor wraps any phase, negative ones included, into 0 to 1: -0.25 becomes
        ' 0.75.
        phase -= Floor(phase)
        Select Case wave_form_index
            Case 1
                ' 0 at phase 0, 1 at 0.5; e.g. phase 0.25 gives 1 - |0.5 - 1| = 0.5.
                Return 1 - Abs(2 * phase - 1)
            Case 2
                Return phase
            Case Else
                ' Sine shifted into 0 to 1: 0.5 at phase 0, 1 at 0.25, 0 at 0.75.
                Return (Sin(2 * PI * phase) + 1) / 2
        End Select
    End Function

    ''' <summary>
    ''' Every report from the worker, whether a script parse failure or a zero bit rate, arrives
    ''' here on the UI thread and flags the serial script box.
    ''' </summary>
    Private Sub bg_generate_ProgressChanged(ByVal sender As Object, ByVal e As System.ComponentModel.ProgressChangedEventArgs) Handles bg_generate.ProgressChanged
        error_in_parameters.Visible = True
        serial_data_text.BackColor = Color.Red
        serial_data_text.ForeColor = Color.Black
    End Sub

    ''' <summary>
    ''' Runs once DoWork has returned, so plot is complete before samples are rebuilt and decoders
    ''' refreshed; n_samples_v2 is taken as Val of the selected sampling depth text. When
    ''' save_gen_data is set, the flag is cleared, a data direction at index 0 is moved to index 1,
    ''' and this form is closed from its dock with its toolbar button unchecked.
    ''' </summary>
    Private Sub bg_generate_RunWorkerCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles bg_generate.RunWorkerCompleted
        sampling_done = True
        Form1.n_samples_v2 = Val(form_scanalogic2.sampling_depth.SelectedItem)
        rebuild_brute_samples()
        Form1.refresh_decoders()
        redraw_frontbuffer = True
        If save_gen_data Then
            form_wait.busy_end()
            save_gen_data = False
            If form_scanalogic2.data_direction_combo.SelectedIndex = 0 Then form_scanalogic2.data_direction_combo.SelectedIndex = 1
            ika_docking.close_docked_form(Me)
            Form1.ts_show_gen.Checked = False
            redraw_frontbuffer = True
        End If
    End Sub

    Sub fm_env_freq_Scroll(ByVal sender As System.Object, ByVal e As ScrollEventArgs) Handles fm_env_freq.Scroll
        ' Each FM control only calls update_fm_variables; typed entry reaches these handlers by
        ' name as well.
        update_fm_variables()
    End Sub
    Sub fm_duty_scroll_Scroll(ByVal sender As System.Object, ByVal e As ScrollEventArgs) Handles fm_duty_scroll.Scroll
        update_fm_variables()
    End Sub
    Sub fm_carrier_f_min_Scroll(ByVal sender As System.Object, ByVal e As ScrollEventArgs) Handles fm_carrier_f_min.Scroll
        update_fm_variables()
    End Sub
    Sub fm_carrier_f_max_Scroll(ByVal sender As System.Object, ByVal e As ScrollEventArgs) Handles fm_carrier_f_max.Scroll
        update_fm_variables()
    End Sub
    Private Sub fm_waveform_combo_SelectedIndexChanged_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles fm_waveform_combo.SelectedIndexChanged
        update_fm_variables()
    End Sub
    Private Sub DeleteThisSignalToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DeleteThisSignalToolStripMenuItem.Click
        ' -1 means nothing is selected.
        If gen_list.SelectedIndex = -1 Then Exit Sub
        rem_gen_signal(gen_list.SelectedIndex)
    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles but_clear.Click
        clear_all_gen_signals()
        Form1.refresh_decoders()
    End Sub

    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        form_sl2_gen_serial_syntax.pop()
    End Sub

    Private Sub AddNewSignalToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AddNewSignalToolStripMenuItem.Click
        form_sl2_gen_new_signal.pop()
    End Sub

    Sub simple_freq_Scroll(ByVal sender As System.Object, ByVal e As ScrollEventArgs) Handles simple_freq.Scroll
        ' With min and max equal, the FM generator has a constant carrier, so the envelope has no
        ' effect on the output.
        fm_carrier_f_max.Value = simple_freq.Value
        fm_carrier_f_min.Value = simple_freq.Value
        update_fm_variables()
    End Sub
    Private Sub simple_duty_Scroll(ByVal sender As System.Object, ByVal e As ScrollEventArgs) Handles simple_duty.Scroll
        ' Simple mode stores its duty in the FM duty scrollbar.
        fm_duty_scroll.Value = simple_duty.Value
        update_fm_variables()
    End Sub

    ''' <summary>
    ''' Locks the signal list and hides all four parameter groups; the button then offers Edit.
    ''' </summary>
    Sub fix_signals()
        but_fix_edit.Image = My.Resources.create
        but_fix_edit.Text = "Edit"
        but_add_sig.Enabled = False
        but_clear.Enabled = False
        gen_list.Enabled = False
        group_fm.Hide()
        group_pwm.Hide()
        group_serial.Hide()
        group_simple.Hide()
        Form1.gen_signal_fixed = True
    End Sub

    Sub unfix_signals()
        but_fix_edit.Image = My.Resources.apply
        but_fix_edit.Text = "Fix signals"
        but_add_sig.Enabled = True
        but_clear.Enabled = True
        gen_list.Enabled = True
        ' The selection handler is run with Nothing arguments, so it must not use sender or e;
        ' this method does not show the groups hidden by fix_signals itself.
        gen_list_SelectedIndexChanged(Nothing, Nothing)
        Form1.gen_signal_fixed = False
    End Sub

    Private Sub but_fix_edit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles but_fix_edit.Click
        ' The shared flag decides the direction of the toggle, so the button state follows
        ' Form1.gen_signal_fixed.
        If Form1.gen_signal_fixed Then
            unfix_signals()
        Else
            fix_signals()
        End If
    End Sub

    Sub manual_adjust(ByVal scroll As HScrollBar, ByVal sender_label As Label)
        Dim digit_format As String
        ' Values above 999 are shown in exponent form, smaller ones as plain integers.
        If scroll.Value > 999 Then digit_format = "##.##e0" Else digit_format = ""
        ' The text box moves into the scrollbar's container and over the clicked label, and
        ' scroll_being_adjusted records which scrollbar Enter will write.
        txt_manual_adjust.Parent = scroll.Parent
        scroll_being_adjusted = scroll
        txt_manual_adjust.Left = sender_label.Left
        txt_manual_adjust.Top = sender_label.Top
        txt_manual_adjust.Width = sender_label.Width
        txt_manual_adjust.BringToFront()
        txt_manual_adjust.Text = scroll.Value.ToString(digit_format)
        txt_manual_adjust.Visible = True
        txt_manual_adjust.Focus()
    End Sub

    Private Sub txt_simple_freq_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txt_simple_freq.Click
        manual_adjust(simple_freq, sender)
    End Sub

    Private Sub txt_manual_adjust_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_manual_adjust.KeyDown
        Dim error_messg As Boolean = False
        Dim messg As String = ""
        Dim digit_format As String

        If e.KeyCode = Keys.Escape Then
            txt_manual_adjust.Visible = False
            e.SuppressKeyPress = True

        ElseIf e.KeyCode = Keys.Enter Then
            ' Out-of-range input leaves the scrollbar unchanged, and the message shows the bound
            ' both raw and through get_formated_freq2 of the bound divided by 1000.
            If str_to_dbl(txt_manual_adjust.Text) > scroll_being_adjusted.Maximum Then
                If scroll_being_adjusted.Maximum > 999 Then digit_format = "##.##e0" Else digit_format = ""
                error_messg = True
                messg = "Incorrect value, Maximum = " & scroll_being_adjusted.Maximum.ToString(digit_format) & " (" & get_formated_freq2(scroll_being_adjusted.Maximum / 1000) & ")" & vbCrLf & "Hint: You may need to adjust device timing options to reach this value."
            End If
            If str_to_dbl(txt_manual_adjust.Text) < scroll_being_adjusted.Minimum Then
                If scroll_being_adjusted.Minimum > 999 Then digit_format = "##.##e0" Else digit_format = ""
                error_messg = True
                messg = "Incorrect value, Minimum = " & scroll_being_adjusted.Minimum.ToString(digit_format) & " (" & get_formated_freq2(scroll_being_adjusted.Minimum / 1000) & ")" & vbCrLf & "Hint: You may need to adjust device timing options to reach this value."
            End If

            If Not error_messg Then
                ' The Double is converted to the Integer Value with rounding, e.g. 1500.4 becomes
                ' 1500.
                scroll_being_adjusted.Value = str_to_dbl(txt_manual_adjust.Text)
            Else
                MsgBox(messg, MsgBoxStyle.Critical)
            End If

            Dim scroll_event_args As New ScrollEventArgs(ScrollEventType.First, 5)
            ' The handler is found by name as the scrollbar's Name plus _Scroll, and it runs even
            ' after an error. A renamed scrollbar or handler fails only at run time; the handler
            ' gets the text box as sender and Nothing as e.
            CallByName(Me, scroll_being_adjusted.Name & "_Scroll", CallType.Method, {sender, Nothing})

            txt_manual_adjust.Visible = False
            e.SuppressKeyPress = True
        End If
    End Sub

    Private Sub txt_manual_adjust_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txt_manual_adjust.TextChanged


    End Sub

    Private Sub txt_simple_freq_MouseEnter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txt_simple_freq.MouseEnter
    End Sub

    Private Sub txt_simple_freq_MouseLeave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txt_simple_freq.MouseLeave
    End Sub

    ''' <summary>
    ''' Clicking the group dismisses the overlay without applying its text.
    ''' </summary>
    Private Sub group_simple_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles group_simple.Click
        txt_manual_adjust.Visible = False
    End Sub

    Private Sub group_simple_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles group_simple.Enter

    End Sub

    ''' <summary>
    ''' Each value label opens the overlay for its own scrollbar, whose Scroll handler Enter will
    ''' then run.
    ''' </summary>
    Private Sub txt_fm_duty_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txt_fm_duty.Click
        manual_adjust(fm_duty_scroll, sender)
    End Sub
    Private Sub txt_fm_carrier_min_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txt_fm_carrier_min.Click
        manual_adjust(fm_carrier_f_min, sender)
    End Sub
    Private Sub txt_fm_carrier_max_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txt_fm_carrier_max.Click
        manual_adjust(fm_carrier_f_max, sender)
    End Sub
    Private Sub txt_fm_env_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txt_fm_env.Click
        manual_adjust(fm_env_freq, sender)
    End Sub

    Private Sub pwm_carrier_txt_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles pwm_carrier_txt.Click
        manual_adjust(pwm_carrier_freq, sender)
    End Sub

    Private Sub pwm_env_freq_txt_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles pwm_env_freq_txt.Click
        manual_adjust(pwm_envelope_freq, sender)
    End Sub
End Class
