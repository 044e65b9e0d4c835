' Keeps the main window's lists in step with the server account and reacts to menu, radio and
' selection events. Form1_Activated and the refresh menu item each post one synchronous grab
' request and walk the XML reply. That reply fills the CryptoPal lists, the identity combo with
' the parallel IdentityIDs array, the cryptogram list view with CryptogramIDs, one Form8 per
' invitation, and the SMTP and OnTop settings. Picking an identity then uses IdentityIDs to fetch
' its username, password and URL from the server, or, when LoggedIN is 3, reads and decrypts a
' numbered local file. Menu items rebuild the tab set and record the shown group in toolBtn, and
' two of them refresh the data first.
Imports System.IO
Imports System.IO.StringReader
Imports System.Runtime.InteropServices
Imports System.Security.Cryptography
Imports System.Text
Imports System.Web
Imports System.Web.Mail
Imports System.Web.UI.Page
Imports MSXML2
Imports System.Xml


Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Reloads identities, CryptoPals, received cryptograms and settings from the server, but only
    ''' while lostFoc is 1. lostFoc is cleared only at the end of a successful load, so after any
    ''' failure the next activation tries again; the activation that closing the error message
    ''' brings finds it cleared.
    ''' </summary>
    Private Sub Form1_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        Try

            ' Every handler in this file begins by restarting the IdleTime count at 0, whatever it
            ' then does.
            IdleTime = 0

            ' Activation does nothing while lostFoc is 0, so only an activation with lostFoc at 1,
            ' as the Catch below leaves it, clears and reloads everything.
            If lostFoc = 1 Then
                ' Everything the reply rebuilds is cleared first, so items from an earlier load
                ' never mix with new ones. NumPals restarts at 0 because it counts the invitations
                ' in this reply only.
                NumPals = 0
                Me.txtUser.Text = ""
                Me.txtPassword.Text = ""
                Me.txtEmail.Text = ""
                Me.txtEmailDecrypt.Text = ""
                Me.txtCryptoG.Text = ""
                Me.cmdWebsite.Visible = False
                Me.cmbusernames.Items.Clear()
                Me.cmbCryptoGPal.Items.Clear()
                Me.cmbCryptoPals.Items.Clear()
                Me.lstManageCPals.Items.Clear()
                Me.lstviewcrypto.Items.Clear()
                ' Columns are removed and added again on every load; without the Clear, each
                ' reload would append another Sender and Date(GMT) pair.
                Me.lstviewcrypto.Columns.Clear()

                Dim mylistitem As New ListViewItem

                lstviewcrypto.View = View.Details

                Dim mycolheader As ColumnHeader = New ColumnHeader
                mycolheader.Text = "Sender"
                mycolheader.Width = 103
                lstviewcrypto.Columns.Add(mycolheader)

                mycolheader = New ColumnHeader
                mycolheader.Text = "Date(GMT)"
                mycolheader.Width = 115
                lstviewcrypto.Columns.Add(mycolheader)

                ' The third argument of open is False, so the request is synchronous: send blocks
                ' the UI thread until the reply arrives, and responseText is complete when it is
                ' read.
                Dim MyHttp As New MSXML2.XMLHTTP
                MyHttp.open("POST", "https://elvalin.example/elvalin.php?", False)
                MyHttp.setRequestHeader("Content-Type", "application/x-www-form-urlencoded")

                ' The body carries the account user, the stored hash and SKEY. The reply is one
                ' XML document that holds every section parsed below.
                MyHttp.send("act=grab" & "&usr=" & elibuser & "&pw=" & elibHash & "&skey=" & SKEY)
                Dim strValues As String
                strValues = MyHttp.responseText
                Dim xmlSReader As StringReader = New StringReader(strValues)
                Dim xmlReader As XmlTextReader = New XmlTextReader(xmlSReader)
                Dim arrayuser As Integer = 0
                Dim arraycrypt As Integer = 0
                ' WhitespaceHandling.None is what makes the fixed triple Read calls below work; if
                ' whitespace nodes were reported, each step would land on whitespace between tags
                ' instead of the next value.
                xmlReader.WhitespaceHandling = WhitespaceHandling.None
                xmlReader.MoveToContent()
                ' Start tags are matched by name, and one Read then moves onto their text, so
                ' Value is the element's content. Elements with other names, and text nodes the
                ' loop reaches itself, are skipped.
                Do While (xmlReader.Read())
                    Select Case xmlReader.NodeType
                        Case XmlNodeType.Text
                        Case XmlNodeType.Element
                            If xmlReader.Name = "name" Then
                                xmlReader.Read()

                                Me.cmbCryptoPals.Items.Add(xmlReader.Value)
                                Me.cmbCryptoGPal.Items.Add(xmlReader.Value)
                                Me.lstManageCPals.Items.Add(xmlReader.Value)
                            ElseIf xmlReader.Name = "descr" Then
                                xmlReader.Read()

                                Me.cmbusernames.Items.Add(xmlReader.Value)

                                ' Three Reads step from the descr text past its end tag and the
                                ' next start tag onto that element's text. For
                                ' <descr>Bank</descr><x>17</x> the reader goes Text Bank,
                                ' EndElement, Element x, Text 17, so 17 is stored. The reply must
                                ' put that element directly after descr.
                                xmlReader.Read()
                                xmlReader.Read()
                                xmlReader.Read()

                                ' IdentityIDs(arrayuser) is the server id for cmbusernames item
                                ' arrayuser. The combo and the array grow together, and the selection
                                ' handlers rely on that index match.
                                ReDim Preserve IdentityIDs(arrayuser)
                                IdentityIDs(arrayuser) = xmlReader.Value
                                arrayuser = arrayuser + 1
                            ElseIf xmlReader.Name = "sendername" Then
                                xmlReader.Read()

                                ' A new row starts from the sender name; its id and its date come
                                ' from the next two elements in order, each reached by the same
                                ' three-Read step.
                                mylistitem = New ListViewItem(xmlReader.Value)

                                xmlReader.Read()
                                xmlReader.Read()
                                xmlReader.Read()

                                ' CryptogramIDs(arraycrypt) holds the id for lstviewcrypto row
                                ' arraycrypt, in the same order as the rows are added.
                                ReDim Preserve CryptogramIDs(arraycrypt)
                                CryptogramIDs(arraycrypt) = xmlReader.Value
                                arraycrypt = arraycrypt + 1

                                xmlReader.Read()
                                xmlReader.Read()
                                xmlReader.Read()

                                ' The third value becomes the Date(GMT) sub-item, and the row is
                                ' added only after that.
                                mylistitem.SubItems.Add(xmlReader.Value)

                                Me.lstviewcrypto.Items.Add(mylistitem)
                            ElseIf xmlReader.Name = "invid" Then
                                xmlReader.Read()

                                ' Each invid element opens its own Form8, filled from three
                                ' consecutive values: the invid text, then the next two elements'
                                ' text for lblElibId and lblUser. A reply with two invitations
                                ' opens two windows and leaves NumPals at 2.
                                Dim frm As New Form8
                                frm.lblInvnum.Text = xmlReader.Value

                                NumPals = NumPals + 1

                                xmlReader.Read()
                                xmlReader.Read()
                                xmlReader.Read()

                                frm.lblElibId.Text = xmlReader.Value

                                xmlReader.Read()
                                xmlReader.Read()
                                xmlReader.Read()

                                frm.lblUser.Text = xmlReader.Value

                                ' Show is non-modal, so parsing continues while the invitation
                                ' windows stay open.
                                frm.Show()
                            ElseIf xmlReader.Name = "SMTP" Then
                                xmlReader.Read()

                                ' CInt throws on non-numeric text, which lands in the Catch with
                                ' the lists only partly filled. If the reply has no SMTP or OnTop
                                ' element, the value held before the load stays in place.
                                SMTP = CInt(xmlReader.Value)

                            ElseIf xmlReader.Name = "OnTop" Then
                                xmlReader.Read()

                                OnTop = CInt(xmlReader.Value)

                            End If
                    End Select
                Loop
                xmlReader.Close()

                ' The stored OnTop preference is applied to the window and to the menu check only
                ' when this reply held no invitation. When NumPals is above 0, TopMost keeps its
                ' current value.
                If NumPals <= 0 Then
                    If OnTop = 0 Then
                        mnuTop.Checked = False
                        Me.TopMost = False
                    Else
                        mnuTop.Checked = True
                        Me.TopMost = True
                    End If
                End If

                ' SMTP equal to 1 hides lnkEmail; any other value leaves its visibility as it was,
                ' since nothing here shows it again.
                If SMTP = 1 Then
                    lnkEmail.Visible = False
                End If

                lostFoc = 0

            End If

        Catch ex As Exception

            lostFoc = 0
            MsgBox("Could Not Establish Connection: Try Again.", , "No Connection")
            lostFoc = 1

        End Try
    End Sub


    Private Sub cmdEdit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdEdit.Click

        IdleTime = 0

        ' With no selection there is nothing to edit, so the handler stops before any of the
        ' shared values below change.
        If cmbusernames.SelectedItem = Nothing Then
            MsgBox("You must Select an Identity to Edit", , "Select Identity")
            Exit Sub
        End If

        ' Edit, UnlockDefy and GBLintIndex are set before Form13 is created and shown.
        Edit = True
        UnlockDefy = 0
        ' GBLintIndex receives the zero-based combo position as text, for example "2" for the
        ' third identity, not the server id held in IdentityIDs.
        GBLintIndex = cmbusernames.SelectedIndex.ToString

        Dim Unlock As New Form13
        Unlock.Show()

    End Sub

    Private Sub cmdClear2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdClear2.Click

        IdleTime = 0

        txtEmail.Text = ""

    End Sub

    Private Sub cmdClear_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdClear.Click

        IdleTime = 0

        txtEmailDecrypt.Text = ""

    End Sub

    Private Sub cmbusernames_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles cmbusernames.MouseUp
        Try

            IdleTime = 0

            ' Clicking an empty combo, or clicking without choosing an item, leaves the boxes as
            ' they are.
            If cmbusernames.SelectedItem = Nothing Then
                Exit Sub
            End If

            ' If user is logged in locally and using older version
            If LoggedIN = 3 Then

                Dim strpassvalue As String = ""
                Dim struservalue As String = ""
                Dim strwebvalue As String = ""
                Dim strNote As String = ""
                Dim bytpassvalue() As Byte
                Dim bytuservalue() As Byte
                Dim bytwebvalue() As Byte
                Dim bytNote() As Byte
                Dim intIndex As Integer
                Dim strFileInData As String

                Dim cStrIndex As String

                ' Local files are numbered from 1 while the combo index starts at 0, so selecting
                ' the first entry opens Data\1.dfy under strDirectory.
                intIndex = cmbusernames.SelectedIndex + 1

                Dim NewTDES As New TripleDes

                cStrIndex = intIndex.ToString 'Convert if Necessary
                strFileInData = strDirectory & "\Data\" & cStrIndex & ".dfy" 'Load Text

                ' Input reads the four fields in the order they were written: password, username,
                ' website, note. A missing file or a short record raises an error that ends in the
                ' Catch below.
                FileOpen(1, strFileInData, OpenMode.Input) 'Open File to Read
                Input(1, strpassvalue) 'Read Password
                Input(1, struservalue) 'Read Username
                Input(1, strwebvalue) 'Read Website
                Input(1, strNote) 'Read Note
                FileClose(1) 'Close File

                ' Each field is Base64 text of encrypted bytes; text that is not valid Base64
                ' raises FormatException, which is caught below.
                bytpassvalue = Convert.FromBase64String(strpassvalue) 'Decode the Base64 string into a byte array
                bytuservalue = Convert.FromBase64String(struservalue)
                bytwebvalue = Convert.FromBase64String(strwebvalue)
                bytNote = Convert.FromBase64String(strNote)

                Dim strDecryptUser, strDecryptPassword, strDecryptWebsite, strDecryptNote As String
                ' Each field is decrypted on its own with the same TripleDes instance.
                strDecryptUser = NewTDES.Decrypt(bytuservalue) 'Decrypt the Username
                strDecryptPassword = NewTDES.Decrypt(bytpassvalue) 'Decrypt the Password
                strDecryptWebsite = NewTDES.Decrypt(bytwebvalue) 'Decrypt the website
                strDecryptNote = NewTDES.Decrypt(bytNote) 'Decrypt the Note

                Me.txtPassword.Text = strDecryptPassword 'Pass Password to the txtbox
                strGWebsite = strDecryptWebsite 'Save website value to strGWebsite
                Me.txtUser.Text = strDecryptUser 'Pass the Username to txtbox

                ' The website button is shown only when there is a site to open; strGWebsite keeps
                ' that value for it.
                If strDecryptWebsite.Length > 0 Then
                    Me.cmdWebsite.Visible = True
                Else
                    Me.cmdWebsite.Visible = False
                End If

                Exit Sub

                ' If user is logged in online or locally with the new version
            Else
                Dim user, pass, weburl As String

                user = ""
                pass = ""
                weburl = ""

                Dim idx As Integer

                idx = cmbusernames.SelectedIndex
                ' IdentityIDs is indexed by the same zero-based position as the combo, so the
                ' combo and the array must change together or the wrong identity is fetched. CInt
                ' throws if the stored id is not numeric.
                Dim identityID As Integer = CInt(IdentityIDs(idx))

                Dim MyHttp As New MSXML2.XMLHTTP

                MyHttp.open("POST", "https://elvalin.example/elvalin.php?", False)
                MyHttp.setRequestHeader("Content-Type", "application/x-www-form-urlencoded")

                ' iid carries the server id. The reply holds the identity's uname, pwd and url,
                ' plus a status element.
                MyHttp.send("act=idty" & "&typ=req" & "&usr=" & elibuser & "&pw=" & elibHash & "&skey=" & SKEY & "&iid=" & identityID)

                Dim strValues As String
                strValues = MyHttp.responseText
                Dim xmlSReader As StringReader = New StringReader(strValues)
                Dim xmlReader As XmlTextReader = New XmlTextReader(xmlSReader)
                ' Whitespace nodes are kept here, but each value is read with a single Read right
                ' after its start tag, so the text directly inside the element is still what is
                ' taken.
                xmlReader.WhitespaceHandling = WhitespaceHandling.All
                xmlReader.MoveToContent()
                Do While (xmlReader.Read())
                    Select Case xmlReader.NodeType
                        Case XmlNodeType.Element
                            If xmlReader.Name = "uname" Then
                                xmlReader.Read()
                                user = xmlReader.Value
                            ElseIf xmlReader.Name = "pwd" Then
                                xmlReader.Read()
                                pass = xmlReader.Value
                            ElseIf xmlReader.Name = "url" Then
                                xmlReader.Read()
                                weburl = xmlReader.Value
                            ElseIf xmlReader.Name = "status" Then
                                xmlReader.Read()
                                ' A status of F ends the handler before any text box changes, so
                                ' the fields of the previously shown identity stay on screen and
                                ' values already parsed are dropped.
                                If xmlReader.Value = "F" Then
                                    'Download not successful
                                    Exit Sub
                                End If
                            End If
                    End Select
                Loop

                ' An element missing from the reply leaves its variable as the empty string; a
                ' missing url therefore hides the website button.
                Me.txtPassword.Text = pass 'Pass Password to the txtbox
                strGWebsite = weburl 'Save website value to strGWebsite
                Me.txtUser.Text = user 'Pass the Username to txtbox

                If strGWebsite.Length > 0 Then
                    Me.cmdWebsite.Visible = True
                Else
                    Me.cmdWebsite.Visible = False
                End If

            End If

        Catch
            ' Shown for every failure in this handler, including a missing or unreadable local
            ' file, which is closed again.
            FileClose(1)
            MsgBox("Could Not Establish Connection with Elvalin.example. You will need to login again.", MsgBoxStyle.Information, "Connection Lost")
            Exit Sub
        End Try

    End Sub

    ''' <summary>
    ''' Runs the same lookup as the MouseUp handler when a key is released in the combo, so choosing
    ''' an identity with the keyboard fills the same boxes.
    ''' </summary>
    Private Sub cmbusernames_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles cmbusernames.KeyUp
        Try

            IdleTime = 0

            If cmbusernames.SelectedItem = Nothing Then
                Exit Sub
            End If

            ' If user is logged in locally and using older version
            If LoggedIN = 3 Then

                Dim strpassvalue As String = ""
                Dim struservalue As String = ""
                Dim strwebvalue As String = ""
                Dim strNote As String = ""
                Dim bytpassvalue() As Byte
                Dim bytuservalue() As Byte
                Dim bytwebvalue() As Byte
                Dim bytNote() As Byte
                Dim intIndex As Integer
                Dim strFileInData As String

                Dim cStrIndex As String

                ' As in MouseUp, the file number is the combo index plus 1.
                intIndex = cmbusernames.SelectedIndex + 1

                Dim NewTDES As New TripleDes

                cStrIndex = intIndex.ToString 'Convert if Necessary
                strFileInData = strDirectory & "\Data\" & cStrIndex & ".dfy" 'Load Text

                FileOpen(1, strFileInData, OpenMode.Input) 'Open File to Read
                Input(1, strpassvalue) 'Read Password
                Input(1, struservalue) 'Read Username
                Input(1, strwebvalue) 'Read Website
                Input(1, strNote) 'Read Note
                FileClose(1) 'Close File

                bytpassvalue = Convert.FromBase64String(strpassvalue) 'Decode the Base64 string into a byte array
                bytuservalue = Convert.FromBase64String(struservalue)
                bytwebvalue = Convert.FromBase64String(strwebvalue)
                bytNote = Convert.FromBase64String(strNote)

                Dim strDecryptUser, strDecryptPassword, strDecryptWebsite, strDecryptNote As String
                strDecryptUser = NewTDES.Decrypt(bytuservalue) 'Decrypt the Username
                strDecryptPassword = NewTDES.Decrypt(bytpassvalue) 'Decrypt the Password
                strDecryptWebsite = NewTDES.Decrypt(bytwebvalue) 'Decrypt the website
                strDecryptNote = NewTDES.Decrypt(bytNote) 'Decrypt the Note

                Me.txtPassword.Text = strDecryptPassword 'Pass Password to the txtbox
                strGWebsite = strDecryptWebsite 'Save website value to strGWebsite
                Me.txtUser.Text = strDecryptUser 'Pass the Username to txtbox

                If strDecryptWebsite.Length > 0 Then
                    Me.cmdWebsite.Visible = True
                Else
                    Me.cmdWebsite.Visible = False
                End If

                Exit Sub

                ' If user is logged in online or locally with the new version
            Else
                Dim user, pass, weburl As String

                user = ""
                pass = ""
                weburl = ""

                Dim idx As Integer

                idx = cmbusernames.SelectedIndex
                ' The same index rule as in MouseUp applies: the combo position and the
                ' IdentityIDs position must match.
                Dim identityID As Integer = CInt(IdentityIDs(idx))

                Dim MyHttp As New MSXML2.XMLHTTP

                MyHttp.open("POST", "https://elvalin.example/elvalin.php?", False)
                MyHttp.setRequestHeader("Content-Type", "application/x-www-form-urlencoded")

                MyHttp.send("act=idty" & "&typ=req" & "&usr=" & elibuser & "&pw=" & elibHash & "&skey=" & SKEY & "&iid=" & identityID)

                Dim strValues As String
                strValues = MyHttp.responseText
                Dim xmlSReader As StringReader = New StringReader(strValues)
                Dim xmlReader As XmlTextReader = New XmlTextReader(xmlSReader)
                xmlReader.WhitespaceHandling = WhitespaceHandling.All
                xmlReader.MoveToContent()
                Do While (xmlReader.Read())
                    Select Case xmlReader.NodeType
                        Case XmlNodeType.Element
                            If xmlReader.Name = "uname" Then
                                xmlReader.Read()
                                user = xmlReader.Value
                            ElseIf xmlReader.Name = "pwd" Then
                                xmlReader.Read()
                                pass = xmlReader.Value
                            ElseIf xmlReader.Name = "url" Then
                                xmlReader.Read()
                                weburl = xmlReader.Value
                            ElseIf xmlReader.Name = "status" Then
                                xmlReader.Read()
                                If xmlReader.Value = "F" Then
                                    'Download not successful
                                    Exit Sub
                                End If
                            End If
                    End Select
                Loop

                Me.txtPassword.Text = pass 'Pass Password to the txtbox
                strGWebsite = weburl 'Save website value to strGWebsite
                Me.txtUser.Text = user 'Pass the Username to txtbox

                If strGWebsite.Length > 0 Then
                    Me.cmdWebsite.Visible = True
                Else
                    Me.cmdWebsite.Visible = False
                End If

            End If
        Catch
            ' As in MouseUp, every failure, local or online, ends with this one message after file
            ' number 1 is closed.
            FileClose(1)
            MsgBox("Could Not Establish Connection with Elvalin.example. You will need to login again.", MsgBoxStyle.Information, "Connection Lost")
            Exit Sub
        End Try

    End Sub

    ''' <summary>
    ''' Checking one cipher unchecks the other, whose own handler then sees Checked False and does
    ''' nothing. Either choice enables cmdEncrypt.
    ''' </summary>
    Private Sub radAES_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles radAES.CheckedChanged

        IdleTime = 0

        If radAES.Checked = True Then
            Me.radTDES.Checked = False
            Me.cmdEncrypt.Enabled = True
        End If

    End Sub

    Private Sub radTDES_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles radTDES.CheckedChanged

        IdleTime = 0

        If radTDES.Checked = True Then
            Me.radAES.Checked = False
            Me.cmdEncrypt.Enabled = True
        End If

    End Sub

    ''' <summary>
    ''' The same pairing applies on the decrypt side, and either choice enables cmdFileDecrypt.
    ''' </summary>
    Private Sub radAES2_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles radAES2.CheckedChanged

        IdleTime = 0

        If radAES2.Checked = True Then
            Me.radTDES2.Checked = False
            Me.cmdFileDecrypt.Enabled = True
        End If

    End Sub

    Private Sub radTDES2_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles radTDES2.CheckedChanged

        IdleTime = 0

        If radTDES2.Checked = True Then
            Me.radAES2.Checked = False
            Me.cmdFileDecrypt.Enabled = True
        End If

    End Sub

    ''' <summary>
    ''' Opens the support page in the default browser through the shell.
    ''' </summary>
    Private Sub MenuItem8_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem8.Click

        IdleTime = 0

        System.Diagnostics.Process.Start("https://www.vendor.example/elvalin/support.php")

    End Sub

    ''' <summary>
    ''' Each tab menu item clears all pages and adds back only its own group. toolBtn records the
    ''' group: 0 for the vault here, then 1 to 4 in the items below.
    ''' </summary>
    Private Sub MenuItem14_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem14.Click

        IdleTime = 0

        Me.TabControl1.TabPages.Clear()
        Me.TabControl1.Controls.Add(Me.tabVault)
        ' The earlier selected index is restored only when tabCBool is True.
        If tabCBool = True Then
            Me.TabControl1.SelectedIndex = tabCurrent
        End If
        toolBtn = 0

    End Sub

    Private Sub MenuItem15_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem15.Click

        IdleTime = 0

        Me.TabControl1.TabPages.Clear()
        Me.TabControl1.Controls.Add(Me.tabFileEncryption)
        Me.TabControl1.Controls.Add(Me.tabFileDecryption)
        If tabCBool = True Then
            Me.TabControl1.SelectedIndex = tabCurrent
        End If
        toolBtn = 1

    End Sub

    Private Sub MenuItem16_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem16.Click

        IdleTime = 0

        Me.TabControl1.TabPages.Clear()
        Me.TabControl1.Controls.Add(Me.tabEmailEncrypt)
        Me.TabControl1.Controls.Add(Me.tabEmailDecrypt)
        If tabCBool = True Then
            Me.TabControl1.SelectedIndex = tabCurrent
        End If
        toolBtn = 2

    End Sub

    ''' <summary>
    ''' Manual reload with the same grab request and parse as Form1_Activated. It runs whatever
    ''' lostFoc holds and leaves it unchanged, keeps the email boxes, sets each invitation window
    ''' TopMost, and does not apply the SMTP setting.
    ''' </summary>
    Private Sub MenuItem17_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem17.Click

        ' The cursor is set back after the Try, so it returns to the arrow on success and on
        ' failure alike.
        Cursor.Current = Cursors.WaitCursor

        IdleTime = 0

        Try

            NumPals = 0
            Me.txtUser.Text = ""
            Me.txtPassword.Text = ""
            Me.cmdWebsite.Visible = False
            Me.cmbusernames.Items.Clear()
            Me.cmbCryptoGPal.Items.Clear()
            Me.cmbCryptoPals.Items.Clear()
            Me.lstManageCPals.Items.Clear()
            Me.lstviewcrypto.Items.Clear()
            Me.lstviewcrypto.Columns.Clear()

            Dim mylistitem As New ListViewItem

            lstviewcrypto.View = View.Details

            Dim mycolheader As ColumnHeader = New ColumnHeader
            mycolheader.Text = "Sender"
            mycolheader.Width = 103
            lstviewcrypto.Columns.Add(mycolheader)

            mycolheader = New ColumnHeader
            mycolheader.Text = "Date(GMT)"
            mycolheader.Width = 115
            lstviewcrypto.Columns.Add(mycolheader)

            Dim MyHttp As New MSXML2.XMLHTTP
            MyHttp.open("POST", "https://elvalin.example/elvalin.php?", False)
            MyHttp.setRequestHeader("Content-Type", "application/x-www-form-urlencoded")

            MyHttp.send("act=grab" & "&usr=" & elibuser & "&pw=" & elibHash & "&skey=" & SKEY)
            Dim strValues As String
            strValues = MyHttp.responseText
            Dim xmlSReader As StringReader = New StringReader(strValues)
            Dim xmlReader As XmlTextReader = New XmlTextReader(xmlSReader)
            Dim arrayuser As Integer = 0
            Dim arraycrypt As Integer = 0
            ' The same parsing rules as in Form1_Activated apply: whitespace is off, and
            ' consecutive elements are reached with fixed three-Read steps.
            xmlReader.WhitespaceHandling = WhitespaceHandling.None
            xmlReader.MoveToContent()
            Do While (xmlReader.Read())
                Select Case xmlReader.NodeType
                    Case XmlNodeType.Text
                    Case XmlNodeType.Element
                        If xmlReader.Name = "name" Then
                            xmlReader.Read()

                            Me.cmbCryptoPals.Items.Add(xmlReader.Value)
                            Me.cmbCryptoGPal.Items.Add(xmlReader.Value)
                            Me.lstManageCPals.Items.Add(xmlReader.Value)
                        ElseIf xmlReader.Name = "descr" Then
                            xmlReader.Read()

                            Me.cmbusernames.Items.Add(xmlReader.Value)

                            xmlReader.Read()
                            xmlReader.Read()
                            xmlReader.Read()

                            ReDim Preserve IdentityIDs(arrayuser)
                            IdentityIDs(arrayuser) = xmlReader.Value
                            arrayuser = arrayuser + 1
                        ElseIf xmlReader.Name = "sendername" Then
                            xmlReader.Read()

                            mylistitem = New ListViewItem(xmlReader.Value)

                            xmlReader.Read()
                            xmlReader.Read()
                            xmlReader.Read()

                            ReDim Preserve CryptogramIDs(arraycrypt)
                            CryptogramIDs(arraycrypt) = xmlReader.Value
                            arraycrypt = arraycrypt + 1

                            xmlReader.Read()
                            xmlReader.Read()
                            xmlReader.Read()

                            mylistitem.SubItems.Add(xmlReader.Value)

                            Me.lstviewcrypto.Items.Add(mylistitem)
                        ElseIf xmlReader.Name = "invid" Then
                            xmlReader.Read()

                            Dim frm As New Form8
                            frm.lblInvnum.Text = xmlReader.Value

                            NumPals = NumPals + 1

                            xmlReader.Read()
                            xmlReader.Read()
                            xmlReader.Read()

                            frm.lblElibId.Text = xmlReader.Value

                            xmlReader.Read()
                            xmlReader.Read()
                            xmlReader.Read()

                            frm.lblUser.Text = xmlReader.Value

                            frm.TopMost = True
                            frm.Show()
                        ElseIf xmlReader.Name = "SMTP" Then
                            xmlReader.Read()

                            SMTP = CInt(xmlReader.Value)

                        ElseIf xmlReader.Name = "OnTop" Then
                            xmlReader.Read()

                            OnTop = CInt(xmlReader.Value)

                        End If
                End Select
            Loop
            xmlReader.Close()

            If NumPals <= 0 Then
                If OnTop = 0 Then
                    mnuTop.Checked = False
                    Me.TopMost = False
                Else
                    mnuTop.Checked = True
                    Me.TopMost = True
                End If
            End If
        Catch
            ' A failure keeps whatever was added to the cleared lists before it.
            MsgBox("Could Not Establish Connection: Try Again.", , "No Connection")
        End Try

        Cursor.Current = Cursors.Arrow

    End Sub

    Private Sub MenuItem19_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem19.Click

        IdleTime = 0

        ' PerformClick runs the refresh handler synchronously, so the data is reloaded before the
        ' tabs are rebuilt.
        MenuItem17.PerformClick()

        Me.TabControl1.TabPages.Clear()
        Me.TabControl1.Controls.Add(Me.tabRSS)
        Me.TabControl1.Controls.Add(Me.tabSendCrypto)
        If tabCBool = True Then
            Me.TabControl1.SelectedIndex = tabCurrent
        End If
        toolBtn = 3

    End Sub

    Private Sub MenuItem20_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem20.Click

        IdleTime = 0

        ' The same refresh runs first, then only the pals page is shown and toolBtn becomes 4.
        MenuItem17.PerformClick()

        Me.TabControl1.TabPages.Clear()
        Me.TabControl1.Controls.Add(Me.tabPals)
        If tabCBool = True Then
            Me.TabControl1.SelectedIndex = tabCurrent
        End If
        toolBtn = 4

    End Sub

    ''' <summary>
    ''' Toggles the always-on-top state locally, then posts the new value as ot=1 or ot=0 with
    ''' act=snd_ot; the reply is not read. OnTop holds the same 0 or 1 that the reload code reads
    ''' into it.
    ''' </summary>
    Private Sub mnuTop_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuTop.Click

        IdleTime = 0

        If mnuTop.Checked = False Then

            mnuTop.Checked = True

            OnTop = 1

            Me.TopMost = True

            Dim MyHttp As New MSXML2.XMLHTTP

            MyHttp.open("POST", "https://elvalin.example/elvalin.php?", False)
            MyHttp.setRequestHeader("Content-Type", "application/x-www-form-urlencoded")

            MyHttp.send("act=snd_ot" & "&usr=" & elibuser & "&pw=" & elibHash & "&ot=1")

        Else

            mnuTop.Checked = False

            OnTop = 0
            Me.TopMost = False

            Dim MyHttp As New MSXML2.XMLHTTP

            MyHttp.open("POST", "https://elvalin.example/elvalin.php?", False)
            MyHttp.setRequestHeader("Content-Type", "application/x-www-form-urlencoded")

            MyHttp.send("act=snd_ot" & "&usr=" & elibuser & "&pw=" & elibHash & "&ot=0")

        End If

    End Sub

    Private Sub cmdViewProfile_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdViewProfile.Click
        Try

            IdleTime = 0

            ' A profile is opened only when a CryptoPal is held in ElibPal.
            If ElibPal <> Nothing Then

                Dim token As Integer
                ' Four random bytes form a UInt32. Mod 49999996 maps it to 0..49999995, and adding
                ' 4 gives a token from 4 to 49999999, small enough for CInt. For a value of
                ' 100000000 the remainder is 8 and the token is 12.
                Dim rndBytes(3) As Byte
                Using rng As New RNGCryptoServiceProvider
                    rng.GetBytes(rndBytes)
                End Using
                token = 4 + CInt(BitConverter.ToUInt32(rndBytes, 0) Mod 49999996UI)

                Dim MyHttp As New MSXML2.XMLHTTP

                MyHttp.open("POST", "https://www.vendor.example/elvalin/token_generator.php?", False)
                MyHttp.setRequestHeader("Content-Type", "application/x-www-form-urlencoded")

                ' The request is synchronous, so the token is sent before the browser opens; the
                ' same token goes into the profile link as tkn.
                MyHttp.send("typ=profile_token" & "&username=" & elibuser & "&password=" & elibHash & "&token=" & token)

                ' The browser opens the profile with the pal name, the user and the token that was
                ' sent just before.
                System.Diagnostics.Process.Start("https://www.vendor.example/elvalin/profile.php?pun=" & ElibPal & "&uid=" & elibuser & "&tkn=" & token)

            Else
                MsgBox("Select a CryptoPal to view their Profile.", MsgBoxStyle.Information, "Select CryptoPal")
                Exit Sub
            End If

        Catch
            MsgBox("Could not Establish Internet Connection: Try Again.", MsgBoxStyle.Information, "No Connection")
            Exit Sub
        End Try
    End Sub

End Class
