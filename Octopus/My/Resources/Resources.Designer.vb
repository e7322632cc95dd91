Namespace My.Resources
    
    '''<summary>
    '''  Clase de recurso fuertemente tipado, para buscar cadenas traducidas, etc.
    '''</summary>
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "2.0.0.0"),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.Microsoft.VisualBasic.HideModuleNameAttribute()>  _
    Friend Module Resources
        
        Private resourceMan As Global.System.Resources.ResourceManager
        
        Private resourceCulture As Global.System.Globalization.CultureInfo
        
        '''<summary>
        '''  Devuelve la instancia de ResourceManager almacenada en caché utilizada por esta clase.
        '''</summary>
        <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Friend ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If Object.ReferenceEquals(resourceMan, Nothing) Then
                    Dim temp As Global.System.Resources.ResourceManager = New Global.System.Resources.ResourceManager("Octopus.Resources", GetType(Resources).Assembly)
                    resourceMan = temp
                End If
                Return resourceMan
            End Get
        End Property
        
        '''<summary>
        '''  Reemplaza la propiedad CurrentUICulture del subproceso actual para todas las
        '''  búsquedas de recursos mediante esta clase de recurso fuertemente tipado.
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
        Friend ReadOnly Property _1downarrow() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("_1downarrow", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Busca un recurso adaptado de tipo System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property _1uparrow() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("_1uparrow", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Busca una cadena traducida.
        '''</summary>
        Friend ReadOnly Property abrirFichero() As String
            Get
                Return ResourceManager.GetString("abrirFichero", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Busca una cadena traducida.
        '''</summary>
        Friend ReadOnly Property activProgram() As String
            Get
                Return ResourceManager.GetString("activProgram", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Busca una cadena traducida.
        '''</summary>
        Friend ReadOnly Property Actualizaciones() As String
            Get
                Return ResourceManager.GetString("Actualizaciones", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Busca una cadena traducida.
        '''</summary>
        Friend ReadOnly Property archivoAMR() As String
            Get
                Return ResourceManager.GetString("archivoAMR", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Busca una cadena traducida.
        '''</summary>
        Friend ReadOnly Property archivoCAF() As String
            Get
                Return ResourceManager.GetString("archivoCAF", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Busca una cadena traducida.
        '''</summary>
        Friend ReadOnly Property archivoDSS() As String
            Get
                Return ResourceManager.GetString("archivoDSS", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Busca una cadena traducida.
        '''</summary>
        Friend ReadOnly Property archivoMP3() As String
            Get
                Return ResourceManager.GetString("archivoMP3", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Busca una cadena traducida.
        '''</summary>
        Friend ReadOnly Property archivoMP4() As String
            Get
                Return ResourceManager.GetString("archivoMP4", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Busca una cadena traducida.
        '''</summary>
        Friend ReadOnly Property archivosDeSonido() As String
            Get
                Return ResourceManager.GetString("archivosDeSonido", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Busca una cadena traducida.
        '''</summary>
        Friend ReadOnly Property archivosTODOS() As String
            Get
                Return ResourceManager.GetString("archivosTODOS", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Busca una cadena traducida.
        '''</summary>
        Friend ReadOnly Property archivoWAV() As String
            Get
                Return ResourceManager.GetString("archivoWAV", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Busca una cadena traducida.
        '''</summary>
        Friend ReadOnly Property archivoWMA() As String
            Get
                Return ResourceManager.GetString("archivoWMA", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Busca una cadena traducida.
        '''</summary>
        Friend ReadOnly Property Atención() As String
            Get
                Return ResourceManager.GetString("Atención", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Busca una cadena traducida.
        '''</summary>
        Friend ReadOnly Property browse() As String
            Get
                Return ResourceManager.GetString("browse", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Busca un recurso adaptado de tipo System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property buddyelbow() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("buddyelbow", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Busca un recurso adaptado de tipo System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property cambioColorLetra() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("cambioColorLetra", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Busca una cadena traducida.
        '''</summary>
        Friend ReadOnly Property CancTransc() As String
            Get
                Return ResourceManager.GetString("CancTransc", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Busca una cadena traducida.
        '''</summary>
        Friend ReadOnly Property cargandoPefil() As String
            Get
                Return ResourceManager.GetString("cargandoPefil", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Busca una cadena traducida.
        '''</summary>
        Friend ReadOnly Property causaDesconocida() As String
            Get
                Return ResourceManager.GetString("causaDesconocida", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Busca una cadena traducida.
        '''</summary>
        Friend ReadOnly Property claveActualizacionIncorrecta() As String
            Get
                Return ResourceManager.GetString("claveActualizacionIncorrecta", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Busca una cadena traducida.
        '''</summary>
        Friend ReadOnly Property clickHereToOpen() As String
            Get
                Return ResourceManager.GetString("clickHereToOpen", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Busca una cadena traducida.
        '''</summary>
        Friend ReadOnly Property CodNoCorr() As String
            Get
                Return ResourceManager.GetString("CodNoCorr", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Busca un recurso adaptado de tipo System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property cog() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("cog", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Busca un recurso adaptado de tipo System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property cog1() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("cog1", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Busca una cadena traducida.
        '''</summary>
        Friend ReadOnly Property comandoPersonalizado() As String
            Get
                Return ResourceManager.GetString("comandoPersonalizado", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Busca un recurso adaptado de tipo System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property control_eject_blue_azul() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("control_eject_blue_azul", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Busca un recurso adaptado de tipo System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property control_end_blue() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("control_end_blue", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Busca un recurso adaptado de tipo System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property control_fastforward_blue() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("control_fastforward_blue", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Busca un recurso adaptado de tipo System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property control_pause_blue() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("control_pause_blue", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Busca un recurso adaptado de tipo System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property control_play_blue() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("control_play_blue", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Busca un recurso adaptado de tipo System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property control_play_forward_blue() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("control_play_forward_blue", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Busca un recurso adaptado de tipo System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property control_rewind_blue() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("control_rewind_blue", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Busca un recurso adaptado de tipo System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property control_start_blue() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("control_start_blue", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Busca un recurso adaptado de tipo System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property control_stop_blue_rojo() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("control_stop_blue_rojo", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Busca una cadena traducida.
        '''</summary>
        Friend ReadOnly Property ConvertidoExito() As String
            Get
                Return ResourceManager.GetString("ConvertidoExito", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Busca una cadena traducida.
        '''</summary>
        Friend ReadOnly Property Convirtiendo() As String
            Get
                Return ResourceManager.GetString("Convirtiendo", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Busca una cadena traducida.
        '''</summary>
        Friend ReadOnly Property descriptionBrowseDra() As String
            Get
                Return ResourceManager.GetString("descriptionBrowseDra", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Busca una cadena traducida.
        '''</summary>
        Friend ReadOnly Property device() As String
            Get
                Return ResourceManager.GetString("device", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Busca una cadena traducida.
        '''</summary>
        Friend ReadOnly Property devices() As String
            Get
                Return ResourceManager.GetString("devices", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Busca un recurso adaptado de tipo System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property drag() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("drag", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Busca una cadena traducida.
        '''</summary>
        Friend ReadOnly Property ejecucionesLim() As String
            Get
                Return ResourceManager.GetString("ejecucionesLim", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Busca una cadena traducida.
        '''</summary>
        Friend ReadOnly Property ejecucionesLimFech() As String
            Get
                Return ResourceManager.GetString("ejecucionesLimFech", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Busca una cadena traducida.
        '''</summary>
        Friend ReadOnly Property ejecucionesLimTitulo() As String
            Get
                Return ResourceManager.GetString("ejecucionesLimTitulo", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Busca una cadena traducida.
        '''</summary>
        Friend ReadOnly Property eliminarElementosLista() As String
            Get
                Return ResourceManager.GetString("eliminarElementosLista", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Busca una cadena traducida.
        '''</summary>
        Friend ReadOnly Property eliminarElementosListaTitulo() As String
            Get
                Return ResourceManager.GetString("eliminarElementosListaTitulo", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Busca una cadena traducida.
        '''</summary>
        Friend ReadOnly Property eliminarElementosSeleccionadosLista() As String
            Get
                Return ResourceManager.GetString("eliminarElementosSeleccionadosLista", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Busca una cadena traducida.
        '''</summary>
        Friend ReadOnly Property eliminarElementosSeleccionadosListaTitulo() As String
            Get
                Return ResourceManager.GetString("eliminarElementosSeleccionadosListaTitulo", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Busca una cadena traducida.
        '''</summary>
        Friend ReadOnly Property emulacion() As String
            Get
                Return ResourceManager.GetString("emulacion", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Busca una cadena traducida.
        '''</summary>
        Friend ReadOnly Property errDirProxy() As String
            Get
                Return ResourceManager.GetString("errDirProxy", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Busca una cadena traducida.
        '''</summary>
        Friend ReadOnly Property errorConversion() As String
            Get
                Return ResourceManager.GetString("errorConversion", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Busca una cadena traducida.
        '''</summary>
        Friend ReadOnly Property errorDeConexion() As String
            Get
                Return ResourceManager.GetString("errorDeConexion", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Busca una cadena traducida.
        '''</summary>
        Friend ReadOnly Property ErrorHTTP() As String
            Get
                Return ResourceManager.GetString("ErrorHTTP", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Busca una cadena traducida.
        '''</summary>
        Friend ReadOnly Property ErrorWav() As String
            Get
                Return ResourceManager.GetString("ErrorWav", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Busca una cadena traducida.
        '''</summary>
        Friend ReadOnly Property estadoProceso() As String
            Get
                Return ResourceManager.GetString("estadoProceso", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Busca una cadena traducida.
        '''</summary>
        Friend ReadOnly Property FalloCalibracion() As String
            Get
                Return ResourceManager.GetString("FalloCalibracion", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Busca un recurso adaptado de tipo System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property favicon() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("favicon", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Busca una cadena traducida.
        '''</summary>
        Friend ReadOnly Property ficheroNoEncontradoTranscripcion() As String
            Get
                Return ResourceManager.GetString("ficheroNoEncontradoTranscripcion", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Busca una cadena traducida.
        '''</summary>
        Friend ReadOnly Property ficherosBorradosCorrectamente() As String
            Get
                Return ResourceManager.GetString("ficherosBorradosCorrectamente", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Busca una cadena traducida.
        '''</summary>
        Friend ReadOnly Property FiltroAperturaDocs() As String
            Get
                Return ResourceManager.GetString("FiltroAperturaDocs", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Busca una cadena traducida.
        '''</summary>
        Friend ReadOnly Property FiltroAperturaExec() As String
            Get
                Return ResourceManager.GetString("FiltroAperturaExec", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Busca una cadena traducida.
        '''</summary>
        Friend ReadOnly Property Form1NingúnPedal() As String
            Get
                Return ResourceManager.GetString("Form1NingúnPedal", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Busca una cadena traducida.
        '''</summary>
        Friend ReadOnly Property Form1VariosPedales() As String
            Get
                Return ResourceManager.GetString("Form1VariosPedales", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Busca un recurso adaptado de tipo System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property genericdevice() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("genericdevice", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Busca un recurso adaptado de tipo System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property Help() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Help", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Busca un recurso adaptado de tipo System.Drawing.Icon similar a (Icono).
        '''</summary>
        Friend ReadOnly Property icon_green() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("icon_green", resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property
        
        '''<summary>
        '''  Busca un recurso adaptado de tipo System.Drawing.Icon similar a (Icono).
        '''</summary>
        Friend ReadOnly Property icon_yellow() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("icon_yellow", resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property
        
        '''<summary>
        '''  Busca un recurso adaptado de tipo System.Drawing.Icon similar a (Icono).
        '''</summary>
        Friend ReadOnly Property IconPCentral() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("IconPCentral", resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property
        
        '''<summary>
        '''  Busca un recurso adaptado de tipo System.Drawing.Icon similar a (Icono).
        '''</summary>
        Friend ReadOnly Property IconPDerecho() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("IconPDerecho", resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property
        
        '''<summary>
        '''  Busca un recurso adaptado de tipo System.Drawing.Icon similar a (Icono).
        '''</summary>
        Friend ReadOnly Property IconPedal() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("IconPedal", resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property
        
        '''<summary>
        '''  Busca un recurso adaptado de tipo System.Drawing.Icon similar a (Icono).
        '''</summary>
        Friend ReadOnly Property IconPIzquierdo() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("IconPIzquierdo", resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property
        
        '''<summary>
        '''  Busca una cadena traducida.
        '''</summary>
        Friend ReadOnly Property imposibleAccederA() As String
            Get
                Return ResourceManager.GetString("imposibleAccederA", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Busca un recurso adaptado de tipo System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property info() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("info", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Busca un recurso adaptado de tipo System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property key() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("key", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Busca un recurso adaptado de tipo System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property keyboard() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("keyboard", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Busca un recurso adaptado de tipo System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property keyboardmain() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("keyboardmain", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Busca una cadena traducida.
        '''</summary>
        Friend ReadOnly Property laFirmaNoCoincide() As String
            Get
                Return ResourceManager.GetString("laFirmaNoCoincide", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Busca un recurso adaptado de tipo System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property LedOff() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("LedOff", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Busca un recurso adaptado de tipo System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property LedOn() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("LedOn", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Busca una cadena traducida.
        '''</summary>
        Friend ReadOnly Property LicNoEnc() As String
            Get
                Return ResourceManager.GetString("LicNoEnc", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Busca un recurso adaptado de tipo System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property logo_Syrera() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("logo_Syrera", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Busca un recurso adaptado de tipo System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property MicOff() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("MicOff", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Busca un recurso adaptado de tipo System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property MicOn() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("MicOn", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Busca un recurso adaptado de tipo System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property MicSleep() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("MicSleep", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Busca una cadena traducida.
        '''</summary>
        Friend ReadOnly Property Modo_Teclado() As String
            Get
                Return ResourceManager.GetString("Modo_Teclado", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Busca una cadena traducida.
        '''</summary>
        Friend ReadOnly Property Msg_DragonNoEncontradoTexto() As String
            Get
                Return ResourceManager.GetString("Msg_DragonNoEncontradoTexto", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Busca una cadena traducida.
        '''</summary>
        Friend ReadOnly Property Msg_DragonNoEncontradoTitulo() As String
            Get
                Return ResourceManager.GetString("Msg_DragonNoEncontradoTitulo", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Busca una cadena traducida.
        '''</summary>
        Friend ReadOnly Property msgFinTranscripcion() As String
            Get
                Return ResourceManager.GetString("msgFinTranscripcion", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Busca una cadena traducida.
        '''</summary>
        Friend ReadOnly Property msgFinTranscripcion2() As String
            Get
                Return ResourceManager.GetString("msgFinTranscripcion2", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Busca una cadena traducida.
        '''</summary>
        Friend ReadOnly Property msgFinTranscripcionDLOrganizer() As String
            Get
                Return ResourceManager.GetString("msgFinTranscripcionDLOrganizer", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Busca una cadena traducida.
        '''</summary>
        Friend ReadOnly Property necesarioInternetPrueba() As String
            Get
                Return ResourceManager.GetString("necesarioInternetPrueba", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Busca un recurso adaptado de tipo System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property no() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("no", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Busca una cadena traducida.
        '''</summary>
        Friend ReadOnly Property noArrastrar() As String
            Get
                Return ResourceManager.GetString("noArrastrar", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Busca un recurso adaptado de tipo System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property NoDevice() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("NoDevice", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Busca una cadena traducida.
        '''</summary>
        Friend ReadOnly Property noDeviceConnected() As String
            Get
                Return ResourceManager.GetString("noDeviceConnected", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Busca una cadena traducida.
        '''</summary>
        Friend ReadOnly Property NoHayDeteccionDragon() As String
            Get
                Return ResourceManager.GetString("NoHayDeteccionDragon", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Busca una cadena traducida.
        '''</summary>
        Friend ReadOnly Property NoHayDragon() As String
            Get
                Return ResourceManager.GetString("NoHayDragon", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Busca una cadena traducida.
        '''</summary>
        Friend ReadOnly Property NoHayUsuarioNoDragon() As String
            Get
                Return ResourceManager.GetString("NoHayUsuarioNoDragon", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Busca una cadena traducida.
        '''</summary>
        Friend ReadOnly Property NoHayUsuarioSiDragon() As String
            Get
                Return ResourceManager.GetString("NoHayUsuarioSiDragon", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Busca una cadena traducida.
        '''</summary>
        Friend ReadOnly Property nombreNoUsuarioDesigRuta() As String
            Get
                Return ResourceManager.GetString("nombreNoUsuarioDesigRuta", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Busca una cadena traducida.
        '''</summary>
        Friend ReadOnly Property nombreNoUsuarioRuta() As String
            Get
                Return ResourceManager.GetString("nombreNoUsuarioRuta", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Busca una cadena traducida.
        '''</summary>
        Friend ReadOnly Property nombreRutaPorDefecto() As String
            Get
                Return ResourceManager.GetString("nombreRutaPorDefecto", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Busca una cadena traducida.
        '''</summary>
        Friend ReadOnly Property notaAlPie() As String
            Get
                Return ResourceManager.GetString("notaAlPie", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Busca un recurso adaptado de tipo System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property NuancePowerMicII() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("NuancePowerMicII", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Busca un recurso adaptado de tipo System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property OlympusDR1200_200() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("OlympusDR1200_200", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Busca un recurso adaptado de tipo System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property PAccionCentral() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("PAccionCentral", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Busca un recurso adaptado de tipo System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property PAccionDerecho() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("PAccionDerecho", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Busca un recurso adaptado de tipo System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property PAccionIzquierdo() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("PAccionIzquierdo", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Busca una cadena traducida.
        '''</summary>
        Friend ReadOnly Property PATRON_LINEA() As String
            Get
                Return ResourceManager.GetString("PATRON_LINEA", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Busca un recurso adaptado de tipo System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property PCentral() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("PCentral", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Busca un recurso adaptado de tipo System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property PCentral_gris() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("PCentral_gris", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Busca un recurso adaptado de tipo System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property PDerecho() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("PDerecho", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Busca un recurso adaptado de tipo System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property PDerecho_gris() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("PDerecho_gris", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Busca una cadena traducida.
        '''</summary>
        Friend ReadOnly Property pedalCentral() As String
            Get
                Return ResourceManager.GetString("pedalCentral", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Busca una cadena traducida.
        '''</summary>
        Friend ReadOnly Property pedalDerecho() As String
            Get
                Return ResourceManager.GetString("pedalDerecho", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Busca un recurso adaptado de tipo System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property pedales3() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("pedales3", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Busca un recurso adaptado de tipo System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property pedales30() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("pedales30", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Busca un recurso adaptado de tipo System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property pedales31() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("pedales31", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Busca un recurso adaptado de tipo System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property pedales32() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("pedales32", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Busca un recurso adaptado de tipo System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property pedales4() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("pedales4", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Busca un recurso adaptado de tipo System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property pedales40() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("pedales40", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Busca un recurso adaptado de tipo System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property pedales41() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("pedales41", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Busca un recurso adaptado de tipo System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property pedales42() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("pedales42", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Busca un recurso adaptado de tipo System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property pedales43() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("pedales43", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Busca una cadena traducida.
        '''</summary>
        Friend ReadOnly Property pedalIzquierdo() As String
            Get
                Return ResourceManager.GetString("pedalIzquierdo", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Busca un recurso adaptado de tipo System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property personal() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("personal", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Busca un recurso adaptado de tipo System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property PIzquierdo() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("PIzquierdo", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Busca un recurso adaptado de tipo System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property PIzquierdo_gris() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("PIzquierdo_gris", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Busca una cadena traducida.
        '''</summary>
        Friend ReadOnly Property porFavorEspere() As String
            Get
                Return ResourceManager.GetString("porFavorEspere", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Busca un recurso adaptado de tipo System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property printer() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("printer", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Busca un recurso adaptado de tipo System.Drawing.Icon similar a (Icono).
        '''</summary>
        Friend ReadOnly Property QuickTypist_icono() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("QuickTypist_icono", resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property
        
        '''<summary>
        '''  Busca un recurso adaptado de tipo System.Drawing.Icon similar a (Icono).
        '''</summary>
        Friend ReadOnly Property SolsaNo_icono() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("SolsaNo_icono", resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property
        
        '''<summary>
        '''  Busca un recurso adaptado de tipo System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property SolsaNo_splash() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("SolsaNo_splash", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Busca un recurso adaptado de tipo System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property refresh() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("refresh", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Busca un recurso adaptado de tipo System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property restore() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("restore", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Busca una cadena traducida.
        '''</summary>
        Friend ReadOnly Property seleccionarLa() As String
            Get
                Return ResourceManager.GetString("seleccionarLa", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Busca una cadena traducida.
        '''</summary>
        Friend ReadOnly Property seleccioneCarpetaTemporales() As String
            Get
                Return ResourceManager.GetString("seleccioneCarpetaTemporales", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Busca una cadena traducida.
        '''</summary>
        Friend ReadOnly Property seleccioneCarpetaTranscripciones() As String
            Get
                Return ResourceManager.GetString("seleccioneCarpetaTranscripciones", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Busca una cadena traducida.
        '''</summary>
        Friend ReadOnly Property SeleccioneFicherosTranscripcion() As String
            Get
                Return ResourceManager.GetString("SeleccioneFicherosTranscripcion", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Busca un recurso adaptado de tipo System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property speechmike_classic() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("speechmike_classic", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Busca un recurso adaptado de tipo System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property speechmikeLFH3000() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("speechmikeLFH3000", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Busca un recurso adaptado de tipo System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property speechmikeLFH3500() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("speechmikeLFH3500", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Busca un recurso adaptado de tipo System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property speechmikepro5274() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("speechmikepro5274", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Busca un recurso adaptado de tipo System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property speechmikepro6274() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("speechmikepro6274", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Busca un recurso adaptado de tipo System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property stylusmic() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("stylusmic", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Busca un recurso adaptado de tipo System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property jalvario3in1() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("jalvario3in1", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Busca un recurso adaptado de tipo System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property jalvario3in10() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("jalvario3in10", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Busca un recurso adaptado de tipo System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property jalvario3in11() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("jalvario3in11", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Busca un recurso adaptado de tipo System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property Bravavex_splash() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Bravavex_splash", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Busca una cadena traducida.
        '''</summary>
        Friend ReadOnly Property TcancTransc() As String
            Get
                Return ResourceManager.GetString("TcancTransc", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Busca una cadena traducida.
        '''</summary>
        Friend ReadOnly Property teclasDeFuncion() As String
            Get
                Return ResourceManager.GetString("teclasDeFuncion", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Busca una cadena traducida.
        '''</summary>
        Friend ReadOnly Property TerrorDeConexion() As String
            Get
                Return ResourceManager.GetString("TerrorDeConexion", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Busca una cadena traducida.
        '''</summary>
        Friend ReadOnly Property TextoAbrirInternet() As String
            Get
                Return ResourceManager.GetString("TextoAbrirInternet", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Busca una cadena traducida.
        '''</summary>
        Friend ReadOnly Property TextoAbrirInternet0Ejecuciones() As String
            Get
                Return ResourceManager.GetString("TextoAbrirInternet0Ejecuciones", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Busca una cadena traducida.
        '''</summary>
        Friend ReadOnly Property TextoAbrirInternet2() As String
            Get
                Return ResourceManager.GetString("TextoAbrirInternet2", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Busca una cadena traducida.
        '''</summary>
        Friend ReadOnly Property TextoActualizacion() As String
            Get
                Return ResourceManager.GetString("TextoActualizacion", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Busca una cadena traducida.
        '''</summary>
        Friend ReadOnly Property textoAplicacionEjecutandose() As String
            Get
                Return ResourceManager.GetString("textoAplicacionEjecutandose", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Busca una cadena traducida.
        '''</summary>
        Friend ReadOnly Property textoBoilerplateText() As String
            Get
                Return ResourceManager.GetString("textoBoilerplateText", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Busca una cadena traducida.
        '''</summary>
        Friend ReadOnly Property textoErrorAperturaDragon() As String
            Get
                Return ResourceManager.GetString("textoErrorAperturaDragon", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Busca una cadena traducida.
        '''</summary>
        Friend ReadOnly Property textoExitoRestaurar() As String
            Get
                Return ResourceManager.GetString("textoExitoRestaurar", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Busca una cadena traducida.
        '''</summary>
        Friend ReadOnly Property textoExportadoExito() As String
            Get
                Return ResourceManager.GetString("textoExportadoExito", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Busca una cadena traducida.
        '''</summary>
        Friend ReadOnly Property textoImportadoExito() As String
            Get
                Return ResourceManager.GetString("textoImportadoExito", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Busca una cadena traducida.
        '''</summary>
        Friend ReadOnly Property textoImportadoNoExito() As String
            Get
                Return ResourceManager.GetString("textoImportadoNoExito", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Busca una cadena traducida.
        '''</summary>
        Friend ReadOnly Property textoPermisosActualizaciones() As String
            Get
                Return ResourceManager.GetString("textoPermisosActualizaciones", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Busca una cadena traducida.
        '''</summary>
        Friend ReadOnly Property textoRestaurarConfiguracion() As String
            Get
                Return ResourceManager.GetString("textoRestaurarConfiguracion", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Busca una cadena traducida.
        '''</summary>
        Friend ReadOnly Property textoSaaS15Dias() As String
            Get
                Return ResourceManager.GetString("textoSaaS15Dias", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Busca una cadena traducida.
        '''</summary>
        Friend ReadOnly Property textoSaasCaducada() As String
            Get
                Return ResourceManager.GetString("textoSaasCaducada", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Busca una cadena traducida.
        '''</summary>
        Friend ReadOnly Property textoTrayIcon() As String
            Get
                Return ResourceManager.GetString("textoTrayIcon", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Busca una cadena traducida.
        '''</summary>
        Friend ReadOnly Property tFinTranscripcion() As String
            Get
                Return ResourceManager.GetString("tFinTranscripcion", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Busca una cadena traducida.
        '''</summary>
        Friend ReadOnly Property TituloAbrirInternet() As String
            Get
                Return ResourceManager.GetString("TituloAbrirInternet", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Busca una cadena traducida.
        '''</summary>
        Friend ReadOnly Property TituloActualizacion() As String
            Get
                Return ResourceManager.GetString("TituloActualizacion", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Busca una cadena traducida.
        '''</summary>
        Friend ReadOnly Property tituloAplicacionEjecutandose() As String
            Get
                Return ResourceManager.GetString("tituloAplicacionEjecutandose", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Busca una cadena traducida.
        '''</summary>
        Friend ReadOnly Property tituloErrorAperturaDragon() As String
            Get
                Return ResourceManager.GetString("tituloErrorAperturaDragon", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Busca una cadena traducida.
        '''</summary>
        Friend ReadOnly Property tituloErrorHTTP() As String
            Get
                Return ResourceManager.GetString("tituloErrorHTTP", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Busca una cadena traducida.
        '''</summary>
        Friend ReadOnly Property tituloExitoRestaurar() As String
            Get
                Return ResourceManager.GetString("tituloExitoRestaurar", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Busca una cadena traducida.
        '''</summary>
        Friend ReadOnly Property tituloPermisosActualizaciones() As String
            Get
                Return ResourceManager.GetString("tituloPermisosActualizaciones", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Busca una cadena traducida.
        '''</summary>
        Friend ReadOnly Property tituloRestaurarConfiguracion() As String
            Get
                Return ResourceManager.GetString("tituloRestaurarConfiguracion", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Busca una cadena traducida.
        '''</summary>
        Friend ReadOnly Property tituloSaaS() As String
            Get
                Return ResourceManager.GetString("tituloSaaS", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Busca una cadena traducida.
        '''</summary>
        Friend ReadOnly Property tituloSelecExported() As String
            Get
                Return ResourceManager.GetString("tituloSelecExported", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Busca una cadena traducida.
        '''</summary>
        Friend ReadOnly Property tituloTrayIcon() As String
            Get
                Return ResourceManager.GetString("tituloTrayIcon", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Busca una cadena traducida.
        '''</summary>
        Friend ReadOnly Property TlicNoEnc() As String
            Get
                Return ResourceManager.GetString("TlicNoEnc", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Busca una cadena traducida.
        '''</summary>
        Friend ReadOnly Property TransCanc() As String
            Get
                Return ResourceManager.GetString("TransCanc", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Busca una cadena traducida.
        '''</summary>
        Friend ReadOnly Property Transcribiendo() As String
            Get
                Return ResourceManager.GetString("Transcribiendo", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Busca un recurso adaptado de tipo System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property TranscripcionGrupo() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("TranscripcionGrupo", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Busca un recurso adaptado de tipo System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property TranscripcionIndividual() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("TranscripcionIndividual", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Busca un recurso adaptado de tipo System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property IXTEVEL_splash() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("IXTEVEL_splash", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Busca una cadena traducida.
        '''</summary>
        Friend ReadOnly Property UserManual() As String
            Get
                Return ResourceManager.GetString("UserManual", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Busca una cadena traducida.
        '''</summary>
        Friend ReadOnly Property UsuarioAbierto() As String
            Get
                Return ResourceManager.GetString("UsuarioAbierto", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Busca una cadena traducida.
        '''</summary>
        Friend ReadOnly Property veces() As String
            Get
                Return ResourceManager.GetString("veces", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Busca una cadena traducida.
        '''</summary>
        Friend ReadOnly Property version() As String
            Get
                Return ResourceManager.GetString("version", resourceCulture)
            End Get
        End Property
    End Module
End Namespace
