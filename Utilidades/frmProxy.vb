''' <summary>
''' Lets the user pick a proxy mode and, for a manual proxy, a host, port and credentials, then
''' wraps the choices in a CProxy. The constructor with arguments seeds the private fields; without
''' arguments they keep their defaults (Automatic, port 8080, default credentials on). Load copies
''' the fields into the controls, and SetStatus enables or disables the inputs whenever the mode or
''' the default-credentials box changes. OK reads the controls back into the fields and builds the
''' Proxy object, which a caller reads after the dialog returns OK; Cancel closes the dialog and
''' leaves Proxy as it was.
''' </summary>
Public Class frmProxy
    Private m_ProxyOption As CProxy.tProxyOption = CProxy.tProxyOption.Automatic
    Private m_ProxyHost As Uri = Nothing
    Private m_ProxyUser As String = ""
    Private m_ProxyPassword As String = ""
    Private m_ProxyPort As String = "8080"
    Private m_ProxyDefaultAuthentification As Boolean = True
    Private m_Proxy As CProxy = Nothing

    Public ReadOnly Property Proxy() As CProxy
        Get
            Return m_Proxy
        End Get
    End Property

    Public Sub New(ByVal ProxyOption As CProxy.tProxyOption, ByVal ProxyHost As Uri, ByVal ProxyUser As String, ByVal ProxyPassword As String, ByVal ProxyPort As String, ByVal ProxyDefaultAuthentification As Boolean)
        ' Llamada necesaria para el diseñador.
        InitializeComponent()

        ' Add cualquier inicialización después de la llamada a InitializeComponent().
        m_ProxyOption = ProxyOption
        m_ProxyHost = ProxyHost
        m_ProxyUser = ProxyUser
        m_ProxyPassword = ProxyPassword
        m_ProxyPort = ProxyPort
        m_ProxyDefaultAuthentification = ProxyDefaultAuthentification


    End Sub

    Public Sub New()

        ' Llamada necesaria para el diseñador.
        InitializeComponent()

        ' Add cualquier inicialización después de la llamada a InitializeComponent().

    End Sub

    Private Sub frmProxy_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            ' The enum value is used directly as a list index, so the combo items must be in the
            ' same order as the tProxyOption values. Setting the index also raises
            ' SelectedIndexChanged, which runs SetStatus.
            cboProxyOption.SelectedIndex = m_ProxyOption
            SetStatus()

            If m_ProxyHost IsNot Nothing Then
                ' Only the host name is shown. The scheme and port of the stored Uri are dropped
                ' here, and the port box is filled from m_ProxyPort instead.
                txtHost.Text = m_ProxyHost.Host
            End If
            txtUserName.Text = m_ProxyUser
            txtPassword.Text = m_ProxyPassword
            txtPort.Text = m_ProxyPort
            chkDefaultAuth.Checked = m_ProxyDefaultAuthentification
        Catch ex As Exception
            LogFile.CLogFile.addError(ex)
        End Try
    End Sub

    Private Sub SetStatus()
        Try
            If (cboProxyOption.SelectedIndex = CProxy.tProxyOption.Manual) Then
                ' it is manual proxy, we may need to put the information here.
                txtHost.Enabled = True
                txtPort.Enabled = True
                txtUserName.Enabled = True
                chkDefaultAuth.Enabled = True
                If (chkDefaultAuth.Checked) Then
                    ' there is default credentials, so the user doesnt rule anything.
                    txtUserName.Enabled = False
                    txtPassword.Enabled = False
                Else
                    ' allow the user to access username and password.
                    txtUserName.Enabled = True
                    txtPassword.Enabled = True
                End If
            Else
                txtHost.Enabled = False
                txtUserName.Enabled = False
                txtPassword.Enabled = False
                txtPort.Enabled = False
                chkDefaultAuth.Enabled = False
            End If
        Catch ex As Exception
            LogFile.CLogFile.addError(ex)
        End Try
    End Sub

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        Try
            If (cboProxyOption.SelectedIndex = CProxy.tProxyOption.Manual) Then
                ' it is manual proxy, we need to put the address right or reject it.
                Try
                    Dim UriB As UriBuilder
                    Try
                        ' Text that is not an absolute URI, such as "proxy.local" with no scheme,
                        ' throws here. It is then used as a bare host name with UriBuilder's
                        ' default scheme.
                        UriB = New UriBuilder(New Uri(txtHost.Text))
                    Catch ex1 As Exception
                        UriB = New UriBuilder()
                        UriB.Host = txtHost.Text
                    End Try
                    UriB.Port = CInt(txtPort.Text)
                    m_ProxyHost = UriB.Uri
                Catch ex As Exception
                    MessageBox.Show("Introduzca una dirección host correcta   ")
                    Exit Sub
                End Try
            End If
            m_ProxyUser = txtUserName.Text
            m_ProxyPassword = txtPassword.Text
            m_ProxyPort = txtPort.Text
            m_ProxyOption = cboProxyOption.SelectedIndex
            ' In any mode other than Manual, m_ProxyHost keeps whatever it held before.
            ' m_ProxyDefaultAuthentification already follows the checkbox through CheckedChanged,
            ' so the value passed here is current.
            m_Proxy = New CProxy(m_ProxyOption, m_ProxyDefaultAuthentification, m_ProxyUser, m_ProxyPassword, m_ProxyHost, m_ProxyPort)
            m_ProxyDefaultAuthentification = chkDefaultAuth.Checked
            DialogResult = Windows.Forms.DialogResult.OK
            Close()
        Catch ex As Exception
            LogFile.CLogFile.addError(ex)
        End Try
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Try
            ' DialogResult is not set to OK and m_Proxy is not rebuilt, so a caller can tell a
            ' cancel from a confirmed change.
            Close()
        Catch ex As Exception
            LogFile.CLogFile.addError(ex)
        End Try
    End Sub

    Private Sub cboProxyOption_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboProxyOption.SelectedIndexChanged
        Try
            SetStatus()
        Catch ex As Exception
            LogFile.CLogFile.addError(ex)
        End Try
    End Sub

    Private Sub chkDefaultAuth_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkDefaultAuth.CheckedChanged
        Try
            SetStatus()
            ' Keeps the field in step with the checkbox, so the CProxy built when OK is clicked
            ' gets the current choice.
            m_ProxyDefaultAuthentification = chkDefaultAuth.Checked
        Catch ex As Exception
            LogFile.CLogFile.addError(ex)
        End Try
    End Sub
End Class
