' Draws two overlays onto the OpenGL plot for the visible sample window between start_sample and
' stop_sample: timeblocks, which are shaded bands between pairs of markers, and the markers
' themselves, each a vertical line with a name tag. Both read shared form state: markers holds
' sample positions, and dt1/dt2 index into it to pick each timeblock's two ends. Highlighted or
' dragged items get a heavier style. Vertical positions are in normalized device coordinates (-1
' bottom, 1 top), where one pixel is 2 / PictureBox1.Height. draw_timeblocks also records the
' drawn highlighted block in dt_box_to_draw and copies hl_delta_t into curr_hl_delta_t.
Imports Tao.OpenGl, Tao.FreeGlut, Tao.Platform, System, System.Text
Imports System.Runtime.InteropServices
Imports ika_hid

Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    'delta_time info arrays:


    ' -------------------------------------------------------------------------------
    ' --- Timeblocks is a very specific feature for dt. --------
    Public Sub draw_timeblocks(ByVal start_sample As Integer, ByVal stop_sample As Integer)
        Dim x1, x2 As Single
        Dim level As Integer
        Dim i As Integer
        Dim half_box_size_gl As Double
        Dim box_width_gl As Single
        Dim thin_width_gl As Single
        Dim double_thin_gl As Single
        Dim half_thin_gl As Single

        ' With no timeblocks, exit before any GL state or dt_box_to_draw is touched.
        If Not dt_count > 0 Then Exit Sub


        'Pixel width in gl offset.
        thin_width_gl = glc_pixel_to_gloffset(4, True)
        ' Despite the names, half_thin_gl is 15 px and double_thin_gl is 8 px, so half_thin_gl is
        ' the wider of the two; the bracket geometry below depends on this ordering.
        half_thin_gl = glc_pixel_to_gloffset(15, True)
        double_thin_gl = glc_pixel_to_gloffset(8, True)
        ' 8 px in device units, since 2 / Height is one pixel; for a 400 px tall box this is 8 *
        ' 0.005 = 0.04.
        half_box_size_gl = 8 * (2 / form_main.PictureBox1.Height)

        box_width_gl = glc_pixel_to_gloffset(7, True)
        'to show cross box.
        dt_box_to_draw = 999

        'scan all deltas
        For i = 0 To (dt_count - 1)
            'if etiher 1 or 2 marker visible: show the full dt
            If (markers(dt1(i)) > start_sample And markers(dt1(i)) < stop_sample) Or (markers(dt2(i)) > start_sample And markers(dt2(i)) < stop_sample) Or (markers(dt2(i)) < start_sample And markers(dt1(i)) > stop_sample) Or (markers(dt1(i)) < start_sample And markers(dt2(i)) > stop_sample) Then
                'swap so that start is < end: makes drawing easier.
                If markers(dt1(i)) < markers(dt2(i)) Then
                    ' Both branches put the smaller screen position in x1 and pad each end outward
                    ' by 4 px, so the band fully encloses both marker lines whichever marker comes
                    ' first.
                    x1 = glc_samples_to_gloffset(markers(dt1(i))) - thin_width_gl
                    x2 = glc_samples_to_gloffset(markers(dt2(i))) + thin_width_gl
                Else
                    x2 = glc_samples_to_gloffset(markers(dt1(i))) + thin_width_gl
                    x1 = glc_samples_to_gloffset(markers(dt2(i))) - thin_width_gl
                End If
                'level of the dt (used to move vertically on screen)
                level = dt_level(i)
                ' The highlight index is copied here once per visible block, so curr_hl_delta_t is
                ' only refreshed when at least one block passes the visibility test.
                curr_hl_delta_t = hl_delta_t
                'draw it.
                If curr_hl_delta_t = i Or moving_dt = i Then
                    ' Holds i, so it stays 999 unless a visible dt is highlighted or being
                    ' dragged.
                    dt_box_to_draw = i
                    'BARS top and bottom
                    Gl.glBegin(Gl.GL_QUADS)
                    ' Dividing by 355 instead of 255 dims the mark colour to about 72%; a channel
                    ' of 200 gives 200 / 355 ≈ 0.56. With alpha 0.3, the shaded band lets the plot
                    ' show through.
                    Gl.glColor4f(setting_c_mark(current_profile).R / 355, setting_c_mark(current_profile).G / 355, setting_c_mark(current_profile).B / 355, 0.3)
                    'rect main
                    Gl.glVertex2f(x1, timeblock_top_anchor_gl(level) + half_box_size_gl)
                    Gl.glVertex2f(x1, timeblock_bot_anchor_gl(level) - half_box_size_gl)
                    Gl.glVertex2f(x2, timeblock_bot_anchor_gl(level) - half_box_size_gl)
                    Gl.glVertex2f(x2, timeblock_top_anchor_gl(level) + half_box_size_gl)

                    'Change color for highlight
                    Gl.glColor4f(setting_c_mark(current_profile).R / 255, setting_c_mark(current_profile).G / 255, setting_c_mark(current_profile).B / 255, 1)
                    ' GL keeps the current colour after glEnd, so the full-strength colour set
                    ' just above is what the edge lines and brackets below are drawn with.
                    Gl.glEnd() 'GL_QUADS

                    Gl.glLineWidth(1)
                    Gl.glBegin(Gl.GL_LINES)

                    ' The top and bottom edge lines stop 15 px short of each end, leaving room for
                    ' the bracket corners.
                    Gl.glVertex2f(x1 + half_thin_gl, timeblock_top_anchor_gl(level) + half_box_size_gl)
                    Gl.glVertex2f(x2 - half_thin_gl, timeblock_top_anchor_gl(level) + half_box_size_gl)

                    Gl.glVertex2f(x1 + half_thin_gl, timeblock_bot_anchor_gl(level) - half_box_size_gl)
                    Gl.glVertex2f(x2 - half_thin_gl, timeblock_bot_anchor_gl(level) - half_box_size_gl)

                    Gl.glEnd() 'GL_LINES
                    'brackets
                    Gl.glBegin(Gl.GL_QUADS)

                    'up left
                    Gl.glVertex2f(x1 + half_thin_gl, timeblock_top_anchor_gl(level))
                    ' In the highlighted style, each corner cap runs from the band edge to 15 px
                    ' inward and spans the strip between the anchor and the band's outer edge, so
                    ' it overlaps the 8 px vertical strip.
                    Gl.glVertex2f(x1, timeblock_top_anchor_gl(level))
                    Gl.glVertex2f(x1, timeblock_top_anchor_gl(level) + half_box_size_gl)
                    Gl.glVertex2f(x1 + half_thin_gl, timeblock_top_anchor_gl(level) + half_box_size_gl)

                    'down left
                    Gl.glVertex2f(x1, timeblock_top_anchor_gl(level) + half_box_size_gl)
                    ' This vertical strip is 8 px wide and covers the band's full height, forming
                    ' the back of the left bracket.
                    Gl.glVertex2f(x1, timeblock_bot_anchor_gl(level) - half_box_size_gl)
                    Gl.glVertex2f(x1 + double_thin_gl, timeblock_bot_anchor_gl(level) - half_box_size_gl)
                    Gl.glVertex2f(x1 + double_thin_gl, timeblock_top_anchor_gl(level) + half_box_size_gl)

                    'up right
                    Gl.glVertex2f(x1 + half_thin_gl, timeblock_bot_anchor_gl(level))
                    Gl.glVertex2f(x1, timeblock_bot_anchor_gl(level))
                    Gl.glVertex2f(x1, timeblock_bot_anchor_gl(level) - half_box_size_gl)
                    Gl.glVertex2f(x1 + half_thin_gl, timeblock_bot_anchor_gl(level) - half_box_size_gl)

                    'down right
                    Gl.glVertex2f(x2 - half_thin_gl, timeblock_top_anchor_gl(level))
                    ' The right-side quads mirror the left ones, subtracting the same widths from
                    ' x2.
                    Gl.glVertex2f(x2, timeblock_top_anchor_gl(level))
                    Gl.glVertex2f(x2, timeblock_top_anchor_gl(level) + half_box_size_gl)
                    Gl.glVertex2f(x2 - half_thin_gl, timeblock_top_anchor_gl(level) + half_box_size_gl)

                    'down right
                    Gl.glVertex2f(x2, timeblock_top_anchor_gl(level) + half_box_size_gl)
                    Gl.glVertex2f(x2, timeblock_bot_anchor_gl(level) - half_box_size_gl)
                    Gl.glVertex2f(x2 - double_thin_gl, timeblock_bot_anchor_gl(level) - half_box_size_gl)
                    Gl.glVertex2f(x2 - double_thin_gl, timeblock_top_anchor_gl(level) + half_box_size_gl)

                    'up right
                    Gl.glVertex2f(x2 - half_thin_gl, timeblock_bot_anchor_gl(level))
                    Gl.glVertex2f(x2, timeblock_bot_anchor_gl(level))
                    Gl.glVertex2f(x2, timeblock_bot_anchor_gl(level) - half_box_size_gl)
                    Gl.glVertex2f(x2 - half_thin_gl, timeblock_bot_anchor_gl(level) - half_box_size_gl)

                    Gl.glEnd()    'GL_QUADS

                Else    '------- No Hightlight ------------------------
                    ' The unhighlighted style uses a single GL_QUADS batch. The colour changes
                    ' partway through, so the shaded band and the brackets come from the same
                    ' Begin/End pair.
                    Gl.glBegin(Gl.GL_QUADS)
                    Gl.glColor4f(setting_c_mark(current_profile).R / 355, setting_c_mark(current_profile).G / 355, setting_c_mark(current_profile).B / 355, 0.3)
                    'rect main
                    Gl.glVertex2f(x1, timeblock_top_anchor_gl(level) + half_box_size_gl)
                    Gl.glVertex2f(x1, timeblock_bot_anchor_gl(level) - half_box_size_gl)
                    Gl.glVertex2f(x2, timeblock_bot_anchor_gl(level) - half_box_size_gl)
                    Gl.glVertex2f(x2, timeblock_top_anchor_gl(level) + half_box_size_gl)

                    'Change color for brackets
                    Gl.glColor4f(setting_c_mark(current_profile).R / 455, setting_c_mark(current_profile).G / 455, setting_c_mark(current_profile).B / 455, 0.6)


                    'brackets

                    'up left
                    Gl.glVertex2f(x1 + half_thin_gl, timeblock_top_anchor_gl(level))
                    ' Here the caps run from 8 px to 15 px inward rather than from the edge. They
                    ' start where the 8 px vertical strip ends, so the two abut instead of
                    ' overlapping.
                    Gl.glVertex2f(x1 + double_thin_gl, timeblock_top_anchor_gl(level))
                    Gl.glVertex2f(x1 + double_thin_gl, timeblock_top_anchor_gl(level) + half_box_size_gl)
                    Gl.glVertex2f(x1 + half_thin_gl, timeblock_top_anchor_gl(level) + half_box_size_gl)

                    'down left
                    Gl.glVertex2f(x1, timeblock_top_anchor_gl(level) + half_box_size_gl)
                    ' Dividing by 455 makes the brackets darker, about 56% of the mark colour, but
                    ' the higher alpha of 0.6 keeps them more opaque than the band.
                    Gl.glVertex2f(x1, timeblock_bot_anchor_gl(level) - half_box_size_gl)
                    Gl.glVertex2f(x1 + double_thin_gl, timeblock_bot_anchor_gl(level) - half_box_size_gl)
                    Gl.glVertex2f(x1 + double_thin_gl, timeblock_top_anchor_gl(level) + half_box_size_gl)

                    'up right
                    Gl.glVertex2f(x1 + half_thin_gl, timeblock_bot_anchor_gl(level))
                    Gl.glVertex2f(x1 + double_thin_gl, timeblock_bot_anchor_gl(level))
                    Gl.glVertex2f(x1 + double_thin_gl, timeblock_bot_anchor_gl(level) - half_box_size_gl)
                    Gl.glVertex2f(x1 + half_thin_gl, timeblock_bot_anchor_gl(level) - half_box_size_gl)

                    'down right
                    Gl.glVertex2f(x2 - half_thin_gl, timeblock_top_anchor_gl(level))
                    ' The right-hand caps mirror the left: they run from x2 minus 8 px to x2 minus
                    ' 15 px.
                    Gl.glVertex2f(x2 - double_thin_gl, timeblock_top_anchor_gl(level))
                    Gl.glVertex2f(x2 - double_thin_gl, timeblock_top_anchor_gl(level) + half_box_size_gl)
                    Gl.glVertex2f(x2 - half_thin_gl, timeblock_top_anchor_gl(level) + half_box_size_gl)

                    'down right
                    Gl.glVertex2f(x2, timeblock_top_anchor_gl(level) + half_box_size_gl)
                    Gl.glVertex2f(x2, timeblock_bot_anchor_gl(level) - half_box_size_gl)
                    Gl.glVertex2f(x2 - double_thin_gl, timeblock_bot_anchor_gl(level) - half_box_size_gl)
                    Gl.glVertex2f(x2 - double_thin_gl, timeblock_top_anchor_gl(level) + half_box_size_gl)

                    'up right
                    Gl.glVertex2f(x2 - half_thin_gl, timeblock_bot_anchor_gl(level))
                    Gl.glVertex2f(x2 - double_thin_gl, timeblock_bot_anchor_gl(level))
                    Gl.glVertex2f(x2 - double_thin_gl, timeblock_bot_anchor_gl(level) - half_box_size_gl)
                    Gl.glVertex2f(x2 - half_thin_gl, timeblock_bot_anchor_gl(level) - half_box_size_gl)

                    Gl.glEnd() 'GL_QUADS
                End If


            End If
        Next i

    End Sub 'draw_timeblocks

    Public Sub draw_markers(ByVal start_sample As Integer, ByVal stop_sample As Integer)
        Dim dx As Single
        Dim i As Integer
        Dim half_width_gl, circle_height_gl, text_width_gl, text_shift_gl As Single
        Dim font As IntPtr
        ' With no markers, exit before any drawing.
        If Not marker_count > 0 Then Exit Sub

        half_width_gl = glc_pixel_to_gloffset(7, True)
        ' 24 / Height is 12 px in device units, which is the height of each marker's name tag.
        circle_height_gl = 24 / form_main.PictureBox1.Height
        text_shift_gl = glc_pixel_to_gloffset(7, True)
        ' The tag body is 30 px wide.
        text_width_gl = glc_pixel_to_gloffset(30, True)

        ' GLUT's built-in 12-point Helvetica bitmap font, passed to DrawFlatText for the marker
        ' names.
        font = Tao.FreeGlut.Glut.GLUT_BITMAP_HELVETICA_12

        For i = 0 To (marker_count - 1)
            ' A marker is drawn only when its sample lies strictly inside the window; a marker
            ' exactly at start_sample or stop_sample is skipped.
            If markers(i) > start_sample And markers(i) < stop_sample Then
                dx = glc_samples_to_gloffset(markers(i))


                'regular line and triangle
                Gl.glEnd()
                Gl.glLineWidth(1)
                Gl.glBegin(Gl.GL_POLYGON)
                Gl.glColor4f(setting_c_mark(current_profile).R / 255, setting_c_mark(current_profile).G / 255, setting_c_mark(current_profile).B / 255, 1)
                ' The tag is a pentagon: its bottom edge sits 10 px above the plot bottom (20 /
                ' Height) and runs 30 px right of the line. It then points 7 px further out at
                ' mid-height and closes 12 px higher.
                Gl.glVertex2f(dx, -1 + (20 / form_main.PictureBox1.Height))
                Gl.glVertex2f(dx + text_width_gl, -1 + (20 / form_main.PictureBox1.Height))

                Gl.glVertex2f(dx + text_width_gl + text_shift_gl, -1 + (20 / form_main.PictureBox1.Height) + (circle_height_gl / 2))
                Gl.glVertex2f(dx + text_width_gl, -1 + (20 / form_main.PictureBox1.Height) + circle_height_gl)
                Gl.glVertex2f(dx, -1 + (20 / form_main.PictureBox1.Height) + circle_height_gl)

                Gl.glEnd()

                Gl.glLineWidth(2)
                ' A marker that is hovered or being dragged gets a translucent halo 7 px to each
                ' side plus a 2 px line; other markers get a 1 px line at half alpha.
                If curr_hl_marker = i Or moving_marker = i Then
                    Gl.glEnd()
                    'Draw box
                    Gl.glBegin(Gl.GL_POLYGON)
                    ' Each halo half shades from the background colour at its outer edge to the
                    ' mark colour at the line. With alpha 0.28, the plot stays visible through it.
                    Gl.glColor4f(setting_c_bg(current_profile).R / 255, setting_c_bg(current_profile).G / 255, setting_c_bg(current_profile).B / 255, 0.28)
                    Gl.glVertex2f(dx - half_width_gl, -1 + (20 / form_main.PictureBox1.Height))
                    Gl.glVertex2f(dx - half_width_gl, 1 - (70 / form_main.PictureBox1.Height))

                    'Highlight=more white
                    Gl.glColor4f(setting_c_mark(current_profile).R / 200, setting_c_mark(current_profile).G / 200, setting_c_mark(current_profile).B / 200, 0.28)
                    ' Dividing by 200 pushes channels above 200 past 1.0, where they saturate;
                    ' this gives the lighter "more white" centre of the halo.
                    Gl.glVertex2f(dx, 1 - (70 / form_main.PictureBox1.Height))
                    Gl.glVertex2f(dx, -1 + (20 / form_main.PictureBox1.Height))
                    Gl.glEnd()

                    ' Right side
                    Gl.glBegin(Gl.GL_POLYGON)
                    ' The right half mirrors the left, so the gradient peaks at the marker line
                    ' from both sides.
                    Gl.glColor4f(setting_c_bg(current_profile).R / 255, setting_c_bg(current_profile).G / 255, setting_c_bg(current_profile).B / 255, 0.28)
                    Gl.glVertex2f(dx + half_width_gl, -1 + (20 / form_main.PictureBox1.Height))
                    Gl.glVertex2f(dx + half_width_gl, 1 - (70 / form_main.PictureBox1.Height))

                    'Highlight=more white
                    Gl.glColor4f(setting_c_mark(current_profile).R / 200, setting_c_mark(current_profile).G / 200, setting_c_mark(current_profile).B / 200, 0.28)
                    Gl.glVertex2f(dx, 1 - (70 / form_main.PictureBox1.Height))
                    Gl.glVertex2f(dx, -1 + (20 / form_main.PictureBox1.Height))
                    Gl.glEnd()

                    Gl.glLineWidth(2)
                    ' This GL_LINES batch is left open here and is closed by the glEnd after the
                    ' If. The line runs from 10 px above the bottom to 35 px below the top (70 /
                    ' Height).
                    Gl.glBegin(Gl.GL_LINES)
                    Gl.glColor4f(setting_c_mark(current_profile).R / 255, setting_c_mark(current_profile).G / 255, setting_c_mark(current_profile).B / 255, 1)
                    Gl.glVertex2f(dx, -1 + (20 / form_main.PictureBox1.Height))
                    Gl.glVertex2f(dx, 1 - (70 / form_main.PictureBox1.Height))
                Else
                    ' This branch draws and closes its own line inside the Else, so nothing is
                    ' left open for the glEnd after the If.
                    Gl.glLineWidth(1)
                    Gl.glBegin(Gl.GL_LINES)
                    Gl.glColor4f(setting_c_mark(current_profile).R / 255, setting_c_mark(current_profile).G / 255, setting_c_mark(current_profile).B / 255, 0.5)
                    Gl.glVertex2f(dx, -1 + (20 / form_main.PictureBox1.Height))
                    Gl.glVertex2f(dx, 1 - (70 / form_main.PictureBox1.Height))
                    Gl.glEnd()
                End If

                Gl.glEnd()

                ' The name is drawn in the background colour, so it shows up against the solid
                ' mark-coloured tag.
                Gl.glColor4f(setting_c_bg(current_profile).R / 255, setting_c_bg(current_profile).G / 255, setting_c_bg(current_profile).B / 255, 1)
                ' The text starts 7 px right of the line and 11 px above the plot bottom, so it
                ' sits just inside the tag's bottom edge.
                DrawFlatText(markers_names(i), 0, 0, dx + half_width_gl, -1 + (22 / form_main.PictureBox1.Height), font)

            End If
        Next i
        Gl.glEnd()
    End Sub



End Class 'Form1
