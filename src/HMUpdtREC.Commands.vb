' The form's command handlers move it between browse mode (AddMode equal to VariantType.Empty, 0)
' and edit mode (AddMode set to VariantType.Null, 1), with CurRec above zero meaning a receipt is
' loaded. ActiForm locks or unlocks the entry fields from those two values and then calls
' ButtRefr, which enables toolbar buttons from the user's permission flags and the receipt's
' cancelled and locked markers. New and Edit switch to edit mode. Delete cancels the receipt in
' two tables, removes its ledger links, reports it to a web service and returns to browse mode.
Imports VB = Microsoft.VisualBasic
Imports System.Data.Odbc
Imports CrystalDecisions.CrystalReports.Engine

Partial Public Class HMUpdtREC
    Inherits System.Windows.Forms.Form

    Private Sub ActiForm()
        ' The entry date is editable only while editing and only when sBDateEntry is at least 1.
        If AddMode >= 1 And DLLModule.sBDateEntry >= 1 Then entrydate.Enabled = True Else entrydate.Enabled = False
        surgery_name.Enabled = AddMode >= 1
        paymentmode.Enabled = AddMode >= 1
        discount.ReadOnly = AddMode < 1
        insamount.ReadOnly = AddMode < 1
        If AddMode <= 0 Then mrno.ReadOnly = True Else mrno.ReadOnly = False
        ' Aqua marks a locked MR number, and its lookup button h_mrno is disabled along with it.
        If mrno.ReadOnly Then mrno.BackColor = Color.Aqua : h_mrno.Enabled = False Else mrno.BackColor = Color.White : h_mrno.Enabled = True

        appid.ReadOnly = AddMode < 1
        h_appid.Enabled = AddMode >= 1
        ' This runs after the lines above, so it wins: an already loaded receipt keeps its
        ' appointment locked even in edit mode, while a new one (CurRec 0) leaves it open.
        If CurRec > 0 Then appid.ReadOnly = True : h_appid.Enabled = False
        patientname.ReadOnly = True
        cnicno.ReadOnly = AddMode < 1
        drname.Enabled = AddMode >= 1
        surgery_name.Enabled = AddMode >= 1
        daycare.ReadOnly = AddMode < 1
        discount.ReadOnly = AddMode < 1
        paymentmode.Enabled = AddMode >= 1
        paidamount.ReadOnly = True

        consultation.ReadOnly = AddMode < 1
        daycare.ReadOnly = AddMode < 1
        tbillamnt.ReadOnly = AddMode < 1
        discount.ReadOnly = AddMode < 1
        paidamount.ReadOnly = AddMode < 1
        paymentmode.Enabled = AddMode >= 1
        surgery_name.Enabled = AddMode >= 1
        staffshift.Enabled = AddMode >= 1

        collcash.ReadOnly = AddMode < 1
        collcheq.ReadOnly = AddMode < 1
        collcard.ReadOnly = AddMode < 1

        cheqno.ReadOnly = AddMode < 1
        cheqbank.ReadOnly = AddMode < 1
        cardno.ReadOnly = AddMode < 1
        cardbank.ReadOnly = AddMode < 1

        DataGridView1.ReadOnly = AddMode < 1

        ' Buttons are refreshed before the browse-mode exit, so both modes get the right toolbar;
        ' focus moves to the MR number only when editing.
        ButtRefr()
        If AddMode = VariantType.Empty Then Exit Sub
        If mrno.Enabled Then mrno.Focus()

    End Sub

    Private Sub ButtRefr()
        ' Every button but Exit is switched off first, and only the rules below turn some back on.
        cmdNew.Enabled = False
        cmdEdt.Enabled = False
        cmdDel.Enabled = False
        cmdSav.Enabled = False
        cmdRev.Enabled = False
        cmdExt.Enabled = True
        cmdPrvw.Enabled = False
        cmdPrnt.Enabled = False
        cmdPrntNew.Enabled = False
        cmdPrntPS.Enabled = False
        If AddMode = VariantType.Empty Then
            cmdNew.Enabled = AlowAdd
            ' Edit and Delete need a loaded receipt that is neither cancelled nor locked; printing
            ' only needs it not cancelled, so a locked receipt can still be previewed and printed.
            cmdEdt.Enabled = AlowEdt And (CurRec > 0 And Not isCancel.Visible And Not islocked.Visible)
            cmdDel.Enabled = AlowDel And (CurRec > 0 And Not isCancel.Visible And Not islocked.Visible)
            cmdPrvw.Enabled = AlowPrnt And (CurRec > 0 And Not isCancel.Visible)
            cmdPrnt.Enabled = cmdPrvw.Enabled
            cmdPrntNew.Enabled = cmdPrvw.Enabled
            cmdPrntPS.Enabled = cmdPrvw.Enabled
            cmdSav.Enabled = False
            cmdRev.Enabled = False
            cmdExt.Enabled = True
        Else
            ' While editing, only Save, Revert and Exit are available.
            cmdSav.Enabled = True
            cmdRev.Enabled = True
        End If

    End Sub

    Private Sub cmdNew_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdNew.Click
        If AddMode = VariantType.Empty Then
            ' Only acts from browse mode; resetting CurRec to 0 marks no record loaded, which
            ' ActiForm uses to leave the appointment field open.
            AddMode = VariantType.Null
            CurRec = VariantType.Empty
            Call InitReco()
        Else

        End If
    End Sub

    Private Sub cmdEdt_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdEdt.Click
        ' CurRec is kept, so ActiForm treats this as editing an existing receipt.
        If AddMode = VariantType.Empty Then AddMode = VariantType.Null
        Call ActiForm()
    End Sub

    Private Sub cmdDel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdDel.Click
        Dim ap_date = Now()
        Dim my_date = entrydate.Value()
        If AddMode = VariantType.Empty Then
            ' Any error counted by earlier steps blocks the delete.
            If misErrors > 0 Then Exit Sub
            ' Only the date parts are compared: a receipt of another day needs the password.
            If my_date.Date <> ap_date.Date Then
                ' The flag is cleared before the dialog opens, so an earlier grant cannot carry
                ' over; only the dialog setting it to true lets the delete go on.
                DLLModule.sAuthPwd = False
                Dim obj As New ADDelePwd
                With obj
                    .ShowDialog()
                End With

                If DLLModule.sAuthPwd = False Then
                    MsgBox("Unauthorized Password!")
                    Exit Sub
                End If
            End If
            Dim iResp
            iResp = MsgBox("Are You Sure, Delete this document ?", vbYesNo, "Question")
            If iResp = vbYes Then
                misErrors = VariantType.Empty
                sErrMessage = ""
                ' The receipt is cancelled rather than removed: iscancel is set with the user and
                ' a minute-precision timestamp, and quotes in the receipt number are doubled for
                ' the SQL string.
                mQuery = "Update HMRecMast set "
                mQuery = mQuery & "iscancel=1,"
                mQuery = mQuery & "cancuser='" & DLLModule.sUserId & "',"
                mQuery = mQuery & "cancdate='" & VB.Format(Now, "yyyy/MM/dd HH:mm") & "' "
                mQuery = mQuery & "where receiptno='" & Replace(receiptno.Text, "'", "''") & "' "
                sErrMessage = DBFunctions.Exec_SQL(DBFunctions.dsnCompType, DBFunctions.dsnCompStr, mQuery)
                If Len(Trim(sErrMessage)) > 0 Then
                    MsgBox(sErrMessage & " " & mQuery)
                    Exit Sub
                End If
                ' Each table update stops the whole delete as soon as Exec_SQL returns a non-blank
                ' message, so the transaction rows are only touched after the master succeeds.
                mQuery = "Update HMRecTran set "
                mQuery = mQuery & "iscancel=1 where receiptno='" & Replace(receiptno.Text, "'", "''") & "' "
                sErrMessage = DBFunctions.Exec_SQL(DBFunctions.dsnCompType, DBFunctions.dsnCompStr, mQuery)
                If Len(Trim(sErrMessage)) > 0 Then
                    MsgBox(sErrMessage & " " & mQuery)
                    Exit Sub
                End If
                ' Ledger links are removed under both the HMINV and HMREC types for this receipt
                ' number.
                ADGLLink.RemoveGLLink(1, "HMINV", receiptno.Text)
                ADGLLink.RemoveGLLink(1, "HMREC", receiptno.Text)
                Dim iqstring As String = ""
                ' A web call that raises an error, or a reply beginning with "Error", is treated as
                ' a failure; any other reply is cleared.
                On Error Resume Next
                ' The receipt number is trimmed and sent as a receiptno= query string.
                iqstring = "receiptno=" & Trim(receiptno.Text) & ""
                sErrMessage = HMWebAPI2.hmdelereceipt(
                   iqstring)
                If Err.Number <> 0 Then sErrMessage = "Error: " & Err.Description

                If VB.Left(sErrMessage, 5) = "Error" Then
                Else
                    sErrMessage = ""
                End If
                On Error GoTo 0
                If Len(Trim(sErrMessage)) > 0 Then
                    MsgBox(sErrMessage & " " & iqstring)
                    Exit Sub
                End If
                If Len(Trim(sErrMessage)) > 0 Then
                    misErrors = misErrors + 1
                    txtMessage.Text = sErrMessage
                    MsgBox("Cancellation Failed " & Trim(sErrMessage))
                    Exit Sub
                End If
                MsgBox("Document Cancelled Seccessfully!")
                ' After success the receipt box is cleared and the form returns to browse mode
                ' with no current record.
                receiptno.Text = ""
                Find_Now()
                AddMode = VariantType.Empty
                CurRec = VariantType.Empty
                Call InitReco()
            End If
        End If
    End Sub
End Class
