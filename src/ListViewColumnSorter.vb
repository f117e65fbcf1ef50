''' <summary>
''' Sorts the items of stampa_pdf's lists by the text of one column, ascending or descending by
''' Order; with Order None they stay as they are.
''' </summary>
Public Class ListViewColumnSorter
    Implements IComparer

    Public Property SortColumn As Integer = 0
    Public Property Order As SortOrder = SortOrder.None

    Public Function Compare(ByVal x As Object, ByVal y As Object) As Integer Implements IComparer.Compare
        If Order = SortOrder.None Then Return 0
        Dim result As Integer = String.Compare(CType(x, ListViewItem).SubItems(SortColumn).Text, CType(y, ListViewItem).SubItems(SortColumn).Text)
        If Order = SortOrder.Descending Then Return -result
        Return result
    End Function
End Class
