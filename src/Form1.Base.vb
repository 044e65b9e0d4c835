Imports System.Security.Cryptography
Imports Microsoft.VisualBasic
Imports System.Threading

Partial Public Class Form1
	
#Region "Controls and Events"

	Inherits System.Windows.Forms.Form


#Region "Windows Form Designer generated code"

#End Region

#End Region

End Class
