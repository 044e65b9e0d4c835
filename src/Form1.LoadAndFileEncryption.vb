Imports System.Text
Imports System.IO
Imports System.Security.Cryptography
Imports System.Xml
Imports MSXML2

Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    Private Sub chkHide_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkHide.CheckedChanged
        ' Assigning an empty string gives PasswordChar Chr(0), which turns masking off.
        If chkHide.Checked = True Then
            'True, hide text w/ asterisks
            txtPassword.PasswordChar = "*"
        Else
            'False, show the text
            txtPassword.PasswordChar = ""
        End If
        IdleTime = 0
    End Sub

    Private Sub cmdAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAdd.Click
        ' Form3 opens modeless, so this handler returns at once.
        Dim add_form As New Form3
        add_form.Show()
        IdleTime = 0
    End Sub

    ''' <summary>
    ''' Restores the window position and builds the vault key and IV from strVaultPass, then takes
    ''' one of two paths. With LoggedIN = 3 it lists identities from the numbered local .dfy files
    ''' and shuts off the online features; otherwise it starts IdleTimer and fills pals, identities,
    ''' cryptograms, settings and invitations from one web service reply. Both paths end by
    ''' rebuilding the tabs for toolBtn, and any exception disables the UI and exits.
    ''' </summary>
    Private Sub Form1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Try
            ' WindowPosition is the value Form1_LocationChanged keeps up to date.
            Me.Location = WindowPosition

            'For browse windows
            Me.Size = New System.Drawing.Size(226, 475)

            'If File Exists remove it
            If IO.File.Exists(strDirectory & "update_elvalin.exe") Then

                ' A leftover update executable in strDirectory is removed at startup.
                IO.File.Delete(strDirectory & "update_elvalin.exe")
            End If

            'Deminsion a color for the textbox's what will be disabled
            Me.txtUser.BackColor = Color.White
            Me.txtPassword.BackColor = Color.White

            'Build PWKeys
            Dim UTF8 As New UTF8Encoding
            ' The UTF-8 bytes of strVaultPass are hashed with SHA-256 into 32 bytes and copied
            ' into a MemoryStream. Digest bytes 0 to 22 fill the first 23 elements of the
            ' 24-element PWKey; after seeking to 23, bytes 23 to 29 fill the first 7 of the
            ' 8-element IVKeyBytes. The last element of each array keeps its initial value, and
            ' digest bytes 30 and 31 are not taken.
            Dim ByteSourceText As Byte() = UTF8.GetBytes(strVaultPass)
            Dim Sha As SHA256Managed = New SHA256Managed()
            Dim ByteHash As Byte() = Sha.ComputeHash(ByteSourceText)
            Dim Stream As IO.MemoryStream = New IO.MemoryStream()
            Dim i As Integer
            For i = 0 To ByteHash.Length - 1
                Stream.WriteByte(ByteHash(i))
            Next
            Stream.Position = 0
            Dim PWKey(23) As Byte
            Dim IVKeyBytes(7) As Byte
            ' Data already encrypted under these keys decrypts only while this slicing stays
            ' exactly as it is; cmdEncrypt_Click and cmdFileDecrypt_Click repeat it for the 3DES
            ' file option.
            Stream.Read(PWKey, 0, 23)

            ' These become the PKEY and IVKEY that the email handlers save and put back around
            ' their own random keys.
            PKEY = PWKey
            Stream.Position = 23

            Stream.Read(IVKeyBytes, 0, 7)

            IVKEY = IVKeyBytes
            Stream.Close()


            'Build the Identity Combo in Vault
            If LoggedIN = 3 Then
                ' LoggedIN = 3 is the case the Catch below treats as opening a backup.
                Dim intCounter As Integer = 0
                Dim intMaxCount As Integer
                Dim checkfile As String
                ' Probes 1.dfy, 2.dfy and so on until one is missing; intMaxCount ends as that
                ' missing number, e.g. 3 when 1.dfy and 2.dfy exist, so the loop below reads 1 to
                ' 2. A gap stops the count and later files are not read.
                Do
                    intCounter = intCounter + 1
                    Dim checkexist As String = intCounter.ToString()
                    checkfile = strDirectory & "\Data\" & checkexist & ".dfy"
                    intMaxCount = intCounter
                Loop While File.Exists(checkfile)

                Dim strDataFile As String
                Dim strIdentity As String = ""
                Dim strPassword As String = ""
                Dim strNotes As String = ""
                Dim strUsername As String = ""

                'Decrypt Data
                Dim TripleDes As New TripleDes

                ' With no data files intMaxCount is 1 and the loop body never runs.
                For intCur As Integer = 1 To intMaxCount - 1

                    Dim strCur As String = intCur.ToString()

                    strDataFile = strDirectory & "\Data\" & strCur & ".dfy"

                    'Open the Data File
                    FileOpen(1, strDataFile, OpenMode.Input)
                    ' File number 1 is fixed, so no other file may be open under it here. Fields
                    ' are read in the order identity, password, notes, username; a file with fewer
                    ' than four fields throws into the Catch.
                    Input(1, strIdentity)  'Load encrypted Identity
                    Input(1, strPassword)  'Load encrypted Password
                    Input(1, strNotes)     'Load encrypted Notes
                    Input(1, strUsername)  'Load encrypted Username
                    FileClose(1)

                    ' Each field is Base64 text; a decode or decrypt exception goes to the Catch,
                    ' whose message for this path names the security key.
                    Dim XIdentity As Byte() = System.Convert.FromBase64String(strIdentity)
                    Dim XPassword As Byte() = System.Convert.FromBase64String(strPassword)
                    Dim XNotes As Byte() = System.Convert.FromBase64String(strNotes)
                    Dim XUsername As Byte() = System.Convert.FromBase64String(strUsername)


                    Dim DecIdentity As String = TripleDes.Decrypt(XIdentity)
                    Dim DecPassword As String = TripleDes.Decrypt(XPassword)
                    Dim DecNotes As String = TripleDes.Decrypt(XNotes)
                    ' The combo below receives DecUsername in file-number order, so combo index
                    ' n-1 holds the username from n.dfy.
                    Dim DecUsername As String = TripleDes.Decrypt(XUsername)

                    'Add dropdown entries
                    cmbusernames.Items.Add(DecUsername)

                Next

                ' toolBtn is forced to 0 so the Select Case below shows only the vault tab.
                toolBtn = 0
                TabControl1.TabPages.Clear()
                'Trying to keep it on the last page viewed
                TabControl1.Controls.Add(tabVault)
                'The buttons will see the window as active so add and edit are disabled
                cmdAdd.Enabled = False
                cmdEdit.Enabled = False
                cmdDelete.Enabled = False
                MenuItem1.Enabled = False
                MenuItem7.Enabled = False
                MenuItem10.Enabled = False
                mnuUpdates.Enabled = False
                MenuItem6.Enabled = False

                'Add is the only one not already neutralized
                ToolBar.Buttons.Remove(toolEmail)
                ' Removing buttons shifts the positions ToolBar_ButtonClick switches on.
                ToolBar.Buttons.Remove(toolFileEnc)
                ToolBar.Buttons.Remove(toolCrypto)
                ToolBar.Buttons.Remove(toolPals)

            Else

                'ALL this gets executed if we are logged in!
                'HERE we begin to connect with the server. We need to spin a new thread while we do this
                'so that the app can load. That is the start of the idle timer but it is disabled at first.
                IdleTimer.Start()
                Dim chItem As System.Windows.Forms.ColumnHeader

                ' Details view is what lets the columns added below show.
                lstviewcrypto.View = View.Details

                'set up columns
                chItem = New ColumnHeader
                ' Two columns; the second, Date(GMT), is what lstviewcrypto_ItemActivate reads as
                ' SubItems(1).
                chItem.Text = "Sender"
                chItem.Width = 103
                lstviewcrypto.Columns.Add(chItem)
                chItem = New ColumnHeader
                chItem.Text = "Date(GMT)"
                chItem.Width = 115
                lstviewcrypto.Columns.Add(chItem)

                NumPals = 0 'This variable keeps track of how many invites I have received from other users, if none no popups

                'execute request to grab stuff
                Dim objXmlHttp As MSXML2.XMLHTTP = New MSXML2.XMLHTTPClass()

                ' One synchronous POST returns everything this path loads; the reply is read in a
                ' single forward pass.
                objXmlHttp.open("POST", "https://passvault.example/service.php?", False)

                objXmlHttp.setRequestHeader("Content-Type", "application/x-www-form-urlencoded")

                objXmlHttp.send("act=grab&usr=" & elibuser & "&pw=" & elibHash & "&skey=" & SKEY)

                Dim strGrab As String = objXmlHttp.responseText
                Dim strReader As System.IO.StringReader
                strReader = New StringReader(strGrab)
                Dim objXmlTextRdr As XmlTextReader

                objXmlTextRdr = New XmlTextReader(strReader)
                ' With no resolver the reader does not fetch external resources the reply might
                ' reference.
                objXmlTextRdr.XmlResolver = Nothing
                Dim arrayuser As Integer = 0
                Dim arraycrypt As Integer = 0

                ' None is required by the fixed Read counts below: each assumes end and start tags
                ' follow one another with no whitespace nodes in between.
                objXmlTextRdr.WhitespaceHandling = WhitespaceHandling.None
                objXmlTextRdr.MoveToContent()

                'Use classes to load items into listboxes
                While objXmlTextRdr.Read()

                    Select Case objXmlTextRdr.NodeType
                        Case XmlNodeType.Element

                            ' Each name goes into all three pal lists, so their items stay in the
                            ' same order.
                            If objXmlTextRdr.Name = "name" Then
                                objXmlTextRdr.Read()
                                'We are populating both the Crypto Send Pals and the Crypto Send Groups
                                Me.cmbCryptoPals.Items.Add(objXmlTextRdr.Value)
                                Me.cmbCryptoGPal.Items.Add(objXmlTextRdr.Value)

                                'Manage Pals add to list boxes
                                Me.lstManageCPals.Items.Add(objXmlTextRdr.Value)

                            ElseIf objXmlTextRdr.Name = "descr" Then

                                'add user name and i.d
                                objXmlTextRdr.Read()
                                ' On this path cmbusernames gets the descr text, while the backup
                                ' path fills it with decrypted usernames.
                                Me.cmbusernames.Items.Add(objXmlTextRdr.Value)

                                'get iD into an array
                                objXmlTextRdr.Read()
                                ' The three reads pass the descr end tag and the next start tag,
                                ' landing on that element's text, which is stored as the ID
                                ' whatever the element is called; this depends on the element
                                ' order in the reply.
                                objXmlTextRdr.Read()
                                objXmlTextRdr.Read()
                                ' ReDim Preserve grows the array by one each time, keeping
                                ' IdentityIDs parallel to the cmbusernames entries added here;
                                ' Backup walks this array.
                                ReDim Preserve IdentityIDs(arrayuser)
                                IdentityIDs(arrayuser) = objXmlTextRdr.Value
                                arrayuser = arrayuser + 1

                            ElseIf objXmlTextRdr.Name = "sendername" Then
                                'add the name of cryptogram sender
                                objXmlTextRdr.Read()

                                Dim listitemcryptodisplay As New ListViewItem(objXmlTextRdr.Value) 'adds the message sender to the list
                                'get cryptogram to it's ID
                                objXmlTextRdr.Read()
                                ' Same stepping as for descr: the text of the element after
                                ' sendername is the cryptogram ID, and three reads later the next
                                ' element's text is the date.
                                objXmlTextRdr.Read()

                                objXmlTextRdr.Read()
                                ' CryptogramIDs stays parallel to the lstviewcrypto rows, which
                                ' lstviewcrypto_ItemActivate and cmdCryptoDelete_Click rely on.
                                ReDim Preserve CryptogramIDs(arraycrypt)
                                CryptogramIDs(arraycrypt) = objXmlTextRdr.Value
                                arraycrypt = arraycrypt + 1

                                'get date and add to listview
                                objXmlTextRdr.Read()
                                objXmlTextRdr.Read()
                                objXmlTextRdr.Read()
                                listitemcryptodisplay.SubItems.Add(objXmlTextRdr.Value)

                                Me.lstviewcrypto.Items.Add(listitemcryptodisplay)

                            ElseIf objXmlTextRdr.Name = "SMTP" Then
                                objXmlTextRdr.Read()

                                ' SMTP and OnTop take the element text as it is; elsewhere SMTP is
                                ' compared with 1 and OnTop with 0.
                                SMTP = objXmlTextRdr.Value

                            ElseIf objXmlTextRdr.Name = "OnTop" Then
                                objXmlTextRdr.Read()

                                OnTop = objXmlTextRdr.Value

                            ElseIf objXmlTextRdr.Name = "invid" Then
                                objXmlTextRdr.Read()
                                ' Each invitation gets its own Form8, with the invitation number,
                                ' the following element's text and the one after that filled into
                                ' its three labels; NumPals counts them.
                                Dim fActivate As Form8 = New Form8
                                fActivate.lblInvnum.Text = objXmlTextRdr.Value
                                'ADD and count how many pals 
                                NumPals = NumPals + 1
                                'Get Invitation ID
                                'This is the only way we can activate
                                objXmlTextRdr.Read()
                                objXmlTextRdr.Read()
                                objXmlTextRdr.Read()
                                'store invitation ID
                                fActivate.lblElibId.Text = objXmlTextRdr.Value
                                objXmlTextRdr.Read()
                                objXmlTextRdr.Read()
                                objXmlTextRdr.Read()
                                fActivate.lblUser.Text = objXmlTextRdr.Value

                                ' Show is modeless, so several invitations open several forms at
                                ' once while parsing continues.
                                fActivate.Show()
                            End If
                    End Select
                End While
                objXmlTextRdr.Close()

                ' When any invitation was shown, mnuTop and TopMost are left unchanged; otherwise
                ' both follow OnTop, 0 meaning not topmost.
                If NumPals > 0 Then


                Else
                    If OnTop = 0 Then
                        'UNCHECK
                        Me.mnuTop.Checked = False
                        Me.TopMost = False
                    Else
                        'Check
                        Me.mnuTop.Checked = True
                        Me.TopMost = True
                    End If

                End If


                'Turn on Email if this is the settings
                If SMTP = 1 Then
                    'use Elvalin Email
                    lnkEmail.Visible = False
                End If

            End If
            'Load the ToolControl tab
            Select Case toolBtn
                    ' Rebuilds the tab set last chosen in ToolBar_ButtonClick; when tabCBool is
                    ' True the saved tabCurrent page is selected again. A toolBtn outside 0 to 4
                    ' leaves TabControl1 as it is.
                    Case 0
                    TabControl1.TabPages.Clear()
                    TabControl1.Controls.Add(tabVault)
                    If tabCBool = True Then
                        TabControl1.SelectedIndex = tabCurrent
                    End If
                        toolBtn = 0
                    Case 1
                    TabControl1.TabPages.Clear()
                    TabControl1.Controls.Add(tabFileEncryption)
                    TabControl1.Controls.Add(tabFileDecryption)
                    If tabCBool = True Then
                        TabControl1.SelectedIndex = tabCurrent
                    End If
                        toolBtn = 1
                    Case 2
                    TabControl1.TabPages.Clear()
                    TabControl1.Controls.Add(tabEmailEncrypt)
                    TabControl1.Controls.Add(tabEmailDecrypt)
                    If tabCBool = True Then
                        TabControl1.SelectedIndex = tabCurrent
                    End If
                        toolBtn = 2
                    Case 3
                    TabControl1.TabPages.Clear()
                    TabControl1.Controls.Add(tabRSS)
                    TabControl1.Controls.Add(tabSendCrypto)
                    If tabCBool = True Then
                        TabControl1.SelectedIndex = tabCurrent
                    End If
                        toolBtn = 3
                    Case 4
                    TabControl1.TabPages.Clear()
                    TabControl1.Controls.Add(tabPals)
                    If tabCBool = True Then
                        TabControl1.SelectedIndex = tabCurrent
                    End If
                        toolBtn = 4

            End Select

            ' Set last, so it is reached only when everything above succeeded.
            systrayform = Me

        Catch oEx As Exception
            'Here we try and catch any errors assuming they are folder or settings related and tell the user
            'Disable all menu items
            TabControl1.TabPages.Clear()
            ' Tabs are cleared, menus disabled and all five toolbar buttons removed before the
            ' user is told and the application exits.
            cmdAdd.Enabled = False
            cmdEdit.Enabled = False
            cmdDelete.Enabled = False
            MenuItem1.Enabled = False
            MenuItem7.Enabled = False
            MenuItem10.Enabled = False
            mnuUpdates.Enabled = False
            MenuItem6.Enabled = False

            ToolBar.Buttons.Remove(toolVault)
            ToolBar.Buttons.Remove(toolFileEnc)
            ToolBar.Buttons.Remove(toolEmail)
            ToolBar.Buttons.Remove(toolCrypto)
            ToolBar.Buttons.Remove(toolPals)

            MsgBox("There was an error opening Elvalin. Elvalin will now close.", MsgBoxStyle.Information, "Error")

            If LoggedIN = 3 Then
                'We are loadinging a backup and we just said that the security key is incorrect, tell user to try again with correct key
                MsgBox("This is probably because you entered the Incorrect Elvalin Security Key for your Backup File." & vbCrLf & "Please Try Again with the correct Security Key.", MsgBoxStyle.OkOnly, "Incorrect Key")

            End If
            'HERE WE CLOSE EVERYTHING
            Application.Exit()
        End Try



    End Sub

    ''' <summary>
    ''' Checks path and password, derives a key from the password and encrypts the file to the same
    ''' path plus .encrypted with 3DES or AES. Unless chkDelete is checked, the original is then
    ''' turned into AES output under a key from a random string, overwritten by ten copies of that
    ''' output and deleted. Every way out restarts IdleTimer.
    ''' </summary>
    Private Sub cmdEncrypt_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdEncrypt.Click
        Cursor.Current = Cursors.WaitCursor

        IdleTime = 0
        IdleTimer.Stop()
        Try
            'Check path for file name
            If txtDecryptedFile.TextLength < 1 Then
                'We don't have the Path
                MsgBox("You must enter the Path of the File you want to Encrypt", MsgBoxStyle.OkOnly, "Enter Valid Path")
            Else
                ' File.Exists is False for a folder path as well as for a missing file.
                If IO.File.Exists(txtDecryptedFile.Text) = False Then
                    'File Doesn't exist, we are screwed
                    MsgBox("Invalid File: Make sure that this file exists", MsgBoxStyle.OkOnly, "File Not Found")
                Else
                    'File exists

                    'Check to make sure that they entered a password
                    If txtFilePass.TextLength < 1 Then
                        'No encryption password entered
                        MsgBox("Please enter the Password you want to use to Encrypt the File", MsgBoxStyle.OkOnly, "Enter Password")
                        ' IdleTimer is started here because this Exit Sub skips the restart at the
                        ' end.
                        IdleTimer.Start()
                        Exit Sub
                    Else
                        'Encrypt
                        prgbarenc.Visible = True
                        ' .encrypted is 10 characters, the suffix cmdFileDecrypt_Click requires
                        ' and strips. The overwrite question below uses AndAlso, so it appears
                        ' only when that file exists; answering No skips encryption and deletion,
                        ' and the handler goes on to clear the fields.
                        txtEncryptedFile.Text = txtDecryptedFile.Text & ".encrypted"

                        'Check file name
                        If txtEncryptedFile.Text = "" Then
                            'Didn't find the file, do nothing
                        ElseIf IO.File.Exists(txtEncryptedFile.Text) AndAlso MsgBox("This file already exists. Do you want to write over it?", MsgBoxStyle.YesNo, "File Exists!") = MsgBoxResult.No Then
                            'Alert user that file exists, Do Nothing
                        Else
                            'Encrypt Data appropriately
                            If radTDES.Checked = True Then
                                ' 3DES keys come from the same SHA-256 slicing as Form1_Load, so
                                ' with chkUsePass the file key equals the vault key.
                                Dim Crypt As String = txtFilePass.Text
                                'make password keys
                                Dim UTF8 As New UTF8Encoding
                                Dim ByteSourceText As Byte() = UTF8.GetBytes(Crypt)
                                Dim Sha As SHA256Managed = New SHA256Managed()
                                ' SHA-256 yields 32 bytes whatever the password's length.
                                Dim ByteHash As Byte() = Sha.ComputeHash(ByteSourceText)
                                Dim Stream As IO.MemoryStream = New IO.MemoryStream()
                                Dim i As Integer
                                For i = 0 To ByteHash.Length - 1
                                    Stream.WriteByte(ByteHash(i))
                                Next
                                Stream.Position = 0
                                Dim PWKey(23) As Byte
                                Dim IVKey(7) As Byte
                                Stream.Read(PWKey, 0, 23)

                                ' PKEYFILE and IVKEYFILE are separate from PKEY and IVKEY, so file
                                ' work leaves the vault keys alone.
                                PKEYFILE = PWKey
                                Stream.Position = 23

                                Stream.Read(IVKey, 0, 7)

                                IVKEYFILE = IVKey
                                Stream.Close()

                                'Encrypt
                                inputFile = txtDecryptedFile.Text

                                outputFile = txtEncryptedFile.Text

                                'Encrypt
                                TripleDesFile.EncryptData(inputFile, outputFile, PKEYFILE, IVKEYFILE, prgbarenc)

                            ElseIf radAES.Checked = True Then
                                Dim Crypt As String = txtFilePass.Text
                                'Encrypt using AES the best crypto!
                                'make password keys
                                Dim UTF8 As New UTF8Encoding
                                Dim ByteSourceText As Byte() = UTF8.GetBytes(Crypt)
                                ' SHA-512 gives 64 bytes; bytes 0 to 30 fill the first 31 of the
                                ' 32-element PWKey and bytes 31 to 45 the first 15 of the
                                ' 16-element IVKey, the same slicing cmdFileDecrypt_Click uses.
                                Dim Sha As SHA512Managed = New SHA512Managed()
                                Dim ByteHash As Byte() = Sha.ComputeHash(ByteSourceText)
                                Dim Stream As IO.MemoryStream = New IO.MemoryStream()
                                Dim i As Integer
                                For i = 0 To ByteHash.Length - 1
                                    Stream.WriteByte(ByteHash(i))
                                Next
                                Stream.Position = 0
                                Dim PWKey(31) As Byte
                                Dim IVKey(15) As Byte
                                Stream.Read(PWKey, 0, 31)

                                PKEYFILE = PWKey
                                Stream.Position = 31

                                Stream.Read(IVKey, 0, 15)

                                IVKEYFILE = IVKey
                                Stream.Close()

                                'Encrypt
                                inputFile = txtDecryptedFile.Text

                                ' AES.EncryptData truncates an existing output file before
                                ' writing, so the overwrite question above is the only guard.
                                outputFile = txtEncryptedFile.Text

                                'Encrypt
                                AES.EncryptData(inputFile, outputFile, PKEYFILE, IVKEYFILE, prgbarenc)
                            End If

                            ' The checked branch does nothing; the unchecked branch below
                            ' overwrites and deletes the source file.
                            If chkDelete.Checked() Then
                                'Delete Ops
                            Else
                                'Weak Delete
                                MsgBox("We will now safely delete the Unencrypted File." & vbCrLf & "This will take longer than Encrypting the File.", MsgBoxStyle.Information, "Deleting File")
                                'Delete Original unencrypted file

                                'Encrypt Data Again To make a File that is Super Encrypted without Key!

                                'Build PWKeys
                                'NOTE: Here we are passing the password of what so ever size we create.
                                Dim intKeySize As Integer = 64
                                Dim pass As String
                                ' The key here comes from RNG.CreateRandom(intKeySize) instead of
                                ' the user's password; trailing = characters are trimmed before
                                ' hashing, and the slicing matches the AES branch above.
                                pass = RNG.CreateRandom(intKeySize)
                                Dim UTF8 As New UTF8Encoding
                                Dim ByteSourceText As Byte() = UTF8.GetBytes(pass.TrimEnd("="c, "="c))
                                Dim Sha As SHA512Managed = New SHA512Managed()
                                Dim ByteHash As Byte() = Sha.ComputeHash(ByteSourceText)
                                Dim Stream As IO.MemoryStream = New IO.MemoryStream()
                                Dim i As Integer
                                For i = 0 To ByteHash.Length - 1
                                    Stream.WriteByte(ByteHash(i))
                                Next
                                Stream.Position = 0
                                Dim PWKey(31) As Byte
                                Dim IVKey(15) As Byte
                                Stream.Read(PWKey, 0, 31)

                                PKEYFILE = PWKey
                                Stream.Position = 31

                                Stream.Read(IVKey, 0, 15)

                                IVKEYFILE = IVKey
                                Stream.Close()

                                'Encrypt
                                inputFile = txtDecryptedFile.Text

                                ' The temporary output sits next to the source, named with nine !
                                ' characters appended.
                                outputFile = txtDecryptedFile.Text & "!!!!!!!!!" 'This is a temp file

                                'Encrypt
                                AES.EncryptData(inputFile, outputFile, PKEYFILE, IVKEYFILE, prgbarenc)


                                'THEN Coppy many times over so that it is overwritten

                                IO.File.SetAttributes(inputFile, 0)
                                prgbarenc.Visible = True
                                ' The bar is reused with Step 10 and Maximum 100; there are ten
                                ' copies and nine steps, so it reaches 90 before it is hidden.
                                prgbarenc.Step = 10
                                prgbarenc.Maximum = 100
                                ' Attributes were set to 0 just above, clearing ReadOnly and the
                                ' rest so these copies are not refused; each Copy with overwrite
                                ' True writes the temporary ciphertext over the original file.
                                IO.File.Copy(outputFile, inputFile, True)
                                prgbarenc.PerformStep()
                                IO.File.Copy(outputFile, inputFile, True)
                                prgbarenc.PerformStep()
                                IO.File.Copy(outputFile, inputFile, True)
                                prgbarenc.PerformStep()
                                IO.File.Copy(outputFile, inputFile, True)
                                prgbarenc.PerformStep()
                                IO.File.Copy(outputFile, inputFile, True)
                                prgbarenc.PerformStep()
                                IO.File.Copy(outputFile, inputFile, True)
                                prgbarenc.PerformStep()
                                IO.File.Copy(outputFile, inputFile, True)
                                IO.File.Copy(outputFile, inputFile, True)
                                prgbarenc.PerformStep()
                                IO.File.Copy(outputFile, inputFile, True)
                                prgbarenc.PerformStep()
                                IO.File.Copy(outputFile, inputFile, True)

                                'here we rename the file back up
                                IO.File.Delete(inputFile)
                                ' The original was just deleted, the temporary file takes its name
                                ' here, and that is deleted next, so neither file remains.
                                IO.File.Move(outputFile, inputFile) 'This moves and renames.

                                'Finally we can delete this file now
                                IO.File.Delete(inputFile)

                                prgbarenc.PerformStep()

                                'Clear values
                                txtDecryptedFile.Text = ""
                                txtEncryptedFile.Text = ""
                                prgbarenc.Visible = False
                            End If
                            ' Shown after either encryption branch, whether or not the source was
                            ' deleted.
                            MsgBox("File Encryption Complete!", MsgBoxStyle.Information, "Encryption Complete")
                        End If
                    End If
                End If
            End If

        Catch
            ' Any exception from validation, hashing, encryption or the delete steps ends here;
            ' for failures inside AES.EncryptData its own message box shows first.
            prgbarenc.Visible = False
            MsgBox("There was a problem encrypting this file. Please Try Again.", MsgBoxStyle.Information, "Error Encrypting")
            IdleTimer.Start()
            Cursor.Current = Cursors.Arrow
            Exit Sub
        End Try

        'Clear and Fix stuff
        txtEncryptedFile.Text = ""
        ' Reached after success and after the path, file and overwrite checks fall through.
        txtDecryptedFile.Text = ""
        ' Unchecking chkUsePass also clears txtFilePass through its CheckedChanged handler.
        chkUsePass.CheckState = CheckState.Unchecked
        chkDelete.CheckState = CheckState.Unchecked
        txtFilePass.Text = ""
        prgbarenc.Visible = False
        IdleTimer.Start()
        Cursor.Current = Cursors.Arrow
    End Sub

    Private Sub chkUsePass_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkUsePass.CheckedChanged
        ' The vault password is copied into the box and the box locked, so the TextLength check in
        ' cmdEncrypt_Click passes; unchecking clears it.
        If chkUsePass.Checked = True Then
            txtFilePass.Text = strVaultPass
            txtFilePass.PasswordChar = "*"
            txtFilePass.BackColor = Color.LightGray
            txtFilePass.Enabled = False
        Else
            txtFilePass.Text = ""
            txtFilePass.PasswordChar = "*"
            txtFilePass.BackColor = Color.White
            txtFilePass.Enabled = True
        End If
        IdleTime = 0
    End Sub

    Private Sub MenuItem3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem3.Click
        ' appclose is set before Close raises Form1_Closing.
        appclose = 1
        IdleTime = 0
        Me.Close()
    End Sub

    Private Sub cmdBrowseEncrypt_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        'Here we just generate the Dialog
        IdleTime = 0
        ' These properties are set after ShowDialog returns, so they take effect only from the
        ' next showing; OpenFileDialog1's FileOk fills txtFiletoDecrypt.
        OpenFileDialog1.ShowDialog()
        OpenFileDialog1.AddExtension = True
        OpenFileDialog1.DefaultExt = True

    End Sub

    Private Sub cmdBrowseDecrypt_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdBrowseDecrypt.Click
        'Here we just generate the Dialog
        IdleTime = 0
        ' OpenFileDialog2's FileOk fills txtDecryptedFile, the source path cmdEncrypt_Click reads.
        OpenFileDialog2.ShowDialog()
    End Sub

    Private Sub txtPassword_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles txtPassword.MouseDown
        'Drag and Drop the Password
        IdleTime = 0
        txtPassword.DoDragDrop(txtPassword.Text, DragDropEffects.Copy)
    End Sub
    Private Sub cmdClipboard_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdClipboard.Click
        'Copy the password
        IdleTime = 0
        ' False means the text leaves the clipboard when the program exits, unlike the copy
        ' buttons on the email tabs.
        Clipboard.SetDataObject(txtPassword.Text, False)
    End Sub

    Private Sub txtPassword_GiveFeedback(ByVal sender As Object, ByVal e As System.Windows.Forms.GiveFeedbackEventArgs) Handles txtPassword.GiveFeedback
        'Change to wait
        IdleTime = 0
        e.UseDefaultCursors = False
        Cursor.Current = Cursors.Hand
    End Sub


    Private Sub OpenFileDialog1_FileOk(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles OpenFileDialog1.FileOk
        IdleTime = 0
        txtFiletoDecrypt.Text = OpenFileDialog1.FileName
    End Sub

    Private Sub OpenFileDialog2_FileOk(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles OpenFileDialog2.FileOk
        IdleTime = 0
        txtDecryptedFile.Text = OpenFileDialog2.FileName
    End Sub

    Private Sub MenuItem6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem6.Click
        'Set to active
        IdleTime = 0
        'Create Backup
        Dim result As DialogResult = SaveFileDialog1.ShowDialog() ' Show the dialog.

        ' Only an OK with a file name goes on; an existing file is deleted before Backup writes a
        ' new one, and an exception from Backup leaves this handler before the success message.
        If result = DialogResult.OK AndAlso SaveFileDialog1.FileName.Length > 0 Then
            SelectedPath = SaveFileDialog1.FileName
            If IO.File.Exists(SelectedPath) Then
                IO.File.Delete(SelectedPath)
            End If
            'THIS IS OUR FUNCTION CALL
            Backup.Backup(SelectedPath)
            MsgBox("Backup Created Successfully!", MsgBoxStyle.OkOnly, "Backup Created")
        End If

    End Sub

    ''' <summary>
    ''' Validates path, suffix and password, strips .encrypted to name the output, derives the key
    ''' the same way the matching branch of cmdEncrypt_Click did, and decrypts; on failure whatever
    ''' is at the output path is deleted.
    ''' </summary>
    Private Sub cmdFileDecrypt_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdFileDecrypt.Click
        Cursor.Current = Cursors.WaitCursor

        IdleTime = 0
        IdleTimer.Stop()
        ' The bar is shown up front, and each validation exit hides it again.
        prgbardec.Visible = True
        Try
            'Check path for file name
            If txtFiletoDecrypt.TextLength < 1 Then
                'We don't have the Path
                prgbardec.Visible = False
                MsgBox("You must enter the Path of the File you want to Decrypt", MsgBoxStyle.OkOnly, "Enter Valid Path")
                IdleTimer.Start()
                Exit Sub
            Else
                If IO.File.Exists(txtFiletoDecrypt.Text) = False Then
                    'File Doesn't exist, we are screwed
                    prgbardec.Visible = False
                    MsgBox("Invalid File: Make sure that this file exists", MsgBoxStyle.OkOnly, "File Not Found")
                    IdleTimer.Start()
                    Exit Sub
                Else
                    'File exists
                    Dim Crypt As String = txtFileDecryptPass.Text

                    'Set the decrypt file name
                    Dim Reencrypt As String = txtFiletoDecrypt.Text
                    ' EndsWith is case-sensitive here, so a name ending in .ENCRYPTED is rejected.
                    ' Stripping 10 characters turns C:\a.txt.encrypted into C:\a.txt, and
                    ' AES.DecryptData truncates an existing file there without asking.
                    If Reencrypt.EndsWith(".encrypted") = False Then
                        'NOT A VAILD FILE TO DECRYPT
                        prgbardec.Visible = False
                        MsgBox("Not a valid file to Decrypt. The selected file should end with extension .encrypted", MsgBoxStyle.OkOnly, "Invalid File Format")
                        IdleTimer.Start()
                        Exit Sub
                    End If

                    'Check to make sure that they entered a password
                    If txtFileDecryptPass.TextLength < 1 Then
                        'No encryption password entered
                        prgbardec.Visible = False
                        MsgBox("Please enter the Password you used to Encrypt the File", MsgBoxStyle.OkOnly, "Enter Password")
                        IdleTimer.Start()
                        Exit Sub
                    Else
                        'CORRECT FILE!!!
                        'STRIP OFF THE LAST 10 CHARS
                        'if we want to change the name of our decrypted file here is the spot
                        txtFileDecrypted.Text = Reencrypt.Remove((txtFiletoDecrypt.TextLength - 10), 10)

                        'Decrypt Data appropriately
                        If radTDES2.Checked = True Then
                            'make password keys
                            Dim UTF8 As New UTF8Encoding
                            ' The option chosen must match the one used when encrypting, since
                            ' each derives a different key and IV; this is the same SHA-256
                            ' slicing as cmdEncrypt_Click's 3DES branch.
                            Dim ByteSourceText As Byte() = UTF8.GetBytes(Crypt)
                            Dim Sha As SHA256Managed = New SHA256Managed()
                            Dim ByteHash As Byte() = Sha.ComputeHash(ByteSourceText)
                            Dim Stream As IO.MemoryStream = New IO.MemoryStream()
                            Dim i As Integer
                            For i = 0 To ByteHash.Length - 1
                                Stream.WriteByte(ByteHash(i))
                            Next
                            Stream.Position = 0
                            Dim PWKey(23) As Byte
                            Dim IVKey(7) As Byte
                            Stream.Read(PWKey, 0, 23)

                            PKEYFILE = PWKey
                            Stream.Position = 23

                            Stream.Read(IVKey, 0, 7)

                            IVKEYFILE = IVKey
                            Stream.Close()

                            inputFile = txtFiletoDecrypt.Text

                            outputFile = txtFileDecrypted.Text

                            'Decrypt
                            TripleDesFile.DecryptData(inputFile, outputFile, PKEYFILE, IVKEYFILE, prgbardec)
                        ElseIf radAES2.Checked = True Then
                            'make password keys
                            Dim UTF8 As New UTF8Encoding
                            ' Same SHA-512 slicing as cmdEncrypt_Click's AES branch.
                            Dim ByteSourceText As Byte() = UTF8.GetBytes(Crypt)
                            Dim Sha As SHA512Managed = New SHA512Managed()
                            Dim ByteHash As Byte() = Sha.ComputeHash(ByteSourceText)
                            Dim Stream As IO.MemoryStream = New IO.MemoryStream()
                            Dim i As Integer
                            For i = 0 To ByteHash.Length - 1
                                Stream.WriteByte(ByteHash(i))
                            Next
                            Stream.Position = 0
                            Dim PWKey(31) As Byte
                            Dim IVKey(15) As Byte
                            Stream.Read(PWKey, 0, 31)

                            PKEYFILE = PWKey
                            Stream.Position = 31

                            Stream.Read(IVKey, 0, 15)

                            IVKEYFILE = IVKey
                            Stream.Close()

                            inputFile = txtFiletoDecrypt.Text


                            outputFile = txtFileDecrypted.Text

                            'Decrypt
                            AES.DecryptData(inputFile, outputFile, PKEYFILE, IVKEYFILE, prgbardec)
                        End If

                        'File Successfully Decrypted
                        MsgBox("File Decrypted Successfully!", MsgBoxStyle.Information, "Decrypted")
                    End If
                End If
            End If
        Catch
            prgbardec.Visible = False
            MsgBox("There was a problem decrypting this file. Please Try Again.", MsgBoxStyle.Information, "Error Decrypting")
            ' The output path is deleted on failure, removing a partly written result and also any
            ' file that was already there under that name.
            If IO.File.Exists(txtFileDecrypted.Text) Then
                IO.File.Delete(txtFileDecrypted.Text)
            End If
            IdleTimer.Start()
            Exit Sub
        End Try
        'Clear Values
        txtFiletoDecrypt.Text = ""
        ' Reached only after success; each early exit and the Catch return before this.
        txtFileDecrypted.Text = ""
        ' Unchecking chkDecrypt also clears txtFileDecryptPass through its handler.
        chkDecrypt.CheckState = CheckState.Unchecked
        txtFileDecryptPass.Text = ""
        IdleTimer.Start()
        Cursor.Current = Cursors.Arrow
    End Sub

    Private Sub chkDecrypt_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkDecrypt.CheckedChanged
        ' Mirrors chkUsePass_CheckedChanged for the decrypt password box.
        If chkDecrypt.Checked = True Then
            txtFileDecryptPass.Text = strVaultPass
            txtFileDecryptPass.PasswordChar = "*"
            txtFileDecryptPass.BackColor = Color.LightGray
            txtFileDecryptPass.Enabled = False
        Else
            txtFileDecryptPass.Text = ""
            txtFileDecryptPass.PasswordChar = "*"
            txtFileDecryptPass.BackColor = Color.White
            txtFileDecryptPass.Enabled = True
        End If
        IdleTime = 0
    End Sub

    ''' <summary>
    ''' OpenFileDialog1's FileOk handler puts the chosen file into txtFiletoDecrypt.
    ''' </summary>
    Private Sub cmdbrowseFiletoDecrypt_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdbrowseFiletoDecrypt.Click
        'Call the dialog
        OpenFileDialog1.ShowDialog()
        IdleTime = 0
    End Sub

End Class
