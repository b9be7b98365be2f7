' Stand-in for InTheHand.Net.Bluetooth.BluetoothService of the 32feet.NET Bluetooth library:
' the id of the one service profile that the program asks for.

Namespace InTheHand.Net.Bluetooth

    Public NotInheritable Class BluetoothService
        ''' <summary>
        ''' The serial port profile: the Bluetooth base UUID with the short id 1101h.
        ''' </summary>
        Public Shared ReadOnly SerialPort As New Guid("00001101-0000-1000-8000-00805F9B34FB")
    End Class

End Namespace
