Imports Xunit

Public Class AvanzadoTests

    ''' <summary>Press and release are each set in a nested editor, which offers no advanced page of its own.</summary>
    <Fact>
    Public Sub PulsarYSoltarSeEditanCadaUnoEnSuEditor()
        Using p As New Principal
            Dim vistos As New List(Of String)
            p.Editar(1,
                Sub(ed)
                    Principal.Pestana(ed, "TabAdvanced")
                    Principal.Cuando("frmElegirTeclas",
                        Sub(pulsar)
                            vistos.Add(String.Join(",", Principal.Ctl(Of TabControl)(pulsar, "TabGroup").TabPages.Cast(Of TabPage).Select(Function(t) t.Name)))
                            Principal.Pestana(pulsar, "TabKeys")
                            Principal.Capturar(Keys.F2)
                            Principal.Pulsar(pulsar, "btnChange")
                            Principal.Pulsar(pulsar, "btnAceptar")
                        End Sub)
                    Principal.Pulsar(ed, "btnPress")
                    Principal.Cuando("frmElegirTeclas",
                        Sub(soltar)
                            Principal.Pestana(soltar, "TabWindows")
                            Principal.Ctl(Of ComboBox)(soltar, "cmbElegirAccionWindows").SelectedItem = ConfiguracionTeclas.ModoWindows.OpenCalculator
                            Principal.Pulsar(soltar, "btnAceptar")
                        End Sub)
                    Principal.Pulsar(ed, "btnRelease")
                    vistos.Add(Principal.Ctl(Of TextBox)(ed, "tbPress").Text & " / " & Principal.Ctl(Of TextBox)(ed, "tbRelease").Text)
                    Principal.Pulsar(ed, "btnAceptar")
                End Sub)
            Assert.Equal({"TabText,TabDragonCommands,TabDragonHotKeys,TabKeys,TabApplication,TabWindows,TabScript", "F2 / Open Calculator"}, vistos)
            Assert.Equal("Single Press: F2 - Release: Open Calculator", p.Accion(1))
        End Using
    End Sub
End Class
