Public Class StartTests
    <Fact>
    Public Sub ShowsModeAndPortsFromIniInTitle()
        WriteSettings(50110, "[TCPUDP]", "SELECT=1")
        Dim f As frmMain = ShowMain()
        Try
            Assert.Equal("UDP Ver.1.0.0 (ListenPort:50110)(Send IP:127.0.0.1,Port:50110,間隔:1Sec)", f.Text)
        Finally
            CloseMain(f)
        End Try
    End Sub

    ''' <summary>The program started by hand with the UDP argument, its window found on the display.</summary>
    <Fact>
    Public Sub UdpArgumentStartsInUdpMode()
        WriteSettings(50111)
        Using p As Process = Process.Start(New ProcessStartInfo("mono", """" & Path.Combine(AppDir, "TCPUDPMULTILISTEN.exe") & """ UDP") With {.UseShellExecute = False})
            Try
                Assert.True(WaitFor(Function() WindowNames().Contains("""UDP Ver.1.0.0 (ListenPort:50111)"), 20000))
            Finally
                p.Kill()
            End Try
        End Using
    End Sub

    Private Shared Function WindowNames() As String
        Dim psi As New ProcessStartInfo("xwininfo", "-root -tree") With {.UseShellExecute = False, .RedirectStandardOutput = True}
        Using p As Process = Process.Start(psi)
            Return p.StandardOutput.ReadToEnd()
        End Using
    End Function
End Class
