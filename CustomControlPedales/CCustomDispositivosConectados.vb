' Scans for HID device interfaces that are present, using SetupAPI. Each interface found is
' wrapped in a generic device object keyed by its device path, and that object's pedal, report and
' connection events are passed on as this class's own events. EncontrarDispositivo runs a scan: it
' empties the per-scan list and enumerates the interfaces. AlmacenarDispositivosConectados then
' builds and stores each device. Last, ComprobarEstado marks each remembered device as connected
' or disconnected, depending on whether it turned up in this scan. The path-keyed table lasts
' across scans, while the list is rebuilt every time.
Imports System.Runtime.InteropServices
Imports System.Threading

Imports LogFile.CLogFile
Imports Localization

Public Class CCustomDispositivosConectados

    ''' <summary>
    ''' SetupDiGetClassDevs returns this value when it cannot build the device information set, so
    ''' the scan body is skipped.
    ''' </summary>
    Private Const INVALID_HANDLE_VALUE As Integer = -1
    Private Const DIGCF_DEVICEINTERFACE As Integer = &H10
    Private Const DIGCF_PRESENT As Integer = 2
    ''' <summary>
    ''' Length of a "vid_xxxx&amp;pid_xxxx" segment with four-character ids: 4 + 4 + 1 + 4 + 4 = 17.
    ''' </summary>
    Private Const FORMATSTRING_LENGTH As Integer = 17

    ''' <summary>
    ''' Holds only the devices found by the latest scan, because EncontrarDispositivo clears it
    ''' before enumerating.
    ''' </summary>
    Private m_ListaConectados As List(Of CCustomDispositivoHID)
    ''' <summary>
    ''' Keyed by device path and never cleared. A path found again gets its entry replaced by the
    ''' new object, while paths that have gone stay here so ComprobarEstado can call Desconectar on
    ''' them.
    ''' </summary>
    Private m_DispositivosSoportados As Hashtable

    Private m_handle As Integer = 0
    Private m_EncontradoPedalInfinity As Boolean = False

    'Win Api
    Private Declare Function CloseHandle Lib "kernel32" (ByVal hObject As Integer) As Integer


    Private Declare Function CreateFile Lib "kernel32" Alias "CreateFileA" (ByVal lpFileName As String, ByVal dwDesiredAccess As Integer, ByVal dwShareMode As Integer, ByVal lpSecurityAttributes As Integer, ByVal dwCreationDisposition As Integer, ByVal dwFlagsAndAttributes As Integer, ByVal hTemplateFile As Integer) As Integer

    <DllImport("setupapi.dll", CharSet:=CharSet.Auto)> _
     Private Shared Function SetupDiGetClassDevs(ByRef ClassGuid As Guid, ByVal Enumerator As String, ByVal hwndParent As Integer, ByVal Flags As Integer) As IntPtr
    End Function

    <DllImport("setupapi.dll")> _
     Private Shared Function SetupDiEnumDeviceInterfaces(ByVal hDevInfo As IntPtr, ByVal devinfo As Integer, ByVal interfaceClassGuid As IntPtr, ByVal memberIndex As Integer, <Out()> ByRef deviceInterfaceData As SP_DEVICE_INTERFACE_DATA) As Boolean
    End Function

    <DllImport("setupapi.dll", CharSet:=CharSet.Auto)> _
    Private Shared Function SetupDiGetDeviceInterfaceDetail(ByVal hDevInfo As IntPtr, <MarshalAs(UnmanagedType.Struct)> ByRef deviceInterfaceData As SP_DEVICE_INTERFACE_DATA, ByVal deviceInterfaceDetailData As IntPtr, ByVal deviceInterfaceDetailDataSize As Integer, <Out()> ByRef requiredSize As Integer, ByVal deviceInfoData As IntPtr) As Boolean
    End Function

    <DllImport("setupapi.dll", CharSet:=CharSet.Auto)> _
    Private Shared Function SetupDiDestroyDeviceInfoList(ByVal DeviceInfoSet As IntPtr) As Boolean
    End Function

    Public Sub New()
        m_ListaConectados = New List(Of CCustomDispositivoHID)
        m_DispositivosSoportados = New Hashtable
    End Sub

    ''' <summary>
    ''' Set by ComprobarEstado to a device that turned up in the current scan.
    ''' </summary>
    Private WithEvents m_dispositivoInfinity As CCustomDispositivoHID
    Private m_HiloInfinity As Thread

    Public Event PedalPulsado(ByVal tipo As TipoUSB, ByVal pedalActual As Integer, ByVal pedalesPulsados As Integer)
    Public Event PedalSoltado(ByVal tipo As TipoUSB, ByVal pedalActual As Integer, ByVal pedalesPulsados As Integer)
    Public Event PedalPress(ByVal tipo As CCustomDispositivoHID, ByVal b As Byte())
    Public Event PedalConectado(ByVal tipo As TipoUSB)
    Public Event PedalNoConectado(ByVal tipo As TipoUSB)
    Public Event JalvaRioNoConectado()

    ''' <summary>
    ''' The interface language is saved to user settings before the scan, so the setting is stored
    ''' even if no device is found.
    ''' </summary>
    Public Sub EncontrarDispositivo(ByVal lengua As String)
        Try

            My.Settings.LenguaInterfaz = lengua
            My.Settings.Save()

            Dim deviceInfoSet As IntPtr
            Dim ClassGuid As Guid = New Guid()
            ClassGuid = GUID_DEVINTERFACE_HID
            deviceInfoSet = IntPtr.Zero
            m_ListaConectados.Clear()
            ' The flags add up to &H12, which limits the set to devices that are present now and
            ' that expose the HID interface class.
            deviceInfoSet = SetupDiGetClassDevs(ClassGuid, Nothing, 0, DIGCF_PRESENT + DIGCF_DEVICEINTERFACE)
            If Not deviceInfoSet = New IntPtr(INVALID_HANDLE_VALUE) Then
                Dim reading As Boolean = True
                Dim memberIndex As Integer = 0
                Dim interfaceData As New SP_DEVICE_INTERFACE_DATA
                ' SetupAPI checks cbSize against the structure size, so it must be set before the
                ' first enumeration call.
                interfaceData.cbSize = Marshal.SizeOf(interfaceData)
                interfaceData.InterfaceClassGuid = Guid.Empty
                interfaceData.Reserved = 0
                interfaceData.Flags = 0
                Do While (reading)
                    ' The class GUID is copied into unmanaged memory on each pass and freed right
                    ' after the call, so nothing builds up across iterations.
                    Dim ptrClassData As IntPtr = Marshal.AllocHGlobal(Marshal.SizeOf(ClassGuid))
                    Marshal.StructureToPtr(ClassGuid, ptrClassData, True)
                    ' Returns False once memberIndex is past the last interface, and that False
                    ' value ends the loop.
                    reading = SetupDiEnumDeviceInterfaces(deviceInfoSet, 0, ptrClassData, memberIndex, interfaceData)
                    Marshal.FreeHGlobal(ptrClassData)
                    If (reading) Then
                        Dim requiredSize As Integer = 0
                        ' This call passes no buffer and is made only to learn requiredSize; its
                        ' return value is ignored.
                        SetupDiGetDeviceInterfaceDetail(deviceInfoSet, interfaceData, Nothing, 0, requiredSize, Nothing)
                        Dim info As SP_DEVINFO_DATA = New SP_DEVINFO_DATA()
                        info.cbSize = Marshal.SizeOf(info)
                        info.ClassGuid = Guid.Empty
                        info.DevInst = 0
                        info.Reserved = 0
                        Dim dataDetail As New SP_DEVICE_INTERFACE_DETAIL_DATA
                        ' cbSize must describe only the fixed part of the detail structure: 8 on
                        ' 64-bit processes, and 4 plus the character size (6 with Unicode) on
                        ' 32-bit ones.
                        If IntPtr.Size = 8 Then
                            dataDetail.cbSize = 8
                        Else
                            dataDetail.cbSize = 4 + Marshal.SystemDefaultCharSize
                        End If
                        dataDetail.DevicePath = ""
                        Dim ptrData As IntPtr = Marshal.AllocHGlobal(Marshal.SizeOf(info))
                        Marshal.StructureToPtr(info, ptrData, True)
                        Dim pdaDeviceData As IntPtr = Marshal.AllocHGlobal(Marshal.SizeOf(GetType(SP_DEVICE_INTERFACE_DETAIL_DATA)))
                        Marshal.StructureToPtr(dataDetail, pdaDeviceData, True)

                        Dim funciontrabaja As Boolean = False
                        ' The second call fills in the device path and the device info data; only
                        ' on success are the results read back and stored.
                        funciontrabaja = SetupDiGetDeviceInterfaceDetail(deviceInfoSet, interfaceData, pdaDeviceData, requiredSize, requiredSize, ptrData)
                        If funciontrabaja Then

                            dataDetail = CType(Marshal.PtrToStructure(pdaDeviceData, GetType(SP_DEVICE_INTERFACE_DETAIL_DATA)), SP_DEVICE_INTERFACE_DETAIL_DATA)
                            info = CType(Marshal.PtrToStructure(ptrData, GetType(SP_DEVINFO_DATA)), SP_DEVINFO_DATA)

                            AlmacenarDispositivosConectados(deviceInfoSet, dataDetail, info)
                        End If
                        ' Both buffers are freed whether or not the detail call succeeded.
                        Marshal.FreeHGlobal(ptrData)
                        Marshal.FreeHGlobal(pdaDeviceData)

                    End If
                    memberIndex = memberIndex + 1
                Loop
                ' Runs only when the information set was valid, so a failed scan leaves every
                ' device's connected state as it was.
                ComprobarEstado()
            End If

            SetupDiDestroyDeviceInfoList(deviceInfoSet)

            CloseHandle(m_handle)

        Catch ex As Exception
            addError(ex)
        End Try
    End Sub

    Private Sub ComprobarEstado()
        Try

            ' Walks the table of every device seen so far, not just this scan's list, so a device
            ' that was unplugged gets Desconectar.
            For Each dispositivoUSB As CCustomDispositivoUSB In m_DispositivosSoportados.Values
                Console.WriteLine(dispositivoUSB.DevicePath)
                If m_ListaConectados.Contains(dispositivoUSB) Then
                    ' When several devices are connected, the one visited last stays here;
                    ' Hashtable enumeration order is not defined.
                    m_dispositivoInfinity = dispositivoUSB
                    dispositivoUSB.Conectar()
                Else
                    dispositivoUSB.Desconectar()
                End If
            Next

        Catch ex As Exception
            addError(ex)
        End Try
    End Sub

    Private Function AlmacenarDispositivosConectados(ByVal DeviceInfoSet As IntPtr, ByVal DataDetail As SP_DEVICE_INTERFACE_DETAIL_DATA, ByVal infodata As SP_DEVINFO_DATA) As Boolean
        Try

            Dim encontrado As Boolean = False

            Dim formatString As String = ""

            ' For a path such as "\\?\hid#vid_0abc&pid_1f2e#...", the 17 characters after the
            ' first "#" give "vid_0abc&pid_1f2e". With no "#", IndexOf gives -1, so the copy
            ' starts at index 0. A path that is too short makes Substring throw; the exception is
            ' logged and the device is not stored.
            formatString = DataDetail.DevicePath.Substring(DataDetail.DevicePath.IndexOf("#") + 1, FORMATSTRING_LENGTH)

            ' Both ids are taken from the first "_" in the whole path. With that "_" at index i,
            ' the vid is i+1 to i+4 and the pid starts at i+10, after "&pid_".
            Dim vid As String = DataDetail.DevicePath.Substring(DataDetail.DevicePath.IndexOf("_") + 1, 4)
            Dim pid As String = DataDetail.DevicePath.Substring(DataDetail.DevicePath.IndexOf("_") + 10, 4)

            'Vamos con el Genérico
            Dim pUpArray() As Integer = {0}
            Dim pDownArray() As Integer = {0}
            Dim dispositivoGenerico As New CCustomDispositivoGenerico(vid, pid, formatString, 1, New List(Of Integer)(pUpArray), New List(Of Integer)(pDownArray))
            ' Handlers are attached before the device is stored, so any event it raises reaches
            ' this class.
            AddHandler dispositivoGenerico.PUp, AddressOf PUp
            AddHandler dispositivoGenerico.PDown, AddressOf PDown
            AddHandler dispositivoGenerico.InformeRecibido, AddressOf InformeRecibido
            AddHandler dispositivoGenerico.PConectado, AddressOf Dispositivo_Conectado
            AddHandler dispositivoGenerico.PDesconectado, AddressOf Dispositivo_Desconectado
            dispositivoGenerico.DevicePath = DataDetail.DevicePath
            ' Assigning through the indexer replaces an existing entry for the same path instead
            ' of throwing, as Add would.
            m_DispositivosSoportados(DataDetail.DevicePath) = dispositivoGenerico
            m_ListaConectados.Add(dispositivoGenerico)

        Catch ex As Exception
            addError(ex)
            Return False
        End Try
    End Function

    Public Sub MatarHilos()
        Try

            ' Abort raises a ThreadAbortException in the worker thread. The reference is then
            ' cleared, so later calls do nothing.
            If Not m_HiloInfinity Is Nothing AndAlso m_HiloInfinity.IsAlive Then
                m_HiloInfinity.Abort()
                m_HiloInfinity = Nothing
            End If

        Catch ex As Exception
            addError(ex)
        End Try
    End Sub

    Public ReadOnly Property ListaDispositivos() As List(Of CCustomDispositivoHID)
        Get
            ' Returns the live list rather than a copy, so its contents change with the next scan.
            Return m_ListaConectados
        End Get
    End Property

    ''' <summary>
    ''' A device's "up" event becomes PedalSoltado, and PDown below turns "down" into PedalPulsado.
    ''' </summary>
    Private Sub PUp(ByVal tipo As TipoUSB, ByVal pedalActual As Integer, ByVal pedalesPulsados As Integer)
        Try

            RaiseEvent PedalSoltado(tipo, pedalActual, pedalesPulsados)

        Catch ex As Exception
            addError(ex)
        End Try
    End Sub

    Private Sub PPress(ByVal dispositivo As CCustomDispositivoHID, ByVal b As Byte())
        Try

            RaiseEvent PedalPress(dispositivo, b)

        Catch ex As Exception
            addError(ex)
        End Try
    End Sub

    ''' <summary>
    ''' The device's InformeRecibido event is surfaced as PedalPress.
    ''' </summary>
    Private Sub InformeRecibido(ByVal dispositivo As CCustomDispositivoHID, ByVal b As Byte())
        Try

            RaiseEvent PedalPress(dispositivo, b)

        Catch ex As Exception
            addError(ex)
        End Try
    End Sub

    Private Sub PDown(ByVal tipo As TipoUSB, ByVal pedalActual As Integer, ByVal pedalesPulsados As Integer)
        Try

            RaiseEvent PedalPulsado(tipo, pedalActual, pedalesPulsados)

        Catch ex As Exception
            addError(ex)
        End Try
    End Sub

    Private Sub Dispositivo_Conectado(ByVal tipo As TipoUSB)
        Try

            RaiseEvent PedalConectado(tipo)

        Catch ex As Exception
            addError(ex)
        End Try
    End Sub

    ''' <summary>
    ''' The sender is dropped and only the type is passed on, so listeners cannot tell which device
    ''' disconnected.
    ''' </summary>
    Private Sub Dispositivo_Desconectado(ByVal sender As CCustomDispositivoHID, ByVal tipo As TipoUSB)
        Try

            RaiseEvent PedalNoConectado(tipo)

        Catch ex As Exception
            addError(ex)
        End Try
    End Sub

End Class
