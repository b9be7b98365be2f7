''' <summary>
''' Defines codes 1 to 3 for reader versions and, separately, codes 1 to 3 for COM port, IP and
''' Bluetooth connections.
''' </summary>
Module MainModule
    Public Const READER_VERSION_1 As Integer = 1
    Public Const READER_VERSION_2 As Integer = 2
    Public Const READER_VERSION_3 As Integer = 3

    Public Const CONNECTIVITY_COM_PORT As Integer = 1
    Public Const CONNECTIVITY_IP As Integer = 2
    Public Const CONNECTIVITY_BLUETOOTH As Integer = 3

End Module
