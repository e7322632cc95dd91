Imports System.IO
Imports System.Reflection
Imports System.Threading
Imports Xunit

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' The main window, created directly as its start-up does behind the licence check, and closed
''' for good at the end (not to the tray).
''' </summary>
Friend NotInheritable Class Entorno
    Implements IDisposable

    Public ReadOnly Principal As Octopus.Octopus
    Private ReadOnly m_InicioLog As Long

    Public Sub New()
        SynchronizationContext.SetSynchronizationContext(New WindowsFormsSynchronizationContext)
        RecursosFijos.Poner()
        Ajustes().Reset()
        m_InicioLog = If(File.Exists(LogFile.CLogFile.fileName), New FileInfo(LogFile.CLogFile.fileName).Length, 0)
        Principal = New Octopus.Octopus
        Principal.Show()
        Application.DoEvents()
    End Sub

    ''' <summary>A private or Friend member (control, timer, field) of the main window.</summary>
    Public Function Miembro(ByVal nombre As String) As Object
        Return Interior.Miembro(Principal, nombre)
    End Function

    Public Function Texto(ByVal etiqueta As String) As String
        Return CType(Miembro(etiqueta), ToolStripItem).Text
    End Function

    Public Sub Pulsar(ByVal menu As String)
        CType(Miembro(menu), ToolStripItem).PerformClick()
    End Sub

    ''' <summary>
    ''' Clicks the menu item and answers the dialog it opens with that text and its OK button (a
    ''' dialog still open after 10 seconds is closed).
    ''' </summary>
    Public Sub Menu(ByVal nombre As String, ByVal respuesta As String)
        Dim antes As List(Of Form) = Application.OpenForms.Cast(Of Form).ToList()
        Dim limite As Date = Now.AddSeconds(10)
        Dim reloj As New System.Windows.Forms.Timer With {.Interval = 100}
        AddHandler reloj.Tick,
            Sub()
                For Each f As Form In Application.OpenForms.Cast(Of Form).Where(Function(v) v.Visible AndAlso Not antes.Contains(v)).ToList()
                    If Now > limite Then
                        f.Close()
                    Else
                        Todos(f).OfType(Of TextBox).First().Text = respuesta
                        Todos(f).OfType(Of Button).First(Function(b) b.Text.Replace("&", "") = "OK").PerformClick()
                    End If
                Next
            End Sub
        reloj.Start()
        Try
            Pulsar(nombre)
        Finally
            reloj.Dispose()
        End Try
    End Sub

    Private Shared Function Todos(ByVal c As Control) As IEnumerable(Of Control)
        Return c.Controls.Cast(Of Control).SelectMany(Function(h) {h}.Concat(Todos(h)))
    End Function

    ''' <summary>The WM_NCACTIVATE message Windows sends the window when it gains or loses activation.</summary>
    Public Sub Activacion(ByVal activa As Boolean)
        Dim mensaje As Message = Message.Create(Principal.Handle, Octopus.Octopus.WM_NCACTIVATE, New IntPtr(If(activa, 1, 0)), IntPtr.Zero)
        GetType(Octopus.Octopus).GetMethod("WndProc", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(Principal, {mensaje})
    End Sub

    ''' <summary>The actions of the stand-in's pedal (see Pedal), once the window has found it.</summary>
    Public Function AccionesDelPedal() As List(Of ConfiguracionTeclas.ConfiguracionTecla)
        Dim acciones As Func(Of Object) = Function() CType(Miembro("m_Configuraciones"), Hashtable)("vid_0911&pid_1844")
        Assert.True(Esperar(Function() acciones() IsNot Nothing AndAlso CType(Miembro("m_DispositivosConectados"), ControlPedales.CDispositivosConectados).ListaDispositivos.Count = 2, 5))
        Return CType(acciones(), List(Of ConfiguracionTeclas.ConfiguracionTecla))
    End Function

    Public Function Temporizador(ByVal nombre As String) As System.Windows.Forms.Timer
        Return CType(Miembro(nombre), System.Windows.Forms.Timer)
    End Function

    ''' <summary>
    ''' What the program has logged since this window was created. The program opens its log
    ''' unshared for a moment before each entry; a read that meets that moment is tried again.
    ''' </summary>
    Public Function Log() As String
        Do
            Try
                Using f As New FileStream(LogFile.CLogFile.fileName, FileMode.Open, FileAccess.Read, FileShare.ReadWrite)
                    If f.Length >= m_InicioLog Then f.Seek(m_InicioLog, SeekOrigin.Begin)
                    Return New StreamReader(f).ReadToEnd()
                End Using
            Catch ex As IOException When File.Exists(LogFile.CLogFile.fileName)
                Thread.Sleep(20)
            End Try
        Loop
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        CType(Miembro("NotifyIcon"), NotifyIcon).Visible = False
        ' The hidden window that gets the device changes stops getting them: a later test's devices
        ' reach only its own main window, as with one program per process.
        ControlPedales.CRegisterUSBDevice.UnregisterDeviceNotification(CType(Miembro("m_RegisterUSBDevice"), Form).Handle)
        ' The engine-start watchdog, suspended once Dragon started: Mono can't unload the test domain
        ' while a thread is suspended, so it is aborted (the abort lands when its sleep ends).
        Dim vigilante As Thread = CType(Miembro("hiloMensajeError"), Thread)
        If vigilante.IsAlive Then
            Try
                vigilante.Abort()
            Catch ex As ThreadStateException
            End Try
            Try
                vigilante.Resume()
            Catch ex As ThreadStateException
            End Try
        End If
        Principal.Close()
        ' Closing unregisters from the engine only while natspeak runs; once it has ended, the engine
        ' stand-in still holds this window until its watcher sees that, and would tell a later test's
        ' window that its engine closed. The window leaves it now, as with one program per process.
        Dim dragon As DLLDragon.DragonInterface = CType(Miembro("dragon"), DLLDragon.DragonInterface)
        If dragon IsNot Nothing Then dragon.Engine.UnRegister()
        Principal.Dispose()
        Application.DoEvents()
    End Sub
End Class

''' <summary>
''' A three-pedal device of the HID stand-in (stubs/hid): the list file named by OCTOPUS_HID_DEVICES
''' and its input reports in "&lt;list&gt;.1".
''' </summary>
Friend NotInheritable Class Pedal
    Implements IDisposable

    Private ReadOnly m_Carpeta As String = Path.Combine(Path.GetTempPath(), Path.GetRandomFileName())
    Private ReadOnly m_Lista As String = Path.Combine(m_Carpeta, "devices")

    Public Sub New()
        Directory.CreateDirectory(m_Carpeta)
        File.WriteAllText(m_Lista, "\\?\hid#vid_0911&pid_1844#7&2f1e&0&0000#{4d1e55b2-f16f-11cf-88cb-001111000030} 2" & vbLf)
        Environment.SetEnvironmentVariable("OCTOPUS_HID_DEVICES", m_Lista)
    End Sub

    ''' <summary>Presses and releases the pedal of that bit (1, 2 or 4).</summary>
    Public Sub Pisar(ByVal bit As Integer)
        Enviar("00 0" & bit, "00 00")
    End Sub

    Public Sub Enviar(ParamArray ByVal informes() As String)
        File.AppendAllLines(m_Lista & ".1", informes)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        File.WriteAllText(m_Lista, "")
        Thread.Sleep(300)
        Environment.SetEnvironmentVariable("OCTOPUS_HID_DEVICES", Nothing)
        Directory.Delete(m_Carpeta, True)
    End Sub
End Class

''' <summary>A window in front that records the keys it gets.</summary>
Friend NotInheritable Class Destino
    Inherits Form

    Public ReadOnly Teclas As New List(Of Keys)

    Public Sub New()
        KeyPreview = True
        Controls.Add(New TextBox)
        Show()
        Activate()
        Esperar(Function() ContainsFocus, 2)
    End Sub

    Protected Overrides Sub OnKeyDown(ByVal e As KeyEventArgs)
        Teclas.Add(e.KeyCode)
        MyBase.OnKeyDown(e)
    End Sub
End Class
