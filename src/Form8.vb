Option Strict On
Option Explicit On

Imports System.IO
Imports System.Xml
Imports Microsoft.VisualBasic
Imports System.Web
Imports System.Security.Cryptography
Imports MSXML2

Public Class Form8
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Because this is the AcceptButton, pressing Enter also sends an acceptance.
    ''' </summary>
    Private Sub cmdAccept_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAccept.Click
        Cursor.Current = Cursors.WaitCursor
        Try
            Dim palId As String = lblElibId.Text
            Dim invId As String = lblInvnum.Text
            Dim reply As String 'need to pull the custom error messages from the response
            'xmlhttp object for pull request
            Dim xmlhttp As MSXML2.XMLHTTP
            xmlhttp = New MSXML2.XMLHTTP 'client side HTTP Object
            ' False makes the call blocking, so responseText is complete when read.
            xmlhttp.open("POST", "https://service.example/gateway.php?", False)
            xmlhttp.setRequestHeader("Content-Type", "application/x-www-form-urlencoded")
            xmlhttp.send("act=acpt&usr=" & elibuser & "&pw=" & elibHash & "&palid=" & palId & "&invid=" & invId)
            reply = xmlhttp.responseText
            Dim stringReader As New StringReader(reply)
            Dim outputValue As String = ""
            Dim xmlReader As XmlTextReader
            xmlReader = New XmlTextReader(stringReader)
            xmlReader.WhitespaceHandling = WhitespaceHandling.None
            xmlReader.MoveToContent()
            ' Only the last text node survives; a reply with no text leaves an empty message.
            Do While (xmlReader.Read())
                Select Case xmlReader.NodeType
                    Case XmlNodeType.Text
                        outputValue = xmlReader.Value
                End Select
            Loop
            xmlReader.Close()
            ' Any failure before this line skips the count, and the Catch still lets the form
            ' close.
            InvitesProcessed += 1 'increment invites processed
            'disposition answer
            Dim result As MsgBoxResult = MsgBox(outputValue, MsgBoxStyle.Information, "Message")
            ' Counters reset only once every pending invite has been answered.
            If result = MsgBoxResult.Ok AndAlso InvitesProcessed = NumPals Then
                lostFoc = 1 'this gets the app to redraw and activate the main form (fixes focus issue on close of this form)
                InvitesProcessed = 0
                NumPals = 0
            End If
        Catch
            MsgBox("Could Not Establish Connection: Try Again.", , "No Connection")
        End Try
        Cursor.Current = Cursors.Arrow
        Me.Close()
    End Sub

    ''' <summary>
    ''' Because this is the CancelButton, pressing Escape also sends a rejection.
    ''' </summary>
    Private Sub cmdReject_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdReject.Click
        Cursor.Current = Cursors.WaitCursor
        Try
            Dim palId As String = lblElibId.Text
            Dim invId As String = lblInvnum.Text
            Dim reply As String 'need to pull the custom error messages from the response
            'xmlhttp object for pull request
            Dim xmlhttp As MSXML2.XMLHTTP
            xmlhttp = New MSXML2.XMLHTTP 'client side HTTP Object
            xmlhttp.open("POST", "https://service.example/gateway.php?", False)
            xmlhttp.setRequestHeader("Content-Type", "application/x-www-form-urlencoded")
            xmlhttp.send("act=rej&usr=" & elibuser & "&pw=" & elibHash & "&palid=" & palId & "&invid=" & invId)
            reply = xmlhttp.responseText
            Dim stringReader As New StringReader(reply)
            Dim outputValue As String = ""
            Dim xmlReader As XmlTextReader
            xmlReader = New XmlTextReader(stringReader)
            xmlReader.WhitespaceHandling = WhitespaceHandling.None
            xmlReader.MoveToContent()
            Do While (xmlReader.Read())
                Select Case xmlReader.NodeType
                    Case XmlNodeType.Text
                        outputValue = xmlReader.Value
                End Select
            Loop
            xmlReader.Close()
            InvitesProcessed += 1 'increment invites processed
            'disposition answer
            Dim result As MsgBoxResult = MsgBox(outputValue, MsgBoxStyle.Information, "Message")
            If result = MsgBoxResult.Ok AndAlso InvitesProcessed = NumPals Then
                lostFoc = 1 'this gets the app to redraw and activate the main form (fixes focus issue on close of this form)
                InvitesProcessed = 0
                NumPals = 0
            End If
        Catch
            MsgBox("Could Not Establish Connection: Try Again.", , "No Connection")
        End Try
        Cursor.Current = Cursors.Arrow
        Me.Close()
    End Sub

    Private Sub Form8_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Location = WindowPosition 'set position to passed form position
        Me.TopMost = True
        ' lblUser must be set before Load, because the link text is built only here.
        lnkInvProfile.Text = lblUser.Text & "'s Profile"
    End Sub

    Private Sub lnkInvProfile_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lnkInvProfile.LinkClicked
        Dim token As Integer
        'generate user TOKEN
        Dim rng As New RNGCryptoServiceProvider
        Dim buf(3) As Byte
        rng.GetBytes(buf)
        ' Four random bytes read as a UInt32, reduced mod 49999996 and shifted by 4, give a token
        ' from 4 to 49999999, which always fits an Integer; e.g. 50000000 becomes 4 + 4 = 8.
        token = CInt(4 + (BitConverter.ToUInt32(buf, 0) Mod 49999996UI)) 'generate random token for user profile access
        'xmlhttp object for push request
        Dim xmlhttp As MSXML2.XMLHTTP
        xmlhttp = New MSXML2.XMLHTTP 'client side HTTP Object
        xmlhttp.open("POST", "https://members.example/app/token_generator.php?", False)
        xmlhttp.setRequestHeader("Content-Type", "application/x-www-form-urlencoded")
        ' The synchronous send registers the token with the server before the browser is opened
        ' with the same token in its URL.
        xmlhttp.send("typ=profile_token&username=" & elibuser & "&password=" & elibHash & "&token=" & token)
        ' The profile id comes from the hidden lblElibId, which must be filled before this form is
        ' shown.
        Dim url As String = "https://members.example/app/profile.php?pid=" & lblElibId.Text & "&uid=" & elibuser & "&tkn=" & token
        System.Diagnostics.Process.Start(url)
    End Sub
End Class
