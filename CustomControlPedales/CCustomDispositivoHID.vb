' Base class for HID devices that are read through an overlapped Win32 file handle. Conectar opens
' the device path, fills Capabilities through GetDeviceCapabilities, raises PConectado and starts
' a background thread running EjecucionHilo. That thread reads one input report at a time, sized
' by Capabilities.InputReportByteLength, and passes each to lanzar, which raises InformeRecibido.
' m_Conectado is the shared stop flag: Desconectar clears it, the loop exits on its next check and
' the thread's Finally closes the device handle.
Imports Microsoft.Win32.SafeHandles.SafeFileHandle
Imports Microsoft.Win32.SafeHandles
Imports System.Threading
Imports System

Public MustInherit Class CCustomDispositivoHID
    Inherits CCustomDispositivoUSB
    ''' <summary>
    ''' Set by subclasses and sent with PConectado and PDesconectado so listeners can tell which
    ''' kind of device changed state.
    ''' </summary>
    Protected m_tipoUSB As TipoUSB
    Protected m_NumeroTeclas As Integer

    Public MustOverride Property SeñalAntigua As Integer
    Public MustOverride Function ConvertirSeñal(bufferRecibido As Byte()) As Integer

    Public Sub New(ByVal Vid As String, ByVal Pid As String)
        MyBase.New(Vid, Pid)
    End Sub

    Public Event PDown(tipo As TipoUSB, pedalActual As Integer, pedalesPulsados As Integer)
    Public Event PUp(tipo As TipoUSB, pedalActual As Integer, pedalesPulsados As Integer)
    Public Event PPress(tipo As CCustomDispositivoHID, b As Byte())
    Public Event InformeRecibido(tipo As CCustomDispositivoHID, b As Byte())
    Public Event PConectado(tipo As TipoUSB)
    Public Event PDesconectado(sender As CCustomDispositivoHID, tipo As TipoUSB)

    Public Overridable Sub modificacion(ByVal bool As Boolean)

    End Sub

    Public Overrides Sub Conectar()
        Try
            ' The flag is set before opening, so a repeated call while connected does nothing. It
            ' is cleared again if the handle is invalid.
            If m_Conectado = False Then
                m_Conectado = True

                'GENERIC_READ Or GENERIC_WRITE, compartido en lectura y escritura, OPEN_EXISTING, FILE_FLAG_OVERLAPPED
                m_Handle = FileIO.CreateFile(m_DevicePath, &HC0000000UI, 3, Nothing, FileIO.OPEN_EXISTING, FileIO.FILE_FLAG_OVERLAPPED, 0)

                'si tenemos un handle válido, comenzaremos a leer input reports:
                If m_Handle.IsInvalid = False Then
                    m_Tipo = 0
                    ' Capabilities must be filled before the thread starts, because EjecucionHilo
                    ' sizes every read buffer from its InputReportByteLength.
                    Capabilities = GetDeviceCapabilities(m_Handle)

                    RaiseEvent PConectado(m_tipoUSB)
                Else
                    m_Conectado = False
                End If

                If HandleDispositivo.IsInvalid = False Then
                    ' The read thread takes the interface culture from settings, so
                    ' culture-dependent work done in event handlers on that thread matches the UI.
                    Dim Cultura As New Globalization.CultureInfo(My.Settings.LenguaInterfaz)

                    m_HiloEjecucion = New Threading.Thread(AddressOf EjecucionHilo)
                    With m_HiloEjecucion
                        .CurrentCulture = Cultura
                        .CurrentUICulture = Cultura
                        .IsBackground = True
                        .Start()
                    End With '' m_Hilo
                End If

            End If
        Catch ex As Exception
            LogFile.CLogFile.addError(ex)
        End Try
    End Sub

    Public Overrides Sub Desconectar()
        Try
            ' This only clears the stop flag. The read thread can still be waiting for up to two
            ' seconds before it sees the flag and closes the handle.
            If m_Conectado = True Then
                m_Conectado = False
                RaiseEvent PDesconectado(Me, m_tipoUSB)
            End If
        Catch ex As Exception
            LogFile.CLogFile.addError("CDispositivoInfinity - Desconectar", ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Splits Dato into bits by subtracting powers of two from the largest down, then returns
    ''' c(Bit). For Dato 10: 10 &gt; 7 leaves 2 and sets c(3), then 2 &gt; 1 leaves 0 and sets c(1),
    ''' so BTF(10,3) is 1 and BTF(10,2) is 0. With the default length the array holds c(0) to c(7),
    ''' so Dato must stay within 0 to 255 and Bit within 0 to 7.
    ''' </summary>
    Public Shared Function BTF(Dato As Integer, Bit As Integer, Optional bytelength As Integer = 7) As Integer
        Dim c(bytelength) As Integer

        If Dato > 1023 Then Dato = Dato - 1024 : c(10) = 1
        If Dato > 511 Then Dato = Dato - 512 : c(9) = 1
        If Dato > 255 Then Dato = Dato - 256 : c(8) = 1
        If Dato > 127 Then Dato = Dato - 128 : c(7) = 1
        If Dato > 63 Then Dato = Dato - 64 : c(6) = 1
        If Dato > 31 Then Dato = Dato - 32 : c(5) = 1
        If Dato > 15 Then Dato = Dato - 16 : c(4) = 1
        If Dato > 7 Then Dato = Dato - 8 : c(3) = 1
        If Dato > 3 Then Dato = Dato - 4 : c(2) = 1
        If Dato > 1 Then Dato = Dato - 2 : c(1) = 1
        If Dato > 0 Then Dato = Dato - 1 : c(0) = 1
        Return c(Bit)
    End Function

    ''' <summary>
    ''' Returns the index of the highest set bit of a byte value. For example, 40 gives 5 because 40
    ''' &gt; 31 but not &gt; 63. Zero or a negative value gives -1, and anything above 255 gives 7.
    ''' </summary>
    Public Shared Function BitMasAlto(ByVal Dato As Integer) As Integer
        If Dato > 127 Then Return 7
        If Dato > 63 Then Return 6
        If Dato > 31 Then Return 5
        If Dato > 15 Then Return 4
        If Dato > 7 Then Return 3
        If Dato > 3 Then Return 2
        If Dato > 1 Then Return 1
        If Dato > 0 Then Return 0
        Return -1
    End Function

    ''' <summary>
    ''' Reads one input report per pass while m_Conectado is true and hands each one to lanzar.
    ''' This runs on its own thread, so InformeRecibido handlers that touch Windows Forms controls must
    ''' marshal back to the UI thread.
    ''' </summary>
    Public Sub EjecucionHilo()

        Try

            Dim contador As Integer = 0
            Dim respuesta As Integer = 0
            Dim lectura As Integer = 0
            While m_Conectado
                Dim deviceDataPtr As IntPtr

                ' Each pass creates a new manual-reset event that starts unsignalled and is
                ' signalled when the overlapped read completes.
                lectura = FileIO.CreateEvent(Nothing, True, False, vbNullString)

                Dim Pending As New NativeOverlapped()
                Pending.EventHandle = lectura ' Entero lectura, Evento de carga

                Dim Buffer() As Byte = Nothing
                Dim BufferLen As Integer = Capabilities.InputReportByteLength

                Array.Resize(Buffer, BufferLen)

                For Count As Integer = 0 To Buffer.Length - 1
                    Buffer(Count) = 0
                Next
                ' The report goes into unmanaged memory because an overlapped read can finish
                ' after ReadFile returns. The managed Buffer is copied out only once the read has
                ' completed.
                deviceDataPtr = System.Runtime.InteropServices.Marshal.AllocHGlobal(BufferLen)
                System.Runtime.InteropServices.Marshal.Copy(Buffer, 0, deviceDataPtr, BufferLen)

                Dim Ok As Boolean = False

                Ok = FileIO.ReadFile(m_Handle, deviceDataPtr, Buffer.Length, 1, Pending) 'La variable Ok verifica la Lectura del Dispositivo

                If Not Ok Then
                    ' A read that did not finish at once gets two seconds. A result of 0 means the
                    ' event was signalled, 258 is WAIT_TIMEOUT and 128 is WAIT_ABANDONED. Every
                    ' outcome other than 0 cancels the pending read before this pass frees the
                    ' buffer.
                    respuesta = FileIO.WaitForSingleObject(lectura, 2000)
                    Select Case respuesta
                        Case 0
                            Ok = True
                        Case 258 'TimeOut
                            FileIO.CancelIo(m_Handle)
                        Case 128
                            FileIO.CancelIo(m_Handle)
                        Case Else
                            FileIO.CancelIo(m_Handle)

                    End Select '' respuesta
                End If

                If Ok = True Then
                    ' Only a completed read is copied back and passed on. A timed-out pass raises
                    ' nothing, and the loop simply tries again.
                    System.Runtime.InteropServices.Marshal.Copy(deviceDataPtr, Buffer, 0, BufferLen)
                    Me.lanzar(Buffer)
                End If
                System.Runtime.InteropServices.Marshal.FreeHGlobal(deviceDataPtr)
                ' The event is closed each pass so a new one can be made next time. The wrapper is
                ' told it does not own the handle, so this call is the one that closes it.
                FileIO.CloseHandle(New SafeFileHandle(New IntPtr(lectura), False))

            End While


        Catch ex As Exception
            LogFile.CLogFile.addError(ex)
        Finally
            ' Runs when the loop ends or throws, so the next Conectar opens a fresh handle.
            FileIO.CloseHandle(m_Handle)
        End Try
    End Sub

    Public Sub lanzar(b As Byte())
        Try
            RaiseEvent InformeRecibido(Me, b)
        Catch ex As Exception
            ' Exceptions from InformeRecibido handlers are logged here, so a failing handler does
            ' not end the read loop.
            LogFile.CLogFile.addError(ex.ToString)
        End Try
    End Sub

    Public Sub LanzarEventos(signal As Integer, oldmax As Integer)

        Try
        Catch ex As Exception
            LogFile.CLogFile.addError(ex)
        End Try
    End Sub

    'Mediante estas estructura definimos las características del dispositivo HID, recogidas del fichero de cabecera hid.h:
    Friend Structure HIDP_CAPS
        Friend Usage As Short
        Friend UsagePage As Short
        Friend InputReportByteLength As Short
        Friend OutputReportByteLength As Short
        Friend FeatureReportByteLength As Short
        ''' <summary>
        ''' Reserved is marshalled as 17 inline shorts so the managed structure keeps the native
        ''' field offsets and size.
        ''' </summary>
        <System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.ByValArray, sizeconst:=17)>
        Public Reserved() As Short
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
    End Structure 'HIDP_CAPS

    ''---------
    '' imports
    ''---------

    ''' <summary>
    ''' para liberar recursos
    ''' </summary>
    Public Declare Function HidD_FreePreparsedData Lib "hid.dll" (ByVal PreparsedData As IntPtr) As Boolean

    ''' <summary>
    ''' para obtener una referencia a un buffer de memoria con información sobre el teclado/dispositivo
    ''' </summary>
    Public Declare Function HidD_GetPreparsedData Lib "hid.dll" (ByVal HidDeviceObject As Microsoft.Win32.SafeHandles.SafeFileHandle, ByRef PreparsedData As IntPtr) As Boolean

    ''' <summary>
    ''' para obtener información sobre el dispositivo del buffer guardado mediante HidD_GetPreparsedData
    ''' </summary>
    Friend Declare Function HidP_GetCaps Lib "hid.dll" (ByVal PreparsedData As IntPtr, ByRef Capabilities As HIDP_CAPS) As Integer

    Public Declare Function HidP_GetValueCaps Lib "hid.dll" (ByVal ReportType As Integer, ByVal ValueCaps As Byte(), ByRef ValueCapsLength As Integer, ByVal PreparsedData As IntPtr) As Integer

    '' constantes:
    Friend Const HidP_Input As Short = 0

    ''' <summary>
    ''' Filled by reference inside GetDeviceCapabilities and read by EjecucionHilo on the read
    ''' thread.
    ''' </summary>
    Friend Capabilities As HIDP_CAPS ' son las características del dispositivo que utilizaremos más tarde

    Friend Function GetDeviceCapabilities(ByVal hidHandle As Microsoft.Win32.SafeHandles.SafeFileHandle) As HIDP_CAPS
        Dim ok As Boolean
        Dim preparsedData As IntPtr

        Try


            ok = HidD_GetPreparsedData(hidHandle, preparsedData)

            ' HidP_GetCaps writes straight into the Capabilities field. Its success status is a
            ' nonzero value, which the check below relies on.
            Dim result As Integer = HidP_GetCaps(preparsedData, Capabilities)

            If result <> 0 Then
                ' Get the Input Value Capabilities Buffer. 
                Dim icapsLength As Integer = Capabilities.NumberInputValueCaps
                ' Each HIDP_VALUE_CAPS structure takes 72 bytes.
                Dim vCapsBuffer(icapsLength * 72 - 1) As Byte

                result = HidP_GetValueCaps(HidP_Input, vCapsBuffer, icapsLength, preparsedData)

                result = HidP_GetValueCaps(HidP_Input, vCapsBuffer, icapsLength, preparsedData)
            End If

        Catch ex As Exception
            LogFile.CLogFile.addError(ex)
        Finally
            ' The preparsed data is freed even when the calls above throw, but only if
            ' HidD_GetPreparsedData set a pointer.
            If preparsedData <> IntPtr.Zero Then
                ok = HidD_FreePreparsedData(preparsedData)
            End If
        End Try

        Return Capabilities
    End Function 'GetDeviceCapabilities

End Class
