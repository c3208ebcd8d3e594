''' <summary>Shows a receipt report in CrystalReportViewer1.</summary>
Public Class ShowCrystal
    Inherits System.Windows.Forms.Form

    Friend WithEvents CrystalReportViewer1 As CrystalDecisions.Windows.Forms.CrystalReportViewer

    Public Sub New()
        ' The viewer fills the form, and FormHost.ReadReport reads the shown report text from the
        ' viewer's first child control.
        CrystalReportViewer1 = New CrystalDecisions.Windows.Forms.CrystalReportViewer With {.Dock = DockStyle.Fill}
        Controls.Add(CrystalReportViewer1)
        ClientSize = New Size(900, 700)
        StartPosition = FormStartPosition.CenterParent
        Text = "Report"
    End Sub
End Class
