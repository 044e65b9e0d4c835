''' <summary>
''' The form looks up a recipient address from a remote API when it loads and then emails
''' Module1.EmailMessage to that address through SMTP. The SMTP settings come from a second request
''' to the same API. Both requests are synchronous form-encoded POSTs whose XML replies are scanned
''' by the same forward-only XmlTextReader loop, so the UI waits until the server answers. The
''' Browse dialog's FileOk handler stores the chosen path in txtAttach, and cmdSend_Click reads it
''' later as an optional attachment. Each request is wrapped in Try, so any failure shows a message
''' box and is not raised further.
''' </summary>
Public Class Form16
    Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

    End Sub


#End Region

    Private Sub Form16_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.TopMost = True
        ' The form stays above other windows and opens at the position held in
        ' Module1.WindowPosition.
        Me.Location = Module1.WindowPosition
        Try
            Dim body As String
            Dim xmlhttp As New MSXML2.XMLHTTP
            ' Passing False makes open synchronous, so send returns only once responseText is
            ' filled.
            xmlhttp.open("POST", "https://vault.example/api.php?", False)
            xmlhttp.setRequestHeader("Content-Type", "application/x-www-form-urlencoded")
            xmlhttp.send("act=email_request&usr=" & Module1.elibuser & "&pw=" & Module1.elibHash & "&pal=" & Module1.ElibPal)
            body = xmlhttp.responseText
            Dim stringReader As New System.IO.StringReader(body)
            Dim xmlReader As New System.Xml.XmlTextReader(stringReader)
            xmlReader.XmlResolver = Nothing
            Dim text As String = ""

            xmlReader.WhitespaceHandling = System.Xml.WhitespaceHandling.All

            xmlReader.MoveToContent()

            ' For each element named value, the reader steps onto its child node and keeps that
            ' node's Value. If several value elements arrive, the last one wins. If none arrive,
            ' text stays "" and txtTo ends up blank.
            While xmlReader.Read()
                Select Case xmlReader.NodeType
                    Case System.Xml.XmlNodeType.Element
                        If xmlReader.Name = "value" Then
                            xmlReader.Read()
                            text = xmlReader.Value
                        End If
                End Select
            End While
            txtTo.Text = text
        Catch ex As Exception
            ' A malformed reply lands here as well as a network error, and txtTo keeps whatever it
            ' held before.
            MsgBox("Could Not Retrieve Pal Email", , "No Connection")
        End Try

    End Sub

    Private Sub cmdBrowseDecrypt_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdBrowseDecrypt.Click
        Browse.ShowDialog()
    End Sub

    Private Sub Browse_FileOk(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Browse.FileOk
        ' FileOk fires only when the user confirms a file, so cancelling the dialog leaves any
        ' earlier path in place.
        txtAttach.Text = Browse.FileName
    End Sub

    Private Sub cmdSend_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSend.Click
        Cursor.Current = Cursors.WaitCursor
        prgbar.Visible = True

        Try

            ' With a blank recipient nothing is sent and no message is shown. The progress bar is
            ' only shown and then hidden again.
            If txtTo.Text.Length > 0 Then

                ' A successful send takes five PerformStep calls in total.
                prgbar.PerformStep()
                Dim body As String
                Dim xmlhttp As New MSXML2.XMLHTTP
                xmlhttp.open("POST", "https://vault.example/api.php?", False)
                xmlhttp.setRequestHeader("Content-Type", "application/x-www-form-urlencoded")
                xmlhttp.send("act=smtp&typ=req&usr=" & Module1.elibuser & "&pw=" & Module1.elibHash & "&skey=" & Module1.SKEY)
                body = xmlhttp.responseText
                Dim stringReader As New System.IO.StringReader(body)
                Dim xmlReader As New System.Xml.XmlTextReader(stringReader)
                xmlReader.XmlResolver = Nothing
                Dim mailuser, mailauth, mailsecret, mailport, maildefault, mailssl, mailurl As String
                xmlReader.WhitespaceHandling = System.Xml.WhitespaceHandling.All

                xmlReader.MoveToContent()

                ' Each recognised tag fills one setting and any other tag is ignored. A tag that
                ' never appears leaves its variable as Nothing.
                While xmlReader.Read()
                    Select Case xmlReader.NodeType

                        Case System.Xml.XmlNodeType.Element

                            If xmlReader.Name = "sun" Then
                                xmlReader.Read()
                                mailuser = xmlReader.Value
                            ElseIf xmlReader.Name = "seml" Then
                                xmlReader.Read()
                                maildefault = xmlReader.Value
                            ElseIf xmlReader.Name = "ssl" Then
                                xmlReader.Read()
                                mailssl = xmlReader.Value
                            ElseIf xmlReader.Name = "sntlm" Then
                                xmlReader.Read()
                                mailauth = xmlReader.Value
                            ElseIf xmlReader.Name = "spw" Then
                                xmlReader.Read()
                                mailsecret = xmlReader.Value
                            ElseIf xmlReader.Name = "surl" Then
                                xmlReader.Read()
                                mailurl = xmlReader.Value
                            ElseIf xmlReader.Name = "sprt" Then
                                xmlReader.Read()
                                mailport = xmlReader.Value
                            End If
                    End Select
                End While

                ' Only the exact text "1" becomes "True". Anything else, including a missing ssl
                ' tag, becomes "False", and that text is what goes into the SSL field below.
                If mailssl = "1" Then
                    mailssl = "True"
                Else
                    mailssl = "False"
                End If

                Dim message As New System.Web.Mail.MailMessage
                Dim sendAttachment As System.Web.Mail.MailAttachment

                With message
                    .Body = Module1.EmailMessage
                    .To = txtTo.Text
                    .Subject = txtSubject.Text
                    .From = maildefault
                End With

                ' SmtpServer is a shared property, so this server is used by every later
                ' SmtpMail.Send in the process.
                System.Web.Mail.SmtpMail.SmtpServer = mailurl
                prgbar.PerformStep()
                ' A blank or stale path does not stop the send. The message simply goes out
                ' without an attachment.
                If System.IO.File.Exists(txtAttach.Text) Then
                    sendAttachment = New System.Web.Mail.MailAttachment(txtAttach.Text)
                    message.Attachments.Add(sendAttachment)
                End If
                prgbar.PerformStep()
                ' The authentication, user, password, port and SSL fields are added only when a
                ' user name came back. Otherwise the library's defaults apply to all five.
                If Len(mailuser) > 0 Then
                    message.Fields.Add("http://schemas.microsoft.com/cdo/configuration/smtpauthenticate", mailauth)
                    message.Fields.Add("http://schemas.microsoft.com/cdo/configuration/sendusername", mailuser)
                    message.Fields.Add("http://schemas.microsoft.com/cdo/configuration/sendpassword", mailsecret)
                    message.Fields.Add("http://schemas.microsoft.com/cdo/configuration/smtpserverport", mailport)
                    message.Fields.Add("http://schemas.microsoft.com/cdo/configuration/smtpusessl", mailssl)
                End If

                prgbar.PerformStep()
                ' If Send throws, control jumps to Catch, which skips both the success box and
                ' Close.
                System.Web.Mail.SmtpMail.Send(message)
                prgbar.PerformStep()
                MsgBox("Your Encrypted Email was sent successfully!", , "Email Sent")
                Cursor.Current = Cursors.Arrow
                ' The form closes only after a successful send, so after a failure it stays open
                ' for another try.
                Me.Close()
            End If
        Catch ex As Exception
            ' This one message covers every exception in the block, including failures in the
            ' settings request or XML parsing that happen before the SMTP send.
            MsgBox("We were unable to Send this Email." & vbCrLf & "This is either because you have misconfigured your Email Settings or because your Email Provider does not permit this action.", MsgBoxStyle.Information, "Could Not Send")
            Cursor.Current = Cursors.Arrow
        End Try
        ' This line runs on every path: success, failure and blank recipient.
        prgbar.Visible = False

    End Sub
End Class
