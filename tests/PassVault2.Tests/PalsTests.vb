' CryptoPals, invitations, CryptoGrams and email encryption between two accounts (Form1, Form6,
' Form8, Form9, Form13). Each sign-in stands for a new start of the program.
Public Class PalsTests
    Implements IDisposable

    ''' <summary>
    ''' Each test starts its own service process on a free port with the default accounts alice, bob
    ''' and carol. Service.New also points strDirectory at a new temp folder, so tests share no
    ''' account data.
    ''' </summary>
    Private ReadOnly Svc As New Service()
    ''' <summary>
    ''' The main window from the latest sign-in. Invite and Pals read from it, so it must be
    ''' replaced after each SignIn, because SignIn disposes all open forms.
    ''' </summary>
    Private Main As Form1

    ''' <summary>
    ''' Opens Form6 through cmdAddBuddy, optionally switches to lookup by email, and presses Add. It
    ''' returns the box texts joined by " | ". The form is disposed so that the next OpenForm finds
    ''' a new one.
    ''' </summary>
    Private Function Invite(pal As String, Optional byEmail As Boolean = False) As String
        Using d As New Dialogs()
            Press(Main.cmdAddBuddy)
            Dim add As Form6 = OpenForm(Of Form6)()
            If byEmail Then add.rademail.Checked = True
            add.txtBuddy.Text = pal
            Press(add.cmdAdd)
            add.Dispose()
            Return d.Texts
        End Using
    End Function

    ''' <summary>
    ''' Form8 is the invitation window that opens at sign-in when one is waiting. accept picks
    ''' cmdAccept, otherwise cmdReject.
    ''' </summary>
    Private Function Answer(accept As Boolean) As String
        Using d As New Dialogs()
            Dim invitation As Form8 = OpenForm(Of Form8)()
            Press(If(accept, invitation.cmdAccept, invitation.cmdReject))
            Return d.Texts
        End Using
    End Function

    ''' <summary>
    ''' The names in the current Main's CryptoPal list, in list order.
    ''' </summary>
    Private Function Pals() As String()
        Return Main.lstManageCPals.Items.Cast(Of String)().ToArray()
    End Function

    <Fact>
    Public Sub AddingACryptoPalSendsAnInvitation()
        Main = SignIn("alice", "alice123", "alice key")
        Assert.Equal("Your invitation was sent to bob.", Invite("bob"))
        ' With byEmail, carol is found by the address on her account line.
        Assert.Equal("Your invitation was sent to carol.", Invite("carol@mail.test", True))
        Assert.Equal("There is no Elvalin user by that name or email.", Invite("nobody"))
        Assert.Equal("You cannot add yourself as a CryptoPal.", Invite("alice"))
    End Sub

    <Fact>
    Public Sub AcceptingAnInvitationMakesBothPals()
        ' MakePals ends signed in as bob, so this list is bob's.
        Main = MakePals()
        Assert.Equal({"alice"}, Pals())
        Main = SignIn("alice", "alice123", "alice key")
        Assert.Equal({"bob"}, Pals())
        Assert.Equal("bob is already your CryptoPal.", Invite("bob"))
    End Sub

    <Fact>
    Public Sub RejectingAnInvitationEndsIt()
        SignIn("bob", "bob12345", "bob key")
        Main = SignIn("alice", "alice123", "alice key")
        Invite("bob")
        Main = SignIn("bob", "bob12345", "bob key")
        Dim invitation As Form8 = OpenForm(Of Form8)()
        Assert.Equal("alice's Profile", invitation.lnkInvProfile.Text)
        ' The profile link sends the token, then has no browser to open the page with
        Dim ex = Assert.Throws(Of Reflection.TargetInvocationException)(Sub() Fire(invitation, "lnkInvProfile_LinkClicked", New LinkLabelLinkClickedEventArgs(Nothing)))
        Assert.IsType(Of ComponentModel.Win32Exception)(ex.InnerException)
        Assert.Equal("You have rejected alice's invitation.", Answer(False))
        Main = SignIn("bob", "bob12345", "bob key")
        ' After the rejection, no invitation window opens at bob's next sign-in.
        Assert.Null(OpenForm(Of Form8)())
        Assert.Empty(Pals())
    End Sub

    <Fact>
    Public Sub RemovingACryptoPalAsksForTheKey()
        Main = MakePals()
        Main = SignIn("alice", "alice123", "alice key")
        Using d As New Dialogs()
            Press(Main.cmdRemoveBuddy)
            ' With no pal selected, the handler refuses before asking for any key.
            Assert.Equal("You must Select a CryptoPal to Remove.", d.Texts)
        End Using
        Main.lstManageCPals.SelectedItem = "bob"
        ' Setting SelectedItem in code raises no mouse event, so the list's MouseUp handler is run
        ' here as a click on the item would run it.
        Fire(Main, "lstManageCPals_MouseUp", New MouseEventArgs(MouseButtons.Left, 1, 5, 5, 0))
        Press(Main.cmdRemoveBuddy)
        ' Remove opens Form13 for the Security Key. The removal message appears only after
        ' EnterKey gives the key there.
        Assert.Equal("bob has been removed from your CryptoPals.", EnterKey("alice key").Texts)
        Main = SignIn("alice", "alice123", "alice key")
        ' The removal holds on both sides: at the next sign-in neither alice nor bob lists the
        ' other.
        Assert.Empty(Pals())
        Main = SignIn("bob", "bob12345", "bob key")
        Assert.Empty(Pals())
    End Sub

    <Fact>
    Public Sub ViewProfileNeedsAPalAndThenAnInternetConnection()
        Main = MakePals()
        Using d As New Dialogs()
            Press(Main.cmdViewProfile)
            Assert.Equal("Select a CryptoPal to view their Profile.", d.Texts)
            Main.lstManageCPals.SelectedItem = "alice"
            Fire(Main, "lstManageCPals_MouseUp", New MouseEventArgs(MouseButtons.Left, 1, 5, 5, 0))
            Press(Main.cmdViewProfile)
            ' EndsWith is used because the earlier "Select a CryptoPal" text comes first in the
            ' same Dialogs' Texts.
            Assert.EndsWith("Could not Establish Internet Connection: Try Again.", d.Texts)
        End Using
    End Sub

    <Fact>
    Public Sub ACryptoGramIsSentAndDecryptedByThePal()
        Main = MakePals()
        Main = SignIn("alice", "alice123", "alice key")
        Using d As New Dialogs()
            Press(Main.cmdSendCryptoG)
            Assert.Equal("You have no message to send", d.Texts)
        End Using
        ' The non-ASCII letters check that UTF-8 text survives encryption, sending and decryption
        ' unchanged.
        Assert.Equal("Your CryptoGram was sent to bob.", SendGram(Main, "Meet me at noon. Ünïcödé too."))

        Main = SignIn("bob", "bob12345", "bob key")
        Assert.Equal(1, Main.lstviewcrypto.Items.Count)
        Assert.Equal("alice", Main.lstviewcrypto.Items(0).Text)
        ' The second column holds the time sent, formatted as four-digit year, month, day, then
        ' hours, minutes and seconds.
        Assert.Matches("^\d{4}-\d\d-\d\d \d\d:\d\d:\d\d$", Main.lstviewcrypto.Items(0).SubItems(1).Text)
        ' ItemActivate opens the focused item, so Focused must be set before the handler is fired.
        Main.lstviewcrypto.Items(0).Focused = True
        Fire(Main, "lstviewcrypto_ItemActivate")
        Dim gram As Form9 = OpenForm(Of Form9)()
        Assert.Equal("alice", gram.lblSenderName.Text)
        ' A CryptoGram whose message is corrupt leaves the vault key as it was
        Dim key As Byte() = Module1.PKEY, hex As String = gram.txtCryptogram.Text
        Using d As New Dialogs()
            ' Replacing the two characters at offsets 62 and 63 with "2A" keeps the length and hex
            ' form but alters the encrypted message.
            gram.txtCryptogram.Text = hex.Substring(0, 62) & "2A" & hex.Substring(64)
            Press(gram.cmdCryptoGram)
            Assert.Equal("There was a problem Decrypting this Message", d.Texts)
        End Using
        Assert.Equal(key, Module1.PKEY)
        ' The intact text decrypts in place, into the same text box.
        gram.txtCryptogram.Text = hex
        Press(gram.cmdCryptoGram)
        Assert.Equal("Meet me at noon. Ünïcödé too.", gram.txtCryptogram.Text)
    End Sub

    <Fact>
    Public Sub AnEncryptionThatCannotReachTheServiceKeepsTheVaultKey()
        Main = MakePals()
        ' Both vault key values are captured before the service goes out of reach.
        Dim key As Byte() = Module1.PKEY, iv As Byte() = Module1.IVKEY
        Svc.Reachable = False
        Main.cmbCryptoPals.SelectedItem = "alice"
        Main.txtEmail.Text = "Hello"
        Main.cmbCryptoGPal.SelectedItem = "alice"
        Main.txtCryptoG.Text = "Hello"
        Using New Dialogs()
            ' Each tool's encryption has to fail here. PKEY and IVKEY are compared after each
            ' press, so a change by either tool is caught separately.
            Press(Main.cmdEncryptEmail)
            Assert.Equal(key, Module1.PKEY)
            Assert.Equal(iv, Module1.IVKEY)
            Press(Main.cmdCryptoGEnc)
            Assert.Equal(key, Module1.PKEY)
            Assert.Equal(iv, Module1.IVKEY)
        End Using
    End Sub

    <Fact>
    Public Sub AFullCryptoBoxRefusesMore()
        Main = MakePals()
        Main = SignIn("alice", "alice123", "alice key")
        ' Twenty-five CryptoGrams are accepted into bob's CryptoBox, and the twenty-sixth is
        ' refused.
        For i As Integer = 1 To 25
            Assert.Equal("Your CryptoGram was sent to bob.", SendGram(Main, "message " & i))
        Next
        Assert.Equal("bob's CryptoBox is full. Try again later.", SendGram(Main, "one too many"))
    End Sub

    <Fact>
    Public Sub CheckedCryptoGramsAreDeleted()
        Main = MakePals()
        Main = SignIn("alice", "alice123", "alice key")
        SendGram(Main, "first")
        SendGram(Main, "second")
        Main = SignIn("bob", "bob12345", "bob key")
        Assert.Equal(2, Main.lstviewcrypto.Items.Count)
        ' Deleting the checked first item leaves one, and that one opens to "second", which shows
        ' that only the checked one was removed.
        Main.lstviewcrypto.Items(0).Checked = True
        Press(Main.cmdCryptoDelete)
        Assert.Equal(1, Main.lstviewcrypto.Items.Count)
        Main.lstviewcrypto.Items(0).Focused = True
        Fire(Main, "lstviewcrypto_ItemActivate")
        Press(OpenForm(Of Form9)().cmdCryptoGram)
        Assert.Equal("second", OpenForm(Of Form9)().txtCryptogram.Text)
    End Sub

    <Fact>
    Public Sub AnEncryptedEmailOpensForThePal()
        Main = MakePals()
        Main = SignIn("alice", "alice123", "alice key")
        Main.cmbCryptoPals.SelectedItem = "bob"
        Main.txtEmail.Text = "Dear Bob," & vbCrLf & "the code is 4711."
        Press(Main.cmdEncryptEmail)
        ' Encrypting replaces txtEmail's text with a block framed by the start, key and end
        ' markers, with the plaintext nowhere in it.
        Dim block As String = Main.txtEmail.Text
        Assert.StartsWith("<----Start Elvalin Message---->", block)
        Assert.Contains("<----Elvalin Key---->", block)
        Assert.EndsWith("<----End Elvalin Message---->", block)
        Assert.DoesNotContain("4711", block)
        Press(Main.cmdCopy)
        Assert.Equal(block, Clipboard.GetText())

        Main = SignIn("bob", "bob12345", "bob key")
        Using d As New Dialogs()
            ' Cutting the last 120 characters removes the end marker, so the block is refused as
            ' incomplete.
            Main.txtEmailDecrypt.Text = block.Substring(0, block.Length - 120)
            Press(Main.cmdDecryptEmail)
            Assert.Contains("Please Copy the Entire Contents of the Encrypted Email", d.Texts)
        End Using
        ' An email whose keys open but whose message is corrupt leaves the vault key as it was
        Dim key As Byte() = Module1.PKEY
        Using d As New Dialogs()
            ' A "*" at the start of the line after the start marker keeps every marker in place
            ' but alters the message part.
            Main.txtEmailDecrypt.Text = block.Replace("<----Start Elvalin Message---->" & vbCrLf, "<----Start Elvalin Message---->" & vbCrLf & "*")
            Press(Main.cmdDecryptEmail)
            Assert.Contains("Please Copy the Entire Contents of the Encrypted Email", d.Texts)
        End Using
        Assert.Equal(key, Module1.PKEY)
        ' Text before the start marker and after the end marker, as in a forwarded reply, is
        ' passed over, and only the framed block is decrypted.
        Main.txtEmailDecrypt.Text = "Fwd:" & vbCrLf & block & vbCrLf & "> sent from my phone"
        Press(Main.cmdDecryptEmail)
        Assert.Equal("Dear Bob," & vbCrLf & "the code is 4711.", Main.txtEmailDecrypt.Text)
    End Sub

    ''' <summary>
    ''' Service.Dispose closes every open form, then ends the service process.
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        Svc.Dispose()
    End Sub
End Class
