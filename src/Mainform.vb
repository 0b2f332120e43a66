Imports System.Runtime.InteropServices
Imports System.Runtime.InteropServices.Marshal
Imports Microsoft.Win32
Imports System.IO
Imports System.IO.Ports
Imports System.ComponentModel
Imports System.Threading
Imports System.Drawing.Drawing2D                        'required for collor detecting

Imports System.Globalization                                                        'required for localized number etry seperators
Imports Microsoft.VisualBasic
Imports System.Management

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Public Class Mainform


  Inherits System.Windows.Forms.Form

    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Reassigning a WithEvents field detaches its Handles-clause handlers from the old object and
    ''' attaches them to the new one. Assigning Nothing leaves the handlers attached to nothing.
    ''' </summary>
    Friend WithEvents rtbStatus As System.Windows.Forms.RichTextBox
    ''' <summary>
    ''' A Windows.Forms.Timer raises Tick on the UI thread, and only while the message loop runs. A
    ''' Tick handler may use controls directly, but any long work on the UI thread delays it.
    ''' </summary>
    Friend WithEvents tmrLookForPortChanges As System.Windows.Forms.Timer
    Friend WithEvents ToolStripStatusLabel1 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents StatusStrip1 As System.Windows.Forms.StatusStrip
    Friend WithEvents ToolStrip1 As System.Windows.Forms.ToolStrip
    Friend WithEvents ToolStripButton1 As System.Windows.Forms.ToolStripDropDownButton
    Friend WithEvents SerialPortSetUpToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripDropDownButton1 As System.Windows.Forms.ToolStripDropDownButton
    Friend WithEvents AboutToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Exit_ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MNU_Connect_Disconnect As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TL_DEBUG_ON_OFF As System.Windows.Forms.ToolStripButton
    Friend WithEvents OpenFileDialog2 As System.Windows.Forms.OpenFileDialog
    Friend WithEvents SaveFileDialog1 As System.Windows.Forms.SaveFileDialog
    ''' <summary>
    ''' SerialPort raises DataReceived, ErrorReceived and PinChanged on a secondary thread, not the
    ''' UI thread. DataReceived may fire once for several bytes, or several times for one frame, so
    ''' a frame can arrive split across events.
    ''' </summary>
    Friend WithEvents SerialPort1 As System.IO.Ports.SerialPort
    Friend WithEvents CH6_MOD_No_H_Byte As System.Windows.Forms.ColumnHeader
    Friend WithEvents CH8_Serial_No_B1_H_Byte As System.Windows.Forms.ColumnHeader
    Friend WithEvents CH10_Serial_No_B2_H_Byte As System.Windows.Forms.ColumnHeader
    ''' <summary>
    ''' OvalShape and RectangleShape are not controls. They appear only when added to a
    ''' ShapeContainer such as ShapeContainer1 or ShapeContainer2, which draws them.
    ''' </summary>
    Friend WithEvents LED1_A_G_M As Microsoft.VisualBasic.PowerPacks.OvalShape
    Friend WithEvents LED2_M_GCM As Microsoft.VisualBasic.PowerPacks.OvalShape
    Friend WithEvents ProgressBar1 As System.Windows.Forms.ProgressBar
    Friend WithEvents TrackBar2 As System.Windows.Forms.TrackBar
    Friend WithEvents TextBox3 As System.Windows.Forms.TextBox
    Friend WithEvents CheckBox2 As System.Windows.Forms.CheckBox
    Friend WithEvents Label109 As System.Windows.Forms.Label
    Friend WithEvents ProgressBar3 As System.Windows.Forms.ProgressBar
    Friend WithEvents TextBox5 As System.Windows.Forms.TextBox
    Friend WithEvents GP_PAB_DV_read_settings As System.Windows.Forms.GroupBox
    Friend WithEvents Label113 As System.Windows.Forms.Label
    Friend WithEvents Label112 As System.Windows.Forms.Label
    Friend WithEvents TB_PAB_DV_S_RX_D_C_S_LEVEL As System.Windows.Forms.TextBox
    ''' <summary>
    ''' ProgressBar.Value outside Minimum..Maximum throws ArgumentOutOfRangeException. The same
    ''' applies to every ProgressBar in this form, so any level shown must be within range first.
    ''' </summary>
    Friend WithEvents PB_PAB_DV_S_RX_D_C_S_LEVEL As System.Windows.Forms.ProgressBar
    Friend WithEvents TB_PAB_DV_S_RX_D_C_LEVEL As System.Windows.Forms.TextBox
    Friend WithEvents PB_PAB_DV_S_RX_D_C_LEVEL As System.Windows.Forms.ProgressBar
    Friend WithEvents Label111 As System.Windows.Forms.Label
    Friend WithEvents TB_PAB_DV_S_TX_POWER As System.Windows.Forms.TextBox
    Friend WithEvents PB_PAB_DV_S_TX_POWER As System.Windows.Forms.ProgressBar
    Friend WithEvents TB_PAB_DEV_setup_No_blocks_to_read As System.Windows.Forms.TextBox
    Friend WithEvents BTN_PAB_DEV_setup_No_blocks_to_read As System.Windows.Forms.Button
    Friend WithEvents Btn_PAB_setup_start As System.Windows.Forms.Button
    Friend WithEvents Btn_PAB_setup_stop As System.Windows.Forms.Button
    Friend WithEvents BTN_PAD_DV_READ_settings As System.Windows.Forms.Button
    Friend WithEvents Label104 As System.Windows.Forms.Label
    Friend WithEvents Label103 As System.Windows.Forms.Label
    Friend WithEvents CB_PAB_DV_S_Sign_insuf_as_flag_COND As System.Windows.Forms.CheckBox
    Friend WithEvents CB_PAB_DV_S_Sign_low_as_flag_COND As System.Windows.Forms.CheckBox
    Friend WithEvents Panel6 As System.Windows.Forms.Panel
    Friend WithEvents Label39 As System.Windows.Forms.Label
    Friend WithEvents Label40 As System.Windows.Forms.Label
    Friend WithEvents RB1_CH15 As Microsoft.VisualBasic.PowerPacks.RectangleShape
    Friend WithEvents CheckBox6 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox1 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox7 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox4 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox10 As System.Windows.Forms.CheckBox
    Friend WithEvents Debug_rx_packets_ToolStripDropDownButton2 As System.Windows.Forms.ToolStripDropDownButton
    Friend WithEvents TurnOnRecordFunctionToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TurnOffRecordFunctionClearMemoryToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents DisplayRecordedRxPacketsInDisplayDebugWindowToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ClearStoredRxPacketsFromMemoryToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ShowModulesConnectedToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents BTN_WRTSYS_ACT_CH_UP As System.Windows.Forms.Button
    Friend WithEvents TB_WRTSYS_ACT_CH As System.Windows.Forms.TextBox
    Public WithEvents btn_prt_op As System.Windows.Forms.Button
    Public WithEvents LB_Factory_mode As System.Windows.Forms.Label
    Public WithEvents ToolStripButton2 As System.Windows.Forms.ToolStripDropDownButton
    Public WithEvents PN_background As System.Windows.Forms.Panel
    Public WithEvents PN_draw_area As System.Windows.Forms.Panel
    Public WithEvents PN_SCAN_Bus_blank_panel As System.Windows.Forms.Panel
    Public WithEvents LB_analogue_op As System.Windows.Forms.Label
    Public WithEvents LB_Analog_OP_1 As System.Windows.Forms.Label
    Public WithEvents LB_HW_config As System.Windows.Forms.Label
    Public WithEvents Label_CTM As System.Windows.Forms.Label
    Public WithEvents LB_CTM As System.Windows.Forms.Label
    Public WithEvents BTN_MSCA_WRT As System.Windows.Forms.Button
    Public WithEvents TB_MSCA As System.Windows.Forms.TextBox
    Public WithEvents BTN_read_MSCA As System.Windows.Forms.Button
    Public WithEvents BTN_write_blanking_DT As System.Windows.Forms.Button
    Public WithEvents BTN_read_blanking_DT As System.Windows.Forms.Button
    Public WithEvents RTB_blanking As System.Windows.Forms.RichTextBox
    Public WithEvents Label55 As System.Windows.Forms.Label
    Public WithEvents TB_hystersis_level As System.Windows.Forms.TextBox
    ''' <summary>
    ''' TrackBar.Value must lie within Minimum..Maximum. Assigning a value outside that range throws
    ''' ArgumentOutOfRangeException, so a value is brought into range before it is set here.
    ''' </summary>
    Public WithEvents TBAR_hystersis_level As System.Windows.Forms.TrackBar
    Public WithEvents TB_manual_gain_level As System.Windows.Forms.TextBox
    Public WithEvents TB_auto_gain_level As System.Windows.Forms.TextBox
    Public WithEvents RB_auto_gain As System.Windows.Forms.RadioButton
    Public WithEvents RB_manual_gain As System.Windows.Forms.RadioButton
    Public WithEvents TBAR_manual_gain As System.Windows.Forms.TrackBar
    Public WithEvents TBAR_auto_gain As System.Windows.Forms.TrackBar
    Public WithEvents CB_Hole_detect As System.Windows.Forms.CheckBox
    Public WithEvents RB_dark_mode As System.Windows.Forms.RadioButton
    Public WithEvents RB_light_mode As System.Windows.Forms.RadioButton
    Public WithEvents GB_SCAN_mode As System.Windows.Forms.GroupBox
    Public WithEvents RB_cross_scan As System.Windows.Forms.RadioButton
    Public WithEvents RB_par_scan As System.Windows.Forms.RadioButton
    Public WithEvents BTN_wrt_zero_AN_op As System.Windows.Forms.Button
    Public WithEvents LB_AN_5 As System.Windows.Forms.Label
    Public WithEvents TB_analog_op_level As System.Windows.Forms.TextBox
    Public WithEvents LB_AN_4 As System.Windows.Forms.Label
    Public WithEvents CB_AN_OP_Debug_EN As System.Windows.Forms.CheckBox
    Public WithEvents LB_AN_3 As System.Windows.Forms.Label
    Public WithEvents GB_AN_OP_FN_sel As System.Windows.Forms.GroupBox
    Public WithEvents CBOX_AN_ip_high As System.Windows.Forms.ComboBox
    Public WithEvents CBOX_AN_ip_low As System.Windows.Forms.ComboBox
    Public WithEvents LB_AN_1 As System.Windows.Forms.Label
    Public WithEvents LB_AN_2 As System.Windows.Forms.Label
    Public WithEvents GB_AN_OP_ENable As System.Windows.Forms.GroupBox
    Public WithEvents CB_AN_VI As System.Windows.Forms.ComboBox
    Public WithEvents Label46 As System.Windows.Forms.Label
    Public WithEvents Label29 As System.Windows.Forms.Label
    Public WithEvents RB_AN_op_no As System.Windows.Forms.RadioButton
    Public WithEvents RB_AN_op_yes As System.Windows.Forms.RadioButton
    Public WithEvents RB_DIG_1_OP_F_L As System.Windows.Forms.RadioButton
    Public WithEvents RB_DIG_1_OP_F_H As System.Windows.Forms.RadioButton
    Public WithEvents CB_DIG_1_DEBUG_EN As System.Windows.Forms.CheckBox
    Public WithEvents LB_DIG_1_3 As System.Windows.Forms.Label
    Public WithEvents GB_DIG_1_OP_F As System.Windows.Forms.GroupBox
    Public WithEvents TB_DIG_1_OP_F_Val As System.Windows.Forms.TextBox
    Public WithEvents CBOX_Digital_1_R As System.Windows.Forms.ComboBox
    Public WithEvents CBOX_Digital_1_L As System.Windows.Forms.ComboBox
    Public WithEvents GB_DIG_1_EN As System.Windows.Forms.GroupBox
    Public WithEvents LB_DIG_1_1 As System.Windows.Forms.Label
    Public WithEvents RB_DIG_1_DIS_EN As System.Windows.Forms.RadioButton
    Public WithEvents LB_DIG_1_2 As System.Windows.Forms.Label
    Public WithEvents RB_DIG_1_EN As System.Windows.Forms.RadioButton
    Public WithEvents RB_DIG_2_OP_F_L As System.Windows.Forms.RadioButton
    Public WithEvents RB_DIG_2_OP_F_H As System.Windows.Forms.RadioButton
    Public WithEvents CB_DIG_2_DEBUG_EN As System.Windows.Forms.CheckBox
    Public WithEvents GB_DIG_2_OP_F As System.Windows.Forms.GroupBox
    Public WithEvents TB_DIG_2_OP_F_Val As System.Windows.Forms.TextBox
    Public WithEvents CBOX_Digital_2_R As System.Windows.Forms.ComboBox
    Public WithEvents CBOX_Digital_2_L As System.Windows.Forms.ComboBox
    Public WithEvents GB_DIG_2_EN As System.Windows.Forms.GroupBox
    Public WithEvents Label27 As System.Windows.Forms.Label
    Public WithEvents RB_DIG_2_DIS_EN As System.Windows.Forms.RadioButton
    Public WithEvents Label43 As System.Windows.Forms.Label
    Public WithEvents RB_DIG_2_EN As System.Windows.Forms.RadioButton
    Public WithEvents RB_DIG_3_OP_F_L As System.Windows.Forms.RadioButton
    Public WithEvents RB_DIG_3_OP_F_H As System.Windows.Forms.RadioButton
    Public WithEvents CB_DIG_3_DEBUG_EN As System.Windows.Forms.CheckBox
    Public WithEvents Label44 As System.Windows.Forms.Label
    Public WithEvents GB_DIG_3_OP_F As System.Windows.Forms.GroupBox
    Public WithEvents TB_DIG_3_OP_F_Val As System.Windows.Forms.TextBox
    Public WithEvents CBOX_Digital_3_R As System.Windows.Forms.ComboBox
    Public WithEvents CBOX_Digital_3_L As System.Windows.Forms.ComboBox
    Public WithEvents GB_DIG_3_EN As System.Windows.Forms.GroupBox
    Public WithEvents Label47 As System.Windows.Forms.Label
    Public WithEvents RB_DIG_3_DIS_EN As System.Windows.Forms.RadioButton
    Public WithEvents Label48 As System.Windows.Forms.Label
    Public WithEvents RB_DIG_3_EN As System.Windows.Forms.RadioButton
    Public WithEvents RB_DIG_4_OP_F_L As System.Windows.Forms.RadioButton
    Public WithEvents RB_DIG_4_OP_F_H As System.Windows.Forms.RadioButton
    Public WithEvents CB_DIG_4_DEBUG_EN As System.Windows.Forms.CheckBox
    Public WithEvents Label49 As System.Windows.Forms.Label
    Public WithEvents GB_DIG_4_OP_F As System.Windows.Forms.GroupBox
    Public WithEvents TB_DIG_4_OP_F_Val As System.Windows.Forms.TextBox
    Public WithEvents CBOX_Digital_4_R As System.Windows.Forms.ComboBox
    Public WithEvents CBOX_Digital_4_L As System.Windows.Forms.ComboBox
    Public WithEvents GB_DIG_4_EN As System.Windows.Forms.GroupBox
    Public WithEvents Label50 As System.Windows.Forms.Label
    Public WithEvents RB_DIG_4_DIS_EN As System.Windows.Forms.RadioButton
    Public WithEvents Label51 As System.Windows.Forms.Label
    Public WithEvents RB_DIG_4_EN As System.Windows.Forms.RadioButton
    Public WithEvents BTN_fast_read_settings As System.Windows.Forms.Button
    Public WithEvents BTn_read_start_up_settings As System.Windows.Forms.Button
    Public WithEvents BTN_wrt_blank_DT As System.Windows.Forms.Button
    Public WithEvents BTN_write_output_status As System.Windows.Forms.Button
    Friend WithEvents GB_DIG_4_Delay As System.Windows.Forms.GroupBox
    Friend WithEvents LBL_DIG_4_Delay_off_Unit As System.Windows.Forms.Label
    Friend WithEvents TB_DIG_4_Off_Delay As System.Windows.Forms.TextBox
    Friend WithEvents LBL_DIG_4_Delay_off As System.Windows.Forms.Label
    Friend WithEvents LBL_DIG_4_Delay_Unit As System.Windows.Forms.Label
    Friend WithEvents TB_DIG_4_On_Delay As System.Windows.Forms.TextBox
    Friend WithEvents LBL_DIG_4_Delay As System.Windows.Forms.Label
    Friend WithEvents LBL_DIG_4_OP_F_Val2 As System.Windows.Forms.Label
    Friend WithEvents LBL_DIG_4_OP_F_Val As System.Windows.Forms.Label
    Friend WithEvents TB_DIG_4_OP_F_Val1 As System.Windows.Forms.TextBox
    Friend WithEvents TB_DIG_4_OP_F_Val2 As System.Windows.Forms.TextBox
    Friend WithEvents BeamSpaceing As System.Windows.Forms.ColumnHeader


    '---------------------------------------------------
    '---------------------------------------------------
    ' ######################## GLOBAL VARIABLES ########################
    '--------------------------------------------------- 
    '---------------------------------------------------
    Public factory_mode As Boolean
    ''' <summary>
    ''' Shared, so one language object serves every Mainform instance and every thread that reads
    ''' it.
    ''' </summary>
    Friend Shared zalbefen_langauge As langauge_zalbefen_class


    '################### XML DATA POINTERS and STRUCTURES ##############
    Public Version_description As String
    Public Application_title As String
    'not used  - window taskbar title help_file_name and location of help file
    Public help_file_name As String
    Public help_file_location As String

    Public xml_setting_file_name As String
    Public xml_setting_file_location As String
    Public xml_number_of_supported_languages As Integer
    Public use_xml_langauge_external_settings_file As Boolean
    Private number_of_xml_record_read_in As Integer
    Public user_allowed_to_select_which_xml_file_to_read_in As Boolean
    Public xml_written_language_to_use As Integer           'Encoding numbers detmore the langauge , least bit used to select right to left or left to right defult to english

    '################### Hash and security checks on XML files ############## 

    Public language_Debug_hash_files_results_to_show_status_window As Boolean
    Public language_xml_setting_hash_check_enable As Boolean
    Private approved_hash_method As hash_method
    Private display_hash_in_output_window As Boolean
    Private stop_program_if_there_is_a_security_hash_file_error As Boolean

    '###################bar graph draw setting - graph draw seeting ############## 
    Public pn_colour_beam_blocked As System.Drawing.Color
    Public pn_colour_beam_made As System.Drawing.Color
    Public pn_colour_blanked_beams As System.Drawing.Color

    Private project_debug_tab As Boolean
    Private project_demo_no_comms As Boolean
    Private project_single_scan_run As Boolean
    Public Property debug_buttons As Boolean

    ''' <summary>
    ''' The Modbus RTU CRC-16 starts from 0xFFFF, uses the reflected polynomial 0xA001 and is sent
    ''' low byte first. A receiver discards any frame whose last two bytes do not match.
    ''' </summary>
    Public crc_Modbus_debug As Boolean
    Public read_hardware_config_from_light_curtain As Boolean
    Public Analog_output_fixed_in_current_mode As Boolean

    ''' <summary>
    ''' An auto-implemented property gets a hidden backing field named with a leading underscore,
    ''' here _Debug_mode. No other member of this class may use that name.
    ''' </summary>
    Private Property Debug_mode As Boolean
    'when turned on (MNU_Connect_Disconnect above)  this mode makes some additional options available
    'this may then be saved with the configuration at the time
    'sub called from Setting to run validation code instead of running code in production .NET this is marked as conditional 
    'in order to turn code on and off for development mode this function is called in line below and set in the setting tab 
    ' This should be moved to the settings tab with a radio button to turn on and off debug mode when selected debug panels will be shown
    Private hiddenPages As System.Collections.Generic.List(Of TabPage)
    Private project_stage_1 As Boolean
    Private project_stage_2 As Boolean
    Private project_stage_3 As Boolean
    Private Property speed_Debug_mode As Boolean
    Public scan_cycle_progress_bar_visible As Boolean

    ''' <summary>
    '''setting this boolean  to true will turn on all timing debug folder in the output as well as output a high res counter to the terminal log
    ''' </summary>
    Public timing_debug_mode As Boolean
    Public Disable_Received_chain_debug_form_inject_packet_tool As Boolean
    Public Received_chain_debug_form_inject_packet_tool As Boolean
    Public OutputAndErrorFlagsToolStripMenuItem_show As Boolean
    Public Load_setting_ToolStripMenuItem_debug_show As Boolean
    Public Global_error_reporting As String
    Public serial_port_read_delay_time_out_in_ms As Integer
    Public rx_diagnostic_data_save_display As Boolean
    Public rx_diagnostic_data_save As Boolean                                               'if function is selected in the menu to save recived data then all data recived on serial port is saved to string 
    Public scope_function As Boolean

    '-------------------------------------------------------
    '-------------------------------------------------------
    '----------------locks and update timers----------------
    '-------------------------------------------------------
    '-------------------------------------------------------

    '----------------used plot data to screen commands-------
    Private AccessFormMarshalDelegate1 As AccessFormMarshalDelegate
    Private RX_buffer_Marshal1 As RX_buffer_MarshalDelegate
    Private close_comm_port_no_warning_message_Marshal1 As close_comm_port_no_warning_message_MarshalDelegate
    Private draw_data_plot_buffer_Parrel_scan_Marshal1 As draw_data_plot_buffer_Parrel_scan_MarshalDelegate
    Private draw_data_plot_buffer_cross_scan_Marshal1 As draw_data_plot_buffer_cross_scan_MarshalDelegate
    Private blanking_data_buffer_Marshal1 As blanking_data_MarshalDelegate
    Private RX_rail_status_buffer_Marshal1 As RX_rail_status_buffer_MarshalDelegate
    Private Zalbefen_hash_id_buffer_Marshal1 As Zalbefen_hash_id_MarshalDelegate
    Private RS485_addresss_registers_buffer_Marshal1 As RS485_addresss_registers_MarshalDelegate
    Private light_curtain_settings_buffer_Marshal1 As light_curtain_settings_MarshalDelegate
    Private cycle_time_measurment_read_back_value_Marshal1 As cycle_time_measurment_read_back_value_MarshalDelegate
    Private clear_graphic_display_Marshal1 As clear_graphic_display_MarshalDelegate
    Private clear_led_indicators_Marshal1 As clear_led_indicators_MarshalDelegate
    Private pause_modbus_rs485_comms_in_backaground_process_accepted_Marshal1 As pause_modbus_rs485_comms_in_backaground_process_accepted_MarshalDelegate
    Private Analogue_output_read_back_value_Marshal1 As Analogue_output_read_back_value_MarshalDelegate
    Private Number_of_Physical_straight_beams_in_system_Marshal1 As Number_of_Physical_straight_beams_in_system_MarshalDelegate


    Private Time_out_rs485_counter As Integer
    ''' <summary>
    ''' System.Timers.Timer raises Elapsed on a thread-pool thread unless SynchronizingObject is
    ''' set. A handler therefore cannot use controls directly. It can also start again while the
    ''' previous Elapsed is still running.
    ''' </summary>
    Private WithEvents TX_RX_comms_time_out_check_timer As System.Timers.Timer                   'timer is used to check if the software is still reciving data
    Private TX_RX_comms_time_out_1 As TX_RX_comms_time_out_delegate
    Private Display_update_timer_running As Boolean                                          'if true then the system is still updating the display and no other screen updates will occur
    Private WithEvents Display_update_timer As System.Timers.Timer
    Private Display_update_1 As Display_update_delegate

    '----------------------------------------------------------------------------------------------
    '----------------------------------------------------------------------------------------------
   Private TABControlMainFormtabmenu_Marshall As TABControlMainFormtabmenuDelegate
    ''' <summary>
    ''' A Modbus read request, or a single-register write request, is 8 bytes on the wire: 1 address
    ''' byte, 1 function code, 2 bytes of start address, 2 bytes of count or value, and 2 CRC bytes.
    ''' </summary>
    Private Send_8_byte_packet_no_com_port_thread As Thread

 ''' <summary>
 ''' Stopwatch instance members are not guaranteed thread-safe. Each Stopwatch field here is meant
 ''' to be started, stopped and read from one thread at a time.
 ''' </summary>
 Public timestamp As System.Diagnostics.Stopwatch      ' Threading.stopwatch is used to time diagnostic function
    Public running_timer As System.Diagnostics.Stopwatch               ' Threading.stopwatch is used to time when the connect is running to allow Time up functions to run

    Public ButtonTextOpenPort As String
    Public ButtonTextClosePort As String
    Const ModuleName As String = "SS02 Terminal" 'name used in log files


#Region "# Const - Left Navigation Link Names"

    ''' <summary>
    ''' These are plain strings, so renaming a page in the designer is not caught by the compiler.
    ''' For example, System_info_sl holds the same text as the System_info TabPage field.
    ''' </summary>
    Private Const TB_OP_FLAG_sl As String = "TB_OP_and_Flags_overview"
    Private Const TB_online_overview_sl As String = "TB_online_overview"
    Private Const TB_PAB_DEVICE_SETUP_sl As String = "TB_PAB_DEVICE_SETUP"
    Private Const TB_Byte_Debug_terminal_sl As String = "TB_Byte_Debug_terminal"
    Private Const TB_on_line_help_sl As String = "TB_on_line_help"
    Private Const TB_about_sl As String = "TB_about"
    Private Const TB_empty_page_sl As String = "TB_empty_page"
    Private Const TB_FACTORY_RESET_sl As String = "TB_FACTORY_RESET"
    Private Const TB_RS485_SET_UP_sl As String = "TB_RS485_SET_UP"
    Private Const System_info_sl As String = "System_info"
    Private Const TB_EXIT_sl As String = "EXIT"

    Private Const WriteSystemDataToPAB As String = "WriteSystemDataToPAB"
    Private Const SaveSetting As String = "SaveSetting"
    Private Const LoadSetting As String = "LoadSetting"

    ''' <summary>
    ''' Test mode on pairs with the text saying the transmitter is OFF, and test mode off with ON.
    ''' Both strings have two spaces before the last word, which matters if the text is ever
    ''' compared.
    ''' </summary>
    Private Const PAB_setup_Test_mode_on As String = "Transmitter Is Turned  OFF"
    Private Const PAB_setup_Test_mode_off As String = "Transmitter Is Turned  ON"

    Private Const PAB_setup_Output_forced_on As String = "Output : FORCED ON"
    Private Const PAB_setup_Output_forced_off As String = "Output : FORCED OFF"

