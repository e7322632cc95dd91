Imports System.IO
Imports Xunit

''' <summary>A pedal pressed and released through the HID stand-in runs the action set for it.</summary>
Public Class AccionesTests

    ''' <summary>Presses the pedal, waits, releases it and gives what the window in front got meanwhile.</summary>
    Private Shared Function Pisar(ByVal v As Ventana, ByVal d As Destino, ByVal pedal As Integer, Optional ByVal segundos As Double = 0.3, Optional ByVal despues As Double = 0.5) As String
        d.Teclas.Clear()
        v.Pisar(pedal)
        Esperar(Function() False, segundos)
        v.Pisar(-1)
        Esperar(Function() False, despues)
        Return String.Join(" ", d.Teclas)
    End Function

    ''' <summary>
    ''' The keystroke reaches the window in front with its modifier, while the pressed pedal is
    ''' marked in the grid and the picture of the device shown, and unmarked on release.
    ''' </summary>
    <Fact>
    Public Sub UnaTeclaConModificadorLlegaYElPedalSeMarca()
        Using v As New Ventana({Tecla(Keys.C), Tecla(Keys.B Or Keys.Shift), Tecla(Keys.D)})
            v.Elegir(1)
            Dim pic = CType(v.Miembro("picPedalImage"), PictureBox)
            Using d As New Destino
                v.Pisar(1)
                Esperar(Function() d.Teclas.Count >= 4)
                Dim marcado = {v.Grid.Rows(1).Selected, pic.Image Is Recurso("pedales31")}
                v.Pisar(-1)
                Esperar(Function() pic.Image Is Recurso("pedales3"))
                Assert.Equal("+ShiftKey +B -B -ShiftKey", String.Join(" ", d.Teclas))
                Assert.Equal({True, True, False}, marcado.Concat({v.Grid.Rows(1).Selected}))
            End Using
        End Using
    End Sub

    ''' <summary>
    ''' A long press strokes the key, holds it down again after the first delay until the pedal is
    ''' released, then lets it go; and so each time the pedal is held.
    ''' </summary>
    <Fact>
    Public Sub LaPulsacionLargaRepiteHastaSoltarCadaVez()
        Using v As New Ventana({Tecla(Keys.B, True), Tecla(Keys.C), Tecla(Keys.D)})
            Using d As New Destino
                Assert.Equal({"+B -B +B -B", "+B -B +B -B"}, {Pisar(v, d, 0, 1), Pisar(v, d, 0, 1)})
                Assert.Equal("+B -B", Pisar(v, d, 0))
            End Using
        End Using
    End Sub

    ''' <summary>
    ''' A text is typed into the window in front; a pasted text goes through the clipboard, which
    ''' gets its earlier content back afterwards.
    ''' </summary>
    <Fact>
    Public Sub UnTextoSeEscribeOSePegaDevolviendoElPortapapeles()
        Using v As New Ventana({Entrada(Modo.Texto, Sub(c) c.ConfTexto = New ConfiguracionTexto("hola", True)),
                                Entrada(Modo.Texto, Sub(c) c.ConfTexto = New ConfiguracionTexto("adios", False)), Tecla(Keys.D)})
            Using d As New Destino
                Pisar(v, d, 0)
                Esperar(Function() d.Texto() = "hola")
                Clipboard.SetText("previo")
                Pisar(v, d, 1, 0.3, 1)
                Esperar(Function() Clipboard.GetText() = "previo", 5)
                Assert.Equal({"hola", "previo"}, {d.Texto(), Clipboard.GetText()})
            End Using
        End Using
    End Sub

    ''' <summary>
    ''' A program is started with its arguments; a script runs its steps in order, waiting where a
    ''' wait step says; a Windows action sends its key combination.
    ''' </summary>
    <Fact>
    Public Sub UnProgramaUnGuionYUnaAccionDeWindows()
        Dim salida As String = Path.GetTempFileName()
        Dim guion As String = salida & ".sh"
        File.WriteAllText(guion, "#!/bin/sh" & vbLf & "echo ""$@"" > " & salida & vbLf)
        Process.Start("chmod", "+x " & guion).WaitForExit()
        Dim pasos As New List(Of ConfiguracionTecla) From {New ConfiguracionTecla(New ConfiguracionTeclaSimple(Keys.C)), New ConfiguracionTecla(New ConfiguracionWait(1.0)), New ConfiguracionTecla(New ConfiguracionTeclaSimple(Keys.D))}
        Try
            Using v As New Ventana({Entrada(Modo.LanzarAplicacion, Sub(c) c.ConfLanzarAplicacion = New ConfiguracionLanzarAplicacion("", guion, "uno dos", True, 0)),
                                    Entrada(Modo.Script, Sub(c) c.ConfScript = New ConfiguracionScript(pasos)),
                                    Entrada(Modo.Windows, Sub(c) c.ConfWindows = New ConfiguracionWindows(ModoWindows.SwitchNextWindow))})
                Using d As New Destino
                    Pisar(v, d, 0)
                    Esperar(Function() New FileInfo(salida).Length > 0)
                    v.Pisar(1)
                    Esperar(Function() d.Teclas.Contains("-C"))
                    Dim inicio As Date = Now
                    Esperar(Function() d.Teclas.Contains("+D"))
                    Dim espera As Double = (Now - inicio).TotalSeconds
                    v.Pisar(-1)
                    Assert.InRange(espera, 0.9, 1.6)
                    Assert.Equal("+C -C +D -D", String.Join(" ", d.Teclas))
                    Assert.Equal("+Menu +Tab -Tab -Menu", Pisar(v, d, 2))
                End Using
            End Using
            Assert.Equal("uno dos" & vbLf, File.ReadAllText(salida))
        Finally
            File.Delete(salida)
            File.Delete(guion)
        End Try
    End Sub

    ''' <summary>A press-and-release pair runs its press action on the press and the other on the release.</summary>
    <Fact>
    Public Sub UnParAvanzadoSeparaPulsarYSoltar()
        Dim par As New ConfiguracionAvanzada(New ConfiguracionTecla(New ConfiguracionTeclaSimple(Keys.E)), New ConfiguracionTecla(New ConfiguracionTeclaSimple(Keys.F)))
        Using v As New Ventana({Entrada(Modo.Avanzado, Sub(c) c.ConfAvanzada = par), Tecla(Keys.C), Tecla(Keys.D)})
            Using d As New Destino
                v.Pisar(0)
                Esperar(Function() False, 0.5)
                Dim alPulsar As String = String.Join(" ", d.Teclas)
                v.Pisar(-1)
                Esperar(Function() d.Teclas.Contains("-F"))
                Assert.Equal({"+E -E", "+E -E +F -F"}, {alPulsar, String.Join(" ", d.Teclas)})
            End Using
        End Using
    End Sub

    ''' <summary>
    ''' In the transcription mode, with a speaker loaded, a transcription entry runs its function
    ''' once a press (stop playback: Escape).
    ''' </summary>
    <Fact>
    Public Sub UnaFuncionDeTranscripcionSeHaceUnaVez()
        Dim parar As New ConfiguracionTecla(Modo.Transcripcion, 0) With {.ConfTranscripcion = New ConfiguracionTranscripcion(ModoTranscripcion.PararReproduccion)}
        Using v As New Ventana({parar, Tecla(Keys.C), Tecla(Keys.D)}, conDragon:=True)
            v.Menu("MenuModosTranscripción")
            Using d As New Destino
                Assert.Equal("+Escape -Escape", Pisar(v, d, 0))
            End Using
        End Using
    End Sub
End Class
