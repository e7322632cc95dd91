' Builds one ConfiguracionTecla of every kind, the way the action editor builds them, and checks
' the descriptions they give. Further tests cover the XmlSerializer and BinaryFormatter round
' trips, deep copying, and the key or program behind each Windows action. The resource-based enum
' converters are covered too, along with key names from OurKey and the Dragon hot keys read from
' options.ini. TodasLasClases feeds three tests, and Textos turns a list into strings so that
' lists can be compared after a copy or round trip. The position of each entry in that list
' matters to the tests that index it.
Imports System.ComponentModel
Imports System.Globalization
Imports System.IO
Imports System.Runtime.Serialization.Formatters.Binary
Imports System.Threading
Imports System.Xml.Serialization
Imports ConfiguracionTeclas
Imports Localization
Imports OurKeysLibrary
Imports Xunit

Public Class ConfiguracionesTests

    ''' <summary>One entry of each kind, built the way the action editor builds them.</summary>
    Private Shared Function TodasLasClases() As List(Of ConfiguracionTecla)
        ' script(0) also goes into the advanced entry, so the same object is reached twice within
        ' the list.
        Dim script As New List(Of ConfiguracionTecla)
        script.Add(New ConfiguracionTecla(New ConfiguracionTeclaSimple(Keys.C Or Keys.Control)))
        script.Add(New ConfiguracionTecla(New ConfiguracionWait(1.5)))
        Dim lista As New List(Of ConfiguracionTecla)
        lista.Add(New ConfiguracionTecla(New ConfiguracionTeclaSimple(Keys.F5 Or Keys.Control)))
        ' Built from a mode and a preset number rather than from a settings object.
        lista.Add(New ConfiguracionTecla(Modo.DragonHotKey, 0))
        lista.Add(New ConfiguracionTecla(New ConfiguracionComandos(ComandoDragon.CampoSiguiente)))
        lista.Add(New ConfiguracionTecla(New ConfiguracionComandos("scratch that")))
        lista.Add(New ConfiguracionTecla(New ConfiguracionTranscripcion(ModoTranscripcion.Reproducir)))
        lista.Add(New ConfiguracionTecla(Modo.Personalizado, 2))
        lista.Add(New ConfiguracionTecla(New ConfiguracionManual(ModoManual.PlayerRetroceso)))
        lista.Add(New ConfiguracionTecla(New ConfiguracionTexto("Dear Sir", True)))
        lista.Add(New ConfiguracionTecla(New ConfiguracionScript(script)))
        lista.Add(New ConfiguracionTecla(New ConfiguracionLanzarAplicacion("notes.txt", "/tmp/docs", "-n", False, 0)))
        lista.Add(New ConfiguracionTecla(New ConfiguracionWindows(ModoWindows.OpenCalculator)))
        lista.Add(New ConfiguracionTecla(New ConfiguracionAvanzada(script(0), New ConfiguracionTecla(New ConfiguracionComandos(ComandoDragon.CorregirEso)))))
        ' Only the first entry gets a hot key, so the round trips can show that a non-default
        ' TeclaAsociada survives.
        lista(0).TeclaAsociada = Keys.F9
        ' The order is fixed: index 8 is the script entry that the copy test takes.
        Return lista
    End Function

    Private Shared Function Textos(ByVal lista As List(Of ConfiguracionTecla)) As String()
        ' Pairs the kind with the description, for example "Teclado:Ctrl + F5", so a wrong kind
        ' fails even when the description is right.
        Return lista.Select(Function(c) c.TipoIndividual.ToString() & ":" & c.toString()).ToArray()
    End Function

    <Fact>
    Public Sub CadaClaseSeDescribeConLosTextosDeLosRecursos()
        Dim cultura As CultureInfo = Thread.CurrentThread.CurrentCulture
        ' The invariant culture makes the resources give their neutral texts and makes 1.5 seconds
        ' print as "1.50 s" with a dot.
        Thread.CurrentThread.CurrentCulture = CultureInfo.InvariantCulture
        Try
            Assert.Equal(New String() {
                "Teclado:Ctrl + F5", "DragonHotKey:Correction", "Comandos:Next Field", "Comandos:scratch that",
                "Transcripcion:Play", "Personalizado:DragonBar menu", "Manual:Rewind", "Texto:Dear Sir",
                "Script:Ctrl + C; 1.50 s; ", "LanzarAplicacion:/tmp/docs", "Windows:Open Calculator",
                "Avanzado:Single Press: Ctrl + C - Release: Correct That"}, Textos(TodasLasClases()))
        Finally
            ' Restored in Finally so later tests keep their own culture.
            Thread.CurrentThread.CurrentCulture = cultura
        End Try
        ' Presets 0 to 2 of each listed mode must describe themselves; the message names the mode
        ' and preset that failed.
        For Each m As Modo In {Modo.Transcripcion, Modo.Teclado, Modo.DragonHotKey, Modo.Comandos, Modo.Personalizado, Modo.Manual}
            For preset As Integer = 0 To 2
                Assert.False(String.IsNullOrEmpty(New ConfiguracionTecla(m, preset).toString()), m.ToString() & " " & preset)
            Next
        Next
    End Sub

    <Fact>
    Public Sub LaListaSobreviveAlXmlYAlBinaryFormatter()
        Dim lista As List(Of ConfiguracionTecla) = TodasLasClases()
        Dim esperado As String() = Textos(lista)

        Dim xml As New XmlSerializer(GetType(List(Of ConfiguracionTecla)))
        Dim texto As New StringWriter()
        xml.Serialize(texto, lista)
        Dim deXml = CType(xml.Deserialize(New StringReader(texto.ToString())), List(Of ConfiguracionTecla))
        ' After the XML round trip every entry must keep both its kind and its description.
        Assert.Equal(esperado, Textos(deXml))
        Assert.Equal(Keys.F9, deXml(0).TeclaAsociada)

        Dim flujo As New MemoryStream()
        Dim bf As New BinaryFormatter()
        bf.Serialize(flujo, lista)
        ' Rewound so Deserialize reads from the start of what was just written.
        flujo.Position = 0
        Dim deBinario = CType(bf.Deserialize(flujo), List(Of ConfiguracionTecla))
        Assert.Equal(esperado, Textos(deBinario))
        Assert.Equal(Keys.F9, deBinario(0).TeclaAsociada)
    End Sub

    <Fact>
    Public Sub CopiarDaUnaCopiaIgualYSeparada()
        ' The script entry holds a nested list, so a shallow copy would share its inner keys.
        Dim original As ConfiguracionTecla = TodasLasClases()(8)
        Dim copia As ConfiguracionTecla = CopiarObjetos.Copiadora(Of ConfiguracionTecla).Copiar(original)
        Assert.NotSame(original, copia)
        Assert.Equal(original.toString(), copia.toString())
        ' Changing a key inside the copy's script must leave the original's Ctrl + C as it was.
        copia.ConfScript.ListaConfiguraciones(0).ConfTeclaSimple.Pulsada = Keys.V Or Keys.Control
        Assert.Equal(Keys.C Or Keys.Control, original.ConfScript.ListaConfiguraciones(0).ConfTeclaSimple.Pulsada)
    End Sub

    <Fact>
    Public Sub CadaAccionDeWindowsDaSuTeclaOSuPrograma()
        ' Keyboard actions are written as their key text with "Win " in front when the Win
        ' modifier is set; the other actions are written as path and arguments.
        Dim esperado As New Dictionary(Of ModoWindows, String) From {
            {ModoWindows.ClearDesktop, "Win M"}, {ModoWindows.MaximizeActiveWindow, "Win Up"},
            {ModoWindows.RestoreWindow, "Win Down"}, {ModoWindows.SwitchNextWindow, "Alt + Tab"},
            {ModoWindows.SwitchPreviousWindow, "Shift + Alt + Tab"}, {ModoWindows.OpenCalculator, "calc"},
            {ModoWindows.OpenControlPanel, "control"}, {ModoWindows.OpenPowerOptions, "powercfg.cpl"},
            {ModoWindows.OpenTaskManager, "taskmgr"}, {ModoWindows.OpenWindowsExplorer, "explorer"},
            {ModoWindows.OpenDevicesAndPrinters, "explorer shell:::{A8A91A66-3A7D-4424-8D24-04E180695C7A}"}}
        ' Every value of the enum is checked; a value with no entry in the dictionary throws
        ' KeyNotFoundException.
        For Each accion As ModoWindows In [Enum].GetValues(GetType(ModoWindows))
            Dim w As New ConfiguracionWindows(accion)
            Dim obtenido As String
            If w.TipoIndividual = Modo.Teclado Then
                obtenido = If(w.ConfTeclaSimple.ModificadorTeclaWin, "Win ", "") & w.ConfTeclaSimple.ToString()
            Else
                Assert.Equal(Modo.LanzarAplicacion, w.TipoIndividual)
                ' Trimmed so that an action without arguments compares as its path alone: "calc" &
                ' " " & "" gives "calc".
                obtenido = (w.ConfLanzarAplicacion.RutaFichero & " " & w.ConfLanzarAplicacion.Argumentos).Trim()
            End If
            Assert.Equal(esperado(accion), obtenido)
        Next
    End Sub

    <Fact>
    Public Sub LosEnumsVanYVienenDeLosTextosDeLosRecursos()
        Dim conv As TypeConverter = TypeDescriptor.GetConverter(GetType(ComandoDragon))
        ' The converter registered for ComandoDragon must be the localized one, not the default
        ' enum converter.
        Assert.IsType(Of LocalizedEnumConverter)(conv)
        For Each c As ComandoDragon In [Enum].GetValues(GetType(ComandoDragon))
            ' Each value must come back unchanged from its own display text.
            Assert.Equal(c, conv.ConvertFromString(conv.ConvertToString(c)))
        Next
        Assert.Equal("Undo That", New ConfiguracionComandos(ComandoDragon.deshacer).ComandoString(CultureInfo.InvariantCulture))
        Assert.Equal(ModoWindows.OpenTaskManager, TypeDescriptor.GetConverter(GetType(ModoWindows)).ConvertFromString("Open Task Manager"))
        ' With True the converter returns the description text instead of the name.
        Assert.Equal("Plays back the recording from the cursor.", ResourceEnumConverter.ConvertToString(ModoTranscripcion.Reproducir, True))
        Assert.Equal("Undoes the last action.", ResourceEnumConverter.ConvertToString(ComandoDragon.deshacer, True))
    End Sub

    <Fact>
    Public Sub OurKeyYTeclasDragonNombranLasTeclas()
        Assert.Equal("Ctrl + Shift + D", New OurKey(Keys.D Or Keys.Shift Or Keys.Control).ToString())
        Assert.Equal("Alt + Num 7", OurKey.getKeyToString(Keys.NumPad7 Or Keys.Alt))

        ' A random temporary root; TeclasDragon reads current/options.ini below the folder it is
        ' given.
        Dim ruta As String = Path.Combine(Path.GetTempPath(), Path.GetRandomFileName())
        Directory.CreateDirectory(Path.Combine(ruta, "current"))
        Try
            ' The asserts show the Keys value, modifiers included, that each hot-key line turns
            ' into.
            File.WriteAllText(Path.Combine(ruta, "current", "options.ini"),
                "[Options]" & vbCrLf & "Fast Playback Hot Key=106,1" & vbCrLf & "Playback Hot Key=109,1" & vbCrLf &
                "Dictation Box Hot Key=68,5" & vbCrLf & "Correction Hot Key=120,0" & vbCrLf)
            Dim td As New TeclasDragon(ruta)
            Assert.Equal(Keys.F9, td.Correccion)
            Assert.Equal(Keys.Multiply Or Keys.Shift, td.ReproducirRapido)
            Assert.Equal(Keys.Subtract Or Keys.Shift, td.Reproducir)
            Assert.Equal("Ctrl + Shift + D", OurKey.getKeyToString(td.VentanaDictado))
            ' The file has no line for the microphone, yet MicOnOff still comes back as Keys.Add.
            Assert.Equal(Keys.Add, td.MicOnOff)
        Finally
            ' Removes the folder and its contents even when an assert fails.
            Directory.Delete(ruta, True)
        End Try
    End Sub

End Class
