Public Class CDispositivoPhilipsAirLFH3000
    Inherits CDispositivoHID

    Private m_SeñalAntigua As Int32 = 0

    Sub New()
        MyBase.New("0911", "0bb8")
        m_Nombre = "Philips SpeechMike Air LFH3000"
        m_tipoUSB = TipoUSB.SpeechMikeAirLFH3000
        ' Matching is limited to the device path containing this interface, MI_04.
        DevicePathContains = "PID_0BB8&MI_04"
        NumeroTeclas = 11
        NombreTeclas = New String() {"EOL/Power", "INS/OVR", "Rewind", "Record", "FastForward", "Play/Stop", "F1", "F2", "F3"}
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
    ''' Convierte la señal recibida del dispositivo en el nº de tecla que se ha pulsado. Para la cápsula derecha el nº se corresponde con la posición de la tecla:
    ''' 
    '''  	  1					  2
    ''' 4	  32	   8	143	   128   16
    ''' 
    ''' Izquierda:
    ''' 1:power
    ''' 2:INS/OVR
    ''' 3:Rewin
    ''' 4:Record
    ''' 5:FastForward
    ''' 6:Play/Stop
    ''' F1:
    ''' F2:
    ''' F3: 
    ''' </summary>
    ''' <param name="bufferRecibido">Buffer con los datos recibidos desde el pedal</param>
    ''' <returns>Valor numérico de la tecla que se está pulsando</returns>
    ''' <remarks>Hay que utilizar la cáspula derecha para controlar el ot.exe</remarks>
    Public Overrides Function ConvertirSeñal(ByVal bufferRecibido() As Byte) As Integer
        Try
            ' Every mapped output is a single power of two from 1 to 256, so one key is recognized
            ' per report; other combinations fall to the Else.
            Dim señal As Int32 = bufferRecibido(3)

            'Hay botones que no funcionan al conectar por USB y en cables paralelos/PS2.
            'Están en el byte 9
            If señal = 0 And bufferRecibido(2) <> 0 Then
                ' Fallback when byte 3 is 0 but byte 2 is not: 128 plus byte 9, e.g. byte 9 = 4
                ' gives 132, read as F2.
                señal = 128 + bufferRecibido(9)
            End If

            If señal = 32 Then
                'power
                ConvertirSeñal = 1
                Exit Function
            ElseIf señal = 64 Then
                'INS/OVR
                ConvertirSeñal = 2
                Exit Function
            ElseIf señal = 16 Then
                'Rewind
                ConvertirSeñal = 4
                Exit Function
            ElseIf señal = 1 Then
                'Record
                ConvertirSeñal = 8
                Exit Function
            ElseIf señal = 8 Then
                'Fast forward
                ConvertirSeñal = 16
                Exit Function
            ElseIf señal = 4 Then
                'Play/Stop
                ConvertirSeñal = 32
                Exit Function
            ElseIf señal = 130 Then
                'F1
                ConvertirSeñal = 64
                Exit Function
            ElseIf señal = 132 Then
                'F2
                ConvertirSeñal = 128
                Exit Function
            ElseIf señal = 136 Then
                'F3
                ConvertirSeñal = 256
                Exit Function
            Else
                ' Unmatched values, including key combinations, return 0 (no key recognized).
                ConvertirSeñal = 0
            End If
        Catch ex As Exception
            ' A buffer too short for the bytes read is logged and the function returns 0.
            LogFile.CLogFile.addError(ex)
        End Try
    End Function
End Class
