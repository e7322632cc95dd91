' Turns menu clicks and foot-pedal events into actions for a form that drives keystrokes,
' speech-engine commands, pasted text, program launches and timed waits. Menu handlers either flip
' a persisted setting or pick a view, pedal or working mode by comparing the sender's Name.
' PedalPulsado and PedalSoltado receive device events, update the key-state flags and the action
' grid, fetch the pedal's configuration by device format string and index, and hand it to
' AccionesPulsarPedal or AccionesSoltarPedal. Script and advanced entries run each step as press,
' wait, release, wait, while temporarily overwriting the saved ModoFuncionamiento setting that
' AccionesPulsarPedal reads to pick its mode. Text and launch actions run on background threads,
' one of each at a time.
Option Explicit On
Imports System
Imports System.Collections.Generic
Imports System.Threading
Imports System.Linq
Imports DLLDragon
Imports ConfiguracionTeclas
Imports Tools.Archivos.CArchivos
Imports LogFile

Imports System.Runtime.InteropServices
Imports System.Windows.Forms
Imports System.Drawing
Imports WindowsInput.InputSimulator2

Imports System.Globalization

Partial Public Class Octopus
  Inherits System.Windows.Forms.Form

  ''' <summary>
  ''' The flag is saved before CargarSettingMostrarBarraTitulo reapplies it, so the stored value and
  ''' the window stay in step.
  ''' </summary>
  Private Sub MenuMostrarBarra_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuMostrarBarra.Click
    Try
      My.Settings.MostrarBarraTítulo = Not My.Settings.MostrarBarraTítulo
      My.Settings.Save()
      CargarSettingMostrarBarraTitulo()
    Catch ex As Exception
      CLogFile.addError(ex)
    End Try
  End Sub
  ''' <summary>
  ''' The tray icon is hidden before closing so it does not linger after the form goes away; if
  ''' closing throws, the error is logged and End stops the process outright.
  ''' </summary>
  Private Sub MenuIconoSalir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuIconoSalir.Click, MenuPefilSalir.Click
    Try
      Me.NotifyIcon.Visible = False
      Me.Close()
    Catch ex As Exception
      CLogFile.addError(ex)
      End
    End Try
  End Sub
  ''' <summary>
  ''' The sender's Name picks the view mode; a sender that matches none of the three names does
  ''' nothing.
  ''' </summary>
  Private Sub CambiarModoVista_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SóloIconoToolStripMenuItem.Click, ModoFlotanteToolStripMenuItem.Click, MenuViewReducedToolStripMenuItem.Click
    Try
      Dim o As ToolStripItem = sender
      Select Case o.Name
        Case SóloIconoToolStripMenuItem.Name
          cambiarModoVista(ModoVista.SoloIcono)
        Case ModoFlotanteToolStripMenuItem.Name
          cambiarModoVista(ModoVista.Flotante)
        Case MenuViewReducedToolStripMenuItem.Name
          cambiarModoVista(ModoVista.Reducida)
      End Select
    Catch ex As Exception
      CLogFile.addError(ex)
    End Try
  End Sub

  ''' <summary>
  ''' Process.Start hands the resource string to the shell, so it opens with whatever program is
  ''' associated with it; failures are only logged.
  ''' </summary>
  Private Sub InstructionsToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles InstructionsToolStripMenuItem.Click
    Try
      System.Diagnostics.Process.Start(My.Resources.UserManual)
    Catch ex As Exception
      CLogFile.addError(ex.ToString)
    End Try
  End Sub
  ''' <summary>
  ''' The sender is assigned to a ToolStripMenuItem variable, so any other sender type throws and is
  ''' logged; a matching name passes the pedal to elegirTeclaPedal.
  ''' </summary>
  Private Sub MenuElegirPedales_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PedalIzToolStripMenuItem.Click, PedalCentralToolStripMenuItem.Click, PedalDerechoToolStripMenuItem.Click

    Try
      Dim o As ToolStripMenuItem
      o = sender
      Select Case o.Name
        Case PedalIzToolStripMenuItem.Name
          elegirTeclaPedal(Pedales.Izquierdo)
        Case PedalCentralToolStripMenuItem.Name
          elegirTeclaPedal(Pedales.Central)
        Case PedalDerechoToolStripMenuItem.Name
          elegirTeclaPedal(Pedales.Derecho)
      End Select
    Catch ex As Exception
      CLogFile.addError(ex)
    End Try
  End Sub

  ''' <summary>
  ''' Each of the six menu items maps to one working mode by Name; unmatched names leave the mode
  ''' unchanged.
  ''' </summary>
  Private Sub ModoFuncionamiento_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuModosTeclado.Click, MenuModosTeclasRápidasDragon.Click, MenuModosTranscripción.Click, MenuModosComandosDragon.Click, MenuModosPersonalizado.Click, MenuModosManual.Click
    Try
      Dim o As ToolStripItem = sender
      Select Case o.Name
        Case MenuModosTranscripción.Name
          cambiarModoFuncionamiento(ConfiguracionTeclas.Modo.Transcripcion)
        Case MenuModosManual.Name
          cambiarModoFuncionamiento(ConfiguracionTeclas.Modo.Manual)
        Case MenuModosComandosDragon.Name
          cambiarModoFuncionamiento(ConfiguracionTeclas.Modo.Comandos)
        Case MenuModosTeclasRápidasDragon.Name
          cambiarModoFuncionamiento(ConfiguracionTeclas.Modo.DragonHotKey)
        Case MenuModosTeclado.Name
          cambiarModoFuncionamiento(ConfiguracionTeclas.Modo.Teclado)
        Case MenuModosPersonalizado.Name
          cambiarModoFuncionamiento(ConfiguracionTeclas.Modo.Personalizado)
      End Select
    Catch ex As Exception
      CLogFile.addError(ex)
    End Try
  End Sub

  ''' <summary>
  ''' The check mark is toggled by hand and then mirrored into TopMost and the saved setting, so all
  ''' three always match.
  ''' </summary>
  Private Sub MenuVistaSiempreArriba_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuVistaSiempreArriba.Click
    Try
      Me.MenuVistaSiempreArriba.Checked = Not Me.MenuVistaSiempreArriba.Checked
      Me.TopMost = Me.MenuVistaSiempreArriba.Checked
      My.Settings.SiempreArriba = Me.MenuVistaSiempreArriba.Checked
      My.Settings.Save()
    Catch ex As Exception
      CLogFile.addError(ex)
    End Try
  End Sub


