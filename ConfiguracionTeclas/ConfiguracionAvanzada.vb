' Holds an advanced key action made of two ConfiguracionTecla settings, one run on press and one
' on release, and tags itself Modo.Avanzado. Either part may be Nothing, and toString describes
' only the parts that are set.
Imports System


<global.System.Serializable()> Public Class ConfiguracionAvanzada
    Inherits Configuracion

    Private m_PressTecla As ConfiguracionTecla
    Private m_ReleaseTecla As ConfiguracionTecla

    ''' <summary>
    ''' Leaves both parts unset, and callers fill them later through PressTecla and ReleaseTecla.
    ''' </summary>
    Public Sub New()
        Try
            m_TipoAccion = Modo.Avanzado
            m_PressTecla = Nothing
            m_ReleaseTecla = Nothing
        Catch ex As Exception
            LogFile.CLogFile.addError(ex)
        End Try
    End Sub

    Public Sub New(ByVal _press As ConfiguracionTecla, ByVal _release As ConfiguracionTecla)
        Try
            m_TipoAccion = Modo.Avanzado
            m_PressTecla = _press
            m_ReleaseTecla = _release
        Catch ex As Exception
            LogFile.CLogFile.addError(ex)
        End Try
    End Sub

    Public Property PressTecla() As ConfiguracionTecla
        Get
            Return m_PressTecla
        End Get
        Set(ByVal Value As ConfiguracionTecla)
            m_PressTecla = Value
        End Set
    End Property
    Public Property ReleaseTecla() As ConfiguracionTecla
        Get
            Return m_ReleaseTecla
        End Get
        Set(ByVal Value As ConfiguracionTecla)
            m_ReleaseTecla = Value
        End Set
    End Property

    ''' <summary>
    ''' Builds the label from whichever parts exist and prints None for a part whose TipoIndividual
    ''' is Transcripcion. For example, with press Nothing and release set to a non-transcription
    ''' key, the result starts with ' - Release: ' and the separator is not trimmed. With press set
    ''' and release Nothing, the result is only 'Single Press: ' plus the key text.
    ''' </summary>
    Public Overrides Function toString() As String
        Dim Toret As String = ""
        If m_PressTecla IsNot Nothing Then
            If m_PressTecla.TipoIndividual = Modo.Transcripcion Then
                Toret &= "Single Press: " & "None"
            Else
                Toret &= "Single Press: " & m_PressTecla.toString()
            End If
        End If
        If m_ReleaseTecla IsNot Nothing Then
            If m_ReleaseTecla.TipoIndividual = Modo.Transcripcion Then
                Toret &= " - Release: " & "None"
            Else
                Toret &= " - Release: " & m_ReleaseTecla.toString()
            End If
        End If
        Return Toret
    End Function

End Class
