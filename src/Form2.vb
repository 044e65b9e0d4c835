Imports PassVault2.Backup
Imports System.IO
Imports System.Security.Cryptography
Imports System.Text
Imports System.Xml

Public Class Form2

    ''' <summary>
    ''' Only runs the designer setup; all shared state such as LoggedIN, the tray menu and the tray
    ''' text is set later in Form2_Load.
    ''' </summary>
    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

    End Sub

    ''' <summary>
    ''' Stops the keystroke timer first so no tick fires while the form closes; End then stops the
    ''' whole process at once, without waiting for other forms or running the normal exit path in
    ''' MenuItem3_Click.
    ''' </summary>
    Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Timer.Stop()
        Me.Close()
        End
    End Sub

    ''' <summary>
    ''' Acts as a state machine on the shared LoggedIN value: 0 logs the account in, 1 checks the
    ''' vault key and fetches the stored private key, 2 creates a first vault key, 3 opens the vault
    ''' from a local backup, and 4 replaces the key pair. Each server round trip is a blocking POST
    ''' whose XML reply carries a one-letter status. Any exception in any state, from the network,
    ''' the XML reader or the hex decoding, lands in the Catch block, which offers the local backup
    ''' instead.
    ''' </summary>
    Private Sub cmdOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOK.Click
        ' Saves the form's position in the shared WindowPosition on every click, before any state
        ' branch runs.
        WindowPosition = Me.Location
        Try
            ' State 0, account login. Reached on the first click after Form2_Load and again after
            ' any failed login.
            If LoggedIN = 0 Then
                prgBar.Visible = True
                prgBar.PerformStep()
                elibuser = txtElibUser.Text
                Dim elibpass As String = txtElibPass.Text
                ' Both fields need at least two characters; shorter input skips the request and
                ' goes straight to the "Invalid Username or Password" message below. For example,
                ' "ab" and "cd" pass, while "a" fails whatever the password is.
                If elibuser.Length >= 2 And elibpass.Length >= 2 Then
                    Dim elibSHA1 As New SHA1CryptoServiceProvider
                    ' SHA-1 always yields 20 bytes, so the hex string built below is always 40
                    ' characters long.
                    Dim elibHashByte As Byte() = elibSHA1.ComputeHash(System.Text.Encoding.UTF8.GetBytes(elibpass))
                    Dim i As Integer
                    ' The password variable is reused as the hex accumulator. Setting it to
                    ' Nothing drops the typed text, and Nothing & "0A" gives "0A", so the loop
                    ' starts from empty.
                    elibpass = Nothing
                    For i = LBound(elibHashByte) To UBound(elibHashByte)
                        ' Hex gives one or two digits, so a "0" is prefixed and the last two
                        ' characters are kept. Byte 10 gives "A", then "0A"; byte 255 gives "FF",
                        ' then "0FF", then "FF".
                        elibpass = elibpass & Microsoft.VisualBasic.Right("0" & Hex(elibHashByte(i)), 2)
                    Next
                    ' The lowercase hash is kept in the shared elibHash; states 1, 2 and 4 all
                    ' send it again as the pw field, so it must survive until those requests.
                    elibHash = StrConv(elibpass, VbStrConv.Lowercase)
                    prgBar.PerformStep()
                    Dim data, strPost As String
                    ' With False as the third argument to open, send blocks the UI thread until
                    ' the reply arrives. A connection failure throws and goes to the Catch block.
                    Dim objXMLHTTP As MSXML2.XMLHTTP = New MSXML2.XMLHTTPClass
                    objXMLHTTP.open("POST", "https://elvalin.example/elvalin.php?", False)
                    objXMLHTTP.setRequestHeader("Content-Type", "application/x-www-form-urlencoded")
                    ' The body is plain form encoding: the action name, the typed user name and
                    ' the 40-character hex hash.
                    strPost = "act=login&usr=" & elibuser & "&pw=" & elibHash
                    objXMLHTTP.send(strPost)
                    prgBar.PerformStep()
                    data = objXMLHTTP.responseText
                    ' The reply is parsed as XML. MoveToContent skips any declaration to reach the
                    ' root element, and malformed text throws into the Catch block.
                    Dim rXMLReader As New StringReader(data)
                    Dim oXmlReader As New XmlTextReader(rXMLReader)
                    oXmlReader.WhitespaceHandling = WhitespaceHandling.None
                    oXmlReader.MoveToContent()
                    ' Only text nodes are checked. The first text equal to S, F, N, W, K or L
                    ' decides the outcome and leaves the loop through Exit Try or GoTo. Text
                    ' matching none of them is skipped.
                    While oXmlReader.Read
                        prgBar.PerformStep()
                        Select Case oXmlReader.NodeType
                            Case XmlNodeType.Text
                                ' S: the account is accepted, so the account fields are hidden,
                                ' the vault key box is shown, and state 1 makes the next click
                                ' check the vault key.
                                If oXmlReader.Value = "S" Then
                                    LoggedIN = 1
                                    picKey1.Visible = True
                                    txtElibPass.Visible = False
                                    txtElibUser.Visible = False
                                    lblElibUser.Visible = False
                                    lblElibPass.Visible = False
                                    lnkForgot.Visible = False
                                    lnkCreate.Visible = False
                                    lblVaultPass.Visible = True
                                    txtVaultPass.Visible = True
                                    txtVaultPass.Focus()
                                    cmdOK.Text = "Unlock"
                                    ' txthide is placed at the same spot as the button; Timer_Tick
                                    ' briefly focuses it and types its random keys into it.
                                    cmdOK.Location = New Point(128, 90)
                                    txthide.Location = New Point(128, 90)
                                    ' The timer is restarted only if key protection is checked in
                                    ' the menu, which keeps it in line with mnuProtect_Click.
                                    If mnuProtect.Checked = True Then
                                        Timer.Start()
                                    End If
                                    ' Exit Try skips the failure message and goes to the progress
                                    ' bar reset after End Try.
                                    Exit Try
                                End If
                                ' F: wrong credentials. The GoTo target sits just before End If,
                                ' so control falls into the shared failure message below.
                                If oXmlReader.Value = "F" Then
                                    LoggedIN = 0
                                    If mnuProtect.Checked = True Then
                                        Timer.Start()
                                    End If
                                    GoTo lblInvalidLogin
                                End If
                                ' N: no vault key exists yet. The two account boxes are reused as
                                ' the key field and its confirmation, and the first box is masked.
                                ' elibuser and elibHash stay set because the state 2 request sends
                                ' them.
                                If oXmlReader.Value = "N" Then
                                    MsgBox("We have detected that this is your first time to use Elvalin." & vbLf & vbCr & "You will now create your Elvalin Security Key. This will allow you to access Elvalin anywhere in the world.", MsgBoxStyle.Information, "Welcome!")
                                    LoggedIN = 2
                                    lblElibUser.Text = "Create Elvalin Security Key:"
                                    lblElibPass.Text = "Verify Elvalin Security Key:"
                                    cmdOK.Text = "Create"
                                    txtElibUser.Text = ""
                                    lnkForgot.Visible = False
                                    lnkCreate.Visible = False
                                    ToolTip1.SetToolTip(txtElibUser, "The Password that will be used to open Elvalin and all of its contents")
                                    txtElibUser.PasswordChar = "*"
                                    txtElibPass.Text = ""
                                    ToolTip1.SetToolTip(txtElibPass, "Re-type your Elvalin Security Key to make sure that you spelled it correctly")
                                    picKey1.Location = New Point(8, 48)
                                    picKey1.Visible = True
                                    txtElibUser.Focus()
                                    If mnuProtect.Checked = True Then
                                        Timer.Start()
                                    End If
                                    Exit Try
                                End If
                                ' W: a warning shown before the failure message; it is otherwise
                                ' handled the same way as F.
                                If oXmlReader.Value = "W" Then
                                    prgBar.Visible = False
                                    MsgBox("You have failed to Login four times. You may make one more attempt before you are locked out of your account.", MsgBoxStyle.Information, "Unsuccessful Logins")
                                    LoggedIN = 0
                                    If mnuProtect.Checked = True Then
                                        Timer.Start()
                                    End If
                                    GoTo lblInvalidLogin
                                End If
                                ' K: shows the same vault key screen as S but sets state 4, so the
                                ' next click generates and uploads a fresh key pair instead of
                                ' fetching the stored one. The button is not moved here.
                                If oXmlReader.Value = "K" Then
                                    LoggedIN = 4
                                    picKey1.Visible = True
                                    txtElibPass.Visible = False
                                    txtElibUser.Visible = False
                                    lblElibUser.Visible = False
                                    lblElibPass.Visible = False
                                    lnkForgot.Visible = False
                                    lnkCreate.Visible = False
                                    lblVaultPass.Visible = True
                                    txtVaultPass.Visible = True
                                    txtVaultPass.Focus()
                                    cmdOK.Text = "Unlock"
                                    If mnuProtect.Checked = True Then
                                        Timer.Start()
                                    End If
                                    Exit Try
                                End If
                                ' L: the account is locked. State returns to 0 and the fields are
                                ' cleared before the unlock offer.
                                If oXmlReader.Value = "L" Then
                                    prgBar.Visible = False
                                    LoggedIN = 0
                                    txtElibUser.Text = ""
                                    txtElibPass.Text = ""
                                    txtElibUser.Focus()
                                    Dim attemptId As String
                                    ' Steps four nodes past the status text and reads the attempt
                                    ' id from there. Whitespace nodes are dropped by
                                    ' WhitespaceHandling.None, so only markup and text nodes count
                                    ' toward the four.
                                    oXmlReader.Read()
                                    oXmlReader.Read()
                                    oXmlReader.Read()
                                    oXmlReader.Read()
                                    attemptId = oXmlReader.Value
                                    Dim response As Integer = 1
                                    response = MsgBox("Your account has been locked out! Would you like to submit an unlock request?", MsgBoxStyle.YesNo, "Locked Out")
                                    If response = MsgBoxResult.Yes Then
                                        ' Opens the default browser with the attempt id and the
                                        ' user name as query values.
                                        System.Diagnostics.Process.Start("https://www.nexalink.example/elvalin/unlock_account.php?bid=" & attemptId & "&usr=" & elibuser)
                                    End If
                                    Exit Try
                                End If
                        End Select
                    End While
                    ' Reached only when the reply held no recognised status text; control then
                    ' falls into the failure message.
                    oXmlReader.Close()
lblInvalidLogin:
                End If
                ' Shared by F, W, input that is too short and an unrecognised reply. Clearing
                ' elibuser and elibHash stops a later state from sending stale credentials.
                MsgBox("Invalid Username or Password", MsgBoxStyle.OkOnly, "Failed Login")
                prgBar.Visible = False
                elibuser = Nothing
                elibHash = Nothing
                txtElibUser.Text = ""
                txtElibPass.Text = ""
                txtElibUser.Focus()
            ElseIf LoggedIN = 1 Then
                ' State 1: the vault key entered after a successful login or after a successful
                ' state 2 or 4.
                prgBar.Visible = True
                prgBar.PerformStep()
                Dim i As Integer
                strVaultPass = txtVaultPass.Text
                ' Keys shorter than four characters skip both requests and reach the "Invalid ...
                ' Security Key" message.
                If strVaultPass.Length >= 4 Then
                    Dim Pass As Byte()
                    Pass = System.Text.Encoding.UTF8.GetBytes(strVaultPass)
                    Dim SHA512 As New SHA512Managed()
                    ' SHA-512 of the key's UTF-8 bytes gives 64 bytes, so strEncrp becomes 128
                    ' uppercase hex characters; it is sent as sk to check the key.
                    Dim Hash As Byte() = SHA512.ComputeHash(Pass)
                    Dim strEncrp As String = ""
                    For i = LBound(Hash) To UBound(Hash)
                        strEncrp = strEncrp & Microsoft.VisualBasic.Right("0" & Hex(Hash(i)), 2)
                    Next
                    Hash = Nothing
                    Dim SHA256 As New SHA256Managed()
                    ' A second digest, SHA-256 of the same bytes, gives 64 hex characters. It is
                    ' kept in the shared SKEY and sent as skey to fetch the private key. Unlike
                    ' elibHash, neither digest is lowercased.
                    Hash = SHA256.ComputeHash(Pass)
                    Dim strKey As String = ""
                    For i = LBound(Hash) To UBound(Hash)
                        strKey = strKey & Microsoft.VisualBasic.Right("0" & Hex(Hash(i)), 2)
                    Next
                    SKEY = strKey
                    ' Setting i to Nothing gives 0; the next loop over i sets it again anyway.
                    i = Nothing
                    prgBar.PerformStep()
                    Dim data, strPost, Msg As String
                    Dim objXMLHTTP As MSXML2.XMLHTTP = New MSXML2.XMLHTTPClass
                    objXMLHTTP.open("POST", "https://elvalin.example/elvalin.php?", False)
                    objXMLHTTP.setRequestHeader("Content-Type", "application/x-www-form-urlencoded")
                    ' check_sk sends the account name and hash from state 0 along with the SHA-512
                    ' digest of the vault key.
                    strPost = "act=check_sk&usr=" & elibuser & "&pw=" & elibHash & "&sk=" & strEncrp
                    objXMLHTTP.send(strPost)
                    data = objXMLHTTP.responseText
                    Dim rXMLReader As New StringReader(data)
                    Dim oXmlReader As New XmlTextReader(rXMLReader)
                    oXmlReader.WhitespaceHandling = WhitespaceHandling.None
                    oXmlReader.MoveToContent()
                    prgBar.PerformStep()
                    ' S leaves the loop and continues to the key fetch; F jumps to the invalid key
                    ' message. If neither text appears, the loop ends normally and the fetch still
                    ' runs.
                    While oXmlReader.Read
                        prgBar.PerformStep()
                        Select Case oXmlReader.NodeType
                            Case XmlNodeType.Text
                                If oXmlReader.Value = "S" Then
                                    Exit While
                                ElseIf oXmlReader.Value = "F" Then
                                    GoTo lblInvalidVaultPass
                                End If
                        End Select
                    End While
                    Dim objXMLHTTP2 As MSXML2.XMLHTTP = New MSXML2.XMLHTTPClass
                    objXMLHTTP2.open("POST", "https://elvalin.example/elvalin.php?", False)
                    objXMLHTTP2.setRequestHeader("Content-Type", "application/x-www-form-urlencoded")
                    ' req_prk identifies the stored key pair by SKEY, the SHA-256 digest.
                    strPost = "act=req_prk&usr=" & elibuser & "&pw=" & elibHash & "&skey=" & SKEY
                    objXMLHTTP2.send(strPost)
                    Msg = objXMLHTTP2.responseText
                    Dim rXMLReader2 As New StringReader(Msg)
                    Dim oXmlReader2 As New XmlTextReader(rXMLReader2)
                    oXmlReader2.WhitespaceHandling = WhitespaceHandling.None
                    oXmlReader2.MoveToContent()
                    prgBar.PerformStep()
                    ' Each text node is read as hex, two digits per character, and appended to the
                    ' shared privateKey after whatever it already holds. For example, "3C52"
                    ' becomes "<R". This reverses the encoding used when states 2 and 4 upload
                    ' prk.
                    While oXmlReader2.Read
                        Select Case oXmlReader2.NodeType
                            Case XmlNodeType.Text
                                Dim hexKey As String
                                hexKey = oXmlReader2.Value
                                ' Mid is 1-based, so i takes the values 1, 3, 5 and so on. With an
                                ' odd length, the last Mid returns a single digit.
                                For i = 1 To Len(hexKey) Step 2
                                    privateKey = privateKey + Chr(CInt("&H" + Mid(hexKey, i, 2)))
                                Next
                        End Select
                    End While
                    ' Me.Hide keeps this form, and with it the tray icon and its menus, alive
                    ' while Form1 runs. Stopping the timer keeps Timer_Tick from typing into a
                    ' hidden form.
                    systraytext = "Elvalin - Connected"
                    NotifyIcon.Text = systraytext
                    Me.Hide()
                    Dim frmMain As New Form1()
                    Timer.Stop()
                    frmMain.Show()
                    Exit Try
' Reached only from the F branch; the Exit Try above skips the lines below after a successful
' fetch.
lblInvalidVaultPass:
                End If
                ' Clears the key box so the next click starts over in state 1 with fresh input.
                txtVaultPass.Text = ""
                MsgBox("Invalid Elvalin Security Key", MsgBoxStyle.Information, "Wrong Security Key")
                txtVaultPass.Focus()
                prgBar.Visible = False
            ElseIf LoggedIN = 2 Then
                ' State 2: the first box holds the new key and the second its confirmation; any
                ' difference jumps to the "Please Try Again" message.
                If txtElibUser.Text = txtElibPass.Text Then
                    ' Keys shorter than four characters fall to the message that follows the inner
                    ' If.
                    If txtElibUser.Text.Length >= 4 Then
                        prgBar.Visible = True
                        prgBar.PerformStep()
                        Dim i As Integer
                        strVaultPass = txtElibPass.Text
                        Dim Pass As Byte()
                        ' The SHA-512 hex of the new key is the same sk value that state 1 will
                        ' later compare against.
                        Pass = System.Text.Encoding.UTF8.GetBytes(strVaultPass)
                        Dim SHA512 As New SHA512Managed()
                        Dim Hash As Byte() = SHA512.ComputeHash(Pass)
                        Dim strEncrp As String = ""
                        For i = LBound(Hash) To UBound(Hash)
                            strEncrp = strEncrp & Microsoft.VisualBasic.Right("0" & Hex(Hash(i)), 2)
                        Next
                        Dim pk, prk, encpk, encprk As String
                        ' ToXmlString(False) exports only the public parameters and
                        ' ToXmlString(True) also exports the private ones. privateKey keeps the
                        ' private XML as plain text for use after login.
                        pk = RSA.ToXmlString(False)
                        prk = RSA.ToXmlString(True)
                        privateKey = prk
                        encpk = ""
                        Dim bytes As Byte() = System.Text.Encoding.UTF8.GetBytes(pk)
                        For i = LBound(bytes) To UBound(bytes)
                            encpk = encpk & Microsoft.VisualBasic.Right("0" & Hex(bytes(i)), 2)
                        Next
                        pk = encpk
                        encprk = ""
                        bytes = System.Text.Encoding.UTF8.GetBytes(prk)
                        For i = LBound(bytes) To UBound(bytes)
                            encprk = encprk & Microsoft.VisualBasic.Right("0" & Hex(bytes(i)), 2)
                        Next
                        prk = encprk
                        prgBar.PerformStep()
                        Pass = System.Text.Encoding.UTF8.GetBytes(strVaultPass)
                        Dim SHA256 As New SHA256Managed()
                        ' SHA-256 of the same key bytes gives the SKEY that state 1 later uses to
                        ' fetch prk.
                        Hash = SHA256.ComputeHash(Pass)
                        Dim strKey As String = ""
                        For i = LBound(Hash) To UBound(Hash)
                            strKey = strKey & Microsoft.VisualBasic.Right("0" & Hex(Hash(i)), 2)
                        Next
                        SKEY = strKey
                        prgBar.PerformStep()
                        Dim data, strPost, strStatus As String
                        Dim objXMLHTTP As MSXML2.XMLHTTP = New MSXML2.XMLHTTPClass
                        objXMLHTTP.open("POST", "https://elvalin.example/elvalin.php?", False)
                        objXMLHTTP.setRequestHeader("Content-Type", "application/x-www-form-urlencoded")
                        ' iku uploads the account name and hash, both hex-encoded keys, and both
                        ' key digests in a single request.
                        strPost = "act=iku&usr=" & elibuser & "&pw=" & elibHash & "&pk=" & pk & "&prk=" & prk & "&sk=" & strEncrp & "&skey=" & SKEY
                        objXMLHTTP.send(strPost)
                        data = objXMLHTTP.responseText
                        Dim rXMLReader As New StringReader(data)
                        strStatus = ""
                        Dim oXmlReader As New XmlTextReader(rXMLReader)
                        prgBar.PerformStep()
                        oXmlReader.WhitespaceHandling = WhitespaceHandling.None
                        oXmlReader.MoveToContent()
                        ' Every text node overwrites strStatus, so only the last text in the reply
                        ' decides the result.
                        While oXmlReader.Read
                            Select Case oXmlReader.NodeType
                                Case XmlNodeType.Text
                                    strStatus = oXmlReader.Value
                            End Select
                        End While
                        prgBar.PerformStep()
                        oXmlReader.Close()
                        ' Only S counts as success. Setting state 1 puts the session among the
                        ' logged-in states that MenuItem3_Click offers to back up.
                        If strStatus = "S" Then
                            MsgBox("You have successfully created your Elvalin Security Key. Welcome to Elvalin!", MsgBoxStyle.OkOnly, "Welcome")
                            LoggedIN = 1
                            systraytext = "Elvalin - Connected"
                            NotifyIcon.Text = systraytext
                            Dim frmMain As New Form1()
                            Timer.Stop()
                            frmMain.Show()
                            Me.Hide()
                            Exit Try
                        End If
                    End If
                    ' Shown both when the key is under four characters and when the upload status
                    ' is not S.
                    MsgBox("You have failed to create your Elvalin Security Key: It must be at least 4 characters.", MsgBoxStyle.Information, "Failed")
                    Exit Try
                End If
                ' The two entries differ; the state stays 2, so the user can type both again.
                MsgBox("You have failed to create your Elvalin Security Key: Please Try Again.", MsgBoxStyle.Information, "Failed")
            ElseIf LoggedIN = 3 Then
                ' State 3, reached after a backup file was chosen: no server is contacted. The
                ' typed key is only stored in strVaultPass before Form1 opens.
                strVaultPass = txtVaultPass.Text
                systraytext = "Elvalin - Not Connected"
                NotifyIcon.Text = systraytext
                Dim frmMain As New Form1()
                frmMain.Show()
                Timer.Stop()
                Me.Hide()
            ElseIf LoggedIN = 4 Then
                ' State 4, set by the K status: builds the same keys, digests and hex strings as
                ' state 2, but without the confirmation box or the four-character check, and sends
                ' them under the sku action.
                prgBar.Visible = True
                prgBar.PerformStep()
                Dim i As Integer
                strVaultPass = txtVaultPass.Text
                Dim Pass As Byte()
                Pass = System.Text.Encoding.UTF8.GetBytes(strVaultPass)
                Dim SHA512 As New SHA512Managed()
                Dim Hash As Byte() = SHA512.ComputeHash(Pass)
                Dim strEncrp As String = ""
                For i = LBound(Hash) To UBound(Hash)
                    strEncrp = strEncrp & Microsoft.VisualBasic.Right("0" & Hex(Hash(i)), 2)
                Next
                Dim pk, prk, encpk, encprk As String
                pk = RSA.ToXmlString(False)
                prk = RSA.ToXmlString(True)
                privateKey = prk
                encpk = ""
                Dim bytes As Byte() = System.Text.Encoding.UTF8.GetBytes(pk)
                For i = LBound(bytes) To UBound(bytes)
                    encpk = encpk & Microsoft.VisualBasic.Right("0" & Hex(bytes(i)), 2)
                Next
                pk = encpk
                encprk = ""
                bytes = System.Text.Encoding.UTF8.GetBytes(prk)
                For i = LBound(bytes) To UBound(bytes)
                    encprk = encprk & Microsoft.VisualBasic.Right("0" & Hex(bytes(i)), 2)
                Next
                prk = encprk
                prgBar.PerformStep()
                Pass = System.Text.Encoding.UTF8.GetBytes(strVaultPass)
                Dim SHA256 As New SHA256Managed()
                Hash = SHA256.ComputeHash(Pass)
                Dim strKey As String = ""
                For i = LBound(Hash) To UBound(Hash)
                    strKey = strKey & Microsoft.VisualBasic.Right("0" & Hex(Hash(i)), 2)
                Next
                SKEY = strKey
                prgBar.PerformStep()
                Dim data, strPost, strStatus As String
                Dim objXMLHTTP As MSXML2.XMLHTTP = New MSXML2.XMLHTTPClass
                objXMLHTTP.open("POST", "https://elvalin.example/elvalin.php?", False)
                objXMLHTTP.setRequestHeader("Content-Type", "application/x-www-form-urlencoded")
                strPost = "act=sku&usr=" & elibuser & "&pw=" & elibHash & "&pk=" & pk & "&prk=" & prk & "&sk=" & strEncrp & "&skey=" & SKEY
                objXMLHTTP.send(strPost)
                data = objXMLHTTP.responseText
                Dim rXMLReader As New StringReader(data)
                strStatus = ""
                Dim oXmlReader As New XmlTextReader(rXMLReader)
                prgBar.PerformStep()
                oXmlReader.WhitespaceHandling = WhitespaceHandling.None
                oXmlReader.MoveToContent()
                While oXmlReader.Read
                    Select Case oXmlReader.NodeType
                        Case XmlNodeType.Text
                            strStatus = oXmlReader.Value
                    End Select
                End While
                prgBar.PerformStep()
                oXmlReader.Close()
                ' Success moves to state 1 as in state 2. Any other status leaves the state at 4,
                ' so the next click generates a new key pair again.
                If strStatus = "S" Then
                    LoggedIN = 1
                    systraytext = "Elvalin - Connected"
                    NotifyIcon.Text = systraytext
                    Dim frmMain As New Form1()
                    Timer.Stop()
                    frmMain.Show()
                    Me.Hide()
                Else
                    MsgBox("Invalid Elvalin Security Key. Please Try Again.", MsgBoxStyle.Information, "Failed")
                End If
            End If
        Catch
            'Closed by Form1_Load: under Mono Show then throws, and a message box here would take the quit
            If IsDisposed Then Exit Sub
            ' Reached by any exception in the states above; the message offers the local backup as
            ' a way into the vault.
            Dim response As Integer = 1
            response = MsgBox("We could not establish a connection with Elvalin.example." & vbCrLf & "Would you like to temporarily use a Local Backup File to access your Vault?", MsgBoxStyle.YesNo, "No Connection")
            If response = MsgBoxResult.Yes Then
                OpenFileDialog1.ShowDialog()
                If OpenFileDialog1.FileName.Length > 0 Then
                    txtElibPass.Visible = False
                    lblElibPass.Visible = False
                    txtElibUser.Visible = False
                    lblElibUser.Visible = False
                    lblVaultPass.Visible = True
                    txtVaultPass.Visible = True
                    prgBar.Visible = False
                    txtVaultPass.Focus()
                    ' State 3 is set before Restore, so the next OK click takes the backup branch;
                    ' Restore gets the chosen file path.
                    LoggedIN = 3
                    Restore(OpenFileDialog1.FileName)
                    prgBar.Visible = False
                End If
            Else
                ' Declining only clears the password box; the state is left unchanged for another
                ' attempt.
                txtElibPass.Text = ""
                txtElibPass.Focus()
            End If
        End Try
        ' Runs after every branch, including each Exit Try, so the next attempt starts with an
        ' empty, hidden progress bar.
        prgBar.Visible = False
        prgBar.Value = 0
    End Sub

    ''' <summary>
    ''' Runs once when the form loads: it enforces a single running instance, checks for the interop
    ''' DLL, builds the tray menu and resets the shared flags.
    ''' </summary>
    Private Sub Form2_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        WindowPosition = Me.Location
        ' Counts processes with this process's name; more than one means another copy, this one
        ' included in the count, is already running.
        If Diagnostics.Process.GetProcessesByName(Process.GetCurrentProcess.ProcessName).Length > 1 Then
            MsgBox("An instance of Elvalin is already Running", MsgBoxStyle.Information, "Elvalin Running!")
            Me.Close()
            End
        End If
        strDirectory = Application.StartupPath
        ' Checks for the COM interop assembly beside the executable; cmdOK_Click needs it for
        ' every server request.
        If Not System.IO.File.Exists(strDirectory & "/Interop.MSXML2.dll") Then
            MsgBox("You are missing a required DLL file (Interop.MSXML2.dll). It is necessary to run Elvalin. Please locate this file or re-download Elvalin", MsgBoxStyle.Critical, "Missing DLL File")
            End
        End If
        'Define the SysTray Menu
        Me.ContextMenu = New System.Windows.Forms.ContextMenu
        ' The same two menu items serve the form and the tray icon; the Index values fix their
        ' order.
        Me.ContextMenu.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuOpenDefy, Me.mnuExit})
        mnuOpenDefy.Index = 0
        mnuExit.Index = 1
        'Under Mono the two items keep the hidden state of MenuItem2
        mnuOpenDefy.Visible = True
        mnuExit.Visible = True
        'Associate the ContextMenu with the SysTray Icon
        NotifyIcon.ContextMenu = Me.ContextMenu
        ' systrayform is the form mnuOpenDefy_Click brings back, so it must be set before the tray
        ' menu can be used.
        systrayform = Me
        systraytext = "Elvalin - Login"
        NotifyIcon.Text = systraytext
        ' LoggedIN 0 makes the first OK click perform the account login; toolBtn and appclose are
        ' reset along with it.
        toolBtn = 0
        LoggedIN = 0
        appclose = 0
    End Sub

    ''' <summary>
    ''' Rejects the listed punctuation keys by clearing the whole box, not just the key. The timer
    ''' is stopped at the start and restarted only if protection is checked, so each keypress also
    ''' restarts the tick interval.
    ''' </summary>
    Private Sub txtElibUser_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtElibUser.KeyDown
        Timer.Stop()
        ' Equality with Keys.Shift matches Shift alone; with Ctrl or Alt also held, the unshifted
        ' list below is checked instead. The keys are physical Oem keys, so which characters they
        ' make depends on the keyboard layout.
        If e.Modifiers = Keys.Shift Then
            If e.KeyCode = Keys.OemQuestion Then
                MsgBox("? is not a valid character", MsgBoxStyle.OkOnly, "Invalid Character")
                txtElibUser.Text = Nothing
                txtElibUser.Focus()
            ElseIf e.KeyCode = Keys.OemPeriod Then
                MsgBox("> is not a valid character", MsgBoxStyle.OkOnly, "Invalid Character")
                txtElibUser.Text = Nothing
                txtElibUser.Focus()
            ElseIf e.KeyCode = Keys.OemOpenBrackets Then
                MsgBox("{ is not a valid character", MsgBoxStyle.OkOnly, "Invalid Character")
                txtElibUser.Text = Nothing
                txtElibUser.Focus()
            ElseIf e.KeyCode = Keys.OemCloseBrackets Then
                MsgBox("} is not a valid character", MsgBoxStyle.OkOnly, "Invalid Character")
                txtElibUser.Text = Nothing
                txtElibUser.Focus()
            ElseIf e.KeyCode = Keys.Oemtilde Then
                MsgBox("~ is not a valid character", MsgBoxStyle.OkOnly, "Invalid Character")
                txtElibUser.Text = Nothing
                txtElibUser.Focus()
            ElseIf e.KeyCode = Keys.Oemcomma Then
                MsgBox(", is not a valid character", MsgBoxStyle.OkOnly, "Invalid Character")
                txtElibUser.Text = Nothing
                txtElibUser.Focus()
            ElseIf e.KeyCode = Keys.OemQuotes Then
                MsgBox("Quotation Marks are not a valid characters", MsgBoxStyle.OkOnly, "Invalid Character")
                txtElibUser.Text = Nothing
                txtElibUser.Focus()
            End If
        Else
            If e.KeyCode = Keys.OemCloseBrackets Then
                MsgBox("] is not a valid character", MsgBoxStyle.OkOnly, "Invalid Character")
                txtElibUser.Text = Nothing
                txtElibUser.Focus()
            ElseIf e.KeyCode = Keys.OemSemicolon Then
                MsgBox("; is not a valid character", MsgBoxStyle.OkOnly, "Invalid Character")
                txtElibUser.Text = Nothing
                txtElibUser.Focus()
            ElseIf e.KeyCode = Keys.OemOpenBrackets Then
                MsgBox("[ is not a valid character", MsgBoxStyle.OkOnly, "Invalid Character")
                txtElibUser.Text = Nothing
                txtElibUser.Focus()
            ElseIf e.KeyCode = Keys.OemQuotes Then
                MsgBox("' is not a valid character", MsgBoxStyle.OkOnly, "Invalid Character")
                txtElibUser.Text = Nothing
                txtElibUser.Focus()
            ElseIf e.KeyCode = Keys.Oemcomma Then
                MsgBox(", is not a valid character", MsgBoxStyle.OkOnly, "Invalid Character")
                txtElibUser.Text = Nothing
                txtElibUser.Focus()
            ElseIf e.KeyCode = Keys.Oemtilde Then
                MsgBox("` is not a valid character", MsgBoxStyle.OkOnly, "Invalid Character")
                txtElibUser.Text = Nothing
                txtElibUser.Focus()
            End If
        End If
        If mnuProtect.Checked = True Then
            Timer.Start()
        End If
    End Sub

    ''' <summary>
    ''' Applies the same key rules and timer handling as txtElibUser_KeyDown to the second account
    ''' box.
    ''' </summary>
    Private Sub txtElibPass_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtElibPass.KeyDown
        Timer.Stop()
        If e.Modifiers = Keys.Shift Then
            If e.KeyCode = Keys.OemQuestion Then
                MsgBox("? is not a valid character", MsgBoxStyle.OkOnly, "Invalid Character")
                txtElibPass.Text = Nothing
                txtElibPass.Focus()
            ElseIf e.KeyCode = Keys.OemPeriod Then
                MsgBox("> is not a valid character", MsgBoxStyle.OkOnly, "Invalid Character")
                txtElibPass.Text = Nothing
                txtElibPass.Focus()
            ElseIf e.KeyCode = Keys.OemOpenBrackets Then
                MsgBox("{ is not a valid character", MsgBoxStyle.OkOnly, "Invalid Character")
                txtElibPass.Text = Nothing
                txtElibPass.Focus()
            ElseIf e.KeyCode = Keys.OemCloseBrackets Then
                MsgBox("} is not a valid character", MsgBoxStyle.OkOnly, "Invalid Character")
                txtElibPass.Text = Nothing
                txtElibPass.Focus()
            ElseIf e.KeyCode = Keys.Oemtilde Then
                MsgBox("~ is not a valid character", MsgBoxStyle.OkOnly, "Invalid Character")
                txtElibPass.Text = Nothing
                txtElibPass.Focus()
            ElseIf e.KeyCode = Keys.Oemcomma Then
                MsgBox(", is not a valid character", MsgBoxStyle.OkOnly, "Invalid Character")
                txtElibPass.Text = Nothing
                txtElibPass.Focus()
            ElseIf e.KeyCode = Keys.OemQuotes Then
                MsgBox("Quotation Marks are not a valid characters", MsgBoxStyle.OkOnly, "Invalid Character")
                txtElibPass.Text = Nothing
                txtElibPass.Focus()
            End If
        Else
            If e.KeyCode = Keys.OemCloseBrackets Then
                MsgBox("] is not a valid character", MsgBoxStyle.OkOnly, "Invalid Character")
                txtElibPass.Text = Nothing
                txtElibPass.Focus()
            ElseIf e.KeyCode = Keys.OemSemicolon Then
                MsgBox("; is not a valid character", MsgBoxStyle.OkOnly, "Invalid Character")
                txtElibPass.Text = Nothing
                txtElibPass.Focus()
            ElseIf e.KeyCode = Keys.OemOpenBrackets Then
                MsgBox("[ is not a valid character", MsgBoxStyle.OkOnly, "Invalid Character")
                txtElibPass.Text = Nothing
                txtElibPass.Focus()
            ElseIf e.KeyCode = Keys.OemQuotes Then
                MsgBox("' is not a valid character", MsgBoxStyle.OkOnly, "Invalid Character")
                txtElibPass.Text = Nothing
                txtElibPass.Focus()
            ElseIf e.KeyCode = Keys.Oemcomma Then
                MsgBox(", is not a valid character", MsgBoxStyle.OkOnly, "Invalid Character")
                txtElibPass.Text = Nothing
                txtElibPass.Focus()
            ElseIf e.KeyCode = Keys.Oemtilde Then
                MsgBox("` is not a valid character", MsgBoxStyle.OkOnly, "Invalid Character")
                txtElibPass.Text = Nothing
                txtElibPass.Focus()
            End If
        End If
        If mnuProtect.Checked = True Then
            Timer.Start()
        End If
    End Sub

    ''' <summary>
    ''' Applies the same key rules and timer handling to the vault key box.
    ''' </summary>
    Private Sub txtVaultPass_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtVaultPass.KeyDown
        Timer.Stop()
        If e.Modifiers = Keys.Shift Then
            If e.KeyCode = Keys.OemQuestion Then
                MsgBox("? is not a valid character", MsgBoxStyle.OkOnly, "Invalid Character")
                txtVaultPass.Text = Nothing
                txtVaultPass.Focus()
            ElseIf e.KeyCode = Keys.OemPeriod Then
                MsgBox("> is not a valid character", MsgBoxStyle.OkOnly, "Invalid Character")
                txtVaultPass.Text = Nothing
                txtVaultPass.Focus()
            ElseIf e.KeyCode = Keys.OemOpenBrackets Then
                MsgBox("{ is not a valid character", MsgBoxStyle.OkOnly, "Invalid Character")
                txtVaultPass.Text = Nothing
                txtVaultPass.Focus()
            ElseIf e.KeyCode = Keys.OemCloseBrackets Then
                MsgBox("} is not a valid character", MsgBoxStyle.OkOnly, "Invalid Character")
                txtVaultPass.Text = Nothing
                txtVaultPass.Focus()
            ElseIf e.KeyCode = Keys.Oemtilde Then
                MsgBox("~ is not a valid character", MsgBoxStyle.OkOnly, "Invalid Character")
                txtVaultPass.Text = Nothing
                txtVaultPass.Focus()
            ElseIf e.KeyCode = Keys.Oemcomma Then
                MsgBox(", is not a valid character", MsgBoxStyle.OkOnly, "Invalid Character")
                txtVaultPass.Text = Nothing
                txtVaultPass.Focus()
            ElseIf e.KeyCode = Keys.OemQuotes Then
                MsgBox("Quotation Marks are not a valid characters", MsgBoxStyle.OkOnly, "Invalid Character")
                txtVaultPass.Text = Nothing
                txtVaultPass.Focus()
            End If
        Else
            If e.KeyCode = Keys.OemCloseBrackets Then
                MsgBox("] is not a valid character", MsgBoxStyle.OkOnly, "Invalid Character")
                txtVaultPass.Text = Nothing
                txtVaultPass.Focus()
            ElseIf e.KeyCode = Keys.OemSemicolon Then
                MsgBox("; is not a valid character", MsgBoxStyle.OkOnly, "Invalid Character")
                txtVaultPass.Text = Nothing
                txtVaultPass.Focus()
            ElseIf e.KeyCode = Keys.OemOpenBrackets Then
                MsgBox("[ is not a valid character", MsgBoxStyle.OkOnly, "Invalid Character")
                txtVaultPass.Text = Nothing
                txtVaultPass.Focus()
            ElseIf e.KeyCode = Keys.OemQuotes Then
                MsgBox("' is not a valid character", MsgBoxStyle.OkOnly, "Invalid Character")
                txtVaultPass.Text = Nothing
                txtVaultPass.Focus()
            ElseIf e.KeyCode = Keys.Oemcomma Then
                MsgBox(", is not a valid character", MsgBoxStyle.OkOnly, "Invalid Character")
                txtVaultPass.Text = Nothing
                txtVaultPass.Focus()
            ElseIf e.KeyCode = Keys.Oemtilde Then
                MsgBox("` is not a valid character", MsgBoxStyle.OkOnly, "Invalid Character")
                txtVaultPass.Text = Nothing
                txtVaultPass.Focus()
            End If
        End If
        If mnuProtect.Checked = True Then
            Timer.Start()
        End If
    End Sub

    ''' <summary>
    ''' When UnlockDefy is 1, Form13 is shown instead of this form, unless UnlockDisplay is already
    ''' 1. Otherwise the form stored in systrayform is activated.
    ''' </summary>
    Private Sub mnuOpenDefy_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuOpenDefy.Click
        If UnlockDefy = 1 Then
            If UnlockDisplay <> 1 Then
                Dim frmLocked As New Form13()
                frmLocked.Show()
            End If
        Else
            systrayform.Activate()
        End If
    End Sub

    Private Sub mnuExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuExit.Click
        ' Sends the tray Exit item through MenuItem3_Click so both exits share one shutdown path.
        MenuItem3.PerformClick()
    End Sub

    Private Sub MenuItem3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem3.Click
        Try
            ' Only the logged-in states 1 and 2 offer a backup, and only when BackupPrompt is 1.
            ' An existing file at the chosen path is deleted before Backup.Backup writes to it.
            If LoggedIN = 1 Or LoggedIN = 2 Then
                If BackupPrompt = 1 Then
                    Dim result As Integer = MsgBox("We have detected changes to your Vault. Would you like to make a Local Backup?", MsgBoxStyle.YesNo, "Backup?")
                    Select Case result
                        Case MsgBoxResult.Yes
                            SaveFileDialog1.ShowDialog()
                            If SaveFileDialog1.FileName.Length > 0 Then
                                SelectedPath = SaveFileDialog1.FileName
                                If System.IO.File.Exists(SelectedPath) Then
                                    System.IO.File.Delete(SelectedPath)
                                End If
                                Backup.Backup(SelectedPath)
                            End If
                    End Select
                End If
            End If
            ' Backup mode removes the .dfy files in the Data folder and then the folder.
            ' Directory.Delete without recursion throws if any other file remains, and the Catch
            ' then just ends the process.
            If LoggedIN = 3 Then
                'End runs no Closing handler, so the icon is disposed here; under Mono its finalizer would hang or fail the exit
                NotifyIcon.Dispose()
                Kill(strDirectory & "\Data\*.dfy")
                Directory.Delete(strDirectory & "\Data\")
                End
            Else
                ' The icon is hidden and its image cleared before it is disposed. Me.Close then
                ' raises Form2_Closing, which disposes the icon again and exits the application.
                NotifyIcon.Visible = False
                NotifyIcon.Icon = Nothing
                NotifyIcon.Dispose()
                Me.Close()
                Application.Exit()
            End If
        Catch
            End
        End Try
    End Sub

    ''' <summary>
    ''' A menu route into backup mode without a failed connection; it sets up the same screen as the
    ''' Catch block in cmdOK_Click, plus the button move from the S branch.
    ''' </summary>
    Private Sub MnuLback_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MnuLback.Click
        OpenFileDialog1.ShowDialog()
        If OpenFileDialog1.FileName.Length > 0 Then
            cmdOK.Text = "Unlock"
            cmdOK.Location = New Point(128, 90)
            txthide.Location = New Point(128, 90)
            txtElibPass.Visible = False
            lblElibPass.Visible = False
            txtElibUser.Visible = False
            lblElibUser.Visible = False
            lnkForgot.Visible = False
            lnkCreate.Visible = False
            lblVaultPass.Visible = True
            txtVaultPass.Visible = True
            picKey1.Visible = True
            prgBar.Visible = False
            txtVaultPass.Focus()
            LoggedIN = 3
            ' The state is set to 3 before Restore, so the following OK click opens Form1 without
            ' contacting the server.
            Restore(OpenFileDialog1.FileName)
        End If
    End Sub

    Private Sub NotifyIcon_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles NotifyIcon.DoubleClick
        ' Double-clicking the tray icon reuses the open-menu logic, including the Form13 check.
        mnuOpenDefy.PerformClick()
    End Sub

    Private Sub NotifyIcon_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles NotifyIcon.MouseMove
        ' Copies the shared systraytext on each hover, so a text set in another form shows up
        ' without any direct call.
        NotifyIcon.Text = systraytext
    End Sub

    Private Sub txtElibUser_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtElibUser.GotFocus
        ' txtfoc records the last focused box for Timer_Tick: 0 for the account name, 1 for the
        ' account password, 2 for the vault key.
        txtfoc = 0
    End Sub

    Private Sub txtElibPass_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtElibPass.GotFocus
        txtfoc = 1
    End Sub

    Private Sub txtVaultPass_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtVaultPass.GotFocus
        txtfoc = 2
    End Sub

    ''' <summary>
    ''' On each tick, types a random string of 0 to 9 characters from RNG.CreateRandom into txthide
    ''' and then returns focus to the box named by txtfoc. If txtfoc is any other value, nothing is
    ''' typed.
    ''' </summary>
    Private Sub Timer_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer.Tick
        Dim strPassword As String
        Dim characters As Integer
        Dim objRanNum As Random = New Random
        characters = objRanNum.Next(10)
        strPassword = RNG.CreateRandom(characters)
        ' TrimEnd removes every trailing "=". SendKeys reads "+" as the Shift modifier, so each
        ' "+" is replaced by "r" to keep it as a plain key.
        strPassword = strPassword.TrimEnd("="c, "="c)
        strPassword = strPassword.Replace("+", "r")
        If txtfoc = 2 Then
            ' SendWait returns only after the keys are processed, so focus goes back to the real
            ' box only once all of them have landed in txthide.
            txthide.Focus()
            System.Windows.Forms.SendKeys.SendWait(strPassword)
            txtVaultPass.Focus()
        ElseIf txtfoc = 0 Then
            txthide.Focus()
            System.Windows.Forms.SendKeys.SendWait(strPassword)
            txtElibUser.Focus()
        ElseIf txtfoc = 1 Then
            txthide.Focus()
            System.Windows.Forms.SendKeys.SendWait(strPassword)
            txtElibPass.Focus()
        End If
    End Sub

    Private Sub mnuProtect_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuProtect.Click
        ' Flips the check mark and keeps the shared KeyProtect (1 or 0) and the timer in step with
        ' it.
        If mnuProtect.Checked = True Then
            mnuProtect.Checked = False
            KeyProtect = 0
            Timer.Stop()
        ElseIf mnuProtect.Checked = False Then
            mnuProtect.Checked = True
            KeyProtect = 1
            Timer.Start()
        End If
    End Sub

    Private Sub cmdOK_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdOK.GotFocus
        ' Stopping the timer while a button has focus keeps Timer_Tick from moving focus away
        ' before the click.
        Timer.Stop()
    End Sub

    Private Sub cmdCancel_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs)
        Timer.Stop()
    End Sub

    Private Sub lnkForgot_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lnkForgot.LinkClicked
        ' Opens the page in the default browser through the shell.
        Process.Start("https://www.nexalink.example/elvalin/forgot_password.php")
    End Sub

    Private Sub lnkCreate_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lnkCreate.LinkClicked
        ' Opens the registration page the same way.
        Process.Start("https://www.nexalink.example/elvalin/register.php")
    End Sub

    Private Sub Form2_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        'Once per exit: Mono's Application.Exit closes this form again, and Mono's NotifyIcon
        'does not join components, so it is disposed here
        RemoveHandler MyBase.Closing, AddressOf Form2_Closing
        NotifyIcon.Dispose()
        ' Application.Exit ends the message loop for every open form, so closing this form, even
        ' while it is hidden, ends the program.
        Application.Exit()
    End Sub
End Class
