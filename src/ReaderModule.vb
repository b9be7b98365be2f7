Option Explicit On

Imports System.Text
Imports System.Net
Imports System.Net.Sockets
Imports System.IO.Ports
Imports System.Web.UI

Public Class ReaderModule
    ''' <summary>
    ''' Form on which every reply callback is run through Invoke, so the handlers execute on that
    ''' form's UI thread. SetHostForm sets it, and the ProcessSingleMessage routines read it.
    ''' </summary>
    Private Shared m_frmHost As Form
    ''' <summary>
    ''' Protocol version set by the SetConnectivity methods. The builders that switch on the
    ''' version, and ProcessIncoming, choose their frame layout from this value when they are
    ''' called, not when the connection is set.
    ''' </summary>
    Private Shared s_intReaderVersion As Integer
    ''' <summary>
    ''' Transport selector read by SendMsgToReader. TCP and UDP share the CONNECTIVITY_IP value;
    ''' which of the two is used depends on whether s_streamReader or s_sockReader is non-null.
    ''' </summary>
    Private Shared s_intConnectionType As Integer
    Private Shared s_commReader As SerialPort
    Private Shared s_streamReader As NetworkStream
    Private Shared s_sockReader As UdpClient
    Private Shared s_endPoint As IPEndPoint
    Private Shared s_streamBluetooth As NetworkStream
    ''' <summary>
    ''' Reply callbacks, one per operation, each stored by its matching Set...EventHandler method.
    ''' The reply payload is passed in the sender argument and EventArgs.Empty as e, so handlers
    ''' must cast sender to the type the reply branch sends.
    ''' </summary>
    Private Shared s_evSetAntennaReply As EventHandler = Nothing
    Private Shared s_evReadTagIDReply As EventHandler = Nothing
    Private Shared s_evWriteEPCVersion1Reply As EventHandler = Nothing
    Private Shared s_evReadWordBlockVersion1Reply As EventHandler = Nothing
    Private Shared s_evWriteWordBlockVersion1Reply As EventHandler = Nothing
    Private Shared s_evReadDataVersion2Reply As EventHandler = Nothing
    Private Shared s_evWriteDataVersion2Reply As EventHandler = Nothing
    Private Shared s_evGetOutputPowerReply As EventHandler = Nothing
    Private Shared s_evSetOutputPowerReply As EventHandler = Nothing
    Private Shared s_evGetGPIOVersion2Reply As EventHandler = Nothing
    Private Shared s_evSetGPIOVersion1Reply As EventHandler = Nothing
    Private Shared s_evSetGPIOVersion2Reply As EventHandler = Nothing
    Private Shared s_evSetAntennaMultiplexVersion3Reply As EventHandler = Nothing
    Private Shared s_evGetEASVersion3Reply As EventHandler = Nothing
    Private Shared s_evSetEASVersion3Reply As EventHandler = Nothing
    Private Shared s_evWriteEPCVersion3Reply As EventHandler = Nothing
    Private Shared s_evReadDataVersion3Reply As EventHandler = Nothing
    Private Shared s_evWriteDataVersion3Reply As EventHandler = Nothing
    ''' <summary>
    ''' Receives a Triplet of command byte, status byte and message text from the version-3 branches
    ''' that route non-success statuses here.
    ''' </summary>
    Private Shared s_evVersion3GeneralError As EventHandler = Nothing

    ''' <summary>
    ''' Incremented once per tag frame in ProcessSingleMessageVersion3 and reset to zero when
    ''' CreateReadTagIDMsg builds a version-3 inventory request. It is reported as a string when the
    ''' inventory-finished status arrives.
    ''' </summary>
    Private Shared s_intInventoryTagCount As Integer = 0 'cumulative count for version 3 reader

    ' 2 - connect with RJ45 
    ' 3 - connect with bluetooth

    Public Const ERROR_VER3_OPERATION_SUCCESS As Byte = &H0               ' operation success
    ''' <summary>
    ''' Together with the constant above, these are status bytes taken from byte 3 of version-3
    ''' replies. ProcessSingleMessageVersion3 branches on some of them, and GetVersion3ErrorMsg
    ''' turns each into text plus a success flag.
    ''' </summary>
    Public Const ERROR_VER3_INVENTORY_SUCCESS As Byte = &H1               ' inventory success       
    Public Const ERROR_VER3_INVENTORY_TIMEOUT As Byte = &H2               ' timeout
    Public Const ERROR_VER3_MORE_DATA_WAITING As Byte = &H3               ' more data waiting
    Public Const ERROR_VER3_READER_MEMORY_FULL As Byte = &H4              ' reader memory full            
    Public Const ERROR_VER3_INVALID_ACCESS_PWD As Byte = &H5              ' invalid access pwd
    Public Const ERROR_VER3_TAG_KILL_FAILED As Byte = &H9                 ' tag kill failed
    Public Const ERROR_VER3_ZERO_KILL_PWD As Byte = &HA                   ' zero kill pwd
    Public Const ERROR_VER3_CMD_NOT_SUPPORTED As Byte = &HB               ' command not supported
    Public Const ERROR_VER3_ZERO_ACCESS_PWD As Byte = &HC                 ' zero access pwd
    Public Const ERROR_VER3_FAIL_ENABLE_READ_PROTECT As Byte = &HD        ' fail enable read protect
    Public Const ERROR_VER3_FAIL_TO_UNLOCK_TAG As Byte = &HE              ' fail to unlock tag
    Public Const ERROR_VER3_FAIL_TO_WRITE_DATA As Byte = &H10             ' fail to write data
    Public Const ERROR_VER3_FAIL_TO_PERFORM_LOCK As Byte = &H11           ' fail to perform lock
    Public Const ERROR_VER3_TAG_IS_LOCKED As Byte = &H12                  ' tag is locked
    Public Const ERROR_VER3_FAIL_TO_STORE_PARA As Byte = &H13             ' fail to store parameters
    Public Const ERROR_VER3_FAIL_TO_SET_POWER As Byte = &H14              ' fail to set power
    Public Const ERROR_VER3_TAG_INVENTORY_COMPLETED As Byte = &H15        ' tag inventory completed
    Public Const ERROR_VER3_TAG_INVENTORY_NOT_COMPLETED As Byte = &H16    ' tag inventory not completed
    Public Const ERROR_VER3_TAG_INVENTORY_PENDING As Byte = &H17          ' tag inventory pending (data send in packets)
    Public Const ERROR_VER3_TAG_INVENTORY_RUN_OUT_OF_SPACE As Byte = &H18 ' Tag inventory run out of packet space
    Public Const ERROR_VER3_SET_EAS_FAILED As Byte = &H19                 ' Set EAS failed
    Public Const ERROR_VER3_CUSTOMIZED_CMD_FAILED As Byte = &H1A          ' Execute customized tag command failed
    Public Const ERROR_VER3_G2_TAG_INVENTORY_COMPLETED As Byte = &H26     ' G2 tag inventory completed
    Public Const ERROR_VER3_REALTIME_INVENTORY_NO_TAG As Byte = &H28      ' No tag detected for real time inventory
    Public Const ERROR_VER3_ANTENNA_CONNECTION_FAILURE As Byte = &HF8     ' Antenna connection failure
    Public Const ERROR_VER3_CMD_EXECUTION_ERROR As Byte = &HF9            ' Command execution error
    Public Const ERROR_VER3_POOR_COMMUNICATION As Byte = &HFA             ' Poor communication between reader and tag
    Public Const ERROR_VER3_NO_TAG_DETECTED As Byte = &HFB                ' No tag detected
    Public Const ERROR_VER3_TAG_ERROR As Byte = &HFC                      ' Tag Error
    Public Const ERROR_VER3_INVALID_LENGTH As Byte = &HFD                 ' Command with invalid length
    Public Const ERROR_VER3_INVALID_FRAME As Byte = &HFE                  ' Invalid Command Frame
    Public Const ERROR_VER3_INVALID_PARA As Byte = &HFF                   ' Unrecognized parameters in the command frame


    ''' <summary>
    ''' Must be called before received bytes are fed to ProcessIncoming. While m_frmHost is Nothing,
    ''' the Invoke calls in the reply processors fail inside their Try blocks and those replies are
    ''' dropped without notice.
    ''' </summary>
    Public Shared Sub SetHostForm(ByVal frm As MainForm)
        m_frmHost = frm
    End Sub

    Public Shared Sub Log(ByVal strLog As String)

    End Sub

    ''' <summary>
    ''' Sets the version and transport together. The TCP/UDP fields are not cleared here, but
    ''' SendMsgToReader ignores them once the type is COM.
    ''' </summary>
    Public Shared Sub SetConnectivityCOMPort(ByVal intReaderVersion As Integer, ByVal commReader As SerialPort)
        s_intReaderVersion = intReaderVersion
        s_intConnectionType = CONNECTIVITY_COM_PORT
        s_commReader = commReader
    End Sub

    ''' <summary>
    ''' Clears the UDP socket and endpoint so that the IP branch of SendMsgToReader writes to the
    ''' stream alone.
    ''' </summary>
    Public Shared Sub SetConnectivityTCP(ByVal intReaderVersion As Integer, ByVal stream As NetworkStream)
        s_intReaderVersion = intReaderVersion
        s_intConnectionType = CONNECTIVITY_IP
        s_streamReader = stream
        s_sockReader = Nothing
        s_endPoint = Nothing
    End Sub

    ''' <summary>
    ''' Clears the TCP stream so that the IP branch of SendMsgToReader sends a single datagram to
    ''' endPoint.
    ''' </summary>
    Public Shared Sub SetConnectivityUDP(ByVal intReaderVersion As Integer, ByVal sock As UdpClient, ByVal endPoint As IPEndPoint)
        s_intReaderVersion = intReaderVersion
        s_intConnectionType = CONNECTIVITY_IP
        s_streamReader = Nothing
        s_sockReader = sock
        s_endPoint = endPoint
    End Sub

    ''' <summary>
    ''' Keeps the Bluetooth stream in its own field, separate from the TCP stream, so switching
    ''' between the two does not overwrite either.
    ''' </summary>
    Public Shared Sub SetConnectivityBluetooth(ByVal intReaderVersion As Integer, ByVal stream As NetworkStream)
        s_intReaderVersion = intReaderVersion
        s_intConnectionType = CONNECTIVITY_BLUETOOTH
        s_streamBluetooth = stream
    End Sub

    ''' <summary>
    ''' Each of these setters replaces the stored delegate rather than combining with it, so the
    ''' last registration wins, and passing Nothing clears the callback.
    ''' </summary>
    Public Shared Sub SetAntennaReplyEventHandler(ByVal ev As EventHandler)
        s_evSetAntennaReply = ev
    End Sub

    ''' <summary>
    ''' The tag-ID callback gets different payloads: version 1 sends Pair(EPC bytes, 0) per tag, or
    ''' "0" when none or on failure. Version 2 sends a count string or Pair(EPC, RSSI byte). Version
    ''' 3 sends Pair(EPC, RSSI) per tag, then the running count as a string.
    ''' </summary>
    Public Shared Sub SetReadTagIDEventHandler(ByVal ev As EventHandler)
        s_evReadTagIDReply = ev
    End Sub

    Public Shared Sub SetWriteEPCVersion1EventHandler(ByVal ev As EventHandler)
        s_evWriteEPCVersion1Reply = ev
    End Sub

    ''' <summary>
    ''' The version-1 read callback receives a Byte() with the block on success, or an empty string
    ''' otherwise.
    ''' </summary>
    Public Shared Sub SetReadWordBlockVersion1EventHandler(ByVal ev As EventHandler)
        s_evReadWordBlockVersion1Reply = ev
    End Sub

    Public Shared Sub SetWriteWordBlockVersion1EventHandler(ByVal ev As EventHandler)
        s_evWriteWordBlockVersion1Reply = ev
    End Sub

    ''' <summary>
    ''' The version-2 read callback receives Pair(EPC bytes, data bytes) when
    ''' ParseVersion2ReadDataReply succeeds, otherwise the decimal text of reply byte 4.
    ''' </summary>
    Public Shared Sub SetReadDataVersion2EventHandler(ByVal ev As EventHandler)
        s_evReadDataVersion2Reply = ev
    End Sub

    ''' <summary>
    ''' The version-2 write callback receives an Integer formed from reply bytes 4 and 5, or a
    ''' string of byte 4 when the reply is short.
    ''' </summary>
    Public Shared Sub SetWriteDataVersion2EventHandler(ByVal ev As EventHandler)
        s_evWriteDataVersion2Reply = ev
    End Sub

    ''' <summary>
    ''' The output-power callback gets an Integer from reply byte 4 for versions 1 and 2, but a
    ''' Pair(power byte, antenna byte) from the Get Info reply for version 3.
    ''' </summary>
    Public Shared Sub SetGetOutputPowerEventHandler(ByVal ev As EventHandler)
        s_evGetOutputPowerReply = ev
    End Sub

    Public Shared Sub SetSetOutputPowerEventHandler(ByVal ev As EventHandler)
        s_evSetOutputPowerReply = ev
    End Sub

    ''' <summary>
    ''' The GPIO callback receives a Pair holding reply bytes 4 and 5.
    ''' </summary>
    Public Shared Sub SetGetGPIOVersion2EventHandler(ByVal ev As EventHandler)
        s_evGetGPIOVersion2Reply = ev
    End Sub

    Public Shared Sub SetSetGPIOVersion1EventHandler(ByVal ev As EventHandler)
        s_evSetGPIOVersion1Reply = ev
    End Sub

    Public Shared Sub SetSetGPIOVersion2EventHandler(ByVal ev As EventHandler)
        s_evSetGPIOVersion2Reply = ev
    End Sub

    Public Shared Sub SetSetAntennaMultiplexVersion3EventHandler(ByVal ev As EventHandler)
        s_evSetAntennaMultiplexVersion3Reply = ev
    End Sub

    Public Shared Sub SetGetEASVersion3EventHandler(ByVal ev As EventHandler)
        s_evGetEASVersion3Reply = ev
    End Sub

    Public Shared Sub SetSetEASVersion3EventHandler(ByVal ev As EventHandler)
        s_evSetEASVersion3Reply = ev
    End Sub

    ''' <summary>
    ''' The version-3 write-EPC, read and write callbacks receive an empty string on success, except
    ''' the read callback, which receives the returned bytes. Failures go to the general-error
    ''' callback instead.
    ''' </summary>
    Public Shared Sub SetWriteEPCVersion3EventHandler(ByVal ev As EventHandler)
        s_evWriteEPCVersion3Reply = ev
    End Sub

    Public Shared Sub SetReadDataVersion3EventHandler(ByVal ev As EventHandler)
        s_evReadDataVersion3Reply = ev
    End Sub

    Public Shared Sub SetWriteDataVersion3EventHandler(ByVal ev As EventHandler)
        s_evWriteDataVersion3Reply = ev
    End Sub

    Public Shared Sub SetVersion3GeneralErrorEventHandler(ByVal ev As EventHandler)
        s_evVersion3GeneralError = ev
    End Sub

    ''' <summary>
    ''' Every public operation below follows the same pattern: build a frame for the current
    ''' version, then send it. Nothing waits for a reply; replies reach the registered callbacks
    ''' later, when the caller passes received bytes to ProcessIncoming. The antenna index here is
    ''' 1-based.
    ''' </summary>
    Public Shared Sub SetAntenna(ByVal intAntennaIndex As Integer)
        Dim aby() As Byte = CreateSetAntennaMsg(intAntennaIndex)
        SendMsgToReader(aby)
    End Sub

    ''' <summary>
    ''' For version 3 the builder also zeroes s_intInventoryTagCount, so the count reported at the
    ''' end of an inventory covers only this request.
    ''' </summary>
    Public Shared Sub ReadTagID()
        Dim aby() As Byte = CreateReadTagIDMsg()
        SendMsgToReader(aby)
    End Sub

    Public Shared Sub WriteEPCVersion1(ByVal abyPassword() As Byte, ByVal abyEPCToWrite() As Byte)
        Dim aby() As Byte = CreateVersion1WriteEPC(abyPassword, abyEPCToWrite)
        SendMsgToReader(aby)
    End Sub

    Public Shared Sub ReadWordBlockVersion1(ByVal abyEPC() As Byte, ByVal abyPassword() As Byte, ByVal intMemoryType As Integer, ByVal intStart As Integer, ByVal intLength As Integer)
        Dim aby() As Byte = CreateVersion1ReadWordBlockMsg(abyEPC, abyPassword, intMemoryType, intStart, intLength)
        SendMsgToReader(aby)
    End Sub

    Public Shared Sub WriteWordBlockVersion1(ByVal abyEPC() As Byte, ByVal abyPassword() As Byte, ByVal intMemoryType As Integer, ByVal intStart As Integer, ByVal abyData() As Byte)
        Dim aby() As Byte = CreateVersion1WriteWordBlockMsg(abyEPC, abyPassword, intMemoryType, intStart, abyData)
        SendMsgToReader(aby)
    End Sub

    Public Shared Sub ReadDataVersion2(ByVal intMemoryType As Integer, ByVal intStart As Integer, ByVal intLength As Integer)
        Dim aby() As Byte = CreateVersion2ReadTagDataMsg(intMemoryType, intStart, intLength)
        SendMsgToReader(aby)
    End Sub

    Public Shared Sub WriteDataVersion2(ByVal abyPassword() As Byte, ByVal intMemoryType As Integer, ByVal intStart As Integer, ByVal abyData() As Byte)
        Dim aby() As Byte = CreateVersion2WriteTagDataMsg(abyPassword, intMemoryType, intStart, abyData)
        SendMsgToReader(aby)
    End Sub

    Public Shared Sub GetOutputPower()
        Dim aby() As Byte = CreateGetOutputPowerMsg()
        SendMsgToReader(aby)
    End Sub

    Public Shared Sub SetOutputPower(ByVal byPower As Byte)
        Dim aby() As Byte = CreateSetOutputPowerMsg(byPower)
        SendMsgToReader(aby)
    End Sub

    Public Shared Sub GetGPIOVersion2()
        Dim aby() As Byte = CreateVersion2GetGPIOMsg()
        SendMsgToReader(aby)
    End Sub

    ''' <summary>
    ''' CInt(True) is -1 in VB and CInt(False) is 0. CreateVersion1SetGPIOMsg maps any nonzero value
    ''' back to 1, so the frame carries 1 or 0.
    ''' </summary>
    Public Shared Sub SetGPIO4Version1(ByVal fValue As Boolean)
        Dim aby() As Byte = CreateVersion1SetGPIOMsg(CInt(fValue))
        SendMsgToReader(aby)
    End Sub

    Public Shared Sub SetGPIO4Version2(ByVal fValue As Boolean)
        Dim aby() As Byte = CreateVersion2SetGPIO4Msg(fValue)
        SendMsgToReader(aby)
    End Sub

    ''' <summary>
    ''' The four flags become bits 1, 2, 4 and 8 of one byte in the version-3 frame.
    ''' </summary>
    Public Shared Sub SetAntennaMultiplexVersion3(ByVal fAnt1 As Boolean, ByVal fAnt2 As Boolean, ByVal fAnt3 As Boolean, ByVal fAnt4 As Boolean)
        Dim aby() As Byte = CreateVersion3SetAntennaMultiplexMsg(fAnt1, fAnt2, fAnt3, fAnt4)
        SendMsgToReader(aby)
    End Sub

	''' <summary>
	''' Same idea for eight antennas, giving a full byte mask, but the frame carries an extra size
	''' prefix before the mask.
	''' </summary>
	Public Shared Sub SetAntennaMultiplex8Version3(ByVal fAnt1 As Boolean, ByVal fAnt2 As Boolean, ByVal fAnt3 As Boolean, ByVal fAnt4 As Boolean, ByVal fAnt5 As Boolean, ByVal fAnt6 As Boolean, ByVal fAnt7 As Boolean, ByVal fAnt8 As Boolean)
        Dim aby() As Byte = CreateVersion3SetAntennaMultiplex8Msg(fAnt1, fAnt2, fAnt3, fAnt4, fAnt5, fAnt6, fAnt7, fAnt8)
        SendMsgToReader(aby)
    End Sub

    Public Shared Sub GetEASVersion3()
        Dim aby() As Byte = CreateGetEASVersion3Msg()
        SendMsgToReader(aby)
    End Sub

    ''' <summary>
    ''' abyPwd must hold at least four bytes; the builder copies exactly the first four.
    ''' </summary>
    Public Shared Sub SetEASVersion3(ByVal abyEPC() As Byte, ByVal abyPwd() As Byte, ByVal fEAS As Boolean)
        Dim aby() As Byte = CreateSetEASVersion3Msg(abyEPC, abyPwd, fEAS)
        SendMsgToReader(aby)
    End Sub

    Public Shared Sub WriteEPCVersion3(ByVal abyPassword() As Byte, ByVal abyEPCToWrite() As Byte)
        Dim aby() As Byte = CreateVersion3WriteEPCMsg(abyPassword, abyEPCToWrite)
        SendMsgToReader(aby)
    End Sub

    Public Shared Sub ReadDataVersion3(ByVal abyEPC() As Byte, ByVal abyPassword() As Byte, ByVal intMemoryType As Integer, ByVal intStart As Integer, ByVal intLength As Integer)
        Dim aby() As Byte = CreateVersion3ReadDataMsg(abyEPC, abyPassword, intMemoryType, intStart, intLength)
        SendMsgToReader(aby)
    End Sub

    Public Shared Sub WriteDataVersion3(ByVal abyEPC() As Byte, ByVal abyPassword() As Byte, ByVal intMemoryType As Integer, ByVal intStart As Integer, ByVal abyData() As Byte)
        Dim aby() As Byte = CreateVersion3WriteDataMsg(abyEPC, abyPassword, intMemoryType, intStart, abyData)
        SendMsgToReader(aby)
    End Sub

    ''' <summary>
    ''' The ten bytes are placed in the frame in parameter order without any range checks;
    ''' interpretation is left to the reader.
    ''' </summary>
    Public Shared Sub FastSwitchVersion3(ByVal byAntennaA As Byte, ByVal byStayA As Byte, ByVal byAntennaB As Byte, ByVal byStayB As Byte, ByVal byAntennaC As Byte, ByVal byStayC As Byte, ByVal byAntennaD As Byte, ByVal byStayD As Byte, ByVal byInterval As Byte, ByVal byRepeat As Byte)
        Dim aby() As Byte = CreateVersion3FastSwitchMsg(byAntennaA, byStayA, byAntennaB, byStayB, byAntennaC, byStayC, byAntennaD, byStayD, byInterval, byRepeat)
        SendMsgToReader(aby)
    End Sub

    ' ======================================================================================================
    ' SendMsgToReader 
    ' This methods abstracts out the underlying method for communicating (COM, TCP, UDP, Bluetooth)
    Private Shared Sub SendMsgToReader(ByVal aby() As Byte)
        Select Case s_intConnectionType
            Case CONNECTIVITY_COM_PORT
                s_commReader.Write(aby, 0, aby.Length)

            Case CONNECTIVITY_IP ' TCP / IP or UDP
                ' The two checks are independent. Because the TCP and UDP setters each clear the
                ' other's field, one of the two sends happens after either setter has run.
                If Not (s_streamReader Is Nothing) Then
                    s_streamReader.Write(aby, 0, aby.Length)
                End If

                If Not (s_sockReader Is Nothing) Then
                    s_sockReader.Send(aby, aby.Length, s_endPoint)
                End If
                
            Case CONNECTIVITY_BLUETOOTH
                s_streamBluetooth.Write(aby, 0, aby.Length)
        End Select
    End Sub


    ' ======================================================================================================
    ' CreateSetAntennaMsg 
    ' This creates the message in byte array format 
    ' used by reader for communications
    Private Shared Function CreateSetAntennaMsg(ByVal intAntennaIndex As Integer) As Byte()
        Dim aby() As Byte

        Select Case s_intReaderVersion
            Case READER_VERSION_1
                Dim byPort As Byte
                ' Index 3 gives 2^2 = 4 and index 1 gives 1. Index 9 gives 256, which CByte
                ' rejects with an OverflowException. Index 0 gives 0.5, which CByte rounds to 0.
                byPort = CByte(Math.Pow(2, intAntennaIndex - 1))
                ReDim aby(4)
                aby(0) = &H40
                ' In version 1 and 2 frames, byte 1 counts the bytes after itself (total minus 2):
                ' here 5 - 2 = 3. ProcessIncomingVersion1 and ProcessIncomingVersion2 invert this
                ' with aby(1) + 2.
                aby(1) = CByte(aby.Length - 2)
                aby(2) = &HA
                aby(3) = byPort
                ' The checksum covers every byte before it. For index 3: &H40 + 3 + &HA + 4 =
                ' &H51, whose two's complement is &HAF, so the bytes sum to &H100.
                aby(aby.Length - 1) = CalculateChecksum(aby, 0, aby.Length - 1)

            Case READER_VERSION_2
                Dim byAnt As Byte
                ' Version 2 numbers antennas from zero, so index 1 becomes 0. Index 0 gives
                ' CByte(-1), which raises an OverflowException.
                byAnt = CByte(intAntennaIndex - 1)
                ReDim aby(5)
                aby(0) = &HA0
                aby(1) = CByte(aby.Length - 2)
                aby(2) = &HFF
                aby(3) = &H74
                aby(4) = byAnt
                aby(aby.Length - 1) = CalculateChecksum(aby, 0, aby.Length - 1)
        End Select

        Return aby
    End Function

    ' ======================================================================================================
    ' CreateReadTagIDMsg
    Private Shared Function CreateReadTagIDMsg() As Byte()
        Dim aby() As Byte

        Select Case s_intReaderVersion
            Case READER_VERSION_1
                ' Version 1 inventory frame: 8 bytes with length byte 6. Version 2 (below) uses 6
                ' bytes with length byte 4.
                ReDim aby(7)
                aby(0) = &H40
                aby(1) = CByte(aby.Length - 2)
                aby(2) = &HEE
                aby(3) = &H1
                aby(4) = &H0
                aby(5) = &H0
                aby(6) = &H0
                aby(aby.Length - 1) = CalculateChecksum(aby, 0, aby.Length - 1)

            Case READER_VERSION_2
                ReDim aby(5)
                aby(0) = &HA0
                aby(1) = CByte(aby.Length - 2)
                aby(2) = &HFF
                aby(3) = &H89
                aby(4) = &H1
                aby(aby.Length - 1) = CalculateChecksum(aby, 0, aby.Length - 1)

            Case READER_VERSION_3 ' Version 3: First byte is length (1 byte), second byte is address (1 byte), third is command (1 byte)
                ' followed by 2 bytes CRC

                ReDim aby(6) ' Command length
                ' Version 3 frames put the length first, counting every byte after it, CRC
                ' included: 7 - 1 = 6. ProcessIncomingVersion3 reverses this as aby(0) + 1.
                aby(0) = CByte(aby.Length - 1)
                aby(1) = &HFF
                ' Command byte 1. The reader echoes it in byte 2 of its replies, which is how
                ' ProcessSingleMessageVersion3 recognises inventory replies when byParamSize = 1.
                aby(2) = 1
                aby(3) = &HA
                aby(4) = &HFF

                ' The CRC is computed over the first five bytes. Its low byte is stored at index 5
                ' and its high byte at index 6.
                CRC16(aby, aby.Length - 2, aby(aby.Length - 2), aby(aby.Length - 1)) ' Add CRC

                ' The counter is reset when the request is built, before it is sent, so tag frames
                ' from this inventory start counting from one.
                s_intInventoryTagCount = 0

        End Select

        Return aby
    End Function

    ' ======================================================================================================
    ' CreateVersion1WriteEPC
    Private Shared Function CreateVersion1WriteEPC(ByVal abyPassword() As Byte, ByVal abyEPCToWrite() As Byte) As Byte()
        ' Version-1 layout: marker, length, command, EPC word count, EPC bytes, password bytes,
        ' checksum. For a 12-byte EPC and 4-byte password the frame is 21 bytes, with length byte
        ' 19 and word count 6.
        Dim aby() As Byte
        Dim intOffset As Integer
        Dim i As Integer

        Select Case s_intReaderVersion
            Case READER_VERSION_1
                ReDim aby(5 + abyEPCToWrite.Length + abyPassword.Length - 1)
                aby(0) = &H40
                aby(1) = CByte(3 + abyEPCToWrite.Length + abyPassword.Length)
                aby(2) = &HE7
                ' The / operator yields a Double and CByte rounds halves to even: 12 gives 6, 13
                ' gives 6 and 15 gives 8. The EPC length is therefore expected to be even.
                aby(3) = CByte(abyEPCToWrite.Length / 2) ' length in words

                intOffset = 4
                For i = 0 To abyEPCToWrite.Length - 1
                    aby(i + intOffset) = abyEPCToWrite(i)
                Next
                intOffset += abyEPCToWrite.Length

                For i = 0 To abyPassword.Length - 1
                    aby(i + intOffset) = abyPassword(i)
                Next
                intOffset += abyPassword.Length

                ' At this point intOffset equals aby.Length - 1, so the sum covers every byte
                ' before the checksum slot.
                aby(intOffset) = CalculateChecksum(aby, 0, intOffset)
        End Select

        Return aby
    End Function

    ' ======================================================================================================
    ' CreateVersion1ReadWordBlockMsg
    Private Shared Function CreateVersion1ReadWordBlockMsg(ByVal abyEPC() As Byte, ByVal abyPassword() As Byte, ByVal intMemoryType As Integer, ByVal intStart As Integer, ByVal intLength As Integer) As Byte()
        ' Layout: marker, length, command, EPC word count, EPC, memory type, start, length,
        ' password, checksum. For a 12-byte EPC and 4-byte password the array is 24 bytes and
        ' byLength is 22, always the total minus 2.
        Dim aby() As Byte
        Dim byLength As Byte
        Dim intOffset As Integer
        Dim i As Integer

        Select Case s_intReaderVersion
            Case READER_VERSION_1
                byLength = CByte(2 + abyEPC.Length + 3 + 1 + abyPassword.Length)
                ReDim aby(4 + abyEPC.Length + 3 + 1 + abyPassword.Length - 1)
                aby(0) = &H40
                aby(1) = byLength
                aby(2) = &HEC
                aby(3) = CByte(abyEPC.Length / 2) ' word length of EPC

                intOffset = 4
                For i = 0 To abyEPC.Length - 1
                    aby(i + intOffset) = abyEPC(i)
                Next
                intOffset += abyEPC.Length
                ' Convert.ToByte raises an OverflowException for values outside 0 to 255. Memory
                ' type, start and length must therefore each fit in one byte.
                aby(intOffset) = Convert.ToByte(intMemoryType)
                intOffset += 1
                aby(intOffset) = Convert.ToByte(intStart)
                intOffset += 1
                aby(intOffset) = Convert.ToByte(intLength)
                intOffset += 1
                For i = 0 To abyPassword.Length - 1
                    aby(i + intOffset) = abyPassword(i)
                Next
                intOffset += abyPassword.Length
                aby(intOffset) = CalculateChecksum(aby, 0, intOffset)

        End Select

        Return aby
    End Function

    ' ======================================================================================================
    ' CreateVersion1WriteWordBlockMsg
    Private Shared Function CreateVersion1WriteWordBlockMsg(ByVal abyEPC() As Byte, ByVal abyPassword() As Byte, ByVal intMemoryType As Integer, ByVal intStart As Integer, ByVal abyData() As Byte) As Byte()
        ' Layout adds a data word count and the data bytes after the start field. For a 12-byte
        ' EPC, 4 data bytes and a 4-byte password the array is 28 bytes, byLength is 26 and the
        ' data word count is 2.
        Dim aby() As Byte
        Dim byLength As Byte
        Dim intOffset As Integer
        Dim i As Integer

        Select Case s_intReaderVersion
            Case READER_VERSION_1
                byLength = CByte(2 + abyEPC.Length + 3 + abyData.Length + abyPassword.Length + 1)
                ReDim aby(4 + abyEPC.Length + 3 + abyData.Length + abyPassword.Length + 1 - 1)
                aby(0) = &H40
                aby(1) = byLength
                aby(2) = &HEB
                aby(3) = CByte(abyEPC.Length / 2) ' word length of EPC

                intOffset = 4
                For i = 0 To abyEPC.Length - 1
                    aby(i + intOffset) = abyEPC(i)
                Next
                intOffset += abyEPC.Length
                aby(intOffset) = Convert.ToByte(intMemoryType)
                intOffset += 1
                aby(intOffset) = Convert.ToByte(intStart)
                intOffset += 1
                ' Same half-to-even rounding as the EPC word count, so the data is expected to be
                ' an even number of bytes.
                aby(intOffset) = CByte(abyData.Length / 2) ' word length of data
                intOffset += 1
                For i = 0 To abyData.Length - 1
                    aby(i + intOffset) = abyData(i)
                Next
                intOffset += abyData.Length
                For i = 0 To abyPassword.Length - 1
                    aby(i + intOffset) = abyPassword(i)
                Next
                intOffset += abyPassword.Length
                aby(intOffset) = CalculateChecksum(aby, 0, intOffset)

        End Select

        Return aby
    End Function

    ' ======================================================================================================
    ' CreateVersion2ReadTagDataMsg
    Private Shared Function CreateVersion2ReadTagDataMsg(ByVal intMemoryType As Integer, ByVal intStart As Integer, ByVal intLength As Integer) As Byte()
        ' Version 2 reads need no EPC or password, giving a fixed 8-byte frame with length byte 6.
        ' Memory type, start and length must each fit in one byte.
        Dim aby() As Byte

        Select Case s_intReaderVersion
            Case READER_VERSION_2
                ReDim aby(7)
                aby(0) = &HA0
                aby(1) = CByte(aby.Length - 2)
                aby(2) = &HFF
                aby(3) = &H81
                aby(4) = Convert.ToByte(intMemoryType)
                aby(5) = Convert.ToByte(intStart)
                aby(6) = Convert.ToByte(intLength)
                aby(7) = CalculateChecksum(aby, 0, aby.Length - 1)
        End Select

        Return aby
    End Function

    ' ======================================================================================================
    ' CreateVersion2WriteTagDataMsg
    Public Shared Function CreateVersion2WriteTagDataMsg(ByVal abyPassword() As Byte, ByVal intMemoryType As Integer, ByVal intStart As Integer, ByVal abyData() As Byte) As Byte()
        ' Layout: marker, length, address &HFF, command, password, memory type, start, data word
        ' count, data, checksum. A 4-byte password with 4 data bytes gives 16 bytes, with length
        ' byte 14.
        Dim aby() As Byte
        Dim intMessageLength As Integer
        Dim intOffset As Integer
        Dim i As Integer

        Select Case s_intReaderVersion
            Case READER_VERSION_2
                intMessageLength = 4 + abyPassword.Length + 3 + abyData.Length + 1
                ReDim aby(intMessageLength - 1)
                aby(0) = &HA0
                aby(1) = CByte(intMessageLength - 2)
                aby(2) = &HFF
                aby(3) = &H82
                intOffset = 4

                For i = 0 To abyPassword.Length - 1
                    aby(i + intOffset) = abyPassword(i)
                Next
                intOffset += abyPassword.Length

                aby(intOffset) = Convert.ToByte(intMemoryType)
                intOffset += 1
                aby(intOffset) = CByte(intStart)
                intOffset += 1
                aby(intOffset) = CByte(abyData.Length / 2) ' length in words
                intOffset += 1
                For i = 0 To abyData.Length - 1
                    aby(i + intOffset) = abyData(i)
                Next

                intOffset += abyData.Length
                aby(intOffset) = CalculateChecksum(aby, 0, intOffset)
        End Select

        Return aby
    End Function

    ' ======================================================================================================
    ' CreateGetOutputPowerMsg
    Private Shared Function CreateGetOutputPowerMsg() As Byte()
        ' For version 3 no dedicated power query is built; the reader-info request is sent
        ' instead. Its &H21 reply carries the power, which ProcessSingleMessageVersion3 returns as
        ' a Pair with the antenna byte.
        Dim aby() As Byte

        Select Case s_intReaderVersion
            Case READER_VERSION_1
                ReDim aby(3)
                aby(0) = &H40
                aby(1) = CByte(aby.Length - 2)
                aby(2) = &H6
                aby(3) = CalculateChecksum(aby, 0, aby.Length - 1)

            Case READER_VERSION_2
                ReDim aby(4)
                aby(0) = &HA0
                aby(1) = CByte(aby.Length - 2)
                aby(2) = &HFF
                aby(3) = &H77
                aby(4) = CalculateChecksum(aby, 0, aby.Length - 1)

            Case READER_VERSION_3
                aby = CreateVersion3GetReaderInfo()
        End Select

        Return aby
    End Function

    ' ======================================================================================================
    ' CreateSetOutputPowerMsg
    Private Shared Function CreateSetOutputPowerMsg(ByVal byPower As Byte) As Byte()
        Dim aby() As Byte

        Select Case s_intReaderVersion
            Case READER_VERSION_1
                ReDim aby(4)
                aby(0) = &H40
                aby(1) = CByte(aby.Length - 2)
                aby(2) = &H4
                aby(3) = byPower
                aby(4) = CalculateChecksum(aby, 0, aby.Length - 1)

            Case READER_VERSION_2
                ReDim aby(5)
                aby(0) = &HA0
                aby(1) = CByte(aby.Length - 2)
                aby(2) = &HFF
                aby(3) = &H76
                aby(4) = byPower
                aby(5) = CalculateChecksum(aby, 0, aby.Length - 1)
                
            Case READER_VERSION_3
                ' Six bytes with length byte 5. Command &H2F is matched by the Set Output Power
                ' branch of ProcessSingleMessageVersion3. The power byte is sent unchanged.
                ReDim aby(5)
                aby(0) = CByte(aby.Length - 1)
                aby(1) = &HFF
                aby(2) = &H2F
                aby(3) = byPower
                CRC16(aby, aby.Length - 2, aby(aby.Length - 2), aby(aby.Length - 1))
        End Select

        Return aby
    End Function

    ' ======================================================================================================
    ' CreateVersion2GetGPIOMsg
    Private Shared Function CreateVersion2GetGPIOMsg() As Byte()
        ' Fixed 5-byte version-2 frame, built without checking s_intReaderVersion. The literal 3
        ' equals Length - 2, as the length rule requires.
        Dim aby(4) As Byte
        aby(0) = &HA0
        aby(1) = 3
        aby(2) = &HFF
        aby(3) = &H60
        aby(4) = CalculateChecksum(aby, 0, aby.Length - 1)

        Return aby
    End Function

    ' ======================================================================================================
    ' CreateVersion1SetGPIOMsg
    Private Shared Function CreateVersion1SetGPIOMsg(ByVal fValue As Integer) As Byte()
        ' fValue arrives as CInt of a Boolean, so True is -1. CBool(-1) is True, which puts 1 into
        ' byte 3.
        Dim aby(4) As Byte
        aby(0) = &H40
        aby(1) = 3
        aby(2) = 3
        aby(3) = CByte(IIf(CBool(fValue), 1, 0))
        aby(4) = CalculateChecksum(aby, 0, aby.Length - 1)

        Return aby
    End Function

    ' ======================================================================================================
    ' CreateVersion2SetGPIO4Msg
    Private Shared Function CreateVersion2SetGPIO4Msg(ByVal fValue As Boolean) As Byte()
        ' Fixed 7-byte frame with length byte 5. Byte 4 is fixed at 4, followed by 1 or 0 for the
        ' requested state.
        Dim aby(6) As Byte
        aby(0) = &HA0
        aby(1) = 5
        aby(2) = &HFF
        aby(3) = &H61
        aby(4) = 4
        aby(5) = CByte(IIf(fValue, 1, 0))
        aby(6) = CalculateChecksum(aby, 0, aby.Length - 1)

        Return aby
    End Function

    ' ======================================================================================================
    ' CreateVersion3GetReaderInfo
    Public Shared Function CreateVersion3GetReaderInfo() As Byte()
        ' Five bytes: length 4, address &HFF, command &H21, two CRC bytes. The reply is handled in
        ' the &H21 branch, which needs more than 15 bytes.
        Dim aby(4) As Byte
        aby(0) = CByte(aby.Length - 1)
        aby(1) = &HFF
        aby(2) = &H21
        CRC16(aby, aby.Length - 2, aby(aby.Length - 2), aby(aby.Length - 1))
        Return aby
    End Function

    ' ======================================================================================================
    ' CreateGetEASVersion3Msg
    Public Shared Function CreateGetEASVersion3Msg() As Byte()
        ' Same 5-byte shape with command &HD. The reply branch reports True for status 0, False
        ' for &HFB, and sends other statuses to the general-error callback.
        Dim aby(4) As Byte
        aby(0) = CByte(aby.Length - 1)
        aby(1) = &HFF
        aby(2) = &HD
        CRC16(aby, aby.Length - 2, aby(aby.Length - 2), aby(aby.Length - 1))
        Return aby
    End Function

    ' ======================================================================================================
    ' CreateSetEASVersion3Msg
    Public Shared Function CreateSetEASVersion3Msg(ByVal abyEPC() As Byte, ByVal abyPwd() As Byte, ByVal fEAS As Boolean) As Byte()
        ' Size 11 + EPC covers 4 header bytes, the EPC, 4 password bytes, the flag byte and 2 CRC
        ' bytes. A 12-byte EPC gives 23 bytes, with aby(0) = 22 and word count 6.
        Dim intEPCLenInBytes As Integer = abyEPC.Length
        Dim aby(11 + intEPCLenInBytes - 1) As Byte

        aby(0) = CByte(aby.Length - 1)
        aby(1) = &HFF
        aby(2) = &HC
        aby(3) = CByte(intEPCLenInBytes / 2)

        Dim intIndex As Integer = 4
        Dim i As Integer
        For i = 0 To abyEPC.Length - 1
            aby(i + intIndex) = abyEPC(i)
        Next

        intIndex += abyEPC.Length
        ' Indexes 0 to 3 are read directly, so a shorter password array raises
        ' IndexOutOfRangeException here, before anything is sent.
        aby(intIndex) = abyPwd(0)
        aby(intIndex + 1) = abyPwd(1)
        aby(intIndex + 2) = abyPwd(2)
        aby(intIndex + 3) = abyPwd(3)
        intIndex += 4

        aby(intIndex) = CByte(IIf(fEAS, 1, 0))

        CRC16(aby, aby.Length - 2, aby(aby.Length - 2), aby(aby.Length - 1))

        Return aby
    End Function

    ' ======================================================================================================
    ' CreateVersion3SetAntennaMultiplexMsg
    Public Shared Function CreateVersion3SetAntennaMultiplexMsg(ByVal fAnt1 As Boolean, ByVal fAnt2 As Boolean, ByVal fAnt3 As Boolean, ByVal fAnt4 As Boolean) As Byte()
        ' Bits are OR-ed per enabled antenna: antennas 1 and 3 give &H5, all four give &HF. The
        ' CByte calls convert the Integer result of Or back to Byte.
        Dim byPortValue As Byte = 0
        Dim aby(5) As Byte

        If fAnt1 Then
            byPortValue = CByte(byPortValue Or &H1)
        End If

        If fAnt2 Then
            byPortValue = CByte(byPortValue Or &H2)
        End If

        If fAnt3 Then
            byPortValue = CByte(byPortValue Or &H4)
        End If

        If fAnt4 Then
            byPortValue = CByte(byPortValue Or &H8)
        End If

        aby(0) = CByte(aby.Length - 1)
        aby(1) = &HFF
        aby(2) = &H3F
        aby(3) = byPortValue

        CRC16(aby, aby.Length - 2, aby(aby.Length - 2), aby(aby.Length - 1))
        Return aby
    End Function

    ''' <summary>
    ''' Eight-byte frame whose mask sits at index 5 after the two size bytes. Antennas 1 and 8 give
    ''' &amp;H81, and all eight give &amp;HFF.
    ''' </summary>
    Public Shared Function CreateVersion3SetAntennaMultiplex8Msg(ByVal fAnt1 As Boolean, ByVal fAnt2 As Boolean, ByVal fAnt3 As Boolean, ByVal fAnt4 As Boolean, ByVal fAnt5 As Boolean, ByVal fAnt6 As Boolean, ByVal fAnt7 As Boolean, ByVal fAnt8 As Boolean) As Byte()
        Dim byPortValue As Byte = 0
        Dim aby(7) As Byte

        If fAnt1 Then
            byPortValue = CByte(byPortValue Or &H1)
        End If

        If fAnt2 Then
            byPortValue = CByte(byPortValue Or &H2)
        End If

        If fAnt3 Then
            byPortValue = CByte(byPortValue Or &H4)
        End If

        If fAnt4 Then
            byPortValue = CByte(byPortValue Or &H8)
        End If

        If fAnt5 Then
            byPortValue = CByte(byPortValue Or &H10)
        End If

        If fAnt6 Then
            byPortValue = CByte(byPortValue Or &H20)
        End If

        If fAnt7 Then
            byPortValue = CByte(byPortValue Or &H40)
        End If

        If fAnt8 Then
            byPortValue = CByte(byPortValue Or &H80)
        End If

        aby(0) = CByte(aby.Length - 1)
        aby(1) = &HFF
        aby(2) = &H3F
        aby(3) = 1 ' size in bytes for 1 byte -- so that the size is in the byte after this is easier to parse
        aby(4) = 0 ' size
        aby(5) = byPortValue

        CRC16(aby, aby.Length - 2, aby(aby.Length - 2), aby(aby.Length - 1))

        Return aby

    End Function


    ' ======================================================================================================
    ' CreateVersion3WriteEPCMsg
    Public Shared Function CreateVersion3WriteEPCMsg(ByVal abyPassword() As Byte, ByVal abyEPCToWrite() As Byte) As Byte()
        ' Frame size is 10 + EPC bytes. Byte 3 carries the EPC word count and the last two bytes
        ' the CRC.
        Dim intEPCLenInBytes As Integer = abyEPCToWrite.Length
        Dim aby(10 + intEPCLenInBytes - 1) As Byte

        aby(0) = CByte(aby.Length - 1)
        aby(1) = &HFF
        aby(2) = &H4
        aby(3) = CByte(intEPCLenInBytes / 2)

        Dim i As Integer
        Dim intIndex As Integer = 3

        intIndex = intIndex + abyEPCToWrite.Length
        aby(intIndex) = 0
        aby(intIndex + 1) = 0
        aby(intIndex + 2) = 0
        aby(intIndex + 3) = 0
        ' Tracing the indexes: the four zero writes land at 3 + EPC length onward, and then the
        ' EPC copy starts at 8. For a 12-byte EPC the zeros at 15 to 18 are overwritten, bytes 4
        ' to 7 keep their default zero, the EPC fills 8 to 19, and the CRC fills 20 to 21.
        intIndex = 8

        For i = 0 To abyEPCToWrite.Length - 1
            aby(i + intIndex) = abyEPCToWrite(i)
        Next

        CRC16(aby, aby.Length - 2, aby(aby.Length - 2), aby(aby.Length - 1))
        Return aby
    End Function

    ' ======================================================================================================
    ' CreateVersion3ReadDataMsg
    Public Shared Function CreateVersion3ReadDataMsg(ByVal abyEPC() As Byte, ByVal abyPassword() As Byte, ByVal intMemoryType As Integer, ByVal intStart As Integer, ByVal intLength As Integer) As Byte()
        ' Layout: length, &HFF, command 2, EPC word count, EPC, memory type, start, length, four
        ' zero bytes, CRC. A 12-byte EPC gives 25 bytes: EPC at 4 to 15, fields at 16 to 18, zeros
        ' at 19 to 22, CRC at 23 to 24.
        Dim intEPCLenInBytes As Integer = abyEPC.Length

        Dim aby(13 + intEPCLenInBytes - 1) As Byte

        aby(0) = CByte(aby.Length - 1)
        aby(1) = &HFF
        aby(2) = 2
        aby(3) = CByte(intEPCLenInBytes / 2)

        Dim intIndex As Integer = 4
        Dim i As Integer
        For i = 0 To abyEPC.Length - 1
            aby(i + intIndex) = abyEPC(i)
        Next

        intIndex += abyEPC.Length
        ' CByte raises an OverflowException for values outside 0 to 255, so these three arguments
        ' must fit a byte.
        aby(intIndex + 0) = CByte(intMemoryType)
        aby(intIndex + 1) = CByte(intStart)
        aby(intIndex + 2) = CByte(intLength)
        intIndex += 3

        ' Dummy password
        aby(intIndex) = 0
        aby(intIndex + 1) = 0
        aby(intIndex + 2) = 0
        aby(intIndex + 3) = 0

        CRC16(aby, aby.Length - 2, aby(aby.Length - 2), aby(aby.Length - 1))
        Return aby
    End Function

    ' ======================================================================================================
    ' CreateVersion3WriteDataMsg
    Public Shared Function CreateVersion3WriteDataMsg(ByVal abyEPC() As Byte, ByVal abyPassword() As Byte, ByVal intMemoryType As Integer, ByVal intStart As Integer, ByVal abyData() As Byte) As Byte()
        ' Layout: length, &HFF, command 3, data word count, EPC word count, EPC, memory type,
        ' start, data, four zero bytes, CRC. A 12-byte EPC with 4 data bytes gives 29 bytes: EPC
        ' at 5 to 16, data at 19 to 22, CRC at 27 to 28.
        Dim intEPCLenInBytes As Integer = abyEPC.Length
        Dim intDataLenInBytes As Integer = abyData.Length
        Dim aby(13 + intEPCLenInBytes + intDataLenInBytes - 1) As Byte

        aby(0) = CByte(aby.Length - 1)
        aby(1) = &HFF
        aby(2) = &H3
        ' Here the data word count comes before the EPC word count, unlike the read frame, where
        ' the EPC word count sits at byte 3.
        aby(3) = CByte(abyData.Length / 2)
        aby(4) = CByte(intEPCLenInBytes / 2)

        Dim intIndex As Integer = 5
        Dim i As Integer
        For i = 0 To abyEPC.Length - 1
            aby(i + intIndex) = abyEPC(i)
        Next

        intIndex += abyEPC.Length
        aby(intIndex + 0) = CByte(intMemoryType)
        aby(intIndex + 1) = CByte(intStart)
        intIndex += 2

        For i = 0 To abyData.Length - 1
            aby(i + intIndex) = abyData(i)
        Next

        intIndex += abyData.Length
        aby(intIndex) = &H0
        aby(intIndex + 1) = &H0
        aby(intIndex + 2) = &H0
        aby(intIndex + 3) = &H0

        CRC16(aby, aby.Length - 2, aby(aby.Length - 2), aby(aby.Length - 1))
        Return aby
    End Function

    ' ======================================================================================================
    ' CreateVersion3FastSwitchMsg
    Public Shared Function CreateVersion3FastSwitchMsg(ByVal byAntennaA As Byte, ByVal byStayA As Byte, ByVal byAntennaB As Byte, ByVal byStayB As Byte, ByVal byAntennaC As Byte, ByVal byStayC As Byte, ByVal byAntennaD As Byte, ByVal byStayD As Byte, ByVal byInterval As Byte, ByVal byRepeat As Byte) As Byte()
        ' Fifteen bytes: three header bytes, ten parameter bytes at indexes 3 to 12, and the CRC
        ' at 13 to 14.
        Dim aby(14) As Byte

        aby(0) = CByte(aby.Length - 1)
        aby(1) = &HFF
        aby(2) = &H1C

        aby(3) = byAntennaA
        aby(4) = byStayA
        aby(5) = byAntennaB
        aby(6) = byStayB
        aby(7) = byAntennaC
        aby(8) = byStayC
        aby(9) = byAntennaD
        aby(10) = byStayD
        aby(11) = byInterval
        aby(12) = byRepeat

        CRC16(aby, aby.Length - 2, aby(aby.Length - 2), aby(aby.Length - 1))
        Return aby

    End Function

    ' ======================================================================================================
    ' CalculateChecksum
    Private Shared Function CalculateChecksum(ByVal aby() As Byte, ByVal intOffset As Integer, ByVal intLength As Integer) As Byte
        Dim intSum As Integer
        Dim byChecksum As Byte = 0

        For i As Integer = intOffset To intOffset + intLength - 1
            intSum += aby(i)
        Next

        ' Both branches yield the low eight bits of the sum; for example, a sum of &H151 becomes
        ' &H51.
        If intSum < 256 Then
            byChecksum = Convert.ToByte(intSum)
        Else
            byChecksum = CByte(intSum And &HFF)
        End If

        ' The zero case is handled apart because Not 0 + 1 evaluates to 256, which CByte would
        ' reject with an OverflowException.
        If byChecksum = 0 Then
            Return 0
        Else
            Return CByte((Not byChecksum) + 1)
        End If
    End Function

    ' ======================================================================================================
    ' ProcessIncoming
    Public Shared Function ProcessIncoming(ByVal abyBuffer() As Byte, ByRef intOffset As Integer, ByVal intLength As Integer) As Integer
        Select Case s_intReaderVersion
            Case READER_VERSION_1
                ProcessIncomingVersion1(abyBuffer, intOffset)

            Case READER_VERSION_2
                ProcessIncomingVersion2(abyBuffer, intOffset)

            Case READER_VERSION_3
                ProcessIncomingVersion3(abyBuffer, intOffset)
        End Select

        Return intOffset
    End Function

    ' ======================================================================================================
    ' ProcessIncomingVersion1
    Private Shared Sub ProcessIncomingVersion1(ByVal aby() As Byte, ByRef intOffset As Integer)
        Dim abyMsg() As Byte
        Dim intLength As Integer

        ' With fewer than two bytes intLength stays 0, and the intOffset >= 3 condition in the
        ' loop keeps it from running.
        If intOffset > 1 Then
            intLength = aby(1) + 2
        End If
        Do While intOffset >= intLength And intOffset >= 3
            ReDim abyMsg(intLength - 1)
            ' Array.Copy without offsets copies intLength bytes from the start of the buffer,
            ' where the current frame begins.
            Array.Copy(aby, abyMsg, intLength) ' use 'intLength' here!
            ProcessSingleMessageVersion1(abyMsg)
            If intOffset >= intLength Then
                ' Array.Copy handles overlapping source and destination within the same array
                ' correctly, so the leftover bytes can be shifted in place.
                Array.Copy(aby, intLength, aby, 0, intOffset - intLength)
                intOffset = intOffset - intLength
            Else
                intOffset = 0
            End If
            ' Three bytes must be present before the next length is read; otherwise the old
            ' intLength remains but the loop exits on the byte-count test.
            If intOffset >= 3 Then
                intLength = aby(1) + 2
            End If
        Loop
    End Sub

    ' ======================================================================================================
    ' ProcessSingleMessageVersion1
    Private Shared Sub ProcessSingleMessageVersion1(ByVal abyMsg() As Byte)
        Dim abyEPC() As Byte
        Dim abyBlock() As Byte
        Dim intLength As Integer
        Dim fResult As Boolean
        Dim i As Integer
        Dim pairValue As Pair
        Dim colTags As New Collection

        If abyMsg.Length < 3 Then Exit Sub

        Select Case abyMsg(2)
            Case &HA ' Set Antenna          
                Try
                    m_frmHost.Invoke(s_evSetAntennaReply, New Object() {0, EventArgs.Empty})
                Catch ex As Exception
                End Try

            Case &HEE ' Read Tag ID
                ' Tag-list layout: byte 3 holds the tag count, and each tag is one word-count byte
                ' followed by twice that many EPC bytes. Example: count 1 and word count 6 at
                ' offset 4 copies bytes 5 to 16, and the next block would start at 17.
                If abyMsg(0) = &HF0 AndAlso abyMsg.Length > 3 Then
                    Dim intOffset As Integer = 4
                    Dim intBlockLength As Integer
                    For i = 0 To abyMsg(3) - 1
                        If intOffset >= abyMsg.Length Then Exit For
                        intBlockLength = abyMsg(intOffset) * 2
                        ' A block that would reach the last byte, where the checksum sits, stops
                        ' the scan, so a truncated reply yields only the complete tags before it.
                        If intOffset + intBlockLength >= abyMsg.Length Then Exit For
                        ReDim abyEPC(intBlockLength - 1)
                        ' A zero word count leaves intOffset unchanged, so the same byte is reread
                        ' on later iterations and nothing is added for it.
                        If intBlockLength > 0 Then
                            Array.Copy(abyMsg, intOffset + 1, abyEPC, 0, intBlockLength)
                            colTags.Add(abyEPC)
                            intOffset = intOffset + (intBlockLength + 1)
                        End If
                    Next

                    ' And, not AndAlso, evaluates both tests. This is the one place that checks
                    ' the host and handler before invoking.
                    If Not (m_frmHost Is Nothing) And Not (s_evReadTagIDReply Is Nothing) Then
                        If colTags.Count = 0 Then
                            Try
                                m_frmHost.Invoke(s_evReadTagIDReply, New Object() {"0", EventArgs.Empty})
                            Catch ex As Exception
                            End Try
                        Else
                            For i = 1 To colTags.Count
                                abyEPC = CType(colTags.Item(i), Byte())
                                pairValue = New Pair
                                pairValue.First = abyEPC
                                pairValue.Second = 0

                                Try
                                    m_frmHost.Invoke(s_evReadTagIDReply, New Object() {pairValue, EventArgs.Empty})
                                Catch ex As Exception
                                End Try
                            Next
                        End If
                    End If
                Else
                    ' A failed reply also reports "0", the same payload as an empty tag list, so
                    ' the callback cannot tell the two apart.
                    Try
                        m_frmHost.Invoke(s_evReadTagIDReply, New Object() {"0", EventArgs.Empty})
                    Catch ex As Exception

                    End Try
                End If


            Case &HE7 ' Write EPC
                fResult = abyMsg(0) = &HF0
                Try
                    m_frmHost.Invoke(s_evWriteEPCVersion1Reply, New Object() {fResult, EventArgs.Empty})
                Catch ex As Exception

                End Try

            Case &HEC ' Read Word Block
                ' The block is the frame minus 3 header bytes and 1 checksum byte. For abyMsg(1) =
                ' 6 the frame is 8 bytes, and bytes 3 to 6 give a 4-byte block.
                If abyMsg(0) = &HF0 AndAlso abyMsg(1) >= 2 Then
                    intLength = abyMsg(1) - 2
                    ReDim abyBlock(intLength - 1)
                    Array.Copy(abyMsg, 3, abyBlock, 0, intLength)
                    Try
                        m_frmHost.Invoke(s_evReadWordBlockVersion1Reply, New Object() {abyBlock, EventArgs.Empty})
                    Catch ex As Exception
                    End Try
                Else
                    Try
                        m_frmHost.Invoke(s_evReadWordBlockVersion1Reply, New Object() {"", EventArgs.Empty})
                    Catch ex As Exception
                    End Try
                End If

            Case &HEB ' Write Word Block
                fResult = abyMsg(0) = &HF0
                Try
                    m_frmHost.Invoke(s_evWriteWordBlockVersion1Reply, New Object() {fResult, EventArgs.Empty})
                Catch ex As Exception
                End Try

            Case &H6 ' Get Output Power
                Try
                    ' Byte 4 is read inside the Try, so a reply shorter than 5 bytes raises there
                    ' and is dropped.
                    m_frmHost.Invoke(s_evGetOutputPowerReply, New Object() {CInt(abyMsg(4)), EventArgs.Empty})
                Catch ex As Exception
                End Try

            Case &H4 ' Set Output Power
                fResult = abyMsg(0) = &HF0
                Try
                    m_frmHost.Invoke(s_evSetOutputPowerReply, New Object() {fResult, EventArgs.Empty})
                Catch ex As Exception
                End Try

        End Select
    End Sub


    ' ======================================================================================================
    ' ProcessIncomingVersion2
    Private Shared Sub ProcessIncomingVersion2(ByVal aby() As Byte, ByRef intOffset As Integer)
        Dim abyMsg() As Byte
        Dim intLength As Integer

        If intOffset >= 4 Then
            intLength = aby(1) + 2
        End If
        Do While intOffset >= intLength And intOffset >= 3
            ReDim abyMsg(intLength - 1)
            Array.Copy(aby, abyMsg, intLength) ' use 'intLength' here!
            ProcessSingleMessageVersion2(abyMsg)
            If intOffset >= intLength Then
                Array.Copy(aby, intLength, aby, 0, intOffset - intLength)
                intOffset = intOffset - intLength
            Else
                intOffset = 0
            End If
            If intOffset >= 3 Then
                intLength = aby(1) + 2
            End If
        Loop
    End Sub

    ' ======================================================================================================
    ' ProcessSingleMessageVersion2
    Private Shared Sub ProcessSingleMessageVersion2(ByVal abyMsg() As Byte)
        Static abyEPC() As Byte
        Static byRSSI As Byte
        Static intResult As Integer
        Static abyData() As Byte
        Static pairValue As Pair
        Static fResult As Boolean
        Static intTagCount As Integer

        ' Five bytes is the minimum, because most branches read byte 4. Dispatch below uses byte
        ' 3, which echoes the command code from byte 3 of the request.
        If abyMsg.Length < 5 Then Exit Sub

        Select Case abyMsg(3)
            Case &H74 ' Set Antenna
                Try
                    m_frmHost.Invoke(s_evSetAntennaReply, New Object() {abyMsg(4), EventArgs.Empty})
                Catch ex As Exception
                End Try

            Case &H89 ' Read Tag ID
                ' Three cases follow: a length byte under 9 is ignored, exactly 10 is a tag-count
                ' frame, and anything else is parsed as a single tag.
                If abyMsg(1) < 9 Then
                    ' reply too short, ignored
                ElseIf abyMsg(1) = 10 Then
                    ' Bytes 7 to 10 form a big-endian count. For example, 00 00 01 02 gives 258,
                    ' which is sent as the string "258".
                    intTagCount = CInt((abyMsg(7) * 16777216) + (abyMsg(8) * 65536) + (abyMsg(9) * 256) + abyMsg(10))
                    Try
                        m_frmHost.Invoke(s_evReadTagIDReply, New Object() {CStr(intTagCount), EventArgs.Empty})
                    Catch ex As Exception
                    End Try
                Else
                    ParseVersion2TagIDReply(abyMsg, abyEPC, byRSSI)
                    pairValue = New Pair
                    pairValue.First = abyEPC
                    pairValue.Second = byRSSI
                    Try
                        m_frmHost.Invoke(s_evReadTagIDReply, New Object() {pairValue, EventArgs.Empty})
                    Catch ex As Exception
                    End Try
                End If

            Case &H81 ' Read Tag
                ' Both ByRef arrays are replaced only when the parse succeeds. On failure, the
                ' status in byte 4 is sent as decimal text instead.
                fResult = ParseVersion2ReadDataReply(abyMsg, abyEPC, abyData)
                If fResult Then
                    pairValue = New Pair
                    pairValue.First = abyEPC
                    pairValue.Second = abyData
                    Try
                        m_frmHost.Invoke(s_evReadDataVersion2Reply, New Object() {pairValue, EventArgs.Empty})
                    Catch ex As Exception
                    End Try
                Else
                    Try
                        m_frmHost.Invoke(s_evReadDataVersion2Reply, New Object() {CStr(CInt(abyMsg(4))), EventArgs.Empty})
                    Catch ex As Exception
                    End Try
                End If

            Case &H82 ' Write Tag Data
                ' Bytes 4 and 5 are combined big-endian: &H01 and &H02 give 258.
                fResult = abyMsg(1) > 4
                If fResult Then
                    intResult = CInt(abyMsg(4) * 256 + abyMsg(5))
                    Try
                        m_frmHost.Invoke(s_evWriteDataVersion2Reply, New Object() {intResult, EventArgs.Empty})
                    Catch ex As Exception
                    End Try
                Else
                    Try
                        m_frmHost.Invoke(s_evWriteDataVersion2Reply, New Object() {CStr(CInt(abyMsg(4))), EventArgs.Empty})
                    Catch ex As Exception
                    End Try
                End If

            Case &H77 ' Get Output Power
                Try
                    m_frmHost.Invoke(s_evGetOutputPowerReply, New Object() {CInt(abyMsg(4)), EventArgs.Empty})
                Catch ex As Exception
                End Try

            Case &H76 ' Set Output Power
                ' Success is recognised only when byte 4 equals &H10; any other value is reported
                ' as False.
                fResult = (abyMsg(4) = &H10)
                Try
                    m_frmHost.Invoke(s_evSetOutputPowerReply, New Object() {fResult, EventArgs.Empty})
                Catch ex As Exception
                End Try

            Case &H60 ' Get GPIO P3:P2
                ' Byte 5 is read here, so this branch needs one more byte than the general 5-byte
                ' minimum.
                If abyMsg.Length < 6 Then Exit Sub
                pairValue = New Pair
                pairValue.First = abyMsg(4)
                pairValue.Second = abyMsg(5)
                Try
                    m_frmHost.Invoke(s_evGetGPIOVersion2Reply, New Object() {pairValue, EventArgs.Empty})
                Catch ex As Exception
                End Try

            Case &H61 ' Set GPIO P3:P2
                fResult = (abyMsg(4) = &H10)
                Try
                    m_frmHost.Invoke(s_evSetGPIOVersion2Reply, New Object() {fResult, EventArgs.Empty})
                Catch ex As Exception
                End Try

        End Select
    End Sub

    ' ======================================================================================================
    ' ParseVersion2TagIDReply
    Public Shared Sub ParseVersion2TagIDReply(ByVal abyMsg As Byte(), ByRef abyEPC As Byte(), ByRef byRSSI As Byte)
        Dim intEPCLen As Integer = abyMsg(1) - 7
        ReDim abyEPC(intEPCLen - 1)
        Array.Copy(abyMsg, 7, abyEPC, 0, intEPCLen)
        byRSSI = abyMsg(7 + intEPCLen)
    End Sub

    ' ======================================================================================================
    ' ParseVersion2ReadDataReply
    Public Shared Function ParseVersion2ReadDataReply(ByVal abyMsg() As Byte, ByRef abyEPC() As Byte, ByRef abyData() As Byte) As Boolean
        If abyMsg.Length < 8 Then Return False
        If abyMsg(0) <> &HA0 Then Return False
        ' A length byte of 4 marks a reply without tag data, which is reported as a failure.
        If abyMsg(1) = 4 Then Return False ' no tag

        Dim intResult, intMemoryBlockLenInBytes, intEPCLenInBytes As Integer

        intMemoryBlockLenInBytes = CInt(abyMsg(6))
        If 7 + intMemoryBlockLenInBytes >= abyMsg.Length Then Return False
        intResult = CInt(abyMsg(7 + intMemoryBlockLenInBytes))
        intEPCLenInBytes = intMemoryBlockLenInBytes - intResult - 4
        ' A negative EPC length or a copy range past the end of the message rejects the reply
        ' before any array is allocated.
        If intEPCLenInBytes < 0 OrElse 9 + intEPCLenInBytes + 2 + intResult > abyMsg.Length Then Return False
        ReDim abyEPC(intEPCLenInBytes - 1)
        ReDim abyData(intResult - 1)

        Array.Copy(abyMsg, 9, abyEPC, 0, intEPCLenInBytes)
        Array.Copy(abyMsg, 9 + intEPCLenInBytes + 2, abyData, 0, intResult) ' skip all else including CRC
        Return True
    End Function

    ' ======================================================================================================
    ' ProcessIncomingVersion3
    Public Shared Function ProcessIncomingVersion3(ByVal aby() As Byte, ByRef intOffset As Integer) As Integer
        Dim intLength As Integer

        ' Loop while all the data has not been processed
        Do While (aby(0) <> &HA0 And intOffset > aby(0)) Or (intOffset > 2 AndAlso (aby(0) = &HA0 And intOffset >= aby(1) + 2))
            If aby(0) = &HA0 Then
                intLength = aby(1) + 2 ' For type A0, second byte represents length
            Else
                intLength = aby(0) + 1 ' For other types, first byte represents length
            End If

            Dim abyMsg(intLength) As Byte
            Array.Copy(aby, 0, abyMsg, 0, intLength)
            ' Frames starting &HA0 are passed on but return at once in
            ' ProcessSingleMessageVersion3, so here they are only removed from the buffer.
            ProcessSingleMessageVersion3(abyMsg)

            ' When the frame used the whole buffer, the count drops to 0 and the loop ends without
            ' reading stale bytes at the front.
            If intOffset > intLength Then
                Array.Copy(aby, intLength, aby, 0, intOffset - intLength)
                intOffset = intOffset - intLength
            Else
                intOffset = 0
                Exit Do
            End If
        Loop
    End Function


    ' ======================================================================================================
    ' ProcessSingleMessageVersion3
    Public Shared Sub ProcessSingleMessageVersion3(ByVal abyMsg() As Byte)
        Dim intMsgLength As Integer = abyMsg(0) + 1
        Static byResultCode As Byte
        Dim byParamSize As Byte
        Static abyEPC() As Byte
        Dim byRSSI As Byte
        Static pairValue As Pair
        Static tripletError As Triplet
        Static s_intDataLen As Integer
        Static s_byPCandEPCandData() As Byte

        ' Determine command 'result' code to know what the reader is returning
        If abyMsg(0) = &HA0 Then
            Exit Sub
        End If

        ' Four bytes are needed to reach the status byte, and the array must hold the full length
        ' declared in byte 0.
        If intMsgLength < 4 OrElse abyMsg.Length < intMsgLength Then Exit Sub

        byResultCode = abyMsg(3)

        byParamSize = abyMsg(2)

        ' Value 1 matches the inventory command placed in byte 2 by CreateReadTagIDMsg. All other
        ' command echoes are handled in the Else branch.
        If byParamSize = 1 Then
            Select Case byResultCode
                Case ERROR_VER3_MORE_DATA_WAITING ' Tag data from inventory
                    ' Tag frame: byte 6 is the EPC length, the EPC starts at 7, and the RSSI
                    ' follows it. For a 12-byte EPC the RSSI is at 19, so the frame must be at
                    ' least 20 bytes.
                    If intMsgLength <= 7 OrElse 7 + abyMsg(6) >= intMsgLength Then Exit Sub
                    s_intInventoryTagCount += 1
                    ParseVersion3TagIDReply(abyMsg, abyEPC, byRSSI)
                    pairValue = New Pair
                    pairValue.First = abyEPC
                    pairValue.Second = byRSSI
                    Try
                        m_frmHost.Invoke(s_evReadTagIDReply, New Object() {pairValue, EventArgs.Empty})
                    Catch ex As Exception
                    End Try

                ' Status 1 ends the inventory, and the total since the request was built is sent
                ' as a string, for example "5".
                Case ERROR_VER3_INVENTORY_SUCCESS ' Inventory finished
                    Try
                        m_frmHost.Invoke(s_evReadTagIDReply, New Object() {CStr(s_intInventoryTagCount), EventArgs.Empty})
                    Catch ex As Exception
                    End Try

                ' Any other inventory status, such as 2, reaches the general-error callback as a
                ' Triplet carrying 1, 2 and "Inventory timeout".
                Case Else
                    tripletError = New Triplet
                    tripletError.First = abyMsg(2)
                    tripletError.Second = abyMsg(3)
                    tripletError.Third = GetVersion3ErrorMsg(abyMsg(3))
                    Try
                        m_frmHost.Invoke(s_evVersion3GeneralError, New Object() {tripletError, EventArgs.Empty})
                    Catch ex As Exception
                    End Try
            End Select
        Else
            Select Case byParamSize
                Case &HC ' Set EAS                   
                    If byResultCode = ERROR_VER3_OPERATION_SUCCESS Then
                        Try
                            m_frmHost.Invoke(s_evSetEASVersion3Reply, New Object() {"", EventArgs.Empty})
                        Catch ex As Exception
                        End Try
                    Else
                        tripletError = New Triplet
                        tripletError.First = abyMsg(2)
                        tripletError.Second = abyMsg(3)
                        tripletError.Third = GetVersion3ErrorMsg(abyMsg(3))
                        Try
                            m_frmHost.Invoke(s_evVersion3GeneralError, New Object() {tripletError, EventArgs.Empty})
                        Catch ex As Exception
                        End Try
                    End If

                ' Get EAS maps status 0 to True and status &HFB to False, so the callback gets a
                ' Boolean. Other statuses go to the general-error callback.
                Case &HD ' Get EAS
                    Select Case byResultCode
                        Case ERROR_VER3_OPERATION_SUCCESS
                            Try
                                m_frmHost.Invoke(s_evGetEASVersion3Reply, New Object() {True, EventArgs.Empty})
                            Catch ex As Exception
                            End Try

                        Case ERROR_VER3_NO_TAG_DETECTED
                            Try
                                m_frmHost.Invoke(s_evGetEASVersion3Reply, New Object() {False, EventArgs.Empty})
                            Catch ex As Exception
                            End Try
                        Case Else
                            tripletError = New Triplet
                            tripletError.First = abyMsg(2)
                            tripletError.Second = abyMsg(3)
                            tripletError.Third = GetVersion3ErrorMsg(abyMsg(3))
                            Try
                                m_frmHost.Invoke(s_evVersion3GeneralError, New Object() {tripletError, EventArgs.Empty})
                            Catch ex As Exception
                            End Try
                    End Select

                Case &H21 ' Get Info
                    ' The highest index read below is 15, so shorter replies are ignored without a
                    ' callback.
                    If intMsgLength <= 15 Then Exit Sub
                    Debug.Print("Main Version" + vbTab + ": " + CStr(abyMsg(4)))
                    Debug.Print("Sub Version " + vbTab + ": " + CStr(abyMsg(5)))
                    Debug.Print("Reader Type " + vbTab + ": " + CStr(abyMsg(6)))
                    Debug.Print("TR Type     " + vbTab + ": " + CStr(abyMsg(7)))
                    Debug.Print("DMax Freq   " + vbTab + ": " + CStr(abyMsg(8)))
                    Debug.Print("DMin Freq   " + vbTab + ": " + CStr(abyMsg(9)))
                    Debug.Print("Power       " + vbTab + ": " + CStr(abyMsg(10)))
                    Debug.Print("Scantime    " + vbTab + ": " + CStr(abyMsg(11)))
                    Debug.Print("Ant         " + vbTab + ": " + CStr(abyMsg(12)))
                    Debug.Print("Check Ant   " + vbTab + ": " + CStr(abyMsg(15)))
                    ' Bytes 10 and 12 go to the power callback as a Pair, so its version-3 payload
                    ' differs from the Integer sent for versions 1 and 2.
                    pairValue = New Pair
                    pairValue.First = abyMsg(10) ' Power
                    pairValue.Second = abyMsg(12) 'Antenna
                    Try
                        m_frmHost.Invoke(s_evGetOutputPowerReply, New Object() {pairValue, EventArgs.Empty})
                    Catch ex As Exception
                    End Try

                Case &H2F ' Set Output Power
                    If byResultCode = ERROR_VER3_OPERATION_SUCCESS Then
                        Try
                            m_frmHost.Invoke(s_evSetOutputPowerReply, New Object() {True, EventArgs.Empty})
                        Catch ex As Exception
                        End Try
                    Else
                        tripletError = New Triplet
                        tripletError.First = abyMsg(2)
                        tripletError.Second = abyMsg(3)
                        tripletError.Third = GetVersion3ErrorMsg(abyMsg(3))
                        Try
                            m_frmHost.Invoke(s_evVersion3GeneralError, New Object() {tripletError, EventArgs.Empty})
                        Catch ex As Exception
                        End Try
                    End If


                Case &H3F ' Set Antenna Multiplex
                    If byResultCode = ERROR_VER3_OPERATION_SUCCESS Then
                        Try
                            m_frmHost.Invoke(s_evSetAntennaMultiplexVersion3Reply, New Object() {True, EventArgs.Empty})
                        Catch ex As Exception
                        End Try
                    Else
                        tripletError = New Triplet
                        tripletError.First = abyMsg(2)
                        tripletError.Second = abyMsg(3)
                        tripletError.Third = GetVersion3ErrorMsg(abyMsg(3))
                        Try
                            m_frmHost.Invoke(s_evVersion3GeneralError, New Object() {tripletError, EventArgs.Empty})
                        Catch ex As Exception
                        End Try
                    End If

                Case &H4 ' Write EPC
                    If byResultCode = ERROR_VER3_OPERATION_SUCCESS Then
                        Try
                            m_frmHost.Invoke(s_evWriteEPCVersion3Reply, New Object() {"", EventArgs.Empty})
                        Catch ex As Exception
                        End Try
                    Else
                        tripletError = New Triplet
                        tripletError.First = abyMsg(2)
                        tripletError.Second = abyMsg(3)
                        tripletError.Third = GetVersion3ErrorMsg(abyMsg(3))
                        Try
                            m_frmHost.Invoke(s_evVersion3GeneralError, New Object() {tripletError, EventArgs.Empty})
                        Catch ex As Exception
                        End Try
                    End If

                Case &H2 ' Read Data
                    If byResultCode = ERROR_VER3_OPERATION_SUCCESS Then
                        ' The data is the frame minus 4 header bytes and 2 CRC bytes. With
                        ' abyMsg(0) = 17 the frame is 18 bytes, and bytes 4 to 15 give 12 data
                        ' bytes.
                        s_intDataLen = CInt(abyMsg(0)) - 5 ' First byte -5 = length 
                        If s_intDataLen < 0 Then Exit Sub
                        ' A length of zero produces an empty array, which is still passed to the
                        ' callback.
                        s_byPCandEPCandData = New Byte(s_intDataLen - 1) {}
                        Array.Copy(abyMsg, 4, s_byPCandEPCandData, 0, s_intDataLen)
                        Try
                            m_frmHost.Invoke(s_evReadDataVersion3Reply, New Object() {s_byPCandEPCandData, EventArgs.Empty})
                        Catch ex As Exception
                        End Try
                    Else
                        tripletError = New Triplet
                        tripletError.First = abyMsg(2)
                        tripletError.Second = abyMsg(3)
                        tripletError.Third = GetVersion3ErrorMsg(abyMsg(3))
                        Try
                            m_frmHost.Invoke(s_evVersion3GeneralError, New Object() {tripletError, EventArgs.Empty})
                        Catch ex As Exception
                        End Try
                    End If

                Case &H3 ' Write Data
                    If byResultCode = ERROR_VER3_OPERATION_SUCCESS Then
                        Try
                            m_frmHost.Invoke(s_evWriteDataVersion3Reply, New Object() {"", EventArgs.Empty})
                        Catch ex As Exception
                        End Try
                    Else
                        tripletError = New Triplet
                        tripletError.First = abyMsg(2)
                        tripletError.Second = abyMsg(3)
                        tripletError.Third = GetVersion3ErrorMsg(abyMsg(3))
                        Try
                            m_frmHost.Invoke(s_evVersion3GeneralError, New Object() {tripletError, EventArgs.Empty})
                        Catch ex As Exception
                        End Try
                    End If
            End Select
        End If
    End Sub

    ' ======================================================================================================
    ' ParseVersion3TagIDReply
    Public Shared Sub ParseVersion3TagIDReply(ByVal abyMsg As Byte(), ByRef abyEPC As Byte(), ByRef byRSSI As Byte)
        Dim intEPCLen As Integer = abyMsg(6)
        ReDim abyEPC(intEPCLen - 1)
        Array.Copy(abyMsg, 7, abyEPC, 0, intEPCLen)
        byRSSI = abyMsg(7 + intEPCLen)
    End Sub

    ' ======================================================================================================
    ' CRC16
    Public Shared Sub CRC16(ByVal aby() As Byte, ByVal intLen As Integer, ByRef byLow As Byte, ByRef byHigh As Byte)
        Dim u16Crc As UShort = CRC16(aby, intLen)
        byLow = CByte(u16Crc And &HFF)
        byHigh = CByte(u16Crc >> 8)
    End Sub

    ' ======================================================================================================
    ' CRC16
    Public Shared Function CRC16(ByVal aby() As Byte, ByVal intLen As Integer) As UShort
        Dim i As Integer
        Dim j As Integer
        Dim u16Crc As UShort = &HFFFF

        For i = 0 To intLen - 1
            u16Crc = u16Crc Xor aby(i)
            For j = 0 To 7
                If (u16Crc And &H1) Then
                    u16Crc = u16Crc >> 1
                    ' Xor with the Integer literal yields an Integer, so CType brings the value
                    ' back to UShort before it is stored.
                    u16Crc = CType(u16Crc Xor &H8408, UShort)
                Else
                    u16Crc = u16Crc >> 1
                End If
            Next
        Next

        Return u16Crc
    End Function

    ' ======================================================================================================
    ' GetVersion3ErrorMsg
    Public Shared Function GetVersion3ErrorMsg(ByVal byStatus As Byte, Optional ByRef fSuccess As Boolean = False)
        fSuccess = False

        Select Case byStatus
            Case ERROR_VER3_OPERATION_SUCCESS
                fSuccess = True
                Return "Success"

            Case ERROR_VER3_INVENTORY_SUCCESS ' Note that command coming back is NOT a result code
                fSuccess = True
                Return "Success"

            Case ERROR_VER3_INVENTORY_TIMEOUT
                Return "Inventory timeout"

            Case ERROR_VER3_MORE_DATA_WAITING
                Return "Inventory more data waiting"

            Case ERROR_VER3_READER_MEMORY_FULL
                Return "Inventory memory full"

            Case ERROR_VER3_INVALID_ACCESS_PWD
                Return "Invalid access password"

            Case ERROR_VER3_TAG_KILL_FAILED
                Return "Unable to kill tag due to invalid kill password or poor communication with tag"

            Case ERROR_VER3_ZERO_KILL_PWD
                Return "Kill password cannot be zero"

            Case ERROR_VER3_CMD_NOT_SUPPORTED
                Return "G2 command not supported"

            Case ERROR_VER3_ZERO_ACCESS_PWD
                Return "Access password cannot be zero"

            Case ERROR_VER3_FAIL_ENABLE_READ_PROTECT
                Return "Unable to enable lock a tag with read protection"

            Case ERROR_VER3_FAIL_TO_UNLOCK_TAG
                Return "Tag is already unlocked or tag does not support locking"

            Case ERROR_VER3_FAIL_TO_WRITE_DATA
                Return "Failed to write because some target bytes are locked"

            Case ERROR_VER3_FAIL_TO_PERFORM_LOCK
                Return "Failed to perform lock operation on tag"

            Case ERROR_VER3_TAG_IS_LOCKED
                Return "The target tag is already locked"

            Case ERROR_VER3_FAIL_TO_STORE_PARA
                Return "Failed to store some or all of the reader parameter"

            Case ERROR_VER3_FAIL_TO_SET_POWER
                Return "Failed to set the RF power of the reader"

            Case ERROR_VER3_TAG_INVENTORY_COMPLETED
                fSuccess = True
                Return "Inventory completed"

            Case ERROR_VER3_TAG_INVENTORY_NOT_COMPLETED
                Return "Inventory not completed within predefined inventory time"

            Case ERROR_VER3_TAG_INVENTORY_PENDING
                Return "Reader unable to respond all data in a single frame."

            Case ERROR_VER3_TAG_INVENTORY_RUN_OUT_OF_SPACE
                Return "Reader out of memory due to large number of tags"

            Case ERROR_VER3_SET_EAS_FAILED
                Return "Unable to set EAS status due to zero access password or EAS not supported on tag"

            Case ERROR_VER3_CUSTOMIZED_CMD_FAILED
                Return "Failed to execute customized tag command"

            Case ERROR_VER3_G2_TAG_INVENTORY_COMPLETED
                fSuccess = True
                Return "Inventory completed. Reader will not deliver statistics packet"

            Case ERROR_VER3_REALTIME_INVENTORY_NO_TAG
                Return "No tag detected, reader will upload hearbeat data"

            Case ERROR_VER3_ANTENNA_CONNECTION_FAILURE
                Return "Antenna connection error"

            Case ERROR_VER3_CMD_EXECUTION_ERROR
                Return "Command execution error"

            Case ERROR_VER3_POOR_COMMUNICATION
                Return "Poor communication betwen reader and tag"

            Case ERROR_VER3_NO_TAG_DETECTED
                Return "No tag detected"

            Case ERROR_VER3_TAG_ERROR
                Return "Tag Error"

            Case ERROR_VER3_INVALID_LENGTH
                Return "Command with invalid length"

            Case ERROR_VER3_INVALID_FRAME
                Return "Invalid command frame, command code or CRC error"

            Case ERROR_VER3_INVALID_PARA
                Return "Unrecognized paramters in command frame"

            Case Else
                Return "Invalid status code."
        End Select
    End Function 'GetVersion3ErrorMsg



End Class
