' Keeps tables of supported USB devices keyed by each device's lower-case vendor/product string,
' and defines several HID device classes that turn a received report into a key code.
' CDispositivosSoportados either fills its own instance table (fixed models, then generic
' definitions read from files) or builds a fresh table of the fixed models in a shared function,
' which the two name-list functions then enumerate. Each device class passes its two codes to the
' base constructor, sets its name and type, and overrides ConvertirSeñal to read byte 1 of the
' buffer. Errors are logged through CLogFile and a neutral value is returned instead of throwing.
Imports Microsoft.Win32.SafeHandles
Imports System.Security.Permissions
Imports System.ComponentModel
Imports LogFile

''' <summary>
''' Holds a single table, m_Lista, created in the constructor and handed out unchanged by Lista, so
''' callers holding it see later Clear and Add calls. Values are CDispositivoUSB instances; keys are
''' each device's FormatString, except in AnnadirDispositivo, which keys by DevicePath.
''' </summary>
Public Class CDispositivosSoportados
    '------------------------------------------------------
    '               Variables Miembro
    '------------------------------------------------------

    Private m_Lista As Hashtable

    '------------------------------------------------------
    'Posibles modos de funcionamiento
    '------------------------------------------------------

    Public Shared STR_SYRERA_JALVARIO As Object = "SyreRa USB JalvaRio"
    ''' <summary>
    ''' This name and the next two follow STR_SYRERA_JALVARIO, in declaration order, at the head of
    ''' the array built by dispositivosSoportadosString.
    ''' </summary>
    Public Shared STR_SYRERA_HANDHELD As Object = "SyreRa USB Hand-held Keypad"
    Public Shared STR_SYRERA_SINGLEPEDAL As Object = "SyreRa USB Single Foot Pedal"
    Public Shared STR_SYRERA_TRIPLEPEDAL As Object = "SyreRa USB Triple Foot Pedal"

    '------------------------------------------------------
    '               Funciones miembro
    '------------------------------------------------------

    '-----------------------
    '       Constructoras
    '-----------------------
    Sub New()
        Try
            ' If this fails, the error is logged and m_Lista stays Nothing, so Lista returns
            ' Nothing and each Annadir method fails inside its own Try and only logs.
            m_Lista = New Hashtable
        Catch ex As Exception
            CLogFile.addError("CDispositivosSoportados.vb - New ", ex.Message)
        End Try
    End Sub

    '------------------
    '  Get
    '------------------
    Public ReadOnly Property Lista() As Hashtable
        Get
            Return m_Lista
        End Get
    End Property

    '------------------------------------------------------
    '               Funciones
    '------------------------------------------------------

    Public Sub AnnadirDispositivo(ByVal dispositivo As CDispositivoUSB)
        Try
            ' Keyed by DevicePath, so two units of the same model on different paths can both be
            ' held; Hashtable.Add throws on a repeated path, which is caught and logged, leaving
            ' the table unchanged.
            m_Lista.Add(dispositivo.DevicePath, dispositivo)
        Catch ex As Exception
            CLogFile.addError("CDispositivosSoportados.vb - AnnadirDispositivo ", ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Replaces the whole list with the three JalvaRio variants. They differ only in vendor
    ''' and product codes, so their keys never collide.
    ''' </summary>
    Public Sub AnnadirJalvaRio()
        Try
            Dim d As CDispositivoJalvaRio
            Dim d1 As CDispositivoJalvaRioPrototipo
            Dim d3 As CDispositivoJalvaRioWireless
            ' Cleared first, so afterwards the table holds exactly these three entries whatever
            ' was added before.
            m_Lista.Clear()

            d = New CDispositivoJalvaRio
            ' The key comes from the base constructor; for this class the codes passed there give
            ' "vid_8c00&pid_3c00".
            m_Lista.Add(d.FormatString, d)

            d1 = New CDispositivoJalvaRioPrototipo
            m_Lista.Add(d1.FormatString, d1)

            d3 = New CDispositivoJalvaRioWireless
            m_Lista.Add(d3.FormatString, d3)

        Catch ex As Exception
            CLogFile.addError("CDispositivosSoportados.vb - AnnadirJalvaRio", ex.Message)
        End Try
    End Sub

    Public Sub AnnadirTodosDispositivos()
        Try
            ' The table is rebuilt from scratch on each call. Built-in models go in before the
            ' generic files so that they win any key clash. Hashtable.Add throws on a duplicate
            ' key, and the outer Catch would then end the method with only the entries added up to
            ' that point.
            m_Lista.Clear()

            Dim d13_2 As New CDispositivoOlympusRS27
            m_Lista.Add(d13_2.FormatString, d13_2)

            Dim d13_1 As New CDispositivoOlympusRS31
            m_Lista.Add(d13_1.FormatString, d13_1)

            Dim d9 As New CDispositivoGrundig538
            m_Lista.Add(d9.FormatString, d9)

            Dim d15 As New CDispositivoGrundig540
            m_Lista.Add(d15.FormatString, d15)

            Dim d11 As New CDispositivoGrundig830
            m_Lista.Add(d11.FormatString, d11)

            Dim d14 As New CDispositivoInfinity
            m_Lista.Add(d14.FormatString, d14)

            Dim d16 As New CDispositivoXkeys
            m_Lista.Add(d16.FormatString, d16)

            Dim d18 As New CDispositivoBRAVAVEX
            m_Lista.Add(d18.FormatString, d18)

            Dim d2 As New CDispositivoPhilipsLFH2320
            m_Lista.Add(d2.FormatString, d2)

            Dim d4 As New CDispositivoPhilipsLFH2330
            m_Lista.Add(d4.FormatString, d4)

            Dim d8 As New CDispositivoPhilipsLFH3500
            m_Lista.Add(d8.FormatString, d8)

            Dim d5 As New CDispositivoPhilipsSMPro5276
            m_Lista.Add(d5.FormatString, d5)

            Dim d6 As New CDispositivoPhilipsSMC6264
            m_Lista.Add(d6.FormatString, d6)

            Dim d7 As New CDispositivoPhilipsLFH6274
            m_Lista.Add(d7.FormatString, d7)

            Dim d10 As New CDispositivoPhilipsAirLFH3000
            m_Lista.Add(d10.FormatString, d10)

            Dim d1 As New CDispositivoNuancePowerMicII
            m_Lista.Add(d1.FormatString, d1)

            Dim d12 As New CDispositivoOlympusDR1200
            m_Lista.Add(d12.FormatString, d12)

            Dim d17 As New CDispositivoJalvaRio
            m_Lista.Add(d17.FormatString, d17)

            Dim d17_1 As New CDispositivoJalvaRioPrototipo
            m_Lista.Add(d17_1.FormatString, d17_1)

            Dim d17_2 As New CDispositivoJalvaRioWireless
            m_Lista.Add(d17_2.FormatString, d17_2)

            Dim d19 As New CDispositivoBuddyFootSwitch7G
            m_Lista.Add(d19.FormatString, d19)

            Dim d20 As New CDispositivoBuddyElbowSwitch7G
            m_Lista.Add(d20.FormatString, d20)

            Dim d21 As New CDispositivoBuddyStylusMic7G
            m_Lista.Add(d21.FormatString, d21)

            'annadir los dispositivos genericos
            Try
                ' Generic definitions are read from a folder named USB in the application's
                ' directory; every file in it is offered, whatever its extension.
                Dim filePath As String = System.IO.Path.Combine(My.Application.Info.DirectoryPath, "USB")
                Dim dirInfo As New System.IO.DirectoryInfo(filePath)
                Dim filesInfo() As System.IO.FileInfo
                Dim file As System.IO.FileInfo
                Dim dis As CDispositivoGenerico
                Dim fileCadena As String

                ' A missing folder makes GetFiles throw; the inner Catch logs it and the built-in
                ' entries already added stay in the table.
                filesInfo = dirInfo.GetFiles()
                For Each file In filesInfo
                    ' Joining file.Name back onto filePath gives the file's full path for
                    ' CrearGenerico.
                    fileCadena = System.IO.Path.Combine(filePath, file.Name)
                    ' A Nothing result means the file did not yield a device, and that file is
                    ' skipped.
                    dis = CDispositivoGenerico.CrearGenerico(fileCadena)

                    If dis IsNot Nothing Then
                        ' A file whose key matches a built-in model or an earlier file is ignored,
                        ' so files cannot replace fixed entries and the first file seen for a key
                        ' is kept.
                        If m_Lista.ContainsKey(dis.FormatString) = False Then
                            m_Lista.Add(dis.FormatString, dis)
                        End If
                    End If
                Next
            Catch ex As Exception
                CLogFile.addError(ex)
            End Try

        Catch ex As Exception
            CLogFile.addError("CDispositivosSoportados.vb - AnnadirDispositivo ", ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Shared and independent of any instance: each call builds a new table of fresh built-in model
    ''' instances, without the generic files, and leaves every m_Lista alone. On any exception, a
    ''' duplicate key included, it logs and returns Nothing; the two functions below then fail in
    ''' their own For Each and return their empty result.
    ''' </summary>
    Public Shared Function ListaTodosDispositivosSoportados() As Hashtable
        Try
            Dim resultado As New Hashtable

            Dim d13_2 As New CDispositivoOlympusRS27
            resultado.Add(d13_2.FormatString, d13_2)

            Dim d13_1 As New CDispositivoOlympusRS31
            resultado.Add(d13_1.FormatString, d13_1)

            Dim d9 As New CDispositivoGrundig538
            resultado.Add(d9.FormatString, d9)

            Dim d15 As New CDispositivoGrundig540
            resultado.Add(d15.FormatString, d15)

            Dim d11 As New CDispositivoGrundig830
            resultado.Add(d11.FormatString, d11)

            Dim d14 As New CDispositivoInfinity
            resultado.Add(d14.FormatString, d14)

            Dim d16 As New CDispositivoXkeys
            resultado.Add(d16.FormatString, d16)

            Dim d18 As New CDispositivoBRAVAVEX
            resultado.Add(d18.FormatString, d18)

            Dim d2 As New CDispositivoPhilipsLFH2320
            resultado.Add(d2.FormatString, d2)

            Dim d4 As New CDispositivoPhilipsLFH2330
            resultado.Add(d4.FormatString, d4)

            Dim d8 As New CDispositivoPhilipsLFH3500
            resultado.Add(d8.FormatString, d8)

            Dim d5 As New CDispositivoPhilipsSMPro5276
            resultado.Add(d5.FormatString, d5)

            Dim d6 As New CDispositivoPhilipsSMC6264
            resultado.Add(d6.FormatString, d6)

            Dim d7 As New CDispositivoPhilipsLFH6274
            resultado.Add(d7.FormatString, d7)

            Dim d10 As New CDispositivoPhilipsAirLFH3000
            resultado.Add(d10.FormatString, d10)

            Dim d1 As New CDispositivoNuancePowerMicII
            resultado.Add(d1.FormatString, d1)

            Dim d12 As New CDispositivoOlympusDR1200
            resultado.Add(d12.FormatString, d12)

            Dim d17 As New CDispositivoJalvaRio
            resultado.Add(d17.FormatString, d17)

            Dim d17_1 As New CDispositivoJalvaRioPrototipo
            resultado.Add(d17_1.FormatString, d17_1)

            Dim d17_2 As New CDispositivoJalvaRioWireless
            resultado.Add(d17_2.FormatString, d17_2)

            Dim d19 As New CDispositivoBuddyFootSwitch7G
            resultado.Add(d19.FormatString, d19)

            Dim d20 As New CDispositivoBuddyElbowSwitch7G
            resultado.Add(d20.FormatString, d20)

            Dim d21 As New CDispositivoBuddyStylusMic7G
            resultado.Add(d21.FormatString, d21)

            Return resultado
        Catch ex As Exception
            CLogFile.addError("CDispositivosSoportados.vb - AnnadirDispositivo ", ex.Message)
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Result is the four fixed SyreRa names in declared order, followed by the model names
    ''' sorted. Names are not made unique. The three JalvaRio classes all give "SyreRa USB
    ''' JalvaRio", the same as the first fixed name, so that name appears four times.
    ''' </summary>
    Public Shared Function dispositivosSoportadosString() As String()
        Try
            Dim listaSoportados As New List(Of String)
            listaSoportados.Add(STR_SYRERA_JALVARIO)
            listaSoportados.Add(STR_SYRERA_HANDHELD)
            listaSoportados.Add(STR_SYRERA_SINGLEPEDAL)
            listaSoportados.Add(STR_SYRERA_TRIPLEPEDAL)

            Dim lista As New List(Of String)
            ' Hashtable enumeration does not follow insertion order, so the names are sorted
            ' before being appended to give a stable result.
            For Each dispUSB As DictionaryEntry In ListaTodosDispositivosSoportados()
                lista.Add(CType(dispUSB.Value, CDispositivoUSB).NombreDispositivo)
            Next
            lista.Sort()
            listaSoportados.AddRange(lista)

            Return listaSoportados.ToArray
        Catch ex As Exception
            CLogFile.addError(ex.ToString)
            Return New String() {}
        End Try
    End Function

    ''' <summary>
    ''' Returns each built-in model's key, for example "vid_8c00&amp;pid_3c00", in Hashtable
    ''' enumeration order, which is neither insertion nor sorted order. Devices from the generic
    ''' files are not included. On failure the result is an empty list, never Nothing.
    ''' </summary>
    Public Shared Function dispositivosSoportadosFormatString() As List(Of String)
        Try
            Dim lista As New List(Of String)
            For Each dispUSB As DictionaryEntry In ListaTodosDispositivosSoportados()
                lista.Add(CType(dispUSB.Value, CDispositivoUSB).FormatString)
            Next

            Return lista
        Catch ex As Exception
            CLogFile.addError(ex.ToString)
            Return New List(Of String)
        End Try
    End Function
End Class

''' <summary>
''' This class and the two JalvaRio classes after it differ only in the codes passed to the
''' base. Name, key count, key names and signal mapping are identical in all three.
''' </summary>
Public Class CDispositivoJalvaRio
    Inherits CDispositivoHID

    ''' <summary>
    ''' Previous signal value, read and written by callers through the overridden SeñalAntigua;
    ''' nothing in this class reads it. Starts at 0.
    ''' </summary>
    Private m_SeñalAntigua As Integer = 0

    Public Sub New()
        MyBase.New("8C00", "3C00")
        m_Nombre = "SyreRa USB JalvaRio"
        m_tipoUSB = TipoUSB.JalvaRio
        NumeroTeclas = 6
        ' An upper bound of 5 gives six slots, indices 0 to 5, matching NumeroTeclas: three press
        ' kinds for each of two buttons.
        Dim arrayNombreTeclas(5) As String
        arrayNombreTeclas(0) = "Volume Down Single Press"
        arrayNombreTeclas(1) = "Volume Down Double Press"
        arrayNombreTeclas(2) = "Volume Down Long Press"

        arrayNombreTeclas(3) = "Volume Up Single Press"
        arrayNombreTeclas(4) = "Volume Up Double Press"
        arrayNombreTeclas(5) = "Volume Up Long Press"
        Me.NombreTeclas = arrayNombreTeclas
    End Sub

    Public Overrides Property SeñalAntigua() As Integer
        Get
            Return m_SeñalAntigua
        End Get
        Set(ByVal value As Integer)
            m_SeñalAntigua = value
        End Set
    End Property

    ''' <summary>
    ''' Only byte 1 of the report is read; byte 0 is ignored. Values 1 and 2 are swapped (1 gives 2,
    ''' 2 gives 1) and every other value, 0 included, becomes 0. A buffer shorter than two bytes, or
    ''' Nothing, throws; the Catch logs it and also returns 0.
    ''' </summary>
    Public Overrides Function ConvertirSeñal(ByVal bufferRecibido() As Byte) As Integer
        Try
            Dim var_y As Integer
            var_y = Convert.ToInt32(bufferRecibido(1))

            If var_y = 1 Then
                Return 2
            ElseIf var_y = 2 Then
                Return 1
            Else
                Return 0
            End If

        Catch ex As Exception
            CLogFile.addError(ex)
            Return 0
        End Try
    End Function
