Imports System.Text
Imports System.Security.Cryptography

Public Class RNG
    Public Overloads Shared Function CreateRandom(ByVal numBytes As Integer) As String
        Dim generator As RNGCryptoServiceProvider = New RNGCryptoServiceProvider
        Dim rngd(numBytes - 1) As Byte

        '... Fill array with random bytes.
        generator.GetBytes(rngd)

        '... Return as base-64 encoded string.
        Return Convert.ToBase64String(rngd)
    End Function
End Class
