Partial Class Mainform
    Inherits System.Windows.Forms.Form

    Friend WithEvents TB_DO_2 As System.Windows.Forms.TabPage
    Friend WithEvents GB_DIG_2_Debug As System.Windows.Forms.GroupBox
    Friend WithEvents Label26 As System.Windows.Forms.Label
    Friend WithEvents TB_DO_3 As System.Windows.Forms.TabPage
    Friend WithEvents GB_DIG_3_Debug As System.Windows.Forms.GroupBox
End Class