End Class

Public Class CDispositivoJalvaRioPrototipo
    Inherits CDispositivoHID

    Private m_SeñalAntigua As Integer = 0

    Public Sub New()
        ' Lower-casing in the base makes these codes give the key "vid_0d8c&pid_013c", so the case
        ' written here does not affect lookups.
        MyBase.New("0D8C", "013C")
        m_Nombre = "SyreRa USB JalvaRio"
        m_tipoUSB = TipoUSB.JalvaRio
        NumeroTeclas = 6
        Dim arrayNombreTeclas(5) As String
        arrayNombreTeclas(0) = "Volume Down Single Press"
        arrayNombreTeclas(1) = "Volume Down Double Press"
        arrayNombreTeclas(2) = "Volume Down Long Press"

        arrayNombreTeclas(3) = "Volume Up Single Press"
        arrayNombreTeclas(4) = "Volume Up Double Press"
        arrayNombreTeclas(5) = "Volume Up Long Press"
        Me.NombreTeclas = arrayNombreTeclas
    End Sub

    Public Overrides Property SeñalAntigua() As Integer
        Get
            Return m_SeñalAntigua
        End Get
        Set(ByVal value As Integer)
            m_SeñalAntigua = value
        End Set
    End Property

    Public Overrides Function ConvertirSeñal(ByVal bufferRecibido() As Byte) As Integer
        Try
            Dim var_y As Integer
            var_y = Convert.ToInt32(bufferRecibido(1))

            If var_y = 1 Then
                Return 2
            ElseIf var_y = 2 Then
                Return 1
            Else
                Return 0
            End If

        Catch ex As Exception
            CLogFile.addError(ex)
            Return 0
        End Try
    End Function
