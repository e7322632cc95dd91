Imports System.IO

''' <summary>
''' Utilidades comunes: conexión, fichero del distribuidor, sistema operativo e inicio con la
''' sesión del usuario.
''' </summary>
Public Class CUtilidades
    Private Const FICHERO_VAR As String = "r.dat"

    ''' <summary>Si hay una red por la que llegar a internet.</summary>
    Public Shared Function HayConexion() As Boolean
        Try
            Return Net.NetworkInformation.NetworkInterface.GetIsNetworkAvailable()
        Catch ex As Exception
            LogFile.CLogFile.addError(ex)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Lee el fichero del distribuidor (r.dat, un valor por línea): (0) su dirección web, (1) su
    ''' código de tres letras. Sin fichero, los valores quedan vacíos.
    ''' </summary>
    Public Shared Function infoVARFichero() As String()
        Dim info() As String = {"", ""}
        Dim ruta As String = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData), My.Application.Info.CompanyName, "Octopus USB Controller", FICHERO_VAR)
        Try
            If File.Exists(ruta) Then
                Dim lineas() As String = File.ReadAllLines(ruta)
                For i As Integer = 0 To Math.Min(lineas.Length, info.Length) - 1
                    info(i) = lineas(i).Trim()
                Next
            End If
        Catch ex As Exception
            LogFile.CLogFile.addError(ex)
        End Try
        Return info
    End Function

    Public Shared Function sistemaOperativo64Bits() As Boolean
        Return Environment.Is64BitOperatingSystem
    End Function

    ''' <summary>
    ''' Carpeta de inicio del usuario; donde el sistema no la tiene (Linux), su carpeta autostart.
    ''' </summary>
    Private Shared Function carpetaInicio() As String
        Dim carpeta As String = Environment.GetFolderPath(Environment.SpecialFolder.Startup)
        If carpeta = "" Then carpeta = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData), "autostart")
        Return carpeta
    End Function

    Private Shared Function entradaInicio(ByVal nombre As String) As String
        If Environment.OSVersion.Platform = PlatformID.Win32NT Then
            Return Path.Combine(carpetaInicio(), nombre & ".cmd")
        End If
        Return Path.Combine(carpetaInicio(), nombre & ".desktop")
    End Function

    ''' <summary>Hace que el programa se inicie con la sesión del usuario.</summary>
    Public Shared Sub annadirIniciarConWindowsShortcut(ByVal nombre As String, ByVal rutaEjecutable As String)
        Dim carpetaPrograma As String = Path.GetDirectoryName(rutaEjecutable)
        Dim contenido As String
        If Environment.OSVersion.Platform = PlatformID.Win32NT Then
            contenido = "@cd /d """ & carpetaPrograma & """" & vbCrLf & "@start """" """ & rutaEjecutable & """" & vbCrLf
        Else
            contenido = "[Desktop Entry]" & vbLf & "Type=Application" & vbLf & "Name=" & nombre & vbLf & _
                        "Exec=mono """ & rutaEjecutable & """" & vbLf & "Path=" & carpetaPrograma & vbLf
        End If
        Directory.CreateDirectory(carpetaInicio())
        File.WriteAllText(entradaInicio(nombre), contenido)
    End Sub

    ''' <summary>Deja de iniciar el programa con la sesión del usuario.</summary>
    Public Shared Sub eliminarIniciarConWindowsShortcut(ByVal nombre As String)
        If File.Exists(entradaInicio(nombre)) Then File.Delete(entradaInicio(nombre))
    End Sub
End Class
