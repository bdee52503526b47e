Namespace My

    ''' <summary>
    ''' UpdateAdres: the address the update zip files are fetched from; SilentUpdate.exe.config
    ''' (app.config) can point it elsewhere, such as a local server for trial runs.
    ''' </summary>
    Partial Friend NotInheritable Class MySettings
        Inherits Global.System.Configuration.ApplicationSettingsBase

        Private Shared defaultInstance As MySettings = CType(Global.System.Configuration.ApplicationSettingsBase.Synchronized(New MySettings()), MySettings)

        Public Shared ReadOnly Property [Default]() As MySettings
            Get
                Return defaultInstance
            End Get
        End Property

        <Global.System.Configuration.ApplicationScopedSettingAttribute(),
         Global.System.Configuration.DefaultSettingValueAttribute("https://downloads.example")>
        Public ReadOnly Property UpdateAdres() As String
            Get
                Return CType(Me("UpdateAdres"), String)
            End Get
        End Property
    End Class

    <Global.Microsoft.VisualBasic.HideModuleNameAttribute()>
    Friend Module MySettingsProperty
        Friend ReadOnly Property Settings() As Global.SilentUpdate.My.MySettings
            Get
                Return Global.SilentUpdate.My.MySettings.Default
            End Get
        End Property
    End Module
End Namespace
