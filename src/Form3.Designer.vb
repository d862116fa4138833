<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Form3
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Form3))
        Me.Label1 = New System.Windows.Forms.Label()
        Me.target_channel_combo = New System.Windows.Forms.ComboBox()
        Me.radio_overwrite = New System.Windows.Forms.RadioButton()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.GroupBox4 = New System.Windows.Forms.GroupBox()
        Me.radio_and = New System.Windows.Forms.RadioButton()
        Me.radio_or = New System.Windows.Forms.RadioButton()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.lag = New System.Windows.Forms.TextBox()
        Me.lag_txt = New System.Windows.Forms.Label()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.wavefrom_combo = New System.Windows.Forms.ComboBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.env_freq = New System.Windows.Forms.TextBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.duty_max = New System.Windows.Forms.ComboBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.duty_min = New System.Windows.Forms.ComboBox()
        Me.sampling_rate_combo = New System.Windows.Forms.ComboBox()
        Me.sampling_depth = New System.Windows.Forms.ComboBox()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.Label21 = New System.Windows.Forms.Label()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.TabControl1 = New System.Windows.Forms.TabControl()
        Me.TabPage1 = New System.Windows.Forms.TabPage()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.carrier_freq = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.TabPage2 = New System.Windows.Forms.TabPage()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.TabPage3 = New System.Windows.Forms.TabPage()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.TabPage4 = New System.Windows.Forms.TabPage()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.cancel_button = New System.Windows.Forms.Button()
        Me.wait_label = New System.Windows.Forms.Label()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox4.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.TabControl1.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPage2.SuspendLayout()
        Me.TabPage3.SuspendLayout()
        Me.TabPage4.SuspendLayout()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(18, 34)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(56, 13)
        Me.Label1.TabIndex = 13
        Me.Label1.Text = "Channel"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'target_channel_combo
        '
        Me.target_channel_combo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.target_channel_combo.FormattingEnabled = True
        Me.target_channel_combo.Items.AddRange(New Object() {"CH 1", "CH 2", "CH 3", "CH 4"})
        Me.target_channel_combo.Location = New System.Drawing.Point(80, 31)
        Me.target_channel_combo.Name = "target_channel_combo"
        Me.target_channel_combo.Size = New System.Drawing.Size(106, 21)
        Me.target_channel_combo.TabIndex = 30
        '
        'radio_overwrite
        '
        Me.radio_overwrite.AutoSize = True
        Me.radio_overwrite.Checked = True
        Me.radio_overwrite.Location = New System.Drawing.Point(24, 19)
        Me.radio_overwrite.Name = "radio_overwrite"
        Me.radio_overwrite.Size = New System.Drawing.Size(70, 17)
        Me.radio_overwrite.TabIndex = 34
        Me.radio_overwrite.TabStop = True
        Me.radio_overwrite.Text = "Overwrite"
        Me.radio_overwrite.UseVisualStyleBackColor = True
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Controls.Add(Me.target_channel_combo)
        Me.GroupBox1.Controls.Add(Me.GroupBox4)
        Me.GroupBox1.Location = New System.Drawing.Point(12, 69)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(754, 75)
        Me.GroupBox1.TabIndex = 36
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Target channel"
        '
        'GroupBox4
        '
        Me.GroupBox4.Controls.Add(Me.radio_and)
        Me.GroupBox4.Controls.Add(Me.radio_or)
        Me.GroupBox4.Controls.Add(Me.radio_overwrite)
        Me.GroupBox4.Location = New System.Drawing.Point(196, 15)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(552, 50)
        Me.GroupBox4.TabIndex = 36
        Me.GroupBox4.TabStop = False
        Me.GroupBox4.Text = "Collision with existing data"
        '
        'radio_and
        '
        Me.radio_and.AutoSize = True
        Me.radio_and.Location = New System.Drawing.Point(434, 19)
        Me.radio_and.Name = "radio_and"
        Me.radio_and.Size = New System.Drawing.Size(87, 17)
        Me.radio_and.TabIndex = 38
        Me.radio_and.Text = "AND (Merge)"
        Me.radio_and.UseVisualStyleBackColor = True
        '
        'radio_or
        '
        Me.radio_or.AutoSize = True
        Me.radio_or.Location = New System.Drawing.Point(215, 19)
        Me.radio_or.Name = "radio_or"
        Me.radio_or.Size = New System.Drawing.Size(80, 17)
        Me.radio_or.TabIndex = 37
        Me.radio_or.Text = "OR (Merge)"
        Me.radio_or.UseVisualStyleBackColor = True
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.Label14)
        Me.GroupBox2.Controls.Add(Me.lag)
        Me.GroupBox2.Controls.Add(Me.lag_txt)
        Me.GroupBox2.Controls.Add(Me.Label13)
        Me.GroupBox2.Controls.Add(Me.wavefrom_combo)
        Me.GroupBox2.Controls.Add(Me.Label9)
        Me.GroupBox2.Controls.Add(Me.Label7)
        Me.GroupBox2.Controls.Add(Me.env_freq)
        Me.GroupBox2.Controls.Add(Me.Label8)
        Me.GroupBox2.Controls.Add(Me.duty_max)
        Me.GroupBox2.Controls.Add(Me.Label5)
        Me.GroupBox2.Controls.Add(Me.Label6)
        Me.GroupBox2.Controls.Add(Me.duty_min)
        Me.GroupBox2.Location = New System.Drawing.Point(6, 69)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(305, 160)
        Me.GroupBox2.TabIndex = 37
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Envelope"
        '
        'Label14
        '
        Me.Label14.Location = New System.Drawing.Point(183, 133)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(116, 13)
        Me.Label14.TabIndex = 55
        Me.Label14.Text = "Degress (0 to 360)"
        Me.Label14.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lag
        '
        Me.lag.Location = New System.Drawing.Point(107, 130)
        Me.lag.Name = "lag"
        Me.lag.Size = New System.Drawing.Size(69, 20)
        Me.lag.TabIndex = 54
        Me.lag.Text = "0"
        '
        'lag_txt
        '
        Me.lag_txt.Location = New System.Drawing.Point(6, 133)
        Me.lag_txt.Name = "lag_txt"
        Me.lag_txt.Size = New System.Drawing.Size(95, 13)
        Me.lag_txt.TabIndex = 53
        Me.lag_txt.Text = "Lag"
        Me.lag_txt.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'Label13
        '
        Me.Label13.Location = New System.Drawing.Point(183, 33)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(98, 13)
        Me.Label13.TabIndex = 45
        Me.Label13.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'wavefrom_combo
        '
        Me.wavefrom_combo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.wavefrom_combo.FormattingEnabled = True
        Me.wavefrom_combo.Items.AddRange(New Object() {"SIN", "TRIANGLE", "SAWTOOTH"})
        Me.wavefrom_combo.Location = New System.Drawing.Point(107, 103)
        Me.wavefrom_combo.Name = "wavefrom_combo"
        Me.wavefrom_combo.Size = New System.Drawing.Size(69, 21)
        Me.wavefrom_combo.TabIndex = 52
        '
        'Label9
        '
        Me.Label9.Location = New System.Drawing.Point(6, 106)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(95, 13)
        Me.Label9.TabIndex = 51
        Me.Label9.Text = "Waveform"
        Me.Label9.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'Label7
        '
        Me.Label7.Location = New System.Drawing.Point(183, 20)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(116, 13)
        Me.Label7.TabIndex = 50
        Me.Label7.Text = "KHz"
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'env_freq
        '
        Me.env_freq.Location = New System.Drawing.Point(107, 23)
        Me.env_freq.Name = "env_freq"
        Me.env_freq.Size = New System.Drawing.Size(69, 20)
        Me.env_freq.TabIndex = 49
        Me.env_freq.Text = "5"
        '
        'Label8
        '
        Me.Label8.Location = New System.Drawing.Point(6, 26)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(95, 13)
        Me.Label8.TabIndex = 48
        Me.Label8.Text = "Frequency"
        Me.Label8.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'duty_max
        '
        Me.duty_max.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.duty_max.FormattingEnabled = True
        Me.duty_max.Items.AddRange(New Object() {"20 MHz", "10 MHz", "5 MHz", "2.5 MHz", "1 MHz", "500 KHz", "250 KHz", "100 KHz", "50 KHz", "10 KHz", "1.25 KHz"})
        Me.duty_max.Location = New System.Drawing.Point(107, 76)
        Me.duty_max.Name = "duty_max"
        Me.duty_max.Size = New System.Drawing.Size(69, 21)
        Me.duty_max.TabIndex = 47
        '
        'Label5
        '
        Me.Label5.Location = New System.Drawing.Point(6, 52)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(95, 13)
        Me.Label5.TabIndex = 43
        Me.Label5.Text = "Duty cycle MIN"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'Label6
        '
        Me.Label6.Location = New System.Drawing.Point(6, 79)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(95, 13)
        Me.Label6.TabIndex = 46
        Me.Label6.Text = "Duty cycle MAX"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'duty_min
        '
        Me.duty_min.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.duty_min.FormattingEnabled = True
        Me.duty_min.Items.AddRange(New Object() {"20 MHz", "10 MHz", "5 MHz", "2.5 MHz", "1 MHz", "500 KHz", "250 KHz", "100 KHz", "50 KHz", "10 KHz", "1.25 KHz"})
        Me.duty_min.Location = New System.Drawing.Point(107, 49)
        Me.duty_min.Name = "duty_min"
        Me.duty_min.Size = New System.Drawing.Size(69, 21)
        Me.duty_min.TabIndex = 45
        '
        'sampling_rate_combo
        '
        Me.sampling_rate_combo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.sampling_rate_combo.FormattingEnabled = True
        Me.sampling_rate_combo.Items.AddRange(New Object() {"20 MHz", "10 MHz", "5 MHz", "2.5 MHz", "1 MHz", "500 KHz", "250 KHz", "100 KHz", "50 KHz", "10 KHz", "1.25 KHz"})
        Me.sampling_rate_combo.Location = New System.Drawing.Point(103, 17)
        Me.sampling_rate_combo.Name = "sampling_rate_combo"
        Me.sampling_rate_combo.Size = New System.Drawing.Size(106, 21)
        Me.sampling_rate_combo.TabIndex = 38
        '
        'sampling_depth
        '
        Me.sampling_depth.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.sampling_depth.FormattingEnabled = True
        Me.sampling_depth.Items.AddRange(New Object() {"ALL", "CH 1", "CH 2", "CH 3", "CH 4"})
        Me.sampling_depth.Location = New System.Drawing.Point(321, 17)
        Me.sampling_depth.Name = "sampling_depth"
        Me.sampling_depth.Size = New System.Drawing.Size(106, 21)
        Me.sampling_depth.TabIndex = 39
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.Label21)
        Me.GroupBox3.Controls.Add(Me.Label19)
        Me.GroupBox3.Controls.Add(Me.sampling_depth)
        Me.GroupBox3.Controls.Add(Me.Label18)
        Me.GroupBox3.Controls.Add(Me.sampling_rate_combo)
        Me.GroupBox3.Location = New System.Drawing.Point(12, 12)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(758, 47)
        Me.GroupBox3.TabIndex = 40
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "Timing options"
        '
        'Label21
        '
        Me.Label21.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label21.Location = New System.Drawing.Point(433, 17)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(325, 19)
        Me.Label21.TabIndex = 44
        Me.Label21.Text = "(Hint : This will affect all channels)"
        Me.Label21.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label19
        '
        Me.Label19.Location = New System.Drawing.Point(228, 20)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(87, 16)
        Me.Label19.TabIndex = 42
        Me.Label19.Text = "Sampling Depth"
        Me.Label19.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'Label18
        '
        Me.Label18.Location = New System.Drawing.Point(10, 20)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(87, 16)
        Me.Label18.TabIndex = 41
        Me.Label18.Text = "Sampling Rate"
        Me.Label18.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'TabControl1
        '
        Me.TabControl1.Controls.Add(Me.TabPage1)
        Me.TabControl1.Controls.Add(Me.TabPage2)
        Me.TabControl1.Controls.Add(Me.TabPage3)
        Me.TabControl1.Controls.Add(Me.TabPage4)
        Me.TabControl1.Location = New System.Drawing.Point(12, 150)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(758, 261)
        Me.TabControl1.TabIndex = 0
        '
        'TabPage1
        '
        Me.TabPage1.Controls.Add(Me.Label2)
        Me.TabPage1.Controls.Add(Me.PictureBox1)
        Me.TabPage1.Controls.Add(Me.Label4)
        Me.TabPage1.Controls.Add(Me.carrier_freq)
        Me.TabPage1.Controls.Add(Me.Label3)
        Me.TabPage1.Controls.Add(Me.GroupBox2)
        Me.TabPage1.Location = New System.Drawing.Point(4, 22)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage1.Size = New System.Drawing.Size(750, 235)
        Me.TabPage1.TabIndex = 0
        Me.TabPage1.Text = "PWM"
        Me.TabPage1.UseVisualStyleBackColor = True
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(213, 28)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(98, 13)
        Me.Label2.TabIndex = 44
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'PictureBox1
        '
        Me.PictureBox1.Image = My.Resources.Resources.gen_helper
        Me.PictureBox1.InitialImage = CType(resources.GetObject("PictureBox1.InitialImage"), System.Drawing.Image)
        Me.PictureBox1.Location = New System.Drawing.Point(317, 6)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(427, 223)
        Me.PictureBox1.TabIndex = 43
        Me.PictureBox1.TabStop = False
        '
        'Label4
        '
        Me.Label4.Location = New System.Drawing.Point(213, 15)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(98, 13)
        Me.Label4.TabIndex = 42
        Me.Label4.Text = "KHz"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'carrier_freq
        '
        Me.carrier_freq.Location = New System.Drawing.Point(152, 17)
        Me.carrier_freq.Name = "carrier_freq"
        Me.carrier_freq.Size = New System.Drawing.Size(55, 20)
        Me.carrier_freq.TabIndex = 41
        Me.carrier_freq.Text = "2000"
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(6, 20)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(140, 13)
        Me.Label3.TabIndex = 40
        Me.Label3.Text = "Carrier (PWM) Frequency"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'TabPage2
        '
        Me.TabPage2.Controls.Add(Me.Label10)
        Me.TabPage2.Location = New System.Drawing.Point(4, 22)
        Me.TabPage2.Name = "TabPage2"
        Me.TabPage2.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage2.Size = New System.Drawing.Size(750, 235)
        Me.TabPage2.TabIndex = 1
        Me.TabPage2.Text = "Square wave"
        Me.TabPage2.UseVisualStyleBackColor = True
        '
        'Label10
        '
        Me.Label10.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.Location = New System.Drawing.Point(213, 108)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(325, 19)
        Me.Label10.TabIndex = 45
        Me.Label10.Text = "Comming in next update!"
        Me.Label10.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'TabPage3
        '
        Me.TabPage3.Controls.Add(Me.Label11)
        Me.TabPage3.Location = New System.Drawing.Point(4, 22)
        Me.TabPage3.Name = "TabPage3"
        Me.TabPage3.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage3.Size = New System.Drawing.Size(750, 235)
        Me.TabPage3.TabIndex = 2
        Me.TabPage3.Text = "Serial Data"
        Me.TabPage3.UseVisualStyleBackColor = True
        '
        'Label11
        '
        Me.Label11.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label11.Location = New System.Drawing.Point(213, 108)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(325, 19)
        Me.Label11.TabIndex = 46
        Me.Label11.Text = "Comming in next update!"
        Me.Label11.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'TabPage4
        '
        Me.TabPage4.Controls.Add(Me.Label12)
        Me.TabPage4.Location = New System.Drawing.Point(4, 22)
        Me.TabPage4.Name = "TabPage4"
        Me.TabPage4.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage4.Size = New System.Drawing.Size(750, 235)
        Me.TabPage4.TabIndex = 3
        Me.TabPage4.Text = "Edge"
        Me.TabPage4.UseVisualStyleBackColor = True
        '
        'Label12
        '
        Me.Label12.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label12.Location = New System.Drawing.Point(213, 108)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(325, 19)
        Me.Label12.TabIndex = 46
        Me.Label12.Text = "Comming in next update!"
        Me.Label12.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(492, 414)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(123, 28)
        Me.Button1.TabIndex = 41
        Me.Button1.Text = "&SAVE"
        Me.Button1.UseVisualStyleBackColor = True
        '
        'cancel_button
        '
        Me.cancel_button.Location = New System.Drawing.Point(637, 414)
        Me.cancel_button.Name = "cancel_button"
        Me.cancel_button.Size = New System.Drawing.Size(123, 28)
        Me.cancel_button.TabIndex = 42
        Me.cancel_button.Text = "CANCEL"
        Me.cancel_button.UseVisualStyleBackColor = True
        '
        'wait_label
        '
        Me.wait_label.BackColor = System.Drawing.Color.LightGray
        Me.wait_label.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.wait_label.Font = New System.Drawing.Font("Microsoft Sans Serif", 18.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.wait_label.ForeColor = System.Drawing.Color.Maroon
        Me.wait_label.Location = New System.Drawing.Point(208, 445)
        Me.wait_label.Name = "wait_label"
        Me.wait_label.Size = New System.Drawing.Size(494, 138)
        Me.wait_label.TabIndex = 45
        Me.wait_label.Text = "Data generation in progress..."
        Me.wait_label.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.wait_label.Visible = False
        '
        'Form3
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(775, 454)
        Me.Controls.Add(Me.wait_label)
        Me.Controls.Add(Me.cancel_button)
        Me.Controls.Add(Me.Button1)
        Me.Controls.Add(Me.TabControl1)
        Me.Controls.Add(Me.GroupBox3)
        Me.Controls.Add(Me.GroupBox1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "Form3"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Scanalogic Data Generator"
        Me.TopMost = True
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox4.ResumeLayout(False)
        Me.GroupBox4.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.GroupBox3.ResumeLayout(False)
        Me.TabControl1.ResumeLayout(False)
        Me.TabPage1.ResumeLayout(False)
        Me.TabPage1.PerformLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPage2.ResumeLayout(False)
        Me.TabPage3.ResumeLayout(False)
        Me.TabPage4.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Label1 As System.Windows.Forms.Label

    Friend WithEvents target_channel_combo As System.Windows.Forms.ComboBox
    Friend WithEvents radio_overwrite As System.Windows.Forms.RadioButton
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents sampling_rate_combo As System.Windows.Forms.ComboBox
    Friend WithEvents sampling_depth As System.Windows.Forms.ComboBox
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents Label21 As System.Windows.Forms.Label
    Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
    Friend WithEvents radio_or As System.Windows.Forms.RadioButton
    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
    Friend WithEvents TabPage1 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage2 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage3 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage4 As System.Windows.Forms.TabPage
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents duty_max As System.Windows.Forms.ComboBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents duty_min As System.Windows.Forms.ComboBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents carrier_freq As System.Windows.Forms.TextBox
    Friend WithEvents wavefrom_combo As System.Windows.Forms.ComboBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents env_freq As System.Windows.Forms.TextBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents cancel_button As System.Windows.Forms.Button
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents radio_and As System.Windows.Forms.RadioButton
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents lag_txt As System.Windows.Forms.Label
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents lag As System.Windows.Forms.TextBox
    Friend WithEvents wait_label As System.Windows.Forms.Label
End Class
