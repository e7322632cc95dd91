Imports System.Threading
Imports Xunit

<Collection("Pedales")>
Public Class CDispositivosTests

    Private Shared Function Soportados() As CDispositivosSoportados
        Dim lista As New CDispositivosSoportados
        lista.AnnadirTodosDispositivos()
        Return lista
    End Function

    <Fact>
    Public Sub LaTablaTieneLosModelosYLosDispositivosAprendidos()
        Using New DispositivoAprendido
            Dim lista = Soportados().Lista
            Assert.IsType(Of CDispositivoOlympusRS27)(lista("vid_07b4&pid_0218"))
            Assert.IsType(Of CDispositivoBuddyStylusMic7G)(lista("vid_1773&pid_7107"))
            Assert.IsType(Of CDispositivoJalvaRioWireless)(lista("vid_0451&pid_16c1"))
            Dim aprendido = Assert.IsType(Of CDispositivoGenerico)(lista("vid_1234&pid_5678"))
            Assert.Equal("Generic Device (vid_1234&pid_5678)", aprendido.NombreDispositivo)
            Assert.Equal(2, aprendido.NumeroTeclas)
        End Using
    End Sub

    <Fact>
    Public Sub EncontrarDispositivoAvisaAlEnchufarYAlDesenchufar()
        Using pedales As New PedalesDePrueba
            Dim conectados As New CDispositivosConectados(Soportados())
            Dim conectado As CDispositivoUSB = Nothing
            Dim desconectado As CDispositivoUSB = Nothing
            AddHandler conectados.PedalConectado, Sub(d) conectado = d
            AddHandler conectados.PedalNoConectado, Sub(d) desconectado = d
            ' The SpeechMike Pro 5276 shows several interfaces; its buttons are on MI_04.
            pedales.Enchufar(10, PedalesDePrueba.Ruta("0911", "149a", "00"), PedalesDePrueba.Ruta("0911", "149a", "04"))
            conectados.EncontrarDispositivo("en-US")
            Assert.IsType(Of CDispositivoPhilipsSMPro5276)(conectado)
            Assert.Equal(PedalesDePrueba.Ruta("0911", "149a", "04"), conectado.DevicePath)
            Assert.Contains(conectado, conectados.ListaDispositivos)
            pedales.Enchufar(10)
            conectados.EncontrarDispositivo("en-US")
            Assert.Same(conectado, desconectado)
            Assert.DoesNotContain(conectado, conectados.ListaDispositivos)
        End Using
    End Sub

    ''' <summary>
    ''' The pedal pressed and released, as the reading thread decodes it for each model family. The
    ''' RS27 report also has its joined button set, which is not a fourth pedal.
    ''' </summary>
    <Theory>
    <InlineData("07b4", "0218", "", 5, "00 00 00 01 02", "4")>
    <InlineData("07b4", "025f", "", 5, "00 00 00 04 00", "1")>
    <InlineData("07b4", "0255", "00", 5, "00 00 20 00 00", "2")>
    <InlineData("0911", "1844", "", 2, "00 02", "2")>
    <InlineData("0554", "1001", "03", 4, "00 00 08 00", "4")>
    <InlineData("1773", "7301", "03", 8, "00 00 00 00 00 00 00 02", "2")>
    <InlineData("15d8", "0024", "", 2, "00 01", "2")>
    <InlineData("05f3", "00ff", "", 2, "00 04", "4")>
    <InlineData("1234", "5678", "", 3, "00 04 08", "1,2")>
    Public Sub ElPedalPulsadoYSoltadoSegunElModelo(ByVal vid As String, ByVal pid As String, ByVal mi As String, ByVal longitud As Integer, ByVal informe As String, ByVal pedales As String)
        Using dispositivos As New PedalesDePrueba, aprendido As New DispositivoAprendido
            Dim conectados As New CDispositivosConectados(Soportados())
            Dim pulsados As New List(Of Integer)
            Dim soltados As New List(Of Integer)
            AddHandler conectados.PedalPulsado, Sub(d, pedal, todos) pulsados.Add(pedal)
            AddHandler conectados.PedalSoltado, Sub(d, pedal, todos) soltados.Add(pedal)
            Dim esperados = pedales.Split(","c).Select(AddressOf Integer.Parse).ToList()
            dispositivos.Enchufar(longitud, PedalesDePrueba.Ruta(vid, pid, mi))
            conectados.EncontrarDispositivo("en-US")
            dispositivos.Enviar(1, informe, "00")
            Assert.True(Esperar(Function() soltados.Count >= esperados.Count, 5))
            Thread.Sleep(100)
            Assert.Equal(esperados, pulsados)
            Assert.Equal(esperados, soltados)
            dispositivos.Enchufar(longitud)
            conectados.EncontrarDispositivo("en-US")
        End Using
    End Sub

    ''' <summary>JalvaRio button 1: a single press is pedal 1, a double press 3, a long press 7.</summary>
    <Fact>
    Public Sub JalvaRioDistinguePulsacionSimpleDobleYLarga()
        Using dispositivos As New PedalesDePrueba
            Dim conectados As New CDispositivosConectados(Soportados())
            Dim pulsados As New List(Of Integer)
            Dim soltados As New List(Of Integer)
            AddHandler conectados.PedalPulsado, Sub(d, pedal, todos) pulsados.Add(pedal)
            AddHandler conectados.PedalSoltado, Sub(d, pedal, todos) soltados.Add(pedal)
            dispositivos.Enchufar(2, PedalesDePrueba.Ruta("8c00", "3c00"))
            conectados.EncontrarDispositivo("en-US")
            dispositivos.Enviar(1, "00 02", "00")
            Assert.True(Esperar(Function() soltados.Count = 1, 5))
            Thread.Sleep(200)
            dispositivos.Enviar(1, "00 02", "00", "00 02", "00")
            Assert.True(Esperar(Function() soltados.Count = 2, 5))
            Thread.Sleep(200)
            dispositivos.Enviar(1, "00 02")
            Thread.Sleep(800)
            dispositivos.Enviar(1, "00")
            Assert.True(Esperar(Function() soltados.Count = 3, 5))
            Assert.Equal({1, 3, 7}, pulsados)
            Assert.Equal({1, 3, 7}, soltados)
            dispositivos.Enchufar(2)
            conectados.EncontrarDispositivo("en-US")
        End Using
    End Sub

    <Fact>
    Public Sub ModificacionCambiaEntreRS27YRS28YLoGuarda()
        Dim olympus As New CDispositivoOlympusRS27
        Dim informe As Byte() = {0, 0, 0, 1, 0}
        Try
            olympus.modificacion(True)
            Assert.Equal("Olympus RS28 USB", olympus.NombreDispositivo)
            Assert.Equal(1, olympus.ConvertirSeñal(informe))
            Assert.Equal("Olympus RS28 USB", New CDispositivoOlympusRS27().NombreDispositivo)
            olympus.modificacion(False)
            Assert.Equal(4, olympus.ConvertirSeñal(informe))
            Assert.Equal("Olympus RS27 USB", New CDispositivoOlympusRS27().NombreDispositivo)
        Finally
            olympus.modificacion(False)
        End Try
    End Sub

    ''' <summary>
    ''' Two Philips keys at once (Power and INS/OVR, 32 + 64 in byte 3; End of list and Play/Stop,
    ''' 8 + 2 in byte 1) and a code that is no key (1 in byte 8) give no key, not other keys.
    ''' </summary>
    <Fact>
    Public Sub UnaCombinacionOUnCodigoDesconocidoPhilipsNoEsOtraTecla()
        Assert.Equal(0, New CDispositivoPhilipsAirLFH3000().ConvertirSeñal({0, 0, 0, 96, 0, 0, 0, 0, 0, 0}))
        Assert.Equal(0, New CDispositivoPhilipsLFH6274().ConvertirSeñal({0, 10}))
        Assert.Equal(0, New CDispositivoPhilipsSMPro5276().ConvertirSeñal({0, 0, 0, 0, 0, 0, 0, 0, 1, 0}))
    End Sub
End Class
