Imports System.IO

Public Class SaveTests
    Public Sub New()
        ResetData()
    End Sub

    <Fact>
    Public Sub SaveWritesReceiptLinesLedgerLinksAndWebPost()
        Using f = OpenForm()
            ' The receipt has a consultation of 1150 and tests of 500, as the stored lines below
            ' show.
            EnterReceipt(f, "1001", 1150, 500)
            f.discount.Text = 100
            f.collcash.Text = 1000
            f.cheqbank.Text = "HABIB & CO"
            f.cmdSav.PerformClick()
            Assert.Empty(Messages)
            ' The SRB invoice number is yyMM followed by a six-digit monthly counter, so the first
            ' invoice of a month ends in 000001.
            Dim sInv As String = Format(Today, "yyMM") & "000001"
            Assert.Equal({"1", sInv}, {f.receiptno.Text, f.srbinvno.Text})
            Assert.True(f.cmdEdt.Enabled And Not f.cmdSav.Enabled)
            ' Worked figures: the bill is 1150 + 500 = 1650; less the 100 discount, the net is
            ' 1550; the 1000 cash paid leaves 550. The SRB of 150 is 15% of the 1000 consultation
            ' without SRB.
            Assert.Equal({"1|" & sInv & "|1|1001|ALI RAZA|1|1650|100|1550|1000|550|150|1000"},
                Table("select receiptno,srbinvno,srbinvnumber,mrno,patientname,consid,tbillamnt,discount,netamount,paidamount,remainingamount,srbamnt,conswosrb from hmrecmast"))
            Assert.Equal({"1|CONSULTANCY|CONS|1150|PATRABLE|CONSINC1", "2|TESTS|T01|500|PATRABLE|TESTINCM"},
                Table("select tranno,trantype,trancode,tranamnt,dracctcode,cracctcode from hmrectran order by tranno"))
            ' HMINV links use 1xx numbers for consultancy and SRB and 2xx for tests. HMREC links
            ' are numbered by payment kind: 1 is discount and 3 is cash.
            Assert.Equal({"HMINV|101|1150|CONSINC1", "HMINV|102|150|SRBCODE", "HMINV|201|500|TESTINCM", "HMREC|1|100|PATRABLE", "HMREC|3|1000|PATRABLE"},
                Table("select vochtype,tranno,dramount,cracctcode from gltranlink where vochno='1' order by vochtype,tranno"))
            ' Entry and update times are stored on the 24-hour clock.
            Assert.InRange(CDate(Rows("select entrdate from hmrecmast").Rows(0)(0)), Now.AddMinutes(-2), Now)
            Assert.InRange(CDate(Rows("select updtdate from hmrecmast").Rows(0)(0)), Now.AddMinutes(-2), Now)
            Assert.Equal("TO RECORD SRB INV " & sInv & " - SRB 15% PATIENT: ALI RAZA", Rows("select drremarks from gltranlink where tranno=102").Rows(0)(0))
            ' The web post is captured as receipts.json under WebData.
            Dim sPosted As String = File.ReadAllText(Path.Combine(WebData, "receipts.json"))
            Assert.Contains("""patientname"": ""ALI RAZA""", sPosted)
            Assert.Contains("""netamount"": ""1550""", sPosted)
            ' Values are URL-encoded, so an ampersand in a bank name stays in that value.
            Assert.Contains("""cheqbank"": ""HABIB & CO""", sPosted)
            ' The posted update time uses the yyyyMMddHHmm format and must fall within the last
            ' two minutes.
            Dim sPostedTime As String = Text.RegularExpressions.Regex.Match(sPosted, """updtdate"": ""(\d+)""").Groups(1).Value
            Assert.InRange(Date.ParseExact(sPostedTime, "yyyyMMddHHmm", Nothing), Now.AddMinutes(-2), Now)
        End Using
    End Sub

    <Fact>
    Public Sub EditReplacesLinesAndRevertDropsAnEdit()
        Using f = OpenForm()
            EnterReceipt(f, "1001", 1150, 500)
            f.cmdSav.PerformClick()
            f.cmdEdt.PerformClick()
            SetAmount(f, 0, 0)
            SetAmount(f, 1, 300)
            f.cmdSav.PerformClick()
            ' Saving an edit replaces the stored lines and ledger links rather than adding to
            ' them. Only two lines remain, and link 201 now holds 300.
            Assert.Equal({"1|CONSULTANCY|1150", "2|TESTS|300"}, Table("select tranno,trantype,tranamnt from hmrectran order by tranno"))
            Assert.Equal({"HMINV|101|1150", "HMINV|102|150", "HMINV|201|300"}, Table("select vochtype,tranno,dramount from gltranlink order by vochtype,tranno"))
            f.cmdEdt.PerformClick()
            f.consultation.Text = 999
            ' Revert drops the unsaved 999, shows the stored 1150 again and returns to view mode
            ' without a message.
            f.cmdRev.PerformClick()
            Assert.Equal("1150", f.consultation.Text)
            Assert.True(f.cmdEdt.Enabled And Not f.cmdSav.Enabled)
            Assert.Empty(Messages)
        End Using
    End Sub

    <Theory>
    <InlineData("0", 0, "Enter proper Patient Name, save will not process further")>
    <InlineData("1001", -1, "Enter proper Consultant Code, save will not process further")>
    <InlineData("1001", 5000, "Balance in Negative not acceptable, save will not process further")>
    Public Sub SaveWarningsStopTheSave(ByVal sMrNo As String, ByVal dCash As Double, ByVal sWarning As String)
        Using f = OpenForm()
            EnterReceipt(f, sMrNo, 1000, 0)
            ' A negative dCash marks the missing-consultant case: the doctor is cleared and the
            ' cash stays at zero.
            If dCash < 0 Then f.drname.SelectedIndex = -1 : f.drname.Text = ""
            ' Cash of 5000 against a 1000 bill leaves a balance of -4000, which triggers the
            ' negative-balance warning.
            f.collcash.Text = Math.Max(dCash, 0)
            ' The queued OK dismisses whichever warning appears; no master row may be written
            ' afterwards.
            Press("OK")
            f.cmdSav.PerformClick()
            Assert.Equal({sWarning}, Messages)
            Assert.Empty(Table("select receiptno from hmrecmast"))
        End Using
    End Sub

    <Fact>
    Public Sub SamePatientSameDayAnsweredNoStopsTheSave()
        Using f = OpenForm()
            EnterReceipt(f, "1001", 1000, 0)
            f.cmdSav.PerformClick()
            EnterReceipt(f, "1001", 800, 0)
            ' The second receipt for the same patient on the same day asks for confirmation, and
            ' answering No keeps only the first receipt.
            Press("No")
            f.cmdSav.PerformClick()
            Assert.Equal({"Are You Sure, Same Patient has already receipt in today's date ?"}, Messages)
            Assert.Equal({"1|1000"}, Table("select receiptno,consultation from hmrecmast"))
        End Using
    End Sub

    <Fact>
    Public Sub SrbInvoiceNumberRunsOnWithinTheMonth()
        Dim sMonth As String = Format(Today, "yyMM")
        ' Receipt 7 carries this month's counter 41, and receipt 8 belongs to another month. The
        ' new receipt takes number 9, after the highest receipt number, and invoice counter 42,
        ' which continues only this month's series.
        Sql("insert into hmrecmast(receiptno,srbinvno,entrydate) values (7,'" & sMonth & "000041','" & Format(Today, "yyyy-MM-dd") & "'), (8,'2411000099','2024-11-30')")
        Using f = OpenForm()
            EnterReceipt(f, "1002", 1150, 0)
            f.cmdSav.PerformClick()
            Assert.Equal({"9", sMonth & "000042"}, {f.receiptno.Text, f.srbinvno.Text})
        End Using
    End Sub

    <Fact>
    Public Sub LedgerLinkThatCannotBeWrittenIsShown()
        ' The check constraint rejects any link of 1000 or more, so the 1500 tests link fails. The
        ' database error, which names the constraint, is shown to the user.
        Sql("alter table gltranlink add constraint linkamount check (dramount < 1000)")
        Try
            Using f = OpenForm()
                EnterReceipt(f, "1001", 0, 1500)
                Press("OK")
                f.cmdSav.PerformClick()
                Assert.Contains("linkamount", Messages.Single())
            End Using
        Finally
            ' The constraint is dropped in Finally so that later tests can write links of any
            ' size.
            Sql("alter table gltranlink drop constraint linkamount")
        End Try
    End Sub

    <Fact>
    Public Sub LedgerRowsForTaxInvoiceWithEveryPayment()
        ' In the tax layout, the 1150 consultation is booked as 1000 income plus 150 SRB.
        ' Discount, insurance, cash, cheque and card each get their own HMREC line, numbered 1 to
        ' 5 with their own debit accounts.
        Using f = OpenForm("HMRECC")
            EnterReceipt(f, "1001", 1150, 0)
            f.discount.Text = 50
            f.insamount.Text = 100
            f.collcash.Text = 500
            f.collcheq.Text = 300
            f.collcard.Text = 200
            f.cmdSav.PerformClick()
            Assert.Equal({"HMINV|101|PATRABLE|1000|CONSINC1", "HMINV|102|PATRABLE|150|SRBCODE",
                          "HMREC|1|101009002|50|PATRABLE", "HMREC|2|1010090001|100|PATRABLE", "HMREC|3|101002001|500|PATRABLE",
                          "HMREC|4|101001005|300|PATRABLE", "HMREC|5|101001005|200|PATRABLE"},
                Table("select vochtype,tranno,dracctcode,dramount,cracctcode from gltranlink order by vochtype,tranno"))
        End Using
    End Sub
End Class
