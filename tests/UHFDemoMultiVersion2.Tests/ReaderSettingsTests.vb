''' <summary>
''' The antenna and the output power.
''' </summary>
Public Class ReaderSettingsTests

    ''' <summary>
    ''' Version 3 is left out because the reader refuses this call; the next test covers that.
    ''' </summary>
    <Theory>
    <InlineData(1)>
    <InlineData(2)>
    Public Sub SetAntennaIsAnswered(ByVal intVersion As Integer)
        Using ui As New Session()
            ui.Connect(intVersion, "3000AABB")
            ui.Form.radioAntenna2.Checked = True
            Session.Click(ui.Form.cmdSetAntenna)
            ' WaitForBox matches the start of the recorded "caption: text", so any text that
            ' follows the expected part does not matter.
            Assert.True(ui.WaitForBox("Set Antenna: Antenna Successfully Set!"))
        End Using
    End Sub

    <Fact>
    Public Sub SetAntennaRefusesVersion3()
        Using ui As New Session()
            ui.Connect(3, "3000AABB")
            Session.Click(ui.Form.cmdSetAntenna)
            Assert.True(ui.WaitForBox("Error: This function doesn't apply to Version 3 readers."))
        End Using
    End Sub

    <Theory>
    <InlineData(1)>
    <InlineData(2)>
    <InlineData(3)>
    Public Sub SetThenGetOutputPower(ByVal intVersion As Integer)
        Using ui As New Session()
            ui.Connect(intVersion, "3000AABB")
            ui.Form.txtOutputPower.Text = "25"
            Session.Click(ui.Form.cmdSetOutputPower)
            Assert.True(ui.WaitForBox("Write EPC: Set Output Power successful!"))
            ' The box is emptied so the wait below passes only when Get fills it again from the
            ' reader.
            ui.Form.txtOutputPower.Text = ""
            Session.Click(ui.Form.cmdGetOutputPower)
            Assert.True(ui.WaitFor(Function() ui.Form.txtOutputPower.Text = "25"))
        End Using
    End Sub

    <Fact>
    Public Sub OutputPowerMustBeANumberFrom0To255()
        Using ui As New Session()
            ui.Connect(2, "3000AABB")
            ' An empty value and a non-numeric value give the same message. Boxes is cleared on
            ' each pass so that the previous pass's box cannot satisfy the wait, and strPower
            ' tells which value failed.
            For Each strPower As String In {"", "abc"}
                ui.Boxes.Clear()
                ui.Form.txtOutputPower.Text = strPower
                Session.Click(ui.Form.cmdSetOutputPower)
                Assert.True(ui.WaitForBox("Error: Please enter the output power first."), strPower)
            Next
            ui.Form.txtOutputPower.Text = "256"
            Session.Click(ui.Form.cmdSetOutputPower)
            Assert.True(ui.WaitForBox("Error: Please enter a value between 0 to 255"))
            Assert.False(ui.ReaderSaid("A0 04 FF 76"))
        End Using
    End Sub

End Class
