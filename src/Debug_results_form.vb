' Shows debug output in a rich text box, lets the user clear it or close the window, and trims it
' to its newest half once it exceeds a size cap. A private routine sends all Trace output to a log
' file under the user's application data folder instead of any existing listeners.
Imports System.IO

Public Class Debug_results_form


    Private Sub send_trace_to_log_file()

        Try

            Dim appdata As String = Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData)
            Directory.CreateDirectory(Path.Combine(appdata, "VBdocmanNET"))

            ' FileMode.Create truncates the previous log each time; FileShare.Read lets other
            ' programs read it while it is open.
            Dim logFile As Stream = File.Open(Path.Combine(appdata, "VBdocmanNET\trace_log.txt"), FileMode.Create,
                                         FileAccess.ReadWrite, FileShare.Read)

            Dim logTracer As New TextWriterTraceListener(logFile)

            Try

                ' Errors here are ignored so the listener is still installed.
                If TypeName(logTracer.Writer).Equals("StreamWriter") = True Then
                    CType(logTracer.Writer, StreamWriter).AutoFlush = True
                End If

            Catch ex As Exception

            End Try

            Trace.AutoFlush = True
            ' Clearing first makes the file the only trace listener.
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

        Dim max_kilo_characters As Double = 512
        Dim kept_text_box As New RichTextBox
        Dim max_characters As Integer : max_characters = 0

        ' 512 × 1024 gives a cap of 524,288 characters.
        max_characters = max_kilo_characters * 1024

        Dim SaveAmount As Integer

        Try

            LB_buffer_size.Text = " Buffer size : " & Str$(Len(RTB_debug_output_box.Text)) & " Bytes "

            If Len(RTB_debug_output_box.Text) > max_characters Then

                ' Keeps 262,144 characters from the end, so the newest output survives.
                SaveAmount = Int(max_characters / 2)

                RTB_debug_output_box.Select(RTB_debug_output_box.TextLength - SaveAmount + 1,
                                            SaveAmount)

                kept_text_box.Rtf = RTB_debug_output_box.SelectedRtf

                RTB_debug_output_box.Clear()
                ' Setting Rtf fires TextChanged again, but the text is now under the cap, so it is
                ' not trimmed again.
                RTB_debug_output_box.Rtf = kept_text_box.Rtf

                RTB_debug_output_box.SelectionStart = RTB_debug_output_box.TextLength

            End If

        Catch ex As StackOverflowException
            RTB_debug_output_box.Clear()
        Catch ex As Exception
            RTB_debug_output_box.Clear()
        Finally
            kept_text_box.Dispose()
        End Try

    End Sub

    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()

    End Sub


End Class
