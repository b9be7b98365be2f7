' Stand-in for InTheHand.Net.BluetoothAddress of the 32feet.NET Bluetooth library: a six-byte
' device address. Only the members that the program calls.

Namespace InTheHand.Net

    Public Class BluetoothAddress
        ' The six bytes in display order, most significant first.
        Private ReadOnly m_abyDisplay() As Byte

        ''' <summary>
        ''' Takes the bytes in reverse display order, least significant first.
        ''' </summary>
        Public Sub New(ByVal address() As Byte)
            m_abyDisplay = CType(address.Clone(), Byte())
            Array.Reverse(m_abyDisplay)
        End Sub

        ''' <summary>
        ''' Takes the bytes in display order, most significant first.
        ''' </summary>
        Public Shared Function CreateFromBigEndian(ByVal address() As Byte) As BluetoothAddress
            Dim abyReversed() As Byte = CType(address.Clone(), Byte())
            Array.Reverse(abyReversed)
            Return New BluetoothAddress(abyReversed)
        End Function

        ''' <summary>
        ''' Twelve hex digits in display order, for example 00126F2A3B4C.
        ''' </summary>
        Public Overrides Function ToString() As String
            Return BitConverter.ToString(m_abyDisplay).Replace("-", "")
        End Function
    End Class

End Namespace
