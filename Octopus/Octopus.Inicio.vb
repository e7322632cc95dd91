' Ties foot-pedal USB devices and a global keyboard hook to the DragonInterface speech engine
' wrapper through a form that can hide behind its NotifyIcon. On load it sets the interface
' language and checks whether the engine is installed, running and has an active user. It then
' builds the menus, reads the connected USB devices and their saved key configurations, and
' registers each configured pedal key with globalKeyboardHook. Its Finally block reloads texts,
' applies the view mode and starts the update check even if an earlier step failed. Closing by the
' user with the icon visible only hides the form; any other close unregisters from the engine and
' saves the pedal configurations and settings.
Imports ControlPedales
Imports LogFile.CLogFile
Imports DLLDragon

Imports DNSTools
Imports LogFile
Imports System.Threading
Imports InterceptKeys
Imports System.ComponentModel


Partial Public Class Octopus
    Inherits Form

#Region "DECLARACIONES"

#Region "CONSTANTES"

    ''' <summary>
    ''' Read once from the resources when the form instance is created; ReadOnly stops it from being
    ''' reassigned afterwards.
    ''' </summary>
    Private ReadOnly PATRON_LINEA As String = My.Resources.PATRON_LINEA

#End Region

#Region "VARIABLES"

    'Variable para leer las características de los USB que se conectan
    Dim WithEvents m_RegisterUSBDevice As New CRegisterUSBDevice

    ''' <summary>
    ''' WithEvents lets handlers declared with Handles follow whatever instance is assigned later;
    ''' Form1_Load enumerates its ListaDispositivos to hook the pedal keys.
    ''' </summary>
    Dim WithEvents m_DispositivosConectados As CDispositivosConectados

    ''' <summary>
    ''' Engine wrapper; it stays Nothing until inicializarDragonInterface finds the engine process
    ''' running, so every use outside that path must expect Nothing (see the checks in
    ''' Form1_FormClosing).
    ''' </summary>
    Private WithEvents dragon As DLLDragon.DragonInterface

    ''' <summary>
    ''' The global hook only reacts to keys placed in its HookedKeys list, which Form1_Load fills
    ''' from the saved pedal configurations.
    ''' </summary>
    Private WithEvents gkh As New globalKeyboardHook

    ''' <summary>
    ''' A Thread object can be started only once, so this watchdog is created together with the form
    ''' and iniciarDragonOctopus starts it only when it is not alive.
    ''' </summary>
    Private hiloMensajeError As New Thread(AddressOf hiloMensajeErrorRunning)
    ''' <summary>
    ''' Like hiloMensajeError, each of these Thread objects is bound to its entry method at
    ''' construction and can run at most one time.
    ''' </summary>
    Private hiloCopiarPortapapeles As New Threading.Thread(AddressOf hiloCopiarPortapapelesRunning)
    Private hiloLanzarAplicacion As New Threading.Thread(AddressOf hiloLanzarAplicacionRunning)
    Private hiloMicrofonoOn As New Threading.Thread(AddressOf hiloMicrofonoOnRunning)
    Private hiloMicrofonoOff As New Threading.Thread(AddressOf hiloMicrofonoOffRunning)

    Private WithEvents updSil As CCompruebaActualizacion
    Private WithEvents frmTransparente As frmVentanaTransparente

    ''' <summary>
    ''' Delegate instances bound to the form's SetText, SetImage and SetImagePbox methods, created
    ''' once together with the form.
    ''' </summary>
    Private m_Text As New SetTextCallback(AddressOf SetText)
    Private m_Image As New SetImageCallback(AddressOf SetImage)
    Private m_ImagePbox As New SetImageCallbackPbox(AddressOf SetImagePbox)
    ''' <summary>
    ''' Starts at Inicialization, so the first real mode always differs from the previous one.
    ''' </summary>
    Private modoAnterior As ConfiguracionTeclas.Modo = ConfiguracionTeclas.Modo.Inicialization

    ''' <summary>
    ''' Keyed by a device FormatString; each value is indexed by key number and yields
    ''' ConfiguracionTeclas.ConfiguracionTecla entries (see the hook loop in Form1_Load).
    ''' </summary>
    Private m_Configuraciones As New Hashtable

    ''' <summary>
    ''' Filled in Form1_Load with the six mode menu items, and ModoVista values are mapped to their
    ''' view menu items in the dictionary below.
    ''' </summary>
    Dim listaModosMenu As New List(Of ToolStripMenuItem)
    Dim listaModosVista As New Dictionary(Of ConfiguracionTeclas.ModoVista, ToolStripMenuItem)

    Private m_CuadroDeletreo As Boolean = False

    Private listaUSB As New List(Of CDispositivoHID)

    ''' <summary>
    ''' Lowercased so it compares in the same case as other lowercased device strings.
    ''' </summary>
    Private rs27FormatString As String = String.Format("vid_07B4&pid_0218").ToLower

    Private m_User As String = "Default"
    Private m_pedalesPulsados As Short = 0
    Private m_UsuarioDragon As String = String.Empty
    Private m_FuenteDictado As String = String.Empty
    Private m_Vocabulario As String = String.Empty

    Public FuncionPrincipal As Boolean = True
    Dim m_TextoOriginal As String = ""

    Dim form1WindowState As FormWindowState = FormWindowState.Minimized

    Private m_TextoPedalActual As String = ""
    Private m_HayDragonInstalado As Boolean = False
    Private m_HayDragonEjecutado As Boolean = False
    Private m_HayUsuarioActivo As Boolean = False

    ''' <summary>
    ''' Short fields here hold small counters and indices rather than full Integer ranges.
    ''' </summary>
    Private m_ActiveItemCombo As Short = 0

    ' Modo de funcionamiento del Reconocimiento contextual
    Private m_CurrentRecognitionMode As Short = 0

    ''' <summary>
    ''' Holds the last seen WindowState so that Form1_Resize reacts only to state changes and not to
    ''' every size change.
    ''' </summary>
    Private estadoAntiguo As FormWindowState = FormWindowState.Normal

    Private m_PrimeraVez As Boolean = True

