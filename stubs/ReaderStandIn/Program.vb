' Stand-in for a UHF RFID reader (versions 1, 2 and 3 of its protocol), the device at the other
' end of the program's link. Started as "ReaderStandIn PORT EPC [EPC ...]", it listens on
' 127.0.0.1:PORT for TCP (versions 2 and 3, and any version over the Bluetooth stand-in's link)
' and for UDP (version 1), with the tags given in hex in its field. It prints one line for each
' frame it receives and for each frame it answers.

Imports System.Net
Imports System.Net.Sockets
Imports System.Threading

Public Module Program

    Public Function Main(ByVal args() As String) As Integer
        If args.Length < 1 Then
            Console.WriteLine("Usage: ReaderStandIn PORT EPC [EPC ...]")
            Return 2
        End If
        Dim intPort As Integer = CInt(args(0))
        For i As Integer = 1 To args.Length - 1
            Reader.Tags.Add(New Tag(HexToBytes(args(i)), i))
        Next

        Dim udp As New UdpClient(New IPEndPoint(IPAddress.Loopback, intPort))
        Dim listener As New TcpListener(IPAddress.Loopback, intPort)
        listener.Start()
        Console.WriteLine("Reader stand-in on 127.0.0.1:{0} (TCP and UDP), {1} tag(s) in the field", intPort, Reader.Tags.Count)

        Dim threadUDP As New Thread(Sub() ServeUDP(udp))
        threadUDP.IsBackground = True
        threadUDP.Start()
        Do
            Dim client As TcpClient = listener.AcceptTcpClient()
            Dim threadClient As New Thread(Sub() ServeTCP(client))
            threadClient.IsBackground = True
            threadClient.Start()
        Loop
    End Function

    ''' <summary>
    ''' Each datagram holds whole frames, answered to its sender.
    ''' </summary>
    Private Sub ServeUDP(ByVal udp As UdpClient)
        Do
            Dim endPointSender As IPEndPoint = Nothing
            Dim lstBuffer As New List(Of Byte)(udp.Receive(endPointSender))
            For Each abyReply As Byte() In TakeFrames(lstBuffer)
                udp.Send(abyReply, abyReply.Length, endPointSender)
            Next
        Loop
    End Sub

    ''' <summary>
    ''' A stream may split a frame over reads or join several in one, so bytes wait in a buffer
    ''' until their frame is whole.
    ''' </summary>
    Private Sub ServeTCP(ByVal client As TcpClient)
        Console.WriteLine("TCP client connected")
        Dim lstBuffer As New List(Of Byte)
        Dim abyRead(1023) As Byte
        Try
            Using stream As NetworkStream = client.GetStream()
                Do
                    Dim intRead As Integer = stream.Read(abyRead, 0, abyRead.Length)
                    If intRead = 0 Then Exit Do
                    lstBuffer.AddRange(abyRead.Take(intRead))
                    For Each abyReply As Byte() In TakeFrames(lstBuffer)
                        stream.Write(abyReply, 0, abyReply.Length)
                    Next
                Loop
            End Using
        Catch ex As Exception When TypeOf ex Is IO.IOException OrElse TypeOf ex Is ObjectDisposedException
        End Try
        client.Close()
        Console.WriteLine("TCP client disconnected")
    End Sub

    ''' <summary>
    ''' Removes each whole frame from the buffer and returns the replies to all of them. The first
    ''' byte tells the version: 40h (version 1) and A0h (version 2) are followed by the length of
    ''' the rest; in version 3 the first byte is that length.
    ''' </summary>
    Private Function TakeFrames(ByVal lstBuffer As List(Of Byte)) As List(Of Byte())
        Dim lstReplies As New List(Of Byte())
        Do While lstBuffer.Count >= 2
            Dim intLength As Integer
            If lstBuffer(0) = &H40 OrElse lstBuffer(0) = &HA0 Then
                intLength = lstBuffer(1) + 2
            Else
                intLength = lstBuffer(0) + 1
            End If
            If lstBuffer.Count < intLength Then Exit Do
            Dim abyFrame() As Byte = lstBuffer.GetRange(0, intLength).ToArray()
            lstBuffer.RemoveRange(0, intLength)
            lstReplies.AddRange(Reader.Answer(abyFrame))
        Loop
        Return lstReplies
    End Function

    Public Function HexToBytes(ByVal strHex As String) As Byte()
        If strHex.Length Mod 2 <> 0 Then strHex = "0" & strHex
        Dim aby(strHex.Length \ 2 - 1) As Byte
        For i As Integer = 0 To aby.Length - 1
            aby(i) = Convert.ToByte(strHex.Substring(i * 2, 2), 16)
        Next
        Return aby
    End Function

    Public Function BytesToHex(ByVal aby As IEnumerable(Of Byte)) As String
        Return String.Join(" ", aby.Select(Function(b) b.ToString("X2")))
    End Function

End Module
