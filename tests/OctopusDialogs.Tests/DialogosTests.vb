' Drives three groups of the main window's menu items through Ventana.Menu: the About box, the
' update check, and the help links. Each window a click opens is answered by a step that records
' its texts and presses OK. Every test asserts that Menu returns 0, so no window was left for the
' helper to force shut.
Imports Xunit

Public Class DialogosTests

    <Fact>
    Public Sub AcercaDeMuestraLaVersionYSeCierraConOk()
        Using v As New Ventana
            Dim textos As String = Nothing, ok As Boolean
            Assert.Equal(0, v.Menu("AcercaDeToolStripMenuItem",
                                   Sub(f)
                                       ' An assertion failing inside a step is caught by
                                       ' Ventana.Responder and rethrown once the click and its
                                       ' windows are done, so the test still fails.
                                       Assert.IsType(Of Octopus.frmSplashIXTEVEL)(f)
                                       textos = Ventana.Textos(f)
                                       ' The flag is only stored here and asserted after Menu
                                       ' returns.
                                       ok = CType(Miembro(f, "btnCancelar"), Button).Visible
                                       Ventana.Pulsar(f, "OK")
                                   End Sub))
            Assert.True(ok)
            Assert.Contains("Version 100", textos)
        End Using
    End Sub

    <Fact>
    Public Sub ActualizacionesPidePermisoYDiceQueNoHayNinguna()
        Using v As New Ventana
            Dim textos As New List(Of String)
            Dim responder As Action(Of Form) = Sub(m)
                                                   textos.Add(Ventana.Textos(m))
                                                   Ventana.Pulsar(m, "OK")
                                               End Sub
            ' The same step is passed twice because the item opens two windows one after the
            ' other: the administrator-rights notice first, then the result.
            Assert.Equal(0, v.Menu("ActualizacionesToolStripMenuItem", responder, responder))
            Assert.Equal(2, textos.Count)
            Assert.StartsWith("Updates" & vbLf & "Installing an update needs administrator rights", textos(0))
            Assert.StartsWith("Update" & vbLf & "No update is available.", textos(1))
            ' A finished check stores today's date as a string in the UltimaActualizacion setting.
            Assert.Equal(Date.Today.Date.ToString(), Interior.Ajustes()("UltimaActualizacion"))
            Assert.True(v.Principal.Visible)
        End Using
    End Sub

    ''' <summary>Mono can't hand a web address to the desktop here: each link's attempt is logged.</summary>
    <Fact>
    Public Sub LosEnlacesDeAyudaYElManualSePidenAlEscritorio()
        ' Counts the log entries where a Win32Exception line is followed, with no '@' in between,
        ' by a stack frame ending in the given method name.
        Dim errores = Function(metodo As String) Text.RegularExpressions.Regex.Matches(IO.File.ReadAllText(LogFile.CLogFile.fileName), "Win32Exception[^\n]*\n[^@]*\." & metodo & " ").Count
        Using v As New Ventana
            For Each enlace In {"MenuHelpSyreRa", "SyreRaSoftwareInfoToolStripMenuItem", "InstructionsToolStripMenuItem"}
                ' The Instructions item fails in its own click handler, and the other two fail in
                ' goToWebpage, so each link is counted against a different frame.
                Dim metodo As String = If(enlace.StartsWith("Instructions"), "InstructionsToolStripMenuItem_Click", "goToWebpage")
                ' Counting before and after each click means log entries from earlier runs don't
                ' matter, and each click must add exactly one entry.
                Dim antes As Integer = errores(metodo)
                Assert.Equal(0, v.Menu(enlace))
                Assert.Equal(antes + 1, errores(metodo))
            Next
        End Using
    End Sub
End Class
