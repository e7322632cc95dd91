Imports Xunit

''' <summary>The operation modes, the views and the tray icon, and the language menu.</summary>
Public Class VistasTests

    ''' <summary>
    ''' Each mode item saves its mode and is the one checked; the pedals then act in it: the
    ''' keyboard mode sends the entry's plain key (Ctrl+X by default), the manual one nothing.
    ''' </summary>
    <Fact>
    Public Sub ElModoElegidoSeGuardaYLosPedalesActuanEnEl()
        Using v As New Ventana({Tecla(Keys.B), Tecla(Keys.C), Tecla(Keys.D)})
            Using d As New Destino
                Dim hechos As New List(Of String)
                For Each modo In {"MenuModosTeclado", "MenuModosManual"}
                    v.Menu(modo)
                    d.Teclas.Clear()
                    v.Pisar(0)
                    v.Pisar(-1)
                    Esperar(Function() False, 0.5)
                    hechos.Add(Ajustes()("ModoFuncionamiento").ToString() & " " & CType(v.Miembro(modo), ToolStripMenuItem).Checked & " " & String.Join(" ", d.Teclas))
                Next
                Assert.Equal({"Teclado True +ControlKey +X -X -ControlKey", "Manual True "}, hechos)
                Assert.False(CType(v.Miembro("MenuModosTeclado"), ToolStripMenuItem).Checked)
            End Using
        End Using
    End Sub

    ''' <summary>
    ''' Tray only hides the window with a balloon, and a double-click on the icon brings it back;
    ''' the reduced view drops the border and shows the whole grid; always on top and the title bar
    ''' are kept; closing the window leaves it in the tray, Windows shutting down is not held up by
    ''' the tray, and Exit from the icon's menu saves and ends.
    ''' </summary>
    <Fact>
    Public Sub LasVistasLaBandejaYSalir()
        Using v As New Ventana()
            Dim icono = CType(v.Miembro("NotifyIcon"), NotifyIcon)
            v.Menu("SóloIconoToolStripMenuItem")
            Assert.Equal({False, True}, {v.Principal.Visible, icono.BalloonTipTitle = CStr(Recurso("tituloTrayIcon"))})
            v.Llamar("NotifyIcon_MouseDoubleClick", icono, New MouseEventArgs(MouseButtons.Left, 2, 0, 0, 0))
            Assert.Equal({True, True}, {v.Principal.Visible, v.Principal.FormBorderStyle = FormBorderStyle.Sizable})
            v.Menu("MenuViewReducedToolStripMenuItem")
            Assert.Equal({ModoVista.Reducida, FormBorderStyle.None, True}, {Ajustes()("ModoVista"), v.Principal.FormBorderStyle, v.Grid().Bottom <= v.Principal.ClientSize.Height})
            v.Menu("ModoFlotanteToolStripMenuItem")
            v.Menu("MenuVistaSiempreArriba")
            v.Menu("MenuMostrarBarra")
            Assert.Equal({True, True, False, False}, {v.Principal.TopMost, Ajustes()("SiempreArriba"), Ajustes()("MostrarBarraTítulo"), v.Principal.FormBorderStyle = FormBorderStyle.Sizable})
            v.Principal.Close()
            Assert.Equal({False, False}, {v.Principal.Visible, v.Principal.IsDisposed})
            Assert.Equal(ModoVista.SoloIcono, Ajustes()("ModoVista"))
            Dim apagado As New FormClosingEventArgs(CloseReason.WindowsShutDown, False)
            v.Llamar("Form1_FormClosing", v.Principal, apagado)
            Assert.False(apagado.Cancel)
            v.Menu("MenuIconoSalir")
            Assert.True(v.Principal.IsDisposed)
            Assert.Equal(Keys.None, Guardada(0, ID_TECLADO).ConfTeclaPersonalizada.ConfTeclaSimple.Pulsada)
        End Using
    End Sub

    ''' <summary>
    ''' The language menu saves the choice, checks it and applies that language's texts: the menus
    ''' and the status bar in French, then in English again.
    ''' </summary>
    <Fact>
    Public Sub ElIdiomaSeGuardaYAplicaLosTextos()
        Using v As New Ventana()
            Dim vista = CType(v.Miembro("MenuVista"), ToolStripItem), usuario = CType(v.Miembro("tslNombreUsuario"), ToolStripItem)
            Dim textos = Function() CStr(Ajustes()("LenguaInterfaz")) & " " & CType(v.Miembro("FrenchToolStripMenuItem"), ToolStripMenuItem).Checked & " " & vista.Text & " " & usuario.Text
            v.Menu("FrenchToolStripMenuItem")
            Assert.Equal("fr-BE True &Affichage Dragon n'est pas lancé", textos())
            v.Menu("EnglishToolStripMenuItem")
            Assert.Equal("en-US False &View Dragon is not running", textos())
        End Using
    End Sub
End Class
