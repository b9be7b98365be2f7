' Stand-in for InTheHand.Net.Sockets.BluetoothDeviceInfo of the 32feet.NET Bluetooth library:
' a device's name and address. Only the members that the program calls.

Namespace InTheHand.Net.Sockets

    Public Class BluetoothDeviceInfo
        Private ReadOnly m_address As BluetoothAddress

        Public Sub New(ByVal address As BluetoothAddress)
            m_address = address
        End Sub

        Public Property DeviceName As String

        Public ReadOnly Property DeviceAddress As BluetoothAddress
            Get
                Return m_address
            End Get
        End Property
    End Class

End Namespace
