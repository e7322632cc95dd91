Public Class CDispositivoPhilipsSMPro5276
    Inherits CDispositivoHID

    Private m_SeñalAntigua As Int32 = 0

    Sub New()
        MyBase.New("0911", "149a")
        m_Nombre = "Philips SpeechMike Pro 5276"
        m_tipoUSB = TipoUSB.SpeechMikePro5276
        ' Matching is limited to the device path containing interface MI_04.
        DevicePathContains = "PID_149A&MI_04"
        NumeroTeclas = 10
        NombreTeclas = New String() {"EOL", "Record", "INS/OVR", "F.RWD", "Play/Stop", "F.FWD", "F1", "F2", "F3", "F4"}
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
    Public Overrides Function ConvertirSeñal(ByVal bufferRecibido() As Byte) As Integer
        Try
            ' Byte 8 is read, and byte 9 when the fallback runs, so the buffer needs up to 10
            ' bytes; a shorter one is logged and gives 0.
            Dim señal As Int32 = bufferRecibido(8)

            'Algunas teclas funcionan distinto según el tipo de conexión
            If señal = 0 And bufferRecibido(9) <> 0 Then
                ' 128 plus byte 9, e.g. byte 9 = 1 gives 129, read as INS/OWR. These codes differ
                ' from CDispositivoPhilipsLFH3500, where 129 is PLAY/PAUSE.
                señal = 128 + bufferRecibido(9)
            End If

            ' Mapped outputs are powers of two from 1 to 512, one per key.
            If señal = 160 Then 'EOL/PRIO
                Return 1
            ElseIf señal = 129 Then 'INS/OWR
                Return 2
            ElseIf señal = 192 Then 'REWIND
                Return 4
            ElseIf señal = 144 Then 'RECORD
                Return 8
            ElseIf señal = 132 Then 'PLAY/PAUSE
                Return 16
            ElseIf señal = 136 Then 'FFWD
                Return 32
            ElseIf señal = 2 Then 'F1
                Return 64
            ElseIf señal = 4 Then 'F2
                Return 128
            ElseIf señal = 8 Then 'F3
                Return 256
            ElseIf señal = 16 Then 'F4
                Return 512
            Else
                ' Unmatched values, 0 included, give 0, so none can equal a mapped code.
                Return 0
            End If
        Catch ex As Exception
            LogFile.CLogFile.addError(ex)
        End Try
    End Function
End Class
