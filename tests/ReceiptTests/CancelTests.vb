Imports System.IO

Public Class CancelTests
    Public Sub New()
        ResetData()
    End Sub

    Private Shared Sub AnswerPassword(ByVal sPassword As String)
        Answer(Sub(w)
                   Dim oPwd As ADDelePwd = w
                   oPwd.txtPassword.Text = sPassword
                   oPwd.cmdOk.PerformClick()
               End Sub)
    End Sub

    <Fact>
    Public Sub CancelAsksThePasswordThenMarksTheReceiptAndRemovesLinks()
        Using f = OpenForm()
            EnterReceipt(f, "1001", 1000, 200)
            f.collcash.Text = 1200
            f.cmdSav.PerformClick()
            AnswerPassword("1234")
            Press("OK")
            f.cmdDel.PerformClick()
            Assert.Equal({"ADDelePwd", "Unauthorized Password!"}, Messages)
            Assert.Equal({"0"}, Table("select iscancel from hmrecmast"))

            Messages.Clear()
            AnswerPassword("4321")
            Press("Yes")
            Press("OK")
            f.cmdDel.PerformClick()
            Assert.Equal({"ADDelePwd", "Are You Sure, Delete this document ?", "Document Cancelled Seccessfully!"}, Messages)
            Assert.Equal({"1|tester"}, Table("select iscancel,cancuser from hmrecmast"))
            Assert.Equal(0, Rows("select * from hmrectran where iscancel<>1").Rows.Count)
            Assert.Equal(0, Rows("select * from gltranlink where iscancel<>1").Rows.Count)
            Assert.Equal("{}", File.ReadAllText(Path.Combine(WebData, "receipts.json")))
            Assert.Equal("", f.receiptno.Text)
        End Using
    End Sub
End Class
