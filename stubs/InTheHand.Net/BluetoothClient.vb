' Stand-in for InTheHand.Net.Sockets.BluetoothClient of the 32feet.NET Bluetooth library. This
' machine has no Bluetooth radio, so the devices in range come from one setting, the environment
' variable BLUETOOTH_DEVICES: entries separated by ";", each NAME=ADDRESS@HOST:PORT, ADDRESS as
' 12 hex digits in display order. A device's serial port link is a TCP connection to its
' HOST:PORT. Without the variable there is no radio, and New throws as the real client does.

Imports System.Net.Sockets
Imports System.Threading.Tasks

Namespace InTheHand.Net.Sockets

    Public Class BluetoothClient
        Private Const DEVICES_VARIABLE As String = "BLUETOOTH_DEVICES"

        Private m_tcp As TcpClient

        Public Sub New()
            If String.IsNullOrEmpty(Environment.GetEnvironmentVariable(DEVICES_VARIABLE)) Then
                Throw New PlatformNotSupportedException("No Bluetooth radio: " & DEVICES_VARIABLE & " is not set.")
            End If
        End Sub

        Public ReadOnly Property Connected As Boolean
            Get
                Return m_tcp IsNot Nothing AndAlso m_tcp.Connected
            End Get
        End Property

        Public Function DiscoverDevices() As BluetoothDeviceInfo()
            Dim lstDevices As New List(Of BluetoothDeviceInfo)
            For Each astrEntry As String() In ReadEntries()
                Dim device As New BluetoothDeviceInfo(ParseAddress(astrEntry(1)))
                device.DeviceName = astrEntry(0)
                lstDevices.Add(device)
            Next
            Return lstDevices.ToArray()
        End Function

        ''' <summary>
        ''' The TCP link asks for no pairing, so the pin is not used.
        ''' </summary>
        Public Sub SetPin(ByVal pin As String)
        End Sub

        ''' <summary>
        ''' Opens the serial link on a pool thread, then calls back with an IAsyncResult whose
        ''' AsyncState is state. An address with no entry, or a link that can't be opened, calls
        ''' back unconnected.
        ''' </summary>
        Public Function BeginConnect(ByVal address As BluetoothAddress, ByVal service As Guid, ByVal callback As AsyncCallback, ByVal state As Object) As IAsyncResult
            Dim taskConnect As Task = Task.Factory.StartNew(Sub(s As Object) Connect(address), state)
            taskConnect.ContinueWith(Sub(t As Task) callback(t))
            Return taskConnect
        End Function

        Public Function GetStream() As NetworkStream
            Return m_tcp.GetStream()
        End Function

        Public Sub Close()
            If m_tcp IsNot Nothing Then m_tcp.Close()
        End Sub

        Private Sub Connect(ByVal address As BluetoothAddress)
            For Each astrEntry As String() In ReadEntries()
                If ParseAddress(astrEntry(1)).ToString() = address.ToString() Then
                    Try
                        m_tcp = New TcpClient(astrEntry(2), CInt(astrEntry(3)))
                    Catch ex As SocketException
                        m_tcp = Nothing
                    End Try
                    Exit Sub
                End If
            Next
        End Sub

        ''' <summary>
        ''' Each entry of BLUETOOTH_DEVICES as {NAME, ADDRESS, HOST, PORT}.
        ''' </summary>
        Private Shared Function ReadEntries() As List(Of String())
            Dim lstEntries As New List(Of String())
            Dim strDevices As String = Environment.GetEnvironmentVariable(DEVICES_VARIABLE)
            If strDevices Is Nothing Then Return lstEntries
            For Each strEntry As String In strDevices.Split(";"c)
                Dim intName As Integer = strEntry.LastIndexOf("="c)
                Dim intHost As Integer = strEntry.LastIndexOf("@"c)
                Dim intPort As Integer = strEntry.LastIndexOf(":"c)
                If intName > 0 AndAlso intHost > intName AndAlso intPort > intHost Then
                    lstEntries.Add(New String() {strEntry.Substring(0, intName).Trim(), _
                        strEntry.Substring(intName + 1, intHost - intName - 1).Trim(), _
                        strEntry.Substring(intHost + 1, intPort - intHost - 1), _
                        strEntry.Substring(intPort + 1)})
                End If
            Next
            Return lstEntries
        End Function

        Private Shared Function ParseAddress(ByVal strHex As String) As BluetoothAddress
            Dim abyDisplay(5) As Byte
            For i As Integer = 0 To 5
                abyDisplay(i) = Convert.ToByte(strHex.Substring(i * 2, 2), 16)
            Next
            Return BluetoothAddress.CreateFromBigEndian(abyDisplay)
        End Function
    End Class

End Namespace
