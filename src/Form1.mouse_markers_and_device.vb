' Turns mouse and wheel input on the waveform view into marker, time-measure, pan, skew, zoom and
' block-paste actions, and also handles device detection, the title, undo/redo snapshots and
' loading a second capture to compare against. The handlers share form-level state, with 999
' meaning "none" for moving_marker, moving_dt, curr_hl_marker and hl_delta_t. MouseMove finds what
' lies under the cursor and drags whatever is moving. MouseClick then reads curr_hl_marker and
' moving_marker to step through the quick_time_step sequence that builds a time measure from two
' markers. Most edits only set drawing_changed or redraw_frontbuffer, leaving the actual redraw to
' other code.
Imports System.Math
Imports ika_hid

Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    Public Sub PictureBox1_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        Dim g, j, h, ss As Integer
        Dim i As Double

        ' Pixels per sample unit at the current scale; dividing mouse_x by it gives the sample
        ' offset from the view start, e.g. scale 0.5 gives 2, so mouse_x 100 is offset 50.
        Dim old_exact_sp As Single = 4 * glg_scale(True)
        Dim temp As Integer

        Dim current_sample_pre As Integer

        form_sl2_gen.txt_manual_adjust.Hide()

        If ((e.Button = Windows.Forms.MouseButtons.Right) And (sampling_done = True)) Then
        End If


        If ((e.Button = Windows.Forms.MouseButtons.Left) And (sampling_done = True)) Then

            current_sample_pre = CInt(mouse_x / old_exact_sp)

            If quick_time_step = 1 Then
                ' Step 1 places the first end of a new measure. If the cursor is on another
                ' marker, the marker that was following the mouse is dropped and the hovered one
                ' is reused as the first end; otherwise that following marker is fixed where it is
                ' and becomes the first end. A new marker then follows the mouse as the second
                ' end.
                add_undo_data()
                'Do both markers on the same spot at the beginning
                If ((curr_hl_marker < 999) And (curr_hl_marker <> moving_marker)) Then
                    ' The last marker is the one that was following the mouse; removing it here
                    ' lets the hovered marker take its place as the measure's first end.
                    markers_names(marker_count - 1) = Nothing
                    marker_count = marker_count - 1
                    add_marker(current_sample_pre)
                    add_dt(curr_hl_marker, marker_count - 1)
                    moving_marker = marker_count - 1
                Else
                    add_marker(current_sample_pre)
                    ' The previous last marker, which was following the cursor, becomes the first
                    ' end, and the marker just added becomes the second end.
                    add_dt(marker_count - 2, marker_count - 1)
                    fix_moving_marker()
                    moving_marker = marker_count - 1
                End If
                quick_time_step = 2
                dt_list_update()
                drawing_changed = True
                log("Hint: Move the second marker on the waveform. Move up/down to target a specific channel. Then left click to fix its position", False)
                log("Hint: You can use existing markers instead of creating new ones.", False)
            Else
                ' Step 2 fixes the second end. If it was dropped on an existing marker, the moving
                ' marker is discarded and the measure's second end is repointed at the hovered
                ' one.
                If quick_time_step = 2 Then
                    quick_time_step = 0
                    add_undo_data()
                    If ((curr_hl_marker < 999) And (curr_hl_marker <> moving_marker)) Then
                        markers_names(marker_count - 1) = CStr(0)
                        marker_count = marker_count - 1
                        ' The measure just built is the last one, so dt_count - 1 addresses it.
                        dt2(dt_count - 1) = curr_hl_marker
                    End If
                    fix_moving_marker()
                    dt_list_update()
                    drawing_changed = True
                Else

                    ' Outside the measure sequence, a click ends a marker move or a measure drag.
                    If quick_time_step = 0 Then
                        If (moving_marker < 999) Then
                            ' The position is clamped to 0..n_samples_v2, since MouseMove lets a
                            ' marker follow the cursor past either end of the data.
                            If (markers(moving_marker) < 0) Then
                                markers(moving_marker) = 0
                            ElseIf (markers(moving_marker) > n_samples_v2) Then
                                markers(moving_marker) = n_samples_v2
                            End If
                            fix_moving_marker()
                            drawing_changed = True
                            adding_marker = False
                        End If
                        If (moving_dt < 999) Then
                            moving_dt = 999
                            dt_list_update()
                        End If
                    End If

                End If
            End If


            ' A pending block paste is dropped at the clicked sample on the channel under the
            ' cursor, copying block_clipboard_size samples starting from clipboard index 0 (temp
            ' starts at zero).
            If block_paste_step = 1 Then
                block_paste_step = 0
                For ss = start_sample() + current_sample_pre To (start_sample() + current_sample_pre + block_clipboard_size - 1)
                    plot(mouse_cur_channel, ss) = block_clipboard(temp)
                    temp += 1
                Next
                ' Repacks all four channels into bytes of 8 samples, first sample in the high bit.
                ' For example, samples 1,0,1,0,0,0,0,1 give 128+32+1 = 161. The loop runs to
                ' n_samples_v2/8 inclusive, one byte more than a whole number of bytes.
                For h = 0 To 3
                    For i = 0 To (n_samples_v2 / 8)
                        g = 0
                        For j = 0 To 7
                            ss = plot(h, (i * 8 + j))
                            g += (ss * 2 ^ (7 - j))
                        Next
                        brute_samples(h, i) = g
                    Next
                Next
                redraw_frontbuffer = True
            End If
        End If
    End Sub

    ''' <summary>
    ''' Follows the mouse over the view: the cursor readout, the channel and legend under it, the
    ''' marker or time measure it points at and the context menu that goes with it. While the
    ''' button is down it pans the view, or skews the compared waveform; a marker or measure being
    ''' moved follows it, a measure also following the channel under it.
    ''' </summary>
    Public Sub PictureBox1_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        Dim i As Integer
        ' Height minus Y flips the axis: on a 400-pixel-high box, e.Y 100 gives y_up 300.
        Dim y_up As Integer = form_main.PictureBox1.Height - e.Y ' line_base counts up from the bottom
        Dim last_x As Integer = mouse_x
        Dim distance As Integer
        Dim best_distance As Integer = Integer.MaxValue
        Dim sample As Integer
        Dim tolerance As Integer

        mouse_x = e.X
        mouse_y = e.Y
        mouse_over = True

        ' Picks the visible channel whose vertical centre, line_base plus half channel_height, is
        ' nearest the cursor. With line_base 250 and channel_height 60 the centre is 280, so y_up
        ' 300 is 20 away. Hidden channels never win.
        For i = 0 To n_channels - 1
            If ch_hidden(i).Checked = False Then
                distance = Abs(y_up - (line_base(i) + channel_height / 2))
                If distance < best_distance Then
                    best_distance = distance
                    mouse_cur_channel = i
                End If
            End If
        Next
        ' The legend hit box spans x 5..85 and the chosen channel's band, widened by
        ' anim_max_steps above and below.
        mouse_in_legend_region = (e.X >= 5 And e.X <= 85 And y_up >= line_base(mouse_cur_channel) - anim_max_steps And y_up <= line_base(mouse_cur_channel) + channel_height + anim_max_steps)
        If mouse_in_legend_region Then last_highligted_legend = mouse_cur_channel
        redraw_frontbuffer = True
        If sampling_done = False Then Exit Sub

        ' Sample under the cursor in absolute terms; the marker and measure tests below compare
        ' against it.
        sample = start_sample() + glc_pixels_to_samples(e.X)
        If moving_marker < 999 Then
            markers(moving_marker) = sample
            ' During quick-measure step 2 the new measure's channel follows the cursor vertically.
            If quick_time_step = 2 Then dt_level(dt_count - 1) = mouse_cur_channel
            drawing_changed = True
        ElseIf moving_dt < 999 Then
            ' A dragged measure moves both its markers by the same number of samples, so its width
            ' stays fixed.
            distance = glc_pixels_to_samples(e.X) - glc_pixels_to_samples(last_x)
            markers(dt1(moving_dt)) += distance
            markers(dt2(moving_dt)) += distance
            dt_level(moving_dt) = mouse_cur_channel
            drawing_changed = True
        ElseIf mouse_d And ts_skew_compare.Checked Then
            ' Skew is measured from where the drag began (mouse_d_x), plus the skew left by the
            ' previous drag, which MouseUp saves in compare_skew_start.
            compare_skew = compare_skew_start + e.X - mouse_d_x
            comp_offset = glc_pixel_to_gloffset(compare_skew)
        ElseIf mouse_d And Not mouse_in_legend_region Then
            ' Panning only happens when the drag is not over the legend, so dragging on the labels
            ' does not scroll the view.
            gl_translate(glc_pixel_to_gloffset(e.X - last_x))
        End If

        ' What is under the cursor: a marker first, then a time measure.
        curr_hl_marker = 999
        hl_delta_t = 999
        ' Five pixels converted to samples is the hit radius, so the catch area scales with zoom.
        tolerance = glc_pixels_to_samples(5)
        best_distance = Integer.MaxValue
        For i = 0 To marker_count - 1
            distance = Abs(markers(i) - sample)
            ' The moving marker is excluded so that a marker being placed can land on another one,
            ' which MouseClick detects through curr_hl_marker <> moving_marker.
            If distance <= tolerance And distance < best_distance And i <> moving_marker Then
                best_distance = distance
                curr_hl_marker = i
            End If
        Next
        marker_hl = (curr_hl_marker < 999)
        If Not marker_hl Then
            ' Measures are only tested when no marker is hit. They must sit on the cursor's
            ' channel and span its sample; if several match, the last one in the list wins.
            For i = 0 To dt_count - 1
                If dt_level(i) = mouse_cur_channel And sample >= Min(markers(dt1(i)), markers(dt2(i))) And sample <= Max(markers(dt1(i)), markers(dt2(i))) Then
                    hl_delta_t = i
                End If
            Next
        End If

        ' Context menu priority: FFT mode first, then marker, then time measure, then the plain
        ' waveform menu.
        If ts_fft.Checked Then
            form_main.PictureBox1.ContextMenuStrip = fft_menu
        ElseIf marker_hl Then
            form_main.PictureBox1.ContextMenuStrip = marker_menu
        ElseIf hl_delta_t < 999 Then
            form_main.PictureBox1.ContextMenuStrip = time_measure_menu
        Else
            form_main.PictureBox1.ContextMenuStrip = waveform_menu
        End If
    End Sub

    Sub update_last_mid_position()

        ' Midpoint of the view in samples, e.g. start 1000 with 500 samples per screen gives 1250.
        last_view_mid_sample = start_sample() + CInt(samples_per_screen() / 2)

    End Sub

    Public Sub PictureBox1_MouseWheel(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        ' Same pixels-per-sample factor as in MouseClick; the exact_sp > 0 test keeps the
        ' divisions below from dividing by zero.
        Dim exact_sp As Single = 4 * glg_scale(True)
        Dim change As Integer
        Dim bleh As Single
        Dim current_sample_pre As Integer
        Dim d As Single

        If ((sampling_done = True) And (exact_sp > 0)) Then


            mouse_x_zoom = mouse_x

            current_sample_pre = CInt(mouse_x_zoom / exact_sp)
            ' Sample under the cursor in absolute terms, one past the truncated offset.
            old_selected_sample = start_sample() + Int(current_sample_pre + 1)
            change = e.Delta
            bleh = glg_pixel_offset(True) / exact_sp

            current_sample_pre = CInt(mouse_x / exact_sp)
            ' Cursor position in samples minus the GL pixel offset expressed in samples, keeping
            ' the fractional part.
            fractionnal_selected_sample = (mouse_x / exact_sp) - bleh


            ' The wheel does not rescale here. It sets a start scale zoom1 and a target scale
            ' zoom2 and raises zoom_in_progress.
            If change > 0 Then
                ' zoom1 is only captured when no zoom is running. Repeated ticks keep the original
                ' start, while the target is computed from the current scale.
                If (Not zoom_in_progress) Then
                    zoom1 = glg_scale(True)
                End If
                If ctrl_pressed = False Then
                    ' Scale 1 goes to 2 per notch up, or to 1.25 with Ctrl held.
                    zoom2 = glg_scale(True) * 2
                Else
                    zoom2 = glg_scale(True) * 1.25
                End If
                zoom_in_progress = True
            Else
                If (Not zoom_in_progress) Then
                    zoom1 = glg_scale(True)
                End If
                If ctrl_pressed = False Then
                    ' Scale 1 goes to 0.5 per notch down, or to 0.8 with Ctrl held; the result is
                    ' floored at min_gl_scale.
                    d = glg_scale(True) * 0.5
                Else
                    d = glg_scale(True) * 0.8
                End If
                If d < min_gl_scale Then
                    zoom2 = min_gl_scale
                Else
                    zoom2 = d
                End If
                zoom_in_progress = True
            End If
        End If
    End Sub


    Private Sub TabPage1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub HScrollBar2_Scroll(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ScrollEventArgs)


        refresh_scale()
    End Sub

    Private Sub HScrollBar1_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs)

        ' Hands keyboard focus from the scroll bar back to the picture box.
        form_main.PictureBox1.Focus()

    End Sub

    Private Sub HScrollBar1_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)

    End Sub

    Private Sub HScrollBar1_KeyUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs)

    End Sub

    Private Sub ListBox1_MouseClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs)

    End Sub

    Private Sub ListBox1_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub ListBox1_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs)
        ' Sets the index to a value far beyond any marker index.
        marker_from_listbox = 9999999
    End Sub

    Public Sub PictureBox1_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)

        mouse_d = False

        form_main.PictureBox1.Cursor = Cursors.Default
        ' Stores the skew reached, so the next skew drag in MouseMove continues from here instead
        ' of jumping back.
        compare_skew_start = compare_skew

    End Sub

    Private Sub PictureBox1_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub PictureBox1_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs)
        mouse_over = False
    End Sub

    ''' <summary>
    ''' Removes measure number item by shifting every later entry one slot down across the parallel
    ''' dt1, dt2, dt_visible, dt_level and markers_lables arrays, keeping them aligned by index.
    ''' </summary>
    Public Function del_dt_measure(ByVal item As Integer)
        Dim i As Integer
        For i = item To (dt_count - 1)
            dt1(i) = dt1(i + 1)
            dt2(i) = dt2(i + 1)
            dt_visible(i) = dt_visible(i + 1)
            dt_level(i) = dt_level(i + 1)
            markers_lables(i) = markers_lables(i + 1)
        Next
        dt_count = dt_count - 1

        dt_list_update()

        Return 0
    End Function

    Private Sub DeleteMarkerToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DeleteMarkerToolStripMenuItem.Click
        Dim i, j As Integer

        ' Refuses to delete a marker that any measure uses as an end, because measures store
        ' marker indices.
        For i = 0 To (dt_count - 1)
            If dt1(i) = curr_hl_marker Or dt2(i) = curr_hl_marker Then
                MsgBox("Cannot delete marker because one or more time measurements are linked to that marker" & vbCrLf & "Delete time measurements first", , "SCANALOGIC 2")
                Exit Sub
            End If
        Next
        ' Closes the gap in markers and markers_names and renumbers measure ends above the deleted
        ' index. Deleting marker 2 of 5 turns a reference to 3 into 2 and 4 into 3. Because i
        ' rises, an end already lowered is never matched again.
        For i = curr_hl_marker To (marker_count - 1)
            For j = 0 To (dt_count - 1)
                If dt1(j) = i Then
                    dt1(j) = i - 1
                End If
                If dt2(j) = i Then
                    dt2(j) = i - 1
                End If
            Next
            markers(i) = markers(i + 1)
            markers_names(i) = markers_names(i + 1)
        Next
        marker_count = marker_count - 1

        drawing_changed = True

    End Sub

    Private Sub DeleteMarkerToolStripMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DeleteMarkerToolStripMenuItem1.Click
        Dim i, j As Integer

        For i = 0 To (dt_count - 1)
            If dt1(i) = curr_hl_marker Or dt2(i) = curr_hl_marker Then
                MsgBox("Cannot delete marker because one or more time measurements are linked to that marker" & vbCrLf & "Delete time measurements first", , "SCANALOGIC 2")
                Exit Sub
            End If
        Next

        ' Same as the handler above, but a snapshot is taken before anything changes.
        add_undo_data()

        For i = curr_hl_marker To marker_count
            For j = 0 To (dt_count - 1)
                If dt1(j) = i Then
                    dt1(j) = i - 1
                End If
                If dt2(j) = i Then
                    dt2(j) = i - 1
                End If
            Next
            markers(i) = markers(i + 1)
            markers_names(i) = markers_names(i + 1)
        Next
        marker_count = marker_count - 1
        drawing_changed = True

    End Sub

    Private Sub DeleteAllMarkersToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DeleteAllMarkersToolStripMenuItem.Click

        ' Only the counts are reset, so the old array contents stay in place but are no longer
        ' live; the trigger marker index goes back to 0.
        If (MsgBox("Are you sure you want to delete all markers permanently? (This will also delete all time selections.)", MsgBoxStyle.YesNo, "SCANALOGIC 2")) = MsgBoxResult.Yes Then
            add_undo_data()
            marker_count = 0
            dt_count = 0
            index_of_trigger_marker = 0
            drawing_changed = True
            dt_list_update()
        End If

    End Sub

    Private Sub Button3_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs)
        freq_analysis()
    End Sub

    Private Sub Button4_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    Public Sub try_to_connect_pro()

        ' Any exception from detection is swallowed and the returned code is unused; check_device
        ' decides online status from the reads that follow.
        On Error Resume Next
        Dim err_code As Short
        err_code = avr_hid.detect_device("20A0", "4123")

    End Sub

    Public Sub check_device()
        Dim stat As Boolean
        Dim a As System.DateTime

        ' Clearing the serial number first means a failed check leaves device_sn at 0.
        device_sn = 0

        try_to_connect_pro()

        ' Each attempt reads twice and judges by the second result: a nonzero first byte means
        ' online. Two attempts are made, and a success jumps past the label reset below.
        usb_data = avr_hid.hid_read()
        usb_data = avr_hid.hid_read()
        If usb_data Is Nothing Then
            device_online = False
            timer_auto_connect.Enabled = True
        Else
            If usb_data(0) Then
                device_online = True
                GoTo a_device_is_online
            Else
                device_online = False
                timer_auto_connect.Enabled = True
            End If
        End If

        usb_data = avr_hid.hid_read()
        usb_data = avr_hid.hid_read()
        If usb_data Is Nothing Then
            device_online = False
            timer_auto_connect.Enabled = True
        Else
            If usb_data(0) Then
                device_online = True
                GoTo a_device_is_online
            Else
                device_online = False
                timer_auto_connect.Enabled = True
            End If
        End If
        form_scanalogic2.serial_n.Text = ""
        form_scanalogic2.date_mani.Text = "Production date:"
        form_scanalogic2.Label_device_fwv.Text = "Device FW version:"
