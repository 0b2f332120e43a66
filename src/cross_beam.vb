Imports Microsoft.VisualBasic
Imports System.Xml 'this allows the save and load of setting and data and language arrays 
Imports system
Imports System.IO.Ports
Imports System.ComponentModel 'used in setting background worker control
Imports System.Text 'used to manipulate the port control of ascii text . direct encoding of the encasultion
Imports System.Math ' used to do complex math functions 
Imports system.Collections
''' <summary>
''' Holds only cross beam display settings. Nothing here links cross_beam_mode_active to
''' beam_scan_mode in the worker class, so changing one leaves the other as it is.
''' </summary>
Public Class cross_beam 
    ' this class is mode specific for the cross beam class
    Public Property cross_beam_mode_active As Boolean = False
    ''' <summary>
    ''' Counted in bytes of beam data, at 8 beams per byte. For example, a value of 10 covers the
    ''' first 80 beams.
    ''' </summary>
    Public Property cross_over_byte_count As Integer = 0  ' sets: the amount of data used in the beam array before the down scan 
    ' data is overlaid with the up scan data on the display .

End Class
