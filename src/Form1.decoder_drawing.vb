' Provides the drawing helpers for the main form. GDI+ builds rounded-rectangle outlines and
' fills, and OpenGL draws decoder boxes and bitmap text over the waveform. draw_decoder walks a
' decoder's std_bytes array in sample order and draws each entry that overlaps the visible sample
' window. For each such entry it draws a shaded box and the longest of four text lines that fits
' inside it. The sample-to-GL conversions scale by eight over the PictureBox1 width, and
' build_zoom_levels uses the inverse to fill grid_zoom_levels. The clearing routines reset the FFT
' flags and the decoder slots so that later draws start from empty data.
Imports System
Imports System.Math
Imports System.Drawing
Imports System.Drawing.Drawing2D
Imports System.Timers
Imports System.Drawing.Imaging
Imports Tao
Imports Tao.FreeGlut
Imports Tao.OpenGl
Imports Tao.Platform.Windows
Imports Microsoft.Win32
Imports System.IO.Ports
Imports System.IO
Imports System.Threading.Thread
Imports ScanaStudio.Starter_fn
Imports ScanaStudio.Action_log

Imports ScanaStudio.general_functions

Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    Public Const TIME_TABLE_Y_OFFSET As Integer = 45

    ''' <summary>
    ''' Flags every FFT slot for a rebuild, wipes the cached spectra and unticks the four channel
    ''' boxes and show_fft. fft_state must be at least as long as fft_need_rebuild, because both are
    ''' indexed by the same loop.
    ''' </summary>
    Public Sub fft_set_all_channels_need_rebuild()
        Dim i As Integer
        For i = 0 To fft_need_rebuild.Length - 1
            fft_need_rebuild(i) = True
            fft_state(i) = 0 ' FFT of CHn runs again on the new samples
        Next
        ' The spectra of the earlier data are neither shown nor ticked.
        Array.Clear(fft_plot, 0, fft_plot.Length)
        Array.Clear(dft, 0, dft.Length)
        fftch1.Checked = False
        fftch2.Checked = False
        fftch3.Checked = False
        fftch4.Checked = False
        show_fft = False
    End Sub
    ''' <summary>
    ''' Labels the five recent-file menu items from recent_files(0) to recent_files(4), so
    ''' recent_files needs at least five entries. A path longer than 50 characters keeps only its
    ''' last 46 characters behind "...". A Nothing entry has Len 0 and takes the short branch.
    ''' </summary>
    Public Sub update_recent_file_menu()
        Dim i As Integer = 0

        Dim d As String
        ' Example: for a 60-character path, Mid(s, 15, 46) returns characters 15 to 60, so the
        ' label is 49 characters long.
        If Len(recent_files(i)) > 50 Then
            d = "..." + Mid(recent_files(i), Len(recent_files(i)) - 45, 46)
        Else
            d = recent_files(i)
        End If
        Rc1ToolStripMenuItem.Text = d

        i = 1
        If Len(recent_files(i)) > 50 Then
            d = "..." + Mid(recent_files(i), Len(recent_files(i)) - 45, 46)
        Else
            d = recent_files(i)
        End If
        Rc2ToolStripMenuItem.Text = d

        i = 2
        If Len(recent_files(i)) > 50 Then
            d = "..." + Mid(recent_files(i), Len(recent_files(i)) - 45, 46)
        Else
            d = recent_files(i)
        End If
        Rc3ToolStripMenuItem.Text = d

        i = 3
        If Len(recent_files(i)) > 50 Then
            d = "..." + Mid(recent_files(i), Len(recent_files(i)) - 45, 46)
        Else
            d = recent_files(i)
        End If
        Rc4ToolStripMenuItem.Text = d

        i = 4
        If Len(recent_files(i)) > 50 Then
            d = "..." + Mid(recent_files(i), Len(recent_files(i)) - 45, 46)
        Else
            d = recent_files(i)
        End If
        Rc5ToolStripMenuItem.Text = d
    End Sub
    ''' <summary>
    ''' Greys out the compare controls and unticks show-compare, which hides the compared waveform.
    ''' </summary>
    Public Sub disable_compare_wavefrom()
        ts_skew_compare.Enabled = False
        ts_show_compare.Enabled = False
        ts_show_compare.Checked = False
        ShowComparedWavefromToolStripMenuItem.Enabled = False
    End Sub
    Public Sub log(ByVal log_text As String, ByVal prioritary As Boolean)

    End Sub

    ''' <summary>
    ''' Reallocates all eight decoder slots before clearing them, so any earlier decoded bytes are
    ''' dropped rather than reused.
    ''' </summary>
    Public Sub clear_all_decoders()
        Dim i As Integer
        For i = 0 To 7
            ' New Boolean(8) has indices 0 to 8, which covers the 0..7 range that clear_decoding
            ' resets.
            active_decoders(i).channels_used = New Boolean(8) {}
            active_decoders(i).std_bytes = New std_byte(DEC_N_STD_BYTES) {}
            Dim j As Integer
            For j = 0 To DEC_N_STD_BYTES
                ' Each entry gets four dec_text items (0..3) because draw_decoder reads
                ' dec_text(0) to dec_text(3) for its candidate text lines.
                active_decoders(i).std_bytes(j).dec_text = New decoder_text(3) {}
            Next
        Next
        ' Each call resets all eight slots whatever channel is passed, so after this loop every
        ' slot is idle and reorganise_active_enc_list has run.
        For i = 0 To n_channels - 1
            clear_decoding(i)
        Next i
        For i = 0 To 7
            active_decoders(i).id = ""
            uart_decoders(i).used = False
        Next
    End Sub
    ''' <summary>
    ''' Empties every slot's id and channels_used(0..7), then reorganises the active decoder list
    ''' and unticks the FFT toolbar button. channels_used must already hold at least eight entries,
    ''' as clear_all_decoders allocates.
    ''' </summary>
    Public Sub clear_decoding(ByVal channel As Object)
        '--- Remove all decoding that could overlay with the new layer.

        Dim i, j As Integer

        For i = 0 To 7
            active_decoders(i).id = ""
            For j = 0 To 7
                active_decoders(i).channels_used(j) = False
            Next j
        Next i

        reorganise_active_enc_list()

        ts_fft.Checked = False

    End Sub


    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)


    End Sub
    ''' <summary>
    ''' Returns the pixel step used for smoothing: floor of pixels per sample, where samples per
    ''' pixel is hi_res_sample_length divided by render_factor_x100/100. Example: factor 100 and
    ''' length 0.1 give 10 pixels per sample, so the result is 10. Length 0.5 gives 2, which falls
    ''' below 5 and returns 1.
    ''' </summary>
    Public Function set_smothing_step(ByVal hi_res_sample_length As Double)
        Dim smothing_step As Integer

        Dim render_factor As Double
        Dim samples_per_pixel As Double

        render_factor = render_factor_x100 / 100
        If hi_res_sample_length > 0 Then
            samples_per_pixel = (hi_res_sample_length / render_factor)
            smothing_step = Floor(1 / samples_per_pixel)
        End If
        ' Steps under 5 collapse to 1. This includes a length of zero or less, where smothing_step
        ' stays 0.
        If smothing_step < 5 Then
            set_smothing_step = 1
        Else
            set_smothing_step = smothing_step
        End If
    End Function

    ''' <summary>
    ''' Calls the main overload with a one-pixel border inset.
    ''' </summary>
    Private Sub RoundRectPath(ByVal Path As Drawing2D.GraphicsPath,
                          ByVal Rect As Rectangle, ByVal ArcSize As Integer)
        RoundRectPath(Path, Rect, ArcSize, 1)

    End Sub

    ''' <summary>
    ''' Adds four quarter arcs, each in an ArcSize square at one corner. GraphicsPath joins
    ''' consecutive arcs with straight segments, and those segments form the edges. Example: Rect
    ''' (10,20,100,40), ArcSize 12 and BorderWidth 1 give X = 97 and Y = 47.
    ''' </summary>
    Private Sub RoundRectPath(ByVal Path As Drawing2D.GraphicsPath,
                          ByVal Rect As Rectangle, ByVal ArcSize As Integer,
                          ByVal BorderWidth As Integer)

        Dim B As RectangleF
        Dim Y As Integer
        Dim X As Integer

        B = New RectangleF(Rect.Location,
                          New SizeF(ArcSize, ArcSize))
        ' Starting a new figure keeps the first arc from being joined to any earlier figure
        ' already in Path.
        Path.StartFigure()

        ' Insetting the right and bottom arcs by BorderWidth keeps a pen of that width inside
        ' Rect.
        Y = Rect.Y + Rect.Height - ArcSize - BorderWidth
        X = Rect.X + Rect.Width - ArcSize - BorderWidth

        With Path
            'Top left arc
            .AddArc(New Rectangle(Rect.X, Rect.Y, ArcSize, ArcSize), _
                    180, 90)

            'Top right arc
            .AddArc(New Rectangle(X, Rect.Y, ArcSize, ArcSize), _
                    270, 90)

            'Bottom right arc
            .AddArc(New Rectangle(X, Y, ArcSize, ArcSize), _
                    0, 90)

            'Bottom left arc
            .AddArc(New Rectangle(Rect.X, Y, ArcSize, ArcSize), _
                    90, 90)

            ' Closing the figure adds the left edge from the bottom-left arc back to the first
            ' arc.
            .CloseFigure()
        End With
    End Sub

    ''' <summary>
    ''' Strokes the outline with a one-pixel pen in Color1. If the width is under two thirds of
    ''' ArcSize, the arc shrinks to the width, and a width of 2 or less draws nothing. Example:
    ''' ArcSize 12 sets the limit at 8, so width 6 uses ArcSize 6.
    ''' </summary>
    Private Sub DrawRoundRect(ByVal gr As Graphics, ByVal Rect As Rectangle, ByVal Color1 As Color, ByVal ArcSize As Integer)
        If Rect.Width < ArcSize * 2 / 3 Then
            If Rect.Width > 2 Then
                ArcSize = Rect.Width
            Else
                Return
            End If
        End If
        Using GPath As New Drawing2D.GraphicsPath
            RoundRectPath(GPath, Rect, ArcSize)
            Using draw_pen As New Pen(Color1)
                gr.DrawPath(draw_pen, GPath)
            End Using
        End Using
    End Sub
    ''' <summary>
    ''' Fills the same path with a solid brush; unlike DrawRoundRect, it has no narrow-width check.
    ''' </summary>
    Private Sub FillRoundRect(ByVal gr As Graphics, ByVal Rect As Rectangle, ByVal Color1 As Color, ByVal ArcSize As Integer)
        Using GPath As New Drawing2D.GraphicsPath
            RoundRectPath(GPath, Rect, ArcSize)
            Using fill_brush As New SolidBrush(Color1)
                gr.FillPath(fill_brush, GPath)
            End Using
        End Using
    End Sub

    ''' <summary>
    ''' Fills the rounded shape with a vertical Color1-to-Color2 gradient and can add a marker above
    ''' it. A shape narrower than two thirds of ArcSize and at most 2 pixels wide gets no fill but
    ''' still gets the marker.
    ''' </summary>
    Private Sub LinearFillRoundRect(ByVal gr As Graphics,
                                ByVal Rect As Rectangle,
                                ByVal Color1 As Color,
                                ByVal Color2 As Color,
                                ByVal ArcSize As Integer,
                                ByVal is_highligh As Boolean)
        Dim RectangleX = Rect
        ' The gradient starts 35 pixels above the shape, so the shape's top
        ' already shows part of the way to Color2. For a 35-pixel-high shape, the top is halfway
        ' between the colours.
        RectangleX.Y -= (35)
        RectangleX.Height += (35)

        ' Uses the same narrow-width rule as DrawRoundRect, so both helpers agree on which arc
        ' size a thin box gets.
        If Rect.Width < ArcSize * 2 / 3 Then
            If Rect.Width > 2 Then
                ArcSize = Rect.Width
            Else
                ' Skips only the fill; the highlight marker below still runs.
                GoTo no_roundrect
            End If
        End If
        Using GPath As New Drawing2D.GraphicsPath
            RoundRectPath(GPath, Rect, ArcSize)
            Using LGBrush As New Drawing2D.LinearGradientBrush(RectangleX, Color1, Color2, LinearGradientMode.Vertical)
                gr.FillPath(LGBrush, GPath)
            End Using
        End Using
no_roundrect:
        ' Draws a 4-pixel line with an 8-pixel pen starting 16 pixels above the top at the
        ' horizontal centre. Example: X 100, width 40 and Y 50 draw from (120,34) to (120,38).
        ' Rect is a structure passed ByVal, so these edits stay local.
        If is_highligh Then
            Using my_pen As New Pen(setting_c_cur(current_profile), 8)
                my_pen.EndCap = LineCap.Triangle
                Rect.X = Rect.X + Rect.Width / 2
                Rect.Y = Rect.Y - 16
                Rect.Height = 16
                Rect.Width = 16
                gr.DrawLine(my_pen, Rect.X, Rect.Y, Rect.X, Rect.Y + 4)
            End Using
        End If

    End Sub
    ''' <summary>
    ''' Outlines the rectangle in a fixed RGB colour, with anim_max_steps as the arc size.
    ''' </summary>
    Public Sub DrawPlate(ByVal gr As Graphics, ByVal Rect As Rectangle)
        DrawRoundRect(gr, Rect, Color.FromArgb(217, 83, 51), anim_max_steps)
    End Sub
    ''' <summary>
    ''' Draws four corner arcs of diameter m_diameter and connects them with lines inset by half the
    ''' diameter. Unlike RoundRectPath, it applies no border inset, so the right and bottom edges
    ''' sit at exactly x1+x2 and y1+y2. Example: rect (0,0,100,50) with diameter 20 gives a top line
    ''' from x 10 to x 90.
    ''' </summary>
    Public Sub DrawRoundedRectangle(ByVal objGraphics As System.Drawing.Graphics,
     ByVal rect As System.Drawing.Rectangle,
     ByVal m_diameter As Integer, ByVal draw_pen As Pen)

        ' draw the rounded rectangle
        Dim x1 As Integer = rect.X
        Dim y1 As Integer = rect.Y
        Dim x2 As Integer = rect.Width
        Dim y2 As Integer = rect.Height
        Dim base_rectangle As RectangleF
        Dim arcRectangle As RectangleF

        base_rectangle = New RectangleF(x1, y1, x2, y2)
        arcRectangle = New RectangleF(base_rectangle.Location, New SizeF(m_diameter, m_diameter))
        objGraphics.DrawArc(draw_pen, arcRectangle, 180, 90)
        ' CInt rounds half to even, so a diameter of 5 gives an inset of 2.
        objGraphics.DrawLine(draw_pen, x1 + CInt(m_diameter / 2), y1, x1 + x2 - CInt(m_diameter / 2), y1)

        ' One arc rectangle is moved corner to corner, changing X, then Y, then X, which walks it
        ' clockwise from top-left.
        arcRectangle.X = base_rectangle.Right - m_diameter
        objGraphics.DrawArc(draw_pen, arcRectangle, 270, 90)
        objGraphics.DrawLine(draw_pen, x1 + x2, y1 + CInt(m_diameter / 2), x1 + x2, y1 + y2 - CInt(m_diameter / 2))

        arcRectangle.Y = base_rectangle.Bottom - m_diameter
        objGraphics.DrawArc(draw_pen, arcRectangle, 0, 90)
        objGraphics.DrawLine(draw_pen, x1 + CInt(m_diameter / 2), y1 + y2, x1 + x2 - CInt(m_diameter / 2), y1 + y2)

        arcRectangle.X = base_rectangle.Left
        objGraphics.DrawArc(draw_pen, arcRectangle, 90, 90)
        objGraphics.DrawLine(draw_pen, x1, y1 + CInt(m_diameter / 2), x1, y1 + y2 - CInt(m_diameter / 2))

    End Sub
    ''' <summary>
    ''' Starts at index 0 on every call. The walk ends at the first entry whose start equals its
    ''' stop; entries freshly allocated by clear_all_decoders meet this. It also returns at the
    ''' first entry wholly past the window, so entries must be sorted by sample and end with such a
    ''' terminator.
    ''' </summary>
    Public Sub draw_decoder(ByVal active_dec As Integer)
        Dim dec_text As String = ""
        Dim i As Integer = 0
        Dim alpha As Single
        Dim txt_lines(3) As String
        Dim continuous_loop As Boolean = True
        Const H_MARGIN As Integer = 9
        Const V_MARGIN As Integer = 5
        ' Both margins become GL offsets. h_margin_t also serves as the estimated width of one
        ' glyph when fitting text.
        Dim h_margin_t = glc_pixel_to_gloffset(H_MARGIN, True)
        Dim v_margin_t = glc_pixel_to_gloffset(V_MARGIN, True)
        ' Subtracted from the vertical centre to lower the text baseline; a 750-pixel-high view
        ' gives 0.01.
        Dim v_scale As Single = (7.5 / (form_main.PictureBox1.Height))
        Dim str_to_display As String
        Dim ch As Integer
        Dim x1 As Single
        Dim x2 As Single
        Dim y1 As Single
        Dim y2 As Single
        Dim dx As Single
        Dim highlight_text_w As Single
        Dim text_x As Single
        Dim text_color As Color = Color.FromArgb(160, setting_c_bg(current_profile))

        ' The clamped value is written back, so the slot keeps an alpha_level within 0..255.
        If active_decoders(active_dec).alpha_level > 255 Then active_decoders(active_dec).alpha_level = 255
        If active_decoders(active_dec).alpha_level < 0 Then active_decoders(active_dec).alpha_level = 0

        Dim i_start As Integer = start_sample()
        Dim i_stop As Integer = start_sample() + samples_per_screen()
        While continuous_loop
            If active_decoders(active_dec).std_bytes(i).start_sample = active_decoders(active_dec).std_bytes(i).stop_sample Then continuous_loop = False : Exit While ' No more valid decodings available
            If active_decoders(active_dec).std_bytes(i).stop_sample > i_stop And active_decoders(active_dec).std_bytes(i).start_sample > i_stop Then Return

            ' An entry is drawn when its start or its stop falls inside the window. An entry that
            ' spans the whole window with both ends outside is not drawn.
            If ((active_decoders(active_dec).std_bytes(i).start_sample >= i_start And active_decoders(active_dec).std_bytes(i).start_sample <= i_stop) Or (active_decoders(active_dec).std_bytes(i).stop_sample >= i_start And active_decoders(active_dec).std_bytes(i).stop_sample <= i_stop)) Then
                str_to_display = ""
                ch = active_decoders(active_dec).std_bytes(i).ch
                x1 = active_decoders(active_dec).std_bytes(i).glx1
                x2 = active_decoders(active_dec).std_bytes(i).glx2
                y1 = active_decoders(active_dec).std_bytes(i).gly1
                y2 = active_decoders(active_dec).std_bytes(i).gly2
                dx = (x2 - x1)
                ' A box no wider than v_margin_t is widened to that size if it is highlighted, so
                ' it stays visible; otherwise it is skipped.
                If dx <= v_margin_t Then
                    If (active_decoders(active_dec).std_bytes(i).dec_text(0).txt_hex <> "" And active_decoders(active_dec).std_bytes(i).dec_text(0).txt_decimal <> "") And does_byte_need_highligh(active_decoders(active_dec).std_bytes(i).dec_text(0).data) Then
                        x2 = v_margin_t + x1
                    Else
                        GoTo next_byte
                    End If
                End If

                ' Fill alpha is (level-55)/255, so level 255 gives about 0.78 and any level of 55
                ' or less gives 0. The outlines use the full level/255.
                alpha = (active_decoders(active_dec).alpha_level - 55) / 255
                If alpha < 0 Then alpha = 0
                ' Highlighting needs non-empty hex and decimal text plus does_byte_need_highligh
                ' on dec_text(0).data. The box is then filled in the cursor colour, with a faint
                ' background-coloured band and outline, and the text is drawn in the background
                ' colour.
                If (active_decoders(active_dec).std_bytes(i).dec_text(0).txt_hex <> "" And active_decoders(active_dec).std_bytes(i).dec_text(0).txt_decimal <> "") And does_byte_need_highligh(active_decoders(active_dec).std_bytes(i).dec_text(0).data) Then

                    Gl.glBegin(Gl.GL_POLYGON)

                    Gl.glColor4f(setting_c_cur(current_profile).R / 255, setting_c_cur(current_profile).G / 255, setting_c_cur(current_profile).B / 255, alpha)
                    Gl.glVertex2f(x1, y1)
                    Gl.glVertex2f(x2, y1)
                    Gl.glVertex2f(x2, y2)
                    Gl.glVertex2f(x1, y2)
                    Gl.glEnd()

                    Gl.glBegin(Gl.GL_POLYGON)


                    Gl.glColor4f(setting_c_bg(current_profile).R / 255, setting_c_bg(current_profile).G / 255, setting_c_bg(current_profile).B / 255, alpha / 10)
                    ' (y1+2*y2)/3 lies one third of the way from y2 toward y1; with y1 0.3 and y2
                    ' 0 it is 0.1, so the band covers the third nearest y2.
                    Gl.glVertex2f(x1, (y1 + (2 * y2)) / 3)
                    Gl.glVertex2f(x2, (y1 + (2 * y2)) / 3)

                    Gl.glColor4f(setting_c_bg(current_profile).R / 255, setting_c_bg(current_profile).G / 255, setting_c_bg(current_profile).B / 255, alpha / 10)

                    Gl.glVertex2f(x2, y2)
                    Gl.glVertex2f(x1, y2)

                    Gl.glEnd()

                    Gl.glLineWidth(1)

                    Gl.glBegin(Gl.GL_LINES)

                    ' Dividing by 512 halves each component, so the top and right edges are darker
                    ' than the bottom and left; R 200 becomes about 0.39.
                    Gl.glColor4f((setting_c_bg(current_profile).R / 512), setting_c_bg(current_profile).G / 512, setting_c_bg(current_profile).B / 512, active_decoders(active_dec).alpha_level / 255)
                    Gl.glVertex2f(x1, y1)
                    Gl.glVertex2f(x2, y1)
                    Gl.glVertex2f(x2, y1)
                    Gl.glVertex2f(x2, y2)

                    Gl.glColor4f(setting_c_bg(current_profile).R / 255, setting_c_bg(current_profile).G / 255, setting_c_bg(current_profile).B / 255, active_decoders(active_dec).alpha_level / 255)
                    Gl.glVertex2f(x2, y2)
                    Gl.glVertex2f(x1, y2)
                    Gl.glVertex2f(x1, y2)
                    Gl.glVertex2f(x1, y1)

                    Gl.glEnd()

                    text_color = setting_c_bg(current_profile)
                Else
                    ' For a plain entry, the first two vertices take the background colour and the
                    ' last two take a channel-derived colour. Lines and text then use the cursor
                    ' colour.
                    Gl.glBegin(Gl.GL_POLYGON)
                    Gl.glColor4f(setting_c_bg(current_profile).R / 255, setting_c_bg(current_profile).G / 255, setting_c_bg(current_profile).B / 255, alpha)
                    Gl.glVertex2f(x1, y1)
                    Gl.glVertex2f(x2, y1)

                    ' Change background color based on theme


                    If current_profile = 1 Then
                        Dim r_bg, g_bg, b_bg As Double
                        r_bg = ((CInt(pen_ch(ch).Color.R) + setting_c_bg(current_profile).R) / 512)
                        g_bg = ((CInt(pen_ch(ch).Color.G) + setting_c_bg(current_profile).G) / 512)
                        b_bg = ((CInt(pen_ch(ch).Color.B) + setting_c_bg(current_profile).B) / 512)
                        Gl.glColor4f(r_bg, g_bg, b_bg, alpha)

                    Else
                        Gl.glColor4f((pen_ch(ch).Color.R / 512), pen_ch(ch).Color.G / 512, pen_ch(ch).Color.B / 512, alpha)
                    End If
                    'Fin Change background
                    Gl.glVertex2f(x2, y2)
                    Gl.glVertex2f(x1, y2)

                    Gl.glEnd()

                    Gl.glBegin(Gl.GL_POLYGON)


                    Gl.glColor4f(setting_c_cur(current_profile).R / 255, setting_c_cur(current_profile).G / 255, setting_c_cur(current_profile).B / 255, alpha / 10)
                    Gl.glVertex2f(x1, (y1 + (2 * y2)) / 3)
                    Gl.glVertex2f(x2, (y1 + (2 * y2)) / 3)

                    Gl.glColor4f(setting_c_cur(current_profile).R / 255, setting_c_cur(current_profile).G / 255, setting_c_cur(current_profile).B / 255, alpha / 10)

                    Gl.glVertex2f(x2, y2)
                    Gl.glVertex2f(x1, y2)

                    Gl.glEnd()

                    Gl.glLineWidth(1)

                    Gl.glBegin(Gl.GL_LINES)

                    Gl.glColor4f((setting_c_cur(current_profile).R / 512), setting_c_cur(current_profile).G / 512, setting_c_cur(current_profile).B / 512, active_decoders(active_dec).alpha_level / 255)
                    Gl.glVertex2f(x1, y1)
                    Gl.glVertex2f(x2, y1)
                    Gl.glVertex2f(x2, y1)
                    Gl.glVertex2f(x2, y2)

                    Gl.glColor4f(setting_c_cur(current_profile).R / 255, setting_c_cur(current_profile).G / 255, setting_c_cur(current_profile).B / 255, active_decoders(active_dec).alpha_level / 255)
                    Gl.glVertex2f(x2, y2)
                    Gl.glVertex2f(x1, y2)
                    Gl.glVertex2f(x1, y2)
                    Gl.glVertex2f(x1, y1)

                    Gl.glEnd()

                    text_color = setting_c_cur(current_profile)
                End If
                ' Builds four candidate lines from pre_txt, then hex or decimal text, then the
                ' ASCII equivalent when that option is ticked, then post_text. Hex is used only
                ' when the hex option is on and the entry has hex text.
                For j As Integer = 0 To 3
                    txt_lines(j) = active_decoders(active_dec).std_bytes(i).dec_text(j).pre_txt
                    If form_dec_main.show_in_hex_format.Checked And active_decoders(active_dec).std_bytes(i).dec_text(j).txt_hex <> "" Then
                        txt_lines(j) = txt_lines(j) + active_decoders(active_dec).std_bytes(i).dec_text(j).txt_hex
                    Else
                        txt_lines(j) = txt_lines(j) + active_decoders(active_dec).std_bytes(i).dec_text(j).txt_decimal
                    End If
                    If form_dec_main.show_ascii.Checked Then
                        txt_lines(j) = txt_lines(j) + active_decoders(active_dec).std_bytes(i).dec_text(j).asci_chr_equiv
                    End If

                    txt_lines(j) = txt_lines(j) + active_decoders(active_dec).std_bytes(i).dec_text(j).post_text
                Next
                ' Takes the first line whose estimated width fits inside dx, so lines are tried
                ' from 0 to 3. Example: with dx 0.2 and a glyph width of 0.02, a 12-character line
                ' (0.24) fails and an 8-character line (0.16) fits. If none fits, an empty string
                ' is drawn.
                For j As Integer = 0 To 3
                    highlight_text_w = Len(txt_lines(j)) * h_margin_t
                    If (dx) > highlight_text_w Then
                        str_to_display = txt_lines(j)

                        Exit For
                    End If
                Next
                text_x = (x1 + x2) / 2 - highlight_text_w / 2
                ' DrawFlatText exits during zoom, translation or mouse drag, so labels vanish
                ' while the view moves.
                DrawFlatText(str_to_display, 0, 0, text_x, (y1 + y2) / 2 - v_scale, Glut.GLUT_BITMAP_9_BY_15)
            End If
