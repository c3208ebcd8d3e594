Imports System.IO

Public Class CancelTests
    Public Sub New()
        ResetData()
    End Sub

    ''' <summary>
    ''' Queues the answer to the next modal window: it is cast to ADDelePwd, the password is typed
    ''' in, and OK is clicked.
    ''' </summary>
    Private Shared Sub AnswerPassword(ByVal sPassword As String)
        Answer(Sub(w)
                   Dim oPwd As ADDelePwd = w
                   oPwd.txtPassword.Text = sPassword
                   oPwd.cmdOk.PerformClick()
               End Sub)
    End Sub

    <Fact>
    Public Sub CancelAsksThePasswordForAnEarlierDayThenMarksTheReceiptAndRemovesLinks()
        Using f = OpenForm()
            ' A receipt of the same day is cancelled without the password.
            EnterReceipt(f, "1001", 1000, 200)
            ' Cash of 1200 pays the 1000 consultation plus the 200 test.
            f.collcash.Text = 1200
            f.cmdSav.PerformClick()
            ' Answers are dequeued in the order the windows open, so Yes goes to the first box the
            ' save raises and OK to the second.
            Press("Yes")
            Press("OK")
            f.cmdDel.PerformClick()
            Assert.Equal({"Are You Sure, Delete this document ?", "Document Cancelled Seccessfully!"}, Messages)
            Assert.Equal({"1|tester"}, Table("select iscancel,cancuser from hmrecmast"))

            EnterReceipt(f, "1002", 500, 0)
            f.cmdSav.PerformClick()
            ' Dating receipt 2 one day back makes it a receipt of an earlier day, so cancelling it
            ' asks for the password.
            Sql("update hmrecmast set entrydate=date_sub(entrydate, interval 1 day) where receiptno=2")
            DoubleClick(f.FindGrid, 0)
            ' This drops whatever the save of receipt 2 left in Messages, so the next assertion
            ' sees only the cancel's windows.
            Messages.Clear()
            ' 1234 does not match the 4321 that ResetData puts in adsetup, so the cancel is
            ' refused.
            AnswerPassword("1234")
            Press("OK")
            f.cmdDel.PerformClick()
            Assert.Equal({"ADDelePwd", "Unauthorized Password!"}, Messages)
            ' After the refused password, receipt 2 is still not cancelled.
            Assert.Equal({"1|1", "2|0"}, Table("select receiptno,iscancel from hmrecmast order by receiptno"))

            Messages.Clear()
            AnswerPassword("4321")
            Press("Yes")
            Press("OK")
            f.cmdDel.PerformClick()
            Assert.Equal({"ADDelePwd", "Are You Sure, Delete this document ?", "Document Cancelled Seccessfully!"}, Messages)
            Assert.Equal({"1|tester", "1|tester"}, Table("select iscancel,cancuser from hmrecmast"))
            Assert.Equal(0, Rows("select * from hmrectran where iscancel<>1").Rows.Count)
            Assert.Equal(0, Rows("select * from gltranlink where iscancel<>1").Rows.Count)
            Assert.Equal("{}", File.ReadAllText(Path.Combine(WebData, "receipts.json")))
            Assert.Equal("", f.receiptno.Text)
        End Using
    End Sub
End Class
