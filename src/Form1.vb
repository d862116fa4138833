Imports System.ComponentModel
Imports System.IO
Imports Microsoft.Win32
Imports System.Threading
Imports ika_hid
Imports System.Runtime.InteropServices
Imports Tao.OpenGl
Imports Tao.FreeGlut
Imports Tao.Platform.Windows

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents ToolStripMenuItem7 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents auto_ref_menu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ShowHorisontalGridToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ShowVerticalGridToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ShowComparedWavefromToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    ''' <summary>
    ''' DoWork runs on a thread-pool thread and must not touch controls. ProgressChanged and
    ''' RunWorkerCompleted are raised on the UI thread when RunWorkerAsync is called from it, and
    ''' calling RunWorkerAsync while IsBusy is True throws InvalidOperationException. The same
    ''' applies to bg_load_play_back_data, bg_fft and bg_check_for_updates.
    ''' </summary>
    Friend WithEvents BackgroundWorker1 As System.ComponentModel.BackgroundWorker
    Friend WithEvents bg_load_play_back_data As System.ComponentModel.BackgroundWorker
    Friend WithEvents AssociateSCLFilesWithSCANALOGIC2ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator4 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents timer_stay_alive As System.Windows.Forms.Timer
    Friend WithEvents hint_box As System.Windows.Forms.GroupBox
    Friend WithEvents gen_help_picture As System.Windows.Forms.PictureBox
    Friend WithEvents RunDataGeneratorForThisChannelToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents EditToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MakeBlockHIGHToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MakeBlockLOWToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents InvertDataToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CheckBox2 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox3 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox4 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox5 As System.Windows.Forms.CheckBox
    Friend WithEvents CopyEntireChannelToClipboardToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PasteEntireChannelFromClipboardToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CopyBockToClipboardToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PasteBlockFromClipboardToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PasteDataBlockFromClipboardToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator15 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator16 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator17 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator18 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ExportTimeBlockAsCSVToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents GenerateEquivalentSourceCodeToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AVRGCCSourceToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents BascomAVRSourceToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents bytewatch_context As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents ToolStripMenuItem9 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem10 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents LoadRecentSequencesToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Rc1ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Rc2ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ts_fft As System.Windows.Forms.ToolStripButton
    Friend WithEvents bg_fft As System.ComponentModel.BackgroundWorker
    Friend WithEvents fft_menu As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents ToolStripMenuItem6 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ts_new_version As System.Windows.Forms.ToolStripButton
    Friend WithEvents timer_check_for_updates As System.Windows.Forms.Timer
    Friend WithEvents bg_check_for_updates As System.ComponentModel.BackgroundWorker
    Friend WithEvents RestoreDefaultConfigurationToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SaveWorkspaveAsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents user_comment_blink_timer As System.Windows.Forms.Timer
    Friend WithEvents ts_user_com As System.Windows.Forms.ToolStripButton
    Friend WithEvents SampleWorkspacesToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents SCANALOGIC2ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TestToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents I2CBusExampleToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents WireBusExampleToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SPIBusExampleToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents LINBusExampleToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents UARTExampleToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ManchesterCodeExampleToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ShowScanalogic2ProbesLegendToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem

