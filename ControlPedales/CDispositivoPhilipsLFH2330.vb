Public Class CDispositivoPhilipsLFH2330
    Inherits CDispositivoHID

    Private m_SeñalAntigua As Int32 = 0

    Sub New()
        ' Same vendor and product IDs as CDispositivoPhilipsPID184C, which decodes the report
        ' differently.
        MyBase.New("0911", "091A")
        m_Nombre = "Philips LFH 2330/00 USB"
        m_tipoUSB = TipoUSB.Pedal
        NumeroTeclas = 4
        NombreTeclas = New String() {"Left Pedal", "Central Pedal", "Right Pedal", "4th Pedal"}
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
    ''' <remarks>DERECHO=1; CENTRAL=2; IZQUIERDO=4 </remarks>
    Public Overrides Function ConvertirSeñal(ByVal bufferRecibido() As Byte) As Integer
        Try
            Dim i As Int32 = bufferRecibido(1)
            ' Positions 0 to 3 of byte 1 add 4, 2, 1 and 8, so all four pedals together give 15.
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
            'Comprobar 4º pedal
            If BTF(i, 3) = 1 Then
                Resultado += 8
            End If

            Return CInt(Resultado)
        Catch ex As Exception
            ' A buffer under 2 bytes is logged and yields 0.
            LogFile.CLogFile.addError(ex)
        End Try
    End Function
End Class
