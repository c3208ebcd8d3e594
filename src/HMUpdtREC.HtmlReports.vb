' Builds two printable HTML pages from the form's current values: a sales tax invoice and a
' prescription sheet. It also holds a few of the form's event handlers. Each builder first reads
' the first row of adcompany for the ntnno and GstNo values, then appends markup piece by piece to
' a StringBuilder and returns the finished string. The invoice takes its line items from the
' form's dtTable and its totals and payment split from the amount text boxes, printing each figure
' as it stands rather than recomputing it. cmdPrntPS_Click builds the prescription sheet and shows
' it in a modal ShowHTMLRpt window.
Imports System.Data.OleDb
Imports System.Data.SqlClient
Imports MySql.Data.MySqlClient
Imports System.Text
Partial Public Class HMUpdtREC
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Returns the whole invoice as one HTML string. It needs dtTable to hold the line items with
    ''' the columns tranno, trancode, trandesc and tranamnt. It also reads the form's boxes for
    ''' invoice number, date, patient, doctor, tax breakdown and amounts. Amount boxes are parsed
    ''' with Val, which reads only leading numeric characters, so an empty box counts as 0 and a box
    ''' showing 1,200 counts as 1.
    ''' </summary>
    Private Function ConvertToHtmlFileStax() As String
        Dim dtComp As DataTable
        Dim m_gstno As String
        Dim m_ntnno As String
        Dim m_sb As StringBuilder
        m_sb = New StringBuilder()
        m_ntnno = ""
        m_gstno = ""

        ' mQuery is a form-level field, so this assignment replaces whatever query text it held
        ' before the call.
        mQuery = "select * from adcompany "
        dtComp = DBFunctions.getdata(DBFunctions.dsnCompType, DBFunctions.dsnCompStr, mQuery)
        Dim m_row As Integer
        Dim m_desc As String
        Dim m_br As Integer
        ' When adcompany has no rows the Then branch does nothing, and both tax numbers print as
        ' empty text after their labels. When there are several rows, only the first is read.
        If dtComp.Rows.Count <= 0 Then
        Else
            If IsDBNull(dtComp.Rows(0).Item("ntnno")) = False Then
                m_ntnno = Trim(dtComp.Rows(0).Item("ntnno"))
            End If
            If IsDBNull(dtComp.Rows(0).Item("GstNo")) = False Then
                m_gstno = Trim(dtComp.Rows(0).Item("GstNo"))
            End If
        End If

        ' The ex1 class shifts the whole body right by a 100px margin plus 25px padding, and the
        ' six breaks below push the first table down the page.
        m_sb.Append("<html xmlns='http://www.w3.org/1999/xhtml'>")
        m_sb.Append("<head>")
        m_sb.Append("<title>")
        m_sb.Append("</title>")
        m_sb.Append("<style>")
        m_sb.Append("p.ex1 {")
        m_sb.Append("padding-bottom: 25px;")
        m_sb.Append("padding-left: 25px;")
        m_sb.Append("margin-left: 100px;")
        m_sb.Append("}")
        m_sb.Append("</style>")
        m_sb.Append("</head>")
        m_sb.Append("<body>")
        m_sb.Append("<p class='ex1'>")
        m_sb.Append("<br />")
        m_sb.Append("<br />")
        m_sb.Append("<br />")
        m_sb.Append("<br />")
        m_sb.Append("<br />")
        m_sb.Append("<br />")

        'COMPANY TAX NUMBERS
        m_sb.Append("<table align='left' cellpadding='5' cellspacing='0' style='font-size: x-small;'>")
        ' The ntnno value is printed after the NTN label and the GstNo value after the SNTN label,
        ' each in its own row.
        m_sb.Append("<tr align='left' valign='center'>")
        m_sb.Append("<td align='left' valign='center'>")
        m_sb.Append("<span style='font-size:14px;font-weight:bold;align:left;text-align:left;'>NTN: " & m_ntnno & "</span><br>")
        m_sb.Append("</td>")
        m_sb.Append("</tr>")
        m_sb.Append("<tr align='left' valign='center'>")
        m_sb.Append("<td align='left' valign='center'>")
        m_sb.Append("<span style='font-size:14px;font-weight:bold;align:left;text-align:left;'>SNTN: " & m_gstno & "</span><br>")
        m_sb.Append("</td>")
        m_sb.Append("</tr>")
        ' This title row spans two columns and centres the fixed invoice title under the two tax
        ' number rows.
        m_sb.Append("<tr align='center' valign='center'>")
        m_sb.Append("<td colspan='2' align='center' valign='center'>")
        m_sb.Append("<span style='font-size:16px;font-weight:bold;align:center;text-align:center;'>Sind Sales Tax Invoice</span>")
        m_sb.Append("</td>")
        m_sb.Append("</tr>")
        m_sb.Append("</table>")
        ' The tables are declared with align='left', so these runs of breaks are what place the
        ' next table below the previous one.
        m_sb.Append("<br />")
        m_sb.Append("<br />")
        m_sb.Append("<br />")
        m_sb.Append("<br />")
        m_sb.Append("<br />")
        m_sb.Append("<br />")

        'INVOICE AND PATIENT DETAILS
        m_sb.Append("<table align='left' cellpadding='5' cellspacing='0' style='font-size: x-small;'>")
        ' The invoice details grid has four columns: labels in the first and third, bold values in
        ' the second and fourth. Unused slots hold &nbsp; so that their blue borders still draw.
        m_sb.Append("<tr align='left' valign='center'>")
        m_sb.Append("<td width='100px' align='left' valign='center' style='border: solid 1px blue;'>")
        m_sb.Append("Invoice No.")
        m_sb.Append("</td>")
        m_sb.Append("<td width='250px' align='left' valign='center' style='border: solid 1px blue;font-size:9px;'>")
        m_sb.Append("<strong>" & srbinvno.Text & "</strong>")
        m_sb.Append("</td>")
        m_sb.Append("<td width='70px' align='left' valign='center' style='border: solid 1px blue;'>")
        m_sb.Append("Date")
        m_sb.Append("</td>")
        m_sb.Append("<td width='120px' align='left' valign='center' style='border: solid 1px blue;'>")
        ' The date picker value is printed as a two-digit day, a three-letter month and a
        ' four-digit year, separated by hyphens.
        m_sb.Append("<strong>" & Format(entrydate.Value, "dd-MMM-yyyy") & "</strong>")
        m_sb.Append("</td>")
        m_sb.Append("</tr>")
        m_sb.Append("<tr align='left' valign='center'>")
        m_sb.Append("<td align='left' valign='center' style='border: solid 1px blue;'>")
        m_sb.Append("M/R Number")
        m_sb.Append("</td>")
        m_sb.Append("<td align='left' valign='center' style='border: solid 1px blue;font-size:9px;'>")
        m_sb.Append("<strong>" & mrno.Text & "</strong>")
        m_sb.Append("</td>")
        m_sb.Append("<td align='left' valign='center' style='border: solid 1px blue;'>")
        m_sb.Append("&nbsp;")
        m_sb.Append("</td>")
        m_sb.Append("<td align='left' valign='center' style='border: solid 1px blue;'>")
        m_sb.Append("&nbsp;")
        m_sb.Append("</td>")
        m_sb.Append("</tr>")
        m_sb.Append("<tr align='left' valign='center'>")
        m_sb.Append("<td align='left' valign='center' style='border: solid 1px blue;'>")
        m_sb.Append("Patient Name")
        m_sb.Append("</td>")
        m_sb.Append("<td align='left' valign='center' style='border: solid 1px blue;font-size:9px;'>")
        m_sb.Append("<strong>" & patientname.Text & "</strong>")
        m_sb.Append("</td>")
        m_sb.Append("<td align='left' valign='center' style='border: solid 1px blue;'>")
        m_sb.Append("CNIC")
        m_sb.Append("</td>")
        m_sb.Append("<td align='left' valign='center' style='border: solid 1px blue;'>")
        m_sb.Append("<strong>" & cnicno.Text & "</strong>")
        m_sb.Append("</td>")
        m_sb.Append("</tr>")
        m_sb.Append("<tr align='left' valign='center'>")
        m_sb.Append("<td align='left' valign='center' style='border: solid 1px blue;'>")
        m_sb.Append("Doctor Name")
        m_sb.Append("</td>")
        m_sb.Append("<td align='left' valign='center' style='border: solid 1px blue;font-size:9px;'>")
        m_sb.Append("<strong>" & drname.Text & "</strong>")
        m_sb.Append("</td>")
        m_sb.Append("<td align='left' valign='center' style='border: solid 1px blue;'>")
        m_sb.Append("&nbsp;")
        m_sb.Append("</td>")
        m_sb.Append("<td align='left' valign='center' style='border: solid 1px blue;'>")
        m_sb.Append("&nbsp;")
        m_sb.Append("</td>")
        m_sb.Append("</tr>")
        m_sb.Append("</table>")
        m_sb.Append("<br />")
        m_sb.Append("<br />")
        m_sb.Append("<br />")
        m_sb.Append("<br />")
        m_sb.Append("<br />")
        m_sb.Append("<br />")
        m_sb.Append("<br />")
        m_sb.Append("<br />")

        'TRANSACTION DETAILS
        m_sb.Append("<table width='70%' left='10%' align='left' cellpadding='5' cellspacing='0' style='border:solid 1px Silver;font-size:x-small;'>")
        ' This is the header row of the four-column line-item table. The loop rows and every
        ' totals row below keep to these same four cells, so the borders line up.
        m_sb.Append("<tr align='left' valign='top'>")
        m_sb.Append("<td width='40px' align='center' valign='top' style='border: solid 1px blue;'>")
        m_sb.Append("S.No.")
        m_sb.Append("</td>")
        m_sb.Append("<td width='80px' align='center' valign='top' style='border: solid 1px blue;'>")
        m_sb.Append("Type")
        m_sb.Append("</td>")
        m_sb.Append("<td width='130px' align='center' valign='top' style='border: solid 1px blue;'>")
        m_sb.Append("Description")
        m_sb.Append("</td>")
        m_sb.Append("<td width='65px' align='center' valign='top' style='border: solid 1px blue;'>")
        m_sb.Append("Amount")
        m_sb.Append("</td>")
        m_sb.Append("</tr>")
        ' Prints one table row per dtTable row. The columns tranno, trancode, trandesc and
        ' tranamnt must exist, or Item throws. Null cells print as &nbsp;, which keeps the cell
        ' borders drawn.
        For m_row = 0 To dtTable.Rows.Count - 1
            m_sb.Append("<tr align='left' valign='top'>")
            m_sb.Append("<td align='right' valign='top' style='border: solid 1px blue;'>")
            If IsDBNull(dtTable.Rows(m_row).Item("tranno")) Then
                m_sb.Append("&nbsp;")
            Else
                ' Append receives the raw cell object, so the number is printed in its default
                ' string form with no formatting.
                m_sb.Append(dtTable.Rows(m_row).Item("tranno"))
            End If
            m_sb.Append("</td>")
            m_sb.Append("<td align='left' valign='top' style='border: solid 1px blue;'>")
            If IsDBNull(dtTable.Rows(m_row).Item("trancode")) Then
                m_sb.Append("&nbsp;")
            Else
                m_sb.Append(dtTable.Rows(m_row).Item("trancode"))
            End If
            m_sb.Append("</td>")
            m_sb.Append("<td align='left' valign='top' style='border: solid 1px blue;'>")
            If IsDBNull(dtTable.Rows(m_row).Item("trandesc")) Then
                m_sb.Append("&nbsp;")
            Else
                ' A blank or whitespace-only description prints &nbsp;. In that case the CONS
                ' breakdown is not added, even when the row is a CONS row.
                If Len(Trim(dtTable.Rows(m_row).Item("trandesc"))) <= 0 Then
                    m_sb.Append("&nbsp;")
                Else
                    ' m_desc is shared across loop passes but is reassigned here before each use,
                    ' so no text carries over from an earlier row.
                    m_desc = dtTable.Rows(m_row).Item("trandesc")
                    ' Convert.ToString turns a null trancode into an empty string, so rows without
                    ' a code never get the breakdown. For a CONS row with conswosrb 1000, srbpct
                    ' 13, srbamnt 130 and consincsrb 1130, the cell shows the description followed
                    ' by Before Tax Rs. 1000, SRB 13% Rs. 130 and Inclusive of Tax Rs. 1130 on
                    ' separate lines. These figures are copied from the boxes, not calculated.
                    If Convert.ToString(dtTable.Rows(m_row).Item("trancode")) = "CONS" Then
                        m_desc &= "<br>"
                        m_desc = m_desc & "Before Tax Rs. " & Trim(conswosrb.Text) & "<br>"
                        m_desc = m_desc & "SRB " & Trim(srbpct.Text) & "% Rs. " & Trim(srbamnt.Text) & "<br>"
                        m_desc = m_desc & "Inclusive of Tax Rs. " & Trim(consincsrb.Text)
                    End If
                    m_sb.Append(m_desc)
                End If
            End If
            m_sb.Append("</td>")
            m_sb.Append("<td align='right' valign='top' style='border: solid 1px blue;'>")
            If IsDBNull(dtTable.Rows(m_row).Item("tranamnt")) Then
                ' A null amount prints as 00.00, because the pattern #,#00.00 always shows at
                ' least two integer digits. For example, 5 prints as 05.00 and 1234.5 prints as
                ' 1,234.50.
                m_sb.Append(Format(0, "#,#00.00"))
            Else
                m_sb.Append(Format(Val(dtTable.Rows(m_row).Item("tranamnt")), "#,#00.00"))
            End If
            m_sb.Append("</td>")
            m_sb.Append("</tr>")
        Next

        'TOTALS
        m_sb.Append("<tr align='left' valign='top'>")
        ' Total Dues is read from tbillamnt rather than summed from the tranamnt cells. It
        ' therefore agrees with the rows above only when the form keeps the two in step.
        m_sb.Append("<td align='right' valign='top' style='border: solid 1px blue;'>")
        m_sb.Append("&nbsp;")
        m_sb.Append("</td>")
        m_sb.Append("<td align='left' valign='top' style='border: solid 1px blue;'>")
        m_sb.Append("&nbsp;")
        m_sb.Append("</td>")
        m_sb.Append("<td align='right' valign='top' style='border: solid 1px blue;'>")
        m_sb.Append("<strong>Total Dues : </strong>")
        m_sb.Append("</td>")
        m_sb.Append("<td align='right' valign='top' style='border: solid 1px blue;'>")
        m_sb.Append(Format(Val(tbillamnt.Text), "#,#00.00"))
        m_sb.Append("</td>")
        m_sb.Append("</tr>")
        ' The discount pair of rows is printed only when the discount is nonzero, which includes
        ' negative values. The Dues After Discount figure is read from gamount rather than
        ' computed here.
        If Val(discount.Text) <> 0 Then
            m_sb.Append("<tr align='left' valign='top'>")
            m_sb.Append("<td align='left' valign='top' style='border: solid 1px blue;'>")
            m_sb.Append("&nbsp;")
            m_sb.Append("</td>")
            m_sb.Append("<td align='left' valign='top' style='border: solid 1px blue;'>")
            m_sb.Append("&nbsp;")
            m_sb.Append("</td>")
            m_sb.Append("<td align='right' valign='top' style='border: solid 1px blue;'>")
            m_sb.Append("<strong>Less : Discount : </strong>")
            m_sb.Append("</td>")
            m_sb.Append("<td align='right' valign='top' style='border: solid 1px blue;'>")
            m_sb.Append(Format(Val(discount.Text), "#,#00.00"))
            m_sb.Append("</td>")
            m_sb.Append("</tr>")
            m_sb.Append("<tr align='left' valign='top'>")
            m_sb.Append("<td align='left' valign='top' style='border: solid 1px blue;'>")
            m_sb.Append("&nbsp;")
            m_sb.Append("</td>")
            m_sb.Append("<td align='left' valign='top' style='border: solid 1px blue;'>")
            m_sb.Append("&nbsp;")
            m_sb.Append("</td>")
            m_sb.Append("<td align='right' valign='top' style='border: solid 1px blue;'>")
            m_sb.Append("<strong>Dues After Discount: </strong>")
            m_sb.Append("</td>")
            m_sb.Append("<td align='right' valign='top' style='border: solid 1px blue;'>")
            m_sb.Append(Format(Val(gamount.Text), "#,#00.00"))
            m_sb.Append("</td>")
            m_sb.Append("</tr>")
        End If
        ' Insurance follows the same pattern: the rows appear only when insamount is nonzero, and
        ' the remaining dues come from netamount. The discount and insurance blocks are
        ' independent, so an invoice shows neither, one or both pairs, with discount always first.
        If Val(insamount.Text) <> 0 Then
            m_sb.Append("<tr align='left' valign='top'>")
            m_sb.Append("<td align='left' valign='top' style='border: solid 1px blue;'>")
            m_sb.Append("&nbsp;")
            m_sb.Append("</td>")
            m_sb.Append("<td align='left' valign='top' style='border: solid 1px blue;'>")
            m_sb.Append("&nbsp;")
            m_sb.Append("</td>")
            m_sb.Append("<td align='right' valign='top' style='border: solid 1px blue;'>")
            m_sb.Append("<strong>Less : Insurance : </strong>")
            m_sb.Append("</td>")
            m_sb.Append("<td align='right' valign='top' style='border: solid 1px blue;'>")
            m_sb.Append(Format(Val(insamount.Text), "#,#00.00"))
            m_sb.Append("</td>")
            m_sb.Append("</tr>")
            m_sb.Append("<tr align='left' valign='top'>")
            m_sb.Append("<td align='left' valign='top' style='border: solid 1px blue;'>")
            m_sb.Append("&nbsp;")
            m_sb.Append("</td>")
            m_sb.Append("<td align='left' valign='top' style='border: solid 1px blue;'>")
            m_sb.Append("&nbsp;")
            m_sb.Append("</td>")
            m_sb.Append("<td align='right' valign='top' style='border: solid 1px blue;'>")
            m_sb.Append("<strong>Dues After Insurance: </strong>")
            m_sb.Append("</td>")
            m_sb.Append("<td align='right' valign='top' style='border: solid 1px blue;'>")
            m_sb.Append(Format(Val(netamount.Text), "#,#00.00"))
            m_sb.Append("</td>")
            m_sb.Append("</tr>")
        End If
        ' The payment rows are assembled across these blocks, and their order matters. Cash opens
        ' a row with three cells. Each later method first closes the open row, if an earlier
        ' method opened one, with an empty fourth cell, then opens its own row. The paid total
        ' below fills the fourth cell of whichever row is still open.
        If Val(paidamount.Text) <> 0 Then
            ' This header row, labelled Payment Received, has an empty amount cell and is printed
            ' only when paidamount is nonzero. The method rows follow it.
            m_sb.Append("<tr align='left' valign='top'>")
            m_sb.Append("<td align='left' valign='top' style='border: solid 1px blue;'>")
            m_sb.Append("&nbsp;")
            m_sb.Append("</td>")
            m_sb.Append("<td align='right' valign='top' style='border: solid 1px blue;'>")
            m_sb.Append("<strong>Less:</strong>")
            m_sb.Append("</td>")
            m_sb.Append("<td align='left' valign='top' style='border: solid 1px blue;'>")
            m_sb.Append("<strong>Payment Received : </strong>")
            m_sb.Append("</td>")
            m_sb.Append("<td align='right' valign='top' style='border: solid 1px blue;'>")
            m_sb.Append("</td>")
            m_sb.Append("</tr>")
            ' The cash row gets three cells and is left open so that a later block or the paid
            ' total can supply the fourth. Example: with cash 500, card 300, no cheque and
            ' paidamount 800, the cash row is closed with an empty cell and the card row's fourth
            ' cell shows 800.
            If Val(collcash.Text) <> 0 Then
                m_sb.Append("<tr align='left' valign='top'>")
                m_sb.Append("<td align='left' valign='top' style='border: solid 1px blue;'>")
                m_sb.Append("&nbsp;")
                m_sb.Append("</td>")
                m_sb.Append("<td align='left' valign='top' style='border: solid 1px blue;'>")
                m_sb.Append("&nbsp;")
                m_sb.Append("</td>")
                m_sb.Append("<td align='center' valign='top' style='border: solid 1px blue;'>")
                m_sb.Append("<label style='float: left; width:100px'><strong>Cash Received: </strong></label>")
                m_sb.Append("<label style='float: right; width:40px'>" & Format(Val(collcash.Text), "#,#00.00") & "</label>")
                m_sb.Append("</td>")
            End If
            ' Closes the cash row, if there is one, with an empty amount cell, then opens the
            ' cheque row. The cheque number appears inside the label.
            If Val(collcheq.Text) <> 0 Then
                ' This repeats the cash test from the block above, because a cash row is still
                ' open exactly when that block printed one.
                If Val(collcash.Text) <> 0 Then
                    m_sb.Append("<td align='right' valign='top' style='border: solid 1px blue;'>")
                    m_sb.Append("&nbsp;")
                    m_sb.Append("</td>")
                    m_sb.Append("</tr>")
                End If
                m_sb.Append("<tr align='center' valign='top'>")
                m_sb.Append("<td align='left' valign='top' style='border: solid 1px blue;'>")
                m_sb.Append("&nbsp;")
                m_sb.Append("</td>")
                m_sb.Append("<td align='left' valign='top' style='border: solid 1px blue;'>")
                m_sb.Append("&nbsp;")
                m_sb.Append("</td>")
                m_sb.Append("<td align='center' valign='top' style='border: solid 1px blue;'>")
                m_sb.Append("<label style='float: left; width:100px'><strong>Cheque: " & Trim(cheqno.Text) & " : </strong></label>")
                m_sb.Append("<label style='float: right; width:40px'>" & Format(Val(collcheq.Text), "#,#00.00") & "</label>")
                m_sb.Append("</td>")
            End If
            ' Closes an open cash or cheque row the same way, then opens the card row showing the
            ' text from cardno.
            If Val(collcard.Text) <> 0 Then
                ' A row is open here when either cash or cheque printed one. Since the cheque
                ' block already closes a cash row, at most one row needs closing at this point.
                If Val(collcash.Text) <> 0 Or Val(collcheq.Text) <> 0 Then
                    m_sb.Append("<td align='right' valign='top' style='border: solid 1px blue;'>")
                    m_sb.Append("&nbsp;")
                    m_sb.Append("</td>")
                    m_sb.Append("</tr>")
                End If
                m_sb.Append("<tr align='center' valign='top'>")
                m_sb.Append("<td align='left' valign='top' style='border: solid 1px blue;'>")
                m_sb.Append("&nbsp;")
                m_sb.Append("</td>")
                m_sb.Append("<td align='left' valign='top' style='border: solid 1px blue;'>")
                m_sb.Append("&nbsp;")
                m_sb.Append("</td>")
                m_sb.Append("<td align='center' valign='top' style='border: solid 1px blue;'>")
                m_sb.Append("<label style='float: left; width:100px'><strong>C/Card: " & Trim(cardno.Text) & " : </strong></label>")
                m_sb.Append("<label style='float: right; width:40px'>" & Format(Val(collcard.Text), "#,#00.00") & "</label>")
                m_sb.Append("</td>")
            End If
            ' Fills the fourth cell of the last open method row with paidamount. As a result, the
            ' paid total appears beside the last payment method listed, not on the Payment
            ' Received header row.
            m_sb.Append("<td align='right' valign='top' style='border: solid 1px blue;'>")
            m_sb.Append(Format(Val(paidamount.Text), "#,#00.00"))
            m_sb.Append("</td>")
            m_sb.Append("</tr>")
        End If
        ' The Balance Dues row is always printed, using remainingamount whatever payments were
        ' shown, and the line-item table ends after it.
        m_sb.Append("<tr align='left' valign='top'>")
        m_sb.Append("<td align='left' valign='top' style='border: solid 1px blue;'>")
        m_sb.Append("&nbsp;")
        m_sb.Append("</td>")
        m_sb.Append("<td align='left' valign='top' style='border: solid 1px blue;'>")
        m_sb.Append("&nbsp;")
        m_sb.Append("</td>")
        m_sb.Append("<td align='right' valign='top' style='border: solid 1px blue;'>")
        m_sb.Append("<strong>Balance Dues : </strong>")
        m_sb.Append("</td>")
        m_sb.Append("<td align='right' valign='top' style='border: solid 1px blue;'>")
        m_sb.Append(Format(Val(remainingamount.Text), "#,#00.00"))
        m_sb.Append("</td>")
        m_sb.Append("</tr>")
        m_sb.Append("</table>")

        'SPACE BEFORE SIGNATURE
        For m_br = 0 To dtTable.Rows.Count + 15
            m_sb.Append("<br />")
        Next
        m_sb.Append("<br />")
        m_sb.Append("<br />")
        m_sb.Append("<br />")
        m_sb.Append("<br />")
        m_sb.Append("<br />")
        m_sb.Append("<br />")
        m_sb.Append("<br />")
        m_sb.Append("<br />")
        m_sb.Append("<br />")
        m_sb.Append("<br />")
        m_sb.Append("<br />")
        m_sb.Append("<br />")
        m_sb.Append("<br />")
        m_sb.Append("<br />")
        m_sb.Append("<br />")
        m_sb.Append("<br />")
        ' The signature block is a 150px ruled line with the word Signature beneath it, in a small
        ' font.
        m_sb.Append("<table align='left' cellpadding='5' cellspacing='0' style='font-size: small;'>")
        m_sb.Append("<tr align='left' valign='top'>")
        m_sb.Append("<td width='150px' align='left' valign='top' ><hr style='border: 1px solid black;'/></td>")
        m_sb.Append("</tr>")
        m_sb.Append("<tr align='left' valign='top'>")
        m_sb.Append("<td width='150px' align='left' valign='top' >Signature</td>")
        m_sb.Append("</tr>")
        m_sb.Append("</table>")
        m_sb.Append("</p>")
        m_sb.Append("</body>")
        m_sb.Append("</html>")

        ' This method only builds text; displaying or printing the result is up to the caller.
        Return m_sb.ToString()
    End Function

    ''' <summary>
    ''' Closes this form when the exit button is clicked.
    ''' </summary>
    Private Sub cmdext_Click(sender As System.Object, e As System.EventArgs) Handles cmdExt.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Runs a search on every change to findsrbinvno, so each keystroke, including clearing the
    ''' box, calls Find_Now.
    ''' </summary>
    Private Sub findsrbinvno_TextChanged(sender As System.Object, e As System.EventArgs) Handles findsrbinvno.TextChanged
        Call Find_Now()
    End Sub

    Private Sub appid_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles appid.TextChanged

    End Sub
    ''' <summary>
    ''' Shows the AppStarting cursor only while the HTML is built and restores the default before
    ''' the window opens. It then loads the string into the dialog's WebBrowser and blocks until the
    ''' ShowHTMLRpt dialog is closed.
    ''' </summary>
    Private Sub cmdPrntPS_Click(sender As Object, e As EventArgs) Handles cmdPrntPS.Click
        Me.Cursor = Cursors.AppStarting
        Dim m_body As String = ConvertToHtmlFile_PresSheet()
        Me.Cursor = Cursors.Default
        With New ShowHTMLRpt
            .WebBrowser1.DocumentText = m_body
            .ShowDialog()
        End With
    End Sub
    ''' <summary>
    ''' Returns a prescription sheet heading built from the form's entry date, MR number, patient
    ''' name and doctor name, wrapped in CSS for columns and repeating page header and footer
    ''' groups.
    ''' </summary>
    Private Function ConvertToHtmlFile_PresSheet() As String

        Dim m_gstno As String = ""
        Dim m_ntnno As String = ""

        ' This overwrites the shared mQuery field, just as the invoice builder does. If adcompany
        ' has no rows, both tax number variables stay empty.
        mQuery = "select * from adcompany "
        Dim dtComp As DataTable
        dtComp = DBFunctions.getdata(DBFunctions.dsnCompType, DBFunctions.dsnCompStr, mQuery)
        If dtComp.Rows.Count <= 0 Then
        Else
            If IsDBNull(dtComp.Rows(0).Item("ntnno")) = False Then
                m_ntnno = Trim(dtComp.Rows(0).Item("ntnno"))
            End If
            If IsDBNull(dtComp.Rows(0).Item("GstNo")) = False Then
                m_gstno = Trim(dtComp.Rows(0).Item("GstNo"))
            End If
        End If

        'HEADER AND COMPANY DETAILS
        Dim m_sb As StringBuilder
        m_sb = New StringBuilder()


        ''''ADDED ON 20230417
        m_sb.Append("<html xmlns='http://www.w3.org/1999/xhtml'>")
        m_sb.Append("<head>")
        m_sb.Append("<title>")
        m_sb.Append("</title>")
        m_sb.Append("<style>")
        ' border-box counts padding inside each element's width, so columns sized 25%, 25% and 50%
        ' with 10px padding still add up to one full row.
        m_sb.Append("* {")
        m_sb.Append("box-sizing: border-box;")
        m_sb.Append("}")
        m_sb.Append(".column {")
        m_sb.Append("float: left;")
        m_sb.Append("padding: 10px;")
        m_sb.Append("}")

        '''' Left column
        m_sb.Append(".left {")
        m_sb.Append("width: 25%;")
        m_sb.Append("}")

        '''' Middle column
        m_sb.Append(".middle {")
        m_sb.Append("width: 25%;")
        m_sb.Append("}")

        '''' Right column
        m_sb.Append(".right {")
        m_sb.Append("width: 50%;")
        m_sb.Append("}")

        '''' Clear floats after the columns
        m_sb.Append(".row:after {")
        m_sb.Append("content: '';")
        m_sb.Append("display: table;")
        m_sb.Append("clear: both;")
        m_sb.Append("}")

        '''' Use a header-group to print the header for every page in the print
        m_sb.Append("thead.report-header {")
        m_sb.Append("display: table-header-group;")
        m_sb.Append("}")

        '''' Use a header-footer to print the footer for every page in the print
        m_sb.Append("tfoot.report-footer {")
        m_sb.Append("display:table-footer-group;")
        m_sb.Append("}")

        '''' Print table style
        m_sb.Append("tabel.report-container {")
        m_sb.Append("page-break-after: always;")
        m_sb.Append("}")


        m_sb.Append("</style>")
        m_sb.Append("</head>")
        m_sb.Append("<body>")

        '''' Insert the page layout
        m_sb.Append("<div style='margin-top:140px;margin-left:160px;width:480px;'>")

        '''' Header
        m_sb.Append("<thead class='report-header'>")
        ' The header holds one row with a single column that contains only a line break, which
        ' leaves a blank band above the title.
        m_sb.Append("<div class='row'>")
        m_sb.Append("<div class='column'>")
        m_sb.Append("<br>")
        m_sb.Append("</div>")
        m_sb.Append("</div>")
        m_sb.Append("</thead>")
        m_sb.Append("<tbody class='report-container'>")
        ' The heading table fills the 480px box of the outer div, which sits 140px from the top
        ' and 160px from the left of the page. Labels get a 90px column and the values take the
        ' rest.
        m_sb.Append("<table width='100%' align='center' cellpadding='5' cellspacing='0' style='font-size:x-small;'>")
        m_sb.Append("<tr align='left' valign='top'>")
        m_sb.Append("<td colspan='2' align='left' valign='top' style='font-size:20px;font-weight:bold;'>")
        m_sb.Append("PRESCRIPTION SHEET")
        m_sb.Append("</td>")
        m_sb.Append("</tr>")
        m_sb.Append("<tr align='left' valign='top'>")
        m_sb.Append("<td colspan='2' align='left' valign='top' style='font-size:14px;font-weight:bold;'>")
        m_sb.Append("&nbsp;")
        m_sb.Append("</td>")
        m_sb.Append("</tr>")
        m_sb.Append("<tr align='left' valign='top'>")
        m_sb.Append("<td width='90px' align='left' valign='top' style='font-weight:bold;'>Date:</td>")
        m_sb.Append("<td width='400px' align='left' valign='top'>")
        m_sb.Append(Format(entrydate.Value, "dd-MMM-yyyy"))
        m_sb.Append("</td>")
        m_sb.Append("</tr>")
        m_sb.Append("<tr align='left' valign='top'>")
        m_sb.Append("<td width='90px' align='left' valign='top' style='font-weight:bold;'>Patient:</td>")
        m_sb.Append("<td width='400px' align='left' valign='top'>")
        ' The patient line joins the MR number and the name with a spaced dash, so MR number 1045
        ' shows as 1045 - followed by the name as typed.
        m_sb.Append(mrno.Text & " - " & patientname.Text)
        m_sb.Append("</td>")
        m_sb.Append("</tr>")
        m_sb.Append("<tr align='left' valign='top'>")
        m_sb.Append("<td width='90px' align='left' valign='top' style='font-weight:bold;'>Consultant:</td>")
        m_sb.Append("<td width='400px' align='left' valign='top'>")
        m_sb.Append(drname.Text)
        m_sb.Append("</td>")
        m_sb.Append("</tr>")

        'Bottom part of the report
        m_sb.Append("</table>")
        m_sb.Append("</p>")
        m_sb.Append("</p>")
        ''''Table + close row.column.div
        m_sb.Append("</tbody>")

        '''' Footer
        m_sb.Append("<tfoot class='report-footer'>")

        m_sb.Append("<br />")
        m_sb.Append("<br />")
        m_sb.Append("</tfoot>")

        m_sb.Append("</div>")
        m_sb.Append("</body>")
        m_sb.Append("</html>")

        ' Returns the markup; cmdPrntPS_Click is the handler that displays it.
        Return m_sb.ToString()

    End Function
End Class
