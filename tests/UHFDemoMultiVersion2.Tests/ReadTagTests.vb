''' <summary>
''' Reading tag IDs once and continuously.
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
            ' Table rows are looked up by the lower-case EPC as their key.
            Dim row As ListViewItem = ui.Form.lvTag.Items("3000aabb")
            ' The expected columns are the same for every version except the fourth, which is "0"
            ' for version 1 and "80" for the others. The last column, "1", is the read count.
            Assert.Equal({"", "2", "3000aabb", If(intVersion = 1, "0", "80"), "1"}, row.SubItems.Cast(Of ListViewItem.ListViewSubItem)().Select(Function(s) s.Text).ToArray())
        End Using
    End Sub

    <Fact>
    Public Sub ReadOnceShowsASCIIAndNoTagsDetected()
        Using ui As New Session()
            ui.Connect(2, "414243444546")
            ' ASCII display is switched on before reading. The list and the third column then show
            ' text, while the row key stays the hex EPC.
            ui.Form.radioDisplayASCII.Checked = True
            ui.ReadOnce(1)
            Assert.Equal({"ABCDEF"}, ui.ListedTags())
            Assert.Equal("ABCDEF", ui.Form.lvTag.Items("414243444546").SubItems(2).Text)
        End Using
        Using ui As New Session()
            ui.Connect(3)
            Session.Click(ui.Form.cmdReadTagID)
            Assert.True(ui.WaitFor(Function() ui.ListedTags().Contains("(no tags detected)")))
        End Using
    End Sub

    <Fact>
    Public Sub ReadContinuouslyRaisesCountsUntilStopped()
        Using ui As New Session()
            ui.Connect(2, "3000AABB")
            Session.Click(ui.Form.cmdToggleReadTagID)
            Assert.Equal("Stop Reading", ui.Form.cmdToggleReadTagID.Text)
            Assert.False(ui.Form.cmdReadTagID.Enabled)
            ' Takes the read count from the fifth column of the first row, or 0 while the table is
            ' empty.
            Dim fnCount As Func(Of Integer) = Function() If(ui.Form.lvTag.Items.Count = 0, 0, CInt(ui.Form.lvTag.Items(0).SubItems(4).Text))
            Assert.True(ui.WaitFor(Function() fnCount() >= 3))

            Session.Click(ui.Form.cmdToggleReadTagID)
            Assert.Equal("Start Reading", ui.Form.cmdToggleReadTagID.Text)
            Assert.True(ui.Form.cmdReadTagID.Enabled)
            ' A condition that is never true makes WaitFor pump messages for the whole time. This
            ' lets any read already in flight land before the count is sampled.
            ui.WaitFor(Function() False, 300)
            Dim intStopped As Integer = fnCount()
            ui.WaitFor(Function() False, 500)
            ' The count must stay the same over another 500 ms. The single row shows that repeated
            ' reads of one tag update that row instead of adding new ones.
            Assert.Equal(intStopped, fnCount())
            Assert.Equal(1, ui.Form.lvTag.Items.Count)
        End Using
    End Sub

End Class
