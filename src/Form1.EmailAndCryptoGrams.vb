Imports System.IO
Imports System.Xml
Imports System.ComponentModel

Partial Public Class Form1
    Inherits System.Windows.Forms.Form
    'Designer Related Menu items and other buttons/icons

#Region " Vault Generated Code "
#End Region
#Region "CryptoBox Generated Code"
#End Region
#Region "CryptoPal Related Objects"
#End Region


    ''' <summary>
    ''' Nothing is removed in this handler: after the two checks it stores the selected index, as
    ''' text, in GBLintIndex, sets UnlockDefy to 4 and shows Form13.
    ''' </summary>
    Private Sub cmdDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdDelete.Click
        ' Handlers in this form reset the shared IdleTime counter whenever they run.
        IdleTime = 0

        'remove currently selected identity/entry
        'NOTE:: DO NOT DO ANYTHING BEFORE CHECKING IF ANYTHING IS SELECTED

        'if nothing in the list of identifies
        If (cmbusernames.Items.Count = 0) Then
            MsgBox("You have no Identities to Remove", , "No Identities")
            Exit Sub
        ElseIf cmbusernames.SelectedItem = Nothing Then
            MsgBox("You must Select an Identity to Remove", , "Select Identity")
            Exit Sub
        End If

        UnlockDefy = 4
        GBLintIndex = cmbusernames.SelectedIndex.ToString()
        Dim Unlock As New Form13
        Unlock.Show()

    End Sub
    Private Sub cmdCopy_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCopy.Click
        'copies text from textbox to clipboard
        IdleTime = 0
        Try
            ' The True argument keeps the text on the clipboard after the program exits; a failure
            ' to reach the clipboard is ignored.
            Clipboard.SetDataObject(txtEmail.Text, True)
        Catch exc As Exception
            Exit Sub
        End Try
    End Sub
    Private Sub cmdPaste_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        'pastes clipboard into textbox
        IdleTime = 0
        Dim ClipBoardData As IDataObject 'defines clipboard data

        ClipBoardData = Clipboard.GetDataObject()

        ' When the clipboard holds no text, GetData returns Nothing and the box ends up empty.
        txtEmail.Text = CStr(ClipBoardData.GetData(DataFormats.Text))

    End Sub
    'The following decrypts some code for email
    Private Sub cmdDecryptEmail_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdDecryptEmail.Click
        IdleTime = 0
        ' START_RSA is the start index for the key split below: KeyBlocks.Remove(START_RSA, 172)
        ' keeps characters 0 to 170 plus any past index 342 as DefySymKey, and Remove(0, 172)
        ' keeps everything from index 172 as DefySymIV. For a 344-character KeyBlocks each result
        ' is 172 characters. A fixed split is needed because cmdEncryptEmail_Click joins the two
        ' blocks with no separator.
        Const START_RSA As Int32 = 171
        ' The message's own keys are swapped into the shared PKEY and IVKEY before TripleDes is
        ' created; the saved values are put back on both the success and the failure path, so the
        ' keys Form1_Load built are in place again afterwards.
        Dim tmpPkey() As Byte = PKEY, tmpIVKey() As Byte = IVKEY
        Try
            Dim newPubPrivate As New PublicPrivate
            'Do a find(I hope) "---|dfy|<start>--->
            Dim defySTARTBlock As String = txtEmailDecrypt.Text
            ' Anything before the start marker, such as mail headers, is cut off, so the marker
            ' then sits at index 0.
            Dim STARTBlockLoc As Int32 = defySTARTBlock.IndexOf("<----Start Elvalin Message---->")
            If STARTBlockLoc >= 0 Then defySTARTBlock = defySTARTBlock.Remove(0, STARTBlockLoc)
            STARTBlockLoc = defySTARTBlock.IndexOf("<----Start Elvalin Message---->")
            ' 32 characters go: the 31-character start marker and one more, which in text from
            ' cmdEncryptEmail_Click is the carriage return of vbNewLine; the leftover line feed is
            ' whitespace that Convert.FromBase64String skips. Without a marker nothing is removed.
            If STARTBlockLoc >= 0 Then defySTARTBlock = defySTARTBlock.Remove(STARTBlockLoc, 32)
            'in between cut out the <+-----+> blocks
            Dim LengthToEnd As Int32 = defySTARTBlock.IndexOf("<----Elvalin") - 2
            ' LengthToEnd stepped back 2 from the key marker because vbNewLine precedes it, so
            ' Message ends before that line break; with no key marker LengthToEnd is -3 and this
            ' Remove throws into the Catch.
            Dim Message As String = defySTARTBlock.Remove(LengthToEnd, defySTARTBlock.Length - LengthToEnd)
            Dim defyEndBlock As String = defySTARTBlock
            ' 8 is the length of Key---->, so the removal leaves the text starting at the first
            ' encrypted key block.
            Dim ENDBlockLoc As Int32 = defyEndBlock.IndexOf("Key---->") + 8
            defyEndBlock = defyEndBlock.Remove(0, ENDBlockLoc)
            Dim KeyBlocks As String = defyEndBlock
            ' Stepping back 2 lands on the vbNewLine before the end marker; without an end marker
            ' the result is -3 and KeyBlocks keeps all the trailing text.
            Dim ENDMessageLoc As Int32 = KeyBlocks.IndexOf("<----End Elvalin Message---->") - 2

            If ENDMessageLoc > -1 Then
                ' Removing 30 characters takes the line break and 28 of the 29 marker characters;
                ' the next Remove drops the rest from the same index, including any text pasted
                ' after the marker.
                KeyBlocks = KeyBlocks.Remove(ENDMessageLoc, 30)
                'remove garbage
                If KeyBlocks.Length - ENDMessageLoc >= 0 Then
                    KeyBlocks = KeyBlocks.Remove(ENDMessageLoc, KeyBlocks.Length - ENDMessageLoc)
                End If
            End If

            'recieved symetric key       
            Dim DefySymKey As String = KeyBlocks.Remove(START_RSA, 172)
            Dim DefySymIV As String = KeyBlocks.Remove(0, 172)


            ' privateKey turns both blocks back into byte arrays; an exception from here through
            ' the Base64 decode below goes to the Catch, which restores the saved keys.
            PKEY = newPubPrivate.Decrypt(DefySymKey, privateKey)
            IVKEY = newPubPrivate.Decrypt(DefySymIV, privateKey)
            '3DES defy message 
            Dim TripleDes As New TripleDes()

            ' The plaintext replaces the pasted text in the same box.
            txtEmailDecrypt.Text = TripleDes.Decrypt(Convert.FromBase64String(Message))
            PKEY = tmpPkey : IVKEY = tmpIVKey

        Catch
            PKEY = tmpPkey : IVKEY = tmpIVKey
            MsgBox("Please Copy the Entire Contents of the Encrypted Email for successful Decryption." & vbNewLine & _
                   "If you have copied the entire Email it is possible that this message is corrupt or you are not the intended receipient.", MsgBoxStyle.Information, "Error - Try Again")

        End Try

    End Sub

    ''' <summary>
    ''' The text is encrypted under a fresh random key and IV, each of which is then encrypted with
    ''' the recipient's public key fetched from the web service; the pieces are laid out between
    ''' markers in the order cmdDecryptEmail_Click parses.
    ''' </summary>
    Private Sub cmdEncryptEmail_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdEncryptEmail.Click
        IdleTime = 0
        Dim indexinteger As Int32 'declared integer to hold it's index id
        Dim DefyMessage As String 'decleared string to hold defy email comment its base64
        Dim i As Integer
        Dim tmpPkey() As Byte = PKEY, tmpIVKey() As Byte = IVKEY
        Try
            'testing modules must be in a try
            indexinteger = cmbCryptoPals.SelectedIndex 'holds the index of the selected listbox item
            'here we check that a selected item exists
            If indexinteger < 0 Then
                MsgBox("You must select the CryptoPal that you want to send the message to:", , "Select CryptoPal")

                Exit Sub
            End If
            'GENERIC REQUEST: User must select an account from a listbox
            Dim SelectedObject As String = cmbCryptoPals.SelectedItem 'we use a string to hold the item as it is a list item

            ' ElibPal is shared; cmdSendCryptoG_Click later sends to whatever value it holds.
            ElibPal = SelectedObject

            'symKeys are generated and load the global symetric variables
            Dim newPubPrivate As New PublicPrivate
            ' 24 and 8 bytes match the key and IV sizes Form1_Load builds for the vault, and
            ' RNGCryptoServiceProvider fills both with cryptographically strong random bytes.
            Dim NewKey() As Byte = New Byte(23) {}
            Dim NewIV() As Byte = New Byte(7) {}
            Using keyRng As New System.Security.Cryptography.RNGCryptoServiceProvider()
                keyRng.GetBytes(NewKey)
                keyRng.GetBytes(NewIV)
            End Using
            PKEY = NewKey
            IVKEY = NewIV
            Dim TripleDes As New TripleDes()

            ' Base64 turns the ciphertext into plain text that can sit in a mail body.
            DefyMessage = Convert.ToBase64String(TripleDes.Encrypt(txtEmail.Text))
            Dim objHTTP As New MSXML2.XMLHTTP

            ' With False as the third argument, send blocks the UI thread until the service
            ' answers; an exception from the request lands in the Catch, which restores the saved
            ' keys.
            objHTTP.open("POST", "https://elvalin.example/elvalin.php?", False)
            objHTTP.setRequestHeader("Content-Type", "application/x-www-form-urlencoded")
            objHTTP.send("act=req_ppk" & "&usr=" & elibuser & "&pw=" & elibHash & "&skey=" & SKEY & "&pun=" & SelectedObject)
            Dim webReply As String = objHTTP.responseText()
            Dim message_string As New System.IO.StringReader(webReply)
            Dim RXML As XmlTextReader
            RXML = New XmlTextReader(message_string)
            RXML.WhitespaceHandling = WhitespaceHandling.All
            RXML.MoveToContent()  ' we have ensured as well that we are on the root element
            'The Read() method returns false once there are no more nodes to read
            While RXML.Read()
                ' Only pk elements are used; if the reply holds several the last one wins, and
                ' with none publicKey keeps its previous value.
                If RXML.NodeType = XmlNodeType.Element Then
                    Select Case RXML.Name
                        Case "pk"
                            RXML.Read()
                            publicKey = RXML.Value
                        Case Else
                    End Select
                End If
            End While
            'decodes elib pk from the webservice with the unlocked function
            Dim PubXml As String = ""
            ' The key arrives as hex, two digits per character: each pair from Mid is prefixed
            ' with &H so Chr converts it, e.g. 3C becomes <.
            For i = 1 To Len(publicKey) Step 2
                PubXml = PubXml & Chr("&H" & Mid(publicKey, i, 2))
            Next
            ' publicKey is shared and keeps the decoded text after this handler ends.
            publicKey = PubXml
            ' Key and IV are encrypted separately and joined with no separator, which is why the
            ' decrypting side splits them at fixed positions.
            Dim EncKey As String = newPubPrivate.Encrypt(PKEY, publicKey)
            Dim EncIV As String = newPubPrivate.Encrypt(IVKEY, publicKey)
            txtEmail.Text = vbNullString
            ' Layout is start marker and line break, Base64 body, line break, key marker, both key
            ' blocks, line break, end marker; cmdDecryptEmail_Click relies on these line breaks
            ' when it steps back 2 characters.
            txtEmail.Text = "<----Start Elvalin Message---->" & vbNewLine
            txtEmail.AppendText(DefyMessage)
            txtEmail.AppendText(vbNewLine & "<----Elvalin Key---->")
            txtEmail.AppendText(EncKey & EncIV)
            txtEmail.AppendText(vbNewLine & "<----End Elvalin Message---->")
            PKEY = tmpPkey : IVKEY = tmpIVKey
            ' SMTP is filled from the service reply in Form1_Load; a value of 1 enables sending.
            If SMTP = 1 Then cmdSendEmail.Enabled = True
        Catch
            PKEY = tmpPkey : IVKEY = tmpIVKey
            MsgBox("Could Not Establish Connection: Try Again.", , "No Connection")
        End Try
    End Sub
    Private Sub cmdCopyDEmail_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)


        'copies text from textbox to clipboard
        IdleTime = 0
        Clipboard.SetDataObject(txtEmailDecrypt.Text, True)

    End Sub
    Private Sub cmdPasteDEmail_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdPasteDEmail.Click
        IdleTime = 0
        Dim ClipBoardData As IDataObject 'defines clipboard data

        ClipBoardData = Clipboard.GetDataObject()

        txtEmailDecrypt.Text = CStr(ClipBoardData.GetData(DataFormats.Text))

    End Sub

    ''' <summary>
    ''' Form1_Load sets Location from WindowPosition, so the form reopens where it was last moved.
    ''' </summary>
    Private Sub Form1_LocationChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.LocationChanged

        IdleTime = 0

        WindowPosition = Location()

    End Sub

    Private Sub txtUser_GiveFeedback(ByVal sender As System.Object, ByVal e As System.Windows.Forms.GiveFeedbackEventArgs) Handles txtUser.GiveFeedback

        IdleTime = 0

        ' Turning off default cursors lets the hand cursor set here show during the drag that
        ' txtUser_MouseDown starts.
        e.UseDefaultCursors = False
        Cursor.Current = Cursors.Hand
    End Sub

    Private Sub txtUser_MouseDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles txtUser.MouseDown
        IdleTime = 0

        ' Any mouse press starts a copy drag of the whole text; DoDragDrop does not return until
        ' the drop ends.
        txtUser.DoDragDrop(txtUser.Text, DragDropEffects.Copy)
    End Sub

