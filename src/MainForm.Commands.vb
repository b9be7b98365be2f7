' Turns the form's button clicks into reader commands, then shows the reader's replies. Each click
' handler first checks m_fReaderConnected, checks its input, converts hex text into byte arrays
' and calls one ReaderModule method. The serial, TCP, UDP and Bluetooth receive paths collect
' incoming bytes into a buffer and give them to ReaderModule.ProcessIncoming. The matching *Reply
' method then receives the decoded result in its s argument, and the error or success path depends
' on the reader version. Continuous tag reading is started and stopped through
' cmdToggleReadTagID.Tag, and either tmrContinuous or the tag reply re-sends each read.
Imports System.IO.Ports
Imports System.Text
Imports System.Threading
Imports System.Net.Sockets
Imports System.Web.UI
Imports InTheHand.Net

Partial Public Class MainForm
  Inherits System.Windows.Forms.Form

  Private Sub cmdSetAntenna_Click( _
          ByVal sender As System.Object, _
          ByVal e As System.EventArgs) Handles cmdSetAntenna.Click
    ' Stays 0 if no antenna radio button is checked, and 0 is what gets sent. If more than one is
    ' checked, the highest-numbered one wins because it is tested last.
    Dim bytAntenna As Integer

    If m_fReaderConnected = False Then
      MsgBox("Please connect to the reader first.", MsgBoxStyle.Critical, "Error")
      Exit Sub
    End If

    ' Version 3 readers select antennas through the bit mask shown by GetOutputPowerReply instead
    ' of through a single antenna number.
    If GetReaderVersion() = READER_VERSION_3 Then
      MsgBox("This function doesn't apply to Version 3 readers. " & _
             "Please use the Antenna Multiplexing feature.", MsgBoxStyle.Critical, "Error")
      Exit Sub
    End If

    If radioAntenna1.Checked = True Then
      bytAntenna = 1
    End If
    If radioAntenna2.Checked = True Then
      bytAntenna = 2
    End If
    If radioAntenna3.Checked = True Then
      bytAntenna = 3
    End If
    If radioAntenna4.Checked = True Then
      bytAntenna = 4
    End If

    ReaderModule.SetAntenna(bytAntenna)
  End Sub

  Private Sub cmdReadTagID_Click( _
          ByVal sender As System.Object, _
          ByVal e As System.EventArgs) Handles cmdReadTagID.Click

    If m_fReaderConnected = False Then
      MsgBox("Please connect to the reader first.", MsgBoxStyle.Critical, "Error")
      Exit Sub
    End If
    lvTag.Items.Clear()
    lstTagID.Items.Clear()
    ReaderModule.ReadTagID()
  End Sub

  ''' <summary>
  ''' Starts or stops continuous reading. The button's Tag holds the state: Nothing means idle and
  ''' "1" means running, and ReadTagIDReply checks the same Tag to decide whether to send the next
  ''' read.
  ''' </summary>
  Private Sub cmdToggleReadTagID_Click( _
          ByVal sender As System.Object, _
          ByVal e As System.EventArgs) Handles cmdToggleReadTagID.Click

    If m_fReaderConnected = False Then
      MsgBox("Please connect to the reader first.", MsgBoxStyle.Critical, "Error")
      Exit Sub
    End If
    If cmdToggleReadTagID.Tag Is Nothing Then
      lvTag.Items.Clear()
      lstTagID.Items.Clear()
      ' The first read goes out at once. Later reads come from tmrContinuous when
      ' m_fUseContinuousTimer is set, and otherwise from ReadTagIDReply re-sending after each
      ' reply.
      ReaderModule.ReadTagID()
      cmdToggleReadTagID.Tag = "1"
      cmdToggleReadTagID.Text = "Stop Reading"
      cmdReadTagID.Enabled = False
      If m_fUseContinuousTimer = True Then
        If GetReaderVersion() = READER_VERSION_3 Then
          ' Version 3 readers get a 700 ms polling interval and the others 60 ms.
          tmrContinuous.Interval = 700
        Else
          tmrContinuous.Interval = 60
        End If
        tmrContinuous.Enabled = True
      End If
    Else
      cmdToggleReadTagID.Tag = Nothing
      cmdToggleReadTagID.Text = "Start Reading"
      cmdReadTagID.Enabled = True
      If m_fUseContinuousTimer = True Then
        tmrContinuous.Enabled = False
      End If
    End If
  End Sub

  Private Sub cmdVersion1WriteEPC_Click( _
          ByVal sender As System.Object, _
          ByVal e As System.EventArgs) Handles cmdVersion1WriteEPC.Click

    Dim BytePassword As Byte()
    Dim ByteEPC As Byte()

    If m_fReaderConnected = False Then
      MsgBox("Please connect to the reader first.", MsgBoxStyle.Critical, "Error")
      Exit Sub
    End If

    If (txtVersion1WriteEPCData.Text.Trim() = "") Then
      MsgBox("Please enter the new EPC to be wrriten to the tag", MsgBoxStyle.Critical, "Error")
      txtVersion1WriteEPCData.SelectAll()
      txtVersion1WriteEPCData.Focus()
      Exit Sub
    End If

    ' The access password is taken from txtVersion3SetEASPassword, not from a field on the version
    ' 1 tab.
    BytePassword = HexStringToWordAlignByteArray(txtVersion3SetEASPassword.Text.Trim())
    ByteEPC = HexStringToWordAlignByteArray(txtVersion1WriteEPCData.Text.Trim())

    ReaderModule.WriteEPCVersion1(BytePassword, ByteEPC)
  End Sub

  Private Sub cmdReadWordBlock_Click( _
          ByVal sender As System.Object, _
          ByVal e As System.EventArgs) Handles cmdVersion1ReadWordBlock.Click

    Dim BytePassword As Byte()
    Dim ByteEPC As Byte()

    If m_fReaderConnected = False Then
      MsgBox("Please connect to the reader first.", MsgBoxStyle.Critical, "Error")
      Exit Sub
    End If

    If txtVersion1SelectedTag.Text.Trim() = "" Then
      MsgBox("Please select a tag to read the data from, from the tag ID result list." & _
             vbNewLine & "You must display tag ID as hex.", MsgBoxStyle.Critical, "Error")
      Exit Sub
    End If

    ' Version 1 word-block reads and writes always send an all-zero four-byte password.
    BytePassword = New Byte() {0, 0, 0, 0}
    ByteEPC = HexStringToWordAlignByteArray(txtVersion1SelectedTag.Text.Trim())

    ' SelectedIndex + 1 turns the combo position into the memory number, so the first entry sends
    ' 1. With nothing selected, SelectedIndex is -1 and 0 is sent.
    ReaderModule.ReadWordBlockVersion1(ByteEPC, BytePassword, cmbVersion1ReadMemory.SelectedIndex + 1, udVersion1ReadPosition.Value, udVersion1ReadLength.Value)
  End Sub

  Private Sub cmdVersion1WriteWordBlock_Click( _
          ByVal sender As System.Object, _
          ByVal e As System.EventArgs) Handles cmdVersion1WriteWordBlock.Click

    Dim BytePassword As Byte()
    Dim ByteEPC As Byte()
    Dim ByteData As Byte()

    If m_fReaderConnected = False Then
      MsgBox("Please connect to the reader first.", MsgBoxStyle.Critical, "Error")
      Exit Sub
    End If
    If txtVersion1SelectedTag.Text.Trim() = "" Then
      MsgBox("Please select a tag to write the data to, from the tag ID result list." & _
             vbNewLine & "You must display tag ID as hex.", MsgBoxStyle.Critical, "Error")
      Exit Sub
    End If
    If txtVersion1WriteData.Text.Trim() = "" Then
      MsgBox("Please enter the data to write in hex digits.", MsgBoxStyle.Critical, "Error")
      txtVersion1WriteData.SelectAll()
      txtVersion1WriteData.Focus()
      Exit Sub
    End If

    BytePassword = New Byte() {0, 0, 0, 0}
    ByteEPC = HexStringToWordAlignByteArray(txtVersion1SelectedTag.Text.Trim())
    ByteData = HexStringToWordAlignByteArray(txtVersion1WriteData.Text.Trim())

    ReaderModule.WriteWordBlockVersion1(ByteEPC, BytePassword, cmbVersion1WriteMemory.SelectedIndex + 1, udVersion1WritePosition.Value, ByteData)
  End Sub

  Private Sub cmdVersion2ReadData_Click( _
          ByVal sender As System.Object, _
          ByVal e As System.EventArgs) Handles cmdVersion2ReadData.Click

    If m_fReaderConnected = False Then
      MsgBox("Please connect to the reader first.", MsgBoxStyle.Critical, "Error")
      Exit Sub
    End If
    lvReadDataResult.Items.Clear()
    lblVersion2ReadDataCount.Text = ""
    ReaderModule.ReadDataVersion2(cmbVersion2ReadMemory.SelectedIndex + 1, udVersion2ReadPosition.Value, udVersion2ReadLength.Value)
  End Sub

  Private Sub cmdVersion2WriteData_Click( _
          ByVal sender As System.Object, _
          ByVal e As System.EventArgs) Handles cmdVersion2WriteData.Click
    Dim BytePassword As Byte()
    Dim ByteData As Byte()

    If m_fReaderConnected = False Then
      MsgBox("Please connect to the reader first.", MsgBoxStyle.Critical, "Error")
      Exit Sub
    End If
    BytePassword = New Byte() {0, 0, 0, 0}
    ' Clears the flag so that WriteDataVersion2Reply reports into the plain data-count label and
    ' not the EPC one.
    m_fUseVersion2WriteDataforEPC = False
    lblVersion2WriteDataCount.Text = ""
    ByteData = HexStringToWordAlignByteArray(txtVersion2WriteData.Text.Trim())
    ReaderModule.WriteDataVersion2(BytePassword, cmbVersion2WriteMemory.SelectedIndex + 1, udVersion2WritePosition.Value, ByteData)
  End Sub

  ''' <summary>
  ''' Writes a new EPC through the generic version 2 write. Two header bytes go in front of the EPC
  ''' and the whole block goes to memory 1 at position 1.
  ''' </summary>
  Private Sub cmdVersion2WriteEPC_Click( _
          ByVal sender As System.Object, _
          ByVal e As System.EventArgs) Handles cmdVersion2WriteEPC.Click

    Dim BytePassword As Byte()
    Dim ByteData As Byte()
    Dim ByteHeaderAndData As Byte()
    Dim ByteHeader As Byte()
    Dim intNoWord As Integer

    If m_fReaderConnected = False Then
      MsgBox("Please connect to the reader first.", MsgBoxStyle.Critical, "Error")
      Exit Sub
    End If
    If (txtVersion2WriteEPCData.Text.Trim() = "") Then
      MsgBox("Please enter the data to write in hex digits.", MsgBoxStyle.Critical, "Error")
      txtVersion2WriteEPCData.SelectAll()
      txtVersion2WriteEPCData.Focus()
      Exit Sub
    End If

    BytePassword = New Byte() {0, 0, 0, 0}
    ByteData = HexStringToWordAlignByteArray(txtVersion2WriteEPCData.Text.Trim())
    ByteHeader = New Byte(0 To 1) {}
    ' Counts the EPC length in 16-bit words. For example, a 12-byte EPC gives 6 words.
    intNoWord = ByteData.Length / 2
    ' Puts the word count in the upper bits of the first header byte. With 6 words, 6 << 3 = 48
    ' (&H30). A count of 32 or more gives a value above 255, which does not fit in the Byte and
    ' throws an overflow.
    ByteHeader(0) = intNoWord << 3
    ByteHeader(1) = 0
    ByteHeaderAndData = New Byte((ByteData.Length + 2) - 1) {}
    ByteHeaderAndData(0) = ByteHeader(0)
    ByteHeaderAndData(1) = ByteHeader(1)
    System.Array.Copy(ByteData, 0, ByteHeaderAndData, 2, ByteData.Length)
    ' Set just before sending, so the reply that follows updates lblVersion2WriteEPCCount.
    m_fUseVersion2WriteDataforEPC = True
    lblVersion2WriteEPCCount.Text = ""
    ReaderModule.WriteDataVersion2(BytePassword, 1, 1, ByteHeaderAndData)
  End Sub

  Private Sub cmdGetOutputPower_Click( _
          ByVal sender As System.Object, _
          ByVal e As System.EventArgs) Handles cmdGetOutputPower.Click

    If m_fReaderConnected = False Then
      MsgBox("Please connect to the reader first.", MsgBoxStyle.Critical, "Error")
      Exit Sub
    End If
    ReaderModule.GetOutputPower()
  End Sub

  Private Sub cmdSetOutputPower_Click( _
          ByVal sender As System.Object, _
          ByVal e As System.EventArgs) Handles cmdSetOutputPower.Click

    If m_fReaderConnected = False Then
      MsgBox("Please connect to the reader first.", MsgBoxStyle.Critical, "Error")
      Exit Sub
    End If
    ' Two checks are needed: IsNumeric rejects text that is not a number, and the next test keeps
    ' the value within one byte. Fractions pass both and are rounded by CInt and CByte.
    If Not IsNumeric(txtOutputPower.Text) Then
      MsgBox("Please enter the output power first.", MsgBoxStyle.Critical, "Error")
      txtOutputPower.SelectAll()
      txtOutputPower.Focus()
      Exit Sub
    End If
    If CInt(txtOutputPower.Text) > 255 Or CInt(txtOutputPower.Text) < 0 Then
      MsgBox("Please enter a value between 0 to 255", MsgBoxStyle.Critical, "Error")
      txtOutputPower.SelectAll()
      txtOutputPower.Focus()
      Exit Sub
    End If
    ReaderModule.SetOutputPower(CByte(txtOutputPower.Text))
  End Sub

  Private Sub commReader_DataReceived( _
          ByVal sender As Object, _
          ByVal e As System.IO.Ports.SerialDataReceivedEventArgs) Handles commReader.DataReceived
    ' Static locals keep the buffer and the write position from one DataReceived event to the
    ' next, so a reply split across several events can be rebuilt. The array holds 102401 bytes.
    Static bytes(102400) As Byte
    Static ptrData As Integer = 0
    Static bytesRead As Integer

    bytesRead = 0
    Try
      ' When the buffer is full, writing starts again at the front instead of running past the
      ' end.
      If ptrData >= bytes.Length Then ptrData = 0
      ' Each read takes at most 1024 bytes and never more than the space left after ptrData.
      bytesRead = commReader.Read(bytes, ptrData, Math.Min(1024, bytes.Length - ptrData))
      ptrData += bytesRead
    Catch ex As Exception
      'stream closed, end this thread
      Exit Sub
    End Try
    'process the incoming bytes
    ptrData = ReaderModule.ProcessIncoming(bytes, ptrData, bytesRead)
  End Sub

  ''' <summary>
  ''' Runs on its own thread and blocks on the TCP stream until m_fEndLoop is set, zero bytes arrive
  ''' or the read throws. Its Static buffer and position stay the same from one run of this method
  ''' to the next.
  ''' </summary>
  Private Sub TCPIncomingDataThread()
    m_fEndLoop = False

    Static bytes(102400) As Byte
    Static ptrData As Integer = 0
    Static bytesRead As Integer

    Do While Not m_fEndLoop
      Try
        If ptrData >= bytes.Length Then ptrData = 0
        ' The position returned by ProcessIncoming on the previous pass is where this read starts
        ' writing.
        bytesRead = m_streamReader.Read(bytes, ptrData, Math.Min(1024, bytes.Length - ptrData))
        If bytesRead = 0 Then Exit Sub 'the reader closed the connection, end this thread
        ptrData += bytesRead
      Catch ex As Exception
        Exit Sub 'stream closed, end this thread
      End Try
      'process the incoming bytes
      ptrData = ReaderModule.ProcessIncoming(bytes, ptrData, bytesRead)
    Loop
  End Sub

  ''' <summary>
  ''' Receives whole UDP datagrams one at a time and appends each to the shared buffer before
  ''' parsing.
  ''' </summary>
  Private Sub UDPIncomingDataThread()
    m_fEndLoop = False
    Static bytes(102400) As Byte
    Static ptrData As Integer = 0
    Static bytesRead As Integer
    Static abyReceived As Byte()
    Do While Not m_fEndLoop
      Try
        ' Blocks until a datagram arrives. m_endPointRemote is passed by reference and is filled
        ' in with the sender.
        abyReceived = m_sockUDP.Receive(m_endPointRemote)
        ' If the datagram would not fit after the current position, or the position is negative,
        ' the datagram is written from the front of the buffer.
        If ptrData < 0 OrElse abyReceived.Length > bytes.Length - ptrData Then ptrData = 0
        Dim intCopyLength As Integer = Math.Min(abyReceived.Length, bytes.Length)
        Array.Copy(abyReceived, 0, bytes, ptrData, intCopyLength)
        ptrData += intCopyLength
      Catch ex As Exception
        ' An exception ends the thread only when m_fEndLoop has been set. Otherwise the loop goes
        ' on and waits for the next datagram.
        If m_fEndLoop Then Exit Sub 'stream closed, end this thread
      End Try
      'process the incoming bytes
      ptrData = ReaderModule.ProcessIncoming(bytes, ptrData, bytesRead)
    Loop
  End Sub

  'handle bluetooth-specific reading issue
  Private Sub BluetoothIncomingThread()
    ' This buffer is a plain local, so every Bluetooth connection thread starts empty. It stops on
    ' its own flag, m_fEndBluetoothLoop.
    Dim bytes(10240) As Byte
    ' Reads are limited to 256 bytes per call and wrap to the front when the 10241-byte buffer is
    ' full.
    Dim ptrData As Integer = 0
    Dim bytesRead As Integer = 0
    Do While Not m_fEndBluetoothLoop
      Try
        If ptrData >= bytes.Length Then ptrData = 0
        bytesRead = m_streamBluetooth.Read(bytes, ptrData, Math.Min(256, bytes.Length - ptrData))
        If bytesRead = 0 Then Exit Sub 'the reader closed the connection, end this thread
        ' The first read after m_fBluetoothJustConnected is raised resets the fill count to just
        ' this read's length, then clears the flag so later reads add to the count as usual.
        If m_fBluetoothJustConnected Then
          m_fBluetoothJustConnected = False
          ptrData = 0
        End If
        ptrData += bytesRead
      Catch ex As Exception
        Exit Sub 'stream closed, end this thread
      End Try
      'process the incoming bytes
      ptrData = ReaderModule.ProcessIncoming(bytes, ptrData, bytesRead)
    Loop
  End Sub

  ''' <summary>
  ''' s holds the reader's status byte. Version 1 replies always count as success. Version 2 treats
  ''' &amp;H10 as success and shows any other value as a two-digit hex error. Other versions show
  ''' nothing.
  ''' </summary>
  Public Sub SetAntennaReply(ByVal s As Object, ByVal e As EventArgs)

    Dim b As Byte
    b = s
    Select Case m_intReaderVersion
      Case READER_VERSION_1
        MsgBox("Antenna Successfully Set!", MsgBoxStyle.Information, "Set Antenna")
      Case READER_VERSION_2
        If b = &H10 Then
          MsgBox("Antenna Successfully Set!", MsgBoxStyle.Information, "Set Antenna")
        Else
          MsgBox("Error: Unable to set antenna" & vbNewLine & "Error 0x" & b.ToString("x2"), MsgBoxStyle.Critical, "Set Antenna")
        End If
    End Select
  End Sub

  ''' <summary>
  ''' s is either a String for a reply without a tag, or a Pair holding the EPC bytes and a CRC
  ''' byte. Tags are listed in lstTagID and also counted in lvTag under their hex ID.
  ''' </summary>
  Public Sub ReadTagIDReply(ByVal s As Object, ByVal e As EventArgs)
    Dim tagEPC As Byte()
    Dim crc As Byte
    Dim lvi As ListViewItem
    Dim pr As Pair


    Select Case m_intReaderVersion
      Case READER_VERSION_1
        'no tag detected, nothing to do
        If TypeOf s Is String Then
          lstTagID.Items.Add("(no tags detected)")
          Exit Sub
        End If
      Case READER_VERSION_2 'no tag detected, nothing more to do
        If TypeOf (s) Is String Then
          ' For version 2 and 3 readers the string holds a count. "(no tags detected)" is shown
          ' only for a single read that returns 0, so continuous reading does not fill the list
          ' with it.
          If cmdToggleReadTagID.Tag Is Nothing AndAlso CInt(s) = 0 Then
            lstTagID.Items.Add("(no tags detected)")
          End If

          If cmdToggleReadTagID.Tag IsNot Nothing Then
            ' In continuous mode without the timer, this re-sends the read so the loop keeps going
            ' even when no tag was seen.
            If Not m_fUseContinuousTimer Then ReaderModule.ReadTagID()
          End If
          Exit Sub
        End If
      Case READER_VERSION_3 'no tag detected, nothing more to do
        If TypeOf (s) Is String Then
          If cmdToggleReadTagID.Tag Is Nothing AndAlso CInt(s) = 0 Then
            lstTagID.Items.Add("(no tags detected)")
          End If

          If cmdToggleReadTagID.Tag IsNot Nothing Then
            If Not m_fUseContinuousTimer Then ReaderModule.ReadTagID()
          End If
          Exit Sub
        End If
    End Select
    pr = CType(s, Pair)

    tagEPC = CType(pr.First, Byte())
    crc = CType(pr.Second, Byte)

    'Get the hex representation of the tag ID
    Dim strTagIDHex As String
    Dim strTagIDASCII As String

    'display the tag ID
    If tagEPC.Length = 0 Then
      lstTagID.Items.Add("- Empty EPC -")
    Else
      'Get the hex representation of the tag ID
      strTagIDHex = ByteArrayToHex(tagEPC)
      ' If ASCII conversion throws, strTagIDASCII stays Nothing and an ASCII display shows an
      ' empty entry.
      Try
        'Get the ASCII representation of the tag ID (if possible)
        strTagIDASCII = ByteArrayToASCII(tagEPC)
      Catch ex As Exception
        'This tag ID is not ASCII (and hence cannot be displayed as ASCII)
      End Try

      'Display the tag ID
      Dim tagid As String
      ' Picks the display form from whichever radio button is checked. If neither is checked,
      ' tagid stays Nothing.
      Select Case True
        Case radioDisplayHex.Checked
          tagid = strTagIDHex
        Case radioDisplayASCII.Checked
          tagid = strTagIDASCII
      End Select
      lstTagID.Items.Add(tagid)
      ' Selecting the newest entry scrolls the list so the latest read stays in view.
      lstTagID.SelectedIndex = lstTagID.Items.Count - 1


      ' The key is always the hex ID, whatever the display mode, so one tag read many times stays
      ' on one row.
      If lvTag.Items.ContainsKey(strTagIDHex) Then
        'handle multiple tagid
        lvi = lvTag.Items.Item(strTagIDHex)
        ' SubItems(4) is the read count, because the subitems are added in the order item text,
        ' row number, tag ID, CRC, count. A second read of the same tag changes "1" to "2".
        lvi.SubItems(4).Text = CDbl(lvi.SubItems(4).Text) + 1
      Else
        lvi = lvTag.Items.Add(strTagIDHex, "", "")
        ' The row number is the item count after the add, so the first tag listed gets 1.
        lvi.SubItems.Add(lvTag.Items.Count)

        lvi.SubItems.Add(tagid)
        lvi.SubItems.Add(crc)
        lvi.SubItems.Add(1)
      End If
      lvi.EnsureVisible()


      Select Case m_intReaderVersion
        ' Only version 1 re-sends the read after a tag reply here. Version 2 and 3 readers re-send
        ' only after their count string.
        Case READER_VERSION_1
          If Not (cmdToggleReadTagID.Tag Is Nothing) Then
            'start the cycle again
            If Not m_fUseContinuousTimer Then ReaderModule.ReadTagID()
          End If
        Case READER_VERSION_2
      End Select
    End If
  End Sub

  Private Sub tmrContinuous_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles tmrContinuous.Tick
    ' If the timer is still running after continuous-timer mode was turned off, it switches itself
    ' off, but this tick still sends one last read.
    If Not m_fUseContinuousTimer Then tmrContinuous.Enabled = False
    ReaderModule.ReadTagID()
  End Sub

  Public Sub WriteEPCVersion1Reply(ByVal s As Object, ByVal e As EventArgs)
    Dim bRes As Boolean
    bRes = CType(s, Boolean)
    If bRes = True Then
      MsgBox("EPC successfully written!", MsgBoxStyle.Exclamation, "Write EPC")
    Else
      MsgBox("ERROR: Failed to write EPC to tag.", MsgBoxStyle.Critical, "Error")
    End If
  End Sub

  ''' <summary>
  ''' A String in s means the read failed. Otherwise s is the data block, shown as lowercase hex.
  ''' </summary>
  Public Sub ReadWordBlockVersion1Reply(ByVal s As Object, ByVal e As EventArgs)
    Dim arrData As Byte()

    If TypeOf s Is String Then
      MsgBox("Error: Unable to read data from tag.", MsgBoxStyle.Critical, "Error")
    Else
      arrData = s
      txtVersion1ReadResult.Text = ByteArrayToHex(arrData)
    End If
  End Sub

  Public Sub WriteWordBlockVersion1Reply(ByVal s As Object, ByVal e As EventArgs)
    Dim bRes As Boolean
    bRes = CType(s, Boolean)
    If bRes = True Then
      MsgBox("Data successfully written!", MsgBoxStyle.Exclamation, "Write Word Block")
    Else
      MsgBox("ERROR: Failed to write data to tag.", MsgBoxStyle.Critical, "Error")
    End If
  End Sub

  ''' <summary>
  ''' Adds one row per tag reply, and counts the rows in lblVersion2ReadDataCount.
  ''' cmdVersion2ReadData_Click blanks that label first, so the first reply sets it to "1".
  ''' </summary>
  Public Sub ReadDataVersion2Reply(ByVal s As Object, ByVal e As EventArgs)
    Dim arrEPC As Byte()
    Dim arrData As Byte()
    Dim strTemp As String
    Dim lvi As ListViewItem
    Dim pr As Pair

    If TypeOf s Is String Then
      lblVersion2ReadDataCount.Text = "0"
      MsgBox("ERROR: Failed to read data from tag.", MsgBoxStyle.Critical, "Read Data")
      Exit Sub
    End If
    pr = CType(s, Pair)
    arrEPC = CType(pr.First, Byte())
    arrData = CType(pr.Second, Byte())

    'Add appropriate listview item
    lvi = lvReadDataResult.Items.Add("")
    If arrEPC.Length = 0 Then
      lvi.SubItems.Add("- Empty EPC -")
    Else
      strTemp = ByteArrayToHex(arrEPC)
      lvi.SubItems.Add(strTemp)
    End If
    strTemp = ByteArrayToHex(arrData)
    lvi.SubItems.Add(strTemp)

    ' A blank label means this is the first reply since the read was sent. Any later reply adds
    ' one to the shown number.
    If lblVersion2ReadDataCount.Text = "" Then
      lblVersion2ReadDataCount.Text = "1"
    Else
      lblVersion2ReadDataCount.Text = CInt(lblVersion2ReadDataCount.Text) + 1
    End If
  End Sub

  ''' <summary>
  ''' m_fUseVersion2WriteDataforEPC was set by the button that sent the write, and it decides which
  ''' count label this reply updates.
  ''' </summary>
  Public Sub WriteDataVersion2Reply(ByVal s As Object, ByVal e As EventArgs)
    If m_fUseVersion2WriteDataforEPC = True Then
      If TypeOf s Is String Then
        lblVersion2WriteEPCCount.Text = "0"
        ' The string holds an error code shown as two hex digits, so a code of 5 shows as "Error
        ' 0x05". A non-string s is the count of tags written.
        MsgBox("ERROR: Failed to write EPC to tag." & vbNewLine & "Error 0x" & CInt(s).ToString("x2"), MsgBoxStyle.Critical, "Write Data")
      Else
        lblVersion2WriteEPCCount.Text = CInt(s)
      End If
    Else
      If TypeOf s Is String Then
        lblVersion2WriteDataCount.Text = "0"
        MsgBox("ERROR: Failed to write data to tag." & vbNewLine & "Error 0x" & CInt(s).ToString("x2"), MsgBoxStyle.Critical, "Write Data")
      Else
        lblVersion2WriteDataCount.Text = CInt(s)
      End If
    End If
  End Sub

  Public Sub GetOutputPowerReply(ByVal s As Object, ByVal e As EventArgs)
    Dim intReaderVersion As Int32
    Dim outputPower As Int32
    Dim outputConfig As Int32

    intReaderVersion = GetReaderVersion()
    ' Version 3 replies are a Pair of power value and antenna byte. Other versions send the power
    ' alone.
    If intReaderVersion = READER_VERSION_3 Then
      Dim pr As Pair
      pr = CType(s, Pair)
      txtOutputPower.Text = CStr(pr.First)
      outputConfig = CType(pr.Second, Byte)
      ' Each bit of the antenna byte ticks one antenna check box, bit 0 to Ant1 up to bit 7 to
      ' Ant8. For example, &H05 ticks Ant1 and Ant3.
      chkVersion3Ant1.Checked = (outputConfig And &H1) <> 0
      chkVersion3Ant2.Checked = (outputConfig And &H2) <> 0
      chkVersion3Ant3.Checked = (outputConfig And &H4) <> 0
      chkVersion3Ant4.Checked = (outputConfig And &H8) <> 0

      chkVersion3Ant5.Checked = (outputConfig And &H10) <> 0
      chkVersion3Ant6.Checked = (outputConfig And &H20) <> 0
      chkVersion3Ant7.Checked = (outputConfig And &H40) <> 0
      chkVersion3Ant8.Checked = (outputConfig And &H80) <> 0
    Else
      outputPower = CInt(s)
      txtOutputPower.Text = outputPower
    End If

  End Sub

  Public Sub SetOutputPowerReply(ByVal s As Object, ByVal e As EventArgs)
    Dim bRes As Boolean
    bRes = CType(s, Boolean)
    If bRes = True Then
      MsgBox("Set Output Power successful!", MsgBoxStyle.Exclamation, "Write EPC")
    Else
      MsgBox("ERROR: Failed to set output power.", MsgBoxStyle.Critical, "Error")
      txtOutputPower.SelectAll()
      txtOutputPower.Focus()
    End If
  End Sub

  Public Sub GetGPIOVersion2Reply(ByVal s As Object, ByVal e As EventArgs)
    Dim pr As Pair
    pr = CType(s, Pair)
    txtVersion2GPIO1.Text = CStr(pr.First)
    txtVersion2GPIO2.Text = CStr(pr.Second)
  End Sub

  Public Sub SetGPIOVersion1Reply(ByVal s As Object, ByVal e As EventArgs)

  End Sub

  ''' <summary>
  ''' A successful relay set shows nothing. Only a failure brings up a message.
  ''' </summary>
  Public Sub SetGPIOVersion2Reply(ByVal s As Object, ByVal e As EventArgs)
    Dim bRes As Boolean
    bRes = CType(s, Boolean)
    If bRes = True Then
      Exit Sub
    Else
      MsgBox("ERROR: Failed to set relay.", MsgBoxStyle.Critical, "Error")
    End If
  End Sub

  ''' <summary>
  ''' The error text that is shown comes from the Third member of the Triplet.
  ''' </summary>
  Public Sub Version3GeneralError(ByVal s As Object, ByVal e As EventArgs)
    Dim tri As Triplet
    tri = CType(s, Triplet)
    MsgBox(tri.Third, MsgBoxStyle.Critical, "Error")
  End Sub

  ''' <summary>
  ''' Turns each byte into two lowercase hex digits with no separators. For example, {&amp;H0A,
  ''' &amp;HFF} gives "0aff", and an empty array gives "".
  ''' </summary>
  Public Function ByteArrayToHex(ByVal aby() As Byte) As String
    Dim sb As System.Text.StringBuilder

    sb = New System.Text.StringBuilder
    Dim byValue As Byte
    Dim intCounter As Integer
    For intCounter = 0 To aby.Length - 1
      byValue = aby(intCounter)
      sb.Append(byValue.ToString("x2"))
    Next
    Return sb.ToString
  End Function

  ''' <summary>
  ''' Skips leading zero bytes, then maps each remaining byte to a character, so zero padding in
  ''' front of an ID does not show.
  ''' </summary>
  Public Function ByteArrayToASCII(ByVal aby() As Byte) As String
    Dim sb As System.Text.StringBuilder

    sb = New System.Text.StringBuilder
    Dim intFirst As Integer
    If aby.Length = 0 Then
      Return ""
    End If

    intFirst = 0
    While intFirst < aby.Length AndAlso aby(intFirst) = 0
      intFirst += 1
    End While

    ' An array made only of zero bytes gives "", the same result as an empty array.
    If intFirst = aby.Length Then
      Return ""
    End If

    For intCounter As Integer = intFirst To aby.Length - 1
      ' Bytes 32 to 126 are kept as characters. Any other byte becomes a null character, so the
      ' result has as many characters as bytes after the leading zeros. For example, {0, 0, &H41,
      ' &H0A} gives "A" followed by a null.
      If aby(intCounter) >= 32 And aby(intCounter) < 127 Then
        sb.Append(Chr(aby(intCounter)))
      Else
        sb.Append(vbNullChar)
      End If
    Next
    Return sb.ToString
  End Function

End Class
