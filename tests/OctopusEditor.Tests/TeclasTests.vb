Imports Xunit

Public Class TeclasTests

    ''' <summary>
    ''' Change captures a combination, kept with the long press; the editor opens again showing
    ''' both, and Cancel leaves the stored entry as it was.
    ''' </summary>
    <Fact>
    Public Sub CambiarGuardaLaCombinacionYLaPulsacionLarga()
        Using p As New Principal
            Dim vistos As New List(Of String)
            p.Editar(0,
                Sub(ed)
                    Capturar("ctrl+F5")
                    Pulsar(ed, "btnChange")
                    vistos.Add(Ctl(Of Label)(ed, "txtTeclas").Text)
                    Ctl(Of CheckBox)(ed, "chkPulsacionLarga").Checked = True
                    Pulsar(ed, "btnAceptar")
                End Sub)
            Assert.Equal("Ctrl + F5", p.Accion(0))
            p.Editar(0,
                Sub(ed)
                    Dim largo = Ctl(Of CheckBox)(ed, "chkPulsacionLarga")
                    vistos.Add(Ctl(Of TabControl)(ed, "TabGroup").SelectedTab.Name & " " & Ctl(Of Label)(ed, "txtTeclas").Text & " " & largo.Checked)
                    largo.Checked = False
                    Pulsar(ed, "btnCancelar")
                End Sub)
            Assert.Equal({"Ctrl + F5", "TabKeys Ctrl + F5 True"}, vistos)
            Dim g = Guardada(0).ConfTeclaPersonalizada.ConfTeclaSimple
            Assert.Equal({Keys.Control Or Keys.F5, True}, {g.Pulsada, g.PulsacionLarga})
        End Using
    End Sub
End Class
