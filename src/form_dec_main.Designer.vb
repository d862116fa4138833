<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class form_dec_main
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim DataGridViewCellStyle7 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle8 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle9 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(form_dec_main))
        Me.GroupBox20 = New System.Windows.Forms.GroupBox()
        Me.current_dec_checklist = New System.Windows.Forms.CheckedListBox()
        Me.dec_menu = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.GroupBox11 = New System.Windows.Forms.GroupBox()
        Me.Label39 = New System.Windows.Forms.Label()
        Me.DataGridView1 = New System.Windows.Forms.DataGridView()
        Me.Column1 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column2 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column3 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.bytewatch_context = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.ToolStripMenuItem10 = New System.Windows.Forms.ToolStripMenuItem()
        Me.GroupBox21 = New System.Windows.Forms.GroupBox()
        Me.show_ascii = New System.Windows.Forms.CheckBox()
        Me.show_in_hex_format = New System.Windows.Forms.CheckBox()
        Me.child_dock = New System.Windows.Forms.SplitContainer()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.ConstrainDecodingToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.StopAtMarkerToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.RemoveAllConstraintsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.but_close = New System.Windows.Forms.Button()
        Me.label_top = New System.Windows.Forms.Label()
        Me.but_undock = New System.Windows.Forms.Button()
        Me.but_add_dec = New System.Windows.Forms.Button()
        Me.AddNewDecoderToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.EditDecoderToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.StartAtMarkerToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.RemoveDecoderToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem9 = New System.Windows.Forms.ToolStripMenuItem()
        Me.Button15 = New System.Windows.Forms.Button()
        Me.GroupBox20.SuspendLayout()
        Me.dec_menu.SuspendLayout()
        Me.GroupBox11.SuspendLayout()
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.bytewatch_context.SuspendLayout()
        Me.GroupBox21.SuspendLayout()
        Me.child_dock.Panel1.SuspendLayout()
        Me.child_dock.Panel2.SuspendLayout()
        Me.child_dock.SuspendLayout()
        Me.SuspendLayout()
        '
        'GroupBox20
        '
        Me.GroupBox20.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.GroupBox20.BackColor = System.Drawing.Color.White
        Me.GroupBox20.Controls.Add(Me.but_add_dec)
        Me.GroupBox20.Controls.Add(Me.current_dec_checklist)
        Me.GroupBox20.ForeColor = System.Drawing.Color.Black
        Me.GroupBox20.Location = New System.Drawing.Point(6, 3)
        Me.GroupBox20.Name = "GroupBox20"
        Me.GroupBox20.Size = New System.Drawing.Size(180, 124)
        Me.GroupBox20.TabIndex = 63
        Me.GroupBox20.TabStop = False
        Me.GroupBox20.Text = "Current active decoders:"
        '
        'current_dec_checklist
        '
        Me.current_dec_checklist.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.current_dec_checklist.ContextMenuStrip = Me.dec_menu
        Me.current_dec_checklist.FormattingEnabled = True
        Me.current_dec_checklist.Location = New System.Drawing.Point(9, 22)
        Me.current_dec_checklist.Name = "current_dec_checklist"
        Me.current_dec_checklist.Size = New System.Drawing.Size(165, 64)
        Me.current_dec_checklist.TabIndex = 60
        '
        'dec_menu
        '
        Me.dec_menu.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.AddNewDecoderToolStripMenuItem, Me.EditDecoderToolStripMenuItem, Me.ConstrainDecodingToolStripMenuItem, Me.RemoveDecoderToolStripMenuItem})
        Me.dec_menu.Name = "dec_menu"
        Me.dec_menu.Size = New System.Drawing.Size(172, 114)
        '
        'GroupBox11
        '
        Me.GroupBox11.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox11.BackColor = System.Drawing.Color.White
        Me.GroupBox11.Controls.Add(Me.Label39)
        Me.GroupBox11.Controls.Add(Me.DataGridView1)
        Me.GroupBox11.Controls.Add(Me.Button15)
        Me.GroupBox11.ForeColor = System.Drawing.Color.Black
        Me.GroupBox11.Location = New System.Drawing.Point(6, 133)
        Me.GroupBox11.Name = "GroupBox11"
        Me.GroupBox11.Size = New System.Drawing.Size(180, 205)
        Me.GroupBox11.TabIndex = 62
        Me.GroupBox11.TabStop = False
        Me.GroupBox11.Text = "Bytes watch"
        '
        'Label39
        '
        Me.Label39.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label39.BackColor = System.Drawing.Color.White
        Me.Label39.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label39.Location = New System.Drawing.Point(6, 15)
        Me.Label39.Name = "Label39"
        Me.Label39.Size = New System.Drawing.Size(157, 36)
        Me.Label39.TabIndex = 56
        Me.Label39.Text = "Enter bytes in table below to highlight them on the graph."
        Me.Label39.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'DataGridView1
        '
        Me.DataGridView1.AllowUserToResizeColumns = False
        Me.DataGridView1.AllowUserToResizeRows = False
        Me.DataGridView1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.DataGridView1.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.Fill
        DataGridViewCellStyle7.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle7.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle7.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle7.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle7.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle7.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle7.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.DataGridView1.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle7
        Me.DataGridView1.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGridView1.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.Column1, Me.Column2, Me.Column3})
        Me.DataGridView1.ContextMenuStrip = Me.bytewatch_context
        DataGridViewCellStyle8.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle8.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle8.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle8.ForeColor = System.Drawing.Color.Black
        DataGridViewCellStyle8.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle8.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle8.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.DataGridView1.DefaultCellStyle = DataGridViewCellStyle8
        Me.DataGridView1.Location = New System.Drawing.Point(9, 54)
        Me.DataGridView1.MultiSelect = False
        Me.DataGridView1.Name = "DataGridView1"
        DataGridViewCellStyle9.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle9.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle9.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle9.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle9.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle9.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle9.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.DataGridView1.RowHeadersDefaultCellStyle = DataGridViewCellStyle9
        Me.DataGridView1.RowHeadersWidth = 20
        Me.DataGridView1.Size = New System.Drawing.Size(165, 114)
        Me.DataGridView1.TabIndex = 51
        '
        'Column1
        '
        Me.Column1.HeaderText = "Decimal"
        Me.Column1.Name = "Column1"
        '
        'Column2
        '
        Me.Column2.HeaderText = "HEX"
        Me.Column2.Name = "Column2"
        '
        'Column3
        '
        Me.Column3.HeaderText = "ASCII"
        Me.Column3.Name = "Column3"
        '
        'bytewatch_context
        '
        Me.bytewatch_context.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripMenuItem9, Me.ToolStripMenuItem10})
        Me.bytewatch_context.Name = "ContextMenuStrip2"
        Me.bytewatch_context.Size = New System.Drawing.Size(148, 48)
        '
        'ToolStripMenuItem10
        '
        Me.ToolStripMenuItem10.Name = "ToolStripMenuItem10"
        Me.ToolStripMenuItem10.Size = New System.Drawing.Size(147, 22)
        Me.ToolStripMenuItem10.Text = "Clear all bytes"
        '
        'GroupBox21
        '
        Me.GroupBox21.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox21.BackColor = System.Drawing.Color.White
        Me.GroupBox21.Controls.Add(Me.show_ascii)
        Me.GroupBox21.Controls.Add(Me.show_in_hex_format)
        Me.GroupBox21.ForeColor = System.Drawing.Color.Black
        Me.GroupBox21.Location = New System.Drawing.Point(6, 344)
        Me.GroupBox21.Name = "GroupBox21"
        Me.GroupBox21.Size = New System.Drawing.Size(174, 68)
        Me.GroupBox21.TabIndex = 64
        Me.GroupBox21.TabStop = False
        Me.GroupBox21.Text = "Global options"
        '
        'show_ascii
        '
        Me.show_ascii.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.show_ascii.AutoSize = True
        Me.show_ascii.BackColor = System.Drawing.Color.White
        Me.show_ascii.Checked = True
        Me.show_ascii.CheckState = System.Windows.Forms.CheckState.Checked
        Me.show_ascii.ForeColor = System.Drawing.Color.Black
        Me.show_ascii.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.show_ascii.Location = New System.Drawing.Point(6, 37)
        Me.show_ascii.Name = "show_ascii"
        Me.show_ascii.Size = New System.Drawing.Size(135, 17)
        Me.show_ascii.TabIndex = 39
        Me.show_ascii.Text = "Show ASCII equivalent"
        Me.show_ascii.UseVisualStyleBackColor = False
        '
        'show_in_hex_format
        '
        Me.show_in_hex_format.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.show_in_hex_format.AutoSize = True
        Me.show_in_hex_format.BackColor = System.Drawing.Color.White
        Me.show_in_hex_format.Checked = True
        Me.show_in_hex_format.CheckState = System.Windows.Forms.CheckState.Checked
        Me.show_in_hex_format.ForeColor = System.Drawing.Color.Black
        Me.show_in_hex_format.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.show_in_hex_format.Location = New System.Drawing.Point(6, 19)
        Me.show_in_hex_format.Name = "show_in_hex_format"
        Me.show_in_hex_format.Size = New System.Drawing.Size(121, 17)
        Me.show_in_hex_format.TabIndex = 38
        Me.show_in_hex_format.Text = "Show in HEX format"
        Me.show_in_hex_format.UseVisualStyleBackColor = False
        '
        'child_dock
        '
        Me.child_dock.Dock = System.Windows.Forms.DockStyle.Fill
        Me.child_dock.IsSplitterFixed = True
        Me.child_dock.Location = New System.Drawing.Point(0, 0)
        Me.child_dock.Name = "child_dock"
        Me.child_dock.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'child_dock.Panel1
        '
        Me.child_dock.Panel1.Controls.Add(Me.but_close)
        Me.child_dock.Panel1.Controls.Add(Me.label_top)
        Me.child_dock.Panel1.Controls.Add(Me.but_undock)
        Me.child_dock.Panel1MinSize = 3
        '
        'child_dock.Panel2
        '
        Me.child_dock.Panel2.Controls.Add(Me.GroupBox20)
        Me.child_dock.Panel2.Controls.Add(Me.GroupBox11)
        Me.child_dock.Panel2.Controls.Add(Me.GroupBox21)
        Me.child_dock.Size = New System.Drawing.Size(189, 436)
        Me.child_dock.SplitterDistance = 20
        Me.child_dock.SplitterWidth = 1
        Me.child_dock.TabIndex = 65
        '
        'ConstrainDecodingToolStripMenuItem
        '
        Me.ConstrainDecodingToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.StartAtMarkerToolStripMenuItem, Me.StopAtMarkerToolStripMenuItem, Me.RemoveAllConstraintsToolStripMenuItem})
        Me.ConstrainDecodingToolStripMenuItem.Name = "ConstrainDecodingToolStripMenuItem"
        Me.ConstrainDecodingToolStripMenuItem.Size = New System.Drawing.Size(171, 22)
        Me.ConstrainDecodingToolStripMenuItem.Text = "Constrain decoder"
        Me.ConstrainDecodingToolStripMenuItem.Visible = False
        '
        'StopAtMarkerToolStripMenuItem
        '
        Me.StopAtMarkerToolStripMenuItem.Image = My.Resources.Resources.dec_end
        Me.StopAtMarkerToolStripMenuItem.Name = "StopAtMarkerToolStripMenuItem"
        Me.StopAtMarkerToolStripMenuItem.Size = New System.Drawing.Size(193, 22)
        Me.StopAtMarkerToolStripMenuItem.Text = "Stop at marker..."
        '
        'RemoveAllConstraintsToolStripMenuItem
        '
        Me.RemoveAllConstraintsToolStripMenuItem.Image = My.Resources.Resources.dec_all
        Me.RemoveAllConstraintsToolStripMenuItem.Name = "RemoveAllConstraintsToolStripMenuItem"
        Me.RemoveAllConstraintsToolStripMenuItem.Size = New System.Drawing.Size(193, 22)
        Me.RemoveAllConstraintsToolStripMenuItem.Text = "Remove all constraints"
        '
        'but_close
        '
        Me.but_close.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.but_close.BackColor = System.Drawing.SystemColors.GradientInactiveCaption
        Me.but_close.FlatAppearance.BorderColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.but_close.FlatAppearance.MouseDownBackColor = System.Drawing.SystemColors.ControlLight
        Me.but_close.FlatAppearance.MouseOverBackColor = System.Drawing.SystemColors.GradientActiveCaption
        Me.but_close.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.but_close.Image = My.Resources.Resources.close2
        Me.but_close.Location = New System.Drawing.Point(163, 3)
        Me.but_close.Name = "but_close"
        Me.but_close.Size = New System.Drawing.Size(23, 23)
        Me.but_close.TabIndex = 71
        Me.but_close.UseVisualStyleBackColor = False
        '
        'label_top
        '
        Me.label_top.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.label_top.BackColor = System.Drawing.SystemColors.GradientInactiveCaption
        Me.label_top.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.label_top.Image = My.Resources.Resources.dec
        Me.label_top.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.label_top.Location = New System.Drawing.Point(0, 0)
        Me.label_top.Name = "label_top"
        Me.label_top.Size = New System.Drawing.Size(112, 22)
        Me.label_top.TabIndex = 70
        Me.label_top.Text = "Label1"
        Me.label_top.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'but_undock
        '
        Me.but_undock.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.but_undock.BackColor = System.Drawing.SystemColors.GradientInactiveCaption
        Me.but_undock.FlatAppearance.BorderColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.but_undock.FlatAppearance.MouseDownBackColor = System.Drawing.SystemColors.ControlLight
        Me.but_undock.FlatAppearance.MouseOverBackColor = System.Drawing.SystemColors.GradientActiveCaption
        Me.but_undock.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.but_undock.Image = My.Resources.Resources.undock2
        Me.but_undock.Location = New System.Drawing.Point(134, -1)
        Me.but_undock.Name = "but_undock"
        Me.but_undock.Size = New System.Drawing.Size(23, 23)
        Me.but_undock.TabIndex = 69
        Me.but_undock.UseVisualStyleBackColor = False
        '
        'but_add_dec
        '
        Me.but_add_dec.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.but_add_dec.ForeColor = System.Drawing.Color.Black
        Me.but_add_dec.Image = My.Resources.Resources.add
        Me.but_add_dec.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.but_add_dec.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.but_add_dec.Location = New System.Drawing.Point(123, 91)
        Me.but_add_dec.Name = "but_add_dec"
        Me.but_add_dec.Size = New System.Drawing.Size(51, 27)
        Me.but_add_dec.TabIndex = 64
        Me.but_add_dec.Text = "Add"
        Me.but_add_dec.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.but_add_dec.UseVisualStyleBackColor = True
        '
        'AddNewDecoderToolStripMenuItem
        '
        Me.AddNewDecoderToolStripMenuItem.Image = My.Resources.Resources.arrow_right
        Me.AddNewDecoderToolStripMenuItem.Name = "AddNewDecoderToolStripMenuItem"
        Me.AddNewDecoderToolStripMenuItem.Size = New System.Drawing.Size(178, 22)
        Me.AddNewDecoderToolStripMenuItem.Text = "Add new decoder"
        '
        'EditDecoderToolStripMenuItem
        '
        Me.EditDecoderToolStripMenuItem.Image = My.Resources.Resources.cog
        Me.EditDecoderToolStripMenuItem.Name = "EditDecoderToolStripMenuItem"
        Me.EditDecoderToolStripMenuItem.Size = New System.Drawing.Size(178, 22)
        Me.EditDecoderToolStripMenuItem.Text = "Edit decoder"
        '
        'StartAtMarkerToolStripMenuItem
        '
        Me.StartAtMarkerToolStripMenuItem.Image = My.Resources.Resources.dec_start
        Me.StartAtMarkerToolStripMenuItem.Name = "StartAtMarkerToolStripMenuItem"
        Me.StartAtMarkerToolStripMenuItem.Size = New System.Drawing.Size(193, 22)
        Me.StartAtMarkerToolStripMenuItem.Text = "Start at marker..."
        '
        'RemoveDecoderToolStripMenuItem
        '
        Me.RemoveDecoderToolStripMenuItem.Image = My.Resources.Resources.cross
        Me.RemoveDecoderToolStripMenuItem.Name = "RemoveDecoderToolStripMenuItem"
        Me.RemoveDecoderToolStripMenuItem.Size = New System.Drawing.Size(178, 22)
        Me.RemoveDecoderToolStripMenuItem.Text = "Remove decoder"
        '
        'ToolStripMenuItem9
        '
        Me.ToolStripMenuItem9.Image = CType(resources.GetObject("ToolStripMenuItem9.Image"), System.Drawing.Image)
        Me.ToolStripMenuItem9.Name = "ToolStripMenuItem9"
        Me.ToolStripMenuItem9.Size = New System.Drawing.Size(147, 22)
        Me.ToolStripMenuItem9.Text = "Clear byte"
        '
        'Button15
        '
        Me.Button15.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Button15.ForeColor = System.Drawing.Color.Black
        Me.Button15.Image = My.Resources.Resources.cross
        Me.Button15.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Button15.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Button15.Location = New System.Drawing.Point(101, 174)
        Me.Button15.Name = "Button15"
        Me.Button15.Size = New System.Drawing.Size(74, 25)
        Me.Button15.TabIndex = 48
        Me.Button15.Text = "Clear all"
        Me.Button15.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Button15.UseVisualStyleBackColor = True
        '
        'form_dec_main
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.ClientSize = New System.Drawing.Size(189, 436)
        Me.Controls.Add(Me.child_dock)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimumSize = New System.Drawing.Size(174, 474)
        Me.Name = "form_dec_main"
        Me.ShowInTaskbar = False
        Me.Text = "Decoders Manager"
        Me.TopMost = True
        Me.GroupBox20.ResumeLayout(False)
        Me.dec_menu.ResumeLayout(False)
        Me.GroupBox11.ResumeLayout(False)
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.bytewatch_context.ResumeLayout(False)
        Me.GroupBox21.ResumeLayout(False)
        Me.GroupBox21.PerformLayout()
        Me.child_dock.Panel1.ResumeLayout(False)
        Me.child_dock.Panel2.ResumeLayout(False)
        Me.child_dock.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents GroupBox20 As System.Windows.Forms.GroupBox
    Friend WithEvents but_add_dec As System.Windows.Forms.Button
    Friend WithEvents current_dec_checklist As System.Windows.Forms.CheckedListBox
    Friend WithEvents GroupBox11 As System.Windows.Forms.GroupBox
    Friend WithEvents Label39 As System.Windows.Forms.Label
    Friend WithEvents DataGridView1 As System.Windows.Forms.DataGridView
    Friend WithEvents Column1 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column2 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column3 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Button15 As System.Windows.Forms.Button
    Friend WithEvents dec_menu As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents AddNewDecoderToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents EditDecoderToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents RemoveDecoderToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents GroupBox21 As System.Windows.Forms.GroupBox
    Friend WithEvents show_ascii As System.Windows.Forms.CheckBox
    Friend WithEvents show_in_hex_format As System.Windows.Forms.CheckBox
    Friend WithEvents child_dock As System.Windows.Forms.SplitContainer
    Friend WithEvents bytewatch_context As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents ToolStripMenuItem9 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem10 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents but_close As System.Windows.Forms.Button
    Friend WithEvents label_top As System.Windows.Forms.Label
    Friend WithEvents but_undock As System.Windows.Forms.Button
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents ConstrainDecodingToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents StartAtMarkerToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents StopAtMarkerToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents RemoveAllConstraintsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
End Class
