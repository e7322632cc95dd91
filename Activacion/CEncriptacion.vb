Imports System.IO
Imports System.Security.Cryptography
Imports System.Text

''' <summary>
''' Clase de encriptacion
''' </summary>
''' <remarks></remarks>
Public Class CEncriptacion
    Public Shared Function Decrypt(ByVal encryptedText As String) As String
        Dim prueba As String
        prueba = DiscoDuro.CDiscoDuro.Serial

        ' Get encrypted bytes.
        Dim bytes() As Byte
        bytes = Convert.FromBase64String(encryptedText)

        ' Variables used by the encryption process.
        Dim salt() As Byte = {0, 0, 0, 0, 0, 0, 0, 0}
        Dim alg As SymmetricAlgorithm
        alg = SymmetricAlgorithm.Create("TripleDES")
        Dim key() As Byte = _
            CryptDeriveKey(prueba, "MD5", _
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

    Public Shared Function Encrypt(ByVal text As String) As String
        Dim prueba As String
        prueba = DiscoDuro.CDiscoDuro.Serial

        ' Get plaintext bytes.
        Dim bytes() As Byte
        bytes = System.Text.Encoding.UTF8.GetBytes(text)

        ' Variables used by the encryption process.
        Dim salt() As Byte = {0, 0, 0, 0, 0, 0, 0, 0}
        Dim alg As SymmetricAlgorithm
        alg = SymmetricAlgorithm.Create("TripleDES")
        Dim key() As Byte = CryptDeriveKey(prueba, "MD5", alg.KeySize)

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
    ''' The key that PasswordDeriveBytes.CryptDeriveKey gives (the CryptoAPI derivation from the hash of
    ''' the password), which Mono lacks: a key longer than the hash takes the hashes of the hash
    ''' XOR-ed into 64 bytes of &H36 and of &H5C.
    ''' </summary>
    Friend Shared Function CryptDeriveKey(ByVal password As String, ByVal hashName As String, ByVal keySize As Integer) As Byte()
        Dim hash() As Byte = HashAlgorithm.Create(hashName).ComputeHash(New UTF8Encoding(False).GetBytes(password))
        If keySize \ 8 <= hash.Length Then Return hash.Take(keySize \ 8).ToArray()
        Dim buffer1(63) As Byte, buffer2(63) As Byte
        For i As Integer = 0 To 63
            buffer1(i) = CByte(&H36 Xor If(i < hash.Length, hash(i), 0))
            buffer2(i) = CByte(&H5C Xor If(i < hash.Length, hash(i), 0))
        Next
        Return HashAlgorithm.Create(hashName).ComputeHash(buffer1).Concat(HashAlgorithm.Create(hashName).ComputeHash(buffer2)).Take(keySize \ 8).ToArray()
    End Function
End Class
