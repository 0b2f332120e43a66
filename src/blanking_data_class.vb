Imports Microsoft.VisualBasic
Imports System.Xml 'this allows the save and load of setting and data and language arrays 
Imports system
Imports System.IO.Ports
Imports System.ComponentModel 'used in setting background worker control
Imports System.Text 'used to manipulate the port control of ascii text . direct encoding of the encasultion
Imports System.Math ' used to do complex math functions 


''' <summary>
''' One Boolean per beam for the straight beam blanking pattern.
''' </summary>
Public Class blanking_data_class
    Public blanking_data_straight_beam() As Boolean
    Public Sub New(ByVal ii As Integer)
        ' ReDim takes the upper bound, not the count. New(378) gives 379 entries with indices
        ' 0..378, so either 0-based or 1-based beam numbers up to ii fit.
        ReDim blanking_data_straight_beam(ii)
    End Sub
End Class
