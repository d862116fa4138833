' Draws the waveform view's overlays and runs the per-frame render pass in OpenGL. DrawScene first
' checks that sampling has finished, then clears to the profile background and draws in order:
' timeline, the cached background list, markers and time blocks, waveforms, active decoders, the
' marker-pair measurement labels and paste box, and finally draw_legend. It then swaps buffers.
' The legend is drawn last, so it covers whatever earlier steps put in its strip at pixel x 0 to
' 100. All three methods share form state: sampling_done, the current_profile colour tables,
' line_base, channel_height, anim_max_steps and PictureBox1's size. In FFT mode the marker,
' decoder and label steps are skipped.
Imports Tao.OpenGl
Imports Tao.FreeGlut.Glut

Partial Public Class Form1
    Inherits Form



    '======= Legend ======================================================
    '--------------------------------------------------------------------


    Public Sub draw_legend()
        Dim leg_vertice1 As PointF
        Dim leg_vertice2 As PointF
        ' leg_vertice1/leg_vertice2 hold a rectangle's corners, first in pixels and then in GL
        ' units after the x_fact/y_fact conversion; they are reused for every shape. leg_ch keeps
        ' a text and its width already converted to GL units.
        Dim leg_ch As gl_text


        Dim x_fact As Single
        Dim x_start As Single
        Dim y_fact As Single
        Dim y_start As Single
        Dim c As gl_color
        Dim name_font As IntPtr
        Dim max_text_len As Single
        Dim current_left_padding As Single

        Dim c_tmp As Color
        Dim i As Integer

        i = 0
        ' Pixel to GL mapping: gl = pixel * 2 / size - 1, with y measured from the bottom. For
        ' example, at a width of 800, pixel 85 becomes 85 * 0.0025 - 1 = -0.7875.
        x_fact = 2.0 / form_main.PictureBox1.Width
        y_fact = 2.0 / form_main.PictureBox1.Height
        x_start = -1
        y_start = -1
        current_left_padding = 4


        ' Resets the current matrix so the vertices below are used directly as the -1..1 values
        ' computed from pixels; the glPopMatrix at the end restores the pushed matrix for the rest
        ' of the frame.
        Gl.glPushMatrix()
        Gl.glLoadIdentity()
        '##########################################################################################################
        leg_vertice1.X = 85
        leg_vertice2.X = 100

        leg_vertice1.X = leg_vertice1.X * x_fact + x_start
        leg_vertice1.Y = -1
        leg_vertice2.X = leg_vertice2.X * x_fact + x_start
        leg_vertice2.Y = 1

        ' Full-height band from pixel 85 to 100: background colour fading from opaque at x=85 to
        ' alpha 0 at x=100, which softens the legend's right edge over the waveforms.
        Gl.glBegin(Gl.GL_POLYGON)
        Gl.glColor4f(setting_c_bg(current_profile).R / 255.0, setting_c_bg(current_profile).G / 255.0, setting_c_bg(current_profile).B / 255.0, 0.0)
        Gl.glVertex2f(leg_vertice2.X, leg_vertice2.Y)
        Gl.glVertex2f(leg_vertice2.X, leg_vertice1.Y)

        Gl.glColor4f(setting_c_bg(current_profile).R / 255.0, setting_c_bg(current_profile).G / 255.0, setting_c_bg(current_profile).B / 255.0, 1.0)
        Gl.glVertex2f(leg_vertice1.X, leg_vertice1.Y)
        Gl.glVertex2f(leg_vertice1.X, leg_vertice2.Y)

        Gl.glEnd()
        '#########################################################################################################
        leg_vertice1.X = 0
        leg_vertice2.X = 85

        leg_vertice1.X = leg_vertice1.X * x_fact + x_start
        leg_vertice1.Y = -1
        leg_vertice2.X = leg_vertice2.X * x_fact + x_start
        leg_vertice2.Y = 1

        ' Full-height legend panel from pixel 0 to 85, shaded horizontally from the background
        ' colour at the right edge to a grid/background mix at the left edge.
        Gl.glBegin(Gl.GL_POLYGON)
        Gl.glColor4f(setting_c_bg(current_profile).R / 255.0, setting_c_bg(current_profile).G / 255.0, setting_c_bg(current_profile).B / 255.0, 1.0)
        Gl.glVertex2f(leg_vertice2.X, leg_vertice2.Y)
        Gl.glVertex2f(leg_vertice2.X, leg_vertice1.Y)

        ' Dividing the sum by 512 gives roughly the average of the two colours: grid R 200 with
        ' background R 0 gives 200/512 ≈ 0.39, about half of grid's 0.78.
        Gl.glColor4f((CInt(setting_c_grid(current_profile).R) + setting_c_bg(current_profile).R) / 512.0, (CInt(setting_c_grid(current_profile).G) + setting_c_bg(current_profile).G) / 512.0, (CInt(setting_c_grid(current_profile).B) + setting_c_bg(current_profile).B) / 512.0, 1.0)
        Gl.glVertex2f(leg_vertice1.X, leg_vertice1.Y)
        Gl.glVertex2f(leg_vertice1.X, leg_vertice2.Y)

        Gl.glEnd()

        '##########################################################################################################

        For i = 0 To n_channels - 1

            ' If no capture is available yet, only the empty panel is drawn and no channel boxes
            ' appear.
            If sampling_done = False Then
                Exit For
            End If
            ' Channels marked hidden get no legend box, so the remaining boxes stay aligned with
            ' their own line_base rows.
            If ch_hidden(i).Checked = True Then
                Continue For
            End If

            '##########################################################################################################
            '   Background
            '##########################################################################################################
            leg_vertice1.X = 5
            ' The box spans the channel's row plus anim_max_steps pixels above and below, still in
            ' bottom-origin pixels.
            leg_vertice1.Y = line_base(i) - anim_max_steps

            leg_vertice2.X = 85
            leg_vertice2.Y = line_base(i) + channel_height + anim_max_steps

            ' This test must run before the conversion below because it compares pixels.
            ' PictureBox1.Height - mouse_y turns the top-origin mouse y into bottom-origin y. If
            ' the mouse has left the highlighted row's band, the highlight is cleared before this
            ' row is outlined.
            If mouse_in_legend_region = True Then
                If i = last_highligted_legend Then
                    If (form_main.PictureBox1.Height - mouse_y < leg_vertice1.Y) Or (form_main.PictureBox1.Height - mouse_y > leg_vertice2.Y) Then
                        mouse_in_legend_region = False
                    End If
                End If
            End If

            ' From here the corners are GL coordinates.
            leg_vertice1.X = leg_vertice1.X * x_fact + x_start
            leg_vertice1.Y = leg_vertice1.Y * y_fact + y_start
            leg_vertice2.X = leg_vertice2.X * x_fact + x_start
            leg_vertice2.Y = leg_vertice2.Y * y_fact + y_start


            ' Vertical gradient: background colour along the bottom edge, pen-tinted colour along
            ' the top.
            Gl.glBegin(Gl.GL_POLYGON)
            Gl.glColor4f(setting_c_bg(current_profile).R / 255.0, setting_c_bg(current_profile).G / 255.0, setting_c_bg(current_profile).B / 255.0, 1.0)
            Gl.glVertex2f(leg_vertice1.X, leg_vertice1.Y)
            Gl.glVertex2f(leg_vertice2.X, leg_vertice1.Y)

            c_tmp = pen_ch(i).Color
            ' The pen colour is mixed with 1.75 parts background, normalised by 255 * 2.75. On a
            ' black background, pen R 255 gives 255/701.25 ≈ 0.36; with pen R 0 on a white
            ' background it is 446.25/701.25 ≈ 0.64.
            c.r = (c_tmp.R + setting_c_bg(current_profile).R * 1.75) / (255.0 + 255.0 * 1.75)
            c_tmp = pen_ch(i).Color
            c.g = (c_tmp.G + setting_c_bg(current_profile).G * 1.75) / (255.0 + 255.0 * 1.75)
            c_tmp = pen_ch(i).Color
            c.b = (c_tmp.B + setting_c_bg(current_profile).B * 1.75) / (255.0 + 255.0 * 1.75)


            Gl.glColor4f(c.r, c.g, c.b, 1.0)
            Gl.glVertex2f(leg_vertice2.X, leg_vertice2.Y)
            Gl.glVertex2f(leg_vertice1.X, leg_vertice2.Y)

            Gl.glEnd()


            ' Outline: the highlighted row gets a full-strength, opaque cursor-colour border on
            ' all four edges. Other rows draw bottom and right edges at half intensity (/512) and
            ' top and left at full intensity, all at alpha 0.5.
            If mouse_in_legend_region = True Then
                If i = last_highligted_legend Then
                    Gl.glColor4f(setting_c_cur(current_profile).R / 255.0, setting_c_cur(current_profile).G / 255.0, setting_c_cur(current_profile).B / 255.0, 1.0)
                    Gl.glLineWidth(1.0)
                    Gl.glBegin(Gl.GL_LINES)
                    Gl.glVertex2f(leg_vertice1.X, leg_vertice1.Y)
                    Gl.glVertex2f(leg_vertice2.X, leg_vertice1.Y)
                    Gl.glVertex2f(leg_vertice2.X, leg_vertice1.Y)
                    Gl.glVertex2f(leg_vertice2.X, leg_vertice2.Y)

                    Gl.glColor4f(setting_c_cur(current_profile).R / 255.0, setting_c_cur(current_profile).G / 255.0, setting_c_cur(current_profile).B / 255.0, 1.0)
                    Gl.glVertex2f(leg_vertice2.X, leg_vertice2.Y)
                    Gl.glVertex2f(leg_vertice1.X, leg_vertice2.Y)
                    Gl.glVertex2f(leg_vertice1.X, leg_vertice2.Y)
                    Gl.glVertex2f(leg_vertice1.X, leg_vertice1.Y)
                    Gl.glEnd()
                Else
                    Gl.glColor4f(setting_c_cur(current_profile).R / 512.0, setting_c_cur(current_profile).G / 512.0, setting_c_cur(current_profile).B / 512.0, 0.5)
                    Gl.glLineWidth(1.0)
                    Gl.glBegin(Gl.GL_LINES)
                    Gl.glVertex2f(leg_vertice1.X, leg_vertice1.Y)
                    Gl.glVertex2f(leg_vertice2.X, leg_vertice1.Y)
                    Gl.glVertex2f(leg_vertice2.X, leg_vertice1.Y)
                    Gl.glVertex2f(leg_vertice2.X, leg_vertice2.Y)

                    Gl.glColor4f(setting_c_cur(current_profile).R / 255.0, setting_c_cur(current_profile).G / 255.0, setting_c_cur(current_profile).B / 255.0, 0.5)
                    Gl.glVertex2f(leg_vertice2.X, leg_vertice2.Y)
                    Gl.glVertex2f(leg_vertice1.X, leg_vertice2.Y)
                    Gl.glVertex2f(leg_vertice1.X, leg_vertice2.Y)
                    Gl.glVertex2f(leg_vertice1.X, leg_vertice1.Y)
                    Gl.glEnd()
                End If
            Else
                Gl.glColor4f(setting_c_cur(current_profile).R / 512.0, setting_c_cur(current_profile).G / 512.0, setting_c_cur(current_profile).B / 512.0, 0.5)
                Gl.glLineWidth(1.0)
                Gl.glBegin(Gl.GL_LINES)
                Gl.glVertex2f(leg_vertice1.X, leg_vertice1.Y)
                Gl.glVertex2f(leg_vertice2.X, leg_vertice1.Y)
                Gl.glVertex2f(leg_vertice2.X, leg_vertice1.Y)
                Gl.glVertex2f(leg_vertice2.X, leg_vertice2.Y)

                Gl.glColor4f(setting_c_cur(current_profile).R / 255.0, setting_c_cur(current_profile).G / 255.0, setting_c_cur(current_profile).B / 255.0, 0.5)
                Gl.glVertex2f(leg_vertice2.X, leg_vertice2.Y)
                Gl.glVertex2f(leg_vertice1.X, leg_vertice2.Y)
                Gl.glVertex2f(leg_vertice1.X, leg_vertice2.Y)
                Gl.glVertex2f(leg_vertice1.X, leg_vertice1.Y)
                Gl.glEnd()
            End If
            '##########################################################################################################
            '   Channel N°
            '##########################################################################################################

            If 1 Then
                name_font = GLUT_BITMAP_HELVETICA_18
                ' Channel numbers are 1-based: i = 0 prints "CH1".
                leg_ch.text = "CH" & (i + 1).ToString
                ' glutBitmapLength returns the width in pixels; multiplying by x_fact gives GL
                ' width. For example, 40 pixels at a width of 800 becomes 0.1, so subtracting half
                ' of it centres the text between pixels 10 and 85.
                leg_ch.length = glutBitmapLength(name_font, leg_ch.text) * x_fact

                leg_vertice1.X = 10
                ' The channel number sits at 65% of the row height and the name (below) at 15%,
                ' each lowered by 5 pixels.
                leg_vertice1.Y = line_base(i) + channel_height * 0.65 - 5
                leg_vertice2.X = 85
                leg_vertice2.Y = line_base(i) + channel_height + anim_max_steps

                leg_vertice1.X = leg_vertice1.X * x_fact + x_start
                leg_vertice1.Y = leg_vertice1.Y * y_fact + y_start
                leg_vertice2.X = leg_vertice2.X * x_fact + x_start
                leg_vertice2.Y = leg_vertice2.Y * y_fact + y_start

                Gl.glColor4f(setting_c_cur(current_profile).R / 255.0, setting_c_cur(current_profile).G / 255.0, setting_c_cur(current_profile).B / 255.0, 0.6)
                DrawFlatText(leg_ch.text, 0, 0, (leg_vertice1.X + leg_vertice2.X) / 2 - leg_ch.length / 2, leg_vertice1.Y, name_font)
            End If

            '##########################################################################################################
            '   Channel Name
            '##########################################################################################################

            If 1 Then
                leg_vertice1.X = 10
                leg_vertice1.Y = line_base(i) + channel_height * 0.15 - 5
                leg_vertice2.X = 85
                leg_vertice2.Y = line_base(i) + channel_height + anim_max_steps

                leg_vertice1.X = leg_vertice1.X * x_fact + x_start
                leg_vertice1.Y = leg_vertice1.Y * y_fact + y_start
                leg_vertice2.X = leg_vertice2.X * x_fact + x_start
                leg_vertice2.Y = leg_vertice2.Y * y_fact + y_start

                ' Available width for the name is pixels 10 to 85, that is 75 pixels expressed in
                ' GL units.
                max_text_len = leg_vertice2.X - leg_vertice1.X

                Dim k As Integer
                k = 0
                name_font = GLUT_BITMAP_HELVETICA_12
                leg_ch.text = setting_legend(i)
                leg_ch.length = glutBitmapLength(name_font, leg_ch.text) * x_fact

                ' Drops one trailing character per pass until the name fits. An empty or fully
                ' trimmed name measures 0, which ends the loop because max_text_len is positive.
                While leg_ch.length > max_text_len
                    k = k + 1
                    leg_ch.text = Mid(setting_legend(i), 1, setting_legend(i).Length - k)
                    leg_ch.length = glutBitmapLength(name_font, leg_ch.text) * x_fact
                End While

                Gl.glColor4f(setting_c_cur(current_profile).R / 255.0, setting_c_cur(current_profile).G / 255.0, setting_c_cur(current_profile).B / 255.0, 0.6)


                DrawFlatText(leg_ch.text, 0, 0, (leg_vertice1.X + leg_vertice2.X) / 2 - leg_ch.length / 2, leg_vertice1.Y, name_font)
            End If

            '##########################################################################################################
            '   Output indicator
            '##########################################################################################################
            If form_scanalogic2.data_direction_combo.SelectedIndex > 0 Then

                ' Direction mapping: index 1 labels every channel OUTPUT; index 2 labels channels
                ' 1–2 OUTPUT and the rest INPUT; index 3 labels channels 1–2 INPUT and the rest
                ' OUTPUT.
                If (form_scanalogic2.data_direction_combo.SelectedIndex = 2) And (i > 1) Then 'Spi out
                    GoTo dgi 'draw as input
                End If

                If (form_scanalogic2.data_direction_combo.SelectedIndex = 3) And (i < 2) Then 'spi in
