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
        Dim pdb As New _
            PasswordDeriveBytes(prueba, salt)
        Dim key() As Byte = _
            pdb.CryptDeriveKey("TripleDES", "MD5", _
                               alg.KeySize, salt)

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
        Dim pdb As New PasswordDeriveBytes(prueba, salt)
        Dim key() As Byte = pdb.CryptDeriveKey("TripleDES", "MD5", alg.KeySize, salt)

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
End Class
