Imports System.Text
Imports System.Linq
Imports System.Security.Cryptography
Imports System.IO
Imports System.Net

Imports Activation


Public Class frmDatosLicencia
    Private Const CLAVE_FIRMA_ENVIO As String = "<SIGNING_KEY_SEND>"
    Private Const CLAVE_FIRMA_RESPUESTA As String = "<SIGNING_KEY_RESPONSE>"

    Private URL_PETICION_QUICKTYPIST As String = "http://vendor.example/" & "Octopus USB Controller".Split(" "c)(0) & "ContratoMantenimiento/datosLicencia.php?"

    Private m_tituloVentanaError As String = ""
    Public Sub New()

        ' Llamada necesaria para el diseñador.
        InitializeComponent()

        ' Agregue cualquier inicialización después de la llamada a InitializeComponent().

    End Sub
    Public Sub New(ByVal str As String)

        ' Llamada necesaria para el diseñador.
        InitializeComponent()

        tituloVentanaError = str
        Me.Text = str
        ' Agregue cualquier inicialización después de la llamada a InitializeComponent().

    End Sub

    Public Property tituloVentanaError() As String
        Get
            Return m_tituloVentanaError
        End Get
        Set(ByVal value As String)
            m_tituloVentanaError = value
        End Set
    End Property

    Private Sub frmDatosLicencia_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            CargarDatos()
            Aceptar.Focus()

            If File.Exists("r.png") Then
                PictureBox1.Image = New Bitmap("r.png")
            End If
        Catch ex As Exception
            LogFile.CLogFile.addError(ex.ToString)
        End Try

    End Sub
    Private Sub CargarDatos()
        Try
            Octopus.Cursor = Cursors.WaitCursor
            txtCodigo.Text = GlobalesQuickTypist.datosLicencia.CodigoActivacionReg

            If (Not GlobalesQuickTypist.HayConexion()) Or (Not conectarseBBDD()) Then
                gbxTelefónica.Visible = True
                gbxOnline.Visible = False

                txtTelNombre.Text = GlobalesQuickTypist.datosLicencia.CalcularCodigoActivacionTelefonica
                txtTelDiskSerial.Text = GlobalesQuickTypist.datosLicencia.DiskSerial
                txtTelVersion.Text = My.Application.Info.Version.Major & My.Application.Info.Version.Minor & My.Application.Info.Version.Build
                lblBuild.Text = My.Application.Info.Version.Revision.ToString

            Else
                gbxTelefónica.Visible = False
                gbxOnline.Visible = True

            End If
            Octopus.Cursor = Cursors.Default

        Catch ex As Exception
            LogFile.CLogFile.addError(ex)
            Octopus.Cursor = Cursors.Default

        End Try
    End Sub

    Private Function conectarseBBDD() As Boolean

        Dim bLicValida As Boolean = False

        Try
            Dim codigoProducto As String = codificarEnBase64(GlobalesQuickTypist.datosLicencia.CodigoActivacionReg)
            Dim versionProducto As String = codificarEnBase64(My.Application.Info.Version.Major & My.Application.Info.Version.Minor & My.Application.Info.Version.Build)
            Dim firma As String = codificarEnSHA1(codigoProducto & versionProducto & CLAVE_FIRMA_ENVIO)

            Dim theUrl As String = URL_PETICION_QUICKTYPIST & "cod_Prod=" & codigoProducto & "&ver_Prod=" & versionProducto & "&f=" & firma
            Dim httpRequestSSL As HttpWebRequest = WebRequest.Create(theUrl)
            Dim httpResponseSSL As HttpWebResponse = httpRequestSSL.GetResponse

            Dim readerSSL As StreamReader = New StreamReader(httpResponseSSL.GetResponseStream(), System.Text.Encoding.UTF8)
            Dim response As String
            response = readerSSL.ReadLine

            Select Case response.Chars(1)
                Case "0"c  'Producto NO ENCONTRADO, convertir a version TELEFONICA
                    System.Windows.Forms.MessageBox.Show(My.Resources.LicNoEnc, tituloVentanaError, MessageBoxButtons.OK, _
                                                 MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)
                Case "1"c   'Producto ENCONTRADO, convertir a version ONLINE
                    txtOnlineNombre.Text = readerSSL.ReadLine
                    txtOnlineApellidos.Text = readerSSL.ReadLine
                    txtOnlineCompañia.Text = readerSSL.ReadLine
                    readerSSL.ReadLine() 'pais
                    txtOnlineEmail.Text = readerSSL.ReadLine

                    bLicValida = True
                Case Else  'Error de conexion HTTP
                    System.Windows.Forms.MessageBox.Show(My.Resources.ErrorHTTP, My.Resources.tituloErrorHTTP, MessageBoxButtons.OK, _
                                                 MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)
            End Select

        Catch ex As Exception
            LogFile.CLogFile.addError(ex)
            System.Windows.Forms.MessageBox.Show(My.Resources.ErrorHTTP, My.Resources.tituloErrorHTTP, MessageBoxButtons.OK, _
                                                 MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)
        End Try

        Return bLicValida
    End Function

    Private Function codificarEnBase64(ByVal cadena As String) As String

        Try

            Dim chars(cadena.Length) As Byte
            Return Convert.ToBase64String(System.Text.Encoding.UTF8.GetBytes(cadena))
        Catch ex As Exception
            LogFile.CLogFile.addError(ex)
            Return Nothing
        End Try
    End Function

    Private Function codificarEnSHA1(ByVal cadena As String) As String
        Try

            Dim encoding As New System.Text.UTF8Encoding
            Dim data = encoding.GetBytes(cadena)
            Dim sha1 As New SHA1CryptoServiceProvider
            Dim sha1data As Byte() = sha1.ComputeHash(data)
            Dim output As New System.Text.StringBuilder

            For i = 0 To sha1data.Length - 1
                If sha1data(i) < 16 Then
                    output.Append("0")
                End If
                output.Append(sha1data(i).ToString("x"))
            Next i

            Return output.ToString

        Catch ex As Exception
            LogFile.CLogFile.addError(ex)
            Return Nothing
        End Try

    End Function

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Aceptar.Click
        Try
            Me.Close()
        Catch ex As Exception
            LogFile.CLogFile.addError(ex)
        Finally
        End Try
    End Sub

    Private Sub cambioClave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cambioClave.Click
        Try
            Dim proc As New System.Diagnostics.Process()
            proc.StartInfo.WindowStyle = ProcessWindowStyle.Normal
            proc.StartInfo.FileName = IO.Path.Combine(My.Application.Info.DirectoryPath, "ActivationForm.exe")
            proc.StartInfo.Arguments = "0 " & My.Settings.LenguaInterfaz & " " & "Octopus USB Controller".Split(" "c)(0) & " " & GlobalesQuickTypist.versionQuickTypist() & " CAMBIO_CLAVE"
            proc.Start()
            proc.WaitForExit()

            Dim exitCode As Integer = proc.ExitCode

            If exitCode = 1 Then 'Si ha activado con exito

                Dim Proxy As New Utilidades.CProxy(My.Settings.ProxyOption, My.Settings.CheckedProxyUsuarioWindows, My.Settings.ProxyUser, My.Settings.ProxyPassword, My.Settings.ProxyHost, My.Settings.ProxyPort)
                GlobalesQuickTypist.datosLicencia = New Activacion.CDatosLicencia("Octopus USB Controller".Split(" "c)(0), Proxy)

                Me.Close()
            End If

        Catch ex As Exception
            LogFile.CLogFile.addError(ex)
        End Try
    End Sub

    Private Sub PictureBox1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PictureBox1.Click
        Try
            System.Diagnostics.Process.Start(Utilidades.CUtilidades.infoVARFichero()(0))
        Catch ex As Exception
            LogFile.CLogFile.addError(ex.ToString)
        End Try
    End Sub

End Class
