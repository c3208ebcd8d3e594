' Runs the event logic of a receipt-entry form. Patient and appointment lookups fill the header
' fields. A tests grid lists every active service merged with the amounts saved for the current
' receipt, and each amount or payment edit recalculates the totals through RefrTotal while AddMode
' is at least 1. A find tab builds a filtered SQL search over receipt headers and reruns it on
' each filter keystroke; double-clicking a result reloads that receipt in view mode through
' InitReco. Double-clicking a second grid runs a joined header-and-line query and shows it in a
' Crystal report viewer.
Imports System.Data.SqlClient
Imports MySql.Data
Imports MySql.Data.MySqlClient
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared

Partial Public Class HMUpdtREC
    Inherits System.Windows.Forms.Form

    Private Sub cmdrev_Click(sender As Object, e As EventArgs) Handles cmdRev.Click
        ' VariantType.Empty is 0, so after this reset every AddMode < 1 guard in this class treats
        ' the form as not editing while InitReco reloads it.
        CurRec = VariantType.Empty
        AddMode = VariantType.Empty
        InitReco()

    End Sub

    Private Sub h_mrno_Click(sender As Object, e As EventArgs) Handles h_mrno.Click
        ' The lookup's return value replaces whatever was typed, and focus goes back to mrno so
        ' the LostFocus lookup runs when the user leaves the box.
        mrno.Text = HelpShow("mrno", Me.Name, mrno.Text, "mrno", "")
        mrno.Focus()

    End Sub

    Private Sub mrno_KeyDown(sender As Object, e As KeyEventArgs) Handles mrno.KeyDown

        ' F2 opens the same lookup as the h_mrno button.
        If e.KeyCode = Keys.F2 Then
            mrno.Text = HelpShow("mrno", Me.Name, mrno.Text, "mrno", "")
            mrno.Focus()
        End If

    End Sub

    Private Sub mrno_LostFocus(sender As Object, e As EventArgs) Handles mrno.LostFocus

        Dim rsPatient As DataTable
        ' The lookup runs only in edit mode. Val turns non-numeric text into 0, so blank or
        ' invalid input exits here without a message.
        If AddMode < 1 Then Exit Sub

        If Val(mrno.Text) <= 0 Then Exit Sub
        mQuery = "select * from hmpatients "
        ' The MR number is added as a number from Val, not as quoted text. Val("123abc") gives
        ' 123. Cancelled patients, with iscancel above 0, are never matched.
        mQuery += "where (iscancel is null or iscancel<=0) and mrno=" & Val(mrno.Text) & " "
        rsPatient = getdata(dsnCompType, dsnCompStr, mQuery)

        ' Only the first matching row is read. A null name or CNIC leaves the current text in that
        ' box as it was.
        If rsPatient.Rows.Count >= 1 Then
            If IsDBNull(rsPatient.Rows(0)("patientname")) Then
            Else
                patientname.Text = rsPatient.Rows(0)("patientname")
            End If
            If IsDBNull(rsPatient.Rows(0)("cnicno")) Then
            Else
                cnicno.Text = rsPatient.Rows(0)("cnicno")
            End If
        Else
            If AddMode < 1 Then
            Else
                ' An unknown MR number keeps focus on mrno and exits before ShowPDues, so dues are
                ' shown only for a matched patient.
                MsgBox("Invalid Code, Please re-enter correct one!")
                mrno.Focus()
                Exit Sub
            End If
        End If
        ShowPDues()

    End Sub

    ''' <summary>
    ''' The AddMode guard stops totals from being recomputed while a saved receipt is being loaded
    ''' into these boxes.
    ''' </summary>
    Private Sub daycare_TextChanged(sender As Object, e As EventArgs) Handles daycare.TextChanged
        If AddMode < 1 Then Exit Sub
        RefrTotal()
    End Sub

    Private Sub discount_TextChanged(sender As Object, e As EventArgs) Handles discount.TextChanged
        If AddMode < 1 Then Exit Sub
        RefrTotal()
    End Sub

    Private Sub insamount_TextChanged(sender As Object, e As EventArgs) Handles insamount.TextChanged
        If AddMode < 1 Then Exit Sub
        RefrTotal()
    End Sub

    Private Sub paidamount_TextChanged(sender As Object, e As EventArgs) Handles paidamount.TextChanged
        If AddMode < 1 Then Exit Sub
        RefrTotal()
    End Sub

    Private Sub FindNow_Click(sender As Object, e As EventArgs) Handles FindNow.Click
        Find_Now()
    End Sub

    ''' <summary>
    ''' Builds the search SQL from the filter boxes, binds the result to FindGrid and then reapplies
    ''' the grid style.
    ''' </summary>
    Private Sub Find_Now()

        With FindGrid.ColumnHeadersDefaultCellStyle
            .BackColor = Color.Navy
            .ForeColor = Color.White
            .Font = New Font(FindGrid.Font, FontStyle.Bold)
            .Alignment = DataGridViewContentAlignment.MiddleCenter
        End With

        With FindGrid
            .ReadOnly = True
            .AutoSizeRowsMode = DataGridViewAutoSizeRowsMode.DisplayedCellsExceptHeaders
            .ColumnHeadersBorderStyle = DataGridViewHeaderBorderStyle.Single
            .CellBorderStyle = DataGridViewCellBorderStyle.Single
            .GridColor = Color.Black
            .RowHeadersVisible = True
            .SelectionMode = DataGridViewSelectionMode.CellSelect
            .MultiSelect = True
        End With

        mFindQuery = "select a.receiptno,a.SRBInvNo,a.entrydate,a.MRNo,a.PatientName,b.Cell,b.Phone,a.DrName,a.EntrUser as EnteredBy,a.UpdtUser as EditedBy "
        mFindQuery += "from (HMRecMast a left join HMPatients b on b.mrno=a.mrno) "
        mFindQuery += "where (a.iscancel is null or a.iscancel<=0) "
        ' The document-type filter is always applied. Single quotes are doubled so that typed text
        ' cannot end the SQL literal.
        mFindQuery += "and a.doctype='" & Replace(Trim(doctype.Text), "'", "''") & "' "
        ' The form's Tag picks the receipt kind. HMREC lists all receipts, HMRECC only those with
        ' a consultation amount, and any other tag only those with test or day-care charges.
        If Me.Tag = "HMREC" Then
        ElseIf Me.Tag = "HMRECC" Then
            mFindQuery += "and isnull(a.consultation,0)<>0 "
        Else
            mFindQuery += "and (isnull(a.testcharges,0)<>0 or isnull(a.daycare,0)<>0) "
        End If
        ' An empty filter box adds no condition. Text filters match substrings through LIKE with
        ' wildcards on both sides.
        If Len(Trim(findvoch.Text)) > 0 Then
            mFindQuery += "and a.receiptno like '%" & Replace(Trim(findvoch.Text), "'", "''") & "%' "
        End If
        If Len(Trim(findsrbinvno.Text)) > 0 Then
            mFindQuery += "and a.SRBInvNo like '%" & Replace(Trim(findsrbinvno.Text), "'", "''") & "%' "
        End If
        ' The MR number filter is an exact numeric match, and 0 or non-numeric input means no
        ' filter.
        If Val(findpatcode.Text) <> 0 Then
            mFindQuery += "and a.MRNo = " & Val(findpatcode.Text) & " "
        End If
        If Len(Trim(findpatient.Text)) > 0 Then
            mFindQuery += "and a.PatientName like '%" & Replace(Trim(findpatient.Text), "'", "''") & "%' "
        End If
        ' One box is matched against both cell and phone. The parentheses keep the OR inside the
        ' AND chain.
        If Len(Trim(findcell.Text)) > 0 Then
            mFindQuery += "and "
            mFindQuery += "(b.cell like '%" & Replace(Trim(findcell.Text), "'", "''") & "%' "
            mFindQuery += "or b.phone like '%" & Replace(Trim(findcell.Text), "'", "''") & "%' "
            mFindQuery += ") "
        End If
        If Len(Trim(finddrname.Text)) > 0 Then
            mFindQuery += "and a.DrName like '%" & Replace(Trim(finddrname.Text), "'", "''") & "%' "
        End If
        ' Results are listed with the highest receipt number first.
        mFindQuery += "order by a.receiptno desc "

        dtFindHelpData = getdataseq(dsnCompType, dsnCompStr, mFindQuery)
        FindGrid.DataSource = dtFindHelpData.DefaultView

        ' SetupFindGridView repeats the styling above but sets RowHeadersVisible to False, so row
        ' headers end up hidden.
        SetupFindGridView()

    End Sub

    Private Sub SetupFindGridView()

        With FindGrid.ColumnHeadersDefaultCellStyle
            .BackColor = Color.Navy
            .ForeColor = Color.White
            .Font = New Font(FindGrid.Font, FontStyle.Bold)
            .Alignment = DataGridViewContentAlignment.MiddleCenter
        End With

        With FindGrid
            .ReadOnly = True
            .AutoSizeRowsMode = DataGridViewAutoSizeRowsMode.DisplayedCellsExceptHeaders
            .ColumnHeadersBorderStyle = DataGridViewHeaderBorderStyle.Single
            .CellBorderStyle = DataGridViewCellBorderStyle.Single
            .GridColor = Color.Black
            .RowHeadersVisible = False
            .SelectionMode = DataGridViewSelectionMode.CellSelect
            .MultiSelect = True
        End With

    End Sub

    Private Sub findvoch_TextChanged(sender As Object, e As EventArgs) Handles findvoch.TextChanged
        Find_Now()
    End Sub

    Private Sub findpatcode_TextChanged(sender As Object, e As EventArgs) Handles findpatcode.TextChanged
        Find_Now()
    End Sub

    Private Sub findpatient_TextChanged(sender As Object, e As EventArgs) Handles findpatient.TextChanged
        Find_Now()
    End Sub

    Private Sub findcell_TextChanged(sender As Object, e As EventArgs) Handles findcell.TextChanged
        Find_Now()
    End Sub

    Private Sub finddrname_TextChanged(sender As Object, e As EventArgs) Handles finddrname.TextChanged
        Find_Now()
    End Sub

    Private Sub FindGrid_CellDoubleClick(sender As Object, e As DataGridViewCellEventArgs) Handles FindGrid.CellDoubleClick

        If FindGrid.Rows.Count <= 0 Then Exit Sub
        If e.RowIndex < 0 Then Exit Sub
        ' If reading the cell raises an error, it is skipped and mVch stays empty. The Val check
        ' below then exits.
        On Error Resume Next
        Dim mVch As String
        mVch = ""
        With FindGrid
            If IsDBNull(.Rows(e.RowIndex).Cells("receiptno").Value) Then
            Else
                mVch = Trim(.Rows(e.RowIndex).Cells("receiptno").Value)
            End If
        End With
        On Error GoTo 0
        ' A zero or non-numeric receipt number is ignored.
        If Val(mVch) = 0 Then Exit Sub
        receiptno.Text = mVch
        ' The tab is switched first, then the receipt loads in view mode (AddMode Empty).
        TabControl1.SelectedTab = TabPage1
        AddMode = VariantType.Empty
        InitReco()

    End Sub

    ''' <summary>
    ''' Defines the five columns of the tests grid. The Name values match the column names
    ''' PopulateGridView fills and the "amount" name that RefrTotal reads. Only amount is editable,
    ''' and the h_servcode button column stays hidden.
    ''' </summary>
    Private Sub SetupGridView()

        Dim tcode As New DataGridViewTextBoxColumn()
        With tcode
            .HeaderText = "#."
            .Name = "tranno"
            .DataPropertyName = "tranno"
            .Width = 35
            .ValueType = GetType(System.Double)
            .ReadOnly = True
            .Frozen = False
            .Resizable = TriState.True
            .SortMode = DataGridViewColumnSortMode.NotSortable
            .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
            .DefaultCellStyle.BackColor = Color.AliceBlue
        End With

        Dim servcode As New DataGridViewTextBoxColumn()
        With servcode
            .HeaderText = "Code"
            .Name = "servcode"
            .DataPropertyName = "servcode"
            .ValueType = GetType(System.String)
            .Width = 40
            .ReadOnly = True
            .Frozen = False
            .Resizable = TriState.True
            .SortMode = DataGridViewColumnSortMode.NotSortable
            .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
            .DefaultCellStyle.BackColor = Color.AliceBlue
        End With

        Dim h_servcode As New DataGridViewButtonColumn()
        With h_servcode
            .HeaderText = ">"
            .Text = ">"
            .Name = "h_servcode"
            .DataPropertyName = "h_servcode"
            .Width = 20
            .ReadOnly = True
            .Frozen = False
            .Resizable = TriState.True
            .ValueType = GetType(System.String)
            .SortMode = DataGridViewColumnSortMode.NotSortable
            .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
            .Visible = False
        End With

        Dim servdesc As New DataGridViewTextBoxColumn()
        With servdesc
            .HeaderText = "Description"
            .Name = "servdesc"
            .DataPropertyName = "servdesc"
            .ValueType = GetType(System.String)
            .Width = 120
            .ReadOnly = True
            .Frozen = False
            .Resizable = TriState.True
            .SortMode = DataGridViewColumnSortMode.NotSortable
            .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
            .DefaultCellStyle.BackColor = Color.AliceBlue
        End With

        ' The amount column accepts decimals up to 15 characters and displays them with thousands
        ' separators and two decimal places.
        Dim amount As New DataGridViewNumericTextBoxColumn()
        With amount
            .HeaderText = "Amount Due"
            .Name = "amount"
            .DataPropertyName = "amount"
            .AllowDecimal = True
            .Width = 70
            .ReadOnly = False
            .Frozen = False
            .Resizable = TriState.True
            .ValueType = GetType(System.Decimal)
            .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            .MaxInputLength = 15
            .DefaultCellStyle.Format = "#,##0.00"
        End With

        With DataGridView1
            .AllowUserToAddRows = False
            .AllowUserToDeleteRows = False
            .AllowUserToResizeColumns = True
            .ScrollBars = ScrollBars.Both
            .AutoSizeRowsMode = DataGridViewAutoSizeRowsMode.DisplayedCellsExceptHeaders
            .ColumnHeadersBorderStyle = DataGridViewHeaderBorderStyle.Single
            .CellBorderStyle = DataGridViewCellBorderStyle.Single
            .RowHeadersVisible = True
            .SelectionMode = DataGridViewSelectionMode.CellSelect
            ' Clearing the columns first lets PopulateGridView call this on every refresh without
            ' stacking duplicate columns.
            .Columns.Clear()
            .Columns.Add(tcode)
            .Columns.Add(servcode)
            .Columns.Add(h_servcode)
            .Columns.Add(servdesc)
            .Columns.Add(amount)
            .Refresh()
        End With

    End Sub


    Private Sub PopulateGridView()

        ' Rows are cleared before SetupGridView replaces the columns they belong to.
        DataGridView1.Rows.Clear()
        SetupGridView()

        ' The union pairs each active service at amount 0 with this receipt's TESTS lines.
        ' Grouping by code and description then sums them, so a service saved at 500 shows 500 and
        ' unsaved services show 0. A saved line whose service is now cancelled still appears
        ' through the second half of the union.
        mQuery = "select dt.servcode,dt.servdesc,sum(dt.amount) as amount from ("
        mQuery += "Select a.servcode,a.servdesc,0 as amount "
        mQuery += "From hmservices a where (a.iscancel is null or a.iscancel<=0)  "
        mQuery += "union all "
        mQuery += "Select a.trancode,a.trandesc,a.tranamnt from hmrectran a where a.trantype='TESTS' "
        mQuery += "and a.receiptno=" & Val(receiptno.Text) & " "
        mQuery += ") dt "
        mQuery += "group by dt.servcode,dt.servdesc "
        mQuery += "order by dt.servcode "

        ' Row numbering restarts at 1 on every refresh.
        mtranno = 0

        Dim rsServices As DataTable = getdata(dsnCompType, dsnCompStr, mQuery)

        For i As Integer = 0 To rsServices.Rows.Count - 1
            ' Rows with a null code are skipped and do not advance the row number.
            If IsDBNull(rsServices.Rows(i)("servcode")) Then
            Else
                mtranno = mtranno + 1
                Dim row As String() = New String() _
                 {mtranno, _
                  IIf(IsDBNull(rsServices.Rows(i)("servcode")), " ", rsServices.Rows(i)("servcode")), _
                  "", _
                  IIf(IsDBNull(rsServices.Rows(i)("servdesc")), " ", rsServices.Rows(i)("servdesc")), _
                  IIf(IsDBNull(rsServices.Rows(i)("amount")), 0, rsServices.Rows(i)("amount"))}
                ' Values are added as strings into unbound rows. The amount column's Decimal
                ' ValueType governs how they are shown and edited.
                DataGridView1.Rows.Add(row)
            End If
        Next

    End Sub

    Private Sub DataGridView1_DataError(sender As Object, e As DataGridViewDataErrorEventArgs) Handles DataGridView1.DataError

        ' Handling this event keeps the grid's default error dialog from appearing, and Cancel =
        ' True rejects the bad value instead of committing it.
        e.Cancel = True

    End Sub

    Private Sub DataGridView1_CellEndEdit(sender As Object, e As DataGridViewCellEventArgs) Handles DataGridView1.CellEndEdit

        If AddMode < 1 Then Exit Sub
        RefrTotal()

    End Sub

    Private Sub DataGridView1_UserDeletedRow(sender As Object, e As DataGridViewRowEventArgs) Handles DataGridView1.UserDeletedRow
        ' This handler recalculates without the AddMode guard that the edit handlers use.
        RefrTotal()
    End Sub

    ''' <summary>
    ''' Sums the grid amounts into ttestcharges, then adds consultation and day care to give
    ''' tbillamnt. Discount is subtracted to give gamount, and insurance to give netamount. Example:
    ''' tests 1000, consultation 2000, day care 0, discount 200 and insurance 300 give 3000, 2800
    ''' and 2500. Cash plus cheque plus card of 1500 then leaves 1000 remaining.
    ''' </summary>
    Private Sub RefrTotal()

        Dim i As Integer
        Dim mtrdta, mamntafterpct As Double

        ' Errors while summing are skipped, so a row whose amount cannot be read adds nothing to
        ' the total.
        On Error Resume Next
        tbillamnt.Text = 0

        For i = 0 To DataGridView1.Rows.Count - 1
            tbillamnt.Text = Val(tbillamnt.Text) + Val(DataGridView1.Rows(i).Cells("amount").Value)
        Next
        ttestcharges.Text = Val(tbillamnt.Text)
        On Error GoTo 0


        tbillamnt.Text = Val(tbillamnt.Text) + Val(consultation.Text) + Val(daycare.Text)

        gamount.Text = Val(tbillamnt.Text) - Val(discount.Text)
        netamount.Text = Val(gamount.Text) - Val(insamount.Text)
        ' Setting paidamount fires its TextChanged handler, which calls RefrTotal again in edit
        ' mode. The nested pass computes the same value, so the text does not change again and the
        ' chain stops.
        paidamount.Text = Val(collcash.Text) + Val(collcheq.Text) + Val(collcard.Text)
        remainingamount.Text = Val(netamount.Text) - Val(paidamount.Text)

        ' The card-charge note appears only when both the card amount and MCardChgsPct are
        ' positive. The percentage is rounded to three places and the charge to whole rupees.
        If (Val(collcard.Text)) > 0 And (MCardChgsPct > 0) Then
            txtcardchgs.Text = "To Collect: Credit Card Charges " & Math.Round(MCardChgsPct, 3) & "% : Rs." & Math.Round(Val(collcard.Text) * (calcDiv(MCardChgsPct, 100)), 0)
            txtcardchgs.Visible = True
        Else
            txtcardchgs.Visible = False
        End If

        ' The yyyyMMdd strings sort in date order, so this string comparison checks that the entry
        ' date is on or after the cutoff.
        If Val(consultation.Text) <> 0 And Format(entrydate.Value, "yyyyMMdd") >= "20250101" Then
            srbpct.Text = MSRBPct
            ' If MSRBPct is 0, the four SRB boxes keep their previous values instead of being
            ' reset.
            If Val(srbpct.Text) <> 0 Then
                ' Consultation is treated as tax-inclusive. With 1150 at 15%, 1150/115 = 10 and 10
                ' × 15 = 150, giving 1000 without tax, 150 tax and 1150 with tax.
                mtrdta = calcDiv(Val(consultation.Text), (Val(srbpct.Text) + 100))
                mamntafterpct = Math.Round((mtrdta * Val(srbpct.Text)), 2)

                conswosrb.Text = Val(consultation.Text) - mamntafterpct
                srbamnt.Text = mamntafterpct
                consincsrb.Text = Val(conswosrb.Text) + Val(srbamnt.Text)
            End If
        Else
            conswosrb.Text = 0
            srbpct.Text = 0
            srbamnt.Text = 0
            consincsrb.Text = 0
        End If
        On Error GoTo 0

    End Sub

    Private Sub consultation_TextChanged(sender As Object, e As EventArgs) Handles consultation.TextChanged
        If AddMode < 1 Then Exit Sub
        RefrTotal()

    End Sub

    Private Sub surgery_refr_Click(sender As Object, e As EventArgs) Handles surgery_refr.Click
        BindSurgeryProc()
    End Sub

    Private Sub Test_Refr_Click(sender As Object, e As EventArgs) Handles Test_Refr.Click
        ' RefrTotal has no guard of its own, so this refresh recomputes totals in view mode as
        ' well.
        PopulateGridView()
        RefrTotal()
    End Sub

    Private Sub DataGridView2_CellDoubleClick(sender As Object, e As DataGridViewCellEventArgs) Handles DataGridView2.CellDoubleClick

        If DataGridView2.Rows.Count <= 0 Then Exit Sub
        If e.RowIndex < 0 Then Exit Sub

        Dim vform As ShowCrystal
        Dim pQuery As String
        Dim creport As HMPrntRcptNew

        Me.Cursor = Cursors.AppStarting
        pQuery = "select a.entrydate,a.PaymentMode,a.receiptno,a.mrno,a.patientname,a.drname,a.prevdues,"
        pQuery += "a.consultation,a.facility,a.computerized,a.visual,a.Optical,a.OpticNurve,a.Avastin,"
        pQuery += "a.Surgery_Name,a.DayCare,a.AScan,a.Fundas,a.pentacom,"
        pQuery += "a.total,a.Discount,a.InsAmount,a.NetAmount,a.PaidAmount,isnull(a.Remainingamount,0) as Remainingamount,"
        pQuery += "a.collcash,a.collcheq,a.collcard,a.cheqno,a.cheqbank,a.cardno,a.cardbank,"
        pQuery += "b.tranno,b.trantype,b.trancode,upper(b.trandesc) as trandesc,b.tranamnt "
        pQuery += "from (HMRecMast a "
        pQuery += "left join hmrectran b on b.receiptno=a.receiptno) "
        ' Cell 1 of the clicked row supplies the receipt number. It is compared as a quoted
        ' string, with quotes doubled.
        pQuery += "where a.receiptno='" & Replace(Convert.ToString(DataGridView2.Rows(e.RowIndex).Cells(1).Value), "'", "''") & "'  "
        pQuery += "order by b.trantype,b.trancode "

        dtTable = getdata(dsnCompType, dsnCompStr, pQuery)
        ' The cursor is restored before the message so it does not stay busy after an empty
        ' result.
        If dtTable.Rows.Count <= 0 Then
            Me.Cursor = Cursors.Default
            MsgBox("Data not exist for selected criteria")
            Exit Sub
        End If
        creport = New HMPrntRcptNew
        ' The left join gives one row per transaction line with the header repeated on each. A
        ' receipt with no lines still gives one header row.
        creport.SetDataSource(dtTable)

        Me.Cursor = Cursors.Default

        vform = New ShowCrystal
        With vform
            .CrystalReportViewer1.ReportSource = creport
            ' ShowDialog blocks until the viewer is closed.
            .ShowDialog()
        End With

    End Sub

    Private Sub collcash_TextChanged(sender As Object, e As EventArgs) Handles collcash.TextChanged
        If AddMode < 1 Then Exit Sub
        RefrTotal()

    End Sub

    Private Sub collcheq_TextChanged(sender As Object, e As EventArgs) Handles collcheq.TextChanged
        If AddMode < 1 Then Exit Sub
        RefrTotal()

    End Sub

    Private Sub collcard_TextChanged(sender As Object, e As EventArgs) Handles collcard.TextChanged
        If AddMode < 1 Then Exit Sub
        RefrTotal()

    End Sub

    Private Sub h_appid_Click(sender As Object, e As EventArgs) Handles h_appid.Click
        appid.Text = HelpShow("appid", Me.Name, appid.Text, "appid", "")
        appid.Focus()

    End Sub

    Private Sub appid_KeyDown(sender As Object, e As KeyEventArgs) Handles appid.KeyDown

        If e.KeyCode = Keys.F2 Then
            appid.Text = HelpShow("appid", Me.Name, appid.Text, "appid", "")
            appid.Focus()
        End If

    End Sub

    Private Sub appid_Leave(sender As Object, e As EventArgs) Handles appid.Leave

    End Sub


    Private Sub appid_LostFocus(sender As Object, e As EventArgs) Handles appid.LostFocus

        Dim rsAppointment As DataTable

        If AddMode < 1 Then Exit Sub
        ' A read-only appointment box skips the lookup, so those header fields are not
        ' overwritten.
        If appid.ReadOnly = True Then Exit Sub
        If Val(appid.Text) <= 0 Then Exit Sub

        ' Here mQuery holds only a filter condition for hmgetappointments, not a full SQL
        ' statement.
        mQuery = "appid=" & Val(appid.Text) & ""

        ' Any error from here on resumes at the next line. An empty result jumps past the
        ' assignments and leaves the fields unchanged.
        On Error Resume Next

        rsAppointment = hmgetappointments(mQuery)
        If rsAppointment.Rows.Count < 1 Then GoTo ErrViw

        If IsDBNull(rsAppointment.Rows(0).Item("drname")) Then
        Else
            drname.Text = rsAppointment.Rows(0).Item("drname")
        End If
        If IsDBNull(rsAppointment.Rows(0).Item("mrno")) Then
            ' A null MR number is shown as 0.
            mrno.Text = 0
        Else
            mrno.Text = Trim(rsAppointment.Rows(0).Item("mrno"))
        End If
        If IsDBNull(rsAppointment.Rows(0).Item("patientname")) Then
            patientname.Text = ""
        Else
            patientname.Text = rsAppointment.Rows(0).Item("patientname")
        End If
ErrViw:
        On Error GoTo 0

    End Sub

    Private Sub cmdPrnt_Click(sender As Object, e As EventArgs) Handles cmdPrnt.Click
        ' The print button passes 2 to RefrPrnt, and the preview button below passes 1.
        RefrPrnt(2)

    End Sub

    Private Sub cmdPrvw_Click(sender As Object, e As EventArgs) Handles cmdPrvw.Click
        RefrPrnt(1)

    End Sub

End Class