dgi:
                    leg_ch.text = "INPUT"
                    ' The INPUT path does not set name_font, so it measures and draws with
                    ' Helvetica 12, left over from the channel name step, while OUTPUT uses
                    ' Helvetica 10.
                    leg_ch.length = glutBitmapLength(name_font, leg_ch.text) * x_fact

                    'Box
                    leg_vertice1.X = 7
                    ' Tag box from pixel 7 to 83, 15 pixels tall, with its top 8 pixels above the
                    ' channel row, filled with background at alpha 0.6.
                    leg_vertice2.X = 83
                    leg_vertice2.Y = line_base(i) + channel_height + 8
                    leg_vertice1.Y = leg_vertice2.Y - 15

                    leg_vertice1.X = leg_vertice1.X * x_fact + x_start
                    leg_vertice1.Y = leg_vertice1.Y * y_fact + y_start
                    leg_vertice2.X = leg_vertice2.X * x_fact + x_start
                    leg_vertice2.Y = leg_vertice2.Y * y_fact + y_start

                    Gl.glBegin(Gl.GL_POLYGON)
                    Gl.glColor4f(setting_c_bg(current_profile).R / 255.0, setting_c_bg(current_profile).G / 255.0, setting_c_bg(current_profile).B / 255.0, 0.6)
                    Gl.glVertex2f(leg_vertice1.X, leg_vertice1.Y)
                    Gl.glVertex2f(leg_vertice2.X, leg_vertice1.Y)
                    Gl.glVertex2f(leg_vertice2.X, leg_vertice2.Y)
                    Gl.glVertex2f(leg_vertice1.X, leg_vertice2.Y)
                    Gl.glEnd()

                    leg_vertice1.X = 68
                    leg_vertice2.X = 80
                    leg_vertice2.Y = line_base(i) + channel_height + 6
                    leg_vertice1.Y = leg_vertice2.Y - 12

                    leg_vertice1.X = leg_vertice1.X * x_fact + x_start
                    leg_vertice1.Y = leg_vertice1.Y * y_fact + y_start
                    leg_vertice2.X = leg_vertice2.X * x_fact + x_start
                    leg_vertice2.Y = leg_vertice2.Y * y_fact + y_start

                    ' Green triangle with its tip at pixel 68 and base at 80, so it points left
                    ' into the panel.
                    Gl.glBegin(Gl.GL_TRIANGLES)
                    Gl.glColor4f(0.0, 1.0, 0.0, 1.0)
                    Gl.glVertex2f(leg_vertice2.X, leg_vertice1.Y)
                    Gl.glVertex2f(leg_vertice1.X, (leg_vertice2.Y + leg_vertice1.Y) / 2)
                    Gl.glVertex2f(leg_vertice2.X, leg_vertice2.Y)
                    Gl.glEnd()


                    'Text
                    leg_vertice1.X = 9
                    ' Text baseline is 4 pixels below the top of the row (8 - 12), inside the tag
                    ' box.
                    leg_vertice1.Y = line_base(i) + channel_height + 8 - 12
                    leg_vertice2.X = leg_vertice1.X + leg_ch.length
                    leg_vertice2.Y = leg_vertice1.Y + 999

                    leg_vertice1.X = leg_vertice1.X * x_fact + x_start
                    leg_vertice1.Y = leg_vertice1.Y * y_fact + y_start
                    leg_vertice2.X = leg_vertice2.X * x_fact + x_start
                    leg_vertice2.Y = leg_vertice2.Y * y_fact + y_start

                    Gl.glColor4f(0.0, 1.0, 0.0, 1.0)
                    DrawFlatText(leg_ch.text, 0, 0, leg_vertice1.X, leg_vertice1.Y, name_font)

                Else
                    ' OUTPUT uses the same box geometry as INPUT, but red and with the arrow
                    ' mirrored.
                    name_font = GLUT_BITMAP_HELVETICA_10
                    leg_ch.text = "OUTPUT"
                    leg_ch.length = glutBitmapLength(name_font, leg_ch.text) * x_fact

                    'Box
                    leg_vertice1.X = 7
                    leg_vertice2.X = 83
                    leg_vertice2.Y = line_base(i) + channel_height + 8
                    leg_vertice1.Y = leg_vertice2.Y - 15


                    leg_vertice1.X = leg_vertice1.X * x_fact + x_start
                    leg_vertice1.Y = leg_vertice1.Y * y_fact + y_start
                    leg_vertice2.X = leg_vertice2.X * x_fact + x_start
                    leg_vertice2.Y = leg_vertice2.Y * y_fact + y_start

                    Gl.glBegin(Gl.GL_POLYGON)
                    Gl.glColor4f(setting_c_bg(current_profile).R / 255.0, setting_c_bg(current_profile).G / 255.0, setting_c_bg(current_profile).B / 255.0, 0.6)
                    Gl.glVertex2f(leg_vertice1.X, leg_vertice1.Y)
                    Gl.glVertex2f(leg_vertice2.X, leg_vertice1.Y)
                    Gl.glVertex2f(leg_vertice2.X, leg_vertice2.Y)
                    Gl.glVertex2f(leg_vertice1.X, leg_vertice2.Y)
                    Gl.glEnd()

                    'Arrow
                    leg_vertice1.X = 68
                    leg_vertice2.X = 80
                    leg_vertice2.Y = line_base(i) + channel_height + 6
                    leg_vertice1.Y = leg_vertice2.Y - 12

                    leg_vertice1.X = leg_vertice1.X * x_fact + x_start
                    leg_vertice1.Y = leg_vertice1.Y * y_fact + y_start
                    leg_vertice2.X = leg_vertice2.X * x_fact + x_start
                    leg_vertice2.Y = leg_vertice2.Y * y_fact + y_start

                    ' Tip at pixel 80 and base at 68, so this triangle points right, towards the
                    ' waveforms.
                    Gl.glBegin(Gl.GL_TRIANGLES)
                    Gl.glColor4f(1.0, 0.0, 0.0, 1.0)
                    Gl.glVertex2f(leg_vertice1.X, leg_vertice1.Y)
                    Gl.glVertex2f(leg_vertice2.X, (leg_vertice2.Y + leg_vertice1.Y) / 2)
                    Gl.glVertex2f(leg_vertice1.X, leg_vertice2.Y)
                    Gl.glEnd()


                    'Text
                    leg_vertice1.X = 9
                    leg_vertice1.Y = line_base(i) + channel_height + 8 - 12
                    leg_vertice2.X = leg_vertice1.X + leg_ch.length
                    leg_vertice2.Y = leg_vertice1.Y + 999

                    leg_vertice1.X = leg_vertice1.X * x_fact + x_start
                    leg_vertice1.Y = leg_vertice1.Y * y_fact + y_start
                    leg_vertice2.X = leg_vertice2.X * x_fact + x_start
                    leg_vertice2.Y = leg_vertice2.Y * y_fact + y_start

                    Gl.glColor4f(1.0, 0.0, 0.0, 1.0)
                    DrawFlatText(leg_ch.text, 0, 0, leg_vertice1.X, leg_vertice1.Y, name_font)

                End If
            End If
        Next


        ' Pairs with the glPushMatrix at the start; skipping it would leave the identity matrix
        ' active for later drawing.
        Gl.glPopMatrix()
    End Sub

    ''' <summary>
    ''' Renders one full frame into the back buffer and presents it, timing each stage with
    ''' stopwatches.
    ''' </summary>
    Private Sub DrawScene()
        Dim t As String
        Dim start_sample, stop_sample As Integer
        Dim i As Integer
        Dim a_decoder_id As String
        ' Returning here skips the clear and the buffer swap, so the window keeps its previous
        ' frame.
        If sampling_done = False Then
            Exit Sub
        End If

        ' Counts frames that are actually rendered.
        benchmark = benchmark + 1

        t = "hello hello"

        '0 --> left = timeline_start_time
        '1 --> right = Width Pixel
        total_sw.Start()
        ' start_sample and stop_sample are the visible sample range from pixel 0 to the box width;
        ' marker, timeblock and label drawing use them to skip off-screen items.
        start_sample = glc_pixel_to_sample(0, True)


        Gl.glClearColor(setting_c_bg(current_profile).R / 255.0, setting_c_bg(current_profile).G / 255.0, setting_c_bg(current_profile).B / 255.0, 1.0)
        stop_sample = glc_pixel_to_sample(form_main.PictureBox1.Width, True)

        Gl.glClear(Gl.GL_COLOR_BUFFER_BIT)

        ' Stopwatch.Start resumes without resetting, so each *_t value is the stopwatch's running
        ' total since it was last reset.
        timeline_sw.Start()
        If ToolStripButton9.Checked = True Then
            draw_timeline(True)
        End If
        timeline_sw.Stop()
        timeline_t = timeline_sw.ElapsedMilliseconds


        If ToolStripButton10.Checked = True Then
            ' Replays a prebuilt display list instead of reissuing its geometry each frame.
            Gl.glCallList(waveform_blended_background_drawlist_id)
        End If


        ' In FFT mode only the spectrum (dft, mode 2) and the legend are drawn; markers, time
        ' blocks, decoders and labels belong to the time view.
        If ts_fft.Checked = False Then
            markers_sw.Start()
            draw_markers(start_sample, stop_sample)
            draw_timeblocks(start_sample, stop_sample)
            markers_sw.Stop()
            markers_t = markers_sw.ElapsedMilliseconds
        End If

        waveform_sw.Start()
        If ts_fft.Checked = False Then
            ' The comparison capture is drawn before the main plot, so the main waveform lies on
            ' top where they overlap.
            If ts_show_compare.Checked = True Then
                draw_waveforms(plot_compare, 1)
            End If
            draw_waveforms(plot, 0)
        Else
            draw_waveforms(dft, 2)
        End If
        waveform_sw.Stop()
        waveform_t = waveform_sw.ElapsedMilliseconds

        If ts_fft.Checked = False Then
            ' Assumes active_decoders has at least 8 entries. Empty ids are passed over.
            For i = 0 To 7
                ' A decoder with alpha_level 0 is fully faded and is skipped; draw_decoder
                ' receives the slot index, not the id.
                If active_decoders(i).alpha_level > 0 Then
                    a_decoder_id = active_decoders(i).id
                    If a_decoder_id = "" Then
                    Else
                        draw_decoder(i)
                    End If
                End If
            Next

            ' Measurement labels and the paste box come after waveforms and decoders so they stay
            ' readable over them.
            draw_time_info_box(start_sample, stop_sample)
            draw_paste_box()
        End If
        ' Drawn last so the legend strip covers waveforms scrolled under pixels 0–100.
        draw_legend()


        ' Presents the back buffer on hDC; nothing drawn after this appears until the next frame.
        Tao.Platform.Windows.Gdi.SwapBuffers(hDC)
        total_sw.Stop()
        total_t = total_sw.ElapsedMilliseconds
    End Sub

    ''' <summary>
    ''' For each of the dt_count marker pairs overlapping the visible samples, writes the period,
    ''' frequency and duty text in the gap between the two markers at the pair's time-block level.
    ''' It also writes the pair's label above, each shortened to fit the gap.
    ''' </summary>
    Public Sub draw_time_info_box(ByVal start_sample As Integer, ByVal stop_sample As Integer)
        Dim x_start, x_stop, tr_start, tr_end As Single
        Dim level As Integer
        Dim i As Integer
        Dim name_font As IntPtr
        Dim bkg1 As gl_text = Nothing
        Dim t_gl As Double = 0.5 'v pixels
        Dim bkg_str(10) As String
        Dim box_height As Double
        Dim anim_gl As Single 'gl
        Dim text_pad_gl As Single
        Dim top_pad_gl As Single
        Dim box_height_gl As Single

        ' Pixel distances converted to GL offsets so they scale with the current zoom of the view.
        top_pad_gl = glc_pixel_to_gloffset(4, True)
        text_pad_gl = glc_pixel_to_gloffset(15, True)
        anim_gl = glc_pixel_to_gloffset(anim_max_steps, True)

        ' Eight pixels expressed in -1..1 units; half of it is used below to lower both text lines
        ' from their anchors.
        box_height = 8 * (2 / form_main.PictureBox1.Height)
        box_height_gl = glc_pixel_to_gloffset(7, True)

        If dt_count > 0 Then
             For i = 0 To dt_count - 1
                ' A pair is drawn if either marker is strictly inside the view or if the pair
                ' spans the whole view in either order. For example, with a view of 1000–2000 and
                ' markers at 500 and 2500, only the last test is true.
                If ((markers(dt1(i)) > start_sample) And (markers(dt1(i)) < stop_sample)) Or
                     ((markers(dt2(i)) > start_sample) And (markers(dt2(i)) < stop_sample)) Or
                     ((markers(dt2(i)) < start_sample) And (markers(dt1(i)) > stop_sample)) Or
                     ((markers(dt1(i)) < start_sample) And (markers(dt2(i)) > stop_sample)) Then
                    ' Orders the ends so tr_start is the left one, then insets both by the
                    ' animation margin.
                    If markers(dt1(i)) < markers(dt2(i)) Then
                        tr_start = glc_samples_to_gloffset(markers(dt1(i))) + anim_gl
                        tr_end = glc_samples_to_gloffset(markers(dt2(i))) - anim_gl
                    Else
                        tr_end = glc_samples_to_gloffset(markers(dt1(i))) - anim_gl
                        tr_start = glc_samples_to_gloffset(markers(dt2(i))) + anim_gl
                    End If

                    ' The text area is the middle 98% of the inset span.
                    x_start = tr_start + (tr_end - tr_start) * 0.01
                    x_stop = tr_start + (tr_end - tr_start) * 0.99
                    level = dt_level(i)

                    name_font = GLUT_BITMAP_HELVETICA_10
                    Dim t As Double
                    If markers(dt1(i)) < markers(dt2(i)) Then
                        ' Duration in ms is truncated to 4 decimals. For example, 1234 samples at
                        ' 0.001 ms gives 1.234, shown as "1.234 ms"; 0.00005 ms truncates to 0 and
                        ' shows "0.000 ns".
                        t = Int((markers(dt2(i)) - markers(dt1(i))) * sample_period_ms * 10000) / 10000
                    Else
                        t = Int((markers(dt1(i)) - markers(dt2(i))) * sample_period_ms * 10000) / 10000
                    End If
                    ' Unit selection on the ms value: below 0.001 it is multiplied by 1e6 and
                    ' shown in ns, below 1 multiplied by 1000 and shown in us, below 1000 kept in
                    ' ms, otherwise divided by 1000 and shown in s.
                    Dim ts As String

                    'bestunit
                    If t < 0.0001 Then
                        t = (t * 1000 * 1000)
                        ts = t.ToString("0.000")
                        ts = ts & " ns"
                    ElseIf t < 0.001 Then
                        t = (t * 1000 * 1000)
                        ts = t.ToString("0.000")
                        ts = ts & " ns"
                    ElseIf t < 0.01 Then
                        t = (t * 1000)
                        ts = t.ToString("0.000")
                        ts = ts & " us"
                    ElseIf t < fft_hotspot_theshold Then
                        ' The three microsecond branches produce the same text, so below 1 ms
                        ' fft_hotspot_theshold has no effect on the output.
                        t = (t * 1000)
                        ts = t.ToString("0.000")
                        ts = ts & " us"
                    ElseIf t < 1 Then
                        t = (t * 1000)
                        ts = t.ToString("0.000")
                        ts = ts & " us"
                    ElseIf t < 1000 Then
                        ts = t.ToString("0.000")
                        ts = ts & " ms"
                    Else
                        t = (t / 1000)
                        ts = t.ToString("0.000")
                        ts = ts & " s"
                    End If
                    ' Duty is a fraction scaled to percent: 0.25 gives "25.0%".
                    t = get_duty(dt_level(i), markers(dt1(i)), markers(dt2(i))) * 100
                    Dim ds As String = t.ToString("0.0") & "%"

                    bkg_str(0) = "..."

                    bkg_str(1) = ts

                    ' Frequency depends on the pair's level and both marker positions;
                    ' get_formated_freq2 adds its own unit.
                    Dim ft As Double = get_freq(dt_level(i), markers(dt1(i)), markers(dt2(i)))
                    Dim fts As String = get_formated_freq2(ft)
                    bkg_str(2) = ts & "   " & fts

                    ' bkg_str(0) to bkg_str(6) grow from "..." to the fully worded line, so the
                    ' first entry that fits, counting down from 6, is the most detailed one the
                    ' gap allows.
                    bkg_str(3) = "T=" & ts & "   " & "F=" & fts
                    bkg_str(4) = "T=" & ts & "   " & "F=" & fts & "   " & "D=" & ds

                    bkg_str(5) = "T=" & ts & "   " & "F=" & fts & "   " & "Duty=" & ds

                    bkg_str(6) = "T=" & ts & "   " & "F=" & fts & "   " & "Duty Cycle=" & ds


                    Dim j As Integer
                    Dim k As Integer = 6
                    ' Measured in GL units at Helvetica 10, compared with the 98% text area.
                    While k >= 0
                        If x_stop - x_start > glc_pixel_to_gloffset(glutBitmapLength(name_font, bkg_str(k)), True) Then
                            bkg1.text = bkg_str(k)
                            Exit While
                        End If
                        k = k - 1
                    End While


                    Gl.glColor4f(setting_c_cur(current_profile).R / 255.0, setting_c_cur(current_profile).G / 255.0, setting_c_cur(current_profile).B / 255.0, 1.0)
                    bkg1.length = glc_pixel_to_gloffset(glutBitmapLength(name_font, bkg1.text), True)
                    ' Final width check; text that does not fit is not drawn rather than
                    ' overflowing the markers.
                    If bkg1.length < x_stop - x_start Then
                        DrawFlatText(bkg1.text, 0, 0, (x_start + x_stop) / 2 - bkg1.length / 2, timeblock_bot_anchor_gl(level) - box_height / 2, name_font)
                    End If

                    ' The label line uses the larger Helvetica 12 and starts from an empty text.
                    name_font = GLUT_BITMAP_HELVETICA_12

                    bkg1.text = ""

                    Dim slabel As String
                    slabel = ""

                    ' Tries the full label first, then shorter prefixes with "..." added. For
                    ' example, "CLOCK" becomes "CLOC...", then "CLO...", down to "..." at j = 0;
                    ' an empty label stops at once.
                    If markers_lables(i) IsNot Nothing Then
                        For j = markers_lables(i).Length To 0 Step -1
                            If markers_lables(i) = "" Then Exit For
                            slabel = Mid(markers_lables(i), 1, j)
                            If j < markers_lables(i).Length Then
                                slabel = slabel & "..."
                            End If
                            If x_stop - x_start > glc_pixel_to_gloffset(glutBitmapLength(name_font, slabel), True) Then
                                bkg1.text = slabel
                                Exit For
                            End If
                        Next
                    End If


                    Gl.glColor3f(setting_c_cur(current_profile).R / 255.0, setting_c_cur(current_profile).G / 255.0, setting_c_cur(current_profile).B / 255.0)
                    bkg1.length = glc_pixel_to_gloffset(glutBitmapLength(name_font, bkg1.text), True)
                    If bkg1.length < x_stop - x_start Then
                        ' The label goes at the level's top anchor and the measurement at the
                        ' bottom anchor, both lowered by half the 8-pixel box height.
                        DrawFlatText(bkg1.text, 0, 0, (x_start + x_stop) / 2 - bkg1.length / 2, timeblock_top_anchor_gl(level) - box_height / 2, name_font)
                    End If
                End If
            Next
        End If


    End Sub
End Class
