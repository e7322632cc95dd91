''' <summary>
''' Dispositivo Grundig830
''' </summary>
Public Class CDispositivoGrundig830
    Inherits CDispositivoHID


    ''' <summary>
    ''' Per-instance value behind the overridden SeñalAntigua, starting at 0.
    ''' </summary>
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
    ''' Crear el dispositivo Grundig830
    ''' </summary>
    Public Sub New()
        MyBase.New("15D8", "0002")
        m_Nombre = "Grundig Digta SoundBox 830 USB"
        m_tipoUSB = TipoUSB.Pedal
    End Sub


    ''' <summary>
    ''' Convertir la señal recibida en información para el programador
    ''' </summary>
    Public Overrides Function ConvertirSeñal(ByVal bufferRecibido() As Byte) As Integer
        Try
            ' Byte 2 is read here, unlike byte 7 in the Buddy devices. A shorter buffer throws;
            ' the error is logged and 0 is returned.
            Dim infoUsb As Integer = bufferRecibido(2)
            Dim informacion As String
            informacion = 0
            ' The test is inverted: an index adds when BTF reports 0. The weights also run
            ' backwards, with index 0 adding 4 and index 2 adding 1. If all three indexes report
            ' 1, the code is 0; if only index 1 reports 0, it is 2.
            If BTF(infoUsb, 0) = 0 Then
                informacion += 4
            End If

            If BTF(infoUsb, 1) = 0 Then
                informacion += 2
            End If

            If BTF(infoUsb, 2) = 0 Then
                informacion += 1
            End If
            
            Return informacion

        Catch ex As Exception
            LogFile.CLogFile.addError(ex)
        End Try
    End Function
End Class
