Imports System.IO

''' <summary>
''' Devices of the HID stand-in (stubs/hid): the list file named by OCTOPUS_HID_DEVICES, and
''' "&lt;list&gt;.&lt;n&gt;" for the input reports of the n-th device.
''' </summary>
Friend Class Pedales
    Implements IDisposable

    Private ReadOnly m_Carpeta As String = Path.Combine(Path.GetTempPath(), Path.GetRandomFileName())
    Private ReadOnly m_Lista As String = Path.Combine(m_Carpeta, "devices")

    Public Sub New()
        Directory.CreateDirectory(m_Carpeta)
        File.WriteAllText(m_Lista, "")
        Environment.SetEnvironmentVariable("OCTOPUS_HID_DEVICES", m_Lista)
    End Sub

    ''' <summary>Plugs in one device (its Windows device path) whose reports have that length.</summary>
    Public Sub Enchufar(ByVal vid As String, ByVal pid As String, ByVal longitud As Integer)
        File.WriteAllText(m_Lista, "\\?\hid#vid_" & vid & "&pid_" & pid & "#7&2f1e&0&0000#{4d1e55b2-f16f-11cf-88cb-001111000030} " & longitud & vbLf)
    End Sub

    Public Sub Desenchufar()
        File.WriteAllText(m_Lista, "")
    End Sub

    ''' <summary>Input reports (hex bytes, report ID first) sent by the device.</summary>
    Public Sub Enviar(ParamArray ByVal informes() As String)
        File.AppendAllLines(m_Lista & ".1", informes)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Desenchufar()
        Threading.Thread.Sleep(300)
        Directory.Delete(m_Carpeta, True)
    End Sub
End Class
