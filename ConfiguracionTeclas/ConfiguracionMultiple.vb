' Groups three ordered lists of Configuracion actions, one each for the pressed, held and released
' phases (Pulsada, Mantenida, Soltada). The constructor starts all three as empty lists. The
' properties hand out those same list objects, so callers add actions to them in place.
' m_TipoAccion is left at the base default.
Imports System
Imports System.Collections.Generic
Imports LogFile
Imports Localization

<global.System.Serializable()> Public Class ConfiguracionMultiple
    Inherits Configuracion

    Private m_Pulsada As List(Of Configuracion)

    Private m_Mantenida As List(Of Configuracion)

    Private m_Soltada As List(Of Configuracion)

    Public Property Pulsada() As List(Of Configuracion)
        Get
            Return m_Pulsada
        End Get
        Set(ByVal Value As List(Of Configuracion))
            m_Pulsada = Value
        End Set
    End Property

    Public Property Mantenida() As List(Of Configuracion)
        Get
            Return m_Mantenida
        End Get
        Set(ByVal Value As List(Of Configuracion))
            m_Mantenida = Value
        End Set
    End Property

    Public Property Soltada() As List(Of Configuracion)
        Get
            Return m_Soltada
        End Get
        Set(ByVal Value As List(Of Configuracion))
            m_Soltada = Value
        End Set
    End Property

    Public Sub New()
        Try
            m_Pulsada = New List(Of Configuracion)
            m_Mantenida = New List(Of Configuracion)
            m_Soltada = New List(Of Configuracion)
        Catch ex As Exception
            LogFile.CLogFile.addError(ex)
        End Try
    End Sub
    ''' <summary>
    ''' Configuracion does not override ToString, so this returns Object.ToString, which is the
    ''' type's full name.
    ''' </summary>
    Public Overrides Function toString() As String
        Return MyBase.toString()
    End Function
End Class
