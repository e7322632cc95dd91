Imports Xunit
Imports ConfiguracionTeclas

Public Class DragonTests

    ''' <summary>
    ''' A command of the list shows its description and its words in the speaker's language; the
    ''' custom command takes the text typed.
    ''' </summary>
    <Fact>
    Public Sub ComandoDeLaListaYComandoPropio()
        Using p As New Principal(conDragon:=True)
            Dim vistos As New List(Of String)
            p.Editar(0,
                Sub(ed)
                    Principal.Pestana(ed, "TabDragonCommands")
                    Principal.Ctl(Of ComboBox)(ed, "cmbElegirComando").SelectedItem = ComandoDragon.EsoMayusculaInicial
                    vistos.Add(Principal.Ctl(Of TextBox)(ed, "txtDescripcionComando").Text)
                    Principal.Pulsar(ed, "btnAceptar")
                End Sub)
            p.Editar(1,
                Sub(ed)
                    Principal.Pestana(ed, "TabDragonCommands")
                    Principal.Ctl(Of ComboBox)(ed, "cmbElegirComando").SelectedItem = ComandoDragon.Personalizado
                    Dim texto = Principal.Ctl(Of TextBox)(ed, "txtComandoPersonalizado")
                    Assert.False(texto.ReadOnly)
                    texto.Text = "insert signature"
                    Principal.Pulsar(ed, "btnAceptar")
                End Sub)
            Assert.Equal("Capitalises the first letter of each word of the selection.", vistos.Single())
            Assert.Equal({"Cap That", "insert signature"}, {p.Accion(0), p.Accion(1)})
            Dim g = Principal.Guardada(1).ConfTeclaPersonalizada
            Assert.Equal({"Comandos", "Personalizado"}, {g.TipoIndividual.ToString(), g.ConfTeclaComandos.Comando.ToString()})
        End Using
    End Sub
End Class
