' Opens the licence window with a local licence server standing in for the network. It is reached
' through both the process's default web proxy and the http_proxy variable. The test checks the
' phone-activation fields and the requests the server received. It also checks that "Change
' licence key..." runs an external activation program, which is cancelled with Escape. The licence
' window must stay open through all of this. The proxy, the environment variable and the server
' are restored in Finally.
Imports System.Net
Imports Xunit

Public Class LicenciaTests

    <Fact>
    Public Sub MuestraElCodigoTelefonicoYCambiarClaveAbreActivationForm()
        ' Port 0 is passed; the port in use is read from Puerto after Iniciar.
        Dim servidor As New LicenseServer.CServidorLicencias(0)
        servidor.Iniciar()
        Dim proxyAntes As IWebProxy = WebRequest.DefaultWebProxy
        WebRequest.DefaultWebProxy = New WebProxy("http://127.0.0.1:" & servidor.Puerto)
        ' The default proxy covers requests made in this process, while the environment variable
        ' reaches processes the window starts.
        Environment.SetEnvironmentVariable("http_proxy", "http://127.0.0.1:" & servidor.Puerto)
        Dim datos As New Activacion.CDatosLicencia("Octopus", "A1234", New Utilidades.CProxy)
        Octopus.GlobalesQuickTypist.datosLicencia = datos
        Try
            Using v As New Ventana
                Dim mensaje As String = "", campos As String() = Nothing, sigueAbierta As Boolean
                ' One step answers both windows: a message box has its text kept and OK pressed,
                ' while the licence window gets the full checks.
                Dim responder As Action(Of Form) =
                    Sub(f)
                        If TypeOf f IsNot Octopus.frmDatosLicencia Then
                            mensaje = Ventana.Textos(f)
                            Ventana.Pulsar(f, "OK")
                            Return
                        End If
                        ' "$this" stands for the form itself, so the first value is its title;
                        ' each other name takes the first control found anywhere in the form.
                        campos = {"$this", "txtCodigo", "txtTelNombre", "txtTelDiskSerial", "txtTelVersion"}.Select(Function(c) If(c = "$this", f, f.Controls.Find(c, True)(0)).Text).ToArray()
                        Assert.True(f.Controls.Find("gbxTelefónica", True)(0).Visible)
                        Assert.False(f.Controls.Find("gbxOnline", True)(0).Visible)
                        ' Escape cancels ActivationForm.exe, which the button waits for.
                        Dim xdotool = Process.Start("xdotool", "search --sync --name ""^Online activation$"" sleep 0.5 windowfocus --sync %1 key Escape")
                        Ventana.Pulsar(f, "Change licence key...")
                        Assert.True(xdotool.WaitForExit(5000))
                        sigueAbierta = f.Visible
                        Ventana.Pulsar(f, "OK")
                    End Sub
                Assert.Equal(0, v.Menu("ActivateLicenseByInternetToolStripMenuItem", responder, responder))
                ' The expected phone code is computed by the same licence data object, so the test
                ' checks how it is shown, not the algorithm.
                Assert.Equal({"Licence details", "A1234", datos.CalcularCodigoActivacionTelefonica(), DiscoDuro.CDiscoDuro.Serial, "100"}, campos)
                ' These server checks depend on a network interface being up, so they run only
                ' when one is.
                If NetworkInformation.NetworkInterface.GetIsNetworkAvailable() Then
                    Assert.Contains("This licence was not found on the server.", mensaje)
                    Assert.Contains(servidor.Peticiones(), Function(p) p.Contains("/OctopusContratoMantenimiento/datosLicencia.php?cod_Prod=QTEyMzQ="))
                End If
                Assert.Contains(servidor.Peticiones(), Function(p) p.Contains("datosLicencia2.php"))
                Assert.True(sigueAbierta)
                ' The global licence data must still be the same object after the window closes.
                Assert.Same(datos, Octopus.GlobalesQuickTypist.datosLicencia)
            End Using
        Finally
            WebRequest.DefaultWebProxy = proxyAntes
            Environment.SetEnvironmentVariable("http_proxy", Nothing)
            servidor.Detener()
        End Try
    End Sub
End Class
