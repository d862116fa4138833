Imports ScanaStudio.general_functions

' Workspaces and files, the update check, and the View and Help menus, through Form1's handlers.
Public Class workspace_tests
    ' UART "Hi" on CH1 at 10 kbaud, then a 1 kHz square on CH2, in a 1 MHz capture.
    Private Shared Function uart_level(ByVal ch As Integer, ByVal k As Integer) As Integer
        ' Channel index 1 toggles every 500 samples, a 1000-sample period. At 1 MHz that is the 1
        ' kHz square.
        If ch = 1 Then Return (k \ 500) Mod 2
        ' Every channel other than 0, and channel 0 outside samples 500 to 2699, idles high. The
        ' two UART frames fill exactly 2200 samples.
        If ch <> 0 Or k < 500 Or k >= 2700 Then Return 1
        ' Each frame is 11 bits of 100 samples (10 kbaud at 1 MHz). For example, k = 1750 gives
        ' frame 1 (1250 \ 1100) and bit 1 (150 \ 100).
        Dim frame As Integer = (k - 500) \ 1100, bit As Integer = ((k - 500) Mod 1100) \ 100
        ' Bit 0 is the start bit (low), and bits 9 and 10 are stop bits (high).
        If bit = 0 Then Return 0
        If bit > 8 Then Return 1
        ' Data bits go least significant first: bit n of the frame carries bit n − 1 of the
        ' character code. For 'H' (0x48), bit 1 is 0 and bit 4 is 1.
        Return (AscW("Hi"(frame)) >> (bit - 1)) And 1
    End Function

    <Fact>
    Public Sub a_saved_workspace_reopens_with_all_it_held()
        ui.run(Sub()
                   Dim form As ScanaStudio.Form1 = ui.main()
                   ' Decoders left by earlier tests are cleared, so active_decoders(0) below is
                   ' the UART set up here.
                   form.clear_all_decoders()
                   ui.open(ui.write_scl("ws.scl", 0.001, AddressOf uart_level))
                   Dim dec As ScanaStudio.form_dec = ScanaStudio.My.MyProject.Forms.form_dec
                   dec.uart_ch.SelectedIndex = 0 : dec.text_baud.Text = "10000" : dec.baud_rate_incorrect_warning.Checked = False : dec.bits_per_transfer.SelectedIndex = 3 : dec.parity_check.Checked = False : dec.inversed_logic.Checked = False
                   dec_to_edit = -1
                   ' The decoder form's fields are set directly before decoding, and decode_uart
                   ' must report success on this capture.
                   Assert.True(dec.decode_uart(False, 0, False))
                   form.marker_count = 2
                   form.markers(0) = 1000 : form.markers_names(0) = "M0"
                   form.markers(1) = 2000 : form.markers_names(1) = "M1"
                   form.dt_count = 1
                   form.dt1(0) = 0 : form.dt2(0) = 1 : form.dt_level(0) = 1
                   form.setting_legend(1) = "Clock"
                   ' The comment is typed with a bare LF. After reopening it must read back with
                   ' CRLF.
                   ScanaStudio.My.MyProject.Forms.form_main.main_user_comments.Text = "a note" & vbLf & "typed with Enter"
                   Dim file As String = ui.temp_file("saved.SST")
                   If IO.File.Exists(file) Then IO.File.Delete(file)
                   ui.file_answer = file
                   form.new_work_space = True
                   form.SaveWorkspaveAsToolStripMenuItem.PerformClick()
                   Assert.True(IO.File.Exists(file))
                   ' File > New, then the saved file dropped on the view
                   ui.answer = DialogResult.Yes
                   ' Answering Yes to the new-workspace prompt clears everything. Sample 700 on
                   ' channel 1 is in the high half of the 1 kHz square, so it reading 0 shows the
                   ' capture is gone.
                   form.StartNewToolStripMenuItem.PerformClick()
                   Assert.Equal(0, form.marker_count)
                   Assert.Equal(0, plot(1, 700))
                   ' Opening the saved file must bring back the markers, the measure and its
                   ' level, the legend, the comment, the capture and the decoder. 0x48 is the code
                   ' of "H", the first character sent.
                   ui.open(file)
                   ui.answer = DialogResult.OK
                   Assert.Equal(2, form.marker_count)
                   Assert.Equal(2000, form.markers(1))
                   Assert.Equal(1, form.dt_count)
                   Assert.Equal(1, form.dt_level(0))
                   Assert.Equal("Clock", form.setting_legend(1))
                   Assert.Equal("a note" & vbCrLf & "typed with Enter", ScanaStudio.My.MyProject.Forms.form_main.main_user_comments.Text)
                   Assert.Equal(1, plot(1, 700))
                   Assert.Equal("uart", active_decoders(0).id)
                   Assert.Equal("0x48", active_decoders(0).std_bytes(1).dec_text(0).txt_hex)
                   ' a copy cut short before its end line opens with what it holds
                   Dim cut As String = ui.temp_file("cut.sst")
                   ' The copy stops before the file's end line. It must still open with the
                   ' markers it holds.
                   ui.cut_before_eof(file, cut)
                   form.marker_count = 0
                   ui.open(cut)
                   Assert.Equal(2, form.marker_count)
               End Sub)
    End Sub

    <Fact>
    Public Sub a_file_that_is_no_capture_is_refused_and_new_keeps_an_unsaved_workspace_on_no()
        ui.run(Sub()
                   Dim form As ScanaStudio.Form1 = ui.main()
                   ui.open(ui.write_scl("keep.scl", 0.001, Function(ch, k) (k \ 100) Mod 2))
                   form.marker_count = 1
                   ' With unsaved changes flagged, answering No to File > New must leave the
                   ' workspace alone, so the one marker remains.
                   form.changes_occured = True
                   ui.answer = DialogResult.No
                   form.StartNewToolStripMenuItem.PerformClick()
                   ui.answer = DialogResult.OK
                   Assert.Equal(1, form.marker_count)
                   Dim junk As String = ui.temp_file("notes.txt")
                   IO.File.WriteAllText(junk, "shopping list" & vbLf & "milk" & vbLf)
                   ' A plain text file is not a capture. Opening it leaves sampling_done False.
                   ui.open(junk)
                   Assert.False(sampling_done)
               End Sub)
    End Sub

    <Fact>
    Public Sub waveforms_export_as_csv_and_the_view_as_each_image_format()
        ui.run(Sub()
                   Dim form As ScanaStudio.Form1 = ui.main()
                   ' Only channel index 2 (CH3) carries the square. The others are all zero, which
                   ' makes the CSV rows easy to predict.
                   ui.open(ui.write_scl("export.scl", 0.001, Function(ch, k) If(ch = 2, (k \ 100) Mod 2, 0)))
                   Dim csv As String = ui.temp_file("export.csv")
                   If IO.File.Exists(csv) Then IO.File.Delete(csv)
                   ui.file_answer = csv
                   ui.messages.Clear()
                   form.ExportWaveformsAsCvsToolStripMenuItem.PerformClick()
                   Dim lines As String() = IO.File.ReadAllLines(csv)
                   Assert.Equal("""T [ms]"",""CH1"",""CH2"",""CH3"",""CH4""", lines(0))
                   ' One header line plus one row per sample: 9920 samples give 9921 lines.
                   Assert.Equal(9921, lines.Length)
                   Assert.Contains(ui.messages, Function(m) m.Contains("9920 samples exported"))
                   Assert.Equal("""0"",""0"",""0"",""0"",""0""", lines(1))
                   ' lines(151) is sample 150, and 150 \ 100 = 1 is odd, so only the CH3 column is
                   ' 1 there.
                   Assert.EndsWith("""0"",""0"",""1"",""0""", lines(151))
                   Dim extensions As String() = {"", "emf", "gif", "jpg", "bmp", "png"}
                   ' file_type picks the image format, indexing the extension table: 2 to 5 are
                   ' gif, jpg, bmp and png. Each saved image must be as wide as the picture box.
                   ' file_type is reset afterwards.
                   For Each format As Integer In {2, 3, 4, 5}
                       Dim image As String = ui.temp_file("view." & extensions(format))
                       If IO.File.Exists(image) Then IO.File.Delete(image)
                       ui.file_answer = image
                       ui.file_type = format
                       form.SaveCurrentViewAsJPGToolStripMenuItem.PerformClick()
                       Using saved As New Drawing.Bitmap(image)
                           Assert.Equal(ScanaStudio.My.MyProject.Forms.form_main.PictureBox1.Width, saved.Width)
                       End Using
                   Next
                   ui.file_type = 0
               End Sub)
    End Sub

    <Fact>
    Public Sub the_configuration_is_written_at_exit_and_read_back()
        ui.run(Sub()
                   Dim form As ScanaStudio.Form1 = ui.main()
                   ' The printer-friendly profile (1) and a changed legend are saved. The legend
                   ' is then changed back and profile 0 selected, so reading the config must
                   ' restore "Data", profile 1 and that profile's white background.
                   form.PrinterFriendlyColoursToolStripMenuItem.PerformClick()
                   form.setting_legend(2) = "Data"
                   ScanaStudio.file_system.save_settings()
                   form.setting_legend(2) = "CH3"
                   form.current_profile = 0
                   form.config_path = Application.StartupPath & "\config.cfg"
                   ScanaStudio.file_system.load_last_settings()
                   Assert.Equal("Data", form.setting_legend(2))
                   Assert.Equal(1, form.current_profile)
                   Assert.Equal(Drawing.Color.White.ToArgb(), form.setting_c_bg(1).ToArgb())
                   ' Help > Restore default configuration
                   ui.answer = DialogResult.Yes
                   ' Answering Yes to the restore prompt returns profile 0 and the default "CH3"
                   ' legend.
                   form.RestoreDefaultConfigurationToolStripMenuItem.PerformClick()
                   ui.answer = DialogResult.OK
                   Assert.Equal(0, form.current_profile)
                   Assert.Equal("CH3", form.setting_legend(2))
               End Sub)
    End Sub

    <Fact>
    Public Sub the_update_checks_read_the_vendor_site()
        ui.run(Sub()
                   Dim form As ScanaStudio.Form1 = ui.main()
                   Dim update As ScanaStudio.form_update = ScanaStudio.My.MyProject.Forms.form_update
                   form.CheckForUpdatesToolStripMenuItem.PerformClick()
                   ' Waits up to 15000 for the background check to stop, then pumps a little more
                   ' so its completion handler can update the label and button.
                   ui.pump(15000, Function() Not update.bg_check_for_update.IsBusy)
                   ui.pump(200)
                   Assert.Equal("New version (v1.0.1) is available!", update.Label1.Text)
                   Assert.True(update.Button1.Enabled)
                   update.Close()
                   ' timer_check_for_updates_Tick is private and is called through reflection. The
                   ' wait then lasts until the toolbar's new-version item appears, or the time
                   ' runs out.
                   form.GetType().GetMethod("timer_check_for_updates_Tick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(form, {form, EventArgs.Empty})
                   ui.pump(15000, Function() form.ts_new_version.Visible)
                   Assert.True(form.ts_new_version.Visible)
               End Sub)
    End Sub

    <Fact>
    Public Sub the_help_and_view_menus_do_their_jobs()
        ui.run(Sub()
                   Dim form As ScanaStudio.Form1 = ui.main()
                   form.AboutToolStripMenuItem.PerformClick()
                   Dim about As ScanaStudio.form_about = ScanaStudio.My.MyProject.Forms.form_about
                   Assert.True(about.Visible)
                   Assert.Contains("1.0.0", about.label_version.Text)
                   about.but_ok.PerformClick()
                   Assert.False(about.Visible)
                   Dim new_version As Boolean = form.ts_new_version.Visible
                   Dim status As String = form.device_status_label.Text
                   ' The new-version item's visibility and the device status text are saved before
                   ' the switch. Changing language must retranslate texts and tooltips without
                   ' touching either of them.
                   form.FrenchToolStripMenuItem.PerformClick()
                   Assert.Equal("Astuce", form.hint_box.Text)
                   Assert.Equal("&Fichier", form.FileToolStripMenuItem.Text)
                   Assert.Equal("Configuration de l'appareil", form.ts_config.ToolTipText)
                   ' the new-version button and the device status stay as they were
                   Assert.Equal(new_version, form.ts_new_version.Visible)
                   Assert.Equal(status, form.device_status_label.Text)
                   form.EnglishDefaultToolStripMenuItem.PerformClick()
                   Assert.Equal("Hint", form.hint_box.Text)
                   Assert.Equal("&File", form.FileToolStripMenuItem.Text)
                   Assert.Equal("Device and sampling configuration", form.ts_config.ToolTipText)
                   Assert.Equal(new_version, form.ts_new_version.Visible)
                   form.AssociateSCLFilesWithSCANALOGIC2ToolStripMenuItem.PerformClick()
                   ' The association writes the .sst extension under ClassesRoot with "SST" as its
                   ' default value.
                   Assert.Equal("SST", Microsoft.Win32.Registry.ClassesRoot.OpenSubKey(".sst").GetValue(""))
                   ui.open_panel(form.ShowScanalogic2ProbesLegendToolStripMenuItem, ScanaStudio.My.MyProject.Forms.form_scanalogic2)
                   Assert.Equal(2, ScanaStudio.My.MyProject.Forms.form_scanalogic2.TabControl3.SelectedIndex)
               End Sub)
    End Sub
    <Fact>
    Public Sub each_sample_workspace_opens_with_its_decoded_bytes()
        ui.run(Sub()
                   Dim form As ScanaStudio.Form1 = ui.main()
                   Dim samples As New Dictionary(Of ToolStripMenuItem, String) From {
                       {form.TestToolStripMenuItem, "can"}, {form.I2CBusExampleToolStripMenuItem, "i2c"}, {form.WireBusExampleToolStripMenuItem, "onewire"},
                       {form.SPIBusExampleToolStripMenuItem, "spi"}, {form.LINBusExampleToolStripMenuItem1, "lin"}, {form.UARTExampleToolStripMenuItem1, "uart"},
                       {form.ManchesterCodeExampleToolStripMenuItem1, "manchester"}}
                   ' Each sample workspace is opened with Yes to its prompt. It must leave a
                   ' capture, with the expected decoder first and a third decoded byte whose stop
                   ' sample lies after its start.
                   For Each sample In samples
                       ui.answer = DialogResult.Yes
                       sample.Key.PerformClick()
                       ui.pump(100)
                       Assert.True(sampling_done, sample.Value)
                       Assert.Equal(sample.Value, active_decoders(0).id)
                       Assert.True(active_decoders(0).std_bytes(2).stop_sample > active_decoders(0).std_bytes(2).start_sample, sample.Value)
                   Next
                   ui.answer = DialogResult.OK
               End Sub)
    End Sub
    <Fact>
    Public Sub the_view_menu_sets_profiles_grids_hidden_channels_and_the_comments_tab()
        ui.run(Sub()
                   Dim form As ScanaStudio.Form1 = ui.main()
                   ui.open(ui.write_scl("view.scl", 0.001, Function(ch, k) (k \ 100) Mod 2))
                   form.PrinterFriendlyColoursToolStripMenuItem.PerformClick()
                   Assert.Equal(1, form.current_profile)
                   form.timer_handle()
                   form.StandardColoursToolStripMenuItem.PerformClick()
                   Assert.Equal(0, form.current_profile)
                   ' Toggling the toolbar grid button must keep the View menu's vertical grid
                   ' check in step. It is toggled back so the grid state is unchanged.
                   form.ToolStripButton9.Checked = Not form.ToolStripButton9.Checked
                   Assert.Equal(form.ToolStripButton9.Checked, form.ShowVerticalGridToolStripMenuItem.Checked)
                   form.ToolStripButton9.Checked = Not form.ToolStripButton9.Checked
                   ' Hiding channel index 1 pushes its baseline below the picture box. The channel
                   ' is shown again and positions recalculated so later tests see all rows.
                   form.ch_sel_2.Checked = True
                   form.calculate_channels_y_positions()
                   Assert.True(form.line_base(1) > ScanaStudio.My.MyProject.Forms.form_main.PictureBox1.Height)
                   form.ch_sel_2.Checked = False
                   form.calculate_channels_y_positions()
                   ' The comments button selects the comments tab. The first tab is selected again
                   ' afterwards.
                   form.ts_user_com.PerformClick()
                   Assert.Same(ScanaStudio.My.MyProject.Forms.form_main.tab_user_comments, ScanaStudio.My.MyProject.Forms.form_main.main_tabs.SelectedTab)
                   ScanaStudio.My.MyProject.Forms.form_main.main_tabs.SelectedIndex = 0
               End Sub)
    End Sub
End Class
