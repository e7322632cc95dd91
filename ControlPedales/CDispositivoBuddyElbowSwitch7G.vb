' Represents a one-button HID device: the constructor sets its ids, name, type and single key
' name. ConvertirSeñal turns a received report into an integer code taken from byte 7.
' SeñalAntigua overrides the base property with a per-instance value that starts at 0.
Imports LogFile
''' <summary>
''' Dispositivo Buddy ElbowSwitch 7G
''' </summary>
Public Class CDispositivoBuddyElbowSwitch7G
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
        MyBase.New("1773", "7401")
        m_Nombre = "Buddy ElbowSwitch 7G"
        DevicePathContains = "PID_7401&MI_03"
        m_tipoUSB = TipoUSB.BuddyElbowSwitch
        NumeroTeclas = 1
        NombreTeclas = New String(0) {"Push Button"}
    End Sub


    ''' <summary>
    ''' Convertir la señal recibida en información para el programador
    ''' </summary>
    Public Overrides Function ConvertirSeñal(ByVal bufferRecibido() As Byte) As Integer
        Try
            ' Only byte 7 is read. A buffer shorter than 8 bytes throws; the error is logged and
            ' the function then returns Integer's default of 0.
            Dim InfoUSB As Integer = bufferRecibido(7)
            Dim informacion As String
            informacion = 0
            ' With one key the code is only ever 0 or 1.
            If BTF(InfoUSB, 0) = 1 Then
                informacion += 1
            End If

            Return CInt(informacion)
        Catch ex As Exception
            CLogFile.addError(ex)
        End Try
    End Function
End Class
