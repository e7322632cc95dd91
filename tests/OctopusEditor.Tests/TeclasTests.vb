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
                    Principal.Capturar(Keys.Control Or Keys.F5)
                    Principal.Pulsar(ed, "btnChange")
                    vistos.Add(Principal.Ctl(Of Label)(ed, "txtTeclas").Text)
                    Principal.Ctl(Of CheckBox)(ed, "chkPulsacionLarga").Checked = True
                    Principal.Pulsar(ed, "btnAceptar")
                End Sub)
            Assert.Equal("Ctrl + F5", p.Accion(0))
            p.Editar(0,
                Sub(ed)
                    Dim largo = Principal.Ctl(Of CheckBox)(ed, "chkPulsacionLarga")
                    vistos.Add(Principal.Ctl(Of TabControl)(ed, "TabGroup").SelectedTab.Name & " " & Principal.Ctl(Of Label)(ed, "txtTeclas").Text & " " & largo.Checked)
                    largo.Checked = False
                    Principal.Pulsar(ed, "btnCancelar")
                End Sub)
            Assert.Equal({"Ctrl + F5", "TabKeys Ctrl + F5 True"}, vistos)
            Dim guardada = Principal.Guardada(0).ConfTeclaPersonalizada.ConfTeclaSimple
            Assert.Equal({Keys.Control Or Keys.F5, True}, {guardada.Pulsada, guardada.PulsacionLarga})
        End Using
    End Sub
End Class
