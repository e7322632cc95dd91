Option Strict On
Option Explicit On

Imports System

Namespace My.Resources
    
    '''<summary>
    '''  A strongly-typed resource class, for looking up localized strings, etc.
    '''</summary>
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "2.0.0.0"),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Runtime.CompilerServices.CompilerGeneratedAttribute(),  _
     Global.Microsoft.VisualBasic.HideModuleNameAttribute()>  _
    Friend Module Resources
        
        Private resourceMan As Global.System.Resources.ResourceManager
        
        Private resourceCulture As Global.System.Globalization.CultureInfo
        
        '''<summary>
        '''  Returns the cached ResourceManager instance used by this class.
        '''</summary>
        <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Friend ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If Object.ReferenceEquals(resourceMan, Nothing) Then
                    Dim temp As Global.System.Resources.ResourceManager = New Global.System.Resources.ResourceManager("FormularioActivacion.Resources", GetType(Resources).Assembly)
                    resourceMan = temp
                End If
                Return resourceMan
            End Get
        End Property
        
        '''<summary>
        '''  Overrides the current thread's CurrentUICulture property for all
        '''  resource lookups using this strongly typed resource class.
        '''</summary>
        <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Friend Property Culture() As Global.System.Globalization.CultureInfo
            Get
                Return resourceCulture
            End Get
            Set
                resourceCulture = value
            End Set
        End Property
        
        '''<summary>
        '''  Busca un recurso adaptado de tipo System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property a() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("a", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Busca una cadena adaptada de tipo System.String.
        '''</summary>
        Friend ReadOnly Property accederModoOnline() As String
            Get
                Return ResourceManager.GetString("accederModoOnline", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Busca una cadena adaptada de tipo System.String.
        '''</summary>
        Friend ReadOnly Property accederModoTelefonico() As String
            Get
                Return ResourceManager.GetString("accederModoTelefonico", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Busca una cadena adaptada de tipo System.String.
        '''</summary>
        Friend ReadOnly Property activProgram() As String
            Get
                Return ResourceManager.GetString("activProgram", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Busca una cadena adaptada de tipo System.String.
        '''</summary>
        Friend ReadOnly Property activProgramTele() As String
            Get
                Return ResourceManager.GetString("activProgramTele", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Busca una cadena adaptada de tipo System.String.
        '''</summary>
        Friend ReadOnly Property algunCodNoCorrecto() As String
            Get
                Return ResourceManager.GetString("algunCodNoCorrecto", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Busca una cadena adaptada de tipo System.String.
        '''</summary>
        Friend ReadOnly Property avisoImportante() As String
            Get
                Return ResourceManager.GetString("avisoImportante", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Busca una cadena adaptada de tipo System.String.
        '''</summary>
        Friend ReadOnly Property causaDesconocida() As String
            Get
                Return ResourceManager.GetString("causaDesconocida", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Busca una cadena adaptada de tipo System.String.
        '''</summary>
        Friend ReadOnly Property CodNoCorr() As String
            Get
                Return ResourceManager.GetString("CodNoCorr", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Busca una cadena adaptada de tipo System.String.
        '''</summary>
        Friend ReadOnly Property coincidenciaRegistros() As String
            Get
                Return ResourceManager.GetString("coincidenciaRegistros", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Busca una cadena adaptada de tipo System.String.
        '''</summary>
        Friend ReadOnly Property debeRellenarTodosCampos() As String
            Get
                Return ResourceManager.GetString("debeRellenarTodosCampos", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Busca una cadena adaptada de tipo System.String.
        '''</summary>
        Friend ReadOnly Property ejecucionesLim() As String
            Get
                Return ResourceManager.GetString("ejecucionesLim", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Busca una cadena adaptada de tipo System.String.
        '''</summary>
        Friend ReadOnly Property ejecucionesLimFech() As String
            Get
                Return ResourceManager.GetString("ejecucionesLimFech", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Busca una cadena adaptada de tipo System.String.
        '''</summary>
        Friend ReadOnly Property EjecutarAdministrador() As String
            Get
                Return ResourceManager.GetString("EjecutarAdministrador", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Busca una cadena adaptada de tipo System.String.
        '''</summary>
        Friend ReadOnly Property emailNoValido() As String
            Get
                Return ResourceManager.GetString("emailNoValido", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Busca una cadena adaptada de tipo System.String.
        '''</summary>
        Friend ReadOnly Property emailsNoCoinciden() As String
            Get
                Return ResourceManager.GetString("emailsNoCoinciden", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Busca una cadena adaptada de tipo System.String.
        '''</summary>
        Friend ReadOnly Property errorDeConexion() As String
            Get
                Return ResourceManager.GetString("errorDeConexion", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Busca una cadena adaptada de tipo System.String.
        '''</summary>
        Friend ReadOnly Property firewall() As String
            Get
                Return ResourceManager.GetString("firewall", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Busca una cadena adaptada de tipo System.String.
        '''</summary>
        Friend ReadOnly Property insertarCodigoActivacion() As String
            Get
                Return ResourceManager.GetString("insertarCodigoActivacion", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Busca una cadena adaptada de tipo System.String.
        '''</summary>
        Friend ReadOnly Property laFirmaNoCoincide() As String
            Get
                Return ResourceManager.GetString("laFirmaNoCoincide", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Busca una cadena adaptada de tipo System.String.
        '''</summary>
        Friend ReadOnly Property modoOnline() As String
            Get
                Return ResourceManager.GetString("modoOnline", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Busca una cadena adaptada de tipo System.String.
        '''</summary>
        Friend ReadOnly Property modoOnlineInfoSaaS() As String
            Get
                Return ResourceManager.GetString("modoOnlineInfoSaaS", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Busca una cadena adaptada de tipo System.String.
        '''</summary>
        Friend ReadOnly Property modoTelefonico() As String
            Get
                Return ResourceManager.GetString("modoTelefonico", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Busca una cadena adaptada de tipo System.String.
        '''</summary>
        Friend ReadOnly Property movilNoValido() As String
            Get
                Return ResourceManager.GetString("movilNoValido", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Busca una cadena adaptada de tipo System.String.
        '''</summary>
        Friend ReadOnly Property ningunTelefono() As String
            Get
                Return ResourceManager.GetString("ningunTelefono", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Busca una cadena adaptada de tipo System.String.
        '''</summary>
        Friend ReadOnly Property numMaxDeInstalaciones() As String
            Get
                Return ResourceManager.GetString("numMaxDeInstalaciones", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Busca una cadena adaptada de tipo System.String.
        '''</summary>
        Friend ReadOnly Property telefonoNoValido() As String
            Get
                Return ResourceManager.GetString("telefonoNoValido", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Busca una cadena adaptada de tipo System.String.
        '''</summary>
        Friend ReadOnly Property TerrorDeConexion() As String
            Get
                Return ResourceManager.GetString("TerrorDeConexion", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Busca una cadena adaptada de tipo System.String.
        '''</summary>
        Friend ReadOnly Property TextoActivacionSaaS() As String
            Get
                Return ResourceManager.GetString("TextoActivacionSaaS", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Busca una cadena adaptada de tipo System.String.
        '''</summary>
        Friend ReadOnly Property textoCuadroDatosOnline() As String
            Get
                Return ResourceManager.GetString("textoCuadroDatosOnline", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Busca una cadena adaptada de tipo System.String.
        '''</summary>
        Friend ReadOnly Property textoCuadroDatosTelefonico() As String
            Get
                Return ResourceManager.GetString("textoCuadroDatosTelefonico", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Busca una cadena adaptada de tipo System.String.
        '''</summary>
        Friend ReadOnly Property textoSaaSExpirada() As String
            Get
                Return ResourceManager.GetString("textoSaaSExpirada", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Busca una cadena adaptada de tipo System.String.
        '''</summary>
        Friend ReadOnly Property TituloActivacionSaaS() As String
            Get
                Return ResourceManager.GetString("TituloActivacionSaaS", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Busca una cadena adaptada de tipo System.String.
        '''</summary>
        Friend ReadOnly Property tituloEjecutarAdministrador() As String
            Get
                Return ResourceManager.GetString("tituloEjecutarAdministrador", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Busca una cadena adaptada de tipo System.String.
        '''</summary>
        Friend ReadOnly Property TituloOnline() As String
            Get
                Return ResourceManager.GetString("TituloOnline", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Busca una cadena adaptada de tipo System.String.
        '''</summary>
        Friend ReadOnly Property tituloSaaSExpirada() As String
            Get
                Return ResourceManager.GetString("tituloSaaSExpirada", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Busca una cadena adaptada de tipo System.String.
        '''</summary>
        Friend ReadOnly Property TituloTelefono() As String
            Get
                Return ResourceManager.GetString("TituloTelefono", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Busca una cadena adaptada de tipo System.String.
        '''</summary>
        Friend ReadOnly Property veces() As String
            Get
                Return ResourceManager.GetString("veces", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Busca una cadena adaptada de tipo System.String.
        '''</summary>
        Friend ReadOnly Property versionIncorrecta() As String
            Get
                Return ResourceManager.GetString("versionIncorrecta", resourceCulture)
            End Get
        End Property
    End Module
End Namespace
