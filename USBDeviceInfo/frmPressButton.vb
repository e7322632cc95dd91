''' <summary>
''' Captures one pedal press from a USB HID device by watching successive input reports and raising
''' PulsacionCaptada with the earlier report, the later report and the device's VID, PID and path.
''' On load, two background threads start: one registers USB notifications and enumerates devices,
''' the other waits ten seconds. The load handler spins until either thread sets esperaTerminada,
''' and closes the form with Abort unless setup succeeded. Reports arrive through
''' m_DispositivosConectados.PedalPress, are paired using senalAntigua and m_NumBytes, and are
''' marshalled to the UI thread before the event fires. Closing the form unregisters notifications,
''' disconnects each listed device and stops the device threads.
''' </summary>
Public Class frmPressButton

#Region "Declarations"
    'Tener la última pulsacion
    'Tener la último estado

    Public Event PulsacionCaptada(ByVal byteDown() As Byte, ByVal byteUp() As Byte, ByVal vid As String, ByVal pid As String, ByVal devicePath As String)
    Dim m_pedalesPulsados As Integer = 0

    Private WithEvents m_RegisterUSBDevice As CustomControlPedales.CCustomRegisterUSBDevice = New CustomControlPedales.CCustomRegisterUSBDevice
    Private WithEvents m_DispositivosConectados As CustomControlPedales.CCustomDispositivosConectados = New CustomControlPedales.CCustomDispositivosConectados
    Dim m_ListaStopwatch As List(Of Stopwatch) = New List(Of Stopwatch)
    Private Delegate Sub SetByteCallback(ByVal a() As Byte, ByVal b() As Byte, ByVal s1 As String, ByVal s2 As String, ByVal s3 As String)
    Dim m_Byte As SetByteCallback = New SetByteCallback(AddressOf SetByte)

    Dim count As Integer = 0
    Dim m_ByteDown() As Byte = Nothing
    Dim m_ByteUp() As Byte = Nothing
    Dim m_Vid As String
    Dim m_Pid As String

    ''' <summary>
    ''' Baseline report. It is Nothing before the first report and is reset to an empty array after
    ''' a pair is raised; compararBytes treats an empty array as equal to any report, so the next
    ''' report becomes the new baseline.
    ''' </summary>
    Dim senalAntigua() As Byte = Nothing
    ''' <summary>
    ''' Report length, fixed at the first report that differs from the baseline; after that, only
    ''' reports of this length can become a baseline.
    ''' </summary>
    Dim m_NumBytes As Integer = 0

    Dim esperaTerminada As Boolean = False
    Dim todoOK As Boolean = False
    Dim hiloMensajeError As Threading.Thread = New Threading.Thread(AddressOf hiloMensajeErrorRunning)
    Dim hiloConfiguracion As Threading.Thread = New Threading.Thread(AddressOf hiloConfiguracionRunning)

#End Region

#Region "Methods"
    Private Sub hiloConfiguracionRunning()
        Try
            'Registrar HID
            m_RegisterUSBDevice.RegisterUSBNotificacion()
            'Enumerar USB
            m_DispositivosConectados.EncontrarDispositivo("es-ES")
            todoOK = True
            esperaTerminada = True
        Catch ex As Exception
            LogFile.CLogFile.addError("Hilo hiloConfiguracionRunning", ex.ToString)
        End Try

    End Sub

    Private Sub hiloMensajeErrorRunning()
        Try
            System.Threading.Thread.Sleep(10000)
            If todoOK = False Then
                esperaTerminada = True
            End If
        Catch ex As Exception
            LogFile.CLogFile.addError("Hilo temporizador", ex.ToString)
        End Try

    End Sub
#End Region


#Region "Events"
    Public ReadOnly Property VID() As String
        Get
            Return m_Vid
        End Get
    End Property

    Public ReadOnly Property PID() As String
        Get
            Return m_Pid
        End Get
    End Property

    Private Sub frmMain_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Try

            ' The UI thread stays blocked in the loop below until one of these two threads sets
            ' esperaTerminada.
            Dim h2 As Threading.Thread = New Threading.Thread(AddressOf hiloMensajeErrorRunning)
            h2.IsBackground = True
            h2.Name = "hiloMensajeError2"
            h2.Start()

            Dim h1 As Threading.Thread = New Threading.Thread(AddressOf hiloConfiguracionRunning)
            h1.IsBackground = True
            h1.Name = "hiloConfiguracion"
            h1.Start()

            'Esperar a que salga algún mensaje o error
            While Not esperaTerminada
                '1) error 
                '2) todoOK
            End While

            ' Reached only after esperaTerminada turns True, either from a finished setup or from the ten
            ' second timer.
            If Not todoOK Then
                ' Abort lets the caller tell a failed or timed-out setup apart from the Cancel and
                ' OK results set by the buttons.
                System.Windows.Forms.MessageBox.Show(My.Resources.UsbQuePeta, Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1, MessageBoxOptions.ServiceNotification)
                Me.DialogResult = DialogResult.Abort
                Me.Close()
            End If
        Catch ex As Exception
            LogFile.CLogFile.addError(ex.ToString)
        End Try

    End Sub

    Public ReadOnly Property ByteDown() As Byte()
        Get
            Return m_ByteDown
        End Get
    End Property

    Public ReadOnly Property ByteUp() As Byte()
        Get
            Return m_ByteUp
        End Get
    End Property

    Private Sub frmMain_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Try
            'Desregistrar el control
            m_RegisterUSBDevice.UnRegisterUSBNotificacion()

            ' Every device is disconnected before MatarHilos runs, and the list is cleared only
            ' afterwards.
            For Each d As CustomControlPedales.CCustomDispositivoHID In m_DispositivosConectados.ListaDispositivos
                d.Desconectar()
            Next

            'Destruir los hilos
            m_DispositivosConectados.MatarHilos()
            m_DispositivosConectados.ListaDispositivos.Clear()
        Catch ex As Exception
            MsgBox(ex)
        Finally
        End Try

    End Sub

    ''' <summary>
    ''' Trace for reports X, Y, Z of equal length n, each differing from the last: X is stored as
    ''' the baseline. Y differs, so m_NumBytes becomes n, Y becomes the baseline and b is emptied,
    ''' and nothing is raised unless n is 0. Z differs and has length n, so (Y, Z) is raised and the
    ''' baseline is emptied.
    ''' </summary>
    Private Sub m_DispositivosConectados_PedalPress(ByVal dispositivo As CustomControlPedales.CCustomDispositivoHID, ByVal b() As Byte) Handles m_DispositivosConectados.PedalPress
        Try
            If senalAntigua IsNot Nothing Then
                Console.WriteLine("Señal Antigua: " & BitConverter.ToString(senalAntigua) & " Senal nueva: " & BitConverter.ToString(b))
            End If

            If senalAntigua IsNot Nothing AndAlso compararBytes(senalAntigua, b) = False Then

                'Memorizo el número de bytes al principio
                If m_NumBytes = 0 Then
                    m_NumBytes = b.Length
                    senalAntigua = b
                    b = New Byte() {}
                End If

                ' A pair is raised only when both reports have the same length.
                If senalAntigua.Length = b.Length Then
                    SetInvokeByte(senalAntigua, b, dispositivo.VID, dispositivo.PID, dispositivo.DevicePath)
                    senalAntigua = New Byte() {}
                End If


            Else
                ' Identical reports keep refreshing the baseline; once m_NumBytes is set, reports
                ' of any other length are dropped here.
                If m_NumBytes = 0 Or m_NumBytes = b.Length Then
                    senalAntigua = b
                End If

            End If

        Catch ex As Exception
            LogFile.CLogFile.addError(ex.ToString)
        End Try

    End Sub

    Public Sub SetInvokeByte(ByVal a() As Byte, ByVal b() As Byte, ByVal s1 As String, ByVal s2 As String, ByVal s3 As String)
        Try
            If InvokeRequired Then
                ' When called off the UI thread, the call goes through m_Byte so that SetByte and
                ' the event run on the UI thread; Invoke waits until SetByte returns.
                Invoke(m_Byte, New Object() {a, b, s1, s2, s3})
            Else
                SetByte(a, b, s1, s2, s3)
            End If
        Catch ex As Exception
            LogFile.CLogFile.addError(ex.ToString)
        End Try

    End Sub
    Private Sub SetByte(ByVal a() As Byte, ByVal b() As Byte, ByVal s1 As String, ByVal s2 As String, ByVal s3 As String)
        Try
            ' VID and PID always reflect the device of the most recently raised press.
            m_Vid = s1
            m_Pid = s2

            RaiseEvent PulsacionCaptada(a, b, s1, s2, s3)

        Catch ex As Exception
            LogFile.CLogFile.addError(ex.ToString)
        End Try
    End Sub

    Private Sub btnCancelar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnCancelar.Click
        Try
            Me.DialogResult = DialogResult.Cancel
        Catch ex As Exception
            LogFile.CLogFile.addError(ex.ToString)
        End Try

    End Sub

    Private Sub btnStop_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnStop.Click
        Try
            Me.DialogResult = DialogResult.OK
        Catch ex As Exception
            LogFile.CLogFile.addError(ex.ToString)
        End Try

    End Sub

    ''' <summary>
    ''' Compares only the first _byteDown.Length bytes, so an empty first array matches anything,
    ''' and a longer second array with an equal prefix also counts as equal. If the second array is
    ''' shorter, the index error is logged and Return Nothing yields False.
    ''' </summary>
    Private Function compararBytes(ByVal _byteDown() As Byte, ByVal _byteUp() As Byte) As Boolean
        Try

            Dim b1() As Byte = _byteDown
            Dim b2() As Byte = _byteUp
            Dim I As Integer = 0

            For I = 0 To b1.Length - 1
                If b1(I) <> b2(I) Then
                    Return False
                End If
            Next

            Return True
        Catch ex As Exception
            LogFile.CLogFile.addError(ex.ToString)
        End Try

        Return Nothing

    End Function
#End Region


End Class
