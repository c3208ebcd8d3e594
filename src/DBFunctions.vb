Imports MySql.Data.MySqlClient
Imports System.Net
Imports System.Text.RegularExpressions
Imports Newtonsoft.Json

''' <summary>
''' The data layer every part calls: queries and statements on MariaDB through MySql.Data, the
''' clinic's web API, and the few lookups the form needs. The host sets the connection and the web
''' address before it shows the form.
''' </summary>
Public Module DBFunctions
    Public dsnCompType As String = "MySql"
    Public dsnCompStr As String = ""
    ''' <summary>Base address of the clinic's web scripts, e.g. http://127.0.0.1:8089/.</summary>
    Public sWebAddress As String = ""
    Public sErrMessage As String = ""

    ''' <summary>
    ''' Turns the SQL Server forms in the given SQL into MariaDB's: two-argument isnull becomes
    ''' ifnull, and a + next to a string literal joins strings (|| under PIPES_AS_CONCAT, which
    ''' gives NULL when any part is NULL). String literals are matched whole, so text inside them
    ''' is never changed.
    ''' </summary>
    Private Function ToMariaDB(ByVal sql As String) As String
        Return Regex.Replace(sql, "'(?:[^'\\]|''|\\.)*'(\s*\+)?|\+(?=\s*')|\bisnull\s*\(", _
            Function(m As Match)
                If m.Value.StartsWith("'") Then Return If(m.Groups(1).Success, m.Value.Substring(0, m.Groups(1).Index - m.Index) & "||", m.Value)
                Return If(m.Value = "+", "||", "ifnull(")
            End Function, RegexOptions.IgnoreCase)
    End Function

    Private Function OpenCommand(ByVal connstr As String, ByVal sql As String) As MySqlCommand
        Dim conn As New MySqlConnection(connstr)
        conn.Open()
        Dim cmd As New MySqlCommand("set session sql_mode=concat(@@sql_mode,',PIPES_AS_CONCAT')", conn)
        cmd.ExecuteNonQuery()
        cmd.CommandText = ToMariaDB(sql)
        Return cmd
    End Function

    Public Function getdata(ByVal dbtype As Object, ByVal connstr As String, ByVal sql As String) As DataTable
        Return FillTable(New DataTable, connstr, sql)
    End Function

    ''' <summary>The rows of getdata with a leading serial number column SNo: 1, 2, 3 ...</summary>
    Public Function getdataseq(ByVal dbtype As Object, ByVal connstr As String, ByVal sql As String) As DataTable
        Dim dt As New DataTable
        dt.Columns.Add("SNo", GetType(Integer))
        FillTable(dt, connstr, sql)
        For i As Integer = 0 To dt.Rows.Count - 1
            dt.Rows(i)("SNo") = i + 1
        Next
        dt.AcceptChanges()
        Return dt
    End Function

    Private Function FillTable(ByVal dt As DataTable, ByVal connstr As String, ByVal sql As String) As DataTable
        Try
            Using cmd As MySqlCommand = OpenCommand(connstr, sql), conn As MySqlConnection = cmd.Connection
                Call New MySqlDataAdapter(cmd).Fill(dt)
            End Using
        Catch ex As Exception
            MsgBox(ex.Message & " " & sql)
        End Try
        Return dt
    End Function

    ''' <summary>Runs a statement: "" on success, else the error text.</summary>
    Public Function Exec_SQL(ByVal dbtype As Object, ByVal connstr As String, ByVal sql As String) As String
        Try
            Using cmd As MySqlCommand = OpenCommand(connstr, sql), conn As MySqlConnection = cmd.Connection
                cmd.ExecuteNonQuery()
            End Using
            Return ""
        Catch ex As Exception
            Return ex.Message
        End Try
    End Function

    ''' <summary>The first column of the first row, "" when there is none.</summary>
    Public Function GetItem(ByVal dbtype As Object, ByVal connstr As String, ByVal sql As String) As String
        Dim dt As DataTable = getdata(dbtype, connstr, sql)
        If dt.Rows.Count <= 0 OrElse IsDBNull(dt.Rows(0)(0)) Then Return ""
        Return CStr(dt.Rows(0)(0))
    End Function

    Public Function Check_TranExist(ByVal dbtype As Object, ByVal connstr As String, ByVal table As String, ByVal condition As String) As Boolean
        Return Val(GetItem(dbtype, connstr, "select count(*) from " & table & " where " & condition)) > 0
    End Function

    ''' <summary>The next receipt number: the highest in HMRecMast plus one, 1 when there is none.</summary>
    Public Function GetHMReceiptNo() As String
        Return CStr(Val(GetItem(dsnCompType, dsnCompStr, "select max(receiptno) from HMRecMast")) + 1)
    End Function

    Public Function HMSessions() As DataTable
        Return getdata(dsnCompType, dsnCompStr, "select sessiondesc from hmsessions where (iscancel is null or iscancel<=0) order by sessiondesc")
    End Function

    Public Function HMSurgery_getdata() As DataTable
        Return getdata(dsnCompType, dsnCompStr, "select servcode,servdesc from hmsurgery where (iscancel is null or iscancel<=0) order by servdesc")
    End Function

    ''' <summary>
    ''' GETs a web script (relative path and query) from sWebAddress and returns the reply text, or
    ''' text beginning with "Error" when the request fails.
    ''' </summary>
    Public Function ExecSQLWeb(ByVal relativeUrl As String) As String
        Try
            Using client As New WebClient
                client.Encoding = System.Text.Encoding.UTF8
                Return client.DownloadString(New Uri(New Uri(sWebAddress), relativeUrl))
            End Using
        Catch ex As Exception
            Return "Error: " & ex.Message
        End Try
    End Function

    ''' <summary>The reply of a web script, a JSON array of rows, as a table (empty on an error reply).</summary>
    Public Function GetDataWeb(ByVal relativeUrl As String) As DataTable
        Dim sReply As String = ExecSQLWeb(relativeUrl)
        If Left(sReply, 5) = "Error" Then Return New DataTable
        Return JsonConvert.DeserializeObject(Of DataTable)(sReply)
    End Function
End Module
