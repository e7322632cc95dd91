' Exercises the main window's speech-engine features. The Entorno helper drives the window and
' NatspeakFalso acts as the engine process. Pedal sends pedal reports, and Destino records the
' keys the window sends. Most tests first open a user and wait for the status bar to show it. They
' then change pedal actions in the list from AccionesDelPedal and check log lines, sent keys,
' icons or the engine's mic state. Personalizada builds the custom key configurations these tests
' put on the pedals.
Imports System.IO
Imports System.Text.RegularExpressions
Imports ConfiguracionTeclas
Imports DNSTools
Imports Xunit

''' <summary>
''' The main window's speech-engine jobs, with the Dragon SDK stand-in and a natspeak process.
''' </summary>
Public Class DragonTests

    <Fact>
    Public Sub DetectionFindsTheEngineWithItsUserAndTheOptionStartsAndStopsPolling()
        Using ventana As New Entorno
            Dim sondeo As System.Windows.Forms.Timer = ventana.Temporizador("TmrDragonEjecutado")
            Assert.Equal("Dragon is not running", ventana.Texto("tslNombreUsuario"))
            Assert.True(sondeo.Enabled)
            ' While no engine is found, the polling timer stays on with a 15000 ms interval.
            Assert.Equal(15000, sondeo.Interval)

            ventana.Pulsar("MenuOptionsNaturally")
            Assert.False(sondeo.Enabled)
            Assert.Equal("Dragon detection is off", ventana.Texto("tslNombreUsuario"))
            ventana.Pulsar("MenuOptionsNaturally")
            Assert.True(sondeo.Enabled)
            Assert.Equal("Dragon is not running", ventana.Texto("tslNombreUsuario"))

            Using New NatspeakFalso
                NatspeakFalso.AbrirUsuario("Ana")
                ' Shortening the interval lets detection happen within the 5-second wait instead
                ' of after a full default interval.
                sondeo.Interval = 100
                Assert.True(Esperar(Function() ventana.Texto("tslNombreUsuario") = "Ana", 5))
                Assert.Equal("Microphone", ventana.Texto("tslFuenteDictado"))
                Assert.Equal("General", ventana.Texto("tslVocabulario"))
                ' Polling stops once the engine and its user have been found.
                Assert.False(sondeo.Enabled)
            End Using
        End Using
    End Sub

    ''' <summary>
    ''' Pedal 1 (report byte 4) set to a Dragon command, pedal 2 (byte 2) to the mic on/off hotkey,
    ''' pedal 4 (byte 1) to the transcription functions "play / stop" (keys) and "show suggestions"
    ''' (a command).
    ''' </summary>
    <Fact>
    Public Sub PedalsSendTheCommandTheEnginesHotkeyAndTheTranscriptionKeys()
        Using motorEnMarcha As New NatspeakFalso, ventana As New Entorno, pedal As New Pedal
            NatspeakFalso.AbrirUsuario("Pedro")
            Assert.True(Esperar(Function() ventana.Texto("tslNombreUsuario") = "Pedro", 5))
            Dim motor As New DgnEngineControlClass
            ' The mic on/off hotkey is set on the engine so that pedal 2's action has a key to
            ' send: F11, the first recorded key.
            motor.Option(DgnEngineOptionConstants.DgnEngineOption_HotKey_MicOnOff) = Keys.F11
            ' The test relies on edits to this list taking effect on the next pedal press, without
            ' saving.
            Dim acciones As List(Of ConfiguracionTecla) = ventana.AccionesDelPedal()
            acciones(0) = Personalizada(Modo.Comandos, New ConfiguracionComandos(ComandoDragon.CorregirEso), Nothing, Nothing)
            acciones(1) = Personalizada(Modo.DragonHotKey, Nothing, New ConfiguracionDragonHotKey(ModoFuncionesDragonHotKeys.MicOnOff), Nothing)
            acciones(2) = Personalizada(Modo.Transcripcion, Nothing, Nothing, New ConfiguracionTranscripcion(ModoTranscripcion.Reproducir_PararReproduccion))

            ' Counts the log lines for the correction command's script call, so each command sent
            ' adds one.
            Dim comandos As Func(Of Integer) = Function() Regex.Matches(ventana.Log(), "DNSTools ExecuteScript: heardword ""Correct"", ""That""").Count
            Using destino As New Destino
                pedal.Pisar(4)
                Assert.True(Esperar(Function() comandos() = 1, 5))
                pedal.Pisar(2)
                Assert.True(Esperar(Function() destino.Teclas.Count = 1, 5))
                pedal.Pisar(1)
                Assert.True(Esperar(Function() destino.Teclas.Count = 4, 5))
                ' F11 comes from pedal 2; the "play / stop" transcription function sends F6,
                ' Escape and Right, bringing the total to four keys.
                Assert.Equal(New Keys() {Keys.F11, Keys.F6, Keys.Escape, Keys.Right}, destino.Teclas.ToArray())
                ' Only the transcription mode is changed in place, so the next press on the same
                ' pedal runs a command and the count becomes 2.
                acciones(2).ConfTeclaPersonalizada.ConfTranscripcion = New ConfiguracionTranscripcion(ModoTranscripcion.MostrarSugerencias)
                pedal.Pisar(1)
                Assert.True(Esperar(Function() comandos() = 2, 5))
            End Using
        End Using
    End Sub

    ''' <summary>
    ''' The engine's mic state shows in the tray icon and the floating icon; a pedal set to
    ''' press-to-talk turns the mic on while it is down and off when it is let go.
    ''' </summary>
    <Fact>
    Public Sub MicStateShowsInTheTrayAndFloatingIconsAndPressToTalkSetsIt()
        Using motorEnMarcha As New NatspeakFalso, ventana As New Entorno, pedal As New Pedal
            NatspeakFalso.AbrirUsuario("Luisa")
            Assert.True(Esperar(Function() ventana.Texto("tslNombreUsuario") = "Luisa", 5))
            Dim bandeja = CType(ventana.Miembro("NotifyIcon"), NotifyIcon)
            Dim flotante = CType(ventana.Miembro("frmTransparente"), Form)
            Dim imagen = CType(flotante.Controls(0), PictureBox)
            Dim boton As New DgnMicBtnClass

            ' Setting the mic state on the engine's mic button must turn the tray icon green, show
            ' the floating window and show the mic-on image.
            boton.MicState = DgnMicStateConstants.DgnMicState_On
            Assert.True(Esperar(Function() bandeja.Icon Is RecursosFijos.Recurso("icon_green"), 5))
            Assert.True(flotante.Visible)
            Assert.Same(RecursosFijos.Recurso("MicOn"), imagen.Image)
            boton.MicState = DgnMicStateConstants.DgnMicState_Asleep
            Assert.True(Esperar(Function() bandeja.Icon Is RecursosFijos.Recurso("icon_yellow"), 5))
            Assert.Same(RecursosFijos.Recurso("MicSleep"), imagen.Image)

            Dim acciones As List(Of ConfiguracionTecla) = ventana.AccionesDelPedal()
            acciones(0) = Personalizada(Modo.DragonHotKey, Nothing, New ConfiguracionDragonHotKey(ModoFuncionesDragonHotKeys.PresionarParaHablar), Nothing)
            Dim estados As New List(Of DgnMicStateConstants)
            ' Records each mic-state change the window's engine interface raises, in order.
            AddHandler CType(ventana.Miembro("dragon"), DLLDragon.DragonInterface).CambioEstadoMic, Sub(e) estados.Add(e)
            ' A report with the value 4 presses pedal 1, which turns the mic on; the all-zero
            ' report releases it and turns the mic off.
            pedal.Enviar("00 04")
            Assert.True(Esperar(Function() estados.Count = 1, 5))
            pedal.Enviar("00 00")
            Assert.True(Esperar(Function() estados.Count = 2, 5))
            Assert.Equal(New DgnMicStateConstants() {DgnMicStateConstants.DgnMicState_On, DgnMicStateConstants.DgnMicState_Off}, estados.ToArray())
            ' With the mic off, the tray goes back to the program's own icon.
            Assert.Same(RecursosFijos.Recurso("QuickTypist_icono"), bandeja.Icon)
            Assert.Same(RecursosFijos.Recurso("MicOff"), imagen.Image)
        End Using
    End Sub

    ''' <summary>
    ''' New and Open ask the engine's users dialog for a name and load that user; Close saves and
    ''' closes it; Launch starts the natspeak.exe that the engine's nssystem.ini names.
    ''' </summary>
    <Fact>
    Public Sub ProfileMenuLoadsSavesClosesAndLaunchesTheEngine()
        Using motorEnMarcha As New NatspeakFalso, ventana As New Entorno
            Assert.Equal("No Dragon user profile is open", ventana.Texto("tslNombreUsuario"))
            ' Menu here answers the engine's users dialog with the given name.
            ventana.Menu("MenuPerfilNuevo", "Marta")
            Assert.True(Esperar(Function() ventana.Texto("tslNombreUsuario") = "Marta", 5))
            ventana.Menu("MenuPerfilAbrir", "Juan")
            Assert.True(Esperar(Function() ventana.Texto("tslNombreUsuario") = "Juan", 5))
            Dim motor As New DgnEngineControlClass
            motor.Option(DgnEngineOptionConstants.DgnEngineOption_HotKey_Sleep) = Keys.F12

            ventana.Pulsar("MenuPerfilCerrar")
            Assert.Equal("No Dragon user profile is open", ventana.Texto("tslNombreUsuario"))
            Assert.False(CType(ventana.Miembro("MenuPerfilCerrar"), ToolStripItem).Enabled)
            motor.Speaker = "Juan"
            Assert.Equal(Keys.F12, CType(motor.Option(DgnEngineOptionConstants.DgnEngineOption_HotKey_Sleep), Keys))

            Dim nuance As String = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData), "Nuance")
            Dim programa As String = Path.Combine(Path.GetTempPath(), Path.GetRandomFileName())
            Dim marca As String = Path.Combine(programa, "arrancado")
            ' The folder must not exist beforehand, because Finally deletes it entirely.
            Assert.False(Directory.Exists(nuance))
            Try
                Directory.CreateDirectory(Path.Combine(nuance, "NaturallySpeaking"))
                ' Code Directory points at a temporary folder, so launching must read this ini to
                ' find the program.
                File.WriteAllLines(Path.Combine(nuance, "NaturallySpeaking", "nssystem.ini"), {"[Options]", "Code Directory=" & programa, ""})
                Directory.CreateDirectory(programa)
                ' The script only creates the marker file, and chmod makes it executable; the
                ' marker's existence proves the launch took this path.
                File.WriteAllText(Path.Combine(programa, "natspeak.exe"), "#!/bin/sh" & vbLf & "touch """ & marca & """" & vbLf)
                Process.Start("chmod", "+x " & Path.Combine(programa, "natspeak.exe")).WaitForExit()

                ventana.Pulsar("MenuPerfilLaunch")
                Assert.True(Esperar(Function() File.Exists(marca), 5))
            Finally
                Directory.Delete(nuance, True)
                Directory.Delete(programa, True)
            End Try
        End Using
    End Sub

    ''' <summary>
    ''' Closing the DragonBar: the window saves and closes the user, releases the engine, ends the
    ''' natspeak left behind and goes back to polling, which finds Dragon again with the saved user.
    ''' </summary>
    <Fact>
    Public Sub ClosingTheDragonBarSavesTheUserReleasesTheEngineAndPollingResumes()
        Using motorEnMarcha As New NatspeakFalso, ventana As New Entorno
            NatspeakFalso.AbrirUsuario("Rosa")
            Assert.True(Esperar(Function() ventana.Texto("tslNombreUsuario") = "Rosa", 5))
            Dim motor As New DgnEngineControlClass
            motor.Option(DgnEngineOptionConstants.DgnEngineOption_HotKey_Playback) = Keys.F10
            Dim sondeo As System.Windows.Forms.Timer = ventana.Temporizador("TmrDragonEjecutado")

            DgnEngineControlClass.CerrarDragonBar()
            ' Closing the bar must make the window drop its engine object, and it must leave no
            ' engine process running.
            Assert.True(Esperar(Function() ventana.Miembro("dragon") Is Nothing, 5))
            Assert.False(DLLDragon.DragonInterface.HayProcesoDragon())
            Assert.Equal("Dragon is not running", ventana.Texto("tslNombreUsuario"))
            Assert.True(sondeo.Enabled)

            Using otraVez As New NatspeakFalso
                NatspeakFalso.AbrirUsuario("Rosa")
                ' A short interval lets polling find the restarted engine within the wait.
                sondeo.Interval = 100
                Assert.True(Esperar(Function() ventana.Texto("tslNombreUsuario") = "Rosa", 5))
                Assert.Equal(Keys.F10, CType(ventana.Miembro("dragon"), DLLDragon.DragonInterface).PlaybackHotKey())
            End Using
        End Using
    End Sub

    ''' <summary>
    ''' The spelling-box timer runs only while the window is inactive (WM_NCACTIVATE, which Mono's X11
    ''' driver never sends, so the test sends it). Each tick looks for the engine's spelling window
    ''' in front; the Windows call finds none here and is logged, so the first-suggestion key is not
    ''' sent.
    ''' </summary>
    <Fact>
    Public Sub SpellingBoxTimerRunsWhileInactiveAndSendsNoKeyWithoutTheSpellingWindow()
        Using ventana As New Entorno, destino As New Destino
            ' With the first-suggestion option on, a tick that found the spelling window would
            ' send a key, so the empty key list means none was found.
            Ajustes()("SeleccionarPrimeraSugerencia") = True
            Dim deletreo As System.Windows.Forms.Timer = ventana.Temporizador("tmrCuadroDeletreo")
            ventana.Activacion(True)
            Assert.False(deletreo.Enabled)

            ventana.Activacion(False)
            Assert.True(deletreo.Enabled)
            Dim vueltas As Integer = 0
            ' Remembering the log length means only entries written after this point are searched.
            Dim antes As Integer = ventana.Log().Length
            ' The counting handler is added only once the timer is enabled, so it sees just the
            ' ticks made while the window is inactive.
            AddHandler deletreo.Tick, Sub() vueltas += 1
            Assert.True(Esperar(Function() vueltas > 0, 5))
            Assert.Contains("at DLLDragon.CVentana.NombreVentanaActiva", ventana.Log().Substring(antes))
            Assert.Empty(destino.Teclas)

            ventana.Activacion(True)
            Assert.False(deletreo.Enabled)
        End Using
    End Sub

    Private Shared Function Personalizada(ByVal modo As Modo, ByVal comando As ConfiguracionComandos, ByVal hotkey As ConfiguracionDragonHotKey, ByVal transcripcion As ConfiguracionTranscripcion) As ConfiguracionTecla
        Dim c As New ConfiguracionTecla(Modo.Personalizado)
        c.ConfTeclaPersonalizada = New ConfiguracionPersonalizada(modo, hotkey, comando, Nothing, transcripcion)
        Return c
    End Function

End Class