End Class

Public Class CDispositivoJalvaRioWireless
    Inherits CDispositivoHID

    Private m_SeñalAntigua As Integer = 0

    Public Sub New()
        ' These codes give the key "vid_0451&pid_16c1", distinct from the other two variants, so
        ' all three fit in one table.
        MyBase.New("0451", "16C1")
        m_Nombre = "SyreRa USB JalvaRio"
        m_tipoUSB = TipoUSB.JalvaRio
        NumeroTeclas = 6
        Dim arrayNombreTeclas(5) As String
        arrayNombreTeclas(0) = "Volume Down Single Press"
        arrayNombreTeclas(1) = "Volume Down Double Press"
        arrayNombreTeclas(2) = "Volume Down Long Press"

        arrayNombreTeclas(3) = "Volume Up Single Press"
        arrayNombreTeclas(4) = "Volume Up Double Press"
        arrayNombreTeclas(5) = "Volume Up Long Press"
        Me.NombreTeclas = arrayNombreTeclas
    End Sub

    Public Overrides Property SeñalAntigua() As Integer
        Get
            Return m_SeñalAntigua
        End Get
        Set(ByVal value As Integer)
            m_SeñalAntigua = value
        End Set
    End Property

    Public Overrides Function ConvertirSeñal(ByVal bufferRecibido() As Byte) As Integer
        Try
            Dim var_y As Integer
            var_y = Convert.ToInt32(bufferRecibido(1))

            If var_y = 1 Then
                Return 2
            ElseIf var_y = 2 Then
                Return 1
            Else
                Return 0
            End If

        Catch ex As Exception
            CLogFile.addError(ex)
            Return 0
        End Try
    End Function
