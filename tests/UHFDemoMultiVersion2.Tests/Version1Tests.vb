''' <summary>
''' The Version 1 tab.
''' </summary>
Public Class Version1Tests

    <Fact>
    Public Sub WriteEPCThenReadOnceListsTheNewEPC()
        Using ui As New Session()
            ui.Connect(1, "3000AABB")
            ' The new EPC is six bytes, written as 12 hex digits.
            ui.Form.txtVersion1WriteEPCData.Text = "112233445566"
            Session.Click(ui.Form.cmdVersion1WriteEPC)
            Assert.True(ui.WaitForBox("Write EPC: EPC successfully written!"))
            ui.ReadOnce(1)
            Assert.Equal({"112233445566"}, ui.ListedTags())
        End Using
    End Sub

    <Fact>
    Public Sub ReadWordBlockOfTheSelectedTag()
        Using ui As New Session()
            ui.Connect(1, "E20000000000000000000001", "3000AABB")
            ui.ReadOnce(2)
            ui.Form.lstTagID.SelectedIndex = 0
            ui.Form.cmbVersion1ReadMemory.SelectedIndex = 0
            ui.Form.udVersion1ReadPosition.Value = 2
            ' Memory index 0, from position 2, with a length of 6. The expected result is 24 hex
            ' digits, which is 12 bytes, so each unit of length is two bytes.
            ui.Form.udVersion1ReadLength.Value = 6
            Session.Click(ui.Form.cmdVersion1ReadWordBlock)
            Assert.True(ui.WaitFor(Function() ui.Form.txtVersion1ReadResult.Text = "e20000000000000000000001"))

            ' The checksum covers the whole password, its last byte too.
            ui.Form.txtVersion1ReadResult.Text = ""
            ' ReaderModule is called directly with password {0, 0, 0, 1}, memory 1, position 2 and
            ' length 6. The box was cleared first, so only the reply to this call can refill it.
            ReaderModule.ReadWordBlockVersion1(ui.Form.HexStringToByteArray("E20000000000000000000001"), {0, 0, 0, 1}, 1, 2, 6)
            Assert.True(ui.WaitFor(Function() ui.Form.txtVersion1ReadResult.Text = "e20000000000000000000001"))
        End Using
    End Sub

    <Fact>
    Public Sub WriteWordBlockNeedsTagAndDataThenWrites()
        Using ui As New Session()
            ui.Connect(1, "3000AABB")
            ui.Form.txtVersion1WriteData.Text = "1234ABCD"
            ' No tag has been read yet, so the missing tag is reported even though data is
            ' present.
            Session.Click(ui.Form.cmdVersion1WriteWordBlock)
            Assert.True(ui.WaitForBox("Error: Please select a tag to write the data to"))
            ui.ReadOnce(1)
            ' Reading a single tag fills the Version 1 selected-tag box with that tag without any
            ' click.
            Assert.Equal("3000aabb", ui.Form.txtVersion1SelectedTag.Text)
            ui.Form.txtVersion1WriteData.Text = ""
            Session.Click(ui.Form.cmdVersion1WriteWordBlock)
            Assert.True(ui.WaitForBox("Error: Please enter the data to write in hex digits."))

            ui.Form.txtVersion1WriteData.Text = "1234ABCD"
            ui.Form.udVersion1WritePosition.Value = 1
            ' Four bytes are written at position 1.
            Session.Click(ui.Form.cmdVersion1WriteWordBlock)
            Assert.True(ui.WaitForBox("Write Word Block: Data successfully written!"))
            ui.Form.udVersion1ReadPosition.Value = 0
            ui.Form.udVersion1ReadLength.Value = 3
            Session.Click(ui.Form.cmdVersion1ReadWordBlock)
            ' Reading 3 units from position 0 gives 12 hex digits: "0000" first, then "1234abcd".
            ' This shows that the write position counts two-byte words.
            Assert.True(ui.WaitFor(Function() ui.Form.txtVersion1ReadResult.Text = "00001234abcd"))
        End Using
    End Sub

End Class
