' Configures and runs one capture on the USB HID logic analyser, and uploads pattern data when a
' playback direction is chosen. setup_samplng_sequence_2 checks the form settings, starts the
' playback loader worker on the first run of an output mode, resets the device, sends a
' configuration report and then starts BackgroundWorker1. That worker polls the device status,
' then reads sample reports into brute_samples and reports progress to ProgressChanged, which
' updates the progress bar, wait dialog, log and status label. The steps share the usb_data
' buffer, the pre- and post-trigger counts, abort, current_device_busy and the auto-refresh flag.
Imports Tao.OpenGl
Imports Tao.FreeGlut
Imports Tao.Platform.Windows
Imports System.Threading
Imports System.IO
Imports Microsoft.VisualBasic.FileIO
Imports System.Windows.Forms.VisualStyles.VisualStyleElement


Partial Public Class Form1
    Inherits System.Windows.Forms.Form

#Region "DECLARATIONS"



#End Region
    ' DRAWING RELATED CODE
#Region "SETUP_SAMPLING_SEQUENCE"

    ''' <summary>
    ''' Every early exit clears current_device_busy so that later captures are not blocked. In
    ''' generator mode (direction 1) no reader worker is started; the device keeps running until
    ''' STOP is pressed.
    ''' </summary>
    Public Sub setup_samplng_sequence_2()
        Dim progress_step1 As Integer
        Dim progress_val As Integer
        Dim result
        Dim hid_ret

        Dim temp_str As String = Nothing

        Dim sampling_stopwatch As New Stopwatch

        ' Set before any check; each refusing branch below clears it again.
        current_device_busy = True

        form_scanalogic2.setup_sampling_rate()

        ' A new capture is refused while either worker is running, because both use the same HID
        ' report buffer. Auto-refresh runs fail without a message box.
        If (bg_load_play_back_data.IsBusy Or BackgroundWorker1.IsBusy) Then
            If Not refresh_current_capture_is_auto_initiated Then
                MsgBox("Device busy. Press STOP to abort current operation", , "SCANALOGIC 2")
            End If
            current_device_busy = False
            Exit Sub
        End If


        ' The delay is sent as two bytes (bytes 10 and 11 below), so it is limited to 0..65000 ms.
        ' A comma is changed to a point before Val, since Val only reads a point as the decimal
        ' mark.
        If Val(form_scanalogic2.after_trigger_delay.Text.Replace(",", ".")) < 0 Then
            MsgBox("Error in after trigger delay setting:" & vbCrLf & "Negative values are not allowed.", , "SCANALOGIC 2")
            current_device_busy = False
            Exit Sub
        End If

        If Val(form_scanalogic2.after_trigger_delay.Text.Replace(",", ".")) > 65000 Then
            MsgBox("Error in after trigger delay setting:" & vbCrLf & "Values above 65000 ms are not allowed.", , "SCANALOGIC 2")
            current_device_busy = False
            Exit Sub
        End If

        ' Compares the value with its rounded integer. This only warns: busy is cleared but the
        ' capture goes on, and the value is sent as a whole number.
        If Val(form_scanalogic2.after_trigger_delay.Text.Replace(",", ".")) < CInt(Val(form_scanalogic2.after_trigger_delay.Text.Replace(",", "."))) Then
            MsgBox("Decimals in after trigger delay will be ignored," & vbCrLf & "Only integer values are allowed.", , "SCANALOGIC 2")
            current_device_busy = False
        End If

        scanalogic_mode = 1  'SNIFFER CLAC is default after refresh 

        If Not refresh_current_capture_is_auto_initiated Then
            check_device()
        End If
        'Before starting the sampling sequence, make sure the scope is disabled in scope mode.
        disable_compare_wavefrom()


        ' Keeps the previous period before the Select below overwrites sample_period_ms with the
        ' rate now chosen.
        sample_period_ms_to_be_saved = sample_period_ms

' Jump target used after a failed read marks the device offline, so the connection is checked
' again.
Check_device_state_again:
        If Not device_online Then
            MsgBox("No device found! Make sure scanalogic 2 device is connected to USB", , "SCANALOGIC 2")
            refresh_stop_requested = True
            refresh_start_requested = False
            current_device_busy = False
            refresh_current_capture_is_auto_initiated = False
            Exit Sub
        End If


        drawing_changed = True

        ' if trigger direction on input and output
        If Not form_scanalogic2.trigger_type.SelectedIndex = 3 Then

            ' Direction 2 drives channels 1 and 2, so a trigger there is refused. Direction 3
            ' drives channels 3 and 4. Trigger type 3 skips these checks; below it also gets zero
            ' pre-trigger samples.
            If form_scanalogic2.data_direction_combo.SelectedIndex = 2 Then
                If form_scanalogic2.trigger_channel_combo.SelectedIndex = 1 Or form_scanalogic2.trigger_channel_combo.SelectedIndex = 2 Then
                    MsgBox("Error : Cannot set trigger on output channel, please choose an input channel", , "SCANALOGIC 2")
                    log("Error : Cannot set trigger on output channel, please choose an input channel", False)
                    current_device_busy = False
                    Exit Sub
                End If
            End If

            If form_scanalogic2.data_direction_combo.SelectedIndex = 3 Then
                If form_scanalogic2.trigger_channel_combo.SelectedIndex = 3 Or form_scanalogic2.trigger_channel_combo.SelectedIndex = 4 Then
                    MsgBox("Error : Cannot set trigger on output channel, please choose an input channel", , "SCANALOGIC 2")
                    log("Error : Cannot set trigger on output channel, please choose an input channel", False)
                    current_device_busy = False
                    Exit Sub
                End If
            End If
        End If

        ' start loading playback data
        If form_scanalogic2.data_direction_combo.SelectedIndex > 0 Then


            ' An output direction needs its pattern uploaded first. This path only starts the
            ' loader worker and returns, so once playback_data_sent is True the capture has to be
            ' started again to reach the configuration step.
            If playback_data_sent = False Then


                If form_scanalogic2.data_direction_combo.SelectedIndex = 1 Then
                    result = MsgBox("WARNING : Make sure the probes are not connected to any outputs, otherwise, a short-circuit might occur!", MsgBoxStyle.OkCancel, "SCANALOGIC 2")
                    If result = MsgBoxResult.Cancel Then
                        current_device_busy = False
                        Exit Sub
                    End If
                End If


                ' Only direction 1 drives all probes, so only that direction asks for confirmation
                ' before the upload.
                gen_mode = True

                load_playback_state_machine = 0 ' 1a send sync
                current_sampling_depth = Val(form_scanalogic2.sampling_depth.SelectedItem)
                current_scanalogic_mode = form_scanalogic2.data_direction_combo.SelectedIndex

                bg_load_play_back_data.WorkerSupportsCancellation = True
                bg_load_play_back_data.WorkerReportsProgress = True
                bg_load_play_back_data.RunWorkerAsync()
                current_device_busy = False
                Exit Sub
            End If

        End If

        ' Force device to reset, of to go back to its original state
        usb_data(0) = 2
        ' Command 2 resets the device before it is configured.
        hid_ret = avr_hid.hid_write(usb_data)

        loaded_file_name = "New workspace"
        new_work_space = True
        changes_occured = True
        update_title()
        drawing_changed = True
        playback_data_sent = False ' just reset playback data here because write data for sampling frequency usually takes the same time as the reset process
        ' this timing control can be added by code, but it was not necessary. 


        progress_step1 = 0

        ' The first read throws away any report left from an earlier run; the second read is the
        ' reply to the reset.
        usb_data = avr_hid.hid_read() ' flush stream

        'If reset was performed successfully, we move to the next step of loading settings:
        usb_data = avr_hid.hid_read()
        ' No reply means the buffer is reallocated to report size and the capture is dropped. A
        ' reply whose first byte is 0 marks the device offline and rechecks it; if it is still
        ' offline, the label branch shows the error and exits.
        If usb_data Is Nothing Then
            delay = 5
            ReDim usb_data(avr_hid.hid_report_lenght - 1)
            current_device_busy = False
            Exit Sub
        ElseIf usb_data(0) = 0 Then
            device_online = False
            check_device()
            GoTo Check_device_state_again

        End If


        ' Direction 1 only generates and never waits for a trigger, so the wait messages are
        ' skipped for it.
        If Not form_scanalogic2.data_direction_combo.SelectedIndex = 1 Then
            If refresh_current_capture_is_auto_initiated Then
                set_devices_status_label(2, "AUTO: Waiting for trigger")
            Else
                set_devices_status_label(1, "Waiting for trigger")
            End If

            If Not refresh_current_capture_is_auto_initiated Then
                form_wait.busy_start(Me, "Device is busy" & vbCrLf & "Waiting for trigger", 0)
            End If

            log("Scanalogic device is waiting for trigger condition to be met...", True)

        End If


        'send data to device

        ReDim usb_data(avr_hid.hid_report_lenght - 1)

        ' Command 1 configuration report, multi-byte values low byte first: 1 mode, 2-3
        ' pre-trigger bytes, 4-5 post-trigger bytes, 6 rate index, 7 trigger type, 8 trigger
        ' channel, 9 zero, 10-11 delay in ms.
        usb_data(0) = 1
        usb_data(1) = form_scanalogic2.data_direction_combo.SelectedIndex 'mode

        If Not form_scanalogic2.trigger_type.SelectedIndex = 3 Then
            ' Pre-trigger count is depth times the slider fraction. Example: depth 10000, slider
            ' 50 of 100 gives 5000 samples.
            n_pre_trigger_samples = (Val(form_scanalogic2.sampling_depth.SelectedItem.ToString) * (form_scanalogic2.trigger_position.Value / form_scanalogic2.trigger_position.Maximum))
        Else
            n_pre_trigger_samples = 0
        End If

        ' Eight samples (one per bit) fit in a byte, so the byte count is sent. 5000/8 = 625 gives
        ' high byte floor(625/256) = 2 and low byte 625 - 512 = 113.
        progress_val = n_pre_trigger_samples / 8
        usb_data(3) = Math.Floor(progress_val / 256)
        usb_data(2) = (progress_val - (usb_data(3) * 256))


        ' Post-trigger samples fill the rest of the depth, for example 10000 - 5000 = 5000 (625
        ' bytes).
        n_post_trigger_samples = (form_scanalogic2.sampling_depth.SelectedItem - n_pre_trigger_samples)

        progress_val = n_post_trigger_samples / 8
        usb_data(5) = Math.Floor(progress_val / 256)
        usb_data(4) = (progress_val - (usb_data(5) * 256))

        usb_data(6) = form_scanalogic2.sampling_rate_combo.SelectedIndex
        ' Maps the rate index to the sample period in milliseconds, e.g. index 0 is 0.00005 ms (50
        ' ns) and index 10 is 0.8 ms. An index above 10 keeps the previous period.
        Select Case usb_data(6)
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
        usb_data(7) = form_scanalogic2.trigger_type.SelectedIndex
        usb_data(8) = form_scanalogic2.trigger_channel_combo.SelectedIndex
        usb_data(9) = 0

        'loading the after trigger delay.
        progress_val = Val(form_scanalogic2.after_trigger_delay.Text)      'load  delay time to send to main board 
        ' Same two-byte split, e.g. a 1000 ms delay gives high byte 3 and low byte 1000 - 768 =
        ' 232.
        usb_data(11) = Math.Floor(progress_val / 256)
        usb_data(10) = (progress_val - (usb_data(11) * 256))

        'we need to enter the generator mode if the current state is playback generator mode.
        If form_scanalogic2.data_direction_combo.SelectedIndex = 1 Then

            ' Generator mode sets the progress bar to full and marks sampling done at once, since
            ' no data comes back.
            gen_mode = True
            set_devices_status_label(-2, "Generator is ON!")
            log("Generator is ON! Make sure the probes are not connected to output to prevent short circuits.", True)
            log("Generator will stay active until you press on STOP button.", True)
            tsprogress.Value = tsprogress.Maximum
            sampling_done = True
        End If

        hid_ret = avr_hid.hid_write(usb_data)

        If Not form_scanalogic2.data_direction_combo.SelectedIndex = 1 Then
            gen_mode = False
            ' Time estimate = period in ms times depth / 1000. Index 4 (0.001 ms) with depth 10000
            ' gives 0.01 s.
            log("Sampling time after trigger is estimated to: " & (sample_period_ms * Val(form_scanalogic2.sampling_depth.SelectedItem) / 1000).ToString & " seconds", True)


            ' BackgroundWorker1 does the polling and reading, so the UI thread returns right after
            ' the configuration report.
            connection_state = 0  'Start by determining if a device is connected
            BackgroundWorker1.WorkerReportsProgress = True
            BackgroundWorker1.WorkerSupportsCancellation = True
            BackgroundWorker1.RunWorkerAsync()
        End If

    End Sub

    ''' <summary>
    ''' Runs as a small state machine: 0 goes to 99, which picks the first channel and sets up
    ''' progress; 1 streams the channels; 4 marks the upload done and leaves. Direction 2 sends
    ''' channels 0 and 1, direction 3 sends 2 and 3, and direction 1 sends 0 to 3. Any other
    ''' direction re-enables the combo and leaves without sending.
    ''' </summary>
    Public Sub send_playback_data()

        Dim i As Integer
        Dim j As Integer
        Dim result As Boolean

        load_playback_state_machine = 0

        While (True)

            Select Case load_playback_state_machine

                Case 0
                    ' first entry point

                    load_playback_state_machine = 99

                Case 99


                    If form_scanalogic2.data_direction_combo.SelectedIndex = 2 Then
                        load_playback_curr_channel = 0

                    ElseIf form_scanalogic2.data_direction_combo.SelectedIndex = 3 Then
                        load_playback_curr_channel = 2
                    ElseIf form_scanalogic2.data_direction_combo.SelectedIndex = 1 Then
                        load_playback_curr_channel = 0
                    Else
                        form_scanalogic2.data_direction_combo.Enabled = True
                        Exit Sub
                    End If


                    'entery point for sending data
                    sent_bytes = 0
                    load_playback_state_machine = 1
                    tsprogress.Value = 0
                    set_devices_status_label(1, "Sending playback data to device")


                    If form_scanalogic2.data_direction_combo.SelectedIndex = 1 Then
                        ' Four channels are sent for direction 1 and two for the others, so the
                        ' time factor is doubled and the progress maximum uses 4 instead of 2
                        ' times the bytes per channel.
                        log("Sending playback data to device. Estimated time required :" & (Val(form_scanalogic2.sampling_depth.SelectedItem * 8.529776674937965e-5)).ToString & " seconds", True)
                        tsprogress.Maximum = (Val(form_scanalogic2.sampling_depth.SelectedItem) / 8) * 4 + 10
                    Else
                        log("Sending playback data to device. Estimated time required :" & (Val(form_scanalogic2.sampling_depth.SelectedItem * 4.2648883374689826e-5)).ToString & " seconds", True)
                        tsprogress.Maximum = (Val(form_scanalogic2.sampling_depth.SelectedItem) / 8) * 2 + 10
                    End If
                    Refresh()

                Case 1

                    ' Each channel is framed by command 8 (start, with the channel number), then a
                    ' series of command 7 reports, then command 11 (end).
                    usb_data(0) = 8 ' cmd to start sending playback data
                    usb_data(1) = load_playback_curr_channel ' next channel to be sent

                    result = avr_hid.hid_write(usb_data)
                    usb_data(0) = 7

                    ' Each command 7 report carries 124 bytes of one channel from brute_samples at
                    ' offsets 4..127, starting at sent_bytes, until depth/8 bytes have been
                    ' covered.
                    While (sent_bytes < (Val(form_scanalogic2.sampling_depth.SelectedItem) / 8))

                        For i = 0 To 124 - 1

                            usb_data(i + 4) = brute_samples(load_playback_curr_channel, i + sent_bytes)

                            tsprogress.Value += 1

                        Next

                        result = avr_hid.hid_write(usb_data)

                        sent_bytes += 124

                    End While

                    Refresh()
                    usb_data(0) = 11
                    result = avr_hid.hid_write(usb_data)

                    ' The second channel goes out right after the first, using the same framing.
                    load_playback_curr_channel = load_playback_curr_channel + 1

                    sent_bytes = 0
                    usb_data(0) = 8 ' cmd to start sending playback data
                    usb_data(1) = load_playback_curr_channel ' next channel to be sent

                    result = avr_hid.hid_write(usb_data)
                    usb_data(0) = 7

                    set_devices_status_label(1, "Sending playback data to device")

                    ' second channel
                    While (sent_bytes < (Val(form_scanalogic2.sampling_depth.SelectedItem) / 8))

                        For j = 0 To 124 - 1

                            usb_data(j + 4) = brute_samples(load_playback_curr_channel, j + sent_bytes)

                            tsprogress.Value += 1

                        Next

                        result = avr_hid.hid_write(usb_data)

                        sent_bytes += 124

                    End While

                    Refresh()

                    usb_data(0) = 11
                    result = avr_hid.hid_write(usb_data)

                    If form_scanalogic2.data_direction_combo.SelectedIndex = 1 Then

                        ' In direction 1, after channel 1 the next channel (2) is opened and state
                        ' 1 runs again, which sends channels 2 and 3. After channel 3 the test
                        ' fails and the upload ends.
                        If load_playback_curr_channel < 2 Then

                            sent_bytes = 0
                            load_playback_curr_channel += 1
                            load_playback_state_machine = 1
                            usb_data(0) = 8 ' cmd to start sending playback data
                            usb_data(1) = load_playback_curr_channel ' next channel to be sent
                            result = avr_hid.hid_write(usb_data)
                        Else

                            load_playback_state_machine = 4

                        End If

                    Else

                        load_playback_state_machine = 4

                    End If

                Case 4
                    'last stage.
                    load_playback_state_machine += 1
                    tsprogress.Value = 0
                    log("Playback data sent.", True)
                    ' Setting this flag lets the next call of the setup routine skip the upload
                    ' and go on to configuration.
                    playback_data_sent = True

                    Exit Sub

            End Select

        End While

    End Sub


#End Region

    Private Sub BackgroundWorker1_Disposed(sender As Object, e As EventArgs) Handles BackgroundWorker1.Disposed

    End Sub

    ''' <summary>
    ''' Runs off the UI thread, so the GUI is updated only through ReportProgress. abort is cleared
    ''' at the start; the STOP path sets it to end polling and reading early.
    ''' </summary>
    Private Sub BackgroundWorker1_DoWork(ByVal sender As System.Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles BackgroundWorker1.DoWork
        Dim hid_ret As Boolean
        Dim dd
        Dim ch_index, s_index As Integer
        Dim sampling_stopwatch As New Stopwatch
        Dim m As Integer
        Dim progress_current As Integer

        abort = False      'Known flag set
        current_device_busy = True

        '###############################################################################
        ' FIRST STEP: Make sure that the data is available to be read in the USB buffer
        '###############################################################################

        While (Not abort)      'polling will stop as soon as abort is set to true by the "stop" button

            sampling_stopwatch.Reset()
            sampling_stopwatch.Start()
            ' Busy-waits about 850 ms between status polls; the loop only counts elapsed time.
            While (sampling_stopwatch.ElapsedMilliseconds < (850))
                delay += 1
            End While
            sampling_stopwatch.Stop()

            usb_data = avr_hid.hid_read()
            ' An empty read is replaced by a zero buffer, so it falls into the not-responding
            ' branch below instead of failing on a null buffer.
            If usb_data Is Nothing Then ReDim usb_data(avr_hid.hid_report_lenght - 1)

            ' Status reports start with 5; byte 1 minus 96 gives the state: 1 waiting, 2
            ' triggered, 3 no action, 0 sampling finished.
            If usb_data(0) = 5 Then

                Select Case (usb_data(1) - 96)

                    Case 3 'Case 3  scan is done

                    Case 2
                        If refresh_current_capture_is_auto_initiated Then
                            BackgroundWorker1.ReportProgress(0, "AUTO: Trigged, Sampling in progress...")
                        Else
                            BackgroundWorker1.ReportProgress(0, "Trigged, Sampling in progress...")
                        End If


                    Case 1
                        If refresh_current_capture_is_auto_initiated Then
                            BackgroundWorker1.ReportProgress(0, "AUTO: Waiting for trigger")
                        Else
                            BackgroundWorker1.ReportProgress(0, "Waiting for trigger")
                        End If

                    Case 0
                        'when sampling is done, no need to delay because progress bar will change according to sampling click.
                        If refresh_current_capture_is_auto_initiated Then
                            BackgroundWorker1.ReportProgress(5, "AUTO: Sampling done, retrieving data.")
                        Else
                            BackgroundWorker1.ReportProgress(5, "Sampling done, retrieving data.")
                        End If

                        'clear samples
                        For ch_index = 0 To 3
                            ' Clears channels 0 to 3, indexes 0 to 400000, so stale samples do not
                            ' stay past the end of a shorter capture.
                            For s_index = 0 To 400000

                                brute_samples(ch_index, s_index) = 0

                            Next

                        Next

                        Exit While  'If the sampling proces is done. The remainder of the data must next be fed to the reader thread

                    Case Else
                        ' A stop that is already under way is not reported as a device fault.
                        ' Otherwise reset command 2 is sent and the worker ends.
                        If abort Then Return
                        BackgroundWorker1.ReportProgress(0, "Device not responding correctly.")
                        abort = True
                        usb_data(0) = 2
                        hid_ret = avr_hid.hid_write(usb_data)
                        Return

                End Select

            Else
                If abort Then Return
                BackgroundWorker1.ReportProgress(0, "Device not responding correctly.")
                abort = True
                usb_data(0) = 2
                hid_ret = avr_hid.hid_write(usb_data)
                fail_safe_communication_timer_on = False
                Return

            End If


        End While

        '###############################################################################
        ' SECOND STEP :   Get all the samples
        '###############################################################################

        delay = 0
        m = 0
        ' Progress denominator is four channels times the bytes per channel, e.g. depth 10000
        ' gives 4 * 1250 = 5000.
        progress_current = 4 * ((n_post_trigger_samples + n_pre_trigger_samples) / 8)

        For ch_index = 0 To 3
            dd = 0
            Dim Alpha As Double = 0.0
            ' Alpha is the byte offset of each 124-byte packet. For 1250 bytes, Upto is 1126, so
            ' Alpha runs 0..1116: 10 packets per channel, and m reaches 4960, which reports 99%.
            Dim Upto As Double = (n_post_trigger_samples + n_pre_trigger_samples) / 8 - 124

            For Alpha = 0.0 To Upto Step 124
                If abort Then Return '(special high priority case)

                m = m + 124

                If refresh_current_capture_is_auto_initiated Then
                    BackgroundWorker1.ReportProgress(CInt(m * 100 / progress_current), "AUTO: Retrieving data.")
                Else
                    BackgroundWorker1.ReportProgress(CInt(m * 100 / progress_current), "Sampling done, retrieving data.")
                End If

                sampling_stopwatch.Reset()
                sampling_stopwatch.Start()
                ' About 10 ms busy-wait before each data read.
                While (sampling_stopwatch.ElapsedMilliseconds < (10))
                    delay += 1
                End While
                sampling_stopwatch.Stop()
                usb_data = avr_hid.hid_read()
                ' Byte 2 is a packet counter. It must be one above the previous value or 0; dd
                ' starts at 0 for each channel pass. Any other value ends the capture with a sync
                ' error.
                If (usb_data(2) - dd = 1) Or (usb_data(2) = 0) Then
                    dd = usb_data(2)
                Else
                    If abort Then Return '(special high priority case)
                    BackgroundWorker1.ReportProgress(0, "Error in stream synchronization.")
                    abort = True
                    Return
                End If
                If usb_data(1) > 0 Then delay = 4
                ' The target channel comes from byte 1 of the report, not from ch_index, which
                ' only counts passes. A value above 4 ends the current pass.
                If usb_data(1) <= 4 Then
                    For s_index = 0 To 123
                        brute_samples(usb_data(1), s_index + Alpha) = usb_data(s_index + 4)

                        If Not usb_data(s_index + 4) = 0 Then
                            delay = 5
                        End If
                    Next

                    If Alpha = 2480 Then delay = 5
                    delay = Alpha
                Else
                    Exit For
                End If
            Next


            delay = 4


        Next

    End Sub

    'Here the report progress event will update the GUI
    Private Sub BackgroundWorker1_ProgressChanged(ByVal sender As Object, ByVal e As System.ComponentModel.ProgressChangedEventArgs) Handles BackgroundWorker1.ProgressChanged
        ' Runs on the UI thread. The bar is rescaled to 0..100 because DoWork reports percentages,
        ' while setup and upload use other maximums.
        tsprogress.Maximum = 100
        tsprogress.Value = e.ProgressPercentage

        If Not refresh_current_capture_is_auto_initiated Then
            form_wait.busy_start(Me, "Device is busy" + vbCrLf + e.UserState, e.ProgressPercentage)
        End If

        ' Repeated polls send the same message, so a line is logged only when it differs from the
        ' label text.
        If e.UserState <> "" And e.UserState <> device_status_label.Text Then
            log(e.UserState, False)
        End If
        ' Must match the DoWork message text exactly for the error styling to be used.
        If e.UserState = "Device not responding correctly." Then
            set_devices_status_label(-1, e.UserState)  ' if exception state
        Else
            device_status_label.Text = e.UserState    ' if normal progress state
        End If

    End Sub


    ''' <summary>
    ''' Ends the busy dialog and progress display, then checks the device again.
    ''' </summary>
    Public Sub reset_device_status_label()

        form_wait.busy_end()
        tsprogress.Value = tsprogress.Minimum
        check_device()


    End Sub

    ''' <summary>
    ''' The style is reset first, then state picks the colour and default text. Any state not
    ''' listed, such as -2 from generator mode, keeps the current background colour. A non-empty
    ''' custom_txt replaces the default text.
    ''' </summary>
    Public Sub set_devices_status_label(ByVal state As Integer, Optional ByVal custom_txt As String = "")
        'state = -1 error
        'state = 1 device ready
        'state = 2 auto-refresh mode
        device_status_label.BorderStyle = Border3DStyle.Flat
        device_status_label.BorderSides = ToolStripStatusLabelBorderSides.None
        device_status_label.ForeColor = Color.Black


        Select Case state

            Case 2
                device_status_label.BackColor = Color.Orange
                device_status_label.Text = "Auto-refresh mode"

            Case -1
                device_status_label.BackColor = Color.DarkRed
                device_status_label.ForeColor = Color.White
                device_status_label.Text = "Device offline"

            Case 1
                device_status_label.BackColor = Color.LightGreen
                device_status_label.Text = "Device ready"
            Case Else

        End Select

        If custom_txt <> "" Then
            device_status_label.Text = custom_txt
        End If

    End Sub

End Class
