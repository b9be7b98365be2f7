Partial Class MainForm
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Me.groupReaderVersion = New System.Windows.Forms.GroupBox
        Me.radioReaderVersion3 = New System.Windows.Forms.RadioButton
        Me.radioReaderVersion2 = New System.Windows.Forms.RadioButton
        Me.radioReaderVersion1 = New System.Windows.Forms.RadioButton
        Me.Label2 = New System.Windows.Forms.Label
        Me.txtCustomPort = New System.Windows.Forms.TextBox
        Me.txtReaderIP = New System.Windows.Forms.TextBox
        Me.cmdCOMToggleConnect = New System.Windows.Forms.Button
        Me.cmdCOMDetect = New System.Windows.Forms.Button
        Me.cmbCOMPort = New System.Windows.Forms.ComboBox
        Me.GroupBox5 = New System.Windows.Forms.GroupBox
        Me.radioAntenna4 = New System.Windows.Forms.RadioButton
        Me.radioAntenna3 = New System.Windows.Forms.RadioButton
        Me.radioAntenna2 = New System.Windows.Forms.RadioButton
        Me.radioAntenna1 = New System.Windows.Forms.RadioButton
        Me.cmdSetAntenna = New System.Windows.Forms.Button
        Me.groupReadTag = New System.Windows.Forms.GroupBox
        Me.cmdToggleReadTagID = New System.Windows.Forms.Button
        Me.lvTag = New System.Windows.Forms.ListView
        Me.colDummy = New System.Windows.Forms.ColumnHeader
        Me.colNo = New System.Windows.Forms.ColumnHeader
        Me.colTagID = New System.Windows.Forms.ColumnHeader
        Me.colRSSI = New System.Windows.Forms.ColumnHeader
        Me.colCount = New System.Windows.Forms.ColumnHeader
        Me.radioDisplayASCII = New System.Windows.Forms.RadioButton
        Me.radioDisplayHex = New System.Windows.Forms.RadioButton
        Me.lstTagID = New System.Windows.Forms.ListBox
        Me.cmdReadTagID = New System.Windows.Forms.Button
        Me.tabConnect = New System.Windows.Forms.TabControl
        Me.tabCOMPort = New System.Windows.Forms.TabPage
        Me.Label32 = New System.Windows.Forms.Label
        Me.cmbBaudrate = New System.Windows.Forms.ComboBox
        Me.Label5 = New System.Windows.Forms.Label
        Me.tabIP = New System.Windows.Forms.TabPage
        Me.radioPortCustom = New System.Windows.Forms.RadioButton
        Me.radioPortDefaultVersion2 = New System.Windows.Forms.RadioButton
        Me.radioPortDefaultVersion1 = New System.Windows.Forms.RadioButton
        Me.cmdIPToggleConnect = New System.Windows.Forms.Button
        Me.Label3 = New System.Windows.Forms.Label
        Me.tabBluetooth = New System.Windows.Forms.TabPage
        Me.cmdBluetoothToggleConnect = New System.Windows.Forms.Button
        Me.cmdDetectBluetoothDevices = New System.Windows.Forms.Button
        Me.txtBluetoothDeviceAddress = New System.Windows.Forms.TextBox
        Me.txtBluetoothDeviceName = New System.Windows.Forms.TextBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.commReader = New System.IO.Ports.SerialPort(Me.components)
        Me.tmrBluetoothConnectTimeout = New System.Windows.Forms.Timer(Me.components)
        Me.groupReadWordBlock = New System.Windows.Forms.GroupBox
        Me.Label18 = New System.Windows.Forms.Label
        Me.cmdVersion1ReadWordBlock = New System.Windows.Forms.Button
        Me.Label6 = New System.Windows.Forms.Label
        Me.udVersion1ReadPosition = New System.Windows.Forms.NumericUpDown
        Me.Label7 = New System.Windows.Forms.Label
        Me.udVersion1ReadLength = New System.Windows.Forms.NumericUpDown
        Me.txtVersion1ReadResult = New System.Windows.Forms.TextBox
        Me.cmbVersion1ReadMemory = New System.Windows.Forms.ComboBox
        Me.Label7a = New System.Windows.Forms.Label
        Me.Label8 = New System.Windows.Forms.Label
        Me.Label10 = New System.Windows.Forms.Label
        Me.Label9 = New System.Windows.Forms.Label
        Me.tabReadWrite = New System.Windows.Forms.TabControl
        Me.tabVersion1 = New System.Windows.Forms.TabPage
        Me.groupWriteWordBlock = New System.Windows.Forms.GroupBox
        Me.Label13 = New System.Windows.Forms.Label
        Me.txtVersion1WriteData = New System.Windows.Forms.TextBox
        Me.cmdVersion1WriteWordBlock = New System.Windows.Forms.Button
        Me.udVersion1WritePosition = New System.Windows.Forms.NumericUpDown
        Me.Label14 = New System.Windows.Forms.Label
        Me.Label15 = New System.Windows.Forms.Label
        Me.cmbVersion1WriteMemory = New System.Windows.Forms.ComboBox
        Me.groupWriteEPCVersion1 = New System.Windows.Forms.GroupBox
        Me.Label11 = New System.Windows.Forms.Label
        Me.txtVersion1WriteEPCData = New System.Windows.Forms.TextBox
        Me.cmdVersion1WriteEPC = New System.Windows.Forms.Button
        Me.txtVersion1SelectedTag = New System.Windows.Forms.TextBox
        Me.tabVersion2 = New System.Windows.Forms.TabPage
        Me.GroupBox2 = New System.Windows.Forms.GroupBox
        Me.cmdVersion2SetGPIO4Low = New System.Windows.Forms.Button
        Me.cmdVersion2SetGPIO4High = New System.Windows.Forms.Button
        Me.txtVersion2GPIO2 = New System.Windows.Forms.TextBox
        Me.txtVersion2GPIO1 = New System.Windows.Forms.TextBox
        Me.Label31 = New System.Windows.Forms.Label
        Me.Label29 = New System.Windows.Forms.Label
        Me.cmdVersion2ReadGPIO = New System.Windows.Forms.Button
        Me.groupWriteEPCVersion2 = New System.Windows.Forms.GroupBox
        Me.lblVersion2WriteEPCCount = New System.Windows.Forms.Label
        Me.Label30 = New System.Windows.Forms.Label
        Me.Label28 = New System.Windows.Forms.Label
        Me.txtVersion2WriteEPCData = New System.Windows.Forms.TextBox
        Me.cmdVersion2WriteEPC = New System.Windows.Forms.Button
        Me.groupWriteData = New System.Windows.Forms.GroupBox
        Me.lblVersion2WriteDataCount = New System.Windows.Forms.Label
        Me.Label25 = New System.Windows.Forms.Label
        Me.Label24 = New System.Windows.Forms.Label
        Me.txtVersion2WriteData = New System.Windows.Forms.TextBox
        Me.udVersion2WritePosition = New System.Windows.Forms.NumericUpDown
        Me.Label22 = New System.Windows.Forms.Label
        Me.Label21 = New System.Windows.Forms.Label
        Me.cmbVersion2WriteMemory = New System.Windows.Forms.ComboBox
        Me.cmdVersion2WriteData = New System.Windows.Forms.Button
        Me.groupReadData = New System.Windows.Forms.GroupBox
        Me.lblVersion2ReadDataCount = New System.Windows.Forms.Label
        Me.Label20 = New System.Windows.Forms.Label
        Me.udVersion2ReadPosition = New System.Windows.Forms.NumericUpDown
        Me.udVersion2ReadLength = New System.Windows.Forms.NumericUpDown
        Me.cmbVersion2ReadMemory = New System.Windows.Forms.ComboBox
        Me.Label19 = New System.Windows.Forms.Label
        Me.lvReadDataResult = New System.Windows.Forms.ListView
        Me.colReadDataDummy = New System.Windows.Forms.ColumnHeader
        Me.colReadDataEPC = New System.Windows.Forms.ColumnHeader
        Me.colReadDataData = New System.Windows.Forms.ColumnHeader
        Me.Label12 = New System.Windows.Forms.Label
        Me.Label16 = New System.Windows.Forms.Label
        Me.Label17 = New System.Windows.Forms.Label
        Me.cmdVersion2ReadData = New System.Windows.Forms.Button
        Me.tabVersion3 = New System.Windows.Forms.TabPage
        Me.cmdVersion3FastSwitch = New System.Windows.Forms.Button
        Me.GroupBox4 = New System.Windows.Forms.GroupBox
        Me.Label37 = New System.Windows.Forms.Label
        Me.txtVersion3WriteData = New System.Windows.Forms.TextBox
        Me.cmdVersion3WriteData = New System.Windows.Forms.Button
        Me.udVersion3WritePosition = New System.Windows.Forms.NumericUpDown
        Me.Label38 = New System.Windows.Forms.Label
        Me.Label39 = New System.Windows.Forms.Label
        Me.cmbVersion3WriteMemory = New System.Windows.Forms.ComboBox
        Me.GroupBox6 = New System.Windows.Forms.GroupBox
        Me.Label40 = New System.Windows.Forms.Label
        Me.cmdVersion3ReadData = New System.Windows.Forms.Button
        Me.Label41 = New System.Windows.Forms.Label
        Me.udVersion3ReadPosition = New System.Windows.Forms.NumericUpDown
        Me.Label42 = New System.Windows.Forms.Label
        Me.udVersion3ReadLength = New System.Windows.Forms.NumericUpDown
        Me.txtVersion3ReadResult = New System.Windows.Forms.TextBox
        Me.cmbVersion3ReadMemory = New System.Windows.Forms.ComboBox
        Me.Label43 = New System.Windows.Forms.Label
        Me.Label44 = New System.Windows.Forms.Label
        Me.groupVersion3WriteEPC = New System.Windows.Forms.GroupBox
        Me.Label36 = New System.Windows.Forms.Label
        Me.txtVersion3WriteEPCData = New System.Windows.Forms.TextBox
        Me.cmdVersion3WriteEPC = New System.Windows.Forms.Button
        Me.txtVersion3SelectedTag = New System.Windows.Forms.TextBox
        Me.Label33 = New System.Windows.Forms.Label
        Me.Label34 = New System.Windows.Forms.Label
        Me.groupVersion3SetEAS = New System.Windows.Forms.GroupBox
        Me.cmdVersion3DisarmEAS = New System.Windows.Forms.Button
        Me.cmdVersion3ArmEAS = New System.Windows.Forms.Button
        Me.Label35 = New System.Windows.Forms.Label
        Me.txtVersion3SetEASPassword = New System.Windows.Forms.TextBox
        Me.groupVersion3GetEAS = New System.Windows.Forms.GroupBox
        Me.panVersion3EAS = New System.Windows.Forms.Panel
        Me.lblVersionGetEAS = New System.Windows.Forms.Label
        Me.cmdVersion3GetEAS = New System.Windows.Forms.Button
        Me.GroupBox3 = New System.Windows.Forms.GroupBox
        Me.chkVersion3Ant8 = New System.Windows.Forms.CheckBox
        Me.chkVersion3Ant6 = New System.Windows.Forms.CheckBox
        Me.chkVersion3Ant7 = New System.Windows.Forms.CheckBox
        Me.chkVersion3Ant5 = New System.Windows.Forms.CheckBox
        Me.cmdVersion3SetMultiplex8 = New System.Windows.Forms.Button
        Me.chkVersion3Ant4 = New System.Windows.Forms.CheckBox
        Me.chkVersion3Ant2 = New System.Windows.Forms.CheckBox
        Me.chkVersion3Ant3 = New System.Windows.Forms.CheckBox
        Me.cmdVersion3GetMultiplex = New System.Windows.Forms.Button
        Me.chkVersion3Ant1 = New System.Windows.Forms.CheckBox
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.Label27 = New System.Windows.Forms.Label
        Me.Label26 = New System.Windows.Forms.Label
        Me.Label23 = New System.Windows.Forms.Label
        Me.cmdSetOutputPower = New System.Windows.Forms.Button
        Me.txtOutputPower = New System.Windows.Forms.TextBox
        Me.cmdGetOutputPower = New System.Windows.Forms.Button
        Me.tmrContinuous = New System.Windows.Forms.Timer(Me.components)
        Me.cmdVersion3SetMultiplex = New System.Windows.Forms.Button
        Me.groupReaderVersion.SuspendLayout()
        Me.GroupBox5.SuspendLayout()
        Me.groupReadTag.SuspendLayout()
        Me.tabConnect.SuspendLayout()
        Me.tabCOMPort.SuspendLayout()
        Me.tabIP.SuspendLayout()
        Me.tabBluetooth.SuspendLayout()
        Me.groupReadWordBlock.SuspendLayout()
        CType(Me.udVersion1ReadPosition, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.udVersion1ReadLength, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabReadWrite.SuspendLayout()
        Me.tabVersion1.SuspendLayout()
        Me.groupWriteWordBlock.SuspendLayout()
        CType(Me.udVersion1WritePosition, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.groupWriteEPCVersion1.SuspendLayout()
        Me.tabVersion2.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.groupWriteEPCVersion2.SuspendLayout()
        Me.groupWriteData.SuspendLayout()
        CType(Me.udVersion2WritePosition, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.groupReadData.SuspendLayout()
        CType(Me.udVersion2ReadPosition, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.udVersion2ReadLength, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabVersion3.SuspendLayout()
        Me.GroupBox4.SuspendLayout()
        CType(Me.udVersion3WritePosition, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox6.SuspendLayout()
        CType(Me.udVersion3ReadPosition, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.udVersion3ReadLength, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.groupVersion3WriteEPC.SuspendLayout()
        Me.groupVersion3SetEAS.SuspendLayout()
        Me.groupVersion3GetEAS.SuspendLayout()
        Me.panVersion3EAS.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'groupReaderVersion
        '
        Me.groupReaderVersion.Controls.Add(Me.radioReaderVersion3)
        Me.groupReaderVersion.Controls.Add(Me.radioReaderVersion2)
        Me.groupReaderVersion.Controls.Add(Me.radioReaderVersion1)
        Me.groupReaderVersion.Location = New System.Drawing.Point(12, 12)
        Me.groupReaderVersion.Name = "groupReaderVersion"
        Me.groupReaderVersion.Size = New System.Drawing.Size(265, 64)
        Me.groupReaderVersion.TabIndex = 0
        Me.groupReaderVersion.TabStop = False
        Me.groupReaderVersion.Text = REG_KEY_READER_VERSION
        '
        'radioReaderVersion3
        '
        Me.radioReaderVersion3.AutoSize = True
        Me.radioReaderVersion3.Location = New System.Drawing.Point(165, 27)
        Me.radioReaderVersion3.Name = "radioReaderVersion3"
        Me.radioReaderVersion3.Size = New System.Drawing.Size(69, 17)
        Me.radioReaderVersion3.TabIndex = 5
        Me.radioReaderVersion3.Text = "Version 3"
        Me.radioReaderVersion3.UseVisualStyleBackColor = True
        '
        'radioReaderVersion2
        '
        Me.radioReaderVersion2.AutoSize = True
        Me.radioReaderVersion2.Location = New System.Drawing.Point(90, 27)
        Me.radioReaderVersion2.Name = "radioReaderVersion2"
        Me.radioReaderVersion2.Size = New System.Drawing.Size(69, 17)
        Me.radioReaderVersion2.TabIndex = 4
        Me.radioReaderVersion2.Text = "Version 2"
        Me.radioReaderVersion2.UseVisualStyleBackColor = True
        '
        'radioReaderVersion1
        '
        Me.radioReaderVersion1.AutoSize = True
        Me.radioReaderVersion1.Checked = True
        Me.radioReaderVersion1.Location = New System.Drawing.Point(15, 27)
        Me.radioReaderVersion1.Name = "radioReaderVersion1"
        Me.radioReaderVersion1.Size = New System.Drawing.Size(69, 17)
        Me.radioReaderVersion1.TabIndex = 0
        Me.radioReaderVersion1.TabStop = True
        Me.radioReaderVersion1.Text = "Version 1"
        Me.radioReaderVersion1.UseVisualStyleBackColor = True
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(50, 16)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(121, 13)
        Me.Label2.TabIndex = 6
        Me.Label2.Text = "Reader IP Address :"
        '
        'txtCustomPort
        '
        Me.txtCustomPort.Location = New System.Drawing.Point(139, 135)
        Me.txtCustomPort.Name = "txtCustomPort"
        Me.txtCustomPort.Size = New System.Drawing.Size(48, 20)
        Me.txtCustomPort.TabIndex = 4
        '
        'txtReaderIP
        '
        Me.txtReaderIP.Location = New System.Drawing.Point(52, 36)
        Me.txtReaderIP.Name = "txtReaderIP"
        Me.txtReaderIP.Size = New System.Drawing.Size(118, 20)
        Me.txtReaderIP.TabIndex = 0
        Me.txtReaderIP.Text = "192.168.7.100"
        '
        'cmdCOMToggleConnect
        '
        Me.cmdCOMToggleConnect.Location = New System.Drawing.Point(34, 141)
        Me.cmdCOMToggleConnect.Name = "cmdCOMToggleConnect"
        Me.cmdCOMToggleConnect.Size = New System.Drawing.Size(168, 45)
        Me.cmdCOMToggleConnect.TabIndex = 2
        Me.cmdCOMToggleConnect.Text = "Connect to COM Port"
        Me.cmdCOMToggleConnect.UseVisualStyleBackColor = True
        '
        'cmdCOMDetect
        '
        Me.cmdCOMDetect.Location = New System.Drawing.Point(114, 66)
        Me.cmdCOMDetect.Name = "cmdCOMDetect"
        Me.cmdCOMDetect.Size = New System.Drawing.Size(88, 22)
        Me.cmdCOMDetect.TabIndex = 1
        Me.cmdCOMDetect.Text = "Detect"
        Me.cmdCOMDetect.UseVisualStyleBackColor = True
        '
        'cmbCOMPort
        '
        Me.cmbCOMPort.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbCOMPort.FormattingEnabled = True
        Me.cmbCOMPort.Location = New System.Drawing.Point(34, 67)
        Me.cmbCOMPort.Name = "cmbCOMPort"
        Me.cmbCOMPort.Size = New System.Drawing.Size(74, 21)
        Me.cmbCOMPort.TabIndex = 0
        '
        'GroupBox5
        '
        Me.GroupBox5.Controls.Add(Me.radioAntenna4)
        Me.GroupBox5.Controls.Add(Me.radioAntenna3)
        Me.GroupBox5.Controls.Add(Me.radioAntenna2)
        Me.GroupBox5.Controls.Add(Me.radioAntenna1)
        Me.GroupBox5.Controls.Add(Me.cmdSetAntenna)
        Me.GroupBox5.Location = New System.Drawing.Point(18, 342)
        Me.GroupBox5.Name = "GroupBox5"
        Me.GroupBox5.Size = New System.Drawing.Size(259, 82)
        Me.GroupBox5.TabIndex = 4
        Me.GroupBox5.TabStop = False
        Me.GroupBox5.Text = "Set Antenna"
        '
        'radioAntenna4
        '
        Me.radioAntenna4.AutoSize = True
        Me.radioAntenna4.Location = New System.Drawing.Point(74, 47)
        Me.radioAntenna4.Name = "radioAntenna4"
        Me.radioAntenna4.Size = New System.Drawing.Size(50, 17)
        Me.radioAntenna4.TabIndex = 9
        Me.radioAntenna4.Text = "Ant 4"
        Me.radioAntenna4.UseVisualStyleBackColor = True
        '
        'radioAntenna3
        '
        Me.radioAntenna3.AutoSize = True
        Me.radioAntenna3.Location = New System.Drawing.Point(18, 47)
        Me.radioAntenna3.Name = "radioAntenna3"
        Me.radioAntenna3.Size = New System.Drawing.Size(50, 17)
        Me.radioAntenna3.TabIndex = 8
        Me.radioAntenna3.Text = "Ant 3"
        Me.radioAntenna3.UseVisualStyleBackColor = True
        '
        'radioAntenna2
        '
        Me.radioAntenna2.AutoSize = True
        Me.radioAntenna2.Location = New System.Drawing.Point(74, 24)
        Me.radioAntenna2.Name = "radioAntenna2"
        Me.radioAntenna2.Size = New System.Drawing.Size(50, 17)
        Me.radioAntenna2.TabIndex = 7
        Me.radioAntenna2.Text = "Ant 2"
        Me.radioAntenna2.UseVisualStyleBackColor = True
        '
        'radioAntenna1
        '
        Me.radioAntenna1.AutoSize = True
        Me.radioAntenna1.Checked = True
        Me.radioAntenna1.Location = New System.Drawing.Point(17, 24)
        Me.radioAntenna1.Name = "radioAntenna1"
        Me.radioAntenna1.Size = New System.Drawing.Size(50, 17)
        Me.radioAntenna1.TabIndex = 6
        Me.radioAntenna1.TabStop = True
        Me.radioAntenna1.Text = "Ant 1"
        Me.radioAntenna1.UseVisualStyleBackColor = True
        '
        'cmdSetAntenna
        '
        Me.cmdSetAntenna.Location = New System.Drawing.Point(140, 24)
        Me.cmdSetAntenna.Name = "cmdSetAntenna"
        Me.cmdSetAntenna.Size = New System.Drawing.Size(76, 40)
        Me.cmdSetAntenna.TabIndex = 5
        Me.cmdSetAntenna.Text = "Set Antenna"
        Me.cmdSetAntenna.UseVisualStyleBackColor = True
        '
        'groupReadTag
        '
        Me.groupReadTag.Controls.Add(Me.cmdToggleReadTagID)
        Me.groupReadTag.Controls.Add(Me.lvTag)
        Me.groupReadTag.Controls.Add(Me.radioDisplayASCII)
        Me.groupReadTag.Controls.Add(Me.radioDisplayHex)
        Me.groupReadTag.Controls.Add(Me.lstTagID)
        Me.groupReadTag.Controls.Add(Me.cmdReadTagID)
        Me.groupReadTag.Location = New System.Drawing.Point(283, 12)
        Me.groupReadTag.Name = "groupReadTag"
        Me.groupReadTag.Size = New System.Drawing.Size(358, 556)
        Me.groupReadTag.TabIndex = 5
        Me.groupReadTag.TabStop = False
        Me.groupReadTag.Text = "Read Tag ID"
        '
        'cmdToggleReadTagID
        '
        Me.cmdToggleReadTagID.Location = New System.Drawing.Point(107, 500)
        Me.cmdToggleReadTagID.Name = "cmdToggleReadTagID"
        Me.cmdToggleReadTagID.Size = New System.Drawing.Size(89, 39)
        Me.cmdToggleReadTagID.TabIndex = 29
        Me.cmdToggleReadTagID.Text = "Start Reading"
        Me.cmdToggleReadTagID.UseVisualStyleBackColor = True
        '
        'lvTag
        '
        Me.lvTag.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.colDummy, Me.colNo, Me.colTagID, Me.colRSSI, Me.colCount})
        Me.lvTag.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lvTag.FullRowSelect = True
        Me.lvTag.GridLines = True
        Me.lvTag.Location = New System.Drawing.Point(15, 27)
        Me.lvTag.Name = "lvTag"
        Me.lvTag.Size = New System.Drawing.Size(327, 304)
        Me.lvTag.TabIndex = 28
        Me.lvTag.UseCompatibleStateImageBehavior = False
        Me.lvTag.View = System.Windows.Forms.View.Details
        '
        'colDummy
        '
        Me.colDummy.Text = ""
        Me.colDummy.Width = 5
        '
        'colNo
        '
        Me.colNo.Text = "No."
        Me.colNo.Width = 30
        '
        'colTagID
        '
        Me.colTagID.Text = "Tag ID"
        Me.colTagID.Width = 190
        '
        'colRSSI
        '
        Me.colRSSI.Text = "RSSI"
        Me.colRSSI.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.colRSSI.Width = 40
        '
        'colCount
        '
        Me.colCount.Text = "Count"
        Me.colCount.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.colCount.Width = 40
        '
        'radioDisplayASCII
        '
        Me.radioDisplayASCII.AutoSize = True
        Me.radioDisplayASCII.Location = New System.Drawing.Point(239, 521)
        Me.radioDisplayASCII.Name = "radioDisplayASCII"
        Me.radioDisplayASCII.Size = New System.Drawing.Size(103, 17)
        Me.radioDisplayASCII.TabIndex = 9
        Me.radioDisplayASCII.Text = "Display as ASCII"
        Me.radioDisplayASCII.UseVisualStyleBackColor = True
        '
        'radioDisplayHex
        '
        Me.radioDisplayHex.AutoSize = True
        Me.radioDisplayHex.Checked = True
        Me.radioDisplayHex.Location = New System.Drawing.Point(239, 501)
        Me.radioDisplayHex.Name = "radioDisplayHex"
        Me.radioDisplayHex.Size = New System.Drawing.Size(95, 17)
        Me.radioDisplayHex.TabIndex = 8
        Me.radioDisplayHex.TabStop = True
        Me.radioDisplayHex.Text = "Display as Hex"
        Me.radioDisplayHex.UseVisualStyleBackColor = True
        '
        'lstTagID
        '
        Me.lstTagID.FormattingEnabled = True
        Me.lstTagID.Location = New System.Drawing.Point(15, 337)
        Me.lstTagID.Name = "lstTagID"
        Me.lstTagID.Size = New System.Drawing.Size(327, 147)
        Me.lstTagID.TabIndex = 7
        '
        'cmdReadTagID
        '
        Me.cmdReadTagID.Location = New System.Drawing.Point(12, 500)
        Me.cmdReadTagID.Name = "cmdReadTagID"
        Me.cmdReadTagID.Size = New System.Drawing.Size(89, 39)
        Me.cmdReadTagID.TabIndex = 6
        Me.cmdReadTagID.Text = "Read Once"
        Me.cmdReadTagID.UseVisualStyleBackColor = True
        '
        'tabConnect
        '
        Me.tabConnect.Controls.Add(Me.tabCOMPort)
        Me.tabConnect.Controls.Add(Me.tabIP)
        Me.tabConnect.Controls.Add(Me.tabBluetooth)
        Me.tabConnect.Location = New System.Drawing.Point(13, 82)
        Me.tabConnect.Name = "tabConnect"
        Me.tabConnect.SelectedIndex = 0
        Me.tabConnect.Size = New System.Drawing.Size(263, 254)
        Me.tabConnect.TabIndex = 6
        '
        'tabCOMPort
        '
        Me.tabCOMPort.Controls.Add(Me.Label32)
        Me.tabCOMPort.Controls.Add(Me.cmbBaudrate)
        Me.tabCOMPort.Controls.Add(Me.Label5)
        Me.tabCOMPort.Controls.Add(Me.cmdCOMToggleConnect)
        Me.tabCOMPort.Controls.Add(Me.cmdCOMDetect)
        Me.tabCOMPort.Controls.Add(Me.cmbCOMPort)
        Me.tabCOMPort.Location = New System.Drawing.Point(4, 22)
        Me.tabCOMPort.Name = "tabCOMPort"
        Me.tabCOMPort.Padding = New System.Windows.Forms.Padding(3)
        Me.tabCOMPort.Size = New System.Drawing.Size(255, 228)
        Me.tabCOMPort.TabIndex = 0
        Me.tabCOMPort.Text = REG_KEY_COM_PORT
        Me.tabCOMPort.UseVisualStyleBackColor = True
        '
        'Label32
        '
        Me.Label32.AutoSize = True
        Me.Label32.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label32.ForeColor = System.Drawing.Color.Black
        Me.Label32.Location = New System.Drawing.Point(44, 98)
        Me.Label32.Name = "Label32"
        Me.Label32.Size = New System.Drawing.Size(64, 13)
        Me.Label32.TabIndex = 26
        Me.Label32.Text = "Baud Rate :"
        '
        'cmbBaudrate
        '
        Me.cmbBaudrate.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbBaudrate.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbBaudrate.FormattingEnabled = True
        Me.cmbBaudrate.Location = New System.Drawing.Point(114, 94)
        Me.cmbBaudrate.Name = "cmbBaudrate"
        Me.cmbBaudrate.Size = New System.Drawing.Size(88, 21)
        Me.cmbBaudrate.TabIndex = 25
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.ForeColor = System.Drawing.Color.Black
        Me.Label5.Location = New System.Drawing.Point(31, 50)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(69, 13)
        Me.Label5.TabIndex = 24
        Me.Label5.Text = "COM Port :"
        '
        'tabIP
        '
        Me.tabIP.Controls.Add(Me.radioPortCustom)
        Me.tabIP.Controls.Add(Me.radioPortDefaultVersion2)
        Me.tabIP.Controls.Add(Me.radioPortDefaultVersion1)
        Me.tabIP.Controls.Add(Me.cmdIPToggleConnect)
        Me.tabIP.Controls.Add(Me.Label3)
        Me.tabIP.Controls.Add(Me.Label2)
        Me.tabIP.Controls.Add(Me.txtReaderIP)
        Me.tabIP.Controls.Add(Me.txtCustomPort)
        Me.tabIP.Location = New System.Drawing.Point(4, 22)
        Me.tabIP.Name = "tabIP"
        Me.tabIP.Padding = New System.Windows.Forms.Padding(3)
        Me.tabIP.Size = New System.Drawing.Size(255, 228)
        Me.tabIP.TabIndex = 1
        Me.tabIP.Text = "TCP/IP"
        Me.tabIP.UseVisualStyleBackColor = True
        '
        'radioPortCustom
        '
        Me.radioPortCustom.AutoSize = True
        Me.radioPortCustom.Location = New System.Drawing.Point(53, 136)
        Me.radioPortCustom.Name = "radioPortCustom"
        Me.radioPortCustom.Size = New System.Drawing.Size(85, 17)
        Me.radioPortCustom.TabIndex = 11
        Me.radioPortCustom.TabStop = True
        Me.radioPortCustom.Text = "Custom Port:"
        Me.radioPortCustom.UseVisualStyleBackColor = True
        '
        'radioPortDefaultVersion2
        '
        Me.radioPortDefaultVersion2.AutoSize = True
        Me.radioPortDefaultVersion2.Location = New System.Drawing.Point(53, 113)
        Me.radioPortDefaultVersion2.Name = "radioPortDefaultVersion2"
        Me.radioPortDefaultVersion2.Size = New System.Drawing.Size(137, 17)
        Me.radioPortDefaultVersion2.TabIndex = 10
        Me.radioPortDefaultVersion2.TabStop = True
        Me.radioPortDefaultVersion2.Text = "4001 (Version 2 default)"
        Me.radioPortDefaultVersion2.UseVisualStyleBackColor = True
        '
        'radioPortDefaultVersion1
        '
        Me.radioPortDefaultVersion1.AutoSize = True
        Me.radioPortDefaultVersion1.Location = New System.Drawing.Point(53, 90)
        Me.radioPortDefaultVersion1.Name = "radioPortDefaultVersion1"
        Me.radioPortDefaultVersion1.Size = New System.Drawing.Size(137, 17)
        Me.radioPortDefaultVersion1.TabIndex = 9
        Me.radioPortDefaultVersion1.TabStop = True
        Me.radioPortDefaultVersion1.Text = "1969 (Version 1 default)"
        Me.radioPortDefaultVersion1.UseVisualStyleBackColor = True
        '
        'cmdIPToggleConnect
        '
        Me.cmdIPToggleConnect.Location = New System.Drawing.Point(52, 163)
        Me.cmdIPToggleConnect.Name = "cmdIPToggleConnect"
        Me.cmdIPToggleConnect.Size = New System.Drawing.Size(131, 38)
        Me.cmdIPToggleConnect.TabIndex = 8
        Me.cmdIPToggleConnect.Text = "Connect to Reader"
        Me.cmdIPToggleConnect.UseVisualStyleBackColor = True
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(49, 71)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(85, 13)
        Me.Label3.TabIndex = 7
        Me.Label3.Text = "Port Number :"
        '
        'tabBluetooth
        '
        Me.tabBluetooth.Controls.Add(Me.cmdBluetoothToggleConnect)
        Me.tabBluetooth.Controls.Add(Me.cmdDetectBluetoothDevices)
        Me.tabBluetooth.Controls.Add(Me.txtBluetoothDeviceAddress)
        Me.tabBluetooth.Controls.Add(Me.txtBluetoothDeviceName)
        Me.tabBluetooth.Controls.Add(Me.Label1)
        Me.tabBluetooth.Controls.Add(Me.Label4)
        Me.tabBluetooth.Location = New System.Drawing.Point(4, 22)
        Me.tabBluetooth.Name = "tabBluetooth"
        Me.tabBluetooth.Size = New System.Drawing.Size(255, 228)
        Me.tabBluetooth.TabIndex = 2
        Me.tabBluetooth.Text = "Bluetooth"
        Me.tabBluetooth.UseVisualStyleBackColor = True
        '
        'cmdBluetoothToggleConnect
        '
        Me.cmdBluetoothToggleConnect.Location = New System.Drawing.Point(111, 104)
        Me.cmdBluetoothToggleConnect.Name = "cmdBluetoothToggleConnect"
        Me.cmdBluetoothToggleConnect.Size = New System.Drawing.Size(126, 39)
        Me.cmdBluetoothToggleConnect.TabIndex = 28
        Me.cmdBluetoothToggleConnect.Text = "Connect Bluetooth"
        Me.cmdBluetoothToggleConnect.UseVisualStyleBackColor = True
        '
        'cmdDetectBluetoothDevices
        '
        Me.cmdDetectBluetoothDevices.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdDetectBluetoothDevices.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdDetectBluetoothDevices.Location = New System.Drawing.Point(19, 104)
        Me.cmdDetectBluetoothDevices.Name = "cmdDetectBluetoothDevices"
        Me.cmdDetectBluetoothDevices.Size = New System.Drawing.Size(86, 40)
        Me.cmdDetectBluetoothDevices.TabIndex = 27
        Me.cmdDetectBluetoothDevices.Text = "Detect Devicecs"
        Me.cmdDetectBluetoothDevices.UseVisualStyleBackColor = True
        '
        'txtBluetoothDeviceAddress
        '
        Me.txtBluetoothDeviceAddress.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtBluetoothDeviceAddress.Location = New System.Drawing.Point(113, 77)
        Me.txtBluetoothDeviceAddress.Name = "txtBluetoothDeviceAddress"
        Me.txtBluetoothDeviceAddress.ReadOnly = True
        Me.txtBluetoothDeviceAddress.Size = New System.Drawing.Size(124, 20)
        Me.txtBluetoothDeviceAddress.TabIndex = 26
        '
        'txtBluetoothDeviceName
        '
        Me.txtBluetoothDeviceName.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtBluetoothDeviceName.Location = New System.Drawing.Point(113, 51)
        Me.txtBluetoothDeviceName.Name = "txtBluetoothDeviceName"
        Me.txtBluetoothDeviceName.ReadOnly = True
        Me.txtBluetoothDeviceName.Size = New System.Drawing.Size(124, 20)
        Me.txtBluetoothDeviceName.TabIndex = 25
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.Black
        Me.Label1.Location = New System.Drawing.Point(47, 77)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(60, 13)
        Me.Label1.TabIndex = 24
        Me.Label1.Text = "Address :"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.ForeColor = System.Drawing.Color.Black
        Me.Label4.Location = New System.Drawing.Point(16, 54)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(91, 13)
        Me.Label4.TabIndex = 23
        Me.Label4.Text = "Device Name :"
        '
        'tmrBluetoothConnectTimeout
        '
        Me.tmrBluetoothConnectTimeout.Interval = 5000
        '
        'groupReadWordBlock
        '
        Me.groupReadWordBlock.Controls.Add(Me.Label18)
        Me.groupReadWordBlock.Controls.Add(Me.cmdVersion1ReadWordBlock)
        Me.groupReadWordBlock.Controls.Add(Me.Label6)
        Me.groupReadWordBlock.Controls.Add(Me.udVersion1ReadPosition)
        Me.groupReadWordBlock.Controls.Add(Me.Label7)
        Me.groupReadWordBlock.Controls.Add(Me.udVersion1ReadLength)
        Me.groupReadWordBlock.Controls.Add(Me.txtVersion1ReadResult)
        Me.groupReadWordBlock.Controls.Add(Me.cmbVersion1ReadMemory)
        Me.groupReadWordBlock.Controls.Add(Me.Label7a)
        Me.groupReadWordBlock.Controls.Add(Me.Label8)
        Me.groupReadWordBlock.Location = New System.Drawing.Point(22, 223)
        Me.groupReadWordBlock.Name = "groupReadWordBlock"
        Me.groupReadWordBlock.Size = New System.Drawing.Size(230, 200)
        Me.groupReadWordBlock.TabIndex = 26
        Me.groupReadWordBlock.TabStop = False
        Me.groupReadWordBlock.Text = "Read Word Block"
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.Location = New System.Drawing.Point(152, 88)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(41, 13)
        Me.Label18.TabIndex = 13
        Me.Label18.Text = "word(s)"
        '
        'cmdVersion1ReadWordBlock
        '
        Me.cmdVersion1ReadWordBlock.Location = New System.Drawing.Point(69, 135)
        Me.cmdVersion1ReadWordBlock.Name = "cmdVersion1ReadWordBlock"
        Me.cmdVersion1ReadWordBlock.Size = New System.Drawing.Size(124, 41)
        Me.cmdVersion1ReadWordBlock.TabIndex = 4
        Me.cmdVersion1ReadWordBlock.Text = "Read Word Block"
        Me.cmdVersion1ReadWordBlock.UseVisualStyleBackColor = True
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(19, 85)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(49, 13)
        Me.Label6.TabIndex = 5
        Me.Label6.Text = "Length : "
        '
        'udVersion1ReadPosition
        '
        Me.udVersion1ReadPosition.Location = New System.Drawing.Point(69, 59)
        Me.udVersion1ReadPosition.Name = "udVersion1ReadPosition"
        Me.udVersion1ReadPosition.Size = New System.Drawing.Size(77, 20)
        Me.udVersion1ReadPosition.TabIndex = 6
        Me.udVersion1ReadPosition.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(15, 61)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(53, 13)
        Me.Label7.TabIndex = 7
        Me.Label7.Text = "Position : "
        '
        'udVersion1ReadLength
        '
        Me.udVersion1ReadLength.Location = New System.Drawing.Point(69, 83)
        Me.udVersion1ReadLength.Name = "udVersion1ReadLength"
        Me.udVersion1ReadLength.Size = New System.Drawing.Size(77, 20)
        Me.udVersion1ReadLength.TabIndex = 8
        Me.udVersion1ReadLength.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.udVersion1ReadLength.Value = New Decimal(New Integer() {4, 0, 0, 0})
        '
        'txtVersion1ReadResult
        '
        Me.txtVersion1ReadResult.Location = New System.Drawing.Point(69, 109)
        Me.txtVersion1ReadResult.Name = "txtVersion1ReadResult"
        Me.txtVersion1ReadResult.ReadOnly = True
        Me.txtVersion1ReadResult.Size = New System.Drawing.Size(148, 20)
        Me.txtVersion1ReadResult.TabIndex = 9
        '
        'cmbVersion1ReadMemory
        '
        Me.cmbVersion1ReadMemory.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbVersion1ReadMemory.FormattingEnabled = True
        Me.cmbVersion1ReadMemory.Location = New System.Drawing.Point(69, 32)
        Me.cmbVersion1ReadMemory.Name = "cmbVersion1ReadMemory"
        Me.cmbVersion1ReadMemory.Size = New System.Drawing.Size(77, 21)
        Me.cmbVersion1ReadMemory.TabIndex = 10
        '
        'Label7a
        '
        Me.Label7a.AutoSize = True
        Me.Label7a.Location = New System.Drawing.Point(15, 35)
        Me.Label7a.Name = "Label7a"
        Me.Label7a.Size = New System.Drawing.Size(50, 13)
        Me.Label7a.TabIndex = 11
        Me.Label7a.Text = "Memory :"
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(22, 112)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(43, 13)
        Me.Label8.TabIndex = 12
        Me.Label8.Text = "Result :"
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.Location = New System.Drawing.Point(22, 71)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(115, 13)
        Me.Label10.TabIndex = 14
        Me.Label10.Text = "Selected tag EPC :"
        '
        'Label9
        '
        Me.Label9.Location = New System.Drawing.Point(19, 26)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(482, 26)
        Me.Label9.TabIndex = 13
        Me.Label9.Text = "Firstly please scan the tag to be read from or written to, and select it from the" & _
            " result list." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "You have to display the tag ID as Hex in" & _
            " order to proceed."
        '
        'tabReadWrite
        '
        Me.tabReadWrite.Controls.Add(Me.tabVersion1)
        Me.tabReadWrite.Controls.Add(Me.tabVersion2)
        Me.tabReadWrite.Controls.Add(Me.tabVersion3)
        Me.tabReadWrite.Location = New System.Drawing.Point(647, 14)
        Me.tabReadWrite.Name = "tabReadWrite"
        Me.tabReadWrite.SelectedIndex = 0
        Me.tabReadWrite.Size = New System.Drawing.Size(565, 554)
        Me.tabReadWrite.TabIndex = 27
        '
        'tabVersion1
        '
        Me.tabVersion1.Controls.Add(Me.groupWriteWordBlock)
        Me.tabVersion1.Controls.Add(Me.groupWriteEPCVersion1)
        Me.tabVersion1.Controls.Add(Me.txtVersion1SelectedTag)
        Me.tabVersion1.Controls.Add(Me.Label9)
        Me.tabVersion1.Controls.Add(Me.Label10)
        Me.tabVersion1.Controls.Add(Me.groupReadWordBlock)
        Me.tabVersion1.Location = New System.Drawing.Point(4, 22)
        Me.tabVersion1.Name = "tabVersion1"
        Me.tabVersion1.Padding = New System.Windows.Forms.Padding(3)
        Me.tabVersion1.Size = New System.Drawing.Size(557, 528)
        Me.tabVersion1.TabIndex = 0
        Me.tabVersion1.Text = "Version 1"
        Me.tabVersion1.UseVisualStyleBackColor = True
        '
        'groupWriteWordBlock
        '
        Me.groupWriteWordBlock.Controls.Add(Me.Label13)
        Me.groupWriteWordBlock.Controls.Add(Me.txtVersion1WriteData)
        Me.groupWriteWordBlock.Controls.Add(Me.cmdVersion1WriteWordBlock)
        Me.groupWriteWordBlock.Controls.Add(Me.udVersion1WritePosition)
        Me.groupWriteWordBlock.Controls.Add(Me.Label14)
        Me.groupWriteWordBlock.Controls.Add(Me.Label15)
        Me.groupWriteWordBlock.Controls.Add(Me.cmbVersion1WriteMemory)
        Me.groupWriteWordBlock.Location = New System.Drawing.Point(268, 224)
        Me.groupWriteWordBlock.Name = "groupWriteWordBlock"
        Me.groupWriteWordBlock.Size = New System.Drawing.Size(271, 199)
        Me.groupWriteWordBlock.TabIndex = 31
        Me.groupWriteWordBlock.TabStop = False
        Me.groupWriteWordBlock.Text = "Write Word Block"
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Location = New System.Drawing.Point(24, 90)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(36, 13)
        Me.Label13.TabIndex = 24
        Me.Label13.Text = "Data :"
        '
        'txtVersion1WriteData
        '
        Me.txtVersion1WriteData.Location = New System.Drawing.Point(66, 87)
        Me.txtVersion1WriteData.Name = "txtVersion1WriteData"
        Me.txtVersion1WriteData.Size = New System.Drawing.Size(189, 20)
        Me.txtVersion1WriteData.TabIndex = 23
        '
        'cmdVersion1WriteWordBlock
        '
        Me.cmdVersion1WriteWordBlock.Location = New System.Drawing.Point(66, 134)
        Me.cmdVersion1WriteWordBlock.Name = "cmdVersion1WriteWordBlock"
        Me.cmdVersion1WriteWordBlock.Size = New System.Drawing.Size(124, 41)
        Me.cmdVersion1WriteWordBlock.TabIndex = 16
        Me.cmdVersion1WriteWordBlock.Text = "Write Word Block"
        Me.cmdVersion1WriteWordBlock.UseVisualStyleBackColor = True
        '
        'udVersion1WritePosition
        '
        Me.udVersion1WritePosition.Location = New System.Drawing.Point(66, 61)
        Me.udVersion1WritePosition.Name = "udVersion1WritePosition"
        Me.udVersion1WritePosition.Size = New System.Drawing.Size(77, 20)
        Me.udVersion1WritePosition.TabIndex = 18
        Me.udVersion1WritePosition.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Location = New System.Drawing.Point(11, 63)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(53, 13)
        Me.Label14.TabIndex = 19
        Me.Label14.Text = "Position : "
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Location = New System.Drawing.Point(11, 37)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(50, 13)
        Me.Label15.TabIndex = 22
        Me.Label15.Text = "Memory :"
        '
        'cmbVersion1WriteMemory
        '
        Me.cmbVersion1WriteMemory.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbVersion1WriteMemory.FormattingEnabled = True
        Me.cmbVersion1WriteMemory.Location = New System.Drawing.Point(66, 34)
        Me.cmbVersion1WriteMemory.Name = "cmbVersion1WriteMemory"
        Me.cmbVersion1WriteMemory.Size = New System.Drawing.Size(77, 21)
        Me.cmbVersion1WriteMemory.TabIndex = 21
        '
        'groupWriteEPCVersion1
        '
        Me.groupWriteEPCVersion1.Controls.Add(Me.Label11)
        Me.groupWriteEPCVersion1.Controls.Add(Me.txtVersion1WriteEPCData)
        Me.groupWriteEPCVersion1.Controls.Add(Me.cmdVersion1WriteEPC)
        Me.groupWriteEPCVersion1.Location = New System.Drawing.Point(22, 118)
        Me.groupWriteEPCVersion1.Name = "groupWriteEPCVersion1"
        Me.groupWriteEPCVersion1.Size = New System.Drawing.Size(517, 99)
        Me.groupWriteEPCVersion1.TabIndex = 30
        Me.groupWriteEPCVersion1.TabStop = False
        Me.groupWriteEPCVersion1.Text = "Write EPC"
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(17, 27)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(56, 13)
        Me.Label11.TabIndex = 25
        Me.Label11.Text = "New EPC:"
        '
        'txtVersion1WriteEPCData
        '
        Me.txtVersion1WriteEPCData.Location = New System.Drawing.Point(79, 24)
        Me.txtVersion1WriteEPCData.Name = "txtVersion1WriteEPCData"
        Me.txtVersion1WriteEPCData.Size = New System.Drawing.Size(211, 20)
        Me.txtVersion1WriteEPCData.TabIndex = 24
        '
        'cmdVersion1WriteEPC
        '
        Me.cmdVersion1WriteEPC.Location = New System.Drawing.Point(79, 52)
        Me.cmdVersion1WriteEPC.Name = "cmdVersion1WriteEPC"
        Me.cmdVersion1WriteEPC.Size = New System.Drawing.Size(113, 31)
        Me.cmdVersion1WriteEPC.TabIndex = 17
        Me.cmdVersion1WriteEPC.Text = "Write EPC"
        Me.cmdVersion1WriteEPC.UseVisualStyleBackColor = True
        '
        'txtVersion1SelectedTag
        '
        Me.txtVersion1SelectedTag.Location = New System.Drawing.Point(143, 68)
        Me.txtVersion1SelectedTag.Name = "txtVersion1SelectedTag"
        Me.txtVersion1SelectedTag.ReadOnly = True
        Me.txtVersion1SelectedTag.Size = New System.Drawing.Size(291, 20)
        Me.txtVersion1SelectedTag.TabIndex = 27
        Me.txtVersion1SelectedTag.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'tabVersion2
        '
        Me.tabVersion2.Controls.Add(Me.GroupBox2)
        Me.tabVersion2.Controls.Add(Me.groupWriteEPCVersion2)
        Me.tabVersion2.Controls.Add(Me.groupWriteData)
        Me.tabVersion2.Controls.Add(Me.groupReadData)
        Me.tabVersion2.Location = New System.Drawing.Point(4, 22)
        Me.tabVersion2.Name = "tabVersion2"
        Me.tabVersion2.Padding = New System.Windows.Forms.Padding(3)
        Me.tabVersion2.Size = New System.Drawing.Size(557, 528)
        Me.tabVersion2.TabIndex = 1
        Me.tabVersion2.Text = "Version 2"
        Me.tabVersion2.UseVisualStyleBackColor = True
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.cmdVersion2SetGPIO4Low)
        Me.GroupBox2.Controls.Add(Me.cmdVersion2SetGPIO4High)
        Me.GroupBox2.Controls.Add(Me.txtVersion2GPIO2)
        Me.GroupBox2.Controls.Add(Me.txtVersion2GPIO1)
        Me.GroupBox2.Controls.Add(Me.Label31)
        Me.GroupBox2.Controls.Add(Me.Label29)
        Me.GroupBox2.Controls.Add(Me.cmdVersion2ReadGPIO)
        Me.GroupBox2.Location = New System.Drawing.Point(403, 258)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(138, 238)
        Me.GroupBox2.TabIndex = 32
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Relay"
        '
        'cmdVersion2SetGPIO4Low
        '
        Me.cmdVersion2SetGPIO4Low.Location = New System.Drawing.Point(12, 194)
        Me.cmdVersion2SetGPIO4Low.Name = "cmdVersion2SetGPIO4Low"
        Me.cmdVersion2SetGPIO4Low.Size = New System.Drawing.Size(116, 32)
        Me.cmdVersion2SetGPIO4Low.TabIndex = 22
        Me.cmdVersion2SetGPIO4Low.Text = "Set GPIO 4:  Low"
        Me.cmdVersion2SetGPIO4Low.UseVisualStyleBackColor = True
        '
        'cmdVersion2SetGPIO4High
        '
        Me.cmdVersion2SetGPIO4High.Location = New System.Drawing.Point(12, 157)
        Me.cmdVersion2SetGPIO4High.Name = "cmdVersion2SetGPIO4High"
        Me.cmdVersion2SetGPIO4High.Size = New System.Drawing.Size(116, 31)
        Me.cmdVersion2SetGPIO4High.TabIndex = 21
        Me.cmdVersion2SetGPIO4High.Text = "Set GPIO 4:  HIgh"
        Me.cmdVersion2SetGPIO4High.UseVisualStyleBackColor = True
        '
        'txtVersion2GPIO2
        '
        Me.txtVersion2GPIO2.Location = New System.Drawing.Point(68, 105)
        Me.txtVersion2GPIO2.Name = "txtVersion2GPIO2"
        Me.txtVersion2GPIO2.ReadOnly = True
        Me.txtVersion2GPIO2.Size = New System.Drawing.Size(47, 20)
        Me.txtVersion2GPIO2.TabIndex = 20
        Me.txtVersion2GPIO2.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtVersion2GPIO1
        '
        Me.txtVersion2GPIO1.Location = New System.Drawing.Point(68, 83)
        Me.txtVersion2GPIO1.Name = "txtVersion2GPIO1"
        Me.txtVersion2GPIO1.ReadOnly = True
        Me.txtVersion2GPIO1.Size = New System.Drawing.Size(47, 20)
        Me.txtVersion2GPIO1.TabIndex = 19
        Me.txtVersion2GPIO1.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label31
        '
        Me.Label31.AutoSize = True
        Me.Label31.Location = New System.Drawing.Point(14, 112)
        Me.Label31.Name = "Label31"
        Me.Label31.Size = New System.Drawing.Size(51, 13)
        Me.Label31.TabIndex = 2
        Me.Label31.Text = "GPIO 2 : "
        '
        'Label29
        '
        Me.Label29.AutoSize = True
        Me.Label29.Location = New System.Drawing.Point(14, 86)
        Me.Label29.Name = "Label29"
        Me.Label29.Size = New System.Drawing.Size(48, 13)
        Me.Label29.TabIndex = 1
        Me.Label29.Text = "GPIO 1 :"
        '
        'cmdVersion2ReadGPIO
        '
        Me.cmdVersion2ReadGPIO.Location = New System.Drawing.Point(17, 28)
        Me.cmdVersion2ReadGPIO.Name = "cmdVersion2ReadGPIO"
        Me.cmdVersion2ReadGPIO.Size = New System.Drawing.Size(93, 45)
        Me.cmdVersion2ReadGPIO.TabIndex = 0
        Me.cmdVersion2ReadGPIO.Text = "Read GPIO"
        Me.cmdVersion2ReadGPIO.UseVisualStyleBackColor = True
        '
        'groupWriteEPCVersion2
        '
        Me.groupWriteEPCVersion2.Controls.Add(Me.lblVersion2WriteEPCCount)
        Me.groupWriteEPCVersion2.Controls.Add(Me.Label30)
        Me.groupWriteEPCVersion2.Controls.Add(Me.Label28)
        Me.groupWriteEPCVersion2.Controls.Add(Me.txtVersion2WriteEPCData)
        Me.groupWriteEPCVersion2.Controls.Add(Me.cmdVersion2WriteEPC)
        Me.groupWriteEPCVersion2.Location = New System.Drawing.Point(16, 389)
        Me.groupWriteEPCVersion2.Name = "groupWriteEPCVersion2"
        Me.groupWriteEPCVersion2.Size = New System.Drawing.Size(377, 105)
        Me.groupWriteEPCVersion2.TabIndex = 31
        Me.groupWriteEPCVersion2.TabStop = False
        Me.groupWriteEPCVersion2.Text = "Write EPC (using Write Tag Data)"
        '
        'lblVersion2WriteEPCCount
        '
        Me.lblVersion2WriteEPCCount.AutoSize = True
        Me.lblVersion2WriteEPCCount.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblVersion2WriteEPCCount.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblVersion2WriteEPCCount.Location = New System.Drawing.Point(209, 63)
        Me.lblVersion2WriteEPCCount.Name = "lblVersion2WriteEPCCount"
        Me.lblVersion2WriteEPCCount.Size = New System.Drawing.Size(0, 20)
        Me.lblVersion2WriteEPCCount.TabIndex = 30
        '
        'Label30
        '
        Me.Label30.AutoSize = True
        Me.Label30.Location = New System.Drawing.Point(15, 67)
        Me.Label30.Name = "Label30"
        Me.Label30.Size = New System.Drawing.Size(195, 13)
        Me.Label30.TabIndex = 29
        Me.Label30.Text = "No. of tags successfully read with data :"
        '
        'Label28
        '
        Me.Label28.AutoSize = True
        Me.Label28.Location = New System.Drawing.Point(17, 27)
        Me.Label28.Name = "Label28"
        Me.Label28.Size = New System.Drawing.Size(56, 13)
        Me.Label28.TabIndex = 25
        Me.Label28.Text = "New EPC:"
        '
        'txtVersion2WriteEPCData
        '
        Me.txtVersion2WriteEPCData.Location = New System.Drawing.Point(79, 24)
        Me.txtVersion2WriteEPCData.Name = "txtVersion2WriteEPCData"
        Me.txtVersion2WriteEPCData.Size = New System.Drawing.Size(197, 20)
        Me.txtVersion2WriteEPCData.TabIndex = 24
        '
        'cmdVersion2WriteEPC
        '
        Me.cmdVersion2WriteEPC.Location = New System.Drawing.Point(284, 19)
        Me.cmdVersion2WriteEPC.Name = "cmdVersion2WriteEPC"
        Me.cmdVersion2WriteEPC.Size = New System.Drawing.Size(82, 31)
        Me.cmdVersion2WriteEPC.TabIndex = 17
        Me.cmdVersion2WriteEPC.Text = "Write EPC"
        Me.cmdVersion2WriteEPC.UseVisualStyleBackColor = True
        '
        'groupWriteData
        '
        Me.groupWriteData.Controls.Add(Me.lblVersion2WriteDataCount)
        Me.groupWriteData.Controls.Add(Me.Label25)
        Me.groupWriteData.Controls.Add(Me.Label24)
        Me.groupWriteData.Controls.Add(Me.txtVersion2WriteData)
        Me.groupWriteData.Controls.Add(Me.udVersion2WritePosition)
        Me.groupWriteData.Controls.Add(Me.Label22)
        Me.groupWriteData.Controls.Add(Me.Label21)
        Me.groupWriteData.Controls.Add(Me.cmbVersion2WriteMemory)
        Me.groupWriteData.Controls.Add(Me.cmdVersion2WriteData)
        Me.groupWriteData.Location = New System.Drawing.Point(16, 258)
        Me.groupWriteData.Name = "groupWriteData"
        Me.groupWriteData.Size = New System.Drawing.Size(377, 125)
        Me.groupWriteData.TabIndex = 1
        Me.groupWriteData.TabStop = False
        Me.groupWriteData.Text = "Write Tag Data"
        '
        'lblVersion2WriteDataCount
        '
        Me.lblVersion2WriteDataCount.AutoSize = True
        Me.lblVersion2WriteDataCount.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblVersion2WriteDataCount.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblVersion2WriteDataCount.Location = New System.Drawing.Point(213, 93)
        Me.lblVersion2WriteDataCount.Name = "lblVersion2WriteDataCount"
        Me.lblVersion2WriteDataCount.Size = New System.Drawing.Size(0, 20)
        Me.lblVersion2WriteDataCount.TabIndex = 28
        '
        'Label25
        '
        Me.Label25.AutoSize = True
        Me.Label25.Location = New System.Drawing.Point(19, 97)
        Me.Label25.Name = "Label25"
        Me.Label25.Size = New System.Drawing.Size(195, 13)
        Me.Label25.TabIndex = 27
        Me.Label25.Text = "No. of tags successfully read with data :"
        '
        'Label24
        '
        Me.Label24.AutoSize = True
        Me.Label24.Location = New System.Drawing.Point(30, 61)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(36, 13)
        Me.Label24.TabIndex = 26
        Me.Label24.Text = "Data :"
        '
        'txtVersion2WriteData
        '
        Me.txtVersion2WriteData.Location = New System.Drawing.Point(72, 58)
        Me.txtVersion2WriteData.Name = "txtVersion2WriteData"
        Me.txtVersion2WriteData.Size = New System.Drawing.Size(191, 20)
        Me.txtVersion2WriteData.TabIndex = 25
        '
        'udVersion2WritePosition
        '
        Me.udVersion2WritePosition.Location = New System.Drawing.Point(213, 28)
        Me.udVersion2WritePosition.Name = "udVersion2WritePosition"
        Me.udVersion2WritePosition.Size = New System.Drawing.Size(50, 20)
        Me.udVersion2WritePosition.TabIndex = 19
        Me.udVersion2WritePosition.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label22
        '
        Me.Label22.AutoSize = True
        Me.Label22.Location = New System.Drawing.Point(164, 31)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(47, 13)
        Me.Label22.TabIndex = 20
        Me.Label22.Text = "Position:"
        '
        'Label21
        '
        Me.Label21.AutoSize = True
        Me.Label21.Location = New System.Drawing.Point(19, 31)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(47, 13)
        Me.Label21.TabIndex = 18
        Me.Label21.Text = "Memory:"
        '
        'cmbVersion2WriteMemory
        '
        Me.cmbVersion2WriteMemory.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbVersion2WriteMemory.FormattingEnabled = True
        Me.cmbVersion2WriteMemory.Location = New System.Drawing.Point(72, 28)
        Me.cmbVersion2WriteMemory.Name = "cmbVersion2WriteMemory"
        Me.cmbVersion2WriteMemory.Size = New System.Drawing.Size(77, 21)
        Me.cmbVersion2WriteMemory.TabIndex = 17
        '
        'cmdVersion2WriteData
        '
        Me.cmdVersion2WriteData.Location = New System.Drawing.Point(282, 31)
        Me.cmdVersion2WriteData.Name = "cmdVersion2WriteData"
        Me.cmdVersion2WriteData.Size = New System.Drawing.Size(80, 50)
        Me.cmdVersion2WriteData.TabIndex = 6
        Me.cmdVersion2WriteData.Text = "Write Tag Data"
        Me.cmdVersion2WriteData.UseVisualStyleBackColor = True
        '
        'groupReadData
        '
        Me.groupReadData.Controls.Add(Me.lblVersion2ReadDataCount)
        Me.groupReadData.Controls.Add(Me.Label20)
        Me.groupReadData.Controls.Add(Me.udVersion2ReadPosition)
        Me.groupReadData.Controls.Add(Me.udVersion2ReadLength)
        Me.groupReadData.Controls.Add(Me.cmbVersion2ReadMemory)
        Me.groupReadData.Controls.Add(Me.Label19)
        Me.groupReadData.Controls.Add(Me.lvReadDataResult)
        Me.groupReadData.Controls.Add(Me.Label12)
        Me.groupReadData.Controls.Add(Me.Label16)
        Me.groupReadData.Controls.Add(Me.Label17)
        Me.groupReadData.Controls.Add(Me.cmdVersion2ReadData)
        Me.groupReadData.Location = New System.Drawing.Point(16, 11)
        Me.groupReadData.Name = "groupReadData"
        Me.groupReadData.Size = New System.Drawing.Size(525, 241)
        Me.groupReadData.TabIndex = 0
        Me.groupReadData.TabStop = False
        Me.groupReadData.Text = "Read Tag Data"
        '
        'lblVersion2ReadDataCount
        '
        Me.lblVersion2ReadDataCount.AutoSize = True
        Me.lblVersion2ReadDataCount.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblVersion2ReadDataCount.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblVersion2ReadDataCount.Location = New System.Drawing.Point(213, 63)
        Me.lblVersion2ReadDataCount.Name = "lblVersion2ReadDataCount"
        Me.lblVersion2ReadDataCount.Size = New System.Drawing.Size(0, 20)
        Me.lblVersion2ReadDataCount.TabIndex = 21
        '
        'Label20
        '
        Me.Label20.AutoSize = True
        Me.Label20.Location = New System.Drawing.Point(19, 67)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(195, 13)
        Me.Label20.TabIndex = 20
        Me.Label20.Text = "No. of tags successfully read with data :"
        '
        'udVersion2ReadPosition
        '
        Me.udVersion2ReadPosition.Location = New System.Drawing.Point(213, 31)
        Me.udVersion2ReadPosition.Name = "udVersion2ReadPosition"
        Me.udVersion2ReadPosition.Size = New System.Drawing.Size(50, 20)
        Me.udVersion2ReadPosition.TabIndex = 13
        Me.udVersion2ReadPosition.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'udVersion2ReadLength
        '
        Me.udVersion2ReadLength.Location = New System.Drawing.Point(316, 32)
        Me.udVersion2ReadLength.Name = "udVersion2ReadLength"
        Me.udVersion2ReadLength.Size = New System.Drawing.Size(50, 20)
        Me.udVersion2ReadLength.TabIndex = 15
        Me.udVersion2ReadLength.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.udVersion2ReadLength.Value = New Decimal(New Integer() {4, 0, 0, 0})
        '
        'cmbVersion2ReadMemory
        '
        Me.cmbVersion2ReadMemory.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbVersion2ReadMemory.FormattingEnabled = True
        Me.cmbVersion2ReadMemory.Location = New System.Drawing.Point(72, 31)
        Me.cmbVersion2ReadMemory.Name = "cmbVersion2ReadMemory"
        Me.cmbVersion2ReadMemory.Size = New System.Drawing.Size(77, 21)
        Me.cmbVersion2ReadMemory.TabIndex = 16
        '
        'Label19
        '
        Me.Label19.AutoSize = True
        Me.Label19.Location = New System.Drawing.Point(369, 34)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(41, 13)
        Me.Label19.TabIndex = 19
        Me.Label19.Text = "word(s)"
        '
        'lvReadDataResult
        '
        Me.lvReadDataResult.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.colReadDataDummy, Me.colReadDataEPC, Me.colReadDataData})
        Me.lvReadDataResult.FullRowSelect = True
        Me.lvReadDataResult.GridLines = True
        Me.lvReadDataResult.Location = New System.Drawing.Point(22, 95)
        Me.lvReadDataResult.Name = "lvReadDataResult"
        Me.lvReadDataResult.Size = New System.Drawing.Size(484, 132)
        Me.lvReadDataResult.TabIndex = 18
        Me.lvReadDataResult.UseCompatibleStateImageBehavior = False
        Me.lvReadDataResult.View = System.Windows.Forms.View.Details
        '
        'colReadDataDummy
        '
        Me.colReadDataDummy.Text = ""
        Me.colReadDataDummy.Width = 5
        '
        'colReadDataEPC
        '
        Me.colReadDataEPC.Text = "EPC"
        Me.colReadDataEPC.Width = 150
        '
        'colReadDataData
        '
        Me.colReadDataData.Text = "Data"
        Me.colReadDataData.Width = 300
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Location = New System.Drawing.Point(272, 34)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(43, 13)
        Me.Label12.TabIndex = 12
        Me.Label12.Text = "Length:"
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.Location = New System.Drawing.Point(164, 34)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(47, 13)
        Me.Label16.TabIndex = 14
        Me.Label16.Text = "Position:"
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.Location = New System.Drawing.Point(19, 34)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(47, 13)
        Me.Label17.TabIndex = 17
        Me.Label17.Text = "Memory:"
        '
        'cmdVersion2ReadData
        '
        Me.cmdVersion2ReadData.Location = New System.Drawing.Point(416, 25)
        Me.cmdVersion2ReadData.Name = "cmdVersion2ReadData"
        Me.cmdVersion2ReadData.Size = New System.Drawing.Size(81, 56)
        Me.cmdVersion2ReadData.TabIndex = 5
        Me.cmdVersion2ReadData.Text = "Read Tag Data"
        Me.cmdVersion2ReadData.UseVisualStyleBackColor = True
        '
        'tabVersion3
        '
        Me.tabVersion3.Controls.Add(Me.cmdVersion3FastSwitch)
        Me.tabVersion3.Controls.Add(Me.GroupBox4)
        Me.tabVersion3.Controls.Add(Me.GroupBox6)
        Me.tabVersion3.Controls.Add(Me.groupVersion3WriteEPC)
        Me.tabVersion3.Controls.Add(Me.txtVersion3SelectedTag)
        Me.tabVersion3.Controls.Add(Me.Label33)
        Me.tabVersion3.Controls.Add(Me.Label34)
        Me.tabVersion3.Controls.Add(Me.groupVersion3SetEAS)
        Me.tabVersion3.Controls.Add(Me.groupVersion3GetEAS)
        Me.tabVersion3.Controls.Add(Me.GroupBox3)
        Me.tabVersion3.Location = New System.Drawing.Point(4, 22)
        Me.tabVersion3.Name = "tabVersion3"
        Me.tabVersion3.Size = New System.Drawing.Size(557, 528)
        Me.tabVersion3.TabIndex = 2
        Me.tabVersion3.Text = "Version 3"
        Me.tabVersion3.UseVisualStyleBackColor = True
        '
        'cmdVersion3FastSwitch
        '
        Me.cmdVersion3FastSwitch.Location = New System.Drawing.Point(409, 43)
        Me.cmdVersion3FastSwitch.Name = "cmdVersion3FastSwitch"
        Me.cmdVersion3FastSwitch.Size = New System.Drawing.Size(132, 37)
        Me.cmdVersion3FastSwitch.TabIndex = 25
        Me.cmdVersion3FastSwitch.Text = "Fast Switch"
        Me.cmdVersion3FastSwitch.UseVisualStyleBackColor = True
        Me.cmdVersion3FastSwitch.Visible = False
        '
        'GroupBox4
        '
        Me.GroupBox4.Controls.Add(Me.Label37)
        Me.GroupBox4.Controls.Add(Me.txtVersion3WriteData)
        Me.GroupBox4.Controls.Add(Me.cmdVersion3WriteData)
        Me.GroupBox4.Controls.Add(Me.udVersion3WritePosition)
        Me.GroupBox4.Controls.Add(Me.Label38)
        Me.GroupBox4.Controls.Add(Me.Label39)
        Me.GroupBox4.Controls.Add(Me.cmbVersion3WriteMemory)
        Me.GroupBox4.Location = New System.Drawing.Point(268, 255)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(271, 177)
        Me.GroupBox4.TabIndex = 33
        Me.GroupBox4.TabStop = False
        Me.GroupBox4.Text = "Write Data"
        '
        'Label37
        '
        Me.Label37.AutoSize = True
        Me.Label37.Location = New System.Drawing.Point(24, 82)
        Me.Label37.Name = "Label37"
        Me.Label37.Size = New System.Drawing.Size(36, 13)
        Me.Label37.TabIndex = 24
        Me.Label37.Text = "Data :"
        '
        'txtVersion3WriteData
        '
        Me.txtVersion3WriteData.Location = New System.Drawing.Point(66, 79)
        Me.txtVersion3WriteData.Name = "txtVersion3WriteData"
        Me.txtVersion3WriteData.Size = New System.Drawing.Size(189, 20)
        Me.txtVersion3WriteData.TabIndex = 23
        '
        'cmdVersion3WriteData
        '
        Me.cmdVersion3WriteData.Location = New System.Drawing.Point(66, 109)
        Me.cmdVersion3WriteData.Name = "cmdVersion3WriteData"
        Me.cmdVersion3WriteData.Size = New System.Drawing.Size(124, 41)
        Me.cmdVersion3WriteData.TabIndex = 16
        Me.cmdVersion3WriteData.Text = "Write Data"
        Me.cmdVersion3WriteData.UseVisualStyleBackColor = True
        '
        'udVersion3WritePosition
        '
        Me.udVersion3WritePosition.Location = New System.Drawing.Point(66, 53)
        Me.udVersion3WritePosition.Name = "udVersion3WritePosition"
        Me.udVersion3WritePosition.Size = New System.Drawing.Size(77, 20)
        Me.udVersion3WritePosition.TabIndex = 18
        Me.udVersion3WritePosition.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label38
        '
        Me.Label38.AutoSize = True
        Me.Label38.Location = New System.Drawing.Point(11, 55)
        Me.Label38.Name = "Label38"
        Me.Label38.Size = New System.Drawing.Size(53, 13)
        Me.Label38.TabIndex = 19
        Me.Label38.Text = "Position : "
        '
        'Label39
        '
        Me.Label39.AutoSize = True
        Me.Label39.Location = New System.Drawing.Point(11, 29)
        Me.Label39.Name = "Label39"
        Me.Label39.Size = New System.Drawing.Size(50, 13)
        Me.Label39.TabIndex = 22
        Me.Label39.Text = "Memory :"
        '
        'cmbVersion3WriteMemory
        '
        Me.cmbVersion3WriteMemory.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbVersion3WriteMemory.FormattingEnabled = True
        Me.cmbVersion3WriteMemory.Location = New System.Drawing.Point(66, 26)
        Me.cmbVersion3WriteMemory.Name = "cmbVersion3WriteMemory"
        Me.cmbVersion3WriteMemory.Size = New System.Drawing.Size(77, 21)
        Me.cmbVersion3WriteMemory.TabIndex = 21
        '
        'GroupBox6
        '
        Me.GroupBox6.Controls.Add(Me.Label40)
        Me.GroupBox6.Controls.Add(Me.cmdVersion3ReadData)
        Me.GroupBox6.Controls.Add(Me.Label41)
        Me.GroupBox6.Controls.Add(Me.udVersion3ReadPosition)
        Me.GroupBox6.Controls.Add(Me.Label42)
        Me.GroupBox6.Controls.Add(Me.udVersion3ReadLength)
        Me.GroupBox6.Controls.Add(Me.txtVersion3ReadResult)
        Me.GroupBox6.Controls.Add(Me.cmbVersion3ReadMemory)
        Me.GroupBox6.Controls.Add(Me.Label43)
        Me.GroupBox6.Controls.Add(Me.Label44)
        Me.GroupBox6.Location = New System.Drawing.Point(20, 255)
        Me.GroupBox6.Name = "GroupBox6"
        Me.GroupBox6.Size = New System.Drawing.Size(241, 177)
        Me.GroupBox6.TabIndex = 32
        Me.GroupBox6.TabStop = False
        Me.GroupBox6.Text = "Read Data"
        '
        'Label40
        '
        Me.Label40.AutoSize = True
        Me.Label40.Location = New System.Drawing.Point(157, 75)
        Me.Label40.Name = "Label40"
        Me.Label40.Size = New System.Drawing.Size(41, 13)
        Me.Label40.TabIndex = 13
        Me.Label40.Text = "word(s)"
        '
        'cmdVersion3ReadData
        '
        Me.cmdVersion3ReadData.Location = New System.Drawing.Point(74, 122)
        Me.cmdVersion3ReadData.Name = "cmdVersion3ReadData"
        Me.cmdVersion3ReadData.Size = New System.Drawing.Size(124, 41)
        Me.cmdVersion3ReadData.TabIndex = 4
        Me.cmdVersion3ReadData.Text = "Read Data"
        Me.cmdVersion3ReadData.UseVisualStyleBackColor = True
        '
        'Label41
        '
        Me.Label41.AutoSize = True
        Me.Label41.Location = New System.Drawing.Point(24, 72)
        Me.Label41.Name = "Label41"
        Me.Label41.Size = New System.Drawing.Size(49, 13)
        Me.Label41.TabIndex = 5
        Me.Label41.Text = "Length : "
        '
        'udVersion3ReadPosition
        '
        Me.udVersion3ReadPosition.Location = New System.Drawing.Point(74, 46)
        Me.udVersion3ReadPosition.Name = "udVersion3ReadPosition"
        Me.udVersion3ReadPosition.Size = New System.Drawing.Size(77, 20)
        Me.udVersion3ReadPosition.TabIndex = 6
        Me.udVersion3ReadPosition.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label42
        '
        Me.Label42.AutoSize = True
        Me.Label42.Location = New System.Drawing.Point(20, 48)
        Me.Label42.Name = "Label42"
        Me.Label42.Size = New System.Drawing.Size(53, 13)
        Me.Label42.TabIndex = 7
        Me.Label42.Text = "Position : "
        '
        'udVersion3ReadLength
        '
        Me.udVersion3ReadLength.Location = New System.Drawing.Point(74, 70)
        Me.udVersion3ReadLength.Name = "udVersion3ReadLength"
        Me.udVersion3ReadLength.Size = New System.Drawing.Size(77, 20)
        Me.udVersion3ReadLength.TabIndex = 8
        Me.udVersion3ReadLength.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.udVersion3ReadLength.Value = New Decimal(New Integer() {4, 0, 0, 0})
        '
        'txtVersion3ReadResult
        '
        Me.txtVersion3ReadResult.Location = New System.Drawing.Point(74, 96)
        Me.txtVersion3ReadResult.Name = "txtVersion3ReadResult"
        Me.txtVersion3ReadResult.ReadOnly = True
        Me.txtVersion3ReadResult.Size = New System.Drawing.Size(148, 20)
        Me.txtVersion3ReadResult.TabIndex = 9
        '
        'cmbVersion3ReadMemory
        '
        Me.cmbVersion3ReadMemory.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbVersion3ReadMemory.FormattingEnabled = True
        Me.cmbVersion3ReadMemory.Location = New System.Drawing.Point(74, 19)
        Me.cmbVersion3ReadMemory.Name = "cmbVersion3ReadMemory"
        Me.cmbVersion3ReadMemory.Size = New System.Drawing.Size(77, 21)
        Me.cmbVersion3ReadMemory.TabIndex = 10
        '
        'Label43
        '
        Me.Label43.AutoSize = True
        Me.Label43.Location = New System.Drawing.Point(20, 22)
        Me.Label43.Name = "Label43"
        Me.Label43.Size = New System.Drawing.Size(50, 13)
        Me.Label43.TabIndex = 11
        Me.Label43.Text = "Memory :"
        '
        'Label44
        '
        Me.Label44.AutoSize = True
        Me.Label44.Location = New System.Drawing.Point(27, 99)
        Me.Label44.Name = "Label44"
        Me.Label44.Size = New System.Drawing.Size(43, 13)
        Me.Label44.TabIndex = 12
        Me.Label44.Text = "Result :"
        '
        'groupVersion3WriteEPC
        '
        Me.groupVersion3WriteEPC.Controls.Add(Me.Label36)
        Me.groupVersion3WriteEPC.Controls.Add(Me.txtVersion3WriteEPCData)
        Me.groupVersion3WriteEPC.Controls.Add(Me.cmdVersion3WriteEPC)
        Me.groupVersion3WriteEPC.Location = New System.Drawing.Point(25, 185)
        Me.groupVersion3WriteEPC.Name = "groupVersion3WriteEPC"
        Me.groupVersion3WriteEPC.Size = New System.Drawing.Size(516, 64)
        Me.groupVersion3WriteEPC.TabIndex = 31
        Me.groupVersion3WriteEPC.TabStop = False
        Me.groupVersion3WriteEPC.Text = "Write EPC"
        '
        'Label36
        '
        Me.Label36.AutoSize = True
        Me.Label36.Location = New System.Drawing.Point(9, 22)
        Me.Label36.Name = "Label36"
        Me.Label36.Size = New System.Drawing.Size(56, 13)
        Me.Label36.TabIndex = 28
        Me.Label36.Text = "New EPC:"
        '
        'txtVersion3WriteEPCData
        '
        Me.txtVersion3WriteEPCData.Location = New System.Drawing.Point(71, 19)
        Me.txtVersion3WriteEPCData.Name = "txtVersion3WriteEPCData"
        Me.txtVersion3WriteEPCData.Size = New System.Drawing.Size(211, 20)
        Me.txtVersion3WriteEPCData.TabIndex = 27
        '
        'cmdVersion3WriteEPC
        '
        Me.cmdVersion3WriteEPC.Location = New System.Drawing.Point(288, 19)
        Me.cmdVersion3WriteEPC.Name = "cmdVersion3WriteEPC"
        Me.cmdVersion3WriteEPC.Size = New System.Drawing.Size(113, 31)
        Me.cmdVersion3WriteEPC.TabIndex = 26
        Me.cmdVersion3WriteEPC.Text = "Write EPC"
        Me.cmdVersion3WriteEPC.UseVisualStyleBackColor = True
        '
        'txtVersion3SelectedTag
        '
        Me.txtVersion3SelectedTag.Location = New System.Drawing.Point(146, 52)
        Me.txtVersion3SelectedTag.Name = "txtVersion3SelectedTag"
        Me.txtVersion3SelectedTag.ReadOnly = True
        Me.txtVersion3SelectedTag.Size = New System.Drawing.Size(291, 20)
        Me.txtVersion3SelectedTag.TabIndex = 30
        Me.txtVersion3SelectedTag.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label33
        '
        Me.Label33.Location = New System.Drawing.Point(22, 14)
        Me.Label33.Name = "Label33"
        Me.Label33.Size = New System.Drawing.Size(482, 26)
        Me.Label33.TabIndex = 28
        Me.Label33.Text = "Firstly please scan the tag to be read from or written to, and select it from the" & _
            " result list." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "You have to display the tag ID as Hex in" & _
            " order to proceed."
        '
        'Label34
        '
        Me.Label34.AutoSize = True
        Me.Label34.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label34.Location = New System.Drawing.Point(25, 55)
        Me.Label34.Name = "Label34"
        Me.Label34.Size = New System.Drawing.Size(115, 13)
        Me.Label34.TabIndex = 29
        Me.Label34.Text = "Selected tag EPC :"
        '
        'groupVersion3SetEAS
        '
        Me.groupVersion3SetEAS.Controls.Add(Me.cmdVersion3DisarmEAS)
        Me.groupVersion3SetEAS.Controls.Add(Me.cmdVersion3ArmEAS)
        Me.groupVersion3SetEAS.Controls.Add(Me.Label35)
        Me.groupVersion3SetEAS.Controls.Add(Me.txtVersion3SetEASPassword)
        Me.groupVersion3SetEAS.Location = New System.Drawing.Point(25, 86)
        Me.groupVersion3SetEAS.Name = "groupVersion3SetEAS"
        Me.groupVersion3SetEAS.Size = New System.Drawing.Size(225, 93)
        Me.groupVersion3SetEAS.TabIndex = 2
        Me.groupVersion3SetEAS.TabStop = False
        Me.groupVersion3SetEAS.Text = "Set EAS"
        '
        'cmdVersion3DisarmEAS
        '
        Me.cmdVersion3DisarmEAS.Location = New System.Drawing.Point(153, 48)
        Me.cmdVersion3DisarmEAS.Name = "cmdVersion3DisarmEAS"
        Me.cmdVersion3DisarmEAS.Size = New System.Drawing.Size(58, 31)
        Me.cmdVersion3DisarmEAS.TabIndex = 32
        Me.cmdVersion3DisarmEAS.Text = "Disarm"
        Me.cmdVersion3DisarmEAS.UseVisualStyleBackColor = True
        '
        'cmdVersion3ArmEAS
        '
        Me.cmdVersion3ArmEAS.Location = New System.Drawing.Point(93, 48)
        Me.cmdVersion3ArmEAS.Name = "cmdVersion3ArmEAS"
        Me.cmdVersion3ArmEAS.Size = New System.Drawing.Size(58, 31)
        Me.cmdVersion3ArmEAS.TabIndex = 31
        Me.cmdVersion3ArmEAS.Text = "Arm"
        Me.cmdVersion3ArmEAS.UseVisualStyleBackColor = True
        '
        'Label35
        '
        Me.Label35.AutoSize = True
        Me.Label35.Location = New System.Drawing.Point(13, 25)
        Me.Label35.Name = "Label35"
        Me.Label35.Size = New System.Drawing.Size(74, 26)
        Me.Label35.TabIndex = 27
        Me.Label35.Text = "Password      :" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "(8-digit Hex)" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        '
        'txtVersion3SetEASPassword
        '
        Me.txtVersion3SetEASPassword.Location = New System.Drawing.Point(93, 25)
        Me.txtVersion3SetEASPassword.MaxLength = 8
        Me.txtVersion3SetEASPassword.Name = "txtVersion3SetEASPassword"
        Me.txtVersion3SetEASPassword.Size = New System.Drawing.Size(65, 20)
        Me.txtVersion3SetEASPassword.TabIndex = 26
        Me.txtVersion3SetEASPassword.Text = "11111111"
        '
        'groupVersion3GetEAS
        '
        Me.groupVersion3GetEAS.Controls.Add(Me.panVersion3EAS)
        Me.groupVersion3GetEAS.Controls.Add(Me.cmdVersion3GetEAS)
        Me.groupVersion3GetEAS.Location = New System.Drawing.Point(256, 86)
        Me.groupVersion3GetEAS.Name = "groupVersion3GetEAS"
        Me.groupVersion3GetEAS.Size = New System.Drawing.Size(282, 93)
        Me.groupVersion3GetEAS.TabIndex = 1
        Me.groupVersion3GetEAS.TabStop = False
        Me.groupVersion3GetEAS.Text = "Get EAS"
        '
        'panVersion3EAS
        '
        Me.panVersion3EAS.Controls.Add(Me.lblVersionGetEAS)
        Me.panVersion3EAS.Location = New System.Drawing.Point(109, 30)
        Me.panVersion3EAS.Name = "panVersion3EAS"
        Me.panVersion3EAS.Size = New System.Drawing.Size(160, 40)
        Me.panVersion3EAS.TabIndex = 8
        '
        'lblVersionGetEAS
        '
        Me.lblVersionGetEAS.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblVersionGetEAS.Location = New System.Drawing.Point(3, 10)
        Me.lblVersionGetEAS.Name = "lblVersionGetEAS"
        Me.lblVersionGetEAS.Size = New System.Drawing.Size(153, 21)
        Me.lblVersionGetEAS.TabIndex = 0
        Me.lblVersionGetEAS.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'cmdVersion3GetEAS
        '
        Me.cmdVersion3GetEAS.Location = New System.Drawing.Point(12, 30)
        Me.cmdVersion3GetEAS.Name = "cmdVersion3GetEAS"
        Me.cmdVersion3GetEAS.Size = New System.Drawing.Size(91, 40)
        Me.cmdVersion3GetEAS.TabIndex = 7
        Me.cmdVersion3GetEAS.Text = "Get EAS for Next Antenna"
        Me.cmdVersion3GetEAS.UseVisualStyleBackColor = True
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.cmdVersion3SetMultiplex)
        Me.GroupBox3.Controls.Add(Me.chkVersion3Ant8)
        Me.GroupBox3.Controls.Add(Me.chkVersion3Ant6)
        Me.GroupBox3.Controls.Add(Me.chkVersion3Ant7)
        Me.GroupBox3.Controls.Add(Me.chkVersion3Ant5)
        Me.GroupBox3.Controls.Add(Me.cmdVersion3SetMultiplex8)
        Me.GroupBox3.Controls.Add(Me.chkVersion3Ant4)
        Me.GroupBox3.Controls.Add(Me.chkVersion3Ant2)
        Me.GroupBox3.Controls.Add(Me.chkVersion3Ant3)
        Me.GroupBox3.Controls.Add(Me.cmdVersion3GetMultiplex)
        Me.GroupBox3.Controls.Add(Me.chkVersion3Ant1)
        Me.GroupBox3.Location = New System.Drawing.Point(20, 438)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(518, 76)
        Me.GroupBox3.TabIndex = 0
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "Antenna Multiplexing"
        '
        'chkVersion3Ant8
        '
        Me.chkVersion3Ant8.AutoSize = True
        Me.chkVersion3Ant8.Location = New System.Drawing.Point(188, 46)
        Me.chkVersion3Ant8.Name = "chkVersion3Ant8"
        Me.chkVersion3Ant8.Size = New System.Drawing.Size(51, 17)
        Me.chkVersion3Ant8.TabIndex = 14
        Me.chkVersion3Ant8.Text = "Ant 8"
        Me.chkVersion3Ant8.UseVisualStyleBackColor = True
        '
        'chkVersion3Ant6
        '
        Me.chkVersion3Ant6.AutoSize = True
        Me.chkVersion3Ant6.Location = New System.Drawing.Point(74, 46)
        Me.chkVersion3Ant6.Name = "chkVersion3Ant6"
        Me.chkVersion3Ant6.Size = New System.Drawing.Size(51, 17)
        Me.chkVersion3Ant6.TabIndex = 13
        Me.chkVersion3Ant6.Text = "Ant 6"
        Me.chkVersion3Ant6.UseVisualStyleBackColor = True
        '
        'chkVersion3Ant7
        '
        Me.chkVersion3Ant7.AutoSize = True
        Me.chkVersion3Ant7.Location = New System.Drawing.Point(131, 46)
        Me.chkVersion3Ant7.Name = "chkVersion3Ant7"
        Me.chkVersion3Ant7.Size = New System.Drawing.Size(51, 17)
        Me.chkVersion3Ant7.TabIndex = 12
        Me.chkVersion3Ant7.Text = "Ant 7"
        Me.chkVersion3Ant7.UseVisualStyleBackColor = True
        '
        'chkVersion3Ant5
        '
        Me.chkVersion3Ant5.AutoSize = True
        Me.chkVersion3Ant5.Location = New System.Drawing.Point(17, 46)
        Me.chkVersion3Ant5.Name = "chkVersion3Ant5"
        Me.chkVersion3Ant5.Size = New System.Drawing.Size(51, 17)
        Me.chkVersion3Ant5.TabIndex = 11
        Me.chkVersion3Ant5.Text = "Ant 5"
        Me.chkVersion3Ant5.UseVisualStyleBackColor = True
        '
        'cmdVersion3SetMultiplex8
        '
        Me.cmdVersion3SetMultiplex8.Location = New System.Drawing.Point(431, 19)
        Me.cmdVersion3SetMultiplex8.Name = "cmdVersion3SetMultiplex8"
        Me.cmdVersion3SetMultiplex8.Size = New System.Drawing.Size(81, 37)
        Me.cmdVersion3SetMultiplex8.TabIndex = 10
        Me.cmdVersion3SetMultiplex8.Text = "Set Multiplex Setting 8-ch"
        Me.cmdVersion3SetMultiplex8.UseVisualStyleBackColor = True
        '
        'chkVersion3Ant4
        '
        Me.chkVersion3Ant4.AutoSize = True
        Me.chkVersion3Ant4.Location = New System.Drawing.Point(188, 23)
        Me.chkVersion3Ant4.Name = "chkVersion3Ant4"
        Me.chkVersion3Ant4.Size = New System.Drawing.Size(51, 17)
        Me.chkVersion3Ant4.TabIndex = 9
        Me.chkVersion3Ant4.Text = "Ant 4"
        Me.chkVersion3Ant4.UseVisualStyleBackColor = True
        '
        'chkVersion3Ant2
        '
        Me.chkVersion3Ant2.AutoSize = True
        Me.chkVersion3Ant2.Location = New System.Drawing.Point(74, 23)
        Me.chkVersion3Ant2.Name = "chkVersion3Ant2"
        Me.chkVersion3Ant2.Size = New System.Drawing.Size(51, 17)
        Me.chkVersion3Ant2.TabIndex = 8
        Me.chkVersion3Ant2.Text = "Ant 2"
        Me.chkVersion3Ant2.UseVisualStyleBackColor = True
        '
        'chkVersion3Ant3
        '
        Me.chkVersion3Ant3.AutoSize = True
        Me.chkVersion3Ant3.Location = New System.Drawing.Point(131, 23)
        Me.chkVersion3Ant3.Name = "chkVersion3Ant3"
        Me.chkVersion3Ant3.Size = New System.Drawing.Size(51, 17)
        Me.chkVersion3Ant3.TabIndex = 7
        Me.chkVersion3Ant3.Text = "Ant 3"
        Me.chkVersion3Ant3.UseVisualStyleBackColor = True
        '
        'cmdVersion3GetMultiplex
        '
        Me.cmdVersion3GetMultiplex.Location = New System.Drawing.Point(247, 19)
        Me.cmdVersion3GetMultiplex.Name = "cmdVersion3GetMultiplex"
        Me.cmdVersion3GetMultiplex.Size = New System.Drawing.Size(92, 37)
        Me.cmdVersion3GetMultiplex.TabIndex = 6
        Me.cmdVersion3GetMultiplex.Text = "Get Multiplex Setting"
        Me.cmdVersion3GetMultiplex.UseVisualStyleBackColor = True
        '
        'chkVersion3Ant1
        '
        Me.chkVersion3Ant1.AutoSize = True
        Me.chkVersion3Ant1.Location = New System.Drawing.Point(17, 23)
        Me.chkVersion3Ant1.Name = "chkVersion3Ant1"
        Me.chkVersion3Ant1.Size = New System.Drawing.Size(51, 17)
        Me.chkVersion3Ant1.TabIndex = 0
        Me.chkVersion3Ant1.Text = "Ant 1"
        Me.chkVersion3Ant1.UseVisualStyleBackColor = True
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.Label27)
        Me.GroupBox1.Controls.Add(Me.Label26)
        Me.GroupBox1.Controls.Add(Me.Label23)
        Me.GroupBox1.Controls.Add(Me.cmdSetOutputPower)
        Me.GroupBox1.Controls.Add(Me.txtOutputPower)
        Me.GroupBox1.Controls.Add(Me.cmdGetOutputPower)
        Me.GroupBox1.Location = New System.Drawing.Point(18, 430)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(259, 138)
        Me.GroupBox1.TabIndex = 28
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Output Power"
        '
        'Label27
        '
        Me.Label27.AutoSize = True
        Me.Label27.Location = New System.Drawing.Point(163, 31)
        Me.Label27.Name = "Label27"
        Me.Label27.Size = New System.Drawing.Size(28, 13)
        Me.Label27.TabIndex = 17
        Me.Label27.Text = "dBm"
        '
        'Label26
        '
        Me.Label26.AutoSize = True
        Me.Label26.Location = New System.Drawing.Point(15, 109)
        Me.Label26.Name = "Label26"
        Me.Label26.Size = New System.Drawing.Size(201, 13)
        Me.Label26.TabIndex = 16
        Me.Label26.Text = "v1: 0 to 63   v2: 20 to 33   v3: 0 to 32/33"
        '
        'Label23
        '
        Me.Label23.AutoSize = True
        Me.Label23.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label23.Location = New System.Drawing.Point(15, 30)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(92, 13)
        Me.Label23.TabIndex = 15
        Me.Label23.Text = "Output Power :"
        '
        'cmdSetOutputPower
        '
        Me.cmdSetOutputPower.Location = New System.Drawing.Point(107, 60)
        Me.cmdSetOutputPower.Name = "cmdSetOutputPower"
        Me.cmdSetOutputPower.Size = New System.Drawing.Size(86, 42)
        Me.cmdSetOutputPower.TabIndex = 2
        Me.cmdSetOutputPower.Text = "Set Output Power"
        Me.cmdSetOutputPower.UseVisualStyleBackColor = True
        '
        'txtOutputPower
        '
        Me.txtOutputPower.Location = New System.Drawing.Point(113, 27)
        Me.txtOutputPower.Name = "txtOutputPower"
        Me.txtOutputPower.Size = New System.Drawing.Size(47, 20)
        Me.txtOutputPower.TabIndex = 1
        Me.txtOutputPower.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'cmdGetOutputPower
        '
        Me.cmdGetOutputPower.Location = New System.Drawing.Point(15, 60)
        Me.cmdGetOutputPower.Name = "cmdGetOutputPower"
        Me.cmdGetOutputPower.Size = New System.Drawing.Size(86, 42)
        Me.cmdGetOutputPower.TabIndex = 0
        Me.cmdGetOutputPower.Text = "Get Output Power"
        Me.cmdGetOutputPower.UseVisualStyleBackColor = True
        '
        'tmrContinuous
        '
        Me.tmrContinuous.Interval = 60
        '
        'cmdVersion3SetMultiplex
        '
        Me.cmdVersion3SetMultiplex.Location = New System.Drawing.Point(345, 19)
        Me.cmdVersion3SetMultiplex.Name = "cmdVersion3SetMultiplex"
        Me.cmdVersion3SetMultiplex.Size = New System.Drawing.Size(81, 37)
        Me.cmdVersion3SetMultiplex.TabIndex = 34
        Me.cmdVersion3SetMultiplex.Text = "Set Multiplex Setting 4-ch"
        Me.cmdVersion3SetMultiplex.UseVisualStyleBackColor = True
        '
        'MainForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1224, 580)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.tabReadWrite)
        Me.Controls.Add(Me.tabConnect)
        Me.Controls.Add(Me.groupReadTag)
        Me.Controls.Add(Me.GroupBox5)
        Me.Controls.Add(Me.groupReaderVersion)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.Name = "MainForm"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "UHF Demo Multiple Versions"
        Me.groupReaderVersion.ResumeLayout(False)
        Me.groupReaderVersion.PerformLayout()
        Me.GroupBox5.ResumeLayout(False)
        Me.GroupBox5.PerformLayout()
        Me.groupReadTag.ResumeLayout(False)
        Me.groupReadTag.PerformLayout()
        Me.tabConnect.ResumeLayout(False)
        Me.tabCOMPort.ResumeLayout(False)
        Me.tabCOMPort.PerformLayout()
        Me.tabIP.ResumeLayout(False)
        Me.tabIP.PerformLayout()
        Me.tabBluetooth.ResumeLayout(False)
        Me.tabBluetooth.PerformLayout()
        Me.groupReadWordBlock.ResumeLayout(False)
        Me.groupReadWordBlock.PerformLayout()
        CType(Me.udVersion1ReadPosition, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.udVersion1ReadLength, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabReadWrite.ResumeLayout(False)
        Me.tabVersion1.ResumeLayout(False)
        Me.tabVersion1.PerformLayout()
        Me.groupWriteWordBlock.ResumeLayout(False)
        Me.groupWriteWordBlock.PerformLayout()
        CType(Me.udVersion1WritePosition, System.ComponentModel.ISupportInitialize).EndInit()
        Me.groupWriteEPCVersion1.ResumeLayout(False)
        Me.groupWriteEPCVersion1.PerformLayout()
        Me.tabVersion2.ResumeLayout(False)
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.groupWriteEPCVersion2.ResumeLayout(False)
        Me.groupWriteEPCVersion2.PerformLayout()
        Me.groupWriteData.ResumeLayout(False)
        Me.groupWriteData.PerformLayout()
        CType(Me.udVersion2WritePosition, System.ComponentModel.ISupportInitialize).EndInit()
        Me.groupReadData.ResumeLayout(False)
        Me.groupReadData.PerformLayout()
        CType(Me.udVersion2ReadPosition, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.udVersion2ReadLength, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabVersion3.ResumeLayout(False)
        Me.tabVersion3.PerformLayout()
        Me.GroupBox4.ResumeLayout(False)
        Me.GroupBox4.PerformLayout()
        CType(Me.udVersion3WritePosition, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox6.ResumeLayout(False)
        Me.GroupBox6.PerformLayout()
        CType(Me.udVersion3ReadPosition, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.udVersion3ReadLength, System.ComponentModel.ISupportInitialize).EndInit()
        Me.groupVersion3WriteEPC.ResumeLayout(False)
        Me.groupVersion3WriteEPC.PerformLayout()
        Me.groupVersion3SetEAS.ResumeLayout(False)
        Me.groupVersion3SetEAS.PerformLayout()
        Me.groupVersion3GetEAS.ResumeLayout(False)
        Me.panVersion3EAS.ResumeLayout(False)
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
End Class
