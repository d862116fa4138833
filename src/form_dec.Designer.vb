Partial Class form_dec
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim TreeNode87 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("1-WIRE")
        Dim TreeNode88 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("I2C")
        Dim TreeNode89 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("CAN")
        Dim TreeNode90 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("LIN bus")
        Dim TreeNode91 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Manchester")
        Dim TreeNode92 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Maple bus")
        Dim TreeNode93 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("SPI")
        Dim TreeNode94 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("UART")
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(form_dec))
        Me.tree_dec = New System.Windows.Forms.TreeView
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.but_prev = New System.Windows.Forms.Button
        Me.but_next = New System.Windows.Forms.Button
        Me.but_cancel = New System.Windows.Forms.Button
        Me.tabmaple = New System.Windows.Forms.TabControl
        Me.TabPage5 = New System.Windows.Forms.TabPage
        Me.TabPage6 = New System.Windows.Forms.TabPage
        Me.TabPage3 = New System.Windows.Forms.TabPage
        Me.TabPage13 = New System.Windows.Forms.TabPage
        Me.ow_show = New System.Windows.Forms.CheckBox
        Me.GroupBox15 = New System.Windows.Forms.GroupBox
        Me.owch4 = New System.Windows.Forms.CheckBox
        Me.owch3 = New System.Windows.Forms.CheckBox
        Me.owch2 = New System.Windows.Forms.CheckBox
        Me.owch1 = New System.Windows.Forms.CheckBox
        Me.owDecode = New System.Windows.Forms.Button
        Me.TabPage15 = New System.Windows.Forms.TabPage
        Me.lin_show = New System.Windows.Forms.CheckBox
        Me.GroupBox16 = New System.Windows.Forms.GroupBox
        Me.lin_ch4 = New System.Windows.Forms.CheckBox
        Me.lin_ch3 = New System.Windows.Forms.CheckBox
        Me.lin_ch2 = New System.Windows.Forms.CheckBox
        Me.lin_ch1 = New System.Windows.Forms.CheckBox
        Me.lin_decode_but = New System.Windows.Forms.Button
        Me.TabPage14 = New System.Windows.Forms.TabPage
        Me.maple_extended_dec = New System.Windows.Forms.TextBox
        Me.maple_replace_legend = New System.Windows.Forms.CheckBox
        Me.show_maple = New System.Windows.Forms.CheckBox
        Me.Button21 = New System.Windows.Forms.Button
        Me.TabPage16 = New System.Windows.Forms.TabPage
        Me.show_manchester_decoding = New System.Windows.Forms.CheckBox
        Me.GroupBox17 = New System.Windows.Forms.GroupBox
        Me.man_ch4 = New System.Windows.Forms.CheckBox
        Me.man_ch3 = New System.Windows.Forms.CheckBox
        Me.man_ch2 = New System.Windows.Forms.CheckBox
        Me.man_ch1 = New System.Windows.Forms.CheckBox
        Me.manch_dec_button = New System.Windows.Forms.Button
        Me.Label41 = New System.Windows.Forms.Label
        Me.lin1 = New System.Windows.Forms.RadioButton
        Me.lin2 = New System.Windows.Forms.RadioButton
        Me.i2c_replace_legend = New System.Windows.Forms.CheckBox
        Me.show_i2c = New System.Windows.Forms.CheckBox
        Me.Button14 = New System.Windows.Forms.Button
        Me.sda_combo = New System.Windows.Forms.ComboBox
        Me.Label37 = New System.Windows.Forms.Label
        Me.scl_combo = New System.Windows.Forms.ComboBox
        Me.Label38 = New System.Windows.Forms.Label
        Me.dream_cast_info = New System.Windows.Forms.CheckBox
        Me.sdcka_combo = New System.Windows.Forms.ComboBox
        Me.Label58 = New System.Windows.Forms.Label
        Me.sdckb_combo = New System.Windows.Forms.ComboBox
        Me.Label62 = New System.Windows.Forms.Label
        Me.recover_box = New System.Windows.Forms.GroupBox
        Me.Label45 = New System.Windows.Forms.Label
        Me.Label44 = New System.Windows.Forms.Label
        Me.man_rec_from = New System.Windows.Forms.ComboBox
        Me.man_rec_to = New System.Windows.Forms.ComboBox
        Me.replace_last = New System.Windows.Forms.RadioButton
        Me.replace_logic1 = New System.Windows.Forms.RadioButton
        Me.Label43 = New System.Windows.Forms.Label
        Me.Label42 = New System.Windows.Forms.Label
        Me.Button22 = New System.Windows.Forms.Button
        Me.replace_logic0 = New System.Windows.Forms.RadioButton
        Me.GroupBox18 = New System.Windows.Forms.GroupBox
        Me.manchester_transistion01 = New System.Windows.Forms.RadioButton
        Me.manchester_transistion10 = New System.Windows.Forms.RadioButton
        Me.man_biphase = New System.Windows.Forms.RadioButton
        Me.spi_bits_per_trans = New System.Windows.Forms.ComboBox
        Me.Label46 = New System.Windows.Forms.Label
        Me.show_spi_decoding = New System.Windows.Forms.CheckBox
        Me.Button6 = New System.Windows.Forms.Button
        Me.spi_replace_legend = New System.Windows.Forms.CheckBox
        Me.Label15 = New System.Windows.Forms.Label
        Me.spi_mode = New System.Windows.Forms.ComboBox
        Me.cs_active_high = New System.Windows.Forms.CheckBox
        Me.cs_active_low = New System.Windows.Forms.CheckBox
        Me.msb_first_spi = New System.Windows.Forms.CheckBox
        Me.LSB_first_spi = New System.Windows.Forms.CheckBox
        Me.spi_cs = New System.Windows.Forms.ComboBox
        Me.Label14 = New System.Windows.Forms.Label
        Me.spi_miso = New System.Windows.Forms.ComboBox
        Me.spi_mosi = New System.Windows.Forms.ComboBox
        Me.spi_clk = New System.Windows.Forms.ComboBox
        Me.Label11 = New System.Windows.Forms.Label
        Me.pic_spi_mode = New System.Windows.Forms.PictureBox
        Me.baud_rate_incorrect_warning = New System.Windows.Forms.CheckBox
        Me.text_baud = New System.Windows.Forms.TextBox
        Me.CheckBox9 = New System.Windows.Forms.CheckBox
        Me.lsb_first = New System.Windows.Forms.CheckBox
        Me.Button2 = New System.Windows.Forms.Button
        Me.parity_check = New System.Windows.Forms.CheckBox
        Me.inversed_logic = New System.Windows.Forms.CheckBox
        Me.bits_per_transfer = New System.Windows.Forms.ComboBox
        Me.Label9 = New System.Windows.Forms.Label
        Me.Label10 = New System.Windows.Forms.Label
        Me.Button4 = New System.Windows.Forms.Button
        Me.Group_uart = New System.Windows.Forms.GroupBox
        Me.uart_ch = New System.Windows.Forms.ComboBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.timer_colors = New System.Windows.Forms.Timer(Me.components)
        Me.group_spi = New System.Windows.Forms.GroupBox
        Me.chk_miso = New System.Windows.Forms.CheckBox
        Me.chk_mosi = New System.Windows.Forms.CheckBox
        Me.GroupBox3 = New System.Windows.Forms.GroupBox
        Me.group_i2c = New System.Windows.Forms.GroupBox
        Me.GroupBox2 = New System.Windows.Forms.GroupBox
        Me.decode_add_7 = New System.Windows.Forms.RadioButton
        Me.decode_add_8 = New System.Windows.Forms.RadioButton
        Me.onewire_group = New System.Windows.Forms.GroupBox
        Me.onewire_ch = New System.Windows.Forms.ComboBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.maple_group = New System.Windows.Forms.GroupBox
        Me.manchester_group = New System.Windows.Forms.GroupBox
        Me.recover_chk = New System.Windows.Forms.CheckBox
        Me.manchester_ch = New System.Windows.Forms.ComboBox
        Me.Label3 = New System.Windows.Forms.Label
        Me.lin_group = New System.Windows.Forms.GroupBox
        Me.lin_ch = New System.Windows.Forms.ComboBox
        Me.Label4 = New System.Windows.Forms.Label
        Me.can_group = New System.Windows.Forms.GroupBox
        Me.can_baud_rate_incorrect_warning = New System.Windows.Forms.CheckBox
        Me.Label7 = New System.Windows.Forms.Label
        Me.can_baud_text = New System.Windows.Forms.TextBox
        Me.Button1 = New System.Windows.Forms.Button
        Me.Label5 = New System.Windows.Forms.Label
        Me.can_ch_combo = New System.Windows.Forms.ComboBox
        Me.Label6 = New System.Windows.Forms.Label
        Me.p_pwm_sawtooth = New System.Windows.Forms.PictureBox
        Me.p_pwn_triangle = New System.Windows.Forms.PictureBox
        Me.p_pwm_sine = New System.Windows.Forms.PictureBox
        Me.p_fm_sawtooth = New System.Windows.Forms.PictureBox
        Me.p_fm_triangle = New System.Windows.Forms.PictureBox
        Me.p_fm_sine = New System.Windows.Forms.PictureBox
        Me.pic_spi_10 = New System.Windows.Forms.PictureBox
        Me.pic_spi_01 = New System.Windows.Forms.PictureBox
        Me.pic_spi_11 = New System.Windows.Forms.PictureBox
        Me.pic_spi_00 = New System.Windows.Forms.PictureBox
        Me.GroupBox1.SuspendLayout()
        Me.tabmaple.SuspendLayout()
        Me.TabPage13.SuspendLayout()
        Me.GroupBox15.SuspendLayout()
        Me.TabPage15.SuspendLayout()
        Me.GroupBox16.SuspendLayout()
        Me.TabPage14.SuspendLayout()
        Me.TabPage16.SuspendLayout()
        Me.GroupBox17.SuspendLayout()
        Me.recover_box.SuspendLayout()
        Me.GroupBox18.SuspendLayout()
        CType(Me.pic_spi_mode, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Group_uart.SuspendLayout()
        Me.group_spi.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.group_i2c.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.onewire_group.SuspendLayout()
        Me.maple_group.SuspendLayout()
        Me.manchester_group.SuspendLayout()
        Me.lin_group.SuspendLayout()
        Me.can_group.SuspendLayout()
        CType(Me.p_pwm_sawtooth, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.p_pwn_triangle, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.p_pwm_sine, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.p_fm_sawtooth, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.p_fm_triangle, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.p_fm_sine, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pic_spi_10, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pic_spi_01, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pic_spi_11, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pic_spi_00, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'tree_dec
        '
        Me.tree_dec.Location = New System.Drawing.Point(6, 19)
        Me.tree_dec.Name = "tree_dec"
        TreeNode87.Name = "onewire"
        TreeNode87.Text = "1-WIRE"
        TreeNode88.Name = "i2c"
        TreeNode88.Text = "I2C"
        TreeNode89.Name = "can"
        TreeNode89.Text = "CAN"
        TreeNode90.Name = "lin"
        TreeNode90.Text = "LIN bus"
        TreeNode91.Name = "manchester"
        TreeNode91.Text = "Manchester"
        TreeNode92.Name = "maple"
        TreeNode92.Text = "Maple bus"
        TreeNode93.Name = "spi"
        TreeNode93.Text = "SPI"
        TreeNode94.Name = "uart"
        TreeNode94.Text = "UART"
        Me.tree_dec.Nodes.AddRange(New System.Windows.Forms.TreeNode() {TreeNode87, TreeNode88, TreeNode89, TreeNode90, TreeNode91, TreeNode92, TreeNode93, TreeNode94})
        Me.tree_dec.Size = New System.Drawing.Size(278, 377)
        Me.tree_dec.TabIndex = 0
        '
        'GroupBox1
        '
        Me.GroupBox1.BackColor = System.Drawing.Color.White
        Me.GroupBox1.Controls.Add(Me.tree_dec)
        Me.GroupBox1.ForeColor = System.Drawing.Color.Black
        Me.GroupBox1.Location = New System.Drawing.Point(12, 12)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(290, 402)
        Me.GroupBox1.TabIndex = 1
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Step 1: Select the decoding protocol"
        '
        'but_prev
        '
        Me.but_prev.ForeColor = System.Drawing.Color.Black
        Me.but_prev.Image = My.Resources.Resources.arrow_left
        Me.but_prev.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.but_prev.Location = New System.Drawing.Point(12, 421)
        Me.but_prev.Name = "but_prev"
        Me.but_prev.Size = New System.Drawing.Size(80, 27)
        Me.but_prev.TabIndex = 66
        Me.but_prev.Text = "Previous"
        Me.but_prev.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.but_prev.UseVisualStyleBackColor = True
        '
        'but_next
        '
        Me.but_next.ForeColor = System.Drawing.Color.Black
        Me.but_next.Image = My.Resources.Resources.arrow_right
        Me.but_next.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.but_next.Location = New System.Drawing.Point(216, 421)
        Me.but_next.Name = "but_next"
        Me.but_next.Size = New System.Drawing.Size(80, 27)
        Me.but_next.TabIndex = 65
        Me.but_next.Text = "Next"
        Me.but_next.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.but_next.UseVisualStyleBackColor = True
        '
        'but_cancel
        '
        Me.but_cancel.ForeColor = System.Drawing.Color.Black
        Me.but_cancel.Image = My.Resources.Resources.cross
        Me.but_cancel.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.but_cancel.Location = New System.Drawing.Point(112, 421)
        Me.but_cancel.Name = "but_cancel"
        Me.but_cancel.Size = New System.Drawing.Size(80, 27)
        Me.but_cancel.TabIndex = 67
        Me.but_cancel.Text = "Cancel"
        Me.but_cancel.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.but_cancel.UseVisualStyleBackColor = True
        '
        'tabmaple
        '
        Me.tabmaple.Controls.Add(Me.TabPage5)
        Me.tabmaple.Controls.Add(Me.TabPage6)
        Me.tabmaple.Controls.Add(Me.TabPage3)
        Me.tabmaple.Controls.Add(Me.TabPage13)
        Me.tabmaple.Controls.Add(Me.TabPage15)
        Me.tabmaple.Controls.Add(Me.TabPage14)
        Me.tabmaple.Controls.Add(Me.TabPage16)
        Me.tabmaple.Location = New System.Drawing.Point(981, 31)
        Me.tabmaple.Multiline = True
        Me.tabmaple.Name = "tabmaple"
        Me.tabmaple.SelectedIndex = 0
        Me.tabmaple.Size = New System.Drawing.Size(219, 446)
        Me.tabmaple.TabIndex = 68
        Me.tabmaple.Visible = False
        '
        'TabPage5
        '
        Me.TabPage5.BackColor = System.Drawing.Color.White
        Me.TabPage5.ForeColor = System.Drawing.Color.Black
        Me.TabPage5.Location = New System.Drawing.Point(4, 40)
        Me.TabPage5.Name = "TabPage5"
        Me.TabPage5.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage5.Size = New System.Drawing.Size(211, 402)
        Me.TabPage5.TabIndex = 0
        Me.TabPage5.Text = "UART"
        Me.TabPage5.UseVisualStyleBackColor = True
        '
        'TabPage6
        '
        Me.TabPage6.BackColor = System.Drawing.Color.White
        Me.TabPage6.ForeColor = System.Drawing.Color.Black
        Me.TabPage6.Location = New System.Drawing.Point(4, 40)
        Me.TabPage6.Name = "TabPage6"
        Me.TabPage6.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage6.Size = New System.Drawing.Size(211, 402)
        Me.TabPage6.TabIndex = 1
        Me.TabPage6.Text = "SPI"
        Me.TabPage6.UseVisualStyleBackColor = True
        '
        'TabPage3
        '
        Me.TabPage3.BackColor = System.Drawing.Color.White
        Me.TabPage3.Location = New System.Drawing.Point(4, 40)
        Me.TabPage3.Name = "TabPage3"
        Me.TabPage3.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage3.Size = New System.Drawing.Size(211, 402)
        Me.TabPage3.TabIndex = 2
        Me.TabPage3.Text = "I2C"
        Me.TabPage3.UseVisualStyleBackColor = True
        '
        'TabPage13
        '
        Me.TabPage13.BackColor = System.Drawing.Color.White
        Me.TabPage13.Controls.Add(Me.ow_show)
        Me.TabPage13.Controls.Add(Me.GroupBox15)
        Me.TabPage13.Controls.Add(Me.owDecode)
        Me.TabPage13.Location = New System.Drawing.Point(4, 40)
        Me.TabPage13.Name = "TabPage13"
        Me.TabPage13.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage13.Size = New System.Drawing.Size(211, 402)
        Me.TabPage13.TabIndex = 4
        Me.TabPage13.Text = "1-Wire"
        Me.TabPage13.UseVisualStyleBackColor = True
        '
        'ow_show
        '
        Me.ow_show.AutoSize = True
        Me.ow_show.BackColor = System.Drawing.Color.White
        Me.ow_show.Enabled = False
        Me.ow_show.ForeColor = System.Drawing.Color.Black
        Me.ow_show.Location = New System.Drawing.Point(78, 88)
        Me.ow_show.Name = "ow_show"
        Me.ow_show.Size = New System.Drawing.Size(117, 17)
        Me.ow_show.TabIndex = 29
        Me.ow_show.Text = "Show on waveform"
        Me.ow_show.UseVisualStyleBackColor = False
        '
        'GroupBox15
        '
        Me.GroupBox15.BackColor = System.Drawing.Color.White
        Me.GroupBox15.Controls.Add(Me.owch4)
        Me.GroupBox15.Controls.Add(Me.owch3)
        Me.GroupBox15.Controls.Add(Me.owch2)
        Me.GroupBox15.Controls.Add(Me.owch1)
        Me.GroupBox15.ForeColor = System.Drawing.Color.Black
        Me.GroupBox15.Location = New System.Drawing.Point(6, 6)
        Me.GroupBox15.Name = "GroupBox15"
        Me.GroupBox15.Size = New System.Drawing.Size(196, 71)
        Me.GroupBox15.TabIndex = 30
        Me.GroupBox15.TabStop = False
        Me.GroupBox15.Text = "Lines to decode"
        '
        'owch4
        '
        Me.owch4.AutoSize = True
        Me.owch4.BackColor = System.Drawing.Color.White
        Me.owch4.Checked = True
        Me.owch4.CheckState = System.Windows.Forms.CheckState.Checked
        Me.owch4.Location = New System.Drawing.Point(72, 42)
        Me.owch4.Name = "owch4"
        Me.owch4.Size = New System.Drawing.Size(50, 17)
        Me.owch4.TabIndex = 15
        Me.owch4.Text = "CH 4"
        Me.owch4.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.owch4.UseVisualStyleBackColor = False
        '
        'owch3
        '
        Me.owch3.AutoSize = True
        Me.owch3.BackColor = System.Drawing.Color.White
        Me.owch3.Checked = True
        Me.owch3.CheckState = System.Windows.Forms.CheckState.Checked
        Me.owch3.Location = New System.Drawing.Point(72, 19)
        Me.owch3.Name = "owch3"
        Me.owch3.Size = New System.Drawing.Size(50, 17)
        Me.owch3.TabIndex = 14
        Me.owch3.Text = "CH 3"
        Me.owch3.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.owch3.UseVisualStyleBackColor = False
        '
        'owch2
        '
        Me.owch2.AutoSize = True
        Me.owch2.BackColor = System.Drawing.Color.White
        Me.owch2.Checked = True
        Me.owch2.CheckState = System.Windows.Forms.CheckState.Checked
        Me.owch2.Location = New System.Drawing.Point(6, 42)
        Me.owch2.Name = "owch2"
        Me.owch2.Size = New System.Drawing.Size(50, 17)
        Me.owch2.TabIndex = 13
        Me.owch2.Text = "CH 2"
        Me.owch2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.owch2.UseVisualStyleBackColor = False
        '
        'owch1
        '
        Me.owch1.AutoSize = True
        Me.owch1.BackColor = System.Drawing.Color.White
        Me.owch1.Checked = True
        Me.owch1.CheckState = System.Windows.Forms.CheckState.Checked
        Me.owch1.Location = New System.Drawing.Point(6, 19)
        Me.owch1.Name = "owch1"
        Me.owch1.Size = New System.Drawing.Size(50, 17)
        Me.owch1.TabIndex = 12
        Me.owch1.Text = "CH 1"
        Me.owch1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.owch1.UseVisualStyleBackColor = False
        '
        'owDecode
        '
        Me.owDecode.ForeColor = System.Drawing.Color.Black
        Me.owDecode.Location = New System.Drawing.Point(5, 83)
        Me.owDecode.Name = "owDecode"
        Me.owDecode.Size = New System.Drawing.Size(67, 25)
        Me.owDecode.TabIndex = 28
        Me.owDecode.Text = "Decode"
        Me.owDecode.UseVisualStyleBackColor = True
        '
        'TabPage15
        '
        Me.TabPage15.BackColor = System.Drawing.Color.White
        Me.TabPage15.Controls.Add(Me.lin_show)
        Me.TabPage15.Controls.Add(Me.GroupBox16)
        Me.TabPage15.Controls.Add(Me.lin_decode_but)
        Me.TabPage15.Location = New System.Drawing.Point(4, 40)
        Me.TabPage15.Name = "TabPage15"
        Me.TabPage15.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage15.Size = New System.Drawing.Size(211, 402)
        Me.TabPage15.TabIndex = 6
        Me.TabPage15.Text = "LIN"
        Me.TabPage15.UseVisualStyleBackColor = True
        '
        'lin_show
        '
        Me.lin_show.AutoSize = True
        Me.lin_show.BackColor = System.Drawing.Color.White
        Me.lin_show.Enabled = False
        Me.lin_show.ForeColor = System.Drawing.Color.Black
        Me.lin_show.Location = New System.Drawing.Point(79, 121)
        Me.lin_show.Name = "lin_show"
        Me.lin_show.Size = New System.Drawing.Size(117, 17)
        Me.lin_show.TabIndex = 32
        Me.lin_show.Text = "Show on waveform"
        Me.lin_show.UseVisualStyleBackColor = False
        '
        'GroupBox16
        '
        Me.GroupBox16.BackColor = System.Drawing.Color.White
        Me.GroupBox16.Controls.Add(Me.lin_ch4)
        Me.GroupBox16.Controls.Add(Me.lin_ch3)
        Me.GroupBox16.Controls.Add(Me.lin_ch2)
        Me.GroupBox16.Controls.Add(Me.lin_ch1)
        Me.GroupBox16.ForeColor = System.Drawing.Color.Black
        Me.GroupBox16.Location = New System.Drawing.Point(6, 6)
        Me.GroupBox16.Name = "GroupBox16"
        Me.GroupBox16.Size = New System.Drawing.Size(196, 71)
        Me.GroupBox16.TabIndex = 33
        Me.GroupBox16.TabStop = False
        Me.GroupBox16.Text = "Lines to decode"
        '
        'lin_ch4
        '
        Me.lin_ch4.AutoSize = True
        Me.lin_ch4.BackColor = System.Drawing.Color.White
        Me.lin_ch4.Checked = True
        Me.lin_ch4.CheckState = System.Windows.Forms.CheckState.Checked
        Me.lin_ch4.ForeColor = System.Drawing.Color.Black
        Me.lin_ch4.Location = New System.Drawing.Point(72, 42)
        Me.lin_ch4.Name = "lin_ch4"
        Me.lin_ch4.Size = New System.Drawing.Size(50, 17)
        Me.lin_ch4.TabIndex = 15
        Me.lin_ch4.Text = "CH 4"
        Me.lin_ch4.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lin_ch4.UseVisualStyleBackColor = False
        '
        'lin_ch3
        '
        Me.lin_ch3.AutoSize = True
        Me.lin_ch3.BackColor = System.Drawing.Color.White
        Me.lin_ch3.Checked = True
        Me.lin_ch3.CheckState = System.Windows.Forms.CheckState.Checked
        Me.lin_ch3.ForeColor = System.Drawing.Color.Black
        Me.lin_ch3.Location = New System.Drawing.Point(72, 19)
        Me.lin_ch3.Name = "lin_ch3"
        Me.lin_ch3.Size = New System.Drawing.Size(50, 17)
        Me.lin_ch3.TabIndex = 14
        Me.lin_ch3.Text = "CH 3"
        Me.lin_ch3.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lin_ch3.UseVisualStyleBackColor = False
        '
        'lin_ch2
        '
        Me.lin_ch2.AutoSize = True
        Me.lin_ch2.BackColor = System.Drawing.Color.White
        Me.lin_ch2.Checked = True
        Me.lin_ch2.CheckState = System.Windows.Forms.CheckState.Checked
        Me.lin_ch2.ForeColor = System.Drawing.Color.Black
        Me.lin_ch2.Location = New System.Drawing.Point(6, 42)
        Me.lin_ch2.Name = "lin_ch2"
        Me.lin_ch2.Size = New System.Drawing.Size(50, 17)
        Me.lin_ch2.TabIndex = 13
        Me.lin_ch2.Text = "CH 2"
        Me.lin_ch2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lin_ch2.UseVisualStyleBackColor = False
        '
        'lin_ch1
        '
        Me.lin_ch1.AutoSize = True
        Me.lin_ch1.BackColor = System.Drawing.Color.White
        Me.lin_ch1.Checked = True
        Me.lin_ch1.CheckState = System.Windows.Forms.CheckState.Checked
        Me.lin_ch1.ForeColor = System.Drawing.Color.Black
        Me.lin_ch1.Location = New System.Drawing.Point(6, 19)
        Me.lin_ch1.Name = "lin_ch1"
        Me.lin_ch1.Size = New System.Drawing.Size(50, 17)
        Me.lin_ch1.TabIndex = 12
        Me.lin_ch1.Text = "CH 1"
        Me.lin_ch1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lin_ch1.UseVisualStyleBackColor = False
        '
        'lin_decode_but
        '
        Me.lin_decode_but.ForeColor = System.Drawing.Color.Black
        Me.lin_decode_but.Location = New System.Drawing.Point(6, 116)
        Me.lin_decode_but.Name = "lin_decode_but"
        Me.lin_decode_but.Size = New System.Drawing.Size(67, 25)
        Me.lin_decode_but.TabIndex = 31
        Me.lin_decode_but.Text = "Decode"
        Me.lin_decode_but.UseVisualStyleBackColor = True
        '
        'TabPage14
        '
        Me.TabPage14.BackColor = System.Drawing.Color.White
        Me.TabPage14.Controls.Add(Me.maple_extended_dec)
        Me.TabPage14.Controls.Add(Me.maple_replace_legend)
        Me.TabPage14.Controls.Add(Me.show_maple)
        Me.TabPage14.Controls.Add(Me.Button21)
        Me.TabPage14.Location = New System.Drawing.Point(4, 40)
        Me.TabPage14.Name = "TabPage14"
        Me.TabPage14.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage14.Size = New System.Drawing.Size(211, 402)
        Me.TabPage14.TabIndex = 5
        Me.TabPage14.Text = "Maple bus"
        Me.TabPage14.UseVisualStyleBackColor = True
        '
        'maple_extended_dec
        '
        Me.maple_extended_dec.AllowDrop = True
        Me.maple_extended_dec.BackColor = System.Drawing.Color.White
        Me.maple_extended_dec.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.maple_extended_dec.Location = New System.Drawing.Point(3, 88)
        Me.maple_extended_dec.MaxLength = 0
        Me.maple_extended_dec.Multiline = True
        Me.maple_extended_dec.Name = "maple_extended_dec"
        Me.maple_extended_dec.ReadOnly = True
        Me.maple_extended_dec.Size = New System.Drawing.Size(202, 232)
        Me.maple_extended_dec.TabIndex = 43
        '
        'maple_replace_legend
        '
        Me.maple_replace_legend.AutoSize = True
        Me.maple_replace_legend.BackColor = System.Drawing.Color.White
        Me.maple_replace_legend.Checked = True
        Me.maple_replace_legend.CheckState = System.Windows.Forms.CheckState.Checked
        Me.maple_replace_legend.ForeColor = System.Drawing.Color.Black
        Me.maple_replace_legend.Location = New System.Drawing.Point(7, 357)
        Me.maple_replace_legend.Name = "maple_replace_legend"
        Me.maple_replace_legend.Size = New System.Drawing.Size(128, 17)
        Me.maple_replace_legend.TabIndex = 41
        Me.maple_replace_legend.Text = "Replace chart legend"
        Me.maple_replace_legend.UseVisualStyleBackColor = False
        '
        'show_maple
        '
        Me.show_maple.AutoSize = True
        Me.show_maple.BackColor = System.Drawing.Color.White
        Me.show_maple.Enabled = False
        Me.show_maple.ForeColor = System.Drawing.Color.Black
        Me.show_maple.Location = New System.Drawing.Point(89, 331)
        Me.show_maple.Name = "show_maple"
        Me.show_maple.Size = New System.Drawing.Size(117, 17)
        Me.show_maple.TabIndex = 40
        Me.show_maple.Text = "Show on waveform"
        Me.show_maple.UseVisualStyleBackColor = False
        '
        'Button21
        '
        Me.Button21.ForeColor = System.Drawing.Color.Black
        Me.Button21.Location = New System.Drawing.Point(7, 326)
        Me.Button21.Name = "Button21"
        Me.Button21.Size = New System.Drawing.Size(67, 25)
        Me.Button21.TabIndex = 39
        Me.Button21.Text = "Decode"
        Me.Button21.UseVisualStyleBackColor = True
        '
        'TabPage16
        '
        Me.TabPage16.BackColor = System.Drawing.Color.White
        Me.TabPage16.Controls.Add(Me.show_manchester_decoding)
        Me.TabPage16.Controls.Add(Me.GroupBox17)
        Me.TabPage16.Controls.Add(Me.manch_dec_button)
        Me.TabPage16.Location = New System.Drawing.Point(4, 40)
        Me.TabPage16.Name = "TabPage16"
        Me.TabPage16.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage16.Size = New System.Drawing.Size(211, 402)
        Me.TabPage16.TabIndex = 7
        Me.TabPage16.Text = "Manchester"
        Me.TabPage16.UseVisualStyleBackColor = True
        '
        'show_manchester_decoding
        '
        Me.show_manchester_decoding.AutoSize = True
        Me.show_manchester_decoding.BackColor = System.Drawing.Color.White
        Me.show_manchester_decoding.Enabled = False
        Me.show_manchester_decoding.ForeColor = System.Drawing.Color.Black
        Me.show_manchester_decoding.Location = New System.Drawing.Point(76, 176)
        Me.show_manchester_decoding.Name = "show_manchester_decoding"
        Me.show_manchester_decoding.Size = New System.Drawing.Size(117, 17)
        Me.show_manchester_decoding.TabIndex = 35
        Me.show_manchester_decoding.Text = "Show on waveform"
        Me.show_manchester_decoding.UseVisualStyleBackColor = False
        '
        'GroupBox17
        '
        Me.GroupBox17.BackColor = System.Drawing.Color.White
        Me.GroupBox17.Controls.Add(Me.man_ch4)
        Me.GroupBox17.Controls.Add(Me.man_ch3)
        Me.GroupBox17.Controls.Add(Me.man_ch2)
        Me.GroupBox17.Controls.Add(Me.man_ch1)
        Me.GroupBox17.ForeColor = System.Drawing.Color.Black
        Me.GroupBox17.Location = New System.Drawing.Point(6, 6)
        Me.GroupBox17.Name = "GroupBox17"
        Me.GroupBox17.Size = New System.Drawing.Size(196, 64)
        Me.GroupBox17.TabIndex = 36
        Me.GroupBox17.TabStop = False
        Me.GroupBox17.Text = "Lines to decode"
        '
        'man_ch4
        '
        Me.man_ch4.AutoSize = True
        Me.man_ch4.BackColor = System.Drawing.Color.White
        Me.man_ch4.Checked = True
        Me.man_ch4.CheckState = System.Windows.Forms.CheckState.Checked
        Me.man_ch4.ForeColor = System.Drawing.Color.Black
        Me.man_ch4.Location = New System.Drawing.Point(72, 42)
        Me.man_ch4.Name = "man_ch4"
        Me.man_ch4.Size = New System.Drawing.Size(50, 17)
        Me.man_ch4.TabIndex = 15
        Me.man_ch4.Text = "CH 4"
        Me.man_ch4.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.man_ch4.UseVisualStyleBackColor = False
        '
        'man_ch3
        '
        Me.man_ch3.AutoSize = True
        Me.man_ch3.BackColor = System.Drawing.Color.White
        Me.man_ch3.Checked = True
        Me.man_ch3.CheckState = System.Windows.Forms.CheckState.Checked
        Me.man_ch3.ForeColor = System.Drawing.Color.Black
        Me.man_ch3.Location = New System.Drawing.Point(72, 19)
        Me.man_ch3.Name = "man_ch3"
        Me.man_ch3.Size = New System.Drawing.Size(50, 17)
        Me.man_ch3.TabIndex = 14
        Me.man_ch3.Text = "CH 3"
        Me.man_ch3.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.man_ch3.UseVisualStyleBackColor = False
        '
        'man_ch2
        '
        Me.man_ch2.AutoSize = True
        Me.man_ch2.BackColor = System.Drawing.Color.White
        Me.man_ch2.Checked = True
        Me.man_ch2.CheckState = System.Windows.Forms.CheckState.Checked
        Me.man_ch2.ForeColor = System.Drawing.Color.Black
        Me.man_ch2.Location = New System.Drawing.Point(6, 42)
        Me.man_ch2.Name = "man_ch2"
        Me.man_ch2.Size = New System.Drawing.Size(50, 17)
        Me.man_ch2.TabIndex = 13
        Me.man_ch2.Text = "CH 2"
        Me.man_ch2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.man_ch2.UseVisualStyleBackColor = False
        '
        'man_ch1
        '
        Me.man_ch1.AutoSize = True
        Me.man_ch1.BackColor = System.Drawing.Color.White
        Me.man_ch1.Checked = True
        Me.man_ch1.CheckState = System.Windows.Forms.CheckState.Checked
        Me.man_ch1.ForeColor = System.Drawing.Color.Black
        Me.man_ch1.Location = New System.Drawing.Point(6, 19)
        Me.man_ch1.Name = "man_ch1"
        Me.man_ch1.Size = New System.Drawing.Size(50, 17)
        Me.man_ch1.TabIndex = 12
        Me.man_ch1.Text = "CH 1"
        Me.man_ch1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.man_ch1.UseVisualStyleBackColor = False
        '
        'manch_dec_button
        '
        Me.manch_dec_button.ForeColor = System.Drawing.Color.Black
        Me.manch_dec_button.Location = New System.Drawing.Point(3, 171)
        Me.manch_dec_button.Name = "manch_dec_button"
        Me.manch_dec_button.Size = New System.Drawing.Size(67, 25)
        Me.manch_dec_button.TabIndex = 34
        Me.manch_dec_button.Text = "Decode"
        Me.manch_dec_button.UseVisualStyleBackColor = True
        '
        'Label41
        '
        Me.Label41.BackColor = System.Drawing.Color.LightGray
        Me.Label41.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label41.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label41.ForeColor = System.Drawing.Color.Maroon
        Me.Label41.Location = New System.Drawing.Point(12, 121)
        Me.Label41.Name = "Label41"
        Me.Label41.Size = New System.Drawing.Size(266, 141)
        Me.Label41.TabIndex = 52
        Me.Label41.Text = "WARNING: LIN BUS operates at 12V! Make sure you reduce it to 5V or below before c" & _
            "onnecting the probes of your SCANALOGIC-2 device."
        Me.Label41.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lin1
        '
        Me.lin1.AutoSize = True
        Me.lin1.BackColor = System.Drawing.Color.White
        Me.lin1.ForeColor = System.Drawing.Color.Black
        Me.lin1.Location = New System.Drawing.Point(112, 71)
        Me.lin1.Name = "lin1"
        Me.lin1.Size = New System.Drawing.Size(56, 17)
        Me.lin1.TabIndex = 35
        Me.lin1.Text = "LIN1.x"
        Me.lin1.UseVisualStyleBackColor = False
        '
        'lin2
        '
        Me.lin2.AutoSize = True
        Me.lin2.BackColor = System.Drawing.Color.White
        Me.lin2.Checked = True
        Me.lin2.ForeColor = System.Drawing.Color.Black
        Me.lin2.Location = New System.Drawing.Point(45, 71)
        Me.lin2.Name = "lin2"
        Me.lin2.Size = New System.Drawing.Size(56, 17)
        Me.lin2.TabIndex = 34
        Me.lin2.TabStop = True
        Me.lin2.Text = "LIN2.x"
        Me.lin2.UseVisualStyleBackColor = False
        '
        'i2c_replace_legend
        '
        Me.i2c_replace_legend.AutoSize = True
        Me.i2c_replace_legend.BackColor = System.Drawing.Color.White
        Me.i2c_replace_legend.Checked = True
        Me.i2c_replace_legend.CheckState = System.Windows.Forms.CheckState.Checked
        Me.i2c_replace_legend.ForeColor = System.Drawing.Color.Black
        Me.i2c_replace_legend.Location = New System.Drawing.Point(30, 177)
        Me.i2c_replace_legend.Name = "i2c_replace_legend"
        Me.i2c_replace_legend.Size = New System.Drawing.Size(128, 17)
        Me.i2c_replace_legend.TabIndex = 34
        Me.i2c_replace_legend.Text = "Replace chart legend"
        Me.i2c_replace_legend.UseVisualStyleBackColor = False
        Me.i2c_replace_legend.Visible = False
        '
        'show_i2c
        '
        Me.show_i2c.AutoSize = True
        Me.show_i2c.BackColor = System.Drawing.Color.White
        Me.show_i2c.Enabled = False
        Me.show_i2c.ForeColor = System.Drawing.Color.Black
        Me.show_i2c.Location = New System.Drawing.Point(112, 209)
        Me.show_i2c.Name = "show_i2c"
        Me.show_i2c.Size = New System.Drawing.Size(117, 17)
        Me.show_i2c.TabIndex = 33
        Me.show_i2c.Text = "Show on waveform"
        Me.show_i2c.UseVisualStyleBackColor = False
        Me.show_i2c.Visible = False
        '
        'Button14
        '
        Me.Button14.ForeColor = System.Drawing.Color.Black
        Me.Button14.Location = New System.Drawing.Point(30, 204)
        Me.Button14.Name = "Button14"
        Me.Button14.Size = New System.Drawing.Size(67, 25)
        Me.Button14.TabIndex = 32
        Me.Button14.Text = "Decode"
        Me.Button14.UseVisualStyleBackColor = True
        Me.Button14.Visible = False
        '
        'sda_combo
        '
        Me.sda_combo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.sda_combo.FormattingEnabled = True
        Me.sda_combo.Items.AddRange(New Object() {"CH 1", "CH 2", "CH 3", "CH 4"})
        Me.sda_combo.Location = New System.Drawing.Point(152, 29)
        Me.sda_combo.Name = "sda_combo"
        Me.sda_combo.Size = New System.Drawing.Size(124, 21)
        Me.sda_combo.TabIndex = 31
        '
        'Label37
        '
        Me.Label37.BackColor = System.Drawing.Color.White
        Me.Label37.ForeColor = System.Drawing.Color.Black
        Me.Label37.Location = New System.Drawing.Point(25, 30)
        Me.Label37.Name = "Label37"
        Me.Label37.Size = New System.Drawing.Size(112, 16)
        Me.Label37.TabIndex = 30
        Me.Label37.Text = "SDA"
        Me.Label37.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'scl_combo
        '
        Me.scl_combo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.scl_combo.FormattingEnabled = True
        Me.scl_combo.Items.AddRange(New Object() {"CH 1", "CH 2", "CH 3", "CH 4"})
        Me.scl_combo.Location = New System.Drawing.Point(152, 56)
        Me.scl_combo.Name = "scl_combo"
        Me.scl_combo.Size = New System.Drawing.Size(124, 21)
        Me.scl_combo.TabIndex = 29
        '
        'Label38
        '
        Me.Label38.BackColor = System.Drawing.Color.White
        Me.Label38.ForeColor = System.Drawing.Color.Black
        Me.Label38.Location = New System.Drawing.Point(25, 57)
        Me.Label38.Name = "Label38"
        Me.Label38.Size = New System.Drawing.Size(112, 16)
        Me.Label38.TabIndex = 28
        Me.Label38.Text = "SCL"
        Me.Label38.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'dream_cast_info
        '
        Me.dream_cast_info.AutoSize = True
        Me.dream_cast_info.BackColor = System.Drawing.Color.White
        Me.dream_cast_info.Checked = True
        Me.dream_cast_info.CheckState = System.Windows.Forms.CheckState.Checked
        Me.dream_cast_info.ForeColor = System.Drawing.Color.Black
        Me.dream_cast_info.Location = New System.Drawing.Point(47, 93)
        Me.dream_cast_info.Name = "dream_cast_info"
        Me.dream_cast_info.Size = New System.Drawing.Size(198, 17)
        Me.dream_cast_info.TabIndex = 42
        Me.dream_cast_info.Text = "Add DreamCast packet info on chart"
        Me.dream_cast_info.UseVisualStyleBackColor = False
        '
        'sdcka_combo
        '
        Me.sdcka_combo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.sdcka_combo.FormattingEnabled = True
        Me.sdcka_combo.Items.AddRange(New Object() {"CH 1", "CH 2", "CH 3", "CH 4"})
        Me.sdcka_combo.Location = New System.Drawing.Point(93, 32)
        Me.sdcka_combo.Name = "sdcka_combo"
        Me.sdcka_combo.Size = New System.Drawing.Size(191, 21)
        Me.sdcka_combo.TabIndex = 38
        '
        'Label58
        '
        Me.Label58.BackColor = System.Drawing.Color.White
        Me.Label58.ForeColor = System.Drawing.Color.Black
        Me.Label58.Location = New System.Drawing.Point(11, 33)
        Me.Label58.Name = "Label58"
        Me.Label58.Size = New System.Drawing.Size(76, 16)
        Me.Label58.TabIndex = 37
        Me.Label58.Text = "SDCKA"
        Me.Label58.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'sdckb_combo
        '
        Me.sdckb_combo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.sdckb_combo.FormattingEnabled = True
        Me.sdckb_combo.Items.AddRange(New Object() {"CH 1", "CH 2", "CH 3", "CH 4"})
        Me.sdckb_combo.Location = New System.Drawing.Point(93, 59)
        Me.sdckb_combo.Name = "sdckb_combo"
        Me.sdckb_combo.Size = New System.Drawing.Size(191, 21)
        Me.sdckb_combo.TabIndex = 36
        '
        'Label62
        '
        Me.Label62.BackColor = System.Drawing.Color.White
        Me.Label62.ForeColor = System.Drawing.Color.Black
        Me.Label62.Location = New System.Drawing.Point(11, 60)
        Me.Label62.Name = "Label62"
        Me.Label62.Size = New System.Drawing.Size(76, 16)
        Me.Label62.TabIndex = 35
        Me.Label62.Text = "SDCKB"
        Me.Label62.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'recover_box
        '
        Me.recover_box.BackColor = System.Drawing.Color.White
        Me.recover_box.Controls.Add(Me.Label45)
        Me.recover_box.Controls.Add(Me.Label44)
        Me.recover_box.Controls.Add(Me.man_rec_from)
        Me.recover_box.Controls.Add(Me.man_rec_to)
        Me.recover_box.Controls.Add(Me.replace_last)
        Me.recover_box.Controls.Add(Me.replace_logic1)
        Me.recover_box.Controls.Add(Me.Label43)
        Me.recover_box.Controls.Add(Me.Label42)
        Me.recover_box.Controls.Add(Me.Button22)
        Me.recover_box.Controls.Add(Me.replace_logic0)
        Me.recover_box.ForeColor = System.Drawing.Color.Black
        Me.recover_box.Location = New System.Drawing.Point(6, 187)
        Me.recover_box.Name = "recover_box"
        Me.recover_box.Size = New System.Drawing.Size(278, 173)
        Me.recover_box.TabIndex = 40
        Me.recover_box.TabStop = False
        Me.recover_box.Text = "Recover original signals"
        '
        'Label45
        '
        Me.Label45.BackColor = System.Drawing.Color.White
        Me.Label45.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label45.ForeColor = System.Drawing.Color.Black
        Me.Label45.Location = New System.Drawing.Point(194, 115)
        Me.Label45.Name = "Label45"
        Me.Label45.Size = New System.Drawing.Size(43, 21)
        Me.Label45.TabIndex = 64
        Me.Label45.Text = "To:"
        Me.Label45.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label44
        '
        Me.Label44.BackColor = System.Drawing.Color.White
        Me.Label44.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label44.ForeColor = System.Drawing.Color.Black
        Me.Label44.Location = New System.Drawing.Point(58, 115)
        Me.Label44.Name = "Label44"
        Me.Label44.Size = New System.Drawing.Size(43, 21)
        Me.Label44.TabIndex = 63
        Me.Label44.Text = "From:"
        Me.Label44.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'man_rec_from
        '
        Me.man_rec_from.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.man_rec_from.FormattingEnabled = True
        Me.man_rec_from.Items.AddRange(New Object() {"CH 1", "CH 2", "CH 3", "CH 4"})
        Me.man_rec_from.Location = New System.Drawing.Point(58, 139)
        Me.man_rec_from.Name = "man_rec_from"
        Me.man_rec_from.Size = New System.Drawing.Size(48, 21)
        Me.man_rec_from.TabIndex = 62
        '
        'man_rec_to
        '
        Me.man_rec_to.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.man_rec_to.FormattingEnabled = True
        Me.man_rec_to.Items.AddRange(New Object() {"CH 1", "CH 2", "CH 3", "CH 4"})
        Me.man_rec_to.Location = New System.Drawing.Point(192, 139)
        Me.man_rec_to.Name = "man_rec_to"
        Me.man_rec_to.Size = New System.Drawing.Size(48, 21)
        Me.man_rec_to.TabIndex = 61
        '
        'replace_last
        '
        Me.replace_last.AutoSize = True
        Me.replace_last.BackColor = System.Drawing.Color.White
        Me.replace_last.Checked = True
        Me.replace_last.ForeColor = System.Drawing.Color.Black
        Me.replace_last.Location = New System.Drawing.Point(61, 95)
        Me.replace_last.Name = "replace_last"
        Me.replace_last.Size = New System.Drawing.Size(150, 17)
        Me.replace_last.TabIndex = 60
        Me.replace_last.TabStop = True
        Me.replace_last.Text = "Last known value (default)"
        Me.replace_last.UseVisualStyleBackColor = False
        '
        'replace_logic1
        '
        Me.replace_logic1.AutoSize = True
        Me.replace_logic1.BackColor = System.Drawing.Color.White
        Me.replace_logic1.ForeColor = System.Drawing.Color.Black
        Me.replace_logic1.Location = New System.Drawing.Point(151, 72)
        Me.replace_logic1.Name = "replace_logic1"
        Me.replace_logic1.Size = New System.Drawing.Size(60, 17)
        Me.replace_logic1.TabIndex = 59
        Me.replace_logic1.Text = "Logic 1"
        Me.replace_logic1.UseVisualStyleBackColor = False
        '
        'Label43
        '
        Me.Label43.BackColor = System.Drawing.Color.White
        Me.Label43.ForeColor = System.Drawing.Color.Black
        Me.Label43.Location = New System.Drawing.Point(6, 48)
        Me.Label43.Name = "Label43"
        Me.Label43.Size = New System.Drawing.Size(187, 21)
        Me.Label43.TabIndex = 58
        Me.Label43.Text = "Replace unsynchronized data with:"
        Me.Label43.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label42
        '
        Me.Label42.BackColor = System.Drawing.Color.White
        Me.Label42.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label42.ForeColor = System.Drawing.SystemColors.MenuHighlight
        Me.Label42.Location = New System.Drawing.Point(6, 17)
        Me.Label42.Name = "Label42"
        Me.Label42.Size = New System.Drawing.Size(266, 31)
        Me.Label42.TabIndex = 57
        Me.Label42.Text = "Recover the logic state behind manchester coded signals (for further decoding like" & _
            " UART, 1-Wire, etc...)"
        Me.Label42.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Button22
        '
        Me.Button22.ForeColor = System.Drawing.Color.Black
        Me.Button22.Image = My.Resources.Resources.arrow_right
        Me.Button22.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Button22.Location = New System.Drawing.Point(115, 135)
        Me.Button22.Name = "Button22"
        Me.Button22.Size = New System.Drawing.Size(70, 27)
        Me.Button22.TabIndex = 40
        Me.Button22.Text = "Recover"
        Me.Button22.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Button22.UseVisualStyleBackColor = True
        '
        'replace_logic0
        '
        Me.replace_logic0.AutoSize = True
        Me.replace_logic0.BackColor = System.Drawing.Color.White
        Me.replace_logic0.ForeColor = System.Drawing.Color.Black
        Me.replace_logic0.Location = New System.Drawing.Point(59, 72)
        Me.replace_logic0.Name = "replace_logic0"
        Me.replace_logic0.Size = New System.Drawing.Size(60, 17)
        Me.replace_logic0.TabIndex = 38
        Me.replace_logic0.Text = "Logic 0"
        Me.replace_logic0.UseVisualStyleBackColor = False
        '
        'GroupBox18
        '
        Me.GroupBox18.BackColor = System.Drawing.Color.White
        Me.GroupBox18.Controls.Add(Me.manchester_transistion01)
        Me.GroupBox18.Controls.Add(Me.manchester_transistion10)
        Me.GroupBox18.ForeColor = System.Drawing.Color.Black
        Me.GroupBox18.Location = New System.Drawing.Point(6, 87)
        Me.GroupBox18.Name = "GroupBox18"
        Me.GroupBox18.Size = New System.Drawing.Size(278, 71)
        Me.GroupBox18.TabIndex = 38
        Me.GroupBox18.TabStop = False
        Me.GroupBox18.Text = "Logic 1 state convention"
        '
        'manchester_transistion01
        '
        Me.manchester_transistion01.AutoSize = True
        Me.manchester_transistion01.BackColor = System.Drawing.Color.White
        Me.manchester_transistion01.Checked = True
        Me.manchester_transistion01.ForeColor = System.Drawing.Color.Black
        Me.manchester_transistion01.Location = New System.Drawing.Point(6, 44)
        Me.manchester_transistion01.Name = "manchester_transistion01"
        Me.manchester_transistion01.Size = New System.Drawing.Size(124, 17)
        Me.manchester_transistion01.TabIndex = 39
        Me.manchester_transistion01.TabStop = True
        Me.manchester_transistion01.Text = "Transition from 0 to 1"
        Me.manchester_transistion01.UseVisualStyleBackColor = False
        '
        'manchester_transistion10
        '
        Me.manchester_transistion10.AutoSize = True
        Me.manchester_transistion10.BackColor = System.Drawing.Color.White
        Me.manchester_transistion10.ForeColor = System.Drawing.Color.Black
        Me.manchester_transistion10.Location = New System.Drawing.Point(6, 19)
        Me.manchester_transistion10.Name = "manchester_transistion10"
        Me.manchester_transistion10.Size = New System.Drawing.Size(124, 17)
        Me.manchester_transistion10.TabIndex = 38
        Me.manchester_transistion10.Text = "Transition from 1 to 0"
        Me.manchester_transistion10.UseVisualStyleBackColor = False
        '
        'man_biphase
        '
        Me.man_biphase.AutoSize = True
        Me.man_biphase.BackColor = System.Drawing.Color.White
        Me.man_biphase.Checked = True
        Me.man_biphase.ForeColor = System.Drawing.Color.Black
        Me.man_biphase.Location = New System.Drawing.Point(6, 65)
        Me.man_biphase.Name = "man_biphase"
        Me.man_biphase.Size = New System.Drawing.Size(125, 17)
        Me.man_biphase.TabIndex = 37
        Me.man_biphase.TabStop = True
        Me.man_biphase.Text = "Manchester Bi-phase"
        Me.man_biphase.UseVisualStyleBackColor = False
        '
        'spi_bits_per_trans
        '
        Me.spi_bits_per_trans.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.spi_bits_per_trans.ForeColor = System.Drawing.Color.Black
        Me.spi_bits_per_trans.FormattingEnabled = True
        Me.spi_bits_per_trans.Items.AddRange(New Object() {"5", "6", "7", "8", "9", "10", "11", "12", "13", "14", "15", "16"})
        Me.spi_bits_per_trans.Location = New System.Drawing.Point(102, 116)
        Me.spi_bits_per_trans.Name = "spi_bits_per_trans"
        Me.spi_bits_per_trans.Size = New System.Drawing.Size(181, 21)
        Me.spi_bits_per_trans.TabIndex = 43
        '
        'Label46
        '
        Me.Label46.ForeColor = System.Drawing.Color.Black
        Me.Label46.Location = New System.Drawing.Point(16, 119)
        Me.Label46.Name = "Label46"
        Me.Label46.Size = New System.Drawing.Size(80, 16)
        Me.Label46.TabIndex = 42
        Me.Label46.Text = "Bits per transfer"
        Me.Label46.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'show_spi_decoding
        '
        Me.show_spi_decoding.AutoSize = True
        Me.show_spi_decoding.Enabled = False
        Me.show_spi_decoding.ForeColor = System.Drawing.Color.Black
        Me.show_spi_decoding.Location = New System.Drawing.Point(92, 343)
        Me.show_spi_decoding.Name = "show_spi_decoding"
        Me.show_spi_decoding.Size = New System.Drawing.Size(117, 17)
        Me.show_spi_decoding.TabIndex = 41
        Me.show_spi_decoding.Text = "Show on waveform"
        Me.show_spi_decoding.UseVisualStyleBackColor = True
        Me.show_spi_decoding.Visible = False
        '
        'Button6
        '
        Me.Button6.Location = New System.Drawing.Point(19, 335)
        Me.Button6.Name = "Button6"
        Me.Button6.Size = New System.Drawing.Size(67, 25)
        Me.Button6.TabIndex = 40
        Me.Button6.Text = "Decode"
        Me.Button6.UseVisualStyleBackColor = True
        Me.Button6.Visible = False
        '
        'spi_replace_legend
        '
        Me.spi_replace_legend.AutoSize = True
        Me.spi_replace_legend.Checked = True
        Me.spi_replace_legend.CheckState = System.Windows.Forms.CheckState.Checked
        Me.spi_replace_legend.ForeColor = System.Drawing.Color.Black
        Me.spi_replace_legend.Location = New System.Drawing.Point(50, 366)
        Me.spi_replace_legend.Name = "spi_replace_legend"
        Me.spi_replace_legend.Size = New System.Drawing.Size(129, 17)
        Me.spi_replace_legend.TabIndex = 39
        Me.spi_replace_legend.Text = "Overwrite user legend"
        Me.spi_replace_legend.UseVisualStyleBackColor = True
        Me.spi_replace_legend.Visible = False
        '
        'Label15
        '
        Me.Label15.ForeColor = System.Drawing.Color.Black
        Me.Label15.Location = New System.Drawing.Point(6, 149)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(80, 16)
        Me.Label15.TabIndex = 38
        Me.Label15.Text = "SPI MODE"
        Me.Label15.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'spi_mode
        '
        Me.spi_mode.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.spi_mode.FormattingEnabled = True
        Me.spi_mode.Items.AddRange(New Object() {"CPOL=0  CPHA=0", "CPOL=0  CPHA=1", "CPOL=1  CPHA=0", "CPOL=1  CPHA=1"})
        Me.spi_mode.Location = New System.Drawing.Point(102, 146)
        Me.spi_mode.Name = "spi_mode"
        Me.spi_mode.Size = New System.Drawing.Size(181, 21)
        Me.spi_mode.TabIndex = 37
        '
        'cs_active_high
        '
        Me.cs_active_high.AutoSize = True
        Me.cs_active_high.ForeColor = System.Drawing.Color.Black
        Me.cs_active_high.Location = New System.Drawing.Point(188, 93)
        Me.cs_active_high.Name = "cs_active_high"
        Me.cs_active_high.Size = New System.Drawing.Size(95, 17)
        Me.cs_active_high.TabIndex = 35
        Me.cs_active_high.Text = "CS active high"
        Me.cs_active_high.UseVisualStyleBackColor = True
        '
        'cs_active_low
        '
        Me.cs_active_low.AutoSize = True
        Me.cs_active_low.Checked = True
        Me.cs_active_low.CheckState = System.Windows.Forms.CheckState.Checked
        Me.cs_active_low.ForeColor = System.Drawing.Color.Black
        Me.cs_active_low.Location = New System.Drawing.Point(9, 93)
        Me.cs_active_low.Name = "cs_active_low"
        Me.cs_active_low.Size = New System.Drawing.Size(91, 17)
        Me.cs_active_low.TabIndex = 34
        Me.cs_active_low.Text = "CS active low"
        Me.cs_active_low.UseVisualStyleBackColor = True
        '
        'msb_first_spi
        '
        Me.msb_first_spi.AutoSize = True
        Me.msb_first_spi.Checked = True
        Me.msb_first_spi.CheckState = System.Windows.Forms.CheckState.Checked
        Me.msb_first_spi.ForeColor = System.Drawing.Color.Black
        Me.msb_first_spi.Location = New System.Drawing.Point(188, 70)
        Me.msb_first_spi.Name = "msb_first_spi"
        Me.msb_first_spi.Size = New System.Drawing.Size(71, 17)
        Me.msb_first_spi.TabIndex = 33
        Me.msb_first_spi.Text = "MSB First"
        Me.msb_first_spi.UseVisualStyleBackColor = True
        '
        'LSB_first_spi
        '
        Me.LSB_first_spi.AutoSize = True
        Me.LSB_first_spi.ForeColor = System.Drawing.Color.Black
        Me.LSB_first_spi.Location = New System.Drawing.Point(9, 70)
        Me.LSB_first_spi.Name = "LSB_first_spi"
        Me.LSB_first_spi.Size = New System.Drawing.Size(65, 17)
        Me.LSB_first_spi.TabIndex = 32
        Me.LSB_first_spi.Text = "LSB first"
        Me.LSB_first_spi.UseVisualStyleBackColor = True
        '
        'spi_cs
        '
        Me.spi_cs.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.spi_cs.FormattingEnabled = True
        Me.spi_cs.Items.AddRange(New Object() {"CH 1", "CH 2", "CH 3", "CH 4"})
        Me.spi_cs.Location = New System.Drawing.Point(215, 43)
        Me.spi_cs.Name = "spi_cs"
        Me.spi_cs.Size = New System.Drawing.Size(69, 21)
        Me.spi_cs.TabIndex = 31
        '
        'Label14
        '
        Me.Label14.ForeColor = System.Drawing.Color.Black
        Me.Label14.Location = New System.Drawing.Point(152, 46)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(57, 16)
        Me.Label14.TabIndex = 30
        Me.Label14.Text = "CS"
        Me.Label14.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'spi_miso
        '
        Me.spi_miso.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.spi_miso.FormattingEnabled = True
        Me.spi_miso.Items.AddRange(New Object() {"CH 1", "CH 2", "CH 3", "CH 4"})
        Me.spi_miso.Location = New System.Drawing.Point(215, 16)
        Me.spi_miso.Name = "spi_miso"
        Me.spi_miso.Size = New System.Drawing.Size(69, 21)
        Me.spi_miso.TabIndex = 29
        '
        'spi_mosi
        '
        Me.spi_mosi.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.spi_mosi.FormattingEnabled = True
        Me.spi_mosi.Items.AddRange(New Object() {"CH 1", "CH 2", "CH 3", "CH 4"})
        Me.spi_mosi.Location = New System.Drawing.Point(69, 16)
        Me.spi_mosi.Name = "spi_mosi"
        Me.spi_mosi.Size = New System.Drawing.Size(69, 21)
        Me.spi_mosi.TabIndex = 27
        '
        'spi_clk
        '
        Me.spi_clk.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.spi_clk.FormattingEnabled = True
        Me.spi_clk.Items.AddRange(New Object() {"CH 1", "CH 2", "CH 3", "CH 4"})
        Me.spi_clk.Location = New System.Drawing.Point(69, 43)
        Me.spi_clk.Name = "spi_clk"
        Me.spi_clk.Size = New System.Drawing.Size(69, 21)
        Me.spi_clk.TabIndex = 25
        '
        'Label11
        '
        Me.Label11.ForeColor = System.Drawing.Color.Black
        Me.Label11.Location = New System.Drawing.Point(6, 46)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(57, 16)
        Me.Label11.TabIndex = 24
        Me.Label11.Text = "CLK"
        Me.Label11.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'pic_spi_mode
        '
        Me.pic_spi_mode.BackgroundImage = CType(resources.GetObject("pic_spi_mode.BackgroundImage"), System.Drawing.Image)
        Me.pic_spi_mode.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Zoom
        Me.pic_spi_mode.Location = New System.Drawing.Point(41, 19)
        Me.pic_spi_mode.Name = "pic_spi_mode"
        Me.pic_spi_mode.Size = New System.Drawing.Size(196, 124)
        Me.pic_spi_mode.TabIndex = 36
        Me.pic_spi_mode.TabStop = False
        '
        'baud_rate_incorrect_warning
        '
        Me.baud_rate_incorrect_warning.AutoSize = True
        Me.baud_rate_incorrect_warning.BackColor = System.Drawing.Color.White
        Me.baud_rate_incorrect_warning.ForeColor = System.Drawing.Color.Black
        Me.baud_rate_incorrect_warning.Location = New System.Drawing.Point(11, 148)
        Me.baud_rate_incorrect_warning.Name = "baud_rate_incorrect_warning"
        Me.baud_rate_incorrect_warning.Size = New System.Drawing.Size(202, 17)
        Me.baud_rate_incorrect_warning.TabIndex = 32
        Me.baud_rate_incorrect_warning.Text = "Warn me if baud rate seems incorrect"
        Me.baud_rate_incorrect_warning.UseVisualStyleBackColor = False
        '
        'text_baud
        '
        Me.text_baud.ForeColor = System.Drawing.Color.Black
        Me.text_baud.Location = New System.Drawing.Point(83, 49)
        Me.text_baud.Name = "text_baud"
        Me.text_baud.Size = New System.Drawing.Size(101, 20)
        Me.text_baud.TabIndex = 31
        '
        'CheckBox9
        '
        Me.CheckBox9.AutoSize = True
        Me.CheckBox9.BackColor = System.Drawing.Color.White
        Me.CheckBox9.ForeColor = System.Drawing.Color.Black
        Me.CheckBox9.Location = New System.Drawing.Point(101, 125)
        Me.CheckBox9.Name = "CheckBox9"
        Me.CheckBox9.Size = New System.Drawing.Size(71, 17)
        Me.CheckBox9.TabIndex = 30
        Me.CheckBox9.Text = "MSB First"
        Me.CheckBox9.UseVisualStyleBackColor = False
        '
        'lsb_first
        '
        Me.lsb_first.AutoSize = True
        Me.lsb_first.BackColor = System.Drawing.Color.White
        Me.lsb_first.Checked = True
        Me.lsb_first.CheckState = System.Windows.Forms.CheckState.Checked
        Me.lsb_first.ForeColor = System.Drawing.Color.Black
        Me.lsb_first.Location = New System.Drawing.Point(11, 125)
        Me.lsb_first.Name = "lsb_first"
        Me.lsb_first.Size = New System.Drawing.Size(65, 17)
        Me.lsb_first.TabIndex = 29
        Me.lsb_first.Text = "LSB first"
        Me.lsb_first.UseVisualStyleBackColor = False
        '
        'Button2
        '
        Me.Button2.ForeColor = System.Drawing.Color.Black
        Me.Button2.Location = New System.Drawing.Point(190, 47)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(94, 21)
        Me.Button2.TabIndex = 28
        Me.Button2.Text = "Auto detect"
        Me.Button2.UseVisualStyleBackColor = True
        '
        'parity_check
        '
        Me.parity_check.AutoSize = True
        Me.parity_check.BackColor = System.Drawing.Color.White
        Me.parity_check.ForeColor = System.Drawing.Color.Black
        Me.parity_check.Location = New System.Drawing.Point(11, 102)
        Me.parity_check.Name = "parity_check"
        Me.parity_check.Size = New System.Drawing.Size(66, 17)
        Me.parity_check.TabIndex = 26
        Me.parity_check.Text = "Parity bit"
        Me.parity_check.UseVisualStyleBackColor = False
        '
        'inversed_logic
        '
        Me.inversed_logic.AutoSize = True
        Me.inversed_logic.BackColor = System.Drawing.Color.White
        Me.inversed_logic.ForeColor = System.Drawing.Color.Black
        Me.inversed_logic.Location = New System.Drawing.Point(101, 102)
        Me.inversed_logic.Name = "inversed_logic"
        Me.inversed_logic.Size = New System.Drawing.Size(92, 17)
        Me.inversed_logic.TabIndex = 24
        Me.inversed_logic.Text = "Inversed logic"
        Me.inversed_logic.UseVisualStyleBackColor = False
        '
        'bits_per_transfer
        '
        Me.bits_per_transfer.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.bits_per_transfer.ForeColor = System.Drawing.Color.Black
        Me.bits_per_transfer.FormattingEnabled = True
        Me.bits_per_transfer.Items.AddRange(New Object() {"5", "6", "7", "8", "9"})
        Me.bits_per_transfer.Location = New System.Drawing.Point(95, 75)
        Me.bits_per_transfer.Name = "bits_per_transfer"
        Me.bits_per_transfer.Size = New System.Drawing.Size(189, 21)
        Me.bits_per_transfer.TabIndex = 23
        '
        'Label9
        '
        Me.Label9.BackColor = System.Drawing.Color.White
        Me.Label9.ForeColor = System.Drawing.Color.Black
        Me.Label9.Location = New System.Drawing.Point(9, 78)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(80, 16)
        Me.Label9.TabIndex = 13
        Me.Label9.Text = "Bits per transfer"
        Me.Label9.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'Label10
        '
        Me.Label10.BackColor = System.Drawing.Color.White
        Me.Label10.ForeColor = System.Drawing.Color.Black
        Me.Label10.Location = New System.Drawing.Point(9, 51)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(68, 16)
        Me.Label10.TabIndex = 11
        Me.Label10.Text = "BAUD rate"
        Me.Label10.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'Button4
        '
        Me.Button4.ForeColor = System.Drawing.Color.Black
        Me.Button4.Location = New System.Drawing.Point(83, 190)
        Me.Button4.Name = "Button4"
        Me.Button4.Size = New System.Drawing.Size(67, 25)
        Me.Button4.TabIndex = 0
        Me.Button4.Text = "Decode"
        Me.Button4.UseVisualStyleBackColor = True
        Me.Button4.Visible = False
        '
        'Group_uart
        '
        Me.Group_uart.BackColor = System.Drawing.Color.White
        Me.Group_uart.Controls.Add(Me.uart_ch)
        Me.Group_uart.Controls.Add(Me.Label1)
        Me.Group_uart.Controls.Add(Me.baud_rate_incorrect_warning)
        Me.Group_uart.Controls.Add(Me.Label10)
        Me.Group_uart.Controls.Add(Me.text_baud)
        Me.Group_uart.Controls.Add(Me.Button4)
        Me.Group_uart.Controls.Add(Me.CheckBox9)
        Me.Group_uart.Controls.Add(Me.Label9)
        Me.Group_uart.Controls.Add(Me.lsb_first)
        Me.Group_uart.Controls.Add(Me.bits_per_transfer)
        Me.Group_uart.Controls.Add(Me.inversed_logic)
        Me.Group_uart.Controls.Add(Me.Button2)
        Me.Group_uart.Controls.Add(Me.parity_check)
        Me.Group_uart.ForeColor = System.Drawing.Color.Black
        Me.Group_uart.Location = New System.Drawing.Point(308, 390)
        Me.Group_uart.Name = "Group_uart"
        Me.Group_uart.Size = New System.Drawing.Size(290, 402)
        Me.Group_uart.TabIndex = 69
        Me.Group_uart.TabStop = False
        Me.Group_uart.Text = "Step 2:  UART decoding configuration"
        Me.Group_uart.Visible = False
        '
        'uart_ch
        '
        Me.uart_ch.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.uart_ch.FormattingEnabled = True
        Me.uart_ch.Items.AddRange(New Object() {"CH 1", "CH 2", "CH 3", "CH 4"})
        Me.uart_ch.Location = New System.Drawing.Point(117, 19)
        Me.uart_ch.Name = "uart_ch"
        Me.uart_ch.Size = New System.Drawing.Size(167, 21)
        Me.uart_ch.TabIndex = 34
        '
        'Label1
        '
        Me.Label1.ForeColor = System.Drawing.Color.Black
        Me.Label1.Location = New System.Drawing.Point(9, 22)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(102, 16)
        Me.Label1.TabIndex = 33
        Me.Label1.Text = "Line to decode"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'timer_colors
        '
        Me.timer_colors.Enabled = True
        Me.timer_colors.Interval = 250
        '
        'group_spi
        '
        Me.group_spi.BackColor = System.Drawing.Color.White
        Me.group_spi.Controls.Add(Me.chk_miso)
        Me.group_spi.Controls.Add(Me.chk_mosi)
        Me.group_spi.Controls.Add(Me.GroupBox3)
        Me.group_spi.Controls.Add(Me.spi_bits_per_trans)
        Me.group_spi.Controls.Add(Me.Label46)
        Me.group_spi.Controls.Add(Me.show_spi_decoding)
        Me.group_spi.Controls.Add(Me.Label11)
        Me.group_spi.Controls.Add(Me.Button6)
        Me.group_spi.Controls.Add(Me.spi_clk)
        Me.group_spi.Controls.Add(Me.spi_replace_legend)
        Me.group_spi.Controls.Add(Me.spi_mosi)
        Me.group_spi.Controls.Add(Me.Label15)
        Me.group_spi.Controls.Add(Me.spi_mode)
        Me.group_spi.Controls.Add(Me.spi_miso)
        Me.group_spi.Controls.Add(Me.cs_active_high)
        Me.group_spi.Controls.Add(Me.Label14)
        Me.group_spi.Controls.Add(Me.cs_active_low)
        Me.group_spi.Controls.Add(Me.spi_cs)
        Me.group_spi.Controls.Add(Me.msb_first_spi)
        Me.group_spi.Controls.Add(Me.LSB_first_spi)
        Me.group_spi.ForeColor = System.Drawing.Color.Black
        Me.group_spi.Location = New System.Drawing.Point(356, 191)
        Me.group_spi.Name = "group_spi"
        Me.group_spi.Size = New System.Drawing.Size(290, 399)
        Me.group_spi.TabIndex = 70
        Me.group_spi.TabStop = False
        Me.group_spi.Text = "Step 2:  SPI decoding configuration"
        Me.group_spi.Visible = False
        '
        'chk_miso
        '
        Me.chk_miso.AutoSize = True
        Me.chk_miso.Checked = True
        Me.chk_miso.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chk_miso.ForeColor = System.Drawing.Color.Black
        Me.chk_miso.Location = New System.Drawing.Point(155, 18)
        Me.chk_miso.Name = "chk_miso"
        Me.chk_miso.Size = New System.Drawing.Size(53, 17)
        Me.chk_miso.TabIndex = 46
        Me.chk_miso.Text = "MISO"
        Me.chk_miso.UseVisualStyleBackColor = True
        '
        'chk_mosi
        '
        Me.chk_mosi.AutoSize = True
        Me.chk_mosi.Checked = True
        Me.chk_mosi.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chk_mosi.ForeColor = System.Drawing.Color.Black
        Me.chk_mosi.Location = New System.Drawing.Point(10, 18)
        Me.chk_mosi.Name = "chk_mosi"
        Me.chk_mosi.Size = New System.Drawing.Size(53, 17)
        Me.chk_mosi.TabIndex = 45
        Me.chk_mosi.Text = "MOSI"
        Me.chk_mosi.UseVisualStyleBackColor = True
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.pic_spi_mode)
        Me.GroupBox3.Location = New System.Drawing.Point(9, 173)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(274, 152)
        Me.GroupBox3.TabIndex = 44
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "SPI mode preview"
        '
        'group_i2c
        '
        Me.group_i2c.BackColor = System.Drawing.Color.White
        Me.group_i2c.Controls.Add(Me.GroupBox2)
        Me.group_i2c.Controls.Add(Me.i2c_replace_legend)
        Me.group_i2c.Controls.Add(Me.show_i2c)
        Me.group_i2c.Controls.Add(Me.Label37)
        Me.group_i2c.Controls.Add(Me.Button14)
        Me.group_i2c.Controls.Add(Me.Label38)
        Me.group_i2c.Controls.Add(Me.sda_combo)
        Me.group_i2c.Controls.Add(Me.scl_combo)
        Me.group_i2c.ForeColor = System.Drawing.Color.Black
        Me.group_i2c.Location = New System.Drawing.Point(308, 361)
        Me.group_i2c.Name = "group_i2c"
        Me.group_i2c.Size = New System.Drawing.Size(290, 369)
        Me.group_i2c.TabIndex = 71
        Me.group_i2c.TabStop = False
        Me.group_i2c.Text = "Step 2:  I2C decoding configuration"
        Me.group_i2c.Visible = False
        '
        'GroupBox2
        '
        Me.GroupBox2.BackColor = System.Drawing.Color.White
        Me.GroupBox2.Controls.Add(Me.decode_add_7)
        Me.GroupBox2.Controls.Add(Me.decode_add_8)
        Me.GroupBox2.ForeColor = System.Drawing.Color.Black
        Me.GroupBox2.Location = New System.Drawing.Point(7, 87)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(278, 71)
        Me.GroupBox2.TabIndex = 39
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Address decoding"
        '
        'decode_add_7
        '
        Me.decode_add_7.AutoSize = True
        Me.decode_add_7.BackColor = System.Drawing.Color.White
        Me.decode_add_7.Checked = True
        Me.decode_add_7.ForeColor = System.Drawing.Color.Black
        Me.decode_add_7.Location = New System.Drawing.Point(6, 44)
        Me.decode_add_7.Name = "decode_add_7"
        Me.decode_add_7.Size = New System.Drawing.Size(245, 17)
        Me.decode_add_7.TabIndex = 39
        Me.decode_add_7.TabStop = True
        Me.decode_add_7.Text = "Decode as 7-bit address (exclude the R/W bit)"
        Me.decode_add_7.UseVisualStyleBackColor = False
        '
        'decode_add_8
        '
        Me.decode_add_8.AutoSize = True
        Me.decode_add_8.BackColor = System.Drawing.Color.White
        Me.decode_add_8.ForeColor = System.Drawing.Color.Black
        Me.decode_add_8.Location = New System.Drawing.Point(6, 19)
        Me.decode_add_8.Name = "decode_add_8"
        Me.decode_add_8.Size = New System.Drawing.Size(242, 17)
        Me.decode_add_8.TabIndex = 38
        Me.decode_add_8.Text = "Decode as 8-bit address (include the R/W bit)"
        Me.decode_add_8.UseVisualStyleBackColor = False
        '
        'onewire_group
        '
        Me.onewire_group.BackColor = System.Drawing.Color.White
        Me.onewire_group.Controls.Add(Me.onewire_ch)
        Me.onewire_group.Controls.Add(Me.Label2)
        Me.onewire_group.ForeColor = System.Drawing.Color.Black
        Me.onewire_group.Location = New System.Drawing.Point(308, 338)
        Me.onewire_group.Name = "onewire_group"
        Me.onewire_group.Size = New System.Drawing.Size(290, 369)
        Me.onewire_group.TabIndex = 72
        Me.onewire_group.TabStop = False
        Me.onewire_group.Text = "Step 2:  1-Wire decoding configuration"
        Me.onewire_group.Visible = False
        '
        'onewire_ch
        '
        Me.onewire_ch.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.onewire_ch.FormattingEnabled = True
        Me.onewire_ch.Items.AddRange(New Object() {"CH 1", "CH 2", "CH 3", "CH 4"})
        Me.onewire_ch.Location = New System.Drawing.Point(117, 30)
        Me.onewire_ch.Name = "onewire_ch"
        Me.onewire_ch.Size = New System.Drawing.Size(167, 21)
        Me.onewire_ch.TabIndex = 36
        '
        'Label2
        '
        Me.Label2.ForeColor = System.Drawing.Color.Black
        Me.Label2.Location = New System.Drawing.Point(9, 33)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(102, 16)
        Me.Label2.TabIndex = 35
        Me.Label2.Text = "Line to decode"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'maple_group
        '
        Me.maple_group.BackColor = System.Drawing.Color.White
        Me.maple_group.Controls.Add(Me.dream_cast_info)
        Me.maple_group.Controls.Add(Me.Label58)
        Me.maple_group.Controls.Add(Me.Label62)
        Me.maple_group.Controls.Add(Me.sdckb_combo)
        Me.maple_group.Controls.Add(Me.sdcka_combo)
        Me.maple_group.ForeColor = System.Drawing.Color.Black
        Me.maple_group.Location = New System.Drawing.Point(309, 315)
        Me.maple_group.Name = "maple_group"
        Me.maple_group.Size = New System.Drawing.Size(290, 369)
        Me.maple_group.TabIndex = 73
        Me.maple_group.TabStop = False
        Me.maple_group.Text = "Step 2:  Maple bus decoding configuration"
        Me.maple_group.Visible = False
        '
        'manchester_group
        '
        Me.manchester_group.BackColor = System.Drawing.Color.White
        Me.manchester_group.Controls.Add(Me.recover_chk)
        Me.manchester_group.Controls.Add(Me.recover_box)
        Me.manchester_group.Controls.Add(Me.manchester_ch)
        Me.manchester_group.Controls.Add(Me.GroupBox18)
        Me.manchester_group.Controls.Add(Me.Label3)
        Me.manchester_group.Controls.Add(Me.man_biphase)
        Me.manchester_group.ForeColor = System.Drawing.Color.Black
        Me.manchester_group.Location = New System.Drawing.Point(302, 263)
        Me.manchester_group.Name = "manchester_group"
        Me.manchester_group.Size = New System.Drawing.Size(290, 369)
        Me.manchester_group.TabIndex = 74
        Me.manchester_group.TabStop = False
        Me.manchester_group.Text = "Step 2:  Manchester decoding configuration"
        Me.manchester_group.Visible = False
        '
        'recover_chk
        '
        Me.recover_chk.AutoSize = True
        Me.recover_chk.BackColor = System.Drawing.Color.White
        Me.recover_chk.ForeColor = System.Drawing.Color.Black
        Me.recover_chk.Location = New System.Drawing.Point(6, 164)
        Me.recover_chk.Name = "recover_chk"
        Me.recover_chk.Size = New System.Drawing.Size(163, 17)
        Me.recover_chk.TabIndex = 41
        Me.recover_chk.Text = "Recover original logic signals"
        Me.recover_chk.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.recover_chk.UseVisualStyleBackColor = False
        '
        'manchester_ch
        '
        Me.manchester_ch.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.manchester_ch.FormattingEnabled = True
        Me.manchester_ch.Items.AddRange(New Object() {"CH 1", "CH 2", "CH 3", "CH 4"})
        Me.manchester_ch.Location = New System.Drawing.Point(117, 30)
        Me.manchester_ch.Name = "manchester_ch"
        Me.manchester_ch.Size = New System.Drawing.Size(167, 21)
        Me.manchester_ch.TabIndex = 36
        '
        'Label3
        '
        Me.Label3.ForeColor = System.Drawing.Color.Black
        Me.Label3.Location = New System.Drawing.Point(9, 33)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(102, 16)
        Me.Label3.TabIndex = 35
        Me.Label3.Text = "Line to decode"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'lin_group
        '
        Me.lin_group.BackColor = System.Drawing.Color.White
        Me.lin_group.Controls.Add(Me.Label41)
        Me.lin_group.Controls.Add(Me.lin_ch)
        Me.lin_group.Controls.Add(Me.lin1)
        Me.lin_group.Controls.Add(Me.Label4)
        Me.lin_group.Controls.Add(Me.lin2)
        Me.lin_group.ForeColor = System.Drawing.Color.Black
        Me.lin_group.Location = New System.Drawing.Point(314, 221)
        Me.lin_group.Name = "lin_group"
        Me.lin_group.Size = New System.Drawing.Size(290, 369)
        Me.lin_group.TabIndex = 75
        Me.lin_group.TabStop = False
        Me.lin_group.Text = "Step 2:  LIN decoding configuration"
        Me.lin_group.Visible = False
        '
        'lin_ch
        '
        Me.lin_ch.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.lin_ch.FormattingEnabled = True
        Me.lin_ch.Items.AddRange(New Object() {"CH 1", "CH 2", "CH 3", "CH 4"})
        Me.lin_ch.Location = New System.Drawing.Point(117, 30)
        Me.lin_ch.Name = "lin_ch"
        Me.lin_ch.Size = New System.Drawing.Size(167, 21)
        Me.lin_ch.TabIndex = 36
        '
        'Label4
        '
        Me.Label4.ForeColor = System.Drawing.Color.Black
        Me.Label4.Location = New System.Drawing.Point(9, 33)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(102, 16)
        Me.Label4.TabIndex = 35
        Me.Label4.Text = "Line to decode"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'can_group
        '
        Me.can_group.BackColor = System.Drawing.Color.White
        Me.can_group.Controls.Add(Me.can_baud_rate_incorrect_warning)
        Me.can_group.Controls.Add(Me.Label7)
        Me.can_group.Controls.Add(Me.can_baud_text)
        Me.can_group.Controls.Add(Me.Button1)
        Me.can_group.Controls.Add(Me.Label5)
        Me.can_group.Controls.Add(Me.can_ch_combo)
        Me.can_group.Controls.Add(Me.Label6)
        Me.can_group.ForeColor = System.Drawing.Color.Black
        Me.can_group.Location = New System.Drawing.Point(632, 42)
        Me.can_group.Name = "can_group"
        Me.can_group.Size = New System.Drawing.Size(290, 369)
        Me.can_group.TabIndex = 76
        Me.can_group.TabStop = False
        Me.can_group.Text = "Step 2:  CAN decoding configuration"
        Me.can_group.Visible = False
        '
        'can_baud_rate_incorrect_warning
        '
        Me.can_baud_rate_incorrect_warning.AutoSize = True
        Me.can_baud_rate_incorrect_warning.BackColor = System.Drawing.Color.White
        Me.can_baud_rate_incorrect_warning.ForeColor = System.Drawing.Color.Black
        Me.can_baud_rate_incorrect_warning.Location = New System.Drawing.Point(12, 85)
        Me.can_baud_rate_incorrect_warning.Name = "can_baud_rate_incorrect_warning"
        Me.can_baud_rate_incorrect_warning.Size = New System.Drawing.Size(202, 17)
        Me.can_baud_rate_incorrect_warning.TabIndex = 56
        Me.can_baud_rate_incorrect_warning.Text = "Warn me if baud rate seems incorrect"
        Me.can_baud_rate_incorrect_warning.UseVisualStyleBackColor = False
        '
        'Label7
        '
        Me.Label7.BackColor = System.Drawing.Color.White
        Me.Label7.ForeColor = System.Drawing.Color.Black
        Me.Label7.Location = New System.Drawing.Point(9, 61)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(68, 16)
        Me.Label7.TabIndex = 53
        Me.Label7.Text = "BAUD rate"
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'can_baud_text
        '
        Me.can_baud_text.ForeColor = System.Drawing.Color.Black
        Me.can_baud_text.Location = New System.Drawing.Point(83, 59)
        Me.can_baud_text.Name = "can_baud_text"
        Me.can_baud_text.Size = New System.Drawing.Size(101, 20)
        Me.can_baud_text.TabIndex = 55
        '
        'Button1
        '
        Me.Button1.ForeColor = System.Drawing.Color.Black
        Me.Button1.Location = New System.Drawing.Point(190, 57)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(94, 21)
        Me.Button1.TabIndex = 54
        Me.Button1.Text = "Auto detect"
        Me.Button1.UseVisualStyleBackColor = True
        '
        'Label5
        '
        Me.Label5.BackColor = System.Drawing.Color.LightGray
        Me.Label5.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label5.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.ForeColor = System.Drawing.Color.Maroon
        Me.Label5.Location = New System.Drawing.Point(12, 131)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(272, 141)
        Me.Label5.TabIndex = 52
        Me.Label5.Text = "Note: Connect the measurement probe to the Host Rx line, typically, the line retu" & _
            "rning from the transceiver to the micro controller"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'can_ch_combo
        '
        Me.can_ch_combo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.can_ch_combo.FormattingEnabled = True
        Me.can_ch_combo.Items.AddRange(New Object() {"CH 1", "CH 2", "CH 3", "CH 4"})
        Me.can_ch_combo.Location = New System.Drawing.Point(117, 30)
        Me.can_ch_combo.Name = "can_ch_combo"
        Me.can_ch_combo.Size = New System.Drawing.Size(167, 21)
        Me.can_ch_combo.TabIndex = 36
        '
        'Label6
        '
        Me.Label6.ForeColor = System.Drawing.Color.Black
        Me.Label6.Location = New System.Drawing.Point(9, 33)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(102, 16)
        Me.Label6.TabIndex = 35
        Me.Label6.Text = "Line to decode"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'p_pwm_sawtooth
        '
        Me.p_pwm_sawtooth.Image = CType(resources.GetObject("p_pwm_sawtooth.Image"), System.Drawing.Image)
        Me.p_pwm_sawtooth.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.p_pwm_sawtooth.Location = New System.Drawing.Point(501, 120)
        Me.p_pwm_sawtooth.Name = "p_pwm_sawtooth"
        Me.p_pwm_sawtooth.Size = New System.Drawing.Size(16, 10)
        Me.p_pwm_sawtooth.TabIndex = 86
        Me.p_pwm_sawtooth.TabStop = False
        Me.p_pwm_sawtooth.Visible = False
        '
        'p_pwn_triangle
        '
        Me.p_pwn_triangle.Image = CType(resources.GetObject("p_pwn_triangle.Image"), System.Drawing.Image)
        Me.p_pwn_triangle.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.p_pwn_triangle.Location = New System.Drawing.Point(475, 117)
        Me.p_pwn_triangle.Name = "p_pwn_triangle"
        Me.p_pwn_triangle.Size = New System.Drawing.Size(16, 10)
        Me.p_pwn_triangle.TabIndex = 85
        Me.p_pwn_triangle.TabStop = False
        Me.p_pwn_triangle.Visible = False
        '
        'p_pwm_sine
        '
        Me.p_pwm_sine.Image = CType(resources.GetObject("p_pwm_sine.Image"), System.Drawing.Image)
        Me.p_pwm_sine.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.p_pwm_sine.Location = New System.Drawing.Point(451, 117)
        Me.p_pwm_sine.Name = "p_pwm_sine"
        Me.p_pwm_sine.Size = New System.Drawing.Size(15, 10)
        Me.p_pwm_sine.TabIndex = 84
        Me.p_pwm_sine.TabStop = False
        Me.p_pwm_sine.Visible = False
        '
        'p_fm_sawtooth
        '
        Me.p_fm_sawtooth.Image = CType(resources.GetObject("p_fm_sawtooth.Image"), System.Drawing.Image)
        Me.p_fm_sawtooth.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.p_fm_sawtooth.Location = New System.Drawing.Point(499, 103)
        Me.p_fm_sawtooth.Name = "p_fm_sawtooth"
        Me.p_fm_sawtooth.Size = New System.Drawing.Size(16, 10)
        Me.p_fm_sawtooth.TabIndex = 83
        Me.p_fm_sawtooth.TabStop = False
        Me.p_fm_sawtooth.Visible = False
        '
        'p_fm_triangle
        '
        Me.p_fm_triangle.Image = CType(resources.GetObject("p_fm_triangle.Image"), System.Drawing.Image)
        Me.p_fm_triangle.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.p_fm_triangle.Location = New System.Drawing.Point(356, 142)
        Me.p_fm_triangle.Name = "p_fm_triangle"
        Me.p_fm_triangle.Size = New System.Drawing.Size(28, 25)
        Me.p_fm_triangle.TabIndex = 82
        Me.p_fm_triangle.TabStop = False
        Me.p_fm_triangle.Visible = False
        '
        'p_fm_sine
        '
        Me.p_fm_sine.Image = CType(resources.GetObject("p_fm_sine.Image"), System.Drawing.Image)
        Me.p_fm_sine.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.p_fm_sine.Location = New System.Drawing.Point(468, 98)
        Me.p_fm_sine.Name = "p_fm_sine"
        Me.p_fm_sine.Size = New System.Drawing.Size(23, 13)
        Me.p_fm_sine.TabIndex = 81
        Me.p_fm_sine.TabStop = False
        Me.p_fm_sine.Visible = False
        '
        'pic_spi_10
        '
        Me.pic_spi_10.BackgroundImage = CType(resources.GetObject("pic_spi_10.BackgroundImage"), System.Drawing.Image)
        Me.pic_spi_10.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Zoom
        Me.pic_spi_10.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.pic_spi_10.Location = New System.Drawing.Point(509, 136)
        Me.pic_spi_10.Name = "pic_spi_10"
        Me.pic_spi_10.Size = New System.Drawing.Size(10, 10)
        Me.pic_spi_10.TabIndex = 79
        Me.pic_spi_10.TabStop = False
        Me.pic_spi_10.Visible = False
        '
        'pic_spi_01
        '
        Me.pic_spi_01.BackgroundImage = CType(resources.GetObject("pic_spi_01.BackgroundImage"), System.Drawing.Image)
        Me.pic_spi_01.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Zoom
        Me.pic_spi_01.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.pic_spi_01.Location = New System.Drawing.Point(447, 142)
        Me.pic_spi_01.Name = "pic_spi_01"
        Me.pic_spi_01.Size = New System.Drawing.Size(19, 10)
        Me.pic_spi_01.TabIndex = 78
        Me.pic_spi_01.TabStop = False
        Me.pic_spi_01.Visible = False
        '
        'pic_spi_11
        '
        Me.pic_spi_11.BackgroundImage = CType(resources.GetObject("pic_spi_11.BackgroundImage"), System.Drawing.Image)
        Me.pic_spi_11.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Zoom
        Me.pic_spi_11.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.pic_spi_11.Location = New System.Drawing.Point(477, 142)
        Me.pic_spi_11.Name = "pic_spi_11"
        Me.pic_spi_11.Size = New System.Drawing.Size(21, 10)
        Me.pic_spi_11.TabIndex = 80
        Me.pic_spi_11.TabStop = False
        Me.pic_spi_11.Visible = False
        '
        'pic_spi_00
        '
        Me.pic_spi_00.BackgroundImage = CType(resources.GetObject("pic_spi_00.BackgroundImage"), System.Drawing.Image)
        Me.pic_spi_00.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Zoom
        Me.pic_spi_00.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.pic_spi_00.Location = New System.Drawing.Point(537, 112)
        Me.pic_spi_00.Name = "pic_spi_00"
        Me.pic_spi_00.Size = New System.Drawing.Size(23, 24)
        Me.pic_spi_00.TabIndex = 77
        Me.pic_spi_00.TabStop = False
        Me.pic_spi_00.Visible = False
        '
        'form_dec
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(1236, 458)
        Me.Controls.Add(Me.group_spi)
        Me.Controls.Add(Me.p_pwm_sawtooth)
        Me.Controls.Add(Me.p_pwn_triangle)
        Me.Controls.Add(Me.p_pwm_sine)
        Me.Controls.Add(Me.p_fm_sawtooth)
        Me.Controls.Add(Me.p_fm_triangle)
        Me.Controls.Add(Me.p_fm_sine)
        Me.Controls.Add(Me.pic_spi_10)
        Me.Controls.Add(Me.pic_spi_01)
        Me.Controls.Add(Me.pic_spi_11)
        Me.Controls.Add(Me.pic_spi_00)
        Me.Controls.Add(Me.can_group)
        Me.Controls.Add(Me.tabmaple)
        Me.Controls.Add(Me.but_cancel)
        Me.Controls.Add(Me.but_prev)
        Me.Controls.Add(Me.but_next)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.Group_uart)
        Me.Controls.Add(Me.group_i2c)
        Me.Controls.Add(Me.onewire_group)
        Me.Controls.Add(Me.maple_group)
        Me.Controls.Add(Me.manchester_group)
        Me.Controls.Add(Me.lin_group)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.Name = "form_dec"
        Me.ShowInTaskbar = False
        Me.Text = "Add new decoder wizard"
        Me.TopMost = True
        Me.GroupBox1.ResumeLayout(False)
        Me.tabmaple.ResumeLayout(False)
        Me.TabPage13.ResumeLayout(False)
        Me.TabPage13.PerformLayout()
        Me.GroupBox15.ResumeLayout(False)
        Me.GroupBox15.PerformLayout()
        Me.TabPage15.ResumeLayout(False)
        Me.TabPage15.PerformLayout()
        Me.GroupBox16.ResumeLayout(False)
        Me.GroupBox16.PerformLayout()
        Me.TabPage14.ResumeLayout(False)
        Me.TabPage14.PerformLayout()
        Me.TabPage16.ResumeLayout(False)
        Me.TabPage16.PerformLayout()
        Me.GroupBox17.ResumeLayout(False)
        Me.GroupBox17.PerformLayout()
        Me.recover_box.ResumeLayout(False)
        Me.recover_box.PerformLayout()
        Me.GroupBox18.ResumeLayout(False)
        Me.GroupBox18.PerformLayout()
        CType(Me.pic_spi_mode, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Group_uart.ResumeLayout(False)
        Me.Group_uart.PerformLayout()
        Me.group_spi.ResumeLayout(False)
        Me.group_spi.PerformLayout()
        Me.GroupBox3.ResumeLayout(False)
        Me.group_i2c.ResumeLayout(False)
        Me.group_i2c.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.onewire_group.ResumeLayout(False)
        Me.maple_group.ResumeLayout(False)
        Me.maple_group.PerformLayout()
        Me.manchester_group.ResumeLayout(False)
        Me.manchester_group.PerformLayout()
        Me.lin_group.ResumeLayout(False)
        Me.lin_group.PerformLayout()
        Me.can_group.ResumeLayout(False)
        Me.can_group.PerformLayout()
        CType(Me.p_pwm_sawtooth, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.p_pwn_triangle, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.p_pwm_sine, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.p_fm_sawtooth, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.p_fm_triangle, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.p_fm_sine, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pic_spi_10, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pic_spi_01, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pic_spi_11, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pic_spi_00, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
End Class
