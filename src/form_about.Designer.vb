<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class form_about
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

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.logo = New System.Windows.Forms.PictureBox
        Me.label_name = New System.Windows.Forms.Label
        Me.label_version = New System.Windows.Forms.Label
        Me.but_ok = New System.Windows.Forms.Button
        CType(Me.logo, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'logo
        '
        Me.logo.Image = My.Resources.Resources.scanastudio_big_logo
        Me.logo.Location = New System.Drawing.Point(12, 12)
        Me.logo.Name = "logo"
        Me.logo.Size = New System.Drawing.Size(96, 96)
        Me.logo.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.logo.TabIndex = 0
        Me.logo.TabStop = False
        '
        'label_name
        '
        Me.label_name.Font = New System.Drawing.Font("Trebuchet MS", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.label_name.Location = New System.Drawing.Point(120, 20)
        Me.label_name.Name = "label_name"
        Me.label_name.Size = New System.Drawing.Size(250, 30)
        Me.label_name.TabIndex = 1
        Me.label_name.Text = "ScanaStudio"
        '
        'label_version
        '
        Me.label_version.Location = New System.Drawing.Point(122, 60)
        Me.label_version.Name = "label_version"
        Me.label_version.Size = New System.Drawing.Size(250, 20)
        Me.label_version.TabIndex = 2
        Me.label_version.Text = "Version"
        '
        'but_ok
        '
        Me.but_ok.Location = New System.Drawing.Point(295, 90)
        Me.but_ok.Name = "but_ok"
        Me.but_ok.Size = New System.Drawing.Size(75, 25)
        Me.but_ok.TabIndex = 3
        Me.but_ok.Text = "OK"
        '
        'form_about
        '
        Me.AcceptButton = Me.but_ok
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(384, 127)
        Me.Controls.Add(Me.but_ok)
        Me.Controls.Add(Me.label_version)
        Me.Controls.Add(Me.label_name)
        Me.Controls.Add(Me.logo)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "form_about"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "About ScanaStudio"
        CType(Me.logo, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents logo As System.Windows.Forms.PictureBox
    Friend WithEvents label_name As System.Windows.Forms.Label
    Friend WithEvents label_version As System.Windows.Forms.Label
    Friend WithEvents but_ok As System.Windows.Forms.Button
End Class
