' Mono adaptation of the grids: Mono's DataGridView makes no column for a byte[] field (the Save.
' image of the salary lists), so every later column index would shift by one. This DataGridView of
' the root namespace, which the forms' grids resolve to, adds an unbound image column in that
' field's place, as .NET shows it; .NET's own image column is left as it is.
Public Class DataGridView
    Inherits System.Windows.Forms.DataGridView

    Protected Overrides Sub OnDataSourceChanged(e As EventArgs)
        MyBase.OnDataSourceChanged(e)
        Dim 表 As DataTable = TryCast(DataSource, DataTable)
        If 表 Is Nothing Then Exit Sub
        For Each 欄 As DataColumn In 表.Columns
            If 欄.DataType Is GetType(Byte()) AndAlso Not Columns.Contains(欄.ColumnName) Then
                Columns.Insert(欄.Ordinal, New DataGridViewImageColumn With {.Name = 欄.ColumnName, .HeaderText = 欄.ColumnName})
            End If
        Next
    End Sub
End Class
