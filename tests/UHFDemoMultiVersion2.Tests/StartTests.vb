''' <summary>
''' The window opens with the saved settings, and the version radios.
''' </summary>
Public Class StartTests

    <Fact>
    Public Sub LoadBringsBackSavedSettingsAndFillsLists()
        ' These settings must be saved before Session creates the window, because the window reads
        ' them when it loads.
        SaveSetting(MainForm.REG_APP, MainForm.REG_SECTION, MainForm.REG_KEY_CONNECTION_TYPE, "2")
        SaveSetting(MainForm.REG_APP, MainForm.REG_SECTION, MainForm.REG_KEY_READER_VERSION, "2")
        SaveSetting(MainForm.REG_APP, MainForm.REG_SECTION, MainForm.REG_KEY_READER_IP, "127.0.0.1")
        SaveSetting(MainForm.REG_APP, MainForm.REG_SECTION, MainForm.REG_KEY_PORT_NUMBER, "4321")
        SaveSetting(MainForm.REG_APP, MainForm.REG_SECTION, MainForm.REG_KEY_BAUD_RATE, "57600")
        SaveSetting(MainForm.REG_APP, MainForm.REG_SECTION, MainForm.REG_KEY_BLUETOOTH_NAME, "UHF Reader")
        SaveSetting(MainForm.REG_APP, MainForm.REG_SECTION, MainForm.REG_KEY_BLUETOOTH_ADDRESS, "00126F2A3B4C")
        Using ui As New Session()
            ' A saved connection type of "2" is expected to select the IP tab. A saved port of
            ' "4321" is expected to select the custom port radio and fill the port box.
            Assert.Same(ui.Form.tabIP, ui.Form.tabConnect.SelectedTab)
            Assert.True(ui.Form.radioReaderVersion2.Checked)
            Assert.Equal("127.0.0.1", ui.Form.txtReaderIP.Text)
            Assert.True(ui.Form.radioPortCustom.Checked)
            Assert.Equal("4321", ui.Form.txtCustomPort.Text)
            Assert.Equal("57600", ui.Form.cmbBaudrate.Text)
            Assert.Equal("UHF Reader", ui.Form.txtBluetoothDeviceName.Text)
            Assert.Equal("00126F2A3B4C", ui.Form.txtBluetoothDeviceAddress.Text)
            ' The baud list is expected to hold five entries whatever was saved. Version 3 read
            ' memory is expected to start at "User".
            Assert.Equal(5, ui.Form.cmbBaudrate.Items.Count)
            Assert.Equal("User", ui.Form.cmbVersion3ReadMemory.Text)
        End Using
    End Sub

    ''' <summary>
    ''' Each version radio should enable only its own tab and bring that tab to the front.
    ''' </summary>
    <Fact>
    Public Sub EachVersionRadioEnablesOnlyItsTab()
        Using ui As New Session()
            Dim tabs() As TabPage = {ui.Form.tabVersion1, ui.Form.tabVersion2, ui.Form.tabVersion3}
            For intVersion As Integer = 1 To 3
                ui.ChooseVersion(intVersion)
                For i As Integer = 1 To 3
                    ' "i = intVersion" is true only for the chosen version, so exactly one tab of
                    ' the three may be enabled.
                    Assert.Equal(i = intVersion, tabs(i - 1).Enabled)
                Next
                Assert.Same(tabs(intVersion - 1), ui.Form.tabReadWrite.SelectedTab)
            Next
        End Using
    End Sub

End Class
