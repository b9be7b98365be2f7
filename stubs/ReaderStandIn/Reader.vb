' Stand-in for a UHF RFID reader: its state (tags in the field, output power, antennas, GPIO) and
' its answer to each command frame of versions 1, 2 and 3 of the protocol, each field where the
' program reads it. The stand-in has no radio: every tag answers on the current antenna at one
' signal strength.

Public Module Reader
    Public ReadOnly Tags As New List(Of Tag)

    Private s_byPower As Byte = 30
    Private s_byAntennaMask As Byte = 1
    ' Output 4 is wired back to input 2, as with a loop-back plug; input 1 reads low.
    Private s_byGPIO4 As Byte = 0
    Private ReadOnly s_lock As New Object

    Private Const RSSI As Byte = &H50

    ' Version 1: a reply starts with F0h, a refusal with F4h and the stand-in's error code.
    Private Const V1_ANSWER As Byte = &HF0
    Private Const V1_REFUSED As Byte = &HF4
    Private Const V1_ERROR_FRAME As Byte = &H1
    Private Const V1_ERROR_NO_TAG As Byte = &H2
    Private Const V1_ERROR_MEMORY As Byte = &H3

    ' Version 2: 10h is success; the others are the stand-in's own error codes.
    Private Const V2_SUCCESS As Byte = &H10
    Private Const V2_ERROR_FRAME As Byte = &H11
    Private Const V2_ERROR_NO_TAG As Byte = &H36
    Private Const V2_ERROR_MEMORY As Byte = &H37

    ' Version 3 status codes.
    Private Const V3_SUCCESS As Byte = &H0
    Private Const V3_INVENTORY_DONE As Byte = &H1
    Private Const V3_MORE_DATA As Byte = &H3
    Private Const V3_NO_TAG As Byte = &HFB
    Private Const V3_TAG_ERROR As Byte = &HFC
    Private Const V3_INVALID_FRAME As Byte = &HFE

    ''' <summary>
    ''' The replies to one whole frame, in the order they are sent.
    ''' </summary>
    Public Function Answer(ByVal abyFrame() As Byte) As List(Of Byte())
        SyncLock s_lock
            Dim intVersion As Integer = 3
            If abyFrame(0) = &H40 Then intVersion = 1
            If abyFrame(0) = &HA0 Then intVersion = 2
            Console.WriteLine("v{0} in  {1}", intVersion, BytesToHex(abyFrame))
            Dim lstReplies As New List(Of Byte())
            If abyFrame.Length < 4 Then
                Console.WriteLine("v{0} frame too short, not answered", intVersion)
                Return lstReplies
            End If
            Try
                Select Case intVersion
                    Case 1 : lstReplies = AnswerVersion1(abyFrame)
                    Case 2 : lstReplies = AnswerVersion2(abyFrame)
                    Case 3 : lstReplies = AnswerVersion3(abyFrame)
                End Select
            Catch ex As Exception When TypeOf ex Is IndexOutOfRangeException OrElse TypeOf ex Is ArgumentException OrElse TypeOf ex Is OverflowException
                ' The frame is too short for what its command says it holds.
                lstReplies = Refuse(intVersion, abyFrame)
            End Try
            For Each abyReply As Byte() In lstReplies
                Console.WriteLine("v{0} out {1}", intVersion, BytesToHex(abyReply))
            Next
            Return lstReplies
        End SyncLock
    End Function

    ' ==================================================================================== Version 1
    ' 40h, length of the rest, command, parameters, checksum.
    Private Function AnswerVersion1(ByVal f() As Byte) As List(Of Byte())
        Dim byCmd As Byte = f(2)
        If Checksum(f, f.Length - 1) <> f(f.Length - 1) Then Return Refuse(1, f)
        Dim intEPC As Integer = f(3) * 2
        Dim tag As Tag
        Select Case byCmd
            Case &HA ' Set antenna: one bit per antenna
                s_byAntennaMask = f(3)
                Return One(FrameVersion1(V1_ANSWER, byCmd, {}))

            Case &HEE ' Read tag ID: the count, then each EPC after its length in words
                Dim lstData As New List(Of Byte) From {CByte(Tags.Count)}
                For Each tag In Tags
                    lstData.Add(CByte(tag.EPC().Length \ 2))
                    lstData.AddRange(tag.EPC())
                Next
                Return One(FrameVersion1(V1_ANSWER, byCmd, lstData.ToArray()))

            Case &HE7 ' Write EPC: length in words, EPC, password; to the first tag in the field
                If Tags.Count = 0 Then Return One(FrameVersion1(V1_REFUSED, byCmd, {V1_ERROR_NO_TAG}))
                If Not Tags(0).SetEPC(Slice(f, 4, intEPC)) Then Return One(FrameVersion1(V1_REFUSED, byCmd, {V1_ERROR_MEMORY}))
                Return One(FrameVersion1(V1_ANSWER, byCmd, {}))

            Case &HEC ' Read word block: EPC length in words, EPC, bank, start, words, password
                tag = FindTag(Slice(f, 4, intEPC))
                If tag Is Nothing Then Return One(FrameVersion1(V1_REFUSED, byCmd, {V1_ERROR_NO_TAG}))
                Dim abyData() As Byte = tag.Read(f(4 + intEPC), f(5 + intEPC), f(6 + intEPC))
                If abyData Is Nothing Then Return One(FrameVersion1(V1_REFUSED, byCmd, {V1_ERROR_MEMORY}))
                Return One(FrameVersion1(V1_ANSWER, byCmd, abyData))

            Case &HEB ' Write word block: EPC length in words, EPC, bank, start, data words, data, password
                tag = FindTag(Slice(f, 4, intEPC))
                If tag Is Nothing Then Return One(FrameVersion1(V1_REFUSED, byCmd, {V1_ERROR_NO_TAG}))
                If Not tag.Write(f(4 + intEPC), f(5 + intEPC), Slice(f, 7 + intEPC, f(6 + intEPC) * 2)) Then
                    Return One(FrameVersion1(V1_REFUSED, byCmd, {V1_ERROR_MEMORY}))
                End If
                Return One(FrameVersion1(V1_ANSWER, byCmd, {}))

            Case &H6 ' Get output power: status, power
                Return One(FrameVersion1(V1_ANSWER, byCmd, {0, s_byPower}))

            Case &H4 ' Set output power
                s_byPower = f(3)
                Return One(FrameVersion1(V1_ANSWER, byCmd, {}))

            Case &H3 ' Set GPIO 4
                s_byGPIO4 = f(3)
                Return One(FrameVersion1(V1_ANSWER, byCmd, {}))
        End Select
        Return Refuse(1, f)
    End Function

    ' ==================================================================================== Version 2
    ' A0h, length of the rest, address, command, parameters, checksum.
    Private Function AnswerVersion2(ByVal f() As Byte) As List(Of Byte())
        Dim byAddress As Byte = f(2)
        Dim byCmd As Byte = f(3)
        If Checksum(f, f.Length - 1) <> f(f.Length - 1) Then Return Refuse(2, f)
        Dim lstReplies As New List(Of Byte())
        Select Case byCmd
            Case &H74 ' Set antenna: its index from 0
                s_byAntennaMask = CByte(1 << f(4))
                Return One(FrameVersion2(byAddress, byCmd, {V2_SUCCESS}))

            Case &H89 ' Read tag ID: one frame a tag (antenna, PC, EPC, RSSI), then the round's end
                For Each tag As Tag In Tags
                    lstReplies.Add(FrameVersion2(byAddress, byCmd, Join({AntennaIndex()}, Slice(tag.PCAndCRC(), 0, 2), tag.EPC(), {RSSI})))
                Next
                ' Antenna, read rate (2 bytes), tags read (4 bytes)
                lstReplies.Add(FrameVersion2(byAddress, byCmd, {AntennaIndex(), 0, CByte(Tags.Count), 0, 0, 0, CByte(Tags.Count)}))
                Return lstReplies

            Case &H81 ' Read data: bank, start, words; one frame for each tag that holds them
                Dim lstRead As New List(Of Tag)
                For Each tag As Tag In Tags
                    If tag.Read(f(4), f(5), f(6)) IsNot Nothing Then lstRead.Add(tag)
                Next
                If lstRead.Count = 0 Then Return One(FrameVersion2(byAddress, byCmd, {V2_ERROR_NO_TAG}))
                For Each tag As Tag In lstRead
                    lstReplies.Add(FrameVersion2(byAddress, byCmd, TagData(lstRead.Count, tag, tag.Read(f(4), f(5), f(6)))))
                Next
                Return lstReplies

            Case &H82 ' Write data: password, bank, start, words, data; to the first tag in the field
                If Tags.Count = 0 Then Return One(FrameVersion2(byAddress, byCmd, {V2_ERROR_NO_TAG}))
                If Not Tags(0).Write(f(8), f(9), Slice(f, 11, f(10) * 2)) Then
                    Return One(FrameVersion2(byAddress, byCmd, {V2_ERROR_MEMORY}))
                End If
                Return One(FrameVersion2(byAddress, byCmd, TagData(1, Tags(0), {V2_SUCCESS})))

            Case &H77 ' Get output power
                Return One(FrameVersion2(byAddress, byCmd, {s_byPower}))

            Case &H76 ' Set output power
                s_byPower = f(4)
                Return One(FrameVersion2(byAddress, byCmd, {V2_SUCCESS}))

            Case &H60 ' Get GPIO: inputs 1 and 2
                Return One(FrameVersion2(byAddress, byCmd, {0, s_byGPIO4}))

            Case &H61 ' Set GPIO: output, level; only output 4 exists
                If f(4) <> 4 Then Return One(FrameVersion2(byAddress, byCmd, {V2_ERROR_FRAME}))
                s_byGPIO4 = f(5)
                Return One(FrameVersion2(byAddress, byCmd, {V2_SUCCESS}))
        End Select
        Return Refuse(2, f)
    End Function

    ''' <summary>
    ''' Tag count (2 bytes), length of what follows up to the data, PC, EPC, CRC, then abyTail
    ''' with its length, the antenna and the count of operations after it.
    ''' </summary>
    Private Function TagData(ByVal intCount As Integer, ByVal tag As Tag, ByVal abyTail() As Byte) As Byte()
        Dim abyPCAndCRC() As Byte = tag.PCAndCRC()
        Dim abyEPC() As Byte = tag.EPC()
        Return Join({CByte(intCount >> 8), CByte(intCount And &HFF), CByte(4 + abyEPC.Length + abyTail.Length)}, _
            Slice(abyPCAndCRC, 0, 2), abyEPC, Slice(abyPCAndCRC, 2, 2), abyTail, {CByte(abyTail.Length), AntennaIndex(), 1})
    End Function

    ' ==================================================================================== Version 3
    ' Length of the rest, address, command, parameters, CRC-16 (low byte first).
    Private Function AnswerVersion3(ByVal f() As Byte) As List(Of Byte())
        Dim byAddress As Byte = f(1)
        Dim byCmd As Byte = f(2)
        Dim intCRC As Integer = CRC16(f, f.Length - 2)
        If f(f.Length - 2) <> (intCRC And &HFF) OrElse f(f.Length - 1) <> (intCRC >> 8) Then Return Refuse(3, f)
        Dim lstReplies As New List(Of Byte())
        Dim tag As Tag
        Select Case byCmd
            Case &H1 ' Inventory: one frame a tag (antenna, count, EPC length, EPC, RSSI), then the end
                For Each tag In Tags
                    lstReplies.Add(FrameVersion3(byAddress, byCmd, V3_MORE_DATA, Join({AntennaIndex(), 1, CByte(tag.EPC().Length)}, tag.EPC(), {RSSI})))
                Next
                lstReplies.Add(FrameVersion3(byAddress, byCmd, V3_INVENTORY_DONE, {AntennaIndex(), CByte(Tags.Count)}))
                Return lstReplies

            Case &H21 ' Reader info: version (2 bytes), type, protocols, highest and lowest
                ' frequency, power, scan time, antennas, then three bytes the stand-in leaves 0
                Return One(FrameVersion3(byAddress, byCmd, V3_SUCCESS, {1, 0, &H7F, &H2, &H3E, &H0, s_byPower, &HA, s_byAntennaMask, 0, 0, 0}))

            Case &H2F ' Set output power
                s_byPower = f(3)
                Return One(FrameVersion3(byAddress, byCmd, V3_SUCCESS, {}))

            Case &H3F ' Set antenna multiplexing: the mask, or for 8 antennas 1, 0, then the mask
                s_byAntennaMask = If(f.Length = 8, f(5), f(3))
                Return One(FrameVersion3(byAddress, byCmd, V3_SUCCESS, {}))

            Case &HD ' Get EAS: success while an armed tag is in the field
                Return One(FrameVersion3(byAddress, byCmd, If(Tags.Exists(Function(t) t.Eas), V3_SUCCESS, V3_NO_TAG), {}))

            Case &HC ' Set EAS: EPC length in words, EPC, password, on or off
                tag = FindTag(Slice(f, 4, f(3) * 2))
                If tag Is Nothing Then Return One(FrameVersion3(byAddress, byCmd, V3_NO_TAG, {}))
                tag.Eas = f(8 + f(3) * 2) <> 0
                Return One(FrameVersion3(byAddress, byCmd, V3_SUCCESS, {}))

            Case &H4 ' Write EPC: length in words, password, EPC; to the first tag in the field
                If Tags.Count = 0 Then Return One(FrameVersion3(byAddress, byCmd, V3_NO_TAG, {}))
                If Not Tags(0).SetEPC(Slice(f, 8, f(3) * 2)) Then Return One(FrameVersion3(byAddress, byCmd, V3_TAG_ERROR, {}))
                Return One(FrameVersion3(byAddress, byCmd, V3_SUCCESS, {}))

            Case &H2 ' Read data: EPC length in words, EPC, bank, start, words, password
                Dim intEPC As Integer = f(3) * 2
                tag = FindTag(Slice(f, 4, intEPC))
                If tag Is Nothing Then Return One(FrameVersion3(byAddress, byCmd, V3_NO_TAG, {}))
                Dim abyData() As Byte = tag.Read(f(4 + intEPC), f(5 + intEPC), f(6 + intEPC))
                If abyData Is Nothing Then Return One(FrameVersion3(byAddress, byCmd, V3_TAG_ERROR, {}))
                Return One(FrameVersion3(byAddress, byCmd, V3_SUCCESS, abyData))

            Case &H3 ' Write data: data words, EPC length in words, EPC, bank, start, data, password
                Dim intEPC As Integer = f(4) * 2
                tag = FindTag(Slice(f, 5, intEPC))
                If tag Is Nothing Then Return One(FrameVersion3(byAddress, byCmd, V3_NO_TAG, {}))
                If Not tag.Write(f(5 + intEPC), f(6 + intEPC), Slice(f, 7 + intEPC, f(3) * 2)) Then
                    Return One(FrameVersion3(byAddress, byCmd, V3_TAG_ERROR, {}))
                End If
                Return One(FrameVersion3(byAddress, byCmd, V3_SUCCESS, {}))

            Case &H1C ' Fast antenna switching: four antennas with their stay, interval, repeat
                Return One(FrameVersion3(byAddress, byCmd, V3_SUCCESS, {}))
        End Select
        Return Refuse(3, f)
    End Function

    ' ==================================================================================== Frames
    ''' <summary>
    ''' That version's refusal of a bad checksum or CRC, an unknown command or a short frame.
    ''' </summary>
    Private Function Refuse(ByVal intVersion As Integer, ByVal f() As Byte) As List(Of Byte())
        Select Case intVersion
            Case 1 : Return One(FrameVersion1(V1_REFUSED, f(2), {V1_ERROR_FRAME}))
            Case 2 : Return One(FrameVersion2(f(2), f(3), {V2_ERROR_FRAME}))
            Case Else : Return One(FrameVersion3(f(1), f(2), V3_INVALID_FRAME, {}))
        End Select
    End Function

    Private Function FrameVersion1(ByVal byStart As Byte, ByVal byCmd As Byte, ByVal abyData() As Byte) As Byte()
        Dim aby() As Byte = Join({byStart, CByte(abyData.Length + 2), byCmd}, abyData, {0})
        aby(aby.Length - 1) = Checksum(aby, aby.Length - 1)
        Return aby
    End Function

    Private Function FrameVersion2(ByVal byAddress As Byte, ByVal byCmd As Byte, ByVal abyData() As Byte) As Byte()
        Dim aby() As Byte = Join({&HA0, CByte(abyData.Length + 3), byAddress, byCmd}, abyData, {0})
        aby(aby.Length - 1) = Checksum(aby, aby.Length - 1)
        Return aby
    End Function

    Private Function FrameVersion3(ByVal byAddress As Byte, ByVal byCmd As Byte, ByVal byStatus As Byte, ByVal abyData() As Byte) As Byte()
        Dim aby() As Byte = Join({CByte(abyData.Length + 5), byAddress, byCmd, byStatus}, abyData, {0, 0})
        Dim intCRC As Integer = CRC16(aby, aby.Length - 2)
        aby(aby.Length - 2) = CByte(intCRC And &HFF)
        aby(aby.Length - 1) = CByte(intCRC >> 8)
        Return aby
    End Function

    ''' <summary>
    ''' Versions 1 and 2: the byte that brings the sum of all bytes to 0 (mod 256).
    ''' </summary>
    Private Function Checksum(ByVal aby() As Byte, ByVal intCount As Integer) As Byte
        Dim intSum As Integer = 0
        For i As Integer = 0 To intCount - 1
            intSum += aby(i)
        Next
        Return CByte((256 - (intSum And &HFF)) And &HFF)
    End Function

    ''' <summary>
    ''' Version 3: CRC-16 with the reflected polynomial 8408h and preset FFFFh.
    ''' </summary>
    Private Function CRC16(ByVal aby() As Byte, ByVal intCount As Integer) As Integer
        Dim intCRC As Integer = &HFFFF
        For i As Integer = 0 To intCount - 1
            intCRC = intCRC Xor aby(i)
            For j As Integer = 0 To 7
                If (intCRC And 1) <> 0 Then
                    intCRC = (intCRC >> 1) Xor &H8408
                Else
                    intCRC = intCRC >> 1
                End If
            Next
        Next
        Return intCRC
    End Function

    ' ==================================================================================== Helpers
    Private Function FindTag(ByVal abyEPC() As Byte) As Tag
        Return Tags.Find(Function(t) t.EPC().SequenceEqual(abyEPC))
    End Function

    ''' <summary>
    ''' The current antenna's index from 0: the lowest one switched on.
    ''' </summary>
    Private Function AntennaIndex() As Byte
        For i As Byte = 0 To 7
            If (s_byAntennaMask And (1 << i)) <> 0 Then Return i
        Next
        Return 0
    End Function

    Private Function Slice(ByVal aby() As Byte, ByVal intStart As Integer, ByVal intCount As Integer) As Byte()
        Dim abySlice(intCount - 1) As Byte
        Array.Copy(aby, intStart, abySlice, 0, intCount)
        Return abySlice
    End Function

    Private Function Join(ByVal ParamArray aabyParts()() As Byte) As Byte()
        Return aabyParts.SelectMany(Function(aby) aby).ToArray()
    End Function

    Private Function One(ByVal abyReply() As Byte) As List(Of Byte())
        Return New List(Of Byte()) From {abyReply}
    End Function

End Module
