''' <summary>
''' Sends the hex text of the main window's message box to peers owned by the test: a TcpListener or
''' a UdpClient bound on loopback to the send port. SND and RCV lines are checked on lstClient.
''' Accept and ReadHex pump messages while they wait, so the window keeps running on the test's
''' thread while the test blocks.
''' </summary>
Public Class SendTests
    ''' <summary>
    ''' Waits until all iCount bytes have arrived, so that one Read gets them all. Returns uppercase
    ''' hex without dashes.
    ''' </summary>
    Private Shared Function ReadHex(ByVal peer As TcpClient, ByVal iCount As Integer) As String
        Dim buf(iCount - 1) As Byte
        Assert.True(WaitFor(Function() peer.Available >= iCount))
        peer.GetStream().Read(buf, 0, iCount)
        Return Hex(buf)
    End Function

    ''' <summary>
    ''' Waits for Pending first, so AcceptTcpClient does not block the thread the program runs on.
    ''' </summary>
    Private Shared Function Accept(ByVal l As TcpListener) As TcpClient
        Assert.True(WaitFor(Function() l.Pending()))
        Return l.AcceptTcpClient()
    End Function

    <Fact>
    Public Sub TcpSendReachesThePeerShowsItsReplyAndReconnectsAfterADrop()
        WriteSettings(50160)
        Dim l As New TcpListener(IPAddress.Loopback, 50160)
        l.Start()
        Dim f As frmMain = ShowMain()
        Try
            f.txtMessage.Text = "414243"
            f.送信ToolStripButton.PerformClick()
            Using peer As TcpClient = Accept(l)
                Assert.Equal("414243", ReadHex(peer, 3))
                Assert.Contains("SND[3][414243]", Lines(f.lstClient))
                peer.GetStream().Write({&H44, &H45}, 0, 2)
                Assert.True(WaitFor(Function() Lines(f.lstClient).Contains("RCV[2][4445]")))
                ' A zero linger makes the close reset the connection. The pump lets the program
                ' see the drop, and the next send must connect anew, hence the second Accept.
                peer.LingerState = New LingerOption(True, 0)
            End Using
            Pump(200)

            f.txtMessage.Text = "4647"
            f.送信ToolStripButton.PerformClick()
            Using peer As TcpClient = Accept(l)
                Assert.Equal("4647", ReadHex(peer, 2))
            End Using
        Finally
            CloseMain(f)
            l.Stop()
        End Try
    End Sub

    ''' <summary>Two hex characters make a byte, full-width digits count, an odd last one is dropped.</summary>
    <Fact>
    Public Sub UdpSendSendsTheHexTextAsBytes()
        WriteSettings(50170, "[TCPUDP]", "SELECT=1")
        ' Bound before the window opens, so the datagram has a receiver; ReceiveTimeout bounds
        ' Receive.
        Using u As New UdpClient(New IPEndPoint(IPAddress.Loopback, 50170))
            u.Client.ReceiveTimeout = 5000
            Dim f As frmMain = ShowMain()
            Try
                ' The pairs "４１" and "4Ｆ" give 41 and 4F, and the odd last "Ｆ" is dropped.
                f.txtMessage.Text = "４１4ＦＦ"
                f.送信ToolStripButton.PerformClick()
                Dim ep As IPEndPoint = Nothing
                Assert.Equal({&H41, &H4F}, u.Receive(ep).Select(Function(b) CInt(b)).ToArray())
            Finally
                CloseMain(f)
            End Try
        End Using
    End Sub

    <Fact>
    Public Sub UdpSendToAPortOutOfRangeIsShownAsAnError()
        ' PORT=70000 comes ahead of the default send port and wins.
        WriteSettings(50171, "[TCPUDP]", "SELECT=1", "[SEND]", "PORT=70000")
        Dim f As frmMain = ShowMain()
        Try
            f.送信ToolStripButton.PerformClick()
            Assert.StartsWith("ERR[", Lines(f.lstClient).Last())
            Assert.True(f.送信ToolStripButton.Enabled)
        Finally
            CloseMain(f)
        End Try
    End Sub

    <Fact>
    Public Sub AutoSendRepeatsAfterTheIntervalWithTheMessageLocked()
        WriteSettings(50175)
        Dim l As New TcpListener(IPAddress.Loopback, 50175)
        l.Start()
        Dim f As frmMain = ShowMain()
        Try
            f.txtMessage.Text = "41"
            ' With an interval of 1 second, "4141" means two sends of 41 reached the peer before
            ' the two-byte read. While auto-send runs, the message is read-only.
            f.自動ToolStripButton.PerformClick()
            Assert.True(f.txtMessage.ReadOnly)
            Using peer As TcpClient = Accept(l)
                Assert.Equal("4141", ReadHex(peer, 2))
                f.自動ToolStripButton.PerformClick()
                Assert.False(f.txtMessage.ReadOnly)
                Assert.Equal("自動送信", f.自動ToolStripButton.Text)
            End Using
        Finally
            CloseMain(f)
            l.Stop()
        End Try
    End Sub

    <Fact>
    Public Sub DisconnectClosesTheServersClientsAndTheClientAndListeningStartsAgain()
        WriteSettings(50180)
        Dim f As frmMain = ShowMain()
        Try
            f.受信開始ToolStripButton.PerformClick()
            Using c As New TcpClient("127.0.0.1", 50180)
                f.txtMessage.Text = "41"
                ' Send and receive share port 50180, so this goes to the program's own server.
                f.送信ToolStripButton.PerformClick()
                Assert.True(WaitFor(Function() Lines(f.lstListen).Contains("RCV[1][41]")))
                f.切断ToolStripButton.PerformClick()
                c.ReceiveTimeout = 5000
                ' A read of 0 bytes means the server side closed the connection.
                Assert.Equal(0, c.GetStream().Read(New Byte(0) {}, 0, 1))
                Assert.Contains("<TCP Client Close>" & vbCrLf, Lines(f.lstClient))
            End Using
            Assert.True(f.受信開始ToolStripButton.Enabled)
            f.受信開始ToolStripButton.PerformClick()
            ' Connecting without an exception shows the server listens again.
            Using c As New TcpClient("127.0.0.1", 50180)
            End Using
        Finally
            CloseMain(f)
        End Try
    End Sub

    ''' <summary>ASCII display: bytes outside 0x20-0x7A show as &lt;XX&gt;, on both sides.</summary>
    <Fact>
    Public Sub AsciiDisplayShowsTextOnBothSides()
        ' DISPTYPE=1 selects ASCII. The count is the length of the shown text: 6 for the three
        ' bytes "AB<0D>" and 5 for the two bytes "C<7E>".
        WriteSettings(50200, "[SYSTEM]", "DISPTYPE=1")
        WriteIni("RESPONSE.INI", "[RECVANDRESP]", "RECV01=41420D", "RESP01=437E")
        Dim f As frmMain = ShowMain()
        Try
            f.受信開始ToolStripButton.PerformClick()
            f.txtMessage.Text = "41420D"
            ' The three bytes match RECV01, so the server's reply 437E comes back to the client.
            f.送信ToolStripButton.PerformClick()
            Assert.Contains("SND[6][AB<0D>]", Lines(f.lstClient))
            Assert.True(WaitFor(Function() Lines(f.lstListen).Contains("RCV[6][AB<0D>]")))
            Assert.True(WaitFor(Function() Lines(f.lstClient).Contains("RCV[5][C<7E>]")))
        Finally
            CloseMain(f)
        End Try
    End Sub
End Class
