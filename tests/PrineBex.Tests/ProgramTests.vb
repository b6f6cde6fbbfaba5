Imports System.Reflection
Imports System.Net.Sockets
Imports System.Text
Imports PrineBex

''' <summary>
''' Every test shares the one program that Main starts, and WrittenOrder runs them in the order
''' written, so each test sees the state the tests above it left. Moving a method can break others:
''' the empty first slot checked in SetDockSNWaitsForDiscovery and the rows checked by the discovery
''' tests exist only before the Identify test stops the search.
''' </summary>
<TestCaseOrderer("PrineBex.Tests.WrittenOrder", "PrineBex.Tests")>
Public Class ProgramTests

    <Fact>
    Public Sub StartShowsTheTitleAndSearches()
        ' Reading Main starts the program on first use and returns only once discovery is running.
        Dim form As Form1 = Main
        ' The expected title takes its version from the built assembly's informational version
        ' attribute.
        Dim version As String = GetType(Form1).Assembly.GetCustomAttribute(Of AssemblyInformationalVersionAttribute)().InformationalVersion
        Assert.Equal("Dialog UVHF Discovery App V" & version, OnUi(Function() form.Text))
        Assert.Equal("Searching", OnUi(Function() form.Label3.Text))
    End Sub

    <Fact>
    Public Sub SetDockSNWaitsForDiscovery()
        Dim before As Integer = Log(1).Length
        ' The first address slot is still empty because no discovery reply has been stored yet.
        Assert.Null(OnUi(Function() UDP.BLAddressList(0)))
        ' Click returns at once, so the test can answer the message box while the handler is still
        ' blocked showing it.
        Dim pressed As IAsyncResult = Click(Main.Button8)
        Assert.Equal("Wait for Access Point discovery before programming dock Serial Number", AnswerMessage())
        WaitForHandler(pressed)
        ' The refusal opens no serial number form.
        Assert.Empty(OnUi(Function() Application.OpenForms.OfType(Of frmDockSN)().ToList()))
        Assert.DoesNotContain(Log(1).Skip(before), Function(line) line.StartsWith("TCP"))
    End Sub

    <Fact>
    Public Sub DiscoveryFillsARowForEachAccessPoint()
        WaitFor(Function() If(OnUi(Function() Main.ip2.Visible), "", Nothing), 60)
        Dim rows As String() = OnUi(Function() {Main.ip1.Text, Main.sn1.Text, Main.n1.Text.TrimEnd(), Main.ip2.Text, Main.sn2.Text, Main.n2.Text.TrimEnd()})
        Assert.Equal({AP1, "1234-5678-01", "Stand-in AP 1", AP2, "1234-5678-02", "Stand-in AP 2"}, rows)
        ' Two rows show the buttons of rows 1 and 2, while row 3 stays hidden.
        Assert.True(OnUi(Function() Main.Button7.Visible And Main.Button16.Visible And Not Main.ip3.Visible))
    End Sub

    ''' <summary>
    ''' Replies sent to the program's discovery port: only whole "MWR" replies from a new address
    ''' add a row, and the stand-ins' repeated replies add none.
    ''' </summary>
    <Fact>
    Public Sub DiscoveryAddsOnlyWholeRepliesFromNewAddresses()
        Using peer As New UdpClient("127.0.0.1", 7)
            For Each datagram As Byte() In {Reply("MWR", 5, 40), Reply("MWX", 6, 41), Reply("MWR", 3, 41), Reply("MWR", 3, 41), Reply("MWR", 4, 41)}
                peer.Send(datagram, datagram.Length)
            Next
        End Using
        WaitFor(Function() If(OnUi(Function() UDP.BLAddressList.Contains("127.0.0.4")), "", Nothing), 120)
        Assert.Equal({AP1, AP2, "127.0.0.3", "127.0.0.4", Nothing}, OnUi(Function() UDP.BLAddressList.Take(5).ToArray()))
        Assert.Equal("127.0.0.3", OnUi(Function() Main.ip3.Text))
    End Sub

    ''' <summary>
    ''' The datagram holds the tag, then the address 127.0.0.x in bytes 3 to 6, with every other
    ''' byte zero.
    ''' </summary>
    Private Shared Function Reply(tag As String, address As Byte, length As Integer) As Byte()
        Dim data(length - 1) As Byte
        Encoding.ASCII.GetBytes(tag).CopyTo(data, 0)
        data(3) = 127
        data(6) = address
        Return data
    End Function

    <Fact>
    Public Sub FindBearLakeBroadcastsToTheConfiguredAddress()
        Dim before As Integer = Log(1).Length
        WaitForHandler(Click(Main.Button2))
        WaitForLog(1, before, ":10001: MHAP")
    End Sub

    <Fact>
    Public Sub SetDockSNSendsTheFormToTheFirstRow()
        ' Hex "01,23,45,67,89,AB" becomes the bytes 1,35,69,103,137,171. The 67 bytes are read as
        ' the model at offset 21 (39 bytes), the code at 60 and the MAC at 61 to 66.
        Assert.EndsWith(": SDSN (67 bytes) serial 1234567890 pcb 0,0,4,0 model ""Dranono SmartDock MHSD-4"" code 2 mac 1,35,69,103,137,171",
                        SendsForm(Of frmDockSN)(Main.Button8, Sub(form) Fill(form, "1234567890", 1, 1, "01,23,45,67,89,AB")))
    End Sub

    ''' <summary>
    ''' frmDockSN and frmRPSN add the dashes as one types; they and APSN send nothing until the serial
    ''' number, the PCB version and the model are all given.
    ''' </summary>
    <Fact>
    Public Sub SerialNumberFormsRefuseIncompleteEntries()
        ' APSN sends its serial and PCB version as text, with dashes and "00.30", while the other
        ' two forms send digit bytes.
        For Each job As (Button As Button, Form As String, Start As String, Finish As String, Sent As String) In
                {(Main.Button8, "frmDockSN", "1234567", "890", " serial 1234567890 pcb 0,0,3,0 "),
                 (Main.Button14, "frmRPSN", "1234567", "890", " serial 1234567890 pcb 0,0,3,0 "),
                 (Main.Button11, "APSN", "1234-567", "8-90", " serial 1234-5678-90 pcb 00.30 ")}
            Dim before As Integer = Log(1).Length
            Dim pressed As IAsyncResult = Click(job.Button)
            Dim form As Form = OpenForm(job.Form)
            Dim program As Button = CType(form.Controls("Button1"), Button)
            OnUi(Sub() form.Controls("TextBox1").Text = "")
            Type(form, "TextBox1", job.Start)
            ' Typing "1234567" one character at a time shows "1234-567": a dash goes in after the
            ' fourth digit.
            Assert.Equal("1234-567", OnUi(Function() form.Controls("TextBox1").Text))
            Click(program)
            Assert.Equal("Please enter 12 digit serial number", AnswerMessage())
            Type(form, "TextBox1", job.Finish)
            Assert.Equal("1234-5678-90", OnUi(Function() form.Controls("TextBox1").Text))
            Click(program)
            Assert.Equal("Please select PCB version", AnswerMessage())
            OnUi(Sub() CType(form.Controls("ComboBox1"), ComboBox).SelectedIndex = 0)
            Click(program)
            Assert.Equal("Please select Model", AnswerMessage())
            ' The button's handler is still waiting, because the form stays open while any entry
            ' is missing.
            Assert.False(pressed.IsCompleted)
            Assert.DoesNotContain(Log(1).Skip(before), Function(line) line.StartsWith("TCP"))
            OnUi(Sub() CType(form.Controls("ComboBox2"), ComboBox).SelectedIndex = 0)
            Click(program)
            WaitForHandler(pressed)
            ' After the model is chosen, the command goes out with PCB index 0.
            WaitForLog(1, before, job.Sent)
        Next
    End Sub

    <Fact>
    Public Sub SetAPSNSendsTheFormToTheFirstRow()
        ' APSN's PCB index 1 is sent as the text "00.51".
        Assert.EndsWith(": SAPS (67 bytes) serial 2345-6789-01 pcb 00.51 model ""Dranono Access Point MHAP-4P"" code 2 mac 2,36,70,104,138,172",
                        SendsForm(Of APSN)(Main.Button11, Sub(form) Fill(form, "2345-6789-01", 1, 1, "02,24,46,68,8A,AC")))
    End Sub

    <Fact>
    Public Sub SetDanteInterfaceSNSendsTheFormToTheFirstRow()
        ' Button12 and Button14 open the same frmRPSN but send the tags SDIS and SRPS.
        Assert.EndsWith(": SDIS (67 bytes) serial 3456789012 pcb 0,1,0,0 model ""Dranono Repeater MHRP-4"" code 2 mac 3,37,71,105,139,173",
                        SendsForm(Of frmRPSN)(Main.Button12, Sub(form) Fill(form, "3456789012", 3, 1, "03,25,47,69,8B,AD")))
    End Sub

    <Fact>
    Public Sub SetRepeaterSNSendsTheFormToTheFirstRow()
        Assert.EndsWith(": SRPS (67 bytes) serial 4567890123 pcb 0,0,5,0 model ""Dranono Repeater MHRP-8"" code 1 mac 4,38,72,106,140,174",
                        SendsForm(Of frmRPSN)(Main.Button14, Sub(form) Fill(form, "4567890123", 2, 0, "04,26,48,6A,8C,AE")))
    End Sub

    <Fact>
    Public Sub SetDockMACAddressSendsTheTypedMACToTheFirstRow()
        ' SDMA is 10 bytes: the tag and the six MAC bytes typed as hex.
        Assert.EndsWith(": SDMA (10 bytes) mac 5,39,73,107,141,175",
                        SendsForm(Of MACAdd)(Main.Button9, Sub(form) FillMac(form, "05,27,49,6B,8D,AF")))
    End Sub

    <Fact>
    Public Sub SetAPMACAddressSendsTheTypedMACToTheFirstRow()
        Assert.EndsWith(": SAPM (10 bytes) mac 6,40,74,108,142,176",
                        SendsForm(Of MACAdd)(Main.Button10, Sub(form) FillMac(form, "06,28,4A,6C,8E,B0")))
    End Sub

    ''' <summary>
    ''' Identify stops the search, which lets go of UDP port 7: a socket that shares no address, as
    ''' on Windows, can bind it again.
    ''' </summary>
    <Fact>
    Public Sub IdentifySendsSAPIToTheAccessPointOfItsRow()
        Dim before As Integer() = {Log(1).Length, Log(2).Length}
        WaitForHandler(Click(Main.Button1))
        WaitForHandler(Click(Main.Button18))
        Assert.EndsWith(": SAPI (4 bytes)", WaitForLog(1, before(0), "TCP"))
        Assert.EndsWith(": SAPI (4 bytes)", WaitForLog(2, before(1), "TCP"))
        ' Once the search stops, port 7 must become free within 10 seconds.
        WaitFor(Function() If(Port7IsFree(), "", Nothing), 10)
    End Sub

    Private Shared Function Port7IsFree() As Boolean
        Using probe As New Socket(AddressFamily.InterNetwork, SocketType.Dgram, ProtocolType.Udp)
            ' With ReuseAddress turned off, Bind fails while the program still holds port 7.
            probe.SetSocketOption(SocketOptionLevel.Socket, SocketOptionName.ReuseAddress, False)
            Try
                probe.Bind(New Net.IPEndPoint(Net.IPAddress.Any, 7))
                Return True
            Catch ex As SocketException
                Return False
            End Try
        End Using
    End Function

    <Fact>
    Public Sub ResetSendsSAPRToTheAccessPointOfItsRow()
        Dim before As Integer() = {Log(1).Length, Log(2).Length}
        WaitForHandler(Click(Main.Button22))
        WaitForHandler(Click(Main.Button21))
        Assert.EndsWith(": SAPR (4 bytes)", WaitForLog(1, before(0), "TCP"))
        Assert.EndsWith(": SAPR (4 bytes)", WaitForLog(2, before(1), "TCP"))
    End Sub

    ''' <summary>
    ''' Row 2's file is not a multiple of 512 bytes: its last block is cut to size.
    ''' </summary>
    <Fact>
    Public Sub SendFullMondoSendsTheFileToTheAccessPointOfItsRow()
        For Each row As (Button As Button, AP As Integer, Size As Integer) In {(Main.Button7, 1, 2048), (Main.Button16, 2, 1300)}
            SendsMondoFile(row.Button, row.AP, row.Size)
            Assert.Equal("Mondo File sent to AP!", OnUi(Function() Main.Label3.Text))
        Next
    End Sub

    <Fact>
    Public Sub SendFPGAMondoSendsTheFileToTheFirstRow()
        SendsMondoFile(Main.Button4, 1, 1024)
    End Sub

    <Fact>
    Public Sub SendWebpageDataSendsTheFileToTheFirstRow()
        SendsMondoFile(Main.Button6, 1, 1536)
    End Sub

    <Fact>
    Public Sub SendBFMondoAnnouncesTheFileThenSendsItToTheFirstRow()
        Dim before As Integer = Log(1).Length
        SendsMondoFile(Main.Button3, 1, 512)
        Assert.EndsWith(":10001: SENDMONDO size 512", WaitForLog(1, before, "UDP 49153"))
    End Sub

    ''' <summary>
    ''' Presses the button, fills the form it opens and returns what the first row's stand-in logs.
    ''' </summary>
    Private Shared Function SendsForm(Of T As Form)(button As Button, fill As Action(Of T)) As String
        Dim before As Integer = Log(1).Length
        Dim pressed As IAsyncResult = Click(button)
        ' fill presses the form's button; the first button's handler returns only after the form
        ' closes.
        fill(OpenForm(Of T)())
        WaitForHandler(pressed)
        ' The log line is returned so each caller can check the decoded command.
        Return WaitForLog(1, before, "TCP")
    End Function

    Private Shared Sub SendsMondoFile(button As Button, ap As Integer, size As Integer)
        Dim before As Integer = Log(ap).Length
        ' The file's bytes come from a Random seeded with the size, so a given size always gives
        ' the same contents.
        Dim mondo As (Path As String, Data As Byte()) = MondoFile(size)
        Dim pressed As IAsyncResult = Click(button)
        ChooseFile(mondo.Path)
        WaitForHandler(pressed)
        WaitForLog(ap, before, "image of " & size & " bytes written")
        Assert.Equal(mondo.Data, Image(ap))
    End Sub

End Class
