' The Vault tool of Form1 with Form3 and Form13, local backups through Form1 and Form2
Public Class VaultTests
    Implements IDisposable

    ''' <summary>
    ''' Field initializers run in order, so the service exists before SignIn on the next line uses
    ''' it.
    ''' </summary>
    Private ReadOnly Svc As New Service()
    ''' <summary>
    ''' Every test starts signed in with the key "vault key", and the vault starts empty.
    ''' </summary>
    Private Main As Form1 = SignIn("alice", "alice123", "vault key")

    ' Add... on the Vault tab, then the Form3 fields as a user fills them in
    Private Function AddIdentity(descr As String, user As String, pass As String, url As String, Optional verify As String = Nothing) As Dialogs
        ' Started before the Add button is pressed, so it captures the messages of the whole add.
        Dim d As New Dialogs()
        Press(Main.cmdAdd)
        Dim add As Form3 = OpenForm(Of Form3)()
        add.txtDesc.Text = descr
        add.txtUser.Text = user
        add.txtPass.Text = pass
        ' Without `verify`, the repeat field gets the same password, so only the mismatch case
        ' passes one.
        add.txtPassVerify.Text = If(verify, pass)
        add.txtWebsite.Text = url
        Press(add.cmdAdd)
        d.Dispose()
        ' Form3 may already be closed after a successful add; disposing it again is avoided.
        If Not add.IsDisposed Then add.Dispose()
        ' The list on Form1 is reloaded by its Activated handler, which is fired here because the
        ' test never activates the window.
        Fire(Main, "Form1_Activated")
        Return d
    End Function

    Private Sub SelectIdentity(descr As String)
        ' Setting the selection alone does not fill the detail fields; the MouseUp handler fired
        ' next loads them.
        Main.cmbusernames.SelectedItem = descr
        Fire(Main, "cmbusernames_MouseUp", New MouseEventArgs(MouseButtons.Left, 1, 5, 5, 0))
    End Sub

    <Fact>
    Public Sub SelectingAnIdentityShowsItsUsernameAndPassword()
        AddIdentity("Mail", "alice.m", "p4ssw0rd", "https://mail.test")
        AddIdentity("Bank", "alice.b", "s3cret99", "")
        Assert.Equal({"Mail", "Bank"}, Main.cmbusernames.Items.Cast(Of String)().ToArray())

        SelectIdentity("Mail")
        Assert.Equal("alice.m", Main.txtUser.Text)
        Assert.Equal("p4ssw0rd", Main.txtPassword.Text)
        ' The password is masked by default.
        Assert.Equal("*"c, Main.txtPassword.PasswordChar)
        ' The website button shows only for an identity that has a URL; Bank below has none.
        Assert.True(Main.cmdWebsite.Visible)
        Main.chkHide.Checked = False
        ' Clearing chkHide removes the mask, and ChrW(0) means no mask character.
        Assert.Equal(ChrW(0), Main.txtPassword.PasswordChar)
        Press(Main.cmdClipboard)
        Assert.Equal("p4ssw0rd", Clipboard.GetText())

        SelectIdentity("Bank")
        Assert.Equal("alice.b", Main.txtUser.Text)
        Assert.False(Main.cmdWebsite.Visible)
    End Sub

    <Fact>
    Public Sub AddingAnIdentityKeepsTheFormsRules()
        Assert.Contains("at least two characters", AddIdentity("M", "u", "pass1", "").Texts)
        Assert.Contains("Invalid URL", AddIdentity("Mail", "u", "pass1", "mail.test").Texts)
        Assert.Contains("Your passwords do not match", AddIdentity("Mail", "u", "pass1", "", "pass2").Texts)
        Assert.Contains("You must enter a Username!", AddIdentity("Mail", "", "pass1", "").Texts)
        ' A refused add leaves the list empty.
        Assert.Empty(Main.cmbusernames.Items)

        ' A request that the service refuses, as for an expired session, adds nothing
        Dim session As String = Module1.SKEY
        ' An unknown session key makes the service refuse the request; the real key is restored
        ' straight after.
        Module1.SKEY = "expired"
        Assert.Contains("You will need to login again.", AddIdentity("Mail", "u", "pass1", "").Texts)
        Module1.SKEY = session
        Assert.Empty(Main.cmbusernames.Items)

        Assert.Empty(AddIdentity("Mail", "u", "pass1", "www.mail.test").Texts)
        ' The description must be unique, whatever the other fields hold.
        Assert.Contains("An identity already exists with this Description", AddIdentity("Mail", "v", "pass2", "").Texts)
        Assert.Equal({"Mail"}, Main.cmbusernames.Items.Cast(Of String)().ToArray())

        Press(Main.cmdAdd)
        Dim add As Form3 = OpenForm(Of Form3)()
        add.cmbRand.SelectedItem = "12"
        ' The length picked in cmbRand sets the generated password's length, and both password
        ' fields receive it.
        Press(add.cmdRandom)
        Assert.Equal(12, add.txtPass.Text.Length)
        Assert.Equal(add.txtPass.Text, add.txtPassVerify.Text)
    End Sub

    <Fact>
    Public Sub EditingAnIdentityAsksForTheKeyAndSavesIt()
        AddIdentity("Mail", "alice.m", "p4ssw0rd", "")
        SelectIdentity("Mail")
        Press(Main.cmdEdit)
        ' Editing first asks for the security key; a wrong key shows a message and opens no edit
        ' form.
        Assert.Contains("Invalid Elvalin Security Key", EnterKey("wrong key").Texts)
        Assert.Null(OpenForm(Of Form3)())
        EnterKey("vault key")

        Dim edit As Form3 = OpenForm(Of Form3)()
        Assert.Equal("alice.m", edit.txtUser.Text)
        Assert.Equal("p4ssw0rd", edit.txtPass.Text)
        ' The same Form3 serves for editing, with its add button relabelled Save.
        Assert.Equal("Save", edit.cmdAdd.Text)
        edit.txtDesc.Text = "Webmail"
        edit.txtUser.Text = "alice.w"
        ' The messages of the save are captured and discarded.
        Using New Dialogs()
            Press(edit.cmdAdd)
        End Using
        Fire(Main, "Form1_Activated")
        ' The edited identity replaces the old one under its new description rather than adding a
        ' second entry.
        Assert.Equal({"Webmail"}, Main.cmbusernames.Items.Cast(Of String)().ToArray())
        SelectIdentity("Webmail")
        Assert.Equal("alice.w", Main.txtUser.Text)
    End Sub

    <Fact>
    Public Sub RemovingAnIdentityAsksForTheKey()
        AddIdentity("Mail", "alice.m", "p4ssw0rd", "")
        AddIdentity("Bank", "alice.b", "s3cret99", "")
        Using d As New Dialogs()
            Press(Main.cmdDelete)
            ' Nothing is removed without a selection.
            Assert.Contains("You must Select an Identity to Remove", d.Texts)
        End Using
        SelectIdentity("Mail")
        Press(Main.cmdDelete)
        ' Removing asks for the key the same way editing does.
        EnterKey("vault key")
        Fire(Main, "Form1_Activated")
        Assert.Equal({"Bank"}, Main.cmbusernames.Items.Cast(Of String)().ToArray())
    End Sub

    <Fact>
    Public Sub EditAfterACancelledRemoveAndABackupOfTheEmptiedVault()
        AddIdentity("Mail", "alice.m", "p4ssw0rd", "")
        SelectIdentity("Mail")
        Press(Main.cmdDelete)
        ' Cancelling the key prompt stops the removal.
        Press(OpenForm(Of Form13)().cmdCancel)
        Press(Main.cmdEdit)
        EnterKey("vault key")
        Assert.Equal("alice.m", OpenForm(Of Form3)().txtUser.Text)
        ' Closing the edit form without saving leaves the identity as it was.
        OpenForm(Of Form3)().Dispose()
        Fire(Main, "Form1_Activated")
        Assert.Equal({"Mail"}, Main.cmbusernames.Items.Cast(Of String)().ToArray())

        Press(Main.cmdDelete)
        EnterKey("vault key")
        Fire(Main, "Form1_Activated")
        Dim file As String = IO.Path.Combine(TempDir(), "empty.bak")
        ' The dialog receives this path as the backup file to save.
        Using New Dialogs(file)
            Main.MenuItem6.PerformClick()
        End Using
        OpenBackup(file, "vault key")
        ' A backup taken after the last identity was removed still opens, with an empty list.
        Assert.Empty(OpenForm(Of Form1)().cmbusernames.Items)
    End Sub

    ' File -> Create Local Backup..., then the login window's File -> Open Local Backup
    Private Function MakeBackup() As String
        AddIdentity("Mail", "alice.m", "p4ssw0rd", "https://mail.test")
        AddIdentity("Bank", "alice.b", "s3cret99", "")
        ' Every caller writes to this same file name in TempDir.
        Dim file As String = IO.Path.Combine(TempDir(), "vault.bak")
        Using d As New Dialogs(file)
            Main.MenuItem6.PerformClick()
            ' The captured texts must show the success message before the path is returned.
            Assert.Contains("Backup Created Successfully!", d.Texts)
        End Using
        Return file
    End Function

    Private Function OpenBackup(file As String, key As String) As Dialogs
        ' Opening a backup starts from a fresh session and a new login window, as at program
        ' start.
        NewSession()
        Dim login As New Form2()
        ' Supplies the backup path to the file dialog opened by the menu item.
        Dim d As New Dialogs(file)
        login.MnuLback.PerformClick()
        ' The backup key goes into the vault-pass field, the same field as a later sign-in.
        login.txtVaultPass.Text = key
        Press(login.cmdOK)
        d.Dispose()
        Return d
    End Function

    <Fact>
    Public Sub ALocalBackupHoldsEveryIdentityEncrypted()
        Dim file As String = MakeBackup()
        Dim text As String = IO.File.ReadAllText(file)
        ' The file holds one non-empty line per identity: two here, for Mail and Bank.
        Assert.Equal(2, text.Split({vbCrLf}, StringSplitOptions.RemoveEmptyEntries).Length)
        Assert.DoesNotContain("alice.m", text)
        ' Neither the username nor the password appears in the file as plain text.
        Assert.DoesNotContain("p4ssw0rd", text)

        ' A cancelled save leaves the last backup as it was
        AddIdentity("Shop", "alice.s", "sh0pping", "")
        Using d As New Dialogs("Cancel")
            Main.MenuItem6.PerformClick()
            ' With "Cancel" as the dialog reply, no success message appears and the file is not
            ' rewritten.
            Assert.Empty(d.Texts)
        End Using
        Assert.Equal(text, IO.File.ReadAllText(file))
    End Sub

    <Fact>
    Public Sub ALocalBackupOpensTheOfflineVaultWithTheKey()
        Dim file As String = MakeBackup()
        Assert.Empty(OpenBackup(file, "vault key").Texts)
        ' State 3 means the vault was opened from a local backup rather than through the service.
        Assert.Equal(3, Module1.LoggedIN)
        ' Opening the backup writes the identities into the Data folder under the program
        ' directory.
        Assert.True(IO.File.Exists(IO.Path.Combine(Module1.strDirectory, "Data", "2.dfy")))
        Main = OpenForm(Of Form1)()
        Assert.Equal({"Mail", "Bank"}, Main.cmbusernames.Items.Cast(Of String)().ToArray())
        ' Adding is turned off while working from a backup.
        Assert.False(Main.cmdAdd.Enabled)
        SelectIdentity("Mail")
        Assert.Equal("alice.m", Main.txtUser.Text)
        Assert.Equal("p4ssw0rd", Main.txtPassword.Text)
        ' Selecting an identity also stores its URL in Module1.strGWebsite.
        Assert.Equal("https://mail.test", Module1.strGWebsite)
        Assert.True(Main.cmdWebsite.Visible)

        ' A damaged local file is refused, and the others still open, by mouse and by key
        IO.File.WriteAllText(IO.Path.Combine(Module1.strDirectory, "Data", "1.dfy"), """damaged""")
        Dim mouse As New MouseEventArgs(MouseButtons.Left, 1, 5, 5, 0), key As New KeyEventArgs(Keys.Down)
        For Each handler As String In {"cmbusernames_MouseUp", "cmbusernames_KeyUp"}
            ' Both arguments are cast to EventArgs so that the two branches of If share one type.
            Dim args As EventArgs = If(handler.EndsWith("MouseUp"), CType(mouse, EventArgs), key)
            ' Clearing the field first lets the check below prove that Bank was really loaded.
            Main.txtUser.Text = ""
            Using d As New Dialogs()
                Main.cmbusernames.SelectedItem = "Mail"
                Fire(Main, handler, args)
                Main.cmbusernames.SelectedItem = "Bank"
                Fire(Main, handler, args)
                ' Only the damaged entry gives a message, and it is the same text used when the
                ' service cannot be reached.
                Assert.Equal("Could Not Establish Connection with Elvalin.example. You will need to login again.", d.Texts)
            End Using
            Assert.Equal("alice.b", Main.txtUser.Text)
        Next
    End Sub

    <Fact>
    Public Sub AWrongKeyForALocalBackupEndsTheProgram()
        Dim file As String = MakeBackup()
        NewSession()
        ' A new login window is started as the running program, so RunsToTheEnd can tell whether
        ' the program ends.
        Login = New Form2()
        Start(Login)
        Using d As New Dialogs(file)
            Assert.True(RunsToTheEnd(Sub()
                                         Login.MnuLback.PerformClick()
                                         Login.txtVaultPass.Text = "other key"
                                         Press(Login.cmdOK)
                                     End Sub), "The program went on running after: " & d.Texts)
            ' Exactly two messages appear, the general error first and then the message about the
            ' key.
            Assert.Equal(2, d.Seen.Count)
            Assert.Equal("There was an error opening Elvalin. Elvalin will now close.", d.Seen(0))
            Assert.Contains("Incorrect Elvalin Security Key for your Backup File", d.Seen(1))
        End Using
        ' Ending the program also disposes the login window.
        Assert.True(Login.IsDisposed)
    End Sub

    <Fact>
    Public Sub AReloadThatCannotReachTheServiceSaysSoOnce()
        ' The Activated handler is set to reload, while the service is made unreachable.
        Module1.lostFoc = 1
        Svc.Reachable = False
        ' Closing the message box activates the main window again
        Dim again As Dialogs = Nothing
        ' Closing the first message fires Activated again while a second Dialogs listens, which is
        ' the same order a real window goes through.
        Using d As New Dialogs() With {.OnClose = Sub()
                                                      again = New Dialogs()
                                                      Fire(Main, "Form1_Activated")
                                                      again.Dispose()
                                                  End Sub}
            Fire(Main, "Form1_Activated")
            Assert.Equal("Could Not Establish Connection: Try Again.", d.Texts)
        End Using
        ' The second activation shows nothing, so the failure is reported only once.
        Assert.Empty(again.Seen)
        ' lostFoc is still 1 after both activations.
        Assert.Equal(1, Module1.lostFoc)
    End Sub

    <Fact>
    Public Sub ToolbarAndJumpToShowTheirTabs()
        ' Returns the names of the tab pages that are currently shown, joined with commas.
        Dim tabs = Function() String.Join(",", Main.TabControl1.TabPages.Cast(Of TabPage)().Select(Function(t) t.Name))
        ' The toolbar is read from the private field "_ToolBar", and clicking button i is
        ' simulated through its handler.
        Dim toolbar = Sub(i As Integer) Fire(Main, "ToolBar_ButtonClick", New ToolBarButtonClickEventArgs(Field(Of ToolBar)(Main, "_ToolBar").Buttons(i)))
        ' Toolbar buttons 0 to 4 each replace the shown pages with their tool's tabs: the vault,
        ' file encryption, email, RSS, and pals.
        toolbar(1)
        Assert.Equal("tabFileEncryption,tabFileDecryption", tabs())
        toolbar(2)
        Assert.Equal("tabEmailEncrypt,tabEmailDecrypt", tabs())
        toolbar(3)
        Assert.Equal("tabRSS,tabSendCrypto", tabs())
        toolbar(4)
        Assert.Equal("tabPals", tabs())
        toolbar(0)
        Assert.Equal("tabVault", tabs())

        ' Menu items 14, 15, 16, 19 and 20 show the same tabs as toolbar buttons 0, 1, 2, 3 and 4.
        Main.MenuItem15.PerformClick()
        Assert.Equal("tabFileEncryption,tabFileDecryption", tabs())
        Main.MenuItem16.PerformClick()
        Assert.Equal("tabEmailEncrypt,tabEmailDecrypt", tabs())
        Main.MenuItem19.PerformClick()
        Assert.Equal("tabRSS,tabSendCrypto", tabs())
        Main.MenuItem20.PerformClick()
        Assert.Equal("tabPals", tabs())
        Main.MenuItem14.PerformClick()
        Assert.Equal("tabVault", tabs())

        AddIdentity("Mail", "alice.m", "p4ssw0rd", "")
        Main.cmbusernames.Items.Clear()
        ' MenuItem17 refills the list from the vault after it was cleared by hand.
        Main.MenuItem17.PerformClick()
        Assert.Equal({"Mail"}, Main.cmbusernames.Items.Cast(Of String)().ToArray())
    End Sub

    ' Each tool's buttons on each of its tabs lie inside the main window that Form1_Load sizes
    <Fact>
    Public Sub EveryToolShowsItsButtonsInsideTheMainWindow()
        ' The client area is taken in screen coordinates so that it can be compared with each
        ' button's screen rectangle.
        Dim window As Drawing.Rectangle = Main.RectangleToScreen(Main.ClientRectangle)
        Dim outside As New List(Of String)
        For Each tool As ToolBarButton In Field(Of ToolBar)(Main, "_ToolBar").Buttons
            Fire(Main, "ToolBar_ButtonClick", New ToolBarButtonClickEventArgs(tool))
            For Each page As TabPage In Main.TabControl1.TabPages
                Main.TabControl1.SelectedTab = page
                ' Processes pending messages so the selected page lays out its controls before
                ' they are measured.
                Application.DoEvents()
                ' Hidden buttons are skipped; any visible button that is not fully inside the
                ' window is recorded by name.
                outside.AddRange(Buttons(page).Where(Function(b) b.Visible AndAlso Not window.Contains(b.RectangleToScreen(b.ClientRectangle))).Select(Function(b) b.Name))
            Next
        Next
        Assert.Empty(outside)
    End Sub

    Private Function Buttons(parent As Control) As IEnumerable(Of Button)
        ' Collects the parent's own buttons, then recurses into every child control, so buttons
        ' nested inside panels or group boxes are included once each.
        Return parent.Controls.OfType(Of Button)().Concat(parent.Controls.Cast(Of Control)().SelectMany(Function(c) Buttons(c)))
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        Svc.Dispose()
    End Sub
End Class
