' Plugs in a test pedal with vendor 07b4 and product 0218, waits for the model question, and
' answers RS28 with "don't show again". It then checks the saved settings, the device name, and
' that a report presses key 0. Finally it replugs the pedal and checks that the question does not
' appear a second time.
Imports Xunit

Public Class OlympusTests

    <Fact>
    Public Sub AlEnchufarElRS27SePreguntaElModeloYSeCambiaLaDisposicion()
        Dim ajustes = Interior.Ajustes()
        Try
            Using pedales As New PedalesDePrueba, v As New Ventana
                Dim pregunta As Octopus.frmOlympusRS27_28 = Nothing
                pedales.Enchufar(5, PedalesDePrueba.Ruta("07b4", "0218"))
                Assert.True(Esperar(Function()
                                                pregunta = Application.OpenForms.OfType(Of Octopus.frmOlympusRS27_28).FirstOrDefault()
                                                ' Mostrada also waits for Load to finish, so the
                                                ' checkboxes are set on a form that is fully set up.
                                                Return pregunta IsNot Nothing AndAlso Ventana.Mostrada(pregunta)
                                            End Function))
                Try
                    Assert.Equal("Olympus foot pedal", pregunta.Text)
                    Ventana.Poner(pregunta, "chkRS28", True, "chkDontShow", True)
                    Ventana.Pulsar(pregunta, "OK")
                    Assert.True(Esperar(Function() Not pregunta.Visible))
                Finally
                    ' Closing in Finally keeps a failed assertion from leaving the window open for
                    ' later tests.
                    pregunta.Close()
                End Try
                ' Reload reads back what the form saved instead of values cached earlier.
                ajustes.Reload()
                Assert.Equal({True, True}, {ajustes("olympusRS28"), ajustes("dontShowAgainOlympus")})
                Dim olympus = CType(Miembro(v.Principal, "m_DispositivosConectados"), ControlPedales.CDispositivosConectados).ListaDispositivos.Single(Function(d) d.FormatString = "vid_07b4&pid_0218")
                Assert.Equal("Olympus RS28 USB", olympus.NombreDispositivo)
                pedales.Enviar(1, "00 00 00 01 00")
                Assert.True(Esperar(Function() olympus.KeyDown(0)))
                pedales.Desenchufar()
                ' The predicate never holds, so this call only lets the wait run out and the
                ' unplug be processed.
                Esperar(Function() False, 1)
                pedales.Enchufar(5, PedalesDePrueba.Ruta("07b4", "0218"))
                Esperar(Function() False, 2)
                ' Because "don't show again" was saved, the second plug-in must not open the
                ' question.
                Assert.Empty(Application.OpenForms.OfType(Of Octopus.frmOlympusRS27_28))
            End Using
        Finally
            ajustes.Reset()
        End Try
    End Sub
End Class
