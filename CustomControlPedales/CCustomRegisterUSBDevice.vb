' Receives Windows device-change and key-down messages through a form's window procedure and
' raises them as BuscarDispositivo and TeclaPulsada events. RegisterUSBNotificacion signs this
' window up for arrival and removal notices for two interface classes, the USB device class and
' the HID class. Windows then delivers these notices to WndProc as WM_DEVICECHANGE messages. Both
' registration handles are kept, so UnRegisterUSBNotificacion can release them.
Imports System.Runtime.InteropServices

Imports LogFile.CLogFile
Imports Localization
Public Class CCustomRegisterUSBDevice
    Inherits Form


    'Constants
    Public Const WM_DEVICECHANGE As Integer = &H219
    Public Const WM_KEYDOWN As Integer = &H100

    ''' <summary>
    ''' Of the device-change codes, only arrival and remove-complete are acted on; the others are
    ''' declared but not checked.
    ''' </summary>
    Public Const DBT_DEVICEARRIVAL As Integer = &H8000
    Public Const DBT_DEVICEREMOVECOMPLETE As Integer = &H8004
    Public Const DBT_DEVNODES_CHANGED As Integer = &H7
    Public Const DBT_DEVTYP_VOLUME As Integer = &H2
    Public Const DBT_DEVTYP_DEVICEINTERFACE As Integer = 5
    Public Const DBT_DEVTYP_OEM As Integer = 0
    Public Const DBT_DEVTYP_HANDLE As Integer = 6

    ''' <summary>
    ''' A value of 0 tells RegisterDeviceNotification that the recipient is a window handle, so
    ''' notices arrive as window messages.
    ''' </summary>
    Public Const DEVICE_NOTIFY_WINDOW_HANDLE As Integer = 0
    Public Const DEVICE_NOTIFY_ALL_INTERFACE_CLASSES As Integer = 4


    Private m_USBNotify As DEV_BROADCAST_DEVICEINTERFACE
    Private m_EncontradoDispositivoUSB As Boolean = False
    Private m_ResultadoBusqueda As Boolean = False
    Private m_NotifyHandleUSB As IntPtr = IntPtr.Zero
    Private m_NotifyHandleHID As IntPtr = IntPtr.Zero

    Public Event BuscarDispositivo()

    Public Event TeclaPulsada()

    Public Sub New()

        MyBase.New()

    End Sub

    Protected Overrides Sub WndProc(ByRef m As Message)
        Try

            ' The base procedure runs first, so the form handles every message normally before
            ' these checks.
            MyBase.WndProc(m)


            If (m.Msg = WM_DEVICECHANGE) Then

                ' Only insertions and completed removals ask for a new search; other change codes,
                ' such as node-tree updates, are ignored.
                If (m.WParam.ToInt32 = DBT_DEVICEARRIVAL) Or (m.WParam.ToInt32 = DBT_DEVICEREMOVECOMPLETE) Then
                    RaiseEvent BuscarDispositivo()
                End If

            ElseIf (m.Msg = WM_KEYDOWN) Then

                RaiseEvent TeclaPulsada()

            End If

        Catch ex As Exception
            addError(ex)
        End Try
    End Sub

    <StructLayout(LayoutKind.Sequential)> _
    Public Structure DEV_BROADCAST_DEVICEINTERFACE
        Public dbcc_size As UInteger
        Public dbcc_devicetype As UInteger
        Public dbcc_reserved As UInteger
        Public dbcc_classguid As Guid
        ''' <summary>
        ''' A single character stands in for the variable-length name field; filter registration
        ''' does not need a name.
        ''' </summary>
        Public dbcc_name As Char
    End Structure

    <DllImport("user32", CharSet:=CharSet.Auto, SetLastError:=True)> _
    Public Shared Function RegisterDeviceNotification(ByVal hRecipient As IntPtr, ByVal NotificationFilter As IntPtr, ByVal Flags As Integer) As IntPtr
    End Function

    <DllImport("user32", CharSet:=CharSet.Auto, SetLastError:=True)> _
    Public Shared Function UnregisterDeviceNotification(ByVal hRecipient As IntPtr) As IntPtr
    End Function

    Public Sub RegisterUSBNotificacion()
        Try

            Dim devNotifyHandle As IntPtr
            Dim devBroadcastDeviceInterfaceBuffer As IntPtr
            Dim Size As Integer

            m_USBNotify = New DEV_BROADCAST_DEVICEINTERFACE
            Size = Marshal.SizeOf(m_USBNotify)
            ' dbcc_size must match the marshalled size, or registration is rejected.
            m_USBNotify.dbcc_size = CType(Size, UInt32)
            m_USBNotify.dbcc_devicetype = DBT_DEVTYP_DEVICEINTERFACE
            m_USBNotify.dbcc_classguid = GUID_DEVINTERFACE_USB_DEVICE
            m_USBNotify.dbcc_reserved = 0
            m_USBNotify.dbcc_name = " "c
            devBroadcastDeviceInterfaceBuffer = Marshal.AllocHGlobal(Size)
            Marshal.StructureToPtr(m_USBNotify, devBroadcastDeviceInterfaceBuffer, True)
            ' Reading Me.Handle creates the window handle if it does not exist yet, so
            ' registration can run before the form is shown.
            devNotifyHandle = RegisterDeviceNotification(Me.Handle.ToInt32, devBroadcastDeviceInterfaceBuffer, DEVICE_NOTIFY_WINDOW_HANDLE)
            m_NotifyHandleUSB = devNotifyHandle
            Marshal.FreeHGlobal(devBroadcastDeviceInterfaceBuffer)


            ' The same filter is reused with only the class GUID changed, so HID interface changes
            ' are reported too.
            m_USBNotify.dbcc_classguid = GUID_DEVINTERFACE_HID
            devBroadcastDeviceInterfaceBuffer = Marshal.AllocHGlobal(Size)
            Marshal.StructureToPtr(m_USBNotify, devBroadcastDeviceInterfaceBuffer, True)
            devNotifyHandle = RegisterDeviceNotification(Me.Handle.ToInt32, devBroadcastDeviceInterfaceBuffer, DEVICE_NOTIFY_WINDOW_HANDLE)
            m_NotifyHandleHID = devNotifyHandle
            Marshal.FreeHGlobal(devBroadcastDeviceInterfaceBuffer)


        Catch ex As Exception
            addError("CRegisterUSBDevice - Sub RegisterUSBNotificacion", ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Releases both registrations made by RegisterUSBNotificacion, and should be called before the
    ''' form's handle is destroyed.
    ''' </summary>
    Public Sub UnRegisterUSBNotificacion()
        Try

            UnregisterDeviceNotification(m_NotifyHandleUSB)
            UnregisterDeviceNotification(m_NotifyHandleHID)

        Catch ex As Exception
            addError("CRegisterUSBDevice.vb - Sub UnRegisterUSBNotificacion", ex.Message)
        End Try
    End Sub

End Class
