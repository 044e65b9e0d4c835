Partial Class Form16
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
    Friend WithEvents lblTo As System.Windows.Forms.Label
    Friend WithEvents lblSubject As System.Windows.Forms.Label
    Friend WithEvents lblAttach As System.Windows.Forms.Label
    Friend WithEvents cmdSend As System.Windows.Forms.Button
    Friend WithEvents txtTo As System.Windows.Forms.TextBox
    Friend WithEvents txtSubject As System.Windows.Forms.TextBox
    Friend WithEvents txtAttach As System.Windows.Forms.TextBox
    Friend WithEvents cmdBrowseDecrypt As System.Windows.Forms.Button
    Friend WithEvents Browse As System.Windows.Forms.OpenFileDialog
    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    Friend WithEvents prgbar As System.Windows.Forms.ProgressBar
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(Form16))
        Me.txtTo = New System.Windows.Forms.TextBox
        Me.lblTo = New System.Windows.Forms.Label
        Me.txtSubject = New System.Windows.Forms.TextBox
        Me.lblSubject = New System.Windows.Forms.Label
        Me.txtAttach = New System.Windows.Forms.TextBox
        Me.lblAttach = New System.Windows.Forms.Label
        Me.cmdSend = New System.Windows.Forms.Button
        Me.cmdBrowseDecrypt = New System.Windows.Forms.Button
        Me.Browse = New System.Windows.Forms.OpenFileDialog
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.prgbar = New System.Windows.Forms.ProgressBar
        Me.SuspendLayout()
        '
        'txtTo
        '
        Me.txtTo.Location = New System.Drawing.Point(48, 32)
        Me.txtTo.MaxLength = 45
        Me.txtTo.Name = "txtTo"
        Me.txtTo.Size = New System.Drawing.Size(184, 20)
        Me.txtTo.TabIndex = 0
        Me.txtTo.Text = ""
        Me.ToolTip1.SetToolTip(Me.txtTo, "Enter the Email Address of your CryptoPal.")
        '
        'lblTo
        '
        Me.lblTo.BackColor = System.Drawing.Color.Transparent
        Me.lblTo.Location = New System.Drawing.Point(48, 16)
        Me.lblTo.Name = "lblTo"
        Me.lblTo.Size = New System.Drawing.Size(96, 16)
        Me.lblTo.TabIndex = 1
        Me.lblTo.Text = "To:"
        '
        'txtSubject
        '
        Me.txtSubject.Location = New System.Drawing.Point(48, 80)
        Me.txtSubject.MaxLength = 45
        Me.txtSubject.Name = "txtSubject"
        Me.txtSubject.Size = New System.Drawing.Size(184, 20)
        Me.txtSubject.TabIndex = 2
        Me.txtSubject.Text = ""
        Me.ToolTip1.SetToolTip(Me.txtSubject, "Enter the Subject.")
        '
        'lblSubject
        '
        Me.lblSubject.BackColor = System.Drawing.Color.Transparent
        Me.lblSubject.Location = New System.Drawing.Point(48, 64)
        Me.lblSubject.Name = "lblSubject"
        Me.lblSubject.Size = New System.Drawing.Size(104, 16)
        Me.lblSubject.TabIndex = 3
        Me.lblSubject.Text = "Subject:"
        '
        'txtAttach
        '
        Me.txtAttach.Location = New System.Drawing.Point(48, 120)
        Me.txtAttach.MaxLength = 400
        Me.txtAttach.Name = "txtAttach"
        Me.txtAttach.Size = New System.Drawing.Size(184, 20)
        Me.txtAttach.TabIndex = 4
        Me.txtAttach.Text = ""
        Me.ToolTip1.SetToolTip(Me.txtAttach, "The path of the file you wish to attach.")
        '
        'lblAttach
        '
        Me.lblAttach.BackColor = System.Drawing.Color.Transparent
        Me.lblAttach.Location = New System.Drawing.Point(48, 104)
        Me.lblAttach.Name = "lblAttach"
        Me.lblAttach.Size = New System.Drawing.Size(112, 16)
        Me.lblAttach.TabIndex = 5
        Me.lblAttach.Text = "Attachment:"
        '
        'cmdSend
        '
        Me.cmdSend.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.cmdSend.Location = New System.Drawing.Point(160, 160)
        Me.cmdSend.Name = "cmdSend"
        Me.cmdSend.Size = New System.Drawing.Size(73, 32)
        Me.cmdSend.TabIndex = 6
        Me.cmdSend.Text = "Send"
        Me.ToolTip1.SetToolTip(Me.cmdSend, "Send this Encrypted Email Message!")
        '
        'cmdBrowseDecrypt
        '
        Me.cmdBrowseDecrypt.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.cmdBrowseDecrypt.Location = New System.Drawing.Point(48, 144)
        Me.cmdBrowseDecrypt.Name = "cmdBrowseDecrypt"
        Me.cmdBrowseDecrypt.Size = New System.Drawing.Size(54, 21)
        Me.cmdBrowseDecrypt.TabIndex = 7
        Me.cmdBrowseDecrypt.Text = "Browse..."
        Me.ToolTip1.SetToolTip(Me.cmdBrowseDecrypt, "Browse for an Attachment.")
        '
        'Browse
        '
        Me.Browse.Title = "Find Attachment"
        '
        'prgbar
        '
        Me.prgbar.Location = New System.Drawing.Point(48, 200)
        Me.prgbar.Name = "prgbar"
        Me.prgbar.Size = New System.Drawing.Size(184, 16)
        Me.prgbar.Step = 20
        Me.prgbar.TabIndex = 8
        Me.prgbar.Visible = False
        '
        'Form16
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.BackColor = System.Drawing.Color.White
        Me.BackgroundImage = CType(resources.GetObject("$this.BackgroundImage"), System.Drawing.Image)
        Me.ClientSize = New System.Drawing.Size(292, 224)
        Me.Controls.Add(Me.prgbar)
        Me.Controls.Add(Me.cmdBrowseDecrypt)
        Me.Controls.Add(Me.cmdSend)
        Me.Controls.Add(Me.lblAttach)
        Me.Controls.Add(Me.txtAttach)
        Me.Controls.Add(Me.txtSubject)
        Me.Controls.Add(Me.txtTo)
        Me.Controls.Add(Me.lblSubject)
        Me.Controls.Add(Me.lblTo)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.Name = "Form16"
        Me.Text = "Send Email"
        Me.ResumeLayout(False)

    End Sub

End Class