next_byte:
            i += 1
        End While
    End Sub

    Public Sub draw_i2c_decoding(ByVal n_decoder As Integer)

    End Sub
    Public Sub draw_uart_decoder(ByVal n_decoder As Integer)

    End Sub
    ''' <summary>
    ''' Closes the current glBegin block and then the current display list, which requires both to
    ''' be open. It then counts one more zone.
    ''' </summary>
    Public Sub start_new_zone()
        Gl.glEnd()
        Gl.glEndList()

        zone_counter += 1
    End Sub
    Public Sub next_zone()

    End Sub

    ''' <summary>
    ''' Picks k where C_1u*10^k is nearest to x_ratio, stepping k up while the next power is at
    ''' least as close. It then adds one level per k from that value down to 0, each level having
    ''' ten times the scale of the one before. t_step works out to 8.75*sample_period_ms/scale_max.
    ''' </summary>
    Sub build_zoom_levels(ByVal update_value As Boolean)
        Dim i As Integer
        Dim array_count As Integer = 0
        Dim del_x As Double
        Dim max_scale_x = GL_MIN_SCALE

        Dim value_1, value_2 As Double
        Dim x_ratio As Object
        Dim j As Integer = 0

        ' The first ReDim Preserve shrinks the array to one element, so levels from an earlier
        ' build do not survive.
        Array.Clear(grid_zoom_levels, 0, grid_zoom_levels.Count)

        x_ratio = (MIN_GRID_WIDTH_PX * sample_period_ms) / (4000 * max_scale_x)
        Dim k As Integer = 0
        While 1
            value_1 = Abs(x_ratio - (C_1u * (10 ^ k)))
            value_2 = Abs(x_ratio - (C_1u * (10 ^ (k + 1))))
            If (value_1 < value_2) Then Exit While
            k += 1
        End While


        While k >= 0
            max_scale_x = (MIN_GRID_WIDTH_PX * sample_period_ms) / (0.00039999999999999996 * (10 ^ k))


            ReDim Preserve grid_zoom_levels(array_count)
            grid_zoom_levels(array_count).scale_max = max_scale_x
            ' offset_step is the GL offset spanning 70 pixels at this level's maximum scale.
            grid_zoom_levels(array_count).offset_step = 70 / (max_scale_x * form_main.PictureBox1.Width)
            grid_zoom_levels(array_count).t_step = glc_gloffset_to_samples(70 / (max_scale_x * form_main.PictureBox1.Width)) * sample_period_ms
            j = 0
            array_count += 1
            k -= 1
        End While
    End Sub
    ''' <summary>
    ''' Converts a sample count with n*8/width; at width 800, 100 samples give 1.0. n*4*2 is Integer
    ''' arithmetic, so counts above Integer.MaxValue/8 raise OverflowException.
    ''' </summary>
    Public Function glc_samples_to_gloffset(ByVal number_of_samples As Integer) As Single
        glc_samples_to_gloffset = ((number_of_samples * 4 * 2) / ((form_main.PictureBox1.Width)))
    End Function
    ''' <summary>
    ''' Uses the same formula as glc_samples_to_gloffset.
    ''' </summary>
    Public Function glc_sample_to_gloffset(ByVal number_of_samples As Integer) As Single
        glc_sample_to_gloffset = ((number_of_samples * 4 * 2) / ((form_main.PictureBox1.Width)))
    End Function
    ''' <summary>
    ''' Inverse of the conversion above: offset*width/8, so 1.0 at width 800 gives 100 samples.
    ''' </summary>
    Public Function glc_gloffset_to_samples(ByVal offset As Single) As Single
        glc_gloffset_to_samples = ((offset * ((form_main.PictureBox1.Width))) / (2 * 2 * 2))
    End Function


    ''' <summary>
    ''' Sets the raster position to (x,y) in the current GL coordinates, then draws one bitmap glyph
    ''' per character. glutBitmapCharacter advances the raster position after each glyph, so
    ''' characters run left to right.
    ''' </summary>
    Public Sub DrawFlatText(ByVal text As String, ByVal w As Single, ByVal h As Single, ByVal x As Single, ByVal y As Single, ByVal font As IntPtr)


        If zoom_in_progress Or mouse_d = True Or translate_in_progress Then Exit Sub

        Dim is_lightning_enable As Boolean

        If is_lightning_enable Then

        Else

        End If

        Gl.glRasterPos2f(x, y)

        Dim i As Integer
        ' On an error, the failing character is skipped and the remaining characters are still
        ' drawn.
        On Error Resume Next
        For i = 1 To Len(text)

            Glut.glutBitmapCharacter(font, Asc(Mid(text, i, 1)))

        Next i

        If is_lightning_enable Then

        Else

        End If

    End Sub
    ''' <summary>
    ''' Sets a y-down orthographic projection of w by h units translated by (x,y), then prints text
    ''' in the 9x15 font at (5,20) from that origin. Depth, lighting, texture, culling, blending and
    ''' alpha test are switched off while the text is drawn.
    ''' </summary>
    Public Sub DrawFlatText_working(ByVal text As String, ByVal w As Single, ByVal h As Single, ByVal x As Single, ByVal y As Single)
        Dim i As Integer

        Gl.glMatrixMode(Gl.GL_PROJECTION)
        Gl.glPushMatrix() ' Pushes current projection matrix
        Gl.glLoadIdentity() ' Resets

        Glu.gluOrtho2D(0.0, w, h, 0.0) ' Orthogonal 2D projection (2D coordinate system)
        Gl.glScalef(1, 1, 1) ' Zoom
        Gl.glTranslatef(x, y, 0) ' Translation

        Gl.glMatrixMode(Gl.GL_MODELVIEW)
        Gl.glLoadIdentity()

        ' Saving the depth and lighting bits lets glPopAttrib restore their original enable state
        ' after the glEnable calls below.
        Gl.glPushAttrib(Gl.GL_DEPTH_BUFFER_BIT Or Gl.GL_LIGHTING_BIT)
        Gl.glDisable(Gl.GL_DEPTH_TEST)

        Gl.glDisable(Gl.GL_LIGHTING)
        Dim texture_status As Integer
        ' GL_TEXTURE_2D is not in the saved attribute bits, so its state is read here and
        ' re-enabled only if it was on.
        texture_status = Gl.glIsEnabled(Gl.GL_TEXTURE_2D)

        If texture_status <> 0 Then
            Gl.glDisable(Gl.GL_TEXTURE_2D)
        End If

        Gl.glDisable(Gl.GL_CULL_FACE)

        Gl.glDisable(Gl.GL_BLEND)
        Gl.glDisable(Gl.GL_ALPHA_TEST)

        Gl.glLoadIdentity()

        Gl.glRasterPos2f(5.0, 20.0)

        On Error Resume Next
        For i = 1 To Len(text)

            Glut.glutBitmapCharacter(Glut.GLUT_BITMAP_9_BY_15, Asc(Mid(text, i, 1)))

        Next i

        Gl.glEnable(Gl.GL_DEPTH_TEST)

        If texture_status <> 0 Then
            Gl.glEnable(Gl.GL_TEXTURE_2D)
        End If

        Gl.glEnable(Gl.GL_LIGHTING)

        Gl.glPopAttrib()

        ' Restores the projection matrix pushed at entry and leaves the modelview matrix current
        ' for later geometry.
        Gl.glMatrixMode(Gl.GL_PROJECTION)
        Gl.glPopMatrix()
        Gl.glMatrixMode(Gl.GL_MODELVIEW) ' Just geometry


    End Sub


End Class
