' Represents a script tagged Modo.Script as an ordered list of ConfiguracionTecla steps. The list
' passed to the constructor is kept as that same object, not copied.
Imports System
Imports System.Collections.Generic
Imports LogFile
Imports Localization

<global.System.Serializable()> Public Class ConfiguracionScript
    Inherits Configuracion

    Private m_ListaConfiguraciones As List(Of ConfiguracionTecla)

    Public Sub New()
        Try
            m_TipoAccion = Modo.Script
            m_ListaConfiguraciones = New List(Of ConfiguracionTecla)
        Catch ex As Exception
            LogFile.CLogFile.addError(ex)
        End Try
    End Sub

    Public Sub New(ByVal _Lista As List(Of ConfiguracionTecla))
        Try
            m_TipoAccion = Modo.Script
            m_ListaConfiguraciones = _Lista
        Catch ex As Exception
            LogFile.CLogFile.addError(ex)
        End Try
    End Sub


    Public Property ListaConfiguraciones() As List(Of ConfiguracionTecla)
        Get
            Return m_ListaConfiguraciones
        End Get
        Set(ByVal Value As List(Of ConfiguracionTecla))
            m_ListaConfiguraciones = Value
        End Set
    End Property

    ''' <summary>
    ''' Appends each step's text followed by '; ', so two steps A and B give 'A; B; ' and an empty
    ''' list gives an empty string. If ListaConfiguraciones is Nothing, the For Each throws.
    ''' </summary>
    Public Overrides Function toString() As String
        Dim Toret As String = String.Empty
        Dim x As ConfiguracionTecla
        For Each x In ListaConfiguraciones
            Toret &= x.toString & "; "
        Next
        Return Toret
    End Function
End Class