#End Region

#Region "Global varables"
    ''' <summary>
    ''' The baud rate sets the character time: 11 / baud seconds per character. That is 1.146 ms at
    ''' 9600 baud and 0.0955 ms at 115200.
    ''' </summary>
    Friend Serial_communication_baud_rate As Integer
  ''' <summary>
  ''' If these values go to SerialPort.ReadTimeout or WriteTimeout, -1 (SerialPort.InfiniteTimeout)
  ''' waits forever. Any other negative value throws ArgumentOutOfRangeException.
  ''' </summary>
  Friend MODBUS_wait_before_TX_RX_op_time_out_for_normal_operations_in_milliseconds As Integer
    Friend MODBUS_write_time_out_for_normal_operations_in_milliseconds As Integer
    Friend MODBUS_read_time_out_for_normal_operations_in_milliseconds As Integer
    ''' <summary>
    ''' Modbus RTU frames must be separated by at least 3.5 character times of bus silence. With
    ''' 11-bit characters at 9600 baud that is 3.5 × 11 / 9600 s ≈ 4.0 ms. Above 19200 baud the
    ''' standard fixes the gap at 1.75 ms.
    ''' </summary>
    Friend MODBUS_delay_between_two_modbus_commmunication_frame_sequences As Integer
    Friend MODBUS_time_out_for_search_operations_in_milliseconds As Integer
    Friend MODBUS_countinous_crc_error_count_before_closing_comm_port As Integer


    ''' <summary>
    ''' These counters are ULong because VB checks for overflow by default. An Integer counter would
    ''' throw at 2,147,483,647, which at 100 transactions a second is about 248 days of running. A
    ''' ULong at the same rate lasts billions of years.
    ''' </summary>
    Friend MODBUS_count_of_tx_rx_actions As ULong
    ''' <summary>
    ''' A 64-bit value is read and written in one step only in a 64-bit process. In a 32-bit
    ''' process, a thread reading this while another thread updates it can see half of the update.
    ''' </summary>
    Friend MODBUS_count_of_CRC_errors As ULong

    Friend crc_display_limit As Integer


    Public system_info_module_config() As String  '+to store system_info 0=light curtain 1 = com module  NOT USED USE FULL in application BUT MAY CONFUSE INDEX OF WHICH MODULE IS WHICH DATA
    Public display_tab_config As Byte() ' stores which tabs to show the mod config of the connected light curtain

    Public list_of_months() As String
    Public wk_10x() As String
    Public wk_1x() As String
    Public software_version_major() As String
    Public software_version_minor() As String

    Private TABControlMainFormtabmenu_selected As String 'name of page to change to when class is calledfrom another thread to change focus





    Friend MyMainForm As Mainform

    Friend MyPortSettingsDialog As PortSettingsDialog
    Friend UserPort1 As ComPorts
    Friend com_port_info As Com_Port_Information
    ''' <summary>
    ''' As with the pn_colour fields, these are Color.Empty, fully transparent, until assigned.
    ''' </summary>
    Private colorReceive As Color
    Private colorTransmit As Color

    Private maximumTextBoxLength As Integer          'maximum lenght of texboxes

    Private connection_to_serial_device_approved As Boolean 'set to true if user has accpeted they want to close comms even through code is still sending data out program will continue to just empty

    ''' <summary>
    ''' On Modbus, 0 is the broadcast address and 1 to 247 are individual slaves. A Byte can also
    ''' hold 248 to 255, which the protocol reserves.
    ''' </summary>
    Friend rs485_address_as_byte As Byte    'is the address as set by user on screen
    Public master_ui_thread As Thread
    Private dont_save_to_eeprom_obsolete_version As Boolean ' if message of error fire more the 3 times the port will close to stop sending any mor emessages this wil lstop any danger to EEPROM been writen to constantly


    Private receiveBuffer As String   ' String variable   to store data had been received so far
    Private savedOpenPortOnStartup As Boolean
    Private userInputIndex As Integer
    Private Machine_sent_data As Boolean
    Public Coms_status_strip_string As String
    ''' <summary>
    ''' At class level, Dim declares a Private field, the same as the Private fields around it.
    ''' </summary>
    Dim RxBufferCounter As Integer                                                                  'number of buffer data reads in one menthod call
    Dim RxBuffer As String                                                                                  'storage for Rx data stream

    Dim selectedPortState As String                 ' Used to show status of serial port such as OPEN or CLOSED
    Dim message_bar_message As String
    Dim record_receiver_data As Boolean
    Dim received_data_storage_string As String
    Dim received_data_storage_string_number_of_commands As Integer
    Dim number_of_command_sent_out_saving_data As Integer
    Dim PAB_SET_DV_channel_force_set__read_as_input_from_PAB As Boolean
    Dim counter_RX_buffer_anti_run As Integer

    ''' <summary>
    ''' Kept as Single because character times are fractional. One 11-bit character at 9600 baud
    ''' lasts 11 / 9600 s ≈ 1.146 ms, which an Integer would round to 1.
    ''' </summary>
    Dim system_tick_time_in_ms As Single    ' time in ms between the current com port speed and packets
    Dim rx_speed As String          'strign reps rx data
    Dim rx_coms_test_buffer As String      'Used to test incoming string is not comming in at a rate to fast to display


    Private compile_run_mode As compile_run_mode_type


    ''' <summary>
    ''' A TextWriterTraceListener writes through a buffered writer. Text reaches the file only on
    ''' Flush or Close, or on every write when Trace.AutoFlush is True.
    ''' </summary>
    Private mydebugWriter As System.Diagnostics.TextWriterTraceListener
    Private Property tabs_on_mode As Boolean              'if false then tabs will be hidden if true they will be displayed
    Public timing_debug_mode_running As Boolean
