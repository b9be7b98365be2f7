Imports System.IO.Ports
Imports System.Reflection
Imports System.Threading
Imports System.Threading.Tasks

''' <summary>
''' Connecting by COM port, TCP/IP and Bluetooth, switching tabs, closing.
''' </summary>
Public Class ConnectionTests

    Private Const DEVICES As String = "BLUETOOTH_DEVICES"

    <Fact>
    Public Sub COMPortNeedsPortAndBaudRateAndDetectListsThePorts()
        Using ui As New Session()
            ui.Form.cmbCOMPort.SelectedIndex = -1
            Session.Click(ui.Form.cmdCOMToggleConnect)
            Assert.True(ui.WaitForBox("Error: Please select the COM Port from the dropdown."))
            ui.Form.cmbCOMPort.SelectedIndex = 0
            ui.Form.cmbBaudrate.SelectedIndex = -1
            Session.Click(ui.Form.cmdCOMToggleConnect)
            Assert.True(ui.WaitForBox("Error: Please select the baud rate from the dropdown."))
            ' The button text is unchanged, so neither failed check started a connection.
            Assert.Equal("Connect to COM Port", ui.Form.cmdCOMToggleConnect.Text)

            Session.Click(ui.Form.cmdCOMDetect)
            ' Detect refills the list with exactly the names from SerialPort.GetPortNames, in the
            ' same order.
            Assert.Equal(SerialPort.GetPortNames(), ui.Form.cmbCOMPort.Items.Cast(Of String)().ToArray())
        End Using
    End Sub

    <Fact>
    Public Sub TCPByDefaultPortConnectsSavesSettingsAndDisconnects()
        Using ui As New Session()
            ui.StartReaderOn(4001, "3000AABB")
            ui.ChooseVersion(2)
            ui.Form.txtReaderIP.Text = "127.0.0.1"
            ui.Form.radioPortDefaultVersion2.Checked = True
            Session.Click(ui.Form.cmdIPToggleConnect)
            Assert.Equal("Disconnect from Reader", ui.Form.cmdIPToggleConnect.Text)
            ' Before any read, the tag list holds only the connect message.
            Assert.Equal({"Connected to reader !"}, ui.ListedTags())
            Assert.False(ui.Form.groupReaderVersion.Enabled)
            Assert.Equal("4001", GetSetting(MainForm.REG_APP, MainForm.REG_SECTION, MainForm.REG_KEY_PORT_NUMBER))
            Assert.Equal("2", GetSetting(MainForm.REG_APP, MainForm.REG_SECTION, MainForm.REG_KEY_CONNECTION_TYPE))
            ui.ReadOnce(1)

            Session.Click(ui.Form.cmdIPToggleConnect)
            Assert.Equal("Connect to Reader", ui.Form.cmdIPToggleConnect.Text)
            Assert.True(ui.Form.groupReaderVersion.Enabled)
            ' The reader logs the disconnect some time after the click, so the test polls for it
            ' instead of checking once.
            Assert.True(ui.WaitFor(Function() ui.ReaderSaid("TCP client disconnected")))
        End Using
    End Sub

    <Fact>
    Public Sub BadCustomPortGivesMessage()
        Using ui As New Session()
            ui.Form.radioPortCustom.Checked = True
            For Each strPort As String In {"abc", "70000"}
                ' Clearing the boxes makes each WaitForBox match only the message from this pass,
                ' for a non-numeric port and for one above 65535.
                ui.Boxes.Clear()
                ui.Form.txtCustomPort.Text = strPort
                Session.Click(ui.Form.cmdIPToggleConnect)
                Assert.True(ui.WaitForBox("Error: Please enter a valid port number."), strPort)
            Next
            Assert.Equal("Connect to Reader", ui.Form.cmdIPToggleConnect.Text)
        End Using
    End Sub

    <Fact>
    Public Sub DetectDevicesListsRadioDevicesAndFixedEntryAndSelectsOne()
        Environment.SetEnvironmentVariable(DEVICES, "UHF Reader=00126F2A3B4C@127.0.0.1:9;Phone=0011223344AA@127.0.0.1:9")
        Dim astrRows As String() = Nothing
        Try
            Using ui As New Session()
                Dim timer As New System.Windows.Forms.Timer With {.Interval = 100}
                AddHandler timer.Tick,
                    Sub()
                        Dim dlg As DeviceDetectionForm = Application.OpenForms.OfType(Of DeviceDetectionForm)().FirstOrDefault()
                        ' The tick does nothing until detection has finished, with the list
                        ' enabled and filled, so the rows are read only once.
                        If dlg Is Nothing OrElse Not dlg.lvDevices.Enabled OrElse dlg.lvDevices.Items.Count = 0 Then Exit Sub
                        timer.Stop()
                        ' Skip(1) drops the item's own text and joins the remaining columns with
                        ' "|", so each row reads as number|name|address.
                        astrRows = dlg.lvDevices.Items.Cast(Of ListViewItem)().Select(Function(i) String.Join("|", i.SubItems.Cast(Of ListViewItem.ListViewSubItem)().Skip(1).Select(Function(s) s.Text))).ToArray()
                        dlg.lvDevices.Items(0).Selected = True
                        Session.DoubleClick(dlg.lvDevices)
                    End Sub
                timer.Start()
                Session.Click(ui.Form.cmdDetectBluetoothDevices)
                timer.Dispose()

                Assert.Equal({"1|UHF Reader|00126F2A3B4C", "2|Phone|0011223344AA", "3|SA00124|ac:23:3f:45:c1:bf"}, astrRows)
                Assert.True(ui.Boxes(0).StartsWith("Select Device: Select [UHF Reader] at address [00126F2A3B4C]"))
                Assert.Equal("UHF Reader", ui.Form.txtBluetoothDeviceName.Text)
                Assert.Equal("00126F2A3B4C", ui.Form.txtBluetoothDeviceAddress.Text)
                Assert.Equal("00126F2A3B4C", GetSetting(MainForm.REG_APP, MainForm.REG_SECTION, MainForm.REG_KEY_BLUETOOTH_ADDRESS))
            End Using
        Finally
            Environment.SetEnvironmentVariable(DEVICES, Nothing)
        End Try
    End Sub

    <Fact>
    Public Sub DetectDevicesWhenTheRadioGoesOffGivesMessageAndButtonsBack()
        Environment.SetEnvironmentVariable(DEVICES, "UHF Reader=00126F2A3B4C@127.0.0.1:9")
        Dim dlg As DeviceDetectionForm = Nothing
        Try
            Using ui As New Session()
                Dim timer As New System.Windows.Forms.Timer With {.Interval = 100}
                AddHandler timer.Tick,
                    Sub()
                        ' The tick works in two phases: first it removes the device list and
                        ' refreshes, then it waits for the message and quits.
                        dlg = Application.OpenForms.OfType(Of DeviceDetectionForm)().FirstOrDefault()
                        If dlg Is Nothing Then Exit Sub
                        If Environment.GetEnvironmentVariable(DEVICES) IsNot Nothing Then
                            ' The list must first be filled from the variable, so the later
                            ' refresh is a change from a working radio to none.
                            If dlg.lvDevices.Items.Count = 0 Then Exit Sub
                            Environment.SetEnvironmentVariable(DEVICES, Nothing)
                            Session.Click(dlg.cmdRefresh)
                        ElseIf ui.Boxes.Count > 0 AndAlso dlg.cmdQuit.Enabled Then
                            timer.Stop()
                            Session.Click(dlg.cmdQuit)
                        End If
                    End Sub
                timer.Start()
                Session.Click(ui.Form.cmdDetectBluetoothDevices)
                timer.Dispose()

                ' Exactly one message appears, from the refresh made after the variable was
                ' cleared.
                Assert.Equal({"Error: WARNING: Bluetooth is not enabled on this device. Please enable Bluetooth for this application to function."}, ui.Boxes)
                Assert.Equal("No device detected.", dlg.lblMsg.Text)
                Assert.True(dlg.cmdRefresh.Enabled)
                ' After the failed refresh, the dialog's cursor is back to the default and Refresh
                ' is enabled again.
                Assert.Equal(Cursors.Default, dlg.Cursor)
            End Using
        Finally
            Environment.SetEnvironmentVariable(DEVICES, Nothing)
        End Try
    End Sub

    <Fact>
    Public Sub BluetoothConnectsReadsTagsAndDisconnects()
        Using ui As New Session()
            Dim intPort As Integer = ui.StartReader("3000AABB")
            Environment.SetEnvironmentVariable(DEVICES, "UHF Reader=00126F2A3B4C@127.0.0.1:" & intPort)
            Try
                ui.ChooseVersion(3)
                ui.Form.txtBluetoothDeviceAddress.Text = "00126F2A3B4C"
                Session.Click(ui.Form.cmdBluetoothToggleConnect)
                ' The connect finishes asynchronously, so the test polls the button text.
                Assert.True(ui.WaitFor(Function() ui.Form.cmdBluetoothToggleConnect.Text = "Disconnect from Reader"))
                Assert.Equal({"Connected to Reader!"}, ui.ListedTags())
                ui.ReadOnce(1)
                ' The EPC is listed in lowercase hex.
                Assert.Equal({"3000aabb"}, ui.ListedTags())

                Session.Click(ui.Form.cmdBluetoothToggleConnect)
                Assert.StartsWith("Connect Bl", ui.Form.cmdBluetoothToggleConnect.Text)
                Assert.True(ui.WaitFor(Function() ui.ReaderSaid("TCP client disconnected")))
            Finally
                Environment.SetEnvironmentVariable(DEVICES, Nothing)
            End Try
        End Using
    End Sub

    <Fact>
    Public Sub BluetoothWithoutRadioAddressOrAnsweringDeviceGivesMessages()
        Using ui As New Session()
            ui.Form.txtBluetoothDeviceAddress.Text = "AC233F45C1BF"
            Session.Click(ui.Form.cmdBluetoothToggleConnect)
            ' No device list is set at this point, which gives the radio-off message.
            Assert.True(ui.WaitForBox("Error: WARNING: Bluetooth is not enabled on this device."))
            Environment.SetEnvironmentVariable(DEVICES, "UHF Reader=00126F2A3B4C@127.0.0.1:9")
            Try
                ' With a radio present, an empty address gives the prompt to detect devices first.
                ui.Form.txtBluetoothDeviceAddress.Text = ""
                Session.Click(ui.Form.cmdBluetoothToggleConnect)
                Assert.True(ui.WaitForBox("Error: Please click [Detect Devices] and select the RFID reader"))

                ' This address is not in the device list, so the connect waits out its time-out,
                ' allowed up to 10 seconds here.
                ui.Form.txtBluetoothDeviceAddress.Text = "AC233F45C1BF"
                Session.Click(ui.Form.cmdBluetoothToggleConnect)
                Assert.True(ui.WaitForBox("Error: Unable to connect to RFID reader.", 10000))
                Assert.True(ui.Form.cmdBluetoothToggleConnect.Enabled)
                Assert.True(ui.Form.groupReaderVersion.Enabled)
                ' The radio's callback of the failed connect, coming after the time-out.
                ui.Form.BluetoothDeviceConnectCallback(Task.CompletedTask)
                Assert.StartsWith("Connect Bl", ui.Form.cmdBluetoothToggleConnect.Text)
            Finally
                Environment.SetEnvironmentVariable(DEVICES, Nothing)
            End Try
        End Using
    End Sub

    <Fact>
    Public Sub SwitchingConnectionTabDropsTheConnection()
        Using ui As New Session()
            ui.Form.tabConnect.SelectedTab = ui.Form.tabIP
            ui.Connect(2, "3000AABB")
            ui.Form.tabConnect.SelectedTab = ui.Form.tabCOMPort
            Assert.Equal("Connect to Reader", ui.Form.cmdIPToggleConnect.Text)
            Assert.True(ui.Form.groupReaderVersion.Enabled)
            Assert.True(ui.WaitFor(Function() ui.ReaderSaid("TCP client disconnected")))
        End Using
    End Sub

    <Fact>
    Public Sub ClosingTheWindowEndsLinkAndReadingThread()
        Using ui As New Session()
            ui.Connect(2, "3000AABB")
            ' This starts continuous reading, which uses the socket thread and the timer checked
            ' after closing.
            Session.Click(ui.Form.cmdToggleReadTagID)
            ' The socket thread is held only in the private field m_threadSocket, so it is read by
            ' reflection.
            Dim thread As Thread = CType(GetType(MainForm).GetField("m_threadSocket", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(ui.Form), Thread)
            Assert.True(thread.IsAlive)
            ui.Form.Close()
            Assert.True(ui.Form.IsDisposed)
            Assert.False(ui.Form.tmrContinuous.Enabled)
            ' The thread ends after the form closes, not at once, so the test polls for it.
            Assert.True(ui.WaitFor(Function() Not thread.IsAlive))
            Assert.True(ui.WaitFor(Function() ui.ReaderSaid("TCP client disconnected")))
        End Using
    End Sub

End Class
