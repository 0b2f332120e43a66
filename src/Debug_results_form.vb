Imports System.IO

Public Class Debug_results_form


    Private Sub file_dialog_method()

        Try

            Dim appdata As String = Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData)
            Directory.CreateDirectory(Path.Combine(appdata, "VBdocmanNET"))

            ' FileMode.Create empties any earlier log; FileShare.Read lets other programs read it
            ' while open.
            Dim logFile As Stream = File.Open(Path.Combine(appdata, "VBdocmanNET\trace_log.txt"), FileMode.Create,
                                         FileAccess.ReadWrite, FileShare.Read)

            Dim logTracer As New TextWriterTraceListener(logFile)

            Try

                If TypeName(logTracer.Writer).Equals("StreamWriter") = True Then
                    CType(logTracer.Writer, StreamWriter).AutoFlush = True
                End If

            Catch ex As Exception

            End Try

            Trace.AutoFlush = True
            ' Clearing first sends trace output only to this file.
            Trace.Listeners.Clear()
            Trace.Listeners.Add(logTracer)

        Catch ex As Exception

        End Try

    End Sub
    Private Sub DTN_Debug_window_clear_display_Click(sender As Object, e As EventArgs) Handles DTN_Debug_window_clear_display.Click
        RTB_debug_output_box.Clear()
    End Sub

    Private Sub DTN_debug_window_close_Click(sender As Object, e As EventArgs) Handles DTN_debug_window_close.Click
        Me.Close()
    End Sub


    Private Sub DTN_Debug_window_clear_if_full(sender As Object, e As EventArgs) Handles RTB_debug_output_box.TextChanged

        Dim twentyMB As Double = 512
        Dim School_RB As New RichTextBox
        Dim MaxBytes_Size As Integer : MaxBytes_Size = 0

        ' 512 * 1024 = 524288; Len counts characters, not bytes.
        MaxBytes_Size = twentyMB * 1024

        Dim SaveAmount As Integer

        Try

            LB_buffer_size.Text = " Buffer size : " & Str$(Len(RTB_debug_output_box.Text)) & " Bytes "

            If Len(RTB_debug_output_box.Text) > MaxBytes_Size Then

                ' Keeps 262144 characters, the newest half of the limit.
                SaveAmount = Int(MaxBytes_Size / 2)

                RTB_debug_output_box.Select(RTB_debug_output_box.TextLength - SaveAmount + 1,
                                            SaveAmount)

                ' Copying through SelectedRtf keeps the formatting of the kept text.
                School_RB.Rtf = RTB_debug_output_box.SelectedRtf

                RTB_debug_output_box.Clear()
                ' Setting Rtf raises TextChanged again, but the shorter text is below the limit,
                ' so no second trim happens.
                RTB_debug_output_box.Rtf = School_RB.Rtf

                RTB_debug_output_box.SelectionStart = RTB_debug_output_box.TextLength

            End If

        Catch ex As StackOverflowException
            RTB_debug_output_box.Clear()
        Catch ex As Exception
            RTB_debug_output_box.Clear()
        Finally
            School_RB.Dispose()
        End Try

    End Sub

    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()

    End Sub


End Class
