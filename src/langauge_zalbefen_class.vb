' Holds every piece of user-visible text the program shows (connection buttons, port states, error
' and status messages, combo box entries, form captions and colour choices), each starting with
' English wording in a public field that other code reads and may overwrite. The only method is
' the constructor, which sizes three per-language arrays to the same length so that one index
' refers to matching entries in each. A nested structure keeps a few non-text system defaults
' (Modbus address, baud rate, title, security hash, selected language) as Shared values. Nothing
' in the class loads, checks or translates text itself; every field simply keeps its default until
' assigned.
Imports Microsoft.VisualBasic
Imports System.Xml  'this allows the save and load of setting and data and language arrays 
Imports system
Imports System.IO
Imports System.IO.Ports
Imports System.ComponentModel 'used in setting background worker control
Imports System.Text 'used to manipulate the port control of ascii text . direct encoding of the encasultion
Imports System.Math ' used to do complex math functions 
''' <summary>
''' Every field is public and writable with no checks, so any string, including an empty one or
''' Nothing, can replace a default, and callers must cope with whatever was assigned.
''' </summary>
Public Class langauge_zalbefen_class

    ''' <summary>
    ''' language_system_variables_struct declares only Shared members, so this field holds no values
    ''' of its own: reading a member through it reaches the single copy owned by the type, which is
    ''' the same for every instance of this class.
    ''' </summary>
    Public system_variables As language_system_variables_struct 'this contains variables that are stored in the 
    ''' <summary>
    ''' This string is separate from the Shared file_security_hash in the nested structure; setting
    ''' one does not change the other.
    ''' </summary>
    Public language_security_hash As String = ""
    ' lanaguage file and not language related
    Public help_file_name As String = "SS02_user_guide_V1R5_01April2014.chm" 'this needs to be in the same directory as exe file
    Public xml_setting_file_name As String = ""
    ''' <summary>
    ''' These three arrays are allocated only by the constructor, and it gives all three the same
    ''' upper bound; code that indexes one by the position of another relies on that shared length.
    ''' </summary>
    Public lanaguage() As String
    Public lanaguage_active_ready_for_use() As String
    Public lanaguage_active_ready_for_use_index() As Integer

    ''' <summary>
    ''' Text is kept in pairs for the two port states; if one member of a pair is translated, the
    ''' other should be too, or the button and state label can show mixed languages.
    ''' </summary>
    Public ButtonTextOpenPort As String = "Connect"
    Public ButtonTextClosePort As String = "Disconnect"
    Public selectedPortState_closed As String = "CLOSED"
    Public selectedPortState_open As String = "OPEN"

    ''' <summary>
    ''' These defaults stay in place until real factory values are assigned, so seeing them on
    ''' screen means no value was written over them.
    ''' </summary>
    Public factory_mod_type As String = "NOT CORRECT"
    Public factory_year As String = "NOT CORRECT"
    Public saveFileDialog1_Title As String = "Save text Files"
    Public openFileDialog1_Title As String = "Open text Files"
    Public zalbefen_file_dialog_1 As String = "Zalbefen Command File "
    Public cycle_time_text As String = "Cycle Time"
    ''' <summary>
    ''' Starts as a placeholder until a measured cycle time replaces it.
    ''' </summary>
    Public cycle_time_measurment_text As String = "NA"
    '*****************************************
    Public comms_text_1 As String = "modbus_read_direct error: Mismatch of baud rate settings "
    ''' <summary>
    ''' This text is the same as comms_text_6 and ends with "= " followed by a space, so a value
    ''' appended directly after it reads correctly.
    ''' </summary>
    Public comms_text_2 As String = "system baud rate = "
    Public comms_text_3 As String = " Connection has been lost to the " 'txt_rdg_status.text
    Public comms_text_4 As String = "Modbus device . Please reconnect"
    Public comms_text_5 As String = "modbus_write_direct error: Mismatch of baud rate settings "
    Public comms_text_6 As String = "system baud rate = "
    Public comms_text_7 As String = "  PKT SENT : PKT with CRC Error    "
    ''' <summary>
    ''' Entries 8a to 8e are separate lines of one message; the sample in 8c shows the accepted
    ''' input of single numbers and ranges joined by commas.
    ''' </summary>
    Public comms_text_8A As String = " Please enter the blanking data in the correct format"
    Public comms_text_8b As String = " only characters '0-9' and ',' and '-' are allowed."
    Public comms_text_8c As String = " eg :   1,3-4,56-72 "
    Public comms_text_8d As String = " The blanking data entry must not start or end with ',' or '-'"
    Public comms_text_8e As String = " Please correct the blanking data"
    Public comms_text_9 As String = " Serial Comport is closed"
    Public comms_text_10a As String = " Please enter the blanking data in the correct format"
    Public comms_text_10b As String = " only characters 0-9 and , and - are allowed."
    ''' <summary>
    ''' The two limits in this message agree at one beam per bit: 242 data bytes × 8 = 1936 beams.
    ''' </summary>
    Public comms_text_11 As String = " The blanking array Modbus packet is larger than 242 data bytes or 1936 beams " _
        & " and has not been sent"
    ''' <summary>
    ''' The reconnect instructions in 12b to 12d are repeated word for word in comms_text_73 to 75,
    ''' so a wording change must be made in both places to keep the two messages alike.
    ''' </summary>
    Public comms_text_12a As String = " As the Modbus address for the SSR02 has been changed "
    Public comms_text_12b As String = "Please reconnect to the wanted Light curtain by going to the"
    Public comms_text_12c As String = " menu bar and selecting File > RS485 Serial Port and Modbus Set Up"
    Public comms_text_12d As String = " Select the wanted RS485 MODBUS BUS device address and then press OK"
    Public comms_text_13 As String = "Data failled to be written to SSR02 . MODBUS Connection Error "
    Public comms_text_14a As String = "The current MOD Bus address is the same as the address you"
    Public comms_text_14b As String = "tried to write to the light curtain "
    Public comms_text_14c As String = " The address has not been changed on the light curtain"
    Public comms_text_15a As String = "The PC is disconnected from an active RS485 MODBUS connection. "
    Public comms_text_15b As String = "Please reconnect"
    Public comms_text_16a As String = " The file the user as attempted to load as been reject"
    ''' <summary>
    ''' The " _" continuation joins both literals into one string with no line break; the message
    ''' describes 51 registers × 2 bytes = 102 bytes of settings.
    ''' </summary>
    Public comms_text_16b As String = " Due the fact that it did not contain 2 bytes of data" _
        & " for each of settings 51 register "
    Public comms_text_17a As String = " The light curtain is not supported "
    ''' <summary>
    ''' comms_text_17b and 17c begin or end with spaces, which are the only separators left if a
    ''' channel count is placed between them.
    ''' </summary>
    Public comms_text_17b As String = " The light curtain has : "
    Public comms_text_17c As String = " Channels"
    Public comms_text_17d As String = "The light curtain identified itself as a GartaLio product"
    Public comms_text_17e As String = "The light curtain did not identified itself as a GartaLio product"
    Public comms_text_18a As String = " The MODBUS connection is working . "
    Public comms_text_18b As String = "But the device you are trying to communicate with"
    Public comms_text_18c As String = " is not Identifying itself as a Zalbefen Light curtain "
    Public comms_text_19a As String = " Communications failure "
    Public comms_text_19b As String = " RS485 comms timeout occured "
    Public comms_text_19c As String = " Please reconnect ..."
    Public comms_text_20 As String = " Communications failure . Please reconnect ..."
    Public comms_text_21a As String = " QTY "
    Public comms_text_21b As String = " MODBUS packets sent one after the other have been "
    Public comms_text_21c As String = "sent or received with CRC erros "
    Public comms_text_21d As String = "Closing communication connection"
    Public comms_text_23 As String = "Please press 'Connect' , to connect to the SSR02 first"
    Public comms_text_24 As String = "Please connect the light curtain before trying to load the configuration"
    Public comms_text_22 As String = "Please connect the light curtain before trying to save the configuration"
    ''' <summary>
    ''' As in the other multi-line entries, the two literals are joined with &amp; into one string,
    ''' so the space before "the windows" is required.
    ''' </summary>
    Public comms_text_25 As String = "There has been some errors with dialog between this programm and " _
        & "the windows file system of this PC whilst saving a file"
    Public comms_text_26 As String = "There has been some errors with dialog between this programm and " _
        & "the windows file system of this PC whilst opening a file"
    Public comms_text_27 As String = "Error : The program did not give the FILE IO subroutine any data to write to the file" _
        & " or the file name was to short ( 6 characters min)"
    Public comms_text_28 As String = "Error : The program did not give the FILE IO subroutine any data to write to the file" _
        & " or the file name was to short ( 6 characters min)"
    Public comms_text_29 As String = "Error:  FILE IO subroutine : problems opening the file : file size 0 bytes" _
        & " : Empty file"
    Public comms_text_30 As String = "Error:  FILE IO subroutine : problems opening the file"
    Public comms_text_31 As String = "Error : The program did not give the FILE IO subroutine any data to write to the file" _
      & " or the file name was to short ( 6 characters min)"
    Public comms_text_32 As String = " Communications failure . Please reconnect ..."
    Public comms_text_33 As String = "Program is not in cross beam mode in General settings"
    Public comms_text_34 As String = "Load data reject as incomptable with the current light curtain"
    ''' <summary>
    ''' The delays in comms_text_35 and 37 are fixed words, so they must be changed by hand if the
    ''' waiting time used elsewhere ever changes.
    ''' </summary>
    Public comms_text_35 As String = "Connection closed . A new attempt to connect to a new device can be made in 10 Seconds"
    Public comms_text_36 As String = "Waiting intialisation of RS485 communications to finalise"
    Public comms_text_37 As String = "Waiting 1.5 seconds intialisation of RS485 communications to finalise"
    Public comms_text_38 As String = "Device not connected to the Serial Port . Please connect a device"
    Public comms_text_39 As String = " In the entered blanking data array there is a beam number : "
    Public comms_text_40 As String = "which has been changed to  the maximum number of beams value"
    Public comms_text_41 As String = "by the system"
    Public comms_text_42 As String = "Error : The file name does not exist "
    Public comms_text_43 As String = "or the file name was to short ( 7 characters min)"
    Public comms_text_44 As String = ".Zalbefen file extension at the end of the file name"
    Public comms_text_45 As String = "Light Curtain Re-initializing"
    Public comms_text_46 As String = "All objects in light curtain beams must be removed"
    Public comms_text_47 As String = "It is not possible to load data as there is no active "
    Public comms_text_48 As String = "PC com port selected "
    Public comms_text_49 As String = "Please Select 'File' > 'Connect' on the menu bar to connected "
    Public comms_text_50 As String = "to the light curtain"
    ''' <summary>
    ''' comms_text_51 to 54 are sentence fragments with leading spaces kept for joining;
    ''' comms_text_52 and 54 are identical, so both counts take the same ending.
    ''' </summary>
    Public comms_text_51 As String = " Loaded file contains data for a system with "
    Public comms_text_52 As String = " of channels"
    Public comms_text_53 As String = " while the light curtain has "
    Public comms_text_54 As String = " of channels"
    Public comms_text_55 As String = "Data in the load file is corrupted"
    Public comms_text_56 As String = "Loading file"
    Public comms_text_57 As String = "Unfortunately the data in the file you loaded is not "
    Public comms_text_58 As String = "compatible with the Light curtain system you tried to load the data "
    Public comms_text_59 As String = "into"
    Public comms_text_60 As String = "Loading of file failed"
    Public comms_text_61 As String = "The light curtain has sent a warning status Message"
    Public comms_text_62 As String = "Number of channels on the light curtain is :"
    Public comms_text_63 As String = "Zoom "
    Public comms_text_64 As String = "Position"
    Public comms_text_65 As String = " : The RX & TX rails have failed to synchronize"
    '*****************************************
    'Language Combo Boxes bits
    Public CBOX_an_structure_V0 As String = "DIS: Disabled output."
    Public CBOX_an_structure_V1 As String = "FBB: First Beam Blocked."
    Public CBOX_an_structure_V2 As String = "FBM: First Beam Made."
    Public CBOX_an_structure_V3 As String = "LBB: Last Beam Blocked."
    Public CBOX_an_structure_V4 As String = "LBM: Last Beam Made."
    Public CBOX_an_structure_V5 As String = "MBB: Middle Beam Blocked."
    Public CBOX_an_structure_V6 As String = "TBB: Total Beams Blocked."
    Public CBOX_an_structure_V7 As String = "TBM: Total Beams Made."
    Public CBOX_an_structure_V8 As String = "CBB: Contiguous Beams Blocked."
    Public CBOX_an_structure_V9 As String = "CBM: Contiguous Beams Made."
    Public CBOX_an_structure_V10 As String = "TRN: Number of transitions."
    Public CBOX_an_structure_V11 As String = "OD: Outside dimensions."
    Public CBOX_an_structure_V12 As String = "ID: Inside dimension."
    Public CBOX_an_structure_V13 As String = "CFBB: Contiguous First Beam Blocked."
    Public CBOX_an_structure_V14 As String = "CLBB: Contiguous last Beam Blocked."
    ''' <summary>
    ''' The analogue list (V0 to V15) and the digital list (V0 to V17) share identical wording for
    ''' V0 through V14 but differ from V15 on, so an index above 14 does not name the same function
    ''' in both lists.
    ''' </summary>
    Public CBOX_an_structure_V15 As String = "SD: Speed and Direction."

    ''' <summary>
    ''' Keep these two entries in this order, because their position is matched against the
    ''' port_mode values.
    ''' </summary>
    Public CBOX_an_VI_structure_V0 As String = "Voltage"
    Public CBOX_an_VI_structure_V1 As String = "Current"

    ''' <summary>
    ''' V0 is the off state and V1 to V5 are comparison operators, so any entry other than the first
    ''' selects a comparison.
    ''' </summary>
    Public CBOX_Digital_R_structure_V0 As String = "Not active"
    Public CBOX_Digital_R_structure_V1 As String = ">"
    Public CBOX_Digital_R_structure_V2 As String = "<"
    Public CBOX_Digital_R_structure_V3 As String = ">="
    Public CBOX_Digital_R_structure_V4 As String = "<="
    Public CBOX_Digital_R_structure_V5 As String = "="

    Public CBOX_Digital_L_structure_V0 As String = "DIS: Disabled output."
    Public CBOX_Digital_L_structure_V1 As String = "FBB: First Beam Blocked."
    Public CBOX_Digital_L_structure_V2 As String = "FBM: First Beam Made."
    Public CBOX_Digital_L_structure_V3 As String = "LBB: Last Beam Blocked."
    Public CBOX_Digital_L_structure_V4 As String = "LBM: Last Beam Made."
    Public CBOX_Digital_L_structure_V5 As String = "MBB: Middle Beam Blocked."
    Public CBOX_Digital_L_structure_V6 As String = "TBB: Total Beams Blocked."
    Public CBOX_Digital_L_structure_V7 As String = "TBM: Total Beams Made."
    Public CBOX_Digital_L_structure_V8 As String = "CBB: Contiguous Beams Blocked."
    Public CBOX_Digital_L_structure_V9 As String = "CBM: Contiguous Beams Made."
    Public CBOX_Digital_L_structure_V10 As String = "TRN: Number of transitions."
    Public CBOX_Digital_L_structure_V11 As String = "OD: Outside dimensions."
    Public CBOX_Digital_L_structure_V12 As String = "ID: Inside dimension."
    Public CBOX_Digital_L_structure_V13 As String = "CFBB: Contiguous First Beam Blocked."
    Public CBOX_Digital_L_structure_V14 As String = "CLBB: Contiguous last Beam Blocked."
    ''' <summary>
    ''' V15 to V17 are only in the digital list; the analogue list has 16 entries and this one has
    ''' 18.
    ''' </summary>
    Public CBOX_Digital_L_structure_V15 As String = "ABB: Any Beam Broken."
    Public CBOX_Digital_L_structure_V16 As String = "ABBA: Any Beam Blocked in Area."
    Public CBOX_Digital_L_structure_V17 As String = "ALM: Signal Alarm."

    'Com_port_info.vb
    Public Me_com_port_info_Text As String = "Com Port & PC Information"
    ''' <summary>
    ''' These captions are plain text for the port information window; changing them has no effect
    ''' on what the window does.
    ''' </summary>
    Public Me_com_port_info_btnExit_Text As String = "Exit"
    Public Me_com_port_info_Btn_Save_com_information_Text As String = "Save Results"
    Public Me_com_port_info_Run_Test_Text As String = "Run Test"
    Public Me_com_port_info_Label1_Text As String = "Text from the above box can be cut"
    Public Me_com_port_info_Label2_Text As String = "and pasted into other windows"
    Public Me_com_port_info_rtb_test_op_Text As String = "This takes a few seconds to run"

    'myportsettings.dialog 
    Public Me_MyPortSettingsDialog_Text As String = "Port Settings"
    Public Me_MyPortSettingsDialog_btn_extra_tests_Text As String = "Get Com Port Information"
    Public Me_MyPortSettingsDialog_btnCancel_Text As String = "Cancel"
    Public Me_MyPortSettingsDialog_btnOK_Text As String = "OK"
    Public cable_end_text As String = "Cable End"

    ''''''''Colours button
    Public Set_graphics_colours_RB_BM_brown_Text As String = "Brown"
    ''' <summary>
    ''' The three colour groups each have their own seven fields even where the words match, so
    ''' changing the text for one group leaves the other two as they are.
    ''' </summary>
    Public Set_graphics_colours_RB_BM_black_Text As String = "Black"
    Public Set_graphics_colours_RB_BM_blue_Text As String = "Blue"
    Public Set_graphics_colours_RB_BM_green_Text As String = "Green"
    Public Set_graphics_colours_RB_BM_yellow_Text As String = "Yellow"
    Public Set_graphics_colours_RB_BM_Orange_Text As String = "Orange"
    Public Set_graphics_colours_RB_BM_red_Text As String = "Red"
    Public Set_graphics_colours_Label1_Text As String = "Beams Made Colour"
    Public Set_graphics_colours_RB_BM_BR_brown_Text As String = "Brown"
    Public Set_graphics_colours_RB_BM_BR_Black_Text As String = "Black"
    Public Set_graphics_colours_RB_BM_BR_Blue_Text As String = "Blue"
    Public Set_graphics_colours_RB_BM_BR_Green_Text As String = "Green"
    Public Set_graphics_colours_RB_BM_BR_Yellow_Text As String = "Yellow"
    Public Set_graphics_colours_RB_BM_BR_Orange_Text As String = "Orange"
    Public Set_graphics_colours_RB_BM_BR_RED_Text As String = "Red"
    Public Set_graphics_colours_Label2_Text As String = "Beams Broken Colour"
    Public Set_graphics_colours_RB_BM_Blk_brown_Text As String = "Brown"
    Public Set_graphics_colours_RB_BM_Blk_black_Text As String = "Black"
    Public Set_graphics_colours_RB_BM_Blk_blue_Text As String = "Blue"
    Public Set_graphics_colours_RB_BM_Blk_green_Text As String = "Green"
    Public Set_graphics_colours_RB_BM_Blk_yellow_Text As String = "Yellow"
    Public Set_graphics_colours_RB_BM_Blk_orange_Text As String = "Orange"
    Public Set_graphics_colours_RB_BM_Blk_red_Text As String = "Red"
    Public Set_graphics_colours_Label3_Text As String = "Beams Blanked Colour"
    Public Set_graphics_colours_BTN_set_colour_close_form_Text As String = "OK"
    Public Set_graphics_colours_Text As String = "Setup Graphical Display Colours"
    Public Set_graphics_colours_BTN_default_colours_text As String = "Default Colours"
    Public ColourPreferenceToolStripMenuItem_Text As String = "Colour Preference"
    ''' <summary>
    ''' The search range given in comms_text_68 ends at 127, the same value as the Shared
    ''' Default_mod_bus_address.
    ''' </summary>
    Public comms_text_66 As String = " Searching  for Zalbefen Light curtains on the RS485 RTU MODBUS network "
    Public comms_text_67 As String = " Please be patient as this may take a few minutes. "
    Public comms_text_68 As String = " Searching from address 1 to 127 on the RS485 MODBUS"
    Public comms_text_69 As String = " Search results when searching for Zalbefen Measurment light curtains on the RS485 MODBUS network "
    Public comms_text_70 As String = " MODBUS address :  "
    Public comms_text_71 As String = " : Zalbefen measurement light curtain"
    Public comms_text_72 As String = "No Zalbefen devices found on the RS485 MODBUS Network"
    Public comms_text_73 As String = "Please reconnect to the wanted Light curtain by going to the"
    Public comms_text_74 As String = " menu bar and selecting File > RS485 Serial Port and Modbus Set Up"
    Public comms_text_75 As String = " Select the wanted RS485 MODBUS BUS device address and then press OK"
    Public comms_text_76 As String = " The serial communication port is not open  "
    Public comms_text_77 As String = "beams"
    Public comms_text_78 As String = "Cycle time"

    'langauge_system_variables
    Public selected_user_language As String = ""
    ''' <summary>
    ''' Every member here is Shared, so an assignment made through any instance or through the type
    ''' name changes the value seen by all.
    ''' </summary>
    Public Structure language_system_variables_struct
        ''' <summary>
        ''' The address and baud rate are kept as strings, so code that needs numbers must convert
        ''' them and deal with text that does not parse.
        ''' </summary>
        Shared Default_mod_bus_address As String = "127"
        Shared Default_baud_rate As String = "38400"
        Shared Application_title As String = "Zalbefen Space Scan Terminal "
        Shared file_security_hash As String = ""
        ''' <summary>
        ''' This Shared selected_language is a separate field from the instance field
        ''' selected_user_language and is not kept in step with it here.
        ''' </summary>
        Shared selected_language As String = "1"
    End Structure

    ''' <summary>
    ''' As with ReDim elsewhere, number_of_languages is the upper bound, so each array gets
    ''' number_of_languages+1 entries. New(0) still gives one entry each.
    ''' </summary>
    Public Sub New(ByVal number_of_languages As Integer)
        ' Passing -1 gives three zero-length arrays, while any value below -1 makes ReDim throw.
        ' Fields other than these arrays keep their declared English defaults after construction.
        ReDim lanaguage(number_of_languages)
        ReDim lanaguage_active_ready_for_use(number_of_languages)
        ReDim lanaguage_active_ready_for_use_index(number_of_languages)
    End Sub

End Class
