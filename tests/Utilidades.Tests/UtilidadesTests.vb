' Tests three utilities: manual proxy routing, a startup entry, and disk serial numbers. The proxy
' test runs a local TCP listener as a fake proxy. A background task reads the request line, drains
' headers to the blank line and sends a fixed reply. The test then checks both the body and the
' request line. The startup test expects an autostart .desktop file under application data that
' runs the executable through mono.
Imports System.IO
Imports System.Net
Imports System.Net.Sockets
Imports Utilidades
Imports Xunit

Public Class UtilidadesTests

    <Fact>
    Public Sub UnaPeticionConProxyManualPasaPorEseProxy()
        ' Port 0 lets the OS choose a free port, which is read back on the next line.
        Dim escucha As New TcpListener(IPAddress.Loopback, 0)
        escucha.Start()
        Dim puerto As Integer = CType(escucha.LocalEndpoint, IPEndPoint).Port
        Dim primeraLinea As String = Nothing
        ' Accepting on another task lets the blocking GetResponse below find a peer.
        Dim servidor = Threading.Tasks.Task.Run(
            Sub()
                Using cliente = escucha.AcceptTcpClient(), flujo = cliente.GetStream()
                    Dim lector As New StreamReader(flujo)
                    primeraLinea = lector.ReadLine()
                    ' A blank line ends the headers. In Visual Basic a Nothing string also equals
                    ' "", so the loop also stops if the client closes early.
                    Do While lector.ReadLine() <> ""
                    Loop
                    ' Content-Length 2 matches "ok", so the client reads exactly the body.
                    Dim respuesta = Text.Encoding.ASCII.GetBytes("HTTP/1.0 200 OK" & vbCrLf & "Content-Length: 2" & vbCrLf & vbCrLf & "ok")
                    flujo.Write(respuesta, 0, respuesta.Length)
                End Using
            End Sub)
        Try
            Dim proxy As New CProxy(CProxy.tProxyOption.Manual, False, "usuario", "clave", New Uri("http://127.0.0.1:" & puerto), CStr(puerto))
            Dim peticion = proxy.ObtenerProxy(WebRequest.Create("http://licencias.example/peticion?x=1"))
            ' A misrouted request fails after 10 seconds instead of hanging.
            peticion.Timeout = 10000
            Using respuesta = peticion.GetResponse(), lector As New StreamReader(respuesta.GetResponseStream())
                Assert.Equal("ok", lector.ReadToEnd())
            End Using
            ' Waiting for the task ensures primeraLinea has been written before it is checked.
            Assert.True(servidor.Wait(5000))
            ' A request sent through a proxy carries the absolute URI, which proves the proxy was
            ' used. The .example host is never contacted.
            Assert.Equal("GET http://licencias.example/peticion?x=1 HTTP/1.1", primeraLinea)
        Finally
            escucha.Stop()
        End Try
    End Sub

    <Fact>
    Public Sub LaEntradaDeInicioSeCreaYSeElimina()
        Dim nombre As String = "OctopusPrueba" & Guid.NewGuid().ToString("N")
        Dim ejecutable As String = Path.Combine(Path.GetTempPath(), "Octopus", "Octopus.exe")
        Dim entrada As String = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData), "autostart", nombre & ".desktop")
        CUtilidades.annadirIniciarConWindowsShortcut(nombre, ejecutable)
        Assert.Contains("Exec=mono """ & ejecutable & """", File.ReadAllText(entrada))
        CUtilidades.eliminarIniciarConWindowsShortcut(nombre)
        Assert.False(File.Exists(entrada))
    End Sub

    <Fact>
    Public Sub LosNumerosDeSerieDelDiscoSeLeen()
        Assert.False(String.IsNullOrWhiteSpace(DiscoDuro.CDiscoDuro.Serial))
        Assert.False(String.IsNullOrWhiteSpace(DiscoDuro.CDiscoDuro.VolSerial))
        ' Two reads must match, so the serial is stable between calls.
        Assert.Equal(DiscoDuro.CDiscoDuro.Serial, DiscoDuro.CDiscoDuro.Serial)
    End Sub

End Class
