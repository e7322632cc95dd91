Imports Xunit
Imports OurKeysLibrary

Public Class TeclasTests

    <Fact>
    Public Sub CambiarGuardaLaCombinacionCapturadaYLaPulsacionLarga()
        Using p As New Principal
            Dim mostrada As String = Nothing
            p.Editar(0,
                Sub(ed)
                    Principal.Cuando("frmElegirTecla",
                        Sub(k)
                            CType(k, frmElegirTecla).Tecla = Keys.Control Or Keys.F5
                            Principal.Pulsar(k, "btnOK")
                        End Sub)
                    Principal.Pulsar(ed, "btnChange")
                    mostrada = CType(Principal.Miembro(ed, "txtTeclas"), Label).Text
                    CType(Principal.Miembro(ed, "chkPulsacionLarga"), CheckBox).Checked = True
                    Principal.Pulsar(ed, "btnAceptar")
                End Sub)
            Assert.Equal("Ctrl + F5", mostrada)
            Assert.StartsWith("Ctrl + F5", p.Accion(0))
            Console.WriteLine(p.Accion(0))
        End Using
    End Sub
End Class
