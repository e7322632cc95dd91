' Twelve-button device for the interface whose path contains PID_0255&MI_00. It tests fixed byte
' positions of each report in a set order and returns the first match as one bit from 1 to 2048,
' or 0 when nothing matches.
Imports LogFile

Public Class CDispositivoOlympusDR1200
    Inherits CDispositivoHID
    Private m_SeñalAntigua As Integer = 0

    Public Sub New()
        MyBase.New("07b4", "0255") ' Vid PID

        m_Nombre = "Olympus DR-1200"
        m_tipoUSB = TipoUSB.OlympusDR1200
        DevicePathContains = "PID_0255&MI_00"
        ' Twelve keys make LanzarEventos inspect bits 0 to 11, one per name below.
        NumeroTeclas = 12

        Dim tabla(11) As String
        tabla(0) = "(-)"
        tabla(1) = "(+)"
        tabla(2) = "NEW"
        tabla(3) = "REC"
        tabla(4) = "INSERT/OVER"
        tabla(5) = "REW"
        tabla(6) = "PLAY/STOP"
        tabla(7) = "FF"
        tabla(8) = "F1"
        tabla(9) = "F2"
        tabla(10) = "F3"
        tabla(11) = "F4"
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
            ' Only one code is returned per report, and earlier tests win: a report with byte 2 =
            ' &H10 and byte 1 = &H10 yields 1, never 1 + 8, so simultaneous matches collapse to
            ' the first.
            If bufferRecibido(2) = &H10 Then ' (-)          1
                señal = 1
            ElseIf bufferRecibido(2) = &H20 Then ' (+)      2
                señal = 2
            ElseIf bufferRecibido(2) = &H4 Then '           4
                señal = 4
            ElseIf bufferRecibido(1) = &H10 Then '          8
                señal = 8
            ElseIf bufferRecibido(4) = &H1 Then '           16
                señal = 16
            ElseIf bufferRecibido(1) = &H4 Then '           32
                señal = 32
            ElseIf bufferRecibido(1) = &H2 Then '           64
                señal = 64
            ElseIf bufferRecibido(1) = &H8 Then '           128
                señal = 128
            ElseIf bufferRecibido(2) = &H40 Then '          256
                señal = 256
            ElseIf bufferRecibido(2) = &H80 Then '          512
                señal = 512
            ElseIf bufferRecibido(3) = &H8 Then '           1024
                señal = 1024
            ElseIf bufferRecibido(3) = &H40 Then '          2048
                señal = 2048
            Else
                ' Zero on an unmatched report makes LanzarEventos raise PUp for whichever bit was
                ' set before.
                señal = 0
            End If
        Catch ex As Exception
            CLogFile.addError(ex)
        End Try
        ' If the report is too short for an index being tested, the error is logged and 0 is
        ' returned, since no earlier branch assigned a value.
        Return señal
    End Function

End Class
