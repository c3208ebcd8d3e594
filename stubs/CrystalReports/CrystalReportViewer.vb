' STAND-IN for the Crystal Reports viewer control: it shows a report's plain text (see
' ReportDocument), and PrintReport, having no printer here, writes that text to a file in the
' folder named by the CRYSTAL_PRINT_DIR environment variable (default: prints under the current
' folder).
Imports System.IO
Imports CrystalDecisions.CrystalReports.Engine

Namespace CrystalDecisions.Windows.Forms

    Public Class CrystalReportViewer
        Inherits UserControl

        Private ReadOnly txtReport As New TextBox With {.Multiline = True, .ReadOnly = True, .ScrollBars = ScrollBars.Both, .WordWrap = False, .Dock = DockStyle.Fill}
        Private mReport As Object

        Public Sub New()
            Controls.Add(txtReport)
        End Sub

        Public Property ReportSource As Object
            Get
                Return mReport
            End Get
            Set(ByVal value As Object)
                mReport = value
                txtReport.Text = CType(value, ReportDocument).ToText()
            End Set
        End Property

        Public Sub PrintReport()
            Dim sFolder As String = Environment.GetEnvironmentVariable("CRYSTAL_PRINT_DIR")
            If String.IsNullOrEmpty(sFolder) Then sFolder = Path.Combine(Environment.CurrentDirectory, "prints")
            Directory.CreateDirectory(sFolder)
            File.WriteAllText(Path.Combine(sFolder, Format(Now, "yyyyMMddHHmmssfff") & "-" & mReport.GetType().Name & ".txt"), txtReport.Text)
        End Sub
    End Class

End Namespace
