Partial Class Form13
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub
    Friend WithEvents lblVaultPass As System.Windows.Forms.Label
    Friend WithEvents cmdCancel As System.Windows.Forms.Button
    Friend WithEvents cmdOK As System.Windows.Forms.Button
    Friend WithEvents txtVaultPass As System.Windows.Forms.TextBox
    Friend WithEvents picKey As System.Windows.Forms.PictureBox
    Friend WithEvents Timer As System.Windows.Forms.Timer

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer
    Friend WithEvents txthide As System.Windows.Forms.TextBox

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(Form13))
        Me.lblVaultPass = New System.Windows.Forms.Label()
        Me.cmdCancel = New System.Windows.Forms.Button()
        Me.cmdOK = New System.Windows.Forms.Button()
        Me.txtVaultPass = New System.Windows.Forms.TextBox()
        Me.picKey = New System.Windows.Forms.PictureBox()
        Me.Timer = New System.Windows.Forms.Timer(Me.components)
        Me.txthide = New System.Windows.Forms.TextBox()
        Me.SuspendLayout()
        '
        'lblVaultPass
        '
        Me.lblVaultPass.BackColor = System.Drawing.Color.Transparent
        Me.lblVaultPass.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblVaultPass.Location = New System.Drawing.Point(56, 32)
        Me.lblVaultPass.Name = "lblVaultPass"
        Me.lblVaultPass.Size = New System.Drawing.Size(152, 16)
        Me.lblVaultPass.TabIndex = 9
        Me.lblVaultPass.Text = "Elvalin Security Key:"
        '
        'cmdCancel
        '
        Me.cmdCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmdCancel.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.cmdCancel.Location = New System.Drawing.Point(162, 87)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.Size = New System.Drawing.Size(72, 32)
        Me.cmdCancel.TabIndex = 8
        Me.cmdCancel.Text = "Cancel"
        '
        'cmdOK
        '
        Me.cmdOK.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmdOK.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.cmdOK.Location = New System.Drawing.Point(61, 88)
        Me.cmdOK.Name = "cmdOK"
        Me.cmdOK.Size = New System.Drawing.Size(72, 32)
        Me.cmdOK.TabIndex = 7
        Me.cmdOK.Text = "OK"
        '
        'txtVaultPass
        '
        Me.txtVaultPass.Location = New System.Drawing.Point(56, 48)
        Me.txtVaultPass.MaxLength = 35
        Me.txtVaultPass.Name = "txtVaultPass"
        Me.txtVaultPass.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.txtVaultPass.Size = New System.Drawing.Size(184, 20)
        Me.txtVaultPass.TabIndex = 6
        Me.txtVaultPass.Text = ""
        '
        'picKey
        '
        Me.picKey.BackColor = System.Drawing.Color.Transparent
        Me.picKey.Image = CType(resources.GetObject("picKey.Image"), System.Drawing.Image)
        Me.picKey.Location = New System.Drawing.Point(44, 50)
        Me.picKey.Name = "picKey"
        Me.picKey.Size = New System.Drawing.Size(11, 18)
        Me.picKey.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage
        Me.picKey.TabIndex = 10
        Me.picKey.TabStop = False
        '
        'Timer
        '
        Me.Timer.Interval = 600
        '
        'txthide
        '
        Me.txthide.ForeColor = System.Drawing.Color.Transparent
        Me.txthide.Location = New System.Drawing.Point(83, 95)
        Me.txthide.Name = "txthide"
        Me.txthide.Size = New System.Drawing.Size(29, 20)
        Me.txthide.TabIndex = 11
        Me.txthide.Text = ""
        '
        'Form13
        '
        Me.AcceptButton = Me.cmdOK
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.BackColor = System.Drawing.Color.WhiteSmoke
        Me.BackgroundImage = CType(resources.GetObject("$this.BackgroundImage"), System.Drawing.Image)
        Me.CancelButton = Me.cmdCancel
        Me.ClientSize = New System.Drawing.Size(292, 150)
        Me.Controls.Add(Me.picKey)
        Me.Controls.Add(Me.lblVaultPass)
        Me.Controls.Add(Me.cmdCancel)
        Me.Controls.Add(Me.cmdOK)
        Me.Controls.Add(Me.txtVaultPass)
        Me.Controls.Add(Me.txthide)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "Form13"
        Me.Text = "Enter Your Elvalin Security Key"
        Me.TopMost = True
        Me.ResumeLayout(False)

    End Sub

End Class
