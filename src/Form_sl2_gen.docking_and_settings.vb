' Keeps the generator window dockable and maintains its list of generated signals, copying each
' parameter control into the selected entry of gen_signals. Control events either write into
' gen_signals(selected index) or raise data_builder_modified. Timer1_Tick polls that flag and
' rebuilds the data with data_builder_preview_or_apply, so many quick edits cause one rebuild per
' tick. Title-bar mouse messages set title_md, which limits docking checks in Move to drags of the
' title bar; releasing the button docks the form when dock_ready is set. form_loaded, set at the
' end of Load, gates work that needs the laid-out controls.
Imports ika_hid


Partial Public Class Form_sl2_gen
    Inherits System.Windows.Forms.Form

    '=================================================================
    '  GENERATOR FUNCTIONS
    '=================================================================
    Protected Overrides Sub DefWndProc(ByRef m As System.Windows.Forms.Message)
        ' mouse down
        If m.Msg = WM_NCLBUTTONDOWN Then
            ' The Move handler only checks whether docking is needed while this is True.
            title_md = True
        ElseIf m.Msg = WM_NCLBUTTONUP Then
            title_md = False

            ' Docking happens on release, not during the drag.
            If dock_ready Then
                dock_form(Me)
            End If
        End If

        ' Every message still goes to the base handler, so normal non-client dragging and clicking
        ' keep working.
        MyBase.DefWndProc(m)
    End Sub

#Region "GUI DOCKING SUPPORT"
    Private Sub Form_sl2_gen_DockChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.DockChanged
        ' Fill means the form sits inside a docking host without its own title bar, so the caption
        ' strip (label and buttons) stands in for it.
        If Me.Dock = DockStyle.Fill Then
            'Docked (not floating)
            label_top.Visible = True
            but_undock.Visible = True

            child_dock.Panel1Collapsed = False
            ' Panel1 is sized to the bottom edge of the caption label; with Top 0 and Height 20
            ' the splitter sits at 20.
            child_dock.SplitterDistance = label_top.Top + label_top.Height
            child_dock.SplitterWidth = 1
            but_undock.Focus()
        Else
            'Floating 
            label_top.Visible = False
            but_undock.Visible = False
            ' Floating, the window's own title bar is used, so the caption panel is collapsed.
            child_dock.Panel1Collapsed = True
        End If
    End Sub

    ''' <summary>
    ''' Closes for any reason other than the user (for example application exit) go ahead; only a
    ''' user close is turned into a hide.
    ''' </summary>
    Private Sub Form_sl2_gen_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        'Cancel the Close and just Hide the form so that this form can still respond to events and easily show the form again
        If e.CloseReason <> System.Windows.Forms.CloseReason.UserClosing Then Exit Sub
        e.Cancel = True
        ' Unticks the menu toggle so it matches the hidden state.
        Form1.ts_show_gen.Checked = False
        Me.Hide()
    End Sub
#End Region

