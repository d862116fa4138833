''' <summary>
''' Settings window for sampling, trigger, refresh and docking options, most of which are pushed
''' straight into shared fields and methods on Form1 rather than kept here. The sampling rate combo
''' index maps to a period in milliseconds in Form1.sample_period_ms. sampling_depth_changed
''' multiplies that period by the chosen depth to show the capture duration, and mirrors both
''' choices into form_sl2_gen_timing_options. Window messages seen in DefWndProc set a drag flag
''' that the Move handler and the dock helpers use to dock the form when its title bar is released.
''' A user close only hides the form, so its settings stay alive for later runs.
''' </summary>
Public Class form_scanalogic2
    ''' <summary>
    ''' Standard Windows non-client left button messages, which arrive while the title bar is
    ''' pressed and released.
    ''' </summary>
    Const WM_NCLBUTTONDOWN As Long = &HA1 'messages for moving the window
    Const WM_NCLBUTTONUP As Long = &HA2
    Dim title_md As Boolean 'is the title bar being moved (with moise)
    ''' <summary>
    ''' Records whether a title-bar drag is in progress, and tries to dock on release when
    ''' dock_ready is set; the base call must still run so the window keeps its default move
    ''' behaviour.
    ''' </summary>
    Protected Overrides Sub DefWndProc(ByRef m As System.Windows.Forms.Message) 'move window
        If m.Msg = WM_NCLBUTTONDOWN Then
            title_md = True
        ElseIf m.Msg = WM_NCLBUTTONUP Then
            title_md = False
            If dock_ready Then dock_form(Me)
        End If
        MyBase.DefWndProc(m)
    End Sub

    Private Sub data_direction_combo_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles data_direction_combo.SelectedIndexChanged
        ' Only the index is stored on Form1; the redraw flag makes the front buffer repaint with
        ' the new data direction.
        Form1.sc2_data_dir_mode = data_direction_combo.SelectedIndex
        redraw_frontbuffer = True
    End Sub
    Private Sub trigger_type_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles trigger_type.SelectedIndexChanged
        ' Trigger types 0 and 1 may not use channel index 0, so it is bumped to 1. Both combos run
        ' the same check, so the rule holds whichever changes last, and the re-raised event stops
        ' because the condition is then false.
        If (trigger_type.SelectedIndex < 2) And (trigger_channel_combo.SelectedIndex = 0) Then trigger_channel_combo.SelectedIndex = 1
    End Sub
    Private Sub trigger_channel_combo_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles trigger_channel_combo.SelectedIndexChanged
        If (trigger_type.SelectedIndex < 2) And (trigger_channel_combo.SelectedIndex = 0) Then trigger_channel_combo.SelectedIndex = 1
    End Sub
    Private Sub sampling_rate_combo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles sampling_rate_combo.Click
    End Sub
    Private Sub sampling_rate_combo_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles sampling_rate_combo.MouseEnter
    End Sub
    Private Sub sampling_rate_combo_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles sampling_rate_combo.MouseHover
    End Sub
    Private Sub sampling_rate_combo_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles sampling_rate_combo.MouseLeave
    End Sub
    Private Sub sampling_rate_combo_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles sampling_rate_combo.SelectedIndexChanged
        ' Same index-to-period table as setup_sampling_rate; an index outside 0 to 10 leaves
        ' Temp_value at 0.
        Dim Temp_value As Double
        Select Case sampling_rate_combo.SelectedIndex
            Case 0
                Temp_value = 0.00005
            Case 1
                Temp_value = 0.0001
            Case 2
                Temp_value = 0.0002
            Case 3
                Temp_value = 0.0004
            Case 4
                Temp_value = 0.001
            Case 5
                Temp_value = 0.002
            Case 6
                Temp_value = 0.004
            Case 7
                Temp_value = 0.01
            Case 8
                Temp_value = 0.02
            Case 9
                Temp_value = 0.1
            Case 10
                Temp_value = 0.8
        End Select
       
        ' setup_sampling_rate must run first so sampling_depth_changed reads the new
        ' Form1.sample_period_ms.
        setup_sampling_rate()
        sampling_depth_changed()

        ' Every table value is at most 0.8 ms, so the text takes the µs branch: index 4 gives
        ' 0.001 × 1000 = "1.000µs".
        If Temp_value > 1 Then
            resolutions.Text = Temp_value.ToString("0.000") & " ms"
        Else
            Temp_value *= 1000
            resolutions.Text = Temp_value.ToString("0.000") & "µs"
        End If

        but_sampling_rate.Text = sampling_rate_combo.SelectedItem.ToString

    End Sub
    ''' <summary>
    ''' The shortcut buttons appear only while the depth combo is disabled; clicking them offers the
    ''' data builder route in change_timing_options.
    ''' </summary>
    Private Sub sampling_depth_EnabledChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles sampling_depth.EnabledChanged
        If sampling_depth.Enabled Then
            but_sampling_rate.Visible = False
            but_sampling_depth.Visible = False
        Else
            but_sampling_rate.Visible = True
            but_sampling_depth.Visible = True
        End If

    End Sub
    Private Sub sampling_depth_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles sampling_depth.MouseEnter

    End Sub
    Private Sub sampling_depth_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles sampling_depth.MouseLeave

    End Sub
    Private Sub sampling_depth_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles sampling_depth.SelectedIndexChanged
        sampling_depth_changed()
    End Sub

    ''' <summary>
    ''' Capture duration = period in ms × depth, with depth read by Val from the item's leading
    ''' number (0 if none). Example: 0.01 ms × 10000 = 100 gives "100.000 ms", and 0.00005 × 1000 =
    ''' 0.05 gives "50.000 us". The text and the depth index are then copied to the timing options
    ''' form and to the shortcut button.
    ''' </summary>
    Public Sub sampling_depth_changed()
        Dim Temp_time As Double

        'elaspsed time of a memory sample
        Temp_time = Form1.sample_period_ms * Val(sampling_depth.SelectedItem)
        If Temp_time < 1 Then
            sampling_time.Text = (Temp_time * 1000).ToString("0.000") & " us"
        ElseIf Temp_time < 1000 Then
            sampling_time.Text = (Temp_time).ToString("0.000") & " ms"
        Else
            sampling_time.Text = (Temp_time / 1000).ToString("0.000") & " s"
        End If

        form_sl2_gen_timing_options.gen_samp_depth.SelectedIndex = sampling_depth.SelectedIndex
        form_sl2_gen_timing_options.sampling_time2.Text = sampling_time.Text
        but_sampling_depth.Text = sampling_depth.SelectedItem.ToString
    End Sub

   
    ''' <summary>
    ''' Maps the rate index to Form1.sample_period_ms; an index outside 0 to 10 keeps the previous
    ''' period. It then syncs the timing options combo, recomputes the duration and sets the
    ''' resolution text.
    ''' </summary>
    Public Sub setup_sampling_rate()
        Select Case sampling_rate_combo.SelectedIndex
            Case 0
                Form1.sample_period_ms = 0.00005
            Case 1
                Form1.sample_period_ms = 0.0001
            Case 2
                Form1.sample_period_ms = 0.0002
            Case 3
                Form1.sample_period_ms = 0.0004
            Case 4
                Form1.sample_period_ms = 0.001
            Case 5
                Form1.sample_period_ms = 0.002
            Case 6
                Form1.sample_period_ms = 0.004
            Case 7
                Form1.sample_period_ms = 0.01
            Case 8
                Form1.sample_period_ms = 0.02
            Case 9
                Form1.sample_period_ms = 0.1
            Case 10
                Form1.sample_period_ms = 0.8
        End Select

        form_sl2_gen_timing_options.gen_samp_rate_combo.SelectedIndex = sampling_rate_combo.SelectedIndex
        sampling_depth_changed()

        Dim Temp_val As Double
        ' Example: index 10 gives 0.8 ms, which is not above 1, so it shows 0.8 × 1000 =
        ' "800.000µs".
        If Form1.sample_period_ms > 1 Then
            resolutions.Text = Form1.sample_period_ms.ToString("0.000") & " ms"
        Else
            Temp_val = Form1.sample_period_ms * 1000
            resolutions.Text = Temp_val.ToString("0.000") & "µs"
        End If
    End Sub

    Private Sub trigger_position_Scroll(ByVal sender As Object, ByVal e As System.EventArgs) Handles trigger_position.Scroll

    End Sub
    Private Sub after_trigger_delay_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles after_trigger_delay.TextChanged
        ' Caps the delay at 65000; text Val cannot parse counts as 0 and is left as typed. Writing
        ' the capped text raises this event again, but 65000 passes the check.
        If Val(after_trigger_delay.Text) > 65000 Then
            after_trigger_delay.Text = (65000).ToString
        End If
    End Sub
    Private Sub add_trig_marker_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles add_trig_marker.CheckedChanged
        ' Centering the trigger position is offered only with a trigger marker, so unticking the
        ' marker also clears and disables centering.
        If add_trig_marker.Checked = False Then
            center_trig_pos.Enabled = False
            center_trig_pos.Checked = False
        Else
            center_trig_pos.Enabled = True
        End If
    End Sub

    Private Sub Button5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button5.Click
        ' The docked form is closed first when the option is ticked, then the start call on Form1
        ' runs either way.
        If close_sc2_config_after_click.Checked = True Then
            close_docked_form(Me)
        End If
        Form1.sl2_start()
    End Sub
    Private Sub Button10_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button10.Click
        Form1.sl2_stop(True)
    End Sub
    Private Sub form_scanalogic2_Disposed(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Disposed
    End Sub
    ''' <summary>
    ''' When filled into a dock host, the top panel shows a title label and undock button; the
    ''' splitter sits just under the label's bottom edge. Focus given to but_undock is passed on to
    ''' label_top by its GotFocus handler.
    ''' </summary>
    Private Sub form_scanalogic2_DockChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.DockChanged
        If Me.Dock = DockStyle.Fill Then
            label_top.Visible = True
            but_undock.Visible = True
            child_dock.Panel1Collapsed = False
            child_dock.SplitterDistance = label_top.Top + label_top.Height
            child_dock.SplitterWidth = 1
            but_undock.Focus()
        Else
            label_top.Visible = False
            but_undock.Visible = False
            child_dock.Panel1Collapsed = True
        End If
    End Sub
    Private Sub form_scanalogic2_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing

        ' Only user closes are cancelled and turned into a hide, with Form1's toolbar toggle
        ' unticked to match; other close reasons proceed normally.
        If e.CloseReason <> System.Windows.Forms.CloseReason.UserClosing Then Exit Sub
        e.Cancel = True
        Form1.ts_config.Checked = False
        Me.Hide()
    End Sub
    Private Sub form_scanalogic2_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Defaults the refresh delay to index 1, which maps to 2 in
        ' combo_refresh_delay_SelectedIndexChanged.
        If combo_refresh_delay.SelectedIndex < 0 Then combo_refresh_delay.SelectedIndex = 1
        ' Called directly so the centering checkbox starts in a state that matches the marker
        ' checkbox.
        add_trig_marker_CheckedChanged(sender, e)
        child_dock.SplitterWidth = 1
        child_dock.IsSplitterFixed = True
        child_dock.Dock = DockStyle.Fill
        label_top.Text = Me.Text
        but_undock.Top = 0
        but_close.Top = 0
        label_top.Top = 0
        but_undock.Height = label_top.Height
        ' Right-aligns the two buttons and gives the label the rest: with Width 300 and both
        ' buttons 20 wide, undock is at 260, close at 280 and the label is 260 wide.
        but_undock.Left = Me.Width - but_undock.Width - but_close.Width
        but_close.Height = label_top.Height
        but_close.Left = Me.Width - but_close.Width
        label_top.Left = 0
        label_top.Width = Me.Width - but_undock.Width - but_close.Width - label_top.Left
        child_dock.SplitterDistance = label_top.Top + label_top.Height
    End Sub
    Private Sub form_scanalogic2_Move(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Move
        ' Only moves caused by a title-bar drag ask the dock helper to prepare a dock target.
        If title_md Then check_if_dock_need_preparing(Me)

    End Sub
    Private Sub form_scanalogic2_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        ' Keeps the header panel exactly as tall as the label after any resize.
        child_dock.SplitterDistance = label_top.Top + label_top.Height
    End Sub
    Private Sub but_undock_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles but_undock.Click
        ' Hidden during undock_form and shown again afterwards.
        Me.Hide()
        undock_form(Me)
        Me.Show()
    End Sub
    Private Sub form_scanalogic2_ResizeEnd(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.ResizeEnd
        Me.Refresh()
        TabControl3.Refresh()
    End Sub
    Private Sub but_undock_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles but_undock.GotFocus
        ' Sends focus away from the button to the label.
        label_top.Focus()
    End Sub
    Private Sub child_dock_Panel2_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles child_dock.Panel2.Paint

    End Sub
    Private Sub combo_refresh_delay_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles combo_refresh_delay.SelectedIndexChanged
        ' Delay in units of 100 ms, e.g. index 4 stores 50; an index outside 0 to 4 keeps the old
        ' value.
        Select Case combo_refresh_delay.SelectedIndex
            Case 0
                Form1.refresh_delay_in_100_ms = 1
            Case 1
                Form1.refresh_delay_in_100_ms = 2
            Case 2
                Form1.refresh_delay_in_100_ms = 5
            Case 3
                Form1.refresh_delay_in_100_ms = 10
            Case 4
                Form1.refresh_delay_in_100_ms = 50
        End Select
    End Sub
    Private Sub activate_autorefresh_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles activate_autorefresh.CheckedChanged
        ' Setting Checked does not raise the button's click, so its handler is called by hand to
        ' apply the change.
        Form1.autorefresh_top_button.Checked = activate_autorefresh.Checked
        Form1.autorefresh_top_button_Click(sender, e)
    End Sub
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Form1.check_device()
    End Sub
    Private Sub center_trig_pos_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles center_trig_pos.CheckedChanged

    End Sub
    Private Sub but_close_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles but_close.Click
        close_docked_form(Me)

    End Sub
    Private Sub but_close_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles but_close.GotFocus
        label_top.Focus()
    End Sub
    Private Sub but_undock_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles but_undock.MouseEnter
        ToolTip1.Show("Undock", but_undock)
    End Sub
    Private Sub but_undock_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles but_undock.MouseLeave
        ToolTip1.Hide(but_undock)
    End Sub
    Public Sub New()
        ' This call is required by the designer.
        InitializeComponent()
        ' Add any initialization after the InitializeComponent() call.

    End Sub
    Public Sub change_timing_options()
        ' Only a Yes answer opens the data builder's timing options; No and Cancel do nothing.
        If MsgBox("When using the data builder, this value can only be modified by setting the timing options within the data builder wizard." & vbNewLine & "Do you wish to change timing options via the data builder wizard?", MsgBoxStyle.YesNoCancel) = MsgBoxResult.Yes Then
            Form_sl2_gen.timing_options_Click(Nothing, Nothing)
        End If
    End Sub
    Private Sub but_sampling_rate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles but_sampling_rate.Click
        change_timing_options()
    End Sub
    Private Sub but_sampling_depth_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles but_sampling_depth.Click
        change_timing_options()
    End Sub
    Private Sub close_sc2_config_after_click_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles close_sc2_config_after_click.CheckedChanged

    End Sub

End Class
