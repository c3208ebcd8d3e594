' Saves a patient receipt from the form's controls in a fixed sequence: validate, assign numbers,
' write the HMRecMast header, replace its hmrectran lines, post ledger links, then send the same
' values as a web request. A new header is first inserted with only its key columns, and one
' update then writes the rest of the fields, so new and edited receipts share that path. Line
' replacement marks the old lines cancelled, inserts fresh ones and deletes the marked ones last.
' Text bound for SQL or the query string passes through SqlText or UrlText, and module-level
' fields such as mQuery, misErrors and sErrMessage carry state between the steps.
Partial Public Class HMUpdtREC
    Inherits System.Windows.Forms.Form

    Private Sub cmdsav_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSav.Click
        Dim sResult As VariantType
        Dim sSelFields, sSrbinvno As String
        Dim dt As DataTable

        ' RefrTotal runs before the checks, so the balance test below reads remainingamount as it
        ' stands after that call.
        RefrTotal()

        ' VariantType.Empty is zero, so the count starts clean; each check runs only while the
        ' count is still zero, so at most one warning is shown per click.
        misErrors = VariantType.Empty
        If misErrors <= 0 And IsDBNull(entrydate.Value) Then
            MsgBox("Date not properly entered!", , "WARNING")
            misErrors = misErrors + 1
        End If
        If misErrors <= 0 And Val(mrno.Text) <= 0 Then
            MsgBox("Enter proper Patient Name, save will not process further", , "WARNING")
            misErrors = misErrors + 1
        End If
        If misErrors <= 0 And Len(Trim(drname.Text)) <= 0 Then
            MsgBox("Enter proper Consultant Code, save will not process further", , "WARNING")
            misErrors = misErrors + 1
        End If
        If misErrors <= 0 And Val(remainingamount.Text) < 0 Then
            MsgBox("Balance in Negative not acceptable, save will not process further", , "WARNING")
            misErrors = misErrors + 1
        End If
        If misErrors > 0 Then
            GoTo EventExitSub
        End If

        'check other same patients for same doctor for that date
        mQuery = "receiptno<>'" & SqlText(Trim(receiptno.Text)) & "' "
        mQuery = mQuery & "and mrno=" & Val(mrno.Text) & " "
        mQuery = mQuery & "and entrydate='" & Format(entrydate.Value, sDtQuery) & "' "
        mQuery = mQuery & "and consid=" & Val(drname.SelectedValue) & " "
        If Check_TranExist(dsnCompType, dsnCompStr, "HMRecMast", mQuery) = True Then
            sResult = MsgBox("Are You Sure, Same Patient has already receipt in today's date ?", vbYesNo, "Question")
            ' Any answer other than Yes counts as an error and ends the save before anything is
            ' written.
            If sResult <> DialogResult.Yes Then
                misErrors = misErrors + 1
                GoTo EventExitSub
            End If
        End If
        If misErrors > 0 Then
            GoTo EventExitSub
        End If

        txtMessage.Text = ""
        misErrors = VariantType.Empty
        sErrMessage = ""
        Dim sRecNum As String
        sRecNum = ""
        ' A blank or zero receipt number marks a new receipt; GetHMReceiptNo supplies the number,
        ' which every later query then keys on.
        If Val(receiptno.Text) <= 0 Then
            sRecNum = GetHMReceiptNo()

            receiptno.Text = Trim(sRecNum)
        End If
        ' Comparing "yyyyMMdd" strings orders them the same way as the dates, so only entries from
        ' the fixed cutoff onward get an SRB invoice number, and only when there is an SRB amount
        ' and no number yet.
        If Val(srbamnt.Text) <> 0 And Val(srbinvno.Text) <= 0 And Format(entrydate.Value, "yyyyMMdd") >= "20250101" Then
            sSrbinvno = ""
            sSelFields = "select max(srbinvno) as MaxVochno "
            sSelFields = sSelFields & "from HMRecMast "
            sSelFields = sSelFields & "where 1=1 "
            sSelFields = sSelFields & "and left(srbinvno,4)='" & Format(entrydate.Value, "yyMM") & "' "
            ' MAX always returns one row, holding DBNull when no invoice carries this month's
            ' four-character prefix, so the null test below starts the sequence at 000001.
            dt = getdata(dsnCompType, dsnCompStr, sSelFields)
            If dt.Rows.Count >= 1 Then
                If IsDBNull(dt.Rows(0).Item("MaxVochno")) = True Then
                    sSrbinvno = Format(entrydate.Value, "yyMM") & "000001"
                Else
                    ' The prefix is part of the number, so adding one keeps it: a maximum of
                    ' 1234000041 becomes 1234000042, padded back to ten digits.
                    sSrbinvno = Format(Val(dt.Rows(0).Item("maxvochno")) + 1, "0000000000")
                End If
            Else
                sSrbinvno = Format(entrydate.Value, "yyMM") & "000001"
            End If
            srbinvno.Text = sSrbinvno
        End If

        On Error Resume Next
        ' A blank shift defaults to EVENING before it is copied into sStafShift and later written
        ' to the header.
        If Len(Trim(staffshift.Text)) <= 0 Then staffshift.Text = "EVENING"
        sStafShift = Trim(staffshift.Text)
        On Error GoTo 0

        mQuery = "receiptno='" & SqlText(Trim(receiptno.Text)) & "' "
        ' An existing header skips the insert and is edited in place by the update below.
        If Check_TranExist(dsnCompType, dsnCompStr, "HMRecMast", mQuery) = True Then
            GoTo InsertHMRECTRANS
        End If

        ' Only the key, document type and creator columns are inserted here; the update below
        ' fills in the rest for new and existing receipts alike.
        mQuery = "Insert Into HMRecMast(doctype,docno,receiptno,iscancel,entruser,entrdate) "
        mQuery = mQuery & "Values('" & SqlText(Trim(doctype.Text)) & "','" & SqlText(Trim(receiptno.Text)) & "','" & SqlText(Trim(receiptno.Text)) & "',"
        mQuery = mQuery & "0,'" & SqlText(sUserId) & "','" & Format(Now, "yyyy/MM/dd HH:mm") & "'"
        mQuery = mQuery & ")"
        sErrMessage = Exec_SQL(dsnCompType, dsnCompStr, mQuery)
        If Len(Trim(sErrMessage)) <= 0 Then
            ' A failed insert shows the statement and ends the save, so nothing further is
            ' written.
            CurRec = VariantType.Null
        Else
            MsgBox(sErrMessage & " " & mQuery)
            Exit Sub
        End If

