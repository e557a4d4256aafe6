''' <summary>
''' Lists the files given as arguments with their CRC-32 and last write time, sorted by name, then newest first.
''' </summary>
Module Example
    Sub Main(ByVal args() As String)
        Dim view As New ListView()
        view.CreateControl()
        For Each fileName As String In args
            view.Items.Add(New ListViewItem({Path.GetFileName(fileName),
                Crc32.ComputeChecksum(File.ReadAllBytes(fileName)).ToString("X8"),
                File.GetLastWriteTime(fileName).ToString()}))
        Next
        view.ListViewItemSorter = New ListViewItemComparer(0, SortOrder.Ascending, False)
        PrintRows("By name:", view)
        view.ListViewItemSorter = New ListViewItemComparer(2, SortOrder.Descending, True)
        PrintRows("By last write time, newest first:", view)
    End Sub

    Private Sub PrintRows(ByVal title As String, ByVal view As ListView)
        Console.WriteLine(title)
        For Each item As ListViewItem In view.Items
            Console.WriteLine(String.Join(vbTab, item.SubItems.Cast(Of ListViewItem.ListViewSubItem)().Select(Function(s) s.Text)))
        Next
    End Sub
End Module
