Partial Class Mainform
    Inherits System.Windows.Forms.Form

    Friend WithEvents LoadConfigurationToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SaveConfigurationToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PB_FILE_IO_Dialog As Custom_progressbar
    Friend WithEvents LB_FILE_IO_Dialog As System.Windows.Forms.Label
    Friend WithEvents Label73 As System.Windows.Forms.Label
    Friend WithEvents SearchForZalbefenLightCurtainOnModbusToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents LB_WRTSYS_MOD_CONFIG As System.Windows.Forms.ComboBox
    Friend WithEvents LB_WRTSYS_PROD_WK_1X As System.Windows.Forms.ComboBox
    Friend WithEvents LB_WRTSYS_PROD_YR As System.Windows.Forms.ComboBox
    Friend WithEvents TB_RS485_ADDRESS As System.Windows.Forms.TextBox
    Friend WithEvents Label28 As System.Windows.Forms.Label
    Friend WithEvents BTN_RS485_ADD_DOWN As System.Windows.Forms.Button
    Friend WithEvents BTN_RS485_ADD_UP As System.Windows.Forms.Button
    Friend WithEvents BTN_UPD_RS485_AD As System.Windows.Forms.Button
    Friend WithEvents RTB_HW_config As System.Windows.Forms.RichTextBox
    Friend WithEvents Label34 As System.Windows.Forms.Label
    Friend WithEvents Label30 As System.Windows.Forms.Label
    Friend WithEvents Label35 As System.Windows.Forms.Label
    Friend WithEvents BTN_CRC_response As System.Windows.Forms.Button
    Friend WithEvents CB_display_inverse As System.Windows.Forms.CheckBox
    Friend WithEvents VSB_SIZE As System.Windows.Forms.VScrollBar
    Friend WithEvents VSB_Position As System.Windows.Forms.VScrollBar
    Friend WithEvents LB_minv As System.Windows.Forms.Label
    Friend WithEvents LB_maxv As System.Windows.Forms.Label
    Friend WithEvents LanguageToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents TABC_Settings As System.Windows.Forms.TabControl
    Friend WithEvents TB_gen_setup As System.Windows.Forms.TabPage
    Friend WithEvents GB_MSCA As System.Windows.Forms.GroupBox
    Friend WithEvents GB_blanking As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents Label41 As System.Windows.Forms.Label
    Friend WithEvents Label24 As System.Windows.Forms.Label
    Friend WithEvents Label21 As System.Windows.Forms.Label
    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents Label54 As System.Windows.Forms.Label
    Friend WithEvents Label52 As System.Windows.Forms.Label
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents Label17 As System.Windows.Forms.Label
End Class
