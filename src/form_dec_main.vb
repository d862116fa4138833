' Manages a checked list of active decoders and a three-column grid of bytes to highlight. Every
' change is pushed into shared state on Form1 and into module-level values (active_decoders,
' dec_to_edit, redraw_frontbuffer), so the main view redraws. Hovering selects a list item, and
' the selection is then the target for editing, removal and click toggling; edit and add hand an
' index or -1 to form_dec through dec_to_edit before showing it. Grid edits keep the decimal, hex
' and character columns in step, then rebuild Form1.highlight_bytes from the decimal column.
' Title-bar mouse messages, Move and Resize drive the docking helpers.
Imports Tao.OpenGl

Public Class form_dec_main

    'Dragging and Moving the Form with the Mouse
    Const WM_NCLBUTTONDOWN As Long = &HA1 'when Left mouse button is down on title
    ''' <summary>
    ''' Non-client left button release, the end of a title-bar drag.
    ''' </summary>
    Const WM_NCLBUTTONUP As Long = &HA2
    ''' <summary>
    ''' True only between a title-bar press and its release, so Move treats only moves made during a
    ''' drag as docking candidates.
    ''' </summary>
    Dim title_md As Boolean
    Dim mouse_d_loc As Point
    Dim form_old_loc As Point

    ''' <summary>
    ''' Watches title-bar presses and releases before default handling. A release docks the form if
    ''' the Move checks during the drag left dock_ready set.
    ''' </summary>
    Protected Overrides Sub DefWndProc(ByRef m As System.Windows.Forms.Message)
        If m.Msg = WM_NCLBUTTONDOWN Then
            title_md = True
        ElseIf m.Msg = WM_NCLBUTTONUP Then
            title_md = False
            If dock_ready = True Then
                dock_form(Me)
            End If
        End If
        ' The message is always passed on, so the window still drags and clicks normally.
        MyBase.DefWndProc(m)
    End Sub

    Private Sub current_dec_checklist_ItemCheck(ByVal sender As Object, ByVal e As System.Windows.Forms.ItemCheckEventArgs) Handles current_dec_checklist.ItemCheck
        ' The list index must match the active_decoders index. NewValue is a CheckState where
        ' Unchecked is 0, so both Checked and Indeterminate mark the decoder as shown.
        active_decoders(e.Index).show = CBool(e.NewValue <> 0)
        redraw_frontbuffer = True
    End Sub

    ''' <summary>
    ''' A click toggles an item only when it is the active item and lands at X &gt;= 15, which is
    ''' past the checkbox; clicks left of that are left to the list's own checkbox. Because
    ''' MouseMove selects the item under the pointer, the clicked item is normally already the
    ''' active one.
    ''' </summary>
    Private Sub current_dec_checklist_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles current_dec_checklist.MouseClick
        Dim check_width As Integer = 1 'the checkbox_width roughly. I try to avoid checked events if the user clicks within the box
        Dim index As Integer = current_dec_checklist.IndexFromPoint(e.Location)

        If Not index = ListBox.NoMatches Then
            If index = Form1.activ_dec_md_index Then
                If e.Location.X >= 15 Then
                    current_dec_checklist.SetItemChecked(index, Not current_dec_checklist.GetItemChecked(index))
                End If
            End If
        Else
            ' A click below the last item toggles whichever item is selected.
            index = current_dec_checklist.SelectedIndex
            If index <> -1 Then
                current_dec_checklist.SetItemChecked(index, Not current_dec_checklist.GetItemChecked(index))
            End If
        End If
    End Sub

    ''' <summary>
    ''' Opens form_dec on the selected decoder by storing its list index in dec_to_edit; nothing
    ''' happens without a selection.
    ''' </summary>
    Public Sub edit_decoder()
        If current_dec_checklist.SelectedIndex = -1 Then Exit Sub
        dec_to_edit = current_dec_checklist.SelectedIndex
        If dec_to_edit > -1 Then form_dec.Show()
    End Sub

    ''' <summary>
    ''' Toggles the same way as a single click, and also opens the editor when the double-clicked
    ''' item is the active one.
    ''' </summary>
    Private Sub current_dec_checklist_MouseDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles current_dec_checklist.MouseDoubleClick
        Dim check_width As Integer = 1 'the checkbox_width roughly. I try to avoid checked events if the user clicks within the box
        Dim index As Integer = current_dec_checklist.IndexFromPoint(e.Location)
        If Not index = ListBox.NoMatches Then
            If index = Form1.activ_dec_md_index Then
                If e.Location.X >= 15 Then
                    current_dec_checklist.SetItemChecked(index, Not current_dec_checklist.GetItemChecked(index))
                End If
                edit_decoder()
            End If
        Else
            index = current_dec_checklist.SelectedIndex
            If index <> -1 Then
                current_dec_checklist.SetItemChecked(index, Not current_dec_checklist.GetItemChecked(index))
            End If
        End If
    End Sub

    Private Sub current_dec_checklist_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles current_dec_checklist.MouseLeave
        ' -1 means no decoder is under the pointer.
        Form1.curr_sel_dec = -1
    End Sub

    ''' <summary>
    ''' Hovering selects the item under the pointer, publishes it as curr_sel_dec, and enables Edit
    ''' and Remove only while an item is hovered, since both act on the selection.
    ''' </summary>
    Private Sub current_dec_checklist_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles current_dec_checklist.MouseMove
        Dim old_val As Integer = Form1.curr_sel_dec
        Dim index As Integer = current_dec_checklist.IndexFromPoint(e.Location)
        If Not index = ListBox.NoMatches Then
            current_dec_checklist.SelectedIndex = index
            Form1.curr_sel_dec = index
            EditDecoderToolStripMenuItem.Enabled = True
            RemoveDecoderToolStripMenuItem.Enabled = True
        Else
            Form1.curr_sel_dec = -1
            EditDecoderToolStripMenuItem.Enabled = False
            RemoveDecoderToolStripMenuItem.Enabled = False
        End If
        ' Redraws only when the hovered index actually changes, not on every pixel of movement.
        If Not Form1.curr_sel_dec = old_val Then
            redraw_frontbuffer = True
        End If
    End Sub

    Private Sub current_dec_checklist_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles current_dec_checklist.SelectedIndexChanged
        ' Becomes -1 when the selection is cleared.
        Form1.activ_dec_md_index = current_dec_checklist.SelectedIndex
    End Sub

    Private Sub AddNewDecoderToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AddNewDecoderToolStripMenuItem.Click
        but_add_dec_Click(sender, e)
    End Sub

    Private Sub but_add_dec_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles but_add_dec.Click
        ' -1 is the value the add path uses, in contrast to the list index set by the edit paths.
        dec_to_edit = -1
        form_dec.Show()
    End Sub

    Private Sub EditDecoderToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles EditDecoderToolStripMenuItem.Click
        If current_dec_checklist.SelectedIndex = -1 Then Exit Sub
        dec_to_edit = current_dec_checklist.SelectedIndex
        If dec_to_edit > -1 Then form_dec.Show()
    End Sub

    Private Sub RemoveDecoderToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RemoveDecoderToolStripMenuItem.Click
        If current_dec_checklist.SelectedIndex = -1 Then Exit Sub
        ' Removal is done by form_dec, given the selected list index.
        form_dec.remove_decoder_active_list(current_dec_checklist.SelectedIndex)

    End Sub

    Private Sub Button15_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button15.Click
        ' Setting RowCount to 1 leaves only the new-row placeholder, matching the zero count,
        ' because the count is always RowCount - 1.
        DataGridView1.Rows.Clear()
        DataGridView1.RowCount = 1
        Form1.n_highligh_bytes = 0
        redraw_frontbuffer = True
    End Sub

    ''' <summary>
    ''' Normalizes the edited cell, writes the same byte into the other two columns, then rebuilds
    ''' the whole highlight list from column 0.
    ''' </summary>
    Public Sub DataGridView1_CellEndEdit(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridView1.CellEndEdit
        Dim byte_val As Integer
        Dim i As Integer

        ' Mono reads the cells of the new row as empty until the row is added: handled again then.
        If DataGridView1.Rows(e.RowIndex).IsNewRow Then
            DataGridView1.BeginInvoke(New DataGridViewCellEventHandler(AddressOf DataGridView1_CellEndEdit), sender, e)
            Exit Sub
        End If
        Select Case e.ColumnIndex
            Case 0 'decimal
                ' Val reads leading digits and the result is clamped to a byte: "300" gives 255,
                ' "-5" gives 0, "abc" gives 0.
                byte_val = Math.Max(0, Math.Min(255, CInt(Val(DataGridView1.Item(e.ColumnIndex, e.RowIndex).Value))))
                DataGridView1.Item(e.ColumnIndex, e.RowIndex).Value = byte_val.ToString
                ' Hex is not zero-padded: 10 is written as "0xA".
                DataGridView1.Item(e.ColumnIndex + 1, e.RowIndex).Value = "0x" & byte_val.ToString("X")
                DataGridView1.Item(e.ColumnIndex + 2, e.RowIndex).Value = Chr(byte_val)
            Case 1 'hex
                ' Keeps at most two hex digits after a 0x or 0X prefix: "0X1F3" becomes "0x1F".
                If (Mid(CStr(DataGridView1.Item(e.ColumnIndex, e.RowIndex).Value), 1, 2) = "0x") Then
                    DataGridView1.Item(e.ColumnIndex, e.RowIndex).Value = "0x" & (Mid(CStr(DataGridView1.Item(e.ColumnIndex, e.RowIndex).Value), 3, 2))
                ElseIf (Mid(CStr(DataGridView1.Item(e.ColumnIndex, e.RowIndex).Value), 1, 2) = "0X") Then
                    DataGridView1.Item(e.ColumnIndex, e.RowIndex).Value = "0x" & (Mid(CStr(DataGridView1.Item(e.ColumnIndex, e.RowIndex).Value), 3, 2))
                Else 'the user typed the digits without a prefix
                    ' Unprefixed input takes its first two characters: "ff" becomes "0xff".
                    DataGridView1.Item(e.ColumnIndex, e.RowIndex).Value = "0x" & (Mid(CStr(DataGridView1.Item(e.ColumnIndex, e.RowIndex).Value), 1, 2))
                End If
                ' Swapping 0x for &H lets Val read the text as hex: "0xff" becomes "&Hff", which
                ' is 255. Two digits cannot exceed 255, so no clamp is needed.
                byte_val = CInt(Val(Replace(CStr(DataGridView1.Item(e.ColumnIndex, e.RowIndex).Value), "0x", "&H")))
                DataGridView1.Item(e.ColumnIndex - 1, e.RowIndex).Value = byte_val.ToString
                DataGridView1.Item(e.ColumnIndex + 1, e.RowIndex).Value = Chr(byte_val)
            Case 2 'ascii
                ' Only the first character is kept.
                DataGridView1.Item(e.ColumnIndex, e.RowIndex).Value = Mid(CStr(DataGridView1.Item(e.ColumnIndex, e.RowIndex).Value), 1, 1)
                ' An empty cell leaves byte_val at its initial 0, so the other columns show 0 and
                ' "0x0".
                If Len(DataGridView1.Item(e.ColumnIndex, e.RowIndex).Value) > 0 Then
                    byte_val = CInt(Asc(DataGridView1.Item(e.ColumnIndex, e.RowIndex).Value))
                End If

                DataGridView1.Item(e.ColumnIndex - 1, e.RowIndex).Value = "0x" & byte_val.ToString("X")
                DataGridView1.Item(e.ColumnIndex - 2, e.RowIndex).Value = byte_val.ToString

        End Select
        ' The trailing new row is excluded: three committed rows plus the placeholder give
        ' RowCount 4 and three highlight bytes, taken from rows 0 to 2.
        Form1.n_highligh_bytes = DataGridView1.RowCount - 1
        For i = 0 To Form1.n_highligh_bytes - 1
            Form1.highlight_bytes(i) = CInt(Val(DataGridView1.Item(0, i).Value))
        Next
        redraw_frontbuffer = True
    End Sub

    ''' <summary>
    ''' When filled into a dock host, the form shows its own title label and undock button in
    ''' Panel1, sized to the label's height. Otherwise that header is collapsed and the normal
    ''' window frame is used.
    ''' </summary>
    Private Sub form_dec_main_DockChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.DockChanged
        If Me.Dock = DockStyle.Fill Then
            label_top.Visible = True
            but_undock.Visible = True
            child_dock.Panel1Collapsed = False
            child_dock.SplitterDistance = label_top.Top + label_top.Height
            child_dock.SplitterWidth = 1
            ' but_undock's GotFocus handler passes focus straight on to label_top.
            but_undock.Focus()
        Else
            label_top.Visible = False
            but_undock.Visible = False
            child_dock.Panel1Collapsed = True
        End If
    End Sub

    ''' <summary>
    ''' A user close only hides the form and unchecks the toolbar button that shows it, so it can be
    ''' reopened with its state intact. Other close reasons, such as application exit, proceed
    ''' normally.
    ''' </summary>
    Private Sub form_dec_main_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        If e.CloseReason <> System.Windows.Forms.CloseReason.UserClosing Then Exit Sub
        e.Cancel = True
        Form1.tsbutton_show_decoder_main.Checked = False
        Me.Hide()
    End Sub

    ''' <summary>
    ''' Lays out the header row with the label starting at the left, and the undock and close
    ''' buttons packed against the right edge. With a form 300 wide and buttons 20 wide, undock sits
    ''' at 260, close at 280, and the label is 260 wide.
    ''' </summary>
    Private Sub form_dec_main_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        child_dock.SplitterWidth = 1
        child_dock.IsSplitterFixed = True
        child_dock.Dock = DockStyle.Fill
        label_top.Text = Me.Text

        but_undock.Top = 0      'scaling not done properly by default
        but_close.Top = 0
        label_top.Top = 0
        but_undock.Height = label_top.Height    'the buttons do not have automatic height
        but_undock.Left = Me.Width - but_undock.Width - but_close.Width
        but_close.Height = label_top.Height    'the buttons do not have automatic height
        but_close.Left = Me.Width - but_close.Width
        label_top.Left = 0
        label_top.Width = Me.Width - but_undock.Width - but_close.Width - label_top.Left

        ' The splitter sits at the label's bottom, so Panel1 holds exactly the header row.
        child_dock.SplitterDistance = label_top.Top + label_top.Height


    End Sub

    Private Sub show_in_hex_format_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles show_in_hex_format.CheckedChanged
        ' The hex and ASCII options take effect at the next redraw.
        redraw_frontbuffer = True
    End Sub

    Private Sub show_ascii_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles show_ascii.CheckedChanged
        redraw_frontbuffer = True
    End Sub

    Private Sub DataGridView1_CellContentClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridView1.CellContentClick

    End Sub

    Private Sub form_dec_main_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Me.MouseDown

    End Sub

    Private Sub form_dec_main_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Me.MouseMove

    End Sub

    Private Sub form_dec_main_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Me.MouseUp
    End Sub

    Private Sub form_dec_main_MouseWheel(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Me.MouseWheel
        ' Forwards the wheel to Form1's picture box handler, so scrolling over this form scrolls
        ' the main view.
        Form1.PictureBox1_MouseWheel(sender, e)
    End Sub


    Private Sub form_dec_main_Move(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Move
        ' Ignores moves made in code or by border resizing; only title-bar drags are checked for
        ' docking.
        If title_md = False Then Exit Sub
        check_if_dock_need_preparing(Me)
    End Sub

    Private Sub Button1_Click_2(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Me.Hide()
        undock_form(Me)
        Me.Show()
    End Sub


    Private Sub Label1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub Label1_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)

    End Sub

    Private Sub StatusStrip1_ItemClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ToolStripItemClickedEventArgs)

    End Sub

    Private Sub but_undock_DockChanged(ByVal sender As Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub form_dec_main_Resize(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Resize
        ' Keeps Panel1 the height of the header row after every resize.
        child_dock.SplitterDistance = label_top.Top + label_top.Height
        title_md = False ' This form moving (resizing) is done via the system resizing borders

    End Sub

    ''' <summary>
    ''' Hides the form while undock_form changes it, then shows it again.
    ''' </summary>
    Private Sub but_undock_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles but_undock.Click
        Me.Hide()
        undock_form(Me)
        Me.Show()
    End Sub

    Private Sub but_undock_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles but_undock.GotFocus
        ' Focus never stays on the header buttons; it moves to the label.
        label_top.Focus()
    End Sub

    Private Sub form_dec_main_ResizeEnd(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.ResizeEnd

    End Sub

    Private Sub form_dec_main_SizeChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.SizeChanged

    End Sub

    Private Sub ToolStripMenuItem9_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem9.Click
        Dim i As Integer
        ' The placeholder new row cannot be removed, and nothing happens without a current row.
        If DataGridView1.CurrentRow Is Nothing OrElse DataGridView1.CurrentRow.IsNewRow Then Exit Sub
        DataGridView1.Rows.Remove(DataGridView1.CurrentRow)
        ' Rebuilds the highlight list the same way CellEndEdit does, so the indexes close up after
        ' the removed row.
        Form1.n_highligh_bytes = DataGridView1.RowCount - 1
        For i = 0 To Form1.n_highligh_bytes - 1
            Form1.highlight_bytes(i) = CInt(Val(DataGridView1.Item(0, i).Value))
        Next
        redraw_frontbuffer = True
    End Sub

    Private Sub bytewatch_context_Opening(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles bytewatch_context.Opening

    End Sub

    Private Sub ToolStripMenuItem10_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem10.Click
        ' Clears all highlight bytes.
        Button15_Click(sender, e)
    End Sub

    Private Sub but_close_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles but_close.Click
        ' Closing from the docked header goes through the docking helper rather than the form's
        ' own Close.
        close_docked_form(Me)
    End Sub

    Private Sub but_close_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles but_close.GotFocus
        label_top.Focus()
    End Sub

    Private Sub but_undock_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles but_undock.MouseEnter
        ToolTip1.Show("Undock", but_undock)
    End Sub

    Private Sub but_undock_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles but_undock.MouseLeave
        ToolTip1.Hide(but_undock)
    End Sub

    Private Sub child_dock_Panel2_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles child_dock.Panel2.Paint

    End Sub
End Class
