Imports System.Security.Cryptography
Imports System.Text
Imports System.IO
Imports System.Xml

''' <summary>
''' Dialog for changing the key that guards the vault. The OK handler checks the current password
''' and the new one. It derives two hex digests from the new password, posts them to a remote
''' service, and, if the reply confirms, swaps the shared SKEY and strVaultPass values. The two
''' KeyDown handlers reject certain punctuation keys in the new-password boxes.
''' </summary>
Public Class Form5

    ''' <summary>
    ''' The steps run in order: compare the current password, validate the new pair, build a SHA-512
    ''' hex string (newSkHash) and a SHA-256 hex string (newSKEY), make one blocking POST, then scan
    ''' the XML reply for a text node reading "S" or "F". Only "S" changes shared state. Any other
    ''' outcome ends the application. Any exception restores the input controls instead.
    ''' </summary>
    Private Sub cmdOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOK.Click
        Try

            Dim strRet As String
            Dim newSKEY As String
            Dim verifyPass As String
            verifyPass = txtVerify.Text
            strRet = ""

            ' strVaultPass is shared state set elsewhere. The typed current password must equal it
            ' exactly before anything is sent.
            If strVaultPass = verifyPass Then
                ' The new password must match its confirmation and be longer than 4 characters, so
                ' "abcd" is rejected and "abcde" is accepted.
                If txtNewPass.Text = txtVerifyNew.Text And txtNewPass.Text.Length > 4 Then
                    ' The inputs are hidden while the request is in progress. The Catch block
                    ' makes them visible again if anything throws.
                    txtNewPass.Visible = False
                    txtVerifyNew.Visible = False
                    txtVerify.Visible = False
                    Label1.Visible = False
                    Label2.Visible = False
                    Label3.Visible = False

                    prgBar.Visible = True

                    'get new sk hash

                    Dim i As Integer
                    Dim k As Integer
                    Dim inputBytes() As Byte
                    Dim hash() As Byte
                    ' Both digests are computed over the UTF-8 bytes of the same new password
                    ' text.
                    inputBytes = System.Text.Encoding.UTF8.GetBytes(txtNewPass.Text)
                    Dim hashValue As SHA512Managed
                    hashValue = New SHA512Managed()
                    hash = hashValue.ComputeHash(inputBytes)
                    Dim newSkHash As String
                    newSkHash = ""
                    prgBar.PerformStep()

                    ' Hex returns uppercase digits with no leading zero. Prefixing "0" and keeping
                    ' the rightmost two characters pads each byte: 10 gives "A" and then "0A",
                    ' while 200 gives "C8", then "0C8", then "C8". The 64 SHA-512 bytes yield 128
                    ' characters.
                    For i = LBound(hash) To UBound(hash)
                        newSkHash = newSkHash & Microsoft.VisualBasic.Right("0" & Hex(hash(i)), 2)
                    Next

                    'end get new sk hash

                    Dim hashValue256 As SHA256Managed
                    hashValue256 = New SHA256Managed()
                    Dim inputBytes256() As Byte
                    Dim hash256() As Byte
                    inputBytes256 = System.Text.Encoding.UTF8.GetBytes(txtNewPass.Text)
                    hash256 = hashValue256.ComputeHash(inputBytes256)
                    newSKEY = ""
                    'get new skey

                    For k = LBound(hash256) To UBound(hash256)
                        newSKEY = newSKEY & Microsoft.VisualBasic.Right("0" & Hex(hash256(k)), 2)
                    Next
                    'end get new skey

                    prgBar.PerformStep()

                    Dim objHTTP As MSXML2.XMLHTTP
                    objHTTP = New MSXML2.XMLHTTP

                    Const strUrl = "https://vault.example/service.php?"
                    ' The third argument False makes send synchronous, so the UI thread waits here
                    ' until the service replies or the call throws.
                    objHTTP.open("POST", strUrl, False)
                    objHTTP.setRequestHeader("Content-Type", "application/x-www-form-urlencoded")
                    ' The current credentials (elibuser, elibHash and the existing SKEY) travel
                    ' with both new digests. The digests contain only 0-9 and A-F, so they need no
                    ' form escaping.
                    objHTTP.send("act=change_sk&usr=" & elibuser & "&pw=" & elibHash & "&skey=" & SKEY & "&nskey=" & newSKEY & "&nhash=" & newSkHash)
                    Dim reply As String
                    reply = objHTTP.responseText
                    Dim stringReader As New StringReader(reply)
                    Dim xmlReader As New XmlTextReader(stringReader)
                    ' DTDs are ignored and no resolver is set, so parsing the reply never fetches
                    ' external resources.
                    xmlReader.DtdProcessing = DtdProcessing.Ignore
                    xmlReader.XmlResolver = Nothing
                    xmlReader.WhitespaceHandling = WhitespaceHandling.All

                    ' Every text node in the reply is examined, and other text is ignored. strRet
                    ' ends up as the last "S" or "F" seen. SKEY and strVaultPass are overwritten
                    ' as soon as an "S" appears, and a later "F" does not undo that.
                    xmlReader.MoveToContent()
                    While xmlReader.Read()


                        Select Case (xmlReader.NodeType)

                            Case XmlNodeType.Text

                                If xmlReader.Value = "S" Then
                                    strRet = "S"
                                    SKEY = newSKEY
                                    strVaultPass = txtNewPass.Text
                                ElseIf xmlReader.Value = "F" Then
                                    strRet = "F"
                                End If
                        End Select
                    End While
                    prgBar.PerformStep()

                    If strRet = "S" Then
                        MsgBox("You have successfully changed your Elvalin Security Key.", Microsoft.VisualBasic.MsgBoxStyle.OkOnly, "Welcome")
                    Else
                        MsgBox("You have failed to change your Elvalin Security Key: Elvalin Will Now Close.", Microsoft.VisualBasic.MsgBoxStyle.Information, "Failed")
                        End
                    End If
                    ' Closing the form happens only on success. The mismatch and wrong-password
                    ' branches leave it open for another try.
                    Me.Close()
                Else
                    MsgBox("Re-Enter Your New Vault Password", Microsoft.VisualBasic.MsgBoxStyle.OkOnly, "Re-Enter New Password")
                End If
            Else
                MsgBox("Incorrect Vault Password", Microsoft.VisualBasic.MsgBoxStyle.OkOnly, "Incorrect Password")
            End If
        Catch
            MsgBox("Could Not Establish Connection: Try Again.", Microsoft.VisualBasic.MsgBoxStyle.OkOnly, "No Connection")
            txtNewPass.Visible = True : txtVerifyNew.Visible = True : txtVerify.Visible = True
            Label1.Visible = True : Label2.Visible = True : Label3.Visible = True
        End Try
        ' This runs after every path that does not call End, hiding the progress bar whether the
        ' change succeeded, was refused locally or threw.
        prgBar.Visible = False
    End Sub

    Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' The form opens at the shared WindowPosition and stays above other windows. The warning
    ''' appears during Load, before the user can type.
    ''' </summary>
    Private Sub Form5_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Location = WindowPosition
        Me.TopMost = True
        MsgBox("If you have encrypted files using your Elvalin Current Elvalin Password, in the future you will have to manually type it in.", Microsoft.VisualBasic.MsgBoxStyle.OkOnly, "Warning")
    End Sub

    ''' <summary>
    ''' Modifiers must equal Shift exactly. With Shift alone, only the shifted symbols are checked
    ''' and the handler exits early. With no modifier, or with Shift combined with Ctrl or Alt, the
    ''' unshifted list applies. A rejected key clears the whole field and returns focus to it.
    ''' </summary>
    Private Sub txtNewPass_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtNewPass.KeyDown
        If e.Modifiers = Keys.Shift Then
            If e.KeyCode = Keys.OemQuestion Then MsgBox("? is not a valid character", Microsoft.VisualBasic.MsgBoxStyle.OkOnly, "Invalid Character") : txtNewPass.Text = Nothing : txtNewPass.Focus()
            If e.KeyCode = Keys.OemPeriod Then MsgBox("> is not a valid character", Microsoft.VisualBasic.MsgBoxStyle.OkOnly, "Invalid Character") : txtNewPass.Text = Nothing : txtNewPass.Focus()
            If e.KeyCode = Keys.OemOpenBrackets Then MsgBox("{ is not a valid character", Microsoft.VisualBasic.MsgBoxStyle.OkOnly, "Invalid Character") : txtNewPass.Text = Nothing : txtNewPass.Focus()
            If e.KeyCode = Keys.OemCloseBrackets Then MsgBox("} is not a valid character", Microsoft.VisualBasic.MsgBoxStyle.OkOnly, "Invalid Character") : txtNewPass.Text = Nothing : txtNewPass.Focus()
            If e.KeyCode = Keys.Oemtilde Then MsgBox("~ is not a valid character", Microsoft.VisualBasic.MsgBoxStyle.OkOnly, "Invalid Character") : txtNewPass.Text = Nothing : txtNewPass.Focus()
            If e.KeyCode = Keys.Oemcomma Then MsgBox(", is not a valid character", Microsoft.VisualBasic.MsgBoxStyle.OkOnly, "Invalid Character") : txtNewPass.Text = Nothing : txtNewPass.Focus()
            If e.KeyCode = Keys.OemQuotes Then MsgBox("Quotation Marks are not a valid characters", Microsoft.VisualBasic.MsgBoxStyle.OkOnly, "Invalid Character") : txtNewPass.Text = Nothing : txtNewPass.Focus()
            Exit Sub
        End If
        If e.KeyCode = Keys.OemCloseBrackets Then MsgBox("] is not a valid character", Microsoft.VisualBasic.MsgBoxStyle.OkOnly, "Invalid Character") : txtNewPass.Text = Nothing : txtNewPass.Focus()
        If e.KeyCode = Keys.OemSemicolon Then MsgBox("; is not a valid character", Microsoft.VisualBasic.MsgBoxStyle.OkOnly, "Invalid Character") : txtNewPass.Text = Nothing : txtNewPass.Focus()
        If e.KeyCode = Keys.OemOpenBrackets Then MsgBox("[ is not a valid character", Microsoft.VisualBasic.MsgBoxStyle.OkOnly, "Invalid Character") : txtNewPass.Text = Nothing : txtNewPass.Focus()
        If e.KeyCode = Keys.OemQuotes Then MsgBox("' is not a valid character", Microsoft.VisualBasic.MsgBoxStyle.OkOnly, "Invalid Character") : txtNewPass.Text = Nothing : txtNewPass.Focus()
        If e.KeyCode = Keys.Oemcomma Then MsgBox(", is not a valid character", Microsoft.VisualBasic.MsgBoxStyle.OkOnly, "Invalid Character") : txtNewPass.Text = Nothing : txtNewPass.Focus()
        If e.KeyCode = Keys.Oemtilde Then MsgBox("` is not a valid character", Microsoft.VisualBasic.MsgBoxStyle.OkOnly, "Invalid Character") : txtNewPass.Text = Nothing : txtNewPass.Focus()
    End Sub

    ''' <summary>
    ''' This handler applies the same key rules as txtNewPass_KeyDown to the confirmation box. The
    ''' two boxes must stay in step, or a password accepted in one could be rejected in the other.
    ''' </summary>
    Private Sub txtVerifyNew_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtVerifyNew.KeyDown
        If e.Modifiers = Keys.Shift Then
            If e.KeyCode = Keys.OemQuestion Then MsgBox("? is not a valid character", Microsoft.VisualBasic.MsgBoxStyle.OkOnly, "Invalid Character") : txtVerifyNew.Text = Nothing : txtVerifyNew.Focus()
            If e.KeyCode = Keys.OemPeriod Then MsgBox("> is not a valid character", Microsoft.VisualBasic.MsgBoxStyle.OkOnly, "Invalid Character") : txtVerifyNew.Text = Nothing : txtVerifyNew.Focus()
            If e.KeyCode = Keys.OemOpenBrackets Then MsgBox("{ is not a valid character", Microsoft.VisualBasic.MsgBoxStyle.OkOnly, "Invalid Character") : txtVerifyNew.Text = Nothing : txtVerifyNew.Focus()
            If e.KeyCode = Keys.OemCloseBrackets Then MsgBox("} is not a valid character", Microsoft.VisualBasic.MsgBoxStyle.OkOnly, "Invalid Character") : txtVerifyNew.Text = Nothing : txtVerifyNew.Focus()
            If e.KeyCode = Keys.Oemtilde Then MsgBox("~ is not a valid character", Microsoft.VisualBasic.MsgBoxStyle.OkOnly, "Invalid Character") : txtVerifyNew.Text = Nothing : txtVerifyNew.Focus()
            If e.KeyCode = Keys.Oemcomma Then MsgBox(", is not a valid character", Microsoft.VisualBasic.MsgBoxStyle.OkOnly, "Invalid Character") : txtVerifyNew.Text = Nothing : txtVerifyNew.Focus()
            If e.KeyCode = Keys.OemQuotes Then MsgBox("Quotation Marks are not a valid characters", Microsoft.VisualBasic.MsgBoxStyle.OkOnly, "Invalid Character") : txtVerifyNew.Text = Nothing : txtVerifyNew.Focus()
            Exit Sub
        End If
        If e.KeyCode = Keys.OemCloseBrackets Then MsgBox("] is not a valid character", Microsoft.VisualBasic.MsgBoxStyle.OkOnly, "Invalid Character") : txtVerifyNew.Text = Nothing : txtVerifyNew.Focus()
        If e.KeyCode = Keys.OemSemicolon Then MsgBox("; is not a valid character", Microsoft.VisualBasic.MsgBoxStyle.OkOnly, "Invalid Character") : txtVerifyNew.Text = Nothing : txtVerifyNew.Focus()
        If e.KeyCode = Keys.OemOpenBrackets Then MsgBox("[ is not a valid character", Microsoft.VisualBasic.MsgBoxStyle.OkOnly, "Invalid Character") : txtVerifyNew.Text = Nothing : txtVerifyNew.Focus()
        If e.KeyCode = Keys.OemQuotes Then MsgBox("' is not a valid character", Microsoft.VisualBasic.MsgBoxStyle.OkOnly, "Invalid Character") : txtVerifyNew.Text = Nothing : txtVerifyNew.Focus()
        If e.KeyCode = Keys.Oemcomma Then MsgBox(", is not a valid character", Microsoft.VisualBasic.MsgBoxStyle.OkOnly, "Invalid Character") : txtVerifyNew.Text = Nothing : txtVerifyNew.Focus()
        If e.KeyCode = Keys.Oemtilde Then MsgBox("` is not a valid character", Microsoft.VisualBasic.MsgBoxStyle.OkOnly, "Invalid Character") : txtVerifyNew.Text = Nothing : txtVerifyNew.Focus()
    End Sub

End Class
