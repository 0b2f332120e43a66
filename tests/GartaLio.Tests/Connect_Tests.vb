''' <summary>Connect and Disconnect through the menu against the light curtain stand-in.</summary>
Public Class Connect_Tests

    <Fact>
    Public Sub Connect_reads_the_settings_back_and_polls_the_beams()
        Dim form As GartaLio.Mainform = Main_form()
        Connect()
        ' manual gain 128 in register 4's high byte, 378 beams in register 100 (stubs/lightcurtain/device.txt)
        Assert.True(Wait_until(Function() form.TBAR_manual_gain.Value = 128))
        Assert.Equal(378, On_ui(Function() form.background_work_data_pump_read_light_curtain.number_of_beam_on_light_curtain))
        Disconnect()
        Assert.False(Polling())
    End Sub

End Class
