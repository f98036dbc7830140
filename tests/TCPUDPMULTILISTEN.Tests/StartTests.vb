''' <summary>
''' Checks the main window at start and at exit: the title built from the INI or from a UDP
''' argument, values out of range put right when read, and exit storing the send target, stopping
''' the server and disposing the window.
''' </summary>
Public Class StartTests
    <Fact>
    Public Sub ShowsModeAndPortsFromIniInTitle()
        ' Sections and keys are matched whatever their case.
        WriteSettings(50110, "[tcpudp]", "Select=1")
        Dim f As frmMain = ShowMain()
        Try
            ' The title holds the mode, the version, the listen port, and the send IP, port and
            ' interval.
            Assert.Equal("UDP Ver.1.0.0 (ListenPort:50110)(Send IP:127.0.0.1,Port:50110,間隔:1Sec)", f.Text)
        Finally
            CloseMain(f)
        End Try
    End Sub

    ''' <summary>The program started by hand with the UDP argument, its window found on the display.</summary>
    <Fact>
    Public Sub UdpArgumentStartsInUdpMode()
        ' No SELECT in the file, which would win over the argument.
        WriteIni("TCPUDP_MULTI.INI", "[RECV]", "PORT=50111")
        ' Runs the built program under mono as its own process with the argument UDP. It allows up
        ' to 20 seconds for its window.
        Using p As Process = Process.Start(New ProcessStartInfo("mono", """" & Path.Combine(AppDir, "TCPUDPMULTILISTEN.exe") & """ UDP") With {.UseShellExecute = False})
            Try
                ' xwininfo prints titles in quotes, so the leading quote anchors the match at the
                ' start of the title.
                Assert.True(WaitFor(Function() WindowNames().Contains("""UDP Ver.1.0.0 (ListenPort:50111)"), 20000))
            Finally
                p.Kill()
            End Try
        End Using
    End Sub

    ''' <summary>
    ''' Returns xwininfo's tree of all windows under the root, with their titles.
    ''' </summary>
    Private Shared Function WindowNames() As String
        Dim psi As New ProcessStartInfo("xwininfo", "-root -tree") With {.UseShellExecute = False, .RedirectStandardOutput = True}
        ' Without a UTF-8 locale xwininfo shows a title holding 間隔 as a conversion failure.
        psi.EnvironmentVariables("LC_ALL") = "C.UTF-8"
        Using p As Process = Process.Start(psi)
            Return p.StandardOutput.ReadToEnd()
        End Using
    End Function

    <Fact>
    Public Sub SettingsAreNormalizedWhenRead()
        ' Every value is out of range, and no ports are given.
        WriteIni("TCPUDP_MULTI.INI", "[SYSTEM]", "SCREENSAVE=5", "DISPTYPE=-1", "[TCPUDP]", "SELECT=7", "[SEND]", "INTERVAL=0")
        Dim f As frmMain = ShowMain()
        Try
            Assert.StartsWith("UDP ", f.Text)
            Assert.EndsWith("間隔:1Sec)", f.Text)
            Assert.Equal({1, 1}, {G_ScreenShotFlag, G_DispType})
        Finally
            CloseMain(f)
        End Try
    End Sub

    <Fact>
    Public Sub ExitSavesTheSendTargetStopsTheServerAndCloses()
        WriteSettings(50185)
        ' Deleting the saved section makes the values read back come only from this exit.
        DeleteSetting("UDPTOOL")
        Dim f As frmMain = ShowMain()
        f.受信開始ToolStripButton.PerformClick()
        f.終了ToolStripButton.PerformClick()
        Pump(100)
        Assert.True(f.IsDisposed)
        ' The send port and the IP are stored under UDPTOOL, section UDPNET.
        Assert.Equal({"50185", "127.0.0.1"}, {GetSetting("UDPTOOL", "UDPNET", "Port"), GetSetting("UDPTOOL", "UDPNET", "RemoteHost")})
        ' The server started above must be stopped by the exit.
        Assert.Throws(Of SocketException)(Sub() Call New TcpClient("127.0.0.1", 50185).Close())

        f = ShowMain()
        ' The menu's exit must close the window just as the toolbar's does.
        f.終了ToolStripMenuItem.PerformClick()
        Pump(100)
        Assert.True(f.IsDisposed)
    End Sub
End Class
