Option Strict Off

Imports Microsoft.VisualBasic

''' <summary>
''' Sorts ListView rows by the text of one column's subitem; an instance carries one fixed column
''' and direction, and the parameterless constructor gives column 0, ascending.
''' </summary>
Friend Class ListViewItemComparer
    Implements System.Collections.IComparer

    Private intCol As Integer = 0 'ソートする列
    ''' <summary>
    ''' Only 0 gives ascending order; any other value reverses the comparison.
    ''' </summary>
    Private intSort As Integer = 0 '昇順か降順(0:昇順,1:降順)

    ''' <summary>
    ''' コンストラクタ
    ''' </summary>
    ''' <remarks>起動時のみ</remarks>
    Public Sub New()
    End Sub
    ''' <summary>
    ''' コンストラクタ
    ''' </summary>
    ''' <param name="column">ソートする列</param>
    ''' <param name="sortflg">昇順・降順(0:昇順,1:降順)</param>
    ''' <remarks>昇順・降順を記憶する型</remarks>
    Public Sub New(ByVal column As Integer, ByVal sortflg As Integer)
        intCol = column 'ソートする列を指定する引数
        intSort = sortflg '昇順か降順を指定する引数
    End Sub

    ''' <summary>
    ''' コンストラクタ
    ''' </summary>
    ''' <param name="x">比較する値</param>
    ''' <param name="y">比較する値</param>
    ''' <returns>整数型</returns>
    ''' <remarks>比較した結果を返す型</remarks>
    Public Function Compare(ByVal x As Object, _
        ByVal y As Object) As Integer _
        Implements System.Collections.IComparer.Compare

        If intSort = 0 Then
            ' The comparison is a culture-aware text comparison, so numbers in a column sort as
            ' text: "10" comes before "9". The column index must exist in every item's SubItems.
            Return String.Compare( _
            DirectCast(x, ListViewItem).SubItems(intCol).Text, _
            DirectCast(y, ListViewItem).SubItems(intCol).Text)
        Else
            ' Negating the comparison result reverses the order for every pair, giving a
            ' descending sort.
            Return -String.Compare( _
                DirectCast(x, ListViewItem).SubItems(intCol).Text, _
                DirectCast(y, ListViewItem).SubItems(intCol).Text)
        End If
    End Function

End Class
