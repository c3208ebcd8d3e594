''' <summary>
''' The sales tax invoice report. Parameters: 0 a flag that RefrPrnt sets to 0, 1 the NTN, 2 the
''' SNTN, 3 the patient's CNIC.
''' </summary>
Public Class HMPrntRcptStax
    Inherits CrystalDecisions.CrystalReports.Engine.ReportClass

    Protected Overrides ReadOnly Property ParameterCount As Integer
        Get
            Return 4
        End Get
    End Property
End Class
