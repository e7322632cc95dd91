Imports System.Net
Imports System.Threading
Imports Xunit

Public Class LicenciaTests

    ''' <summary>Runs a program and gives what it writes.</summary>
    Private Shared Function X(ByVal programa As String, ByVal argumentos As String) As String
        Using p As Process = Process.Start(New ProcessStartInfo(programa, argumentos) With {.UseShellExecute = False, .RedirectStandardOutput = True})
            Dim salida As String = p.StandardOutput.ReadToEnd()
            p.WaitForExit()
            Return salida.Trim()
        End Using
    End Function

    ''' <summary>Presses Escape in the first window of that title that shows within 30 seconds.</summary>
    Private Shared Function Cancelar(ByVal titulo As String) As Thread
        Dim hilo As New Thread(Sub()
                                   Dim limite As Date = Now.AddSeconds(30)
                                   Dim id As String = ""
                                   While id = "" AndAlso Now < limite
                                       Thread.Sleep(300)
                                       id = X("xdotool", "search --name ""^" & titulo & "$""").Split(ControlChars.Lf)(0)
                                   End While
                                   If id = "" Then Return
                                   Thread.Sleep(500)
                                   X("xdotool", "windowfocus --sync " & id & " key Escape")
                               End Sub)
        hilo.IsBackground = True
        hilo.Start()
        Return hilo
    End Function

    <Fact>
    Public Sub MuestraElCodigoTelefonicoYCambiarClaveAbreActivationForm()
        Dim servidor As New LicenseServer.CServidorLicencias(0)
        servidor.Iniciar()
        Dim proxyAntes As IWebProxy = WebRequest.DefaultWebProxy
        WebRequest.DefaultWebProxy = New WebProxy("http://127.0.0.1:" & servidor.Puerto)
        Environment.SetEnvironmentVariable("http_proxy", "http://127.0.0.1:" & servidor.Puerto)
        Dim datos As New Activacion.CDatosLicencia("Octopus", "A1234", New Utilidades.CProxy)
        Octopus.GlobalesQuickTypist.datosLicencia = datos
        Try
            Using v As New Ventana
                Dim licencia As Form = Nothing, mensaje As String = "", campos As String() = Nothing, sigueAbierta As Boolean
                Dim responder As Action(Of Form) =
                    Sub(f)
                        If TypeOf f IsNot Octopus.frmDatosLicencia Then
                            mensaje = Ventana.Textos(f)
                            Ventana.Pulsar(f, "OK")
                            Return
                        End If
                        licencia = f
                        campos = {"txtCodigo", "txtTelNombre", "txtTelDiskSerial", "txtTelVersion"}.Select(Function(c) f.Controls.Find(c, True)(0).Text).ToArray()
                        Assert.True(f.Controls.Find("gbxTelefónica", True)(0).Visible)
                        Assert.False(f.Controls.Find("gbxOnline", True)(0).Visible)
                        Dim hilo As Thread = Cancelar("Online activation")
                        Ventana.Pulsar(f, "Change licence key...")
                        Assert.True(hilo.Join(5000))
                        sigueAbierta = f.Visible
                        Ventana.Pulsar(f, "OK")
                    End Sub
                Assert.Equal(0, v.Menu("ActivateLicenseByInternetToolStripMenuItem", responder, responder))
                Assert.Equal("Licence details", licencia.Text)
                Assert.Equal({"A1234", datos.CalcularCodigoActivacionTelefonica(), DiscoDuro.CDiscoDuro.Serial, "100"}, campos)
                If NetworkInformation.NetworkInterface.GetIsNetworkAvailable() Then
                    Assert.Contains("This licence was not found on the server.", mensaje)
                    Assert.Contains(servidor.Peticiones(), Function(p) p.Contains("/OctopusContratoMantenimiento/datosLicencia.php?cod_Prod=QTEyMzQ="))
                End If
                Assert.Contains(servidor.Peticiones(), Function(p) p.Contains("datosLicencia2.php"))
                Assert.True(sigueAbierta)
                Assert.Same(datos, Octopus.GlobalesQuickTypist.datosLicencia)
            End Using
        Finally
            WebRequest.DefaultWebProxy = proxyAntes
            Environment.SetEnvironmentVariable("http_proxy", Nothing)
            servidor.Detener()
        End Try
    End Sub
End Class
