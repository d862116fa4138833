Partial Class Form1
    Inherits System.Windows.Forms.Form

    Friend WithEvents ToolStripSeparator23 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripButton9 As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripButton10 As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSplitButton4 As System.Windows.Forms.ToolStripSplitButton
    Friend WithEvents StandardColoursToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PrinterFriendlyColoursToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CustomColours1ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CustomColours2ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSplitButton6 As System.Windows.Forms.ToolStripSplitButton
    Friend WithEvents ch_sel_1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ch_sel_2 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ch_sel_3 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ch_sel_4 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator14 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ts_open_compare As System.Windows.Forms.ToolStripSplitButton
    Friend WithEvents ToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem2 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ts_show_compare As System.Windows.Forms.ToolStripButton
    Friend WithEvents ts_skew_compare As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator12 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ts_add_marker As System.Windows.Forms.ToolStripButton
    Friend WithEvents ts_add_measure As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripButton4 As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator9 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ts_show_gen As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripButton20 As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSplitButton3 As System.Windows.Forms.ToolStripSplitButton
    Friend WithEvents DisplayDecodingReportToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AlwaysDisplaToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents show_cursor_button As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStrip1 As System.Windows.Forms.ToolStrip
    Friend WithEvents start_top_button As System.Windows.Forms.ToolStripSplitButton
    Friend WithEvents autorefresh_top_button As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripButton13 As System.Windows.Forms.ToolStripButton
    Friend WithEvents main_dock As System.Windows.Forms.SplitContainer
    Friend WithEvents ts_config As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbutton_show_decoder_main As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator8 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsprogress As System.Windows.Forms.ToolStripProgressBar
    Friend WithEvents device_status_label As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents device_name As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents tslabel3 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents StatusStrip1 As System.Windows.Forms.StatusStrip
    Friend WithEvents SmartBugReportToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator11 As System.Windows.Forms.ToolStripSeparator

End Class
