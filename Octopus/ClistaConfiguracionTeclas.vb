' Pairs an identifier with a list of key configurations. Both are plain read-write properties; the
' list is stored and returned by reference and stays Nothing until assigned.
Imports ConfiguracionTeclas

Public Class CListaConfiguracionTeclas

    Private m_Id As String
    Private m_lista As List(Of ConfiguracionTecla)

    Public Property Id As String
        Get
            Return m_Id
        End Get
        Set(value As String)
            m_Id = value
        End Set

    End Property

    Public Property Lista As List(Of ConfiguracionTecla)
        Get
            Return m_lista
        End Get
        Set(value As List(Of ConfiguracionTecla))
            m_lista = value
        End Set
    End Property

End Class
