''' <summary>
''' Orders ListView rows by the text of one column, as set by a click on its header.
''' </summary>
Public Class ListViewItemComparer
    Implements IComparer

    Private ReadOnly col As Integer

    Public Sub New(ByVal column As Integer)
        col = column
    End Sub

    Public Function Compare(ByVal x As Object, ByVal y As Object) As Integer Implements IComparer.Compare
        Return String.Compare(CellText(x), CellText(y))
    End Function

    ' A row shorter than the column sorts as empty text.
    Private Function CellText(ByVal item As Object) As String
        Dim row As ListViewItem = CType(item, ListViewItem)
        If col < row.SubItems.Count Then Return row.SubItems(col).Text
        Return ""
    End Function
End Class
