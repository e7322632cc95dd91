' Runs a Windows Forms dialog that activates a product licence, either online with the user's
' registration details or by phone with a code the user is given. On load it reads the command
' line (form type, language, application name and version) and creates the CDatosLicencia for that
' application. When a connection is available, it fills the online fields from a signed HTTP query
' and opens in online mode; otherwise it opens in phone mode. The visibility of gbxOnline is the
' shared mode flag: the link toggles it through ModoTel and ModoOnline, and btnActivar_Click reads
' it to choose ActivarOnline or ActivarTel. Each activation result maps to a message and a focused
' field, while success or trial runs register the code and end the process with exit code 1.
Imports Activacion
Imports LogFile
Imports Utilidades
Imports System.Text
Imports System
Imports System.IO
Imports System.Net
Imports System.Linq
Imports System.Windows.Forms
Imports System.Security.Cryptography

Public Class frmActivacion
#Region "Constantes"
    ''' <summary>
    ''' Hashed together with the Base64 code and version in recuperarDatosRegistroBBDD, so the hex
    ''' SHA-1 sent as parameter f covers this key along with both encoded values.
    ''' </summary>
    Private Const CLAVE_FIRMA_ENVIO As String = "CLAVE_FIRMA_ENVIO_PLACEHOLDER"
    Private Const CLAVE_FIRMA_RESPUESTA As String = "CLAVE_FIRMA_RESPUESTA_PLACEHOLDER"
    ''' <summary>
    ''' Base address already ends in "?", so recuperarDatosRegistroBBDD appends its query parameters
    ''' directly, without adding a separator.
    ''' </summary>
    Private Const URL_PETICION_APLICACION As String = "http://licencias.example/OctopusContratoMantenimiento/datosLicencia2.php?"
    ''' <summary>
    ''' Pixels removed from the form height when the warning labels are hidden; a form 600 high gets
    ''' both MinimumSize and Size set to 464.
    ''' </summary>
    Private Const REDUCCION_PANTALLA As Integer = 136
#End Region

#Region "Constantes Tipo de formulario"
    ''' <summary>
    ''' Compared with the first command-line argument in the Load handler; when that argument is
    ''' absent, the form type falls back to FORMULARIO_NOLICENCIA.
    ''' </summary>
    Public Const FORMULARIO_SAAS15DIAS As String = "1"
    Public Const FORMULARIO_SAASCADUCADO As String = "2"
    Public Const FORMULARIO_PRUEBACADUCADO As String = "3"
    Public Const FORMULARIO_NOLICENCIA As String = "0"
#End Region

