Imports System.IO.Ports

''' <summary>
''' Lets the user choose the COM port, bit rate and handshaking. OK hands the choice to Mainform
''' through UserInterfacePortSettings; the old* values hold what was last saved, so
''' ParameterChanged can tell whether anything differs from it.
''' </summary>
Public Class PortSettingsDialog

    Public oldPortName As String = ""
    Private oldBitRate As Integer
    Private oldHandshake As Handshake
    Private oldOpenComPortOnStartup As Boolean

    Public Shared Event UserInterfaceData(ByVal action As String, ByVal formText As String, ByVal textColor As Color)
    Public Shared Event UserInterfacePortSettings(ByVal port As String, ByVal bitRate As Integer, ByVal handshake As Handshake)

    Public Sub New()
        InitializeComponent()
        cmbBitRate.Items.AddRange(New Object() {1200, 2400, 4800, 9600, 19200, 38400, 57600, 115200})
        For Each item As Handshake In [Enum].GetValues(GetType(Handshake))
            cmbHandshaking.Items.Add(item)
        Next
        ' Mainform selects the saved port before the dialog is first shown, so the list is filled now.
        DisplayComPorts()
    End Sub

    ''' <summary>Fills cmbPort with ComPorts.myPortNames, in the same order.</summary>
    Public Sub DisplayComPorts()
        cmbPort.Items.Clear()
        cmbPort.Items.AddRange(ComPorts.myPortNames)
    End Sub

    ''' <summary>
    ''' Selects the named port (case ignored). A port that is not in the list falls back to the first
    ''' one, because Mainform reads myPortNames at the selected index.
    ''' </summary>
    Public Sub SelectComPort(ByVal portName As String)
        Dim index As Integer = cmbPort.FindStringExact(portName)
        If index < 0 And cmbPort.Items.Count > 0 Then index = 0
        cmbPort.SelectedIndex = index
    End Sub

    Public Sub SelectBitRate(ByVal bitRate As Integer)
        cmbBitRate.SelectedIndex = cmbBitRate.Items.IndexOf(bitRate)
    End Sub

    Public Sub SelectHandshaking(ByVal handshake As Handshake)
        cmbHandshaking.SelectedIndex = cmbHandshaking.Items.IndexOf(handshake)
    End Sub

    ''' <summary>Keeps the shown choice as the old values and stores it in the user settings.</summary>
    Public Sub SavePortParameters()
        oldPortName = CStr(cmbPort.SelectedItem)
        oldBitRate = CInt(cmbBitRate.SelectedItem)
        oldHandshake = CType(cmbHandshaking.SelectedItem, Handshake)
        oldOpenComPortOnStartup = chkOpenComPortOnStartup.Checked
        My.Settings.ComPort = oldPortName
        My.Settings.BitRate = oldBitRate
        My.Settings.Handshaking = oldHandshake
        My.Settings.OpenComPortOnStartup = oldOpenComPortOnStartup
        My.Settings.Save()
    End Sub

    ''' <summary>True when the shown choice differs from the one last saved.</summary>
    Public Function ParameterChanged() As Boolean
        Return (oldPortName <> CStr(cmbPort.SelectedItem)) Or (oldBitRate <> CInt(cmbBitRate.SelectedItem)) _
            Or (oldHandshake <> CType(cmbHandshaking.SelectedItem, Handshake)) Or (oldOpenComPortOnStartup <> chkOpenComPortOnStartup.Checked)
    End Function

    ''' <summary>The dialog is kept and shown again, so the texts of the language in use are set on each showing.</summary>
    Private Sub PortSettingsDialog_VisibleChanged(sender As Object, e As EventArgs) Handles Me.VisibleChanged
        If Visible Then
            Text = Mainform.zalbefen_langauge.Me_MyPortSettingsDialog_Text
            btn_extra_tests.Text = Mainform.zalbefen_langauge.Me_MyPortSettingsDialog_btn_extra_tests_Text
            btnCancel.Text = Mainform.zalbefen_langauge.Me_MyPortSettingsDialog_btnCancel_Text
            btnOK.Text = Mainform.zalbefen_langauge.Me_MyPortSettingsDialog_btnOK_Text
        End If
    End Sub

    ''' <summary>The button's DialogResult closes the dialog after Mainform has applied the choice.</summary>
    Private Sub btnOK_Click(sender As Object, e As EventArgs) Handles btnOK.Click
        RaiseEvent UserInterfacePortSettings(CStr(cmbPort.SelectedItem), CInt(cmbBitRate.SelectedItem), CType(cmbHandshaking.SelectedItem, Handshake))
        RaiseEvent UserInterfaceData("UI_DisplayCurrentSettings", "", Color.Black)
    End Sub

    Private Sub btn_extra_tests_Click(sender As Object, e As EventArgs) Handles btn_extra_tests.Click
        Using info As New Com_Port_Information
            info.ShowDialog(Me)
        End Using
    End Sub

End Class
