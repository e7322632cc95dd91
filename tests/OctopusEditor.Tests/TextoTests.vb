Imports Xunit
Imports ConfiguracionTeclas

Public Class TextoTests

    <Fact>
    Public Sub GuardaElTextoYSiSeTeclea()
        Using p As New Principal
            p.Editar(1,
                Sub(ed)
                    Principal.Pestana(ed, "TabText")
                    Principal.Ctl(Of RichTextBox)(ed, "txtEntradaTexto").Text = "Dear Sir," & vbLf & "Regards"
                    Principal.Ctl(Of CheckBox)(ed, "chkSimKey").Checked = True
                    Principal.Pulsar(ed, "btnAceptar")
                End Sub)
            Assert.Equal("Dear Sir," & vbLf & "Regards", p.Accion(1))
            Dim g = Principal.Guardada(1).ConfTeclaPersonalizada
            Assert.Equal(Modo.Texto, g.TipoIndividual)
            Assert.True(g.ConfTexto.SimularPulsacion)
        End Using
    End Sub
End Class
