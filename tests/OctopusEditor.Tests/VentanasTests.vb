' Tests the action editor pages where one item is chosen from a list. Each test builds a
' Principal, opens the editor on one entry with Editar, and drives it in a callback: it picks a
' page, sets that page's combo box to an enum value and clicks accept. Afterwards it checks the
' action text shown for that entry.
Imports Xunit
Imports ConfiguracionTeclas

''' <summary>The pages whose choice is one item of a list: Windows actions, Dragon hotkeys, player functions.</summary>
Public Class VentanasTests

    <Fact>
    Public Sub GuardaLaAccionDeWindowsElegida()
        Using p As New Principal
            p.Editar(2,
                Sub(ed)
                    Pestana(ed, "TabWindows")
                    ' The enum value goes straight into SelectedItem, yet entry 2 is then expected
                    ' to read "Open Calculator", a display text rather than the enum name.
                    Ctl(Of ComboBox)(ed, "cmbElegirAccionWindows").SelectedItem = ModoWindows.OpenCalculator
                    Pulsar(ed, "btnAceptar")
                End Sub)
            Assert.Equal("Open Calculator", p.Accion(2))
        End Using
    End Sub

    <Fact>
    Public Sub GuardaLaTeclaRapidaDeDragonElegida()
        Using p As New Principal(conDragon:=True)
            p.Editar(2,
                Sub(ed)
                    Pestana(ed, "TabDragonHotKeys")
                    Ctl(Of ComboBox)(ed, "cmdFuncionesDragonHotKeys").SelectedItem = ModoFuncionesDragonHotKeys.Correction
                    Pulsar(ed, "btnAceptar")
                End Sub)
            Assert.Equal("Correction", p.Accion(2))
        End Using
    End Sub

    ''' <summary>In the manual transcription mode the editor has that page only, and edits the entry itself.</summary>
    <Fact>
    Public Sub GuardaLaFuncionDelReproductorElegida()
        Using p As New Principal
            Ctl(Of ToolStripItem)(p.Ventana, "MenuModosManual").PerformClick()
            ' This is filled inside the callback, so the editor's pages can still be checked after
            ' it has closed.
            Dim paginas As String = Nothing
            p.Editar(0,
                Sub(ed)
                    ' The tab names are joined with commas, so a result of just "TabManual" means
                    ' the editor had exactly one page.
                    paginas = String.Join(",", Ctl(Of TabControl)(ed, "TabGroup").TabPages.Cast(Of TabPage).Select(Function(t) t.Name))
                    Ctl(Of ComboBox)(ed, "cmbManual").SelectedItem = ModoManual.PlayerStop
                    Pulsar(ed, "btnAceptar")
                End Sub)
            Assert.Equal("TabManual", paginas)
            Assert.Equal("Stop", p.Accion(0))
            Dim g = Guardada(0)
            ' The saved entry must hold both the Manual type and the PlayerStop function; they are
            ' compared together as strings.
            Assert.Equal({"Manual", "PlayerStop"}, {g.TipoIndividual.ToString(), g.ConfTranscripcionManual.TranscripcionManual.ToString()})
        End Using
    End Sub
End Class
