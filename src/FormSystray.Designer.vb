Option Strict On
Option Explicit On 

Partial Class FormSystray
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
    Friend WithEvents CloseTimer As System.Windows.Forms.Timer
    Friend WithEvents lblLock As System.Windows.Forms.Label
    Friend WithEvents lblCloseIn As System.Windows.Forms.Label
    Friend WithEvents lnkStopClose As System.Windows.Forms.LinkLabel
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(FormSystray))
        Me.lblLock = New System.Windows.Forms.Label()
        Me.CloseTimer = New System.Windows.Forms.Timer(Me.components)
        Me.lblCloseIn = New System.Windows.Forms.Label()
        Me.lnkStopClose = New System.Windows.Forms.LinkLabel()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.SuspendLayout()
        '
        'lblLock
        '
        Me.lblLock.BackColor = System.Drawing.Color.Transparent
        Me.lblLock.Location = New System.Drawing.Point(24, 16)
        Me.lblLock.Name = "lblLock"
        Me.lblLock.Size = New System.Drawing.Size(128, 16)
        Me.lblLock.TabIndex = 0
        Me.lblLock.Text = "Elvalin will be locked in:"
        '
        'CloseTimer
        '
        Me.CloseTimer.Interval = 1000
        '
        'lblCloseIn
        '
        Me.lblCloseIn.BackColor = System.Drawing.Color.Transparent
        Me.lblCloseIn.ForeColor = System.Drawing.Color.Red
        Me.lblCloseIn.Location = New System.Drawing.Point(152, 16)
        Me.lblCloseIn.Name = "lblCloseIn"
        Me.lblCloseIn.Size = New System.Drawing.Size(24, 16)
        Me.lblCloseIn.TabIndex = 1
        '
        'lnkStopClose
        '
        Me.lnkStopClose.BackColor = System.Drawing.Color.Transparent
        Me.lnkStopClose.LinkBehavior = System.Windows.Forms.LinkBehavior.NeverUnderline
        Me.lnkStopClose.LinkColor = System.Drawing.Color.Blue
        Me.lnkStopClose.Location = New System.Drawing.Point(32, 40)
        Me.lnkStopClose.Name = "lnkStopClose"
        Me.lnkStopClose.Size = New System.Drawing.Size(120, 16)
        Me.lnkStopClose.TabIndex = 2
        Me.lnkStopClose.TabStop = True
        Me.lnkStopClose.Text = "Click Here to Abort"
        Me.lnkStopClose.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'ToolTip1
        '
        Me.ToolTip1.AutoPopDelay = 1000
        Me.ToolTip1.InitialDelay = 500
        Me.ToolTip1.ReshowDelay = 100
        '
        'FormSystray
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(186, 64)
        Me.Controls.Add(Me.lnkStopClose)
        Me.Controls.Add(Me.lblCloseIn)
        Me.Controls.Add(Me.lblLock)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FormSystray"
        Me.ShowInTaskbar = False
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "Elvalin Inactive"
        Me.ToolTip1.SetToolTip(Me, "Elvalin is being locked because it has been inactive for 15 minutes.")
        Me.TopMost = True
        Me.ResumeLayout(False)

    End Sub

End Class
