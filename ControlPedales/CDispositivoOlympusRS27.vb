Public Class CDispositivoOlympusRS27
    Inherits CDispositivoHID

    Private m_SeñalAntigua As Int32 = 0

    ''' <summary>
    ''' Defaults equal the RS27 layout; the constructor replaces them through configurarPedal.
    ''' </summary>
    Private m_Izquierdo As Int32 = 2
    Private m_Central As Int32 = 1
    Private m_Derecho As Int32 = 0

    Sub New()
        MyBase.New("07B4", "0218")
        ' This name is overwritten by configurarPedal, which applies the saved OlympusRS28 choice.
        m_Nombre = "Olympus RS27/RS28 USB"
        m_tipoUSB = TipoUSB.Pedal

        'Para el RS28
        configurarPedal(My.Settings.OlympusRS28)
    End Sub
    Public Overrides Property SeñalAntigua() As Integer
        Get
            Return m_SeñalAntigua
        End Get
        Set(ByVal Value As Integer)
            m_SeñalAntigua = Value
        End Set
    End Property
    ''' <summary>
    ''' Comprueba si se ha seleccionado el RS27 o el RS28 en las preferencias sy configura los pedales
    ''' </summary>
    ''' <param name="RS28">True si se ha seleccionado el pedal RS28</param>
    Private Sub configurarPedal(ByVal RS28 As Boolean)
        ' The two layouts swap positions: position 0 is the left pedal on the RS28 and the right
        ' pedal on the RS27.
        If RS28 Then
            m_Izquierdo = 0
            m_Central = 2
            m_Derecho = 1
            m_Nombre = "Olympus RS28 USB"
        Else
            m_Izquierdo = 2
            m_Central = 1
            m_Derecho = 0
            m_Nombre = "Olympus RS27 USB"
        End If
    End Sub
    ''' <summary>
    ''' Convierte la señal recibida del pedal en un número. Cada una de las teclas tiene un valor, cuando se pulsan varias teclas a la vez el número es la suma de los valores de esas teclas
    ''' </summary>
    ''' <param name="bufferRecibido">Buffer con los datos recibidos desde el pedal</param>
    ''' <returns>Valor numérico de las teclas que están siendo pulsadas</returns>
    ''' <remarks>DERECHO=1; CENTRAL=2; IZQUIERDO=4</remarks>
    Public Overrides Function ConvertirSeñal(ByVal bufferRecibido() As Byte) As Integer
        Try
            ' Needs at least 5 bytes; a shorter or null buffer is logged and the function returns
            ' 0.
            Dim i As Int32 = bufferRecibido(3)
            ' Left adds 1, centre 2, right 4, joined button 8; left plus right gives 5.
            Dim Resultado As String = 0

            'Comprobar derecho
            If BTF(i, m_Derecho) = 1 Then
                Resultado += 4
            End If
            'Comprobar central
            If BTF(i, m_Central) = 1 Then
                Resultado += 2
            End If
            'Comprobar izquierdo
            If BTF(i, m_Izquierdo) = 1 Then
                Resultado += 1
            End If

            'Comprobar el botón unido (Central)
            i = bufferRecibido(4)
            'Comprobar central
            If BTF(i, m_Central) = 1 Then
                ' The joined button is read in byte 4 at the centre position, so it follows the
                ' chosen layout too.
                Resultado += 8
            End If

            Return CInt(Resultado)
        Catch ex As Exception
            LogFile.CLogFile.addError(ex)
        End Try
    End Function
    ''' <summary>
    ''' Guarda en las preferencias si se ha seleccionado el pedal RS28 y configura los pedales
    ''' </summary>
    ''' <param name="b">True si se ha seleccionado el pedal RS28</param>
    Public Overrides Sub modificacion(ByVal b As Boolean)
        Try
            If b Then
                My.Settings.OlympusRS28 = True
                configurarPedal(True)
            Else
                My.Settings.OlympusRS28 = False
                configurarPedal(False)
            End If
            ' Saving lets the next constructor start with this layout; if it fails, the new layout
            ' stays in memory only and the error is logged.
            My.Settings.Save()
        Catch ex As Exception
            LogFile.CLogFile.addError(ex)
        End Try
    End Sub
End Class
