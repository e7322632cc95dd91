Imports System.IO
Imports System.Net
Imports System.Net.Mail
Imports LogFile

Namespace EnviarReportes

    ''' <summary>
    ''' Ventana para enviar un informe de problemas: la descripción del usuario, con el informe del
    ''' dispositivo de USBDeviceInfo (frmDeviceInfo, que lo deja en USBDeviceInfo.txt) y el fichero de
    ''' log, por correo al servidor SMTP de los ajustes SmtpHost y SmtpPort.
    ''' </summary>
    Public Class frmSendReport
        Inherits Form

        Private Const FICHERO_INFORME_DISPOSITIVO As String = "USBDeviceInfo.txt"

        Private ReadOnly m_Aplicacion As String
        Private ReadOnly m_Para As String
        Private ReadOnly m_De As String
        Private ReadOnly m_Password As String
        Private ReadOnly m_HayDragon As Boolean

        Friend WithEvents txtDescripcion As TextBox
        Friend WithEvents btnInformeDispositivo As Button
        Friend WithEvents btnEnviar As Button
        Friend WithEvents btnCancelar As Button

        Public Sub New(ByVal aplicacion As String, ByVal para As String, ByVal de As String, ByVal password As String, ByVal hayDragon As Boolean)
            m_Aplicacion = aplicacion
            m_Para = para
            m_De = de
            m_Password = password
            m_HayDragon = hayDragon

            Dim lblDescripcion As New Label With {.Text = "Describe the problem:", .AutoSize = True, .Location = New Point(12, 12)}
            txtDescripcion = New TextBox With {.Multiline = True, .ScrollBars = ScrollBars.Vertical, .Location = New Point(12, 32), .Size = New Size(410, 180),
                                               .Anchor = AnchorStyles.Top Or AnchorStyles.Left Or AnchorStyles.Right Or AnchorStyles.Bottom}
            btnInformeDispositivo = New Button With {.Text = "Device report...", .Location = New Point(12, 224), .Size = New Size(120, 25), .Anchor = AnchorStyles.Bottom Or AnchorStyles.Left}
            btnEnviar = New Button With {.Text = "Send", .Location = New Point(266, 224), .Anchor = AnchorStyles.Bottom Or AnchorStyles.Right}
            btnCancelar = New Button With {.Text = "Cancel", .DialogResult = DialogResult.Cancel, .Location = New Point(347, 224), .Anchor = AnchorStyles.Bottom Or AnchorStyles.Right}
            ' The size comes first: anchored controls keep their distances to the edges they have when added.
            ClientSize = New Size(434, 261)
            Controls.AddRange(New Control() {lblDescripcion, txtDescripcion, btnInformeDispositivo, btnEnviar, btnCancelar})
            CancelButton = btnCancelar
            MinimumSize = New Size(300, 200)
            ShowInTaskbar = False
            StartPosition = FormStartPosition.CenterParent
            Text = aplicacion
        End Sub

        ''' <summary>
        ''' Envía el informe; devuelve False (y lo deja en el log) si el servidor no lo acepta.
        ''' </summary>
        Public Function EnviarReporte() As Boolean
            Try
                Using mensaje As New MailMessage(m_De, m_Para)
                    mensaje.Subject = m_Aplicacion & " report " & My.Application.Info.Version.ToString
                    mensaje.Body = txtDescripcion.Text & vbCrLf & vbCrLf &
                                   "Version: " & My.Application.Info.Version.ToString & vbCrLf &
                                   "OS: " & Environment.OSVersion.ToString & vbCrLf &
                                   "Dragon: " & If(m_HayDragon, "yes", "no")
                    Adjuntar(mensaje, CLogFile.fileName)
                    Adjuntar(mensaje, FICHERO_INFORME_DISPOSITIVO)
                    Using cliente As New SmtpClient(My.Settings.SmtpHost, My.Settings.SmtpPort)
                        cliente.Credentials = New NetworkCredential(m_De, m_Password)
                        cliente.Send(mensaje)
                    End Using
                End Using
                Return True
            Catch ex As Exception
                CLogFile.addError("frmSendReport.EnviarReporte", ex)
                Return False
            End Try
        End Function

        ''' <summary>Adjunta una copia del fichero (el log sigue abierto para escribir).</summary>
        Private Shared Sub Adjuntar(ByVal mensaje As MailMessage, ByVal ruta As String)
            If File.Exists(ruta) Then
                Using lector As New FileStream(ruta, FileMode.Open, FileAccess.Read, FileShare.ReadWrite)
                    Dim copia As New MemoryStream
                    lector.CopyTo(copia)
                    copia.Position = 0
                    mensaje.Attachments.Add(New Attachment(copia, Path.GetFileName(ruta)))
                End Using
            End If
        End Sub

        Private Sub btnInformeDispositivo_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnInformeDispositivo.Click
            Try
                Using informe As New USBDeviceInfo.frmDeviceInfo
                    informe.ShowDialog(Me)
                End Using
            Catch ex As Exception
                CLogFile.addError(ex)
            End Try
        End Sub

        Private Sub btnEnviar_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnEnviar.Click
            Cursor = Cursors.WaitCursor
            Dim enviado As Boolean = EnviarReporte()
            Cursor = Cursors.Default
            If enviado Then
                MessageBox.Show(Me, "The report has been sent.", Text, MessageBoxButtons.OK, MessageBoxIcon.Information)
                DialogResult = DialogResult.OK
            Else
                MessageBox.Show(Me, My.Resources.errorDeConexion, Text, MessageBoxButtons.OK, MessageBoxIcon.Error)
            End If
        End Sub

    End Class

End Namespace
