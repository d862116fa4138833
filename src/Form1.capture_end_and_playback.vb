' Finishes a capture, uploads playback data to the device, and handles assorted menu, toolbar and
' redraw events of the main form. When the capture worker completes, its handler saves workspaces,
' searches near the pre-trigger boundary for the trigger edge to place a TRIG marker, and then
' rebuilds zoom levels, decoders and GL lists. Playback runs on bg_load_play_back_data: DoWork
' sends brute_samples to the device in HID packets through the shared usb_data buffer,
' ProgressChanged reports on the UI thread, and RunWorkerCompleted continues into
' setup_samplng_sequence_2. The block edits change plot and then repack brute_samples, so playback
' sends the edited data. Most handlers ask for a repaint by setting drawing_changed or
' redraw_frontbuffer.
Imports System.IO.Ports
Imports System.Runtime.InteropServices
Imports Microsoft.Win32
Imports System.ComponentModel
Imports System.Math
Imports System.Drawing.Drawing2D
Imports ika_hid

Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Runs on the UI thread once the capture worker ends. A failed or aborted run only resets the
    ''' status label. Otherwise it saves the workspace, loads the new samples, places the TRIG
    ''' marker, and rebuilds the zoom levels, decoders and GL lists. Only on that analysis path does
    ''' it finally clear refresh_current_capture_is_auto_initiated and current_device_busy.
    ''' </summary>
    Private Sub BackgroundWorker1_RunWorkerCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles BackgroundWorker1.RunWorkerCompleted

        If abort = True Then
            reset_device_status_label() 'failed or aborted
        Else
            'data retrieving done

            If sampling_done = True Then
                save_workspace(AppDomain.CurrentDomain.BaseDirectory & "previous_capture.sst")
            End If

            ' Auto refreshes run without the wait dialog; only user-started captures show it.
            If refresh_current_capture_is_auto_initiated = False Then
                form_wait.busy_start(Me, "Device is done" & vbNewLine & "Analyzing data", 0)
            End If

            ' Index 1 of the data direction combo is generator mode. There is no captured data to
            ' analyse then, so the whole load path below is skipped.
            If form_scanalogic2.data_direction_combo.SelectedIndex = 1 Then  'Generator ON
                form_wait.busy_end() ' nothing to analyse
                set_devices_status_label(-2, "Generator ON.")
                log("Generator ON.", True)
            Else
                'STATUS
                If refresh_current_capture_is_auto_initiated = False Then
                    set_devices_status_label(1, "Data retrieving done")
                Else
                    set_devices_status_label(2, "AUTO: Data retrieving done")
                End If

                log("data retrieving done, Loading waveform...", True)
                tsprogress.Value = tsprogress.Maximum

                'Load all data
                'call specific loading methods

                n_samples_v2 = n_post_trigger_samples + n_pre_trigger_samples
                ' n_samples_v2 (pre plus post, e.g. 3000 + 5000 = 8000) is set before IntToBin2
                ' runs. It also bounds the forward trigger search below.
                IntToBin2()

                'required to locate the precise position of the trigger (must point to the FIRST sample which belongs to the PRE-TRIGGER set)
                Dim coarse_trigger_pos As Integer
                ' Fallback: if the edge search is skipped or finds nothing, the marker lands on
                ' the nominal boundary n_pre_trigger_samples.
                coarse_trigger_pos = n_pre_trigger_samples

                real_after_trigger_delay_ms = Val(form_scanalogic2.after_trigger_delay.Text) 'note that the trigger delay value coul e superior to the screen witdth !!!!! make sure

                ' The search needs three things: a non-positive after-trigger delay, a trigger
                ' channel combo index of 1 or more, and a trigger type other than 3. The combo
                ' index minus 1 is used as the plot row, so indices 1 to 4 read rows 0 to 3.
                If form_scanalogic2.add_trig_marker.Checked = True Then
                    If (Val(form_scanalogic2.after_trigger_delay.Text) <= 0) Then
                        ' if there is a trigger delay, the signal is not necessarily visible on screen,
                        ' so do not try to find the trigger position in that case
                        If form_scanalogic2.trigger_channel_combo.SelectedIndex >= 1 Then
                            If form_scanalogic2.trigger_type.SelectedIndex <> 3 Then    'NOT ANY (no need to add a marker in this mode)
                                ' CInt(0.035 / sample_period_ms) is 0.035 ms expressed in samples,
                                ' e.g. 350 for a 0.0001 ms period. The search origin sits that far
                                ' before the boundary and scans 1000 samples each way. These two
                                ' checks therefore demand a margin of 2350 samples on both sides,
                                ' which keeps every plot index read, n_pre - 1350 to n_pre + 650,
                                ' inside the capture.
                                If n_pre_trigger_samples >= CInt(0.035 / sample_period_ms) + 2000 Then
                                    If (n_pre_trigger_samples + CInt(0.035 / sample_period_ms) + 2000) <= n_samples_v2 Then
                                        Dim initial_state As Integer
                                        ' initial_state always holds the previously visited
                                        ' sample, starting at the search origin.
                                        initial_state = plot(form_scanalogic2.trigger_channel_combo.SelectedIndex - 1, n_pre_trigger_samples - CInt(0.035 / sample_period_ms))

                                        ' Walking backward, a type 0 (falling) match is a 1
                                        ' sample just before a 0, and a type 1 (rising) match a 0
                                        ' just before a 1.
                                        ' The window is 1000 samples, and its first step compares
                                        ' the start sample with itself, so it never matches there.
                                        For i As Integer = n_pre_trigger_samples - CInt(0.035 / sample_period_ms) To n_pre_trigger_samples - CInt(0.035 / sample_period_ms) - 1000 Step -1
                                            ' And binds tighter than Or, so this reads as (type 0
                                            ' and 0 after 1) Or (type 1 and 1 after 0). And does not
                                            ' short-circuit, so every plot read here must stay in
                                            ' range.
                                            If My.Forms.form_scanalogic2.trigger_type.SelectedIndex = 0 And initial_state = 0 And plot(form_scanalogic2.trigger_channel_combo.SelectedIndex - 1, i) = 1 Or My.Forms.form_scanalogic2.trigger_type.SelectedIndex = 1 And initial_state = 1 And plot(form_scanalogic2.trigger_channel_combo.SelectedIndex - 1, i) = 0 Then
                                                ' i + 1 is the later sample of the matched pair, the
                                                ' first one after the edge, which is also what the
                                                ' forward loop reports. The GoTo skips the forward
                                                ' loop, so an edge found behind the origin wins even
                                                ' when one lies closer ahead.
                                                coarse_trigger_pos = i + 1
                                                GoTo trigger_pos_found
                                            Else
                                                ' No edge yet, so this sample becomes the neighbour
                                                ' for the next step.
                                                initial_state = plot(form_scanalogic2.trigger_channel_combo.SelectedIndex - 1, i)
                                            End If
                                        Next

                                        'then look after the trigger
                                        initial_state = plot(form_scanalogic2.trigger_channel_combo.SelectedIndex - 1, n_pre_trigger_samples - CInt(0.035 / sample_period_ms))

                                        ' The forward scan runs only when the backward scan found
                                        ' nothing, and it restarts from the origin. In time order,
                                        ' type 0 matches a 1 followed by a 0 and type 1 matches a
                                        ' 0 followed by a 1. For example, samples 1,1,0 with type
                                        ' 0 give coarse_trigger_pos at the 0.
                                        For i As Integer = n_pre_trigger_samples - CInt(0.035 / sample_period_ms) To n_pre_trigger_samples - CInt(0.035 / sample_period_ms) + 1000 Step 1
                                            If My.Forms.form_scanalogic2.trigger_type.SelectedIndex = 0 And initial_state = 1 And plot(form_scanalogic2.trigger_channel_combo.SelectedIndex - 1, i) = 0 Or My.Forms.form_scanalogic2.trigger_type.SelectedIndex = 1 And initial_state = 0 And plot(form_scanalogic2.trigger_channel_combo.SelectedIndex - 1, i) = 1 Then
                                                coarse_trigger_pos = i

                                                Exit For
                                            Else
                                                initial_state = plot(form_scanalogic2.trigger_channel_combo.SelectedIndex - 1, i)
                                            End If
                                        Next
                                    End If
                                End If
                            End If
                        End If
                    End If
