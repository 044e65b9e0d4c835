Partial Public Class Form1
    Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(Form1))
        Me.MenuItem2 = New System.Windows.Forms.MenuItem
        Me.TabControl1 = New System.Windows.Forms.TabControl
        Me.tabVault = New System.Windows.Forms.TabPage
        Me.cmdWebsite = New System.Windows.Forms.Button
        Me.cmbusernames = New System.Windows.Forms.ListBox
        Me.cmdEdit = New System.Windows.Forms.Button
        Me.lblIDdesc = New System.Windows.Forms.Label
        Me.lbluser = New System.Windows.Forms.Label
        Me.txtUser = New System.Windows.Forms.TextBox
        Me.cmdDelete = New System.Windows.Forms.Button
        Me.cmdClipboard = New System.Windows.Forms.Button
        Me.txtPassword = New System.Windows.Forms.TextBox
        Me.lblPassword = New System.Windows.Forms.Label
        Me.chkHide = New System.Windows.Forms.CheckBox
        Me.cmdAdd = New System.Windows.Forms.Button
        Me.tabFileEncryption = New System.Windows.Forms.TabPage
        Me.prgbarenc = New System.Windows.Forms.ProgressBar
        Me.chkDelete = New System.Windows.Forms.CheckBox
        Me.radTDES = New System.Windows.Forms.RadioButton
        Me.radAES = New System.Windows.Forms.RadioButton
        Me.lblencType = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.lblEncryptedFile = New System.Windows.Forms.Label
        Me.cmdEncrypt = New System.Windows.Forms.Button
        Me.cmdBrowseDecrypt = New System.Windows.Forms.Button
        Me.chkUsePass = New System.Windows.Forms.CheckBox
        Me.txtFilePass = New System.Windows.Forms.TextBox
        Me.txtDecryptedFile = New System.Windows.Forms.TextBox
        Me.txtEncryptedFile = New System.Windows.Forms.TextBox
        Me.tabFileDecryption = New System.Windows.Forms.TabPage
        Me.prgbardec = New System.Windows.Forms.ProgressBar
        Me.radTDES2 = New System.Windows.Forms.RadioButton
        Me.radAES2 = New System.Windows.Forms.RadioButton
        Me.lblEncType2 = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.Label5 = New System.Windows.Forms.Label
        Me.cmdFileDecrypt = New System.Windows.Forms.Button
        Me.cmdbrowseFiletoDecrypt = New System.Windows.Forms.Button
        Me.chkDecrypt = New System.Windows.Forms.CheckBox
        Me.txtFileDecryptPass = New System.Windows.Forms.TextBox
        Me.txtFiletoDecrypt = New System.Windows.Forms.TextBox
        Me.txtFileDecrypted = New System.Windows.Forms.TextBox
        Me.Label6 = New System.Windows.Forms.Label
        Me.tabEmailEncrypt = New System.Windows.Forms.TabPage
        Me.lnkEmail = New System.Windows.Forms.LinkLabel
        Me.cmdSendEmail = New System.Windows.Forms.Button
        Me.cmdClear2 = New System.Windows.Forms.Button
        Me.cmbCryptoPals = New System.Windows.Forms.ListBox
        Me.lblSendTo = New System.Windows.Forms.Label
        Me.lblEncryption = New System.Windows.Forms.Label
        Me.cmdEncryptEmail = New System.Windows.Forms.Button
        Me.txtEmail = New System.Windows.Forms.TextBox
        Me.cmdCopy = New System.Windows.Forms.Button
        Me.tabEmailDecrypt = New System.Windows.Forms.TabPage
        Me.cmdClear = New System.Windows.Forms.Button
        Me.lblEncrypted = New System.Windows.Forms.Label
        Me.cmdDecryptEmail = New System.Windows.Forms.Button
        Me.txtEmailDecrypt = New System.Windows.Forms.TextBox
        Me.cmdPasteDEmail = New System.Windows.Forms.Button
        Me.tabRSS = New System.Windows.Forms.TabPage
        Me.cmdCryptoDelete = New System.Windows.Forms.Button
        Me.lblCryptoGrams = New System.Windows.Forms.Label
        Me.lstviewcrypto = New System.Windows.Forms.ListView
        Me.tabSendCrypto = New System.Windows.Forms.TabPage
        Me.lblTypeCrypto = New System.Windows.Forms.Label
        Me.cmbCryptoGPal = New System.Windows.Forms.ListBox
        Me.cmdCryptoGEnc = New System.Windows.Forms.Button
        Me.lblCryptoGpal = New System.Windows.Forms.Label
        Me.txtCryptoG = New System.Windows.Forms.TextBox
        Me.cmdSendCryptoG = New System.Windows.Forms.Button
        Me.tabPals = New System.Windows.Forms.TabPage
        Me.cmdTellFriend = New System.Windows.Forms.Button
        Me.cmdViewProfile = New System.Windows.Forms.Button
        Me.lblManagePals = New System.Windows.Forms.Label
        Me.PictureBox4 = New System.Windows.Forms.PictureBox
        Me.lstManageCPals = New System.Windows.Forms.ListBox
        Me.cmdRemoveBuddy = New System.Windows.Forms.Button
        Me.cmdAddBuddy = New System.Windows.Forms.Button
        Me.MainMenu1 = New System.Windows.Forms.MainMenu
        Me.MenuItem1 = New System.Windows.Forms.MenuItem
        Me.MenuItem6 = New System.Windows.Forms.MenuItem
        Me.mnuUpdates = New System.Windows.Forms.MenuItem
        Me.MenuItem4 = New System.Windows.Forms.MenuItem
        Me.mnuResetKeys = New System.Windows.Forms.MenuItem
        Me.MenuItem21 = New System.Windows.Forms.MenuItem
        Me.MenuItem3 = New System.Windows.Forms.MenuItem
        Me.MenuItem13 = New System.Windows.Forms.MenuItem
        Me.MenuItem14 = New System.Windows.Forms.MenuItem
        Me.MenuItem15 = New System.Windows.Forms.MenuItem
        Me.MenuItem16 = New System.Windows.Forms.MenuItem
        Me.MenuItem17 = New System.Windows.Forms.MenuItem
        Me.MenuItem19 = New System.Windows.Forms.MenuItem
        Me.MenuItem20 = New System.Windows.Forms.MenuItem
        Me.MenuItem10 = New System.Windows.Forms.MenuItem
        Me.MenuItem11 = New System.Windows.Forms.MenuItem
        Me.mnuEmail = New System.Windows.Forms.MenuItem
        Me.MenuItem22 = New System.Windows.Forms.MenuItem
        Me.mnuTop = New System.Windows.Forms.MenuItem
        Me.MenuItem7 = New System.Windows.Forms.MenuItem
        Me.MenuItem8 = New System.Windows.Forms.MenuItem
        Me.MenuItem23 = New System.Windows.Forms.MenuItem
        Me.MenuItem9 = New System.Windows.Forms.MenuItem
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog
        Me.OpenFileDialog2 = New System.Windows.Forms.OpenFileDialog
        Me.SaveFileDialog1 = New System.Windows.Forms.SaveFileDialog
        Me.OpenFileDialog3 = New System.Windows.Forms.OpenFileDialog
        Me.SaveFileDialog2 = New System.Windows.Forms.SaveFileDialog
        Me.ToolBar = New System.Windows.Forms.ToolBar
        Me.toolVault = New System.Windows.Forms.ToolBarButton
        Me.toolFileEnc = New System.Windows.Forms.ToolBarButton
        Me.toolEmail = New System.Windows.Forms.ToolBarButton
        Me.toolCrypto = New System.Windows.Forms.ToolBarButton
        Me.toolPals = New System.Windows.Forms.ToolBarButton
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.IdleTimer = New System.Windows.Forms.Timer(Me.components)
        Me.TabControl1.SuspendLayout()
        Me.tabVault.SuspendLayout()
        Me.tabFileEncryption.SuspendLayout()
        Me.tabFileDecryption.SuspendLayout()
        Me.tabEmailEncrypt.SuspendLayout()
        Me.tabEmailDecrypt.SuspendLayout()
        Me.tabRSS.SuspendLayout()
        Me.tabSendCrypto.SuspendLayout()
        Me.tabPals.SuspendLayout()
        Me.SuspendLayout()
        '
        'MenuItem2
        '
        Me.MenuItem2.Index = -1
        Me.MenuItem2.Text = ""
        '
        'TabControl1
        '
        Me.TabControl1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TabControl1.Controls.Add(Me.tabVault)
        Me.TabControl1.Controls.Add(Me.tabFileEncryption)
        Me.TabControl1.Controls.Add(Me.tabFileDecryption)
        Me.TabControl1.Controls.Add(Me.tabEmailEncrypt)
        Me.TabControl1.Controls.Add(Me.tabEmailDecrypt)
        Me.TabControl1.Controls.Add(Me.tabRSS)
        Me.TabControl1.Controls.Add(Me.tabSendCrypto)
        Me.TabControl1.Controls.Add(Me.tabPals)
        Me.TabControl1.ItemSize = New System.Drawing.Size(42, 18)
        Me.TabControl1.Location = New System.Drawing.Point(0, 40)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.Padding = New System.Drawing.Point(6, 4)
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.ShowToolTips = True
        Me.TabControl1.Size = New System.Drawing.Size(218, 400)
        Me.TabControl1.TabIndex = 8
        Me.TabControl1.TabStop = False
        '
        'tabVault
        '
        Me.tabVault.BackColor = System.Drawing.Color.Transparent
        Me.tabVault.BackgroundImage = CType(resources.GetObject("tabVault.BackgroundImage"), System.Drawing.Image)
        Me.tabVault.Controls.Add(Me.cmdWebsite)
        Me.tabVault.Controls.Add(Me.cmbusernames)
        Me.tabVault.Controls.Add(Me.cmdEdit)
        Me.tabVault.Controls.Add(Me.lblIDdesc)
        Me.tabVault.Controls.Add(Me.lbluser)
        Me.tabVault.Controls.Add(Me.txtUser)
        Me.tabVault.Controls.Add(Me.cmdDelete)
        Me.tabVault.Controls.Add(Me.cmdClipboard)
        Me.tabVault.Controls.Add(Me.txtPassword)
        Me.tabVault.Controls.Add(Me.lblPassword)
        Me.tabVault.Controls.Add(Me.chkHide)
        Me.tabVault.Controls.Add(Me.cmdAdd)
        Me.tabVault.DockPadding.Top = 1
        Me.tabVault.Location = New System.Drawing.Point(4, 22)
        Me.tabVault.Name = "tabVault"
        Me.tabVault.Size = New System.Drawing.Size(210, 374)
        Me.tabVault.TabIndex = 0
        Me.tabVault.Text = "Vault"
        Me.tabVault.ToolTipText = "Your Password Vault"
        '
        'cmdWebsite
        '
        Me.cmdWebsite.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.cmdWebsite.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.cmdWebsite.Location = New System.Drawing.Point(8, 333)
        Me.cmdWebsite.Name = "cmdWebsite"
        Me.cmdWebsite.Size = New System.Drawing.Size(87, 22)
        Me.cmdWebsite.TabIndex = 3
        Me.cmdWebsite.Text = "Go to Website..."
        Me.ToolTip1.SetToolTip(Me.cmdWebsite, "Opens your default Web Browser to this identity's corresponding website.")
        Me.cmdWebsite.Visible = False
        '
        'cmbusernames
        '
        Me.cmbusernames.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmbusernames.HorizontalScrollbar = True
        Me.cmbusernames.Location = New System.Drawing.Point(8, 32)
        Me.cmbusernames.Name = "cmbusernames"
        Me.cmbusernames.Size = New System.Drawing.Size(131, 212)
        Me.cmbusernames.TabIndex = 0
        '
        'cmdEdit
        '
        Me.cmdEdit.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdEdit.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.cmdEdit.Location = New System.Drawing.Point(146, 96)
        Me.cmdEdit.Name = "cmdEdit"
        Me.cmdEdit.Size = New System.Drawing.Size(56, 21)
        Me.cmdEdit.TabIndex = 6
        Me.cmdEdit.Text = "Edi&t..."
        Me.ToolTip1.SetToolTip(Me.cmdEdit, "Edit the selected Identity")
        '
        'lblIDdesc
        '
        Me.lblIDdesc.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.lblIDdesc.AutoSize = True
        Me.lblIDdesc.BackColor = System.Drawing.Color.Transparent
        Me.lblIDdesc.Location = New System.Drawing.Point(7, 17)
        Me.lblIDdesc.Name = "lblIDdesc"
        Me.lblIDdesc.Size = New System.Drawing.Size(78, 16)
        Me.lblIDdesc.TabIndex = 13
        Me.lblIDdesc.Text = "Select Identity:"
        '
        'lbluser
        '
        Me.lbluser.Anchor = (System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left)
        Me.lbluser.BackColor = System.Drawing.Color.Transparent
        Me.lbluser.Location = New System.Drawing.Point(8, 251)
        Me.lbluser.Name = "lbluser"
        Me.lbluser.Size = New System.Drawing.Size(136, 16)
        Me.lbluser.TabIndex = 10
        Me.lbluser.Text = "Username:"
        '
        'txtUser
        '
        Me.txtUser.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtUser.Cursor = System.Windows.Forms.Cursors.Hand
        Me.txtUser.Location = New System.Drawing.Point(8, 267)
        Me.txtUser.Name = "txtUser"
        Me.txtUser.ReadOnly = True
        Me.txtUser.Size = New System.Drawing.Size(132, 20)
        Me.txtUser.TabIndex = 1
        Me.txtUser.Text = ""
        Me.ToolTip1.SetToolTip(Me.txtUser, "Click to Drag and Drop your Username to any text field")
        '
        'cmdDelete
        '
        Me.cmdDelete.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdDelete.BackColor = System.Drawing.Color.Gainsboro
        Me.cmdDelete.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.cmdDelete.Location = New System.Drawing.Point(146, 65)
        Me.cmdDelete.Name = "cmdDelete"
        Me.cmdDelete.Size = New System.Drawing.Size(56, 21)
        Me.cmdDelete.TabIndex = 5
        Me.cmdDelete.Text = "Re&move"
        Me.ToolTip1.SetToolTip(Me.cmdDelete, "Remove the selected Identity from Your Vault.")
        '
        'cmdClipboard
        '
        Me.cmdClipboard.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdClipboard.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.cmdClipboard.Location = New System.Drawing.Point(147, 307)
        Me.cmdClipboard.Name = "cmdClipboard"
        Me.cmdClipboard.Size = New System.Drawing.Size(54, 21)
        Me.cmdClipboard.TabIndex = 7
        Me.cmdClipboard.Text = "Copy"
        Me.ToolTip1.SetToolTip(Me.cmdClipboard, "Copy Password to Clipboard")
        '
        'txtPassword
        '
        Me.txtPassword.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtPassword.Cursor = System.Windows.Forms.Cursors.Hand
        Me.txtPassword.Location = New System.Drawing.Point(8, 307)
        Me.txtPassword.Name = "txtPassword"
        Me.txtPassword.ReadOnly = True
        Me.txtPassword.Size = New System.Drawing.Size(132, 20)
        Me.txtPassword.TabIndex = 2
        Me.txtPassword.Text = ""
        Me.ToolTip1.SetToolTip(Me.txtPassword, "Click to Drag and Drop your Password to any text field")
        '
        'lblPassword
        '
        Me.lblPassword.Anchor = (System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left)
        Me.lblPassword.BackColor = System.Drawing.Color.Transparent
        Me.lblPassword.Location = New System.Drawing.Point(8, 291)
        Me.lblPassword.Name = "lblPassword"
        Me.lblPassword.Size = New System.Drawing.Size(96, 16)
        Me.lblPassword.TabIndex = 3
        Me.lblPassword.Text = "Password:"
        '
        'chkHide
        '
        Me.chkHide.Anchor = (System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right)
        Me.chkHide.BackColor = System.Drawing.Color.Transparent
        Me.chkHide.Checked = True
        Me.chkHide.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkHide.Location = New System.Drawing.Point(127, 329)
        Me.chkHide.Name = "chkHide"
        Me.chkHide.Size = New System.Drawing.Size(53, 16)
        Me.chkHide.TabIndex = 8
        Me.chkHide.Text = "Hide"
        Me.ToolTip1.SetToolTip(Me.chkHide, "Hide/Show your Password")
        '
        'cmdAdd
        '
        Me.cmdAdd.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdAdd.BackColor = System.Drawing.Color.Gainsboro
        Me.cmdAdd.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.cmdAdd.Location = New System.Drawing.Point(146, 35)
        Me.cmdAdd.Name = "cmdAdd"
        Me.cmdAdd.Size = New System.Drawing.Size(56, 21)
        Me.cmdAdd.TabIndex = 4
        Me.cmdAdd.Text = "&Add..."
        Me.ToolTip1.SetToolTip(Me.cmdAdd, "Add an Identity to Your Vault.")
        '
        'tabFileEncryption
        '
        Me.tabFileEncryption.BackColor = System.Drawing.Color.Transparent
        Me.tabFileEncryption.BackgroundImage = CType(resources.GetObject("tabFileEncryption.BackgroundImage"), System.Drawing.Image)
        Me.tabFileEncryption.Controls.Add(Me.prgbarenc)
        Me.tabFileEncryption.Controls.Add(Me.chkDelete)
        Me.tabFileEncryption.Controls.Add(Me.radTDES)
        Me.tabFileEncryption.Controls.Add(Me.radAES)
        Me.tabFileEncryption.Controls.Add(Me.lblencType)
        Me.tabFileEncryption.Controls.Add(Me.Label3)
        Me.tabFileEncryption.Controls.Add(Me.Label2)
        Me.tabFileEncryption.Controls.Add(Me.lblEncryptedFile)
        Me.tabFileEncryption.Controls.Add(Me.cmdEncrypt)
        Me.tabFileEncryption.Controls.Add(Me.cmdBrowseDecrypt)
        Me.tabFileEncryption.Controls.Add(Me.chkUsePass)
        Me.tabFileEncryption.Controls.Add(Me.txtFilePass)
        Me.tabFileEncryption.Controls.Add(Me.txtDecryptedFile)
        Me.tabFileEncryption.Controls.Add(Me.txtEncryptedFile)
        Me.tabFileEncryption.DockPadding.Top = 1
        Me.tabFileEncryption.Location = New System.Drawing.Point(4, 22)
        Me.tabFileEncryption.Name = "tabFileEncryption"
        Me.tabFileEncryption.Size = New System.Drawing.Size(250, 359)
        Me.tabFileEncryption.TabIndex = 1
        Me.tabFileEncryption.Text = "File Encryption"
        Me.tabFileEncryption.ToolTipText = "File Encryption"
        '
        'prgbarenc
        '
        Me.prgbarenc.Location = New System.Drawing.Point(18, 273)
        Me.prgbarenc.Name = "prgbarenc"
        Me.prgbarenc.Size = New System.Drawing.Size(209, 28)
        Me.prgbarenc.Step = 1
        Me.prgbarenc.TabIndex = 22
        Me.prgbarenc.Visible = False
        '
        'chkDelete
        '
        Me.chkDelete.Location = New System.Drawing.Point(86, 58)
        Me.chkDelete.Name = "chkDelete"
        Me.chkDelete.Size = New System.Drawing.Size(112, 18)
        Me.chkDelete.TabIndex = 2
        Me.chkDelete.Text = "Leave Original"
        Me.ToolTip1.SetToolTip(Me.chkDelete, "The Original File is Deleted if this box is not checked.")
        '
        'radTDES
        '
        Me.radTDES.Location = New System.Drawing.Point(131, 109)
        Me.radTDES.Name = "radTDES"
        Me.radTDES.Size = New System.Drawing.Size(77, 18)
        Me.radTDES.TabIndex = 4
        Me.radTDES.TabStop = True
        Me.radTDES.Text = "Triple DES"
        Me.ToolTip1.SetToolTip(Me.radTDES, "Triple Data Encryption Standard")
        '
        'radAES
        '
        Me.radAES.Location = New System.Drawing.Point(76, 109)
        Me.radAES.Name = "radAES"
        Me.radAES.Size = New System.Drawing.Size(51, 18)
        Me.radAES.TabIndex = 3
        Me.radAES.TabStop = True
        Me.radAES.Text = "AES"
        Me.ToolTip1.SetToolTip(Me.radAES, "Advanced Encryption Standard (used by the NSA).")
        '
        'lblencType
        '
        Me.lblencType.Location = New System.Drawing.Point(9, 109)
        Me.lblencType.Name = "lblencType"
        Me.lblencType.Size = New System.Drawing.Size(63, 13)
        Me.lblencType.TabIndex = 21
        Me.lblencType.Text = "Encryption:"
        Me.lblencType.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ToolTip1.SetToolTip(Me.lblencType, "Select the type of encryption you would like to use to encrypt your file.")
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(9, 159)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(120, 16)
        Me.Label3.TabIndex = 10
        Me.Label3.Text = "Encryption Password:"
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(9, 16)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(80, 16)
        Me.Label2.TabIndex = 9
        Me.Label2.Text = "File to Encrypt:"
        '
        'lblEncryptedFile
        '
        Me.lblEncryptedFile.Location = New System.Drawing.Point(9, 159)
        Me.lblEncryptedFile.Name = "lblEncryptedFile"
        Me.lblEncryptedFile.Size = New System.Drawing.Size(184, 16)
        Me.lblEncryptedFile.TabIndex = 8
        Me.lblEncryptedFile.Text = "Location of the Encrypted File"
        Me.lblEncryptedFile.Visible = False
        '
        'cmdEncrypt
        '
        Me.cmdEncrypt.Enabled = False
        Me.cmdEncrypt.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.cmdEncrypt.Location = New System.Drawing.Point(127, 231)
        Me.cmdEncrypt.Name = "cmdEncrypt"
        Me.cmdEncrypt.Size = New System.Drawing.Size(72, 32)
        Me.cmdEncrypt.TabIndex = 7
        Me.cmdEncrypt.Text = "E&ncrypt File"
        Me.ToolTip1.SetToolTip(Me.cmdEncrypt, "Encrypt the Selected File")
        '
        'cmdBrowseDecrypt
        '
        Me.cmdBrowseDecrypt.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.cmdBrowseDecrypt.Location = New System.Drawing.Point(9, 56)
        Me.cmdBrowseDecrypt.Name = "cmdBrowseDecrypt"
        Me.cmdBrowseDecrypt.Size = New System.Drawing.Size(54, 21)
        Me.cmdBrowseDecrypt.TabIndex = 1
        Me.cmdBrowseDecrypt.Text = "Browse..."
        Me.ToolTip1.SetToolTip(Me.cmdBrowseDecrypt, "Browse for the File you wish to Encrypt")
        '
        'chkUsePass
        '
        Me.chkUsePass.Location = New System.Drawing.Point(9, 207)
        Me.chkUsePass.Name = "chkUsePass"
        Me.chkUsePass.Size = New System.Drawing.Size(174, 16)
        Me.chkUsePass.TabIndex = 6
        Me.chkUsePass.Text = "Use Elvalin Security Key"
        Me.ToolTip1.SetToolTip(Me.chkUsePass, "Check this box if you wish to Encrypt the File with your Elvalin Security Key")
        '
        'txtFilePass
        '
        Me.txtFilePass.Location = New System.Drawing.Point(9, 175)
        Me.txtFilePass.MaxLength = 35
        Me.txtFilePass.Name = "txtFilePass"
        Me.txtFilePass.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.txtFilePass.Size = New System.Drawing.Size(191, 20)
        Me.txtFilePass.TabIndex = 5
        Me.txtFilePass.Text = ""
        Me.ToolTip1.SetToolTip(Me.txtFilePass, "The password you wish to Encrypt the File with")
        Me.txtFilePass.WordWrap = False
        '
        'txtDecryptedFile
        '
        Me.txtDecryptedFile.AllowDrop = True
        Me.txtDecryptedFile.Location = New System.Drawing.Point(9, 32)
        Me.txtDecryptedFile.Name = "txtDecryptedFile"
        Me.txtDecryptedFile.Size = New System.Drawing.Size(191, 20)
        Me.txtDecryptedFile.TabIndex = 0
        Me.txtDecryptedFile.Text = ""
        Me.ToolTip1.SetToolTip(Me.txtDecryptedFile, "The Path of the File you wish to Encrypt")
        '
        'txtEncryptedFile
        '
        Me.txtEncryptedFile.Location = New System.Drawing.Point(9, 175)
        Me.txtEncryptedFile.Name = "txtEncryptedFile"
        Me.txtEncryptedFile.Size = New System.Drawing.Size(160, 20)
        Me.txtEncryptedFile.TabIndex = 2
        Me.txtEncryptedFile.Text = ""
        Me.txtEncryptedFile.Visible = False
        '
        'tabFileDecryption
        '
        Me.tabFileDecryption.BackColor = System.Drawing.Color.Transparent
        Me.tabFileDecryption.BackgroundImage = CType(resources.GetObject("tabFileDecryption.BackgroundImage"), System.Drawing.Image)
        Me.tabFileDecryption.Controls.Add(Me.prgbardec)
        Me.tabFileDecryption.Controls.Add(Me.radTDES2)
        Me.tabFileDecryption.Controls.Add(Me.radAES2)
        Me.tabFileDecryption.Controls.Add(Me.lblEncType2)
        Me.tabFileDecryption.Controls.Add(Me.Label4)
        Me.tabFileDecryption.Controls.Add(Me.Label5)
        Me.tabFileDecryption.Controls.Add(Me.cmdFileDecrypt)
        Me.tabFileDecryption.Controls.Add(Me.cmdbrowseFiletoDecrypt)
        Me.tabFileDecryption.Controls.Add(Me.chkDecrypt)
        Me.tabFileDecryption.Controls.Add(Me.txtFileDecryptPass)
        Me.tabFileDecryption.Controls.Add(Me.txtFiletoDecrypt)
        Me.tabFileDecryption.Controls.Add(Me.txtFileDecrypted)
        Me.tabFileDecryption.Controls.Add(Me.Label6)
        Me.tabFileDecryption.DockPadding.Top = 1
        Me.tabFileDecryption.Location = New System.Drawing.Point(4, 22)
        Me.tabFileDecryption.Name = "tabFileDecryption"
        Me.tabFileDecryption.Size = New System.Drawing.Size(250, 359)
        Me.tabFileDecryption.TabIndex = 2
        Me.tabFileDecryption.Text = "File Decryption"
        Me.tabFileDecryption.ToolTipText = "File Decryption"
        '
        'prgbardec
        '
        Me.prgbardec.Location = New System.Drawing.Point(18, 273)
        Me.prgbardec.Name = "prgbardec"
        Me.prgbardec.Size = New System.Drawing.Size(209, 28)
        Me.prgbardec.Step = 1
        Me.prgbardec.TabIndex = 26
        Me.prgbardec.Visible = False
        '
        'radTDES2
        '
        Me.radTDES2.Location = New System.Drawing.Point(131, 109)
        Me.radTDES2.Name = "radTDES2"
        Me.radTDES2.Size = New System.Drawing.Size(77, 18)
        Me.radTDES2.TabIndex = 3
        Me.radTDES2.TabStop = True
        Me.radTDES2.Text = "Triple DES"
        Me.ToolTip1.SetToolTip(Me.radTDES2, "Triple Data Encryption Standard")
        '
        'radAES2
        '
        Me.radAES2.Location = New System.Drawing.Point(76, 109)
        Me.radAES2.Name = "radAES2"
        Me.radAES2.Size = New System.Drawing.Size(53, 18)
        Me.radAES2.TabIndex = 2
        Me.radAES2.TabStop = True
        Me.radAES2.Text = "AES"
        Me.ToolTip1.SetToolTip(Me.radAES2, "Advanced Encryption Standard (used by the NSA).")
        '
        'lblEncType2
        '
        Me.lblEncType2.Location = New System.Drawing.Point(9, 109)
        Me.lblEncType2.Name = "lblEncType2"
        Me.lblEncType2.Size = New System.Drawing.Size(63, 13)
        Me.lblEncType2.TabIndex = 25
        Me.lblEncType2.Text = "Encryption:"
        Me.lblEncType2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ToolTip1.SetToolTip(Me.lblEncType2, "Select the type of encryption you would like to use to encrypt your file.")
        '
        'Label4
        '
        Me.Label4.Location = New System.Drawing.Point(9, 159)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(183, 16)
        Me.Label4.TabIndex = 21
        Me.Label4.Text = "Password used to Encrypt the File:"
        '
        'Label5
        '
        Me.Label5.Location = New System.Drawing.Point(9, 16)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(176, 16)
        Me.Label5.TabIndex = 20
        Me.Label5.Text = "File to Decrypt:"
        '
        'cmdFileDecrypt
        '
        Me.cmdFileDecrypt.Enabled = False
        Me.cmdFileDecrypt.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.cmdFileDecrypt.Location = New System.Drawing.Point(127, 231)
        Me.cmdFileDecrypt.Name = "cmdFileDecrypt"
        Me.cmdFileDecrypt.Size = New System.Drawing.Size(72, 32)
        Me.cmdFileDecrypt.TabIndex = 6
        Me.cmdFileDecrypt.Text = "De&crypt File"
        Me.ToolTip1.SetToolTip(Me.cmdFileDecrypt, "Decrypt the Encrypted File")
        '
        'cmdbrowseFiletoDecrypt
        '
        Me.cmdbrowseFiletoDecrypt.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.cmdbrowseFiletoDecrypt.Location = New System.Drawing.Point(9, 56)
        Me.cmdbrowseFiletoDecrypt.Name = "cmdbrowseFiletoDecrypt"
        Me.cmdbrowseFiletoDecrypt.Size = New System.Drawing.Size(54, 21)
        Me.cmdbrowseFiletoDecrypt.TabIndex = 1
        Me.cmdbrowseFiletoDecrypt.Text = "Browse..."
        Me.ToolTip1.SetToolTip(Me.cmdbrowseFiletoDecrypt, "Browse for the File you wish to Decrypt")
        '
        'chkDecrypt
        '
        Me.chkDecrypt.Location = New System.Drawing.Point(9, 207)
        Me.chkDecrypt.Name = "chkDecrypt"
        Me.chkDecrypt.Size = New System.Drawing.Size(216, 16)
        Me.chkDecrypt.TabIndex = 5
        Me.chkDecrypt.Text = "Use Elvalin Security Key"
        Me.ToolTip1.SetToolTip(Me.chkDecrypt, "Check this box if you Encrypted the File with your Elvalin Security Key")
        '
        'txtFileDecryptPass
        '
        Me.txtFileDecryptPass.Location = New System.Drawing.Point(9, 175)
        Me.txtFileDecryptPass.MaxLength = 35
        Me.txtFileDecryptPass.Name = "txtFileDecryptPass"
        Me.txtFileDecryptPass.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.txtFileDecryptPass.Size = New System.Drawing.Size(191, 20)
        Me.txtFileDecryptPass.TabIndex = 4
        Me.txtFileDecryptPass.Text = ""
        Me.ToolTip1.SetToolTip(Me.txtFileDecryptPass, "Enter the Password that was used to Encrypt the File")
        '
        'txtFiletoDecrypt
        '
        Me.txtFiletoDecrypt.AllowDrop = True
        Me.txtFiletoDecrypt.Location = New System.Drawing.Point(9, 32)
        Me.txtFiletoDecrypt.Name = "txtFiletoDecrypt"
        Me.txtFiletoDecrypt.Size = New System.Drawing.Size(191, 20)
        Me.txtFiletoDecrypt.TabIndex = 0
        Me.txtFiletoDecrypt.Text = ""
        Me.ToolTip1.SetToolTip(Me.txtFiletoDecrypt, "Path of the Encrypted File you want to Decrypt")
        '
        'txtFileDecrypted
        '
        Me.txtFileDecrypted.Location = New System.Drawing.Point(12, 173)
        Me.txtFileDecrypted.Name = "txtFileDecrypted"
        Me.txtFileDecrypted.Size = New System.Drawing.Size(160, 20)
        Me.txtFileDecrypted.TabIndex = 2
        Me.txtFileDecrypted.Text = ""
        Me.txtFileDecrypted.Visible = False
        '
        'Label6
        '
        Me.Label6.Location = New System.Drawing.Point(12, 157)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(184, 16)
        Me.Label6.TabIndex = 19
        Me.Label6.Text = "Location of the Decrypted File"
        Me.Label6.Visible = False
        '
        'tabEmailEncrypt
        '
        Me.tabEmailEncrypt.BackColor = System.Drawing.Color.Transparent
        Me.tabEmailEncrypt.BackgroundImage = CType(resources.GetObject("tabEmailEncrypt.BackgroundImage"), System.Drawing.Image)
        Me.tabEmailEncrypt.Controls.Add(Me.lnkEmail)
        Me.tabEmailEncrypt.Controls.Add(Me.cmdSendEmail)
        Me.tabEmailEncrypt.Controls.Add(Me.cmdClear2)
        Me.tabEmailEncrypt.Controls.Add(Me.cmbCryptoPals)
        Me.tabEmailEncrypt.Controls.Add(Me.lblSendTo)
        Me.tabEmailEncrypt.Controls.Add(Me.lblEncryption)
        Me.tabEmailEncrypt.Controls.Add(Me.cmdEncryptEmail)
        Me.tabEmailEncrypt.Controls.Add(Me.txtEmail)
        Me.tabEmailEncrypt.Controls.Add(Me.cmdCopy)
        Me.tabEmailEncrypt.DockPadding.Top = 1
        Me.tabEmailEncrypt.Location = New System.Drawing.Point(4, 22)
        Me.tabEmailEncrypt.Name = "tabEmailEncrypt"
        Me.tabEmailEncrypt.Size = New System.Drawing.Size(250, 359)
        Me.tabEmailEncrypt.TabIndex = 4
        Me.tabEmailEncrypt.Text = "Email Encryption"
        Me.tabEmailEncrypt.ToolTipText = "Encrypt E-mails to Friends"
        '
        'lnkEmail
        '
        Me.lnkEmail.Anchor = (System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left)
        Me.lnkEmail.BackColor = System.Drawing.Color.Transparent
        Me.lnkEmail.LinkBehavior = System.Windows.Forms.LinkBehavior.HoverUnderline
        Me.lnkEmail.Location = New System.Drawing.Point(4, 305)
        Me.lnkEmail.Name = "lnkEmail"
        Me.lnkEmail.Size = New System.Drawing.Size(190, 13)
        Me.lnkEmail.TabIndex = 6
        Me.lnkEmail.TabStop = True
        Me.lnkEmail.Text = "Send Encrypted Email With Elvalin!"
        Me.ToolTip1.SetToolTip(Me.lnkEmail, "Configure Settings so that you can send Encrypted Emails from Elvalin.")
        '
        'cmdSendEmail
        '
        Me.cmdSendEmail.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdSendEmail.Enabled = False
        Me.cmdSendEmail.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.cmdSendEmail.Location = New System.Drawing.Point(192, 166)
        Me.cmdSendEmail.Name = "cmdSendEmail"
        Me.cmdSendEmail.Size = New System.Drawing.Size(56, 21)
        Me.cmdSendEmail.TabIndex = 3
        Me.cmdSendEmail.Text = "S&end"
        Me.ToolTip1.SetToolTip(Me.cmdSendEmail, "Send Encrypted Email to CryptoPal")
        '
        'cmdClear2
        '
        Me.cmdClear2.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdClear2.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.cmdClear2.Location = New System.Drawing.Point(192, 226)
        Me.cmdClear2.Name = "cmdClear2"
        Me.cmdClear2.Size = New System.Drawing.Size(56, 21)
        Me.cmdClear2.TabIndex = 5
        Me.cmdClear2.Text = "Clea&r"
        Me.ToolTip1.SetToolTip(Me.cmdClear2, "Clear Textbox")
        '
        'cmbCryptoPals
        '
        Me.cmbCryptoPals.Location = New System.Drawing.Point(4, 24)
        Me.cmbCryptoPals.Name = "cmbCryptoPals"
        Me.cmbCryptoPals.ScrollAlwaysVisible = True
        Me.cmbCryptoPals.Size = New System.Drawing.Size(148, 82)
        Me.cmbCryptoPals.TabIndex = 0
        Me.ToolTip1.SetToolTip(Me.cmbCryptoPals, "Select a CryptoPal to Send an Encrypted Email to them:")
        '
        'lblSendTo
        '
        Me.lblSendTo.Location = New System.Drawing.Point(4, 7)
        Me.lblSendTo.Name = "lblSendTo"
        Me.lblSendTo.Size = New System.Drawing.Size(144, 13)
        Me.lblSendTo.TabIndex = 16
        Me.lblSendTo.Text = "Send Encrypted Email To:"
        Me.lblSendTo.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblEncryption
        '
        Me.lblEncryption.Anchor = ((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right)
        Me.lblEncryption.Location = New System.Drawing.Point(8, 119)
        Me.lblEncryption.Name = "lblEncryption"
        Me.lblEncryption.Size = New System.Drawing.Size(181, 16)
        Me.lblEncryption.TabIndex = 15
        Me.lblEncryption.Text = "Type or Paste Email Here:"
        Me.lblEncryption.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'cmdEncryptEmail
        '
        Me.cmdEncryptEmail.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdEncryptEmail.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.cmdEncryptEmail.Location = New System.Drawing.Point(192, 136)
        Me.cmdEncryptEmail.Name = "cmdEncryptEmail"
        Me.cmdEncryptEmail.Size = New System.Drawing.Size(56, 21)
        Me.cmdEncryptEmail.TabIndex = 2
        Me.cmdEncryptEmail.Text = "E&ncrypt"
        Me.ToolTip1.SetToolTip(Me.cmdEncryptEmail, "Encrypt this E-mail Message")
        '
        'txtEmail
        '
        Me.txtEmail.AcceptsReturn = True
        Me.txtEmail.AllowDrop = True
        Me.txtEmail.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtEmail.AutoSize = False
        Me.txtEmail.Location = New System.Drawing.Point(4, 136)
        Me.txtEmail.Multiline = True
        Me.txtEmail.Name = "txtEmail"
        Me.txtEmail.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtEmail.Size = New System.Drawing.Size(185, 164)
        Me.txtEmail.TabIndex = 1
        Me.txtEmail.Text = ""
        Me.ToolTip1.SetToolTip(Me.txtEmail, "Type or Paste the message you want to Encrypt here")
        '
        'cmdCopy
        '
        Me.cmdCopy.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdCopy.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.cmdCopy.Location = New System.Drawing.Point(192, 196)
        Me.cmdCopy.Name = "cmdCopy"
        Me.cmdCopy.Size = New System.Drawing.Size(56, 21)
        Me.cmdCopy.TabIndex = 4
        Me.cmdCopy.Text = "&Copy"
        Me.ToolTip1.SetToolTip(Me.cmdCopy, "Copy this Encrypted E-mail to the Clipboard")
        '
        'tabEmailDecrypt
        '
        Me.tabEmailDecrypt.BackColor = System.Drawing.Color.Transparent
        Me.tabEmailDecrypt.BackgroundImage = CType(resources.GetObject("tabEmailDecrypt.BackgroundImage"), System.Drawing.Image)
        Me.tabEmailDecrypt.Controls.Add(Me.cmdClear)
        Me.tabEmailDecrypt.Controls.Add(Me.lblEncrypted)
        Me.tabEmailDecrypt.Controls.Add(Me.cmdDecryptEmail)
        Me.tabEmailDecrypt.Controls.Add(Me.txtEmailDecrypt)
        Me.tabEmailDecrypt.Controls.Add(Me.cmdPasteDEmail)
        Me.tabEmailDecrypt.DockPadding.Bottom = 1
        Me.tabEmailDecrypt.DockPadding.Top = 1
        Me.tabEmailDecrypt.Location = New System.Drawing.Point(4, 22)
        Me.tabEmailDecrypt.Name = "tabEmailDecrypt"
        Me.tabEmailDecrypt.Size = New System.Drawing.Size(250, 359)
        Me.tabEmailDecrypt.TabIndex = 5
        Me.tabEmailDecrypt.Text = "Email Decryption"
        Me.tabEmailDecrypt.ToolTipText = "Decrypt E-mails from Friends"
        '
        'cmdClear
        '
        Me.cmdClear.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdClear.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.cmdClear.Location = New System.Drawing.Point(192, 88)
        Me.cmdClear.Name = "cmdClear"
        Me.cmdClear.Size = New System.Drawing.Size(56, 21)
        Me.cmdClear.TabIndex = 3
        Me.cmdClear.Text = "Clear"
        Me.ToolTip1.SetToolTip(Me.cmdClear, "Clear Textbox Contents")
        '
        'lblEncrypted
        '
        Me.lblEncrypted.Anchor = ((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right)
        Me.lblEncrypted.Location = New System.Drawing.Point(8, 9)
        Me.lblEncrypted.Name = "lblEncrypted"
        Me.lblEncrypted.Size = New System.Drawing.Size(180, 18)
        Me.lblEncrypted.TabIndex = 12
        Me.lblEncrypted.Text = "Paste Encrypted Email:"
        Me.lblEncrypted.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'cmdDecryptEmail
        '
        Me.cmdDecryptEmail.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdDecryptEmail.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.cmdDecryptEmail.Location = New System.Drawing.Point(192, 28)
        Me.cmdDecryptEmail.Name = "cmdDecryptEmail"
        Me.cmdDecryptEmail.Size = New System.Drawing.Size(56, 21)
        Me.cmdDecryptEmail.TabIndex = 1
        Me.cmdDecryptEmail.Text = "De&crypt"
        Me.ToolTip1.SetToolTip(Me.cmdDecryptEmail, "Decrypt this message")
        '
        'txtEmailDecrypt
        '
        Me.txtEmailDecrypt.AcceptsReturn = True
        Me.txtEmailDecrypt.AllowDrop = True
        Me.txtEmailDecrypt.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtEmailDecrypt.AutoSize = False
        Me.txtEmailDecrypt.Location = New System.Drawing.Point(4, 28)
        Me.txtEmailDecrypt.Multiline = True
        Me.txtEmailDecrypt.Name = "txtEmailDecrypt"
        Me.txtEmailDecrypt.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtEmailDecrypt.Size = New System.Drawing.Size(185, 201)
        Me.txtEmailDecrypt.TabIndex = 0
        Me.txtEmailDecrypt.Text = ""
        Me.ToolTip1.SetToolTip(Me.txtEmailDecrypt, "Paste the entire Encrypted E-mail you Received from your CryptoPal")
        '
        'cmdPasteDEmail
        '
        Me.cmdPasteDEmail.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdPasteDEmail.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.cmdPasteDEmail.Location = New System.Drawing.Point(192, 58)
        Me.cmdPasteDEmail.Name = "cmdPasteDEmail"
        Me.cmdPasteDEmail.Size = New System.Drawing.Size(56, 21)
        Me.cmdPasteDEmail.TabIndex = 2
        Me.cmdPasteDEmail.Text = "Paste"
        Me.ToolTip1.SetToolTip(Me.cmdPasteDEmail, "Paste the Encrypted E-mail from the Clipboard")
        '
        'tabRSS
        '
        Me.tabRSS.BackColor = System.Drawing.Color.Transparent
        Me.tabRSS.BackgroundImage = CType(resources.GetObject("tabRSS.BackgroundImage"), System.Drawing.Image)
        Me.tabRSS.Controls.Add(Me.cmdCryptoDelete)
        Me.tabRSS.Controls.Add(Me.lblCryptoGrams)
        Me.tabRSS.Controls.Add(Me.lstviewcrypto)
        Me.tabRSS.DockPadding.Top = 1
        Me.tabRSS.Location = New System.Drawing.Point(4, 22)
        Me.tabRSS.Name = "tabRSS"
        Me.tabRSS.Size = New System.Drawing.Size(250, 359)
        Me.tabRSS.TabIndex = 6
        Me.tabRSS.Text = "Received Cryptograms"
        Me.tabRSS.ToolTipText = "Cryptogram Inbox"
        '
        'cmdCryptoDelete
        '
        Me.cmdCryptoDelete.Anchor = (System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left)
        Me.cmdCryptoDelete.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.cmdCryptoDelete.Location = New System.Drawing.Point(9, 187)
        Me.cmdCryptoDelete.Name = "cmdCryptoDelete"
        Me.cmdCryptoDelete.Size = New System.Drawing.Size(54, 21)
        Me.cmdCryptoDelete.TabIndex = 1
        Me.cmdCryptoDelete.Text = "Delete"
        Me.ToolTip1.SetToolTip(Me.cmdCryptoDelete, "Delete Checkmarked Cryptogram(s)")
        '
        'lblCryptoGrams
        '
        Me.lblCryptoGrams.Anchor = ((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right)
        Me.lblCryptoGrams.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCryptoGrams.Location = New System.Drawing.Point(5, 4)
        Me.lblCryptoGrams.Name = "lblCryptoGrams"
        Me.lblCryptoGrams.Size = New System.Drawing.Size(239, 18)
        Me.lblCryptoGrams.TabIndex = 9
        Me.lblCryptoGrams.Text = "CryptoGrams"
        Me.lblCryptoGrams.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.ToolTip1.SetToolTip(Me.lblCryptoGrams, "Received Cryptograms")
        '
        'lstviewcrypto
        '
        Me.lstviewcrypto.Activation = System.Windows.Forms.ItemActivation.OneClick
        Me.lstviewcrypto.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lstviewcrypto.AutoArrange = False
        Me.lstviewcrypto.CheckBoxes = True
        Me.lstviewcrypto.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lstviewcrypto.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.Nonclickable
        Me.lstviewcrypto.HideSelection = False
        Me.lstviewcrypto.Location = New System.Drawing.Point(4, 24)
        Me.lstviewcrypto.MultiSelect = False
        Me.lstviewcrypto.Name = "lstviewcrypto"
        Me.lstviewcrypto.Size = New System.Drawing.Size(242, 159)
        Me.lstviewcrypto.TabIndex = 0
        Me.ToolTip1.SetToolTip(Me.lstviewcrypto, "Click on the CryptoGram's Sender to Read their private message!")
        Me.lstviewcrypto.View = System.Windows.Forms.View.List
        '
        'tabSendCrypto
        '
        Me.tabSendCrypto.BackgroundImage = CType(resources.GetObject("tabSendCrypto.BackgroundImage"), System.Drawing.Image)
        Me.tabSendCrypto.Controls.Add(Me.lblTypeCrypto)
        Me.tabSendCrypto.Controls.Add(Me.cmbCryptoGPal)
        Me.tabSendCrypto.Controls.Add(Me.cmdCryptoGEnc)
        Me.tabSendCrypto.Controls.Add(Me.lblCryptoGpal)
        Me.tabSendCrypto.Controls.Add(Me.txtCryptoG)
        Me.tabSendCrypto.Controls.Add(Me.cmdSendCryptoG)
        Me.tabSendCrypto.Location = New System.Drawing.Point(4, 22)
        Me.tabSendCrypto.Name = "tabSendCrypto"
        Me.tabSendCrypto.Size = New System.Drawing.Size(250, 359)
        Me.tabSendCrypto.TabIndex = 7
        Me.tabSendCrypto.Text = "Send CryptoGram"
        Me.tabSendCrypto.ToolTipText = "Send CryptoGrams to Friends"
        '
        'lblTypeCrypto
        '
        Me.lblTypeCrypto.BackColor = System.Drawing.Color.Transparent
        Me.lblTypeCrypto.Location = New System.Drawing.Point(9, 120)
        Me.lblTypeCrypto.Name = "lblTypeCrypto"
        Me.lblTypeCrypto.Size = New System.Drawing.Size(176, 16)
        Me.lblTypeCrypto.TabIndex = 23
        Me.lblTypeCrypto.Text = "Type Message Here:"
        Me.lblTypeCrypto.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'cmbCryptoGPal
        '
        Me.cmbCryptoGPal.Location = New System.Drawing.Point(4, 24)
        Me.cmbCryptoGPal.Name = "cmbCryptoGPal"
        Me.cmbCryptoGPal.ScrollAlwaysVisible = True
        Me.cmbCryptoGPal.Size = New System.Drawing.Size(148, 82)
        Me.cmbCryptoGPal.TabIndex = 18
        Me.ToolTip1.SetToolTip(Me.cmbCryptoGPal, "Select a CryptoPal to Send a CryptoGram to them.")
        '
        'cmdCryptoGEnc
        '
        Me.cmdCryptoGEnc.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdCryptoGEnc.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.cmdCryptoGEnc.Location = New System.Drawing.Point(192, 136)
        Me.cmdCryptoGEnc.Name = "cmdCryptoGEnc"
        Me.cmdCryptoGEnc.Size = New System.Drawing.Size(56, 21)
        Me.cmdCryptoGEnc.TabIndex = 20
        Me.cmdCryptoGEnc.Text = "Encrypt"
        Me.ToolTip1.SetToolTip(Me.cmdCryptoGEnc, "Encrypt the Message you typed")
        '
        'lblCryptoGpal
        '
        Me.lblCryptoGpal.BackColor = System.Drawing.Color.Transparent
        Me.lblCryptoGpal.Location = New System.Drawing.Point(4, 7)
        Me.lblCryptoGpal.Name = "lblCryptoGpal"
        Me.lblCryptoGpal.Size = New System.Drawing.Size(133, 14)
        Me.lblCryptoGpal.TabIndex = 22
        Me.lblCryptoGpal.Text = "Send a CryptoGram To:"
        '
        'txtCryptoG
        '
        Me.txtCryptoG.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtCryptoG.Location = New System.Drawing.Point(4, 136)
        Me.txtCryptoG.MaxLength = 500
        Me.txtCryptoG.Multiline = True
        Me.txtCryptoG.Name = "txtCryptoG"
        Me.txtCryptoG.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtCryptoG.Size = New System.Drawing.Size(185, 153)
        Me.txtCryptoG.TabIndex = 19
        Me.txtCryptoG.Text = ""
        Me.ToolTip1.SetToolTip(Me.txtCryptoG, "Type CryptoGram Message Here")
        '
        'cmdSendCryptoG
        '
        Me.cmdSendCryptoG.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdSendCryptoG.Enabled = False
        Me.cmdSendCryptoG.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.cmdSendCryptoG.Location = New System.Drawing.Point(192, 166)
        Me.cmdSendCryptoG.Name = "cmdSendCryptoG"
        Me.cmdSendCryptoG.Size = New System.Drawing.Size(56, 21)
        Me.cmdSendCryptoG.TabIndex = 21
        Me.cmdSendCryptoG.Text = "Send"
        Me.ToolTip1.SetToolTip(Me.cmdSendCryptoG, "Send this message as a CryptoGram")
        '
        'tabPals
        '
        Me.tabPals.BackgroundImage = CType(resources.GetObject("tabPals.BackgroundImage"), System.Drawing.Image)
        Me.tabPals.Controls.Add(Me.cmdTellFriend)
        Me.tabPals.Controls.Add(Me.cmdViewProfile)
        Me.tabPals.Controls.Add(Me.lblManagePals)
        Me.tabPals.Controls.Add(Me.PictureBox4)
        Me.tabPals.Controls.Add(Me.lstManageCPals)
        Me.tabPals.Controls.Add(Me.cmdRemoveBuddy)
        Me.tabPals.Controls.Add(Me.cmdAddBuddy)
        Me.tabPals.Location = New System.Drawing.Point(4, 22)
        Me.tabPals.Name = "tabPals"
        Me.tabPals.Size = New System.Drawing.Size(250, 359)
        Me.tabPals.TabIndex = 8
        Me.tabPals.Text = "Manage CryptoPals"
        Me.tabPals.ToolTipText = "Manage your CryptoPals"
        '
        'cmdTellFriend
        '
        Me.cmdTellFriend.Anchor = (System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left)
        Me.cmdTellFriend.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.cmdTellFriend.Location = New System.Drawing.Point(8, 193)
        Me.cmdTellFriend.Name = "cmdTellFriend"
        Me.cmdTellFriend.Size = New System.Drawing.Size(80, 24)
        Me.cmdTellFriend.TabIndex = 23
        Me.cmdTellFriend.Text = "Tell a Friend..."
        Me.ToolTip1.SetToolTip(Me.cmdTellFriend, "Tell a friend about Elvalin and how awesome it is!")
        '
        'cmdViewProfile
        '
        Me.cmdViewProfile.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdViewProfile.BackColor = System.Drawing.Color.Gainsboro
        Me.cmdViewProfile.Enabled = False
        Me.cmdViewProfile.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.cmdViewProfile.ImageAlign = System.Drawing.ContentAlignment.TopRight
        Me.cmdViewProfile.Location = New System.Drawing.Point(186, 96)
        Me.cmdViewProfile.Name = "cmdViewProfile"
        Me.cmdViewProfile.Size = New System.Drawing.Size(56, 21)
        Me.cmdViewProfile.TabIndex = 3
        Me.cmdViewProfile.Text = "Profile..."
        Me.ToolTip1.SetToolTip(Me.cmdViewProfile, "View this CryptoPal's Profile")
        '
        'lblManagePals
        '
        Me.lblManagePals.AutoSize = True
        Me.lblManagePals.BackColor = System.Drawing.Color.Transparent
        Me.lblManagePals.Location = New System.Drawing.Point(7, 17)
        Me.lblManagePals.Name = "lblManagePals"
        Me.lblManagePals.Size = New System.Drawing.Size(63, 16)
        Me.lblManagePals.TabIndex = 22
        Me.lblManagePals.Text = "CryptoPals:"
        '
        'PictureBox4
        '
        Me.PictureBox4.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.PictureBox4.BackColor = System.Drawing.Color.Transparent
        Me.PictureBox4.Cursor = System.Windows.Forms.Cursors.Hand
        Me.PictureBox4.Location = New System.Drawing.Point(1, 291)
        Me.PictureBox4.Name = "PictureBox4"
        Me.PictureBox4.Size = New System.Drawing.Size(250, 66)
        Me.PictureBox4.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage
        Me.PictureBox4.TabIndex = 21
        Me.PictureBox4.TabStop = False
        Me.ToolTip1.SetToolTip(Me.PictureBox4, "Elvalin - Protected by 128-bit SSL Encryption")
        '
        'lstManageCPals
        '
        Me.lstManageCPals.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lstManageCPals.HorizontalScrollbar = True
        Me.lstManageCPals.Location = New System.Drawing.Point(7, 35)
        Me.lstManageCPals.Name = "lstManageCPals"
        Me.lstManageCPals.Size = New System.Drawing.Size(172, 147)
        Me.lstManageCPals.TabIndex = 0
        Me.ToolTip1.SetToolTip(Me.lstManageCPals, "Select a CryptoPal and view their profile")
        '
        'cmdRemoveBuddy
        '
        Me.cmdRemoveBuddy.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdRemoveBuddy.BackColor = System.Drawing.Color.Gainsboro
        Me.cmdRemoveBuddy.Enabled = False
        Me.cmdRemoveBuddy.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.cmdRemoveBuddy.ImageAlign = System.Drawing.ContentAlignment.TopRight
        Me.cmdRemoveBuddy.Location = New System.Drawing.Point(186, 65)
        Me.cmdRemoveBuddy.Name = "cmdRemoveBuddy"
        Me.cmdRemoveBuddy.Size = New System.Drawing.Size(56, 21)
        Me.cmdRemoveBuddy.TabIndex = 2
        Me.cmdRemoveBuddy.Text = "Remove"
        Me.ToolTip1.SetToolTip(Me.cmdRemoveBuddy, "Remove a CryptoPal")
        '
        'cmdAddBuddy
        '
        Me.cmdAddBuddy.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdAddBuddy.BackColor = System.Drawing.Color.Gainsboro
        Me.cmdAddBuddy.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.cmdAddBuddy.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.cmdAddBuddy.Location = New System.Drawing.Point(186, 35)
        Me.cmdAddBuddy.Name = "cmdAddBuddy"
        Me.cmdAddBuddy.Size = New System.Drawing.Size(56, 21)
        Me.cmdAddBuddy.TabIndex = 1
        Me.cmdAddBuddy.Text = "Add..."
        Me.ToolTip1.SetToolTip(Me.cmdAddBuddy, "Add a CryptoPal")
        '
        'MainMenu1
        '
        Me.MainMenu1.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MenuItem1, Me.MenuItem10, Me.MenuItem7})
        '
        'MenuItem1
        '
        Me.MenuItem1.Index = 0
        Me.MenuItem1.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MenuItem6, Me.mnuUpdates, Me.MenuItem4, Me.mnuResetKeys, Me.MenuItem21, Me.MenuItem3, Me.MenuItem13})
        Me.MenuItem1.Text = "&File"
        '
        'MenuItem6
        '
        Me.MenuItem6.Index = 0
        Me.MenuItem6.Shortcut = System.Windows.Forms.Shortcut.CtrlB
        Me.MenuItem6.Text = "&Create Local Backup..."
        '
        'mnuUpdates
        '
        Me.mnuUpdates.Index = 1
        Me.mnuUpdates.Shortcut = System.Windows.Forms.Shortcut.CtrlF4
        Me.mnuUpdates.Text = "Check for &Updates"
        '
        'MenuItem4
        '
        Me.MenuItem4.Index = 2
        Me.MenuItem4.Text = "-"
        '
        'mnuResetKeys
        '
        Me.mnuResetKeys.Index = 3
        Me.mnuResetKeys.Text = "&Reset Email Encryption Keys"
        '
        'MenuItem21
        '
        Me.MenuItem21.Index = 4
        Me.MenuItem21.Text = "-"
        '
        'MenuItem3
        '
        Me.MenuItem3.Index = 5
        Me.MenuItem3.Shortcut = System.Windows.Forms.Shortcut.CtrlL
        Me.MenuItem3.Text = "&Lock Elvalin"
        '
        'MenuItem13
        '
        Me.MenuItem13.Index = 6
        Me.MenuItem13.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MenuItem14, Me.MenuItem15, Me.MenuItem16, Me.MenuItem17, Me.MenuItem19, Me.MenuItem20})
        Me.MenuItem13.Text = "Jump to..."
        Me.MenuItem13.Visible = False
        '
        'MenuItem14
        '
        Me.MenuItem14.Index = 0
        Me.MenuItem14.Shortcut = System.Windows.Forms.Shortcut.CtrlI
        Me.MenuItem14.Text = "Vault"
        '
        'MenuItem15
        '
        Me.MenuItem15.Index = 1
        Me.MenuItem15.Shortcut = System.Windows.Forms.Shortcut.CtrlF
        Me.MenuItem15.Text = "File"
        '
        'MenuItem16
        '
        Me.MenuItem16.Index = 2
        Me.MenuItem16.Shortcut = System.Windows.Forms.Shortcut.CtrlE
        Me.MenuItem16.Text = "Email"
        '
        'MenuItem17
        '
        Me.MenuItem17.Index = 3
        Me.MenuItem17.Shortcut = System.Windows.Forms.Shortcut.CtrlU
        Me.MenuItem17.Text = "Update"
        '
        'MenuItem19
        '
        Me.MenuItem19.Index = 4
        Me.MenuItem19.Shortcut = System.Windows.Forms.Shortcut.CtrlG
        Me.MenuItem19.Text = "Cgram"
        '
        'MenuItem20
        '
        Me.MenuItem20.Index = 5
        Me.MenuItem20.Shortcut = System.Windows.Forms.Shortcut.CtrlP
        Me.MenuItem20.Text = "Pals"
        '
        'MenuItem10
        '
        Me.MenuItem10.Index = 1
        Me.MenuItem10.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MenuItem11, Me.mnuEmail, Me.MenuItem22, Me.mnuTop})
        Me.MenuItem10.Text = "&Settings"
        '
        'MenuItem11
        '
        Me.MenuItem11.Index = 0
        Me.MenuItem11.Text = "Change Elvalin Security &Key"
        '
        'mnuEmail
        '
        Me.mnuEmail.Index = 1
        Me.mnuEmail.Text = "Configure &Email..."
        '
        'MenuItem22
        '
        Me.MenuItem22.Index = 2
        Me.MenuItem22.Text = "-"
        '
        'mnuTop
        '
        Me.mnuTop.Index = 3
        Me.mnuTop.Text = "Always Keep Elvalin On &Top"
        '
        'MenuItem7
        '
        Me.MenuItem7.Index = 2
        Me.MenuItem7.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MenuItem8, Me.MenuItem23, Me.MenuItem9})
        Me.MenuItem7.Text = "&Help"
        '
        'MenuItem8
        '
        Me.MenuItem8.Index = 0
        Me.MenuItem8.Text = "He&lp"
        '
        'MenuItem23
        '
        Me.MenuItem23.Index = 1
        Me.MenuItem23.Text = "-"
        '
        'MenuItem9
        '
        Me.MenuItem9.Index = 2
        Me.MenuItem9.Text = "&About Elvalin..."
        '
        'OpenFileDialog1
        '
        Me.OpenFileDialog1.DefaultExt = "Encrypted"
        Me.OpenFileDialog1.Filter = "Encrypted File (*.encrypted)| *.Encrypted"
        Me.OpenFileDialog1.Title = "Select the Encrypted File you want to Decrypt"
        '
        'OpenFileDialog2
        '
        Me.OpenFileDialog2.Filter = "All Files (*.*) | *.*"
        Me.OpenFileDialog2.Title = "Select the File you want to Encrypt"
        '
        'SaveFileDialog1
        '
        Me.SaveFileDialog1.DefaultExt = "Elvalin"
        Me.SaveFileDialog1.Filter = "Backup File (*.Elvalin) |*.Elvalin"
        Me.SaveFileDialog1.Title = "Select or Create the File where you would like to Backup Elvalin."
        '
        'OpenFileDialog3
        '
        Me.OpenFileDialog3.DefaultExt = "Elvalin"
        Me.OpenFileDialog3.Filter = "Backup File (*.Elvalin) | *.Elvalin"
        Me.OpenFileDialog3.Title = "Select your Backup File"
        '
        'SaveFileDialog2
        '
        Me.SaveFileDialog2.DefaultExt = "Encrypted"
        Me.SaveFileDialog2.Filter = "Encrypted File (*.encrypted)|*.encrypted"
        Me.SaveFileDialog2.OverwritePrompt = False
        Me.SaveFileDialog2.Title = "Save Encrypted File As..."
        '
        'ToolBar
        '
        Me.ToolBar.Appearance = System.Windows.Forms.ToolBarAppearance.Flat
        Me.ToolBar.AutoSize = False
        Me.ToolBar.Buttons.AddRange(New System.Windows.Forms.ToolBarButton() {Me.toolVault, Me.toolFileEnc, Me.toolEmail, Me.toolCrypto, Me.toolPals})
        Me.ToolBar.ButtonSize = New System.Drawing.Size(42, 42)
        Me.ToolBar.Divider = False
        Me.ToolBar.Dock = System.Windows.Forms.DockStyle.None
        Me.ToolBar.DropDownArrows = True
        Me.ToolBar.ImageList = Me.ImageList1
        Me.ToolBar.Location = New System.Drawing.Point(0, 0)
        Me.ToolBar.Name = "ToolBar"
        Me.ToolBar.ShowToolTips = True
        Me.ToolBar.Size = New System.Drawing.Size(258, 44)
        Me.ToolBar.TabIndex = 9
        Me.ToolBar.TabStop = True
        Me.ToolBar.Wrappable = False
        '
        'toolVault
        '
        Me.toolVault.ImageIndex = 3
        Me.toolVault.Text = "Vault"
        Me.toolVault.ToolTipText = "Store Your Passwords Securely in the Identity Vault (Ctrl+I)"
        '
        'toolFileEnc
        '
        Me.toolFileEnc.ImageIndex = 1
        Me.toolFileEnc.Text = "File"
        Me.toolFileEnc.ToolTipText = "Encrypt and Decrypt Files on Your Computer (Ctrl+F)"
        '
        'toolEmail
        '
        Me.toolEmail.ImageIndex = 0
        Me.toolEmail.Text = "Email"
        Me.toolEmail.ToolTipText = "Send Encrypted Emails (Ctrl+E)"
        '
        'toolCrypto
        '
        Me.toolCrypto.ImageIndex = 5
        Me.toolCrypto.Text = " Cgram "
        Me.toolCrypto.ToolTipText = "Send and Receive Cryptogram Messages (Ctrl+G)"
        '
        'toolPals
        '
        Me.toolPals.ImageIndex = 6
        Me.toolPals.Text = "Pals"
        Me.toolPals.ToolTipText = "Add, Remove, and View the profiles of CryptoPals (Ctrl+P)"
        '
        'ImageList1
        '
        Me.ImageList1.ColorDepth = System.Windows.Forms.ColorDepth.Depth16Bit
        Me.ImageList1.ImageSize = New System.Drawing.Size(16, 16)
        Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList1.TransparentColor = System.Drawing.Color.White
        '
        'ToolTip1
        '
        Me.ToolTip1.AutomaticDelay = 400
        Me.ToolTip1.AutoPopDelay = 5000
        Me.ToolTip1.InitialDelay = 400
        Me.ToolTip1.ReshowDelay = 80
        '
        'IdleTimer
        '
        Me.IdleTimer.Interval = 30000
        '
        'Form1
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.BackColor = System.Drawing.Color.WhiteSmoke
        Me.ClientSize = New System.Drawing.Size(218, 420)
        Me.Controls.Add(Me.TabControl1)
        Me.Controls.Add(Me.ToolBar)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximumSize = New System.Drawing.Size(1200, 720)
        Me.Menu = Me.MainMenu1
        Me.MinimumSize = New System.Drawing.Size(226, 475)
        Me.Name = "Form1"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "Elvalin"
        Me.TransparencyKey = System.Drawing.Color.LimeGreen
        Me.TabControl1.ResumeLayout(False)
        Me.tabVault.ResumeLayout(False)
        Me.tabFileEncryption.ResumeLayout(False)
        Me.tabFileDecryption.ResumeLayout(False)
        Me.tabEmailEncrypt.ResumeLayout(False)
        Me.tabEmailDecrypt.ResumeLayout(False)
        Me.tabRSS.ResumeLayout(False)
        Me.tabSendCrypto.ResumeLayout(False)
        Me.tabPals.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

#End Region

End Class
