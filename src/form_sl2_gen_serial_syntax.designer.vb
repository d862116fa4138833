<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class form_sl2_gen_serial_syntax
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(form_sl2_gen_serial_syntax))
        Me.serial_data_sytax_text = New System.Windows.Forms.TextBox()
        Me.SuspendLayout()
        '
        'serial_data_sytax_text
        '
        Me.serial_data_sytax_text.AllowDrop = True
        Me.serial_data_sytax_text.BackColor = System.Drawing.Color.White
        Me.serial_data_sytax_text.Dock = System.Windows.Forms.DockStyle.Fill
        Me.serial_data_sytax_text.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.serial_data_sytax_text.Location = New System.Drawing.Point(0, 0)
        Me.serial_data_sytax_text.MaxLength = 0
        Me.serial_data_sytax_text.Multiline = True
        Me.serial_data_sytax_text.Name = "serial_data_sytax_text"
        Me.serial_data_sytax_text.ReadOnly = True
        Me.serial_data_sytax_text.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.serial_data_sytax_text.Size = New System.Drawing.Size(529, 438)
        Me.serial_data_sytax_text.TabIndex = 61
        Me.serial_data_sytax_text.Text = resources.GetString("serial_data_sytax_text.Text")
        '
        'form_sl2_gen_serial_syntax
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(529, 438)
        Me.Controls.Add(Me.serial_data_sytax_text)
        Me.KeyPreview = True
        Me.Name = "form_sl2_gen_serial_syntax"
        Me.Text = "Serial data syntax quick help"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents serial_data_sytax_text As System.Windows.Forms.TextBox
End Class
