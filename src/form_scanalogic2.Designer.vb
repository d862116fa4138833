<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class form_scanalogic2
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(form_scanalogic2))
        Me.close_sc2_config_after_click = New System.Windows.Forms.CheckBox()
        Me.center_trig_pos = New System.Windows.Forms.CheckBox()
        Me.add_trig_marker = New System.Windows.Forms.CheckBox()
        Me.TabPage7 = New System.Windows.Forms.TabPage()
        Me.but_sampling_depth = New System.Windows.Forms.Button()
        Me.but_sampling_rate = New System.Windows.Forms.Button()
        Me.Label52 = New System.Windows.Forms.Label()
        Me.after_trigger_delay = New System.Windows.Forms.TextBox()
        Me.Label21 = New System.Windows.Forms.Label()
        Me.resolutions = New System.Windows.Forms.Label()
        Me.Label48 = New System.Windows.Forms.Label()
        Me.sampling_time = New System.Windows.Forms.Label()
        Me.Label27 = New System.Windows.Forms.Label()
        Me.data_direction_combo = New System.Windows.Forms.ComboBox()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.trigger_channel_combo = New System.Windows.Forms.ComboBox()
        Me.trigger_type = New System.Windows.Forms.ComboBox()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.sampling_rate_combo = New System.Windows.Forms.ComboBox()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.sampling_depth = New System.Windows.Forms.ComboBox()
        Me.trigger_position = New System.Windows.Forms.TrackBar()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.TabPage8 = New System.Windows.Forms.TabPage()
        Me.Group_autorefresh = New System.Windows.Forms.GroupBox()
        Me.combo_refresh_delay = New System.Windows.Forms.ComboBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.activate_autorefresh = New System.Windows.Forms.CheckBox()
        Me.TabControl3 = New System.Windows.Forms.TabControl()
        Me.TabPage1 = New System.Windows.Forms.TabPage()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.Label_device_fwv = New System.Windows.Forms.Label()
        Me.date_mani = New System.Windows.Forms.Label()
        Me.serial_n = New System.Windows.Forms.TextBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.child_dock = New System.Windows.Forms.SplitContainer()
        Me.but_close = New System.Windows.Forms.Button()
        Me.label_top = New System.Windows.Forms.Label()
        Me.but_undock = New System.Windows.Forms.Button()
        Me.Button10 = New System.Windows.Forms.Button()
        Me.Button5 = New System.Windows.Forms.Button()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.TabPage7.SuspendLayout()
        CType(Me.trigger_position, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPage8.SuspendLayout()
        Me.Group_autorefresh.SuspendLayout()
        Me.TabControl3.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox1.SuspendLayout()
        Me.child_dock.Panel1.SuspendLayout()
        Me.child_dock.Panel2.SuspendLayout()
        Me.child_dock.SuspendLayout()
        Me.SuspendLayout()
        '
        'close_sc2_config_after_click
        '
        Me.close_sc2_config_after_click.AutoSize = True
        Me.close_sc2_config_after_click.ForeColor = System.Drawing.Color.Black
        Me.close_sc2_config_after_click.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.close_sc2_config_after_click.Location = New System.Drawing.Point(9, 335)
        Me.close_sc2_config_after_click.Name = "close_sc2_config_after_click"
        Me.close_sc2_config_after_click.Size = New System.Drawing.Size(206, 17)
        Me.close_sc2_config_after_click.TabIndex = 56
        Me.close_sc2_config_after_click.Text = "Close this dialog when Start is pressed"
        Me.close_sc2_config_after_click.UseVisualStyleBackColor = True
        '
        'center_trig_pos
        '
        Me.center_trig_pos.AutoSize = True
        Me.center_trig_pos.ForeColor = System.Drawing.Color.Black
        Me.center_trig_pos.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.center_trig_pos.Location = New System.Drawing.Point(9, 312)
        Me.center_trig_pos.Name = "center_trig_pos"
        Me.center_trig_pos.Size = New System.Drawing.Size(167, 17)
        Me.center_trig_pos.TabIndex = 54
        Me.center_trig_pos.Text = "Auto-center on trigger position"
        Me.center_trig_pos.UseVisualStyleBackColor = True
        '
        'add_trig_marker
        '
        Me.add_trig_marker.AutoSize = True
        Me.add_trig_marker.ForeColor = System.Drawing.Color.Black
        Me.add_trig_marker.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.add_trig_marker.Location = New System.Drawing.Point(9, 289)
        Me.add_trig_marker.Name = "add_trig_marker"
        Me.add_trig_marker.Size = New System.Drawing.Size(163, 17)
        Me.add_trig_marker.TabIndex = 53
        Me.add_trig_marker.Text = "Add marker at trigger position"
        Me.add_trig_marker.UseVisualStyleBackColor = True
        '
        'TabPage7
        '
        Me.TabPage7.BackColor = System.Drawing.Color.White
        Me.TabPage7.Controls.Add(Me.but_sampling_depth)
        Me.TabPage7.Controls.Add(Me.but_sampling_rate)
        Me.TabPage7.Controls.Add(Me.Label52)
        Me.TabPage7.Controls.Add(Me.after_trigger_delay)
        Me.TabPage7.Controls.Add(Me.close_sc2_config_after_click)
        Me.TabPage7.Controls.Add(Me.Label21)
        Me.TabPage7.Controls.Add(Me.add_trig_marker)
        Me.TabPage7.Controls.Add(Me.center_trig_pos)
        Me.TabPage7.Controls.Add(Me.resolutions)
        Me.TabPage7.Controls.Add(Me.Label48)
        Me.TabPage7.Controls.Add(Me.sampling_time)
        Me.TabPage7.Controls.Add(Me.Label27)
        Me.TabPage7.Controls.Add(Me.data_direction_combo)
        Me.TabPage7.Controls.Add(Me.Label17)
        Me.TabPage7.Controls.Add(Me.Label16)
        Me.TabPage7.Controls.Add(Me.trigger_channel_combo)
        Me.TabPage7.Controls.Add(Me.trigger_type)
        Me.TabPage7.Controls.Add(Me.Label18)
        Me.TabPage7.Controls.Add(Me.sampling_rate_combo)
        Me.TabPage7.Controls.Add(Me.Label19)
        Me.TabPage7.Controls.Add(Me.sampling_depth)
        Me.TabPage7.Controls.Add(Me.trigger_position)
        Me.TabPage7.Controls.Add(Me.Label20)
        Me.TabPage7.ForeColor = System.Drawing.SystemColors.ControlText
        Me.TabPage7.Location = New System.Drawing.Point(4, 22)
        Me.TabPage7.Name = "TabPage7"
        Me.TabPage7.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage7.Size = New System.Drawing.Size(313, 358)
        Me.TabPage7.TabIndex = 0
        Me.TabPage7.Text = "Configuration"
        Me.TabPage7.UseVisualStyleBackColor = True
        '
        'but_sampling_depth
        '
        Me.but_sampling_depth.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.but_sampling_depth.Location = New System.Drawing.Point(128, 124)
        Me.but_sampling_depth.Name = "but_sampling_depth"
        Me.but_sampling_depth.Size = New System.Drawing.Size(209, 21)
        Me.but_sampling_depth.TabIndex = 58
        Me.but_sampling_depth.Text = "Button3"
        Me.but_sampling_depth.UseVisualStyleBackColor = True
        Me.but_sampling_depth.Visible = False
        '
        'but_sampling_rate
        '
        Me.but_sampling_rate.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.but_sampling_rate.Location = New System.Drawing.Point(150, 99)
        Me.but_sampling_rate.Name = "but_sampling_rate"
        Me.but_sampling_rate.Size = New System.Drawing.Size(209, 21)
        Me.but_sampling_rate.TabIndex = 57
        Me.but_sampling_rate.Text = "Button2"
        Me.but_sampling_rate.UseVisualStyleBackColor = True
        Me.but_sampling_rate.Visible = False
        '
        'Label52
        '
        Me.Label52.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label52.ForeColor = System.Drawing.Color.Black
        Me.Label52.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label52.Location = New System.Drawing.Point(271, 261)
        Me.Label52.Name = "Label52"
        Me.Label52.Size = New System.Drawing.Size(36, 16)
        Me.Label52.TabIndex = 52
        Me.Label52.Text = "ms"
        Me.Label52.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'after_trigger_delay
        '
        Me.after_trigger_delay.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.after_trigger_delay.Enabled = False
        Me.after_trigger_delay.ForeColor = System.Drawing.Color.Black
        Me.after_trigger_delay.Location = New System.Drawing.Point(104, 259)
        Me.after_trigger_delay.Name = "after_trigger_delay"
        Me.after_trigger_delay.Size = New System.Drawing.Size(164, 20)
        Me.after_trigger_delay.TabIndex = 51
        Me.after_trigger_delay.Text = "0"
        '
        'Label21
        '
        Me.Label21.ForeColor = System.Drawing.Color.Black
        Me.Label21.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label21.Location = New System.Drawing.Point(6, 261)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(92, 16)
        Me.Label21.TabIndex = 50
        Me.Label21.Text = "After trigger delay"
        Me.Label21.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'resolutions
        '
        Me.resolutions.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.resolutions.ForeColor = System.Drawing.Color.Black
        Me.resolutions.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.resolutions.Location = New System.Drawing.Point(96, 184)
        Me.resolutions.Name = "resolutions"
        Me.resolutions.Size = New System.Drawing.Size(208, 16)
        Me.resolutions.TabIndex = 49
        Me.resolutions.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'Label48
        '
        Me.Label48.ForeColor = System.Drawing.Color.Black
        Me.Label48.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label48.Location = New System.Drawing.Point(3, 184)
        Me.Label48.Name = "Label48"
        Me.Label48.Size = New System.Drawing.Size(87, 16)
        Me.Label48.TabIndex = 48
        Me.Label48.Text = "Resolutions"
        Me.Label48.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'sampling_time
        '
        Me.sampling_time.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.sampling_time.ForeColor = System.Drawing.Color.Black
        Me.sampling_time.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.sampling_time.Location = New System.Drawing.Point(96, 157)
        Me.sampling_time.Name = "sampling_time"
        Me.sampling_time.Size = New System.Drawing.Size(208, 16)
        Me.sampling_time.TabIndex = 46
        Me.sampling_time.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'Label27
        '
        Me.Label27.ForeColor = System.Drawing.Color.Black
        Me.Label27.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label27.Location = New System.Drawing.Point(3, 157)
        Me.Label27.Name = "Label27"
        Me.Label27.Size = New System.Drawing.Size(87, 16)
        Me.Label27.TabIndex = 45
        Me.Label27.Text = "Total length"
        Me.Label27.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'data_direction_combo
        '
        Me.data_direction_combo.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.data_direction_combo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.data_direction_combo.FormattingEnabled = True
        Me.data_direction_combo.Items.AddRange(New Object() {"Capture Mode (ALL INPUT)", "Playback Mode (ALL OUTPUT)", "Mixed (1,2 OUT / 3,4 IN)", "Mixed (1,2 IN / 3,4 OUT)"})
        Me.data_direction_combo.Location = New System.Drawing.Point(6, 6)
        Me.data_direction_combo.Name = "data_direction_combo"
        Me.data_direction_combo.Size = New System.Drawing.Size(298, 21)
        Me.data_direction_combo.TabIndex = 0
        '
        'Label17
        '
        Me.Label17.ForeColor = System.Drawing.Color.Black
        Me.Label17.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label17.Location = New System.Drawing.Point(3, 38)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(87, 16)
        Me.Label17.TabIndex = 31
        Me.Label17.Text = "Trigger Type"
        Me.Label17.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label16
        '
        Me.Label16.ForeColor = System.Drawing.Color.Black
        Me.Label16.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label16.Location = New System.Drawing.Point(6, 68)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(87, 16)
        Me.Label16.TabIndex = 28
        Me.Label16.Text = "Trigger Channel"
        Me.Label16.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'trigger_channel_combo
        '
        Me.trigger_channel_combo.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.trigger_channel_combo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.trigger_channel_combo.FormattingEnabled = True
        Me.trigger_channel_combo.Items.AddRange(New Object() {"ALL", "CH 1", "CH 2", "CH 3", "CH 4"})
        Me.trigger_channel_combo.Location = New System.Drawing.Point(95, 67)
        Me.trigger_channel_combo.Name = "trigger_channel_combo"
        Me.trigger_channel_combo.Size = New System.Drawing.Size(209, 21)
        Me.trigger_channel_combo.TabIndex = 29
        '
        'trigger_type
        '
        Me.trigger_type.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.trigger_type.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.trigger_type.FormattingEnabled = True
        Me.trigger_type.Items.AddRange(New Object() {"Falling Edge", "Rising Edge", "Logic Change", "At start (No Trig.)"})
        Me.trigger_type.Location = New System.Drawing.Point(96, 37)
        Me.trigger_type.Name = "trigger_type"
        Me.trigger_type.Size = New System.Drawing.Size(208, 21)
        Me.trigger_type.TabIndex = 30
        '
        'Label18
        '
        Me.Label18.ForeColor = System.Drawing.Color.Black
        Me.Label18.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label18.Location = New System.Drawing.Point(3, 99)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(87, 16)
        Me.Label18.TabIndex = 32
        Me.Label18.Text = "Sampling Rate"
        Me.Label18.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'sampling_rate_combo
        '
        Me.sampling_rate_combo.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.sampling_rate_combo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.sampling_rate_combo.FormattingEnabled = True
        Me.sampling_rate_combo.Items.AddRange(New Object() {"20 MHz", "10 MHz", "5 MHz", "2.5 MHz", "1 MHz", "500 KHz", "250 KHz", "100 KHz", "50 KHz", "10 KHz", "1.25 KHz"})
        Me.sampling_rate_combo.Location = New System.Drawing.Point(96, 98)
        Me.sampling_rate_combo.Name = "sampling_rate_combo"
        Me.sampling_rate_combo.Size = New System.Drawing.Size(208, 21)
        Me.sampling_rate_combo.TabIndex = 33
        '
        'Label19
        '
        Me.Label19.ForeColor = System.Drawing.Color.Black
        Me.Label19.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label19.Location = New System.Drawing.Point(3, 126)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(87, 16)
        Me.Label19.TabIndex = 34
        Me.Label19.Text = "N. of Samples"
        Me.Label19.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'sampling_depth
        '
        Me.sampling_depth.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.sampling_depth.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.sampling_depth.FormattingEnabled = True
        Me.sampling_depth.Items.AddRange(New Object() {"ALL", "CH 1", "CH 2", "CH 3", "CH 4"})
        Me.sampling_depth.Location = New System.Drawing.Point(96, 125)
        Me.sampling_depth.Name = "sampling_depth"
        Me.sampling_depth.Size = New System.Drawing.Size(208, 21)
        Me.sampling_depth.TabIndex = 35
        '
        'trigger_position
        '
        Me.trigger_position.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.trigger_position.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.trigger_position.Location = New System.Drawing.Point(96, 208)
        Me.trigger_position.Name = "trigger_position"
        Me.trigger_position.Size = New System.Drawing.Size(208, 45)
        Me.trigger_position.TabIndex = 36
        '
        'Label20
        '
        Me.Label20.ForeColor = System.Drawing.Color.Black
        Me.Label20.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label20.Location = New System.Drawing.Point(6, 212)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(92, 16)
        Me.Label20.TabIndex = 37
        Me.Label20.Text = "Trigger position"
        Me.Label20.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'TabPage8
        '
        Me.TabPage8.BackColor = System.Drawing.Color.White
        Me.TabPage8.Controls.Add(Me.Group_autorefresh)
        Me.TabPage8.Controls.Add(Me.activate_autorefresh)
        Me.TabPage8.ForeColor = System.Drawing.Color.Black
        Me.TabPage8.Location = New System.Drawing.Point(4, 22)
        Me.TabPage8.Name = "TabPage8"
        Me.TabPage8.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage8.Size = New System.Drawing.Size(313, 358)
        Me.TabPage8.TabIndex = 1
        Me.TabPage8.Text = "Auto-refresh"
        Me.TabPage8.UseVisualStyleBackColor = True
        '
        'Group_autorefresh
        '
        Me.Group_autorefresh.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Group_autorefresh.Controls.Add(Me.combo_refresh_delay)
        Me.Group_autorefresh.Controls.Add(Me.Label3)
        Me.Group_autorefresh.Controls.Add(Me.Label2)
        Me.Group_autorefresh.Controls.Add(Me.Label1)
        Me.Group_autorefresh.Location = New System.Drawing.Point(6, 29)
        Me.Group_autorefresh.Name = "Group_autorefresh"
        Me.Group_autorefresh.Size = New System.Drawing.Size(301, 323)
        Me.Group_autorefresh.TabIndex = 55
        Me.Group_autorefresh.TabStop = False
        '
        'combo_refresh_delay
        '
        Me.combo_refresh_delay.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.combo_refresh_delay.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.combo_refresh_delay.FormattingEnabled = True
        Me.combo_refresh_delay.Items.AddRange(New Object() {"100", "200", "500", "1000", "5000"})
        Me.combo_refresh_delay.Location = New System.Drawing.Point(38, 50)
        Me.combo_refresh_delay.Name = "combo_refresh_delay"
        Me.combo_refresh_delay.Size = New System.Drawing.Size(161, 21)
        Me.combo_refresh_delay.TabIndex = 58
        '
        'Label3
        '
        Me.Label3.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label3.Location = New System.Drawing.Point(6, 16)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(289, 31)
        Me.Label3.TabIndex = 53
        Me.Label3.Text = "Auto-refresh: a new data capture will be initiated periodically."
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label2
        '
        Me.Label2.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label2.Location = New System.Drawing.Point(205, 52)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(88, 15)
        Me.Label2.TabIndex = 1
        Me.Label2.Text = "ms before refresh"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(4, 48)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(35, 22)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Wait"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'activate_autorefresh
        '
        Me.activate_autorefresh.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.activate_autorefresh.ForeColor = System.Drawing.Color.Black
        Me.activate_autorefresh.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.activate_autorefresh.Location = New System.Drawing.Point(6, 6)
        Me.activate_autorefresh.Name = "activate_autorefresh"
        Me.activate_autorefresh.Size = New System.Drawing.Size(301, 17)
        Me.activate_autorefresh.TabIndex = 54
        Me.activate_autorefresh.Text = "Activate auto-refresh mode"
        Me.activate_autorefresh.UseVisualStyleBackColor = True
        '
        'TabControl3
        '
        Me.TabControl3.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TabControl3.Controls.Add(Me.TabPage7)
        Me.TabControl3.Controls.Add(Me.TabPage8)
        Me.TabControl3.Controls.Add(Me.TabPage1)
        Me.TabControl3.Location = New System.Drawing.Point(3, 4)
        Me.TabControl3.Multiline = True
        Me.TabControl3.Name = "TabControl3"
        Me.TabControl3.SelectedIndex = 0
        Me.TabControl3.Size = New System.Drawing.Size(321, 384)
        Me.TabControl3.TabIndex = 55
        '
        'TabPage1
        '
        Me.TabPage1.Controls.Add(Me.GroupBox2)
        Me.TabPage1.Controls.Add(Me.Label4)
        Me.TabPage1.Controls.Add(Me.GroupBox1)
        Me.TabPage1.Location = New System.Drawing.Point(4, 22)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Size = New System.Drawing.Size(313, 358)
        Me.TabPage1.TabIndex = 2
        Me.TabPage1.Text = "Device"
        Me.TabPage1.UseVisualStyleBackColor = True
        '
        'GroupBox2
        '
        Me.GroupBox2.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox2.Controls.Add(Me.PictureBox1)
        Me.GroupBox2.Location = New System.Drawing.Point(7, 189)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(301, 151)
        Me.GroupBox2.TabIndex = 58
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Probes legend"
        '
        'PictureBox1
        '
        Me.PictureBox1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PictureBox1.Image = My.Resources.Resources.probes_connection
        Me.PictureBox1.Location = New System.Drawing.Point(3, 16)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(295, 132)
        Me.PictureBox1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.PictureBox1.TabIndex = 0
        Me.PictureBox1.TabStop = False
        '
        'Label4
        '
        Me.Label4.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label4.Location = New System.Drawing.Point(6, 9)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(304, 20)
        Me.Label4.TabIndex = 57
        Me.Label4.Text = "Connected device information:"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'GroupBox1
        '
        Me.GroupBox1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox1.Controls.Add(Me.Button1)
        Me.GroupBox1.Controls.Add(Me.Label_device_fwv)
        Me.GroupBox1.Controls.Add(Me.date_mani)
        Me.GroupBox1.Controls.Add(Me.serial_n)
        Me.GroupBox1.Controls.Add(Me.Label6)
        Me.GroupBox1.Location = New System.Drawing.Point(7, 32)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(301, 151)
        Me.GroupBox1.TabIndex = 56
        Me.GroupBox1.TabStop = False
        '
        'Button1
        '
        Me.Button1.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.Button1.ImageAlign = System.Drawing.ContentAlignment.TopLeft
        Me.Button1.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Button1.Location = New System.Drawing.Point(109, 120)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(69, 21)
        Me.Button1.TabIndex = 58
        Me.Button1.Text = "Refresh"
        Me.Button1.UseVisualStyleBackColor = True
        '
        'Label_device_fwv
        '
        Me.Label_device_fwv.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label_device_fwv.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label_device_fwv.Location = New System.Drawing.Point(6, 94)
        Me.Label_device_fwv.Name = "Label_device_fwv"
        Me.Label_device_fwv.Size = New System.Drawing.Size(285, 23)
        Me.Label_device_fwv.TabIndex = 61
        Me.Label_device_fwv.Text = "Device FW version:"
        '
        'date_mani
        '
        Me.date_mani.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.date_mani.Location = New System.Drawing.Point(6, 50)
        Me.date_mani.Name = "date_mani"
        Me.date_mani.Size = New System.Drawing.Size(285, 30)
        Me.date_mani.TabIndex = 60
        Me.date_mani.Text = "Production date:"
        Me.date_mani.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'serial_n
        '
        Me.serial_n.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.serial_n.Location = New System.Drawing.Point(61, 18)
        Me.serial_n.Name = "serial_n"
        Me.serial_n.ReadOnly = True
        Me.serial_n.Size = New System.Drawing.Size(230, 20)
        Me.serial_n.TabIndex = 59
        '
        'Label6
        '
        Me.Label6.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label6.Location = New System.Drawing.Point(6, 16)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(172, 22)
        Me.Label6.TabIndex = 58
        Me.Label6.Text = "Serial N."
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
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
        Me.child_dock.Panel2.Controls.Add(Me.TabControl3)
        Me.child_dock.Panel2.Controls.Add(Me.Button10)
        Me.child_dock.Panel2.Controls.Add(Me.Button5)
        Me.child_dock.Size = New System.Drawing.Size(327, 458)
        Me.child_dock.SplitterDistance = 25
        Me.child_dock.TabIndex = 57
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
        Me.but_close.Location = New System.Drawing.Point(304, 0)
        Me.but_close.Name = "but_close"
        Me.but_close.Size = New System.Drawing.Size(23, 23)
        Me.but_close.TabIndex = 68
        Me.but_close.UseVisualStyleBackColor = False
        '
        'label_top
        '
        Me.label_top.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.label_top.BackColor = System.Drawing.SystemColors.GradientInactiveCaption
        Me.label_top.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.label_top.Image = My.Resources.Resources.cog
        Me.label_top.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.label_top.Location = New System.Drawing.Point(3, 1)
        Me.label_top.Name = "label_top"
        Me.label_top.Size = New System.Drawing.Size(272, 22)
        Me.label_top.TabIndex = 67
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
        Me.but_undock.Location = New System.Drawing.Point(280, 0)
        Me.but_undock.Name = "but_undock"
        Me.but_undock.Size = New System.Drawing.Size(23, 23)
        Me.but_undock.TabIndex = 66
        Me.but_undock.UseVisualStyleBackColor = False
        '
        'Button10
        '
        Me.Button10.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.Button10.Image = CType(resources.GetObject("Button10.Image"), System.Drawing.Image)
        Me.Button10.ImageAlign = System.Drawing.ContentAlignment.TopLeft
        Me.Button10.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Button10.Location = New System.Drawing.Point(77, 394)
        Me.Button10.Name = "Button10"
        Me.Button10.Size = New System.Drawing.Size(62, 26)
        Me.Button10.TabIndex = 52
        Me.Button10.Text = "Stop"
        Me.Button10.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Button10.UseVisualStyleBackColor = True
        '
        'Button5
        '
        Me.Button5.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.Button5.Image = CType(resources.GetObject("Button5.Image"), System.Drawing.Image)
        Me.Button5.ImageAlign = System.Drawing.ContentAlignment.TopLeft
        Me.Button5.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Button5.Location = New System.Drawing.Point(183, 394)
        Me.Button5.Name = "Button5"
        Me.Button5.Size = New System.Drawing.Size(69, 26)
        Me.Button5.TabIndex = 51
        Me.Button5.Text = "Start"
        Me.Button5.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Button5.UseVisualStyleBackColor = True
        '
        'form_scanalogic2
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(327, 458)
        Me.Controls.Add(Me.child_dock)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.SizableToolWindow
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MinimizeBox = False
        Me.MinimumSize = New System.Drawing.Size(220, 492)
        Me.Name = "form_scanalogic2"
        Me.Text = "Scanalogic-2"
        Me.TabPage7.ResumeLayout(False)
        Me.TabPage7.PerformLayout()
        CType(Me.trigger_position, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPage8.ResumeLayout(False)
        Me.Group_autorefresh.ResumeLayout(False)
        Me.TabControl3.ResumeLayout(False)
        Me.TabPage1.ResumeLayout(False)
        Me.GroupBox2.ResumeLayout(False)
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.child_dock.Panel1.ResumeLayout(False)
        Me.child_dock.Panel2.ResumeLayout(False)
        Me.child_dock.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents close_sc2_config_after_click As System.Windows.Forms.CheckBox
    Friend WithEvents Button5 As System.Windows.Forms.Button
    Friend WithEvents Button10 As System.Windows.Forms.Button
    Friend WithEvents center_trig_pos As System.Windows.Forms.CheckBox
    Friend WithEvents add_trig_marker As System.Windows.Forms.CheckBox
    Friend WithEvents TabPage7 As System.Windows.Forms.TabPage
    Friend WithEvents Label52 As System.Windows.Forms.Label
    Friend WithEvents after_trigger_delay As System.Windows.Forms.TextBox
    Friend WithEvents Label21 As System.Windows.Forms.Label
    Friend WithEvents resolutions As System.Windows.Forms.Label
    Friend WithEvents Label48 As System.Windows.Forms.Label
    Friend WithEvents sampling_time As System.Windows.Forms.Label
    Friend WithEvents Label27 As System.Windows.Forms.Label
    Friend WithEvents data_direction_combo As System.Windows.Forms.ComboBox
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents trigger_channel_combo As System.Windows.Forms.ComboBox
    Friend WithEvents trigger_type As System.Windows.Forms.ComboBox
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents sampling_rate_combo As System.Windows.Forms.ComboBox
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents sampling_depth As System.Windows.Forms.ComboBox
    Friend WithEvents trigger_position As System.Windows.Forms.TrackBar
    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents TabPage8 As System.Windows.Forms.TabPage
    Friend WithEvents TabControl3 As System.Windows.Forms.TabControl
    Friend WithEvents child_dock As System.Windows.Forms.SplitContainer
    Friend WithEvents label_top As System.Windows.Forms.Label
    Friend WithEvents but_undock As System.Windows.Forms.Button
    Friend WithEvents Group_autorefresh As System.Windows.Forms.GroupBox
    Friend WithEvents activate_autorefresh As System.Windows.Forms.CheckBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents combo_refresh_delay As System.Windows.Forms.ComboBox
    Friend WithEvents TabPage1 As System.Windows.Forms.TabPage
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents date_mani As System.Windows.Forms.Label
    Friend WithEvents serial_n As System.Windows.Forms.TextBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label_device_fwv As System.Windows.Forms.Label
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents but_close As System.Windows.Forms.Button
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents but_sampling_depth As System.Windows.Forms.Button
    Friend WithEvents but_sampling_rate As System.Windows.Forms.Button
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
End Class
