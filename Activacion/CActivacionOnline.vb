' Handles online licence activation and licence removal by sending signed HTTP GET requests to a
' registration web service. Activar checks the product code against local data and validates the
' user's contact fields. RealizarConsultaBBDD then Base64-encodes every field and signs them with
' a SHA-1 hash over the fields plus a send key. The reply is one text line whose fixed character
' positions hold a status and a reason, and a success is accepted only if it carries a SHA-1 of
' the same fields plus a response key. The shared BorrarLicencia and EnviarMail build smaller
' signed requests from the stored registration code and disk serial. Exceptions are caught and
' logged through CLogFile, and outcomes are returned as RespuestaActivacion values, except by
' EnviarMail, which returns nothing.
Imports LogFile
Imports Utilidades
Imports System.Text

Public Class CActivacionOnline
    Inherits CActivacion

    ''' <summary>
    ''' Appended to the Base64 fields before hashing, so that the server can check an outgoing
    ''' request. Activar, BorrarLicencia and EnviarMail all use it.
    ''' </summary>
    Private Const CLAVE_FIRMA_ENVIO As String = "<SEND_SIGNATURE_KEY>"
    ''' <summary>
    ''' Appended to the Base64 fields to rebuild the signature that a success reply must carry. It
    ''' is never sent.
    ''' </summary>
    Private Const CLAVE_FIRMA_RESPUESTA As String = "<RESPONSE_SIGNATURE_KEY>"
    ''' <summary>
    ''' The pattern is anchored only at the end, so IsMatch succeeds when any tail of the address
    ''' fits it. An example is a name, then @, then dotted labels, ending in a top-level part of 2
    ''' to 9 letters.
    ''' </summary>
    Private Const REGEX_EMAIL_VALIDO As String = "[0-9a-zA-Z]([-.\w]*[0-9a-zA-Z_+])*@([0-9a-zA-Z][-\w]*[0-9a-zA-Z]\.)+[a-zA-Z]{2,9}$"

    ''' <summary>
    ''' There are three endpoints, for activation, licence deletion and the notification mail. Each
    ''' takes its parameters as a query string appended directly after the trailing '?'.
    ''' </summary>
    Const URL_PETICION_APLICACION As String = "http://registro.example/OctopusReg/index3.php?"
    Const URL_PETICION_BORRAR_LICENCIA As String = "http://registro.example/OctopusReg/borrarLicencia.php?"
    Const URL_PETICION_MAIL_BORRAR As String = "http://registro.example/OctopusReg/enviarmail.php?"


    ''' <summary>
    ''' Only stores the values in the base-class fields; nothing is validated until Activar runs.
    ''' The proxy is optional and may stay Nothing.
    ''' </summary>
    Sub New(ByVal codigo As String, ByVal version As String, ByVal diskSerial As String, ByVal nombre As String, ByVal apellidos As String, _
            ByVal email As String, ByVal repetirEmail As String, ByVal ciudad As String, ByVal pais As String, ByVal telefono As String, _
            ByVal movil As String, ByVal compania As String, ByVal lengua As String, Optional ByVal proxy As CProxy = Nothing)

        m_Codigo = codigo
        m_Version = version
        m_DiskSerial = diskSerial
        m_Nombre = nombre
        m_Apellidos = apellidos
        m_Email = email
        m_RepetirEmail = repetirEmail
        m_Compañia = compania
        m_Telefono = telefono
        m_Movil = movil
        m_laguage = lengua
        m_Proxy = proxy
        ' The address is not a constructor parameter, so it is always sent as the Base64 of an
        ' empty string and is included in both signatures that way.
        m_Direccion = ""
        m_Ciudad = ciudad
        m_Pais = pais
        APP_NAME = "Octopus"
    End Sub

    ''' <summary>
    ''' The order is: local product-code check, then field validation, then the web request. The
    ''' first failing stage's result is returned, and any unexpected exception becomes
    ''' CausaDesconocida.
    ''' </summary>
    Public Overrides Function Activar() As CActivacion.RespuestaActivacion
        Try


            Dim codigoVer As String

            ' Takes the 3 characters right after "OUC". For example, "XXOUC123..." gives IndexOf =
            ' 2, start 5, result "123". A code too short for that throws and ends as
            ' CausaDesconocida.
            codigoVer = m_Codigo.Substring(m_Codigo.IndexOf("OUC") + 3, 3)

            ' Compared with the second element returned by infoVARFichero; a mismatch is rejected
            ' before any network traffic happens.
            If codigoVer <> CUtilidades.infoVARFichero()(1) Then
                Return RespuestaActivacion.CodigoNoExistente
            End If


            '1º Comprobar los datos a enviar qusean correctos

            Dim ResultadoValidacion As CActivacion.RespuestaActivacion
            ResultadoValidacion = ValidarDatos()
            If ResultadoValidacion = RespuestaActivacion.ValidarDatosOK Then

                '2º Enviar Datos a la BBDD
                Dim ResultadoConsulta As CActivacion.RespuestaActivacion
                ResultadoConsulta = RealizarConsultaBBDD()

                Return ResultadoConsulta
            Else
                Return ResultadoValidacion
            End If


        Catch ex As Exception
            CLogFile.addError(ex)
            Return RespuestaActivacion.CausaDesconocida
        End Try
    End Function

    ''' <summary>
    ''' Hashes the locally rebuilt string and compares it, case-sensitively, with the received text.
    ''' The received text must therefore be exactly the 40 lowercase hex digits that codificarEnSHA1
    ''' produces, with nothing trailing.
    ''' </summary>
    Private Shared Function comprobarFirma(ByVal firmaRespuestaRecibida As String, ByVal firmaRespuestaCreada As String) As Boolean

        Dim firmaCreada = codificarEnSHA1(firmaRespuestaCreada)
        If firmaRespuestaRecibida = firmaCreada Then
            Return True
        Else
            Return False
        End If
    End Function

    ''' <summary>
    ''' Checks run in a fixed order and the first failure is returned. Required fields come first,
    ''' then at least one phone, then matching emails, then the email pattern, then the landline
    ''' pattern for the country.
    ''' </summary>
    Private Function ValidarDatos() As CActivacion.RespuestaActivacion
        Try

            ' These two codes, compared case-insensitively, skip every field check and go straight
            ' to the server.
            If m_Codigo.ToUpper = "A22" Or m_Codigo.ToUpper = "A69" Then
                Return RespuestaActivacion.ValidarDatosOK
            End If
            ' Or does not short-circuit, so every field is read. A Nothing field throws into the
            ' Catch instead of returning CamposIncompletos.
            If m_Nombre.Length = 0 Or m_Apellidos.Length = 0 Or m_Ciudad.Length = 0 _
            Or m_Pais.Length = 0 Or m_Email.Length = 0 Or m_RepetirEmail.Length = 0 Or m_Codigo.Length = 0 Then
                Return RespuestaActivacion.CamposIncompletos
            End If


            ' Only one of the two numbers is required; an empty one is later accepted by the "^$"
            ' patterns.
            If m_Telefono.Length = 0 And m_Movil.Length = 0 Then
                Return RespuestaActivacion.NingunTelefono
            End If

            If m_Email <> m_RepetirEmail Then
                Return RespuestaActivacion.EmailsNoCoinciden
            End If

            If EmailValido(m_Email) = False Then
                Return RespuestaActivacion.EmailNoValido
            End If

            ' Only the landline is checked here. The mobile number is sent without a format check.
            If TelefonoValido(m_Telefono, m_Pais) = False Then
                Return RespuestaActivacion.TelefonoNoValido
            End If


            Return RespuestaActivacion.ValidarDatosOK
        Catch ex As Exception
            LogFile.CLogFile.addError(ex)

        End Try
    End Function

    ''' <summary>
    ''' If the regex throws, the error is logged and the function falls through to the Boolean
    ''' default, False.
    ''' </summary>
    Private Function EmailValido(ByVal sEmailAdd As String) As Boolean

        Try
            Return System.Text.RegularExpressions.Regex.IsMatch(sEmailAdd, REGEX_EMAIL_VALIDO)

        Catch ex As Exception
            LogFile.CLogFile.addError(ex)

        End Try


    End Function


    ''' <summary>
    ''' Separators are stripped first and then matched against patterns for the country. For
    ''' example, "(91) 123-45-67" with Spain becomes "911234567", which matches ^9[0-9]{8}$. The
    ''' country string must equal "Spain" or "Belgium" exactly after trimming; any other value uses
    ''' the generic rule.
    ''' </summary>
    Private Function TelefonoValido(ByVal sTelefonoAdd As String, ByVal sPaisAdd As String) As Boolean

        Try

            sTelefonoAdd = sTelefonoAdd.Replace("-", "")
            sTelefonoAdd = sTelefonoAdd.Replace(".", "")
            sTelefonoAdd = sTelefonoAdd.Replace("_", "")
            sTelefonoAdd = sTelefonoAdd.Replace("/", "")
            sTelefonoAdd = sTelefonoAdd.Replace("(", "")
            sTelefonoAdd = sTelefonoAdd.Replace(")", "")
            sTelefonoAdd = sTelefonoAdd.Replace(" ", "")
            ' For Spain, a 9-digit national number starting with 8 or 9 is accepted, with or
            ' without a 34, 0034 or +34 prefix. An empty string is also accepted.
            If sPaisAdd.Trim = "Spain" Then
                If _
                    System.Text.RegularExpressions.Regex.IsMatch(sTelefonoAdd, "^9[0-9]{8}$") _
                Or System.Text.RegularExpressions.Regex.IsMatch(sTelefonoAdd, "^8[0-9]{8}$") _
                Or System.Text.RegularExpressions.Regex.IsMatch(sTelefonoAdd, "^349[0-9]{8}$") _
                Or System.Text.RegularExpressions.Regex.IsMatch(sTelefonoAdd, "^348[0-9]{8}$") _
                Or System.Text.RegularExpressions.Regex.IsMatch(sTelefonoAdd, "^00349[0-9]{8}$") _
                Or System.Text.RegularExpressions.Regex.IsMatch(sTelefonoAdd, "^00348[0-9]{8}$") _
                Or System.Text.RegularExpressions.Regex.IsMatch(sTelefonoAdd, "^\+349[0-9]{8}$") _
                Or System.Text.RegularExpressions.Regex.IsMatch(sTelefonoAdd, "^\+348[0-9]{8}$") _
                    Or System.Text.RegularExpressions.Regex.IsMatch(sTelefonoAdd, "^$") _
                    Then
                    Return True
                Else : Return False
                End If
            ElseIf sPaisAdd.Trim = "Belgium" Then
                If _
                    System.Text.RegularExpressions.Regex.IsMatch(sTelefonoAdd, "^0[0-9]{8}$") _
                Or System.Text.RegularExpressions.Regex.IsMatch(sTelefonoAdd, "^32[0-9]{8}$") _
                Or System.Text.RegularExpressions.Regex.IsMatch(sTelefonoAdd, "^\+32[0-9]{8}$") _
                Or System.Text.RegularExpressions.Regex.IsMatch(sTelefonoAdd, "^0032[0-9]{8}$") _
                Or System.Text.RegularExpressions.Regex.IsMatch(sTelefonoAdd, "^$") _
                    Then
                    Return True
                Else : Return False
                End If
            Else
                ' The pattern has no start anchor, so any input that ends in at least 7 digits
                ' passes, whatever comes before them.
                If _
                     System.Text.RegularExpressions.Regex.IsMatch(sTelefonoAdd, "\+?[0-9]{7}[0-9]*$") _
                    Or System.Text.RegularExpressions.Regex.IsMatch(sTelefonoAdd, "^$") _
                    Then
                    Return True
                Else : Return False
                End If
            End If


        Catch ex As Exception
            LogFile.CLogFile.addError(ex)

        End Try

    End Function


    ''' <summary>
    ''' Uses the same stripping and country choice as TelefonoValido, but with mobile prefixes: 6
    ''' for Spain, and 04 or 4 after the country code for Belgium.
    ''' </summary>
    Private Function MovilValido(ByVal sMovilAdd As String, ByVal sPaisAdd As String) As Boolean

        Try
            sMovilAdd = sMovilAdd.Replace("-", "")
            sMovilAdd = sMovilAdd.Replace(".", "")
            sMovilAdd = sMovilAdd.Replace("_", "")
            sMovilAdd = sMovilAdd.Replace("/", "")
            sMovilAdd = sMovilAdd.Replace("(", "")
            sMovilAdd = sMovilAdd.Replace(")", "")
            sMovilAdd = sMovilAdd.Replace(" ", "")

            If sPaisAdd.Trim = "Spain" Then
                If _
                        System.Text.RegularExpressions.Regex.IsMatch(sMovilAdd, "^6[0-9]{8}$") _
                    Or System.Text.RegularExpressions.Regex.IsMatch(sMovilAdd, "^346[0-9]{8}$") _
                    Or System.Text.RegularExpressions.Regex.IsMatch(sMovilAdd, "^00346[0-9]{8}$") _
                    Or System.Text.RegularExpressions.Regex.IsMatch(sMovilAdd, "^\+346[0-9]{8}$") _
                    Or System.Text.RegularExpressions.Regex.IsMatch(sMovilAdd, "^$") _
                    Then
                    Return True
                Else : Return False
                End If
            ElseIf sPaisAdd.Trim = "Belgium" Then
                If _
                    System.Text.RegularExpressions.Regex.IsMatch(sMovilAdd, "^04[0-9]{8}$") _
                Or System.Text.RegularExpressions.Regex.IsMatch(sMovilAdd, "^324[0-9]{8}$") _
                Or System.Text.RegularExpressions.Regex.IsMatch(sMovilAdd, "^\+324[0-9]{8}$") _
                Or System.Text.RegularExpressions.Regex.IsMatch(sMovilAdd, "^00324[0-9]{8}$") _
                Or System.Text.RegularExpressions.Regex.IsMatch(sMovilAdd, "^$") _
                    Then
                    Return True
                Else : Return False
                End If
            Else
                If _
                     System.Text.RegularExpressions.Regex.IsMatch(sMovilAdd, "\+?[0-9]{7}[0-9]*$") _
                    Or System.Text.RegularExpressions.Regex.IsMatch(sMovilAdd, "^$") _
                    Then
                    Return True
                Else : Return False
                End If
            End If
        Catch ex As Exception
            LogFile.CLogFile.addError(ex)

        End Try

    End Function

    ''' <summary>
    ''' Encodes the UTF-8 bytes. An empty string gives an empty result, and an exception is logged
    ''' and gives Nothing.
    ''' </summary>
    Private Shared Function codificarEnBase64(ByVal cadena As String) As String
        Try
            Dim bytes As Byte() = New Byte(cadena.Length) {}
            Return Convert.ToBase64String(System.Text.Encoding.UTF8.GetBytes(cadena))
        Catch ex As Exception
            LogFile.CLogFile.addError(ex)
            Return Nothing
        End Try
    End Function


    ''' <summary>
    ''' Returns the SHA-1 digest as 40 lowercase hex characters. Each byte below 16 gets a leading
    ''' zero, so byte 10 becomes "0a" rather than "a" and the length stays fixed for the comparison
    ''' in comprobarFirma.
    ''' </summary>
    Private Shared Function codificarEnSHA1(ByVal cadena As String) As String

        Try
            Dim Ascii As New System.Text.UTF8Encoding()
            Dim Str() As Byte = Ascii.GetBytes(cadena)
            Dim SHA1Cod As New System.Security.Cryptography.SHA1CryptoServiceProvider()
            Dim result() As Byte = SHA1Cod.ComputeHash(Str)

            Dim sb As New StringBuilder

            For c As Integer = 0 To result.Length - 1
                If result(c) < 16 Then
                    sb.Append("0")
                End If
                sb.Append(result(c).ToString("x"))
            Next
            Return sb.ToString
        Catch ex As Exception
            LogFile.CLogFile.addError(ex)
            Return Nothing
        End Try


    End Function


    ''' <summary>
    ''' Builds the signed activation request, sends it, and turns the first line of the reply into a
    ''' RespuestaActivacion. WebExceptions are sorted into Proxy or Firewall by their message text.
    ''' </summary>
    Private Function RealizarConsultaBBDD() As RespuestaActivacion

        Dim firmaRespuestaCreada, Cod_Prod, Hd64, version64, Nombre64, Apellidos64, Empresa64, Email64, Telefono64, Movil64, Direccion64, Ciudad64, Pais64 As String
        Dim myRead As IO.StreamReader
        Dim firmaRespuestaRecibida, texto As String
        Dim request As System.Net.HttpWebRequest
        Dim datos As System.Net.HttpWebResponse

        Try

            '-----------------------------------------codificamos los datos en base64-------------------------------------------------------
            Cod_Prod = codificarEnBase64(m_Codigo)
            version64 = codificarEnBase64(m_Version)
            Hd64 = codificarEnBase64(m_DiskSerial)
            Nombre64 = codificarEnBase64(m_Nombre)
            Apellidos64 = codificarEnBase64(m_Apellidos)
            Empresa64 = codificarEnBase64(m_Compañia)
            Email64 = codificarEnBase64(m_Email)
            Telefono64 = codificarEnBase64(m_Telefono)
            Movil64 = codificarEnBase64(m_Movil)
            Direccion64 = codificarEnBase64(m_Direccion)
            Ciudad64 = codificarEnBase64(m_Ciudad)
            Pais64 = codificarEnBase64(m_Pais)
            '-----------------------------------------creamos la firma a enviar--------------------------------------------------------------

            firmaRespuestaCreada = codificarEnSHA1(Cod_Prod & Hd64 & version64 & Nombre64 & Apellidos64 & Empresa64 & Email64 & Telefono64 & Movil64 & Direccion64 & Ciudad64 & Pais64 & CLAVE_FIRMA_ENVIO)
            '-----------------------------------------realizamos la peticion a la base de datos----------------------------------------------
            request = System.Net.WebRequest.Create(URL_PETICION_APLICACION & "cod_Prod=" & Cod_Prod & "&HD=" & Hd64 & "&ver_Prod=" & version64 & "&name=" & Nombre64 & "&surname=" & Apellidos64 & "&company=" & Empresa64 & "&email=" & Email64 & "&telephone=" & Telefono64 & "&mobile=" & Movil64 & "&address=" & Direccion64 & "&city=" & Ciudad64 & "&country=" & Pais64 & "&language=" & m_laguage & "&f=" & firmaRespuestaCreada)

            ' With no proxy given, m_Proxy is Nothing and this call throws. That is logged, and
            ' the request is sent with its default settings.
            Try
                request = m_Proxy.ObtenerProxy(request)
            Catch ex As Exception
                LogFile.CLogFile.addError(ex)

            End Try

            ' A WebException here, such as a timeout or an HTTP error, goes to the WebException
            ' handler below.
            datos = request.GetResponse()


            myRead = New IO.StreamReader(datos.GetResponseStream, Encoding.UTF8)

            '-------------------------------------obtenemos la respuesta-----------------------------------------------------------------------
            texto = myRead.ReadLine()

            ' HayConexion is checked only after a reply has been read; if it reports False, the
            ' reply is ignored and ErrorDeConexion is returned.
            If CUtilidades.HayConexion() = True Then


                ' Index 1 holds the status: 0 is refused, 1 is accepted, 2 is trial. When the
                ' status is 0, index 3 holds the reason. A reply shorter than 4 characters throws
                ' and ends as CausaDesconocida.
                Select Case texto.Chars(1).ToString()
                    Case "0"

                        Select Case texto.Chars(3).ToString()
                            Case "0"
                                Return RespuestaActivacion.CodigoNoExistente
                            Case "1"
                                Return RespuestaActivacion.VersionIncorrecta
                            Case "2"
                                Return RespuestaActivacion.NumeroMaximoDeInstalaciones
                            Case "4"
                                Return RespuestaActivacion.LaFirmaNoCoincide
                        End Select

                        Exit Select


                    Case "1"

                        '-----------------------------------------comprobamos si la firma recibida coincide con la que esperabamos------------------------------------------
                        firmaRespuestaRecibida = texto.Substring(3)
                        ' This is the same string the request signature was built from, but with
                        ' the response key, so a reply signed for other data or with another key
                        ' is rejected.
                        firmaRespuestaCreada = Cod_Prod & Hd64 & version64 & Nombre64 & Apellidos64 & Empresa64 & Email64 & Telefono64 & Movil64 & Direccion64 & Ciudad64 & Pais64 & CLAVE_FIRMA_RESPUESTA

                        If comprobarFirma(firmaRespuestaRecibida, firmaRespuestaCreada) = True Then
                            Return RespuestaActivacion.EXITO
                        Else
                            Return RespuestaActivacion.LaFirmaNoCoincide
                        End If

                    Case "2"
                        Return RespuestaActivacion.EjecucionesDePrueba

                    Case Else

                        Return RespuestaActivacion.CausaDesconocida

                End Select
            Else
                Return RespuestaActivacion.ErrorDeConexion
            End If


        Catch webEx As System.Net.WebException

            ' The match is case-sensitive; any other WebException, including DNS and timeout
            ' failures, is reported as Firewall.
            If webEx.Message.Contains("Proxy") = True Then
                LogFile.CLogFile.addError(webEx)
                Return RespuestaActivacion.Proxy


            Else
                LogFile.CLogFile.addError(webEx)
                Return RespuestaActivacion.Firewall
            End If
        Catch ex As Exception
            LogFile.CLogFile.addError(ex)
            Return RespuestaActivacion.CausaDesconocida
        End Try


    End Function

    ''' <summary>
    ''' Sends the removal reason to the mail endpoint. The reply line is read but not interpreted,
    ''' and all errors are only logged, so the caller gets no result.
    ''' </summary>
    Public Shared Sub EnviarMail(ByVal Nombre_App As String, ByVal diskserial As String, ByVal ProxyUsuario As String, ByVal ProxyContraseña As String, _
                               ByVal ProxyHost As String, ByVal proxyPuerto As String, ByVal motivo As String)

        Dim CodigoRegistro As String
        Dim firmaMandada As String
        Dim Cod_Prod As String
        Dim Hd64 As String
        Dim myRead As IO.StreamReader
        Dim proxy As CProxy
        Dim respuestaServidor As String
        Dim request As System.Net.HttpWebRequest
        Dim datos As System.Net.HttpWebResponse
        'añadido
        Dim uriProxy As Uri
        Dim motivo64 As String


        Try
            CodigoRegistro = ""

            ' The registration code is read back from the locally stored licence data for the
            ' named application.
            CodigoRegistro = CDatosLicencia.SacarCodigoRegistro(Nombre_App)
            Cod_Prod = codificarEnBase64(CodigoRegistro)
            Hd64 = codificarEnBase64(diskserial)
            motivo64 = codificarEnBase64(motivo)

            ' Only the code and the disk serial are signed; the reason is appended after the
            ' signature without being covered by it.
            firmaMandada = codificarEnSHA1(Cod_Prod & Hd64 & CLAVE_FIRMA_ENVIO)

            request = System.Net.WebRequest.Create(URL_PETICION_MAIL_BORRAR & "cod_Prod=" & Cod_Prod & "&HD=" & Hd64 & "&f=" & firmaMandada & "&motivo=" & motivo64)

            ' An empty proxy user means the default CProxy is used. Otherwise a manual proxy is
            ' built from host, user, password and port.
            If ProxyUsuario.Length = 0 Then
                proxy = New CProxy()
            Else
                uriProxy = Nothing


                Try
                    ' This parse only logs a bad host. The New Uri inside the constructor call
                    ' below parses it again, and that second failure aborts the method through the
                    ' outer Catch.
                    uriProxy = New Uri(ProxyHost)
                Catch ex As Exception
                    LogFile.CLogFile.addError(ex)

                End Try


                proxy = New CProxy(CProxy.tProxyOption.Manual, False, ProxyUsuario, ProxyContraseña, New Uri(ProxyHost), proxyPuerto)
            End If

            Try
                request = proxy.ObtenerProxy(request)
            Catch ex As Exception
                LogFile.CLogFile.addError(ex)
            End Try

            datos = request.GetResponse()
            myRead = New IO.StreamReader(datos.GetResponseStream, Encoding.UTF8)

            respuestaServidor = myRead.ReadLine

        Catch webEx As System.Net.WebException

            If webEx.Message.Contains("Proxy") = True Then
                LogFile.CLogFile.addError(webEx)

            End If

            LogFile.CLogFile.addError(webEx)

        Catch ex As Exception
            LogFile.CLogFile.addError(ex)

        End Try
    End Sub

    ''' <summary>
    ''' Asks the server to delete the licence tied to the stored registration code and this disk
    ''' serial. The reply uses the same position-based format as activation.
    ''' </summary>
    Public Shared Function BorrarLicencia(ByVal Nombre_App As String, ByVal diskserial As String, ByVal ProxyUsuario As String, ByVal ProxyContraseña As String, _
                               ByVal ProxyHost As String, ByVal proxyPuerto As String) As RespuestaActivacion

        Dim CodigoRegistro As String
        Dim firmaMandada As String
        Dim firmaEsperada As String
        Dim Cod_Prod As String
        Dim Hd64 As String
        Dim myRead As IO.StreamReader
        Dim proxy As CProxy
        Dim respuestaServidor As String
        Dim request As System.Net.HttpWebRequest
        Dim datos As System.Net.HttpWebResponse
        'añadido
        Dim uriProxy As Uri

        Try
            CodigoRegistro = ""

            CodigoRegistro = CDatosLicencia.SacarCodigoRegistro(Nombre_App)
            Cod_Prod = codificarEnBase64(CodigoRegistro)
            Hd64 = codificarEnBase64(diskserial)

            ' The signature covers the code and the disk serial with the send key, the same as in
            ' EnviarMail.
            firmaMandada = codificarEnSHA1(Cod_Prod & Hd64 & CLAVE_FIRMA_ENVIO)


            request = System.Net.WebRequest.Create(URL_PETICION_BORRAR_LICENCIA & "cod_Prod=" & Cod_Prod & "&HD=" & Hd64 & "&f=" & firmaMandada)

            If ProxyUsuario.Length = 0 Then
                proxy = New CProxy()
            Else
                uriProxy = Nothing


                Try
                    uriProxy = New Uri(ProxyHost)
                Catch ex As Exception
                    LogFile.CLogFile.addError(ex)

                End Try


                proxy = New CProxy(CProxy.tProxyOption.Manual, False, ProxyUsuario, ProxyContraseña, New Uri(ProxyHost), proxyPuerto)
            End If

            Try
                request = proxy.ObtenerProxy(request)
            Catch ex As Exception
                LogFile.CLogFile.addError(ex)


            End Try

            datos = request.GetResponse()
            myRead = New IO.StreamReader(datos.GetResponseStream, Encoding.UTF8)

            respuestaServidor = myRead.ReadLine


            ' Index 1 is the status and index 3 the reason when refused, the same as in
            ' RealizarConsultaBBDD.
            Select Case respuestaServidor.Chars(1).ToString()
                Case "0"

                    Select Case respuestaServidor.Chars(3).ToString()
                        Case "0"
                            Return RespuestaActivacion.CodigoNoExistente
                        Case "1"
                            Return RespuestaActivacion.VersionIncorrecta
                        Case "2"
                            Return RespuestaActivacion.NumeroMaximoDeInstalaciones
                        Case "4"

                            Return RespuestaActivacion.LaFirmaNoCoincide
                    End Select

                    Exit Select


                Case "1"


                    ' The expected signature covers just the code and the disk serial plus the
                    ' response key.
                    firmaEsperada = Cod_Prod & Hd64 & CLAVE_FIRMA_RESPUESTA


                    firmaMandada = respuestaServidor.Substring(3)

                    If comprobarFirma(firmaMandada, firmaEsperada) = True Then
                        Return RespuestaActivacion.EXITO
                    Else
                        Return RespuestaActivacion.LaFirmaNoCoincide
                    End If

                Case "2"

                    Return RespuestaActivacion.EjecucionesDePrueba
                Case Else
                    ' An unrecognised status is reported as ErrorDeConexion when HayConexion
                    ' reports True, and as CausaDesconocida otherwise.
                    If CUtilidades.HayConexion = True Then
                        Return RespuestaActivacion.ErrorDeConexion
                    End If

                    Return RespuestaActivacion.CausaDesconocida
            End Select

        Catch webEx As System.Net.WebException
            ' As in activation, a message containing "Proxy" maps to Proxy and every other
            ' WebException maps to Firewall.
            If webEx.Message.Contains("Proxy") = True Then
                LogFile.CLogFile.addError(webEx)
                Return RespuestaActivacion.Proxy

            Else
                LogFile.CLogFile.addError(webEx)

                Return RespuestaActivacion.Firewall
            End If

        Catch ex As Exception
            LogFile.CLogFile.addError(ex)
            Return RespuestaActivacion.CausaDesconocida
        End Try

    End Function

End Class