' Reached both by the GoTo and by falling through, including when the search was skipped, so types
' 0 to 2 get a marker even at the fallback position. Type 2 never passes either edge test, so it
' keeps n_pre_trigger_samples. When markers already exist, the slot in index_of_trigger_marker is
' overwritten with the absolute sample index. A newly created marker is instead passed to
' add_marker as an offset from start_sample(), e.g. trigger 5000 with the view starting at 4200
' passes 800.
trigger_pos_found:
                    If form_scanalogic2.trigger_type.SelectedIndex < 3 Then

                        'create a marker if it is possible
                        If marker_count < 1 Then
                            add_marker(coarse_trigger_pos - start_sample()) ' add_marker counts from the view's first sample
                            ' The new marker is taken to be the last slot. Its index is kept so
                            ' that later captures move this marker instead of adding another.
                            index_of_trigger_marker = marker_count - 1
                            markers_names(index_of_trigger_marker) = "TRIG"
                        Else
                            'there is not enough markers available --> replace the old marker by its new position
                            markers(index_of_trigger_marker) = coarse_trigger_pos
                        End If
                    End If

                End If

                If refresh_current_capture_is_auto_initiated = False Then
                    form_wait.busy_start(Me, "Updating zoom levels", 80)
                End If
                'Force full redraw
                build_zoom_levels(True) 'Honor request
                ' sampling_done is raised only after the zoom levels are built. The next
                ' completion reads it to decide whether to write previous_capture.sst.
                sampling_done = True
                drawing_changed = True

                'Keep zoom level and start position!

                If refresh_current_capture_is_auto_initiated = True Then
                    ' An auto refresh saves the GL matrix before reinit_gl resets the view, so
                    ' gl_restore_matrix below can bring back the user's zoom and position. The
                    ' order backup, reinit, restore must be kept.
                    gl_bkup_matrix()
                End If

                'reinit, regen, etc
                reinit_gl() 'zoom initialised to what was requested in build_zoom_levels()..
                refresh_decoders()
                build_waveform_gl_lists()

                update_title()
                ' Any FFT result belongs to the replaced data, so it is cleared.
                clear_fft()

                gl_restore_matrix()

                If (form_scanalogic2.center_trig_pos.Checked = True) Then
                    ' Requests a view start one screen's worth of samples before the trigger, e.g.
                    ' trigger 5000 with 1200 samples per screen asks for 3800. Val and the
                    ' division by 1 leave the numbers unchanged.
                    gls_start_sample(Val(coarse_trigger_pos) - CInt(samples_per_screen() / 1))
                    redraw_frontbuffer = True
                End If

                form_wait.busy_end()

                If (refresh_current_capture_is_auto_initiated = False) Then
                    ' ReLoadLastCaptureToolStripMenuItem_Click reopens last_capture.sst, and auto
                    ' refreshes never overwrite it.
                    Call save_workspace(AppDomain.CurrentDomain.BaseDirectory & "last_capture.sst")
                End If
                ' Restarts the auto-refresh interval count from this completion.
                refresh_time_since_last_refresh_in_100_ms = 0

                refresh_current_capture_is_auto_initiated = False
                ' The abort and generator branches above leave both of these flags as they were.
                current_device_busy = False
            End If
        End If
    End Sub
    ''' <summary>
    ''' Runs on the worker thread and uploads the playback samples over HID through the shared
    ''' usb_data buffer, where byte 0 is the command. Command 12 is sent first. Command 8, with the
    ''' channel in byte 1, precedes each channel. Command 7 carries 124 sample bytes from byte 4 on,
    ''' and command 11 follows each channel. The loop ends only through Exit Sub.
    ''' </summary>
    Private Sub bg_load_play_back_data_DoWork(ByVal sender As Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles bg_load_play_back_data.DoWork
        Dim load_playback_programme_counter As Integer
        Dim Dig_IO_bytes As Boolean
        load_playback_state_machine = 0
        ' abort is cleared here and polled before each payload byte, so setting it ends the upload
        ' partway through a channel.
        abort = False
        current_device_busy = True

        ' This is a state machine: 0 starts the device, 99 picks the first channel, 1 sends data
        ' and 4 finishes.
        While (1)

            Select Case load_playback_state_machine
                Case 0
                    usb_data(0) = 12
                    Dig_IO_bytes = avr_hid.hid_write(usb_data)

                    Dim watch As New System.Diagnostics.Stopwatch()

                    watch.Reset()
                    watch.Start()
                    ' Busy-waits 450 ms after the first command before any channel is selected,
                    ' spinning on delay rather than sleeping.
                    While watch.ElapsedMilliseconds < 450
                        delay = delay + 1
                    End While
                    watch.Stop()
                    load_playback_state_machine = 99

                Case 99
                    ' The start channel depends on the mode: modes 1 and 2 begin at channel 0, and
                    ' mode 3 at channel 2. Any other mode ends the worker with nothing sent and
                    ' playback_data_sent unchanged.
                    If current_scanalogic_mode = 2 Then
                        load_playback_curr_channel = 0
                    ElseIf current_scanalogic_mode = 3 Then
                        load_playback_curr_channel = 2
                    ElseIf current_scanalogic_mode = 1 Then
                        load_playback_curr_channel = 0
                    Else
                        Exit Sub
                    End If
                    sent_bytes = 0
                    load_playback_programme_counter = 0
                    load_playback_state_machine = 1
                    bg_load_play_back_data.ReportProgress(0, "Sending playback data to device")

                Case 1

                    ' Each pass of state 1 uploads two consecutive channels. The end of this state
                    ' decides whether mode 1 gets a second pass.
                    Dim load_playback_expected_sent_bytes As Integer
                    load_playback_expected_sent_bytes = 300000

                    usb_data(0) = 8
                    usb_data(1) = load_playback_curr_channel
                    Dig_IO_bytes = avr_hid.hid_write(usb_data)
                    usb_data(0) = 7

                    ' brute_samples packs 8 samples per byte, so a channel is
                    ' current_sampling_depth / 8 bytes. For example, depth 8000 gives 1000 bytes,
                    ' sent as 9 packets of 124, and the loop stops once sent_bytes reaches 1116.
                    While (sent_bytes < (current_sampling_depth / 8))
                        For i As Integer = 0 To 123
                            If abort = True Then
                                Exit Sub
                            End If
                            ' Copies bytes sent_bytes to sent_bytes + 123 of the channel into the
                            ' payload after the 4 header bytes.
                            usb_data(4 + i) = brute_samples(load_playback_curr_channel, i + sent_bytes)
                        Next
                        Dig_IO_bytes = avr_hid.hid_write(usb_data)

                        sent_bytes = sent_bytes + 124
                        load_playback_programme_counter = load_playback_programme_counter + 124
                        ' The bar reaches full scale at 300000 bytes counted across all channels.
                        ' The ProgressChanged handler sets Maximum to 100 to match.
                        bg_load_play_back_data.ReportProgress((100 * load_playback_programme_counter) / load_playback_expected_sent_bytes, "Sending playback data to device")

                    End While
                    usb_data(0) = 11
                    Dig_IO_bytes = avr_hid.hid_write(usb_data)

                    ' Second channel of the pair: channel 1 after 0 in modes 1 and 2, and channel
                    ' 3 after 2 in mode 3.
                    load_playback_curr_channel = load_playback_curr_channel + 1
                    sent_bytes = 0

                    usb_data(0) = 8
                    usb_data(1) = load_playback_curr_channel
                    Dig_IO_bytes = avr_hid.hid_write(usb_data)
                    usb_data(0) = 7

                    While (sent_bytes < (current_sampling_depth / 8))
                        For i As Integer = 0 To 123
                            If abort = True Then
                                Exit Sub
                            End If
                            usb_data(4 + i) = brute_samples(load_playback_curr_channel, i + sent_bytes)
                        Next
                        Dig_IO_bytes = avr_hid.hid_write(usb_data)

                        sent_bytes = sent_bytes + 124
                        load_playback_programme_counter = load_playback_programme_counter + 124
                        bg_load_play_back_data.ReportProgress((100 * load_playback_programme_counter) / load_playback_expected_sent_bytes, "Sending playback data to device")

                    End While
                    usb_data(0) = 11
                    Dig_IO_bytes = avr_hid.hid_write(usb_data)
                    ' Mode 1 uploads four channels. After channels 0 and 1 the channel is 1, so it
                    ' moves to 2 and state 1 runs again for channels 2 and 3. The channel is then
                    ' 3, so the machine moves to state 4. Modes 2 and 3 stop after one pair.
                    If current_scanalogic_mode = 1 Then
                        If (load_playback_curr_channel < 2) Then
                            sent_bytes = 0
                            load_playback_curr_channel = load_playback_curr_channel + 1
                            load_playback_state_machine = 1


                            ' Channel 2 is selected here, and state 1 selects it once more before
                            ' sending.
                            usb_data(0) = 8
                            usb_data(1) = load_playback_curr_channel
                            Dig_IO_bytes = avr_hid.hid_write(usb_data)
                        Else
                            load_playback_state_machine = 4
                        End If
                    Else
                        load_playback_state_machine = 4
                    End If

                Case 4
                    load_playback_state_machine = load_playback_state_machine + 1
                    ' playback_data_sent is set only here, after every channel of the mode was
                    ' sent without abort.
                    playback_data_sent = True
                    Exit Sub

            End Select
        End While
    End Sub

    ''' <summary>
    ''' Runs on the UI thread. Maximum is reset to 100 on each report because the capture completion
    ''' handler also fills this bar. For example, 60000 bytes counted reports 20.
    ''' </summary>
    Private Sub bg_load_play_back_data_ProgressChanged(ByVal sender As Object, ByVal e As System.ComponentModel.ProgressChangedEventArgs) Handles bg_load_play_back_data.ProgressChanged
        tsprogress.Maximum = 100
        tsprogress.Value = e.ProgressPercentage

        'if text has changed, log it
        If e.UserState <> "" And e.UserState <> device_status_label.Text Then
            log(e.UserState, False)
        End If
        set_devices_status_label(KEEP_LAST_MODE, e.UserState)

    End Sub

    ''' <summary>
    ''' The direction combo is re-enabled even after an abort. Only a finished upload moves on to
    ''' setup_samplng_sequence_2.
    ''' </summary>
    Private Sub bg_load_play_back_data_RunWorkerCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles bg_load_play_back_data.RunWorkerCompleted
        form_scanalogic2.data_direction_combo.Enabled = True
        If abort = True Then
            Exit Sub
        End If

        log("Playback data sent.", True)

        setup_samplng_sequence_2()

    End Sub
    Private Sub AssociateSCLFilesWithSCANALOGIC2ToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles AssociateSCLFilesWithSCANALOGIC2ToolStripMenuItem.Click
        ' Any registry error, such as lacking rights under HKEY_CLASSES_ROOT, jumps to
        ' error_handler and exits silently, and keys written before the failure remain. On the
        ' normal path, GoTo no_error steps over the handler.
        On Error GoTo error_handler
        GoTo no_error
error_handler:
        Exit Sub
no_error:
        ' Maps .sst and .scl to the ProgIDs SST and SCL, then gives each ProgID an open command
        ' that runs this executable with the quoted file path. Registry key names are
        ' case-insensitive, so the lowercase sst and scl keys are those same ProgIDs.
        My.Computer.Registry.ClassesRoot.CreateSubKey(".sst").SetValue("", "SST", RegistryValueKind.String)
        My.Computer.Registry.ClassesRoot.CreateSubKey("sst\shell\open\command").SetValue("", Application.ExecutablePath & " ""%l"" ", RegistryValueKind.String)
        My.Computer.Registry.ClassesRoot.CreateSubKey(".scl").SetValue("", "SCL", RegistryValueKind.String)
        My.Computer.Registry.ClassesRoot.CreateSubKey("scl\shell\open\command").SetValue("", Application.ExecutablePath & " ""%l"" ", RegistryValueKind.String)

    End Sub
    ''' <summary>
    ''' These three handlers only raise redraw_frontbuffer; none of them repaints directly.
    ''' </summary>
    Private Sub Form1_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        redraw_frontbuffer = True
    End Sub
    Private Sub Form1_SizeChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.SizeChanged
        redraw_frontbuffer = True
    End Sub

    Private Sub Form1_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Validated
        redraw_frontbuffer = True
    End Sub

    Private Sub OnlineHelpToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles OnlineHelpToolStripMenuItem.Click
        System.Diagnostics.Process.Start("http://www.vendor.example/scanalogic2/help.php")
    End Sub

    Private Sub ToolStripButton4_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ToolStripButton4.Click
        ' Resume Next makes a failed calculator launch do nothing.
        On Error Resume Next
        Shell("calc.exe")
    End Sub
    Private Sub ReLoadLastCaptureToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

        ' Dir returns an empty string when the file is missing. When it exists, drag_path is
        ' pointed at it and the load-data-stream click handler does the opening.
        If Dir(AppDomain.CurrentDomain.BaseDirectory & "last_capture.sst", FileAttribute.Normal) <> "" Then
            drag_path = AppDomain.CurrentDomain.BaseDirectory & "last_capture.sst"
            LoadDataStreamToolStripMenuItem_Click(sender, e)
        Else
            MsgBox("There is no any previous sampled data stored. Capture some data first.", , "SCANALOGIC 2")
        End If
    End Sub
    ''' <summary>
    ''' Sends command byte 2 only while the device is online, neither worker is busy and generator
    ''' mode is off. This keeps the keep-alive from writing into usb_data while the upload worker is
    ''' filling that same buffer.
    ''' </summary>
    Private Sub timer_stay_alive_Tick(sender As Object, e As EventArgs) Handles timer_stay_alive.Tick
        If device_online = False Then
            Exit Sub
        End If

        If BackgroundWorker1.IsBusy = True Then
            Exit Sub
        End If

        If bg_load_play_back_data.IsBusy = True Then
            Exit Sub
        End If

        If gen_mode = True Then
            Exit Sub
        End If

        usb_data(0) = 2
        avr_hid.hid_write(usb_data)

    End Sub
    Private Sub ComboBox6_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs)
    End Sub
    Private Sub ComboBox4_SelectedIndexChanged_1(ByVal sender As System.Object, ByVal e As System.EventArgs)
    End Sub
    ''' <summary>
    ''' Mod keeps the sign of Number, so -3 gives -1 and returns False, while 0 returns True.
    ''' </summary>
    Function IsEven(ByVal Number As Long) As Boolean
        Return (Number Mod 2 = 0)
    End Function
    Private Sub target_channel_combo_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
    End Sub
    Private Sub target_channel_combo_SelectionChangeCommitted(ByVal sender As Object, ByVal e As System.EventArgs)
    End Sub
    ''' <summary>
    ''' Docks the generator form if it is hidden, then clears the ch_sel box of the channel under
    ''' the mouse. Only values 0 to 3 of mouse_cur_channel touch a box. It then presets
    ''' target_channel_combo to that channel and calls pop().
    ''' </summary>
    Private Sub RunDataGeneratorForThisChannelToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles RunDataGeneratorForThisChannelToolStripMenuItem.Click 'gen lite
        If Form_sl2_gen.Visible = False Then
            Dock_form(Form_sl2_gen)
        End If
        Select Case mouse_cur_channel
            Case 0
                ch_sel_1.Checked = False
            Case 1
                ch_sel_2.Checked = False
            Case 2
                ch_sel_3.Checked = False
            Case 3
                ch_sel_4.Checked = False
        End Select

        form_sl2_gen_new_signal.target_channel_combo.SelectedIndex = (mouse_cur_channel)

        form_sl2_gen_new_signal.pop()
    End Sub
    Private Sub bit_length_txt_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
    End Sub
    Private Sub bit_rate_txt_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs)
    End Sub
    Private Sub PictureBox2_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles gen_help_picture.Click
    End Sub
    Private Sub radio_or_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
    End Sub
    Private Sub error_in_parameters_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        MsgBox(gen_error_msg, , "SCANALOGIC 2")
    End Sub
    ''' <summary>
    ''' Toggling the hint box changes what is drawn, so both redraw flags are raised.
    ''' </summary>
    Private Sub Button20_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If hint_box.Visible = True Then
            hint_box.Visible = False
        Else
            hint_box.Visible = True
        End If
        drawing_changed = True
        redraw_frontbuffer = True
    End Sub
    Private Sub Button21_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        MsgBox(gen_error_msg, , "SCANALOGIC 2")
    End Sub
    Private Sub serial_data_text_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs)
        ' keep_focus is True exactly while the serial data box holds focus.
        keep_focus = True
    End Sub
    Private Sub serial_data_text_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs)
        keep_focus = False
    End Sub
    ''' <summary>
    ''' Works between the two markers of delta-time hl_delta_t, which may be in either order. It
    ''' sets channel dt_level(hl_delta_t) to 1 from the lower marker up to, but not including, the
    ''' higher one. It then rebuilds brute_samples, the packed copy that playback uploads, so both
    ''' copies agree.
    ''' </summary>
    Private Sub MakeBlockHIGHToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MakeBlockHIGHToolStripMenuItem.Click
        Dim lower As Integer
        Dim higher As Integer
        If markers(dt1(hl_delta_t)) < markers(dt2(hl_delta_t)) Then
            lower = markers(dt1(hl_delta_t))
            higher = markers(dt2(hl_delta_t))
        Else
            higher = markers(dt1(hl_delta_t))
            lower = markers(dt2(hl_delta_t))
        End If
        For i As Integer = lower To higher - 1
            plot(dt_level(hl_delta_t), i) = 1
        Next

        Dim temp As Integer
        Dim val_ As Integer
        ' Repacks the whole channel, not just the edited range, MSB first. Byte u holds samples
        ' u*8 to u*8+7, with the first weighted 128; e.g. 1,0,1,1,0,0,0,1 packs to 128+32+16+1 =
        ' 177. u runs up to n_samples_v2 / 8 inclusive.
        For u As Double = 0 To (n_samples_v2 / 8) Step 1
            temp = 0
            For p As Integer = 0 To 7 Step 1
                val_ = plot(dt_level(hl_delta_t), u * 8 + p)
                temp = temp + (val_) * (2 ^ (7 - p))
            Next
            brute_samples(dt_level(hl_delta_t), u) = temp
        Next
        drawing_changed = True
        ' changes_occured flags the capture data as edited.
        changes_occured = True
        redraw_frontbuffer = True
    End Sub

    Private Sub txt_time_info_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs)
    End Sub
    ''' <summary>
    ''' Same as the HIGH edit but writes 0, and a negative lower marker is first clamped to sample
    ''' 0.
    ''' </summary>
    Private Sub MakeBlockLOWToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MakeBlockLOWToolStripMenuItem.Click
        Dim lower As Integer
        Dim higher As Integer
        If markers(dt1(hl_delta_t)) < markers(dt2(hl_delta_t)) Then
            lower = markers(dt1(hl_delta_t))
            higher = markers(dt2(hl_delta_t))
        Else
            higher = markers(dt1(hl_delta_t))
            lower = markers(dt2(hl_delta_t))
        End If
        If lower < 0 Then
            lower = 0
        End If
        For i As Integer = lower To higher - 1
            plot(dt_level(hl_delta_t), i) = 0
        Next

        Dim temp As Integer
        Dim val_ As Integer
        For u As Double = 0 To (n_samples_v2 / 8) Step 1
            temp = 0
            For p As Integer = 0 To 7 Step 1
                val_ = plot(dt_level(hl_delta_t), u * 8 + p)
                temp = temp + (val_) * (2 ^ (7 - p))
            Next
            brute_samples(dt_level(hl_delta_t), u) = temp
        Next
        drawing_changed = True
        changes_occured = True
        redraw_frontbuffer = True
    End Sub
    ''' <summary>
    ''' Flips each sample with 1 - value. Unlike the HIGH and LOW edits, the range includes the
    ''' higher marker's own sample, so markers 100 and 104 flip five samples.
    ''' </summary>
    Private Sub InvertDataToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles InvertDataToolStripMenuItem.Click
        Dim lower As Integer
        Dim higher As Integer
        If markers(dt1(hl_delta_t)) < markers(dt2(hl_delta_t)) Then
            lower = markers(dt1(hl_delta_t))
            higher = markers(dt2(hl_delta_t))
        Else
            higher = markers(dt1(hl_delta_t))
            lower = markers(dt2(hl_delta_t))
        End If
        For i As Integer = lower To higher Step 1
            plot(dt_level(hl_delta_t), i) = 1 - plot(dt_level(hl_delta_t), i)
        Next

        Dim temp As Integer
        Dim val_ As Integer
        ' Same MSB-first repack of the whole channel as in the block edits above.
        For u As Double = 0 To (n_samples_v2 / 8) Step 1
            temp = 0
            For p As Integer = 0 To 7 Step 1
                val_ = plot(dt_level(hl_delta_t), u * 8 + p)
                temp = temp + (val_) * (2 ^ (7 - p))
            Next
            brute_samples(dt_level(hl_delta_t), u) = temp
        Next
        drawing_changed = True
        changes_occured = True
        redraw_frontbuffer = True

    End Sub
    Private Sub ToolStripButton13_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        System.Diagnostics.Process.Start("http://www.vendor.example/scanalogic2/help.php")
    End Sub
    Private Sub spi_mosi_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs)
    End Sub
    Private Sub hide_bot_button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
    End Sub
    Private Sub sda_combo_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
    End Sub
    Private Sub sda_combo_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
    End Sub
    ''' <summary>
    ''' Rebuilds the four channel pens from the current profile's colors and tints the trigger
    ''' label. Combo index 0 gives white, and indices 1 to 4 give the colors of channels 0 to 3. Any
    ''' other index keeps the previous background. The label text uses the profile's background
    ''' color.
    ''' </summary>
    Public Sub update_ch_colors()
        pen_ch(0) = New Pen(setting_c_ch(0, current_profile), 1)
        pen_ch(1) = New Pen(setting_c_ch(1, current_profile), 1)
        pen_ch(2) = New Pen(setting_c_ch(2, current_profile), 1)
        pen_ch(3) = New Pen(setting_c_ch(3, current_profile), 1)

        With form_scanalogic2.Label16
            Select Case form_scanalogic2.trigger_channel_combo.SelectedIndex
                Case 0
                    .BackColor = Color.White
                Case 1
                    .BackColor = setting_c_ch(0, current_profile)
                Case 2
                    .BackColor = setting_c_ch(1, current_profile)
                Case 3
                    .BackColor = setting_c_ch(2, current_profile)
                Case 4
                    .BackColor = setting_c_ch(3, current_profile)
            End Select
            .ForeColor = setting_c_bg(current_profile)
            .BorderStyle = BorderStyle.FixedSingle
        End With
    End Sub
    ''' <summary>
    ''' Recomputes the scale through refresh_scale and flags a redraw. The Int(...) &gt; 0 check
    ''' keeps the division by 4 * (scale_value / zoom_scale) from running when that value truncates
    ''' to 0.
    ''' </summary>
    Private Sub update_zoom()
        Dim zoom_max_level As Integer
        Dim mouse_x_sample_pos As Integer
        Dim sc_val_zoom As Single = 4 * glg_scale(True)
        mouse_x_sample_pos = mouse_x_zoom / (4 * (scale_value / zoom_scale))

        If Int(4 * (scale_value / zoom_scale)) > 0 Then
            zoom_max_level = Int(form_main.PictureBox1.Width / Int(4 * (scale_value / zoom_scale)))
            drawing_changed = True
        End If

        refresh_scale()

        sc_val_zoom = 4 * (scale_value / zoom_scale)
        drawing_changed = True

    End Sub

    ''' <summary>
    ''' Each call is one animation step. It refreshes the pens, forces a full form refresh every
    ''' fifth call, and moves decoder overlay alpha by 41 per call. redraw_frontbuffer is raised
    ''' only when some decoder alpha changed.
    ''' </summary>
    Public Sub colors_and_anim_update()

        Dim real_redraw_needed As Boolean

        real_redraw_needed = False

        update_ch_colors()

        ' t_gfx_monitor counts calls, and once it passes 4 the count restarts, so the refresh
        ' happens on every fifth call. The form is refreshed synchronously with t_gfx disabled
        ' around it.
        t_gfx_monitor = t_gfx_monitor + 1
        If t_gfx_monitor > 4 Then
            t_gfx.Enabled = False
            Me.Refresh()
            t_gfx.Enabled = True
            t_gfx_monitor = 0
        End If


        ' Decoders are packed from slot 0, so the first empty id ends the loop, and at most 8
        ' slots are visited.
        For sg_i As Integer = 0 To 7 Step 1
            If active_decoders(sg_i).id = "" Then
                Exit For
            End If

            If active_decoders(sg_i).show = True Then
                ' With a decoder selected, that one fades in and the other shown decoders fade
                ' toward a floor of 41. With none selected, all shown decoders fade in. Fading in
                ' from 0 goes 41, 82 and on to 246, then 287 is clamped to 255.
                If curr_sel_dec <> -1 Then
                    If curr_sel_dec = sg_i Then
                        If active_decoders(sg_i).alpha_level < (255) Then
                            active_decoders(sg_i).alpha_level = active_decoders(sg_i).alpha_level + 41
                            real_redraw_needed = True
                        End If
                        If active_decoders(sg_i).alpha_level > (255) Then
                            active_decoders(sg_i).alpha_level = 255
                            real_redraw_needed = True
                        End If
                    Else
                        ' Fading down from 255 goes 214, 173, 132, 91. The next step's 50 is below
                        ' 82, so it becomes 41 in that same call.
                        If active_decoders(sg_i).alpha_level > 41 Then
                            active_decoders(sg_i).alpha_level = active_decoders(sg_i).alpha_level - 41
                            real_redraw_needed = True
                        End If
                        If active_decoders(sg_i).alpha_level < 82 Then
                            active_decoders(sg_i).alpha_level = 41
                            real_redraw_needed = True
                        End If
                    End If
                Else
                    If active_decoders(sg_i).alpha_level < (255) Then
                        active_decoders(sg_i).alpha_level = active_decoders(sg_i).alpha_level + 41
                        real_redraw_needed = True
                    End If
                    If active_decoders(sg_i).alpha_level > (255) Then
                        active_decoders(sg_i).alpha_level = 255

                        real_redraw_needed = True
                    End If
                End If
            Else
                ' Hidden decoders fade out by 41 per call, and a result below 0 is clamped in the
                ' same call, e.g. 9 becomes -32 and then 0.
                If active_decoders(sg_i).alpha_level > 0 Then
                    active_decoders(sg_i).alpha_level = active_decoders(sg_i).alpha_level - 41

                    real_redraw_needed = True

                End If
                If active_decoders(sg_i).alpha_level < 0 Then
                    active_decoders(sg_i).alpha_level = 0
                    real_redraw_needed = True
                End If
            End If
        Next

        If real_redraw_needed = True Then
            redraw_frontbuffer = True
        End If

    End Sub
    Private Sub channel_colors_timer_Elapsed(ByVal sender As Object, ByVal e As System.Timers.ElapsedEventArgs)
    End Sub
    Private Sub ToolStripLabel4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
    End Sub
    Private Sub ToolStripButton11_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs)
        drawing_changed = True
    End Sub
    Private Sub ch_sel_1_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        drawing_changed = True
    End Sub
    Private Sub ch_sel_2_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        drawing_changed = True
    End Sub
    Private Sub ch_sel_4_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        drawing_changed = True
    End Sub
    Private Sub CopyEntireChannelToClipboardToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CopyEntireChannelToClipboardToolStripMenuItem.Click
        ' Copies a fixed 800001 samples (indices 0 to 800000) of the channel under the mouse into
        ' plot_clipboard, whatever the capture length, then enables the paste item.
        For i As Integer = 0 To 800000 Step 1
            plot_clipboard(i) = plot(mouse_cur_channel, i)
        Next
        PasteEntireChannelFromClipboardToolStripMenuItem.Enabled = True
    End Sub


End Class
