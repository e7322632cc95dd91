Imports Xunit

''' <summary>
''' Keys of the keyboard device act as pedals: the key hook catches them in the program's windows
''' (key stand-in), pressed with xdotool.
''' </summary>
Public Class TecladoTests

    Private Shared ReadOnly Par As New ConfiguracionAvanzada(New ConfiguracionTecla(New ConfiguracionTeclaSimple(Keys.E)), New ConfiguracionTecla(New ConfiguracionTeclaSimple(Keys.F)))

    Friend Shared Function Xdotool(ByVal d As Destino, ByVal orden As String) As String
        d.Teclas.Clear()
        Process.Start("xdotool", orden).WaitForExit()
        Esperar(Function() False, 0.4)
        Return String.Join(" ", d.Teclas)
    End Function

    ''' <summary>A configured key pressed acts as that pedal's press, released as its release.</summary>
    <Fact>
    Public Sub UnaTeclaConfiguradaPulsaYSueltaSuPedal()
        Using v As New Ventana(teclado:={Entrada(Modo.Avanzado, Sub(c) c.ConfAvanzada = Par, Keys.F9)})
            Using d As New Destino
                Assert.Equal("+F9 +E -E", Xdotool(d, "keydown F9"))
                Assert.Equal("-F9 +F -F", Xdotool(d, "keyup F9"))
            End Using
        End Using
    End Sub
End Class
