Imports System.IO

Public Class ReportTests
    ''' <summary>
    ''' Filled by ReadReport, which each test calls before pressing preview. After that, Single
    ''' returns the one report text that preview produced, and it fails if preview gave none or more
    ''' than one.
    ''' </summary>
    Private ReadOnly Reports As New List(Of String)

    Public Sub New()
        ' xUnit builds a new instance for each test, so the data is reset before every test in the
        ' class.
        ResetData()
    End Sub

    <Fact>
    Public Sub PreviewAndPrintThePlainReceipt()
        Using f = OpenForm()
            EnterReceipt(f, "1001", 0, 500)
            f.cmdSav.PerformClick()
            ReadReport(Reports)
            f.cmdPrvw.PerformClick()
            Dim sReport As String = Reports.Single()
            ' Removing carriage returns makes line endings irrelevant, and vbCrLf.Trim(vbCr)
            ' leaves a bare line feed. The report must therefore open with its name, then a line
            ' holding parameter 0.
            Assert.StartsWith("HMPrntRcptNew" & vbCrLf.Trim(vbCr) & "Parameter 0: 0", sReport.Replace(vbCr, ""))
            Assert.Contains("receiptno=1; mrno=1001; patientname=ALI RAZA", sReport)
            Assert.Contains("tranno=1; trantype=TESTS; trancode=T01; trandesc=VISUAL FIELD; tranamnt=500", sReport)
            ' Print has no printer here: the stand-in writes the same text to a file.
            Dim sFolder As String = Environment.GetEnvironmentVariable("CRYSTAL_PRINT_DIR")
            ' Counted before printing because the folder may not exist yet, which counts as zero.
            ' The newest file is taken to be the last name in sorted order.
            Dim iBefore As Integer = If(Directory.Exists(sFolder), Directory.GetFiles(sFolder).Length, 0)
            f.cmdPrnt.PerformClick()
            Dim sPrinted As String = Directory.GetFiles(sFolder).OrderBy(Function(s) s).Last()
            Assert.Equal(iBefore + 1, Directory.GetFiles(sFolder).Length)
            ' The printed file must match the preview text character for character.
            Assert.Equal(sReport, File.ReadAllText(sPrinted))
        End Using
    End Sub

    <Fact>
    Public Sub PreviewTheSalesTaxInvoice()
        ' The HMRECC layout previews the sales tax report, HMPrntRcptStax, whose first parameters
        ' carry NTN, SNTN and the patient's CNIC.
        Using f = OpenForm("HMRECC")
            ' A consultation of 1150 is printed as two lines: 1000 of charges plus 150 of SRB at
            ' 15%, because 1000 × 0.15 = 150 and 1000 + 150 = 1150.
            EnterReceipt(f, "1001", 1150, 0)
            f.cmdSav.PerformClick()
            ReadReport(Reports)
            f.cmdPrvw.PerformClick()
            Dim sLines() As String = Reports.Single().Replace(vbCr, "").Split(vbLf)
            Assert.Equal({"HMPrntRcptStax", "Parameter 0: 0", "Parameter 1: NTN: NTN-1", "Parameter 2: SNTN: SNTN-2", "Parameter 3: 42101-1"}, sLines.Take(5))
            Assert.Contains("tranno=1; trantype=CONSULTANCY; trancode=CONS; trandesc=Consultancy Charges; tranamnt=1000", sLines(5))
            Assert.Contains("tranno=2; trantype=CONSULTANCY; trancode=CONS; trandesc=Add: SRB %15; tranamnt=150", sLines(6))
            ' In the tax report, the receiptno column carries the SRB invoice number.
            Assert.Contains("receiptno=" & f.srbinvno.Text, sLines(5))
        End Using
    End Sub

    <Fact>
    Public Sub HtmlInvoicesTakeALineWithNoCodeAndAPaymentByChequeOnly()
        Using f = OpenForm()
            EnterReceipt(f, "1001", 0, 500)
            f.collcheq.Text = 500
            f.cmdSav.PerformClick()
            ' A line with no trancode is written straight to the table after saving, so both HTML
            ' builders must cope with a null code.
            Sql("insert into hmrectran(receiptno,tranno,trantype,trandesc,tranamnt,iscancel) values (1,2,'TESTS','EYE DROPS',0,0)")
            ReadReport(Reports)
            f.cmdPrvw.PerformClick()
            For Each sBuilder In {"ConvertToHtmlFile", "ConvertToHtmlFileStax"}
                ' The builders are private instance methods and are reached by reflection on the
                ' open form.
                Dim sHtml As String = GetType(HMUpdtREC).GetMethod(sBuilder, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(f, Nothing)
                Assert.Contains("EYE DROPS", sHtml)
                ' Every cell stands inside a row.
                Assert.DoesNotContain("</tr><td", sHtml)
            Next
        End Using
    End Sub

    <Fact>
    Public Sub PreviewOfAReceiptWithNoMasterRowSaysSo()
        Using f = OpenForm()
            EnterReceipt(f, "1001", 0, 500)
            f.cmdSav.PerformClick()
            Sql("delete from hmrecmast")
            ' The queued OK answers the message box that preview raises when the master row is
            ' missing.
            Press("OK")
            f.cmdPrvw.PerformClick()
            Assert.Equal({"Data not exist for selected criteria"}, Messages)
        End Using
    End Sub

    <Fact>
    Public Sub PrescriptionSheetShowsPatientAndConsultant()
        Using f = OpenForm()
            EnterReceipt(f, "1001", 1000, 0)
            f.cmdSav.PerformClick()
            ' Closes the window that cmdPrntPS opens; Messages then names that window, as it does
            ' other windows the form opens.
            Answer(Sub(w) w.Close())
            f.cmdPrntPS.PerformClick()
            Assert.Equal({"ShowHTMLRpt"}, Messages)
            ' Mono has no engine behind WebBrowser, so the sheet is read from the form's own builder.
            Dim sHtml As String = GetType(HMUpdtREC).GetMethod("ConvertToHtmlFile_PresSheet", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(f, Nothing)
            ' The sheet joins the MR no and the patient name with " - ".
            Assert.Contains("1001 - ALI RAZA", sHtml)
            Assert.Contains("DR. AHMED", sHtml)
        End Using
    End Sub
End Class
