' Opens a modal lookup ("Find") dialog for one kind of record and returns the value picked there,
' or the caller's current value when nothing is picked. HelpShow first resets the shared public
' fields. A Select Case on the uppercased key then fills them with a caption, column widths,
' column positions, an SQL select with its where conditions and sort column, and the joined SQL
' text in sHelpRSet. When a key matches, sHelpExst is True and a FindWind form is shown with
' ShowDialog. Afterwards sHelpSele and sHelpText are read back from these same module fields, so
' all of them must be set before the form opens.
Imports MySql.Data.MySqlClient
Module HelpModule
    ''' <summary>
    ''' sHelpExst marks that the key matched a known lookup and the dialog should open. sHelpSele is
    ''' checked after the dialog closes to decide whether sHelpText is returned.
    ''' </summary>
    Public sHelpSele, sHelpExst As Boolean
    Public sHelpText As String
    ''' <summary>
    ''' sHelpCapt holds the uppercased key until a matching case replaces it with a caption.
    ''' sHelpRSet receives the complete SQL text built from the query, conditions and order parts.
    ''' </summary>
    Public sHelpCapt, sHelpRSet, sshelptext As Object
    Public sHelpColWidth As String
    ''' <summary>
    ''' Every case sets these zero-based positions to 0 and 1, matching the code column and the
    ''' description column in the order of its select list.
    ''' </summary>
    Public sHelpCol, sHelpDescCol As Integer
    Public sHelpQuery As String
    Public sHelpCond1, sHelpCond2 As String
    Public sHelpQuery2 As String
    Public sHelpOrder As String
    ''' <summary>
    ''' Holds the currValu passed to HelpShow, stored as an Object.
    ''' </summary>
    Public sHelpCurrValu As Object
    Public sHelpColName As String
    Dim mQuery As String = ""
    ''' <summary>
    ''' Carries the retuCol argument of HelpShow unchanged.
    ''' </summary>
    Public sHelpRetuCol As String
    ''' <summary>
    ''' Takes a lookup key and the caller's current value, and returns sHelpText when a selection
    ''' was flagged. Otherwise it returns currValu unchanged. An unknown key opens no dialog and
    ''' simply returns currValu.
    ''' </summary>
    Public Function HelpShow(ByVal memVar As String, ByVal progName As String, ByVal currValu As String, ByVal retuCol As String, Optional ByVal chkval As String = "") As String
        ' Uppercasing makes keys match regardless of case: "mrno" becomes "MRNO" and selects the
        ' patients lookup.
        memVar = UCase(memVar) : progName = UCase(progName)
        ' Only some fields are reset here. sHelpColWidth, sHelpDescCol, sHelpQuery, sHelpOrder and
        ' sHelpColName keep whatever the previous call left, so a new case must assign every one
        ' of them.
        sHelpSele = False : sHelpText = "" : sHelpExst = False
        sHelpCapt = memVar : sHelpRSet = "" : sHelpCurrValu = currValu
        sHelpCol = 0
        sHelpRetuCol = retuCol
        sHelpCond1 = ""
        sHelpCond2 = ""
        ' Clearing the condition strings and sHelpQuery2 stops filters from an earlier lookup
        ' carrying into this one.
        sHelpQuery2 = ""
        'If a Find window is not already open, open one
        If sHelpExst = False Then
            ' Every case follows one template: caption, sHelpExst = True, widths, column
            ' positions, base select, conditions, sort column, then the joined sHelpRSet. Adding a
            ' lookup means copying a whole case.
            Select Case memVar
                Case "APPID"
                    sHelpCapt = "Find : Appointments "
                    sHelpExst = True
                    sHelpColWidth = "20,60,"
                    sHelpCol = 0
                    sHelpDescCol = 1
                    sHelpQuery = "select appid,patientname,mrno,drname from hmapp "
                    ' Keeps rows whose iscancel is null or not positive, so rows flagged with a
                    ' positive value stay out of the list.
                    sHelpCond1 = "(iscancel is null or iscancel<=0) "
                    sHelpCond2 = ""
                    sHelpOrder = "patientname"
                    sHelpColName = "patientname"
                    ' For APPID this yields "select appid,patientname,mrno,drname from hmapp where
                    ' (iscancel is null or iscancel<=0)   order by patientname". The empty
                    ' sHelpCond2 leaves only extra spaces between the condition and "order by".
                    sHelpRSet = sHelpQuery & "where " & sHelpCond1 & " " & sHelpCond2 & " order by " & sHelpOrder
                Case "MRNO"
                    sHelpCapt = "Find : Patients "
                    sHelpExst = True
                    sHelpColWidth = "20,60,"
                    sHelpCol = 0
                    sHelpDescCol = 1
                    ' The patient lookup selects just the record number and name, with the name in
                    ' position 1 as the description column.
                    sHelpQuery = "select mrno,patientname from HMPatients "
                    sHelpCond1 = "(iscancel is null or iscancel<=0) "
                    sHelpCond2 = ""
                    sHelpOrder = "patientname"
                    sHelpColName = "patientname"
                    sHelpRSet = sHelpQuery & "where " & sHelpCond1 & " " & sHelpCond2 & " order by " & sHelpOrder
                Case "PAYMCODE"
                    sHelpCapt = "Find : Payment Modes"
                    sHelpExst = True
                    sHelpColWidth = "20,60,"
                    sHelpCol = 0
                    sHelpDescCol = 1
                    sHelpQuery = "select paymcode,paymdesc from HMPayModes "
                    sHelpCond1 = "(iscancel is null or iscancel<=0) "
                    sHelpCond2 = ""
                    sHelpOrder = "paymdesc"
                    sHelpColName = "paymdesc"
                    sHelpRSet = sHelpQuery & "where " & sHelpCond1 & " " & sHelpCond2 & " order by " & sHelpOrder
                Case "DEPRCODE"
                    sHelpCapt = "Find : Depreciation Heads"
                    sHelpExst = True
                    sHelpColWidth = "20,60,"
                    sHelpCol = 0
                    sHelpDescCol = 1
                    sHelpQuery = "select acctcode,acctdesc from glaccts "
                    ' Besides the cancel filter, account lookups drop inactive accounts and keep
                    ' only rows with ctrldetl equal to 2. DEPRCODE, PRTYCODE, ACCTCODE, CASHCODE,
                    ' BANKCODE, PETTYCASH and SHARECODE all build this same query and differ only
                    ' in caption.
                    sHelpCond1 = "(iscancel is null or iscancel<=0) and (inactive is null or inactive<=0) and ctrldetl=2 "
                    sHelpCond2 = ""
                    sHelpOrder = "acctdesc"
                    sHelpColName = "acctdesc"
                    sHelpRSet = sHelpQuery & "where " & sHelpCond1 & " " & sHelpCond2 & " order by " & sHelpOrder
                Case "PROCCODE"
                    sHelpCapt = "Find : Procedures "
                    sHelpExst = True
                    sHelpColWidth = "20,60,"
                    sHelpCol = 0
                    sHelpDescCol = 1
                    sHelpQuery = "select proccode,procdesc from HMProcedures "
                    sHelpCond1 = "(iscancel is null or iscancel<=0) "
                    sHelpCond2 = ""
                    sHelpOrder = "procdesc"
                    sHelpColName = "procdesc"
                    sHelpRSet = sHelpQuery & "where " & sHelpCond1 & " " & sHelpCond2 & " order by " & sHelpOrder
                Case "SUBCODE"
                    sHelpCapt = "Find : Sub Codes "
                    sHelpExst = True
                    sHelpColWidth = "20,60,"
                    sHelpCol = 0
                    sHelpDescCol = 1
                    sHelpQuery = "select subcode,subdesc from hmsurgerysubs "
                    sHelpCond1 = "(iscancel is null or iscancel<=0) "
                    sHelpCond2 = ""
                    sHelpOrder = "subdesc"
                    sHelpColName = "subdesc"
                    sHelpRSet = sHelpQuery & "where " & sHelpCond1 & " " & sHelpCond2 & " order by " & sHelpOrder
                Case "CONSCODE"
                    sHelpCapt = "Find : Consultants "
                    sHelpExst = True
                    sHelpColWidth = "20,60,"
                    sHelpCol = 0
                    sHelpDescCol = 1
                    sHelpQuery = "select consid,consname from HMConsultants "
                    sHelpCond1 = "(iscancel is null or iscancel<=0) "
                    sHelpCond2 = ""
                    sHelpOrder = "consname"
                    sHelpColName = "consname"
                    sHelpRSet = sHelpQuery & "where " & sHelpCond1 & " " & sHelpCond2 & " order by " & sHelpOrder
                ' CONSID builds exactly the same query and caption as CONSCODE, so both keys open
                ' the same consultant list.
                Case "CONSID"
                    sHelpCapt = "Find : Consultants "
                    sHelpExst = True
                    sHelpColWidth = "20,60,"
                    sHelpCol = 0
                    sHelpDescCol = 1
                    sHelpQuery = "select consid,consname from HMConsultants "
                    sHelpCond1 = "(iscancel is null or iscancel<=0) "
                    sHelpCond2 = ""
                    sHelpOrder = "consname"
                    sHelpColName = "consname"
                    sHelpRSet = sHelpQuery & "where " & sHelpCond1 & " " & sHelpCond2 & " order by " & sHelpOrder
                Case "SERVCODE"
                    sHelpCapt = "Find : Services "
                    sHelpExst = True
                    sHelpColWidth = "20,60,"
                    sHelpCol = 0
                    sHelpDescCol = 1
                    sHelpQuery = "select servcode,servdesc from HMServices "
                    sHelpCond1 = "(iscancel is null or iscancel<=0) "
                    sHelpCond2 = ""
                    sHelpOrder = "servdesc"
                    sHelpColName = "servdesc"
                    sHelpRSet = sHelpQuery & "where " & sHelpCond1 & " " & sHelpCond2 & " order by " & sHelpOrder
                Case "PRTYCODE"
                    sHelpCapt = "Find : Parties"
                    sHelpExst = True
                    sHelpColWidth = "20,60,"
                    sHelpCol = 0
                    sHelpDescCol = 1
                    ' Parties are drawn from the same glaccts rows and filter as the other account
                    ' keys, not from a separate table.
                    sHelpQuery = "select acctcode,acctdesc from glaccts "
                    sHelpCond1 = "(iscancel is null or iscancel<=0) and (inactive is null or inactive<=0) and ctrldetl=2 "
                    sHelpCond2 = ""
                    sHelpOrder = "acctdesc"
                    sHelpColName = "acctdesc"
                    sHelpRSet = sHelpQuery & "where " & sHelpCond1 & " " & sHelpCond2 & " order by " & sHelpOrder
                Case "ACCTCODE"
                    sHelpCapt = "Find : Accounts"
                    sHelpExst = True
                    sHelpColWidth = "20,60,"
                    sHelpCol = 0
                    sHelpDescCol = 1
                    sHelpQuery = "select acctcode,acctdesc from glaccts "
                    sHelpCond1 = "(iscancel is null or iscancel<=0) and (inactive is null or inactive<=0) and ctrldetl=2 "
                    sHelpCond2 = ""
                    sHelpOrder = "acctdesc"
                    sHelpColName = "acctdesc"
                    sHelpRSet = sHelpQuery & "where " & sHelpCond1 & " " & sHelpCond2 & " order by " & sHelpOrder
                Case "CASHCODE"
                    sHelpCapt = "Find : Cash Accounts"
                    sHelpExst = True
                    sHelpColWidth = "20,60,"
                    sHelpCol = 0
                    sHelpDescCol = 1
                    sHelpQuery = "select acctcode,acctdesc from glaccts "
                    sHelpCond1 = "(iscancel is null or iscancel<=0) and (inactive is null or inactive<=0) and ctrldetl=2 "
                    sHelpCond2 = ""
                    sHelpOrder = "acctdesc"
                    sHelpColName = "acctdesc"
                    sHelpRSet = sHelpQuery & "where " & sHelpCond1 & " " & sHelpCond2 & " order by " & sHelpOrder
                Case "BANKCODE"
                    sHelpCapt = "Find : Bank Accounts"
                    sHelpExst = True
                    sHelpColWidth = "20,60,"
                    sHelpCol = 0
                    sHelpDescCol = 1
                    sHelpQuery = "select acctcode,acctdesc from glaccts "
                    sHelpCond1 = "(iscancel is null or iscancel<=0) and (inactive is null or inactive<=0) and ctrldetl=2 "
                    sHelpCond2 = ""
                    sHelpOrder = "acctdesc"
                    sHelpColName = "acctdesc"
                    sHelpRSet = sHelpQuery & "where " & sHelpCond1 & " " & sHelpCond2 & " order by " & sHelpOrder
                Case "PETTYCASH"
                    sHelpCapt = "Find : PETTYCASH Accounts"
                    sHelpExst = True
                    sHelpColWidth = "20,60,"
                    sHelpCol = 0
                    sHelpDescCol = 1
                    sHelpQuery = "select acctcode,acctdesc from glaccts "
                    sHelpCond1 = "(iscancel is null or iscancel<=0) and (inactive is null or inactive<=0) and ctrldetl=2 "
                    sHelpCond2 = ""
                    sHelpOrder = "acctdesc"
                    sHelpColName = "acctdesc"
                    sHelpRSet = sHelpQuery & "where " & sHelpCond1 & " " & sHelpCond2 & " order by " & sHelpOrder
                Case "SHARECODE"
                    sHelpCapt = "Find : Consultant Shares"
                    sHelpExst = True
                    sHelpColWidth = "20,60,"
                    sHelpCol = 0
                    sHelpDescCol = 1
                    sHelpQuery = "select acctcode,acctdesc from glaccts "
                    sHelpCond1 = "(iscancel is null or iscancel<=0) and (inactive is null or inactive<=0) and ctrldetl=2 "
                    sHelpCond2 = ""
                    sHelpOrder = "acctdesc"
                    sHelpColName = "acctdesc"
                    sHelpRSet = sHelpQuery & "where " & sHelpCond1 & " " & sHelpCond2 & " order by " & sHelpOrder
                Case "SHARECODE"
                    sHelpCapt = "Find : Consultant Shares"
                    sHelpExst = True
                    sHelpColWidth = "20,60,"
                    sHelpCol = 0
                    sHelpDescCol = 1
                    sHelpQuery = "select acctcode,acctdesc from glaccts "
                    sHelpCond1 = "(iscancel is null or iscancel<=0) and (inactive is null or inactive<=0) and ctrldetl=2 "
                    sHelpCond2 = ""
                    sHelpOrder = "acctdesc"
                    sHelpColName = "acctdesc"
                    sHelpRSet = sHelpQuery & "where " & sHelpCond1 & " " & sHelpCond2 & " order by " & sHelpOrder
                Case "USERID"
                    sHelpCapt = "Find : User Ids"
                    sHelpExst = True
                    sHelpColWidth = "20,60,"
                    sHelpCol = 0
                    sHelpDescCol = 1
                    sHelpQuery = "select userid,username from adusers "
                    ' The user list also hides rows whose userinvisible value is positive, with a
                    ' null value counted as 0.
                    sHelpCond1 = "(iscancel is null or iscancel<=0) and isnull(userinvisible,0)<=0 "
                    sHelpCond2 = ""
                    ' Users are sorted by userid rather than by name, and sHelpColName is userid
                    ' too, unlike the other lookups, which use their description column.
                    sHelpOrder = "userid"
                    sHelpColName = "userid"
                    sHelpRSet = sHelpQuery & "where " & sHelpCond1 & " " & sHelpCond2 & " order by " & sHelpOrder

            End Select
        End If
        '		Open a FIND window
        If sHelpExst = True Then
            ' A fresh form instance is created on each call, so nothing from an earlier dialog's
            ' controls carries over.
            Dim nF As New FindWind
            ' ShowDialog is modal, so HelpShow waits here until the form closes and only then
            ' reads sHelpSele and sHelpText.
            nF.ShowDialog()
        End If
        ' sHelpSele was set False at entry, so the text is returned only if it became True while
        ' the dialog was open.
        If sHelpSele = True Then
            HelpShow = sHelpText   'the basic row text is returned
        Else
            ' Returning currValu leaves the caller's value as it was when no selection was flagged
            ' or when the key matched no case.
            HelpShow = currValu
        End If
        ' HelpShow already holds the chosen value, so this Return hands back the same string
        ' assigned just above.
        Return HelpShow
    End Function

End Module
