''' <summary>
''' Same vendor and product IDs as CDispositivoOlympusRS27, but the positions are fixed to that
''' class's RS27 layout and the OlympusRS28 setting is not read.
''' </summary>
Public Class CDispositivoOlympusRS28
    Inherits CDispositivoHID

    Private m_SeñalAntigua As Int32 = 0

    Sub New()
        MyBase.New("07B4", "0218")
        m_Nombre = "Olympus RS28 USB"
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
            ' Byte 3 holds the pedals and byte 4 the joined button; fewer than 5 bytes ends in the
            ' Catch with a result of 0.
            Dim i As Int32 = bufferRecibido(3)
            ' Positions 0, 1 and 2 of byte 3 add 4, 2 and 1, and position 1 of byte 4 adds 8, so
            ' results run from 0 to 15.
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
