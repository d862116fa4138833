' Converts between mouse pixels, sample indices and OpenGL offsets for Form1's main waveform view.
' It also runs the periodic tick that animates zoom and scrolling and keeps the view within the
' data, and it saves captured data and workspace settings to text files. Most methods read the
' same shared view state: glg_scale gives pixels per sample through the factor 4 * scale, and
' glg_pixel_offset / glg_offset_scaled give the scroll position. The save-menu handler first packs
' the 0/1 plot samples eight to a byte into brute_samples, then hands the chosen path to
' file_system.save_workspace. save_data_stream_ writes those packed bytes and the rest of the
' state line by line, then rewrites the same file gzip-compressed.
Imports Tao.OpenGl
Imports Tao.FreeGlut
Imports System.Math
Imports ika_hid
Imports System.IO
Imports Tao.Platform.Windows
Imports System.Threading
Imports System.IO.Compression

Partial Public Class Form1
    Inherits System.Windows.Forms.Form


#Region "Declarations"


    ''' <summary>
    ''' Written as the period line of the compressed header by save_data_stream_; being Object, it
    ''' is written through its string form.
    ''' </summary>
    Public sample_period_ms_to_be_saved As Object
    ''' <summary>
    ''' Sample position of the paste box's left edge, counted from the first visible sample;
    ''' draw_paste_box recomputes it on every call. Being Object, arithmetic on it is late bound.
    ''' </summary>
    Public t As Object