InsertHMRECTRANS:


        ' A non-empty message skips the header update and goes straight to cancelling the lines.
        If Len(Trim(sErrMessage)) > 0 Then GoTo CancelHMRECTRAN

        mQuery = "Update HMRecMast Set "
        mQuery = mQuery & "entrydate='" & Format(entrydate.Value, sDtQuery) & "',"
        mQuery = mQuery & "srbinvno='" & SqlText(Trim(srbinvno.Text)) & "',"
        ' Mid from position 5 drops the four-character prefix, so "1234000042" stores 42 as the
        ' numeric invoice part.
        mQuery = mQuery & "srbinvnumber=" & Val(Mid(srbinvno.Text, 5, 10)) & ","
        mQuery = mQuery & "conswosrb=" & Val(conswosrb.Text) & ","
        mQuery = mQuery & "srbpct=" & Val(srbpct.Text) & ","
        mQuery = mQuery & "srbamnt=" & Val(srbamnt.Text) & ","
        mQuery = mQuery & "consincsrb=" & Val(consincsrb.Text) & ","
        mQuery = mQuery & "consid=" & Val(drname.SelectedValue) & ","
        mQuery = mQuery & "drname='" & SqlText(drname.Text) & "',"
        mQuery = mQuery & "appid=" & Val(appid.Text) & ","
        mQuery = mQuery & "mrno=" & Val(mrno.Text) & ","
        mQuery = mQuery & "patientname='" & SqlText(Trim(patientname.Text)) & "',"
        mQuery = mQuery & "cnicno='" & SqlText(Trim(cnicno.Text)) & "',"
        mQuery = mQuery & "surgerycode='" & SqlText(surgery_name.SelectedValue) & "',"
        mQuery = mQuery & "surgery_name='" & SqlText(surgery_name.Text) & "',"
        mQuery = mQuery & "daycare=" & Val(daycare.Text) & ","
        mQuery = mQuery & "consultation=" & Val(consultation.Text) & ","
        mQuery = mQuery & "testcharges=" & Val(ttestcharges.Text) & ","
        ' total, tbillamnt and gbillamnt all receive the same bill amount.
        mQuery = mQuery & "total=" & Val(tbillamnt.Text) & ","
        mQuery = mQuery & "tbillamnt=" & Val(tbillamnt.Text) & ","
        mQuery = mQuery & "gbillamnt=" & Val(tbillamnt.Text) & ","
        'Discount will be recorded only if not zero
        If Val(discount.Text) = 0 Then
            ' The payment mode is blanked together with the discount, so it is stored only when a
            ' discount exists.
            mQuery = mQuery & "PaymentMode='',"
            mQuery = mQuery & "discount=0,"
        Else
            mQuery = mQuery & "PaymentMode='" & SqlText(paymentmode.Text) & "',"
            mQuery = mQuery & "discount=" & Val(discount.Text) & ","
        End If

        mQuery = mQuery & "insamount=" & Val(insamount.Text) & ","
        mQuery = mQuery & "netamount=" & Val(netamount.Text) & ","
        mQuery = mQuery & "paidamount=" & Val(paidamount.Text) & ","
        mQuery = mQuery & "remainingamount=" & Val(remainingamount.Text) & ","
        mQuery = mQuery & "staffshift='" & SqlText(Trim(staffshift.Text)) & "',"
        mQuery = mQuery & "collcash=" & Val(collcash.Text) & ","
        mQuery = mQuery & "collcheq=" & Val(collcheq.Text) & ","
        mQuery = mQuery & "collcard=" & Val(collcard.Text) & ","
        mQuery = mQuery & "cheqno='" & SqlText(Trim(cheqno.Text)) & "',"
        mQuery = mQuery & "cheqbank='" & SqlText(Trim(cheqbank.Text)) & "',"
        mQuery = mQuery & "cardno='" & SqlText(Trim(cardno.Text)) & "',"
        mQuery = mQuery & "cardbank='" & SqlText(Trim(cardbank.Text)) & "',"
        ' Saving always clears any cancel flag and cancel user/date on the header.
        mQuery = mQuery & "iscancel=0,cancuser='',cancdate=null,"
        mQuery = mQuery & "updtuser='" & SqlText(sUserId) & "',"
        mQuery = mQuery & "updtdate='" & Format(Now, "yyyy/MM/dd HH:mm") & "' "
        mQuery = mQuery & "where receiptno='" & SqlText(receiptno.Text) & "' "
        sErrMessage = Exec_SQL(dsnCompType, dsnCompStr, mQuery)
        If Len(Trim(sErrMessage)) > 0 Then
            MsgBox(sErrMessage & " " & mQuery)
            Exit Sub
        End If

