Public Class DuesTests
    Private ReadOnly Reports As New List(Of String)

    Public Sub New()
        ResetData()
        Dim sToday As String = Format(Today, "yyyy-MM-dd")
        ' Receipt 3 is overpaid by the dues receipt 4: its credit of 150 clears receipt 1 (100) and takes 50 off receipt 2 (400).
        Sql("insert into hmrecmast(receiptno,entrydate,mrno,patientname,paymentmode,paidamount,remainingamount,prvrecptno,iscancel) values " &
            "(1,'" & sToday & "',1001,'ALI RAZA','',0,100,null,0),(2,'" & sToday & "',1001,'ALI RAZA','',0,400,null,0)," &
            "(3,'" & sToday & "',1001,'ALI RAZA','',0,0,null,0),(4,'" & sToday & "',1001,'ALI RAZA','DUES AMOUNT',150,0,3,0)," &
            "(5,'" & sToday & "',1001,'ALI RAZA','',0,900,null,1)," &
            "(6,'" & sToday & "',1002,'FATIMA BIBI','',0,70,null,0),(7,'" & sToday & "',1002,'FATIMA BIBI','',0,30,null,0)," &
            "(8,'" & sToday & "',1003,'ZAHID KHAN','',500,0,null,0)")
        ' 1003 has paid all (balance 0), 1004 has no receipts (balance NULL).
        Sql("insert into hmpatients values (1003, 'ZAHID KHAN', '42301-3', '', '', 0), (1004, 'NADIA ALI', '42401-4', '', '', 0)")
    End Sub

    Private Shared Function Dues(ByVal f As HMUpdtREC) As String()
        Return f.DataGridView2.Rows.Cast(Of DataGridViewRow).Select(Function(r) Convert.ToString(r.Cells(1).Value) & "=" & Convert.ToString(r.Cells(2).Value)).ToArray()
    End Function

    <Fact>
    Public Sub PreviousDuesApplyCreditAndPreviewTheRowsReceipt()
        Using f = OpenForm()
            f.cmdNew.PerformClick()
            TypeInto(f.mrno, "1001", f.cnicno)
            Assert.Equal("350", f.tprevdues.Text)
            Assert.Equal({"2=350"}, Dues(f))
            Assert.Equal("Print", f.DataGridView2.Rows(0).Cells(3).FormattedValue)
            ReadReport(Reports)
            DoubleClick(f.DataGridView2, 0)
            ' The next patient's dues replace the list, and a row still previews its own receipt.
            TypeInto(f.mrno, "1002", f.cnicno)
            Assert.Equal({"6=70", "7=30"}, Dues(f))
            ReadReport(Reports)
            DoubleClick(f.DataGridView2, 1)
            Assert.Equal({"ShowCrystal", "ShowCrystal"}, Messages)
            Assert.StartsWith("HMPrntRcptNew", Reports(0))
            Assert.Contains("receiptno=2; mrno=1001", Reports(0))
            Assert.Contains("receiptno=7; mrno=1002", Reports(1))
            ' A patient who owes nothing leaves no rows of the patient before.
            TypeInto(f.mrno, "1003", f.cnicno)
            Assert.Equal("0", f.tprevdues.Text)
            Assert.Empty(Dues(f))
            TypeInto(f.mrno, "1002", f.cnicno)
            TypeInto(f.mrno, "1004", f.cnicno)
            Assert.Equal("0", f.tprevdues.Text)
            Assert.Empty(Dues(f))
        End Using
    End Sub
End Class
