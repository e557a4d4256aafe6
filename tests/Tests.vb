''' <summary>
''' Checks Crc32 against the standard check value and ListViewItemComparer through a real ListView.
''' The Sorted helper loads the shared Rows and assigns the comparer, then reads the names back.
''' DontCompareLocksSortingOut flips the shared dontCompare flag and restores it in Finally.
''' </summary>
Public Class Tests
    ' Sorts Rows (name, date) through a ListView whose handle exists and returns the names in order.
    Private Shared Function Sorted(sorter As ListViewItemComparer) As String
        Using view As New ListView()
            view.CreateControl()
            For Each row As String() In Rows
                view.Items.Add(New ListViewItem(row))
            Next
            ' No Sort call follows, so the expected order relies on this assignment alone
            ' reordering the items.
            view.ListViewItemSorter = sorter
            Return String.Join(",", view.Items.Cast(Of ListViewItem)().Select(Function(i) i.Text))
        End Using
    End Function

    ''' <summary>
    ''' Unpadded months tell a date sort from a text sort: as text "2024-10-01" precedes
    ''' "2024-9-01", giving c,a,b, while as dates it gives c,b,a.
    ''' </summary>
    Private Shared ReadOnly Rows As String()() = {
        New String() {"b", "2024-9-01"}, New String() {"a", "2024-10-01"}, New String() {"c", "2023-12-31"}}

    <Fact>
    Public Sub ComputeChecksumGivesStandardCrc32()
        Assert.Equal(&HCBF43926UI, Crc32.ComputeChecksum(Text.Encoding.ASCII.GetBytes("123456789")))
        Assert.Equal(0UI, Crc32.ComputeChecksum(New Byte() {}))
    End Sub

    <Fact>
    Public Sub SortsByTextColumn()
        Assert.Equal("a,b,c", Sorted(New ListViewItemComparer(0, SortOrder.Ascending, False)))
        Assert.Equal("c,b,a", Sorted(New ListViewItemComparer(0, SortOrder.Descending, False)))
        ' The parameterless constructor is expected to sort column 0 descending.
        Assert.Equal("c,b,a", Sorted(New ListViewItemComparer()))
    End Sub

    <Fact>
    Public Sub SortsByDateColumn()
        Assert.Equal("c,b,a", Sorted(New ListViewItemComparer(1, SortOrder.Ascending, True)))
        Assert.Equal("a,b,c", Sorted(New ListViewItemComparer(1, SortOrder.Descending, True)))
    End Sub

    <Fact>
    Public Sub DontCompareLocksSortingOut()
        dontCompare = True
        Try
            ' Every comparison answers 0, so insertion order b,a,c survives.
            Assert.Equal("b,a,c", Sorted(New ListViewItemComparer(0, SortOrder.Ascending, False)))
        Finally
            dontCompare = False
        End Try
    End Sub

    <Fact>
    Public Sub DateCellThatDoesNotParseThrows()
        Dim comparer As New ListViewItemComparer(1, SortOrder.Ascending, True)
        Assert.Throws(Of FormatException)(
            Function() comparer.Compare(New ListViewItem({"a", "not a date"}), New ListViewItem({"b", "2024-9-01"})))
    End Sub
End Class
