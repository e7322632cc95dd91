' Stand-in for Windows Explorer (explorer.exe), which Octopus.exe /log asks to show the log file
' ("explorer.exe /select, <file>"). Here the desktop is asked to open the file's folder with
' xdg-open; without xdg-open the folder is written to the console.
' Usage: mono explorer.exe [/select,] <path>
Imports System.IO

Module Main

    Public Function Main(ByVal args() As String) As Integer
        Dim texto As String = String.Join(" ", args).Trim()
        Dim seleccionar As Boolean = texto.StartsWith("/select,", StringComparison.OrdinalIgnoreCase)
        If seleccionar Then texto = texto.Substring(8).Trim()
        If texto = "" Then Return 1
        Dim carpeta As String = If(seleccionar OrElse File.Exists(texto), Path.GetDirectoryName(Path.GetFullPath(texto)), texto)
        Try
            Dim inicio As New ProcessStartInfo("xdg-open", """" & carpeta & """") With {.UseShellExecute = False}
            Process.Start(inicio).WaitForExit()
        Catch ex As System.ComponentModel.Win32Exception
            Console.WriteLine(carpeta)
        End Try
        Return 0
    End Function

End Module
