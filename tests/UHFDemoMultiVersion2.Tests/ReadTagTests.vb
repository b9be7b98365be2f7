''' <summary>
''' J8 and J9: reading tag IDs once and continuously.
''' </summary>
Public Class ReadTagTests

    <Theory>
    <InlineData(1)>
    <InlineData(2)>
    <InlineData(3)>
    Public Sub ReadOnceListsEachTagInListAndTable(ByVal intVersion As Integer)
        Using ui As New Session()
            ui.Connect(intVersion, "E20000000000000000000001", "3000AABB")
            ui.ReadOnce(2)
            Assert.Equal({"e20000000000000000000001", "3000aabb"}, ui.ListedTags())
            Dim row As ListViewItem = ui.Form.lvTag.Items("3000aabb")
            Assert.Equal({"", "2", "3000aabb", If(intVersion = 1, "0", "80"), "1"}, row.SubItems.Cast(Of ListViewItem.ListViewSubItem)().Select(Function(s) s.Text).ToArray())
        End Using
    End Sub

End Class
