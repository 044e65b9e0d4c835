' Settings, sending encrypted email, updates, locking and the rest of the menus
Public Class SettingsTests
    Implements IDisposable

    ''' <summary>
    ''' A new service per test, since xUnit builds a new instance of the class for each test.
    ''' </summary>
    Private ReadOnly Svc As Service
    Private Main As Form1

    ''' <summary>
    ''' Every test starts signed in as alice with the Security Key "alice key".
    ''' </summary>
    Public Sub New()
        ' The service reports 1.0.0.0, the program's own version
        Svc = New Service("1.0.0.0")
        Main = SignIn("alice", "alice123", "alice key")
    End Sub

    ''' <summary>
    ''' MenuItem11 opens Form5. Its three boxes take the current key, the new key and the new key
    ''' again. The function returns the joined box texts.
    ''' </summary>
    Private Function ChangeKey(current As String, newKey As String, verify As String) As String
        Using d As New Dialogs()
            Main.MenuItem11.PerformClick()
            Dim change As Form5 = OpenForm(Of Form5)()
            change.txtVerify.Text = current
            change.txtNewPass.Text = newKey
            change.txtVerifyNew.Text = verify
            Press(change.cmdOK)
            Return d.Texts
        End Using
    End Function

    <Fact>
    Public Sub ChangingTheSecurityKey()
        ' EndsWith is used because any earlier box texts come first in the joined string.
        Assert.EndsWith("Incorrect Vault Password", ChangeKey("wrong", "new key", "new key"))
        Assert.EndsWith("Re-Enter Your New Vault Password", ChangeKey("alice key", "new key", "new kee"))
        ' A four-character key is refused even when both entries match.
        Assert.EndsWith("Re-Enter Your New Vault Password", ChangeKey("alice key", "four", "four"))
        ' With the service out of reach the key stays as it was, and the form is there for a retry
        Svc.Reachable = False
        Assert.EndsWith("Could Not Establish Connection: Try Again.", ChangeKey("alice key", "new key", "new key"))
        Svc.Reachable = True
        ' The Form5 left open by the failed try still holds the typed values, so pressing OK alone
        ' retries the change.
        Dim change As Form5 = OpenForm(Of Form5)()
        Assert.True(change.txtVerify.Visible AndAlso change.Label3.Visible)
        Using d As New Dialogs()
            Press(change.cmdOK)
            Assert.Equal("You have successfully changed your Elvalin Security Key.", d.Texts)
        End Using
        ' SignIn returns Nothing when no Form1 opens, so the old key no longer signs in and the
        ' new one does.
        Assert.Null(SignIn("alice", "alice123", "alice key"))
        Assert.NotNull(SignIn("alice", "alice123", "new key"))
    End Sub

    <Fact>
    Public Sub AlwaysOnTopHoldsAtTheNextSignIn()
        ' Each click flips both the menu check and TopMost. The setting carries over to the next
        ' sign-in until it is clicked off.
        Main.mnuTop.PerformClick()
        Assert.True(Main.mnuTop.Checked)
        Assert.True(Main.TopMost)
        Main = SignIn("alice", "alice123", "alice key")
        Assert.True(Main.mnuTop.Checked)
        Assert.True(Main.TopMost)
        Main.mnuTop.PerformClick()
        Main = SignIn("alice", "alice123", "alice key")
        Assert.False(Main.TopMost)
    End Sub

    <Fact>
    Public Sub ResettingTheEmailKeysDeletesTheCryptoGrams()
        MakePals()
        Main = SignIn("alice", "alice123", "alice key")
        SendGram(Main, "hello")
        Main = SignIn("bob", "bob12345", "bob key")
        Assert.Equal(1, Main.lstviewcrypto.Items.Count)
        ' The email/CryptoGram private key is kept so the one loaded after the reset can be
        ' compared with it.
        Dim oldKey As String = Module1.privateKey

        ' "Yes" answers the confirmation. The reset then waits in Form13 for the Security Key,
        ' which EnterKey gives.
        Using New Dialogs("Yes")
            Main.mnuResetKeys.PerformClick()
        End Using
        Assert.Equal("You have successfully reset your Email/CryptoGram Encryption Keys.", EnterKey("bob key").Texts)
        Main = SignIn("bob", "bob12345", "bob key")
        ' The reset removed bob's waiting CryptoGram, and the next sign-in loads a different
        ' private key.
        Assert.Equal(0, Main.lstviewcrypto.Items.Count)
        Assert.NotEqual(oldKey, Module1.privateKey)
    End Sub

    ''' <summary>
    ''' Opens Form15 from mnuEmail, fills in the server and address, and presses OK. If OK left the
    ''' form open it is disposed, so the next OpenForm finds a new one. Returns "" when no box
    ''' appeared.
    ''' </summary>
    Private Function ConfigureEmail(server As String, address As String) As String
        Using d As New Dialogs()
            Main.mnuEmail.PerformClick()
            Dim settings As Form15 = OpenForm(Of Form15)()
            settings.txtSMTP.Text = server
            settings.txtEmail.Text = address
            Press(settings.cmdOK)
            If Not settings.IsDisposed Then settings.Dispose()
            Return d.Texts
        End Using
    End Function

    <Fact>
    Public Sub EmailSettingsAreSavedAndShownAgain()
        ' While no email settings are saved, MenuItem16 shows lnkEmail. After a save and
        ' Form1_Activated the link is hidden.
        Main.MenuItem16.PerformClick()
        Assert.True(Main.lnkEmail.Visible)
        Assert.Equal("Please enter a valid SMTP Server and Email Address", ConfigureEmail("", "alice@mail.test"))
        ' Valid settings are saved without any message box, hence the empty string.
        Assert.Equal("", ConfigureEmail("127.0.0.1", "alice@mail.test"))
        Fire(Main, "Form1_Activated")
        Assert.False(Main.lnkEmail.Visible)

        Main = SignIn("alice", "alice123", "alice key")
        Main.MenuItem16.PerformClick()
        ' The saved settings outlast the sign-in, and Form15 opens showing them.
        Assert.False(Main.lnkEmail.Visible)
        Main.mnuEmail.PerformClick()
        Dim settings As Form15 = OpenForm(Of Form15)()
        Assert.Equal("127.0.0.1", settings.txtSMTP.Text)
        Assert.Equal("alice@mail.test", settings.txtEmail.Text)
    End Sub

    <Fact>
    Public Sub AnEncryptedEmailIsSentToThePal()
        Using d As New Dialogs()
            ' Before anything is encrypted, sending is refused.
            Press(Main.cmdSendEmail)
            Assert.Equal("You have no encrypted message to send.", d.Texts)
        End Using
        MakePals()
        Main = SignIn("alice", "alice123", "alice key")
        ConfigureEmail("127.0.0.1", "alice@mail.test")
        Fire(Main, "Form1_Activated")
        Main.cmbCryptoPals.SelectedItem = "bob"
        Main.txtEmail.Text = "See you at eight."
        Press(Main.cmdEncryptEmail)
        Assert.True(Main.cmdSendEmail.Enabled)

        Using smtp As New SmtpServer()
            Press(Main.cmdSendEmail)
            ' Form16 is the compose window, with the To box filled from bob's account address.
            Dim mail As Form16 = OpenForm(Of Form16)()
            Assert.Equal("bob@mail.test", mail.txtTo.Text)
            mail.txtSubject.Text = "Encrypted note"
            Using d As New Dialogs()
                Press(mail.cmdSend)
                Assert.Equal("Your Encrypted Email was sent successfully!", d.Texts)
            End Using
            ' Polls up to 100 times, 100 ms apart, until the end marker has been printed, then
            ' returns all output for the checks below.
            Dim received As String = smtp.Received("<----End Elvalin Message---->")
            Assert.Contains("Subject: Encrypted note", received)
            Assert.Contains("bob@mail.test", received)
            Assert.Contains("<----Elvalin Key---->", received)
        End Using
    End Sub

    <Fact>
    Public Sub CheckingForUpdates()
        Using d As New Dialogs()
            Main.mnuUpdates.PerformClick()
            Assert.Equal("There are no available updates", d.Texts)
        End Using
        ' A second service reporting 2.0.0.0. Creating it points ELVALIN_SERVICE and strDirectory
        ' at itself, so alice signs in again against it.
        Using other As New Service("2.0.0.0")
            Main = SignIn("alice", "alice123", "alice key")
            ' "Yes" accepts the update offer. Seen keeps the boxes in the order they appeared.
            Using d As New Dialogs("Yes")
                Main.mnuUpdates.PerformClick()
                Assert.StartsWith("There is a new version of Elvalin Available.", d.Seen(0))
                ' The download from the vendor's update site can't be had here
                Assert.Equal("Could Not Establish Internet Connection: Try Again.", d.Seen(1))
            End Using
        End Using
    End Sub

    ''' <summary>
    ''' Login is the Form2 left by the last SignIn, and mnuOpenDefy opens Form13 for the key. A
    ''' Form13 still open after a wrong key is closed so the next call gets a new one.
    ''' </summary>
    Private Function Unlock(key As String) As String
        Login.mnuOpenDefy.PerformClick()
        Dim texts As String = EnterKey(key).Texts
        If OpenForm(Of Form13)() IsNot Nothing Then OpenForm(Of Form13)().Close()
        Return texts
    End Function

    <Fact>
    Public Sub LockingClosesTheVaultUntilTheKeyIsGiven()
        ' MenuItem3 locks the vault: Main is disposed and the tray text changes.
        Main.MenuItem3.PerformClick()
        Assert.True(Main.IsDisposed)
        Assert.Equal("Elvalin - Locked", Module1.systraytext)
        Assert.Equal("Invalid Elvalin Security Key. Try Again.", Unlock("wrong"))
        ' The right key shows no box, and a new Form1 opens.
        Assert.Equal("", Unlock("alice key"))
        Assert.Equal("Elvalin - Connected", Module1.systraytext)
        Assert.False(OpenForm(Of Form1)().IsDisposed)
    End Sub

    <Fact>
    Public Sub TheTrayMenuOffersOpenAndExit()
        Start(New Form2())
        Dim tray = OpenForm(Of Form2)().NotifyIcon.ContextMenu.MenuItems.Cast(Of MenuItem)()
        Assert.Equal({"Open Elvalin", "Exit"}, tray.Where(Function(m) m.Visible).Select(Function(m) m.Text).ToArray())
    End Sub

    <Fact>
    Public Sub FiveWrongKeysCloseTheProgram()
        ' With shown True, Start shows Login as at program start.
        Main = SignIn("alice", "alice123", "alice key", True)
        Main.MenuItem3.PerformClick()
        Using d As New Dialogs()
            Login.mnuOpenDefy.PerformClick()
            Dim form As Form13 = OpenForm(Of Form13)()
            ' The same Form13 takes five wrong keys in a row. After the fifth the program closes
            ' and Login is disposed.
            For i As Integer = 1 To 5
                form.txtVaultPass.Text = "wrong"
                Press(form.cmdOK)
            Next
            Assert.EndsWith("You have entered the wrong Key too many times in a row. Elvalin will now close.", d.Texts)
        End Using
        Assert.True(Login.IsDisposed)
    End Sub

    <Fact>
    Public Sub AnUnlockThatCannotOpenElvalinEndsTheProgram()
        Main = SignIn("alice", "alice123", "alice key", True)
        Main.MenuItem3.PerformClick()
        ' The service can no longer be reached
        Svc.Reachable = False
        Using d As New Dialogs()
            ' RunsToTheEnd runs Login's message loop with these steps inside it. True means the
            ' loop ended by itself within 20 s.
            Assert.True(RunsToTheEnd(Sub()
                                         Login.mnuOpenDefy.PerformClick()
                                         OpenForm(Of Form13)().txtVaultPass.Text = "alice key"
                                         Press(OpenForm(Of Form13)().cmdOK)
                                     End Sub), "The program went on running after: " & d.Texts)
            ' Comparing the whole list requires that the error box was the only box shown.
            Assert.Equal({"There was an error opening Elvalin. Elvalin will now close."}, d.Seen)
        End Using
    End Sub

    <Fact>
    Public Sub TheIdleTimerWarnsThenLocks()
        ' Twenty-nine ticks bring up FormSystray showing 30, and each CloseTimer tick takes one
        ' off.
        For i As Integer = 1 To 29
            Fire(Main, "IdleTimer_Tick")
        Next
        Dim warning As FormSystray = OpenForm(Of FormSystray)()
        Assert.Equal("30", warning.lblCloseIn.Text)
        Fire(warning, "CloseTimer_Tick")
        Assert.Equal("29", warning.lblCloseIn.Text)
        ' A mouse down on the warning closes it and sets IdleTime back to 0.
        Fire(warning, "FormSystray_MouseDown", New MouseEventArgs(MouseButtons.Left, 1, 5, 5, 0))
        Assert.True(warning.IsDisposed)
        Assert.Equal(0, Module1.IdleTime)

        ' Thirty ticks counted from zero lock the vault: Main is disposed and the tray shows
        ' Locked.
        For i As Integer = 1 To 30
            Fire(Main, "IdleTimer_Tick")
        Next
        Assert.True(Main.IsDisposed)
        Assert.Equal("Elvalin - Locked", Module1.systraytext)
    End Sub

    <Fact>
    Public Sub KeystrokeProtectionTypesDecoysAsideAndTheKeyStillWorks()
        ' Builds its own Form2 instead of calling SignIn, so that protection can be turned on
        ' before signing in.
        NewSession()
        Login = New Form2()
        Login.mnuProtect.PerformClick()
        Assert.True(Login.mnuProtect.Checked)
        Assert.Equal(1, Module1.KeyProtect)
        ' The form's timer is read by reflection from its "_Timer" field.
        Assert.True(Field(Of Timer)(Login, "_Timer").Enabled)
        Using New Dialogs()
            Login.txtElibUser.Text = "alice"
            Login.txtElibPass.Text = "alice123"
            Press(Login.cmdOK)
            Login.txtVaultPass.Text = "alice key"
            ' With Module1.txtfoc at 2, one Timer_Tick runs, and the vault key box must still hold
            ' the typed key afterwards.
            Module1.txtfoc = 2
            Fire(Login, "Timer_Tick")
            Assert.Equal("alice key", Login.txtVaultPass.Text)
            Press(Login.cmdOK)
        End Using
        Assert.NotNull(OpenForm(Of Form1)())
        Login.mnuProtect.PerformClick()
        ' A second click turns protection off and stops the timer.
        Assert.False(Field(Of Timer)(Login, "_Timer").Enabled)
    End Sub

    <Fact>
    Public Sub LeavingAfterChangesOffersABackup()
        Dim file As String = IO.Path.Combine(TempDir(), "leaving.bak")
        Module1.BackupPrompt = 1
        ' Answers are taken in turn: "Yes" for the backup question, then the path for the save
        ' dialog that follows.
        Using d As New Dialogs("Yes", file)
            ' With BackupPrompt set to 1, leaving first offers the backup. The file is written and
            ' Login is disposed.
            Login.MenuItem3.PerformClick()
            Assert.Equal("We have detected changes to your Vault. Would you like to make a Local Backup?", d.Texts)
        End Using
        Assert.True(IO.File.Exists(file))
        Assert.True(Login.IsDisposed)
    End Sub

    <Fact>
    Public Sub AboutOpensAndTheWebPagesNeedABrowser()
        Main.MenuItem9.PerformClick()
        Assert.NotNull(OpenForm(Of Form12)())
        ' PerformClick is called directly here, so the Win32Exception arrives unwrapped, unlike
        ' the handlers run through Fire below.
        Assert.Throws(Of ComponentModel.Win32Exception)(Sub() Main.MenuItem8.PerformClick())
        For Each handler As String In {"lnkForgot_LinkClicked", "lnkCreate_LinkClicked"}
            Dim ex = Assert.Throws(Of Reflection.TargetInvocationException)(Sub() Fire(Login, handler, New LinkLabelLinkClickedEventArgs(Nothing)))
            Assert.IsType(Of ComponentModel.Win32Exception)(ex.InnerException)
        Next
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Svc.Dispose()
    End Sub
End Class
