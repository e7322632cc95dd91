''' <summary>
''' Pantalla de inicio de la aplicación.
''' </summary>
Public NotInheritable Class frmSplashIXTEVEL
    Private Const CLAVE_FIRMA_ENVIO As String = "<SEND_SIGNATURE_KEY>"
    Private Const CLAVE_FIRMA_RESPUESTA As String = "<RESPONSE_SIGNATURE_KEY>"

    ''' <summary>
    ''' Fades the splash in: opacity starts at zero and each Timer2 tick raises it, so at 50 ms per
    ''' tick and 0.02 per step the form reaches full opacity after about 50 ticks, roughly 2.5
    ''' seconds.
    ''' </summary>
    Private Sub frmSplashDictaLaw_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try

            Me.Opacity = 0.0
            Timer2.Interval = 50
            Timer2.Start()

            'ponemos la versión
            Me.lblVersion.Text = My.Resources.version + GlobalesQuickTypist.versionQuickTypist()

            Me.TopMost = Me.TopMost
            ' The picture is replaced only when r.png exists in the process's current directory;
            ' otherwise the designer image stays.
            If System.IO.File.Exists("r.png") Then
                Me.PictureBox1.Image = New System.Drawing.Bitmap("r.png")
            End If
        Catch ex As Exception
            LogFile.CLogFile.addError(ex)
        End Try
    End Sub

    Private Sub frmSplashDictaLaw_FormClosing(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        Try
            ' Fades the splash out on the UI thread before it closes, so the form stays on screen
            ' and unresponsive until opacity reaches zero: from full opacity that is about 50
            ' steps of 25 ms, roughly 1.25 seconds, and fewer if it closes mid fade-in.
            While Me.Opacity > 0.0
                Me.Opacity -= 0.02
                System.Threading.Thread.Sleep(25)
            End While

        Catch ex As Exception
            LogFile.CLogFile.addError(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Con esta rutina hacemos visible el botón 'Ok' una vez se ha cargado el programa principal.
    ''' </summary>
    Public Sub hacerVisibleBotonOk()
        Try
            ' The button is hidden until this is called, so the splash cannot be dismissed through
            ' it before then.
            Me.btnCancelar.Visible = True
            Me.Cursor = Cursors.Default
        Catch ex As Exception
            LogFile.CLogFile.addError(ex)
        End Try
    End Sub

    Private Sub btnCancelar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancelar.Click
        Try
            ' Closing raises FormClosing, which runs the fade-out above before the form
            ' disappears.
            Me.Close()
        Catch ex As Exception

        End Try
    End Sub

    Private Sub Timer2_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer2.Tick
        Try
            ' Keeps adding 0.02 until opacity is no longer below 1.0, then stops the timer so
            ' ticks do not keep running after the fade-in.
            If Me.Opacity < 1.0 Then
                Me.Opacity += 0.02
            Else
                Timer2.Stop()
            End If
        Catch ex As Exception
            LogFile.CLogFile.addError(ex)
        End Try
    End Sub

    Private Sub lnkHWHardware_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lnkHWHardware.LinkClicked
        Try
            Octopus.goToWebpage("http://www.hardware-vendor.example")
        Catch ex As Exception
            LogFile.CLogFile.addError(ex.ToString)
        End Try
    End Sub

    Private Sub lnkSWHardware_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lnkSWHardware.LinkClicked
        Try
            Octopus.goToWebpage("http://www.software-vendor.example")
        Catch ex As Exception
            LogFile.CLogFile.addError(ex.ToString)
        End Try
    End Sub

    Private Sub lnkSeller_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lnkSeller.LinkClicked
        Try
            ' The target is the first element returned by infoVARFichero; if that array is empty,
            ' the resulting exception is caught and logged, and no page opens.
            Octopus.goToWebpage(Utilidades.CUtilidades.infoVARFichero()(0))
        Catch ex As Exception
            LogFile.CLogFile.addError(ex.ToString)
        End Try
    End Sub

    Private Sub PictureBox1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles PictureBox1.Click
        Try
            ' Clicking the picture opens the same page as the seller link.
            Octopus.goToWebpage(Utilidades.CUtilidades.infoVARFichero()(0))

        Catch ex As Exception
            LogFile.CLogFile.addError(ex.ToString)
        End Try
    End Sub

    Private Sub pbSyreRa_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles pbSyreRa.Click
        Try
            Octopus.goToWebpage("http://www.hardware-vendor.example")
        Catch ex As Exception
            LogFile.CLogFile.addError(ex.ToString)
        End Try
    End Sub
End Class
