Public Class CDispositivoPhilipsLFH6274
    Inherits CDispositivoHID

    Private m_SeñalAntigua As Int32 = 0

    Sub New()
        MyBase.New("0911", "2512")
        m_Nombre = "Philips SpeechMike Pro LFH6274"
        m_tipoUSB = TipoUSB.SpeechMikePro6274
        ' Matching is limited to the device path containing interface MI_05.
        DevicePathContains = "PID_2512&MI_05"
        NumeroTeclas = 6
        NombreTeclas = New String() {"EOL", "Record", "INS/OWVR", "Rewind", "Play/Pause", "FastForward"}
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
            'End of list / Power
            Dim señal As Int32 = bufferRecibido(1)

            ' Byte 1 is compared whole, so only one key per report is recognized; two keys at once
            ' fall to the Else.
            If señal = 8 Then
                'power
                ConvertirSeñal = 1
                Exit Function
            ElseIf señal = 32 Then
                'INS/OVR
                ConvertirSeñal = 2
                Exit Function
            ElseIf señal = 4 Then
                'Rewind
                ConvertirSeñal = 4
                Exit Function
            ElseIf señal = 128 Then
                'Record
                ConvertirSeñal = 8
                Exit Function
            ElseIf señal = 16 Then
                'Fast forward
                ConvertirSeñal = 16
                Exit Function
            ElseIf señal = 2 Then
                'Play/Stop
                ConvertirSeñal = 32
                Exit Function
            Else
                ' Unmatched values, including key combinations, return 0 (no key recognized).
                ConvertirSeñal = 0
            End If
        Catch ex As Exception
            ' A null or empty buffer is logged and the function returns 0.
            LogFile.CLogFile.addError(ex)
        End Try
    End Function
End Class
