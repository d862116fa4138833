<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class form_start_fft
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
        Me.Label1 = New System.Windows.Forms.Label()
        Me.but_ok = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.Font = New System.Drawing.Font("Tahoma", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(12, 9)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(270, 48)
        Me.Label1.TabIndex = 10
        Me.Label1.Text = "Please select target channels for the FFT analysis:"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'but_ok
        '
        Me.but_ok.ForeColor = System.Drawing.Color.Black
        Me.but_ok.Image = My.Resources.Resources.arrow_right
        Me.but_ok.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.but_ok.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.but_ok.Location = New System.Drawing.Point(180, 153)
        Me.but_ok.Name = "but_ok"
        Me.but_ok.Size = New System.Drawing.Size(102, 27)
        Me.but_ok.TabIndex = 71
        Me.but_ok.Text = "OK"
        Me.but_ok.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.but_ok.UseVisualStyleBackColor = True
        '
        'form_start_fft
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(294, 192)
        Me.Controls.Add(Me.but_ok)
        Me.Controls.Add(Me.Label1)
        Me.Name = "form_start_fft"
        Me.Text = "Start FFT analysis"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents but_ok As System.Windows.Forms.Button
End Class
