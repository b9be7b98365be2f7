Imports System.Text
Imports System.Web.UI

''' <summary>
''' The rules that every job rests on: frame checks, reply framing and parsing, hex and ASCII.
''' </summary>
Public Class ProtocolTests

    <Fact>
    Public Sub Version2ChecksumIsTheTwosComplementOfTheByteSum()
        ' This selects version 2 framing without any link, so the message builders and the parser
        ' can be called directly.
        ReaderModule.SetConnectivityTCP(2, Nothing)
        ' A0 0C FF 82, password 00000000, bank 3, word 0, 1 word: 1234. The bytes sum to 277h, so
        ' the checksum is 100h - 77h = 89h.
        Assert.Equal(New Byte() {&HA0, &HC, &HFF, &H82, 0, 0, 0, 0, 3, 0, 1, &H12, &H34, &H89},
                     ReaderModule.CreateVersion2WriteTagDataMsg({0, 0, 0, 0}, 3, 0, {&H12, &H34}))
        ' With 12BD the bytes sum to 300h: the checksum is 0.
        Assert.Equal(0, ReaderModule.CreateVersion2WriteTagDataMsg({0, 0, 0, 0}, 3, 0, {&H12, &HBD}).Last())
    End Sub

    <Fact>
    Public Sub Version3CRC16IsReflected8408FromFFFFLowByteFirst()
        ' The check value of this CRC over "123456789".
        Assert.Equal(CUShort(&H6F91), ReaderModule.CRC16(Encoding.ASCII.GetBytes("123456789"), 9))
        ' The frame starts with 4, the count of bytes that follow it.
        Assert.Equal(New Byte() {4, &HFF, &H21, &H19, &H95}, ReaderModule.CreateVersion3GetReaderInfo())
    End Sub

    <Theory>
    <InlineData(1, "F006EE01011234D4", "F0A67F72D57F0309")>
    <InlineData(2, "A009FF8900080012345031", "A06E662B0B337BC9B07127")>
    <InlineData(3, "0B0001030001021234504E29", "0B000103000102ABCD500294")>
    Public Sub ReplySplitOverTwoReadsAndTwoRepliesInOneReadAreTakenApart(ByVal intVersion As Integer, ByVal strFirst As String, ByVal strSecond As String)
        Using ui As New Session()
            Dim lstEPCs As New List(Of String)
            ' The sender passed to the handler is a Pair whose First is the EPC bytes, shown here
            ' as hex.
            ReaderModule.SetReadTagIDEventHandler(New EventHandler(Sub(s, e) lstEPCs.Add(ui.Form.ByteArrayToHex(CType(CType(s, Pair).First, Byte())))))
            ReaderModule.SetConnectivityTCP(intVersion, Nothing)
            Dim abyFirst() As Byte = ui.Form.HexStringToByteArray(strFirst)
            ' The rest of the first reply, from its fourth byte on, arrives in the same read as
            ' the whole second reply.
            Dim abyRest() As Byte = abyFirst.Skip(3).Concat(ui.Form.HexStringToByteArray(strSecond)).ToArray()
            Dim abyBuffer(1023) As Byte

            Array.Copy(abyFirst, abyBuffer, 3)
            ' With only three bytes received, no reply is complete and none is reported; the
            ' returned offset is where the next bytes must be appended.
            Dim intOffset As Integer = ReaderModule.ProcessIncoming(abyBuffer, 3, 3)
            Assert.Empty(lstEPCs)
            abyRest.CopyTo(abyBuffer, intOffset)
            intOffset = ReaderModule.ProcessIncoming(abyBuffer, intOffset + abyRest.Length, abyRest.Length)
            Assert.Equal({"1234", "abcd"}, lstEPCs)
            ' A returned offset of 0 means no partial frame is left in the buffer.
            Assert.Equal(0, intOffset)
        End Using
    End Sub

    <Fact>
    Public Sub Version3ErrorRepliesShowTheirText()
        Using ui As New Session()
            ReaderModule.SetConnectivityTCP(3, Nothing)
            For Each strReply As String In {"050001FBF23D", "050002FC2563", "05000C199649"}
                Dim aby() As Byte = ui.Form.HexStringToByteArray(strReply)
                ReaderModule.ProcessIncoming(aby, aby.Length, aby.Length)
            Next
            ' The error boxes appear asynchronously, so the test waits until all three are shown.
            Assert.True(ui.WaitFor(Function() ui.Boxes.Count = 3))
            Assert.Equal({"Error: No tag detected", "Error: Tag Error", "Error: Unable to set EAS status due to zero access password or EAS not supported on tag"}, ui.Boxes)
        End Using
    End Sub

    <Fact>
    Public Sub Version2ReadDataReplyTooShortForItsDataIsAFailure()
        Using ui As New Session()
            ReaderModule.SetConnectivityTCP(2, Nothing)
            ' The data length (14h) runs past the frame; then a read length (9) longer than the data.
            For Each strReply As String In {"A00CFF8100011430001234000049", "A00EFF8100010630001234567809007E"}
                Dim aby() As Byte = ui.Form.HexStringToByteArray(strReply)
                ' The parser itself returns False; the loop then checks that the full receive path
                ' shows the failure and lists nothing.
                Assert.False(ReaderModule.ParseVersion2ReadDataReply(aby, Nothing, Nothing))
                ui.Boxes.Clear()
                ReaderModule.ProcessIncoming(aby, aby.Length, aby.Length)
                Assert.True(ui.WaitForBox("Read Data: ERROR: Failed to read data from tag."))
                Assert.Equal("0", ui.Form.lblVersion2ReadDataCount.Text)
                Assert.Empty(ui.Form.lvReadDataResult.Items)
            Next
        End Using
    End Sub

    <Fact>
    Public Sub HexIsReadTwoDigitsAByteAndPaddedOnTheLeftToWholeWords()
        Using frm As New MainForm()
            ' An odd digit count gets a leading zero, so "ABC" is read as 0ABC and gives 0A BC.
            Assert.Equal(New Byte() {&HA, &HBC}, frm.HexStringToWordAlignByteArray("ABC"))
            ' The spaces are trimmed and "12345" gives 01 23 45, three bytes; one zero byte pads
            ' this to two whole words.
            Assert.Equal(New Byte() {0, 1, &H23, &H45}, frm.HexStringToWordAlignByteArray(" 12345 "))
            Assert.Empty(frm.HexStringToWordAlignByteArray(""))
            Assert.Equal(New Byte() {0, &HA, &HBC, &HDE}, frm.HexStringToWordAlignByteArray("ABCDE"))
            ' Without word alignment, "ABCDE" stays at three bytes.
            Assert.Equal(New Byte() {&HA, &HBC, &HDE}, frm.HexStringToByteArray("ABCDE"))
            Assert.ThrowsAny(Of Exception)(Function() frm.HexStringToWordAlignByteArray("XY"))
        End Using
    End Sub

    <Fact>
    Public Sub ASCIIDisplaySkipsLeadingZerosAndKeepsEachPosition()
        Using frm As New MainForm()
            ' The leading zero is skipped, and after that each byte keeps a character position, so
            ' byte 1 shows as a null character.
            Assert.Equal("A" & vbNullChar & "B", frm.ByteArrayToASCII({0, &H41, 1, &H42}))
            Assert.Equal("", frm.ByteArrayToASCII({0, 0}))
            Assert.Equal("", frm.ByteArrayToASCII({}))
            ' The hex output uses two lowercase digits for each byte.
            Assert.Equal("0aff", frm.ByteArrayToHex({&HA, &HFF}))
        End Using
    End Sub

End Class