#Region "General settings, helping functions"

    ''' <summary>
    ''' Clears the removed signal's channel in plot from sample 0 through Form1.n_samples_v2
    ''' inclusive, shifts later entries down one slot and shrinks the array by one. With 3 entries,
    ''' removing index 0 moves entries 1 and 2 into 0 and 1 and leaves 2 entries; removing the only
    ''' entry leaves an empty array, which rebuild_gen_list then treats as no signals.
    ''' </summary>
    Public Sub rem_gen_signal(ByVal index As Integer)
        Dim i, x As Integer


        For x = 0 To Form1.n_samples_v2

            plot(gen_signals(index).channel, x) = 0

          
        Next

        If index < gen_signals.Length - 1 Then

            For i = index To gen_signals.Length - 2
                gen_signals(i) = gen_signals(i + 1)

            Next

        Else


            ' For the last index nothing is shifted; the entry is marked NONE and then dropped by
            ' the ReDim below.
            gen_signals(index).type = gen_sig_type.NONE

        End If


        ReDim Preserve gen_signals(gen_signals.Length - 2)
        ' The plot changed, so the display and decoders must be refreshed.
        redraw_frontbuffer = True
        Form1.refresh_decoders()

        ' Passing False makes the rebuilt list select its first entry instead of trying to restore
        ' the old one.
        rebuild_gen_list(False)
    End Sub

    ''' <summary>
    ''' An array that is Nothing leaves everything unchanged. An empty array hides the parameter
    ''' groups, clears the list and unlocks sampling rate and depth. A first entry of type NONE or
    ''' with an empty type_str only unlocks those settings. Otherwise the list is rebuilt and
    ''' sampling settings are locked.
    ''' </summary>
    Public Sub rebuild_gen_list(Optional ByVal keep_index As Boolean = True)
        Dim chan As Integer
        Dim i As Integer
        Dim idx As Integer


        idx = gen_list.SelectedIndex
        If gen_signals Is Nothing Then

        ElseIf gen_signals.Length = 0 Then
            group_fm.Visible = False
            group_pwm.Visible = False
            group_serial.Visible = False

            gen_list.Items.Clear()
            form_scanalogic2.data_direction_combo.SelectedIndex = 0
            form_scanalogic2.sampling_rate_combo.Enabled = True
            form_scanalogic2.sampling_depth.Enabled = True
        ElseIf gen_signals(0).type = gen_sig_type.NONE Then

            form_scanalogic2.sampling_rate_combo.Enabled = True
            form_scanalogic2.sampling_depth.Enabled = True

        ElseIf gen_signals(0).type_str = "" Then

            form_scanalogic2.sampling_rate_combo.Enabled = True
            form_scanalogic2.sampling_depth.Enabled = True
         
        Else
          
            If keep_index Then
                If idx <> -1 Then
                    ' The selection is remembered by channel, not by position, because entries may
                    ' have shifted; if several entries share the channel, the last match wins.
                    chan = gen_signals(gen_list.SelectedIndex).channel
                End If
            Else
                idx = -1
            End If

            gen_list.Items.Clear()
            For i = 0 To gen_signals.Length - 1
                ' Channels are shown 1-based: channel 0 is listed as "CH 1".
                gen_list.Items.Add(gen_signals(i).type_str & " on CH " & (gen_signals(i).channel + 1).ToString)
            Next

            If idx = -1 Then
                ' No earlier selection (or keep_index False) selects the first entry.
                gen_list.SelectedIndex = 0
            Else
                For i = 0 To gen_list.Items.Count - 1
                    If gen_signals(i).channel = chan Then
                        gen_list.SelectedIndex = i
                    End If
                Next
            End If
            ' While generated signals exist, sampling rate and depth cannot be changed, since the
            ' generated data depends on them.
            If gen_list.Items.Count > 0 Then
                'Disable sampling depth and rate settings if needed
                form_scanalogic2.sampling_rate_combo.Enabled = False
                form_scanalogic2.sampling_depth.Enabled = False
            End If
        End If
    End Sub

    Private Sub Form_sl2_gen_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        If form_loaded Then Exit Sub ' Mono raises Load again each time the form is docked
        ' Lays out the caption strip: both buttons right-aligned at the top, the label filling the
        ' rest. A 400-wide form with 20-wide buttons puts undock at 360 and close at 380, and
        ' gives the label a width of 360.
        child_dock.SplitterWidth = 1
        child_dock.IsSplitterFixed = True
        child_dock.Dock = DockStyle.Fill
        label_top.Text = Me.Text
        but_undock.Top = 0
        but_close.Top = 0
        label_top.Top = 0
        but_undock.Height = label_top.Height
        but_undock.Left = Me.Width - but_undock.Width - but_close.Width
        but_close.Height = label_top.Height
        but_close.Left = Me.Width - but_close.Width

        label_top.Left = 0
        label_top.Width = Me.Width - but_undock.Width - but_close.Width - label_top.Left
        child_dock.SplitterDistance = label_top.Top + label_top.Height

        ' Kept so Timer1_Tick can restore the script box colours after it has been highlighted.
        normal_script_text_bg_color = serial_data_text.BackColor
        normal_script_text_fg_color = serial_data_text.ForeColor

        ' Copies the main sampling-rate choice into the timing options form and runs that form's
        ' handler explicitly, so its dependent state is computed from the copied index.
        form_sl2_gen_timing_options.gen_samp_rate_combo.SelectedIndex = form_scanalogic2.sampling_rate_combo.SelectedIndex

        form_sl2_gen_timing_options.gen_samp_rate_combo_SelectedIndexChanged(sender, e)

        group_pwm.Visible = False
        group_fm.Visible = False
        group_serial.Visible = False
        group_simple.Visible = False
        ' All four parameter groups share one position and start hidden.
        group_pwm.Location = New System.Drawing.Point(7, 130)
        group_fm.Location = New System.Drawing.Point(7, 130)
        group_serial.Location = New System.Drawing.Point(7, 130)
        group_simple.Location = New System.Drawing.Point(7, 130)

        ' BackgroundWorker throws InvalidOperationException on CancelAsync or ReportProgress
        ' unless these are enabled.
        bg_generate.WorkerSupportsCancellation = True
        bg_generate.WorkerReportsProgress = True

        ' Set before unfix_signals; Resize and update_fm_variables skip their work until this is
        ' True.
        form_loaded = True

        unfix_signals()
    End Sub

    ''' <summary>
    ''' Mod keeps the sign of the number, so -3 Mod 2 is -1 and negative odd numbers also give
    ''' False.
    ''' </summary>
    Function IsEven(ByVal Number As Long) As Boolean
        Return (Number Mod 2) = 0
    End Function

    Private Sub child_dock_Panel2_Paint(sender As System.Object, e As System.Windows.Forms.PaintEventArgs) Handles child_dock.Paint

    End Sub

    Private Sub Form_sl2_gen_Move(sender As Object, e As System.EventArgs) Handles Me.Move
        ' Moves not caused by dragging the title bar, such as programmatic moves, never start
        ' docking.
        If title_md = False Then
            Exit Sub
        End If


        check_if_dock_need_preparing(Me)


    End Sub

    Private Sub Form_sl2_gen_Resize(sender As Object, e As System.EventArgs) Handles Me.Resize
      
        ' Keeps the caption panel exactly as tall as the label after every size change.
        child_dock.SplitterDistance = label_top.Top + label_top.Height
        ' Mono lays out no hidden control, and anchors it again at the size it kept when the form
        ' is docked or undocked: the groups, hidden in turn, follow the panel's width here.
        If form_loaded Then
            For Each group As GroupBox In {group_pwm, group_fm, group_serial, group_simple}
                ' With a panel 500 wide and a group Left of 7, the group becomes 486 wide, leaving
                ' equal margins on both sides.
                group.Width = child_dock.Panel2.Width - 2 * group.Left
            Next
        End If

    End Sub

    Private Sub Form_sl2_gen_ResizeEnd(sender As Object, e As System.EventArgs) Handles Me.ResizeEnd
        Me.Refresh()
    End Sub

    Private Sub but_close_Click(sender As System.Object, e As System.EventArgs) Handles but_close.Click
      close_docked_form(Me)
    End Sub

    Private Sub but_close_GotFocus(sender As Object, e As System.EventArgs) Handles but_close.GotFocus
        ' Focus moves on to the label so the caption buttons never keep keyboard focus.
        label_top.Focus()
    End Sub

    Private Sub but_undock_MouseEnter(sender As Object, e As System.EventArgs) Handles but_undock.MouseEnter
        ToolTip1.Show("Undock", but_undock)
    End Sub

    Private Sub but_undock_MouseLeave(sender As Object, e As System.EventArgs) Handles but_undock.MouseLeave
        ToolTip1.Hide(but_undock)
    End Sub

    Private Sub but_undock_Click(sender As System.Object, e As System.EventArgs) Handles but_undock.Click
        ' The form stays hidden while it is moved out of the dock host and is shown again once
        ' floating.
        Me.Hide()
        undock_form(Me)
        Me.Show()

    End Sub

    Private Sub but_undock_GotFocus(sender As Object, e As System.EventArgs) Handles but_undock.GotFocus
        label_top.Focus()
    End Sub


