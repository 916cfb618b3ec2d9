''' <summary>
''' Orders ListView items by the text of one subitem column, scaling the string comparison by the
''' sort direction.
''' </summary>
Public Class ListViewItemComparer
    Implements IComparer
    Private ReadOnly Col, Ordre As Integer
    Sub New(Column As Integer, Order As SortOrder)
        Col = Column
        Select Case Order
            Case SortOrder.Ascending
                Ordre = 1
            Case SortOrder.Descending
                Ordre = -1
            ' None makes every comparison return 0, leaving all pairs equal.
            Case SortOrder.None
                Ordre = 0
        End Select
    End Sub
    Public Function Compare(x As Object, y As Object) As Integer Implements IComparer.Compare
        Try
            Compare = Ordre * [String].Compare(CType(x, ListViewItem).SubItems(Col).Text, CType(y, ListViewItem).SubItems(Col).Text)
        Catch
            ' Any failure, such as a column index beyond an item's subitems, treats the pair as
            ' equal.
            Compare = 0
        End Try
    End Function
End Class
