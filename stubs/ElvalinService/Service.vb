' Stand-in for the Elvalin web service (elvalin.php, service.php, gateway.php, vault.php,
' api.php, token_generator.php, elvalin_update.php), which can't be had here. Written from
' the program's callers alone: it answers a form-encoded POST on any path and acts on act.
' Its sign-in part is a plain stand-in: the accounts come from a file, one a line,
' "username password email [reset]". All state lives in memory while it runs.
' Start: mono ElvalinService.exe PORT ACCOUNTS_FILE VERSION
Imports System.IO
Imports System.Net
Imports System.Security.Cryptography
Imports System.Security
Imports System.Text

Module Service

    Class Account
        Public ID As Integer
        Public Name, PassHash, Email As String
        Public Reset As Boolean
        Public Pk, Prk, Sk, Skey As String
        Public Failures As Integer
        Public Locked As Boolean
        Public OnTop As String = "0"
        Public Smtp As Dictionary(Of String, String)
        Public Pals As New List(Of String)
        Public Tokens As New List(Of String)
    End Class

    Class Identity
        Public ID As Integer
        Public Owner, Descr, Uname, Pass, Url As String
    End Class

    Class Gram
        Public ID As Integer
        Public Recipient, Sender, Text, SentOn As String
    End Class

    Class Invitation
        Public ID As Integer
        Public Inviter, Invitee As String
    End Class

    ReadOnly Accounts As New Dictionary(Of String, Account)
    ReadOnly Identities As New List(Of Identity)
    ReadOnly Grams As New List(Of Gram)
    ReadOnly Invitations As New List(Of Invitation)
    Dim NextID As Integer = 1
    Dim Version As String

    Sub Main(ByVal args As String())
        Version = args(2)
        For Each line As String In File.ReadAllLines(args(1))
            Dim words As String() = line.Split(New Char() {" "c}, StringSplitOptions.RemoveEmptyEntries)
            If words.Length >= 3 Then
                Dim acc As New Account With {.ID = Accounts.Count + 1, .Name = words(0), .PassHash = Sha1Hex(words(1)), .Email = words(2)}
                acc.Reset = words.Length > 3 AndAlso words(3) = "reset"
                Accounts(acc.Name) = acc
            End If
        Next
        Dim listener As New HttpListener()
        listener.Prefixes.Add("http://127.0.0.1:" & args(0) & "/")
        listener.Start()
        Console.WriteLine("Elvalin service stand-in listening on http://127.0.0.1:" & args(0) & "/")
        Do
            Dim context As HttpListenerContext = listener.GetContext()
            Dim reply As String
            Try
                Dim body As String
                Using reader As New StreamReader(context.Request.InputStream, Encoding.UTF8)
                    body = reader.ReadToEnd()
                End Using
                reply = Handle(ParseForm(body))
            Catch ex As Exception
                Console.WriteLine(ex.ToString())
                reply = Reply("F")
            End Try
            Dim bytes As Byte() = Encoding.UTF8.GetBytes(reply)
            context.Response.ContentType = "text/xml; charset=utf-8"
            context.Response.ContentLength64 = bytes.Length
            context.Response.OutputStream.Write(bytes, 0, bytes.Length)
            context.Response.Close()
        Loop
    End Sub

    Function ParseForm(ByVal body As String) As Dictionary(Of String, String)
        Dim form As New Dictionary(Of String, String)
        For Each pair As String In body.Split("&"c)
            Dim at As Integer = pair.IndexOf("="c)
            If at > 0 Then form(pair.Substring(0, at)) = WebUtility.UrlDecode(pair.Substring(at + 1))
        Next
        Return form
    End Function

    Function Field(ByVal form As Dictionary(Of String, String), ByVal name As String) As String
        Dim value As String = Nothing
        If form.TryGetValue(name, value) Then Return value
        Return ""
    End Function

    Function Sha1Hex(ByVal text As String) As String
        Dim sb As New StringBuilder()
        For Each b As Byte In New SHA1Managed().ComputeHash(Encoding.UTF8.GetBytes(text))
            sb.Append(b.ToString("x2"))
        Next
        Return sb.ToString()
    End Function

    Function FromHex(ByVal hex As String) As String
        Dim bytes(hex.Length \ 2 - 1) As Byte
        For i As Integer = 0 To bytes.Length - 1
            bytes(i) = Convert.ToByte(hex.Substring(i * 2, 2), 16)
        Next
        Return Encoding.UTF8.GetString(bytes)
    End Function

    ' An element with its value; an empty value is written <x></x>, never <x />
    Function El(ByVal name As String, ByVal value As String) As String
        Return "<" & name & ">" & SecurityElement.Escape(If(value, "")) & "</" & name & ">"
    End Function

    ' A reply that holds exactly one text node
    Function Reply(ByVal text As String) As String
        Return "<?xml version=""1.0""?><reply>" & SecurityElement.Escape(text) & "</reply>"
    End Function

    Function Doc(ByVal inner As String) As String
        Return "<?xml version=""1.0""?><reply>" & inner & "</reply>"
    End Function

    Function Handle(ByVal form As Dictionary(Of String, String)) As String
        Dim act As String = Field(form, "act")
        Dim acc As Account = Nothing

        If act = "" AndAlso Field(form, "typ") = "profile_token" Then
            If Not Accounts.TryGetValue(Field(form, "username"), acc) OrElse acc.PassHash <> Field(form, "password") Then Return Reply("F")
            acc.Tokens.Add(Field(form, "token"))
            Return Reply("S")
        End If

        If act = "login" Then Return Login(Field(form, "usr"), Field(form, "pw"))

        If Not Accounts.TryGetValue(Field(form, "usr"), acc) OrElse acc.PassHash <> Field(form, "pw") OrElse acc.Locked Then Return Reply("F")
        Dim skeyCheck As Boolean = form.ContainsKey("skey") AndAlso Not (act = "sku" OrElse (act = "iku" AndAlso acc.Skey Is Nothing))
        If skeyCheck AndAlso acc.Skey <> Field(form, "skey") Then Return Reply("F")

        Select Case act
            Case "iku", "sku"
                If act = "sku" AndAlso Not acc.Reset Then Return Reply("F")
                If acc.Skey IsNot Nothing Then Grams.RemoveAll(Function(g) g.Recipient = acc.Name)
                acc.Pk = Field(form, "pk") : acc.Prk = Field(form, "prk")
                acc.Sk = Field(form, "sk") : acc.Skey = Field(form, "skey")
                acc.Reset = False
                Return Reply("S")
            Case "check_sk"
                Return Reply(If(acc.Sk IsNot Nothing AndAlso acc.Sk = Field(form, "sk"), "S", "F"))
            Case "req_prk"
                Return Reply(acc.Prk)
            Case "change_sk"
                acc.Skey = Field(form, "nskey") : acc.Sk = Field(form, "nhash")
                Return Reply("S")
            Case "grab"
                Return Grab(acc)
            Case "idty"
                Return IdentityAct(acc, form)
            Case "req_ppk"
                Dim pal As Account = Nothing
                If Not acc.Pals.Contains(Field(form, "pun")) OrElse Not Accounts.TryGetValue(Field(form, "pun"), pal) Then Return Reply("F")
                Return Doc(El("pk", pal.Pk))
            Case "sndgram"
                Dim pun As String = Field(form, "pun")
                If Not acc.Pals.Contains(pun) Then Return Reply("You may only send CryptoGrams to your CryptoPals.")
                If Grams.FindAll(Function(g) g.Recipient = pun).Count >= 25 Then Return Reply(pun & "'s CryptoBox is full. Try again later.")
                Grams.Add(New Gram With {.ID = NewID(), .Recipient = pun, .Sender = acc.Name, .Text = Field(form, "cgram"), .SentOn = DateTime.UtcNow.ToString("yyyy-MM-dd HH:mm:ss")})
                Return Reply("Your CryptoGram was sent to " & pun & ".")
            Case "req_cm"
                Dim gram As Gram = Grams.Find(Function(g) g.Recipient = acc.Name AndAlso g.ID.ToString() = Field(form, "cgramid"))
                If gram Is Nothing Then Return Reply("F")
                Return Doc(El("msg", gram.Text))
            Case "delgram"
                Grams.RemoveAll(Function(g) g.Recipient = acc.Name AndAlso g.ID.ToString() = Field(form, "cgramid"))
                Return Reply("S")
            Case "inv"
                Return Invite(acc, form)
            Case "acpt", "rej"
                Dim inv As Invitation = Invitations.Find(Function(i) i.Invitee = acc.Name AndAlso i.ID.ToString() = Field(form, "invid"))
                If inv Is Nothing Then Return Reply("This invitation no longer exists.")
                Invitations.Remove(inv)
                If act = "rej" Then Return Reply("You have rejected " & inv.Inviter & "'s invitation.")
                If Not acc.Pals.Contains(inv.Inviter) Then
                    acc.Pals.Add(inv.Inviter)
                    Accounts(inv.Inviter).Pals.Add(acc.Name)
                End If
                Return Reply("You and " & inv.Inviter & " are now CryptoPals.")
            Case "del"
                Dim pun As String = Field(form, "pun")
                If Not acc.Pals.Remove(pun) Then Return Reply(pun & " is not one of your CryptoPals.")
                Accounts(pun).Pals.Remove(acc.Name)
                Return Reply(pun & " has been removed from your CryptoPals.")
            Case "snd_ot"
                acc.OnTop = Field(form, "ot")
                Return Reply("S")
            Case "smtp"
                If Field(form, "typ") = "snd" Then
                    acc.Smtp = New Dictionary(Of String, String)
                    For Each key As String In New String() {"sun", "spw", "seml", "surl", "sprt", "sntlm", "ssl"}
                        acc.Smtp(key) = Field(form, key)
                    Next
                    Return Reply("S")
                End If
                Dim sb As New StringBuilder()
                For Each key As String In New String() {"sun", "spw", "seml", "surl", "sprt", "sntlm", "ssl"}
                    sb.Append(El(key, If(acc.Smtp Is Nothing, "", acc.Smtp(key))))
                Next
                Return Doc(sb.ToString())
            Case "email_request"
                Dim pal As Account = Nothing
                If Not acc.Pals.Contains(Field(form, "pal")) OrElse Not Accounts.TryGetValue(Field(form, "pal"), pal) Then Return Doc(El("value", ""))
                Return Doc(El("value", pal.Email))
            Case "version_request"
                Return Doc(El("value", Version))
            Case "update_token"
                acc.Tokens.Add(Field(form, "tkn"))
                Return Reply("S")
        End Select
        Return Reply("F")
    End Function

    Function NewID() As Integer
        NextID += 1
        Return NextID
    End Function

    Function Login(ByVal usr As String, ByVal pw As String) As String
        Dim acc As Account = Nothing
        If Not Accounts.TryGetValue(usr, acc) Then Return Reply("F")
        If Not acc.Locked AndAlso acc.PassHash = pw Then
            acc.Failures = 0
            If acc.Reset Then Return Doc(El("status", "K"))
            If acc.Skey Is Nothing Then Return Doc(El("status", "N"))
            Return Doc(El("status", "S"))
        End If
        If Not acc.Locked Then acc.Failures += 1
        If acc.Failures < 4 Then Return Doc(El("status", "F"))
        If acc.Failures = 4 Then Return Doc(El("status", "W"))
        acc.Locked = True
        ' Form2 reads the attempt id four Reads after the L
        Return Doc(El("status", "L") & "<attempt>" & El("bid", NewID().ToString()) & "</attempt>")
    End Function

    Function Grab(ByVal acc As Account) As String
        Dim sb As New StringBuilder()
        For Each pal As String In acc.Pals
            sb.Append(El("name", pal))
        Next
        For Each idt As Identity In Identities.FindAll(Function(i) i.Owner = acc.Name)
            sb.Append(El("descr", idt.Descr)).Append(El("id", idt.ID.ToString()))
        Next
        For Each gram As Gram In Grams.FindAll(Function(g) g.Recipient = acc.Name)
            sb.Append(El("sendername", gram.Sender)).Append(El("id", gram.ID.ToString())).Append(El("date", gram.SentOn))
        Next
        For Each inv As Invitation In Invitations.FindAll(Function(i) i.Invitee = acc.Name)
            sb.Append(El("invid", inv.ID.ToString())).Append(El("palid", Accounts(inv.Inviter).ID.ToString())).Append(El("user", inv.Inviter))
        Next
        sb.Append(El("SMTP", If(acc.Smtp Is Nothing, "0", "1"))).Append(El("OnTop", acc.OnTop))
        Return Doc(sb.ToString())
    End Function

    Function IdentityAct(ByVal acc As Account, ByVal form As Dictionary(Of String, String)) As String
        Dim typ As String = Field(form, "typ")
        Dim idt As Identity = Nothing
        If typ <> "new" Then
            idt = Identities.Find(Function(i) i.Owner = acc.Name AndAlso i.ID.ToString() = Field(form, "iid"))
            If idt Is Nothing Then Return Doc(El("status", "F"))
        End If
        Select Case typ
            Case "req"
                Return Doc(El("uname", idt.Uname) & El("pwd", idt.Pass) & El("url", idt.Url) & El("descr", idt.Descr) & El("status", "S"))
            Case "del"
                Identities.Remove(idt)
                Return Reply("S")
            Case "new", "mod"
                Dim descr As String = FromHex(Field(form, "descr"))
                If Identities.Exists(Function(i) i.Owner = acc.Name AndAlso i.Descr = descr AndAlso i IsNot idt) Then Return Reply("D")
                If idt Is Nothing Then
                    idt = New Identity With {.ID = NewID(), .Owner = acc.Name}
                    Identities.Add(idt)
                End If
                idt.Descr = descr
                idt.Uname = FromHex(Field(form, "uname"))
                idt.Pass = FromHex(Field(form, "pass"))
                idt.Url = FromHex(Field(form, "url"))
                Return Reply("S")
        End Select
        Return Reply("F")
    End Function

    Function Invite(ByVal acc As Account, ByVal form As Dictionary(Of String, String)) As String
        Dim pal As Account = Nothing
        If form.ContainsKey("eml") Then
            For Each other As Account In Accounts.Values
                If String.Compare(other.Email, Field(form, "eml"), True) = 0 Then pal = other
            Next
        Else
            Accounts.TryGetValue(Field(form, "pal"), pal)
        End If
        If pal Is Nothing Then Return Reply("There is no Elvalin user by that name or email.")
        If pal Is acc Then Return Reply("You cannot add yourself as a CryptoPal.")
        If acc.Pals.Contains(pal.Name) Then Return Reply(pal.Name & " is already your CryptoPal.")
        If Not Invitations.Exists(Function(i) i.Inviter = acc.Name AndAlso i.Invitee = pal.Name) Then
            Invitations.Add(New Invitation With {.ID = NewID(), .Inviter = acc.Name, .Invitee = pal.Name})
        End If
        Return Reply("Your invitation was sent to " & pal.Name & ".")
    End Function

End Module
