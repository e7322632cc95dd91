Imports System.IO
Imports Xunit

''' <summary>The profile menu: export, import, print, and restoring the settings.</summary>
Public Class PerfilTests

    ''' <summary>
    ''' Export writes every device's entries to the file; Import reads them back, shows them in the
    ''' grid and saves them; a file that is not one, or that holds other types than an exported file,
    ''' is refused with the failure message.
    ''' </summary>
    <Fact>
    Public Sub ExportarEImportarLaConfiguracion()
        Using v As New Ventana({Tecla(Keys.B), Tecla(Keys.C), Tecla(Keys.D)}), r As New Respuestas(v.Principal)
            r.Archivo = Path.Combine(v.Carpeta, "pedales.ouc")
            v.Menu("MenuPerfilExport")
            Assert.True(File.Exists(r.Archivo))
            CType(v.Miembro("m_Configuraciones"), Hashtable)(ID_PEDAL) = New List(Of ConfiguracionTecla) From {Tecla(Keys.F5), Tecla(Keys.F6), Tecla(Keys.F7)}
            v.Elegir(1)
            Assert.Equal("F5", v.Grid.Rows(0).Cells(1).Value)
            v.Menu("MenuPerfilImport")
            Assert.Equal("B", v.Grid.Rows(0).Cells(1).Value)
            Assert.Equal(Keys.B, Guardada(0).ConfTeclaPersonalizada.ConfTeclaSimple.Pulsada)
            r.Archivo = Path.Combine(v.Carpeta, "devices")
            v.Menu("MenuPerfilImport")
            r.Archivo = Path.Combine(v.Carpeta, "otra.ouc")
            Using f = File.Create(r.Archivo)
                Call New Runtime.Serialization.Formatters.Binary.BinaryFormatter().Serialize(f, New Hashtable From {{ID_PEDAL, New List(Of ConfiguracionTecla) From {Tecla(Keys.F5)}}, {"web", New Uri("http://localhost/")}})
            End Using
            v.Menu("MenuPerfilImport")
            Assert.Equal("B", v.Grid.Rows(0).Cells(1).Value)
            Assert.Equal({Recurso("textoExportadoExito"), Recurso("textoImportadoExito"), Recurso("textoImportadoNoExito"), Recurso("textoImportadoNoExito")}, r.Mensajes)
        End Using
    End Sub

    ''' <summary>Print and Print current preview their own document: all devices, or the one shown.</summary>
    <Fact>
    Public Sub ImprimirTodoOElActual()
        Using v As New Ventana(), r As New Respuestas(v.Principal)
            v.Menu("MenuPerfilPrint")
            v.Menu("MenuPerfilPrintCurrent")
            Assert.Equal({v.Miembro("MyPrintDocument"), v.Miembro("MyPrintDocumentCurrent")}, r.Documentos.Distinct())
        End Using
    End Sub
End Class

Public Class RestaurarTests

    ''' <summary>
    ''' Restore asks first, resets the settings, ends the window and starts the program again (it
    ''' stops at the licence: that new process, and what it started, are ended here).
    ''' </summary>
    <Fact>
    Public Sub RestaurarPreguntaReiniciaLosAjustesYVuelveAEmpezar()
        Dim antes = Process.GetProcesses().Select(Function(p) p.Id).ToList()
        Dim mios As Func(Of IEnumerable(Of Process)) =
            Function() Process.GetProcesses().Where(Function(p) Not antes.Contains(p.Id) AndAlso Entorno(p).Contains("HOME=" & Environment.GetEnvironmentVariable("HOME") & vbNullChar))
        Try
            Using v As New Ventana(), r As New Respuestas(v.Principal)
                v.Menu("MenuVistaSiempreArriba")
                v.Menu("MenuToolsRestore")
                Assert.Equal({Recurso("textoRestaurarConfiguracion"), Recurso("textoExitoRestaurar")}, r.Mensajes)
                Assert.True(v.Principal.IsDisposed)
                Ajustes().Reload()
                Assert.False(CBool(Ajustes()("SiempreArriba")))
                Assert.True(Esperar(Function() mios().Any(Function(p) Entorno(p, "cmdline").Contains("Octopus.exe"))))
            End Using
        Finally
            For Each p In mios()
                p.Kill()
            Next
        End Try
    End Sub

    Private Shared Function Entorno(ByVal p As Process, Optional ByVal archivo As String = "environ") As String
        Try
            Return File.ReadAllText("/proc/" & p.Id & "/" & archivo)
        Catch
            Return ""
        End Try
    End Function
End Class
