' The waveform view following the mouse: readout, panning, markers, time measures, block edits.
Imports ScanaStudio.general_functions

Public Class waveform_view_tests
    ''' <summary>
    ''' Builds the shared fixture for every test here: a capture whose lambda ignores the channel,
    ''' so all channels carry the same square wave, low for samples 0 to 99 and high for 100 to 199,
    ''' and so on. One timer pass then lets the view take in the new capture before any mouse event
    ''' is sent.
    ''' </summary>
    Private Shared Function square() As ScanaStudio.Form1
        ui.open(ui.write_scl("view.scl", 0.001, Function(ch, k) (k \ 100) Mod 2))
        Dim form As ScanaStudio.Form1 = ui.main()
        form.timer_handle()
        Return form
    End Function

    <Fact>
    Public Sub hover_gives_the_cursor_time_channel_and_legend()
        ui.run(Sub()
                   Dim form As ScanaStudio.Form1 = square()
                   ' Hovering sample 150 on the third row (index 2) must set the cursor channel to
                   ' 2. The sample is only checked within ten of 150 because a pixel can stand for
                   ' more than one sample.
                   ui.mouse("MouseMove", ui.x_of(150), ui.y_of(2))
                   form.timer_handle()
                   Assert.True(form.mouse_over)
                   Assert.Equal(2, form.mouse_cur_channel)
                   Assert.InRange(form.current_sample, 140, 160)
                   Assert.StartsWith(" Cursor = ", form.tslabel3.Text)
                   ' seconds : milliseconds : microseconds, a whole unit carried
                   Assert.Equal("000 : 005 : 000 us", form.get_formated_time2(5))
                   ' The argument is in milliseconds: 1000.3 ms splits into 1 s, 0 ms and 0.3 ms,
                   ' which is shown as 300 us.
                   Assert.Equal("001 : 000 : 300 us", form.get_formated_time2(1000.3))
                   Assert.Equal("000 : 000 : 300 us", form.get_formated_time2(300 * 0.001))
                   ' 12499 × 0.0004 = 4.9996 ms, which rounds to 5.000 ms rather than showing 004
                   ' : 999 : 600.
                   Assert.Equal("000 : 005 : 000 us", form.get_formated_time2(12499 * 0.0004))
                   ' 999.9996 ms rounds up to 1000 ms, and that whole second is carried into the
                   ' seconds field, giving 001 : 000 : 000.
                   Assert.Equal("001 : 000 : 000 us", form.get_formated_time2(999.9996))
                   Assert.False(form.mouse_in_legend_region)
                   ' x = 40 lies inside the legend strip at the left. The highlighted legend
                   ' follows the row under the mouse, so y_of(1) gives index 1.
                   ui.mouse("MouseMove", 40, ui.y_of(1))
                   Assert.True(form.mouse_in_legend_region)
                   Assert.Equal(1, form.last_highligted_legend)
                   Assert.Same(form.waveform_menu, ScanaStudio.My.MyProject.Forms.form_main.PictureBox1.ContextMenuStrip)
               End Sub)
    End Sub

    <Fact>
    Public Sub dragging_pans_the_view()
        ui.run(Sub()
                   Dim form As ScanaStudio.Form1 = square()
                   ' Zooms in 4× so that a sample spans several pixels. px is the pixel width of
                   ' one sample at this zoom, used to turn 40 samples into a drag distance.
                   form.gl_zoom(4, 0)
                   Dim before As Integer = form.start_sample()
                   Dim px As Single = 4 * form.glg_scale(True)
                   ui.mouse("MouseDown", 600, 100, MouseButtons.Left)
                   ' Dragging left by 40 samples' worth of pixels must move the first visible
                   ' sample about 40 samples later. The ±1 range allows for CInt rounding of the
                   ' pixel distance.
                   ui.mouse("MouseMove", 600 - CInt(40 * px), 100, MouseButtons.Left)
                   ui.mouse("MouseUp", 600 - CInt(40 * px), 100, MouseButtons.Left)
                   Assert.InRange(form.start_sample() - before, 39, 41)
               End Sub)
    End Sub

    <Fact>
    Public Sub a_marker_is_added_moved_found_and_deleted()
        ui.run(Sub()
                   Dim form As ScanaStudio.Form1 = square()
                   ' Markers live on the form, so the count is reset to make the count checks
                   ' start from zero.
                   form.marker_count = 0
                   ui.mouse("MouseMove", ui.x_of(100), ui.y_of(0))
                   ' After this menu item the new marker follows the mouse: moving to sample 300
                   ' drags it there before any click.
                   form.ToolStripMenuItem4.PerformClick()
                   ui.mouse("MouseMove", ui.x_of(300), ui.y_of(0))
                   Assert.Equal(1, form.marker_count)
                   Assert.InRange(form.markers(0), 299, 301)
                   ' The click drops the marker. moving_marker then reads 999, the value the test
                   ' expects when no marker is being carried.
                   ui.mouse("MouseClick", ui.x_of(300), ui.y_of(0), MouseButtons.Left)
                   Assert.Equal(999, form.moving_marker)
                   ' Two pixels off the marker still counts as hovering it. The highlight then
                   ' picks marker 0 and swaps the picture box menu to the marker menu, which the
                   ' delete item below uses.
                   ui.mouse("MouseMove", ui.x_of(300) + 2, ui.y_of(0))
                   Assert.Equal(0, form.curr_hl_marker)
                   Assert.True(form.marker_hl)
                   Assert.Same(form.marker_menu, ScanaStudio.My.MyProject.Forms.form_main.PictureBox1.ContextMenuStrip)
                   form.DeleteMarkerToolStripMenuItem.PerformClick()
                   Assert.Equal(0, form.marker_count)
               End Sub)
    End Sub

    <Fact>
    Public Sub the_toolbar_adds_a_marker_and_a_measure_after_the_mouse_left_a_marker()
        ui.run(Sub()
                   Dim form As ScanaStudio.Form1 = square()
                   form.marker_count = 0
                   form.dt_count = 0
                   ' Moves to a sample, clicks to drop whatever is following the mouse, then
                   ' nudges one pixel so the hover logic runs again and can highlight the marker
                   ' just placed.
                   Dim place = Sub(sample As Integer)
                                   ui.mouse("MouseMove", ui.x_of(sample), ui.y_of(1))
                                   ui.mouse("MouseClick", ui.x_of(sample), ui.y_of(1), MouseButtons.Left)
                                   ui.mouse("MouseMove", ui.x_of(sample) + 1, ui.y_of(1))
                               End Sub
                   ui.mouse("MouseMove", ui.x_of(100), ui.y_of(1))
                   form.ToolStripMenuItem4.PerformClick()
                   place(100)
                   Assert.True(form.marker_hl)
                   ' Leaving the picture box clears the hover state. The toolbar buttons must
                   ' still act after the mouse has been on a marker.
                   ui.mouse("MouseLeave", 0, 0)
                   form.ts_add_marker.PerformClick()
                   Assert.Equal(2, form.marker_count)
                   place(200)
                   Assert.True(form.marker_hl)
                   ui.mouse("MouseLeave", 0, 0)
                   ' A measure places two fresh markers, one per click. dt1 and dt2 hold indexes
                   ' into markers, so the last checks look the positions up through them: the ends
                   ' land at samples 400 and 600, within two samples.
                   form.ts_add_measure.PerformClick()
                   place(400)
                   place(600)
                   Assert.Equal(1, form.dt_count)
                   Assert.InRange(form.markers(form.dt1(0)), 398, 402)
                   Assert.InRange(form.markers(form.dt2(0)), 598, 602)
               End Sub)
    End Sub

    <Fact>
    Public Sub a_time_measure_targets_a_channel_and_edits_its_block()
        ui.run(Sub()
                   Dim form As ScanaStudio.Form1 = square()
                   form.marker_count = 0
                   form.dt_count = 0
                   ui.mouse("MouseMove", ui.x_of(20), ui.y_of(1))
                   ' Starts a time measure. The first click fixes one end on row 1, and the second
                   ' click, made on row 3, decides the measure's level, so dt_level ends as 3 and
                   ' not 1.
                   form.ToolStripMenuItem5.PerformClick()
                   ui.mouse("MouseClick", ui.x_of(20), ui.y_of(1), MouseButtons.Left)
                   ui.mouse("MouseMove", ui.x_of(80), ui.y_of(3))
                   ui.mouse("MouseClick", ui.x_of(80), ui.y_of(3), MouseButtons.Left)
                   Assert.Equal(1, form.dt_count)
                   Assert.Equal(3, form.dt_level(0))
                   ' Sample 50 lies between the two ends on the measure's own row, so that measure
                   ' (index 0) is highlighted and its menu is attached.
                   ui.mouse("MouseMove", ui.x_of(50), ui.y_of(3))
                   Assert.Equal(0, form.hl_delta_t)
                   Assert.Same(form.time_measure_menu, ScanaStudio.My.MyProject.Forms.form_main.PictureBox1.ContextMenuStrip)
                   ' moved 100 samples later and onto CH3, then dropped
                   Dim first As Integer = form.markers(0)
                   ' The measure is grabbed where the mouse hovered (sample 50). Dropping it at
                   ' sample 150 shifts both markers by about 100 samples and moves the level to
                   ' row 2. moving_dt returns to 999 once dropped.
                   form.MoveTimeMeasureToolStripMenuItem.PerformClick()
                   ui.mouse("MouseMove", ui.x_of(150), ui.y_of(2))
                   ui.mouse("MouseClick", ui.x_of(150), ui.y_of(2), MouseButtons.Left)
                   Assert.InRange(form.markers(0) - first, 95, 105)
                   Assert.Equal(2, form.dt_level(0))
                   Assert.Equal(999, form.moving_dt)
                   ui.mouse("MouseMove", ui.x_of(form.markers(0) + 30), ui.y_of(2))
                   ' Hovering inside the block on row 2 targets that measure. Every sample from
                   ' the start marker up to, but not including, the end marker is forced high on
                   ' channel 2.
                   form.MakeBlockHIGHToolStripMenuItem.PerformClick()
                   For k As Integer = form.markers(0) To form.markers(1) - 1
                       Assert.Equal(1, ScanaStudio.general_functions.plot(2, k))
                   Next
                   ' A marker that a measure uses is not deleted.
                   ui.messages.Clear()
                   ' Hovers the end marker, which the measure still uses. The delete is refused
                   ' with a message, so both markers remain.
                   ui.mouse("MouseMove", ui.x_of(form.markers(1)), ui.y_of(2))
                   form.DeleteMarkerToolStripMenuItem.PerformClick()
                   Assert.Equal(2, form.marker_count)
                   Assert.Contains(ui.messages, Function(m) m.Contains("Cannot delete marker"))
               End Sub)
    End Sub

    <Fact>
    Public Sub deleting_a_measure_keeps_the_later_comments_on_their_blocks()
        ui.run(Sub()
                   Dim form As ScanaStudio.Form1 = square()
                   ' del_dt_measure(0) shifts the labels of the later measures down one slot, so
                   ' each label follows its block rather than staying at its old index. dt_count
                   ' is put back to 0 so no measure leaks into later tests.
                   form.dt_count = 3
                   form.markers_lables(0) = "first"
                   form.markers_lables(1) = "second"
                   form.markers_lables(2) = "third"
                   form.del_dt_measure(0)
                   Assert.Equal("second", form.markers_lables(0))
                   Assert.Equal("third", form.markers_lables(1))
                   form.dt_count = 0
               End Sub)
    End Sub

    <Fact>
    Public Sub number_keys_go_to_the_marker_of_that_name()
        ui.run(Sub()
                   Dim form As ScanaStudio.Form1 = square()
                   ' Marker 0 (M1) sits at 9000 and marker 1 (M2) at 3000. Index 2 also holds "M1"
                   ' but lies past marker_count, so the key must ignore it and jump to sample
                   ' 9000.
                   form.gl_zoom(8, 0)
                   form.marker_count = 2
                   form.markers(0) = 9000 : form.markers_names(0) = "M1"
                   form.markers(1) = 3000 : form.markers_names(1) = "M2"
                   form.markers_names(2) = "M1"
                   ui.mouse("MouseMove", 300, ui.y_of(0))
                   ' Form1_KeyPress is private, so it is called through reflection with the key
                   ' character "1". Afterwards the view's right end, start plus width, must land
                   ' within 20 samples of 9000.
                   form.GetType().GetMethod("Form1_KeyPress", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(form, {form, New KeyPressEventArgs("1"c)})
                   Assert.InRange(form.start_sample() + form.samples_per_screen(), 8980, 9020)
                   form.marker_count = 0
                   form.markers_names(2) = Nothing
               End Sub)
    End Sub

    <Fact>
    Public Sub dragging_with_skew_on_shifts_the_compared_waveform()
        ui.run(Sub()
                   Dim form As ScanaStudio.Form1 = square()
                   ' With skew compare on, a 30-pixel drag shifts the compared waveform instead of
                   ' panning. compare_skew and its start value both become 30, start_sample stays
                   ' put, and comp_offset equals the GL offset for 30 pixels to five decimals.
                   form.ts_skew_compare.Enabled = True
                   form.ts_skew_compare.Checked = True
                   Dim start As Integer = form.start_sample()
                   ui.mouse("MouseDown", 500, 100, MouseButtons.Left)
                   ui.mouse("MouseMove", 530, 100, MouseButtons.Left)
                   ui.mouse("MouseUp", 530, 100, MouseButtons.Left)
                   ' Skew compare is switched off before the asserts so a failure cannot leave it
                   ' on for later tests.
                   form.ts_skew_compare.Checked = False
                   Assert.Equal(30, form.compare_skew)
                   Assert.Equal(30, form.compare_skew_start)
                   Assert.Equal(start, form.start_sample())
                   Assert.Equal(form.glc_pixel_to_gloffset(30), form.comp_offset, 5)
               End Sub)
    End Sub
    <Fact>
    Public Sub a_measured_block_is_copied_pasted_exported_and_described()
        ui.run(Sub()
                   Dim form As ScanaStudio.Form1 = square()
                   form.marker_count = 2
                   form.markers(0) = 100 : form.markers_names(0) = "M0"
                   form.markers(1) = 300 : form.markers_names(1) = "M1"
                   form.dt_count = 1
                   ' One measure spans markers 0 and 1 (samples 100 to 300) on CH1. Hovering
                   ' sample 200 on that row selects it for the menu items below.
                   form.dt1(0) = 0 : form.dt2(0) = 1 : form.dt_level(0) = 0
                   ui.mouse("MouseMove", ui.x_of(200), ui.y_of(0))
                   Assert.Equal(0, form.hl_delta_t)
                   ' the measure's information on the clipboard: 200 samples of a 200-sample period
                   form.CopyTimeMeasureInfoToolStripMenuItem.PerformClick()
                   ' At 0.001 ms per sample, 200 samples make T = 200 us, and 1 / 200 us gives 5
                   ' kHz. The block is half high and half low, so the duty cycle text begins with
                   ' 5.
                   Assert.StartsWith("M0-M1: T=200.000 us   F=5.0000 KHz   Duty Cycle=5", Clipboard.GetText())
                   ' the same 200 samples 500 times faster: 2.5 MHz
                   form.sample_period_ms /= 500
                   form.CopyTimeMeasureInfoToolStripMenuItem.PerformClick()
                   form.sample_period_ms *= 500
                   Assert.Contains("F=2.5000 Mhz", Clipboard.GetText())
                   ' copy the block, paste it on CH3 at sample 1000
                   form.CopyBockToClipboardToolStripMenuItem.PerformClick()
                   form.PasteBlockFromClipboardToolStripMenuItem.PerformClick()
                   ui.mouse("MouseMove", ui.x_of(1000), ui.y_of(2))
                   ui.mouse("MouseClick", ui.x_of(1000), ui.y_of(2), MouseButtons.Left)
                   ' The paste lands at the first visible sample plus the clicked pixel turned
                   ' into samples, so the 200 copied samples are compared from that position.
                   Dim at As Integer = form.start_sample() + form.glc_pixels_to_samples(ui.x_of(1000))
                   For k As Integer = 0 To 199
                       Assert.Equal(plot(0, 100 + k), plot(2, at + k))
                   Next
                   ' a whole channel: CH1 onto CH4
                   ui.mouse("MouseMove", ui.x_of(50), ui.y_of(0))
                   form.CopyEntireChannelToClipboardToolStripMenuItem.PerformClick()
                   ui.mouse("MouseMove", ui.x_of(50), ui.y_of(3))
                   form.PasteEntireChannelFromClipboardToolStripMenuItem.PerformClick()
                   ' Sample 5000 is in a low half period (5000 \ 100 = 50, even) and 5100 in a
                   ' high one (51, odd), so both levels are checked on CH4.
                   Assert.Equal(plot(0, 5000), plot(3, 5000))
                   Assert.Equal(plot(0, 5100), plot(3, 5100))
                   ' AVR GCC source for the block
                   ui.mouse("MouseMove", ui.x_of(200), ui.y_of(0))
                   Dim source As String = ui.temp_file("block.c")
                   ' Any old file is deleted first, so the read below can only see what this
                   ' export wrote. file_answer is the path handed back as the chosen file.
                   If IO.File.Exists(source) Then IO.File.Delete(source)
                   ui.file_answer = source
                   form.AVRGCCSourceToolStripMenuItem.PerformClick()
                   Assert.Contains("AVR GCC source code for time block on CH1", IO.File.ReadAllText(source))
                   ' renaming a channel by clicking its legend
                   ui.mouse("MouseMove", 40, ui.y_of(1))
                   ui.mouse("MouseDown", 40, ui.y_of(1), MouseButtons.Left)
                   ui.mouse("MouseUp", 40, ui.y_of(1), MouseButtons.Left)
                   Dim view As ScanaStudio.form_main = ScanaStudio.My.MyProject.Forms.form_main
                   ' PictureBox1_Click is private, so it is called by reflection after the press
                   ' and release on the legend. That click shows the rename box, and typing in it
                   ' updates setting_legend(1) straight away.
                   view.GetType().GetMethod("PictureBox1_Click", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(view, {view.PictureBox1, EventArgs.Empty})
                   Assert.True(view.txt_renanme_legend.Visible)
                   view.txt_renanme_legend.Text = "Data"
                   Assert.Equal("Data", form.setting_legend(1))
                   ' a name wider than the legend is cut to fit
                   view.txt_renanme_legend.Text = New String("W"c, 90)
                   ' Forces a full redraw so the 90-character name is drawn and cut to the legend
                   ' width on this timer pass. The legend, measures and markers are then put back
                   ' for later tests.
                   redraw_frontbuffer = True
                   form.timer_handle()
                   view.txt_renanme_legend.Hide()
                   form.setting_legend(1) = "CH2"
                   form.dt_count = 0
                   form.marker_count = 0
               End Sub)
    End Sub
    <Fact>
    Public Sub zoom_buttons_fit_and_page_keys_move_the_view()
        ui.run(Sub()
                   Dim form As ScanaStudio.Form1 = square()
                   ' Sends a key down and up through the form's private handlers, as a real key
                   ' press would.
                   Dim key = Sub(k As Keys)
                                 form.GetType().GetMethod("Form1_KeyDown", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(form, {form, New KeyEventArgs(k)})
                                 form.GetType().GetMethod("Form1_KeyUp", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(form, {form, New KeyEventArgs(k)})
                             End Sub
                   Dim wide As Integer = form.samples_per_screen()
                   ' Zoom in, then let the timer run 41 passes so a zoom carried out over several
                   ' ticks can finish before the width is measured.
                   form.ToolStripButton11.PerformClick()
                   For t As Integer = 0 To 40
                       form.timer_handle()
                   Next
                   Assert.True(form.samples_per_screen() < wide / 1.5, form.samples_per_screen() & " of " & wide)
                   Dim start As Integer = form.start_sample()
                   key(Keys.PageDown)
                   ' PageDown moves the view by one screen width, within two samples. PageUp must
                   ' come back to the old start, clamped so the view never begins before sample 0.
                   Assert.InRange(form.start_sample() - start, form.samples_per_screen() - 2, form.samples_per_screen() + 2)
                   key(Keys.PageUp)
                   Assert.InRange(form.start_sample(), Math.Max(start, 0) - 2, Math.Max(start, 0) + 2) ' not before the first sample
                   form.ToolStripButton1.PerformClick()
                   For t As Integer = 0 To 40
                       form.timer_handle()
                   Next
                   ' the capture fills the view between the legend and the right margin
                   Dim width As Integer = ScanaStudio.My.MyProject.Forms.form_main.PictureBox1.Width
                   ' Fit zoom spreads 9920 samples over the width less 130 pixels. For a
                   ' 1130-pixel box that is 9920 × 1130 \ 1000 = 11209 samples across the whole
                   ' box, checked within 100.
                   Assert.InRange(form.samples_per_screen(), 9920 * width \ (width - 130) - 100, 9920 * width \ (width - 130) + 100)
               End Sub)
    End Sub
End Class
