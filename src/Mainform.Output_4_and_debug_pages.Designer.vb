Partial Class Mainform
    Inherits System.Windows.Forms.Form

    Friend WithEvents TB_DO_4 As System.Windows.Forms.TabPage
    Friend WithEvents GB_DIG_4_Debug As System.Windows.Forms.GroupBox
    Friend WithEvents TB_DEBUG As System.Windows.Forms.TabPage
    Friend WithEvents GroupBox8 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox7 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
    Friend WithEvents BTN_read_settings_bits As System.Windows.Forms.Button
    Friend WithEvents BTN_write_settings_bits As System.Windows.Forms.Button
    Friend WithEvents Label72 As System.Windows.Forms.Label
    Friend WithEvents TB_ST_B0 As System.Windows.Forms.TextBox
    Friend WithEvents Label71 As System.Windows.Forms.Label
    Friend WithEvents TB_ST_B1 As System.Windows.Forms.TextBox
    Friend WithEvents Label70 As System.Windows.Forms.Label
    Friend WithEvents TB_ST_B2 As System.Windows.Forms.TextBox
    Friend WithEvents Label69 As System.Windows.Forms.Label
    Friend WithEvents TB_ST_B3 As System.Windows.Forms.TextBox
    Friend WithEvents Label68 As System.Windows.Forms.Label
    Friend WithEvents TB_ST_B6 As System.Windows.Forms.TextBox
    Friend WithEvents Label64 As System.Windows.Forms.Label
    Friend WithEvents TB_ST_B5 As System.Windows.Forms.TextBox
    Friend WithEvents Label58 As System.Windows.Forms.Label
    Friend WithEvents TB_ST_B4 As System.Windows.Forms.TextBox
    Friend WithEvents Label57 As System.Windows.Forms.Label
    Friend WithEvents TB_ST_B7 As System.Windows.Forms.TextBox
    Friend WithEvents BTN_wrt_ZALBEFEN_ID As System.Windows.Forms.Button
    Friend WithEvents BTN_wrt_analogue_op_val As System.Windows.Forms.Button
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents BTN_no_b_in_system As System.Windows.Forms.Button
    Friend WithEvents TB_no_b_in_sys As System.Windows.Forms.TextBox
    Friend WithEvents BTN_FACT_RST As System.Windows.Forms.Button
    Friend WithEvents BTN_load_test_data_to_slave As System.Windows.Forms.Button
    Friend WithEvents GroupBox6 As System.Windows.Forms.GroupBox
End Class
