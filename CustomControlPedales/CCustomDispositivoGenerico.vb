' Describes a HID pedal device whose pedal layout is read from a text file instead of being fixed
' in code. CrearGenerico reads the VID, PID, name, pedal count and two comma-separated rows of
' byte and bit positions, then passes them to the constructor. Input reports from the base class
' read loop can then be given to ConvertirSeñal. It uses both position lists, index by index, to
' pack each pedal's pressed state into one integer bitmask.
Imports Microsoft.VisualBasic.FileIO
Imports System.Windows.Forms
Imports LogFile

Public Class CCustomDispositivoGenerico
    Inherits CCustomDispositivoHID

    Private m_SeñalAntigua As Integer = 0
    Private m_numPedales As Integer = 0

    ''' <summary>
    ''' Entry i is the index into the input report of the byte that holds pedal i. It pairs with
    ''' entry i of m_posicionBIT, and both lists need at least m_numPedales entries.
    ''' </summary>
    Private m_poscionByte As List(Of Integer)
    Private m_posicionBIT As List(Of Integer)

    Public Sub New(VID As String, PID As String, _Nombre As String, _numPedales As Integer, _poscionByte As List(Of Integer), _posicionBIT As List(Of Integer))
        MyBase.New(VID, PID)
        m_Nombre = _Nombre
        m_tipoUSB = TipoUSB.Generico
        m_numPedales = _numPedales
        m_poscionByte = _poscionByte
        m_posicionBIT = _posicionBIT
    End Sub

    Public Overrides Property SeñalAntigua As Integer
        Get
            Return m_SeñalAntigua
        End Get
        Set(value As Integer)
            m_SeñalAntigua = value
        End Set
    End Property

    ''' <summary>
    ''' If a byte index or list entry is out of range, the exception is logged and the function
    ''' returns 0, the Integer default.
    ''' </summary>
    Public Overrides Function ConvertirSeñal(bufferRecibido As Byte()) As Integer
        Try
            Dim value As Integer
            Dim temporal As String

            Dim byteActual As Integer
            Dim bitPedal As Integer
            'recorremos cada pedal y vemos si esta pulsado
            temporal = 0

            ' Pedal conta sets bit conta of the result. For example, if pedal 0 is at byte 1 bit
            ' 3, pedal 1 is at byte 2 bit 0, buffer(1) is 8 and buffer(2) is 0, the result is 1.
            ' With both pedals pressed it would be 3.
            For conta = 0 To m_numPedales - 1

                'obtener la posicnion del byte en la que se encuentra el bit
                byteActual = bufferRecibido(m_poscionByte.Item(conta))

                'comprobar si el bit que hay que bajar esta o no pulsado
                bitPedal = BTF(byteActual, m_posicionBIT.Item(conta), 7)


                If bitPedal = 1 Then
                    temporal += Math.Pow(2, conta)
                End If

            Next conta

            value = temporal
            Return value

        Catch ex As Exception
            LogFile.CLogFile.addError(ex)
        End Try
    End Function

    Public Shared Function CrearGenerico(rutaFichero As String) As CCustomDispositivoGenerico
        Try
            Dim poscionByte As New List(Of Integer)
            Dim posicionBIT As New List(Of Integer)

            Dim delimitador As String = ","

            Dim currentRow As String()

            Dim currentFieldStr As String

            Dim VID As String
            Dim PID As String
            Dim Nombre As String
            Dim numPedales As Integer

            Using reader As TextFieldParser = New TextFieldParser(rutaFichero)
                reader.SetDelimiters(New String() {delimitador})

                VID = reader.ReadLine()
                PID = reader.ReadLine()
                Nombre = reader.ReadLine()
                ' The fourth line is converted to Integer implicitly, so a non-numeric line
                ' throws, is logged and makes CrearGenerico return Nothing.
                numPedales = reader.ReadLine()


                'Read in the fields for the current line.
                currentRow = reader.ReadFields()

                'Add each field to the collection.
                For Each currentFieldStr In currentRow
                    poscionByte.Add(currentFieldStr)
                Next

                ' The second field row holds the bit positions, 0 to 7, in the same pedal order as
                ' the byte row.
                currentRow = reader.ReadFields()
                'Add each field to the collection.
                For Each currentFieldStr In currentRow
                    posicionBIT.Add(currentFieldStr)
                Next
            End Using


            Return New CCustomDispositivoGenerico(VID, PID, Nombre, numPedales, poscionByte, posicionBIT)

        Catch ex As Exception
            LogFile.CLogFile.addError(ex)
            Return Nothing
        End Try
    End Function

End Class