End Class

Public Class CDispositivoBRAVAVEX
    Inherits CDispositivoHID

    Private m_SeñalAntigua As Integer = 0

    Public Sub New()
        ' No key count or key names are set here, so those keep whatever the base provides.
        MyBase.New("05F3", "00FC")
        m_Nombre = "Certified Transcription Aid Pedal"
        m_tipoUSB = TipoUSB.Pedal
    End Sub

    Public Overrides Property SeñalAntigua() As Integer
        Get
            Return m_SeñalAntigua
        End Get
        Set(ByVal value As Integer)
            m_SeñalAntigua = value
        End Set
    End Property

    Public Overrides Function ConvertirSeñal(ByVal bufferRecibido() As Byte) As Integer
        Try
            ' Byte 1 is returned unchanged, 0 to 255, with no remapping; a short or missing buffer
            ' gives 0 through the Catch.
            Return Convert.ToInt32(bufferRecibido(1))

        Catch ex As Exception
            CLogFile.addError(ex)
            Return 0
        End Try

    End Function
End Class

''' <summary>
''' Neither AnnadirTodosDispositivos nor ListaTodosDispositivosSoportados adds this class, so it
''' never appears in the tables or name lists built above.
''' </summary>
Public Class CDispositivoTeclas
    Inherits CDispositivoHID

    Private m_SeñalAntigua As Integer = 0

    Public Sub New()
        MyBase.New("0000", "0000")
        m_Nombre = "Active Keyboard & External Keypads"
        m_tipoUSB = TipoUSB.Keyboard
        ' Thirty keys are declared, but no NombreTeclas array is assigned here.
        NumeroTeclas = 30
    End Sub

    Public Overrides Property SeñalAntigua() As Integer
        Get
            Return m_SeñalAntigua
        End Get
        Set(ByVal value As Integer)
            m_SeñalAntigua = value
        End Set
    End Property

    Public Overrides Function ConvertirSeñal(ByVal bufferRecibido() As Byte) As Integer
        Try
            Return Convert.ToInt32(bufferRecibido(1))

        Catch ex As Exception
            CLogFile.addError(ex)
            Return 0
        End Try

    End Function
