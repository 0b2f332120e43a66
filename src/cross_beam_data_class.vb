Imports Microsoft.VisualBasic
Imports System.Xml 'this allows the save and load of setting and data and language arrays 
Imports system
Imports System.IO.Ports
Imports System.ComponentModel 'used in setting background worker control
Imports System.Text 'used to manipulate the port control of ascii text . direct encoding of the encasultion
Imports System.Math ' used to do complex math functions 
''' <summary>
''' Holds the current and previous packed scan bytes together with the unpacked bits used for
''' drawing.
''' </summary>
Public Class cross_beam_data_class
    Public current As cross_beam_data_struc
    Public previous As cross_beam_data_struc
    Public display As display_data_struc
    Public Sub New(ByVal ii As Integer)
        ' Each byte unpacks to 8 beam bits. For ii = 48, the bit arrays get an upper bound of
        ' 8*48+1 = 385, which is 386 entries. The byte arrays get 49 entries.
        Dim bit_upper_bound As Integer = 8 * ii + 1
        current = New cross_beam_data_struc(ii)
        previous = New cross_beam_data_struc(ii)
        display = New display_data_struc(bit_upper_bound)
        ' Marks that no Modbus read has filled these buffers yet.
        current.Modbus_read_data_successful = False
        previous.Modbus_read_data_successful = False
    End Sub
    ''' <summary>
    ''' This is a Structure, so assigning current to previous copies the array references, not the
    ''' array contents. Both would then point at the same bytes unless new arrays are made.
    ''' </summary>
    Public Structure cross_beam_data_struc
        Public Modbus_read_data_successful As Boolean
        Public parrel_scan_data_in_bytes() As Byte
        Public down_scan_data_in_bytes() As Byte
        Public up_scan_data_in_bytes() As Byte
        ''' <summary>
        ''' Not set by New, so it stays 0 until something assigns it.
        ''' </summary>
        Public number_of_beam_on_light_curtain As Integer
        Public Sub New(ByVal ii As Integer)
            ReDim Me.parrel_scan_data_in_bytes(ii)
            ReDim Me.down_scan_data_in_bytes(ii)
            ReDim Me.up_scan_data_in_bytes(ii)
        End Sub
    End Structure
    ''' <summary>
    ''' Bit-per-beam copies of the three scans. They are sized 8 times the byte arrays, plus spare
    ''' entries.
    ''' </summary>
    Public Structure display_data_struc
        Public parrel_scan_data_in_bits() As Boolean
        Public down_scan_data_in_bits() As Boolean
        Public up_scan_data_in_bits() As Boolean

        Public Sub New(ByVal ii As Integer)
            ReDim Me.parrel_scan_data_in_bits(ii)
            ReDim Me.down_scan_data_in_bits(ii)
            ReDim Me.up_scan_data_in_bits(ii)
        End Sub
    End Structure
End Class
