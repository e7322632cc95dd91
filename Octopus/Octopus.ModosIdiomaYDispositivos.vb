' Covers the main form's modes, language and devices. It saves the operating mode and keeps the
' related menus checked, runs the interactive update, and switches the interface culture and
' reapplies localized texts. It also title-cases text, reacts to tray balloons and to the profile
' menu items of the dragon engine, finds USB devices, draws and filters the device combo, and
' opens rows of the action grid. guardarIdioma saves a new language and sets the culture on the UI
' and device threads; the change reaches the menus once recargar runs, because aplicarRecursos
' reads resources in that culture. State is shared through My.Settings, m_DispositivosConectados,
' m_ActiveItemCombo and the PATRON_LINEA separator entry, and all methods but one catch every
' exception and pass it to addError, so failures are logged rather than raised.
Imports System.Threading
Imports System.Runtime.InteropServices
Imports Microsoft.VisualBasic.PowerPacks
Imports System.Text.RegularExpressions.Regex
Imports System.Text.RegularExpressions
Imports Microsoft.Win32
Imports System.Drawing.Drawing2D
Imports System.Globalization
Imports System.ComponentModel
Imports LogFile.CLogFile
Imports ControlPedales

Partial Public Class Octopus
    Inherits System.Windows.Forms.Form

#Region "Cambio modos de funcionamiento"
    ''' <summary>
    ''' The current mode is copied to modoAnterior before the setting is overwritten, so the
    ''' previous mode stays available after the switch, and the save makes the choice survive a
    ''' restart. The enum reaches actualizarCheckedMenu as an Integer, so each Modo value must equal
    ''' the position of its item in listaModosMenu.
    ''' </summary>
    Private Sub cambiarModoFuncionamiento(ByVal modo As ConfiguracionTeclas.Modo)
        Try
            'Recuperar el modo anterior
            modoAnterior = My.Settings.ModoFuncionamiento

            'Guardar el cambio en memoria
            My.Settings.ModoFuncionamiento = modo
            My.Settings.Save()

            'marcar en el menú el nuevo modo
            actualizarCheckedMenu(modo, listaModosMenu)

            'cambiar el texto de los pedales
            ActualizarTextosPedales()


        Catch ex As Exception
            addError("cambiarModoFuncionamiento", ex.ToString)
        End Try
    End Sub
#End Region

#Region "Actualizar menus"
    ''' <summary>
    ''' Clears every item, then checks only the one keyed by indexChecked. A key missing from the
    ''' dictionary throws KeyNotFoundException, which is logged, leaving all items unchecked.
    ''' </summary>
    Private Sub actualizarCheckedMenuVista(ByVal indexChecked As ConfiguracionTeclas.ModoVista, ByVal listaMenus As Dictionary(Of ConfiguracionTeclas.ModoVista, ToolStripMenuItem))
        Try
            'Desbloquear todos los items
            For Each t As ToolStripMenuItem In listaMenus.Values
                t.Checked = False
            Next

            'Bloquear el item indicado
            listaMenus.Item(indexChecked).Checked = True

        Catch ex As Exception
            addError(ex)
        End Try
    End Sub
    ''' <summary>
    ''' The same single-check rule for a list addressed by position; an index outside the list
    ''' throws, is logged, and leaves every item unchecked.
    ''' </summary>
    Private Sub actualizarCheckedMenu(ByVal indexChecked As Integer, ByVal listaMenus As List(Of ToolStripMenuItem))
        Try
            'Desbloquear todos los items
            For Each t As ToolStripMenuItem In listaMenus
                t.Checked = False
            Next

            'Bloquear el item indicado
            listaMenus.Item(indexChecked).Checked = True

        Catch ex As Exception
            addError(ex)
        End Try
    End Sub
#End Region

