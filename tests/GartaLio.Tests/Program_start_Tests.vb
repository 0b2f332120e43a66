''' <summary>The program starts as it does for a user: its texts come from the language file.</summary>
Public Class Program_start_Tests

    <Fact>
    Public Sub The_window_takes_its_title_and_texts_from_the_language_file()
        Dim form As GartaLio.Mainform = Main_form()
        Assert.Equal("GartaLio Light Curtain Terminal", On_ui(Function() form.Text))
        Assert.Equal("RS485 Serial Port and Modbus Set Up", On_ui(Function() form.SerialPortSetUpToolStripMenuItem.Text))
    End Sub

End Class
