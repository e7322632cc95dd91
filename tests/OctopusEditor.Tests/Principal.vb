Imports System.IO
Imports System.Reflection
Imports ConfiguracionTeclas
Imports Xunit

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' The main window behind the licence check, with an Olympus RS27 pedal plugged in through the HID
''' stand-in and picked in its device list. The editor opens as the grid opens it; the windows it opens
''' are answered from timers, and any window left open is closed.
''' </summary>
Friend Class Principal
    Implements IDisposable

    Private Const B As BindingFlags = BindingFlags.Instance Or BindingFlags.Public Or BindingFlags.NonPublic
    Public Const ID_TECLADO As String = "vid_0000&pid_0000", ID_PEDAL As String = "vid_07b4&pid_0218"
    Private ReadOnly m_Carpeta As String = Path.Combine(Path.GetTempPath(), Path.GetRandomFileName())
    Private ReadOnly m_Motor As NatspeakFalso
    Public ReadOnly Ventana As Octopus.Octopus
    Public ReadOnly Grid As DataGridView

    ''' <summary>
    ''' conDragon: the speech engine runs (the Dragon stand-in takes a process named natspeak for it)
    ''' with a speaker loaded. teclado: the keyboard device, shown instead of the pedal, has these keys
    ''' stored for its first entries.
    ''' </summary>
    Public Sub New(Optional ByVal conDragon As Boolean = False, Optional ByVal teclado() As Keys = Nothing)
        Directory.CreateDirectory(m_Carpeta)
        If conDragon Then
            m_Motor = New NatspeakFalso
        End If
        File.WriteAllText(Path.Combine(m_Carpeta, "devices"), "\\?\hid#vid_07b4&pid_0218#7&2f1e&0&0000#{4d1e55b2-f16f-11cf-88cb-001111000030} 5" & vbLf)
        Environment.SetEnvironmentVariable("OCTOPUS_HID_DEVICES", Path.Combine(m_Carpeta, "devices"))
        Ajustes().Reset()
        If teclado IsNot Nothing Then
            ' As a session leaves them: every device stored, no single list.
            Dim entradas = Enumerable.Range(0, 30).Select(Function(i) New ConfiguracionTecla(Modo.Personalizado, 0) With {.TeclaAsociada = If(i < teclado.Length, teclado(i), Keys.None)}).ToList()
            Ajustes()("ConfiguracionesDispositivos") = New List(Of Octopus.CListaConfiguracionTeclas) From {
                New Octopus.CListaConfiguracionTeclas With {.Id = ID_TECLADO, .Lista = entradas},
                New Octopus.CListaConfiguracionTeclas With {.Id = ID_PEDAL, .Lista = entradas.Take(3).Select(Function(e) New ConfiguracionTecla(Modo.Personalizado, 0)).ToList()}}
        End If
        Ventana = New Octopus.Octopus
        Ventana.Show()
        Dim combo = Ctl(Of ComboBox)(Ventana, "cmbDevices")
        Esperar(Function() combo.Items.Contains("Olympus RS27 USB"))
        combo.SelectedIndex = If(teclado Is Nothing, combo.Items.IndexOf("Olympus RS27 USB"), 0)
        Llamar(Ventana, "cmbDevices_SelectionChangeCommitted", combo, EventArgs.Empty)
        Grid = Ctl(Of DataGridView)(Ventana, "dgvAcciones")
        If conDragon Then
            Ctl(Of DLLDragon.DragonInterface)(Ventana, "dragon").Engine.Speaker = "Ana"
            Esperar(Function() Miembro(Ventana, "m_CultureDragon") IsNot Nothing)
        End If
    End Sub

    ''' <summary>Double-clicks a row of the grid; paso answers the editor. Windows still open after 30 s are closed.</summary>
    Public Sub Editar(ByVal fila As Integer, ByVal paso As Action(Of Form))
        Dim guarda As New Timer With {.Interval = 30000}
        AddHandler guarda.Tick, Sub()
                                    guarda.Stop()
                                    Cerrar()
                                End Sub
        guarda.Start()
        Cuando("frmElegirTeclas", paso)
        Llamar(Ventana, "dgvAcciones_CellMouseDoubleClick", Grid, New DataGridViewCellMouseEventArgs(1, fila, 5, 5, New MouseEventArgs(MouseButtons.Left, 2, 5, 5, 0)))
        guarda.Stop()
    End Sub

    Public Function Accion(ByVal fila As Integer) As String
        Return CStr(Grid.Rows(fila).Cells(1).Value)
    End Function

    ''' <summary>The stored entry of that row of a device, read back from the saved settings.</summary>
    Public Shared Function Guardada(ByVal fila As Integer, Optional ByVal id As String = ID_PEDAL) As ConfiguracionTecla
        Ajustes().Reload()
        Return CType(Ajustes()("ConfiguracionesDispositivos"), List(Of Octopus.CListaConfiguracionTeclas)).First(Function(l) l.Id = id).Lista(fila)
    End Function

    Public Shared Function Ctl(Of T)(ByVal objeto As Object, ByVal nombre As String) As T
        Return CType(Miembro(objeto, nombre), T)
    End Function

    Public Shared Function Llamar(ByVal objeto As Object, ByVal nombre As String, ParamArray ByVal args() As Object) As Object
        Return objeto.GetType().GetMethod(nombre, B).Invoke(objeto, args)
    End Function

    ''' <summary>Shows that page of the editor, as a click on its tab does.</summary>
    Public Shared Sub Pestana(ByVal ed As Form, ByVal pagina As String)
        Ctl(Of TabControl)(ed, "TabGroup").SelectedTab = Ctl(Of TabPage)(ed, pagina)
    End Sub

    Public Shared Sub Pulsar(ByVal f As Form, ByVal boton As String)
        Ctl(Of Button)(f, boton).PerformClick()
    End Sub

    ''' <summary>
    ''' In the key-capture dialog that opens next, the keys (xdotool names) are pressed with the
    ''' pointer on the new-key box (with no window manager keys go to the window under the pointer);
    ''' once the dialog has taken them, OK. The dialog's own modal loop handles the keys.
    ''' </summary>
    Public Shared Sub Capturar(ByVal teclas As String)
        Cuando("frmElegirTecla",
            Sub(k)
                Dim dialogo = CType(k, OurKeysLibrary.frmElegirTecla)
                Dim antes As Keys = dialogo.Tecla
                Dim caja = Ctl(Of TextBox)(k, "txtNueva")
                Dim centro As Point = caja.PointToScreen(New Point(caja.Width \ 2, caja.Height \ 2))
                Process.Start("xdotool", "mousemove " & centro.X & " " & centro.Y & " click 1 key --delay 50 " & teclas)
                Dim limite As Date = Now.AddSeconds(10)
                Dim reloj As New Timer With {.Interval = 100}
                AddHandler reloj.Tick, Sub()
                                           If dialogo.Tecla = antes AndAlso Now < limite Then Return
                                           reloj.Stop()
                                           Pulsar(k, "btnOK")
                                       End Sub
                reloj.Start()
            End Sub)
    End Sub

    Private Sub Cerrar()
        For Each f In Application.OpenForms.Cast(Of Form).Where(Function(v) v IsNot Ventana).Reverse().ToList()
            f.Close()
        Next
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Ctl(Of NotifyIcon)(Ventana, "NotifyIcon").Visible = False
        Cerrar()
        Ventana.Close()
        Ventana.Dispose()
        If m_Motor IsNot Nothing Then m_Motor.Dispose()
        File.WriteAllText(Path.Combine(m_Carpeta, "devices"), "")
        Threading.Thread.Sleep(300)
        Directory.Delete(m_Carpeta, True)
    End Sub
End Class
