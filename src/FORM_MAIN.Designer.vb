<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class form_main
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(form_main))
        Me.main_tabs = New System.Windows.Forms.TabControl()
        Me.tab_waveview = New System.Windows.Forms.TabPage()
        Me.txt_renanme_legend = New System.Windows.Forms.TextBox()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.tab_user_comments = New System.Windows.Forms.TabPage()
        Me.main_user_comments = New System.Windows.Forms.TextBox()
        Me.main_tabs.SuspendLayout()
        Me.tab_waveview.SuspendLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tab_user_comments.SuspendLayout()
        Me.SuspendLayout()
        '
        'main_tabs
        '
        Me.main_tabs.Controls.Add(Me.tab_waveview)
        Me.main_tabs.Controls.Add(Me.tab_user_comments)
        Me.main_tabs.Dock = System.Windows.Forms.DockStyle.Fill
        Me.main_tabs.Location = New System.Drawing.Point(0, 0)
        Me.main_tabs.Margin = New System.Windows.Forms.Padding(1)
        Me.main_tabs.Name = "main_tabs"
        Me.main_tabs.SelectedIndex = 0
        Me.main_tabs.Size = New System.Drawing.Size(640, 549)
        Me.main_tabs.TabIndex = 66
        '
        'tab_waveview
        '
        Me.tab_waveview.BackColor = System.Drawing.Color.Black
        Me.tab_waveview.Controls.Add(Me.txt_renanme_legend)
        Me.tab_waveview.Controls.Add(Me.PictureBox1)
        Me.tab_waveview.Location = New System.Drawing.Point(4, 22)
        Me.tab_waveview.Name = "tab_waveview"
        Me.tab_waveview.Padding = New System.Windows.Forms.Padding(3)
        Me.tab_waveview.Size = New System.Drawing.Size(632, 523)
        Me.tab_waveview.TabIndex = 0
        Me.tab_waveview.Text = "Waveforms"
        Me.tab_waveview.UseVisualStyleBackColor = True
        '
        'txt_renanme_legend
        '
        Me.txt_renanme_legend.Location = New System.Drawing.Point(98, 145)
        Me.txt_renanme_legend.Name = "txt_renanme_legend"
        Me.txt_renanme_legend.Size = New System.Drawing.Size(138, 20)
        Me.txt_renanme_legend.TabIndex = 0
        Me.txt_renanme_legend.Visible = False
        '
        'PictureBox1
        '
        Me.PictureBox1.BackColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.PictureBox1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PictureBox1.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.PictureBox1.Location = New System.Drawing.Point(3, 3)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(626, 517)
        Me.PictureBox1.TabIndex = 5
        Me.PictureBox1.TabStop = False
        '
        'tab_user_comments
        '
        Me.tab_user_comments.BackColor = System.Drawing.Color.Transparent
        Me.tab_user_comments.Controls.Add(Me.main_user_comments)
        Me.tab_user_comments.Location = New System.Drawing.Point(4, 22)
        Me.tab_user_comments.Name = "tab_user_comments"
        Me.tab_user_comments.Padding = New System.Windows.Forms.Padding(3)
        Me.tab_user_comments.Size = New System.Drawing.Size(632, 523)
        Me.tab_user_comments.TabIndex = 1
        Me.tab_user_comments.Tag = "user_com"
        Me.tab_user_comments.Text = "User comments"
        Me.tab_user_comments.UseVisualStyleBackColor = True
        '
        'main_user_comments
        '
        Me.main_user_comments.Dock = System.Windows.Forms.DockStyle.Fill
        Me.main_user_comments.Font = New System.Drawing.Font("Courier New", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.main_user_comments.Location = New System.Drawing.Point(3, 3)
        Me.main_user_comments.Multiline = True
        Me.main_user_comments.Name = "main_user_comments"
        Me.main_user_comments.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.main_user_comments.Size = New System.Drawing.Size(626, 517)
        Me.main_user_comments.TabIndex = 0
        Me.main_user_comments.Text = resources.GetString("main_user_comments.Text")
        '
        'form_main
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(640, 549)
        Me.Controls.Add(Me.main_tabs)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Name = "form_main"
        Me.Text = "Form2"
        Me.main_tabs.ResumeLayout(False)
        Me.tab_waveview.ResumeLayout(False)
        Me.tab_waveview.PerformLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tab_user_comments.ResumeLayout(False)
        Me.tab_user_comments.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents main_tabs As System.Windows.Forms.TabControl
    Friend WithEvents tab_waveview As System.Windows.Forms.TabPage
    Friend WithEvents tab_user_comments As System.Windows.Forms.TabPage
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents main_user_comments As System.Windows.Forms.TextBox
    Friend WithEvents txt_renanme_legend As System.Windows.Forms.TextBox
End Class
