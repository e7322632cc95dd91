' Holds one recording's name, path, author, size and date, and lets a list of recordings be sorted
' by author. The constructors either take every value or set only the path and fill the rest with
' defaults. Sorting goes through CompareTo, which compares the authors' Nombre values.
Imports System.Windows.Forms
Imports LogFile

Public Class CGrabacion
    Implements IComparable(Of CGrabacion)

    Private m_nombre As String
    Private m_ruta As String
    Private m_usuario As DLLDragon.CAutor
    Private m_tamaño As Long
    Private m_fecha As DateTime

    Public Property Nombre() As String
        Get
            Return m_nombre
        End Get
        Set(ByVal Value As String)
            m_nombre = Value
        End Set
    End Property

    Public Property Ruta() As String
        Get
            Return m_ruta
        End Get
        Set(ByVal Value As String)
            m_ruta = Value
        End Set
    End Property

    Public Property Tamaño() As Long
        Get
            Return m_tamaño
        End Get
        Set(ByVal Value As Long)
            m_tamaño = Value
        End Set
    End Property

    Public Property Fecha() As DateTime
        Get
            Return m_fecha
        End Get
        Set(ByVal Value As DateTime)
            m_fecha = Value
        End Set
    End Property

    Public Property Usuario() As DLLDragon.CAutor
        Get
            Return m_usuario
        End Get
        Set(ByVal Value As DLLDragon.CAutor)
            m_usuario = Value
        End Set
    End Property

    ''' <summary>
    ''' Leaves every field at its type default: Nothing for the references, 0 for the size and
    ''' DateTime.MinValue for the date.
    ''' </summary>
    Public Sub New()
        Try

        Catch ex As Exception
            CLogFile.addError(ex.ToString)
        End Try

    End Sub

    Public Sub New(ruta As String)
        Try

            m_nombre = String.Empty
            m_ruta = ruta
            ' With Usuario left as Nothing, this object cannot take part in CompareTo until an
            ' author is assigned.
            m_usuario = Nothing
            m_tamaño = 0
            ' A new DateTime equals DateTime.MinValue, the first day of year 1.
            m_fecha = New DateTime

        Catch ex As Exception
            CLogFile.addError(ex.ToString)
        End Try

    End Sub

    Public Sub New(ByVal nombre As String, ByVal ruta As String, ByVal usuario As DLLDragon.CAutor, ByVal tamaño As Long, ByVal fecha As DateTime)
        Try
            m_nombre = nombre
            m_ruta = ruta
            m_usuario = usuario
            m_tamaño = tamaño
            m_fecha = fecha

        Catch ex As Exception
            CLogFile.addError(ex.ToString)
        End Try

    End Sub


    Public Function getFechaString() As String
        ' The format follows the current culture's short date pattern. A default date therefore
        ' prints as that culture's rendering of 1 January 0001.
        Return Fecha.ToShortDateString
    End Function


    Public Function CompareTo(ByVal other As CGrabacion) As Integer Implements IComparable(Of CGrabacion).CompareTo
        ' Both this recording and other must have a Usuario set, because the comparison reads
        ' Nombre from each. List.Sort uses this result to order recordings by author.
        Return Usuario.Nombre.CompareTo(other.Usuario.Nombre)
    End Function
End Class