#Region "Propiedades del formulario"
    ''' <summary>
    ''' Holds the first command-line argument; the default "0" equals FORMULARIO_NOLICENCIA.
    ''' </summary>
    Dim tipoFormulario As String = "0"
    ''' <summary>
    ''' Created in Load for the resolved application name; both success paths and
    ''' recuperarDatosRegistroBBDD read the registered code from it.
    ''' </summary>
    Private datosLicencia As CDatosLicencia
    ''' <summary>
    ''' Replaced by the fourth command-line argument, or set to "100" when no application name
    ''' arrives; passed to both activators and shown in txtTelVersion.
    ''' </summary>
    Private m_Version As String = "0"
    Private m_Revision As String = My.Application.Info.Version.Revision.ToString
    ''' <summary>
    ''' Read once when the form is built; shown for phone activation and passed to both activation
    ''' classes.
    ''' </summary>
    Private m_DiskSerial As String = DiscoDuro.CDiscoDuro.Serial
    Private m_NombreAplicacion As String
#End Region

    ''' <summary>
    ''' Arguments are positional: 0 is the form type, 1 the language, 2 the application name and 3
    ''' the version. Name and version are read only together, when more than three arguments exist.
    ''' Anything that fails in the Try is logged, and the Finally still picks the starting mode.
    ''' </summary>
    Private Sub frmActivacion_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            'Cargar lista de países
            cbOnlinePais.DataSource = System.Enum.GetValues(GetType(CEnumPaises))
            tipoFormulario = "0"
            'Saas 15 días -> Saas caducado-> prueba caducada-> nolicencia
            Try
                'Coger el primer parámetro de indicación del tipo de formulario
                tipoFormulario = My.Application.CommandLineArgs(0)
            Catch ex As Exception
                tipoFormulario = FORMULARIO_NOLICENCIA
            End Try

            If My.Application.CommandLineArgs.Count > 3 Then
                m_NombreAplicacion = My.Application.CommandLineArgs(2)
                m_Version = My.Application.CommandLineArgs(3)
            End If

            If My.Application.CommandLineArgs.Count > 1 Then Globales.lengua = My.Application.CommandLineArgs(1)
            ' Also true when exactly two or three arguments are passed, since the name is read
            ' only with more than three; the default version then replaces "0".
            If (String.IsNullOrEmpty(m_NombreAplicacion)) Then
                m_Version = "100"
                m_NombreAplicacion = "Octopus"
            End If

            ' Must follow the name resolution above, because the licence data is built for
            ' m_NombreAplicacion; recuperarDatosRegistroBBDD in the Finally reads from it.
            datosLicencia = New CDatosLicencia(m_NombreAplicacion)

            'Saber si viene con codigo de activación o no.
            If My.Application.CommandLineArgs.Count > 4 Then
                Me.eliminarAdventenciaYredimensionar()
            Else
                Me.Text = My.Resources.insertarCodigoActivacion
            End If


            txtTelDiskSerial.Text = m_DiskSerial
            txtTelVersion.Text = m_Version
            cbOnlinePais.SelectedIndex = 200


            ' Types 2, 3 and 0 get the expired texts only when the shorter layout was not applied.
            ' ModoOnline or ModoTel in the Finally then reset the title and lblInformacion, so of
            ' these three only the lblEjecucionesPrueba text remains.
            If (tipoFormulario = FORMULARIO_SAASCADUCADO Or tipoFormulario = FORMULARIO_PRUEBACADUCADO Or tipoFormulario = FORMULARIO_NOLICENCIA) And My.Application.CommandLineArgs.Count <= 4 Then
                Me.Text = My.Resources.tituloSaaSExpirada
                lblEjecucionesPrueba.Text = My.Resources.textoSaaSExpirada
                lblInformacion.Text = My.Resources.modoOnlineInfoSaaS
            End If

            'Comprobamos si existe el fichero de Pie de página ( RR ), y lo utilizamos en ese caso.
            If System.IO.File.Exists("r.png") = True Then
                PictureBox1.Image = New Bitmap("r.png")
            End If
        Catch ex As Exception
            LogFile.CLogFile.addError(ex)
        Finally
            ' Runs even after an exception above, so the form always ends in one of the two modes.
            gbxCodigo.Text = My.Resources.textoCuadroDatosOnline

            ' Online mode first tries to fill the fields from the server; whatever that returns,
            ' the form then switches to online mode, and the fields stay empty when nothing was
            ' read.
            If Utilidades.CUtilidades.HayConexion = True Then
                'Intentamos coger los datos de registro si estamos en modo Online
                Me.recuperarDatosRegistroBBDD()
                ModoOnline()
            Else
                ModoTel()
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Setting MinimumSize first, to the reduced height, keeps the Size assignment from being
    ''' clamped by a larger minimum and stops the user from resizing below that height.
    ''' </summary>
    Private Sub eliminarAdventenciaYredimensionar()
        'Eliminar los elementos de pantalla que hacía referencia a la advertencia de uso del producto online
        lblEjecucionesPrueba.Visible = False
        lblInformacion.Visible = False
        Me.MinimumSize = New System.Drawing.Size(Me.Size.Width, Me.Size.Height - REDUCCION_PANTALLA)
        Me.Size = New System.Drawing.Size(Me.Size.Width, Me.Size.Height - REDUCCION_PANTALLA)
    End Sub



    ''' <summary>
    ''' gbxOnline.Visible tells the current mode; the link switches to the other one.
    ''' </summary>
    Private Sub lnkAccederTelefónica_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lnkAccederTelefónica.Click
        If gbxOnline.Visible Then
            ModoTel()
        Else
            ModoOnline()
        End If
    End Sub



    ''' <summary>
    ''' The visible group box decides which activator runs, so results are read per mode. Only the
    ''' online path reports phone, email, version, signature and connection errors, and only the
    ''' phone path reports ActivacionTelefonicaFallida; any result not listed leaves the form open
    ''' with no message.
    ''' </summary>
    Private Sub btnActivar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnActivar.Click
        Try
        Catch ex As Exception
            LogFile.CLogFile.addError(ex)
            Environment.Exit(0)
            Application.Exit()
            End
        End Try

        If gbxOnline.Visible Then
            Dim re As CActivacion.RespuestaActivacion = ActivarOnline()
            If re = CActivacion.RespuestaActivacion.EXITO Then
                ' Checked before registrarNuevoCodigo, so the counter starts only when no code was
                ' stored before this activation; it is seeded with CodigoActivacionReg as read at
                ' that moment and the version.
                If (datosLicencia.ObtenerCodigoReg = String.Empty) Then
                    CContador.IniciarContador(datosLicencia.CodigoActivacionReg, m_Version)
                End If
                datosLicencia.registrarNuevoCodigo(txtCodigo.Text.Trim())
                ' ToUpper makes the prefix test case-insensitive, so codes starting "sa" or "SA"
                ' both show the SaaS notice before exiting.
                If txtCodigo.Text.ToUpper.StartsWith("SA") Then
                    System.Windows.Forms.MessageBox.Show(My.Resources.TextoActivacionSaaS, My.Resources.TituloActivacionSaaS, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1, MessageBoxOptions.ServiceNotification)
                End If
                ' Exit code 1 marks success, as opposed to the 0 used when cancelling.
                Environment.Exit(1)
                Application.Exit()
            ElseIf re = CActivacion.RespuestaActivacion.EjecucionesDePrueba Then
                ' Online trial runs register the code before creating the runs; the phone path
                ' below creates them without registering and shows the run count instead.
                datosLicencia.registrarNuevoCodigo(txtCodigo.Text.Trim())
                Dim ejecuciones As New CEjecucionesDePrueba(datosLicencia)
                ejecuciones.CrearEjecucionesDePrueba(txtCodigo.Text)
                Environment.Exit(1)
                Application.Exit()
            ElseIf re = CActivacion.RespuestaActivacion.NingunTelefono Then
                System.Windows.Forms.MessageBox.Show(My.Resources.ningunTelefono, My.Resources.activProgram, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, _
                    MessageBoxDefaultButton.Button1)
                ' Focuses the landline field if empty, else the mobile field; when both hold text,
                ' no field gets focus.
                If Me.txtOnlineTelefono.Text = "" Then
                    Me.txtOnlineTelefono.Focus()
                ElseIf Me.txtOnlineMovil.Text = "" Then
                    Me.txtOnlineMovil.Focus()
                End If
            ElseIf re = CActivacion.RespuestaActivacion.CamposIncompletos Then
                System.Windows.Forms.MessageBox.Show(My.Resources.debeRellenarTodosCampos, My.Resources.activProgram, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, _
                    MessageBoxDefaultButton.Button1)
                ' Focus goes to the first empty field in the order checked, from the activation
                ' code through the repeated email.
                If Me.txtCodigo.Text = "" Then
                    Me.txtCodigo.Focus()
                ElseIf Me.txtOnlineNombre.Text = "" Then
                    Me.txtOnlineNombre.Focus()
                ElseIf Me.txtOnlineApellidos.Text = "" Then
                    Me.txtOnlineApellidos.Focus()
                ElseIf Me.txtOnlineCompania.Text = "" Then
                    Me.txtOnlineCompania.Focus()
                ElseIf Me.txtOnlineCiudad.Text = "" Then
                    Me.txtOnlineCiudad.Focus()
                ElseIf Me.cbOnlinePais.Text = "" Then
                    Me.cbOnlinePais.Focus()
                ElseIf Me.txtOnlineTelefono.Text = "" Then
                    Me.txtOnlineTelefono.Focus()
                ElseIf Me.txtOnlineMovil.Text = "" Then
                    Me.txtOnlineMovil.Focus()
                ElseIf Me.txtOnlineEmail.Text = "" Then
                    Me.txtOnlineEmail.Focus()
                ElseIf Me.txtOnlineRepetirEmail.Text = "" Then
                    Me.txtOnlineRepetirEmail.Focus()
                End If
            ElseIf re = CActivacion.RespuestaActivacion.EmailNoValido Then
                System.Windows.Forms.MessageBox.Show(My.Resources.emailNoValido, My.Resources.activProgram, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, _
                    MessageBoxDefaultButton.Button1)
                ' Focus plus SelectAll lets the user retype the rejected value straight away.
                Me.txtOnlineEmail.Focus()
                Me.txtOnlineEmail.SelectAll()
            ElseIf re = CActivacion.RespuestaActivacion.TelefonoNoValido Then
                System.Windows.Forms.MessageBox.Show(My.Resources.telefonoNoValido, My.Resources.activProgram, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, _
                    MessageBoxDefaultButton.Button1)
                Me.txtOnlineTelefono.Focus()
                Me.txtOnlineTelefono.SelectAll()
            ElseIf re = CActivacion.RespuestaActivacion.MovilNoValido Then
                System.Windows.Forms.MessageBox.Show(My.Resources.movilNoValido, My.Resources.activProgram, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, _
                    MessageBoxDefaultButton.Button1)
                Me.txtOnlineMovil.Focus()
                Me.txtOnlineMovil.SelectAll()
            ElseIf re = CActivacion.RespuestaActivacion.EmailsNoCoinciden Then
                System.Windows.Forms.MessageBox.Show(My.Resources.emailsNoCoinciden, My.Resources.activProgram, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, _
                    MessageBoxDefaultButton.Button1)
                Me.txtOnlineRepetirEmail.Focus()
                Me.txtOnlineRepetirEmail.SelectAll()
            ElseIf re = CActivacion.RespuestaActivacion.ErrorDeConexion Then
                System.Windows.Forms.MessageBox.Show(My.Resources.errorDeConexion, My.Resources.TerrorDeConexion, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, _
                     MessageBoxDefaultButton.Button1)
            ElseIf re = CActivacion.RespuestaActivacion.VersionIncorrecta Then
                System.Windows.Forms.MessageBox.Show(My.Resources.versionIncorrecta, My.Resources.activProgram, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, _
                     MessageBoxDefaultButton.Button1)
            ElseIf re = CActivacion.RespuestaActivacion.LaFirmaNoCoincide Then
                System.Windows.Forms.MessageBox.Show(My.Resources.laFirmaNoCoincide, My.Resources.activProgram, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, _
                     MessageBoxDefaultButton.Button1)
            ElseIf re = CActivacion.RespuestaActivacion.NumeroMaximoDeInstalaciones Then
                System.Windows.Forms.MessageBox.Show(My.Resources.numMaxDeInstalaciones, My.Resources.activProgram, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, _
                     MessageBoxDefaultButton.Button1)
            ElseIf re = CActivacion.RespuestaActivacion.CodigoNoExistente Then
                System.Windows.Forms.MessageBox.Show(My.Resources.CodNoCorr, My.Resources.activProgram, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, _
                     MessageBoxDefaultButton.Button1)
                ' Focus returns to the code box without selecting its text.
                Me.txtCodigo.Focus()
            ElseIf re = CActivacion.RespuestaActivacion.firewall Then
                System.Windows.Forms.MessageBox.Show(My.Resources.firewall, My.Resources.activProgram, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, _
                         MessageBoxDefaultButton.Button1)
            ElseIf re = CActivacion.RespuestaActivacion.CausaDesconocida Then
                System.Windows.Forms.MessageBox.Show(My.Resources.causaDesconocida, My.Resources.activProgram, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, _
                     MessageBoxDefaultButton.Button1)
            End If

        Else
            ' Phone activation combines the code in txtCodigo with the code typed in txtTelCodigo.
            Dim re As CActivacion.RespuestaActivacion = ActivarTel()
            If re = CActivacion.RespuestaActivacion.EXITO Then
                If (datosLicencia.ObtenerCodigoReg = String.Empty) Then
                    CContador.IniciarContador(datosLicencia.CodigoActivacionReg, m_Version)
                End If
                datosLicencia.registrarNuevoCodigo(txtCodigo.Text.Trim())
                If txtCodigo.Text.ToUpper.StartsWith("SA") Then
                    System.Windows.Forms.MessageBox.Show(My.Resources.TextoActivacionSaaS, My.Resources.TituloActivacionSaaS, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1, MessageBoxOptions.ServiceNotification)
                End If
                Environment.Exit(1)
                Application.Exit()
            ElseIf re = CActivacion.RespuestaActivacion.EjecucionesDePrueba Then
                Dim ejecuciones As New CEjecucionesDePrueba(datosLicencia)
                ejecuciones.CrearEjecucionesDePrueba(txtCodigo.Text)
                ' The message joins two resource strings around the run count read after
                ' CrearEjecucionesDePrueba.
                System.Windows.Forms.MessageBox.Show(My.Resources.ejecucionesLim & ejecuciones.NumEjecuciones & My.Resources.veces, My.Resources.activProgramTele, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, _
                  MessageBoxDefaultButton.Button1)
                Environment.Exit(1)
                Application.Exit()
            ElseIf re = CActivacion.RespuestaActivacion.CamposIncompletos Then
                System.Windows.Forms.MessageBox.Show(My.Resources.debeRellenarTodosCampos, My.Resources.activProgramTele, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, _
                  MessageBoxDefaultButton.Button1)

                ' In phone mode only the activation code or the phone code can be reported as
                ' missing.
                If Me.txtCodigo.Text = "" Then
                    Me.txtCodigo.Focus()
                ElseIf Me.txtTelCodigo.Text = "" Then
                    Me.txtTelCodigo.Focus()
                End If
            ElseIf re = CActivacion.RespuestaActivacion.ActivacionTelefonicaFallida Then
                System.Windows.Forms.MessageBox.Show(My.Resources.algunCodNoCorrecto, My.Resources.activProgramTele, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, _
                           MessageBoxDefaultButton.Button1)
            End If
        End If
    End Sub


    Private Sub btnCancelar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancelar.Click
        Try
            ' Disposed first: a message box shown before is finalized at exit and would lay this form out again.
            Me.Dispose()
            Environment.Exit(0)
            Application.Exit()
        Catch ex As Exception
            CLogFile.addError("frmActivacion.btnCancelar_Click", ex)
        End Try
    End Sub


    ''' <summary>
    ''' Swaps the group boxes and relabels the box, info text, link and title for phone entry; the
    ''' link now offers online mode.
    ''' </summary>
    Private Sub ModoTel()
        Try
            gbxOnline.Visible = False
            gbxTelefónica.Visible = True
            gbxCodigo.Text = My.Resources.textoCuadroDatosTelefonico
            lblInformacion.Text = My.Resources.modoTelefonico
            lnkAccederTelefónica.Text = My.Resources.accederModoOnline
            Me.Text = My.Resources.TituloTelefono
        Catch ex As Exception
            LogFile.CLogFile.addError("Exception. LoginForm1.vb - Sub ActivationTelefonica", ex)
        End Try
    End Sub

    ''' <summary>
    ''' Capitalises the Windows user name, so "jDOE" becomes "Jdoe", and reads the registered
    ''' organisation; an empty user name makes Chars(0) throw, which is logged.
    ''' </summary>
    Private Sub MostrarNombre()
        Try
            Dim company As String = DefaultCompany()
            Dim myUserName As String
            Dim myUserName2 As String
            myUserName = System.Windows.Forms.SystemInformation.UserName
            myUserName2 = myUserName.Chars(0)
            myUserName2 = myUserName2.ToUpper
            myUserName = myUserName2 & myUserName.Substring(1).ToLower
        Catch ex As Exception
            LogFile.CLogFile.addError(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Registry.GetValue yields the "" default when the value name is missing; any exception while
    ''' reading is logged and also returns "".
    ''' </summary>
    Private Function DefaultCompany() As String
        Try
            Return CStr(Microsoft.Win32.Registry.GetValue("HKEY_LOCAL_MACHINE\SOFTWARE\Microsoft\Windows NT\CurrentVersion\", "RegisteredOrganization", ""))
        Catch ex As Exception
            LogFile.CLogFile.addError(ex)
            Return ""
        End Try
    End Function

    ''' <summary>
    ''' Only the SaaS-expired type shows the SaaS info text; every other type, including SaaS 15
    ''' days, gets the standard online text.
    ''' </summary>
    Private Sub ModoOnline()
        Try
            MostrarNombre()
            gbxTelefónica.Visible = False
            gbxOnline.Visible = True
            If (tipoFormulario = FORMULARIO_SAASCADUCADO) Then
                lblInformacion.Text = My.Resources.modoOnlineInfoSaaS
            Else
                lblInformacion.Text = My.Resources.modoOnline
            End If

            gbxCodigo.Text = My.Resources.textoCuadroDatosOnline
            lnkAccederTelefónica.Text = My.Resources.accederModoTelefonico
            Me.Text = My.Resources.TituloOnline
        Catch ex As Exception
            LogFile.CLogFile.addError(ex.ToString())
        End Try
    End Sub


    ''' <summary>
    ''' Every field is trimmed before being passed, and the argument order must match the
    ''' constructor: code, version, serial, name, surname, email, repeated email, city, country,
    ''' phone, mobile, company, language. The result comes from CActivacionOnline.Activar.
    ''' </summary>
    Private Function ActivarOnline() As CActivacion.RespuestaActivacion
        Dim intentoActivacion As New CActivacionOnline(txtCodigo.Text.Trim(), _
                                                        m_Version, _
                                                        m_DiskSerial, _
                                                       txtOnlineNombre.Text.Trim(), _
                                                       txtOnlineApellidos.Text.Trim(), _
                                                       txtOnlineEmail.Text.Trim(), _
                                                       txtOnlineRepetirEmail.Text.Trim(), _
                                                       txtOnlineCiudad.Text.Trim(), _
                                                       cbOnlinePais.Text.Trim(), _
                                                       txtOnlineTelefono.Text.Trim(), _
                                                       txtOnlineMovil.Text.Trim(), _
                                                       txtOnlineCompania.Text.Trim(), _
                                                       Globales.lengua, _
                                                       Nothing)

        Return intentoActivacion.Activar

    End Function


    ''' <summary>
    ''' Passes the typed activation code, the phone code, the version and the disk serial, in that
    ''' order.
    ''' </summary>
    Private Function ActivarTel() As CActivacion.RespuestaActivacion
        Dim intentoActivacion As New CActivacionTelefonica(txtCodigo.Text.Trim(), txtTelCodigo.Text.Trim(), m_Version, m_DiskSerial)
        Return intentoActivacion.Activar

    End Function

