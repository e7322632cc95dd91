' Keeps the per-device pedal key configurations of the Octopus form and follows the speech engine
' wrapped by the dragon field. The configurations live in the m_Configuraciones Hashtable, keyed
' by each device's FormatString. cargarConfiguraciones fills it from My.Settings and adds defaults
' for connected devices it doesn't know, modificarFila and btnAdd_Click edit one row through
' dialogs, and guardarConfiguraciones writes the table back. Two timers drive the engine
' lifecycle: TmrDragonEjecutado polls for the process and initialises the interface, and the
' DragonCerrado event arms TmrCerrarDragon, whose tick tears everything down and restarts polling.
' Microphone state changes update the tray icon, the form icon and an optional transparent status
' window.
Imports System.Globalization
Imports System.Reflection
Imports System.Threading
Imports ControlPedales
Imports PedalControl.KeysApp
Imports InterceptKeys
Imports System.Runtime.InteropServices
Imports OurKeysLibrary
Imports Activation
Imports KeysConfig
Imports System.Runtime.CompilerServices
Imports DLLDragon
Imports DNSTools
Imports LogFile
Imports Utilidades
Imports Localization
Imports Kjs.AppLife.Update.Controller

Partial Public Class Octopus
    Inherits System.Windows.Forms.Form

#Region "Variables Dragon"

