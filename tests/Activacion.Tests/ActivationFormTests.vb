' Drives ActivationForm.exe under mono on the X display and checks three things: the windows and
' message boxes it shows, the requests that reach the local licence server, and what it leaves in
' the registry. Three of the four tests first empty the licence key through Registro. The two that
' submit a code run inside ConFicheroVar, so that r.dat names CODIGO_VAR. Request counts are taken
' before an action and compared after it, because the server's log keeps every earlier test's
' requests. Each started process is killed in a Finally block if it is still running.
Imports System.Text
Imports Xunit

''' <summary>ActivationForm.exe started as Octopus.exe starts it, driven on the X display.</summary>
Public Class ActivationFormTests
    ''' <summary>
    ''' The same argument line for every test; its fourth token, 100, is the value the first test
    ''' reads back from the Version box.
    ''' </summary>
    Private Const ARGUMENTOS As String = "0 en-US Octopus 100 CAMBIO_CLAVE"
    ''' <summary>
    ''' Built around CODIGO_VAR so it matches the reseller that ConFicheroVar writes into r.dat; the
    ''' server still refuses it, as the online test shows.
    ''' </summary>
    Private Const CODIGO As String = "OUC" & CODIGO_VAR & "1234"

    ''' <summary>
    ''' Kills only a process that has not ended, so a test that already collected the exit code
    ''' through Terminar is left alone, and a failed assert does not leave windows open for the next
    ''' test.
    ''' </summary>
    Private Shared Sub Cerrar(ByVal p As Process)
        If Not p.HasExited Then p.Kill()
    End Sub

    <Fact>
    Public Sub OpensWithDiskSerialVersionAndAsksForTheStoredLicenceData()
        Registro()
        ' Counted before the program starts, so the assert below sees exactly one new request made
        ' during startup.
        Dim antes As Integer = Pedidas("datosLicencia2.php").Length
        Dim p As Process = Iniciar("ActivationForm.exe", ARGUMENTOS)
        Try
            Assert.NotEqual("", Ventana("Online activation"))
            Assert.Equal(antes + 1, Pedidas("datosLicencia2.php").Length)
            ' The data boxes are read on the telephone page, so the test switches to it first.
            Clic(Ventana("Activate by telephone instead"))
            Assert.Equal(DiscoDuro.CDiscoDuro.Serial, TextoJunto("Disk serial:"))
            Assert.Equal("100", TextoJunto("Version:"))
            ' Escape must close the form with exit code 0, which Terminar waits up to 15 seconds
            ' for.
            Teclas("Escape")
            Assert.Equal(0, Terminar(p))
        Finally
            Cerrar(p)
        End Try
    End Sub

    <Fact>
    Public Sub OnlineActivationChecksTheFieldsAndShowsTheServersRefusal()
        ConFicheroVar(
            Sub()
                Registro()
                Dim p As Process = Iniciar("ActivationForm.exe", ARGUMENTOS)
                Try
                    Ventana("Online activation")
                    ' Counted only after the window appears, so requests made during startup are
                    ' excluded.
                    Dim antes As Integer = Pedidas("index3.php").Length
                    Escribir(CODIGO)
                    ' With only the code typed, Return must stop at the required-fields check.
                    Teclas("Return")
                    Assert.Equal("Please fill in all the fields marked with *.", Cuerpo(Mensaje("Program activation")))
                    ' The double Tabs step over fields the test leaves empty; the two e-mail
                    ' addresses typed next deliberately differ.
                    Escribir("Ana") : Teclas("Tab") : Escribir("Lopez") : Teclas("Tab Tab") : Escribir("Gent")
                    Teclas("Tab Tab") : Escribir("5551234567") : Teclas("Tab Tab") : Escribir("ana@example.com")
                    Teclas("Tab") : Escribir("eva@example.com") : Teclas("Return")
                    Assert.Equal("The e-mail addresses do not match.", Cuerpo(Mensaje("Program activation")))
                    ' Both refusals so far come from local checks, so no request has gone to the
                    ' server.
                    Assert.Equal(antes, Pedidas("index3.php").Length)
                    Escribir("ana@example.com") : Teclas("Return")
                    Assert.Equal("The activation code is not correct.", Cuerpo(Mensaje("Program activation")))
                    ' Now the form sends exactly one request, and the server's refusal is what the
                    ' message shows.
                    Assert.Equal(antes + 1, Pedidas("index3.php").Length)
                    Dim peticion As String = Pedidas("index3.php").Last()
                    ' The name travels as Base64 of its UTF-8 bytes, placed after "&name=".
                    Assert.Contains("&name=" & Convert.ToBase64String(Encoding.UTF8.GetBytes("Ana")), peticion)
                    Assert.Contains("&language=en-US&", peticion)
                    ' The country parameter is URL-escaped Base64, so it is unescaped, then
                    ' decoded, then matched; the dots in the pattern accept any separator between
                    ' the words.
                    Assert.Matches("United.States.of.America", Encoding.UTF8.GetString(Convert.FromBase64String(Uri.UnescapeDataString(Parametro(peticion, "country")))))
                    ' A refused code leaves the form open rather than ending the program.
                    Assert.False(p.HasExited)
                    Assert.NotEqual("", Ventana("Online activation"))
                    Clic(Ventana("&Cancel"))
                    Assert.Equal(0, Terminar(p))
                Finally
                    Cerrar(p)
                End Try
            End Sub)
    End Sub

    <Fact>
    Public Sub TelephoneActivationRefusesAWrongCodeAndWritesNothing()
        ConFicheroVar(
            Sub()
                Registro()
                Dim p As Process = Iniciar("ActivationForm.exe", ARGUMENTOS)
                Try
                    Ventana("Online activation")
                    Clic(Ventana("Activate by telephone instead"))
                    Assert.NotEqual("", Ventana("Telephone activation"))
                    ' The 60-pixel offset clicks further into that window than Clic's default of 5
                    ' pixels.
                    Clic(Ventana("Activation code (telephone)"), 60)
                    Escribir(CODIGO)
                    ' Called only for its side effect: it clicks the box right of the label and
                    ' selects its text, so the phone code typed next replaces it. The returned
                    ' text is ignored.
                    TextoJunto("Telephone code:")
                    Escribir("0123456789ABCDEF") : Teclas("Return")
                    Assert.Equal("The activation code or the telephone code is not correct.", Cuerpo(Mensaje("Activation by telephone")))
                    ' A refused code must leave no CodigoActivacion value in the key that Registro
                    ' emptied.
                    Assert.Null(LeerRegistro("CodigoActivacion"))
                    Clic(Ventana("Activate online instead"))
                    Assert.False(p.HasExited)
                    Assert.NotEqual("", Ventana("Online activation"))
                Finally
                    Cerrar(p)
                End Try
            End Sub)
    End Sub

    <Fact>
    Public Sub CancelEndsWithExitCodeZero()
        ' The key is not reset here, so Cancel must end cleanly whatever an earlier test left in
        ' the registry.
        Dim p As Process = Iniciar("ActivationForm.exe", ARGUMENTOS)
        Try
            Ventana("Online activation")
            Clic(Ventana("&Cancel"))
            Assert.Equal(0, Terminar(p))
        Finally
            Cerrar(p)
        End Try
    End Sub

    ''' <summary>The message of a message box's copied text (its second block).</summary>
    Private Shared Function Cuerpo(ByVal copiado As String) As String
        ' Splits on the dashed separator line; piece 0 is empty, piece 1 the caption and piece 2
        ' the message. For "---\nProgram activation\n---\nThe code is wrong.\n---" it gives "The
        ' code is wrong.". The separator includes Environment.NewLine, so the copied text must use
        ' the platform's line ending.
        Return copiado.Split(New String() {"---------------------------" & Environment.NewLine}, StringSplitOptions.None)(2).Trim()
    End Function

    ''' <summary>
    ''' Returns the raw, still-escaped value of the first query parameter with that exact name. For
    ''' "index3.php?a=1&amp;country=QQ%3D%3D" and "country" it gives "QQ%3D%3D". It throws when
    ''' there is no "?" or no such parameter.
    ''' </summary>
    Private Shared Function Parametro(ByVal peticion As String, ByVal nombre As String) As String
        Return peticion.Split("?"c)(1).Split("&"c).First(Function(s) s.StartsWith(nombre & "=")).Substring(nombre.Length + 1)
    End Function
End Class
