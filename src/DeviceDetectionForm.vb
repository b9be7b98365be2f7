' Lets the user pick a Bluetooth device from a scan. Load and Refresh only enable tmrInit, whose
' tick turns it off and runs DetectDevices. DetectDevices fills lvDevices with one row per
' discovered device plus a fixed row, and each row's Tag holds its BluetoothDeviceInfo. Confirming
' a double-clicked row puts that device in the form's Tag and closes with OK, while Quit closes
' with Cancel.
Imports InTheHand.Net.Sockets

Public Class DeviceDetectionForm

    Private m_vecDevices As New Collection

    Private Sub DeviceDetectionForm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Deferring the scan to the timer lets Load return, so the form shows before discovery
        ' blocks.
        tmrInit.Enabled = True
    End Sub

    Private Sub cmdRefresh_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdRefresh.Click
        lblMsg.Text = "Detecting nearby Bluetooth devices. Please hang on..."
        lvDevices.Items.Clear()
        tmrInit.Enabled = True
    End Sub

    Public Sub DetectDevices()
        Dim btc As New BluetoothClient
        ' These controls are locked during the scan; if discovery throws, the tick handler
        ' restores the buttons.
        cmdQuit.Enabled = False
        cmdRefresh.Enabled = False
        m_vecDevices.Clear()
        lvDevices.Enabled = False
        lvDevices.Items.Clear()
        Me.Cursor = Cursors.WaitCursor
        Dim devicesArr() As BluetoothDeviceInfo
        ' Blocks the UI thread until the inquiry ends.
        devicesArr = btc.DiscoverDevices()
        btc.Close()
        For i As Integer = devicesArr.GetLowerBound(0) To devicesArr.GetUpperBound(0)
            Debug.Print(devicesArr(i).DeviceName & vbTab & devicesArr(i).DeviceAddress.ToString)
            Dim Item As ListViewItem = lvDevices.Items.Add(devicesArr(i).DeviceAddress.ToString, "", "")
            ' Numbers rows from 1 whatever the lower bound, so bounds 0 to 2 give 1, 2 and 3.
            Item.SubItems.Add(CStr(i - devicesArr.GetLowerBound(0) + 1))
            Item.SubItems.Add(devicesArr(i).DeviceName)
            Item.SubItems.Add(devicesArr(i).DeviceAddress.ToString)
            Item.Tag = devicesArr(i)
        Next
        ' A fixed row always follows the scanned ones and is numbered one past them, so 3 found
        ' devices give it 4. Its Tag is built from the bytes below, so selecting it works like
        ' selecting any found device.
        Dim FixedItem As ListViewItem = lvDevices.Items.Add("Mobile", "", "")
        FixedItem.SubItems.Add(CStr(devicesArr.Count + 1))
        FixedItem.SubItems.Add("SA00124")
        FixedItem.SubItems.Add("ac:23:3f:45:c1:bf")
        Dim bytes() As Byte = {&HBF, &HC1, &H45, &H3F, &H23, &HAC}
        Dim bDevice As BluetoothDeviceInfo = New BluetoothDeviceInfo(New InTheHand.Net.BluetoothAddress(bytes))
        bDevice.DeviceName = "SA00124"
        FixedItem.Tag = bDevice
        ' The message depends only on the discovered count, not on the fixed row.
        If devicesArr.Count = 0 Then
            lblMsg.Text = "No device detected."
        Else
            lblMsg.Text = "Double-click on any detected device to select the device."
        End If
        Me.Cursor = Cursors.Default
        cmdQuit.Enabled = True
        cmdRefresh.Enabled = True
        lvDevices.Enabled = True
    End Sub

    Private Sub tmrInit_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tmrInit.Tick
        ' Turned off first, so each enable runs exactly one scan.
        tmrInit.Enabled = False
        Try
            DetectDevices()
        Catch ex As Exception
            'If error then Bluetooth is not on or the scan failed: say so and give the buttons back
            MsgBox("WARNING: Bluetooth is not enabled on this device. Please enable Bluetooth for this application to function.", MsgBoxStyle.Critical, "Error")
            lblMsg.Text = "No device detected."
            Me.Cursor = Cursors.Default
            cmdQuit.Enabled = True
            cmdRefresh.Enabled = True
        End Try
    End Sub

    Private Sub cmdQuit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdQuit.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub lvDevices_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles lvDevices.DoubleClick
        Dim deviceSelected As BluetoothDeviceInfo
        If lvDevices.SelectedItems.Count = 0 Then
            Exit Sub
        End If
        Dim Item As ListViewItem = lvDevices.SelectedItems(0)
        deviceSelected = CType(Item.Tag, BluetoothDeviceInfo)
        Dim iResult As Integer
        iResult = MsgBox("Select [" & deviceSelected.DeviceName & "] at address [" & deviceSelected.DeviceAddress.ToString & "] ? ", MsgBoxStyle.YesNo Or MsgBoxStyle.Question, "Select Device")
        If iResult = vbYes Then
            ' The caller reads the chosen device from Tag after an OK result.
            Me.Tag = deviceSelected
            Me.DialogResult = Windows.Forms.DialogResult.OK
            Me.Close()
        End If
    End Sub

End Class
