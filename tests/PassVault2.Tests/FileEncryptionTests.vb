' File tool of Form1 (tabs File Encryption and File Decryption), no service needed
Public Class FileEncryptionTests
    Implements IDisposable

    ''' <summary>
    ''' Each test gets its own new folder under the temp path. Dispose deletes it with everything in
    ''' it, so files written by one test are never seen by another.
    ''' </summary>
    Private ReadOnly Dir As String = TempDir()
    ''' <summary>
    ''' The Form1 is never shown. Press raises Click on its buttons through reflection, so the tab
    ''' handlers run without a window.
    ''' </summary>
    Private ReadOnly Form As New Form1()
    Private ReadOnly Original As Byte() = Text.Encoding.UTF8.GetBytes(String.Join(vbCrLf, Enumerable.Range(1, 400).Select(Function(i) "line " & i)))

    ''' <summary>
    ''' Writes Original to the file and fills in the encryption tab, then presses Encrypt. The
    ''' Dialogs watcher is started before the press so each message box is answered OK and its text
    ''' kept. It is stopped afterwards and returned for asserts on Texts.
    ''' </summary>
    Private Function Encrypt(file As String, password As String, aes As Boolean, leaveOriginal As Boolean) As Dialogs
        IO.File.WriteAllBytes(file, Original)
        Dim d As New Dialogs()
        Form.txtDecryptedFile.Text = file
        Form.txtFilePass.Text = password
        If aes Then Form.radAES.Checked = True Else Form.radTDES.Checked = True
        ' The checkbox takes leaveOriginal as it stands: True keeps the plain file and False
        ' removes it, as the tests below show.
        Form.chkDelete.Checked = leaveOriginal
        Press(Form.cmdEncrypt)
        d.Dispose()
        Return d
    End Function

    ''' <summary>
    ''' Follows the same order as Encrypt but writes no file, so the file must already be as the
    ''' test arranged it.
    ''' </summary>
    Private Function Decrypt(file As String, password As String, aes As Boolean) As Dialogs
        Dim d As New Dialogs()
        Form.txtFiletoDecrypt.Text = file
        Form.txtFileDecryptPass.Text = password
        If aes Then Form.radAES2.Checked = True Else Form.radTDES2.Checked = True
        Press(Form.cmdFileDecrypt)
        d.Dispose()
        Return d
    End Function

    <Theory>
    <InlineData(True)>
    <InlineData(False)>
    Public Sub EncryptsAndDecryptsBackToTheSameBytes(aes As Boolean)
        Dim file As String = IO.Path.Combine(Dir, "report.txt")
        Assert.Contains("File Encryption Complete!", Encrypt(file, "open sesame", aes, True).Texts)
        Assert.True(IO.File.Exists(file & ".encrypted"))
        Assert.NotEqual(Original, IO.File.ReadAllBytes(file & ".encrypted"))
        ' The plain file is removed here, so the later File.Exists and ReadAllBytes checks see
        ' only what decryption writes.
        IO.File.Delete(file)

        ' A wrong password decrypts nothing, and leaves the encrypted file closed for the next try
        Dim wrong As Dialogs = Decrypt(file & ".encrypted", "wrong pw", aes)
        Assert.Contains("There was a problem with Decrypting this Data", wrong.Texts)
        Assert.DoesNotContain("File Decrypted Successfully!", wrong.Texts)
        Assert.False(IO.File.Exists(file))
        ' Opening with FileShare.None throws while any other handle to the file is open. The test
        ' therefore fails if the failed decryption left its stream open.
        IO.File.Open(file & ".encrypted", FileMode.Open, FileAccess.ReadWrite, FileShare.None).Close()

        ' Decryption writes to the name without ".encrypted", which here is report.txt again.
        Assert.Contains("File Decrypted Successfully!", Decrypt(file & ".encrypted", "open sesame", aes).Texts)
        Assert.Equal(Original, IO.File.ReadAllBytes(file))
    End Sub

    <Fact>
    Public Sub DecryptionRefusesAWrongExtensionOrAnEmptyPassword()
        Dim file As String = IO.Path.Combine(Dir, "notes.txt")
        IO.File.WriteAllBytes(file, Original)
        ' The extension is checked even though a password is given.
        Assert.Contains("should end with extension .encrypted", Decrypt(file, "pw", True).Texts)

        ' A file with the right extension. Its content does not matter, because the empty password
        ' must be refused before any output is written, as the next assert shows.
        IO.File.WriteAllBytes(file & ".encrypted", Original)
        IO.File.Delete(file)
        Assert.Contains("Please enter the Password you used to Encrypt the File", Decrypt(file & ".encrypted", "", True).Texts)
        Assert.False(IO.File.Exists(file))
    End Sub

    <Fact>
    Public Sub VaultPasswordBoxesTakeTheSecurityKey()
        Module1.strVaultPass = "my vault key"
        ' The asserts show that chkUsePass copies Module1.strVaultPass into the encryption
        ' password box and chkDecrypt copies it into the decryption box. Unchecking chkUsePass
        ' empties its box again.
        Form.chkUsePass.Checked = True
        Form.chkDecrypt.Checked = True
        Assert.Equal("my vault key", Form.txtFilePass.Text)
        Assert.Equal("my vault key", Form.txtFileDecryptPass.Text)
        Form.chkUsePass.Checked = False
        Assert.Equal("", Form.txtFilePass.Text)
    End Sub

    <Fact>
    Public Sub AnEncryptionThatFailsKeepsTheOriginal()
        Dim file As String = IO.Path.Combine(Dir, "report.txt")
        ' A folder of that name stands where the encrypted file would be written
        Directory.CreateDirectory(file & ".encrypted")
        Dim d As Dialogs = Encrypt(file, "pw1234", True, False)
        Assert.Contains("There was a problem encrypting this file", d.Texts)
        Assert.DoesNotContain("File Encryption Complete!", d.Texts)
        Assert.Equal(Original, IO.File.ReadAllBytes(file))
        ' Even on the error path the handler must leave IdleTimer enabled.
        Assert.True(Form.IdleTimer.Enabled)
    End Sub

    <Fact>
    Public Sub WithoutLeaveOriginalTheOriginalIsGone()
        Dim file As String = IO.Path.Combine(Dir, "secret.txt")
        IO.File.WriteAllBytes(file, Original)
        ' A second name for the original's data shows whether that data was written over
        Diagnostics.Process.Start("ln", """" & file & """ """ & file & ".link""").WaitForExit()
        Dim d As Dialogs = Encrypt(file, "pw1234", True, False)
        Assert.Contains("safely delete the Unencrypted File", d.Texts)
        Assert.False(IO.File.Exists(file))
        ' Different bytes under the link show that the original's data was written over in place,
        ' not only unlinked.
        Assert.NotEqual(Original, IO.File.ReadAllBytes(file & ".link"))
        ' No leftover file may remain under the original's name with nine exclamation marks
        ' appended.
        Assert.False(IO.File.Exists(file & "!!!!!!!!!"))
        Assert.Contains("File Decrypted Successfully!", Decrypt(file & ".encrypted", "pw1234", True).Texts)
        Assert.Equal(Original, IO.File.ReadAllBytes(file))
    End Sub

    ''' <summary>
    ''' The form is disposed before the folder is deleted recursively.
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        Form.Dispose()
        Directory.Delete(Dir, True)
    End Sub
End Class
