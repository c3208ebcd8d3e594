''' <summary>
''' Tests check the amounts and controls that the receipt form fills as it is used: the bill, net,
''' paid and remaining totals; the SRB split, which depends on the entry date; the card-charge note;
''' and test plus day-care charges. Other tests cover opening a new receipt from an appointment or a
''' patient number, refreshing the lists, Enter moving focus, Exit closing the form, and the amount
''' cell's key filter. Each test starts from ResetData and opens the form through OpenForm with the
''' form parameter it needs.
''' </summary>
Public Class EntryTests
    Public Sub New()
        ResetData()
    End Sub

    <Fact>
    Public Sub TotalsSrbSplitAndCardChargeNote()
        Using f = OpenForm("HMRECC")
            f.cmdNew.PerformClick()
            f.consultation.Text = 1150
            f.discount.Text = 50
            f.insamount.Text = 100
            f.collcash.Text = 500
            f.collcard.Text = 400
            ' 1150 less the 50 discount is 1100, and less the 100 insurance it is 1000 net. 500
            ' cash plus 400 card pays 900, which leaves 100.
            Assert.Equal({"1150", "1100", "1000", "900", "100"}, {f.tbillamnt.Text, f.gamount.Text, f.netamount.Text, f.paidamount.Text, f.remainingamount.Text})
            ' With the 15 percent from adsetup, the 1150 consultation splits into 1000 before SRB
            ' and 150 SRB, because 1000 × 1.15 = 1150.
            Assert.Equal({"15", "1000", "150", "1150"}, {f.srbpct.Text, f.conswosrb.Text, f.srbamnt.Text, f.consincsrb.Text})
            Assert.True(f.txtcardchgs.Visible)
            ' 2.5 percent of the 400 card payment is 10.
            Assert.Equal("To Collect: Credit Card Charges 2.5% : Rs.10", f.txtcardchgs.Text)
            ' Before 2025 a consultation carries no SRB split; without a card payment there is no note.
            f.entrydate.Value = New Date(2024, 12, 31)
            f.collcard.Text = 0
            Assert.Equal({"0", "0", "0", "0"}, {f.srbpct.Text, f.conswosrb.Text, f.srbamnt.Text, f.consincsrb.Text})
            Assert.False(f.txtcardchgs.Visible)
        End Using
    End Sub

    <Fact>
    Public Sub TestAndDayCareAmountsMakeTheBill()
        Using f = OpenForm("OPD")
            f.cmdNew.PerformClick()
            SetAmount(f, 0, 300)
            SetAmount(f, 1, 200)
            f.daycare.Text = 1000
            ' Tests of 300 and 200 make 500. With 1000 of day care the bill is 1500, and all of it
            ' remains because nothing is paid.
            Assert.Equal({"500", "1500", "1500"}, {f.ttestcharges.Text, f.tbillamnt.Text, f.remainingamount.Text})
        End Using
    End Sub

    <Theory>
    <InlineData(502, 0, "1002", "FATIMA BIBI", "42201-2", "DR. SARA")>
    <InlineData(0, 1001, "1001", "ALI RAZA", "42101-1", "")>
    Public Sub HostOpensANewReceiptForAnAppointmentOrPatient(ByVal lAppId As Long, ByVal lMrNo As Long, ByVal sMrNo As String, ByVal sPatient As String, ByVal sCnic As String, ByVal sDoctor As String)
        Using f = OpenForm("HMREC", lAppId, lMrNo)
            Assert.Equal({"**NEW**", sMrNo, sPatient, sCnic}, {f.receiptno.Text, f.mrno.Text, f.patientname.Text, f.cnicno.Text})
            If sDoctor <> "" Then Assert.Equal(sDoctor, f.drname.Text)
            Assert.True(f.cmdSav.Enabled And Not f.cmdNew.Enabled)
        End Using
    End Sub

    <Fact>
    Public Sub RefreshListsEnterMovesOnAndExitCloses()
        Using f = OpenForm()
            ' ResetData adds two surgery rows, so one more makes three items after the refresh.
            Sql("insert into hmsurgery values ('S02', 'LASIK', 0)", "insert into hmservices values ('T03', 'A-SCAN', 0)")
            f.surgery_refr.PerformClick()
            Assert.Equal(3, f.surgery_name.Items.Count)
            ' The designer hides the tests refresh button, so its click is raised directly.
            GetType(Button).GetMethod("OnClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(f.Test_Refr, {EventArgs.Empty})
            Assert.Equal("A-SCAN", f.DataGridView1.Rows(2).Cells("servdesc").Value)
            f.cmdNew.PerformClick()
            Dim oNext As Control = Nothing
            ' Enter in a box becomes a Tab; Exit ends the form's loop.
            Assert.True(RunSteps(f, Sub() f.mrno.Focus(), Sub() SendKeys.Send("{ENTER}"), Sub() oNext = f.ActiveControl, Sub() f.cmdExt.PerformClick()))
            Assert.Same(f.drname, oNext)
            Assert.True(f.IsDisposed)
        End Using
    End Sub
    <Fact>
    Public Sub AmountCellKeepsDigitsAndOnePoint()
        Using f = OpenForm()
            f.cmdNew.PerformClick()
            f.DataGridView1.CurrentCell = f.DataGridView1.Rows(0).Cells("amount")
            f.DataGridView1.BeginEdit(True)
            Dim oBox As TextBox = f.DataGridView1.EditingControl
            oBox.Text = ""
            ' The 'a' and the second '.' are marked handled and dropped, which leaves 12.50.
            For Each cKey As Char In "12a.5.0"
                Dim e As New KeyPressEventArgs(cKey)
                GetType(Control).GetMethod("OnKeyPress", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(oBox, {e})
                If Not e.Handled Then oBox.AppendText(cKey)
            Next
            Assert.Equal("12.50", oBox.Text)
        End Using
    End Sub
End Class
