<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Debug_results_form
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.RTB_debug_output_box = New System.Windows.Forms.RichTextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.DTN_debug_window_close = New System.Windows.Forms.Button()
        Me.DTN_Debug_window_clear_display = New System.Windows.Forms.Button()
        Me.LB_buffer_size = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        'RTB_debug_output_box
        '
        Me.RTB_debug_output_box.Location = New System.Drawing.Point(12, 25)
        Me.RTB_debug_output_box.Name = "RTB_debug_output_box"
        Me.RTB_debug_output_box.Size = New System.Drawing.Size(1351, 694)
        Me.RTB_debug_output_box.TabIndex = 0
        Me.RTB_debug_output_box.Text = ""
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(9, 9)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(162, 13)
        Me.Label2.TabIndex = 2
        Me.Label2.Text = "DEBUG Terminal Output window"
        '
        'DTN_debug_window_close
        '
        Me.DTN_debug_window_close.Location = New System.Drawing.Point(329, 729)
        Me.DTN_debug_window_close.Name = "DTN_debug_window_close"
        Me.DTN_debug_window_close.Size = New System.Drawing.Size(215, 25)
        Me.DTN_debug_window_close.TabIndex = 3
        Me.DTN_debug_window_close.Text = "Close window"
        Me.DTN_debug_window_close.UseVisualStyleBackColor = True
        '
        'DTN_Debug_window_clear_display
        '
        Me.DTN_Debug_window_clear_display.Location = New System.Drawing.Point(12, 729)
        Me.DTN_Debug_window_clear_display.Name = "DTN_Debug_window_clear_display"
        Me.DTN_Debug_window_clear_display.Size = New System.Drawing.Size(300, 24)
        Me.DTN_Debug_window_clear_display.TabIndex = 4
        Me.DTN_Debug_window_clear_display.Text = "Clear Display"
        Me.DTN_Debug_window_clear_display.UseVisualStyleBackColor = True
        '
        'LB_buffer_size
        '
        Me.LB_buffer_size.AutoSize = True
        Me.LB_buffer_size.Location = New System.Drawing.Point(365, 9)
        Me.LB_buffer_size.Name = "LB_buffer_size"
        Me.LB_buffer_size.Size = New System.Drawing.Size(59, 13)
        Me.LB_buffer_size.TabIndex = 5
        Me.LB_buffer_size.Text = "Buffer size "
        '
        'Debug_results_form
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.ClientSize = New System.Drawing.Size(555, 765)
        Me.Controls.Add(Me.LB_buffer_size)
        Me.Controls.Add(Me.DTN_Debug_window_clear_display)
        Me.Controls.Add(Me.DTN_debug_window_close)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.RTB_debug_output_box)
        Me.Name = "Debug_results_form"
        Me.Text = "Debug form Window "
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents RTB_debug_output_box As System.Windows.Forms.RichTextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents DTN_debug_window_close As System.Windows.Forms.Button
    Friend WithEvents DTN_Debug_window_clear_display As System.Windows.Forms.Button
    Friend WithEvents LB_buffer_size As System.Windows.Forms.Label
End Class
