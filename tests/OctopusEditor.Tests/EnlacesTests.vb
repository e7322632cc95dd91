Imports Xunit

Public Class EnlacesTests

    ''' <summary>
    ''' On the keyboard device, the centre pedal's link takes a new key: the hook swaps the old key
    ''' for it and the entry keeps it.
    ''' </summary>
    <Fact>
    Public Sub ElEnlaceDelPedalCambiaSuTeclaEnganchada()
        Using p As New Principal(teclado:={Keys.F6, Keys.F7, Keys.F9})
            Dim enganchadas = Ctl(Of List(Of Keys))(Miembro(p.Ventana, "gkh"), "HookedKeys")
            Dim vistos As New List(Of String)
            p.Editar(0,
                Sub(ed)
                    Dim enlace = Ctl(Of LinkLabel)(ed, "lblTeclaAsociadaCentral")
                    vistos.Add(enlace.Text)
                    Capturar("F8")
                    Llamar(ed, "LinkLabel1_LinkClicked", enlace, New LinkLabelLinkClickedEventArgs(enlace.Links(0)))
                    vistos.Add(enlace.Text)
                    vistos.Add(String.Join(",", enganchadas.Distinct()))
                    Pulsar(ed, "btnAceptar")
                End Sub)
            Assert.Equal({"{F7}", "{F8}", "F6,F8,F9"}, vistos)
            Assert.Equal(Keys.F8, Guardada(1, ID_TECLADO).TeclaAsociada)
            Assert.Equal("F8", CStr(p.Grid.Rows(1).Cells(0).FormattedValue))
        End Using
    End Sub
End Class