#End Region

    Private Sub target_channel_combo_SelectedIndexChanged(sender As System.Object, e As System.EventArgs)
        data_builder_modified = True
    End Sub

    Private Sub wavefrom_combo_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles wavefrom_combo.SelectedIndexChanged


        ' Any waveform other than index 0 forces the duty range to 0–100% and locks both duty
        ' sliders.
        If wavefrom_combo.SelectedIndex <> 0 Then
            pwm_duty_max.Value = 100
            pwm_duty_min.Value = 0
            pwm_duty_max.Enabled = False
            pwm_duty_min.Enabled = False
        Else
            pwm_duty_max.Enabled = True
            pwm_duty_min.Enabled = True
        End If

        Select Case wavefrom_combo.SelectedIndex
            Case 0
            Case 1
            Case 2

        End Select

        ' Copies the new settings into the selected signal and flags a rebuild.
        update_pwm_variables()

    End Sub

    Private Sub error_in_parameters_Click(sender As System.Object, e As System.EventArgs) Handles error_in_parameters.Click
        MsgBox(syntax_last_error, 0, "SCANASTUDIO")

    End Sub

#Region "graph stuff"

    Public Sub clear_fft()

        Form1.ts_fft.Checked = False

    End Sub


    Private Sub restore_plot_data_from_bkup()

        Form1.IntToBin2()

    End Sub

    Private Sub cancel_button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
     
        restore_plot_data_from_bkup()
     
        Form1.refresh_decoders()

        close_gen_box()


    End Sub

    Public Sub close_gen_box()

        close_docked_form(Me)

    End Sub


