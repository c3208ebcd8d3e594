''' <summary>
''' Keeps the gltranlink table, and the cancel flags on gltran, in step with receipt vouchers read
''' from hmrecmast and hmrectran. Each SQL statement is built as text in the shared mQuery field and
''' run through Exec_SQL. When Exec_SQL returns non-blank text, that text is shown in a message box
''' and the routine stops. RemoveGLLink only marks a voucher's gltran and gltranlink rows with
''' iscancel=1. GenrGLLink marks the same rows, writes replacement link rows for four voucher types,
''' then deletes whatever is still marked. String values go through SqlText before being placed
''' inside quotes, while receipt numbers are passed through Val.
''' </summary>
Module ADGLLink
    ''' <summary>
    ''' Shared by both routines and overwritten by every statement, so after a failure the message
    ''' box in GenrGLLink shows exactly the SQL that failed.
    ''' </summary>
    Dim mQuery As String = ""
    Dim mtranno As Decimal = 0

    ''' <summary>
    ''' Makes a value fit between single quotes in the SQL. Nothing and DBNull become an empty
    ''' string, and each quote is doubled, so 12'A becomes 12''A and the literal stays closed.
    ''' </summary>
    Private Function SqlText(ByVal value As Object) As String
        If value Is Nothing OrElse IsDBNull(value) Then Return ""
        Return Replace(CStr(value), "'", "''")
    End Function

    ''' <summary>
    ''' Marks, but does not delete, one voucher's rows in gltran and gltranlink. The rows stay in
    ''' both tables with iscancel=1 until something deletes them, such as the closing deletes in
    ''' GenrGLLink for the same voucher. The gltran update runs first; if it reports an error, the
    ''' gltranlink update is not attempted.
    ''' </summary>
    Public Sub RemoveGLLink(ByVal m_brancode As Object, ByVal m_vochtype As Object, ByVal m_vochno As Object)
        ' The branch filter covers rows with no branch as well as branch 0 and 1, the same set
        ' into which GenrGLLink writes its rows (always brancode 1).
        mQuery = "Update gltran set iscancel=1 where (brancode is null or brancode=0 or brancode=1) and vochtype='" & SqlText(m_vochtype) & "' and vochno='" & SqlText(m_vochno) & "' "
        sErrMessage = Exec_SQL(dsnCompType, dsnCompStr, mQuery)
        ' Exec_SQL's result is treated as an error message: any text that is not blank after
        ' trimming counts as failure. Here only the message is shown, not the SQL.
        If Len(Trim(sErrMessage)) <> 0 Then
            MsgBox(sErrMessage)
            Exit Sub
        End If

        mQuery = "Update gltranlink set iscancel=1 where (brancode is null or brancode=0 or brancode=1) and vochtype='" & SqlText(m_vochtype) & "' and vochno='" & SqlText(m_vochno) & "' "
        sErrMessage = Exec_SQL(dsnCompType, dsnCompStr, mQuery)
        If Len(Trim(sErrMessage)) <> 0 Then
            MsgBox(sErrMessage)
            Exit Sub
        End If
    End Sub

    ''' <summary>
    ''' Rebuilds the link entries for one voucher in three stages. First it flags existing ledger
    ''' and link rows as cancelled. Then it writes fresh gltranlink rows for the known voucher
    ''' types. Finally it deletes the flagged rows. If either cancel update fails, the routine stops
    ''' before anything is deleted or inserted; any later step that fails shows its error and SQL
    ''' and stops the routine.
    ''' </summary>
    Public Sub GenrGLLink(ByVal m_vochtype As Object, ByVal m_vochno As Object)
        ' Flagging comes first so that the closing deletes remove the old rows, while the fresh
        ' inserts below, all written with iscancel=0, are kept.
        mQuery = "Update gltran set iscancel=1 where (brancode is null or brancode=0 or brancode=1) and vochtype='" & SqlText(m_vochtype) & "' and vochno='" & SqlText(m_vochno) & "' "
        sErrMessage = Exec_SQL(dsnCompType, dsnCompStr, mQuery)
        If Len(Trim(sErrMessage)) <> 0 Then
            MsgBox(sErrMessage)
            Exit Sub
        End If

        mQuery = "Update gltranlink set iscancel=1 where (brancode is null or brancode=0 or brancode=1) and vochtype='" & SqlText(m_vochtype) & "' and vochno='" & SqlText(m_vochno) & "' "
        sErrMessage = Exec_SQL(dsnCompType, dsnCompStr, mQuery)
        If Len(Trim(sErrMessage)) <> 0 Then
            MsgBox(sErrMessage)
            Exit Sub
        End If

        ' Only four voucher types get new link rows. For any other type no branch runs and control
        ' goes straight to the closing deletes, so the voucher's flagged rows are removed and
        ' nothing replaces them. The HMINVTAX branch files its link rows under vochtype HMINV.
        If m_vochtype = "HMINVTAX" Then
            Dim iConsId As Integer = 0
            Dim aRsTmp As DataTable
            Dim sConsIncmCr As String = ""
            Dim sProcIncmCr As String = ""

            Dim sPatRable As String = ""
            Dim sTestIncm As String = ""
            Dim sSrbCode As String = ""

            ' Val turns the voucher number into a number for the unquoted receiptno comparison:
            ' '123' gives 123, '12A' gives 12, and text with no leading digits gives 0.
            mQuery = "select consid from hmrecmast where receiptno=" & Val(m_vochno) & " "
            iConsId = Val(GetItem(dsnCompType, dsnCompStr, mQuery))
            aRsTmp = getdata(dsnCompType, dsnCompStr, "select * from hmconsultants where consid=" & iConsId & "")
            ' With no consultant row, the consultant fields stay empty and control jumps to the
            ' setup read. Only the first row of each lookup is used.
            If aRsTmp.Rows.Count <= 0 Then GoTo ReadSetupTax
            If IsDBNull(aRsTmp.Rows(0)("ConsIncmCr")) = False Then sConsIncmCr = Trim(aRsTmp.Rows(0)("ConsIncmCr"))
            If IsDBNull(aRsTmp.Rows(0)("ProcIncmCr")) = False Then sProcIncmCr = Trim(aRsTmp.Rows(0)("ProcIncmCr"))

