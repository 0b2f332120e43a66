Imports System.IO.Ports

''' <summary>
''' The serial ports of the PC and the one port (SelectedPort) the program talks Modbus through.
''' The Shared part lists the ports; the events reach Mainform through the handlers it adds in
''' Form1_Load.
''' </summary>
Public Class ComPorts

    Public Shared comPortExists As Boolean
    Public Shared myPortNames() As String
    Public Shared noComPortsMessage As String = "No COM ports found. Please attach a COM-port device."

    Public Shared Event UserInterfaceData(ByVal action As String, ByVal formText As String, ByVal textColor As Color)
    Public Shared Event debug_output(ByVal color As Color, ByVal text As String)

    ''' <summary>The port in use. It is made here once and only its settings change afterwards.</summary>
    Public SelectedPort As SerialPort
    Public PreviousPort As SerialPort
    Public SavedPortName As String
    Public SavedBitRate As Integer
    Public SavedHandshake As Handshake
    Public ParameterChanged As Boolean
    Public PortChanged As Boolean
    Public PortOpen As Boolean

    ''' <summary>
    ''' comPortExists is read before anything calls FindComPorts, so the list is made on first use.
    ''' </summary>
    Shared Sub New()
        FindComPorts()
    End Sub

    Public Sub New()
        SelectedPort = New SerialPort
    End Sub

    ''' <summary>
    ''' Fills myPortNames with the port names the system reports, sorted, and sets comPortExists.
    ''' </summary>
    Public Shared Sub FindComPorts()
        myPortNames = SerialPort.GetPortNames()
        Array.Sort(myPortNames)
        comPortExists = (myPortNames.Length > 0)
    End Sub

    ''' <summary>
    ''' Opens SelectedPort with its present settings. A changed port counts as taken over once it is
    ''' open. Any failure is reported through the events and gives False.
    ''' </summary>
    Public Function OpenComPort() As Boolean
        Try
            If Not SelectedPort.IsOpen Then SelectedPort.Open()
            PortChanged = False
            RaiseEvent debug_output(Color.Green, "Com port opened : " & SelectedPort.PortName & " : " & Str(SelectedPort.BaudRate))
            RaiseEvent UserInterfaceData("UI_DisplayCurrentSettings", "", Color.Black)
            Return True
        Catch ex As Exception
            RaiseEvent debug_output(Color.Red, "Com port " & SelectedPort.PortName & " could not be opened : " & ex.Message)
            RaiseEvent UserInterfaceData("UI_DisplayStatus", SelectedPort.PortName & " : " & ex.Message, Color.Red)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Closes the port given if it is open. Failures are reported through debug_output only.
    ''' </summary>
    Public Sub CloseComPort(ByVal port As SerialPort)
        Try
            If port.IsOpen Then
                port.Close()
                RaiseEvent debug_output(Color.Brown, "Com port closed : " & port.PortName)
            End If
        Catch ex As Exception
            RaiseEvent debug_output(Color.Red, "Com port " & port.PortName & " could not be closed : " & ex.Message)
        End Try
        PortOpen = SelectedPort.IsOpen
    End Sub

End Class