#End Region

    ''' <summary>
    ''' Edits row index of the device selected in cmbDevices. bKey = True skips the JalvaRio key
    ''' prompt and goes straight to the full key-configuration dialog.
    ''' </summary>
    Private Sub modificarFila(ByVal index As Integer, Optional ByVal bKey As Boolean = False)
        Try
            Dim c As CultureInfo = m_CultureDragon
            ' The culture goes to frmElegirTeclas only while an engine with a non-empty Speaker
            ' exists; otherwise the dialog gets Nothing.
            If dragon Is Nothing OrElse dragon.Engine Is Nothing OrElse dragon.Engine.Speaker.Length <= 0 Then
                c = Nothing
            End If
            ' The device comes from the combo's selected index, not from the caller, so index is
            ' always read against that device's list.
            Dim dispconec = m_DispositivosConectados.ListaDispositivos(cmbDevices.SelectedIndex)

            'Si es jalvaRio y es indice de alguna de las teclas lógicas de windows (control, shift, alt ...) 
            'sin especificar la tecla le mostramos un frame para que meta cuál es la tecla que desea
            Dim teclaPedidaEnDialogo As Boolean = False
            If Not bKey AndAlso dispconec.TipoUSBHid = TipoUSB.JalvaRio Then
                teclaPedidaEnDialogo = True

                ' Modifier keys offered to frmElegirTecla as its exception list, covering the
                ' generic, left and right variants of Control, Shift and Alt/Menu.
                Dim listaTeclasExcep As New List(Of Keys)
                listaTeclasExcep.Add(Keys.Control)
                listaTeclasExcep.Add(Keys.ControlKey)
                listaTeclasExcep.Add(Keys.LControlKey)
                listaTeclasExcep.Add(Keys.RControlKey)

                listaTeclasExcep.Add(Keys.ShiftKey)
                listaTeclasExcep.Add(Keys.LShiftKey)
                listaTeclasExcep.Add(Keys.RShiftKey)
                listaTeclasExcep.Add(Keys.Shift)
                listaTeclasExcep.Add(Keys.Alt)

                listaTeclasExcep.Add(Keys.LMenu)
                listaTeclasExcep.Add(Keys.RMenu)
                listaTeclasExcep.Add(Keys.Menu)

                ' The row's current TeclaAsociada is passed in as the starting key for the prompt.
                Dim pulsarteclas As New frmElegirTecla(CType(m_Configuraciones(dispconec.FormatString), List(Of ConfiguracionTeclas.ConfiguracionTecla))(index).TeclaAsociada, listaTeclasExcep)

                If pulsarteclas.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
                    ' The chosen key is written into the stored row before the second dialog
                    ' opens, so frmElegirTeclas already sees it.
                    CType(m_Configuraciones(dispconec.FormatString), List(Of ConfiguracionTeclas.ConfiguracionTecla))(index).TeclaAsociada = pulsarteclas.Tecla

                    ' Choosing Keys.None turns the row back into a plain keyboard row with no key.
                    ' The UI is refreshed and the method returns without opening the configuration
                    ' dialog or saving settings.
                    If pulsarteclas.Tecla = Keys.None Then
                        CType(m_Configuraciones(dispconec.FormatString), List(Of ConfiguracionTeclas.ConfiguracionTecla))(index).ConfTeclaPersonalizada.TipoIndividual = ConfiguracionTeclas.Modo.Teclado
                        CType(m_Configuraciones(dispconec.FormatString), List(Of ConfiguracionTeclas.ConfiguracionTecla))(index).ConfTeclaPersonalizada.confTeclaSimple.Pulsada = Keys.None

                        'Actualización minimización llamada a estas tres funciones
                        Me.ActualizarTextosPedales()
                        Me.ActualizarTextoUsuario(True)
                        Me.CargarBarraPedal()
                        Return
                    End If
                Else
                    ' Cancelling the key prompt leaves the row untouched and skips the
                    ' configuration dialog.
                    Exit Sub
                End If
            End If

            ' The index is cast to the Pedales enum, so it is treated as a pedal position. The
            ' dialog receives the device's whole list, not just the row.
            Dim ventana As New frmElegirTeclas(CType(index, ConfiguracionTeclas.Pedales), m_Configuraciones(dispconec.FormatString), My.Settings.ModoFuncionamiento, gkh, c, My.Settings.NumeroPalabras)
            If ventana.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
                ' The dialog's list replaces the device's entry wholesale, and then
                ' guardarConfiguraciones persists the whole table.
                m_Configuraciones(dispconec.FormatString) = ventana.ListaConfiguracion

                'Guardamos en la colección settings
                Me.guardarConfiguraciones()

                'Información general.
                My.Settings.ListaConfiguracion = ventana.ListaConfiguracion
                ' This must run after guardarConfiguraciones, which clears
                ' My.Settings.ListaConfiguracion; the assignment above sets it again before Save.
                My.Settings.NumeroPalabras = ventana.NumeroPalabras
                My.Settings.Save()

                'Actualización minimización llamada a estas tres funciones
                Me.ActualizarTextosPedales()
                Me.ActualizarTextoUsuario(True)
                Me.CargarBarraPedal()
            Else
                'Pulsar tecla
                If teclaPedidaEnDialogo Then
                    ' Cancelling after a key was chosen sets the row's key to Keys.None rather
                    ' than its earlier value. btnAdd_Click then treats the row as free again.
                    CType(m_Configuraciones(dispconec.FormatString), List(Of ConfiguracionTeclas.ConfiguracionTecla))(index).TeclaAsociada = Keys.None

                End If
            End If
        Catch ex As Exception
            ' Any failure, including a cmbDevices.SelectedIndex of -1 or an index past the list,
            ' is only logged.
            CLogFile.addError(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Converts m_Configuraciones into a list of CListaConfiguracionTeclas, one per Hashtable key,
    ''' and stores it in My.Settings.ConfiguracionesDispositivos.
    ''' </summary>
    Private Sub guardarConfiguraciones()
        Dim listaConfiguraciones As List(Of CListaConfiguracionTeclas)

        Try
            listaConfiguraciones = New List(Of CListaConfiguracionTeclas)
            ' Hashtable enumeration order is unspecified, so the order of the saved list can
            ' differ between runs.
            For Each item As DictionaryEntry In m_Configuraciones
                Dim listaconfiguracionAux = New CListaConfiguracionTeclas
                listaconfiguracionAux.Id = item.Key
                listaconfiguracionAux.Lista = item.Value
                listaConfiguraciones.Add(listaconfiguracionAux)

                ' Any Id containing "0000&" also becomes m_ListaConfiguracion. If several match,
                ' the last one enumerated wins.
                If listaconfiguracionAux.Id.Contains("0000&") Then
                    m_ListaConfiguracion = listaconfiguracionAux.Lista
                End If

            Next
            My.Settings.ConfiguracionesDispositivos = listaConfiguraciones
            ' The single-device list is cleared so that the per-device list is what gets saved.
            My.Settings.ListaConfiguracion = Nothing

            'Grabamos la configuración del usuario
            My.Settings.Save()
        Catch ex As Exception
            CLogFile.addError(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Rebuilds m_Configuraciones from My.Settings, then gives every connected device without an
    ''' entry a default list. Defaults are kept in memory only; nothing is saved here.
    ''' </summary>
    Private Sub cargarConfiguraciones()
        Try
            m_Configuraciones = New Hashtable

            'Recorremos la lista leída y la metemos en la hashtable
            If My.Settings.ConfiguracionesDispositivos IsNot Nothing Then
                For Each itemLista As CListaConfiguracionTeclas In My.Settings.ConfiguracionesDispositivos
                    ' Hashtable.Add throws on a duplicate Id. The catch below then logs it, and
                    ' the rest of the load, including the defaults for missing devices, is
                    ' skipped.
                    m_Configuraciones.Add(itemLista.Id, itemLista.Lista)

                    If itemLista.Id.Contains("0000&") Then
                        m_ListaConfiguracion = itemLista.Lista
                    End If
                Next
            End If

            'Si hay dispositivos conectados y no están en la lista los añadimos con la configuración por defecto.
            For Each disp As CDispositivoHID In m_DispositivosConectados.ListaDispositivos
                ' A new list is created for each device, so the Count = 0 test below always holds.
                Dim listaPorDefecto As New List(Of ConfiguracionTeclas.ConfiguracionTecla)
                ' Indexing a Hashtable with a missing key returns Nothing rather than throwing,
                ' which is what marks a device as unconfigured.
                If m_Configuraciones(disp.FormatString) Is Nothing Then
                    ' Reset for each unconfigured device, so after the loop this setting holds
                    ' only the defaults of the last one.
                    My.Settings.ListaConfiguracion = New List(Of ConfiguracionTeclas.ConfiguracionTecla)

                    If listaPorDefecto.Count = 0 Then
                        Dim confDef As New ConfiguracionTeclas.ConfiguracionTecla

                        ' One entry is created per device key, from 0 to NumeroTeclas - 1. A
                        ' device with NumeroTeclas = 0 gets an empty list.
                        For i = 0 To disp.NumeroTeclas - 1
                            ' JalvaRio is recognised by comparing names with a fresh
                            ' CDispositivoJalvaRio instance.
                            If disp.NombreDispositivo = (New CDispositivoJalvaRio).NombreDispositivo Then
                                'Por defecto todas las teclas estarán en modo Dragon.
                                confDef = New ConfiguracionTeclas.ConfiguracionTecla(My.Settings.ModoFuncionamiento, 0)
                                ' For example, a six-key JalvaRio gets: 0 ADormir, 1 ATrabajar, 2
                                ' Dictar/Detener advanced pair, 3 Cursor hotkey, 4 Correction
                                ' hotkey, 5 NextMicrophone/StopVoice pair. Keys from 6 up keep the
                                ' plain constructor defaults.
                                Select Case i
                                    Case 0
                                        'Configuración comando Detener Dragon 
                                        confDef.confTeclaPersonalizada.TipoIndividual = ConfiguracionTeclas.Modo.Comandos
                                        confDef.confTeclaPersonalizada.ConfTeclaComandos = New ConfiguracionTeclas.ConfiguracionComandos(ConfiguracionTeclas.ComandoDragon.ADormir)
                                        Exit Select
                                    Case 1
                                        'Configuración comando Iniciar Dragon
                                        confDef.confTeclaPersonalizada.TipoIndividual = ConfiguracionTeclas.Modo.Comandos
                                        confDef.confTeclaPersonalizada.ConfTeclaComandos = New ConfiguracionTeclas.ConfiguracionComandos((ConfiguracionTeclas.ComandoDragon.ATrabajar))
                                        Exit Select
                                    Case 2
                                        'Configuración comando Play Stop para pedal central
                                        confDef.confTeclaPersonalizada.TipoIndividual = ConfiguracionTeclas.Modo.Avanzado
                                        Dim configuracionPlay As New ConfiguracionTeclas.ConfiguracionTecla(New ConfiguracionTeclas.ConfiguracionComandos((ConfiguracionTeclas.ComandoDragon.Dictar)))
                                        Dim configuracionStop As New ConfiguracionTeclas.ConfiguracionTecla(New ConfiguracionTeclas.ConfiguracionComandos((ConfiguracionTeclas.ComandoDragon.Detener)))
                                        ' ConfiguracionAvanzada is built from two
                                        ' ConfiguracionTecla objects, here the Dictar and Detener
                                        ' commands.
                                        confDef.confTeclaPersonalizada.confAvanzada = New ConfiguracionTeclas.ConfiguracionAvanzada(configuracionPlay, configuracionStop)
                                        Exit Select
                                    Case 3
                                        'Cursor
                                        confDef.confTeclaPersonalizada.TipoIndividual = ConfiguracionTeclas.Modo.DragonHotKey
                                        confDef.confTeclaPersonalizada.confDragonHotKey = New ConfiguracionTeclas.ConfiguracionDragonHotKey(ConfiguracionTeclas.ModoFuncionesDragonHotKeys.Cursor)
                                        Exit Select
                                    Case 4
                                        'Corrección
                                        confDef.confTeclaPersonalizada.TipoIndividual = ConfiguracionTeclas.Modo.DragonHotKey
                                        confDef.confTeclaPersonalizada.confDragonHotKey = New ConfiguracionTeclas.ConfiguracionDragonHotKey(ConfiguracionTeclas.ModoFuncionesDragonHotKeys.Correction)
                                        Exit Select
                                    Case 5
                                        confDef.confTeclaPersonalizada.TipoIndividual = ConfiguracionTeclas.Modo.Avanzado
                                        Dim configuracionNextVoice As New ConfiguracionTeclas.ConfiguracionTecla(New ConfiguracionTeclas.ConfiguracionComandos((ConfiguracionTeclas.ComandoDragon.NextMicrophone)))
                                        Dim configuracionStopVoice As New ConfiguracionTeclas.ConfiguracionTecla(New ConfiguracionTeclas.ConfiguracionComandos((ConfiguracionTeclas.ComandoDragon.StopVoice)))
                                        confDef.confTeclaPersonalizada.confAvanzada = New ConfiguracionTeclas.ConfiguracionAvanzada(configuracionNextVoice, configuracionStopVoice)
                                        Exit Select
                                End Select
                            Else
                                ' Devices other than JalvaRio start with every key in keyboard
                                ' mode, bound to Keys.None.
                                confDef = New ConfiguracionTeclas.ConfiguracionTecla(My.Settings.ModoFuncionamiento, 0)
                                confDef.confTeclaPersonalizada.TipoIndividual = ConfiguracionTeclas.Modo.Teclado
                                confDef.confTeclaPersonalizada.ConfTeclaSimple = New ConfiguracionTeclas.ConfiguracionTeclaSimple(Keys.None)
                            End If
                            ' The same confDef object goes into both lists, so a change made
                            ' through one list is visible in the other.
                            listaPorDefecto.Add(confDef)
                            My.Settings.ListaConfiguracion.Add(confDef)
                        Next
                    End If
                    m_Configuraciones.Add(disp.FormatString, listaPorDefecto)
                End If
            Next
        Catch ex As Exception
            CLogFile.addError(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' The menu's check state before the toggle decides the action: unchecked adds the startup
    ''' shortcut, checked removes it.
    ''' </summary>
    Private Sub MenuViewStart_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuViewStart.Click
        Try
            If MenuViewStart.Checked = False Then
                ' The shortcut targets the executable named after the assembly in the application
                ' directory.
                CUtilidades.annadirIniciarConWindowsShortcut(My.Application.Info.ProductName, _
                                          My.Application.Info.DirectoryPath & System.IO.Path.DirectorySeparatorChar & My.Application.Info.AssemblyName & ".exe")
            Else
                CUtilidades.eliminarIniciarConWindowsShortcut(My.Application.Info.ProductName)
            End If
            ' The check mark and IniciarConWindows change only if the shortcut call didn't throw.
            MenuViewStart.Checked = Not (MenuViewStart.Checked)
            My.Settings.IniciarConWindows = MenuViewStart.Checked
        Catch ex As Exception
            CLogFile.addError(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Launches the engine process through the dragon wrapper. If dragon is Nothing, the resulting
    ''' exception is only logged.
    ''' </summary>
    Private Sub MenuPerfilLaunch_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuPerfilLaunch.Click
        Try
            dragon.iniciarProcesoDragon()
        Catch ex As Exception
            CLogFile.addError(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Toggles engine detection and stores it in My.Settings.DetectarDragonCheck, which is saved
    ''' either way.
    ''' </summary>
    Private Sub MenuOptionsNaturally_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuOptionsNaturally.Click
        Try
            If My.Settings.DetectarDragonCheck = False Then
                If dragon Is Nothing Then
                    ' The flag takes the result of the initialisation, so a failed attempt leaves
                    ' detection off and the menu unchecked.
                    My.Settings.DetectarDragonCheck = inicializarDragonInterface()

                    If m_HayUsuarioActivo Then
                        Me.CargarBarraPedal()
                    End If
                Else
                    My.Settings.DetectarDragonCheck = True
                End If
            Else
                My.Settings.DetectarDragonCheck = False

                ' Turning detection off stops the polling timer that would otherwise attach to a
                ' newly started engine.
                If TmrDragonEjecutado.Enabled Then
                    TmrDragonEjecutado.Stop()
                    TmrDragonEjecutado.Enabled = False
                End If
            End If
            My.Settings.Save()
            MenuOptionsNaturally.Checked = My.Settings.DetectarDragonCheck
        Catch ex As Exception
            CLogFile.addError(ex.ToString)
        Finally
            ' Runs on success and on failure, so the user text always matches the final state and
            ' the cursor is reset.
            Me.ActualizarTextoUsuario(True)
            Me.Cursor = System.Windows.Forms.Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' Opens the help page in the default browser through goToWebpage.
    ''' </summary>
    Private Sub MenuHelpSyreRa_Click(sender As System.Object, e As System.EventArgs) Handles MenuHelpSyreRa.Click
        Try
            goToWebpage("http://www.device-site.example")
        Catch ex As Exception
            CLogFile.addError(ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' método para lanzar una página web
    ''' </summary>
    Public Shared Sub goToWebpage(ByVal http As String)
        Try
            ' Passing a URL to Process.Start opens it through the shell's default handler on the
            ' .NET Framework. Any failure is logged rather than thrown to the caller.
            System.Diagnostics.Process.Start(http)
        Catch ex As Exception
            CLogFile.addError(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' An inactive status arms TmrCerrarDragon. Any other status cancels a pending teardown, so a
    ''' brief inactive state followed by recovery does not close anything.
    ''' </summary>
    Private Sub dragon_DragonCerrado(status As DNSTools.DragonBarStatusConstants) Handles dragon.DragonCerrado
        Try
            'Si es 2 es que se ha salido de Dragon
            If status = DragonBarStatusConstants.DragonBarStatus_NotActive Then
                TmrCerrarDragon.Enabled = True

                'Se implementa este temporizador porque si se cierra Dragon quedan colgados procesos y el guardar no se realiza
                TmrCerrarDragon.Start()
            Else
                TmrCerrarDragon.Stop()
                TmrCerrarDragon.Enabled = False
            End If
        Catch ex As Exception
            CLogFile.addError(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Does one teardown pass after the engine reports inactive: it saves and closes a modified
    ''' speaker and unregisters, and the Finally block then always tears down the rest.
    ''' </summary>
    Private Sub TmrCerrarDragon_Tick(sender As Object, e As System.EventArgs) Handles TmrCerrarDragon.Tick
        Try
            If dragon.Engine.SpeakerModified Then
                dragon.Engine.SpeakerSave()
                dragon.Engine.SpeakerClose()
            End If
            ' Unregistering happens whether or not the speaker was saved.
            dragon.unregister()
        Catch ex As Exception
            CLogFile.addError(ex.ToString)
        Finally
            ' These steps sit in Finally so the process is ended, tray icons are removed and the
            ' dragon reference is dropped even when saving or unregistering throws.
            dragon.TerminarProcesoDragon()
            dragon.EliminarIconosAreaNotificacion()
            dragon = Nothing
            ' The installed flag stays True; only the running and active-user flags are cleared.
            m_HayDragonInstalado = True

            m_HayDragonEjecutado = False

            m_HayUsuarioActivo = False
            ' Polling restarts only when detection is enabled, so a relaunched engine is attached
            ' again by TimerDragonEjecutado_Tick.
            If My.Settings.DetectarDragonCheck Then
                TmrDragonEjecutado.Enabled = True
                TmrDragonEjecutado.Start()
            End If
            Me.ActualizarTextoUsuario(True)
            Me.CargarBarraPedal()

            ' Stopping here makes the teardown run once per inactive event.
            TmrCerrarDragon.Stop()
            TmrCerrarDragon.Enabled = False
        End Try
    End Sub

    ''' <summary>
    ''' Turns the microphone on through the dragon wrapper. Failures, including a Nothing dragon,
    ''' are only logged.
    ''' </summary>
    Private Sub hiloMicrofonoOnRunning()
        Try
            dragon.Mic.MicState = DgnMicStateConstants.DgnMicState_On
        Catch ex As Exception
            CLogFile.addError(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Turns the microphone off through the dragon wrapper, with the same logging on failure.
    ''' </summary>
    Private Sub hiloMicrofonoOffRunning()
        Try
            dragon.Mic.MicState = DgnMicStateConstants.DgnMicState_Off
        Catch ex As Exception
            CLogFile.addError(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Función que comprueba si Dragon está ejecutándose o no y pone los controles de acuerdo a eso
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub TimerDragonEjecutado_Tick(sender As Object, e As System.EventArgs) Handles TmrDragonEjecutado.Tick
        Try
            Dim t As Integer = DateTime.Now.Millisecond
            ' And does not short-circuit, so HayProcesoDragon is called on every tick even while
            ' m_HayDragonEjecutado is True.
            If DLLDragon.DragonInterface.HayProcesoDragon() And Not m_HayDragonEjecutado Then
                ' After initialising, polling stops until TmrCerrarDragon_Tick restarts it.
                Me.inicializarDragonInterface()
                TmrDragonEjecutado.Stop()
                TmrDragonEjecutado.Enabled = False
                Me.ActualizarTextoUsuario(True)
            End If
        Catch ex As Exception
            ' The log entry carries a context label so polling errors can be told apart from
            ' others.
            CLogFile.addError("Comprueba natspeak.exe", ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Opens the report dialog through ventanaReporte.
    ''' </summary>
    Private Sub MenuOptionsReport_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuOptionsReport.Click
        Try
            ventanaReporte()
        Catch ex As Exception
            CLogFile.addError(ex.ToString)
        End Try
    End Sub

    Private Sub ventanaReporte()
        Try
            ' The last argument passes hayDragon(), telling the report dialog whether the engine
            ' is present.
            Dim ventanaReportar As New EnviarReportes.frmSendReport("Octopus USB Controller", "reports@vendor.example", "sender@vendor.example", "<PASSWORD>", hayDragon())
            ' The window title is the menu text without its mnemonic marker and ellipsis, so
            ' "&Report..." becomes "Report".
            ventanaReportar.Text = MenuOptionsReport.Text.Replace("&", "").Replace("...", "")
            ventanaReportar.ShowDialog(Me)
        Catch ex As Exception
            CLogFile.addError(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Opens the product information page in the default browser through goToWebpage.
    ''' </summary>
    Private Sub SyreRaSoftwareInfoToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles SyreRaSoftwareInfoToolStripMenuItem.Click
        Try
            goToWebpage("http://www.software-info.example")
        Catch ex As Exception
            CLogFile.addError(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Drops the reference to the transparent window so the next cambioEstadoMicro call creates a
    ''' new one.
    ''' </summary>
    Private Sub frmTransparenteClosed()
        Try
            If frmTransparente IsNot Nothing Then
                frmTransparente = Nothing
            End If
        Catch ex As Exception
            CLogFile.addError(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Maps the microphone state to a tray and form icon and to an image for the transparent
    ''' window. States not listed keep the current form icon and the MicOff image.
    ''' </summary>
    Private Sub cambioEstadoMicro(ByVal estado As DgnMicStateConstants) Handles dragon.CambioEstadoMic
        Try
            Dim icono As Icon = Me.Icon
            Dim imagen As Image = My.Resources.MicOff
            ' The transparent window is created lazily, only when the big status icon is enabled
            ' and no window exists yet.
            If My.Settings.statusIconBig = True AndAlso frmTransparente Is Nothing Then
                frmTransparente = New frmVentanaTransparente
                frmTransparente.MenuIcono = MenuIcono
            End If
            Select Case estado
                Case DgnMicStateConstants.DgnMicState_On
                    icono = My.Resources.icon_green
                    imagen = My.Resources.MicOn
                Case DgnMicStateConstants.DgnMicState_Asleep
                    icono = My.Resources.icon_yellow
                    imagen = My.Resources.MicSleep
                Case DgnMicStateConstants.DgnMicState_Off
                    icono = My.Resources.QuickTypist_icono
                    imagen = My.Resources.MicOff
            End Select
            If My.Settings.statusIconBig = True Then
                If m_HayUsuarioActivo Then
                    ' The window is shown only if it is hidden. Its image and size and opacity are
                    ' then refreshed from settings on every state change.
                    If frmTransparente IsNot Nothing Then
                        If Not frmTransparente.Visible Then
                            frmTransparente.Show()
                        End If
                    End If

                    frmTransparente.pbMicro.Image = imagen
                    frmTransparente.tamano(My.Settings.tamanoIcono, My.Settings.opacidadIcono)

                Else
                    ' Without an active user, the window is hidden but kept for reuse.
                    frmTransparente.Visible = False
                    Me.Icon = My.Resources.QuickTypist_icono
                End If
            Else
                If frmTransparente IsNot Nothing Then
                    frmTransparente.Visible = False
                    frmTransparente.Close()
                End If
            End If
            ' statusIconBar decides whether the state icon reaches the tray and form, and it runs
            ' after the big-icon branch. It therefore overrides the icon set on the no-user path.
            If My.Settings.statusIconBar Then
                Me.NotifyIcon.Icon = icono
                Me.Icon = icono
            Else
                Me.NotifyIcon.Icon = My.Resources.QuickTypist_icono
                Me.Icon = My.Resources.QuickTypist_icono
            End If
        Catch ex As Exception
            CLogFile.addError(ex.ToString)
            ' On any error both icons fall back to the default application icon.
            Me.Icon = My.Resources.QuickTypist_icono
            Me.NotifyIcon.Icon = My.Resources.QuickTypist_icono
        End Try
    End Sub

    ''' <summary>
    ''' A Yes result from frmOptions means a device format was changed.
    ''' </summary>
    Private Sub MenuToolsOptions_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuToolsOptions.Click
        Try
            Dim frmOptionsNew = New frmOptions
            frmOptionsNew.Text = MenuToolsOptions.Text.Replace("&", "").Replace("...", "")
            If frmOptionsNew.ShowDialog(Me) = Windows.Forms.DialogResult.Yes Then
                ' When the FormatString returned by the options dialog is not one of the supported
                ' ones, its saved configuration is dropped and persisted. The connected-device
                ' list is then rebuilt from every supported device.
                If Not CDispositivosSoportados.dispositivosSoportadosFormatString().Contains(frmOptionsNew.FormatString) Then
                    m_Configuraciones.Remove(frmOptionsNew.FormatString)
                    guardarConfiguraciones()
                    Dim dispositivosSoportados As New CDispositivosSoportados
                    dispositivosSoportados.AnnadirTodosDispositivos()
                    m_DispositivosConectados = New CDispositivosConectados(dispositivosSoportados)

                    'Se comprueba el lenguaje del sistema y si existe un dispositivo compatible en dicho lenguaje
                    'A partir de esta sección la búsqueda se realizará solo por letra
                    m_DispositivosConectados.EncontrarDispositivo(My.Settings.LenguaInterfaz)
                End If
            End If
            ' Not short-circuiting, so frmTransparente is tested even when the big icon is on. The
            ' window is closed and released only when the big icon is off and the window is
            ' visible.
            If Not My.Settings.statusIconBig And frmTransparente IsNot Nothing Then
                If frmTransparente.Visible Then
                    frmTransparente.Visible = False
                    frmTransparente.Close()
                    frmTransparente = Nothing
                End If
            Else
                If My.Settings.statusIconBig AndAlso m_HayUsuarioActivo Then
                    ' Re-applying the current microphone state rebuilds the transparent window and
                    ' icons with the new size and opacity settings.
                    cambioEstadoMicro(dragon.Mic.MicState)
                End If
            End If
        Catch ex As Exception
            CLogFile.addError(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Looks for the first JalvaRio device and opens the editor on its first row that has no key.
    ''' </summary>
    Private Sub btnAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAdd.Click
        Try
            Dim jalvario As CDispositivoHID
            Try
                ' The first JalvaRio found is used. If enumerating the list throws, the first
                ' connected device is used instead.
                For Each disp As CDispositivoHID In m_DispositivosConectados.ListaDispositivos
                    If disp.TipoUSBHid = TipoUSB.JalvaRio Then
                        jalvario = disp
                        Exit For
                    End If
                Next
            Catch ex As Exception
                CLogFile.addError(ex.ToString)
                jalvario = m_DispositivosConectados.ListaDispositivos(0)
            End Try

            ' No JalvaRio connected means the button does nothing.
            If jalvario IsNot Nothing Then

                Dim i As Integer
                For i = 0 To jalvario.NumeroTeclas - 1
                    ' Hashtable values are Object, so this indexing is late-bound on the stored
                    ' list.
                    Dim confActual As ConfiguracionTeclas.ConfiguracionTecla = m_Configuraciones(jalvario.FormatString)(i)
                    ' The search stops at the first row whose key is Keys.None.
                    If confActual.TeclaAsociada = Keys.None Then
                        Exit For
                    End If
                Next

                ' bKey defaults to False, so for JalvaRio the key prompt is shown first.
                If i < jalvario.NumeroTeclas Then
                    ' modificarFila resolves its device from cmbDevices.SelectedIndex, so this row
                    ' index is applied to whichever device is selected there.
                    modificarFila(i)
                End If
            End If
        Catch ex As Exception
            CLogFile.addError(ex.ToString)
        End Try
    End Sub

#Region "Eventos dragon"

#End Region

End Class