ReadSetupTax:
            ' adsetup is read as a single settings row. If it is empty, sPatRable and sSrbCode
            ' stay empty strings, and the inserts below put '' into those account columns.
            aRsTmp = getdata(dsnCompType, dsnCompStr, "select * from adsetup")
            If aRsTmp.Rows.Count <= 0 Then GoTo WriteLinksTax
            If IsDBNull(aRsTmp.Rows(0)("PatRable")) = False Then sPatRable = Trim(aRsTmp.Rows(0)("PatRable"))

            If IsDBNull(aRsTmp.Rows(0)("TestIncm")) = False Then sTestIncm = Trim(aRsTmp.Rows(0)("TestIncm"))

            If IsDBNull(aRsTmp.Rows(0)("SrbCode")) = False Then sSrbCode = Trim(aRsTmp.Rows(0)("SrbCode"))

WriteLinksTax:
            ' Clears every gltranlink row filed as HMINV for this number, flagged or not, before
            ' the inserts, so running again does not leave duplicates. Here vochno is trimmed; in
            ' the cancel updates it is not.
            mQuery = "delete from gltranlink where (brancode is null or brancode=0 or brancode=1) and vochtype='HMINV' and vochno='" & SqlText(Trim(m_vochno)) & "' "
            sErrMessage = Exec_SQL(dsnCompType, dsnCompStr, mQuery)
            If Len(Trim(sErrMessage)) <> 0 Then MsgBox(sErrMessage & " " & mQuery) : Exit Sub

            mQuery = "insert into gltranlink(brancode,vochtype,vochno,vochdate,tranno,dracctcode,drremarks,dramount,"
            mQuery = mQuery & "cracctcode,crremarks,cramount,iscancel) "
            ' Tranno 101 gives one row per live CONS detail line, with both accounts taken from
            ' the detail line and the amount from the master's conswosrb. Because of the left
            ' join, a detail line with no master row still inserts, with a null date and amount.
            mQuery = mQuery & "select 1,'HMINV',a.receiptno,b.entrydate,101,a.dracctcode,a.remarks,b.conswosrb,a.cracctcode,a.remarks,b.conswosrb,0 "
            mQuery = mQuery & "from hmrectran a left join hmrecmast b on b.receiptno=a.receiptno "
            mQuery = mQuery & "where (a.iscancel is null or a.iscancel<=0) and a.receiptno=" & Val(m_vochno) & " "
            mQuery = mQuery & "and a.trancode='CONS' "
            sErrMessage = Exec_SQL(dsnCompType, dsnCompStr, mQuery)
            If Len(Trim(sErrMessage)) <> 0 Then MsgBox(sErrMessage & " " & mQuery) : Exit Sub

            mQuery = "insert into gltranlink(brancode,vochtype,vochno,vochdate,tranno,dracctcode,drremarks,dramount,"
            mQuery = mQuery & "cracctcode,crremarks,cramount,iscancel) "
            ' Tranno 201 covers every other live detail line, using its own tranamnt on both
            ' sides. Lines with a null trancode are left out, since null<>'CONS' is not true in
            ' SQL.
            mQuery = mQuery & "select 1,'HMINV',a.receiptno,b.entrydate,201,a.dracctcode,a.remarks,a.tranamnt,a.cracctcode,a.remarks,a.tranamnt,0 "
            mQuery = mQuery & "from hmrectran a left join hmrecmast b on b.receiptno=a.receiptno "
            mQuery = mQuery & "where (a.iscancel is null or a.iscancel<=0) and a.receiptno=" & Val(m_vochno) & " "
            mQuery = mQuery & "and a.trancode<>'CONS' "
            sErrMessage = Exec_SQL(dsnCompType, dsnCompStr, mQuery)
            If Len(Trim(sErrMessage)) <> 0 Then MsgBox(sErrMessage & " " & mQuery) : Exit Sub

            mQuery = "insert into gltranlink(brancode,vochtype,vochno,vochdate,tranno,dracctcode,drremarks,dramount,"
            mQuery = mQuery & "cracctcode,crremarks,cramount,iscancel) "
            mQuery = mQuery & "select 1,'HMINV',a.receiptno,b.entrydate,102,"
            ' Tranno 102 posts the SRB amount, debiting the setup receivable account and crediting
            ' the setup SRB account. The remark is joined with '+', so under SQL Server's default
            ' null handling a null srbinvno, srbpct or patientname makes the whole remark null.
            mQuery = mQuery & "'" & SqlText(sPatRable) & "','TO RECORD SRB INV '+b.srbinvno+' - SRB '+cast(b.srbpct as varchar(10))+'% PATIENT: '+a.patientname,b.srbamnt,"
            mQuery = mQuery & "'" & SqlText(sSrbCode) & "','TO RECORD SRB INV '+b.srbinvno+' - SRB '+cast(b.srbpct as varchar(10))+'% PATIENT: '+a.patientname,b.srbamnt,"
            mQuery = mQuery & "0 "
            mQuery = mQuery & "from hmrectran a left join hmrecmast b on b.receiptno=a.receiptno "
            ' Writes one 102 row per live CONS line, each carrying the master's full srbamnt: two
            ' CONS lines with srbamnt 50 give two rows of 50. A zero or null srbamnt, or a missing
            ' master row, writes none.
            mQuery = mQuery & "where (a.iscancel is null or a.iscancel<=0) and a.trancode='CONS' and a.receiptno=" & Val(m_vochno) & " "
            mQuery = mQuery & "and (b.srbamnt is not null and b.srbamnt<>0) "
            sErrMessage = Exec_SQL(dsnCompType, dsnCompStr, mQuery)
            If Len(Trim(sErrMessage)) <> 0 Then MsgBox(sErrMessage & " " & mQuery) : Exit Sub
        ElseIf m_vochtype = "HMINV" Then
            ' Runs the same steps as HMINVTAX with two differences. Tranno 101 takes each CONS
            ' line's own tranamnt instead of the master's conswosrb. Tranno 102 debits the CONS
            ' line's credit account instead of the setup receivable account.
            Dim iConsId As Integer = 0
            Dim aRsTmp As DataTable
            Dim sConsIncmCr As String = ""
            Dim sProcIncmCr As String = ""

            Dim sPatRable As String = ""
            Dim sTestIncm As String = ""
            Dim sSrbCode As String = ""

            mQuery = "select consid from hmrecmast where receiptno=" & Val(m_vochno) & " "
            iConsId = Val(GetItem(dsnCompType, dsnCompStr, mQuery))
            aRsTmp = getdata(dsnCompType, dsnCompStr, "select * from hmconsultants where consid=" & iConsId & "")
            If aRsTmp.Rows.Count <= 0 Then GoTo ReadSetupInv
            If IsDBNull(aRsTmp.Rows(0)("ConsIncmCr")) = False Then sConsIncmCr = Trim(aRsTmp.Rows(0)("ConsIncmCr"))
            If IsDBNull(aRsTmp.Rows(0)("ProcIncmCr")) = False Then sProcIncmCr = Trim(aRsTmp.Rows(0)("ProcIncmCr"))

