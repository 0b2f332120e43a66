''' <summary>
''' Holds the program's user-facing text as public string fields with English defaults, plus a few
''' connection defaults and three per-language arrays. Other code reads these fields to label forms,
''' buttons, menus and combo boxes, and to build status and error messages, many of which are
''' fragments joined with runtime values. Because every field is public and writable, a new value
''' takes effect for any later read, which is how a different text set can replace the defaults. The
''' nested structure's members are Shared, so there is one copy for the whole program no matter how
''' many instances exist. The language arrays stay Nothing until the constructor sizes them.
''' </summary>
Public Class zalbefen_langauge_class

    ''' <summary>
    ''' Every member is Shared, so a value of this structure carries no data of its own; reading
    ''' through the type name or through an instance reaches the same storage.
    ''' </summary>
    Public Structure system_variables_struct

        'See Zalbefen_Light_Curtain_Interface Form Load
        Public Shared Default_mod_bus_address As String = "127"
        ''' <summary>
        ''' Also a String; a numeric baud rate must be parsed from it.
        ''' </summary>
        Public Shared Default_baud_rate As String = "38400"
        ''' <summary>
        ''' The trailing space keeps text appended after the title separated from it.
        ''' </summary>
        Public Shared Application_title As String = "Zalbefen Space Scan Terminal "
        Public Shared file_security_hash As String = ""
        ''' <summary>
        ''' A String, not a number, and separate from the instance field selected_user_language,
        ''' which starts empty.
        ''' </summary>
        Public Shared selected_language As String = "1"

        '########################################################
    End Structure

    ''' <summary>
    ''' Because the structure has only Shared members, this field holds no state;
    ''' system_variables.Application_title and system_variables_struct.Application_title read the
    ''' same value.
    ''' </summary>
    Public system_variables As system_variables_struct

    '############################################################
    'Can be varible, but at the moment are not
    Public language_security_hash As String = ""
    Public help_file_name As String = "SS02_user_guide_V1R5_01April2014.chm"
    Public xml_setting_file_name As String = ""
    '############################################################

    '##############################################################
    'General User Interface Elements

    Public lanaguage() As String

    ''' <summary>
    ''' Stays Nothing until New runs; after that it has the same bounds as lanaguage and the index
    ''' array below.
    ''' </summary>
    Public lanaguage_active_ready_for_use() As String
    ''' <summary>
    ''' Matched by position with the two string arrays, so entry i here belongs with entry i there.
    ''' </summary>
    Public lanaguage_active_ready_for_use_index() As Integer

    ''' <summary>
    ''' One of an open/close pair of button captions; comms_text_23 names the button as 'Connect' in
    ''' its own text, so changing this caption leaves that message naming a label that is no longer
    ''' shown.
    ''' </summary>
    Public ButtonTextOpenPort As String = "Connect"
    Public ButtonTextClosePort As String = "Disconnect"
    ''' <summary>
    ''' Paired with selectedPortState_open; both are upper-case state words, separate from the
    ''' button captions above.
    ''' </summary>
    Public selectedPortState_closed As String = "CLOSED"
    Public selectedPortState_open As String = "OPEN"
    '############################################################

    '############################################################
    Public factory_mod_type As String = "NOT CORRECT"
    ''' <summary>
    ''' Starts with the same placeholder as factory_mod_type, so either one still reading "NOT
    ''' CORRECT" means no real value has been written yet.
    ''' </summary>
    Public factory_year As String = "NOT CORRECT"
    Public saveFileDialog1_Title As String = "Save text Files"
    Public openFileDialog1_Title As String = "Open text Files"
    ''' <summary>
    ''' The trailing space lets a file name or suffix be appended directly.
    ''' </summary>
    Public zalbefen_file_dialog_1 As String = "Zalbefen Command File "

    Public cycle_time_text As String = "Cycle Time"
    ''' <summary>
    ''' "NA" is what is shown until a measured cycle time replaces it.
    ''' </summary>
    Public cycle_time_measurment_text As String = "NA"

    ''' <summary>
    ''' Several fragments are written to be joined; comms_text_1 &amp; comms_text_2 &amp; "38400"
    ''' gives "readmodbus_direct error: Mismatch of baud rate settings system baud rate = 38400",
    ''' and comms_text_5 with comms_text_6 does the same for writes.
    ''' </summary>
    Public comms_text_1 As String = "readmodbus_direct error: Mismatch of baud rate settings "
    Public comms_text_2 As String = "system baud rate = "
    ''' <summary>
    ''' comms_text_3 &amp; comms_text_4 reads " Connection has been lost to the Modbus device .
    ''' Please reconnect"; the leading and trailing spaces supply the gaps.
    ''' </summary>
    Public comms_text_3 As String = " Connection has been lost to the "
    Public comms_text_4 As String = "Modbus device . Please reconnect"
    Public comms_text_5 As String = "writemodbus_direct error: Mismatch of baud rate settings "
    Public comms_text_6 As String = "system baud rate = "
    Public comms_text_7 As String = "  PKT SENT : PKT with CRC Error    "
    ''' <summary>
    ''' Fragments 8A to 8e together state the blanking entry format: digits, commas and hyphens
    ''' only, single beams or ranges as in 1,3-4,56-72, and no leading or trailing separator.
    ''' </summary>
    Public comms_text_8A As String = " Please enter the blanking data in the correct format"
    Public comms_text_8b As String = " only characters '0-9' and ',' and '-' are allowed."
    Public comms_text_8c As String = " eg :   1,3-4,56-72 "
    Public comms_text_8d As String = " The blanking data entry must not start or end with ',' or '-'"
    Public comms_text_8e As String = " Please correct the blanking data"
    Public comms_text_9 As String = " Serial Comport is closed"
    ''' <summary>
    ''' 10a and 10b repeat 8A and 8b, except that the allowed characters are not quoted; they are
    ''' separate fields, so each must be edited on its own.
    ''' </summary>
    Public comms_text_10a As String = " Please enter the blanking data in the correct format"
    Public comms_text_10b As String = " only characters 0-9 and , and - are allowed."
    ''' <summary>
    ''' The two limits agree at one bit per beam: 242 data bytes times 8 bits is 1936 beams.
    ''' </summary>
    Public comms_text_11 As String = " The blanking array Modbus packet is larger than 242 data bytes or 1936 beams  and has not been sent"
    ''' <summary>
    ''' Fragments 12a to 12d form one instruction; 12b to 12d match comms_text_73 to comms_text_75
    ''' word for word, yet changing one set does not change the other.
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
    Public comms_text_16b As String = " Due the fact that it did not contain 2 bytes of data for each of settings 51 register "
    ''' <summary>
    ''' For a size mismatch the count goes between 17b and 17c, as in " The light curtain has : "
    ''' &amp; "16" &amp; " Channels".
    ''' </summary>
    Public comms_text_17a As String = " The light curtain is not supported "
    Public comms_text_17b As String = " The light curtain has : "
    Public comms_text_17c As String = " Channels"
    ''' <summary>
    ''' 17d and 17e are the positive and negative results of the same identification check.
    ''' </summary>
    Public comms_text_17d As String = "The light curtain identified itself as a GartaLio product"
    Public comms_text_17e As String = "The light curtain did not identified itself as a GartaLio product"
    Public comms_text_18a As String = " The MODBUS connection is working . "
    Public comms_text_18b As String = "But the device you are trying to communicate with"
    Public comms_text_18c As String = " is not Identifying itself as a Zalbefen Light curtain "
    Public comms_text_19a As String = " Communications failure "
    Public comms_text_19b As String = " RS485 comms timeout occured "
    Public comms_text_19c As String = " Please reconnect ..."
    Public comms_text_20 As String = " Communications failure . Please reconnect ..."
    ''' <summary>
    ''' The packet count goes after 21a, as in " QTY " &amp; "3" &amp; " MODBUS packets sent one
    ''' after the other have been ", followed by 21c and 21d.
    ''' </summary>
    Public comms_text_21a As String = " QTY "
    Public comms_text_21b As String = " MODBUS packets sent one after the other have been "
    Public comms_text_21c As String = "sent or received with CRC erros "
    Public comms_text_21d As String = "Closing communication connection"
    ''' <summary>
    ''' The numbered fields are not declared in numeric order (23, 24, then 22); lookups are by
    ''' name, so order does not matter.
    ''' </summary>
    Public comms_text_23 As String = "Please press 'Connect' , to connect to the SSR02 first"
    Public comms_text_24 As String = "Please connect the light curtain before trying to load the configuration"
    Public comms_text_22 As String = "Please connect the light curtain before trying to save the configuration"
    Public comms_text_25 As String = "There has been some errors with dialog between this programm and the windows file system of this PC whilst saving a file"
    Public comms_text_26 As String = "There has been some errors with dialog between this programm and the windows file system of this PC whilst opening a file"
    ''' <summary>
    ''' comms_text_27, comms_text_28 and comms_text_31 hold identical text but are separate fields,
    ''' so each use can be reworded on its own.
    ''' </summary>
    Public comms_text_27 As String = "Error : The program did not give the FILE IO subroutine any data to write to the file or the file name was to short ( 6 characters min)"
    Public comms_text_28 As String = "Error : The program did not give the FILE IO subroutine any data to write to the file or the file name was to short ( 6 characters min)"
    Public comms_text_29 As String = "Error:  FILE IO subroutine : problems opening the file : file size 0 bytes : Empty file"
    Public comms_text_30 As String = "Error:  FILE IO subroutine : problems opening the file"
    Public comms_text_31 As String = "Error : The program did not give the FILE IO subroutine any data to write to the file or the file name was to short ( 6 characters min)"
    Public comms_text_32 As String = " Communications failure . Please reconnect ..."
    Public comms_text_33 As String = "Program is not in cross beam mode in General settings"
    Public comms_text_34 As String = "Load data reject as incomptable with the current light curtain"
    ''' <summary>
    ''' The 10-second and 1.5-second durations here and in comms_text_108 are only literal text;
    ''' nothing in this class links them to a timer, so a timing change elsewhere needs a manual
    ''' edit here.
    ''' </summary>
    Public comms_text_35 As String = "Connection closed . A new attempt to connect to a new device can be made in 10 Seconds"
    Public comms_text_36 As String = "Waiting intialisation of RS485 communications to finalise"
    Public comms_text_37 As String = "Waiting 1.5 seconds intialisation of RS485 communications to finalise"
    Public comms_text_38 As String = "Device not connected to the Serial Port . Please connect a device"
    ''' <summary>
    ''' The offending beam number goes between 39 and 40, with 41 finishing the sentence.
    ''' </summary>
    Public comms_text_39 As String = " In the entered blanking data array there is a beam number : "
    Public comms_text_40 As String = "which has been changed to  the maximum number of beams value"
    Public comms_text_41 As String = "by the system"
    Public comms_text_42 As String = "Error : The file name does not exist "
    Public comms_text_43 As String = "or the file name was to short ( 7 characters min)"
    Public comms_text_44 As String = ".Zalbefen file extension at the end of the file name"
    Public comms_text_45 As String = "Light Curtain Re-initializing"
    Public comms_text_46 As String = "All objects in light curtain beams must be removed"
    ''' <summary>
    ''' comms_text_47 and comms_text_48 form one sentence, and comms_text_49 and comms_text_50 form
    ''' the next.
    ''' </summary>
    Public comms_text_47 As String = "It is not possible to load data as there is no active "
    Public comms_text_48 As String = "PC com port selected "
    Public comms_text_49 As String = "Please Select 'File' > 'Connect' on the menu bar to connected "
    Public comms_text_50 As String = "to the light curtain"
    ''' <summary>
    ''' Worked join: comms_text_51 &amp; "8" &amp; comms_text_52 &amp; comms_text_53 &amp; "16"
    ''' &amp; comms_text_54 gives " Loaded file contains data for a system with 8 of channels while
    ''' the light curtain has 16 of channels".
    ''' </summary>
    Public comms_text_51 As String = " Loaded file contains data for a system with "
    Public comms_text_52 As String = " of channels"
    Public comms_text_53 As String = " while the light curtain has "
    Public comms_text_54 As String = " of channels"
    Public comms_text_55 As String = "Data in the load file is corrupted"
    Public comms_text_56 As String = "Loading file"
    ''' <summary>
    ''' comms_text_57 to comms_text_59 join in order into one sentence ending in "into";
    ''' comms_text_60 is the short status line.
    ''' </summary>
    Public comms_text_57 As String = "Unfortunately the data in the file you loaded is not "
    Public comms_text_58 As String = "compatible with the Light curtain system you tried to load the data "
    Public comms_text_59 As String = "into"
    Public comms_text_60 As String = "Loading of file failed"
    Public comms_text_61 As String = "The light curtain has sent a warning status Message"

    ''' <summary>
    ''' Ends with a colon and no trailing space, so a count appended directly touches the colon.
    ''' </summary>
    Public comms_text_62 As String = "Number of channels on the light curtain is :"
    Public comms_text_63 As String = "Zoom "
    Public comms_text_64 As String = "Position"
    Public comms_text_65 As String = " : The RX & TX rails have failed to synchronize"


    '############################################################
    Public CBOX_an_structure_V0 As String = "DIS: Disabled output"
    ''' <summary>
    ''' The analogue mode list runs V0 to V14 with no gaps, fifteen entries; each text opens with a
    ''' short code before the colon.
    ''' </summary>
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
    Public CBOX_an_structure_V14 As String = "CLBB: Contiguous last Beam Blocked"

    ''' <summary>
    ''' Only two entries, V0 and V1, for the two analogue output kinds.
    ''' </summary>
    Public CBOX_an_VI_structure_V0 As String = "Voltage"
    Public CBOX_an_VI_structure_V1 As String = "Current"

    ''' <summary>
    ''' V0 is the inactive choice and V1 to V5 are five comparison operators, kept as the bare
    ''' symbols.
    ''' </summary>
    Public CBOX_Digital_R_structure_V0 As String = "Not active"
    Public CBOX_Digital_R_structure_V1 As String = ">"
    Public CBOX_Digital_R_structure_V2 As String = "<"
    Public CBOX_Digital_R_structure_V3 As String = ">="
    Public CBOX_Digital_R_structure_V4 As String = "<="
    Public CBOX_Digital_R_structure_V5 As String = "="

    ''' <summary>
    ''' V0 to V14 repeat the analogue list text exactly and V15 adds one more mode, giving sixteen
    ''' entries; the two lists are separate fields, so editing one leaves the other unchanged.
    ''' </summary>
    Public CBOX_Digital_L_structure_V0 As String = "DIS: Disabled output"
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
    Public CBOX_Digital_L_structure_V14 As String = "CLBB: Contiguous last Beam Blocked"
    Public CBOX_Digital_L_structure_V15 As String = "ABB: Any Beam Broken"
    '########################################################################


    '########################################################################
    'Com_port_info
    Public Me_com_port_info_Text As String = "Com Port & PC Information"
    ''' <summary>
    ''' Field names follow form name, then control name, then property, so each one maps to a single
    ''' caption.
    ''' </summary>
    Public Me_com_port_info_btnExit_Text As String = "Exit"
    Public Me_com_port_info_Btn_Save_com_information_Text As String = "Save Results"
    Public Me_com_port_info_Run_Test_Text As String = "Run Test"
    ''' <summary>
    ''' Label1 and Label2 hold the two halves of one sentence, split across two labels.
    ''' </summary>
    Public Me_com_port_info_Label1_Text As String = "Text from the above box can be cut"
    Public Me_com_port_info_Label2_Text As String = "and pasted into other windows"
    Public Me_com_port_info_rtb_test_op_Text As String = "This takes a few seconds to run"
    '########################################################################

    '########################################################################
    'MyPortSettingsDialog
    Public Me_MyPortSettingsDialog_Text As String = "Port Settings"
    ''' <summary>
    ''' Captions for the port settings dialog; its OK and Cancel texts are kept apart from the
    ''' colour form's OK.
    ''' </summary>
    Public Me_MyPortSettingsDialog_btn_extra_tests_Text As String = "Get Com Port Information"
    Public Me_MyPortSettingsDialog_btnCancel_Text As String = "Cancel"
    Public Me_MyPortSettingsDialog_btnOK_Text As String = "OK"
    '########################################################################

    '########################################################################
    'Graphical Display for endings
    '################################
    'GRAPHICAL display : cable end TEXT
    Public cable_end_text As String = "Cable End"
    '################################


    '########################################################################
    'Graphical Display colours
    Public Set_graphics_colours_RB_BM_brown_Text As String = "Brown"
    ''' <summary>
    ''' The colour form has three groups of seven colour names (BM, BM_BR, BM_Blk), each with its
    ''' own heading label; the names are identical across groups but stored separately.
    ''' </summary>
    Public Set_graphics_colours_RB_BM_black_Text As String = "Black"
    Public Set_graphics_colours_RB_BM_blue_Text As String = "Blue"
    Public Set_graphics_colours_RB_BM_green_Text As String = "Green"
    Public Set_graphics_colours_RB_BM_yellow_Text As String = "Yellow"
    Public Set_graphics_colours_RB_BM_Orange_Text As String = "Orange"
    Public Set_graphics_colours_RB_BM_red_Text As String = "Red"
    Public Set_graphics_colours_Label1_Text As String = "Beams Made Colour"

    'BR
    Public Set_graphics_colours_RB_BM_BR_brown_Text As String = "Brown"
    ''' <summary>
    ''' Broken-beam group; capitals in the field suffixes differ from the first group, so each name
    ''' must be typed exactly as declared.
    ''' </summary>
    Public Set_graphics_colours_RB_BM_BR_Black_Text As String = "Black"
    Public Set_graphics_colours_RB_BM_BR_Blue_Text As String = "Blue"
    Public Set_graphics_colours_RB_BM_BR_Green_Text As String = "Green"
    Public Set_graphics_colours_RB_BM_BR_Yellow_Text As String = "Yellow"
    Public Set_graphics_colours_RB_BM_BR_Orange_Text As String = "Orange"
    Public Set_graphics_colours_RB_BM_BR_RED_Text As String = "Red"
    Public Set_graphics_colours_Label2_Text As String = "Beams Broken Colour"
    'BR

    'Blk
    Public Set_graphics_colours_RB_BM_Blk_brown_Text As String = "Brown"
    ''' <summary>
    ''' Blanked-beam group, the third set of seven, headed by Label3.
    ''' </summary>
    Public Set_graphics_colours_RB_BM_Blk_black_Text As String = "Black"
    Public Set_graphics_colours_RB_BM_Blk_blue_Text As String = "Blue"
    Public Set_graphics_colours_RB_BM_Blk_green_Text As String = "Green"
    Public Set_graphics_colours_RB_BM_Blk_yellow_Text As String = "Yellow"
    Public Set_graphics_colours_RB_BM_Blk_orange_Text As String = "Orange"
    Public Set_graphics_colours_RB_BM_Blk_red_Text As String = "Red"
    Public Set_graphics_colours_Label3_Text As String = "Beams Blanked Colour"
    'Blk

    Public Set_graphics_colours_BTN_set_colour_close_form_Text As String = "OK"
    ''' <summary>
    ''' Window title of the colour form; its OK button caption is in the field above.
    ''' </summary>
    Public Set_graphics_colours_Text As String = "Setup Graphical Display Colours"
    Public Set_graphics_colours_BTN_default_colours_text As String = "Default Colours"
    Public ColourPreferenceToolStripMenuItem_Text As String = "Colour Preference"

    '########################################################################

    Public comms_text_66 As String = " Searching  for Zalbefen Light curtains on the RS485 RTU MODBUS network "
    ''' <summary>
    ''' comms_text_66 to comms_text_68 are shown together while the 1 to 127 address search runs.
    ''' </summary>
    Public comms_text_67 As String = " Please be patient as this may take a few minutes. "
    Public comms_text_68 As String = " Searching from address 1 to 127 on the RS485 MODBUS"
    Public comms_text_69 As String = " Search results when searching for Zalbefen Measurment light curtains on the RS485 MODBUS network "
    ''' <summary>
    ''' Each search hit joins comms_text_70, the address and comms_text_71, as in " MODBUS address :
    ''' " &amp; "5" &amp; " : Zalbefen measurement light curtain".
    ''' </summary>
    Public comms_text_70 As String = " MODBUS address :  "
    Public comms_text_71 As String = " : Zalbefen measurement light curtain"
    Public comms_text_72 As String = "No Zalbefen devices found on the RS485 MODBUS Network"
    Public comms_text_73 As String = "Please reconnect to the wanted Light curtain by going to the"
    Public comms_text_74 As String = " menu bar and selecting File > RS485 Serial Port and Modbus Set Up"
    Public comms_text_75 As String = " Select the wanted RS485 MODBUS BUS device address and then press OK"
    Public comms_text_76 As String = " The serial communication port is not open  "

    ''' <summary>
    ''' Has no leading space, unlike most fragments, so a caller must add one after a number.
    ''' </summary>
    Public comms_text_77 As String = "beams"
    Public comms_text_78 As String = "Cycle time"

    '########################################################################
    Public selected_user_language As String = ""
    '########################################################################

    Public Sub New(ByVal number_of_languages As Integer)

        ' ReDim with upper bound number_of_languages gives number_of_languages + 1 elements, indices 0
        ' to number_of_languages. For example, New(3) gives 4 entries in each array. -1 gives empty
        ' arrays. String entries start as Nothing and Integer entries start as 0.
        ReDim lanaguage(number_of_languages)
        ' All three arrays get the same bound, so one index reaches matching entries in each.
        ReDim lanaguage_active_ready_for_use(number_of_languages)
        ReDim lanaguage_active_ready_for_use_index(number_of_languages)

    End Sub

End Class
