' Prints the receipt for the record on the form in one of two ways. RefrPrnt queries the receipt
' tables and hands the rows to one of two Crystal report classes, then either previews or prints.
' cmdPrntNew_Click asks ConvertToHtmlFile for an HTML invoice and shows it in a browser dialog.
' Both paths read the tax numbers from the first adcompany row. The HTML path takes its line items
' from the form-level dtTable that RefrPrnt fills, and its totals and payments from the form's
' text boxes, so RefrPrnt should run for the current receipt before the HTML is built.
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared
Imports CrystalDecisions.ReportSource
Imports System.Text
Partial Public Class HMUpdtREC
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' destout = 1 opens a modal preview, and any other value prints with no preview. The method
    ''' picks between two synthetic taxed consultation lines and the stored transaction lines,
    ''' depending on the test below.
    ''' </summary>
    Private Sub RefrPrnt(ByVal destout As Integer)

        Dim tQuery As String
        Dim dtcompany As DataTable
        Dim ntnnum As String
        ' Both numbers start empty, so if adcompany has no rows or the columns are null, the
        ' report parameters read just "NTN: " and "SNTN: " with nothing after the label.
        ntnnum = "" : Dim gstnnum As String : gstnnum = ""

        tQuery = "select * from adcompany "
        dtcompany = getdata(dsnCompType, dsnCompStr, tQuery)
        ' Only the first adcompany row is used. Any further rows are ignored.
        If dtcompany.Rows.Count > 0 Then
            ' The IsDBNull check comes first because converting DBNull to String for Trim would
            ' raise an InvalidCastException.
            If IsDBNull(dtcompany.Rows(0)("ntnno")) = False Then ntnnum = Trim(dtcompany.Rows(0)("ntnno"))
            If IsDBNull(dtcompany.Rows(0)("GstNo")) = False Then gstnnum = Trim(dtcompany.Rows(0)("GstNo"))
        End If

        ' AppStarting acts as a busy cursor during the queries. Each path below resets it to
        ' Default before any message or report window appears.
        Me.Cursor = Cursors.AppStarting
        ' The taxed layout needs a nonzero consultation, a nonzero SRB amount and an entry date at
        ' or after a fixed cutoff. Format gives yyyyMMdd, so an ordinary string comparison orders
        ' dates correctly. For example, "20241231" sorts below "20250102". If any test fails, the
        ' stored transaction layout is used instead.
        If Val(consultation.Text) <> 0 And Val(srbamnt.Text) <> 0 And Format(entrydate.Value, "yyyyMMdd") >= "20250101" Then
            Dim ptname As String
            ' The patient name is spliced into the SQL as a literal, so single quotes are doubled:
            ' O'Neil becomes O''Neil. The name comes from the form box, not the table, so the
            ' printout shows what is on screen.
            ptname = Replace(Trim(patientname.Text), "'", "''")
            Dim rcptno As String
            ' The receipt number is quoted the same way because it also ends up inside a string
            ' literal in both WHERE clauses.
            rcptno = Replace(receiptno.Text, "'", "''")

            tQuery = ""
            ' Two rows are built from the same HMRecMast row with union all. Row 1 is the
            ' consultation before tax and row 2 is the SRB line. hmrectran is not read on this
            ' path, so other charges on the receipt do not appear as lines.
            tQuery = tQuery & "select * from ("
            ' srbinvno is aliased as receiptno so that the report's receipt-number field shows the
            ' SRB invoice number.
            tQuery = tQuery & "select a.entrydate,a.PaymentMode,a.srbinvno as receiptno,a.mrno,'" & ptname & "' as patientname,a.drname,a.prevdues,"
            tQuery = tQuery & "a.consultation,a.testcharges,a.Surgery_Name,a.DayCare,"
            tQuery = tQuery & "a.total,a.Discount,a.InsAmount,a.NetAmount,a.PaidAmount,isnull(a.Remainingamount,0) as Remainingamount,"
            tQuery = tQuery & "a.collcash,a.collcheq,a.collcard,a.cheqno,a.cheqbank,a.cardno,a.cardbank,"
            ' Val reads leading numeric text and stops at the first other character: "1500" gives
            ' 1500, "1,500" gives 1 and an empty box gives 0. The result is spliced in as a bare
            ' numeric literal.
            tQuery = tQuery & "1 as tranno,'CONSULTANCY' as trantype,'CONS' as trancode,'Consultancy Charges' as trandesc," & Val(conswosrb.Text) & " as tranamnt "
            tQuery = tQuery & "from HMRecMast a "
            tQuery = tQuery & "where a.receiptno='" & rcptno & "'  "
            tQuery = tQuery & "union all "
            tQuery = tQuery & "select a.entrydate,a.PaymentMode,a.srbinvno as receiptno,a.mrno,'" & ptname & "' as patientname,a.drname,a.prevdues,"
            tQuery = tQuery & "a.consultation,a.testcharges,a.Surgery_Name,a.DayCare,"
            tQuery = tQuery & "a.total,a.Discount,a.InsAmount,a.NetAmount,a.PaidAmount,isnull(a.Remainingamount,0) as Remainingamount,"
            tQuery = tQuery & "a.collcash,a.collcheq,a.collcard,a.cheqno,a.cheqbank,a.cardno,a.cardbank,"
            ' In T-SQL, + with a number means numeric addition, so the rate is cast to varchar
            ' first. With srbpct "13" the description becomes "Add: SRB %13". The type and code
            ' match row 1, so only tranno separates the two rows.
            tQuery = tQuery & "2,'CONSULTANCY','CONS','Add: SRB %'+cast(" & Val(srbpct.Text) & " as varchar(20)) as trandesc," & Val(srbamnt.Text) & " as tranamnt "
            tQuery = tQuery & "from HMRecMast a "
            tQuery = tQuery & "where a.receiptno='" & rcptno & "'  "
            ' The union is wrapped in a derived table so that one ORDER BY covers both halves and
            ' can use the aliases. Because trantype and trancode are equal, tranno puts the base
            ' charge (1) before the tax line (2).
            tQuery = tQuery & ") dt order by trantype,trancode,tranno "
            ' The result goes into the form-level dtTable, which ConvertToHtmlFile later reads for
            ' its line rows.
            dtTable = getdata(dsnCompType, dsnCompStr, tQuery)

            Me.Cursor = Cursors.Default
            ' An unknown receipt number returns no rows, so the user gets a message and no report
            ' is created.
            If dtTable.Rows.Count <= 0 Then
                Me.Cursor = Cursors.Default
                MsgBox("Data not exist for selected criteria")
                Exit Sub
            Else
                ' Parameters are set by position, so the index order must match the report's
                ' parameter order. Index 0 gets 0, indexes 1 and 2 get the labelled tax numbers,
                ' and index 3 gets the trimmed cnicno text.
                Dim creport As New HMPrntRcptStax
                creport.SetDataSource(dtTable)
                creport.SetParameterValue(0, 0)
                creport.SetParameterValue(1, "NTN: " & ntnnum)
                creport.SetParameterValue(2, "SNTN: " & gstnnum)
                creport.SetParameterValue(3, Trim(cnicno.Text))

                Me.Cursor = Cursors.Default

                Dim vform As New ShowCrystal
                With vform
                    ' ShowCrystal only hosts the viewer. For direct printing the form is never
                    ' shown, and PrintReport is called on its viewer.
                    .CrystalReportViewer1.ReportSource = creport
                    If destout = 1 Then
                        .ShowDialog()
                    Else
                        .CrystalReportViewer1.PrintReport()
                    End If
                End With
            End If
        Else
            ' Stored layout: each hmrectran line of the receipt is joined to its master row. The
            ' left join keeps the master row even when there are no lines. In that case tranno,
            ' trancode, trandesc and tranamnt come back null, and ConvertToHtmlFile prints blanks
            ' for them.
            tQuery = "select a.entrydate,a.PaymentMode,a.receiptno,a.mrno,a.patientname,a.drname,a.prevdues,"
            tQuery = tQuery & "a.consultation,a.testcharges,"
            tQuery = tQuery & "a.Surgery_Name,a.DayCare,"
            tQuery = tQuery & "a.total,a.Discount,a.InsAmount,a.NetAmount,a.PaidAmount,isnull(a.Remainingamount,0) as Remainingamount,"
            tQuery = tQuery & "a.collcash,a.collcheq,a.collcard,a.cheqno,a.cheqbank,a.cardno,a.cardbank,"
            ' trandesc is upper-cased in SQL here, but not on the taxed path, whose descriptions
            ' keep their literal casing.
            tQuery = tQuery & "b.tranno,b.trantype,b.trancode,upper(b.trandesc) as trandesc,b.tranamnt "
            tQuery = tQuery & "from (HMRecMast a "
            tQuery = tQuery & "left join hmrectran b on b.receiptno=a.receiptno) "
            tQuery = tQuery & "where a.receiptno='" & Replace(receiptno.Text, "'", "''") & "'  "
            ' Only trantype and trancode set the order, so lines that share both come in whatever
            ' order the database returns.
            tQuery = tQuery & "order by b.trantype,b.trancode "

            ' This also replaces dtTable, so the HTML invoice shows these stored lines when this
            ' path was last taken.
            dtTable = getdata(dsnCompType, dsnCompStr, tQuery)

            Me.Cursor = Cursors.Default
            If dtTable.Rows.Count <= 0 Then
                Me.Cursor = Cursors.Default
                MsgBox("Data not exist for selected criteria")
                Exit Sub
            Else
                ' This report gets only parameter 0. The tax numbers read above go unused on this
                ' path.
                Dim creport As New HMPrntRcptNew
                creport.SetDataSource(dtTable)
                creport.SetParameterValue(0, 0)

                Me.Cursor = Cursors.Default

                Dim vform As New ShowCrystal
                With vform
                    .CrystalReportViewer1.ReportSource = creport
                    If destout = 1 Then
                        .ShowDialog()
                    Else
                        .CrystalReportViewer1.PrintReport()
                    End If
                End With
            End If
        End If
    End Sub

    ''' <summary>
    ''' The HTML is built before the dialog opens, and the cursor is reset first so it is normal
    ''' while the modal browser window is up.
    ''' </summary>
    Private Sub cmdPrntNew_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdPrntNew.Click

        Me.Cursor = Cursors.AppStarting
        Dim vform As ShowHTMLRpt
        ' ConvertToHtmlFile returns the markup as a string. Nothing is written to disk, and the
        ' browser control loads it through DocumentText.
        Dim strHTML As String = ConvertToHtmlFile()
        Me.Cursor = Cursors.Default
        vform = New ShowHTMLRpt
        With vform
            .WebBrowser1.DocumentText = strHTML
            .ShowDialog()
        End With

    End Sub

    ''' <summary>
    ''' Builds the whole invoice as one HTML string in top-to-bottom order: tax numbers, title,
    ''' header fields, a four-column item table from dtTable, summary rows from form boxes, then a
    ''' signature line. dtTable must already hold this receipt's rows, which RefrPrnt provides.
    ''' </summary>
    Private Function ConvertToHtmlFile() As String
        Dim htmlBuilder As StringBuilder = New StringBuilder
        Dim i As Integer
        Dim dtcompany As DataTable
        Dim ntnnum As String
        Dim gstnnum As String

        ntnnum = "" : gstnnum = ""

        ' This uses the shared mQuery field rather than a local variable, so any value it held
        ' before is overwritten.
        mQuery = "select * from adcompany "
        dtcompany = getdata(dsnCompType, dsnCompStr, mQuery)
        If dtcompany.Rows.Count > 0 Then
            If IsDBNull(dtcompany.Rows(0)("ntnno")) = False Then ntnnum = Trim(dtcompany.Rows(0)("ntnno"))
            If IsDBNull(dtcompany.Rows(0)("GstNo")) = False Then gstnnum = Trim(dtcompany.Rows(0)("GstNo"))
        End If

        htmlBuilder.Append("<html xmlns='http://www.w3.org/1999/xhtml'>")

        htmlBuilder.Append("<head>")
        htmlBuilder.Append("<title>")
        htmlBuilder.Append("</title>")
        htmlBuilder.Append("<style>")
        htmlBuilder.Append("p.ex1 {")
        htmlBuilder.Append("padding-bottom: 25px;")
        htmlBuilder.Append("padding-left: 25px;")
        htmlBuilder.Append("margin-left: 100px;")
        htmlBuilder.Append("}")
        htmlBuilder.Append("</style>")
        htmlBuilder.Append("</head>")

        htmlBuilder.Append("<body>")
        ' All content sits in one paragraph with class ex1, which takes the padding and left
        ' margin from the style block above.
        htmlBuilder.Append("<p class='ex1'>")
        htmlBuilder.Append("<br />")
        htmlBuilder.Append("<br />")
        htmlBuilder.Append("<br />")
        htmlBuilder.Append("<br />")
        htmlBuilder.Append("<br />")
        htmlBuilder.Append("<br />")
        htmlBuilder.Append("<table align='left' cellpadding='5' cellspacing='0' style='font-size: x-small;'>")
        htmlBuilder.Append("<tr align='left' valign='center'>")
        htmlBuilder.Append("<td align='left' valign='center'>")
        htmlBuilder.Append("<span style='font-size:14px;font-weight:bold;align:left;text-align:left;'>NTN: " & ntnnum & "</span><br>")
        htmlBuilder.Append("</td>")
        htmlBuilder.Append("</tr>")
        htmlBuilder.Append("<tr align='left' valign='center'>")
        htmlBuilder.Append("<td align='left' valign='center'>")
        htmlBuilder.Append("<span style='font-size:14px;font-weight:bold;align:left;text-align:left;'>SNTN: " & gstnnum & "</span><br>")
        htmlBuilder.Append("</td>")
        htmlBuilder.Append("</tr>")
        htmlBuilder.Append("<tr align='left' valign='center'>")
        htmlBuilder.Append("<td colspan='2' align='left' valign='center'>")
        ' The title, and the invoice number below it, follow PanelSRB's visibility on the form.
        ' They do not repeat the amount-and-date test that RefrPrnt uses.
        If PanelSRB.Visible = True Then
            htmlBuilder.Append("<span style='font-size:20px;font-weight:bold;align:left;text-align:left;'>Sind Sales Tax Invoice</span>")
        Else
            htmlBuilder.Append("<span style='font-size:20px;font-weight:bold;align:left;text-align:left;'>Invoice</span>")
        End If

        htmlBuilder.Append("</td>")
        htmlBuilder.Append("</tr>")
        htmlBuilder.Append("</table>")

        ' The header tables are left-aligned and float beside later content, so stacked breaks are
        ' what push each block onto its own visual line.
        htmlBuilder.Append("<br />")
        htmlBuilder.Append("<br />")
        htmlBuilder.Append("<br />")
        htmlBuilder.Append("<br />")
        htmlBuilder.Append("<br />")
        htmlBuilder.Append("<br />")

        htmlBuilder.Append("<table align='left' cellpadding='5' cellspacing='0' style='font-size: x-small;'>")
        htmlBuilder.Append("<tr align='left' valign='top'>")
        htmlBuilder.Append("<td width='80px' align='left' valign='top' >Invoice No. :</td>")
        htmlBuilder.Append("<td width='120px' align='left' valign='top'>")
        If PanelSRB.Visible = True Then
            ' The visible panel selects the SRB invoice number. Otherwise the plain receipt number
            ' is shown.
            htmlBuilder.Append("<strong>" & srbinvno.Text & "</strong>")
        Else
            htmlBuilder.Append("<strong>" & receiptno.Text & "</strong>")
        End If
        htmlBuilder.Append("</td>")
        htmlBuilder.Append("</tr>")
        htmlBuilder.Append("</table>")

        htmlBuilder.Append("<br />")
        htmlBuilder.Append("<br />")

        htmlBuilder.Append("<table align='left' cellpadding='5' cellspacing='0' style='font-size: x-small;'>")
        htmlBuilder.Append("<tr align='left' valign='top'>")
        htmlBuilder.Append("<td width='80px' align='left' valign='top' >Date :</td>")
        htmlBuilder.Append("<td width='120px' align='left' valign='top'>")
        ' The date is shown with the sDtFormatMMM pattern, not the yyyyMMdd form used for the
        ' comparison in RefrPrnt.
        htmlBuilder.Append("<strong>" & Format(entrydate.Value, sDtFormatMMM) & "</strong>")

        htmlBuilder.Append("</td>")
        htmlBuilder.Append("</tr>")
        htmlBuilder.Append("</table>")

        htmlBuilder.Append("<br />")
        htmlBuilder.Append("<br />")

        htmlBuilder.Append("<table align='left' cellpadding='5' cellspacing='0' style='font-size: x-small;'>")
        htmlBuilder.Append("<tr align='left' valign='top'>")
        htmlBuilder.Append("<td width='80px' align='left' valign='top' >M/R Number :</td>")
        htmlBuilder.Append("<td width='100px' align='left' valign='top'>")
        htmlBuilder.Append("<strong>" & mrno.Text & "</strong>")
        htmlBuilder.Append("</td>")
        htmlBuilder.Append("</tr>")
        htmlBuilder.Append("</table>")

        htmlBuilder.Append("<br />")
        htmlBuilder.Append("<br />")

        htmlBuilder.Append("<table align='left' cellpadding='5' cellspacing='0' style='font-size: x-small;'>")
        htmlBuilder.Append("<tr align='left' valign='top'>")
        htmlBuilder.Append("<td width='80px' align='left' valign='top' >Patient Name :</td>")
        htmlBuilder.Append("<td width='200px' align='left' valign='top'>")
        htmlBuilder.Append("<strong>" & patientname.Text & "</strong>")
        htmlBuilder.Append("</td>")
        htmlBuilder.Append("</tr>")
        htmlBuilder.Append("</table>")

        htmlBuilder.Append("<br />")
        htmlBuilder.Append("<br />")

        htmlBuilder.Append("<table align='left' cellpadding='5' cellspacing='0' style='font-size: x-small;'>")
        htmlBuilder.Append("<tr align='left' valign='top'>")
        htmlBuilder.Append("<td width='80px' align='left' valign='top' >Doctor Name :</td>")
        htmlBuilder.Append("<td width='200px' align='left' valign='top'>")
        htmlBuilder.Append("<strong>" & drname.Text & "</strong>")
        htmlBuilder.Append("</td>")
        htmlBuilder.Append("</tr>")
        htmlBuilder.Append("</table>")

        htmlBuilder.Append("<br />")
        htmlBuilder.Append("<br />")

        ' Item table with S.No., Type, Description and Amount columns. The header row uses blue
        ' cell borders like every row that follows.
        htmlBuilder.Append("<table width='70%' left='10%' align='left' border='1px' cellpadding='5' cellspacing='0' ")
        htmlBuilder.Append("style='border: solid 1px Silver; font-size: x-small;'>")

        htmlBuilder.Append("<tr align='center' valign='top'>")
        htmlBuilder.Append("<td width='40px' align='center' valign='top' style='border: solid 1px blue;'>")
        htmlBuilder.Append("S.No.")
        htmlBuilder.Append("</td>")
        htmlBuilder.Append("<td width='80px' align='center' valign='top' style='border: solid 1px blue;'>")
        htmlBuilder.Append("Type")
        htmlBuilder.Append("</td>")
        htmlBuilder.Append("<td width='130px' align='center' valign='top' style='border: solid 1px blue;'>")
        htmlBuilder.Append("Description")
        htmlBuilder.Append("</td>")
        htmlBuilder.Append("<td width='65px' align='center' valign='top' style='border: solid 1px blue;'>")
        htmlBuilder.Append("Amount")
        htmlBuilder.Append("</td>")
        htmlBuilder.Append("</tr>")

        ' Each dtTable row becomes one item row. A null tranno or trancode is written as &nbsp; so
        ' the empty cell still draws its border.
        For i = 0 To dtTable.Rows.Count - 1 Step 1
            htmlBuilder.Append("<tr align='left' valign='top'>")
            htmlBuilder.Append("<td align='right' valign='top' style='border: solid 1px blue;'>")
            If IsDBNull(dtTable.Rows(i)("tranno")) = True Then
                htmlBuilder.Append("&nbsp;")
            Else
                htmlBuilder.Append(dtTable.Rows(i)("tranno"))
            End If
            htmlBuilder.Append("</td>")
            htmlBuilder.Append("<td align='left' valign='top' style='border: solid 1px blue;'>")
            If IsDBNull(dtTable.Rows(i)("trancode")) = True Then
                htmlBuilder.Append("&nbsp;")
            Else
                htmlBuilder.Append(dtTable.Rows(i)("trancode"))
            End If
            htmlBuilder.Append("</td>")
            htmlBuilder.Append("<td align='left' valign='top' style='border: solid 1px blue;'>")
            ' strdesc stays empty for a null description and for one that is blank after trimming.
            Dim strdesc As String = ""
            If IsDBNull(dtTable.Rows(i)("trandesc")) = True Then
            Else
                If Len(Trim(dtTable.Rows(i)("trandesc"))) <= 0 Then
                Else
                    strdesc = Trim(dtTable.Rows(i)("trandesc"))
                End If
            End If
            ' Convert.ToString turns DBNull into an empty string, so a null code simply fails the
            ' match. Every CONS row, including both rows from the taxed query, gets the
            ' before-tax, SRB and inclusive amounts taken from the form boxes.
            If Convert.ToString(dtTable.Rows(i)("trancode")) = "CONS" Then
                strdesc = strdesc & "<br>"
                strdesc = strdesc & "Before Tax Rs. " & Trim(conswosrb.Text) & "<br>"
                strdesc = strdesc & "SRB " & Trim(srbpct.Text) & "% Rs. " & Trim(srbamnt.Text) & "<br>"
                strdesc = strdesc & "Inclusive of Tax Rs. " & Trim(consincsrb.Text)
            End If
            htmlBuilder.Append(strdesc)
            htmlBuilder.Append("</td>")
            htmlBuilder.Append("<td align='right' valign='top' style='border: solid 1px blue;'>")
            ' The "#,#00.00" pattern keeps at least two integer digits: 0 prints as 00.00, 5 as
            ' 05.00 and 1234.5 as 1,234.50.
            If IsDBNull(dtTable.Rows(i)("tranamnt")) = True Then
                htmlBuilder.Append(Format(0, "#,#00.00"))
            Else
                htmlBuilder.Append(Format(Val(dtTable.Rows(i)("tranamnt")), "#,#00.00"))
            End If
            htmlBuilder.Append("</td>")
            htmlBuilder.Append("</tr>")
        Next

        ' Total Dues comes from the tbillamnt box, not from summing the rows above, so the two can
        ' show different figures.
        htmlBuilder.Append("<tr align='center' valign='top'>")
        htmlBuilder.Append("<td align='right' valign='top' style='border: solid 1px blue;'>")
        htmlBuilder.Append("&nbsp;")
        htmlBuilder.Append("</td>")
        htmlBuilder.Append("<td align='left' valign='top' style='border: solid 1px blue;'>")
        htmlBuilder.Append("&nbsp;")
        htmlBuilder.Append("</td>")
        htmlBuilder.Append("<td align='right' valign='top' style='border: solid 1px blue;'>")
        htmlBuilder.Append("<strong>Total Dues : </strong>")
        htmlBuilder.Append("</td>")
        htmlBuilder.Append("<td align='right' valign='top' style='border: solid 1px blue;'>")
        htmlBuilder.Append(Format(Val(tbillamnt.Text), "#,#00.00"))
        htmlBuilder.Append("</td>")
        htmlBuilder.Append("</tr>")

        ' The discount rows appear only for a nonzero discount. They show the discount and then
        ' gamount as the amount after discount.
        If Val(discount.Text) <> 0 Then
            htmlBuilder.Append("<tr align='center' valign='top'>")
            htmlBuilder.Append("<td align='left' valign='top' style='border: solid 1px blue;'>")
            htmlBuilder.Append("&nbsp;")
            htmlBuilder.Append("</td>")
            htmlBuilder.Append("<td align='left' valign='top' style='border: solid 1px blue;'>")
            htmlBuilder.Append("&nbsp;")
            htmlBuilder.Append("</td>")
            htmlBuilder.Append("<td align='right' valign='top' style='border: solid 1px blue;'>")
            htmlBuilder.Append("<strong>Less : Discount : </strong>")
            htmlBuilder.Append("</td>")
            htmlBuilder.Append("<td align='right' valign='top' style='border: solid 1px blue;'>")
            htmlBuilder.Append(Format(Val(discount.Text), "#,#00.00"))
            htmlBuilder.Append("</td>")
            htmlBuilder.Append("</tr>")
            htmlBuilder.Append("<tr align='center' valign='top'>")
            htmlBuilder.Append("<td align='left' valign='top' style='border: solid 1px blue;'>")
            htmlBuilder.Append("&nbsp;")
            htmlBuilder.Append("</td>")
            htmlBuilder.Append("<td align='left' valign='top' style='border: solid 1px blue;'>")
            htmlBuilder.Append("&nbsp;")
            htmlBuilder.Append("</td>")
            htmlBuilder.Append("<td align='right' valign='top' style='border: solid 1px blue;'>")
            htmlBuilder.Append("<strong>Dues After Discount: </strong>")
            htmlBuilder.Append("</td>")
            htmlBuilder.Append("<td align='right' valign='top' style='border: solid 1px blue;'>")
            htmlBuilder.Append(Format(Val(gamount.Text), "#,#00.00"))
            htmlBuilder.Append("</td>")
            htmlBuilder.Append("</tr>")
        End If

        ' The insurance rows appear only for a nonzero insurance amount. They show that amount and
        ' then netamount as the amount still due.
        If Val(insamount.Text) <> 0 Then
            htmlBuilder.Append("<tr align='center' valign='top'>")
            htmlBuilder.Append("<td align='left' valign='top' style='border: solid 1px blue;'>")
            htmlBuilder.Append("&nbsp;")
            htmlBuilder.Append("</td>")
            htmlBuilder.Append("<td align='left' valign='top' style='border: solid 1px blue;'>")
            htmlBuilder.Append("&nbsp;")
            htmlBuilder.Append("</td>")
            htmlBuilder.Append("<td align='right' valign='top' style='border: solid 1px blue;'>")
            htmlBuilder.Append("<strong>Less : Insurance : </strong>")
            htmlBuilder.Append("</td>")
            htmlBuilder.Append("<td align='right' valign='top' style='border: solid 1px blue;'>")
            htmlBuilder.Append(Format(Val(insamount.Text), "#,#00.00"))
            htmlBuilder.Append("</td>")
            htmlBuilder.Append("</tr>")
            htmlBuilder.Append("<tr align='center' valign='top'>")
            htmlBuilder.Append("<td align='left' valign='top' style='border: solid 1px blue;'>")
            htmlBuilder.Append("&nbsp;")
            htmlBuilder.Append("</td>")
            htmlBuilder.Append("<td align='left' valign='top' style='border: solid 1px blue;'>")
            htmlBuilder.Append("&nbsp;")
            htmlBuilder.Append("</td>")
            htmlBuilder.Append("<td align='right' valign='top' style='border: solid 1px blue;'>")
            htmlBuilder.Append("<strong>Dues After Insurance: </strong>")
            htmlBuilder.Append("</td>")
            htmlBuilder.Append("<td align='right' valign='top' style='border: solid 1px blue;'>")
            htmlBuilder.Append(Format(Val(netamount.Text), "#,#00.00"))
            htmlBuilder.Append("</td>")
            htmlBuilder.Append("</tr>")
        End If

        ' The payment block only appears when something was paid. Each payment method starts a row
        ' with three cells. A later method first fills and closes the row left open by one before
        ' it, if any. The total paid fills the fourth cell of the last row opened.
        If Val(paidamount.Text) <> 0 Then
            ' This label row is complete on its own, with empty third and fourth cells. It is
            ' closed before any method row opens.
            htmlBuilder.Append("<tr align='center' valign='top'>")
            htmlBuilder.Append("<td align='left' valign='top' style='border: solid 1px blue;'>")
            htmlBuilder.Append("&nbsp;")
            htmlBuilder.Append("</td>")
            htmlBuilder.Append("<td align='right' valign='top' style='border: solid 1px blue;'>")
            htmlBuilder.Append("<strong>Less : Payment Received : </strong>")
            htmlBuilder.Append("</td>")
            htmlBuilder.Append("<td align='left' valign='top' style='border: solid 1px blue;'>")
            htmlBuilder.Append("</td>")
            htmlBuilder.Append("<td align='right' valign='top' style='border: solid 1px blue;'>")
            htmlBuilder.Append("</td>")
            htmlBuilder.Append("</tr>")
            ' Cash row: it is left open after its third cell for a later method or the paid total
            ' to close.
            If Val(collcash.Text) <> 0 Then
                htmlBuilder.Append("<tr align='center' valign='top'>")
                htmlBuilder.Append("<td align='left' valign='top' style='border: solid 1px blue;'>")
                htmlBuilder.Append("&nbsp;")
                htmlBuilder.Append("</td>")
                htmlBuilder.Append("<td align='left' valign='top' style='border: solid 1px blue;'>")
                htmlBuilder.Append("&nbsp;")
                htmlBuilder.Append("</td>")
                htmlBuilder.Append("<td align='center' valign='top' style='border: solid 1px blue;'>")
                htmlBuilder.Append("<label style='float: left; width:100px'><strong>Cash Received: </strong></label>")
                htmlBuilder.Append("<label style='float: right; width:40px'>" & Format(Val(collcash.Text), "#,#00.00") & "</label>")
                htmlBuilder.Append("</td>")
            End If
            If Val(collcheq.Text) <> 0 Then
                ' If the cash row is still open, it gets an &nbsp; fourth cell and is closed
                ' before the cheque row starts.
                If Val(collcash.Text) <> 0 Then
                    htmlBuilder.Append("<td align='right' valign='top' style='border: solid 1px blue;'>")
                    htmlBuilder.Append("&nbsp;")
                    htmlBuilder.Append("</td>")
                    htmlBuilder.Append("</tr>")
                End If
                htmlBuilder.Append("<tr align='center' valign='top'>")
                htmlBuilder.Append("<td align='left' valign='top' style='border: solid 1px blue;'>")
                htmlBuilder.Append("&nbsp;")
                htmlBuilder.Append("</td>")
                htmlBuilder.Append("<td align='left' valign='top' style='border: solid 1px blue;'>")
                htmlBuilder.Append("&nbsp;")
                htmlBuilder.Append("</td>")
                htmlBuilder.Append("<td align='center' valign='top' style='border: solid 1px blue;'>")
                htmlBuilder.Append("<label style='float: left; width:100px'><strong>Cheque: " & Trim(cheqno.Text) & " : </strong></label>")
                htmlBuilder.Append("<label style='float: right; width:40px'>" & Format(Val(collcheq.Text), "#,#00.00") & "</label>")
                htmlBuilder.Append("</td>")
            End If
            If Val(collcard.Text) <> 0 Then
                ' Trace with cash 500, cheque 0 and card 300: the cash row is still open, so it
                ' gets &nbsp; and closes, and the card row then opens.
                If Val(collcash.Text) <> 0 Or Val(collcheq.Text) <> 0 Then
                    htmlBuilder.Append("<td align='right' valign='top' style='border: solid 1px blue;'>")
                    htmlBuilder.Append("&nbsp;")
                    htmlBuilder.Append("</td>")
                    htmlBuilder.Append("</tr>")
                End If
                htmlBuilder.Append("<tr align='center' valign='top'>")
                htmlBuilder.Append("<td align='left' valign='top' style='border: solid 1px blue;'>")
                htmlBuilder.Append("&nbsp;")
                htmlBuilder.Append("</td>")
                htmlBuilder.Append("<td align='left' valign='top' style='border: solid 1px blue;'>")
                htmlBuilder.Append("&nbsp;")
                htmlBuilder.Append("</td>")
                htmlBuilder.Append("<td align='center' valign='top' style='border: solid 1px blue;'>")
                htmlBuilder.Append("<label style='float: left; width:100px'><strong>C/Card: " & Trim(cardno.Text) & " : </strong></label>")
                htmlBuilder.Append("<label style='float: right; width:40px'>" & Format(Val(collcard.Text), "#,#00.00") & "</label>")
                htmlBuilder.Append("</td>")
            End If
            ' The paid total closes the last row opened. In the trace above, the card row ends
            ' with 800.00 when the paid amount is 800.
            htmlBuilder.Append("<td align='right' valign='top' style='border: solid 1px blue;'>")
            htmlBuilder.Append(Format(Val(paidamount.Text), "#,#00.00"))
            htmlBuilder.Append("</td>")
            htmlBuilder.Append("</tr>")
        End If

        htmlBuilder.Append("<tr align='center' valign='top'>")
        htmlBuilder.Append("<td align='left' valign='top' style='border: solid 1px blue;'>")
        htmlBuilder.Append("&nbsp;")
        htmlBuilder.Append("</td>")
        htmlBuilder.Append("<td align='left' valign='top' style='border: solid 1px blue;'>")
        htmlBuilder.Append("&nbsp;")
        htmlBuilder.Append("</td>")
        htmlBuilder.Append("<td align='right' valign='top' style='border: solid 1px blue;'>")
        htmlBuilder.Append("<strong>Balance Dues : </strong>")
        htmlBuilder.Append("</td>")
        htmlBuilder.Append("<td align='right' valign='top' style='border: solid 1px blue;'>")
        ' The balance comes from the remainingamount box and is not worked out from the figures
        ' shown above.
        htmlBuilder.Append(Format(Val(remainingamount.Text), "#,#00.00"))
        htmlBuilder.Append("</td>")
        htmlBuilder.Append("</tr>")
        htmlBuilder.Append("</table>")

        ' The loop runs Rows.Count + 16 times because both ends are inclusive. With 2 item rows it
        ' adds 18 breaks, so the signature drops further as the item list grows.
        For i = 0 To dtTable.Rows.Count + 15 Step 1
            htmlBuilder.Append("<br />")
        Next

        ' Ten more fixed breaks add space between the table and the signature line.
        htmlBuilder.Append("<br />")
        htmlBuilder.Append("<br />")
        htmlBuilder.Append("<br />")
        htmlBuilder.Append("<br />")
        htmlBuilder.Append("<br />")
        htmlBuilder.Append("<br />")
        htmlBuilder.Append("<br />")
        htmlBuilder.Append("<br />")
        htmlBuilder.Append("<br />")
        htmlBuilder.Append("<br />")

        ' The signature block is a one-column table with a horizontal rule above the word
        ' Signature.
        htmlBuilder.Append("<table align='left' cellpadding='5' cellspacing='0' style='font-size: small;'>")
        htmlBuilder.Append("<tr align='left' valign='top'>")
        htmlBuilder.Append("<td width='150px' align='left' valign='top' ><hr style='border: 1px solid black;'/></td>")
        htmlBuilder.Append("</tr>")

        htmlBuilder.Append("<tr align='left' valign='top'>")
        htmlBuilder.Append("<td width='150px' align='left' valign='top' >Signature</td>")
        htmlBuilder.Append("</tr>")

        htmlBuilder.Append("</table>")

        ' These close the ex1 paragraph, the body and the document opened at the top.
        htmlBuilder.Append("</p>")
        htmlBuilder.Append("</body>")
        htmlBuilder.Append("</html>")

        ' The caller hands this string straight to the WebBrowser as its DocumentText.
        Return htmlBuilder.ToString
    End Function

End Class
