Imports System.IO

Public Class Form13
    Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "

    Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub

#End Region

    Dim Timeout As Integer

    Private Sub Form13_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Location = WindowPosition
        Me.WindowState = FormWindowState.Normal

        UnlockDisplay = 1

        If KeyProtect = 1 Then
            Timer.Start()
        End If
    End Sub

    Private Sub cmdOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOK.Click
        Timer.Stop()

        Cursor.Current = Cursors.WaitCursor
        Dim KeyEntry As String
        Dim XMLReply As String, pStr As StringReader, tempers As System.Xml.XmlTextReader
        Dim pPK As String, Key As Integer

        Try
            KeyEntry = txtVaultPass.Text

            If strVaultPass = KeyEntry Then
                If UnlockDefy = 1 Then
                    UnlockDefy = 0
                    systraytext = "Elvalin - Connected"

                    Dim objForm14 As New Form1
                    objForm14.Show()

                    Me.Close()

                ElseIf UnlockDefy = 2 Then
                    UnlockDefy = 0

                    Dim hash1bytes As Byte() = System.Text.Encoding.UTF8.GetBytes(strVaultPass)
                    Dim sha As New System.Security.Cryptography.SHA512Managed()
                    Dim hash3bytes As Byte() = sha.ComputeHash(hash1bytes)
                    Dim hash3hex As String = ""
                    Dim PK1 As String
                    Dim SK1 As String, SK2 As String
                    Dim pPrK As String
                    Dim i As Integer
                    For i = LBound(hash3bytes) To UBound(hash3bytes)
                        hash3hex += Microsoft.VisualBasic.Right("0" & Hex(hash3bytes(i)), 2)

                    Next


                    PK1 = RSA.ToXmlString(False)
                    pPrK = RSA.ToXmlString(True)
                    privateKey = pPrK

                    SK1 = ""
                    Dim hash2bytes As Byte() = System.Text.Encoding.UTF8.GetBytes(PK1)
                    For i = LBound(hash2bytes) To UBound(hash2bytes)
                        SK1 += Microsoft.VisualBasic.Right("0" & Hex(hash2bytes(i)), 2)

                    Next
                    PK1 = SK1
                    SK2 = ""
                    Dim hash8bytes As Byte() = System.Text.Encoding.UTF8.GetBytes(pPrK)
                    For i = LBound(hash8bytes) To UBound(hash8bytes)
                        SK2 += Microsoft.VisualBasic.Right("0" & Hex(hash8bytes(i)), 2)

                    Next
                    pPrK = SK2

                    Dim pFals As MSXML2.XMLHTTP
                    pFals = New MSXML2.XMLHTTP
                    pFals.open("POST", "https://vault.example/gateway.php?", False)
                    pFals.setRequestHeader("Content-Type", "application/x-www-form-urlencoded")


                    pFals.send("act=iku" & "&usr=" & elibuser & "&pw=" & elibHash & "&pk=" & PK1 & "&prk=" & pPrK & "&sk=" & hash3hex & "&skey=" & SKEY)
                    XMLReply = pFals.responseText

                    pStr = New StringReader(XMLReply)
                    pPK = ""
                    tempers = New System.Xml.XmlTextReader(pStr)
                    tempers.XmlResolver = Nothing
                    tempers.WhitespaceHandling = System.Xml.WhitespaceHandling.None
                    tempers.MoveToContent()
                    While tempers.Read()
                        Select Case tempers.NodeType
                            Case System.Xml.XmlNodeType.Text
                                pPK = tempers.Value
                        End Select
                    End While
                    tempers.Close()

                    If pPK = "S" Then
                        MsgBox("You have successfully reset your Email/CryptoGram Encryption Keys.", MsgBoxStyle.OkOnly, "Encryption Keys Reset!")
                    Else
                        MsgBox("You have failed to reset your Email/CryptoGram Encryption Keys: You May Try Again.", MsgBoxStyle.Information, "Failed")
                    End If

                    Me.Close()

                ElseIf UnlockDefy = 3 Then
                    UnlockDefy = 0

                    Dim pDel As MSXML2.XMLHTTP
                    pDel = New MSXML2.XMLHTTP
                    pDel.open("POST", "https://vault.example/gateway.php?", False)
                    pDel.setRequestHeader("Content-Type", "application/x-www-form-urlencoded")

                    pDel.send("act=del" & "&usr=" & elibuser & "&pw=" & elibHash & "&pun=" & ElibPal)
                    Dim DelReply As String = pDel.responseText

                    Dim dStr As StringReader = New StringReader(DelReply)
                    Dim delReader As System.Xml.XmlTextReader = New System.Xml.XmlTextReader(dStr)
                    delReader.XmlResolver = Nothing
                    delReader.WhitespaceHandling = System.Xml.WhitespaceHandling.None
                    delReader.MoveToContent()
                    Dim DelMsg As String
                    While delReader.Read()
                        Select Case delReader.NodeType
                            Case System.Xml.XmlNodeType.Text
                                DelMsg = delReader.Value
                                MsgBox(DelMsg, MsgBoxStyle.Information, "Message")
                        End Select
                    End While
                    delReader.Close()

                    lostFoc = 1
                    Me.Close()

                ElseIf UnlockDefy = 4 Then
                    UnlockDefy = 0

                    Key = CInt(IdentityIDs(CInt(GBLintIndex)))

                    Dim pIdt As MSXML2.XMLHTTP
                    pIdt = New MSXML2.XMLHTTP
                    pIdt.open("POST", "https://vault.example/gateway.php?", False)
                    pIdt.setRequestHeader("Content-Type", "application/x-www-form-urlencoded")

                    pIdt.send("act=idty&typ=del" & "&usr=" & elibuser & "&pw=" & elibHash & "&iid=" & CStr(Key))

                    BackupPrompt = 1
                    lostFoc = 1
                    Me.Close()

                Else
                    Dim objForm3 As New Form3
                    objForm3.Show()

                    Me.Close()
                End If

            Else
                MsgBox("Invalid Elvalin Security Key. Try Again.", MsgBoxStyle.OkOnly, "Invalid Key!")
                Timer.Start()
                txtVaultPass.Text = ""
                txtVaultPass.Focus()
                Timeout = Timeout + 1
            End If

            If Timeout = 5 Then
                Timer.Stop()
                MsgBox("You have entered the wrong Key too many times in a row. Elvalin will now close.", MsgBoxStyle.Information, "Invalid logins!")
                Application.Exit()
            End If
        Catch
            'Closed by Form1_Load: under Mono Show then throws, and a message box here would take the quit
            If IsDisposed Then Exit Sub
            MsgBox("Could Not Establish Connection. Try Again.", MsgBoxStyle.Information, "No Connection")
        End Try

        Cursor.Current = Cursors.Arrow

    End Sub

    Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        Me.Close()
        Edit = False
    End Sub

    Private Sub Timer_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles Timer.Tick

        Dim NoOfChars As Integer
        Dim cryp As New Random
        NoOfChars = cryp.Next(10)
        Dim DataStr As String
        DataStr = RNG.CreateRandom(NoOfChars)
        DataStr = DataStr.TrimEnd(New Char() {"="c, "="c})
        DataStr = DataStr.Replace("+", "r")

        txthide.Focus()
        SendKeys.SendWait(DataStr)
        txtVaultPass.Focus()

    End Sub

    Private Sub cmdOK_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdOK.GotFocus
        Timer.Stop()
    End Sub

    Private Sub Form13_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        UnlockDisplay = 0
    End Sub
End Class
