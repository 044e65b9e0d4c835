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
        Dim key() As Byte = PKEY
        Dim IV() As Byte = IVKEY
        Try
            Dim goPP As New PublicPrivate
            Dim strBString As String
            Dim StartHeader, EndHeader, L1, L2, MessageCipherText, C3 As String
            Dim h As Integer
            Dim g3 As Integer
            Dim g4 As String
            Dim g5 As String
            Dim intB As Integer
            Dim strD As String
            'Split apart the DefyKey from the CipherText Message.
            strBString = txtCryptogram.Text
            strD = ""
            For h = 1 To Len(strBString) Step 2
                strD = strD & Chr(CInt("&H" & Mid(strBString, h, 2)))
            Next h
            L1 = strD
            StartHeader = "<----Start Elvalin Message---->"
            intB = L1.IndexOf(StartHeader)
            L1 = L1.Remove(intB, StartHeader.Length)
            EndHeader = "<----End Elvalin Message---->"
            g3 = L1.IndexOf(EndHeader) : g4 = L1.Remove(g3, EndHeader.Length) : g5 = g4.Substring(g3)
            C3 = g4.Remove(g3, g5.Length)
            L2 = g5.Remove(171, 172)
            MessageCipherText = g5.Remove(0, 172)
            ' decrypt using RSA and my private key.
            PKEY = goPP.Decrypt(L2, privateKey)
            IVKEY = goPP.Decrypt(MessageCipherText, privateKey)
            ' decrypt using IV and KEY.
            Dim caTest As New TripleDes
            txtCryptogram.Text = caTest.Decrypt(Convert.FromBase64String(C3))
            PKEY = key
            IVKEY = IV
            cmdCryptoGram.Enabled = False
            ToolTip1.SetToolTip(txtCryptogram, "Decrypted CryptoGram Message")
        Catch ex As Exception
            PKEY = key
            IVKEY = IV
            MsgBox("There was a problem Decrypting this Message", MsgBoxStyle.Information, "Error")
        End Try
    End Sub

    Private Sub cmdClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdClose.Click
        Me.Close()
    End Sub

End Class
