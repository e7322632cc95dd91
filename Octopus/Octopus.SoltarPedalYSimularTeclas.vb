' Runs the release side of each pedal, the repeat loop for held pedals and the simulated keyboard
' input, along with handlers for device detection and for the dragon object loading or unloading a
' user. When a held pedal needs repeats, crearHiloTeclaMantenida starts hiloKeyDownRun, which sets
' tipo.KeyDown for that index and uses short-lived comprobarSiSalir threads, which spin until the
' flag clears, as timed release detectors. AccionesSoltarPedal resolves the effective mode and
' performs the release action; crearHiloEsperaSoltar can defer it three seconds through
' hiloEsperaSoltar. simularTeclasPulsadas and simularTeclasSoltadas share controlNuestro and
' globalKeyboardHook.control to track a Control key pressed by this code. The SetInvoke methods
' move label and image updates onto the form's thread.
Imports ControlPedales
Imports DLLDragon
Imports InterceptKeys
Imports LogFile.CLogFile
Imports WindowsInput

Partial Public Class Octopus
    Inherits System.Windows.Forms.Form

    Private Sub AccionesSoltarPedal(ByVal tipo As ControlPedales.CDispositivoHID, ByVal conf As ConfiguracionTeclas.ConfiguracionTecla, ByVal pedal As ConfiguracionTeclas.Pedales)
        Try
            ' Index of the pedal inside the per-device arrays such as HiloKeyDown;
            ' hiloEsperaSoltar builds the flag it passes here as 2 ^ index.
            Dim pedalTemp As Integer = CDispositivoHID.BitMasAlto(pedal)

            ' Resolves Personalizado down to a concrete mode, and conf is swapped for the nested
            ' configuration so that every branch below reads the sub-configuration. Example:
            ' global Personalizado, pedal TipoIndividual Windows, ConfWindows.TipoIndividual
            ' Teclado gives the Teclado branch using ConfWindows.ConfTeclaSimple.
            Dim modoFuncionamientoTemp As ConfiguracionTeclas.Modo = My.Settings.ModoFuncionamiento
            If My.Settings.ModoFuncionamiento = ConfiguracionTeclas.Modo.Personalizado Then
                modoFuncionamientoTemp = conf.ConfTeclaPersonalizada.TipoIndividual
                conf = conf.ConfTeclaPersonalizada
                If modoFuncionamientoTemp = ConfiguracionTeclas.Modo.Windows Then
                    modoFuncionamientoTemp = conf.ConfWindows.TipoIndividual
                    conf = conf.ConfWindows
                End If
            End If
            ' m_HayUsuarioActivo is maintained by dragon_Cargado and dragon_Descargado; with no
            ' user loaded, the modes that act through the speech session return early, while
            ' Teclado and the rest continue.
            If Not m_HayUsuarioActivo Then
                Select Case modoFuncionamientoTemp
                    Case ConfiguracionTeclas.Modo.DragonHotKey, ConfiguracionTeclas.Modo.Transcripcion, ConfiguracionTeclas.Modo.Comandos, ConfiguracionTeclas.Modo.Mouse, ConfiguracionTeclas.Modo.Macro
                        Return
                End Select

            End If

            Select Case modoFuncionamientoTemp
                Case ConfiguracionTeclas.Modo.Teclado

                    Dim confTemp As ConfiguracionTeclas.ConfiguracionTeclaSimple = conf.ConfTeclaSimple

                    ' Only a long press has a repeat thread in HiloKeyDown for this pedal, so only
                    ' then is there one to wait for: it sees the release and lets its keys go.
                    If confTemp.PulsacionLarga Then
                        ' The Join has a timeout, so this waits at most
                        ' TIEMPO_PRIMERA_REPETICION_MS and then goes on, whether or not the thread
                        ' has finished.
                        tipo.HiloKeyDown(pedalTemp).Join(TIEMPO_PRIMERA_REPETICION_MS)
                    End If
                Case ConfiguracionTeclas.Modo.Comandos
                Case ConfiguracionTeclas.Modo.DragonHotKey
                    Dim confTemp As ConfiguracionTeclas.ConfiguracionDragonHotKey = conf.ConfDragonHotKey
                    ' The selected hot-key function is mapped to a Keys value that may carry
                    ' modifier bits; simularTeclasSoltadas splits them apart.
                    Dim teclas As Keys = ConfFuncionDragonHotKey(confTemp.DragonHotKey)
                    Select Case confTemp.DragonHotKey()
                        Case ConfiguracionTeclas.ModoFuncionesDragonHotKeys.ImponerDictado, ConfiguracionTeclas.ModoFuncionesDragonHotKeys.ImponerComandos
                            ' For these two functions the release only lifts the keys, the
                            ' matching press having been sent on the way down.
                            simularTeclasSoltadas(teclas)
                        Case ConfiguracionTeclas.ModoFuncionesDragonHotKeys.PresionarParaHablar

                            ' Push-to-talk: turning the microphone off runs on a background thread
                            ' so this handler is not blocked; the field is replaced on each
                            ' release.
                            hiloMicrofonoOff = New Threading.Thread(AddressOf hiloMicrofonoOffRunning)
                            hiloMicrofonoOff.IsBackground = True
                            hiloMicrofonoOff.Name = "hiloMicrofonoOff"
                            hiloMicrofonoOff.Start()

                    End Select
                Case ConfiguracionTeclas.Modo.Transcripcion
                    ' Transcription release actions run only outside the correction menu and the
                    ' spelling box; in those states a held pedal sends Down from hiloKeyDownRun
                    ' instead.
                    If Not dragon.MenuCorreccionActivo Then
                        If Not CVentana.EstaCuadroDeletreo() Then
                            Dim listaSoltadas As List(Of ConfiguracionTeclas.Configuracion) = Me.ConfFuncionTranscripcionSoltada(conf.ConfTranscripcion).Soltada

                            ejecutarAccionesCompuestas(listaSoltadas)
                        End If

                    End If
                ' The remaining modes take no action on release.
                Case ConfiguracionTeclas.Modo.Sonidos
                Case ConfiguracionTeclas.Modo.Mouse
                Case ConfiguracionTeclas.Modo.Accion_Compuesta
                Case ConfiguracionTeclas.Modo.Personalizado
                Case ConfiguracionTeclas.Modo.Windows
                Case ConfiguracionTeclas.Modo.Deshabilitada
                Case ConfiguracionTeclas.Modo.Macro
                Case ConfiguracionTeclas.Modo.Arpegiador
            End Select
        Catch ex As Exception
            addError(ex)
        End Try
    End Sub

    Private Sub m_RegisterUSBDevice_BuscarDispositivo() Handles m_RegisterUSBDevice.BuscarDispositivo
        Try
            ' The interface language setting is passed to the device search.
            m_DispositivosConectados.EncontrarDispositivo(My.Settings.LenguaInterfaz)
        Catch ex As Exception
            addError(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Without a pedal the bar is rebuilt and the current configurations are saved.
    ''' </summary>
    Private Sub PedalNoConectado()
        Try
            CargarBarraPedal()

            CentrarBarraPedal()

            guardarConfiguraciones()
        Catch ex As Exception
            addError(ex)
        End Try
    End Sub
    Private Sub PedalConectado()

        Try
            ' Configurations are loaded before the bar is built so that the bar reflects them; if
            ' loading fails, the Catch still rebuilds the bar.
            cargarConfiguraciones()
            CargarBarraPedal()

            CentrarBarraPedal()
        Catch ex As Exception
            addError(ex)
            CargarBarraPedal()
        Finally
            ' Runs whether or not loading succeeded. Only the first device whose FormatString
            ' equals rs27FormatString gets the extra form, unless the dontShowAgainOlympus setting
            ' suppresses it; Exit For stops at that device.
            For Each disp As ControlPedales.CDispositivoHID In m_DispositivosConectados.ListaDispositivos

                If disp.FormatString = rs27FormatString Then
                    If Not My.Settings.dontShowAgainOlympus Then
                        Dim olympus As New frmOlympusRS27_28(disp)
                        olympus.Show(Me)
                    End If

                    Exit For
                End If
            Next
        End Try
    End Sub

    Private Sub m_RegisterUSBDevice_TeclaPulsada() Handles m_RegisterUSBDevice.TeclaPulsada
        Try

        Catch ex As Exception
            addError(ex)
        End Try
    End Sub

    Private Sub dragon_Cargado(ByVal usuario As String, ByVal lengua As System.Globalization.CultureInfo) Handles dragon.Cargado
        Try
            ' m_CultureDragon is read later by ComandoString when a held pedal in Comandos mode
            ' repeats its command.
            m_UsuarioDragon = usuario
            m_FuenteDictado = dragon.ObtenerFuenteDictado()
            m_Vocabulario = dragon.ObtenerVocabulario()
            m_CultureDragon = lengua

            ' An empty user name counts as no active user, which makes AccionesSoltarPedal skip
            ' the session-dependent modes.
            m_HayUsuarioActivo = m_UsuarioDragon.Length > 0

            ActualizarTextoUsuario(True)

            ActualizarTextosPedales()
            CargarBarraPedal()
        Catch ex As Exception
            addError(ex)
        End Try
    End Sub
    Private Sub dragon_Descargado() Handles dragon.Descargado
        Try
            ' Only the user name is cleared, so the Length check yields False; source, vocabulary
            ' and culture keep their last values.
            m_UsuarioDragon = String.Empty
            m_HayUsuarioActivo = m_UsuarioDragon.Length > 0

            ActualizarTextoUsuario(True)

            ActualizarTextosPedales()
        Catch ex As Exception
            addError(ex)
        End Try
    End Sub

    Private Sub dragon_CorrectionStateChanged(ByVal CorreccionActiva As Boolean) Handles dragon.CorrectionStateChanged
        Try
            ActualizarTextosPedales()
            'Dragon no esta teniendo en cuenta que si esta activa la barra de sugerencias, no simule el key down de escoger la primera sugerencia
            If My.Settings.SeleccionarPrimeraSugerencia And CorreccionActiva Then
                WindowsInput.InputSimulator2.SimulateKeyDown(VirtualKeyCode.DOWN)

            End If
        Catch ex As Exception
            addError(ex)
        End Try
    End Sub


    ''' <summary>
    ''' At most one repeat thread per pedal index. If the slot holds a thread that is still alive,
    ''' this returns without creating another.
    ''' </summary>
    Private Sub crearHiloTeclaMantenida(ByVal tipo As ControlPedales.CDispositivoHID, ByVal pedal As ConfiguracionTeclas.Pedales)
        Try

            ' Still-alive threads are detected through IsAlive; a slot holding a finished thread
            ' is overwritten with a new one.
            Dim yaExiste As Boolean = False
            Dim indicePedal As Integer = CDispositivoHID.BitMasAlto(pedal)

            If tipo.HiloKeyDown(indicePedal) IsNot Nothing Then
                yaExiste = tipo.HiloKeyDown(indicePedal).IsAlive
                If yaExiste Then Return
            End If
            If Not yaExiste Then
                tipo.HiloKeyDown(indicePedal) = New Threading.Thread(AddressOf hiloKeyDownRun)

                ' ParameterizedThreadStart takes a single Object, so the device and the index
                ' travel together in a two-element array that hiloKeyDownRun and comprobarSiSalir
                ' unpack by position.
                Dim params(1) As Object
                params(0) = tipo
                params(1) = indicePedal
                tipo.HiloKeyDown(indicePedal).IsBackground = True
                ' The thread name carries the pedal flag value, not the index.
                tipo.HiloKeyDown(indicePedal).Name = "threadKeyDown: " & CStr(pedal)
                tipo.HiloKeyDown(indicePedal).Start(params)
            End If
        Catch ex As Exception
            addError(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Worker for one held pedal: waits out the first delay, then repeats the mode's action every
    ''' TIEMPO_REPETICION_MS while tipo.KeyDown(indice) stays True, and finally releases the pedal's
    ''' simple keys.
    ''' </summary>
    Sub hiloKeyDownRun(ByVal params As Object)

        Dim tipo As ControlPedales.CDispositivoHID
        Dim indice As Integer
        Try
            tipo = params(0)
            indice = params(1)
        Catch ex As Exception
            addError(ex)
            Return

        End Try

        ' comprobarSiSalir polls this flag; once it turns False the polling thread ends, which
        ' makes a Join on that thread return True.
        tipo.KeyDown(indice) = True
        Dim hiloSalir As New Threading.Thread(AddressOf comprobarSiSalir)
        hiloSalir.Start(params)

        ' Configurations are stored per device FormatString and then per pedal index.
        Dim confTecla As ConfiguracionTeclas.ConfiguracionTecla = CType(m_Configuraciones(tipo.FormatString)(indice), ConfiguracionTeclas.ConfiguracionTecla)

        Dim modoFuncionamientoTemp As ConfiguracionTeclas.Modo = My.Settings.ModoFuncionamiento
        ' Only one level of Personalizado is followed here, whereas AccionesSoltarPedal also
        ' follows a nested Windows configuration.
        If My.Settings.ModoFuncionamiento = ConfiguracionTeclas.Modo.Personalizado Then
            modoFuncionamientoTemp = confTecla.ConfTeclaPersonalizada.TipoIndividual
            confTecla = confTecla.ConfTeclaPersonalizada
        End If

        ' Join returning True means the pedal was released within the first delay, so no repeat
        ' happens. Trace: released at T1 + 2.5·T2 with T1 = first delay and T2 = repeat interval,
        ' the action runs at T1, T1+T2 and T1+2·T2, and the third Join returns early, so three
        ' repeats in all.
        If Not hiloSalir.Join(TIEMPO_PRIMERA_REPETICION_MS) Then
            hiloSalir.Suspend()

            While tipo.KeyDown(indice)
                Dim confSimple As ConfiguracionTeclas.ConfiguracionTeclaSimple
                Dim confComandos As ConfiguracionTeclas.ConfiguracionComandos
                Select Case modoFuncionamientoTemp
                    Case ConfiguracionTeclas.Modo.Teclado
                        confSimple = confTecla.ConfTeclaSimple
                        ' Teclado sends key-down only on each pass; the matching key-up comes
                        ' once, after the loop.
                        simularTeclasPulsadas(confSimple.Pulsada)
                    Case ConfiguracionTeclas.Modo.Comandos
                        confComandos = confTecla.ConfTeclaComandos
                        dragon.ejecutarComandoHeardword(confComandos.ComandoString(m_CultureDragon))
                    Case ConfiguracionTeclas.Modo.Transcripcion
                        If dragon.MenuCorreccionActivo Then
                            ' In the correction menu or the spelling box a held pedal moves down
                            ' the list with a full Down keystroke instead of running the
                            ' configured actions.
                            simularKeypress(Keys.Down, False)
                        ElseIf CVentana.EstaCuadroDeletreo() Then
                            simularKeypress(Keys.Down, False)
                        Else
                            Dim listaMantenidas As List(Of ConfiguracionTeclas.Configuracion) = Me.ConfFuncionTranscripcionMantenida(confTecla.ConfTranscripcion).Mantenida
                            ejecutarAccionesCompuestas(listaMantenidas)
                        End If

                End Select
                ' A Thread that has finished cannot be started again, so each interval uses a new
                ' polling thread; the params array is reused.
                hiloSalir = New Threading.Thread(AddressOf comprobarSiSalir)
                params(0) = tipo
                params(1) = indice
                hiloSalir.Start(params)
                If hiloSalir.Join(TIEMPO_REPETICION_MS) Then
                    Exit While
                Else
                    hiloSalir.Suspend()

                End If
            End While
        End If
        ' Runs after any exit from the loop, or when there is no repeat, and always releases
        ' ConfTeclaSimple.Pulsada whatever the mode.
        simularTeclasSoltadas(confTecla.ConfTeclaSimple.Pulsada)

    End Sub
    ''' <summary>
    ''' Spins with 1 ms sleeps until the pedal's KeyDown flag clears; the thread's end is the
    ''' release signal its caller waits for through Join.
    ''' </summary>
    Sub comprobarSiSalir(ByVal params As Object)
        Dim tipo As ControlPedales.CDispositivoHID
        Dim indice As Integer
        Try
            tipo = params(0)
            indice = params(1)
            While tipo.KeyDown(indice)
                System.Threading.Thread.Sleep(1)
            End While

        Catch exc As Exception
            addError(exc.ToString)

            Return

        End Try
    End Sub

    ''' <summary>
    ''' Starts a background thread that runs the release action three seconds later unless the pedal
    ''' is pressed again.
    ''' </summary>
    Private Sub crearHiloEsperaSoltar(ByVal tipo As ControlPedales.CDispositivoHID, ByVal indicePedal As Integer)

        Try
            Dim params(1) As Object
            params(0) = tipo
            params(1) = indicePedal

            Dim hiloEsperaSoltado As New Threading.Thread(AddressOf hiloEsperaSoltar)
            If hiloEsperaSoltado IsNot Nothing Then
                hiloEsperaSoltado.IsBackground = True
                hiloEsperaSoltado.Name = "hiloEsperaSoltar"
                hiloEsperaSoltado.Start(params)
            End If
        Catch ex As Exception
            addError(ex)
        End Try

    End Sub

    Sub hiloEsperaSoltar(ByVal params As Object)
        Dim pedalInt As Integer
        Dim tipo As ControlPedales.CDispositivoHID
        Try
            tipo = params(0)
            pedalInt = params(1)
            ' SoltadoPendiente counts waits still pending for this pedal; each thread adds one on
            ' entry and removes one on exit.
            tipo.SoltadoPendiente(pedalInt) += 1

            Threading.Thread.Sleep(3000)
            ' Acts only if the pedal's bit is clear in m_pedalesPulsados and this is the sole
            ' pending wait. Example: two releases one second apart: the first wakes with the count
            ' at 2 and skips; the second wakes with it at 1 and acts if the pedal is still up.
            If CDispositivoHID.BTF(m_pedalesPulsados, pedalInt) = 0 AndAlso tipo.SoltadoPendiente(pedalInt) < 2 Then
                Dim confTecla As ConfiguracionTeclas.ConfiguracionTecla = CType(m_Configuraciones(tipo.FormatString)(pedalInt), ConfiguracionTeclas.ConfiguracionTecla)
                ' Rebuilds the flag from the index: index 2 gives 2 ^ 2 = 4.
                AccionesSoltarPedal(tipo, confTecla, CType(2 ^ pedalInt, ConfiguracionTeclas.Pedales))
            End If

            tipo.SoltadoPendiente(pedalInt) -= 1
        Catch ex As Exception
            addError(ex)
            ' After a failure the counter is reset to 0 so later waits are not blocked by a stale
            ' count.
            tipo.SoltadoPendiente(pedalInt) = 0
        End Try
    End Sub


    Private Sub simularTeclasPulsadas(ByVal key As Keys)

        Try
            ' A Keys value holds modifiers in its high bits; KeyEventArgs exposes them as Control,
            ' Shift and Alt, and KeyCode gives the key alone. Example: Keys.Control Or Keys.C
            ' presses CONTROL, then C.
            Dim keyargs As New KeyEventArgs(key)
            Dim VKC As UShort = keyargs.KeyCode

            If keyargs.Control Then
                ' The hook's Control counter goes up only on the first Control press made here;
                ' controlNuestro stays True until simularTeclasSoltadas clears it.
                If Not controlNuestro Then
                    globalKeyboardHook.control += 1
                End If
                controlNuestro = True
                WindowsInput.InputSimulator2.SimulateKeyDown(VirtualKeyCode.CONTROL)
            End If
            If keyargs.Shift Then
                WindowsInput.InputSimulator2.SimulateKeyDown(VirtualKeyCode.SHIFT)
            End If
            If keyargs.Alt Then
                WindowsInput.InputSimulator2.SimulateKeyDown(VirtualKeyCode.MENU)

            End If

            WindowsInput.InputSimulator2.SimulateKeyDown(VKC)
        Catch ex As Exception
            addError(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Reports Control as held when the global hook's counter is above zero; on any error it
    ''' returns Keys.None.
    ''' </summary>
    Private Function PulsacionesPreviasGlobal() As KeyEventArgs
        Try

            Dim teclas As Keys

            If globalKeyboardHook.control > 0 Then

                teclas = teclas Or Keys.Control
            End If
            If WindowsInput.InputSimulator2.IsKeyDown(VirtualKeyCode.SHIFT) Then

            End If

            Return New KeyEventArgs(teclas)

        Catch ex As Exception
            addError(ex)
            Return New KeyEventArgs(Keys.None)
        End Try

    End Function
    ''' <summary>
    ''' Presses again the modifiers recorded in an earlier snapshot, such as one from
    ''' PulsacionesPreviasGlobal.
    ''' </summary>
    Private Sub RetomarPulsacionesPrevias(ByVal keyeaPrevio As KeyEventArgs)
        Try

        If keyeaPrevio.Control Then
            WindowsInput.InputSimulator2.SimulateKeyDown(VirtualKeyCode.CONTROL)


        End If
        If keyeaPrevio.Shift Then
            WindowsInput.InputSimulator2.SimulateKeyDown(VirtualKeyCode.SHIFT)

        End If
        If keyeaPrevio.Alt Then
            WindowsInput.InputSimulator2.SimulateKeyDown(VirtualKeyCode.MENU)
        End If

        Catch ex As Exception
            addError(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Sends one keystroke with its modifiers, plus LWIN when winKey is True, as a single modified
    ''' stroke. Example: Keys.Down with winKey False gives an empty modifier list and a plain Down.
    ''' </summary>
    Private Sub simularKeypress(ByVal key As Keys, Optional ByVal winKey As Boolean = False)
        Try
            Dim claves As List(Of VirtualKeyCode) = New List(Of VirtualKeyCode)
            Dim keyargs As New KeyEventArgs(key)
            Dim keyargsPrevios As KeyEventArgs
            Dim VKC As UShort = keyargs.KeyCode

            If keyargs.Control Then
                claves.Add(VirtualKeyCode.CONTROL)
            End If
            If keyargs.Shift Then
                claves.Add(VirtualKeyCode.SHIFT)
            End If
            If keyargs.Alt Then
                claves.Add(VirtualKeyCode.MENU)
            End If
            If winKey Then
                claves.Add(VirtualKeyCode.LWIN)
            End If
            keyargsPrevios = PulsacionesPreviasGlobal()

            WindowsInput.InputSimulator2.SimulateModifiedKeyStroke(claves, VKC)

        Catch ex As Exception
            addError(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Releases the modifiers first and the key last; both CONTROL and RCONTROL are released so
    ''' that either Control variant is let go.
    ''' </summary>
    Private Sub simularTeclasSoltadas(ByVal key As Keys)
        Try
            Dim keyargs As New KeyEventArgs(key)
            Dim VKC As UShort = keyargs.KeyCode
            Dim keyargsPrevios As KeyEventArgs

            If keyargs.Control Then

                WindowsInput.InputSimulator2.SimulateKeyUp(VirtualKeyCode.CONTROL)
                WindowsInput.InputSimulator2.SimulateKeyUp(VirtualKeyCode.RCONTROL)
                controlNuestro = False
            End If
            If keyargs.Shift Then
                WindowsInput.InputSimulator2.SimulateKeyUp(VirtualKeyCode.SHIFT)
            End If
            If keyargs.Alt Then
                WindowsInput.InputSimulator2.SimulateKeyUp(VirtualKeyCode.MENU)
            End If

            keyargsPrevios = PulsacionesPreviasGlobal()
            WindowsInput.InputSimulator2.SimulateKeyUp(VKC)

        Catch ex As Exception
            addError(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Shows IconPCentral in the tray for any pedal that is pressed.
    ''' </summary>
    Public Sub cambiarImagenPedalPulsado(ByVal pedal As Integer)
        Try

            NotifyIcon.Icon = My.Resources.IconPCentral

        Catch ex As Exception
            addError(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Puts the form's own icon back in the tray on release.
    ''' </summary>
    Public Sub cambiarImagenPedalSoltado(ByVal pedal As Integer, ByVal pedalesPulsados As Integer)
        Try

            NotifyIcon.Icon = Me.Icon

        Catch ex As Exception
            addError(ex)
        End Try
    End Sub


    ''' <summary>
    ''' Direct setters; the SetInvoke methods call them through delegates when the caller is not on
    ''' the form's thread.
    ''' </summary>
    Private Sub SetImage(ByVal tsl As System.Windows.Forms.ToolStripStatusLabel, ByVal image As Bitmap)
        Try

            tsl.Image = image
        Catch ex As Exception
            addError(ex)
        End Try
    End Sub

    Private Sub SetImagePbox(ByVal pb As PictureBox, ByVal image As Bitmap)
        Try
            pb.Image = image

        Catch ex As Exception
            addError(ex)
        End Try
    End Sub

    Private Sub SetText(ByVal tsl As System.Windows.Forms.ToolStripStatusLabel, ByVal texto As String)
        Try
            tsl.Text = texto
        Catch ex As Exception
            addError(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Invoke blocks the calling pedal thread until the form's thread has applied the image.
    ''' </summary>
    Public Sub SetInvokeImage(ByVal tsl As System.Windows.Forms.ToolStripStatusLabel, ByVal image As Bitmap)
        Try
            If Me.InvokeRequired Then
                Me.Invoke(m_Image, tsl, image)
            Else
                tsl.Image = image
            End If


        Catch ex As Exception

            addError(ex)
        End Try
    End Sub

    Public Sub SetInvokeImagePbox(ByVal pb As PictureBox, ByVal image As Bitmap)
        Try
            If Me.InvokeRequired Then
                Me.Invoke(m_ImagePbox, pb, image)
            Else
                pb.Image = image
            End If
        Catch ex As Exception
            addError(ex)
        End Try
    End Sub

    Public Sub SetInvokeText(ByVal tsl As System.Windows.Forms.ToolStripStatusLabel, ByVal texto As String)
        Try
            If Me.InvokeRequired Then
                Me.Invoke(m_Text, tsl, texto)
            Else
                tsl.Text = texto
            End If
        Catch ex As Exception
            addError(ex)
        End Try
    End Sub
    ''' <summary>
    ''' Makes the user and pedal labels visible; in the correction menu or the spelling box with
    ''' Transcripcion mode, the three pedal labels show that state's function for entries 0, 1 and 2
    ''' of m_ListaConfiguracion.
    ''' </summary>
    Private Sub ActualizarTextosPedales()
        Try
            tslIzquierdo.AutoSize = True
            tslCentral.AutoSize = True
            tslDerecho.AutoSize = True
            tslNombreUsuario.Visible = True
            tslUsuario.Visible = True
            tslVocabulario.Visible = True
            tslFuenteDictado.Visible = True

            If dragon IsNot Nothing AndAlso dragon.MenuCorreccionActivo() Then

                If My.Settings.ModoFuncionamiento = ConfiguracionTeclas.Modo.Transcripcion Then
                    Dim confTemp As ConfiguracionTeclas.ModoTranscripcionCorreccionRapida
                    confTemp = m_ListaConfiguracion(0).ConfTranscripcion.FuncionCorreccionRapida()
                    ' ResourceEnumConverter turns the enum value into its localized display text.
                    tslIzquierdo.Text = Localization.ResourceEnumConverter.ConvertToString(confTemp)

                    confTemp = m_ListaConfiguracion(1).ConfTranscripcion.FuncionCorreccionRapida()
                    tslCentral.Text = Localization.ResourceEnumConverter.ConvertToString(confTemp)

                    confTemp = m_ListaConfiguracion(2).ConfTranscripcion.FuncionCorreccionRapida()
                    tslDerecho.Text = Localization.ResourceEnumConverter.ConvertToString(confTemp)
                End If

            ElseIf DLLDragon.CVentana.EstaCuadroDeletreo() Then
                ' Entering the spelling box sets the flag and a 100 ms interval on
                ' tmrCuadroDeletreo.
                m_CuadroDeletreo = True
                tmrCuadroDeletreo.Interval = 100

                If My.Settings.ModoFuncionamiento = ConfiguracionTeclas.Modo.Transcripcion Then
                    Dim confTemp As ConfiguracionTeclas.ModoTranscripcionCuadroDeletreo
                    confTemp = m_ListaConfiguracion(0).ConfTranscripcion.FuncionCuadroDeletreo()
                    tslIzquierdo.Text = Localization.ResourceEnumConverter.ConvertToString(confTemp)

                    confTemp = m_ListaConfiguracion(1).ConfTranscripcion.FuncionCuadroDeletreo()
                    tslCentral.Text = Localization.ResourceEnumConverter.ConvertToString(confTemp)

                    confTemp = m_ListaConfiguracion(2).ConfTranscripcion.FuncionCuadroDeletreo()
                    tslDerecho.Text = Localization.ResourceEnumConverter.ConvertToString(confTemp)

                End If
            End If

            CentrarBarraPedal()
        Catch ex As Exception
            addError(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Blue marks the label when the condition is True, black otherwise.
    ''' </summary>
    Private Sub ActulizarColorPulsacionLarga(ByVal tsl As System.Windows.Forms.ToolStripLabel, ByVal condicionColor As Boolean)

        Try
            If condicionColor Then

                tsl.LinkColor = Color.Blue

            Else

                tsl.LinkColor = Color.Black
            End If
        Catch ex As Exception
            addError(ex)
        End Try
    End Sub
End Class
