Partial Public Class Mainform
    Inherits System.Windows.Forms.Form
#Region "UI_language_changer"
    ''' <summary>
    ''' This applies one settings table to this form and to zalbefen_langauge. Each row holds a key
    ''' in column 0 and one value per language in columns 1 to xml_number_of_supported_languages.
    ''' System rows read column 1, and text rows read the column of the selected language. Rows are
    ''' handled in file order and several depend on earlier rows, so reordering the XML changes the
    ''' result. Controls are set directly, so this must run on the UI thread. After the loop, the
    ''' language name, the debug report and the hash checks still run unless an unsupported baud
    ''' rate left the method early.
    ''' </summary>
    Private Sub language_update_display_using_xml(ByVal xlm_settings(,) As String)
        ' Holds the digest text made for the debug report. It is assigned only inside the debug
        ' branch after the loop, and is reused: first for the whole-file digest, then for the
        ' language digest.
        Dim generated_hash_digest As String
        ' Row 0 is treated as data, not as a header.
        Dim i As Integer = 0
        ' j is shared by three loops in this method: the file-hash column loop, the language-name
        ' loop and the active-language loop. Each of them sets j from its own start value, so no
        ' value carries over from one loop to the next.
        Dim j As Integer = 0
        ' Column 1 is used until the selected_language row is reached. Every text row read before
        ' that row, and its share of the language hash, comes from column 1, whatever language is
        ' finally chosen.
        Dim index_selected_language As Integer = 1
        ' Counts the rows a Case branch applied. It feeds only the report text built after the
        ' loop and plays no part in deciding whether the load succeeded. Rows that add nothing to
        ' it are the file-name row, the active-languages row, an out-of-range selected_language
        ' row, the two recognised-but-ignored keys and unknown keys.
        Dim xlm_record_read_in As Integer = 0
        ' This flag is set by a failed file-name check, an unapproved language or a short key. The
        ' loop tests it only at the bottom, so the row that set it is finished first.
        Dim emergency_error_exit_due_to_error As Boolean = False
        ' Grows row by row as the key text followed by each language cell, with no separator
        ' between cells or rows. Example: with two supported languages, a row with key
        ' "Me.Label1.Text" and cells "A" and "B" adds "Me.Label1.TextAB".
        Dim string_for_file_hash As String = ""
        ' Gets one cell per row, from the language column in force at that row. Rows 0 to 10 and
        ' the three excluded keys add nothing to it.
        Dim string_for_language_hash As String = ""

        ' Next free slot both in the language menu and in lanaguage_active_ready_for_use_index. It
        ' rises by one for each active language added, so after the active-languages row it equals
        ' the number of menu entries.
        Dim language_menu_position As Integer = 0

        ' Text for the status box. It is reset after the loop and filled in only once every row
        ' has been handled.
        Dim hash_report_text As String

        ' The counter starts at 1 before any row is handled, so the reported count is one higher
        ' than the rows counted. Example: 120 counted rows are reported as 121.
        xlm_record_read_in += 1
        ' These three trace lines mark the start of a load in the trace output, so the per-row
        ' error traces further down can be read against it.
        Trace.WriteLine("===============================================================================================")
        Trace.WriteLine(" update_display_using_xml : XML file read in and now processing it to update SS02 screen text")
        Trace.WriteLine("===============================================================================================")
        ' This catches errors thrown outside the per-row Try, including those thrown inside its
        ' Catch. The code after it still runs.
        Try

            ' The exit test sits at the bottom, so the body runs at least once, even when
            ' number_of_xml_record_read_in is 1 or less. With a count of 1, row 0 is handled, i
            ' becomes 1, and the test 1 >= 0 stops the loop. The table must hold at least as many
            ' rows as the loop visits, or the read of the next key throws and the Catch ends the
            ' load.
            Do

                ' Each row has its own Try. An exception in any branch is caught here, traced, and
                ' turned into XML_error_caught, which ends the loop before the next row.
                Try


                    ' Keys of five characters or fewer, including an empty key, stop the load
                    ' through emergency_error_exit_due_to_error instead of being skipped. A
                    ' Nothing key throws on .Length and ends the load through the Catch below.
                    If xlm_settings(i, 0).Length > 5 Then
                        ' With the check disabled, string_for_file_hash and string_for_language_hash stay empty, and the debug
                        ' report skips both hash sections because of their length tests.
                        If language_xml_setting_hash_check_enable = True Then
                            ' The two hash rows are left out because a hash cannot cover the row
                            ' that stores it. The selected_language row is left out so that
                            ' changing the chosen language in the file does not change the
                            ' whole-file hash. Any key added to this list drops out of both
                            ' hashes.
                            If (xlm_settings(i, 0) <> "zalbefen_langauge.system_variables.file_security_hash") And (xlm_settings(i, 0) <> "zalbefen_langauge.language_security_hash") And (xlm_settings(i, 0) <> "zalbefen_langauge.system_variables.selected_language") Then
                                ' Column 0 is included, so the whole-file hash covers every key as
                                ' well as every language column. Renaming a key, editing any
                                ' language's text or adding a language all change the digest that
                                ' file_security_hash must match. The table must have at least
                                ' xml_number_of_supported_languages + 1 columns, or this throws
                                ' and the Catch ends the load.
                                For j = 0 To xml_number_of_supported_languages
                                    ' Cells are appended in column order 0 to
                                    ' xml_number_of_supported_languages. The hash input therefore
                                    ' depends on column order as well as row order: swapping two
                                    ' language columns changes the file digest unless the swapped
                                    ' cells hold identical text.
                                    string_for_file_hash &= xlm_settings(i, j)
                                Next

                                ' Only rows from index 11 onward feed the language hash, so rows 0
                                ' to 10 are covered by the whole-file hash alone. This runs before
                                ' the Select Case below, so the column used is the language index
                                ' as it stood before this row was handled. Rows read before the
                                ' selected_language row contribute column 1.
                                If i > 10 Then
                                    ' The column comes from index_selected_language, so the
                                    ' language hash of one file differs with the chosen language.
                                    ' Example: language 2 is chosen before row 11. Rows 11 onward
                                    ' then add their column 2 text, and the expected value is the
                                    ' one read from column 2 of the language_security_hash row.
                                    string_for_language_hash &= xlm_settings(i, index_selected_language)
                                End If
                            End If
                        End If



                        ' Each key must match a Case string character for character. Keys with no
                        ' Case fall to Case Else, change nothing and are not counted.
                        Select Case xlm_settings(i, 0)
                            ' The address row reads column 1 only, so the bus address is the same
                            ' whichever language is chosen.
                            Case Is = "zalbefen_langauge.system_variables.Default_mod_bus_address"
                                ' The raw text is stored before it is checked. An address that is
                                ' refused still replaces Default_mod_bus_address, while
                                ' rs485_address_as_byte keeps its earlier value.
                                zalbefen_langauge.system_variables.Default_mod_bus_address = xlm_settings(i, 1)
                                ' CByte throws on text that is not a number or lies outside the
                                ' Byte range, which ends the load through the Catch. Within range,
                                ' only values from 1 up to 127 are taken; 0
                                ' is refused.
                                If (CByte(zalbefen_langauge.system_variables.Default_mod_bus_address) < 128) And (CByte(zalbefen_langauge.system_variables.Default_mod_bus_address) > 0) Then
                                    ' CByte converts the stored text again and rounds a fraction,
                                    ' so "12.6" becomes 13. Example: "42" sets
                                    ' rs485_address_as_byte to 42. "200" is refused, and the
                                    ' earlier address stays in place.
                                    rs485_address_as_byte = CByte(zalbefen_langauge.system_variables.Default_mod_bus_address)
                                    ' DoEvents runs queued window messages right after the address
                                    ' changes. Any handler that runs during this call already sees
                                    ' the new address.
                                    Application.DoEvents()
                                End If
                                ' This increment sits outside the range test, so a refused address
                                ' such as 0 or 200 is still counted as read.
                                xlm_record_read_in += 1
                            ' This row gives the name the settings file must carry. Its column 1
                            ' value is compared with the form's xml_setting_file_name.
                            Case Is = "zalbefen_langauge.xml_setting_file_name"
                                ' The approved-name check is made only when the user may not pick
                                ' the settings file. Otherwise this row is accepted as it is and
                                ' is not counted.
                                If user_allowed_to_select_which_xml_file_to_read_in = False Then
                                    ' Only column 1 is compared. The approved name is trimmed but
                                    ' the file value is not, so a file value with leading or
                                    ' trailing spaces does not match.
                                    If (xlm_settings(i, 1) <> Trim(xml_setting_file_name)) Then
                                        ' The traces list the key and the first five language
                                        ' cells of the name row, then the approved name. The
                                        ' mismatch can therefore be seen in the trace output
                                        ' before the message box appears.
                                        Trace.WriteLine("===============================================================================================")
                                        ' These traces read columns 1 to 5 of the row. A table
                                        ' with fewer than six columns throws here, and the Catch
                                        ' reports a general read error instead of the name
                                        ' mismatch.
                                        Trace.WriteLine(" zalbefen_langauge.xml_setting_file_name  :0  ::  " & xlm_settings(i, 0))
                                        Trace.WriteLine(" zalbefen_langauge.xml_setting_file_name  :1  ::  " & xlm_settings(i, 1))
                                        Trace.WriteLine(" zalbefen_langauge.xml_setting_file_name  :2  ::  " & xlm_settings(i, 2))
                                        Trace.WriteLine(" zalbefen_langauge.xml_setting_file_name  :3  ::  " & xlm_settings(i, 3))
                                        Trace.WriteLine(" zalbefen_langauge.xml_setting_file_name  :4  ::  " & xlm_settings(i, 4))
                                        Trace.WriteLine(" zalbefen_langauge.xml_setting_file_name  :5  ::  " & xlm_settings(i, 5))
                                        Trace.WriteLine(" ")
                                        ' The ":3" label on this line prints the trimmed approved
                                        ' name, not column 3. It is placed under the file's values
                                        ' so the two can be compared side by side.
                                        Trace.WriteLine("                                       :3  ::  " & Trim(xml_setting_file_name))
                                        Trace.WriteLine("===============================================================================================")
                                        ' MsgBox is modal, so the load waits here until the user
                                        ' dismisses the box. bell(2), the flag and the close-down
                                        ' call run only after that.
                                        MsgBox("XML setting file name does not match the approved settings file name" & vbLf & "Closing application down" & vbLf)
                                        bell(2)
                                        emergency_error_exit_due_to_error = True
                                        ' If close_down_application_safely_subroutine returns, the
                                        ' flag ends the loop only after the rest of this pass has
                                        ' run. The code after the loop, including the hash
                                        ' section, then still runs.
                                        Call close_down_application_safely_subroutine()
                                    End If
                                    ' This DoEvents runs whether or not the names matched. Neither
                                    ' outcome of this row increments xlm_record_read_in.
                                    Application.DoEvents()
                                End If
                            ' Like the address, the rate is read from column 1 only, so it does
                            ' not vary with the chosen language.
                            Case Is = "zalbefen_langauge.system_variables.Default_baud_rate"
                                ' As with the bus address, the raw text is stored before the rate
                                ' is checked.
                                zalbefen_langauge.system_variables.Default_baud_rate = xlm_settings(i, 1)
                                ' CInt throws on text that is not a number, which ends the load
                                ' through the Catch. Only three rates are accepted. 9600 and 19200
                                ' each show a notice box on every load, while 38400 is taken
                                ' silently.
                                Select Case CInt(zalbefen_langauge.system_variables.Default_baud_rate)
                                    ' The cases compare the converted number, so texts such as
                                    ' "09600" or " 9600 " also select this branch. CInt rounds a
                                    ' fraction, so "9600.4" is taken as 9600 as well.
                                    Case 9600
                                        ' The rate is stored before the notice box opens, so it is
                                        ' already in place while the box is still showing.
                                        Serial_communication_baud_rate = 9600
                                        ' This box halts the load until it is dismissed. The rows
                                        ' after this one are applied only then.
                                        MsgBox(" Baud rate in XML settings file : " & zalbefen_langauge.system_variables.Default_baud_rate & vbLf & "This PC program will only communicate with Zalbefen factory modified 9600 Baud light curtians." & vbLf)
                                    Case 19200
                                        Serial_communication_baud_rate = 19200
                                        MsgBox(" Baud rate in XML settings file : " & zalbefen_langauge.system_variables.Default_baud_rate & vbLf & "This PC program will only communicate with Zalbefen factory modified 19200 Baud light curtians." & vbLf)
                                    Case 38400
                                        ' 38400 sets the rate with no notice box, so a file with
                                        ' this rate passes this row without user interaction.
                                        Serial_communication_baud_rate = 38400
                                    Case Else
                                        ' Any other whole number, such as 115200 or 0, lands here.
                                        MsgBox(" Baud rate in XML settings file : " & zalbefen_langauge.system_variables.Default_baud_rate & vbLf & "Is not a supported communications support Baud rate" & vbLf & " Closing down PC application" & vbLf)
                                        ' The close-down call comes before Exit Sub, so whatever
                                        ' that routine does has started before this method returns
                                        ' with the remaining rows unapplied.
                                        Call close_down_application_safely_subroutine()
                                        ' Exit Sub leaves the method at once. The remaining rows,
                                        ' the selected_user_language assignment, the hash report
                                        ' and the hash checks are all skipped, and this row is not
                                        ' counted.
                                        Exit Sub
                                End Select
                                ' Reached only for the three accepted rates.
                                Application.DoEvents()
                                xlm_record_read_in += 1

                            Case Is = "zalbefen_langauge.system_variables.Application_title"
                                ' The title comes from column 1, so it is the same for every
                                ' language.
                                zalbefen_langauge.system_variables.Application_title = xlm_settings(i, 1)
                                ' The form's Application_title is filled from the file's text, and
                                ' the same text stays in zalbefen_langauge.system_variables as
                                ' well.
                                Application_title = zalbefen_langauge.system_variables.Application_title
                                xlm_record_read_in += 1
                                Application.DoEvents()
                            ' The expected whole-file hash is stored when this row is reached but
                            ' compared only after the loop. Its position among the rows therefore
                            ' does not affect the check.
                            Case Is = "zalbefen_langauge.system_variables.file_security_hash"
                                ' The expected file hash comes from column 1, is excluded from
                                ' both hashes and is compared against string_for_file_hash after the loop.
                                zalbefen_langauge.system_variables.file_security_hash = xlm_settings(i, 1)
                                xlm_record_read_in += 1
                            ' This row decides the column for every text row after it. Rows before
                            ' it have already been applied from column 1, so for one language to
                            ' show throughout, this row must sit before the first text row.
                            Case Is = "zalbefen_langauge.system_variables.selected_language"
                                ' The file's text is stored even when the remembered value wins.
                                ' selected_language can therefore differ from the column actually
                                ' used.
                                zalbefen_langauge.system_variables.selected_language = xlm_settings(i, 1)
                                ' A value below 1 means no language has been remembered yet, so
                                ' the file's value is taken and remembered. After that the
                                ' remembered value wins and the file's value is only stored.
                                ' Example: the file says 2 and 3 is remembered, so column 3 is
                                ' used.
                                If xml_written_language_to_use < 1 Then
                                    ' CInt throws on text that is not a number, which ends the
                                    ' load through the Catch.
                                    index_selected_language = CInt(zalbefen_langauge.system_variables.selected_language)
                                    ' This assignment comes before the range test below. A file
                                    ' value outside the range, such as 9 with four languages, is
                                    ' remembered too, and a later call then takes the Else branch
                                    ' with that same value.
                                    xml_written_language_to_use = index_selected_language
                                Else
                                    ' With a value already remembered, the file's text is never
                                    ' converted. A non-numeric selected_language text therefore
                                    ' does not throw on this path.
                                    index_selected_language = xml_written_language_to_use
                                End If
                                ' Any value from 1 through xml_number_of_supported_languages
                                ' inclusive is accepted (column 0 holds the keys). Anything else
                                ' ends the load after this pass.
                                If ((index_selected_language < 1) Or (index_selected_language > xml_number_of_supported_languages)) Then
                                    Trace.WriteLine("===============================================================================================")
                                    ' Str puts a leading space before a non-negative number, so
                                    ' the trace shows " 9" for 9.
                                    Trace.WriteLine(" zalbefen_langauge.system_variables.selected_language  ::  " & Str(index_selected_language))
                                    Trace.WriteLine(" ")
                                    Trace.WriteLine("XML setting file : Language  is not approved ")
                                    Trace.WriteLine(" ")
                                    Trace.WriteLine(" ")
                                    Trace.WriteLine(" ")
                                    Trace.WriteLine("Closing application down")
                                    Trace.WriteLine(" ")
                                    Trace.WriteLine(" ")
                                    Trace.WriteLine("===============================================================================================")
                                    MsgBox("XML setting file : Language  is not approved " & vbLf & "Closing application down" + vbLf)
                                    emergency_error_exit_due_to_error = True
                                    ' The flag is set before this call. If the call returns, the
                                    ' rest of this pass, including UI_DisplayCurrentSettings,
                                    ' still runs before the loop stops.
                                    Call close_down_application_safely_subroutine()
                                Else
                                    ' Counted only when the index passes the range test.
                                    xlm_record_read_in += 1
                                End If
                                Application.DoEvents()
                            ' The help name is read from the chosen language's column, so each
                            ' language can name its own help file.
                            Case Is = "zalbefen_langauge.help_file_name"
                                ' The raw column is traced before the length test, so short or
                                ' empty names also appear in the trace.
                                Trace.WriteLine(" Help file name  :  " & xlm_settings(i, index_selected_language))
                                ' A name of six characters or fewer clears help_file_location but
                                ' leaves the previous help_file_name in place. A longer name is
                                ' combined with Application.StartupPath. A relative name therefore
                                ' points into the program folder, while a rooted name is used as
                                ' it stands.
                                If xlm_settings(i, index_selected_language).Length > 6 Then
                                    zalbefen_langauge.help_file_name = xlm_settings(i, index_selected_language)

                                    ' help_file_name and help_file_location are form fields. The
                                    ' location is built from the name and the program's startup
                                    ' folder.
                                    help_file_name = zalbefen_langauge.help_file_name
                                    ' Example: with the program in folder P, the name
                                    ' "guide_en.chm" gives P\guide_en.chm.
                                    help_file_location = System.IO.Path.Combine(Application.StartupPath, help_file_name)
                                    Application.DoEvents()
                                Else
                                    help_file_location = ""
                                End If
                                ' Counted in both branches, including a name too short to use.
                                xlm_record_read_in += 1
                            ' This fills lanaguage(1) to lanaguage(N) from one row; index 0 is
                            ' left as it was. The active-languages row and the
                            ' selected_user_language assignment after the loop read these names,
                            ' so this row must come before the active-languages row.
                            Case Is = "zalbefen_langauge.lanaguage"
                                ' Reads columns 1 to xml_number_of_supported_languages of this
                                ' row. The table needs that many columns beyond the key, and
                                ' lanaguage needs an entry at each of those indexes, or this
                                ' throws and the Catch ends the load.
                                For j = 1 To xml_number_of_supported_languages
                                    zalbefen_langauge.lanaguage(j) = xlm_settings(i, j)
                                Next
                                xlm_record_read_in += 1
                            Case Is = "zalbefen_langauge.lanaguage_active_ready_for_use"

                                ' this sub .... inputs the language names .... into the language drop down menu
                                ' note that the info onverted is read in passing both language name and order needed
                                ' which is handy as this enables you to set the order in the XML file and select language
                                ' via changing the order in which the areguage iom/pos in the menu is displyed if require in the XMl file 
                                ' or just reodering the language name in a list when undergoing a code alterations.


                                ' Clear all previous Lanaguage selection
                                j = 0
                                ' Clearing first lets a reload rebuild the menu without duplicate
                                ' entries. language_menu_position is set to 0 only at its declaration, so the
                                ' position mapping below assumes this row appears once per call.
                                LanguageToolStripMenuItem.DropDownItems.Clear()
                                ' loop to check if language
                                For j = 1 To xml_number_of_supported_languages
                                    ' Only the exact spellings "Yes", "yes" and "YES" activate a
                                    ' language. Any other text, such as "Y" or " Yes", hides that
                                    ' language from the menu.
                                    zalbefen_langauge.lanaguage_active_ready_for_use(j) = xlm_settings(i, j)
                                    If (zalbefen_langauge.lanaguage_active_ready_for_use(j) = "Yes") Or (zalbefen_langauge.lanaguage_active_ready_for_use(j) = "yes") Or (zalbefen_langauge.lanaguage_active_ready_for_use(j) = "YES") Then
                                        ' Menu positions are packed, while active language columns
                                        ' may have gaps, so lanaguage_active_ready_for_use_index
                                        ' maps each menu position to its column. Example: flags
                                        ' Yes, No, yes, Yes in columns 1 to 4 give menu positions
                                        ' 0, 1, 2 mapped to columns 1, 3, 4.
                                        zalbefen_langauge.lanaguage_active_ready_for_use_index(language_menu_position) = j
                                        ' Adding a string creates a new menu item carrying that
                                        ' language name. No click handler is attached to it in
                                        ' this method.
                                        LanguageToolStripMenuItem.DropDownItems.Add(zalbefen_langauge.lanaguage(j))
                                        ' This bolds the item just added, at position language_menu_position. It
                                        ' matches the chosen language only if the
                                        ' selected_language row came before this row; otherwise
                                        ' the default index 1 is compared.
                                        If j = index_selected_language Then
                                            ' Only the item for the chosen column is made bold.
                                            ' The others keep the font they were created with.
                                            LanguageToolStripMenuItem.DropDownItems(language_menu_position).Font = set_font_size_bold(corrected_font_size(8.25!))
                                        End If
                                        language_menu_position += 1

                                    End If
                                Next
                                ' Unlike most rows, this one is not counted in xlm_record_read_in.
                                Application.DoEvents()
                            ' The value is read with the current language index. This row must
                            ' come after the selected_language row for the expected hash to belong
                            ' to the chosen language; placed earlier, it takes the column 1 hash.
                            Case Is = "zalbefen_langauge.language_security_hash"
                                ' Each language column carries its own expected hash, read with
                                ' the current language index. The row itself is excluded from both
                                ' hashes.
                                zalbefen_langauge.language_security_hash = xlm_settings(i, index_selected_language)
                                xlm_record_read_in += 1
                            ' From here most keys name controls on this form. A key is matched
                            ' literally, so renaming a control in the designer needs the same
                            ' change in the XML key and in the Case string.
                            Case Is = "Me.LanguageToolStripMenuItem.Text"
                                ' This is the caption of the menu that holds the language list
                                ' built by the active-languages row. Changing it leaves the list
                                ' entries alone.
                                LanguageToolStripMenuItem.Text = xlm_settings(i, index_selected_language)
                                xlm_record_read_in += 1
                                Application.DoEvents()

                            Case Is = "zalbefen_langauge.ButtonTextOpenPort"
                                ' The text is kept in zalbefen_langauge for code elsewhere to
                                ' read; the language column used is the one in force when this row
                                ' is reached.
                                zalbefen_langauge.ButtonTextOpenPort = xlm_settings(i, index_selected_language)
                                ' The text is also copied into the form's ButtonTextOpenPort
                                ' field. No control text is changed here.
                                ButtonTextOpenPort = zalbefen_langauge.ButtonTextOpenPort
                                xlm_record_read_in += 1
                                Application.DoEvents()

                            Case Is = "zalbefen_langauge.ButtonTextClosePort"
                                zalbefen_langauge.ButtonTextClosePort = xlm_settings(i, index_selected_language)
                                ' Same as the open-port text: the form field is updated and no
                                ' control text changes here.
                                ButtonTextClosePort = zalbefen_langauge.ButtonTextClosePort
                                xlm_record_read_in += 1
                                Application.DoEvents()
                            ' These texts are only stored in zalbefen_langauge; no control changes
                            ' here.
                            Case Is = "zalbefen_langauge.selectedPortState_closed"
                                zalbefen_langauge.selectedPortState_closed = xlm_settings(i, index_selected_language)
                                xlm_record_read_in += 1
                                Application.DoEvents()
                            Case Is = "zalbefen_langauge.selectedPortState_open"
                                zalbefen_langauge.selectedPortState_open = xlm_settings(i, index_selected_language)
                                xlm_record_read_in += 1
                                Application.DoEvents()
                            Case Is = "zalbefen_langauge.factory_mod_type"
                                zalbefen_langauge.factory_mod_type = xlm_settings(i, index_selected_language)
                                xlm_record_read_in += 1
                                Application.DoEvents()
                            ' Like the other stored texts in this group, this one follows the
                            ' chosen language column, so a value meant to be the same in every
                            ' language must be repeated in every column.
                            Case Is = "zalbefen_langauge.factory_year"
                                zalbefen_langauge.factory_year = xlm_settings(i, index_selected_language)
                                xlm_record_read_in += 1
                                Application.DoEvents()
                            Case Is = "zalbefen_langauge.saveFileDialog1_Title"
                                zalbefen_langauge.saveFileDialog1_Title = xlm_settings(i, index_selected_language)
                                xlm_record_read_in += 1
                                Application.DoEvents()
                            Case Is = "zalbefen_langauge.openFileDialog1_Title"
                                zalbefen_langauge.openFileDialog1_Title = xlm_settings(i, index_selected_language)
                                xlm_record_read_in += 1
                                Application.DoEvents()
                            Case Is = "zalbefen_langauge.zalbefen_file_dialog_1"
                                zalbefen_langauge.zalbefen_file_dialog_1 = xlm_settings(i, index_selected_language)
                                xlm_record_read_in += 1
                                Application.DoEvents()
                            Case Is = "zalbefen_langauge.cycle_time_text"
                                zalbefen_langauge.cycle_time_text = xlm_settings(i, index_selected_language)
                                ' The same text also goes straight onto Label_CTM, so that label
                                ' changes at once.
                                Label_CTM.Text = xlm_settings(i, index_selected_language)
                                xlm_record_read_in += 1
                                Application.DoEvents()
                            Case Is = "zalbefen_langauge.cycle_time_measurment_text"
                                zalbefen_langauge.cycle_time_measurment_text = xlm_settings(i, index_selected_language)
                                xlm_record_read_in += 1
                                Application.DoEvents()
                            ' The comms_text rows are only stored in zalbefen_langauge. Apart from
                            ' 63 and 64 below, none of them changes a control here.
                            Case Is = "zalbefen_langauge.comms_text_1"
                                zalbefen_langauge.comms_text_1 = xlm_settings(i, index_selected_language)
                                xlm_record_read_in += 1
                                Application.DoEvents()
                            Case Is = "zalbefen_langauge.comms_text_2"
                                zalbefen_langauge.comms_text_2 = xlm_settings(i, index_selected_language)
                                xlm_record_read_in += 1
                                Application.DoEvents()
                            Case Is = "zalbefen_langauge.comms_text_3"
                                zalbefen_langauge.comms_text_3 = xlm_settings(i, index_selected_language)
                                xlm_record_read_in += 1
                                Application.DoEvents()
                            Case Is = "zalbefen_langauge.comms_text_4"
                                zalbefen_langauge.comms_text_4 = xlm_settings(i, index_selected_language)
                                xlm_record_read_in += 1
                                Application.DoEvents()
                            Case Is = "zalbefen_langauge.comms_text_5"
                                zalbefen_langauge.comms_text_5 = xlm_settings(i, index_selected_language)
                                xlm_record_read_in += 1
                                Application.DoEvents()
                            Case Is = "zalbefen_langauge.comms_text_6"
                                zalbefen_langauge.comms_text_6 = xlm_settings(i, index_selected_language)
                                xlm_record_read_in += 1
                                Application.DoEvents()
                            Case Is = "zalbefen_langauge.comms_text_7"
                                zalbefen_langauge.comms_text_7 = xlm_settings(i, index_selected_language)
                                xlm_record_read_in += 1
                                Application.DoEvents()
                            ' This key spells 8A with a capital letter, while 8b to 8e use lower
                            ' case. The XML keys must be written exactly as these Case strings
                            ' are.
                            Case Is = "zalbefen_langauge.comms_text_8A"
                                zalbefen_langauge.comms_text_8A = xlm_settings(i, index_selected_language)
                                xlm_record_read_in += 1
                                Application.DoEvents()
                            Case Is = "zalbefen_langauge.comms_text_8b"
                                zalbefen_langauge.comms_text_8b = xlm_settings(i, index_selected_language)
                                xlm_record_read_in += 1
                                Application.DoEvents()
                            Case Is = "zalbefen_langauge.comms_text_8c"
                                zalbefen_langauge.comms_text_8c = xlm_settings(i, index_selected_language)
                                xlm_record_read_in += 1
                                Application.DoEvents()
                            Case Is = "zalbefen_langauge.comms_text_8d"
                                zalbefen_langauge.comms_text_8d = xlm_settings(i, index_selected_language)
                                xlm_record_read_in += 1
                                Application.DoEvents()
                            Case Is = "zalbefen_langauge.comms_text_8e"
                                zalbefen_langauge.comms_text_8e = xlm_settings(i, index_selected_language)
                                xlm_record_read_in += 1
                                Application.DoEvents()
                            Case Is = "zalbefen_langauge.comms_text_9"
                                zalbefen_langauge.comms_text_9 = xlm_settings(i, index_selected_language)
                                xlm_record_read_in += 1
                                Application.DoEvents()
                            Case Is = "zalbefen_langauge.comms_text_10a"
                                zalbefen_langauge.comms_text_10a = xlm_settings(i, index_selected_language)
                                xlm_record_read_in += 1
                                Application.DoEvents()
                            Case Is = "zalbefen_langauge.comms_text_10b"
                                zalbefen_langauge.comms_text_10b = xlm_settings(i, index_selected_language)
                                xlm_record_read_in += 1
                                Application.DoEvents()
                            Case Is = "zalbefen_langauge.comms_text_11"
                                zalbefen_langauge.comms_text_11 = xlm_settings(i, index_selected_language)
                                xlm_record_read_in += 1
                                Application.DoEvents()
                            Case Is = "zalbefen_langauge.comms_text_12a"
                                zalbefen_langauge.comms_text_12a = xlm_settings(i, index_selected_language)
                                xlm_record_read_in += 1
                                Application.DoEvents()
                            Case Is = "zalbefen_langauge.comms_text_12b"
                                zalbefen_langauge.comms_text_12b = xlm_settings(i, index_selected_language)
                                xlm_record_read_in += 1
                                Application.DoEvents()
                            Case Is = "zalbefen_langauge.comms_text_12c"
                                zalbefen_langauge.comms_text_12c = xlm_settings(i, index_selected_language)
                                xlm_record_read_in += 1
                                Application.DoEvents()
                            Case Is = "zalbefen_langauge.comms_text_12d"
                                zalbefen_langauge.comms_text_12d = xlm_settings(i, index_selected_language)
                                xlm_record_read_in += 1
                                Application.DoEvents()
                            Case Is = "zalbefen_langauge.comms_text_13"
                                zalbefen_langauge.comms_text_13 = xlm_settings(i, index_selected_language)
                                xlm_record_read_in += 1
                                Application.DoEvents()
                            Case Is = "zalbefen_langauge.comms_text_14a"
                                zalbefen_langauge.comms_text_14a = xlm_settings(i, index_selected_language)
                                xlm_record_read_in += 1
                                Application.DoEvents()
                            Case Is = "zalbefen_langauge.comms_text_14b"
                                zalbefen_langauge.comms_text_14b = xlm_settings(i, index_selected_language)
                                xlm_record_read_in += 1
                                Application.DoEvents()
                            Case Is = "zalbefen_langauge.comms_text_14c"
                                zalbefen_langauge.comms_text_14c = xlm_settings(i, index_selected_language)
                                xlm_record_read_in += 1
                                Application.DoEvents()
                            Case Is = "zalbefen_langauge.comms_text_15a"
                                zalbefen_langauge.comms_text_15a = xlm_settings(i, index_selected_language)
                                xlm_record_read_in += 1
                                Application.DoEvents()
                            Case Is = "zalbefen_langauge.comms_text_15b"
                                zalbefen_langauge.comms_text_15b = xlm_settings(i, index_selected_language)
                                xlm_record_read_in += 1
                                Application.DoEvents()
                            Case Is = "zalbefen_langauge.comms_text_16a"
                                zalbefen_langauge.comms_text_16a = xlm_settings(i, index_selected_language)
                                xlm_record_read_in += 1
                                Application.DoEvents()
                            Case Is = "zalbefen_langauge.comms_text_16b"
                                zalbefen_langauge.comms_text_16b = xlm_settings(i, index_selected_language)
                                xlm_record_read_in += 1
                                Application.DoEvents()
                            Case Is = "zalbefen_langauge.comms_text_17a"
                                zalbefen_langauge.comms_text_17a = xlm_settings(i, index_selected_language)
                                xlm_record_read_in += 1
                                Application.DoEvents()
                            Case Is = "zalbefen_langauge.comms_text_17b"
                                zalbefen_langauge.comms_text_17b = xlm_settings(i, index_selected_language)
                                xlm_record_read_in += 1
                                Application.DoEvents()
                            Case Is = "zalbefen_langauge.comms_text_17c"
                                zalbefen_langauge.comms_text_17c = xlm_settings(i, index_selected_language)
                                xlm_record_read_in += 1
                                Application.DoEvents()
                            Case Is = "zalbefen_langauge.comms_text_17d"
                                zalbefen_langauge.comms_text_17d = xlm_settings(i, index_selected_language)
                                xlm_record_read_in += 1
                                Application.DoEvents()
                            Case Is = "zalbefen_langauge.comms_text_17e"
                                zalbefen_langauge.comms_text_17e = xlm_settings(i, index_selected_language)
                                xlm_record_read_in += 1
                                Application.DoEvents()
                            Case Is = "zalbefen_langauge.comms_text_18a"
                                zalbefen_langauge.comms_text_18a = xlm_settings(i, index_selected_language)
                                xlm_record_read_in += 1
                                Application.DoEvents()
                            Case Is = "zalbefen_langauge.comms_text_18b"
                                zalbefen_langauge.comms_text_18b = xlm_settings(i, index_selected_language)
                                xlm_record_read_in += 1
                                Application.DoEvents()
                            Case Is = "zalbefen_langauge.comms_text_18c"
                                zalbefen_langauge.comms_text_18c = xlm_settings(i, index_selected_language)
                                xlm_record_read_in += 1
                                Application.DoEvents()
                            Case Is = "zalbefen_langauge.comms_text_19a"
                                zalbefen_langauge.comms_text_19a = xlm_settings(i, index_selected_language)
                                xlm_record_read_in += 1
                                Application.DoEvents()
                            Case Is = "zalbefen_langauge.comms_text_19b"
                                zalbefen_langauge.comms_text_19b = xlm_settings(i, index_selected_language)
                                xlm_record_read_in += 1
                                Application.DoEvents()
                            Case Is = "zalbefen_langauge.comms_text_19c"
                                zalbefen_langauge.comms_text_19c = xlm_settings(i, index_selected_language)
                                xlm_record_read_in += 1
                                Application.DoEvents()
                            Case Is = "zalbefen_langauge.comms_text_20"
                                zalbefen_langauge.comms_text_20 = xlm_settings(i, index_selected_language)
                                xlm_record_read_in += 1
                                Application.DoEvents()
                            Case Is = "zalbefen_langauge.comms_text_21a"
                                zalbefen_langauge.comms_text_21a = xlm_settings(i, index_selected_language)
                                xlm_record_read_in += 1
                                Application.DoEvents()
                            Case Is = "zalbefen_langauge.comms_text_21b"
                                zalbefen_langauge.comms_text_21b = xlm_settings(i, index_selected_language)
                                xlm_record_read_in += 1
                                Application.DoEvents()
                            Case Is = "zalbefen_langauge.comms_text_21c"
                                zalbefen_langauge.comms_text_21c = xlm_settings(i, index_selected_language)
                                xlm_record_read_in += 1
                                Application.DoEvents()
                            Case Is = "zalbefen_langauge.comms_text_21d"
                                zalbefen_langauge.comms_text_21d = xlm_settings(i, index_selected_language)
                                xlm_record_read_in += 1
                                Application.DoEvents()
                            Case Is = "zalbefen_langauge.comms_text_23"
                                zalbefen_langauge.comms_text_23 = xlm_settings(i, index_selected_language)
                                xlm_record_read_in += 1
                                Application.DoEvents()
                            Case Is = "zalbefen_langauge.comms_text_24"
                                zalbefen_langauge.comms_text_24 = xlm_settings(i, index_selected_language)
                                xlm_record_read_in += 1
                                Application.DoEvents()
                            ' Case order carries no meaning here: comms_text_22 comes after 23 and
                            ' 24, and since every key is distinct only one branch can match. Only
                            ' the row order in the XML affects the result.
                            Case Is = "zalbefen_langauge.comms_text_22"
                                zalbefen_langauge.comms_text_22 = xlm_settings(i, index_selected_language)
                                xlm_record_read_in += 1
                                Application.DoEvents()
                            Case Is = "zalbefen_langauge.comms_text_25"
                                zalbefen_langauge.comms_text_25 = xlm_settings(i, index_selected_language)
                                xlm_record_read_in += 1
                                Application.DoEvents()
                            Case Is = "zalbefen_langauge.comms_text_26"
                                zalbefen_langauge.comms_text_26 = xlm_settings(i, index_selected_language)
                                xlm_record_read_in += 1
                                Application.DoEvents()
                            Case Is = "zalbefen_langauge.comms_text_27"
                                zalbefen_langauge.comms_text_27 = xlm_settings(i, index_selected_language)
                                xlm_record_read_in += 1
                                Application.DoEvents()
                            Case Is = "zalbefen_langauge.comms_text_28"
                                zalbefen_langauge.comms_text_28 = xlm_settings(i, index_selected_language)
                                xlm_record_read_in += 1
                                Application.DoEvents()
                            Case Is = "zalbefen_langauge.comms_text_29"
                                zalbefen_langauge.comms_text_29 = xlm_settings(i, index_selected_language)
                                xlm_record_read_in += 1
                                Application.DoEvents()
                            Case Is = "zalbefen_langauge.comms_text_30"
                                zalbefen_langauge.comms_text_30 = xlm_settings(i, index_selected_language)
                                xlm_record_read_in += 1
                                Application.DoEvents()
                            Case Is = "zalbefen_langauge.comms_text_31"
                                zalbefen_langauge.comms_text_31 = xlm_settings(i, index_selected_language)
                                xlm_record_read_in += 1
                                Application.DoEvents()
                            Case Is = "zalbefen_langauge.comms_text_32"
                                zalbefen_langauge.comms_text_32 = xlm_settings(i, index_selected_language)
                                xlm_record_read_in += 1
                                Application.DoEvents()
                            Case Is = "zalbefen_langauge.comms_text_33"
                                zalbefen_langauge.comms_text_33 = xlm_settings(i, index_selected_language)
                                xlm_record_read_in += 1
                                Application.DoEvents()
                            Case Is = "zalbefen_langauge.comms_text_34"
                                zalbefen_langauge.comms_text_34 = xlm_settings(i, index_selected_language)
                                xlm_record_read_in += 1
                                Application.DoEvents()
                            Case Is = "zalbefen_langauge.comms_text_35"
                                zalbefen_langauge.comms_text_35 = xlm_settings(i, index_selected_language)
                                xlm_record_read_in += 1
                                Application.DoEvents()
                            Case Is = "zalbefen_langauge.comms_text_36"
                                zalbefen_langauge.comms_text_36 = xlm_settings(i, index_selected_language)
                                xlm_record_read_in += 1
                                Application.DoEvents()
                            Case Is = "zalbefen_langauge.comms_text_37"
                                zalbefen_langauge.comms_text_37 = xlm_settings(i, index_selected_language)
                                xlm_record_read_in += 1
                                Application.DoEvents()
                            Case Is = "zalbefen_langauge.comms_text_38"
                                zalbefen_langauge.comms_text_38 = xlm_settings(i, index_selected_language)
                                xlm_record_read_in += 1
                                Application.DoEvents()
                            Case Is = "zalbefen_langauge.comms_text_39"
                                zalbefen_langauge.comms_text_39 = xlm_settings(i, index_selected_language)
                                xlm_record_read_in += 1
                                Application.DoEvents()
                            Case Is = "zalbefen_langauge.comms_text_40"
                                zalbefen_langauge.comms_text_40 = xlm_settings(i, index_selected_language)
                                xlm_record_read_in += 1
                                Application.DoEvents()
                            Case Is = "zalbefen_langauge.comms_text_41"
                                zalbefen_langauge.comms_text_41 = xlm_settings(i, index_selected_language)
                                xlm_record_read_in += 1
                                Application.DoEvents()
                            Case Is = "zalbefen_langauge.comms_text_42"
                                zalbefen_langauge.comms_text_42 = xlm_settings(i, index_selected_language)
                                xlm_record_read_in += 1
                                Application.DoEvents()
                            Case Is = "zalbefen_langauge.comms_text_43"
                                zalbefen_langauge.comms_text_43 = xlm_settings(i, index_selected_language)
                                xlm_record_read_in += 1
                                Application.DoEvents()
                            Case Is = "zalbefen_langauge.comms_text_44"
                                zalbefen_langauge.comms_text_44 = xlm_settings(i, index_selected_language)
                                xlm_record_read_in += 1
                                Application.DoEvents()
                            Case Is = "zalbefen_langauge.comms_text_45"
                                zalbefen_langauge.comms_text_45 = xlm_settings(i, index_selected_language)
                                xlm_record_read_in += 1
                                Application.DoEvents()
                            Case Is = "zalbefen_langauge.comms_text_46"
                                zalbefen_langauge.comms_text_46 = xlm_settings(i, index_selected_language)
                                xlm_record_read_in += 1
                                Application.DoEvents()
                            Case Is = "zalbefen_langauge.comms_text_47"
                                zalbefen_langauge.comms_text_47 = xlm_settings(i, index_selected_language)
                                xlm_record_read_in += 1
                                Application.DoEvents()
                            Case Is = "zalbefen_langauge.comms_text_48"
                                zalbefen_langauge.comms_text_48 = xlm_settings(i, index_selected_language)
                                xlm_record_read_in += 1
                                Application.DoEvents()
                            Case Is = "zalbefen_langauge.comms_text_49"
                                zalbefen_langauge.comms_text_49 = xlm_settings(i, index_selected_language)
                                xlm_record_read_in += 1
                                Application.DoEvents()
                            Case Is = "zalbefen_langauge.comms_text_50"
                                zalbefen_langauge.comms_text_50 = xlm_settings(i, index_selected_language)
                                xlm_record_read_in += 1
                                Application.DoEvents()
                            Case Is = "zalbefen_langauge.comms_text_51"
                                zalbefen_langauge.comms_text_51 = xlm_settings(i, index_selected_language)
                                xlm_record_read_in += 1
                                Application.DoEvents()
                            Case Is = "zalbefen_langauge.comms_text_52"
                                zalbefen_langauge.comms_text_52 = xlm_settings(i, index_selected_language)
                                xlm_record_read_in += 1
                                Application.DoEvents()
                            Case Is = "zalbefen_langauge.comms_text_53"
                                zalbefen_langauge.comms_text_53 = xlm_settings(i, index_selected_language)
                                xlm_record_read_in += 1
                                Application.DoEvents()
                            Case Is = "zalbefen_langauge.comms_text_54"
                                zalbefen_langauge.comms_text_54 = xlm_settings(i, index_selected_language)
                                xlm_record_read_in += 1
                                Application.DoEvents()
                            Case Is = "zalbefen_langauge.comms_text_55"
                                zalbefen_langauge.comms_text_55 = xlm_settings(i, index_selected_language)
                                xlm_record_read_in += 1
                                Application.DoEvents()
                            Case Is = "zalbefen_langauge.comms_text_56"
                                zalbefen_langauge.comms_text_56 = xlm_settings(i, index_selected_language)
                                xlm_record_read_in += 1
                                Application.DoEvents()
                            Case Is = "zalbefen_langauge.comms_text_57"
                                zalbefen_langauge.comms_text_57 = xlm_settings(i, index_selected_language)
                                xlm_record_read_in += 1
                                Application.DoEvents()
                            Case Is = "zalbefen_langauge.comms_text_58"
                                zalbefen_langauge.comms_text_58 = xlm_settings(i, index_selected_language)
                                xlm_record_read_in += 1
                                Application.DoEvents()
                            Case Is = "zalbefen_langauge.comms_text_59"
                                zalbefen_langauge.comms_text_59 = xlm_settings(i, index_selected_language)
                                xlm_record_read_in += 1
                                Application.DoEvents()
                            Case Is = "zalbefen_langauge.comms_text_60"
                                zalbefen_langauge.comms_text_60 = xlm_settings(i, index_selected_language)
                                xlm_record_read_in += 1
                                Application.DoEvents()
                            Case Is = "zalbefen_langauge.comms_text_61"
                                zalbefen_langauge.comms_text_61 = xlm_settings(i, index_selected_language)
                                xlm_record_read_in += 1
                                Application.DoEvents()
                            Case Is = "zalbefen_langauge.comms_text_62"
                                zalbefen_langauge.comms_text_62 = xlm_settings(i, index_selected_language)
                                xlm_record_read_in += 1
                                Application.DoEvents()
                            Case Is = "zalbefen_langauge.comms_text_63"
                                zalbefen_langauge.comms_text_63 = xlm_settings(i, index_selected_language)
                                ' Besides being stored, this text is shown at once on Label5.
                                Label5.Text = zalbefen_langauge.comms_text_63
                                xlm_record_read_in += 1
                                Application.DoEvents()
                            Case Is = "zalbefen_langauge.comms_text_64"
                                zalbefen_langauge.comms_text_64 = xlm_settings(i, index_selected_language)
                                ' Besides being stored, this text is shown at once on Label6.
                                Label6.Text = zalbefen_langauge.comms_text_64
                                xlm_record_read_in += 1
                                Application.DoEvents()
                            Case Is = "zalbefen_langauge.comms_text_65"
                                zalbefen_langauge.comms_text_65 = xlm_settings(i, index_selected_language)
                                xlm_record_read_in += 1
                                Application.DoEvents()
                            Case Is = "zalbefen_langauge.comms_text_66"
                                zalbefen_langauge.comms_text_66 = xlm_settings(i, index_selected_language)
                                xlm_record_read_in += 1
                                Application.DoEvents()
                            Case Is = "zalbefen_langauge.comms_text_67"
                                zalbefen_langauge.comms_text_67 = xlm_settings(i, index_selected_language)
                                xlm_record_read_in += 1
                                Application.DoEvents()
                            Case Is = "zalbefen_langauge.comms_text_68"
                                zalbefen_langauge.comms_text_68 = xlm_settings(i, index_selected_language)
                                xlm_record_read_in += 1
                                Application.DoEvents()
                            Case Is = "zalbefen_langauge.comms_text_69"
                                zalbefen_langauge.comms_text_69 = xlm_settings(i, index_selected_language)
                                xlm_record_read_in += 1
                                Application.DoEvents()
                            Case Is = "zalbefen_langauge.comms_text_70"
                                zalbefen_langauge.comms_text_70 = xlm_settings(i, index_selected_language)
                                xlm_record_read_in += 1
                                Application.DoEvents()
                            Case Is = "zalbefen_langauge.comms_text_71"
                                zalbefen_langauge.comms_text_71 = xlm_settings(i, index_selected_language)
                                xlm_record_read_in += 1
                                Application.DoEvents()
                            Case Is = "zalbefen_langauge.comms_text_72"
                                zalbefen_langauge.comms_text_72 = xlm_settings(i, index_selected_language)
                                xlm_record_read_in += 1
                                Application.DoEvents()
                            Case Is = "zalbefen_langauge.comms_text_73"
                                zalbefen_langauge.comms_text_73 = xlm_settings(i, index_selected_language)
                                xlm_record_read_in += 1
                                Application.DoEvents()
                            Case Is = "zalbefen_langauge.comms_text_74"
                                zalbefen_langauge.comms_text_74 = xlm_settings(i, index_selected_language)
                                xlm_record_read_in += 1
                                Application.DoEvents()
                            Case Is = "zalbefen_langauge.comms_text_75"
                                zalbefen_langauge.comms_text_75 = xlm_settings(i, index_selected_language)
                                xlm_record_read_in += 1
                                Application.DoEvents()
                            Case Is = "zalbefen_langauge.comms_text_76"
                                zalbefen_langauge.comms_text_76 = xlm_settings(i, index_selected_language)
                                xlm_record_read_in += 1
                                Application.DoEvents()
                            Case Is = "zalbefen_langauge.comms_text_77"
                                zalbefen_langauge.comms_text_77 = xlm_settings(i, index_selected_language)
                                xlm_record_read_in += 1
                                Application.DoEvents()

                            ' From here the Me.* keys set control captions directly. The value is
                            ' not kept in zalbefen_langauge, so code elsewhere cannot read these
                            ' texts back from it.
                            Case Is = "Me.SerialPortSetUpToolStripMenuItem.Text"
                                SerialPortSetUpToolStripMenuItem.Text = xlm_settings(i, index_selected_language)
                                xlm_record_read_in += 1
                                Application.DoEvents()
                            Case Is = "Me.SearchForZalbefenLightCurtainOnModbusToolStripMenuItem.Text"
                                SearchForZalbefenLightCurtainOnModbusToolStripMenuItem.Text = xlm_settings(i, index_selected_language)
                                xlm_record_read_in += 1
                                Application.DoEvents()
                            Case Is = "Me.MNU_Connect_Disconnect.Text"
                                MNU_Connect_Disconnect.Text = xlm_settings(i, index_selected_language)
                                xlm_record_read_in += 1
                                Application.DoEvents()
                            Case Is = "Me.LoadConfigurationToolStripMenuItem.Text"
                                LoadConfigurationToolStripMenuItem.Text = xlm_settings(i, index_selected_language)
                                xlm_record_read_in += 1
                                Application.DoEvents()
                            Case Is = "Me.SaveConfigurationToolStripMenuItem.Text"
                                SaveConfigurationToolStripMenuItem.Text = xlm_settings(i, index_selected_language)
                                xlm_record_read_in += 1
                                Application.DoEvents()
                            Case Is = "Me.Exit_ToolStripMenuItem.Text"
                                Exit_ToolStripMenuItem.Text = xlm_settings(i, index_selected_language)
                                xlm_record_read_in += 1
                                Application.DoEvents()
                            ' The toolbar buttons take their caption from the file; how a caption
                            ' shows next to any image depends on the button's display style, which
                            ' is set elsewhere.
                            Case Is = "Me.ToolStripButton1.Text"
                                ToolStripButton1.Text = xlm_settings(i, index_selected_language)
                                xlm_record_read_in += 1
                                Application.DoEvents()
                            Case Is = "Me.ToolStripButton2.Text"
                                ToolStripButton2.Text = xlm_settings(i, index_selected_language)
                                xlm_record_read_in += 1
                                Application.DoEvents()
                            Case Is = "Me.OnlineOverviewToolStripMenuItem.Text"
                                OnlineOverviewToolStripMenuItem.Text = xlm_settings(i, index_selected_language)
                                xlm_record_read_in += 1
                                Application.DoEvents()
                            Case Is = "Me.SystemInformationToolStripMenuItem.Text"
                                SystemInformationToolStripMenuItem.Text = xlm_settings(i, index_selected_language)
                                xlm_record_read_in += 1
                                Application.DoEvents()
                            Case Is = "Me.StatusMessagesToolStripMenuItem.Text"
                                StatusMessagesToolStripMenuItem.Text = xlm_settings(i, index_selected_language)
                                xlm_record_read_in += 1
                                Application.DoEvents()
                            Case Is = "Me.TurnOffRecordFunctionClearMemoryToolStripMenuItem.Text"
                                TurnOffRecordFunctionClearMemoryToolStripMenuItem.Text = xlm_settings(i, index_selected_language)
                                xlm_record_read_in += 1
                                Application.DoEvents()
                            Case Is = "Me.DisplayRecordedRxPacketsInDisplayDebugWindowToolStripMenuItem.Text"
                                DisplayRecordedRxPacketsInDisplayDebugWindowToolStripMenuItem.Text = xlm_settings(i, index_selected_language)
                                xlm_record_read_in += 1
                                Application.DoEvents()
                            Case Is = "Me.ClearStoredRxPacketsFromMemoryToolStripMenuItem.Text"
                                ClearStoredRxPacketsFromMemoryToolStripMenuItem.Text = xlm_settings(i, index_selected_language)
                                xlm_record_read_in += 1
                                Application.DoEvents()
                            Case Is = "Me.ShowModulesConnectedToolStripMenuItem.Text"
                                ShowModulesConnectedToolStripMenuItem.Text = xlm_settings(i, index_selected_language)
                                xlm_record_read_in += 1
                                Application.DoEvents()
                            Case Is = "Me.OutputAndFlagsToolStripMenuItem.Text"
                                OutputAndFlagsToolStripMenuItem.Text = xlm_settings(i, index_selected_language)
                                xlm_record_read_in += 1
                                Application.DoEvents()
                            Case Is = "Me.ToolStripDropDownButton1.Text"
                                ToolStripDropDownButton1.Text = xlm_settings(i, index_selected_language)
                                xlm_record_read_in += 1
                                Application.DoEvents()
                            Case Is = "Me.HelpToolStripMenuItem.Text"
                                HelpToolStripMenuItem.Text = xlm_settings(i, index_selected_language)
                                xlm_record_read_in += 1
                                Application.DoEvents()
                            Case Is = "Me.AboutToolStripMenuItem.Text"
                                AboutToolStripMenuItem.Text = xlm_settings(i, index_selected_language)
                                xlm_record_read_in += 1
                                Application.DoEvents()
                            ' Changing a check box's Text does not raise CheckedChanged. This
                            ' caption change therefore sends no write to the curtain through
                            ' CB_Save_to_EEPROM_CheckedChanged.
                            Case Is = "Me.CB_Save_to_EEPROM.Text"
                                CB_Save_to_EEPROM.Text = xlm_settings(i, index_selected_language)
                                xlm_record_read_in += 1
                                Application.DoEvents()
                            ' As with the EEPROM box, only the caption changes. The Checked state,
                            ' and the inversed-display setting it writes, stay as they are.
                            Case Is = "Me.CB_display_inverse.Text"
                                CB_display_inverse.Text = xlm_settings(i, index_selected_language)
                                xlm_record_read_in += 1
                                Application.DoEvents()
                            Case Is = "Me.Label35.Text"
                                Label35.Text = xlm_settings(i, index_selected_language)
                                xlm_record_read_in += 1
                                Application.DoEvents()
                            Case Is = "Me.GB_IO_status.Text"
                                GB_IO_status.Text = xlm_settings(i, index_selected_language)
                                xlm_record_read_in += 1
                                Application.DoEvents()
                            ' LB_CTM is a different control from Label_CTM, which the
                            ' cycle_time_text row sets. A file that translates only one of the two
                            ' keys leaves the other label unchanged.
                            Case Is = "Me.LB_CTM.Text"
                                LB_CTM.Text = xlm_settings(i, index_selected_language)
                                xlm_record_read_in += 1
                                Application.DoEvents()
                            Case Is = "Me.Label73.Text"
                                Label73.Text = xlm_settings(i, index_selected_language)
                                xlm_record_read_in += 1
                                Application.DoEvents()
                            Case Is = "Me.LB_analogue_op.Text"
                                LB_analogue_op.Text = xlm_settings(i, index_selected_language)
                                xlm_record_read_in += 1
                                Application.DoEvents()
                            Case Is = "Me.LB_Analog_OP_1.Text"
                                LB_Analog_OP_1.Text = xlm_settings(i, index_selected_language)
                                xlm_record_read_in += 1
                                Application.DoEvents()
                            Case Is = "Me.LB_Dig_op_1.Text"
                                LB_Dig_op_1.Text = xlm_settings(i, index_selected_language)
                                xlm_record_read_in += 1
                                Application.DoEvents()
                            Case Is = "Me.LB_Dig_ip_1.Text"
                                LB_Dig_ip_1.Text = xlm_settings(i, index_selected_language)
                                xlm_record_read_in += 1
                                Application.DoEvents()
                            Case Is = "Me.LB_Dig_op_3.Text"
                                LB_Dig_op_3.Text = xlm_settings(i, index_selected_language)
                                xlm_record_read_in += 1
                                Application.DoEvents()
                            Case Is = "Me.LB_Dig_op_4.Text"
                                LB_Dig_op_4.Text = xlm_settings(i, index_selected_language)
                                xlm_record_read_in += 1
                                Application.DoEvents()
                            Case Is = "Me.LB_Dig_op_2.Text"
                                LB_Dig_op_2.Text = xlm_settings(i, index_selected_language)
                                xlm_record_read_in += 1
                                Application.DoEvents()
                            Case Is = "Me.Label34.Text"
                                Label34.Text = xlm_settings(i, index_selected_language)
                                xlm_record_read_in += 1
                                Application.DoEvents()
                            Case Is = "Me.Label30.Text"
                                Label30.Text = xlm_settings(i, index_selected_language)
                                xlm_record_read_in += 1
                                Application.DoEvents()
                            Case Is = "Me.TB_gen_setup.Text"
                                TB_gen_setup.Text = xlm_settings(i, index_selected_language)
                                xlm_record_read_in += 1
                                Application.DoEvents()
                            Case Is = "Me.GB_MSCA.Text"
                                GB_MSCA.Text = xlm_settings(i, index_selected_language)
                                xlm_record_read_in += 1
                                Application.DoEvents()
                            Case Is = "Me.BTN_MSCA_WRT.Text"
                                BTN_MSCA_WRT.Text = xlm_settings(i, index_selected_language)
                                xlm_record_read_in += 1
                                Application.DoEvents()
                            Case Is = "Me.BTN_read_MSCA.Text"
                                BTN_read_MSCA.Text = xlm_settings(i, index_selected_language)
                                xlm_record_read_in += 1
                                Application.DoEvents()
                            Case Is = "Me.GB_blanking.Text"
                                GB_blanking.Text = xlm_settings(i, index_selected_language)
                                xlm_record_read_in += 1
                                Application.DoEvents()
                            Case Is = "Me.BTN_write_blanking_DT.Text"
                                BTN_write_blanking_DT.Text = xlm_settings(i, index_selected_language)
                                xlm_record_read_in += 1
                                Application.DoEvents()
                            Case Is = "Me.BTN_read_blanking_DT.Text"
                                BTN_read_blanking_DT.Text = xlm_settings(i, index_selected_language)
                                xlm_record_read_in += 1
                                Application.DoEvents()
                            Case Is = "Me.GroupBox2.Text"
                                GroupBox2.Text = xlm_settings(i, index_selected_language)
                                xlm_record_read_in += 1
                                Application.DoEvents()
                            Case Is = "Me.Label55.Text"
                                Label55.Text = xlm_settings(i, index_selected_language)
                                xlm_record_read_in += 1
                                Application.DoEvents()
                            Case Is = "Me.Label54.Text"
                                Label54.Text = xlm_settings(i, index_selected_language)
                                xlm_record_read_in += 1
                                Application.DoEvents()
                            Case Is = "Me.Label14.Text"
                                Label14.Text = xlm_settings(i, index_selected_language)
                                xlm_record_read_in += 1
                                Application.DoEvents()
                            Case Is = "Me.Label16.Text"
                                Label16.Text = xlm_settings(i, index_selected_language)
                                xlm_record_read_in += 1
                                Application.DoEvents()
                            Case Is = "Me.Label15.Text"
                                Label15.Text = xlm_settings(i, index_selected_language)
                                xlm_record_read_in += 1
                                Application.DoEvents()
                            Case Is = "Me.Label13.Text"
                                Label13.Text = xlm_settings(i, index_selected_language)
                                xlm_record_read_in += 1
                                Application.DoEvents()
                            Case Is = "Me.GroupBox1.Text"
                                GroupBox1.Text = xlm_settings(i, index_selected_language)
                                xlm_record_read_in += 1
                                Application.DoEvents()
                            Case Is = "Me.Label56.Text"
                                Label56.Text = xlm_settings(i, index_selected_language)
                                xlm_record_read_in += 1
                                Application.DoEvents()
                            Case Is = "Me.Label12.Text"
                                Label12.Text = xlm_settings(i, index_selected_language)
                                xlm_record_read_in += 1
                                Application.DoEvents()
                            Case Is = "Me.Label11.Text"
                                Label11.Text = xlm_settings(i, index_selected_language)
                                xlm_record_read_in += 1
                                Application.DoEvents()
                            Case Is = "Me.GB_SCAN_mode.Text"
                                GB_SCAN_mode.Text = xlm_settings(i, index_selected_language)
                                xlm_record_read_in += 1
                                Application.DoEvents()
                            Case Is = "Me.Label4.Text"
                                Label4.Text = xlm_settings(i, index_selected_language)
                                xlm_record_read_in += 1
                                Application.DoEvents()
                            Case Is = "Me.Label1.Text"
                                Label1.Text = xlm_settings(i, index_selected_language)
                                xlm_record_read_in += 1
                                Application.DoEvents()
                            ' Each output page has its own caption key. A missing key leaves that
                            ' page with the text it already had, since unknown or absent keys
                            ' change nothing.
                            Case Is = "Me.TB_A_OP.Text"
                                TB_A_OP.Text = xlm_settings(i, index_selected_language)
                                xlm_record_read_in += 1
                                Application.DoEvents()
                            Case Is = "Me.GB_AN_OP_Debug.Text"
                                GB_AN_OP_Debug.Text = xlm_settings(i, index_selected_language)
                                xlm_record_read_in += 1
                                Application.DoEvents()
                            Case Is = "Me.GB_AN_Filter.Text"
                                GB_AN_Filter.Text = xlm_settings(i, index_selected_language)
                                xlm_record_read_in += 1
                                Application.DoEvents()
                            Case Is = "Me.LB_AN_Running_Average.Text"
                                LB_AN_Running_Average.Text = xlm_settings(i, index_selected_language)
                                xlm_record_read_in += 1
                                Application.DoEvents()
                            Case Is = "Me.BTN_wrt_zero_AN_op.Text"
                                BTN_wrt_zero_AN_op.Text = xlm_settings(i, index_selected_language)
                                xlm_record_read_in += 1
                                Application.DoEvents()
                            Case Is = "Me.LB_AN_5.Text"
                                LB_AN_5.Text = xlm_settings(i, index_selected_language)
                                xlm_record_read_in += 1
                                Application.DoEvents()
                            Case Is = "Me.LB_AN_4.Text"
                                LB_AN_4.Text = xlm_settings(i, index_selected_language)
                                xlm_record_read_in += 1
                                Application.DoEvents()
                            Case Is = "Me.LB_AN_3.Text"
                                LB_AN_3.Text = xlm_settings(i, index_selected_language)
                                xlm_record_read_in += 1
                                Application.DoEvents()
                            Case Is = "Me.GB_AN_OP_FN_sel.Text"
                                GB_AN_OP_FN_sel.Text = xlm_settings(i, index_selected_language)
                                xlm_record_read_in += 1
                                Application.DoEvents()
                            ' Only the caption text of the analogue combo boxes comes from this
                            ' key. Their item lists come from the CBOX_an_structure rows when the
                            ' V17 row is reached.
                            Case Is = "Me.CBOX_AN_ip_high.Text"
                                CBOX_AN_ip_high.Text = xlm_settings(i, index_selected_language)
                                xlm_record_read_in += 1
                                Application.DoEvents()
                            Case Is = "Me.CBOX_AN_ip_low.Text"
                                CBOX_AN_ip_low.Text = xlm_settings(i, index_selected_language)
                                xlm_record_read_in += 1
                                Application.DoEvents()
                            Case Is = "Me.LB_AN_1.Text"
                                LB_AN_1.Text = xlm_settings(i, index_selected_language)
                                xlm_record_read_in += 1
                                Application.DoEvents()
                            Case Is = "Me.LB_AN_2.Text"
                                LB_AN_2.Text = xlm_settings(i, index_selected_language)
                                xlm_record_read_in += 1
                                Application.DoEvents()
                            Case Is = "Me.GB_AN_OP_ENable.Text"
                                GB_AN_OP_ENable.Text = xlm_settings(i, index_selected_language)
                                xlm_record_read_in += 1
                                Application.DoEvents()
                            Case Is = "Me.CB_AN_VI.Text"
                                CB_AN_VI.Text = xlm_settings(i, index_selected_language)
                                xlm_record_read_in += 1
                                Application.DoEvents()
                            Case Is = "Me.Label46.Text"
                                Label46.Text = xlm_settings(i, index_selected_language)
                                xlm_record_read_in += 1
                                Application.DoEvents()
                            Case Is = "Me.Label29.Text"
                                Label29.Text = xlm_settings(i, index_selected_language)
                                xlm_record_read_in += 1
                                Application.DoEvents()
                            Case Is = "Me.Label42.Text"
                                Label42.Text = xlm_settings(i, index_selected_language)
                                xlm_record_read_in += 1
                                Application.DoEvents()
                            Case Is = "Me.TB_DO_1.Text"
                                TB_DO_1.Text = xlm_settings(i, index_selected_language)
                                xlm_record_read_in += 1
                                Application.DoEvents()
                            Case Is = "Me.GB_DIG_1_Debug.Text"
                                GB_DIG_1_Debug.Text = xlm_settings(i, index_selected_language)
                                xlm_record_read_in += 1
                                Application.DoEvents()
                            ' The group boxes for outputs 2 to 4 have no key of their own, so a
                            ' file cannot give them texts that differ from output 1.
                            Case Is = "Me.GB_DIG_1_Delay.Text"
                                ' One key sets the group caption for all four digital outputs, so
                                ' the four cannot carry different texts.
                                GB_DIG_1_Delay.Text = xlm_settings(i, index_selected_language)
                                GB_DIG_2_Delay.Text = xlm_settings(i, index_selected_language)
                                GB_DIG_3_Delay.Text = xlm_settings(i, index_selected_language)
                                GB_DIG_4_Delay.Text = xlm_settings(i, index_selected_language)
                                xlm_record_read_in += 1
                                Application.DoEvents()
                            Case Is = "Me.LBL_DIG_1_Delay.Text"
                                ' One key sets the on-delay label for all four digital outputs.
                                LBL_DIG_1_Delay.Text = xlm_settings(i, index_selected_language)
                                LBL_DIG_2_Delay.Text = xlm_settings(i, index_selected_language)
                                LBL_DIG_3_Delay.Text = xlm_settings(i, index_selected_language)
                                LBL_DIG_4_Delay.Text = xlm_settings(i, index_selected_language)
                                xlm_record_read_in += 1
                                Application.DoEvents()
                            Case Is = "Me.LBL_DIG_1_Delay_off.Text"
                                ' One key sets the off-delay label for all four digital outputs.
                                LBL_DIG_1_Delay_off.Text = xlm_settings(i, index_selected_language)
                                LBL_DIG_2_Delay_off.Text = xlm_settings(i, index_selected_language)
                                LBL_DIG_3_Delay_off.Text = xlm_settings(i, index_selected_language)
                                LBL_DIG_4_Delay_off.Text = xlm_settings(i, index_selected_language)
                                xlm_record_read_in += 1
                                Application.DoEvents()

                            Case Is = "Me.LBL_DIG_1_Delay_Unit.Text"
                                ' One unit text goes on all eight delay-unit labels, on and off,
                                ' for outputs 1 to 4.
                                LBL_DIG_1_Delay_Unit.Text = xlm_settings(i, index_selected_language)
                                LBL_DIG_1_Delay_off_Unit.Text = xlm_settings(i, index_selected_language)
                                LBL_DIG_2_Delay_Unit.Text = xlm_settings(i, index_selected_language)
                                LBL_DIG_2_Delay_off_Unit.Text = xlm_settings(i, index_selected_language)
                                LBL_DIG_3_Delay_Unit.Text = xlm_settings(i, index_selected_language)
                                LBL_DIG_3_Delay_off_Unit.Text = xlm_settings(i, index_selected_language)
                                LBL_DIG_4_Delay_Unit.Text = xlm_settings(i, index_selected_language)
                                LBL_DIG_4_Delay_off_Unit.Text = xlm_settings(i, index_selected_language)
                                xlm_record_read_in += 1
                                Application.DoEvents()
                            ' Setting a radio button's caption leaves its Checked state alone, so
                            ' this row raises no CheckedChanged on the button or its pair.
                            Case Is = "Me.RB_DIG_1_OP_F_L.Text"
                                RB_DIG_1_OP_F_L.Text = xlm_settings(i, index_selected_language)
                                xlm_record_read_in += 1
                                Application.DoEvents()
                            Case Is = "Me.RB_DIG_1_OP_F_H.Text"
                                RB_DIG_1_OP_F_H.Text = xlm_settings(i, index_selected_language)
                                xlm_record_read_in += 1
                                Application.DoEvents()
                            Case Is = "Me.LB_DIG_1_3.Text"
                                LB_DIG_1_3.Text = xlm_settings(i, index_selected_language)
                                xlm_record_read_in += 1
                                Application.DoEvents()
                            Case Is = "Me.GB_DIG_1_OP_F.Text"
                                GB_DIG_1_OP_F.Text = xlm_settings(i, index_selected_language)
                                xlm_record_read_in += 1
                                Application.DoEvents()
                            ' Each digital L box has its own caption key (outputs 1 to 4). No key
                            ' sets the caption of the R boxes; they get only their item lists at
                            ' the V17 row.
                            Case Is = "Me.CBOX_Digital_1_L.Text"
                                CBOX_Digital_1_L.Text = xlm_settings(i, index_selected_language)
                                xlm_record_read_in += 1
                                Application.DoEvents()
                            Case Is = "Me.GB_DIG_1_EN.Text"
                                GB_DIG_1_EN.Text = xlm_settings(i, index_selected_language)
                                xlm_record_read_in += 1
                                Application.DoEvents()
                            Case Is = "Me.LB_DIG_1_1.Text"
                                LB_DIG_1_1.Text = xlm_settings(i, index_selected_language)
                                xlm_record_read_in += 1
                                Application.DoEvents()
                            Case Is = "Me.LB_DIG_1_2.Text"
                                LB_DIG_1_2.Text = xlm_settings(i, index_selected_language)
                                xlm_record_read_in += 1
                                Application.DoEvents()
                            Case Is = "Me.TB_DO_2.Text"
                                TB_DO_2.Text = xlm_settings(i, index_selected_language)
                                xlm_record_read_in += 1
                                Application.DoEvents()
                            Case Is = "Me.GB_DIG_2_Debug.Text"
                                GB_DIG_2_Debug.Text = xlm_settings(i, index_selected_language)
                                xlm_record_read_in += 1
                                Application.DoEvents()
                            Case Is = "Me.RB_DIG_2_OP_F_L.Text"
                                RB_DIG_2_OP_F_L.Text = xlm_settings(i, index_selected_language)
                                xlm_record_read_in += 1
                                Application.DoEvents()
                            Case Is = "Me.RB_DIG_2_OP_F_H.Text"
                                RB_DIG_2_OP_F_H.Text = xlm_settings(i, index_selected_language)
                                xlm_record_read_in += 1
                                Application.DoEvents()
                            ' Labels with numbered names follow the same pattern: the key must
                            ' carry the designer name of the control exactly, number included.
                            Case Is = "Me.Label26.Text"
                                Label26.Text = xlm_settings(i, index_selected_language)
                                xlm_record_read_in += 1
                                Application.DoEvents()
                            Case Is = "Me.GB_DIG_2_OP_F.Text"
                                GB_DIG_2_OP_F.Text = xlm_settings(i, index_selected_language)
                                xlm_record_read_in += 1
                                Application.DoEvents()
                            ' The caption key for output 2's L box; like output 1, its item list
                            ' is replaced later at the V17 row.
                            Case Is = "Me.CBOX_Digital_2_L.Text"
                                CBOX_Digital_2_L.Text = xlm_settings(i, index_selected_language)
                                xlm_record_read_in += 1
                                Application.DoEvents()
                            Case Is = "Me.GB_DIG_2_EN.Text"
                                GB_DIG_2_EN.Text = xlm_settings(i, index_selected_language)
                                xlm_record_read_in += 1
                                Application.DoEvents()
                            Case Is = "Me.Label27.Text"
                                Label27.Text = xlm_settings(i, index_selected_language)
                                xlm_record_read_in += 1
                                Application.DoEvents()
                            Case Is = "Me.Label43.Text"
                                Label43.Text = xlm_settings(i, index_selected_language)
                                xlm_record_read_in += 1
                                Application.DoEvents()
                            Case Is = "Me.TB_DO_3.Text"
                                TB_DO_3.Text = xlm_settings(i, index_selected_language)
                                xlm_record_read_in += 1
                                Application.DoEvents()
                            Case Is = "Me.GB_DIG_3_Debug.Text"
                                GB_DIG_3_Debug.Text = xlm_settings(i, index_selected_language)
                                xlm_record_read_in += 1
                                Application.DoEvents()
                            Case Is = "Me.RB_DIG_3_OP_F_L.Text"
                                RB_DIG_3_OP_F_L.Text = xlm_settings(i, index_selected_language)
                                xlm_record_read_in += 1
                                Application.DoEvents()
                            Case Is = "Me.RB_DIG_3_OP_F_H.Text"
                                RB_DIG_3_OP_F_H.Text = xlm_settings(i, index_selected_language)
                                xlm_record_read_in += 1
                                Application.DoEvents()
                            Case Is = "Me.Label44.Text"
                                Label44.Text = xlm_settings(i, index_selected_language)
                                xlm_record_read_in += 1
                                Application.DoEvents()
                            Case Is = "Me.GB_DIG_3_OP_F.Text"
                                GB_DIG_3_OP_F.Text = xlm_settings(i, index_selected_language)
                                xlm_record_read_in += 1
                                Application.DoEvents()
                            Case Is = "Me.CBOX_Digital_3_L.Text"
                                CBOX_Digital_3_L.Text = xlm_settings(i, index_selected_language)
                                xlm_record_read_in += 1
                                Application.DoEvents()
                            Case Is = "Me.GB_DIG_3_EN.Text"
                                GB_DIG_3_EN.Text = xlm_settings(i, index_selected_language)
                                xlm_record_read_in += 1
                                Application.DoEvents()
                            Case Is = "Me.Label47.Text"
                                Label47.Text = xlm_settings(i, index_selected_language)
                                xlm_record_read_in += 1
                                Application.DoEvents()
                            Case Is = "Me.Label48.Text"
                                Label48.Text = xlm_settings(i, index_selected_language)
                                xlm_record_read_in += 1
                                Application.DoEvents()
                            Case Is = "Me.TB_DO_4.Text"
                                TB_DO_4.Text = xlm_settings(i, index_selected_language)
                                xlm_record_read_in += 1
                                Application.DoEvents()
                            Case Is = "Me.GB_DIG_4_Debug.Text"
                                GB_DIG_4_Debug.Text = xlm_settings(i, index_selected_language)
                                xlm_record_read_in += 1
                                Application.DoEvents()
                            Case Is = "Me.RB_DIG_4_OP_F_L.Text"
                                RB_DIG_4_OP_F_L.Text = xlm_settings(i, index_selected_language)
                                xlm_record_read_in += 1
                                Application.DoEvents()
                            Case Is = "Me.RB_DIG_4_OP_F_H.Text"
                                RB_DIG_4_OP_F_H.Text = xlm_settings(i, index_selected_language)
                                xlm_record_read_in += 1
                                Application.DoEvents()
                            Case Is = "Me.Label49.Text"
                                Label49.Text = xlm_settings(i, index_selected_language)
                                xlm_record_read_in += 1
                                Application.DoEvents()
                            Case Is = "Me.GB_DIG_4_OP_F.Text"
                                GB_DIG_4_OP_F.Text = xlm_settings(i, index_selected_language)
                                xlm_record_read_in += 1
                                Application.DoEvents()
                            Case Is = "Me.CBOX_Digital_4_L.Text"
                                CBOX_Digital_4_L.Text = xlm_settings(i, index_selected_language)
                                xlm_record_read_in += 1
                                Application.DoEvents()
                            Case Is = "Me.GB_DIG_4_EN.Text"
                                GB_DIG_4_EN.Text = xlm_settings(i, index_selected_language)
                                xlm_record_read_in += 1
                                Application.DoEvents()
                            Case Is = "Me.Label50.Text"
                                Label50.Text = xlm_settings(i, index_selected_language)
                                xlm_record_read_in += 1
                                Application.DoEvents()
                            Case Is = "Me.Label51.Text"
                                Label51.Text = xlm_settings(i, index_selected_language)
                                xlm_record_read_in += 1
                                Application.DoEvents()
                            ' This caption key, like the others, is matched only by the exact Case
                            ' string, so a key written with different letter case in the XML falls
                            ' to Case Else.
                            Case Is = "Me.System_info.Text"
                                System_info.Text = xlm_settings(i, index_selected_language)
                                xlm_record_read_in += 1
                                Application.DoEvents()
                            Case Is = "Me.BTN_UPD_RS485_AD.Text"
                                BTN_UPD_RS485_AD.Text = xlm_settings(i, index_selected_language)
                                xlm_record_read_in += 1
                                Application.DoEvents()
                            Case Is = "Me.Label28.Text"
                                Label28.Text = xlm_settings(i, index_selected_language)
                                xlm_record_read_in += 1
                                Application.DoEvents()
                            ' The key keeps the control's spelling "selecte", so the XML must use
                            ' that spelling as well.
                            Case Is = "Me.BT_action_selecte_module_reset.Text"
                                BT_action_selecte_module_reset.Text = xlm_settings(i, index_selected_language)
                                xlm_record_read_in += 1
                                Application.DoEvents()
                            Case Is = "Me.CH1_I2C_ADD.Text"
                                CH1_I2C_ADD.Text = xlm_settings(i, index_selected_language)
                                xlm_record_read_in += 1
                                Application.DoEvents()
                            Case Is = "Me.CH2_MOD_No.Text"
                                CH2_MOD_No.Text = xlm_settings(i, index_selected_language)
                                xlm_record_read_in += 1
                                Application.DoEvents()
                            Case Is = "Me.CH3_MOD_Config.Text"
                                CH3_MOD_Config.Text = xlm_settings(i, index_selected_language)
                                xlm_record_read_in += 1
                                Application.DoEvents()
                            ' The two software-version keys differ in letter case, SOFT_major and
                            ' Soft_minor, and each must match its Case string as written.
                            Case Is = "Me.SOFT_major.Text"
                                SOFT_major.Text = xlm_settings(i, index_selected_language)
                                xlm_record_read_in += 1
                                Application.DoEvents()
                            Case Is = "Me.Soft_minor.Text"
                                Soft_minor.Text = xlm_settings(i, index_selected_language)
                                xlm_record_read_in += 1
                                Application.DoEvents()
                            Case Is = "Me.CH4_Prod_YR.Text"
                                CH4_Prod_YR.Text = xlm_settings(i, index_selected_language)
                                xlm_record_read_in += 1
                                Application.DoEvents()
                            Case Is = "Me.CH5_PROD_WK.Text"
                                CH5_PROD_WK.Text = xlm_settings(i, index_selected_language)
                                xlm_record_read_in += 1
                                Application.DoEvents()
                            Case Is = "Me.CH6_MOD_N0.Text"
                                CH6_MOD_N0.Text = xlm_settings(i, index_selected_language)
                                xlm_record_read_in += 1
                                Application.DoEvents()
                            Case Is = "Me.CH8_Serial_No_B1.Text"
                                CH8_Serial_No_B1.Text = xlm_settings(i, index_selected_language)
                                xlm_record_read_in += 1
                                Application.DoEvents()
                            Case Is = "Me.CH10_Serial_No_B2.Text"
                                CH10_Serial_No_B2.Text = xlm_settings(i, index_selected_language)
                                xlm_record_read_in += 1
                                Application.DoEvents()
                            Case Is = "Me.Label25.Text"
                                Label25.Text = xlm_settings(i, index_selected_language)
                                xlm_record_read_in += 1
                                Application.DoEvents()
                            Case Is = "Me.Label3.Text"
                                Label3.Text = xlm_settings(i, index_selected_language)
                                xlm_record_read_in += 1
                                Application.DoEvents()
                            Case Is = "Me.LB_HW_config.Text"
                                LB_HW_config.Text = xlm_settings(i, index_selected_language)
                                xlm_record_read_in += 1
                                Application.DoEvents()
                            Case Is = "Me.LB_WRTSYS_FAULT_REPORTS.Text"
                                LB_WRTSYS_FAULT_REPORTS.Text = xlm_settings(i, index_selected_language)
                                xlm_record_read_in += 1
                                Application.DoEvents()
                            Case Is = "Me.Label114.Text"
                                Label114.Text = xlm_settings(i, index_selected_language)
                                xlm_record_read_in += 1
                                Application.DoEvents()
                            Case Is = "Me.BTN_WRTSYS_WRT_DATA.Text"
                                BTN_WRTSYS_WRT_DATA.Text = xlm_settings(i, index_selected_language)
                                xlm_record_read_in += 1
                                Application.DoEvents()
                            Case Is = "Me.Label33.Text"
                                Label33.Text = xlm_settings(i, index_selected_language)
                                xlm_record_read_in += 1
                                Application.DoEvents()
                            Case Is = "Me.Label31.Text"
                                Label31.Text = xlm_settings(i, index_selected_language)
                                xlm_record_read_in += 1
                                Application.DoEvents()
                            Case Is = "Me.Label32.Text"
                                Label32.Text = xlm_settings(i, index_selected_language)
                                xlm_record_read_in += 1
                                Application.DoEvents()
                            ' A control caption set here shows at once, since the assignment is
                            ' made directly and DoEvents follows.
                            Case Is = "Me.Search_for_RS485_modbus_device.Text"
                                Search_for_RS485_modbus_device.Text = xlm_settings(i, index_selected_language)
                                xlm_record_read_in += 1
                                Application.DoEvents()
                            Case Is = "Me.Label22.Text"
                                Label22.Text = xlm_settings(i, index_selected_language)
                                xlm_record_read_in += 1
                                Application.DoEvents()
                            Case Is = "Me.BTN_scan_bus.Text"
                                BTN_scan_bus.Text = xlm_settings(i, index_selected_language)
                                xlm_record_read_in += 1
                                Application.DoEvents()
                            Case Is = "Me.Label23.Text"
                                Label23.Text = xlm_settings(i, index_selected_language)
                                xlm_record_read_in += 1
                                Application.DoEvents()
                            ' As with every Me.* row, the button caption comes from the chosen
                            ' language's column. Rows read before the selected_language row use
                            ' column 1.
                            Case Is = "Me.BTN_write_zalbefen_hash_id.Text"
                                BTN_write_zalbefen_hash_id.Text = xlm_settings(i, index_selected_language)
                                xlm_record_read_in += 1
                                Application.DoEvents()
                            Case Is = "Me.STATUS_messages.Text"
                                STATUS_messages.Text = xlm_settings(i, index_selected_language)
                                xlm_record_read_in += 1
                                Application.DoEvents()
                            Case Is = "Me.BTN_CRC_response.Text"
                                BTN_CRC_response.Text = xlm_settings(i, index_selected_language)
                                xlm_record_read_in += 1
                                Application.DoEvents()
                            Case Is = "Me.BTN_clr_status_mess.Text"
                                BTN_clr_status_mess.Text = xlm_settings(i, index_selected_language)
                                xlm_record_read_in += 1
                                Application.DoEvents()
                            Case Is = "Me.GB_status.Text"
                                GB_status.Text = xlm_settings(i, index_selected_language)
                                xlm_record_read_in += 1
                                Application.DoEvents()
                            ' These item texts are only stored here. The combo boxes are rebuilt
                            ' from them when the CBOX_Digital_L_structure_V17 row arrives, so
                            ' every V row must come before that row.
                            Case Is = "zalbefen_langauge.CBOX_an_structure_V0"
                                zalbefen_langauge.CBOX_an_structure_V0 = xlm_settings(i, index_selected_language)
                                xlm_record_read_in += 1
                                Application.DoEvents()
                            Case Is = "zalbefen_langauge.CBOX_an_structure_V1"
                                zalbefen_langauge.CBOX_an_structure_V1 = xlm_settings(i, index_selected_language)
                                xlm_record_read_in += 1
                                Application.DoEvents()
                            Case Is = "zalbefen_langauge.CBOX_an_structure_V2"
                                zalbefen_langauge.CBOX_an_structure_V2 = xlm_settings(i, index_selected_language)
                                xlm_record_read_in += 1
                                Application.DoEvents()
                            Case Is = "zalbefen_langauge.CBOX_an_structure_V3"
                                zalbefen_langauge.CBOX_an_structure_V3 = xlm_settings(i, index_selected_language)
                                xlm_record_read_in += 1
                                Application.DoEvents()
                            Case Is = "zalbefen_langauge.CBOX_an_structure_V4"
                                zalbefen_langauge.CBOX_an_structure_V4 = xlm_settings(i, index_selected_language)
                                xlm_record_read_in += 1
                                Application.DoEvents()
                            Case Is = "zalbefen_langauge.CBOX_an_structure_V5"
                                zalbefen_langauge.CBOX_an_structure_V5 = xlm_settings(i, index_selected_language)
                                xlm_record_read_in += 1
                                Application.DoEvents()
                            Case Is = "zalbefen_langauge.CBOX_an_structure_V6"
                                zalbefen_langauge.CBOX_an_structure_V6 = xlm_settings(i, index_selected_language)
                                xlm_record_read_in += 1
                                Application.DoEvents()
                            Case Is = "zalbefen_langauge.CBOX_an_structure_V7"
                                zalbefen_langauge.CBOX_an_structure_V7 = xlm_settings(i, index_selected_language)
                                xlm_record_read_in += 1
                                Application.DoEvents()
                            Case Is = "zalbefen_langauge.CBOX_an_structure_V8"
                                zalbefen_langauge.CBOX_an_structure_V8 = xlm_settings(i, index_selected_language)
                                xlm_record_read_in += 1
                                Application.DoEvents()
                            Case Is = "zalbefen_langauge.CBOX_an_structure_V9"
                                zalbefen_langauge.CBOX_an_structure_V9 = xlm_settings(i, index_selected_language)
                                xlm_record_read_in += 1
                                Application.DoEvents()
                            Case Is = "zalbefen_langauge.CBOX_an_structure_V10"
                                zalbefen_langauge.CBOX_an_structure_V10 = xlm_settings(i, index_selected_language)
                                xlm_record_read_in += 1
                                Application.DoEvents()
                            Case Is = "zalbefen_langauge.CBOX_an_structure_V11"
                                zalbefen_langauge.CBOX_an_structure_V11 = xlm_settings(i, index_selected_language)
                                xlm_record_read_in += 1
                                Application.DoEvents()
                            Case Is = "zalbefen_langauge.CBOX_an_structure_V12"
                                zalbefen_langauge.CBOX_an_structure_V12 = xlm_settings(i, index_selected_language)
                                xlm_record_read_in += 1
                                Application.DoEvents()
                            Case Is = "zalbefen_langauge.CBOX_an_structure_V13"
                                zalbefen_langauge.CBOX_an_structure_V13 = xlm_settings(i, index_selected_language)
                                xlm_record_read_in += 1
                                Application.DoEvents()
                            Case Is = "zalbefen_langauge.CBOX_an_structure_V14"
                                zalbefen_langauge.CBOX_an_structure_V14 = xlm_settings(i, index_selected_language)
                                xlm_record_read_in += 1
                                Application.DoEvents()
                            ' With firmware 1 to 109 this V15 text is stored but dropped from both
                            ' analogue lists, which then keep V0 to V14.
                            Case Is = "zalbefen_langauge.CBOX_an_structure_V15"
                                zalbefen_langauge.CBOX_an_structure_V15 = xlm_settings(i, index_selected_language)
                                xlm_record_read_in += 1
                                Application.DoEvents()
                            ' The two VI texts fill CB_AN_VI in this order at the V17 row, so V0
                            ' becomes item 0 and V1 item 1.
                            Case Is = "zalbefen_langauge.CBOX_an_VI_structure_V0"
                                zalbefen_langauge.CBOX_an_VI_structure_V0 = xlm_settings(i, index_selected_language)
                                xlm_record_read_in += 1
                                Application.DoEvents()
                            Case Is = "zalbefen_langauge.CBOX_an_VI_structure_V1"
                                zalbefen_langauge.CBOX_an_VI_structure_V1 = xlm_settings(i, index_selected_language)
                                xlm_record_read_in += 1
                                Application.DoEvents()
                            ' The six R texts fill all four digital R boxes at the V17 row. This
                            ' list is never shortened by the firmware check.
                            Case Is = "zalbefen_langauge.CBOX_Digital_R_structure_V0"
                                zalbefen_langauge.CBOX_Digital_R_structure_V0 = xlm_settings(i, index_selected_language)
                                xlm_record_read_in += 1
                                Application.DoEvents()
                            Case Is = "zalbefen_langauge.CBOX_Digital_R_structure_V1"
                                zalbefen_langauge.CBOX_Digital_R_structure_V1 = xlm_settings(i, index_selected_language)
                                xlm_record_read_in += 1
                                Application.DoEvents()
                            Case Is = "zalbefen_langauge.CBOX_Digital_R_structure_V2"
                                zalbefen_langauge.CBOX_Digital_R_structure_V2 = xlm_settings(i, index_selected_language)
                                xlm_record_read_in += 1
                                Application.DoEvents()
                            Case Is = "zalbefen_langauge.CBOX_Digital_R_structure_V3"
                                zalbefen_langauge.CBOX_Digital_R_structure_V3 = xlm_settings(i, index_selected_language)
                                xlm_record_read_in += 1
                                Application.DoEvents()
                            Case Is = "zalbefen_langauge.CBOX_Digital_R_structure_V4"
                                zalbefen_langauge.CBOX_Digital_R_structure_V4 = xlm_settings(i, index_selected_language)
                                xlm_record_read_in += 1
                                Application.DoEvents()
                            Case Is = "zalbefen_langauge.CBOX_Digital_R_structure_V5"
                                zalbefen_langauge.CBOX_Digital_R_structure_V5 = xlm_settings(i, index_selected_language)
                                xlm_record_read_in += 1
                                Application.DoEvents()
                            ' V0 to V16 are stored by these rows. V17 has its own branch further
                            ' down, which stores its text and rebuilds the lists.
                            Case Is = "zalbefen_langauge.CBOX_Digital_L_structure_V0"
                                zalbefen_langauge.CBOX_Digital_L_structure_V0 = xlm_settings(i, index_selected_language)
                                xlm_record_read_in += 1
                                Application.DoEvents()
                            Case Is = "zalbefen_langauge.CBOX_Digital_L_structure_V1"
                                zalbefen_langauge.CBOX_Digital_L_structure_V1 = xlm_settings(i, index_selected_language)
                                xlm_record_read_in += 1
                                Application.DoEvents()
                            Case Is = "zalbefen_langauge.CBOX_Digital_L_structure_V2"
                                zalbefen_langauge.CBOX_Digital_L_structure_V2 = xlm_settings(i, index_selected_language)
                                xlm_record_read_in += 1
                                Application.DoEvents()
                            Case Is = "zalbefen_langauge.CBOX_Digital_L_structure_V3"
                                zalbefen_langauge.CBOX_Digital_L_structure_V3 = xlm_settings(i, index_selected_language)
                                xlm_record_read_in += 1
                                Application.DoEvents()
                            Case Is = "zalbefen_langauge.CBOX_Digital_L_structure_V4"
                                zalbefen_langauge.CBOX_Digital_L_structure_V4 = xlm_settings(i, index_selected_language)
                                xlm_record_read_in += 1
                                Application.DoEvents()
                            Case Is = "zalbefen_langauge.CBOX_Digital_L_structure_V5"
                                zalbefen_langauge.CBOX_Digital_L_structure_V5 = xlm_settings(i, index_selected_language)
                                xlm_record_read_in += 1
                                Application.DoEvents()
                            Case Is = "zalbefen_langauge.CBOX_Digital_L_structure_V6"
                                zalbefen_langauge.CBOX_Digital_L_structure_V6 = xlm_settings(i, index_selected_language)
                                xlm_record_read_in += 1
                                Application.DoEvents()
                            Case Is = "zalbefen_langauge.CBOX_Digital_L_structure_V7"
                                zalbefen_langauge.CBOX_Digital_L_structure_V7 = xlm_settings(i, index_selected_language)
                                xlm_record_read_in += 1
                                Application.DoEvents()
                            Case Is = "zalbefen_langauge.CBOX_Digital_L_structure_V8"
                                zalbefen_langauge.CBOX_Digital_L_structure_V8 = xlm_settings(i, index_selected_language)
                                xlm_record_read_in += 1
                                Application.DoEvents()
                            Case Is = "zalbefen_langauge.CBOX_Digital_L_structure_V9"
                                zalbefen_langauge.CBOX_Digital_L_structure_V9 = xlm_settings(i, index_selected_language)
                                xlm_record_read_in += 1
                                Application.DoEvents()
                            Case Is = "zalbefen_langauge.CBOX_Digital_L_structure_V10"
                                zalbefen_langauge.CBOX_Digital_L_structure_V10 = xlm_settings(i, index_selected_language)
                                xlm_record_read_in += 1
                                Application.DoEvents()
                            Case Is = "zalbefen_langauge.CBOX_Digital_L_structure_V11"
                                zalbefen_langauge.CBOX_Digital_L_structure_V11 = xlm_settings(i, index_selected_language)
                                xlm_record_read_in += 1
                                Application.DoEvents()
                            Case Is = "zalbefen_langauge.CBOX_Digital_L_structure_V12"
                                zalbefen_langauge.CBOX_Digital_L_structure_V12 = xlm_settings(i, index_selected_language)
                                xlm_record_read_in += 1
                                Application.DoEvents()
                            Case Is = "zalbefen_langauge.CBOX_Digital_L_structure_V13"
                                zalbefen_langauge.CBOX_Digital_L_structure_V13 = xlm_settings(i, index_selected_language)
                                xlm_record_read_in += 1
                                Application.DoEvents()
                            Case Is = "zalbefen_langauge.CBOX_Digital_L_structure_V14"
                                zalbefen_langauge.CBOX_Digital_L_structure_V14 = xlm_settings(i, index_selected_language)
                                xlm_record_read_in += 1
                                Application.DoEvents()
                            Case Is = "zalbefen_langauge.CBOX_Digital_L_structure_V15"
                                zalbefen_langauge.CBOX_Digital_L_structure_V15 = xlm_settings(i, index_selected_language)
                                xlm_record_read_in += 1
                                Application.DoEvents()
                            ' The last L text stored without a rebuild. With firmware 1 to 109,
                            ' this V16 text and V17 both drop out of the L lists.
                            Case Is = "zalbefen_langauge.CBOX_Digital_L_structure_V16"
                                zalbefen_langauge.CBOX_Digital_L_structure_V16 = xlm_settings(i, index_selected_language)
                                xlm_record_read_in += 1
                                Application.DoEvents()
                            ' Texts for the port information and port settings dialogs are only
                            ' stored here; no control on this form uses them in this method.
                            Case Is = "zalbefen_langauge.Me_com_port_info_Text"
                                ' These dialog texts follow the chosen language column like the
                                ' other stored texts. They take effect only where other code reads
                                ' them from zalbefen_langauge.
                                zalbefen_langauge.Me_com_port_info_Text = xlm_settings(i, index_selected_language)
                                xlm_record_read_in += 1
                                Application.DoEvents()
                            Case Is = "zalbefen_langauge.Me_com_port_info_btnExit_Text"
                                zalbefen_langauge.Me_com_port_info_btnExit_Text = xlm_settings(i, index_selected_language)
                                xlm_record_read_in += 1
                                Application.DoEvents()
                            Case Is = "zalbefen_langauge.Me_com_port_info_Btn_Save_com_information_Text"
                                zalbefen_langauge.Me_com_port_info_Btn_Save_com_information_Text = xlm_settings(i, index_selected_language)
                                xlm_record_read_in += 1
                                Application.DoEvents()
                            Case Is = "zalbefen_langauge.Me_com_port_info_Run_Test_Text"
                                zalbefen_langauge.Me_com_port_info_Run_Test_Text = xlm_settings(i, index_selected_language)
                                xlm_record_read_in += 1
                                Application.DoEvents()
                            Case Is = "zalbefen_langauge.Me_com_port_info_Label1_Text"
                                zalbefen_langauge.Me_com_port_info_Label1_Text = xlm_settings(i, index_selected_language)
                                xlm_record_read_in += 1
                                Application.DoEvents()
                            Case Is = "zalbefen_langauge.Me_com_port_info_Label2_Text"
                                zalbefen_langauge.Me_com_port_info_Label2_Text = xlm_settings(i, index_selected_language)
                                xlm_record_read_in += 1
                                Application.DoEvents()
                            Case Is = "zalbefen_langauge.Me_com_port_info_rtb_test_op_Text"
                                zalbefen_langauge.Me_com_port_info_rtb_test_op_Text = xlm_settings(i, index_selected_language)
                                xlm_record_read_in += 1
                                Application.DoEvents()
                            Case Is = "zalbefen_langauge.Me_MyPortSettingsDialog_Text"
                                zalbefen_langauge.Me_MyPortSettingsDialog_Text = xlm_settings(i, index_selected_language)
                                xlm_record_read_in += 1
                                Application.DoEvents()
                            Case Is = "zalbefen_langauge.Me_MyPortSettingsDialog_btn_extra_tests_Text"
                                zalbefen_langauge.Me_MyPortSettingsDialog_btn_extra_tests_Text = xlm_settings(i, index_selected_language)
                                xlm_record_read_in += 1
                                Application.DoEvents()
                            Case Is = "zalbefen_langauge.Me_MyPortSettingsDialog_btnCancel_Text"
                                zalbefen_langauge.Me_MyPortSettingsDialog_btnCancel_Text = xlm_settings(i, index_selected_language)
                                xlm_record_read_in += 1
                                Application.DoEvents()
                            Case Is = "zalbefen_langauge.Me_MyPortSettingsDialog_btnOK_Text"
                                zalbefen_langauge.Me_MyPortSettingsDialog_btnOK_Text = xlm_settings(i, index_selected_language)
                                xlm_record_read_in += 1
                                Application.DoEvents()
                            ' Stored only. No control on this form takes this text in this method.
                            Case Is = "zalbefen_langauge.cable_end_text"
                                zalbefen_langauge.cable_end_text = xlm_settings(i, index_selected_language)
                                xlm_record_read_in += 1
                                Application.DoEvents()
                            Case Is = "zalbefen_langauge.CBOX_Digital_L_structure_V17"
                                zalbefen_langauge.CBOX_Digital_L_structure_V17 = xlm_settings(i, index_selected_language)
                                ' Reaching the V17 row rebuilds every option list from the values
                                ' stored so far. Any V row placed after this one in the file is
                                ' left out of the lists until the next load. As built here the
                                ' arrays hold 18, 6 and 16 items.
                                Dim CBOX_Digital_L_structure() As String = New String() {zalbefen_langauge.CBOX_Digital_L_structure_V0, zalbefen_langauge.CBOX_Digital_L_structure_V1, zalbefen_langauge.CBOX_Digital_L_structure_V2, zalbefen_langauge.CBOX_Digital_L_structure_V3, zalbefen_langauge.CBOX_Digital_L_structure_V4, zalbefen_langauge.CBOX_Digital_L_structure_V5, zalbefen_langauge.CBOX_Digital_L_structure_V6, zalbefen_langauge.CBOX_Digital_L_structure_V7, zalbefen_langauge.CBOX_Digital_L_structure_V8, zalbefen_langauge.CBOX_Digital_L_structure_V9, zalbefen_langauge.CBOX_Digital_L_structure_V10, zalbefen_langauge.CBOX_Digital_L_structure_V11, zalbefen_langauge.CBOX_Digital_L_structure_V12, zalbefen_langauge.CBOX_Digital_L_structure_V13, zalbefen_langauge.CBOX_Digital_L_structure_V14, zalbefen_langauge.CBOX_Digital_L_structure_V15, zalbefen_langauge.CBOX_Digital_L_structure_V16, zalbefen_langauge.CBOX_Digital_L_structure_V17}
                                ' Six R items, V0 to V5, used for all four digital R boxes.
                                Dim CBOX_Digital_R_structure() As String = New String() {zalbefen_langauge.CBOX_Digital_R_structure_V0, zalbefen_langauge.CBOX_Digital_R_structure_V1, zalbefen_langauge.CBOX_Digital_R_structure_V2, zalbefen_langauge.CBOX_Digital_R_structure_V3, zalbefen_langauge.CBOX_Digital_R_structure_V4, zalbefen_langauge.CBOX_Digital_R_structure_V5}
                                ' Sixteen analogue items, V0 to V15, before any firmware
                                ' shortening.
                                Dim CBOX_an_structure As String() = New String() {zalbefen_langauge.CBOX_an_structure_V0, zalbefen_langauge.CBOX_an_structure_V1, zalbefen_langauge.CBOX_an_structure_V2, zalbefen_langauge.CBOX_an_structure_V3, zalbefen_langauge.CBOX_an_structure_V4, zalbefen_langauge.CBOX_an_structure_V5, zalbefen_langauge.CBOX_an_structure_V6, zalbefen_langauge.CBOX_an_structure_V7, zalbefen_langauge.CBOX_an_structure_V8, zalbefen_langauge.CBOX_an_structure_V9, zalbefen_langauge.CBOX_an_structure_V10, zalbefen_langauge.CBOX_an_structure_V11, zalbefen_langauge.CBOX_an_structure_V12, zalbefen_langauge.CBOX_an_structure_V13, zalbefen_langauge.CBOX_an_structure_V14, zalbefen_langauge.CBOX_an_structure_V15}
                                ' Firmware numbers 1 to 109 shorten two lists. The digital L list
                                ' keeps V0 to V15 (16 of 18 items) and the analogue list keeps V0
                                ' to V14 (15 of 16 items). A firmware number of 0, or 110 and
                                ' above, keeps the full lists. The number is read when this row is
                                ' handled, so a later change of firmware needs another call to
                                ' rebuild the lists.
                                If (light_curtain_firmwareVersionNumber > 0) And (light_curtain_firmwareVersionNumber < 110) Then
                                    ' Example: firmware 105 gives L boxes with 16 items, indexes 0
                                    ' to 15. Firmware 110 keeps all 18 items, indexes 0 to 17.
                                    CBOX_Digital_L_structure = CBOX_Digital_L_structure.Take(16).ToArray
                                    ' Example: firmware 105 gives analogue boxes with 15 items,
                                    ' indexes 0 to 14. Firmware 0 or 110 keeps 16 items.
                                    CBOX_an_structure = CBOX_an_structure.Take(15).ToArray
                                End If
                                ' The VI list always has two items and is not shortened by the
                                ' firmware check.
                                Dim CBOX_an_VI_structure As String() = New String() {zalbefen_langauge.CBOX_an_VI_structure_V0, zalbefen_langauge.CBOX_an_VI_structure_V1}
                                ' Each box is cleared before refilling so that a reload does not
                                ' append a second copy. Clearing the items also clears the box's
                                ' current selection.
                                CB_AN_VI.Items.Clear()
                                ' AddRange adds the items in array order, so the index of an item
                                ' in the box equals its V number.
                                CB_AN_VI.Items.AddRange(CBOX_an_VI_structure)
                                ' Both analogue boxes share one list, and all four digital
                                ' channels share the same R and L lists. An item's index in a box
                                ' is its position in these arrays, so the order of the V values
                                ' fixes which index each text gets.
                                CBOX_AN_ip_high.Items.Clear()
                                CBOX_AN_ip_high.Items.AddRange(CBOX_an_structure)
                                CBOX_AN_ip_low.Items.Clear()
                                CBOX_AN_ip_low.Items.AddRange(CBOX_an_structure)
                                ' The four digital channels, two boxes each, are refilled one
                                ' after another. A box refilled without the Clear call would hold
                                ' both the old and the new texts.
                                CBOX_Digital_1_R.Items.Clear()
                                CBOX_Digital_1_R.Items.AddRange(CBOX_Digital_R_structure)
                                CBOX_Digital_1_L.Items.Clear()
                                CBOX_Digital_1_L.Items.AddRange(CBOX_Digital_L_structure)
                                CBOX_Digital_2_R.Items.Clear()
                                CBOX_Digital_2_R.Items.AddRange(CBOX_Digital_R_structure)
                                CBOX_Digital_2_L.Items.Clear()
                                CBOX_Digital_2_L.Items.AddRange(CBOX_Digital_L_structure)
                                CBOX_Digital_3_R.Items.Clear()
                                CBOX_Digital_3_R.Items.AddRange(CBOX_Digital_R_structure)
                                CBOX_Digital_3_L.Items.Clear()
                                CBOX_Digital_3_L.Items.AddRange(CBOX_Digital_L_structure)
                                CBOX_Digital_4_R.Items.Clear()
                                CBOX_Digital_4_R.Items.AddRange(CBOX_Digital_R_structure)
                                CBOX_Digital_4_L.Items.Clear()
                                CBOX_Digital_4_L.Items.AddRange(CBOX_Digital_L_structure)
                                ' Counted once for the whole rebuild, not once per box.
                                xlm_record_read_in += 1
                                ' Four DoEvents calls in a row; each one processes the messages
                                ' queued up to that moment, so the refilled boxes can repaint
                                ' before the next row.
                                Application.DoEvents()
                                Application.DoEvents()
                                Application.DoEvents()
                                Application.DoEvents()


                            ' One colour text goes on the three radio buttons of that colour in
                            ' Set_graphics_colours. The same holds for the colour rows below.
                            Case Is = "zalbefen_langauge.Set_graphics_colours_colour_brown_Text"
                                ' Despite the zalbefen_langauge prefix in the key, the text goes
                                ' straight onto the controls of Set_graphics_colours and is not
                                ' stored in zalbefen_langauge.
                                Set_graphics_colours.RB_BM_brown.Text = xlm_settings(i, index_selected_language)
                                Set_graphics_colours.RB_BM_BR_brown.Text = xlm_settings(i, index_selected_language)
                                Set_graphics_colours.RB_BM_Blk_brown.Text = xlm_settings(i, index_selected_language)

                                xlm_record_read_in += 1
                                Application.DoEvents()
                            Case Is = "zalbefen_langauge.Set_graphics_colours_colour_black_Text"
                                Set_graphics_colours.RB_BM_black.Text = xlm_settings(i, index_selected_language)
                                Set_graphics_colours.RB_BM_BR_Black.Text = xlm_settings(i, index_selected_language)
                                Set_graphics_colours.RB_BM_Blk_black.Text = xlm_settings(i, index_selected_language)

                                xlm_record_read_in += 1
                                Application.DoEvents()
                            Case Is = "zalbefen_langauge.Set_graphics_colours_colour_blue_Text"
                                Set_graphics_colours.RB_BM_blue.Text = xlm_settings(i, index_selected_language)
                                Set_graphics_colours.RB_BM_BR_Blue.Text = xlm_settings(i, index_selected_language)
                                Set_graphics_colours.RB_BM_Blk_blue.Text = xlm_settings(i, index_selected_language)
                                xlm_record_read_in += 1
                                Application.DoEvents()
                            Case Is = "zalbefen_langauge.Set_graphics_colours_colour_green_Text"
                                Set_graphics_colours.RB_BM_green.Text = xlm_settings(i, index_selected_language)
                                Set_graphics_colours.RB_BM_BR_Green.Text = xlm_settings(i, index_selected_language)
                                Set_graphics_colours.RB_BM_Blk_green.Text = xlm_settings(i, index_selected_language)
                                xlm_record_read_in += 1
                                Application.DoEvents()
                            Case Is = "zalbefen_langauge.Set_graphics_colours_colour_yellow_Text"
                                Set_graphics_colours.RB_BM_yellow.Text = xlm_settings(i, index_selected_language)
                                Set_graphics_colours.RB_BM_BR_Yellow.Text = xlm_settings(i, index_selected_language)
                                Set_graphics_colours.RB_BM_Blk_yellow.Text = xlm_settings(i, index_selected_language)
                                xlm_record_read_in += 1
                                Application.DoEvents()
                            Case Is = "zalbefen_langauge.Set_graphics_colours_colour_orange_Text"
                                Set_graphics_colours.RB_BM_Orange.Text = xlm_settings(i, index_selected_language)
                                Set_graphics_colours.RB_BM_BR_Orange.Text = xlm_settings(i, index_selected_language)
                                Set_graphics_colours.RB_BM_Blk_orange.Text = xlm_settings(i, index_selected_language)
                                xlm_record_read_in += 1
                                Application.DoEvents()
                            Case Is = "zalbefen_langauge.Set_graphics_colours_colour_red_Text"
                                Set_graphics_colours.RB_BM_red.Text = xlm_settings(i, index_selected_language)
                                Set_graphics_colours.RB_BM_BR_RED.Text = xlm_settings(i, index_selected_language)
                                Set_graphics_colours.RB_BM_Blk_red.Text = xlm_settings(i, index_selected_language)
                                xlm_record_read_in += 1
                                Application.DoEvents()
                            ' Label1 to Label3 here belong to Set_graphics_colours, not to this
                            ' form. Each has its own key.
                            Case Is = "zalbefen_langauge.Set_graphics_colours_Label1_Text"
                                Set_graphics_colours.Label1.Text = xlm_settings(i, index_selected_language)
                                xlm_record_read_in += 1
                                Application.DoEvents()
                            Case Is = "zalbefen_langauge.Set_graphics_colours_Label2_Text"
                                Set_graphics_colours.Label2.Text = xlm_settings(i, index_selected_language)
                                xlm_record_read_in += 1
                                Application.DoEvents()
                            Case Is = "zalbefen_langauge.Set_graphics_colours_Label3_Text"
                                Set_graphics_colours.Label3.Text = xlm_settings(i, index_selected_language)
                                xlm_record_read_in += 1
                                Application.DoEvents()
                            Case Is = "zalbefen_langauge.Set_graphics_colours_BTN_set_colour_close_form_Text"
                                Set_graphics_colours.BTN_set_colour_close_form.Text = xlm_settings(i, index_selected_language)
                                xlm_record_read_in += 1
                                Application.DoEvents()
                            ' Sets the caption of Set_graphics_colours itself, from the chosen
                            ' language column.
                            Case Is = "zalbefen_langauge.Set_graphics_colours_Text"
                                Set_graphics_colours.Text = xlm_settings(i, index_selected_language)
                                xlm_record_read_in += 1
                                Application.DoEvents()
                            Case Is = "zalbefen_langauge.Set_graphics_colours_BTN_default_colours_text"
                                Set_graphics_colours.BTN_default_colours.Text = xlm_settings(i, index_selected_language)
                                xlm_record_read_in += 1
                                Application.DoEvents()
                                '=============================================================================================================================

                            Case Is = "zalbefen_langauge.ColourPreferenceToolStripMenuItem_Text"
                                ' Despite the zalbefen_langauge prefix in its key, this row sets
                                ' the menu caption directly and stores nothing in
                                ' zalbefen_langauge.
                                ColourPreferenceToolStripMenuItem.Text = xlm_settings(i, index_selected_language)
                                xlm_record_read_in += 1
                                Application.DoEvents()
                            ' These two keys are recognised and change nothing. They are not
                            ' counted either.
                            Case Is = "Me.LBL_DIG_1_OP_F_Val.Text"
                            ' Matching these keys keeps them out of Case Else. LBL_DIG_1_OP_F_Val
                            ' and LBL_DIG_1_OP_F_Val2 keep their current text.
                            Case Is = "Me.LBL_DIG_1_OP_F_Val2.Text"
                            Case Else
                                ' Unknown keys are ignored without a trace message, so a misspelt
                                ' key in the XML leaves that control's current text in place.
                                Exit Select
                        End Select
                    Else
                        ' A short key does not end the loop at once. UI_DisplayCurrentSettings
                        ' still runs for this pass, and the loop test then stops on the flag.
                        emergency_error_exit_due_to_error = True
                    End If

                    ' DoEvents processes queued window messages so the form repaints while rows
                    ' are applied. It also lets user input, such as a menu click, run other
                    ' handlers before this load has finished.
                    Application.DoEvents()
                    Application.DoEvents()
                    Application.DoEvents()
                    Application.DoEvents()
                    ' This runs after every row, including the row that set the emergency flag,
                    ' not just once at the end of the load.
                    UI_DisplayCurrentSettings()
                    ' The six calls after UI_DisplayCurrentSettings give queued messages a chance
                    ' to run before the next row is read.
                    Application.DoEvents()
                    Application.DoEvents()
                    Application.DoEvents()
                    Application.DoEvents()
                    Application.DoEvents()
                    Application.DoEvents()
                Catch
                    ' This Catch takes every exception type, including conversion errors from
                    ' CByte and CInt and index errors from short rows or narrow tables.
                    Trace.WriteLine("******************************************************************************")
                    ' A Nothing key concatenates as empty text, so this line still writes. Str
                    ' gives the index with a leading space.
                    Trace.WriteLine("Error : Exception raised when processing : " & xlm_settings(i, 0))
                    Trace.WriteLine("Error : Exception raised when processing :  line number  : " & Str(i))

                    Trace.WriteLine("******************************************************************************")
                    ' These five lines name the rows before the failing one. For a failure at row
                    ' 2, the line for i - 3 reads index -1 and throws. The outer Catch then sets
                    ' XML_error_caught, and the message box below is never shown.
                    Trace.WriteLine("Error : Exception raised when processing : " & Str(i - 1) & " : " & xlm_settings(i - 1, 0))
                    Trace.WriteLine("Error : Exception raised when processing : " & Str(i - 2) & " : " & xlm_settings(i - 2, 0))
                    Trace.WriteLine("Error : Exception raised when processing : " & Str(i - 3) & " : " & xlm_settings(i - 3, 0))
                    Trace.WriteLine("Error : Exception raised when processing : " & Str(i - 4) & " : " & xlm_settings(i - 4, 0))
                    Trace.WriteLine("Error : Exception raised when processing : " & Str(i - 5) & " : " & xlm_settings(i - 5, 0))


                    Trace.WriteLine("******************************************************************************")

                    ' The box is modal, so the load pauses until it is dismissed. XML_error_caught
                    ' is set only after that.
                    MsgBox(vbLf & " Zalbefen Space Scan terminal settings file can not be read " & vbLf & "Error : Exception raised while processing settings file " & vbLf & " Closing down application " & vbLf)
                    ' The Exit Do test just after this Try reads this field, not
                    ' emergency_error_exit_due_to_error.
                    XML_error_caught = True
                End Try
                ' XML_error_caught is a field and is not cleared in this method, so it must be
                ' False on entry. A True value left from an earlier load ends the loop after the
                ' first row.
                If XML_error_caught = True Then
                    ' Exit Do skips i += 1, which is why i still names the failing row when the
                    ' loop ends.
                    Exit Do
                End If
                ' With number_of_xml_record_read_in at 100, the loop stops once i reaches 99. Rows
                ' 0 to 98 are handled and row 99 is not read.
                i += 1
            Loop Until (i >= (number_of_xml_record_read_in - 1)) Or (emergency_error_exit_due_to_error = True)
            ' After a normal finish, i - 1 is the last row handled. After Exit Do, i still points
            ' at the failing row, so this names the row before it. If i is 0 here, the negative
            ' index throws and the outer Catch sets XML_error_caught.
            Trace.WriteLine("Last XMl command read :: " & xlm_settings(i - 1, 0))
        Catch
            ' Only the flag is set here; no message is shown and no close-down is called from this
            ' Catch.
            XML_error_caught = True

        End Try

        hash_report_text = ""

        ' This runs even after a failed load and uses whatever index was reached. If the
        ' selected_language row was never handled, the default of 1 names the first language.
        zalbefen_langauge.selected_user_language = zalbefen_langauge.lanaguage(index_selected_language)

        ' The report below is built only in debug mode. In that mode approve_hash is called here
        ' and again in the security check further down, so each hash is checked twice.
        If language_Debug_hash_files_results_to_show_status_window = True Then
            ' Clearing is wrapped in its own Try with an empty Catch. An exception from clearing
            ' the status box is dropped and the report is still built.
            Try
                RTB_status.Clear()
            Catch
            End Try
            ' The row of E characters opens the report block in the status box; the same line
            ' closes it.
            hash_report_text &= "EEEEEEEEEEEEEEEEEEEEEEEEEEEEEEEEEEEEEEEEEEEEEEEEEEEEEEEEEEEEEEEEEEEEEEEEEEEEEEEE" & vbLf
            ' The sections below test these same lengths. A length of 5 or less shown here means
            ' that hash section is missing from the report.
            hash_report_text &= "string_for_file_hash.Length : " & Str(string_for_file_hash.Length) & vbLf
            hash_report_text &= "string_for_lannguage_hash.Length : " & Str(string_for_language_hash.Length) & vbLf
            hash_report_text &= "Number of xml records read in successfully : " & Str(xlm_record_read_in) & vbLf
            ' This shows i - 1. After a normal finish with a count of 100, i is 99 and 98 is
            ' shown, the index of the last row handled.
            hash_report_text &= "Number of xml record lines read : " & Str(i - 1) & vbLf
            ' Each report section runs only when more than five characters were gathered, so with
            ' hash checking disabled both sections are skipped.
            If string_for_file_hash.Length > 5 Then
                '#####################
                '   File hash here
                '#####################
                generated_hash_digest = ""
                hash_report_text &= vbLf & "Hash for whole file :   "
                ' Lets queued messages run before the digest is computed, so the window stays
                ' responsive while the report is built.
                Application.DoEvents()
                ' The digest text is produced only for the report, so it can be compared with or
                ' copied into the XML. Approval is decided by approve_hash, which is given the raw
                ' concatenated string and the expected hash.
                generated_hash_digest = GenerateHashDigest_mashed(string_for_file_hash, True)
                ' The result here only chooses the report wording. Closing the program on a failed
                ' hash is decided in the separate check after the report.
                If approve_hash(string_for_file_hash, zalbefen_langauge.system_variables.file_security_hash, "Whole file HASH check ") Then
                    hash_report_text &= "Hash Aproved" & vbLf & vbLf
                Else
                    hash_report_text &= "Hash Failed" & vbLf & vbLf
                    hash_report_text &= "Update File hash in XML file !!" & vbLf & vbLf
                End If
                ' The generated digest and the expected value are printed one after the other, so
                ' a mismatch can be compared by eye in the status box.
                hash_report_text &= "Generated HASH for file : " & vbLf & vbLf & generated_hash_digest & vbLf & vbLf
                hash_report_text &= vbLf & vbLf & "XML file zalbefen_langauge.system_variables.file_security_hash : " & vbLf & zalbefen_langauge.system_variables.file_security_hash & vbLf & vbLf
            End If

            hash_report_text &= "------------------------------------------------------------------------------------" & vbLf

            ' This section names the selected language, so the digest shown is the one expected in
            ' that language's column of the language_security_hash row.
            If string_for_language_hash.Length > 5 Then
                '###########################
                ' Language coulomn hash here
                '###########################
                hash_report_text &= vbLf & "Hash for selected language  : " & zalbefen_langauge.lanaguage(index_selected_language) & " : "
                ' The same variable is reused. The whole-file digest text is already in the report
                ' by this point.
                generated_hash_digest = GenerateHashDigest_mashed(string_for_language_hash, True)
                ' The expected value is the one read at the language_security_hash row, taken from
                ' the column that was in force when that row was handled.
                If approve_hash(string_for_language_hash, zalbefen_langauge.language_security_hash, "Language column HASH check") Then
                    hash_report_text &= "Hash Aproved" & vbLf & vbLf
                Else
                    hash_report_text &= "Hash Failed" & vbLf & vbLf
                    hash_report_text &= "Update HASH for language " & zalbefen_langauge.lanaguage(index_selected_language) & " in  XML file !!" & vbLf & vbLf
                End If
                ' The digest is printed under the chosen language's name, which tells which column
                ' of the language_security_hash row it belongs to.
                hash_report_text &= "Generated HASH for language " & zalbefen_langauge.lanaguage(index_selected_language) & " : " & vbLf & generated_hash_digest & vbLf & vbLf
                hash_report_text &= vbLf & vbLf & "XML zalbefen_langauge.language_security_hash : " & vbLf & zalbefen_langauge.language_security_hash & vbLf & vbLf
            End If

            hash_report_text &= "EEEEEEEEEEEEEEEEEEEEEEEEEEEEEEEEEEEEEEEEEEEEEEEEEEEEEEEEEEEEEEEEEEEEEEEEEEEEEEEE" & vbLf
        Else
            ' Without the debug window only the two counts are gathered. Str puts a leading space
            ' before each number.
            hash_report_text &= "Number of xml records read in successfully : " & Str(xlm_record_read_in)
            hash_report_text &= "Number of xml record lines read : " & Str(i - 1)
        End If

        ' VB And evaluates both operands, so approve_hash runs for the file and for the language
        ' even when the first check fails. A failure closes the program only when the debug window
        ' is off. In debug mode the load carries on and the result appears only in the status
        ' report.
        If stop_program_if_there_is_a_security_hash_file_error = True Then
            If Not (approve_hash(string_for_file_hash, zalbefen_langauge.system_variables.file_security_hash, "Whole file HASH check ") And approve_hash(string_for_language_hash, zalbefen_langauge.language_security_hash, "Language column HASH check")) Then
                If language_Debug_hash_files_results_to_show_status_window = False Then
                    MsgBox(vbLf & " Zalbefen Space Scan terminal settings file can not be read " & vbLf & "Error : Exception raised while processing settings file " & vbLf & " Closing down application " & vbLf)
                    ' The close-down call runs only after the user dismisses the modal box above.
                    Call close_down_application_safely_subroutine()
                End If
            End If
        End If

        ' The report is appended after the checks, so it shows the whole outcome in one block. The
        ' status box was cleared earlier in this same debug branch.
        If language_Debug_hash_files_results_to_show_status_window = True Then
            RTB_status.AppendText(hash_report_text)
        End If

    End Sub
#End Region
End Class