CancelHMRECTRAN:
        'Focus on cancelation of transactions
        mQuery = "update hmrectran set iscancel=1 where receiptno=" & Val(receiptno.Text) & " "
        sErrMessage = Exec_SQL(dsnCompType, dsnCompStr, mQuery)
        If Len(Trim(sErrMessage)) > 0 Then
            MsgBox(sErrMessage & " " & mQuery)
            Exit Sub
        End If

        ' mtranno numbers the new lines from 1 in insert order: consultation, surgery, then tests.
        ' With a consultation fee, no daycare amount and two tests, the lines get 1, 2 and 3.
        mtranno = 0
        Dim sTranDesc, sRecCode, sConsincCr As String
        sRecCode = ""
        sConsincCr = ""
        sTranDesc = ""
        Dim sTestIncmCr, sSrbCode As String
        sTestIncmCr = ""
        sSrbCode = ""
        ' The consultant's credit accounts are read here; when no consultant row exists they stay
        ' empty strings and the lines are still inserted.
        dt = getdata(dsnCompType, dsnCompStr, "select * from hmconsultants where consid=" & Val(drname.SelectedValue) & "")
        If dt.Rows.Count <= 0 Then
            GoTo HMSetupData
        End If
        If IsDBNull(dt.Rows(0).Item("ConsIncmCr")) = True Then
        Else
            sConsincCr = Trim(dt.Rows(0).Item("ConsIncmCr"))
        End If
        If IsDBNull(dt.Rows(0).Item("ProcIncmCr")) = True Then
        Else
            ' sTranDesc holds the ProcIncmCr column and is later used as the credit account of the
            ' surgery line.
            sTranDesc = Trim(dt.Rows(0).Item("ProcIncmCr"))
        End If

