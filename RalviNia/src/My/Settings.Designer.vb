Option Strict On
Option Explicit On

Namespace My

    ''' <summary>
    ''' The program's settings. UpdateServerRoot is the root folder of the update server; it is set in
    ''' RalviNia.exe.config.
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
         Global.System.Configuration.DefaultSettingValueAttribute("")>
        Public ReadOnly Property UpdateServerRoot() As String
            Get
                Return CType(Me("UpdateServerRoot"), String)
            End Get
        End Property
    End Class

    <Global.Microsoft.VisualBasic.HideModuleNameAttribute()>
    Friend Module MySettingsProperty
        Friend ReadOnly Property Settings() As Global.RalviNia.My.MySettings
            Get
                Return Global.RalviNia.My.MySettings.Default
            End Get
        End Property
    End Module
End Namespace
