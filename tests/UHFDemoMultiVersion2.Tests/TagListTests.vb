Imports System.Reflection
Imports System.Web.UI

''' <summary>
''' The tag list helpers and the key filters.
''' </summary>
Public Class TagListTests

    ''' <summary>
    ''' The event args are the left button with two clicks at (5, 5). OnMouseDoubleClick is invoked
    ''' through reflection because it is protected, and Session.DoubleClick cannot be used because
    ''' it raises only OnDoubleClick with empty args.
    ''' </summary>
    Private Shared Sub DoubleClickWithMouse(ByVal ctl As System.Windows.Forms.Control)
        GetType(System.Windows.Forms.Control).GetMethod("OnMouseDoubleClick", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(ctl, New Object() {New MouseEventArgs(MouseButtons.Left, 2, 5, 5, 0)})
    End Sub

    <Fact>
    Public Sub SelectingATagFillsTheTabsSelectedTagAndDoubleClickCopies()
        Using ui As New Session()
            ' Version 3 is chosen, so the first selection should fill the Version 3 selected-tag
            ' box.
            ui.Connect(3, "E20000000000000000000001", "3000AABB")
            ui.ReadOnce(2)
            ui.Form.lstTagID.SelectedIndex = 0
            Assert.Equal("e20000000000000000000001", ui.Form.txtVersion3SelectedTag.Text)
            ' After switching to the Version 1 tab, a new selection fills only that tab's box. The
            ' Version 3 box keeps the earlier tag.
            ui.Form.tabReadWrite.SelectedTab = ui.Form.tabVersion1
            ui.Form.lstTagID.SelectedIndex = 1
            Assert.Equal("3000aabb", ui.Form.txtVersion1SelectedTag.Text)
            Assert.Equal("e20000000000000000000001", ui.Form.txtVersion3SelectedTag.Text)
            DoubleClickWithMouse(ui.Form.lstTagID)
            Assert.Equal("3000aabb", Clipboard.GetText())

            ui.Form.tabReadWrite.SelectedTab = ui.Form.tabVersion2
            ' The reply handler is called directly with a Pair of two byte arrays, so no reader is
            ' involved. The data bytes BE EF should show as "beef", and double-clicking the row
            ' copies that text.
            ui.Form.ReadDataVersion2Reply(New Pair(New Byte() {&H30, 0}, New Byte() {&HBE, &HEF}), EventArgs.Empty)
            ui.Form.lvReadDataResult.Items(0).Selected = True
            DoubleClickWithMouse(ui.Form.lvReadDataResult)
            Assert.Equal("beef", Clipboard.GetText())
        End Using
    End Sub

    <Fact>
    Public Sub KeyFiltersLetOnlyHexDigitsOrDigitsThrough()
        Using ui As New Session()
            ' Raises OnKeyPress on the box and counts the key as passed when the handler leaves
            ' Handled False.
            Dim fnPasses As Func(Of TextBox, Char, Boolean) =
                Function(box, ch)
                    Dim args As New KeyPressEventArgs(ch)
                    GetType(System.Windows.Forms.Control).GetMethod("OnKeyPress", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(box, New Object() {args})
                    Return Not args.Handled
                End Function
            For Each box As TextBox In {ui.Form.txtVersion1WriteData, ui.Form.txtVersion2WriteEPCData, ui.Form.txtVersion3WriteEPCData, ui.Form.txtVersion3WriteData}
                ' For every write box, hex digits of either case and ChrW(22) pass, while 'g' and
                ' '-' are blocked.
                Assert.Equal({True, True, True, True, False, False}, ("aF7" & ChrW(22) & "g-").Select(Function(c) fnPasses(box, c)).ToArray())
            Next
            ' In the EAS password box, hex letters pass but ChrW(22) and 'z' are blocked, unlike
            ' in the write boxes.
            Assert.Equal({True, True, False, False}, ("fA" & ChrW(22) & "z").Select(Function(c) fnPasses(ui.Form.txtVersion3SetEASPassword, c)).ToArray())
            ' In the output power box, a digit and ChrW(8) pass, while a letter and '.' are
            ' blocked.
            Assert.Equal({True, True, False, False}, ("7" & ChrW(8) & "a.").Select(Function(c) fnPasses(ui.Form.txtOutputPower, c)).ToArray())
        End Using
    End Sub

End Class
