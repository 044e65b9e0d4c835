Option Strict On
Option Explicit On 
Imports System.Security.Cryptography


Module Module1
    'Declaration Of Variables
    Public strUser As String
    Public strVaultPass As String
    Public SKEY As String

    ''' <summary>
    ''' A single provider is created when the module is first used and is shared by everything that
    ''' reads RSA.
    ''' </summary>
    Public RSA As RSACryptoServiceProvider = New RSACryptoServiceProvider

    ''' <summary>
    ''' Form9 copies CryptoSender, CryptoDate and CryptoText into its controls on Load, so they must
    ''' be set before that form is shown.
    ''' </summary>
    Public CryptoSender As String
    Public CryptoID As String
    Public CryptoText As String
    Public CryptoDate As String
    Public ElibPal As String

    Public IdentityIDs() As String
    Public CryptogramIDs() As String

    Public Path As String ' this is the path that the data folder is located in
    Public GBLintIndex As String 'in this sub, pass the variable as the XMLID key

    Public SelectedIndex As Integer
    ''' <summary>
    ''' PKEY and IVKEY hold the current key and IV bytes; Form9 swaps in the decrypted pair for one
    ''' message and then restores the previous arrays.
    ''' </summary>
    Public PKEY As Byte()
    Public IVKEY As Byte()
    Public PKEYFILE As Byte()
    Public IVKEYFILE As Byte()

    Public inputFile As String
    Public outputFile As String
    Public strDirectory As String

    ''' <summary>
    ''' The keys are XML strings in the form RSACryptoServiceProvider.FromXmlString reads;
    ''' privateKey is what Form9 passes to PublicPrivate.Decrypt.
    ''' </summary>
    Public publicKey As String
    Public privateKey As String

    Public LoggedIN As Integer
    Public appclose As Integer
    Public tabCurrent As Integer
    Public tabCBool As Boolean
    Public lostFoc As Integer
    Public Edit As Boolean

    ''' <summary>
    ''' Form9 places itself at this point when it loads.
    ''' </summary>
    Public WindowPosition As System.Drawing.Point

    Public strGWebsite As String
    Public SelectedPath As String
    Public ImportPath As String
    Public EmailMessage As String


    Public elibuser As String   'elibrary  eV3 variable
    Public elibHash As String   'eV3 variable

    Public toolBtn As Integer
    Public BackupPrompt As Integer
    Public OnTop As Integer
    Public SMTP As Integer
    Public UnlockDefy As Integer
    Public systrayform As Form
    Public systraytext As String
    Public UnlockDisplay As Integer
    Public KeyProtect As Integer
    Public txtfoc As Integer
    Public NumPals As Integer
    Public InvitesProcessed As Integer

    Public AdImg As String
    Public Adlink As String
    Public AdTip As String

    Public IdleTime As Integer
End Module
