Imports System.IO
Imports System.Threading
Imports DLLDragon

''' <summary>
''' A process named natspeak, the sign that Dragon is running: a copy of /bin/sleep, killed at the
''' end. OctopusDragon.Tests, OctopusPedales.Tests and OctopusEditor.Tests use this file too.
''' </summary>
Friend NotInheritable Class NatspeakFalso
    Implements IDisposable

    Private ReadOnly m_Carpeta As String = Path.Combine(Path.GetTempPath(), Path.GetRandomFileName())

    Public Sub New()
        Directory.CreateDirectory(m_Carpeta)
        Dim ejecutable As String = Path.Combine(m_Carpeta, DragonInterface.NATSPEAK_PROCESS)
        File.Copy("/bin/sleep", ejecutable)
        Process.Start(New ProcessStartInfo(ejecutable, "120") With {.UseShellExecute = False}).Dispose()
        SpinWait.SpinUntil(Function() DragonInterface.HayProcesoDragon(), 5000)
    End Sub

    ''' <summary>Dragon opened with that user.</summary>
    Public Shared Sub AbrirUsuario(ByVal usuario As String)
        Dim motor As New DNSTools.DgnEngineControlClass With {.Speaker = usuario}
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        For Each p As Process In Process.GetProcessesByName(DragonInterface.NATSPEAK_PROCESS)
            Try
                p.Kill()
                p.WaitForExit(2000)
            Catch
            End Try
        Next
        If Directory.Exists(m_Carpeta) Then Directory.Delete(m_Carpeta, True)
    End Sub
End Class
