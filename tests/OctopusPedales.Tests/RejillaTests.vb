Imports Xunit

''' <summary>The grid of the device shown: editing a row, deleting a key, and the pedal menus.</summary>
Public Class RejillaTests

    ''' <summary>Answers the action editor that opens next: sets that key and accepts.</summary>
    Private Shared Sub Editor(ByVal tecla As Keys)
        Cuando("frmElegirTeclas", Sub(f)
                                      CType(f, Octopus.frmElegirTeclas).Configuracion.ConfTeclaSimple.Pulsada = tecla
                                      CType(f.Controls.Find("btnAceptar", True)(0), Button).PerformClick()
                                  End Sub, 10)
    End Sub

    ''' <summary>Enter on a row opens the editor on that row; what it sets is shown, saved and done.</summary>
    <Fact>
    Public Sub IntroEditaLaFilaYLaGuarda()
        Using v As New Ventana({Tecla(Keys.C), Tecla(Keys.B), Tecla(Keys.D)})
            v.Elegir(1)
            v.Grid.Rows(1).Selected = True
            Editor(Keys.F7)
            v.Llamar("dgvAcciones_KeyDown", v.Grid, New KeyEventArgs(Keys.Enter))
            Assert.Equal("F7", v.Grid.Rows(1).Cells(1).Value)
            Assert.Equal(Keys.F7, Guardada(1).ConfTeclaPersonalizada.ConfTeclaSimple.Pulsada)
            Assert.Equal(Keys.C, Guardada(0).ConfTeclaPersonalizada.ConfTeclaSimple.Pulsada)
        End Using
    End Sub

    ''' <summary>
    ''' The keyboard device lists its keys with Edit and Delete buttons: Delete takes the key off the
    ''' list; Edit changes the action of the one selected.
    ''' </summary>
    <Fact>
    Public Sub ElTecladoBorraYEditaSusTeclas()
        Using v As New Ventana(teclado:={Tecla(Keys.C, asociada:=Keys.F9),
                                          Tecla(Keys.D, asociada:=Keys.F10)})
            v.Elegir(0)
            Assert.Equal({"F9", "F10"}, v.Grid.Rows.Cast(Of DataGridViewRow).Select(Function(r) r.Cells(0).Value.ToString()))
            v.Grid.Rows(0).Selected = True
            CType(v.Miembro("btnDelete"), Button).PerformClick()
            Assert.Equal({"F10"}, v.Grid.Rows.Cast(Of DataGridViewRow).Select(Function(r) r.Cells(0).Value.ToString()))
            v.Grid.Rows(0).Selected = True
            Editor(Keys.F7)
            CType(v.Miembro("btnEdit"), Button).PerformClick()
            Assert.Equal("F7", v.Grid.Rows(0).Cells(1).Value)
        End Using
    End Sub

    ''' <summary>
    ''' The pedal menus edit the keyboard device's pedals (its first keys): what is set there is
    ''' what the key then does, and it is saved.
    ''' </summary>
    <Fact>
    Public Sub ElMenuDePedalCambiaLoQueHaceElPedal()
        Using v As New Ventana(teclado:={Tecla(Keys.C, asociada:=Keys.F9)})
            Editor(Keys.D)
            v.Menu("PedalIzToolStripMenuItem")
            Using d As New Destino
                Assert.Equal("+F9 +D -D", TecladoTests.Xdotool(d, "keydown F9"))
                TecladoTests.Xdotool(d, "keyup F9")
            End Using
            Assert.Equal(Keys.D, Guardada(0, ID_TECLADO).ConfTeclaPersonalizada.ConfTeclaSimple.Pulsada)
        End Using
    End Sub
End Class
