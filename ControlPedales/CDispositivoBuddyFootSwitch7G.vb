' Represents a three-pedal HID device whose report byte 7 is reduced to a code in which indexes 0,
' 1 and 2 add 1, 2 and 4. The constructor sets the ids passed to the base, the name, the type and
' three key names. SeñalAntigua is a per-instance value that starts at 0.
Imports LogFile
''' <summary>
''' Dispositivo Buddy FootSwitch 7G
''' </summary>
Public Class CDispositivoBuddyFootSwitch7G
    Inherits CDispositivoHID

    Private m_SeñalAntigua As Integer = 0

    Public Overrides Property SeñalAntigua() As Integer
        Get
            Return m_SeñalAntigua
        End Get
        Set(ByVal value As Integer)
            m_SeñalAntigua = value
        End Set
    End Property

    ''' <summary>
    ''' Crear el dispositivo Buddy 7G
    ''' </summary>
    Public Sub New()
        MyBase.New("1773", "7301")
        m_Nombre = "Buddy FootSwitch 7G"
        DevicePathContains = "PID_7301&MI_03"
        m_tipoUSB = TipoUSB.Pedal
        NumeroTeclas = 3
        NombreTeclas = New String(2) {"Left Pedal", "Central Pedal", "Right Pedal"}
    End Sub


    ''' <summary>
    ''' Convertir la señal recibida en información para el programador
    ''' </summary>
    Public Overrides Function ConvertirSeñal(ByVal bufferRecibido() As Byte) As Integer
        Try
            ' A buffer shorter than 8 bytes throws; the error is logged and 0 is returned.
            Dim InfoUSB As Integer = bufferRecibido(7)
            Dim informacion As String
            informacion = 0
            ' Each index that BTF reports as 1 adds its own power of two, so held pedals combine.
            ' For example, indexes 0 and 2 give 1 + 4 = 5, and none gives 0.
            If BTF(InfoUSB, 0) = 1 Then
                informacion += 1
            End If

            If BTF(InfoUSB, 1) = 1 Then
                informacion += 2
            End If

            If BTF(InfoUSB, 2) = 1 Then
                informacion += 4
            End If
            Return CInt(informacion)
        Catch ex As Exception
            CLogFile.addError(ex)
        End Try
    End Function

End Class
