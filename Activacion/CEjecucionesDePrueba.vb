' Keeps a count of trial runs in an encrypted file under the common application data folder, named
' after the license's phone activation code, and asks a licensing web service whether trial use
' may go on. The constructors build the file path from the license data and then read the file.
' Reading decrypts the file and takes the code stored after its first line break. That code is
' sent with the disk serial and program version, signed with SHA-1, and a "SI" answer sets the
' count to 1, anything else to 0. CrearEjecucionesDePrueba writes the file and RestarEjecucion
' lowers or deletes it, with all file contents passing through Encrypt and Decrypt, which key
' TripleDES from the disk serial.
Imports System.IO
Imports System.Security.Cryptography
Imports System.Text
Imports Utilidades
Imports System.Net
Imports System.Runtime.InteropServices

Public Class CEjecucionesDePrueba
    'Claves para los webservices
    Private Const MAX_EJECUCIONES_PRUEBA As Integer = 20
    ''' <summary>
    ''' Appended last to the encoded values before hashing in RealizarConsultaBBDD, so the signature
    ''' changes whenever this text changes.
    ''' </summary>
    Private Const CLAVE_FIRMA_ENVIO As String = "<CLAVE_FIRMA_ENVIO>"
    Private Const CLAVE_FIRMA_RESPUESTA As String = "<CLAVE_FIRMA_RESPUESTA>"

    ''' <summary>
    ''' Query parameters are appended directly after the trailing question mark.
    ''' </summary>
    Private Const URL_PETICION_APLICACION As String = "http://licencias.example/OctopusContratoMantenimiento/quedanDiasPrueba.php?"

    ''' <summary>
    ''' Per-license name, so different licenses on one machine keep separate trial files.
    ''' </summary>
    Private m_NombreFichero As String
    Private m_RutaFichero As String
    ''' <summary>
    ''' Cached count: set by ObtenerNumEjecuciones at construction and updated by RestarEjecucion.
    ''' </summary>
    Private m_NumEjecuciones As Integer

    Private m_DatosLicencia As CDatosLicencia

    ''' <summary>
    ''' Se crea el objeto de ejecuciones de prueba
    ''' </summary>
    ''' <param name="datosLicencia">datos de la licencia</param>
    ''' <remarks></remarks>
    Public Sub New(ByVal datosLicencia As CDatosLicencia)
        m_DatosLicencia = datosLicencia
        m_NombreFichero = m_DatosLicencia.CalcularCodigoActivacionTelefonica()
        ' Builds CommonApplicationData\CompanyName\NombreAplicacion\<code>.dll; the extension is
        ' only a name, since the content is the Base64 text produced by Encrypt.
        m_RutaFichero = System.Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData) & System.IO.Path.DirectorySeparatorChar & _
                        My.Application.Info.CompanyName & System.IO.Path.DirectorySeparatorChar & _
                        m_DatosLicencia.NombreAplicacion & System.IO.Path.DirectorySeparatorChar & _
                        m_NombreFichero & ".dll"
        ' Must run last: reading the file needs the path, and decrypting it needs the disk serial
        ' from the license data, both set above.
        m_NumEjecuciones = ObtenerNumEjecuciones()
    End Sub

    ''' <summary>
    ''' Se crea el objeto de ejecuciones de prueba
    ''' </summary>
    ''' <param name="codigo">codigo</param>
    ''' <param name="nombreAplicacion">nombre de la aplicación</param>
    ''' <remarks></remarks>
    Public Sub New(ByVal codigo As String, ByVal nombreAplicacion As String)
        ' The license data is built here from the name and code, so the disk serial and activation
        ' codes used later come from this object.
        m_DatosLicencia = New CDatosLicencia(nombreAplicacion, codigo)
        m_NombreFichero = m_DatosLicencia.CalcularCodigoActivacionTelefonica()
        m_RutaFichero = System.Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData) & System.IO.Path.DirectorySeparatorChar & _
                        My.Application.Info.CompanyName & System.IO.Path.DirectorySeparatorChar & _
                        nombreAplicacion & System.IO.Path.DirectorySeparatorChar & _
                        m_NombreFichero & ".dll"
        m_NumEjecuciones = ObtenerNumEjecuciones()
    End Sub


    ''' <summary>
    ''' Proiedad numero de ejecuciones restantes
    ''' </summary>
    ''' <value>numero de ejecuciones</value>
    ''' <returns>numero de ejecuciones restantes</returns>
    ''' <remarks></remarks>
    Public ReadOnly Property NumEjecuciones() As Integer
        Get
            ' 0 when no file exists, when reading fails or when the service does not answer "SI";
            ' otherwise the value left by the last query or by RestarEjecucion.
            Return m_NumEjecuciones
        End Get
    End Property

    ''' <summary>
    ''' resta una ejecucion de prueba
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub RestarEjecucion()
        Try
            ' With no file there is nothing to subtract and the cached count is left as it was.
            If (System.IO.File.Exists(m_RutaFichero)) Then
                Dim cadena As String = System.IO.File.ReadAllText(m_RutaFichero)
                m_NumEjecuciones = Decrypt(cadena)
                ' Above 2 the count is decremented and rewritten; at 2 or below the file is
                ' deleted instead. Example: 3 is rewritten as 2, while 2 deletes the file and
                ' leaves the cached count at 2.
                If m_NumEjecuciones > 2 Then
                    Dim texto As String = Encrypt(m_NumEjecuciones - 1)
                    ' Overwrites the file with only the encrypted number.
                    My.Computer.FileSystem.WriteAllText(m_RutaFichero, texto, False)
                    m_NumEjecuciones = m_NumEjecuciones - 1
                Else
                    System.IO.File.Delete(m_RutaFichero)
                End If
            End If
        Catch ex As Exception
            ' Any failure, including a Base64 or decryption error from Decrypt, is logged and not
            ' rethrown.
            LogFile.CLogFile.addError(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Starts a trial by storing the encrypted text of the maximum count, a CRLF and the trial
    ''' code, replacing any existing file; ObtenerNumEjecuciones later reads the code back from
    ''' after that CRLF. The cached count is not changed here.
    ''' </summary>
    Public Sub CrearEjecucionesDePrueba(ByVal codigoPrueba As String)
        Try
            Dim contenido As String = Encrypt(MAX_EJECUCIONES_PRUEBA & vbCrLf & _
                                              codigoPrueba)
            My.Computer.FileSystem.WriteAllText(m_RutaFichero, contenido, False)
        Catch ex As Exception
            LogFile.CLogFile.addError(ex)
        End Try

    End Sub

    ''' <summary>
    ''' Returns 0 when the file is missing or anything throws, including content without a CRLF,
    ''' because IndexOf then gives -1 and Substring throws. Otherwise it returns what
    ''' RealizarConsultaBBDD left in m_NumEjecuciones, not the number stored in the file.
    ''' </summary>
    Private Function ObtenerNumEjecuciones() As Integer
        Try
            If (System.IO.File.Exists(m_RutaFichero)) Then
                Dim cadena As String = System.IO.File.ReadAllText(m_RutaFichero)
                Dim contenido As String = Decrypt(cadena)
                ' extrae el codigo
                RealizarConsultaBBDD(contenido.Substring(contenido.IndexOf(vbCrLf)).Trim())
                Return m_NumEjecuciones
            Else
                Return 0
            End If

        Catch ex As Exception
            Return 0
        End Try
    End Function

    ''' <summary>
    ''' Each value is Base64 of its UTF-8 bytes, and the signature is the SHA-1 hex of the three
    ''' encoded values plus the send key, in that order.
    ''' </summary>
    Private Sub RealizarConsultaBBDD(ByVal codigo As String)
        Try
            Dim cod_Prod As String = codificarEnBase64(codigo)
            ' Version parts are joined without separators: 1.2.30 gives "1230" before encoding.
            Dim ver_Prod As String = codificarEnBase64(My.Application.Info.Version.Major & My.Application.Info.Version.Minor & My.Application.Info.Version.Build)
            Dim cod_HardDisk As String = codificarEnBase64(m_DatosLicencia.DiskSerial)
            Dim Firma = codificarEnSHA1(cod_Prod & cod_HardDisk & ver_Prod & CLAVE_FIRMA_ENVIO)
            Dim request As HttpWebRequest = WebRequest.Create(URL_PETICION_APLICACION & "cod_Prod=" & cod_Prod & "&HD=" & cod_HardDisk & "&ver_Prod=" & ver_Prod & "&f=" & Firma)
            ' Blocking call; network or HTTP errors reach the Catch and count as zero.
            Dim response As HttpWebResponse = request.GetResponse()
            Dim Reader As StreamReader = New StreamReader(response.GetResponseStream, Encoding.UTF8)
            ' Only the first line of the body matters. The match with "SI" is exact and
            ' case-sensitive, and an empty body gives Nothing and so 0.
            Dim resp As String = Reader.ReadLine()
            If resp = "SI" Then
                m_NumEjecuciones = 1
            Else
                m_NumEjecuciones = 0
            End If
        Catch ex As Exception
            LogFile.CLogFile.addError(ex)
            m_NumEjecuciones = 0
        End Try
    End Sub

    ''' <summary>
    ''' Derives a DES key from the registered activation code, salted with the disk serial, and
    ''' encrypts the UTF-16 bytes of the input; errors are logged and yield an empty string.
    ''' </summary>
    Private Function EncriptarCadena(ByVal entrada As String) As String
        Try
            'Codificamos la contraseña
            Dim unicode As New UnicodeEncoding()
            Dim bytClaveVariable() As Byte = unicode.GetBytes(entrada)
            ' Algoritmo DES codificado
            Dim des As New DESCryptoServiceProvider()

            ' Secretos que se comparten con la cadena a desenciptar
            Dim bytClaveDES() As Byte = unicode.GetBytes(CType(m_DatosLicencia.DiskSerial(), Char()), 0, 4)
            ' Eight bytes, the DES block size, used both in key derivation and as key and IV for
            ' the encryptor.
            Dim bytIV() As Byte = unicode.GetBytes(CType(m_DatosLicencia.CodigoActivacionReg(), Char()), 0, 4)

            ' Vector de desciframiento
            Dim bytCifrado(0 To 20) As Byte

            ' Derivamos un par de bytes (a partir del codigo y sal a partir del disk serial) para crear una clave DES
            Dim pdb_clave As PasswordDeriveBytes = New PasswordDeriveBytes(m_DatosLicencia.CodigoActivacionReg(), bytClaveDES)
            des.Key() = pdb_clave.CryptDeriveKey("DES", "SHA1", 8, bytIV)

            ' Creamos un encriptador DES
            Dim itfEncriptador As ICryptoTransform = des.CreateEncryptor(bytIV, bytIV)

            ' Creamos el flujo de datos
            Dim mmsFlujoDatos As New MemoryStream
            Dim csFlujoEncriptado As New CryptoStream(mmsFlujoDatos, itfEncriptador, CryptoStreamMode.Write)

            ' Escribimos los datos encriptados
            csFlujoEncriptado.Write(bytClaveVariable, 0, bytClaveVariable.Length)

            Return mmsFlujoDatos.ToString
        Catch ex As Exception
            LogFile.CLogFile.addError(ex)
            Return ""
        End Try
    End Function

    ''' <summary>
    ''' Uses the UTF-16 bytes of the activation code as the DES key and those of the disk serial as
    ''' the IV. The key must be eight bytes, that is exactly four characters. Any failure is logged
    ''' and returns an empty string.
    ''' </summary>
    Private Function DesencriptarCadena(ByVal entrada As String) As String
        Try
            Dim bytClaveDESCifrado() As Byte
            Dim bytClaveDES() As Byte
            Dim strResultado As String
            Dim itfTransformacion As ICryptoTransform

            'Algoritmo
            Dim des As New DESCryptoServiceProvider()
            Dim unicode As New UnicodeEncoding()

            'Ya hay claves
            bytClaveDES = unicode.GetBytes(m_DatosLicencia.DiskSerial())
            bytClaveDESCifrado = unicode.GetBytes(m_DatosLicencia.CodigoActivacionReg())

            'DesCifrador
            itfTransformacion = des.CreateDecryptor(bytClaveDESCifrado, bytClaveDES)
            Dim bytClaveVariable() As Byte = New UnicodeEncoding().GetBytes(entrada)
            Dim msFlujoDatos As New MemoryStream(bytClaveVariable)
            Dim cfFlujoCifrado As New CryptoStream(msFlujoDatos, itfTransformacion, CryptoStreamMode.Read)
            Dim srReader As New StreamReader(cfFlujoCifrado, New UnicodeEncoding())
            strResultado = ""

            ' Reads the decrypted bytes back as UTF-16 text, the same encoding used to turn the
            ' input into bytes.
            strResultado = srReader.ReadToEnd()      ' Devolvemos los datos
            cfFlujoCifrado.Close()
            Return strResultado
        Catch ex As Exception
            LogFile.CLogFile.addError(ex)
            Return ""
        End Try
    End Function

    ''' <summary>
    ''' Reverses Encrypt: Base64 decode, TripleDES with a key derived from the disk serial, then
    ''' UTF-8 text. Nothing is caught here, so bad Base64 or a padding failure reaches the caller.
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
        ' KeySize is in bits, so the derivation is given the algorithm's full key length.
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
    ''' Output is Base64, which is what the trial file holds and what Decrypt expects, using the
    ''' same derived key and fixed IV.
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
                ' ToString("x") drops leading zeros, so bytes below 16 get a "0" first: 10 becomes
                ' "0a", while 171 becomes "ab" directly.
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
