' Stand-in access point: a small replacement for the device, not its firmware. It answers the
' program's discovery, logs one line for each command that src/UDP.vb sends, and stores a firmware
' ("Mondo") image sent to it.
' Usage: mono StandInAP.exe <its IPv4 address> <serial number, 10 digits> <name> <image file>
Imports System.IO
Imports System.Net
Imports System.Net.Sockets
Imports System.Text
Imports System.Threading

Module StandInAP

    Sub Main(args As String())
        Dim address As IPAddress = IPAddress.Parse(args(0))
        Dim serial As String = args(1).Replace("-", "")
        Dim discovery As New Thread(Sub() AnswerDiscovery(address, serial, args(2)))
        discovery.IsBackground = True
        discovery.Start()
        Dim mondoStart As New Thread(AddressOf LogMondoStart)
        mondoStart.IsBackground = True
        mondoStart.Start()
        ServeCommands(args(3))
    End Sub

    ''' <summary>
    ''' Answers each "MHAP" on UDP port 7 to its sender with the 41 bytes ListenToDFR reads: "MWR",
    ''' the address, one byte a serial digit and the name padded to 24 bytes.
    ''' </summary>
    Sub AnswerDiscovery(address As IPAddress, serial As String, name As String)
        Dim reply(40) As Byte
        Encoding.ASCII.GetBytes("MWR").CopyTo(reply, 0)
        address.GetAddressBytes().CopyTo(reply, 3)
        For t = 0 To 9
            reply(7 + t) = CByte(AscW(serial(t)) - AscW("0"c))
        Next
        Encoding.ASCII.GetBytes(name.PadRight(24).Substring(0, 24)).CopyTo(reply, 17)
        Dim socket As New UdpClient(7)
        Do
            Dim sender As New IPEndPoint(IPAddress.Any, 0)
            Dim query As Byte() = socket.Receive(sender)
            Console.WriteLine("UDP 7 from " & sender.ToString() & ": " & Encoding.ASCII.GetString(query))
            If Encoding.ASCII.GetString(query).StartsWith("MHAP") Then socket.Send(reply, reply.Length, sender)
        Loop
    End Sub

    ''' <summary>
    ''' Logs what SendMondoStart sends to UDP port 49153: "SENDMOND", a letter and the size.
    ''' </summary>
    Sub LogMondoStart()
        Dim socket As New UdpClient(49153)
        Do
            Dim sender As New IPEndPoint(IPAddress.Any, 0)
            Dim data As Byte() = socket.Receive(sender)
            Console.WriteLine("UDP 49153 from " & sender.ToString() & ": " & Encoding.ASCII.GetString(data, 0, 9) &
                              " size " & BigEndian(data, 9))
        Loop
    End Sub

    ''' <summary>
    ''' One command a TCP connection on port 7. After an "FMFW" header the following connections
    ''' each carry a 512-byte block, answered with 3 bytes, until the announced size is in; then
    ''' the image, cut to that size, is written to imageFile.
    ''' </summary>
    Sub ServeCommands(imageFile As String)
        Dim listener As New TcpListener(IPAddress.Any, 7)
        listener.Start()
        Console.WriteLine("stand-in access point ready")
        Dim image As Byte() = Nothing
        Dim received As Integer
        Do
            Using client As TcpClient = listener.AcceptTcpClient(), stream As NetworkStream = client.GetStream()
                Dim peer As String = client.Client.RemoteEndPoint.ToString()
                If image IsNot Nothing Then
                    Dim block As Byte() = ReadBytes(stream, 512)
                    stream.Write(Encoding.ASCII.GetBytes("ACK"), 0, 3)
                    Dim count As Integer = Math.Min(block.Length, image.Length - received)
                    Array.Copy(block, 0, image, received, count)
                    received += count
                    Console.WriteLine("TCP from " & peer & ": block of " & block.Length & " bytes, " & received & " of " & image.Length)
                    If received = image.Length Then
                        File.WriteAllBytes(imageFile, image)
                        Console.WriteLine("image of " & image.Length & " bytes written to " & imageFile)
                        image = Nothing
                    End If
                Else
                    Dim data As Byte() = ReadBytes(stream, Integer.MaxValue)
                    Console.WriteLine("TCP from " & peer & ": " & Describe(data))
                    If Tag(data) = "FMFW" Then
                        image = New Byte(BigEndian(data, 4) - 1) {}
                        received = 0
                    End If
                End If
            End Using
        Loop
    End Sub

    Function ReadBytes(stream As NetworkStream, most As Integer) As Byte()
        Dim data As New MemoryStream()
        Dim buffer(4095) As Byte
        Do While data.Length < most
            Dim count As Integer = stream.Read(buffer, 0, CInt(Math.Min(buffer.Length, most - data.Length)))
            If count = 0 Then Exit Do
            data.Write(buffer, 0, count)
        Loop
        Return data.ToArray()
    End Function

    Function Tag(data As Byte()) As String
        Return Encoding.ASCII.GetString(data, 0, Math.Min(4, data.Length))
    End Function

    Function BigEndian(data As Byte(), at As Integer) As Integer
        Return (CInt(data(at)) << 24) Or (CInt(data(at + 1)) << 16) Or (CInt(data(at + 2)) << 8) Or data(at + 3)
    End Function

    Function Values(data As Byte(), at As Integer, count As Integer) As String
        Dim parts(count - 1) As String
        For t = 0 To count - 1
            parts(t) = data(at + t).ToString()
        Next
        Return String.Join(",", parts)
    End Function

    ''' <summary>
    ''' The command decoded as the senders in src/UDP.vb lay it out.
    ''' </summary>
    Function Describe(data As Byte()) As String
        Dim text As String = Tag(data) & " (" & data.Length & " bytes)"
        Select Case Tag(data)
            Case "SDSN", "SDIS", "SRPS"
                text &= " serial " & Values(data, 4, 10).Replace(",", "") & " pcb " & Values(data, 14, 4)
            Case "SAPS"
                text &= " serial " & Encoding.ASCII.GetString(data, 4, 12) & " pcb " & Encoding.ASCII.GetString(data, 16, 5)
            Case "SDMA", "SAPM"
                Return text & " mac " & Values(data, 4, 6)
            Case "FMFW"
                Return text & " size " & BigEndian(data, 4)
            Case Else
                Return text
        End Select
        Return text & " model """ & Encoding.ASCII.GetString(data, 21, 39).TrimEnd(ChrW(0)) & """ code " & data(60) &
               " mac " & Values(data, 61, 6)
    End Function

End Module
