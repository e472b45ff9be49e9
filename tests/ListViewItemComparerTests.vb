''' <summary>
''' Checks that ListViewItemComparer orders a ListView by the column it is given, ascending or
''' descending.
''' </summary>
Public Class ListViewItemComparerTests

    <Theory>
    <InlineData(0, "b,c,a")>
    <InlineData(1, "a,c,b")>
    Public Sub SortsByOneColumn(ByVal order As Integer, ByVal expected As String)
        Using list As New ListView()
            list.Items.Add(New ListViewItem({"a", "3"}))
            list.Items.Add(New ListViewItem({"b", "1"}))
            list.Items.Add(New ListViewItem({"c", "2"}))

            list.CreateControl()
            ' Column 1 holds 3, 1, 2, so order 0 gives b, c, a and order 1 gives a, c, b.
            list.ListViewItemSorter = New ListViewItemComparer(1, order)

            Assert.Equal(expected, String.Join(",", list.Items.Cast(Of ListViewItem)().Select(Function(item) item.Text)))
        End Using
    End Sub

End Class
