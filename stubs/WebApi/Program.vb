' STAND-IN for the clinic's web server and its PHP scripts, which cannot be had. A console program
' on HttpListener, bound to 127.0.0.1:<port>, that does the scripts' work on JSON files in
' <data folder>:
'   hmgetappointments.php  the rows of appointments.json that meet every name=value of the query
'                          but esid, as a JSON array
'   hmpostreceipt.php      stores every name=value of the query in receipts.json under receiptno
'   hmdelereceipt.php      removes that receipt from receipts.json, "Error ..." when it is not there
' Anything else answers "Error ...". Usage: WebApi.exe <port> <data folder>
Imports System.IO
Imports System.Net
Imports System.Text
Imports Newtonsoft.Json
Imports Newtonsoft.Json.Linq

Module Program
    Private sFolder As String

    Sub Main(args As String())
        sFolder = args(1)
        Directory.CreateDirectory(sFolder)
        Dim listener As New HttpListener
        listener.Prefixes.Add("http://127.0.0.1:" & args(0) & "/")
        listener.Start()
        Console.WriteLine("Web API stand-in on 127.0.0.1:" & args(0) & ", data in " & sFolder)
        Do
            Dim context As HttpListenerContext = listener.GetContext()
            Dim sReply As String
            Try
                sReply = Answer(Path.GetFileName(context.Request.Url.AbsolutePath), Web.HttpUtility.ParseQueryString(context.Request.Url.Query))
            Catch ex As Exception
                sReply = "Error: " & ex.Message
            End Try
            Dim bytes() As Byte = Encoding.UTF8.GetBytes(sReply)
            context.Response.ContentType = "text/plain; charset=utf-8"
            context.Response.OutputStream.Write(bytes, 0, bytes.Length)
            context.Response.Close()
        Loop
    End Sub

    Private Function Answer(ByVal sScript As String, ByVal query As Specialized.NameValueCollection) As String
        Select Case sScript
            Case "hmgetappointments.php"
                Dim rows As JArray = ReadJson("appointments.json", New JArray)
                Dim matches = rows.Where(Function(r) query.AllKeys.Where(Function(k) k <> "esid").All(
                    Function(k) r(k) IsNot Nothing AndAlso Trim(r(k).ToString()) = Trim(query(k))))
                Return New JArray(matches).ToString(Formatting.None)
            Case "hmpostreceipt.php"
                Dim receipts As JObject = ReadJson("receipts.json", New JObject)
                Dim receipt As New JObject
                For Each sKey As String In query.AllKeys
                    If sKey <> "esid" Then receipt(sKey) = query(sKey)
                Next
                receipts(query("receiptno")) = receipt
                WriteJson("receipts.json", receipts)
                Return "Success: receipt " & query("receiptno") & " posted"
            Case "hmdelereceipt.php"
                Dim receipts As JObject = ReadJson("receipts.json", New JObject)
                If Not receipts.Remove(query("receiptno") & "") Then Return "Error: no receipt " & query("receiptno")
                WriteJson("receipts.json", receipts)
                Return "Success: receipt " & query("receiptno") & " deleted"
            Case Else
                Return "Error: no script " & sScript
        End Select
    End Function

    Private Function ReadJson(Of T As JToken)(ByVal sName As String, ByVal empty As T) As T
        Dim sFile As String = Path.Combine(sFolder, sName)
        If Not File.Exists(sFile) Then Return empty
        Return JToken.Parse(File.ReadAllText(sFile))
    End Function

    Private Sub WriteJson(ByVal sName As String, ByVal data As JToken)
        File.WriteAllText(Path.Combine(sFolder, sName), data.ToString(Formatting.Indented))
    End Sub
End Module
