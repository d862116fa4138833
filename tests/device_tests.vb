' Captures from the simulated SCANALOGIC-2 through the program's own start, stop and workers.
Public Class device_tests
    Private Shared Function device() As ScanaStudio.form_scanalogic2
        Return ScanaStudio.My.MyProject.Forms.form_scanalogic2
    End Function

    ' Plugs the device in: the auto-connect timer finds it and stops.
    Private Shared Function plug(ByVal input As String) As ScanaStudio.Form1
        Environment.SetEnvironmentVariable("SCANALOGIC2_INPUT", input)
        Dim form As ScanaStudio.Form1 = ui.main()
        form.timer_auto_connect.Enabled = True
        ui.pump(3000, Function() Not form.timer_auto_connect.Enabled)
        Return form
    End Function

    ' Sets the capture up as the device panel does, starts it and waits for the workers.
    Private Shared Sub capture(ByVal input As String, ByVal rate As Integer, ByVal depth As Integer, ByVal trigger As Integer, ByVal channel As Integer, Optional ByVal mode As Integer = 0)
        Dim form As ScanaStudio.Form1 = plug(input)
        ui.open_panel(form.ts_config, device())
        device().sampling_rate_combo.SelectedIndex = rate
        device().sampling_depth.SelectedIndex = depth
        device().trigger_type.SelectedIndex = trigger
        device().trigger_channel_combo.SelectedIndex = channel
        ' A position whose pre-trigger count is whole units of 8 samples, as the device counts them.
        For position As Integer = device().trigger_position.Maximum \ 5 To device().trigger_position.Maximum
            If (9920 * position) Mod (8 * device().trigger_position.Maximum) = 0 Then
                device().trigger_position.Value = position
                Exit For
            End If
        Next
        device().after_trigger_delay.Text = "0"
        device().data_direction_combo.SelectedIndex = mode
        device().add_trig_marker.Checked = True
        form.marker_count = 0
        form.sl2_start()
        ui.pump(30000, Function() Not form.BackgroundWorker1.IsBusy And Not form.bg_load_play_back_data.IsBusy And Not form.current_device_busy)
    End Sub

    Private Shared Function edge_input(ByVal channel As Integer, ByVal row As Integer) As String
        Return ui.write_csv("edge.csv", 40000, Function(ch, k) If(ch = channel, If(k >= row, 1, 0), If(ch = 3, (k \ 7) Mod 2, 0)))
    End Function

    <Fact>
    Public Sub an_unplugged_device_is_offline_and_refuses_to_capture()
        ui.run(Sub()
                   Environment.SetEnvironmentVariable("SCANALOGIC2_INPUT", Nothing)
                   Dim form As ScanaStudio.Form1 = ui.main()
                   form.check_device()
                   Assert.False(form.device_online)
                   Assert.True(form.timer_auto_connect.Enabled)
                   ui.messages.Clear()
                   form.sl2_start()
                   Assert.Contains(ui.messages, Function(m) m.Contains("No device found"))
               End Sub)
    End Sub

    <Fact>
    Public Sub a_plugged_device_shows_its_information()
        ui.run(Sub()
                   Dim form As ScanaStudio.Form1 = plug(edge_input(1, 5000))
                   ui.open_panel(form.SamplingOptionsToolStripMenuItem, device())
                   Assert.True(form.device_online)
                   Assert.False(form.timer_auto_connect.Enabled)
                   Assert.Equal("1300000000", device().serial_n.Text)
                   Assert.Contains("1.2", device().Label_device_fwv.Text)
                   Assert.True(device().after_trigger_delay.Enabled)
               End Sub)
    End Sub

    <Fact>
    Public Sub a_capture_puts_the_trigger_edge_at_the_trig_marker_and_saves_last_capture()
        ui.run(Sub()
                   Dim last As String = AppDomain.CurrentDomain.BaseDirectory & "last_capture.sst"
                   If File.Exists(last) Then File.Delete(last)
                   Dim opened As String = ui.temp_file("opened.sst")
                   ScanaStudio.file_system.save_workspace(opened)
                   ui.open(opened)
                   Dim before As Byte() = File.ReadAllBytes(opened)
                   capture(edge_input(1, 5000), 4, 0, 1, 2)
                   Dim form As ScanaStudio.Form1 = ui.main()
                   ' Save asks for a name for the capture; cancelled, the opened workspace is unchanged
                   ui.file_answer = Nothing
                   form.SaveDataStreamToolStripMenuItem.PerformClick()
                   Assert.Equal(before, File.ReadAllBytes(opened))
                   Dim pre As Integer = form.n_pre_trigger_samples
                   Assert.Equal(9920, form.n_samples_v2)
                   Assert.Equal(0, ScanaStudio.general_functions.plot(1, pre - 1))
                   Assert.Equal(1, ScanaStudio.general_functions.plot(1, pre))
                   Assert.Equal("TRIG", form.markers_names(form.index_of_trigger_marker))
                   Assert.Equal(pre, form.markers(form.index_of_trigger_marker))
                   Assert.True(File.Exists(last))
               End Sub)
    End Sub

    <Fact>
    Public Sub each_trigger_type_aligns_its_own_edge()
        ui.run(Sub()
                   ' falling on CH3 and rising on CH2, each just after an edge of the other kind, then a
                   ' change on any channel, at other rates and depths: TRIG marks the trigger edge
                   capture(ui.write_csv("falling.csv", 40000, Function(ch, k) If(ch = 2 And k >= 2900 And k < 3000, 1, 0)), 7, 1, 0, 3)
                   Dim pre As Integer = ui.main().n_pre_trigger_samples
                   Assert.Equal(19840, ui.main().n_samples_v2)
                   Assert.Equal(1, ScanaStudio.general_functions.plot(2, pre - 1))
                   Assert.Equal(0, ScanaStudio.general_functions.plot(2, pre))
                   Assert.Equal(pre, ui.main().markers(ui.main().index_of_trigger_marker))
                   capture(ui.write_csv("rising.csv", 40000, Function(ch, k) If(ch = 1 And k >= 7900 And k < 8000, 0, 1)), 4, 1, 1, 2)
                   pre = ui.main().n_pre_trigger_samples
                   Assert.Equal(0, ScanaStudio.general_functions.plot(1, pre - 1))
                   Assert.Equal(1, ScanaStudio.general_functions.plot(1, pre))
                   Assert.Equal(pre, ui.main().markers(ui.main().index_of_trigger_marker))
                   capture(ui.write_csv("change.csv", 40000, Function(ch, k) If(ch = 0 And k >= 8000, 1, 0)), 4, 0, 2, 0)
                   pre = ui.main().n_pre_trigger_samples
                   Assert.Equal(0, ScanaStudio.general_functions.plot(0, pre - 1))
                   Assert.Equal(1, ScanaStudio.general_functions.plot(0, pre))
                   ' no trigger: the first row is the first sample
                   capture(ui.write_csv("none.csv", 40000, Function(ch, k) If(ch = 0 And k >= 10, 1, 0)), 4, 0, 3, 0)
                   Assert.Equal(0, ScanaStudio.general_functions.plot(0, 9))
                   Assert.Equal(1, ScanaStudio.general_functions.plot(0, 10))
               End Sub)
    End Sub

    <Fact>
    Public Sub stop_aborts_a_capture_waiting_for_its_trigger()
        ui.run(Sub()
                   Dim form As ScanaStudio.Form1 = plug(ui.write_csv("flat.csv", 100, Function(ch, k) 0))
                   device().trigger_type.SelectedIndex = 1
                   device().trigger_channel_combo.SelectedIndex = 1
                   device().data_direction_combo.SelectedIndex = 0
                   form.sl2_start()
                   ui.pump(2500)
                   Assert.True(form.BackgroundWorker1.IsBusy)
                   form.sl2_stop(True)
                   ui.pump(5000, Function() Not form.BackgroundWorker1.IsBusy)
                   Assert.False(form.BackgroundWorker1.IsBusy)
                   Assert.True(form.abort)
                   ' the generator chosen while a capture runs: the capture's end closes the wait window
                   device().trigger_type.SelectedIndex = 3
                   form.sl2_start()
                   device().data_direction_combo.SelectedIndex = 1
                   ui.pump(5000, Function() Not form.BackgroundWorker1.IsBusy)
                   ui.pump(200)
                   device().data_direction_combo.SelectedIndex = 0
                   Assert.False(ScanaStudio.My.MyProject.Forms.form_wait.Visible)
               End Sub)
    End Sub

    <Fact>
    Public Sub an_output_mode_sends_the_drawn_outputs_and_captures_the_inputs()
        ui.run(Sub()
                   Dim output As String = ui.temp_file("out.csv")
                   Environment.SetEnvironmentVariable("SCANALOGIC2_OUTPUT", output)
                   Dim form As ScanaStudio.Form1 = ui.main()
                   device().sampling_depth.SelectedIndex = 0
                   For k As Integer = 0 To 9919
                       ScanaStudio.general_functions.plot(0, k) = (k \ 10) Mod 2
                       ScanaStudio.general_functions.plot(1, k) = (k \ 25) Mod 2
                   Next
                   ScanaStudio.general_functions.rebuild_brute_samples()
                   form.playback_data_sent = False
                   capture(ui.write_csv("inputs.csv", 40000, Function(ch, k) If(ch = 3, (k \ 40) Mod 2, 0)), 4, 0, 3, 0, 2)
                   Environment.SetEnvironmentVariable("SCANALOGIC2_OUTPUT", Nothing)
                   Dim rows As String() = File.ReadAllLines(output)
                   Assert.Equal(9921, rows.Length)
                   Assert.Equal("""0.035"",""1"",""1"",""0"",""0""", rows(36))
                   Assert.Equal("""0.011"",""1"",""0"",""0"",""0""", rows(12))
                   Assert.Equal(1, ScanaStudio.general_functions.plot(3, 45))
                   Assert.Equal(0, ScanaStudio.general_functions.plot(3, 85))
                   device().data_direction_combo.SelectedIndex = 0
               End Sub)
    End Sub
    <Fact>
    Public Sub auto_refresh_repeats_captures_at_its_delay()
        ui.run(Sub()
                   Dim high = Function(channel As Integer) ui.write_csv("high" & channel & ".csv", 100, Function(ch, k) If(ch = channel, 1, 0))
                   Dim form As ScanaStudio.Form1 = plug(high(0))
                   device().combo_refresh_delay.SelectedIndex = 0
                   device().activate_autorefresh.Checked = True
                   Try
                       capture(high(0), 4, 0, 3, 0)
                       Assert.Equal(1, ScanaStudio.general_functions.plot(0, 100))
                       ' the input changes: the next automatic capture shows it
                       Environment.SetEnvironmentVariable("SCANALOGIC2_INPUT", high(1))
                       ui.pump(20000, Function() ScanaStudio.general_functions.plot(1, 100) = 1 And Not form.BackgroundWorker1.IsBusy)
                       Assert.Equal(0, ScanaStudio.general_functions.plot(0, 100))
                       Assert.Equal(1, ScanaStudio.general_functions.plot(1, 100))
                   Finally
                       device().activate_autorefresh.Checked = False
                       form.AbortCaptureToolStripMenuItem.PerformClick()
                       ui.pump(5000, Function() Not form.BackgroundWorker1.IsBusy And Not form.current_device_busy)
                   End Try
               End Sub)
    End Sub

    <Fact>
    Public Sub exit_with_the_device_plugged_in_asks_to_save_and_cancel_keeps_the_program_open()
        ui.run(Sub()
                   Dim form As ScanaStudio.Form1 = plug(edge_input(1, 5000))
                   form.avr_hid = New ika_hid.avr() ' a device that was never sent outputs
                   ui.open(ui.write_scl("exit.scl", 0.001, Function(ch, k) 0))
                   form.changes_occured = True
                   ui.messages.Clear()
                   ui.answer = DialogResult.Cancel
                   form.Close()
                   ui.answer = DialogResult.OK
                   Assert.Contains(ui.messages, Function(m) m.Contains("Save changes before closing?"))
                   Assert.True(form.Visible)
                   Assert.True(form.timer_stay_alive.Enabled)
                   ' a save after the cancelled exit does not close the program
                   Assert.False(form.closing_app)
                   ' nor after Yes and a cancelled save dialog
                   ui.answer = DialogResult.Yes
                   ui.file_answer = Nothing
                   form.new_work_space = True
                   form.Close()
                   ui.answer = DialogResult.OK
                   Assert.True(form.Visible)
                   Assert.False(form.closing_app)
                   ui.file_answer = ui.temp_file("after_exit.sst")
                   If File.Exists(ui.file_answer) Then File.Delete(ui.file_answer)
                   form.new_work_space = True
                   form.SaveDataStreamToolStripMenuItem.PerformClick()
                   Assert.True(form.Visible)
               End Sub)
    End Sub

    <Fact>
    Public Sub all_outputs_mode_drives_the_four_channels_until_stop()
        ui.run(Sub()
                   Dim output As String = ui.temp_file("all.csv")
                   If File.Exists(output) Then File.Delete(output)
                   Environment.SetEnvironmentVariable("SCANALOGIC2_OUTPUT", output)
                   Dim form As ScanaStudio.Form1 = plug(edge_input(1, 5000))
                   device().sampling_depth.SelectedIndex = 0
                   For k As Integer = 0 To 9919
                       For ch As Integer = 0 To 3
                           ScanaStudio.general_functions.plot(ch, k) = (k \ (10 * (ch + 1))) Mod 2
                       Next
                   Next
                   ScanaStudio.general_functions.rebuild_brute_samples()
                   form.playback_data_sent = False
                   device().data_direction_combo.SelectedIndex = 1
                   form.StartCaptureToolStripMenuItem.PerformClick()
                   ui.pump(10000, Function() File.Exists(output))
                   Environment.SetEnvironmentVariable("SCANALOGIC2_OUTPUT", Nothing)
                   Dim rows As String() = File.ReadAllLines(output)
                   Assert.Equal("""0.025"",""0"",""1"",""0"",""0""", rows(26))
                   Assert.Contains("Generator", form.device_status_label.Text)
                   form.ToolStripButton8.PerformClick()
                   ui.pump(1000)
                   Assert.False(form.gen_mode)
                   device().data_direction_combo.SelectedIndex = 0
               End Sub)
    End Sub
End Class
