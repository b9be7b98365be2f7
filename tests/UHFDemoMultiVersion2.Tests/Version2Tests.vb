''' <summary>
''' The Version 2 tab and its relay group.
''' </summary>
Public Class Version2Tests

    <Fact>
    Public Sub ReadTagDataListsOneRowPerTag()
        Using ui As New Session()
            ui.Connect(2, "E20000000000000000000001", "3000AABB")
            ui.Form.cmbVersion2ReadMemory.SelectedIndex = 0
            ui.Form.udVersion2ReadPosition.Value = 1
            ' Position 1 and length 3 ask for three two-byte words, which is 12 hex digits for
            ' each tag.
            ui.Form.udVersion2ReadLength.Value = 3
            Session.Click(ui.Form.cmdVersion2ReadData)
            ' The count label reads "2" once both tags have answered.
            Assert.True(ui.WaitFor(Function() ui.Form.lblVersion2ReadDataCount.Text = "2"))
            ' Joins column 1 (the EPC) and column 2 (the data) of each row so the whole table can
            ' be compared at once.
            Dim astrRows As String() = ui.Form.lvReadDataResult.Items.Cast(Of ListViewItem)().Select(Function(i) i.SubItems(1).Text & "|" & i.SubItems(2).Text).ToArray()
            Assert.Equal({"e20000000000000000000001|3000e2000000", "3000aabb|10003000aabb"}, astrRows)
        End Using
    End Sub

    <Fact>
    Public Sub WriteTagDataCountsTheTagWritten()
        Using ui As New Session()
            ui.Connect(2, "3000AABB")
            ui.Form.txtVersion2WriteData.Text = "BEEF"
            ui.Form.udVersion2WritePosition.Value = 1
            ' "BEEF" is written at word position 1 on the single tag, and the count label is
            ' expected to report one tag written.
            Session.Click(ui.Form.cmdVersion2WriteData)
            Assert.True(ui.WaitFor(Function() ui.Form.lblVersion2WriteDataCount.Text = "1"))
            ui.Form.udVersion2ReadLength.Value = 2
            Session.Click(ui.Form.cmdVersion2ReadData)
            Assert.True(ui.WaitFor(Function() ui.Form.lvReadDataResult.Items.Count = 1))
            ' The read position is left as the form set it. The 8 hex digits are word "0000"
            ' followed by the written "beef".
            Assert.Equal("0000beef", ui.Form.lvReadDataResult.Items(0).SubItems(2).Text)
        End Using
    End Sub

    <Fact>
    Public Sub WriteEPCThroughWriteTagDataChangesTheEPC()
        Using ui As New Session()
            ui.Connect(2, "3000AABB")
            ui.Form.txtVersion2WriteEPCData.Text = "112233445566"
            Session.Click(ui.Form.cmdVersion2WriteEPC)
            Assert.True(ui.WaitFor(Function() ui.Form.lblVersion2WriteEPCCount.Text = "1"))
            ' Writing the EPC updates only its own count label. The Write Data count stays empty.
            Assert.Equal("", ui.Form.lblVersion2WriteDataCount.Text)
            ui.ReadOnce(1)
            Assert.Equal({"112233445566"}, ui.ListedTags())
        End Using
    End Sub

    <Fact>
    Public Sub GPIO4IsReadBackOnInput2()
        Using ui As New Session()
            ui.Connect(2, "3000AABB")
            ' Sets GPIO4 high and then low. After each setting, input 2 is expected to follow it
            ' while input 1 stays "0".
            For Each fHigh As Boolean In {True, False}
                Session.Click(If(fHigh, ui.Form.cmdVersion2SetGPIO4High, ui.Form.cmdVersion2SetGPIO4Low))
                Session.Click(ui.Form.cmdVersion2ReadGPIO)
                Assert.True(ui.WaitFor(Function() ui.Form.txtVersion2GPIO2.Text <> ""))
                Assert.Equal("0", ui.Form.txtVersion2GPIO1.Text)
                Assert.Equal(If(fHigh, "1", "0"), ui.Form.txtVersion2GPIO2.Text)
            Next
            ' No message box may appear at any point in this sequence.
            Assert.Empty(ui.Boxes)
        End Using
    End Sub

End Class
