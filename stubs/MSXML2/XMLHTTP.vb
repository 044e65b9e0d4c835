' Stand-in for the MSXML2 COM library (Interop.MSXML2.dll), which can't be had here.
' It holds only what the program calls: XMLHTTP/XMLHTTPClass with open, setRequestHeader,
' send and responseText. send makes the real HTTP request, synchronously, and keeps the
' reply's text; a request that can't connect throws, as the COM object raises an error.
' When the environment variable ELVALIN_SERVICE holds a base address (for example
' http://127.0.0.1:8085), send replaces the scheme and host of the URL with it.
Imports System.IO
Imports System.Net
Imports System.Text

Public Class XMLHTTP
    Private strMethod As String
    Private strUrl As String
    Private colHeaders As New Collections.Generic.List(Of String())
    Private strResponse As String = ""

    Public Sub open(ByVal bstrMethod As String, ByVal bstrUrl As String, ByVal varAsync As Object)
        strMethod = bstrMethod
        strUrl = bstrUrl
        colHeaders.Clear()
        strResponse = ""
    End Sub

    Public Sub setRequestHeader(ByVal bstrHeader As String, ByVal bstrValue As String)
        colHeaders.Add(New String() {bstrHeader, bstrValue})
    End Sub

    Public Sub send(ByVal varBody As Object)
        Dim target As New Uri(strUrl)
        Dim service As String = Environment.GetEnvironmentVariable("ELVALIN_SERVICE")
        If Not String.IsNullOrEmpty(service) Then
            target = New Uri(New Uri(service), target.PathAndQuery)
        End If
        Dim request As HttpWebRequest = CType(WebRequest.Create(target), HttpWebRequest)
        request.Method = strMethod
        For Each header As String() In colHeaders
            If String.Compare(header(0), "Content-Type", True) = 0 Then
                request.ContentType = header(1)
            Else
                request.Headers(header(0)) = header(1)
            End If
        Next
        If varBody IsNot Nothing Then
            Dim body As Byte() = Encoding.UTF8.GetBytes(CStr(varBody))
            request.ContentLength = body.Length
            Using stream As Stream = request.GetRequestStream()
                stream.Write(body, 0, body.Length)
            End Using
        End If
        Dim response As WebResponse
        Try
            response = request.GetResponse()
        Catch ex As WebException When ex.Response IsNot Nothing
            response = ex.Response
        End Try
        Using reader As New StreamReader(response.GetResponseStream(), Encoding.UTF8)
            strResponse = reader.ReadToEnd()
        End Using
        response.Close()
    End Sub

    Public ReadOnly Property responseText() As String
        Get
            Return strResponse
        End Get
    End Property
End Class

Public Class XMLHTTPClass
    Inherits XMLHTTP
End Class