HMSetupData:
        ' The first adsetup row supplies the receivable (debit) code for every line and the test
        ' income credit code; a missing row leaves them empty.
        dt = getdata(dsnCompType, dsnCompStr, "select * from adsetup")
        If dt.Rows.Count <= 0 Then
            GoTo HMRecDataOnly
        End If
        If IsDBNull(dt.Rows(0).Item("PatRable")) = True Then
        Else
            sRecCode = Trim(dt.Rows(0).Item("PatRable"))
        End If
        If IsDBNull(dt.Rows(0).Item("TestIncm")) = True Then
        Else
            sTestIncmCr = Trim(dt.Rows(0).Item("TestIncm"))
        End If
        If IsDBNull(dt.Rows(0).Item("SrbCode")) = True Then
        Else
            sSrbCode = Trim(dt.Rows(0).Item("SrbCode"))
        End If

HMRecDataOnly:
        ' Each charge becomes its own line only when its amount is nonzero; all lines share the
        ' receivable debit code and differ in type, code and credit account.
        If Val(consultation.Text) <> 0 Then
            mtranno = mtranno + 1
            mQuery = "insert into hmrectran(doctype,docno,receiptno,recdate,consid,tranno,trantype,trancode,trandesc,tranamnt,"
            mQuery = mQuery & "dracctcode,cracctcode,consname,mrno,patientname,remarks,iscancel) "
            ' The receipt number is stored twice, as quoted text in docno and as a number in
            ' receiptno.
            mQuery = mQuery & "values('" & SqlText(Trim(doctype.Text)) & "','" & SqlText(Trim(receiptno.Text)) & "'," & Val(receiptno.Text) & ","
            mQuery = mQuery & "'" & Format(entrydate.Value, sDtQuery) & "'," & Val(drname.SelectedValue) & ","
            mQuery = mQuery & "" & mtranno & ","
            mQuery = mQuery & "'CONSULTANCY',"
            mQuery = mQuery & "'CONS',"
            mQuery = mQuery & "'Consultation',"
            mQuery = mQuery & "" & Val(consultation.Text) & ","
            mQuery = mQuery & "'" & SqlText(sRecCode) & "',"
            mQuery = mQuery & "'" & SqlText(sConsincCr) & "',"
            mQuery = mQuery & "'" & SqlText(Trim(drname.Text)) & "','" & SqlText(Trim(mrno.Text)) & "','" & SqlText(Trim(patientname.Text)) & "',"
            mQuery = mQuery & "'" & SqlText("TO RECORD CONSULTANCY DR." & Trim(drname.Text) & " - PATIENT: " & Trim(mrno.Text) & " - " & Trim(patientname.Text) & " INV: " & Trim(receiptno.Text)) & "',"
            mQuery = mQuery & "0) "
            sErrMessage = Exec_SQL(dsnCompType, dsnCompStr, mQuery)
            If Len(Trim(sErrMessage)) > 0 Then
                MsgBox(mQuery & " - " & sErrMessage)
                Exit Sub
            End If
        End If

        'saving surgery charges
        If Val(daycare.Text) <> 0 Then
            mtranno = mtranno + 1
            mQuery = "insert into hmrectran(doctype,docno,receiptno,recdate,consid,tranno,trantype,trancode,trandesc,tranamnt,"
            mQuery = mQuery & "dracctcode,cracctcode,consname,mrno,patientname,remarks,iscancel) "
            mQuery = mQuery & "values('" & SqlText(Trim(doctype.Text)) & "','" & SqlText(Trim(receiptno.Text)) & "'," & Val(receiptno.Text) & ","
            mQuery = mQuery & "'" & Format(entrydate.Value, sDtQuery) & "'," & Val(drname.SelectedValue) & ","
            mQuery = mQuery & "" & mtranno & ","
            mQuery = mQuery & "'SURGERY',"
            mQuery = mQuery & "'" & SqlText(surgery_name.SelectedValue) & "',"
            mQuery = mQuery & "'" & SqlText(surgery_name.Text) & "',"
            mQuery = mQuery & "" & Val(daycare.Text) & ","
            mQuery = mQuery & "'" & SqlText(sRecCode) & "',"
            mQuery = mQuery & "'" & SqlText(sTranDesc) & "',"
            mQuery = mQuery & "'" & SqlText(Trim(drname.Text)) & "','" & SqlText(Trim(mrno.Text)) & "','" & SqlText(Trim(patientname.Text)) & "',"
            mQuery = mQuery & "'" & SqlText("TO RECORD SURGERY DR." & Trim(drname.Text) & " - PATIENT: " & Trim(mrno.Text) & " - " & Trim(patientname.Text) & " INV: " & Trim(receiptno.Text)) & "',"
            mQuery = mQuery & "0) "
            sErrMessage = Exec_SQL(dsnCompType, dsnCompStr, mQuery)
            If Len(Trim(sErrMessage)) > 0 Then
                MsgBox(mQuery & " - " & sErrMessage)
                Exit Sub
            End If
        End If

        'saving test charges
        Dim n As Integer
        For n = 0 To DataGridView1.Rows.Count - 1
            ' Only grid rows with a service code and a nonzero amount become test lines; each uses
            ' the setup's test income credit code.
            If Len(Trim(DataGridView1.Rows(n).Cells("servcode").Value)) <> 0 And Val(DataGridView1.Rows(n).Cells("amount").Value) Then
                mtranno = mtranno + 1
                mQuery = "insert into hmrectran(doctype,docno,receiptno,recdate,consid,tranno,trantype,trancode,trandesc,tranamnt,"
                mQuery = mQuery & "dracctcode,cracctcode,consname,mrno,patientname,remarks,iscancel) "
                mQuery = mQuery & "values('" & SqlText(Trim(doctype.Text)) & "','" & SqlText(Trim(receiptno.Text)) & "'," & Val(receiptno.Text) & ","
                mQuery = mQuery & "'" & Format(entrydate.Value, sDtQuery) & "'," & Val(drname.SelectedValue) & ","
                mQuery = mQuery & "" & mtranno & ","
                mQuery = mQuery & "'TESTS',"
                mQuery = mQuery & "'" & SqlText(Trim(DataGridView1.Rows(n).Cells("servcode").Value)) & "',"
                mQuery = mQuery & "'" & SqlText(Trim(DataGridView1.Rows(n).Cells("servdesc").Value)) & "',"
                mQuery = mQuery & "" & Val(DataGridView1.Rows(n).Cells("amount").Value) & ","
                mQuery = mQuery & "'" & SqlText(sRecCode) & "',"
                mQuery = mQuery & "'" & SqlText(sTestIncmCr) & "',"
                mQuery = mQuery & "'" & SqlText(Trim(drname.Text)) & "','" & SqlText(Trim(mrno.Text)) & "','" & SqlText(Trim(patientname.Text)) & "',"
                mQuery = mQuery & "'" & SqlText("TO RECORD TEST DR." & Trim(drname.Text) & " - PATIENT: " & Trim(mrno.Text) & " - " & Trim(patientname.Text) & " INV: " & Trim(receiptno.Text)) & "',"
                mQuery = mQuery & "0) "
                sErrMessage = Exec_SQL(dsnCompType, dsnCompStr, mQuery)
                ' Failing here leaves the earlier new lines written and the old ones still
                ' flagged, since the delete below has not run.
                If Len(Trim(sErrMessage)) > 0 Then
                    MsgBox(mQuery & " - " & sErrMessage)
                    Exit Sub
                End If
            End If
        Next

        ' Removing the flagged rows last leaves the receipt with only the lines just inserted.
        mQuery = "delete from hmrectran where (iscancel is not null and iscancel>=1) and receiptno=" & Val(receiptno.Text) & " "
        sErrMessage = Exec_SQL(dsnCompType, dsnCompStr, mQuery)
        If Len(Trim(sErrMessage)) > 0 Then
            MsgBox(sErrMessage & " " & mQuery)
            Exit Sub
        End If

        ' A form tagged HMRECC posts under HMINVTAX, any other under HMINV; the HMREC posting
        ' follows in both cases.
        If Me.Tag = "HMRECC" Then
            GenrGLLink("HMINVTAX", receiptno.Text)
        Else
            GenrGLLink("HMINV", receiptno.Text)
        End If
        GenrGLLink("HMREC", receiptno.Text)

        ' The shared message is checked once after both ledger calls.
        If Len(Trim(sErrMessage)) > 0 Then
            MsgBox(sErrMessage & " " & mQuery)
            Exit Sub
        End If


        Dim sHMRECEIPT, sHmrecURL As String
        sHMRECEIPT = ""
        ' Resume Next lets an exception while building or sending the request fall through to the
        ' Err.Number check instead of stopping the handler.
        On Error Resume Next
        sHMRECEIPT = sHMRECEIPT & "receiptno=" & receiptno.Text & "&"
        sHMRECEIPT = sHMRECEIPT & "entrydatefmt=" & Format(entrydate.Value, sDtQuery) & "&"
        sHMRECEIPT = sHMRECEIPT & "entrydate=" & Format(entrydate.Value, "yyyyMMdd") & "&"
        sHMRECEIPT = sHMRECEIPT & "appid=" & Val(appid.Text) & "&"
        sHMRECEIPT = sHMRECEIPT & "consid=" & Val(drname.SelectedValue) & "&"
        ' Free text goes through UrlText so characters such as & or = cannot split the query
        ' string.
        sHMRECEIPT = sHMRECEIPT & "drname=" & UrlText(drname.Text) & "&"
        sHMRECEIPT = sHMRECEIPT & "mrno=" & Val(mrno.Text) & "&"
        sHMRECEIPT = sHMRECEIPT & "patientname=" & UrlText(Trim(patientname.Text)) & "&"
        sHMRECEIPT = sHMRECEIPT & "paymentmode=" & UrlText(paymentmode.Text) & "&"
        sHMRECEIPT = sHMRECEIPT & "consultation=" & Val(consultation.Text) & "&"
        sHMRECEIPT = sHMRECEIPT & "testcharges=" & Val(ttestcharges.Text) & "&"
        sHMRECEIPT = sHMRECEIPT & "surgerycode=" & UrlText(surgery_name.SelectedValue) & "&"
        sHMRECEIPT = sHMRECEIPT & "surgery_name=" & UrlText(surgery_name.Text) & "&"
        sHMRECEIPT = sHMRECEIPT & "daycare=" & Val(daycare.Text) & "&"
        sHMRECEIPT = sHMRECEIPT & "total=" & Val(tbillamnt.Text) & "&"
        sHMRECEIPT = sHMRECEIPT & "discount=" & Val(discount.Text) & "&"
        sHMRECEIPT = sHMRECEIPT & "insamount=" & Val(insamount.Text) & "&"
        sHMRECEIPT = sHMRECEIPT & "netamount=" & Val(netamount.Text) & "&"
        sHMRECEIPT = sHMRECEIPT & "collcash=" & Val(collcash.Text) & "&"
        sHMRECEIPT = sHMRECEIPT & "collcheq=" & Val(collcheq.Text) & "&"
        sHMRECEIPT = sHMRECEIPT & "collcard=" & Val(collcard.Text) & "&"
        sHMRECEIPT = sHMRECEIPT & "cheqno=" & UrlText(Trim(cheqno.Text)) & "&"
        sHMRECEIPT = sHMRECEIPT & "cheqbank=" & UrlText(Trim(cheqbank.Text)) & "&"
        sHMRECEIPT = sHMRECEIPT & "cardno=" & UrlText(Trim(cardno.Text)) & "&"
        sHMRECEIPT = sHMRECEIPT & "cardbank=" & UrlText(Trim(cardbank.Text)) & "&"
        sHMRECEIPT = sHMRECEIPT & "paidamount=" & Val(paidamount.Text) & "&"
        sHMRECEIPT = sHMRECEIPT & "remainingamount=" & Val(remainingamount.Text) & "&"
        sHMRECEIPT = sHMRECEIPT & "waiving=0&"
        sHMRECEIPT = sHMRECEIPT & "staffshift=" & UrlText(Trim(staffshift.Text)) & "&"
        sHMRECEIPT = sHMRECEIPT & "claimcard=0&"
        sHMRECEIPT = sHMRECEIPT & "iscancel=0&cancuser=''&cancdate=''&"
        sHMRECEIPT = sHMRECEIPT & "updtuser=" & UrlText(sUserId) & "&"
        sHMRECEIPT = sHMRECEIPT & "updtdate=" & Format(Now, "yyyyMMddHHmm") & ""
        sHmrecURL = "hmpostreceipt.php?esid=tec&" & Trim(sHMRECEIPT) & ""
        ' The reply text comes back in sErrMessage; a raised error replaces it with "Error: " and
        ' the description.
        sErrMessage = ExecSQLWeb(sHmrecURL)
        If Err.Number <> 0 Then sErrMessage = "Error: " & Err.Description
        ' Only a reply starting with "Error", or a call that raised an error, stops the save. By
        ' this point the database rows and ledger postings are already written.
        If Strings.Left(sErrMessage, 5) = "Error" Then
            MsgBox(sErrMessage & " " & sHMRECEIPT)
            Exit Sub
        End If
        ' Any other reply is discarded, so the save continues to the form refresh.
        sErrMessage = ""
        On Error GoTo 0

        If Len(Trim(sErrMessage)) > 0 Then
            misErrors = misErrors + 1
            txtMessage.Text = sErrMessage
            MsgBox("Saving Failed " & Trim(sErrMessage))
            GoTo EventExitSub
        End If

        ' Find_Now runs first, then the save date is kept in mCurrDate before the add-mode and
        ' current-record fields are reset and RefrForm and ActiForm redraw the form.
        Find_Now()
        'then determines the right record to position at.
        mCurrDate = entrydate.Value
        AddMode = VariantType.Empty
        CurRec = VariantType.Null
        RefrForm()
        ActiForm()

EventExitSub:

    End Sub

    ''' <summary>
    ''' Nothing and DBNull become an empty string; other values are converted to text and escaped by
    ''' MySqlHelper.EscapeString so they can sit inside the single-quoted SQL literals built above.
    ''' </summary>
    Private Function SqlText(ByVal sValue As Object) As String
        If sValue Is Nothing OrElse IsDBNull(sValue) Then Return ""
        Return MySql.Data.MySqlClient.MySqlHelper.EscapeString(CStr(sValue))
    End Function

    ''' <summary>
    ''' Nothing and DBNull become an empty string. Other values are converted to text and
    ''' URL-encoded for use as one value of the web post's query string.
    ''' </summary>
    Private Function UrlText(ByVal sValue As Object) As String
        If sValue Is Nothing OrElse IsDBNull(sValue) Then Return ""
        ' EscapeDataString percent-encodes reserved characters, so an & in a name becomes %26 and
        ' stays inside one value.
        Return Uri.EscapeDataString(CStr(sValue))
    End Function

End Class
