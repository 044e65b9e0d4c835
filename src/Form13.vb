Imports System.IO

Public Class Form13
    Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "

    Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub

#End Region

    ''' <summary>
    ''' Counts wrong keys entered in this instance of the form. It starts at zero and rises only on
    ''' a mismatch, and the check after the key test exits the application when it reaches 5.
    ''' </summary>
    Dim Timeout As Integer

    ''' <summary>
    ''' Sets the shared UnlockDisplay flag for as long as the form is open, and Form13_Closing
    ''' clears it. The keystroke timer starts here only when KeyProtect is 1.
    ''' </summary>
    Private Sub Form13_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Location = WindowPosition
        Me.WindowState = FormWindowState.Normal

        UnlockDisplay = 1

        If KeyProtect = 1 Then
            Timer.Start()
        End If
    End Sub

    ''' <summary>
    ''' Compares the typed key with strVaultPass, then branches on UnlockDefy to choose what the
    ''' unlock is for. Each numbered branch resets UnlockDefy to 0 first, so the mode is used once.
    ''' An exception in any branch, whether from the request or from parsing the reply, lands in the
    ''' Catch.
    ''' </summary>
    Private Sub cmdOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOK.Click
        ' Stops the random keystroke feed so no injected characters reach the form while the key
        ' is checked.
        Timer.Stop()

        Cursor.Current = Cursors.WaitCursor
        Dim KeyEntry As String
        Dim XMLReply As String, stringReader As StringReader, xmlReader As System.Xml.XmlTextReader
        Dim status As String, identityID As Integer

        Try
            KeyEntry = txtVaultPass.Text

            If strVaultPass = KeyEntry Then
                If UnlockDefy = 1 Then
                    UnlockDefy = 0
                    systraytext = "Elvalin - Connected"

                    Dim frmMain As New Form1
                    frmMain.Show()

                    Me.Close()

                ElseIf UnlockDefy = 2 Then
                    UnlockDefy = 0

                    Dim keyBytes As Byte() = System.Text.Encoding.UTF8.GetBytes(strVaultPass)
                    Dim sha As New System.Security.Cryptography.SHA512Managed()
                    Dim hashBytes As Byte() = sha.ComputeHash(keyBytes)
                    Dim hashHex As String = ""
                    Dim pk As String
                    Dim encpk As String, encprk As String
                    Dim prk As String
                    Dim i As Integer
                    ' Each byte becomes two uppercase hex digits: Hex(10) is "A", so "0A" is kept
                    ' whole, while Hex(255) is "FF" and "0FF" is trimmed to "FF". The 64 bytes of
                    ' the SHA-512 digest therefore give the 128-character sk value.
                    For i = LBound(hashBytes) To UBound(hashBytes)
                        hashHex += Microsoft.VisualBasic.Right("0" & Hex(hashBytes(i)), 2)

                    Next


                    ' The False and True arguments choose whether the private parameters are
                    ' included in the XML. privateKey keeps the full form before it is
                    ' hex-encoded.
                    pk = RSA.ToXmlString(False)
                    prk = RSA.ToXmlString(True)
                    privateKey = prk

                    encpk = ""
                    ' Both key XML strings are hex-encoded like the hash, so characters such as =
                    ' and + in the XML cannot clash with the form-encoded body.
                    Dim pkBytes As Byte() = System.Text.Encoding.UTF8.GetBytes(pk)
                    For i = LBound(pkBytes) To UBound(pkBytes)
                        encpk += Microsoft.VisualBasic.Right("0" & Hex(pkBytes(i)), 2)

                    Next
                    pk = encpk
                    encprk = ""
                    Dim prkBytes As Byte() = System.Text.Encoding.UTF8.GetBytes(prk)
                    For i = LBound(prkBytes) To UBound(prkBytes)
                        encprk += Microsoft.VisualBasic.Right("0" & Hex(prkBytes(i)), 2)

                    Next
                    prk = encprk

                    Dim http As MSXML2.XMLHTTP
                    http = New MSXML2.XMLHTTP
                    ' The third argument False makes the request synchronous, so responseText is
                    ' ready on the next line and the form waits meanwhile.
                    http.open("POST", "https://vault.example/gateway.php?", False)
                    http.setRequestHeader("Content-Type", "application/x-www-form-urlencoded")


                    http.send("act=iku" & "&usr=" & elibuser & "&pw=" & elibHash & "&pk=" & pk & "&prk=" & prk & "&sk=" & hashHex & "&skey=" & SKEY)
                    XMLReply = http.responseText

                    stringReader = New StringReader(XMLReply)
                    status = ""
                    xmlReader = New System.Xml.XmlTextReader(stringReader)
                    ' With no resolver, the reader does not fetch external resources named in the
                    ' reply. Whitespace nodes are skipped so they cannot overwrite status.
                    xmlReader.XmlResolver = Nothing
                    xmlReader.WhitespaceHandling = System.Xml.WhitespaceHandling.None
                    xmlReader.MoveToContent()
                    ' status ends up holding the last text node in the reply. Only exactly "S"
                    ' counts as success, and a reply with no text leaves it empty, which reports
                    ' failure.
                    While xmlReader.Read()
                        Select Case xmlReader.NodeType
                            Case System.Xml.XmlNodeType.Text
                                status = xmlReader.Value
                        End Select
                    End While
                    xmlReader.Close()

                    If status = "S" Then
                        MsgBox("You have successfully reset your Email/CryptoGram Encryption Keys.", MsgBoxStyle.OkOnly, "Encryption Keys Reset!")
                    Else
                        MsgBox("You have failed to reset your Email/CryptoGram Encryption Keys: You May Try Again.", MsgBoxStyle.Information, "Failed")
                    End If

                    Me.Close()

                ElseIf UnlockDefy = 3 Then
                    UnlockDefy = 0

                    Dim http As MSXML2.XMLHTTP
                    http = New MSXML2.XMLHTTP
                    http.open("POST", "https://vault.example/gateway.php?", False)
                    http.setRequestHeader("Content-Type", "application/x-www-form-urlencoded")

                    http.send("act=del" & "&usr=" & elibuser & "&pw=" & elibHash & "&pun=" & ElibPal)
                    Dim DelReply As String = http.responseText

                    Dim delStringReader As StringReader = New StringReader(DelReply)
                    Dim delReader As System.Xml.XmlTextReader = New System.Xml.XmlTextReader(delStringReader)
                    delReader.XmlResolver = Nothing
                    delReader.WhitespaceHandling = System.Xml.WhitespaceHandling.None
                    delReader.MoveToContent()
                    Dim DelMsg As String
                    ' Every text node in the reply is shown in its own message box, so a reply
                    ' with several text nodes produces several dialogs in order.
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

                    ' GBLintIndex is converted to an integer to pick the entry from IdentityIDs.
                    ' The server's reply to this request is never read.
                    identityID = CInt(IdentityIDs(CInt(GBLintIndex)))

                    Dim http As MSXML2.XMLHTTP
                    http = New MSXML2.XMLHTTP
                    http.open("POST", "https://vault.example/gateway.php?", False)
                    http.setRequestHeader("Content-Type", "application/x-www-form-urlencoded")

                    http.send("act=idty&typ=del" & "&usr=" & elibuser & "&pw=" & elibHash & "&iid=" & CStr(identityID))

                    BackupPrompt = 1
                    lostFoc = 1
                    Me.Close()

                Else
                    ' Any other UnlockDefy value, including 0, opens Form3 instead.
                    Dim objForm3 As New Form3
                    objForm3.Show()

                    Me.Close()
                End If

            Else
                ' A wrong key clears and refocuses the box, restarts the keystroke timer and
                ' counts the miss.
                MsgBox("Invalid Elvalin Security Key. Try Again.", MsgBoxStyle.OkOnly, "Invalid Key!")
                Timer.Start()
                txtVaultPass.Text = ""
                txtVaultPass.Focus()
                Timeout = Timeout + 1
            End If

            ' Checked after every click, but only the wrong-key path raises Timeout, so the fifth
            ' miss in this form ends the application.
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

        ' Reached after the Try and after any Catch that does not exit early, so the wait cursor
        ' is reset in both cases.
        Cursor.Current = Cursors.Arrow

    End Sub

    Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        Me.Close()
        Edit = False
    End Sub

    ''' <summary>
    ''' Types a random string of 0 to 9 characters into the hidden box txthide, then hands focus
    ''' back to txtVaultPass.
    ''' </summary>
    Private Sub Timer_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles Timer.Tick

        Dim NoOfChars As Integer
        Dim objRanNum As New Random
        NoOfChars = objRanNum.Next(10)
        Dim DataStr As String
        DataStr = RNG.CreateRandom(NoOfChars)
        ' In SendKeys syntax '+' means Shift, so it is replaced with a plain letter to be sent as
        ' text. Trailing '=' characters are removed.
        DataStr = DataStr.TrimEnd(New Char() {"="c, "="c})
        DataStr = DataStr.Replace("+", "r")

        txthide.Focus()
        SendKeys.SendWait(DataStr)
        txtVaultPass.Focus()

    End Sub

    ''' <summary>
    ''' Each tick ends by focusing txtVaultPass, which would pull focus off the button, so the timer
    ''' stops once OK has focus.
    ''' </summary>
    Private Sub cmdOK_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdOK.GotFocus
        Timer.Stop()
    End Sub

    ''' <summary>
    ''' Clears the flag set in Form13_Load, whichever button or path closed the form.
    ''' </summary>
    Private Sub Form13_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        UnlockDisplay = 0
    End Sub
End Class
