Namespace Belderio.Units

    Partial Public Class ReportTable

        ''' <summary>
        ''' Sorts the rows by the text of column (0 is the first), numbers in text by their value
        ''' ("2" before "10").
        ''' </summary>
        Public Sub SortRows(ByVal column As Integer, ByVal order As Library.SortAlphaNum.SortOrder)
            Dim sign = If(order = Library.SortAlphaNum.SortOrder.Descending, -1, 1)
            Dim sorted = m_Rows.OrderBy(Function(row) CellText(row, column), New Library.AlphanumComparator()).ToList()
            If sign < 0 Then sorted.Reverse()
            m_Rows.Clear()
            m_Rows.AddRange(sorted)
        End Sub

        Private Shared Function CellText(ByVal row As Object(), ByVal column As Integer) As String
            If column >= row.Length OrElse row(column) Is Nothing Then Return Nothing
            Return row(column).ToString()
        End Function

    End Class

End Namespace
