''' <summary>The plain receipt report. Parameter 0 is a flag that RefrPrnt sets to 0.</summary>
Public Class HMPrntRcptNew
    Inherits CrystalDecisions.CrystalReports.Engine.ReportClass

    Protected Overrides ReadOnly Property ParameterCount As Integer
        Get
            Return 1
        End Get
    End Property
End Class
