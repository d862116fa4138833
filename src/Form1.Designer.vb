Partial Class Form1
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Form1))
        Me.ContextMenuStrip2 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.GoToMarkerToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.MoveMarkerToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem
        Me.DeleteMarkerToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem
        Me.DeleteAllMarkersToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.MenuStrip1 = New System.Windows.Forms.MenuStrip
        Me.FileToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.StartNewToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator
        Me.LoadDataStreamToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.LoadRecentSequencesToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.Rc1ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.Rc2ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.Rc3ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.Rc4ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.Rc5ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.SaveDataStreamToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.SaveWorkspaveAsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator
        Me.SaveCurrentViewAsJPGToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ExportWaveformsAsCvsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator13 = New System.Windows.Forms.ToolStripSeparator
        Me.SampleWorkspacesToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.SCANALOGIC2ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.TestToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.I2CBusExampleToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.WireBusExampleToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.SPIBusExampleToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.LINBusExampleToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem
        Me.UARTExampleToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem
        Me.ManchesterCodeExampleToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator
        Me.ExitToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ViewToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.CustomizeColorsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ShowVerticalGridToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ShowHorisontalGridToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ShowComparedWavefromToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.FitWaveformToScreenToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ConfigurationToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.SamplingOptionsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator5 = New System.Windows.Forms.ToolStripSeparator
        Me.StartCaptureToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.auto_ref_menu = New System.Windows.Forms.ToolStripMenuItem
        Me.AbortCaptureToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.HelpToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.OnlineHelpToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.LisenceAgreementToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.AboutToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator4 = New System.Windows.Forms.ToolStripSeparator
        Me.AssociateSCLFilesWithSCANALOGIC2ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.SetLanguageToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.EnglishDefaultToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.FrenchToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.CheckForUpdatesToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.SmartBugReportToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.RestoreDefaultConfigurationToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ShowScanalogic2ProbesLegendToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog
        Me.SaveFileDialog1 = New System.Windows.Forms.SaveFileDialog
        Me.t_gfx = New System.Windows.Forms.Timer(Me.components)
        Me.ColorDialog1 = New System.Windows.Forms.ColorDialog
        Me.marker_menu = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.MoveMarkerToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.DeleteMarkerToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItem7 = New System.Windows.Forms.ToolStripMenuItem
        Me.HelpProvider1 = New System.Windows.Forms.HelpProvider
        Me.waveform_menu = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.ToolStripMenuItem4 = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItem5 = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator15 = New System.Windows.Forms.ToolStripSeparator
        Me.RunDataGeneratorForThisChannelToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator16 = New System.Windows.Forms.ToolStripSeparator
        Me.CopyEntireChannelToClipboardToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.PasteEntireChannelFromClipboardToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.PasteDataBlockFromClipboardToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.time_measure_menu = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.MoveTimeMeasureToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.CopyTimeMeasureInfoToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItem3 = New System.Windows.Forms.ToolStripMenuItem
        Me.EditToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.MakeBlockHIGHToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.MakeBlockLOWToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.InvertDataToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.AddChangeCommentToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator17 = New System.Windows.Forms.ToolStripSeparator
        Me.ExportTimeBlockAsCSVToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.GenerateEquivalentSourceCodeToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.AVRGCCSourceToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.BascomAVRSourceToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ExportTimeBlockAsImageToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.OnlyThisChannelToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.AllChannelsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.AllVisibleChannelswithTimeInformationToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator18 = New System.Windows.Forms.ToolStripSeparator
        Me.CopyBockToClipboardToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.PasteBlockFromClipboardToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.bytewatch_context = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.ToolStripMenuItem9 = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItem10 = New System.Windows.Forms.ToolStripMenuItem
        Me.hint_box = New System.Windows.Forms.GroupBox
        Me.gen_help_picture = New System.Windows.Forms.PictureBox
        Me.CheckBox2 = New System.Windows.Forms.CheckBox
        Me.CheckBox3 = New System.Windows.Forms.CheckBox
        Me.CheckBox4 = New System.Windows.Forms.CheckBox
        Me.CheckBox5 = New System.Windows.Forms.CheckBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label9 = New System.Windows.Forms.Label
        Me.Panel2 = New System.Windows.Forms.Panel
        Me.Button25 = New System.Windows.Forms.Button
        Me.Button26 = New System.Windows.Forms.Button
        Me.Button27 = New System.Windows.Forms.Button
        Me.Button28 = New System.Windows.Forms.Button
        Me.Label10 = New System.Windows.Forms.Label
        Me.TextBox1 = New System.Windows.Forms.TextBox
        Me.Label26 = New System.Windows.Forms.Label
        Me.Label64 = New System.Windows.Forms.Label
        Me.CheckBox1 = New System.Windows.Forms.CheckBox
        Me.Label68 = New System.Windows.Forms.Label
        Me.CheckBox6 = New System.Windows.Forms.CheckBox
        Me.ComboBox4 = New System.Windows.Forms.ComboBox
        Me.Label74 = New System.Windows.Forms.Label
        Me.Label75 = New System.Windows.Forms.Label
        Me.ComboBox5 = New System.Windows.Forms.ComboBox
        Me.ComboBox6 = New System.Windows.Forms.ComboBox
        Me.Label76 = New System.Windows.Forms.Label
        Me.ComboBox7 = New System.Windows.Forms.ComboBox
        Me.Label77 = New System.Windows.Forms.Label
        Me.ComboBox8 = New System.Windows.Forms.ComboBox
        Me.TrackBar1 = New System.Windows.Forms.TrackBar
        Me.Label78 = New System.Windows.Forms.Label
        Me.ToolStrip1 = New System.Windows.Forms.ToolStrip
        Me.ToolStripButton13 = New System.Windows.Forms.ToolStripButton
        Me.ToolStripButton2 = New System.Windows.Forms.ToolStripButton
        Me.ts_save = New System.Windows.Forms.ToolStripButton
        Me.ToolStripButton5 = New System.Windows.Forms.ToolStripButton
        Me.ToolStripSeparator6 = New System.Windows.Forms.ToolStripSeparator
        Me.ts_config = New System.Windows.Forms.ToolStripButton
        Me.tsbutton_show_decoder_main = New System.Windows.Forms.ToolStripButton
        Me.ts_show_gen = New System.Windows.Forms.ToolStripButton
        Me.ToolStripSeparator22 = New System.Windows.Forms.ToolStripSeparator
        Me.start_top_button = New System.Windows.Forms.ToolStripSplitButton
        Me.autorefresh_top_button = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripButton8 = New System.Windows.Forms.ToolStripButton
        Me.ToolStripSeparator8 = New System.Windows.Forms.ToolStripSeparator
        Me.ToolStripButton6 = New System.Windows.Forms.ToolStripButton
        Me.ToolStripButton1 = New System.Windows.Forms.ToolStripButton
        Me.ToolStripButton11 = New System.Windows.Forms.ToolStripButton
        Me.ToolStripSeparator23 = New System.Windows.Forms.ToolStripSeparator
        Me.ToolStripButton9 = New System.Windows.Forms.ToolStripButton
        Me.ToolStripButton10 = New System.Windows.Forms.ToolStripButton
        Me.ToolStripSplitButton4 = New System.Windows.Forms.ToolStripSplitButton
        Me.StandardColoursToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.PrinterFriendlyColoursToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.CustomColours1ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.CustomColours2ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSplitButton6 = New System.Windows.Forms.ToolStripSplitButton
        Me.ch_sel_1 = New System.Windows.Forms.ToolStripMenuItem
        Me.ch_sel_2 = New System.Windows.Forms.ToolStripMenuItem
        Me.ch_sel_3 = New System.Windows.Forms.ToolStripMenuItem
        Me.ch_sel_4 = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator11 = New System.Windows.Forms.ToolStripSeparator
        Me.ts_fft = New System.Windows.Forms.ToolStripButton
        Me.ToolStripSeparator14 = New System.Windows.Forms.ToolStripSeparator
        Me.ts_open_compare = New System.Windows.Forms.ToolStripSplitButton
        Me.ToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItem2 = New System.Windows.Forms.ToolStripMenuItem
        Me.ts_show_compare = New System.Windows.Forms.ToolStripButton
        Me.ts_skew_compare = New System.Windows.Forms.ToolStripButton
        Me.ToolStripSeparator12 = New System.Windows.Forms.ToolStripSeparator
        Me.ts_add_marker = New System.Windows.Forms.ToolStripButton
        Me.ts_add_measure = New System.Windows.Forms.ToolStripButton
        Me.ToolStripButton4 = New System.Windows.Forms.ToolStripButton
        Me.ToolStripSeparator9 = New System.Windows.Forms.ToolStripSeparator
        Me.ToolStripButton20 = New System.Windows.Forms.ToolStripButton
        Me.ts_new_version = New System.Windows.Forms.ToolStripButton
        Me.ToolStripSplitButton5 = New System.Windows.Forms.ToolStripSplitButton
        Me.ShowFFTresults = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator20 = New System.Windows.Forms.ToolStripSeparator
        Me.fftch1 = New System.Windows.Forms.ToolStripMenuItem
        Me.fftch2 = New System.Windows.Forms.ToolStripMenuItem
        Me.fftch3 = New System.Windows.Forms.ToolStripMenuItem
        Me.fftch4 = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSplitButton3 = New System.Windows.Forms.ToolStripSplitButton
        Me.DisplayDecodingReportToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.AlwaysDisplaToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.show_cursor_button = New System.Windows.Forms.ToolStripButton
        Me.ts_user_com = New System.Windows.Forms.ToolStripButton
        Me.main_dock = New System.Windows.Forms.SplitContainer
        Me.StatusStrip1 = New System.Windows.Forms.StatusStrip
        Me.tsprogress = New System.Windows.Forms.ToolStripProgressBar
        Me.device_status_label = New System.Windows.Forms.ToolStripStatusLabel
        Me.device_name = New System.Windows.Forms.ToolStripStatusLabel
        Me.tslabel3 = New System.Windows.Forms.ToolStripStatusLabel
        Me.fft_menu = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.ToolStripMenuItem6 = New System.Windows.Forms.ToolStripMenuItem
        Me.Button29 = New System.Windows.Forms.Button
        Me.Button30 = New System.Windows.Forms.Button
        Me.file1 = New System.Windows.Forms.OpenFileDialog
        Me.timer_auto_connect = New System.Windows.Forms.Timer(Me.components)
        Me.BackgroundWorker1 = New System.ComponentModel.BackgroundWorker
        Me.bg_load_play_back_data = New System.ComponentModel.BackgroundWorker
        Me.timer_stay_alive = New System.Windows.Forms.Timer(Me.components)
        Me.timer_benchmark = New System.Windows.Forms.Timer(Me.components)
        Me.time_stamp = New System.Windows.Forms.Timer(Me.components)
        Me.bg_fft = New System.ComponentModel.BackgroundWorker
        Me.timer_check_for_updates = New System.Windows.Forms.Timer(Me.components)
        Me.bg_check_for_updates = New System.ComponentModel.BackgroundWorker
        Me.user_comment_blink_timer = New System.Windows.Forms.Timer(Me.components)
        Me.ContextMenuStrip2.SuspendLayout()
        Me.MenuStrip1.SuspendLayout()
        Me.marker_menu.SuspendLayout()
        Me.waveform_menu.SuspendLayout()
        Me.time_measure_menu.SuspendLayout()
        Me.bytewatch_context.SuspendLayout()
        Me.hint_box.SuspendLayout()
        CType(Me.gen_help_picture, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TrackBar1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ToolStrip1.SuspendLayout()
        Me.main_dock.SuspendLayout()
        Me.StatusStrip1.SuspendLayout()
        Me.fft_menu.SuspendLayout()
        Me.SuspendLayout()
        '
        'ContextMenuStrip2
        '
        Me.ContextMenuStrip2.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.GoToMarkerToolStripMenuItem, Me.MoveMarkerToolStripMenuItem1, Me.DeleteMarkerToolStripMenuItem1, Me.DeleteAllMarkersToolStripMenuItem})
        Me.ContextMenuStrip2.Name = "ContextMenuStrip2"
        Me.HelpProvider1.SetShowHelp(Me.ContextMenuStrip2, CType(resources.GetObject("ContextMenuStrip2.ShowHelp"), Boolean))
        resources.ApplyResources(Me.ContextMenuStrip2, "ContextMenuStrip2")
        '
        'GoToMarkerToolStripMenuItem
        '
        resources.ApplyResources(Me.GoToMarkerToolStripMenuItem, "GoToMarkerToolStripMenuItem")
        Me.GoToMarkerToolStripMenuItem.Name = "GoToMarkerToolStripMenuItem"
        '
        'MoveMarkerToolStripMenuItem1
        '
        resources.ApplyResources(Me.MoveMarkerToolStripMenuItem1, "MoveMarkerToolStripMenuItem1")
        Me.MoveMarkerToolStripMenuItem1.Name = "MoveMarkerToolStripMenuItem1"
        '
        'DeleteMarkerToolStripMenuItem1
        '
        resources.ApplyResources(Me.DeleteMarkerToolStripMenuItem1, "DeleteMarkerToolStripMenuItem1")
        Me.DeleteMarkerToolStripMenuItem1.Name = "DeleteMarkerToolStripMenuItem1"
        '
        'DeleteAllMarkersToolStripMenuItem
        '
        Me.DeleteAllMarkersToolStripMenuItem.Name = "DeleteAllMarkersToolStripMenuItem"
        resources.ApplyResources(Me.DeleteAllMarkersToolStripMenuItem, "DeleteAllMarkersToolStripMenuItem")
        '
        'MenuStrip1
        '
        Me.MenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.FileToolStripMenuItem, Me.ViewToolStripMenuItem, Me.ConfigurationToolStripMenuItem, Me.HelpToolStripMenuItem})
        resources.ApplyResources(Me.MenuStrip1, "MenuStrip1")
        Me.MenuStrip1.Name = "MenuStrip1"
        Me.HelpProvider1.SetShowHelp(Me.MenuStrip1, CType(resources.GetObject("MenuStrip1.ShowHelp"), Boolean))
        '
        'FileToolStripMenuItem
        '
        Me.FileToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.StartNewToolStripMenuItem, Me.ToolStripSeparator3, Me.LoadDataStreamToolStripMenuItem, Me.LoadRecentSequencesToolStripMenuItem, Me.SaveDataStreamToolStripMenuItem, Me.SaveWorkspaveAsToolStripMenuItem, Me.ToolStripSeparator1, Me.SaveCurrentViewAsJPGToolStripMenuItem, Me.ExportWaveformsAsCvsToolStripMenuItem, Me.ToolStripSeparator13, Me.SampleWorkspacesToolStripMenuItem, Me.ToolStripSeparator2, Me.ExitToolStripMenuItem})
        Me.FileToolStripMenuItem.ForeColor = System.Drawing.SystemColors.ControlText
        Me.FileToolStripMenuItem.Name = "FileToolStripMenuItem"
        resources.ApplyResources(Me.FileToolStripMenuItem, "FileToolStripMenuItem")
        '
        'StartNewToolStripMenuItem
        '
        resources.ApplyResources(Me.StartNewToolStripMenuItem, "StartNewToolStripMenuItem")
        Me.StartNewToolStripMenuItem.Name = "StartNewToolStripMenuItem"
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        resources.ApplyResources(Me.ToolStripSeparator3, "ToolStripSeparator3")
        '
        'LoadDataStreamToolStripMenuItem
        '
        resources.ApplyResources(Me.LoadDataStreamToolStripMenuItem, "LoadDataStreamToolStripMenuItem")
        Me.LoadDataStreamToolStripMenuItem.Name = "LoadDataStreamToolStripMenuItem"
        '
        'LoadRecentSequencesToolStripMenuItem
        '
        Me.LoadRecentSequencesToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.Rc1ToolStripMenuItem, Me.Rc2ToolStripMenuItem, Me.Rc3ToolStripMenuItem, Me.Rc4ToolStripMenuItem, Me.Rc5ToolStripMenuItem})
        Me.LoadRecentSequencesToolStripMenuItem.Image = My.Resources.Resources.arrow_undo
        Me.LoadRecentSequencesToolStripMenuItem.Name = "LoadRecentSequencesToolStripMenuItem"
        resources.ApplyResources(Me.LoadRecentSequencesToolStripMenuItem, "LoadRecentSequencesToolStripMenuItem")
        '
        'Rc1ToolStripMenuItem
        '
        Me.Rc1ToolStripMenuItem.Name = "Rc1ToolStripMenuItem"
        resources.ApplyResources(Me.Rc1ToolStripMenuItem, "Rc1ToolStripMenuItem")
        '
        'Rc2ToolStripMenuItem
        '
        Me.Rc2ToolStripMenuItem.Name = "Rc2ToolStripMenuItem"
        resources.ApplyResources(Me.Rc2ToolStripMenuItem, "Rc2ToolStripMenuItem")
        '
        'Rc3ToolStripMenuItem
        '
        Me.Rc3ToolStripMenuItem.Name = "Rc3ToolStripMenuItem"
        resources.ApplyResources(Me.Rc3ToolStripMenuItem, "Rc3ToolStripMenuItem")
        '
        'Rc4ToolStripMenuItem
        '
        Me.Rc4ToolStripMenuItem.Name = "Rc4ToolStripMenuItem"
        resources.ApplyResources(Me.Rc4ToolStripMenuItem, "Rc4ToolStripMenuItem")
        '
        'Rc5ToolStripMenuItem
        '
        Me.Rc5ToolStripMenuItem.Name = "Rc5ToolStripMenuItem"
        resources.ApplyResources(Me.Rc5ToolStripMenuItem, "Rc5ToolStripMenuItem")
        '
        'SaveDataStreamToolStripMenuItem
        '
        resources.ApplyResources(Me.SaveDataStreamToolStripMenuItem, "SaveDataStreamToolStripMenuItem")
        Me.SaveDataStreamToolStripMenuItem.Name = "SaveDataStreamToolStripMenuItem"
        '
        'SaveWorkspaveAsToolStripMenuItem
        '
        Me.SaveWorkspaveAsToolStripMenuItem.Name = "SaveWorkspaveAsToolStripMenuItem"
        resources.ApplyResources(Me.SaveWorkspaveAsToolStripMenuItem, "SaveWorkspaveAsToolStripMenuItem")
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        resources.ApplyResources(Me.ToolStripSeparator1, "ToolStripSeparator1")
        '
        'SaveCurrentViewAsJPGToolStripMenuItem
        '
        resources.ApplyResources(Me.SaveCurrentViewAsJPGToolStripMenuItem, "SaveCurrentViewAsJPGToolStripMenuItem")
        Me.SaveCurrentViewAsJPGToolStripMenuItem.Name = "SaveCurrentViewAsJPGToolStripMenuItem"
        '
        'ExportWaveformsAsCvsToolStripMenuItem
        '
        Me.ExportWaveformsAsCvsToolStripMenuItem.Image = My.Resources.Resources.page2
        Me.ExportWaveformsAsCvsToolStripMenuItem.Name = "ExportWaveformsAsCvsToolStripMenuItem"
        resources.ApplyResources(Me.ExportWaveformsAsCvsToolStripMenuItem, "ExportWaveformsAsCvsToolStripMenuItem")
        '
        'ToolStripSeparator13
        '
        Me.ToolStripSeparator13.Name = "ToolStripSeparator13"
        resources.ApplyResources(Me.ToolStripSeparator13, "ToolStripSeparator13")
        '
        'SampleWorkspacesToolStripMenuItem
        '
        Me.SampleWorkspacesToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.SCANALOGIC2ToolStripMenuItem})
        Me.SampleWorkspacesToolStripMenuItem.Name = "SampleWorkspacesToolStripMenuItem"
        resources.ApplyResources(Me.SampleWorkspacesToolStripMenuItem, "SampleWorkspacesToolStripMenuItem")
        '
        'SCANALOGIC2ToolStripMenuItem
        '
        Me.SCANALOGIC2ToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.TestToolStripMenuItem, Me.I2CBusExampleToolStripMenuItem, Me.WireBusExampleToolStripMenuItem, Me.SPIBusExampleToolStripMenuItem, Me.LINBusExampleToolStripMenuItem1, Me.UARTExampleToolStripMenuItem1, Me.ManchesterCodeExampleToolStripMenuItem1})
        Me.SCANALOGIC2ToolStripMenuItem.Name = "SCANALOGIC2ToolStripMenuItem"
        resources.ApplyResources(Me.SCANALOGIC2ToolStripMenuItem, "SCANALOGIC2ToolStripMenuItem")
        '
        'TestToolStripMenuItem
        '
        Me.TestToolStripMenuItem.Name = "TestToolStripMenuItem"
        resources.ApplyResources(Me.TestToolStripMenuItem, "TestToolStripMenuItem")
        '
        'I2CBusExampleToolStripMenuItem
        '
        Me.I2CBusExampleToolStripMenuItem.Name = "I2CBusExampleToolStripMenuItem"
        resources.ApplyResources(Me.I2CBusExampleToolStripMenuItem, "I2CBusExampleToolStripMenuItem")
        '
        'WireBusExampleToolStripMenuItem
        '
        Me.WireBusExampleToolStripMenuItem.Name = "WireBusExampleToolStripMenuItem"
        resources.ApplyResources(Me.WireBusExampleToolStripMenuItem, "WireBusExampleToolStripMenuItem")
        '
        'SPIBusExampleToolStripMenuItem
        '
        Me.SPIBusExampleToolStripMenuItem.Name = "SPIBusExampleToolStripMenuItem"
        resources.ApplyResources(Me.SPIBusExampleToolStripMenuItem, "SPIBusExampleToolStripMenuItem")
        '
        'LINBusExampleToolStripMenuItem1
        '
        Me.LINBusExampleToolStripMenuItem1.Name = "LINBusExampleToolStripMenuItem1"
        resources.ApplyResources(Me.LINBusExampleToolStripMenuItem1, "LINBusExampleToolStripMenuItem1")
        '
        'UARTExampleToolStripMenuItem1
        '
        Me.UARTExampleToolStripMenuItem1.Name = "UARTExampleToolStripMenuItem1"
        resources.ApplyResources(Me.UARTExampleToolStripMenuItem1, "UARTExampleToolStripMenuItem1")
        '
        'ManchesterCodeExampleToolStripMenuItem1
        '
        Me.ManchesterCodeExampleToolStripMenuItem1.Name = "ManchesterCodeExampleToolStripMenuItem1"
        resources.ApplyResources(Me.ManchesterCodeExampleToolStripMenuItem1, "ManchesterCodeExampleToolStripMenuItem1")
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        resources.ApplyResources(Me.ToolStripSeparator2, "ToolStripSeparator2")
        '
        'ExitToolStripMenuItem
        '
        Me.ExitToolStripMenuItem.Name = "ExitToolStripMenuItem"
        resources.ApplyResources(Me.ExitToolStripMenuItem, "ExitToolStripMenuItem")
        '
        'ViewToolStripMenuItem
        '
        Me.ViewToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.CustomizeColorsToolStripMenuItem, Me.ShowVerticalGridToolStripMenuItem, Me.ShowHorisontalGridToolStripMenuItem, Me.ShowComparedWavefromToolStripMenuItem, Me.FitWaveformToScreenToolStripMenuItem})
        Me.ViewToolStripMenuItem.ForeColor = System.Drawing.SystemColors.ControlText
        Me.ViewToolStripMenuItem.Name = "ViewToolStripMenuItem"
        resources.ApplyResources(Me.ViewToolStripMenuItem, "ViewToolStripMenuItem")
        '
        'CustomizeColorsToolStripMenuItem
        '
        resources.ApplyResources(Me.CustomizeColorsToolStripMenuItem, "CustomizeColorsToolStripMenuItem")
        Me.CustomizeColorsToolStripMenuItem.Name = "CustomizeColorsToolStripMenuItem"
        '
        'ShowVerticalGridToolStripMenuItem
        '
        Me.ShowVerticalGridToolStripMenuItem.CheckOnClick = True
        resources.ApplyResources(Me.ShowVerticalGridToolStripMenuItem, "ShowVerticalGridToolStripMenuItem")
        Me.ShowVerticalGridToolStripMenuItem.Name = "ShowVerticalGridToolStripMenuItem"
        '
        'ShowHorisontalGridToolStripMenuItem
        '
        Me.ShowHorisontalGridToolStripMenuItem.CheckOnClick = True
        resources.ApplyResources(Me.ShowHorisontalGridToolStripMenuItem, "ShowHorisontalGridToolStripMenuItem")
        Me.ShowHorisontalGridToolStripMenuItem.Name = "ShowHorisontalGridToolStripMenuItem"
        '
        'ShowComparedWavefromToolStripMenuItem
        '
        Me.ShowComparedWavefromToolStripMenuItem.CheckOnClick = True
        resources.ApplyResources(Me.ShowComparedWavefromToolStripMenuItem, "ShowComparedWavefromToolStripMenuItem")
        Me.ShowComparedWavefromToolStripMenuItem.Name = "ShowComparedWavefromToolStripMenuItem"
        '
        'FitWaveformToScreenToolStripMenuItem
        '
        Me.FitWaveformToScreenToolStripMenuItem.Image = My.Resources.Resources.fit_to_screen
        Me.FitWaveformToScreenToolStripMenuItem.Name = "FitWaveformToScreenToolStripMenuItem"
        resources.ApplyResources(Me.FitWaveformToScreenToolStripMenuItem, "FitWaveformToScreenToolStripMenuItem")
        '
        'ConfigurationToolStripMenuItem
        '
        Me.ConfigurationToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.SamplingOptionsToolStripMenuItem, Me.ToolStripSeparator5, Me.StartCaptureToolStripMenuItem, Me.auto_ref_menu, Me.AbortCaptureToolStripMenuItem})
        Me.ConfigurationToolStripMenuItem.ForeColor = System.Drawing.SystemColors.ControlText
        Me.ConfigurationToolStripMenuItem.Name = "ConfigurationToolStripMenuItem"
        resources.ApplyResources(Me.ConfigurationToolStripMenuItem, "ConfigurationToolStripMenuItem")
        '
        'SamplingOptionsToolStripMenuItem
        '
        Me.SamplingOptionsToolStripMenuItem.Image = My.Resources.Resources.cog
        Me.SamplingOptionsToolStripMenuItem.Name = "SamplingOptionsToolStripMenuItem"
        resources.ApplyResources(Me.SamplingOptionsToolStripMenuItem, "SamplingOptionsToolStripMenuItem")
        '
        'ToolStripSeparator5
        '
        Me.ToolStripSeparator5.Name = "ToolStripSeparator5"
        resources.ApplyResources(Me.ToolStripSeparator5, "ToolStripSeparator5")
        '
        'StartCaptureToolStripMenuItem
        '
        resources.ApplyResources(Me.StartCaptureToolStripMenuItem, "StartCaptureToolStripMenuItem")
        Me.StartCaptureToolStripMenuItem.Name = "StartCaptureToolStripMenuItem"
        '
        'auto_ref_menu
        '
        resources.ApplyResources(Me.auto_ref_menu, "auto_ref_menu")
        Me.auto_ref_menu.Name = "auto_ref_menu"
        '
        'AbortCaptureToolStripMenuItem
        '
        resources.ApplyResources(Me.AbortCaptureToolStripMenuItem, "AbortCaptureToolStripMenuItem")
        Me.AbortCaptureToolStripMenuItem.Name = "AbortCaptureToolStripMenuItem"
        '
        'HelpToolStripMenuItem
        '
        Me.HelpToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.OnlineHelpToolStripMenuItem, Me.LisenceAgreementToolStripMenuItem, Me.AboutToolStripMenuItem, Me.ToolStripSeparator4, Me.AssociateSCLFilesWithSCANALOGIC2ToolStripMenuItem, Me.SetLanguageToolStripMenuItem, Me.CheckForUpdatesToolStripMenuItem, Me.SmartBugReportToolStripMenuItem, Me.RestoreDefaultConfigurationToolStripMenuItem, Me.ShowScanalogic2ProbesLegendToolStripMenuItem})
        Me.HelpToolStripMenuItem.ForeColor = System.Drawing.SystemColors.ControlText
        Me.HelpToolStripMenuItem.Name = "HelpToolStripMenuItem"
        resources.ApplyResources(Me.HelpToolStripMenuItem, "HelpToolStripMenuItem")
        '
        'OnlineHelpToolStripMenuItem
        '
        resources.ApplyResources(Me.OnlineHelpToolStripMenuItem, "OnlineHelpToolStripMenuItem")
        Me.OnlineHelpToolStripMenuItem.Image = My.Resources.Resources.lifebuoy
        Me.OnlineHelpToolStripMenuItem.Name = "OnlineHelpToolStripMenuItem"
        '
        'LisenceAgreementToolStripMenuItem
        '
        resources.ApplyResources(Me.LisenceAgreementToolStripMenuItem, "LisenceAgreementToolStripMenuItem")
        Me.LisenceAgreementToolStripMenuItem.Name = "LisenceAgreementToolStripMenuItem"
        '
        'AboutToolStripMenuItem
        '
        Me.AboutToolStripMenuItem.Name = "AboutToolStripMenuItem"
        resources.ApplyResources(Me.AboutToolStripMenuItem, "AboutToolStripMenuItem")
        '
        'ToolStripSeparator4
        '
        Me.ToolStripSeparator4.Name = "ToolStripSeparator4"
        resources.ApplyResources(Me.ToolStripSeparator4, "ToolStripSeparator4")
        '
        'AssociateSCLFilesWithSCANALOGIC2ToolStripMenuItem
        '
        Me.AssociateSCLFilesWithSCANALOGIC2ToolStripMenuItem.Name = "AssociateSCLFilesWithSCANALOGIC2ToolStripMenuItem"
        resources.ApplyResources(Me.AssociateSCLFilesWithSCANALOGIC2ToolStripMenuItem, "AssociateSCLFilesWithSCANALOGIC2ToolStripMenuItem")
        '
        'SetLanguageToolStripMenuItem
        '
        Me.SetLanguageToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.EnglishDefaultToolStripMenuItem, Me.FrenchToolStripMenuItem})
        resources.ApplyResources(Me.SetLanguageToolStripMenuItem, "SetLanguageToolStripMenuItem")
        Me.SetLanguageToolStripMenuItem.Name = "SetLanguageToolStripMenuItem"
        '
        'EnglishDefaultToolStripMenuItem
        '
        Me.EnglishDefaultToolStripMenuItem.Name = "EnglishDefaultToolStripMenuItem"
        resources.ApplyResources(Me.EnglishDefaultToolStripMenuItem, "EnglishDefaultToolStripMenuItem")
        '
        'FrenchToolStripMenuItem
        '
        Me.FrenchToolStripMenuItem.Name = "FrenchToolStripMenuItem"
        resources.ApplyResources(Me.FrenchToolStripMenuItem, "FrenchToolStripMenuItem")
        '
        'CheckForUpdatesToolStripMenuItem
        '
        Me.CheckForUpdatesToolStripMenuItem.Name = "CheckForUpdatesToolStripMenuItem"
        resources.ApplyResources(Me.CheckForUpdatesToolStripMenuItem, "CheckForUpdatesToolStripMenuItem")
        '
        'SmartBugReportToolStripMenuItem
        '
        resources.ApplyResources(Me.SmartBugReportToolStripMenuItem, "SmartBugReportToolStripMenuItem")
        Me.SmartBugReportToolStripMenuItem.Name = "SmartBugReportToolStripMenuItem"
        '
        'RestoreDefaultConfigurationToolStripMenuItem
        '
        Me.RestoreDefaultConfigurationToolStripMenuItem.Name = "RestoreDefaultConfigurationToolStripMenuItem"
        resources.ApplyResources(Me.RestoreDefaultConfigurationToolStripMenuItem, "RestoreDefaultConfigurationToolStripMenuItem")
        '
        'ShowScanalogic2ProbesLegendToolStripMenuItem
        '
        Me.ShowScanalogic2ProbesLegendToolStripMenuItem.Name = "ShowScanalogic2ProbesLegendToolStripMenuItem"
        resources.ApplyResources(Me.ShowScanalogic2ProbesLegendToolStripMenuItem, "ShowScanalogic2ProbesLegendToolStripMenuItem")
        '
        'OpenFileDialog1
        '
        Me.OpenFileDialog1.DefaultExt = "scl"
        Me.OpenFileDialog1.FileName = "OpenFileDialog1"
        '
        't_gfx
        '
        Me.t_gfx.Enabled = True
        Me.t_gfx.Interval = 5
        '
        'marker_menu
        '
        Me.marker_menu.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.MoveMarkerToolStripMenuItem, Me.DeleteMarkerToolStripMenuItem, Me.ToolStripMenuItem7})
        Me.marker_menu.Name = "ContextMenuStrip1"
        Me.HelpProvider1.SetShowHelp(Me.marker_menu, CType(resources.GetObject("marker_menu.ShowHelp"), Boolean))
        resources.ApplyResources(Me.marker_menu, "marker_menu")
        '
        'MoveMarkerToolStripMenuItem
        '
        resources.ApplyResources(Me.MoveMarkerToolStripMenuItem, "MoveMarkerToolStripMenuItem")
        Me.MoveMarkerToolStripMenuItem.Name = "MoveMarkerToolStripMenuItem"
        '
        'DeleteMarkerToolStripMenuItem
        '
        resources.ApplyResources(Me.DeleteMarkerToolStripMenuItem, "DeleteMarkerToolStripMenuItem")
        Me.DeleteMarkerToolStripMenuItem.Name = "DeleteMarkerToolStripMenuItem"
        '
        'ToolStripMenuItem7
        '
        Me.ToolStripMenuItem7.Image = My.Resources.Resources.del_all
        Me.ToolStripMenuItem7.Name = "ToolStripMenuItem7"
        resources.ApplyResources(Me.ToolStripMenuItem7, "ToolStripMenuItem7")
        '
        'waveform_menu
        '
        Me.waveform_menu.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripMenuItem4, Me.ToolStripMenuItem5, Me.ToolStripSeparator15, Me.RunDataGeneratorForThisChannelToolStripMenuItem, Me.ToolStripSeparator16, Me.CopyEntireChannelToClipboardToolStripMenuItem, Me.PasteEntireChannelFromClipboardToolStripMenuItem, Me.PasteDataBlockFromClipboardToolStripMenuItem})
        Me.waveform_menu.Name = "ContextMenuStrip1"
        Me.HelpProvider1.SetShowHelp(Me.waveform_menu, CType(resources.GetObject("waveform_menu.ShowHelp"), Boolean))
        resources.ApplyResources(Me.waveform_menu, "waveform_menu")
        '
        'ToolStripMenuItem4
        '
        resources.ApplyResources(Me.ToolStripMenuItem4, "ToolStripMenuItem4")
        Me.ToolStripMenuItem4.Name = "ToolStripMenuItem4"
        '
        'ToolStripMenuItem5
        '
        resources.ApplyResources(Me.ToolStripMenuItem5, "ToolStripMenuItem5")
        Me.ToolStripMenuItem5.Name = "ToolStripMenuItem5"
        '
        'ToolStripSeparator15
        '
        Me.ToolStripSeparator15.Name = "ToolStripSeparator15"
        resources.ApplyResources(Me.ToolStripSeparator15, "ToolStripSeparator15")
        '
        'RunDataGeneratorForThisChannelToolStripMenuItem
        '
        resources.ApplyResources(Me.RunDataGeneratorForThisChannelToolStripMenuItem, "RunDataGeneratorForThisChannelToolStripMenuItem")
        Me.RunDataGeneratorForThisChannelToolStripMenuItem.Name = "RunDataGeneratorForThisChannelToolStripMenuItem"
        '
        'ToolStripSeparator16
        '
        Me.ToolStripSeparator16.Name = "ToolStripSeparator16"
        resources.ApplyResources(Me.ToolStripSeparator16, "ToolStripSeparator16")
        '
        'CopyEntireChannelToClipboardToolStripMenuItem
        '
        Me.CopyEntireChannelToClipboardToolStripMenuItem.Image = My.Resources.Resources.clipboard_sign
        Me.CopyEntireChannelToClipboardToolStripMenuItem.Name = "CopyEntireChannelToClipboardToolStripMenuItem"
        resources.ApplyResources(Me.CopyEntireChannelToClipboardToolStripMenuItem, "CopyEntireChannelToClipboardToolStripMenuItem")
        '
        'PasteEntireChannelFromClipboardToolStripMenuItem
        '
        resources.ApplyResources(Me.PasteEntireChannelFromClipboardToolStripMenuItem, "PasteEntireChannelFromClipboardToolStripMenuItem")
        Me.PasteEntireChannelFromClipboardToolStripMenuItem.Image = My.Resources.Resources.clipboard_paste_image
        Me.PasteEntireChannelFromClipboardToolStripMenuItem.Name = "PasteEntireChannelFromClipboardToolStripMenuItem"
        '
        'PasteDataBlockFromClipboardToolStripMenuItem
        '
        resources.ApplyResources(Me.PasteDataBlockFromClipboardToolStripMenuItem, "PasteDataBlockFromClipboardToolStripMenuItem")
        Me.PasteDataBlockFromClipboardToolStripMenuItem.Image = My.Resources.Resources.clipboard_paste_image
        Me.PasteDataBlockFromClipboardToolStripMenuItem.Name = "PasteDataBlockFromClipboardToolStripMenuItem"
        '
        'time_measure_menu
        '
        Me.time_measure_menu.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.MoveTimeMeasureToolStripMenuItem, Me.CopyTimeMeasureInfoToolStripMenuItem, Me.ToolStripMenuItem3, Me.EditToolStripMenuItem, Me.AddChangeCommentToolStripMenuItem, Me.ToolStripSeparator17, Me.ExportTimeBlockAsCSVToolStripMenuItem, Me.GenerateEquivalentSourceCodeToolStripMenuItem, Me.ExportTimeBlockAsImageToolStripMenuItem, Me.ToolStripSeparator18, Me.CopyBockToClipboardToolStripMenuItem, Me.PasteBlockFromClipboardToolStripMenuItem})
        Me.time_measure_menu.Name = "ContextMenuStrip1"
        Me.HelpProvider1.SetShowHelp(Me.time_measure_menu, CType(resources.GetObject("time_measure_menu.ShowHelp"), Boolean))
        resources.ApplyResources(Me.time_measure_menu, "time_measure_menu")
        '
        'MoveTimeMeasureToolStripMenuItem
        '
        resources.ApplyResources(Me.MoveTimeMeasureToolStripMenuItem, "MoveTimeMeasureToolStripMenuItem")
        Me.MoveTimeMeasureToolStripMenuItem.Name = "MoveTimeMeasureToolStripMenuItem"
        '
        'CopyTimeMeasureInfoToolStripMenuItem
        '
        resources.ApplyResources(Me.CopyTimeMeasureInfoToolStripMenuItem, "CopyTimeMeasureInfoToolStripMenuItem")
        Me.CopyTimeMeasureInfoToolStripMenuItem.Name = "CopyTimeMeasureInfoToolStripMenuItem"
        '
        'ToolStripMenuItem3
        '
        resources.ApplyResources(Me.ToolStripMenuItem3, "ToolStripMenuItem3")
        Me.ToolStripMenuItem3.Name = "ToolStripMenuItem3"
        '
        'EditToolStripMenuItem
        '
        Me.EditToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.MakeBlockHIGHToolStripMenuItem, Me.MakeBlockLOWToolStripMenuItem, Me.InvertDataToolStripMenuItem})
        resources.ApplyResources(Me.EditToolStripMenuItem, "EditToolStripMenuItem")
        Me.EditToolStripMenuItem.Name = "EditToolStripMenuItem"
        '
        'MakeBlockHIGHToolStripMenuItem
        '
        Me.MakeBlockHIGHToolStripMenuItem.Name = "MakeBlockHIGHToolStripMenuItem"
        resources.ApplyResources(Me.MakeBlockHIGHToolStripMenuItem, "MakeBlockHIGHToolStripMenuItem")
        '
        'MakeBlockLOWToolStripMenuItem
        '
        Me.MakeBlockLOWToolStripMenuItem.Name = "MakeBlockLOWToolStripMenuItem"
        resources.ApplyResources(Me.MakeBlockLOWToolStripMenuItem, "MakeBlockLOWToolStripMenuItem")
        '
        'InvertDataToolStripMenuItem
        '
        Me.InvertDataToolStripMenuItem.Name = "InvertDataToolStripMenuItem"
        resources.ApplyResources(Me.InvertDataToolStripMenuItem, "InvertDataToolStripMenuItem")
        '
        'AddChangeCommentToolStripMenuItem
        '
        Me.AddChangeCommentToolStripMenuItem.Image = My.Resources.Resources.tag_blue
        Me.AddChangeCommentToolStripMenuItem.Name = "AddChangeCommentToolStripMenuItem"
        resources.ApplyResources(Me.AddChangeCommentToolStripMenuItem, "AddChangeCommentToolStripMenuItem")
        '
        'ToolStripSeparator17
        '
        Me.ToolStripSeparator17.Name = "ToolStripSeparator17"
        resources.ApplyResources(Me.ToolStripSeparator17, "ToolStripSeparator17")
        '
        'ExportTimeBlockAsCSVToolStripMenuItem
        '
        Me.ExportTimeBlockAsCSVToolStripMenuItem.Image = My.Resources.Resources.page2
        Me.ExportTimeBlockAsCSVToolStripMenuItem.Name = "ExportTimeBlockAsCSVToolStripMenuItem"
        resources.ApplyResources(Me.ExportTimeBlockAsCSVToolStripMenuItem, "ExportTimeBlockAsCSVToolStripMenuItem")
        '
        'GenerateEquivalentSourceCodeToolStripMenuItem
        '
        Me.GenerateEquivalentSourceCodeToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.AVRGCCSourceToolStripMenuItem, Me.BascomAVRSourceToolStripMenuItem})
        Me.GenerateEquivalentSourceCodeToolStripMenuItem.Image = My.Resources.Resources.script
        Me.GenerateEquivalentSourceCodeToolStripMenuItem.Name = "GenerateEquivalentSourceCodeToolStripMenuItem"
        resources.ApplyResources(Me.GenerateEquivalentSourceCodeToolStripMenuItem, "GenerateEquivalentSourceCodeToolStripMenuItem")
        '
        'AVRGCCSourceToolStripMenuItem
        '
        Me.AVRGCCSourceToolStripMenuItem.Name = "AVRGCCSourceToolStripMenuItem"
        resources.ApplyResources(Me.AVRGCCSourceToolStripMenuItem, "AVRGCCSourceToolStripMenuItem")
        '
        'BascomAVRSourceToolStripMenuItem
        '
        Me.BascomAVRSourceToolStripMenuItem.Name = "BascomAVRSourceToolStripMenuItem"
        resources.ApplyResources(Me.BascomAVRSourceToolStripMenuItem, "BascomAVRSourceToolStripMenuItem")
        '
        'ExportTimeBlockAsImageToolStripMenuItem
        '
        Me.ExportTimeBlockAsImageToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.OnlyThisChannelToolStripMenuItem, Me.AllChannelsToolStripMenuItem, Me.AllVisibleChannelswithTimeInformationToolStripMenuItem})
        Me.ExportTimeBlockAsImageToolStripMenuItem.Image = My.Resources.Resources.export
        Me.ExportTimeBlockAsImageToolStripMenuItem.Name = "ExportTimeBlockAsImageToolStripMenuItem"
        resources.ApplyResources(Me.ExportTimeBlockAsImageToolStripMenuItem, "ExportTimeBlockAsImageToolStripMenuItem")
        '
        'OnlyThisChannelToolStripMenuItem
        '
        Me.OnlyThisChannelToolStripMenuItem.Name = "OnlyThisChannelToolStripMenuItem"
        resources.ApplyResources(Me.OnlyThisChannelToolStripMenuItem, "OnlyThisChannelToolStripMenuItem")
        '
        'AllChannelsToolStripMenuItem
        '
        Me.AllChannelsToolStripMenuItem.Name = "AllChannelsToolStripMenuItem"
        resources.ApplyResources(Me.AllChannelsToolStripMenuItem, "AllChannelsToolStripMenuItem")
        '
        'AllVisibleChannelswithTimeInformationToolStripMenuItem
        '
        Me.AllVisibleChannelswithTimeInformationToolStripMenuItem.Name = "AllVisibleChannelswithTimeInformationToolStripMenuItem"
        resources.ApplyResources(Me.AllVisibleChannelswithTimeInformationToolStripMenuItem, "AllVisibleChannelswithTimeInformationToolStripMenuItem")
        '
        'ToolStripSeparator18
        '
        Me.ToolStripSeparator18.Name = "ToolStripSeparator18"
        resources.ApplyResources(Me.ToolStripSeparator18, "ToolStripSeparator18")
        '
        'CopyBockToClipboardToolStripMenuItem
        '
        Me.CopyBockToClipboardToolStripMenuItem.Image = My.Resources.Resources.clipboard_sign
        Me.CopyBockToClipboardToolStripMenuItem.Name = "CopyBockToClipboardToolStripMenuItem"
        resources.ApplyResources(Me.CopyBockToClipboardToolStripMenuItem, "CopyBockToClipboardToolStripMenuItem")
        '
        'PasteBlockFromClipboardToolStripMenuItem
        '
        resources.ApplyResources(Me.PasteBlockFromClipboardToolStripMenuItem, "PasteBlockFromClipboardToolStripMenuItem")
        Me.PasteBlockFromClipboardToolStripMenuItem.Image = My.Resources.Resources.clipboard_paste_image
        Me.PasteBlockFromClipboardToolStripMenuItem.Name = "PasteBlockFromClipboardToolStripMenuItem"
        '
        'bytewatch_context
        '
        Me.bytewatch_context.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripMenuItem9, Me.ToolStripMenuItem10})
        Me.bytewatch_context.Name = "ContextMenuStrip2"
        Me.HelpProvider1.SetShowHelp(Me.bytewatch_context, CType(resources.GetObject("bytewatch_context.ShowHelp"), Boolean))
        resources.ApplyResources(Me.bytewatch_context, "bytewatch_context")
        '
        'ToolStripMenuItem9
        '
        resources.ApplyResources(Me.ToolStripMenuItem9, "ToolStripMenuItem9")
        Me.ToolStripMenuItem9.Name = "ToolStripMenuItem9"
        '
        'ToolStripMenuItem10
        '
        Me.ToolStripMenuItem10.Name = "ToolStripMenuItem10"
        resources.ApplyResources(Me.ToolStripMenuItem10, "ToolStripMenuItem10")
        '
        'hint_box
        '
        Me.hint_box.Controls.Add(Me.gen_help_picture)
        resources.ApplyResources(Me.hint_box, "hint_box")
        Me.hint_box.ForeColor = System.Drawing.Color.Black
        Me.hint_box.Name = "hint_box"
        Me.HelpProvider1.SetShowHelp(Me.hint_box, CType(resources.GetObject("hint_box.ShowHelp"), Boolean))
        Me.hint_box.TabStop = False
        '
        'gen_help_picture
        '
        resources.ApplyResources(Me.gen_help_picture, "gen_help_picture")
        Me.gen_help_picture.Name = "gen_help_picture"
        Me.HelpProvider1.SetShowHelp(Me.gen_help_picture, CType(resources.GetObject("gen_help_picture.ShowHelp"), Boolean))
        Me.gen_help_picture.TabStop = False
        '
        'CheckBox2
        '
        resources.ApplyResources(Me.CheckBox2, "CheckBox2")
        Me.CheckBox2.Checked = True
        Me.CheckBox2.CheckState = System.Windows.Forms.CheckState.Checked
        Me.CheckBox2.Name = "CheckBox2"
        Me.HelpProvider1.SetShowHelp(Me.CheckBox2, CType(resources.GetObject("CheckBox2.ShowHelp"), Boolean))
        Me.CheckBox2.UseVisualStyleBackColor = True
        '
        'CheckBox3
        '
        resources.ApplyResources(Me.CheckBox3, "CheckBox3")
        Me.CheckBox3.Checked = True
        Me.CheckBox3.CheckState = System.Windows.Forms.CheckState.Checked
        Me.CheckBox3.Name = "CheckBox3"
        Me.HelpProvider1.SetShowHelp(Me.CheckBox3, CType(resources.GetObject("CheckBox3.ShowHelp"), Boolean))
        Me.CheckBox3.UseVisualStyleBackColor = True
        '
        'CheckBox4
        '
        resources.ApplyResources(Me.CheckBox4, "CheckBox4")
        Me.CheckBox4.Checked = True
        Me.CheckBox4.CheckState = System.Windows.Forms.CheckState.Checked
        Me.CheckBox4.Name = "CheckBox4"
        Me.HelpProvider1.SetShowHelp(Me.CheckBox4, CType(resources.GetObject("CheckBox4.ShowHelp"), Boolean))
        Me.CheckBox4.UseVisualStyleBackColor = True
        '
        'CheckBox5
        '
        resources.ApplyResources(Me.CheckBox5, "CheckBox5")
        Me.CheckBox5.Checked = True
        Me.CheckBox5.CheckState = System.Windows.Forms.CheckState.Checked
        Me.CheckBox5.Name = "CheckBox5"
        Me.HelpProvider1.SetShowHelp(Me.CheckBox5, CType(resources.GetObject("CheckBox5.ShowHelp"), Boolean))
        Me.CheckBox5.UseVisualStyleBackColor = True
        '
        'Label2
        '
        Me.Label2.ForeColor = System.Drawing.Color.Black
        resources.ApplyResources(Me.Label2, "Label2")
        Me.Label2.Name = "Label2"
        Me.HelpProvider1.SetShowHelp(Me.Label2, CType(resources.GetObject("Label2.ShowHelp"), Boolean))
        '
        'Label9
        '
        Me.Label9.ForeColor = System.Drawing.Color.Black
        resources.ApplyResources(Me.Label9, "Label9")
        Me.Label9.Name = "Label9"
        Me.HelpProvider1.SetShowHelp(Me.Label9, CType(resources.GetObject("Label9.ShowHelp"), Boolean))
        '
        'Panel2
        '
        resources.ApplyResources(Me.Panel2, "Panel2")
        Me.Panel2.Name = "Panel2"
        Me.HelpProvider1.SetShowHelp(Me.Panel2, CType(resources.GetObject("Panel2.ShowHelp"), Boolean))
        '
        'Button25
        '
        resources.ApplyResources(Me.Button25, "Button25")
        Me.Button25.Name = "Button25"
        Me.HelpProvider1.SetShowHelp(Me.Button25, CType(resources.GetObject("Button25.ShowHelp"), Boolean))
        Me.Button25.UseVisualStyleBackColor = True
        '
        'Button26
        '
        resources.ApplyResources(Me.Button26, "Button26")
        Me.Button26.Name = "Button26"
        Me.HelpProvider1.SetShowHelp(Me.Button26, CType(resources.GetObject("Button26.ShowHelp"), Boolean))
        Me.Button26.UseVisualStyleBackColor = True
        '
        'Button27
        '
        resources.ApplyResources(Me.Button27, "Button27")
        Me.Button27.Name = "Button27"
        Me.HelpProvider1.SetShowHelp(Me.Button27, CType(resources.GetObject("Button27.ShowHelp"), Boolean))
        Me.Button27.UseVisualStyleBackColor = True
        '
        'Button28
        '
        resources.ApplyResources(Me.Button28, "Button28")
        Me.Button28.Name = "Button28"
        Me.HelpProvider1.SetShowHelp(Me.Button28, CType(resources.GetObject("Button28.ShowHelp"), Boolean))
        Me.Button28.UseVisualStyleBackColor = True
        '
        'Label10
        '
        Me.Label10.ForeColor = System.Drawing.Color.Black
        resources.ApplyResources(Me.Label10, "Label10")
        Me.Label10.Name = "Label10"
        Me.HelpProvider1.SetShowHelp(Me.Label10, CType(resources.GetObject("Label10.ShowHelp"), Boolean))
        '
        'TextBox1
        '
        resources.ApplyResources(Me.TextBox1, "TextBox1")
        Me.TextBox1.ForeColor = System.Drawing.Color.Black
        Me.TextBox1.Name = "TextBox1"
        Me.HelpProvider1.SetShowHelp(Me.TextBox1, CType(resources.GetObject("TextBox1.ShowHelp"), Boolean))
        '
        'Label26
        '
        Me.Label26.ForeColor = System.Drawing.Color.Black
        resources.ApplyResources(Me.Label26, "Label26")
        Me.Label26.Name = "Label26"
        Me.HelpProvider1.SetShowHelp(Me.Label26, CType(resources.GetObject("Label26.ShowHelp"), Boolean))
        '
        'Label64
        '
        Me.Label64.ForeColor = System.Drawing.Color.Black
        resources.ApplyResources(Me.Label64, "Label64")
        Me.Label64.Name = "Label64"
        Me.HelpProvider1.SetShowHelp(Me.Label64, CType(resources.GetObject("Label64.ShowHelp"), Boolean))
        '
        'CheckBox1
        '
        resources.ApplyResources(Me.CheckBox1, "CheckBox1")
        Me.CheckBox1.ForeColor = System.Drawing.Color.Black
        Me.CheckBox1.Name = "CheckBox1"
        Me.HelpProvider1.SetShowHelp(Me.CheckBox1, CType(resources.GetObject("CheckBox1.ShowHelp"), Boolean))
        Me.CheckBox1.UseVisualStyleBackColor = True
        '
        'Label68
        '
        Me.Label68.ForeColor = System.Drawing.Color.Black
        resources.ApplyResources(Me.Label68, "Label68")
        Me.Label68.Name = "Label68"
        Me.HelpProvider1.SetShowHelp(Me.Label68, CType(resources.GetObject("Label68.ShowHelp"), Boolean))
        '
        'CheckBox6
        '
        resources.ApplyResources(Me.CheckBox6, "CheckBox6")
        Me.CheckBox6.ForeColor = System.Drawing.Color.Black
        Me.CheckBox6.Name = "CheckBox6"
        Me.HelpProvider1.SetShowHelp(Me.CheckBox6, CType(resources.GetObject("CheckBox6.ShowHelp"), Boolean))
        Me.CheckBox6.UseVisualStyleBackColor = True
        '
        'ComboBox4
        '
        Me.ComboBox4.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBox4.FormattingEnabled = True
        Me.ComboBox4.Items.AddRange(New Object() {resources.GetString("ComboBox4.Items"), resources.GetString("ComboBox4.Items1"), resources.GetString("ComboBox4.Items2"), resources.GetString("ComboBox4.Items3")})
        resources.ApplyResources(Me.ComboBox4, "ComboBox4")
        Me.ComboBox4.Name = "ComboBox4"
        Me.HelpProvider1.SetShowHelp(Me.ComboBox4, CType(resources.GetObject("ComboBox4.ShowHelp"), Boolean))
        '
        'Label74
        '
        Me.Label74.ForeColor = System.Drawing.Color.Black
        resources.ApplyResources(Me.Label74, "Label74")
        Me.Label74.Name = "Label74"
        Me.HelpProvider1.SetShowHelp(Me.Label74, CType(resources.GetObject("Label74.ShowHelp"), Boolean))
        '
        'Label75
        '
        Me.Label75.ForeColor = System.Drawing.Color.Black
        resources.ApplyResources(Me.Label75, "Label75")
        Me.Label75.Name = "Label75"
        Me.HelpProvider1.SetShowHelp(Me.Label75, CType(resources.GetObject("Label75.ShowHelp"), Boolean))
        '
        'ComboBox5
        '
        Me.ComboBox5.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBox5.FormattingEnabled = True
        Me.ComboBox5.Items.AddRange(New Object() {resources.GetString("ComboBox5.Items"), resources.GetString("ComboBox5.Items1"), resources.GetString("ComboBox5.Items2"), resources.GetString("ComboBox5.Items3"), resources.GetString("ComboBox5.Items4")})
        resources.ApplyResources(Me.ComboBox5, "ComboBox5")
        Me.ComboBox5.Name = "ComboBox5"
        Me.HelpProvider1.SetShowHelp(Me.ComboBox5, CType(resources.GetObject("ComboBox5.ShowHelp"), Boolean))
        '
        'ComboBox6
        '
        Me.ComboBox6.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBox6.FormattingEnabled = True
        Me.ComboBox6.Items.AddRange(New Object() {resources.GetString("ComboBox6.Items"), resources.GetString("ComboBox6.Items1"), resources.GetString("ComboBox6.Items2"), resources.GetString("ComboBox6.Items3")})
        resources.ApplyResources(Me.ComboBox6, "ComboBox6")
        Me.ComboBox6.Name = "ComboBox6"
        Me.HelpProvider1.SetShowHelp(Me.ComboBox6, CType(resources.GetObject("ComboBox6.ShowHelp"), Boolean))
        '
        'Label76
        '
        Me.Label76.ForeColor = System.Drawing.Color.Black
        resources.ApplyResources(Me.Label76, "Label76")
        Me.Label76.Name = "Label76"
        Me.HelpProvider1.SetShowHelp(Me.Label76, CType(resources.GetObject("Label76.ShowHelp"), Boolean))
        '
        'ComboBox7
        '
        Me.ComboBox7.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBox7.FormattingEnabled = True
        Me.ComboBox7.Items.AddRange(New Object() {resources.GetString("ComboBox7.Items"), resources.GetString("ComboBox7.Items1"), resources.GetString("ComboBox7.Items2"), resources.GetString("ComboBox7.Items3"), resources.GetString("ComboBox7.Items4"), resources.GetString("ComboBox7.Items5"), resources.GetString("ComboBox7.Items6"), resources.GetString("ComboBox7.Items7"), resources.GetString("ComboBox7.Items8"), resources.GetString("ComboBox7.Items9"), resources.GetString("ComboBox7.Items10")})
        resources.ApplyResources(Me.ComboBox7, "ComboBox7")
        Me.ComboBox7.Name = "ComboBox7"
        Me.HelpProvider1.SetShowHelp(Me.ComboBox7, CType(resources.GetObject("ComboBox7.ShowHelp"), Boolean))
        '
        'Label77
        '
        Me.Label77.ForeColor = System.Drawing.Color.Black
        resources.ApplyResources(Me.Label77, "Label77")
        Me.Label77.Name = "Label77"
        Me.HelpProvider1.SetShowHelp(Me.Label77, CType(resources.GetObject("Label77.ShowHelp"), Boolean))
        '
        'ComboBox8
        '
        Me.ComboBox8.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBox8.FormattingEnabled = True
        Me.ComboBox8.Items.AddRange(New Object() {resources.GetString("ComboBox8.Items"), resources.GetString("ComboBox8.Items1"), resources.GetString("ComboBox8.Items2"), resources.GetString("ComboBox8.Items3"), resources.GetString("ComboBox8.Items4")})
        resources.ApplyResources(Me.ComboBox8, "ComboBox8")
        Me.ComboBox8.Name = "ComboBox8"
        Me.HelpProvider1.SetShowHelp(Me.ComboBox8, CType(resources.GetObject("ComboBox8.ShowHelp"), Boolean))
        '
        'TrackBar1
        '
        resources.ApplyResources(Me.TrackBar1, "TrackBar1")
        Me.TrackBar1.Name = "TrackBar1"
        Me.HelpProvider1.SetShowHelp(Me.TrackBar1, CType(resources.GetObject("TrackBar1.ShowHelp"), Boolean))
        '
        'Label78
        '
        Me.Label78.ForeColor = System.Drawing.Color.Black
        resources.ApplyResources(Me.Label78, "Label78")
        Me.Label78.Name = "Label78"
        Me.HelpProvider1.SetShowHelp(Me.Label78, CType(resources.GetObject("Label78.ShowHelp"), Boolean))
        '
        'ToolStrip1
        '
        Me.ToolStrip1.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripButton13, Me.ToolStripButton2, Me.ts_save, Me.ToolStripButton5, Me.ToolStripSeparator6, Me.ts_config, Me.tsbutton_show_decoder_main, Me.ts_show_gen, Me.ToolStripSeparator22, Me.start_top_button, Me.ToolStripButton8, Me.ToolStripSeparator8, Me.ToolStripButton6, Me.ToolStripButton1, Me.ToolStripButton11, Me.ToolStripSeparator23, Me.ToolStripButton9, Me.ToolStripButton10, Me.ToolStripSplitButton4, Me.ToolStripSplitButton6, Me.ToolStripSeparator11, Me.ts_fft, Me.ToolStripSeparator14, Me.ts_open_compare, Me.ts_show_compare, Me.ts_skew_compare, Me.ToolStripSeparator12, Me.ts_add_marker, Me.ts_add_measure, Me.ToolStripButton4, Me.ToolStripSeparator9, Me.ToolStripButton20, Me.ts_new_version, Me.ToolStripSplitButton5, Me.ToolStripSplitButton3, Me.show_cursor_button, Me.ts_user_com})
        resources.ApplyResources(Me.ToolStrip1, "ToolStrip1")
        Me.ToolStrip1.Name = "ToolStrip1"
        Me.HelpProvider1.SetShowHelp(Me.ToolStrip1, CType(resources.GetObject("ToolStrip1.ShowHelp"), Boolean))
        '
        'ToolStripButton13
        '
        Me.ToolStripButton13.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButton13.Image = My.Resources.Resources.page
        resources.ApplyResources(Me.ToolStripButton13, "ToolStripButton13")
        Me.ToolStripButton13.Name = "ToolStripButton13"
        '
        'ToolStripButton2
        '
        Me.ToolStripButton2.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        resources.ApplyResources(Me.ToolStripButton2, "ToolStripButton2")
        Me.ToolStripButton2.Margin = New System.Windows.Forms.Padding(3, 1, 3, 2)
        Me.ToolStripButton2.Name = "ToolStripButton2"
        '
        'ts_save
        '
        Me.ts_save.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        resources.ApplyResources(Me.ts_save, "ts_save")
        Me.ts_save.Margin = New System.Windows.Forms.Padding(3, 1, 3, 2)
        Me.ts_save.Name = "ts_save"
        '
        'ToolStripButton5
        '
        Me.ToolStripButton5.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        resources.ApplyResources(Me.ToolStripButton5, "ToolStripButton5")
        Me.ToolStripButton5.Margin = New System.Windows.Forms.Padding(3, 1, 3, 2)
        Me.ToolStripButton5.Name = "ToolStripButton5"
        '
        'ToolStripSeparator6
        '
        Me.ToolStripSeparator6.Margin = New System.Windows.Forms.Padding(5, 0, 5, 0)
        Me.ToolStripSeparator6.Name = "ToolStripSeparator6"
        resources.ApplyResources(Me.ToolStripSeparator6, "ToolStripSeparator6")
        '
        'ts_config
        '
        Me.ts_config.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ts_config.Image = My.Resources.Resources.cog
        resources.ApplyResources(Me.ts_config, "ts_config")
        Me.ts_config.Name = "ts_config"
        '
        'tsbutton_show_decoder_main
        '
        Me.tsbutton_show_decoder_main.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbutton_show_decoder_main.Image = My.Resources.Resources.dec
        resources.ApplyResources(Me.tsbutton_show_decoder_main, "tsbutton_show_decoder_main")
        Me.tsbutton_show_decoder_main.Name = "tsbutton_show_decoder_main"
        '
        'ts_show_gen
        '
        Me.ts_show_gen.CheckOnClick = True
        Me.ts_show_gen.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        resources.ApplyResources(Me.ts_show_gen, "ts_show_gen")
        Me.ts_show_gen.Margin = New System.Windows.Forms.Padding(3, 1, 3, 2)
        Me.ts_show_gen.Name = "ts_show_gen"
        '
        'ToolStripSeparator22
        '
        Me.ToolStripSeparator22.Name = "ToolStripSeparator22"
        resources.ApplyResources(Me.ToolStripSeparator22, "ToolStripSeparator22")
        '
        'start_top_button
        '
        Me.start_top_button.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.start_top_button.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.autorefresh_top_button})
        Me.start_top_button.Image = My.Resources.Resources.arrow_right
        resources.ApplyResources(Me.start_top_button, "start_top_button")
        Me.start_top_button.Name = "start_top_button"
        '
        'autorefresh_top_button
        '
        Me.autorefresh_top_button.CheckOnClick = True
        Me.autorefresh_top_button.Name = "autorefresh_top_button"
        resources.ApplyResources(Me.autorefresh_top_button, "autorefresh_top_button")
        '
        'ToolStripButton8
        '
        Me.ToolStripButton8.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        resources.ApplyResources(Me.ToolStripButton8, "ToolStripButton8")
        Me.ToolStripButton8.Margin = New System.Windows.Forms.Padding(3, 1, 3, 2)
        Me.ToolStripButton8.Name = "ToolStripButton8"
        '
        'ToolStripSeparator8
        '
        Me.ToolStripSeparator8.Margin = New System.Windows.Forms.Padding(5, 0, 5, 0)
        Me.ToolStripSeparator8.Name = "ToolStripSeparator8"
        resources.ApplyResources(Me.ToolStripSeparator8, "ToolStripSeparator8")
        '
        'ToolStripButton6
        '
        Me.ToolStripButton6.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButton6.Image = My.Resources.Resources.zoom_out
        resources.ApplyResources(Me.ToolStripButton6, "ToolStripButton6")
        Me.ToolStripButton6.Name = "ToolStripButton6"
        '
        'ToolStripButton1
        '
        Me.ToolStripButton1.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButton1.Image = My.Resources.Resources.fit_to_screen
        resources.ApplyResources(Me.ToolStripButton1, "ToolStripButton1")
        Me.ToolStripButton1.Name = "ToolStripButton1"
        '
        'ToolStripButton11
        '
        Me.ToolStripButton11.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButton11.Image = My.Resources.Resources.zoom_in
        resources.ApplyResources(Me.ToolStripButton11, "ToolStripButton11")
        Me.ToolStripButton11.Name = "ToolStripButton11"
        '
        'ToolStripSeparator23
        '
        Me.ToolStripSeparator23.Name = "ToolStripSeparator23"
        resources.ApplyResources(Me.ToolStripSeparator23, "ToolStripSeparator23")
        '
        'ToolStripButton9
        '
        Me.ToolStripButton9.Checked = True
        Me.ToolStripButton9.CheckOnClick = True
        Me.ToolStripButton9.CheckState = System.Windows.Forms.CheckState.Checked
        Me.ToolStripButton9.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        resources.ApplyResources(Me.ToolStripButton9, "ToolStripButton9")
        Me.ToolStripButton9.Margin = New System.Windows.Forms.Padding(3, 1, 3, 2)
        Me.ToolStripButton9.Name = "ToolStripButton9"
        '
        'ToolStripButton10
        '
        Me.ToolStripButton10.Checked = True
        Me.ToolStripButton10.CheckOnClick = True
        Me.ToolStripButton10.CheckState = System.Windows.Forms.CheckState.Checked
        Me.ToolStripButton10.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        resources.ApplyResources(Me.ToolStripButton10, "ToolStripButton10")
        Me.ToolStripButton10.Margin = New System.Windows.Forms.Padding(3, 1, 3, 2)
        Me.ToolStripButton10.Name = "ToolStripButton10"
        '
        'ToolStripSplitButton4
        '
        Me.ToolStripSplitButton4.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripSplitButton4.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.StandardColoursToolStripMenuItem, Me.PrinterFriendlyColoursToolStripMenuItem, Me.CustomColours1ToolStripMenuItem, Me.CustomColours2ToolStripMenuItem})
        Me.ToolStripSplitButton4.Image = My.Resources.Resources.palette
        resources.ApplyResources(Me.ToolStripSplitButton4, "ToolStripSplitButton4")
        Me.ToolStripSplitButton4.Name = "ToolStripSplitButton4"
        '
        'StandardColoursToolStripMenuItem
        '
        Me.StandardColoursToolStripMenuItem.Name = "StandardColoursToolStripMenuItem"
        resources.ApplyResources(Me.StandardColoursToolStripMenuItem, "StandardColoursToolStripMenuItem")
        '
        'PrinterFriendlyColoursToolStripMenuItem
        '
        Me.PrinterFriendlyColoursToolStripMenuItem.Name = "PrinterFriendlyColoursToolStripMenuItem"
        resources.ApplyResources(Me.PrinterFriendlyColoursToolStripMenuItem, "PrinterFriendlyColoursToolStripMenuItem")
        '
        'CustomColours1ToolStripMenuItem
        '
        Me.CustomColours1ToolStripMenuItem.Name = "CustomColours1ToolStripMenuItem"
        resources.ApplyResources(Me.CustomColours1ToolStripMenuItem, "CustomColours1ToolStripMenuItem")
        '
        'CustomColours2ToolStripMenuItem
        '
        Me.CustomColours2ToolStripMenuItem.Name = "CustomColours2ToolStripMenuItem"
        resources.ApplyResources(Me.CustomColours2ToolStripMenuItem, "CustomColours2ToolStripMenuItem")
        '
        'ToolStripSplitButton6
        '
        Me.ToolStripSplitButton6.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripSplitButton6.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ch_sel_1, Me.ch_sel_2, Me.ch_sel_3, Me.ch_sel_4})
        Me.ToolStripSplitButton6.Image = My.Resources.Resources.eye
        resources.ApplyResources(Me.ToolStripSplitButton6, "ToolStripSplitButton6")
        Me.ToolStripSplitButton6.Name = "ToolStripSplitButton6"
        '
        'ch_sel_1
        '
        Me.ch_sel_1.CheckOnClick = True
        Me.ch_sel_1.Name = "ch_sel_1"
        resources.ApplyResources(Me.ch_sel_1, "ch_sel_1")
        '
        'ch_sel_2
        '
        Me.ch_sel_2.CheckOnClick = True
        Me.ch_sel_2.Name = "ch_sel_2"
        resources.ApplyResources(Me.ch_sel_2, "ch_sel_2")
        '
        'ch_sel_3
        '
        Me.ch_sel_3.CheckOnClick = True
        Me.ch_sel_3.Name = "ch_sel_3"
        resources.ApplyResources(Me.ch_sel_3, "ch_sel_3")
        '
        'ch_sel_4
        '
        Me.ch_sel_4.CheckOnClick = True
        Me.ch_sel_4.Name = "ch_sel_4"
        resources.ApplyResources(Me.ch_sel_4, "ch_sel_4")
        '
        'ToolStripSeparator11
        '
        Me.ToolStripSeparator11.Name = "ToolStripSeparator11"
        resources.ApplyResources(Me.ToolStripSeparator11, "ToolStripSeparator11")
        '
        'ts_fft
        '
        Me.ts_fft.CheckOnClick = True
        Me.ts_fft.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ts_fft.Image = My.Resources.Resources.fft
        resources.ApplyResources(Me.ts_fft, "ts_fft")
        Me.ts_fft.Name = "ts_fft"
        '
        'ToolStripSeparator14
        '
        Me.ToolStripSeparator14.Margin = New System.Windows.Forms.Padding(3, 0, 3, 0)
        Me.ToolStripSeparator14.Name = "ToolStripSeparator14"
        resources.ApplyResources(Me.ToolStripSeparator14, "ToolStripSeparator14")
        '
        'ts_open_compare
        '
        Me.ts_open_compare.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ts_open_compare.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripMenuItem1, Me.ToolStripMenuItem2})
        resources.ApplyResources(Me.ts_open_compare, "ts_open_compare")
        Me.ts_open_compare.Name = "ts_open_compare"
        '
        'ToolStripMenuItem1
        '
        Me.ToolStripMenuItem1.Name = "ToolStripMenuItem1"
        resources.ApplyResources(Me.ToolStripMenuItem1, "ToolStripMenuItem1")
        '
        'ToolStripMenuItem2
        '
        Me.ToolStripMenuItem2.Name = "ToolStripMenuItem2"
        resources.ApplyResources(Me.ToolStripMenuItem2, "ToolStripMenuItem2")
        '
        'ts_show_compare
        '
        Me.ts_show_compare.CheckOnClick = True
        Me.ts_show_compare.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        resources.ApplyResources(Me.ts_show_compare, "ts_show_compare")
        Me.ts_show_compare.Margin = New System.Windows.Forms.Padding(3, 1, 3, 2)
        Me.ts_show_compare.Name = "ts_show_compare"
        '
        'ts_skew_compare
        '
        Me.ts_skew_compare.CheckOnClick = True
        Me.ts_skew_compare.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        resources.ApplyResources(Me.ts_skew_compare, "ts_skew_compare")
        Me.ts_skew_compare.Margin = New System.Windows.Forms.Padding(3, 1, 3, 2)
        Me.ts_skew_compare.Name = "ts_skew_compare"
        '
        'ToolStripSeparator12
        '
        Me.ToolStripSeparator12.Margin = New System.Windows.Forms.Padding(3, 0, 3, 0)
        Me.ToolStripSeparator12.Name = "ToolStripSeparator12"
        resources.ApplyResources(Me.ToolStripSeparator12, "ToolStripSeparator12")
        '
        'ts_add_marker
        '
        Me.ts_add_marker.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        resources.ApplyResources(Me.ts_add_marker, "ts_add_marker")
        Me.ts_add_marker.Margin = New System.Windows.Forms.Padding(3, 1, 3, 2)
        Me.ts_add_marker.Name = "ts_add_marker"
        '
        'ts_add_measure
        '
        Me.ts_add_measure.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        resources.ApplyResources(Me.ts_add_measure, "ts_add_measure")
        Me.ts_add_measure.Margin = New System.Windows.Forms.Padding(3, 1, 3, 2)
        Me.ts_add_measure.Name = "ts_add_measure"
        '
        'ToolStripButton4
        '
        Me.ToolStripButton4.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        resources.ApplyResources(Me.ToolStripButton4, "ToolStripButton4")
        Me.ToolStripButton4.Margin = New System.Windows.Forms.Padding(3, 1, 3, 2)
        Me.ToolStripButton4.Name = "ToolStripButton4"
        '
        'ToolStripSeparator9
        '
        Me.ToolStripSeparator9.Margin = New System.Windows.Forms.Padding(3, 0, 3, 0)
        Me.ToolStripSeparator9.Name = "ToolStripSeparator9"
        resources.ApplyResources(Me.ToolStripSeparator9, "ToolStripSeparator9")
        '
        'ToolStripButton20
        '
        Me.ToolStripButton20.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        resources.ApplyResources(Me.ToolStripButton20, "ToolStripButton20")
        Me.ToolStripButton20.Margin = New System.Windows.Forms.Padding(3, 1, 3, 2)
        Me.ToolStripButton20.Name = "ToolStripButton20"
        '
        'ts_new_version
        '
        resources.ApplyResources(Me.ts_new_version, "ts_new_version")
        Me.ts_new_version.ForeColor = System.Drawing.Color.Maroon
        Me.ts_new_version.Image = My.Resources.Resources.update
        Me.ts_new_version.Name = "ts_new_version"
        '
        'ToolStripSplitButton5
        '
        Me.ToolStripSplitButton5.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripSplitButton5.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ShowFFTresults, Me.ToolStripSeparator20, Me.fftch1, Me.fftch2, Me.fftch3, Me.fftch4})
        Me.ToolStripSplitButton5.Image = My.Resources.Resources.fft
        resources.ApplyResources(Me.ToolStripSplitButton5, "ToolStripSplitButton5")
        Me.ToolStripSplitButton5.Name = "ToolStripSplitButton5"
        '
        'ShowFFTresults
        '
        Me.ShowFFTresults.Name = "ShowFFTresults"
        resources.ApplyResources(Me.ShowFFTresults, "ShowFFTresults")
        '
        'ToolStripSeparator20
        '
        Me.ToolStripSeparator20.Name = "ToolStripSeparator20"
        resources.ApplyResources(Me.ToolStripSeparator20, "ToolStripSeparator20")
        '
        'fftch1
        '
        Me.fftch1.Name = "fftch1"
        resources.ApplyResources(Me.fftch1, "fftch1")
        '
        'fftch2
        '
        Me.fftch2.Name = "fftch2"
        resources.ApplyResources(Me.fftch2, "fftch2")
        '
        'fftch3
        '
        Me.fftch3.Name = "fftch3"
        resources.ApplyResources(Me.fftch3, "fftch3")
        '
        'fftch4
        '
        Me.fftch4.Name = "fftch4"
        resources.ApplyResources(Me.fftch4, "fftch4")
        '
        'ToolStripSplitButton3
        '
        Me.ToolStripSplitButton3.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripSplitButton3.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.DisplayDecodingReportToolStripMenuItem, Me.AlwaysDisplaToolStripMenuItem})
        Me.ToolStripSplitButton3.Image = My.Resources.Resources.report
        resources.ApplyResources(Me.ToolStripSplitButton3, "ToolStripSplitButton3")
        Me.ToolStripSplitButton3.Name = "ToolStripSplitButton3"
        '
        'DisplayDecodingReportToolStripMenuItem
        '
        Me.DisplayDecodingReportToolStripMenuItem.Image = My.Resources.Resources.report
        Me.DisplayDecodingReportToolStripMenuItem.Name = "DisplayDecodingReportToolStripMenuItem"
        resources.ApplyResources(Me.DisplayDecodingReportToolStripMenuItem, "DisplayDecodingReportToolStripMenuItem")
        '
        'AlwaysDisplaToolStripMenuItem
        '
        Me.AlwaysDisplaToolStripMenuItem.CheckOnClick = True
        Me.AlwaysDisplaToolStripMenuItem.Image = My.Resources.Resources.report2
        Me.AlwaysDisplaToolStripMenuItem.Name = "AlwaysDisplaToolStripMenuItem"
        resources.ApplyResources(Me.AlwaysDisplaToolStripMenuItem, "AlwaysDisplaToolStripMenuItem")
        '
        'show_cursor_button
        '
        Me.show_cursor_button.CheckOnClick = True
        Me.show_cursor_button.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        resources.ApplyResources(Me.show_cursor_button, "show_cursor_button")
        Me.show_cursor_button.Margin = New System.Windows.Forms.Padding(3, 1, 3, 2)
        Me.show_cursor_button.Name = "show_cursor_button"
        '
        'ts_user_com
        '
        resources.ApplyResources(Me.ts_user_com, "ts_user_com")
        Me.ts_user_com.ForeColor = System.Drawing.Color.Maroon
        Me.ts_user_com.Image = My.Resources.Resources.script
        Me.ts_user_com.Name = "ts_user_com"
        '
        'main_dock
        '
        resources.ApplyResources(Me.main_dock, "main_dock")
        Me.main_dock.Name = "main_dock"
        Me.HelpProvider1.SetShowHelp(Me.main_dock.Panel1, CType(resources.GetObject("main_dock.Panel1.ShowHelp"), Boolean))
        Me.HelpProvider1.SetShowHelp(Me.main_dock.Panel2, CType(resources.GetObject("main_dock.Panel2.ShowHelp"), Boolean))
        Me.HelpProvider1.SetShowHelp(Me.main_dock, CType(resources.GetObject("main_dock.ShowHelp"), Boolean))
        '
        'StatusStrip1
        '
        Me.StatusStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsprogress, Me.device_status_label, Me.device_name, Me.tslabel3})
        resources.ApplyResources(Me.StatusStrip1, "StatusStrip1")
        Me.StatusStrip1.Name = "StatusStrip1"
        Me.HelpProvider1.SetShowHelp(Me.StatusStrip1, CType(resources.GetObject("StatusStrip1.ShowHelp"), Boolean))
        '
        'tsprogress
        '
        Me.tsprogress.Name = "tsprogress"
        resources.ApplyResources(Me.tsprogress, "tsprogress")
        '
        'device_status_label
        '
        resources.ApplyResources(Me.device_status_label, "device_status_label")
        Me.device_status_label.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.device_status_label.ForeColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.device_status_label.Name = "device_status_label"
        '
        'device_name
        '
        resources.ApplyResources(Me.device_name, "device_name")
        Me.device_name.ForeColor = System.Drawing.Color.Black
        Me.device_name.Name = "device_name"
        '
        'tslabel3
        '
        resources.ApplyResources(Me.tslabel3, "tslabel3")
        Me.tslabel3.ForeColor = System.Drawing.Color.Black
        Me.tslabel3.Name = "tslabel3"
        '
        'fft_menu
        '
        Me.fft_menu.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripMenuItem6})
        Me.fft_menu.Name = "ContextMenuStrip1"
        Me.HelpProvider1.SetShowHelp(Me.fft_menu, CType(resources.GetObject("fft_menu.ShowHelp"), Boolean))
        resources.ApplyResources(Me.fft_menu, "fft_menu")
        '
        'ToolStripMenuItem6
        '
        Me.ToolStripMenuItem6.Image = My.Resources.Resources.fft_quit
        Me.ToolStripMenuItem6.Name = "ToolStripMenuItem6"
        resources.ApplyResources(Me.ToolStripMenuItem6, "ToolStripMenuItem6")
        '
        'Button29
        '
        resources.ApplyResources(Me.Button29, "Button29")
        Me.Button29.Name = "Button29"
        Me.HelpProvider1.SetShowHelp(Me.Button29, CType(resources.GetObject("Button29.ShowHelp"), Boolean))
        Me.Button29.UseVisualStyleBackColor = True
        '
        'Button30
        '
        resources.ApplyResources(Me.Button30, "Button30")
        Me.Button30.Name = "Button30"
        Me.HelpProvider1.SetShowHelp(Me.Button30, CType(resources.GetObject("Button30.ShowHelp"), Boolean))
        Me.Button30.UseVisualStyleBackColor = True
        '
        'file1
        '
        Me.file1.FileName = "OpenFileDialog2"
        '
        'timer_auto_connect
        '
        Me.timer_auto_connect.Enabled = True
        Me.timer_auto_connect.Interval = 1000
        '
        'timer_stay_alive
        '
        Me.timer_stay_alive.Enabled = True
        Me.timer_stay_alive.Interval = 1000
        '
        'time_stamp
        '
        Me.time_stamp.Enabled = True
        '
        'bg_fft
        '
        Me.bg_fft.WorkerReportsProgress = True
        Me.bg_fft.WorkerSupportsCancellation = True
        '
        'timer_check_for_updates
        '
        Me.timer_check_for_updates.Enabled = True
        Me.timer_check_for_updates.Interval = 10000
        '
        'user_comment_blink_timer
        '
        Me.user_comment_blink_timer.Interval = 400
        '
        'Form1
        '
        Me.AllowDrop = True
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.Controls.Add(Me.main_dock)
        Me.Controls.Add(Me.ToolStrip1)
        Me.Controls.Add(Me.StatusStrip1)
        Me.Controls.Add(Me.MenuStrip1)
        Me.Controls.Add(Me.hint_box)
        Me.ForeColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.KeyPreview = True
        Me.MainMenuStrip = Me.MenuStrip1
        Me.Name = "Form1"
        Me.HelpProvider1.SetShowHelp(Me, CType(resources.GetObject("$this.ShowHelp"), Boolean))
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Me.ContextMenuStrip2.ResumeLayout(False)
        Me.MenuStrip1.ResumeLayout(False)
        Me.MenuStrip1.PerformLayout()
        Me.marker_menu.ResumeLayout(False)
        Me.waveform_menu.ResumeLayout(False)
        Me.time_measure_menu.ResumeLayout(False)
        Me.bytewatch_context.ResumeLayout(False)
        Me.hint_box.ResumeLayout(False)
        CType(Me.gen_help_picture, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TrackBar1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ToolStrip1.ResumeLayout(False)
        Me.ToolStrip1.PerformLayout()
        Me.main_dock.ResumeLayout(False)
        Me.StatusStrip1.ResumeLayout(False)
        Me.StatusStrip1.PerformLayout()
        Me.fft_menu.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
