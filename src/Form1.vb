' Holds the main form's constructor, its disposal and the control fields for one part of a partial
' form class. The constructor runs designer initialization first, then creates a column sorter and
' attaches it to the list view so that sorter orders the list's items. Dispose releases the
' designer component container, then hands the rest of the cleanup to the base form.
Imports System.Net.Mail
Imports System.Security.Cryptography
Imports System.Runtime.Serialization.Formatters.Binary
Imports Microsoft.Win32
Imports PassVault2.Form2
Imports System.Web
Imports System.Runtime.InteropServices.Marshal


Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Kept in a field so later code can reach the same sorter instance the list view uses;
    ''' replacing this field alone would not change the list's sorter unless ListViewItemSorter is
    ''' reassigned.
    ''' </summary>
    Private lvwColumnSorter As ListViewColumnSorter

#Region " Windows Form Designer generated code "

    Public Sub New()
        ' The base Form constructor must run before any control is created or configured.
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Runs after InitializeComponent so the list view it is attached to already exists.
        lvwColumnSorter = New ListViewColumnSorter()
        'Assign the ListViewColumnSorter to the ListView.
        Me.lstviewcrypto.ListViewItemSorter = lvwColumnSorter

        'Add any initialization after the InitializeComponent() call

    End Sub

    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        ' True only on an explicit Dispose call; managed components should not be touched from a
        ' finalizer.
        If disposing Then
            ' The container can be Nothing when the designer added no components, so it is checked
            ' before disposing.
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        ' Called whether or not disposing is true, so the base form always releases its own
        ' resources.
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' As WithEvents fields, any handlers declared with Handles attach when a field is assigned and
    ''' detach from the old control if it is reassigned.
    ''' </summary>
    Friend WithEvents MenuItem2 As System.Windows.Forms.MenuItem
    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
    Friend WithEvents tabVault As System.Windows.Forms.TabPage
    Friend WithEvents tabFileEncryption As System.Windows.Forms.TabPage
    Friend WithEvents cmdAdd As System.Windows.Forms.Button
    Friend WithEvents chkHide As System.Windows.Forms.CheckBox
    Friend WithEvents lblPassword As System.Windows.Forms.Label
    Friend WithEvents txtPassword As System.Windows.Forms.TextBox
    Friend WithEvents cmdEncrypt As System.Windows.Forms.Button
    Friend WithEvents cmdBrowseDecrypt As System.Windows.Forms.Button
    Friend WithEvents chkUsePass As System.Windows.Forms.CheckBox
    Friend WithEvents txtFilePass As System.Windows.Forms.TextBox
    Friend WithEvents txtDecryptedFile As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents MainMenu1 As System.Windows.Forms.MainMenu
    Friend WithEvents MenuItem1 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem3 As System.Windows.Forms.MenuItem
    Friend WithEvents cmdClipboard As System.Windows.Forms.Button
    Friend WithEvents OpenFileDialog1 As System.Windows.Forms.OpenFileDialog
    Friend WithEvents OpenFileDialog2 As System.Windows.Forms.OpenFileDialog
    Friend WithEvents MenuItem6 As System.Windows.Forms.MenuItem
    Friend WithEvents SaveFileDialog1 As System.Windows.Forms.SaveFileDialog
    Friend WithEvents OpenFileDialog3 As System.Windows.Forms.OpenFileDialog
    Friend WithEvents tabFileDecryption As System.Windows.Forms.TabPage
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents cmdFileDecrypt As System.Windows.Forms.Button
    Friend WithEvents cmdbrowseFiletoDecrypt As System.Windows.Forms.Button
    Friend WithEvents MenuItem20 As System.Windows.Forms.MenuItem
    Friend WithEvents mnuTop As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem21 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem23 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem22 As System.Windows.Forms.MenuItem
    Friend WithEvents mnuEmail As System.Windows.Forms.MenuItem
    Friend WithEvents cmdSendEmail As System.Windows.Forms.Button
    Friend WithEvents mnuUpdates As System.Windows.Forms.MenuItem
    Friend WithEvents lnkEmail As System.Windows.Forms.LinkLabel
    Friend WithEvents cmbusernames As System.Windows.Forms.ListBox
    Friend WithEvents prgbarenc As System.Windows.Forms.ProgressBar
    Friend WithEvents prgbardec As System.Windows.Forms.ProgressBar
    Friend WithEvents cmdWebsite As System.Windows.Forms.Button
    Friend WithEvents cmdTellFriend As System.Windows.Forms.Button
    Friend WithEvents mnuResetKeys As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem4 As System.Windows.Forms.MenuItem
    ''' <summary>
    ''' A Windows Forms timer raises Tick on the UI thread, so its handlers can update controls
    ''' directly.
    ''' </summary>
    Friend WithEvents IdleTimer As System.Windows.Forms.Timer

#End Region

End Class
