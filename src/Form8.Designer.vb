<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Form8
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
    Friend WithEvents lblAccept As System.Windows.Forms.Label
    Friend WithEvents cmdAccept As System.Windows.Forms.Button
    Friend WithEvents cmdReject As System.Windows.Forms.Button
    Friend WithEvents lblUser As System.Windows.Forms.Label
    Friend WithEvents lnkInvProfile As System.Windows.Forms.LinkLabel
    Friend WithEvents lblElibId As System.Windows.Forms.Label
    Friend WithEvents lblInvnum As System.Windows.Forms.Label
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents Label1 As System.Windows.Forms.Label

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(Form8))
        Me.lblAccept = New System.Windows.Forms.Label
        Me.cmdAccept = New System.Windows.Forms.Button
        Me.cmdReject = New System.Windows.Forms.Button
        Me.lblUser = New System.Windows.Forms.Label
        Me.lnkInvProfile = New System.Windows.Forms.LinkLabel
        Me.lblElibId = New System.Windows.Forms.Label
        Me.lblInvnum = New System.Windows.Forms.Label
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.Label1 = New System.Windows.Forms.Label
        Me.SuspendLayout()
        '
        'lblAccept
        '
        Me.lblAccept.BackColor = System.Drawing.Color.Transparent
        Me.lblAccept.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblAccept.Location = New System.Drawing.Point(0, 8)
        Me.lblAccept.Name = "lblAccept"
        Me.lblAccept.Size = New System.Drawing.Size(296, 16)
        Me.lblAccept.TabIndex = 0
        Me.lblAccept.Text = "Would you like to Accept this User's Invitation?"
        Me.lblAccept.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'cmdAccept
        '
        Me.cmdAccept.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.cmdAccept.Location = New System.Drawing.Point(56, 80)
        Me.cmdAccept.Name = "cmdAccept"
        Me.cmdAccept.Size = New System.Drawing.Size(72, 32)
        Me.cmdAccept.TabIndex = 1
        Me.cmdAccept.Text = "Accept"
        Me.ToolTip1.SetToolTip(Me.cmdAccept, "Accept this Elvalin User's Invitation and become Pals.")
        '
        'cmdReject
        '
        Me.cmdReject.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmdReject.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.cmdReject.Location = New System.Drawing.Point(168, 80)
        Me.cmdReject.Name = "cmdReject"
        Me.cmdReject.Size = New System.Drawing.Size(72, 32)
        Me.cmdReject.TabIndex = 2
        Me.cmdReject.Text = "Reject"
        Me.ToolTip1.SetToolTip(Me.cmdReject, "Reject this Elvalin User's Invitation to become Pals.")
        '
        'lblUser
        '
        Me.lblUser.BackColor = System.Drawing.Color.Transparent
        Me.lblUser.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Underline, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblUser.Location = New System.Drawing.Point(8, 32)
        Me.lblUser.Name = "lblUser"
        Me.lblUser.Size = New System.Drawing.Size(280, 16)
        Me.lblUser.TabIndex = 3
        Me.lblUser.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.ToolTip1.SetToolTip(Me.lblUser, "The Elvalin user that invited you to become Pals")
        '
        'lnkInvProfile
        '
        Me.lnkInvProfile.BackColor = System.Drawing.Color.Transparent
        Me.lnkInvProfile.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Underline, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lnkInvProfile.Location = New System.Drawing.Point(8, 48)
        Me.lnkInvProfile.Name = "lnkInvProfile"
        Me.lnkInvProfile.Size = New System.Drawing.Size(280, 16)
        Me.lnkInvProfile.TabIndex = 4
        Me.lnkInvProfile.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.ToolTip1.SetToolTip(Me.lnkInvProfile, "This Elvalin User's MemberNet profile")
        '
        'lblElibId
        '
        Me.lblElibId.BackColor = System.Drawing.Color.Transparent
        Me.lblElibId.Location = New System.Drawing.Point(8, 80)
        Me.lblElibId.Name = "lblElibId"
        Me.lblElibId.Size = New System.Drawing.Size(32, 16)
        Me.lblElibId.TabIndex = 5
        Me.lblElibId.Visible = False
        '
        'lblInvnum
        '
        Me.lblInvnum.BackColor = System.Drawing.Color.Transparent
        Me.lblInvnum.Location = New System.Drawing.Point(8, 56)
        Me.lblInvnum.Name = "lblInvnum"
        Me.lblInvnum.Size = New System.Drawing.Size(32, 24)
        Me.lblInvnum.TabIndex = 6
        Me.lblInvnum.Visible = False
        '
        'ToolTip1
        '
        Me.ToolTip1.AutoPopDelay = 5000
        Me.ToolTip1.InitialDelay = 300
        Me.ToolTip1.ReshowDelay = 100
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(8, 64)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(288, 16)
        Me.Label1.TabIndex = 7
        Me.Label1.Text = "(You will be able to send Encrypted Messages to each other)."
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Form8
        '
        Me.AcceptButton = Me.cmdAccept
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.BackColor = System.Drawing.Color.WhiteSmoke
        Me.BackgroundImage = CType(resources.GetObject("$this.BackgroundImage"), System.Drawing.Image)
        Me.CancelButton = Me.cmdReject
        Me.ClientSize = New System.Drawing.Size(292, 120)
        Me.ControlBox = False
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.lblInvnum)
        Me.Controls.Add(Me.lblElibId)
        Me.Controls.Add(Me.lnkInvProfile)
        Me.Controls.Add(Me.lblUser)
        Me.Controls.Add(Me.cmdReject)
        Me.Controls.Add(Me.cmdAccept)
        Me.Controls.Add(Me.lblAccept)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "Form8"
        Me.Text = "CryptoPal Invitation"
        Me.ResumeLayout(False)

    End Sub
End Class
