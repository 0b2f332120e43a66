' The user settings of the program (My.Settings; Mainform.Start_close_and_port_settings.vb reaches the same object as
' Settings.Default through the project import Settings = GartaLio.My.MySettings).
Namespace My

    Partial Friend NotInheritable Class MySettings
        Inherits Global.System.Configuration.ApplicationSettingsBase

        Private Shared defaultInstance As MySettings = CType(Global.System.Configuration.ApplicationSettingsBase.Synchronized(New MySettings()), MySettings)

#If _MyType = "WindowsForms" Then
        Private Shared addedHandler As Boolean
        Private Shared addedHandlerLockObject As New Object

        ''' <summary>Saves the settings when the program ends, if My.Application.SaveMySettingsOnExit.</summary>
        Private Shared Sub AutoSaveSettings(sender As Object, e As Global.System.EventArgs)
            If My.Application.SaveMySettingsOnExit Then
                My.Settings.Save()
            End If
        End Sub
#End If

        Public Shared ReadOnly Property [Default]() As MySettings
            Get
#If _MyType = "WindowsForms" Then
                If Not addedHandler Then
                    SyncLock addedHandlerLockObject
                        If Not addedHandler Then
                            AddHandler My.Application.Shutdown, AddressOf AutoSaveSettings
                            addedHandler = True
                        End If
                    End SyncLock
                End If
#End If
                Return defaultInstance
            End Get
        End Property

        ''' <summary>
        ''' Mono writes a setting that still holds its default as an empty text, which reads back as
        ''' Color.Empty or 0: every value is given once more, so that it is written out as it is.
        ''' </summary>
        Public Overrides Sub Save()
            For Each setting As Global.System.Configuration.SettingsProperty In Me.Properties
                Me(setting.Name) = Me(setting.Name)
            Next
            MyBase.Save()
        End Sub

        ''' <summary>Language column of the language file chosen by the user (0 = none chosen yet).</summary>
        <Global.System.Configuration.UserScopedSettingAttribute(), Global.System.Configuration.DefaultSettingValueAttribute("0")>
        Public Property xml_language_setting_index() As Integer
            Get
                Return CType(Me("xml_language_setting_index"), Integer)
            End Get
            Set(value As Integer)
                Me("xml_language_setting_index") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), Global.System.Configuration.DefaultSettingValueAttribute("Green")>
        Public Property Beams_made_colour() As Global.System.Drawing.Color
            Get
                Return CType(Me("Beams_made_colour"), Global.System.Drawing.Color)
            End Get
            Set(value As Global.System.Drawing.Color)
                Me("Beams_made_colour") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), Global.System.Configuration.DefaultSettingValueAttribute("Red")>
        Public Property Beams_broken_colour() As Global.System.Drawing.Color
            Get
                Return CType(Me("Beams_broken_colour"), Global.System.Drawing.Color)
            End Get
            Set(value As Global.System.Drawing.Color)
                Me("Beams_broken_colour") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), Global.System.Configuration.DefaultSettingValueAttribute("Blue")>
        Public Property Beams_blanked_colour() As Global.System.Drawing.Color
            Get
                Return CType(Me("Beams_blanked_colour"), Global.System.Drawing.Color)
            End Get
            Set(value As Global.System.Drawing.Color)
                Me("Beams_blanked_colour") = value
            End Set
        End Property

        ''' <summary>The saved port: by default the first USB serial adapter of a Linux machine (also the virtual cable's end).</summary>
        <Global.System.Configuration.UserScopedSettingAttribute(), Global.System.Configuration.DefaultSettingValueAttribute("/dev/ttyUSB0")>
        Public Property ComPort() As String
            Get
                Return CType(Me("ComPort"), String)
            End Get
            Set(value As String)
                Me("ComPort") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), Global.System.Configuration.DefaultSettingValueAttribute("9600")>
        Public Property BitRate() As Integer
            Get
                Return CType(Me("BitRate"), Integer)
            End Get
            Set(value As Integer)
                Me("BitRate") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), Global.System.Configuration.DefaultSettingValueAttribute("None")>
        Public Property Handshaking() As Global.System.IO.Ports.Handshake
            Get
                Return CType(Me("Handshaking"), Global.System.IO.Ports.Handshake)
            End Get
            Set(value As Global.System.IO.Ports.Handshake)
                Me("Handshaking") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), Global.System.Configuration.DefaultSettingValueAttribute("False")>
        Public Property OpenComPortOnStartup() As Boolean
            Get
                Return CType(Me("OpenComPortOnStartup"), Boolean)
            End Get
            Set(value As Boolean)
                Me("OpenComPortOnStartup") = value
            End Set
        End Property
    End Class

    ''' <summary>Gives My.Settings.</summary>
    <Global.Microsoft.VisualBasic.HideModuleNameAttribute()>
    Friend Module MySettingsProperty
        Friend ReadOnly Property Settings() As Global.GartaLio.My.MySettings
            Get
                Return Global.GartaLio.My.MySettings.Default
            End Get
        End Property
    End Module

End Namespace
