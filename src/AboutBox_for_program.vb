''' <summary>
''' Shows the program's About dialog. On load it places itself 50 pixels right of and 80 pixels
''' below Mainform and builds its caption from the assembly title, or from the assembly name without
''' extension when the title is empty. Its labels come from application info and Mainform's version
''' text. OK closes it, and clicking the link label passes its fixed address to Process.Start.
''' </summary>
Public NotInheritable Class AboutBox_for_program

    Private Sub AboutBox_for_program_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        Me.Location = New Point(Mainform.Location.X + 50, Mainform.Location.Y + 80)


        ' Set the title of the form.
        Dim applicationTitle As String
        If My.Application.Info.Title <> "" Then
            applicationTitle = My.Application.Info.Title
        Else
            applicationTitle = System.IO.Path.GetFileNameWithoutExtension(My.Application.Info.AssemblyName)
        End If
        Me.Text = String.Format("About   {0}", applicationTitle)
        ' Initialize all of the text displayed on the About Box.
        Me.LabelProductName.Text = My.Application.Info.ProductName
        Me.LabelVersion.Text = String.Format("Version {0}", Mainform.Version_description)
        Me.LabelCopyright.Text = My.Application.Info.Copyright
        Me.website.Text = "http://www.gartalio.com"
        website.ForeColor = Color.Blue
    End Sub

    Private Sub OKButton_Click(sender As Object, e As EventArgs) Handles OKButton.Click
        Me.Close()
    End Sub

    Private Sub website_Click(sender As Object, e As EventArgs) Handles website.Click
        Process.Start("http://www.gartalio.com")
    End Sub
End Class
