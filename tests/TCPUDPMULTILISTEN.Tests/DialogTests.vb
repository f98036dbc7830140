''' <summary>
''' Drives each settings dialog of the main window through its menu item with UseDialog, which arms
''' a timer that answers the dialog from inside its own message loop and then clicks the item. Each
''' test writes a fresh TCPUDP_MULTI.INI on a port of its own and shows the main window. After the
''' dialog closes, the test checks the globals the dialog stored and the INI lines it wrote. Message
''' boxes raised inside a dialog are answered by AnswerMessage, armed just before the click that
''' shows them. CloseMain in Finally disposes the window so the next test starts without its
''' sockets.
''' </summary>
Public Class DialogTests
    <Fact>
    Public Sub ConfigShowsStoresAndWritesTheSettingsAndBackDiscardsEdits()
        WriteSettings(50190)
        Dim f As frmMain = ShowMain()
        Try
            ' Filled by the callback while the dialog is open and read only after UseDialog
            ' returns, so this relies on the dialog being shown modally.
            Dim shownFields() As String = Nothing
            UseDialog(Of FrmConfig)(f.基本設定ToolStripMenuItem,
                Sub(d)
                    shownFields = {d.txtRECVPort.Text, d.txtSENDIP.Text, d.txtSENDPort.Text, d.txtINTERVAL.Text, d.optDspHex.Checked.ToString}
                    d.txtRECVPort.Text = "50191"
                    d.txtSENDIP.Text = "localhost"
                    d.txtSENDPort.Text = "50192"
                    d.txtINTERVAL.Text = "7"
                    d.optDspASCII.Checked = True
                    d.CmdSubmit.PerformClick()
                End Sub)
            Assert.Equal({"50190", "127.0.0.1", "50190", "1", "True"}, shownFields)
            ' The order is listen port, send port, interval and display type, where 1 is what
            ' choosing ASCII stores.
            Assert.Equal({50191, 50192, 7, 1}, {G_ListenPortNo, G_SendPortNo, G_SendInterval, G_DispType})
            Assert.Equal("localhost", G_SendIP)
            Dim sIni() As String = ReadIni("TCPUDP_MULTI.INI")
            ' The filter keeps DISPTYPE, the two lines holding "=5019" (both ports) and the lines
            ' starting with "I" (IP and INTERVAL). The expected order is the order WriteSettings
            ' wrote, so each value must have been written over its own line rather than appended.
            Assert.Equal({"DISPTYPE=1", "IP=localhost", "PORT=50192", "INTERVAL=7", "PORT=50191"}, sIni.Where(Function(s) s.StartsWith("DISPTYPE") OrElse s.Contains("=5019") OrElse s.StartsWith("I")))

            ' Exit must discard the edit, so the interval stays at the 7 stored by the first
            ' submit.
            UseDialog(Of FrmConfig)(f.基本設定ToolStripMenuItem,
                Sub(d)
                    d.txtINTERVAL.Text = "9"
                    d.CmdExit.PerformClick()
                End Sub)
            Assert.Equal(7, G_SendInterval)
        Finally
            CloseMain(f)
        End Try
    End Sub

    <Fact>
    Public Sub SelectStoresTheModeAndAChangeStopsAutoSendServerAndClient()
        ' Auto-send over TCP to the program's own server, seen as RCV[1][41] on the listen list,
        ' makes a server, a client and the timer all live before the mode changes.
        WriteSettings(50195)
        Dim f As frmMain = ShowMain()
        Try
            f.受信開始ToolStripButton.PerformClick()
            f.txtMessage.Text = "41"
            f.自動ToolStripButton.PerformClick()
            Assert.True(WaitFor(Function() Lines(f.lstListen).Contains("RCV[1][41]")))

            UseDialog(Of FrmSelectTCPUDP)(f.TCPUDP選択ToolStripMenuItem,
                Sub(d)
                    d.optUDP.Checked = True
                    d.CmdSubmit.PerformClick()
                End Sub)
            ' Choosing UDP stores 1 both in the global and as SELECT=1 in the INI.
            Assert.Equal(1, G_TCP_UDP)
            Assert.Contains("SELECT=1", ReadIni("TCPUDP_MULTI.INI"))
            ' The change must undo everything auto-send started: the caption is back, the timer is
            ' off, the client is closed, and the TCP server no longer accepts, so a new connection
            ' throws SocketException.
            Assert.Equal("自動送信", f.自動ToolStripButton.Text)
            Assert.False(f.tmrAuto.Enabled)
            Assert.Contains("<TCP Client Close>" & vbCrLf, Lines(f.lstClient))
            Assert.Throws(Of SocketException)(Sub() Call New TcpClient("127.0.0.1", 50195).Close())
        Finally
            CloseMain(f)
        End Try
    End Sub

    <Fact>
    Public Sub ResponsesAreAddedDeletedPickedAndSaved()
        WriteSettings(50196)
        ' Three pairs are registered as entries 1 to 3.
        WriteIni("RESPONSE.INI", "[RECVANDRESP]", "RECV01=A1", "RESP01=B1", "RECV02=A2", "RESP02=B2", "RECV03=A3", "RESP03=B3")
        Dim f As frmMain = ShowMain()
        Try
            Dim asked As List(Of String) = Nothing
            Dim shownAfterDelete() As String = Nothing
            Dim picked() As String = Nothing
            UseDialog(Of FrmResponseReg)(f.レスポンス登録ToolStripMenuItem,
                Sub(d)
                    d.txtNo.Text = "4"
                    d.txtRECV.Text = "A4"
                    d.txtRESP.Text = "B4"
                    d.btnADD.PerformClick()
                    ' The confirmation is modal and blocks btnDel's click until it is answered, so
                    ' its answer is armed before the click.
                    d.txtNo.Text = "2"
                    asked = AnswerMessage("Yes")
                    d.btnDel.PerformClick()
                    ' The fields after the delete show A3/B3, the entry that moved up into No 2.
                    shownAfterDelete = {d.txtRECV.Text, d.txtRESP.Text}
                    ' A double-click on the row of No 3 of the grid sorted by the request, as the grid raises it.
                    d.DataGridView1.Sort(d.DataGridView1.Columns(1), ComponentModel.ListSortDirection.Descending)
                    ' The row is looked up by its number cell "03" because sorting moves rows.
                    ' With requests A4, A3 and A1 sorted descending, "03" (A4) is row 0.
                    Dim iRow As Integer = d.DataGridView1.Rows.Cast(Of DataGridViewRow).First(Function(r) CStr(r.Cells(0).Value) = "03").Index
                    d.DataGridView1.Rows(iRow).Selected = True
                    ' OnCellDoubleClick is protected, so reflection calls it to raise the
                    ' CellDoubleClick event.
                    GetType(DataGridView).GetMethod("OnCellDoubleClick", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(d.DataGridView1, {New DataGridViewCellEventArgs(1, iRow)})
                    picked = {d.txtNo.Text, d.txtRECV.Text, d.txtRESP.Text}
                    d.btnSET.PerformClick()
                End Sub)
            Assert.Equal({"No.2の登録を削除してよろしいですか。"}, asked)
            Assert.Equal({"A3", "B3"}, shownAfterDelete)
            Assert.Equal({"3", "A4", "B4"}, picked)
            ' Index 0 is skipped. After the delete, A3 and A4 each moved down one number and No 4
            ' is left empty.
            Assert.Equal({"A1", "A3", "A4", ""}, G_PROTOCOL_RECV.Skip(1).Take(4))
            Dim sIni() As String = ReadIni("RESPONSE.INI")
            ' The file holds the shifted pairs and keeps the vacated No 4 as an empty RECV04=
            ' line.
            Assert.Equal({"RECV02=A3", "RESP03=B4", "RECV04="}, sIni.Where(Function(s) {"RECV02=A3", "RESP03=B4", "RECV04="}.Contains(s)))
        Finally
            CloseMain(f)
        End Try
    End Sub

    <Fact>
    Public Sub ResponsesRefuseABadNoOrAnEmptyWordAndCancelReloads()
        WriteSettings(50197)
        WriteIni("RESPONSE.INI", "[RECVANDRESP]", "RECV01=A1", "RESP01=B1")
        Dim f As frmMain = ShowMain()
        Try
            Dim shown As New List(Of String)
            Dim stored As String = Nothing
            ' Arms the OK answer, clicks, then adds what the box showed, so each of the three
            ' refusals adds one message.
            Dim refused = Sub(btn As Button)
                              Dim answered As List(Of String) = AnswerMessage("OK")
                              btn.PerformClick()
                              shown.AddRange(answered)
                          End Sub
            UseDialog(Of FrmResponseReg)(f.レスポンス登録ToolStripMenuItem,
                Sub(d)
                    ' No 11 and, below, No 0 are both refused.
                    d.txtNo.Text = "11"
                    d.txtRECV.Text = "A2"
                    d.txtRESP.Text = "B2"
                    refused(d.btnADD)
                    d.txtNo.Text = "0"
                    refused(d.btnDel)
                    d.txtNo.Text = "2"
                    ' An empty response is refused even with a valid number.
                    d.txtRESP.Text = ""
                    refused(d.btnADD)
                    d.txtRESP.Text = "B2"
                    d.btnADD.PerformClick()
                    ' Read while the dialog is still open: the add has already changed the global.
                    stored = G_PROTOCOL_RECV(2)
                    d.btnCancel.PerformClick()
                End Sub)
            Assert.Equal(Enumerable.Repeat("入力データが間違っています。", 3), shown)
            Assert.Equal("A2", stored)
            ' Cancel leaves No 2 empty again, as in RESPONSE.INI, which only ever held No 1.
            Assert.Equal("", G_PROTOCOL_RECV(2))
        Finally
            CloseMain(f)
        End Try
    End Sub
End Class
