Imports System.IO
Imports System.Xml

''' <summary>
''' Backup and Restore share one record format, four quoted fields on a line written by WriteLine
''' and read back with Input, so Restore can copy records into data files without decrypting them.
''' </summary>
Module Backup

    'Writes a local backup of the Vault: one line a identity, four encrypted fields
    '(password, username, website, description), each Base64 of TripleDes under PKEY/IVKEY
    Public Sub Backup(ByVal strPath As String)
        Dim TripleDes As New TripleDes
        ' FreeFile returns a file number not in use at the moment, unlike the fixed number 1 that
        ' Form1_Load opens its data files under.
        Dim intFile As Integer = FreeFile()
        FileOpen(intFile, strPath, OpenMode.Output)
        Try
            ' While IdentityIDs is still Nothing, no request is made and the backup file is left
            ' empty.
            If IdentityIDs IsNot Nothing Then
                For Each strID As String In IdentityIDs
                    Dim uname As String = ""
                    Dim pass As String = ""
                    Dim uurl As String = ""
                    Dim descr As String = ""
                    Dim status As String = ""

                    ' One synchronous POST goes out per identity; the False argument to open makes
                    ' send block until the reply arrives.
                    Dim psHTTP As New MSXML2.XMLHTTP
                    psHTTP.open("POST", "https://elvalin.example/elvalin.php?", False)
                    psHTTP.setRequestHeader("Content-Type", "application/x-www-form-urlencoded")
                    psHTTP.send("act=idty&typ=req&usr=" & elibuser & "&pw=" & elibHash & "&skey=" & SKEY & "&iid=" & strID)

                    ' Each wanted element is followed by its text node, so the extra Read moves
                    ' onto that text before Value is taken; an element missing from the reply
                    ' leaves its field as an empty string.
                    Dim response As New XmlTextReader(New StringReader(psHTTP.responseText))
                    response.WhitespaceHandling = WhitespaceHandling.All
                    response.MoveToContent()
                    While response.Read()
                        If response.NodeType = XmlNodeType.Element Then
                            Select Case response.Name
                                Case "uname"
                                    response.Read()
                                    uname = response.Value
                                Case "pwd"
                                    response.Read()
                                    pass = response.Value
                                Case "url"
                                    response.Read()
                                    uurl = response.Value
                                Case "descr"
                                    response.Read()
                                    descr = response.Value
                                Case "status"
                                    response.Read()
                                    status = response.Value
                            End Select
                        End If
                    End While
                    response.Close()

                    'An identity that the service no longer has (status F) is left out
                    If status = "S" Then
                        ' Only the exact status S writes a record, so a backup can hold fewer
                        ' records than IdentityIDs has entries. Each field is encrypted and
                        ' Base64-encoded on its own, and Base64 text has no commas or quotes, so
                        ' WriteLine's quoting keeps the four fields apart for Input.
                        WriteLine(intFile, Convert.ToBase64String(TripleDes.Encrypt(pass)), Convert.ToBase64String(TripleDes.Encrypt(uname)), _
                                  Convert.ToBase64String(TripleDes.Encrypt(uurl)), Convert.ToBase64String(TripleDes.Encrypt(descr)))
                    End If
                Next
            End If
        Finally
            ' Closing in Finally frees the file number even when a request or parse throws; the
            ' exception still reaches the caller.
            FileClose(intFile)
        End Try
    End Sub

    'Unpacks a local backup into Data\1.dfy, Data\2.dfy, ... one identity of four fields a file
    Public Sub Restore(ByVal strPath As String)
        Dim strData As String = strDirectory & "\Data\"
        Directory.CreateDirectory(strData)
        ' Existing .dfy files are removed first, so a restore replaces the data set instead of
        ' merging with it.
        For Each strOld As String In Directory.GetFiles(strData, "*.dfy")
            File.Delete(strOld)
        Next
        Dim intIn As Integer = FreeFile()
        FileOpen(intIn, strPath, OpenMode.Input)
        Try
            Dim intCount As Integer = 0
            Dim strFields(3) As String
            Do While Not EOF(intIn)
                For i As Integer = 0 To 3
                    Input(intIn, strFields(i))
                Next
                ' The counter is raised before use, giving 1.dfy, 2.dfy and so on with no gaps,
                ' which is the sequence Form1_Load probes until it finds a missing number.
                intCount = intCount + 1
                Dim intOut As Integer = FreeFile()
                FileOpen(intOut, strData & intCount.ToString() & ".dfy", OpenMode.Output)
                WriteLine(intOut, strFields(0), strFields(1), strFields(2), strFields(3))
                FileClose(intOut)
            Loop
        Finally
            FileClose(intIn)
        End Try
    End Sub

End Module