#End Region

#End Region

#Region "PROPIEDADES"

    ''' <summary>
    ''' Get and Set go straight to the WithEvents field dragon; assigning a new object detaches its
    ''' event handlers from the old instance and attaches them to the new one.
    ''' </summary>
    Public Property DragonInterface() As DLLDragon.DragonInterface
        Get
            Return dragon
        End Get
        Set(ByVal value As DLLDragon.DragonInterface)
            dragon = value
        End Set
    End Property

    ''' <summary>
    ''' Exposes the designer's NotifyIcon so that other code can reach the tray icon of this form.
    ''' </summary>
    Public ReadOnly Property NotifyIconActual() As NotifyIcon
        Get
            Return NotifyIcon
        End Get
    End Property

#End Region

#Region "CONSTRUCTOR"
    ''' <summary>
    ''' Errors during construction are logged and swallowed, so the form can still be created with
    ''' partly initialised members.
    ''' </summary>
    Public Sub New()
        Try
            ' This call is required by the designer.
            InitializeComponent()
            addDebug("Entra en el constructor Octopus form")
            ' Add any initialization after the InitializeComponent() call.
            frmTransparente = New frmVentanaTransparente

            'Registramos un handler para las uncontrollable exception
            AddHandler Application.ThreadException, AddressOf OnThreadException
            ' The ThreadException handler covers exceptions on Windows Forms UI threads, and this
            ' AppDomain handler covers those raised on any other thread.
            AddHandler AppDomain.CurrentDomain.UnhandledException, AddressOf UnhandledExceptionEventRaised
        Catch ex As Exception
            addError(ex.ToString())
        End Try
    End Sub

    ''' <summary>
    ''' La funcionalidad implementada es registramos un log 
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    Private Sub OnThreadException(ByVal sender As Object, ByVal e As System.Threading.ThreadExceptionEventArgs)
        ' Only the message is logged here, without the stack trace that ToString would add.
        addError(e.Exception.Message)
    End Sub

    ''' <summary>
    ''' Esta funcion se dispara en cada uncontrollable exception
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    Public Sub UnhandledExceptionEventRaised(ByVal sender As Object, ByVal e As UnhandledExceptionEventArgs)
        ' Exceptions that do not end the process are ignored here; only a terminating one is
        ' written to the log with its full text.
        If e.IsTerminating Then
            addError(e.ExceptionObject.ToString())
        End If
    End Sub

#End Region

#Region "METODOS"
#Region "GESTION DRAGON"
    ''' <summary>
    ''' Checks for installation by creating the COM engine-control class: if the class cannot be
    ''' created, the exception path returns False.
    ''' </summary>
    Public Shared Function hayDragon() As Boolean
        Try
            Dim oDgnEngCtrl As DNSTools.DgnEngineControl = New DNSTools.DgnEngineControlClass
            'El dragon no se ha cargado sino no se hubiera creado el objeto
            Return Not (oDgnEngCtrl Is Nothing)
        Catch ex As Exception
            addError(ex.ToString())
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Gives True only when the engine is running and at least one speaker profile is loaded; any
    ''' COM failure is logged and yields False.
    ''' </summary>
    Private Function hayUsuario() As Boolean
        Try
            Dim interfazDragon As New DragonInterface

            If Not interfazDragon Is Nothing Then
                Return (interfazDragon.Engine.EngineRunning AndAlso interfazDragon.Engine.Speaker.Count > 0)
            End If

            Return False
        Catch ex As Exception
            addError(ex.ToString())
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Three outcomes: not installed (nothing happens), installed but not running
    ''' (TmrDragonEjecutado is started to poll again), or running. When running, it either starts
    ''' dictation for an active user or just starts the engine so that a user can be chosen. It
    ''' returns True unless an exception occurs, so the result does not say whether the engine was
    ''' found.
    ''' </summary>
    Private Function inicializarDragonInterface() As Boolean
        Try

            'Mirar si la aplicacion dragon esta instalada
            If hayDragon() Then

                m_HayDragonInstalado = True

                ' Obtener si el programa de Dragon esta abierto
                If DragonInterface.HayProcesoDragon() Then
                    m_HayDragonEjecutado = True

                    If hayUsuario() Then
                        m_HayUsuarioActivo = True
                        'el usuario ya esta activo
                        dragon = New DragonInterface

                        If Not dragon.Engine Is Nothing Then
                            cargandoUsuario(False)
                            ' Iniciar todo. Menú, usuario. mic.,etc.
                            iniciarDragonOctopus()
                        End If
                        'No hay usuario. y se abre el selector de usuario. despues se activa el usuario
                    Else
                        ' With no active user the wrapper is still created and the engine started,
                        ' so that a user can be chosen later.
                        dragon = New DragonInterface
                        If Not dragon.Engine Is Nothing Then
                            dragon.iniciarMotor()
                        End If
                    End If
                Else
                    'Dragon  no esta ejecutado y esta instalado
                    TmrDragonEjecutado.Enabled = True

                    TmrDragonEjecutado.Start()
                End If
            End If

            Return True

        Catch ex As Exception
            addError(ex.ToString())
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Watchdog: if the engine has not started within 45 seconds, it shows an error and then ends
    ''' the whole process. ServiceNotification shows the box even though this is a background thread
    ''' with no owner window, and End terminates the application right after the engine process is
    ''' killed.
    ''' </summary>
    Private Sub hiloMensajeErrorRunning()

        Try
            Thread.Sleep(45000)

            ' if we are here its because the timer ticked so lets execute our function
            MessageBox.Show(My.Resources.textoErrorAperturaDragon,
                            My.Resources.tituloErrorAperturaDragon,
                            MessageBoxButtons.OK,
                            MessageBoxIcon.Error,
                            MessageBoxDefaultButton.Button1,
                            MessageBoxOptions.ServiceNotification)
            dragon.TerminarProcesoDragon()

            End

        Catch ex As Exception
            addError("Hilo temporizador")
        End Try

    End Sub

    ''' <summary>
    ''' Runs the 45-second watchdog around iniciarMotor; the Finally suspends the watchdog once the
    ''' call returns or throws, so the timeout message appears only while the start is still
    ''' blocked.
    ''' </summary>
    Private Sub iniciarDragonOctopus()

        Try

            If Not hiloMensajeError.IsAlive Then
                hiloMensajeError.IsBackground = True
                hiloMensajeError.Name = "hiloMensajeError"
                hiloMensajeError.Start()
            End If

            Try
                dragon.iniciarMotor()
            Finally
                hiloMensajeError.Suspend()
            End Try

            ' Dictation, font, vocabulary, culture and commands are loaded only when at least one
            ' speaker exists; otherwise these members keep their previous values.
            If dragon.Engine.Speaker.Length > 0 Then

                m_UsuarioDragon = dragon.iniciarDictado() 'Y actualizamos el usuario de Dragon
                m_FuenteDictado = dragon.ObtenerFuenteDictado() 'Obtenemos la fuente del usuario
                m_Vocabulario = dragon.ObtenerVocabulario() 'Obtenemos el vocabulario del usuario
                m_CultureDragon = dragon.CultureDragon ' Obtenemos la cultura del usuario
                dragon.iniciarComandos() 'Cargamos el objeto de comandos para ejecutar los de DGNtypes.xml

                DragonInterface = dragon
            End If

        Catch ex As Exception
            addError(ex.ToString())
        End Try


    End Sub
#End Region

#Region "eXTRAS FORMULARIO"

    ''' <summary>
    ''' The base handler runs first so that normal window behaviour is kept; the extra handling only
    ''' recolours the panel on activation changes.
    ''' </summary>
    Protected Overrides Sub WndProc(ByRef m As Message)
        'http://msdn.microsoft.com/en-us/library/windows/desktop/ms646301(v=vs.85).aspx
        'http://msdn.microsoft.com/en-us/library/windows/desktop/ms646302(v=vs.85).aspx
        Try
            MyBase.WndProc(m)

            ' Key-down messages reaching the form are left to the base handler only.
            If m.Msg = WM_KEYDOWN Then
                Return
            End If

            'Detectamos si la ventana tiene el foco añadido , no lo tiene o si
            If m.Msg = WM_NCACTIVATE Then
                Dim colorFondo As Color = SystemColors.GradientInactiveCaption

                If m.WParam.ToInt32() = 0 Then
                    tmrCuadroDeletreo.Enabled = True
                    Activado = False
                    colorFondo = SystemColors.GradientInactiveCaption
                Else
                    ' While the form has focus the timer is stopped and the panel turns yellow so
                    ' the user can see where keystrokes go.
                    tmrCuadroDeletreo.Enabled = False
                    Activado = True

                    colorFondo = Color.FromArgb(255, 255, 128) 'Amarillo
                End If

                tstSeparador.BackColor = colorFondo

                picPedalImage.BackColor = colorFondo
                lblInfo.BackColor = colorFondo
                lblIntrucciones.BackColor = colorFondo

                tlpBotones.BackColor = colorFondo
                tlpCombo.BackColor = colorFondo

            End If

        Catch ex As Exception
            addError(ex)
        End Try

    End Sub

#End Region

#Region "EVENTOS"

    ''' <summary>
    ''' The Try body sets up language, engine, menus, USB devices and key hooks; the Finally runs
    ''' even after a failure, so texts, view mode, proxy and update check are always applied.
    ''' </summary>
    Private Sub Form1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            addDebug("Startup procces 15")
            ' Forced on every start, so cambiarModoFuncionamiento further down always receives
            ' Personalizado whatever was saved before.
            My.Settings.ModoFuncionamiento = ConfiguracionTeclas.Modo.Personalizado

            Me.Visible = False
            Dim culturaIdioma As New Globalization.CultureInfo(My.Settings.LenguaInterfaz)

            ' Any unknown or empty language setting falls back to fr-BE; only in that branch are
            ' the setting saved and the thread cultures switched at once.
            Select Case My.Settings.LenguaInterfaz
                Case "en-US"
                    EnglishToolStripMenuItem.Checked = True
                Case "fr-BE"
                    FrenchToolStripMenuItem.Checked = True
                Case "es-ES"
                    SpanishToolStripMenuItem.Checked = True
                Case "nl-NL"
                    NederlandsToolStripMenuItem.Checked = True
                Case Else
                    FrenchToolStripMenuItem.Checked = True
                    My.Settings.LenguaInterfaz = "fr-BE"
                    My.Settings.Save()
                    culturaIdioma = New Globalization.CultureInfo(My.Settings.LenguaInterfaz)
                    Thread.CurrentThread.CurrentCulture = culturaIdioma
                    Thread.CurrentThread.CurrentUICulture = culturaIdioma
            End Select

            addDebug("Startup procces 16")
            'Seteamos si hay o no dragon instalado
            inicializarDragonInterface()
            'Construccion de los controles del menu
            MenuIconoPerfil.DropDown = MenuPerfil.DropDown
            MenuIconoModos.DropDown = MenuModos.DropDown
            MenuIconoTranscripcion.DropDown = MenuTranscripcion.DropDown
            MenuIconoVista.DropDown = MenuVista.DropDown
            MenuIconoOptions.DropDown = MenuOptions.DropDown
            MenuIconoOpciones.DropDown = MenuOpciones.DropDown
            MenuIconoAyuda.DropDown = MenuAyuda.DropDown

            'Guardamos las situaciones inciales de los componentes graficos
            'para el modo vertical

            m_InicialImageLocationV = picPedalImage.Location
            m_InicialImageSizeV = picPedalImage.Size

            m_InicialGridLocationV = dgvAcciones.Location
            m_InicialGridSizeV = dgvAcciones.Size

            addDebug("Startup procces 17")

            'Inicializamos los dispositivos USB conectados al sistema por si ya estan conectados
            inicializarDispositivosUSB()
            addDebug("Startup procces 18")

            ' Cleared first because Dictionary.Add throws on a duplicate key if Load ever runs
            ' again.
            listaModosMenu.Clear()
            listaModosMenu.Add(MenuModosTranscripción)
            listaModosMenu.Add(MenuModosTeclado)
            listaModosMenu.Add(MenuModosTeclasRápidasDragon)
            listaModosMenu.Add(MenuModosComandosDragon)
            listaModosMenu.Add(MenuModosPersonalizado)
            listaModosMenu.Add(MenuModosManual)

            listaModosVista.Clear()
            listaModosVista.Add(ConfiguracionTeclas.ModoVista.SoloIcono, SóloIconoToolStripMenuItem)
            listaModosVista.Add(ConfiguracionTeclas.ModoVista.Sigueme, SíguemeToolStripMenuItem)
            listaModosVista.Add(ConfiguracionTeclas.ModoVista.Flotante, ModoFlotanteToolStripMenuItem)
            listaModosVista.Add(ConfiguracionTeclas.ModoVista.AcopladaArriba, AcoplarAlBordeSuperiorToolStripMenuItem)
            listaModosVista.Add(ConfiguracionTeclas.ModoVista.AcopladaAbajo, AcoplarAlBordeInferiorToolStripMenuItem)
            listaModosVista.Add(ConfiguracionTeclas.ModoVista.Reducida, MenuViewReducedToolStripMenuItem)

            ' Barra de titulo

            CargarSettingMostrarBarraTitulo()

            If My.Settings.SiempreArriba Then
                MenuVistaSiempreArriba.Checked = True
                Me.TopMost = True
            End If

            'Recargamos las configuraciones para los dispositivos USB disponibles
            cargarConfiguraciones()
            ' Iniciamos las configuraciones activas: the keyboard device's list, as cargarConfiguraciones
            ' and guardarConfiguraciones take it.
            m_ListaConfiguracion = m_Configuraciones(m_teclasFuncion.FormatString)

            ' Iniciamos una configuracion existente
            cambiarModoFuncionamiento(My.Settings.ModoFuncionamiento)
            'Guardamos los cambios
            My.Settings.Save()


            Try
                'Buscamos las teclas asociadas a los pedales del dispositivo USB conectado
                Dim lstConfiguracionTeclas As List(Of ConfiguracionTeclas.ConfiguracionTecla)
                Dim tecla As ConfiguracionTeclas.ConfiguracionTecla

                ' Pedal press and release events of the keyboard device go to PedalPulsado and
                ' PedalSoltado.
                AddHandler m_teclasFuncion.PDown, AddressOf PedalPulsado
                AddHandler m_teclasFuncion.PUp, AddressOf PedalSoltado

                ' For each keyboard-type device that has a saved configuration, slots 0 to
                ' NumeroTeclas-1 are read; for example, with 3 keys the slots are 0, 1 and 2, and
                ' any slot left as Keys.None is not hooked.
                For Each dispositivoConectado As CDispositivoHID In m_DispositivosConectados.ListaDispositivos
                    lstConfiguracionTeclas = New List(Of ConfiguracionTeclas.ConfiguracionTecla)

                    If m_Configuraciones(dispositivoConectado.FormatString) IsNot Nothing Then

                        If dispositivoConectado.TipoUSBHid = ControlPedales.TipoUSB.Keyboard Then
                            For i As Integer = 0 To dispositivoConectado.NumeroTeclas - 1
                                tecla = m_Configuraciones(dispositivoConectado.FormatString)(i)

                                If tecla.TeclaAsociada <> Keys.None Then
                                    gkh.HookedKeys.Add(tecla.TeclaAsociada)
                                End If
                            Next
                        End If
                    End If
                Next

            Catch ex As Exception
                ' A failure here is logged on its own, so the rest of startup still runs.
                addError("HOOK KEYS", ex.ToString())
            End Try


            addDebug("Startup procces 19")

        Catch ex As Exception
            addError(ex)
        Finally
            recargar()

            ' Reducida is never restored at startup; a saved reduced view opens as Flotante.
            If My.Settings.ModoVista = ConfiguracionTeclas.ModoVista.Reducida Then
                cambiarModoVista(ConfiguracionTeclas.ModoVista.Flotante)
            Else
                cambiarModoVista(My.Settings.ModoVista)
            End If


            Try

                ' 0 selects proxy auto-detection and 1 an explicit host, with user name and
                ' password only when default authentication is off; other values leave the
                ' controller's defaults.
                Select Case My.Settings.ProxyOption
                    Case 0
                        updateController1.AutoDetectProxy = True
                    Case 1
                        updateController1.ProxyAddress = My.Settings.ProxyHost
                        If My.Settings.ProxyDefaultAuthentification = False Then
                            updateController1.ProxyUserName = My.Settings.ProxyUser
                            updateController1.ProxyPassword = My.Settings.ProxyPassword
                        End If
                End Select

                ' The update check runs on every start, right after the proxy is set so that it
                ' uses that configuration.
                updSil = New CCompruebaActualizacion(updateController1)

                If updSil IsNot Nothing Then
                    updSil.CompruebaActualizacion()
                End If


            Catch ex As Exception
                addError("Check updates", ex.ToString())
            End Try

            'Asignamos el menu contextual del icono al menú de accesos rapidos de la ventana transparente
            frmTransparente.MenuIcono = MenuIcono
            addDebug("Startup procces 20")
        End Try
    End Sub

    ''' <summary>
    ''' A user close while the tray icon is visible is cancelled and turned into icon-only mode;
    ''' closes for other reasons, or with the icon hidden, really shut down and save state.
    ''' </summary>
    Private Sub Form1_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Try

            If e.CloseReason = CloseReason.UserClosing AndAlso NotifyIcon.Visible Then
                e.Cancel = True

                cambiarModoVista(ConfiguracionTeclas.ModoVista.SoloIcono)
            Else
                cargandoUsuario(False)
                Cursor = Cursors.WaitCursor

                ' Unregister only while the engine exists and runs.
                If dragon IsNot Nothing AndAlso dragon.Engine IsNot Nothing AndAlso dragon.Engine.EngineRunning Then
                    dragon.unregister()
                End If

                ' Guardamos el estado de los pedales
                guardarConfiguraciones()

                'Guardamos los cambios
                My.Settings.Save()

            End If

        Catch ex As Exception
            addError(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Pedal texts, user text and the centred pedal bar are refreshed only when WindowState
    ''' changes, for example Normal to Minimized; dragging the border in Normal state does nothing.
    ''' </summary>
    Private Sub Form1_Resize(sender As Object, e As EventArgs) Handles MyBase.Resize
        If Me.WindowState <> estadoAntiguo Then
            ActualizarTextosPedales()
            ActualizarTextoUsuario(True)
            CentrarBarraPedal()

        End If
        estadoAntiguo = Me.WindowState

    End Sub

    ''' <summary>
    ''' The pedal is picked by comparing the clicked label's Name; if anything fails, the left pedal
    ''' is chosen as a fallback.
    ''' </summary>
    Private Sub tslPedales_Click(sender As Object, e As EventArgs) Handles tslIzquierdo.Click, tslCentral.Click, tslDerecho.Click
        Try

            Dim tsl As ToolStripStatusLabel = sender
            Select Case tsl.Name
                Case tslIzquierdo.Name
                    elegirTeclaPedal(ConfiguracionTeclas.Pedales.Izquierdo)
                Case tslCentral.Name
                    elegirTeclaPedal(ConfiguracionTeclas.Pedales.Central)
                Case tslDerecho.Name
                    elegirTeclaPedal(ConfiguracionTeclas.Pedales.Derecho)
            End Select

        Catch ex As Exception
            addError(ex)
            elegirTeclaPedal(ConfiguracionTeclas.Pedales.Izquierdo)
        End Try

    End Sub

#End Region

#Region "MENU DESPLEGABLE"

    Private Sub AcercaDeToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles AcercaDeToolStripMenuItem.Click
        Try
            ' The splash form doubles as the About box; its OK button is made visible so the modal
            ' dialog can be closed.
            Dim dlg As New frmSplashIXTEVEL
            'Muestra el botón ok
            dlg.hacerVisibleBotonOk()
            dlg.ShowDialog(Me)

        Catch ex As Exception
            addError(ex)
        End Try

    End Sub

    ''' <summary>
    ''' Cursor is reset only on error, since actualizarAplicacion may leave the wait cursor on.
    ''' </summary>
    Private Sub ActualizacionesToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ActualizacionesToolStripMenuItem.Click
        Try
            actualizarAplicacion()

        Catch ex As Exception
            addError(ex)
            Cursor = Cursors.Default

        Finally

        End Try
    End Sub

    Private Sub ConfigProxyToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ConfigProxyToolStripMenuItem.Click
        Try


            Dim configProxy As New frmProxy
            ' The window title drops the menu text's last three characters and its access-key
            ' ampersands; for example, "&Proxy..." becomes "Proxy". Texts shorter than three
            ' characters throw and are only logged.
            configProxy.Text = ConfigProxyToolStripMenuItem.Text.Substring(0, ConfigProxyToolStripMenuItem.Text.Length - 3).Replace("&", "")
            configProxy.ShowDialog(Me)

        Catch ex As Exception
            addError(ex)
        End Try

    End Sub

    ''' <summary>
    ''' The chosen item's Name selects the culture code passed to guardarIdioma.
    ''' </summary>
    Private Sub Idiomas_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles EnglishToolStripMenuItem.Click, _
        FrenchToolStripMenuItem.Click, SpanishToolStripMenuItem.Click, NederlandsToolStripMenuItem.Click

        Try
            Dim resultado As Boolean
            Dim itemMenu As ToolStripItem = sender
            resultado = False

            Select Case itemMenu.Name
                Case EnglishToolStripMenuItem.Name
                    resultado = guardarIdioma("en-US")
                Case FrenchToolStripMenuItem.Name
                    resultado = guardarIdioma("fr-BE")
                Case SpanishToolStripMenuItem.Name
                    resultado = guardarIdioma("es-ES")
                Case NederlandsToolStripMenuItem.Name
                    resultado = guardarIdioma("nl-NL")
            End Select

            'Si ha cambiado el lenguaje de la interfaz es necesario
            'refrescar los textos mostrados.
            If resultado Then
                recargar()
            End If

        Catch ex As Exception
            addError(ex)
        End Try
    End Sub

#End Region


#End Region

End Class
