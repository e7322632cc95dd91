''' <summary>
''' Números de serie del disco y del volumen del sistema. En Windows se leen por WMI; en Linux
''' del disco en /sys y del UUID del volumen, y si no se encuentran, del identificador de la
''' máquina (/etc/machine-id).
''' </summary>
Public Class CDiscoDuro
    Private Const MACHINE_ID As String = "/etc/machine-id"

    ''' <summary>Número de serie físico del disco del sistema.</summary>
    Public Shared ReadOnly Property Serial() As String
        Get
            Return Leer(AddressOf SerialWMI, AddressOf SerialSys)
        End Get
    End Property

    ''' <summary>Número de serie del volumen del sistema.</summary>
    Public Shared ReadOnly Property VolSerial() As String
        Get
            Return Leer(AddressOf VolSerialWMI, AddressOf VolSerialUUID)
        End Get
    End Property

    ''' <summary>Lee por WMI en Windows y del sistema en los demás; si no hay valor, el id de la máquina.</summary>
    Private Shared Function Leer(ByVal enWindows As Func(Of String), ByVal enOtros As Func(Of String)) As String
        Dim s As String = ""
        Try
            s = If(Environment.OSVersion.Platform = PlatformID.Win32NT, enWindows(), enOtros())
        Catch ex As Exception
            LogFile.CLogFile.addError(ex)
        End Try
        If s = "" Then s = IdMaquina()
        Return s
    End Function

    Private Shared Function UnidadSistema() As String
        Return Path.GetPathRoot(Environment.SystemDirectory).TrimEnd("\"c)
    End Function

    Private Shared Function SerialWMI() As String
        Dim consulta As String = "ASSOCIATORS OF {Win32_LogicalDisk.DeviceID='" & UnidadSistema() & "'} WHERE AssocClass=Win32_LogicalDiskToPartition"
        For Each particion As ManagementObject In New ManagementObjectSearcher(consulta).Get()
            consulta = "ASSOCIATORS OF {Win32_DiskPartition.DeviceID='" & CStr(particion("DeviceID")) & "'} WHERE AssocClass=Win32_DiskDriveToDiskPartition"
            For Each disco As ManagementObject In New ManagementObjectSearcher(consulta).Get()
                Return CStr(If(disco("SerialNumber"), "")).Trim()
            Next
        Next
        Return ""
    End Function

    Private Shared Function VolSerialWMI() As String
        Dim volumen As New ManagementObject("Win32_LogicalDisk.DeviceID='" & UnidadSistema() & "'")
        Return CStr(If(volumen("VolumeSerialNumber"), "")).Trim()
    End Function

    ''' <summary>El dispositivo montado en "/" según /proc/mounts (p. ej. /dev/sda1).</summary>
    Private Shared Function DispositivoRaiz() As String
        If Not File.Exists("/proc/mounts") Then Return ""
        For Each linea As String In File.ReadAllLines("/proc/mounts")
            Dim campos() As String = linea.Split(" "c)
            If campos.Length > 1 AndAlso campos(1) = "/" AndAlso campos(0).StartsWith("/dev/") Then Return campos(0)
        Next
        Return ""
    End Function

    Private Shared Function SerialSys() As String
        Dim nombre As String = Path.GetFileName(DispositivoRaiz())
        If nombre = "" OrElse Not Directory.Exists("/sys/block") Then Return ""
        For Each disco As String In Directory.GetDirectories("/sys/block")
            ' El disco mismo, o el disco que contiene la partición.
            If Path.GetFileName(disco) = nombre OrElse Directory.Exists(Path.Combine(disco, nombre)) Then
                For Each fichero As String In {"serial", "device/serial"}
                    Dim ruta As String = Path.Combine(disco, fichero)
                    If File.Exists(ruta) Then
                        Dim s As String = File.ReadAllText(ruta).Trim()
                        If s <> "" Then Return s
                    End If
                Next
            End If
        Next
        Return ""
    End Function

    Private Shared Function VolSerialUUID() As String
        Dim dispositivo As String = DispositivoRaiz()
        If dispositivo = "" OrElse Not Directory.Exists("/dev/disk/by-uuid") Then Return ""
        Dim nombre As String = Path.GetFileName(dispositivo)
        For Each enlace As String In Directory.GetFileSystemEntries("/dev/disk/by-uuid")
            Dim destino(255) As Byte
            Dim n As Integer = readlink(enlace, destino, New IntPtr(destino.Length)).ToInt32()
            If n > 0 AndAlso Path.GetFileName(Text.Encoding.UTF8.GetString(destino, 0, n)) = nombre Then Return Path.GetFileName(enlace)
        Next
        Return ""
    End Function

    <Runtime.InteropServices.DllImport("libc")>
    Private Shared Function readlink(ByVal ruta As String, ByVal destino() As Byte, ByVal tamano As IntPtr) As IntPtr
    End Function

    Private Shared Function IdMaquina() As String
        If File.Exists(MACHINE_ID) Then Return File.ReadAllText(MACHINE_ID).Trim()
        Return ""
    End Function
End Class
