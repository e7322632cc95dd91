' Runs parts of Octopus inside the test process. A private start-up method is reached through
' reflection, the main form is shown and its fields are read with Miembro, and frmSendReport sends
' to a local MailServer.exe. Settings changed through Ajustes are checked afterwards, and the mail
' test resets them in Finally.
Imports System.IO
Imports System.Reflection
Imports System.Threading
Imports Xunit

''' <summary>The jobs behind the licence check, in this process: the program's own classes and forms.</summary>
Public Class VentanasTests

    ''' <summary>
    ''' The program's assembly, taken from a public type so that non-public types can be looked up
    ''' by name.
    ''' </summary>
    Private Shared ReadOnly Ensamblado As Assembly = GetType(Global.Octopus.Octopus).Assembly

    <Fact>
    Public Sub LaPrimeraEjecucionCreaLaEntradaDeInicioYDejaLaMarcaA0()
        ' The entry is deleted and primeraEjecucion set to a value other than 0, so each assert
        ' below can only pass through what the method does.
        Dim entrada As String = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData), "autostart", "Octopus USB Controller.desktop")
        File.Delete(entrada)
        Ajustes()("primeraEjecucion") = -999
        ' comprobarPrimeraEjecucion is Shared and non-public, so it is invoked through reflection
        ' with no instance and no arguments.
        Ensamblado.GetType("Octopus.My.MyApplication").GetMethod("comprobarPrimeraEjecucion", BindingFlags.Static Or BindingFlags.NonPublic).Invoke(Nothing, Nothing)
        Try
            Assert.Equal(0, Ajustes()("primeraEjecucion"))
            ' The expected value is today's date formatted by ToString in the current culture.
            Assert.Equal(Date.Today.ToString(), Ajustes()("UltimaActualizacion"))
            Assert.True(File.Exists(entrada))
        Finally
            File.Delete(entrada)
        End Try
    End Sub

    <Fact>
    Public Sub LaVentanaPrincipalSeAbreConSusMenusYElTeclado()
        ' Installed before the form is created, so that work posted through the context runs on
        ' this thread while DoEvents pumps messages.
        SynchronizationContext.SetSynchronizationContext(New WindowsFormsSynchronizationContext)
        Dim principal As New Global.Octopus.Octopus
        Try
            principal.Show()
            Application.DoEvents()
            Dim menus As MenuStrip = CType(Miembro(principal, "MenuStrip1"), MenuStrip)
            Assert.True(menus.Items.Count >= 4)
            Dim dispositivos As ComboBox = CType(Miembro(principal, "cmbDevices"), ComboBox)
            Assert.Contains("Active Keyboard & External Keypads", dispositivos.Items.Cast(Of Object).Select(Function(i) i.ToString()))
            Assert.NotNull(CType(Miembro(principal, "picPedalImage"), PictureBox).Image)
            Assert.True(CType(Miembro(principal, "dgvAcciones"), DataGridView).Columns.Count >= 2)
        Finally
            ' The tray icon is hidden and m_RegisterUSBDevice is disposed explicitly before the
            ' main form is closed. The final DoEvents lets the queued close messages run.
            CType(Miembro(principal, "NotifyIcon"), NotifyIcon).Visible = False
            CType(Miembro(principal, "m_RegisterUSBDevice"), Form).Dispose()
            principal.Close()
            principal.Dispose()
            Application.DoEvents()
        End Try
    End Sub

    <Fact>
    Public Sub ElInformeLlegaPorCorreoConSuDescripcion()
        Dim buzon As String = Path.Combine(Path.GetTempPath(), "mail-" & Guid.NewGuid().ToString("N"))
        ' MailServer.exe runs under mono with the port and mailbox folder. Its first line of
        ' output is read before anything is sent, as the sign that it is listening.
        Dim puerto As Integer = PuertoLibre()
        Dim servidor As Process = Process.Start(New ProcessStartInfo("mono", """" & Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "MailServer.exe") & """ " & puerto & " """ & buzon & """") With {.UseShellExecute = False, .RedirectStandardOutput = True})
        Try
            servidor.StandardOutput.ReadLine()
            ' Points the report's SMTP settings at the local server; Ajustes().Reset() in Finally
            ' puts them back.
            Ajustes()("SmtpHost") = "127.0.0.1"
            Ajustes()("SmtpPort") = puerto
            Using informe As New Global.Octopus.EnviarReportes.frmSendReport("Octopus USB Controller", "reports@vendor.example", "sender@vendor.example", "secreto", False)
                CType(Miembro(informe, "txtDescripcion"), TextBox).Text = "The left pedal does nothing."
                ' Sending must succeed and leave exactly one .eml file, holding the envelope
                ' recipient, the description and OctopusUC0.log.
                Assert.True(informe.EnviarReporte())
            End Using
            Dim correo As String = File.ReadAllText(Directory.GetFiles(buzon, "*.eml").Single())
            Assert.Contains("X-Envelope-To: <reports@vendor.example>", correo)
            Assert.Contains("The left pedal does nothing.", correo)
            Assert.Contains("OctopusUC0.log", correo)
        Finally
            Ajustes().Reset()
            servidor.Kill()
            servidor.WaitForExit()
            Directory.Delete(buzon, True)
        End Try
    End Sub

    ''' <summary>
    ''' Binding port 0 makes the system choose a free loopback port. The port is read and the
    ''' listener stopped so that MailServer.exe can bind it.
    ''' </summary>
    Private Shared Function PuertoLibre() As Integer
        Dim oyente As New Net.Sockets.TcpListener(Net.IPAddress.Loopback, 0)
        oyente.Start()
        Dim puerto As Integer = CType(oyente.LocalEndpoint, Net.IPEndPoint).Port
        oyente.Stop()
        Return puerto
    End Function

End Class
