' Stand-in for a UHF RFID reader: one tag in its field, with the four memory banks of a Gen2 tag.
' The EPC bank holds the CRC word, the PC word (EPC length in words in its top five bits) and the
' EPC, so writing the PC and EPC words changes what an inventory reports.

Public Class Tag
    Public Const BANK_RESERVED As Integer = 0
    Public Const BANK_EPC As Integer = 1
    Public Const BANK_TID As Integer = 2
    Public Const BANK_USER As Integer = 3

    ' The EPC bank grows to hold what is written, up to the CRC, the PC and 31 EPC words.
    Private Const EPC_BANK_MAX_BYTES As Integer = 66

    Private ReadOnly m_abyBanks(3)() As Byte

    ''' <summary>
    ''' Armed for electronic article surveillance.
    ''' </summary>
    Public Eas As Boolean

    Public Sub New(ByVal abyEPC() As Byte, ByVal intSerial As Integer)
        m_abyBanks(BANK_RESERVED) = New Byte(7) {} ' kill and access passwords, both zero
        m_abyBanks(BANK_EPC) = New Byte(3) {}
        ' TID: class E2, then this stand-in's own maker and model number, then the serial number.
        m_abyBanks(BANK_TID) = New Byte() {&HE2, &H0, &H7F, &HF0, 0, 0, CByte(intSerial >> 8), CByte(intSerial And &HFF)}
        m_abyBanks(BANK_USER) = New Byte(63) {}
        SetEPC(abyEPC)
    End Sub

    Public Function EPC() As Byte()
        Dim intBytes As Integer = Math.Min((m_abyBanks(BANK_EPC)(2) >> 3) * 2, m_abyBanks(BANK_EPC).Length - 4)
        Dim aby(intBytes - 1) As Byte
        Array.Copy(m_abyBanks(BANK_EPC), 4, aby, 0, intBytes)
        Return aby
    End Function

    ''' <summary>
    ''' PC word, then the CRC word.
    ''' </summary>
    Public Function PCAndCRC() As Byte()
        Dim abyBank() As Byte = m_abyBanks(BANK_EPC)
        Return New Byte() {abyBank(2), abyBank(3), abyBank(0), abyBank(1)}
    End Function

    ''' <summary>
    ''' Writes the PC word for the EPC's length, then the EPC (padded on the left to whole words).
    ''' </summary>
    Public Function SetEPC(ByVal abyEPC() As Byte) As Boolean
        Dim intWords As Integer = (abyEPC.Length + 1) \ 2
        Dim aby(intWords * 2 + 1) As Byte
        aby(0) = CByte((intWords << 3) And &HFF)
        Array.Copy(abyEPC, 0, aby, aby.Length - abyEPC.Length, abyEPC.Length)
        Return Write(BANK_EPC, 1, aby)
    End Function

    ''' <summary>
    ''' The words from intStart on, or Nothing when they run past the bank's end.
    ''' </summary>
    Public Function Read(ByVal intBank As Integer, ByVal intStart As Integer, ByVal intWords As Integer) As Byte()
        If intBank < 0 OrElse intBank > 3 Then Return Nothing
        If (intStart + intWords) * 2 > m_abyBanks(intBank).Length Then Return Nothing
        Dim aby(intWords * 2 - 1) As Byte
        Array.Copy(m_abyBanks(intBank), intStart * 2, aby, 0, aby.Length)
        Return aby
    End Function

    ''' <summary>
    ''' Writes whole words from intStart on; False when they run past the bank's end. The TID is
    ''' locked, as on a real tag.
    ''' </summary>
    Public Function Write(ByVal intBank As Integer, ByVal intStart As Integer, ByVal abyData() As Byte) As Boolean
        If intBank < 0 OrElse intBank > 3 OrElse intBank = BANK_TID Then Return False
        Dim intEnd As Integer = intStart * 2 + abyData.Length
        If intBank = BANK_EPC AndAlso intEnd > m_abyBanks(BANK_EPC).Length AndAlso intEnd <= EPC_BANK_MAX_BYTES Then
            ReDim Preserve m_abyBanks(BANK_EPC)(intEnd - 1)
        End If
        If intEnd > m_abyBanks(intBank).Length Then Return False
        Array.Copy(abyData, 0, m_abyBanks(intBank), intStart * 2, abyData.Length)
        If intBank = BANK_EPC Then UpdateStoredCRC()
        Return True
    End Function

    ''' <summary>
    ''' The EPC bank's CRC word: CRC-16 (polynomial 1021h, preset FFFFh, complemented) over the PC
    ''' and EPC words.
    ''' </summary>
    Private Sub UpdateStoredCRC()
        Dim abyBank() As Byte = m_abyBanks(BANK_EPC)
        Dim intLast As Integer = Math.Min(4 + (abyBank(2) >> 3) * 2, abyBank.Length) - 1
        Dim intCRC As Integer = &HFFFF
        For i As Integer = 2 To intLast
            intCRC = intCRC Xor (CInt(abyBank(i)) << 8)
            For j As Integer = 0 To 7
                If (intCRC And &H8000) <> 0 Then
                    intCRC = ((intCRC << 1) Xor &H1021) And &HFFFF
                Else
                    intCRC = (intCRC << 1) And &HFFFF
                End If
            Next
        Next
        intCRC = intCRC Xor &HFFFF
        abyBank(0) = CByte(intCRC >> 8)
        abyBank(1) = CByte(intCRC And &HFF)
    End Sub
End Class