#Region "Descargar actualizaciones"
    ''' <summary>
    ''' Runs when updSil raises lanzarActualizacion. An Exit Sub inside the Try still runs the
    ''' Finally block, so cancelling the permission box or lacking a connection still restores
    ''' visibility, TopMost and the cursor.
    ''' </summary>
    Private Sub actualizarAplicacion() Handles updSil.lanzarActualizacion
        ' Captured before anything is hidden, so the Finally block restores the visibility the
        ' form had on entry, whether or not it was shown.
        Dim estabaVisible As Boolean = Me.Visible

        Try

            'Comprobar permisos
            Me.Cursor = Cursors.WaitCursor
            Dim resultado As DialogResult
            ' ServiceNotification lets the box appear even though the form may be hidden; only OK
            ' lets the update go on.
            resultado = MessageBox.Show(My.Resources.textoPermisosActualizaciones, My.Resources.tituloPermisosActualizaciones, MessageBoxButtons.OKCancel, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1, MessageBoxOptions.ServiceNotification)
            If resultado <> System.Windows.Forms.DialogResult.OK Then
                Exit Sub
            End If

            'comprobar conexion
            If Not GlobalesQuickTypist.HayConexion() Then
                ' The title is the update menu text minus its last three characters, e.g.
                ' "Actualizaciones..." becomes "Actualizaciones"; a text shorter than three
                ' characters would throw and be logged.
                MessageBox.Show(My.Resources.ErrorHTTP, ActualizacionesToolStripMenuItem.Text.Substring(0, ActualizacionesToolStripMenuItem.Text.Length - 3), MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1, MessageBoxOptions.ServiceNotification)
                Exit Sub
            End If

            Dim flag As Boolean = True
            Me.Cursor = Cursors.Default

            If Not flag Then
                MessageBox.Show(My.Resources.claveActualizacionIncorrecta, My.Resources.Actualizaciones, MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1, MessageBoxOptions.DefaultDesktopOnly)
                Exit Sub
            End If

            'Ocultar
            Me.Visible = False
            'Necesario para que se oculte completamente. SI SE QUITA PETA TODO
            Thread.Sleep(200)

            ' Only the value 0 turns on proxy auto-detection; any other value leaves the
            ' controller's proxy setting as it already is.
            Dim proxyOption As Integer = My.Settings.ProxyOption

            If proxyOption = 0 Then
                updateController1.AutoDetectProxy = True
            End If

            ' Saved so the form can be put back after the interactive update, while it sits
            ' centred during it.
            Dim posicionAnterior As New Point(Location.X, Location.Y) 'Para que no pare el programa
            ' The / operator yields a Double that is rounded into Left; e.g. a 1920-pixel working
            ' area and a 600-pixel form give (1920 - 600) / 2 = 660. Top is derived the same way
            ' from the heights.
            Left = (Screen.PrimaryScreen.WorkingArea.Width - Me.Width) / 2
            Top = (Screen.PrimaryScreen.WorkingArea.Height - Me.Height) / 2
            TopMost = True 'Si no me quedo sin ventana para mostrar el mensaje XD y se queda tildado
            ' The controller gets this form as owner; after it returns, today's date is stored as
            ' the last update, written in the current culture's date format.
            updateController1.UpdateInteractive(Me)
            My.Settings.UltimaActualizacion = Date.Today.Date.ToString()

            Location = posicionAnterior


            Cursor = Cursors.Default

        Catch ex As Exception
            addError(ex)
        Finally
            Me.Visible = estabaVisible
            ' TopMost goes back to the SiempreArriba preference, not to the value it had on entry.
            TopMost = My.Settings.SiempreArriba
            Cursor = Cursors.Default
        End Try
    End Sub
#End Region

#Region "LENGUAJE"

    ''' <summary>
    ''' Checks the menu item for the chosen culture and saves it. Only when the culture differs from
    ''' the stored one does it apply it to the UI thread and to each connected device's thread.
    ''' Returns True for a real change and False when nothing changed; after a logged exception the
    ''' function falls through to the Boolean default, False.
    ''' </summary>
    Public Function guardarIdioma(ByVal lenguaNueva As String) As Boolean
        Try
            EnglishToolStripMenuItem.Checked = False
            FrenchToolStripMenuItem.Checked = False
            SpanishToolStripMenuItem.Checked = False
            NederlandsToolStripMenuItem.Checked = False

            ' Only these four culture names check an item; any other name leaves all four
            ' unchecked but is still saved below.
            Select Case lenguaNueva
                Case "en-US"
                    EnglishToolStripMenuItem.Checked = True
                Case "fr-BE"
                    FrenchToolStripMenuItem.Checked = True
                Case "es-ES"
                    SpanishToolStripMenuItem.Checked = True
                Case "nl-NL"
                    NederlandsToolStripMenuItem.Checked = True
            End Select

            ' The old value is read before the save so the comparison below can see the change.
            Dim idiomaAntiguo As String = My.Settings.LenguaInterfaz
            My.Settings.LenguaInterfaz = lenguaNueva
            My.Settings.Save()

            If idiomaAntiguo <> My.Settings.LenguaInterfaz Then

                ' A name CultureInfo does not recognise throws here, after the setting has already
                ' been saved; the error is logged and False is returned.
                Dim newCulture As New CultureInfo(My.Settings.LenguaInterfaz)
                System.Threading.Thread.CurrentThread.CurrentCulture = newCulture
                System.Threading.Thread.CurrentThread.CurrentUICulture = newCulture

                ' Device threads get the culture too, so the text they produce follows the new
                ' language. m_DispositivosConectados must already have been filled by
                ' inicializarDispositivosUSB.
                For Each t As CDispositivoHID In m_DispositivosConectados.ListaDispositivos
                    ' The keyboard device reads no reports, so it has no thread.
                    If t.HiloEjecucion IsNot Nothing Then
                        t.HiloEjecucion.CurrentCulture = newCulture
                        t.HiloEjecucion.CurrentUICulture = newCulture
                    End If
                Next

                Return True
            Else
                Return False
            End If
        Catch ex As Exception
            addError(ex)
        End Try
    End Function

#End Region

#Region "Recargar"

    ''' <summary>
    ''' aplicarRecursos reads resources for the current UI culture, so calling this after
    ''' guardarIdioma has returned True redraws the menus in the new language. The pedal bar is
    ''' centred only after its contents have been reloaded.
    ''' </summary>
    Public Sub recargar()
        Try
            'Poner los iconos de los pedales que hayan, la barra de pedales, el nombre de usuario de dragon y los menus
            aplicarRecursos()

            CentrarBarraPedal()
        Catch ex As Exception
            addError(ex)
        End Try
    End Sub