#End Region

    Private application_running As Boolean

#Region "File messaging Varables & consts"
    Private file_header_version_number As String
    Private file_header_version_description As String
    Private file_header_security_hash As String

    Private file_header_text As String

#End Region

#Region "#      Importa"

    ''' <summary>
    ''' Only GetWindowLong and ShowWindow are declared with SetLastError. Marshal.GetLastWin32Error
    ''' is meaningful after those two calls, but not after SetWindowLong.
    ''' </summary>
    <DllImport("user32.dll", EntryPoint:="SetWindowLong")>
    Private Shared Function SetWindowLong(ByVal hWnd As IntPtr,
       ByVal nIndex As Integer, ByVal dwNewLong As IntPtr) As Integer
    End Function

    ' Get windows attributy
    <DllImport("user32.dll", EntryPoint:="GetWindowLong", SetLastError:=True)>
    Private Shared Function GetWindowLong(ByVal hWnd As IntPtr,
        ByVal nIndex As Integer) As Integer
    End Function

    ' Function show a window
    <DllImport("user32.dll", EntryPoint:="ShowWindow", SetLastError:=True)>
    Private Shared Function ShowWindow(ByVal hWnd As IntPtr,
        ByVal nCmdShow As Integer) As Boolean
    End Function

#End Region

