' Wraps calls to server-side PHP scripts. Each function puts a script name and the fixed esid=tec
' pair in front of the caller's query text and passes the result on. Post and delete functions
' send it through DBFunctions.ExecSQLWeb and return its string reply, while get functions send it
' through DBFunctions.GetDataWeb and return a DataTable. Callers must supply the rest of the query
' already joined as key=value pairs with &, because nothing here encodes or separates values.
Imports System.Data.OleDb
Imports System.Data.SqlClient
Imports MySql.Data.MySqlClient
Imports System.Web
Imports System.Web.HttpUtility
Module HMWebAPI2
    ''' <summary>
    ''' m_urlquery has no declared type, so it arrives as Object and Trim turns it into a string.
    ''' For example, an argument of a=1 sends hmpostpatients.php?esid=tec&amp;a=1, and the function
    ''' returns ExecSQLWeb's reply.
    ''' </summary>
    Public Function hmpostpatients(ByVal m_urlquery) As String
        Dim m_Qry As String
        m_Qry = "hmpostpatients.php?esid=tec&" & Trim(m_urlquery) & ""
        Return DBFunctions.ExecSQLWeb(m_Qry)
    End Function
    Public Function hmpostappointments(ByVal m_urlquery) As String
        Dim m_Qry As String
        m_Qry = "hmpostappointments.php?esid=tec&" & Trim(m_urlquery) & ""
        Return DBFunctions.ExecSQLWeb(m_Qry)
    End Function
    Public Function HM_Delete_Appointment(ByVal m_urlquery) As String
        Dim m_Qry As String
        ' The ampersand is appended as its own literal here, but the query has the same shape as
        ' the other functions build.
        m_Qry = "hmappdel.php?esid=tec" & "&" & Trim(m_urlquery) & ""
        Return DBFunctions.ExecSQLWeb(m_Qry)
    End Function
    Public Function HM_Post_Appointment(ByVal m_urlquery) As String
        Dim m_Qry As String
        m_Qry = "postappointment.php?esid=tec&" & Trim(m_urlquery) & ""
        Return DBFunctions.ExecSQLWeb(m_Qry)
    End Function
    Public Function hmdeletepatient(ByVal m_urlquery) As String
        Dim m_Qry As String
        m_Qry = "hmdeletepatient.php?esid=tec&" & Trim(m_urlquery) & ""
        Return DBFunctions.ExecSQLWeb(m_Qry)
    End Function
    Public Function hmpostreceipt(ByVal m_urlquery) As String
        Dim m_Qry As String
        m_Qry = "hmpostreceipt.php?esid=tec&" & Trim(m_urlquery) & ""
        Return DBFunctions.ExecSQLWeb(m_Qry)
    End Function
    Public Function hmdelereceipt(ByVal m_urlquery) As String
        Dim m_Qry As String
        m_Qry = "hmdelereceipt.php?esid=tec&" & Trim(m_urlquery) & ""
        Return DBFunctions.ExecSQLWeb(m_Qry)
    End Function
    Public Function hmcreatetemplate(ByVal m_urlquery) As String
        Dim m_Qry As String
        m_Qry = "hmcreatetemplate.php?esid=tec&" & Trim(m_urlquery) & ""
        Return DBFunctions.ExecSQLWeb(m_Qry)
    End Function

    ''' <summary>
    ''' The get functions do not trim m_cond, so any leading or trailing spaces go into the request
    ''' as given. An empty m_cond leaves a trailing &amp; after esid=tec.
    ''' </summary>
    Public Function hmgetappreg(ByVal m_cond As String) As DataTable
        Dim m_Qry As String
        m_Qry = "hmgetappregs.php?esid=tec&" & m_cond & ""
        Return DBFunctions.GetDataWeb(m_Qry)
    End Function
    Public Function hmgetappointments(ByVal m_cond As String) As DataTable
        Dim m_Qry As String
        m_Qry = "hmgetappointments.php?esid=tec&" & m_cond & ""
        Return DBFunctions.GetDataWeb(m_Qry)
    End Function
    Public Function hmgettemplate(ByVal m_cond As String) As DataTable
        Dim m_Qry As String
        m_Qry = "hmgettemplate.php?esid=tec&" & m_cond & ""
        Return DBFunctions.GetDataWeb(m_Qry)
    End Function
    Public Function hmgetappts(ByVal m_cond As String) As DataTable
        Dim m_Qry As String
        m_Qry = "hmgetappts.php?esid=tec&" & m_cond & ""
        Return DBFunctions.GetDataWeb(m_Qry)
    End Function
    Public Function hmget_appregsd(ByVal m_cond As String) As DataTable
        Dim m_Qry As String
        m_Qry = "hmappregsd.php?esid=tec&" & m_cond & ""
        Return DBFunctions.GetDataWeb(m_Qry)
    End Function
    Public Function hmget_appregss(ByVal m_cond As String) As DataTable
        Dim m_Qry As String
        m_Qry = "hmappregss.php?esid=tec&" & m_cond & ""
        Return DBFunctions.GetDataWeb(m_Qry)
    End Function
End Module
