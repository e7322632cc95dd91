''' <summary>
''' Clase para representar el pedal Grundig Digta 540 USB
''' </summary>
Public Class CDispositivoGrundig540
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
    ''' Crear el dispositivo Grundig540
    ''' </summary>
    Public Sub New()
        MyBase.New("15D8", "0024")
        m_Nombre = "Grundig Digta 540 USB"
        m_tipoUSB = TipoUSB.Pedal
    End Sub
    ''' <summary>
    ''' Convertir la señal recibida en información para el programador
    ''' </summary>
    Public Overrides Function ConvertirSeñal(ByVal bufferRecibido() As Byte) As Integer
        Try
            Dim InfoUSB As Integer = bufferRecibido(1)
            Dim informacion As Integer
            informacion = 0

            If BTF(InfoUSB, 0) = 1 Then
                informacion += 2
            End If

            If BTF(InfoUSB, 1) = 1 Then
                informacion += 4
            End If

            If BTF(InfoUSB, 2) = 1 Then
                informacion += 1
            End If
            Return informacion
        Catch ex As Exception
            LogFile.CLogFile.addError(ex)
        End Try
    End Function

End Class
