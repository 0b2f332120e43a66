Option Strict On

Partial Public Class Mainform
    Inherits System.Windows.Forms.Form

#Region "Zalbefen device comms structures"
#Region "initialise device settings data structures"
    ''' <summary>
    ''' builds the settings map in two forms. light_curtain_settings_processed keeps, per named
    ''' setting, the byte offset from the settings base, the data type, the Modbus register, the
    ''' byte count and, for single bytes, which half of the register.
    ''' light_curtain_settings_array_data keeps a flat list of byte offset, size, change code and
    ''' minimum firmware number. Both are replaced on every call, so anything stored in them before
    ''' is discarded.
    ''' </summary>
    Private Sub initialise_light_curtain_settings_processed(number_of_registers_to_read As Integer)
        ' Node_counter is the next free slot in light_curtain_settings_array_data. Each block
        ' below writes to that slot and then advances the counter, so the order of the blocks sets
        ' each setting's array index.
        Dim Node_counter As Integer = 0

        'initialise structures that will decode the Rx'd Modbus data.
        ReDim light_curtain_settings_array_data(52)

        ' the ReDim above gives 53 slots, 0 to 52, all reset to default values because Preserve is
        ' not used. The 52 settings below fill slots 0 to 51. Adding more than one further setting
        ' needs that bound raised, or the write throws IndexOutOfRangeException.
        light_curtain_settings_processed = New light_curtain_settings_index_structure

        'setup the processed setting data structure

        light_curtain_settings_processed.base_address = Modbus_table_index_from_address_0000_for_settings
        ' each Modbus register carries two bytes, so the byte span is twice the register count.
        ' For example, reading 68 registers gives an offset_index of 136. CUShort throws
        ' OverflowException if the count is negative or above 32767, since 32768 * 2 = 65536 does
        ' not fit in a UShort.
        light_curtain_settings_processed.offset_index = CUShort(number_of_registers_to_read * 2)
        'settings in first 136 bytes of device settings memory.
        '03 function code upload data structure

        light_curtain_settings_processed.My_configuration_type.byte_index_from_settings_base_address = 0
        ' The entries written below are fixed and do not depend on number_of_registers_to_read,
        ' which only sets offset_index above. A call that reads fewer than 69 registers still gets
        ' entries for registers past the end of its read, up to register 68. The configuration
        ' type is the only entry at offset 0. As a UINT16 it fills both bytes of register 0, so no
        ' byte-sized setting may share that register.
        light_curtain_settings_processed.My_configuration_type.data_type = data_type.UINT16
        ' throughout this map MODBUS_address is the byte offset divided by two, rounded down. For
        ' example, offset 0 is register 0, offset 70 is register 35 and offset 127 is register 63.
        ' Keep the two in step when moving a setting.
        light_curtain_settings_processed.My_configuration_type.MODBUS_address = 0
        ' Modbus_number_of_bytes is written as a literal for every setting, not derived from
        ' data_type. Throughout this map it is 1 for byte_, 2 for UINT16, 8 for UINT64 and 16 for
        ' Data_block. A new entry should keep that pairing so the processed map stays
        ' self-consistent.
        light_curtain_settings_processed.My_configuration_type.Modbus_number_of_bytes = 2
        ' address stores the byte offset from the settings base, not the Modbus register number.
        light_curtain_settings_array_data(Node_counter).address = light_curtain_settings_processed.My_configuration_type.byte_index_from_settings_base_address
        ' number_of_bytes takes the numeric value of the data_type enum member, not
        ' Modbus_number_of_bytes, so the two can differ. Renumbering the data_type enum changes
        ' every entry here. CByte throws OverflowException if a member's value is above 255.
        light_curtain_settings_array_data(Node_counter).number_of_bytes = CByte(light_curtain_settings_processed.My_configuration_type.data_type)
        ' each slot carries its own util_bit_setting_description code. For many entries the code's
        ' name matches the field name, but the gain, PWM, analogue, channel and hysteresis entries
        ' use differently named codes. Read the code off this line for each entry rather than
        ' inferring it from the field.
        light_curtain_settings_array_data(Node_counter).update_case_number = util_bit_setting_description.My_configuration_type
        ' fromFirmwareVersionNumber is the minimum firmware number for the setting. Entries in the
        ' original layout carry 100, and the block from offset 102 to 137 carries 110.
        light_curtain_settings_array_data(Node_counter).fromFirmwareVersionNumber = 100
        ' after this increment Node_counter is 1, the slot Production_YR takes. Up to the last
        ' entry the counter always equals the number of entries already written, which is how each
        ' block finds its slot.
        Node_counter += 1

        ' Production_YR starts right after the two bytes of the configuration type. 2 / 2 gives
        ' register 1, the register it shares with Production_Month.
        light_curtain_settings_processed.Production_YR.byte_index_from_settings_base_address = 2
        ' data_type.byte_ marks a single-byte setting. That is why the block below sets a byte
        ' count of 1 and also chooses which half of the register holds the byte.
        light_curtain_settings_processed.Production_YR.data_type = data_type.byte_
        light_curtain_settings_processed.Production_YR.MODBUS_address = 1
        ' one byte out of a two-byte register, so the read or write for this setting touches only
        ' half of register 1.
        light_curtain_settings_processed.Production_YR.Modbus_number_of_bytes = 1
        ' two one-byte settings share register 1. Production_YR at offset 2 is the high byte and
        ' Production_Month at offset 3 is the low byte. Keep both on the same MODBUS_address with
        ' opposite positions so each byte maps to its own half.
        light_curtain_settings_processed.Production_YR.modbus_register_position = byte_pos.high_byte
        ' the flat array copies the offset from the processed field assigned just above. Because
        ' the processed field is always set first, the two structures agree. Swapping these two
        ' groups of lines would copy whatever value New left in the field instead.
        light_curtain_settings_array_data(Node_counter).address = light_curtain_settings_processed.Production_YR.byte_index_from_settings_base_address
        light_curtain_settings_array_data(Node_counter).number_of_bytes = CByte(light_curtain_settings_processed.Production_YR.data_type)
        light_curtain_settings_array_data(Node_counter).update_case_number = util_bit_setting_description.Production_YR
        ' like every entry up to the firmware blocks, the production date is tagged 100. The tag
        ' is only stored here; nothing in this method compares it with a device's firmware.
        light_curtain_settings_array_data(Node_counter).fromFirmwareVersionNumber = 100
        ' Node_counter becomes 2, the slot for Production_Month.
        Node_counter += 1

        ' offset 3 gives 3 \ 2 = 1 by integer division, the same register as Production_YR. Only
        ' modbus_register_position tells the two bytes apart.
        light_curtain_settings_processed.Production_Month.byte_index_from_settings_base_address = 3
        light_curtain_settings_processed.Production_Month.data_type = data_type.byte_
        light_curtain_settings_processed.Production_Month.MODBUS_address = 1
        light_curtain_settings_processed.Production_Month.Modbus_number_of_bytes = 1
        light_curtain_settings_processed.Production_Month.modbus_register_position = byte_pos.low_byte
        light_curtain_settings_array_data(Node_counter).address = light_curtain_settings_processed.Production_Month.byte_index_from_settings_base_address
        light_curtain_settings_array_data(Node_counter).number_of_bytes = CByte(light_curtain_settings_processed.Production_Month.data_type)
        ' the month byte carries its own change code, separate from the year, even though both
        ' travel in register 1.
        light_curtain_settings_array_data(Node_counter).update_case_number = util_bit_setting_description.Production_Month
        light_curtain_settings_array_data(Node_counter).fromFirmwareVersionNumber = 100
        ' slots 1 and 2 now hold the two halves of register 1, high byte first, and Node_counter
        ' is 3.
        Node_counter += 1

        ' offset 4 / 2 = register 2. The serial number is mapped as two separately described bytes
        ' rather than one UINT16, so each half has its own slot and change code.
        light_curtain_settings_processed.Serial_Number_block_1_HB.byte_index_from_settings_base_address = 4
        light_curtain_settings_processed.Serial_Number_block_1_HB.data_type = data_type.byte_
        ' same split as the production date. Serial number bytes at offsets 4 and 5 both live in
        ' register 2, high byte first.
        light_curtain_settings_processed.Serial_Number_block_1_HB.MODBUS_address = 2
        light_curtain_settings_processed.Serial_Number_block_1_HB.Modbus_number_of_bytes = 1
        light_curtain_settings_processed.Serial_Number_block_1_HB.modbus_register_position = byte_pos.high_byte
        light_curtain_settings_array_data(Node_counter).address = light_curtain_settings_processed.Serial_Number_block_1_HB.byte_index_from_settings_base_address
        light_curtain_settings_array_data(Node_counter).number_of_bytes = CByte(light_curtain_settings_processed.Serial_Number_block_1_HB.data_type)
        ' the high serial byte uses the Serial_Number_block_1_HB code, and its low partner uses
        ' the _LB code, so each half is reported separately.
        light_curtain_settings_array_data(Node_counter).update_case_number = util_bit_setting_description.Serial_Number_block_1_HB
        light_curtain_settings_array_data(Node_counter).fromFirmwareVersionNumber = 100
        Node_counter += 1

        ' offset 5 \ 2 = 2, so this completes the serial pair in register 2. The next mapped
        ' offset is 8, because offsets 6 and 7, register 3, have no entry anywhere in this map.
        light_curtain_settings_processed.Serial_Number_block_1_LB.byte_index_from_settings_base_address = 5
        light_curtain_settings_processed.Serial_Number_block_1_LB.data_type = data_type.byte_
        light_curtain_settings_processed.Serial_Number_block_1_LB.MODBUS_address = 2
        light_curtain_settings_processed.Serial_Number_block_1_LB.Modbus_number_of_bytes = 1
        light_curtain_settings_processed.Serial_Number_block_1_LB.modbus_register_position = byte_pos.low_byte
        light_curtain_settings_array_data(Node_counter).address = light_curtain_settings_processed.Serial_Number_block_1_LB.byte_index_from_settings_base_address
        light_curtain_settings_array_data(Node_counter).number_of_bytes = CByte(light_curtain_settings_processed.Serial_Number_block_1_LB.data_type)
        light_curtain_settings_array_data(Node_counter).update_case_number = util_bit_setting_description.Serial_Number_block_1_LB
        light_curtain_settings_array_data(Node_counter).fromFirmwareVersionNumber = 100
        ' Node_counter is now 5, so the COMS firmware block takes slot 5 even though its offset,
        ' 70, lies far past the gain settings that come after it in the array.
        Node_counter += 1


        ' a 16-byte block at offsets 70 to 85, covering registers 35 to 42. As a Data_block it
        ' sets no modbus_register_position.
        light_curtain_settings_processed.Firmware_details_COMS_module_16bytes.byte_index_from_settings_base_address = 70
        ' a 16-byte run at offset 70 ends at 70 + 16 = 86, which is exactly where the light
        ' curtain module firmware block begins.
        light_curtain_settings_processed.Firmware_details_COMS_module_16bytes.data_type = data_type.Data_block
        ' 70 / 2 = 35. Sixteen bytes are eight registers, so the block runs from register 35 to 35
        ' + 8 - 1 = 42.
        light_curtain_settings_processed.Firmware_details_COMS_module_16bytes.MODBUS_address = 35
        light_curtain_settings_processed.Firmware_details_COMS_module_16bytes.Modbus_number_of_bytes = 16
        light_curtain_settings_array_data(Node_counter).address = light_curtain_settings_processed.Firmware_details_COMS_module_16bytes.byte_index_from_settings_base_address
        light_curtain_settings_array_data(Node_counter).number_of_bytes = CByte(light_curtain_settings_processed.Firmware_details_COMS_module_16bytes.data_type)
        ' the change code for this block has the same name as the field, as do the light curtain
        ' firmware block, general_settings, Minimum_Coherent_area_size and the hash id.
        light_curtain_settings_array_data(Node_counter).update_case_number = util_bit_setting_description.Firmware_details_COMS_module_16bytes
        light_curtain_settings_array_data(Node_counter).fromFirmwareVersionNumber = 100
        ' Node_counter becomes 6 for the second firmware block.
        Node_counter += 1

        ' an upper bound of 16 gives 17 elements, indices 0 to 16. The ReDim also clears anything
        ' held from an earlier call.
        ReDim light_curtain_Firmware_details_COMS_module_16bytes(16)

        ' this block starts right after the COMS block, at offsets 86 to 101, covering registers
        ' 43 to 50. The next setting starts at offset 102, register 51.
        light_curtain_settings_processed.Firmware_details_Light_curtain_module_16bytes.byte_index_from_settings_base_address = 86
        ' the light curtain module firmware block is the second of the two adjacent 16-byte
        ' firmware blocks. It sits in slot 6, next to the COMS block in the array as well as in
        ' device memory.
        light_curtain_settings_processed.Firmware_details_Light_curtain_module_16bytes.data_type = data_type.Data_block
        light_curtain_settings_processed.Firmware_details_Light_curtain_module_16bytes.MODBUS_address = 43
        ' sixteen bytes from offset 86 end at offset 101. That last byte is the low half of
        ' register 50, so no byte-sized setting can sit in register 50.
        light_curtain_settings_processed.Firmware_details_Light_curtain_module_16bytes.Modbus_number_of_bytes = 16
        light_curtain_settings_array_data(Node_counter).address = light_curtain_settings_processed.Firmware_details_Light_curtain_module_16bytes.byte_index_from_settings_base_address
        light_curtain_settings_array_data(Node_counter).number_of_bytes = CByte(light_curtain_settings_processed.Firmware_details_Light_curtain_module_16bytes.data_type)
        light_curtain_settings_array_data(Node_counter).update_case_number = util_bit_setting_description.Firmware_details_Light_curtain_module_16bytes
        ' firmware blocks are tagged 100. The firmware-110 tag starts only at offset 102, the
        ' first byte after this block.
        light_curtain_settings_array_data(Node_counter).fromFirmwareVersionNumber = 100
        ' Node_counter becomes 7, so the gain settings at offset 8 take slots 7 and 8.
        Node_counter += 1


        ' same sizing as the COMS block, 17 elements with indices 0 to 16, cleared on each call.
        ReDim light_curtain_Firmware_details_Light_curtain_module_16bytes(16)

        ' array order is not byte order. This entry at offset 8 is stored after the firmware
        ' blocks at offsets 70 and 86, and entries at 102 to 137 come before those at 40 to 69. An
        ' entry's index says nothing about its place in device memory. Offsets 8 and 9 share
        ' register 4, manual gain in the high byte and auto gain in the low byte.
        light_curtain_settings_processed.Gain_setting_manual_level.byte_index_from_settings_base_address = 8
        light_curtain_settings_processed.Gain_setting_manual_level.data_type = data_type.byte_
        ' 8 / 2 = 4, so manual gain sits in register 4.
        light_curtain_settings_processed.Gain_setting_manual_level.MODBUS_address = 4
        ' a byte count of 1 keeps this an 8-bit value even though register 4 is 16 bits wide. The
        ' other half belongs to the auto gain level.
        light_curtain_settings_processed.Gain_setting_manual_level.Modbus_number_of_bytes = 1
        light_curtain_settings_processed.Gain_setting_manual_level.modbus_register_position = byte_pos.high_byte
        light_curtain_settings_array_data(Node_counter).address = light_curtain_settings_processed.Gain_setting_manual_level.byte_index_from_settings_base_address
        light_curtain_settings_array_data(Node_counter).number_of_bytes = CByte(light_curtain_settings_processed.Gain_setting_manual_level.data_type)
        ' change codes are picked per entry, not derived from the field name. Manual gain uses
        ' Manual_gain_level_changed, and auto gain below uses Automatic_gain_level_changed.
        light_curtain_settings_array_data(Node_counter).update_case_number = util_bit_setting_description.Manual_gain_level_changed
        ' gain settings are tagged 100, like the rest of the early layout.
        light_curtain_settings_array_data(Node_counter).fromFirmwareVersionNumber = 100
        ' Node_counter becomes 8 for the auto gain level.
        Node_counter += 1

        ' offset 9 is the odd byte of register 4, since 9 \ 2 = 4. It closes the byte-sized
        ' entries before the run of UINT16 values that starts at offset 10.
        light_curtain_settings_processed.Gain_setting_8_Bits_Auto_gain_level.byte_index_from_settings_base_address = 9
        light_curtain_settings_processed.Gain_setting_8_Bits_Auto_gain_level.data_type = data_type.byte_
        light_curtain_settings_processed.Gain_setting_8_Bits_Auto_gain_level.MODBUS_address = 4
        light_curtain_settings_processed.Gain_setting_8_Bits_Auto_gain_level.Modbus_number_of_bytes = 1
        light_curtain_settings_processed.Gain_setting_8_Bits_Auto_gain_level.modbus_register_position = byte_pos.low_byte
        light_curtain_settings_array_data(Node_counter).address = light_curtain_settings_processed.Gain_setting_8_Bits_Auto_gain_level.byte_index_from_settings_base_address
        light_curtain_settings_array_data(Node_counter).number_of_bytes = CByte(light_curtain_settings_processed.Gain_setting_8_Bits_Auto_gain_level.data_type)
        light_curtain_settings_array_data(Node_counter).update_case_number = util_bit_setting_description.Automatic_gain_level_changed
        light_curtain_settings_array_data(Node_counter).fromFirmwareVersionNumber = 100
        ' Node_counter becomes 9, the first of fifteen consecutive UINT16 slots, 9 to 23.
        Node_counter += 1

        ' offset 10 starts a run of fifteen UINT16 settings at offsets 10, 12, up to 38. Halving
        ' each offset gives registers 5 to 19, one setting per register with no gaps.
        light_curtain_settings_processed.Set_value_to_force_PWM_output_1.byte_index_from_settings_base_address = 10
        ' UINT16 settings fill one whole register, two bytes, so they set no
        ' modbus_register_position.
        light_curtain_settings_processed.Set_value_to_force_PWM_output_1.data_type = data_type.UINT16
        ' 10 / 2 = 5.
        light_curtain_settings_processed.Set_value_to_force_PWM_output_1.MODBUS_address = 5
        light_curtain_settings_processed.Set_value_to_force_PWM_output_1.Modbus_number_of_bytes = 2
        light_curtain_settings_array_data(Node_counter).address = light_curtain_settings_processed.Set_value_to_force_PWM_output_1.byte_index_from_settings_base_address
        light_curtain_settings_array_data(Node_counter).number_of_bytes = CByte(light_curtain_settings_processed.Set_value_to_force_PWM_output_1.data_type)
        ' the four forced PWM outputs map one to one onto the Output_1 to Output_4 change codes.
        ' When copying a block, keep the number in the code in step with the number in the field
        ' name.
        light_curtain_settings_array_data(Node_counter).update_case_number = util_bit_setting_description.Output_1_PWM_output_forced_to_a_set_value
        light_curtain_settings_array_data(Node_counter).fromFirmwareVersionNumber = 100
        Node_counter += 1

        ' offset 12, register 6. The output number rises by one for each two-byte step.
        light_curtain_settings_processed.Set_value_to_force_PWM_output_2.byte_index_from_settings_base_address = 12
        light_curtain_settings_processed.Set_value_to_force_PWM_output_2.data_type = data_type.UINT16
        light_curtain_settings_processed.Set_value_to_force_PWM_output_2.MODBUS_address = 6
        light_curtain_settings_processed.Set_value_to_force_PWM_output_2.Modbus_number_of_bytes = 2
        light_curtain_settings_array_data(Node_counter).address = light_curtain_settings_processed.Set_value_to_force_PWM_output_2.byte_index_from_settings_base_address
        light_curtain_settings_array_data(Node_counter).number_of_bytes = CByte(light_curtain_settings_processed.Set_value_to_force_PWM_output_2.data_type)
        light_curtain_settings_array_data(Node_counter).update_case_number = util_bit_setting_description.Output_2_PWM_output_forced_to_a_set_value
        light_curtain_settings_array_data(Node_counter).fromFirmwareVersionNumber = 100
        Node_counter += 1

        ' offset 14, register 7.
        light_curtain_settings_processed.Set_value_to_force_PWM_output_3.byte_index_from_settings_base_address = 14
        light_curtain_settings_processed.Set_value_to_force_PWM_output_3.data_type = data_type.UINT16
        light_curtain_settings_processed.Set_value_to_force_PWM_output_3.MODBUS_address = 7
        light_curtain_settings_processed.Set_value_to_force_PWM_output_3.Modbus_number_of_bytes = 2
        light_curtain_settings_array_data(Node_counter).address = light_curtain_settings_processed.Set_value_to_force_PWM_output_3.byte_index_from_settings_base_address
        light_curtain_settings_array_data(Node_counter).number_of_bytes = CByte(light_curtain_settings_processed.Set_value_to_force_PWM_output_3.data_type)
        light_curtain_settings_array_data(Node_counter).update_case_number = util_bit_setting_description.Output_3_PWM_output_forced_to_a_set_value
        light_curtain_settings_array_data(Node_counter).fromFirmwareVersionNumber = 100
        Node_counter += 1

        ' offset 16, register 8, the last of the four forced PWM values.
        light_curtain_settings_processed.Set_value_to_force_PWM_output_4.byte_index_from_settings_base_address = 16
        light_curtain_settings_processed.Set_value_to_force_PWM_output_4.data_type = data_type.UINT16
        light_curtain_settings_processed.Set_value_to_force_PWM_output_4.MODBUS_address = 8
        light_curtain_settings_processed.Set_value_to_force_PWM_output_4.Modbus_number_of_bytes = 2
        light_curtain_settings_array_data(Node_counter).address = light_curtain_settings_processed.Set_value_to_force_PWM_output_4.byte_index_from_settings_base_address
        light_curtain_settings_array_data(Node_counter).number_of_bytes = CByte(light_curtain_settings_processed.Set_value_to_force_PWM_output_4.data_type)
        light_curtain_settings_array_data(Node_counter).update_case_number = util_bit_setting_description.Output_4_PWM_output_forced_to_a_set_value
        light_curtain_settings_array_data(Node_counter).fromFirmwareVersionNumber = 100
        Node_counter += 1

        ' offset 18, register 9. A single forced analogue value follows the four PWM values.
        light_curtain_settings_processed.Set_value_to_force_analogue_output_to.byte_index_from_settings_base_address = 18
        light_curtain_settings_processed.Set_value_to_force_analogue_output_to.data_type = data_type.UINT16
        light_curtain_settings_processed.Set_value_to_force_analogue_output_to.MODBUS_address = 9
        light_curtain_settings_processed.Set_value_to_force_analogue_output_to.Modbus_number_of_bytes = 2
        light_curtain_settings_array_data(Node_counter).address = light_curtain_settings_processed.Set_value_to_force_analogue_output_to.byte_index_from_settings_base_address
        light_curtain_settings_array_data(Node_counter).number_of_bytes = CByte(light_curtain_settings_processed.Set_value_to_force_analogue_output_to.data_type)
        ' the field name Set_value_to_force_analogue_output_to and the code
        ' Analogue_output_forced_value differ, so the pairing exists only on this line.
        light_curtain_settings_array_data(Node_counter).update_case_number = util_bit_setting_description.Analogue_output_forced_value
        light_curtain_settings_array_data(Node_counter).fromFirmwareVersionNumber = 100
        Node_counter += 1

        ' offset 20, register 10. The input pin mode is held as a full 16-bit register, not a
        ' byte.
        light_curtain_settings_processed.Input_Pin_mode_select.byte_index_from_settings_base_address = 20
        light_curtain_settings_processed.Input_Pin_mode_select.data_type = data_type.UINT16
        light_curtain_settings_processed.Input_Pin_mode_select.MODBUS_address = 10
        light_curtain_settings_processed.Input_Pin_mode_select.Modbus_number_of_bytes = 2
        light_curtain_settings_array_data(Node_counter).address = light_curtain_settings_processed.Input_Pin_mode_select.byte_index_from_settings_base_address
        light_curtain_settings_array_data(Node_counter).number_of_bytes = CByte(light_curtain_settings_processed.Input_Pin_mode_select.data_type)
        light_curtain_settings_array_data(Node_counter).update_case_number = util_bit_setting_description.Input_pin_mode
        light_curtain_settings_array_data(Node_counter).fromFirmwareVersionNumber = 100
        Node_counter += 1

        ' offset 22, register 11.
        light_curtain_settings_processed.Analogue_op_mode.byte_index_from_settings_base_address = 22
        light_curtain_settings_processed.Analogue_op_mode.data_type = data_type.UINT16
        light_curtain_settings_processed.Analogue_op_mode.MODBUS_address = 11
        light_curtain_settings_processed.Analogue_op_mode.Modbus_number_of_bytes = 2
        light_curtain_settings_array_data(Node_counter).address = light_curtain_settings_processed.Analogue_op_mode.byte_index_from_settings_base_address
        light_curtain_settings_array_data(Node_counter).number_of_bytes = CByte(light_curtain_settings_processed.Analogue_op_mode.data_type)
        ' the code carries a _value_16_bit suffix although the field is named Analogue_op_mode.
        ' The pairing is set here entry by entry.
        light_curtain_settings_array_data(Node_counter).update_case_number = util_bit_setting_description.Analogue_output_mode_value_16_bit
        light_curtain_settings_array_data(Node_counter).fromFirmwareVersionNumber = 100
        Node_counter += 1

        ' modes for channels 1 to 4 sit at consecutive registers 12 to 15, offsets 24 to 30 in
        ' steps of two.
        light_curtain_settings_processed.Channel_1_mode.byte_index_from_settings_base_address = 24
        light_curtain_settings_processed.Channel_1_mode.data_type = data_type.UINT16
        light_curtain_settings_processed.Channel_1_mode.MODBUS_address = 12
        light_curtain_settings_processed.Channel_1_mode.Modbus_number_of_bytes = 2
        light_curtain_settings_array_data(Node_counter).address = light_curtain_settings_processed.Channel_1_mode.byte_index_from_settings_base_address
        light_curtain_settings_array_data(Node_counter).number_of_bytes = CByte(light_curtain_settings_processed.Channel_1_mode.data_type)
        ' each Channel_N_mode field pairs with a Digital_op_ch_N_Mode code, not with a code named
        ' after the field.
        light_curtain_settings_array_data(Node_counter).update_case_number = util_bit_setting_description.Digital_op_ch_1_Mode
        light_curtain_settings_array_data(Node_counter).fromFirmwareVersionNumber = 100
        Node_counter += 1

        ' offset 26, register 13.
        light_curtain_settings_processed.Channel_2_mode.byte_index_from_settings_base_address = 26
        light_curtain_settings_processed.Channel_2_mode.data_type = data_type.UINT16
        light_curtain_settings_processed.Channel_2_mode.MODBUS_address = 13
        light_curtain_settings_processed.Channel_2_mode.Modbus_number_of_bytes = 2
        light_curtain_settings_array_data(Node_counter).address = light_curtain_settings_processed.Channel_2_mode.byte_index_from_settings_base_address
        light_curtain_settings_array_data(Node_counter).number_of_bytes = CByte(light_curtain_settings_processed.Channel_2_mode.data_type)
        light_curtain_settings_array_data(Node_counter).update_case_number = util_bit_setting_description.Digital_op_ch_2_Mode
        light_curtain_settings_array_data(Node_counter).fromFirmwareVersionNumber = 100
        Node_counter += 1

        ' offset 28, register 14.
        light_curtain_settings_processed.Channel_3_mode.byte_index_from_settings_base_address = 28
        light_curtain_settings_processed.Channel_3_mode.data_type = data_type.UINT16
        light_curtain_settings_processed.Channel_3_mode.MODBUS_address = 14
        light_curtain_settings_processed.Channel_3_mode.Modbus_number_of_bytes = 2
        light_curtain_settings_array_data(Node_counter).address = light_curtain_settings_processed.Channel_3_mode.byte_index_from_settings_base_address
        light_curtain_settings_array_data(Node_counter).number_of_bytes = CByte(light_curtain_settings_processed.Channel_3_mode.data_type)
        light_curtain_settings_array_data(Node_counter).update_case_number = util_bit_setting_description.Digital_op_ch_3_Mode
        light_curtain_settings_array_data(Node_counter).fromFirmwareVersionNumber = 100
        Node_counter += 1

        ' offset 30, register 15, the last channel mode.
        light_curtain_settings_processed.Channel_4_mode.byte_index_from_settings_base_address = 30
        light_curtain_settings_processed.Channel_4_mode.data_type = data_type.UINT16
        light_curtain_settings_processed.Channel_4_mode.MODBUS_address = 15
        light_curtain_settings_processed.Channel_4_mode.Modbus_number_of_bytes = 2
        light_curtain_settings_array_data(Node_counter).address = light_curtain_settings_processed.Channel_4_mode.byte_index_from_settings_base_address
        light_curtain_settings_array_data(Node_counter).number_of_bytes = CByte(light_curtain_settings_processed.Channel_4_mode.data_type)
        light_curtain_settings_array_data(Node_counter).update_case_number = util_bit_setting_description.Digital_op_ch_4_Mode
        light_curtain_settings_array_data(Node_counter).fromFirmwareVersionNumber = 100
        Node_counter += 1

        ' single alarm levels for channels 1 to 4 follow at registers 16 to 19, offsets 32 to 38.
        ' Each Channel_N_alarm_level pairs with the Digital_op_ch_N_mode_value_16_bit code.
        light_curtain_settings_processed.Channel_1_alarm_level.byte_index_from_settings_base_address = 32
        light_curtain_settings_processed.Channel_1_alarm_level.data_type = data_type.UINT16
        light_curtain_settings_processed.Channel_1_alarm_level.MODBUS_address = 16
        light_curtain_settings_processed.Channel_1_alarm_level.Modbus_number_of_bytes = 2
        light_curtain_settings_array_data(Node_counter).address = light_curtain_settings_processed.Channel_1_alarm_level.byte_index_from_settings_base_address
        light_curtain_settings_array_data(Node_counter).number_of_bytes = CByte(light_curtain_settings_processed.Channel_1_alarm_level.data_type)
        light_curtain_settings_array_data(Node_counter).update_case_number = util_bit_setting_description.Digital_op_ch_1_mode_value_16_bit
        light_curtain_settings_array_data(Node_counter).fromFirmwareVersionNumber = 100
        Node_counter += 1

        ' offset 34, register 17.
        light_curtain_settings_processed.Channel_2_alarm_level.byte_index_from_settings_base_address = 34
        light_curtain_settings_processed.Channel_2_alarm_level.data_type = data_type.UINT16
        light_curtain_settings_processed.Channel_2_alarm_level.MODBUS_address = 17
        light_curtain_settings_processed.Channel_2_alarm_level.Modbus_number_of_bytes = 2
        light_curtain_settings_array_data(Node_counter).address = light_curtain_settings_processed.Channel_2_alarm_level.byte_index_from_settings_base_address
        light_curtain_settings_array_data(Node_counter).number_of_bytes = CByte(light_curtain_settings_processed.Channel_2_alarm_level.data_type)
        light_curtain_settings_array_data(Node_counter).update_case_number = util_bit_setting_description.Digital_op_ch_2_mode_value_16_bit
        light_curtain_settings_array_data(Node_counter).fromFirmwareVersionNumber = 100
        Node_counter += 1

        ' offset 36, register 18.
        light_curtain_settings_processed.Channel_3_alarm_level.byte_index_from_settings_base_address = 36
        light_curtain_settings_processed.Channel_3_alarm_level.data_type = data_type.UINT16
        light_curtain_settings_processed.Channel_3_alarm_level.MODBUS_address = 18
        light_curtain_settings_processed.Channel_3_alarm_level.Modbus_number_of_bytes = 2
        light_curtain_settings_array_data(Node_counter).address = light_curtain_settings_processed.Channel_3_alarm_level.byte_index_from_settings_base_address
        light_curtain_settings_array_data(Node_counter).number_of_bytes = CByte(light_curtain_settings_processed.Channel_3_alarm_level.data_type)
        light_curtain_settings_array_data(Node_counter).update_case_number = util_bit_setting_description.Digital_op_ch_3_mode_value_16_bit
        light_curtain_settings_array_data(Node_counter).fromFirmwareVersionNumber = 100
        Node_counter += 1

        ' offset 38, register 19. The UINT16 run ends at 38 + 2 = 40, where the hysteresis byte
        ' starts. Offsets 40 and 41 are entered much later, in slots 46 and 47.
        light_curtain_settings_processed.Channel_4_alarm_level.byte_index_from_settings_base_address = 38
        light_curtain_settings_processed.Channel_4_alarm_level.data_type = data_type.UINT16
        light_curtain_settings_processed.Channel_4_alarm_level.MODBUS_address = 19
        light_curtain_settings_processed.Channel_4_alarm_level.Modbus_number_of_bytes = 2
        light_curtain_settings_array_data(Node_counter).address = light_curtain_settings_processed.Channel_4_alarm_level.byte_index_from_settings_base_address
        light_curtain_settings_array_data(Node_counter).number_of_bytes = CByte(light_curtain_settings_processed.Channel_4_alarm_level.data_type)
        light_curtain_settings_array_data(Node_counter).update_case_number = util_bit_setting_description.Digital_op_ch_4_mode_value_16_bit
        light_curtain_settings_array_data(Node_counter).fromFirmwareVersionNumber = 100
        ' Node_counter is now 24. The firmware-110 block takes slots 24 to 45 while its offsets
        ' run from 102 to 137.
        Node_counter += 1

        ' from here to offset 137 every entry is tagged with minimum firmware 110 instead of 100.
        ' This covers registers 51 to 68. The four analogue control values sit at offsets 102 to
        ' 109, registers 51 to 54.
        light_curtain_settings_processed.Analogue_control_low_speed_low.byte_index_from_settings_base_address = 102
        light_curtain_settings_processed.Analogue_control_low_speed_low.data_type = data_type.UINT16
        light_curtain_settings_processed.Analogue_control_low_speed_low.MODBUS_address = 51
        light_curtain_settings_processed.Analogue_control_low_speed_low.Modbus_number_of_bytes = 2
        light_curtain_settings_array_data(Node_counter).address = light_curtain_settings_processed.Analogue_control_low_speed_low.byte_index_from_settings_base_address
        light_curtain_settings_array_data(Node_counter).number_of_bytes = CByte(light_curtain_settings_processed.Analogue_control_low_speed_low.data_type)
        light_curtain_settings_array_data(Node_counter).update_case_number = util_bit_setting_description.Analogue_output_control_low_speed_low
        ' 110 marks this as a later setting than the entries tagged 100. All 22 entries from here
        ' through the moving average time constant carry 110.
        light_curtain_settings_array_data(Node_counter).fromFirmwareVersionNumber = 110
        Node_counter += 1

        ' offset 104, register 52. Low speed low and low speed high form a consecutive pair.
        light_curtain_settings_processed.Analogue_control_low_speed_high.byte_index_from_settings_base_address = 104
        light_curtain_settings_processed.Analogue_control_low_speed_high.data_type = data_type.UINT16
        light_curtain_settings_processed.Analogue_control_low_speed_high.MODBUS_address = 52
        light_curtain_settings_processed.Analogue_control_low_speed_high.Modbus_number_of_bytes = 2
        light_curtain_settings_array_data(Node_counter).address = light_curtain_settings_processed.Analogue_control_low_speed_high.byte_index_from_settings_base_address
        light_curtain_settings_array_data(Node_counter).number_of_bytes = CByte(light_curtain_settings_processed.Analogue_control_low_speed_high.data_type)
        light_curtain_settings_array_data(Node_counter).update_case_number = util_bit_setting_description.Analogue_output_control_low_speed_high
        light_curtain_settings_array_data(Node_counter).fromFirmwareVersionNumber = 110
        Node_counter += 1

        ' offset 106, register 53, begins the high speed pair.
        light_curtain_settings_processed.Analogue_control_high_speed_low.byte_index_from_settings_base_address = 106
        light_curtain_settings_processed.Analogue_control_high_speed_low.data_type = data_type.UINT16
        light_curtain_settings_processed.Analogue_control_high_speed_low.MODBUS_address = 53
        light_curtain_settings_processed.Analogue_control_high_speed_low.Modbus_number_of_bytes = 2
        light_curtain_settings_array_data(Node_counter).address = light_curtain_settings_processed.Analogue_control_high_speed_low.byte_index_from_settings_base_address
        light_curtain_settings_array_data(Node_counter).number_of_bytes = CByte(light_curtain_settings_processed.Analogue_control_high_speed_low.data_type)
        light_curtain_settings_array_data(Node_counter).update_case_number = util_bit_setting_description.Analogue_output_control_high_speed_low
        light_curtain_settings_array_data(Node_counter).fromFirmwareVersionNumber = 110
        Node_counter += 1

        ' offset 108, register 54. 108 + 2 = 110 is where the two-level alarm values begin.
        light_curtain_settings_processed.Analogue_control_high_speed_high.byte_index_from_settings_base_address = 108
        light_curtain_settings_processed.Analogue_control_high_speed_high.data_type = data_type.UINT16
        light_curtain_settings_processed.Analogue_control_high_speed_high.MODBUS_address = 54
        light_curtain_settings_processed.Analogue_control_high_speed_high.Modbus_number_of_bytes = 2
        light_curtain_settings_array_data(Node_counter).address = light_curtain_settings_processed.Analogue_control_high_speed_high.byte_index_from_settings_base_address
        light_curtain_settings_array_data(Node_counter).number_of_bytes = CByte(light_curtain_settings_processed.Analogue_control_high_speed_high.data_type)
        light_curtain_settings_array_data(Node_counter).update_case_number = util_bit_setting_description.Analogue_output_control_high_speed_high
        light_curtain_settings_array_data(Node_counter).fromFirmwareVersionNumber = 110
        ' Node_counter becomes 28, the first of eight alarm level slots, 28 to 35.
        Node_counter += 1

        ' two alarm levels per channel follow at offsets 110 to 125, registers 55 to 62, in
        ' channel order: level1 then level2 for channel 1, then channel 2, and so on. Each one
        ' carries its own change code.
        light_curtain_settings_processed.Channel_1_alarm_level1.byte_index_from_settings_base_address = 110
        light_curtain_settings_processed.Channel_1_alarm_level1.data_type = data_type.UINT16
        light_curtain_settings_processed.Channel_1_alarm_level1.MODBUS_address = 55
        light_curtain_settings_processed.Channel_1_alarm_level1.Modbus_number_of_bytes = 2
        light_curtain_settings_array_data(Node_counter).address = light_curtain_settings_processed.Channel_1_alarm_level1.byte_index_from_settings_base_address
        light_curtain_settings_array_data(Node_counter).number_of_bytes = CByte(light_curtain_settings_processed.Channel_1_alarm_level1.data_type)
        ' level1 pairs with a value1 code and level2 with a value2 code. These are separate from
        ' the single-level Digital_op_ch_1_mode_value_16_bit code used for Channel_1_alarm_level
        ' at offset 32.
        light_curtain_settings_array_data(Node_counter).update_case_number = util_bit_setting_description.Digital_op_ch_1_mode_value1_16_bit
        light_curtain_settings_array_data(Node_counter).fromFirmwareVersionNumber = 110
        Node_counter += 1

        ' offset 112, register 56.
        light_curtain_settings_processed.Channel_1_alarm_level2.byte_index_from_settings_base_address = 112
        light_curtain_settings_processed.Channel_1_alarm_level2.data_type = data_type.UINT16
        light_curtain_settings_processed.Channel_1_alarm_level2.MODBUS_address = 56
        light_curtain_settings_processed.Channel_1_alarm_level2.Modbus_number_of_bytes = 2
        light_curtain_settings_array_data(Node_counter).address = light_curtain_settings_processed.Channel_1_alarm_level2.byte_index_from_settings_base_address
        light_curtain_settings_array_data(Node_counter).number_of_bytes = CByte(light_curtain_settings_processed.Channel_1_alarm_level2.data_type)
        light_curtain_settings_array_data(Node_counter).update_case_number = util_bit_setting_description.Digital_op_ch_1_mode_value2_16_bit
        light_curtain_settings_array_data(Node_counter).fromFirmwareVersionNumber = 110
        Node_counter += 1

        ' offset 114, register 57, the first level for channel 2.
        light_curtain_settings_processed.Channel_2_alarm_level1.byte_index_from_settings_base_address = 114
        light_curtain_settings_processed.Channel_2_alarm_level1.data_type = data_type.UINT16
        light_curtain_settings_processed.Channel_2_alarm_level1.MODBUS_address = 57
        light_curtain_settings_processed.Channel_2_alarm_level1.Modbus_number_of_bytes = 2
        light_curtain_settings_array_data(Node_counter).address = light_curtain_settings_processed.Channel_2_alarm_level1.byte_index_from_settings_base_address
        light_curtain_settings_array_data(Node_counter).number_of_bytes = CByte(light_curtain_settings_processed.Channel_2_alarm_level1.data_type)
        light_curtain_settings_array_data(Node_counter).update_case_number = util_bit_setting_description.Digital_op_ch_2_mode_value1_16_bit
        light_curtain_settings_array_data(Node_counter).fromFirmwareVersionNumber = 110
        Node_counter += 1

        ' offset 116, register 58.
        light_curtain_settings_processed.Channel_2_alarm_level2.byte_index_from_settings_base_address = 116
        light_curtain_settings_processed.Channel_2_alarm_level2.data_type = data_type.UINT16
        light_curtain_settings_processed.Channel_2_alarm_level2.MODBUS_address = 58
        light_curtain_settings_processed.Channel_2_alarm_level2.Modbus_number_of_bytes = 2
        light_curtain_settings_array_data(Node_counter).address = light_curtain_settings_processed.Channel_2_alarm_level2.byte_index_from_settings_base_address
        light_curtain_settings_array_data(Node_counter).number_of_bytes = CByte(light_curtain_settings_processed.Channel_2_alarm_level2.data_type)
        light_curtain_settings_array_data(Node_counter).update_case_number = util_bit_setting_description.Digital_op_ch_2_mode_value2_16_bit
        light_curtain_settings_array_data(Node_counter).fromFirmwareVersionNumber = 110
        Node_counter += 1

        ' offset 118, register 59.
        light_curtain_settings_processed.Channel_3_alarm_level1.byte_index_from_settings_base_address = 118
        light_curtain_settings_processed.Channel_3_alarm_level1.data_type = data_type.UINT16
        light_curtain_settings_processed.Channel_3_alarm_level1.MODBUS_address = 59
        light_curtain_settings_processed.Channel_3_alarm_level1.Modbus_number_of_bytes = 2
        light_curtain_settings_array_data(Node_counter).address = light_curtain_settings_processed.Channel_3_alarm_level1.byte_index_from_settings_base_address
        light_curtain_settings_array_data(Node_counter).number_of_bytes = CByte(light_curtain_settings_processed.Channel_3_alarm_level1.data_type)
        light_curtain_settings_array_data(Node_counter).update_case_number = util_bit_setting_description.Digital_op_ch_3_mode_value1_16_bit
        light_curtain_settings_array_data(Node_counter).fromFirmwareVersionNumber = 110
        Node_counter += 1

        ' offset 120, register 60.
        light_curtain_settings_processed.Channel_3_alarm_level2.byte_index_from_settings_base_address = 120
        light_curtain_settings_processed.Channel_3_alarm_level2.data_type = data_type.UINT16
        light_curtain_settings_processed.Channel_3_alarm_level2.MODBUS_address = 60
        light_curtain_settings_processed.Channel_3_alarm_level2.Modbus_number_of_bytes = 2
        light_curtain_settings_array_data(Node_counter).address = light_curtain_settings_processed.Channel_3_alarm_level2.byte_index_from_settings_base_address
        light_curtain_settings_array_data(Node_counter).number_of_bytes = CByte(light_curtain_settings_processed.Channel_3_alarm_level2.data_type)
        light_curtain_settings_array_data(Node_counter).update_case_number = util_bit_setting_description.Digital_op_ch_3_mode_value2_16_bit
        light_curtain_settings_array_data(Node_counter).fromFirmwareVersionNumber = 110
        Node_counter += 1

        ' offset 122, register 61.
        light_curtain_settings_processed.Channel_4_alarm_level1.byte_index_from_settings_base_address = 122
        light_curtain_settings_processed.Channel_4_alarm_level1.data_type = data_type.UINT16
        light_curtain_settings_processed.Channel_4_alarm_level1.MODBUS_address = 61
        light_curtain_settings_processed.Channel_4_alarm_level1.Modbus_number_of_bytes = 2
        light_curtain_settings_array_data(Node_counter).address = light_curtain_settings_processed.Channel_4_alarm_level1.byte_index_from_settings_base_address
        light_curtain_settings_array_data(Node_counter).number_of_bytes = CByte(light_curtain_settings_processed.Channel_4_alarm_level1.data_type)
        light_curtain_settings_array_data(Node_counter).update_case_number = util_bit_setting_description.Digital_op_ch_4_mode_value1_16_bit
        light_curtain_settings_array_data(Node_counter).fromFirmwareVersionNumber = 110
        Node_counter += 1

        ' offset 124, register 62. 124 + 2 = 126 is where the first delay byte lies.
        light_curtain_settings_processed.Channel_4_alarm_level2.byte_index_from_settings_base_address = 124
        light_curtain_settings_processed.Channel_4_alarm_level2.data_type = data_type.UINT16
        light_curtain_settings_processed.Channel_4_alarm_level2.MODBUS_address = 62
        light_curtain_settings_processed.Channel_4_alarm_level2.Modbus_number_of_bytes = 2
        light_curtain_settings_array_data(Node_counter).address = light_curtain_settings_processed.Channel_4_alarm_level2.byte_index_from_settings_base_address
        light_curtain_settings_array_data(Node_counter).number_of_bytes = CByte(light_curtain_settings_processed.Channel_4_alarm_level2.data_type)
        light_curtain_settings_array_data(Node_counter).update_case_number = util_bit_setting_description.Digital_op_ch_4_mode_value2_16_bit
        light_curtain_settings_array_data(Node_counter).fromFirmwareVersionNumber = 110
        ' Node_counter becomes 36. The next eight slots, 36 to 43, hold the single-byte delays.
        Node_counter += 1

        ' Channel delays pair up in one register, the off delay at offset 126 and the on delay at
        ' 127, both in register 63. Here the even offset is tagged low_byte and the odd offset
        ' high_byte. That is the reverse of the pairs at offsets 2/3, 4/5, 8/9 and 40/41. Check
        ' modbus_register_position when copying a pair from elsewhere.
        light_curtain_settings_processed.Channel_1_off_delay.byte_index_from_settings_base_address = 126
        ' each delay is one byte, so every channel needs two entries, off then on, to describe its
        ' one register.
        light_curtain_settings_processed.Channel_1_off_delay.data_type = data_type.byte_
        ' 126 / 2 = 63.
        light_curtain_settings_processed.Channel_1_off_delay.MODBUS_address = 63
        light_curtain_settings_processed.Channel_1_off_delay.Modbus_number_of_bytes = 1
        light_curtain_settings_processed.Channel_1_off_delay.modbus_register_position = byte_pos.low_byte
        light_curtain_settings_array_data(Node_counter).address = light_curtain_settings_processed.Channel_1_off_delay.byte_index_from_settings_base_address
        light_curtain_settings_array_data(Node_counter).number_of_bytes = CByte(light_curtain_settings_processed.Channel_1_off_delay.data_type)
        ' the off delay uses the _off_delay_8_bit code and the on delay below uses
        ' _on_delay_8_bit, so each half of the register reports its own change.
        light_curtain_settings_array_data(Node_counter).update_case_number = util_bit_setting_description.Digital_op_ch_1_off_delay_8_bit
        light_curtain_settings_array_data(Node_counter).fromFirmwareVersionNumber = 110
        Node_counter += 1

        light_curtain_settings_processed.Channel_1_on_delay.byte_index_from_settings_base_address = 127
        light_curtain_settings_processed.Channel_1_on_delay.data_type = data_type.byte_
        light_curtain_settings_processed.Channel_1_on_delay.MODBUS_address = 63
        light_curtain_settings_processed.Channel_1_on_delay.Modbus_number_of_bytes = 1
        ' high_byte here is opposite to Channel_1_off_delay's low_byte, so each half of register
        ' 63 is claimed once.
        light_curtain_settings_processed.Channel_1_on_delay.modbus_register_position = byte_pos.high_byte
        light_curtain_settings_array_data(Node_counter).address = light_curtain_settings_processed.Channel_1_on_delay.byte_index_from_settings_base_address
        light_curtain_settings_array_data(Node_counter).number_of_bytes = CByte(light_curtain_settings_processed.Channel_1_on_delay.data_type)
        light_curtain_settings_array_data(Node_counter).update_case_number = util_bit_setting_description.Digital_op_ch_1_on_delay_8_bit
        light_curtain_settings_array_data(Node_counter).fromFirmwareVersionNumber = 110
        ' Node_counter becomes 38 for the channel 2 pair.
        Node_counter += 1

        ' channel 2 delays share register 64, off delay at even offset 128 as the low byte and on
        ' delay at 129 as the high byte, the same layout as channel 1.
        light_curtain_settings_processed.Channel_2_off_delay.byte_index_from_settings_base_address = 128
        light_curtain_settings_processed.Channel_2_off_delay.data_type = data_type.byte_
        light_curtain_settings_processed.Channel_2_off_delay.MODBUS_address = 64
        light_curtain_settings_processed.Channel_2_off_delay.Modbus_number_of_bytes = 1
        light_curtain_settings_processed.Channel_2_off_delay.modbus_register_position = byte_pos.low_byte
        light_curtain_settings_array_data(Node_counter).address = light_curtain_settings_processed.Channel_2_off_delay.byte_index_from_settings_base_address
        light_curtain_settings_array_data(Node_counter).number_of_bytes = CByte(light_curtain_settings_processed.Channel_2_off_delay.data_type)
        light_curtain_settings_array_data(Node_counter).update_case_number = util_bit_setting_description.Digital_op_ch_2_off_delay_8_bit
        light_curtain_settings_array_data(Node_counter).fromFirmwareVersionNumber = 110
        Node_counter += 1

        light_curtain_settings_processed.Channel_2_on_delay.byte_index_from_settings_base_address = 129
        light_curtain_settings_processed.Channel_2_on_delay.data_type = data_type.byte_
        light_curtain_settings_processed.Channel_2_on_delay.MODBUS_address = 64
        light_curtain_settings_processed.Channel_2_on_delay.Modbus_number_of_bytes = 1
        light_curtain_settings_processed.Channel_2_on_delay.modbus_register_position = byte_pos.high_byte
        light_curtain_settings_array_data(Node_counter).address = light_curtain_settings_processed.Channel_2_on_delay.byte_index_from_settings_base_address
        light_curtain_settings_array_data(Node_counter).number_of_bytes = CByte(light_curtain_settings_processed.Channel_2_on_delay.data_type)
        light_curtain_settings_array_data(Node_counter).update_case_number = util_bit_setting_description.Digital_op_ch_2_on_delay_8_bit
        light_curtain_settings_array_data(Node_counter).fromFirmwareVersionNumber = 110
        ' Node_counter becomes 40 for the channel 3 pair.
        Node_counter += 1

        ' channel 3 delays share register 65 at offsets 130 and 131 with the same low/high split.
        light_curtain_settings_processed.Channel_3_off_delay.byte_index_from_settings_base_address = 130
        light_curtain_settings_processed.Channel_3_off_delay.data_type = data_type.byte_
        light_curtain_settings_processed.Channel_3_off_delay.MODBUS_address = 65
        light_curtain_settings_processed.Channel_3_off_delay.Modbus_number_of_bytes = 1
        light_curtain_settings_processed.Channel_3_off_delay.modbus_register_position = byte_pos.low_byte
        light_curtain_settings_array_data(Node_counter).address = light_curtain_settings_processed.Channel_3_off_delay.byte_index_from_settings_base_address
        light_curtain_settings_array_data(Node_counter).number_of_bytes = CByte(light_curtain_settings_processed.Channel_3_off_delay.data_type)
        light_curtain_settings_array_data(Node_counter).update_case_number = util_bit_setting_description.Digital_op_ch_3_off_delay_8_bit
        light_curtain_settings_array_data(Node_counter).fromFirmwareVersionNumber = 110
        Node_counter += 1

        light_curtain_settings_processed.Channel_3_on_delay.byte_index_from_settings_base_address = 131
        light_curtain_settings_processed.Channel_3_on_delay.data_type = data_type.byte_
        light_curtain_settings_processed.Channel_3_on_delay.MODBUS_address = 65
        light_curtain_settings_processed.Channel_3_on_delay.Modbus_number_of_bytes = 1
        light_curtain_settings_processed.Channel_3_on_delay.modbus_register_position = byte_pos.high_byte
        light_curtain_settings_array_data(Node_counter).address = light_curtain_settings_processed.Channel_3_on_delay.byte_index_from_settings_base_address
        light_curtain_settings_array_data(Node_counter).number_of_bytes = CByte(light_curtain_settings_processed.Channel_3_on_delay.data_type)
        light_curtain_settings_array_data(Node_counter).update_case_number = util_bit_setting_description.Digital_op_ch_3_on_delay_8_bit
        light_curtain_settings_array_data(Node_counter).fromFirmwareVersionNumber = 110
        ' Node_counter becomes 42 for the channel 4 pair.
        Node_counter += 1

        ' channel 4 delays share register 66 at offsets 132 and 133 with the same low/high split.
        light_curtain_settings_processed.Channel_4_off_delay.byte_index_from_settings_base_address = 132
        light_curtain_settings_processed.Channel_4_off_delay.data_type = data_type.byte_
        light_curtain_settings_processed.Channel_4_off_delay.MODBUS_address = 66
        light_curtain_settings_processed.Channel_4_off_delay.Modbus_number_of_bytes = 1
        light_curtain_settings_processed.Channel_4_off_delay.modbus_register_position = byte_pos.low_byte
        light_curtain_settings_array_data(Node_counter).address = light_curtain_settings_processed.Channel_4_off_delay.byte_index_from_settings_base_address
        light_curtain_settings_array_data(Node_counter).number_of_bytes = CByte(light_curtain_settings_processed.Channel_4_off_delay.data_type)
        light_curtain_settings_array_data(Node_counter).update_case_number = util_bit_setting_description.Digital_op_ch_4_off_delay_8_bit
        light_curtain_settings_array_data(Node_counter).fromFirmwareVersionNumber = 110
        Node_counter += 1

        light_curtain_settings_processed.Channel_4_on_delay.byte_index_from_settings_base_address = 133
        light_curtain_settings_processed.Channel_4_on_delay.data_type = data_type.byte_
        light_curtain_settings_processed.Channel_4_on_delay.MODBUS_address = 66
        light_curtain_settings_processed.Channel_4_on_delay.Modbus_number_of_bytes = 1
        light_curtain_settings_processed.Channel_4_on_delay.modbus_register_position = byte_pos.high_byte
        light_curtain_settings_array_data(Node_counter).address = light_curtain_settings_processed.Channel_4_on_delay.byte_index_from_settings_base_address
        light_curtain_settings_array_data(Node_counter).number_of_bytes = CByte(light_curtain_settings_processed.Channel_4_on_delay.data_type)
        light_curtain_settings_array_data(Node_counter).update_case_number = util_bit_setting_description.Digital_op_ch_4_on_delay_8_bit
        light_curtain_settings_array_data(Node_counter).fromFirmwareVersionNumber = 110
        ' slots 36 to 43 now hold the eight delay bytes, and Node_counter is 44.
        Node_counter += 1

        ' offsets 134 to 135, register 67.
        light_curtain_settings_processed.Beam_spaceing.byte_index_from_settings_base_address = 134
        light_curtain_settings_processed.Beam_spaceing.data_type = data_type.UINT16
        light_curtain_settings_processed.Beam_spaceing.MODBUS_address = 67
        light_curtain_settings_processed.Beam_spaceing.Modbus_number_of_bytes = 2
        light_curtain_settings_array_data(Node_counter).address = light_curtain_settings_processed.Beam_spaceing.byte_index_from_settings_base_address
        light_curtain_settings_array_data(Node_counter).number_of_bytes = CByte(light_curtain_settings_processed.Beam_spaceing.data_type)
        ' the code Beam_spaceing_16_bit keeps the field's spelling, so a search for either name
        ' finds both.
        light_curtain_settings_array_data(Node_counter).update_case_number = util_bit_setting_description.Beam_spaceing_16_bit
        light_curtain_settings_array_data(Node_counter).fromFirmwareVersionNumber = 110
        Node_counter += 1

        ' offsets 136 to 137, register 68. This is the highest register in the map, so a read
        ' starting at register 0 needs 69 registers, 138 bytes, to include it.
        light_curtain_settings_processed.Analogue_output_moving_average_timecontant.byte_index_from_settings_base_address = 136
        light_curtain_settings_processed.Analogue_output_moving_average_timecontant.data_type = data_type.UINT16
        light_curtain_settings_processed.Analogue_output_moving_average_timecontant.MODBUS_address = 68
        light_curtain_settings_processed.Analogue_output_moving_average_timecontant.Modbus_number_of_bytes = 2
        light_curtain_settings_array_data(Node_counter).address = light_curtain_settings_processed.Analogue_output_moving_average_timecontant.byte_index_from_settings_base_address
        light_curtain_settings_array_data(Node_counter).number_of_bytes = CByte(light_curtain_settings_processed.Analogue_output_moving_average_timecontant.data_type)
        ' the code is spelled Analogue_output_moving_average_timeconst_16_bit while the field is
        ' Analogue_output_moving_average_timecontant. Each spelling must be matched exactly where
        ' it is used.
        light_curtain_settings_array_data(Node_counter).update_case_number = util_bit_setting_description.Analogue_output_moving_average_timeconst_16_bit
        light_curtain_settings_array_data(Node_counter).fromFirmwareVersionNumber = 110
        ' Node_counter is now 46. The last six entries, slots 46 to 51, cover offsets 40 to 69,
        ' the part the first run of entries skipped.
        Node_counter += 1


        ' back to settings tagged firmware 100. Offsets 40 and 41 share register 20, hysteresis in
        ' the high byte and beam scan type in the low byte.
        light_curtain_settings_processed.hystersis_level.byte_index_from_settings_base_address = 40
        light_curtain_settings_processed.hystersis_level.data_type = data_type.byte_
        light_curtain_settings_processed.hystersis_level.MODBUS_address = 20
        light_curtain_settings_processed.hystersis_level.Modbus_number_of_bytes = 1
        light_curtain_settings_processed.hystersis_level.modbus_register_position = byte_pos.high_byte
        light_curtain_settings_array_data(Node_counter).address = light_curtain_settings_processed.hystersis_level.byte_index_from_settings_base_address
        light_curtain_settings_array_data(Node_counter).number_of_bytes = CByte(light_curtain_settings_processed.hystersis_level.data_type)
        ' the code hystersis_level_changed keeps the field's spelling.
        light_curtain_settings_array_data(Node_counter).update_case_number = util_bit_setting_description.hystersis_level_changed
        light_curtain_settings_array_data(Node_counter).fromFirmwareVersionNumber = 100
        ' Node_counter becomes 47 for beam scan type.
        Node_counter += 1

        light_curtain_settings_processed.beam_scan_type.byte_index_from_settings_base_address = 41
        light_curtain_settings_processed.beam_scan_type.data_type = data_type.byte_
        light_curtain_settings_processed.beam_scan_type.MODBUS_address = 20
        light_curtain_settings_processed.beam_scan_type.Modbus_number_of_bytes = 1
        light_curtain_settings_processed.beam_scan_type.modbus_register_position = byte_pos.low_byte
        light_curtain_settings_array_data(Node_counter).address = light_curtain_settings_processed.beam_scan_type.byte_index_from_settings_base_address
        light_curtain_settings_array_data(Node_counter).number_of_bytes = CByte(light_curtain_settings_processed.beam_scan_type.data_type)
        ' the field beam_scan_type pairs with Beam_scanning_type_changed, a different name.
        light_curtain_settings_array_data(Node_counter).update_case_number = util_bit_setting_description.Beam_scanning_type_changed
        light_curtain_settings_array_data(Node_counter).fromFirmwareVersionNumber = 100
        ' Node_counter becomes 48 for general_settings.
        Node_counter += 1

        ' eight bytes at offsets 42 to 49, spanning registers 21 to 24. The next setting starts at
        ' offset 50, register 25.
        light_curtain_settings_processed.general_settings.byte_index_from_settings_base_address = 42
        ' UINT64 appears only here in this map, making general_settings the one entry eight bytes
        ' long.
        light_curtain_settings_processed.general_settings.data_type = data_type.UINT64
        ' 42 / 2 = 21, the first of its four registers.
        light_curtain_settings_processed.general_settings.MODBUS_address = 21
        light_curtain_settings_processed.general_settings.Modbus_number_of_bytes = 8
        light_curtain_settings_array_data(Node_counter).address = light_curtain_settings_processed.general_settings.byte_index_from_settings_base_address
        light_curtain_settings_array_data(Node_counter).number_of_bytes = CByte(light_curtain_settings_processed.general_settings.data_type)
        light_curtain_settings_array_data(Node_counter).update_case_number = util_bit_setting_description.General_settings
        light_curtain_settings_array_data(Node_counter).fromFirmwareVersionNumber = 100
        ' Node_counter becomes 49 for the RS485 address.
        Node_counter += 1

        ' offsets 50 to 51, register 25.
        light_curtain_settings_processed.RS485_address.byte_index_from_settings_base_address = 50
        ' the RS485 address is a full UINT16 register, not a byte half, so it sets no
        ' modbus_register_position.
        light_curtain_settings_processed.RS485_address.data_type = data_type.UINT16
        light_curtain_settings_processed.RS485_address.MODBUS_address = 25
        light_curtain_settings_processed.RS485_address.Modbus_number_of_bytes = 2
        light_curtain_settings_array_data(Node_counter).address = light_curtain_settings_processed.RS485_address.byte_index_from_settings_base_address
        light_curtain_settings_array_data(Node_counter).number_of_bytes = CByte(light_curtain_settings_processed.RS485_address.data_type)
        ' the code carries a _setting_changed suffix that the field name lacks.
        light_curtain_settings_array_data(Node_counter).update_case_number = util_bit_setting_description.RS485_address_setting_changed
        light_curtain_settings_array_data(Node_counter).fromFirmwareVersionNumber = 100
        ' Node_counter becomes 50 for Minimum_Coherent_area_size.
        Node_counter += 1

        ' offsets 52 to 53, register 26.
        light_curtain_settings_processed.Minimum_Coherent_area_size.byte_index_from_settings_base_address = 52
        ' 52 / 2 = 26. A UINT16 fills the whole register.
        light_curtain_settings_processed.Minimum_Coherent_area_size.data_type = data_type.UINT16
        light_curtain_settings_processed.Minimum_Coherent_area_size.MODBUS_address = 26
        light_curtain_settings_processed.Minimum_Coherent_area_size.Modbus_number_of_bytes = 2
        light_curtain_settings_array_data(Node_counter).address = light_curtain_settings_processed.Minimum_Coherent_area_size.byte_index_from_settings_base_address
        light_curtain_settings_array_data(Node_counter).number_of_bytes = CByte(light_curtain_settings_processed.Minimum_Coherent_area_size.data_type)
        light_curtain_settings_array_data(Node_counter).update_case_number = util_bit_setting_description.Minimum_Coherent_area_size
        light_curtain_settings_array_data(Node_counter).fromFirmwareVersionNumber = 100
        ' Node_counter becomes 51, the last slot this method fills.
        Node_counter += 1

        ' sixteen bytes at offsets 54 to 69, registers 27 to 34, ending just before the COMS
        ' firmware block at offset 70. Offsets 54 to 101 are therefore one unbroken run of three
        ' 16-byte blocks.
        light_curtain_settings_processed.Zalbefen_hash_id.byte_index_from_settings_base_address = 54
        ' sixteen bytes from offset 54 end at 54 + 16 = 70, the start of the COMS firmware block.
        light_curtain_settings_processed.Zalbefen_hash_id.data_type = data_type.Data_block
        ' 54 / 2 = 27, and eight registers take it to 34.
        light_curtain_settings_processed.Zalbefen_hash_id.MODBUS_address = 27
        light_curtain_settings_processed.Zalbefen_hash_id.Modbus_number_of_bytes = 16
        light_curtain_settings_array_data(Node_counter).address = light_curtain_settings_processed.Zalbefen_hash_id.byte_index_from_settings_base_address
        light_curtain_settings_array_data(Node_counter).number_of_bytes = CByte(light_curtain_settings_processed.Zalbefen_hash_id.data_type)
        ' the hash id block pairs with the Zalbefen_hash_id code of the same name.
        light_curtain_settings_array_data(Node_counter).update_case_number = util_bit_setting_description.Zalbefen_hash_id
        ' Node_counter is not advanced after this last entry, so it stays at 51. A setting added
        ' below this one must increment it first, or it overwrites this slot.
        light_curtain_settings_array_data(Node_counter).fromFirmwareVersionNumber = 100

    End Sub


#End Region
#End Region
End Class
