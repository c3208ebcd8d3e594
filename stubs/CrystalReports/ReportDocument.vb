' STAND-IN for the Crystal Reports run-time, which is not served by NuGet: a plain report object
' with only the members the Patient Receipts form calls. It renders no layout: its text is the
' report's name, its parameter values and the rows of its data source.
Imports System.Text

Namespace CrystalDecisions.CrystalReports.Engine

    Public Class ReportDocument
        Private ReadOnly mParameters As New Dictionary(Of Integer, Object)
        Private mData As DataTable

        ''' <summary>How many parameters the report defines; a report class overrides it.</summary>
        Protected Overridable ReadOnly Property ParameterCount As Integer
            Get
                Return 0
            End Get
        End Property

        Public Sub SetDataSource(ByVal dataSet As DataTable)
            mData = dataSet
        End Sub

        Public Sub SetParameterValue(ByVal index As Integer, ByVal value As Object)
            If index < 0 OrElse index >= ParameterCount Then Throw New ArgumentOutOfRangeException("index", "Invalid parameter index " & index & " for " & Me.GetType().Name)
            mParameters(index) = value
        End Sub

        ''' <summary>The report as plain text: name, parameter values, then one line a data row.</summary>
        Friend Function ToText() As String
            Dim sb As New StringBuilder
            sb.AppendLine(Me.GetType().Name)
            For i As Integer = 0 To ParameterCount - 1
                sb.AppendLine("Parameter " & i & ": " & If(mParameters.ContainsKey(i), Convert.ToString(mParameters(i)), ""))
            Next
            If mData IsNot Nothing Then
                For Each oRow As DataRow In mData.Rows
                    Dim sCells As New List(Of String)
                    For Each oColumn As DataColumn In mData.Columns
                        sCells.Add(oColumn.ColumnName & "=" & Convert.ToString(oRow(oColumn)))
                    Next
                    sb.AppendLine(String.Join("; ", sCells))
                Next
            End If
            Return sb.ToString()
        End Function
    End Class

    Public Class ReportClass
        Inherits ReportDocument
    End Class

End Namespace
