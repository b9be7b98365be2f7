' Declares the form's connection state: integer selectors for connectivity type and reader
' version, TCP and UDP clients with local and remote endpoints and a network stream, and a
' Bluetooth device, client and stream. Each transport group, socket and Bluetooth, has its own
' worker thread and stop flag. The string constants name an application, a section and eight keys,
' one key per setting.
Imports System.IO.Ports
Imports System.Net.Sockets
Imports System.Net
Imports System.Threading
Imports InTheHand.Net.Sockets

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class MainForm
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Both fields are plain Integers, so their meaning comes only from the code that assigns them;
    ''' they hold zero until set.
    ''' </summary>
    Private m_intConnectivityType As Integer
    Private m_intReaderVersion As Integer

    Private m_sockTCP As System.Net.Sockets.TcpClient
    Private m_sockUDP As System.Net.Sockets.UdpClient
    Private m_endPointLocal As System.Net.IPEndPoint
    Private m_endPointRemote As System.Net.IPEndPoint
    Private m_streamReader As System.Net.Sockets.NetworkStream
    Private m_fUseSocket As Boolean
    ''' <summary>
    ''' This is the stop flag paired with m_threadSocket, and it starts False.
    ''' </summary>
    Private m_fEndLoop As Boolean
    Private m_threadSocket As System.Threading.Thread

    Private m_deviceConnect As InTheHand.Net.Sockets.BluetoothDeviceInfo
    Private m_clientConnect As InTheHand.Net.Sockets.BluetoothClient
    Private m_streamBluetooth As System.Net.Sockets.NetworkStream

    ''' <summary>
    ''' m_fEndBluetoothLoop and m_threadIncomingBluetooth are separate from m_fEndLoop and
    ''' m_threadSocket. Setting one flag has no effect on the other field's thread.
    ''' </summary>
    Private m_fEndBluetoothLoop As Boolean
    Private m_threadIncomingBluetooth As System.Threading.Thread

    ''' <summary>
    ''' These are public constants, so code outside this form can share the same application,
    ''' section and key strings. Editing one changes the name that every user of it looks up.
    ''' </summary>
    Public Const REG_APP As String = "UHF Demo MultiVersion 2"
    Public Const REG_SECTION As String = "Main"
    Public Const REG_KEY_READER_VERSION As String = "Reader Version"
    Public Const REG_KEY_CONNECTION_TYPE As String = "Connection Type"
    Public Const REG_KEY_COM_PORT As String = "COM Port"
    Public Const REG_KEY_BAUD_RATE As String = "Baud Rate"
    Public Const REG_KEY_READER_IP As String = "Reader IP"
    Public Const REG_KEY_PORT_NUMBER As String = "Port Number"
    Public Const REG_KEY_BLUETOOTH_NAME As String = "Bluetooth Device Name"
    Public Const REG_KEY_BLUETOOTH_ADDRESS As String = "Bluetooth Device Address"

End Class
