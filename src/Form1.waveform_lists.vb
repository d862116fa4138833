' Builds the OpenGL geometry for the waveform view and formats the time and frequency labels for
' its axes. build_waveform_gl_lists is the entry point: once sampling is done it sets the zoom
' limits and lays out the visible channels with calculate_channels_y_positions, which then
' rescales the spectrum bars through update_fft_size. It then compiles the faded channel
' backgrounds into one display list and places the decoder boxes. build_channel_gl_lists compiles
' each channel's trace into display lists, one set per zoom level and split into zones. Pixel
' positions become GL units by multiplying by 2 over the picture box width or height and adding -1
' to y, so line_base and channel_height must be set before any geometry that reads them is built.
Imports Tao.OpenGl

Partial Public Class Form1
    Inherits System.Windows.Forms.Form




    ''' <summary>
    ''' Converts each decoded byte of one decoder into a GL rectangle on its channel and records the
    ''' widest box in largest_box_gl, which this method only ever raises.
    ''' </summary>
    Sub calculate_decoders_boxes(ByVal active_dec As Integer)
        Dim h2 As Single, i As Integer, nxt As Boolean, ch As Integer, delta_y As Single, delta_x As Single, voffset As Single
        ' The box is half a channel tall, but never shorter than 25 pixels.
        h2 = channel_height / 2
        If h2 < 25 Then h2 = 25

        nxt = True
        i = 0
        ' A quarter of the channel height, converted to GL units, lifts every box above the line
        ' base.
        voffset = channel_height / 4 * 2 / form_main.PictureBox1.Height
        delta_x = glc_pixel_to_gloffset(0, True)
        While nxt
            ' The byte list has no count; an entry whose start and stop samples are equal ends the
            ' walk.
            If active_decoders(active_dec).std_bytes(i).start_sample = active_decoders(active_dec).std_bytes(i).stop_sample Then
                nxt = False
                Exit While
            End If

            ch = active_decoders(active_dec).std_bytes(i).ch
            ' Example: height 600, line_base 350, channel_height 138 gives voffset 0.115, gly1
            ' about 0.282 and gly2 about 0.512.
            active_decoders(active_dec).std_bytes(i).gly1 = CSng(line_base(ch) * 2 / form_main.PictureBox1.Height - 1 + voffset)
            active_decoders(active_dec).std_bytes(i).gly2 = CSng((line_base(ch) + h2) * 2 / form_main.PictureBox1.Height - 1 + voffset)
            active_decoders(active_dec).std_bytes(i).glx1 = glc_sample_to_gloffset(active_decoders(active_dec).std_bytes(i).start_sample)
            active_decoders(active_dec).std_bytes(i).glx2 = glc_sample_to_gloffset(active_decoders(active_dec).std_bytes(i).stop_sample)
            ' The margin is trimmed from both sides only when the box is wider than both margins
            ' together, so glx1 never passes glx2.
            If active_decoders(active_dec).std_bytes(i).glx2 - active_decoders(active_dec).std_bytes(i).glx1 > (2 * delta_x) Then
                active_decoders(active_dec).std_bytes(i).glx1 += delta_x
                active_decoders(active_dec).std_bytes(i).glx2 -= delta_x
            End If

            If active_decoders(active_dec).std_bytes(i).glx2 - active_decoders(active_dec).std_bytes(i).glx1 > active_decoders(active_dec).largest_box_gl Then
                active_decoders(active_dec).largest_box_gl = active_decoders(active_dec).std_bytes(i).glx2 - active_decoders(active_dec).std_bytes(i).glx1
            End If
            i += 1
        End While


    End Sub
    ''' <summary>
    ''' Emits one translucent rectangle covering the band of channel j across the whole recording.
    ''' It must be called while a display list is being compiled.
    ''' </summary>
    Sub build_channel_faded_background(j As Integer)
        Dim LefUp As PointF, RightDown As PointF, i As Integer
        Dim line_left_space As Integer = 0


        Dim gl_x_unit As Single

        Dim gl_y_unit As Single
        Dim gl_x_offset As Single
        Dim gl_y_offset As Single
        gl_x_unit = 2 / form_main.PictureBox1.Width
        gl_y_unit = 2 / form_main.PictureBox1.Height
        gl_x_offset = 0  ' data sample index offset
        gl_y_offset = -1   ' -1 is base on screen
        ' Four pixels per sample, the same spacing used for the trace lines, so the background
        ' spans the same width as the trace.
        Dim pixel_unit As Single = 4               '' max zoom level: 1 sample per pixel
        Dim tmp As Single

        ' Alpha is 20/255 so the band is only a faint tint; for any j outside 0 to 3 the previous
        ' GL color is kept.
        If j = 0 Then Gl.glColor4f(setting_c_ch(0, current_profile).R / 255, setting_c_ch(0, current_profile).G / 255, setting_c_ch(0, current_profile).B / 255, 20 / 255)
        If j = 1 Then Gl.glColor4f(setting_c_ch(1, current_profile).R / 255, setting_c_ch(1, current_profile).G / 255, setting_c_ch(1, current_profile).B / 255, 20 / 255)
        If j = 2 Then Gl.glColor4f(setting_c_ch(2, current_profile).R / 255, setting_c_ch(2, current_profile).G / 255, setting_c_ch(2, current_profile).B / 255, 20 / 255)
        If j = 3 Then Gl.glColor4f(setting_c_ch(3, current_profile).R / 255, setting_c_ch(3, current_profile).G / 255, setting_c_ch(3, current_profile).B / 255, 20 / 255)
        LefUp.X = 0
        LefUp.Y = CSng(line_base(j))
        RightDown.X = n_samples_v2 * pixel_unit
        RightDown.Y = CSng(line_base(j) + channel_height)
        ' The x offset is 0, so the rectangle starts at GL x 0 and not at the left edge -1.
        LefUp.X *= gl_x_unit
        LefUp.X += gl_x_offset
        LefUp.Y *= gl_y_unit
        LefUp.Y += gl_y_offset
        RightDown.X *= gl_x_unit
        RightDown.X += gl_x_offset
        RightDown.Y *= gl_y_unit
        RightDown.Y += gl_y_offset
        Gl.glRectf(LefUp.X, LefUp.Y, RightDown.X, RightDown.Y)
    End Sub

    ''' <summary>
    ''' Compiles the trace of channel j as display lists for a series of zoom levels. Each level
    ''' holds zones of at most about MAX_VERTICES_PER_ZONE vertices, each zone knowing its own
    ''' sample range.
    ''' </summary>
    Sub build_channel_gl_lists(ByVal j As Integer, ByVal start_sample As Integer, ByVal stop_sample As Integer)
        Dim gl_tmp_drawlist As Integer
        Dim gl_x_offset As Single, gl_y_offset As Single, gl_x_unit As Single, gl_y_unit As Single, line_left_space As Integer = 0


        gl_x_unit = 2 / form_main.PictureBox1.Width
        gl_y_unit = 2 / form_main.PictureBox1.Height
        gl_x_offset = 0  ' data sample index offset
        gl_y_offset = -1   ' -1 is base on screen
        Dim scale As Single = 1
        Dim pixel_unit As Single = 1
        Dim tmp As Single
        tmp = pixel_unit * 4
        Dim line_end As Integer

        Dim sample_counter_local As Integer
        line_end = 0
        Dim LefUp As PointF, RightDown As PointF, sample_counter_local2 As Integer, last_sample As Integer

        Dim level_index As Integer = 0
        pixel_unit = 1      '' max zoom level: 1 sample per pixel
        scale = 1

        Dim zone_vertex_counter As Integer
        Dim tmp_scale As Single
        ' One pass per zoom level; scale runs 1, 0.2, 0.04 and so on, and the loop leaves after
        ' the level built with scale 0.000064, giving seven levels.
        While 1

            zone_counter = 0

            zone_vertex_counter = 0

            tmp_scale = scale * 4                                   ''  Same Equation as in waveform_zoom_level() Keep it consistent
            ' ReDim Preserve grows the arrays for the new level and its first zone, keeping the
            ' levels already built.
            ReDim Preserve channel_drawing(j).zoom_level(level_index)
            ReDim Preserve channel_drawing(j).zoom_level(level_index).zone(zone_counter)
            gl_tmp_drawlist = Gl.glGenLists(1)
            channel_drawing(j).zoom_level(level_index).zone(zone_counter).draw_id = gl_tmp_drawlist
            channel_drawing(j).zoom_level(level_index).zone(zone_counter).start_sample = 0
            ' Each new zone claims everything up to the end; the value is cut back when the zone
            ' is split.
            channel_drawing(j).zoom_level(level_index).zone(zone_counter).stop_sample = n_samples_v2
            channel_drawing(j).zoom_level(level_index).used_scale = scale
            Gl.glNewList(gl_tmp_drawlist, Gl.GL_COMPILE)
            Gl.glLineWidth(1)

            ' The line width must be set before glBegin, because it cannot be changed between
            ' glBegin and glEnd.
            Gl.glLineWidth(line_width(current_profile))

            Gl.glBegin(Gl.GL_LINES)
            If j = 0 Then Gl.glColor3f(setting_c_ch(0, current_profile).R / 255, setting_c_ch(0, current_profile).G / 255, setting_c_ch(0, current_profile).B / 255)
            If j = 1 Then Gl.glColor3f(setting_c_ch(1, current_profile).R / 255, setting_c_ch(1, current_profile).G / 255, setting_c_ch(1, current_profile).B / 255)
            If j = 2 Then Gl.glColor3f(setting_c_ch(2, current_profile).R / 255, setting_c_ch(2, current_profile).G / 255, setting_c_ch(2, current_profile).B / 255)
            If j = 3 Then Gl.glColor3f(setting_c_ch(3, current_profile).R / 255, setting_c_ch(3, current_profile).G / 255, setting_c_ch(3, current_profile).B / 255)

            Dim last_value As Integer = plot(j, start_sample)
            line_end = start_sample
            last_sample = start_sample + 0
            sample_counter_local = 0 + start_sample
            sample_counter_local2 = 1

            While 1
                ' sample_counter and zone_counter are form-level fields, not locals, so they keep
                ' their last values after this method returns.
                sample_counter = last_sample
                ' Splitting closes the current list and opens a new one at the current sample, so
                ' that sample becomes the stop of the old zone and the start of the new one.
                If zone_vertex_counter > MAX_VERTICES_PER_ZONE Then
                    zone_vertex_counter = 0
                    Gl.glEnd()
                    Gl.glEndList()
                    zone_counter += 1
                    ReDim Preserve channel_drawing(j).zoom_level(level_index).zone(zone_counter)
                    gl_tmp_drawlist = Gl.glGenLists(1)
                    channel_drawing(j).zoom_level(level_index).zone(zone_counter).draw_id = gl_tmp_drawlist
                    channel_drawing(j).zoom_level(level_index).zone(zone_counter - 1).stop_sample = sample_counter
                    channel_drawing(j).zoom_level(level_index).zone(zone_counter).start_sample = sample_counter
                    channel_drawing(j).zoom_level(level_index).zone(zone_counter).stop_sample = n_samples_v2
                    Gl.glNewList(gl_tmp_drawlist, Gl.GL_COMPILE)
                    Gl.glLineWidth(line_width(current_profile))
                    Gl.glBegin(Gl.GL_LINES)
                    If j = 0 Then Gl.glColor3f(setting_c_ch(0, current_profile).R / 255, setting_c_ch(0, current_profile).G / 255, setting_c_ch(0, current_profile).B / 255)
                    If j = 1 Then Gl.glColor3f(setting_c_ch(1, current_profile).R / 255, setting_c_ch(1, current_profile).G / 255, setting_c_ch(1, current_profile).B / 255)
                    If j = 2 Then Gl.glColor3f(setting_c_ch(2, current_profile).R / 255, setting_c_ch(2, current_profile).G / 255, setting_c_ch(2, current_profile).B / 255)
                    If j = 3 Then Gl.glColor3f(setting_c_ch(3, current_profile).R / 255, setting_c_ch(3, current_profile).G / 255, setting_c_ch(3, current_profile).B / 255)
                End If

                ' The scan start is capped at 400000 samples.
                If sample_counter > 400000 Then sample_counter = 400000

                Dim scan_index As Integer
                ' Searches forward for the next sample whose value differs from last_value; if the
                ' scan runs past n_samples_v2 without one, the trace has no more edges.
                For scan_index = sample_counter To n_samples_v2
                    If last_value <> plot(j, scan_index) Then
                        sample_counter = scan_index
                        Exit For
                    End If
                Next
                If scan_index > n_samples_v2 Then Exit While

                last_sample = sample_counter
                line_end = last_sample

                ' At levels where a sample spans less than one pixel (tmp_scale below 1), dense
                ' edges are merged. Blocks are stepped through until one holds no edge within
                ' 1/scale samples. Example: scale 0.2 gives a step of CInt(6.25) = 6 and a window
                ' of 5 samples.
                If tmp_scale < 1 Then
                    Dim block_start As Integer, probe As Integer
                    For block_start = sample_counter To n_samples_v2 Step CInt(5 / tmp_scale)
                        For probe = block_start To CInt(block_start + sample_counter_local2 / scale)
                            If plot(j, probe) <> plot(j, probe + 1) Then
                                block_start = probe
                                Exit For
                            End If
                        Next
                        ' probe only differs from block_start when the inner loop ran out without
                        ' finding an edge; an edge makes block_start equal to probe before the
                        ' exit.
                        If probe <> block_start Then
                            last_sample = CInt(block_start + sample_counter_local2 / tmp_scale)
                            Exit For
                        End If
                    Next
                    ' No quiet block was found before the end, so the merged region runs to the
                    ' last sample.
                    If block_start > n_samples_v2 Then last_sample = n_samples_v2
                End If

                ' When the merged span is wider than 3 pixels at this level, it is drawn as a
                ' solid block the full channel height instead of as separate edges.
                If (last_sample - line_end) * tmp_scale > 3 Then
                    LefUp.X = left_margin + sample_counter_local * tmp
                    LefUp.Y = CSng(line_base(j) + channel_height * plot(j, sample_counter_local))
                    RightDown.X = left_margin + last_sample * tmp
                    RightDown.Y = CSng(line_base(j) + channel_height * plot(j, sample_counter_local))

                    LefUp.X *= gl_x_unit
                    LefUp.X += gl_x_offset
                    LefUp.Y *= gl_y_unit
                    LefUp.Y += gl_y_offset
                    RightDown.X *= gl_x_unit
                    RightDown.X += gl_x_offset
                    RightDown.Y *= gl_y_unit
                    RightDown.Y += gl_y_offset
                    Gl.glVertex2f(LefUp.X, LefUp.Y)
                    Gl.glVertex2f(RightDown.X, RightDown.Y)
                    zone_vertex_counter += 1
                    ' glRectf may not be called between glBegin and glEnd, so the line batch is
                    ' closed here and reopened after the rectangle.
                    Gl.glEnd()

                    LefUp.X = left_margin + line_end * tmp
                    LefUp.Y = CSng(line_base(j))
                    RightDown.X = LefUp.X + (last_sample - line_end) * tmp
                    RightDown.Y = CSng(line_base(j) + channel_height)
                    LefUp.X *= gl_x_unit
                    LefUp.X += gl_x_offset
                    LefUp.Y *= gl_y_unit
                    LefUp.Y += gl_y_offset
                    RightDown.X *= gl_x_unit
                    RightDown.X += gl_x_offset
                    RightDown.Y *= gl_y_unit
                    RightDown.Y += gl_y_offset
                    zone_vertex_counter += 1
                    Gl.glRectf(LefUp.X, LefUp.Y, RightDown.X, RightDown.Y)
                    Gl.glBegin(Gl.GL_LINES)
                Else
                    ' Normal case: a horizontal line at the old level up to the edge, then a
                    ' vertical line at the edge spanning the full channel height.
                    LefUp.X = left_margin + sample_counter_local * tmp
                    LefUp.Y = CSng(line_base(j) + channel_height * plot(j, sample_counter_local))
                    RightDown.X = left_margin + last_sample * tmp
                    RightDown.Y = CSng(line_base(j) + channel_height * plot(j, sample_counter_local))

                    LefUp.X *= gl_x_unit
                    LefUp.X += gl_x_offset
                    LefUp.Y *= gl_y_unit
                    LefUp.Y += gl_y_offset
                    RightDown.X *= gl_x_unit
                    RightDown.X += gl_x_offset
                    RightDown.Y *= gl_y_unit
                    RightDown.Y += gl_y_offset


                    Gl.glVertex2f(LefUp.X, LefUp.Y)
                    Gl.glVertex2f(RightDown.X, RightDown.Y)
                    zone_vertex_counter += 1

                    LefUp.X = left_margin + last_sample * tmp
                    LefUp.Y = CSng(line_base(j))
                    RightDown.X = left_margin + last_sample * tmp
                    RightDown.Y = CSng(line_base(j) + channel_height)
                    LefUp.X *= gl_x_unit
                    LefUp.X += gl_x_offset
                    LefUp.Y *= gl_y_unit
                    LefUp.Y += gl_y_offset
                    RightDown.X *= gl_x_unit
                    RightDown.X += gl_x_offset
                    RightDown.Y *= gl_y_unit
                    RightDown.Y += gl_y_offset
                    Gl.glVertex2f(LefUp.X, LefUp.Y)
                    Gl.glVertex2f(RightDown.X, RightDown.Y)
                    zone_vertex_counter += 1
                End If

                sample_counter_local = last_sample
                ' The next scan compares against the value just after the edge found at
                ' sample_counter, even when a merged block has moved last_sample further on.
                last_value = plot(j, sample_counter)
                last_sample += 1
                If last_sample > n_samples_v2 Then
                    Exit While
                End If
            End While


            ' After the last edge, the current level is drawn out to the final sample, then the
            ' level's last list is closed.
            LefUp.X = left_margin + CInt(sample_counter_local * tmp)
            LefUp.Y = (CInt((line_base(j) + channel_height * plot(j, sample_counter_local))))
            RightDown.X = CInt(left_margin + CInt(n_samples_v2 * tmp))
            RightDown.Y = (CInt((line_base(j) + channel_height * plot(j, sample_counter_local))))
            LefUp.X *= gl_x_unit
            LefUp.X += gl_x_offset
            LefUp.Y *= gl_y_unit
            LefUp.Y += gl_y_offset
            RightDown.X *= gl_x_unit
            RightDown.X += gl_x_offset
            RightDown.Y *= gl_y_unit
            RightDown.Y += gl_y_offset

            Gl.glVertex2f(LefUp.X, LefUp.Y)
            Gl.glVertex2f(RightDown.X, RightDown.Y)
            zone_vertex_counter += 1
            Gl.glEnd()
            Gl.glEndList()

            If scale > 0.00009 Then
                level_index += 1
                scale = scale / 5
            Else
                Exit While
            End If
        End While
    End Sub

    ''' <summary>
    ''' Stacks the visible channels from the top of the picture box down and parks the hidden ones
    ''' off screen. With no visible channel it returns at once, leaving every position and the FFT
    ''' scaling unchanged.
    ''' </summary>
    Public Sub calculate_channels_y_positions()
        Dim gl_x_unit As Single = 2 / form_main.PictureBox1.Width
        Dim gl_y_unit As Single = 2 / form_main.PictureBox1.Height
        Dim gl_x_offset As Single = 0
        Dim gl_y_offset As Single = -1
        Dim h As Integer, y_base As Integer, ch_count As Integer, ch_drawn As Integer
        h = form_main.PictureBox1.Height
        ch_count = 0 ' count the number of channels that we need to draw
        ch_drawn = 0
        form_main.txt_renanme_legend.Hide()
        For i = 0 To n_channels - 1
            If ch_hidden(i).Checked = False Then ch_count += 1
        Next

        If ch_count = 0 Then
            Exit Sub
        End If

        ' Example: height 600 with two visible channels gives channel_height 138 and
        ' channel_inter_space 100.
        channel_height = CInt(h * 0.46 / ch_count)
        channel_inter_space = CInt(h * 0.5 / (ch_count + 1))

        Dim top_space As Integer  ' at the top & bottom we also have a bigger distance
        top_space = CInt(h * 0.02)  '2% of the height at top and at bottom
        ' y grows upward from the bottom here, matching the -1 GL offset.
        y_base = CInt(h * 0.02) ' initial offset in pixels (bottom)

        For i = 0 To n_channels - 1
            If ch_hidden(i).Checked Then
                ' Twice the picture height in pixels, and 4.0 in GL units, both lie above the
                ' visible range of -1 to 1.
                line_base(i) = form_main.PictureBox1.Height * 2 ' push the line base outside the GL playground 
                line_base_gl(i) = 4.0

                timeblock_top_anchor_gl(i) = 4

                timeblock_bot_anchor_gl(i) = 4
            Else
                ' The first visible channel gets the highest base. With the figures above it sits
                ' at 12 + 2*100 + 138 = 350 and the second at 12 + 100 = 112, leaving 100 pixels
                ' between them.
                line_base(i) = y_base + (ch_count - ch_drawn) * channel_inter_space + (ch_count - ch_drawn - 1) * channel_height
                line_base_gl(i) = (line_base(i) * gl_y_unit) + gl_y_offset           ''screen pos in gl units

                ' The time-block anchors sit one seventh of the gap above the band top and below
                ' the band base.
                timeblock_top_anchor_gl(i) = ((line_base(i) + channel_height + channel_inter_space / 7) * gl_y_unit) + gl_y_offset

                timeblock_bot_anchor_gl(i) = ((line_base(i) - channel_inter_space / 7) * gl_y_unit) + gl_y_offset
                ch_drawn += 1
            End If

        Next

        ' The spectrum bars are scaled to channel_height, so they are recomputed whenever the
        ' layout changes.
        update_fft_size()
    End Sub

    ''' <summary>
    ''' Rescales the FFT magnitudes of all four channels to the current channel height, then records
    ''' where each strong peak region starts in dft_hotspot_indexes.
    ''' </summary>
    Public Sub update_fft_size()
        Dim ch As Integer, j As Integer, not_found As Boolean, i As Integer
        Dim h As Integer


        For ch = 0 To 3                            'reset fft height
            ' j is still 0 here, so only the first hotspot slot of each channel is cleared.
            dft_hotspot_indexes(ch, j) = 0
            For i = 0 To n_samples_v2               'recalc to fit the screen
                ' A zero maximum is replaced by 1, with a single 1 written to bin 0, so the
                ' division below never divides by zero.
                If max_fft_amplitude(ch) = 0 Then
                    fft_plot(ch, 0) = 1
                    max_fft_amplitude(ch) = 1
                End If
                ' Each bin becomes a bar height in pixels, capped at channel_height.
                dft(ch, i) = CInt((fft_plot(ch, i) / max_fft_amplitude(ch)) * channel_height)
                If dft(ch, i) > channel_height Then
                    dft(ch, i) = channel_height
                End If
            Next

        Next

        For ch = 0 To 3
            j = 0

            For i = 0 To n_samples_v2
                ' A bin taller than half the channel starts a hotspot; the region is widened both
                ' ways while bins stay above fft_hotspot_theshold times the channel height.
                If dft(ch, i) > CInt(channel_height * 0.5) Then
                    'find the next peakspot start
                    h = i
                    While h > 0 And dft(ch, h) > CInt(channel_height * fft_hotspot_theshold)
                        h -= 1
                    End While
                    ' Only the left end of each region is stored, one slot per region.
                    dft_hotspot_indexes(ch, j) = h  'set it as a  zerocrossing
                    j += 1
                    'find next 0 crossing
                    h = i
                    While h < n_samples_v2 And dft(ch, h) > CInt(channel_height * fft_hotspot_theshold)
                        h += 1
                    End While

                    ' Moving the loop variable to the right end makes the scan resume after the
                    ' region, so each region is recorded once.
                    i = h
                End If


            Next
            ' A 0 after the last stored start ends the list.
            dft_hotspot_indexes(ch, j) = 0
        Next
        not_found = True
    End Sub

    'objective: calculate graphical_objects vertices and update the draw list
    Public Sub build_waveform_gl_lists()
        Dim j As Integer
        Dim t2 As Double, i As Integer, k As Integer, jmp As Integer, tmp As Integer, st_len As Integer, pa As Integer

        ' Nothing is built before sampling has finished or while the picture box has no width.
        If sampling_done = False Then
            Exit Sub
        End If

        ' The widest GL offset covers all samples plus the legend and right margins, and
        ' min_gl_scale makes that whole span fill the 2-unit GL width.
        max_wf_gl_offset = glc_samples_to_gloffset(n_samples_v2 + glc_pixels_to_samples(LEGEND_OFFSET_PX, True) + glc_pixels_to_samples(RIGHT_OFFSET_PX, True))
        min_gl_scale = 2 / max_wf_gl_offset

        t2 = 4.3

        If form_main.PictureBox1.Width < 1 Then
            Exit Sub
        End If
        build_zoom_levels(True)
        ' The background and the decoder boxes read line_base and channel_height, so the layout is
        ' computed before they are built.
        calculate_channels_y_positions()

        ' All four channel bands go into one shared display list.
        Gl.glNewList(waveform_blended_background_drawlist_id, Gl.GL_COMPILE)

        For i = 0 To 3
            build_channel_faded_background(i)
        Next

        Gl.glEndList()
        For i = 0 To 7

            ' Up to eight decoder slots are filled in order; the first slot with an empty id ends
            ' the loop.
            If active_decoders(i).id = "" Then Exit For
            calculate_decoders_boxes(i)
        Next

    End Sub


    Private Sub draw_screen()
        DrawScene()

    End Sub
    ''' <summary>
    ''' Formats an axis time label, with t read as milliseconds as the suffixes show. Major ticks
    ''' choose the unit from the tick step t_step, so all labels on an axis share one unit; minor
    ''' ticks choose it from t itself.
    ''' </summary>
    Public Function get_formated_time(ByVal t As Single, ByVal format As String, ByVal major As Boolean, ByVal t_step As Single, ByVal scale As Single) As gl_text
        Dim text As gl_text
        Dim res As Single
        Dim tmp As Double

        If t = 0 Then
            text.text = "0 s"
            Return text
        End If
        If major Then
            If Math.Abs(t_step) < 1 Then
                res = t * 1000
                text.text = res.ToString(format) + " us"
                Return text
            ElseIf Math.Abs(t_step) < 1000 Then
                text.text = t.ToString(format) + " ms"
                Return text
            Else
                ' Seconds rounded to two decimals: t = 12345 gives Floor(1235) / 100 = 12.35 s.
                tmp = Math.Floor((t) / 10 + 0.5) / 100
                text.text = tmp.ToString(format) + " s"
            End If
        Else
            ' Minor labels use the given format only for microseconds; milliseconds and seconds
            ' always show one decimal.
            If Math.Abs(t) < 0.0999 Then
                res = t * 1000
                text.text = res.ToString(format) + "us"
            ElseIf Math.Abs(t) < 100 Then
                text.text = t.ToString("0.0") + "ms"
            Else
                res = t / 1000
                text.text = res.ToString("0.0") + "s"
            End If
        End If
        Return text
    End Function

    Public Function get_formated_time2(ByVal t As Single) As String
        Dim s As Integer
        Dim ms As Integer
        Dim us As Integer
        Dim tmp As Double
        ' t is rounded to the microsecond first, so a whole unit carries into the higher field. Run
        ' time grows with t, and the last loop runs about 1000 times per unit.
        t = Math.Round(t * 1000) / 1000
        ' The fields are peeled off by repeated subtraction: 2003.5 gives 2, then 3, then 500 in
        ' the last field, shown as "002 : 003 : 500 us".
        While t >= 1000
            t -= 1000
            ms += 1
        End While
        While t >= 1
            t -= 1
            s += 1
        End While
        ' The 0.0005 threshold absorbs the rounding error left by the Single subtractions, so a
        ' remainder near zero does not add one more count.
        While t > 0.0005
            t -= 0.001
            us += 1
        End While
        Return ms.ToString("000") + " : " + s.ToString("000") + " : " + us.ToString("000") + " us"
    End Function

    ''' <summary>
    ''' Formats a frequency axis label. A position is turned into kilohertz by dividing by
    ''' sample_period_ms and multiplying by fft_step; major ticks choose the unit from the converted
    ''' step, minor ticks from the value.
    ''' </summary>
    Public Function get_formated_freq(ByVal time As Single, ByVal format As String, ByVal major As Boolean, ByVal t_step As Single, ByVal scale As Single) As gl_text
        Dim fo As Single
        Dim res As Single
        fo = CSng(time / sample_period_ms * fft_step)
        Dim fo_step As Single
        fo_step = CSng(t_step / sample_period_ms * fft_step)
        Dim text As gl_text
        If fo = 0 Then
            text.text = "0 Hz"
            Return text
        End If
        If major Then
            ' Example: fo_step 2.5 selects KHz for every major label, while fo 1500 on a minor
            ' tick prints "1.5MHz".
            If Math.Abs(fo_step) > 999 Then
                res = fo / 1000
                text.text = res.ToString(format) + "MHz"
            ElseIf Math.Abs(fo_step) > 0.9 Then
                text.text = fo.ToString(format) + "KHz"
            Else
                res = fo * 1000
                text.text = res.ToString(format) + "Hz"
            End If
        Else
            If Math.Abs(fo) > 999 Then
                res = fo / 1000
                text.text = res.ToString("0.0") + "MHz"
            ElseIf Math.Abs(fo) > 0.9 Then
                text.text = fo.ToString("0.0") + "KHz"
            Else
                res = fo * 1000
                text.text = res.ToString("0.0") + "Hz"
            End If

        End If


        Return text
    End Function

    ''' <summary>
    ''' Snaps f to the nearest value in the 1-2-5 series, starting at 0.0001 and stepping up one
    ''' decade at a time. It returns the first candidate that is nearer to f than the next one; on a
    ''' tie the larger candidate wins.
    ''' </summary>
    Public Function get_nearest_can_freq(ByVal f As Single) As Single
        Dim i As Single, a As Single, b As Single, c As Single
        i = 0.0001


        While 1

            a = i
            b = i * 2
            c = i * 5
            ' Example: f = 3.3 climbs to i = 1; 1 is not nearer than 2, but 2 (1.3 away) is nearer
            ' than 5 (1.7 away), so 2 is returned. Any f at or below 0.0001 returns 0.0001 at
            ' once.
            If Math.Abs(a - f) < Math.Abs(b - f) Then
                Return a
            ElseIf Math.Abs(b - f) < Math.Abs(c - f) Then
                Return b
            ElseIf Math.Abs(c - f) < Math.Abs(a * 10 - f) Then
                Return c
            Else
                ' The decade is built by repeated multiplication in Single, so the returned values
                ' are only close to exact 1-2-5 numbers.
                i = a * 10
            End If
        End While

    End Function


End Class
