Imports Xunit
Imports ConfiguracionTeclas

Public Class ScriptTests

    Private Shared Sub ResponderSi()
        Principal.Cuando("MessageBoxForm", Sub(m) m.Controls.OfType(Of Button).First(Function(b) b.Text.Replace("&", "") = "Yes").PerformClick())
    End Sub

    Private Shared Function Pasos(ByVal ed As Form) As String
        Return String.Join(" / ", Principal.Ctl(Of DataGridView)(ed, "dgvScriptAcciones").Rows.Cast(Of DataGridViewRow).Select(Function(r) r.Cells(1).Value))
    End Function

    Private Shared Sub Elegir(ByVal ed As Form, ByVal fila As Integer)
        Dim dgv = Principal.Ctl(Of DataGridView)(ed, "dgvScriptAcciones")
        dgv.ClearSelection()
        dgv.Rows(fila).Selected = True
    End Sub

    ''' <summary>
    ''' A key, a Dragon command and a wait are added, moved and one deleted; the script keeps that
    ''' order, opens again with it, and Delete all empties it.
    ''' </summary>
    <Fact>
    Public Sub PasosAnadidosMovidosYBorradosGuardanSuOrden()
        Using p As New Principal(conDragon:=True)
            Dim vistos As New List(Of String)
            p.Editar(0,
                Sub(ed)
                    Principal.Pestana(ed, "TabScript")
                    Principal.Cuando("frmElegirTeclas",
                        Sub(paso)
                            Principal.Pestana(paso, "TabKeys")
                            Principal.Capturar(Keys.F5)
                            Principal.Pulsar(paso, "btnChange")
                            Principal.Pulsar(paso, "btnAceptar")
                        End Sub)
                    Principal.Pulsar(ed, "btnAdd")
                    Principal.Cuando("frmElegirTeclas",
                        Sub(paso)
                            Principal.Pestana(paso, "TabDragonCommands")
                            Principal.Ctl(Of ComboBox)(paso, "cmbElegirComando").SelectedItem = ComandoDragon.CorregirEso
                            Principal.Pulsar(paso, "btnAceptar")
                        End Sub)
                    Principal.Pulsar(ed, "btnAdd")
                    Principal.Cuando("frmWait",
                        Sub(w)
                            w.Controls.OfType(Of NumericUpDown).Single().Value = 1.5D
                            w.AcceptButton.PerformClick()
                        End Sub)
                    Principal.Pulsar(ed, "btnWait")
                    vistos.Add(Pasos(ed))
                    Elegir(ed, 2)
                    Principal.Pulsar(ed, "btnArriba")
                    Elegir(ed, 0)
                    Principal.Pulsar(ed, "btnAbajo")
                    vistos.Add(Pasos(ed))
                    Elegir(ed, 1)
                    ResponderSi()
                    Principal.Pulsar(ed, "btnDelete")
                    Principal.Pulsar(ed, "btnAceptar")
                End Sub)
            Assert.Equal({"F5 / Correct That / 1.50 s", "1.50 s / F5 / Correct That"}, vistos)
            Assert.Equal("1.50 s; Correct That; ", p.Accion(0))
            Dim g = Principal.Guardada(0).ConfTeclaPersonalizada
            Assert.Equal({Modo.Wait, Modo.Comandos}, g.ConfScript.ListaConfiguraciones.Select(Function(c) c.TipoIndividual).ToArray())
            p.Editar(0,
                Sub(ed)
                    vistos.Add(Principal.Ctl(Of TabControl)(ed, "TabGroup").SelectedTab.Name & ": " & Pasos(ed))
                    ResponderSi()
                    Principal.Pulsar(ed, "btnDeleteAll")
                    Principal.Pulsar(ed, "btnAceptar")
                End Sub)
            Assert.Equal("TabScript: 1.50 s / Correct That", vistos.Last())
            Assert.Equal("", p.Accion(0))
        End Using
    End Sub
End Class
