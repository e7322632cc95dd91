''' <summary>
''' Declares an empty class with no base type or members.
''' </summary>
Public Class CDispositivoHID4Pedales
End Class
