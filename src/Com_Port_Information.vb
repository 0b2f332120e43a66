''' <summary>
''' Shows the PC and the serial ports it reports, for a support call. The text can be saved or
''' copied from rtb_test_op. No port is opened by the test.
''' </summary>
Public Class Com_Port_Information
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' rtb_test_op holds the whole report, and the Save button writes its plain text to a file, so
    ''' whatever the user edits in the box is saved as well.
    ''' </summary>
    Friend WithEvents rtb_test_op As New RichTextBox
    Friend WithEvents Run_Test As New Button
    Friend WithEvents Btn_Save_com_information As New Button
    Friend WithEvents btnExit As New Button
    Friend WithEvents Label1 As New Label
    Friend WithEvents Label2 As New Label

    Public Sub New()
        InitializeComponent()
    End Sub

    Private Sub InitializeComponent()
        rtb_test_op.Name = "rtb_test_op"
        rtb_test_op.SetBounds(12, 12, 460, 300)
        Label1.Name = "Label1"
        Label1.SetBounds(12, 318, 300, 15)
        Label2.Name = "Label2"
        Label2.SetBounds(12, 334, 300, 15)
        Run_Test.Name = "Run_Test"
        Run_Test.SetBounds(12, 356, 110, 25)
        Btn_Save_com_information.Name = "Btn_Save_com_information"
        Btn_Save_com_information.SetBounds(128, 356, 110, 25)
        btnExit.Name = "btnExit"
        btnExit.SetBounds(362, 356, 110, 25)
        Controls.AddRange(New Control() {rtb_test_op, Label1, Label2, Run_Test, Btn_Save_com_information, btnExit})
        Name = "Com_Port_Information"
        ClientSize = New Size(484, 393)
        FormBorderStyle = FormBorderStyle.FixedDialog
        MaximizeBox = False
        MinimizeBox = False
        ShowInTaskbar = False
        StartPosition = FormStartPosition.CenterParent
        CancelButton = btnExit
    End Sub

    ''' <summary>
    ''' Every caption, and the starting text of rtb_test_op, is read from Mainform.zalbefen_langauge
    ''' when the form loads, so the dialog follows whichever language is active each time it opens.
    ''' </summary>
    Private Sub Com_Port_Information_Load(sender As Object, e As EventArgs) Handles Me.Load
        Text = Mainform.zalbefen_langauge.Me_com_port_info_Text
        btnExit.Text = Mainform.zalbefen_langauge.Me_com_port_info_btnExit_Text
        Btn_Save_com_information.Text = Mainform.zalbefen_langauge.Me_com_port_info_Btn_Save_com_information_Text
        Run_Test.Text = Mainform.zalbefen_langauge.Me_com_port_info_Run_Test_Text
        Label1.Text = Mainform.zalbefen_langauge.Me_com_port_info_Label1_Text
        Label2.Text = Mainform.zalbefen_langauge.Me_com_port_info_Label2_Text
        rtb_test_op.Text = Mainform.zalbefen_langauge.Me_com_port_info_rtb_test_op_Text
    End Sub

    ''' <summary>Lists the PC and every port name found now.</summary>
    Private Sub Run_Test_Click(sender As Object, e As EventArgs) Handles Run_Test.Click
        Dim report As String = "Date : " & DateTime.Now.ToString & vbLf
        report &= "PC name : " & Environment.MachineName & vbLf
        report &= "Operating system : " & Environment.OSVersion.VersionString & vbLf
        report &= "CLR version : " & Environment.Version.ToString & vbLf
        report &= "Processors : " & Str(Environment.ProcessorCount) & vbLf & vbLf
        ' The port list is rebuilt here rather than reusing the one made at startup, so ports
        ' attached or removed since then show up in the report.
        ComPorts.FindComPorts()
        If ComPorts.comPortExists Then
            ' Str puts a space before a non-negative number, so 3 ports gives "Com ports found :
            ' 3".
            report &= "Com ports found :" & Str(ComPorts.myPortNames.Length) & vbLf
            For Each port_name As String In ComPorts.myPortNames
                report &= "  " & port_name & vbLf
            Next
        Else
            report &= ComPorts.noComPortsMessage & vbLf
        End If
        ' The report replaces the box's text, so running the test twice does not add a second
        ' copy.
        rtb_test_op.Text = report
    End Sub

    Private Sub Btn_Save_com_information_Click(sender As Object, e As EventArgs) Handles Btn_Save_com_information.Click
        Using save_dialog As New SaveFileDialog
            save_dialog.Filter = "Text files (*.txt)|*.txt"
            save_dialog.FileName = "com_port_information.txt"
            ' A file is written only when the user confirms the dialog, and PlainText drops the
            ' colours and formatting; Cancel writes nothing.
            If save_dialog.ShowDialog(Me) = DialogResult.OK Then rtb_test_op.SaveFile(save_dialog.FileName, RichTextBoxStreamType.PlainText)
        End Using
    End Sub

    Private Sub btnExit_Click(sender As Object, e As EventArgs) Handles btnExit.Click
        ' btnExit is also the form's CancelButton, so Esc closes the dialog through this same
        ' handler.
        Close()
    End Sub

End Class
