Imports System
Imports System.Security.Cryptography


Public Class PublicPrivate
    ''' <summary>
    ''' The key bytes are RSA-encrypted with PKCS#1 v1.5 padding (False means no OAEP) and returned
    ''' as Base64; on any error a message box is shown and the function returns Nothing.
    ''' </summary>
    Public Function Encrypt(ByVal KeyBytes As Byte(), ByVal publicKey As String) As String
        Try
            ' Encrypts a plaintext String.
            ' Returns an encrypted Base64 encoded string.
            Dim provider As New RSACryptoServiceProvider
            Dim encryptedBytes() As Byte


            provider.FromXmlString(publicKey)
            encryptedBytes = provider.Encrypt(KeyBytes, False)
            Return Convert.ToBase64String(encryptedBytes)
        Catch ex As Exception
            MsgBox("There was a problem Encrypting this message. Please Try Again.", , "Encryption Error")

        End Try
    End Function

    ''' <summary>
    ''' The input must be Base64 from a matching public key; if it does not match the private key, a
    ''' message is shown and the caller gets Nothing.
    ''' </summary>
    Public Function Decrypt(ByVal str As String, ByVal privateKey As String) As Byte()
        Try
            ' Decrypts tkey string.
            Dim provider As New RSACryptoServiceProvider
            Dim decryptArray() As Byte

            provider.FromXmlString(privateKey)
            decryptArray = provider.Decrypt(Convert.FromBase64String(str), False)

            Return decryptArray
        Catch ex As Exception
            MsgBox("You are not the intended recipient of this encrypted message.", MsgBoxStyle.Information, "Decryption Error")
        End Try
    End Function
End Class
