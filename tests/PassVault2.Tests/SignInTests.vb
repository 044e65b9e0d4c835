' Signing in through the login window (Form2) against the service stand-in
Public Class SignInTests
    Implements IDisposable

    Private ReadOnly Svc As New Service()
    Private ReadOnly Login As Form2

    Public Sub New()
        NewSession()
        Login = New Form2()
    End Sub

    ''' <summary>
    ''' The login window reads different fields by sign-in state. In states 1 and 4 only the single
    ''' vault-pass field is read, so `second` is ignored there. In every other state both fields are
    ''' filled: user and password, or, in state 2, the new key and its repeat.
    ''' </summary>
    Private Function Submit(first As String, second As String) As Dialogs
        ' Opened before the press, so it records every message the click shows; "No" is the reply
        ' it gives where a reply is asked for.
        Dim d As New Dialogs("No")
        If Module1.LoggedIN = 1 OrElse Module1.LoggedIN = 4 Then
            Login.txtVaultPass.Text = first
        Else
            Login.txtElibUser.Text = first
            Login.txtElibPass.Text = second
        End If
        Press(Login.cmdOK)
        ' Disposing before returning ends the capture, so the caller only reads texts from this
        ' one click.
        d.Dispose()
        Return d
    End Function

    <Fact>
    Public Sub WrongPasswordsAreRefusedThenWarnedThenLocked()
        ' A wrong username is refused with the same text as a wrong password.
        Assert.Contains("Invalid Username or Password", Submit("a", "alice123").Texts)
        For i As Integer = 1 To 3
            Assert.Equal("Invalid Username or Password", Submit("alice", "wrong").Texts)
        Next
        ' After the three refusals in the loop, the next failure gives the four-times warning.
        Assert.Contains("You have failed to Login four times", Submit("alice", "wrong").Texts)
        Assert.Contains("Your account has been locked out!", Submit("alice", "wrong").Texts)
        ' Once locked out, even the right password is refused and no sign-in state is kept.
        Assert.Contains("Your account has been locked out!", Submit("alice", "alice123").Texts)
        Assert.Equal(0, Module1.LoggedIN)
    End Sub

    <Fact>
    Public Sub FirstSignInCreatesTheSecurityKey()
        Assert.Contains("first time to use Elvalin", Submit("alice", "alice123").Texts)
        ' State 2 means the user signed in for the first time and must now create a key, entered
        ' twice through the two fields.
        Assert.Equal(2, Module1.LoggedIN)
        Assert.Contains("Please Try Again", Submit("key-one", "key-two").Texts)
        Assert.Contains("at least 4 characters", Submit("abc", "abc").Texts)
        ' The main window must not open until a key has been accepted.
        Assert.Null(OpenForm(Of Form1)())

        Assert.Contains("successfully created your Elvalin Security Key", Submit("my key", "my key").Texts)
        Assert.NotNull(OpenForm(Of Form1)())
        ' The stored key is the full key pair, private part included, not only the public half.
        Assert.Equal(Module1.RSA.ToXmlString(True), Module1.privateKey)
    End Sub

    <Fact>
    Public Sub LaterSignInUnlocksWithTheSecurityKey()
        SignIn("alice", "alice123", "my key")
        ' A new session makes the next sign-in a later one for an account that already has a key.
        NewSession()
        Assert.Empty(Submit("alice", "alice123").Texts)
        ' State 1 waits for the existing key in the single vault-pass field.
        Assert.Equal(1, Module1.LoggedIN)
        Assert.Contains("Invalid Elvalin Security Key", Submit("not my key", "").Texts)
        Assert.Null(OpenForm(Of Form1)())

        Assert.Empty(Submit("my key", "").Texts)
        Assert.NotNull(OpenForm(Of Form1)())
        Dim rsa As New System.Security.Cryptography.RSACryptoServiceProvider()
        rsa.FromXmlString(Module1.privateKey)
        ' The restored key can decrypt, because it still holds its private parameters.
        Assert.False(rsa.PublicOnly)
    End Sub

    <Fact>
    Public Sub AResetAccountSetsANewSecurityKey()
        ' This account goes straight to state 4 with no message, and the next entry becomes its
        ' new key.
        Assert.Empty(Submit("carol", "carol123").Texts)
        Assert.Equal(4, Module1.LoggedIN)
        Assert.Empty(Submit("new key", "").Texts)
        Assert.NotNull(OpenForm(Of Form1)())

        NewSession()
        Submit("carol", "carol123")
        ' In a later session the reset account behaves like any account with a key.
        Assert.Equal(1, Module1.LoggedIN)
        Assert.Empty(Submit("new key", "").Texts)
        Assert.NotNull(OpenForm(Of Form1)())
    End Sub

    <Fact>
    Public Sub TypedFieldsRefuseTheListedCharacters()
        ' Each case pairs a form with one of its text boxes and the name of the KeyDown handler
        ' fired for it.
        Dim cases As New List(Of Tuple(Of Form, TextBox, String))
        cases.Add(Tuple.Create(Of Form, TextBox, String)(Login, Login.txtElibUser, "txtElibUser_KeyDown"))
        Dim add As New Form3()
        cases.Add(Tuple.Create(Of Form, TextBox, String)(add, add.txtDesc, "txtDesc_KeyDown"))
        Dim change As New Form5()
        cases.Add(Tuple.Create(Of Form, TextBox, String)(change, change.txtNewPass, "txtNewPass_KeyDown"))
        Dim pal As New Form6()
        cases.Add(Tuple.Create(Of Form, TextBox, String)(pal, pal.txtBuddy, "txtBuddy_KeyDown"))
        Dim mail As New Form15()
        cases.Add(Tuple.Create(Of Form, TextBox, String)(mail, mail.txtSMTP, "txtSMTP_KeyDown"))
        For Each c In cases
            Using d As New Dialogs()
                c.Item2.Text = "abc"
                Fire(c.Item1, c.Item3, New KeyEventArgs(Keys.OemSemicolon))
                Fire(c.Item1, c.Item3, New KeyEventArgs(Keys.Shift Or Keys.OemQuestion))
                ' Each refused key adds its own message, and the captured texts are joined with "
                ' | ".
                Assert.Equal("; is not a valid character | ? is not a valid character", d.Texts)
                ' A refused character clears the whole box, not just the last character.
                Assert.Equal("", c.Item2.Text)
                c.Item2.Text = "abc"
                Fire(c.Item1, c.Item3, New KeyEventArgs(Keys.A))
                ' An allowed key leaves the text untouched.
                Assert.Equal("abc", c.Item2.Text)
            End Using
        Next
    End Sub

    ''' <summary>
    ''' The window is disposed before the service it talked to.
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        Login.Dispose()
        Svc.Dispose()
    End Sub
End Class