End Class

Public Class CDispositivoXkeys
    Inherits CDispositivoHID

    ''' <summary>
    ''' No initializer; the Integer default makes it start at 0 like the other classes.
    ''' </summary>
    Private m_SeñalAntigua As Integer

    Public Sub New()
        MyBase.New("05F3", "0261")
        m_Nombre = "Xkeys USB - 1st generation"
        m_tipoUSB = TipoUSB.Pedal
    End Sub

    Public Overrides Property SeñalAntigua() As Integer
        Get
            Return m_SeñalAntigua
        End Get
        Set(ByVal value As Integer)
            m_SeñalAntigua = value
        End Set
    End Property

    ''' <summary>
    ''' Three BTF tests on byte 1, weighted 1, 2 and 4, pack into a code from 0 to 7. Example: if
    ''' tests 1 and 3 give 1 and test 2 does not, the result is 1 + 4 = 5. A BTF result other than
    ''' exactly 1 adds nothing.
    ''' </summary>
    Public Overrides Function ConvertirSeñal(ByVal bufferRecibido() As Byte) As Integer
        Try
            Dim var_y As Integer
            Dim var_x As Integer
            var_x = Convert.ToInt32(bufferRecibido(1))
            var_y = 0
            If BTF(var_x, 1) = 1 Then
                var_y = var_y + 1
            End If

            If BTF(var_x, 2) = 1 Then
                var_y = var_y + 2
            End If

            If BTF(var_x, 3) = 1 Then
                var_y = var_y + 4
            End If
            Return var_y
        Catch ex As Exception
            CLogFile.addError(ex)
            Return 0
        End Try
    End Function
End Class
