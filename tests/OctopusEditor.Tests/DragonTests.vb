' Checks the Dragon commands page with the speech engine running. A command picked from the list
' shows its description and is saved under its spoken words; the custom command is saved as the
' text typed.
Imports Xunit
Imports ConfiguracionTeclas

Public Class DragonTests

    ''' <summary>
    ''' A command of the list shows its description and its words in the speaker's language; the
    ''' custom command takes the text typed.
    ''' </summary>
    <Fact>
    Public Sub ComandoDeLaListaYComandoPropio()
        ' conDragon sets the speaker to "Ana" and waits until the window has the speaker's
        ' culture, which the descriptions and words depend on.
        Using p As New Principal(conDragon:=True)
            Dim vistos As New List(Of String)
            p.Editar(0,
                Sub(ed)
                    Pestana(ed, "TabDragonCommands")
                    Ctl(Of ComboBox)(ed, "cmbElegirComando").SelectedItem = ComandoDragon.EsoMayusculaInicial
                    vistos.Add(Ctl(Of TextBox)(ed, "txtDescripcionComando").Text)
                    Pulsar(ed, "btnAceptar")
                End Sub)
            p.Editar(1,
                Sub(ed)
                    Pestana(ed, "TabDragonCommands")
                    Ctl(Of ComboBox)(ed, "cmbElegirComando").SelectedItem = ComandoDragon.Personalizado
                    Dim texto = Ctl(Of TextBox)(ed, "txtComandoPersonalizado")
                    ' After the custom command is picked, the text box must be editable, or the
                    ' typed text could not be set.
                    Assert.False(texto.ReadOnly)
                    texto.Text = "insert signature"
                    Pulsar(ed, "btnAceptar")
                End Sub)
            Assert.Equal("Capitalises the first letter of each word of the selection.", vistos.Single())
            ' Row 0 shows the command's words, "Cap That", not its enum name; row 1 shows the
            ' typed text.
            Assert.Equal({"Cap That", "insert signature"}, {p.Accion(0), p.Accion(1)})
        End Using
    End Sub
End Class