#End Region

#Region "FM Signal"


    Private Sub env_freq_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs)

        ' Only characters with codes 46 to 57 ('.' through '9') are accepted, plus backspace (8),
        ' which the second test lets through again.
        If (Asc(e.KeyChar) < 46) Or (Asc(e.KeyChar) > 57) Then
            e.Handled = True
        End If
        If (Asc(e.KeyChar) = 8) Then
            e.Handled = False
        End If
    End Sub

    Private Sub env_freq_TextChanged(sender As System.Object, e As System.EventArgs)
        data_builder_modified = True

    End Sub

    Private Sub fm_elvelope_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs)
        If (Asc(e.KeyChar) < 46) Or (Asc(e.KeyChar) > 57) Then
            e.Handled = True
        End If
        If (Asc(e.KeyChar) = 8) Then
            e.Handled = False
        End If
    End Sub


    Private Sub fm_elvelope_TextChanged(sender As System.Object, e As System.EventArgs)
        data_builder_modified = True

    End Sub

    Private Sub fm_carrier_duty_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs)
        If (Asc(e.KeyChar) < 46) Or (Asc(e.KeyChar) > 57) Then
            e.Handled = True
        End If
        If (Asc(e.KeyChar) = 8) Then
            e.Handled = False
        End If
    End Sub

    Private Sub fm_carrier_duty_TextChanged(sender As System.Object, e As System.EventArgs)
        data_builder_modified = True

    End Sub
    Private Sub fm_carrier_min_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs)
        If (Asc(e.KeyChar) < 46) Or (Asc(e.KeyChar) > 57) Then
            e.Handled = True
        End If
        If (Asc(e.KeyChar) = 8) Then
            e.Handled = False
        End If
    End Sub


    Private Sub fm_carrier_min_TextChanged(sender As System.Object, e As System.EventArgs)
        data_builder_modified = True
    End Sub

    Private Sub fm_carrier_max_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs)
        If (Asc(e.KeyChar) < 46) Or (Asc(e.KeyChar) > 57) Then
            e.Handled = True
        End If
        If (Asc(e.KeyChar) = 8) Then
            e.Handled = False
        End If
    End Sub

    Private Sub fm_carrier_max_TextChanged(sender As System.Object, e As System.EventArgs)
        data_builder_modified = True

    End Sub


    Private Sub fm_lag_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs)
        If (Asc(e.KeyChar) < 46) Or (Asc(e.KeyChar) > 57) Then
            e.Handled = True
        End If
        If (Asc(e.KeyChar) = 8) Then
            e.Handled = False
        End If
    End Sub


    Private Sub fm_waveform_combo_SelectedIndexChanged(sender As System.Object, e As System.EventArgs)
        Select Case fm_waveform_combo.SelectedIndex
            Case 0
            Case 1
            Case 2
        End Select
        data_builder_modified = True

    End Sub

