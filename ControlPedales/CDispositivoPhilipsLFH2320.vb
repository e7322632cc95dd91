Public Class CDispositivoPhilipsLFH2320
    Inherits CDispositivoHID

    Private m_SeñalAntigua As Int32 = 0

    Sub New()
        MyBase.New("0911", "1844")
        m_Nombre = "Philips LFH 2310/2320/00 USB"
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
    ''' <remarks>DERECHO=1; CENTRAL=2; IZQUIERDO=4</remarks>
    Public Overrides Function ConvertirSeñal(ByVal bufferRecibido() As Byte) As Integer
        Try
            ' Three pedals, all in byte 1.
            Dim i As Int32 = bufferRecibido(1)
            ' Positions 0, 1 and 2 add 4, 2 and 1, so the result runs 0 to 7; e.g. positions 0 and
            ' 2 give 5.
            Dim Resultado As String = 0

            'Comprobar derecho
            If BTF(i, 0) = 1 Then
                Resultado += 4
            End If
            'Comprobar central
            If BTF(i, 1) = 1 Then
                Resultado += 2
            End If
            'Comprobar izquierdo
            If BTF(i, 2) = 1 Then
                Resultado += 1
            End If

            Return CInt(Resultado)
        Catch ex As Exception
            ' A null buffer or one under 2 bytes is logged and the function returns 0.
            LogFile.CLogFile.addError(ex)
        End Try
    End Function
End Class
