''' <summary>
''' Dispositivo Grundig538
''' </summary>
Public Class CDispositivoGrundig538
    Inherits CDispositivoHID


    Private m_SeñalAntigua As Integer = 0

    Public Overrides Property SeñalAntigua() As Integer
        Get
            Return m_SeñalAntigua
        End Get
        Set(ByVal value As Integer)
            m_SeñalAntigua = value
        End Set
    End Property

    ''' <summary>
    ''' Crear el dispositivo Grundig538
    ''' </summary>
    Public Sub New()
        MyBase.New("15D8", "0018")
        m_Nombre = "Grundig Digta 538 USB"
        m_tipoUSB = TipoUSB.Pedal
    End Sub


    ''' <summary>
    ''' Convertir la señal recibida en información para el programador
    ''' </summary>
    Public Overrides Function ConvertirSeñal(ByVal bufferRecibido() As Byte) As Integer
        Try
            Return bufferRecibido(1)
        Catch ex As Exception
            LogFile.CLogFile.addError(ex)
        End Try
    End Function
End Class
