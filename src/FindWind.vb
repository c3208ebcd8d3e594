Imports System.Text.RegularExpressions

''' <summary>
''' The lookup window HelpModule.HelpShow opens. It lists the rows of sHelpRSet, narrows them to
''' those whose sHelpColName holds the typed text, and on Enter or a double-click hands back the
''' chosen row's sHelpRetuCol value in sHelpText with sHelpSele True. Escape closes it with
''' nothing chosen.
''' </summary>
Public Class FindWind
    Inherits System.Windows.Forms.Form

    Friend WithEvents txtFind As TextBox
    Friend WithEvents FindGrid As DataGridView
    Private dtHelp As DataTable

    Public Sub New()
        txtFind = New TextBox With {.Dock = DockStyle.Top}
        FindGrid = New DataGridView With {.Dock = DockStyle.Fill, .ReadOnly = True, .AllowUserToAddRows = False,
            .SelectionMode = DataGridViewSelectionMode.FullRowSelect, .MultiSelect = False, .RowHeadersVisible = False,
            .AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.Fill}
        Controls.Add(FindGrid)
        Controls.Add(txtFind)
        ClientSize = New Size(600, 400)
        StartPosition = FormStartPosition.CenterParent
        ShowInTaskbar = False
    End Sub

    Private Sub FindWind_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Text = sHelpCapt
        dtHelp = getdata(dsnCompType, dsnCompStr, sHelpRSet)
        FindGrid.DataSource = dtHelp.DefaultView
        ' sHelpColWidth gives the relative widths of the first columns, e.g. "20,60,".
        Dim sWidths() As String = Split(sHelpColWidth, ",")
        For i As Integer = 0 To Math.Min(sWidths.Length, FindGrid.Columns.Count) - 1
            If Val(sWidths(i)) > 0 Then FindGrid.Columns(i).FillWeight = Val(sWidths(i))
        Next
        txtFind.Select()
    End Sub

    Private Sub txtFind_TextChanged(sender As Object, e As EventArgs) Handles txtFind.TextChanged
        ' The typed text is matched literally: quotes are doubled and the LIKE wildcards bracketed.
        Dim sText As String = Regex.Replace(Trim(txtFind.Text), "[\[\]*%]", "[$0]").Replace("'", "''")
        dtHelp.DefaultView.RowFilter = If(sText = "", "", "Convert([" & sHelpColName & "], 'System.String') like '%" & sText & "%'")
    End Sub

    Protected Overrides Function ProcessCmdKey(ByRef msg As Message, ByVal keyData As Keys) As Boolean
        If keyData = Keys.Enter Then
            Choose()
            Return True
        ElseIf keyData = Keys.Escape Then
            Close()
            Return True
        End If
        Return MyBase.ProcessCmdKey(msg, keyData)
    End Function

    Private Sub FindGrid_CellDoubleClick(sender As Object, e As DataGridViewCellEventArgs) Handles FindGrid.CellDoubleClick
        If e.RowIndex >= 0 Then Choose()
    End Sub

    Private Sub Choose()
        Dim oRow As DataGridViewRow = If(FindGrid.CurrentRow, If(FindGrid.Rows.Count > 0, FindGrid.Rows(0), Nothing))
        If oRow Is Nothing Then Exit Sub
        sHelpText = Convert.ToString(oRow.Cells(sHelpRetuCol).Value)
        sHelpSele = True
        Close()
    End Sub
End Class