ReadSetupInv:
            aRsTmp = getdata(dsnCompType, dsnCompStr, "select * from adsetup")
            If aRsTmp.Rows.Count <= 0 Then GoTo WriteLinksInv
            If IsDBNull(aRsTmp.Rows(0)("PatRable")) = False Then sPatRable = Trim(aRsTmp.Rows(0)("PatRable"))

            If IsDBNull(aRsTmp.Rows(0)("TestIncm")) = False Then sTestIncm = Trim(aRsTmp.Rows(0)("TestIncm"))

            If IsDBNull(aRsTmp.Rows(0)("SrbCode")) = False Then sSrbCode = Trim(aRsTmp.Rows(0)("SrbCode"))

WriteLinksInv:
            mQuery = "delete from gltranlink where (brancode is null or brancode=0 or brancode=1) and vochtype='HMINV' and vochno='" & SqlText(Trim(m_vochno)) & "' "
            sErrMessage = Exec_SQL(dsnCompType, dsnCompStr, mQuery)
            If Len(Trim(sErrMessage)) <> 0 Then MsgBox(sErrMessage & " " & mQuery) : Exit Sub

            mQuery = "insert into gltranlink(brancode,vochtype,vochno,vochdate,tranno,dracctcode,drremarks,dramount,"
            mQuery = mQuery & "cracctcode,crremarks,cramount,iscancel) "
            mQuery = mQuery & "select 1,'HMINV',a.receiptno,b.entrydate,101,a.dracctcode,a.remarks,a.tranamnt,a.cracctcode,a.remarks,a.tranamnt,0 "
            mQuery = mQuery & "from hmrectran a left join hmrecmast b on b.receiptno=a.receiptno "
            mQuery = mQuery & "where (a.iscancel is null or a.iscancel<=0) and a.receiptno=" & Val(m_vochno) & " "
            mQuery = mQuery & "and a.trancode='CONS' "
            sErrMessage = Exec_SQL(dsnCompType, dsnCompStr, mQuery)
            If Len(Trim(sErrMessage)) <> 0 Then MsgBox(sErrMessage & " " & mQuery) : Exit Sub

            mQuery = "insert into gltranlink(brancode,vochtype,vochno,vochdate,tranno,dracctcode,drremarks,dramount,"
            mQuery = mQuery & "cracctcode,crremarks,cramount,iscancel) "
            mQuery = mQuery & "select 1,'HMINV',a.receiptno,b.entrydate,201,a.dracctcode,a.remarks,a.tranamnt,a.cracctcode,a.remarks,a.tranamnt,0 "
            mQuery = mQuery & "from hmrectran a left join hmrecmast b on b.receiptno=a.receiptno "
            mQuery = mQuery & "where (a.iscancel is null or a.iscancel<=0) and a.receiptno=" & Val(m_vochno) & " "
            mQuery = mQuery & "and a.trancode<>'CONS' "
            sErrMessage = Exec_SQL(dsnCompType, dsnCompStr, mQuery)
            If Len(Trim(sErrMessage)) <> 0 Then MsgBox(sErrMessage & " " & mQuery) : Exit Sub

            mQuery = "insert into gltranlink(brancode,vochtype,vochno,vochdate,tranno,dracctcode,drremarks,dramount,"
            mQuery = mQuery & "cracctcode,crremarks,cramount,iscancel) "
            mQuery = mQuery & "select 1,'HMINV',a.receiptno,b.entrydate,102,"
            ' The debit side is the same account the CONS line credits, paired with the setup SRB
            ' account on the credit side.
            mQuery = mQuery & "a.cracctcode,'TO RECORD SRB INV '+b.srbinvno+' - SRB '+cast(b.srbpct as varchar(10))+'% PATIENT: '+a.patientname,b.srbamnt,"
            mQuery = mQuery & "'" & SqlText(sSrbCode) & "','TO RECORD SRB INV '+b.srbinvno+' - SRB '+cast(b.srbpct as varchar(10))+'% PATIENT: '+a.patientname,b.srbamnt,"
            mQuery = mQuery & "0 "
            mQuery = mQuery & "from hmrectran a left join hmrecmast b on b.receiptno=a.receiptno "
            mQuery = mQuery & "where (a.iscancel is null or a.iscancel<=0) and a.trancode='CONS' and a.receiptno=" & Val(m_vochno) & " "
            mQuery = mQuery & "and (b.srbamnt is not null and b.srbamnt<>0) "
            sErrMessage = Exec_SQL(dsnCompType, dsnCompStr, mQuery)
            If Len(Trim(sErrMessage)) <> 0 Then MsgBox(sErrMessage & " " & mQuery) : Exit Sub
        ElseIf m_vochtype = "HMREC" Then

            ' Writes up to five rows from the master record alone, numbered tranno 1 to 5. Each
            ' one credits the setup receivable account, debits a fixed account code, and uses its
            ' label as the remark on both sides.
            Dim iConsId As Integer = 0
            Dim aRsTmp As DataTable
            Dim sConsIncmCr As String = ""
            Dim sProcIncmCr As String = ""

            Dim sPatRable As String = ""
            Dim sTestIncm As String = ""
            Dim sSrbCode As String = ""

            mQuery = "select consid from hmrecmast where receiptno=" & Val(m_vochno) & " "
            iConsId = Val(GetItem(dsnCompType, dsnCompStr, mQuery))
            aRsTmp = getdata(dsnCompType, dsnCompStr, "select * from hmconsultants where consid=" & iConsId & "")
            If aRsTmp.Rows.Count <= 0 Then GoTo ReadSetupRec
            If IsDBNull(aRsTmp.Rows(0)("ConsIncmCr")) = False Then sConsIncmCr = Trim(aRsTmp.Rows(0)("ConsIncmCr"))
            If IsDBNull(aRsTmp.Rows(0)("ProcIncmCr")) = False Then sProcIncmCr = Trim(aRsTmp.Rows(0)("ProcIncmCr"))