#Region "Funciones Pedales"
  ''' <summary>
  ''' Runs on every press event: records the pressed-pedal mask, highlights the grid, starts the
  ''' press timer and runs the configured press actions.
  ''' </summary>
  Private Sub PedalPulsado(ByVal tipo As ControlPedales.CDispositivoHID, ByVal pedalActual As Integer, ByVal pedalesPulsados As Integer) Handles m_DispositivosConectados.PedalPulsado
    Dim valor As Integer
    Dim conf As ConfiguracionTeclas.ConfiguracionTecla

    m_pedalesPulsados = pedalesPulsados

    Me.cambiarImagenPedalPulsado(pedalActual)
    Dim pedal As Pedales = CType(pedalActual, Pedales)

    Try
      ' Every KeyDown flag is cleared first, so after this handler only the pedal just pressed is
      ' marked down.
      For i As Integer = 0 To tipo.KeyDown.Length - 1
        tipo.KeyDown(i) = False
      Next

      ' valor, derived from pedalActual by BitMasAlto, is the single index used for the grid row,
      ' KeyDown, the stopwatch list, SoltadoPendiente and the configuration list.
      valor = ControlPedales.CDispositivoHID.BitMasAlto(pedalActual)

      Try
        If tipo.NombreDispositivo = m_TextoPedalActual Then
          ' The grid is touched only for the device currently shown; the row count guard is
          ' skipped for Controller devices, and the inner Try keeps a grid failure from blocking
          ' the pedal action.
          If (dgvAcciones.RowCount > 1 AndAlso dgvAcciones.RowCount >= valor + 1) Or tipo.TipoUSBHid = ControlPedales.TipoUSB.Controller Then
            Me.dgvAcciones.Rows(valor).Selected = True
            CambiarImagenPedal(tipo.TipoUSBHid, tipo.NumeroTeclas, valor)
          End If
        End If
      Catch ex As Exception
        CLogFile.addError(ex.ToString)
      End Try

      tipo.KeyDown(valor) = True

      ' Configurations are grouped per device by its FormatString, then indexed by pedal.
      conf = m_Configuraciones(tipo.FormatString)(valor)
      Dim sw As Stopwatch
      sw = tipo.ListaStopWatch(valor)
      ' The timer is started only when not already running, so repeated press events keep the
      ' first start time that PedalSoltado later measures.
      If sw.IsRunning = False Then
        sw.Reset()
        sw.Start()
      End If


      ' Transcription entries run here only with an active user, no correction menu, no spelling
      ' box and no pending release for this pedal; the later branch skips them.
      If m_HayUsuarioActivo AndAlso (conf.TipoIndividual = ConfiguracionTeclas.Modo.Transcripcion And dragon.MenuCorreccionActivo = False And CVentana.EstaCuadroDeletreo() = False) AndAlso tipo.SoltadoPendiente(valor) < 1 Then
        Me.AccionesPulsarPedal(tipo, conf, pedal)
      End If

      ' A custom entry wrapping a Script or Avanzado configuration is expanded into a list of
      ' steps instead of being run as one action.
      If conf.TipoIndividual = ConfiguracionTeclas.Modo.Personalizado AndAlso conf.ConfTeclaPersonalizada IsNot Nothing AndAlso (conf.ConfTeclaPersonalizada.TipoIndividual = Modo.Script Or conf.ConfTeclaPersonalizada.TipoIndividual = ConfiguracionTeclas.Modo.Avanzado) Then
        conf = conf.ConfTeclaPersonalizada
        ' For Avanzado, the press configuration is used as its script if it is one, otherwise
        ' wrapped in a one-step script; with no press configuration the existing ConfScript is
        ' used.
        If conf.TipoIndividual = ConfiguracionTeclas.Modo.Avanzado AndAlso conf.ConfAvanzada.PressTecla IsNot Nothing Then
          If conf.ConfAvanzada.PressTecla.TipoIndividual = ConfiguracionTeclas.Modo.Script Then
            conf.ConfScript = conf.ConfAvanzada.PressTecla.ConfScript
          Else
            Dim l As New List(Of ConfiguracionTeclas.ConfiguracionTecla)
            l.Add(conf.ConfAvanzada.PressTecla)
            conf.ConfScript = New ConfiguracionTeclas.ConfiguracionScript(l)
          End If
        End If

        ' Each step sets the saved mode to its own type so AccionesPulsarPedal treats it directly
        ' rather than unwrapping it as a custom entry; the old mode is restored after the step,
        ' and each step blocks this thread for twice TIEMPO_ESPERA_SCRIPT_MS.
        For Each confTeclaBucle As ConfiguracionTeclas.ConfiguracionTecla In conf.ConfScript.ListaConfiguraciones
          Dim modoAntiguo As ConfiguracionTeclas.Modo = My.Settings.ModoFuncionamiento

          My.Settings.ModoFuncionamiento = confTeclaBucle.TipoIndividual

          Me.AccionesPulsarPedal(tipo, confTeclaBucle, pedal)

          System.Threading.Thread.Sleep(TIEMPO_ESPERA_SCRIPT_MS)

          AccionesSoltarPedal(tipo, confTeclaBucle, pedal)

          System.Threading.Thread.Sleep(TIEMPO_ESPERA_SCRIPT_MS)
          My.Settings.ModoFuncionamiento = modoAntiguo
        Next
      ElseIf conf.TipoIndividual <> ConfiguracionTeclas.Modo.Transcripcion Then
        ' A transcription entry ran above, under its own conditions.
        Me.AccionesPulsarPedal(tipo, conf, pedal)
      End If
    Catch ex As Exception
      CLogFile.addError(ex.ToString)
      ' On any failure the mode setting is set to Personalizado whatever it was before, so a
      ' step's temporary mode is not left in place.
      My.Settings.ModoFuncionamiento = ConfiguracionTeclas.Modo.Personalizado

    End Try
  End Sub



  ''' <summary>
  ''' Chooses the effective mode from the saved setting, unwrapping Personalizado to the key's own
  ''' configuration and then Windows one level further; for example setting Personalizado, custom
  ''' entry Windows, its ConfWindows Teclado gives the Teclado branch using ConfWindows' key data.
  ''' </summary>
  Private Sub AccionesPulsarPedal(ByVal tipo As ControlPedales.CDispositivoHID, ByVal conf As ConfiguracionTeclas.ConfiguracionTecla, ByVal pedal As Pedales)

    Try
      Dim modoEfectivo As ConfiguracionTeclas.Modo = My.Settings.ModoFuncionamiento
      If My.Settings.ModoFuncionamiento = ConfiguracionTeclas.Modo.Personalizado Then
        modoEfectivo = conf.ConfTeclaPersonalizada.TipoIndividual
        conf = conf.ConfTeclaPersonalizada
      End If
      If modoEfectivo = ConfiguracionTeclas.Modo.Windows Then
        modoEfectivo = conf.ConfWindows.TipoIndividual
        conf = conf.ConfWindows
      End If

      ' Modes that depend on the speech engine or its user (transcription, hot keys, commands,
      ' mouse, macro) are skipped when no user is active.
      If m_HayUsuarioActivo = False AndAlso
        (modoEfectivo = ConfiguracionTeclas.Modo.Transcripcion OrElse modoEfectivo = ConfiguracionTeclas.Modo.DragonHotKey OrElse modoEfectivo = ConfiguracionTeclas.Modo.Comandos OrElse modoEfectivo = ConfiguracionTeclas.Modo.Mouse OrElse modoEfectivo = ConfiguracionTeclas.Modo.Macro) Then
        Exit Sub
      End If


      Select Case modoEfectivo
        Case ConfiguracionTeclas.Modo.Personalizado
          Exit Sub
          'No hacer nada
        Case ConfiguracionTeclas.Modo.Teclado
          With conf.ConfTeclaSimple
            ' A long press sends the key without the Win modifier and starts a thread that keeps
            ' it held; a short press sends it once with the configured modifier.
            If .PulsacionLarga Then
              simularKeypress(.Pulsada, False)
              Me.crearHiloTeclaMantenida(tipo, pedal)
            Else
              simularKeypress(.Pulsada, .ModificadorTeclaWin)
            End If
          End With
        Case ConfiguracionTeclas.Modo.Comandos
          ' The engine's recognition mode is recorded before the command is run.
          m_CurrentRecognitionMode = dragon.Engine.RecognitionMode
          With conf.ConfTeclaComandos
            dragon.ejecutarComandoHeardword(.ComandoString(m_CultureDragon))
          End With
        Case ConfiguracionTeclas.Modo.Transcripcion
          ' Compound press actions run at once; the hold thread starts only if there are actions
          ' for the held state.
          With ConfFuncionTranscripcionPulsada(conf.ConfTranscripcion)
            ejecutarAccionesCompuestas(.Pulsada)
            If .Mantenida.Count > 0 Then Me.crearHiloTeclaMantenida(tipo, pedal)
          End With
        ' Mouse has no press action here.
        Case ConfiguracionTeclas.Modo.Mouse
        Case ConfiguracionTeclas.Modo.DragonHotKey
          With conf.ConfDragonHotKey
            Dim tecla As Keys = ConfFuncionDragonHotKey(.DragonHotKey)
            Select Case .DragonHotKey
              Case ConfiguracionTeclas.ModoFuncionesDragonHotKeys.ImponerComandos, ConfiguracionTeclas.ModoFuncionesDragonHotKeys.ImponerDictado
                simularTeclasPulsadas(tecla)
              ' Push-to-talk runs on its own background thread; the two impose modes send the key
              ' as pressed, any other hot key as a plain key press.
              Case ConfiguracionTeclas.ModoFuncionesDragonHotKeys.PresionarParaHablar
                Me.hiloMicrofonoOn = New Thread(AddressOf Me.hiloMicrofonoOnRunning)
                hiloMicrofonoOn.IsBackground = True
                hiloMicrofonoOn.Name = "hiloMicrofonoOn"
                hiloMicrofonoOn.Start()
              Case Else
                simularKeypress(tecla, False)
            End Select
          End With
        Case ConfiguracionTeclas.Modo.Manual
          Exit Sub
        Case ConfiguracionTeclas.Modo.Texto
          Dim confTexto As ConfiguracionTeclas.ConfiguracionTexto = conf.ConfTexto
          ' Only one paste thread runs at a time, so a press while one is busy is dropped; the
          ' thread is STA because Windows Forms clipboard calls require it, and the configuration
          ' travels in an Object array read back as o(0).
          If Me.hiloCopiarPortapapeles.IsAlive Then Exit Sub
          hiloCopiarPortapapeles = New Thread(AddressOf Me.hiloCopiarPortapapelesRunning)
          hiloCopiarPortapapeles.IsBackground = True
          hiloCopiarPortapapeles.ApartmentState = ApartmentState.STA
          hiloCopiarPortapapeles.Name = "hiloCopiarPortapapeles"
          hiloCopiarPortapapeles.Start(New Object() {confTexto})
        Case ConfiguracionTeclas.Modo.LanzarAplicacion
          Dim confLanzar As ConfiguracionTeclas.ConfiguracionLanzarAplicacion = conf.ConfLanzarAplicacion
          ' As with pasting, a launch already in progress makes further presses do nothing.
          If Me.hiloLanzarAplicacion.IsAlive Then Exit Sub
          Me.hiloLanzarAplicacion = New Thread(AddressOf Me.hiloLanzarAplicacionRunning)
          hiloLanzarAplicacion.IsBackground = True
          hiloLanzarAplicacion.Name = "hiloLanzarAplicacion"
          hiloLanzarAplicacion.Start(New Object() {confLanzar})
        Case ConfiguracionTeclas.Modo.Wait
          With conf.ConfWait
            ' Tiempo is in seconds: 1.5 becomes 1500 ms, during which this thread is blocked.
            System.Threading.Thread.Sleep(CInt(.Tiempo * 1000))
          End With
        Case Else
          Exit Sub
      End Select
    Catch ex As Exception
      CLogFile.addError(ex.ToString)
    End Try

  End Sub

#End Region

#Region "Función ComandosDragon"


  ''' <summary>
  ''' Each character becomes the two-digit hex of its Asc code, and a line feed, 0A, becomes 0D0A;
  ''' because Data is ByRef it is consumed, so the caller's variable is left empty. For example A
  ''' followed by a line feed gives 410D0A.
  ''' </summary>
  Function StrToHex(ByRef Data As String) As String
    Dim Result As String = ""
    Dim Temp As String

    While Data.Length > 0
      Temp = Hex(Asc(Data.Substring(0, 1).ToString))
      If Temp.Length = 1 Then Temp = "0" & Temp
      If Temp = "0A" Then Temp = "0D0A"

      Data = Data.Substring(1, Data.Length - 1)
      Result = Result & Temp
    End While

    Return Result
  End Function
  ' <summary>
  ' Convierte una cadena hexagesimal en ASCII
  ' </summary>
  ' <param name="HexString">La cadena hexagesimal a convertir</param>
  ' <returns>Devuelve la cadena ASCII equivalente</returns>
  Private Function DecodeHex(ByVal HexString As String) As String
    Dim Temp As String
    Dim Result As String = ""
    Dim i As Integer
    While Len(HexString) > 0
      Temp = HexString.Substring(0, 2)
      HexString = HexString.Substring(2)

      i = Val("&H" & Temp)
      Result = Result & Chr(i)
    End While
    Return Result
  End Function

  Private Sub hiloCopiarPortapapelesRunning(ByVal o As Object)
    Try

      ' StrToHex empties only the local s, not conf.Texto; the round trip through both converters
      ' adds a carriage return before every line feed, so a followed by a line feed then b becomes
      ' a, CR, LF, b.
      Dim conf As ConfiguracionTeclas.ConfiguracionTexto = o(0)
      Dim s As String = conf.Texto
      Dim texto As String = Me.DecodeHex(Me.StrToHex(s))

      ' The text is either typed as simulated key presses or pasted through the clipboard.
      If conf.SimularPulsacion Then
        Call WindowsInput.InputSimulator2.SimulateTextEntry(texto)
      Else


        Dim userData As Object
        Dim txtPortapapeles As Boolean
        Dim imgPortapapeles As Boolean
        Dim audioPortapapeles As Boolean
        Dim objPortapapeles As Boolean

        txtPortapapeles = False
        imgPortapapeles = False
        audioPortapapeles = False
        objPortapapeles = False

        'Guardamos el contenido que hubiese en el portapapeles
        If Clipboard.ContainsText Then
          txtPortapapeles = True
          userData = Clipboard.GetText()
        ElseIf Clipboard.ContainsImage Then
          imgPortapapeles = True
          userData = Clipboard.GetImage()
        ElseIf Clipboard.ContainsAudio Then
          audioPortapapeles = True
          userData = Clipboard.GetAudioStream()
        Else
          objPortapapeles = True
          userData = Clipboard.GetDataObject()
        End If

        Try

          ' The short sleeps give the clipboard and the target window time to settle between
          ' clearing, setting and pasting with Ctrl+V.
          Clipboard.Clear()
          Thread.Sleep(20)

          'Se inserta el texto en el portapapeles
          Clipboard.SetText(texto)
          Thread.Sleep(20)

          SendKeys.SendWait("^v")

        Catch ex As Exception
          LogFile.CLogFile.addError("Hilo insertar texto", ex.ToString())
        Finally
          ' The Finally block restores the saved content even when pasting failed.
          Thread.Sleep(20)

          'Se restaura el contenido anterior del portapapeles
          Clipboard.Clear()
          Thread.Sleep(20)
          ' Exactly one flag was set above, so the restore uses the same type the content was
          ' saved as.
          If txtPortapapeles Then
            Clipboard.SetText(userData)
          ElseIf imgPortapapeles Then
            Clipboard.SetImage(CType(userData, Image))
          ElseIf audioPortapapeles Then
            Clipboard.SetAudio(CType(userData, IO.Stream))
          ElseIf objPortapapeles Then
            Clipboard.SetDataObject(userData)
          End If

          Thread.Sleep(20)
        End Try
      End If
    Catch ex As Exception
      CLogFile.addError(ex.ToString)
    End Try
  End Sub

  Private Sub hiloLanzarAplicacionRunning(ByVal o As Object)
    ' The configuration is read before the Try so the fallback launch can still use the path.
    Dim conf As ConfiguracionTeclas.ConfiguracionLanzarAplicacion = o(0)

    Try
      Dim proc As Process = Nothing

      Dim pi As New System.Diagnostics.ProcessStartInfo()
      pi.FileName = conf.RutaFichero
      ' When EjecutableBool is set, all arguments are wrapped in one pair of quotes and passed as
      ' a single argument.
      If conf.EjecutableBool Then pi.Arguments = """" & conf.Argumentos & """"
      pi.WindowStyle = conf.ExecMode
      pi.UseShellExecute = True

      ' UseShellExecute lets RutaFichero be a document opened by its associated program as well as
      ' an executable.
      proc = Process.Start(pi)


    Catch ex1 As Exception
      'Lanzamos con la ruta del archivo
      Try
        ' The fallback starts the bare path with no arguments or window style; only if this also
        ' fails are both errors logged.
        System.Diagnostics.Process.Start("" & conf.RutaFichero & "")
      Catch ex2 As Exception
        CLogFile.addError("Hilo lanzar aplicacion", ex1.ToString())
        CLogFile.addError(ex2.ToString)
      End Try
    End Try

  End Sub

