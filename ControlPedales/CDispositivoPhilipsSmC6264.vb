Public Class CDispositivoPhilipsSMC6264
    Inherits CDispositivoHID

    Private m_SeñalAntigua As Int32 = 0

    Sub New()
        MyBase.New("0911", "1878")
        m_Nombre = "Philips SpeechMike Classic 6264"
        m_tipoUSB = TipoUSB.SpeechmikeClassic
        NumeroTeclas = 7
        NombreTeclas = New String() {"EOL", "RECORD", "INS/OVWR", "FFWD", "REWIND", "Mouse click (back)", "Right-click (back)"}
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
    ''' Convierte la señal recibida del dispositivo en el nº de tecla que se ha pulsado
    ''' </summary>
    ''' <param name="bufferRecibido">Buffer con los datos recibidos desde el pedal</param>
    ''' <returns>Valor numérico de la tecla que se está pulsando</returns>
    Public Overrides Function ConvertirSeñal(ByVal bufferRecibido() As Byte) As Integer
        Try
            Dim señal As Int32 = bufferRecibido(1)

            'Leer el byte 2
            'Las siguientes teclas están en el byte 2
            If señal = 0 And bufferRecibido(2) <> 0 Then
                ' Always 129 or more, so it never equals 128, which REWIND takes only from byte 1.
                señal = 128 + bufferRecibido(2)
            End If

            ' Two values are accepted for EOL, RECORD, INS/OVWR and mouse. Order matters: the byte
            ' 2 = 1 test comes after the señal tests, so byte 1 = 128 with byte 2 = 1 still gives
            ' REWIND.
            If señal = 24 Or señal = 9 Then
                'EOL
                Return 1
            ElseIf señal = 48 Or señal = 33 Then
                'RECORD
                Return 2
            ElseIf señal = 20 Or señal = 5 Then
                'INS/OVWR
                Return 4
            ElseIf señal = 2 Then
                'FFWD
                Return 8
            ElseIf señal = 128 Then
                'REWIND
                Return 16
            ElseIf señal = 80 Or señal = 65 Then
                'Mouse right/left
                Return 32
            ElseIf bufferRecibido(2) = 1 Then
                'Right-click (back)
                Return 64
            ElseIf señal = 16 Or señal = 1 Then
                'Reset
                Return 0
            Else
                ' Reset values and unknown ones both return 0, the same as no key.
                Return 0
            End If
        Catch ex As Exception
            LogFile.CLogFile.addError(ex)
        End Try
    End Function
End Class
