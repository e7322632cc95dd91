Option Strict On
Option Explicit On

Namespace My

    ''' <summary>
    ''' User settings of the raw HID capture library: the interface language its reading threads
    ''' run under.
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

    End Class
End Namespace

Namespace My

    <Global.Microsoft.VisualBasic.HideModuleNameAttribute()>
    Friend Module MySettingsProperty

        Friend ReadOnly Property Settings() As Global.CustomControlPedales.My.MySettings
            Get
                Return Global.CustomControlPedales.My.MySettings.Default
            End Get
        End Property
    End Module
End Namespace
