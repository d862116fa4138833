Partial Class Form_sl2_gen
    Inherits System.Windows.Forms.Form

    'NOTE: THE FOLLOWING PROCEDURE IS REQUIRED BY THE WINDOWS FORM DESIGNER
    'YOU CAN MODIFY IT USING THE WINDOWS FORM DESIGNER.  
    'DO NOT MODIFY IT WITH THE CODE EDITOR.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Form_sl2_gen))
        Me.child_dock = New System.Windows.Forms.SplitContainer()
        Me.but_close = New System.Windows.Forms.Button()
        Me.label_top = New System.Windows.Forms.Label()
        Me.but_undock = New System.Windows.Forms.Button()
        Me.txt_manual_adjust = New System.Windows.Forms.TextBox()
        Me.but_fix_edit = New System.Windows.Forms.Button()
        Me.group_simple = New System.Windows.Forms.GroupBox()
        Me.ch_simple = New System.Windows.Forms.Label()
        Me.txt_simple_duty = New System.Windows.Forms.Label()
        Me.simple_duty = New System.Windows.Forms.HScrollBar()
        Me.txt_simple_freq = New System.Windows.Forms.Label()
        Me.simple_freq = New System.Windows.Forms.HScrollBar()
        Me.Label23 = New System.Windows.Forms.Label()
        Me.Label24 = New System.Windows.Forms.Label()
        Me.but_clear = New System.Windows.Forms.Button()
        Me.but_add_sig = New System.Windows.Forms.Button()
        Me.gen_list = New System.Windows.Forms.ListBox()
        Me.gsn_list_context = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.AddNewSignalToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.DeleteThisSignalToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.but_timing_options = New System.Windows.Forms.Button()
        Me.group_fm = New System.Windows.Forms.GroupBox()
        Me.ch_fm = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.txt_fm_carrier_max = New System.Windows.Forms.Label()
        Me.fm_carrier_f_max = New System.Windows.Forms.HScrollBar()
        Me.txt_fm_carrier_min = New System.Windows.Forms.Label()
        Me.fm_carrier_f_min = New System.Windows.Forms.HScrollBar()
        Me.txt_fm_lag = New System.Windows.Forms.Label()
        Me.fm_lag_scroll = New System.Windows.Forms.HScrollBar()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.txt_fm_duty = New System.Windows.Forms.Label()
        Me.fm_duty_scroll = New System.Windows.Forms.HScrollBar()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.fm_waveform_combo = New System.Windows.Forms.ComboBox()
        Me.txt_fm_env = New System.Windows.Forms.Label()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.fm_env_freq = New System.Windows.Forms.HScrollBar()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.group_serial = New System.Windows.Forms.GroupBox()
        Me.Button3 = New System.Windows.Forms.Button()
        Me.ch_serial = New System.Windows.Forms.Label()
        Me.error_in_parameters = New System.Windows.Forms.Button()
        Me.Label56 = New System.Windows.Forms.Label()
        Me.serial_data_text = New System.Windows.Forms.TextBox()
        Me.group_pwm = New System.Windows.Forms.GroupBox()
        Me.ch_pwm = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.pwm_min_duty_txt = New System.Windows.Forms.Label()
        Me.pwm_duty_max = New System.Windows.Forms.HScrollBar()
        Me.pwm_max_duty_txt = New System.Windows.Forms.Label()
        Me.pwm_duty_min = New System.Windows.Forms.HScrollBar()
        Me.pwm_lag_txt = New System.Windows.Forms.Label()
        Me.pwm_lag = New System.Windows.Forms.HScrollBar()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.pwm_env_freq_txt = New System.Windows.Forms.Label()
        Me.pwm_envelope_freq = New System.Windows.Forms.HScrollBar()
        Me.lag_txt = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.wavefrom_combo = New System.Windows.Forms.ComboBox()
        Me.pwm_carrier_txt = New System.Windows.Forms.Label()
        Me.Label57 = New System.Windows.Forms.Label()
        Me.pwm_carrier_freq = New System.Windows.Forms.HScrollBar()
        Me.Label54 = New System.Windows.Forms.Label()
        Me.Label60 = New System.Windows.Forms.Label()
        Me.Label61 = New System.Windows.Forms.Label()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.bg_generate = New System.ComponentModel.BackgroundWorker()
        Me.child_dock.Panel1.SuspendLayout()
        Me.child_dock.Panel2.SuspendLayout()
        Me.child_dock.SuspendLayout()
        Me.group_simple.SuspendLayout()
        Me.gsn_list_context.SuspendLayout()
        Me.group_fm.SuspendLayout()
        Me.group_serial.SuspendLayout()
        Me.group_pwm.SuspendLayout()
        Me.SuspendLayout()
        '
        'child_dock
        '
        Me.child_dock.Dock = System.Windows.Forms.DockStyle.Fill
        Me.child_dock.Location = New System.Drawing.Point(0, 0)
        Me.child_dock.Name = "child_dock"
        Me.child_dock.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'child_dock.Panel1
        '
        Me.child_dock.Panel1.Controls.Add(Me.but_close)
        Me.child_dock.Panel1.Controls.Add(Me.label_top)
        Me.child_dock.Panel1.Controls.Add(Me.but_undock)
        '
        'child_dock.Panel2
        '
        Me.child_dock.Panel2.Controls.Add(Me.group_pwm)
        Me.child_dock.Panel2.Controls.Add(Me.group_fm)
        Me.child_dock.Panel2.Controls.Add(Me.group_serial)
        Me.child_dock.Panel2.Controls.Add(Me.txt_manual_adjust)
        Me.child_dock.Panel2.Controls.Add(Me.but_fix_edit)
        Me.child_dock.Panel2.Controls.Add(Me.group_simple)
        Me.child_dock.Panel2.Controls.Add(Me.but_clear)
        Me.child_dock.Panel2.Controls.Add(Me.but_add_sig)
        Me.child_dock.Panel2.Controls.Add(Me.gen_list)
        Me.child_dock.Panel2.Controls.Add(Me.but_timing_options)
        Me.child_dock.Size = New System.Drawing.Size(364, 522)
        Me.child_dock.SplitterDistance = 29
        Me.child_dock.TabIndex = 58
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
        Me.but_close.Location = New System.Drawing.Point(328, 3)
        Me.but_close.Name = "but_close"
        Me.but_close.Size = New System.Drawing.Size(23, 23)
        Me.but_close.TabIndex = 74
        Me.but_close.UseVisualStyleBackColor = False
        '
        'label_top
        '
        Me.label_top.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.label_top.BackColor = System.Drawing.SystemColors.GradientInactiveCaption
        Me.label_top.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.label_top.Image = My.Resources.Resources.wand
        Me.label_top.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.label_top.Location = New System.Drawing.Point(7, 4)
        Me.label_top.Name = "label_top"
        Me.label_top.Size = New System.Drawing.Size(286, 22)
        Me.label_top.TabIndex = 73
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
        Me.but_undock.Location = New System.Drawing.Point(299, 3)
        Me.but_undock.Name = "but_undock"
        Me.but_undock.Size = New System.Drawing.Size(23, 23)
        Me.but_undock.TabIndex = 72
        Me.but_undock.UseVisualStyleBackColor = False
        '
        'txt_manual_adjust
        '
        Me.txt_manual_adjust.Location = New System.Drawing.Point(15, 264)
        Me.txt_manual_adjust.Name = "txt_manual_adjust"
        Me.txt_manual_adjust.Size = New System.Drawing.Size(138, 20)
        Me.txt_manual_adjust.TabIndex = 74
        Me.txt_manual_adjust.Visible = False
        '
        'but_fix_edit
        '
        Me.but_fix_edit.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.but_fix_edit.ForeColor = System.Drawing.Color.Black
        Me.but_fix_edit.Image = My.Resources.Resources.apply
        Me.but_fix_edit.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.but_fix_edit.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.but_fix_edit.Location = New System.Drawing.Point(274, 93)
        Me.but_fix_edit.Name = "but_fix_edit"
        Me.but_fix_edit.Size = New System.Drawing.Size(83, 27)
        Me.but_fix_edit.TabIndex = 73
        Me.but_fix_edit.Text = "Fix signals"
        Me.but_fix_edit.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.but_fix_edit.UseVisualStyleBackColor = True
        '
        'group_simple
        '
        Me.group_simple.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.group_simple.Controls.Add(Me.ch_simple)
        Me.group_simple.Controls.Add(Me.txt_simple_duty)
        Me.group_simple.Controls.Add(Me.simple_duty)
        Me.group_simple.Controls.Add(Me.txt_simple_freq)
        Me.group_simple.Controls.Add(Me.simple_freq)
        Me.group_simple.Controls.Add(Me.Label23)
        Me.group_simple.Controls.Add(Me.Label24)
        Me.group_simple.Location = New System.Drawing.Point(328, 141)
        Me.group_simple.Name = "group_simple"
        Me.group_simple.Size = New System.Drawing.Size(350, 116)
        Me.group_simple.TabIndex = 72
        Me.group_simple.TabStop = False
        Me.group_simple.Text = "Simple signal"
        '
        'ch_simple
        '
        Me.ch_simple.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ch_simple.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.ch_simple.Location = New System.Drawing.Point(308, 13)
        Me.ch_simple.Name = "ch_simple"
        Me.ch_simple.Size = New System.Drawing.Size(36, 18)
        Me.ch_simple.TabIndex = 67
        Me.ch_simple.Text = "CH 3"
        Me.ch_simple.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txt_simple_duty
        '
        Me.txt_simple_duty.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txt_simple_duty.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.txt_simple_duty.Location = New System.Drawing.Point(276, 70)
        Me.txt_simple_duty.Name = "txt_simple_duty"
        Me.txt_simple_duty.Size = New System.Drawing.Size(71, 13)
        Me.txt_simple_duty.TabIndex = 61
        Me.txt_simple_duty.Text = "Carrier Frequency"
        Me.txt_simple_duty.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'simple_duty
        '
        Me.simple_duty.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.simple_duty.Location = New System.Drawing.Point(69, 69)
        Me.simple_duty.Maximum = 109
        Me.simple_duty.Name = "simple_duty"
        Me.simple_duty.Size = New System.Drawing.Size(205, 16)
        Me.simple_duty.TabIndex = 60
        Me.simple_duty.Value = 50
        '
        'txt_simple_freq
        '
        Me.txt_simple_freq.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txt_simple_freq.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txt_simple_freq.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Underline, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_simple_freq.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.txt_simple_freq.Location = New System.Drawing.Point(277, 41)
        Me.txt_simple_freq.Name = "txt_simple_freq"
        Me.txt_simple_freq.Size = New System.Drawing.Size(71, 13)
        Me.txt_simple_freq.TabIndex = 42
        Me.txt_simple_freq.Text = "Carrier Frequency"
        Me.txt_simple_freq.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'simple_freq
        '
        Me.simple_freq.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.simple_freq.Location = New System.Drawing.Point(69, 41)
        Me.simple_freq.Name = "simple_freq"
        Me.simple_freq.Size = New System.Drawing.Size(205, 16)
        Me.simple_freq.TabIndex = 41
        '
        'Label23
        '
        Me.Label23.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label23.Location = New System.Drawing.Point(6, 41)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(60, 13)
        Me.Label23.TabIndex = 40
        Me.Label23.Text = "Frequency"
        Me.Label23.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'Label24
        '
        Me.Label24.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label24.Location = New System.Drawing.Point(5, 70)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(61, 13)
        Me.Label24.TabIndex = 43
        Me.Label24.Text = "Duty cycle"
        Me.Label24.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'but_clear
        '
        Me.but_clear.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.but_clear.ForeColor = System.Drawing.Color.Black
        Me.but_clear.Image = My.Resources.Resources.cross
        Me.but_clear.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.but_clear.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.but_clear.Location = New System.Drawing.Point(274, 62)
        Me.but_clear.Name = "but_clear"
        Me.but_clear.Size = New System.Drawing.Size(83, 27)
        Me.but_clear.TabIndex = 69
        Me.but_clear.Text = "Clear All "
        Me.but_clear.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.but_clear.UseVisualStyleBackColor = True
        '
        'but_add_sig
        '
        Me.but_add_sig.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.but_add_sig.ForeColor = System.Drawing.Color.Black
        Me.but_add_sig.Image = My.Resources.Resources.add
        Me.but_add_sig.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.but_add_sig.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.but_add_sig.Location = New System.Drawing.Point(274, 33)
        Me.but_add_sig.Name = "but_add_sig"
        Me.but_add_sig.Size = New System.Drawing.Size(83, 27)
        Me.but_add_sig.TabIndex = 68
        Me.but_add_sig.Text = "Add signal"
        Me.but_add_sig.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.but_add_sig.UseVisualStyleBackColor = True
        '
        'gen_list
        '
        Me.gen_list.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.gen_list.ContextMenuStrip = Me.gsn_list_context
        Me.gen_list.FormattingEnabled = True
        Me.gen_list.Location = New System.Drawing.Point(7, 31)
        Me.gen_list.Name = "gen_list"
        Me.gen_list.Size = New System.Drawing.Size(261, 95)
        Me.gen_list.TabIndex = 67
        '
        'gsn_list_context
        '
        Me.gsn_list_context.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.AddNewSignalToolStripMenuItem, Me.DeleteThisSignalToolStripMenuItem})
        Me.gsn_list_context.Name = "gsn_list_context"
        Me.gsn_list_context.Size = New System.Drawing.Size(164, 48)
        '
        'AddNewSignalToolStripMenuItem
        '
        Me.AddNewSignalToolStripMenuItem.Image = My.Resources.Resources.arrow_right
        Me.AddNewSignalToolStripMenuItem.Name = "AddNewSignalToolStripMenuItem"
        Me.AddNewSignalToolStripMenuItem.Size = New System.Drawing.Size(163, 22)
        Me.AddNewSignalToolStripMenuItem.Text = "Add new signal"
        '
        'DeleteThisSignalToolStripMenuItem
        '
        Me.DeleteThisSignalToolStripMenuItem.Image = My.Resources.Resources.cross
        Me.DeleteThisSignalToolStripMenuItem.Name = "DeleteThisSignalToolStripMenuItem"
        Me.DeleteThisSignalToolStripMenuItem.Size = New System.Drawing.Size(163, 22)
        Me.DeleteThisSignalToolStripMenuItem.Text = "Delete this signal"
        '
        'but_timing_options
        '
        Me.but_timing_options.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.but_timing_options.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.but_timing_options.Location = New System.Drawing.Point(7, 3)
        Me.but_timing_options.Name = "but_timing_options"
        Me.but_timing_options.Size = New System.Drawing.Size(350, 22)
        Me.but_timing_options.TabIndex = 65
        Me.but_timing_options.Text = "Device timing options..."
        Me.but_timing_options.UseVisualStyleBackColor = True
        '
        'group_fm
        '
        Me.group_fm.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.group_fm.Controls.Add(Me.ch_fm)
        Me.group_fm.Controls.Add(Me.Label1)
        Me.group_fm.Controls.Add(Me.Label4)
        Me.group_fm.Controls.Add(Me.txt_fm_carrier_max)
        Me.group_fm.Controls.Add(Me.fm_carrier_f_max)
        Me.group_fm.Controls.Add(Me.txt_fm_carrier_min)
        Me.group_fm.Controls.Add(Me.fm_carrier_f_min)
        Me.group_fm.Controls.Add(Me.txt_fm_lag)
        Me.group_fm.Controls.Add(Me.fm_lag_scroll)
        Me.group_fm.Controls.Add(Me.Label10)
        Me.group_fm.Controls.Add(Me.txt_fm_duty)
        Me.group_fm.Controls.Add(Me.fm_duty_scroll)
        Me.group_fm.Controls.Add(Me.Label12)
        Me.group_fm.Controls.Add(Me.fm_waveform_combo)
        Me.group_fm.Controls.Add(Me.txt_fm_env)
        Me.group_fm.Controls.Add(Me.Label15)
        Me.group_fm.Controls.Add(Me.fm_env_freq)
        Me.group_fm.Controls.Add(Me.Label16)
        Me.group_fm.Controls.Add(Me.Label17)
        Me.group_fm.Controls.Add(Me.Label18)
        Me.group_fm.Location = New System.Drawing.Point(251, 198)
        Me.group_fm.Name = "group_fm"
        Me.group_fm.Size = New System.Drawing.Size(350, 320)
        Me.group_fm.TabIndex = 70
        Me.group_fm.TabStop = False
        Me.group_fm.Text = "FM Signal"
        '
        'ch_fm
        '
        Me.ch_fm.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ch_fm.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.ch_fm.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.ch_fm.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.ch_fm.Location = New System.Drawing.Point(308, 13)
        Me.ch_fm.Name = "ch_fm"
        Me.ch_fm.Size = New System.Drawing.Size(36, 18)
        Me.ch_fm.TabIndex = 66
        Me.ch_fm.Text = "CH 3"
        Me.ch_fm.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label1
        '
        Me.Label1.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label1.Location = New System.Drawing.Point(4, 40)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(61, 13)
        Me.Label1.TabIndex = 65
        Me.Label1.Text = "Duty cycle"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'Label4
        '
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label4.Location = New System.Drawing.Point(6, 184)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(95, 13)
        Me.Label4.TabIndex = 64
        Me.Label4.Text = "Envelope :"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txt_fm_carrier_max
        '
        Me.txt_fm_carrier_max.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txt_fm_carrier_max.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txt_fm_carrier_max.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Underline, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_fm_carrier_max.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.txt_fm_carrier_max.Location = New System.Drawing.Point(275, 92)
        Me.txt_fm_carrier_max.Name = "txt_fm_carrier_max"
        Me.txt_fm_carrier_max.Size = New System.Drawing.Size(71, 13)
        Me.txt_fm_carrier_max.TabIndex = 63
        Me.txt_fm_carrier_max.Text = "Carrier Frequency"
        Me.txt_fm_carrier_max.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'fm_carrier_f_max
        '
        Me.fm_carrier_f_max.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.fm_carrier_f_max.Location = New System.Drawing.Point(68, 91)
        Me.fm_carrier_f_max.Maximum = 109
        Me.fm_carrier_f_max.Name = "fm_carrier_f_max"
        Me.fm_carrier_f_max.Size = New System.Drawing.Size(205, 16)
        Me.fm_carrier_f_max.TabIndex = 62
        Me.fm_carrier_f_max.Value = 100
        '
        'txt_fm_carrier_min
        '
        Me.txt_fm_carrier_min.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txt_fm_carrier_min.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txt_fm_carrier_min.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Underline, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_fm_carrier_min.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.txt_fm_carrier_min.Location = New System.Drawing.Point(275, 66)
        Me.txt_fm_carrier_min.Name = "txt_fm_carrier_min"
        Me.txt_fm_carrier_min.Size = New System.Drawing.Size(71, 13)
        Me.txt_fm_carrier_min.TabIndex = 61
        Me.txt_fm_carrier_min.Text = "Carrier Frequency"
        Me.txt_fm_carrier_min.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'fm_carrier_f_min
        '
        Me.fm_carrier_f_min.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.fm_carrier_f_min.Location = New System.Drawing.Point(68, 65)
        Me.fm_carrier_f_min.Maximum = 109
        Me.fm_carrier_f_min.Name = "fm_carrier_f_min"
        Me.fm_carrier_f_min.Size = New System.Drawing.Size(205, 16)
        Me.fm_carrier_f_min.TabIndex = 60
        '
        'txt_fm_lag
        '
        Me.txt_fm_lag.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txt_fm_lag.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.txt_fm_lag.Location = New System.Drawing.Point(272, 156)
        Me.txt_fm_lag.Name = "txt_fm_lag"
        Me.txt_fm_lag.Size = New System.Drawing.Size(74, 13)
        Me.txt_fm_lag.TabIndex = 59
        Me.txt_fm_lag.Text = "Carrier Frequency"
        Me.txt_fm_lag.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'fm_lag_scroll
        '
        Me.fm_lag_scroll.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.fm_lag_scroll.Location = New System.Drawing.Point(68, 153)
        Me.fm_lag_scroll.Maximum = 369
        Me.fm_lag_scroll.Name = "fm_lag_scroll"
        Me.fm_lag_scroll.Size = New System.Drawing.Size(205, 16)
        Me.fm_lag_scroll.TabIndex = 58
        '
        'Label10
        '
        Me.Label10.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label10.Location = New System.Drawing.Point(5, 18)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(95, 13)
        Me.Label10.TabIndex = 57
        Me.Label10.Text = "Carrier :"
        Me.Label10.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txt_fm_duty
        '
        Me.txt_fm_duty.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txt_fm_duty.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txt_fm_duty.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Underline, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_fm_duty.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.txt_fm_duty.Location = New System.Drawing.Point(275, 40)
        Me.txt_fm_duty.Name = "txt_fm_duty"
        Me.txt_fm_duty.Size = New System.Drawing.Size(71, 13)
        Me.txt_fm_duty.TabIndex = 45
        Me.txt_fm_duty.Text = "Carrier Frequency"
        Me.txt_fm_duty.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'fm_duty_scroll
        '
        Me.fm_duty_scroll.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.fm_duty_scroll.Location = New System.Drawing.Point(68, 39)
        Me.fm_duty_scroll.Maximum = 109
        Me.fm_duty_scroll.Name = "fm_duty_scroll"
        Me.fm_duty_scroll.Size = New System.Drawing.Size(205, 16)
        Me.fm_duty_scroll.TabIndex = 44
        Me.fm_duty_scroll.Value = 50
        '
        'Label12
        '
        Me.Label12.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label12.Location = New System.Drawing.Point(5, 156)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(60, 13)
        Me.Label12.TabIndex = 53
        Me.Label12.Text = "Lag"
        Me.Label12.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'fm_waveform_combo
        '
        Me.fm_waveform_combo.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.fm_waveform_combo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.fm_waveform_combo.FormattingEnabled = True
        Me.fm_waveform_combo.Items.AddRange(New Object() {"SIN", "TRIANGLE", "SAWTOOTH"})
        Me.fm_waveform_combo.Location = New System.Drawing.Point(67, 121)
        Me.fm_waveform_combo.Name = "fm_waveform_combo"
        Me.fm_waveform_combo.Size = New System.Drawing.Size(279, 21)
        Me.fm_waveform_combo.TabIndex = 52
        '
        'txt_fm_env
        '
        Me.txt_fm_env.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txt_fm_env.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txt_fm_env.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Underline, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_fm_env.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.txt_fm_env.Location = New System.Drawing.Point(277, 203)
        Me.txt_fm_env.Name = "txt_fm_env"
        Me.txt_fm_env.Size = New System.Drawing.Size(71, 13)
        Me.txt_fm_env.TabIndex = 42
        Me.txt_fm_env.Text = "Carrier Frequency"
        Me.txt_fm_env.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'Label15
        '
        Me.Label15.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label15.Location = New System.Drawing.Point(4, 124)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(61, 13)
        Me.Label15.TabIndex = 51
        Me.Label15.Text = "Waveform"
        Me.Label15.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'fm_env_freq
        '
        Me.fm_env_freq.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.fm_env_freq.Location = New System.Drawing.Point(69, 203)
        Me.fm_env_freq.Name = "fm_env_freq"
        Me.fm_env_freq.Size = New System.Drawing.Size(205, 16)
        Me.fm_env_freq.TabIndex = 41
        '
        'Label16
        '
        Me.Label16.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label16.Location = New System.Drawing.Point(6, 203)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(60, 13)
        Me.Label16.TabIndex = 40
        Me.Label16.Text = "Frequency"
        Me.Label16.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'Label17
        '
        Me.Label17.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label17.Location = New System.Drawing.Point(4, 66)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(61, 13)
        Me.Label17.TabIndex = 43
        Me.Label17.Text = "F MIN"
        Me.Label17.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'Label18
        '
        Me.Label18.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label18.Location = New System.Drawing.Point(4, 93)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(61, 13)
        Me.Label18.TabIndex = 46
        Me.Label18.Text = "F MAX"
        Me.Label18.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'group_serial
        '
        Me.group_serial.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.group_serial.Controls.Add(Me.Button3)
        Me.group_serial.Controls.Add(Me.ch_serial)
        Me.group_serial.Controls.Add(Me.error_in_parameters)
        Me.group_serial.Controls.Add(Me.Label56)
        Me.group_serial.Controls.Add(Me.serial_data_text)
        Me.group_serial.Location = New System.Drawing.Point(299, 154)
        Me.group_serial.Name = "group_serial"
        Me.group_serial.Size = New System.Drawing.Size(350, 390)
        Me.group_serial.TabIndex = 71
        Me.group_serial.TabStop = False
        Me.group_serial.Text = "SERIAL Signal"
        '
        'Button3
        '
        Me.Button3.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Button3.Image = My.Resources.Resources.lifebuoy
        Me.Button3.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Button3.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Button3.Location = New System.Drawing.Point(257, 33)
        Me.Button3.Name = "Button3"
        Me.Button3.Size = New System.Drawing.Size(89, 24)
        Me.Button3.TabIndex = 66
        Me.Button3.Text = "Syntax help"
        Me.Button3.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Button3.UseVisualStyleBackColor = True
        '
        'ch_serial
        '
        Me.ch_serial.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ch_serial.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.ch_serial.Location = New System.Drawing.Point(308, 13)
        Me.ch_serial.Name = "ch_serial"
        Me.ch_serial.Size = New System.Drawing.Size(36, 18)
        Me.ch_serial.TabIndex = 65
        Me.ch_serial.Text = "CH 3"
        Me.ch_serial.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'error_in_parameters
        '
        Me.error_in_parameters.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.error_in_parameters.Image = CType(resources.GetObject("error_in_parameters.Image"), System.Drawing.Image)
        Me.error_in_parameters.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.error_in_parameters.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.error_in_parameters.Location = New System.Drawing.Point(161, 33)
        Me.error_in_parameters.Name = "error_in_parameters"
        Me.error_in_parameters.Size = New System.Drawing.Size(90, 24)
        Me.error_in_parameters.TabIndex = 64
        Me.error_in_parameters.Text = "Syntax error"
        Me.error_in_parameters.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.error_in_parameters.UseVisualStyleBackColor = True
        '
        'Label56
        '
        Me.Label56.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label56.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label56.Location = New System.Drawing.Point(11, 16)
        Me.Label56.Name = "Label56"
        Me.Label56.Size = New System.Drawing.Size(291, 18)
        Me.Label56.TabIndex = 64
        Me.Label56.Text = "Kbps"
        '
        'serial_data_text
        '
        Me.serial_data_text.AllowDrop = True
        Me.serial_data_text.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.serial_data_text.AutoCompleteCustomSource.AddRange(New String() {"BAUD=", "USTOP=", "UCHR=", "U0x", "B0x"})
        Me.serial_data_text.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.CustomSource
        Me.serial_data_text.BackColor = System.Drawing.Color.White
        Me.serial_data_text.Font = New System.Drawing.Font("Courier New", 8.25!)
        Me.serial_data_text.Location = New System.Drawing.Point(9, 64)
        Me.serial_data_text.MaxLength = 0
        Me.serial_data_text.Multiline = True
        Me.serial_data_text.Name = "serial_data_text"
        Me.serial_data_text.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.serial_data_text.Size = New System.Drawing.Size(336, 320)
        Me.serial_data_text.TabIndex = 59
        Me.serial_data_text.Text = "BAUD=9600" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "b1" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "UCHR=Hello world!"
        '
        'group_pwm
        '
        Me.group_pwm.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.group_pwm.Controls.Add(Me.ch_pwm)
        Me.group_pwm.Controls.Add(Me.Label2)
        Me.group_pwm.Controls.Add(Me.pwm_min_duty_txt)
        Me.group_pwm.Controls.Add(Me.pwm_duty_max)
        Me.group_pwm.Controls.Add(Me.pwm_max_duty_txt)
        Me.group_pwm.Controls.Add(Me.pwm_duty_min)
        Me.group_pwm.Controls.Add(Me.pwm_lag_txt)
        Me.group_pwm.Controls.Add(Me.pwm_lag)
        Me.group_pwm.Controls.Add(Me.Label6)
        Me.group_pwm.Controls.Add(Me.pwm_env_freq_txt)
        Me.group_pwm.Controls.Add(Me.pwm_envelope_freq)
        Me.group_pwm.Controls.Add(Me.lag_txt)
        Me.group_pwm.Controls.Add(Me.Label5)
        Me.group_pwm.Controls.Add(Me.wavefrom_combo)
        Me.group_pwm.Controls.Add(Me.pwm_carrier_txt)
        Me.group_pwm.Controls.Add(Me.Label57)
        Me.group_pwm.Controls.Add(Me.pwm_carrier_freq)
        Me.group_pwm.Controls.Add(Me.Label54)
        Me.group_pwm.Controls.Add(Me.Label60)
        Me.group_pwm.Controls.Add(Me.Label61)
        Me.group_pwm.Location = New System.Drawing.Point(7, 139)
        Me.group_pwm.Name = "group_pwm"
        Me.group_pwm.Size = New System.Drawing.Size(350, 275)
        Me.group_pwm.TabIndex = 66
        Me.group_pwm.TabStop = False
        Me.group_pwm.Text = "PWM Signal"
        '
        'ch_pwm
        '
        Me.ch_pwm.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ch_pwm.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.ch_pwm.Location = New System.Drawing.Point(308, 13)
        Me.ch_pwm.Name = "ch_pwm"
        Me.ch_pwm.Size = New System.Drawing.Size(36, 18)
        Me.ch_pwm.TabIndex = 67
        Me.ch_pwm.Text = "CH 3"
        Me.ch_pwm.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label2
        '
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label2.Location = New System.Drawing.Point(6, 16)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(95, 13)
        Me.Label2.TabIndex = 64
        Me.Label2.Text = "Carrier :"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'pwm_min_duty_txt
        '
        Me.pwm_min_duty_txt.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pwm_min_duty_txt.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.pwm_min_duty_txt.Location = New System.Drawing.Point(276, 133)
        Me.pwm_min_duty_txt.Name = "pwm_min_duty_txt"
        Me.pwm_min_duty_txt.Size = New System.Drawing.Size(71, 13)
        Me.pwm_min_duty_txt.TabIndex = 63
        Me.pwm_min_duty_txt.Text = "Carrier Frequency"
        Me.pwm_min_duty_txt.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'pwm_duty_max
        '
        Me.pwm_duty_max.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pwm_duty_max.Location = New System.Drawing.Point(69, 132)
        Me.pwm_duty_max.Maximum = 109
        Me.pwm_duty_max.Name = "pwm_duty_max"
        Me.pwm_duty_max.Size = New System.Drawing.Size(205, 16)
        Me.pwm_duty_max.TabIndex = 62
        Me.pwm_duty_max.Value = 100
        '
        'pwm_max_duty_txt
        '
        Me.pwm_max_duty_txt.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pwm_max_duty_txt.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.pwm_max_duty_txt.Location = New System.Drawing.Point(276, 107)
        Me.pwm_max_duty_txt.Name = "pwm_max_duty_txt"
        Me.pwm_max_duty_txt.Size = New System.Drawing.Size(71, 13)
        Me.pwm_max_duty_txt.TabIndex = 61
        Me.pwm_max_duty_txt.Text = "Carrier Frequency"
        Me.pwm_max_duty_txt.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'pwm_duty_min
        '
        Me.pwm_duty_min.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pwm_duty_min.Location = New System.Drawing.Point(69, 106)
        Me.pwm_duty_min.Maximum = 109
        Me.pwm_duty_min.Name = "pwm_duty_min"
        Me.pwm_duty_min.Size = New System.Drawing.Size(205, 16)
        Me.pwm_duty_min.TabIndex = 60
        '
        'pwm_lag_txt
        '
        Me.pwm_lag_txt.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pwm_lag_txt.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.pwm_lag_txt.Location = New System.Drawing.Point(273, 197)
        Me.pwm_lag_txt.Name = "pwm_lag_txt"
        Me.pwm_lag_txt.Size = New System.Drawing.Size(74, 13)
        Me.pwm_lag_txt.TabIndex = 59
        Me.pwm_lag_txt.Text = "Carrier Frequency"
        Me.pwm_lag_txt.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'pwm_lag
        '
        Me.pwm_lag.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pwm_lag.Location = New System.Drawing.Point(69, 194)
        Me.pwm_lag.Maximum = 369
        Me.pwm_lag.Name = "pwm_lag"
        Me.pwm_lag.Size = New System.Drawing.Size(205, 16)
        Me.pwm_lag.TabIndex = 58
        '
        'Label6
        '
        Me.Label6.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label6.Location = New System.Drawing.Point(6, 59)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(95, 13)
        Me.Label6.TabIndex = 57
        Me.Label6.Text = "Envelope :"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'pwm_env_freq_txt
        '
        Me.pwm_env_freq_txt.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pwm_env_freq_txt.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.pwm_env_freq_txt.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Underline, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.pwm_env_freq_txt.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.pwm_env_freq_txt.Location = New System.Drawing.Point(276, 81)
        Me.pwm_env_freq_txt.Name = "pwm_env_freq_txt"
        Me.pwm_env_freq_txt.Size = New System.Drawing.Size(71, 13)
        Me.pwm_env_freq_txt.TabIndex = 45
        Me.pwm_env_freq_txt.Text = "Carrier Frequency"
        Me.pwm_env_freq_txt.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'pwm_envelope_freq
        '
        Me.pwm_envelope_freq.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pwm_envelope_freq.Location = New System.Drawing.Point(69, 80)
        Me.pwm_envelope_freq.Name = "pwm_envelope_freq"
        Me.pwm_envelope_freq.Size = New System.Drawing.Size(205, 16)
        Me.pwm_envelope_freq.TabIndex = 44
        '
        'lag_txt
        '
        Me.lag_txt.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lag_txt.Location = New System.Drawing.Point(6, 197)
        Me.lag_txt.Name = "lag_txt"
        Me.lag_txt.Size = New System.Drawing.Size(60, 13)
        Me.lag_txt.TabIndex = 53
        Me.lag_txt.Text = "Lag"
        Me.lag_txt.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'Label5
        '
        Me.Label5.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label5.Location = New System.Drawing.Point(6, 81)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(60, 13)
        Me.Label5.TabIndex = 43
        Me.Label5.Text = "Frequency"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'wavefrom_combo
        '
        Me.wavefrom_combo.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.wavefrom_combo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.wavefrom_combo.FormattingEnabled = True
        Me.wavefrom_combo.Items.AddRange(New Object() {"SIN", "TRIANGLE", "SAWTOOTH"})
        Me.wavefrom_combo.Location = New System.Drawing.Point(68, 162)
        Me.wavefrom_combo.Name = "wavefrom_combo"
        Me.wavefrom_combo.Size = New System.Drawing.Size(279, 21)
        Me.wavefrom_combo.TabIndex = 52
        '
        'pwm_carrier_txt
        '
        Me.pwm_carrier_txt.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pwm_carrier_txt.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.pwm_carrier_txt.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Underline, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.pwm_carrier_txt.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.pwm_carrier_txt.Location = New System.Drawing.Point(277, 35)
        Me.pwm_carrier_txt.Name = "pwm_carrier_txt"
        Me.pwm_carrier_txt.Size = New System.Drawing.Size(71, 13)
        Me.pwm_carrier_txt.TabIndex = 42
        Me.pwm_carrier_txt.Text = "Carrier Frequency"
        Me.pwm_carrier_txt.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'Label57
        '
        Me.Label57.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label57.Location = New System.Drawing.Point(5, 165)
        Me.Label57.Name = "Label57"
        Me.Label57.Size = New System.Drawing.Size(61, 13)
        Me.Label57.TabIndex = 51
        Me.Label57.Text = "Waveform"
        Me.Label57.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'pwm_carrier_freq
        '
        Me.pwm_carrier_freq.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pwm_carrier_freq.Location = New System.Drawing.Point(69, 35)
        Me.pwm_carrier_freq.Name = "pwm_carrier_freq"
        Me.pwm_carrier_freq.Size = New System.Drawing.Size(205, 16)
        Me.pwm_carrier_freq.TabIndex = 41
        '
        'Label54
        '
        Me.Label54.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label54.Location = New System.Drawing.Point(6, 35)
        Me.Label54.Name = "Label54"
        Me.Label54.Size = New System.Drawing.Size(60, 13)
        Me.Label54.TabIndex = 40
        Me.Label54.Text = "Frequency"
        Me.Label54.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'Label60
        '
        Me.Label60.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label60.Location = New System.Drawing.Point(5, 107)
        Me.Label60.Name = "Label60"
        Me.Label60.Size = New System.Drawing.Size(61, 13)
        Me.Label60.TabIndex = 43
        Me.Label60.Text = "Duty MIN"
        Me.Label60.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'Label61
        '
        Me.Label61.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label61.Location = New System.Drawing.Point(5, 134)
        Me.Label61.Name = "Label61"
        Me.Label61.Size = New System.Drawing.Size(61, 13)
        Me.Label61.TabIndex = 46
        Me.Label61.Text = "Duty MAX"
        Me.Label61.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'Timer1
        '
        Me.Timer1.Enabled = True
        Me.Timer1.Interval = 250
        '
        'Form_sl2_gen
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(364, 522)
        Me.Controls.Add(Me.child_dock)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MinimizeBox = False
        Me.MinimumSize = New System.Drawing.Size(237, 560)
        Me.Name = "Form_sl2_gen"
        Me.Text = "Signal Builder Wizard"
        Me.child_dock.Panel1.ResumeLayout(False)
        Me.child_dock.Panel2.ResumeLayout(False)
        Me.child_dock.Panel2.PerformLayout()
        Me.child_dock.ResumeLayout(False)
        Me.group_simple.ResumeLayout(False)
        Me.gsn_list_context.ResumeLayout(False)
        Me.group_fm.ResumeLayout(False)
        Me.group_serial.ResumeLayout(False)
        Me.group_serial.PerformLayout()
        Me.group_pwm.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
End Class
