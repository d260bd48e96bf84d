Friend Class ListViewItemComparer
    Implements IComparer
    Private col As Integer

    Public Sub New()
        col = FVCOL_NAME
    End Sub

    Public Sub New(ByVal column As Integer)
        col = column
    End Sub

    Public Function Compare(ByVal x As Object, ByVal y As Object) As Integer Implements IComparer.Compare
        ' Any column other than 0, 1 or 2 falls through and returns 0, so every pair compares
        ' equal.
        Select Case col
            Case FVCOL_NAME
                'sort by name
                Return String.Compare(CType(x, ListViewItem).SubItems(col).Text, CType(y, ListViewItem).SubItems(col).Text)
            Case FVCOL_MOD
                'sort by date; we must convert the incoming values to a date for comparison
                'on the other columns strings will do just fine
                Dim xDate As Date = CType(CType(x, ListViewItem).SubItems(col).Text, Date)
                Dim yDate As Date = CType(CType(y, ListViewItem).SubItems(col).Text, Date)
                ' DateDiff gives yDate minus xDate in whole seconds, so times within the same
                ' second compare equal.
                Dim secondsDiff As Long = DateDiff(DateInterval.Second, xDate, yDate)
                'A positive difference means sort x before y.  Negative difference means sort y before x
                If secondsDiff > 0 Then
                    Return -1
                ElseIf secondsDiff < 0 Then
                    Return 1
                End If
                Return 0
            Case FVCOL_SIZE
                'sort by size.  See comments for date sort.
                Dim xLong As Long = CType(x, ListViewItem).SubItems(col).Text
                Dim yLong As Long = CType(y, ListViewItem).SubItems(col).Text
                If xLong > yLong Then
                    Return 1
                ElseIf xLong < yLong Then
                    Return -1
                End If
                Return 0
        End Select
    End Function
End Class
