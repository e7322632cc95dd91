' Scans the HID device interfaces that Windows reports as present, using SetupAPI, and matches
' each device path against a table of supported pedal devices. Matches go into a connected list,
' which always starts with a CDispositivoTeclas entry. Every supported device is then told to
' connect or disconnect according to that list. Pedal press, release, connect and disconnect
' events from each supported device are re-raised as this class's own events. Callers construct
' the class with the supported-device table, call EncontrarDispositivo to (re)scan, and read
' ListaDispositivos.
Imports System.Runtime.InteropServices

Public Class CDispositivosConectados

#Region "Declaraciones"
    ''' <summary>
    ''' EncontrarDispositivo compares the handle returned by SetupDiGetClassDevs with this value to
    ''' decide whether enumeration can proceed.
    ''' </summary>
    Private Const INVALID_HANDLE_VALUE As Integer = -1
    ''' <summary>
    ''' Combined with DIGCF_PRESENT this gives &amp;H12, so only devices currently plugged in are
    ''' listed, and the GUID is treated as a device interface class.
    ''' </summary>
    Private Const DIGCF_DEVICEINTERFACE As Integer = &H10
    Private Const DIGCF_PRESENT As Integer = 2
    ''' <summary>
    ''' Length of the lookup key cut from the device path just after the first '#'. For a path
    ''' containing "#vid_1234&amp;pid_5678#", the 17 characters taken are "vid_1234&amp;pid_5678".
    ''' </summary>
    Private Const FORMATSTRING_LENGTH As Int32 = 17
    Private Declare Function CloseHandle Lib "kernel32" (ByVal hObject As Integer) As Integer
    Private Declare Function CreateFile Lib "kernel32" Alias "CreateFileA" _
   (ByVal lpFileName As String, ByVal dwDesiredAccess As Integer _
   , ByVal dwShareMode As Integer, ByVal lpSecurityAttributes As Integer _
   , ByVal dwCreationDisposition As Integer, ByVal dwFlagsAndAttributes As Integer _
   , ByVal hTemplateFile As Integer) As Integer
    ''' <summary>
    ''' Returns a device information set that must be released with SetupDiDestroyDeviceInfoList.
    ''' The enumeration call below returns False once memberIndex passes the last interface, which
    ''' ends the scan loop.
    ''' </summary>
    <DllImport("setupapi.dll", CharSet:=CharSet.Auto)> _
    Private Shared Function SetupDiGetClassDevs(ByRef ClassGuid As Guid, _
       ByVal Enumerator As String, _
       ByVal hwndParent As Integer, _
       ByVal Flags As Integer) As IntPtr
    End Function

    ' API function
    <DllImport("setupapi.dll")> _
    Private Shared Function SetupDiEnumDeviceInterfaces(ByVal hDevInfo As IntPtr,
                                                        ByVal devinfo As Integer,
                                                        ByVal interfaceClassGuid As IntPtr,
                                                        ByVal memberIndex As Integer,
                                                        <Out()> ByRef deviceInterfaceData As FileIO.SP_DEVICE_INTERFACE_DATA) As Boolean
    End Function
    ' API function
    <DllImport("setupapi.dll", CharSet:=CharSet.Auto)> _
    Private Shared Function SetupDiGetDeviceInterfaceDetail(ByVal hDevInfo As IntPtr _
       , <MarshalAs(UnmanagedType.Struct)> ByRef deviceInterfaceData As FileIO.SP_DEVICE_INTERFACE_DATA _
       , ByVal deviceInterfaceDetailData As IntPtr, ByVal deviceInterfaceDetailDataSize As Integer _
       , <Out()> ByRef requiredSize As Integer _
       , ByVal deviceInfoData As IntPtr) As Boolean
    End Function

    <DllImport("setupapi.dll", CharSet:=CharSet.Auto)> _
    Private Shared Function SetupDiDestroyDeviceInfoList(ByVal DeviceInfoSet As IntPtr) As Boolean
    End Function

    ''' <summary>
    ''' Rebuilt on every scan. ListaDispositivos hands out this same instance, so callers holding it
    ''' see it cleared and refilled by the next scan.
    ''' </summary>
    Private m_ListaConectados As List(Of CDispositivoHID)
    ''' <summary>
    ''' Lookup table whose keys are the 17-character path keys. Its values are relied on to be
    ''' CDispositivoUSB, because the loops below cast them to that type.
    ''' </summary>
    Private m_DispositivosSoportados As CDispositivosSoportados
    Private m_handle As Int32 = 0
    Private m_EncontradoPedalInfinity As Boolean = False
    Private WithEvents m_dispositivoInfinity As CDispositivoHID
    Private m_HiloInfinity As System.Threading.Thread

    Public Event PedalPulsado(ByVal dispositivo As CDispositivoHID, ByVal pedalActual As Int32, ByVal pedalesPulsados As Int32)
    Public Event PedalSoltado(ByVal dispositivo As CDispositivoHID, ByVal pedalActual As Int32, ByVal pedalesPulsados As Int32)
    Public Event PedalConectado(ByVal dispositivo As CDispositivoUSB)
    Public Event PedalNoConectado(ByVal dispositivo As CDispositivoUSB)
    Public Event JalvaRioNoConectado()
#End Region

#Region "Constructores y destructores"
    ''' <summary>
    ''' Handlers are attached once, for the devices in the table at construction time. Devices added
    ''' to the table later are not relayed.
    ''' </summary>
    Public Sub New(ByVal dispositivosSoportados As CDispositivosSoportados)
        m_ListaConectados = New List(Of CDispositivoHID)
        m_DispositivosSoportados = dispositivosSoportados
        For Each dispositivo As CDispositivoHID In m_DispositivosSoportados.Lista.Values
            AddHandler dispositivo.PUp, AddressOf PUp
            AddHandler dispositivo.PDown, AddressOf PDown
            AddHandler dispositivo.PConectado, AddressOf Dispositivo_Conectado
            AddHandler dispositivo.PDesconectado, AddressOf Dispositivo_Desconectado
        Next
    End Sub

#End Region

#Region "Métodos"
    ''' <summary>
    ''' Stores the interface language setting, then performs the scan. Any exception is logged and
    ''' swallowed, so the connected list may be left partly filled.
    ''' </summary>
    Public Sub EncontrarDispositivo(ByVal lengua As String)
        Try
            My.Settings.LenguaInterfaz = lengua
            My.Settings.Save()
            Dim GUID_DEVINTERFACE_HID As Guid = Nothing
            GUID_DEVINTERFACE_HID = FileIO.GUID_DEVINTERFACE_HID
            Dim hDevInfo As IntPtr = IntPtr.Zero
            LogFile.CLogFile.addDebug("Startup procces 17DA")
            m_ListaConectados.Clear()
            ' The keyboard-based device is always listed first, whether or not any HID pedal is
            ' found.
            m_ListaConectados.Add(New CDispositivoTeclas)
            LogFile.CLogFile.addDebug("Startup procces 17DB")
            hDevInfo = SetupDiGetClassDevs(GUID_DEVINTERFACE_HID, Nothing, 0, (DIGCF_PRESENT Or DIGCF_DEVICEINTERFACE)) 'Obtenemos el identificador hDevInfo que nos da acceso a la información
            LogFile.CLogFile.addDebug("Startup procces 17DC")
            If hDevInfo <> New IntPtr(INVALID_HANDLE_VALUE) Then
                Dim HayMasDispositivos As Boolean = True
                Dim dwMemberIndex As Integer = 0
                Dim deviceInterfaceData As New FileIO.SP_DEVICE_INTERFACE_DATA()
                ' SetupAPI rejects the structure unless cbSize holds its exact marshalled size
                ' before the first enumeration call.
                deviceInterfaceData.cbSize = Marshal.SizeOf(deviceInterfaceData)
                deviceInterfaceData.InterfaceClassGuid = Nothing
                deviceInterfaceData.Reserved = IntPtr.Zero
                deviceInterfaceData.Flags = 0
                Dim p As IntPtr
                Dim ptrsTDevInfo As IntPtr
                LogFile.CLogFile.addDebug("Startup procces 17DD")
                Do While HayMasDispositivos
                    ' The interface GUID is copied to unmanaged memory for each call and freed
                    ' right after it, so no buffer outlives a loop iteration.
                    p = Marshal.AllocHGlobal(Marshal.SizeOf(GUID_DEVINTERFACE_HID))
                    Marshal.StructureToPtr(GUID_DEVINTERFACE_HID, p, True)
                    HayMasDispositivos = SetupDiEnumDeviceInterfaces(hDevInfo, 0, p, dwMemberIndex, deviceInterfaceData) 'Empezamos a enumerar los dispositivos del sistema
                    Marshal.FreeHGlobal(p)
                    If HayMasDispositivos Then
                        'le pasamos la información obtenida anteriormente (code and GUID)
                        Dim dwBufferSize As Integer = 0
                        ' Sizing call: with no buffer it only reports the required byte count in
                        ' dwBufferSize. Its result is ignored because it is expected to fail for
                        ' lack of a buffer.
                        SetupDiGetDeviceInterfaceDetail(hDevInfo, deviceInterfaceData, IntPtr.Zero, 0, dwBufferSize, IntPtr.Zero)

                        Dim Tmp As FileIO.SP_DEVINFO_DATA

                        'Initialize Tempdevinfo- here we are using SP_DEVINFO_DATA
                        Tmp = New FileIO.SP_DEVINFO_DATA()
                        ' SP_DEVINFO_DATA also needs cbSize set, or the detail call below fails.
                        Tmp.cbSize = Marshal.SizeOf(Tmp)
                        Tmp.ClassGuid = System.Guid.Empty
                        Tmp.DevInst = 0
                        Tmp.Reserved = IntPtr.Zero

                        'Copia de la informacion obtenida
                        'al i-esimo Elemento de DeviceInfoSet
                        Dim DataStructure As FileIO.SP_DEVICE_INTERFACE_DETAIL_DATA = New FileIO.SP_DEVICE_INTERFACE_DETAIL_DATA()
                        ' Use a hard coded 8 in x64 mode as cbSize of FileIO.SP_DEVICE_INTERFACE_DETAIL_DATA
                        If (IntPtr.Size = 8) Then
                            ' cbSize describes only the fixed header, not the whole buffer. On
                            ' 64-bit it is 8 because of alignment. On 32-bit it is 4 plus one
                            ' character, for example 4 + 2 = 6 with Unicode.
                            DataStructure.cbSize = 8
                        Else
                            '  In 32bit mode, the structure size is 4 bytes plus the size of one character
                            DataStructure.cbSize = 4 + Marshal.SystemDefaultCharSize
                        End If
                        DataStructure.DevicePath = "" 'el path del dispositivo hid (por si quisiéramos comprobar que no se trata de un ratón o teclado, ya que es muy probable que el modo consumidor sea incompatible con las funciones usadas
                        ptrsTDevInfo = Marshal.AllocHGlobal(Marshal.SizeOf(Tmp)) 'Se reserva memoria para la estructura tDevInfo
                        Marshal.StructureToPtr(Tmp, ptrsTDevInfo, True)
                        ' The buffer is sized from the managed structure, while the call below
                        ' reports dwBufferSize as its length.
                        Dim ptrDataDetail As IntPtr = Marshal.AllocHGlobal(Marshal.SizeOf(GetType(FileIO.SP_DEVICE_INTERFACE_DETAIL_DATA)))
                        Marshal.StructureToPtr(DataStructure, ptrDataDetail, True)
                        Dim resultBase As Boolean = False
                        ' Second call: fills in the device path and the device instance data for
                        ' the interface at dwMemberIndex.
                        resultBase = SetupDiGetDeviceInterfaceDetail(hDevInfo, deviceInterfaceData, ptrDataDetail, dwBufferSize, dwBufferSize, ptrsTDevInfo)
                        If resultBase Then
                            'completamos con más información (el path, el PID, el VID...)
                            ' higo lo que se comenta en el article de la MSDN (http://msdn.microsoft.com/library/default.asp?url=/library/en-us/hardware/hardware/obtaining_a_device_instance_id.asp)
                            DataStructure = CType(Marshal.PtrToStructure(ptrDataDetail, GetType(FileIO.SP_DEVICE_INTERFACE_DETAIL_DATA)),  _
                                FileIO.SP_DEVICE_INTERFACE_DETAIL_DATA)
                            ' Reads the filled structures back from unmanaged memory before the
                            ' path is used to look up the device.
                            Tmp = CType(Marshal.PtrToStructure(ptrsTDevInfo, GetType(FileIO.SP_DEVINFO_DATA)), FileIO.SP_DEVINFO_DATA)
                            AlmacenarDispositivosConectados(hDevInfo, DataStructure, Tmp)
                        End If
                        ' Both buffers are freed each iteration, whether or not the detail call
                        ' succeeded.
                        Marshal.FreeHGlobal(ptrsTDevInfo)
                        Marshal.FreeHGlobal(ptrDataDetail)
                    End If
                    ' The index advances even when the detail call fails, so an interface whose
                    ' details cannot be read is skipped rather than retried.
                    dwMemberIndex += 1
                Loop
                ' Connect and disconnect decisions are made only after a valid handle has been
                ' fully enumerated.
                ComprobarEstado()
            End If
            SetupDiDestroyDeviceInfoList(hDevInfo) 'Se limpia la memoria reservada llamando al método de destrucción de la memoria
            CloseHandle(m_handle)  'Se cierra el handle una vez ya no quedan más dispositivos
        Catch ex As Exception
            LogFile.CLogFile.addError(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Derives the key from the path and records the device as connected if it is supported. A path
    ''' too short for the key makes Substring throw; the error is logged and False returned. If the
    ''' path has no '#', IndexOf gives -1, so the key starts at position 0.
    ''' </summary>
    Private Function AlmacenarDispositivosConectados(ByVal DeviceInfoSet As IntPtr, ByVal DataDetail As FileIO.SP_DEVICE_INTERFACE_DETAIL_DATA _
     , ByVal infodata As FileIO.SP_DEVINFO_DATA) As Boolean
        Try
            Dim nuevos As Boolean = False
            Dim nombre As String = ""
            nombre = DataDetail.DevicePath.Substring((DataDetail.DevicePath.IndexOf("#") + 1), FORMATSTRING_LENGTH)
            Dim dispositivo As CDispositivoUSB = CType(m_DispositivosSoportados.Lista(nombre), CDispositivoUSB)
            ' An empty DevicePathContains accepts any interface with a matching key. Otherwise the
            ' path, uppercased, must contain it, so only an uppercase filter value can ever match.
            If Not dispositivo Is Nothing AndAlso (dispositivo.DevicePathContains = "" Or DataDetail.DevicePath.ToUpper.Contains(dispositivo.DevicePathContains)) Then
                ' The device keeps the path of the last matching interface. Two matching
                ' interfaces with the same key add the same device to the list twice.
                dispositivo.DevicePath = DataDetail.DevicePath
                m_DispositivosSoportados.Lista(nombre) = dispositivo
                m_ListaConectados.Add(dispositivo)
            End If
        Catch ex As Exception
            LogFile.CLogFile.addError(ex)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Each supported device is connected if the scan placed it in the connected list, and
    ''' disconnected otherwise. A failed cast or Conectar call stops the remaining devices from
    ''' being processed; the error is logged.
    ''' </summary>
    Private Sub ComprobarEstado()
        Try
            For Each dispositivo As CDispositivoUSB In m_DispositivosSoportados.Lista.Values
                If m_ListaConectados.Contains(dispositivo) Then
                    LogFile.CLogFile.addDebug("Conectar " + dispositivo.FormatString)
                    dispositivo.Conectar()
                    LogFile.CLogFile.addDebug("Fin Conectar " + dispositivo.FormatString)
                Else
                    dispositivo.Desconectar()
                End If
            Next
        Catch ex As Exception
            LogFile.CLogFile.addError(ex)
        End Try

    End Sub
    ''' <summary>
    ''' Aborts the worker thread only while it is alive. A thread that has already ended keeps its
    ''' reference.
    ''' </summary>
    Public Sub MatarHilos()
        Try
            If Not m_HiloInfinity Is Nothing Then
                If m_HiloInfinity.IsAlive Then
                    m_HiloInfinity.Abort()
                    m_HiloInfinity = Nothing
                End If
            End If
        Catch ex As Exception
            LogFile.CLogFile.addError(ex)
        End Try
    End Sub
#End Region
#Region "Propiedades"
    Public ReadOnly Property ListaDispositivos() As List(Of CDispositivoHID)
        Get
            Return m_ListaConectados
        End Get
    End Property

    ''' <summary>
    ''' Each relay wraps RaiseEvent in Try, so an exception from a subscriber is logged instead of
    ''' reaching the device that raised the original event. PUp maps to PedalSoltado (release).
    ''' </summary>
    Private Sub PUp(ByVal tipo As CDispositivoHID, ByVal pedalActual As Int32, ByVal pedalesPulsados As Int32)
        Try
            RaiseEvent PedalSoltado(tipo, pedalActual, pedalesPulsados)
        Catch ex As Exception
            LogFile.CLogFile.addError(ex)
        End Try
    End Sub

    ''' <summary>
    ''' PDown maps to PedalPulsado (press), passing the current pedal and the pressed-pedals value
    ''' through unchanged.
    ''' </summary>
    Private Sub PDown(ByVal tipo As CDispositivoHID, ByVal pedalActual As Int32, ByVal pedalesPulsados As Int32)
        Try
            RaiseEvent PedalPulsado(tipo, pedalActual, pedalesPulsados)
        Catch ex As Exception
            LogFile.CLogFile.addError(ex)
        End Try
    End Sub

    Private Sub Dispositivo_Conectado(ByVal tipo As CDispositivoUSB)
        Try
            RaiseEvent PedalConectado(tipo)
        Catch ex As Exception
            LogFile.CLogFile.addError(ex)
        End Try
    End Sub

    ''' <summary>
    ''' The TipoUSB argument is dropped; subscribers to PedalNoConectado receive only the device.
    ''' </summary>
    Private Sub Dispositivo_Desconectado(ByVal sender As CDispositivoUSB, ByVal tipo As TipoUSB)
        Try
            RaiseEvent PedalNoConectado(sender)
        Catch ex As Exception
            LogFile.CLogFile.addError(ex)
        End Try
    End Sub

#End Region
End Class
