''' <summary>
''' Declares an empty class with no base type or members of its own.
''' </summary>
Public Class CDispositivoHID3Pedales

End Class
