Imports System.Security.Cryptography

Public Class TripleDesFile

    Public Shared Sub EncryptData(ByVal inName As String, ByVal outName As String, ByVal Key() As Byte, ByVal IV() As Byte, ByVal Progress As ProgressBar)

        Dim fin, fout As System.IO.FileStream
        Try
            'Create the file streams to handle the input and output files.
            fin = New System.IO.FileStream(inName, System.IO.FileMode.Open, System.IO.FileAccess.Read)
            fout = New System.IO.FileStream(outName, System.IO.FileMode.OpenOrCreate, System.IO.FileAccess.Write)
            fout.SetLength(0)
            'Create variables to help with read and write.
            Dim bin(50) As Byte 'temporary hold data
            Dim rdlen As Long = 0 'amount of data read
            Dim totlen As Long = fin.Length    'amount of data to be processed.
            Dim len As Integer    'size of data read/write
            'Create variables to work with the crypobjects.
            Dim tdes As TripleDESCryptoServiceProvider = New TripleDESCryptoServiceProvider
            Dim encStream As CryptoStream = New CryptoStream(fout, tdes.CreateEncryptor(Key, IV), CryptoStreamMode.Write)
            'Read from the input file, then encrypt and write to the output file.
            Progress.Maximum = totlen
            Progress.Step = 50
            Progress.Visible = True
            While rdlen < totlen
                len = fin.Read(bin, 0, 50) 'Read a chunk of data.
                encStream.Write(bin, 0, len) 'Encrypt a chunk of data.
                rdlen += len 'update how much data has been read and writen.
                Progress.PerformStep()
            End While
            encStream.Close()
            fin.Close()
            fout.Close()
            Progress.Visible = False
            Progress.Value = 0
        Catch ex As Exception
            MsgBox("There was a problem with Encrypting this Data: Please Try Again.", MsgBoxStyle.Exclamation, "Encryption Error")
            Throw
        Finally
            If fin IsNot Nothing Then fin.Close()
            If fout IsNot Nothing Then fout.Close()
        End Try

    End Sub

    ''--------------------------------- DECRYPTION SUB -----------------------------------------''
    Public Shared Sub DecryptData(ByVal inName As String, ByVal outName As String, ByVal Key() As Byte, ByVal IV() As Byte, ByVal progress As ProgressBar)

        Dim fin, fout As System.IO.FileStream
        Try
            'Create the file streams to handle the input and output files.
            fin = New System.IO.FileStream(inName, System.IO.FileMode.Open, System.IO.FileAccess.Read)
            fout = New System.IO.FileStream(outName, System.IO.FileMode.OpenOrCreate, System.IO.FileAccess.Write)
            fout.SetLength(0)
            'Create variables to help with read and write.
            Dim bin(100) As Byte '   temporary hold data
            Dim rdlen As Long = 0 ' amount of data read
            Dim totlen As Long = fin.Length   ' amount of data to be processed.
            Dim len As Integer    ' size of data read/write
            'Create variables to work with the crypobjects.
            Dim tdes As TripleDESCryptoServiceProvider = New TripleDESCryptoServiceProvider
            Dim decStream As CryptoStream = New CryptoStream(fout, tdes.CreateDecryptor(Key, IV), CryptoStreamMode.Write)
            'Read from the input file, then Decrypt and write to the output file.
            progress.Maximum = totlen
            progress.Step = 100

            While rdlen < totlen
                len = fin.Read(bin, 0, 100)   ' Read a chunk of data.
                decStream.Write(bin, 0, len) 'Decrypt a chunk of data.

                rdlen = rdlen + len  'update how much data has been read out and writen.
                progress.PerformStep()
            End While
            decStream.Close()
            fin.Close()
            fout.Close()
            progress.Visible = False
            progress.Value = 0

        Catch ex As Exception
            MsgBox("There was a problem with Decrypting this Data: Please Try Again." & vbCr & "This could be due to using the wrong cryptography type for Decryption", MsgBoxStyle.Exclamation, "Decryption Error")
            Throw
        Finally
            If fin IsNot Nothing Then fin.Close()
            If fout IsNot Nothing Then fout.Close()
        End Try
    End Sub
End Class
