''' <summary>
''' The rules of the program's progress bar (the bus search and scan cycle bars): its range, the value
''' kept inside it and the averaging ring.
''' </summary>
Public Class Custom_progressbar_Tests

    <Fact>
    Public Sub A_new_minimum_is_taken_and_values_stay_inside_the_range()
        Using bar As New GartaLio.Custom_progressbar
            bar.Minimum = 10
            Assert.Equal(10, bar.Minimum)
            bar.Value = 5
            Assert.Equal(10, bar.Value)
            bar.Value = 150
            Assert.Equal(100, bar.Value)
        End Using
    End Sub

    <Fact>
    Public Sub A_lower_averaging_factor_averages_over_the_new_ring()
        Using bar As New GartaLio.Custom_progressbar
            bar.AveragingFactor = 4
            For i As Integer = 1 To 3
                bar.Value = 40
            Next
            ' the ring pointer now stands past the new factor
            bar.AveragingFactor = 2
            bar.Value = 40
            bar.Value = 40
            Assert.Equal(40, bar.Value)
        End Using
    End Sub

End Class
