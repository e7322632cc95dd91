''' <summary>
''' Shares vendor ID, product ID and name with CDispositivoPhilipsLFH2330 but reads bytes 0 and 2.
''' </summary>
Public Class CDispositivoPhilipsPID184C
    Inherits CDispositivoHID

    Private m_SeñalAntigua As Int32 = 0

    Sub New()
        MyBase.New("0911", "091A")
        m_Nombre = "Philips LFH 2330/00 USB"
        m_tipoUSB = TipoUSB.Pedal
    End Sub
    Public Overrides Property SeñalAntigua() As Integer
        Get
            Return m_SeñalAntigua
        End Get
        Set(ByVal Value As Integer)
            m_SeñalAntigua = Value
        End Set
    End Property
    ''' <summary>
    ''' Convierte la señal recibida del pedal en un número. Cada una de las teclas tiene un valor, cuando se pulsan varias teclas a la vez el número es la suma de los valores de esas teclas
    ''' </summary>
    ''' <param name="bufferRecibido">Buffer con los datos recibidos desde el pedal</param>
    ''' <returns>Valor numérico de las teclas que están siendo pulsadas</returns>
    Public Overrides Function ConvertirSeñal(ByVal bufferRecibido() As Byte) As Integer
        Try
            ' Byte 0 position 1 adds 1; byte 2 positions 2 and 0 add 2 and 4. Range 0 to 7; needs
            ' 3 bytes, otherwise 0 after logging.
            Dim Resultado As String = 0
            Dim i As Int32 = bufferRecibido(0)

            'Comprobar izquierdo
            If BTF(i, 1) = 1 Then
                Resultado += 1
            End If

            'Comprobar el 3 pedal
            i = bufferRecibido(2)
            'Comprobar el tercer pedal
            If BTF(i, 2) = 1 Then
                Resultado += 2
            End If
            'Comprobar derecho
            If BTF(i, 0) = 1 Then
                Resultado += 4
            End If

            Return CInt(Resultado)
        Catch ex As Exception
            LogFile.CLogFile.addError(ex)
        End Try
    End Function
End Class
