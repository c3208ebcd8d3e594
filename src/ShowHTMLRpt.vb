''' <summary>Shows an HTML report that the form builds, in WebBrowser1.</summary>
Public Class ShowHTMLRpt
    Inherits System.Windows.Forms.Form

    Friend WithEvents WebBrowser1 As WebBrowser

    Public Sub New()
        WebBrowser1 = New WebBrowser With {.Dock = DockStyle.Fill}
        Controls.Add(WebBrowser1)
        ClientSize = New Size(900, 700)
        StartPosition = FormStartPosition.CenterParent
        Text = "Report"
    End Sub
End Class
