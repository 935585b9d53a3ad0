''' <summary>
''' Sorts ListView1 by one column's text, ascending.
''' </summary>
Public Class ListViewItemComparer
    Implements System.Collections.IComparer

    Private col As Integer

    Public Sub New(ByVal column As Integer)
        col = column
    End Sub

    Public Function Compare(ByVal x As Object, ByVal y As Object) As Integer Implements System.Collections.IComparer.Compare
        Return String.Compare(CType(x, ListViewItem).SubItems(col).Text, CType(y, ListViewItem).SubItems(col).Text)
    End Function

End Class
