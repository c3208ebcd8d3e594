''' <summary>
''' Opens the form in each of the three layouts and checks the title with the assembly version and
''' the lookup lists loaded from the test data. It also checks which panels each layout shows:
''' consultation and the SRB panel are hidden only for OPD, and the grid and daycare are hidden only
''' for HMRECC. Finally, it checks the start state: New is enabled, Edit, Save, Delete and Preview
''' are not, and the MR no is read-only.
''' </summary>
Public Class StartTests
    Public Sub New()
        ResetData()
    End Sub

    <Theory>
    <InlineData("HMREC")>
    <InlineData("HMRECC")>
    <InlineData("OPD")>
    Public Sub OpensInEachLayoutWithListsAndViewMode(ByVal sPara As String)
        Using f = OpenForm(sPara)
            Assert.Equal("Patient Receipts @ Test Clinic (tester) Ver. " & GetType(HMUpdtREC).Assembly.GetName().Version.ToString(), f.Text)
            Assert.Equal({"STAFF", "ZAKAT"}, f.paymentmode.Items.Cast(Of DataRowView).Select(Function(r) r("paymdesc")))
            Assert.Equal(2, f.drname.Items.Count)
            Assert.Equal({"EVENING", "MORNING"}, f.staffshift.Items.Cast(Of DataRowView).Select(Function(r) r("sessiondesc")))
            Assert.Equal(2, f.surgery_name.Items.Count)
            Assert.Equal(sPara <> "OPD", f.consultation.Visible And f.PanelSRB.Visible)
            Assert.Equal(sPara <> "HMRECC", f.DataGridView1.Visible And f.daycare.Visible)
            Assert.True(f.cmdNew.Enabled)
            Assert.False(f.cmdEdt.Enabled Or f.cmdSav.Enabled Or f.cmdDel.Enabled Or f.cmdPrvw.Enabled)
            Assert.True(f.mrno.ReadOnly)
        End Using
    End Sub
End Class
