' Edits the colour profile, the plot line width and the channel legend texts kept in Form1's
' shared arrays. Colours and line width are stored per profile and indexed by
' Form1.current_profile; the legends are indexed by channel only. load_settings copies the stored
' values into the swatch picture boxes, the track bar and the text boxes. Each colour button
' writes all ten swatches back at once, and legend edits are written back as they are typed. The
' apply button also stores the line width, updates the main form's menus and redraw flags, then
' closes. A user close only hides the form, so its instance and control values survive for the
' next time it is shown.
Imports System.Windows.Forms
Public Class form_config

    Private Sub Label1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    ''' <summary>
    ''' Copies every swatch, not only the one just changed, into the slots for the current profile.
    ''' PictureBox1 to 4 map to channels 0 to 3, and PictureBox5 to 10 map to background, grid,
    ''' cursor, marker, comp and fft. Callers set the swatch first, so the new colour is included.
    ''' </summary>
    Private Sub save_color_changes()
        Form1.setting_c_ch(0, Form1.current_profile) = PictureBox1.BackColor
        Form1.setting_c_ch(1, Form1.current_profile) = PictureBox2.BackColor
        Form1.setting_c_ch(2, Form1.current_profile) = PictureBox3.BackColor
        Form1.setting_c_ch(3, Form1.current_profile) = PictureBox4.BackColor

        Form1.setting_c_bg(Form1.current_profile) = PictureBox5.BackColor
        Form1.setting_c_grid(Form1.current_profile) = PictureBox6.BackColor
        Form1.setting_c_cur(Form1.current_profile) = PictureBox7.BackColor
        Form1.setting_c_mark(Form1.current_profile) = PictureBox8.BackColor
        Form1.setting_c_comp(Form1.current_profile) = PictureBox9.BackColor
        Form1.setting_c_fft(Form1.current_profile) = PictureBox10.BackColor

    End Sub

    ''' <summary>
    ''' Runs whenever this form loses activation. It writes the same ten colours as
    ''' save_color_changes, then re-enables Form1 and gives it focus.
    ''' </summary>
    Private Sub Form2_Deactivate(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Deactivate
        Form1.setting_c_ch(0, Form1.current_profile) = PictureBox1.BackColor
        Form1.setting_c_ch(1, Form1.current_profile) = PictureBox2.BackColor
        Form1.setting_c_ch(2, Form1.current_profile) = PictureBox3.BackColor
        Form1.setting_c_ch(3, Form1.current_profile) = PictureBox4.BackColor

        Form1.setting_c_bg(Form1.current_profile) = PictureBox5.BackColor
        Form1.setting_c_grid(Form1.current_profile) = PictureBox6.BackColor
        Form1.setting_c_cur(Form1.current_profile) = PictureBox7.BackColor
        Form1.setting_c_mark(Form1.current_profile) = PictureBox8.BackColor
        Form1.setting_c_comp(Form1.current_profile) = PictureBox9.BackColor
        Form1.setting_c_fft(Form1.current_profile) = PictureBox10.BackColor

        Form1.Enabled = True
        Form1.Focus()
    End Sub

    Private Sub form_config_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing

        ' Only user closes are cancelled. Other close reasons, such as application shutdown, let
        ' the form close normally so they are not blocked. Windows Forms reports a Close call from
        ' code as UserClosing, so the apply button is hidden here too.
        If e.CloseReason <> System.Windows.Forms.CloseReason.UserClosing Then Exit Sub
        e.Cancel = True
        ' Load runs once per form instance. After hiding, the controls refresh only when
        ' load_settings is called again or the profile selector changes.
        Me.Hide()

    End Sub


    Private Sub Form2_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Leave
    End Sub

    ''' <summary>
    ''' Setting SelectedIndex to a new value raises SelectedIndexChanged, which stores the same
    ''' profile and calls this method again once. In that nested run the index is unchanged, so no
    ''' further event fires. current_profile must be a valid item index, or the assignment throws.
    ''' </summary>
    Public Sub load_settings()
        selected_coolour_profile.SelectedIndex = Form1.current_profile
        ColorDialog1.CustomColors = Form1.custom_colors

        ' Discards unsaved in-memory My.Settings changes and re-reads the stored values. The Form1
        ' arrays are not touched.
        My.Settings.Reload()
        Dim custom_cols As Integer() = ColorDialog1.CustomColors
        ' ToWin32 gives the colour in the 0x00BBGGRR form the dialog uses. The array is assigned
        ' back so the dialog takes the new first custom colour.
        custom_cols(0) = ColorTranslator.ToWin32(Color.Beige)
        ColorDialog1.CustomColors = custom_cols

        ' Empty slots are skipped, so the swatch keeps its current colour. Color equality compares
        ' more than ARGB, so a stored transparent black made by Color.FromArgb(0) is not Empty and
        ' is still applied.
        If Not (Form1.setting_c_ch(0, Form1.current_profile) = Color.Empty) Then PictureBox1.BackColor = Form1.setting_c_ch(0, Form1.current_profile)
        If Not (Form1.setting_c_ch(1, Form1.current_profile) = Color.Empty) Then PictureBox2.BackColor = Form1.setting_c_ch(1, Form1.current_profile)
        If Not (Form1.setting_c_ch(2, Form1.current_profile) = Color.Empty) Then PictureBox3.BackColor = Form1.setting_c_ch(2, Form1.current_profile)
        If Not (Form1.setting_c_ch(3, Form1.current_profile) = Color.Empty) Then PictureBox4.BackColor = Form1.setting_c_ch(3, Form1.current_profile)

        If Not (Form1.setting_c_bg(Form1.current_profile) = Color.Empty) Then PictureBox5.BackColor = Form1.setting_c_bg(Form1.current_profile)
        If Not (Form1.setting_c_grid(Form1.current_profile) = Color.Empty) Then PictureBox6.BackColor = Form1.setting_c_grid(Form1.current_profile)
        If Not (Form1.setting_c_cur(Form1.current_profile) = Color.Empty) Then PictureBox7.BackColor = Form1.setting_c_cur(Form1.current_profile)
        If Not (Form1.setting_c_mark(Form1.current_profile) = Color.Empty) Then PictureBox8.BackColor = Form1.setting_c_mark(Form1.current_profile)
        If Not (Form1.setting_c_comp(Form1.current_profile) = Color.Empty) Then PictureBox9.BackColor = Form1.setting_c_comp(Form1.current_profile)
        If Not (Form1.setting_c_fft(Form1.current_profile) = Color.Empty) Then PictureBox10.BackColor = Form1.setting_c_fft(Form1.current_profile)
        ' A stored width below the track bar minimum is raised and written back into Form1. For
        ' example, with Minimum 1 a stored 0 becomes 1 in both places. A value above Maximum is
        ' not adjusted here, and TrackBar.Value throws for it.
        If Form1.line_width(Form1.current_profile) < TrackBar1.Minimum Then Form1.line_width(Form1.current_profile) = TrackBar1.Minimum
        TrackBar1.Value = Form1.line_width(Form1.current_profile)
        ' Setting Text raises the TextChanged handlers only when the text differs. Those handlers
        ' write the value back and mark the drawing as changed.
        ch1_txt.Text = Form1.setting_legend(0)
        ch2_txt.Text = Form1.setting_legend(1)
        ch3_txt.Text = Form1.setting_legend(2)
        ch4_txt.Text = Form1.setting_legend(3)
    End Sub


    Private Sub Form2_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        load_settings()
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        ' The same ColorDialog1 serves every button, so it opens on the last colour picked rather
        ' than on this swatch's colour. Cancel leaves everything unchanged. OK stores the colour
        ' in Form1 at once, before apply is pressed.
        If ColorDialog1.ShowDialog = Windows.Forms.DialogResult.OK Then
            PictureBox1.BackColor = ColorDialog1.Color
            save_color_changes()
        End If
    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        If ColorDialog1.ShowDialog = Windows.Forms.DialogResult.OK Then
            PictureBox2.BackColor = ColorDialog1.Color
            save_color_changes()
        End If
    End Sub

    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        If ColorDialog1.ShowDialog = Windows.Forms.DialogResult.OK Then
            PictureBox3.BackColor = ColorDialog1.Color
            save_color_changes()
        End If
    End Sub

    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button4.Click
        If ColorDialog1.ShowDialog = Windows.Forms.DialogResult.OK Then
            PictureBox4.BackColor = ColorDialog1.Color
            save_color_changes()
        End If
    End Sub

    Private Sub Button5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button5.Click
        If ColorDialog1.ShowDialog = Windows.Forms.DialogResult.OK Then
            PictureBox5.BackColor = ColorDialog1.Color
            save_color_changes()
        End If
    End Sub

    Private Sub Button6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button6.Click
        If ColorDialog1.ShowDialog = Windows.Forms.DialogResult.OK Then
            PictureBox6.BackColor = ColorDialog1.Color
            save_color_changes()
        End If
    End Sub

    Private Sub GroupBox1_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GroupBox1.Enter

    End Sub

    ''' <summary>
    ''' Applies the settings. The line width, custom colours and main background reach Form1 only
    ''' here, while the swatch colours were already stored by the colour buttons.
    ''' </summary>
    Private Sub Button8_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button8.Click
        Form1.display_changed = True
        form_main.PictureBox1.BackColor = PictureBox5.BackColor
        Form1.drawing_changed = True
        Form1.custom_colors = ColorDialog1.CustomColors
        Form1.StandardColoursToolStripMenuItem.Checked = False
        Form1.PrinterFriendlyColoursToolStripMenuItem.Checked = False
        ' All four profile menu items are cleared, then only the one for profiles 0 to 3 is
        ' checked. Any other profile value leaves none checked.
        Form1.CustomColours1ToolStripMenuItem.Checked = False
        Form1.CustomColours2ToolStripMenuItem.Checked = False

        Form1.line_width(Form1.current_profile) = TrackBar1.Value

        Select Case Form1.current_profile
            Case 0
                Form1.StandardColoursToolStripMenuItem.Checked = True
            Case 1
                Form1.PrinterFriendlyColoursToolStripMenuItem.Checked = True
            Case 2
                Form1.CustomColours1ToolStripMenuItem.Checked = True
            Case 3
                Form1.CustomColours2ToolStripMenuItem.Checked = True
        End Select
        general_functions.redraw_frontbuffer = True
        ' Close raises FormClosing, which hides this form instead of disposing it.
        Me.Close()
    End Sub

    ''' <summary>
    ''' Button9 sets the cursor swatch, PictureBox7.
    ''' </summary>
    Private Sub Button9_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button9.Click
        If ColorDialog1.ShowDialog = Windows.Forms.DialogResult.OK Then
            PictureBox7.BackColor = ColorDialog1.Color
            save_color_changes()
        End If
    End Sub

    Private Sub Button7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    ''' <summary>
    ''' Button10 sets the marker swatch, PictureBox8.
    ''' </summary>
    Private Sub Button10_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button10.Click
        If ColorDialog1.ShowDialog = Windows.Forms.DialogResult.OK Then
            PictureBox8.BackColor = ColorDialog1.Color
            save_color_changes()
        End If
    End Sub

    Private Sub PictureBox5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PictureBox5.Click

    End Sub

    Private Sub Button7_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Me.Close()
    End Sub

    Private Sub enable_legend_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub enable_legend_CheckedChanged_1(ByVal sender As Object, ByVal e As System.EventArgs)
    End Sub

    ''' <summary>
    ''' Legend edits go straight into Form1 without apply, and flag the plot for redrawing.
    ''' </summary>
    Private Sub ch1_txt_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ch1_txt.TextChanged
        Form1.drawing_changed = True
        Form1.setting_legend(0) = ch1_txt.Text
    End Sub

    Private Sub ch2_txt_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ch2_txt.TextChanged
        Form1.drawing_changed = True
        Form1.setting_legend(1) = ch2_txt.Text
    End Sub

    Private Sub ch3_txt_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ch3_txt.TextChanged
        Form1.drawing_changed = True
        Form1.setting_legend(2) = ch3_txt.Text
    End Sub

    Private Sub GroupBox2_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GroupBox2.Enter

    End Sub

    Private Sub ch4_txt_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ch4_txt.TextChanged
        Form1.drawing_changed = True
        Form1.setting_legend(3) = ch4_txt.Text
    End Sub


    ''' <summary>
    ''' Button7 sets the comp swatch, PictureBox9.
    ''' </summary>
    Private Sub Button7_Click_2(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button7.Click
        If ColorDialog1.ShowDialog = Windows.Forms.DialogResult.OK Then
            PictureBox9.BackColor = ColorDialog1.Color
            save_color_changes()
        End If
    End Sub

    Private Sub rendering_factor_Scroll(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    ''' <summary>
    ''' Stores the chosen profile, then reloads every control from it. Colours of the previous
    ''' profile were already saved by the colour buttons, but a track bar change not yet applied is
    ''' replaced by the new profile's stored width.
    ''' </summary>
    Private Sub selected_coolour_profile_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles selected_coolour_profile.SelectedIndexChanged
        Form1.current_profile = selected_coolour_profile.SelectedIndex

        Form2_Load(sender, e)
    End Sub

    Private Sub TrackBar1_Scroll(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TrackBar1.Scroll

    End Sub

    ''' <summary>
    ''' Button11 sets the fft swatch, PictureBox10.
    ''' </summary>
    Private Sub Button11_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button11.Click
        If ColorDialog1.ShowDialog = Windows.Forms.DialogResult.OK Then
            PictureBox10.BackColor = ColorDialog1.Color
            save_color_changes()
        End If
    End Sub
End Class
