' Checks the advanced page, where press and release are each set in a nested editor opened by
' their own button. The row then shows both, joined as "Single Press: … - Release: …".
Imports Xunit

Public Class AvanzadoTests

    ''' <summary>Press and release are each set in a nested editor, which offers no advanced page of its own.</summary>
    <Fact>
    Public Sub PulsarYSoltarSeEditanCadaUnoEnSuEditor()
        Using p As New Principal
            Dim vistos As New List(Of String)
            p.Editar(1,
                Sub(ed)
                    Pestana(ed, "TabAdvanced")
                    ' The first nested editor records its tab names, then takes F2 from the
                    ' key-capture dialog. Capturar is set up before Change, which opens that
                    ' dialog.
                    Cuando("frmElegirTeclas",
                        Sub(ep)
                            ' The expected list has every page except TabAdvanced, so the nested
                            ' editor offers no advanced page of its own.
                            vistos.Add(String.Join(",", Ctl(Of TabControl)(ep, "TabGroup").TabPages.Cast(Of TabPage).Select(Function(t) t.Name)))
                            Pestana(ep, "TabKeys")
                            Capturar("F2")
                            Pulsar(ep, "btnChange")
                            Pulsar(ep, "btnAceptar")
                        End Sub)
                    Pulsar(ed, "btnPress")
                    ' The second nested editor sets the release to the Windows action Open
                    ' Calculator.
                    Cuando("frmElegirTeclas",
                        Sub(es)
                            Pestana(es, "TabWindows")
                            Ctl(Of ComboBox)(es, "cmbElegirAccionWindows").SelectedItem = ConfiguracionTeclas.ModoWindows.OpenCalculator
                            Pulsar(es, "btnAceptar")
                        End Sub)
                    Pulsar(ed, "btnRelease")
                    ' The two boxes are read before OK, so this records what the editor shows for
                    ' each nested choice.
                    vistos.Add(Ctl(Of TextBox)(ed, "tbPress").Text & " / " & Ctl(Of TextBox)(ed, "tbRelease").Text)
                    Pulsar(ed, "btnAceptar")
                End Sub)
            Assert.Equal({"TabText,TabDragonCommands,TabDragonHotKeys,TabKeys,TabApplication,TabWindows,TabScript", "F2 / Open Calculator"}, vistos)
            Assert.Equal("Single Press: F2 - Release: Open Calculator", p.Accion(1))
        End Using
    End Sub
End Class