#End Region

#Region "serial"

    Private Sub serial_data_text_TextChanged(sender As System.Object, e As System.EventArgs) Handles serial_data_text.TextChanged
        ' Every edit of the script is stored at once in the selected signal's serial settings.
        gen_signals(gen_list_SelectedIndex).serial.data_script = serial_data_text.Text
        data_builder_modified = True

    End Sub
#End Region

#Region "lag"

    Private Sub fm_lag_TextChanged(sender As Object, e As System.EventArgs)
        data_builder_modified = True

    End Sub

#End Region

    Private Sub gen_tab_control_SelectedIndexChanged(sender As Object, e As System.EventArgs)
        data_builder_modified = True
    End Sub

    ''' <summary>
    ''' Rebuilding is skipped entirely while Form1.gen_signal_fixed is set.
    ''' </summary>
    Private Sub Timer1_Tick(sender As Object, e As System.EventArgs) Handles Timer1.Tick

        If Form1.gen_signal_fixed Then
            Exit Sub
        End If

        If data_builder_modified Then
            ' The flag is cleared before the rebuild, so edits made during it cause another
            ' rebuild on the next tick.
            data_builder_modified = False

            ' Val reads the leading number of the selected depth item.
            gen_form_sampling_depth = Val(form_scanalogic2.sampling_depth.SelectedItem)
            gen_sample_period_ms = Form1.sample_period_ms

            ' The error indicator and script colours are reset first, so only errors found by this
            ' rebuild are shown.
            error_in_parameters.Visible = False
            serial_data_text.BackColor = normal_script_text_bg_color
           
            serial_data_text.ForeColor = normal_script_text_fg_color
            n_samples_gen = Form1.n_samples_v2

            data_builder_preview_or_apply()

            ' The project is only marked as changed when sampling_done is set and this form is
            ' visible.
            If sampling_done And Me.Visible Then

                Form1.changes_occured = True
                Form1.update_title()

            End If

        Else

            Exit Sub
        End If

    End Sub

#Region " TIMING SEGMENT (ok to repeat)"

    Public Sub timing_options_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles but_timing_options.Click
        Dim ans_timing_options As MsgBoxResult = MsgBoxResult.Yes
        ' Confirmation is only asked for when signals exist; with an empty list the answer
        ' defaults to Yes.
        If gen_list.Items.Count > 0 Then
            ans_timing_options = MsgBox("Changing device timing options will erase all previous signals." + vbNewLine + "Do you wish to proceed?", MsgBoxStyle.YesNo)
        End If

        If ans_timing_options = MsgBoxResult.No Then
            Exit Sub
        End If

        form_sl2_gen_timing_options.pop()

    End Sub

    Public Sub update_pwm_variables()
        Dim i As Integer

        'Hide this
        txt_manual_adjust.Visible = False

        pwm_carrier_txt.Text = get_formated_freq2(pwm_carrier_freq.Value / 1000)

        ' Keeps the envelope frequency no higher than one eleventh of the carrier. With a carrier
        ' of 10000 and an envelope of 1500, 1000 < 1500, so the envelope value and its maximum
        ' both become 10000/11, about 909. If that limit is at or below the slider minimum, both
        ' are pinned to the minimum.
        If pwm_carrier_freq.Value / 10 < pwm_envelope_freq.Value Then
            If pwm_carrier_freq.Value / 11 > pwm_envelope_freq.Minimum Then
                pwm_envelope_freq.Value = pwm_carrier_freq.Value / 11
                pwm_envelope_freq.Maximum = pwm_carrier_freq.Value / 11
            Else
                pwm_envelope_freq.Value = pwm_envelope_freq.Minimum
                pwm_envelope_freq.Maximum = pwm_envelope_freq.Minimum
            End If
        Else

            pwm_envelope_freq.Maximum = pwm_carrier_freq.Value / 11
        End If

        pwm_max_duty_txt.Text = pwm_duty_min.Value.ToString + "%"

        pwm_min_duty_txt.Text = pwm_duty_max.Value.ToString + "%"

        pwm_lag_txt.Text = pwm_lag.Value.ToString + "°"

        pwm_env_freq_txt.Text = get_formated_freq2(pwm_envelope_freq.Value / 1000)

        i = gen_list.SelectedIndex

        If i < 0 Then
            Exit Sub
        End If

        ' Slider values are divided by 1000 for frequencies and by 100 for duty, so a duty of 50
        ' is stored as 0.5.
        gen_signals(i).pwm.carrier_freq = pwm_carrier_freq.Value / 1000
        gen_signals(i).pwm.env_freq = pwm_envelope_freq.Value / 1000
        gen_signals(i).pwm.duty_max = pwm_duty_max.Value / 100
        gen_signals(i).pwm.duty_min = pwm_duty_min.Value / 100

        gen_signals(i).pwm.lag = pwm_lag.Value

        gen_signals(i).pwm.wave_form_index = wavefrom_combo.SelectedIndex
        gen_signals(i).pwm.lag = pwm_lag.Value

        data_builder_modified = True


    End Sub

    Public Sub update_fm_variables()
        Dim i As Integer

        'Hide this
        txt_manual_adjust.Visible = False

        ' Raises the maximum carrier frequency so it is never below the minimum.
        If fm_carrier_f_min.Value > fm_carrier_f_max.Value Then
            fm_carrier_f_max.Value = fm_carrier_f_min.Value
        End If

        ' Before Load has finished, only the min/max correction above is applied.
        If form_loaded = False Then
            Exit Sub
        End If

      
        txt_fm_carrier_max.Text = get_formated_freq2(fm_carrier_f_max.Value / 1000)
        txt_fm_carrier_min.Text = get_formated_freq2(fm_carrier_f_min.Value / 1000)
        txt_fm_env.Text = get_formated_freq2(fm_env_freq.Value / 1000)
        txt_fm_duty.Text = fm_duty_scroll.Value.ToString + "%"
        txt_fm_lag.Text = fm_lag_scroll.Value.ToString + "°"

        'Copy to simple
        txt_simple_duty.Text = txt_fm_duty.Text
        ' The simple signal group shows the FM duty and the maximum carrier frequency.
        txt_simple_freq.Text = txt_fm_carrier_max.Text

        i = gen_list.SelectedIndex

        If i < 0 Then
            Exit Sub
        End If


        gen_signals(i).fm.carrier_freq_max = fm_carrier_f_max.Value / 1000
        gen_signals(i).fm.carrier_freq_min = fm_carrier_f_min.Value / 1000
        gen_signals(i).fm.env_freq = fm_env_freq.Value / 1000
        ' FM duty is stored as the raw percentage, unlike PWM duty, which is stored as a fraction.
        gen_signals(i).fm.duty = fm_duty_scroll.Value
        gen_signals(i).fm.lag = fm_lag_scroll.Value
        gen_signals(i).fm.wave_form_index = fm_waveform_combo.SelectedIndex


        data_builder_modified = True


    End Sub

    Public Sub update_cur_signal_data()
        Exit Sub
    End Sub


    ''' <summary>
    ''' Any scroll of the carrier frequency re-derives the envelope limits and stores the values.
    ''' </summary>
    Public Sub pwm_carrier_freq_Scroll(ByVal sender As Object, ByVal e As System.Windows.Forms.ScrollEventArgs) Handles pwm_carrier_freq.Scroll
        update_pwm_variables()
    End Sub

#End Region


End Class
