Imports ScanaStudio.general_functions

' The compared waveform and the FFT views.
Public Class compare_fft_tests
    ''' <summary>
    ''' Channel 0 toggles every period \ 2 samples and the other channels stay 0; square(50) gives 0
    ''' for k = 0..24, 1 for 25..49, then repeats.
    ''' </summary>
    Private Shared Function square(ByVal period As Integer) As Func(Of Integer, Integer, Integer)
        Return Function(ch, k) If(ch = 0, (k \ (period \ 2)) Mod 2, 0)
    End Function

    ' The strongest bin of a spectrum above DC, up to half its length.
    Private Shared Function peak(ByVal ch As Integer, ByVal length As Integer) As Integer
        ' Starting at bin 1 skips DC, and the strict > keeps the lowest bin when bins tie.
        Dim best As Integer = 1
        For i As Integer = 1 To length \ 2
            If ui.main().fft_plot(ch, i) > ui.main().fft_plot(ch, best) Then best = i
        Next
        Return best
    End Function

    <Fact>
    Public Sub a_workspace_and_the_last_capture_open_as_the_compared_waveform()
        ui.run(Sub()
                   Dim form As ScanaStudio.Form1 = ui.main()
                   ' The compared file holds a 50-sample square, and the live capture opened next
                   ' holds a 200-sample square, so the assertions can tell the two waveforms
                   ' apart.
                   ui.open(ui.write_scl("other.scl", 0.001, square(50)))
                   Dim other As String = ui.temp_file("other.sst")
                   ScanaStudio.file_system.save_workspace(other)
                   ' The same workspace is also stored as last_capture.sst in the base directory,
                   ' which the later compare-with-last-capture step loads.
                   ScanaStudio.file_system.save_workspace(AppDomain.CurrentDomain.BaseDirectory & "last_capture.sst")
                   ui.open(ui.write_scl("live.scl", 0.001, square(200)))
                   ' With other as the file answer, the compared plot must follow square(50); for
                   ' example, k = 30 lies in 25..49, so its level is 1.
                   ui.file_answer = other
                   form.ToolStripMenuItem1.PerformClick()
                   For k As Integer = 0 To 199
                       Assert.Equal((k \ 25) Mod 2, form.plot_compare(0, k))
                   Next
                   Assert.True(form.ts_show_compare.Checked)
                   Assert.True(form.ShowComparedWavefromToolStripMenuItem.Enabled)
                   ' Turning the compared waveform off must also uncheck its toolbar button and
                   ' disable the skew control.
                   form.ShowComparedWavefromToolStripMenuItem.PerformClick()
                   Assert.False(form.ts_show_compare.Checked)
                   Assert.False(form.ts_skew_compare.Enabled)
                   ' Compare with last capture
                   form.disable_compare_wavefrom()
                   ' The last capture holds square(50), so sample 30 is 1 here as well.
                   form.ToolStripMenuItem2.PerformClick()
                   Assert.Equal(1, form.plot_compare(0, 30))
                   Assert.True(form.ts_show_compare.Checked)
                   ' a workspace of another depth, then a copy of it cut short before its end line
                   ui.open(ui.write_scl("longer.scl", 0.001, square(100), 19840))
                   ScanaStudio.file_system.save_workspace(other)
                   ui.open(ui.write_scl("live.scl", 0.001, square(200)))
                   form.ToolStripMenuItem1.PerformClick()
                   Assert.Equal({0, 1, 0}, {form.plot_compare(0, 25), form.plot_compare(0, 75), form.plot_compare(1, 25)})
                   ' The truncated copy overwrites other in place, and compare must still load the
                   ' samples it holds.
                   ui.cut_before_eof(other, other)
                   ' Compare is turned off first, so the click reloads the file instead of reusing
                   ' the plot already loaded.
                   form.disable_compare_wavefrom()
                   form.ToolStripMenuItem1.PerformClick()
                   Assert.Equal(1, form.plot_compare(0, 75))
               End Sub)
    End Sub

    <Fact>
    Public Sub a_legacy_capture_opens_as_the_compared_waveform()
        ui.run(Sub()
                   Dim form As ScanaStudio.Form1 = ui.main()
                   Dim v1 = Function(name As String, value As Func(Of Integer, Integer)) As String
                                Dim file As String = ui.temp_file(name)
                                ' The legacy format is a header followed by 1000 comma-separated
                                ' values, each carrying the four channel levels as bits 0 to 3.
                                IO.File.WriteAllText(file, "scanalogic, 0.001, " & String.Join(", ", Enumerable.Range(0, 1000).Select(Function(j) value(j).ToString())))
                                Return file
                            End Function
                   ui.open(v1("live_v1.scl", Function(j) 0))
                   ' A 1000-value legacy file must report 1000 samples.
                   Assert.Equal(1000, form.n_samples_v2)
                   ui.file_answer = v1("other_v1.scl", Function(j) j Mod 16)
                   ' The assertions show that each legacy value fills two compared samples: value
                   ' j sets bit 0 at 2*j and bit 3 at 2*j+1. For example, j = 9 (binary 1001)
                   ' gives 1 at plot_compare(0, 18) and at plot_compare(3, 19).
                   form.ToolStripMenuItem1.PerformClick()
                   For j As Integer = 0 To 999
                       Assert.Equal(j Mod 2, form.plot_compare(0, 2 * j))
                       Assert.Equal((j \ 8) Mod 2, form.plot_compare(3, 2 * j + 1))
                   Next
               End Sub)
    End Sub

    <Fact>
    Public Sub a_channel_fft_peaks_at_the_signal_frequency()
        ui.run(Sub()
                   Dim form As ScanaStudio.Form1 = ui.main()
                   ' At 0.001 per sample, the 100-sample period on CH1 is 10 kHz and the 40-sample
                   ' period on the other channels is 25 kHz.
                   ui.open(ui.write_scl("tone.scl", 0.001, Function(ch, k) If(ch = 0, (k \ 50) Mod 2, (k \ 20) Mod 2)))
                   form.fftch2.PerformClick()
                   ' An FFT started from the channel item must not leave the wait window showing.
                   Assert.False(ScanaStudio.My.MyProject.Forms.form_wait.Visible)
                   form.fftch1.PerformClick()
                   form.fftch4.PerformClick()
                   ' 10 kHz on CH1 and 25 kHz on CH2 and CH4 at 1 MHz, over 8192 points
                   Assert.Equal(1 / (0.001 * 8192), form.fft_step, 6)
                   ' fft_step is 1 / 8.192, about 0.122, so 10 kHz falls near bin 81.9; the peak
                   ' at bin 82 gives 10.01, inside the one-bin tolerance.
                   Assert.InRange(peak(0, 8192) * form.fft_step, 10 - form.fft_step, 10 + form.fft_step)
                   Assert.InRange(peak(1, 8192) * form.fft_step, 25 - form.fft_step, 25 + form.fft_step)
                   Assert.InRange(peak(3, 8192) * form.fft_step, 25 - form.fft_step, 25 + form.fft_step)
                   ' scaled to a channel's height, as the background FFT is
                   Assert.Equal(form.channel_height, Enumerable.Range(1639, 6553 - 1639 + 1).Max(Function(i) form.dft(0, i)))
                   ' Show FFT results shows them in the FFT view, without its dialog, and leaves it
                   form.ShowFFTresults.PerformClick()
                   Assert.True(form.ts_fft.Checked)
                   Assert.False(ScanaStudio.My.MyProject.Forms.form_start_fft.Visible)
                   ' The strongest displayed CH2 bin must match 25 kHz: 25 / 0.122 is about 204.8,
                   ' so bin 205 gives about 25.02.
                   Dim shown As Integer = Enumerable.Range(1, 4095).OrderByDescending(Function(i) form.dft(1, i)).First()
                   Assert.InRange(shown * form.fft_step, 25 - form.fft_step, 25 + form.fft_step)
                   form.ShowFFTresults.PerformClick()
                   Assert.False(form.ts_fft.Checked)
                   ' another file: FFT of CH2 runs on its samples
                   ui.open(ui.write_scl("tone_next.scl", 0.001, Function(ch, k) (k \ 50) Mod 2))
                   form.fftch2.PerformClick()
                   Assert.InRange(peak(1, 8192) * form.fft_step, 10 - form.fft_step, 10 + form.fft_step)
                   ' and the spectra of the earlier file are gone
                   Assert.Equal(0, Enumerable.Range(0, 8192).Max(Function(i) form.dft(3, i)))
                   Assert.False(form.fftch4.Checked)
                   ' nor after File > New, where FFT of CH1 runs on its empty samples
                   ui.answer = DialogResult.Yes
                   form.StartNewToolStripMenuItem.PerformClick()
                   ui.answer = DialogResult.OK
                   form.fftch1.PerformClick()
                   ' The spectrum at index 1, computed for tone_next, must be all zero once New
                   ' has replaced the capture.
                   Assert.Equal(0, Enumerable.Range(1, 8191).Max(Function(i) form.dft(1, i)))
               End Sub)
    End Sub

    <Fact>
    Public Sub the_fft_view_shows_the_chosen_channels_and_leaves()
        ui.run(Sub()
                   Dim form As ScanaStudio.Form1 = ui.main()
                   ui.open(ui.write_scl("tone2.scl", 0.001, square(100)))
                   ' Checking the FFT view opens form_start_fft; the test then selects CH1 only
                   ' and marks every channel for rebuild before starting.
                   form.ts_fft.Checked = True
                   Dim start As ScanaStudio.form_start_fft = ScanaStudio.My.MyProject.Forms.form_start_fft
                   For ch As Integer = 0 To 3
                       form.cb_fft_ch(ch).Checked = (ch = 0)
                   Next
                   form.fft_set_all_channels_need_rebuild()
                   start.but_ok.PerformClick()
                   ' The test waits up to 60 s for the background FFT to finish, then pumps
                   ' another 200 ms so its completion handlers run before the checks.
                   ui.pump(60000, Function() Not form.bg_fft.IsBusy)
                   ui.pump(200)
                   Assert.InRange(peak(0, 8192) * form.fft_step, 10 - form.fft_step, 10 + form.fft_step)
                   ' Inside the FFT view, channels that were not chosen are hidden, and leaving
                   ' the view shows them again.
                   Assert.True(form.ch_hidden(1).Checked)
                   Assert.False(form.ch_hidden(0).Checked)
                   form.ts_fft.Checked = False
                   Assert.False(form.ch_hidden(1).Checked)
               End Sub)
    End Sub

    <Fact>
    Public Sub there_is_no_fft_and_no_compare_without_a_capture()
        ui.run(Sub()
                   Dim form As ScanaStudio.Form1 = ui.main()
                   ' Clearing sampling_done leaves no capture, so both the FFT and the compare
                   ' command must refuse with their messages instead of running.
                   sampling_done = False
                   ui.messages.Clear()
                   form.fft(2)
                   form.ToolStripMenuItem1.PerformClick()
                   Assert.Contains(ui.messages, Function(m) m.Contains("Cannot perform FFT analysis without data"))
                   Assert.Contains(ui.messages, Function(m) m.Contains("Unable to load dual data"))
                   form.ts_fft.Checked = False
               End Sub)
    End Sub
    <Fact>
    Public Sub closing_the_wait_window_aborts_a_long_fft()
        ui.run(Sub()
                   Dim form As ScanaStudio.Form1 = ui.main()
                   ' A 261888-sample file on all four channels keeps bg_fft busy long enough for
                   ' the window to be closed mid-run.
                   ui.open(ui.write_scl("long.scl", 0.001, square(100), 261888))
                   form.ts_fft.Checked = True
                   For ch As Integer = 0 To 3
                       form.cb_fft_ch(ch).Checked = True
                   Next
                   form.fft_set_all_channels_need_rebuild()
                   ScanaStudio.My.MyProject.Forms.form_start_fft.but_ok.PerformClick()
                   ui.pump(300)
                   Assert.True(form.bg_fft.IsBusy)
                   ' Closing the wait window must cancel the worker, uncheck the view and leave
                   ' CH4 still marked for rebuild.
                   ScanaStudio.My.MyProject.Forms.form_wait.Close()
                   ui.pump(5000, Function() Not form.bg_fft.IsBusy)
                   Assert.False(form.bg_fft.IsBusy)
                   Assert.False(form.ts_fft.Checked)
                   Assert.True(form.fft_need_rebuild(3))
                   ' the stopped channel is computed when the view is opened again
                   form.ts_fft.PerformClick()
                   For ch As Integer = 0 To 3
                       form.cb_fft_ch(ch).Checked = (ch = 0)
                   Next
                   ScanaStudio.My.MyProject.Forms.form_start_fft.but_ok.PerformClick()
                   ' The second run covers only CH1, so the test waits up to 120 s and then checks
                   ' the 10 kHz peak.
                   ui.pump(120000, Function() Not form.bg_fft.IsBusy)
                   Assert.InRange(peak(0, 8192) * form.fft_step, 10 - form.fft_step, 10 + form.fft_step)
                   form.ts_fft.PerformClick()
               End Sub)
    End Sub
End Class
