Imports System.Security.Cryptography
Imports System.Xml
Imports System.IO


''' <summary>
''' Collects an identity record (description, username, password and optional website) and posts it
''' to a remote service: a new record normally, or a change to the record with id
''' IdentityIDs(GBLintIndex) when the shared Edit flag is True. Form3_Load runs first and, in edit
''' mode, fills the text boxes from a synchronous XML request. cmdAdd_Click then validates the
''' fields, hex-encodes each one, posts them and scans the XML reply for a status code.
''' cmdRandom_Click fills both password boxes, and four KeyDown handlers share one punctuation
''' filter that clears the box when a blocked key is pressed. Cancel and a successful save both
''' reset Edit to False before closing.
''' </summary>
Public Class Form3
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Edit is shared state that Form3_Load reads to choose add or edit mode, so it is cleared here
    ''' to keep the next opening of the form from loading a stale record.
    ''' </summary>
    Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        Edit = False
        Me.Close()
    End Sub

    ''' <summary>
    ''' Checks run in a fixed order and each failure leaves through Exit Try. That jumps past the
    ''' request to the lines after End Try, so the progress bar is still hidden and the cursor
    ''' restored on every path, including the Catch.
    ''' </summary>
    Private Sub cmdAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAdd.Click
        Cursor.Current = Cursors.WaitCursor
        Try

            Dim reqtype As String = "new"
            Dim passid As String = ""
            Dim uname As String = txtUser.Text
            Dim pword As String = txtPass.Text
            Dim pword2 As String = txtPassVerify.Text
            Dim uurl As String = txtWebsite.Text
            Dim description As String = txtDesc.Text

            ' In edit mode the request type becomes "mod" and the record id is appended to the
            ' body. GBLintIndex must still point at the record Form3_Load fetched.
            If Edit = True Then
                reqtype = "mod"
                passid = "&iid=" & IdentityIDs(GBLintIndex)
            End If

            ' er is the fallback message for the final Else branch. It is replaced only when the
            ' server answers "D" or "F".
            Dim er As String = "Your Password must be at least 4 Characters long."

            Path = strDirectory & "\Data\"


            ' Lengths are checked on the typed characters before encoding. The hex text sent later
            ' is twice the UTF-8 byte count, so a 30-character ASCII description goes out as 60
            ' hex digits.
            If description.Length < 2 Then
                MsgBox("Your Description must be at least two characters.", MsgBoxStyle.OkOnly, "Description too Short")
                prgbar.Value = 0
                Exit Try
            End If

            If uurl.Length > 0 Then
                If (uurl.StartsWith("http://") = False) And (uurl.StartsWith("www.") = False) And (uurl.StartsWith("https://") = False) Then
                    MsgBox("Invalid URL: Must Contain('http://','https://', or 'www.').", MsgBoxStyle.OkOnly, "Not a valid URL")
                    prgbar.Value = 0
                    Exit Try
                End If
            End If

            ' After the mismatch and empty-username checks, the full range test still has to hold:
            ' description 2–30, password 4–49, username 1–50 and URL under 76 characters. Any
            ' value outside those ranges reaches the Else branch, which shows the password-length
            ' text in er whichever field was out of range.
            If Not pword = pword2 Then
                MsgBox("Your passwords do not match", MsgBoxStyle.Information, "Password Inconsistency")
                txtPass.Text = ""
                txtPassVerify.Text = ""
                prgbar.Value = 0
                Exit Try

            ElseIf uname.Length <= 0 Then
                MsgBox("You must enter a Username!", MsgBoxStyle.OkOnly, "Username Required")
                prgbar.Value = 0
                Exit Try
        
            ElseIf (pword = pword2) And (description.Length < 31) And (pword.Length > 3) And (pword.Length < 50) And (uname.Length > 0) And (uname.Length < 51) And (uurl.Length < 76) And (description.Length > 1) Then

#Region " Main Add Algo "
                ' PerformStep advances the bar by its configured Step. It steps twice here, once
                ' after encoding and once per XML node read.
                prgbar.Visible = True
                prgbar.PerformStep()
                prgbar.PerformStep()


                Dim i As Integer
                Dim bytes() As Byte
                Dim hexText As String = ""

                ' Each UTF-8 byte becomes two uppercase hex digits, with Right("0" & Hex(b), 2)
                ' padding single digits. "Ab" gives bytes 41 and 62, so the result is "4162"; byte
                ' 0x0A gives "A", padded to "0A". Because the output is only 0-9 and A-F, it can
                ' be placed in the form-encoded body without escaping.
                bytes = System.Text.Encoding.UTF8.GetBytes(uname)

                For i = LBound(bytes) To UBound(bytes)
                    hexText = hexText & Microsoft.VisualBasic.Right("0" & Hex(bytes(i)), 2)
                Next
                ' hexText is reset to Nothing before the next field so the encodings do not run
                ' together. An empty field gives an empty byte array, the loop runs zero times,
                ' and the field becomes Nothing, which concatenates as an empty string.
                uname = hexText
                hexText = Nothing
                i = 0

                bytes = System.Text.Encoding.UTF8.GetBytes(pword)

                For i = LBound(bytes) To UBound(bytes)
                    hexText = hexText & Microsoft.VisualBasic.Right("0" & Hex(bytes(i)), 2)
                Next
                pword = hexText
                hexText = Nothing
                i = 0

                bytes = System.Text.Encoding.UTF8.GetBytes(uurl)

                For i = LBound(bytes) To UBound(bytes)
                    hexText = hexText & Microsoft.VisualBasic.Right("0" & Hex(bytes(i)), 2)
                Next
                uurl = hexText
                hexText = Nothing
                i = 0

                bytes = System.Text.Encoding.UTF8.GetBytes(description)

                For i = LBound(bytes) To UBound(bytes)
                    hexText = hexText & Microsoft.VisualBasic.Right("0" & Hex(bytes(i)), 2)
                Next
                description = hexText


                prgbar.PerformStep()

                ' The third argument False makes the call synchronous, so send blocks the UI
                ' thread until the reply arrives. A network failure throws into the Catch below.
                Dim psHTTP As New MSXML2.XMLHTTP
                psHTTP.open("POST", "https://vault-service.example/vault.php?", False)
                psHTTP.setRequestHeader("Content-Type", "application/x-www-form-urlencoded")
                ' The account values elibuser, elibHash and SKEY are appended unencoded. The
                ' record id in passid is appended only in edit mode.
                psHTTP.send("act=idty&typ=" & reqtype & "&usr=" & elibuser & "&pw=" & elibHash & "&skey=" & SKEY & "&descr=" & description & "&uname=" & uname & "&pass=" & pword & "&url=" & uurl & passid)

                Dim dataString As String
                dataString = psHTTP.responseText
                Dim reader As New System.IO.StringReader(dataString)


                ' MoveToContent skips any declaration so the loop starts at the root. Malformed
                ' XML throws and is reported through the Catch as a connection failure.
                Dim response As New XmlTextReader(reader)
                response.WhitespaceHandling = WhitespaceHandling.All
                response.MoveToContent()

                Dim status As String = ""
                With response
                    ' Only text nodes are inspected, and the first "D" or "F" found ends the scan.
                    ' Any other text is ignored, so a reply with no such code counts as success.
                    While .Read()
                        Select Case .NodeType
                            Case XmlNodeType.Text
                                If .Value = "D" Then
                                    er = "An identity already exists with this Description. Try Again."
                                    status = "D"
                                    Exit While
                                ElseIf .Value = "F" Then
                                    er = "Could Not Establish Connection with vault-service.example. You will need to login again."
                                    status = "F"
                                    Exit While
                                End If

                        End Select
                        prgbar.PerformStep()
                    End While
                End With

                ' On success, the BackupPrompt and lostFoc flags are set to 1 for code outside
                ' this form, Edit is cleared and the form closes. On a "D" or "F" reply the form
                ' stays open with the entered values intact.
                If status = "" Then

                    BackupPrompt = 1
                    lostFoc = 1
                    Edit = False
                    Me.Close()
                Else
                    MsgBox(er, , "Invalid Entry!")
                End If


#End Region
            Else
                MsgBox(er, , "Invalid Entry!")
            End If
        Catch
            ' Any exception from the request, the reply or the XML parsing lands here, with no
            ' distinction between them.
            MsgBox("Could Not Establish Connection: Try Again.", MsgBoxStyle.OkOnly, "No Connection")
        End Try
        ' Runs after every outcome, including Exit Try and the Catch.
        prgbar.Visible = False
        Cursor.Current = Cursors.Arrow
    End Sub

    Private Sub cmdRandom_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdRandom.Click
        ' SelectedItem is the chosen length. Two extra characters are requested and then cut off,
        ' so choosing 12 asks for 14 and keeps the first 12.
        Dim rMax As Integer = cmbRand.SelectedItem + 2
        Dim rMin As Integer = cmbRand.SelectedItem
        Dim _password As String

        _password = RNG.CreateRandom(rMax)
        ' Remove keeps only the first rMin characters. It needs CreateRandom to return at least
        ' rMin characters, or Remove throws, and nothing here catches that.
        _password = _password.Remove(rMin, _password.Length - rMin)

        ' The same value goes into both boxes, so the match check in cmdAdd_Click passes for
        ' generated passwords.
        txtPass.Text = _password
        txtPassVerify.Text = _password

    End Sub

    Private Sub Form3_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' WindowPosition is a shared Point read when the form loads. The form stays above other
        ' windows while open.
        Me.TopMost = True
        Me.Location = WindowPosition

        ' Edit and GBLintIndex must be set before this form is shown, because loading is the only
        ' point where the record is fetched.
        If Edit = True Then
            cmdAdd.Text = "Save"
            cmbRand.SelectedIndex = 4
            Try
                Dim uname As String = ""
                Dim pass As String = ""
                Dim uurl As String = ""
                Dim descr As String = ""
                ' Reading IdentityIDs inside the Try means a bad index is reported as a connection
                ' failure.
                Dim id As Integer = IdentityIDs(GBLintIndex)

                Dim psHTTP As New MSXML2.XMLHTTP
                psHTTP.open("POST", "https://vault-service.example/vault.php?", False)
                psHTTP.setRequestHeader("Content-Type", "application/x-www-form-urlencoded")
                ' Uses the same endpoint and credentials as the save, with typ=req and the numeric
                ' id.
                psHTTP.send("act=idty&typ=req&usr=" & elibuser & "&pw=" & elibHash & "&skey=" & SKEY & "&iid=" & id)

                Dim dataString As String
                dataString = psHTTP.responseText
                Dim reader As New System.IO.StringReader(dataString)

                Dim response As New XmlTextReader(reader)
                response.WhitespaceHandling = WhitespaceHandling.All
                response.MoveToContent()

                With response
                    ' Each recognised element is followed by one Read that moves onto its text
                    ' child, whose Value is taken. For an empty element that Read lands on the end
                    ' tag and the value is an empty string. Values go into the boxes exactly as
                    ' received, with no hex decoding in this form.
                    While .Read()
                        Select Case .NodeType
                            Case XmlNodeType.Element
                                If .Name = "uname" Then
                                    .Read()
                                    uname = .Value
                                ElseIf .Name = "descr" Then
                                    .Read()
                                    descr = .Value
                                ElseIf .Name = "pwd" Then
                                    .Read()
                                    pass = .Value
                                ElseIf .Name = "url" Then
                                    .Read()
                                    uurl = .Value
                                ElseIf .Name = "status" Then
                                    .Read()
                                    ' A status of "F" shows the message and exits the Try before
                                    ' the boxes are filled, so the form opens with empty fields.
                                    If .Value = "F" Then MsgBox("Could Not Establish Connection with vault-service.example. You will need to login again.", MsgBoxStyle.Information, "Connection Lost") : Exit Try
                                End If
                        End Select
                    End While
                End With

                ' Both password boxes get the stored value so an unchanged password passes the
                ' match check on save.
                txtPass.Text = pass
                txtPassVerify.Text = pass
                txtWebsite.Text = uurl
                txtUser.Text = uname
                txtDesc.Text = descr

            Catch
                ' Reached on a thrown error. As with the "F" status, the boxes are left empty.
                MsgBox("Could Not Establish Connection with vault-service.example. You will need to login again.", MsgBoxStyle.Information, "Connection Lost")
            End Try


        Else
            ' In both modes the random-length list starts at its fifth entry, so cmdRandom_Click
            ' has a length to use.
            cmbRand.SelectedIndex = 4
        End If

    End Sub

    ''' <summary>
    ''' The Oem key codes are matched by position on a US keyboard, and the messages name the
    ''' characters those keys produce there. The whole box is cleared rather than just the rejected
    ''' character, and the key event itself is not cancelled.
    ''' </summary>
    Private Sub txtDesc_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtDesc.KeyDown
        ' Modifiers must equal Shift exactly, so Shift combined with Ctrl or Alt falls to the
        ' unshifted checks below.
        If e.Modifiers = Keys.Shift Then
            If e.KeyCode = Keys.OemQuestion Then
                MsgBox("? is not a valid character", MsgBoxStyle.OkOnly, "Invalid Character")
                txtDesc.Text = Nothing
                txtDesc.Focus()

            ElseIf e.KeyCode = Keys.OemPeriod Then
                MsgBox("> is not a valid character", MsgBoxStyle.OkOnly, "Invalid Character")
                txtDesc.Text = Nothing
                txtDesc.Focus()

            ElseIf e.KeyCode = Keys.OemOpenBrackets Then
                MsgBox("{ is not a valid character", MsgBoxStyle.OkOnly, "Invalid Character")
                txtDesc.Text = Nothing
                txtDesc.Focus()

            ElseIf e.KeyCode = Keys.OemCloseBrackets Then
                MsgBox("} is not a valid character", MsgBoxStyle.OkOnly, "Invalid Character")
                txtDesc.Text = Nothing
                txtDesc.Focus()

            ElseIf e.KeyCode = Keys.Oemtilde Then
                MsgBox("~ is not a valid character", MsgBoxStyle.OkOnly, "Invalid Character")
                txtDesc.Text = Nothing
                txtDesc.Focus()

            ElseIf e.KeyCode = Keys.Oemcomma Then
                MsgBox(", is not a valid character", MsgBoxStyle.OkOnly, "Invalid Character")
                txtDesc.Text = Nothing
                txtDesc.Focus()

            ElseIf e.KeyCode = Keys.OemQuotes Then
                MsgBox("Quotation Marks are not a valid characters", MsgBoxStyle.OkOnly, "Invalid Character")
                txtDesc.Text = Nothing
                txtDesc.Focus()

            End If

        ElseIf e.KeyCode = Keys.OemCloseBrackets Then
            ' The unshifted checks block ] ; [ ' , and the backtick, while plain period and slash
            ' are allowed.
            MsgBox("] is not a valid character", MsgBoxStyle.OkOnly, "Invalid Character")
            txtDesc.Text = Nothing
            txtDesc.Focus()

        ElseIf e.KeyCode = Keys.OemSemicolon Then
            MsgBox("; is not a valid character", MsgBoxStyle.OkOnly, "Invalid Character")
            txtDesc.Text = Nothing
            txtDesc.Focus()

        ElseIf e.KeyCode = Keys.OemOpenBrackets Then
            MsgBox("[ is not a valid character", MsgBoxStyle.OkOnly, "Invalid Character")
            txtDesc.Text = Nothing
            txtDesc.Focus()

        ElseIf e.KeyCode = Keys.OemQuotes Then
            MsgBox("' is not a valid character", MsgBoxStyle.OkOnly, "Invalid Character")
            txtDesc.Text = Nothing
            txtDesc.Focus()

        ElseIf e.KeyCode = Keys.Oemcomma Then
            MsgBox(", is not a valid character", MsgBoxStyle.OkOnly, "Invalid Character")
            txtDesc.Text = Nothing
            txtDesc.Focus()

        ElseIf e.KeyCode = Keys.Oemtilde Then
            MsgBox("` is not a valid character", MsgBoxStyle.OkOnly, "Invalid Character")
            txtDesc.Text = Nothing
            txtDesc.Focus()

        End If

    End Sub

    ''' <summary>
    ''' Same filter as txtDesc_KeyDown applied to the password box. A change to the blocked set has
    ''' to be made in all four handlers.
    ''' </summary>
    Private Sub txtPass_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtPass.KeyDown
        If e.Modifiers = Keys.Shift Then
            If e.KeyCode = Keys.OemQuestion Then
                MsgBox("? is not a valid character", MsgBoxStyle.OkOnly, "Invalid Character")
                txtPass.Text = Nothing
                txtPass.Focus()

            ElseIf e.KeyCode = Keys.OemPeriod Then
                MsgBox("> is not a valid character", MsgBoxStyle.OkOnly, "Invalid Character")
                txtPass.Text = Nothing
                txtPass.Focus()

            ElseIf e.KeyCode = Keys.OemOpenBrackets Then
                MsgBox("{ is not a valid character", MsgBoxStyle.OkOnly, "Invalid Character")
                txtPass.Text = Nothing
                txtPass.Focus()

            ElseIf e.KeyCode = Keys.OemCloseBrackets Then
                MsgBox("} is not a valid character", MsgBoxStyle.OkOnly, "Invalid Character")
                txtPass.Text = Nothing
                txtPass.Focus()

            ElseIf e.KeyCode = Keys.Oemtilde Then
                MsgBox("~ is not a valid character", MsgBoxStyle.OkOnly, "Invalid Character")
                txtPass.Text = Nothing
                txtPass.Focus()

            ElseIf e.KeyCode = Keys.Oemcomma Then
                MsgBox(", is not a valid character", MsgBoxStyle.OkOnly, "Invalid Character")
                txtPass.Text = Nothing
                txtPass.Focus()

            ElseIf e.KeyCode = Keys.OemQuotes Then
                MsgBox("Quotation Marks are not a valid characters", MsgBoxStyle.OkOnly, "Invalid Character")
                txtPass.Text = Nothing
                txtPass.Focus()

            End If

        ElseIf e.KeyCode = Keys.OemCloseBrackets Then
            MsgBox("] is not a valid character", MsgBoxStyle.OkOnly, "Invalid Character")
            txtPass.Text = Nothing
            txtPass.Focus()

        ElseIf e.KeyCode = Keys.OemSemicolon Then
            MsgBox("; is not a valid character", MsgBoxStyle.OkOnly, "Invalid Character")
            txtPass.Text = Nothing
            txtPass.Focus()

        ElseIf e.KeyCode = Keys.OemOpenBrackets Then
            MsgBox("[ is not a valid character", MsgBoxStyle.OkOnly, "Invalid Character")
            txtPass.Text = Nothing
            txtPass.Focus()

        ElseIf e.KeyCode = Keys.OemQuotes Then
            MsgBox("' is not a valid character", MsgBoxStyle.OkOnly, "Invalid Character")
            txtPass.Text = Nothing
            txtPass.Focus()

        ElseIf e.KeyCode = Keys.Oemcomma Then
            MsgBox(", is not a valid character", MsgBoxStyle.OkOnly, "Invalid Character")
            txtPass.Text = Nothing
            txtPass.Focus()

        ElseIf e.KeyCode = Keys.Oemtilde Then
            MsgBox("` is not a valid character", MsgBoxStyle.OkOnly, "Invalid Character")
            txtPass.Text = Nothing
            txtPass.Focus()

        End If
    End Sub

    ''' <summary>
    ''' Same filter as txtDesc_KeyDown for the username box. A typed username cannot contain these
    ''' characters, though a value loaded by Form3_Load is not filtered.
    ''' </summary>
    Private Sub txtUser_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtUser.KeyDown
        If e.Modifiers = Keys.Shift Then
            If e.KeyCode = Keys.OemQuestion Then
                MsgBox("? is not a valid character", MsgBoxStyle.OkOnly, "Invalid Character")
                txtUser.Text = Nothing
                txtUser.Focus()

            ElseIf e.KeyCode = Keys.OemPeriod Then
                MsgBox("> is not a valid character", MsgBoxStyle.OkOnly, "Invalid Character")
                txtUser.Text = Nothing
                txtUser.Focus()

            ElseIf e.KeyCode = Keys.OemOpenBrackets Then
                MsgBox("{ is not a valid character", MsgBoxStyle.OkOnly, "Invalid Character")
                txtUser.Text = Nothing
                txtUser.Focus()

            ElseIf e.KeyCode = Keys.OemCloseBrackets Then
                MsgBox("} is not a valid character", MsgBoxStyle.OkOnly, "Invalid Character")
                txtUser.Text = Nothing
                txtUser.Focus()

            ElseIf e.KeyCode = Keys.Oemtilde Then
                MsgBox("~ is not a valid character", MsgBoxStyle.OkOnly, "Invalid Character")
                txtUser.Text = Nothing
                txtUser.Focus()

            ElseIf e.KeyCode = Keys.Oemcomma Then
                MsgBox(", is not a valid character", MsgBoxStyle.OkOnly, "Invalid Character")
                txtUser.Text = Nothing
                txtUser.Focus()

            ElseIf e.KeyCode = Keys.OemQuotes Then
                MsgBox("Quotation Marks are not a valid characters", MsgBoxStyle.OkOnly, "Invalid Character")
                txtUser.Text = Nothing
                txtUser.Focus()

            End If

        ElseIf e.KeyCode = Keys.OemCloseBrackets Then
            MsgBox("] is not a valid character", MsgBoxStyle.OkOnly, "Invalid Character")
            txtUser.Text = Nothing
            txtUser.Focus()

        ElseIf e.KeyCode = Keys.OemSemicolon Then
            MsgBox("; is not a valid character", MsgBoxStyle.OkOnly, "Invalid Character")
            txtUser.Text = Nothing
            txtUser.Focus()

        ElseIf e.KeyCode = Keys.OemOpenBrackets Then
            MsgBox("[ is not a valid character", MsgBoxStyle.OkOnly, "Invalid Character")
            txtUser.Text = Nothing
            txtUser.Focus()

        ElseIf e.KeyCode = Keys.OemQuotes Then
            MsgBox("' is not a valid character", MsgBoxStyle.OkOnly, "Invalid Character")
            txtUser.Text = Nothing
            txtUser.Focus()

        ElseIf e.KeyCode = Keys.Oemcomma Then
            MsgBox(", is not a valid character", MsgBoxStyle.OkOnly, "Invalid Character")
            txtUser.Text = Nothing
            txtUser.Focus()

        ElseIf e.KeyCode = Keys.Oemtilde Then
            MsgBox("` is not a valid character", MsgBoxStyle.OkOnly, "Invalid Character")
            txtUser.Text = Nothing
            txtUser.Focus()

        End If
    End Sub

    ''' <summary>
    ''' Same filter as txtDesc_KeyDown for the website box. Typing "?" therefore clears a URL in
    ''' progress, and query strings cannot be typed.
    ''' </summary>
    Private Sub txtWebsite_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtWebsite.KeyDown
        If e.Modifiers = Keys.Shift Then
            If e.KeyCode = Keys.OemQuestion Then
                MsgBox("? is not a valid character", MsgBoxStyle.OkOnly, "Invalid Character")
                txtWebsite.Text = Nothing
                txtWebsite.Focus()

            ElseIf e.KeyCode = Keys.OemPeriod Then
                MsgBox("> is not a valid character", MsgBoxStyle.OkOnly, "Invalid Character")
                txtWebsite.Text = Nothing
                txtWebsite.Focus()

            ElseIf e.KeyCode = Keys.OemOpenBrackets Then
                MsgBox("{ is not a valid character", MsgBoxStyle.OkOnly, "Invalid Character")
                txtWebsite.Text = Nothing
                txtWebsite.Focus()

            ElseIf e.KeyCode = Keys.OemCloseBrackets Then
                MsgBox("} is not a valid character", MsgBoxStyle.OkOnly, "Invalid Character")
                txtWebsite.Text = Nothing
                txtWebsite.Focus()

            ElseIf e.KeyCode = Keys.Oemtilde Then
                MsgBox("~ is not a valid character", MsgBoxStyle.OkOnly, "Invalid Character")
                txtWebsite.Text = Nothing
                txtWebsite.Focus()

            ElseIf e.KeyCode = Keys.Oemcomma Then
                MsgBox(", is not a valid character", MsgBoxStyle.OkOnly, "Invalid Character")
                txtWebsite.Text = Nothing
                txtWebsite.Focus()

            ElseIf e.KeyCode = Keys.OemQuotes Then
                MsgBox("Quotation Marks are not a valid characters", MsgBoxStyle.OkOnly, "Invalid Character")
                txtWebsite.Text = Nothing
                txtWebsite.Focus()

            End If

        ElseIf e.KeyCode = Keys.OemCloseBrackets Then
            MsgBox("] is not a valid character", MsgBoxStyle.OkOnly, "Invalid Character")
            txtWebsite.Text = Nothing
            txtWebsite.Focus()

        ElseIf e.KeyCode = Keys.OemSemicolon Then
            MsgBox("; is not a valid character", MsgBoxStyle.OkOnly, "Invalid Character")
            txtWebsite.Text = Nothing
            txtWebsite.Focus()

        ElseIf e.KeyCode = Keys.OemOpenBrackets Then
            MsgBox("[ is not a valid character", MsgBoxStyle.OkOnly, "Invalid Character")
            txtWebsite.Text = Nothing
            txtWebsite.Focus()

        ElseIf e.KeyCode = Keys.OemQuotes Then
            MsgBox("' is not a valid character", MsgBoxStyle.OkOnly, "Invalid Character")
            txtWebsite.Text = Nothing
            txtWebsite.Focus()

        ElseIf e.KeyCode = Keys.Oemcomma Then
            MsgBox(", is not a valid character", MsgBoxStyle.OkOnly, "Invalid Character")
            txtWebsite.Text = Nothing
            txtWebsite.Focus()

        ElseIf e.KeyCode = Keys.Oemtilde Then
            MsgBox("` is not a valid character", MsgBoxStyle.OkOnly, "Invalid Character")
            txtWebsite.Text = Nothing
            txtWebsite.Focus()

        End If
    End Sub

End Class
