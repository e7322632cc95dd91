Imports System.IO
Imports System.Reflection
Imports Xunit

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' The main window behind the licence check, created and shown as the program does, with a Philips
''' LFH 2320 foot control (three pedals) of the HID stand-in plugged in; settings from their
''' defaults, with the entries given stored for the pedal and for the keyboard device.
''' </summary>
Friend Class Ventana
    Implements IDisposable

    Public Const ID_PEDAL As String = "vid_0911&pid_1844", ID_TECLADO As String = "vid_0000&pid_0000", PEDAL As String = "Philips LFH 2310/2320/00 USB"
    Private Const LINEA As String = "\\?\hid#vid_0911&pid_1844#7&2f1e&0&0000#{4d1e55b2-f16f-11cf-88cb-001111000030} 2" & vbLf
    Private Const B As BindingFlags = BindingFlags.Instance Or BindingFlags.Static Or BindingFlags.Public Or BindingFlags.NonPublic
    Public ReadOnly Carpeta As String = Path.Combine(Path.GetTempPath(), Path.GetRandomFileName())
    Private ReadOnly m_Lista As String = Path.Combine(Carpeta, "devices")
    Private ReadOnly m_Motor As NatspeakFalso
    Public ReadOnly Principal As Octopus.Octopus

    ''' <summary>conDragon: the speech engine (a process named natspeak for the stand-in) runs with a speaker loaded.</summary>
    Public Sub New(Optional ByVal pedales() As ConfiguracionTecla = Nothing, Optional ByVal teclado() As ConfiguracionTecla = Nothing, Optional ByVal enchufado As Boolean = True, Optional ByVal conDragon As Boolean = False)
        Directory.CreateDirectory(Carpeta)
        RecursosFijos.Poner()
        If conDragon Then
            m_Motor = New NatspeakFalso
        End If
        Enchufar(enchufado)
        Environment.SetEnvironmentVariable("OCTOPUS_HID_DEVICES", m_Lista)
        Ajustes().Reset()
        Dim guardadas As New List(Of Octopus.CListaConfiguracionTeclas)
        If pedales IsNot Nothing Then guardadas.Add(New Octopus.CListaConfiguracionTeclas With {.Id = ID_PEDAL, .Lista = pedales.ToList()})
        If teclado IsNot Nothing Then guardadas.Add(New Octopus.CListaConfiguracionTeclas With {.Id = ID_TECLADO, .Lista = teclado.Concat(Enumerable.Range(teclado.Length, 30 - teclado.Length).Select(Function(i) Tecla(Keys.None))).ToList()})
        If guardadas.Count > 0 Then Ajustes()("ConfiguracionesDispositivos") = guardadas
        Principal = New Octopus.Octopus
        Principal.Show()
        Esperar(Function() Conectados().Contains(PEDAL) OrElse Not enchufado)
        If conDragon Then
            CType(Miembro("dragon"), DLLDragon.DragonInterface).Engine.Speaker = "Ana"
            Esperar(Function() Miembro("m_CultureDragon") IsNot Nothing)
        End If
    End Sub

    ''' <summary>A stored entry as the program makes them: a custom entry holding the action.</summary>
    Public Shared Function Entrada(ByVal tipo As Modo, ByVal poner As Action(Of ConfiguracionTecla), Optional ByVal tecla As Keys = Keys.None) As ConfiguracionTecla
        Dim c As New ConfiguracionTecla(Modo.Personalizado, 0) With {.TeclaAsociada = tecla}
        c.ConfTeclaPersonalizada.TipoIndividual = tipo
        poner(c.ConfTeclaPersonalizada)
        Return c
    End Function

    Public Shared Function Tecla(ByVal k As Keys, Optional ByVal larga As Boolean = False, Optional ByVal asociada As Keys = Keys.None) As ConfiguracionTecla
        Return Entrada(Modo.Teclado, Sub(c) c.ConfTeclaSimple = New ConfiguracionTeclaSimple(k, larga), asociada)
    End Function

    Public Function Combo() As ComboBox
        Return CType(Miembro("cmbDevices"), ComboBox)
    End Function

    Public Function Grid() As DataGridView
        Return CType(Miembro("dgvAcciones"), DataGridView)
    End Function

    ''' <summary>The connected devices: the entries above the separator line.</summary>
    Public Function Conectados() As String()
        Return Combo.Items.Cast(Of String).TakeWhile(Function(t) Not t.StartsWith("---")).ToArray()
    End Function

    ''' <summary>Shows that entry of the device list, as choosing it there does.</summary>
    Public Sub Elegir(ByVal indice As Integer)
        Combo.SelectedIndex = indice
        Llamar("cmbDevices_SelectionChangeCommitted", Combo, EventArgs.Empty)
    End Sub

    ''' <summary>Presses pedal 0, 1 or 2 (left, centre, right); -1 releases them.</summary>
    Public Sub Pisar(ByVal pedal As Integer)
        File.AppendAllText(m_Lista & ".1", "00 0" & If(pedal < 0, 0, 4 >> pedal) & vbLf)
    End Sub

    Public Sub Enchufar(ByVal si As Boolean)
        File.WriteAllText(m_Lista, If(si, LINEA, ""))
    End Sub

    Public Function Miembro(ByVal nombre As String) As Object
        Return Interior.Miembro(Principal, nombre)
    End Function

    Public Sub Llamar(ByVal nombre As String, ParamArray ByVal args() As Object)
        GetType(Octopus.Octopus).GetMethod(nombre, B).Invoke(Principal, args)
    End Sub

    Public Sub Menu(ByVal nombre As String)
        CType(Miembro(nombre), ToolStripItem).PerformClick()
    End Sub

    ''' <summary>The saved entry of that row of a device.</summary>
    Public Shared Function Guardada(ByVal fila As Integer, Optional ByVal id As String = ID_PEDAL) As ConfiguracionTecla
        Ajustes().Reload()
        Return CType(Ajustes()("ConfiguracionesDispositivos"), List(Of Octopus.CListaConfiguracionTeclas)).First(Function(l) l.Id = id).Lista(fila)
    End Function

    ''' <summary>
    ''' Unplugs the pedal (the rescan stops its reading thread), detaches the shared key device and
    ''' the key hook from this window, and closes it for good with its device-change window.
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        Enchufar(False)
        Esperar(Function() Not Conectados().Contains(PEDAL), 3)
        CType(Miembro("NotifyIcon"), NotifyIcon).Visible = False
        For Each f In Application.OpenForms.Cast(Of Form).Where(Function(v) v IsNot Principal).ToList()
            f.Close()
        Next
        CType(Miembro("gkh"), InterceptKeys.globalKeyboardHook).unhook()
        For Each evento In {"PDownEvent", "PUpEvent"}
            GetType(ControlPedales.CDispositivoHID).GetField(evento, B).SetValue(Miembro("m_teclasFuncion"), Nothing)
        Next
        Dim registro = CType(Miembro("m_RegisterUSBDevice"), ControlPedales.CRegisterUSBDevice)
        ControlPedales.CRegisterUSBDevice.UnregisterDeviceNotification(registro.Handle)
        registro.Dispose()
        If Not Principal.IsDisposed Then Principal.Close()
        Principal.Dispose()
        If m_Motor IsNot Nothing Then m_Motor.Dispose()
        Directory.Delete(Carpeta, True)
    End Sub
