' Wraps one ModoManual value as a manual transcription action, with PlayerPlayPause as the
' default, and shows it through ResourceEnumConverter. Like ConfiguracionDragonHotKey, it never
' sets m_TipoAccion, so TipoAccion reports Modo.Teclado unless a caller changes it.
Imports System
Imports LogFile
Imports Localization

<global.System.Serializable()> Public Class ConfiguracionManual
    Inherits Configuracion

    Private m_TranscripcionManual As ModoManual

    Public Property TranscripcionManual() As ModoManual
        Get
            Return m_TranscripcionManual
        End Get
        Set(ByVal Value As ModoManual)
            m_TranscripcionManual = Value
        End Set
    End Property

    Public Sub New()
        Try
            m_TranscripcionManual = ModoManual.PlayerPlayPause
        Catch ex As Exception
            LogFile.CLogFile.addError(ex)
        End Try
    End Sub

    ''' <summary>
    ''' The value is stored unchecked, so any ModoManual is accepted, including numbers outside its
    ''' named members.
    ''' </summary>
    Public Sub New(ByVal MyTranscipcionManual As ModoManual)
        Try
            m_TranscripcionManual = MyTranscipcionManual
        Catch ex As Exception
            LogFile.CLogFile.addError(ex)
        End Try
    End Sub
    Public Overrides Function toString() As String
        Return ResourceEnumConverter.ConvertToString(m_TranscripcionManual)
    End Function
End Class
