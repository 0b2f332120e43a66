Imports Microsoft.VisualBasic
Imports System.Xml 'this allows the save and load of setting and data and language arrays 
Imports system
Imports System.IO.Ports
Imports System.ComponentModel 'used in setting background worker control
Imports System.Text 'used to manipulate the port control of ascii text . direct encoding of the encasultion
Imports System.Math ' used to do complex math functions 
''' <summary>
''' Flags and settings shared between the form and the background scan worker. Every member is a
''' plain auto-property with no locking, so each read or write is a single unsynchronised field
''' access.
''' </summary>
Public Class backgroundworker_varables_for_light_curtain_class

    ''' <summary>
    ''' The values start at 1, so a default scan_type of 0 matches neither member. Any field of this
    ''' type needs an explicit initial value.
    ''' </summary>
    Public Enum scan_type
        parralel = 1
        cross_beam = 2
    End Enum
    ''' <summary>
    ''' Voltage = 0 and current = 1 follow the same order as CBOX_an_VI_structure_V0 and V1 in
    ''' langauge_zalbefen_class, so a list index maps straight to this enum.
    ''' </summary>
    Public Enum port_mode
        Voltage = 0
        current = 1
    End Enum
    ''' <summary>
    ''' Byte, so the address is limited to 0..255.
    ''' </summary>
    Public Property address As Byte = 1
    Public Property curtain_running As Boolean = False
    Public Property shut_down As Boolean = False
    'this is used to shut down the backgroundworker0_DoWork . avoids the error
    'Microsoft Visual Studio: Unhandled exception at 0x710EAA01 (mscorlib.dll) in ZalbefenSS.exe: 
    '0xC0000008: An invalid handle was specified.", it happens every now and them
    Public Property pause_for_rs485_comms As Boolean = False
    ''' <summary>
    ''' The request and its acceptance are separate flags, so each side can be watched on its own.
    ''' Both start False and nothing here resets them.
    ''' </summary>
    Public Property pause_for_rs485_comms_accepted As Boolean = False
    ''' <summary>
    ''' 0 is the starting value. A Byte caps the code at 255.
    ''' </summary>
    Public Property shut_down_error_code As Byte = 0
    'this is used to indicate if the backgroundworker0_DoWork has been 
    ' shut because of a serious error
    Public Property first_scan As Boolean = False
    Public Property blanking_data_updated As Boolean = False
    ' this property tell them backgroundworker to update the blanking data array in the 
    ' background worker
    Public Property number_of_beam_on_light_curtain As Integer = 378
    ''' <summary>
    ''' Set to parralel explicitly because scan_type has no member with value 0.
    ''' </summary>
    Public Property beam_scan_mode As scan_type = scan_type.parralel
    ''' <summary>
    ''' Has no initializer, so it starts as 0, which is port_mode.Voltage.
    ''' </summary>
    Public Property analogue_port_mode As port_mode

    ''' <summary>
    ''' Has no initializer, so it starts False.
    ''' </summary>
    Public Property cross_beam_scan_change_detected_update_display As Boolean
End Class
