''' <summary>
''' Sorts ListView1 by one column's text read as a number, ascending (9 before 10).
''' </summary>
Public Class ListViewItemComparerNum
    Implements System.Collections.IComparer

    Private col As Integer

    Public Sub New(ByVal column As Integer)
        col = column
    End Sub

    Public Function Compare(ByVal x As Object, ByVal y As Object) As Integer Implements System.Collections.IComparer.Compare
        Return Val(CType(x, ListViewItem).SubItems(col).Text).CompareTo(Val(CType(y, ListViewItem).SubItems(col).Text))
    End Function

End Class
