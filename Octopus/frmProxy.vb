' A dialog for editing the application's proxy settings. On load it copies the saved values into
' the controls. SetStatus enables or disables the input fields, and the option combo and the
' default-authentication checkbox both call it. OK checks the host and port by building a URI from
' them, stores every field in My.Settings, and replaces the licence data's proxy object when one
' exists. It then saves the settings and closes the form.
Imports System.Windows.Forms
Imports Utilidades

Public Class frmProxy
    Private Sub frmProxy_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try

            ' Setting SelectedIndex raises SelectedIndexChanged, which already calls SetStatus.
            ' The call below covers an index that does not change.
            Me.cboProxyOption.SelectedIndex = My.Settings.ProxyOption
            SetStatus()

            ' ProxyHost is stored as a Uri, so only its host name is shown here. The port is kept
            ' and shown separately in txtPort.
            Me.txtHost.Text = My.Settings.ProxyHost.Host
            Me.txtUserName.Text = My.Settings.ProxyUser
            Me.txtPassword.Text = My.Settings.ProxyPassword
            Me.txtPort.Text = My.Settings.ProxyPort
            Me.chkDefaultAuth.Checked = My.Settings.ProxyDefaultAuthentification
        Catch ex As Exception
            LogFile.CLogFile.addError(ex)
        End Try
    End Sub

    Private Sub SetStatus()
        Try
            ' Index 1 is the only option that uses host, port and credentials. Any other index
            ' disables them all.
            If Me.cboProxyOption.SelectedIndex = 1 Then
                Me.txtHost.Enabled = True
                Me.txtPort.Enabled = True
                Me.txtUserName.Enabled = True
                Me.chkDefaultAuth.Enabled = True
                ' When the default-authentication box is checked, the user name and password
                ' fields are disabled, overriding the enabling done above.
                If Me.chkDefaultAuth.Checked Then
                    Me.txtUserName.Enabled = False
                    Me.txtPassword.Enabled = False
                Else
                    Me.txtUserName.Enabled = True
                    Me.txtPassword.Enabled = True
                End If
            Else
                Me.txtHost.Enabled = False
                Me.txtUserName.Enabled = False
                Me.txtPassword.Enabled = False
                Me.txtPort.Enabled = False
                Me.chkDefaultAuth.Enabled = False
            End If

        Catch ex As Exception
            LogFile.CLogFile.addError(ex)
        End Try
    End Sub
    Private Sub btnOK_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnOK.Click
        Try

            If Me.cboProxyOption.SelectedIndex = 1 Then
                Try
                    Dim UriBuidler As UriBuilder

                    Try
                        UriBuidler = New UriBuilder(New Uri(Me.txtHost.Text))
                    Catch ex As Exception
                        UriBuidler = New UriBuilder
                        UriBuidler.Host = Me.txtHost.Text
                    End Try


                    UriBuidler.Port = CType(Me.txtPort.Text, Integer)

                    My.Settings.ProxyHost = UriBuidler.Uri

                Catch
                    ' Bad host or port input shows an error and exits before anything is stored,
                    ' so the form stays open.
                    MessageBox.Show(My.Resources.errDirProxy, Me.cboProxyOption.SelectedItem.ToString)
                    Exit Sub
                End Try
            End If

            My.Settings.ProxyUser = Me.txtUserName.Text
            My.Settings.ProxyPassword = Me.txtPassword.Text
            My.Settings.ProxyPort = Me.txtPort.Text
            My.Settings.ProxyOption = Me.cboProxyOption.SelectedIndex

            'Hemos cambiado los datos del proxy. si tenemos datos de registro hay que resetearlo para actualizar la info
            If Not (GlobalesQuickTypist.datosLicencia.Proxy Is Nothing) Then
                ' The proxy object is rebuilt only if the licence data already has one. It uses
                ' the values just stored and the checkbox value written by
                ' chkDefaultAuth_CheckedChanged.
                Dim itmProxy As New CProxy(CType(My.Settings.ProxyOption, CProxy.tProxyOption), My.Settings.CheckedProxyUsuarioWindows, My.Settings.ProxyUser, My.Settings.ProxyPassword, My.Settings.ProxyHost, My.Settings.ProxyPort)
                GlobalesQuickTypist.datosLicencia.Proxy = itmProxy
            End If

            My.Settings.ProxyDefaultAuthentification = Me.chkDefaultAuth.Checked

            ' Persists every value set above. Close runs only after saving, and only if no
            ' exception occurred.
            My.Settings.Save()
            Me.Close()
        Catch ex As Exception
            LogFile.CLogFile.addError(ex)
        End Try
    End Sub

    Private Sub btnCancel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Try
            Me.Close()
        Catch ex As Exception
            LogFile.CLogFile.addError(ex)
        End Try
    End Sub

    Private Sub cboProxyOption_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboProxyOption.SelectedIndexChanged
        Try
            SetStatus()
        Catch ex As Exception
            LogFile.CLogFile.addError(ex)
        End Try
    End Sub

    Private Sub chkDefaultAuth_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkDefaultAuth.CheckedChanged
        Try
            SetStatus()
            ' This setting is written whenever the box changes, not only on OK. It is also written
            ' when Load assigns Checked and the value differs.
            My.Settings.CheckedProxyUsuarioWindows = Me.chkDefaultAuth.Checked
        Catch ex As Exception
            LogFile.CLogFile.addError(ex)
        End Try
    End Sub

    Private Sub gbProxy_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles gbProxy.Enter

    End Sub

    Private Sub lblUser_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblUser.Click

    End Sub

    Private Sub lblPassword_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblPassword.Click

    End Sub
End Class
