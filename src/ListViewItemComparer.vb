''' <summary>
''' Orders LV's rows by the text of one column. LV_ColumnClick sets it as the sorter.
''' </summary>
Public Class ListViewItemComparer
    Implements IComparer

    Dim col As Integer

    Public Sub New(ByVal column As Integer)
        col = column
    End Sub

    Public Function Compare(ByVal x As Object, ByVal y As Object) As Integer Implements IComparer.Compare
        Return String.Compare(CType(x, ListViewItem).SubItems(col).Text, CType(y, ListViewItem).SubItems(col).Text)
    End Function
End Class
