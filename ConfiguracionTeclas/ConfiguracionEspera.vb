' Represents a wait step tagged Modo.Espera, whose length is the integer kept in m_Espera.
Imports System
Imports LogFile
Imports Localization

<global.System.Serializable()> Public Class ConfiguracionEspera
    Inherits Configuracion

    Private m_Espera As Integer
    Public Sub New()
        Try
            m_TipoAccion = Modo.Espera
            m_Espera = 0
        Catch ex As Exception
            LogFile.CLogFile.addError(ex)
        End Try
    End Sub
    Public Sub New(ByVal Espera As Integer)
        Try
            m_TipoAccion = Modo.Espera
            m_Espera = Espera
        Catch ex As Exception
            LogFile.CLogFile.addError(ex)
        End Try
    End Sub

    Public Property Espera() As Integer
        Get
            Return m_Espera
        End Get
        Set(ByVal Value As Integer)
            ' No range check is made, so zero or negative values are stored as given.
            m_Espera = Value
        End Set
    End Property
End Class
