''' <summary>
''' Starts the listener from the main window and sends to it from TcpClient or UdpClient on
''' loopback. It then pumps messages until the listen list box shows "RCV[byte count][hex]" lines,
''' read through Lines without their time stamps.
''' </summary>
Public Class ReceiveTests
    <Fact>
    Public Sub TcpShowsEachClientAndAnswersARegisteredRequest()
        WriteSettings(50120)
        WriteIni("RESPONSE.INI", "[RECVANDRESP]", "RECV01=0102", "RESP01=0A0B0C")
        Dim f As frmMain = ShowMain()
        Try
            f.受信開始ToolStripButton.PerformClick()
            ' c1 sends the unregistered ABC, while c2 sends 01 02, which matches RECV01=0102. Only
            ' c2 should get RESP01's three bytes 0A 0B 0C.
            Using c1 As New TcpClient("127.0.0.1", 50120), c2 As New TcpClient("127.0.0.1", 50120)
                c1.GetStream().Write({&H41, &H42, &H43}, 0, 3)
                c2.GetStream().Write({1, 2}, 0, 2)
                Dim reply(2) As Byte
                ' Bounds the blocking Read below at five seconds.
                c2.ReceiveTimeout = 5000
                Assert.Equal(3, c2.GetStream().Read(reply, 0, 3))
                Assert.Equal("0A0B0C", Hex(reply))
                Assert.True(WaitFor(Function() Lines(f.lstListen).Contains("RCV[3][414243]") AndAlso Lines(f.lstListen).Contains("RCV[2][0102]")))
            End Using
        Finally
            CloseMain(f)
        End Try
    End Sub

    <Fact>
    Public Sub UdpShowsTheDatagram()
        ' SELECT=1 comes ahead of WriteSettings' SELECT=0 and so wins.
        WriteSettings(50130, "[TCPUDP]", "SELECT=1")
        Dim f As frmMain = ShowMain()
        Try
            f.受信開始ToolStripButton.PerformClick()
            Using u As New UdpClient()
                u.Send({&H41, &H42, &H43}, 3, "127.0.0.1", 50130)
            End Using
            Assert.True(WaitFor(Function() Lines(f.lstListen).Contains("RCV[3][414243]")))
        Finally
            CloseMain(f)
        End Try
    End Sub

    <Fact>
    Public Sub ListenPortOutOfRangeIsRefused()
        ' One port below and one above the port range.
        For Each iPort As Integer In {0, 70000}
            WriteSettings(iPort)
            Dim f As frmMain = ShowMain()
            Try
                ' Armed before the click, because the message box blocks it.
                Dim shown As List(Of String) = AnswerMessage("OK")
                f.受信開始ToolStripButton.PerformClick()
                Assert.Equal({"正しいポート番号を指定してください。"}, shown)
                Assert.True(f.受信開始ToolStripButton.Enabled)
                Assert.Empty(f.lstListen.Items)
            Finally
                CloseMain(f)
            End Try
        Next
    End Sub

    <Fact>
    Public Sub ListenPortInUseIsShownAndCanBeTriedAgain()
        WriteSettings(50140)
        ' Holding the port here makes the start fail with an ERR line, and the button must stay
        ' enabled for a retry.
        Dim l As New TcpListener(IPAddress.Loopback, 50140)
        l.Start()
        Dim f As frmMain = ShowMain()
        Try
            f.受信開始ToolStripButton.PerformClick()
            Assert.StartsWith("ERR[", Lines(f.lstListen).Last())
            Assert.True(f.受信開始ToolStripButton.Enabled)
        Finally
            CloseMain(f)
            ' Stopped after the window closes and in Finally, so the port is freed even when an
            ' assert fails.
            l.Stop()
        End Try
    End Sub
End Class