#Region "CryptoBox Method Handlers"
    Private Sub cmdAddBuddy_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAddBuddy.Click
        IdleTime = 0


        Dim abuddy As New Form6
        abuddy.Show()
        ' Clearing the variable drops only this reference; the shown form stays open.
        abuddy = Nothing
    End Sub

    Private Sub ToolBar_ButtonClick(ByVal sender As Object, ByVal e As _
System.Windows.Forms.ToolBarButtonClickEventArgs) Handles ToolBar.ButtonClick

        IdleTime = 0
        Try

            ' IndexOf counts the buttons the toolbar holds now; after Form1_Load removes buttons
            ' the remaining ones move down, so each Case number refers to a position, not a fixed
            ' button.
            Dim intButtonIndex As Integer = ToolBar.Buttons.IndexOf(e.Button)

            Select Case intButtonIndex

                Case 0
                    ' toolBtn records the choice so Form1_Load's Select Case toolBtn rebuilds the
                    ' same tabs on the next load.
                    TabControl1.TabPages.Clear()
                    TabControl1.Controls.Add(tabVault)
                    toolBtn = 0
                Case 1
                    TabControl1.TabPages.Clear()
                    TabControl1.Controls.Add(tabFileEncryption)
                    TabControl1.Controls.Add(tabFileDecryption)
                    toolBtn = 1
                Case 2
                    TabControl1.TabPages.Clear()
                    TabControl1.Controls.Add(tabEmailEncrypt)
                    TabControl1.Controls.Add(tabEmailDecrypt)
                    tabEmailEncrypt.Text = "Email Encryption"
                    toolBtn = 2
                    ' Only a count of exactly 25 shows the warning, and it comes after the tabs
                    ' have already been switched.
                    If lstviewcrypto.Items.Count = 25 Then
                        MsgBox("Your CryptoGram Inbox is Full!" & vbCr & "You must delete old Cryptograms in order to receive more.", MsgBoxStyle.Exclamation, "CryptoBox Limit 25")
                        Exit Sub
                    End If
                Case 3
                    ' MenuItem17's Click handler runs before the tabs change; the Catch's
                    ' connection message covers exceptions raised from it.
                    MenuItem17.PerformClick()
                    TabControl1.TabPages.Clear()
                    TabControl1.Controls.Add(tabRSS)
                    TabControl1.Controls.Add(tabSendCrypto)
                    toolBtn = 3
                Case 4
                    MenuItem17.PerformClick()
                    TabControl1.TabPages.Clear()
                    TabControl1.Controls.Add(tabPals)
                    toolBtn = 4
                Case 5
                    MenuItem17.PerformClick()
                Case Else
            End Select
        Catch exc As Exception
            MsgBox("Could not Establish Internet Connection: Try Again.", MsgBoxStyle.Information, "No Connection")


        End Try
    End Sub


    Private Sub MenuItem11_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem11.Click
        IdleTime = 0

        Dim changeKey As New Form5
        changeKey.Show()
        changeKey = Nothing
    End Sub

    Private Sub MenuItem12_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        IdleTime = 0

        If (IO.File.Exists(strDirectory & "\data\private\user.dfy")) Then IO.File.Delete(strDirectory & "\data\private\user.dfy")
    End Sub
    ''' <summary>
    ''' Like cmdDelete_Click this only prepares the request: ElibPal takes the chosen name and
    ''' UnlockDefy is set to 3 before Form13 is shown.
    ''' </summary>
    Private Sub cmdRemoveBuddy_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdRemoveBuddy.Click 'removes buddy
        IdleTime = 0
        If lstManageCPals.SelectedItem = Nothing Then    'if nothing selected then give warning
            MsgBox("You must Select a CryptoPal to Remove.", MsgBoxStyle.OkOnly, "Select CryptoPal")
        Else
            ElibPal = CType(lstManageCPals.SelectedItem, String)


            UnlockDefy = 3
            Dim rmvPal As New Form13
            rmvPal.Show()
            rmvPal = Nothing
        End If
    End Sub
    Private Sub lstviewcrypto_ItemActivate(ByVal sender As Object, ByVal e As System.EventArgs) Handles lstviewcrypto.ItemActivate
        IdleTime = 0


        Try

            ' Rows and CryptogramIDs are filled together in Form1_Load, so a row's index is also
            ' its ID's index.
            Dim index As Integer = lstviewcrypto.Items.IndexOf(lstviewcrypto.FocusedItem)
            Dim itemFocused As String = CryptogramIDs(index)

            Dim objHTTP As New MSXML2.XMLHTTP

            objHTTP.open("POST", "https://elvalin.example/elvalin.php?", False)
            objHTTP.setRequestHeader("Content-Type", "application/x-www-form-urlencoded")
            objHTTP.send("act=req_cm" & "&usr=" & elibuser & "&pw=" & elibHash & "&cgramid=" & itemFocused)
            Dim webReply As String = objHTTP.responseText()
            Dim message_string As New System.IO.StringReader(webReply)
            Dim RXML As XmlTextReader

            RXML = New XmlTextReader(message_string)

            RXML.WhitespaceHandling = WhitespaceHandling.All

            RXML.MoveToContent()  ' we have ensured as well that we are on the root element

            'The Read() method returns false once there are no more nodes to read
            While RXML.Read
                If RXML.NodeType = XmlNodeType.Element Then
                    Select Case RXML.Name
                        Case "msg"
                            RXML.Read()
                            ' Only the msg element is kept; CryptoText, CryptoSender and
                            ' CryptoDate are all set before Form9 is created.
                            CryptoText = RXML.Value

                        Case Else
                    End Select
                End If
            End While

            CryptoSender = lstviewcrypto.FocusedItem.Text
            ' SubItems(1) is the Date(GMT) column that Form1_Load adds.
            CryptoDate = lstviewcrypto.FocusedItem.SubItems(1).Text

            Dim showCrypto As New Form9
            showCrypto.Show()
        Catch exc As Exception
            MsgBox("Could Not Establish Connection: Try Again.", MsgBoxStyle.OkOnly, "No Connection")
        End Try

    End Sub
    ''' <summary>
    ''' One delete request goes out per checked row, using the same row-to-ID mapping; replies are
    ''' not read, and if one request throws, the earlier ones have already been sent.
    ''' </summary>
    Private Sub cmdCryptoDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCryptoDelete.Click
        IdleTime = 0
        Try

            Dim checkedItems As ListView.CheckedIndexCollection
            checkedItems = lstviewcrypto.CheckedIndices

            Dim checkedEnum As IEnumerator
            checkedEnum = checkedItems.GetEnumerator()

            Dim eachindex As Integer
            While (checkedEnum.MoveNext() = True)
                eachindex = CType(checkedEnum.Current, Integer)
                CryptoID = CryptogramIDs(eachindex)

                Dim objHTTP As New MSXML2.XMLHTTP

                objHTTP.open("POST", "https://elvalin.example/elvalin.php?", False)
                objHTTP.setRequestHeader("Content-Type", "application/x-www-form-urlencoded")
                objHTTP.send("act=delgram" & "&usr=" & elibuser & "&pw=" & elibHash & "&cgramid=" & CryptoID)
            End While

            ' MenuItem17's Click handler runs once after all the deletions.
            MenuItem17.PerformClick()

        Catch exc As Exception
            MsgBox("Could not Establish Internet Connection: Try Again.", MsgBoxStyle.Information, "No Connection")

        End Try
    End Sub

    Private Sub cmdSendCryptoG_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSendCryptoG.Click
        Cursor.Current = Cursors.WaitCursor
        IdleTime = 0
        Try

            If txtCryptoG.Text = "" Then
                MsgBox("You have no message to send", , "No Message")
                cmdSendCryptoG.Enabled = False
                ' Exit Try jumps past the Catch to the cursor reset at the end.
                Exit Try
            End If

            Dim tosend As String = txtCryptoG.Text
            Dim newCipher As String = ""
            ' The text is sent as hex of its UTF-8 bytes, two digits per byte; Right("0" & Hex$,
            ' 2) pads short values, e.g. byte 10 gives 0A and Hi gives 4869.
            Dim bytes As Byte() = System.Text.Encoding.UTF8.GetBytes(tosend)

            Dim i As Integer
            For i = LBound(bytes) To UBound(bytes)
                newCipher = newCipher & Microsoft.VisualBasic.Right("0" & Hex$(bytes(i)), 2)
            Next


            Dim objHTTP As New MSXML2.XMLHTTP

            objHTTP.open("POST", "https://elvalin.example/elvalin.php?", False)
            objHTTP.setRequestHeader("Content-Type", "application/x-www-form-urlencoded")
            ' The recipient is ElibPal, the value last stored by cmdEncryptEmail_Click or
            ' cmdRemoveBuddy_Click, not the entry chosen in cmbCryptoGPal.
            objHTTP.send("act=sndgram" & "&usr=" & elibuser & "&pw=" & elibHash & "&pun=" & ElibPal & "&cgram=" & newCipher)

            Dim webReply As String = objHTTP.responseText()

            Dim message_string As New System.IO.StringReader(webReply)
            Dim reply As String = ""

            Dim RXML As XmlTextReader

            RXML = New XmlTextReader(message_string)
            RXML.WhitespaceHandling = WhitespaceHandling.None
            RXML.MoveToContent()  ' we have ensured as well that we are on the root element

            'The Read() method returns false once there are no more nodes to read
            While RXML.Read
                ' The reply's last text node becomes the message; with WhitespaceHandling.None,
                ' whitespace between tags is not counted.
                If RXML.NodeType = XmlNodeType.Text Then
                    reply = RXML.Value
                End If
            End While

            RXML.Close()
            txtCryptoG.Text = ""
            ' TopMost is cleared while the reply box shows, then set back from OnTop, where 0
            ' means not topmost.
            Me.TopMost = False
            MsgBox(reply, , reply)

            If OnTop = 0 Then
                Me.TopMost = False
            Else
                Me.TopMost = True
            End If
            cmdSendCryptoG.Enabled = False

            ' MaxLength limits only typing, so the 1000 set by cmdCryptoGEnc_Click drops back to
            ' 500 for the next message.
            txtCryptoG.MaxLength = 500


        Catch exc As Exception
            MsgBox("Could not Establish Internet Connection: Try Again.", MsgBoxStyle.Information, "No Connection")
        End Try

        Cursor.Current = Cursors.Arrow
    End Sub

    ''' <summary>
    ''' Uses the same key scheme as cmdEncryptEmail_Click, but the layout differs: no line breaks,
    ''' and the two key blocks come after the end marker. This handler is where this file enables
    ''' cmdSendCryptoG.
    ''' </summary>
    Private Sub cmdCryptoGEnc_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCryptoGEnc.Click
        IdleTime = 0

        Dim indexinteger As Int32 'declared integer to hold it's index id
        Dim DefyMessage As String 'decleared string to hold defy email comment its base64
        Dim i As Integer
        Dim tmpPkey() As Byte = PKEY, tmpIVKey() As Byte = IVKEY
        Try

            'testing modules must be in a try
            indexinteger = cmbCryptoGPal.SelectedIndex 'holds the index of the selected listbox item
            'here we check that a selected item exists
            If indexinteger < 0 Then
                MsgBox("You must select the CryptoPal that you want to send the message to:", , "Select CryptoPal")
                cmdSendCryptoG.Enabled = False
                Exit Sub
            End If
            'GENERIC REQUEST: User must select an account from a listbox
            Dim selectedObject As String = cmbCryptoGPal.SelectedItem 'we use a string to hold the item as it is a list item
            txtCryptoG.MaxLength = 1000
            'symKeys are generated and load the global symetric variables
            Dim newPubPrivate As New PublicPrivate
            Dim NewKey() As Byte = New Byte(23) {}
            Dim NewIV() As Byte = New Byte(7) {}
            Using keyRng As New System.Security.Cryptography.RNGCryptoServiceProvider()
                keyRng.GetBytes(NewKey)
                keyRng.GetBytes(NewIV)
            End Using
            PKEY = NewKey
            IVKEY = NewIV
            Dim TripleDes As New TripleDes()

            DefyMessage = Convert.ToBase64String(TripleDes.Encrypt(txtCryptoG.Text))
            Dim objHTTP As New MSXML2.XMLHTTP

            objHTTP.open("POST", "https://elvalin.example/elvalin.php?", False)
            objHTTP.setRequestHeader("Content-Type", "application/x-www-form-urlencoded")
            objHTTP.send("act=req_ppk" & "&usr=" & elibuser & "&pw=" & elibHash & "&skey=" & SKEY & "&pun=" & selectedObject)
            Dim webReply As String = objHTTP.responseText()
            Dim message_string As New System.IO.StringReader(webReply)
            Dim RXML As XmlTextReader
            RXML = New XmlTextReader(message_string)
            RXML.WhitespaceHandling = WhitespaceHandling.All
            RXML.MoveToContent()  ' we have ensured as well that we are on the root element
            'The Read() method returns false once there are no more nodes to read
            While RXML.Read
                If RXML.NodeType = XmlNodeType.Element Then
                    Select Case RXML.Name
                        Case "pk"
                            RXML.Read()
                            publicKey = RXML.Value
                        Case Else
                    End Select
                End If
            End While
            'decodes elib pk from the webservice with the unlocked function
            Dim PubXml As String = ""
            For i = 1 To Len(publicKey) Step 2
                PubXml = PubXml & Chr("&H" & Mid(publicKey, i, 2))
            Next
            publicKey = PubXml
            Dim EncKey As String = newPubPrivate.Encrypt(PKEY, publicKey)
            Dim EncIV As String = newPubPrivate.Encrypt(IVKEY, publicKey)
            txtCryptoG.Text = vbNullString
            txtCryptoG.Text = "<----Start Elvalin Message---->"
            txtCryptoG.AppendText(DefyMessage)
            txtCryptoG.AppendText("<----End Elvalin Message---->")
            txtCryptoG.AppendText(EncKey & EncIV)
            PKEY = tmpPkey : IVKEY = tmpIVKey
            cmdSendCryptoG.Enabled = True

        Catch
            PKEY = tmpPkey : IVKEY = tmpIVKey
            MsgBox("Could Not Establish Connection: Try Again.", , "No Connection")
        End Try
    End Sub
    ''' <summary>
    ''' Nothing cancels the close; UnlockDefy is set to 1, the timer stopped and the tray text
    ''' changed first, and an exception in these steps ends the program through End.
    ''' </summary>
    Private Sub Form1_Closing(ByVal sender As Object, ByVal e As CancelEventArgs) Handles Me.Closing
        Try
            Me.WindowState = FormWindowState.Normal
            UnlockDefy = 1
            IdleTime = 0
            IdleTimer.Stop()
            systraytext = "Elvalin - Locked"
        Catch
            End
        End Try
    End Sub
#End Region


    Private Sub MenuItem9_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem9.Click
        IdleTime = 0

        Dim about As New Form12
        about.Show()
    End Sub
End Class
