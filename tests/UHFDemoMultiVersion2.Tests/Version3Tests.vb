''' <summary>
''' The Version 3 tab.
''' </summary>
Public Class Version3Tests

    ''' <summary>
    ''' Builds an eight-character string of "1" and "0" from Ant1 to Ant8 in order. For example,
    ''' only Ant3 and Ant8 checked gives "00100001".
    ''' </summary>
    Private Shared Function Antennas(ByVal ui As Session) As String
        Dim chk() As CheckBox = {ui.Form.chkVersion3Ant1, ui.Form.chkVersion3Ant2, ui.Form.chkVersion3Ant3, ui.Form.chkVersion3Ant4,
                                 ui.Form.chkVersion3Ant5, ui.Form.chkVersion3Ant6, ui.Form.chkVersion3Ant7, ui.Form.chkVersion3Ant8}
        Return String.Concat(chk.Select(Function(c) If(c.Checked, "1", "0")))
    End Function

    ''' <summary>
    ''' The output power box is emptied so the wait passes only on a fresh reply. The reply is
    ''' expected to bring power "30" along with the antenna pattern.
    ''' </summary>
    Private Shared Sub GetMultiplex(ByVal ui As Session, ByVal strExpected As String)
        ui.Form.txtOutputPower.Text = ""
        Session.Click(ui.Form.cmdVersion3GetMultiplex)
        Assert.True(ui.WaitFor(Function() ui.Form.txtOutputPower.Text <> ""))
        Assert.Equal("30", ui.Form.txtOutputPower.Text)
        Assert.Equal(strExpected, Antennas(ui))
    End Sub

    <Fact>
    Public Sub GetAndSetAntennaMultiplexingFor4And8Antennas()
        Using ui As New Session()
            ui.Connect(3, "3000AABB")
            GetMultiplex(ui, "10000000")
            ui.Form.chkVersion3Ant1.Checked = False
            ui.Form.chkVersion3Ant3.Checked = True
            ui.Form.chkVersion3Ant8.Checked = True
            ' The 4-antenna Set is sent with Ant3 and Ant8 checked. Reading back gives only Ant3,
            ' so Ant8 is not kept by this Set.
            Session.Click(ui.Form.cmdVersion3SetMultiplex)
            Assert.True(ui.WaitForBox("Set Antenna Multiplexing: Done !"))
            GetMultiplex(ui, "00100000")

            ' Boxes is cleared so the next wait cannot match the earlier "Done !" box.
            ui.Boxes.Clear()
            ' Ant8 is checked again because the Get before this unchecked it.
            ui.Form.chkVersion3Ant8.Checked = True
            Session.Click(ui.Form.cmdVersion3SetMultiplex8)
            Assert.True(ui.WaitForBox("Set Antenna Multiplexing: Done !"))
            ' The 8-antenna Set keeps Ant8 along with Ant3.
            GetMultiplex(ui, "00100001")
        End Using
    End Sub

    <Fact>
    Public Sub ArmGetAndDisarmEASOfTheSelectedTag()
        Using ui As New Session()
            ui.Connect(3, "E20000000000000000000001", "3000AABB")
            ui.Form.txtVersion3SetEASPassword.Text = "00000000"
            Session.Click(ui.Form.cmdVersion3ArmEAS)
            ' With no tag read yet, arming is refused even though the password box holds eight hex
            ' digits.
            Assert.True(ui.WaitForBox("Error: Please select the tag to arm first"))
            ui.ReadOnce(2)
            ui.Form.lstTagID.SelectedIndex = 0
            ui.Form.txtVersion3SetEASPassword.Text = "1234"
            Session.Click(ui.Form.cmdVersion3DisarmEAS)
            ' Now that a tag is selected, a four-digit password is refused as missing, while the
            ' eight-digit one is accepted further down.
            Assert.True(ui.WaitForBox("Error: Please enter the access password first."))

            ui.Form.txtVersion3SetEASPassword.Text = "00000000"
            ' Arms and then disarms. Each step is checked by a Get whose label is cleared first,
            ' and the state shows in both the label text and the panel colour.
            For Each fArm As Boolean In {True, False}
                ui.Boxes.Clear()
                Session.Click(If(fArm, ui.Form.cmdVersion3ArmEAS, ui.Form.cmdVersion3DisarmEAS))
                Assert.True(ui.WaitForBox("Arm/Disarm EAS: Success!"))
                ui.Form.lblVersionGetEAS.Text = ""
                Session.Click(ui.Form.cmdVersion3GetEAS)
                Assert.True(ui.WaitFor(Function() ui.Form.lblVersionGetEAS.Text <> ""))
                Assert.Equal(If(fArm, "EAS Detected", "EAS Not Detected"), ui.Form.lblVersionGetEAS.Text)
                Assert.Equal(If(fArm, System.Drawing.Color.Lime, System.Drawing.Color.Pink), ui.Form.panVersion3EAS.BackColor)
            Next
        End Using
    End Sub

    <Fact>
    Public Sub WriteEPCThenReadOnceListsTheNewEPC()
        Using ui As New Session()
            ui.Connect(3, "3000AABB")
            ui.Form.txtVersion3WriteEPCData.Text = "112233445566"
            Session.Click(ui.Form.cmdVersion3WriteEPC)
            ' Unlike version 1, the Version 3 EPC write is confirmed by a box whose text is
            ' "Success!".
            Assert.True(ui.WaitForBox("Write EPC: Success!"))
            ui.ReadOnce(1)
            Assert.Equal({"112233445566"}, ui.ListedTags())
        End Using
    End Sub

    <Fact>
    Public Sub WriteDataThenReadItBack()
        Using ui As New Session()
            ui.Connect(3, "E20000000000000000000001", "3000AABB")
            ui.ReadOnce(2)
            ' Index 1 selects the second tag read, "3000aabb".
            ui.Form.lstTagID.SelectedIndex = 1
            ui.Form.txtVersion3WriteData.Text = "CAFE"
            ' "CAFE" is written at word position 1.
            ui.Form.udVersion3WritePosition.Value = 1
            Session.Click(ui.Form.cmdVersion3WriteData)
            Assert.True(ui.WaitForBox("Arm/Disarm EAS: Success!"))
            ui.Form.udVersion3ReadPosition.Value = 0
            ui.Form.udVersion3ReadLength.Value = 2
            Session.Click(ui.Form.cmdVersion3ReadData)
            ' Reading 2 words from position 0 gives "0000" followed by the written "cafe".
            Assert.True(ui.WaitFor(Function() ui.Form.txtVersion3ReadResult.Text = "0000cafe"))
        End Using
    End Sub

    <Fact>
    Public Sub FastSwitchSendsItsFrame()
        Using ui As New Session()
            ui.Connect(3, "3000AABB")
            Session.Click(ui.Form.cmdVersion3FastSwitch)
            Assert.True(ui.WaitFor(Function() ui.ReaderSaid("v3 in  0E FF 1C 00 01 FF 05 FF 05 FF 05 0A 01 ")))
        End Using
    End Sub

End Class
