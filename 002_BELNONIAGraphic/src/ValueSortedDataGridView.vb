Imports System.ComponentModel

''' <summary>
''' A DataGridView whose column sort compares the cell values, as the .NET grid does. The Mono grid
''' compares the formatted texts as numbers, which fails on formats such as "0.0 %".
''' </summary>
Public Class ValueSortedDataGridView
    Inherits DataGridView

    Public Overrides Sub Sort(dataGridViewColumn As DataGridViewColumn, direction As ListSortDirection)
        Sort(New CellValueComparer(dataGridViewColumn.Index, If(direction = ListSortDirection.Ascending, 1, -1)))
        dataGridViewColumn.HeaderCell.SortGlyphDirection = If(direction = ListSortDirection.Ascending, SortOrder.Ascending, SortOrder.Descending)
    End Sub

    ''' <summary>Orders rows by the value of one cell; empty cells come first.</summary>
    Private Class CellValueComparer
        Implements IComparer

        Private ReadOnly _column As Integer
        Private ReadOnly _sign As Integer

        Public Sub New(column As Integer, sign As Integer)
            _column = column
            _sign = sign
        End Sub

        Public Function Compare(x As Object, y As Object) As Integer Implements IComparer.Compare
            Return _sign * Comparer.Default.Compare(CType(x, DataGridViewRow).Cells(_column).Value, CType(y, DataGridViewRow).Cells(_column).Value)
        End Function
    End Class

End Class
