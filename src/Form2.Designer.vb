Partial Class Form2
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer. 
    'Do not modify it using the code editor.
    Friend WithEvents txtVaultPass As System.Windows.Forms.TextBox
    Friend WithEvents cmdOK As System.Windows.Forms.Button
    Friend WithEvents lblVaultPass As System.Windows.Forms.Label
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents txtElibUser As System.Windows.Forms.TextBox
    Friend WithEvents txtElibPass As System.Windows.Forms.TextBox
    Friend WithEvents lblElibUser As System.Windows.Forms.Label
    Friend WithEvents lblElibPass As System.Windows.Forms.Label
    Friend WithEvents prgBar As System.Windows.Forms.ProgressBar
    Friend WithEvents OpenFileDialog1 As System.Windows.Forms.OpenFileDialog
    Friend WithEvents MainMenu1 As System.Windows.Forms.MainMenu
    Friend WithEvents MenuItem1 As System.Windows.Forms.MenuItem
    Friend WithEvents mnuOpenDefy As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem3 As System.Windows.Forms.MenuItem
    Friend WithEvents mnuExit As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem2 As System.Windows.Forms.MenuItem
    Public WithEvents NotifyIcon As System.Windows.Forms.NotifyIcon
    Friend WithEvents MenuItem4 As System.Windows.Forms.MenuItem
    Friend WithEvents MnuLback As System.Windows.Forms.MenuItem
    Friend WithEvents SaveFileDialog1 As System.Windows.Forms.SaveFileDialog
    Friend WithEvents picKey1 As System.Windows.Forms.PictureBox
    Friend WithEvents Timer As System.Windows.Forms.Timer
    Friend WithEvents txthide As System.Windows.Forms.TextBox
    Friend WithEvents mnuProtect As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem5 As System.Windows.Forms.MenuItem
    Friend WithEvents lnkForgot As System.Windows.Forms.LinkLabel
    Friend WithEvents lnkCreate As System.Windows.Forms.LinkLabel

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(Form2))
        Me.txtVaultPass = New System.Windows.Forms.TextBox
        Me.cmdOK = New System.Windows.Forms.Button
        Me.lblVaultPass = New System.Windows.Forms.Label
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.txtElibUser = New System.Windows.Forms.TextBox
        Me.txtElibPass = New System.Windows.Forms.TextBox
        Me.lnkCreate = New System.Windows.Forms.LinkLabel
        Me.lblElibUser = New System.Windows.Forms.Label
        Me.lblElibPass = New System.Windows.Forms.Label
        Me.prgBar = New System.Windows.Forms.ProgressBar
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog
        Me.NotifyIcon = New System.Windows.Forms.NotifyIcon(Me.components)
        Me.MainMenu1 = New System.Windows.Forms.MainMenu
        Me.MenuItem1 = New System.Windows.Forms.MenuItem
        Me.MnuLback = New System.Windows.Forms.MenuItem
        Me.MenuItem2 = New System.Windows.Forms.MenuItem
        Me.mnuExit = New System.Windows.Forms.MenuItem
        Me.mnuOpenDefy = New System.Windows.Forms.MenuItem
        Me.MenuItem4 = New System.Windows.Forms.MenuItem
        Me.mnuProtect = New System.Windows.Forms.MenuItem
        Me.MenuItem5 = New System.Windows.Forms.MenuItem
        Me.MenuItem3 = New System.Windows.Forms.MenuItem
        Me.SaveFileDialog1 = New System.Windows.Forms.SaveFileDialog
        Me.picKey1 = New System.Windows.Forms.PictureBox
        Me.Timer = New System.Windows.Forms.Timer(Me.components)
        Me.txthide = New System.Windows.Forms.TextBox
        Me.lnkForgot = New System.Windows.Forms.LinkLabel
        Me.SuspendLayout()
        '
        'txtVaultPass
        '
        Me.txtVaultPass.Location = New System.Drawing.Point(32, 56)
        Me.txtVaultPass.MaxLength = 35
        Me.txtVaultPass.Name = "txtVaultPass"
        Me.txtVaultPass.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.txtVaultPass.Size = New System.Drawing.Size(160, 20)
        Me.txtVaultPass.TabIndex = 2
        Me.txtVaultPass.Text = ""
        Me.ToolTip1.SetToolTip(Me.txtVaultPass, "Enter Your Elvalin Security Key (Password to open Elvalin).")
        Me.txtVaultPass.Visible = False
        '
        'cmdOK
        '
        Me.cmdOK.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmdOK.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.cmdOK.Location = New System.Drawing.Point(120, 124)
        Me.cmdOK.Name = "cmdOK"
        Me.cmdOK.Size = New System.Drawing.Size(64, 24)
        Me.cmdOK.TabIndex = 3
        Me.cmdOK.Text = "Sign In"
        '
        'lblVaultPass
        '
        Me.lblVaultPass.BackColor = System.Drawing.Color.Transparent
        Me.lblVaultPass.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblVaultPass.Location = New System.Drawing.Point(32, 40)
        Me.lblVaultPass.Name = "lblVaultPass"
        Me.lblVaultPass.Size = New System.Drawing.Size(183, 16)
        Me.lblVaultPass.TabIndex = 5
        Me.lblVaultPass.Text = "Elvalin Security Key:"
        Me.lblVaultPass.Visible = False
        '
        'txtElibUser
        '
        Me.txtElibUser.Location = New System.Drawing.Point(24, 24)
        Me.txtElibUser.MaxLength = 45
        Me.txtElibUser.Name = "txtElibUser"
        Me.txtElibUser.Size = New System.Drawing.Size(160, 20)
        Me.txtElibUser.TabIndex = 0
        Me.txtElibUser.Text = ""
        Me.ToolTip1.SetToolTip(Me.txtElibUser, "Enter your Nexalink Username")
        '
        'txtElibPass
        '
        Me.txtElibPass.Location = New System.Drawing.Point(24, 80)
        Me.txtElibPass.Name = "txtElibPass"
        Me.txtElibPass.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.txtElibPass.Size = New System.Drawing.Size(160, 20)
        Me.txtElibPass.TabIndex = 1
        Me.txtElibPass.Text = ""
        Me.ToolTip1.SetToolTip(Me.txtElibPass, "Enter your Nexalink Password")
        '
        'lnkCreate
        '
        Me.lnkCreate.BackColor = System.Drawing.Color.Transparent
        Me.lnkCreate.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lnkCreate.LinkBehavior = System.Windows.Forms.LinkBehavior.HoverUnderline
        Me.lnkCreate.Location = New System.Drawing.Point(24, 46)
        Me.lnkCreate.Name = "lnkCreate"
        Me.lnkCreate.Size = New System.Drawing.Size(97, 14)
        Me.lnkCreate.TabIndex = 15
        Me.lnkCreate.TabStop = True
        Me.lnkCreate.Text = "Need a Username?"
        Me.ToolTip1.SetToolTip(Me.lnkCreate, "Create a Nexalink Account to use Elvalin if you do not already have one!")
        '
        'lblElibUser
        '
        Me.lblElibUser.BackColor = System.Drawing.Color.Transparent
        Me.lblElibUser.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblElibUser.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblElibUser.Location = New System.Drawing.Point(24, 8)
        Me.lblElibUser.Name = "lblElibUser"
        Me.lblElibUser.Size = New System.Drawing.Size(199, 16)
        Me.lblElibUser.TabIndex = 10
        Me.lblElibUser.Text = "Username:"
        '
        'lblElibPass
        '
        Me.lblElibPass.BackColor = System.Drawing.Color.Transparent
        Me.lblElibPass.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblElibPass.Location = New System.Drawing.Point(24, 64)
        Me.lblElibPass.Name = "lblElibPass"
        Me.lblElibPass.Size = New System.Drawing.Size(195, 16)
        Me.lblElibPass.TabIndex = 11
        Me.lblElibPass.Text = "Password:"
        '
        'prgBar
        '
        Me.prgBar.Location = New System.Drawing.Point(40, 152)
        Me.prgBar.Name = "prgBar"
        Me.prgBar.Size = New System.Drawing.Size(144, 12)
        Me.prgBar.Step = 20
        Me.prgBar.TabIndex = 12
        Me.prgBar.Visible = False
        '
        'OpenFileDialog1
        '
        Me.OpenFileDialog1.DefaultExt = "Elvalin"
        Me.OpenFileDialog1.Filter = "Backup File (*.Elvalin) | *.Elvalin"
        Me.OpenFileDialog1.Title = "Select your Backup File"
        '
        'NotifyIcon
        '
        Me.NotifyIcon.Icon = CType(resources.GetObject("NotifyIcon.Icon"), System.Drawing.Icon)
        Me.NotifyIcon.Text = "Elvalin - Login"
        Me.NotifyIcon.Visible = True
        '
        'MainMenu1
        '
        Me.MainMenu1.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MenuItem1})
        '
        'MenuItem1
        '
        Me.MenuItem1.Index = 0
        Me.MenuItem1.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MnuLback, Me.MenuItem2, Me.MenuItem4, Me.mnuProtect, Me.MenuItem5, Me.MenuItem3})
        Me.MenuItem1.Text = "File"
        '
        'MnuLback
        '
        Me.MnuLback.Index = 0
        Me.MnuLback.Text = "Open Elvalin from Local Backup"
        '
        'MenuItem2
        '
        Me.MenuItem2.Index = 1
        Me.MenuItem2.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuExit, Me.mnuOpenDefy})
        Me.MenuItem2.Text = "Hidden"
        Me.MenuItem2.Visible = False
        '
        'mnuExit
        '
        Me.mnuExit.Index = 0
        Me.mnuExit.Text = "Exit"
        '
        'mnuOpenDefy
        '
        Me.mnuOpenDefy.Index = 1
        Me.mnuOpenDefy.Text = "Open Elvalin"
        '
        'MenuItem4
        '
        Me.MenuItem4.Index = 2
        Me.MenuItem4.Text = "-"
        '
        'mnuProtect
        '
        Me.mnuProtect.Index = 3
        Me.mnuProtect.Text = "Use Keystroke Protection"
        '
        'MenuItem5
        '
        Me.MenuItem5.Index = 4
        Me.MenuItem5.Text = "-"
        '
        'MenuItem3
        '
        Me.MenuItem3.Index = 5
        Me.MenuItem3.Text = "Exit"
        '
        'SaveFileDialog1
        '
        Me.SaveFileDialog1.DefaultExt = "Elvalin"
        Me.SaveFileDialog1.Filter = "Backup File (*.Elvalin) |*.Elvalin"
        Me.SaveFileDialog1.Title = "Select or Create the File where you would like to Backup Elvalin."
        '
        'picKey1
        '
        Me.picKey1.BackColor = System.Drawing.Color.Transparent
        Me.picKey1.Image = CType(resources.GetObject("picKey1.Image"), System.Drawing.Image)
        Me.picKey1.Location = New System.Drawing.Point(16, 57)
        Me.picKey1.Name = "picKey1"
        Me.picKey1.Size = New System.Drawing.Size(11, 18)
        Me.picKey1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage
        Me.picKey1.TabIndex = 13
        Me.picKey1.TabStop = False
        Me.picKey1.Visible = False
        '
        'Timer
        '
        Me.Timer.Interval = 500
        '
        'txthide
        '
        Me.txthide.BackColor = System.Drawing.Color.White
        Me.txthide.Cursor = System.Windows.Forms.Cursors.Arrow
        Me.txthide.ForeColor = System.Drawing.Color.Transparent
        Me.txthide.Location = New System.Drawing.Point(160, 124)
        Me.txthide.Name = "txthide"
        Me.txthide.Size = New System.Drawing.Size(24, 20)
        Me.txthide.TabIndex = 5
        Me.txthide.TabStop = False
        Me.txthide.Text = ""
        '
        'lnkForgot
        '
        Me.lnkForgot.BackColor = System.Drawing.Color.Transparent
        Me.lnkForgot.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lnkForgot.LinkBehavior = System.Windows.Forms.LinkBehavior.HoverUnderline
        Me.lnkForgot.Location = New System.Drawing.Point(24, 102)
        Me.lnkForgot.Name = "lnkForgot"
        Me.lnkForgot.Size = New System.Drawing.Size(132, 14)
        Me.lnkForgot.TabIndex = 14
        Me.lnkForgot.TabStop = True
        Me.lnkForgot.Text = "Forgot Your Password?"
        '
        'Form2
        '
        Me.AcceptButton = Me.cmdOK
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.BackColor = System.Drawing.Color.White
        Me.BackgroundImage = CType(resources.GetObject("$this.BackgroundImage"), System.Drawing.Image)
        Me.ClientSize = New System.Drawing.Size(220, 171)
        Me.Controls.Add(Me.cmdOK)
        Me.Controls.Add(Me.txtElibPass)
        Me.Controls.Add(Me.txtElibUser)
        Me.Controls.Add(Me.txtVaultPass)
        Me.Controls.Add(Me.txthide)
        Me.Controls.Add(Me.lnkCreate)
        Me.Controls.Add(Me.lnkForgot)
        Me.Controls.Add(Me.picKey1)
        Me.Controls.Add(Me.prgBar)
        Me.Controls.Add(Me.lblElibUser)
        Me.Controls.Add(Me.lblVaultPass)
        Me.Controls.Add(Me.lblElibPass)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.Menu = Me.MainMenu1
        Me.Name = "Form2"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Elvalin - Login"
        Me.TransparencyKey = System.Drawing.Color.Chartreuse
        Me.ResumeLayout(False)

    End Sub

End Class
