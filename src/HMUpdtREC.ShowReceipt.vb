' Fills the receipt form either blank for a new entry or from one HMRecMast row, chosen by the
' receipt number already in receiptno. It then pulls the consultation and surgery amounts from
' hmrectran. RefrForm drives the flow and ends by calling ShowPDues, PopulateGridView and
' RefrTotal in that order, so the totals step runs after every field and the previous-dues figure
' are set. ShowPDues works out the patient's outstanding balance by mrno, nets overpaid receipts
' against receipts still owing, and binds the rest to DataGridView2 with a print button column.
' Both methods share state through the form controls and the mQuery string rather than through
' parameters.
Imports VB = Microsoft.VisualBasic
Imports System
Imports System.IO.StringWriter
Imports System.Data
Imports System.Data.SqlClient
Imports MySql.Data.MySqlClient
Imports System.Xml.XPath

Partial Public Class HMUpdtREC
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Resets or loads the form depending on AddMode and CurRec, then always refreshes the
    ''' transaction amounts, dues and totals. When the reset block is skipped, the queries at the
    ''' end run against whatever receiptno and mrno already hold.
    ''' </summary>
    Private Sub RefrForm()
        ' And binds tighter than Or, so this reads as AddMode = Empty Or (AddMode = Null And
        ' CurRec = Empty). With AddMode Null and CurRec not Empty, the whole block is skipped and
        ' no field is cleared.
        If AddMode = VB.VariantType.Empty Or AddMode = VB.VariantType.Null And CurRec = VB.VariantType.Empty Then
            bindHMPayModes()
            BindSurgeryProc()

            ' Every field is cleared first, so a row that is not found or a null column leaves a
            ' blank or zero instead of a value from the receipt shown before. drname, paymentmode
            ' and surgery_name depend on this, because their null branches do nothing.
            sErrMessage = ""
            isCancel.Visible = False
            islocked.Visible = False

            appid.Text = 0
            drname.Text = ""
            mrno.Text = 0
            patientname.Text = ""
            cnicno.Text = ""
            drname.Text = ""
            consultation.Text = 0
            daycare.Text = 0
            tbillamnt.Text = 0
            discount.Text = 0
            gamount.Text = 0
            paidamount.Text = 0
            remainingamount.Text = 0
            paymentmode.Text = ""
            surgery_name.Text = ""
            surgerycode.Text = ""

            ' Any error from assigning sStafShift is ignored, and staffshift keeps the text it
            ' had.
            On Error Resume Next
            staffshift.Text = sStafShift
            On Error GoTo 0

            insamount.Text = 0
            netamount.Text = 0
            collcash.Text = 0
            collcheq.Text = 0
            collcard.Text = 0
            cheqno.Text = ""
            cheqbank.Text = ""
            cardno.Text = ""
            cardbank.Text = ""
            entruser.Text = ""
            entrdate.Text = ""
            updtuser.Text = ""
            updtdate.Text = ""
            srbinvno.Text = ""
            conswosrb.Text = 0
            ' srbpct starts at the default MSRBPct, whereas a loaded receipt with a null srbpct
            ' column shows 0, not this default.
            srbpct.Text = MSRBPct
            srbamnt.Text = 0
            consincsrb.Text = 0

            ' A CurRec of zero or less means there is no stored receipt to show. With AddMode Null
            ' the form becomes a new entry; otherwise it just stays blank.
            If CurRec <= 0 Then
                If AddMode = VB.VariantType.Null Then
                    entrydate.Value = mCurrDate
                    ' Val of this marker is 0, so the hmrectran lookups at the end of the method
                    ' ask for receipt number 0.
                    receiptno.Text = "**NEW**"
                    srbpct.Text = MSRBPct
                End If
            Else
                ' receiptno must already hold the receipt to load. Single quotes are doubled so
                ' the text stays one SQL string literal, and only the first matching row is read.
                mQuery = "Select * from HMRecMast where receiptno='" & Replace(receiptno.Text, "'", "''") & "' "
                Dim dtTemp As DataTable = getdata(dsnCompType, dsnCompStr, mQuery)
                ' With no matching row the form keeps the cleared values set above.
                If dtTemp.Rows.Count >= 1 Then


                    ' The cancelled and locked labels show only for a stored value above zero;
                    ' null, zero or negative values hide them.
                    If IsDBNull(dtTemp.Rows(0)("isCancel")) = True Then
                        isCancel.Visible = False
                    Else
                        If dtTemp.Rows(0)("isCancel") <= 0 Then
                            isCancel.Visible = False
                        Else
                            isCancel.Visible = True
                        End If
                    End If

                    If IsDBNull(dtTemp.Rows(0)("islocked")) = True Then
                        islocked.Visible = False
                    Else
                        If dtTemp.Rows(0)("islocked") <= 0 Then
                            islocked.Visible = False
                        Else
                            islocked.Visible = True
                        End If
                    End If

                    ' The date goes through text with sDtFormatMMM and back with CDate. A null or
                    ' unparsable value raises an error that is ignored here, so entrydate keeps
                    ' whatever it showed before, since the reset block never sets it.
                    On Error Resume Next
                    entrydate.Value = CDate(Format(dtTemp.Rows(0)("entrydate"), sDtFormatMMM))
                    On Error GoTo 0

                    If IsDBNull(dtTemp.Rows(0)("mrno")) = True Then
                        mrno.Text = 0
                    Else
                        mrno.Text = Trim(dtTemp.Rows(0)("mrno"))
                    End If

                    If IsDBNull(dtTemp.Rows(0)("patientname")) = True Then
                        patientname.Text = ""
                    Else
                        patientname.Text = Trim(dtTemp.Rows(0)("patientname"))
                    End If
                    If IsDBNull(dtTemp.Rows(0)("cnicno")) = True Then
                        cnicno.Text = ""
                    Else
                        cnicno.Text = Trim(dtTemp.Rows(0)("cnicno"))
                    End If
                    If IsDBNull(dtTemp.Rows(0)("drname")) = True Then

                    Else
                        drname.Text = Trim(dtTemp.Rows(0)("drname"))
                    End If


                    If IsDBNull(dtTemp.Rows(0)("PaymentMode")) = True Then

                    Else
                        paymentmode.Text = Trim(dtTemp.Rows(0)("PaymentMode"))
                    End If

                    If IsDBNull(dtTemp.Rows(0)("surgerycode")) = True Then
                        surgerycode.Text = ""
                    Else
                        surgerycode.Text = Trim(dtTemp.Rows(0)("surgerycode"))
                    End If


                    If IsDBNull(dtTemp.Rows(0)("surgery_name")) = True Then

                    Else
                        surgery_name.Text = Trim(dtTemp.Rows(0)("surgery_name"))
                    End If

                    ' tbillamnt is filled from total here, but the tbillamnt column read further
                    ' down overwrites it, with 0 when that column is null.
                    If IsDBNull(dtTemp.Rows(0)("total")) = True Then
                        tbillamnt.Text = 0
                    Else
                        tbillamnt.Text = Val(dtTemp.Rows(0)("total"))
                    End If
                    If IsDBNull(dtTemp.Rows(0)("discount")) = True Then
                        discount.Text = 0
                    Else
                        discount.Text = Val(dtTemp.Rows(0)("discount"))
                    End If
                    If IsDBNull(dtTemp.Rows(0)("netamount")) = True Then
                        netamount.Text = 0
                    Else
                        netamount.Text = Val(dtTemp.Rows(0)("netamount"))
                    End If
                    If IsDBNull(dtTemp.Rows(0)("paidamount")) = True Then
                        paidamount.Text = 0
                    Else
                        paidamount.Text = Val(dtTemp.Rows(0)("paidamount"))
                    End If
                    If IsDBNull(dtTemp.Rows(0)("remainingamount")) = True Then
                        remainingamount.Text = 0
                    Else
                        remainingamount.Text = Val(dtTemp.Rows(0)("remainingamount"))
                    End If

                    ' Under Resume Next, a failing read in this run, such as an absent column or a
                    ' value that will not convert, is skipped and the next statement runs, so the
                    ' field ends up at its reset value. A null staffshift keeps the current
                    ' sStafShift.
                    On Error Resume Next
                    If IsDBNull(dtTemp.Rows(0)("staffshift")) = True Then

                    Else
                        staffshift.Text = Trim(dtTemp.Rows(0)("staffshift"))
                    End If
                    If IsDBNull(dtTemp.Rows(0)("collcash")) = True Then
                        collcash.Text = 0
                    Else
                        collcash.Text = Val(dtTemp.Rows(0)("collcash"))
                    End If
                    If IsDBNull(dtTemp.Rows(0)("collcheq")) = True Then
                        collcheq.Text = 0
                    Else
                        collcheq.Text = Val(dtTemp.Rows(0)("collcheq"))
                    End If
                    If IsDBNull(dtTemp.Rows(0)("collcard")) = True Then
                        collcard.Text = 0
                    Else
                        collcard.Text = Val(dtTemp.Rows(0)("collcard"))
                    End If
                    If IsDBNull(dtTemp.Rows(0)("cheqno")) = True Then
                        cheqno.Text = ""
                    Else
                        cheqno.Text = dtTemp.Rows(0)("cheqno")
                    End If
                    If IsDBNull(dtTemp.Rows(0)("cheqbank")) = True Then
                        cheqbank.Text = ""
                    Else
                        cheqbank.Text = dtTemp.Rows(0)("cheqbank")
                    End If
                    If IsDBNull(dtTemp.Rows(0)("cardno")) = True Then
                        cardno.Text = ""
                    Else
                        cardno.Text = dtTemp.Rows(0)("cardno")
                    End If
                    If IsDBNull(dtTemp.Rows(0)("cardbank")) = True Then
                        cardbank.Text = ""
                    Else
                        cardbank.Text = dtTemp.Rows(0)("cardbank")
                    End If
                    If IsDBNull(dtTemp.Rows(0)("insamount")) = True Then
                        insamount.Text = 0
                    Else
                        insamount.Text = Val(dtTemp.Rows(0)("insamount"))
                    End If
                    If IsDBNull(dtTemp.Rows(0)("appid")) = True Then
                        appid.Text = 0
                    Else
                        appid.Text = Val(dtTemp.Rows(0)("appid"))
                    End If
                    On Error GoTo 0

                    ' From here errors are no longer suppressed, so a missing audit or SRB column
                    ' stops the load with an exception.
                    If IsDBNull(dtTemp.Rows(0)("entruser")) = True Then
                        entruser.Text = ""
                    Else
                        entruser.Text = dtTemp.Rows(0)("entruser")
                    End If
                    If IsDBNull(dtTemp.Rows(0)("entrdate")) = True Then
                        entrdate.Text = ""
                    Else
                        entrdate.Text = dtTemp.Rows(0)("entrdate")
                    End If
                    If IsDBNull(dtTemp.Rows(0)("updtuser")) = True Then
                        updtuser.Text = ""
                    Else
                        updtuser.Text = dtTemp.Rows(0)("updtuser")
                    End If
                    If IsDBNull(dtTemp.Rows(0)("updtdate")) = True Then
                        updtdate.Text = ""
                    Else
                        updtdate.Text = dtTemp.Rows(0)("updtdate")
                    End If
                    If IsDBNull(dtTemp.Rows(0)("tbillamnt")) = True Then
                        tbillamnt.Text = 0
                    Else
                        tbillamnt.Text = Val(dtTemp.Rows(0)("tbillamnt"))
                    End If
                    ' Val keeps only the leading numeric part, so an invoice number such as 12A
                    ' shows as 12 and one starting with a letter shows as 0.
                    If IsDBNull(dtTemp.Rows(0)("srbinvno")) = True Then
                        srbinvno.Text = ""
                    Else
                        srbinvno.Text = Val(dtTemp.Rows(0)("srbinvno"))
                    End If
                    If IsDBNull(dtTemp.Rows(0)("conswosrb")) = True Then
                        conswosrb.Text = 0
                    Else
                        conswosrb.Text = Val(dtTemp.Rows(0)("conswosrb"))
                    End If
                    If IsDBNull(dtTemp.Rows(0)("srbpct")) = True Then
                        srbpct.Text = 0
                    Else
                        srbpct.Text = Val(dtTemp.Rows(0)("srbpct"))
                    End If
                    If IsDBNull(dtTemp.Rows(0)("srbamnt")) = True Then
                        srbamnt.Text = 0
                    Else
                        srbamnt.Text = Val(dtTemp.Rows(0)("srbamnt"))
                    End If
                    If IsDBNull(dtTemp.Rows(0)("consincsrb")) = True Then
                        consincsrb.Text = 0
                    Else
                        consincsrb.Text = Val(dtTemp.Rows(0)("consincsrb"))
                    End If


                End If
            End If
        End If
        ' Runs for new and loaded receipts alike, with the receipt number unquoted as a number.
        ' Only the first CONSULTANCY line counts: no line gives 0, and a null tranamnt leaves the
        ' value already in the field.
        Dim dtTemp1 = getdataseq(dsnCompType, dsnCompStr, "select * from hmrectran where trantype='CONSULTANCY' and receiptno=" & Val(receiptno.Text) & "")
        If dtTemp1.Rows.Count <= 0 Then
            consultation.Text = 0
        Else
            If IsDBNull(dtTemp1.Rows(0)("tranamnt")) = True Then

            Else
                consultation.Text = Val(dtTemp1.Rows(0)("tranamnt"))
            End If
        End If

        ' The first SURGERY line supplies the daycare amount and picks the entry in surgery_name
        ' whose SelectedValue matches its trancode. Any further lines of either type are ignored.
        Dim dtTemp2 = getdataseq(dsnCompType, dsnCompStr, "select * from hmrectran where trantype='SURGERY' and receiptno=" & Val(receiptno.Text) & "")
        If dtTemp2.Rows.Count <= 0 Then
            daycare.Text = 0
        Else
            If IsDBNull(dtTemp2.Rows(0)("tranamnt")) = True Then

            Else
                daycare.Text = Val(dtTemp2.Rows(0)("tranamnt"))
            End If
            If IsDBNull(dtTemp2.Rows(0)("trancode")) = True Then

            Else
                surgery_name.SelectedValue = dtTemp2.Rows(0)("trancode")
            End If
        End If
        ' ShowPDues needs mrno filled above, and RefrTotal is called last, after every field and
        ' tprevdues have their final values.
        ShowPDues()
        PopulateGridView()
        RefrTotal()
    End Sub

    ''' <summary>
    ''' Computes the patient's outstanding dues from HMRecMast and lists the receipts that still owe
    ''' money. Only receipts that are not cancelled and are entered on or after the fixed cutoff
    ''' date in the queries are counted.
    ''' </summary>
    Private Sub ShowPDues()
        tprevdues.Text = 0
        ' The dues grid empties with tprevdues, so no way out below leaves an earlier patient's rows; the
        ' Print_Inv column goes with the old columns, so Cells(1) stays the receipt number.
        DataGridView2.Columns.Clear()
        ' The net balance is the remaining amounts of ordinary receipts minus the amounts paid on
        ' DUES AMOUNT receipts. For example, receipts with 500 and 300 remaining and one dues
        ' payment of 600 give 200. With no matching rows both sums are null and the method leaves
        ' at the null check below.
        mQuery = "select sum(isnull(dt.balanceamount,0)) as balanceamount from ("
        mQuery = mQuery & "select sum(isnull(a.Remainingamount,0)) as BalanceAmount "
        mQuery = mQuery & "from HMRecMast a "
        mQuery = mQuery & "where (a.iscancel is null or a.iscancel<=0) and a.paymentmode<>'DUES AMOUNT' "
        mQuery = mQuery & "and a.mrno=" & Val(mrno.Text) & " "
        mQuery = mQuery & "and a.entrydate>='2021-08-01' "
        mQuery = mQuery & "union all "
        mQuery = mQuery & "select sum(isnull(a.paidamount,0)*-1) as BalanceAmount "
        mQuery = mQuery & "from HMRecMast a "
        mQuery = mQuery & "where (a.iscancel is null or a.iscancel<=0) and a.paymentmode='DUES AMOUNT' "
        mQuery = mQuery & "and a.mrno=" & Val(mrno.Text) & " "
        mQuery = mQuery & "and a.entrydate>='2021-08-01' "
        mQuery = mQuery & ") dt "
        Dim dtBalance As DataTable = getdata(dsnCompType, dsnCompStr, mQuery)
        ' Leaving early keeps tprevdues at 0 and DataGridView2 empty.
        If dtBalance.Rows.Count <= 0 Then Exit Sub
        If IsDBNull(dtBalance.Rows(0)("balanceamount")) = True Then Exit Sub
        tprevdues.Text = Val(dtBalance.Rows(0)("balanceamount"))

        ' Only a nonzero balance builds the per-receipt list, and a negative total, meaning more
        ' paid than owed, also gets here.
        If Val(tprevdues.Text) <> 0 Then
            Dim sDues As Double = 0
            Dim dtTable2 As DataTable

            ' Each dues payment is charged against the receipt named in its prvrecptno. Receipts
            ' whose net is below zero were overpaid, and sDues adds up those overpayments as
            ' positive amounts.
            mQuery = "select dt.receiptno as ReceiptNo,sum(isnull(dt.balanceamount,0)) as BalanceAmount "
            mQuery = mQuery & "from ("
            mQuery = mQuery & "select a.receiptno,sum(isnull(a.Remainingamount,0)) as BalanceAmount "
            mQuery = mQuery & "from HMRecMast a "
            mQuery = mQuery & "where (a.iscancel is null or a.iscancel<=0) and a.paymentmode<>'DUES AMOUNT' "
            mQuery = mQuery & "and a.entrydate>='2021-08-01' "
            mQuery = mQuery & "and a.mrno=" & Val(mrno.Text) & " group by a.receiptno "
            mQuery = mQuery & "union all "
            mQuery = mQuery & "select a.prvrecptno,sum(isnull(a.paidamount,0)*-1) as BalanceAmount "
            mQuery = mQuery & "from HMRecMast a "
            mQuery = mQuery & "where (a.iscancel is null or a.iscancel<=0) and a.paymentmode='DUES AMOUNT' "
            mQuery = mQuery & "and a.entrydate>='2021-08-01' "
            mQuery = mQuery & "and a.mrno=" & Val(mrno.Text) & " group by a.prvrecptno "
            mQuery = mQuery & ") dt "
            mQuery = mQuery & "group by dt.receiptno having sum(isnull(dt.balanceamount,0))<0  order by 1 "
            dtTable2 = getdataseq(dsnCompType, dsnCompStr, mQuery)
            ' An empty result leaves sDues at 0, and null balances are skipped rather than
            ' counted.
            If dtTable2.Rows.Count <= 0 Then GoTo SkipNeg
            For I = 0 To dtTable2.Rows.Count - 1
                If IsDBNull(dtTable2.Rows(I)("balanceamount")) = True Then GoTo SkipNeg1
                sDues = sDues + Math.Abs(Val(dtTable2.Rows(I)("balanceamount")))
