Imports Xunit

Public Class DialogosTests

    <Fact>
    Public Sub AcercaDeMuestraLaVersionYSeCierraConOk()
        Using v As New Ventana
            Dim textos As String = Nothing, ok As Boolean
            Assert.Equal(0, v.Menu("AcercaDeToolStripMenuItem",
                                   Sub(f)
                                       Assert.IsType(Of Octopus.frmSplashIXTEVEL)(f)
                                       textos = Ventana.Textos(f)
                                       ok = CType(Ventana.Miembro(f, "btnCancelar"), Button).Visible
                                       Ventana.Pulsar(f, "OK")
                                   End Sub))
            Assert.True(ok)
            Assert.Contains("Version 100", textos)
        End Using
    End Sub
End Class
