' Tests the proxy settings window. A valid manual proxy must be saved to the settings and turned
' into a new proxy object on the global licence data. An invalid address must show an error, leave
' the window open and save nothing. Guardado takes a snapshot of the saved proxy values for
' before-and-after comparison.
Imports System.Net
Imports Xunit

Public Class ProxyTests

    <Fact>
    Public Sub ProxyManualSeGuardaYPasaALosDatosDeLicencia()
        Dim antes As New Utilidades.CProxy
        Octopus.GlobalesQuickTypist.datosLicencia = New Activacion.CDatosLicencia("Octopus", "A123", antes)
        Using v As New Ventana
            Dim titulo As String = Nothing
            Assert.Equal(0, v.Menu("MenuOptionsProxy",
                   Sub(f)
                       titulo = f.Text
                       ' The host and port fields show localhost and 8080 before anything is
                       ' edited.
                       Assert.Equal({"localhost", "8080"}, {f.Controls.Find("txtHost", True)(0).Text, f.Controls.Find("txtPort", True)(0).Text})
                       Ventana.Poner(f, "cboProxyOption", 1, "chkDefaultAuth", False, "txtHost", "127.0.0.1", "txtPort", "3128", "txtUserName", "ana", "txtPassword", "secreto")
                       Ventana.Pulsar(f, "OK")
                   End Sub))
            Assert.Equal("Proxy settings", titulo)
        End Using
        Dim ajustes = Interior.Ajustes()
        ajustes.Reload()
        ' The host is saved as a URI string with a trailing slash, while the port is kept as a
        ' string.
        Assert.Equal({1, "http://127.0.0.1:3128/", "3128", "ana", "secreto", False, False},
                     {ajustes("ProxyOption"), ajustes("ProxyHost").ToString(), ajustes("ProxyPort"), ajustes("ProxyUser"), ajustes("ProxyPassword"), ajustes("ProxyDefaultAuthentification"), ajustes("CheckedProxyUsuarioWindows")})
        Dim nuevo = Octopus.GlobalesQuickTypist.datosLicencia.Proxy
        Assert.NotSame(antes, nuevo)
        ' The new proxy object is applied to a request, and the check confirms the address and the
        ' user name of its credentials.
        Dim peticion = nuevo.ObtenerProxy(WebRequest.Create("http://vendor.example/"))
        Assert.Equal(New Uri("http://127.0.0.1:3128/"), CType(peticion.Proxy, WebProxy).Address)
        Assert.Equal("ana", CType(peticion.Proxy.Credentials, NetworkCredential).UserName)
    End Sub

    Private Shared Function Guardado() As Object()
        Dim ajustes = Interior.Ajustes()
        Return {ajustes("ProxyOption"), ajustes("ProxyHost"), ajustes("ProxyPort")}
    End Function

    <Fact>
    Public Sub UnaDireccionMalaMuestraErrDirProxyYNoGuarda()
        Using v As New Ventana
            Dim proxy As Form = Nothing, mensaje As String = Nothing, antes = Guardado()
            ' Menu must return 1: after the error the proxy window stays open, and only Responder
            ' closes it.
            Assert.Equal(1, v.Menu("ConfigProxyToolStripMenuItem",
                   Sub(f)
                       proxy = f
                       Ventana.Poner(f, "cboProxyOption", 1, "txtHost", "proxy.local", "txtPort", "port")
                       Ventana.Pulsar(f, "OK")
                   End Sub,
                   Sub(m)
                       mensaje = Ventana.Textos(m)
                       Ventana.Pulsar(m, "OK")
                   End Sub))
            Assert.Equal("Proxy", proxy.Text)
            ' The message is cut before the OK button's text, so only the title and the message
            ' itself are compared.
            Assert.Equal("Use a proxy server" & vbLf & "The proxy address or port is not valid.", mensaje.Substring(0, mensaje.IndexOf(vbLf & "OK")))
            ' The saved proxy option, host and port must be the same as before the window opened.
            Assert.Equal(antes, Guardado())
        End Using
    End Sub
End Class
