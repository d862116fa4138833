''' <summary>
''' Hosts the waveform picture box and forwards its mouse, drag-drop and resize events to Form1,
''' which owns the view state (sample positions, markers, legends, GL lists). Drag state is shared
''' through Form1's mouse fields: MouseDown snapshots positions, MouseMove and MouseClick are
''' handled in Form1, and MouseUp commits the skew. A click in the legend strip opens an in-place
''' text box whose edits are written straight into Form1.setting_legend for the channel recorded
''' when it opened. Most handlers end by setting the shared redraw flag.
''' </summary>
Public Class form_main

    Private mouse_d_x_local As Integer 'Mouse Down X local (for resizing)
    ''' <summary>
    ''' Set only after the box is filled, so TextChanged never writes the new text to the previous
    ''' channel.
    ''' </summary>
    Private legend_ch_being_edited As Integer  'Channel we are currently editing the name of

    Private Sub form_main_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
    End Sub

    Public Sub rename_legend_pop(ByVal channel As Integer)
        ' Hidden first so that loading the current name below does not pass TextChanged's Visible
        ' check and overwrite a legend.
        txt_renanme_legend.Visible = False
        Dim txt_renanme_p1 As New PointF
        txt_renanme_p1.X = 10
        ' Y is measured up from the bottom of the picture box. For example, with height 400,
        ' line_base 100 and channel_height 40, p1.Y = 400 - (100 + 6 - 5) = 299, and the box is
        ' centred vertically on that.
        txt_renanme_p1.Y = PictureBox1.Height - (Form1.line_base(channel) + Form1.channel_height * 0.15 - 5)
        Dim txt_renanme_p2 As New PointF
        txt_renanme_p2.X = 85
        txt_renanme_p2.Y = PictureBox1.Height - (Form1.line_base(channel) + Form1.channel_height + 10)

        txt_renanme_legend.Left = txt_renanme_p1.X
        txt_renanme_legend.Top = txt_renanme_p1.Y - txt_renanme_legend.Height / 2
        ' Spans from x 10 to x 85, giving 75 pixels.
        txt_renanme_legend.Width = txt_renanme_p2.X - txt_renanme_p1.X

        txt_renanme_legend.Text = Form1.setting_legend(channel)
        txt_renanme_legend.Show()
        txt_renanme_legend.Focus()

        ' Selects the whole name so typing replaces it.
        txt_renanme_legend.SelectionStart = 0
        txt_renanme_legend.SelectionLength = txt_renanme_legend.Text.Length

        legend_ch_being_edited = channel
    End Sub

    Private Sub form_main_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
    End Sub

    Private Sub PictureBox1_Click(ByVal sender As System.Object, ByVal e As EventArgs) Handles PictureBox1.Click
        Form1.keep_focus = False
        Dim zoom_roller_temp As Integer
        zoom_roller_temp = Form1.moving_marker

        'Protect against click while mouse is down to misstrigger channel name edit
        If Form1.moving_dt >= 999 And Form1.moving_marker >= 999 And sampling_done And mouse_d_x_local < 100 Then
            rename_legend_pop(Form1.mouse_cur_channel)
        Else

            txt_renanme_legend.Hide()
            redraw_frontbuffer = True

        End If
    End Sub

    Private Sub PictureBox1_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles PictureBox1.MouseDown

        Form1.mouse_d = True
        Form1.mouse_d_x = e.Location.X

        Form1.mouse_x = e.Location.X
        ' Kept locally because Click carries no coordinates and needs to know where the press
        ' started.
        mouse_d_x_local = e.Location.X

        ' Two copies of the starting sample are taken at press time, so later moves can be
        ' measured against the position the drag began from.
        Form1.start_sample_temp = Form1.start_sample

        Form1.mouse_d_sample = Form1.start_sample

        'Prepare for page scrolling (change cursor) except when on the legend section
        If Not Form1.mouse_in_legend_region Then
            PictureBox1.Cursor = Cursors.NoMoveHoriz
        End If
    End Sub

    Private Sub PictureBox1_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles PictureBox1.MouseUp
        Form1.mouse_d = False
        PictureBox1.Cursor = Cursors.Default
        ' Commits the current skew as the new base for the next drag.
        Form1.compare_skew_start = Form1.compare_skew
    End Sub

    Private Sub PictureBox1_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles PictureBox1.MouseEnter
    End Sub

    Private Sub PictureBox1_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles PictureBox1.MouseLeave
        Form1.mouse_over = False
        Form1.mouse_in_legend_region = False
        Form1.marker_hl = False ' no marker is under the cursor outside the view
        redraw_frontbuffer = True
    End Sub

    Private Sub PictureBox1_Paint(ByVal sender As Object, ByVal e As PaintEventArgs) Handles PictureBox1.Paint
        ' X11 keeps no pixels under a closed menu or dialog: the GL frame is drawn again.
        redraw_frontbuffer = True
    End Sub

    Private Sub PictureBox1_DragEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles PictureBox1.DragEnter
        ' Any other data leaves the effect unchanged, so only file drops are accepted.
        If e.Data.GetDataPresent(DataFormats.FileDrop) Then
            e.Effect = DragDropEffects.Copy
        End If
    End Sub

    Private Sub PictureBox1_DragDrop(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles PictureBox1.DragDrop
        Try
            ' Only the first dropped path is used. A failed cast or load lands in the Catch and
            ' shows one generic message.
            Form1.drag_path = (DirectCast(e.Data.GetData(DataFormats.FileDrop), Array)).GetValue(0).ToString
            Form1.LoadDataStreamToolStripMenuItem_Click(sender, e)
        Catch ex As Exception
            MsgBox("Error Doing Drag/Drop", , "SCANALOGIC 2")
        End Try
    End Sub

    Private Sub PictureBox1_MouseClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles PictureBox1.MouseClick
        Form1.PictureBox1_MouseClick(sender, e)
    End Sub

    Private Sub PictureBox1_MouseMove(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles PictureBox1.MouseMove
        Form1.PictureBox1_MouseMove(sender, e)
    End Sub

    Private Sub PictureBox1_MouseWheel(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles PictureBox1.MouseWheel
        Form1.PictureBox1_MouseWheel(sender, e)
    End Sub

    Private Sub form_main_Resize(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        ' Resize can fire before the GL context exists, so the resize is skipped until Form1
        ' reports it loaded.
        If Form1.open_gl_loaded Then
            Form1.gl_resize(Me)
        End If
    End Sub

    Private Sub form_main_ResizeEnd(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.ResizeEnd
        ' ResizeEnd also fires after a plain move, so the waveform lists are rebuilt only when the
        ' size really changed.
        If (Form1.last_form_height <> Me.Height) Or (Form1.last_form_width <> Me.Width) Then
            Form1.build_waveform_gl_lists()
            Form1.last_form_height = Me.Height
            Form1.last_form_width = Me.Width
        End If
        redraw_frontbuffer = True
    End Sub

    Private Sub main_tabs_DrawItem(ByVal sender As Object, ByVal e As System.Windows.Forms.DrawItemEventArgs) Handles main_tabs.DrawItem
    End Sub

    Private Sub main_tabs_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles main_tabs.SelectedIndexChanged
        redraw_frontbuffer = True
    End Sub

    Private Sub main_tabs_TabIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles main_tabs.TabIndexChanged
        redraw_frontbuffer = True
    End Sub

    Private Sub tab_waveview_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tab_waveview.Click
    End Sub

    Private Sub main_user_comments_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles main_user_comments.TextChanged
        ' Edits made before sampling finishes do not mark the capture as changed.
        If sampling_done Then
            Form1.changes_occured = True
            Form1.update_title()
        End If
    End Sub

    Private Sub txt_renanme_legend_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txt_renanme_legend.KeyDown
        If e.KeyCode = Keys.Enter Then
            txt_renanme_legend.Hide()
            ' Keeps the Enter key from reaching the text box after it is hidden.
            e.SuppressKeyPress = True
            redraw_frontbuffer = True
        End If
    End Sub

    Private Sub txt_renanme_legend_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_renanme_legend.KeyPress
    End Sub


    Private Sub txt_renanme_legend_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txt_renanme_legend.TextChanged
        ' Ignores text set while the box is hidden, which is how rename_legend_pop loads the
        ' current name.
        If txt_renanme_legend.Visible Then
            Form1.setting_legend(legend_ch_being_edited) = txt_renanme_legend.Text
        End If
    End Sub
End Class
