' A Windows Forms window that registers for device-interface notifications and turns the resulting
' window messages into events. RegisterUSBNotificacion registers twice against this form's handle,
' once for the USB device interface class and once for the HID class, and keeps both returned
' handles; UnRegisterUSBNotificacion releases them. WndProc raises BuscarDispositivo when a device
' arrives or is removed, and TeclaPulsada on key-down, leaving the response to the event handlers.
Imports System.Runtime.InteropServices
Imports Microsoft.Win32.SafeHandles
Imports System.Security.Permissions
Imports LogFile

Public Class CRegisterUSBDevice
    Inherits Form

    ''' <summary>
    ''' Sequential layout makes Marshal copy the fields in declaration order into the buffer handed
    ''' to RegisterDeviceNotification; dbcc_name is a single Char standing at the place of the name
    ''' that ends the structure.
    ''' </summary>
    <StructLayout(LayoutKind.Sequential)> _
    Public Structure DEV_BROADCAST_DEVICEINTERFACE
        Public dbcc_size As UInteger
        Public dbcc_devicetype As UInteger
        Public dbcc_reserved As UInteger
        Public dbcc_classguid As Guid
        Public dbcc_name As Char
    End Structure

    <DllImport("user32", EntryPoint:="RegisterDeviceNotification", CharSet:=CharSet.Auto, SetLastError:=True)> _
    Public Shared Function RegisterDeviceNotification(ByVal hRecipient As IntPtr, ByVal NotificationFilter As IntPtr, ByVal Flags As Int32) As IntPtr
    End Function
    <DllImport("user32", EntryPoint:="UnregisterDeviceNotification", CharSet:=CharSet.Auto, SetLastError:=True)> _
    Public Shared Function UnregisterDeviceNotification(ByVal hRecipient As IntPtr) As IntPtr
    End Function

    ''' <summary>
    ''' Win32 message and device-event codes; their values are fixed by the platform and must not be
    ''' changed.
    ''' </summary>
    Public Const WM_DEVICECHANGE As Int32 = &H219 '537
    Public Const WM_KEYDOWN As Int32 = 256

    Public Const DBT_DEVICEARRIVAL As Int32 = &H8000
    Public Const DBT_DEVICEREMOVECOMPLETE As Int32 = &H8004
    Public Const DBT_DEVNODES_CHANGED As Int32 = 7

    Public Const DBT_DEVTYP_VOLUME As Int32 = 2
    Public Const DBT_DEVTYP_DEVICEINTERFACE As Int32 = 5

    Public Const DBT_DEVTYP_OEM As Int32 = 0
    Public Const DBT_DEVTYP_HANDLE As Int32 = 6

    ''' <summary>
    ''' With this flag the recipient is a window handle, so notifications arrive as WM_DEVICECHANGE
    ''' in WndProc.
    ''' </summary>
    Public Const DEVICE_NOTIFY_WINDOW_HANDLE As Int32 = &H0
    Public Const DEVICE_NOTIFY_ALL_INTERFACE_CLASSES As Int32 = &H4

    Private m_USBNotify As DEV_BROADCAST_DEVICEINTERFACE
    Private m_EncontradoDispositivoUSB As Boolean = False
    Private m_ResultadoBusqueda As Boolean = False
    ''' <summary>
    ''' Zero means not registered; UnRegisterUSBNotificacion relies on this.
    ''' </summary>
    Private m_hNotifyUSB As IntPtr = IntPtr.Zero
    Private m_hNotifyHID As IntPtr = IntPtr.Zero

    '------------------------------------------------------
    '               Tipos y eventos
    '------------------------------------------------------

    Public Event BuscarDispositivo()
    Public Event TeclaPulsada()

    Protected Overrides Sub WndProc(ByRef m As Message)
        Try
            ' Base processing runs first, so the form handles every message normally before any
            ' event is raised.
            MyBase.WndProc(m)

            If m.Msg = WM_DEVICECHANGE Then

                ' Other device-change codes, DBT_DEVNODES_CHANGED among them, raise nothing.
                ' Arrival and removal raise the same event with no arguments, so handlers cannot
                ' tell them apart and have to search again.
                If m.WParam.ToInt32() = DBT_DEVICEARRIVAL Or m.WParam.ToInt32() = DBT_DEVICEREMOVECOMPLETE Then
                    RaiseEvent BuscarDispositivo()
                End If

            ElseIf m.Msg = WM_KEYDOWN Then
                RaiseEvent TeclaPulsada()
            End If

        Catch ex As Exception
            CLogFile.addError(ex)
        End Try
    End Sub


    Public Sub RegisterUSBNotificacion()
        Try
            Dim ptrFiltro As IntPtr
            Dim inptr As IntPtr
            Dim Size As Integer

            Me.m_USBNotify = New DEV_BROADCAST_DEVICEINTERFACE

            ' One size serves both buffers, since only the class GUID differs between the two
            ' registrations.
            Size = Marshal.SizeOf(Me.m_USBNotify)
            Me.m_USBNotify.dbcc_size = CType(Size, UInteger)
            Me.m_USBNotify.dbcc_devicetype = DBT_DEVTYP_DEVICEINTERFACE
            Me.m_USBNotify.dbcc_classguid = FileIO.GUID_DEVINTERFACE_USB_DEVICE
            Me.m_USBNotify.dbcc_reserved = 0
            Me.m_USBNotify.dbcc_name = " "c

            ptrFiltro = Marshal.AllocHGlobal(Size)
            Marshal.StructureToPtr(Me.m_USBNotify, ptrFiltro, True)

            ' Reading Me.Handle creates the window handle if it does not exist yet. A failed
            ' registration returns zero, and that value is stored as is.
            inptr = CRegisterUSBDevice.RegisterDeviceNotification(Me.Handle.ToInt32(), ptrFiltro, DEVICE_NOTIFY_WINDOW_HANDLE)
            Me.m_hNotifyUSB = inptr
            Marshal.FreeHGlobal(ptrFiltro)

            ' The same structure is reused with only the GUID changed, so HID interface changes
            ' are reported as well.
            Me.m_USBNotify.dbcc_classguid = FileIO.GUID_DEVINTERFACE_HID

            ptrFiltro = Marshal.AllocHGlobal(Size)
            Marshal.StructureToPtr(Me.m_USBNotify, ptrFiltro, True)

            inptr = CRegisterUSBDevice.RegisterDeviceNotification(Me.Handle.ToInt32(), ptrFiltro, DEVICE_NOTIFY_WINDOW_HANDLE)
            Me.m_hNotifyHID = inptr
            Marshal.FreeHGlobal(ptrFiltro)

        Catch ex As Exception
            CLogFile.addError("CRegisterUSBDevice - Sub RegisterUSBNotificacion", ex.Message)
        End Try

    End Sub

    ''' <summary>
    ''' Calling RegisterUSBNotificacion again without this first overwrites the stored handles,
    ''' which can then no longer be released here.
    ''' </summary>
    Public Sub UnRegisterUSBNotificacion()
        Try
            ' Only non-zero handles are released and each is reset to zero, so a second call, or a
            ' call before registering, does nothing.
            If Me.m_hNotifyUSB <> IntPtr.Zero Then
                UnregisterDeviceNotification(Me.m_hNotifyUSB)
                Me.m_hNotifyUSB = IntPtr.Zero
            End If
            If Me.m_hNotifyHID <> IntPtr.Zero Then
                UnregisterDeviceNotification(Me.m_hNotifyHID)
                Me.m_hNotifyHID = IntPtr.Zero
            End If

        Catch ex As Exception
            CLogFile.addError("CRegisterUSBDevice.vb - Sub UnRegisterUSBNotificacion", ex.Message)
        End Try
    End Sub


End Class
