''' <summary>
''' The analogue output page, the four digital output pages and the output status buttons of the
''' debug page, through the controls against the light curtain stand-in.
''' </summary>
Public Class Outputs_Tests

    ''' <summary>
    ''' Main_form returns the one form started for the whole run, so register and control states
    ''' left by one test are what the next finds; several tests read what they change first and put
    ''' it back.
    ''' </summary>
    Private ReadOnly form As GartaLio.Mainform = Main_form()

    ''' <summary>Stores a word in the device's output status flags register (101), as the device would.</summary>
    Private Sub Set_device_status_flags(flags As Byte)
        ' Function 16 takes the two bytes as one register sent high byte first, so flags fill the
        ' high byte of register 101 and its low byte is 0.
        Device_write(form.rs485_address_as_byte, 101, flags, 0)
    End Sub

    ''' <summary>A lamp of GB_IO_status (on its shape container), lit when filled solid.</summary>
    Private Function Lamp_lit(name As String) As Boolean
        ' First throws when the container or a shape of that name is absent, so a renamed lamp
        ' fails the test instead of reading as out.
        Dim lamp = form.GB_IO_status.Controls.OfType(Of Microsoft.VisualBasic.PowerPacks.ShapeContainer)().First().Shapes.OfType(Of Microsoft.VisualBasic.PowerPacks.SimpleShape)().First(Function(shape) shape.Name = name)
        Return lamp.FillStyle = Microsoft.VisualBasic.PowerPacks.FillStyle.Solid
    End Function

    ''' <summary>Types a text into a box and commits it with Enter as a user does: the box's KeyDown (on the form's thread).</summary>
    Private Sub Type_and_enter(box As TextBox, text As String)
        box.Text = text
        ' OnKeyDown is protected, so it is reached through reflection; it raises the box's KeyDown
        ' handlers with Enter as a real key press would.
        GetType(TextBox).GetMethod("OnKeyDown", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(box, {New KeyEventArgs(Keys.Enter)})
    End Sub

    <Fact>
    Public Sub Analogue_value_is_written_to_the_forced_analogue_register()
        Connect()
        On_ui(Sub()
                  ' Show_page turns debug mode on first, since the debug page is only in the tab
                  ' control while that mode is on.
                  Show_page(form.TB_DEBUG)
                  form.TB_analog_op_level.Text = "1234"
                  form.BTN_wrt_analogue_op_val.PerformClick()
              End Sub)
        Assert.Equal(1234US, Device_registers(9, 1)(0))
    End Sub

    <Fact>
    Public Sub The_analogue_forced_box_and_the_voltage_or_current_list_write_their_bits()
        Connect()
        On_ui(Sub()
                  Show_page(form.TB_A_OP)
                  ' Toggling, not setting a fixed value, makes CheckedChanged fire whatever state
                  ' an earlier test left the box in.
                  form.CB_AN_OP_Debug_EN.Checked = Not form.CB_AN_OP_Debug_EN.Checked
              End Sub)
        Dim forced As Boolean = On_ui(Function() form.CB_AN_OP_Debug_EN.Checked)
        Assert.Equal(forced, Settings_bit(26))
        On_ui(Sub() form.CB_AN_OP_Debug_EN.Checked = Not forced)
        Assert.Equal(Not forced, Settings_bit(26))
        ' Index 1 sets bit 25 and index 0 clears it; Choose also raises SelectionChangeCommitted,
        ' which a bare SelectedIndex change does not.
        On_ui(Sub() Choose(form.CB_AN_VI, 1))
        Assert.True(Settings_bit(25))
        On_ui(Sub() Choose(form.CB_AN_VI, 0))
        Assert.False(Settings_bit(25))
    End Sub

    <Fact>
    Public Sub The_mode_lists_of_an_output_and_of_the_analogue_output_write_their_mode_registers()
        Connect()
        Dim digital_1_mode As UShort = Device_registers(12, 1)(0)
        Dim analogue_mode As UShort = Device_registers(11, 1)(0)
        On_ui(Sub()
                  Show_page(form.TB_DO_1)
                  Choose(form.CBOX_Digital_1_L, 3)
              End Sub)
        ' Output 1's mode is the high byte of register 12, so entry 3 reads back as 3 after the
        ' shift by 8.
        Assert.Equal(3, Device_registers(12, 1)(0) >> 8)
        On_ui(Sub()
                  Show_page(form.TB_A_OP)
                  Choose(form.CBOX_AN_ip_low, 2)
              End Sub)
        Assert.Equal(2, Device_registers(11, 1)(0) And &HFF)
        On_ui(Sub()
                  Choose(form.CBOX_Digital_1_L, digital_1_mode >> 8)
                  Choose(form.CBOX_AN_ip_low, analogue_mode And &HFF)
              End Sub) ' back as they were
    End Sub

    <Fact>
    Public Sub Zero_output_writes_0_and_the_value_box_shows_it()
        Connect()
        On_ui(Sub()
                  Show_page(form.TB_DEBUG)
                  ' 777 goes in first so the zero write that follows is a change from a known
                  ' non-zero value.
                  form.TB_analog_op_level.Text = "777"
                  form.BTN_wrt_analogue_op_val.PerformClick()
              End Sub)
        Assert.Equal(777US, Device_registers(9, 1)(0))
        On_ui(Sub()
                  Show_page(form.TB_A_OP)
                  form.BTN_wrt_zero_AN_op.PerformClick()
              End Sub)
        Assert.Equal(0US, Device_registers(9, 1)(0))
        ' The box is polled on the form's thread for up to 20 s, as it need not show 0 when the
        ' click returns.
        Assert.True(Wait_until(Function() form.TB_analog_op_level.Text = "0"))
    End Sub

    <Fact>
    Public Sub Analogue_value_out_of_range_or_not_a_number_is_refused_with_a_message()
        Connect()
        On_ui(Sub()
                  Show_page(form.TB_DEBUG)
                  form.TB_analog_op_level.Text = "321"
                  form.BTN_wrt_analogue_op_val.PerformClick()
              End Sub)
        ' 65536 is one past the largest UShort, -1 is below 0 and 12a is no number; register 9
        ' must keep 321 each time.
        For Each refused As String In {"65536", "-1", "12a"}
            ' Message_box_of closes the box the click opens, so the click returns and the box's
            ' text can be checked.
            Dim message As String = Message_box_of(Sub()
                                                       form.TB_analog_op_level.Text = refused
                                                       form.BTN_wrt_analogue_op_val.PerformClick()
                                                   End Sub)
            Assert.Contains("(0 - 65535)", message)
            Assert.Equal(321US, Device_registers(9, 1)(0))
        Next
    End Sub

    <Fact>
    Public Sub Enabling_and_disabling_an_output_sets_its_bit_and_the_page_shows_it()
        Connect()
        ' Bit 8 is output 2's enable; starting from disabled makes the enable that follows a real
        ' change.
        On_ui(Sub() form.RB_DIG_2_DIS_EN.Checked = True)
        Assert.False(Settings_bit(8))
        On_ui(Sub() form.RB_DIG_2_EN.Checked = True)
        Assert.True(Settings_bit(8))
        Assert.True(Wait_until(Function() form.RB_DIG_2_EN.Checked And Not form.RB_DIG_2_DIS_EN.Checked))
        On_ui(Sub() form.RB_DIG_2_DIS_EN.Checked = True)
        Assert.False(Settings_bit(8))
        Assert.True(Wait_until(Function() form.RB_DIG_2_DIS_EN.Checked And Not form.RB_DIG_2_EN.Checked))
    End Sub

    <Fact>
    Public Sub Forcing_an_output_high_or_low_sets_its_bit_and_the_page_shows_it()
        Connect()
        On_ui(Sub() form.RB_DIG_3_OP_F_L.Checked = True)
        Assert.False(Settings_bit(17))
        On_ui(Sub() form.RB_DIG_3_OP_F_H.Checked = True)
        Assert.True(Settings_bit(17))
        Assert.True(Wait_until(Function() form.RB_DIG_3_OP_F_H.Checked And Not form.RB_DIG_3_OP_F_L.Checked))
        On_ui(Sub() form.RB_DIG_3_OP_F_L.Checked = True)
        Assert.False(Settings_bit(17))
    End Sub

    <Fact>
    Public Sub Write_output_status_sets_the_forced_outputs_as_the_pages_show_them()
        Connect()
        ' Output 4 is forced high on its own page first, so the status written from the debug page
        ' must carry that level.
        On_ui(Sub() form.RB_DIG_4_OP_F_H.Checked = True)
        On_ui(Sub()
                  Show_page(form.TB_DEBUG)
                  form.CB_DIG_1_DEBUG_EN.Checked = False
                  form.CB_DIG_4_DEBUG_EN.Checked = True
                  form.BTN_write_output_status.PerformClick()
              End Sub)
        ' Bit 6 goes with output 1's cleared forced box, bit 21 with output 4's forced box and bit
        ' 22 with the high level picked on its page.
        Assert.False(Settings_bit(6))
        Assert.True(Settings_bit(21))
        Assert.True(Settings_bit(22))
        Assert.True(Wait_until(Function() form.CB_DIG_4_DEBUG_EN.Checked And form.RB_DIG_4_OP_F_H.Checked))
    End Sub

    <Fact>
    Public Sub Read_output_status_shows_the_device_status_on_the_lamps()
        Connect()
        ' alarm "signal low" (bit 3 of the flags) puts the signal lamp out; no alarm lights it
        For Each flags As Byte In {&H8, &H0}
            ' Storing the flags, clicking the read button and reading the lamp happen in one call
            ' on the form's thread, so no other UI work runs between them.
            Dim lit As Boolean = On_ui(Function()
                                           Show_page(form.TB_DEBUG)
                                           Set_device_status_flags(flags)
                                           form.BTN_rad_output_status.PerformClick()
                                           Return Lamp_lit("LED_SIGNALOK")
                                       End Function)
            Assert.Equal(flags = 0, lit)
        Next
    End Sub

    <Fact>
    Public Sub A_status_read_that_differs_from_the_last_one_is_drawn_at_once()
        ' With the polling thread stopped, only the reads built here reach
        ' Output_status_buffer_process, so the lamp depends on them alone.
        Disconnect()
        ' the reads as the polling thread hands them on: flags byte 0, bit 3 alarm "signal low"
        Dim status = Function(flags As Byte)
                         Dim read As New util_Modbus_read_data_structure(5)
                         read.data_array(0) = flags
                         read.Modbus_read_data_successful = True
                         Return read
                     End Function
        Dim lit As Boolean() = On_ui(Function()
                                         ' Two equal reads of 0 set the last read; 8 then differs
                                         ' and must put the lamp out at once, and the final 0
                                         ' differs again and lights it: False, then True.
                                         form.Output_status_buffer_process(status(0))
                                         form.Output_status_buffer_process(status(0))
                                         form.Output_status_buffer_process(status(&H8))
                                         Dim alarm As Boolean = Lamp_lit("LED_SIGNALOK")
                                         form.Output_status_buffer_process(status(0))
                                         Return {alarm, Lamp_lit("LED_SIGNALOK")}
                                     End Function)
        Assert.Equal({False, True}, lit)
    End Sub

    <Fact>
    Public Sub The_unit_list_of_an_output_shows_again_when_a_fixed_mode_gives_way_to_an_ordinary_one()
        Connect()
        Dim digital_1_mode As UShort = Device_registers(12, 1)(0)
        Try
            ' mode 15 hides the unit list (the right-hand one); mode 3 takes a unit
            On_ui(Sub()
                      Show_page(form.TB_DO_1)
                      Choose(form.CBOX_Digital_1_L, 15)
                  End Sub)
            ' Selection and hidden list are tested in one condition, so the list must be hidden
            ' while entry 15 is still selected.
            Assert.True(Wait_until(Function() form.CBOX_Digital_1_L.SelectedIndex = 15 And Not form.CBOX_Digital_1_R.Visible))
            On_ui(Sub() Choose(form.CBOX_Digital_1_L, 3))
            Assert.True(Wait_until(Function() form.CBOX_Digital_1_R.Visible))
        Finally
            ' Runs even when an assertion fails, so output 1's mode is set back for later tests.
            On_ui(Sub() Choose(form.CBOX_Digital_1_L, digital_1_mode >> 8))
        End Try
    End Sub

    <Fact>
    Public Sub A_value_a_delay_and_a_speed_limit_typed_with_Enter_are_written_and_the_boxes_show_the_read_back()
        Connect()
        Dim before As UShort() = Device_registers(51, 13) ' speed limits 51-54, alarm levels 55-62, channel 1 delays 63
        Try
            On_ui(Sub()
                      Show_page(form.TB_DO_2)
                      ' The leading zero is dropped: register 57 must hold 1234 and the box show
                      ' 1234.
                      Type_and_enter(form.TB_DIG_2_OP_F_Val1, "01234")
                      Show_page(form.TB_DO_1)
                      Type_and_enter(form.TB_DIG_1_On_Delay, "2.50")
                      Show_page(form.TB_A_OP)
                      ' -12.3 is taken in hundredths as -1230 and stored two's complement, 65536 -
                      ' 1230 = 64306, then shown back with two decimals as -12.30.
                      Type_and_enter(form.TB_AN_IN_LOW_SPEED_LOW, "-12.3")
                  End Sub)
            Assert.Equal(1234US, Device_registers(57, 1)(0))
            Assert.Equal(CUShort((before(12) And &HFF00) Or 25), Device_registers(63, 1)(0)) ' on delay in the low byte, off delay kept
            Assert.Equal(CUShort(65536 - 1230), Device_registers(51, 1)(0)) ' -1230 as a signed 16-bit word
            Assert.True(Wait_until(Function() form.TB_DIG_2_OP_F_Val1.Text = "1234" And form.TB_DIG_1_On_Delay.Text = "2.5" And form.TB_AN_IN_LOW_SPEED_LOW.Text = "-12.30"))
        Finally
            ' Each saved word is split high byte first, so the 26 bytes restore registers 51 to 63
            ' even after a failed assertion.
            Device_write(form.rs485_address_as_byte, 51, before.SelectMany(Function(word) {CByte(word >> 8), CByte(word And &HFF)}).ToArray())
        End Try
    End Sub

    <Fact>
    Public Sub A_typed_text_that_is_no_number_or_out_of_range_is_refused_and_the_box_shows_the_curtain_value_again()
        Connect()
        Dim before As UShort = Device_registers(65, 1)(0)
        ' The off delay is one byte in tenths, 0 to 255, hence 0 - 25.5: 25.6 would be 256, -0.1
        ' is below 0 and abc is no number.
        For Each refused As String In {"abc", "25.6", "-0.1"}
            Dim message As String = Message_box_of(Sub()
                                                       Show_page(form.TB_DO_3)
                                                       Type_and_enter(form.TB_DIG_3_Off_Delay, refused)
                                                   End Sub)
            Assert.Contains("(0 - 25.5)", message)
            Assert.Equal(before, Device_registers(65, 1)(0))
            ' The box is rebuilt from the stored high byte in tenths: a byte of 25 shows as 2.5
            ' with one decimal.
            Assert.True(Wait_until(Function() form.TB_DIG_3_Off_Delay.Text = ((before >> 8) / 10).ToString("F1")))
        Next
    End Sub

End Class
