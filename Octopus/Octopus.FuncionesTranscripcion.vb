' Turns configured pedal or keyboard input into simulated keystrokes, timed pauses and dragon
' commands, and adjusts the form's layout. A global key-up handler looks for a released key in the
' configurations of connected keyboard-type devices; on a match it resets the shared señal and
' fires events on a worker thread that holds señalLocked. Three builder functions turn one
' transcription setting into action lists for press (Pulsada), hold (Mantenida) and release
' (Soltada), and ejecutarAccionesCompuestas plays such a list in order. The press and release
' builders share the FuncionPrincipal flag: a press can clear it, and a later release reads it and
' sets it back. A timer watches DLLDragon.CVentana.EstaCuadroDeletreo and changes its own polling
' interval.
Imports System.Threading
Imports WindowsInput

Partial Public Class Octopus
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Runs for every key released anywhere while the hook is active. Only a key that matches a
    ''' configured pedal key starts the event thread.
    ''' </summary>
    Private Sub gkh_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles gkh.KeyUp
        Try
            Dim gkh As InterceptKeys.globalKeyboardHook = sender
            Dim indice As Integer
            Dim encontrada As Boolean = False
            Try
                For Each dispositivo As ControlPedales.CDispositivoHID In m_DispositivosConectados.ListaDispositivos
                    Dim d1 As ControlPedales.CDispositivoHID
                    d1 = dispositivo
                    Dim listaAcciones As New List(Of ConfiguracionTeclas.ConfiguracionTecla)
                    ' A device is scanned only if it has a configuration entry and reports the
                    ' Keyboard HID type. Its first NumeroTeclas configuration entries are then
                    ' compared one by one.
                    If m_Configuraciones(dispositivo.FormatString) IsNot Nothing AndAlso dispositivo.TipoUSBHid = ControlPedales.TipoUSB.Keyboard Then
                        For t = 0 To dispositivo.NumeroTeclas - 1
                            Dim c As ConfiguracionTeclas.ConfiguracionTecla = m_Configuraciones(dispositivo.FormatString)(t)

                            ' KeyData includes modifier flags, so Ctrl+F5 does not match an entry
                            ' configured as plain F5. Exit For leaves only this inner loop, and
                            ' the outer loop still scans the remaining devices.
                            If c.TeclaAsociada = e.KeyData Then
                                indice = t
                                encontrada = True
                                Exit For
                            End If
                        Next
                    End If
                Next
            Catch ex As Exception
                ' A failure while scanning, such as a configuration with fewer entries than
                ' NumeroTeclas, is only logged. The code after it still runs with whatever
                ' encontrada holds at that point.
                LogFile.CLogFile.addError("GKH key down", ex.ToString())
            End Try
            If encontrada Then
                ' A key release always reports signal 0. HiloLanzarEventosDesdeTecla reads this
                ' shared value together with the previous one, señalAntigua, so it can see the
                ' change.
                señal = 0
                Dim hilo As New Thread(New ThreadStart(AddressOf HiloLanzarEventosDesdeTecla))
                ' The worker's culture is set from the LenguaInterfaz setting so that resource
                ' lookups on that thread use the interface language. An unknown culture name
                ' throws before Start, the outer handler logs it, and no events are fired.
                Dim lenguaje As Globalization.CultureInfo = New Globalization.CultureInfo(My.Settings.LenguaInterfaz)

                'Cambiamos el idioma del recurso
                hilo.CurrentCulture = lenguaje
                hilo.CurrentUICulture = lenguaje
                hilo.Start()
            End If
        Catch ex As Exception
            LogFile.CLogFile.addError(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Fires events for the current signal and then stores it as señalAntigua, so the next call
    ''' sees the right previous value. The lock keeps a firing and its update together when several
    ''' key-up threads run at once. tmrLanzarEventos_Tick performs the same two steps on the UI
    ''' thread.
    ''' </summary>
    Public Shared Sub HiloLanzarEventosDesdeTecla()

        Try
            SyncLock (señalLocked)
                m_teclasFuncion.LanzarEventos(señal, señalAntigua)
                señalAntigua = señal
            End SyncLock
        Catch ex As Exception
            LogFile.CLogFile.addError(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Runs the actions in list order on the calling thread. A ConfiguracionEspera entry blocks
    ''' that thread for its Espera value. Each cast assumes the object's concrete type matches its
    ''' TipoAccion; a mismatch throws, is logged, and the remaining actions are skipped. TipoAccion
    ''' values not listed here are ignored.
    ''' </summary>
    Private Sub ejecutarAccionesCompuestas(ByVal listaAcciones As List(Of ConfiguracionTeclas.Configuracion))
        Try
            For Each config As ConfiguracionTeclas.Configuracion In listaAcciones
                Select Case config.Accion.TipoAccion
                    Case ConfiguracionTeclas.Modo.Teclado
                        Dim confTeclaSimple As ConfiguracionTeclas.ConfiguracionTeclaSimple = CType(config, ConfiguracionTeclas.ConfiguracionTeclaSimple)
                        Me.simularKeypress(confTeclaSimple.Pulsada, False)
                    Case ConfiguracionTeclas.Modo.Comandos
                        Dim confComandoDragon As ConfiguracionTeclas.ConfiguracionComandos = CType(config, ConfiguracionTeclas.ConfiguracionComandos)
                        ' The command text is chosen for m_CultureDragon, so the same entry can
                        ' produce different text under different culture settings.
                        dragon.ejecutarComandoHeardword(confComandoDragon.ComandoString(m_CultureDragon))
                    Case ConfiguracionTeclas.Modo.Espera
                        Dim confSleep As ConfiguracionTeclas.ConfiguracionEspera = CType(config, ConfiguracionTeclas.ConfiguracionEspera)
                        System.Threading.Thread.Sleep(confSleep.Espera)
                End Select
            Next
        Catch ex As Exception
            LogFile.CLogFile.addError(ex)
        End Try

    End Sub

    ''' <summary>
    ''' Builds the actions for a pedal press, checked in order of priority. If
    ''' dragon.MenuCorreccionActivo is true, FuncionCorreccionRapida decides. Otherwise, if
    ''' EstaCuadroDeletreo is true, FuncionCorreccionRapida decides again with different actions.
    ''' Otherwise Funcion decides. An action also placed in Mantenida is repeated while the pedal is
    ''' held. A value with no Case returns both lists empty.
    ''' </summary>
    Public Function ConfFuncionTranscripcionPulsada(ByVal ConfTranscripcion As ConfiguracionTeclas.ConfiguracionTranscripcion) As ConfiguracionTeclas.ConfiguracionMultiple
        Dim ConfMultiple As New ConfiguracionTeclas.ConfiguracionMultiple
        Dim teclas As ConfiguracionTeclas.ConfiguracionTeclaSimple = Nothing
        Dim CorrectionKey As Keys
        Dim comandos As ConfiguracionTeclas.ConfiguracionComandos = Nothing
        If dragon.MenuCorreccionActivo Then
            Select Case ConfTranscripcion.FuncionCorreccionRapida
                Case ConfiguracionTeclas.ModoTranscripcionCorreccionRapida.AbrirMenu
                    comandos = New ConfiguracionTeclas.ConfiguracionComandos(ConfiguracionTeclas.ComandoDragon.CorregirEso)
                    ConfMultiple.Pulsada.Add(comandos)
                Case ConfiguracionTeclas.ModoTranscripcionCorreccionRapida.AbrirCuadroDeletreo
                    CorrectionKey = dragon.CorrectionHotKey
                    teclas = New ConfiguracionTeclas.ConfiguracionTeclaSimple(CorrectionKey)
                    ConfMultiple.Pulsada.Add(teclas)
                ' The same Down action goes into both lists, so a press moves down once and
                ' holding the pedal keeps moving down.
                Case ConfiguracionTeclas.ModoTranscripcionCorreccionRapida.IrAbajo
                    teclas = New ConfiguracionTeclas.ConfiguracionTeclaSimple(Keys.Down)
                    ConfMultiple.Pulsada.Add(teclas)
                    ConfMultiple.Mantenida.Add(teclas)
            End Select
        Else
            If DLLDragon.CVentana.EstaCuadroDeletreo Then
                Select Case ConfTranscripcion.FuncionCorreccionRapida
                    Case ConfiguracionTeclas.ModoTranscripcionCorreccionRapida.AbrirMenu
                        comandos = New ConfiguracionTeclas.ConfiguracionComandos(ConfiguracionTeclas.ComandoDragon.CorregirEso)
                        ConfMultiple.Pulsada.Add(comandos)
                    Case ConfiguracionTeclas.ModoTranscripcionCorreccionRapida.AbrirCuadroDeletreo
                        ' This sends Escape, waits 200 ms, then sends Right, so the keys are not
                        ' sent back to back.
                        teclas = New ConfiguracionTeclas.ConfiguracionTeclaSimple(Keys.Escape)
                        ConfMultiple.Pulsada.Add(teclas)
                        Dim esperar As New ConfiguracionTeclas.ConfiguracionEspera(200)
                        ConfMultiple.Pulsada.Add(esperar)
                        teclas = New ConfiguracionTeclas.ConfiguracionTeclaSimple(Keys.Right)
                        ConfMultiple.Pulsada.Add(teclas)
                        ' Clearing FuncionPrincipal makes the hold and release builders skip their
                        ' CorrectionAtras and CorrectionAdelante actions for this cycle. The
                        ' release builder then sets the flag back to True.
                        Me.FuncionPrincipal = False
                    Case ConfiguracionTeclas.ModoTranscripcionCorreccionRapida.IrAbajo
                        teclas = New ConfiguracionTeclas.ConfiguracionTeclaSimple(Keys.Down)
                        ConfMultiple.Pulsada.Add(teclas)
                        ConfMultiple.Mantenida.Add(teclas)
                End Select
            Else
                Select Case ConfTranscripcion.Funcion
                    Case ConfiguracionTeclas.ModoTranscripcion.Correccion
                        CorrectionKey = dragon.CorrectionHotKey
                        teclas = New ConfiguracionTeclas.ConfiguracionTeclaSimple(CorrectionKey)
                        ConfMultiple.Pulsada.Add(teclas)

                        ' Unlike the queued actions, Ctrl+C is sent immediately while the list is
                        ' being built. It therefore reaches the target before the correction
                        ' hotkey queued just above.
                        InputSimulator2.SimulateModifiedKeyStroke(VirtualKeyCode.CONTROL, VirtualKeyCode.VK_C)

                    Case ConfiguracionTeclas.ModoTranscripcion.CorrectionAtras
                        ' Ctrl+Left then Ctrl+Right puts the caret at the start of the next word,
                        ' and Ctrl+Shift+Left then selects back over one word. For example, with
                        ' the caret in "hel|lo world", the steps go "|hello", then "hello |world",
                        ' then "hello " is selected. Holding extends the selection, and the
                        ' release builder sends the correction hotkey.
                        teclas = New ConfiguracionTeclas.ConfiguracionTeclaSimple(Keys.Left Or Keys.Control)
                        ConfMultiple.Pulsada.Add(teclas)
                        teclas = New ConfiguracionTeclas.ConfiguracionTeclaSimple(Keys.Right Or Keys.Control)
                        ConfMultiple.Pulsada.Add(teclas)
                        teclas = New ConfiguracionTeclas.ConfiguracionTeclaSimple(Keys.Left Or Keys.Shift Or Keys.Control)
                        ConfMultiple.Pulsada.Add(teclas)
                        ConfMultiple.Mantenida.Add(teclas)

                    Case ConfiguracionTeclas.ModoTranscripcion.CorrectionAdelante
                        ' The mirror of CorrectionAtras: the caret goes to the previous word
                        ' boundary, then the selection extends forward over one word.
                        teclas = New ConfiguracionTeclas.ConfiguracionTeclaSimple(Keys.Right Or Keys.Control)
                        ConfMultiple.Pulsada.Add(teclas)
                        teclas = New ConfiguracionTeclas.ConfiguracionTeclaSimple(Keys.Left Or Keys.Control)
                        ConfMultiple.Pulsada.Add(teclas)
                        teclas = New ConfiguracionTeclas.ConfiguracionTeclaSimple(Keys.Right Or Keys.Shift Or Keys.Control)
                        ConfMultiple.Pulsada.Add(teclas)
                        ConfMultiple.Mantenida.Add(teclas)
                    Case ConfiguracionTeclas.ModoTranscripcion.SeleccionarAtras
                        teclas = New ConfiguracionTeclas.ConfiguracionTeclaSimple(Keys.Left Or Keys.Shift Or Keys.Control)
                        ConfMultiple.Pulsada.Add(teclas)
                        ConfMultiple.Mantenida.Add(teclas)
                    Case ConfiguracionTeclas.ModoTranscripcion.SeleccionarAdelante
                        teclas = New ConfiguracionTeclas.ConfiguracionTeclaSimple(Keys.Right Or Keys.Shift Or Keys.Control)
                        ConfMultiple.Pulsada.Add(teclas)
                        ConfMultiple.Mantenida.Add(teclas)
                    Case ConfiguracionTeclas.ModoTranscripcion.MoverIzquierda
                        teclas = New ConfiguracionTeclas.ConfiguracionTeclaSimple(Keys.Left Or Keys.Control)
                        ConfMultiple.Pulsada.Add(teclas)
                        ConfMultiple.Mantenida.Add(teclas)
                    Case ConfiguracionTeclas.ModoTranscripcion.MoverDerecha
                        teclas = New ConfiguracionTeclas.ConfiguracionTeclaSimple(Keys.Right Or Keys.Control)
                        ConfMultiple.Pulsada.Add(teclas)
                        ConfMultiple.Mantenida.Add(teclas)
                    Case ConfiguracionTeclas.ModoTranscripcion.PararReproduccion
                        teclas = New ConfiguracionTeclas.ConfiguracionTeclaSimple(Keys.Escape)
                        ConfMultiple.Pulsada.Add(teclas)
                    Case ConfiguracionTeclas.ModoTranscripcion.Reproducir_PararReproduccion
                        teclas = New ConfiguracionTeclas.ConfiguracionTeclaSimple(dragon.PlaybackHotKey)
                        ConfMultiple.Pulsada.Add(teclas)

                    ' On press this only starts playback. Stopping and moving the caret back
                    ' happen in ConfFuncionTranscripcionSoltada.
                    Case ConfiguracionTeclas.ModoTranscripcion.Reproducir_RetrocecerXPalabras
                        teclas = New ConfiguracionTeclas.ConfiguracionTeclaSimple(dragon.PlaybackHotKey)
                        ConfMultiple.Pulsada.Add(teclas)

                    Case ConfiguracionTeclas.ModoTranscripcion.Rebobinar_Reproducir
                        teclas = New ConfiguracionTeclas.ConfiguracionTeclaSimple(Keys.Left Or Keys.Control)
                        ' The same Ctrl+Left action is added NumeroPalabras times before the
                        ' playback hotkey. With NumeroPalabras = 3 the list is Ctrl+Left ×3, then
                        ' playback. With 0 or less, only playback is sent.
                        For i As Integer = 1 To My.Settings.NumeroPalabras
                            ConfMultiple.Pulsada.Add(teclas)
                        Next
                        teclas = New ConfiguracionTeclas.ConfiguracionTeclaSimple(dragon.PlaybackHotKey)
                        ConfMultiple.Pulsada.Add(teclas)
                    Case ConfiguracionTeclas.ModoTranscripcion.ReproducirRapido_PararReproduccion
                        teclas = New ConfiguracionTeclas.ConfiguracionTeclaSimple(dragon.FastPlaybackHotKey)
                        ConfMultiple.Pulsada.Add(teclas)
                    Case ConfiguracionTeclas.ModoTranscripcion.MostrarSugerencias
                        comandos = New ConfiguracionTeclas.ConfiguracionComandos(ConfiguracionTeclas.ComandoDragon.CorregirEso)
                        ConfMultiple.Pulsada.Add(comandos)

                    Case ConfiguracionTeclas.ModoTranscripcion.Reproducir
                        teclas = New ConfiguracionTeclas.ConfiguracionTeclaSimple(dragon.PlaybackHotKey)
                        ConfMultiple.Pulsada.Add(teclas)

                    Case ConfiguracionTeclas.ModoTranscripcion.SoloReproducirRapido
                        teclas = New ConfiguracionTeclas.ConfiguracionTeclaSimple(dragon.FastPlaybackHotKey)
                        ConfMultiple.Pulsada.Add(teclas)
                End Select
            End If
        End If
        Return ConfMultiple
    End Function

    ''' <summary>
    ''' Builds only the Mantenida list, meaning what repeats while the pedal is held. Modes without
    ''' actions here return an empty list.
    ''' </summary>
    Public Function ConfFuncionTranscripcionMantenida(ByVal ConfTranscripcion As ConfiguracionTeclas.ConfiguracionTranscripcion) As ConfiguracionTeclas.ConfiguracionMultiple
        Dim ConfMultiple As New ConfiguracionTeclas.ConfiguracionMultiple
        Dim teclas As ConfiguracionTeclas.ConfiguracionTeclaSimple = Nothing
        Dim comandos As ConfiguracionTeclas.ConfiguracionComandos = Nothing

        Select Case ConfTranscripcion.Funcion
            Case ConfiguracionTeclas.ModoTranscripcion.Reproducir_PararReproduccion

            Case ConfiguracionTeclas.ModoTranscripcion.MoverIzquierda
                teclas = New ConfiguracionTeclas.ConfiguracionTeclaSimple(Keys.Left Or Keys.Control)
                ConfMultiple.Mantenida.Add(teclas)
            Case ConfiguracionTeclas.ModoTranscripcion.MoverDerecha
                teclas = New ConfiguracionTeclas.ConfiguracionTeclaSimple(Keys.Right Or Keys.Control)
                ConfMultiple.Mantenida.Add(teclas)

            ' In Visual Basic, Case blocks do not fall through. MostrarSugerencias and Correccion
            ' therefore get no hold action, not the CorrectionAtras one.
            Case ConfiguracionTeclas.ModoTranscripcion.MostrarSugerencias
            Case ConfiguracionTeclas.ModoTranscripcion.Correccion
            Case ConfiguracionTeclas.ModoTranscripcion.CorrectionAtras
                ' When the press cleared FuncionPrincipal, holding adds no selection.
                If Me.FuncionPrincipal Then
                    teclas = New ConfiguracionTeclas.ConfiguracionTeclaSimple(Keys.Left Or Keys.Shift Or Keys.Control)
                    ConfMultiple.Mantenida.Add(teclas)
                End If
            Case ConfiguracionTeclas.ModoTranscripcion.CorrectionAdelante
                If Me.FuncionPrincipal Then
                    teclas = New ConfiguracionTeclas.ConfiguracionTeclaSimple(Keys.Right Or Keys.Shift Or Keys.Control)
                    ConfMultiple.Mantenida.Add(teclas)
                End If

            Case ConfiguracionTeclas.ModoTranscripcion.SeleccionarAtras
                teclas = New ConfiguracionTeclas.ConfiguracionTeclaSimple(Keys.Left Or Keys.Shift Or Keys.Control)
                ConfMultiple.Mantenida.Add(teclas)
            Case ConfiguracionTeclas.ModoTranscripcion.SeleccionarAdelante
                teclas = New ConfiguracionTeclas.ConfiguracionTeclaSimple(Keys.Right Or Keys.Shift Or Keys.Control)
                ConfMultiple.Mantenida.Add(teclas)

        End Select
        Return ConfMultiple
    End Function

    ''' <summary>
    ''' Builds only the Soltada list, meaning what runs when the pedal is released. Modes without a
    ''' Case, or with an empty Case, return an empty list.
    ''' </summary>
    Public Function ConfFuncionTranscripcionSoltada(ByVal ConfTranscripcion As ConfiguracionTeclas.ConfiguracionTranscripcion) As ConfiguracionTeclas.ConfiguracionMultiple
        Dim ConfMultiple As New ConfiguracionTeclas.ConfiguracionMultiple
        Dim teclas As ConfiguracionTeclas.ConfiguracionTeclaSimple = Nothing
        Dim comandos As ConfiguracionTeclas.ConfiguracionComandos = Nothing
        Dim esperar As ConfiguracionTeclas.ConfiguracionEspera
        Select Case ConfTranscripcion.Funcion
            Case ConfiguracionTeclas.ModoTranscripcion.Correccion
            Case ConfiguracionTeclas.ModoTranscripcion.CorrectionAtras
                ' With FuncionPrincipal true, the release sends the correction hotkey on the text
                ' selected during press and hold. With it false, nothing is sent and the flag is
                ' set back to True, so only one press-release cycle is affected.
                If Me.FuncionPrincipal Then
                    Dim CorrectionKey As Keys
                    CorrectionKey = dragon.CorrectionHotKey
                    teclas = New ConfiguracionTeclas.ConfiguracionTeclaSimple(CorrectionKey)
                    ConfMultiple.Soltada.Add(teclas)

                Else
                    Me.FuncionPrincipal = True
                End If

            Case ConfiguracionTeclas.ModoTranscripcion.CorrectionAdelante
                If Me.FuncionPrincipal Then
                    Dim CorrectionKey As Keys
                    CorrectionKey = dragon.CorrectionHotKey
                    teclas = New ConfiguracionTeclas.ConfiguracionTeclaSimple(CorrectionKey)
                    ConfMultiple.Soltada.Add(teclas)
                Else
                    Me.FuncionPrincipal = True
                End If

            Case ConfiguracionTeclas.ModoTranscripcion.MoverIzquierda

            ' Escape, a 100 ms pause, then Right: stopping playback comes before the caret is
            ' moved.
            Case ConfiguracionTeclas.ModoTranscripcion.Reproducir_PararReproduccion
                teclas = New ConfiguracionTeclas.ConfiguracionTeclaSimple(Keys.Escape)
                ConfMultiple.Soltada.Add(teclas)
                esperar = New ConfiguracionTeclas.ConfiguracionEspera(100)
                ConfMultiple.Soltada.Add(esperar)
                teclas = New ConfiguracionTeclas.ConfiguracionTeclaSimple(Keys.Right)
                ConfMultiple.Soltada.Add(teclas)

            Case ConfiguracionTeclas.ModoTranscripcion.Reproducir_RetrocecerXPalabras
                esperar = New ConfiguracionTeclas.ConfiguracionEspera(500)
                ' Escape and a 100 ms pause, then Ctrl+Left added NumeroPalabras times. For
                ' example, with NumeroPalabras = 5 the caret moves back five word boundaries after
                ' playback stops. The pause added is the 100 ms one.
                teclas = New ConfiguracionTeclas.ConfiguracionTeclaSimple(Keys.Escape)
                ConfMultiple.Soltada.Add(teclas)
                esperar = New ConfiguracionTeclas.ConfiguracionEspera(100)
                ConfMultiple.Soltada.Add(esperar)
                teclas = New ConfiguracionTeclas.ConfiguracionTeclaSimple(Keys.Left Or Keys.Control)
                For i As Integer = 1 To My.Settings.NumeroPalabras
                    ConfMultiple.Soltada.Add(teclas)
                Next

            Case ConfiguracionTeclas.ModoTranscripcion.Rebobinar_Reproducir
                esperar = New ConfiguracionTeclas.ConfiguracionEspera(500)
                ' Only Escape is added to the list.
                teclas = New ConfiguracionTeclas.ConfiguracionTeclaSimple(Keys.Escape)
                ConfMultiple.Soltada.Add(teclas)

            Case ConfiguracionTeclas.ModoTranscripcion.ReproducirRapido_PararReproduccion
                esperar = New ConfiguracionTeclas.ConfiguracionEspera(500)
                teclas = New ConfiguracionTeclas.ConfiguracionTeclaSimple(Keys.Escape)
                ConfMultiple.Soltada.Add(teclas)
            Case ConfiguracionTeclas.ModoTranscripcion.MostrarSugerencias

        End Select
        Return ConfMultiple
    End Function

    ''' <summary>
    ''' Returns the dragon hotkey for the given function. An unlisted value gives Keys.None. If a
    ''' property read throws, the error is logged and teclas keeps its default, Keys.None.
    ''' </summary>
    Public Function ConfFuncionDragonHotKey(ByVal funcion As ConfiguracionTeclas.ModoFuncionesDragonHotKeys) As Keys
        Dim teclas As Keys
        Try
            Select Case funcion
                Case ConfiguracionTeclas.ModoFuncionesDragonHotKeys.CampoSiguiente
                    teclas = dragon.SelectNextVariableHotKey
                Case ConfiguracionTeclas.ModoFuncionesDragonHotKeys.Correction
                    teclas = dragon.CorrectionHotKey
                Case ConfiguracionTeclas.ModoFuncionesDragonHotKeys.ImponerComandos
                    teclas = dragon.CommandsOnlyHotKey
                Case ConfiguracionTeclas.ModoFuncionesDragonHotKeys.ImponerDictado
                    teclas = dragon.DictationOnlyHotKey
                Case ConfiguracionTeclas.ModoFuncionesDragonHotKeys.MenuDragonBar
                    teclas = dragon.DragonBarHotKey
                Case ConfiguracionTeclas.ModoFuncionesDragonHotKeys.MicOnOff
                    teclas = dragon.MicHotkeyMicOnOff
                Case ConfiguracionTeclas.ModoFuncionesDragonHotKeys.MicOnSleep
                    teclas = dragon.SleepHotKey
                Case ConfiguracionTeclas.ModoFuncionesDragonHotKeys.PresionarParaHablar
                    teclas = dragon.PressToTalkHotKey
                Case ConfiguracionTeclas.ModoFuncionesDragonHotKeys.Reproducir
                    teclas = dragon.PlaybackHotKey
                Case ConfiguracionTeclas.ModoFuncionesDragonHotKeys.ReproducirRapido
                    teclas = dragon.FastPlaybackHotKey
                Case ConfiguracionTeclas.ModoFuncionesDragonHotKeys.VentanaDictado
                    teclas = dragon.DictationBoxHotKey
                Case Else
                    teclas = Keys.None
            End Select
        Catch ex As Exception
            LogFile.CLogFile.addError(ex.ToString)
        End Try
        Return teclas
    End Function

    ''' <summary>
    ''' Detects changes in EstaCuadroDeletreo by comparing it with m_CuadroDeletreo. When the state
    ''' turns true, the pedal texts are refreshed and polling moves to 300 ms. When it turns false,
    ''' they are refreshed again and polling returns to 500 ms.
    ''' </summary>
    Private Sub tmrCuadroDeletreo_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tmrCuadroDeletreo.Tick
        Try
            If DLLDragon.CVentana.EstaCuadroDeletreo Then
                If m_CuadroDeletreo = False Then
                    ActualizarTextosPedales()
                    tmrCuadroDeletreo.Interval = 300
                End If
                ' m_PrimeraVez limits the Down keystroke to the first tick after the state turns
                ' true. It is set back only after the state turns false again.
                If My.Settings.SeleccionarPrimeraSugerencia = True And Me.m_PrimeraVez Then
                    InputSimulator2.SimulateKeyDown(VirtualKeyCode.DOWN)
                End If
                m_CuadroDeletreo = True
                Me.m_PrimeraVez = False
            Else
                If m_CuadroDeletreo = True Then
                    ActualizarTextosPedales()
                    m_CuadroDeletreo = False
                    Me.m_PrimeraVez = True
                    tmrCuadroDeletreo.Interval = 500
                End If

            End If
        Catch ex As Exception
            LogFile.CLogFile.addError(ex)
        End Try

    End Sub

    ''' <summary>
    ''' Fires events for the current signal, records it as señalAntigua, and then disables itself,
    ''' so each time the timer is enabled it fires at most once.
    ''' </summary>
    Private Sub tmrLanzarEventos_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tmrLanzarEventos.Tick

        m_teclasFuncion.LanzarEventos(señal, señalAntigua)
        señalAntigua = señal
        tmrLanzarEventos.Enabled = False
    End Sub

    ''' <summary>
    ''' The mode is saved before the layout changes, so it is kept even if a layout step fails. Each
    ''' branch sets the taskbar, visibility and border style for its mode. The menu check marks are
    ''' refreshed at the end.
    ''' </summary>
    Private Sub cambiarModoVista(ByVal m As ConfiguracionTeclas.ModoVista)
        Try
            My.Settings.ModoVista = m
            My.Settings.Save()
            Select Case m
                Case ConfiguracionTeclas.ModoVista.SoloIcono
                    ShowInTaskbar = False
                    Me.Visible = False
                    NotifyIconActual.BalloonTipTitle = My.Resources.tituloTrayIcon
                    NotifyIconActual.BalloonTipText = My.Resources.textoTrayIcon
                    NotifyIconActual.BalloonTipIcon = ToolTipIconQuickTypist.ToolTipIcon
                    ' Because the form is hidden in this mode, a 5000 ms balloon tip is shown from
                    ' the tray icon.
                    NotifyIconActual.ShowBalloonTip(5000)

                Case ConfiguracionTeclas.ModoVista.Flotante
                    WindowState = FormWindowState.Normal
                    ShowInTaskbar = True
                    Me.Visible = True
                    FormBorderStyle = FormBorderStyle.Sizable
                    ' Setting MinimumSize equal to MaximumSize, then Size to the same value, fixes
                    ' the form at its maximum size. The grid goes back to its stored initial size
                    ' and position.
                    MinimumSize = MaximumSize
                    Size = MaximumSize
                    dgvAcciones.Size = m_InicialGridSizeV
                    dgvAcciones.Location = m_InicialGridLocationV
                Case ConfiguracionTeclas.ModoVista.Reducida

                    ShowInTaskbar = True
                    Me.Visible = True
                    FormBorderStyle = FormBorderStyle.None
                    Dim filasTotal As Integer
                    ' The grid height is the header height plus every row's height. For example, a
                    ' 23 px header and three 22 px rows give 89. The extra 2 px below gives a grid
                    ' height of 91.
                    filasTotal = dgvAcciones.ColumnHeadersHeight
                    For i = 0 To dgvAcciones.RowCount - 1
                        filasTotal = filasTotal + dgvAcciones.Rows(i).Height
                    Next

                    dgvAcciones.MinimumSize = New System.Drawing.Size(dgvAcciones.Size.Width, filasTotal + 2)
                    dgvAcciones.Size = dgvAcciones.MinimumSize
                    dgvAcciones.Location = New System.Drawing.Point(0, MenuStrip1.Size.Height)
                    ' The form's minimum size is exactly the grid width by the menu height plus
                    ' the grid height. Size is then set to that value, so the form fits the grid
                    ' with no margin.
                    MinimumSize = New System.Drawing.Size(dgvAcciones.Size.Width, MenuStrip1.Size.Height + dgvAcciones.Size.Height)
                    Size = MinimumSize
            End Select
            ' Check marks are refreshed from the saved setting, not from m. The start-with-Windows
            ' item is also synced to its own setting.
            actualizarCheckedMenuVista(My.Settings.ModoVista, Me.listaModosVista)
            MenuViewStart.Checked = My.Settings.IniciarConWindows
        Catch ex As Exception
            LogFile.CLogFile.addError(ex)
        End Try
    End Sub
End Class
