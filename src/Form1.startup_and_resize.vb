' Startup and window handling for the main form. On load it picks a config file, fills the device
' combo lists, docks and closes the child forms, binds their controls to shared globals, starts
' OpenGL on the main picture box, allocates decoder buffers, applies settings and opens a file
' given on the command line. The GL state (hDC, open_gl_loaded, display-list ids,
' redraw_frontbuffer) is shared by init_gl, reinit_gl, gl_resize and the view export, and
' reinit_gl does nothing until init_gl has run. Opening a file goes from the menu handler to
' load_workspace for .sst files and to open_file otherwise, while load_data_stream parses a
' line-per-value text format into the sample, marker and delta-time arrays.
Imports System.IO

Partial Public Class Form1
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Late-bound spacing value that Form1_Load sets to 40.
    ''' </summary>
    Public line_space As Object
    ''' <summary>
    ''' Late-bound, so load_data_stream can store whatever Val returns for the period line of a
    ''' file.
    ''' </summary>
    Public sample_period_ms As Object = 0.001 ' 1 MHz until the sampling rate combo sets it

    ''' <summary>
    ''' Scans forward from each backslash with InStr until none is left, so Last ends on the final
    ''' backslash and the prefix up to it is returned. For "C:\a\b.exe" the backslashes sit at 3 and
    ''' 5, so the result is "C:\a\".
    ''' </summary>
    Public Function GetAppPath() As String
        'Return the absolute path of the application
        Dim Last, pi As Integer
        Dim AppPath As String
        ' EXE Path
        Last = 0
        AppPath = System.Reflection.Assembly.GetExecutingAssembly.Location
        Do
            pi = InStr(Last + 1, AppPath, "\", CompareMethod.Text)
            If pi = 0 Then
                ' Last always points at a backslash once one has been found, so this branch is
                ' taken only when the path has none; Mid of length 0 gives "" and the result is
                ' just "\".
                If Strings.Right(Mid(AppPath, 1, Last), 1) <> "\" Then
                    Return Mid(AppPath, 1, Last) & "\"
                End If
                Return Mid(AppPath, 1, Last)
            End If
            Last = pi
        Loop While (True)
        Return ("")
    End Function

    ''' <summary>
    ''' Takes the device context of PictureBox1 and keeps it in hDC, because reinit_gl re-creates
    ''' the context on that same handle.
    ''' </summary>
    Public Sub init_gl()
        hDC = Tao.Platform.Windows.User.GetDC(form_main.PictureBox1.Handle)
        OpenGL.EnableOpenGL(hDC) ' Init openGL
        Tao.OpenGl.Gl.glMatrixMode(Tao.OpenGl.Gl.GL_PROJECTION)
        Tao.OpenGl.Gl.glEnable(Tao.OpenGl.Gl.GL_DITHER)
        ' Alpha blending with SRC_ALPHA / ONE_MINUS_SRC_ALPHA lets translucent overlays mix with
        ' what is already drawn, and with depth testing off, draw order alone decides what ends up
        ' on top.
        Tao.OpenGl.Gl.glEnable(Tao.OpenGl.Gl.GL_BLEND)
        Tao.OpenGl.Gl.glDisable(Tao.OpenGl.Gl.GL_DEPTH_TEST)
        Tao.OpenGl.Gl.glBlendFunc(Tao.OpenGl.Gl.GL_SRC_ALPHA, Tao.OpenGl.Gl.GL_ONE_MINUS_SRC_ALPHA)
        ' reinit_gl checks this flag, so it is a no-op before the first init_gl.
        open_gl_loaded = True
        ' Reserves one display-list id for the blended waveform background.
        waveform_blended_background_drawlist_id = Tao.OpenGl.Gl.glGenLists(1)
        Tao.FreeGlut.Glut.glutInit() 'this is to init character printing
        app_offset = 0
        redraw_frontbuffer = True
    End Sub

    ''' <summary>
    ''' Destroys and re-creates the context on the stored hDC and repeats the blend and dither
    ''' setup. Unlike init_gl it does not set the matrix mode or call glutInit. It allocates a fresh
    ''' background list id on every call.
    ''' </summary>
    Public Sub reinit_gl()
        If open_gl_loaded = True Then
            OpenGL.DisableOpenGL()
            OpenGL.EnableOpenGL(hDC)
            Tao.OpenGl.Gl.glEnable(Tao.OpenGl.Gl.GL_DITHER)
            Tao.OpenGl.Gl.glEnable(Tao.OpenGl.Gl.GL_BLEND)
            Tao.OpenGl.Gl.glDisable(Tao.OpenGl.Gl.GL_DEPTH_TEST)
            Tao.OpenGl.Gl.glBlendFunc(Tao.OpenGl.Gl.GL_SRC_ALPHA, Tao.OpenGl.Gl.GL_ONE_MINUS_SRC_ALPHA)
            app_offset = 0
            waveform_blended_background_drawlist_id = Tao.OpenGl.Gl.glGenLists(1)
            redraw_frontbuffer = True
        End If
    End Sub

    ''' <summary>
    ''' Emits one unit segment from (0,0) to (1,0) in a fixed colour, so its size and place on
    ''' screen come from whatever matrix is current when it is drawn or replayed.
    ''' </summary>
    Public Sub line(ByVal line_width As Single)
        Tao.OpenGl.Gl.glLineWidth(line_width)
        Tao.OpenGl.Gl.glBegin(Tao.OpenGl.Gl.GL_LINES)
        Tao.OpenGl.Gl.glColor3f(0.0, 1.0, 0.5)

        Tao.OpenGl.Gl.glVertex2f(0, 0)
        Tao.OpenGl.Gl.glVertex2f(1, 0)
        Tao.OpenGl.Gl.glEnd()
    End Sub

    ''' <summary>
    ''' GL_COMPILE records the line into a new display list without drawing it. Each call allocates
    ''' another list and overwrites drawid with its id.
    ''' </summary>
    Public Sub gl_line_list(ByVal line_width As Single)
        drawid = Tao.OpenGl.Gl.glGenLists(1)
        Tao.OpenGl.Gl.glNewList(drawid, Tao.OpenGl.Gl.GL_COMPILE)
        line(line_width)
        Tao.OpenGl.Gl.glEndList()
    End Sub

    ''' <summary>
    ''' Copies references to controls on several forms into globals so that other code can reach
    ''' them directly. Form1_Load must call this before it sets the ch_hidden(y).Text captions,
    ''' because those entries are filled here.
    ''' </summary>
    Public Sub link_component_to_globals()
        ch_hidden(0) = ch_sel_1
        ch_hidden(1) = ch_sel_2
        ch_hidden(2) = ch_sel_3
        ch_hidden(3) = ch_sel_4
        sl2_after_trig_delay_config = form_scanalogic2.after_trigger_delay

        show_h_grid = ShowHorisontalGridToolStripMenuItem
        show_v_grid = ShowVerticalGridToolStripMenuItem

        sl2_center_t_pos = form_scanalogic2.center_trig_pos
        sl2_data_dir_combo_index = form_scanalogic2.data_direction_combo
        dec_show_in_hex = form_dec_main.show_in_hex_format
        dec_show_ascii = form_dec_main.show_ascii
        sl2_close_sc2_config_after_click = form_scanalogic2.close_sc2_config_after_click
        sl2_activate_autorefresh = form_scanalogic2.activate_autorefresh
        sl2_refresh_delay_index = form_scanalogic2.combo_refresh_delay

        sl2_sampling_depth_cbo = form_scanalogic2.sampling_depth
        sl2_sampling_rate_cbo = form_scanalogic2.sampling_rate_combo
        sl2_setting_trig_type_cbo = form_scanalogic2.trigger_type
        sl2_setting_trig_channel_cbo = form_scanalogic2.trigger_channel_combo
        sl2_setting_trig_pos_trackbar = form_scanalogic2.trigger_position
        sl2_setting_add_trig_marker_cb = form_scanalogic2.add_trig_marker

    End Sub

    Public Sub load_child_forms()
        Dim sampling_depth As Object

        'creates sampling depth list
        form_scanalogic2.sampling_depth.Items.Clear()
        ' Fills the depth list with x*124*8 for x = 10, 20 ... 260, e.g. 9920 to 257920, then adds
        ' 261888 below.
        For x As Integer = 10 To 260 Step 10
            ' Each entry is x*992, so x=10 gives 9920 and x=260 gives 257920.
            form_scanalogic2.sampling_depth.Items.Add(CStr((x * 124 * 8)))
        Next
        ' 264*124*8 = 261888, the largest entry.
        form_scanalogic2.sampling_depth.Items.Add(CStr((264 * 124 * 8)))

        form_sl2_gen_timing_options.gen_samp_depth.Items.Clear()
        ' Copies the same strings in the same order, so both depth combos share item indexes.
        For Each sampling_depth In form_scanalogic2.sampling_depth.Items
            form_sl2_gen_timing_options.gen_samp_depth.Items.Add(sampling_depth)
        Next

        ' Each of the three forms is docked and then closed again before this method returns, with
        ' form_wait and form_update loaded in the background in between.
        ika_docking.dock_form(Form_sl2_gen)
        ika_docking.dock_form(form_dec_main)
        ika_docking.dock_form(form_scanalogic2)

        load_form_in_bg(form_wait)
        load_form_in_bg(form_update)

        ika_docking.close_docked_form(Form_sl2_gen)
        ika_docking.close_docked_form(form_dec_main)
        ika_docking.close_docked_form(form_scanalogic2)
    End Sub

    ''' <summary>
    ''' The order matters: the child forms and global links come before init_gl and the caption
    ''' loop, and the settings are loaded before the colours are applied to the picture box and
    ''' comments box.
    ''' </summary>
    Private Sub Form1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim A As String
        Dim i As Integer
        Me.BringToFront()
        config_path = Application.StartupPath & "\config.cfg" 'sets config path
        If System.IO.File.Exists(config_path) Then
            'nothing weird, loads normal config
        Else
            ' Falls back to the default configuration when no config.cfg exists in the startup
            ' folder.
            config_path = Application.StartupPath & "\default_configuration.cfg"
        End If
        temp_img = start_top_button.Image

        build_int2bin_lut()
        ika_docking.initialise_main_dock()
        Me.load_child_forms()
        main_dock.visible = True

        ' The main dock is initialised a second time, after the child forms have been docked and
        ' closed.
        ika_docking.initialise_main_dock()
        local_version = updates.current_version.build
        link_component_to_globals()

        init_gl()

        For y As Integer = 0 To n_channels - 1
            ch_hidden(y).Text = "Hide CH" & (y + 1).ToString
        Next

        form_main.PictureBox1.ContextMenuStrip = waveform_menu

        ' For each of the 8 decoders, VB upper bounds give channels_used 9 entries, std_bytes
        ' DEC_N_STD_BYTES+1 entries each holding 4 decoder_text items, and maple bytes a
        ' 5x12x20001 integer array.
        For y As Integer = 0 To 7
            active_decoders(y).channels_used = New Boolean(8) {}
            active_decoders(y).std_bytes = New std_byte(DEC_N_STD_BYTES) {}
            For x As Integer = 0 To DEC_N_STD_BYTES
                active_decoders(y).std_bytes(x).dec_text = New decoder_text(3) {}
            Next
            maple_decoders(y).bytes = New Integer(4, 11, 20000) {}
        Next
        n_highligh_bytes = 0

        Form1_Resize(sender, e)

        load_last_settings()
        ' A background colour with alpha 0 is taken to mean the settings did not load, so they are
        ' read again from the default configuration.
        If setting_c_bg(current_profile).A = 0 Then 'null color
            config_path = Application.StartupPath & "\default_configuration.cfg"
            load_last_settings()
        End If
        loaded_file_name = "New workspace"
        update_title()

        form_main.PictureBox1.AllowDrop = True
        Me.WindowState = FormWindowState.Maximized

        form_scanalogic2.data_direction_combo.SelectedIndex = 0 'avoid resetting the combobox to 0 item after timing option was opened
        ' 999 serves as a placeholder for "no marker or delta-time being dragged".
        moving_marker = 999 'just to avoid wrong numbers
        moving_dt = 999
        dft_done = False

        If show_cursor_button.Checked Then
        Else

        End If
        marker_count = 0
        marker_from_listbox = 9999999


        zoom_scale = 1200
        line_base(0) = 95
        line_space = 40
        ' With zoom_scale 1200 this gives scale_value 600.
        scale_value = zoom_scale - (zoom_scale / 2)
        refresh_scale()

        form_scanalogic2.trigger_position.Maximum = 50

        form_main.PictureBox1.BackColor = setting_c_bg(current_profile)
        form_main.main_user_comments.BackColor = setting_c_bg(current_profile)
        form_main.main_user_comments.ForeColor = setting_c_cur(current_profile)
        form_main.main_user_comments.Text = default_user_com

        clear_decoding(0)
        clear_decoding(1)
        clear_decoding(2)
        clear_decoding(3)

        A = String.Format("Version  {0}.{1}.{2}.{3}", My.Application.Info.Version.Major, My.Application.Info.Version.Minor, My.Application.Info.Version.Build, My.Application.Info.Version.Revision)

        log("Scanalogic " & A & " Loaded Successfully", False)

        ' The first argument is routed through drag_path, so the load handler skips its open
        ' dialog. Any exception while checking or loading shows a generic message instead.
        If My.Application.CommandLineArgs.Count > 0 Then
            Try
                If System.IO.File.Exists(My.Application.CommandLineArgs.Item(0).ToString) Then
                    drag_path = My.Application.CommandLineArgs.Item(0).ToString
                    LoadDataStreamToolStripMenuItem_Click(sender, e)
                Else

                End If
            Catch ex As Exception
                MsgBox("Unknown file type", , "SCANALOGIC 2")
            End Try

        End If
        ' The association handler runs on every start.
        AssociateSCLFilesWithSCANALOGIC2ToolStripMenuItem_Click(sender, e)
        Form_sl2_gen.wavefrom_combo.SelectedIndex = 0
        Form_sl2_gen.fm_waveform_combo.SelectedIndex = 0
        form_sl2_gen_new_signal.target_channel_combo.SelectedIndex = 0

        form_config.load_settings()

        colors_and_anim_update()


        gl_bkup_matrix()

        ' Flags every FFT slot for rebuilding, so none is reused before it has been computed.
        For i = 0 To fft_need_rebuild.Length - 1
            fft_need_rebuild(i) = True
        Next

        ' Set last, so code that checks this flag sees the form only once setup has finished.
        main_form_loaded = True

    End Sub



    Private Sub SplitContainer1_Panel2_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs)

    End Sub



    ''' <summary>
    ''' FilterIndex 1 to 5 follows the filter order (EMF, GIF, JPG, BMP, PNG), and PNG is the
    ''' default.
    ''' </summary>
    Private Sub SaveCurrentViewAsJPGToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SaveCurrentViewAsJPGToolStripMenuItem.Click

        SaveFileDialog1.Filter = "EMF File (*.emf)|*.emf|GIF File (*.gif)|*.gif|JPG  File (*.jpg)|*.jpg|BMP File (*.bmp)|*.bmp|PNG File (*.png)|*.png"
        SaveFileDialog1.FilterIndex = 5
        SaveFileDialog1.FileName = ""

        SaveFileDialog1.ShowDialog()

        ' FileName was cleared before the dialog was shown, so it stays empty when the user
        ' cancels.
        If SaveFileDialog1.FileName = "" Then
            Exit Sub
        End If

        redraw_frontbuffer = True
        drawing_changed = True

        Dim r As Rectangle
        r = New Rectangle
        r.X = 0
        r.Y = 0
        r.Width = form_main.PictureBox1.Width
        r.Height = form_main.PictureBox1.Height

        Dim m() As Byte
        ' The upper bound W*H*3 gives W*H*3+1 bytes, one more than the RGB data needs.
        ReDim m(r.Width * r.Height * 3)

        ' Pack alignment 1 stops rows from being padded to 4 bytes; with padding, any width whose
        ' row size is not a multiple of 4 would skew the image row by row.
        Tao.OpenGl.Gl.glPixelStorei(Tao.OpenGl.Gl.GL_PACK_ALIGNMENT, 1) ' Otherwise byte alligment problem can occur
        Tao.OpenGl.Gl.glReadPixels(0, 0, r.Width, r.Height, Tao.OpenGl.Gl.GL_RGB, Tao.OpenGl.Gl.GL_UNSIGNED_BYTE, m)

        Dim k As Integer
        k = 0
        Dim b As Bitmap
        b = New Bitmap(r.Width, r.Height, Imaging.PixelFormat.Format24bppRgb)
        For y As Integer = 0 To r.Height - 1
            For x As Integer = 0 To r.Width - 1 'jump 1 px
                ' GL rows start at the bottom, so GL row y goes to bitmap row Height-1-y. Row 0 of
                ' the read-back becomes the last bitmap row.
                b.SetPixel(x, r.Height - y - 1, Color.FromArgb(m(k), m(k + 1), m(k + 2)))
                k = k + 3
            Next
        Next
        If SaveFileDialog1.FilterIndex = 1 Then
            b.Save(SaveFileDialog1.FileName, Imaging.ImageFormat.Emf)
        ElseIf SaveFileDialog1.FilterIndex = 2 Then
            b.Save(SaveFileDialog1.FileName, Imaging.ImageFormat.Gif)
        ElseIf SaveFileDialog1.FilterIndex = 3 Then
            b.Save(SaveFileDialog1.FileName, Imaging.ImageFormat.Jpeg)
        ElseIf SaveFileDialog1.FilterIndex = 4 Then
            b.Save(SaveFileDialog1.FileName, Imaging.ImageFormat.Bmp)
        ElseIf SaveFileDialog1.FilterIndex = 5 Then
            b.Save(SaveFileDialog1.FileName, Imaging.ImageFormat.Png)
        Else
        End If
        b.Dispose()

    End Sub

    Private Sub HardwareConffigurationToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub


    Private Sub Form1_LocationChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.LocationChanged
        redraw_frontbuffer = True
    End Sub

    Private Sub Form1_MouseWheel(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Me.MouseWheel
        PictureBox1_MouseWheel(sender, e)
    End Sub

    Private Sub Form1_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Me.Paint
        redraw_frontbuffer = True
    End Sub

    ''' <summary>
    ''' Returns early when minimized, so the status labels are not resized to the near-zero width of
    ''' a minimized window.
    ''' </summary>
    Public Sub Form1_Resize(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Resize
        If Me.WindowState = FormWindowState.Minimized Then
            Exit Sub
        End If

        ' Each of the two labels gets a quarter of the strip, and tslabel3 gets what is left after
        ' the progress bar and a 25 px margin. With an 800 px strip and a 100 px progress bar the
        ' widths are 200, 200 and 275.
        device_name.Width = StatusStrip1.Width / 4
        device_status_label.Width = StatusStrip1.Width / 4
        tslabel3.Width = StatusStrip1.Width - tsprogress.Width - device_status_label.Width - device_name.Width - 25

        Me.Refresh()
        Exit Sub
    End Sub

    ''' <summary>
    ''' Matches the GL viewport to the picture box, rebuilds the waveform display lists, then shifts
    ''' the view so that last_view_mid_sample stays centred.
    ''' </summary>
    Public Sub gl_resize(ByVal sender_form As Form)
        Dim view_start_sample As Integer
        Dim offset As Single
        Dim gl_offset As Single
        Dim w As Integer


        view_start_sample = start_sample()
        offset = glg_offset_scaled(True)
        gl_offset = glg_offset(True)
        w = form_main.PictureBox1.Width

        Tao.OpenGl.Gl.glViewport(0, 0, form_main.PictureBox1.Width, form_main.PictureBox1.Height)

        last_form_state = sender_form.WindowState
        build_waveform_gl_lists()

        w = form_main.PictureBox1.Width

        view_start_sample = start_sample()
        offset = glg_offset_scaled(True)
        gl_offset = glg_offset(True)
        ' The start sample is the middle sample minus half a screen, so with mid 5000 and 1000
        ' samples per screen the view starts at 4500.
        gls_start_sample(last_view_mid_sample - (samples_per_screen() / 2))
        redraw_frontbuffer = True
    End Sub

    Private Sub Form1_ResizeEnd(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.ResizeEnd
    End Sub

    ''' <summary>
    ''' The picture box width in pixels, converted to a sample count at the current zoom.
    ''' </summary>
    Public Function samples_per_screen() As Integer
        'borrowed from start sampling
        Return glc_pixels_to_samples(form_main.PictureBox1.Width, True)
    End Function

    Private Sub MenuStrip1_ItemClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ToolStripItemClickedEventArgs) Handles MenuStrip1.ItemClicked

    End Sub


    ''' <summary>
    ''' Reads one value per line. A header containing "scanalogic" comes first, then the sample
    ''' period, the sample count, four channel blocks, the marker count with positions and then
    ''' names, and the delta-time count with its dt1, dt2 and visibility blocks.
    ''' </summary>
    Public Sub load_data_stream(filename As String)
        Dim Reader As StreamReader
        Dim line As String
        Dim page_start_locations As Double
        Dim x, y As Integer

        Reader = New StreamReader(filename)
        Try
        ' ReadLine gives Nothing on an empty file, and InStr then returns 0, so the error branch
        ' is taken.
        line = Reader.ReadLine
        If InStr(line, "scanalogic") > 0 Then
            ' Commas are turned into dots because Val only accepts "." as the decimal separator,
            ' so "0,001" reads as 0.001.
            sample_period_ms = Val(Reader.ReadLine.Replace(",", "."))
            n_samples_v2 = Val(Reader.ReadLine)
            ' A count that is negative or larger than the second dimension of brute_samples
            ' rejects the file before any sample is written.
            If n_samples_v2 < 0 OrElse n_samples_v2 > brute_samples.GetLength(1) Then
                n_samples_v2 = 0
                log("Error opening file.", True)
                Reader.Close()
                sampling_done = False
                Exit Sub
            End If
            For x = 0 To 3
                ' Samples are stored channel-major: with n_samples_v2 = 3, the next three lines
                ' are channel 0, the three after that channel 1, and so on.
                For y = 0 To n_samples_v2 - 1
                    brute_samples(x, y) = Val(Reader.ReadLine)
                Next
            Next

            marker_count = 0
            marker_count = Val(Reader.ReadLine)
            ' The count is capped by both array lengths, so indexes 0 to marker_count-1 stay in
            ' range for positions and names alike.
            If marker_count < 0 OrElse marker_count > markers.Length OrElse marker_count > markers_names.Length Then
                marker_count = 0
                log("Error opening file.", True)
                Reader.Close()
                sampling_done = False
                Exit Sub
            End If
            If marker_count = 0 Then
                'nothing here
            Else
                For x = 0 To marker_count - 1
                    markers(x) = Val(Reader.ReadLine)
                Next
                For x = 0 To marker_count - 1
                    markers_names(x) = Reader.ReadLine
                    page_start_locations = Int(markers(x) * sample_period_ms * 10000) / 10000
                Next
            End If

            dt_count = 0
            dt_count = Val(Reader.ReadLine)
            ' dt1, dt2 and dt_visible are filled in parallel, so the count must fit all three
            ' arrays.
            If dt_count < 0 OrElse dt_count > dt1.Length OrElse dt_count > dt2.Length OrElse dt_count > dt_visible.Length Then
                dt_count = 0
                log("Error opening file.", True)
                Reader.Close()
                sampling_done = False
                Exit Sub
            End If
            If dt_count = 0 Then
                'nothing here
            Else
                For x = 0 To dt_count - 1
                    dt1(x) = Val(Reader.ReadLine)
                Next
                For x = 0 To dt_count - 1
                    dt2(x) = Val(Reader.ReadLine)
                Next
                For x = 0 To dt_count - 1
                    dt_visible(x) = Val(Reader.ReadLine)
                Next
            End If

            ' Only a complete parse reaches this line, and every rejection path leaves
            ' sampling_done False.
            sampling_done = True

        Else
            log("Error opening file.", True)
            Reader.Close()
            sampling_done = False
            Exit Sub
        End If

        Finally
            Reader.Close()
        End Try
    End Sub

    Private Sub OpenFileDialog1_FileOk(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles OpenFileDialog1.FileOk

    End Sub

    Public Sub LoadDataStreamToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles LoadDataStreamToolStripMenuItem.Click
        ' A non-blank drag_path, ignoring quotes and spaces, skips the dialog. It is cleared after
        ' use, so the next click shows the dialog again.
        If Trim(Replace(drag_path, """", "")) = "" Then
            OpenFileDialog1.Filter = "ScanaStudio Workspace (*.sst)|*.sst|Scanalogic File (obsolete) (*.scl)|*.scl|All Files (*.*)|*.*"
            OpenFileDialog1.FilterIndex = 1
            OpenFileDialog1.FileName = ""
            OpenFileDialog1.ShowDialog()
            If OpenFileDialog1.FileName = "" Then
                'user aborted opening file
                Exit Sub
            End If

        Else
            OpenFileDialog1.FileName = drag_path
            drag_path = ""
        End If

        Dim ext As String
        ' Takes the last three characters of the name: for "a.sst", Mid(name, 3, 3) gives "sst".
        ext = Mid(OpenFileDialog1.FileName, OpenFileDialog1.FileName.Length - 2, 3)
        ' The current workspace is reset before either loader runs.
        new_workspace(False)
        If ext = "sst" Then
            load_workspace(OpenFileDialog1.FileName)

        Else
            ' Anything that is not .sst is recorded in loaded_file_path and passed to open_file.
            loaded_file_path = OpenFileDialog1.FileName
            open_file(0)
        End If

    End Sub


End Class
