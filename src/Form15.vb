' Edits the outgoing-mail settings that a remote service stores for the current user. On load, if
' the shared SMTP flag is 1, the form posts a request to the service, parses the XML reply and
' fills the text boxes and check boxes. The OK button sends the form's values back the same way,
' then sets SMTP and lostFoc to 1 and closes. Both requests also carry the module-level values
' SKEY, elibuser and elibHash. The five text boxes share the same key filter, which empties a
' field when certain punctuation keys are pressed.
Imports System.IO
Imports System.Xml
Imports MSXML2
Public Class Form15
    Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "

    Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub

#End Region

    ''' <summary>
    ''' Builds and sends the settings only when both the server and email boxes are non-empty. The
    ''' progress bar advances once after this check, once after the field values are read and once
    ''' after the send. Any exception from the request leaves the form open and shows a connection
    ''' message.
    ''' </summary>
    Private Sub cmdOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOK.Click
        prgbar.Visible = True
        Try
            ' VB's And evaluates both sides, so both lengths are always read; a single space in
            ' each box passes this check.
            If txtSMTP.Text.Length > 0 And txtEmail.Text.Length > 0 Then
                prgbar.PerformStep()
                ' The service stores NTLM as "2" when checked and "1" otherwise, and Form15_Load
                ' treats only "2" as checked.
                Dim ntlm As String
                If chkNTLM.Checked = True Then
                    ntlm = "2"
                Else
                    ntlm = "1"
                End If
                ' SSL uses "1" and "0", and Form15_Load treats only "1" as checked.
                Dim ssl As String
                If chkSSL.Checked = True Then
                    ssl = "1"
                Else
                    ssl = "0"
                End If
                ' Text is read whether or not a box is enabled, so the username, password and port
                ' are sent even when chkAuthenticate is unchecked.
                Dim smtpServer As String = txtSMTP.Text
                Dim email As String = txtEmail.Text
                Dim sun As String = txtUsername.Text
                Dim spw As String = txtPassword.Text
                Dim sprt As String = txtPort.Text
                prgbar.PerformStep()
                ' The third argument of open is False, so send is synchronous and the UI thread
                ' blocks until the service answers or the call throws.
                Dim post As XMLHTTP = New XMLHTTPClass
                post.open("POST", "https://vault-service.example/service.php?", False)
                post.setRequestHeader("Content-Type", "application/x-www-form-urlencoded")
                ' Only the user-entered fields pass through UrlEncode, so characters such as & or
                ' = in them cannot split the form body. SKEY, elibuser and elibHash are joined as
                ' they are. For example, NTLM checked and SSL unchecked ends the body with
                ' "&sntlm=2&ssl=0".
                post.send("act=smtp&typ=snd&skey=" & SKEY & "&usr=" & elibuser & "&pw=" & elibHash & "&sun=" & System.Net.WebUtility.UrlEncode(sun) & "&spw=" & System.Net.WebUtility.UrlEncode(spw) & "&seml=" & System.Net.WebUtility.UrlEncode(email) & "&surl=" & System.Net.WebUtility.UrlEncode(smtpServer) & "&sprt=" & System.Net.WebUtility.UrlEncode(sprt) & "&sntlm=" & ntlm & "&ssl=" & ssl)
                prgbar.PerformStep()
                ' The response text is not read; reaching this line only means send did not throw.
                ' SMTP = 1 makes the next Form15_Load fetch the stored settings.
                SMTP = 1
                lostFoc = 1
                ' Close does not stop this method, so the line that hides the progress bar still
                ' runs afterwards.
                Me.Close()
            Else
                MsgBox("Please enter a valid SMTP Server and Email Address", MsgBoxStyle.Information, "Invalid Entry")
            End If
        Catch
            MsgBox("Could Not Establish Connection: Try Again.", , "No Connection")
        End Try
        prgbar.Visible = False
    End Sub

    ''' <summary>
    ''' Places the form on top at the shared WindowPosition. It fetches stored settings only when
    ''' SMTP is 1, which the OK button sets after a successful send.
    ''' </summary>
    Private Sub Form15_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.TopMost = True
        Me.Location = WindowPosition
        If SMTP = 1 Then
            Dim email, ntlm, spw, sprt, surl, sssl, sun As String
            Try
                prgbar.Visible = True
                Dim post As XMLHTTP = New XMLHTTPClass
                post.open("POST", "https://vault-service.example/service.php?", False)
                post.setRequestHeader("Content-Type", "application/x-www-form-urlencoded")
                ' Uses typ=req where the OK button uses typ=snd, and sends no settings fields.
                post.send("act=smtp&typ=req&usr=" & elibuser & "&pw=" & elibHash & "&skey=" & SKEY)
                Dim Response As String = post.responseText
                Dim xmlsr As StringReader = New StringReader(Response)
                Dim xmlr As XmlTextReader = New XmlTextReader(xmlsr)
                ' With XmlResolver set to Nothing, the reader resolves no external DTDs or
                ' entities named in the reply.
                xmlr.XmlResolver = Nothing
                ' Because whitespace nodes are kept, the Read after a start tag can land on a
                ' whitespace node instead of text. Each recognised element must hold its text
                ' directly, as in <sun>abc</sun>.
                xmlr.WhitespaceHandling = WhitespaceHandling.All
                ' MoveToContent stops on the root element, and the loop's first Read moves past
                ' it, so the root's own name is never compared.
                xmlr.MoveToContent()
                While xmlr.Read()
                    Select Case xmlr.NodeType
                        Case XmlNodeType.Element
                            ' After a matching start tag, one more Read moves to the next node,
                            ' and that node's Value is taken. For <sprt>587</sprt> this is the
                            ' text "587". For an empty <sprt></sprt> it is the end tag, whose
                            ' Value is an empty string. If an element appears twice, the later
                            ' value wins.
                            If xmlr.Name = "sun" Then
                                xmlr.Read()
                                sun = xmlr.Value
                            ElseIf xmlr.Name = "seml" Then
                                xmlr.Read()
                                email = xmlr.Value
                            ElseIf xmlr.Name = "ssl" Then
                                xmlr.Read()
                                sssl = xmlr.Value
                            ElseIf xmlr.Name = "sntlm" Then
                                xmlr.Read()
                                ntlm = xmlr.Value
                            ElseIf xmlr.Name = "spw" Then
                                xmlr.Read()
                                spw = xmlr.Value
                            ElseIf xmlr.Name = "surl" Then
                                xmlr.Read()
                                surl = xmlr.Value
                            ElseIf xmlr.Name = "sprt" Then
                                xmlr.Read()
                                sprt = xmlr.Value
                            End If
                    End Select
                    ' Steps once for every node the reader returns, so a long reply can fill the
                    ' bar; it is reset to zero at the end of the method.
                    prgbar.PerformStep()
                End While
                ' Controls are filled only after the whole reply has been parsed. A parse error
                ' therefore leaves every box unchanged. Any element missing from the reply leaves
                ' its variable as Nothing, which shows as an empty box.
                txtSMTP.Text = surl
                txtEmail.Text = email
                txtUsername.Text = sun
                txtPassword.Text = spw
                txtPort.Text = sprt
                ' Len returns 0 for Nothing as well as for an empty string. Checking
                ' chkAuthenticate raises its CheckedChanged handler, which enables the credential
                ' fields.
                If Len(sun) > 0 Then
                    chkAuthenticate.Checked = True
                End If
                ' These check boxes are only ever set to True here, never cleared, so a reply of
                ' "1" or "0" leaves each box in whatever state the designer gave it.
                If ntlm = "2" Then
                    chkNTLM.Checked = True
                End If
                If sssl = "1" Then
                    chkSSL.Checked = True
                End If
            Catch
                MsgBox("Could Not Establish Connection: Try Again.", , "No Connection")
            End Try
        End If
        ' Resetting Value here means each load starts the bar from zero.
        prgbar.Value = 0
        prgbar.Visible = False
    End Sub

    ''' <summary>
    ''' Closes without touching SMTP or lostFoc, so nothing is sent and the shared state stays as it
    ''' was.
    ''' </summary>
    Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Enables the credential, port, NTLM and SSL controls only while authentication is checked.
    ''' The server and email boxes stay enabled either way.
    ''' </summary>
    Private Sub chkAuthenticate_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkAuthenticate.CheckedChanged
        If chkAuthenticate.Checked = True Then
            txtPassword.Enabled = True
            txtUsername.Enabled = True
            txtPort.Enabled = True
            chkNTLM.Enabled = True
            chkSSL.Enabled = True
        ElseIf chkAuthenticate.Checked = False Then
            txtPassword.Enabled = False
            txtUsername.Enabled = False
            txtPort.Enabled = False
            chkNTLM.Enabled = False
            chkSSL.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Opens the help page through the shell's default handler for the address.
    ''' </summary>
    Private Sub lnkHelp_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lnkHelp.LinkClicked
        Process.Start("https://help.example/visual_tour.php?type=sending_email")
    End Sub

    Private Sub txtEmail_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtEmail.KeyDown
        If e.Modifiers = Keys.Shift Then
            If e.KeyCode = Keys.OemQuestion Then
                MsgBox("? is not a valid character", , "Invalid Character")
                txtEmail.Text = Nothing
                txtEmail.Focus()
            ElseIf e.KeyCode = Keys.OemPeriod Then
                MsgBox("> is not a valid character", , "Invalid Character")
                txtEmail.Text = Nothing
                txtEmail.Focus()
            ElseIf e.KeyCode = Keys.OemOpenBrackets Then
                MsgBox("{ is not a valid character", , "Invalid Character")
                txtEmail.Text = Nothing
                txtEmail.Focus()
            ElseIf e.KeyCode = Keys.OemCloseBrackets Then
                MsgBox("} is not a valid character", , "Invalid Character")
                txtEmail.Text = Nothing
                txtEmail.Focus()
            ElseIf e.KeyCode = Keys.Oemtilde Then
                MsgBox("~ is not a valid character", , "Invalid Character")
                txtEmail.Text = Nothing
                txtEmail.Focus()
            ElseIf e.KeyCode = Keys.Oemcomma Then
                MsgBox(", is not a valid character", , "Invalid Character")
                txtEmail.Text = Nothing
                txtEmail.Focus()
            ElseIf e.KeyCode = Keys.OemQuotes Then
                MsgBox("Quotation Marks are not a valid characters", , "Invalid Character")
                txtEmail.Text = Nothing
                txtEmail.Focus()
            End If
        Else
            If e.KeyCode = Keys.OemCloseBrackets Then
                MsgBox("] is not a valid character", , "Invalid Character")
                txtEmail.Text = Nothing
                txtEmail.Focus()
            ElseIf e.KeyCode = Keys.OemSemicolon Then
                MsgBox("; is not a valid character", , "Invalid Character")
                txtEmail.Text = Nothing
                txtEmail.Focus()
            ElseIf e.KeyCode = Keys.OemOpenBrackets Then
                MsgBox("[ is not a valid character", , "Invalid Character")
                txtEmail.Text = Nothing
                txtEmail.Focus()
            ElseIf e.KeyCode = Keys.OemQuotes Then
                MsgBox("' is not a valid character", , "Invalid Character")
                txtEmail.Text = Nothing
                txtEmail.Focus()
            ElseIf e.KeyCode = Keys.Oemcomma Then
                MsgBox(", is not a valid character", , "Invalid Character")
                txtEmail.Text = Nothing
                txtEmail.Focus()
            ElseIf e.KeyCode = Keys.Oemtilde Then
                MsgBox("` is not a valid character", , "Invalid Character")
                txtEmail.Text = Nothing
                txtEmail.Focus()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Uses the same filter as txtEmail_KeyDown; a change to the refused keys has to be repeated in
    ''' all five handlers.
    ''' </summary>
    Private Sub txtPassword_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtPassword.KeyDown
        If e.Modifiers = Keys.Shift Then
            If e.KeyCode = Keys.OemQuestion Then
                MsgBox("? is not a valid character", , "Invalid Character")
                txtPassword.Text = Nothing
                txtPassword.Focus()
            ElseIf e.KeyCode = Keys.OemPeriod Then
                MsgBox("> is not a valid character", , "Invalid Character")
                txtPassword.Text = Nothing
                txtPassword.Focus()
            ElseIf e.KeyCode = Keys.OemOpenBrackets Then
                MsgBox("{ is not a valid character", , "Invalid Character")
                txtPassword.Text = Nothing
                txtPassword.Focus()
            ElseIf e.KeyCode = Keys.OemCloseBrackets Then
                MsgBox("} is not a valid character", , "Invalid Character")
                txtPassword.Text = Nothing
                txtPassword.Focus()
            ElseIf e.KeyCode = Keys.Oemtilde Then
                MsgBox("~ is not a valid character", , "Invalid Character")
                txtPassword.Text = Nothing
                txtPassword.Focus()
            ElseIf e.KeyCode = Keys.Oemcomma Then
                MsgBox(", is not a valid character", , "Invalid Character")
                txtPassword.Text = Nothing
                txtPassword.Focus()
            ElseIf e.KeyCode = Keys.OemQuotes Then
                MsgBox("Quotation Marks are not a valid characters", , "Invalid Character")
                txtPassword.Text = Nothing
                txtPassword.Focus()
            End If
        Else
            If e.KeyCode = Keys.OemCloseBrackets Then
                MsgBox("] is not a valid character", , "Invalid Character")
                txtPassword.Text = Nothing
                txtPassword.Focus()
            ElseIf e.KeyCode = Keys.OemSemicolon Then
                MsgBox("; is not a valid character", , "Invalid Character")
                txtPassword.Text = Nothing
                txtPassword.Focus()
            ElseIf e.KeyCode = Keys.OemOpenBrackets Then
                MsgBox("[ is not a valid character", , "Invalid Character")
                txtPassword.Text = Nothing
                txtPassword.Focus()
            ElseIf e.KeyCode = Keys.OemQuotes Then
                MsgBox("' is not a valid character", , "Invalid Character")
                txtPassword.Text = Nothing
                txtPassword.Focus()
            ElseIf e.KeyCode = Keys.Oemcomma Then
                MsgBox(", is not a valid character", , "Invalid Character")
                txtPassword.Text = Nothing
                txtPassword.Focus()
            ElseIf e.KeyCode = Keys.Oemtilde Then
                MsgBox("` is not a valid character", , "Invalid Character")
                txtPassword.Text = Nothing
                txtPassword.Focus()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Uses the same punctuation filter as the other boxes, so letters and most other characters
    ''' still pass; nothing here limits the port to digits.
    ''' </summary>
    Private Sub txtPort_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtPort.KeyDown
        If e.Modifiers = Keys.Shift Then
            If e.KeyCode = Keys.OemQuestion Then
                MsgBox("? is not a valid character", , "Invalid Character")
                txtPort.Text = Nothing
                txtPort.Focus()
            ElseIf e.KeyCode = Keys.OemPeriod Then
                MsgBox("> is not a valid character", , "Invalid Character")
                txtPort.Text = Nothing
                txtPort.Focus()
            ElseIf e.KeyCode = Keys.OemOpenBrackets Then
                MsgBox("{ is not a valid character", , "Invalid Character")
                txtPort.Text = Nothing
                txtPort.Focus()
            ElseIf e.KeyCode = Keys.OemCloseBrackets Then
                MsgBox("} is not a valid character", , "Invalid Character")
                txtPort.Text = Nothing
                txtPort.Focus()
            ElseIf e.KeyCode = Keys.Oemtilde Then
                MsgBox("~ is not a valid character", , "Invalid Character")
                txtPort.Text = Nothing
                txtPort.Focus()
            ElseIf e.KeyCode = Keys.Oemcomma Then
                MsgBox(", is not a valid character", , "Invalid Character")
                txtPort.Text = Nothing
                txtPort.Focus()
            ElseIf e.KeyCode = Keys.OemQuotes Then
                MsgBox("Quotation Marks are not a valid characters", , "Invalid Character")
                txtPort.Text = Nothing
                txtPort.Focus()
            End If
        Else
            If e.KeyCode = Keys.OemCloseBrackets Then
                MsgBox("] is not a valid character", , "Invalid Character")
                txtPort.Text = Nothing
                txtPort.Focus()
            ElseIf e.KeyCode = Keys.OemSemicolon Then
                MsgBox("; is not a valid character", , "Invalid Character")
                txtPort.Text = Nothing
                txtPort.Focus()
            ElseIf e.KeyCode = Keys.OemOpenBrackets Then
                MsgBox("[ is not a valid character", , "Invalid Character")
                txtPort.Text = Nothing
                txtPort.Focus()
            ElseIf e.KeyCode = Keys.OemQuotes Then
                MsgBox("' is not a valid character", , "Invalid Character")
                txtPort.Text = Nothing
                txtPort.Focus()
            ElseIf e.KeyCode = Keys.Oemcomma Then
                MsgBox(", is not a valid character", , "Invalid Character")
                txtPort.Text = Nothing
                txtPort.Focus()
            ElseIf e.KeyCode = Keys.Oemtilde Then
                MsgBox("` is not a valid character", , "Invalid Character")
                txtPort.Text = Nothing
                txtPort.Focus()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Uses the same filter as the other boxes, which leaves the period, hyphen and colon available
    ''' for host names.
    ''' </summary>
    Private Sub txtSMTP_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtSMTP.KeyDown
        If e.Modifiers = Keys.Shift Then
            If e.KeyCode = Keys.OemQuestion Then
                MsgBox("? is not a valid character", , "Invalid Character")
                txtSMTP.Text = Nothing
                txtSMTP.Focus()
            ElseIf e.KeyCode = Keys.OemPeriod Then
                MsgBox("> is not a valid character", , "Invalid Character")
                txtSMTP.Text = Nothing
                txtSMTP.Focus()
            ElseIf e.KeyCode = Keys.OemOpenBrackets Then
                MsgBox("{ is not a valid character", , "Invalid Character")
                txtSMTP.Text = Nothing
                txtSMTP.Focus()
            ElseIf e.KeyCode = Keys.OemCloseBrackets Then
                MsgBox("} is not a valid character", , "Invalid Character")
                txtSMTP.Text = Nothing
                txtSMTP.Focus()
            ElseIf e.KeyCode = Keys.Oemtilde Then
                MsgBox("~ is not a valid character", , "Invalid Character")
                txtSMTP.Text = Nothing
                txtSMTP.Focus()
            ElseIf e.KeyCode = Keys.Oemcomma Then
                MsgBox(", is not a valid character", , "Invalid Character")
                txtSMTP.Text = Nothing
                txtSMTP.Focus()
            ElseIf e.KeyCode = Keys.OemQuotes Then
                MsgBox("Quotation Marks are not a valid characters", , "Invalid Character")
                txtSMTP.Text = Nothing
                txtSMTP.Focus()
            End If
        Else
            If e.KeyCode = Keys.OemCloseBrackets Then
                MsgBox("] is not a valid character", , "Invalid Character")
                txtSMTP.Text = Nothing
                txtSMTP.Focus()
            ElseIf e.KeyCode = Keys.OemSemicolon Then
                MsgBox("; is not a valid character", , "Invalid Character")
                txtSMTP.Text = Nothing
                txtSMTP.Focus()
            ElseIf e.KeyCode = Keys.OemOpenBrackets Then
                MsgBox("[ is not a valid character", , "Invalid Character")
                txtSMTP.Text = Nothing
                txtSMTP.Focus()
            ElseIf e.KeyCode = Keys.OemQuotes Then
                MsgBox("' is not a valid character", , "Invalid Character")
                txtSMTP.Text = Nothing
                txtSMTP.Focus()
            ElseIf e.KeyCode = Keys.Oemcomma Then
                MsgBox(", is not a valid character", , "Invalid Character")
                txtSMTP.Text = Nothing
                txtSMTP.Focus()
            ElseIf e.KeyCode = Keys.Oemtilde Then
                MsgBox("` is not a valid character", , "Invalid Character")
                txtSMTP.Text = Nothing
                txtSMTP.Focus()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Uses the same filter as the other boxes. The value is shown by Form15_Load and decides
    ''' whether chkAuthenticate is checked there.
    ''' </summary>
    Private Sub txtUsername_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtUsername.KeyDown
        If e.Modifiers = Keys.Shift Then
            If e.KeyCode = Keys.OemQuestion Then
                MsgBox("? is not a valid character", , "Invalid Character")
                txtUsername.Text = Nothing
                txtUsername.Focus()
            ElseIf e.KeyCode = Keys.OemPeriod Then
                MsgBox("> is not a valid character", , "Invalid Character")
                txtUsername.Text = Nothing
                txtUsername.Focus()
            ElseIf e.KeyCode = Keys.OemOpenBrackets Then
                MsgBox("{ is not a valid character", , "Invalid Character")
                txtUsername.Text = Nothing
                txtUsername.Focus()
            ElseIf e.KeyCode = Keys.OemCloseBrackets Then
                MsgBox("} is not a valid character", , "Invalid Character")
                txtUsername.Text = Nothing
                txtUsername.Focus()
            ElseIf e.KeyCode = Keys.Oemtilde Then
                MsgBox("~ is not a valid character", , "Invalid Character")
                txtUsername.Text = Nothing
                txtUsername.Focus()
            ElseIf e.KeyCode = Keys.Oemcomma Then
                MsgBox(", is not a valid character", , "Invalid Character")
                txtUsername.Text = Nothing
                txtUsername.Focus()
            ElseIf e.KeyCode = Keys.OemQuotes Then
                MsgBox("Quotation Marks are not a valid characters", , "Invalid Character")
                txtUsername.Text = Nothing
                txtUsername.Focus()
            End If
        Else
            If e.KeyCode = Keys.OemCloseBrackets Then
                MsgBox("] is not a valid character", , "Invalid Character")
                txtUsername.Text = Nothing
                txtUsername.Focus()
            ElseIf e.KeyCode = Keys.OemSemicolon Then
                MsgBox("; is not a valid character", , "Invalid Character")
                txtUsername.Text = Nothing
                txtUsername.Focus()
            ElseIf e.KeyCode = Keys.OemOpenBrackets Then
                MsgBox("[ is not a valid character", , "Invalid Character")
                txtUsername.Text = Nothing
                txtUsername.Focus()
            ElseIf e.KeyCode = Keys.OemQuotes Then
                MsgBox("' is not a valid character", , "Invalid Character")
                txtUsername.Text = Nothing
                txtUsername.Focus()
            ElseIf e.KeyCode = Keys.Oemcomma Then
                MsgBox(", is not a valid character", , "Invalid Character")
                txtUsername.Text = Nothing
                txtUsername.Focus()
            ElseIf e.KeyCode = Keys.Oemtilde Then
                MsgBox("` is not a valid character", , "Invalid Character")
                txtUsername.Text = Nothing
                txtUsername.Focus()
            End If
        End If
    End Sub

End Class
