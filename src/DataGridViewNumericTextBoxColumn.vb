''' <summary>
''' A text box column for amounts: typed text is kept to digits, and to one decimal point where
''' AllowDecimal is True.
''' </summary>
Public Class DataGridViewNumericTextBoxColumn
    Inherits DataGridViewTextBoxColumn

    Public Property AllowDecimal As Boolean

    Public Sub New()
        CellTemplate = New DataGridViewNumericTextBoxCell
    End Sub

    Public Overrides Function Clone() As Object
        Dim oColumn As DataGridViewNumericTextBoxColumn = MyBase.Clone()
        oColumn.AllowDecimal = AllowDecimal
        Return oColumn
    End Function
End Class

Public Class DataGridViewNumericTextBoxCell
    Inherits DataGridViewTextBoxCell

    Public Overrides Sub InitializeEditingControl(rowIndex As Integer, initialFormattedValue As Object, dataGridViewCellStyle As DataGridViewCellStyle)
        MyBase.InitializeEditingControl(rowIndex, initialFormattedValue, dataGridViewCellStyle)
        ' The grid reuses one editing box for every text cell, so the handler is added once and
        ' checks which column is being edited.
        RemoveHandler DataGridView.EditingControl.KeyPress, AddressOf KeepNumeric
        AddHandler DataGridView.EditingControl.KeyPress, AddressOf KeepNumeric
    End Sub

    Private Shared Sub KeepNumeric(sender As Object, e As KeyPressEventArgs)
        Dim oBox As DataGridViewTextBoxEditingControl = sender
        Dim oColumn = TryCast(oBox.EditingControlDataGridView.CurrentCell.OwningColumn, DataGridViewNumericTextBoxColumn)
        If oColumn Is Nothing OrElse Char.IsControl(e.KeyChar) OrElse Char.IsDigit(e.KeyChar) Then Exit Sub
        ' A point is kept when decimals are allowed and the text holds none outside the selection.
        If e.KeyChar = "." AndAlso oColumn.AllowDecimal AndAlso Not oBox.Text.Remove(oBox.SelectionStart, oBox.SelectionLength).Contains(".") Then Exit Sub
        e.Handled = True
    End Sub
End Class
