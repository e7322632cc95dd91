Public Class CDispositivoPhilipsLFH3500
    Inherits CDispositivoHID

    Private m_SeñalAntigua As Int32 = 0

    Sub New()
        MyBase.New("0911", "0C1C")
        m_Nombre = "Philips SpeechMike Premium LFH3500"
        m_tipoUSB = TipoUSB.Speechmike3500
        DevicePathContains = "PID_0C1C&MI_04"
        NumeroTeclas = 11
        NombreTeclas = New String() {"EOL/PRIO", "- i -", "INS/OVR", "REWIND", "RECORD", "PLAY/PAUSE", "FFWD", "F1", "F2", "F3", "F4"}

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
    '''  7			160		 256
    ''' 10	 2	    1     4
    ''' 26    	16	    8    64
    ''' 
    '''  	 128		   240
    ''' 34   132   136   130
    '''
    ''' Izquierda:
    ''' 128:power
    ''' 65:PLAY/PAUSE
    ''' 16:EOL/PRIO
    ''' 1:i
    ''' 208:F1
    ''' 209:F2
    ''' 210:F3
    ''' 212:F4
    ''' </summary>
    ''' <param name="bufferRecibido">Buffer con los datos recibidos desde el dispositivo</param>
    ''' <returns>Valor numérico de la tecla que se ha pulsado</returns>
    ''' <remarks>Hay que utilizar la cáspula derecha para controlar el ot.exe</remarks>
    Public Overrides Function ConvertirSeñal(ByVal bufferRecibido() As Byte) As Integer
        Try
            ' A first byte of 158 yields -1, apart from 0 and every key code; any first byte other
            ' than 158 or 128 yields 0.
            If bufferRecibido(1) = 158 Then
                Return -1
            ElseIf bufferRecibido(1) = 128 Then
                'Leer el byte 8
                Dim señal As Int32 = bufferRecibido(8)
                'Algunas teclas funcionan distinto según el tipo de conexión
                If señal = 0 And bufferRecibido(9) <> 0 Then
                    ' When byte 8 is 0, byte 9 is offset by 128, e.g. byte 9 = 32 gives 160, read
                    ' as EOL/PRIO. 256 is reachable only this way, with byte 9 = 128.
                    señal = 128 + bufferRecibido(9)
                End If

                ' Each key maps to one power of two from 1 to 1024; a value matching none leaves
                ' the If without a Return, so the function returns 0.
                If señal = 160 Then 'EOL/PRIO
                    Return 1
                ElseIf señal = 256 Then 'INS/OWR
                    Return 2
                ElseIf señal = 192 Then 'REWIND
                    Return 4
                ElseIf señal = 144 Then 'RECORD
                    Return 8
                ElseIf señal = 129 Then 'PLAY/PAUSE
                    Return 16
                ElseIf señal = 132 Then 'FFWD
                    Return 32
                ElseIf señal = 136 Then 'F1
                    Return 64
                ElseIf señal = 2 Then 'F2
                    Return 128
                ElseIf señal = 4 Then 'F3
                    Return 256
                ElseIf señal = 8 Then 'F4
                    Return 512
                ElseIf señal = 16 Then 'i
                    Return 1024
                End If
            Else
                Return 0
            End If
        Catch ex As Exception
            ' In the 128 branch the buffer needs up to 10 bytes; a shorter one is logged and
            ' yields 0.
            LogFile.CLogFile.addError(ex)
        End Try
    End Function
End Class