#End Region

#Region "Mayuscula inicial y codigo barra espaciadora para las variables nombradas"

    ''' <summary>
    ''' Title-cases text word by word. Words from the regex list below keep their casing; other
    ''' words get an upper-case first letter and a lower-case rest; after a leading quote, bracket
    ''' or similar sign the second character is upper-cased instead. Example: "hola (MUNDO) de ti"
    ''' gives "Hola (Mundo) de Ti". Runs of inner spaces shrink to one, because empty pieces from
    ''' Split are skipped. An empty string throws on Substring, is logged, and Nothing is returned.
    ''' </summary>
    Public Function ConvertirMayusculaInicial(ByVal TextoCapitalizar As String) As String

        Try
            Dim TextoConvertido As String = ""
            Dim palabras() As String
            Dim palabra As String
            Dim palabrafinal As String = ""
            Dim espacioFinal As String = ""
            Dim caracteresEspeciales As Char() = {""""c, "("c, "¿"c, "¡"c, "#"c, "$"c, "&"c, "."c, ","c, " "c, ":"c, ";"c}
            Dim indicePuntuacion, inicioBusqueda, i As Integer

            ' One leading and one trailing space are kept; several at either end collapse to one,
            ' e.g. "  a" gives " A".
            If TextoCapitalizar.Substring(0, 1) = " " Then
                'Si existe espacio al principio del texto lo mantenemos al principio del texto convertido
                TextoConvertido = " "
            End If
            If (TextoCapitalizar.Substring(TextoCapitalizar.Length - 1, 1)).Equals(" ") Then
                'Miramos si tiene espacio al final
                espacioFinal = " "
            End If
            palabras = TextoCapitalizar.Split(New Char() {" "c})
            For Each palabra In palabras
                If palabra = "" Then
                    'Si existen espacios entre medias a dejar
                Else
                    ' Only the first character of the word is tested, because inicioBusqueda stays
                    ' 0. A word made of a single such character, like "(", is kept as it is.
                    indicePuntuacion = palabra.Substring(0, 1).IndexOfAny(caracteresEspeciales, inicioBusqueda)
                    palabrafinal = palabra(0)
                    ' The whole word is matched, ignoring case, so "De" or "DE" also match and
                    ' keep their casing; a word carrying punctuation, such as "de,", does not
                    ' match and is capitalised.
                    If System.Text.RegularExpressions.Regex.IsMatch(palabra, "^(a|ante|bajo|cabe|con|contra|de|desde|durante|en|entre|hacia|hasta|para|por|según|sin|so|sobre|tras|con|que|y|e|o|u|sino|pero|ni|mas|mientras|después|como|un|una|unos|unas|el|la|lo|las|les|los)$", RegexOptions.IgnoreCase) Then
                        'Si es una preposición o un artículo no cambiamos su escritura
                        TextoConvertido += palabrafinal + palabra.Substring(1) + " "
                    ElseIf indicePuntuacion <> -1 AndAlso palabra.Length > 1 Then
                        'Si va entrecomillada o va entre paréntesis poner mayuscula a lo que existe después de estos caracteres
                        palabrafinal = palabra(0) + (palabra.Substring(1, 1)).ToUpper()
                        ' Example: "¿QUÉ" becomes "¿Qué"; a two-character word such as "(a" gives
                        ' "(A" with an empty rest.
                        TextoConvertido += palabrafinal + palabra.Substring(2).ToLower() + " "
                    Else
                        'Poner en mayuscula la primera letra
                        palabrafinal = palabrafinal.ToUpper()
                        ' Plain case: "mUNDO" becomes "Mundo"; a one-character word gives just its
                        ' upper-case form, since Substring(1) is empty.
                        TextoConvertido += palabrafinal + palabra.Substring(1).ToLower() + " "
                    End If
                End If
            Next

            'quitamos el último espacio que da el texto convertido XD
            i = TextoConvertido.Length
            ' Every kept word added a trailing space, so dropping the last character removes it
            ' before any original trailing space is put back. For the input " ", TextoConvertido
            ' is " ", the cut leaves "" and the result is again " ".
            Return TextoConvertido.Substring(0, (i - 1)) + espacioFinal

        Catch ex As Exception
            addError(ex)
            Return Nothing
        End Try

    End Function

#End Region

#Region "TOMAR SETTINGS"

    ''' <summary>
    ''' Keeps the window frame and the MenuMostrarBarra check in step with the MostrarBarraTítulo
    ''' setting: a sizable frame with a title bar, or no border at all.
    ''' </summary>
    Private Sub CargarSettingMostrarBarraTitulo()
        Try
            If My.Settings.MostrarBarraTítulo Then
                Me.FormBorderStyle = Windows.Forms.FormBorderStyle.Sizable
                MenuMostrarBarra.Checked = True
            Else
                Me.FormBorderStyle = Windows.Forms.FormBorderStyle.None
                MenuMostrarBarra.Checked = False
            End If
        Catch ex As Exception
            addError(ex)
        End Try

    End Sub

#End Region

#Region "APLICAR RECURSOS"

    ''' <summary>
    ''' Reapplies each listed control's localized resources from the Octopus resource set in the
    ''' thread's current UI culture. Each string must match the key prefix used for that control in
    ''' the form's resources, or nothing is applied to it.
    ''' </summary>
    Private Sub aplicarRecursos()
        Try

            Dim resources As New System.ComponentModel.ComponentResourceManager(GetType(Octopus))

            'del menucontextual
            resources.ApplyResources(MenuModos, "MenuModos")
            resources.ApplyResources(MenuVista, "MenuVista")
            resources.ApplyResources(tslCentrarBarra, "tslCentrarBarra")
            resources.ApplyResources(tslIzquierdo, "tslIzquierdo")
            resources.ApplyResources(tslEspacio1, "tslEspacio1")
            resources.ApplyResources(tslCentral, "tslCentral")
            resources.ApplyResources(tslEspacio2, "tslEspacio2")
            resources.ApplyResources(tslDerecho, "tslDerecho")
            resources.ApplyResources(MenuOpciones, "MenuOpciones")
            resources.ApplyResources(MenuVistaSiempreArriba, "MenuVistaSiempreArriba")
            resources.ApplyResources(MenuMostrarBarra, "MenuMostrarBarra")
            resources.ApplyResources(SóloIconoToolStripMenuItem, "SóloIconoToolStripMenuItem")
            resources.ApplyResources(SíguemeToolStripMenuItem, "SíguemeToolStripMenuItem")
            resources.ApplyResources(ModoFlotanteToolStripMenuItem, "ModoFlotanteToolStripMenuItem")
            resources.ApplyResources(AcoplarAlBordeSuperiorToolStripMenuItem, "AcoplarAlBordeSuperiorToolStripMenuItem")
            resources.ApplyResources(AcoplarAlBordeInferiorToolStripMenuItem, "AcoplarAlBordeInferiorToolStripMenuItem")
            resources.ApplyResources(MenuModosTranscripción, "MenuModosTranscripción")
            resources.ApplyResources(MenuModosManual, "MenuModosManual")
            resources.ApplyResources(MenuModosTeclado, "MenuModosTeclado")
            resources.ApplyResources(MenuModosTeclasRápidasDragon, "MenuModosTeclasRápidasDragon")
            resources.ApplyResources(MenuModosComandosDragon, "MenuModosComandosDragon")
            resources.ApplyResources(MenuModosPersonalizado, "MenuModosPersonalizado")
            resources.ApplyResources(ConfiguraciónTeclasToolStripMenuItem, "ConfiguraciónTeclasToolStripMenuItem")
            resources.ApplyResources(PedalIzToolStripMenuItem, "PedalIzToolStripMenuItem")
            resources.ApplyResources(PedalCentralToolStripMenuItem, "PedalCentralToolStripMenuItem")
            resources.ApplyResources(PedalDerechoToolStripMenuItem, "PedalDerechoToolStripMenuItem")
            resources.ApplyResources(ToolStripMenuItem2, "ToolStripMenuItem2")
            resources.ApplyResources(ConfigProxyToolStripMenuItem, "ConfigProxyToolStripMenuItem")
            resources.ApplyResources(MenuAyuda, "MenuAyuda")
            resources.ApplyResources(ActualizacionesToolStripMenuItem, "ActualizacionesToolStripMenuItem")
            resources.ApplyResources(InstructionsToolStripMenuItem, "InstructionsToolStripMenuItem")
            resources.ApplyResources(ActivateLicenseByInternetToolStripMenuItem, "ActivateLicenseByInternetToolStripMenuItem")
            resources.ApplyResources(ToolStripMenuItem1, "ToolStripMenuItem1")
            resources.ApplyResources(AcercaDeToolStripMenuItem, "AcercaDeToolStripMenuItem")
            resources.ApplyResources(NotifyIcon, "NotifyIcon")
            resources.ApplyResources(MenuIcono, "MenuIcono")
            resources.ApplyResources(LanguageToolStripMenuItem, "LanguageToolStripMenuItem")
            resources.ApplyResources(EnglishToolStripMenuItem, "EnglishToolStripMenuItem")
            resources.ApplyResources(FrenchToolStripMenuItem, "FrenchToolStripMenuItem")
            resources.ApplyResources(SpanishToolStripMenuItem, "SpanishToolStripMenuItem")
            resources.ApplyResources(NederlandsToolStripMenuItem, "NederlandsToolStripMenuItem")

            resources.ApplyResources(MenuIconoModos, "MenuIconoModos")
            resources.ApplyResources(MenuIconoTranscripcion, "MenuIconoTranscripcion")
            resources.ApplyResources(MenuIconoVista, "MenuIconoVista")
            resources.ApplyResources(MenuIconoOpciones, "MenuIconoOpciones")
            resources.ApplyResources(MenuIconoAyuda, "MenuIconoAyuda")
            resources.ApplyResources(MenuIconoSalir, "MenuIconoSalir")

            resources.ApplyResources(tslUsuario, "tslUsuario")

            'Menú barra
            resources.ApplyResources(MenuOptionsCustomize, "MenuOptionsCustomize")

            resources.ApplyResources(MenuTranscripcion, "MenuTranscripcion")
            resources.ApplyResources(MenuTranscripcionIndividual, "MenuTranscripcionIndividual")
            resources.ApplyResources(MenuTranscripcionMultiple, "MenuTranscripcionMultiple")
            resources.ApplyResources(MenuTranscripcionDrapDrop, "MenuTranscripcionDrapDrop")

            'TRADUCCIONES MENÚ NUEVO

            resources.ApplyResources(MenuStrip1, "MenuStrip1")
            resources.ApplyResources(MenuPerfil, "MenuPerfil")
            resources.ApplyResources(MenuPerfilNuevo, "MenuPerfilNuevo")
            resources.ApplyResources(MenuPerfilAbrir, "MenuPerfilAbrir")
            resources.ApplyResources(MenuPerfilReciente, "MenuPerfilReciente")
            resources.ApplyResources(MenuPerfilCerrar, "MenuPerfilCerrar")
            resources.ApplyResources(MenuPefilSalir, "MenuPefilSalir")

            ' These calls run after the resource pass, so whatever they set on the controls
            ' overrides what ApplyResources has just written.
            ActualizarTextosPedales()
            ActualizarTextoUsuario(True)
            CargarBarraPedal()

        Catch ex As Exception
            addError(ex)
        End Try

    End Sub