SkipNeg1:
            Next
SkipNeg:


            ' The same grouping, now keeping receipts that still owe, ordered by receipt number so
            ' overpayments are spent on the lowest numbers first.
            mQuery = "select dt.receiptno as ReceiptNo,sum(isnull(dt.balanceamount,0)) as BalanceAmount "
            mQuery = mQuery & "from ("
            mQuery = mQuery & "select a.receiptno,sum(isnull(a.Remainingamount,0)) as BalanceAmount "
            mQuery = mQuery & "from HMRecMast a "
            mQuery = mQuery & "where (a.iscancel is null or a.iscancel<=0) and a.paymentmode<>'DUES AMOUNT' "
            mQuery = mQuery & "and a.entrydate>='2021-08-01' "
            mQuery = mQuery & "and a.mrno=" & Val(mrno.Text) & " group by a.receiptno "
            mQuery = mQuery & "union all "
            mQuery = mQuery & "select a.prvrecptno,sum(isnull(a.paidamount,0)*-1) as BalanceAmount "
            mQuery = mQuery & "from HMRecMast a "
            mQuery = mQuery & "where (a.iscancel is null or a.iscancel<=0) and a.paymentmode='DUES AMOUNT' "
            mQuery = mQuery & "and a.entrydate>='2021-08-01' "
            mQuery = mQuery & "and a.mrno=" & Val(mrno.Text) & " group by a.prvrecptno "
            mQuery = mQuery & ") dt "
            mQuery = mQuery & "group by dt.receiptno having sum(isnull(dt.balanceamount,0))>0  order by 1 "
            dtTable = getdataseq(dsnCompType, dsnCompStr, mQuery)
            ' Spends sDues across the owing receipts in order. For example, with sDues 100 and
            ' receipts owing 60 then 200, the first is fully covered, sDues drops to 40 and that
            ' row is deleted. The second becomes 160 and sDues is 0, so later rows lose nothing. A
            ' balance exactly equal to sDues stays in the list at 0 instead of being deleted.
            For I = 0 To dtTable.Rows.Count - 1
                If IsDBNull(dtTable.Rows(I)("balanceamount")) = True Then GoTo Skip1
                If Val(dtTable.Rows(I)("balanceamount")) >= sDues Then
                    dtTable.Rows(I)("balanceamount") = Val(dtTable.Rows(I)("balanceamount")) - sDues
                    sDues = 0
                Else
                    sDues = sDues - Val(dtTable.Rows(I)("balanceamount"))
                    dtTable.Rows(I)("balanceamount") = 0
                    dtTable.Rows(I).Delete()
                End If
