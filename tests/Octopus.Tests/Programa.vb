Imports System.IO
Imports System.Text.RegularExpressions
Imports System.Threading
Imports Xunit

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Octopus.exe run as a program (build/Octopus, the launcher) on a machine of its own: a fresh home
''' folder and registry store, requests through the licence-server stand-in; its windows driven
''' with xdotool and xwininfo.
''' </summary>
Friend NotInheritable Class Programa
    Implements IDisposable

    Private Shared m_Servidor As LicenseServer.CServidorLicencias
    Public ReadOnly Casa As String = Path.Combine(Path.GetTempPath(), "octopus-" & Guid.NewGuid().ToString("N"))
    Private ReadOnly m_Procesos As New List(Of Process)

    Public Shared Function Servidor() As LicenseServer.CServidorLicencias
        If m_Servidor Is Nothing Then
            m_Servidor = New LicenseServer.CServidorLicencias(0)
            m_Servidor.Iniciar()
        End If
        Return m_Servidor
    End Function

    Public Sub New()
        Directory.CreateDirectory(Casa)
    End Sub

    Public ReadOnly Property CarpetaLog As String
        Get
            Return Path.Combine(Casa, ".config", "SyreRa", "LogsOctopusUC")
        End Get
    End Property

    Public Function Iniciar(ByVal argumentos As String, Optional ByVal ruta As String = Nothing) As Process
        Dim info As New ProcessStartInfo(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Octopus"), argumentos)
        info.UseShellExecute = False
        info.WorkingDirectory = AppDomain.CurrentDomain.BaseDirectory
        info.EnvironmentVariables("HOME") = Casa
        info.EnvironmentVariables("XDG_CONFIG_HOME") = Path.Combine(Casa, ".config")
        info.EnvironmentVariables("XDG_DATA_HOME") = Path.Combine(Casa, ".local", "share")
        info.EnvironmentVariables("MONO_REGISTRY_PATH") = Path.Combine(Casa, "registry")
        info.EnvironmentVariables("http_proxy") = "http://127.0.0.1:" & Servidor().Puerto
        If ruta IsNot Nothing Then info.EnvironmentVariables("PATH") = ruta & ":" & Environment.GetEnvironmentVariable("PATH")
        Dim p As Process = Process.Start(info)
        m_Procesos.Add(p)
        Return p
    End Function

    ''' <summary>Whether the program ends within the time.</summary>
    Public Shared Function Termina(ByVal p As Process, Optional ByVal segundos As Integer = 20) As Boolean
        Return p.WaitForExit(segundos * 1000)
    End Function

    ''' <summary>The ids of the windows of that exact name (a button's name is its text).</summary>
    Public Shared Function Ventanas(ByVal nombre As String) As List(Of String)
        Dim ids As String = X("xdotool", "search --name ""^" & Regex.Escape(nombre) & "$""")
        Return ids.Split({ControlChars.Lf}, StringSplitOptions.RemoveEmptyEntries).Select(Function(s) s.Trim()).ToList()
    End Function

    ''' <summary>Waits for a window of that name that is not among those given; "" if none comes.</summary>
    Public Shared Function Esperar(ByVal nombre As String, Optional ByVal aparte As List(Of String) = Nothing, Optional ByVal segundos As Integer = 30) As String
        Dim limite As Date = Now.AddSeconds(segundos)
        Do
            Dim nueva As String = Ventanas(nombre).FirstOrDefault(Function(v) aparte Is Nothing OrElse Not aparte.Contains(v))
            If nueva IsNot Nothing Then
                Thread.Sleep(700)
                Return nueva
            End If
            Thread.Sleep(250)
        Loop While Now < limite
        Return ""
    End Function

    ''' <summary>Clicks the middle of a window.</summary>
    Public Shared Sub Clic(ByVal id As String)
        Dim info As String = X("xwininfo", "-id " & id)
        Dim n As Func(Of String, Integer) = Function(campo) CInt(Regex.Match(info, campo & ":\s+(-?\d+)").Groups(1).Value)
        X("xdotool", "mousemove " & (n("Absolute upper-left X") + n("Width") \ 2) & " " & (n("Absolute upper-left Y") + n("Height") \ 2) & " click 1")
        Thread.Sleep(500)
    End Sub

    ''' <summary>Waits for a button of that text (not among those given) and clicks it.</summary>
    Public Shared Sub Pulsar(ByVal boton As String, Optional ByVal aparte As List(Of String) = Nothing)
        Dim id As String = Esperar(boton, aparte)
        Assert.True(id <> "", "no '" & boton & "' button")
        Clic(id)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        For Each p As Process In m_Procesos
            Try
                If Not p.HasExited Then p.Kill()
                p.WaitForExit(5000)
            Catch
            End Try
        Next
        For Each p As Process In Process.GetProcesses()
            Try
                If m_Procesos.Any(Function(q) q.Id = PadreDe(p.Id)) Then p.Kill()
            Catch
            End Try
        Next
        Try
            Directory.Delete(Casa, True)
        Catch
        End Try
    End Sub

    ''' <summary>The parent process id (from /proc).</summary>
    Public Shared Function PadreDe(ByVal pid As Integer) As Integer
        Dim estado As String = File.ReadAllText("/proc/" & pid & "/stat")
        Return CInt(estado.Substring(estado.LastIndexOf(")"c) + 2).Split(" "c)(1))
    End Function

    ''' <summary>The arguments of the program that process runs under mono (from /proc).</summary>
    Public Shared Function Argumentos(ByVal pid As Integer) As String()
        Return File.ReadAllText("/proc/" & pid & "/cmdline").Split({ChrW(0)}, StringSplitOptions.RemoveEmptyEntries)
    End Function
End Class
