Imports System.IO

''' <summary>
''' Lector de ficheros .ini: secciones [Sección] y líneas clave=valor. Las líneas que empiezan por
''' ";" o "#" son comentarios. Secciones y claves no distinguen mayúsculas.
''' </summary>
Public Class IniParser

    Private m_valores As New Dictionary(Of String, String)(StringComparer.OrdinalIgnoreCase)

    ''' <summary>
    ''' Lee el fichero entero; si no existe lanza la excepción de la lectura.
    ''' </summary>
    Public Sub New(ByVal ruta As String)
        Dim seccion As String = ""
        For Each linea As String In File.ReadAllLines(ruta)
            linea = linea.Trim()
            If linea.Length = 0 OrElse linea.StartsWith(";") OrElse linea.StartsWith("#") Then Continue For
            If linea.StartsWith("[") AndAlso linea.EndsWith("]") Then
                seccion = linea.Substring(1, linea.Length - 2).Trim()
            ElseIf linea.Contains("=") Then
                Dim i As Integer = linea.IndexOf("="c)
                m_valores(seccion & vbNullChar & linea.Substring(0, i).Trim()) = linea.Substring(i + 1).Trim()
            End If
        Next
    End Sub

    ''' <summary>
    ''' Devuelve el valor de la clave en la sección, o Nothing si no está.
    ''' </summary>
    Public Function GetSetting(ByVal seccion As String, ByVal clave As String) As String
        Dim valor As String = Nothing
        m_valores.TryGetValue(seccion & vbNullChar & clave, valor)
        Return valor
    End Function

End Class
