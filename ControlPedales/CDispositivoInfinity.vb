' Three-pedal device on vendor ID 05F3 and product 00FF whose signal is the second byte of each
' input report, checked against the default three keys.
Imports LogFile

Public Class CDispositivoInfinity
    Inherits CDispositivoHID
    Private m_SeñalAntigua As Integer = 0
    Public Sub New()
        MyBase.New("05F3", "00FF") ' Vid PID
        m_Nombre = "Infinity IN-USB-2"
        m_tipoUSB = TipoUSB.Infinity

        Dim tabla(2) As String
        tabla(0) = "Left Pedal"
        tabla(1) = "Central Pedal"
        tabla(2) = "Right Pedal"
        NombreTeclas = tabla
    End Sub

    Public Overrides Property SeñalAntigua As Integer
        Get
            Return m_SeñalAntigua
        End Get
        Set(ByVal value As Integer)
            m_SeñalAntigua = value
        End Set
    End Property

    Public Overrides Function ConvertirSeñal(ByVal bufferRecibido As Byte()) As Integer
        Dim señal As Integer
        Try
            ' Any byte value passes straight through, and LanzarEventos ignores bits above the
            ' third since NumeroTeclas stays 3; a report shorter than two bytes is logged and
            ' yields 0.
            señal = CInt(bufferRecibido(1))

        Catch ex As Exception
            CLogFile.addError(ex)
        End Try
        Return señal
    End Function

End Class
