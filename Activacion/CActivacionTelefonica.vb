''' <summary>
''' Validates a telephone activation: the entered code must carry, three characters after "OUC", the
''' letters returned by Utilidades.CUtilidades.infoVARFichero, both code fields must be filled, and
''' the user's telephone code must equal one computed locally. The expected code is built by joining
''' disk serial, first version character and activation code, then doubling that text a number of
''' times set by its last character, swapping two characters chosen by its second-to-last character,
''' and taking an MD5 digest as hexadecimal. The shared overload of CalcularCodigoTelefonico reads
''' the serial from DiscoDuro.CDiscoDuro instead, and CContador uses it to name its counter file.
''' CalcularCodigoAdministracion runs a mod-7 variant of the same steps.
''' </summary>
Public Class CActivacionTelefonica
    Inherits CActivacion

    ''' <summary>
    ''' Telephone code typed by the user; it is empty when the three-argument constructor is used.
    ''' </summary>
    Private m_CodigoTelefonico As String

    ''' <summary>
    ''' Fills the fields inherited from CActivacion; this is the only overload that supplies a
    ''' telephone code, so it is the one with which Activar can reach EXITO.
    ''' </summary>
    Public Sub New(ByVal codigo As String, ByVal codigoTelefonico As String, ByVal version As String, ByVal diskSerial As String)
        m_Codigo = codigo
        m_CodigoTelefonico = codigoTelefonico
        m_Version = version
        m_DiskSerial = diskSerial
    End Sub

    ''' <summary>
    ''' With this overload m_CodigoTelefonico is empty, so Activar always stops at ValidarDatos with
    ''' CamposIncompletos; the instance still serves CalcularCodigoTelefonico and
    ''' CalcularCodigoAdministracion.
    ''' </summary>
    Public Sub New(ByVal codigo As String, ByVal version As String, ByVal diskSerial As String)
        m_Codigo = codigo
        m_CodigoTelefonico = ""
        m_Version = version
        m_DiskSerial = diskSerial
    End Sub

    ''' <summary>
    ''' Returns CodigoNoExistente, the ValidarDatos result, EXITO or ActivacionTelefonicaFallida;
    ''' any exception, such as a code too short for the Substring, also yields
    ''' ActivacionTelefonicaFallida.
    ''' </summary>
    Public Overrides Function Activar() As CActivacion.RespuestaActivacion
        Dim Resultado As RespuestaActivacion

        Try
            'Primer paso, comprobar que el codigo es inicialmente correcto
            'Podemos hacerlo viendo si el codigo contiene las tres letras de
            'nuestro distribuidor.

            'Obtenemos las 3 letras
            Dim LetrasCodigo = m_Codigo.Substring(m_Codigo.IndexOf("OUC") + 3, 3)

            ' When "OUC" is absent, IndexOf returns -1, so LetrasCodigo is taken from positions 2
            ' to 4 instead; for "ABCDEF" that is "CDE". The comparison is against the second
            ' element of the array from infoVARFichero.
            If LetrasCodigo <> Utilidades.CUtilidades.infoVARFichero()(1) Then
                Resultado = RespuestaActivacion.CodigoNoExistente
                ' Exit Try jumps straight to the final Return, skipping validation and the code
                ' comparison.
                Exit Try
            End If

            'Validamos los datos que nos han introducido
            Resultado = ValidarDatos()

            ' The local code is compared only after both fields are known to be filled;
            ' CalcularCodigoTelefonico returns "" on failure, which can never equal the non-empty
            ' telephone code here.
            If Resultado = RespuestaActivacion.ValidarDatosOK Then
                'Una vez validados los datos, comprobamos que el codigo telefonico que nos han 
                'introducido corresponde con el nuestro
                If (CalcularCodigoTelefonico() = m_CodigoTelefonico) Then
                    Resultado = RespuestaActivacion.EXITO
                Else
                    Call LogFile.CLogFile.addDebug("ActivacionTelefonicaFallida")
                    Resultado = RespuestaActivacion.ActivacionTelefonicaFallida
                End If
            Else
                Call LogFile.CLogFile.addDebug("ValidarDatos:DatosIncompletos")
                ' Returns early with the ValidarDatos result, so the caller sees CamposIncompletos
                ' rather than a failure code.
                Return Resultado
            End If

        Catch ex As System.Exception
            Call LogFile.CLogFile.addError(ex)
            Resultado = RespuestaActivacion.ActivacionTelefonicaFallida
        End Try

        Return Resultado
    End Function

    ''' <summary>
    ''' Checks only that neither field is empty, not their format or length.
    ''' </summary>
    Private Function ValidarDatos() As RespuestaActivacion
        Try
            'Comprueba que los campos obligatorios estan rellenos
            If m_Codigo.Length = 0 Or m_CodigoTelefonico.Length = 0 Then
                Return RespuestaActivacion.CamposIncompletos
            End If

            Return RespuestaActivacion.ValidarDatosOK
        Catch ex As System.Exception
            Call LogFile.CLogFile.addError(ex)
        End Try
    End Function

    ''' <summary>
    ''' Doubles the input m times, where m is the last character's code mod 10, so the result holds
    ''' 2^m copies; a last character '5' (code 53) gives m = 3 and a 10-character input grows to 80.
    ''' When m is 0 or 1, or the input is empty, it is returned unchanged.
    ''' </summary>
    Private Shared Function Repeticiones(ByVal entrada As String) As String
        Try
            Dim multiplicador As Integer = 1
            If entrada.Length > 0 Then
                multiplicador = AscW(entrada.Chars(entrada.Length - 1))
                multiplicador = multiplicador Mod 10
            End If
            If multiplicador > 1 Then
                For i As Integer = 1 To multiplicador
                    entrada = entrada + entrada
                Next
                Return entrada
            End If
            Return entrada
        Catch ex As System.Exception
            Call LogFile.CLogFile.addError(ex)
            Return ""
        End Try
    End Function

    ''' <summary>
    ''' Same steps as Repeticiones but with mod 7, so at most 2^6 = 64 copies; only
    ''' CalcularCodigoAdministracion calls it.
    ''' </summary>
    Private Function RepeticionesAdministracion(ByVal entrada As String) As String
        Try
            Dim multiplicador As Integer = 1
            If entrada.Length > 0 Then
                multiplicador = AscW(entrada.Chars(entrada.Length - 1))
                multiplicador = multiplicador Mod 7
            End If
            If multiplicador > 1 Then
                For i As Integer = 1 To multiplicador
                    entrada = entrada + entrada
                Next
                Return entrada
            End If
            Return entrada
        Catch ex As System.Exception
            Call LogFile.CLogFile.addError(ex)
            Return ""
        End Try
    End Function

    ''' <summary>
    ''' Swaps character 0 with the one at offset m, where m is the second-to-last character's code
    ''' mod 10 plus 1 (1 to 10). The loop bound, length Mod m, is always below the step m, so only j
    ''' = 0 runs: for length 20 and m = 6 the bound is 2 and characters 0 and 6 trade places.
    ''' Strings not longer than m come back unchanged.
    ''' </summary>
    Private Shared Function Reordenar(ByVal entrada As String) As String
        Try
            Dim multiplicador As Integer = 1
            If entrada.Length > 1 Then
                multiplicador = AscW(entrada.Chars(entrada.Length - 2))
                multiplicador = multiplicador Mod 10
                multiplicador = multiplicador + 1
            End If
            Dim j As Integer = 0
            ' Reads come from entrada while writes go to this copy, so the swap needs no
            ' temporary.
            Dim chars As New System.Text.StringBuilder(entrada)
            For j = 0 To entrada.Length Mod multiplicador Step multiplicador
                If j + multiplicador < entrada.Length Then
                    chars(j) = entrada.Chars(j + multiplicador)
                    chars(j + multiplicador) = entrada.Chars(j)
                End If
            Next
            Return chars.ToString()
        Catch ex As System.Exception
            Call LogFile.CLogFile.addError(ex)
            Return entrada
        End Try
    End Function

    ''' <summary>
    ''' Mod-7 twin of Reordenar, so m ranges from 1 to 7.
    ''' </summary>
    Private Function ReordenarAdministracion(ByVal entrada As String) As String
        Try
            Dim multiplicador As Integer = 1
            If entrada.Length > 1 Then
                multiplicador = AscW(entrada.Chars(entrada.Length - 2))
                multiplicador = multiplicador Mod 7
                multiplicador = multiplicador + 1
            End If
            Dim j As Integer = 0
            Dim chars As New System.Text.StringBuilder(entrada)
            For j = 0 To entrada.Length Mod multiplicador Step multiplicador
                If j + multiplicador < entrada.Length Then
                    chars(j) = entrada.Chars(j + multiplicador)
                    chars(j + multiplicador) = entrada.Chars(j)
                End If
            Next
            Return chars.ToString()
        Catch ex As System.Exception
            Call LogFile.CLogFile.addError(ex)
            Return entrada
        End Try
    End Function

    Private Shared Function GenerateHash(ByVal entrada As String) As String
        Try
            Dim data() As Byte

            ' Convert the input string to a byte[]. 
            Dim objUTF = New System.Text.UnicodeEncoding
            ' UnicodeEncoding yields UTF-16 little-endian bytes, so hashing the same text as ASCII
            ' or UTF-8 would give a different digest.
            data = objUTF.GetBytes(entrada)

            ' Create a new instance of the MD5CryptoServiceProvider object. 
            Dim md5Hasher = New System.Security.Cryptography.MD5CryptoServiceProvider

            ' Convert the input string to a byte[] and compute the hash. 
            Dim result() As Byte = md5Hasher.ComputeHash(data)
            Dim хэш As New System.Text.StringBuilder
            ' Hex writes bytes below 16 as one uppercase digit without padding, so the digest
            ' string is 16 to 32 characters long and any matching code must be built the same way.
            For i As Integer = 0 To result.Length - 1
                ' ПРЕОБРАЗОВАНИЕ БАЙТ В СТРОКУ 16X
                хэш.Append(Hex(result(i)))
            Next

            Return хэш.ToString()
        Catch ex As System.Exception
            Call LogFile.CLogFile.addError(ex)
            Return ""
        End Try
    End Function

    Public Function CalcularCodigoTelefonico() As String
        Try
            Dim entrada As String
            ' Any change to this order or to the helper sequence must be mirrored in the shared
            ' overload, which CContador uses for its file names. An empty m_Version throws and the
            ' method returns "".
            entrada = m_DiskSerial + m_Version.Chars(0) + m_Codigo
            entrada = Repeticiones(entrada)
            entrada = Reordenar(entrada)
            entrada = GenerateHash(entrada)
            Return entrada
        Catch ex As System.Exception
            Call LogFile.CLogFile.addError(ex)
            Return ""
        End Try
    End Function

    'Calcula el código telefonico utilizando el serial del disco duro
    Public Shared Function CalcularCodigoTelefonico(ByVal Codigo As String, ByVal Version As String) As String
        Try
            Dim entrada As String
            ' Uses the same steps as the instance method, so both give the same code when the
            ' serials match.
            entrada = DiscoDuro.CDiscoDuro.Serial + Version.Chars(0) + Codigo
            entrada = Repeticiones(entrada)
            entrada = Reordenar(entrada)
            entrada = GenerateHash(entrada)
            Return entrada
        Catch ex As System.Exception
            Call LogFile.CLogFile.addError(ex)
            Return ""
        End Try
    End Function

    'funcion temporal en version de administracion
    'se usa solo en la administracion segura de certificados
    Public Function CalcularCodigoAdministracion() As String
        Try
            Dim entrada As String
            ' The version character goes before the serial here, unlike the telephone code, and
            ' the mod-7 helpers are used, so this is a separate value from
            ' CalcularCodigoTelefonico.
            entrada = m_Version.Chars(0) + m_DiskSerial + m_Codigo
            entrada = RepeticionesAdministracion(entrada)
            entrada = ReordenarAdministracion(entrada)
            entrada = GenerateHash(entrada)
            Return entrada
        Catch ex As System.Exception
            Call LogFile.CLogFile.addError(ex)
            Return ""
        End Try
    End Function
End Class
