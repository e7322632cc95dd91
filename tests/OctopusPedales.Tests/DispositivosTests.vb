Imports Xunit

Public Class DispositivosTests

    ''' <summary>
    ''' The list shows the connected devices, the separator, then the other supported ones; choosing
    ''' the pedal shows its picture, its grid and the title with the count. Plugged in and out while
    ''' the window runs, the list follows and the configurations are saved.
    ''' </summary>
    <Fact>
    Public Sub LaListaSigueAlPedalQueSeEnchufaYSeDesenchufa()
        Using v As New Ventana({Tecla(Keys.C), Tecla(Keys.B Or Keys.Control), Tecla(Keys.D)}, enchufado:=False)
            Const TECLADO As String = "Active Keyboard & External Keypads"
            Assert.Equal({TECLADO}, v.Conectados())
            v.Enchufar(True)
            Assert.True(Esperar(Function() v.Conectados().Length = 2))
            Dim lista = v.Combo.Items.Cast(Of String).ToList()
            Assert.Equal({TECLADO, PEDAL}, lista.Take(2))
            Assert.StartsWith("---", lista(2))
            Assert.Equal(1, lista.Where(Function(t) t = PEDAL).Count())
            Assert.Contains("Olympus RS27 USB", lista.Skip(3))
            Assert.NotEqual(DrawMode.Normal, v.Combo.DrawMode)
            v.Elegir(1)
            Assert.Equal("Octopus by SyreRa - 2 devices connected", v.Principal.Text)
            Assert.Same(Recurso("pedales3"), CType(v.Miembro("picPedalImage"), PictureBox).Image)
            Assert.Equal({"0", "Ctrl + B", "2"}, {v.Grid.Rows(0).Cells(0).Value, v.Grid.Rows(1).Cells(1).Value, v.Grid.Rows(2).Cells(0).Value})
            Assert.Equal(3, v.Grid.RowCount)
            v.Enchufar(False)
            Assert.True(Esperar(Function() v.Conectados().Length = 1))
            Assert.Equal("Octopus by SyreRa - 1 device connected", v.Principal.Text)
            Assert.Equal(Keys.None, Guardada(0, ID_TECLADO).ConfTeclaPersonalizada.ConfTeclaSimple.Pulsada)
        End Using
    End Sub
End Class