ReadSetupRec:
            aRsTmp = getdata(dsnCompType, dsnCompStr, "select * from adsetup")
            If aRsTmp.Rows.Count <= 0 Then GoTo WriteLinksRec
            If IsDBNull(aRsTmp.Rows(0)("PatRable")) = False Then sPatRable = Trim(aRsTmp.Rows(0)("PatRable"))

            If IsDBNull(aRsTmp.Rows(0)("TestIncm")) = False Then sTestIncm = Trim(aRsTmp.Rows(0)("TestIncm"))

            If IsDBNull(aRsTmp.Rows(0)("SrbCode")) = False Then sSrbCode = Trim(aRsTmp.Rows(0)("SrbCode"))

WriteLinksRec:
            ' Removes all HMREC link rows for this number before the inserts, so a receipt
            ' regenerated after edits carries only the current amounts.
            mQuery = "delete from gltranlink where (brancode is null or brancode=0 or brancode=1) and vochtype='HMREC' and vochno='" & SqlText(Trim(m_vochno)) & "' "
            sErrMessage = Exec_SQL(dsnCompType, dsnCompStr, mQuery)
            If Len(Trim(sErrMessage)) <> 0 Then MsgBox(sErrMessage & " " & mQuery) : Exit Sub

            mQuery = "insert into gltranlink(brancode,vochtype,vochno,vochdate,tranno,dracctcode,drremarks,dramount,"
            mQuery = mQuery & "cracctcode,crremarks,cramount,iscancel) "
            ' Each insert has its own isnull(...)<>0 filter. For example, a receipt with discount
            ' 0, no insurance, cash 500, cheque 0 and card 200 yields only tranno 3 for 500 and
            ' tranno 5 for 200.
            mQuery = mQuery & "select 1,'HMREC',a.receiptno,a.entrydate,1,"
            mQuery = mQuery & "'101009002','DISCOUNT',a.discount,"
            mQuery = mQuery & "'" & SqlText(sPatRable) & "','DISCOUNT',a.discount,"
            mQuery = mQuery & "0 "
            mQuery = mQuery & "from hmrecmast a "
            mQuery = mQuery & "where (a.iscancel is null or a.iscancel<=0) and a.receiptno=" & Val(m_vochno) & " and isnull(a.discount,0)<>0 "
            sErrMessage = Exec_SQL(dsnCompType, dsnCompStr, mQuery)
            If Len(Trim(sErrMessage)) <> 0 Then MsgBox(sErrMessage & " " & mQuery) : Exit Sub

            mQuery = "insert into gltranlink(brancode,vochtype,vochno,vochdate,tranno,dracctcode,drremarks,dramount,"
            mQuery = mQuery & "cracctcode,crremarks,cramount,iscancel) "
            mQuery = mQuery & "select 1,'HMREC',a.receiptno,a.entrydate,2,"
            mQuery = mQuery & "'1010090001','INSURANCE',a.insamount,"
            ' Missing setup leaves sPatRable empty, so every HMREC row here would carry '' as its
            ' credit account.
            mQuery = mQuery & "'" & SqlText(sPatRable) & "','INSURANCE',a.insamount,"
            mQuery = mQuery & "0 "
            mQuery = mQuery & "from hmrecmast a "
            mQuery = mQuery & "where (a.iscancel is null or a.iscancel<=0) and a.receiptno=" & Val(m_vochno) & " and isnull(a.insamount,0)<>0 "
            sErrMessage = Exec_SQL(dsnCompType, dsnCompStr, mQuery)
            If Len(Trim(sErrMessage)) <> 0 Then MsgBox(sErrMessage & " " & mQuery) : Exit Sub

            mQuery = "insert into gltranlink(brancode,vochtype,vochno,vochdate,tranno,dracctcode,drremarks,dramount,"
            mQuery = mQuery & "cracctcode,crremarks,cramount,iscancel) "
            mQuery = mQuery & "select 1,'HMREC',a.receiptno,a.entrydate,3,"
            mQuery = mQuery & "'101002001','CASH',a.collcash,"
            mQuery = mQuery & "'" & SqlText(sPatRable) & "','CASH',a.collcash,"
            mQuery = mQuery & "0 "
            mQuery = mQuery & "from hmrecmast a "
            mQuery = mQuery & "where (a.iscancel is null or a.iscancel<=0) and a.receiptno=" & Val(m_vochno) & " and isnull(a.collcash,0)<>0 "
            sErrMessage = Exec_SQL(dsnCompType, dsnCompStr, mQuery)
            If Len(Trim(sErrMessage)) <> 0 Then MsgBox(sErrMessage & " " & mQuery) : Exit Sub

            mQuery = "insert into gltranlink(brancode,vochtype,vochno,vochdate,tranno,dracctcode,drremarks,dramount,"
            mQuery = mQuery & "cracctcode,crremarks,cramount,iscancel) "
            mQuery = mQuery & "select 1,'HMREC',a.receiptno,a.entrydate,4,"
            ' Cheque and card debit the same fixed account code and differ only by tranno and
            ' remark.
            mQuery = mQuery & "'101001005','CHEQUE',a.collcheq,"
            mQuery = mQuery & "'" & SqlText(sPatRable) & "','CHEQUE',a.collcheq,"
            mQuery = mQuery & "0 "
            mQuery = mQuery & "from hmrecmast a "
            mQuery = mQuery & "where (a.iscancel is null or a.iscancel<=0) and a.receiptno=" & Val(m_vochno) & " and isnull(a.collcheq,0)<>0 "
            sErrMessage = Exec_SQL(dsnCompType, dsnCompStr, mQuery)
            If Len(Trim(sErrMessage)) <> 0 Then MsgBox(sErrMessage & " " & mQuery) : Exit Sub

            mQuery = "insert into gltranlink(brancode,vochtype,vochno,vochdate,tranno,dracctcode,drremarks,dramount,"
            mQuery = mQuery & "cracctcode,crremarks,cramount,iscancel) "
            mQuery = mQuery & "select 1,'HMREC',a.receiptno,a.entrydate,5,"
            mQuery = mQuery & "'101001005','CREDIT CARD',a.collcard,"
            mQuery = mQuery & "'" & SqlText(sPatRable) & "','CREDIT CARD',a.collcard,"
            mQuery = mQuery & "0 "
            mQuery = mQuery & "from hmrecmast a "
            mQuery = mQuery & "where (a.iscancel is null or a.iscancel<=0) and a.receiptno=" & Val(m_vochno) & " and isnull(a.collcard,0)<>0 "
            sErrMessage = Exec_SQL(dsnCompType, dsnCompStr, mQuery)
            If Len(Trim(sErrMessage)) <> 0 Then MsgBox(sErrMessage & " " & mQuery) : Exit Sub

        ElseIf m_vochtype = "HMRECOUTS" Then
            ' No setup or consultant lookup is needed here, because both rows use fixed codes on
            ' each side.
            mQuery = "delete from gltranlink where (brancode is null or brancode=0 or brancode=1) and vochtype='HMRECOUTS' and vochno='" & SqlText(Trim(m_vochno)) & "' "
            sErrMessage = Exec_SQL(dsnCompType, dsnCompStr, mQuery)
            If Len(Trim(sErrMessage)) <> 0 Then MsgBox(sErrMessage & " " & mQuery) : Exit Sub

            mQuery = "insert into gltranlink(brancode,vochtype,vochno,vochdate,tranno,dracctcode,drremarks,dramount,"
            mQuery = mQuery & "cracctcode,crremarks,cramount,iscancel) "
            ' Example: a receipt with discount 0 and paidamount 300 produces only the tranno 2
            ' cash row for 300. Unlike HMREC, the cash row takes paidamount rather than collcash.
            mQuery = mQuery & "select 1,'HMRECOUTS',a.receiptno,a.entrydate,1,'101009002','DISCOUNT',a.discount,'101009001','DISCOUNT',a.discount,0 "
            mQuery = mQuery & "from hmrecmast a "
            mQuery = mQuery & "where (a.iscancel is null or a.iscancel<=0) and a.receiptno=" & Val(m_vochno) & " and isnull(a.discount,0)<>0 "
            sErrMessage = Exec_SQL(dsnCompType, dsnCompStr, mQuery)
            If Len(Trim(sErrMessage)) <> 0 Then MsgBox(sErrMessage & " " & mQuery) : Exit Sub

            mQuery = "insert into gltranlink(brancode,vochtype,vochno,vochdate,tranno,dracctcode,drremarks,dramount,"
            mQuery = mQuery & "cracctcode,crremarks,cramount,iscancel) "
            mQuery = mQuery & "select 1,'HMRECOUTS',a.receiptno,a.entrydate,2,'101002001','CASH',a.paidamount,'101009001','CASH',a.paidamount,0 "
            mQuery = mQuery & "from hmrecmast a "
            mQuery = mQuery & "where (a.iscancel is null or a.iscancel<=0) and a.receiptno=" & Val(m_vochno) & " and isnull(a.paidamount,0)<>0 "
            sErrMessage = Exec_SQL(dsnCompType, dsnCompStr, mQuery)
            If Len(Trim(sErrMessage)) <> 0 Then MsgBox(sErrMessage & " " & mQuery) : Exit Sub
        End If

        ' Nothing in this routine writes gltran rows, so this removes the voucher's ledger rows
        ' flagged at the start. It matches on the type passed in, so for HMINVTAX it targets
        ' HMINVTAX rows, not the HMINV link rows written above.
        mQuery = "delete from GLTran where iscancel=1 and (brancode is null or brancode=0 or brancode=1) and vochtype='" & SqlText(m_vochtype) & "' and vochno='" & SqlText(m_vochno) & "' "
        sErrMessage = Exec_SQL(dsnCompType, dsnCompStr, mQuery)
        ' As in the branch steps above, an error stops the routine and shows the failing SQL.
        If Len(Trim(sErrMessage)) <> 0 Then
            MsgBox(sErrMessage & " " & mQuery)
            Exit Sub
        End If

        ' Removes flagged link rows that the branch delete has not already cleared, while fresh
        ' rows carry iscancel=0 and are kept. For a voucher type with no branch, this step alone
        ' removes the old links.
        mQuery = "delete from GLTranLink where iscancel=1 and (brancode is null or brancode=0 or brancode=1) and vochtype='" & SqlText(m_vochtype) & "' and vochno='" & SqlText(m_vochno) & "' "
        sErrMessage = Exec_SQL(dsnCompType, dsnCompStr, mQuery)
        If Len(Trim(sErrMessage)) <> 0 Then
            MsgBox(sErrMessage & " " & mQuery)
            Exit Sub
        End If

    End Sub
End Module
