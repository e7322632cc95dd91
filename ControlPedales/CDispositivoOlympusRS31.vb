Public Class CDispositivoOlympusRS31
    Inherits CDispositivoHID

    Private m_SeñalAntigua As Int32 = 0

    Sub New()
        MyBase.New("07B4", "025F")
        m_Nombre = "Olympus RS31 USB"
        m_tipoUSB = TipoUSB.Pedal
        ' Four keys, one name each in NombreTeclas.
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
    ''' <remarks>DERECHO=1; CENTRAL=2; IZQUIERDO=4</remarks>
    Public Overrides Function ConvertirSeñal(ByVal bufferRecibido() As Byte) As Integer
        Try
            ' Bytes 3 and 4 are read, so the buffer needs 5 bytes; otherwise the error is logged
            ' and 0 is returned.
            Dim i As Int32 = bufferRecibido(3)
            ' Positions 0, 1 and 2 of byte 3 add 4, 2 and 1; position 1 of byte 4 adds 8. All four
            ' pressed gives 15.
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

            'Comprobar el botón unido (Central)
            i = bufferRecibido(4)
            'Comprobar central
            If BTF(i, 1) = 1 Then
                Resultado += 8
            End If

            Return CInt(Resultado)
        Catch ex As Exception
            LogFile.CLogFile.addError(ex)
        End Try
    End Function
End Class