#Region "Globals"

    ''' <summary>
    ''' The lines are joined with vbCrLf so the text shows as separate lines in a multiline box.
    ''' Because this is a Const, it may only be built from literals and other constants.
    ''' </summary>
    Public Const default_user_com As String = ("~ User comments ~" & vbCrLf & "~~~~~~~~~~~~~~~~~" & vbCrLf & "User can type here any comments relative to the waveform." & vbCrLf & "Those comments are preserved and saved in the .SST (ScanaStudio Workspace) file along with the waveform, decoders, and all other configurations.")
    Public Const DEC_N_STD_BYTES As Integer = 99000
    'Connection states
    Public Const DEVICE_OK As Integer = 1
    Public Const DEVICE_GEN_MODE As Integer = -2
    ''' <summary>
    ''' 0 is also the default value of an Integer field, so connection_state reads as
    ''' DEVICE_NOT_CONNECTED until something assigns it.
    ''' </summary>
    Public Const DEVICE_NOT_CONNECTED As Integer = 0
    Public Const DEVICE_ERROR As Integer = -1
    Public Const DEVICE_AUTOMODE As Integer = 2
    ''' <summary>
    ''' 99 lies outside the -2 to 2 range used by the connection states above, so it never equals
    ''' any of them.
    ''' </summary>
    Public Const KEEP_LAST_MODE As Integer = 99

    Public n_samples_v2 As Integer
    Public n_samples_cmp As Integer
    Public Const fft_hotspot_theshold As Double = 0.1
    Public number_of_user_comment_blinks As Integer    'used by a timer in Form1 that deal with blinking the user comments tool strip to get user's attention

    Public temp_version_check As Integer 'used to count up to 2 (3 version check in a row are required before deciding if "new version" icon should be activated)
    'Declare variables needed by the Events management code
    Public current_profile As Integer
    Public start_sample_rw As Integer
    Public config_path As String
    Public warn_if_baud_incorrect As Boolean
    Public temp_var_name As String
    Public var2 As String
    Public var3 As String
    Public v1 As Integer
    Public v2 As Integer
    Public v3 As Integer
    ''' <summary>
    ''' 0 is also the Integer default, so a destination that was never set selects DEST_WAVEFORM.
    ''' </summary>
    Public Const DEST_WAVEFORM As Integer = 0
    Public Const DEST_COMPARE As Integer = 1
    Public Const DEST_FFT As Integer = 2

    Public benchmark As Integer
    Public tst_cnt_ As Integer
    Public max_wf_gl_offset As Single            'Moves the waveform vertically 
    Public min_gl_scale As Single
    Public zoom_in_progress As Boolean           'Turns True when a zoom-in oparation is in progress (serves to inform that the user selection reticules must initially fit the sample)
    Public priority_zoom_in_progress As Boolean
    Public translate_in_progress As Boolean      'Turns True when a zoom-in oparation is in progress (serves to inform that the user selection reticules must initially fit the sample)
    Public zoom1 As Single                  'First zoom reticules
    Public zoom2 As Single
    Public trans1 As Single                'Translation reticules in screen percentage
    Public trans2 As Single
    Public fractionnal_selected_sample As Single
    Public view_port_stable_timer As Integer
    Public total_t As Single
    Public timeline_t As Single
    Public waveform_t As Single
    Public markers_t As Single
    Public fps As Single
    Public mouse_offset As Single

    Public channel_height As Integer
    Public channel_inter_space As Integer
    Public mouse_y_quarter As Integer
    Public mouse_y As Integer

    'Maximum Number of vertices per zone depending on the rendering factor
    Public Const grid_width As Integer = 33
    Public Const min_rect_width As Integer = 3 'used for time blocks (more than 2 required else error)
    Public Const MAX_VERTICES_PER_ZONE As Integer = 500
    ''' <summary>
    ''' Used as a VB upper array bound, 3 gives indices 0 to 3, which is four slots, matching
    ''' show_ch1 to show_ch4 and ch_sel_1 to ch_sel_4.
    ''' </summary>
    Public Const MAX_CHANNEL As Integer = 3 'Maximum number of channels

    Public Const C_1u As Double = 1E-07


    Public extend_tab As Boolean
    Public tab_extended As Boolean
    Public last_hl_marker As Integer

    Public current_sample As Integer
    Public dt_hl_point As Point
    Public color_and_animate_timer As Integer
    Public t_gfx_monitor As Integer
    Public mouse_x_zoom As Integer
    Public time_box_need_update As Boolean
    Public temp_img As Image
    Public old_selected_sample As Integer
    Public old_scale_value As Double
    Public new_scale_value As Double
    Public zooming_step As Integer
    Public grid_dynamic_start As Long
    Public activ_dec_md_index As Integer
    Public scale_value As Double
    Public tmp_name As String
    Public current_scanalogic_mode As Integer
    Public current_sampling_depth As Integer
    Public abort As Boolean

    Public moving_marker As Integer
    Public moving_dt As Integer
    Public hi_res_sample_length As Double
    Public undo_redo_counter As Integer
    Public undo_redo_step As Integer
    Public edit_mode As Boolean

    'File access
    Public edit_mode_warning_akn As Boolean
    Public sc2_data_dir_mode As Integer
    Public fail_safe_communication_timer_on As Boolean
    Public i_counter As Integer
    Public sample_counter As Integer
    Public plot_clipboard_exist As Integer


    Public mouse_in_legend_region As Boolean
    Public last_highligted_legend As Integer


    Public block_clipboard_size As Integer
    Public block_clipboard_paste_last_t As Integer
    Public block_clipboard_paste_last_level As Integer

    ''' <summary>
    ''' These start at 1, so an Integer slot left at its default 0 matches none of the three I2C
    ''' decode kinds.
    ''' </summary>
    Public Const i2c_decode_start As Integer = 1
    Public Const i2c_decode_byte As Integer = 2
    Public Const i2c_decode_stop As Integer = 3


    Public dft_done As Boolean

    Public drawing_changed As Boolean
    Public curr_hl_marker As Integer
    Public hl_delta_t As Integer
    Public hl_delta_t_old As Integer
    Public hl_markers_old As Integer
    Public hl_markers_changed As Boolean
    Public anim_dir As Integer
    Public anim_step As Integer
    Public Const anim_max_steps As Integer = 10

    Public n_highligh_bytes As Integer

    Public recover_manchester As Boolean
    Public selected_maple_packet As Integer
    Public selected_maple_packet_last As Integer
    Public real_after_trigger_delay_ms As Integer  'After trigger delay calcualted by sampling rate and the sample count 
    Public virtual_datum As Integer


    Public dt_count As Integer

    ' SMART BUG REPORT VARIABLES 
    Public device_version_maj As Integer
    Public device_version_min As Integer
    Public marker_count As Integer

    Public mouse_d As Boolean
    Public mouse_d_x As Integer
    Public mouse_d_sample As Integer
    Public start_sample_temp As Integer
    Public mouse_over As Boolean

    Public zoom_scale As Integer
    Public zoom_error As Double

    Public marker_hl As Boolean
    Public marker_from_listbox As Integer

    Public curr_hl_delta_t As Integer
    Public curr_goto_marker As Integer
    Public last_moving_marker_pos As Integer
    Public last_dt_level As Integer
    Public compare_skew_start As Integer

    Public start_sample_skew As Integer
    Public delay As Integer
    Public fft_step As Double
    Public show_fft As Boolean
    Public counter As Integer
    Public mouse_cur_channel As Integer
    Public compare_skew As Integer
    ''' <summary>
    ''' At 4 px per sample, the 35 px minimum grid spacing below corresponds to 35 / 4 = 8.75
    ''' samples.
    ''' </summary>
    Public Const SAMPLE_BASE_LENGTH As Integer = 4    'Length in pixel that a sample occupy on screen at current Zoom level
    Public Const MIN_GRID_WIDTH_PX As Integer = 35    'Minimum width between two grid elemnts in pixel
    Public view_scale As Double
    ''' <summary>
    ''' These three are Object-typed and Nothing until assigned, for the same reason as the line
    ''' above.
    ''' </summary>
    Public selected_sample, initial_form_height, gen_sample_period_ms
    ''' <summary>
    ''' These are Object as well, so selecting, sel_started, sel_ended and show_selection are not
    ''' Boolean at compile time, and nothing stops another kind of value being stored in them.
    ''' </summary>
    Public sel_start
    Public sel_end
    Public selecting
    Public sel_started
    Public sel_ended
    Public show_selection
    Public cancel_next_click As Boolean         'This variable us used to avoid data selection while moving the mouse to the selection reticules
    Public sel_just_ended As Boolean        'This variable is used to deselect the current selection by clicking within a small distance of a selection extremity
    Public find_a As Boolean          'This flag is set to indicate when the reticule SEL_START is within small distance of the current mouse position
    Public find_b As Boolean          'This flag is set to indicate when the reticule SEL_END is within small distance of the current mouse position
    Public mofiying_sel_start As Boolean       'As the name says
    Public mofiying_sel_end As Boolean       'As the name says
    Public mofiying_sel_start_started As Boolean   'As the name says
    Public mofiying_sel_end_started As Boolean   'As the name says
    Public changes_occured As Boolean
    Public change_occured_last_state As Boolean
    'Button and/or command press information
    Public trig_v1, trig_v2, trig_v3, trig_v4 As Integer
    Public sampling_message As String
    Public mouse_x As Integer
    Public sData As String
    Public store_samples As Boolean
    Public ss As Integer
    Public error_counter As Integer
    Public trigger_channel As Integer
    Public trigger_level As Integer
    Public display_changed As Boolean
    Public right_button As Boolean
    Public keep_focus As Boolean
    Public measurment_from_listbox As Integer
    Public usb_update_step As Integer
    Public usb_update_delay_counter As Integer
    ''' <summary>
    ''' quick_time_step also lacks an As clause and is therefore Object, unlike the Integer fields
    ''' around it.
    ''' </summary>
    Public quick_time_step
    Public block_paste_step As Integer
    Public ctrl_pressed As Boolean
    Public alt_pressed As Boolean

    Public keys_pressed As Boolean

    Public n_pre_trigger_samples As Integer
    Public n_post_trigger_samples As Integer
    Public drag_path As String
    ''' <summary>
    ''' trig_null is the highest value, while a fresh Integer defaults to 0, which equals
    ''' trig_falling. A trigger-type Integer that was never set therefore means falling edge, not
    ''' "no trigger".
    ''' </summary>
    Public Const trig_null As Integer = 3
    Public Const trig_falling As Integer = 0
    Public Const trig_rising As Integer = 1
    Public Const trig_change As Integer = 2
    Public adding_marker As Boolean
    'Connection State:
    ' 0: Device Not found
    ' 1: Device Ok
    ' -2: Device in generator mode
    Public connection_state As Integer
    Public last_signature As Object
    Public playback_data_sent As Boolean
    Public sample_counter_com As Integer
    Public channel_counter_com As Integer
    Public load_playback_state_machine As Integer 'keep track of commands sent for the playback state machine. can have values: 0=init, 1=ProbeMODE, 2=sample, 3=channel, 4=SwitchMode (go back to previosu scanalogic mode)
    Public load_playback_curr_channel As Integer
    Public temp_counter As Integer
    Public sent_bytes As Integer
    Public q_pages As Integer
    Public curr_displayed_dt As Integer
    Public last_selected_dt As Integer
    Public curr_displayed_dt_level As Integer
    Public last_selected_dt_level As Integer

    'smart_bug_report identification variables
    Public pro_device As Boolean
    Public device_online As Boolean
    ''' <summary>
    ''' Long is 64-bit in VB.NET, so a serial number stored here does not wrap at the Integer limit
    ''' of 2,147,483,647.
    ''' </summary>
    Public device_sn As Long

    'Dec 10 2014 variables: use by refresh after receiving data
    Public scanalogic_mode As Integer

    'live generators

    Public data_changed_0 As Integer
    Public data_changed_1 As Integer
    Public data_changed_2 As Integer
    Public data_changed_3 As Integer

    'decoed UART, i2c dara on items

    Public render_factor_x100 As Integer
    Public drawing_no_change_counter As Integer
    Public hl_decoded_byte_1 As Integer
    Public hl_decoded_byte_2 As Integer
    Public hl_decoded_byte_3 As Integer
    Public decoded_spi_clk_line As Integer
    Public usb_update_ok As Boolean
    Public refresh_drawing_counter As Integer
    Public mosi_channel As Integer
    Public miso_channel As Integer
    Public clk_channel As Integer
    Public cs_channel As Integer
    Public loaded_file_name As String
    Public loaded_file_path As String
    Public closing_app As Boolean
    Public gen_mode As Boolean
    'used to fix rounding issue when switching to high-res mode. Allows to keep samples aligned with the begining of the time block as it was in low-res mode.
    Public comp_offset As Double

    'Implements a local version number to permit self updating
    Public local_version As Integer
    Public local_version_str As String
    Public current_device_busy As Boolean 'Set to true when talking to a device, else False


    'im Auto re-fresh vars
    Public last_view_mid_sample As Integer
    Public refresh_start_requested As Boolean
    Public refresh_stop_requested As Boolean
    Public refresh_n_remaining_autorefresh As Integer
    Public refresh_delay_in_100_ms As Integer
    Public refresh_time_since_last_refresh_in_100_ms As Integer
    Public refresh_current_capture_is_auto_initiated As Boolean

    'OpenGL Related variables


    Public show_ch1 As Boolean
    Public show_ch2 As Boolean
    Public show_ch3 As Boolean
    Public show_ch4 As Boolean

    Public last_form_width As Integer
    Public last_form_height As Integer
    Public last_form_state As FormWindowState

    ''' <summary>
    ''' An IntPtr field starts as IntPtr.Zero and keeps that value until a device context handle is
    ''' stored in it.
    ''' </summary>
    Public hDC As IntPtr
    Public drawid As Integer

    Public app_offset As Single

    Public zone_counter As Integer
    Public zoom_level_counter As Integer
    ''' <summary>
    ''' 2 is the width of OpenGL's default -1 to 1 coordinate range.
    ''' </summary>
    Public Const GL_WIDTH As Single = 2
    ''' <summary>
    ''' Together with GL_MAX_SCALE this bounds the scale from 1E-06 to 513, a ratio of about 5.13E8
    ''' between the largest and the smallest allowed scale.
    ''' </summary>
    Public Const GL_MIN_SCALE As Single = 0.000001
    Public Const GL_MAX_SCALE As Single = 513
    Public waveform_blended_background_drawlist_id As Integer
    ''' <summary>
    ''' Together with RIGHT_OFFSET_PX this adds up to 130 px. If both are taken from a width, an 800
    ''' px area leaves 670 px.
    ''' </summary>
    Public Const LEGEND_OFFSET_PX As Integer = 100

    Public Const RIGHT_OFFSET_PX As Integer = 30
#End Region

    '#####################################################################################################################################
    '#####################################################################################################################################

    Private Declare Function ShellExecute Lib "shell32.dll" Alias "ShellExecuteA" (ByVal hWnd As IntPtr, ByVal lpOperation As String, ByVal lpFile As String, ByVal lpParameters As String, _
                     ByVal lpDirectory As String, ByVal nShowCmd As Integer) As Integer

    ''' <summary>
    ''' Both stay Nothing until a menu item is assigned to them, so reading Checked through them
    ''' before that throws NullReferenceException.
    ''' </summary>
    Public show_h_grid As ToolStripMenuItem
    Public show_v_grid As ToolStripMenuItem

    'Setting variables
    Public sl2_center_t_pos As CheckBox
    Public sl2_data_dir_combo_index As ComboBox
    Public dec_show_in_hex As CheckBox
    Public dec_show_ascii As CheckBox
    Public sl2_after_trig_delay_config As TextBox
    Public sl2_close_sc2_config_after_click As CheckBox
    Public sl2_activate_autorefresh As CheckBox
    Public sl2_sampling_depth_cbo As ComboBox
    Public sl2_sampling_rate_cbo As ComboBox
    Public sl2_refresh_delay_index As ComboBox
    Public sl2_setting_trig_type_cbo As ComboBox
    Public sl2_setting_trig_channel_cbo As ComboBox
    Public sl2_setting_trig_pos_trackbar As TrackBar
    Public sl2_setting_add_trig_marker_cb As CheckBox


End Class
