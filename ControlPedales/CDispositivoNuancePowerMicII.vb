' Ten-button device that selects the interface whose path contains PID_1001&MI_03 and maps bytes 2
' and 3 of each report into single-bit codes for CDispositivoHID. Unmatched values pass through
' unchanged. Byte values are never negative, so the result is never -1 and every completed read
' reaches LanzarEventos.
Imports LogFile

Public Class CDispositivoNuancePowerMicII
    Inherits CDispositivoHID
    Private m_SeñalAntigua As Integer = 0

    Public Sub New()
        MyBase.New("0554", "1001") ' Vid PID

        m_Nombre = "Nuance/Dictaphone PowerMic II"
        m_tipoUSB = TipoUSB.NuancePowerMicII
        DevicePathContains = "PID_1001&MI_03" 'Interface separada de PowerMicControls
        ' Ten keys make LanzarEventos inspect bits 0 to 9, one per name below.
        NumeroTeclas = 10

        Dim tabla(9) As String
        tabla(0) = "Transcribe"
        tabla(1) = "Tab Backward"
        tabla(2) = "Tab Forward"
        tabla(3) = "Dictate"
        tabla(4) = "Rewind"
        tabla(5) = "Fast Forward"
        tabla(6) = "Stop/Play"
        tabla(7) = "Custom Left"
        tabla(8) = "Custom Right"
        tabla(9) = "Enter/Select"
        NombreTeclas = tabla

    End Sub

    Public Overrides Property SeñalAntigua As Integer
        Get
            Return m_SeñalAntigua
        End Get
        Set(ByVal value As Integer)
            m_SeñalAntigua = value
        End Set
    End Property

    Public Overrides Function ConvertirSeñal(ByVal bufferRecibido As Byte()) As Integer
        Dim señal As Integer
        Try
            señal = CInt(bufferRecibido(2))
            ' Byte 3 is read only when byte 2 is zero and is offset by 128, so byte-3 values 1 and
            ' 2 become &H81 and &H82.
            If señal = 0 And bufferRecibido(3) <> 0 Then
                señal = 128 + bufferRecibido(3)
            End If
            ' The chain swaps 4 and 8 and moves &H82 and &H81 to 256 and 512, giving each of the
            ' ten keys its own bit; other values, including combined bits, return unchanged.
            If señal = 1 Then
                Return 1
            ElseIf señal = 2 Then
                Return 2
            ElseIf señal = 8 Then
                Return 4
            ElseIf señal = 4 Then
                Return 8
            ElseIf señal = 16 Then
                Return 16
            ElseIf señal = 32 Then
                Return 32
            ElseIf señal = 64 Then
                Return 64
            ElseIf señal = 128 Then
                Return 128
            ElseIf señal = &H82 Then
                Return 256
            ElseIf señal = &H81 Then
                Return 512
            Else
                Return señal
            End If

        Catch ex As Exception
            CLogFile.addError(ex)
        End Try

    End Function

End Class
