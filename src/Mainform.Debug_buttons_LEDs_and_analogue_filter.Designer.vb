Partial Class Mainform
    Inherits System.Windows.Forms.Form

    Friend WithEvents BTN_test As System.Windows.Forms.Button
    Friend WithEvents BTN_bm_read_on_off As System.Windows.Forms.Button
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents BTN_test_prc As System.Windows.Forms.Button
    Friend WithEvents BTN_clr_disp As System.Windows.Forms.Button
    Friend WithEvents Btn_read_single_scan_and_plot As System.Windows.Forms.Button
    Friend WithEvents BTN_read_blanking_data As System.Windows.Forms.Button
    Friend WithEvents BTN_RD_CR_sng As System.Windows.Forms.Button
    Friend WithEvents BTN_rad_output_status As System.Windows.Forms.Button
    Friend WithEvents BTN_check_modbus_comms As System.Windows.Forms.Button
    Friend WithEvents BTN_zalbefen_hash_ID As System.Windows.Forms.Button
    Friend WithEvents Btn_read_light_curtain_settings As System.Windows.Forms.Button
    Friend WithEvents btn_read_RS485_address As System.Windows.Forms.Button
    Friend WithEvents GroupBox5 As System.Windows.Forms.GroupBox
    Friend WithEvents BTN_continouis_read_slave As System.Windows.Forms.Button
    Friend WithEvents BTN_continouse_slave_read_stop As System.Windows.Forms.Button
    Friend WithEvents BTN_auto_connect As System.Windows.Forms.Button
    Friend WithEvents BTN_CUST_Version As System.Windows.Forms.Button
    Friend WithEvents LB_notification As System.Windows.Forms.Label
    Friend WithEvents ColourPreferenceToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CB_Save_to_EEPROM As System.Windows.Forms.CheckBox
    Private WithEvents LED2_M_G_C_M As Microsoft.VisualBasic.PowerPacks.OvalShape
    Private WithEvents LED1_Automatic_gain_control_mode As Microsoft.VisualBasic.PowerPacks.OvalShape
    Private WithEvents ShapeContainer1 As Microsoft.VisualBasic.PowerPacks.ShapeContainer
    Private WithEvents ShapeContainer2 As Microsoft.VisualBasic.PowerPacks.ShapeContainer
    Private WithEvents Digital_input_LED_1 As Microsoft.VisualBasic.PowerPacks.OvalShape
    Private WithEvents Digital_output_LED_4 As Microsoft.VisualBasic.PowerPacks.OvalShape
    Private WithEvents Digital_output_LED_3 As Microsoft.VisualBasic.PowerPacks.OvalShape
    Private WithEvents Digital_output_LED_2 As Microsoft.VisualBasic.PowerPacks.OvalShape
    Private WithEvents Digital_output_LED_1 As Microsoft.VisualBasic.PowerPacks.OvalShape
    Private WithEvents LED_SIGNALOK As Microsoft.VisualBasic.PowerPacks.OvalShape
    Friend WithEvents GB_AN_Filter As System.Windows.Forms.GroupBox
    Friend WithEvents LB_AN_Running_Average_Unit As System.Windows.Forms.Label
    Friend WithEvents TB_AN_Running_Average_Value As System.Windows.Forms.TextBox
    Friend WithEvents LB_AN_Running_Average As System.Windows.Forms.Label
    Friend WithEvents LBL_AN_SPEED_MAX As System.Windows.Forms.Label
    Friend WithEvents LBL_AN_SPEED_MIN As System.Windows.Forms.Label
    Friend WithEvents TB_AN_IN_LOW_SPEED_HIGH As System.Windows.Forms.TextBox
    Friend WithEvents TB_AN_IN_LOW_SPEED_LOW As System.Windows.Forms.TextBox
    Friend WithEvents TB_AN_IN_HIGH_SPEED_HIGH As System.Windows.Forms.TextBox
    Friend WithEvents LB_AN_IN_LOW_UNIT As System.Windows.Forms.Label
    Friend WithEvents TB_AN_IN_HIGH_SPEED_LOW As System.Windows.Forms.TextBox
    Friend WithEvents LB_AN_IN_HIGH_UNIT As System.Windows.Forms.Label
    Friend WithEvents GB_DIG_1_Delay As System.Windows.Forms.GroupBox
    Friend WithEvents LBL_DIG_1_Delay_off_Unit As System.Windows.Forms.Label

End Class