a_device_is_online:
        If device_online = True Then

            'Get device info and display them
            ReDim usb_data(127)

            ' Two writes go out, the first with report ID 2 and the second with function 10 in
            ' byte 0, followed by a 50 ms wait before the reply is read.
            usb_data(0) = 2 'Report ID
            stat = avr_hid.hid_write(usb_data)
            usb_data(0) = 10 'Sc2 function
            avr_hid.hid_write(usb_data)


            Threading.Thread.Sleep(50)
            usb_data = avr_hid.hid_read

            ' Bytes 1..4 form the serial number, least significant first. For example, 0x10, 0x27,
            ' 0, 0 gives 0x2710 = 10000.
            device_sn = usb_data(4)
            device_sn = device_sn * 256 + usb_data(3)
            device_sn = device_sn * 256 + usb_data(2)
            device_sn = device_sn * 256 + usb_data(1)
            device_version_maj = usb_data(5)
            device_version_min = usb_data(6)

            ' The serial number is read as seconds since the Unix epoch to produce the production
            ' date shown.
            a = New System.DateTime(1970, 1, 1, 0, 0, 0, 0)
            ' Add in the number of seconds from the timestamp.
            a = a.AddSeconds(device_sn)
            form_scanalogic2.serial_n.Text = device_sn
            form_scanalogic2.date_mani.Text = "Production date: " + a.ToString
            form_scanalogic2.Label_device_fwv.Text = "Device FW version: " + device_version_maj.ToString + "." + device_version_min.ToString

            ' Any version newer than 1.0 shows the delay field, so 1.1 and 2.0 both show it.
            If ((device_version_maj > 1) Or ((device_version_maj = 1) And (device_version_min > 0))) Then
                form_scanalogic2.Label21.Visible = True
                form_scanalogic2.Label52.Visible = True
                form_scanalogic2.after_trigger_delay.Visible = True
                form_scanalogic2.after_trigger_delay.Enabled = True
            Else
                form_scanalogic2.Label21.Visible = False
                form_scanalogic2.Label52.Visible = False
                form_scanalogic2.after_trigger_delay.Visible = False
            End If
            ' Serial numbers below 1000 mark a standard device; every other value marks a pro
            ' device.
            If device_sn < 1000 Then
                pro_device = False
            ElseIf device_sn = 0 Then
                pro_device = False
            Else
                pro_device = True
            End If


        Else

        End If
        update_title()


    End Sub

    Public Sub update_title()
        Dim mod_st As String
        Dim device_st As String

        If device_online Then
            device_st = "- " & "fmw. " & "Version " + device_version_maj.ToString + "." + device_version_min.ToString
        Else
            device_st = "- Device not connected"
        End If

        ' An asterisk after the file name marks unsaved changes, and Save is only enabled when
        ' there are changes.
        If changes_occured Then
            mod_st = "*"
            ts_save.Enabled = True
        Else
            mod_st = ""
            ts_save.Enabled = False
        End If

        Me.Text = ("ScanaStudio - " & loaded_file_name & mod_st & " ") + form_scanalogic2.sampling_rate_combo.SelectedItem

    End Sub

    Public Sub sl2_start()


        form_sl2_gen.fix_signals()
        fft_set_all_channels_need_rebuild()

        ts_fft.Checked = False

        ' Auto-refresh is requested only when its checkbox is ticked.
        If (sl2_activate_autorefresh.Checked = True) Then
            refresh_start_requested = True
        Else
            refresh_start_requested = False
        End If

        ' A capture started by the user first backs up the view matrix and stops any running
        ' capture, and uses status 1; an auto-refresh capture skips both and uses status 2.
        If (refresh_current_capture_is_auto_initiated = False) Then
            gl_bkup_matrix()
            sl2_stop(False)
            set_devices_status_label(1, "")
        Else
            set_devices_status_label(2, "")
        End If
        setup_samplng_sequence_2()


    End Sub


    Private Sub Button5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub Button1_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub ConfigurationToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ConfigurationToolStripMenuItem.Click


    End Sub

    Private Sub CheckBox1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)

        drawing_changed = True

    End Sub

    Private Sub ComboBox1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        sc2_data_dir_mode = form_scanalogic2.data_direction_combo.SelectedIndex
        redraw_frontbuffer = True
    End Sub

    Public Sub overwrite_undo_data()
        If (IO.Directory.Exists(AppDomain.CurrentDomain.BaseDirectory & "undo_files\undo") = False) Then
            IO.Directory.CreateDirectory(AppDomain.CurrentDomain.BaseDirectory & "undo_files\undo")
        End If

        save_workspace(AppDomain.CurrentDomain.BaseDirectory & "undo_files\undo" & undo_redo_step.ToString & ".sc_")

    End Sub


    Public Sub add_undo_data()


    End Sub

    Public Sub undo()
        ' The current state is saved at the current step before stepping back, so redo can return
        ' to it. For example, at step 3 this saves undo3 and loads undo2.
        overwrite_undo_data()
        If (undo_redo_step > 0) Then
            undo_redo_step = undo_redo_step - 1
            If (IO.File.Exists(AppDomain.CurrentDomain.BaseDirectory & "undo_files\undo" & undo_redo_step.ToString & ".sc_")) Then
                load_data_stream(AppDomain.CurrentDomain.BaseDirectory & "undo_files\undo" & undo_redo_step.ToString & ".sc_")
            End If
            drawing_changed = True
        End If
    End Sub

    Public Sub redo()
        ' Moves forward only while the step is below undo_redo_counter; a missing snapshot file
        ' just leaves the data unchanged.
        If (undo_redo_counter > 0) Then
            If (undo_redo_step < undo_redo_counter) Then
                undo_redo_step = undo_redo_step + 1
                If (IO.File.Exists(AppDomain.CurrentDomain.BaseDirectory & "undo_files\undo" & undo_redo_step.ToString & ".sc_")) Then
                    load_data_stream(AppDomain.CurrentDomain.BaseDirectory & "undo_files\undo" & undo_redo_step.ToString & ".sc_")
                End If
                drawing_changed = True
            End If

        End If
    End Sub
    Private Sub ToolStripButton1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim result2
        Dim i, j As Integer

        MsgBox(AppDomain.CurrentDomain.BaseDirectory.ToString & "undo_files\undo")

        If sampling_done Then
            result2 = MsgBox("This will erase actual data, continue?", MsgBoxStyle.YesNo, "SCANALOGIC 2")
            If result2 = MsgBoxResult.No Then
                Exit Sub
            End If

            ' Zeroes samples 0..400000 on all four channels once the user confirms.
            For i = 0 To 3
                For j = 0 To 400000
                    plot(i, j) = 0
                Next
            Next
            drawing_changed = True
        Else
            MsgBox("This will erase actual data, continue?", MsgBoxStyle.YesNo, "SCANALOGIC 2")
        End If


    End Sub


    Private Sub ToolStripButton6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub ToolStripButton21_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        undo()
    End Sub

    Private Sub MoveMarkerToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MoveMarkerToolStripMenuItem.Click
        ' The hovered marker becomes the moving one: MouseMove makes it follow the cursor, and the
        ' next left click clamps and fixes it.
        moving_marker = curr_hl_marker
        changes_occured = True
    End Sub

    Private Sub ToolStripButton19_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        redo()

    End Sub

    Private Sub MoveMarkerToolStripMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MoveMarkerToolStripMenuItem1.Click
        MoveMarkerToolStripMenuItem_Click(sender, e)

    End Sub

    Private Sub GoToMarkerToolStripMenuItem_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles GoToMarkerToolStripMenuItem.MouseEnter


    End Sub


    Private Sub Button3_Click_2(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub ToolStripMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem1.Click

        Dim file_type As String

        ' A compared file needs loaded or captured reference data to be checked against.
        If sampling_done = True Then
            OpenFileDialog1.Filter = "ScanaStudio Workspace (*.sst)|*.sst|Scanalogic File (obsolete) (*.scl)|*.scl|All Files (*.*)|*.*"
            OpenFileDialog1.FilterIndex = 1
            OpenFileDialog1.FileName = ""

            OpenFileDialog1.ShowDialog()
            If OpenFileDialog1.FileName = "" Then
                Exit Sub
            End If

            ' Mid is 1-based, so starting at Length - 2 takes the last three characters: "run.sst"
            ' (7) gives Mid(…, 5, 3) = "sst". The check is case-sensitive, and any other extension
            ' is read as the older format.
            file_type = Mid(OpenFileDialog1.FileName, (OpenFileDialog1.FileName.Length - 2), 3)

            If file_type = "sst" Then
                load_comr_data(OpenFileDialog1.FileName)
            Else 'scl
                load_compare_data(OpenFileDialog1.FileName)
            End If
        Else
            MsgBox("Unable to load dual data if no reference data is loaded or captured first." & vbCrLf & "Load a data file or capture data first", , "SCANALOGIC 2")
        End If
    End Sub

    ''' <summary>
    ''' Reads a compared capture into sample_compare, from gzip or plain text. A gzip file is first
    ''' unpacked to a side file. A text body with commas beyond position 50 is treated as
    ''' comma-separated; otherwise it is read as one value per line. The sample period and sample
    ''' count must match the current data.
    ''' </summary>
    Private Sub load_compare_data(ByVal filename As String)


        Dim a32() As Byte
        Dim h1 As String
        Dim d As System.IO.MemoryStream
        Dim gzStream As System.IO.Compression.GZipStream
        Dim file_id() As Byte
        Dim removed_gz As Boolean
        Dim data_compressed As Boolean

        If Dir(filename) <> "" Then
            Dim st2 As String
            Dim read_ As Integer
            Dim wr_ As IO.StreamWriter

            Dim file_in As IO.StreamReader
            Dim temp_in As IO.StreamReader
            Dim c As Integer
            Dim k As Integer
            Dim bleh As String
            Dim i As Integer

            st2 = ""

            d = New System.IO.MemoryStream(IO.File.ReadAllBytes(filename))
            gzStream = New System.IO.Compression.GZipStream(d, System.IO.Compression.CompressionMode.Decompress)

            ReDim file_id(2)
            d.Position = 0
            file_id(0) = d.ReadByte
            file_id(1) = d.ReadByte
            file_id(2) = d.ReadByte

            ' These three bytes are the standard gzip header: magic 1F 8B and deflate method 08.
            ' Anything else is read as plain text.
            If ((file_id(0) = &H1F) And (file_id(1) = &H8B) And (file_id(2) = &H8)) Then

            Else
                GoTo posibly_a_raw_file
            End If

            d.Position = 0
            Dim decompressed As New System.IO.MemoryStream()
            gzStream.CopyTo(decompressed)
            a32 = decompressed.ToArray()
            read_ = a32.Length

            ' The unpacked data must start with 's', which matches the "scanalogic" header checked
            ' below; otherwise the original file is read as is.
            If read_ = 0 OrElse a32(0) <> Asc("s") Then
                GoTo posibly_a_raw_file
            End If

            gzStream.Dispose()
            d.Dispose()

            st2 = filename

            ' The unpacked bytes go to a copy whose name ends in "gz", read in place of the
            ' original and deleted at the end because removed_gz is set.
            filename = filename & "gz"

            removed_gz = True
            IO.File.WriteAllBytes(filename, a32)

posibly_a_raw_file:


            file_in = New IO.StreamReader(filename)
            h1 = file_in.ReadToEnd
            i = InStrRev(h1, ",")

            ' More than 50 characters before the last comma means a comma-separated body. It is
            ' turned into one value per line without spaces, written to scanalogic_temp.scl in the
            ' working directory and read back line by line.
            If i > 50 Then
                h1 = Replace(h1, ",", vbCrLf)
                h1 = Replace(h1, " ", "")
                wr_ = New IO.StreamWriter("scanalogic_temp.scl", False)
                wr_.WriteLine(h1)

                wr_.Close()


                temp_in = New IO.StreamReader("scanalogic_temp.scl")
                If InStr(temp_in.ReadLine, "scanalogic") Then
                    ' Must be a SCL File
                    log("""" & filename & """" & " is in old scanalogic V1 format, converting to scanalogic V2 format...", True)
                Else
                    log("Error opening file.", True)
                    temp_in.Close()
                    file_in.Close()
                    Exit Sub
                End If


                ' The second line is the sample period and must equal the current one.
                If sample_period_ms <> Val(temp_in.ReadLine()) Then
                    MsgBox("Data file has different sampling rate than actual data", vbOKOnly, "SCANALOGIC 2")
                    log("""" & filename & """" & " has different sampling rate than actual data", True)
                    temp_in.Close()
                    file_in.Close()
                    Exit Sub
                End If

                ' This format requires the current data to hold exactly 1000 samples.
                If n_samples_v2 <> 1000 Then
                    MsgBox("Data file has different number of samples than actual data", vbOKOnly, "SCANALOGIC 2")
                    log("""" & filename & """" & " has different number of samples than actual data", True)
                    temp_in.Close()
                    file_in.Close()
                    Exit Sub
                End If

                For k = 0 To 3
                    For i = 0 To (n_samples_v2 - 1)
                        sample_compare(k, i) = Val(temp_in.ReadLine())
                    Next
                Next

                temp_in.Close()

                Kill("scanalogic_temp.scl")

                log("""" & filename & """" & " Read successfully!", True)

                IntToBin_compare()
            Else
                file_in.BaseStream.Position = 0
                bleh = file_in.ReadLine

                If InStr(bleh, "scanalogic") Then
                    ' The "scanalogic_commpressed" header means values are stored as packed bytes,
                    ' n_samples_v2/8 + 1 per channel, instead of one per sample.
                    If InStr(bleh, "scanalogic_commpressed") Then
                        data_compressed = True
                    End If

                    ' Commas become dots because Val only reads a dot as the decimal separator.
                    If sample_period_ms <> Val(file_in.ReadLine().Replace(",", ".")) Then
                        MsgBox("Data file has different sampling rate than actual data", vbOKOnly, "SCANALOGIC 2")
                        log("""" & filename & """" & " has different sampling rate than actual data", True)
                        file_in.Close()
                        Exit Sub
                    End If

                    If n_samples_v2 <> Val(file_in.ReadLine()) Then
                        MsgBox("Data file has different number of samples than actual data", vbOKOnly, "SCANALOGIC 2")
                        log("""" & filename & """" & " has different number of samples than actual data", True)
                        file_in.Close()
                        Exit Sub
                    End If


                    For c = 0 To 3
                        If data_compressed Then
                            For k = 0 To (n_samples_v2 / 8)
                                sample_compare(c, k) = Val(file_in.ReadLine())
                            Next
                        Else
                            For k = 0 To (n_samples_v2 - 1)
                                sample_compare(c, k) = Val(file_in.ReadLine())
                            Next
                        End If
                    Next

                    log("""" & filename & """" & " Read successfully!", True)

                Else
                    log("Error opening file.", True)
                    file_in.Close()
                    Exit Sub
                End If
                ' Converts the values just read using the converter for this format, distinct from
                ' IntToBin_compare used for the comma-separated format.
                IntToBin_Compare2()
            End If

            file_in.Close()

        Else
            log("Error opening file.", True)

            Exit Sub
        End If

        If removed_gz Then
            IO.File.Delete(filename)
        End If

        ' A freshly loaded comparison is shown at once, and skew becomes available.
        ts_skew_compare.Enabled = True
        ts_show_compare.Enabled = True
        ts_show_compare.Checked = True
        ShowComparedWavefromToolStripMenuItem.Enabled = True
        ShowComparedWavefromToolStripMenuItem.Checked = True
        comp_offset = 0 ' a new compared file starts unshifted
        compare_skew = 0
        compare_skew_start = 0

        drawing_changed = True
    End Sub


    Private Sub ToolStripButton16_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ts_show_compare.Click
        drawing_changed = True

        If ts_show_compare.Checked Then
            ts_skew_compare.Enabled = True
        Else
            ' Hiding the comparison also unticks skew, so a drag in MouseMove pans again instead
            ' of skewing a hidden trace.
            ts_skew_compare.Enabled = False
            ts_skew_compare.Checked = False

        End If

        ShowComparedWavefromToolStripMenuItem.Checked = ts_show_compare.Checked
    End Sub

    Private Sub ToolStripButton15_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ts_skew_compare.Click


    End Sub

    Private Sub CheckBox5_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        drawing_changed = True
    End Sub

    Private Sub GroupBox5_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub CheckBox2_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        drawing_changed = True

    End Sub


    Private Sub ToolStripSplitButton2_ButtonClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles ts_open_compare.ButtonClick
        Me.ToolStripMenuItem1_Click(sender, e)


    End Sub

    ''' <summary>
    ''' Appends a measure between marker indices t1 and t2 at slot dt_count and marks it visible.
    ''' Its channel, dt_level, is not set here; MouseMove assigns it while the second end is being
    ''' placed.
    ''' </summary>
    Public Function add_dt(ByVal t1 As Integer, ByVal t2 As Integer)

        add_undo_data()
        dt1(dt_count) = t1
        dt2(dt_count) = t2
        dt_visible(dt_count) = 1
        dt_count = dt_count + 1
        dt_list_update()
        drawing_changed = True

        Return 0
    End Function

    Public Sub dt_list_update()

        update_measures_box()
        drawing_changed = True

    End Sub

    Public Sub update_measures_box()


    End Sub

    Private Sub CheckedListBox1_SelectedValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)


    End Sub

End Class
