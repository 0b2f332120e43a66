Partial Class Custom_progressbar
    Inherits System.Windows.Forms.UserControl

    Private components As System.ComponentModel.IContainer

    ' Disposes the control.
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If components IsNot Nothing Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.SuspendLayout()
        '
        'Custom_progressbar
        '
        Me.Name = "Custom_progressbar"
        Me.Size = New System.Drawing.Size(205, 16)
        Me.ResumeLayout(False)

    End Sub

End Class
