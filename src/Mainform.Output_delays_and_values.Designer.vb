Partial Class Mainform
    Inherits System.Windows.Forms.Form

    Friend WithEvents TB_DIG_1_Off_Delay As TextBox
    Friend WithEvents LBL_DIG_1_Delay_off As Label
    Friend WithEvents LBL_DIG_1_Delay_Unit As Label
    Friend WithEvents TB_DIG_1_On_Delay As TextBox
    Friend WithEvents LBL_DIG_1_Delay As Label
    Friend WithEvents LBL_DIG_1_OP_F_Val2 As Label
    Friend WithEvents LBL_DIG_1_OP_F_Val As Label
    Friend WithEvents TB_DIG_1_OP_F_Val2 As TextBox
    Friend WithEvents TB_DIG_1_OP_F_Val1 As TextBox
    Friend WithEvents GB_DIG_2_Delay As GroupBox
    Friend WithEvents LBL_DIG_2_Delay_off_Unit As Label
    Friend WithEvents TB_DIG_2_Off_Delay As TextBox
    Friend WithEvents LBL_DIG_2_Delay_off As Label
    Friend WithEvents LBL_DIG_2_Delay_Unit As Label
    Friend WithEvents TB_DIG_2_On_Delay As TextBox
    Friend WithEvents LBL_DIG_2_Delay As Label
    Friend WithEvents LBL_DIG_2_OP_F_Val2 As Label
    Friend WithEvents LBL_DIG_2_OP_F_Val As Label
    Friend WithEvents TB_DIG_2_OP_F_Val1 As TextBox
    Friend WithEvents TB_DIG_2_OP_F_Val2 As TextBox
    Friend WithEvents GB_DIG_3_Delay As GroupBox
    Friend WithEvents LBL_DIG_3_Delay_off_Unit As Label
    Friend WithEvents TB_DIG_3_Off_Delay As TextBox
    Friend WithEvents LBL_DIG_3_Delay_off As Label
    Friend WithEvents LBL_DIG_3_Delay_Unit As Label
    Friend WithEvents TB_DIG_3_On_Delay As TextBox
    Friend WithEvents LBL_DIG_3_Delay As Label
    Friend WithEvents LBL_DIG_3_OP_F_Val2 As Label
    Friend WithEvents LBL_DIG_3_OP_F_Val As Label
    Friend WithEvents TB_DIG_3_OP_F_Val1 As TextBox
    Friend WithEvents TB_DIG_3_OP_F_Val2 As TextBox

End Class
