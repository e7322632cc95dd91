' Asks two licensing web pages, once at construction, whether the subscription date for this
' license is still valid and how many days remain. The constructors build the same per-license
' file path as the trial class. ObtenerFecha then reads the code stored after the first line break
' of the encrypted file and asks one page for a "SI". ObtenerDiasRestantes sends the registered
' activation code to the other page and parses the number it returns. Both results are cached in
' fields exposed by read-only properties, with failures becoming False and -1.
Imports System.Net
Imports System.IO
Imports System.Text
Imports System.Security.Cryptography
Imports Utilidades

Public Class CFechaSaaS
    'Claves para los webservices
    Private Const MAX_EJECUCIONES_PRUEBA As Integer = 10
    Private Const CLAVE_FIRMA_ENVIO As String = "<CLAVE_FIRMA_ENVIO>"
    Private Const CLAVE_FIRMA_RESPUESTA As String = "<CLAVE_FIRMA_RESPUESTA>"

    Private Const URL_FECHASAAS As String = "http://licencias.example/OctopusSaaS/fechaSaaS.php?"
    Private Const URL_RETORNAFECHASAAS As String = "http://licencias.example/OctopusSaaS/retornaFechaSaaS.php?"

    Private m_NombreFichero As String
    Private m_RutaFichero As String

    ''' <summary>
    ''' False when the file is missing or unreadable, or when the service answered anything but
    ''' "SI".
    ''' </summary>
    Private m_FechaValida As Boolean
    ''' <summary>
    ''' -1 when the request or the parsing fails.
    ''' </summary>
    Private m_DiasRestantesSaaS As Integer

    Private m_DatosLicencia As CDatosLicencia

    ''' <summary>
    ''' Constructor de fechas SaaS
    ''' </summary>
    ''' <param name="datosLicencia">datos de la licencia</param>
    ''' <remarks></remarks>
    Public Sub New(ByVal datosLicencia As CDatosLicencia)
        m_DatosLicencia = datosLicencia
        m_NombreFichero = m_DatosLicencia.CalcularCodigoActivacionTelefonica()
        ' Same folder and file-name scheme as the trial-run file, so with the same license data
        ' both classes use the same file.
        m_RutaFichero = System.Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData) & System.IO.Path.DirectorySeparatorChar & _
                        My.Application.Info.CompanyName & System.IO.Path.DirectorySeparatorChar & _
                        m_DatosLicencia.NombreAplicacion & System.IO.Path.DirectorySeparatorChar & _
                        m_NombreFichero & ".dll"
        ' Both queries need m_DatosLicencia, and ObtenerFecha also needs the path, so these calls
        ' stay after the assignments above.
        m_FechaValida = ObtenerFecha()
        m_DiasRestantesSaaS = ObtenerDiasRestantes()
    End Sub

    ''' <summary>
    ''' Constructor de fechas SaaS
    ''' </summary>
    ''' <param name="codigo">codigo</param>
    ''' <param name="nombreAplicacion">nombre de la aplicación</param>
    ''' <remarks></remarks>
    Public Sub New(ByVal codigo As String, ByVal nombreAplicacion As String)
        m_DatosLicencia = New CDatosLicencia(nombreAplicacion, codigo)
        m_NombreFichero = m_DatosLicencia.CalcularCodigoActivacionTelefonica()
        m_RutaFichero = System.Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData) & System.IO.Path.DirectorySeparatorChar & _
                        My.Application.Info.CompanyName & System.IO.Path.DirectorySeparatorChar & _
                        nombreAplicacion & System.IO.Path.DirectorySeparatorChar & _
                        m_NombreFichero & ".dll"
        m_FechaValida = ObtenerFecha()
        m_DiasRestantesSaaS = ObtenerDiasRestantes()
    End Sub


    ''' <summary>
    ''' Proiedad fecha es valida
    ''' </summary>
    ''' <value>True si es valida, False si no lo es</value>
    ''' <returns>True si es valida, False si no lo es</returns>
    ''' <remarks></remarks>
    Public ReadOnly Property FechaValida() As Boolean
        Get
            Return m_FechaValida
        End Get
    End Property

    ''' <summary>
    ''' Propiedad dias restantes SaaS
    ''' </summary>
    ''' <value>Dias restaantes de uso gratuito</value>
    ''' <returns>Dias restaantes de uso gratuito</returns>
    ''' <remarks></remarks>
    Public ReadOnly Property DiasRestantesSaaS() As Integer
        Get
            Return m_DiasRestantesSaaS
        End Get
    End Property


    ''' <summary>
    ''' Returns False when there is no file or anything throws, including content without a CRLF;
    ''' otherwise it returns the flag RealizarConsultaBBDD has just set.
    ''' </summary>
    Private Function ObtenerFecha() As Boolean
        Try
            If (System.IO.File.Exists(m_RutaFichero)) Then
                Dim cadena As String = System.IO.File.ReadAllText(m_RutaFichero)
                Dim contenido As String = Decrypt(cadena)
                ' extrae el codigo
                RealizarConsultaBBDD(contenido.Substring(contenido.IndexOf(vbCrLf)).Trim())
                Return m_FechaValida
            Else
                Return False
            End If

        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' The file plays no part here: the code sent is the registered activation code from the
    ''' license data.
    ''' </summary>
    Private Function ObtenerDiasRestantes() As Integer
        Try
            RealizarConsultaBBDDDiasRestantes(m_DatosLicencia.CodigoActivacionReg())
            Return m_DiasRestantesSaaS
        Catch ex As Exception
            Return -1
        End Try
    End Function

    Private Sub RealizarConsultaBBDD(ByVal codigo As String)
        Try
            Dim cod_Prod As String = codificarEnBase64(codigo)
            Dim ver_Prod As String = codificarEnBase64(My.Application.Info.Version.Major & My.Application.Info.Version.Minor & My.Application.Info.Version.Build)
            Dim cod_HardDisk As String = codificarEnBase64(m_DatosLicencia.DiskSerial)
            Dim Firma = codificarEnSHA1(cod_Prod & cod_HardDisk & ver_Prod & CLAVE_FIRMA_ENVIO)
            ' Only the raw code goes in the query, appended as it is.
            Dim Request As HttpWebRequest = WebRequest.Create(URL_FECHASAAS & "cod_Prod=" & codigo)
            Dim Response As HttpWebResponse = Request.GetResponse()
            Dim Reader As StreamReader = New StreamReader(Response.GetResponseStream, Encoding.UTF8)
            Dim resp As String = Reader.ReadLine()
            ' Exact, case-sensitive match on the first line only; an empty body gives Nothing and
            ' so False.
            If resp = "SI" Then
                m_FechaValida = True
            Else
                m_FechaValida = False
            End If

        Catch ex As Exception
            LogFile.CLogFile.addError(ex)
            m_FechaValida = False
        End Try
    End Sub

    Private Sub RealizarConsultaBBDDDiasRestantes(ByVal codigo As String)
        Try
            Dim cod_Prod As String = codificarEnBase64(codigo)
            Dim ver_Prod As String = codificarEnBase64(My.Application.Info.Version.Major & My.Application.Info.Version.Minor & My.Application.Info.Version.Build)
            Dim cod_HardDisk As String = codificarEnBase64(m_DatosLicencia.DiskSerial)
            Dim Firma = codificarEnSHA1(cod_Prod & cod_HardDisk & ver_Prod & CLAVE_FIRMA_ENVIO)
            Dim Request As HttpWebRequest = WebRequest.Create(URL_RETORNAFECHASAAS & "cod_Prod=" & codigo)
            Dim Response As HttpWebResponse = Request.GetResponse()
            Dim Reader As StreamReader = New StreamReader(Response.GetResponseStream, Encoding.UTF8)
            ' Reads the whole body, unlike the date check, which uses only the first line.
            Dim resp As String = Reader.ReadToEnd()

            Try
                ' Keeps the part before the first dot: "15.7" gives 15. If that fails, the whole
                ' text is tried, and if that also fails the outer Catch sets -1.
                m_DiasRestantesSaaS = CInt(resp.Split(CChar("."))(0))
            Catch
                m_DiasRestantesSaaS = CInt(resp)
            End Try

        Catch ex As Exception
            LogFile.CLogFile.addError(ex)
            m_DiasRestantesSaaS = -1
        End Try
    End Sub

    ''' <summary>
    ''' Same scheme as the trial class, with the key from the disk serial, so both classes decrypt
    ''' the same file contents; exceptions reach the caller.
    ''' </summary>
    Public Function Decrypt(ByVal encryptedText As String) As String
        Dim textKey As String
        textKey = m_DatosLicencia.DiskSerial

        ' Get encrypted bytes.
        Dim bytes() As Byte
        bytes = Convert.FromBase64String(encryptedText)

        ' Variables used by the encryption process.
        Dim salt() As Byte = {0, 0, 0, 0, 0, 0, 0, 0}
        Dim alg As SymmetricAlgorithm
        alg = SymmetricAlgorithm.Create("TripleDES")
        Dim key() As Byte = _
            CEncriptacion.CryptDeriveKey(textKey, "MD5", _
                               alg.KeySize)

        Dim decryptor As ICryptoTransform
        decryptor = alg.CreateDecryptor(key, salt)

        ' Decrypt the text
        Dim result As String
        Try
            result = System.Text.Encoding.UTF8.GetString( _
                decryptor.TransformFinalBlock(bytes, 0, bytes.Length))
        Finally
            ' Free resources held by the decryptor
            decryptor.Dispose()
        End Try
        Return result
    End Function

    ''' <summary>
    ''' Produces the Base64 format Decrypt reads, with the same derived key and fixed IV.
    ''' </summary>
    Public Function Encrypt(ByVal text As String) As String
        Dim textKey As String
        textKey = m_DatosLicencia.DiskSerial

        ' Get plaintext bytes.
        Dim bytes() As Byte
        bytes = System.Text.Encoding.UTF8.GetBytes(text)

        ' Variables used by the encryption process.
        Dim salt() As Byte = {0, 0, 0, 0, 0, 0, 0, 0}
        Dim alg As SymmetricAlgorithm

        alg = SymmetricAlgorithm.Create("TripleDES")

        Dim key() As Byte = CEncriptacion.CryptDeriveKey(textKey, "MD5", alg.KeySize)

        Dim encryptor As ICryptoTransform
        encryptor = alg.CreateEncryptor(key, salt)

        ' Encrypt the text to a Base64 string.
        Dim result As String
        Try
            result = Convert.ToBase64String( _
                encryptor.TransformFinalBlock(bytes, 0, bytes.Length))
        Finally
            ' Free resources held by the encryptor
            encryptor.Dispose()
        End Try
        Return result
    End Function

    ''' <summary>
    ''' Codifica en base 64 una cadena
    ''' </summary>
    ''' <param name="cadena">cadena a codificar</param>
    ''' <returns>cadena codificada</returns>
    ''' <remarks></remarks>
    Private Function codificarEnBase64(ByVal cadena As String) As String
        Try
            Dim buffer(cadena.Length) As Byte
            Return Convert.ToBase64String(System.Text.Encoding.UTF8.GetBytes(cadena))
        Catch ex As Exception
            LogFile.CLogFile.addError(ex)
            Return Nothing
        End Try

    End Function

    ''' <summary>
    ''' Codifica una cadena en SHA1
    ''' </summary>
    ''' <param name="cadena">cadena a codificar</param>
    ''' <returns>cadena codificada</returns>
    ''' <remarks></remarks>
    Private Function codificarEnSHA1(ByVal cadena As String) As String
        Try
            Dim duevoUTF As New UTF8Encoding
            Dim bufferDeBytes() As Byte = duevoUTF.GetBytes(cadena)

            Dim SHA1 As New SHA1CryptoServiceProvider
            Dim bufferDeBytesCifrada() As Byte = SHA1.ComputeHash(bufferDeBytes)

            'Convertir el buffer cifrado a cadena
            Dim sb As New StringBuilder
            For i As Integer = 0 To bufferDeBytesCifrada.Length - 1
                If (bufferDeBytesCifrada(i) < 16) Then
                    sb.Append("0")
                End If
                sb.Append(bufferDeBytesCifrada(i).ToString("x"))
            Next
            Return sb.ToString()
        Catch ex As Exception
            LogFile.CLogFile.addError(ex)
            Return Nothing
        End Try
    End Function

End Class
