Imports System.IO
Imports System.Reflection
Imports System.Threading
Imports Xunit

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' The main window behind the licence check, with an Olympus RS27 foot pedal (three pedals) plugged
''' in through the HID stand-in and shown in its grid. The action editor is opened as the grid opens it;
''' the windows it opens are answered from timers, and every window still open at the end is closed.
''' </summary>
Friend Class Principal
    Implements IDisposable

    Private Const B As BindingFlags = BindingFlags.Instance Or BindingFlags.Public Or BindingFlags.NonPublic
    Private ReadOnly m_Carpeta As String = Path.Combine(Path.GetTempPath(), Path.GetRandomFileName())
    Public ReadOnly Ventana As Octopus.Octopus
    Public ReadOnly Grid As DataGridView

    Public Sub New()
        Directory.CreateDirectory(m_Carpeta)
        Dim lista As String = Path.Combine(m_Carpeta, "devices")
        File.WriteAllText(lista, "\\?\hid#vid_07b4&pid_0218#7&2f1e&0&0000#{4d1e55b2-f16f-11cf-88cb-001111000030} 5" & vbLf)
        Environment.SetEnvironmentVariable("OCTOPUS_HID_DEVICES", lista)
        ' Each test starts as on a fresh machine: no stored configurations.
        Ajustes().Reset()
        Ventana = New Octopus.Octopus
        Ventana.Show()
        Dim combo = CType(Miembro(Ventana, "cmbDevices"), ComboBox)
        Esperar(Function() combo.Items.Contains("Olympus RS27 USB"))
        ' The user picks the pedal in the device list.
        combo.SelectedIndex = combo.Items.IndexOf("Olympus RS27 USB")
        Llamar(Ventana, "cmbDevices_SelectionChangeCommitted", combo, EventArgs.Empty)
        Grid = CType(Miembro(Ventana, "dgvAcciones"), DataGridView)
    End Sub

    ''' <summary>Double-clicks a row of the grid: the editor opens on that pedal; pasos answer it.</summary>
    Public Sub Editar(ByVal fila As Integer, ByVal paso As Action(Of Form))
        Cuando("frmElegirTeclas", paso)
        Llamar(Ventana, "dgvAcciones_CellMouseDoubleClick", Grid, New DataGridViewCellMouseEventArgs(1, fila, 5, 5, New MouseEventArgs(MouseButtons.Left, 2, 5, 5, 0)))
    End Sub

    ''' <summary>The action shown in the grid for that row.</summary>
    Public Function Accion(ByVal fila As Integer) As String
        Return CStr(Grid.Rows(fila).Cells(1).Value)
    End Function

    ''' <summary>The program's settings (My.Settings of Octopus.exe).</summary>
    Public Shared Function Ajustes() As Global.System.Configuration.ApplicationSettingsBase
        Return CType(GetType(Octopus.Octopus).Assembly.GetType("Octopus.My.MySettings").GetProperty("Default").GetValue(Nothing), Global.System.Configuration.ApplicationSettingsBase)
    End Function

    Public Shared Function Miembro(ByVal objeto As Object, ByVal nombre As String) As Object
        Dim p As PropertyInfo = objeto.GetType().GetProperty(nombre, B)
        If p IsNot Nothing Then Return p.GetValue(objeto)
        Return objeto.GetType().GetField(nombre, B).GetValue(objeto)
    End Function

    Public Shared Function Llamar(ByVal objeto As Object, ByVal nombre As String, ParamArray ByVal args() As Object) As Object
        Return objeto.GetType().GetMethod(nombre, B).Invoke(objeto, args)
    End Function

    ''' <summary>Clicks a button of the window by its name.</summary>
    Public Shared Sub Pulsar(ByVal f As Form, ByVal boton As String)
        CType(Miembro(f, boton), Button).PerformClick()
    End Sub

    ''' <summary>
    ''' Runs accion on the next window of that type that opens, from a timer of its own, so it also
    ''' runs while another window's modal loop is waiting. A window left open is closed after 15 s.
    ''' </summary>
    Public Shared Sub Cuando(ByVal tipo As String, ByVal accion As Action(Of Form))
        Dim antes As New List(Of Form)(Application.OpenForms.Cast(Of Form))
        Dim limite As Date = Now.AddSeconds(15)
        Dim reloj As New System.Windows.Forms.Timer With {.Interval = 100}
        Dim abierta As Form = Nothing
        AddHandler reloj.Tick,
            Sub()
                If abierta Is Nothing Then
                    abierta = Application.OpenForms.Cast(Of Form).FirstOrDefault(Function(f) f.Visible AndAlso Not antes.Contains(f) AndAlso f.GetType().Name = tipo)
                    If abierta IsNot Nothing Then accion(abierta)
                ElseIf Now > limite Then
                    reloj.Stop()
                    If abierta.Visible Then abierta.Close()
                ElseIf Not abierta.Visible Then
                    reloj.Stop()
                End If
                If abierta Is Nothing AndAlso Now > limite Then reloj.Stop()
            End Sub
        reloj.Start()
    End Sub

    Public Shared Function Esperar(ByVal condicion As Func(Of Boolean), Optional ByVal segundos As Integer = 10) As Boolean
        Dim limite As Date = Now.AddSeconds(segundos)
        While Not condicion() AndAlso Now < limite
            Application.DoEvents()
            Thread.Sleep(10)
        End While
        Return condicion()
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        CType(Miembro(Ventana, "NotifyIcon"), NotifyIcon).Visible = False
        For Each f In Application.OpenForms.Cast(Of Form).Where(Function(v) v IsNot Ventana).ToList()
            f.Close()
        Next
        Ventana.Close()
        Ventana.Dispose()
        File.WriteAllText(Path.Combine(m_Carpeta, "devices"), "")
        Thread.Sleep(300)
        Directory.Delete(m_Carpeta, True)
    End Sub
End Class
