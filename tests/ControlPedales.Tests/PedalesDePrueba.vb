Imports System.IO
Imports System.Threading

''' <summary>
''' Plugs devices of the HID stand-in (stubs/hid) in and out and feeds them input reports: the list
''' file named by OCTOPUS_HID_DEVICES, and "&lt;list&gt;.&lt;n&gt;" for the n-th device's reports.
''' OctopusDialogs.Tests uses this file too.
''' </summary>
Friend Class PedalesDePrueba
    Implements IDisposable

    Private ReadOnly m_Carpeta As String = Path.Combine(Path.GetTempPath(), Path.GetRandomFileName())
    Private ReadOnly m_Lista As String = Path.Combine(m_Carpeta, "devices")

    Public Sub New()
        Directory.CreateDirectory(m_Carpeta)
        File.WriteAllText(m_Lista, "")
        Environment.SetEnvironmentVariable("OCTOPUS_HID_DEVICES", m_Lista)
    End Sub

    Public ReadOnly Property Carpeta As String
        Get
            Return m_Carpeta
        End Get
    End Property

    ''' <summary>Windows device path of a HID interface; mi "04" adds "&amp;mi_04".</summary>
    Public Shared Function Ruta(ByVal vid As String, ByVal pid As String, Optional ByVal mi As String = "") As String
        Return "\\?\hid#vid_" & vid & "&pid_" & pid & If(mi = "", "", "&mi_" & mi) & "#7&2f1e&0&0000#{4d1e55b2-f16f-11cf-88cb-001111000030}"
    End Function

    ''' <summary>The devices plugged in from now on, all with the same report length.</summary>
    Public Sub Enchufar(ByVal longitud As Integer, ParamArray ByVal rutas() As String)
        File.WriteAllLines(m_Lista, rutas.Select(Function(r) r & " " & longitud))
    End Sub

    ''' <summary>Input reports (hex bytes) sent by the n-th device.</summary>
    Public Sub Enviar(ByVal n As Integer, ParamArray ByVal informes() As String)
        File.AppendAllLines(m_Lista & "." & n, informes)
    End Sub

    ''' <summary>Unplugs every device.</summary>
    Public Sub Desenchufar()
        File.WriteAllText(m_Lista, "")
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Desenchufar()
        Thread.Sleep(300)
        Directory.Delete(m_Carpeta, True)
    End Sub
End Class

''' <summary>
''' A device learned by Octopus's Options: USB\Generic Device (vid_1234&amp;pid_5678).ini in the
''' program's folder, two pedals read at bytes 1 and 2 with the values 4 and 8.
''' </summary>
Friend Class DispositivoAprendido
    Implements IDisposable

    Private ReadOnly m_Fichero As String = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "USB", "Generic Device (vid_1234&pid_5678).ini")

    Public Sub New()
        Directory.CreateDirectory(Path.GetDirectoryName(m_Fichero))
        File.WriteAllLines(m_Fichero, {"1234", "5678", "Generic Device (vid_1234&pid_5678)", "2", "1,2", "4,8", ""})
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        File.Delete(m_Fichero)
    End Sub
End Class
