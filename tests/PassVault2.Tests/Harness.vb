Imports System.Diagnostics
Imports System.Net
Imports System.Net.Sockets
Imports System.Reflection

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

' Answers the program's message boxes (under Mono each is a Form in Application.OpenForms)
' and keeps their texts, so that a test can assert on them. The answers are taken in turn: a
' button's text for a message box, a path or Cancel for a file dialog.
Public Class Dialogs
    Implements IDisposable
    Public ReadOnly Seen As New List(Of String)
    ' Runs once, as the first message box closes
    Public OnClose As Action
    Private ReadOnly Answers As New Queue(Of String)
    Private WithEvents Watch As New Timer With {.Interval = 40}

    Public Sub New(ParamArray answers As String())
        For Each a As String In answers
            Me.Answers.Enqueue(a)
        Next
        Watch.Start()
    End Sub

    Public ReadOnly Property Texts As String
        Get
            Return String.Join(" | ", Seen)
        End Get
    End Property

    Private Sub Watch_Tick(sender As Object, e As EventArgs) Handles Watch.Tick
        For Each f As Form In Application.OpenForms.Cast(Of Form)().ToList()
            If f.GetType().Name = "DialogForm" AndAlso f.Visible Then
                Dim owner As Object = f.GetType().GetField("owner", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(f)
                Dim fileName As ComboBox = CType(GetType(FileDialog).GetField("fileNameComboBox", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(owner), ComboBox)
                fileName.Text = Answers.Dequeue()
                Dim button As String = If(fileName.Text = "Cancel", "OnClickCancelButton", "OnClickOpenSaveButton")
                GetType(FileDialog).GetMethod(button, BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(owner, {Nothing, EventArgs.Empty})
            End If
            If f.GetType().Name <> "MessageBoxForm" OrElse Not f.Visible Then Continue For
            Seen.Add(CStr(f.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(f)))
            Dim buttons = CType(f.GetType().GetField("buttons", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(f), Button()).Where(Function(b) b IsNot Nothing).ToList()
            Dim wanted As String = If(Answers.Count > 0, Answers.Dequeue(), "OK")
            Dim pick As Button = buttons.FirstOrDefault(Function(b) b.Text.Replace("&", "") = wanted)
            If pick Is Nothing Then pick = buttons.Last()
            pick.PerformClick()
            Dim closing As Action = OnClose
            OnClose = Nothing
            If closing IsNot Nothing Then closing()
        Next
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Watch.Stop()
    End Sub
End Class

Public Module Ui
    ' Runs a form's own event handler, as the control it Handles would
    Public Sub Fire(target As Object, handler As String, Optional args As EventArgs = Nothing)
        target.GetType().GetMethod(handler, BindingFlags.NonPublic Or BindingFlags.Public Or BindingFlags.Instance).Invoke(target, {Nothing, If(args, EventArgs.Empty)})
    End Sub

    ' Raises a control's Click as a user's click would, also on a form that isn't shown
    Public Sub Press(control As Control)
        GetType(Control).GetMethod("OnClick", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(control, {EventArgs.Empty})
    End Sub

    Public Function Field(Of T)(target As Object, name As String) As T
        Return CType(target.GetType().GetField(name, BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(target), T)
    End Function

    Public Function OpenForm(Of T As Form)() As T
        Return Application.OpenForms.OfType(Of T)().LastOrDefault()
    End Function

    Public Sub CloseAll()
        For Each f As Form In Application.OpenForms.Cast(Of Form)().ToList()
            f.Dispose()
        Next
    End Sub

    ' What a new start of the program has: no one signed in, a new RSA key pair
    Public Sub NewSession()
        CloseAll()
        Module1.LoggedIN = 0 : Module1.privateKey = Nothing : Module1.publicKey = Nothing
        Module1.RSA = New System.Security.Cryptography.RSACryptoServiceProvider()
        Module1.IdentityIDs = Nothing : Module1.CryptogramIDs = Nothing
        Module1.SMTP = 0 : Module1.OnTop = 0 : Module1.UnlockDefy = 0 : Module1.UnlockDisplay = 0
        Module1.Edit = False : Module1.lostFoc = 0 : Module1.BackupPrompt = 0 : Module1.toolBtn = 0
        Module1.NumPals = 0 : Module1.InvitesProcessed = 0 : Module1.ElibPal = Nothing : Module1.IdleTime = 0
    End Sub

    ' Signs in through the login window the way a user does; the key creates, unlocks or resets
    ' the Security Key as the service asks. Returns the main window that opens.
    Public Login As Form2

    Public Function SignIn(user As String, password As String, key As String, Optional shown As Boolean = False) As Form1
        NewSession()
        Login = New Form2()
        If shown Then Start(Login)
        Using New Dialogs()
            login.txtElibUser.Text = user
            login.txtElibPass.Text = password
            Press(login.cmdOK)
            If Module1.LoggedIN = 2 Then
                login.txtElibUser.Text = key
                login.txtElibPass.Text = key
            Else
                login.txtVaultPass.Text = key
            End If
            Press(login.cmdOK)
        End Using
        Return OpenForm(Of Form1)()
    End Function

    ' Shows the login window as the program's start does. Form2_Load looks for Interop.MSXML2.dll
    ' beside the program, here the test runner, and points strDirectory there.
    Public Sub Start(login As Form2)
        Dim dll As String = IO.Path.Combine(Application.StartupPath, "Interop.MSXML2.dll")
        Dim data As String = Module1.strDirectory
        IO.File.Copy(GetType(MSXML2.XMLHTTP).Assembly.Location, dll, True)
        login.Show()
        IO.File.Delete(dll)
        Module1.strDirectory = data
    End Sub

    ' Runs the login window's message loop as Form2.Main does, the user's steps taken in it.
    ' False when the loop still ran after 20 s; a stand-in main form then ends it.
    Public Function RunsToTheEnd(steps As Action) As Boolean
        Dim program As New ApplicationContext(Login)
        Dim ended As Boolean = True
        Dim user As New Timer With {.Interval = 50}
        Dim watchdog As New Timer With {.Interval = 20000}
        AddHandler user.Tick, Sub()
                                  user.Stop()
                                  steps()
                              End Sub
        AddHandler watchdog.Tick, Sub()
                                      watchdog.Stop()
                                      ended = False
                                      program.MainForm = New Form()
                                      program.MainForm.Show()
                                      program.MainForm.Close()
                                  End Sub
        user.Start()
        watchdog.Start()
        Application.Run(program)
        watchdog.Stop()
        Return ended
    End Function

    ' alice invites bob, and bob accepts at his next sign-in; returns bob's main window
    Public Function MakePals() As Form1
        SignIn("bob", "bob12345", "bob key")
        Dim main As Form1 = SignIn("alice", "alice123", "alice key")
        Using New Dialogs()
            Press(main.cmdAddBuddy)
            OpenForm(Of Form6)().txtBuddy.Text = "bob"
            Press(OpenForm(Of Form6)().cmdAdd)
        End Using
        main = SignIn("bob", "bob12345", "bob key")
        Using New Dialogs()
            Press(OpenForm(Of Form8)().cmdAccept)
        End Using
        Fire(main, "Form1_Activated")
        Return main
    End Function

    ' Gives the Security Key to the Form13 that Edit, Remove, Reset Keys and the tray's Open show
    Public Function EnterKey(key As String) As Dialogs
        Dim d As New Dialogs()
        Dim unlock As Form13 = OpenForm(Of Form13)()
        unlock.txtVaultPass.Text = key
        Press(unlock.cmdOK)
        d.Dispose()
        Return d
    End Function

    ' Cgram tool: choose bob, type, Encrypt, Send
    Public Function SendGram(main As Form1, text As String) As String
        Using d As New Dialogs()
            main.cmbCryptoGPal.SelectedItem = "bob"
            main.txtCryptoG.Text = text
            Press(main.cmdCryptoGEnc)
            Press(main.cmdSendCryptoG)
            Return d.Texts
        End Using
    End Function

    Public Function TempDir() As String
        Dim dir As String = IO.Path.Combine(IO.Path.GetTempPath(), "elvalin-" & Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(dir)
        Return dir
    End Function
End Module

' Starts the Elvalin service stand-in on a free port with its own accounts, and points the
' program's requests at it through ELVALIN_SERVICE.
Public Class Service
    Implements IDisposable
    Private ReadOnly Proc As Process
    Private ReadOnly Address As String

    Public Sub New(Optional version As String = "1.0.0.0", Optional accounts As String = "alice alice123 alice@mail.test" & vbLf & "bob bob12345 bob@mail.test" & vbLf & "carol carol123 carol@mail.test reset")
        Dim probe As New TcpListener(IPAddress.Loopback, 0)
        probe.Start()
        Dim port As Integer = CType(probe.LocalEndpoint, IPEndPoint).Port
        probe.Stop()
        Dim file As String = IO.Path.Combine(TempDir(), "accounts.txt")
        IO.File.WriteAllText(file, accounts)
        Dim exe As String = IO.Path.Combine(IO.Path.GetDirectoryName(New Uri(GetType(Service).Assembly.CodeBase).LocalPath), "ElvalinService.exe")
        Proc = Process.Start(New ProcessStartInfo("mono", """" & exe & """ " & port & " """ & file & """ " & version) With {.UseShellExecute = False, .RedirectStandardOutput = True})
        Proc.StandardOutput.ReadLine()
        Address = "http://127.0.0.1:" & port
        Reachable = True
        Module1.strDirectory = TempDir()
    End Sub

    ' False points the program at a closed port on this machine, as when the network is down
    Public WriteOnly Property Reachable As Boolean
        Set(value As Boolean)
            Environment.SetEnvironmentVariable("ELVALIN_SERVICE", If(value, Address, "http://127.0.0.1:1"))
        End Set
    End Property

    Public Sub Dispose() Implements IDisposable.Dispose
        CloseAll()
        If Not Proc.HasExited Then Proc.Kill()
        Proc.WaitForExit()
    End Sub
End Class

' Python's own smtpd module as the mail server, on 127.0.0.1:25; keeps what it prints
Public Class SmtpServer
    Implements IDisposable
    Private ReadOnly Proc As Process
    Private ReadOnly Output As New Text.StringBuilder()

    Public Sub New()
        Proc = Process.Start(New ProcessStartInfo("python3", "-u -W ignore -m smtpd -n -c DebuggingServer 127.0.0.1:25") With {.UseShellExecute = False, .RedirectStandardOutput = True})
        AddHandler Proc.OutputDataReceived, Sub(s, e)
                                                 SyncLock Output
                                                     Output.AppendLine(e.Data)
                                                 End SyncLock
                                             End Sub
        Proc.BeginOutputReadLine()
        Threading.Thread.Sleep(1500)
    End Sub

    ' What the server has printed once a line holding the text arrives
    Public Function Received(text As String) As String
        For i As Integer = 1 To 100
            SyncLock Output
                If Output.ToString().Contains(text) Then Return Output.ToString()
            End SyncLock
            Threading.Thread.Sleep(100)
        Next
        Return Output.ToString()
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        If Not Proc.HasExited Then Proc.Kill()
        Proc.WaitForExit()
    End Sub
End Class
