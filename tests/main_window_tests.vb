' Opens a generated four-channel square-wave capture on the UI thread, forces a front-buffer
' redraw through the timer handler, reads the pixels back, and requires more than 500
' non-background pixels both left of column 85 and to its right.
Imports Tao.OpenGl

Public Class main_window_tests
    <Fact>
    Public Sub main_window_draws_channel_bands_and_legends_with_gl()
        ui.run(Sub()
                   Dim form As ScanaStudio.Form1 = ui.main()
                   Assert.True(form.open_gl_loaded)
                   ' Channel ch toggles every 50*(ch+1) samples: for channel 0, sample 120 gives
                   ' 120\50=2, and 2 Mod 2 = 0.
                   ui.open(ui.write_scl("square.scl", 0.001, Function(ch, k) (k \ (50 * (ch + 1))) Mod 2))
                   Assert.True(ScanaStudio.general_functions.sampling_done)
                   ScanaStudio.general_functions.redraw_frontbuffer = True
                   form.timer_handle()
                   Dim box As PictureBox = ScanaStudio.My.MyProject.Forms.form_main.PictureBox1
                   Dim pixels(box.Width * box.Height * 3) As Byte
                   Gl.glReadBuffer(Gl.GL_FRONT)
                   ' Byte alignment keeps rows tightly packed at three bytes per pixel, which
                   ' matches the index computed below.
                   Gl.glPixelStorei(Gl.GL_PACK_ALIGNMENT, 1)
                   Gl.glReadPixels(0, 0, box.Width, box.Height, Gl.GL_RGB, Gl.GL_UNSIGNED_BYTE, pixels)
                   Dim bg As Drawing.Color = form.setting_c_bg(form.current_profile)
                   Dim legend As Integer = 0, waveform As Integer = 0
                   For y As Integer = 0 To box.Height - 1
                       For x As Integer = 0 To box.Width - 1
                           Dim i As Integer = (y * box.Width + x) * 3
                           ' A pixel counts as drawn when its summed RGB distance from the
                           ' background exceeds 60; for example, differences of 30, 30 and 30 give
                           ' 90.
                           If Math.Abs(CInt(pixels(i)) - bg.R) + Math.Abs(CInt(pixels(i + 1)) - bg.G) + Math.Abs(CInt(pixels(i + 2)) - bg.B) > 60 Then
                               If x < 85 Then legend += 1 Else waveform += 1
                           End If
                       Next
                   Next
                   Assert.True(legend > 500, "legend pixels: " & legend)
                   Assert.True(waveform > 500, "waveform pixels: " & waveform)
               End Sub)
    End Sub
End Class