#Region "# Const"

    ''' <summary>
    ''' GWL_EXSTYLE selects the extended style word. WS_EX_APPWINDOW gives the window a taskbar
    ''' button, and WS_EX_TOOLWINDOW keeps it off the taskbar and out of Alt+Tab. The shell reads
    ''' these when the window is shown, so a changed style takes effect once the window is hidden
    ''' and shown again with SW_SHOW.
    ''' </summary>
    Private Const GWL_EXSTYLE As Integer = (-20)
    Private Const WS_EX_APPWINDOW As Integer = &H40000
    Private Const WS_EX_TOOLWINDOW As Integer = &H80
    Private Const SW_SHOW As Integer = 5

#End Region

    Private graphics_font_arial_7 As Font
    Private AutoScaleBaseSize_run_once As Boolean

    <DllImport("Gdi32.dll", EntryPoint:="GetDeviceCaps")>
    Private Shared Function GetDeviceCaps(ByVal hDC As IntPtr,
        ByVal nIndex As Integer) As Integer
    End Function

    ''' <summary>
    ''' The device context returned by CreateDC belongs to the caller and stays allocated until
    ''' DeleteDC is called on it.
    ''' </summary>
    <DllImport("Gdi32.dll", EntryPoint:="CreateDC")>
    Private Shared Function CreateDC(ByVal lpszDriver As String,
        ByVal lpszDeviceName As String,
        ByVal lpszOutput As String,
        ByVal devMode As IntPtr) As IntPtr
    End Function


    ''' <summary>
    ''' These are GetDeviceCaps indexes for pixels per logical inch, horizontally and vertically.
    ''' The result is 96 at 100% display scaling and 144 at 150%.
    ''' </summary>
    Const LOGPIXELSX As Integer = 88
    Const LOGPIXELSY As Integer = 90

    Public zalbefen_langauge_commands(,) As String

    Private XML_error_caught As Boolean
    Private debug_text_Marshal1 As debug_text_MarshalDelegate

    Private count_of_invalid_access_attempts As Integer
    Private disconnect_count As Integer
    Private Open_comport As Boolean

    ''' <summary>
    ''' Same rule as TX_RX_comms_time_out_check_timer: Elapsed arrives off the UI thread and calls
    ''' can overlap.
    ''' </summary>
    Private WithEvents warning_message_timer As System.Timers.Timer

    Private file_stream_timing_data As System.IO.Stream
    Private file_stream_timing_data_filename As String
    Private file_stream_timing_data_is_open As Boolean                            ' if boolean it true then there is a file open and ready to be writen to otherwise the command will be ignored

    Private TX_RX_comms_time_out_trip As Boolean
    'TX_RX_comms_time_out_trip is set to ture when a message
    '(in this case a Get shared data ack checked for TX message type is returned from the RX comms module
    'if set to false then this stops a number of high speed events ( number of events in TX message )
    'from continuously proccessing the time out and send a single error responce ant that but also
    'displays an error message on screen and a number of display items need to update their content with a zero / default value
    'these are not updated every time teh error flag is set otherwise there would be a high-volume high-speed
    'number of false error calls on screen to make it visiable to user


    Public Test_worker_Thread_background As System.Threading.Thread
    ''' <summary>
    ''' UInt16 is not CLS-compliant, so each public UInt16 field needs CLSCompliant(False). Modbus
    ''' register addresses are 16 bits, 0 to 65535, and the wire address is zero-based. Register
    ''' 40001 in the common 4xxxx notation is sent as 0x0000.
    ''' </summary>
    <CLSCompliant(False)>
    Public Modbus_table_index_from_address_0000_for_settings As UInt16
    <CLSCompliant(False)>
    Public Modbus_table_address_for_curtain_settings_bits As UInt16
    <CLSCompliant(False)>
    Public Modbus_table_address_for_RS485_addresss As UInt16
    <CLSCompliant(False)>
    Public Modbus_table_address_for_Minimum_Coherent_area_size As UInt16
    <CLSCompliant(False)>
    Public Modbus_table_address_for_ZALBEFEN_ID_HASH As UInt16
    <CLSCompliant(False)>
    Public Modbus_table_address_for_Software_version As UInt16
    <CLSCompliant(False)>
    Public Modbus_table_address_for_start_of_blanking_data As UInt16
    <CLSCompliant(False)>
    Public Modbus_table_address_for_RX_rail_status As UInt16

    <CLSCompliant(False)>
    Public Modbus_table_address_for_Number_of_Physical_straight_beams_in_system As UInt16

    ''' <summary>
    ''' A single Modbus register read returns at most 125 registers. That is 250 data bytes, and
    ''' with address, function, byte count and CRC it makes a 255-byte response. A block starting
    ''' here that is longer than 125 registers needs several reads.
    ''' </summary>
    <CLSCompliant(False)>
    Public Modbus_table_address_for_start_of_Output_Parrel_scan_data As UInt16
    <CLSCompliant(False)>
    Public Modbus_table_address_for_start_of_cross_down_beam_scan_data As UInt16
    <CLSCompliant(False)>
    Public Modbus_table_address_for_start_of_cross_up_beam_scan_data As UInt16

    <CLSCompliant(False)>
    Public Modbus_table_address_for_Analogue_output_read_back_value As UInt16                               'the analogue output of  the litcrutain
    <CLSCompliant(False)>
    Public Modbus_table_address_for_cycle_time_measurment_read_back_value As UInt16                     'the cycle time writen by the software is running out side of the light curtain
    <CLSCompliant(False)>
    Public Modbus_table_address_for_beam_spaceing As UInt16

    Public blanking_data_holder As blanking_data_class

    Public light_curtain_beam_data_array As util_light_curtain_beam_data_array_structure
    Public light_curtain_beam_data_array_previous_read As util_light_curtain_beam_data_array_structure
    Public light_curtain_beam_data_registers As util_Modbus_read_data_structure                         'holds register value read by the mod bust registers defines
    Public light_curtain_beam_data_registers_previous_read As util_Modbus_read_data_structure
    Public light_curtain_blanking_registers As util_Modbus_read_data_structure
    Public light_curtain_blanking_registers_previous_read As util_Modbus_read_data_structure
    Public light_curtain_blanking_data_array As util_light_curtain_beam_data_array_structure    ' array on blanking and Dy status reported by the modbus
    Public Output_status_registers As util_Modbus_read_data_structure
    Public Output_status_registers_previous_read As util_Modbus_read_data_structure
    Public output_status_display_data As output_status_structure

    Public Zalbefen_hash_id_registers As util_Modbus_read_data_structure
    Public Software_version_registers As util_Modbus_read_data_structure
    Public RS485_addresss_registers As util_Modbus_read_data_structure
    Public Minimum_Coherent_area_size_registers As util_Modbus_read_data_structure
    Public light_curtain_settings_registers_read As util_Modbus_read_data_structure         'use to store current modbus settigns in curtain used as returned as a buffer
    Public light_curtain_settings_registers_new_write As util_Modbus_read_data_structure   'used to store the new data set by user to light curtain to be writen to the light  curtain
    Public light_curtain_settings_registers_previous_read As Modbus_read_data_class      'thie is the origonal last read back from the lightcurtan

    ''' <summary>
    ''' Array fields start as Nothing. Indexing one before it is sized or assigned throws
    ''' NullReferenceException, and this applies to every array declared in this class.
    ''' </summary>
    Public light_curtain_settings_array_data() As util_light_curtain_settings_array_data_structure            'storees incomming settings data as well as last read off to a devices
    Public light_curtain_settings_processed As light_curtain_settings_index_structure                                     ' structure used for light_curtain_settings_array_data
    Public light_curtain_configuration As light_curtain_configuration_structure


    Public Analogue_output_read_back_value As setting_type_UINT16

    Private beam_pattern() As Boolean   'stores light setting light if it is swithed on or off on connected firmware 
    ''' <summary>
    ''' Like tmrLookForPortChanges, Tick runs on the UI thread, so its handler shares time with
    ''' painting and input.
    ''' </summary>
    Public WithEvents tick_count As System.Windows.Forms.Timer
    Public tick_counter As Integer
    Public postive_tick As Boolean
    Public stopwatch As System.Diagnostics.Stopwatch
    Public refresh_time As System.Diagnostics.Stopwatch


    Public move_with_left_markers As Boolean
    Public display_size As display_size_struc
    ''' <summary>
    ''' Shared, so every Mainform instance and every thread sees the same cross-beam data object.
    ''' </summary>
    Public Shared cross_beam_data As cross_beam_data_class
    Public light_curtain_Firmware_details_COMS_module_16bytes() As Byte                               'store software Firmware version  and data from module
    Public light_curtain_Firmware_details_Light_curtain_module_16bytes() As Byte
    Public light_curtain_firmwareVersionNumber As Integer                                                  '//Firmware version number holds in loswer device to determe type of response from lower modukle
    Private draw_data_plot_auto_draw_active As Boolean

    ''' <summary>
    ''' Pen, like the Font in graphics_font_arial_7, holds a GDI+ handle and is IDisposable. When
    ''' one of these fields is replaced, the old instance has to be disposed, or its handle stays
    ''' allocated until finalization.
    ''' </summary>
    Public pn_green_10 As System.Drawing.Pen
    Public pn_red_1 As System.Drawing.Pen
    Public pn_blue_1 As System.Drawing.Pen
    Public pn_green_1 As System.Drawing.Pen
    Public pn_black_1 As System.Drawing.Pen
    Public pn_blue_10 As System.Drawing.Pen
    Public cycle_count As Integer                            '//used to count the numeber of time the light curtain sensor array is read to the fifo internal data base
    Public play_count As Integer                            '//used to show how many cycle time has be plotted
    Public number_lines_written As Integer                    'store number of lines writen to screen in plot
    Public pn_orange__draw As Pen
    Public pn_black_draw As Pen
    Public pn_brown_draw As Pen
    Public pn_red_draw As Pen

    Public pn_black_draw_third As Pen
    Public pn_brown_draw_third As Pen
    Public pn_up_draw_third As Pen
    Public pn_down_draw_third As Pen


    Public pn_blue_draw As Pen
    Public plot_scaling_mode As ploting_mode_enum

    Public first_run_scan_complete As Boolean

    Public change_check_counter As Integer
    Public setup_worker_Thread_background As System.Threading.Thread
    Public background_work_data_pump_read_light_curtain As backgroundworker_varables_for_light_curtain_class

    Public graphic_settings As graphic_settings_class


    Private display_msgbox_errors_from_faulty_modbus_communications As Boolean
    Private num_beams_up_on_display As Boolean                                              'true mens number just dispaly number of beams otherwise give number of instance that ahs been crossed

    Public CBOX_AN_ip_combibox__str_array() As String
    Public CBOX_digital_op_combibox__str_array() As String

    ''' <summary>
    ''' ComboBox.SelectedIndex is an Integer and is -1 when nothing is selected. Neither -1 nor
    ''' values above 255 fit a Byte, and CByte throws OverflowException on them.
    ''' </summary>
    Public Analogue_comibox_ip_high_last_setting As Byte            'stores last settign from struc
    Public Analogue_comibox_ip_low_last_setting As Byte
    Public Digital_1_L_comibox_last_setting As Byte
    Public Digital_1_R_comibox_last_setting As Byte
    Public Digital_2_L_comibox_last_setting As Byte
    Public Digital_2_R_comibox_last_setting As Byte

    Public Digital_3_L_comibox_last_setting As Byte
    Public Digital_3_R_comibox_last_setting As Byte

    Public Digital_4_L_comibox_last_setting As Byte
    Public Digital_4_R_comibox_last_setting As Byte

    Public CBOX_AN_VI_combibox__str_array() As String
    Public Analogue_comibox_VI_last_setting As Byte
    Public first_time_set_Analogue_comibox_VI As Boolean


    Private general_setup_button_pressed_update_in_progress As Boolean      'if true then the buttons to write data to the tab are up datping flags correctly

    Private TB_auto_gain_level_value As Integer                             'stores the values read before update this value correction if it has changed
    Private TB_auto_gain_level_updated As Integer                           'stores updated value '
    Private TB_manual_gain_level_value As Integer
    Private TB_manual_gain_level_updated As Integer
    Public TBAR_count As Integer
    Private TB_hystersis_level_value As Integer
    Private TB_hystersis_level_updated As Integer
    Private TB_MSCA_value As Integer
    Private TB_MSCA_updated As Integer

    Private TB_analog_op_level_error As textbox_keyboard_input                                               ' stores all start additional_variables
    ' stores TB_AN_RUNNING_AVERAGE_VALUE_error
    Private TB_AN_RUNNING_AVERAGE_VALUE_error As textbox_keyboard_input

    Private TB_DIG_1_OP_F_Val_error As textbox_keyboard_input
    Private TB_DIG_1_OP_F_Val1_error As textbox_keyboard_input
    Private TB_DIG_1_OP_F_Val2_error As textbox_keyboard_input
    Private TB_DIG_1_Off_Delay_error As textbox_keyboard_input                                               ' stores all start additional_variables

    'Digital tab 2
    Private TB_DIG_2_OP_F_Val_error As textbox_keyboard_input
    Private TB_DIG_2_OP_F_Val1_error As textbox_keyboard_input
    Private TB_DIG_2_OP_F_Val2_error As textbox_keyboard_input
    'Digital tab 3
    Private TB_DIG_3_OP_F_Val_error As textbox_keyboard_input
    Private TB_DIG_3_OP_F_Val1_error As textbox_keyboard_input
    Private TB_DIG_3_OP_F_Val2_error As textbox_keyboard_input

    'Digital tab 4
    Private TB_DIG_4_OP_F_Val_error As textbox_keyboard_input
    Private TB_DIG_4_OP_F_Val1_error As textbox_keyboard_input
    Private TB_DIG_4_OP_F_Val2_error As textbox_keyboard_input


    Private last_position_of_position_scroll_bar As Integer

    Private cross_beam_debug_running As Boolean
    Private scan_results() As modbus_search_result

    Public load_error_dialog_report As String     'system wide usage


End Class
