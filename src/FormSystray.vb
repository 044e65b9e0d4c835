Option Strict On
Option Explicit On 

Imports System.Security
Imports System.Security.Cryptography

Public Class FormSystray

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

    End Sub

    Dim CloseIn As Integer
    Private Sub CloseTimer_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CloseTimer.Tick
        CloseIn -= 1
        lblCloseIn.Text = CStr(CloseIn)
        If CloseIn = 0 Then
            Me.Close()
        End If
    End Sub

    Private Sub FormSystray_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        'This is the startup sequence for the window
        Dim x As Integer
        Dim y As Integer
        x = Screen.PrimaryScreen.Bounds.Width - 192
        y = Screen.PrimaryScreen.Bounds.Height - 120

        Me.Location = New System.Drawing.Point(x, y)

        CloseIn = 30
        lblCloseIn.Text = CStr(CloseIn)

        CloseTimer.Start()
    End Sub

    Private Sub lnkStopClose_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lnkStopClose.LinkClicked
        IdleTime = 0
        Me.Close()
    End Sub

    Private Sub FormSystray_MouseDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles MyBase.MouseDown
        'This will set up the window to close when the user does something
        IdleTime = 0
        Me.Close()
    End Sub
End Class
