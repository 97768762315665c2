Option Strict Off
Option Explicit On

Partial Friend Class CondSet

    ''' <summary>
    ''' Mono's DataGridView.Sort(column, direction) compares the cell text and raises no
    ''' SortCompare. This comparer gives grdCondSet the order the framework gives it with
    ''' grdCondSet_SortCompare in a descending sort: that handler's result, reversed.
    ''' </summary>
    Friend Class CondSetDescendingComparer
        Implements System.Collections.IComparer

        Public Function Compare(ByVal x As Object, ByVal y As Object) As Integer Implements System.Collections.IComparer.Compare
            Dim col As Integer = CondSet.grdCondSet_CONDNO_Column.Index
            Dim e As New System.Windows.Forms.DataGridViewSortCompareEventArgs(CondSet.grdCondSet.Columns(col), x.Cells(col).Value, y.Cells(col).Value, x.Index, y.Index)
            CondSet.grdCondSet_SortCompare(CondSet.grdCondSet, e)
            Return -e.SortResult
        End Function
    End Class

End Class
