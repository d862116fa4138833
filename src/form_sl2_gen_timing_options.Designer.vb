<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class form_sl2_gen_timing_options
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(form_sl2_gen_timing_options))
        Me.sampling_time2 = New System.Windows.Forms.Label()
        Me.Label53 = New System.Windows.Forms.Label()
        Me.Label50 = New System.Windows.Forms.Label()
        Me.Label47 = New System.Windows.Forms.Label()
        Me.gen_samp_rate_combo = New System.Windows.Forms.ComboBox()
        Me.Label49 = New System.Windows.Forms.Label()
        Me.gen_samp_depth = New System.Windows.Forms.ComboBox()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.but_ok = New System.Windows.Forms.Button()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.GroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'sampling_time2
        '
        Me.sampling_time2.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.sampling_time2.ForeColor = System.Drawing.Color.Black
        Me.sampling_time2.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.sampling_time2.Location = New System.Drawing.Point(160, 97)
        Me.sampling_time2.Name = "sampling_time2"
        Me.sampling_time2.Size = New System.Drawing.Size(236, 16)
        Me.sampling_time2.TabIndex = 55
        Me.sampling_time2.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'Label53
        '
        Me.Label53.ForeColor = System.Drawing.Color.Black
        Me.Label53.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label53.Location = New System.Drawing.Point(18, 97)
        Me.Label53.Name = "Label53"
        Me.Label53.Size = New System.Drawing.Size(136, 16)
        Me.Label53.TabIndex = 54
        Me.Label53.Text = "Total length"
        Me.Label53.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'Label50
        '
        Me.Label50.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label50.Location = New System.Drawing.Point(13, 47)
        Me.Label50.Name = "Label50"
        Me.Label50.Size = New System.Drawing.Size(141, 16)
        Me.Label50.TabIndex = 51
        Me.Label50.Text = "Sampling Rate"
        Me.Label50.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'Label47
        '
        Me.Label47.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label47.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.Label47.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label47.Location = New System.Drawing.Point(3, 16)
        Me.Label47.Name = "Label47"
        Me.Label47.Size = New System.Drawing.Size(378, 132)
        Me.Label47.TabIndex = 53
        Me.Label47.Text = resources.GetString("Label47.Text")
        '
        'gen_samp_rate_combo
        '
        Me.gen_samp_rate_combo.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.gen_samp_rate_combo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.gen_samp_rate_combo.FormattingEnabled = True
        Me.gen_samp_rate_combo.Items.AddRange(New Object() {"20 MHz", "10 MHz", "5 MHz", "2.5 MHz", "1 MHz", "500 KHz", "250 KHz", "100 KHz", "50 KHz", "10 KHz", "1.25 KHz"})
        Me.gen_samp_rate_combo.Location = New System.Drawing.Point(160, 42)
        Me.gen_samp_rate_combo.Name = "gen_samp_rate_combo"
        Me.gen_samp_rate_combo.Size = New System.Drawing.Size(236, 21)
        Me.gen_samp_rate_combo.TabIndex = 49
        '
        'Label49
        '
        Me.Label49.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label49.Location = New System.Drawing.Point(13, 74)
        Me.Label49.Name = "Label49"
        Me.Label49.Size = New System.Drawing.Size(141, 16)
        Me.Label49.TabIndex = 52
        Me.Label49.Text = "N. of Samples"
        Me.Label49.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'gen_samp_depth
        '
        Me.gen_samp_depth.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.gen_samp_depth.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.gen_samp_depth.FormattingEnabled = True
        Me.gen_samp_depth.Items.AddRange(New Object() {"ALL", "CH 1", "CH 2", "CH 3", "CH 4"})
        Me.gen_samp_depth.Location = New System.Drawing.Point(160, 69)
        Me.gen_samp_depth.Name = "gen_samp_depth"
        Me.gen_samp_depth.Size = New System.Drawing.Size(236, 21)
        Me.gen_samp_depth.TabIndex = 50
        '
        'GroupBox1
        '
        Me.GroupBox1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox1.Controls.Add(Me.Label47)
        Me.GroupBox1.Location = New System.Drawing.Point(12, 116)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(384, 151)
        Me.GroupBox1.TabIndex = 56
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Hint:"
        '
        'but_ok
        '
        Me.but_ok.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.but_ok.ForeColor = System.Drawing.Color.Black
        Me.but_ok.Image = My.Resources.Resources.arrow_right
        Me.but_ok.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.but_ok.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.but_ok.Location = New System.Drawing.Point(317, 273)
        Me.but_ok.Name = "but_ok"
        Me.but_ok.Size = New System.Drawing.Size(76, 27)
        Me.but_ok.TabIndex = 69
        Me.but_ok.Text = "OK"
        Me.but_ok.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.but_ok.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.Font = New System.Drawing.Font("Tahoma", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label1.Location = New System.Drawing.Point(18, 0)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(378, 39)
        Me.Label1.TabIndex = 70
        Me.Label1.Text = "Set device timing options for the data builder :"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'form_sl2_gen_timing_options
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(408, 312)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.but_ok)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.sampling_time2)
        Me.Controls.Add(Me.Label53)
        Me.Controls.Add(Me.Label50)
        Me.Controls.Add(Me.gen_samp_rate_combo)
        Me.Controls.Add(Me.Label49)
        Me.Controls.Add(Me.gen_samp_depth)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "form_sl2_gen_timing_options"
        Me.Text = "Set device timing options for the data builder"
        Me.GroupBox1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents sampling_time2 As System.Windows.Forms.Label
    Friend WithEvents Label53 As System.Windows.Forms.Label
    Friend WithEvents Label50 As System.Windows.Forms.Label
    Friend WithEvents Label47 As System.Windows.Forms.Label
    Friend WithEvents gen_samp_rate_combo As System.Windows.Forms.ComboBox
    Friend WithEvents Label49 As System.Windows.Forms.Label
    Friend WithEvents gen_samp_depth As System.Windows.Forms.ComboBox
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents but_ok As System.Windows.Forms.Button
    Friend WithEvents Label1 As System.Windows.Forms.Label
End Class
