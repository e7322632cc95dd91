' Checks that the application page keeps a program picked through the open dialog, with its
' arguments and window style. The test types the path into the dialog as a user would, then
' compares the grid row and the saved entry of row 0.
Imports Xunit
Imports ConfiguracionTeclas

Public Class AplicacionTests

    ''' <summary>The program is chosen in the open dialog (typed there, as a user does), with arguments and window style.</summary>
    <Fact>
    Public Sub GuardaElProgramaElegidoLosArgumentosYLaVentana()
        Using p As New Principal
            p.Editar(0,
                Sub(ed)
                    Pestana(ed, "TabApplication")
                    Ctl(Of RadioButton)(ed, "rbEjecutable").Checked = True
                    ' This answer to the open dialog is set up before the browse button is
                    ' clicked, so it is ready when the dialog opens.
                    Cuando("DialogForm",
                        Sub(abrir)
                            ' WaitForExit keeps the steps in order, so Return is only sent after
                            ' the whole path has been typed.
                            Process.Start("xdotool", "type --delay 20 /bin/ls").WaitForExit()
                            Process.Start("xdotool", "key Return").WaitForExit()
                        End Sub)
                    Pulsar(ed, "btnBuscarApli")
                    Ctl(Of TextBox)(ed, "txtArguments").Text = "-l /tmp"
                    Ctl(Of ComboBox)(ed, "cmbExecMode").SelectedIndex = 1
                    Pulsar(ed, "btnAceptar")
                End Sub)
            Assert.Equal("/bin/ls", p.Accion(0))
            Dim g = Guardada(0).ConfTeclaPersonalizada
            Assert.Equal(Modo.LanzarAplicacion, g.TipoIndividual)
            ' The three values are compared as strings: the window style reads back as "1",
            ' matching the combo index chosen above.
            Assert.Equal({"-l /tmp", "True", "1"}, {g.ConfLanzarAplicacion.Argumentos, g.ConfLanzarAplicacion.EjecutableBool.ToString(), g.ConfLanzarAplicacion.ExecMode.ToString()})
        End Using
    End Sub
End Class
