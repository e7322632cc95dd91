' Sends a problem report through a mail server process started just for the test, then checks the
' delivered message. The server's port comes from its first output line and is written into the
' SMTP settings. The working directory is moved into a temporary folder. The report window, its
' device report and the final message box are each answered in turn. The Finally block undoes
' everything in reverse: it restores the directory and settings, ends the server and deletes the
' folder.
Imports System.IO
Imports System.Text.RegularExpressions
Imports Xunit

Public Class InformeTests

    <Fact>
    Public Sub ElInformeLlevaDescripcionInformeDelDispositivoYLogAlBuzon()
        Dim carpeta As String = Path.Combine(Path.GetTempPath(), Path.GetRandomFileName())
        Dim buzon As String = Path.Combine(carpeta, "mail")
        Directory.CreateDirectory(carpeta)
        ' Port 0 is passed, so the port actually used is read back from the server's output
        ' instead of being fixed.
        Dim servidor As Process = Process.Start(New ProcessStartInfo("mono", """" & Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "MailServer.exe") & """ 0 """ & buzon & """") With {.UseShellExecute = False, .RedirectStandardOutput = True})
        Dim anterior As String = Environment.CurrentDirectory
        Dim ajustes = Interior.Ajustes()
        Try
            ajustes("SmtpHost") = "127.0.0.1"
            ' ReadLine blocks until the server prints its address; if the line doesn't match, the
            ' group is empty and CInt throws.
            ajustes("SmtpPort") = CInt(Regex.Match(servidor.StandardOutput.ReadLine(), "127\.0\.0\.1:(\d+)").Groups(1).Value)
            ' Anything the program writes relative to the working directory lands in the folder
            ' that Finally deletes.
            Environment.CurrentDirectory = carpeta
            Using v As New Ventana
                Dim titulo As String = Nothing, mensaje As String = Nothing
                ' Pressing "Device report..." opens a window while this step is still running;
                ' because steps run from the message queue, the timer still hands that window to
                ' the second step.
                Assert.Equal(0, v.Menu("MenuOptionsReport",
                                       Sub(f)
                                           titulo = f.Text
                                           Assert.All(f.Controls.OfType(Of Button), Sub(b) Assert.True(f.ClientRectangle.Contains(b.Bounds)))
                                           f.Controls.OfType(Of TextBox).Single().Text = "The left pedal does nothing."
                                           Ventana.Pulsar(f, "Device report...")
                                           Ventana.Pulsar(f, "Send")
                                       End Sub,
                                       Sub(informe) informe.Close(),
                                       Sub(m)
                                           mensaje = Ventana.Textos(m)
                                           Ventana.Pulsar(m, "OK")
                                       End Sub))
                Assert.Equal("Report an incompatibility or problem", titulo)
                Assert.Contains("The report has been sent.", mensaje)
            End Using
            ' Single() requires exactly one message in the mailbox.
            Dim correo As String = File.ReadAllText(Directory.GetFiles(buzon, "*.eml").Single())
            Assert.Contains("X-Envelope-To: <reports@vendor.example>", correo)
            Assert.Contains("The left pedal does nothing.", correo)
            Assert.Contains("USBDeviceInfo.txt", correo)
            Assert.Contains("OctopusUC0.log", correo)
        Finally
            Environment.CurrentDirectory = anterior
            ajustes.Reset()
            ' Waiting for the killed server to exit ensures it has ended before its mailbox folder
            ' is deleted.
            servidor.Kill()
            servidor.WaitForExit()
            Directory.Delete(carpeta, True)
        End Try
    End Sub
End Class
