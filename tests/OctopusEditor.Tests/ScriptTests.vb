Imports Xunit
Imports ConfiguracionTeclas

Public Class ScriptTests

    Private Shared Sub ResponderSi()
        Cuando("MessageBoxForm", Sub(m) m.Controls.OfType(Of Button).First(Function(b) b.Text.Replace("&", "") = "Yes").PerformClick())
    End Sub

    Private Shared Function Pasos(ByVal ed As Form) As String
        Return String.Join(" / ", Ctl(Of DataGridView)(ed, "dgvScriptAcciones").Rows.Cast(Of DataGridViewRow).Select(Function(r) r.Cells(1).Value))
    End Function

    Private Shared Sub Elegir(ByVal ed As Form, ByVal fila As Integer)
        Dim dgv = Ctl(Of DataGridView)(ed, "dgvScriptAcciones")
        dgv.ClearSelection()
        dgv.Rows(fila).Selected = True
    End Sub

    ''' <summary>
    ''' A key, a Dragon command and a wait are added, moved and one deleted, and a wait cancelled in
    ''' its dialog is dropped; the script keeps that order, opens again with it, and Delete all
    ''' empties it.
    ''' </summary>
    <Fact>
    Public Sub PasosAnadidosMovidosYBorradosGuardanSuOrden()
        Using p As New Principal(conDragon:=True)
            Dim vistos As New List(Of String)
            p.Editar(0,
                Sub(ed)
                    Pestana(ed, "TabScript")
                    Cuando("frmElegirTeclas",
                        Sub(paso)
                            Pestana(paso, "TabKeys")
                            Capturar("F5")
                            Pulsar(paso, "btnChange")
                            Pulsar(paso, "btnAceptar")
                        End Sub)
                    Pulsar(ed, "btnAdd")
                    Cuando("frmElegirTeclas",
                        Sub(paso)
                            Pestana(paso, "TabDragonCommands")
                            Ctl(Of ComboBox)(paso, "cmbElegirComando").SelectedItem = ComandoDragon.CorregirEso
                            Pulsar(paso, "btnAceptar")
                        End Sub)
                    Pulsar(ed, "btnAdd")
                    Cuando("frmWait",
                        Sub(w)
                            w.Controls.OfType(Of NumericUpDown).Single().Value = 1.5D
                            w.AcceptButton.PerformClick()
                        End Sub)
                    Pulsar(ed, "btnWait")
                    vistos.Add(Pasos(ed))
                    Elegir(ed, 2)
                    Pulsar(ed, "btnArriba")
                    Elegir(ed, 0)
                    Pulsar(ed, "btnAbajo")
                    vistos.Add(Pasos(ed))
                    Elegir(ed, 1)
                    ResponderSi()
                    Pulsar(ed, "btnDelete")
                    Cuando("frmWait", Sub(w) w.CancelButton.PerformClick())
                    Pulsar(ed, "btnWait")
                    Pulsar(ed, "btnAceptar")
                End Sub)
            Assert.Equal({"F5 / Correct That / 1.50 s", "1.50 s / F5 / Correct That"}, vistos)
            Assert.Equal("1.50 s; Correct That; ", p.Accion(0))
            Dim g = Guardada(0).ConfTeclaPersonalizada
            Assert.Equal({Modo.Wait, Modo.Comandos}, g.ConfScript.ListaConfiguraciones.Select(Function(c) c.TipoIndividual).ToArray())
            p.Editar(0,
                Sub(ed)
                    vistos.Add(Ctl(Of TabControl)(ed, "TabGroup").SelectedTab.Name & ": " & Pasos(ed))
                    ResponderSi()
                    Pulsar(ed, "btnDeleteAll")
                    Pulsar(ed, "btnAceptar")
                End Sub)
            Assert.Equal("TabScript: 1.50 s / Correct That", vistos.Last())
            Assert.Equal("", p.Accion(0))
        End Using
    End Sub
End Class
