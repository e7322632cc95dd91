' Checks that the text page saves a two-line text with its line feed and the simulate-typing flag
' for row 1. It also checks that the grid row shows the text unchanged.
Imports Xunit
Imports ConfiguracionTeclas

Public Class TextoTests

    <Fact>
    Public Sub GuardaElTextoYSiSeTeclea()
        Using p As New Principal
            p.Editar(1,
                Sub(ed)
                    Pestana(ed, "TabText")
                    Ctl(Of RichTextBox)(ed, "txtEntradaTexto").Text = "Dear Sir," & vbLf & "Regards"
                    Ctl(Of CheckBox)(ed, "chkSimKey").Checked = True
                    Pulsar(ed, "btnAceptar")
                End Sub)
            ' The grid keeps the line feed, so the row's text equals what was typed.
            Assert.Equal("Dear Sir," & vbLf & "Regards", p.Accion(1))
            Dim g = Guardada(1).ConfTeclaPersonalizada
            Assert.Equal(Modo.Texto, g.TipoIndividual)
            Assert.True(g.ConfTexto.SimularPulsacion)
        End Using
    End Sub
End Class
