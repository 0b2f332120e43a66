Partial Class Mainform
    Inherits System.Windows.Forms.Form

    Friend WithEvents Label16 As Label
    Friend WithEvents Label15 As Label
    Friend WithEvents Label13 As Label
    Friend WithEvents GroupBox1 As GroupBox
    Friend WithEvents Label56 As Label
    Friend WithEvents Label12 As Label
    Friend WithEvents Label11 As Label
    Friend WithEvents Label4 As Label
    Friend WithEvents Label1 As Label
    Friend WithEvents TB_A_OP As TabPage
    Friend WithEvents GB_AN_OP_Debug As GroupBox
    Friend WithEvents Label42 As Label
    Friend WithEvents TB_DO_1 As TabPage
    Friend WithEvents GB_DIG_1_Debug As GroupBox
End Class
