Imports System.Text
Imports System.IO
Imports System.Security.Cryptography

Public Class TripleDes
    ' define the triple des key and IV
    Private Key As Byte() = PKEY
    Private IV As Byte() = IVKEY

    Public Function Encrypt(ByVal PlainText As String) As Byte()
        Try
            ' return the Byte array of a given string
            Dim encode As New UTF8Encoding()
            Dim Buffer As Byte() = encode.GetBytes(PlainText)
            Dim des As New TripleDESCryptoServiceProvider()
            '... Ecrypt buffer.
            Dim desEncrypt As ICryptoTransform = des.CreateEncryptor(Key, IV)
            Dim ms As New MemoryStream()
            Dim cs As New CryptoStream(ms, desEncrypt, CryptoStreamMode.Write)
            cs.Write(Buffer, 0, Buffer.Length)
            cs.FlushFinalBlock()

            '... Read encrypted value back out of the MemoryStream.
            ms.Position = 0
            Dim Result(ms.Length - 1) As Byte
            ms.Read(Result, 0, ms.Length)
            cs.Close()
            Return Result
        Catch ex As Exception
            Throw
        End Try
    End Function
    Public Function Decrypt(ByVal CipherText As Byte()) As String
        Try
            ' return the string equivalent of the given Byte array
            Dim encode As New UTF8Encoding()
            Dim des As New TripleDESCryptoServiceProvider()

            ' Decrypt data.
                Dim desDecrypt As ICryptoTransform = des.CreateDecryptor(Key, IV)
                Dim ms As New MemoryStream()
                Dim cs As New CryptoStream(ms, desDecrypt, CryptoStreamMode.Write)
                cs.Write(CipherText, 0, CipherText.Length)
                cs.FlushFinalBlock()

                ' Read decrypted value from the MemoryStream.
                ms.Position = 0
                Dim Result(ms.Length - 1) As Byte
                ms.Read(Result, 0, ms.Length)
                cs.Close()
                Return encode.GetString(Result)
        Catch ex As Exception

        End Try
    End Function
End Class