#End Region


    ''' <summary>
    ''' Draws a preview of where the clipboard block would be pasted. It spans block_clipboard_size
    ''' samples from the sample nearest the mouse, on the channel under the mouse. The outer quad
    ''' uses the current profile colour at alpha 0.8 and the inner quad uses the channel colour at
    ''' alpha 0.5. Nothing is drawn while block_paste_step is 0.
    ''' </summary>
    Public Sub draw_paste_box()
        If (block_paste_step = 0) Then Exit Sub

        Dim xw1, xw2, yw1, yw2 As Double

        Dim sample_height As Single = 2 / form_main.PictureBox1.Height 'h pixel equivalent: gl unit
        Dim yoffset As Single = -1 'moves channels of 1/2 the height of screen down (-1*h)

        ' Pixels per sample at the current zoom; the same 4 * scale factor is used throughout this
        ' file.
        Dim zz As Single = 4 * glg_scale(True)
        ' t is updated before xw1 and xw2 use it, so the box drawn in this call sits at the
        ' current mouse position. Example: mouse_x 50 with 8 px per sample gives
        ' Floor(6.25 + 0.5) = 6.
        t = Math.Floor((mouse_x / zz) + 0.5)

        'Convert X (sample) to gloffset (x coordinate)
        xw1 = glc_samples_to_gloffset(start_sample() + t)
        ' The right edge lies block_clipboard_size samples after the left edge, so the box width
        ' tracks the clipboard length at any zoom.
        xw2 = glc_samples_to_gloffset(start_sample() + t + block_clipboard_size)

        'Convert y (channel) to gloffset (y coordinate)
        yw1 = ((line_base(mouse_cur_channel) + channel_height) * sample_height) + yoffset
        ' yw1 is the channel's top and yw2 its bottom. Pixel positions from line_base are scaled
        ' to GL units and shifted by -1, so pixel 0 lands on the bottom edge of the GL view.
        yw2 = (line_base(mouse_cur_channel) * sample_height) + yoffset

        ' Both quads go in one glBegin/glEnd. The frame is emitted first so the inner quad is
        ' drawn over it, leaving only a 5-pixel border of the frame colour visible.
        Gl.glBegin(Gl.GL_QUADS)
        'step1
        Gl.glColor4f(setting_c_cur(current_profile).R / 200, setting_c_cur(current_profile).G / 200, setting_c_cur(current_profile).B / 200, 0.8)

        ' The frame grows by 5 pixels on every side: horizontally through glc_pixel_to_gloffset,
        ' vertically through 5 * sample_height.
        Gl.glVertex2f(xw1 - glc_pixel_to_gloffset(5, True), yw2 - (5 * sample_height))
        Gl.glVertex2f(xw1 - glc_pixel_to_gloffset(5, True), yw1 + (5 * sample_height))
        Gl.glVertex2f(xw2 + glc_pixel_to_gloffset(5, True), yw1 + (5 * sample_height))
        Gl.glVertex2f(xw2 + glc_pixel_to_gloffset(5, True), yw2 - (5 * sample_height))
        'end step 1
        'step2
        Gl.glColor4f(setting_c_ch(mouse_cur_channel, current_profile).R / 200, setting_c_ch(mouse_cur_channel, current_profile).G / 200, setting_c_ch(mouse_cur_channel, current_profile).B / 200, 0.5)
        ' The inner quad covers exactly the target samples and the channel's height.
        Gl.glVertex2f(xw1, yw2)
        Gl.glVertex2f(xw1, yw1)
        Gl.glVertex2f(xw2, yw1)
        Gl.glVertex2f(xw2, yw2)
        'end step2
        Gl.glEnd()

    End Sub


    ''' <summary>
    ''' Scrolls the view so new_start_sample sits at the left edge. It computes the absolute GL
    ''' offset for that sample, clamps it at the legend margin, and translates by the difference
    ''' from the current offset.
    ''' </summary>
    Public Sub gls_start_sample(ByVal new_start_sample As Integer)
        'changes the start sample of the main view port

        Dim h_pixel As Single
        Dim ds As Double
        h_pixel = 4 * glg_scale(True)

        Dim old_start_sample As Integer
        Dim offset As Single

        old_start_sample = start_sample()
        offset = glg_offset_scaled(True)

        ' The sample count times pixels per sample gives a pixel distance, and 2 / width turns
        ' pixels into GL units. Example: sample 100 at 8 px per sample on an 800 px view gives
        ' -(1600/800) - 1 = -3 before division by the scale.
        ds = -(((new_start_sample * 2) * h_pixel) / form_main.PictureBox1.Width) - 1

        ds /= glg_scale(True)

        ' The offset may not exceed the legend margin's offset, so the first sample can never be
        ' pushed right of the legend area.
        If (ds > glc_pixel_to_gloffset(LEGEND_OFFSET_PX, True)) Then
            ds = glc_pixel_to_gloffset(LEGEND_OFFSET_PX, True)
        End If
        Dim dd As Double
        ' gl_translate moves by a relative amount, so the target offset is turned into a delta
        ' from the current one.
        dd = ds - glg_offset_scaled(True)

        gl_translate(dd)

    End Sub


    ''' <summary>
    ''' Returns the absolute sample under x_pixel: the number of scrolled-off samples plus the
    ''' samples within x_pixel, plus 1. Single-to-Integer assignment rounds half to even. Example: 8
    ''' px per sample, pixel offset -400, x 100 gives 50 + Round(12.5)=12 + 1 = 63. Returns 0 at
    ''' zero scale.
    ''' </summary>
    Public Function glc_pixel_to_sample(ByVal x_pixel As Integer, ByVal update_value As Boolean) As Integer
        Dim h_pixel As Single
        Dim offset_sample As Integer
        Dim n_sample_seen As Integer

        h_pixel = 4 * glg_scale(update_value)
        If (h_pixel = 0) Then Return 0
        offset_sample = glg_pixel_offset(update_value) / h_pixel
        n_sample_seen = x_pixel / h_pixel

        Dim ds As Integer

        ds = 0 - offset_sample + n_sample_seen + 1

        Return ds


    End Function

    ''' <summary>
    ''' Converts a pixel width into a sample count, ignoring scroll position and rounding to the
    ''' nearest integer; returns 0 at zero scale.
    ''' </summary>
    Public Function glc_pixels_to_samples(ByVal x_pixelx As Integer, Optional ByVal update_value As Boolean = True) As Integer

        Dim h_pixel As Single
        Dim offset_sample As Integer
        Dim n_sample_seen As Integer

        h_pixel = 4 * glg_scale(update_value)
        If (h_pixel = 0) Then Return 0
        n_sample_seen = x_pixelx / h_pixel
        Return n_sample_seen

    End Function

    ''' <summary>
    ''' Scroll position in whole samples, rounded. Unlike the two functions above, it has no
    ''' zero-scale check, so it needs a nonzero scale.
    ''' </summary>
    Public Function glg_sample_offset(ByVal update_value As Boolean) As Integer
        Dim h_pixel As Single
        Dim offset_sample As Integer

        h_pixel = 4 * glg_scale(update_value)
        offset_sample = glg_pixel_offset(update_value) / h_pixel
        Return offset_sample

    End Function



    ''' <summary>
    ''' Scrolling right makes the offset negative, so negating it gives the index of the first
    ''' visible sample.
    ''' </summary>
    Public Function start_sample() As Integer
        Return -glg_sample_offset(True)
    End Function

    ''' <summary>
    ''' Moves the view by a relative number of samples rather than to an absolute position.
    ''' </summary>
    Public Sub change_start_sample_legacy(ByVal delta_start_sample As Integer)
        ' A positive translation moves the samples right, which lowers the start sample.
        gl_translate(-glc_samples_to_gloffset(delta_start_sample))
    End Sub

    ''' <summary>
    ''' Runs once per timer tick. It derives the zoom and scroll limits, runs the colour animation
    ''' every second tick, enforces the minimum zoom, and advances any zoom or scroll animation.
    ''' When the view is stable, it animates the view back if it has drifted past either end of the
    ''' data. It then refreshes the title and cursor readout, redraws if requested and resets the
    ''' stopwatches.
    ''' </summary>
    Public Sub timer_handle()
        Dim BB As Single
        Dim sample_h_to_glunit As Single = 4 * glg_scale(True)

        Dim glo As Single

        ' GL distance from the waveform origin to the right drawable edge, which is the view width
        ' minus RIGHT_OFFSET_PX.
        glo = (-glg_offset_scaled(True)) + glc_pixel_to_gloffset(form_main.PictureBox1.Width - RIGHT_OFFSET_PX, True)
        ' This first value includes the legend and right margins and only feeds min_gl_scale: the
        ' smallest scale at which the whole capture plus margins fits the 2-unit-wide view.
        max_wf_gl_offset = glc_samples_to_gloffset(n_samples_v2 + glc_pixels_to_samples(LEGEND_OFFSET_PX) + glc_pixels_to_samples(RIGHT_OFFSET_PX))
        min_gl_scale = 2 / max_wf_gl_offset


        ' Overwritten with the data length alone, because the right-end check below compares the
        ' data end, not the margins, against glo.
        max_wf_gl_offset = glc_samples_to_gloffset(n_samples_v2)
        t_gfx_monitor = 0


        Dim current_sample_stime As Double
        'colors animate
        color_and_animate_timer += 1

        ' The counter goes 1, then 2; 2 exceeds 1, so the update runs and the counter resets,
        ' giving one update every second tick.
        If (color_and_animate_timer > 1) Then
            colors_and_anim_update()
            color_and_animate_timer = 0
        End If

        ' When zoomed out past the limit, zoom in by the ratio min/current around
        ' fractionnal_selected_sample, landing exactly at min_gl_scale.
        If (glg_scale(True) < min_gl_scale) Then
            zoom1 = glg_scale(True)
            zoom2 = min_gl_scale
            gl_zoom(zoom2 / zoom1, fractionnal_selected_sample)
        End If

        If (sampling_done = True) Then  'navigation works for smples stream,not for live data (buffer isfull)


            'continue zoom in progress
            If (zoom_in_progress = True) Then
                ' next_zoom_level advances one zoom step per tick and returns True on the final
                ' step, which ends the animation.
                view_port_stable_timer = 0

                If (dynamic_zoom.next_zoom_level(fractionnal_selected_sample, zoom1, zoom2) = True) Then
                    zoom_in_progress = False
                    redraw_frontbuffer = True ' the frames of the zoom had no text
                End If
            End If

            ' The corrections below only start once view_port_stable_timer exceeds 1, so resetting
            ' it here holds them off while a mouse button is down.
            If (mouse_d = True) Then view_port_stable_timer = 0
            'continue translate in progress
            If (translate_in_progress = True) Then
                view_port_stable_timer = 0
                redraw_frontbuffer = True
                ' Each tick forces a redraw and moves one step from trans1 toward trans2; True
                ' means the target was reached.
                If (dynamic_translate.next_translate_step(trans1, trans2) = True) Then
                    translate_in_progress = False
                End If

            Else

                'Check everything is not offscreen
                If (glg_offset_scaled(True) > glc_pixel_to_gloffset(LEGEND_OFFSET_PX, True)) Then

                    ' The waveform start sits right of the legend margin, so animate it back to
                    ' the margin once the view has been still for more than one tick.
                    If (view_port_stable_timer > 1) Then
                        trans1 = glg_offset_scaled(True)
                        trans2 = glc_pixel_to_gloffset(LEGEND_OFFSET_PX, True)

                        ' Differences of 0.001 GL units or less are ignored, so rounding noise
                        ' cannot start an endless series of tiny translations.
                        If (Abs(trans2 - trans1) > 0.001) Then
                            translate_in_progress = True
                        End If
                    End If
                Else
                End If

                ' The view is scrolled right and the data end falls short of the right edge by glo
                ' - max_wf_gl_offset; translate by that gap so the data end meets the edge.
                ' Example: glo 3.0 and max 2.5 give trans2 = trans1 + 0.5.
                If ((glg_offset_scaled(True) < glc_pixel_to_gloffset(LEGEND_OFFSET_PX, True)) And (max_wf_gl_offset < glo)) Then

                    If (view_port_stable_timer > 1) Then
                        trans1 = glg_offset_scaled(True)
                        trans2 = trans1 + glo - max_wf_gl_offset
                        translate_in_progress = True
                    End If
                End If

            End If

        End If

        ' The title is updated only when changes_occured flips, not on every tick.
        If (change_occured_last_state <> changes_occured) Then
            change_occured_last_state = changes_occured
            update_title()
        End If

        If (sampling_done = False) Then
            If (drawing_changed = True) Then

            End If

        ElseIf (sampling_done = True) Then

            ' cs is the number of scrolled-off samples and cs_pixel the samples under the mouse,
            ' so -cs + cs_pixel is the cursor's sample. Its time is truncated to four decimals by
            ' Int(x * 10000) / 10000; example: sample 63 at period 0.0015 gives 0.0945. In FFT
            ' mode, the sample index times fft_step gives a frequency instead.
            If (sample_h_to_glunit > 0) Then 'scale is not zero
                Dim cs, cs_pixel As Integer
                cs = glg_pixel_offset(True) / sample_h_to_glunit
                cs_pixel = mouse_x / sample_h_to_glunit
                current_sample_stime = Int((-cs + cs_pixel) * (sample_period_ms) * 10000) / 10000
                current_sample = Int(-cs + cs_pixel)

                If (ts_fft.Checked = True) Then
                    Dim htz As Single

                    htz = current_sample * fft_step
                    tslabel3.Text = "Frequency: " & general_functions.get_formated_freq2(htz)

                Else
                    tslabel3.Text = " Cursor = " & get_formated_time2(current_sample_stime)

                End If

            End If

            If (drawing_changed = True) Then

            End If
        End If

        BB = glg_offset(True) * form_main.PictureBox1.Width * glg_scale(True) / 2
        For i = 0 To 3
        Next



        ' The flag is cleared before drawing, so many redraw requests within one tick produce a
        ' single draw_screen call.
        If (redraw_frontbuffer = True) Then
            redraw_frontbuffer = False
            draw_screen()
        End If

        ' Reset stops and zeroes each of these stopwatches on every tick.
        total_sw.Reset()
        markers_sw.Reset()
        waveform_sw.Reset()
        timeline_sw.Reset()

    End Sub

    ''' <summary>
    ''' Builds the binary digits by repeated division by 2, prepending each remainder, then
    ''' left-pads with zeros to 8 characters. Example: 5 gives "101", then "00000101"; 0 gives
    ''' "00000000". Values above 255 keep all of their digits.
    ''' </summary>
    Public Function convert_byte_to_binary(ByVal data_byte As Integer)
        Dim a As String
        Dim sh As Long
        a = ""
        Dim [rem] As Long

        sh = data_byte
        Do
            [rem] = sh Mod 2
            a = [rem] & a
            sh = sh \ 2
        Loop While (sh <> 0)

        While (Len(a) < 8)
            a = "0" & a
        End While
        Return a
    End Function


    ''' <summary>
    ''' Maps a command code to a description. Formatting as hex and parsing back with Val returns
    ''' the same number for non-negative codes, so the Case values are plain decimals. Codes not
    ''' listed, such as 13, return an empty string.
    ''' </summary>
    Public Function get_maple_ocde(ByVal cmd As Integer) As String
        Dim result As String
        Dim hex_cmd As Integer

        hex_cmd = Val("&H" & cmd.ToString("X"))
        result = ""

        Select Case hex_cmd
            Case 1
                result = "Request Device info."
            Case 2
                result = "Request Ext. Device info."
            Case 3
                result = "Reset Device"
            Case 4
                result = "Shutdown Device"
            Case 5
                result = "Device info. response"
            Case 6
                result = "Ext. Device info. response"
            Case 7
                result = "Acknowledge response"
            Case 8
                result = "Data transfer response"
            Case 9
                result = "Get condition"
            Case 10
                result = "Get memory info."
            Case 11
                result = "Block read"
            Case 12
                result = "Block write"
            Case 14
                result = "Set condition"
            Case -1
                result = "No response"
            Case -2
                result = "Function code unsupported"
            Case -3
                result = "Unknown command"
            Case -4
                result = "Command need resend"
            Case -5
                result = "File error"
        End Select

        Return result


    End Function


    ''' <summary>
    ''' Recomputes the shared view_scale and hi_res_sample_length (pixels per sample) and returns
    ''' period × grid_width / pixels per sample, multiplied by 1,000,000. Example: period 0.001,
    ''' grid 80 and 8 px per sample give 0.01, returned as 10000. Returns 0 when the length is not
    ''' positive.
    ''' </summary>
    Public Function get_real_time_per_div() As Double
        view_scale = (scale_value / zoom_scale)
        hi_res_sample_length = 4 * view_scale

        If (hi_res_sample_length > 0) Then
            Dim ts As Double
            ts = (sample_period_ms * grid_width) / hi_res_sample_length
            Return (ts * 100000 * 10)
        Else
            Return 0
        End If

    End Function

    ''' <summary>
    ''' Computes the same pixels-per-sample value without storing it in the shared fields and
    ''' without a positivity check.
    ''' </summary>
    Public Function get_real_sample_len() As Double
        Dim sample_len As Double
        Dim v_scale As Double

        v_scale = (scale_value / zoom_scale)
        sample_len = 4 * v_scale


        Return sample_len

    End Function

    Private Sub refresh_scale()
    End Sub

    ''' <summary>
    ''' Writes the workspace as text, one value per line, then rereads the file and overwrites it
    ''' gzip-compressed. Values go out in a fixed order: header, period, count, packed samples,
    ''' markers, dt entries, legends, trigger delay, view position, direction, labels, highlights,
    ''' decoder table, decoder settings, serial text, datum. Only the counts written before each
    ''' block mark its length, so a reader must follow the same order.
    ''' </summary>
    Public Sub save_data_stream_(ByVal filename As String)
        Dim i, j As Integer
        Dim ss As String

        Using objwriter As New System.IO.StreamWriter(filename, False)

            'write header
            objwriter.WriteLine("scanalogic_commpressedV3")
            objwriter.WriteLine(sample_period_ms_to_be_saved)
            objwriter.WriteLine(n_samples_v2)


            'save samples
            For i = 0 To 3
                ' Each entry holds 8 packed samples and the upper bound is inclusive. For 1000
                ' samples, indices 0 to 125 are written: 126 lines per channel, matching the
                ' packing loop in the menu handler.
                For j = 0 To n_samples_v2 / 8
                    objwriter.WriteLine(brute_samples(i, j))
                Next
            Next
            'end save samples
            objwriter.WriteLine(marker_count)
            If (marker_count <> 0) Then
                For j = 0 To marker_count - 1
                    objwriter.WriteLine(markers(j))
                Next
                For j = 0 To marker_count - 1
                    objwriter.WriteLine(markers_names(j))
                Next
            End If

            'save dt
            objwriter.WriteLine(dt_count)
            If (dt_count <> 0) Then
                For j = 0 To dt_count - 1
                    objwriter.WriteLine(dt1(j))
                Next

                For j = 0 To dt_count - 1
                    objwriter.WriteLine(dt2(j))
                Next

                For j = 0 To dt_count - 1
                    objwriter.WriteLine(dt_visible(j))
                Next

                For j = 0 To dt_count - 1
                    objwriter.WriteLine(dt_level(j))
                Next

            End If


            objwriter.WriteLine(setting_legend(0))
            objwriter.WriteLine(setting_legend(1))
            objwriter.WriteLine(setting_legend(2))
            objwriter.WriteLine(setting_legend(3))
            objwriter.WriteLine(real_after_trigger_delay_ms.ToString)


            ' The first visible sample and the scale together record the view position.
            objwriter.WriteLine(start_sample().ToString)
            objwriter.WriteLine(scale_value.ToString)

            objwriter.WriteLine(form_scanalogic2.data_direction_combo.SelectedIndex.ToString)

            ' dt_count also serves as the line count of the markers_lables block written next.
            objwriter.WriteLine(dt_count)

            If (dt_count <> 0) Then
                For j = 0 To dt_count - 1
                    objwriter.WriteLine(markers_lables(j))
                Next
            End If

            objwriter.WriteLine(n_highligh_bytes.ToString)

            For j = 0 To n_highligh_bytes - 1
                objwriter.WriteLine(highlight_bytes(j).ToString)
            Next


            ' The first pass writes the id and index of all 8 decoder slots, empty ones included.
            ' The second pass stops at the first empty id, so slots after an empty one get no
            ' settings block.
            For i = 0 To 7
                objwriter.WriteLine(active_decoders(i).id)
                objwriter.WriteLine(active_decoders(i).n.ToString)
            Next


            For i = 0 To 7

                ss = active_decoders(i).id

                If (ss = "") Then
                    Exit For

                ElseIf (ss = "uart") Then 'object type
                    objwriter.WriteLine(uart_decoders(active_decoders(i).n).baud_txt)
                    objwriter.WriteLine(uart_decoders(active_decoders(i).n).bits_per_trans_index.ToString)
                    objwriter.WriteLine(uart_decoders(active_decoders(i).n).channel.ToString)
                    objwriter.WriteLine(uart_decoders(active_decoders(i).n).inversed_logic.ToString)
                    objwriter.WriteLine(uart_decoders(active_decoders(i).n).lsb.ToString)
                    objwriter.WriteLine(uart_decoders(active_decoders(i).n).parity.ToString)
                    objwriter.WriteLine(active_decoders(i).show.ToString)
                    objwriter.WriteLine(uart_decoders(active_decoders(i).n).used.ToString)

                ElseIf (ss = "spi") Then 'object type
                    objwriter.WriteLine(spi_decoders(active_decoders(i).n).bits_per_transfer_index.ToString)
                    objwriter.WriteLine(spi_decoders(active_decoders(i).n).cs_ch.ToString)
                    objwriter.WriteLine(spi_decoders(active_decoders(i).n).cs_high.ToString)
                    objwriter.WriteLine(spi_decoders(active_decoders(i).n).lsb.ToString)
                    objwriter.WriteLine(spi_decoders(active_decoders(i).n).miso_ch.ToString)
                    objwriter.WriteLine(spi_decoders(active_decoders(i).n).mode_index.ToString)
                    objwriter.WriteLine(spi_decoders(active_decoders(i).n).mosi_ch.ToString)
                    objwriter.WriteLine(spi_decoders(active_decoders(i).n).sck_ch.ToString)
                    objwriter.WriteLine(active_decoders(i).show.ToString)
                    objwriter.WriteLine(spi_decoders(active_decoders(i).n).used.ToString)
                    objwriter.WriteLine(spi_decoders(active_decoders(i).n).chk_miso.ToString)
                    objwriter.WriteLine(spi_decoders(active_decoders(i).n).chk_mosi.ToString)

                ElseIf (ss = "i2c") Then 'object type
                    objwriter.WriteLine(i2c_decoders(active_decoders(i).n).scl_ch)
                    objwriter.WriteLine(i2c_decoders(active_decoders(i).n).sda_ch)
                    objwriter.WriteLine(i2c_decoders(active_decoders(i).n).add_8)
                    objwriter.WriteLine(active_decoders(i).show.ToString)
                    objwriter.WriteLine(i2c_decoders(active_decoders(i).n).used)

                ElseIf (ss = "maple") Then 'object type
                    objwriter.WriteLine(maple_decoders(active_decoders(i).n).sdcka_ch)
                    objwriter.WriteLine(maple_decoders(active_decoders(i).n).sdckb_ch)
                    objwriter.WriteLine(maple_decoders(active_decoders(i).n).add_packet_info)
                    objwriter.WriteLine(active_decoders(i).show.ToString)
                    objwriter.WriteLine(maple_decoders(active_decoders(i).n).used)

                ElseIf (ss = "onewire") Then 'object type
                    objwriter.WriteLine(onewire_decoders(active_decoders(i).n).channel)
                    objwriter.WriteLine(active_decoders(i).show.ToString)
                    objwriter.WriteLine(onewire_decoders(active_decoders(i).n).used)


                ElseIf (ss = "manchester") Then 'object type
                    objwriter.WriteLine(manchester_decoders(active_decoders(i).n).channel)
                    objwriter.WriteLine(manchester_decoders(active_decoders(i).n).biphase)
                    objwriter.WriteLine(manchester_decoders(active_decoders(i).n).logic10)
                    objwriter.WriteLine(active_decoders(i).show.ToString)
                    objwriter.WriteLine(manchester_decoders(active_decoders(i).n).used)

                ElseIf (ss = "lin") Then 'object type
                    objwriter.WriteLine(lin_decoders(active_decoders(i).n).channel)
                    objwriter.WriteLine(lin_decoders(active_decoders(i).n).v2)
                    objwriter.WriteLine(lin_decoders(active_decoders(i).n).used)
                    objwriter.WriteLine(active_decoders(i).show.ToString)

                ElseIf (ss = "can") Then 'object type
                    objwriter.WriteLine(can_decoders(active_decoders(i).n).channel)
                    objwriter.WriteLine(can_decoders(active_decoders(i).n).baud_txt)
                    objwriter.WriteLine(can_decoders(active_decoders(i).n).used)
                    objwriter.WriteLine(active_decoders(i).show.ToString)
                End If
            Next 'end for each possible stream active

            ' Newlines become "#newline#" so the text fits on one line. CRLF is turned into LF
            ' first, so each CRLF becomes one marker rather than two.
            Dim zz As String
            zz = Replace(Replace(Form_sl2_gen.serial_data_text.Text, vbCrLf, vbLf), vbLf, "#newline#")
            objwriter.WriteLine(zz)

            objwriter.WriteLine(virtual_datum.ToString)

            objwriter.Close()
        End Using

        ' The text writer is closed by this point; the bytes are read back and the read stream is
        ' closed before File.Create truncates the same path.
        Dim objreader As New System.IO.StreamReader(filename)
        Dim arrbytReturn() As Byte 'the file's content
        'gzip-compress the selected file
        Dim sourcestream As IO.Stream = objreader.BaseStream
        ReDim arrbytReturn(CInt(sourcestream.Length) - 1)
        sourcestream.Read(arrbytReturn, 0, arrbytReturn.Length)
        sourcestream.Close()
        'open target file as output stream and gzip-compress the selected file before saving it
        Dim targetstream As IO.Stream = IO.File.Create(filename)
        ' Closing the GZipStream flushes the compressed data and also closes targetstream.
        Dim objCompress As New System.IO.Compression.GZipStream(targetstream, System.IO.Compression.CompressionMode.Compress)
        objCompress.Write(arrbytReturn, 0, arrbytReturn.Length)
        objCompress.Close()

    End Sub

    ''' <summary>
    ''' Writes the older plain format. The header is "scanalogic" with sample_period_ms, followed by
    ''' one line per brute_samples value up to n_samples_v2 - 1, then markers, dt entries and
    ''' legends; no view or decoder state is written, and there is no compression.
    ''' </summary>
    Public Sub save_data_stream_uncompressed(ByVal filename As String)
        Dim i, j As Integer

        Using objwriter As New System.IO.StreamWriter(filename, False)

            objwriter.WriteLine("scanalogic")
            objwriter.WriteLine(sample_period_ms)
            objwriter.WriteLine(n_samples_v2)

            For i = 0 To 3
                For j = 0 To n_samples_v2 - 1
                    objwriter.WriteLine(brute_samples(i, j))
                Next
            Next

            objwriter.WriteLine(marker_count)
            If (marker_count <> 0) Then
                For j = 0 To marker_count - 1
                    objwriter.WriteLine(markers(j))
                Next
                For j = 0 To marker_count - 1
                    objwriter.WriteLine(markers_names(j))
                Next
            End If

            'save dt
            objwriter.WriteLine(dt_count)
            If (dt_count <> 0) Then
                For j = 0 To dt_count - 1
                    objwriter.WriteLine(dt1(j))
                Next

                For j = 0 To dt_count - 1
                    objwriter.WriteLine(dt2(j))
                Next

                For j = 0 To dt_count - 1
                    objwriter.WriteLine(dt_visible(j))
                Next

                For j = 0 To dt_count - 1
                    objwriter.WriteLine(dt_level(j))
                Next

            End If

            objwriter.WriteLine(setting_legend(0))
            objwriter.WriteLine(setting_legend(1))
            objwriter.WriteLine(setting_legend(2))
            objwriter.WriteLine(setting_legend(3))

            objwriter.Close()
        End Using
    End Sub

    ''' <summary>
    ''' Packs the 0/1 plot samples into bytes, most significant bit first, then picks a path: a
    ''' dialog for a new workspace, otherwise the loaded path. It saves through
    ''' file_system.save_workspace, updates the displayed name and clears the change flags. If the
    ''' save was part of closing, it notifies the device and closes the form.
    ''' </summary>
    Public Sub SaveDataStreamToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SaveDataStreamToolStripMenuItem.Click
        Dim s As Integer
        Dim my_int As Integer


        Dim j As Double
        Dim l As Integer

        For i = 0 To 3
            ' Sample j * 8 + l goes to bit 7 - l. Example: 1,0,1,1,0,0,0,0 gives 128 + 32 + 16 =
            ' 176. With 0/1 values, the sum stays within a Byte.
            For j = 0 To Val(form_scanalogic2.sampling_depth.SelectedItem) / 8
                Dim s1 As Byte = 0
                For l = 0 To 7
                    my_int = plot(i, j * 8 + l)
                    s1 += my_int * (2 ^ (7 - l))
                Next
                brute_samples(i, j) = s1
            Next
        Next

        If (new_work_space = True) Then
            SaveFileDialog1.Filter = "ScanaStudio Workspace (*.sst)|*.sst|Scanalogic File (obsolete) (*.scl)|*.scl|All Files (*.*)|*.*"

            SaveFileDialog1.FilterIndex = 1
            SaveFileDialog1.FileName = ""
            SaveFileDialog1.ShowDialog()

            ' An empty file name means the dialog was cancelled; timer_stay_alive is re-enabled,
            ' nothing is saved and the program stays open.
            If (SaveFileDialog1.FileName = "") Then
                timer_stay_alive.Enabled = True
                closing_app = False
                Exit Sub

            End If

        Else
            ' An existing workspace is saved back to its loaded path without asking.
            SaveFileDialog1.FileName = loaded_file_path
        End If

        file_system.save_workspace(SaveFileDialog1.FileName)


        ' Names over 50 characters are shown as "..." plus their tail, while loaded_file_path
        ' keeps the full path for the next save.
        If (Len(SaveFileDialog1.FileName) > 50) Then
            ' The start index Len - 45 with length 46 keeps the last 46 characters.
            loaded_file_name = "..." & Mid(SaveFileDialog1.FileName, Len(SaveFileDialog1.FileName) - 45, 46)
            loaded_file_path = SaveFileDialog1.FileName
        Else
            loaded_file_name = SaveFileDialog1.FileName
            loaded_file_path = SaveFileDialog1.FileName
        End If

        update_title()
        log("Data stream saved to """ & SaveFileDialog1.FileName & """", True)

        ' Clearing the flags makes the next save reuse the path, and timer_handle sees
        ' changes_occured flip and refreshes the title.
        changes_occured = False
        new_work_space = False

        ' When the save came from closing the app, usb_data(0) is set to &H7 and sent to an online
        ' device before the form closes.
        If (closing_app = True) Then
            If (device_online = True) Then
                usb_data(0) = &H7
                s = avr_hid.hid_write(usb_data)
            End If
            Me.Close()
            Exit Sub
        End If
    End Sub


    Private Sub FromFileToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' Shows the application's base directory in a message box.
        MsgBox(AppDomain.CurrentDomain.BaseDirectory, , "SCANALOGIC 2")
    End Sub

    Private Sub ExitToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ExitToolStripMenuItem.Click
        Me.Close()
    End Sub

    Private Sub CustomizeColorsToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CustomizeColorsToolStripMenuItem.Click
        With form_config
            .Show()
        End With
    End Sub
End Class
