' Drives the two USBDeviceInfo forms against one generic HID device of two-byte reports plugged in
' at Ruta through PedalesDePrueba. Each test plugs the device in before the form is shown, appends
' input reports for device 1, and pumps window messages with Esperar until the form has reacted.
' The Pedales collection groups these tests with the others that share the device list, and xUnit
' runs a collection's tests one at a time.
Imports System.IO
Imports Xunit

<Collection("Pedales")>
Public Class FormulariosTests

    Private Shared ReadOnly Ruta As String = PedalesDePrueba.Ruta("1234", "5678")

    <Fact>
    Public Sub PressButtonCaptaLaPulsacionDeUnDispositivoGenerico()
        Using pedales As New PedalesDePrueba
            pedales.Enchufar(2, Ruta)
            Dim captada As Object() = Nothing
            Using formulario As New USBDeviceInfo.frmPressButton
                AddHandler formulario.PulsacionCaptada, Sub(abajo, arriba, vid, pid, ruta) captada = {abajo, arriba, vid, pid, ruta}
                formulario.Show()
                ' Three reports reach device 1: 00 04, then 00 00, then 00 04. The event's first
                ' byte array is expected to be 00 00 and its second 00 04, followed by the
                ' device's vid, pid and path.
                pedales.Enviar(1, "00 04", "00 00", "00 04")
                Assert.True(Esperar(Function() captada IsNot Nothing, 5))
                formulario.Close()
            End Using
            Assert.Equal(New Byte() {0, 0}, captada(0))
            Assert.Equal(New Byte() {0, 4}, captada(1))
            Assert.Equal({"1234", "5678", Ruta}, captada.Skip(2))
        End Using
    End Sub

    <Fact>
    Public Sub DeviceInfoAnotaLosInformesYLosGuardaAlCerrar()
        Using pedales As New PedalesDePrueba
            pedales.Enchufar(2, Ruta)
            Dim carpeta = Environment.CurrentDirectory
            Using formulario As New USBDeviceInfo.frmDeviceInfo
                formulario.Show()
                ' Join is clicked and the button name set before any report is sent, so the "Left"
                ' heading is expected in txtInfo together with the report bytes.
                CType(formulario.Controls.Find("btnJoin", True)(0), Button).PerformClick()
                formulario.Controls.Find("txtButtonName", True)(0).Text = "Left"
                pedales.Enviar(1, "00 04", "00 00", "00 04")
                Dim log = formulario.Controls.Find("txtInfo", True)(0)
                Assert.True(Esperar(Function() log.Text.Contains("00-04"), 5))
                Assert.Contains("------------Left------------", log.Text)
                Assert.Contains("00-00", log.Text)
                ' The saved file is read later from pedales.Carpeta, so the current directory
                ' points there only while Close runs. Finally restores it even if Close throws,
                ' which keeps later tests from writing into a deleted folder.
                Try
                    Environment.CurrentDirectory = pedales.Carpeta
                    formulario.Close()
                Finally
                    Environment.CurrentDirectory = carpeta
                End Try
            End Using
            Dim texto = File.ReadAllText(Path.Combine(pedales.Carpeta, "USBDeviceInfo.txt"))
            Assert.Contains("VID: 1234", texto)
            Assert.Contains("PID: 5678", texto)
            Assert.Contains("Device Path: " & Ruta, texto)
            Assert.Contains("00-04", texto)
        End Using
    End Sub
End Class
