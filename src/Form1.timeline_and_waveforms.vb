' Draws the time or frequency ruler and the channel waveforms into the OpenGL view of Form1.
' draw_timeline picks a grid zoom level from the current scale and steps tick positions across the
' visible area: every tenth tick gets an absolute label, and the ticks between get a "+" label
' relative to the last such tick. draw_waveforms walks each visible channel's samples and emits
' line segments, merging dense transitions into filled blocks, and for dest 2 plots raw values
' while jumping between hotspot indexes. draw_waveforms_old instead replays prebuilt display lists
' for the zones that overlap the view. All three read the shared zoom scale, the pixel/sample/GL
' conversion helpers and the profile colors, and draw_waveforms also overwrites the shared
' sample_counter.
Imports Tao.OpenGl
Imports Tao.FreeGlut
Imports Tao.Platform
Partial Public Class Form1
    Inherits System.Windows.Forms.Form

#Region "drawing"

 
    ''' <summary>
    ''' Draws vertical tick lines with arrow markers and labels along the top of the view;
    ''' update_value is not read. Ticks are placed every step_gl GL units from the tick nearest the
    ''' left side of the visible window, and the loop stops once a tick passes the right edge of the
    ''' picture box or the end of the data.
    ''' </summary>
    Public Sub draw_timeline(ByVal update_value As Boolean)
        Dim current As Single
        Dim current_freq As Single
        Dim cur_delta_t As Single
        Dim cur_delta_freq As Single
        Dim freq_step As Single
        Dim font As IntPtr
        Dim str As gl_text
        Dim part As Long
        Dim time_valid As Boolean
        Dim freq_valid As Boolean
        Dim scale As Single
        Dim found_across As Boolean
        Dim precision As Integer
        scale = glg_scale(True)
        time_valid = False
        found_across = False
        Dim fixed_offset As Double
        ' GL offset of the last sample, used as the upper bound of the tick loop so no tick is
        ' drawn past the end of the data.
        fixed_offset = glc_samples_to_gloffset(n_samples_v2)
        Dim start_sample As Integer
        ' Looks one full picture-box width to the left of the origin so ticks just off screen
        ' still provide the label reference, then clamps negative samples to 0.
        start_sample = glc_pixel_to_sample(-form_main.PictureBox1.Width, True)
        If start_sample < 1 Then
            start_sample = 0
        End If

        Dim stop_sample As Integer
        stop_sample = glc_pixel_to_sample(form_main.PictureBox1.Width, True)
        ' Nothing is drawn until sampling has finished.
        If sampling_done = False Then
            Return
        End If
        Dim zoom_level_id As Integer
        ' Uses the level whose scale_max is at or below the current scale while the next level's
        ' scale_max is above it, so levels are expected in ascending scale_max order. If no pair
        ' matches, the loop ends on the second-to-last level.
        If grid_zoom_levels.Count() = 1 Then
            zoom_level_id = 0
        Else
            For level As Integer = 0 To grid_zoom_levels.Count() - 2
                zoom_level_id = level
                If scale >= grid_zoom_levels(zoom_level_id).scale_max And scale < grid_zoom_levels(zoom_level_id + 1).scale_max Then
                    Exit For
                End If
            Next
        End If

        ' Here, we know what is the zoom level we will use to draw the line
        Dim i, j As Integer
        Dim neg_offset As Single
        Dim pos_offset As Single
        Dim delta_x As Single
        Dim delta_x2 As Single
        Dim zero_gl As Single
        Dim prev_gl As Single
        Dim step_gl As Single
        Dim t_istart As Double
        Dim t_iend As Double
        i = 0
        Gl.glLineWidth(1)
        ' Arrow and label offsets are given in pixels and converted to GL units so the markers
        ' keep the same on-screen size at any zoom.
        neg_offset = glc_pixel_to_gloffset(3, True)
        delta_x = glc_pixel_to_gloffset(11, True)
        pos_offset = glc_pixel_to_gloffset(5, True)
        delta_x2 = glc_pixel_to_gloffset(12, True)
        t_istart = (256.62 - (546 - form_main.PictureBox1.Height)) * 2 / form_main.PictureBox1.Height
        t_iend = 491.4 / form_main.PictureBox1.Height
        ' In FFT mode the tick spacing is rescaled so each tick lands on a value returned by
        ' get_nearest_can_freq. freq_step is the frequency per tick, and step_gl is scaled by
        ' freq_step / t_step. In time mode freq_step stays 0, so current_freq is 0.
        If ts_fft.Checked Then
            If fft_step = 0 Then
                Exit Sub
            End If
            Dim can_freq As Object
            step_gl = grid_zoom_levels(zoom_level_id).offset_step
            'find closest freq that can be used for drawing and its gloffset step
            can_freq = grid_zoom_levels(zoom_level_id).t_step * fft_step / sample_period_ms
            can_freq = get_nearest_can_freq(can_freq)
            freq_step = can_freq * sample_period_ms / fft_step
            step_gl = grid_zoom_levels(zoom_level_id).offset_step * freq_step / grid_zoom_levels(zoom_level_id).t_step
        Else
            step_gl = grid_zoom_levels(zoom_level_id).offset_step
        End If
        ' CInt rounds to the nearest integer, so zero_gl is the grid line nearest to start_sample
        ' and j is its tick index, which keeps labels aligned to absolute multiples of the step.
        zero_gl = CInt(glc_samples_to_gloffset(start_sample) / step_gl) * step_gl
        j = CInt(glc_samples_to_gloffset(start_sample) / step_gl)
        For prev_gl = zero_gl To fixed_offset Step step_gl
            Dim pos_pixels As Integer
            ' Screen x of the tick, combining the view's pixel offset with the tick's GL position.
            pos_pixels = glg_pixel_offset(True) + glc_gloffset_to_pixel(prev_gl, True)

            If pos_pixels > form_main.PictureBox1.Width Then

                Exit For
            End If

            ' If computing the tick values throws, current falls back to 1 and drawing continues.
            Try
                current_freq = (j + i) * freq_step
                current = (j + i) * grid_zoom_levels(zoom_level_id).t_step
            Catch ex As Exception
                current = 1

            End Try
            ' A tick is major when current is a multiple of 10 * t_step, which is every tenth tick
            ' index. Example with t_step = 0.5: current = 5 gives 5000 mod 5000 = 0 (major), and
            ' current = 2.5 gives 2500 mod 5000 = 2500 (minor).
            Math.DivRem(CLng(current * 1000), CLng(10000 * grid_zoom_levels(zoom_level_id).t_step), part)
            If part = 0 Then
                If pos_pixels > 0 Then
                ' Major tick is a tall line from the bottom (-1) to about 12.5 pixels below the
                ' top. The bottom vertex uses the background color and the top vertex the cursor
                ' color. A right-pointing triangle is drawn beside it, and only when the tick is
                ' right of pixel 0.
                Gl.glBegin(Gl.GL_LINES)
                Gl.glColor3f(setting_c_bg(current_profile).R / 255.0, setting_c_bg(current_profile).G / 255.0, setting_c_bg(current_profile).B / 255.0)
                Gl.glVertex2f(prev_gl, -1)
                Gl.glColor3f(setting_c_cur(current_profile).R / 255.0, setting_c_cur(current_profile).G / 255.0, setting_c_cur(current_profile).B / 255.0)
                Gl.glVertex2f(prev_gl, 1 - 25.0 / form_main.PictureBox1.Height)
                Gl.glEnd()
                'Arrow
                Gl.glBegin(Gl.GL_TRIANGLES)
                Gl.glColor3f(setting_c_cur(current_profile).R / 255.0, setting_c_cur(current_profile).G / 255.0, setting_c_cur(current_profile).B / 255.0)
                Gl.glVertex2f(prev_gl - pos_offset, 1 - 35.0 / form_main.PictureBox1.Height)
                Gl.glVertex2f(prev_gl - pos_offset, 1 - 5.0 / form_main.PictureBox1.Height)
                Gl.glVertex2f(prev_gl - pos_offset + delta_x, 1 - 20.0 / form_main.PictureBox1.Height)
                Gl.glEnd()
                End If
                font = Glut.GLUT_BITMAP_HELVETICA_18
                If ts_fft.Checked Then
                    Gl.glColor3f(setting_c_fft(current_profile).R / 255.0, setting_c_fft(current_profile).G / 255.0, setting_c_fft(current_profile).B / 255.0)
                    str = get_formated_freq(current_freq, "#,#.", True, grid_zoom_levels(zoom_level_id).t_step, scale)
                Else
                    Gl.glColor3f(setting_c_cur(current_profile).R / 255.0, setting_c_cur(current_profile).G / 255.0, setting_c_cur(current_profile).B / 255.0)
                    str = get_formated_time(current, "#,#.", True, grid_zoom_levels(zoom_level_id).t_step, scale)
                End If
                ' The absolute label sits just right of the arrow. Its value becomes the reference
                ' (cur_delta_t / cur_delta_freq) for the relative labels of the following minor
                ' ticks.
                DrawFlatText(str.text, 0, 0, prev_gl - pos_offset + delta_x2, 1 - 30.0 / form_main.PictureBox1.Height, font)
                cur_delta_t = current
                cur_delta_freq = current_freq
                found_across = True
            Else
                ' Minor ticks before the first major tick on screen have no reference yet, so the
                ' reference is found by stepping back one t_step at a time until the modulo test
                ' passes. Example with t_step = 0.5 and current = 3.5: it steps 3.0, 2.5, … down
                ' to 0.0.
                If found_across = False Then
                    'we need to find the closest one that can be displayed across
                    cur_delta_t = current
                    While (part <> 0)
                        cur_delta_t = cur_delta_t - grid_zoom_levels(zoom_level_id).t_step
                        Math.DivRem(CLng(cur_delta_t * 1000), CLng(10000 * grid_zoom_levels(zoom_level_id).t_step), part)
                    End While
                    ' Converts the time reference into the matching frequency by the same ratio
                    ' freq_step / t_step used for the tick spacing.
                    cur_delta_freq = cur_delta_t * freq_step / grid_zoom_levels(zoom_level_id).t_step
                    found_across = True
                End If
                If pos_pixels > 0 Then
                    ' Minor tick is a shorter line, ending about 32 pixels below the top, with a
                    ' small downward triangle at its upper end.
                    Gl.glBegin(Gl.GL_LINES)
                    Gl.glColor3f(setting_c_bg(current_profile).R / 255.0, setting_c_bg(current_profile).G / 255.0, setting_c_bg(current_profile).B / 255.0)
                    Gl.glVertex2f(prev_gl, -1)
                    Gl.glColor3f(setting_c_grid(current_profile).R / 255.0, setting_c_grid(current_profile).G / 255.0, setting_c_grid(current_profile).B / 255.0)
                    Gl.glVertex2f(prev_gl, 1 - 65.0 / form_main.PictureBox1.Height)
                    Gl.glEnd()
                    'Arrow
                    Gl.glBegin(Gl.GL_TRIANGLES)
                    Gl.glColor3f(setting_c_cur(current_profile).R / 255.0, setting_c_cur(current_profile).G / 255.0, setting_c_cur(current_profile).B / 255.0)
                    Gl.glVertex2f(prev_gl - neg_offset, 1 - 65.0 / form_main.PictureBox1.Height)
                    Gl.glVertex2f(prev_gl + neg_offset, 1 - 65.0 / form_main.PictureBox1.Height)
                    Gl.glVertex2f(prev_gl, 1 - 71.0 / form_main.PictureBox1.Height)
                    Gl.glEnd()
                End If
                font = Glut.GLUT_BITMAP_HELVETICA_10
                If ts_fft.Checked Then

                    Gl.glColor3f(setting_c_fft(current_profile).R / 255.0, setting_c_fft(current_profile).G / 255.0, setting_c_fft(current_profile).B / 255.0)
                    str = get_formated_freq(current_freq - cur_delta_freq, "0", False, 0, scale)
                Else
                    Gl.glColor3f(setting_c_cur(current_profile).R / 255.0, setting_c_cur(current_profile).G / 255.0, setting_c_cur(current_profile).B / 255.0)
                    str = get_formated_time(current - cur_delta_t, "0", False, 0, scale)
                End If
                ' The label width is measured in pixels with the GLUT bitmap font and converted to
                ' GL units so the "+" label can be centered on the tick.
                str.length = glc_pixel_to_gloffset(Glut.glutBitmapLength(font, str.text), True)
                DrawFlatText("+" + str.text, 0, 0, prev_gl - str.length / 2, 1 - 55.0 / form_main.PictureBox1.Height, font)
            End If
            i = i + 1
        Next

    End Sub

    ''' <summary>
    ''' dest 1 draws source as the comparison overlay, shifted by comp_offset and a few pixels. dest
    ''' 2 plots source values directly, stepping between dft_hotspot_indexes. Any other value draws
    ''' normal channel edges. Each visible channel gets its own glBegin(GL_LINES) / glEnd pair.
    ''' </summary>
    Public Sub draw_waveforms(ByVal source(,) As Integer, ByVal dest As Integer)
        '1= draw in compare AND cursors
        '2= compute mathsfunction and draw them
        'dest=0 overlays the comparison data

        Dim cur_left As System.Drawing.PointF
        Dim cur_right As System.Drawing.PointF
        Dim FlipH As Single
        Dim FlipV As Single
        Dim cur_trans_x As Single
        Dim cur_trans_y As Single
        Dim test1 As Integer
        test1 = 0
        ' Pixel-to-GL factors: the GL range of 2 units spans the picture box, so 1 pixel = 2 /
        ' Width horizontally and 2 / Height vertically. cur_trans_y = -1 moves pixel row 0 to the
        ' bottom edge.
        FlipH = 2 / form_main.PictureBox1.Width
        FlipV = 2 / (form_main.PictureBox1.Height)
        cur_trans_x = 0
        cur_trans_y = -1
        ' The matrix pushed here is popped at the end of the method. The extra 4 * FlipV lifts the
        ' overlay 4 pixels, and cur_trans_x shifts it 2 pixels.
        If dest = 1 Then
            Gl.glPushMatrix()
            Gl.glTranslatef(comp_offset, 0, 0)
            cur_trans_y = cur_trans_y + 4 * FlipV
            cur_trans_x = glc_pixel_to_gloffset(2, True)
        End If

        Dim first_sample As Integer
        first_sample = glc_pixel_to_sample(0, True)
        Dim stop_sample As Integer
        stop_sample = glc_pixel_to_sample(form_main.PictureBox1.Width, True)
        Dim scaleX As Single
        Dim scaleY As Single
        scaleX = 1
        scaleY = glg_scale(True)
        Dim fakescaleX As Single
        Dim fakescaleY As Single
        ' Horizontal positions use a fixed 4 pixel units per sample. fakescaleY, which is 4 × the
        ' zoom scale, decides whether transitions are too dense to draw one by one.
        fakescaleX = scaleX * 4
        fakescaleY = scaleY * 4
        Dim current_sample As Integer
        Dim temp As Integer

        ' Drawing starts at the first sample reported by start_sample(), clamped to 0 so the
        ' source array is never read at a negative index.
        temp = start_sample()
        If temp < 0 Then temp = 0
        For i = 0 To n_channels - 1
            If ch_hidden(i).Checked = True Then
                'do not draw on screen if channel is hidden
                Continue For
            End If
            If sampling_done = False Then
                Exit For
            End If
            Gl.glLineWidth(line_width(current_profile))
            Gl.glBegin(Gl.GL_LINES)
            If dest = 1 Then
                Gl.glColor3f(setting_c_comp(current_profile).R / 255.0, setting_c_comp(current_profile).G / 255.0, setting_c_comp(current_profile).B / 255.0)
            Else
                Gl.glColor3f(setting_c_ch(i, current_profile).R / 255.0, setting_c_ch(i, current_profile).G / 255.0, setting_c_ch(i, current_profile).B / 255.0)
            End If
            Dim last_state As Integer
            ' last_state holds the channel's value before the next transition, so an edge is any
            ' sample whose value differs from it.
            last_state = source(i, temp)
            Dim prev_sample As Integer
            Dim next_sample As Integer
            Dim delta_sample As Integer
            Dim c As Integer
            current_sample = temp
            prev_sample = temp
            Dim temp_sample As Single
            Dim step_size As Integer
            step_size = 1
            Dim last_sample As Integer
            last_sample = current_sample
            Dim cur_hs_index As Integer
            cur_hs_index = 0
            Dim waiting_for_high As Boolean
            waiting_for_high = False
            Dim processing As Boolean
            processing = False
            Do
                sample_counter = current_sample
                ' Advances cur_hs_index to the first hotspot index not below the current sample. A
                ' 0 entry after position 0 is treated as the end of the list and stops the search.
                While sample_counter > dft_hotspot_indexes(i, cur_hs_index)
                    If dft_hotspot_indexes(i, cur_hs_index) = 0 And cur_hs_index <> 0 Then
                        Exit While
                    End If
                    cur_hs_index += 1
                End While

                ' sample_counter is capped at 400000.
                If sample_counter > 400000 Then
                    sample_counter = 400000
                End If

                ' Scans at most one screen's worth of samples for the next change of value. If
                ' none is found the loop ends, and only the trailing horizontal segment after the
                ' loop is drawn.
                If dest <> 2 Then
                    For c = sample_counter To sample_counter + samples_per_screen()
                        If c >= 0 And c < n_samples_v2 Then

                            If last_state <> source(i, c) Then
                                sample_counter = c

                                GoTo edge_found
                            End If
                        End If


                    Next c
                    Exit Do
                End If
edge_found:
                current_sample = sample_counter
                prev_sample = current_sample
                Dim min_pix_samples As Integer
                ' Minimum sample gap, in pixels before scaling, used as the stride when merging
                ' dense transitions: 5 for dest 2 and 2 otherwise.
                If dest = 2 Then
                    min_pix_samples = 5
                Else
                    min_pix_samples = 2
                End If

                'check if we need to merge hotspots because they are too dense.
                If fakescaleY < 1 Then
                    If dest <> 2 Then
                        'draw  waveform with hotposts merged because they are too dense
                        For cur_hotspot As Integer = sample_counter To n_samples_v2 Step (min_pix_samples / fakescaleY)
                            For temp_i As Integer = cur_hotspot To cur_hotspot + (step_size / fakescaleY)
                                If source(i, temp_i) <> source(i, temp_i + 1) Then
                                    cur_hotspot = temp_i
                                    GoTo next_hotspot
                                End If
                            Next
                            current_sample = cur_hotspot + (step_size / fakescaleY)
                            GoTo hotspots_done
next_hotspot:
                        Next
                        current_sample = n_samples_v2
hotspots_done:
                    ElseIf waiting_for_high = False Then
                        'skip half cycle depending on value

                        If dft_hotspot_indexes(i, cur_hs_index) = 0 And cur_hs_index > 0 Then
                            ' Past the last hotspot, the dest 2 path simply advances by step_size
                            ' / scaleY samples.
                            current_sample = sample_counter + (step_size / scaleY)
                        Else
                            delta_sample = (step_size / scaleY)
                            ' The advance is cut short at the next hotspot. The code then jumps to
                            ' it and sets waiting_for_high, which stops further skipping until the
                            ' signal has risen and fallen again.
                            If sample_counter + delta_sample < dft_hotspot_indexes(i, cur_hs_index) Then
                                current_sample = sample_counter + delta_sample
                            Else
                                current_sample = dft_hotspot_indexes(i, cur_hs_index)
                                cur_hs_index += 1
                                waiting_for_high = True
                                processing = False
                            End If
                        End If
                    End If
                End If
                If dest = 2 Then
                    'this is the fft. If the signal goes under 10% of the amplitude, we should not comput fft, since it will take a look and the result will be the same as for the hotspot.
                    If source(i, current_sample) < CInt(channel_height * fft_hotspot_theshold) And processing = True Then
                        waiting_for_high = False
                    End If
                    If source(i, current_sample) > CInt(channel_height * 0.5) Then
                        processing = True
                    End If
                End If
                temp_sample = (current_sample - prev_sample) * fakescaleY

                ' A merged run wider than 3 pixels is drawn as the level line plus a filled
                ' rectangle spanning the channel height over the merged samples.
                If (current_sample - prev_sample) * fakescaleY > 3 And dest <> 2 Then
                    cur_left.X = left_margin + last_sample * fakescaleX
                    cur_left.Y = line_base(i) + channel_height * source(i, last_sample)
                    cur_right.X = left_margin + current_sample * fakescaleX
                    cur_right.Y = line_base(i) + channel_height * source(i, last_sample)
                    cur_left.X = cur_left.X * FlipH + cur_trans_x
                    cur_left.Y = cur_left.Y * FlipV + cur_trans_y
                    cur_right.X = cur_right.X * FlipH + cur_trans_x
                    cur_right.Y = cur_right.Y * FlipV + cur_trans_y
                    Gl.glVertex2f(cur_left.X, cur_left.Y)
                    Gl.glVertex2f(cur_right.X, cur_right.Y)
                    test1 = test1 + 1
                    ' glRectf is not allowed between glBegin and glEnd, so the line batch is
                    ' closed here and reopened after the rectangle.
                    Gl.glEnd()
                    'zone between each channel
                    cur_left.X = left_margin + prev_sample * fakescaleX
                    cur_right.X = cur_left.X + (current_sample - prev_sample) * fakescaleX
                    cur_left.Y = line_base(i)
                    cur_right.Y = line_base(i) + channel_height
                    cur_left.X = cur_left.X * FlipH + cur_trans_x
                    cur_left.Y = cur_left.Y * FlipV + cur_trans_y
                    cur_right.X = cur_right.X * FlipH + cur_trans_x
                    cur_right.Y = cur_right.Y * FlipV + cur_trans_y
                    test1 = test1 + 1
                    Gl.glRectf(cur_left.X, cur_left.Y, cur_right.X, cur_right.Y)
                    Gl.glBegin(Gl.GL_LINES)
                Else
                    cur_left.X = left_margin + last_sample * fakescaleX
                    cur_right.X = left_margin + current_sample * fakescaleX
                    If dest = 2 Then
                        ' dest 2 values are added to line_base directly, without scaling by
                        ' channel_height. Digital levels instead draw both ends at the level of
                        ' last_sample, giving a flat segment up to the edge.
                        cur_left.Y = line_base(i) + source(i, last_sample)
                        cur_right.Y = line_base(i) + source(i, current_sample)
                    Else
                        cur_left.Y = line_base(i) + channel_height * source(i, last_sample)
                        cur_right.Y = line_base(i) + channel_height * source(i, last_sample)
                    End If
                    cur_left.X = cur_left.X * FlipH + cur_trans_x
                    cur_left.Y = cur_left.Y * FlipV + cur_trans_y
                    cur_right.X = cur_right.X * FlipH + cur_trans_x
                    cur_right.Y = cur_right.Y * FlipV + cur_trans_y
                    'next module will draw a line between those 2 points.
                    Gl.glVertex2f(cur_left.X, cur_left.Y)
                    Gl.glVertex2f(cur_right.X, cur_right.Y)
                    test1 = test1 + 1

                    If dest <> 2 Then
                        ' Draw half cycle here, up or below
                        cur_left.X = left_margin + current_sample * fakescaleX
                        cur_left.Y = line_base(i)
                        cur_right.X = left_margin + current_sample * fakescaleX
                        cur_right.Y = line_base(i) + channel_height
                        cur_left.X = cur_left.X * FlipH + cur_trans_x
                        cur_left.Y = cur_left.Y * FlipV + cur_trans_y
                        cur_right.X = cur_right.X * FlipH + cur_trans_x
                        cur_right.Y = cur_right.Y * FlipV + cur_trans_y
                        Gl.glVertex2f(cur_left.X, cur_left.Y)
                        Gl.glVertex2f(cur_right.X, cur_right.Y)
                        test1 = test1 + 1
                    End If

                End If
                last_sample = current_sample
                ' The new state is read at sample_counter, the edge found by the scan, so the next
                ' scan looks for the change after it.
                last_state = source(i, sample_counter)
                current_sample = current_sample + 1

                ' Stops at the end of the data or at the last visible sample, whichever comes
                ' first.
                If current_sample > n_samples_v2 Or current_sample > stop_sample Then
                    Exit Do
                End If
            Loop
            ' Closing segment from the last drawn point to the end of the data at the final level.
            ' Coordinates are rounded with CInt before conversion.
            cur_left.X = left_margin + CInt(last_sample * fakescaleX)
            cur_right.X = left_margin + CInt(n_samples_v2 * fakescaleX)
            If dest <> 2 Then
                cur_left.Y = CInt(line_base(i) + channel_height * source(i, last_sample))
                cur_right.Y = CInt(line_base(i) + channel_height * source(i, last_sample))
            Else
                cur_left.Y = CInt(line_base(i) + source(i, last_sample))
                cur_right.Y = CInt(line_base(i) + source(i, last_sample))
            End If
            cur_left.X = cur_left.X * FlipH + cur_trans_x
            cur_left.Y = cur_left.Y * FlipV + cur_trans_y
            cur_right.X = cur_right.X * FlipH + cur_trans_x
            cur_right.Y = cur_right.Y * FlipV + cur_trans_y
            Gl.glVertex2f(cur_left.X, cur_left.Y)
            Gl.glVertex2f(cur_right.X, cur_right.Y)
            Gl.glEnd()
        Next
        ' Matches the glPushMatrix done for the overlay at the start.
        If dest = 1 Then
            Gl.glPopMatrix()
        End If
    End Sub

    ''' <summary>
    ''' Draws channels by calling precompiled GL display lists. For each channel it picks a zoom
    ''' level, then calls the list of every zone that overlaps the window from one screen width left
    ''' of the origin to one screen width right.
    ''' </summary>
    Public Sub draw_waveforms_old()

        Dim start_sample As Integer
        Dim stop_sample As Integer
        start_sample = glc_pixel_to_sample(-form_main.PictureBox1.Width, True)
        stop_sample = glc_pixel_to_sample(form_main.PictureBox1.Width, True)
        Dim good_z_l As Integer
        For i = 0 To n_channels - 1
            If channel_drawing(i).zoom_level Is Nothing Then
                Continue For
            End If
            good_z_l = 0

            ' Takes the first level j where the current scale is at least level j+1's used_scale,
            ' or the last level otherwise. Example with used_scale values [4, 2, 1]: scale 3 gives
            ' level 0, scale 1.5 gives level 1, and scale 0.5 gives level 2.
            For j = 0 To channel_drawing(i).zoom_level.Count() - 1
                If j = channel_drawing(i).zoom_level.Count() - 1 Then
                    good_z_l = j
                    Exit For
                ElseIf glg_scale(True) >= channel_drawing(i).zoom_level(j + 1).used_scale Then
                    good_z_l = j
                    Exit For
                End If
            Next
            ' Builds a text record of which zone lists were called for this channel, alongside the
            ' chosen level in used_gl_list_zoom_level.
            test_gl_list_decription(i) = "lists used for ch:" + i.ToString + "="

            used_gl_list_zoom_level(i) = good_z_l
            For k = 0 To channel_drawing(i).zoom_level(good_z_l).zone.Count() - 1

                ' A zone is drawn if it starts inside the window, ends inside it, or covers the
                ' whole window. And binds tighter than Or, so the last pair is tested together.
                If (((channel_drawing(i).zoom_level(good_z_l).zone(k).start_sample >= start_sample) And (channel_drawing(i).zoom_level(good_z_l).zone(k).start_sample < stop_sample)) Or _
                    ((channel_drawing(i).zoom_level(good_z_l).zone(k).stop_sample >= start_sample) And (channel_drawing(i).zoom_level(good_z_l).zone(k).stop_sample < stop_sample)) Or _
                     (channel_drawing(i).zoom_level(good_z_l).zone(k).start_sample < start_sample) And (channel_drawing(i).zoom_level(good_z_l).zone(k).stop_sample > stop_sample)) Then

                    test_gl_list_decription(i) = test_gl_list_decription(i) + k.ToString + ","

                    Dim list_id As Integer
                    list_id = channel_drawing(i).zoom_level(good_z_l).zone(k).draw_id
                    Gl.glCallList(list_id)
                End If

            Next
        Next

    End Sub
#End Region
End Class
