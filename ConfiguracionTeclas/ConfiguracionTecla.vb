' Keeps the settings for one configurable key, holding a separate configuration object for each
' kind of action and a mode value that says which of them is in effect. Constructors either fill
' every slot (plain or from one of three numbered default sets) or fill only the slot for one
' mode, leaving the others Nothing. The private default factories build the numbered presets, and
' the properties expose each slot for reading and replacing. toString dispatches on the mode, so
' the slot that matches the current mode must be filled before it is called.
Imports Localization.LocalizationsManager
Imports OurKeysLibrary.Globales
Imports System.Windows.Forms

''' <summary>
''' Marked serializable so the whole key configuration, with every non-null slot, can be stored and
''' restored by .NET serialization; each configuration type held in a field must be serializable as
''' well, or serialization of this object fails.
''' </summary>
<Serializable()> _
Public Class ConfiguracionTecla

    ''' <summary>
    ''' Selects which of the slots below is active; toString reads only the slot that matches this
    ''' value, and subclasses can read and set it directly because it is Protected.
    ''' </summary>
    Protected m_TipoIndividual As Modo
    Private m_ConfTeclaSimple As ConfiguracionTeclaSimple = Nothing
    Private m_ConfDragonHotKey As ConfiguracionDragonHotKey = Nothing
    Private m_ConfTranscripcion As ConfiguracionTranscripcion = Nothing
    Private m_ConfComandos As ConfiguracionComandos = Nothing
    Private m_ConfTeclaAvanzada As ConfiguracionTeclaAvanzada = Nothing
    Private m_ConfPersonalizada As ConfiguracionPersonalizada = Nothing
    Private m_ConfCorreccionRapida As ConfiguracionPersonalizada = Nothing
    Private m_ConfTranscripcionManual As ConfiguracionManual = Nothing
    Private m_ConfTexto As ConfiguracionTexto = Nothing
    Private m_ConfScript As ConfiguracionScript = Nothing
    Private m_ConfLanzarAplicacion As ConfiguracionLanzarAplicacion = Nothing
    Private m_ConfWait As ConfiguracionWait = Nothing
    Private m_ConfWindows As ConfiguracionWindows = Nothing
    Private m_ConfAvanzada As ConfiguracionAvanzada = Nothing

    ''' <summary>
    ''' Stays Keys.None (zero) unless it is set through the property or by the numbered-default
    ''' constructor, which also yields Keys.None.
    ''' </summary>
    Private m_TeclaAsociada As Keys

    ''' <summary>
    ''' Starts in transcription mode with fresh default objects in most slots; the custom, wait and
    ''' quick-correction slots stay Nothing, and the Windows slot is set to Nothing explicitly, so
    ''' only modes with a filled slot can be shown by toString.
    ''' </summary>
    Public Sub New()
        Try
            m_TipoIndividual = Modo.Transcripcion
            m_ConfTeclaSimple = New ConfiguracionTeclaSimple
            m_ConfDragonHotKey = New ConfiguracionDragonHotKey()
            m_ConfTranscripcion = New ConfiguracionTranscripcion()
            m_ConfComandos = New ConfiguracionComandos()
            m_ConfTeclaAvanzada = New ConfiguracionTeclaAvanzada()
            m_ConfTranscripcionManual = New ConfiguracionManual()
            m_ConfTexto = New ConfiguracionTexto()
            m_ConfScript = New ConfiguracionScript()
            m_ConfLanzarAplicacion = New ConfiguracionLanzarAplicacion()
            m_ConfWindows = Nothing
            m_ConfAvanzada = New ConfiguracionAvanzada
        Catch ex As Exception
            LogFile.CLogFile.addError(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Builds one of the numbered preset configurations: the value 0, 1 or 2 picks a matching entry
    ''' in each default factory, so for example 1 gives Ctrl+C, the Reproducir hot key, the
    ''' ReproducirEso command and play/pause for manual mode. Any other number gives the plain
    ''' defaults of each factory. The wait slot is not filled here.
    ''' </summary>
    Public Sub New(ByVal TipoIndividual As Modo, ByVal valorPorDefecto As Integer)
        Try
            m_TipoIndividual = TipoIndividual
            ' Each factory returns Nothing if it fails, so any slot can end up empty even when no
            ' exception reaches this constructor.
            m_ConfTeclaSimple = ValorPorDefectoTeclaSimple(valorPorDefecto)
            m_ConfDragonHotKey = ValorPorDefectoDragonHotKeys(valorPorDefecto)
            m_ConfTranscripcion = ValorPorDefectoTranscripcion(valorPorDefecto)
            m_ConfComandos = ValorPorDefectoComandos(valorPorDefecto)
            m_ConfTeclaAvanzada = ValorPorDefectoTeclaAvanzada(valorPorDefecto)
            m_TeclaAsociada = ValorPorDefectoTeclaAsociada(valorPorDefecto)
            m_ConfPersonalizada = ValorPorDefectoPersonalizada(valorPorDefecto)
            m_ConfTranscripcionManual = ValorPorDefectoManual(valorPorDefecto)
            m_ConfTexto = ValorPorDefectoTexto(valorPorDefecto)
            ' Script, launch, Windows and advanced slots have no numbered presets and always get
            ' fresh default objects here.
            m_ConfScript = New ConfiguracionScript()
            m_ConfLanzarAplicacion = New ConfiguracionLanzarAplicacion()
            m_ConfWindows = New ConfiguracionWindows()
            m_ConfAvanzada = New ConfiguracionAvanzada()
        Catch ex As Exception
            LogFile.CLogFile.addError(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Like the parameterless constructor but with the caller's mode, and it also fills the custom
    ''' and Windows slots; only the wait slot is left Nothing.
    ''' </summary>
    Public Sub New(ByVal TipoIndividual As Modo)
        Try
            m_TipoIndividual = TipoIndividual
            m_ConfTeclaSimple = New ConfiguracionTeclaSimple()
            m_ConfDragonHotKey = New ConfiguracionDragonHotKey()
            m_ConfTranscripcion = New ConfiguracionTranscripcion()
            m_ConfComandos = New ConfiguracionComandos()
            m_ConfTeclaAvanzada = New ConfiguracionTeclaAvanzada()
            m_ConfPersonalizada = New ConfiguracionPersonalizada()
            m_ConfTranscripcionManual = New ConfiguracionManual()
            m_ConfTexto = New ConfiguracionTexto()
            m_ConfScript = New ConfiguracionScript()
            m_ConfLanzarAplicacion = New ConfiguracionLanzarAplicacion()
            m_ConfWindows = New ConfiguracionWindows()
            m_ConfAvanzada = New ConfiguracionAvanzada()
        Catch ex As Exception
            LogFile.CLogFile.addError(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Each single-slot constructor sets the mode that matches its argument and stores only that
    ''' object; every other slot stays Nothing, so reading another configuration property returns
    ''' Nothing and switching TipoIndividual later without filling the matching slot makes toString
    ''' throw.
    ''' </summary>
    Public Sub New(ByVal ConfTeclaSimple As ConfiguracionTeclaSimple)
        Try
            m_TipoIndividual = Modo.Teclado
            m_ConfTeclaSimple = ConfTeclaSimple
        Catch ex As Exception
            LogFile.CLogFile.addError(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Stores the commands configuration and sets the mode to Comandos; no other slot is filled.
    ''' </summary>
    Public Sub New(ByVal ConfComandos As ConfiguracionComandos)
        Try
            m_TipoIndividual = Modo.Comandos
            m_ConfComandos = ConfComandos
        Catch ex As Exception
            LogFile.CLogFile.addError(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Stores the transcription configuration and sets the mode to Transcripcion; no other slot is
    ''' filled.
    ''' </summary>
    Public Sub New(ByVal ConfTranscripcion As ConfiguracionTranscripcion)
        Try
            m_TipoIndividual = Modo.Transcripcion
            m_ConfTranscripcion = ConfTranscripcion
        Catch ex As Exception
            LogFile.CLogFile.addError(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Stores the manual configuration and sets the mode to Manual; no other slot is filled.
    ''' </summary>
    Public Sub New(ByVal ConfTranscripcionManual As ConfiguracionManual)
        Try
            m_TipoIndividual = Modo.Manual
            m_ConfTranscripcionManual = ConfTranscripcionManual
        Catch ex As Exception
            LogFile.CLogFile.addError(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Stores the text configuration and sets the mode to Texto; no other slot is filled.
    ''' </summary>
    Public Sub New(ByVal ConfTexto As ConfiguracionTexto)
        Try
            m_TipoIndividual = Modo.Texto
            m_ConfTexto = ConfTexto
        Catch ex As Exception
            LogFile.CLogFile.addError(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Stores the script configuration and sets the mode to Script; no other slot is filled.
    ''' </summary>
    Public Sub New(ByVal ConfScript As ConfiguracionScript)
        Try
            m_TipoIndividual = Modo.Script
            m_ConfScript = ConfScript
        Catch ex As Exception
            LogFile.CLogFile.addError(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Stores the launch-application configuration and sets the mode to LanzarAplicacion; no other
    ''' slot is filled.
    ''' </summary>
    Public Sub New(ByVal ConfLanzarAplicacion As ConfiguracionLanzarAplicacion)
        Try
            m_TipoIndividual = Modo.LanzarAplicacion
            m_ConfLanzarAplicacion = ConfLanzarAplicacion
        Catch ex As Exception
            LogFile.CLogFile.addError(ex)
        End Try
    End Sub

    ''' <summary>
    ''' This is the only constructor that fills the wait slot.
    ''' </summary>
    Public Sub New(ByVal ConfWait As ConfiguracionWait)
        Try
            m_TipoIndividual = Modo.Wait
            m_ConfWait = ConfWait
        Catch ex As Exception
            LogFile.CLogFile.addError(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Stores the Windows configuration and sets the mode to Windows; no other slot is filled.
    ''' </summary>
    Public Sub New(ByVal ConfWindows As ConfiguracionWindows)
        Try
            m_TipoIndividual = Modo.Windows
            m_ConfWindows = ConfWindows
        Catch ex As Exception
            LogFile.CLogFile.addError(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Stores the advanced configuration and sets the mode to Avanzado; no other slot is filled.
    ''' </summary>
    Public Sub New(ByVal ConfAvanzada As ConfiguracionAvanzada)
        Try
            m_TipoIndividual = Modo.Avanzado
            m_ConfAvanzada = ConfAvanzada
        Catch ex As Exception
            LogFile.CLogFile.addError(ex.ToString)
        End Try
    End Sub

#Region "Valores por defecto"

    ''' <summary>
    ''' Maps the preset number to a shortcut: 0 gives Ctrl+X, 1 Ctrl+C, 2 Ctrl+V; any other number
    ''' keeps the plain default created first.
    ''' </summary>
    Private Function ValorPorDefectoTeclaSimple(ByVal numero As Integer) As ConfiguracionTeclaSimple
        Try
            Dim teclasimple As New ConfiguracionTeclaSimple
            Select Case numero
                Case 0
                    ' Or merges the key code with the Control modifier flag into one Keys value,
                    ' so the stored key carries both the letter and the modifier.
                    teclasimple = New ConfiguracionTeclaSimple(Keys.X Or Keys.Control)
                Case 1
                    teclasimple = New ConfiguracionTeclaSimple(Keys.C Or Keys.Control)
                Case 2
                    teclasimple = New ConfiguracionTeclaSimple(Keys.V Or Keys.Control)
            End Select
            Return teclasimple
        Catch ex As Exception
            LogFile.CLogFile.addError(ex)
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Preset 0 selects the Correction function, 1 Reproducir and 2 CampoSiguiente; other numbers
    ''' keep the plain default.
    ''' </summary>
    Private Function ValorPorDefectoDragonHotKeys(ByVal numero As Integer) As ConfiguracionDragonHotKey
        Try
            Dim dragonHk As New ConfiguracionDragonHotKey
            Select Case numero
                Case 0
                    dragonHk = New ConfiguracionDragonHotKey(ModoFuncionesDragonHotKeys.Correction)
                Case 1
                    dragonHk = New ConfiguracionDragonHotKey(ModoFuncionesDragonHotKeys.Reproducir)
                Case 2
                    dragonHk = New ConfiguracionDragonHotKey(ModoFuncionesDragonHotKeys.CampoSiguiente)
            End Select
            Return dragonHk
        Catch ex As Exception
            LogFile.CLogFile.addError(ex)
            Return Nothing
        End Try

    End Function

    ''' <summary>
    ''' Each preset sets three related behaviours together: the main transcription action plus what
    ''' the key does in the quick-correction box and in the spelling box. For example, preset 2 uses
    ''' Reproducir_PararReproduccion with IrAbajo in both boxes.
    ''' </summary>
    Private Function ValorPorDefectoTranscripcion(ByVal numero As Integer) As ConfiguracionTranscripcion
        Try
            Dim transcripcion As New ConfiguracionTranscripcion
            Select Case numero
                Case 0
                    ' The two box behaviours are set after construction, so they override whatever
                    ' the constructor chose for them.
                    transcripcion = New ConfiguracionTranscripcion(ModoTranscripcion.SeleccionarAtras)
                    transcripcion.FuncionCorreccionRapida = ModoTranscripcionCorreccionRapida.ReproducirEso
                    transcripcion.FuncionCuadroDeletreo = ModoTranscripcionCuadroDeletreo.ReproducirEso
                Case 1
                    transcripcion = New ConfiguracionTranscripcion(ModoTranscripcion.Reproducir)
                    transcripcion.FuncionCorreccionRapida = ModoTranscripcionCorreccionRapida.AbrirCuadroDeletreo
                    transcripcion.FuncionCuadroDeletreo = ModoTranscripcionCuadroDeletreo.Cerrar
                Case 2
                    transcripcion = New ConfiguracionTranscripcion(ModoTranscripcion.Reproducir_PararReproduccion)
                    transcripcion.FuncionCorreccionRapida = ModoTranscripcionCorreccionRapida.IrAbajo
                    transcripcion.FuncionCuadroDeletreo = ModoTranscripcionCuadroDeletreo.IrAbajo
            End Select
            Return transcripcion
        Catch ex As Exception
            LogFile.CLogFile.addError(ex)
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Every branch builds the same plain object, so the result does not depend on the number.
    ''' </summary>
    Private Function ValorPorDefectoTeclaAvanzada(ByVal numero As Integer) As ConfiguracionTeclaAvanzada
        Try
            Dim teclaav As New ConfiguracionTeclaAvanzada
            Select Case numero
                Case 0
                    teclaav = New ConfiguracionTeclaAvanzada
                Case 1
                    teclaav = New ConfiguracionTeclaAvanzada
                Case 2
                    teclaav = New ConfiguracionTeclaAvanzada
            End Select
            Return teclaav
        Catch ex As Exception
            LogFile.CLogFile.addError(ex)
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Assembles the custom configuration from the other factories for the same preset number, with
    ''' the mode stored inside it fixed to DragonHotKey.
    ''' </summary>
    Private Function ValorPorDefectoPersonalizada(ByVal numero As Integer) As ConfiguracionPersonalizada
        Try
            Dim dragonHK As ConfiguracionDragonHotKey = ValorPorDefectoDragonHotKeys(numero)
            Dim comandos As ConfiguracionComandos = ValorPorDefectoComandos(numero)
            Dim teclaSimple As ConfiguracionTeclaSimple = ValorPorDefectoTeclaSimple(numero)
            Dim transcripcion As ConfiguracionTranscripcion = ValorPorDefectoTranscripcion(numero)
            ' The hot-key object passed on is rebuilt by casting the preset number straight to
            ' ModoFuncionesDragonHotKeys, so it replaces the one returned by
            ' ValorPorDefectoDragonHotKeys and its function is the enum member whose numeric value
            ' equals the number.
            dragonHK = New ConfiguracionDragonHotKey(CType(numero, ModoFuncionesDragonHotKeys))
            Return New ConfiguracionPersonalizada(Modo.DragonHotKey, dragonHK, comandos, teclaSimple, transcripcion)
        Catch ex As Exception
            LogFile.CLogFile.addError(ex)
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Preset 0 selects the CorregirEso command, 1 ReproducirEso and 2 EsoSubrayado; other numbers
    ''' keep the plain default.
    ''' </summary>
    Private Function ValorPorDefectoComandos(ByVal numero As Integer) As ConfiguracionComandos
        Try
            Dim comandos As New ConfiguracionComandos
            Select Case numero
                Case 0
                    comandos = New ConfiguracionComandos(ComandoDragon.CorregirEso)
                Case 1
                    comandos = New ConfiguracionComandos(ComandoDragon.ReproducirEso)
                Case 2
                    comandos = New ConfiguracionComandos(ComandoDragon.EsoSubrayado)
            End Select
            Return comandos
        Catch ex As Exception
            LogFile.CLogFile.addError(ex)
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Preset 0 maps to the player's rewind, 1 to play/pause and 2 to forward; other numbers keep
    ''' the plain default.
    ''' </summary>
    Private Function ValorPorDefectoManual(ByVal numero As Integer) As ConfiguracionManual
        Try
            Dim manual As New ConfiguracionManual
            Select Case numero
                Case 0
                    manual = New ConfiguracionManual(ModoManual.PlayerRetroceso)
                Case 1
                    manual = New ConfiguracionManual(ModoManual.PlayerPlayPause)
                Case 2
                    manual = New ConfiguracionManual(ModoManual.PlayerAvance)
            End Select
            Return manual
        Catch ex As Exception
            LogFile.CLogFile.addError(ex)
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Ignores the number and always returns Keys.None, so presets never bind a key.
    ''' </summary>
    Private Function ValorPorDefectoTeclaAsociada(ByVal numero As Integer) As Keys
        Try
            Return Keys.None
        Catch ex As Exception
            LogFile.CLogFile.addError(ex)
            Return Keys.None
        End Try
    End Function

    ''' <summary>
    ''' Ignores the number; the default text is the assembly description from the application's
    ''' metadata, passed with False as the second constructor argument.
    ''' </summary>
    Private Function ValorPorDefectoTexto(ByVal numero As Integer) As ConfiguracionTexto
        Try
            Return New ConfiguracionTexto(My.Application.Info.Description, False)
        Catch ex As Exception
            LogFile.CLogFile.addError(ex)
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Ignores the number and always returns a fresh default script configuration, or Nothing if
    ''' construction throws.
    ''' </summary>
    Private Function ValorPorDefectoScript(ByVal numero As Integer) As ConfiguracionScript
        Try
            Return New ConfiguracionScript
        Catch ex As Exception
            LogFile.CLogFile.addError(ex)
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Ignores the number and always returns a fresh default Windows configuration, or Nothing if
    ''' construction throws.
    ''' </summary>
    Private Function ValorPorDefectoWindows(ByVal numero As Integer) As ConfiguracionWindows
        Try
            Return New ConfiguracionWindows
        Catch ex As Exception
            LogFile.CLogFile.addError(ex)
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Ignores the number and always returns a fresh default advanced configuration, or Nothing if
    ''' construction throws.
    ''' </summary>
    Private Function ValorPorDefectoAvanzada(ByVal numero As Integer) As ConfiguracionAvanzada
        Try
            Return New ConfiguracionAvanzada
        Catch ex As Exception
            LogFile.CLogFile.addError(ex)
            Return Nothing
        End Try
    End Function
#End Region

#Region "Propiedaddes"
    ''' <summary>
    ''' Like the other properties, it stores the given reference without copying, and it accepts
    ''' Nothing.
    ''' </summary>
    Public Property ConfTeclaSimple() As ConfiguracionTeclaSimple
        Get
            Return m_ConfTeclaSimple
        End Get
        Set(ByVal Value As ConfiguracionTeclaSimple)
            m_ConfTeclaSimple = Value
        End Set
    End Property

    ''' <summary>
    ''' Exposes the commands slot under a different name from its field.
    ''' </summary>
    Public Property ConfTeclaComandos() As ConfiguracionComandos
        Get
            Return m_ConfComandos
        End Get
        Set(ByVal Value As ConfiguracionComandos)
            m_ConfComandos = Value
        End Set
    End Property

    ''' <summary>
    ''' Holds the custom configuration; it is Nothing after the parameterless constructor and after
    ''' every single-slot constructor.
    ''' </summary>
    Public Property ConfTeclaPersonalizada() As ConfiguracionPersonalizada
        Get
            Return m_ConfPersonalizada
        End Get
        Set(ByVal Value As ConfiguracionPersonalizada)
            m_ConfPersonalizada = Value
        End Set
    End Property

    ''' <summary>
    '''Propiedad que devuelve la configuración extendida de transcripcion
    ''' </summary>
    Public Property ConfTranscripcion() As ConfiguracionTranscripcion
        Get
            Return m_ConfTranscripcion
        End Get
        Set(ByVal Value As ConfiguracionTranscripcion)
            m_ConfTranscripcion = Value
        End Set
    End Property

    ''' <summary>
    '''Propiedad que devuelve la configuración extendida de DragonHotKeys
    ''' </summary>
    Public Property ConfDragonHotKey() As ConfiguracionDragonHotKey
        Get
            Return m_ConfDragonHotKey
        End Get
        Set(ByVal Value As ConfiguracionDragonHotKey)
            m_ConfDragonHotKey = Value
        End Set
    End Property

    ''' <summary>
    ''' Changing the mode here does not fill the matching slot; set the slot first, or toString may
    ''' dereference Nothing.
    ''' </summary>
    Public Property TipoIndividual() As Modo
        Get
            Return m_TipoIndividual
        End Get
        Set(ByVal Value As Modo)
            m_TipoIndividual = Value
        End Set
    End Property

    ''' <summary>
    ''' No shown code reads this value to decide a mode; it is only stored and returned.
    ''' </summary>
    Public Property TeclaAsociada() As Keys
        Get
            Return m_TeclaAsociada
        End Get
        Set(ByVal Value As Keys)
            m_TeclaAsociada = Value
        End Set
    End Property

    Public Property ConfTranscripcionManual() As ConfiguracionManual
        Get
            Return m_ConfTranscripcionManual
        End Get
        Set(ByVal Value As ConfiguracionManual)
            m_ConfTranscripcionManual = Value
        End Set
    End Property

    Public Property ConfTexto() As ConfiguracionTexto
        Get
            Return m_ConfTexto
        End Get
        Set(ByVal Value As ConfiguracionTexto)
            m_ConfTexto = Value
        End Set
    End Property

    Public Property ConfScript() As ConfiguracionScript
        Get
            Return m_ConfScript
        End Get
        Set(ByVal Value As ConfiguracionScript)
            m_ConfScript = Value
        End Set
    End Property

    Public Property ConfLanzarAplicacion() As ConfiguracionLanzarAplicacion
        Get
            Return m_ConfLanzarAplicacion
        End Get
        Set(ByVal Value As ConfiguracionLanzarAplicacion)
            m_ConfLanzarAplicacion = Value
        End Set
    End Property

    Public Property ConfWait() As ConfiguracionWait
        Get
            Return m_ConfWait
        End Get
        Set(ByVal Value As ConfiguracionWait)
            m_ConfWait = Value
        End Set
    End Property

    Public Property ConfWindows() As ConfiguracionWindows
        Get
            Return m_ConfWindows
        End Get
        Set(ByVal Value As ConfiguracionWindows)
            m_ConfWindows = Value
        End Set
    End Property

    Public Property ConfAvanzada() As ConfiguracionAvanzada
        Get
            Return m_ConfAvanzada
        End Get
        Set(ByVal Value As ConfiguracionAvanzada)
            m_ConfAvanzada = Value
        End Set
    End Property
#End Region

    ''' <summary>
    ''' Returns the text of the active slot only, chosen by the mode; the other slots do not affect
    ''' the result.
    ''' </summary>
    Public Overrides Function toString() As String
        Select Case m_TipoIndividual
            Case Modo.Teclado
                ' Throws NullReferenceException if the active slot is Nothing, as happens when the
                ' mode is changed after a single-slot constructor; there is no Try block here,
                ' unlike the constructors.
                Return m_ConfTeclaSimple.toString
            Case Modo.DragonHotKey
                Return m_ConfDragonHotKey.toString
            Case Modo.Comandos
                Return m_ConfComandos.toString
            Case Modo.Transcripcion
                Return m_ConfTranscripcion.toString
            Case Modo.Personalizado
                Return m_ConfPersonalizada.toString
            Case Modo.Manual
                Return m_ConfTranscripcionManual.toString
            Case Modo.Texto
                Return m_ConfTexto.toString
            Case Modo.Script
                Return m_ConfScript.toString
            Case Modo.LanzarAplicacion
                Return m_ConfLanzarAplicacion.toString
            Case Modo.Wait
                Return m_ConfWait.toString
            Case Modo.Windows
                Return m_ConfWindows.toString
            Case Modo.Avanzado
                Return m_ConfAvanzada.toString
            ' Any mode value not listed falls back to Object.ToString, which gives the type name
            ' rather than a configuration description.
            Case Else
                Return MyBase.toString()
        End Select
    End Function

End Class
