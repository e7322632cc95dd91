' Base for HID button devices: Conectar opens the device path for overlapped I/O, reads its
' capabilities and starts a background thread that runs EjecucionHilo while m_Conectado stays
' True. Each loop pass reads one input report sized by Capabilities.InputReportByteLength. The
' subclass turns that report into a bit mask through ConvertirSeñal, and the mask is compared with
' SeñalAntigua to raise PDown and PUp. TipoUSB.JalvaRio devices go instead through a timer-driven
' state machine that turns raw presses into single, double and long press codes. Desconectar
' clears m_Conectado, which ends the loop, and the thread then closes the device handle.
' Subclasses with more than three buttons set NumeroTeclas in their constructor so the per-key
' arrays match the button count.
Imports System.IO
Imports System.Threading
Imports System.Runtime.InteropServices
Imports Microsoft.Win32.SafeHandles
Imports LogFile
Imports System.Timers
Imports System.Globalization

Public MustInherit Class CDispositivoHID
    Inherits CDispositivoUSB

    ''' <summary>
    ''' Milliseconds a button must stay down before timerLongClick reports a long press.
    ''' </summary>
    Private Const TIEMPO_LARGA As Integer = 500
    ''' <summary>
    ''' Milliseconds after a release in which a second press counts as a double click; it is also
    ''' the pause between the PDown and PUp raised for single and double presses.
    ''' </summary>
    Private Const TIEMPO_DOBLE As Integer = 200

    Protected m_tipoUSB As TipoUSB
    ''' <summary>
    ''' Number of low bits of each signal that LanzarEventos and LanzarEventosJalvaRio inspect; the
    ''' default of 3 matches the three-element arrays below.
    ''' </summary>
    Protected m_NumeroTeclas As Integer = 3

    ''' <summary>
    ''' The per-key arrays are sized for three keys here; the NumeroTeclas setter reallocates all
    ''' four together so their lengths stay equal to the key count.
    ''' </summary>
    Protected m_KeyDown(0 To 2) As Boolean
    Protected m_hiloKeyDown(0 To 2) As System.Threading.Thread
    Protected m_SoltadoPendiente(0 To 2) As Integer

    Protected m_ListaStopwatch() As Stopwatch = {New Stopwatch, New Stopwatch, New Stopwatch}


    ''' <summary>
    ''' An upper bound of -1 makes this an empty array until a subclass assigns names.
    ''' </summary>
    Protected m_NombreTeclas(-1) As String

    ''' <summary>
    ''' pedalActual carries the code of the button that changed; pedalesPulsados carries the full
    ''' new signal in LanzarEventos, and the same code as pedalActual in the press-pattern handlers.
    ''' </summary>
    Public Delegate Sub PDownEventHandler(ByVal tipo As CDispositivoHID, ByVal pedalActual As Integer, ByVal pedalesPulsados As Integer)
    Public Event PDown As PDownEventHandler

    Public Delegate Sub PUpEventHandler(ByVal tipo As CDispositivoHID, ByVal pedalActual As Integer, ByVal pedalesPulsados As Integer)
    Public Event PUp As PUpEventHandler

    Public Delegate Sub PConectadoEventHandler(ByVal tipo As CDispositivoUSB)
    Public Event PConectado As PConectadoEventHandler

    Public Delegate Sub PDesconectadoEventHandler(ByVal sender As CDispositivoUSB, ByVal tipo As TipoUSB)
    Public Event PDesconectado As PDesconectadoEventHandler

    ''' <summary>
    ''' Previous converted signal; EjecucionHilo compares each new signal against it to find which
    ''' bits changed, then stores the new one.
    ''' </summary>
    Public MustOverride Property SeñalAntigua As Integer

    ''' <summary>
    ''' Returns a mask whose bit i stands for button i when LanzarEventos walks the changed bits.
    ''' </summary>
    Public MustOverride Function ConvertirSeñal(ByVal bufferRecibido As Byte()) As Integer

    Public Sub New(ByVal Vid As String, ByVal Pid As String)
        MyBase.New(Vid, Pid)
    End Sub

    ''' <summary>
    ''' Returns bit Bit of Dato by peeling powers of two from 2^29 down: for Dato = 5 the loop
    ''' subtracts 4 (sets bit 2) then 1 (sets bit 0), so BTF(5, 0) = 1 and BTF(5, 1) = 0. A negative
    ''' Dato yields all zeros, and Bit must lie in 0 to 30 or the array index throws.
    ''' </summary>
    Public Shared Function BTF(ByVal Dato As Integer, ByVal Bit As Integer) As Integer
        Dim bit_vector(0 To 30) As Integer
        Dim pow2 As Integer
        For j As Integer = 29 To 0 Step -1
            pow2 = CInt((2 ^ j))
            If Dato > (pow2 - 1) Then
                Dato = Dato - pow2
                bit_vector(j) = 1
            End If
        Next
        Return (bit_vector(Bit))
    End Function

    ''' <summary>
    ''' Returns the first j, from 29 down, with Dato &gt; 2^j − 1: BitMasAlto(5) = 2 because 5 &gt;
    ''' 3, and BitMasAlto(1) = 0. Zero or a negative value falls through to -1.
    ''' </summary>
    Public Shared Function BitMasAlto(ByVal Dato As Integer) As Integer
        Try
            For j As Integer = 29 To 0 Step -1
                If Dato > (2 ^ j) - 1 Then
                    Return j
                End If
            Next
            If Dato > 0 Then
                Return 0
            End If
            Return -1
        Catch ex As Exception
            CLogFile.addError(ex.ToString())
        End Try
    End Function

    Public Property NumeroTeclas() As Integer
        Get
            Return m_NumeroTeclas
        End Get
        Set(ByVal value As Integer)
            ' Reallocating discards any pressed state, threads, pending counts and timings held
            ' for the old count, so changing it while reports are being handled drops that state.
            ' A value of 0 leaves all four arrays empty.
            m_NumeroTeclas = value
            ReDim m_KeyDown(0 To value - 1)
            ReDim m_hiloKeyDown(0 To value - 1)
            ReDim m_SoltadoPendiente(0 To value - 1)
            ReDim m_ListaStopwatch(0 To value - 1)
            For i As Integer = 0 To value - 1
                m_KeyDown(i) = False
                m_hiloKeyDown(i) = Nothing
                m_SoltadoPendiente(i) = 0
                m_ListaStopwatch(i) = New Stopwatch
            Next
        End Set
    End Property

    ''' <summary>
    ''' Selects the event path in EjecucionHilo and is passed along with PDesconectado.
    ''' </summary>
    Public Property TipoUSBHid() As TipoUSB
        Get
            Return m_tipoUSB
        End Get
        Set(ByVal value As TipoUSB)
            m_tipoUSB = value
        End Set
    End Property


    Public Property NombreTeclas() As String()
        Get
            Return m_NombreTeclas
        End Get
        Set(ByVal value As String())
            m_NombreTeclas = value
        End Set
    End Property

    ''' <summary>
    ''' This and the following array properties return the stored arrays, not copies, so writes
    ''' through them change this object's state; the setters replace an array without checking its
    ''' length against NumeroTeclas.
    ''' </summary>
    Public Property KeyDown() As Boolean()
        Get
            Return m_KeyDown
        End Get
        Set(ByVal value As Boolean())
            m_KeyDown = value
        End Set
    End Property

    Public Property HiloKeyDown() As Thread()
        Get
            Return m_hiloKeyDown
        End Get
        Set(ByVal value As Thread())
            m_hiloKeyDown = value
        End Set
    End Property

    Public Property SoltadoPendiente() As Integer()
        Get
            Return m_SoltadoPendiente
        End Get
        Set(ByVal value As Integer())
            m_SoltadoPendiente = value
        End Set
    End Property

    Public Property ListaStopWatch() As Stopwatch()
        Get
            Return m_ListaStopwatch
        End Get
        Set(ByVal value As Stopwatch())
            m_ListaStopwatch = value
        End Set
    End Property

    '<---------------------------------------------->
    '| data0 | data1 | data2  | data3  | data4      |
    '|-------|-------|--------|--------|------------|
    '| value | 00000 | 0X0X0X | 0XX00X | XXONLINE0X |
    '<---------------------------------------------->
    '
    '    * 0x0001 - Volume Increment
    '    * 0x0002 - Volume Decrement
    '    * 0x0004 - NEW
    '    * 0x0008 - INS/OVER
    '    * 0x0010 - REW
    '    * 0x0020 - FF 
    '    * 0x0040 - REC
    '    * 0x0080 - PLAY/STOP
    '    * 0x0100 - File Back
    '    * 0x0200 - File Forward
    '    * 0x0400 - F1
    '    * 0x0800 - F2
    '    * 0x1000 - F3
    '    * 0x2000 - F4
    '
    '<---------------------------------------------->
    Public Overridable Sub modificacion(ByVal bool As Boolean)

    End Sub

    '    PowerMic II
    '    Presses:
    '    00 00 00 00
    '    CW 00 01 00
    '    CCW 00 02 00
    '    1 08 00 00
    '    2 04 00 00
    '    3 80 01 00
    '    4 40 01 00
    '    Releases:
    '    00 00 00 00


    Public Overrides Sub Conectar()
        ' m_Conectado is raised before opening so a repeated call does nothing, and lowered again
        ' if CreateFile returns an invalid handle. Capabilities is read here, before the thread
        ' starts, because EjecucionHilo sizes each report buffer from it.
        Try
            'Si no esta conectado conectamos
            If Not m_Conectado Then
                m_Conectado = True

                ' FILE_FLAG_OVERLAPPED lets EjecucionHilo wait on each read with a timeout instead
                ' of blocking until the device sends something.
                m_Handle = FileIO.CreateFile(m_DevicePath, 3221225472, 3, Nothing, FileIO.OPEN_EXISTING, FileIO.FILE_FLAG_OVERLAPPED, Nothing)
                If Not m_Handle.IsInvalid Then
                    m_Tipo = TipoDispositivo.HID
                    Capabilities = GetDeviceCapabilities(m_Handle)

                    CLogFile.addDebug("Connected event launched: " & Me.FormatString)
                    RaiseEvent PConectado(Me)
                Else
                    m_Conectado = False
                End If

                If Not HandleDispositivo.IsInvalid Then
                    ' The reader thread takes its culture from the LenguaInterfaz setting, so
                    ' event handlers it runs format text in the interface language.
                    Dim culture As New CultureInfo(My.Settings.LenguaInterfaz)

                    m_HiloEjecucion = New Thread(AddressOf EjecucionHilo)
                    m_HiloEjecucion.CurrentCulture = culture
                    m_HiloEjecucion.CurrentUICulture = culture
                    ' As a background thread it does not keep the process alive at exit.
                    m_HiloEjecucion.IsBackground = True
                    m_HiloEjecucion.Start()
                End If

            End If
        Catch ex As Exception
            CLogFile.addError(ex)
        End Try
    End Sub


    ''' <summary>
    ''' Only clears the flag and raises PDesconectado; the reader thread stops at its next loop
    ''' check and its Finally block closes m_Handle.
    ''' </summary>
    Public Overrides Sub Desconectar()
        Try
            'Si esta conectado evento desconectado
            If m_Conectado Then
                m_Conectado = False
                RaiseEvent PDesconectado(Me, m_tipoUSB)
            End If
        Catch ex As Exception
            CLogFile.addError("CDispositivoInfinity - Desconectar", ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Each pass allocates a fresh manual-reset event, overlapped structure and unmanaged buffer,
    ''' issues one overlapped ReadFile, and releases the buffer and event before looping, so nothing
    ''' carries over between reads. Because a pending read is abandoned after 2000 ms, the loop
    ''' rechecks m_Conectado even when no button is touched.
    ''' </summary>
    Public Sub EjecucionHilo()
        Dim eventObject As Integer
        Dim resultado As Integer
        Dim unManagedBuffer As IntPtr
        Dim inputReportBuffer() As Byte
        Dim hidOverlapped As NativeOverlapped
        Dim success As Boolean
        Dim longitud As Integer
        Dim i As Integer
        Dim señal As Integer
        Try
            resultado = 0
            eventObject = 0
            While m_Conectado
                eventObject = CInt(FileIO.CreateEvent(Nothing, True, False, Nothing))
                hidOverlapped = New NativeOverlapped()
                hidOverlapped.EventHandle = CType(eventObject, IntPtr)
                inputReportBuffer = Nothing
                longitud = Capabilities.InputReportByteLength
                Array.Resize(inputReportBuffer, longitud)
                For i = 0 To inputReportBuffer.Length - 1
                    inputReportBuffer(i) = 0
                Next
                ' ReadFile writes into unmanaged memory because an overlapped read can finish
                ' after the call returns, when a managed array could have been moved by the
                ' garbage collector.
                unManagedBuffer = Marshal.AllocHGlobal(longitud)
                Marshal.Copy(inputReportBuffer, 0, unManagedBuffer, longitud)
                success = False
                success = FileIO.ReadFile(m_Handle, unManagedBuffer, inputReportBuffer.Length, 1, hidOverlapped)
                If Not success Then
                    ' Only a zero result, meaning the event was signalled, counts as a completed
                    ' read; every other result, including the 2000 ms timeout, cancels the pending
                    ' read on the handle and skips this pass.
                    resultado = FileIO.WaitForSingleObject(CType(eventObject, IntPtr), 2000)
                    Select Case resultado
                        Case 0
                            success = True
                        Case 258
                            FileIO.CancelIo(m_Handle)
                        Case 128
                            FileIO.CancelIo(m_Handle)
                        Case Else
                            FileIO.CancelIo(m_Handle)
                    End Select
                End If
                If success Then
                    ' Copies the finished report back so ConvertirSeñal sees the bytes the device
                    ' sent; in Windows HID reads the first byte is the report ID.
                    Marshal.Copy(unManagedBuffer, inputReportBuffer, 0, longitud)
                    señal = ConvertirSeñal(inputReportBuffer)
                    ' JalvaRio devices get single, double and long press detection; others get
                    ' plain press and release. A -1 from ConvertirSeñal skips the report and
                    ' leaves SeñalAntigua untouched.
                    If m_tipoUSB = TipoUSB.JalvaRio Then
                        LanzarEventosJalvaRio(señal, SeñalAntigua)
                        SeñalAntigua = señal
                    ElseIf señal <> -1 Then
                        LanzarEventos(señal, SeñalAntigua)
                        SeñalAntigua = señal
                    End If
                End If
                Marshal.FreeHGlobal(unManagedBuffer)
                FileIO.CloseHandle(New SafeFileHandle(New IntPtr(eventObject), False))
            End While
        Catch ex As Exception
            CLogFile.addError(ex)
        Finally
            ' Runs when the loop ends or an exception stops it, so the device handle is closed in
            ' both cases.
            FileIO.CloseHandle(m_Handle)
        End Try
    End Sub

    ''' <summary>
    ''' Fires when the double-click window ends after a release with no second press, so the press
    ''' is reported as a single one. Elapsed runs on a thread-pool thread, so PDown and PUp are
    ''' raised there rather than on the reader thread. Stop is needed because the timer's AutoReset
    ''' would otherwise fire again every 200 ms.
    ''' </summary>
    Private Sub timerDoubleClick_Elapsed(ByVal sender As Object, ByVal e As ElapsedEventArgs) Handles timerDoubleClick.Elapsed
        Try
            boolPulsacionDoble = False
            timerDoubleClick.Stop()
            timerDoubleClick.Enabled = False
            pulsacionDoble = False
            Console.WriteLine("Pulsacion Simple " & buttonJalvaRioDown)
            ' The code is 2^(b²) − 1 for b = buttonJalvaRioDown: b = 1 gives 1, b = 2 gives 15.
            RaiseEvent PDown(Me, CInt(Math.Pow(2, Math.Pow(buttonJalvaRioDown, 2)) - 1), CInt(Math.Pow(2, Math.Pow(buttonJalvaRioDown, 2)) - 1))
            Thread.Sleep(TIEMPO_DOBLE)
            RaiseEvent PUp(Me, CInt(Math.Pow(2, Math.Pow(buttonJalvaRioDown, 2)) - 1), CInt(Math.Pow(2, Math.Pow(buttonJalvaRioDown, 2)) - 1))
            System.Threading.Thread.Sleep(100)
            ' Releases the captured button so the next press is captured afresh.
            buttonJalvaRioDown = -1
        Catch ex As Exception
            CLogFile.addError(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Fires when a press has lasted TIEMPO_LARGA without a release. It raises PDown with the long
    ''' code 2^(2 + b²) − 1, for example 7 for b = 1. It also sets pulsacionLarga so the later
    ''' release raises the matching PUp.
    ''' </summary>
    Private Sub timerLongClick_Elapsed(ByVal sender As Object, ByVal e As ElapsedEventArgs) Handles timerLongClick.Elapsed
        Try
            pulsacionLarga = True
            timerLongClick.Stop()
            timerLongClick.Enabled = False
            Console.WriteLine("Pulsacion Long " & buttonJalvaRioDown)
            RaiseEvent PDown(Me, CInt(Math.Pow(2, 2 + Math.Pow(buttonJalvaRioDown, 2)) - 1), CInt(Math.Pow(2, 2 + Math.Pow(buttonJalvaRioDown, 2)) - 1))
        Catch ex As Exception
            CLogFile.addError(ex)
        End Try
    End Sub

    ''' <summary>
    ''' TIEMPO_DOBLE and TIEMPO_LARGA set each timer's interval in milliseconds; WithEvents lets the
    ''' Handles clauses above receive Elapsed.
    ''' </summary>
    Private WithEvents timerDoubleClick As System.Timers.Timer = New System.Timers.Timer(TIEMPO_DOBLE)

    Private WithEvents timerLongClick As System.Timers.Timer = New System.Timers.Timer(TIEMPO_LARGA)
    Private WithEvents timerEjecutarDoble As System.Timers.Timer = New System.Timers.Timer()
    ''' <summary>
    ''' boolPulsacionLarga and boolPulsacionDoble mean that timer is running. pulsacionLarga and
    ''' pulsacionDoble mean that press was already reported. buttonJalvaRioDown = -1 means no
    ''' button is captured.
    ''' </summary>
    Private boolPulsacionLarga As Boolean = False 'Para ver que fue un click normal
    Private boolPulsacionDoble As Boolean = False
    Private pulsacionLarga As Boolean = False 'Si hay una pulsacion larga en ejecucion
    Private pulsacionDoble As Boolean = False
    Private buttonJalvaRioDown As Integer = -1

    ''' <summary>
    ''' Tracks press patterns from the bits that differ between oldmax and signal. A press (bit 0 to
    ''' 1) captures the whole signal value, not a bit index, in buttonJalvaRioDown; if the
    ''' double-click window is open it reports a double press, otherwise it starts the long-press
    ''' timer. A release stops the long timer and, unless a long or double press was already
    ''' reported, opens the double-click window. Example with signal 1: press, release within 500
    ''' ms, no press for 200 ms gives 1; a second press inside 200 ms gives 3; holding 500 ms gives
    ''' 7.
    ''' </summary>
    Public Sub LanzarEventosJalvaRio(ByVal signal As Integer, ByVal oldmax As Integer)
        Try
            Dim i As Integer
            Dim Change As Integer = oldmax Xor signal
            For i = 0 To m_NumeroTeclas - 1
                If (BTF(Change, i) <> 0) Then 'Si hubo cambio en ese botón
                    If BTF(oldmax, i) = 1 Then 'Si el botón que ha cambiado estaba a 1
                        ' A release before TIEMPO_LARGA cancels the pending long press.
                        If boolPulsacionLarga Then
                            boolPulsacionLarga = False
                            timerLongClick.Stop()
                        End If
                        ' The window is reopened only when no double press is pending or reported,
                        ' so the release that ends a double click does not schedule an extra
                        ' single press.
                        If Not boolPulsacionLarga And Not pulsacionLarga Then
                            timerDoubleClick.Stop()
                            If Not boolPulsacionDoble And Not pulsacionDoble Then
                                timerDoubleClick.Enabled = True
                                timerDoubleClick.Start()
                                boolPulsacionDoble = True
                            End If
                        End If
                        If pulsacionDoble Then
                            timerDoubleClick.Stop()
                            pulsacionDoble = False
                        End If
                        If pulsacionLarga Then
                            pulsacionLarga = False
                            RaiseEvent PUp(Me, CInt(Math.Pow(2, 2 + Math.Pow(buttonJalvaRioDown, 2)) - 1), CInt(Math.Pow(2, 2 + Math.Pow(buttonJalvaRioDown, 2)) - 1))
                            buttonJalvaRioDown = -1
                        End If
                    Else
                        ' Keeps the first captured value until it is reset to -1, so another
                        ' change in the meantime does not replace it.
                        If buttonJalvaRioDown = -1 Then
                            buttonJalvaRioDown = signal
                        End If
                        If boolPulsacionDoble Then
                            boolPulsacionDoble = False
                            timerDoubleClick.Stop()
                            pulsacionDoble = True
                            Console.WriteLine("Pulsacion doble " & buttonJalvaRioDown)
                            ' Double code 2^(1 + b²) − 1 is 3 for b = 1 and 31 for b = 2. The
                            ' sleeps run on the reader thread, so no report is read for about 300
                            ' ms.
                            RaiseEvent PDown(Me, CInt(Math.Pow(2, 1 + Math.Pow(buttonJalvaRioDown, 2)) - 1), CInt(Math.Pow(2, 1 + Math.Pow(buttonJalvaRioDown, 2)) - 1))
                            Thread.Sleep(TIEMPO_DOBLE)
                            RaiseEvent PUp(Me, CInt(Math.Pow(2, 1 + Math.Pow(buttonJalvaRioDown, 2)) - 1), CInt(Math.Pow(2, 1 + Math.Pow(buttonJalvaRioDown, 2)) - 1))
                            System.Threading.Thread.Sleep(100)
                            buttonJalvaRioDown = -1
                        End If
                        ' pulsacionDoble blocks the long timer, so holding the second press of a
                        ' double click is not also reported as long.
                        If Not boolPulsacionLarga And Not pulsacionDoble Then
                            timerLongClick.Enabled = True
                            timerLongClick.Start()
                            boolPulsacionLarga = True
                        End If
                    End If
                End If
            Next

        Catch ex As Exception
            CLogFile.addError(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Each bit of oldmax Xor signal below m_NumeroTeclas is a changed button: PUp if it was set
    ''' before, PDown if not, with 2^i as pedalActual and the new signal as pedalesPulsados.
    ''' Example: oldmax 1 and signal 6 give Change 7, so the events are PUp(1, 6), PDown(2, 6) and
    ''' PDown(4, 6), in that order.
    ''' </summary>
    Public Sub LanzarEventos(ByVal signal As Integer, ByVal oldmax As Integer)
        Try
            Dim i As Integer
            Dim Change As Integer = oldmax Xor signal
            For i = 0 To m_NumeroTeclas - 1
                If (BTF(Change, i) <> 0) Then 'Si hubo cambio en ese botón
                    If BTF(oldmax, i) = 1 Then 'Si el botón que ha cambiado estaba a 1
                        RaiseEvent PUp(Me, CInt(2 ^ i), signal)
                    Else 'si estaba a cero
                        RaiseEvent PDown(Me, CInt(2 ^ i), signal)
                    End If
                End If
            Next
        Catch ex As Exception
            CLogFile.addError(ex)
        End Try

    End Sub

    ''' <summary>
    ''' Report-type value passed to HidP_GetValueCaps to ask about input reports.
    ''' </summary>
    Friend Const HidP_Input As Short = 0

    ''' <summary>
    ''' Filled in place by HidP_GetCaps through GetDeviceCapabilities; EjecucionHilo reads
    ''' InputReportByteLength from it.
    ''' </summary>
    Friend Capabilities As HIDP_CAPS

    ''' <summary>
    ''' Field order and the 17-short Reserved array follow the native HIDP_CAPS layout under
    ''' sequential marshalling, so HidP_GetCaps can fill it; reordering or resizing fields would
    ''' shift every later value.
    ''' </summary>
    <StructLayout(LayoutKind.Sequential)> _
    Friend Structure HIDP_CAPS
        Friend Usage As Short
        Friend UsagePage As Short
        Friend InputReportByteLength As Short
        Friend OutputReportByteLength As Short
        Friend FeatureReportByteLength As Short
        <MarshalAs(UnmanagedType.ByValArray, SizeConst:=17)> Public Reserved() As Short
        Friend NumberLinkCollectionNodes As Short
        Friend NumberInputButtonCaps As Short
        Friend NumberInputValueCaps As Short
        Friend NumberInputDataIndices As Short
        Friend NumberOutputButtonCaps As Short
        Friend NumberOutputValueCaps As Short
        Friend NumberOutputDataIndices As Short
        Friend NumberFeatureButtonCaps As Short
        Friend NumberFeatureValueCaps As Short
        Friend NumberFeatureDataIndices As Short
    End Structure

    ''' <summary>
    ''' Gets the preparsed data for the handle, has HidP_GetCaps write into the Capabilities field,
    ''' and on a nonzero result queries the input value caps into a byte array. The preparsed data
    ''' is freed in Finally whenever it was obtained. The value returned is whatever Capabilities
    ''' holds afterwards, so a failed call leaves its earlier contents.
    ''' </summary>
    Friend Function GetDeviceCapabilities(ByVal hidHandle As SafeFileHandle) As HIDP_CAPS

        Dim Result As Integer

        Dim PreparsedData As IntPtr
        Dim Success As Boolean

        Try

            Success = HidD_GetPreparsedData(hidHandle, PreparsedData)
            Result = HidP_GetCaps(PreparsedData, Capabilities)

            If Not Result = 0 Then
                Dim ValueCaps As Byte()
                Dim NumberOfValueCaps As Integer


                NumberOfValueCaps = Capabilities.NumberInputValueCaps
                ' Each HIDP_VALUE_CAPS structure takes 72 bytes.
                ReDim ValueCaps(NumberOfValueCaps * 72 - 1)

                Result = HidP_GetValueCaps(HidP_Input, ValueCaps, NumberOfValueCaps, PreparsedData)

                Result = HidP_GetValueCaps(HidP_Input, ValueCaps, NumberOfValueCaps, PreparsedData)

            End If


        Catch ex As Exception

            CLogFile.addError(ex)

        Finally
            If Not PreparsedData = IntPtr.Zero Then
                Success = HidD_FreePreparsedData(PreparsedData)
            End If
        End Try
        Return Capabilities
    End Function

    ''' <summary>
    ''' SetLastError on these declarations lets callers read the Win32 error through
    ''' Marshal.GetLastWin32Error.
    ''' </summary>
    <DllImport("hid.dll", SetLastError:=True)> _
    Public Shared Function HidD_FreePreparsedData( _
    ByVal PreparsedData As IntPtr) _
    As Boolean
    End Function

    <DllImport("hid.dll", SetLastError:=True)> _
    Public Shared Function HidD_GetPreparsedData( _
    ByVal HidDeviceObject As SafeFileHandle, _
    ByRef PreparsedData As IntPtr) _
    As Boolean
    End Function

    <DllImport("hid.dll", SetLastError:=True)> _
    Friend Shared Function HidP_GetCaps( _
    ByVal PreparsedData As IntPtr, _
    ByRef Capabilities As HIDP_CAPS) _
    As Integer
    End Function

    <DllImport("hid.dll", SetLastError:=True)> _
    Public Shared Function HidP_GetValueCaps( _
    ByVal ReportType As Integer, _
    ByVal ValueCaps As Byte(), _
    ByRef ValueCapsLength As Integer, _
    ByVal PreparsedData As IntPtr) _
    As Integer
    End Function

End Class
