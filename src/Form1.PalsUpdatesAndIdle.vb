Option Strict Off
Option Explicit On
Imports System.IO
Partial Public Class Form1
	Inherits System.Windows.Forms.Form
#Region "Windows Form Designer generated code "

#End Region
    ''' <summary>
    ''' The selected pal is copied into ElibPal only when a row is selected (index 0 or more), and
    ''' cmdViewProfile_Click reads ElibPal later. With no selection, ElibPal and both buttons keep
    ''' whatever state they had before.
    ''' </summary>
    Private Sub lstManageCPals_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles lstManageCPals.MouseUp
        IdleTime = 0
        If lstManageCPals.SelectedIndex >= 0 Then
            ElibPal = lstManageCPals.SelectedItem
            cmdRemoveBuddy.Enabled = True
            cmdViewProfile.Enabled = True
        End If
    End Sub
    ''' <summary>
    ''' This does the same work as the MouseUp handler so that keyboard selection has the same
    ''' effect; keep the two handlers in step.
    ''' </summary>
    Private Sub lstManageCPals_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles lstManageCPals.KeyUp
        IdleTime = 0
        If lstManageCPals.SelectedIndex >= 0 Then
            ElibPal = lstManageCPals.SelectedItem
            cmdRemoveBuddy.Enabled = True
            cmdViewProfile.Enabled = True
        End If
    End Sub
    ''' <summary>
    ''' Each click opens a new, non-modal Form15, the same as lnkEmail does, so several can be open
    ''' at once.
    ''' </summary>
    Private Sub mnuEmail_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuEmail.Click
        IdleTime = 0
        Dim emailform As New Form15
        emailform.Show()
    End Sub
    ''' <summary>
    ''' EmailMessage is set before Form16 is created. The button is then disabled, and nothing in
    ''' this handler enables it again.
    ''' </summary>
    Private Sub cmdSendEmail_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSendEmail.Click
        IdleTime = 0
        EmailMessage = txtEmail.Text
        If EmailMessage.Length = 0 Then
            MsgBox("You have no encrypted message to send.", MsgBoxStyle.Information, "No Message")
        Else
            cmdSendEmail.Enabled = False
            Dim Email As New Form16
            Email.Show()
        End If
    End Sub
    Private Sub lnkEmail_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lnkEmail.LinkClicked
        IdleTime = 0
        Dim emailform As New Form15
        emailform.Show()
    End Sub
    ''' <summary>
    ''' This checks for updates synchronously and then, if the user agrees, downloads the updater,
    ''' runs it and exits. Any exception along the way ends in the single connection message below.
    ''' </summary>
    Private Sub mnuUpdates_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuUpdates.Click
        IdleTime = 0
        Try
            Dim CurrentVersion As String = Application.ProductVersion
            Dim strRemoteVersion As String = ""
            Dim httpXMLrequest As New MSXML2.XMLHTTP
            httpXMLrequest.open("POST", "https://securemail.example/elvalin.php?", False)
            httpXMLrequest.setRequestHeader("Content-Type", "application/x-www-form-urlencoded")
            httpXMLrequest.send("act=version_request&usr=" & elibuser & "&pw=" & elibHash)
            Dim CurrentVersionRequest As String = httpXMLrequest.responseText
            Dim CurrentVersionReader As New StringReader(CurrentVersionRequest)
            Dim VersionReader As New System.Xml.XmlTextReader(CurrentVersionReader)
            VersionReader.WhitespaceHandling = System.Xml.WhitespaceHandling.All
            VersionReader.XmlResolver = Nothing
            VersionReader.MoveToContent()
            ' The text of the last value element wins. If the reply has no value element,
            ' strRemoteVersion stays empty.
            While VersionReader.Read
                Select Case VersionReader.NodeType
                    Case System.Xml.XmlNodeType.Element
                        If VersionReader.Name = "value" Then
                            VersionReader.Read()
                            strRemoteVersion = VersionReader.Value
                        End If
                End Select
            End While
            If CurrentVersion = strRemoteVersion Or strRemoteVersion = Nothing Then
                MsgBox("There are no available updates", MsgBoxStyle.OkOnly + MsgBoxStyle.Information, "No updates available")
            Else
                Dim MsgBoxResult As MsgBoxResult = MsgBox("There is a new version of Elvalin Available. During the update Elvalin will be closed." & ControlChars.Lf & ControlChars.Cr & "Would you like to update to the new version?", vbYesNo, "Update?")
                If MsgBoxResult = MsgBoxResult.Yes Then
                    Dim Generator As New System.Security.Cryptography.RNGCryptoServiceProvider()
                    Dim tokenBytes(3) As Byte
                    Generator.GetBytes(tokenBytes)
                    ' Four random bytes are read as an unsigned value, reduced modulo 4,999,996
                    ' and offset by 4, which gives a token from 4 to 4,999,999. For example,
                    ' 10,000,000 Mod 4,999,996 = 8, so the token is 12.
                    Dim tokennumber As Integer = 4 + CInt(BitConverter.ToUInt32(tokenBytes, 0) Mod 4999996UI)
                    Dim updateXMLrequest As New MSXML2.XMLHTTP
                    updateXMLrequest.open("POST", "https://www.vendor-site.example/elvalin/elvalin_update.php?", False)
                    updateXMLrequest.setRequestHeader("Content-Type", "application/x-www-form-urlencoded")
                    ' This synchronous call registers the token before the download request that
                    ' carries the same token.
                    updateXMLrequest.send("act=update_token&usr=" & elibuser & "&pw=" & elibHash & "&tkn=" & tokennumber)
                    'Send Update Request To Server And Receive Update Information
                    Dim myWebClient As New System.Net.WebClient()
                    Dim ElvalinUpdate As String = Application.StartupPath & "\elvalin_update.exe"
                    ' The file is written into the program's startup folder, replacing any earlier
                    ' elvalin_update.exe, and is started before the application exits.
                    myWebClient.DownloadFile("https://www.vendor-site.example/elvalin/elvalin_update.php?action=update_request&user=" & elibuser & "&token=" & tokennumber, ElvalinUpdate)
                    System.Diagnostics.Process.Start(ElvalinUpdate)
                    Application.[Exit]()
                End If
            End If
        Catch
            MsgBox("Could Not Establish Internet Connection: Try Again.", MsgBoxStyle.OkOnly, "No Connection")
        End Try
    End Sub
    Private Sub cmdWebsite_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdWebsite.Click
        Try
            IdleTime = 0
            ' strGWebsite is filled by the identity selection handlers. A failed start only shows
            ' the message.
            System.Diagnostics.Process.Start(strGWebsite)
        Catch ex As Exception
            MsgBox("Could Not Connect to the website requested.", MsgBoxStyle.OkOnly, "Could Not Connect")
        End Try
    End Sub
    Private Sub cmdTellFriend_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdTellFriend.Click
        Try
            IdleTime = 0
            ' Any failure to open the page is ignored without a message.
            System.Diagnostics.Process.Start("https://www.vendor-site.example/elvalin/tell_a_friend.php")
        Catch
        End Try
    End Sub
    Private Sub mnuResetKeys_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuResetKeys.Click
        IdleTime = 0
        Dim MsgBoxResult As MsgBoxResult = MsgBox("If you continue Emails encrypted before this time will be impossible to decrypt and all current CryptoGrams will be deleted." & ControlChars.NewLine & "Are you sure you want to Reset your Email/CryptoGram Encryption Keys", vbYesNo, "Reset Encryption Keys?")
        If MsgBoxResult = MsgBoxResult.Yes Then
            ' UnlockDefy is set before Form13 is created, as cmdEdit_Click does with 0.
            UnlockDefy = 2
            Dim Unlock As New Form13
            Unlock.Show()
        End If
    End Sub
    Private Sub cmbCryptoGPal_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbCryptoGPal.SelectedIndexChanged
        IdleTime = 0
        ' ElibPal is shared with lstManageCPals, so whichever selection changed last decides the
        ' pal used.
        ElibPal = cmbCryptoGPal.SelectedItem
    End Sub
    ''' <summary>
    ''' This returns the image read from url. On any failure in the download or decode the exception
    ''' is swallowed and the function returns Nothing.
    ''' </summary>
    Private Function GetAd(ByVal url As String) As Bitmap
        Try
            Dim MyCall As New Net.WebClient
            Dim inStream As System.IO.Stream = MyCall.OpenRead(url)
            Dim download As New Bitmap(inStream)
            inStream.Close()
            GetAd = download
            Exit Function
        Catch
        End Try
    End Function
    Private Sub IdleTimer_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles IdleTimer.Tick
        ' Every user handler sets IdleTime back to 0. Each tick without input adds 1.
        IdleTime = IdleTime + 1
        ' The tray form opens exactly once, on tick 29. On the next tick, 30, Form1 closes unless
        ' a handler has reset the count in between.
        If IdleTime = 29 Then
            Dim Minimize As New FormSystray
            Minimize.Show()
        ElseIf IdleTime > 29 Then
            Me.Close()
        End If
    End Sub
    Private Sub txtDecryptedFile_DragEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles txtDecryptedFile.DragEnter
        ' The GetData result is discarded, so the Copy effect is offered for any dragged data.
        e.Data.GetData(DataFormats.FileDrop)
        e.Effect = DragDropEffects.Copy
    End Sub
    Private Sub txtDecryptedFile_DragDrop(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles txtDecryptedFile.DragDrop
        ' When several files are dropped, only the first is used. A drop that carries no file list
        ' leaves the text unchanged.
        Dim filelist() As String = e.Data.GetData(DataFormats.FileDrop.ToString)
        If filelist IsNot Nothing AndAlso filelist.Length > 0 Then
            txtDecryptedFile.Text = filelist(0)
        End If
    End Sub
    Private Sub txtFiletoDecrypt_DragEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles txtFiletoDecrypt.DragEnter
        ' Same as the decrypted-file box: any dragged data is accepted as Copy.
        e.Data.GetData(DataFormats.FileDrop)
        e.Effect = DragDropEffects.Copy
    End Sub
    Private Sub txtFiletoDecrypt_DragDrop(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles txtFiletoDecrypt.DragDrop
        ' Only the first dropped path is kept; a drop without a file list leaves the box as it
        ' was.
        Dim filelist() As String = e.Data.GetData(DataFormats.FileDrop.ToString)
        If filelist IsNot Nothing AndAlso filelist.Length > 0 Then
            txtFiletoDecrypt.Text = filelist(0)
        End If
    End Sub
End Class
