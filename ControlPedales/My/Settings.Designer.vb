Option Strict On
Option Explicit On

Namespace My

    ''' <summary>
    ''' User settings of the pedal library: the interface language the reading threads run under
    ''' and the Olympus RS27/RS28 pedal layout.
    ''' </summary>
    Partial Friend NotInheritable Class MySettings
        Inherits Global.System.Configuration.ApplicationSettingsBase

        Private Shared defaultInstance As MySettings = CType(Global.System.Configuration.ApplicationSettingsBase.Synchronized(New MySettings()), MySettings)

        Public Shared ReadOnly Property [Default]() As MySettings
            Get
                Return defaultInstance
            End Get
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),
         Global.System.Configuration.DefaultSettingValueAttribute("en-US")>
        Public Property LenguaInterfaz() As String
            Get
                Return CType(Me("LenguaInterfaz"), String)
            End Get
            Set(ByVal value As String)
                Me("LenguaInterfaz") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),
         Global.System.Configuration.DefaultSettingValueAttribute("False")>
        Public Property OlympusRS28() As Boolean
            Get
                Return CType(Me("OlympusRS28"), Boolean)
            End Get
            Set(ByVal value As Boolean)
                Me("OlympusRS28") = value
            End Set
        End Property
    End Class
End Namespace

Namespace My

    <Global.Microsoft.VisualBasic.HideModuleNameAttribute()>
    Friend Module MySettingsProperty

        Friend ReadOnly Property Settings() As Global.ControlPedales.My.MySettings
            Get
                Return Global.ControlPedales.My.MySettings.Default
            End Get
        End Property
    End Module
End Namespace
