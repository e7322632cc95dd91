' Keeps the main form in step with the dictation engine and the connected HID devices: it sets the
' status bar and menus from the user and engine flags, rebuilds the device combo and key-action
' grid, and opens the key editor. Key settings live in m_Configuraciones, one list per device
' FormatString, and m_ListaConfiguracion is the list whose keys feed the global keyboard hook.
' CargarBarraPedal always finishes by calling actualizarTeclasFuncion, and elegirTeclaPedal saves
' an edited list before rebuilding the hook. When the hook sees a registered key, gkh_KeyDown
' turns the key's index into a bit value and starts a worker thread.
Imports System.Threading
Imports System.Globalization
Imports ControlPedales

Partial Public Class Octopus
    Inherits Form


#Region " Funciones auxiliares "

    ''' <summary>
    ''' Sets the status bar labels, tooltip and Dragon-dependent menu items from m_HayUsuarioActivo,
    ''' the DetectarDragonCheck setting and the installed/running flags. When there is no active
    ''' user, every branch clears the source and vocabulary labels, hides both separators and
    ''' disables the same seven menu items; only the message resource differs.
    ''' </summary>
    Private Sub ActualizarTextoUsuario(Optional ByVal cargando As Boolean = True)
        Try
            ' The red bold style marks the no-user state and is the default; only the active-user
            ' branch below switches back to black regular.
            tslNombreUsuario.ForeColor = Color.Red
            tslNombreUsuario.Font = New Font(tslNombreUsuario.Font, FontStyle.Bold)
            If m_HayUsuarioActivo Then
                tslNombreUsuario.ForeColor = Color.Black
                tslNombreUsuario.Font = New Font(tslNombreUsuario.Font, FontStyle.Regular)
                SetInvokeText(tslNombreUsuario, m_UsuarioDragon)
                SetInvokeText(tslFuenteDictado, m_FuenteDictado)
                SetInvokeText(tslVocabulario, m_Vocabulario)
                tslSeparador1.Visible = True
                tslSeparador2.Visible = True

                MenuTranscripcionIndividual.Enabled = True
                MenuTranscripcionDrapDrop.Enabled = True
                MenuModosTranscripción.Enabled = True
                MenuModosComandosDragon.Enabled = True
                MenuModosTeclasRápidasDragon.Enabled = True
                MenuModosPersonalizado.Enabled = True
                MenuPerfilCerrar.Enabled = True
                ' With a user active, the status follows the engine's live microphone state; every
                ' other path passes 0 instead.
                cambioEstadoMicro(dragon.Mic.MicState)

            Else

                ' Detection is turned off in settings, so the engine flags are not consulted and a
                ' fixed message is shown.
                If Not My.Settings.DetectarDragonCheck Then
                    SetInvokeText(tslNombreUsuario, My.Resources.NoHayDeteccionDragon)
                    SetInvokeText(tslFuenteDictado, String.Empty)
                    SetInvokeText(tslVocabulario, String.Empty)
                    tslSeparador1.Visible = False
                    tslSeparador2.Visible = False

                    MenuTranscripcionIndividual.Enabled = False
                    MenuTranscripcionDrapDrop.Enabled = False
                    MenuModosTranscripción.Enabled = False
                    MenuModosComandosDragon.Enabled = False
                    MenuModosTeclasRápidasDragon.Enabled = False
                    MenuModosPersonalizado.Enabled = False
                    MenuPerfilCerrar.Enabled = False
                Else


                    If m_HayDragonEjecutado And m_HayDragonInstalado And Not m_HayUsuarioActivo Then
                        SetInvokeText(tslNombreUsuario, My.Resources.NoHayUsuarioSiDragon)
                        SetInvokeText(tslFuenteDictado, String.Empty)
                        SetInvokeText(tslVocabulario, String.Empty)
                        tslSeparador1.Visible = False
                        tslSeparador2.Visible = False
                        MenuTranscripcionIndividual.Enabled = False
                        MenuTranscripcionDrapDrop.Enabled = False
                        MenuModosTranscripción.Enabled = False
                        MenuModosComandosDragon.Enabled = False
                        MenuModosTeclasRápidasDragon.Enabled = False
                        MenuModosPersonalizado.Enabled = False
                        MenuPerfilCerrar.Enabled = False

                    ElseIf Not m_HayDragonInstalado Then
                        SetInvokeText(tslNombreUsuario, My.Resources.NoHayDragon)
                        SetInvokeText(tslFuenteDictado, String.Empty)
                        SetInvokeText(tslVocabulario, String.Empty)
                        tslSeparador1.Visible = False
                        tslSeparador2.Visible = False

                        MenuTranscripcionIndividual.Enabled = False
                        MenuTranscripcionDrapDrop.Enabled = False
                        MenuModosTranscripción.Enabled = False
                        MenuModosComandosDragon.Enabled = False
                        MenuModosTeclasRápidasDragon.Enabled = False
                        MenuModosPersonalizado.Enabled = False
                        MenuPerfilCerrar.Enabled = False

                    Else
                        SetInvokeText(tslNombreUsuario, My.Resources.NoHayUsuarioNoDragon)
                        SetInvokeText(tslFuenteDictado, String.Empty)
                        SetInvokeText(tslVocabulario, String.Empty)
                        tslSeparador1.Visible = False
                        tslSeparador2.Visible = False

                        MenuTranscripcionIndividual.Enabled = False
                        MenuTranscripcionDrapDrop.Enabled = False
                        MenuModosTranscripción.Enabled = False
                        MenuModosComandosDragon.Enabled = False
                        MenuModosTeclasRápidasDragon.Enabled = False
                        MenuModosPersonalizado.Enabled = False
                        MenuPerfilCerrar.Enabled = False
                    End If

                End If

                cambioEstadoMicro(0)

            End If

            ' The installed indicator checks the dragon object and its Engine directly, apart from
            ' the m_HayDragon flags used above, so the two can disagree.
            If dragon Is Nothing Then
                dragonInstalado(False)
            ElseIf dragon.Engine Is Nothing Then
                dragonInstalado(False)
            Else
                dragonInstalado(True)
            End If

            ' ToolStrip text doubles an ampersand to show it literally, but the tooltip shows text
            ' as is, so "&&" is turned back into a single "&".
            ToolTip1.SetToolTip(StatusStripUsuario, Me.tslNombreUsuario.Text.Replace("&&", "&") & " " & Me.tslFuenteDictado.Text & " " & tslVocabulario.Text)
        Catch ex As Exception
            LogFile.CLogFile.addError(ex.ToString())
        Finally
            ' Runs on success or failure, so the cursor never stays in a wait state after this
            ' refresh.
            Me.Cursor = Cursors.Default
        End Try
    End Sub

    Private Sub CentrarBarraPedal()
        Try

        Catch ex As Exception
            LogFile.CLogFile.addError(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Rebuilds cmbDevices as connected devices, then PATRON_LINEA, then supported device names not
    ''' already listed. It then fills dgvAcciones with the chosen device's key settings, or the
    ''' JalvaRio defaults when nothing valid is chosen, and picks the image and layout. The previous
    ''' SelectedIndex is kept and reapplied to the new list.
    ''' </summary>
    Private Sub CargarBarraPedal()

        Try

            picPedalImage.Image = My.Resources.genericdevice
            picPedalImage.Cursor = Cursors.Default
            dgvAcciones.Cursor = Cursors.Default

            ' The designer width is stored only once, so the Generico case can widen the grid and
            ' later loads can put it back.
            If m_AnchuraDefectoDataGrid = 0 Then
                m_AnchuraDefectoDataGrid = dgvAcciones.Width
            End If

            Dim numDispositivos As Integer = 0
            Dim indiceCombo As Integer = cmbDevices.SelectedIndex
            ' Both indexes refer to the list as it was before the rebuild, where entries before
            ' PATRON_LINEA are connected devices. On the first load the separator is missing and
            ' IndexOf gives -1.
            Dim indiceGuion As Integer = cmbDevices.Items.IndexOf(PATRON_LINEA)
            LogFile.CLogFile.addDebug("CargarBarraPedal indexCombo: " & indiceCombo & " indexHyphen: " & indiceGuion)

            If indiceCombo < 0 Then
                indiceCombo = 0
            End If

            cmbDevices.Items.Clear()

            For Each disp As CDispositivoHID In m_DispositivosConectados.ListaDispositivos
                cmbDevices.Items.Add(disp.NombreDispositivo)
                numDispositivos += 1
            Next

            ' And binds tighter than Or here. Example: old list [A, B, sep, X], selection 3 (X),
            ' separator at 2, two devices now: 3 < 2 is false and the count is not 1, so the Else
            ' branch shows the JalvaRio defaults.
            If numDispositivos > 0 And (indiceCombo < indiceGuion Or numDispositivos = 1 And Not indiceCombo = 2) Then

                dgvAcciones.Enabled = True

                Dim dispositivo As CDispositivoHID
                Try
                    ' The old index can point past the current device list, for example index 1
                    ' after one of two devices is unplugged. The catch then falls back to the
                    ' first device.
                    dispositivo = m_DispositivosConectados.ListaDispositivos(indiceCombo)
                    If dispositivo.TipoUSBHid = TipoUSB.Keyboard Then
                        KeyPedalButton.HeaderText = "Key"
                    ElseIf dispositivo.TipoUSBHid = TipoUSB.Pedal Then
                        KeyPedalButton.HeaderText = "Pedal"
                    Else
                        KeyPedalButton.HeaderText = "Button"
                    End If
                Catch ex As Exception
                    LogFile.CLogFile.addError("Excepcion controlado con el indiceCombo: " & indiceCombo, ex.ToString())
                    indiceCombo = 0
                    dispositivo = m_DispositivosConectados.ListaDispositivos(indiceCombo)
                End Try

                dgvAcciones.Rows.Clear()

                Try
                    ' A Nothing entry for this device leaves the grid empty but still runs the
                    ' image and layout steps below.
                    If m_Configuraciones(dispositivo.FormatString) IsNot Nothing Then

                        ' Several rows can be selected at once only for this one device type.
                        dgvAcciones.MultiSelect = dispositivo.TipoUSBHid = TipoUSB.Speechmike3500

                        Dim conf As ConfiguracionTeclas.ConfiguracionTecla
                        Dim textoTecla As String

                        For conta As Integer = 0 To dispositivo.NumeroTeclas - 1

                            ' The row label defaults to the key's index number and is replaced by
                            ' the device's key name when one exists for that index.
                            textoTecla = conta

                            If dispositivo.NombreTeclas IsNot Nothing AndAlso dispositivo.NombreTeclas.Length > conta Then
                                textoTecla = dispositivo.NombreTeclas(conta)
                            End If

                            Try
                                ' A missing entry is replaced by a keyboard-type default with
                                ' Keys.None and appended to the device's stored list. Because the
                                ' loop climbs from the first missing index, each appended entry
                                ' lands at index conta.
                                conf = m_Configuraciones(dispositivo.FormatString)(conta)
                            Catch ex As Exception
                                conf = New ConfiguracionTeclas.ConfiguracionTecla(My.Settings.ModoFuncionamiento, 0)
                                conf.ConfTeclaPersonalizada.TipoIndividual = ConfiguracionTeclas.Modo.Teclado
                                conf.ConfTeclaPersonalizada.ConfTeclaSimple = New ConfiguracionTeclas.ConfiguracionTeclaSimple(Keys.None)
                                Dim listaTeclas As List(Of ConfiguracionTeclas.ConfiguracionTecla) = m_Configuraciones(dispositivo.FormatString)
                                listaTeclas.Add(conf)
                            End Try

                            ' Keyboard rows show the assigned key in the first column instead of a
                            ' key name, and keys with no assignment get no row.
                            If dispositivo.TipoUSBHid = TipoUSB.Keyboard And Not conf.TeclaAsociada = Keys.None Then
                                dgvAcciones.Rows.Add(conf.TeclaAsociada, conf.ToString())
                            ElseIf dispositivo.TipoUSBHid <> TipoUSB.Keyboard Then
                                dgvAcciones.Rows.Add(textoTecla & "", conf.ToString())
                            Else
                                conf.TeclaAsociada = Keys.None
                                Exit Try
                            End If

                            ' With no active user, settings that need the engine (hot keys and
                            ' commands) are greyed. Other rows keep the grid's default colour.
                            If m_HayUsuarioActivo Then
                                dgvAcciones.Rows(conta).DefaultCellStyle.ForeColor = Color.Black
                            ElseIf conf.ConfTeclaPersonalizada.TipoIndividual = ConfiguracionTeclas.Modo.DragonHotKey Or conf.ConfTeclaPersonalizada.TipoIndividual = ConfiguracionTeclas.Modo.Comandos Then
                                dgvAcciones.Rows(conta).DefaultCellStyle.ForeColor = Color.Gray
                            End If

                        Next

                    End If
                Catch ex As Exception
                    LogFile.CLogFile.addError(ex.ToString())
                End Try

                ' The first chain picks the image from the device type and then the key count:
                ' fewer than 4 keys gives pedales3 and exactly 4 gives pedales4. With more keys
                ' the generic image set at the start stays unless the next chain overrides it.
                If m_DispositivosConectados.ListaDispositivos(indiceCombo).TipoUSBHid = TipoUSB.JalvaRio Then
                    picPedalImage.Image = My.Resources.jalvario3in1
                ElseIf dispositivo.TipoUSBHid = TipoUSB.BuddyElbowSwitch Then
                    picPedalImage.Image = My.Resources.buddyelbow
                ElseIf m_DispositivosConectados.ListaDispositivos(indiceCombo).TipoUSBHid = TipoUSB.BuddyStylusMic Then
                    picPedalImage.Image = My.Resources.stylusmic
                ElseIf m_DispositivosConectados.ListaDispositivos(indiceCombo).NumeroTeclas < 4 Then
                    picPedalImage.Image = My.Resources.pedales3
                ElseIf m_DispositivosConectados.ListaDispositivos(indiceCombo).NumeroTeclas = 4 Then
                    picPedalImage.Image = My.Resources.pedales4
                End If

                Try
                    If m_DispositivosConectados.ListaDispositivos(indiceCombo).TipoUSBHid = TipoUSB.Speechmike3500 Then
                        SetInvokeImagePbox(picPedalImage, My.Resources.speechmikeLFH3500)
                    ElseIf m_DispositivosConectados.ListaDispositivos(indiceCombo).TipoUSBHid = TipoUSB.SpeechMikeClassic Then
                        picPedalImage.Image = My.Resources.speechmike_classic
                    ElseIf m_DispositivosConectados.ListaDispositivos(indiceCombo).TipoUSBHid = TipoUSB.NuancePowerMicII Then
                        picPedalImage.Image = My.Resources.NuancePowerMicII
                    ElseIf m_DispositivosConectados.ListaDispositivos(indiceCombo).TipoUSBHid = TipoUSB.SpeechMikePro5276 Then
                        picPedalImage.Image = My.Resources.speechmikepro5274
                    ElseIf m_DispositivosConectados.ListaDispositivos(indiceCombo).TipoUSBHid = TipoUSB.OlympusDR1200 Then
                        picPedalImage.Image = My.Resources.OlympusDR1200_200
                    ElseIf dispositivo.TipoUSBHid = TipoUSB.Keyboard Then
                        picPedalImage.Image = My.Resources.keyboardmain
                    ElseIf dispositivo.TipoUSBHid = TipoUSB.SpeechMikePro6274 Then
                        picPedalImage.Image = My.Resources.speechmikepro6274
                    ElseIf dispositivo.TipoUSBHid = TipoUSB.SpeechMikeAirLFH3000 Then
                        picPedalImage.Image = My.Resources.speechmikeLFH3000
                    ElseIf dispositivo.TipoUSBHid = TipoUSB.Generico Then
                        picPedalImage.Image = My.Resources.genericdevice
                    End If

                    ' The keyboard type shows the tlpBotones panel above the image, so the image
                    ' is shortened by the panel's height and moved below it. Other types give the
                    ' image the full grid height at the panel's position.
                    If dispositivo.TipoUSBHid = TipoUSB.Keyboard Then
                        tlpBotones.Visible = True
                        picPedalImage.Height = dgvAcciones.Height - tlpBotones.Height
                        picPedalImage.Location = New Point(picPedalImage.Location.X, tlpBotones.Location.Y + tlpBotones.Height)
                    Else
                        tlpBotones.Visible = False
                        picPedalImage.Height = dgvAcciones.Height
                        picPedalImage.Location = tlpBotones.Location
                    End If

                    ' A generic device has no picture, so the grid stretches to the right edge of
                    ' the combo. Other types return to the width stored at the start.
                    If dispositivo.TipoUSBHid = TipoUSB.Generico Then
                        dgvAcciones.Width = cmbDevices.Location.X + cmbDevices.Width - dgvAcciones.Location.X
                        picPedalImage.Visible = False
                    Else
                        dgvAcciones.Width = m_AnchuraDefectoDataGrid
                        picPedalImage.Visible = True
                    End If
                Catch ex As Exception
                    LogFile.CLogFile.addError("Cambiar imagen pedal/mando", ex.ToString())
                End Try

            Else

                ' Reached when nothing is connected or the previous selection was not a connected
                ' device. The grid then shows the JalvaRio defaults.
                dgvAcciones.Rows.Clear()
                configuracionJalvaRioDesconectado()

                If numDispositivos = 0 Then
                    cmbDevices.Items.Add(My.Resources.Form1NingúnPedal)
                End If

            End If

            ' The separator is added in every case, so the next load can tell connected entries
            ' from supported names by its index.
            cmbDevices.Items.Add(PATRON_LINEA)

            For Each nombreDispositivo As String In CDispositivosSoportados.dispositivosSoportadosString()
                If Not cmbDevices.Items.Contains(nombreDispositivo) Then
                    cmbDevices.Items.Add(nombreDispositivo)
                End If
            Next

            dgvAcciones.Refresh()
            ' The old index is reapplied to the new list, so it can now point at a different
            ' entry. If it is past the end, the setter throws, and the Catch skips the title and
            ' m_ActiveItemCombo updates below.
            cmbDevices.SelectedIndex = indiceCombo
            dgvAcciones.ClearSelection()
            m_TextoPedalActual = CStr(cmbDevices.SelectedItem)

            If numDispositivos = 1 Then
                Me.Text = My.Application.Info.AssemblyName & " by SyreRa - 1 " & My.Resources.device
            ElseIf numDispositivos > 1 Then
                Me.Text = My.Application.Info.AssemblyName & " by SyreRa - " & numDispositivos & " " & My.Resources.devices
            Else
                Me.Text = My.Application.Info.AssemblyName & " by SyreRa - " & My.Resources.noDeviceConnected
            End If

            m_ActiveItemCombo = cmbDevices.SelectedIndex

        Catch ex As Exception
            LogFile.CLogFile.addError(ex.ToString())
        Finally
            ' Put in Finally so the hooked keys are rebuilt from m_ListaConfiguracion even when
            ' the load fails partway.
            actualizarTeclasFuncion()
        End Try
    End Sub

    ''' <summary>
    ''' Shows the JalvaRio's default key table, greyed, with hand cursors. These configurations are
    ''' built only for display and stored nowhere.
    ''' </summary>
    Public Sub configuracionJalvaRioDesconectado()

        Try

            picPedalImage.Image = My.Resources.jalvario3in1
            picPedalImage.Cursor = Cursors.Hand

            Dim dispJalvaRio As New CDispositivoJalvaRio
            Dim conf As ConfiguracionTeclas.ConfiguracionTecla
            Dim textoTecla As String

            ' Keys 0 to 5 get fixed defaults: start and end transcription, back/forward
            ' correction, two hot-key functions, and Enter/Escape. Any further key keeps a bare
            ' Personalizado setting.
            For conta As Integer = 0 To dispJalvaRio.NumeroTeclas - 1

                textoTecla = conta

                If Not dispJalvaRio.NombreTeclas Is Nothing Then
                    If dispJalvaRio.NombreTeclas.Length > conta Then textoTecla = dispJalvaRio.NombreTeclas(conta)
                End If

                conf = New ConfiguracionTeclas.ConfiguracionTecla(ConfiguracionTeclas.Modo.Personalizado, 0)

                Select Case conta
                    Case 0
                        conf.ConfTeclaPersonalizada.TipoIndividual = ConfiguracionTeclas.Modo.Comandos
                        conf.ConfTeclaPersonalizada.ConfTeclaComandos = New ConfiguracionTeclas.ConfiguracionComandos(ConfiguracionTeclas.ComandoDragon.IniciarTranscripción)
                    Case 1

                        conf.ConfTeclaPersonalizada.TipoIndividual = ConfiguracionTeclas.Modo.Comandos
                        conf.ConfTeclaPersonalizada.ConfTeclaComandos = New ConfiguracionTeclas.ConfiguracionComandos(ConfiguracionTeclas.ComandoDragon.FinalizarTranscripción)
                    Case 2

                        conf.ConfTeclaPersonalizada.TipoIndividual = ConfiguracionTeclas.Modo.Avanzado
                        Dim confRaton1 = New ConfiguracionTeclas.ConfiguracionTecla(New ConfiguracionTeclas.ConfiguracionComandos(ConfiguracionTeclas.ComandoDragon.RetrocederCorreccion))
                        Dim confRaton2 = New ConfiguracionTeclas.ConfiguracionTecla(New ConfiguracionTeclas.ConfiguracionComandos(ConfiguracionTeclas.ComandoDragon.AvanzarCorreccion))
                        conf.ConfTeclaPersonalizada.ConfAvanzada = New ConfiguracionTeclas.ConfiguracionAvanzada(confRaton1, confRaton2)
                    Case 3

                        conf.ConfTeclaPersonalizada.TipoIndividual = ConfiguracionTeclas.Modo.DragonHotKey
                        conf.ConfTeclaPersonalizada.ConfDragonHotKey = New ConfiguracionTeclas.ConfiguracionDragonHotKey(ConfiguracionTeclas.ModoFuncionesDragonHotKeys.ImponerComandos)
                    Case 4
                        conf.ConfTeclaPersonalizada.TipoIndividual = ConfiguracionTeclas.Modo.DragonHotKey
                        conf.ConfTeclaPersonalizada.ConfDragonHotKey = New ConfiguracionTeclas.ConfiguracionDragonHotKey(ConfiguracionTeclas.ModoFuncionesDragonHotKeys.MicOnOff)
                    Case 5

                        conf.ConfTeclaPersonalizada.TipoIndividual = ConfiguracionTeclas.Modo.Avanzado
                        Dim tecla1 = New ConfiguracionTeclas.ConfiguracionTecla(New ConfiguracionTeclas.ConfiguracionComandos(ConfiguracionTeclas.ComandoDragon.Intro))
                        Dim tecla2 = New ConfiguracionTeclas.ConfiguracionTecla(New ConfiguracionTeclas.ConfiguracionComandos(ConfiguracionTeclas.ComandoDragon.Escape))
                        conf.ConfTeclaPersonalizada.ConfAvanzada = New ConfiguracionTeclas.ConfiguracionAvanzada(tecla1, tecla2)

                End Select

                dgvAcciones.Rows.Add(textoTecla & "", conf.ToString())
                dgvAcciones.Rows(conta).DefaultCellStyle.ForeColor = Color.Gray

            Next

            dgvAcciones.Refresh()

            tlpBotones.Visible = False

            picPedalImage.Height = dgvAcciones.Height
            picPedalImage.Location = tlpBotones.Location
            ' Undoes any widening left over from a generic device.
            dgvAcciones.Width = m_AnchuraDefectoDataGrid

            picPedalImage.Visible = True

            ' The hand cursors set here stay on until CargarBarraPedal puts them back to Default.
            dgvAcciones.Cursor = Cursors.Hand

        Catch ex As Exception
            LogFile.CLogFile.addError(ex.ToString())
        End Try

    End Sub


#End Region


    ''' <summary>
    ''' Funcion que establece los slots del formulario frmElegirTeclas
    ''' </summary>
    ''' <param name="pedal">Pedal a establecer</param>
    Private Sub elegirTeclaPedal(ByVal pedal As ConfiguracionTeclas.Pedales)

        Try

            ' The editor takes the pedal's list index (0, 1, 2); Pedales values are the bits 1, 2, 4.
            Dim frm = New frmElegirTeclas(CType(CDispositivoHID.BitMasAlto(pedal), ConfiguracionTeclas.Pedales), m_ListaConfiguracion, My.Settings.ModoFuncionamiento, gkh, m_CultureDragon, My.Settings.NumeroPalabras)

            ' The menu text's mnemonic ampersand is removed so it does not appear in the window
            ' title.
            frm.Text = Me.ConfiguraciónTeclasToolStripMenuItem.Text.Replace("&", "")

            If frm.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
                ' The list edited is the keyboard device's, so it goes back under that device, where
                ' its keys take it from, and is saved with the others.
                m_Configuraciones(m_teclasFuncion.FormatString) = frm.ListaConfiguracion
                My.Settings.NumeroPalabras = frm.NumeroPalabras
                guardarConfiguraciones()

                ' This must come before actualizarTeclasFuncion, which rebuilds the hooked keys
                ' from m_ListaConfiguracion; otherwise the hook would keep the old keys.
                m_ListaConfiguracion = frm.ListaConfiguracion

                actualizarTeclasFuncion()
                ActualizarTextosPedales()
                ' The user display is refreshed last so the menus and tooltip match the saved
                ' settings.
                ActualizarTextoUsuario(True)

            End If
        Catch ex As Exception
            LogFile.CLogFile.addError(ex)
        End Try

    End Sub

    ''' <summary>
    ''' Replaces the hook's key list with every assigned key in m_ListaConfiguracion and skips
    ''' Keys.None. When the list is Nothing the hook is left unchanged. A key assigned to two
    ''' entries is added twice.
    ''' </summary>
    Private Sub actualizarTeclasFuncion()

        Try
            If (m_ListaConfiguracion IsNot Nothing) Then
                ' QuitarTodos accepts every element, so this empties HookedKeys in place before
                ' the keys are added again.
                gkh.HookedKeys.RemoveAll(AddressOf QuitarTodos)
                For Each item In m_ListaConfiguracion
                    If item.TeclaAsociada <> Keys.None Then
                        gkh.HookedKeys.Add(item.TeclaAsociada)
                    End If
                Next
            End If
        Catch ex As Exception
            LogFile.CLogFile.addError(ex)
        End Try

    End Sub

    ''' <summary>
    ''' Predicate for RemoveAll that matches every element.
    ''' </summary>
    Private Shared Function QuitarTodos(ByVal elemento As Keys) As Boolean
        Return True
    End Function


    ''' <summary>
    ''' Finds which key of a connected keyboard-type device is assigned to the pressed key, then
    ''' hands the work to a new thread so the hook callback returns quickly. Other device types are
    ''' not searched here.
    ''' </summary>
    Private Sub gkh_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles gkh.KeyDown

        Try
            Dim kb As InterceptKeys.globalKeyboardHook = CType(sender, InterceptKeys.globalKeyboardHook)

            'Localizar tecla->comando
            Dim indice As Integer
            Dim dispcoincidente As CDispositivoHID
            Dim encontrada As Boolean = False
            Try
                For Each dispositivo As CDispositivoHID In m_DispositivosConectados.ListaDispositivos

                    dispcoincidente = dispositivo

                    Dim listaTeclas As New List(Of ConfiguracionTeclas.ConfiguracionTecla)

                    ' Lookups read entries 0 to NumeroTeclas - 1, so a stored list shorter than
                    ' that throws and is logged by the catch below, which ends the search.
                    If m_Configuraciones(dispositivo.FormatString) IsNot Nothing Then
                        If dispositivo.TipoUSBHid = TipoUSB.Keyboard Then

                            For conta As Integer = 0 To dispositivo.NumeroTeclas - 1
                                Dim config As ConfiguracionTeclas.ConfiguracionTecla = m_Configuraciones(dispositivo.FormatString)(conta)
                                ' KeyData includes modifier flags, so a setting for F1 does not
                                ' match Ctrl+F1.
                                If config.TeclaAsociada = e.KeyData Then
                                    indice = conta
                                    encontrada = True
                                    Exit For
                                End If
                            Next

                        End If
                    End If

                Next
            Catch ex As Exception
                LogFile.CLogFile.addError("GKH key down", ex.ToString)
            End Try

            'Si encontrada
            If encontrada Then

                ' The key's index becomes a single bit in the same layout as Pedales: index 0
                ' gives 1 and index 2 gives 4. It is set before the thread is started.
                señal = Math.Pow(2, indice)

                Dim hilo As New Thread(AddressOf HiloLanzarEventosDesdeTecla)
                ' The thread gets the interface language chosen in settings, so resource lookups
                ' made on it match the form's language instead of the system default.
                Dim culturaInterfaz As New CultureInfo(My.Settings.LenguaInterfaz)
                hilo.CurrentCulture = culturaInterfaz
                hilo.CurrentUICulture = culturaInterfaz
                hilo.Start()

            End If
        Catch ex As Exception
            LogFile.CLogFile.addError(ex)
        End Try

    End Sub

End Class
