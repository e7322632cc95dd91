Option Strict On
Option Explicit On

Namespace My

    ''' <summary>
    ''' User settings of Octopus.exe (saved per user; kept on exit and by each Save). ListaConfiguracion
    ''' and ConfiguracionesDispositivos hold the pedal configurations and are stored as XML. SmtpHost
    ''' and SmtpPort name the mail server the report window sends through.
    ''' </summary>
    Partial Friend NotInheritable Class MySettings
        Inherits Global.System.Configuration.ApplicationSettingsBase

        Private Shared defaultInstance As MySettings = CType(Global.System.Configuration.ApplicationSettingsBase.Synchronized(New MySettings()), MySettings)

#If _MyType = "WindowsForms" Then
        Private Shared addedHandler As Boolean

        Private Shared addedHandlerLockObject As New Object

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>
        Private Shared Sub AutoSaveSettings(sender As Global.System.Object, e As Global.System.EventArgs)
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
         Global.System.Configuration.DefaultSettingValueAttribute("-999")>
        Public Property primeraEjecucion() As Integer
            Get
                Return CType(Me("primeraEjecucion"), Integer)
            End Get
            Set(ByVal value As Integer)
                Me("primeraEjecucion") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),
         Global.System.Configuration.DefaultSettingValueAttribute("")>
        Public Property UltimaActualizacion() As String
            Get
                Return CType(Me("UltimaActualizacion"), String)
            End Get
            Set(ByVal value As String)
                Me("UltimaActualizacion") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),
         Global.System.Configuration.DefaultSettingValueAttribute("0")>
        Public Property ProxyOption() As Integer
            Get
                Return CType(Me("ProxyOption"), Integer)
            End Get
            Set(ByVal value As Integer)
                Me("ProxyOption") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),
         Global.System.Configuration.DefaultSettingValueAttribute("http://localhost:8080/")>
        Public Property ProxyHost() As Global.System.Uri
            Get
                Return CType(Me("ProxyHost"), Global.System.Uri)
            End Get
            Set(ByVal value As Global.System.Uri)
                Me("ProxyHost") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),
         Global.System.Configuration.DefaultSettingValueAttribute("")>
        Public Property ProxyUser() As String
            Get
                Return CType(Me("ProxyUser"), String)
            End Get
            Set(ByVal value As String)
                Me("ProxyUser") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),
         Global.System.Configuration.DefaultSettingValueAttribute("")>
        Public Property ProxyPassword() As String
            Get
                Return CType(Me("ProxyPassword"), String)
            End Get
            Set(ByVal value As String)
                Me("ProxyPassword") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),
         Global.System.Configuration.DefaultSettingValueAttribute("8080")>
        Public Property ProxyPort() As String
            Get
                Return CType(Me("ProxyPort"), String)
            End Get
            Set(ByVal value As String)
                Me("ProxyPort") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),
         Global.System.Configuration.DefaultSettingValueAttribute("True")>
        Public Property ProxyDefaultAuthentification() As Boolean
            Get
                Return CType(Me("ProxyDefaultAuthentification"), Boolean)
            End Get
            Set(ByVal value As Boolean)
                Me("ProxyDefaultAuthentification") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),
         Global.System.Configuration.DefaultSettingValueAttribute("True")>
        Public Property CheckedProxyUsuarioWindows() As Boolean
            Get
                Return CType(Me("CheckedProxyUsuarioWindows"), Boolean)
            End Get
            Set(ByVal value As Boolean)
                Me("CheckedProxyUsuarioWindows") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),
         Global.System.Configuration.DefaultSettingValueAttribute("1")>
        Public Property NumeroPalabras() As Integer
            Get
                Return CType(Me("NumeroPalabras"), Integer)
            End Get
            Set(ByVal value As Integer)
                Me("NumeroPalabras") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),
         Global.System.Configuration.DefaultSettingValueAttribute("Personalizado")>
        Public Property ModoFuncionamiento() As Global.ConfiguracionTeclas.Modo
            Get
                Return CType(Me("ModoFuncionamiento"), Global.ConfiguracionTeclas.Modo)
            End Get
            Set(ByVal value As Global.ConfiguracionTeclas.Modo)
                Me("ModoFuncionamiento") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),
         Global.System.Configuration.DefaultSettingValueAttribute("Flotante")>
        Public Property ModoVista() As Global.ConfiguracionTeclas.ModoVista
            Get
                Return CType(Me("ModoVista"), Global.ConfiguracionTeclas.ModoVista)
            End Get
            Set(ByVal value As Global.ConfiguracionTeclas.ModoVista)
                Me("ModoVista") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),
         Global.System.Configuration.SettingsSerializeAsAttribute(Global.System.Configuration.SettingsSerializeAs.Xml)>
        Public Property ListaConfiguracion() As Global.System.Collections.Generic.List(Of Global.ConfiguracionTeclas.ConfiguracionTecla)
            Get
                Return CType(Me("ListaConfiguracion"), Global.System.Collections.Generic.List(Of Global.ConfiguracionTeclas.ConfiguracionTecla))
            End Get
            Set(ByVal value As Global.System.Collections.Generic.List(Of Global.ConfiguracionTeclas.ConfiguracionTecla))
                Me("ListaConfiguracion") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),
         Global.System.Configuration.SettingsSerializeAsAttribute(Global.System.Configuration.SettingsSerializeAs.Xml)>
        Public Property ConfiguracionesDispositivos() As Global.System.Collections.Generic.List(Of Global.Octopus.CListaConfiguracionTeclas)
            Get
                Return CType(Me("ConfiguracionesDispositivos"), Global.System.Collections.Generic.List(Of Global.Octopus.CListaConfiguracionTeclas))
            End Get
            Set(ByVal value As Global.System.Collections.Generic.List(Of Global.Octopus.CListaConfiguracionTeclas))
                Me("ConfiguracionesDispositivos") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),
         Global.System.Configuration.DefaultSettingValueAttribute("True")>
        Public Property DetectarDragonCheck() As Boolean
            Get
                Return CType(Me("DetectarDragonCheck"), Boolean)
            End Get
            Set(ByVal value As Boolean)
                Me("DetectarDragonCheck") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),
         Global.System.Configuration.DefaultSettingValueAttribute("True")>
        Public Property MostrarBarraTítulo() As Boolean
            Get
                Return CType(Me("MostrarBarraTítulo"), Boolean)
            End Get
            Set(ByVal value As Boolean)
                Me("MostrarBarraTítulo") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),
         Global.System.Configuration.DefaultSettingValueAttribute("False")>
        Public Property SiempreArriba() As Boolean
            Get
                Return CType(Me("SiempreArriba"), Boolean)
            End Get
            Set(ByVal value As Boolean)
                Me("SiempreArriba") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),
         Global.System.Configuration.DefaultSettingValueAttribute("False")>
        Public Property SeleccionarPrimeraSugerencia() As Boolean
            Get
                Return CType(Me("SeleccionarPrimeraSugerencia"), Boolean)
            End Get
            Set(ByVal value As Boolean)
                Me("SeleccionarPrimeraSugerencia") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),
         Global.System.Configuration.DefaultSettingValueAttribute("True")>
        Public Property IniciarConWindows() As Boolean
            Get
                Return CType(Me("IniciarConWindows"), Boolean)
            End Get
            Set(ByVal value As Boolean)
                Me("IniciarConWindows") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),
         Global.System.Configuration.DefaultSettingValueAttribute("True")>
        Public Property statusIconBar() As Boolean
            Get
                Return CType(Me("statusIconBar"), Boolean)
            End Get
            Set(ByVal value As Boolean)
                Me("statusIconBar") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),
         Global.System.Configuration.DefaultSettingValueAttribute("True")>
        Public Property statusIconBig() As Boolean
            Get
                Return CType(Me("statusIconBig"), Boolean)
            End Get
            Set(ByVal value As Boolean)
                Me("statusIconBig") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),
         Global.System.Configuration.DefaultSettingValueAttribute("False")>
        Public Property olympusRS28() As Boolean
            Get
                Return CType(Me("olympusRS28"), Boolean)
            End Get
            Set(ByVal value As Boolean)
                Me("olympusRS28") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),
         Global.System.Configuration.DefaultSettingValueAttribute("False")>
        Public Property dontShowAgainOlympus() As Boolean
            Get
                Return CType(Me("dontShowAgainOlympus"), Boolean)
            End Get
            Set(ByVal value As Boolean)
                Me("dontShowAgainOlympus") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),
         Global.System.Configuration.DefaultSettingValueAttribute("False")>
        Public Property IncludeSubdirectories() As Boolean
            Get
                Return CType(Me("IncludeSubdirectories"), Boolean)
            End Get
            Set(ByVal value As Boolean)
                Me("IncludeSubdirectories") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),
         Global.System.Configuration.DefaultSettingValueAttribute("5")>
        Public Property tamanoIcono() As Integer
            Get
                Return CType(Me("tamanoIcono"), Integer)
            End Get
            Set(ByVal value As Integer)
                Me("tamanoIcono") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),
         Global.System.Configuration.DefaultSettingValueAttribute("8")>
        Public Property opacidadIcono() As Integer
            Get
                Return CType(Me("opacidadIcono"), Integer)
            End Get
            Set(ByVal value As Integer)
                Me("opacidadIcono") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),
         Global.System.Configuration.DefaultSettingValueAttribute("15")>
        Public Property diasFicherosDra() As Integer
            Get
                Return CType(Me("diasFicherosDra"), Integer)
            End Get
            Set(ByVal value As Integer)
                Me("diasFicherosDra") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),
         Global.System.Configuration.DefaultSettingValueAttribute("")>
        Public Property rutaUltimaTranscripcionDoc() As String
            Get
                Return CType(Me("rutaUltimaTranscripcionDoc"), String)
            End Get
            Set(ByVal value As String)
                Me("rutaUltimaTranscripcionDoc") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),
         Global.System.Configuration.DefaultSettingValueAttribute("localhost")>
        Public Property SmtpHost() As String
            Get
                Return CType(Me("SmtpHost"), String)
            End Get
            Set(ByVal value As String)
                Me("SmtpHost") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),
         Global.System.Configuration.DefaultSettingValueAttribute("2525")>
        Public Property SmtpPort() As Integer
            Get
                Return CType(Me("SmtpPort"), Integer)
            End Get
            Set(ByVal value As Integer)
                Me("SmtpPort") = value
            End Set
        End Property
    End Class
End Namespace

Namespace My

    <Global.Microsoft.VisualBasic.HideModuleNameAttribute()>
    Friend Module MySettingsProperty

        Friend ReadOnly Property Settings() As Global.Octopus.My.MySettings
            Get
                Return Global.Octopus.My.MySettings.Default
            End Get
        End Property
    End Module
End Namespace
