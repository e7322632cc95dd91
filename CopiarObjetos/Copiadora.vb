Imports System.IO
Imports System.Runtime.Serialization.Formatters.Binary

''' <summary>
''' Copia profunda de un grafo de objetos serializables: el objeto se serializa en memoria y se
''' vuelve a leer, de modo que la copia no comparte ninguna referencia con el original.
''' </summary>
Public Class Copiadora(Of T)

    Public Shared Function Copiar(ByVal objeto As T) As T
        If objeto Is Nothing Then Return Nothing
        Using flujo As New MemoryStream()
            Dim formateador As New BinaryFormatter()
            formateador.Serialize(flujo, objeto)
            flujo.Position = 0
            Return CType(formateador.Deserialize(flujo), T)
        End Using
    End Function

End Class
