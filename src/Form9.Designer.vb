Option Strict On
Option Explicit On

Partial Class Form9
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
    Friend WithEvents txtCryptogram As System.Windows.Forms.TextBox
    Friend WithEvents cmdCryptoGram As System.Windows.Forms.Button
    Friend WithEvents lblSender As System.Windows.Forms.Label
    Friend WithEvents lblDate As System.Windows.Forms.Label
    Friend WithEvents lblSenderName As System.Windows.Forms.Label
    Friend WithEvents lblSenderDate As System.Windows.Forms.Label
    Friend WithEvents cmdClose As System.Windows.Forms.Button
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(Form9))
        Me.txtCryptogram = New System.Windows.Forms.TextBox()
        Me.cmdCryptoGram = New System.Windows.Forms.Button()
        Me.lblSender = New System.Windows.Forms.Label()
        Me.lblDate = New System.Windows.Forms.Label()
        Me.lblSenderName = New System.Windows.Forms.Label()
        Me.lblSenderDate = New System.Windows.Forms.Label()
        Me.cmdClose = New System.Windows.Forms.Button()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.SuspendLayout()
        '
        'txtCryptogram
        '
        Me.txtCryptogram.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtCryptogram.AutoSize = False
        Me.txtCryptogram.Location = New System.Drawing.Point(9, 40)
        Me.txtCryptogram.Multiline = True
        Me.txtCryptogram.Name = "txtCryptogram"
        Me.txtCryptogram.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtCryptogram.Size = New System.Drawing.Size(272, 168)
        Me.txtCryptogram.TabIndex = 0
        Me.txtCryptogram.Text = ""
        Me.ToolTip1.SetToolTip(Me.txtCryptogram, "The Encrypted CryptoGram Message")
        '
        'cmdCryptoGram
        '
        Me.cmdCryptoGram.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.cmdCryptoGram.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.cmdCryptoGram.Location = New System.Drawing.Point(48, 216)
        Me.cmdCryptoGram.Name = "cmdCryptoGram"
        Me.cmdCryptoGram.Size = New System.Drawing.Size(72, 32)
        Me.cmdCryptoGram.TabIndex = 1
        Me.cmdCryptoGram.Text = "Decrypt"
        Me.ToolTip1.SetToolTip(Me.cmdCryptoGram, "Decrypt the Encrypted CryptoGram Message")
        '
        'lblSender
        '
        Me.lblSender.BackColor = System.Drawing.Color.Transparent
        Me.lblSender.Location = New System.Drawing.Point(8, 8)
        Me.lblSender.Name = "lblSender"
        Me.lblSender.Size = New System.Drawing.Size(48, 16)
        Me.lblSender.TabIndex = 2
        Me.lblSender.Text = "Sender:"
        '
        'lblDate
        '
        Me.lblDate.BackColor = System.Drawing.Color.Transparent
        Me.lblDate.Location = New System.Drawing.Point(8, 24)
        Me.lblDate.Name = "lblDate"
        Me.lblDate.Size = New System.Drawing.Size(40, 16)
        Me.lblDate.TabIndex = 3
        Me.lblDate.Text = "Date:"
        '
        'lblSenderName
        '
        Me.lblSenderName.BackColor = System.Drawing.Color.Transparent
        Me.lblSenderName.Location = New System.Drawing.Point(56, 8)
        Me.lblSenderName.Name = "lblSenderName"
        Me.lblSenderName.Size = New System.Drawing.Size(168, 16)
        Me.lblSenderName.TabIndex = 4
        Me.ToolTip1.SetToolTip(Me.lblSenderName, "The CryptoPal who sent you this CryptoGram")
        '
        'lblSenderDate
        '
        Me.lblSenderDate.BackColor = System.Drawing.Color.Transparent
        Me.lblSenderDate.Location = New System.Drawing.Point(56, 24)
        Me.lblSenderDate.Name = "lblSenderDate"
        Me.lblSenderDate.Size = New System.Drawing.Size(120, 16)
        Me.lblSenderDate.TabIndex = 5
        Me.ToolTip1.SetToolTip(Me.lblSenderDate, "The Date in which the CryptoGram was sent")
        '
        'cmdClose
        '
        Me.cmdClose.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdClose.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmdClose.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.cmdClose.Location = New System.Drawing.Point(176, 216)
        Me.cmdClose.Name = "cmdClose"
        Me.cmdClose.Size = New System.Drawing.Size(72, 32)
        Me.cmdClose.TabIndex = 6
        Me.cmdClose.Text = "Close"
        Me.ToolTip1.SetToolTip(Me.cmdClose, "Close this Window")
        '
        'Form9
        '
        Me.AcceptButton = Me.cmdCryptoGram
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.BackColor = System.Drawing.Color.Lavender
        Me.BackgroundImage = CType(resources.GetObject("$this.BackgroundImage"), System.Drawing.Image)
        Me.CancelButton = Me.cmdClose
        Me.ClientSize = New System.Drawing.Size(292, 254)
        Me.Controls.Add(Me.cmdClose)
        Me.Controls.Add(Me.lblSenderDate)
        Me.Controls.Add(Me.lblSenderName)
        Me.Controls.Add(Me.lblDate)
        Me.Controls.Add(Me.lblSender)
        Me.Controls.Add(Me.cmdCryptoGram)
        Me.Controls.Add(Me.txtCryptogram)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.Name = "Form9"
        Me.Text = "CryptoGram"
        Me.ResumeLayout(False)

    End Sub

End Class
