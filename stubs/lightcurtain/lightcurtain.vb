' Stand-in for the light curtain: a plain Modbus RTU slave on the device end of the virtual RS485 cable
' (stubs/cable.sh). It holds the device's holding registers (the register map of the project), loaded at
' start from a data file, answers function 3 (read) and 16 (write, only stored) at the address in
' register 25, and moves a window of broken beams one beam along the curtain on each read of a beam block.
' Usage: mono lightcurtain.exe [-v] [port path (/tmp/lightcurtain)] [data file (device.txt beside the exe)]
Module device

    ''' <summary>The holding registers the device has; a register not held here is outside its map.</summary>
    Dim registers As New Dictionary(Of Integer, Integer)
    ''' <summary>Parallel, cross-down and cross-up beam blocks; the blanking block comes last.</summary>
    ReadOnly beam_blocks() As Integer = {200, 400, 600}
    Const blanking_block As Integer = 800
    Const window_width As Integer = 12
    ''' <summary>The RTU silent interval that ends a frame of unknown length (a pty has no baud timing).</summary>
    Const silent_interval_ms As Integer = 20
    ''' <summary>First broken beam of the moving window, per beam block.</summary>
    Dim window_start As New Dictionary(Of Integer, Integer)
    Dim number_of_beams As Integer
    Dim block_registers As Integer
    Dim verbose As Boolean

    Sub Main(ByVal args() As String)
        Dim names = args.Where(Function(a) a <> "-v").ToArray()
        verbose = args.Contains("-v")
        Dim port_path As String = If(names.Length > 0, names(0), "/tmp/lightcurtain")
        Dim data_path As String = If(names.Length > 1, names(1), Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "device.txt"))
        load_device(data_path)
        Dim port As New SerialPort(port_path, 9600, Parity.None, 8, StopBits.One)
        port.Open()
        Console.WriteLine("lightcurtain: " & number_of_beams & " beams, address " & (registers(25) And &HFF) & ", on " & port_path & ", data " & data_path)
        Dim frame As New List(Of Byte)
        Do
            ' wait as long as it takes for a first byte, then the silent interval for each next one
            port.ReadTimeout = If(frame.Count = 0, SerialPort.InfiniteTimeout, silent_interval_ms)
            Try
                frame.Add(CByte(port.ReadByte()))
                Dim length As Integer = frame_length(frame)
                If length = 0 OrElse frame.Count < length Then Continue Do
            Catch ex As TimeoutException
            End Try
            Dim reply() As Byte = answer(frame.ToArray())
            frame.Clear()
            If reply IsNot Nothing Then port.Write(reply, 0, reply.Length)
        Loop
    End Sub

    ''' <summary>Lines "register word word ..." (register decimal, words 4-digit hex for the registers from it on); # starts a comment.
    ''' The beam and blanking blocks are then filled up with zeros to the size register 100 asks for.</summary>
    Sub load_device(ByVal data_path As String)
        For Each line As String In File.ReadAllLines(data_path)
            Dim parts = line.Split("#"c)(0).Split(New Char() {" "c, ControlChars.Tab}, StringSplitOptions.RemoveEmptyEntries)
            For i As Integer = 1 To parts.Length - 1
                registers(CInt(parts(0)) + i - 1) = Convert.ToInt32(parts(i), 16)
            Next
        Next
        number_of_beams = registers(100)
        block_registers = (number_of_beams + 15) \ 16
        For Each block As Integer In beam_blocks.Concat({blanking_block})
            For r As Integer = block To block + block_registers - 1
                If Not registers.ContainsKey(r) Then registers(r) = 0
            Next
        Next
        For i As Integer = 0 To beam_blocks.Length - 1
            window_start(beam_blocks(i)) = i * number_of_beams \ beam_blocks.Length
        Next
    End Sub

    ''' <summary>The whole length of a function 3 or 16 frame once it is known; 0 while it is not (the silent interval ends the frame).</summary>
    Function frame_length(ByVal frame As IList(Of Byte)) As Integer
        If frame.Count >= 2 AndAlso frame(1) = 3 Then Return 8
        If frame.Count >= 7 AndAlso frame(1) = 16 Then Return 9 + frame(6)
        Return 0
    End Function

    ''' <summary>The reply to a frame, or Nothing for a bad CRC, another address or a cut frame.</summary>
    Function answer(ByVal frame() As Byte) As Byte()
        If verbose Then Console.WriteLine("rx " & BitConverter.ToString(frame))
        If frame.Length < 4 OrElse crc16(frame, frame.Length - 2) <> frame(frame.Length - 2) + frame(frame.Length - 1) * 256 Then Return Nothing
        If frame(0) <> (registers(25) And &HFF) Then Return Nothing
        If (frame(1) = 3 Or frame(1) = 16) And frame.Length <> frame_length(frame) Then Return Nothing
        Dim reply As New List(Of Byte) From {frame(0), frame(1)}
        If frame(1) = 3 Or frame(1) = 16 Then
            Dim start As Integer = frame(2) * 256 + frame(3)
            Dim count As Integer = frame(4) * 256 + frame(5)
            If Enumerable.Range(start, count).Any(Function(r) Not registers.ContainsKey(r)) Then
                reply = New List(Of Byte) From {frame(0), CByte(frame(1) Or &H80), 2}
            ElseIf frame(1) = 16 And frame(6) <> count * 2 Then
                reply = New List(Of Byte) From {frame(0), CByte(frame(1) Or &H80), 3} ' byte count does not match the register count
            ElseIf frame(1) = 3 Then
                reply.Add(CByte((count * 2) And &HFF))
                For r As Integer = start To start + count - 1
                    Dim value As Integer = registers(r) Or window_bits(r)
                    reply.Add(CByte(value >> 8))
                    reply.Add(CByte(value And &HFF))
                Next
                For Each block As Integer In beam_blocks
                    If start < block + block_registers And start + count > block Then window_start(block) = (window_start(block) + 1) Mod number_of_beams
                Next
            Else
                For i As Integer = 0 To count - 1
                    registers(start + i) = frame(7 + 2 * i) * 256 + frame(8 + 2 * i)
                Next
                reply.AddRange(frame.Skip(2).Take(4))
            End If
        Else
            reply = New List(Of Byte) From {frame(0), CByte(frame(1) Or &H80), 1}
        End If
        Dim crc As Integer = crc16(reply.ToArray(), reply.Count)
        reply.Add(CByte(crc And &HFF))
        reply.Add(CByte(crc >> 8))
        If verbose Then Console.WriteLine("tx " & BitConverter.ToString(reply.ToArray()))
        Return reply.ToArray()
    End Function

    ''' <summary>The made beams (bit set) around the moving window of broken beams (bit clear) in register r of a beam block (one bit a beam, high byte first, the lowest beam of a byte in its bit 7).</summary>
    Function window_bits(ByVal r As Integer) As Integer
        For Each block As Integer In beam_blocks
            If r >= block And r < block + block_registers Then
                Dim value As Integer = 0
                For bit As Integer = 0 To 15
                    Dim beam As Integer = (r - block) * 16 + (15 - bit) ' the high byte holds the lower beams, each byte MSB first
                    If beam < number_of_beams AndAlso (beam - window_start(block) + number_of_beams) Mod number_of_beams >= window_width Then value = value Or (1 << bit)
                Next
                Return value
            End If
        Next
        Return 0
    End Function

    ''' <summary>CRC-16/Modbus: init FFFF, polynomial A001 (reflected); sent low byte first.</summary>
    Function crc16(ByVal data() As Byte, ByVal length As Integer) As Integer
        Dim crc As Integer = &HFFFF
        For i As Integer = 0 To length - 1
            crc = crc Xor data(i)
            For bit As Integer = 1 To 8
                crc = If((crc And 1) <> 0, (crc >> 1) Xor &HA001, crc >> 1)
            Next
        Next
        Return crc
    End Function

End Module
