<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Form15
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub
    Friend WithEvents txtSMTP As System.Windows.Forms.TextBox
    Friend WithEvents txtEmail As System.Windows.Forms.TextBox
    Friend WithEvents cmdOK As System.Windows.Forms.Button
    Friend WithEvents cmdCancel As System.Windows.Forms.Button
    Friend WithEvents lblSmtpServer As System.Windows.Forms.Label
    Friend WithEvents lblEmail As System.Windows.Forms.Label
    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents chkAuthenticate As System.Windows.Forms.CheckBox
    Friend WithEvents txtUsername As System.Windows.Forms.TextBox
    Friend WithEvents txtPassword As System.Windows.Forms.TextBox
    Friend WithEvents lblUser As System.Windows.Forms.Label
    Friend WithEvents lblPass As System.Windows.Forms.Label
    Friend WithEvents txtPort As System.Windows.Forms.TextBox
    Friend WithEvents lblPort As System.Windows.Forms.Label
    Friend WithEvents chkNTLM As System.Windows.Forms.CheckBox
    Friend WithEvents chkSSL As System.Windows.Forms.CheckBox
    Friend WithEvents lnkHelp As System.Windows.Forms.LinkLabel
    Friend WithEvents prgbar As System.Windows.Forms.ProgressBar
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(Form15))
        Me.txtSMTP = New System.Windows.Forms.TextBox
        Me.txtEmail = New System.Windows.Forms.TextBox
        Me.cmdOK = New System.Windows.Forms.Button
        Me.cmdCancel = New System.Windows.Forms.Button
        Me.lblSmtpServer = New System.Windows.Forms.Label
        Me.lblEmail = New System.Windows.Forms.Label
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.chkAuthenticate = New System.Windows.Forms.CheckBox
        Me.txtPort = New System.Windows.Forms.TextBox
        Me.txtUsername = New System.Windows.Forms.TextBox
        Me.txtPassword = New System.Windows.Forms.TextBox
        Me.chkNTLM = New System.Windows.Forms.CheckBox
        Me.chkSSL = New System.Windows.Forms.CheckBox
        Me.lnkHelp = New System.Windows.Forms.LinkLabel
        Me.lblUser = New System.Windows.Forms.Label
        Me.lblPass = New System.Windows.Forms.Label
        Me.lblPort = New System.Windows.Forms.Label
        Me.prgbar = New System.Windows.Forms.ProgressBar
        Me.SuspendLayout()
        '
        'txtSMTP
        '
        Me.txtSMTP.Location = New System.Drawing.Point(48, 72)
        Me.txtSMTP.MaxLength = 65
        Me.txtSMTP.Name = "txtSMTP"
        Me.txtSMTP.Size = New System.Drawing.Size(200, 20)
        Me.txtSMTP.TabIndex = 1
        Me.txtSMTP.Text = ""
        Me.ToolTip1.SetToolTip(Me.txtSMTP, "Enter the SMTP Server Name(i.e. smtp.domain.com)")
        '
        'txtEmail
        '
        Me.txtEmail.Location = New System.Drawing.Point(48, 32)
        Me.txtEmail.MaxLength = 65
        Me.txtEmail.Name = "txtEmail"
        Me.txtEmail.Size = New System.Drawing.Size(200, 20)
        Me.txtEmail.TabIndex = 0
        Me.txtEmail.Text = ""
        Me.ToolTip1.SetToolTip(Me.txtEmail, "Enter Your Email Address")
        '
        'cmdOK
        '
        Me.cmdOK.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.cmdOK.Location = New System.Drawing.Point(48, 256)
        Me.cmdOK.Name = "cmdOK"
        Me.cmdOK.Size = New System.Drawing.Size(72, 32)
        Me.cmdOK.TabIndex = 8
        Me.cmdOK.Text = "Save"
        Me.ToolTip1.SetToolTip(Me.cmdOK, "Save Email Configuration Settings")
        '
        'cmdCancel
        '
        Me.cmdCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmdCancel.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.cmdCancel.Location = New System.Drawing.Point(176, 256)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.Size = New System.Drawing.Size(70, 32)
        Me.cmdCancel.TabIndex = 9
        Me.cmdCancel.Text = "Cancel"
        Me.ToolTip1.SetToolTip(Me.cmdCancel, "Cancel")
        '
        'lblSmtpServer
        '
        Me.lblSmtpServer.BackColor = System.Drawing.Color.Transparent
        Me.lblSmtpServer.Location = New System.Drawing.Point(48, 56)
        Me.lblSmtpServer.Name = "lblSmtpServer"
        Me.lblSmtpServer.Size = New System.Drawing.Size(128, 16)
        Me.lblSmtpServer.TabIndex = 4
        Me.lblSmtpServer.Text = "SMTP Server:"
        '
        'lblEmail
        '
        Me.lblEmail.BackColor = System.Drawing.Color.Transparent
        Me.lblEmail.Location = New System.Drawing.Point(48, 16)
        Me.lblEmail.Name = "lblEmail"
        Me.lblEmail.Size = New System.Drawing.Size(120, 16)
        Me.lblEmail.TabIndex = 5
        Me.lblEmail.Text = "Email Address:"
        '
        'chkAuthenticate
        '
        Me.chkAuthenticate.BackColor = System.Drawing.Color.Transparent
        Me.chkAuthenticate.Location = New System.Drawing.Point(56, 96)
        Me.chkAuthenticate.Name = "chkAuthenticate"
        Me.chkAuthenticate.Size = New System.Drawing.Size(144, 16)
        Me.chkAuthenticate.TabIndex = 3
        Me.chkAuthenticate.Text = "Requires Authentication"
        Me.ToolTip1.SetToolTip(Me.chkAuthenticate, "Authentication is Required if your Mail Server does not support Open Relay. Most" & _
                " Require Authentication.")
        '
        'txtPort
        '
        Me.txtPort.Enabled = False
        Me.txtPort.Location = New System.Drawing.Point(256, 72)
        Me.txtPort.MaxLength = 6
        Me.txtPort.Name = "txtPort"
        Me.txtPort.Size = New System.Drawing.Size(24, 20)
        Me.txtPort.TabIndex = 2
        Me.txtPort.Text = ""
        Me.ToolTip1.SetToolTip(Me.txtPort, "The port that the Mail Server Receives Mail On. (Usually port 25).")
        '
        'txtUsername
        '
        Me.txtUsername.Enabled = False
        Me.txtUsername.Location = New System.Drawing.Point(48, 184)
        Me.txtUsername.MaxLength = 65
        Me.txtUsername.Name = "txtUsername"
        Me.txtUsername.Size = New System.Drawing.Size(200, 20)
        Me.txtUsername.TabIndex = 6
        Me.txtUsername.Text = ""
        Me.ToolTip1.SetToolTip(Me.txtUsername, "Enter your Username (Could be your Email Address).")
        '
        'txtPassword
        '
        Me.txtPassword.Enabled = False
        Me.txtPassword.Location = New System.Drawing.Point(48, 224)
        Me.txtPassword.MaxLength = 35
        Me.txtPassword.Name = "txtPassword"
        Me.txtPassword.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.txtPassword.Size = New System.Drawing.Size(200, 20)
        Me.txtPassword.TabIndex = 7
        Me.txtPassword.Text = ""
        Me.ToolTip1.SetToolTip(Me.txtPassword, "Enter your Email Password.")
        '
        'chkNTLM
        '
        Me.chkNTLM.BackColor = System.Drawing.Color.Transparent
        Me.chkNTLM.Enabled = False
        Me.chkNTLM.Location = New System.Drawing.Point(56, 120)
        Me.chkNTLM.Name = "chkNTLM"
        Me.chkNTLM.Size = New System.Drawing.Size(80, 16)
        Me.chkNTLM.TabIndex = 4
        Me.chkNTLM.Text = "Use NTLM"
        Me.ToolTip1.SetToolTip(Me.chkNTLM, "Use NTLM authentication (Secure Password Authentication).")
        '
        'chkSSL
        '
        Me.chkSSL.BackColor = System.Drawing.Color.Transparent
        Me.chkSSL.Enabled = False
        Me.chkSSL.Location = New System.Drawing.Point(56, 144)
        Me.chkSSL.Name = "chkSSL"
        Me.chkSSL.Size = New System.Drawing.Size(96, 16)
        Me.chkSSL.TabIndex = 5
        Me.chkSSL.Text = "Use TLS/SSL"
        Me.ToolTip1.SetToolTip(Me.chkSSL, "Use TLS/SSL Authentication (Used by most Major Email Providers)")
        '
        'lnkHelp
        '
        Me.lnkHelp.BackColor = System.Drawing.Color.Transparent
        Me.lnkHelp.LinkBehavior = System.Windows.Forms.LinkBehavior.HoverUnderline
        Me.lnkHelp.Location = New System.Drawing.Point(194, 96)
        Me.lnkHelp.Name = "lnkHelp"
        Me.lnkHelp.Size = New System.Drawing.Size(62, 16)
        Me.lnkHelp.TabIndex = 10
        Me.lnkHelp.TabStop = True
        Me.lnkHelp.Text = "Not Sure?"
        Me.ToolTip1.SetToolTip(Me.lnkHelp, "Get help to properly configure Elvalin to Send Email.")
        '
        'lblUser
        '
        Me.lblUser.BackColor = System.Drawing.Color.Transparent
        Me.lblUser.Location = New System.Drawing.Point(48, 168)
        Me.lblUser.Name = "lblUser"
        Me.lblUser.Size = New System.Drawing.Size(160, 16)
        Me.lblUser.TabIndex = 9
        Me.lblUser.Text = "Username:"
        '
        'lblPass
        '
        Me.lblPass.BackColor = System.Drawing.Color.Transparent
        Me.lblPass.Location = New System.Drawing.Point(48, 208)
        Me.lblPass.Name = "lblPass"
        Me.lblPass.Size = New System.Drawing.Size(120, 16)
        Me.lblPass.TabIndex = 10
        Me.lblPass.Text = "Password:"
        '
        'lblPort
        '
        Me.lblPort.BackColor = System.Drawing.Color.Transparent
        Me.lblPort.Location = New System.Drawing.Point(255, 56)
        Me.lblPort.Name = "lblPort"
        Me.lblPort.Size = New System.Drawing.Size(32, 16)
        Me.lblPort.TabIndex = 12
        Me.lblPort.Text = "Port:"
        '
        'prgbar
        '
        Me.prgbar.Location = New System.Drawing.Point(48, 296)
        Me.prgbar.Name = "prgbar"
        Me.prgbar.Size = New System.Drawing.Size(200, 16)
        Me.prgbar.Step = 30
        Me.prgbar.TabIndex = 13
        Me.prgbar.Visible = False
        '
        'Form15
        '
        Me.AcceptButton = Me.cmdOK
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.BackColor = System.Drawing.Color.White
        Me.BackgroundImage = CType(resources.GetObject("$this.BackgroundImage"), System.Drawing.Image)
        Me.CancelButton = Me.cmdCancel
        Me.ClientSize = New System.Drawing.Size(292, 328)
        Me.Controls.Add(Me.prgbar)
        Me.Controls.Add(Me.lnkHelp)
        Me.Controls.Add(Me.chkSSL)
        Me.Controls.Add(Me.chkNTLM)
        Me.Controls.Add(Me.lblPort)
        Me.Controls.Add(Me.txtPort)
        Me.Controls.Add(Me.lblPass)
        Me.Controls.Add(Me.lblUser)
        Me.Controls.Add(Me.txtPassword)
        Me.Controls.Add(Me.txtUsername)
        Me.Controls.Add(Me.chkAuthenticate)
        Me.Controls.Add(Me.lblEmail)
        Me.Controls.Add(Me.lblSmtpServer)
        Me.Controls.Add(Me.cmdCancel)
        Me.Controls.Add(Me.cmdOK)
        Me.Controls.Add(Me.txtEmail)
        Me.Controls.Add(Me.txtSMTP)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.Name = "Form15"
        Me.Text = "Configure Email"
        Me.ResumeLayout(False)

    End Sub

End Class
