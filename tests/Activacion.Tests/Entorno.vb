Imports System.IO
Imports System.Net
Imports Microsoft.Win32
Imports Xunit

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' What the activation tests share: the licence-server stand-in (as the proxy), a fresh registry
''' store, the reseller file r.dat and the programs started from build/.
''' </summary>
Friend Module Entorno
    Friend Const CODIGO_VAR As String = "TST"
    Private m_Servidor As LicenseServer.CServidorLicencias

    ''' <summary>The stand-in, started once; in-process requests and started programs use it as their proxy.</summary>
    Friend Function Servidor() As LicenseServer.CServidorLicencias
        If m_Servidor Is Nothing Then
            If String.IsNullOrEmpty(Environment.GetEnvironmentVariable("MONO_REGISTRY_PATH")) Then
                Environment.SetEnvironmentVariable("MONO_REGISTRY_PATH", Path.Combine(Path.GetTempPath(), "registry-" & Guid.NewGuid().ToString("N")))
            End If
            m_Servidor = New LicenseServer.CServidorLicencias(0)
            m_Servidor.Iniciar()
            WebRequest.DefaultWebProxy = New WebProxy(Proxy())
        End If
        Return m_Servidor
    End Function

    Friend Function Proxy() As String
        Return "http://127.0.0.1:" & Servidor().Puerto
    End Function

    ''' <summary>The licence-server requests seen so far whose address contains the text.</summary>
    Friend Function Pedidas(ByVal texto As String) As String()
        Return Array.FindAll(Servidor().Peticiones(), Function(p) p.Contains(texto))
    End Function

    Friend ReadOnly Property RutaClave() As String
        Get
            Return "Software\" & If(Environment.Is64BitOperatingSystem, "Wow6432Node\", "") & "SyreRa\Octopus"
        End Get
    End Property

    ''' <summary>Empties the program's licence key and writes the given values into it.</summary>
    Friend Sub Registro(ByVal ParamArray valores() As String)
        Servidor()
        Registry.LocalMachine.DeleteSubKeyTree(RutaClave, False)
        If valores.Length = 0 Then Return
        Using clave As RegistryKey = Registry.LocalMachine.CreateSubKey(RutaClave)
            For i As Integer = 0 To valores.Length - 1 Step 2
                clave.SetValue(valores(i), valores(i + 1))
            Next
        End Using
    End Sub

    Friend Function LeerRegistro(ByVal nombre As String) As Object
        Using clave As RegistryKey = Registry.LocalMachine.OpenSubKey(RutaClave)
            If clave Is Nothing Then Return Nothing
            Return clave.GetValue(nombre)
        End Using
    End Function

    ''' <summary>Runs a test with r.dat naming the reseller CODIGO_VAR; puts back what was there.</summary>
    Friend Sub ConFicheroVar(ByVal prueba As Action)
        Dim carpeta As String = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData), "SyreRa", "Octopus USB Controller")
        Dim ruta As String = Path.Combine(carpeta, "r.dat")
        Dim antes As String = If(File.Exists(ruta), File.ReadAllText(ruta), Nothing)
        Directory.CreateDirectory(carpeta)
        File.WriteAllText(ruta, "http://reseller.example/" & vbLf & CODIGO_VAR & vbLf)
        Try
            prueba()
        Finally
            If antes Is Nothing Then File.Delete(ruta) Else File.WriteAllText(ruta, antes)
        End Try
    End Sub

    ''' <summary>Starts a program of build/ under mono, its requests going through the stand-in.</summary>
    Friend Function Iniciar(ByVal programa As String, ByVal argumentos As String) As Process
        Dim info As New ProcessStartInfo("mono", """" & Path.Combine(AppDomain.CurrentDomain.BaseDirectory, programa) & """ " & argumentos)
        info.UseShellExecute = False
        info.RedirectStandardInput = True
        info.RedirectStandardOutput = True
        info.EnvironmentVariables("http_proxy") = Proxy()
        info.EnvironmentVariables("MONO_REGISTRY_PATH") = Environment.GetEnvironmentVariable("MONO_REGISTRY_PATH")
        Return Process.Start(info)
    End Function

    ''' <summary>Waits for a program to end (killing it after the time), and gives its exit code.</summary>
    Friend Function Terminar(ByVal proceso As Process, Optional ByVal segundos As Integer = 15) As Integer
        If Not proceso.WaitForExit(segundos * 1000) Then
            proceso.Kill()
            proceso.WaitForExit()
            Throw New TimeoutException("the program did not end")
        End If
        Return proceso.ExitCode
    End Function
End Module
