<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Form6
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents cmdAdd As System.Windows.Forms.Button
    Friend WithEvents txtBuddy As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents cmdCancel As System.Windows.Forms.Button
    Friend WithEvents radusername As System.Windows.Forms.RadioButton
    Friend WithEvents rademail As System.Windows.Forms.RadioButton
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Form6))
        Me.cmdAdd = New System.Windows.Forms.Button
        Me.txtBuddy = New System.Windows.Forms.TextBox
        Me.Label3 = New System.Windows.Forms.Label
        Me.cmdCancel = New System.Windows.Forms.Button
        Me.radusername = New System.Windows.Forms.RadioButton
        Me.rademail = New System.Windows.Forms.RadioButton
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.SuspendLayout()
        '
        'cmdAdd
        '
        Me.cmdAdd.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.cmdAdd.Location = New System.Drawing.Point(56, 104)
        Me.cmdAdd.Name = "cmdAdd"
        Me.cmdAdd.Size = New System.Drawing.Size(72, 32)
        Me.cmdAdd.TabIndex = 3
        Me.cmdAdd.Text = "Add"
        Me.ToolTip1.SetToolTip(Me.cmdAdd, "Attempt to Add this user as a CryptoPal")
        '
        'txtBuddy
        '
        Me.txtBuddy.Location = New System.Drawing.Point(40, 64)
        Me.txtBuddy.MaxLength = 45
        Me.txtBuddy.Name = "txtBuddy"
        Me.txtBuddy.Size = New System.Drawing.Size(216, 20)
        Me.txtBuddy.TabIndex = 2
        '
        'Label3
        '
        Me.Label3.BackColor = System.Drawing.Color.Transparent
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(40, 48)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(152, 16)
        Me.Label3.TabIndex = 6
        '
        'cmdCancel
        '
        Me.cmdCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmdCancel.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.cmdCancel.Location = New System.Drawing.Point(168, 104)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.Size = New System.Drawing.Size(72, 32)
        Me.cmdCancel.TabIndex = 4
        Me.cmdCancel.Text = "Close"
        Me.ToolTip1.SetToolTip(Me.cmdCancel, "Close this Window")
        '
        'radusername
        '
        Me.radusername.BackColor = System.Drawing.Color.Transparent
        Me.radusername.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.radusername.Location = New System.Drawing.Point(56, 16)
        Me.radusername.Name = "radusername"
        Me.radusername.Size = New System.Drawing.Size(97, 24)
        Me.radusername.TabIndex = 0
        Me.radusername.Text = "Username"
        Me.ToolTip1.SetToolTip(Me.radusername, "Select this option if you wish to add a CryptoPal using their unique e-Liberty Us" & _
                "ername.")
        Me.radusername.UseVisualStyleBackColor = False
        '
        'rademail
        '
        Me.rademail.BackColor = System.Drawing.Color.Transparent
        Me.rademail.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rademail.Location = New System.Drawing.Point(176, 16)
        Me.rademail.Name = "rademail"
        Me.rademail.Size = New System.Drawing.Size(64, 24)
        Me.rademail.TabIndex = 1
        Me.rademail.Text = "E-mail"
        Me.ToolTip1.SetToolTip(Me.rademail, "Select if you wish to add a CryptPal using their E-mail Address.")
        Me.rademail.UseVisualStyleBackColor = False
        '
        'Form6
        '
        Me.AcceptButton = Me.cmdAdd
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.BackColor = System.Drawing.Color.WhiteSmoke
        Me.BackgroundImage = CType(resources.GetObject("$this.BackgroundImage"), System.Drawing.Image)
        Me.CancelButton = Me.cmdCancel
        Me.ClientSize = New System.Drawing.Size(296, 152)
        Me.ControlBox = False
        Me.Controls.Add(Me.rademail)
        Me.Controls.Add(Me.radusername)
        Me.Controls.Add(Me.cmdCancel)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.txtBuddy)
        Me.Controls.Add(Me.cmdAdd)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "Form6"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "Add CryptoPal"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
