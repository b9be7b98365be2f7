' Connects the form to an RFID reader over one of three transports and keeps that choice across
' sessions. The transports are a serial port, IP (UDP for reader version 1, TCP for versions 2 and
' 3) and a Bluetooth serial link. The load handler registers the reply handlers with the module
' and restores the last settings from the registry. Each connect handler opens its channel, hands
' it to the module through a SetConnectivity call, saves the settings and sets m_fReaderConnected,
' m_intConnectivityType and m_intReaderVersion. Disconnect, tab change and form closing undo this
' and clear the shared socket, client and thread fields. Bluetooth connects asynchronously, racing
' a timeout timer against the connect callback.
Imports System.Net
Imports System.Net.Sockets
Imports System.IO
Imports System.IO.Ports
Imports System.Threading
Imports System.Threading.Thread
Imports InTheHand.Net
Imports InTheHand.Net.Sockets
Imports InTheHand.Net.Bluetooth
Imports Microsoft.Win32

Partial Public Class MainForm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Fills the combo boxes, registers every reply handler with the module, then moves the
    ''' controls to the values saved by the last successful connect.
    ''' </summary>
    Private Sub MainForm_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim intNum As Integer
        Dim strRegComPort As String
        Dim strRegBaudRate As String
        Dim strRegReaderIP As String
        Dim strRegPortNumber As String
        Dim strRegBluetoothName As String
        Dim strRegBluetoothAddress As String
        Dim strRegReaderVersion As String
        Dim strRegConnectionType As String

        ' Offers COM1 to COM99 until the Detect button replaces the list with the ports actually
        ' present.
        For intNum = 1 To 99 Step 1
            cmbCOMPort.Items.Add("COM" & intNum)
        Next

        'Tell module of handler to handle POST event triggered by module
        SetHostForm(Me)

        ' Each m_ev delegate is given to the module here, before any connect button can run, so
        ' replies from the reader are routed back to this form.
        SetAntennaReplyEventHandler(m_evSetAntennaReply)
        SetReadTagIDEventHandler(m_evReadTagIDReply)
        SetWriteEPCVersion1EventHandler(m_evWriteEPCVersion1Reply)
        SetReadWordBlockVersion1EventHandler(m_evReadWordBlockVersion1Reply)
        SetWriteWordBlockVersion1EventHandler(m_evWriteWordBlockVersion1Reply)
        SetReadDataVersion2EventHandler(m_evReadDataVersion2Reply)
        SetWriteDataVersion2EventHandler(m_evWriteDataVersion2Reply)
        SetGetOutputPowerEventHandler(m_evGetOutputPowerReply)
        SetSetOutputPowerEventHandler(m_evSetOutputPowerReply)
        SetGetGPIOVersion2EventHandler(m_evGetGPIOVersion2Reply)
        SetSetGPIOVersion1EventHandler(m_evSetGPIOVersion1Reply)
        SetSetGPIOVersion2EventHandler(m_evSetGPIOVersion2Reply)
        SetSetAntennaMultiplexVersion3EventHandler(m_evSetAntennaMultiplexVersion3Reply)
        SetGetEASVersion3EventHandler(m_evGetEASVersion3Reply)
        SetSetEASVersion3EventHandler(m_evSetEASVersion3Reply)
        SetWriteEPCVersion3EventHandler(m_evWriteEPCVersion3Reply)
        SetReadDataVersion3EventHandler(m_evReadDataVersion3Reply)
        SetWriteDataVersion3EventHandler(m_evWriteDataVersion3Reply)
        SetVersion3GeneralErrorEventHandler(m_evVersion3GeneralError)

        'Read the regitry for default values
        strRegConnectionType = GetSetting(REG_APP, REG_SECTION, REG_KEY_CONNECTION_TYPE, "")
        ' Each setting defaults to an empty string, and an empty value means the control keeps its
        ' designer default.
        strRegReaderVersion = GetSetting(REG_APP, REG_SECTION, REG_KEY_READER_VERSION, "")
        strRegComPort = GetSetting(REG_APP, REG_SECTION, REG_KEY_COM_PORT, "")
        strRegBaudRate = GetSetting(REG_APP, REG_SECTION, REG_KEY_BAUD_RATE, "")
        strRegReaderIP = GetSetting(REG_APP, REG_SECTION, REG_KEY_READER_IP, "")
        strRegPortNumber = GetSetting(REG_APP, REG_SECTION, REG_KEY_PORT_NUMBER, "")
        strRegBluetoothName = GetSetting(REG_APP, REG_SECTION, REG_KEY_BLUETOOTH_NAME, "")
        strRegBluetoothAddress = GetSetting(REG_APP, REG_SECTION, REG_KEY_BLUETOOTH_ADDRESS, "")

        ' The connection type is stored as the text of the constant, so it is compared with CStr
        ' of each constant; an empty or unknown value falls back to the COM port tab.
        Select Case strRegConnectionType
            Case CStr(CONNECTIVITY_COM_PORT)
                tabConnect.SelectedTab = tabCOMPort
            Case CStr(CONNECTIVITY_IP)
                tabConnect.SelectedTab = tabIP
            Case CStr(CONNECTIVITY_BLUETOOTH)
                tabConnect.SelectedTab = tabBluetooth
            Case Else
                tabConnect.SelectedTab = tabCOMPort
        End Select

        'Set the various combo boxes and textboxes to the default settings (if the setting exists)
        Select Case strRegReaderVersion
            ' There is no Case Else, so with no saved version none of the version radio buttons is
            ' changed.
            Case CStr(READER_VERSION_1) : radioReaderVersion1.Checked = True
            Case CStr(READER_VERSION_2) : radioReaderVersion2.Checked = True
            Case CStr(READER_VERSION_3) : radioReaderVersion3.Checked = True
        End Select

        If strRegComPort <> "" Then cmbCOMPort.Text = strRegComPort
        If strRegReaderIP <> "" Then txtReaderIP.Text = strRegReaderIP
        ' The port number is saved in the registry as the effective port, and this maps it back to
        ' a radio button. 1969 selects the version 1 default for reader versions 1 and 3, and 4001
        ' selects the version 2 default. For example, version 2 saved with 1969 selects the custom
        ' option with "1969" in the text box.
        If strRegPortNumber <> "" Then
            Select Case strRegReaderVersion
                Case CStr(READER_VERSION_1)
                    If CInt(strRegPortNumber) = 1969 Then
                        radioPortDefaultVersion1.Checked = True
                        txtCustomPort.Text = ""
                    Else
                        radioPortCustom.Checked = True
                        txtCustomPort.Text = strRegPortNumber
                    End If
                Case CStr(READER_VERSION_2)
                    If CInt(strRegPortNumber) = 4001 Then
                        radioPortDefaultVersion2.Checked = True
                        txtCustomPort.Text = ""
                    Else
                        radioPortCustom.Checked = True
                        txtCustomPort.Text = strRegPortNumber
                    End If
                Case CStr(READER_VERSION_3)
                    If CInt(strRegPortNumber) = 1969 Then
                        radioPortDefaultVersion1.Checked = True
                        txtCustomPort.Text = ""
                    Else
                        radioPortCustom.Checked = True
                        txtCustomPort.Text = strRegPortNumber
                    End If
            End Select
        End If

        ' The name and address are restored as text; the address is only parsed into a Bluetooth
        ' address when connecting.
        If strRegBluetoothName <> "" Then txtBluetoothDeviceName.Text = strRegBluetoothName
        If strRegBluetoothAddress <> "" Then txtBluetoothDeviceAddress.Text = strRegBluetoothAddress

        ' All six memory combo boxes get the same three entries, and index 2 preselects "User".
        With cmbVersion1ReadMemory
            .Items.Add("EPC")
            .Items.Add("TID")
            .Items.Add("User")
        End With
        cmbVersion1ReadMemory.SelectedIndex = 2

        With cmbVersion1WriteMemory
            .Items.Add("EPC")
            .Items.Add("TID")
            .Items.Add("User")
        End With
        cmbVersion1WriteMemory.SelectedIndex = 2

        With cmbVersion2ReadMemory
            .Items.Add("EPC")
            .Items.Add("TID")
            .Items.Add("User")
        End With
        cmbVersion2ReadMemory.SelectedIndex = 2

        With cmbVersion2WriteMemory
            .Items.Add("EPC")
            .Items.Add("TID")
            .Items.Add("User")
        End With
        cmbVersion2WriteMemory.SelectedIndex = 2

        With cmbVersion3ReadMemory
            .Items.Add("EPC")
            .Items.Add("TID")
            .Items.Add("User")
        End With
        cmbVersion3ReadMemory.SelectedIndex = 2

        With cmbVersion3WriteMemory
            .Items.Add("EPC")
            .Items.Add("TID")
            .Items.Add("User")
        End With
        cmbVersion3WriteMemory.SelectedIndex = 2

        ' The baud rates are added as Integers, and a saved value is restored through Text so that
        ' it matches the item's displayed string.
        With cmbBaudrate
            .Items.Add(9600)
            .Items.Add(19200)
            .Items.Add(38400)
            .Items.Add(57600)
            .Items.Add(115200)
        End With
        If strRegBaudRate <> "" Then cmbBaudrate.Text = strRegBaudRate
    End Sub

    ''' <summary>
    ''' Tears down whichever transport is open. Each Close is wrapped in Try because the channel may
    ''' already be closed or half open.
    ''' </summary>
    Private Sub MainForm_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' Stops the continuous timer first so that no tick uses the reader while the channels are
        ' being closed.
        tmrContinuous.Enabled = False

        'Disconnect from reader and clean up resources
        Try
            If commReader.IsOpen Then commReader.Close()
        Catch ex As Exception
            'Exception raised if serial port has alredy been closed
        End Try

        ' IP cleanup only runs if the loop flag is not already set. Setting it before closing the
        ' sockets tells the receive thread to stop.
        If m_fEndLoop = False Then
            m_fEndLoop = True

            If m_sockTCP IsNot Nothing Then
                Try
                    m_sockTCP.Close()
                Catch ex As Exception

                End Try
                m_sockTCP = Nothing
            End If

            If m_sockUDP IsNot Nothing Then
                Try
                    m_sockUDP.Close()
                Catch ex As Exception

                End Try
                m_sockUDP = Nothing
            End If
            ' The thread reference is only dropped; the thread is not joined, so it ends on its
            ' own once it sees the flag or the socket closes.
            m_threadSocket = Nothing
        End If

        ' Bluetooth cleanup is independent of the IP flag. m_fEndBluetoothLoop is set before Close so
        ' the receive thread sees the stop request.
        If m_clientConnect IsNot Nothing Then
            m_fEndBluetoothLoop = True
            Try
                m_threadIncomingBluetooth = Nothing
                m_clientConnect.Close()
            Catch ex As Exception

            End Try
        End If
        ' Cleared unconditionally, so a later connect always creates a fresh client.
        m_clientConnect = Nothing
    End Sub

    ''' <summary>
    ''' Maps the checked version radio button to its constant. With none checked, Nothing converts
    ''' to 0 for an Integer, so callers and the registry get 0.
    ''' </summary>
    Public Function GetReaderVersion() As Integer
        If radioReaderVersion1.Checked Then
            Return READER_VERSION_1
        ElseIf radioReaderVersion2.Checked Then
            Return READER_VERSION_2
        ElseIf radioReaderVersion3.Checked Then
            Return READER_VERSION_3
        Else
            Return Nothing
        End If
    End Function

    ''' <summary>
    ''' Replaces the fixed COM1 to COM99 list with the ports the system reports. With no ports,
    ''' UBound is -1 and the loop adds nothing, leaving the list empty.
    ''' </summary>
    Private Sub cmdCOMDetect_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCOMDetect.Click
        Dim strPortName() As String = System.IO.Ports.SerialPort.GetPortNames
        Dim intPortNum As Integer

        cmbCOMPort.Items.Clear()

        For intPortNum = LBound(strPortName) To UBound(strPortName) Step 1
            cmbCOMPort.Items.Add(strPortName(intPortNum))
        Next

    End Sub

    ''' <summary>
    ''' Opens the port when it is closed and closes it when it is open, using a single button.
    ''' </summary>
    Private Sub cmdCOMToggleConnect_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCOMToggleConnect.Click
        Dim strPortName As String = cmbCOMPort.Text
        Dim strBaudrate As String = cmbBaudrate.Text

        'If overlapped IO has been turned on, then remove the trailing "w"
        If strPortName.EndsWith("w") Then
            ' For example, "COM3w" becomes "COM3"; the registry still saves the untrimmed combo
            ' text, so the same entry is shown on the next load.
            strPortName = Mid$(strPortName, 1, Len(strPortName) - 1)
        End If

        ' Validation runs on both paths, so even a disconnect needs a port and a baud rate to be
        ' selected.
        If strPortName = "" Then
            MsgBox("Please select the COM Port from the dropdown.", MsgBoxStyle.Critical, "Error")
        ElseIf strBaudrate = "" Then
            MsgBox("Please select the baud rate from the dropdown.", MsgBoxStyle.Critical, "Error")
        Else
            With commReader
                ' Closing only resets the form flags and unlocks the version choice; the module
                ' keeps the serial port object it was given.
                If .IsOpen Then
                    .Close()

                    groupReaderVersion.Enabled = True
                    cmdCOMToggleConnect.Text = "Connect to COM Port"
                    m_fReaderConnected = False

                Else
                    ' The line format is fixed at 8 data bits, no parity and one stop bit; only
                    ' the port and the baud rate come from the UI.
                    .PortName = strPortName
                    .BaudRate = CInt(cmbBaudrate.Text)
                    .Parity = IO.Ports.Parity.None
                    .DataBits = 8
                    .StopBits = IO.Ports.StopBits.One
                    ' The tag list is cleared before Open, so a failed open still leaves it empty.
                    lstTagID.Items.Clear()
                    Try
                        .Open()
                    Catch ex As Exception
                        MsgBox("Unable to open " & strPortName & ":" & vbNewLine & vbNewLine & ex.Message, MsgBoxStyle.Critical, "Error")
                        Exit Sub
                    End Try

                    lstTagID.Items.Add("Connected to reader !")

                    'Save the settings
                    SaveSetting(REG_APP, REG_SECTION, REG_KEY_COM_PORT, cmbCOMPort.Text)
                    ' Settings are saved only after Open succeeds, so a port that failed to open
                    ' is never restored on the next load.
                    SaveSetting(REG_APP, REG_SECTION, REG_KEY_BAUD_RATE, cmbBaudrate.Text)
                    SaveSetting(REG_APP, REG_SECTION, REG_KEY_READER_VERSION, CStr(GetReaderVersion()))
                    SaveSetting(REG_APP, REG_SECTION, REG_KEY_CONNECTION_TYPE, CStr(CONNECTIVITY_COM_PORT))

                    'Set the connectivity type in the module
                    m_intConnectivityType = CONNECTIVITY_COM_PORT
                    'Indicate the reader is connected
                    m_fReaderConnected = True

                    ' The version is read from the radio buttons once more here; the version group
                    ' is locked straight afterwards, so this value stays valid for the whole
                    ' session.
                    m_intReaderVersion = GetReaderVersion()

                    ' Hands the open port to the module, which sends its commands through it for
                    ' the chosen reader version.
                    SetConnectivityCOMPort(GetReaderVersion(), commReader)

                    ' Locking the version group stops the user from changing the reader version
                    ' while connected.
                    groupReaderVersion.Enabled = False
                    cmdCOMToggleConnect.Text = "Disconnect from COM Port"
                End If

            End With
        End If
    End Sub

    ''' <summary>
    ''' Connects when no reader is connected and disconnects otherwise, using a single button for
    ''' both.
    ''' </summary>
    Private Sub cmdIPToggleConnect_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdIPToggleConnect.Click
        Dim intPort As Integer
        Dim he As IPHostEntry = Dns.GetHostEntry(Dns.GetHostName)

        If m_fReaderConnected = False Then
            ' Select Case True runs the first case whose radio button is checked. If no port
            ' option is checked, intPort stays 0.
            Select Case True
                Case radioPortDefaultVersion1.Checked
                    intPort = 1969
                Case radioPortDefaultVersion2.Checked
                    intPort = 4001
                Case radioPortCustom.Checked
                    If Not IsNumeric(txtCustomPort.Text) Then
                        MsgBox("Please enter a valid port number.", MsgBoxStyle.Critical, "Error")
                        txtCustomPort.SelectAll()
                        txtCustomPort.Focus()
                        Exit Sub
                    End If

                    intPort = CInt(txtCustomPort.Text)
                    ' For example, "70000" passes IsNumeric and CInt gives 70000, but the range
                    ' check rejects it and returns focus to the text box.
                    If Not (intPort >= 1 And intPort <= 65535) Then
                        MsgBox("Please enter a valid port number.", MsgBoxStyle.Critical, "Error")
                        txtCustomPort.SelectAll()
                        txtCustomPort.Focus()
                        Exit Sub
                    End If
            End Select

            ' The list is cleared before the socket is opened, so an error message leaves it
            ' empty.
            lstTagID.Items.Clear()

            Select Case True
                Case radioReaderVersion1.Checked
                    Try
                        'Create a UDP socket for sending commands and receiving responses from reader
                        m_endPointLocal = New IPEndPoint(IPAddress.Any, 5000)
                        ' IPAddress.Parse throws on text that is not a literal address, and the
                        ' UdpClient constructor throws if local port 5000 cannot be bound; both
                        ' show the message and leave the form disconnected.
                        m_endPointRemote = New IPEndPoint(IPAddress.Parse(txtReaderIP.Text), intPort)
                        m_sockUDP = New UdpClient(m_endPointLocal)

                    Catch ex As Exception
                        MsgBox(ex.Message)
                        Exit Sub
                    End Try

                    'Create a thread to handle incoming responses from reader asychronously
                    m_threadSocket = New System.Threading.Thread(AddressOf UDPIncomingDataThread)
                    ' The receive thread starts before the module gets the socket, so replies to
                    ' the first command are already being listened for.
                    m_threadSocket.Start()

                    'Set the IP address and port of the remote reader to send command to
                    SetConnectivityUDP(GetReaderVersion(), m_sockUDP, m_endPointRemote)
                ' In a Select Case True, this case matches when either the version 2 or the
                ' version 3 radio button is checked.
                Case radioReaderVersion2.Checked Or radioReaderVersion3.Checked
                    Try
                        m_endPointRemote = New IPEndPoint(IPAddress.Parse(txtReaderIP.Text), intPort)
                        m_sockTCP = New TcpClient()
                        ' Connect is synchronous, so the form stays unresponsive until the TCP
                        ' connection succeeds or fails.
                        m_sockTCP.Connect(m_endPointRemote)
                        m_streamReader = m_sockTCP.GetStream

                    Catch ex As Exception
                        MsgBox(ex.Message)
                        Exit Sub
                    End Try

                    ' The TCP thread reads replies from the connected socket.
                    m_threadSocket = New System.Threading.Thread(AddressOf TCPIncomingDataThread)
                    m_threadSocket.Start()

                    ' The module gets only the network stream, so commands are written to the same
                    ' stream that the receive thread reads.
                    SetConnectivityTCP(GetReaderVersion(), m_streamReader)
            End Select

            ' This point is reached only after the socket for the selected version was created
            ' without an exception.
            lstTagID.Items.Add("Connected to reader !")

            'Save the settings
            SaveSetting(REG_APP, REG_SECTION, REG_KEY_READER_IP, txtReaderIP.Text)
            ' Saving the effective port lets the load handler map 1969 or 4001 back to the
            ' matching default radio button.
            SaveSetting(REG_APP, REG_SECTION, REG_KEY_PORT_NUMBER, CStr(intPort))
            SaveSetting(REG_APP, REG_SECTION, REG_KEY_READER_VERSION, CStr(GetReaderVersion()))
            SaveSetting(REG_APP, REG_SECTION, REG_KEY_CONNECTION_TYPE, CStr(CONNECTIVITY_IP))

            'Indicate the type of connectivity used
            m_intConnectivityType = CONNECTIVITY_IP
            'Indicate the reader is connected
            m_fReaderConnected = True

            m_intReaderVersion = GetReaderVersion()

            cmdIPToggleConnect.Text = "Disconnect from Reader"

            groupReaderVersion.Enabled = False
        Else
            ' The loop flag is set before the sockets are closed so that the receive thread exits
            ' instead of handling the resulting error.
            m_fEndLoop = True
            If m_sockTCP IsNot Nothing Then
                Try
                    m_sockTCP.Close()
                Catch ex As Exception

                End Try
                m_sockTCP = Nothing
            End If

            If m_sockUDP IsNot Nothing Then
                Try
                    m_sockUDP.Close()
                Catch ex As Exception

                End Try
                m_sockUDP = Nothing
            End If

            ' As on form closing, the thread reference is dropped without waiting for the thread
            ' to finish.
            m_threadSocket = Nothing

            ' The version group is unlocked at the end, so the next connect can use a different
            ' reader version and transport.
            cmdIPToggleConnect.Text = "Connect to Reader"

            m_fReaderConnected = False
            groupReaderVersion.Enabled = True
        End If
    End Sub

    'Find Bluetooth devices and save the selected one
    Private Sub cmdDetectBluetoothDevices_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdDetectBluetoothDevices.Click
        ' Shows the detection dialog and copies the device it returns into the name and address
        ' boxes and the registry.
        Dim deviceDetectDialog As DeviceDetectionForm = New DeviceDetectionForm()
        Dim deviceSelected As BluetoothDeviceInfo

        'Query if Bluetooth radio is turned on
        Try
            Dim bluetoothRadio As BluetoothClient
            Dim connected As Integer
            ' Creating a BluetoothClient serves as a probe, because it throws when no usable
            ' Bluetooth radio exists; the Connected value itself is discarded.
            bluetoothRadio = New BluetoothClient()
            connected = bluetoothRadio.Connected
            bluetoothRadio.Close()
        Catch ex As Exception
            'If error then Bluetooth is not on or device does not support Bluetooth
            MsgBox("WARNING: Bluetooth is not enabled on this device. Please enable Bluetooth for this application to function.", MsgBoxStyle.Critical, "Error")
            Exit Sub
        End Try

        ' On OK the dialog returns the chosen device through its Tag property, which is cast back
        ' to BluetoothDeviceInfo.
        If deviceDetectDialog.ShowDialog = DialogResult.OK Then
            deviceSelected = CType(deviceDetectDialog.Tag, BluetoothDeviceInfo)
            txtBluetoothDeviceName.Text = deviceSelected.DeviceName()
            txtBluetoothDeviceAddress.Text = deviceSelected.DeviceAddress.ToString

            'Save the selected device
            SaveSetting(REG_APP, REG_SECTION, REG_KEY_BLUETOOTH_NAME, deviceSelected.DeviceName)
            SaveSetting(REG_APP, REG_SECTION, REG_KEY_BLUETOOTH_ADDRESS, deviceSelected.DeviceAddress.ToString)
        End If
        ' The dialog is disposed on both paths, whether it was confirmed or cancelled.
        deviceDetectDialog.Dispose()
    End Sub

    ''' <summary>
    ''' Starts an asynchronous connect and locks the UI until either the connect callback or the
    ''' timeout timer resolves it. When already connected, it disconnects instead.
    ''' </summary>
    Private Sub cmdBluetoothToggleConnect_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdBluetoothToggleConnect.Click
        Dim clientBluetooth As BluetoothClient
        Dim byteAddressBuffer() As Byte
        Dim deviceAddress As BluetoothAddress
        Dim deviceBluetooth As BluetoothDeviceInfo
        Dim connected As Integer

        ' Requires an address from Detect Devices or from the registry; an empty box stops here
        ' before any Bluetooth call is made.
        If Not m_fReaderConnected Then
            If txtBluetoothDeviceAddress.Text = "" Then
                MsgBox("Please click [Detect Devices] and select the RFID reader from detected devices listing first.", MsgBoxStyle.Critical, "Error")
                Exit Sub
            End If

            'Query if Bluetooth radio is turned on
            Try
                ' Unlike in the detect handler, this client is kept and becomes m_clientConnect if
                ' the probe succeeds.
                clientBluetooth = New BluetoothClient()
                connected = clientBluetooth.Connected
            Catch ex As Exception
                'If error then Bluetooth is not on or device does not support Bluetooth
                MsgBox("WARNING: Bluetooth is not enabled on this device. Please enable Bluetooth for this application to function.", MsgBoxStyle.Critical, "Error")
                Exit Sub
            End Try

            ' The version and connection type are saved before the connect result is known, so a
            ' failed attempt still changes what the next load selects.
            SaveSetting(REG_APP, REG_SECTION, REG_KEY_READER_VERSION, CStr(GetReaderVersion()))
            SaveSetting(REG_APP, REG_SECTION, REG_KEY_CONNECTION_TYPE, CStr(CONNECTIVITY_BLUETOOTH))

            lstTagID.Items.Clear()

            'Convert Bluetooth address to byte array
            byteAddressBuffer = HexStringToByteArray(txtBluetoothDeviceAddress.Text)
            ' The address text is turned into bytes and read as big-endian to build the device
            ' address for the connect.
            deviceAddress = BluetoothAddress.CreateFromBigEndian(byteAddressBuffer)
            deviceBluetooth = New BluetoothDeviceInfo(deviceAddress)
            deviceBluetooth.DeviceName = txtBluetoothDeviceName.Text

            'Wait for connection to device
            clientBluetooth.SetPin("0000")
            ' Connects to the serial port service. The device info object is passed as the async
            ' state, and the callback runs on a worker thread.
            clientBluetooth.BeginConnect(deviceBluetooth.DeviceAddress, BluetoothService.SerialPort, _
                AddressOf BluetoothDeviceConnectCallback, deviceBluetooth)

            ' Disabling and then re-enabling restarts the countdown, so every attempt gets a full
            ' timeout period.
            tmrBluetoothConnectTimeout.Enabled = False
            tmrBluetoothConnectTimeout.Enabled = True

            'Store the connecting device and client
            m_deviceConnect = deviceBluetooth
            ' Stored before the callback can fire, so both the connected handler and the timeout
            ' handler work on this client.
            m_clientConnect = clientBluetooth

            ' Disabling the tab control stops a tab change from tearing down the pending
            ' connection.
            cmdBluetoothToggleConnect.Enabled = False
            cmdDetectBluetoothDevices.Enabled = False
            groupReaderVersion.Enabled = False
            tabConnect.Enabled = False
            m_fBluetoothJustConnected = False
        Else
            'Disconnect from device
            m_fEndBluetoothLoop = True

            ' The stop flag is set above, before Close, so the receive thread sees the stop
            ' request when the stream closes under it.
            If Not m_clientConnect Is Nothing Then
                Try
                    ' The thread reference is dropped before Close. The receive thread is told to
                    ' stop through m_fEndBluetoothLoop.
                    m_threadIncomingBluetooth = Nothing
                    m_clientConnect.Close()
                Catch ex As Exception

                End Try
            End If
            ' m_deviceConnect and m_streamBluetooth keep their values here; only the client is
            ' cleared.
            m_clientConnect = Nothing
            m_fBluetoothJustConnected = False

            cmdDetectBluetoothDevices.Enabled = True
            cmdBluetoothToggleConnect.Text = "Connect Blutooth"
            groupReaderVersion.Enabled = True
            m_fReaderConnected = False
        End If

    End Sub

    ''' <summary>
    ''' Fires only when the connected handler has not stopped the timer first, which means the
    ''' connect did not complete in time.
    ''' </summary>
    Private Sub tmrBluetoothConnectTimeout_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tmrBluetoothConnectTimeout.Tick
        tmrBluetoothConnectTimeout.Enabled = False
        ' Closing the client ends the pending connect, so a callback that arrives later finds
        ' m_clientConnect cleared.
        m_clientConnect.Close()
        MsgBox("Unable to connect to RFID reader." & Chr(13) & Chr(10) & "Please make sure it's switched on.", MsgBoxStyle.Critical, "Error")
        cmdBluetoothToggleConnect.Enabled = True
        cmdDetectBluetoothDevices.Enabled = True
        tabConnect.Enabled = True
        groupReaderVersion.Enabled = True

        ' All Bluetooth session fields are cleared so that the next attempt starts from nothing.
        m_clientConnect = Nothing
        m_deviceConnect = Nothing
        m_streamBluetooth = Nothing

    End Sub

    'This event handler acknowledges successful connection to reader via. Bluetooth
    Public Sub BluetoothDeviceConnectCallback(ByVal result As System.IAsyncResult)
        'Use event handler to handle callback from this namespace so as not to go into thread-unsafe operations
        Me.Invoke(m_evBluetoothConnectedEventHandler, New Object() {result, EventArgs.Empty})
    End Sub

    Public Sub BluetoothConnectedEventHander(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' On a failed connect nothing happens here. The timeout timer stays enabled and its Tick
        ' closes the client and reports the error; a callback that comes after the Tick finds no
        ' client.
        If m_clientConnect IsNot Nothing AndAlso m_clientConnect.Connected Then
            cmdBluetoothToggleConnect.Text = "Disconnect from Reader"
            cmdDetectBluetoothDevices.Enabled = True

            'Indicate the type of connectivity used
            m_intConnectivityType = CONNECTIVITY_BLUETOOTH
            'Indicate the reader is connected
            m_fReaderConnected = True

            ' This runs on the UI thread, reached through Invoke from the callback, so reading the
            ' radio buttons here is safe.
            m_intReaderVersion = GetReaderVersion()

            'Gets reference to network data stream
            m_streamBluetooth = m_clientConnect.GetStream()
            ' The module sends its commands over this stream, and the receive thread reads replies
            ' from it.
            SetConnectivityBluetooth(GetReaderVersion(), m_streamBluetooth)

            cmdBluetoothToggleConnect.Enabled = True
            cmdDetectBluetoothDevices.Enabled = True
            tabConnect.Enabled = True
            ' Stopping the timer here keeps its Tick from closing a connection that has just
            ' succeeded.
            tmrBluetoothConnectTimeout.Enabled = False
            m_fBluetoothJustConnected = True
            ' Disconnect paths set m_fEndBluetoothLoop to True, so it must be reset before the
            ' receive thread starts.
            m_fEndBluetoothLoop = False

            lstTagID.Items.Add("Connected to Reader!")

            ' The thread starts last, after the stream and the loop flag are both ready.
            m_threadIncomingBluetooth = New Thread(AddressOf BluetoothIncomingThread)
            m_threadIncomingBluetooth.Start()
        End If
    End Sub

    ''' <summary>
    ''' Tears down the active connection when the user switches tabs, whichever transport it uses,
    ''' so at most one transport is ever live.
    ''' </summary>
    Private Sub tabConnect_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tabConnect.SelectedIndexChanged
        'Disconnect the reader if the connection is changed
        If m_fReaderConnected Then
            ' The cleanup follows the transport that is actually connected, not the newly selected
            ' tab.
            Select Case m_intConnectivityType
                Case CONNECTIVITY_COM_PORT
                    If commReader.IsOpen Then
                        commReader.Close()

                        cmdCOMToggleConnect.Text = "Connect to COM Port"
                        m_fReaderConnected = False
                    End If

                Case CONNECTIVITY_IP
                    m_fEndLoop = True
                    If m_sockTCP IsNot Nothing Then
                        Try
                            m_sockTCP.Close()
                        Catch ex As Exception

                        End Try
                        m_sockTCP = Nothing
                    End If

                    If m_sockUDP IsNot Nothing Then
                        Try
                            m_sockUDP.Close()
                        Catch ex As Exception

                        End Try
                        m_sockUDP = Nothing
                    End If

                    cmdIPToggleConnect.Text = "Connect to Reader"
                Case CONNECTIVITY_BLUETOOTH
                    'Disconnect from device
                    m_fEndBluetoothLoop = True
                    Try
                        m_threadIncomingBluetooth = Nothing
                        m_clientConnect.Close()
                    Catch ex As Exception

                    End Try
                    m_clientConnect = Nothing
                    cmdBluetoothToggleConnect.Text = "Connect Bluetooth"

            End Select
            ' The connectivity type is reset to 0, a value no connect handler sets, so no
            ' transport is marked as active until the next connect.
            m_intConnectivityType = 0
            m_fReaderConnected = False
            groupReaderVersion.Enabled = True
        End If
    End Sub

End Class