End Class

''' <summary>A window in front that records the keys it gets: "+Key" down, "-Key" up.</summary>
Friend Class Destino
    Inherits Form

    Public ReadOnly Teclas As New List(Of String)

    Public Sub New()
        KeyPreview = True
        Controls.Add(New TextBox With {.Multiline = True, .Dock = DockStyle.Fill})
        AddHandler KeyDown, Sub(s, e) Anotar("+", e)
        AddHandler KeyUp, Sub(s, e) Anotar("-", e)
        Show()
        Activate()
        Esperar(Function() ContainsFocus, 2)
    End Sub

    Private Sub Anotar(ByVal signo As String, ByVal e As KeyEventArgs)
        SyncLock Teclas
            Teclas.Add(signo & e.KeyCode.ToString())
        End SyncLock
    End Sub

    Public Function Texto() As String
        Return Controls(0).Text
    End Function
End Class

''' <summary>
''' Answers from a timer the windows the menus open: a file dialog gets Archivo and Save/Open, a
''' message box its first button (text kept in Mensajes), the print dialog OK; a print preview is
''' closed (its document kept in Documentos).
''' </summary>
Friend Class Respuestas
    Implements IDisposable

    Public ReadOnly Mensajes As New List(Of String), Documentos As New List(Of Object)
    Public Archivo As String
    Private ReadOnly m_Reloj As New Timer With {.Interval = 200}

    Public Sub New(ByVal principal As Form)
        AddHandler m_Reloj.Tick, Sub() Responder(principal)
        m_Reloj.Start()
    End Sub

    Private Sub Responder(ByVal principal As Form)
        For Each f In Application.OpenForms.Cast(Of Form).Where(Function(x) x IsNot principal AndAlso x.Visible).ToList()
            Dim botones = Todos(f).OfType(Of Button).ToList()
            Dim texto = f.GetType().GetField("msgbox_text", BindingFlags.Instance Or BindingFlags.NonPublic)
            Dim abrir = botones.Find(Function(b) b.Text = "Save" OrElse b.Text = "Open")
            If texto IsNot Nothing Then
                Mensajes.Add(CStr(texto.GetValue(f)))
                botones(0).PerformClick()
            ElseIf TypeOf f Is PrintPreviewDialog Then
                Documentos.Add(CType(f, PrintPreviewDialog).Document)
                f.Close()
            ElseIf abrir IsNot Nothing Then
                Todos(f).OfType(Of ComboBox)().ElementAt(1).Text = Archivo
                abrir.PerformClick()
            Else
                botones.Find(Function(b) b.Text = "OK").PerformClick()
            End If
        Next
    End Sub

    Private Shared Function Todos(ByVal c As Control) As IEnumerable(Of Control)
        Return c.Controls.Cast(Of Control).SelectMany(Function(h) {h}.Concat(Todos(h)))
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        m_Reloj.Dispose()
    End Sub
End Class