#Region "Codificaciones"
    ''' <summary>
    ''' Asks the server for the registration details tied to the stored activation code. It returns
    ''' True only when the second character of the first response line is "1". Any failure, such as
    ''' no response or a first line shorter than two characters, is logged and returns False.
    ''' </summary>
    Private Function recuperarDatosRegistroBBDD() As Boolean
        Dim correcto As Boolean = False
        Try
            Dim codActivacionC As String = codificarEnBase64(datosLicencia.CodigoActivacionReg)
            ' Major, Minor and Build are joined with no separators before encoding, so version
            ' 2.1.5 gives "215", and both 2.11.5 and 21.1.5 give "2115".
            Dim verC As String = codificarEnBase64(My.Application.Info.Version.Major & My.Application.Info.Version.Minor & My.Application.Info.Version.Build)

            'Creamos la firma, SHA1(cod_prod_c.ver_prod_c.clave_firma_env)
            Dim firmaC As String = codificarEnSHA1(codActivacionC & verC & CLAVE_FIRMA_ENVIO)
            'Creamos la peticion Web
            Dim req As HttpWebRequest
            If (m_NombreAplicacion = "DictaLaw") Then
                req = CType(HttpWebRequest.Create(URL_PETICION_APLICACION & "cod_Prod=" & codActivacionC & "&ver_Prod=" & verC & "&f=" & firmaC), HttpWebRequest)
            Else
                req = CType(HttpWebRequest.Create(URL_PETICION_APLICACION & "cod_Prod=" & codActivacionC & "&ver_Prod=" & verC & "&f=" & firmaC), HttpWebRequest)
            End If

            ' GetResponse throws on network failures and HTTP error statuses; the Catch logs
            ' these.
            Dim res As HttpWebResponse = CType(req.GetResponse(), HttpWebResponse)
            Dim reader As StreamReader = New StreamReader(res.GetResponseStream, Encoding.UTF8)
            Dim contenido As String = reader.ReadLine
            ' Only the second character of the first line is tested; a shorter or missing line
            ' throws here and is logged.
            Dim errorC As String = contenido.Chars(1).ToString()

            If errorC = "1" Then
                ' The nine lines after the status are read in a fixed order (code, name, surname,
                ' company, city, country, phone, mobile, email), so the response must keep that
                ' order. Missing lines leave their field empty.
                txtCodigo.Text = reader.ReadLine
                txtOnlineNombre.Text = reader.ReadLine()
                txtOnlineApellidos.Text = reader.ReadLine
                txtOnlineCompania.Text = reader.ReadLine()
                txtOnlineCiudad.Text = reader.ReadLine()
                cbOnlinePais.Text = reader.ReadLine()
                txtOnlineTelefono.Text = reader.ReadLine
                txtOnlineMovil.Text = reader.ReadLine
                txtOnlineEmail.Text = reader.ReadLine
                ' The repeated email is copied so that both email fields agree for filled-in data.
                txtOnlineRepetirEmail.Text = txtOnlineEmail.Text
                correcto = True

            End If
        Catch ex As Exception
            LogFile.CLogFile.addError(ex)

        End Try

        Return correcto
    End Function

    ''' <summary>
    ''' Encodes the UTF-8 bytes as Base64, so "abc" becomes "YWJj"; a Nothing input makes GetBytes
    ''' throw, which is logged, and Nothing is returned.
    ''' </summary>
    Private Function codificarEnBase64(ByVal cadena As String) As String
        Dim cadenaCodificada As String
        Try
            cadenaCodificada = Convert.ToBase64String(Encoding.UTF8.GetBytes(cadena))
        Catch ex As Exception
            cadenaCodificada = Nothing
            LogFile.CLogFile.addError(ex)
        End Try
        Return cadenaCodificada
    End Function

    ''' <summary>
    ''' Hashes the UTF-8 bytes with SHA-1 and returns the 20-byte digest as 40 lowercase hex
    ''' characters, or Nothing after a logged failure.
    ''' </summary>
    Private Function codificarEnSHA1(ByVal cadena As String) As String
        Dim cadenaCodificada As String
        Dim sbretorno As System.Text.StringBuilder
        Dim bytearriba As Byte()
        Try
            Dim ByteSHA1 As Byte()
            ' Convert the input string to a byte[]
            Dim Encoding As System.Text.UTF8Encoding = New System.Text.UTF8Encoding()
            bytearriba = Encoding.GetBytes(cadena)
            ' Use the input string to calcuate the SHA1 hash
            Dim EncripSHA As SHA1CryptoServiceProvider = New SHA1CryptoServiceProvider()
            ByteSHA1 = EncripSHA.ComputeHash(bytearriba)
            sbretorno = New StringBuilder()
            Dim i As Integer = 0
            Do While i < ByteSHA1.Length
                ' ToString("x") writes bytes below 16 with one digit, so a "0" is added first:
                ' byte 10 gives "0a" and byte 171 gives "ab", keeping two characters per byte.
                If ByteSHA1(i) < 16 Then
                    sbretorno.Append("0")
                End If

                sbretorno.Append(ByteSHA1(i).ToString("x"))
                i = i + 1
            Loop

            cadenaCodificada = sbretorno.ToString()
        Catch ex As Exception
            cadenaCodificada = Nothing
            LogFile.CLogFile.addError(ex)
        End Try
        Return cadenaCodificada
    End Function
#End Region


    ''' <summary>
    ''' Only ASCII letters and space pass the first check, so digits, punctuation and accented
    ''' letters are blocked. The second check then re-allows every control character, so Backspace
    ''' and Ctrl shortcuts such as paste still work, and pasted text is not filtered here.
    ''' </summary>
    Private Sub Solo_letras_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtOnlineNombre.KeyPress, txtOnlineApellidos.KeyPress
        Try
            ' varibles
            Dim caracter As Char = e.KeyChar
            ' comprobamos si se encuentra en el rango ,los números del 0 al 9 no lo ponemos
            If (Asc(caracter) < 65 Or Asc(caracter) > 90) And (Asc(caracter) < 97 Or Asc(caracter) > 122) AndAlso Asc(caracter) <> 32 Then
                e.Handled = True
            End If
            ' si es la tecla de retroceso dejamos que la acepte
            If Asc(caracter) = 8 Or Char.IsControl(caracter) Then
                ' Placed after the range check so that control characters override its block.
                e.Handled = False
            End If
        Catch ex As Exception
            LogFile.CLogFile.addError(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Starts, through the shell, the first entry returned by CUtilidades.infoVARFichero; any
    ''' failure, including an empty result, is logged.
    ''' </summary>
    Private Sub PictureBox1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles PictureBox1.Click
        Try
            System.Diagnostics.Process.Start(CUtilidades.infoVARFichero()(0))
        Catch ex2 As Exception
            LogFile.CLogFile.addError(ex2.ToString)
        End Try
    End Sub
End Class
