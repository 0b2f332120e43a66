' The pictures of the program (My.Resources), embedded in the exe from src/Resources (see the
' EmbeddedResource items of GartaLio.vbproj). Each read gives a new Bitmap, so a caller may draw on it.
Namespace My.Resources

    <Global.Microsoft.VisualBasic.HideModuleNameAttribute()>
    Friend Module Resources

        ''' <summary>Reads the embedded PNG of that name into a Bitmap that does not hold the stream.</summary>
        Private Function embedded_bitmap(name As String) As Global.System.Drawing.Bitmap
            Using s As Global.System.IO.Stream = GetType(Resources).Assembly.GetManifestResourceStream("GartaLio." & name & ".png")
                Using picture As New Global.System.Drawing.Bitmap(s)
                    Return New Global.System.Drawing.Bitmap(picture)
                End Using
            End Using
        End Function

        ''' <summary>The maker's logo shown in the about box.</summary>
        Friend ReadOnly Property Zalbefen_icon() As Global.System.Drawing.Bitmap
            Get
                Return embedded_bitmap("Zalbefen_icon")
            End Get
        End Property

        ''' <summary>Plot background, 300 x 600, RX/TX row at the top (display not inversed).</summary>
        Friend ReadOnly Property Plot_background_V1_down() As Global.System.Drawing.Bitmap
            Get
                Return embedded_bitmap("Plot_background_V1_down")
            End Get
        End Property

        ''' <summary>Plot background, 300 x 600, RX/TX row at the bottom (display inversed).</summary>
        Friend ReadOnly Property Plot_background_V1_up() As Global.System.Drawing.Bitmap
            Get
                Return embedded_bitmap("Plot_background_V1_up")
            End Get
        End Property

    End Module

End Namespace