#End Region
  ''' <summary>
  ''' Runs on every release event: clears the key state and grid highlight, then either defers the
  ''' release actions or runs them.
  ''' </summary>
  Private Sub PedalSoltado(ByVal tipo As ControlPedales.CDispositivoHID, ByVal pedalActual As Integer, ByVal pedalesPulsados As Integer) Handles m_DispositivosConectados.PedalSoltado
    Try
      Dim pedal As Pedales = CType(pedalActual, Pedales)
      m_pedalesPulsados = pedalesPulsados
      ' añadirEspera is reset on every release and set again only when a deferred-release thread
      ' is started.
      añadirEspera = False


      Me.cambiarImagenPedalSoltado(pedalActual, pedalesPulsados)


      Dim conf = CType(Nothing, ConfiguracionTeclas.ConfiguracionTecla)
      Dim sw = CType(Nothing, Stopwatch)
      Dim valor As Integer = ControlPedales.CDispositivoHID.BitMasAlto(pedalActual)


      Try
        If tipo.NombreDispositivo = m_TextoPedalActual Then
          If (dgvAcciones.RowCount > 1 AndAlso dgvAcciones.RowCount >= valor + 1) Or tipo.TipoUSBHid = ControlPedales.TipoUSB.Controller Then
            Me.dgvAcciones.Rows(valor).Selected = False
            ' Passing -1 shows the pedal image with no pedal highlighted.
            Me.CambiarImagenPedal(tipo.TipoUSBHid, tipo.NumeroTeclas, -1)
          End If
        End If
      Catch ex As Exception
        CLogFile.addError(ex.ToString)
      End Try

      tipo.KeyDown(valor) = False

      conf = m_Configuraciones(tipo.FormatString)(valor)
      sw = tipo.ListaStopWatch(valor)

      ' For these transcription functions a release within 2000 ms of the press timer's start is
      ' deferred to a wait thread; for example a release after 800 ms is deferred, while one after
      ' 2500 ms runs its release actions now and clears the pending flag that the press path
      ' checks.
      If conf.TipoIndividual = Modo.Transcripcion And (conf.ConfTranscripcion.Funcion = ModoTranscripcion.pulsar_3_veces Or conf.ConfTranscripcion.Funcion = ModoTranscripcion.Gestion_Ventanas Or conf.ConfTranscripcion.Funcion = ModoTranscripcion.cambiar_autoscroll Or conf.ConfTranscripcion.Funcion = ModoTranscripcion.dictar_direccion Or conf.ConfTranscripcion.Funcion = ModoTranscripcion.pulsar_Lateral Or conf.ConfTranscripcion.Funcion = ModoTranscripcion.reconocimiento_micro_toggle Or conf.ConfTranscripcion.Funcion = ModoTranscripcion.Yes_No) Then
        If (sw.ElapsedMilliseconds < 2000) Then
          sw.Reset()
          Me.crearHiloEsperaSoltar(tipo, valor)
          añadirEspera = True
          Exit Sub
        Else
          sw.Reset()
          AccionesSoltarPedal(tipo, conf, pedal)
          'Próximo soltado
          tipo.SoltadoPendiente(valor) = 0
        End If
      Else

        ' The release side expands only Avanzado custom entries, using ReleaseTecla; other
        ' entries, Script included, go straight to AccionesSoltarPedal.
        If conf.TipoIndividual = ConfiguracionTeclas.Modo.Personalizado AndAlso conf.ConfTeclaPersonalizada IsNot Nothing AndAlso conf.ConfTeclaPersonalizada.TipoIndividual = ConfiguracionTeclas.Modo.Avanzado Then
          conf = conf.ConfTeclaPersonalizada
          If conf.ConfAvanzada.ReleaseTecla IsNot Nothing Then
            If conf.ConfAvanzada.ReleaseTecla.TipoIndividual = ConfiguracionTeclas.Modo.Script Then
              conf.ConfScript = conf.ConfAvanzada.ReleaseTecla.ConfScript
            Else
              Dim l As New List(Of ConfiguracionTeclas.ConfiguracionTecla)
              l.Add(conf.ConfAvanzada.ReleaseTecla)
              conf.ConfScript = New ConfiguracionTeclas.ConfiguracionScript(l)
            End If
          End If
          ' Steps run as on the press side: the saved mode is swapped to the step's type for its
          ' press and release and then restored.
          For Each confTeclaBucle As ConfiguracionTeclas.ConfiguracionTecla In conf.ConfScript.ListaConfiguraciones
            Dim modoAntiguo As ConfiguracionTeclas.Modo = My.Settings.ModoFuncionamiento

            My.Settings.ModoFuncionamiento = confTeclaBucle.TipoIndividual

            Me.AccionesPulsarPedal(tipo, confTeclaBucle, pedal)

            System.Threading.Thread.Sleep(TIEMPO_ESPERA_SCRIPT_MS)

            AccionesSoltarPedal(tipo, confTeclaBucle, pedal)

            System.Threading.Thread.Sleep(TIEMPO_ESPERA_SCRIPT_MS)
            My.Settings.ModoFuncionamiento = modoAntiguo
          Next
        Else
          AccionesSoltarPedal(tipo, conf, pedal)
        End If

      End If

    Catch ex As Exception
      CLogFile.addError(ex)
    End Try

  End Sub


End Class
