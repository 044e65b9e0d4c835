' Collects a pal's username or e-mail address from the user and sends it as an invite request to
' the server in a synchronous form POST. The click handler builds the request body and reads the
' XML reply, showing each text node in a message box. The two radio handlers keep the options
' exclusive and switch the label and tooltip to match. The key handler clears the box whenever a
' listed punctuation key is pressed.
Imports MSXML2
Imports System
Imports System.IO
Imports System.Xml
Imports System.Web.HttpUtility

Public Class Form6
    Inherits System.Windows.Forms.Form

    Public Sub New()
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' Clears the text box only after the whole reply has been read without error. If the reply is
    ''' not well-formed XML, XmlTextReader throws, and both Close and the clearing are skipped.
    ''' </summary>
    Private Sub cmdAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAdd.Click

        ' Send this user a Buddy Request

        Dim Pal As String
        Dim sreader As StringReader
        Dim xreader As XmlTextReader

        ' The choice decides the field name the server sees. For example, with e-mail checked and
        ' "a b@x" typed, Pal becomes "&eml=a+b%40x", because UrlEncode turns a space into + and @
        ' into %40.
        If rademail.Checked = True Then
            Pal = "&eml=" & UrlEncode(txtBuddy.Text)
        Else
            Pal = "&pal=" & UrlEncode(txtBuddy.Text)
        End If

        ' Connect and POST data

        Dim http As MSXML2.XMLHTTP = New MSXML2.XMLHTTPClass()
        ' The False argument makes the request synchronous, so send blocks this UI thread until
        ' the reply arrives, and responseText is already filled when it is read below.
        http.open("POST", "https://elvalin.example/elvalin.php?", False)
        http.setRequestHeader("Content-Type", "application/x-www-form-urlencoded")
        ' Only the pal value goes through UrlEncode; the two Module1 values are joined into the
        ' body as they are stored.
        http.send("act=inv&usr=" & Module1.elibuser & "&pw=" & Module1.elibHash & Pal)

        ' Read the response from the Elvalin Server

        ' Load all text in the XMLHTTP object response.
        Dim content As String = http.responseText
        sreader = New StringReader(content)
        xreader = New XmlTextReader(sreader)
        Dim returnvalue As String

        ' Dropping whitespace nodes keeps line breaks between elements from reaching the Text
        ' case, where each would pop up an empty message box.
        xreader.WhitespaceHandling = WhitespaceHandling.None
        xreader.MoveToContent()

        ' Each Text node in the reply shows its own message box, so a reply with two text elements
        ' gives two boxes, and a reply with none shows nothing.
        Do While xreader.Read()
            Select Case xreader.NodeType
                Case XmlNodeType.Text
                    returnvalue = xreader.Value
                    MsgBox(returnvalue, MsgBoxStyle.Information, "Message")
            End Select
        Loop

        xreader.Close()
        ' Clean-up the pal text box
        txtBuddy.Text = ""

    End Sub

    Private Sub Form6_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' Make sure this window is always on top
        Me.TopMost = True
        Me.Location = Module1.WindowPosition

        ' Make the username the default value
        radusername.Checked = True
        txtBuddy.Select()

    End Sub

    Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Runs whenever the box changes state, including when it is unchecked. The explicit uncheck
    ''' below keeps the two options exclusive.
    ''' </summary>
    Private Sub rademail_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rademail.CheckedChanged

        Label3.Text = "Pal E-mail Address"
        ToolTip1.SetToolTip(txtBuddy, "Enter the Email address of the Pal you wish to add. This must be the Email that they used to register.")

        If rademail.Checked = True Then
            radusername.Checked = False
        End If

    End Sub

    Private Sub radusername_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles radusername.CheckedChanged

        Label3.Text = "Pal Username"
        ToolTip1.SetToolTip(txtBuddy, "Enter the Elvalin Username of the Pal you wish to add.")

        If radusername.Checked = True Then
            rademail.Checked = False
        End If

    End Sub

    ''' <summary>
    ''' Shift decides which character a physical key produced; for example, OemPeriod with Shift is
    ''' "&gt;" and is rejected, while a plain period falls through to the Else branch and is
    ''' allowed. A match shows a message, empties the whole box and gives focus back to it.
    ''' </summary>
    Private Sub txtBuddy_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtBuddy.KeyDown

        ' If the shift key is pushed down the keycodes below are printable characters.
        ' Mask these characters from the user.

        If e.Modifiers = Keys.Shift Then
            Select Case e.KeyCode

                Case Keys.OemQuestion
                    MsgBox("? is not a valid character", MsgBoxStyle.OkOnly, "Invalid Character")
                    txtBuddy.Text = Nothing
                    txtBuddy.Focus()
                Case Keys.OemPeriod
                    MsgBox("> is not a valid character", MsgBoxStyle.OkOnly, "Invalid Character")
                    txtBuddy.Text = Nothing
                    txtBuddy.Focus()
                Case Keys.OemOpenBrackets
                    MsgBox("{ is not a valid character", MsgBoxStyle.OkOnly, "Invalid Character")
                    txtBuddy.Text = Nothing
                    txtBuddy.Focus()
                Case Keys.OemCloseBrackets
                    MsgBox("} is not a valid character", MsgBoxStyle.OkOnly, "Invalid Character")
                    txtBuddy.Text = Nothing
                    txtBuddy.Focus()
                Case Keys.Oemtilde
                    MsgBox("~ is not a valid character", MsgBoxStyle.OkOnly, "Invalid Character")
                    txtBuddy.Text = Nothing
                    txtBuddy.Focus()
                Case Keys.Oemcomma
                    MsgBox(", is not a valid character", MsgBoxStyle.OkOnly, "Invalid Character")
                    txtBuddy.Text = Nothing
                    txtBuddy.Focus()
                Case Keys.OemQuotes
                    MsgBox("Quotation Marks are not a valid characters", MsgBoxStyle.OkOnly, "Invalid Character")
                    txtBuddy.Text = Nothing
                    txtBuddy.Focus()

            End Select

        Else

            ' Keys not listed here, including the plain period, pass through untouched.
            Select Case e.KeyCode
                Case Keys.OemCloseBrackets
                    MsgBox("] is not a valid character", MsgBoxStyle.OkOnly, "Invalid Character")
                    txtBuddy.Text = Nothing
                    txtBuddy.Focus()
                Case Keys.OemSemicolon
                    MsgBox("; is not a valid character", MsgBoxStyle.OkOnly, "Invalid Character")
                    txtBuddy.Text = Nothing
                    txtBuddy.Focus()
                Case Keys.OemOpenBrackets
                    MsgBox("[ is not a valid character", MsgBoxStyle.OkOnly, "Invalid Character")
                    txtBuddy.Text = Nothing
                    txtBuddy.Focus()
                Case Keys.OemQuotes
                    MsgBox("' is not a valid character", MsgBoxStyle.OkOnly, "Invalid Character")
                    txtBuddy.Text = Nothing
                    txtBuddy.Focus()
                Case Keys.Oemcomma
                    MsgBox(", is not a valid character", MsgBoxStyle.OkOnly, "Invalid Character")
                    txtBuddy.Text = Nothing
                    txtBuddy.Focus()
                Case Keys.Oemtilde
                    MsgBox("` is not a valid character", MsgBoxStyle.OkOnly, "Invalid Character")
                    txtBuddy.Text = Nothing
                    txtBuddy.Focus()
            End Select

        End If

    End Sub

End Class
