' Handles the main form's toolbar and menu events: adding and clearing markers and time
' selections, copying a time measurement to the clipboard, stopping a capture and polling for the
' device over HID, showing the sampling resolution, resetting the workspace and packing samples
' before a save. The handlers share the form's fields rather than passing values: markers,
' markers_names and marker_count hold the marker list, usb_data is the HID report buffer, and
' sampling_done gates edits while a capture runs. Most handlers do not draw; they set
' drawing_changed or redraw_frontbuffer for the rendering code to pick up. Several toolbar buttons
' and menu items only forward to one another, and many handlers have empty bodies.
Imports System
Imports System.Threading
Imports Tao.OpenGl
Imports Tao.FreeGlut
Imports Tao.Platform.Windows
Imports System.Drawing.Bitmap
Imports System.Drawing.Imaging
Imports System.Runtime.InteropServices
Imports ika_hid

Partial Public Class Form1
    Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "

#End Region

    ''' <summary>
    ''' Appends a marker at sample start_sample + t, where t is an offset from the first visible
    ''' sample, and names it "M" plus the lowest number not already taken. The new marker always
    ''' lands at index marker_count - 1 after the increment, which is how both add handlers find it.
    ''' The return value is always 0.
    ''' </summary>
    Public Function add_marker(ByVal t As Integer)
        Dim sample_period_v2 As Double
        Dim a As String
        Dim i, k, tries As Integer
        Dim M_exists As Boolean

        sample_period_v2 = Int(((start_sample + t) * sample_period_ms) * 10000) / 10000
        a = "M" & marker_count
        k = 0
        M_exists = False

        'search until we find an M index that is not taken
        Do While M_exists = False
            tries = tries + 1
            a = "M" & k
            M_exists = True

            For i = 0 To markers_names.Count - 1 Step 1
                If a = markers_names(i) Then
                    M_exists = False
                    k = k + 1
                End If
            Next
            ' Caps the search at markers.Length + 1 passes, so the loop ends even if every name
            ' keeps matching.
            If tries > markers.Length Then Exit Do
        Loop

        If String.IsNullOrEmpty(a) = False Then
            ' The undo snapshot is taken before marker_count and the marker arrays change.
            add_undo_data()
            marker_count = marker_count + 1
            markers(marker_count - 1) = start_sample + Int(t)
            markers_names(marker_count - 1) = a
        End If

        Return 0
    End Function

    Private Sub ToolStripMenuItem4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem4.Click
        'add marker
        Dim marker_x As Integer

        Dim offset_x As Single
        ' Converts the mouse x position into a sample offset by dividing by 4 × glg_scale(True).
        ' For example, a scale of 2 gives 8 pixels per step, so mouse_x = 400 puts the marker 50
        ' samples after start_sample. Assigning to the Integer marker_x rounds the quotient.
        offset_x = 4 * glg_scale(True)
        ' Nothing happens while marker_hl is set and moving_marker is above 998.
        If marker_hl = True And moving_marker > 998 Then Exit Sub
        changes_occured = True
        update_title()

        log("Hint: Move the marker on the waveform, and left click to fix its position", False)
        marker_x = mouse_x / offset_x
        ' adding_marker is set and moving_marker points at the new marker (index marker_count - 1
        ' from add_marker), matching the logged hint to move it and click.
        adding_marker = True
        add_marker((marker_x))
        moving_marker = marker_count - 1

        drawing_changed = True
    End Sub

    ''' <summary>
    ''' Starts a time selection by placing its first marker the same way as the single-marker
    ''' handler. The differences are that it sets quick_time_step to 1 and leaves adding_marker and
    ''' the title untouched.
    ''' </summary>
    Private Sub ToolStripMenuItem5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem5.Click
        Dim marker_x As Integer
        'add time selection
        Dim offset_x As Single
        offset_x = 4 * glg_scale(True)
        If marker_hl = True And moving_marker > 998 Then Exit Sub
        quick_time_step = 1
        changes_occured = True
        log("Hint: Move the first marker on the waveform, and left click to fix its position", False)

        marker_x = mouse_x / offset_x
        add_marker((marker_x))
        moving_marker = marker_count - 1
        drawing_changed = True
    End Sub

    Private Sub ToolStripButton1_CheckStateChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles show_cursor_button.CheckStateChanged
        If show_cursor_button.Checked = True Then Exit Sub
    End Sub

    Private Sub ToolStripButton1_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles show_cursor_button.Click
        user_comment_blink_timer.Enabled = True
    End Sub

    Private Sub ToolStripButton11_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
    End Sub

    Private Sub ToolStripButton9_CheckStateChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton9.CheckStateChanged
        ' The grid button and its menu item mirror each other's Checked state. WinForms raises
        ' CheckStateChanged only when the value actually changes, so the second assignment does
        ' not bounce back forever.
        drawing_changed = True
        ShowVerticalGridToolStripMenuItem.Checked = ToolStripButton9.Checked
    End Sub

    Private Sub ToolStripButton9_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton9.Click
    End Sub

    Private Sub ToolStripButton10_CheckStateChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton10.CheckStateChanged
        drawing_changed = True
        ShowHorisontalGridToolStripMenuItem.Checked = ToolStripButton10.Checked
    End Sub

    Private Sub ToolStripButton10_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton10.Click
    End Sub

    Private Sub ToolStripMenuItem3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem3.Click
        ' Deletes the time measurement that is currently highlighted (hl_delta_t).
        del_dt_measure(hl_delta_t)
    End Sub

    Private Sub ToolStripButton14_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ts_add_marker.Click
        'don't allow sampled data to be modified while capture is ongoing, this prevents threading with the sampled data at the moment
        If sampling_done = True Then
            ' Reuses the menu handler, so the toolbar and the context menu add markers the same
            ' way.
            ToolStripMenuItem4_Click(sender, e)
        End If
    End Sub

    Private Sub ToolStripButton19_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ts_add_measure.Click
        'don't allow sampled data to be modified while capture is ongoing, this prevents threading with the sampled data at the moment
        If sampling_done = True Then
            ' Same gating as the marker button: a time selection can only be started once
            ' sampling_done is True.
            ToolStripMenuItem5_Click(sender, e)
        End If
    End Sub

    Private Sub ComboBox4_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub TabPage4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub shade_for_decoder_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        drawing_changed = True
    End Sub
    Private Sub Button7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim sent_command As String = Nothing
        'check device
        check_device()
        Dim word_ctr As Integer
        ' Needs a HID report length above 2; otherwise it returns before anything is sent.
        word_ctr = avr_hid.hid_report_lenght - 1
        If word_ctr <= 1 Then Exit Sub
        tsprogress.Maximum = 200 * avr_hid.hid_report_lenght
        ' Allocates a fresh zeroed report of the device's length and sets only byte 0 to 2, the
        ' same command byte that sl2_stop writes.
        ReDim usb_data(0 To avr_hid.hid_report_lenght - 1)
        usb_data(0) = 2
        avr_hid.hid_write(usb_data)
    End Sub

    Private Sub timer_comunicaiton_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs)
    End Sub

    Private Sub TrackBar1_Scroll(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub


    Private Sub sampling_depth_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        form_scanalogic2.sampling_depth_changed()
    End Sub

    Private Sub trigger_type_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        'smart behaviour for trigger channel which stays on CH1
        If form_scanalogic2.trigger_type.SelectedIndex < 2 And form_scanalogic2.trigger_channel_combo.SelectedIndex = 0 Then
            form_scanalogic2.trigger_channel_combo.SelectedIndex = 1
        End If
    End Sub

    Private Sub TextBox2_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub clear_fft()
        ' Unchecks and disables the FFT results item and unchecks the FFT toolbar button.
        ShowFFTresults.Checked = False
        ShowFFTresults.Enabled = False
        ts_fft.Checked = False
    End Sub

    Private Sub Button9_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        MsgBox("unimplemented!")
    End Sub


    Private Sub ToolStripButton7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Button9_Click(sender, e)
    End Sub

    Private Sub Button11_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
    End Sub

    ''' <summary>
    ''' Stops the current capture. abort is set before anything else, so it stays set even when the
    ''' device turns out to be offline and the method returns early.
    ''' </summary>
    Sub sl2_stop(ByVal user_requested As Boolean)
        Dim boolean_result As Boolean

        abort = True

        ' Only a user stop clears the auto-refresh state and resets the status label; internal
        ' calls with False leave them as they are.
        If user_requested = True Then
            refresh_stop_requested = True
            refresh_current_capture_is_auto_initiated = False
            reset_device_status_label()
        End If

        check_device()
        If device_online = False Then
            Exit Sub
        End If
        ' Reuses the existing usb_data buffer and overwrites only byte 0, so usb_data must already
        ' be allocated at this point.
        usb_data(0) = 2
        boolean_result = avr_hid.hid_write(usb_data)

        Thread.Sleep(100)
        gen_mode = False

        ' Reads twice, 100 ms apart, and keeps only the second report. If it comes back Nothing, a
        ' zeroed buffer of report length is used, so byte 1 is 0 and the error message shows.
        usb_data = avr_hid.hid_read()
        Thread.Sleep(100)
        usb_data = avr_hid.hid_read()
        If usb_data Is Nothing Then ReDim usb_data(avr_hid.hid_report_lenght - 1)
        ' A reply with 99 in byte 1 counts as correct. The status label is set to 1 afterwards in
        ' either case.
        If usb_data(1) = 99 Then
            set_devices_status_label(1, "")
        Else
            MsgBox("Error: Device not responding correctly.", MsgBoxStyle.OkOnly, "SCANALOGIC 2")
        End If
        set_devices_status_label(1, "")
    End Sub

    Private Sub UpdateFirmwareToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim old_title As String = ""
        Dim pkt_idx As Integer = 0
        Dim read_okay As Boolean = False
        Dim file_to_read As String = ""

        check_device()
        ' Reports an up-to-date firmware whenever device_online is True after check_device.
        ' Nothing is read from the report to decide this.
        usb_data = avr_hid.hid_read()
        If device_online = True Then
            MsgBox("Your device firmware is already up to date", MsgBoxStyle.OkOnly, "SCANALOGIC 2")
        Else
            MsgBox("device not on-line, cannot perform software update", MsgBoxStyle.OkOnly, "SCANALOGIC 2")
        End If
    End Sub


    Private Sub Label25_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub AboutToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AboutToolStripMenuItem.Click
        form_about.Show()
        form_about.Focus()
        form_about.BringToFront()
    End Sub

    Sub set_device_name_lable()
        ' Shows "SCANALOGIC-2" on light green when device_online is True, otherwise "NO DEVICE" on
        ' light gray.
        With device_name
            .BorderStyle = Border3DStyle.Flat
            .BorderSides = ToolStripStatusLabelBorderSides.None
            .ForeColor = Color.Black
            If device_online = True Then
                .BackColor = Color.LightGreen
                .Text = "SCANALOGIC-2"
            Else
                .BackColor = Color.LightGray
                .Text = "NO DEVICE"
            End If
        End With
    End Sub

    Private Sub timer_auto_connect_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles timer_auto_connect.Tick
        ' Polls on every tick until the device is online, then disables its own timer. While the
        ' device is offline the status label gets -1 on each tick.
        check_device()
        set_device_name_lable()
        If device_online = True Then
            set_devices_status_label(1, "")
            timer_auto_connect.Enabled = False
        Else
            set_devices_status_label(-1, "")
        End If
    End Sub

    Private Sub tslabel2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles device_name.Click

    End Sub

    Private Sub LinkLabel1_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs)
    End Sub

    Private Sub ToolStripButton20_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton20.Click
        form_wait.Close()
    End Sub

    Private Sub Button6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
    End Sub

    Private Sub ContextMenuStrip4_Opening(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles time_measure_menu.Opening
    End Sub

    Private Sub ToolStripMenuItem2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem2.Click
        ' Dir returns an empty string when the file is missing, so last_capture.sst in the
        ' application folder is loaded only if it exists.
        If Dir(AppDomain.CurrentDomain.BaseDirectory & "last_capture.sst") <> "" Then
            load_comr_data(AppDomain.CurrentDomain.BaseDirectory & "last_capture.sst")
        Else
            MsgBox("There is no any previous sampled data stored. Capture some data first.", MsgBoxStyle.OkOnly, "SCANALOGIC 2")
        End If

    End Sub

    Private Sub MoveTimeMeasureToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MoveTimeMeasureToolStripMenuItem.Click
        ' Selects the highlighted time measurement as the one being moved.
        moving_dt = hl_delta_t
        changes_occured = True
    End Sub

    Private Sub ToolStripButton17_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ts_skew_compare.Checked = False
    End Sub

    Private Sub sampling_rate_combo_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim t_ms, t_us As Double
        ' Maps the combo index to the time of one sample in milliseconds: index 0 gives 0.05 /
        ' 1000 = 0.00005 ms (50 ns) and index 10 gives 0.8 ms. An index outside 0 to 10 leaves
        ' t_ms at 0.
        Select Case form_scanalogic2.sampling_rate_combo.SelectedIndex
            Case 0
                t_ms = 0.05 / 1000
            Case 1
                t_ms = 0.1 / 1000
            Case 2
                t_ms = 0.2 / 1000
            Case 3
                t_ms = 0.4 / 1000
            Case 4
                t_ms = 1 / 1000
            Case 5
                t_ms = 2 / 1000
            Case 6
                t_ms = 4 / 1000
            Case 7
                t_ms = 10 / 1000
            Case 8
                t_ms = 20 / 1000
            Case 9
                t_ms = 100 / 1000
            Case 10
                t_ms = 800 / 1000
        End Select

        ' The sampling rate is set up before the depth is recomputed.
        form_scanalogic2.setup_sampling_rate()
        form_scanalogic2.sampling_depth_changed()
        ' Values above 1 ms would be shown in ms. Every table entry is at most 0.8, so indexes 0
        ' to 10 take the µs branch: index 10 gives 0.8 × 1000, shown as "800.000µs".
        If t_ms > 1 Then
            form_scanalogic2.resolutions.Text = t_ms.ToString("0.000") & " ms"
        Else
            t_us = t_ms * 1000
            form_scanalogic2.resolutions.Text = t_us.ToString("0.000") & "µs"

        End If

    End Sub

    Private Sub CopyTimeMeasureInfoToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CopyTimeMeasureInfoToolStripMenuItem.Click
        ' dt1 and dt2 map a time measurement to the indexes of its two markers in markers. The
        ' order of the two markers does not matter, because the period uses their absolute
        ' distance.
        Dim selected_dt As Integer = hl_delta_t

        Dim dutycycle As Double
        Dim freq As Double
        Dim period As Double
        Dim freq_txt, T_txt, duty_txt, dt_info_line As String

        If (markers(dt1(selected_dt)) < markers(dt2(selected_dt))) Then
            ' Period in ms is the sample distance times sample_period_ms, cut to 4 decimals by
            ' Int. Markers at 100 and 350 with 0.001 ms per sample give 250 × 0.001 = 0.25 ms.
            period = Int((((markers(dt2(selected_dt)) - markers(dt1(selected_dt))) * sample_period_ms) * 10000)) / 10000
        Else
            period = Int((((markers(dt1(selected_dt)) - markers(dt2(selected_dt))) * sample_period_ms) * 10000)) / 10000
        End If

        'format time
        If period < 0.0001 Then
            period = period * 1000 * 1000
            T_txt = period.ToString("0.000") & " ns"
        ElseIf period < 1 / 1000 Then
            period = period * 1000 * 1000
            T_txt = period.ToString("0.000") & " ns"
        ElseIf period < 1 / 100 Then
            period = period * 1000
            T_txt = period.ToString("0.000") & " us"
        ElseIf period < 0.1 Then
            period = period * 1000
            T_txt = period.ToString("0.000") & " us"
        ElseIf period < 1 Then
            period = period * 1000

            T_txt = period.ToString("0.000") & " us"
        ElseIf period < 1000 Then
            T_txt = period.ToString("0.000") & " ms"
        Else
            period = period / 1000
            T_txt = period.ToString("0.000") & " s"
        End If


        'format duty cycle
        dutycycle = get_duty(dt_level(selected_dt), markers(dt1(selected_dt)), markers(dt2(selected_dt))) * 100
        duty_txt = dutycycle.ToString("0.0") & "%"

        'format freq
        freq = get_freq(dt_level(selected_dt), markers(dt1(selected_dt)), markers(dt2(selected_dt)))
        ' freq is handled as kHz: values below 1 are multiplied by 1000 and shown in Hz, so 0.5
        ' gives "500.00 Hz". Values from 1 to below 1000 are shown in KHz with four decimals.
        If freq < 1 / 100 Then
            freq = freq * 1000
            freq_txt = freq.ToString("0.00") & " Hz"
        ElseIf freq < 0.1 Then
            freq = freq * 1000
            freq_txt = freq.ToString("0.00") & " Hz"
        ElseIf freq < 1 Then
            freq = freq * 1000
            freq_txt = freq.ToString("0.00") & " Hz"
        ElseIf freq < 1000 Then
            freq_txt = freq.ToString("0.0000") & " KHz"
        Else
            ' Above 1000 kHz it is shown in MHz: 2500 gives "2.5000 Mhz".
            freq = freq / 1000
            freq_txt = freq.ToString("0.0000") & " Mhz"
        End If

        'process info string and write it to clipboard
        dt_info_line = "T=" + T_txt + "   F=" + freq_txt + "   Duty Cycle=" + duty_txt
        ' The clipboard text looks like "M0-M1: T=250.000 us   F=...   Duty Cycle=50.0%". The
        ' marker names are looked up through hl_delta_t, the same index as selected_dt.
        Clipboard.SetText(markers_names(dt1(hl_delta_t)) + "-" + markers_names(dt2(hl_delta_t)) + ": " + dt_info_line)
    End Sub

    Private Sub trigger_channel_combo_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        'smart behaviour for trigger channel which stays on CH1
        If form_scanalogic2.trigger_type.SelectedIndex < 2 And form_scanalogic2.trigger_channel_combo.SelectedIndex = 0 Then
            form_scanalogic2.trigger_channel_combo.SelectedIndex = 1
        End If

    End Sub

    Private Sub ToolStripMenuItem7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem7.Click
        Dim ret As MsgBoxResult
        ret = MsgBox("Are you sure you want to delete all markers permanently? (This will also delete all time selections.)", MsgBoxStyle.YesNo, "SCANALOGIC 2")
        If ret = MsgBoxResult.Yes Then
            ' Undo data is saved before the lists are emptied. Only the counts are zeroed, so the
            ' array slots stay but are no longer counted as markers or time selections.
            add_undo_data()
            marker_count = 0
            dt_count = 0
            drawing_changed = True
            dt_list_update()
            redraw_frontbuffer = True
        End If

    End Sub

    Private Sub Label3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub ts_show_gen_CheckStateChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ts_show_gen.CheckStateChanged
        data_builder_modified = True
    End Sub


    Private Sub show_generator()
        ' Stores the current data direction and sampling rate selections in the old_ fields when
        ' the generator is shown.
        old_data_direction_combo = form_scanalogic2.data_direction_combo.SelectedIndex
        old_sampling_rate_combo = form_scanalogic2.sampling_rate_combo.SelectedIndex
    End Sub

    Private Sub ToolStripButton18_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ts_show_gen.Click
        ' The generator form is docked on every click. Settings are recorded only when the button
        ' is checked, and the timing options pop up only while no finished capture exists
        ' (sampling_done False).
        dock_form(Form_sl2_gen)
        Me.Focus()
        If ts_show_gen.Checked = True Then
            show_generator()
            If sampling_done = False Then form_sl2_gen_timing_options.pop()
        End If

    End Sub

    Private Sub timer_send_playback_data_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs)
    End Sub


    Private Sub FileToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles FileToolStripMenuItem.Click

    End Sub

    Sub new_workspace(Optional ByVal preserve_settings As Boolean = False)
        Dim i, j As Integer
        ' Resets the workspace in place. Channel names survive only when preserve_settings is
        ' True, while samples, decoders, FFT, generator signals, markers and time selections are
        ' always cleared.
        build_zoom_levels(True)
        disable_compare_wavefrom()

        For i = 0 To 3 Step 1
            If preserve_settings = False Then
                setting_legend(i) = "CH" & (i + 1).ToString
            End If
            ' Zeroes samples 0 through 400000 inclusive (400,001 per channel) for each of the 4
            ' channels.
            For j = 0 To 400000 Step 1
                plot(i, j) = 0
            Next
        Next
        form_dec.add_dec_selected_step = 0
        form_dec.select_step(0)
        virtual_datum = 0
        clear_decoding(0)
        clear_decoding(1)
        clear_decoding(2)
        clear_decoding(3)
        clear_fft()
        fft_set_all_channels_need_rebuild()
        clear_all_gen_signals()

        marker_count = 0
        dt_count = 0
        n_highligh_bytes = 0
        form_dec_main.DataGridView1.Rows.Clear()
        ' sampling_done is set True, so the marker and time-selection buttons work in a new
        ' workspace.
        sampling_done = True

        loaded_file_name = "New workspace"
        changes_occured = False
        ' Splits the selected depth into pre- and post-trigger parts so the total equals the
        ' depth. For example, a depth of 10000 with 2000 pre-trigger samples gives 8000
        ' post-trigger samples and n_samples_v2 = 10000. SelectedItem is an Object and is
        ' converted by late binding here.
        n_post_trigger_samples = form_scanalogic2.sampling_depth.SelectedItem - n_pre_trigger_samples
        sample_period_ms_to_be_saved = sample_period_ms
        n_samples_v2 = n_post_trigger_samples + n_pre_trigger_samples
        ' The sample counts above are set before the GL, decoder and waveform lists are rebuilt.
        reinit_gl()
        clear_all_gen_signals()
        refresh_decoders()
        build_waveform_gl_lists()
        update_title()
        For j = 0 To n_channels - 1
            ' Unhides channels 0 to n_channels - 1.
            ch_hidden(j).Checked = False
        Next

        drawing_changed = True
        new_work_space = True

    End Sub

    Private Sub StartNewToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles StartNewToolStripMenuItem.Click
        ToolStripButton13_Click_1(sender, e)
    End Sub

    Private Sub ToolStripButton2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton2.Click
        LoadDataStreamToolStripMenuItem_Click(sender, e)
    End Sub

    Private Sub ToolStripButton3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ts_save.Click
        Dim i, buffer As Integer
        Dim byte_to_save As Byte
        Dim j As Double

        ' Packs each channel's samples into bytes, most significant bit first: sample j*8+k goes
        ' to bit 7-k. Samples 1,0,1,1,0,0,0,0 give 128 + 32 + 16 = 176. The packed bytes go into
        ' brute_samples before the save handler runs.
        For i = 0 To 3
            ' j runs from 0 to depth/8 inclusive. A depth of 1000 gives 126 bytes, and the last
            ' byte reads samples 1000 to 1007.
            For j = 0 To Val(form_scanalogic2.sampling_depth.SelectedItem) / 8 Step 1
                byte_to_save = 0
                For k As Integer = 0 To 7
                    ' Each plot value is used as a single bit, so entries are expected to be 0 or
                    ' 1.
                    buffer = plot(i, j * 8 + k)
                    byte_to_save = byte_to_save + (buffer * (2 ^ (7 - k)))
                Next
                brute_samples(i, j) = byte_to_save
            Next
        Next

        SaveDataStreamToolStripMenuItem_Click(sender, e)
    End Sub

    Private Sub ToolStripButton5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton5.Click
        SaveCurrentViewAsJPGToolStripMenuItem_Click(sender, e)
    End Sub


    Private Sub SamplingOptionsToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SamplingOptionsToolStripMenuItem.Click
        dock_form(form_scanalogic2)
        Me.Focus()
    End Sub

    Private Sub ConfigureLiveScrollingToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
    End Sub

    Private Sub ToolStripSplitButton1_ButtonClick(ByVal sender As System.Object, ByVal e As System.EventArgs)
    End Sub

    Private Sub ToolStripButton22_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
    End Sub

    Private Sub TabPage8_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
    End Sub

    Private Sub ToolStripButton8_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton8.Click
        ' Toolbar stop counts as a user request, so the auto-refresh state is cleared as well.
        sl2_stop(True)
    End Sub

    Private Sub ShowVerticalCursorOnWaveformToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
    End Sub

    Private Sub ToolStripButton12_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        CustomizeColorsToolStripMenuItem_Click(sender, e)
    End Sub

    Private Sub ShowCursorToolStripMenuItem_CheckStateChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub ShowCursorToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
    End Sub

    Private Sub ShowVerticalGridToolStripMenuItem_CheckStateChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ShowVerticalGridToolStripMenuItem.CheckStateChanged
        ' Mirror of ToolStripButton9_CheckStateChanged; the change-only event keeps the pair from
        ' looping.
        ToolStripButton9.Checked = ShowVerticalGridToolStripMenuItem.Checked
    End Sub

    Private Sub ShowVerticalGridToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ShowVerticalGridToolStripMenuItem.Click
    End Sub

    Private Sub ShowHorisontalGridToolStripMenuItem_CheckStateChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ShowHorisontalGridToolStripMenuItem.CheckStateChanged
        ToolStripButton10.Checked = ShowHorisontalGridToolStripMenuItem.Checked
    End Sub

    Private Sub ShowHorisontalGridToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ShowHorisontalGridToolStripMenuItem.Click
    End Sub

    Private Sub ShowLegendToolStripMenuItem_CheckStateChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub ShowLegendToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub


    Private Sub ShowComparedWavefromToolStripMenuItem_CheckStateChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ShowComparedWavefromToolStripMenuItem.CheckStateChanged
        ' Syncs the toolbar compare button to the menu item and then runs the same handler as the
        ' button.
        ts_show_compare.Checked = ShowComparedWavefromToolStripMenuItem.Checked
        ToolStripButton16_Click(sender, e)
    End Sub

    Private Sub ShowComparedWavefromToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ShowComparedWavefromToolStripMenuItem.Click

    End Sub

    Private Sub StartCaptureToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles StartCaptureToolStripMenuItem.Click
        sl2_start()
    End Sub

    Private Sub LiveScrollToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles auto_ref_menu.Click
        autorefresh_top_button_Click(sender, e)
    End Sub

    Private Sub AbortCaptureToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AbortCaptureToolStripMenuItem.Click
        sl2_stop(True)
    End Sub

    Private Sub SdfToolStripMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub SdfToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub PictureBox1_DragEnter(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DragEventArgs)
        ' Only file drops are accepted, shown with the copy cursor; other data leaves the effect
        ' unchanged.
        If e.Data.GetDataPresent(DataFormats.FileDrop) Then
            e.Effect = DragDropEffects.Copy
        End If
    End Sub

    Private Sub AssocialsclFilesWithScanalogic2ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)


    End Sub

    Private Sub show_markers_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        drawing_changed = True
    End Sub

    Private Sub fft_ch1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        drawing_changed = True
    End Sub

    Private Sub fft_ch2_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        drawing_changed = True
    End Sub

    Private Sub fft_ch3_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        drawing_changed = True
    End Sub

    Private Sub fft_ch4_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        drawing_changed = True
    End Sub

    Private Sub HideLeftTabMenuToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
    End Sub

    Private Sub Label2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub gen_ch1_f_Scroll(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ScrollEventArgs)
    End Sub

    Private Sub gen_ch1_d_Scroll(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ScrollEventArgs)
    End Sub

    Private Sub TabPage3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub gen_ch1_f_Scroll_1(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ScrollEventArgs)

    End Sub

    Private Sub show_i2c_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        drawing_changed = True
    End Sub


    Private Sub CheckBox2_CheckedChanged_1(ByVal sender As System.Object, ByVal e As System.EventArgs)
        drawing_changed = True
    End Sub

    Private Sub shwo_ascii_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        drawing_changed = True
    End Sub

    Private Sub Highlight_byte_1_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' keep_focus stays True while any of the three highlight-byte boxes has focus and is
        ' cleared when it loses focus.
        keep_focus = True
    End Sub

    Private Sub Highlight_byte_1_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs)
        keep_focus = False
    End Sub

    Private Sub Highlight_byte_1_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
    End Sub

    Private Sub Highlight_byte_2_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs)
        keep_focus = True
    End Sub

    Private Sub Highlight_byte_2_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs)
        keep_focus = False
    End Sub

    Private Sub Highlight_byte_2_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
    End Sub

    Private Sub Highlight_byte_3_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs)
        keep_focus = True
    End Sub

    Private Sub Highlight_byte_3_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs)
        keep_focus = False
    End Sub

    Private Sub Highlight_byte_3_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
    End Sub

    Private Sub show_in_hex_format_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        redraw_frontbuffer = True
    End Sub

    Private Sub shwo_ascii_CheckedChanged_1(ByVal sender As System.Object, ByVal e As System.EventArgs)
        redraw_frontbuffer = True
    End Sub


    Private Sub Button15_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' Empties the decoder grid but leaves one row (RowCount = 1), resets the highlighted-byte
        ' count to 0, and flags both redraws.
        form_dec_main.DataGridView1.Rows.Clear()
        form_dec_main.DataGridView1.RowCount = 1
        n_highligh_bytes = 0
        drawing_changed = True
        redraw_frontbuffer = True
    End Sub

    Private Sub show_spi_decoding_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        drawing_changed = True
    End Sub

End Class
