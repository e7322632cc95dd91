Imports Microsoft.VisualBasic
Imports Microsoft.VisualBasic.FileIO

''' <summary>
''' Clase que implementa un dispositivo genérico
''' </summary>
Public Class CDispositivoGenerico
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
    ''' Entry i of each list describes pedal i, and m_poscionByte needs at least as many entries as
    ''' m_posicionBIT.
    ''' </summary>
    Private m_numPedales As Integer = 0
    Private m_poscionByte As List(Of Integer)
    Private m_posicionBIT As List(Of Integer)
    ''' <summary>
    ''' Creamos un dispositivo genérico 
    ''' </summary>
    Public Sub New(ByVal VID As String, ByVal PID As String, ByVal _Nombre As String, ByVal _numPedales As Integer, ByVal _poscionByte As List(Of Integer), ByVal _posicionBIT As List(Of Integer), Optional ByVal devicePathMI As String = "")
        MyBase.New(VID, PID)
        m_Nombre = _Nombre
        m_tipoUSB = TipoUSB.Generico
        m_numPedales = _numPedales
        NumeroTeclas = _numPedales
        m_NumeroTeclas = _numPedales
        m_poscionByte = _poscionByte
        m_posicionBIT = _posicionBIT
        m_DevicePathContains = devicePathMI
    End Sub


    ''' <summary>
    ''' Convertir la información Enviada por el dispositivo USB en la enviada al programador
    ''' </summary>
    Public Overrides Function ConvertirSeñal(ByVal bufferRecibido() As Byte) As Integer
        Try
            Dim informacion As String
            informacion = 0
            ' Pedal i matches when the byte at index m_poscionByte(i) equals m_posicionBIT(i) as a
            ' whole value. Each match adds 2^i, so pedals held together add up. With positions
            ' {1,2} and values {4,8}, byte 1 = 4 and byte 2 = 8 give 3. A position past the
            ' buffer end never matches.
            For i As Integer = 0 To m_posicionBIT.Count - 1
                For h As Integer = 0 To bufferRecibido.Length - 1
                    If bufferRecibido(h) = m_posicionBIT(i) And h = m_poscionByte(i) Then
                        informacion += Math.Pow(2, i)
                    End If
                Next
            Next
            Return CInt(informacion)
        Catch ex As Exception
            LogFile.CLogFile.addError(ex)
        End Try
    End Function


    ''' <summary>
    ''' Leer de fichero para crear un dispositivo Genérico
    ''' </summary>
    ''' <param name="rutaFichero">String de la ruta del fichero</param>
    Public Shared Function CrearGenerico(ByVal rutaFichero As String) As CDispositivoGenerico
        ' The file holds the VID, PID, name and pedal count on separate lines. Then come one
        ' comma-separated line of byte positions, one line of values and an optional device-path
        ' line.
        Try
            Dim _poscionByte As New List(Of Integer)
            Dim _posicionBIT As New List(Of Integer)
            Dim DevicePathContains As String = ""
            Dim csvreader As TextFieldParser
            Dim currentRow As String()
            Dim delimiter As String = ","
            Dim VID As String
            Dim PID As String
            Dim nombreDispositivo As String
            Dim NumeroPedales As Integer
            csvreader = New TextFieldParser(rutaFichero)
            Using csvreader
                csvreader.SetDelimiters(New String() {delimiter})
                VID = csvreader.ReadLine
                PID = csvreader.ReadLine
                nombreDispositivo = csvreader.ReadLine
                ' The pedal count is not checked against the lengths of the two lists.
                NumeroPedales = CInt(csvreader.ReadLine)
                currentRow = csvreader.ReadFields()
                For Each str As String In currentRow
                    _poscionByte.Add(CInt(str))
                Next
                currentRow = csvreader.ReadFields()
                For Each str As String In currentRow
                    _posicionBIT.Add(CInt(str))
                Next
                Try
                    DevicePathContains = csvreader.ReadLine
                Catch ex As Exception
                    LogFile.CLogFile.addWarn("No contains MI_0X for DevicePath", ex.ToString)
                End Try
            End Using
            Return New CDispositivoGenerico(VID, PID, nombreDispositivo, NumeroPedales, _poscionByte, _posicionBIT, DevicePathContains)
        Catch ex As Exception
            LogFile.CLogFile.addError(ex)
            Return Nothing
        End Try
    End Function
End Class
