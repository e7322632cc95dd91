' Starts Octopus.exe through Programa on a fresh home folder for each test and drives its windows
' by title or button text. The tests cover the presentation and the single-copy check, the
' activation window when there is no licence, /reset and /log. Each test waits for a window with
' Programa.Esperar or Pulsar. It then checks the outcome through process exit, /proc arguments,
' the licence server's requests or files under the home folder.
Imports System.IO
Imports System.Threading
Imports Xunit

''' <summary>The start-up jobs of Octopus.exe, run as a program under Xvfb.</summary>
Public Class ArranqueTests

    ''' <summary>
    ''' The full window name shown at start-up, built from the program's own version string so that
    ''' Esperar's exact match finds it.
    ''' </summary>
    Private Shared ReadOnly VERSION As String = "Version " & Global.Octopus.GlobalesQuickTypist.versionQuickTypist()

    <Fact>
    Public Sub LaPresentacionMuestraLaVersionYUnaSegundaCopiaNoArranca()
        Using maquina As New Programa
            Dim primera As Process = maquina.Iniciar("")
            Assert.NotEqual("", Programa.Esperar(VERSION))
            ' The OK buttons already on screen are recorded before the second copy starts, so
            ' Pulsar clicks only an OK that appears afterwards.
            Dim avisos As List(Of String) = Programa.Ventanas("OK")
            Dim segunda As Process = maquina.Iniciar("")
            Programa.Pulsar("OK", avisos)
            Assert.True(Programa.Termina(segunda), "the second copy did not end")
            Assert.False(primera.HasExited)
        End Using
    End Sub

    <Fact>
    Public Sub SinLicenciaSeAbreActivationFormYCancelarTerminaElPrograma()
        Using maquina As New Programa
            ' The server's requests are counted before the start, so only requests from this run
            ' are searched.
            Dim antes As Integer = Programa.Servidor().Peticiones().Length
            Dim proceso As Process = maquina.Iniciar("")
            Programa.Pulsar("OK")
            Assert.Contains(Programa.Servidor().Peticiones().Skip(antes), Function(p) p.Contains("numeroEjecucionesPrueba.php"))
            Assert.NotEqual("", Programa.Esperar("&Cancel"))
            ' The activation window is a child process of Octopus.exe. In its /proc command line,
            ' args(1) is the ActivationForm.exe path, followed by five arguments: 0, en-US,
            ' Octopus, the version and CAMBIO_CLAVE.
            Dim activacion As Process = Process.GetProcesses().First(Function(p) Programa.PadreDe(p.Id) = proceso.Id)
            Dim args() As String = Programa.Argumentos(activacion.Id)
            Assert.EndsWith("ActivationForm.exe", args(1))
            Assert.Equal({"0", "en-US", "Octopus", Global.Octopus.GlobalesQuickTypist.versionQuickTypist(), "CAMBIO_CLAVE"}, args.Skip(2).ToArray())
            Programa.Pulsar("&Cancel")
            Assert.True(Programa.Termina(proceso), "Octopus.exe did not end")
        End Using
    End Sub

    <Fact>
    Public Sub ResetDevuelveLosAjustesASusValores()
        Using maquina As New Programa
            Restablecer(maquina)
            ' Single fails if the reset left more than one user.config under the data folder.
            Dim ajustes As String = Directory.GetFiles(Path.Combine(maquina.Casa, ".local", "share", "SyreRa"), "user.config", SearchOption.AllDirectories).Single()
            Dim texto As String = File.ReadAllText(ajustes)
            ' The search text includes the file's newline and four-space indent, so it matches
            ' only that exact layout.
            Dim siempreArriba As String = "<setting name=""SiempreArriba"" serializeAs=""String"">" & vbLf & "    <value>"
            Assert.Contains(siempreArriba & "False<", texto)
            File.WriteAllText(ajustes, texto.Replace(siempreArriba & "False<", siempreArriba & "True<"))
            Restablecer(maquina)
            Assert.Contains(siempreArriba & "False<", File.ReadAllText(ajustes))
        End Using
    End Sub

    ''' <summary>Octopus.exe /reset, answered OK to its question and to its notice.</summary>
    Private Shared Sub Restablecer(ByVal maquina As Programa)
        Dim proceso As Process = maquina.Iniciar("/reset")
        ' Cancel shows that the question is open. The OK buttons present at that moment belong to
        ' it, so the first one is clicked, and Pulsar then waits for a new OK, which is the
        ' notice.
        Assert.NotEqual("", Programa.Esperar("Cancel"))
        Dim pregunta As List(Of String) = Programa.Ventanas("OK")
        Programa.Clic(pregunta(0))
        Programa.Pulsar("OK", pregunta)
        Assert.True(Programa.Termina(proceso), "Octopus.exe /reset did not end")
    End Sub

    <Fact>
    Public Sub LogPideAlEscritorioQueMuestreElFicheroDeLog()
        Using maquina As New Programa
            Dim carpeta As String = Path.Combine(maquina.Casa, "bin")
            Dim pedido As String = Path.Combine(maquina.Casa, "xdg-open.txt")
            Directory.CreateDirectory(carpeta)
            ' A shell script named xdg-open is put first on the PATH passed to Iniciar, and it
            ' writes its arguments to xdg-open.txt. /log must exit and call it with CarpetaLog.
            File.WriteAllText(Path.Combine(carpeta, "xdg-open"), "#!/bin/sh" & vbLf & "echo ""$@"" > '" & pedido & "'" & vbLf)
            X("chmod", "+x " & Path.Combine(carpeta, "xdg-open"))
            Assert.True(Programa.Termina(maquina.Iniciar("/log", carpeta)))
            ' The script can finish after Octopus.exe has ended, so the file is polled for up to
            ' 15 seconds.
            Dim limite As Date = Now.AddSeconds(15)
            While Not File.Exists(pedido) AndAlso Now < limite
                Thread.Sleep(200)
            End While
            Assert.Equal(maquina.CarpetaLog, File.ReadAllText(pedido).Trim())
        End Using
    End Sub

End Class
