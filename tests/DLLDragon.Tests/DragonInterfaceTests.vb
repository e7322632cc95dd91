Imports System.Globalization
Imports System.IO
Imports System.Threading
Imports ConfiguracionTeclas
Imports DLLDragon
Imports DNSTools
Imports DNSTools.DgnEngineOptionConstants
Imports LogFile
Imports Xunit

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

Public Class DragonInterfaceTests

    Public Sub New()
        ' Events of the engine's watcher thread are then raised straight on that thread.
        SynchronizationContext.SetSynchronizationContext(Nothing)
    End Sub

    Private Shared Function LongitudLog() As Long
        Return If(File.Exists(CLogFile.fileName), New FileInfo(CLogFile.fileName).Length, 0)
    End Function

    Private Shared Function LogDesde(ByVal inicio As Long) As String
        Using f As New FileStream(CLogFile.fileName, FileMode.Open, FileAccess.Read, FileShare.ReadWrite)
            ' A log that has rotated meanwhile is read from its start.
            If f.Length >= inicio Then f.Seek(inicio, SeekOrigin.Begin)
            Return New StreamReader(f).ReadToEnd()
        End Using
    End Function

    ''' <summary>
    ''' A DragonInterface started as the program does, with a new speaker loaded.
    ''' </summary>
    Private Shared Function Arrancado(Optional ByVal usuario As String = Nothing) As DragonInterface
        Dim dragon As New DragonInterface
        dragon.iniciarMotor()
        dragon.Engine.Speaker = If(usuario, Guid.NewGuid().ToString("N"))
        Return dragon
    End Function

    Friend Shared Sub Esperar(ByVal condicion As Func(Of Boolean))
        Dim fin As Date = Date.Now.AddSeconds(5)
        While Not condicion() AndAlso Date.Now < fin
            Thread.Sleep(50)
        End While
    End Sub

    <Theory>
    <InlineData("es-ES", "es-ES")>
    <InlineData("en-GB", "en-US")>
    <InlineData("fr-FR", "fr-BE")>
    <InlineData("nl-BE", "nl-NL")>
    <InlineData("de-AT", "de-DE")>
    <InlineData("it-IT", "it-IT")>
    Public Sub StartLoadsTheSpeakerWithF1ToF9AndItsCulture(ByVal culturaUsuario As String, ByVal esperada As String)
        Using New NatspeakFalso
            Dim dragon As New DragonInterface
            Dim usuario As String = Nothing
            Dim cultura As CultureInfo = Nothing
            AddHandler dragon.Cargado, Sub(u, c)
                                           usuario = u
                                           cultura = c
                                       End Sub
            dragon.iniciarMotor()
            Assert.Equal("", dragon.iniciarDictado())
            dragon.iniciarComandos()

            Dim anterior As CultureInfo = Thread.CurrentThread.CurrentCulture
            Thread.CurrentThread.CurrentCulture = New CultureInfo(culturaUsuario)
            Try
                dragon.Engine.Speaker = "Ana " & culturaUsuario
            Finally
                Thread.CurrentThread.CurrentCulture = anterior
            End Try

            Assert.Equal("Ana " & culturaUsuario, usuario)
            Assert.Equal(esperada, cultura.Name)
            Assert.Equal(Keys.F1, dragon.MicHotkeyMicOnOff())
            Assert.Equal(Keys.F4, dragon.SleepHotKey())
            Assert.Equal(Keys.F9, dragon.SelectNextVariableHotKey())
        End Using
    End Sub

    <Fact>
    Public Sub HeardwordCommandWakesTheSleepingMicRunsTheScriptAndPutsItBackToSleep()
        Using New NatspeakFalso
            Dim dragon As DragonInterface = Arrancado()
            Dim estados As New List(Of DgnMicStateConstants)
            AddHandler dragon.CambioEstadoMic, Sub(e) estados.Add(e)
            dragon.Mic.MicState = DgnMicStateConstants.DgnMicState_Asleep
            Dim inicio As Long = LongitudLog()

            dragon.ejecutarComandoHeardword(New ConfiguracionComandos(ComandoDragon.CorregirEso).ComandoString(dragon.CultureDragon))

            Assert.Contains("DNSTools ExecuteScript: heardword ""Correct"", ""That""", LogDesde(inicio))
            Assert.Equal(New List(Of DgnMicStateConstants) From {DgnMicStateConstants.DgnMicState_Asleep, DgnMicStateConstants.DgnMicState_On, DgnMicStateConstants.DgnMicState_Asleep}, estados)
        End Using
    End Sub

    <Fact>
    Public Sub HeardwordCommandThatFailsFallsBackToMimicAndNextFieldSelectsTheFieldBefore()
        Dim documento As String = Path.GetTempFileName()
        File.WriteAllText(documento, "Dear [name], see you on [date].")
        Environment.SetEnvironmentVariable("DNSTOOLS_WORD_DOCUMENT", documento)
        Try
            Using New NatspeakFalso
                Arrancado()
                ' Its voice commands are not registered, so the script cannot run.
                Dim dragon As New DragonInterface
                Dim inicio As Long = LongitudLog()

                dragon.ejecutarComandoHeardword("Next Field")

                Dim log As String = LogDesde(inicio)
                Assert.DoesNotContain("DNSTools ExecuteScript", log)
                Assert.Contains("DNSTools RecognitionMimic: Next Field", log)
                Assert.Contains("Word Find: selected [date] at 24", log)
            End Using
        Finally
            Environment.SetEnvironmentVariable("DNSTOOLS_WORD_DOCUMENT", Nothing)
            File.Delete(documento)
        End Try
    End Sub

    <Fact>
    Public Sub HotkeyGettersReturnTheEngineOptionsAsKeys()
        ' The getters put the engine's Control back as the Alt bit of Keys and its Alt as Control.
        Dim dragon As New DragonInterface
        dragon.Engine.Option(DgnEngineOption_HotKey_CorrectionHotKey) = Keys.Control Or Keys.Shift Or Keys.F2
        dragon.Engine.Option(DgnEngineOption_HotKey_Playback) = Keys.F6

        Assert.Equal(Keys.Alt Or Keys.Shift Or Keys.F2, dragon.CorrectionHotKey())
        Assert.Equal(Keys.F6, dragon.PlaybackHotKey())
    End Sub

    <Fact>
    Public Sub AMicStateChangeRaisesCambioEstadoMic()
        Using New NatspeakFalso
            Dim dragon As DragonInterface = Arrancado()
            Dim estado As DgnMicStateConstants = 0
            AddHandler dragon.CambioEstadoMic, Sub(e) estado = e

            Dim otroBoton As New DgnMicBtnClass
            otroBoton.MicState = DgnMicStateConstants.DgnMicState_On

            Assert.Equal(DgnMicStateConstants.DgnMicState_On, estado)
        End Using
    End Sub

    <Fact>
    Public Sub CerrarUsuarioSavesAndClosesTheSpeakerAndRaisesDescargado()
        Using New NatspeakFalso
            Dim usuario As String = Guid.NewGuid().ToString("N")
            Dim dragon As DragonInterface = Arrancado(usuario)
            Dim descargado As Boolean = False
            AddHandler dragon.Descargado, Sub() descargado = True
            dragon.Engine.Option(DgnEngineOption_HotKey_Sleep) = Keys.F11

            dragon.cerrarUsuario()

            Assert.True(descargado)
            Assert.Equal("", dragon.Engine.Speaker)
            dragon.Engine.Speaker = usuario
            Assert.Equal(Keys.F11, dragon.SleepHotKey())
        End Using
    End Sub

    <Fact>
    Public Sub ClosingTheEngineRaisesDescargadoAndDragonCerrado()
        Using natspeak As New NatspeakFalso
            Dim dragon As DragonInterface = Arrancado()
            Dim descargado As Boolean = False
            Dim estado As DragonBarStatusConstants = 0
            AddHandler dragon.Descargado, Sub() descargado = True
            AddHandler dragon.DragonCerrado, Sub(s) estado = s

            natspeak.Dispose()
            Esperar(Function() descargado AndAlso estado <> 0)

            Assert.True(descargado)
            Assert.Equal(DragonBarStatusConstants.DragonBarStatus_NotActive, estado)
            Assert.False(dragon.Engine.EngineRunning)
        End Using
    End Sub

    <Fact>
    Public Sub UnregisterSwitchesAnOffMicOnAndReleasesEverything()
        Using New NatspeakFalso
            Dim dragon As DragonInterface = Arrancado()
            dragon.Mic.MicState = DgnMicStateConstants.DgnMicState_Off
            Dim avisos As Integer = 0
            AddHandler dragon.Cargado, Sub(u, c) avisos += 1
            AddHandler dragon.CambioEstadoMic, Sub(e) avisos += 1

            dragon.unregister()

            Assert.Equal(DgnMicStateConstants.DgnMicState_On, dragon.Mic.MicState)
            Dim inicio As Long = LongitudLog()
            Arrancado()
            Dim otroBoton As New DgnMicBtnClass
            otroBoton.MicState = DgnMicStateConstants.DgnMicState_Asleep
            dragon.ejecutarComando("HeardWord ""wake"", ""up""")
            Assert.Equal(1, avisos)
            Assert.DoesNotContain("DNSTools ExecuteScript", LogDesde(inicio))
        End Using
    End Sub

    <Fact>
    Public Sub DragonProcessIsFoundEndedAndStartedFromNssystemIni()
        Assert.False(DragonInterface.HayProcesoDragon())
        Using New NatspeakFalso
            Assert.True(DragonInterface.HayProcesoDragon())
            Assert.True(New DragonInterface().TerminarProcesoDragon())
            Esperar(Function() Not DragonInterface.HayProcesoDragon())
            Assert.False(DragonInterface.HayProcesoDragon())
        End Using

        ' The natspeak.exe named by nssystem.ini, on its last line, only leaves a mark that it was
        ' started.
        Dim nuance As String = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData), "Nuance")
        Dim carpeta As String = Path.Combine(Path.GetTempPath(), Path.GetRandomFileName())
        Dim marca As String = Path.Combine(carpeta, "arrancado")
        Assert.False(Directory.Exists(nuance))
        Try
            Directory.CreateDirectory(carpeta)
            File.WriteAllText(Path.Combine(carpeta, "natspeak.exe"), "#!/bin/sh" & vbLf & "touch """ & marca & """" & vbLf)
            Process.Start("chmod", "+x " & Path.Combine(carpeta, "natspeak.exe")).WaitForExit()
            Directory.CreateDirectory(Path.Combine(nuance, "NaturallySpeaking"))
            File.WriteAllLines(Path.Combine(nuance, "NaturallySpeaking", "nssystem.ini"),
                               {"[Options]", "Other=1", "Code Directory=" & carpeta})

            Call New DragonInterface().iniciarProcesoDragon()
            Esperar(Function() File.Exists(marca))

            Assert.True(File.Exists(marca))
        Finally
            If Directory.Exists(nuance) Then Directory.Delete(nuance, True)
            Directory.Delete(carpeta, True)
        End Try
    End Sub

End Class