Skip1:
            Next
            ' AcceptChanges commits the reduced balances and drops the deleted rows, so the grid
            ' lists only receipts that still owe. dtTable is not declared in this method, so it
            ' outlives the call and stays behind the view bound below.
            dtTable.AcceptChanges()
            DataGridView2.DataSource = dtTable.DefaultView
            DataGridView2.ReadOnly = True
            DataGridView2.SelectionMode = DataGridViewSelectionMode.CellSelect
            DataGridView2.MultiSelect = True

            ' The button column is added after binding, so it lands after the data columns.
            ' UseColumnTextForButtonValue shows Print on every row instead of a cell value.
            Dim oLinkCol As DataGridViewButtonColumn = New DataGridViewButtonColumn
            With oLinkCol
                .HeaderText = "Print_Inv"
                .Text = "Print"
                .UseColumnTextForButtonValue = True
                .Width = 70
                .ReadOnly = True
                .Frozen = False
                .Resizable = DataGridViewTriState.True
                .ValueType = GetType(System.String)
                .SortMode = DataGridViewColumnSortMode.NotSortable
                .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
            End With
            With DataGridView2
                .Columns(0).Width = 35
                .Columns(1).Width = 75
                .Columns(2).Width = 90
                .Columns(2).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
                .Columns.Add(oLinkCol)

            End With

        End If

    End Sub


End Class