#End Region

#Region "Todo lo referente al ICONO DE LA BARRA DEL SISTEMA (Tray)"

    ''' <summary>
    ''' The balloon title tells the two kinds of balloon apart. One titled with tituloTrayIcon does
    ''' nothing on click; any other opens the path in rutaUltimaTranscripcionDoc through the shell,
    ''' and a failing start is logged.
    ''' </summary>
    Private Sub NotifyIcon_BalloonTipClicked(ByVal sender As Object, ByVal e As EventArgs) Handles NotifyIcon.BalloonTipClicked

        Try
            If NotifyIcon.BalloonTipTitle <> My.Resources.tituloTrayIcon Then
                System.Diagnostics.Process.Start(My.Settings.rutaUltimaTranscripcionDoc)
            End If

        Catch ex As Exception
            addError(ex)
        End Try

    End Sub

#End Region

#Region "DRAGON"

    ''' <summary>
    ''' Shows the engine's users dialog with this form's window handle as owner; failures are logged
    ''' under a fixed label.
    ''' </summary>
    Public Sub openDragonUsersWindows()
        Try
            dragon.Engine.DlgShow(DNSTools.DgnDialogConstants.DgnDialog_Users, Me.Handle.ToInt32)
        Catch ex As Exception
            addError("Exception in form1.openDragonUsersWindows", ex)
        End Try
    End Sub

    Private Sub MenuPerfilAbrir_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuPerfilAbrir.Click
        Try
            openDragonUsersWindows()
        Catch ex As Exception
            addError(ex)
        End Try
    End Sub

    ''' <summary>
    ''' The inner Try keeps a failure in cargandoUsuario from stopping the close: it only resets the
    ''' cursor, and dragon.cerrarUsuario still runs.
    ''' </summary>
    Private Sub MenuPerfilCerrar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuPerfilCerrar.Click
        Try


            Try
                ' Both operands of And are evaluated; the wait text is shown only when a user name
                ' is held and the engine exists.
                If (m_UsuarioDragon <> String.Empty And (Not dragon.Engine Is Nothing)) Then
                    cargandoUsuario(False)
                End If
            Catch
                Me.Cursor = Cursors.Default
            End Try

            dragon.cerrarUsuario()
        Catch ex As Exception
            addError(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Opens the add-user dialog, with the same owner handle as the users dialog.
    ''' </summary>
    Private Sub MenuPerfilNuevo_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuPerfilNuevo.Click
        Try
            dragon.Engine.DlgShow(DNSTools.DgnDialogConstants.DgnDialog_AddUser, Me.Handle.ToInt32)
        Catch ex As Exception
            addError(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Enables or disables the three profile actions together, so they always share one state.
    ''' </summary>
    Private Sub dragonInstalado(ByVal b As Boolean)
        Try
            MenuPerfilLaunch.Enabled = b
            MenuPerfilAbrir.Enabled = b
            MenuPerfilNuevo.Enabled = b
        Catch ex As Exception
            addError(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Handles dragon.CerradoCuadroUsuarioExito and is also called directly. True shows the
    ''' loading-profile text and False the please-wait text; nothing changes unless
    ''' m_HayDragonEjecutado is True. The wait cursor set here is reset in this method only when an
    ''' exception occurs.
    ''' </summary>
    Public Sub cargandoUsuario(ByVal cargando As Boolean) Handles dragon.CerradoCuadroUsuarioExito
        Try
            If m_HayDragonEjecutado = True Then
                Me.Cursor = Cursors.WaitCursor
                If cargando = True Then
                    SetInvokeText(tslNombreUsuario, My.Resources.cargandoPefil)
                Else
                    SetInvokeText(tslNombreUsuario, My.Resources.porFavorEspere)
                End If

                tslNombreUsuario.ForeColor = Color.Blue
                SetInvokeText(tslFuenteDictado, String.Empty)
                SetInvokeText(tslVocabulario, String.Empty)

                ' With the source and vocabulary labels emptied, both separators are hidden so
                ' only the status text shows on the strip.
                tslSeparador1.Visible = False
                tslSeparador2.Visible = False
            End If

        Catch ex As Exception
            addError(ex)
            Me.Cursor = Cursors.Default
        End Try
    End Sub

#End Region

    ''' <summary>
    ''' Shows the completion arguments in a message box when the controller's download finishes;
    ''' unlike the other handlers it has no Try.
    ''' </summary>
    Private Sub updateController1_DownloadUpdateCompleted(ByVal sender As Object, ByVal e As AsyncCompletedEventArgs) Handles updateController1.DownloadUpdateCompleted
        MsgBox(e.ToString)
    End Sub


#Region "TODO LO REFERENTE A LOS DISPOSITIVOS USB"
    ''' <summary>
    ''' Order matters: notifications are registered first, then the catalogue of supported devices
    ''' is filled, and only then is m_DispositivosConectados built from it and searched, with the
    ''' interface language passed along. If a step throws, the error is logged and
    ''' m_DispositivosConectados may be left unset.
    ''' </summary>
    Private Sub inicializarDispositivosUSB()
        Try
            'Registrar al sistema para que me envíe notificiaciones cuando enchufan cualquier USB
            m_RegisterUSBDevice.RegisterUSBNotificacion()

            Dim dispositivosSoportaos As New CDispositivosSoportados
            dispositivosSoportaos.AnnadirTodosDispositivos()

            'Fijar cuales hay conectados
            m_DispositivosConectados = New CDispositivosConectados(dispositivosSoportaos)
            m_DispositivosConectados.EncontrarDispositivo(My.Settings.LenguaInterfaz)

        Catch ex As Exception
            addError(ex)
        End Try

    End Sub

    ''' <summary>
    ''' Owner-draws each entry by its position relative to the PATRON_LINEA separator. The active
    ''' item (m_ActiveItemCombo) is drawn in bold, entries above the separator in black, the
    ''' separator in red, the CDispositivoJalvaRio entry in blue and the rest in gray. An index of
    ''' -1 draws nothing. If the separator is absent, IndexOf gives -1, so every entry other than
    ''' the active or blue one is drawn gray.
    ''' </summary>
    Private Sub cmbDevices_DrawItem(ByVal sender As Object, ByVal e As System.Windows.Forms.DrawItemEventArgs) Handles cmbDevices.DrawItem
        Try
            'Draws the item, with appropriate colors, Bold depending on the active item
            'All draws take place in e (DrawItemEventArgs class)

            'Send e Graphics to variable g
            Dim g As Graphics = e.Graphics
            'Send e Bounds to variable Rect
            Dim Rect As Rectangle = e.Bounds
            'Send cmbDevices Font to variable FonteAct 
            Dim FonteAct As Font = cmbDevices.Font

            If (e.Index >= 0) Then
                'Put the right item index in item for drawing
                Dim item As String = cmbDevices.Items(e.Index)

                'StringFormat just shifts the text position
                Dim NameFormat As New StringFormat
                NameFormat.Alignment = StringAlignment.Near
                'If current item is active, draws it in bold
                If (e.Index = m_ActiveItemCombo) Then
                    ' The bold font is built from the combo's font and disposed after each draw.
                    Using fuenteNegrita As New Font(FonteAct, FontStyle.Bold)
                        e.Graphics.DrawString(item, fuenteNegrita, Brushes.Black, Rect, NameFormat)
                    End Using
                    e.DrawFocusRectangle()
                ElseIf (e.Index < cmbDevices.Items.IndexOf(PATRON_LINEA)) Then
                    'DRAWS THE PEDALS
                    e.Graphics.DrawString(item, FonteAct, Brushes.Black, Rect, NameFormat)
                    e.DrawFocusRectangle()
                ElseIf (e.Index = cmbDevices.Items.IndexOf(PATRON_LINEA)) Then
                    'DRAW PATRON LINE
                    e.Graphics.DrawString(item, FonteAct, Brushes.Red, Rect, NameFormat)
                    e.DrawFocusRectangle()
                ElseIf (item = (New CDispositivoJalvaRio).NombreDispositivo) Then

                    'YA VAN LAS DE TABLE MIKE....

                    e.Graphics.DrawString(item, FonteAct, Brushes.Blue, Rect, NameFormat)
                    e.DrawFocusRectangle()
                Else
                    e.Graphics.DrawString(item, FonteAct, Brushes.Gray, Rect, NameFormat)
                    e.DrawFocusRectangle()
                End If
            End If

        Catch ex As Exception
            addError(ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' An entry at or after the separator cannot stay selected unless it is the
    ''' CDispositivoJalvaRio one; any other is moved to the entry just above the separator. Example:
    ''' with PedalA, PedalB, separator, X, choosing the separator or X selects PedalB at index 1.
    ''' </summary>
    Private Sub cmbDevices_SelectionChangeCommitted(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbDevices.SelectionChangeCommitted
        Try
            Dim dispositivoSeleccionado As Integer = cmbDevices.SelectedIndex
            Dim posicionPaton As Integer = cmbDevices.Items.IndexOf(PATRON_LINEA)
            ' The Count check means a lone entry is never moved; both operands of And are
            ' evaluated.
            If dispositivoSeleccionado >= posicionPaton And cmbDevices.Items.Count > 1 Then
                If (CStr(cmbDevices.SelectedItem) <> (New CDispositivoJalvaRio).NombreDispositivo) Then
                    cmbDevices.SelectedIndex = cmbDevices.Items.IndexOf(PATRON_LINEA) - 1
                End If
            End If
            ' The pedal bar is reloaded for whatever entry ends up selected, then focus moves to
            ' the action grid.
            CargarBarraPedal()
            dgvAcciones.Focus()

        Catch ex As Exception
            addError(ex.ToString)
        End Try
    End Sub
#End Region

#Region "TODO LO REFERENTE AL DGV"
    ''' <summary>
    ''' The grid's cursor doubles as state: while it shows the hand, a click opens a fixed web page
    ''' through goToWebpage instead of acting on a cell.
    ''' </summary>
    Private Sub dgvAcciones_CellMouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellMouseEventArgs) Handles dgvAcciones.CellMouseClick
        Try
            If dgvAcciones.Cursor = Cursors.Hand Then
                Me.goToWebpage("http://www.deskmicrophone.example")
            End If
        Catch ex As Exception
            addError(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' KeyData includes modifiers, so only Enter pressed alone opens the first selected row for
    ''' editing. The key is marked handled, and also when an error is logged.
    ''' </summary>
    Private Sub dgvAcciones_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles dgvAcciones.KeyDown
        Try
            If e.KeyData = Keys.Enter And dgvAcciones.SelectedRows.Count <> 0 Then
                modificarFila(dgvAcciones.SelectedRows(0).Index, True)
                e.Handled = True
            End If
        Catch ex As Exception
            addError(ex.ToString)
            e.Handled = True
        End Try
    End Sub

    ''' <summary>
    ''' A RowIndex of -1 is the column header and is ignored, as is any double-click while the hand
    ''' cursor shows, so a link click does not also start editing the row.
    ''' </summary>
    Private Sub dgvAcciones_CellMouseDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellMouseEventArgs) Handles dgvAcciones.CellMouseDoubleClick
        Try
            If e.RowIndex >= 0 And dgvAcciones.Cursor <> Cursors.Hand Then
                modificarFila(e.RowIndex, True)
            End If
        Catch ex As Exception
            addError(ex)
        End Try
    End Sub

#End Region

End Class
