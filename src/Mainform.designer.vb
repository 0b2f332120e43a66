Partial Class Mainform
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()>
    Public Sub New()
        InitializeComponent()
    End Sub

    'Required by the Windows Form Designer. Sizes and places every control of the form.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.tmrLookForPortChanges = New System.Windows.Forms.Timer(Me.components)
        Me.tick_count = New System.Windows.Forms.Timer(Me.components)
        Me.SerialPort1 = New System.IO.Ports.SerialPort(Me.components)
        Me.OpenFileDialog2 = New System.Windows.Forms.OpenFileDialog()
        Me.SaveFileDialog1 = New System.Windows.Forms.SaveFileDialog()
        Me.ToolStrip1 = New ToolStrip()
        Me.ToolStripButton1 = New ToolStripDropDownButton()
        Me.SerialPortSetUpToolStripMenuItem = New ToolStripMenuItem()
        Me.SearchForZalbefenLightCurtainOnModbusToolStripMenuItem = New ToolStripMenuItem()
        Me.MNU_Connect_Disconnect = New ToolStripMenuItem()
        Me.LoadConfigurationToolStripMenuItem = New ToolStripMenuItem()
        Me.SaveConfigurationToolStripMenuItem = New ToolStripMenuItem()
        Me.Exit_ToolStripMenuItem = New ToolStripMenuItem()
        Me.ToolStripButton2 = New ToolStripDropDownButton()
        Me.OnlineOverviewToolStripMenuItem = New ToolStripMenuItem()
        Me.SystemInformationToolStripMenuItem = New ToolStripMenuItem()
        Me.StatusMessagesToolStripMenuItem = New ToolStripMenuItem()
        Me.ColourPreferenceToolStripMenuItem = New ToolStripMenuItem()
        Me.LanguageToolStripMenuItem = New ToolStripMenuItem()
        Me.ToolStripDropDownButton1 = New ToolStripDropDownButton()
        Me.HelpToolStripMenuItem = New ToolStripMenuItem()
        Me.AboutToolStripMenuItem = New ToolStripMenuItem()
        Me.Debug_rx_packets_ToolStripDropDownButton2 = New ToolStripDropDownButton()
        Me.TurnOnRecordFunctionToolStripMenuItem = New ToolStripMenuItem()
        Me.TurnOffRecordFunctionClearMemoryToolStripMenuItem = New ToolStripMenuItem()
        Me.DisplayRecordedRxPacketsInDisplayDebugWindowToolStripMenuItem = New ToolStripMenuItem()
        Me.ClearStoredRxPacketsFromMemoryToolStripMenuItem = New ToolStripMenuItem()
        Me.ShowModulesConnectedToolStripMenuItem = New ToolStripMenuItem()
        Me.OutputAndFlagsToolStripMenuItem = New ToolStripMenuItem()
        Me.TL_DEBUG_ON_OFF = New ToolStripButton()
        Me.StatusStrip1 = New StatusStrip()
        Me.ToolStripStatusLabel1 = New ToolStripStatusLabel()
        Me.ToolStripStatusLabel2 = New ToolStripStatusLabel()
        Me.TablessControl1 = New GartaLio.TablessControl()
        Me.Onlineview = New TabPage()
        Me.System_info = New TabPage()
        Me.Search_for_RS485_modbus_device = New TabPage()
        Me.STATUS_messages = New TabPage()
        Me.PN_background = New Panel()
        Me.CB_display_inverse = New CheckBox()
        Me.PN_draw_area = New Panel()
        Me.PICTBOX_graph_draw_area = New PictureBox()
        Me.Label5 = New Label()
        Me.VSB_SIZE = New VScrollBar()
        Me.Label6 = New Label()
        Me.VSB_Position = New VScrollBar()
        Me.Label34 = New Label()
        Me.LB_maxv = New Label()
        Me.Label30 = New Label()
        Me.LB_minv = New Label()
        Me.GB_IO_status = New GroupBox()
        Me.ShapeContainer1 = New Microsoft.VisualBasic.PowerPacks.ShapeContainer()
        Me.LED_SIGNALOK = New Microsoft.VisualBasic.PowerPacks.OvalShape()
        Me.Label35 = New Label()
        Me.Digital_output_LED_1 = New Microsoft.VisualBasic.PowerPacks.OvalShape()
        Me.LB_Dig_op_1 = New Label()
        Me.Digital_output_LED_2 = New Microsoft.VisualBasic.PowerPacks.OvalShape()
        Me.LB_Dig_op_2 = New Label()
        Me.Digital_output_LED_3 = New Microsoft.VisualBasic.PowerPacks.OvalShape()
        Me.LB_Dig_op_3 = New Label()
        Me.Digital_output_LED_4 = New Microsoft.VisualBasic.PowerPacks.OvalShape()
        Me.LB_Dig_op_4 = New Label()
        Me.Digital_input_LED_1 = New Microsoft.VisualBasic.PowerPacks.OvalShape()
        Me.LB_Dig_ip_1 = New Label()
        Me.LB_Analog_OP_1 = New Label()
        Me.LB_analogue_op = New Label()
        Me.Label_CTM = New Label()
        Me.LB_CTM = New Label()
        Me.LB_Factory_mode = New Label()
        Me.CB_Save_to_EEPROM = New CheckBox()
        Me.TABC_Settings = New TabControl()
        Me.PB_SCAN_cycle = New GartaLio.Custom_progressbar()
        Me.PN_FIle_IO = New Panel()
        Me.Label73 = New Label()
        Me.LB_FILE_IO_Dialog = New Label()
        Me.PB_FILE_IO_Dialog = New GartaLio.Custom_progressbar()
        Me.TB_gen_setup = New TabPage()
        Me.TB_A_OP = New TabPage()
        Me.TB_DO_1 = New TabPage()
        Me.TB_DO_2 = New TabPage()
        Me.TB_DO_3 = New TabPage()
        Me.TB_DO_4 = New TabPage()
        Me.TB_DEBUG = New TabPage()
        Me.GroupBox2 = New GroupBox()
        Me.ShapeContainer2 = New Microsoft.VisualBasic.PowerPacks.ShapeContainer()
        Me.RB_manual_gain = New RadioButton()
        Me.Label14 = New Label()
        Me.LED2_M_G_C_M = New Microsoft.VisualBasic.PowerPacks.OvalShape()
        Me.TBAR_manual_gain = New TrackBar()
        Me.TB_manual_gain_level = New TextBox()
        Me.Label16 = New Label()
        Me.Label41 = New Label()
        Me.Label52 = New Label()
        Me.Label24 = New Label()
        Me.RB_auto_gain = New RadioButton()
        Me.Label15 = New Label()
        Me.LED1_Automatic_gain_control_mode = New Microsoft.VisualBasic.PowerPacks.OvalShape()
        Me.TBAR_auto_gain = New TrackBar()
        Me.TB_auto_gain_level = New TextBox()
        Me.Label13 = New Label()
        Me.Label21 = New Label()
        Me.Label17 = New Label()
        Me.Label20 = New Label()
        Me.Label55 = New Label()
        Me.TBAR_hystersis_level = New TrackBar()
        Me.TB_hystersis_level = New TextBox()
        Me.Label54 = New Label()
        Me.Label19 = New Label()
        Me.Label18 = New Label()
        Me.GB_SCAN_mode = New GroupBox()
        Me.RB_par_scan = New RadioButton()
        Me.Label4 = New Label()
        Me.RB_cross_scan = New RadioButton()
        Me.Label1 = New Label()
        Me.GroupBox1 = New GroupBox()
        Me.RB_light_mode = New RadioButton()
        Me.Label56 = New Label()
        Me.RB_dark_mode = New RadioButton()
        Me.Label12 = New Label()
        Me.CB_Hole_detect = New CheckBox()
        Me.Label11 = New Label()
        Me.GB_MSCA = New GroupBox()
        Me.TB_MSCA = New TextBox()
        Me.BTN_read_MSCA = New Button()
        Me.BTN_MSCA_WRT = New Button()
        Me.GB_blanking = New GroupBox()
        Me.RTB_blanking = New RichTextBox()
        Me.BTN_read_blanking_DT = New Button()
        Me.BTN_write_blanking_DT = New Button()
        Me.GB_AN_OP_ENable = New GroupBox()
        Me.RB_AN_op_yes = New RadioButton()
        Me.Label46 = New Label()
        Me.RB_AN_op_no = New RadioButton()
        Me.Label29 = New Label()
        Me.Label42 = New Label()
        Me.CB_AN_VI = New ComboBox()
        Me.GB_AN_OP_FN_sel = New GroupBox()
        Me.LB_AN_1 = New Label()
        Me.CBOX_AN_ip_high = New ComboBox()
        Me.LB_AN_2 = New Label()
        Me.CBOX_AN_ip_low = New ComboBox()
        Me.LBL_AN_SPEED_MIN = New Label()
        Me.LBL_AN_SPEED_MAX = New Label()
        Me.TB_AN_IN_HIGH_SPEED_LOW = New TextBox()
        Me.TB_AN_IN_HIGH_SPEED_HIGH = New TextBox()
        Me.LB_AN_IN_HIGH_UNIT = New Label()
        Me.TB_AN_IN_LOW_SPEED_LOW = New TextBox()
        Me.TB_AN_IN_LOW_SPEED_HIGH = New TextBox()
        Me.LB_AN_IN_LOW_UNIT = New Label()
        Me.GB_AN_Filter = New GroupBox()
        Me.LB_AN_Running_Average = New Label()
        Me.TB_AN_Running_Average_Value = New TextBox()
        Me.LB_AN_Running_Average_Unit = New Label()
        Me.GB_AN_OP_Debug = New GroupBox()
        Me.CB_AN_OP_Debug_EN = New CheckBox()
        Me.LB_AN_3 = New Label()
        Me.LB_AN_4 = New Label()
        Me.TB_analog_op_level = New TextBox()
        Me.LB_AN_5 = New Label()
        Me.BTN_wrt_zero_AN_op = New Button()
        Me.GB_DIG_1_EN = New GroupBox()
        Me.RB_DIG_1_EN = New RadioButton()
        Me.LB_DIG_1_2 = New Label()
        Me.RB_DIG_1_DIS_EN = New RadioButton()
        Me.LB_DIG_1_1 = New Label()
        Me.GB_DIG_1_OP_F = New GroupBox()
        Me.CBOX_Digital_1_L = New ComboBox()
        Me.CBOX_Digital_1_R = New ComboBox()
        Me.TB_DIG_1_OP_F_Val = New TextBox()
        Me.LBL_DIG_1_OP_F_Val = New Label()
        Me.TB_DIG_1_OP_F_Val1 = New TextBox()
        Me.LBL_DIG_1_OP_F_Val2 = New Label()
        Me.TB_DIG_1_OP_F_Val2 = New TextBox()
        Me.GB_DIG_1_Delay = New GroupBox()
        Me.LBL_DIG_1_Delay = New Label()
        Me.TB_DIG_1_On_Delay = New TextBox()
        Me.LBL_DIG_1_Delay_Unit = New Label()
        Me.LBL_DIG_1_Delay_off = New Label()
        Me.TB_DIG_1_Off_Delay = New TextBox()
        Me.LBL_DIG_1_Delay_off_Unit = New Label()
        Me.GB_DIG_1_Debug = New GroupBox()
        Me.CB_DIG_1_DEBUG_EN = New CheckBox()
        Me.LB_DIG_1_3 = New Label()
        Me.RB_DIG_1_OP_F_L = New RadioButton()
        Me.RB_DIG_1_OP_F_H = New RadioButton()
        Me.GB_DIG_2_EN = New GroupBox()
        Me.RB_DIG_2_EN = New RadioButton()
        Me.Label43 = New Label()
        Me.RB_DIG_2_DIS_EN = New RadioButton()
        Me.Label27 = New Label()
        Me.GB_DIG_2_OP_F = New GroupBox()
        Me.CBOX_Digital_2_L = New ComboBox()
        Me.CBOX_Digital_2_R = New ComboBox()
        Me.TB_DIG_2_OP_F_Val = New TextBox()
        Me.LBL_DIG_2_OP_F_Val = New Label()
        Me.TB_DIG_2_OP_F_Val1 = New TextBox()
        Me.LBL_DIG_2_OP_F_Val2 = New Label()
        Me.TB_DIG_2_OP_F_Val2 = New TextBox()
        Me.GB_DIG_2_Delay = New GroupBox()
        Me.LBL_DIG_2_Delay = New Label()
        Me.TB_DIG_2_On_Delay = New TextBox()
        Me.LBL_DIG_2_Delay_Unit = New Label()
        Me.LBL_DIG_2_Delay_off = New Label()
        Me.TB_DIG_2_Off_Delay = New TextBox()
        Me.LBL_DIG_2_Delay_off_Unit = New Label()
        Me.GB_DIG_2_Debug = New GroupBox()
        Me.CB_DIG_2_DEBUG_EN = New CheckBox()
        Me.Label26 = New Label()
        Me.RB_DIG_2_OP_F_L = New RadioButton()
        Me.RB_DIG_2_OP_F_H = New RadioButton()
        Me.GB_DIG_3_EN = New GroupBox()
        Me.RB_DIG_3_EN = New RadioButton()
        Me.Label48 = New Label()
        Me.RB_DIG_3_DIS_EN = New RadioButton()
        Me.Label47 = New Label()
        Me.GB_DIG_3_OP_F = New GroupBox()
        Me.CBOX_Digital_3_L = New ComboBox()
        Me.CBOX_Digital_3_R = New ComboBox()
        Me.TB_DIG_3_OP_F_Val = New TextBox()
        Me.LBL_DIG_3_OP_F_Val = New Label()
        Me.TB_DIG_3_OP_F_Val1 = New TextBox()
        Me.LBL_DIG_3_OP_F_Val2 = New Label()
        Me.TB_DIG_3_OP_F_Val2 = New TextBox()
        Me.GB_DIG_3_Delay = New GroupBox()
        Me.LBL_DIG_3_Delay = New Label()
        Me.TB_DIG_3_On_Delay = New TextBox()
        Me.LBL_DIG_3_Delay_Unit = New Label()
        Me.LBL_DIG_3_Delay_off = New Label()
        Me.TB_DIG_3_Off_Delay = New TextBox()
        Me.LBL_DIG_3_Delay_off_Unit = New Label()
        Me.GB_DIG_3_Debug = New GroupBox()
        Me.CB_DIG_3_DEBUG_EN = New CheckBox()
        Me.Label44 = New Label()
        Me.RB_DIG_3_OP_F_L = New RadioButton()
        Me.RB_DIG_3_OP_F_H = New RadioButton()
        Me.GB_DIG_4_EN = New GroupBox()
        Me.RB_DIG_4_EN = New RadioButton()
        Me.Label51 = New Label()
        Me.RB_DIG_4_DIS_EN = New RadioButton()
        Me.Label50 = New Label()
        Me.GB_DIG_4_OP_F = New GroupBox()
        Me.CBOX_Digital_4_L = New ComboBox()
        Me.CBOX_Digital_4_R = New ComboBox()
        Me.TB_DIG_4_OP_F_Val = New TextBox()
        Me.LBL_DIG_4_OP_F_Val = New Label()
        Me.TB_DIG_4_OP_F_Val1 = New TextBox()
        Me.LBL_DIG_4_OP_F_Val2 = New Label()
        Me.TB_DIG_4_OP_F_Val2 = New TextBox()
        Me.GB_DIG_4_Delay = New GroupBox()
        Me.LBL_DIG_4_Delay = New Label()
        Me.TB_DIG_4_On_Delay = New TextBox()
        Me.LBL_DIG_4_Delay_Unit = New Label()
        Me.LBL_DIG_4_Delay_off = New Label()
        Me.TB_DIG_4_Off_Delay = New TextBox()
        Me.LBL_DIG_4_Delay_off_Unit = New Label()
        Me.GB_DIG_4_Debug = New GroupBox()
        Me.CB_DIG_4_DEBUG_EN = New CheckBox()
        Me.Label49 = New Label()
        Me.RB_DIG_4_OP_F_L = New RadioButton()
        Me.RB_DIG_4_OP_F_H = New RadioButton()
        Me.GroupBox4 = New GroupBox()
        Me.Label72 = New Label()
        Me.TB_ST_B0 = New TextBox()
        Me.Label71 = New Label()
        Me.TB_ST_B1 = New TextBox()
        Me.Label70 = New Label()
        Me.TB_ST_B2 = New TextBox()
        Me.Label69 = New Label()
        Me.TB_ST_B3 = New TextBox()
        Me.Label58 = New Label()
        Me.TB_ST_B4 = New TextBox()
        Me.Label64 = New Label()
        Me.TB_ST_B5 = New TextBox()
        Me.Label68 = New Label()
        Me.TB_ST_B6 = New TextBox()
        Me.Label57 = New Label()
        Me.TB_ST_B7 = New TextBox()
        Me.BTN_read_settings_bits = New Button()
        Me.BTN_write_settings_bits = New Button()
        Me.GroupBox3 = New GroupBox()
        Me.BTN_no_b_in_system = New Button()
        Me.TB_no_b_in_sys = New TextBox()
        Me.GroupBox5 = New GroupBox()
        Me.BTN_continouis_read_slave = New Button()
        Me.BTN_continouse_slave_read_stop = New Button()
        Me.BTN_auto_connect = New Button()
        Me.BTN_CUST_Version = New Button()
        Me.GroupBox8 = New GroupBox()
        Me.Btn_read_single_scan_and_plot = New Button()
        Me.BTN_read_blanking_data = New Button()
        Me.BTN_RD_CR_sng = New Button()
        Me.BTN_rad_output_status = New Button()
        Me.BTN_check_modbus_comms = New Button()
        Me.BTN_zalbefen_hash_ID = New Button()
        Me.Btn_read_light_curtain_settings = New Button()
        Me.btn_read_RS485_address = New Button()
        Me.BTN_fast_read_settings = New Button()
        Me.BTn_read_start_up_settings = New Button()
        Me.GroupBox7 = New GroupBox()
        Me.BTN_wrt_ZALBEFEN_ID = New Button()
        Me.BTN_wrt_analogue_op_val = New Button()
        Me.BTN_wrt_blank_DT = New Button()
        Me.BTN_write_output_status = New Button()
        Me.BTN_FACT_RST = New Button()
        Me.BTN_load_test_data_to_slave = New Button()
        Me.GroupBox6 = New GroupBox()
        Me.BTN_test = New Button()
        Me.BTN_bm_read_on_off = New Button()
        Me.Button1 = New Button()
        Me.BTN_test_prc = New Button()
        Me.BTN_clr_disp = New Button()
        Me.btn_prt_op = New Button()
        Me.LB_notification = New Label()
        Me.Label25 = New Label()
        Me.LW_WRTSYS_DISP_DATA = New ListView()
        Me.CH1_I2C_ADD = New ColumnHeader()
        Me.CH2_MOD_No = New ColumnHeader()
        Me.CH3_MOD_Config = New ColumnHeader()
        Me.SOFT_major = New ColumnHeader()
        Me.Soft_minor = New ColumnHeader()
        Me.CH4_Prod_YR = New ColumnHeader()
        Me.CH5_PROD_WK = New ColumnHeader()
        Me.CH6_MOD_N0 = New ColumnHeader()
        Me.CH8_Serial_No_B1 = New ColumnHeader()
        Me.CH10_Serial_No_B2 = New ColumnHeader()
        Me.BeamSpaceing = New ColumnHeader()
        Me.Label3 = New Label()
        Me.LB_HW_config = New Label()
        Me.RTB_HW_config = New RichTextBox()
        Me.LB_WRTSYS_FAULT_REPORTS = New Label()
        Me.Label28 = New Label()
        Me.TB_RS485_ADDRESS = New TextBox()
        Me.BTN_RS485_ADD_DOWN = New Button()
        Me.BTN_RS485_ADD_UP = New Button()
        Me.BTN_UPD_RS485_AD = New Button()
        Me.BT_action_selecte_module_reset = New Button()
        Me.GB_Write_and_Debug_system_info_box = New GroupBox()
        Me.Label114 = New Label()
        Me.LB_WRTSYS_MOD_CONFIG = New ComboBox()
        Me.Label33 = New Label()
        Me.LB_WRTSYS_PROD_YR = New ComboBox()
        Me.Label31 = New Label()
        Me.LB_WRTSYS_PROD_WK_1X = New ComboBox()
        Me.Label32 = New Label()
        Me.BTN_WRTSYS_WRT_DATA = New Button()
        Me.PN_MSI_temp = New Panel()
        Me.GP_PAB_DV_read_settings = New GroupBox()
        Me.Label111 = New Label()
        Me.PB_PAB_DV_S_TX_POWER = New ProgressBar()
        Me.TB_PAB_DV_S_TX_POWER = New TextBox()
        Me.Label112 = New Label()
        Me.PB_PAB_DV_S_RX_D_C_LEVEL = New ProgressBar()
        Me.TB_PAB_DV_S_RX_D_C_LEVEL = New TextBox()
        Me.Label113 = New Label()
        Me.PB_PAB_DV_S_RX_D_C_S_LEVEL = New ProgressBar()
        Me.TB_PAB_DV_S_RX_D_C_S_LEVEL = New TextBox()
        Me.CB_PAB_DV_S_Sign_low_as_flag_COND = New CheckBox()
        Me.CB_PAB_DV_S_Sign_insuf_as_flag_COND = New CheckBox()
        Me.Label103 = New Label()
        Me.TB_PAB_DEV_setup_No_blocks_to_read = New TextBox()
        Me.BTN_PAB_DEV_setup_No_blocks_to_read = New Button()
        Me.BTN_PAD_DV_READ_settings = New Button()
        Me.Btn_PAB_setup_start = New Button()
        Me.Btn_PAB_setup_stop = New Button()
        Me.Label104 = New Label()
        Me.Label22 = New Label()
        Me.BTN_scan_bus = New Button()
        Me.PGB_scan_modbus = New GartaLio.Custom_progressbar()
        Me.RTB_modbus_search = New RichTextBox()
        Me.Label23 = New Label()
        Me.TB_addres_box = New TextBox()
        Me.BTN_write_zalbefen_hash_id = New Button()
        Me.PN_SCAN_Bus_blank_panel = New Panel()
        Me.rtbStatus = New RichTextBox()
        Me.GB_status = New GroupBox()
        Me.RTB_status = New RichTextBox()
        Me.BTN_clr_status_mess = New Button()
        Me.BTN_CRC_response = New Button()
        Me.TablessControl1.SuspendLayout()
        Me.TABC_Settings.SuspendLayout()
        Me.ToolStrip1.SuspendLayout()
        Me.StatusStrip1.SuspendLayout()
        Me.SuspendLayout()
        Me.tmrLookForPortChanges.Interval = 1000
        'ToolStrip1
        Me.ToolStrip1.Items.AddRange(New ToolStripItem() {Me.ToolStripButton1, Me.ToolStripButton2, Me.ToolStripDropDownButton1, Me.Debug_rx_packets_ToolStripDropDownButton2, Me.TL_DEBUG_ON_OFF})
        Me.ToolStrip1.Name = "ToolStrip1"
        Me.ToolStrip1.Location = New Point(0, 0)
        Me.ToolStrip1.Size = New Size(1000, 25)
        'ToolStripButton1
        Me.ToolStripButton1.DropDownItems.AddRange(New ToolStripItem() {Me.SerialPortSetUpToolStripMenuItem, Me.SearchForZalbefenLightCurtainOnModbusToolStripMenuItem, Me.MNU_Connect_Disconnect, Me.LoadConfigurationToolStripMenuItem, Me.SaveConfigurationToolStripMenuItem, Me.Exit_ToolStripMenuItem})
        Me.ToolStripButton1.Name = "ToolStripButton1"
        Me.ToolStripButton1.Text = "File"
        'SerialPortSetUpToolStripMenuItem
        Me.SerialPortSetUpToolStripMenuItem.Name = "SerialPortSetUpToolStripMenuItem"
        Me.SerialPortSetUpToolStripMenuItem.Text = "RS485 Serial Port and Modbus Set Up"
        'SearchForZalbefenLightCurtainOnModbusToolStripMenuItem
        Me.SearchForZalbefenLightCurtainOnModbusToolStripMenuItem.Name = "SearchForZalbefenLightCurtainOnModbusToolStripMenuItem"
        Me.SearchForZalbefenLightCurtainOnModbusToolStripMenuItem.Text = "Search for light curtains on the Modbus"
        'MNU_Connect_Disconnect
        Me.MNU_Connect_Disconnect.Name = "MNU_Connect_Disconnect"
        Me.MNU_Connect_Disconnect.Text = "Connect"
        'LoadConfigurationToolStripMenuItem
        Me.LoadConfigurationToolStripMenuItem.Name = "LoadConfigurationToolStripMenuItem"
        Me.LoadConfigurationToolStripMenuItem.Text = "Load Configuration"
        'SaveConfigurationToolStripMenuItem
        Me.SaveConfigurationToolStripMenuItem.Name = "SaveConfigurationToolStripMenuItem"
        Me.SaveConfigurationToolStripMenuItem.Text = "Save Configuration"
        'Exit_ToolStripMenuItem
        Me.Exit_ToolStripMenuItem.Name = "Exit_ToolStripMenuItem"
        Me.Exit_ToolStripMenuItem.Text = "Exit"
        'ToolStripButton2
        Me.ToolStripButton2.DropDownItems.AddRange(New ToolStripItem() {Me.OnlineOverviewToolStripMenuItem, Me.SystemInformationToolStripMenuItem, Me.StatusMessagesToolStripMenuItem, Me.ColourPreferenceToolStripMenuItem, Me.LanguageToolStripMenuItem})
        Me.ToolStripButton2.Name = "ToolStripButton2"
        Me.ToolStripButton2.Text = "View"
        'OnlineOverviewToolStripMenuItem
        Me.OnlineOverviewToolStripMenuItem.Name = "OnlineOverviewToolStripMenuItem"
        Me.OnlineOverviewToolStripMenuItem.Text = "Online Overview"
        'SystemInformationToolStripMenuItem
        Me.SystemInformationToolStripMenuItem.Name = "SystemInformationToolStripMenuItem"
        Me.SystemInformationToolStripMenuItem.Text = "System Information"
        'StatusMessagesToolStripMenuItem
        Me.StatusMessagesToolStripMenuItem.Name = "StatusMessagesToolStripMenuItem"
        Me.StatusMessagesToolStripMenuItem.Text = "Status Messages"
        'ColourPreferenceToolStripMenuItem
        Me.ColourPreferenceToolStripMenuItem.Name = "ColourPreferenceToolStripMenuItem"
        Me.ColourPreferenceToolStripMenuItem.Text = "Colour Preference"
        'LanguageToolStripMenuItem
        Me.LanguageToolStripMenuItem.Name = "LanguageToolStripMenuItem"
        Me.LanguageToolStripMenuItem.Text = "Language"
        'ToolStripDropDownButton1
        Me.ToolStripDropDownButton1.DropDownItems.AddRange(New ToolStripItem() {Me.HelpToolStripMenuItem, Me.AboutToolStripMenuItem})
        Me.ToolStripDropDownButton1.Name = "ToolStripDropDownButton1"
        Me.ToolStripDropDownButton1.Text = "Help"
        'HelpToolStripMenuItem
        Me.HelpToolStripMenuItem.Name = "HelpToolStripMenuItem"
        Me.HelpToolStripMenuItem.Text = "Help"
        'AboutToolStripMenuItem
        Me.AboutToolStripMenuItem.Name = "AboutToolStripMenuItem"
        Me.AboutToolStripMenuItem.Text = "About"
        'Debug_rx_packets_ToolStripDropDownButton2
        Me.Debug_rx_packets_ToolStripDropDownButton2.DropDownItems.AddRange(New ToolStripItem() {Me.TurnOnRecordFunctionToolStripMenuItem, Me.TurnOffRecordFunctionClearMemoryToolStripMenuItem, Me.DisplayRecordedRxPacketsInDisplayDebugWindowToolStripMenuItem, Me.ClearStoredRxPacketsFromMemoryToolStripMenuItem, Me.ShowModulesConnectedToolStripMenuItem, Me.OutputAndFlagsToolStripMenuItem})
        Me.Debug_rx_packets_ToolStripDropDownButton2.Name = "Debug_rx_packets_ToolStripDropDownButton2"
        Me.Debug_rx_packets_ToolStripDropDownButton2.Text = "Debug RX packets"
        Me.Debug_rx_packets_ToolStripDropDownButton2.Visible = False
        'TurnOnRecordFunctionToolStripMenuItem
        Me.TurnOnRecordFunctionToolStripMenuItem.Name = "TurnOnRecordFunctionToolStripMenuItem"
        Me.TurnOnRecordFunctionToolStripMenuItem.Text = "Turn On Record Function"
        'TurnOffRecordFunctionClearMemoryToolStripMenuItem
        Me.TurnOffRecordFunctionClearMemoryToolStripMenuItem.Name = "TurnOffRecordFunctionClearMemoryToolStripMenuItem"
        Me.TurnOffRecordFunctionClearMemoryToolStripMenuItem.Text = "Turn Off Record Function, Clear Memory"
        'DisplayRecordedRxPacketsInDisplayDebugWindowToolStripMenuItem
        Me.DisplayRecordedRxPacketsInDisplayDebugWindowToolStripMenuItem.Name = "DisplayRecordedRxPacketsInDisplayDebugWindowToolStripMenuItem"
        Me.DisplayRecordedRxPacketsInDisplayDebugWindowToolStripMenuItem.Text = "Display Recorded RX Packets In Debug Window"
        'ClearStoredRxPacketsFromMemoryToolStripMenuItem
        Me.ClearStoredRxPacketsFromMemoryToolStripMenuItem.Name = "ClearStoredRxPacketsFromMemoryToolStripMenuItem"
        Me.ClearStoredRxPacketsFromMemoryToolStripMenuItem.Text = "Clear Stored RX Packets From Memory"
        'ShowModulesConnectedToolStripMenuItem
        Me.ShowModulesConnectedToolStripMenuItem.Name = "ShowModulesConnectedToolStripMenuItem"
        Me.ShowModulesConnectedToolStripMenuItem.Text = "Show Modules Connected"
        'OutputAndFlagsToolStripMenuItem
        Me.OutputAndFlagsToolStripMenuItem.Name = "OutputAndFlagsToolStripMenuItem"
        Me.OutputAndFlagsToolStripMenuItem.Text = "Output And Flags"
        'TL_DEBUG_ON_OFF
        Me.TL_DEBUG_ON_OFF.Name = "TL_DEBUG_ON_OFF"
        Me.TL_DEBUG_ON_OFF.Text = "DEBUG"
        Me.TL_DEBUG_ON_OFF.ForeColor = Color.Red
        'StatusStrip1
        Me.StatusStrip1.Items.AddRange(New ToolStripItem() {Me.ToolStripStatusLabel1, Me.ToolStripStatusLabel2})
        Me.StatusStrip1.Name = "StatusStrip1"
        Me.StatusStrip1.Location = New Point(0, 690)
        Me.StatusStrip1.Size = New Size(1000, 22)
        'ToolStripStatusLabel1
        Me.ToolStripStatusLabel1.Name = "ToolStripStatusLabel1"
        'ToolStripStatusLabel2 (the message bar: it fills the rest of the line, and a click on it switches debug mode)
        Me.ToolStripStatusLabel2.Name = "ToolStripStatusLabel2"
        Me.ToolStripStatusLabel2.Spring = True
        Me.ToolStripStatusLabel2.TextAlign = ContentAlignment.MiddleLeft
        'TablessControl1
        Me.TablessControl1.Controls.AddRange(New Control() {Me.Onlineview, Me.System_info, Me.Search_for_RS485_modbus_device, Me.STATUS_messages})
        Me.TablessControl1.Name = "TablessControl1"
        Me.TablessControl1.Location = New Point(0, 25)
        Me.TablessControl1.Size = New Size(1000, 665)
        Me.TablessControl1.Dock = DockStyle.Fill
        Me.TablessControl1.SelectedIndex = 0
        'Onlineview
        Me.Onlineview.Controls.AddRange(New Control() {Me.PN_background, Me.GB_IO_status, Me.LB_Factory_mode, Me.CB_Save_to_EEPROM, Me.TABC_Settings, Me.PB_SCAN_cycle, Me.PN_FIle_IO})
        Me.Onlineview.Name = "Onlineview"
        Me.Onlineview.Location = New Point(4, 22)
        Me.Onlineview.Size = New Size(992, 639)
        Me.Onlineview.Text = "Online Overview"
        Me.Onlineview.Padding = New Padding(3)
        Me.Onlineview.UseVisualStyleBackColor = True
        'System_info
        Me.System_info.Controls.AddRange(New Control() {Me.Label25, Me.LW_WRTSYS_DISP_DATA, Me.Label3, Me.LB_HW_config, Me.RTB_HW_config, Me.LB_WRTSYS_FAULT_REPORTS, Me.Label28, Me.TB_RS485_ADDRESS, Me.BTN_RS485_ADD_DOWN, Me.BTN_RS485_ADD_UP, Me.BTN_UPD_RS485_AD, Me.BT_action_selecte_module_reset, Me.GB_Write_and_Debug_system_info_box, Me.PN_MSI_temp, Me.GP_PAB_DV_read_settings})
        Me.System_info.Name = "System_info"
        Me.System_info.Location = New Point(4, 22)
        Me.System_info.Size = New Size(992, 639)
        Me.System_info.Text = "System Information"
        Me.System_info.Padding = New Padding(3)
        Me.System_info.UseVisualStyleBackColor = True
        'Search_for_RS485_modbus_device
        Me.Search_for_RS485_modbus_device.Controls.AddRange(New Control() {Me.Label22, Me.BTN_scan_bus, Me.PGB_scan_modbus, Me.RTB_modbus_search, Me.Label23, Me.TB_addres_box, Me.BTN_write_zalbefen_hash_id, Me.PN_SCAN_Bus_blank_panel})
        Me.Search_for_RS485_modbus_device.Name = "Search_for_RS485_modbus_device"
        Me.Search_for_RS485_modbus_device.Location = New Point(4, 22)
        Me.Search_for_RS485_modbus_device.Size = New Size(992, 639)
        Me.Search_for_RS485_modbus_device.Text = "Search for RS485 Modbus Devices"
        Me.Search_for_RS485_modbus_device.Padding = New Padding(3)
        Me.Search_for_RS485_modbus_device.UseVisualStyleBackColor = True
        'STATUS_messages
        Me.STATUS_messages.Controls.AddRange(New Control() {Me.rtbStatus, Me.GB_status, Me.BTN_clr_status_mess, Me.BTN_CRC_response})
        Me.STATUS_messages.Name = "STATUS_messages"
        Me.STATUS_messages.Location = New Point(4, 22)
        Me.STATUS_messages.Size = New Size(992, 639)
        Me.STATUS_messages.Text = "Status Messages"
        Me.STATUS_messages.Padding = New Padding(3)
        Me.STATUS_messages.UseVisualStyleBackColor = True
        'PN_background
        Me.PN_background.Controls.AddRange(New Control() {Me.CB_display_inverse, Me.PN_draw_area, Me.Label5, Me.VSB_SIZE, Me.Label6, Me.VSB_Position, Me.Label34, Me.LB_maxv, Me.Label30, Me.LB_minv})
        Me.PN_background.Name = "PN_background"
        Me.PN_background.Location = New Point(3, 3)
        Me.PN_background.Size = New Size(410, 648)
        Me.PN_background.BackColor = SystemColors.ControlLight
        'CB_display_inverse
        Me.CB_display_inverse.Name = "CB_display_inverse"
        Me.CB_display_inverse.Location = New Point(8, 5)
        Me.CB_display_inverse.Size = New Size(200, 17)
        Me.CB_display_inverse.Text = "Inverse display"
        'PN_draw_area
        Me.PN_draw_area.Controls.AddRange(New Control() {Me.PICTBOX_graph_draw_area})
        Me.PN_draw_area.Name = "PN_draw_area"
        Me.PN_draw_area.Location = New Point(8, 26)
        Me.PN_draw_area.Size = New Size(304, 604)
        Me.PN_draw_area.AutoSize = True
        Me.PN_draw_area.AutoSizeMode = AutoSizeMode.GrowAndShrink
        Me.PN_draw_area.BorderStyle = BorderStyle.FixedSingle
        'PICTBOX_graph_draw_area
        Me.PICTBOX_graph_draw_area.Name = "PICTBOX_graph_draw_area"
        Me.PICTBOX_graph_draw_area.Location = New Point(0, 0)
        Me.PICTBOX_graph_draw_area.Size = New Size(300, 600)
        Me.PICTBOX_graph_draw_area.BackColor = Color.Black
        Me.PICTBOX_graph_draw_area.TabStop = False
        'Label5
        Me.Label5.Name = "Label5"
        Me.Label5.Location = New Point(316, 26)
        Me.Label5.Size = New Size(44, 15)
        Me.Label5.Text = "Zoom "
        'VSB_SIZE
        Me.VSB_SIZE.Name = "VSB_SIZE"
        Me.VSB_SIZE.Location = New Point(326, 44)
        Me.VSB_SIZE.Size = New Size(20, 520)
        Me.VSB_SIZE.LargeChange = 1 ' the thumb reaches Maximum: every beam can be shown
        'Label6
        Me.Label6.Name = "Label6"
        Me.Label6.Location = New Point(358, 26)
        Me.Label6.Size = New Size(50, 15)
        Me.Label6.Text = "Position"
        'VSB_Position
        Me.VSB_Position.Name = "VSB_Position"
        Me.VSB_Position.Location = New Point(370, 44)
        Me.VSB_Position.Size = New Size(20, 520)
        Me.VSB_Position.LargeChange = 1
        'Label34
        Me.Label34.Name = "Label34"
        Me.Label34.Location = New Point(316, 568)
        Me.Label34.Size = New Size(90, 15)
        Me.Label34.Text = "Last beam"
        'LB_maxv
        Me.LB_maxv.Name = "LB_maxv"
        Me.LB_maxv.Location = New Point(316, 584)
        Me.LB_maxv.Size = New Size(90, 15)
        Me.LB_maxv.Text = "0"
        'Label30
        Me.Label30.Name = "Label30"
        Me.Label30.Location = New Point(316, 602)
        Me.Label30.Size = New Size(90, 15)
        Me.Label30.Text = "First beam"
        'LB_minv
        Me.LB_minv.Name = "LB_minv"
        Me.LB_minv.Location = New Point(316, 618)
        Me.LB_minv.Size = New Size(90, 15)
        Me.LB_minv.Text = "1"
        'GB_IO_status
        Me.GB_IO_status.Controls.AddRange(New Control() {Me.Label35, Me.LB_Dig_op_1, Me.LB_Dig_op_2, Me.LB_Dig_op_3, Me.LB_Dig_op_4, Me.LB_Dig_ip_1, Me.LB_Analog_OP_1, Me.LB_analogue_op, Me.Label_CTM, Me.LB_CTM, Me.ShapeContainer1})
        Me.GB_IO_status.Name = "GB_IO_status"
        Me.GB_IO_status.Location = New Point(420, 3)
        Me.GB_IO_status.Size = New Size(565, 118)
        Me.GB_IO_status.Text = "Input / Output Status"
        'ShapeContainer1
        Me.ShapeContainer1.Shapes.AddRange(New Microsoft.VisualBasic.PowerPacks.Shape() {Me.LED_SIGNALOK, Me.Digital_output_LED_1, Me.Digital_output_LED_2, Me.Digital_output_LED_3, Me.Digital_output_LED_4, Me.Digital_input_LED_1})
        Me.ShapeContainer1.Name = "ShapeContainer1"
        Me.ShapeContainer1.Location = New Point(3, 16)
        Me.ShapeContainer1.Size = New Size(559, 99)
        Me.ShapeContainer1.Margin = New Padding(0)
        Me.ShapeContainer1.TabStop = False
        'LED_SIGNALOK
        Me.LED_SIGNALOK.Name = "LED_SIGNALOK"
        Me.LED_SIGNALOK.Location = New Point(36, 6)
        Me.LED_SIGNALOK.Size = New Size(18, 18)
        Me.LED_SIGNALOK.FillColor = Color.Lime
        Me.LED_SIGNALOK.FillStyle = Microsoft.VisualBasic.PowerPacks.FillStyle.Transparent
        'Label35
        Me.Label35.Name = "Label35"
        Me.Label35.Location = New Point(8, 46)
        Me.Label35.Size = New Size(80, 15)
        Me.Label35.Text = "Signal OK"
        Me.Label35.TextAlign = ContentAlignment.MiddleCenter
        'Digital_output_LED_1
        Me.Digital_output_LED_1.Name = "Digital_output_LED_1"
        Me.Digital_output_LED_1.Location = New Point(121, 6)
        Me.Digital_output_LED_1.Size = New Size(18, 18)
        Me.Digital_output_LED_1.FillColor = Color.Lime
        Me.Digital_output_LED_1.FillStyle = Microsoft.VisualBasic.PowerPacks.FillStyle.Transparent
        'LB_Dig_op_1
        Me.LB_Dig_op_1.Name = "LB_Dig_op_1"
        Me.LB_Dig_op_1.Location = New Point(93, 46)
        Me.LB_Dig_op_1.Size = New Size(80, 15)
        Me.LB_Dig_op_1.Text = "Output 1"
        Me.LB_Dig_op_1.TextAlign = ContentAlignment.MiddleCenter
        'Digital_output_LED_2
        Me.Digital_output_LED_2.Name = "Digital_output_LED_2"
        Me.Digital_output_LED_2.Location = New Point(206, 6)
        Me.Digital_output_LED_2.Size = New Size(18, 18)
        Me.Digital_output_LED_2.FillColor = Color.Lime
        Me.Digital_output_LED_2.FillStyle = Microsoft.VisualBasic.PowerPacks.FillStyle.Transparent
        'LB_Dig_op_2
        Me.LB_Dig_op_2.Name = "LB_Dig_op_2"
        Me.LB_Dig_op_2.Location = New Point(178, 46)
        Me.LB_Dig_op_2.Size = New Size(80, 15)
        Me.LB_Dig_op_2.Text = "Output 2"
        Me.LB_Dig_op_2.TextAlign = ContentAlignment.MiddleCenter
        'Digital_output_LED_3
        Me.Digital_output_LED_3.Name = "Digital_output_LED_3"
        Me.Digital_output_LED_3.Location = New Point(291, 6)
        Me.Digital_output_LED_3.Size = New Size(18, 18)
        Me.Digital_output_LED_3.FillColor = Color.Lime
        Me.Digital_output_LED_3.FillStyle = Microsoft.VisualBasic.PowerPacks.FillStyle.Transparent
        'LB_Dig_op_3
        Me.LB_Dig_op_3.Name = "LB_Dig_op_3"
        Me.LB_Dig_op_3.Location = New Point(263, 46)
        Me.LB_Dig_op_3.Size = New Size(80, 15)
        Me.LB_Dig_op_3.Text = "Output 3"
        Me.LB_Dig_op_3.TextAlign = ContentAlignment.MiddleCenter
        'Digital_output_LED_4
        Me.Digital_output_LED_4.Name = "Digital_output_LED_4"
        Me.Digital_output_LED_4.Location = New Point(376, 6)
        Me.Digital_output_LED_4.Size = New Size(18, 18)
        Me.Digital_output_LED_4.FillColor = Color.Lime
        Me.Digital_output_LED_4.FillStyle = Microsoft.VisualBasic.PowerPacks.FillStyle.Transparent
        'LB_Dig_op_4
        Me.LB_Dig_op_4.Name = "LB_Dig_op_4"
        Me.LB_Dig_op_4.Location = New Point(348, 46)
        Me.LB_Dig_op_4.Size = New Size(80, 15)
        Me.LB_Dig_op_4.Text = "Output 4"
        Me.LB_Dig_op_4.TextAlign = ContentAlignment.MiddleCenter
        'Digital_input_LED_1
        Me.Digital_input_LED_1.Name = "Digital_input_LED_1"
        Me.Digital_input_LED_1.Location = New Point(461, 6)
        Me.Digital_input_LED_1.Size = New Size(18, 18)
        Me.Digital_input_LED_1.FillColor = Color.Yellow
        Me.Digital_input_LED_1.FillStyle = Microsoft.VisualBasic.PowerPacks.FillStyle.Transparent
        'LB_Dig_ip_1
        Me.LB_Dig_ip_1.Name = "LB_Dig_ip_1"
        Me.LB_Dig_ip_1.Location = New Point(433, 46)
        Me.LB_Dig_ip_1.Size = New Size(80, 15)
        Me.LB_Dig_ip_1.Text = "Input 1"
        Me.LB_Dig_ip_1.TextAlign = ContentAlignment.MiddleCenter
        'LB_Analog_OP_1
        Me.LB_Analog_OP_1.Name = "LB_Analog_OP_1"
        Me.LB_Analog_OP_1.Location = New Point(8, 70)
        Me.LB_Analog_OP_1.Size = New Size(120, 15)
        Me.LB_Analog_OP_1.Text = "Analogue output :"
        'LB_analogue_op
        Me.LB_analogue_op.Name = "LB_analogue_op"
        Me.LB_analogue_op.Location = New Point(130, 70)
        Me.LB_analogue_op.Size = New Size(385, 15)
        Me.LB_analogue_op.Text = "NA"
        'Label_CTM
        Me.Label_CTM.Name = "Label_CTM"
        Me.Label_CTM.Location = New Point(8, 92)
        Me.Label_CTM.Size = New Size(120, 15)
        Me.Label_CTM.Text = "Cycle Time"
        'LB_CTM
        Me.LB_CTM.Name = "LB_CTM"
        Me.LB_CTM.Location = New Point(130, 92)
        Me.LB_CTM.Size = New Size(200, 15)
        Me.LB_CTM.Text = "NA"
        'LB_Factory_mode
        Me.LB_Factory_mode.Name = "LB_Factory_mode"
        Me.LB_Factory_mode.Location = New Point(420, 128)
        Me.LB_Factory_mode.Size = New Size(300, 15)
        Me.LB_Factory_mode.ForeColor = Color.Red
        'CB_Save_to_EEPROM
        Me.CB_Save_to_EEPROM.Name = "CB_Save_to_EEPROM"
        Me.CB_Save_to_EEPROM.Location = New Point(770, 126)
        Me.CB_Save_to_EEPROM.Size = New Size(215, 17)
        Me.CB_Save_to_EEPROM.Text = "Save settings to EEPROM"
        'TABC_Settings
        Me.TABC_Settings.Controls.AddRange(New Control() {Me.TB_gen_setup, Me.TB_A_OP, Me.TB_DO_1, Me.TB_DO_2, Me.TB_DO_3, Me.TB_DO_4, Me.TB_DEBUG})
        Me.TABC_Settings.Name = "TABC_Settings"
        Me.TABC_Settings.Location = New Point(420, 146)
        Me.TABC_Settings.Size = New Size(565, 478)
        Me.TABC_Settings.SelectedIndex = 0
        'PB_SCAN_cycle
        Me.PB_SCAN_cycle.Name = "PB_SCAN_cycle"
        Me.PB_SCAN_cycle.Location = New Point(420, 630)
        Me.PB_SCAN_cycle.Size = New Size(250, 16)
        'PN_FIle_IO
        Me.PN_FIle_IO.Controls.AddRange(New Control() {Me.Label73, Me.LB_FILE_IO_Dialog, Me.PB_FILE_IO_Dialog})
        Me.PN_FIle_IO.Name = "PN_FIle_IO"
        Me.PN_FIle_IO.Location = New Point(720, 626)
        Me.PN_FIle_IO.Size = New Size(265, 24)
        Me.PN_FIle_IO.Visible = False
        'Label73
        Me.Label73.Name = "Label73"
        Me.Label73.Location = New Point(0, 4)
        Me.Label73.Size = New Size(45, 15)
        Me.Label73.Text = "File :"
        'LB_FILE_IO_Dialog
        Me.LB_FILE_IO_Dialog.Name = "LB_FILE_IO_Dialog"
        Me.LB_FILE_IO_Dialog.Location = New Point(45, 4)
        Me.LB_FILE_IO_Dialog.Size = New Size(110, 15)
        'PB_FILE_IO_Dialog
        Me.PB_FILE_IO_Dialog.Name = "PB_FILE_IO_Dialog"
        Me.PB_FILE_IO_Dialog.Location = New Point(158, 4)
        Me.PB_FILE_IO_Dialog.Size = New Size(105, 16)
        'TB_gen_setup
        Me.TB_gen_setup.Controls.AddRange(New Control() {Me.GroupBox2, Me.GB_SCAN_mode, Me.GroupBox1, Me.GB_MSCA, Me.GB_blanking})
        Me.TB_gen_setup.Name = "TB_gen_setup"
        Me.TB_gen_setup.Location = New Point(4, 22)
        Me.TB_gen_setup.Size = New Size(557, 452)
        Me.TB_gen_setup.Text = "General Setup"
        Me.TB_gen_setup.Padding = New Padding(3)
        Me.TB_gen_setup.UseVisualStyleBackColor = True
        'TB_A_OP
        Me.TB_A_OP.Controls.AddRange(New Control() {Me.GB_AN_OP_ENable, Me.GB_AN_OP_FN_sel, Me.GB_AN_Filter, Me.GB_AN_OP_Debug})
        Me.TB_A_OP.Name = "TB_A_OP"
        Me.TB_A_OP.Location = New Point(4, 22)
        Me.TB_A_OP.Size = New Size(557, 452)
        Me.TB_A_OP.Text = "Analogue Output"
        Me.TB_A_OP.Padding = New Padding(3)
        Me.TB_A_OP.UseVisualStyleBackColor = True
        'TB_DO_1
        Me.TB_DO_1.Controls.AddRange(New Control() {Me.GB_DIG_1_EN, Me.GB_DIG_1_OP_F, Me.GB_DIG_1_Delay, Me.GB_DIG_1_Debug})
        Me.TB_DO_1.Name = "TB_DO_1"
        Me.TB_DO_1.Location = New Point(4, 22)
        Me.TB_DO_1.Size = New Size(557, 452)
        Me.TB_DO_1.Text = "Output 1"
        Me.TB_DO_1.Padding = New Padding(3)
        Me.TB_DO_1.UseVisualStyleBackColor = True
        'TB_DO_2
        Me.TB_DO_2.Controls.AddRange(New Control() {Me.GB_DIG_2_EN, Me.GB_DIG_2_OP_F, Me.GB_DIG_2_Delay, Me.GB_DIG_2_Debug})
        Me.TB_DO_2.Name = "TB_DO_2"
        Me.TB_DO_2.Location = New Point(4, 22)
        Me.TB_DO_2.Size = New Size(557, 452)
        Me.TB_DO_2.Text = "Output 2"
        Me.TB_DO_2.Padding = New Padding(3)
        Me.TB_DO_2.UseVisualStyleBackColor = True
        'TB_DO_3
        Me.TB_DO_3.Controls.AddRange(New Control() {Me.GB_DIG_3_EN, Me.GB_DIG_3_OP_F, Me.GB_DIG_3_Delay, Me.GB_DIG_3_Debug})
        Me.TB_DO_3.Name = "TB_DO_3"
        Me.TB_DO_3.Location = New Point(4, 22)
        Me.TB_DO_3.Size = New Size(557, 452)
        Me.TB_DO_3.Text = "Output 3"
        Me.TB_DO_3.Padding = New Padding(3)
        Me.TB_DO_3.UseVisualStyleBackColor = True
        'TB_DO_4
        Me.TB_DO_4.Controls.AddRange(New Control() {Me.GB_DIG_4_EN, Me.GB_DIG_4_OP_F, Me.GB_DIG_4_Delay, Me.GB_DIG_4_Debug})
        Me.TB_DO_4.Name = "TB_DO_4"
        Me.TB_DO_4.Location = New Point(4, 22)
        Me.TB_DO_4.Size = New Size(557, 452)
        Me.TB_DO_4.Text = "Output 4"
        Me.TB_DO_4.Padding = New Padding(3)
        Me.TB_DO_4.UseVisualStyleBackColor = True
        'TB_DEBUG
        Me.TB_DEBUG.Controls.AddRange(New Control() {Me.GroupBox4, Me.GroupBox3, Me.GroupBox5, Me.GroupBox8, Me.GroupBox7, Me.GroupBox6})
        Me.TB_DEBUG.Name = "TB_DEBUG"
        Me.TB_DEBUG.Location = New Point(4, 22)
        Me.TB_DEBUG.Size = New Size(557, 452)
        Me.TB_DEBUG.Text = "Debug"
        Me.TB_DEBUG.Padding = New Padding(3)
        Me.TB_DEBUG.UseVisualStyleBackColor = True
        'GroupBox2
        Me.GroupBox2.Controls.AddRange(New Control() {Me.RB_manual_gain, Me.Label14, Me.TBAR_manual_gain, Me.TB_manual_gain_level, Me.Label16, Me.Label41, Me.Label52, Me.Label24, Me.RB_auto_gain, Me.Label15, Me.TBAR_auto_gain, Me.TB_auto_gain_level, Me.Label13, Me.Label21, Me.Label17, Me.Label20, Me.Label55, Me.TBAR_hystersis_level, Me.TB_hystersis_level, Me.Label54, Me.Label19, Me.Label18, Me.ShapeContainer2})
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Location = New Point(3, 3)
        Me.GroupBox2.Size = New Size(300, 232)
        Me.GroupBox2.Text = "Gain and Hysteresis"
        'ShapeContainer2
        Me.ShapeContainer2.Shapes.AddRange(New Microsoft.VisualBasic.PowerPacks.Shape() {Me.LED2_M_G_C_M, Me.LED1_Automatic_gain_control_mode})
        Me.ShapeContainer2.Name = "ShapeContainer2"
        Me.ShapeContainer2.Location = New Point(3, 16)
        Me.ShapeContainer2.Size = New Size(294, 213)
        Me.ShapeContainer2.Margin = New Padding(0)
        Me.ShapeContainer2.TabStop = False
        'RB_manual_gain
        Me.RB_manual_gain.Name = "RB_manual_gain"
        Me.RB_manual_gain.Location = New Point(8, 18)
        Me.RB_manual_gain.Size = New Size(18, 17)
        'Label14
        Me.Label14.Name = "Label14"
        Me.Label14.Location = New Point(28, 19)
        Me.Label14.Size = New Size(150, 15)
        Me.Label14.Text = "Manual gain"
        'LED2_M_G_C_M
        Me.LED2_M_G_C_M.Name = "LED2_M_G_C_M"
        Me.LED2_M_G_C_M.Location = New Point(257, 2)
        Me.LED2_M_G_C_M.Size = New Size(18, 18)
        Me.LED2_M_G_C_M.FillColor = Color.Lime
        Me.LED2_M_G_C_M.FillStyle = Microsoft.VisualBasic.PowerPacks.FillStyle.Transparent
        'TBAR_manual_gain
        Me.TBAR_manual_gain.Name = "TBAR_manual_gain"
        Me.TBAR_manual_gain.Location = New Point(8, 36)
        Me.TBAR_manual_gain.Size = New Size(200, 45)
        Me.TBAR_manual_gain.Maximum = 255
        Me.TBAR_manual_gain.TickFrequency = 16
        'TB_manual_gain_level
        Me.TB_manual_gain_level.Name = "TB_manual_gain_level"
        Me.TB_manual_gain_level.Location = New Point(212, 40)
        Me.TB_manual_gain_level.Size = New Size(45, 20)
        'Label16
        Me.Label16.Name = "Label16"
        Me.Label16.Location = New Point(260, 43)
        Me.Label16.Size = New Size(30, 15)
        Me.Label16.Text = "%"
        'Label41
        Me.Label41.Name = "Label41"
        Me.Label41.Location = New Point(12, 72)
        Me.Label41.Size = New Size(40, 15)
        Me.Label41.Text = "0"
        'Label52
        Me.Label52.Name = "Label52"
        Me.Label52.Location = New Point(98, 72)
        Me.Label52.Size = New Size(40, 15)
        Me.Label52.Text = "50"
        'Label24
        Me.Label24.Name = "Label24"
        Me.Label24.Location = New Point(182, 72)
        Me.Label24.Size = New Size(40, 15)
        Me.Label24.Text = "100"
        'RB_auto_gain
        Me.RB_auto_gain.Name = "RB_auto_gain"
        Me.RB_auto_gain.Location = New Point(8, 88)
        Me.RB_auto_gain.Size = New Size(18, 17)
        'Label15
        Me.Label15.Name = "Label15"
        Me.Label15.Location = New Point(28, 89)
        Me.Label15.Size = New Size(150, 15)
        Me.Label15.Text = "Automatic gain"
        'LED1_Automatic_gain_control_mode
        Me.LED1_Automatic_gain_control_mode.Name = "LED1_Automatic_gain_control_mode"
        Me.LED1_Automatic_gain_control_mode.Location = New Point(257, 72)
        Me.LED1_Automatic_gain_control_mode.Size = New Size(18, 18)
        Me.LED1_Automatic_gain_control_mode.FillColor = Color.Lime
        Me.LED1_Automatic_gain_control_mode.FillStyle = Microsoft.VisualBasic.PowerPacks.FillStyle.Transparent
        'TBAR_auto_gain
        Me.TBAR_auto_gain.Name = "TBAR_auto_gain"
        Me.TBAR_auto_gain.Location = New Point(8, 106)
        Me.TBAR_auto_gain.Size = New Size(200, 45)
        Me.TBAR_auto_gain.Maximum = 255
        Me.TBAR_auto_gain.TickFrequency = 16
        'TB_auto_gain_level
        Me.TB_auto_gain_level.Name = "TB_auto_gain_level"
        Me.TB_auto_gain_level.Location = New Point(212, 110)
        Me.TB_auto_gain_level.Size = New Size(45, 20)
        'Label13
        Me.Label13.Name = "Label13"
        Me.Label13.Location = New Point(260, 113)
        Me.Label13.Size = New Size(35, 15)
        Me.Label13.Text = "level"
        'Label21
        Me.Label21.Name = "Label21"
        Me.Label21.Location = New Point(12, 142)
        Me.Label21.Size = New Size(40, 15)
        Me.Label21.Text = "2"
        'Label17
        Me.Label17.Name = "Label17"
        Me.Label17.Location = New Point(98, 142)
        Me.Label17.Size = New Size(40, 15)
        Me.Label17.Text = "6"
        'Label20
        Me.Label20.Name = "Label20"
        Me.Label20.Location = New Point(182, 142)
        Me.Label20.Size = New Size(40, 15)
        Me.Label20.Text = "10"
        'Label55
        Me.Label55.Name = "Label55"
        Me.Label55.Location = New Point(8, 159)
        Me.Label55.Size = New Size(150, 15)
        Me.Label55.Text = "Hysteresis"
        'TBAR_hystersis_level
        Me.TBAR_hystersis_level.Name = "TBAR_hystersis_level"
        Me.TBAR_hystersis_level.Location = New Point(8, 176)
        Me.TBAR_hystersis_level.Size = New Size(200, 45)
        Me.TBAR_hystersis_level.Maximum = 255
        Me.TBAR_hystersis_level.TickFrequency = 16
        'TB_hystersis_level
        Me.TB_hystersis_level.Name = "TB_hystersis_level"
        Me.TB_hystersis_level.Location = New Point(212, 180)
        Me.TB_hystersis_level.Size = New Size(45, 20)
        'Label54
        Me.Label54.Name = "Label54"
        Me.Label54.Location = New Point(260, 183)
        Me.Label54.Size = New Size(30, 15)
        Me.Label54.Text = "%"
        'Label19
        Me.Label19.Name = "Label19"
        Me.Label19.Location = New Point(12, 212)
        Me.Label19.Size = New Size(40, 15)
        Me.Label19.Text = "0"
        'Label18
        Me.Label18.Name = "Label18"
        Me.Label18.Location = New Point(182, 212)
        Me.Label18.Size = New Size(40, 15)
        Me.Label18.Text = "35"
        'GB_SCAN_mode
        Me.GB_SCAN_mode.Controls.AddRange(New Control() {Me.RB_par_scan, Me.Label4, Me.RB_cross_scan, Me.Label1})
        Me.GB_SCAN_mode.Name = "GB_SCAN_mode"
        Me.GB_SCAN_mode.Location = New Point(309, 3)
        Me.GB_SCAN_mode.Size = New Size(243, 72)
        Me.GB_SCAN_mode.Text = "Scan Mode"
        'RB_par_scan
        Me.RB_par_scan.Name = "RB_par_scan"
        Me.RB_par_scan.Location = New Point(10, 20)
        Me.RB_par_scan.Size = New Size(18, 17)
        'Label4
        Me.Label4.Name = "Label4"
        Me.Label4.Location = New Point(30, 21)
        Me.Label4.Size = New Size(165, 15)
        Me.Label4.Text = "Parallel scan"
        'RB_cross_scan
        Me.RB_cross_scan.Name = "RB_cross_scan"
        Me.RB_cross_scan.Location = New Point(10, 44)
        Me.RB_cross_scan.Size = New Size(18, 17)
        'Label1
        Me.Label1.Name = "Label1"
        Me.Label1.Location = New Point(30, 45)
        Me.Label1.Size = New Size(165, 15)
        Me.Label1.Text = "Cross scan"
        'GroupBox1
        Me.GroupBox1.Controls.AddRange(New Control() {Me.RB_light_mode, Me.Label56, Me.RB_dark_mode, Me.Label12, Me.CB_Hole_detect, Me.Label11})
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Location = New Point(309, 79)
        Me.GroupBox1.Size = New Size(243, 96)
        Me.GroupBox1.Text = "Output Mode"
        'RB_light_mode
        Me.RB_light_mode.Name = "RB_light_mode"
        Me.RB_light_mode.Location = New Point(10, 20)
        Me.RB_light_mode.Size = New Size(18, 17)
        'Label56
        Me.Label56.Name = "Label56"
        Me.Label56.Location = New Point(30, 21)
        Me.Label56.Size = New Size(165, 15)
        Me.Label56.Text = "Light operate"
        'RB_dark_mode
        Me.RB_dark_mode.Name = "RB_dark_mode"
        Me.RB_dark_mode.Location = New Point(10, 44)
        Me.RB_dark_mode.Size = New Size(18, 17)
        'Label12
        Me.Label12.Name = "Label12"
        Me.Label12.Location = New Point(30, 45)
        Me.Label12.Size = New Size(165, 15)
        Me.Label12.Text = "Dark operate"
        'CB_Hole_detect
        Me.CB_Hole_detect.Name = "CB_Hole_detect"
        Me.CB_Hole_detect.Location = New Point(10, 68)
        Me.CB_Hole_detect.Size = New Size(18, 17)
        'Label11
        Me.Label11.Name = "Label11"
        Me.Label11.Location = New Point(30, 69)
        Me.Label11.Size = New Size(165, 15)
        Me.Label11.Text = "Hole detection"
        'GB_MSCA
        Me.GB_MSCA.Controls.AddRange(New Control() {Me.TB_MSCA, Me.BTN_read_MSCA, Me.BTN_MSCA_WRT})
        Me.GB_MSCA.Name = "GB_MSCA"
        Me.GB_MSCA.Location = New Point(309, 179)
        Me.GB_MSCA.Size = New Size(243, 56)
        Me.GB_MSCA.Text = "Minimum Coherent Area Size"
        'TB_MSCA
        Me.TB_MSCA.Name = "TB_MSCA"
        Me.TB_MSCA.Location = New Point(10, 23)
        Me.TB_MSCA.Size = New Size(45, 20)
        'BTN_read_MSCA
        Me.BTN_read_MSCA.Name = "BTN_read_MSCA"
        Me.BTN_read_MSCA.Location = New Point(62, 21)
        Me.BTN_read_MSCA.Size = New Size(65, 24)
        Me.BTN_read_MSCA.Text = "Read"
        'BTN_MSCA_WRT
        Me.BTN_MSCA_WRT.Name = "BTN_MSCA_WRT"
        Me.BTN_MSCA_WRT.Location = New Point(132, 21)
        Me.BTN_MSCA_WRT.Size = New Size(65, 24)
        Me.BTN_MSCA_WRT.Text = "Write"
        'GB_blanking
        Me.GB_blanking.Controls.AddRange(New Control() {Me.RTB_blanking, Me.BTN_read_blanking_DT, Me.BTN_write_blanking_DT})
        Me.GB_blanking.Name = "GB_blanking"
        Me.GB_blanking.Location = New Point(3, 239)
        Me.GB_blanking.Size = New Size(549, 205)
        Me.GB_blanking.Text = "Blanking"
        'RTB_blanking
        Me.RTB_blanking.Name = "RTB_blanking"
        Me.RTB_blanking.Location = New Point(8, 18)
        Me.RTB_blanking.Size = New Size(533, 148)
        'BTN_read_blanking_DT
        Me.BTN_read_blanking_DT.Name = "BTN_read_blanking_DT"
        Me.BTN_read_blanking_DT.Location = New Point(8, 172)
        Me.BTN_read_blanking_DT.Size = New Size(90, 24)
        Me.BTN_read_blanking_DT.Text = "Read"
        'BTN_write_blanking_DT
        Me.BTN_write_blanking_DT.Name = "BTN_write_blanking_DT"
        Me.BTN_write_blanking_DT.Location = New Point(104, 172)
        Me.BTN_write_blanking_DT.Size = New Size(90, 24)
        Me.BTN_write_blanking_DT.Text = "Write"
        'GB_AN_OP_ENable
        Me.GB_AN_OP_ENable.Controls.AddRange(New Control() {Me.RB_AN_op_yes, Me.Label46, Me.RB_AN_op_no, Me.Label29, Me.Label42, Me.CB_AN_VI})
        Me.GB_AN_OP_ENable.Name = "GB_AN_OP_ENable"
        Me.GB_AN_OP_ENable.Location = New Point(3, 3)
        Me.GB_AN_OP_ENable.Size = New Size(549, 72)
        Me.GB_AN_OP_ENable.Text = "Analogue Output"
        'RB_AN_op_yes
        Me.RB_AN_op_yes.Name = "RB_AN_op_yes"
        Me.RB_AN_op_yes.Location = New Point(10, 20)
        Me.RB_AN_op_yes.Size = New Size(18, 17)
        'Label46
        Me.Label46.Name = "Label46"
        Me.Label46.Location = New Point(30, 21)
        Me.Label46.Size = New Size(150, 15)
        Me.Label46.Text = "Enabled"
        'RB_AN_op_no
        Me.RB_AN_op_no.Name = "RB_AN_op_no"
        Me.RB_AN_op_no.Location = New Point(10, 44)
        Me.RB_AN_op_no.Size = New Size(18, 17)
        'Label29
        Me.Label29.Name = "Label29"
        Me.Label29.Location = New Point(30, 45)
        Me.Label29.Size = New Size(150, 15)
        Me.Label29.Text = "Disabled"
        'Label42
        Me.Label42.Name = "Label42"
        Me.Label42.Location = New Point(200, 23)
        Me.Label42.Size = New Size(100, 15)
        Me.Label42.Text = "Output signal"
        'CB_AN_VI
        Me.CB_AN_VI.Name = "CB_AN_VI"
        Me.CB_AN_VI.Location = New Point(300, 20)
        Me.CB_AN_VI.Size = New Size(150, 21)
        Me.CB_AN_VI.DropDownStyle = ComboBoxStyle.DropDownList
        'GB_AN_OP_FN_sel
        Me.GB_AN_OP_FN_sel.Controls.AddRange(New Control() {Me.LB_AN_1, Me.CBOX_AN_ip_high, Me.LB_AN_2, Me.CBOX_AN_ip_low, Me.LBL_AN_SPEED_MIN, Me.LBL_AN_SPEED_MAX, Me.TB_AN_IN_HIGH_SPEED_LOW, Me.TB_AN_IN_HIGH_SPEED_HIGH, Me.LB_AN_IN_HIGH_UNIT, Me.TB_AN_IN_LOW_SPEED_LOW, Me.TB_AN_IN_LOW_SPEED_HIGH, Me.LB_AN_IN_LOW_UNIT})
        Me.GB_AN_OP_FN_sel.Name = "GB_AN_OP_FN_sel"
        Me.GB_AN_OP_FN_sel.Location = New Point(3, 79)
        Me.GB_AN_OP_FN_sel.Size = New Size(549, 142)
        Me.GB_AN_OP_FN_sel.Text = "Output Function"
        'LB_AN_1
        Me.LB_AN_1.Name = "LB_AN_1"
        Me.LB_AN_1.Location = New Point(8, 23)
        Me.LB_AN_1.Size = New Size(130, 15)
        Me.LB_AN_1.Text = "Output at maximum :"
        'CBOX_AN_ip_high
        Me.CBOX_AN_ip_high.Name = "CBOX_AN_ip_high"
        Me.CBOX_AN_ip_high.Location = New Point(140, 20)
        Me.CBOX_AN_ip_high.Size = New Size(300, 21)
        Me.CBOX_AN_ip_high.DropDownStyle = ComboBoxStyle.DropDownList
        'LB_AN_2
        Me.LB_AN_2.Name = "LB_AN_2"
        Me.LB_AN_2.Location = New Point(8, 50)
        Me.LB_AN_2.Size = New Size(130, 15)
        Me.LB_AN_2.Text = "Output at minimum :"
        'CBOX_AN_ip_low
        Me.CBOX_AN_ip_low.Name = "CBOX_AN_ip_low"
        Me.CBOX_AN_ip_low.Location = New Point(140, 47)
        Me.CBOX_AN_ip_low.Size = New Size(300, 21)
        Me.CBOX_AN_ip_low.DropDownStyle = ComboBoxStyle.DropDownList
        'LBL_AN_SPEED_MIN
        Me.LBL_AN_SPEED_MIN.Name = "LBL_AN_SPEED_MIN"
        Me.LBL_AN_SPEED_MIN.Location = New Point(140, 74)
        Me.LBL_AN_SPEED_MIN.Size = New Size(85, 15)
        Me.LBL_AN_SPEED_MIN.Text = "Speed min"
        'LBL_AN_SPEED_MAX
        Me.LBL_AN_SPEED_MAX.Name = "LBL_AN_SPEED_MAX"
        Me.LBL_AN_SPEED_MAX.Location = New Point(230, 74)
        Me.LBL_AN_SPEED_MAX.Size = New Size(85, 15)
        Me.LBL_AN_SPEED_MAX.Text = "Speed max"
        'TB_AN_IN_HIGH_SPEED_LOW
        Me.TB_AN_IN_HIGH_SPEED_LOW.Name = "TB_AN_IN_HIGH_SPEED_LOW"
        Me.TB_AN_IN_HIGH_SPEED_LOW.Location = New Point(140, 90)
        Me.TB_AN_IN_HIGH_SPEED_LOW.Size = New Size(85, 20)
        'TB_AN_IN_HIGH_SPEED_HIGH
        Me.TB_AN_IN_HIGH_SPEED_HIGH.Name = "TB_AN_IN_HIGH_SPEED_HIGH"
        Me.TB_AN_IN_HIGH_SPEED_HIGH.Location = New Point(230, 90)
        Me.TB_AN_IN_HIGH_SPEED_HIGH.Size = New Size(85, 20)
        'LB_AN_IN_HIGH_UNIT
        Me.LB_AN_IN_HIGH_UNIT.Name = "LB_AN_IN_HIGH_UNIT"
        Me.LB_AN_IN_HIGH_UNIT.Location = New Point(320, 93)
        Me.LB_AN_IN_HIGH_UNIT.Size = New Size(180, 15)
        Me.LB_AN_IN_HIGH_UNIT.Text = "m/s  (output at maximum)"
        'TB_AN_IN_LOW_SPEED_LOW
        Me.TB_AN_IN_LOW_SPEED_LOW.Name = "TB_AN_IN_LOW_SPEED_LOW"
        Me.TB_AN_IN_LOW_SPEED_LOW.Location = New Point(140, 114)
        Me.TB_AN_IN_LOW_SPEED_LOW.Size = New Size(85, 20)
        'TB_AN_IN_LOW_SPEED_HIGH
        Me.TB_AN_IN_LOW_SPEED_HIGH.Name = "TB_AN_IN_LOW_SPEED_HIGH"
        Me.TB_AN_IN_LOW_SPEED_HIGH.Location = New Point(230, 114)
        Me.TB_AN_IN_LOW_SPEED_HIGH.Size = New Size(85, 20)
        'LB_AN_IN_LOW_UNIT
        Me.LB_AN_IN_LOW_UNIT.Name = "LB_AN_IN_LOW_UNIT"
        Me.LB_AN_IN_LOW_UNIT.Location = New Point(320, 117)
        Me.LB_AN_IN_LOW_UNIT.Size = New Size(180, 15)
        Me.LB_AN_IN_LOW_UNIT.Text = "m/s  (output at minimum)"
        'GB_AN_Filter
        Me.GB_AN_Filter.Controls.AddRange(New Control() {Me.LB_AN_Running_Average, Me.TB_AN_Running_Average_Value, Me.LB_AN_Running_Average_Unit})
        Me.GB_AN_Filter.Name = "GB_AN_Filter"
        Me.GB_AN_Filter.Location = New Point(3, 225)
        Me.GB_AN_Filter.Size = New Size(549, 52)
        Me.GB_AN_Filter.Text = "Output Filter"
        'LB_AN_Running_Average
        Me.LB_AN_Running_Average.Name = "LB_AN_Running_Average"
        Me.LB_AN_Running_Average.Location = New Point(8, 23)
        Me.LB_AN_Running_Average.Size = New Size(130, 15)
        Me.LB_AN_Running_Average.Text = "Running average"
        'TB_AN_Running_Average_Value
        Me.TB_AN_Running_Average_Value.Name = "TB_AN_Running_Average_Value"
        Me.TB_AN_Running_Average_Value.Location = New Point(140, 20)
        Me.TB_AN_Running_Average_Value.Size = New Size(60, 20)
        'LB_AN_Running_Average_Unit
        Me.LB_AN_Running_Average_Unit.Name = "LB_AN_Running_Average_Unit"
        Me.LB_AN_Running_Average_Unit.Location = New Point(206, 23)
        Me.LB_AN_Running_Average_Unit.Size = New Size(100, 15)
        Me.LB_AN_Running_Average_Unit.Text = "samples"
        'GB_AN_OP_Debug
        Me.GB_AN_OP_Debug.Controls.AddRange(New Control() {Me.CB_AN_OP_Debug_EN, Me.LB_AN_3, Me.LB_AN_4, Me.TB_analog_op_level, Me.LB_AN_5, Me.BTN_wrt_zero_AN_op})
        Me.GB_AN_OP_Debug.Name = "GB_AN_OP_Debug"
        Me.GB_AN_OP_Debug.Location = New Point(3, 281)
        Me.GB_AN_OP_Debug.Size = New Size(549, 80)
        Me.GB_AN_OP_Debug.Text = "Force Output (Test)"
        'CB_AN_OP_Debug_EN
        Me.CB_AN_OP_Debug_EN.Name = "CB_AN_OP_Debug_EN"
        Me.CB_AN_OP_Debug_EN.Location = New Point(10, 20)
        Me.CB_AN_OP_Debug_EN.Size = New Size(18, 17)
        'LB_AN_3
        Me.LB_AN_3.Name = "LB_AN_3"
        Me.LB_AN_3.Location = New Point(30, 21)
        Me.LB_AN_3.Size = New Size(300, 15)
        Me.LB_AN_3.Text = "Force the analogue output"
        'LB_AN_4
        Me.LB_AN_4.Name = "LB_AN_4"
        Me.LB_AN_4.Location = New Point(8, 50)
        Me.LB_AN_4.Size = New Size(50, 15)
        Me.LB_AN_4.Text = "Value"
        'TB_analog_op_level
        Me.TB_analog_op_level.Name = "TB_analog_op_level"
        Me.TB_analog_op_level.Location = New Point(60, 47)
        Me.TB_analog_op_level.Size = New Size(60, 20)
        'LB_AN_5
        Me.LB_AN_5.Name = "LB_AN_5"
        Me.LB_AN_5.Location = New Point(126, 50)
        Me.LB_AN_5.Size = New Size(100, 15)
        Me.LB_AN_5.Text = "(0 - 65535)"
        'BTN_wrt_zero_AN_op
        Me.BTN_wrt_zero_AN_op.Name = "BTN_wrt_zero_AN_op"
        Me.BTN_wrt_zero_AN_op.Location = New Point(240, 45)
        Me.BTN_wrt_zero_AN_op.Size = New Size(120, 24)
        Me.BTN_wrt_zero_AN_op.Text = "Zero output"
        'GB_DIG_1_EN
        Me.GB_DIG_1_EN.Controls.AddRange(New Control() {Me.RB_DIG_1_EN, Me.LB_DIG_1_2, Me.RB_DIG_1_DIS_EN, Me.LB_DIG_1_1})
        Me.GB_DIG_1_EN.Name = "GB_DIG_1_EN"
        Me.GB_DIG_1_EN.Location = New Point(3, 3)
        Me.GB_DIG_1_EN.Size = New Size(549, 72)
        Me.GB_DIG_1_EN.Text = "Output 1"
        'RB_DIG_1_EN
        Me.RB_DIG_1_EN.Name = "RB_DIG_1_EN"
        Me.RB_DIG_1_EN.Location = New Point(10, 20)
        Me.RB_DIG_1_EN.Size = New Size(18, 17)
        'LB_DIG_1_2
        Me.LB_DIG_1_2.Name = "LB_DIG_1_2"
        Me.LB_DIG_1_2.Location = New Point(30, 21)
        Me.LB_DIG_1_2.Size = New Size(150, 15)
        Me.LB_DIG_1_2.Text = "Enabled"
        'RB_DIG_1_DIS_EN
        Me.RB_DIG_1_DIS_EN.Name = "RB_DIG_1_DIS_EN"
        Me.RB_DIG_1_DIS_EN.Location = New Point(10, 44)
        Me.RB_DIG_1_DIS_EN.Size = New Size(18, 17)
        'LB_DIG_1_1
        Me.LB_DIG_1_1.Name = "LB_DIG_1_1"
        Me.LB_DIG_1_1.Location = New Point(30, 45)
        Me.LB_DIG_1_1.Size = New Size(150, 15)
        Me.LB_DIG_1_1.Text = "Disabled"
        'GB_DIG_1_OP_F
        Me.GB_DIG_1_OP_F.Controls.AddRange(New Control() {Me.CBOX_Digital_1_L, Me.CBOX_Digital_1_R, Me.TB_DIG_1_OP_F_Val, Me.LBL_DIG_1_OP_F_Val, Me.TB_DIG_1_OP_F_Val1, Me.LBL_DIG_1_OP_F_Val2, Me.TB_DIG_1_OP_F_Val2})
        Me.GB_DIG_1_OP_F.Name = "GB_DIG_1_OP_F"
        Me.GB_DIG_1_OP_F.Location = New Point(3, 79)
        Me.GB_DIG_1_OP_F.Size = New Size(549, 84)
        Me.GB_DIG_1_OP_F.Text = "Output Function"
        'CBOX_Digital_1_L
        Me.CBOX_Digital_1_L.Name = "CBOX_Digital_1_L"
        Me.CBOX_Digital_1_L.Location = New Point(8, 20)
        Me.CBOX_Digital_1_L.Size = New Size(300, 21)
        Me.CBOX_Digital_1_L.DropDownStyle = ComboBoxStyle.DropDownList
        'CBOX_Digital_1_R
        Me.CBOX_Digital_1_R.Name = "CBOX_Digital_1_R"
        Me.CBOX_Digital_1_R.Location = New Point(314, 20)
        Me.CBOX_Digital_1_R.Size = New Size(90, 21)
        Me.CBOX_Digital_1_R.DropDownStyle = ComboBoxStyle.DropDownList
        'TB_DIG_1_OP_F_Val
        Me.TB_DIG_1_OP_F_Val.Name = "TB_DIG_1_OP_F_Val"
        Me.TB_DIG_1_OP_F_Val.Location = New Point(410, 20)
        Me.TB_DIG_1_OP_F_Val.Size = New Size(60, 20)
        'LBL_DIG_1_OP_F_Val
        Me.LBL_DIG_1_OP_F_Val.Name = "LBL_DIG_1_OP_F_Val"
        Me.LBL_DIG_1_OP_F_Val.Location = New Point(8, 53)
        Me.LBL_DIG_1_OP_F_Val.Size = New Size(80, 15)
        Me.LBL_DIG_1_OP_F_Val.Text = "From beam"
        'TB_DIG_1_OP_F_Val1
        Me.TB_DIG_1_OP_F_Val1.Name = "TB_DIG_1_OP_F_Val1"
        Me.TB_DIG_1_OP_F_Val1.Location = New Point(90, 50)
        Me.TB_DIG_1_OP_F_Val1.Size = New Size(60, 20)
        'LBL_DIG_1_OP_F_Val2
        Me.LBL_DIG_1_OP_F_Val2.Name = "LBL_DIG_1_OP_F_Val2"
        Me.LBL_DIG_1_OP_F_Val2.Location = New Point(165, 53)
        Me.LBL_DIG_1_OP_F_Val2.Size = New Size(80, 15)
        Me.LBL_DIG_1_OP_F_Val2.Text = "To beam"
        'TB_DIG_1_OP_F_Val2
        Me.TB_DIG_1_OP_F_Val2.Name = "TB_DIG_1_OP_F_Val2"
        Me.TB_DIG_1_OP_F_Val2.Location = New Point(247, 50)
        Me.TB_DIG_1_OP_F_Val2.Size = New Size(60, 20)
        'GB_DIG_1_Delay
        Me.GB_DIG_1_Delay.Controls.AddRange(New Control() {Me.LBL_DIG_1_Delay, Me.TB_DIG_1_On_Delay, Me.LBL_DIG_1_Delay_Unit, Me.LBL_DIG_1_Delay_off, Me.TB_DIG_1_Off_Delay, Me.LBL_DIG_1_Delay_off_Unit})
        Me.GB_DIG_1_Delay.Name = "GB_DIG_1_Delay"
        Me.GB_DIG_1_Delay.Location = New Point(3, 167)
        Me.GB_DIG_1_Delay.Size = New Size(549, 52)
        Me.GB_DIG_1_Delay.Text = "Delay"
        'LBL_DIG_1_Delay
        Me.LBL_DIG_1_Delay.Name = "LBL_DIG_1_Delay"
        Me.LBL_DIG_1_Delay.Location = New Point(8, 23)
        Me.LBL_DIG_1_Delay.Size = New Size(70, 15)
        Me.LBL_DIG_1_Delay.Text = "On delay"
        'TB_DIG_1_On_Delay
        Me.TB_DIG_1_On_Delay.Name = "TB_DIG_1_On_Delay"
        Me.TB_DIG_1_On_Delay.Location = New Point(80, 20)
        Me.TB_DIG_1_On_Delay.Size = New Size(50, 20)
        'LBL_DIG_1_Delay_Unit
        Me.LBL_DIG_1_Delay_Unit.Name = "LBL_DIG_1_Delay_Unit"
        Me.LBL_DIG_1_Delay_Unit.Location = New Point(134, 23)
        Me.LBL_DIG_1_Delay_Unit.Size = New Size(30, 15)
        Me.LBL_DIG_1_Delay_Unit.Text = "s"
        'LBL_DIG_1_Delay_off
        Me.LBL_DIG_1_Delay_off.Name = "LBL_DIG_1_Delay_off"
        Me.LBL_DIG_1_Delay_off.Location = New Point(180, 23)
        Me.LBL_DIG_1_Delay_off.Size = New Size(70, 15)
        Me.LBL_DIG_1_Delay_off.Text = "Off delay"
        'TB_DIG_1_Off_Delay
        Me.TB_DIG_1_Off_Delay.Name = "TB_DIG_1_Off_Delay"
        Me.TB_DIG_1_Off_Delay.Location = New Point(252, 20)
        Me.TB_DIG_1_Off_Delay.Size = New Size(50, 20)
        'LBL_DIG_1_Delay_off_Unit
        Me.LBL_DIG_1_Delay_off_Unit.Name = "LBL_DIG_1_Delay_off_Unit"
        Me.LBL_DIG_1_Delay_off_Unit.Location = New Point(306, 23)
        Me.LBL_DIG_1_Delay_off_Unit.Size = New Size(30, 15)
        Me.LBL_DIG_1_Delay_off_Unit.Text = "s"
        'GB_DIG_1_Debug
        Me.GB_DIG_1_Debug.Controls.AddRange(New Control() {Me.CB_DIG_1_DEBUG_EN, Me.LB_DIG_1_3, Me.RB_DIG_1_OP_F_L, Me.RB_DIG_1_OP_F_H})
        Me.GB_DIG_1_Debug.Name = "GB_DIG_1_Debug"
        Me.GB_DIG_1_Debug.Location = New Point(3, 223)
        Me.GB_DIG_1_Debug.Size = New Size(549, 72)
        Me.GB_DIG_1_Debug.Text = "Force Output (Test)"
        'CB_DIG_1_DEBUG_EN
        Me.CB_DIG_1_DEBUG_EN.Name = "CB_DIG_1_DEBUG_EN"
        Me.CB_DIG_1_DEBUG_EN.Location = New Point(10, 20)
        Me.CB_DIG_1_DEBUG_EN.Size = New Size(18, 17)
        'LB_DIG_1_3
        Me.LB_DIG_1_3.Name = "LB_DIG_1_3"
        Me.LB_DIG_1_3.Location = New Point(30, 21)
        Me.LB_DIG_1_3.Size = New Size(300, 15)
        Me.LB_DIG_1_3.Text = "Force the output"
        'RB_DIG_1_OP_F_L
        Me.RB_DIG_1_OP_F_L.Name = "RB_DIG_1_OP_F_L"
        Me.RB_DIG_1_OP_F_L.Location = New Point(10, 44)
        Me.RB_DIG_1_OP_F_L.Size = New Size(80, 17)
        Me.RB_DIG_1_OP_F_L.Text = "Low"
        'RB_DIG_1_OP_F_H
        Me.RB_DIG_1_OP_F_H.Name = "RB_DIG_1_OP_F_H"
        Me.RB_DIG_1_OP_F_H.Location = New Point(100, 44)
        Me.RB_DIG_1_OP_F_H.Size = New Size(80, 17)
        Me.RB_DIG_1_OP_F_H.Text = "High"
        'GB_DIG_2_EN
        Me.GB_DIG_2_EN.Controls.AddRange(New Control() {Me.RB_DIG_2_EN, Me.Label43, Me.RB_DIG_2_DIS_EN, Me.Label27})
        Me.GB_DIG_2_EN.Name = "GB_DIG_2_EN"
        Me.GB_DIG_2_EN.Location = New Point(3, 3)
        Me.GB_DIG_2_EN.Size = New Size(549, 72)
        Me.GB_DIG_2_EN.Text = "Output 2"
        'RB_DIG_2_EN
        Me.RB_DIG_2_EN.Name = "RB_DIG_2_EN"
        Me.RB_DIG_2_EN.Location = New Point(10, 20)
        Me.RB_DIG_2_EN.Size = New Size(18, 17)
        'Label43
        Me.Label43.Name = "Label43"
        Me.Label43.Location = New Point(30, 21)
        Me.Label43.Size = New Size(150, 15)
        Me.Label43.Text = "Enabled"
        'RB_DIG_2_DIS_EN
        Me.RB_DIG_2_DIS_EN.Name = "RB_DIG_2_DIS_EN"
        Me.RB_DIG_2_DIS_EN.Location = New Point(10, 44)
        Me.RB_DIG_2_DIS_EN.Size = New Size(18, 17)
        'Label27
        Me.Label27.Name = "Label27"
        Me.Label27.Location = New Point(30, 45)
        Me.Label27.Size = New Size(150, 15)
        Me.Label27.Text = "Disabled"
        'GB_DIG_2_OP_F
        Me.GB_DIG_2_OP_F.Controls.AddRange(New Control() {Me.CBOX_Digital_2_L, Me.CBOX_Digital_2_R, Me.TB_DIG_2_OP_F_Val, Me.LBL_DIG_2_OP_F_Val, Me.TB_DIG_2_OP_F_Val1, Me.LBL_DIG_2_OP_F_Val2, Me.TB_DIG_2_OP_F_Val2})
        Me.GB_DIG_2_OP_F.Name = "GB_DIG_2_OP_F"
        Me.GB_DIG_2_OP_F.Location = New Point(3, 79)
        Me.GB_DIG_2_OP_F.Size = New Size(549, 84)
        Me.GB_DIG_2_OP_F.Text = "Output Function"
        'CBOX_Digital_2_L
        Me.CBOX_Digital_2_L.Name = "CBOX_Digital_2_L"
        Me.CBOX_Digital_2_L.Location = New Point(8, 20)
        Me.CBOX_Digital_2_L.Size = New Size(300, 21)
        Me.CBOX_Digital_2_L.DropDownStyle = ComboBoxStyle.DropDownList
        'CBOX_Digital_2_R
        Me.CBOX_Digital_2_R.Name = "CBOX_Digital_2_R"
        Me.CBOX_Digital_2_R.Location = New Point(314, 20)
        Me.CBOX_Digital_2_R.Size = New Size(90, 21)
        Me.CBOX_Digital_2_R.DropDownStyle = ComboBoxStyle.DropDownList
        'TB_DIG_2_OP_F_Val
        Me.TB_DIG_2_OP_F_Val.Name = "TB_DIG_2_OP_F_Val"
        Me.TB_DIG_2_OP_F_Val.Location = New Point(410, 20)
        Me.TB_DIG_2_OP_F_Val.Size = New Size(60, 20)
        'LBL_DIG_2_OP_F_Val
        Me.LBL_DIG_2_OP_F_Val.Name = "LBL_DIG_2_OP_F_Val"
        Me.LBL_DIG_2_OP_F_Val.Location = New Point(8, 53)
        Me.LBL_DIG_2_OP_F_Val.Size = New Size(80, 15)
        Me.LBL_DIG_2_OP_F_Val.Text = "From beam"
        'TB_DIG_2_OP_F_Val1
        Me.TB_DIG_2_OP_F_Val1.Name = "TB_DIG_2_OP_F_Val1"
        Me.TB_DIG_2_OP_F_Val1.Location = New Point(90, 50)
        Me.TB_DIG_2_OP_F_Val1.Size = New Size(60, 20)
        'LBL_DIG_2_OP_F_Val2
        Me.LBL_DIG_2_OP_F_Val2.Name = "LBL_DIG_2_OP_F_Val2"
        Me.LBL_DIG_2_OP_F_Val2.Location = New Point(165, 53)
        Me.LBL_DIG_2_OP_F_Val2.Size = New Size(80, 15)
        Me.LBL_DIG_2_OP_F_Val2.Text = "To beam"
        'TB_DIG_2_OP_F_Val2
        Me.TB_DIG_2_OP_F_Val2.Name = "TB_DIG_2_OP_F_Val2"
        Me.TB_DIG_2_OP_F_Val2.Location = New Point(247, 50)
        Me.TB_DIG_2_OP_F_Val2.Size = New Size(60, 20)
        'GB_DIG_2_Delay
        Me.GB_DIG_2_Delay.Controls.AddRange(New Control() {Me.LBL_DIG_2_Delay, Me.TB_DIG_2_On_Delay, Me.LBL_DIG_2_Delay_Unit, Me.LBL_DIG_2_Delay_off, Me.TB_DIG_2_Off_Delay, Me.LBL_DIG_2_Delay_off_Unit})
        Me.GB_DIG_2_Delay.Name = "GB_DIG_2_Delay"
        Me.GB_DIG_2_Delay.Location = New Point(3, 167)
        Me.GB_DIG_2_Delay.Size = New Size(549, 52)
        Me.GB_DIG_2_Delay.Text = "Delay"
        'LBL_DIG_2_Delay
        Me.LBL_DIG_2_Delay.Name = "LBL_DIG_2_Delay"
        Me.LBL_DIG_2_Delay.Location = New Point(8, 23)
        Me.LBL_DIG_2_Delay.Size = New Size(70, 15)
        Me.LBL_DIG_2_Delay.Text = "On delay"
        'TB_DIG_2_On_Delay
        Me.TB_DIG_2_On_Delay.Name = "TB_DIG_2_On_Delay"
        Me.TB_DIG_2_On_Delay.Location = New Point(80, 20)
        Me.TB_DIG_2_On_Delay.Size = New Size(50, 20)
        'LBL_DIG_2_Delay_Unit
        Me.LBL_DIG_2_Delay_Unit.Name = "LBL_DIG_2_Delay_Unit"
        Me.LBL_DIG_2_Delay_Unit.Location = New Point(134, 23)
        Me.LBL_DIG_2_Delay_Unit.Size = New Size(30, 15)
        Me.LBL_DIG_2_Delay_Unit.Text = "s"
        'LBL_DIG_2_Delay_off
        Me.LBL_DIG_2_Delay_off.Name = "LBL_DIG_2_Delay_off"
        Me.LBL_DIG_2_Delay_off.Location = New Point(180, 23)
        Me.LBL_DIG_2_Delay_off.Size = New Size(70, 15)
        Me.LBL_DIG_2_Delay_off.Text = "Off delay"
        'TB_DIG_2_Off_Delay
        Me.TB_DIG_2_Off_Delay.Name = "TB_DIG_2_Off_Delay"
        Me.TB_DIG_2_Off_Delay.Location = New Point(252, 20)
        Me.TB_DIG_2_Off_Delay.Size = New Size(50, 20)
        'LBL_DIG_2_Delay_off_Unit
        Me.LBL_DIG_2_Delay_off_Unit.Name = "LBL_DIG_2_Delay_off_Unit"
        Me.LBL_DIG_2_Delay_off_Unit.Location = New Point(306, 23)
        Me.LBL_DIG_2_Delay_off_Unit.Size = New Size(30, 15)
        Me.LBL_DIG_2_Delay_off_Unit.Text = "s"
        'GB_DIG_2_Debug
        Me.GB_DIG_2_Debug.Controls.AddRange(New Control() {Me.CB_DIG_2_DEBUG_EN, Me.Label26, Me.RB_DIG_2_OP_F_L, Me.RB_DIG_2_OP_F_H})
        Me.GB_DIG_2_Debug.Name = "GB_DIG_2_Debug"
        Me.GB_DIG_2_Debug.Location = New Point(3, 223)
        Me.GB_DIG_2_Debug.Size = New Size(549, 72)
        Me.GB_DIG_2_Debug.Text = "Force Output (Test)"
        'CB_DIG_2_DEBUG_EN
        Me.CB_DIG_2_DEBUG_EN.Name = "CB_DIG_2_DEBUG_EN"
        Me.CB_DIG_2_DEBUG_EN.Location = New Point(10, 20)
        Me.CB_DIG_2_DEBUG_EN.Size = New Size(18, 17)
        'Label26
        Me.Label26.Name = "Label26"
        Me.Label26.Location = New Point(30, 21)
        Me.Label26.Size = New Size(300, 15)
        Me.Label26.Text = "Force the output"
        'RB_DIG_2_OP_F_L
        Me.RB_DIG_2_OP_F_L.Name = "RB_DIG_2_OP_F_L"
        Me.RB_DIG_2_OP_F_L.Location = New Point(10, 44)
        Me.RB_DIG_2_OP_F_L.Size = New Size(80, 17)
        Me.RB_DIG_2_OP_F_L.Text = "Low"
        'RB_DIG_2_OP_F_H
        Me.RB_DIG_2_OP_F_H.Name = "RB_DIG_2_OP_F_H"
        Me.RB_DIG_2_OP_F_H.Location = New Point(100, 44)
        Me.RB_DIG_2_OP_F_H.Size = New Size(80, 17)
        Me.RB_DIG_2_OP_F_H.Text = "High"
        'GB_DIG_3_EN
        Me.GB_DIG_3_EN.Controls.AddRange(New Control() {Me.RB_DIG_3_EN, Me.Label48, Me.RB_DIG_3_DIS_EN, Me.Label47})
        Me.GB_DIG_3_EN.Name = "GB_DIG_3_EN"
        Me.GB_DIG_3_EN.Location = New Point(3, 3)
        Me.GB_DIG_3_EN.Size = New Size(549, 72)
        Me.GB_DIG_3_EN.Text = "Output 3"
        'RB_DIG_3_EN
        Me.RB_DIG_3_EN.Name = "RB_DIG_3_EN"
        Me.RB_DIG_3_EN.Location = New Point(10, 20)
        Me.RB_DIG_3_EN.Size = New Size(18, 17)
        'Label48
        Me.Label48.Name = "Label48"
        Me.Label48.Location = New Point(30, 21)
        Me.Label48.Size = New Size(150, 15)
        Me.Label48.Text = "Enabled"
        'RB_DIG_3_DIS_EN
        Me.RB_DIG_3_DIS_EN.Name = "RB_DIG_3_DIS_EN"
        Me.RB_DIG_3_DIS_EN.Location = New Point(10, 44)
        Me.RB_DIG_3_DIS_EN.Size = New Size(18, 17)
        'Label47
        Me.Label47.Name = "Label47"
        Me.Label47.Location = New Point(30, 45)
        Me.Label47.Size = New Size(150, 15)
        Me.Label47.Text = "Disabled"
        'GB_DIG_3_OP_F
        Me.GB_DIG_3_OP_F.Controls.AddRange(New Control() {Me.CBOX_Digital_3_L, Me.CBOX_Digital_3_R, Me.TB_DIG_3_OP_F_Val, Me.LBL_DIG_3_OP_F_Val, Me.TB_DIG_3_OP_F_Val1, Me.LBL_DIG_3_OP_F_Val2, Me.TB_DIG_3_OP_F_Val2})
        Me.GB_DIG_3_OP_F.Name = "GB_DIG_3_OP_F"
        Me.GB_DIG_3_OP_F.Location = New Point(3, 79)
        Me.GB_DIG_3_OP_F.Size = New Size(549, 84)
        Me.GB_DIG_3_OP_F.Text = "Output Function"
        'CBOX_Digital_3_L
        Me.CBOX_Digital_3_L.Name = "CBOX_Digital_3_L"
        Me.CBOX_Digital_3_L.Location = New Point(8, 20)
        Me.CBOX_Digital_3_L.Size = New Size(300, 21)
        Me.CBOX_Digital_3_L.DropDownStyle = ComboBoxStyle.DropDownList
        'CBOX_Digital_3_R
        Me.CBOX_Digital_3_R.Name = "CBOX_Digital_3_R"
        Me.CBOX_Digital_3_R.Location = New Point(314, 20)
        Me.CBOX_Digital_3_R.Size = New Size(90, 21)
        Me.CBOX_Digital_3_R.DropDownStyle = ComboBoxStyle.DropDownList
        'TB_DIG_3_OP_F_Val
        Me.TB_DIG_3_OP_F_Val.Name = "TB_DIG_3_OP_F_Val"
        Me.TB_DIG_3_OP_F_Val.Location = New Point(410, 20)
        Me.TB_DIG_3_OP_F_Val.Size = New Size(60, 20)
        'LBL_DIG_3_OP_F_Val
        Me.LBL_DIG_3_OP_F_Val.Name = "LBL_DIG_3_OP_F_Val"
        Me.LBL_DIG_3_OP_F_Val.Location = New Point(8, 53)
        Me.LBL_DIG_3_OP_F_Val.Size = New Size(80, 15)
        Me.LBL_DIG_3_OP_F_Val.Text = "From beam"
        'TB_DIG_3_OP_F_Val1
        Me.TB_DIG_3_OP_F_Val1.Name = "TB_DIG_3_OP_F_Val1"
        Me.TB_DIG_3_OP_F_Val1.Location = New Point(90, 50)
        Me.TB_DIG_3_OP_F_Val1.Size = New Size(60, 20)
        'LBL_DIG_3_OP_F_Val2
        Me.LBL_DIG_3_OP_F_Val2.Name = "LBL_DIG_3_OP_F_Val2"
        Me.LBL_DIG_3_OP_F_Val2.Location = New Point(165, 53)
        Me.LBL_DIG_3_OP_F_Val2.Size = New Size(80, 15)
        Me.LBL_DIG_3_OP_F_Val2.Text = "To beam"
        'TB_DIG_3_OP_F_Val2
        Me.TB_DIG_3_OP_F_Val2.Name = "TB_DIG_3_OP_F_Val2"
        Me.TB_DIG_3_OP_F_Val2.Location = New Point(247, 50)
        Me.TB_DIG_3_OP_F_Val2.Size = New Size(60, 20)
        'GB_DIG_3_Delay
        Me.GB_DIG_3_Delay.Controls.AddRange(New Control() {Me.LBL_DIG_3_Delay, Me.TB_DIG_3_On_Delay, Me.LBL_DIG_3_Delay_Unit, Me.LBL_DIG_3_Delay_off, Me.TB_DIG_3_Off_Delay, Me.LBL_DIG_3_Delay_off_Unit})
        Me.GB_DIG_3_Delay.Name = "GB_DIG_3_Delay"
        Me.GB_DIG_3_Delay.Location = New Point(3, 167)
        Me.GB_DIG_3_Delay.Size = New Size(549, 52)
        Me.GB_DIG_3_Delay.Text = "Delay"
        'LBL_DIG_3_Delay
        Me.LBL_DIG_3_Delay.Name = "LBL_DIG_3_Delay"
        Me.LBL_DIG_3_Delay.Location = New Point(8, 23)
        Me.LBL_DIG_3_Delay.Size = New Size(70, 15)
        Me.LBL_DIG_3_Delay.Text = "On delay"
        'TB_DIG_3_On_Delay
        Me.TB_DIG_3_On_Delay.Name = "TB_DIG_3_On_Delay"
        Me.TB_DIG_3_On_Delay.Location = New Point(80, 20)
        Me.TB_DIG_3_On_Delay.Size = New Size(50, 20)
        'LBL_DIG_3_Delay_Unit
        Me.LBL_DIG_3_Delay_Unit.Name = "LBL_DIG_3_Delay_Unit"
        Me.LBL_DIG_3_Delay_Unit.Location = New Point(134, 23)
        Me.LBL_DIG_3_Delay_Unit.Size = New Size(30, 15)
        Me.LBL_DIG_3_Delay_Unit.Text = "s"
        'LBL_DIG_3_Delay_off
        Me.LBL_DIG_3_Delay_off.Name = "LBL_DIG_3_Delay_off"
        Me.LBL_DIG_3_Delay_off.Location = New Point(180, 23)
        Me.LBL_DIG_3_Delay_off.Size = New Size(70, 15)
        Me.LBL_DIG_3_Delay_off.Text = "Off delay"
        'TB_DIG_3_Off_Delay
        Me.TB_DIG_3_Off_Delay.Name = "TB_DIG_3_Off_Delay"
        Me.TB_DIG_3_Off_Delay.Location = New Point(252, 20)
        Me.TB_DIG_3_Off_Delay.Size = New Size(50, 20)
        'LBL_DIG_3_Delay_off_Unit
        Me.LBL_DIG_3_Delay_off_Unit.Name = "LBL_DIG_3_Delay_off_Unit"
        Me.LBL_DIG_3_Delay_off_Unit.Location = New Point(306, 23)
        Me.LBL_DIG_3_Delay_off_Unit.Size = New Size(30, 15)
        Me.LBL_DIG_3_Delay_off_Unit.Text = "s"
        'GB_DIG_3_Debug
        Me.GB_DIG_3_Debug.Controls.AddRange(New Control() {Me.CB_DIG_3_DEBUG_EN, Me.Label44, Me.RB_DIG_3_OP_F_L, Me.RB_DIG_3_OP_F_H})
        Me.GB_DIG_3_Debug.Name = "GB_DIG_3_Debug"
        Me.GB_DIG_3_Debug.Location = New Point(3, 223)
        Me.GB_DIG_3_Debug.Size = New Size(549, 72)
        Me.GB_DIG_3_Debug.Text = "Force Output (Test)"
        'CB_DIG_3_DEBUG_EN
        Me.CB_DIG_3_DEBUG_EN.Name = "CB_DIG_3_DEBUG_EN"
        Me.CB_DIG_3_DEBUG_EN.Location = New Point(10, 20)
        Me.CB_DIG_3_DEBUG_EN.Size = New Size(18, 17)
        'Label44
        Me.Label44.Name = "Label44"
        Me.Label44.Location = New Point(30, 21)
        Me.Label44.Size = New Size(300, 15)
        Me.Label44.Text = "Force the output"
        'RB_DIG_3_OP_F_L
        Me.RB_DIG_3_OP_F_L.Name = "RB_DIG_3_OP_F_L"
        Me.RB_DIG_3_OP_F_L.Location = New Point(10, 44)
        Me.RB_DIG_3_OP_F_L.Size = New Size(80, 17)
        Me.RB_DIG_3_OP_F_L.Text = "Low"
        'RB_DIG_3_OP_F_H
        Me.RB_DIG_3_OP_F_H.Name = "RB_DIG_3_OP_F_H"
        Me.RB_DIG_3_OP_F_H.Location = New Point(100, 44)
        Me.RB_DIG_3_OP_F_H.Size = New Size(80, 17)
        Me.RB_DIG_3_OP_F_H.Text = "High"
        'GB_DIG_4_EN
        Me.GB_DIG_4_EN.Controls.AddRange(New Control() {Me.RB_DIG_4_EN, Me.Label51, Me.RB_DIG_4_DIS_EN, Me.Label50})
        Me.GB_DIG_4_EN.Name = "GB_DIG_4_EN"
        Me.GB_DIG_4_EN.Location = New Point(3, 3)
        Me.GB_DIG_4_EN.Size = New Size(549, 72)
        Me.GB_DIG_4_EN.Text = "Output 4"
        'RB_DIG_4_EN
        Me.RB_DIG_4_EN.Name = "RB_DIG_4_EN"
        Me.RB_DIG_4_EN.Location = New Point(10, 20)
        Me.RB_DIG_4_EN.Size = New Size(18, 17)
        'Label51
        Me.Label51.Name = "Label51"
        Me.Label51.Location = New Point(30, 21)
        Me.Label51.Size = New Size(150, 15)
        Me.Label51.Text = "Enabled"
        'RB_DIG_4_DIS_EN
        Me.RB_DIG_4_DIS_EN.Name = "RB_DIG_4_DIS_EN"
        Me.RB_DIG_4_DIS_EN.Location = New Point(10, 44)
        Me.RB_DIG_4_DIS_EN.Size = New Size(18, 17)
        'Label50
        Me.Label50.Name = "Label50"
        Me.Label50.Location = New Point(30, 45)
        Me.Label50.Size = New Size(150, 15)
        Me.Label50.Text = "Disabled"
        'GB_DIG_4_OP_F
        Me.GB_DIG_4_OP_F.Controls.AddRange(New Control() {Me.CBOX_Digital_4_L, Me.CBOX_Digital_4_R, Me.TB_DIG_4_OP_F_Val, Me.LBL_DIG_4_OP_F_Val, Me.TB_DIG_4_OP_F_Val1, Me.LBL_DIG_4_OP_F_Val2, Me.TB_DIG_4_OP_F_Val2})
        Me.GB_DIG_4_OP_F.Name = "GB_DIG_4_OP_F"
        Me.GB_DIG_4_OP_F.Location = New Point(3, 79)
        Me.GB_DIG_4_OP_F.Size = New Size(549, 84)
        Me.GB_DIG_4_OP_F.Text = "Output Function"
        'CBOX_Digital_4_L
        Me.CBOX_Digital_4_L.Name = "CBOX_Digital_4_L"
        Me.CBOX_Digital_4_L.Location = New Point(8, 20)
        Me.CBOX_Digital_4_L.Size = New Size(300, 21)
        Me.CBOX_Digital_4_L.DropDownStyle = ComboBoxStyle.DropDownList
        'CBOX_Digital_4_R
        Me.CBOX_Digital_4_R.Name = "CBOX_Digital_4_R"
        Me.CBOX_Digital_4_R.Location = New Point(314, 20)
        Me.CBOX_Digital_4_R.Size = New Size(90, 21)
        Me.CBOX_Digital_4_R.DropDownStyle = ComboBoxStyle.DropDownList
        'TB_DIG_4_OP_F_Val
        Me.TB_DIG_4_OP_F_Val.Name = "TB_DIG_4_OP_F_Val"
        Me.TB_DIG_4_OP_F_Val.Location = New Point(410, 20)
        Me.TB_DIG_4_OP_F_Val.Size = New Size(60, 20)
        'LBL_DIG_4_OP_F_Val
        Me.LBL_DIG_4_OP_F_Val.Name = "LBL_DIG_4_OP_F_Val"
        Me.LBL_DIG_4_OP_F_Val.Location = New Point(8, 53)
        Me.LBL_DIG_4_OP_F_Val.Size = New Size(80, 15)
        Me.LBL_DIG_4_OP_F_Val.Text = "From beam"
        'TB_DIG_4_OP_F_Val1
        Me.TB_DIG_4_OP_F_Val1.Name = "TB_DIG_4_OP_F_Val1"
        Me.TB_DIG_4_OP_F_Val1.Location = New Point(90, 50)
        Me.TB_DIG_4_OP_F_Val1.Size = New Size(60, 20)
        'LBL_DIG_4_OP_F_Val2
        Me.LBL_DIG_4_OP_F_Val2.Name = "LBL_DIG_4_OP_F_Val2"
        Me.LBL_DIG_4_OP_F_Val2.Location = New Point(165, 53)
        Me.LBL_DIG_4_OP_F_Val2.Size = New Size(80, 15)
        Me.LBL_DIG_4_OP_F_Val2.Text = "To beam"
        'TB_DIG_4_OP_F_Val2
        Me.TB_DIG_4_OP_F_Val2.Name = "TB_DIG_4_OP_F_Val2"
        Me.TB_DIG_4_OP_F_Val2.Location = New Point(247, 50)
        Me.TB_DIG_4_OP_F_Val2.Size = New Size(60, 20)
        'GB_DIG_4_Delay
        Me.GB_DIG_4_Delay.Controls.AddRange(New Control() {Me.LBL_DIG_4_Delay, Me.TB_DIG_4_On_Delay, Me.LBL_DIG_4_Delay_Unit, Me.LBL_DIG_4_Delay_off, Me.TB_DIG_4_Off_Delay, Me.LBL_DIG_4_Delay_off_Unit})
        Me.GB_DIG_4_Delay.Name = "GB_DIG_4_Delay"
        Me.GB_DIG_4_Delay.Location = New Point(3, 167)
        Me.GB_DIG_4_Delay.Size = New Size(549, 52)
        Me.GB_DIG_4_Delay.Text = "Delay"
        'LBL_DIG_4_Delay
        Me.LBL_DIG_4_Delay.Name = "LBL_DIG_4_Delay"
        Me.LBL_DIG_4_Delay.Location = New Point(8, 23)
        Me.LBL_DIG_4_Delay.Size = New Size(70, 15)
        Me.LBL_DIG_4_Delay.Text = "On delay"
        'TB_DIG_4_On_Delay
        Me.TB_DIG_4_On_Delay.Name = "TB_DIG_4_On_Delay"
        Me.TB_DIG_4_On_Delay.Location = New Point(80, 20)
        Me.TB_DIG_4_On_Delay.Size = New Size(50, 20)
        'LBL_DIG_4_Delay_Unit
        Me.LBL_DIG_4_Delay_Unit.Name = "LBL_DIG_4_Delay_Unit"
        Me.LBL_DIG_4_Delay_Unit.Location = New Point(134, 23)
        Me.LBL_DIG_4_Delay_Unit.Size = New Size(30, 15)
        Me.LBL_DIG_4_Delay_Unit.Text = "s"
        'LBL_DIG_4_Delay_off
        Me.LBL_DIG_4_Delay_off.Name = "LBL_DIG_4_Delay_off"
        Me.LBL_DIG_4_Delay_off.Location = New Point(180, 23)
        Me.LBL_DIG_4_Delay_off.Size = New Size(70, 15)
        Me.LBL_DIG_4_Delay_off.Text = "Off delay"
        'TB_DIG_4_Off_Delay
        Me.TB_DIG_4_Off_Delay.Name = "TB_DIG_4_Off_Delay"
        Me.TB_DIG_4_Off_Delay.Location = New Point(252, 20)
        Me.TB_DIG_4_Off_Delay.Size = New Size(50, 20)
        'LBL_DIG_4_Delay_off_Unit
        Me.LBL_DIG_4_Delay_off_Unit.Name = "LBL_DIG_4_Delay_off_Unit"
        Me.LBL_DIG_4_Delay_off_Unit.Location = New Point(306, 23)
        Me.LBL_DIG_4_Delay_off_Unit.Size = New Size(30, 15)
        Me.LBL_DIG_4_Delay_off_Unit.Text = "s"
        'GB_DIG_4_Debug
        Me.GB_DIG_4_Debug.Controls.AddRange(New Control() {Me.CB_DIG_4_DEBUG_EN, Me.Label49, Me.RB_DIG_4_OP_F_L, Me.RB_DIG_4_OP_F_H})
        Me.GB_DIG_4_Debug.Name = "GB_DIG_4_Debug"
        Me.GB_DIG_4_Debug.Location = New Point(3, 223)
        Me.GB_DIG_4_Debug.Size = New Size(549, 72)
        Me.GB_DIG_4_Debug.Text = "Force Output (Test)"
        'CB_DIG_4_DEBUG_EN
        Me.CB_DIG_4_DEBUG_EN.Name = "CB_DIG_4_DEBUG_EN"
        Me.CB_DIG_4_DEBUG_EN.Location = New Point(10, 20)
        Me.CB_DIG_4_DEBUG_EN.Size = New Size(18, 17)
        'Label49
        Me.Label49.Name = "Label49"
        Me.Label49.Location = New Point(30, 21)
        Me.Label49.Size = New Size(300, 15)
        Me.Label49.Text = "Force the output"
        'RB_DIG_4_OP_F_L
        Me.RB_DIG_4_OP_F_L.Name = "RB_DIG_4_OP_F_L"
        Me.RB_DIG_4_OP_F_L.Location = New Point(10, 44)
        Me.RB_DIG_4_OP_F_L.Size = New Size(80, 17)
        Me.RB_DIG_4_OP_F_L.Text = "Low"
        'RB_DIG_4_OP_F_H
        Me.RB_DIG_4_OP_F_H.Name = "RB_DIG_4_OP_F_H"
        Me.RB_DIG_4_OP_F_H.Location = New Point(100, 44)
        Me.RB_DIG_4_OP_F_H.Size = New Size(80, 17)
        Me.RB_DIG_4_OP_F_H.Text = "High"
        'GroupBox4
        Me.GroupBox4.Controls.AddRange(New Control() {Me.Label72, Me.TB_ST_B0, Me.Label71, Me.TB_ST_B1, Me.Label70, Me.TB_ST_B2, Me.Label69, Me.TB_ST_B3, Me.Label58, Me.TB_ST_B4, Me.Label64, Me.TB_ST_B5, Me.Label68, Me.TB_ST_B6, Me.Label57, Me.TB_ST_B7, Me.BTN_read_settings_bits, Me.BTN_write_settings_bits})
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Location = New Point(3, 3)
        Me.GroupBox4.Size = New Size(549, 88)
        Me.GroupBox4.Text = "Settings Bits"
        'Label72
        Me.Label72.Name = "Label72"
        Me.Label72.Location = New Point(8, 18)
        Me.Label72.Size = New Size(55, 15)
        Me.Label72.Text = "Byte 0"
        'TB_ST_B0
        Me.TB_ST_B0.Name = "TB_ST_B0"
        Me.TB_ST_B0.Location = New Point(8, 34)
        Me.TB_ST_B0.Size = New Size(55, 20)
        'Label71
        Me.Label71.Name = "Label71"
        Me.Label71.Location = New Point(70, 18)
        Me.Label71.Size = New Size(55, 15)
        Me.Label71.Text = "Byte 1"
        'TB_ST_B1
        Me.TB_ST_B1.Name = "TB_ST_B1"
        Me.TB_ST_B1.Location = New Point(70, 34)
        Me.TB_ST_B1.Size = New Size(55, 20)
        'Label70
        Me.Label70.Name = "Label70"
        Me.Label70.Location = New Point(132, 18)
        Me.Label70.Size = New Size(55, 15)
        Me.Label70.Text = "Byte 2"
        'TB_ST_B2
        Me.TB_ST_B2.Name = "TB_ST_B2"
        Me.TB_ST_B2.Location = New Point(132, 34)
        Me.TB_ST_B2.Size = New Size(55, 20)
        'Label69
        Me.Label69.Name = "Label69"
        Me.Label69.Location = New Point(194, 18)
        Me.Label69.Size = New Size(55, 15)
        Me.Label69.Text = "Byte 3"
        'TB_ST_B3
        Me.TB_ST_B3.Name = "TB_ST_B3"
        Me.TB_ST_B3.Location = New Point(194, 34)
        Me.TB_ST_B3.Size = New Size(55, 20)
        'Label58
        Me.Label58.Name = "Label58"
        Me.Label58.Location = New Point(256, 18)
        Me.Label58.Size = New Size(55, 15)
        Me.Label58.Text = "Byte 4"
        'TB_ST_B4
        Me.TB_ST_B4.Name = "TB_ST_B4"
        Me.TB_ST_B4.Location = New Point(256, 34)
        Me.TB_ST_B4.Size = New Size(55, 20)
        'Label64
        Me.Label64.Name = "Label64"
        Me.Label64.Location = New Point(318, 18)
        Me.Label64.Size = New Size(55, 15)
        Me.Label64.Text = "Byte 5"
        'TB_ST_B5
        Me.TB_ST_B5.Name = "TB_ST_B5"
        Me.TB_ST_B5.Location = New Point(318, 34)
        Me.TB_ST_B5.Size = New Size(55, 20)
        'Label68
        Me.Label68.Name = "Label68"
        Me.Label68.Location = New Point(380, 18)
        Me.Label68.Size = New Size(55, 15)
        Me.Label68.Text = "Byte 6"
        'TB_ST_B6
        Me.TB_ST_B6.Name = "TB_ST_B6"
        Me.TB_ST_B6.Location = New Point(380, 34)
        Me.TB_ST_B6.Size = New Size(55, 20)
        'Label57
        Me.Label57.Name = "Label57"
        Me.Label57.Location = New Point(442, 18)
        Me.Label57.Size = New Size(55, 15)
        Me.Label57.Text = "Byte 7"
        'TB_ST_B7
        Me.TB_ST_B7.Name = "TB_ST_B7"
        Me.TB_ST_B7.Location = New Point(442, 34)
        Me.TB_ST_B7.Size = New Size(55, 20)
        'BTN_read_settings_bits
        Me.BTN_read_settings_bits.Name = "BTN_read_settings_bits"
        Me.BTN_read_settings_bits.Location = New Point(8, 58)
        Me.BTN_read_settings_bits.Size = New Size(120, 24)
        Me.BTN_read_settings_bits.Text = "Read"
        'BTN_write_settings_bits
        Me.BTN_write_settings_bits.Name = "BTN_write_settings_bits"
        Me.BTN_write_settings_bits.Location = New Point(132, 58)
        Me.BTN_write_settings_bits.Size = New Size(120, 24)
        Me.BTN_write_settings_bits.Text = "Write"
        'GroupBox3
        Me.GroupBox3.Controls.AddRange(New Control() {Me.BTN_no_b_in_system, Me.TB_no_b_in_sys})
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Location = New Point(3, 95)
        Me.GroupBox3.Size = New Size(250, 80)
        Me.GroupBox3.Text = "Beams In System"
        'BTN_no_b_in_system
        Me.BTN_no_b_in_system.Name = "BTN_no_b_in_system"
        Me.BTN_no_b_in_system.Location = New Point(8, 19)
        Me.BTN_no_b_in_system.Size = New Size(150, 24)
        Me.BTN_no_b_in_system.Text = "Read beam count"
        'TB_no_b_in_sys
        Me.TB_no_b_in_sys.Name = "TB_no_b_in_sys"
        Me.TB_no_b_in_sys.Location = New Point(164, 21)
        Me.TB_no_b_in_sys.Size = New Size(75, 20)
        'GroupBox5
        Me.GroupBox5.Controls.AddRange(New Control() {Me.BTN_continouis_read_slave, Me.BTN_continouse_slave_read_stop, Me.BTN_auto_connect, Me.BTN_CUST_Version})
        Me.GroupBox5.Name = "GroupBox5"
        Me.GroupBox5.Location = New Point(259, 95)
        Me.GroupBox5.Size = New Size(253, 80)
        Me.GroupBox5.Text = "Continuous Read"
        'BTN_continouis_read_slave
        Me.BTN_continouis_read_slave.Name = "BTN_continouis_read_slave"
        Me.BTN_continouis_read_slave.Location = New Point(8, 19)
        Me.BTN_continouis_read_slave.Size = New Size(115, 24)
        Me.BTN_continouis_read_slave.Text = "Start"
        'BTN_continouse_slave_read_stop
        Me.BTN_continouse_slave_read_stop.Name = "BTN_continouse_slave_read_stop"
        Me.BTN_continouse_slave_read_stop.Location = New Point(128, 19)
        Me.BTN_continouse_slave_read_stop.Size = New Size(115, 24)
        Me.BTN_continouse_slave_read_stop.Text = "Stop"
        'BTN_auto_connect
        Me.BTN_auto_connect.Name = "BTN_auto_connect"
        Me.BTN_auto_connect.Location = New Point(8, 47)
        Me.BTN_auto_connect.Size = New Size(115, 24)
        Me.BTN_auto_connect.Text = "Auto connect"
        'BTN_CUST_Version
        Me.BTN_CUST_Version.Name = "BTN_CUST_Version"
        Me.BTN_CUST_Version.Location = New Point(128, 47)
        Me.BTN_CUST_Version.Size = New Size(115, 24)
        Me.BTN_CUST_Version.Text = "Version"
        'GroupBox8
        Me.GroupBox8.Controls.AddRange(New Control() {Me.Btn_read_single_scan_and_plot, Me.BTN_read_blanking_data, Me.BTN_RD_CR_sng, Me.BTN_rad_output_status, Me.BTN_check_modbus_comms, Me.BTN_zalbefen_hash_ID, Me.Btn_read_light_curtain_settings, Me.btn_read_RS485_address, Me.BTN_fast_read_settings, Me.BTn_read_start_up_settings})
        Me.GroupBox8.Name = "GroupBox8"
        Me.GroupBox8.Location = New Point(3, 179)
        Me.GroupBox8.Size = New Size(549, 104)
        Me.GroupBox8.Text = "Single Reads"
        'Btn_read_single_scan_and_plot
        Me.Btn_read_single_scan_and_plot.Name = "Btn_read_single_scan_and_plot"
        Me.Btn_read_single_scan_and_plot.Location = New Point(8, 18)
        Me.Btn_read_single_scan_and_plot.Size = New Size(120, 24)
        Me.Btn_read_single_scan_and_plot.Text = "Scan and plot"
        'BTN_read_blanking_data
        Me.BTN_read_blanking_data.Name = "BTN_read_blanking_data"
        Me.BTN_read_blanking_data.Location = New Point(132, 18)
        Me.BTN_read_blanking_data.Size = New Size(120, 24)
        Me.BTN_read_blanking_data.Text = "Blanking data"
        'BTN_RD_CR_sng
        Me.BTN_RD_CR_sng.Name = "BTN_RD_CR_sng"
        Me.BTN_RD_CR_sng.Location = New Point(256, 18)
        Me.BTN_RD_CR_sng.Size = New Size(120, 24)
        Me.BTN_RD_CR_sng.Text = "Cross scan"
        'BTN_rad_output_status
        Me.BTN_rad_output_status.Name = "BTN_rad_output_status"
        Me.BTN_rad_output_status.Location = New Point(380, 18)
        Me.BTN_rad_output_status.Size = New Size(120, 24)
        Me.BTN_rad_output_status.Text = "Output status"
        'BTN_check_modbus_comms
        Me.BTN_check_modbus_comms.Name = "BTN_check_modbus_comms"
        Me.BTN_check_modbus_comms.Location = New Point(8, 46)
        Me.BTN_check_modbus_comms.Size = New Size(120, 24)
        Me.BTN_check_modbus_comms.Text = "Check comms"
        'BTN_zalbefen_hash_ID
        Me.BTN_zalbefen_hash_ID.Name = "BTN_zalbefen_hash_ID"
        Me.BTN_zalbefen_hash_ID.Location = New Point(132, 46)
        Me.BTN_zalbefen_hash_ID.Size = New Size(120, 24)
        Me.BTN_zalbefen_hash_ID.Text = "Hash ID"
        'Btn_read_light_curtain_settings
        Me.Btn_read_light_curtain_settings.Name = "Btn_read_light_curtain_settings"
        Me.Btn_read_light_curtain_settings.Location = New Point(256, 46)
        Me.Btn_read_light_curtain_settings.Size = New Size(120, 24)
        Me.Btn_read_light_curtain_settings.Text = "Settings"
        'btn_read_RS485_address
        Me.btn_read_RS485_address.Name = "btn_read_RS485_address"
        Me.btn_read_RS485_address.Location = New Point(380, 46)
        Me.btn_read_RS485_address.Size = New Size(120, 24)
        Me.btn_read_RS485_address.Text = "RS485 address"
        'BTN_fast_read_settings
        Me.BTN_fast_read_settings.Name = "BTN_fast_read_settings"
        Me.BTN_fast_read_settings.Location = New Point(8, 74)
        Me.BTN_fast_read_settings.Size = New Size(120, 24)
        Me.BTN_fast_read_settings.Text = "Fast settings"
        'BTn_read_start_up_settings
        Me.BTn_read_start_up_settings.Name = "BTn_read_start_up_settings"
        Me.BTn_read_start_up_settings.Location = New Point(132, 74)
        Me.BTn_read_start_up_settings.Size = New Size(120, 24)
        Me.BTn_read_start_up_settings.Text = "Start-up settings"
        'GroupBox7
        Me.GroupBox7.Controls.AddRange(New Control() {Me.BTN_wrt_ZALBEFEN_ID, Me.BTN_wrt_analogue_op_val, Me.BTN_wrt_blank_DT, Me.BTN_write_output_status, Me.BTN_FACT_RST, Me.BTN_load_test_data_to_slave})
        Me.GroupBox7.Name = "GroupBox7"
        Me.GroupBox7.Location = New Point(3, 287)
        Me.GroupBox7.Size = New Size(549, 76)
        Me.GroupBox7.Text = "Writes"
        'BTN_wrt_ZALBEFEN_ID
        Me.BTN_wrt_ZALBEFEN_ID.Name = "BTN_wrt_ZALBEFEN_ID"
        Me.BTN_wrt_ZALBEFEN_ID.Location = New Point(8, 18)
        Me.BTN_wrt_ZALBEFEN_ID.Size = New Size(120, 24)
        Me.BTN_wrt_ZALBEFEN_ID.Text = "Hash ID"
        'BTN_wrt_analogue_op_val
        Me.BTN_wrt_analogue_op_val.Name = "BTN_wrt_analogue_op_val"
        Me.BTN_wrt_analogue_op_val.Location = New Point(132, 18)
        Me.BTN_wrt_analogue_op_val.Size = New Size(120, 24)
        Me.BTN_wrt_analogue_op_val.Text = "Analogue value"
        'BTN_wrt_blank_DT
        Me.BTN_wrt_blank_DT.Name = "BTN_wrt_blank_DT"
        Me.BTN_wrt_blank_DT.Location = New Point(256, 18)
        Me.BTN_wrt_blank_DT.Size = New Size(120, 24)
        Me.BTN_wrt_blank_DT.Text = "Blanking data"
        'BTN_write_output_status
        Me.BTN_write_output_status.Name = "BTN_write_output_status"
        Me.BTN_write_output_status.Location = New Point(380, 18)
        Me.BTN_write_output_status.Size = New Size(120, 24)
        Me.BTN_write_output_status.Text = "Output status"
        'BTN_FACT_RST
        Me.BTN_FACT_RST.Name = "BTN_FACT_RST"
        Me.BTN_FACT_RST.Location = New Point(8, 46)
        Me.BTN_FACT_RST.Size = New Size(120, 24)
        Me.BTN_FACT_RST.Text = "Factory reset"
        'BTN_load_test_data_to_slave
        Me.BTN_load_test_data_to_slave.Name = "BTN_load_test_data_to_slave"
        Me.BTN_load_test_data_to_slave.Location = New Point(132, 46)
        Me.BTN_load_test_data_to_slave.Size = New Size(120, 24)
        Me.BTN_load_test_data_to_slave.Text = "Test data"
        'GroupBox6
        Me.GroupBox6.Controls.AddRange(New Control() {Me.BTN_test, Me.BTN_bm_read_on_off, Me.Button1, Me.BTN_test_prc, Me.BTN_clr_disp, Me.btn_prt_op, Me.LB_notification})
        Me.GroupBox6.Name = "GroupBox6"
        Me.GroupBox6.Location = New Point(3, 367)
        Me.GroupBox6.Size = New Size(549, 76)
        Me.GroupBox6.Text = "Tests"
        'BTN_test
        Me.BTN_test.Name = "BTN_test"
        Me.BTN_test.Location = New Point(8, 18)
        Me.BTN_test.Size = New Size(120, 24)
        Me.BTN_test.Text = "Modbus test"
        'BTN_bm_read_on_off
        Me.BTN_bm_read_on_off.Name = "BTN_bm_read_on_off"
        Me.BTN_bm_read_on_off.Location = New Point(132, 18)
        Me.BTN_bm_read_on_off.Size = New Size(120, 24)
        Me.BTN_bm_read_on_off.Text = "Beam read on/off"
        'Button1
        Me.Button1.Name = "Button1"
        Me.Button1.Location = New Point(256, 18)
        Me.Button1.Size = New Size(120, 24)
        Me.Button1.Text = "Button1"
        'BTN_test_prc
        Me.BTN_test_prc.Name = "BTN_test_prc"
        Me.BTN_test_prc.Location = New Point(380, 18)
        Me.BTN_test_prc.Size = New Size(120, 24)
        Me.BTN_test_prc.Text = "Test process"
        'BTN_clr_disp
        Me.BTN_clr_disp.Name = "BTN_clr_disp"
        Me.BTN_clr_disp.Location = New Point(8, 46)
        Me.BTN_clr_disp.Size = New Size(120, 24)
        Me.BTN_clr_disp.Text = "Clear display"
        'btn_prt_op
        Me.btn_prt_op.Name = "btn_prt_op"
        Me.btn_prt_op.Location = New Point(132, 46)
        Me.btn_prt_op.Size = New Size(120, 24)
        Me.btn_prt_op.Text = "Print output"
        'LB_notification
        Me.LB_notification.Name = "LB_notification"
        Me.LB_notification.Location = New Point(256, 51)
        Me.LB_notification.Size = New Size(245, 15)
        'Label25
        Me.Label25.Name = "Label25"
        Me.Label25.Location = New Point(8, 8)
        Me.Label25.Size = New Size(400, 15)
        Me.Label25.Text = "System Information"
        Me.Label25.Font = New Font("Microsoft Sans Serif", 9.75!, FontStyle.Bold)
        Me.Label25.AutoSize = True
        'LW_WRTSYS_DISP_DATA
        Me.LW_WRTSYS_DISP_DATA.Columns.AddRange(New ColumnHeader() {Me.CH1_I2C_ADD, Me.CH2_MOD_No, Me.CH3_MOD_Config, Me.SOFT_major, Me.Soft_minor, Me.CH4_Prod_YR, Me.CH5_PROD_WK, Me.CH6_MOD_N0, Me.CH8_Serial_No_B1, Me.CH10_Serial_No_B2, Me.BeamSpaceing})
        Me.LW_WRTSYS_DISP_DATA.Name = "LW_WRTSYS_DISP_DATA"
        Me.LW_WRTSYS_DISP_DATA.Location = New Point(8, 30)
        Me.LW_WRTSYS_DISP_DATA.Size = New Size(970, 120)
        Me.LW_WRTSYS_DISP_DATA.View = View.Details
        Me.LW_WRTSYS_DISP_DATA.FullRowSelect = True
        Me.LW_WRTSYS_DISP_DATA.GridLines = True
        Me.LW_WRTSYS_DISP_DATA.HideSelection = False
        Me.LW_WRTSYS_DISP_DATA.UseCompatibleStateImageBehavior = False
        'CH1_I2C_ADD
        Me.CH1_I2C_ADD.Text = "Address"
        Me.CH1_I2C_ADD.Width = 60
        'CH2_MOD_No
        Me.CH2_MOD_No.Text = "Module"
        Me.CH2_MOD_No.Width = 70
        'CH3_MOD_Config
        Me.CH3_MOD_Config.Text = "Configuration"
        Me.CH3_MOD_Config.Width = 100
        'SOFT_major
        Me.SOFT_major.Text = "Software major"
        Me.SOFT_major.Width = 95
        'Soft_minor
        Me.Soft_minor.Text = "Software minor"
        Me.Soft_minor.Width = 95
        'CH4_Prod_YR
        Me.CH4_Prod_YR.Text = "Production year"
        Me.CH4_Prod_YR.Width = 95
        'CH5_PROD_WK
        Me.CH5_PROD_WK.Text = "Production month"
        Me.CH5_PROD_WK.Width = 105
        'CH6_MOD_N0
        Me.CH6_MOD_N0.Text = "Module number"
        Me.CH6_MOD_N0.Width = 95
        'CH8_Serial_No_B1
        Me.CH8_Serial_No_B1.Text = "Serial number 1"
        Me.CH8_Serial_No_B1.Width = 95
        'CH10_Serial_No_B2
        Me.CH10_Serial_No_B2.Text = "Serial number 2"
        Me.CH10_Serial_No_B2.Width = 95
        'BeamSpaceing
        Me.BeamSpaceing.Text = "Beam spacing"
        Me.BeamSpaceing.Width = 90
        'Label3
        Me.Label3.Name = "Label3"
        Me.Label3.Location = New Point(8, 156)
        Me.Label3.Size = New Size(480, 15)
        Me.Label3.Text = "Data as read from the connected light curtain"
        'LB_HW_config
        Me.LB_HW_config.Name = "LB_HW_config"
        Me.LB_HW_config.Location = New Point(8, 186)
        Me.LB_HW_config.Size = New Size(200, 15)
        Me.LB_HW_config.Text = "Hardware configuration"
        'RTB_HW_config
        Me.RTB_HW_config.Name = "RTB_HW_config"
        Me.RTB_HW_config.Location = New Point(8, 204)
        Me.RTB_HW_config.Size = New Size(480, 126)
        Me.RTB_HW_config.ReadOnly = True
        'LB_WRTSYS_FAULT_REPORTS
        Me.LB_WRTSYS_FAULT_REPORTS.Name = "LB_WRTSYS_FAULT_REPORTS"
        Me.LB_WRTSYS_FAULT_REPORTS.Location = New Point(500, 186)
        Me.LB_WRTSYS_FAULT_REPORTS.Size = New Size(200, 15)
        Me.LB_WRTSYS_FAULT_REPORTS.Text = "Fault reports"
        'Label28
        Me.Label28.Name = "Label28"
        Me.Label28.Location = New Point(500, 212)
        Me.Label28.Size = New Size(160, 15)
        Me.Label28.Text = "RS485 Modbus address"
        'TB_RS485_ADDRESS
        Me.TB_RS485_ADDRESS.Name = "TB_RS485_ADDRESS"
        Me.TB_RS485_ADDRESS.Location = New Point(665, 209)
        Me.TB_RS485_ADDRESS.Size = New Size(50, 20)
        'BTN_RS485_ADD_DOWN
        Me.BTN_RS485_ADD_DOWN.Name = "BTN_RS485_ADD_DOWN"
        Me.BTN_RS485_ADD_DOWN.Location = New Point(720, 207)
        Me.BTN_RS485_ADD_DOWN.Size = New Size(30, 24)
        Me.BTN_RS485_ADD_DOWN.Text = "-"
        'BTN_RS485_ADD_UP
        Me.BTN_RS485_ADD_UP.Name = "BTN_RS485_ADD_UP"
        Me.BTN_RS485_ADD_UP.Location = New Point(754, 207)
        Me.BTN_RS485_ADD_UP.Size = New Size(30, 24)
        Me.BTN_RS485_ADD_UP.Text = "+"
        'BTN_UPD_RS485_AD
        Me.BTN_UPD_RS485_AD.Name = "BTN_UPD_RS485_AD"
        Me.BTN_UPD_RS485_AD.Location = New Point(790, 207)
        Me.BTN_UPD_RS485_AD.Size = New Size(150, 24)
        Me.BTN_UPD_RS485_AD.Text = "Update address"
        'BT_action_selecte_module_reset
        Me.BT_action_selecte_module_reset.Name = "BT_action_selecte_module_reset"
        Me.BT_action_selecte_module_reset.Location = New Point(500, 240)
        Me.BT_action_selecte_module_reset.Size = New Size(150, 24)
        Me.BT_action_selecte_module_reset.Text = "Reset module"
        'GB_Write_and_Debug_system_info_box
        Me.GB_Write_and_Debug_system_info_box.Controls.AddRange(New Control() {Me.Label114, Me.LB_WRTSYS_MOD_CONFIG, Me.Label33, Me.LB_WRTSYS_PROD_YR, Me.Label31, Me.LB_WRTSYS_PROD_WK_1X, Me.Label32, Me.BTN_WRTSYS_WRT_DATA})
        Me.GB_Write_and_Debug_system_info_box.Name = "GB_Write_and_Debug_system_info_box"
        Me.GB_Write_and_Debug_system_info_box.Location = New Point(8, 340)
        Me.GB_Write_and_Debug_system_info_box.Size = New Size(480, 150)
        Me.GB_Write_and_Debug_system_info_box.Text = "Write System Information"
        'Label114
        Me.Label114.Name = "Label114"
        Me.Label114.Location = New Point(10, 25)
        Me.Label114.Size = New Size(120, 15)
        Me.Label114.Text = "Module configuration"
        'LB_WRTSYS_MOD_CONFIG
        Me.LB_WRTSYS_MOD_CONFIG.Name = "LB_WRTSYS_MOD_CONFIG"
        Me.LB_WRTSYS_MOD_CONFIG.Location = New Point(135, 22)
        Me.LB_WRTSYS_MOD_CONFIG.Size = New Size(200, 21)
        'Label33
        Me.Label33.Name = "Label33"
        Me.Label33.Location = New Point(10, 52)
        Me.Label33.Size = New Size(120, 15)
        Me.Label33.Text = "Production year"
        'LB_WRTSYS_PROD_YR
        Me.LB_WRTSYS_PROD_YR.Name = "LB_WRTSYS_PROD_YR"
        Me.LB_WRTSYS_PROD_YR.Location = New Point(135, 49)
        Me.LB_WRTSYS_PROD_YR.Size = New Size(200, 21)
        'Label31
        Me.Label31.Name = "Label31"
        Me.Label31.Location = New Point(10, 79)
        Me.Label31.Size = New Size(120, 15)
        Me.Label31.Text = "Production month"
        'LB_WRTSYS_PROD_WK_1X
        Me.LB_WRTSYS_PROD_WK_1X.Name = "LB_WRTSYS_PROD_WK_1X"
        Me.LB_WRTSYS_PROD_WK_1X.Location = New Point(135, 76)
        Me.LB_WRTSYS_PROD_WK_1X.Size = New Size(200, 21)
        'Label32
        Me.Label32.Name = "Label32"
        Me.Label32.Location = New Point(10, 110)
        Me.Label32.Size = New Size(460, 15)
        Me.Label32.Text = "Check the values before writing them to the light curtain"
        'BTN_WRTSYS_WRT_DATA
        Me.BTN_WRTSYS_WRT_DATA.Name = "BTN_WRTSYS_WRT_DATA"
        Me.BTN_WRTSYS_WRT_DATA.Location = New Point(345, 20)
        Me.BTN_WRTSYS_WRT_DATA.Size = New Size(120, 24)
        Me.BTN_WRTSYS_WRT_DATA.Text = "Write data"
        'PN_MSI_temp
        Me.PN_MSI_temp.Name = "PN_MSI_temp"
        Me.PN_MSI_temp.Location = New Point(8, 340)
        Me.PN_MSI_temp.Size = New Size(480, 150)
        'GP_PAB_DV_read_settings
        Me.GP_PAB_DV_read_settings.Controls.AddRange(New Control() {Me.Label111, Me.PB_PAB_DV_S_TX_POWER, Me.TB_PAB_DV_S_TX_POWER, Me.Label112, Me.PB_PAB_DV_S_RX_D_C_LEVEL, Me.TB_PAB_DV_S_RX_D_C_LEVEL, Me.Label113, Me.PB_PAB_DV_S_RX_D_C_S_LEVEL, Me.TB_PAB_DV_S_RX_D_C_S_LEVEL, Me.CB_PAB_DV_S_Sign_low_as_flag_COND, Me.CB_PAB_DV_S_Sign_insuf_as_flag_COND, Me.Label103, Me.TB_PAB_DEV_setup_No_blocks_to_read, Me.BTN_PAB_DEV_setup_No_blocks_to_read, Me.BTN_PAD_DV_READ_settings, Me.Btn_PAB_setup_start, Me.Btn_PAB_setup_stop, Me.Label104})
        Me.GP_PAB_DV_read_settings.Name = "GP_PAB_DV_read_settings"
        Me.GP_PAB_DV_read_settings.Location = New Point(500, 280)
        Me.GP_PAB_DV_read_settings.Size = New Size(480, 185)
        Me.GP_PAB_DV_read_settings.Text = "Device Read Settings"
        'Label111
        Me.Label111.Name = "Label111"
        Me.Label111.Location = New Point(10, 23)
        Me.Label111.Size = New Size(110, 15)
        Me.Label111.Text = "TX power"
        'PB_PAB_DV_S_TX_POWER
        Me.PB_PAB_DV_S_TX_POWER.Name = "PB_PAB_DV_S_TX_POWER"
        Me.PB_PAB_DV_S_TX_POWER.Location = New Point(125, 20)
        Me.PB_PAB_DV_S_TX_POWER.Size = New Size(200, 18)
        'TB_PAB_DV_S_TX_POWER
        Me.TB_PAB_DV_S_TX_POWER.Name = "TB_PAB_DV_S_TX_POWER"
        Me.TB_PAB_DV_S_TX_POWER.Location = New Point(330, 20)
        Me.TB_PAB_DV_S_TX_POWER.Size = New Size(50, 20)
        'Label112
        Me.Label112.Name = "Label112"
        Me.Label112.Location = New Point(10, 47)
        Me.Label112.Size = New Size(110, 15)
        Me.Label112.Text = "RX level"
        'PB_PAB_DV_S_RX_D_C_LEVEL
        Me.PB_PAB_DV_S_RX_D_C_LEVEL.Name = "PB_PAB_DV_S_RX_D_C_LEVEL"
        Me.PB_PAB_DV_S_RX_D_C_LEVEL.Location = New Point(125, 44)
        Me.PB_PAB_DV_S_RX_D_C_LEVEL.Size = New Size(200, 18)
        'TB_PAB_DV_S_RX_D_C_LEVEL
        Me.TB_PAB_DV_S_RX_D_C_LEVEL.Name = "TB_PAB_DV_S_RX_D_C_LEVEL"
        Me.TB_PAB_DV_S_RX_D_C_LEVEL.Location = New Point(330, 44)
        Me.TB_PAB_DV_S_RX_D_C_LEVEL.Size = New Size(50, 20)
        'Label113
        Me.Label113.Name = "Label113"
        Me.Label113.Location = New Point(10, 71)
        Me.Label113.Size = New Size(110, 15)
        Me.Label113.Text = "RX signal level"
        'PB_PAB_DV_S_RX_D_C_S_LEVEL
        Me.PB_PAB_DV_S_RX_D_C_S_LEVEL.Name = "PB_PAB_DV_S_RX_D_C_S_LEVEL"
        Me.PB_PAB_DV_S_RX_D_C_S_LEVEL.Location = New Point(125, 68)
        Me.PB_PAB_DV_S_RX_D_C_S_LEVEL.Size = New Size(200, 18)
        'TB_PAB_DV_S_RX_D_C_S_LEVEL
        Me.TB_PAB_DV_S_RX_D_C_S_LEVEL.Name = "TB_PAB_DV_S_RX_D_C_S_LEVEL"
        Me.TB_PAB_DV_S_RX_D_C_S_LEVEL.Location = New Point(330, 68)
        Me.TB_PAB_DV_S_RX_D_C_S_LEVEL.Size = New Size(50, 20)
        'CB_PAB_DV_S_Sign_low_as_flag_COND
        Me.CB_PAB_DV_S_Sign_low_as_flag_COND.Name = "CB_PAB_DV_S_Sign_low_as_flag_COND"
        Me.CB_PAB_DV_S_Sign_low_as_flag_COND.Location = New Point(10, 94)
        Me.CB_PAB_DV_S_Sign_low_as_flag_COND.Size = New Size(200, 17)
        Me.CB_PAB_DV_S_Sign_low_as_flag_COND.Text = "Signal low as flag"
        'CB_PAB_DV_S_Sign_insuf_as_flag_COND
        Me.CB_PAB_DV_S_Sign_insuf_as_flag_COND.Name = "CB_PAB_DV_S_Sign_insuf_as_flag_COND"
        Me.CB_PAB_DV_S_Sign_insuf_as_flag_COND.Location = New Point(220, 94)
        Me.CB_PAB_DV_S_Sign_insuf_as_flag_COND.Size = New Size(240, 17)
        Me.CB_PAB_DV_S_Sign_insuf_as_flag_COND.Text = "Signal insufficient as flag"
        'Label103
        Me.Label103.Name = "Label103"
        Me.Label103.Location = New Point(10, 123)
        Me.Label103.Size = New Size(110, 15)
        Me.Label103.Text = "Blocks to read"
        'TB_PAB_DEV_setup_No_blocks_to_read
        Me.TB_PAB_DEV_setup_No_blocks_to_read.Name = "TB_PAB_DEV_setup_No_blocks_to_read"
        Me.TB_PAB_DEV_setup_No_blocks_to_read.Location = New Point(125, 120)
        Me.TB_PAB_DEV_setup_No_blocks_to_read.Size = New Size(50, 20)
        'BTN_PAB_DEV_setup_No_blocks_to_read
        Me.BTN_PAB_DEV_setup_No_blocks_to_read.Name = "BTN_PAB_DEV_setup_No_blocks_to_read"
        Me.BTN_PAB_DEV_setup_No_blocks_to_read.Location = New Point(180, 118)
        Me.BTN_PAB_DEV_setup_No_blocks_to_read.Size = New Size(80, 24)
        Me.BTN_PAB_DEV_setup_No_blocks_to_read.Text = "Set"
        'BTN_PAD_DV_READ_settings
        Me.BTN_PAD_DV_READ_settings.Name = "BTN_PAD_DV_READ_settings"
        Me.BTN_PAD_DV_READ_settings.Location = New Point(10, 150)
        Me.BTN_PAD_DV_READ_settings.Size = New Size(110, 24)
        Me.BTN_PAD_DV_READ_settings.Text = "Read settings"
        'Btn_PAB_setup_start
        Me.Btn_PAB_setup_start.Name = "Btn_PAB_setup_start"
        Me.Btn_PAB_setup_start.Location = New Point(125, 150)
        Me.Btn_PAB_setup_start.Size = New Size(110, 24)
        Me.Btn_PAB_setup_start.Text = "Start"
        'Btn_PAB_setup_stop
        Me.Btn_PAB_setup_stop.Name = "Btn_PAB_setup_stop"
        Me.Btn_PAB_setup_stop.Location = New Point(240, 150)
        Me.Btn_PAB_setup_stop.Size = New Size(110, 24)
        Me.Btn_PAB_setup_stop.Text = "Stop"
        'Label104
        Me.Label104.Name = "Label104"
        Me.Label104.Location = New Point(355, 155)
        Me.Label104.Size = New Size(115, 15)
        'Label22
        Me.Label22.Name = "Label22"
        Me.Label22.Location = New Point(8, 8)
        Me.Label22.Size = New Size(600, 15)
        Me.Label22.Text = "Search for light curtains on the RS485 Modbus network"
        Me.Label22.Font = New Font("Microsoft Sans Serif", 9.75!, FontStyle.Bold)
        Me.Label22.AutoSize = True
        'BTN_scan_bus
        Me.BTN_scan_bus.Name = "BTN_scan_bus"
        Me.BTN_scan_bus.Location = New Point(8, 34)
        Me.BTN_scan_bus.Size = New Size(150, 24)
        Me.BTN_scan_bus.Text = "Scan bus"
        'PGB_scan_modbus
        Me.PGB_scan_modbus.Name = "PGB_scan_modbus"
        Me.PGB_scan_modbus.Location = New Point(165, 38)
        Me.PGB_scan_modbus.Size = New Size(400, 16)
        'RTB_modbus_search
        Me.RTB_modbus_search.Name = "RTB_modbus_search"
        Me.RTB_modbus_search.Location = New Point(8, 66)
        Me.RTB_modbus_search.Size = New Size(970, 440)
        Me.RTB_modbus_search.ReadOnly = True
        'Label23
        Me.Label23.Name = "Label23"
        Me.Label23.Location = New Point(8, 518)
        Me.Label23.Size = New Size(110, 15)
        Me.Label23.Text = "Modbus address"
        'TB_addres_box
        Me.TB_addres_box.Name = "TB_addres_box"
        Me.TB_addres_box.Location = New Point(120, 515)
        Me.TB_addres_box.Size = New Size(50, 20)
        'BTN_write_zalbefen_hash_id
        Me.BTN_write_zalbefen_hash_id.Name = "BTN_write_zalbefen_hash_id"
        Me.BTN_write_zalbefen_hash_id.Location = New Point(180, 513)
        Me.BTN_write_zalbefen_hash_id.Size = New Size(200, 24)
        Me.BTN_write_zalbefen_hash_id.Text = "Write light curtain ID"
        'PN_SCAN_Bus_blank_panel
        Me.PN_SCAN_Bus_blank_panel.Name = "PN_SCAN_Bus_blank_panel"
        Me.PN_SCAN_Bus_blank_panel.Location = New Point(390, 513)
        Me.PN_SCAN_Bus_blank_panel.Size = New Size(588, 24)
        'rtbStatus
        Me.rtbStatus.Name = "rtbStatus"
        Me.rtbStatus.Location = New Point(8, 8)
        Me.rtbStatus.Size = New Size(970, 24)
        Me.rtbStatus.ReadOnly = True
        Me.rtbStatus.Multiline = False
        'GB_status
        Me.GB_status.Controls.AddRange(New Control() {Me.RTB_status})
        Me.GB_status.Name = "GB_status"
        Me.GB_status.Location = New Point(8, 38)
        Me.GB_status.Size = New Size(970, 560)
        Me.GB_status.Text = "Status Messages"
        'RTB_status
        Me.RTB_status.Name = "RTB_status"
        Me.RTB_status.Location = New Point(8, 18)
        Me.RTB_status.Size = New Size(954, 534)
        Me.RTB_status.ReadOnly = True
        'BTN_clr_status_mess
        Me.BTN_clr_status_mess.Name = "BTN_clr_status_mess"
        Me.BTN_clr_status_mess.Location = New Point(8, 604)
        Me.BTN_clr_status_mess.Size = New Size(150, 24)
        Me.BTN_clr_status_mess.Text = "Clear messages"
        'BTN_CRC_response
        Me.BTN_CRC_response.Name = "BTN_CRC_response"
        Me.BTN_CRC_response.Location = New Point(165, 604)
        Me.BTN_CRC_response.Size = New Size(150, 24)
        Me.BTN_CRC_response.Text = "CRC count"
        'Mainform
        Me.AutoScaleDimensions = New SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = AutoScaleMode.Font
        Me.ClientSize = New Size(1000, 712)
        Me.Controls.AddRange(New Control() {Me.TablessControl1, Me.StatusStrip1, Me.ToolStrip1})
        Me.Name = "Mainform"
        Me.StartPosition = FormStartPosition.CenterScreen
        Me.Text = "GartaLio"
        Me.TablessControl1.ResumeLayout(False)
        Me.TABC_Settings.ResumeLayout(False)
        Me.ToolStrip1.ResumeLayout(False)
        Me.StatusStrip1.ResumeLayout(False)
        Me.ToolStrip1.PerformLayout()
        Me.StatusStrip1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()
    End Sub


    Friend WithEvents btnRead_Mod_1_Channel_1_Status As System.Windows.Forms.Button
    Friend WithEvents CB_PAB_SET_UP_STOP_ON_Write As System.Windows.Forms.CheckBox
    Friend WithEvents GB_Dev_set_WRITE_protect As System.Windows.Forms.GroupBox
    Friend WithEvents LB_count_active_cont As System.Windows.Forms.Label
    Friend WithEvents Panel7 As System.Windows.Forms.Panel
    Friend WithEvents PN_FIle_IO As System.Windows.Forms.Panel
    Friend WithEvents RB1_CH1 As Microsoft.VisualBasic.PowerPacks.RectangleShape
    Friend WithEvents OutputAndFlagsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents GB_Alarm_flags As System.Windows.Forms.GroupBox
    Friend WithEvents HelpToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PB_SCAN_cycle As GartaLio.Custom_progressbar
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents OnlineOverviewToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SystemInformationToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents System_info As System.Windows.Forms.TabPage
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Onlineview As System.Windows.Forms.TabPage
    Friend WithEvents GB_IO_status As System.Windows.Forms.GroupBox
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents LB_Dig_op_1 As System.Windows.Forms.Label
    Friend WithEvents LB_Dig_ip_1 As System.Windows.Forms.Label
    Friend WithEvents LB_Dig_op_3 As System.Windows.Forms.Label
    Friend WithEvents LB_Dig_op_4 As System.Windows.Forms.Label
    Friend WithEvents LB_Dig_op_2 As System.Windows.Forms.Label
    Friend WithEvents TablessControl1 As GartaLio.TablessControl
    Friend WithEvents Search_for_RS485_modbus_device As System.Windows.Forms.TabPage
    Friend WithEvents Label22 As System.Windows.Forms.Label
    Friend WithEvents RTB_modbus_search As System.Windows.Forms.RichTextBox
    Friend WithEvents BTN_scan_bus As System.Windows.Forms.Button
    Friend WithEvents Label23 As System.Windows.Forms.Label
    Friend WithEvents TB_addres_box As System.Windows.Forms.TextBox
    Friend WithEvents BTN_write_zalbefen_hash_id As System.Windows.Forms.Button
    Friend WithEvents PGB_scan_modbus As GartaLio.Custom_progressbar
    Friend WithEvents PICTBOX_graph_draw_area As System.Windows.Forms.PictureBox
    Friend WithEvents PN_MSI_temp As System.Windows.Forms.Panel
    Friend WithEvents BT_action_selecte_module_reset As System.Windows.Forms.Button
    Friend WithEvents LB_WRTSYS_FAULT_REPORTS As System.Windows.Forms.Label
    Friend WithEvents LW_WRTSYS_DISP_DATA As System.Windows.Forms.ListView
    Friend WithEvents CH1_I2C_ADD As System.Windows.Forms.ColumnHeader
    Friend WithEvents CH2_MOD_No As System.Windows.Forms.ColumnHeader
    Friend WithEvents CH3_MOD_Config As System.Windows.Forms.ColumnHeader
    Friend WithEvents SOFT_major As System.Windows.Forms.ColumnHeader
    Friend WithEvents Soft_minor As System.Windows.Forms.ColumnHeader
    Friend WithEvents CH4_Prod_YR As System.Windows.Forms.ColumnHeader
    Friend WithEvents CH5_PROD_WK As System.Windows.Forms.ColumnHeader
    Friend WithEvents CH6_MOD_N0 As System.Windows.Forms.ColumnHeader
    Friend WithEvents CH8_Serial_No_B1 As System.Windows.Forms.ColumnHeader
    Friend WithEvents CH10_Serial_No_B2 As System.Windows.Forms.ColumnHeader
    Friend WithEvents GB_Write_and_Debug_system_info_box As System.Windows.Forms.GroupBox
    Friend WithEvents Label114 As System.Windows.Forms.Label
    Friend WithEvents BTN_WRTSYS_WRT_DATA As System.Windows.Forms.Button
    Friend WithEvents Label33 As System.Windows.Forms.Label
    Friend WithEvents Label31 As System.Windows.Forms.Label
    Friend WithEvents Label32 As System.Windows.Forms.Label
    Friend WithEvents Label25 As System.Windows.Forms.Label
    Friend WithEvents StatusMessagesToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents STATUS_messages As System.Windows.Forms.TabPage
    Friend WithEvents BTN_clr_status_mess As System.Windows.Forms.Button
    Friend WithEvents GB_status As System.Windows.Forms.GroupBox
    Friend WithEvents RTB_status As System.Windows.Forms.RichTextBox
    Friend WithEvents ToolStripStatusLabel2 As System.Windows.Forms.ToolStripStatusLabel
End Class
