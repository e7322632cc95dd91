' Two tests of the Options window. The first sets the General tab's start-with-session and icon
' controls, then checks the autostart desktop entry and the saved settings. The second plugs in an
' unknown pedal and runs the learning steps on the second tab. It then checks the generated device
' file and that the main window recognises the device from it.
Imports System.IO
Imports Xunit

Public Class OpcionesTests

    <Fact>
    Public Sub GeneralGuardaElInicioConLaSesionYLosIconos()
        ' The desktop entry is expected in the user's autostart folder under application data.
        Dim ajustes = Interior.Ajustes(), entrada = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData), "autostart", "Octopus USB Controller.desktop")
        ' Starting from False makes ticking the box a real change that must create the entry.
        ajustes("IniciarConWindows") = False
        Using v As New Ventana
            Dim titulo As String = Nothing
            Assert.Equal(0, v.Menu("MenuToolsOptions",
                   Sub(f)
                       titulo = f.Text
                       ' Booleans set Checked; the integers go to NumericUpDown Value, so size
                       ' becomes 7 and opacity 3.
                       Ventana.Poner(f, "cbRunStartWindows", True, "cbIconoBarra", False, "numericSize", 7, "numericOpacity", 3)
                       Ventana.Pulsar(f, "OK")
                   End Sub))
            Assert.Equal("Options", titulo)
        End Using
        Try
            Assert.Contains("Octopus.exe", File.ReadAllText(entrada))
            ajustes.Reload()
            Assert.Equal({True, False, True, 7, 3}, {ajustes("IniciarConWindows"), ajustes("statusIconBar"), ajustes("statusIconBig"), ajustes("tamanoIcono"), ajustes("opacidadIcono")})
        Finally
            ' The entry is deleted whether or not the assertions passed.
            File.Delete(entrada)
        End Try
    End Sub
End Class

Public Class AutoaprendizajeTests
    <Fact>
    Public Sub AutolearnGuardaElDispositivoGenericoYLaVentanaLoUsa()
        Dim fichero As String = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "USB", "Generic Device (vid_1234&pid_5678).ini")
        Using pedales As New PedalesDePrueba, v As New Ventana
            pedales.Enchufar(2, PedalesDePrueba.Ruta("1234", "5678"))
            Try
                Assert.Equal(0, v.Menu("MenuToolsOptions",
                       Sub(f)
                           ' An integer value on a control that is not a NumericUpDown sets
                           ' SelectedIndex, which picks the second tab here.
                           Ventana.Poner(f, "TabControl1", 1)
                           Ventana.Pulsar(f, "Start Configuration...")
                           Esperar(Function() Application.OpenForms.OfType(Of USBDeviceInfo.frmPressButton).Any(Function(p) CBool(Miembro(p, "todoOK"))))
                           ' Released reports alternate with two different presses, so two keys
                           ' are learnt and numeroTecla reaches 2.
                           pedales.Enviar(1, "00 00", "00 04", "00 00", "00 08", "00 00")
                           Esperar(Function() CInt(Miembro(f, "numeroTecla")) = 2)
                           Ventana.Pulsar(f, "Finish Configuration...")
                       End Sub))
                ' The last two value lines end in 4 and 8, matching the second byte of the two
                ' press reports sent above.
                Assert.Equal({"1234", "5678", "Generic Device (vid_1234&pid_5678)", "2", "1,1", "4,8", ""}, File.ReadAllLines(fichero))
                Dim generico As ControlPedales.CDispositivoHID = Nothing
                Assert.True(Esperar(Function()
                                                generico = CType(Miembro(v.Principal, "m_DispositivosConectados"), ControlPedales.CDispositivosConectados).ListaDispositivos.FirstOrDefault(Function(d) d.FormatString = "vid_1234&pid_5678")
                                                Return generico IsNot Nothing
                                            End Function))
                ' Sending the second learnt report must press key 1 on the device the main window
                ' built from the file.
                pedales.Enviar(1, "00 08")
                Assert.True(Esperar(Function() generico.KeyDown(1)))
            Finally
                ' Removing the file keeps later runs from finding this device already learnt.
                File.Delete(fichero)
            End Try
        End Using
    End Sub
End Class
