''' <summary>
''' A TabControl whose tab headers are hidden: the pages fill the whole control and the program
''' changes page through SelectedTab. The headers still show in the designer.
''' </summary>
Public Class TablessControl
    Inherits TabControl

    Private Const TCM_ADJUSTRECT As Integer = &H1328

    ''' <summary>Windows: the native control asks for the page area; leaving the rectangle whole hides the headers.</summary>
    Protected Overrides Sub WndProc(ByRef m As Message)
        If m.Msg = TCM_ADJUSTRECT AndAlso Not DesignMode Then
            m.Result = New IntPtr(1)
            Return
        End If
        MyBase.WndProc(m)
    End Sub

    ''' <summary>Mono draws the tabs itself and sends no TCM_ADJUSTRECT: here the pages are given the whole client area, over the headers.</summary>
    Public Overrides ReadOnly Property DisplayRectangle As Rectangle
        Get
            If DesignMode Then Return MyBase.DisplayRectangle
            Return ClientRectangle
        End Get
    End Property

End Class
