Imports Xunit
Imports ConfiguracionTeclas

Public Class PedalesTests

    ''' <summary>
    ''' The pedal menus open the editor on that pedal's own entry (list index 0, 1, 2 for the left,
    ''' centre and right pedal), and what is set there is saved for that pedal.
    ''' </summary>
    <Fact>
    Public Sub LosMenusDePedalAbrenSuPropiaEntrada()
        Using p As New Principal
            Dim abiertas As New List(Of Boolean)
            For Each menu In {"PedalIzToolStripMenuItem", "PedalDerechoToolStripMenuItem"}
                Cuando("frmElegirTeclas",
                    Sub(f)
                        Dim ed = CType(f, Octopus.frmElegirTeclas)
                        abiertas.Add(ed.Configuracion Is ed.ListaConfiguracion(If(abiertas.Count = 0, 0, 2)).ConfTeclaPersonalizada)
                        ed.Configuracion.ConfTeclaSimple.Pulsada = If(abiertas.Count = 1, Keys.F7, Keys.F9)
                        Pulsar(ed, "btnAceptar")
                    End Sub)
                CType(Miembro(p.Ventana, menu), ToolStripItem).PerformClick()
            Next
            Assert.Equal({True, True}, abiertas)
            ' The pedal menus edit the keyboard device's pedals (its first entries), saved under it.
            Assert.Equal(New Keys() {Keys.F7, Keys.None, Keys.F9}, {0, 1, 2}.Select(Function(i) Guardada(i, ID_TECLADO).ConfTeclaPersonalizada.ConfTeclaSimple.Pulsada).ToArray())
        End Using
    End Sub
End Class
