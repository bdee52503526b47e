Option Strict On
Option Explicit On

Namespace My

    ' The program's settings: the address of the staff-app service that takes a changed e-mail
    ' address (NorratecModule), by default the one the code names; the .exe.config can point it
    ' elsewhere.
    <Global.System.Runtime.CompilerServices.CompilerGeneratedAttribute()>
    Partial Friend NotInheritable Class MySettings
        Inherits Global.System.Configuration.ApplicationSettingsBase

        Private Shared defaultInstance As MySettings = CType(Global.System.Configuration.ApplicationSettingsBase.Synchronized(New MySettings()), MySettings)

        Public Shared ReadOnly Property [Default]() As MySettings
            Get
                Return defaultInstance
            End Get
        End Property

        <Global.System.Configuration.ApplicationScopedSettingAttribute(),
         Global.System.Configuration.DefaultSettingValueAttribute("https://staffapp-service.example/")>
        Public ReadOnly Property NorratecAdres() As String
            Get
                Return CType(Me("NorratecAdres"), String)
            End Get
        End Property
    End Class
End Namespace

Namespace My

    <Global.Microsoft.VisualBasic.HideModuleNameAttribute()>
    Friend Module MySettingsProperty

        Friend ReadOnly Property Settings() As Global.LS_WerkNemer.My.MySettings
            Get
                Return Global.LS_WerkNemer.My.MySettings.Default
            End Get
        End Property
    End Module
End Namespace
