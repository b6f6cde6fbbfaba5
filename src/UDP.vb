' Finds units on the local network and talks to them over UDP and TCP, keeping every result in
' module-level public fields that forms and other code read and set. Discovery broadcasts the
' 4-byte "MHAP" query to port 7 and parses 41-byte replies into BLAddress, BLSN and BLName. Each
' configuration sender waits for a dialog to clear its open flag and resolves a BLAddressList
' entry into APAddnum with GetAPAddNum. It then writes one fixed-layout record over a fresh TCP
' connection to port 7. A file transfer runs OpenMondo to fill bytArray and Mondosize, then
' ListenForACK, which sends the "FMFW" header once and then 512-byte blocks through SendMondoData,
' advancing MondoIndex. Most failures are caught, set SearchThreadDone and close the socket
' instead of reaching the caller.
Imports System.Net
Imports System.Net.Sockets
Imports System.Threading
Imports System.Threading.Thread

Module UDP

    Public Const STARTBYTE As Integer = &HFD
    Public Const ENDBYTE As Integer = &HFE
    Public Const SENDMONDO As Integer = &H42
    ''' <summary>
    ''' Offset in bytArray of the next 512-byte block. OpenMondo resets it to 0. SendMondoData and
    ''' TCPBroadcast add 512 before connecting and subtract it again in their Catch, so after a
    ''' failed send the same block goes out next time.
    ''' </summary>
    Public MondoIndex As Int64
    ''' <summary>
    ''' File length set by OpenMondo and sent big-endian in four bytes by SendMondoStart and
    ''' SendMondoStartTCP. For example 70000 is &amp;H11170 and goes out as 00 01 11 70.
    ''' </summary>
    Public Mondosize As Int64
    ''' <summary>
    ''' Set True by ListenForACK on every call, and by ListenForACKUDP when a datagram with the
    ''' three ACK header bytes arrives.
    ''' </summary>
    Public GotAck As Boolean
    Public Timedout As Boolean
    Public udp As UdpClient
    ''' <summary>
    ''' Counts the ListenForACKUDP passes that reached the fallback send without a matching ACK;
    ''' each new value is shown in Form1.Label11.
    ''' </summary>
    Public timeoutcount As Int64
    ''' <summary>
    ''' Holds the file being sent. OpenMondo ReDims it to Mondosize + 8202 elements and copies the
    ''' file to index 0. A final block that starts inside the file therefore reads zeros past the
    ''' file's end instead of leaving the array.
    ''' </summary>
    Public bytArray(1000000) As Byte
    ''' <summary>
    ''' Lets ListenForACK send the header only once per loaded file. OpenMondo sets it back to
    ''' False, and ListenForACK sets it True only after SendMondoStartTCP returns without throwing.
    ''' </summary>
    Public StartSent As Boolean
    ''' <summary>
    ''' Exit flag for the loops in ListenToDFR, ListenForCRC and ListenToWIFI. The first two test it
    ''' only between blocking Receive calls, so once it is set they end only after the next datagram
    ''' arrives.
    ''' </summary>
    Public IPTimeout As Boolean
    ''' <summary>
    ''' Becomes True after the first block that SendMondoData or TCPBroadcast sends without error;
    ''' nothing here sets it back to False.
    ''' </summary>
    Public erased As Boolean = False
    ''' <summary>
    ''' Destination of every TCP send to a unit. GetAPAddNum fills it. SendMondoData does not call
    ''' GetAPAddNum, so it sends wherever the last call pointed; in the ListenForACK path that is
    ''' the WhichAP entry used for the header.
    ''' </summary>
    Public APAddnum As System.Net.IPAddress
    ''' <summary>
    ''' Serial typed in the APSN form. SendAPSN sends the character codes of its first 12
    ''' characters, so a shorter string throws to the caller.
    ''' </summary>
    Public SNString As String
    ''' <summary>
    ''' Serial text read by SendDISN and SendRepeaterSN at indexes 0-3, 5-8 and 10-11; the
    ''' characters at 4 and 9 are skipped. Each kept character is sent as its Val: 0 to 9 for a
    ''' digit, 0 for anything else.
    ''' </summary>
    Public DISNstring As String
    ''' <summary>
    ''' Same layout as DISNstring, read by SendDockSN.
    ''' </summary>
    Public DockSNstring As String
    Public ModelString As String
    ''' <summary>
    ''' A sender sets each of these four flags True just before showing its form. It then pumps
    ''' messages in a loop until the form sets the flag back to False.
    ''' </summary>
    Public macopen As Boolean
    Public apsnopen As Boolean
    Public disnopen As Boolean
    Public docksnopen As Boolean
    ''' <summary>
    ''' Seven elements (indexes 0-6), of which the MAC and serial-number senders only send 0-5.
    ''' </summary>
    Public MacAddress(6) As Byte
    Public DIMacAddress(6) As Byte
    Public DockMacAddress(6) As Byte
    Public SN(10) As Byte
    Public DISN(10) As Byte
    Public DockSN(10) As Byte
    ''' <summary>
    ''' SendDISN, SendRepeaterSN and SendDockSN send indexes 0, 1, 3 and 4 of these arrays as record
    ''' bytes 14-17; index 2 is not sent.
    ''' </summary>
    Public DIPCB(4) As Byte
    Public DockPCB(4) As Byte
    ''' <summary>
    ''' Only Model(0) is sent, as record byte 60.
    ''' </summary>
    Public Model(4) As Byte
    ''' <summary>
    ''' Set True in every Catch of the network routines here, so it goes True after any caught
    ''' network failure, not only a failed search.
    ''' </summary>
    Public SearchThreadDone As Boolean
    ''' <summary>
    ''' Filled by ListenForCRC from byte 7 of a matching reply, so it holds 0 to 255. GotCRC tells a
    ''' poller that it has been set.
    ''' </summary>
    Public CRCResult As Short
    Public GotCRC As Boolean
    ''' <summary>
    ''' Declared without a type. SendMondoStartTCP converts it with CInt to pick the BLAddressList
    ''' entry for the transfer.
    ''' </summary>
    Public WhichAP
    ''' <summary>
    ''' Five bytes, sent unchanged by SendAPSN as record bytes 16-20.
    ''' </summary>
    Public PCBRev(4) As Byte
    ''' <summary>
    ''' Dotted-quad address strings, indexes 0 to 8. GetAPAddNum parses one into APAddnum, and
    ''' LaunchWebpage turns one into a URL. The serial and MAC senders always use entry 0.
    ''' </summary>
    Public BLAddressList(8) As String
    Public ReceiverIPList(8, 36) As Byte
    Public DiscoveryRunning As Boolean
    ''' <summary>
    ''' Reply name and serial text per slot. ListenToDFR uses replycount as the slot and
    ''' ListenToDFROnce uses ListCount.
    ''' </summary>
    Public BLName(8) As String
    Public BLSN(8) As String
    Public IPaddfound As Integer
    ''' <summary>
    ''' Address of the last accepted reply: reply bytes 3-6 written as decimal numbers joined by
    ''' dots.
    ''' </summary>
    Public BLAddress As String
    ''' <summary>
    ''' Slot that ListenToDFROnce writes into; it is only read here, never advanced.
    ''' </summary>
    Public ListCount As Integer
    ''' <summary>
    ''' Response statistics kept by ListenToDFR. BroadcastCount and missedresponses move when a
    ''' timed broadcast goes out. GotResponse, ResponseTime and RXCount move when a reply from one
    ''' fixed address comes back.
    ''' </summary>
    Public ResponseTime As TimeSpan
    Public GotResponse As Boolean
    ''' <summary>
    ''' Slot index (the replycount value) of the reply ListenToDFR accepted last.
    ''' </summary>
    Public thistarget As Integer
    Public missedresponses As Integer
    Public BroadcastCount As Integer
    Public RXCount As Integer
    ''' <summary>
    ''' The discovery routines set these True on an accepted reply and never clear them. A reader
    ''' that wants to notice the next reply has to reset them.
    ''' </summary>
    Public found As Boolean
    Public APFound As Boolean
    Public Need2add As Boolean
    ''' <summary>
    ''' String form of the broadcast address ListenToDFR prepared or sent to last; each new target
    ''' overwrites it.
    ''' </summary>
    Public APAddress As String
    Public OurAddress As String


    ''' <summary>
    ''' Repeats until IPTimeout: pick one broadcast address, send the 4-byte query from local port 7
    ''' to port 7, sleep 1 s and block in Receive. A valid reply is parsed into the slot given by
    ''' replycount, then the loop sleeps 2 s. Each pass therefore takes at least 3 s plus the wait
    ''' for a datagram. Binding port 7 fails when another socket holds it, which ends the search in
    ''' the Catch.
    ''' </summary>
    Public Sub ListenToDFR()
        Dim udpsocket As UdpClient
        Try
            Dim send(10) As Byte
            Dim addressbytes(3) As Byte
            Dim sent As Byte
            Dim APAddress1 As IPAddress = New IPAddress(3)
            Dim APAddress2 As IPAddress = New IPAddress(3)
            Dim APAddress3 As IPAddress = New IPAddress(3)
            Dim APAddress4 As IPAddress = New IPAddress(3)
            Dim APAddress5 As IPAddress = New IPAddress(3)
            Dim IPFound(12) As Integer
            Dim ip1 As IPAddress
            Dim ip2 As IPAddress
            Dim ip3 As IPAddress
            Dim ip4 As IPAddress
            Dim ip5 As IPAddress
            Dim replycount As Short
            Dim targetcount As Short
            Dim cntr As Short
            Dim MyHostName = System.Net.Dns.GetHostName()
            Dim adds As Short = Len(System.Net.Dns.GetHostEntry(MyHostName).AddressList.Length)
            Dim serverIPs() As IPAddress = Dns.GetHostAddresses(MyHostName)
            Dim t As Integer
            Dim a As IPAddress
            Dim ResponseTimerStart As DateTime
            'now do the send
            targetcount = 0
            ' Marks each host address in IPFound: 1 for any address whose family is not IPv6 and 0
            ' otherwise, counting the 1s in targetcount. t starts at 0, and a host with more than
            ' 13 addresses overruns IPFound and ends in the Catch.
            For Each a In serverIPs
                If Not a.IsIPv6LinkLocal And a.AddressFamily <> System.Net.Sockets.AddressFamily.InterNetworkV6 Then
                    IPFound(t) = 1
                    targetcount += 1

                Else
                    IPFound(t) = 0
                End If
                t += 1
            Next
            addressbytes(3) = &HFF
            ' serverIPs(0) and serverIPs(1) are read without a length check, so a host with fewer
            ' than two addresses ends in the Catch. The endpoints built in this block only serve
            ' as holders: each send sets Address first, and each Receive overwrites it with the
            ' sender.
            addressbytes = serverIPs(0).GetAddressBytes
            If addressbytes.Length > 2 Then addressbytes(3) = &HFF
            ip1 = New IPAddress(addressbytes)
            ip1 = serverIPs(0)
            Dim mybroadcast1 As IPEndPoint = New IPEndPoint(ip1, 7)
            addressbytes = serverIPs(1).GetAddressBytes
            If addressbytes.Length > 2 Then addressbytes(3) = &HFF
            ip2 = New IPAddress(addressbytes)
            ip2 = serverIPs(1)
            Dim mybroadcast2 As IPEndPoint = New IPEndPoint(ip2, 7)
            ' For the third to sixth endpoints, a missing host address leaves addressbytes holding
            ' the previous address with its last byte set to 255.
            If serverIPs.Length > 2 Then addressbytes = serverIPs(2).GetAddressBytes
            If addressbytes.Length > 2 Then addressbytes(3) = &HFF
            ip3 = New IPAddress(addressbytes)
            If serverIPs.Length > 2 Then ip3 = serverIPs(2)
            Dim mybroadcast3 As IPEndPoint = New IPEndPoint(ip3, 7)
            If serverIPs.Length > 3 Then addressbytes = serverIPs(3).GetAddressBytes
            If addressbytes.Length > 2 Then addressbytes(3) = &HFF
            ip4 = New IPAddress(addressbytes)
            If serverIPs.Length > 3 Then ip4 = serverIPs(3)
            Dim mybroadcast4 As IPEndPoint = New IPEndPoint(ip4, 7)
            If serverIPs.Length > 4 Then addressbytes = serverIPs(4).GetAddressBytes
            If addressbytes.Length > 2 Then addressbytes(3) = &HFF
            ip5 = New IPAddress(addressbytes)
            If serverIPs.Length > 4 Then ip5 = serverIPs(4)
            Dim mybroadcast5 As IPEndPoint = New IPEndPoint(ip5, 7)
            If serverIPs.Length > 5 Then addressbytes = serverIPs(5).GetAddressBytes
            If addressbytes.Length > 2 Then addressbytes(3) = &HFF
            Dim ip6 As IPAddress = New IPAddress(addressbytes)
            If serverIPs.Length > 4 Then ip6 = serverIPs(4)
            Dim mybroadcast6 As IPEndPoint = New IPEndPoint(ip6, 7)
            ' Query payload; only these first 4 of the 11 bytes are sent.
            send(0) = &H4D 'M
            send(1) = &H48 'H
            send(2) = &H41 'A
            send(3) = &H50 'P

            ' Sends and receives on local port 7, so replies addressed back to the query's source
            ' port arrive on this socket.
            udpsocket = New UdpClient(7)
            replycount = 0
            ' For each usable address, the IPv4 form keeps its first three bytes and gets 255 as
            ' the fourth, whatever the real subnet mask. IPFound(0) to (3) feed ip1 to ip4.
            ' IPFound(4) and (5) feed ip5 and ip6, which the send loop below never uses. APAddress
            ' ends up as the last one built.
            If IPFound(0) = 1 Then
                APAddress1 = Dns.GetHostEntry(MyHostName).AddressList(0)
                APAddress1 = APAddress1.MapToIPv4
                APAddress2 = APAddress1
                addressbytes = APAddress2.GetAddressBytes
                addressbytes(3) = &HFF
                ip1 = New IPAddress(addressbytes)
                APAddress = ip1.ToString
            End If

            If IPFound(1) = 1 Then
                APAddress1 = Dns.GetHostEntry(MyHostName).AddressList(1)
                APAddress1 = APAddress1.MapToIPv4
                APAddress3 = APAddress1
                addressbytes = APAddress3.GetAddressBytes
                addressbytes(3) = &HFF
                ip2 = New IPAddress(addressbytes)
                APAddress = ip2.ToString
            End If

            If IPFound(2) = 1 Then
                APAddress1 = Dns.GetHostEntry(MyHostName).AddressList(2)
                APAddress1 = APAddress1.MapToIPv4
                APAddress4 = APAddress1
                addressbytes = APAddress4.GetAddressBytes
                addressbytes(3) = &HFF
                ip3 = New IPAddress(addressbytes)
                APAddress = ip3.ToString
            End If

            If IPFound(3) = 1 Then
                APAddress1 = Dns.GetHostEntry(MyHostName).AddressList(3)
                APAddress1 = APAddress1.MapToIPv4

                APAddress5 = APAddress1
                addressbytes = APAddress5.GetAddressBytes
                addressbytes(3) = &HFF
                ip4 = New IPAddress(addressbytes)
                APAddress = ip4.ToString
            End If

            If IPFound(4) = 1 Then
                APAddress1 = Dns.GetHostEntry(MyHostName).AddressList(4)
                APAddress1 = APAddress1.MapToIPv4
                APAddress5 = APAddress1
                addressbytes = APAddress5.GetAddressBytes
                addressbytes(3) = &HFF
                ip5 = New IPAddress(addressbytes)
                APAddress = ip5.ToString
            End If

            If IPFound(5) = 1 Then
                APAddress1 = Dns.GetHostEntry(MyHostName).AddressList(5)
                APAddress1 = APAddress1.MapToIPv4
                APAddress5 = APAddress1
                addressbytes = APAddress5.GetAddressBytes
                addressbytes(3) = &HFF
                ip6 = New IPAddress(addressbytes)
                APAddress = ip6.ToString
            End If

            cntr = 0

            Dim csav(4) As Byte
            Dim togg As Integer
            Dim ips As IPAddress
            Dim ipx As IPAddress
            Dim ipy As IPAddress
            Dim ipz As IPAddress
            ' togg runs 0, 1, 2, 3 and back to 0. A pass with togg 0 saves ip1-ip4 in ips-ipz and
            ' replaces all four with an address of four 255 bytes. The next three passes restore
            ' the saved ones. So one pass in four sends to the all-255 address, and three use the
            ' per-interface addresses.
            Do Until IPTimeout
                If togg = 0 Then
                    togg = 1
                    ips = ip1
                    ipx = ip2
                    ipy = ip3
                    ipz = ip4
                    addressbytes(0) = &HFF
                    addressbytes(1) = &HFF
                    addressbytes(2) = &HFF
                    addressbytes(3) = &HFF
                    ip1 = New IPAddress(addressbytes)
                    ip2 = New IPAddress(addressbytes)
                    ip3 = New IPAddress(addressbytes)
                    ip4 = New IPAddress(addressbytes)
                Else
                    togg += 1
                    If togg > 3 Then togg = 0
                    ' On restoring passes, a saved address whose first byte is &HA9 is rebuilt
                    ' with that first byte, &HFE as the second byte and 255 as the last two.
                    csav = ips.GetAddressBytes
                    If csav(0) = &HA9 Then
                        addressbytes(0) = &HA9
                        addressbytes(1) = &HFE
                        addressbytes(2) = &HFF
                        addressbytes(3) = &HFF
                        ips = New IPAddress(addressbytes)
                    End If
                    csav = ipx.GetAddressBytes
                    If csav(0) = &HA9 Then
                        addressbytes(0) = &HA9
                        addressbytes(1) = &HFE
                        addressbytes(2) = &HFF
                        addressbytes(3) = &HFF
                        ipx = New IPAddress(addressbytes)
                    End If
                    csav = ipy.GetAddressBytes
                    If csav(0) = &HA9 Then
                        addressbytes(0) = &HA9
                        addressbytes(1) = &HFE
                        addressbytes(2) = &HFF
                        addressbytes(3) = &HFF
                        ipy = New IPAddress(addressbytes)
                    End If
                    csav = ipz.GetAddressBytes
                    If csav(0) = &HA9 Then
                        addressbytes(0) = &HA9
                        addressbytes(1) = &HFE
                        addressbytes(2) = &HFF
                        addressbytes(3) = &HFF
                        ipz = New IPAddress(addressbytes)
                    End If
                    ip1 = ips
                    ip2 = ipx
                    ip3 = ipy
                    ip4 = ipz
                End If

                ' Broadcast has to be enabled on the socket before sending to a broadcast address,
                ' or Send throws.
                udpsocket.EnableBroadcast = True
                ' With one usable address, every pass sends to the first one IPFound marks among
                ' indexes 0-3. replycount stays 0, so replies are read into slot 0.
                If targetcount = 1 Then
                    replycount = 0
                    If IPFound(0) = 1 Then
                        mybroadcast1.Address = ip1
                    ElseIf IPFound(1) = 1 Then
                        mybroadcast1.Address = ip2
                    ElseIf IPFound(2) = 1 Then
                        mybroadcast1.Address = ip3
                    ElseIf IPFound(3) = 1 Then
                        mybroadcast1.Address = ip4
                    End If
                    mybroadcast1.Port = 7
                    ' Sending is skipped when the target's first byte is 0, but the Receive below
                    ' still runs and blocks.
                    If mybroadcast1.Address.GetAddressBytes(0) <> &H0 Then
                        sent = udpsocket.Send(send, 4, mybroadcast1)
                    End If
                ElseIf targetcount = 2 Then

                    If replycount = 1 Then
                        replycount = 0
                        If IPFound(0) = 1 Then
                            mybroadcast1.Address = ip1
                            cntr = 0
                        ElseIf IPFound(1) = 1 Then
                            mybroadcast1.Address = ip2
                            cntr = 1
                        ElseIf IPFound(2) = 1 Then
                            mybroadcast1.Address = ip3
                            cntr = 2
                        ElseIf IPFound(3) = 1 Then
                            mybroadcast1.Address = ip4
                            cntr = 3
                        End If
                        APAddress = mybroadcast1.Address.ToString
                        mybroadcast1.Port = 7
                        If mybroadcast1.Address.GetAddressBytes(0) <> &H0 Then
                            sent = udpsocket.Send(send, 4, mybroadcast1)
                        End If
                    Else
                        replycount = 1
                        If IPFound(1) = 1 And cntr < 1 Then
                            mybroadcast2.Address = ip2
                            cntr = 1
                        ElseIf IPFound(2) = 1 And cntr < 2 Then
                            mybroadcast2.Address = ip3
                            cntr = 2
                        ElseIf IPFound(3) = 1 And cntr < 3 Then
                            mybroadcast2.Address = ip4
                            cntr = 3
                            ' Only the branch for the fourth host address counts a broadcast. It
                            ' counts a miss when GotResponse is still False from the previous
                            ' timed broadcast, and restarts the response timer.
                            BroadcastCount = BroadcastCount + 1
                            If Not GotResponse Then missedresponses = missedresponses + 1
                            GotResponse = False
                            ResponseTimerStart = DateTime.Now
                        End If
                        APAddress = mybroadcast2.Address.ToString
                        mybroadcast2.Port = 7

                        If mybroadcast2.Address.GetAddressBytes(0) <> &H0 Then
                            sent = udpsocket.Send(send, 4, mybroadcast2)
                        End If
                    End If
                ElseIf targetcount = 3 Then

                    If replycount = 2 Then
                        replycount = 0
                        If IPFound(0) = 1 Then
                            mybroadcast1.Address = ip1
                            cntr = 0
                        ElseIf IPFound(1) = 1 Then
                            mybroadcast1.Address = ip2
                            cntr = 1
                        ElseIf IPFound(2) = 1 Then
                            mybroadcast1.Address = ip3
                            cntr = 2
                        ElseIf IPFound(3) = 1 Then
                            mybroadcast1.Address = ip4
                            cntr = 3
                        End If
                        APAddress = mybroadcast1.Address.ToString
                        mybroadcast1.Port = 7
                        If mybroadcast1.Address.GetAddressBytes(0) <> &H0 Then
                            sent = udpsocket.Send(send, 4, mybroadcast1)
                        End If
                    ElseIf replycount = 0 Then
                        replycount = 1
                        If IPFound(1) = 1 And cntr < 1 Then
                            mybroadcast2.Address = ip2
                            cntr = 1
                        ElseIf IPFound(2) = 1 And cntr < 2 Then
                            mybroadcast2.Address = ip3
                            cntr = 2
                        ElseIf IPFound(3) = 1 And cntr < 3 Then
                            mybroadcast2.Address = ip4
                            cntr = 3
                        End If
                        APAddress = mybroadcast2.Address.ToString
                        mybroadcast2.Port = 7
                        If mybroadcast2.Address.GetAddressBytes(0) <> &H0 Then
                            sent = udpsocket.Send(send, 4, mybroadcast2)
                        End If
                    Else
                        replycount = 2
                        If IPFound(1) = 1 And cntr < 2 Then
                            mybroadcast2.Address = ip2
                            cntr = 1
                        ElseIf IPFound(2) = 1 And cntr < 3 Then
                            mybroadcast2.Address = ip3
                            cntr = 2
                        ElseIf IPFound(3) = 1 And cntr < 4 Then
                            mybroadcast2.Address = ip4
                            cntr = 3
                        End If
                        APAddress = mybroadcast2.Address.ToString
                        mybroadcast2.Port = 7
                        If mybroadcast2.Address.GetAddressBytes(0) <> &H0 Then
                            sent = udpsocket.Send(send, 4, mybroadcast2)
                        End If
                    End If
                End If
                ' No ReceiveTimeout is set, so after this pause Receive waits for any datagram on
                ' port 7, and IPTimeout is not seen until one arrives.
                System.Threading.Thread.Sleep(1000)
                Dim BytesRecv As Byte()
                ' Receive overwrites the endpoint variable chosen by replycount with the reply's
                ' source; the next pass sets Address again before sending.
                If replycount = 0 Then
                    BytesRecv = udpsocket.Receive(mybroadcast1)
                ElseIf replycount = 1 Then
                    BytesRecv = udpsocket.Receive(mybroadcast2)
                ElseIf replycount = 2 Then
                    BytesRecv = udpsocket.Receive(mybroadcast3)
                ElseIf replycount = 3 Then
                    BytesRecv = udpsocket.Receive(mybroadcast4)
                End If
                'mod 13OCT2017
                If BytesRecv IsNot Nothing AndAlso BytesRecv.Length >= 41 AndAlso (BytesRecv(0) = &H4D And BytesRecv(1) = &H57 And BytesRecv(2) = &H52) Then
                    BLAddress = BytesRecv(3) & "." & BytesRecv(4) & "." & BytesRecv(5) & "." & BytesRecv(6)
                    ' Only replies from one fixed unit address update the timing fields.
                    If BLAddress = "192.168.15.106" Then
                        Dim ResponseTimerStop As DateTime = DateTime.Now
                        ResponseTime = ResponseTimerStop - ResponseTimerStart
                        GotResponse = True
                        RXCount = RXCount + 1
                    End If
                    ' The serial text is the decimal values of bytes 7-10, 11-14 and 15-16, joined
                    ' by dashes. Bytes 1,2,3,4 / 5,6,7,8 / 9,0 give "1234-5678-90", and any byte
                    ' above 9 adds extra digits. The name keeps all 24 characters, padding
                    ' included.
                    BLSN(replycount) = ""
                    For t = 0 To 3
                        BLSN(replycount) &= BytesRecv(7 + t)
                    Next
                    BLSN(replycount) += "-"

                    For t = 0 To 3
                        BLSN(replycount) &= BytesRecv(11 + t)
                    Next
                    BLSN(replycount) += "-"
                    For t = 0 To 1
                        BLSN(replycount) &= BytesRecv(15 + t)
                    Next
                    BLName(replycount) = ""
                    For t = 0 To 23
                        BLName(replycount) += Chr(BytesRecv(17 + t))
                    Next
                    found = True
                    Need2add = True
                    APFound = True
                    thistarget = replycount
                End If
                ' Extra pause after every pass, whether or not a reply was accepted.
                System.Threading.Thread.Sleep(2000)
            Loop
            ' Reached only when IPTimeout ends the loop; SearchThreadDone is set only by the
            ' Catch.
            udpsocket.Close()
        Catch ex As Exception
            ' Error number 5 is dropped silently and any other error is shown. Either way the
            ' search ends here, SearchThreadDone is set and port 7 is let go.
            If Err.Number <> 5 Then
                MsgBox("Error in DUVHF Discovery: " & Err.Description)
            End If
            SearchThreadDone = True
            If udpsocket IsNot Nothing Then
                udpsocket.Close()
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Single probe: sends the 4-byte query from local port 7 to port 7 of a fixed subnet
    ''' broadcast, then waits 500 ms. It reads at most one datagram that is already queued, so it
    ''' never blocks on a silent network. DiscoveryRunning is cleared at the end on every path.
    ''' </summary>
    Public Sub ListenToDFROnce()
        Dim udpsocket As UdpClient
        Dim send(10) As Byte
        Dim addressbytes(3) As Byte
        Dim sent As Byte
        Dim receiver As IPEndPoint
        Dim t As Integer
        Try
            'careful this might need to be adjusted
            addressbytes(0) = 192
            addressbytes(1) = 168
            addressbytes(2) = 15
            addressbytes(3) = 255

            Dim ipx As IPAddress = New IPAddress(addressbytes)
            'now do the send
            send(0) = &H4D 'M
            send(1) = &H48 'H
            send(2) = &H41 'A
            send(3) = &H50 'P

            udpsocket = New UdpClient(7)

            receiver = New IPEndPoint(ipx, 7)

            udpsocket.EnableBroadcast = True

            sent = udpsocket.Send(send, 4, receiver)

            System.Threading.Thread.Sleep(500)
            'reply will arrive within 500 mS

            Dim bytesRecv As Byte()

            ' Reads only what arrived during the 500 ms pause, so no answer does not block.
            If udpsocket.Available > 0 Then bytesRecv = udpsocket.Receive(receiver)

            ' Uses the same 41-byte reply layout as ListenToDFR; a valid reply also disables
            ' Form1.Timer1.
            If bytesRecv IsNot Nothing AndAlso bytesRecv.Length >= 41 AndAlso (bytesRecv(0) = &H4D And bytesRecv(1) = &H57 And bytesRecv(2) = &H52) Then
                Form1.Timer1.Enabled = False
                BLAddress = bytesRecv(3) & "." & bytesRecv(4) & "." & bytesRecv(5) & "." & bytesRecv(6)
                ' BLSN and BLName of slot ListCount are appended to without being cleared first. A
                ' slot that already holds text gets the new serial and name added to its end.
                For t = 0 To 3
                    BLSN(ListCount) &= bytesRecv(7 + t)
                Next
                BLSN(ListCount) += "-"

                For t = 0 To 3
                    BLSN(ListCount) &= bytesRecv(11 + t)
                Next
                BLSN(ListCount) += "-"
                For t = 0 To 1
                    BLSN(ListCount) &= bytesRecv(15 + t)
                Next
                For t = 0 To 23
                    BLName(ListCount) += Chr(bytesRecv(17 + t))
                Next

                found = True
            End If
            udpsocket.Close()

        Catch ex As Exception
            SearchThreadDone = True
            If udpsocket IsNot Nothing Then
                udpsocket.Close()
            End If
        End Try

        DiscoveryRunning = False

    End Sub

    ''' <summary>
    ''' Binds local port 10001 and reads datagrams until one has at least 8 bytes and starts with
    ''' the three CRC header bytes. Its byte 7 goes to CRCResult and GotCRC is set; other datagrams
    ''' are skipped. Because Receive blocks, IPTimeout is checked only after each datagram.
    ''' </summary>
    Public Sub ListenForCRC()
        Dim udpsocket As UdpClient

        Try
            udpsocket = New UdpClient(10001)
            udpsocket.EnableBroadcast = True
            Dim endpoint As IPEndPoint = New IPEndPoint(IPAddress.Broadcast, 7)
            Do While Not IPTimeout
                ' Receive replaces endpoint with each datagram's source; the broadcast value it
                ' starts with filters nothing.
                Dim BL_CRC As Byte() = udpsocket.Receive(endpoint)

                If BL_CRC IsNot Nothing AndAlso BL_CRC.Length >= 8 AndAlso (BL_CRC(0) = &H43 And BL_CRC(1) = &H52 And BL_CRC(2) = &H43) Then
                    CRCResult = BL_CRC(7)
                    GotCRC = True
                    If udpsocket IsNot Nothing Then
                        udpsocket.Close()
                    End If
                    Exit Sub
                End If
            Loop
            udpsocket.Close()

        Catch ex As Exception
            SearchThreadDone = True
            If udpsocket IsNot Nothing Then
                udpsocket.Close()
            End If
        End Try


    End Sub

    ''' <summary>
    ''' Sends the 4-byte "CRCC" request from local port 10001 to port 7 of a fixed subnet broadcast.
    ''' It then starts ListenForCRC on its own thread and returns at once; the caller learns the
    ''' result by polling GotCRC and CRCResult.
    ''' </summary>
    Public Sub RequestMondoCRC()
        Dim udpsocket As UdpClient
        Dim send(10) As Byte
        'careful this might need to be adjusted

        Dim addressbytes(3) As Byte
        addressbytes(0) = 192
        addressbytes(1) = 168
        addressbytes(2) = 15
        addressbytes(3) = 255

        Dim ipx As IPAddress = New IPAddress(addressbytes)
        send(0) = &H43 'C
        send(1) = &H52 'R
        send(2) = &H43 'C
        send(3) = &H43 'C


        Try
            udpsocket = New UdpClient(10001)

            Dim receiver As IPEndPoint = New IPEndPoint(ipx, 7)

            udpsocket.Send(send, 4, receiver)
            ' Port 10001 is let go before ListenForCRC binds it for the reply.
            udpsocket.Close()

            ' An exception before this point skips the thread, so nothing sets GotCRC for this
            ' request.
            Dim recv As ThreadStart = New ThreadStart(AddressOf ListenForCRC)

            Dim recvthread As Thread = New Thread(recv)
            recvthread.Start()

        Catch ex As Exception
            SearchThreadDone = True
            If udpsocket IsNot Nothing Then
                udpsocket.Close()
            End If
        End Try

        If udpsocket IsNot Nothing Then
            udpsocket.Close()
        End If

    End Sub

    ''' <summary>
    ''' Sends the 4-byte query once from local port 10001 to port 7 of the address in
    ''' My.Settings.BroadcastAddress, and reads no reply. Parse runs outside the Try, so an invalid
    ''' setting throws to the caller.
    ''' </summary>
    Public Sub BroadcastToDFR()
        Dim udpsocket As UdpClient
        Dim send(10) As Byte
        'careful this might need to be adjusted

        Dim ipx As IPAddress = IPAddress.Parse(My.Settings.BroadcastAddress)
        send(0) = &H4D 'M
        send(1) = &H48 'H
        send(2) = &H41 'A
        send(3) = &H50 'P


        Try
            udpsocket = New UdpClient(10001)
            udpsocket.EnableBroadcast = True

            Dim receiver As IPEndPoint = New IPEndPoint(ipx, 7)

            udpsocket.Send(send, 4, receiver)

        Catch ex As Exception
            SearchThreadDone = True
            If udpsocket IsNot Nothing Then
                udpsocket.Close()
            End If
        End Try

        If udpsocket IsNot Nothing Then
            udpsocket.Close()
        End If

    End Sub

    Public Sub LaunchWebpage(num As Integer)
        Dim helper As String
        On Error GoTo Errhelper
        helper = BLAddressList(num)
        helper = "http://" + helper
        Process.Start(helper)
        Exit Sub
Errhelper:
        helper = "Error trying to launch browser: " & Err.Description & " (#" & Err.Number & ")"
        MsgBox(helper, MsgBoxStyle.Critical, "Bearlake Remote")
    End Sub

    ''' <summary>
    ''' Sends a 13-byte datagram from local port 10001 to port 49153 at
    ''' My.Settings.MondoStartAddress. It holds eight header bytes, then a selector byte (&amp;H4F
    ''' when file is 0, &amp;H32 for any other value), then Mondosize big-endian in bytes 9-12.
    ''' </summary>
    Public Sub SendMondoStart(file As Integer)
        Dim udpsocket As UdpClient
        Dim send(21) As Byte
        Dim ipx As IPAddress = IPAddress.Parse(My.Settings.MondoStartAddress)
        send(0) = &H53 'S
        send(1) = &H45 'E
        send(2) = &H4E 'N
        send(3) = &H44 'D
        send(4) = &H4D 'M
        send(5) = &H4F 'O
        send(6) = &H4E 'N
        send(7) = &H44 'D
        If file = 0 Then
            send(8) = &H4F
        Else
            send(8) = &H32
        End If

        ' These lines run outside the Try. A Mondosize of &H100000000 or more overflows the first
        ' Byte conversion and throws to the caller, as does an invalid address setting.
        send(9) = Mondosize >> 24
        send(10) = (Mondosize >> 16) And 255
        send(11) = (Mondosize >> 8) And 255
        send(12) = Mondosize And 255

        'this is where we send it to DFR main processor
        Try
            udpsocket = New UdpClient(10001)

            Dim receiver As IPEndPoint = New IPEndPoint(ipx, 49153)

            udpsocket.Send(send, 13, receiver)

            udpsocket.Close()

        Catch ex As Exception
            SearchThreadDone = True
            If udpsocket IsNot Nothing Then
                udpsocket.Close()
            End If
        End Try

    End Sub

    ''' <summary>
    ''' Loads the chosen file into bytArray from index 0, sets Mondosize to its length and starts
    ''' the transfer over: MondoIndex back to 0, the "FMFW" header still to send. A cancelled dialog
    ''' leaves all of these unchanged.
    ''' </summary>
    Public Sub OpenMondo()
        Dim txmondo As String
        ' A failure after MondoIndex and StartSent were reset, such as an unreadable file, goes to
        ' errhand1. It leaves MondoIndex at 0 and StartSent False, while Mondosize and bytArray
        ' may already hold new values.
        On Error GoTo errhand1
        Dim mondodialog As New OpenFileDialog

        mondodialog.Filter = "Mondo files (*.mdo)|*.mdo|All files (*.*)|*.*"
        mondodialog.FilterIndex = 0
        mondodialog.RestoreDirectory = True

        If mondodialog.ShowDialog() = DialogResult.OK Then

            txmondo = mondodialog.FileName
            MondoIndex = 0
            StartSent = False
            Dim Info As System.IO.FileInfo
            Info = My.Computer.FileSystem.GetFileInfo(txmondo)
            Mondosize = Info.Length
            ' ReDim without Preserve zeroes the whole buffer. The upper bound Mondosize + 8201
            ' gives a 1000-byte file 9202 elements, with indexes 1000 onward left at 0.
            ReDim bytArray(Mondosize + 1 + 8200)
            Dim mondobytes As Byte()
            mondobytes = My.Computer.FileSystem.ReadAllBytes(txmondo)
            mondobytes.CopyTo(bytArray, 0)
        End If

        Exit Sub

errhand1:
        MsgBox("Error reading Mondo file! " & Err.Number & " " & Err.Description, MsgBoxStyle.OkOnly, "Millhopper Remote")
        Exit Sub
    End Sub


    ''' <summary>
    ''' Receives nothing. It sets GotAck, sends the header through SendMondoStartTCP if StartSent is
    ''' False, then sends one block through SendMondoData. If the header throws, StartSent stays
    ''' False, no block is sent and the next call tries the header again.
    ''' </summary>
    Public Sub ListenForACK()
        Dim udpsocket As UdpClient

        Try
            GotAck = True 'fake it out for now
            If StartSent = False Then
                SendMondoStartTCP()
                StartSent = True
            End If

            SendMondoData()

        Catch ex As Exception
            SearchThreadDone = True
            If udpsocket IsNot Nothing Then
                udpsocket.Close()
            End If
            Exit Sub
        End Try


    End Sub

    ''' <summary>
    ''' Binds local port 10001 and spins until a datagram is queued or a loop counter reaches its
    ''' limit. The limit is 100000 counts once MondoIndex is past 0 and 20000000 for the first
    ''' block, so the wait depends on CPU speed rather than a clock. A datagram with the three ACK
    ''' header bytes sends the next block at once.
    ''' </summary>
    Public Sub ListenForACKUDP()
        Dim udpsocket As UdpClient

        Dim timelimit As ULong
        Try
            udpsocket = New UdpClient(10001)
            udpsocket.EnableBroadcast = True

            Dim endpoint As IPEndPoint = New IPEndPoint(IPAddress.Broadcast, 7)
            If MondoIndex > 0 Then
                Do Until udpsocket.Available Or (timelimit >= 100000)
                    timelimit += 1
                Loop
            Else
                Do Until (udpsocket.Available) Or (timelimit >= 20000000)
                    timelimit += 1
                Loop
            End If

            ' From offset &H1D5FF on, each pass also lets the UI process pending messages.
            If MondoIndex >= &H1D5FF Then
                Application.DoEvents()
            End If

            If udpsocket.Available > 0 Then
                Dim ACK_R As Byte() = udpsocket.Receive(endpoint)

                If ACK_R IsNot Nothing AndAlso ACK_R.Length >= 3 AndAlso (ACK_R(0) = &H41 And ACK_R(1) = &H43 And ACK_R(2) = &H4B) Then
                    GotAck = True

                    If udpsocket IsNot Nothing Then
                        udpsocket.Close()
                    End If
                    SendMondoData()
                    Exit Sub
                End If
            End If
            If udpsocket IsNot Nothing Then
                udpsocket.Close()
            End If

            ' A missing ACK, or a datagram that is not one, still leads to SendMondoData, which
            ' sends the block at the current MondoIndex, so the transfer moves on. timeoutcount
            ' only records how often this path ran.
            System.Threading.Thread.Sleep(100)
            SendMondoData()

            timeoutcount += 1
            Form1.Label11.Text = timeoutcount

        Catch ex As Exception
            SearchThreadDone = True
            If udpsocket IsNot Nothing Then
                udpsocket.Close()
            End If


        End Try


    End Sub

    ''' <summary>
    ''' Sends the block at the current MondoIndex. That repeats the last block only when the
    ''' previous SendMondoData failed and rolled MondoIndex back; after a good send, it sends the
    ''' next block.
    ''' </summary>
    Public Sub ResendData()
        SendMondoData()
    End Sub

    ''' <summary>
    ''' Splits BLAddressList(apnum) at its dots with InStr and Mid and converts each piece with
    ''' CByte into APAddnum. For a string with dots at positions 3, 5 and 7, the pieces are
    ''' characters 1-2, 4, 6 and 8 onward. Fewer than three dots, an empty piece or a value above
    ''' 255 throws. With no handler here, the error reaches the caller.
    ''' </summary>
    Public Sub GetAPAddNum(apnum As Integer)
        Dim apaddressbytes(3) As Byte
        Dim first As Integer = InStr(BLAddressList(apnum), ".", CompareMethod.Binary)
        Dim helper As String = Mid(BLAddressList(apnum), 1, first - 1)
        apaddressbytes(0) = CByte(helper)
        first = first + 1
        Dim currfirst As Integer = first
        first = InStr(first, BLAddressList(apnum), ".", CompareMethod.Binary)
        helper = Mid(BLAddressList(apnum), currfirst, first - currfirst)
        apaddressbytes(1) = CByte(helper)
        first = first + 1
        currfirst = first
        first = InStr(first, BLAddressList(apnum), ".", CompareMethod.Binary)
        helper = Mid(BLAddressList(apnum), currfirst, first - currfirst)
        apaddressbytes(2) = CByte(helper)
        first = first + 1
        currfirst = first
        helper = Mid(BLAddressList(apnum), currfirst)
        apaddressbytes(3) = CByte(helper)
        APAddnum = New IPAddress(apaddressbytes)
    End Sub

    ''' <summary>
    ''' Shows frmDockSN and pumps messages until the form clears docksnopen, then sends a 67-byte
    ''' record over one TCP connection to port 7 of BLAddressList entry 0. Layout: header 0-3,
    ''' serial digits 4-13, DockPCB 14-17, ModelString from 21, Model(0) at 60 and the dock MAC at
    ''' 61-66. Unwritten bytes stay 0.
    ''' </summary>
    Public Sub SendDockSN()
        Dim receiver As TcpClient
        Dim data(1024) As Byte

        docksnopen = True
        frmDockSN.Show()

        While docksnopen
            Application.DoEvents()
        End While

        GetAPAddNum(0)

        data(0) = &H53 'S
        data(1) = &H44 'D maybe SR?
        data(2) = &H53 'S
        data(3) = &H4E 'N
        'serial number
        data(4) = Val(DockSNstring(0)) 'number
        data(5) = Val(DockSNstring(1)) 'number
        data(6) = Val(DockSNstring(2)) 'number
        data(7) = Val(DockSNstring(3)) 'number
        data(8) = Val(DockSNstring(5)) 'number
        data(9) = Val(DockSNstring(6)) 'number
        data(10) = Val(DockSNstring(7)) 'number
        data(11) = Val(DockSNstring(8)) 'number
        data(12) = Val(DockSNstring(10)) 'number
        data(13) = Val(DockSNstring(11)) 'number
        data(14) = 0
        data(15) = 0
        data(14) = DockPCB(0)
        data(15) = DockPCB(1)
        data(16) = DockPCB(3)
        data(17) = DockPCB(4)

        Dim i As Integer
        Dim ln As Integer = ModelString.Length

        ' A ModelString longer than 39 characters runs into byte 60 onward, which the Model and
        ' MAC bytes then overwrite; only the first 67 bytes are sent.
        For i = 0 To ln - 1
            data(21 + i) = Asc(ModelString(i))
        Next

        data(60) = Model(0)
        data(61) = DockMacAddress(0) 'address
        data(62) = DockMacAddress(1) 'address
        data(63) = DockMacAddress(2) 'address
        data(64) = DockMacAddress(3) 'address
        data(65) = DockMacAddress(4) 'address
        data(66) = DockMacAddress(5) 'address
        Try

            receiver = New TcpClient
            Dim endpoint As IPEndPoint = New IPEndPoint(APAddnum, 7)
            Threading.Thread.Sleep(100)
            receiver.Connect(endpoint)
            Dim sending As NetworkStream = receiver.GetStream

            ' One Write of exactly 67 bytes with nothing read back, so success only means the data
            ' was handed to the connection.
            sending.Write(data, 0, 67)
            sending.Close()

            receiver.Close()

        Catch ex As Exception
            SearchThreadDone = True
            If receiver IsNot Nothing Then
                receiver.Close()
            End If
        End Try

    End Sub

    ''' <summary>
    ''' Same record and flow as SendDockSN, with frmRPSN and disnopen for input, DISNstring for the
    ''' serial, DIPCB bytes 0, 1, 3 and 4 and DIMacAddress; only header bytes 1-3 differ.
    ''' </summary>
    Public Sub SendDISN()
        Dim receiver As TcpClient
        Dim data(1024) As Byte

        disnopen = True
        frmRPSN.Show()

        While disnopen
            Application.DoEvents()
        End While

        GetAPAddNum(0)

        data(0) = &H53 'S
        data(1) = &H44 'D maybe SR?
        data(2) = &H49 'I
        data(3) = &H53 'S
        'serial number
        data(4) = Val(DISNstring(0)) 'number
        data(5) = Val(DISNstring(1)) 'number
        data(6) = Val(DISNstring(2)) 'number
        data(7) = Val(DISNstring(3)) 'number
        data(8) = Val(DISNstring(5)) 'number
        data(9) = Val(DISNstring(6)) 'number
        data(10) = Val(DISNstring(7)) 'number
        data(11) = Val(DISNstring(8)) 'number
        data(12) = Val(DISNstring(10)) 'number
        data(13) = Val(DISNstring(11)) 'number
        data(14) = 0
        data(15) = 0

        data(14) = DIPCB(0)
        data(15) = DIPCB(1)
        data(16) = DIPCB(3)
        data(17) = DIPCB(4)


        Dim i As Integer
        Dim ln As Integer = ModelString.Length

        For i = 0 To ln - 1
            data(21 + i) = Asc(ModelString(i))
        Next

        data(60) = Model(0)
        data(61) = DIMacAddress(0) 'address
        data(62) = DIMacAddress(1) 'address
        data(63) = DIMacAddress(2) 'address
        data(64) = DIMacAddress(3) 'address
        data(65) = DIMacAddress(4) 'address
        data(66) = DIMacAddress(5) 'address
        Try

            receiver = New TcpClient
            Dim endpoint As IPEndPoint = New IPEndPoint(APAddnum, 7)
            Threading.Thread.Sleep(100)
            receiver.Connect(endpoint)
            Dim sending As NetworkStream = receiver.GetStream

            sending.Write(data, 0, 67)
            sending.Close()

            receiver.Close()


        Catch ex As Exception
            SearchThreadDone = True
            If receiver IsNot Nothing Then
                receiver.Close()
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Identical to SendDISN, including its form, flag, serial, DIPCB and DIMacAddress sources,
    ''' except for header bytes 1-3.
    ''' </summary>
    Public Sub SendRepeaterSN()
        Dim receiver As TcpClient
        Dim data(1024) As Byte

        disnopen = True
        frmRPSN.Show()

        While disnopen
            Application.DoEvents()
        End While

        GetAPAddNum(0)

        data(0) = &H53 'S
        data(1) = &H52 'R maybe SR?
        data(2) = &H50 'P
        data(3) = &H53 'S
        'serial number
        data(4) = Val(DISNstring(0)) 'number
        data(5) = Val(DISNstring(1)) 'number
        data(6) = Val(DISNstring(2)) 'number
        data(7) = Val(DISNstring(3)) 'number
        data(8) = Val(DISNstring(5)) 'number
        data(9) = Val(DISNstring(6)) 'number
        data(10) = Val(DISNstring(7)) 'number
        data(11) = Val(DISNstring(8)) 'number
        data(12) = Val(DISNstring(10)) 'number
        data(13) = Val(DISNstring(11)) 'number
        data(14) = 0
        data(15) = 0

        data(14) = DIPCB(0)
        data(15) = DIPCB(1)
        data(16) = DIPCB(3)
        data(17) = DIPCB(4)

        Dim i As Integer
        Dim ln As Integer = ModelString.Length

        For i = 0 To ln - 1
            data(21 + i) = Asc(ModelString(i))
        Next

        data(60) = Model(0)
        data(61) = DIMacAddress(0) 'address
        data(62) = DIMacAddress(1) 'address
        data(63) = DIMacAddress(2) 'address
        data(64) = DIMacAddress(3) 'address
        data(65) = DIMacAddress(4) 'address
        data(66) = DIMacAddress(5) 'address
        Try

            receiver = New TcpClient
            Dim endpoint As IPEndPoint = New IPEndPoint(APAddnum, 7)
            Threading.Thread.Sleep(100)
            receiver.Connect(endpoint)
            Dim sending As NetworkStream = receiver.GetStream

            sending.Write(data, 0, 67)
            sending.Close()

            receiver.Close()


        Catch ex As Exception
            SearchThreadDone = True
            If receiver IsNot Nothing Then
                receiver.Close()
            End If
        End Try

    End Sub


    ''' <summary>
    ''' Sends the 8-byte "FMFW" header, with Mondosize big-endian in bytes 4-7, to the unit chosen
    ''' by WhichAP. bytArray and MondoIndex are not touched. A failed send is thrown on, so the caller
    ''' does not mark the header as sent.
    ''' </summary>
    Public Sub SendMondoStartTCP()
        Dim receiver As TcpClient
        Dim data(1024) As Byte

        ' APAddnum set here is also where the following SendMondoData calls send, since they do
        ' not call GetAPAddNum themselves.
        GetAPAddNum(CInt(WhichAP))


        data(0) = &H46 'F
        data(1) = &H4D 'M
        data(2) = &H46 'F
        data(3) = &H57 'W
        data(4) = Mondosize >> 24
        data(5) = (Mondosize >> 16) And 255
        data(6) = (Mondosize >> 8) And 255
        data(7) = Mondosize And 255
        Try

            receiver = New TcpClient

            Dim endpoint As IPEndPoint = New IPEndPoint(APAddnum, 7)
            Threading.Thread.Sleep(50)
            receiver.Connect(endpoint)
            Dim sending As NetworkStream = receiver.GetStream

            sending.Write(data, 0, 8)
            sending.Close()

            receiver.Close()


        Catch ex As Exception
            SearchThreadDone = True
            If receiver IsNot Nothing Then
                receiver.Close()
            End If
            Throw
        End Try

    End Sub

    ''' <summary>
    ''' Writes the 4-byte query over TCP to port 49153 of the all-255 broadcast address. It keeps
    ''' the same books as SendMondoData: MondoIndex moves 512 ahead before the attempt and back on
    ''' any exception, and erased becomes True after the first success.
    ''' </summary>
    Public Sub TCPBroadcast()
        Dim receiver As TcpClient
        Dim data(1024) As Byte

        data(0) = &H4D 'M
        data(1) = &H48 'H
        data(2) = &H41 'A
        data(3) = &H50 'P
        MondoIndex += 512

        Try

            receiver = New TcpClient

            Dim endpoint As IPEndPoint = New IPEndPoint(IPAddress.Broadcast, 49153)
            Threading.Thread.Sleep(50)
            receiver.Connect(endpoint)
            Dim sending As NetworkStream = receiver.GetStream

            sending.Write(data, 0, 4)
            sending.Close()

            receiver.Close()

            If MondoIndex >= 500000 Then
                Application.DoEvents()
            End If

            If erased = False Then
                erased = True

            End If

        Catch ex As Exception
            SearchThreadDone = True
            If receiver IsNot Nothing Then
                receiver.Close()
            End If
            MondoIndex -= 512
        End Try


    End Sub
    ''' <summary>
    ''' Copies 513 entries of bytArray from MondoIndex into data and advances MondoIndex by 512. It
    ''' then opens a TCP connection to APAddnum port 7, writes data(0) to data(511) and waits for up
    ''' to 3 reply bytes before closing. For MondoIndex 1024 it sends entries 1024-1535 and leaves
    ''' 1536; on any exception the index goes back to 1024.
    ''' </summary>
    Public Sub SendMondoData()
        Dim receiver As TcpClient
        Dim data(1024) As Byte
        Dim data2(3) As Byte
        Dim t As Integer

        'sent 512 bytes at a time.

        For t = 0 To 512
            ' The copy runs before the Try, so a MondoIndex near the end of bytArray throws to the
            ' caller. Callers must stop the transfer at Mondosize, since nothing here compares the
            ' two.
            data(t) = bytArray(t + MondoIndex)
        Next

        MondoIndex += 512


        Try
            receiver = New TcpClient

            Dim endpoint As IPEndPoint = New IPEndPoint(APAddnum, 7)
            receiver.Connect(endpoint)
            Dim sending As NetworkStream = receiver.GetStream

            sending.Write(data, 0, 512)
            ' The reply bytes are not checked; Read only holds the connection open until the unit
            ' sends something or closes it.
            sending.Read(data2, 0, 3)
            sending.Close()

            receiver.Close()

            ' From offset 500000 on, each block also lets the UI process pending messages.
            If MondoIndex >= 500000 Then
                Application.DoEvents()
            End If

            If erased = False Then
                erased = True

            End If

        Catch ex As Exception
            SearchThreadDone = True
            If receiver IsNot Nothing Then

                receiver.Close()
            End If
            MondoIndex -= 512
        End Try

    End Sub

    ''' <summary>
    ''' Connects to port 7 at a fixed address and blocks until up to 3 bytes arrive or the peer
    ''' closes. The bytes are discarded, so returning is the only signal.
    ''' </summary>
    Public Sub WaitForErase()
        Dim listener As TcpClient
        Dim data(1024) As Byte
        Dim addressbytes(3) As Byte

        addressbytes(0) = 192
        addressbytes(1) = 168
        addressbytes(2) = 15
        addressbytes(3) = 69

        Dim ipx As IPAddress = New IPAddress(addressbytes)
        Try
            listener = New TcpClient

            Dim endpoint As IPEndPoint = New IPEndPoint(ipx, 7)
            Threading.Thread.Sleep(50)
            listener.Connect(endpoint)
            Dim getting As NetworkStream = listener.GetStream


            getting.Read(data, 0, 3)
            getting.Close()

            listener.Close()


        Catch ex As Exception
            SearchThreadDone = True
            If listener IsNot Nothing Then
                listener.Close()
            End If
        End Try

    End Sub

    ''' <summary>
    ''' Sends the 4-byte "CRCC" request over TCP to BLAddressList entry 0; no reply is read here.
    ''' </summary>
    Public Sub SendCRCcheck()
        Dim receiver As TcpClient
        Dim data(1024) As Byte


        GetAPAddNum(0)
        data(0) = &H43 'C
        data(1) = &H52 'R
        data(2) = &H43 'C
        data(3) = &H43 'C

        Try

            receiver = New TcpClient
            Dim endpoint As IPEndPoint = New IPEndPoint(APAddnum, 7)
            Threading.Thread.Sleep(100)
            receiver.Connect(endpoint)
            Dim sending As NetworkStream = receiver.GetStream

            sending.Write(data, 0, 4)
            sending.Close()

            receiver.Close()


        Catch ex As Exception
            SearchThreadDone = True
            If receiver IsNot Nothing Then
                receiver.Close()
            End If
        End Try


    End Sub

    ''' <summary>
    ''' Connects to entry 0 and blocks for up to 4 bytes, which are discarded; this routine sets
    ''' neither CRCResult nor GotCRC.
    ''' </summary>
    Public Sub WaitForCRC()
        Dim listener As TcpClient
        Dim data(1024) As Byte
        GetAPAddNum(0)
        Try
            listener = New TcpClient

            Dim endpoint As IPEndPoint = New IPEndPoint(APAddnum, 7)
            Threading.Thread.Sleep(50)
            listener.Connect(endpoint)
            Dim getting As NetworkStream = listener.GetStream


            getting.Read(data, 0, 4)
            getting.Close()

            listener.Close()


        Catch ex As Exception
            SearchThreadDone = True
            If listener IsNot Nothing Then
                listener.Close()
            End If
        End Try

    End Sub
    ''' <summary>
    ''' Starts a TcpListener on port 7 of a fixed local address and loops until IPTimeout without
    ''' sleeping or accepting. The loop runs flat out, and incoming connections only wait in the
    ''' backlog until Stop. If the address is not on this host, Start throws and the Catch sets
    ''' SearchThreadDone.
    ''' </summary>
    Public Sub ListenToWIFI()
        Dim listener As TcpListener
        Dim addressbytes(3) As Byte

        Try
            addressbytes(0) = 192
            addressbytes(1) = 168
            addressbytes(2) = 15
            addressbytes(3) = 69

            Dim ipx As IPAddress = New IPAddress(addressbytes)
            Dim endpoint As IPEndPoint = New IPEndPoint(ipx, 7)
            listener = New TcpListener(endpoint)
            listener.Start()
            Do Until IPTimeout
            Loop
            listener.Stop()

        Catch ex As Exception
            SearchThreadDone = True
        End Try

    End Sub

    ''' <summary>
    ''' Shows MACAdd and pumps messages until the form clears macopen. It then sends a 10-byte
    ''' record to entry 0: header 0-3 and MacAddress(0) to (5) at 4-9. The record carries
    ''' MacAddress, not DockMacAddress.
    ''' </summary>
    Public Sub SendDockMAC()
        Dim receiver As TcpClient
        Dim data(1024) As Byte

        macopen = True
        MACAdd.Show()

        While macopen
            Application.DoEvents()
        End While

        GetAPAddNum(0)

        data(0) = &H53 'S
        data(1) = &H44 'D
        data(2) = &H4D 'M M=mac
        data(3) = &H41 'A
        data(4) = MacAddress(0) 'address
        data(5) = MacAddress(1) 'address
        data(6) = MacAddress(2) 'address
        data(7) = MacAddress(3) 'address
        data(8) = MacAddress(4) 'address
        data(9) = MacAddress(5) 'address
        Try
            receiver = New TcpClient
            Dim endpoint As IPEndPoint = New IPEndPoint(APAddnum, 7)
            Threading.Thread.Sleep(100)
            receiver.Connect(endpoint)
            Dim sending As NetworkStream = receiver.GetStream

            sending.Write(data, 0, 10)
            sending.Close()

            receiver.Close()

        Catch ex As Exception
            SearchThreadDone = True
            If receiver IsNot Nothing Then
                receiver.Close()
            End If
        End Try

    End Sub

    ''' <summary>
    ''' Same input form and 10-byte layout as SendDockMAC; only header bytes 1-3 differ.
    ''' </summary>
    Public Sub SendAPMAC()
        Dim receiver As TcpClient
        Dim data(1024) As Byte

        macopen = True
        MACAdd.Show()

        While macopen
            Application.DoEvents()
        End While

        GetAPAddNum(0)

        data(0) = &H53 'S
        data(1) = &H41 'A
        data(2) = &H50 'P
        data(3) = &H4D 'M

        data(4) = MacAddress(0) 'address
        data(5) = MacAddress(1) 'address
        data(6) = MacAddress(2) 'address
        data(7) = MacAddress(3) 'address
        data(8) = MacAddress(4) 'address
        data(9) = MacAddress(5) 'address

        Try

            receiver = New TcpClient
            Dim endpoint As IPEndPoint = New IPEndPoint(APAddnum, 7)
            Threading.Thread.Sleep(100)
            receiver.Connect(endpoint)
            Dim sending As NetworkStream = receiver.GetStream

            sending.Write(data, 0, 10)
            sending.Close()

            receiver.Close()

        Catch ex As Exception
            SearchThreadDone = True
            If receiver IsNot Nothing Then
                receiver.Close()
            End If
        End Try

    End Sub

    ''' <summary>
    ''' Waits on the APSN form through apsnopen, then sends a 67-byte record to entry 0. Unlike the
    ''' other serial senders, bytes 4-15 are the character codes of SNString positions 0-11, with no
    ''' positions skipped. Bytes 16-20 hold all five PCBRev bytes.
    ''' </summary>
    Public Sub SendAPSN()
        Dim receiver As TcpClient
        Dim data(1024) As Byte

        apsnopen = True
        APSN.Show()
        While apsnopen
            Application.DoEvents()
        End While

        GetAPAddNum(0)

        data(0) = &H53 'S
        data(1) = &H41 'A
        data(2) = &H50 'P
        data(3) = &H53 'S
        'serial number
        data(4) = Asc(SNString(0)) 'number
        data(5) = Asc(SNString(1)) 'number
        data(6) = Asc(SNString(2)) 'number
        data(7) = Asc(SNString(3)) 'number
        data(8) = Asc(SNString(4)) 'number
        data(9) = Asc(SNString(5)) 'number
        data(10) = Asc(SNString(6)) 'number
        data(11) = Asc(SNString(7)) 'number
        data(12) = Asc(SNString(8)) 'number
        data(13) = Asc(SNString(9)) 'number
        data(14) = Asc(SNString(10)) 'number
        data(15) = Asc(SNString(11)) 'number

        data(16) = PCBRev(0)
        data(17) = PCBRev(1)
        data(18) = PCBRev(2)
        data(19) = PCBRev(3)
        data(20) = PCBRev(4)

        Dim i As Integer
        Dim ln As Integer = ModelString.Length

        For i = 0 To ln - 1
            data(21 + i) = Asc(ModelString(i))
        Next

        data(60) = Model(0)
        data(61) = MacAddress(0) 'address
        data(62) = MacAddress(1) 'address
        data(63) = MacAddress(2) 'address
        data(64) = MacAddress(3) 'address
        data(65) = MacAddress(4) 'address
        data(66) = MacAddress(5) 'address
        Try

            receiver = New TcpClient
            Dim endpoint As IPEndPoint = New IPEndPoint(APAddnum, 7)
            Threading.Thread.Sleep(100)
            receiver.Connect(endpoint)
            Dim sending As NetworkStream = receiver.GetStream

            sending.Write(data, 0, 67)
            sending.Close()

            receiver.Close()


        Catch ex As Exception
            SearchThreadDone = True
            If receiver IsNot Nothing Then
                receiver.Close()
            End If
        End Try

    End Sub

    ''' <summary>
    ''' Sends a 4-byte command over TCP to port 7 of BLAddressList(dev). An invalid entry throws
    ''' from GetAPAddNum before the Try.
    ''' </summary>
    Public Sub SendAPIdentify(dev As Integer)
        Dim receiver As TcpClient
        Dim data(1024) As Byte

        GetAPAddNum(dev)

        data(0) = &H53 'S
        data(1) = &H41 'A
        data(2) = &H50 'P
        data(3) = &H49 'I
        Try

            receiver = New TcpClient
            Dim endpoint As IPEndPoint = New IPEndPoint(APAddnum, 7)
            Threading.Thread.Sleep(100)
            receiver.Connect(endpoint)
            Dim sending As NetworkStream = receiver.GetStream

            sending.Write(data, 0, 4)
            sending.Close()

            receiver.Close()
        Catch ex As Exception
            SearchThreadDone = True
            If receiver IsNot Nothing Then
                receiver.Close()
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Same as SendAPIdentify with a different fourth header byte; no reply is read.
    ''' </summary>
    Public Sub SendAPReset(dev As Integer)
        Dim receiver As TcpClient
        Dim data(1024) As Byte

        GetAPAddNum(dev)

        data(0) = &H53 'S
        data(1) = &H41 'A
        data(2) = &H50 'P
        data(3) = &H52 'R
        Try

            receiver = New TcpClient
            Dim endpoint As IPEndPoint = New IPEndPoint(APAddnum, 7)
            Threading.Thread.Sleep(100)
            receiver.Connect(endpoint)
            Dim sending As NetworkStream = receiver.GetStream

            sending.Write(data, 0, 4)
            sending.Close()

            receiver.Close()
        Catch ex As Exception
            SearchThreadDone = True
            If receiver IsNot Nothing Then
                receiver.Close()
            End If
        End Try

    End Sub

End Module
