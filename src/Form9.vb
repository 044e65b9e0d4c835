Option Strict On
Option Explicit On

Imports System.Security
Imports System.Security.Cryptography
Imports System.Text

Public Class Form9

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

    End Sub

    Private Sub Form9_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Me.Location = WindowPosition
        Me.TopMost = True

        lblSenderName.Text = CryptoSender
        lblSenderDate.Text = CryptoDate
        txtCryptogram.Text = CryptoText
    End Sub

    Private Sub cmdCryptoGram_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCryptoGram.Click
        ' The decrypt below overwrites the shared PKEY and IVKEY, so these locals keep the earlier
        ' values and both the success path and the Catch put them back.
        Dim key() As Byte = PKEY
        Dim IV() As Byte = IVKEY
        Try
            Dim newPubPrivate As New PublicPrivate
            Dim HexText As String
            Dim StartHeader, EndHeader, Message, EncryptedKey, EncryptedIV, MessageCipherText As String
            Dim i As Integer
            Dim EndIndex As Integer
            Dim CipherAndKeys As String
            Dim KeyBlocks As String
            Dim StartIndex As Integer
            'Split apart the DefyKey from the CipherText Message.
            HexText = txtCryptogram.Text
            Message = ""
            ' Each pair of hex digits becomes one character, e.g. "4A" gives Chr(74), "J"; any
            ' pair that is not valid hex throws and lands in the Catch.
            For i = 1 To Len(HexText) Step 2
                Message = Message & Chr(CInt("&H" & Mid(HexText, i, 2)))
            Next i
            StartHeader = "<----Start Elvalin Message---->"
            ' If the header is missing, IndexOf returns -1 and Remove throws, which is reported as
            ' a decryption problem.
            StartIndex = Message.IndexOf(StartHeader)
            Message = Message.Remove(StartIndex, StartHeader.Length)
            EndHeader = "<----End Elvalin Message---->"
            ' Once the end header is removed, the text from EndIndex onward is the key block and
            ' the text before it is the Base64 cipher text.
            EndIndex = Message.IndexOf(EndHeader) : CipherAndKeys = Message.Remove(EndIndex, EndHeader.Length) : KeyBlocks = CipherAndKeys.Substring(EndIndex)
            MessageCipherText = CipherAndKeys.Remove(EndIndex, KeyBlocks.Length)
            ' The encrypted key and IV are cut from the key block at fixed offsets, and
            ' EncryptedIV is everything after the first 172 characters.
            EncryptedKey = KeyBlocks.Remove(171, 172)
            EncryptedIV = KeyBlocks.Remove(0, 172)
            ' decrypt using RSA and my private key.
            PKEY = newPubPrivate.Decrypt(EncryptedKey, privateKey)
            IVKEY = newPubPrivate.Decrypt(EncryptedIV, privateKey)
            ' decrypt using IV and KEY.
            Dim TripleDes As New TripleDes
            ' The decrypted message replaces the hex text in the same box.
            txtCryptogram.Text = TripleDes.Decrypt(Convert.FromBase64String(MessageCipherText))
            PKEY = key
            IVKEY = IV
            ' Disabling the button stops the plain text from being run back through the hex
            ' parser.
            cmdCryptoGram.Enabled = False
            ToolTip1.SetToolTip(txtCryptogram, "Decrypted CryptoGram Message")
        Catch ex As Exception
            ' Any failure restores the saved key and IV so later use of the shared fields is not
            ' left with partial values.
            PKEY = key
            IVKEY = IV
            MsgBox("There was a problem Decrypting this Message", MsgBoxStyle.Information, "Error")
        End Try
    End Sub

    Private Sub cmdClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdClose.Click
        Me.Close()
    End Sub

End Class
