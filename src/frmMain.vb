' Main window of a TCP/UDP test tool. It sends hex-encoded data to a configured host, listens on a
' port, and shows sent and received traffic with time stamps in two list boxes, writing each line
' to a day-of-month log as well. Work that must touch the UI is driven by 100 ms timers. Each tick
' either takes an entry from a received-data queue or writes a marker string into a hidden text
' box, and that box's TextChanged handler does the read or send and then clears the box. The TCP
' server accepts on a background thread and gives each of up to four connections its own thread
' running ClientTcpIp.ReadWrite. The TCP client connects on demand before a send and is polled by
' tmrTCPClient, and G_TCP_UDP (0 TCP, 1 UDP) picks the transport for sending, listening and the
' title.
Imports System.Drawing.Printing
Imports System.Threading
Imports System.Windows.Forms.Form
Imports System.Drawing.Drawing2D
Imports TCPUDP_MULTILISTEN.ModLOGDayOfMonth
Imports System.IO
Imports System.Text
Imports System.Drawing.Imaging

Imports System.Net
Imports System.Net.Sockets
Public Class frmMain

    ''' <summary>
    ''' Chooses the TCP server style when G_TCP_UDP is 0. A value of 0 uses the single-connection
    ''' listener polled by tmrListen_Tick and read in txtEventListen_TextChanged. Any other value
    ''' uses DoTCPListenStart with its accept thread and up to four ReadWrite threads.
    ''' </summary>
    Private Loc_ListenType As Integer = 1

    ' Encoding クラスのインスタンス (UTF16LE)
    Private encUni As System.Text.Encoding = System.Text.Encoding.GetEncoding("utf-16")
    ' Encoding クラスのインスタンス (SJIS)
    Private encSjis As System.Text.Encoding = System.Text.Encoding.GetEncoding("shift-jis")

    Private Loc_FirstTime As Long

    ''' <summary>
    ''' tmrAuto runs every 100 ms, so ten ticks make one second; Loc_ClientInterval is the send
    ''' interval in seconds times this.
    ''' </summary>
    Private Const C_TICKSPERSEC As Integer = 10

    'オートモードのシステムカウンタ
    Private Loc_SystemCount As Integer

    'オート時の送信間隔
    Private Loc_ClientInterval As Integer

    Private Const C_ME As String = "TCPUDP_MULTI"

    Private Const C_TITLE_TCP As String = "TCP"
    Private Const C_TITLE_UDP As String = "UDP"

    Private memoryImage As Bitmap

    '用紙幅
    Private LocPaperWidth As Integer
    '用紙高
    Private LocPaperHeight As Integer

    Public G_MSG_COMMON_SAVEOK As String = "ファイル保存が完了しました。"
    Public G_MSG_COMMON_SAVENG As String = "ファイル保存が失敗しました。"

    Private C_AUTO As String = "自動送信"
    Private C_STOP As String = "自動停止"

    ''' <summary>
    ''' State of the single-connection listener. OpenFlag1 is 1 while the listener is started, and
    ''' ConnnectFlag1 is 1 while an accepted client is held. The stream is fetched in
    ''' txtEventListen_TextChanged and dropped together with the client.
    ''' </summary>
    Private Loc_TcpListenerOpenFlag1 As Integer = 0
    Private Loc_TcpListenConnnectFlag1 As Integer = 0
    Private Loc_objTcpListener1 As System.Net.Sockets.TcpListener = Nothing
    Private Loc_objTcpListenClient1 As System.Net.Sockets.TcpClient = Nothing
    Private Loc_objNetworkStream1 As NetworkStream = Nothing
    ''' <summary>
    ''' Marker written into txtEventListen by tmrListen_Tick; txtEventListen_TextChanged acts only
    ''' when the text equals it.
    ''' </summary>
    Private Const C_EVENT1 As String = "#EVENT1#"

    ''' <summary>
    ''' Marker shared by txtEventTCPClient and txtEventAuto; their TextChanged handlers run only
    ''' when the box holds exactly this string.
    ''' </summary>
    Private Const C_TCP_EVENT As String = "#TCPEVENT#"
    ''' <summary>
    ''' One accepted server connection: the slot index it takes in Loc_TCPClient, its socket and the
    ''' socket's stream. ReadWrite uses these from its own thread, and DoTCPListenStop closes them
    ''' from the UI thread.
    ''' </summary>
    Class ClientTcpIp
        Public intNo As Integer
        Public objSck As System.Net.Sockets.TcpClient
        Public objStm As System.Net.Sockets.NetworkStream

        ''' <summary>
        ''' Each pass reads up to 1024 bytes, queues them as hex and writes back any registered
        ''' reply. Read returning 0 means the peer closed, which ends the loop. Any exception also
        ''' ends it and closes the stream and socket, including one from a stream closed by
        ''' DoTCPListenStop.
        ''' </summary>
        Public Sub ReadWrite()
            Dim bytReceiveBuffer() As Byte
            Dim intByte As Integer
            Dim sRecv As String
            Dim sSend As String
            Dim i1 As Integer
            Dim bytSend() As Byte
            Dim j As Integer

            Try
                While True
                    ' A fresh 1024-byte buffer on each pass; only the first intByte bytes are
                    ' turned into hex.
                    ReDim bytReceiveBuffer(1023)
                    intByte = objStm.Read(bytReceiveBuffer, 0, bytReceiveBuffer.GetLength(0))
                    If intByte > 0 Then
                        sRecv = DoRetHex_ByByte(bytReceiveBuffer, intByte)
                        Call DoSetQueueRCVDATA_CheckMax(sRecv)

                        '------------------------------------------------------
                        '受信データからレスポンス文字列を取得する。
                        '存在しない場合、""とする。
                        '------------------------------------------------------
                        sSend = DoSearchResponseWord(sRecv)
                        '------------------------------------------------------
                        '受信データにレスポンス文字がある場合（""でない場合）
                        'データをバイナリで送信する。
                        '------------------------------------------------------
                        If sSend <> "" Then
                            ' Two hex digits make one byte. For example, a reply "06A1" gives i1 =
                            ' 2 and sends the bytes from "06" and "A1", and an odd trailing digit
                            ' is dropped. ReDim makes i1 + 1 elements, but only i1 are written.
                            i1 = sSend.Length \ 2
                            ReDim bytSend(i1)
                            For j = 1 To i1
                                bytSend(j - 1) = Convert.ToByte(DoRetValHex(sSend.Substring((j - 1) * 2, 2)))
                            Next
                            objStm.Write(bytSend, 0, i1)
                        End If
                    Else
                        objStm.Close()
                        objSck.Close()
                        Exit While
                    End If
                End While

            Catch ex As Exception
                objStm.Close()
                objSck.Close()
            End Try

        End Sub

    End Class
    ''' <summary>
    ''' Set to 1 when DoTCPListenStart creates the listener and put back to 0 when Start fails;
    ''' DoTCPListenStop does nothing while it is 0.
    ''' </summary>
    Private Loc_TCPListenerOPENFlag As Integer = 0
    Private Loc_TCPListener As System.Net.Sockets.TcpListener
    ''' <summary>
    ''' Four connection slots, indices 0 to 3. ServerThread fills them and DoTCPListenStop closes
    ''' them, each on its own thread.
    ''' </summary>
    Private Loc_TCPClient(3) As ClientTcpIp


    ''' <summary>
    ''' 1 while Loc_objTcpClient is connected by DoTCPOpen1; DoTCPClientClose sets it back to 0. The
    ''' sends and the receive poll test it before touching the client.
    ''' </summary>
    Private Loc_TCPClientOpenFlag As Integer = 0
    Private Loc_TCPIPClientAdr As String
    Private Loc_TCPClientPort As Integer

    Private Loc_objTcpClient As TcpClient = Nothing

    ''' <summary>
    ''' Created from Loc_objTcpClient by the send routines and cleared whenever the client is closed
    ''' or reopened, so the next send fetches the stream of the current connection.
    ''' </summary>
    Private Loc_objNetStream As NetworkStream = Nothing
    ' 受信データ保持用
    Private Loc_bytReceiveBuffer(2048) As Byte

    Private Const C_FILEEXT As String = ".JPG"
    Private Const C_FILTER As String = "JPGファイル(*.JPG)|*.JPG"
    Private Const C_PIC_DEFAULTFILENAME As String = "Screen"

    '##################################################################################################################
    'サブルーチン名	：SendMessage()
    '機能			：送信
    '##################################################################################################################
    Private Sub SendMessage()
        Dim Buffer() As Byte
        Dim nPort As Integer
        Dim sHost As String = G_SendIP.Trim
        nPort = G_SendPortNo
        ' A new connection is opened for each message and closed at the end, so nothing is held
        ' between these sends.
        Dim objTcpClient As New System.Net.Sockets.TcpClient(sHost, nPort)
        Dim objNetStream As NetworkStream = objTcpClient.GetStream()

        Dim str1 As String

        str1 = Trim(txtMessage.Text)
        Try
            Buffer = System.Text.Encoding.UTF8.GetBytes(str1)
            objNetStream.Write(Buffer, 0, Buffer.Length)

            Me.lstClient.Items.Add("SENT:" + str1)
        Catch ex As Exception
            Me.lstClient.Items.Add(ex.Message())
        End Try
        objTcpClient.Close()

    End Sub
    Private Sub DoInitScreen()

        'リストの内容を消去する。
        Me.lstListen.Items.Clear()
        Me.lstClient.Items.Clear()

        ' Sets the auto button to its start caption, which 自動ToolStripButton_Click compares
        ' against to decide between starting and stopping.
        Me.自動ToolStripButton.Text = C_AUTO

        Me.txtMessage.Text = G_DefaultSndText

        Call DoDispTitle()

    End Sub

    ''' <summary>
    ''' Builds the window title from the mode and the current settings. For example, with G_TCP_UDP
    ''' = 1, listen port 5000, send port 6000 and interval 3 it gives "UDP Ver.&lt;GC_VerNo&gt;
    ''' (ListenPort:5000)(Send IP:&lt;G_SendIP&gt;,Port:6000,間隔:3Sec)".
    ''' </summary>
    Private Sub DoDispTitle()


        If G_TCP_UDP = 0 Then
            Me.Text = C_TITLE_TCP
        Else
            Me.Text = C_TITLE_UDP
        End If

        Me.Text = Me.Text + " Ver." + GC_VerNo
        Me.Text = Me.Text + " (ListenPort:" + G_ListenPortNo.ToString + ")"
        Me.Text = Me.Text + "(Send IP:" + G_SendIP + ",Port:" + G_SendPortNo.ToString + ",間隔:" + G_SendInterval.ToString + "Sec)"


    End Sub

    Private Sub txtMessage_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)

        ' Enter sends the box's text through SendMessage, and marking the key handled keeps the
        ' carriage return out of the text.
        If e.KeyChar = ControlChars.Cr Then
            Call SendMessage()
            e.Handled = True
        End If
    End Sub


    Private Sub frmMain_FormClosing(sender As Object, e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing

        ' SaveSetting writes to the per-user VB program settings area of the registry, under
        ' application UDPTOOL and section UDPNET.
        SaveSetting("UDPTOOL", "UDPNET", "Port", G_SendPortNo.ToString)
        SaveSetting("UDPTOOL", "UDPNET", "RemoteHost", G_SendIP)

        'TCP待ち受け中であれば、停止する。
        Call DoTCPListenStop()


    End Sub

    Private Sub frmMain_Load(sender As Object, e As System.EventArgs) Handles Me.Load
        Call KSPLoggingInit_WithMainName(C_ME)

        G_MyIcon = My.Resources.icoTCPUDP_MULTI
        G_bBackColor = Me.BackColor

        Call KSPCenterForm(Me)

        ' TCP is the default. A first command-line argument of exactly "UDP" switches to UDP
        ' before DoInit and the screen setup run.
        G_TCP_UDP = 0

        Dim lRet As Integer
        lRet = KSPGetCommandLine()
        If lRet > 0 Then
            If G_CmdLineArgs(1) = C_TITLE_UDP Then
                G_TCP_UDP = 1
            End If
        End If


        Call DoInit(C_ME)

        Call DoInitScreen()

    End Sub

    Private Sub レスポンス登録ToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles レスポンス登録ToolStripMenuItem.Click
        Call subRESPREG()

    End Sub

    Private Sub 基本設定ToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles 基本設定ToolStripMenuItem.Click
        Call subConfig()

    End Sub

    Private Sub TCPUDP選択ToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles TCPUDP選択ToolStripMenuItem.Click
        Dim iTCPUDP As Integer

        ' Holds the mode from before the dialog. Auto sending, the TCP server and the TCP client
        ' are stopped only if the dialog changed the mode, since they belong to the old one.
        iTCPUDP = G_TCP_UDP

        Call subSelectTCPUDP()
        If iTCPUDP <> G_TCP_UDP Then

            Call DoAutoModeStop()
            Call DoTCPListenStop()
            Call DoTCPClientClose()

        End If
    End Sub

    Private Sub 終了ToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles 終了ToolStripMenuItem.Click
        Me.Close()
    End Sub

    Private Sub 送信ToolStripButton_Click(sender As System.Object, e As System.EventArgs) Handles 送信ToolStripButton.Click
        Dim sSend As String
        Dim iRet As Integer

        ' Disabled for the whole send. The TCP path pumps messages with DoEvents, so tmrAuto can
        ' tick during a send, and txtEventAuto_TextChanged clicks this button only while it is
        ' enabled.
        Me.送信ToolStripButton.Enabled = False

        sSend = Me.txtMessage.Text

        If G_TCP_UDP = 0 Then
            ' The return value is not used here, because a failed TCP send has already been
            ' written to the client list by DoSendTCPClient_Bin_Sub.
            iRet = DoSendTCP1_Bin(sSend)
        Else
            Try
                Call KSPUDP_Send_BINHEX(sSend, G_SendIP, G_SendPortNo)
            Catch ex As Exception
                ' A host that does not resolve or a port out of range; the TCP send shows its errors too.
                Call DoDispTextClient("ERR[" + Err.Description + "]")
            End Try
        End If

        Me.送信ToolStripButton.Enabled = True

    End Sub

    Private Sub 自動ToolStripButton_Click(sender As System.Object, e As System.EventArgs) Handles 自動ToolStripButton.Click
        Me.自動ToolStripButton.Enabled = False
        ' The caption acts as the mode flag: C_AUTO means stopped, so a click starts sending.
        ' DoAutoModeStart and DoAutoModeStop swap the caption.
        If Me.自動ToolStripButton.Text = C_AUTO Then
            Call DoAutoModeStart()
        Else
            Call DoAutoModeStop()
        End If
        Me.自動ToolStripButton.Enabled = True
    End Sub

    Private Sub DoAutoModeStart()

        '送信開始する。
        Me.自動ToolStripButton.Text = C_STOP

        'オート時の送信間隔は下限１秒
        Me.tmrAuto.Interval = 100
        Me.tmrAuto.Enabled = True

        Me.送信ToolStripButton.Enabled = True
        ' 切断 is disabled while auto-sending so the client connection is not closed under the
        ' timer; DoAutoModeStop enables it again.
        Me.切断ToolStripButton.Enabled = False

        ' Locked because every automatic send reads this text.
        Me.txtMessage.ReadOnly = True

    End Sub
    Private Sub DoAutoModeStop()

        Me.自動ToolStripButton.Text = C_AUTO

        '送信停止する。
        Me.tmrAuto.Enabled = False

        Me.送信ToolStripButton.Enabled = True
        Me.切断ToolStripButton.Enabled = True

        Me.txtMessage.ReadOnly = False

    End Sub


    Private Sub 受信開始ToolStripButton_Click(sender As System.Object, e As System.EventArgs) Handles 受信開始ToolStripButton.Click

        ' A port outside 1-65535 is rejected here; a TCP listen on it would throw.
        If G_ListenPortNo < 1 Or G_ListenPortNo > 65535 Then
            MsgBox("正しいポート番号を指定してください。", MsgBoxStyle.Critical, Me.Text)
            Exit Sub
        End If

        ' Enabled again by DoTCPListenStop and by the failure paths of DoTCPListenStart and the
        ' UDP start below, so the port is not opened twice while listening.
        Me.受信開始ToolStripButton.Enabled = False

        Call DoDispListen("Listen Start...")

        If G_TCP_UDP = 0 Then
            If Loc_ListenType = 0 Then
                Call TCPListen_Open1()
            Else
                Call DoTCPListenStart()
            End If
        Else
            Try
                Call KSPUDP_RecvAsync(G_ListenPortNo)
            Catch ex As Exception
                ' The port is in use, as in DoTCPListenStart.
                Call DoDispListen("ERR[" + Err.Description + "]")
                Me.受信開始ToolStripButton.Enabled = True
                Exit Sub
            End Try
            '100msec
            Me.tmrListen.Interval = 100
            Me.tmrListen.Start()
        End If

    End Sub

    Private Sub 切断ToolStripButton_Click(sender As System.Object, e As System.EventArgs) Handles 切断ToolStripButton.Click

        ' DoTCPListenStop returns early if no server was started, and DoTCPClientClose only lists
        ' a "HasBeenClosed" line when no client is open.
        Call DoTCPListenStop()

        Call DoTCPClientClose()

    End Sub


    Private Sub ToolStripButton2_Click(sender As System.Object, e As System.EventArgs) Handles ToolStripButton2.Click
        ' G_ScreenShotFlag 0 prints the window; any other value saves it as a JPG file.
        If G_ScreenShotFlag = 0 Then
            Call ScreenCopy_PrintScreen()
        Else
            Dim iRet As Integer
            iRet = DoSaveMyScreen()
        End If
    End Sub

    Private Sub 終了ToolStripButton_Click(sender As System.Object, e As System.EventArgs) Handles 終了ToolStripButton.Click
        Me.Close()
    End Sub
    ''' <summary>
    ''' 指定時間間隔でTick 
    ''' </summary>
    Private Sub tmrListen_Tick(sender As Object, e As System.EventArgs) Handles tmrListen.Tick

        Dim iCount As Integer
        Dim s1 As String

        If G_TCP_UDP = 0 Then
            If Loc_ListenType = 0 Then

                Try
                    ' Single-connection path: nothing runs until TCPListen_Open1 has started the
                    ' listener.
                    If Loc_TcpListenerOpenFlag1 = 0 Then
                        Exit Sub
                    End If

                    ' A waiting connection replaces the current one. The held client is closed
                    ' first, so only the newest connection is served.
                    If Loc_objTcpListener1.Pending = True Then
                        If Loc_TcpListenConnnectFlag1 = 1 Then
                            Call TCPListenClient_Close1()
                        End If

                        Loc_objTcpListenClient1 = Loc_objTcpListener1.AcceptTcpClient()
                        Loc_TcpListenConnnectFlag1 = 1
                    Else
                        If Loc_TcpListenConnnectFlag1 = 0 Then
                            Exit Sub
                        End If
                    End If

                    ' Writing C_EVENT1 raises txtEventListen_TextChanged, which reads the waiting
                    ' data and clears the box. While the box still holds the marker, the write is
                    ' skipped.
                    If Loc_TcpListenConnnectFlag1 = 1 Then
                        If txtEventListen.Text = "" Then
                            txtEventListen.Text = C_EVENT1
                        End If
                    End If
                Catch ex As Exception
                    Call KSPWrite_Logging(G_MyLOGLevelAlways, 2, "frmMain:tmrTCP_Tick:例外エラー:" + Err.Description)
                    Call DoDispListen("ERR[" + Err.Description + "]")
                End Try
            Else
                ' Multi-client path: at most one queued entry, filled by the ReadWrite threads, is
                ' shown per 100 ms tick.
                If DoRetQueueRCVDATACnt() > 0 Then
                    s1 = DoGetQueueRCVDATA()
                    Call DoDispListen_RcvData(s1)
                End If
            End If


        Else
            ' UDP takes one string from the received-data queue per tick.
            iCount = DoRetQueueRCVDATACnt()
            If iCount < 1 Then
                Exit Sub
            End If

            'イベントキューからデータを取り出す。
            Dim str As String
            str = DoGetQueueRCVDATA()
            '表示する。
            Call DoDispListen_RcvData(str)

        End If

    End Sub


    ''' <summary>
    ''' TEXTイベントでListen
    ''' </summary>
    Private Sub txtEventListen_TextChanged(sender As Object, e As EventArgs) Handles txtEventListen.TextChanged

        ' Only the single-connection listener uses this box. In the other mode any text is
        ' cleared, which re-enters here with "" and stops at the check below.
        If Loc_ListenType <> 0 Then
            Me.txtEventListen.Text = ""
            Exit Sub
        End If
        Dim bytReceive(2048) As Byte
        Dim iRet As Integer
        Dim s1 As String

        '新規ならイベントを無視する。
        If Me.txtEventListen.Text = "" Then
            Exit Sub
        End If

        If Me.txtEventListen.Text <> C_EVENT1 Then
            Me.txtEventListen.Text = ""
            Exit Sub
        End If

        ' A client that is no longer connected is dropped and its flag reset, so tmrListen_Tick
        ' accepts the next connection without closing anything first.
        If Loc_objTcpListenClient1.Connected = False Then
            Call TCPListenClient_Close1()
            Me.txtEventListen.Text = ""
            Exit Sub
        End If


        Try
            ' The stream is fetched once per accepted client and reset to Nothing when that client
            ' is closed.
            If Loc_objNetworkStream1 Is Nothing Then
                Loc_objNetworkStream1 = Loc_objTcpListenClient1.GetStream()
            End If

            While (True)

                ' The DataAvailable test keeps Read from blocking the UI thread; the loop drains
                ' what has arrived, up to 2049 bytes per Read.
                If Loc_objNetworkStream1.DataAvailable = True Then

                    iRet = Loc_objNetworkStream1.Read(bytReceive, 0, bytReceive.Length)

                    If iRet > 0 Then
                        s1 = DoRetHex_ByByte(bytReceive, iRet)
                        Call DoDispListen_RcvData(s1)

                    End If
                Else
                    'データがない場合
                    If Loc_objNetworkStream1.ReadTimeout <> 0 Then
                        GoTo lblExit
                    End If
                End If

            End While
lblExit:

        Catch ex As Exception
            Call KSPWrite_Logging(G_MyLOGLevelAlways, 2, "frmMain:txtEvent1_TextChanged:例外エラー:" + ex.Message)
            Call DoDispListen("ERR[" + ex.Message + "]")

        End Try

        ' Cleared so that the next C_EVENT1 write from tmrListen_Tick is a change and raises the
        ' event again.
        Me.txtEventListen.Text = ""
    End Sub

    ''' <summary>
    ''' 指定時間間隔でTick 
    ''' </summary>

    Private Sub tmrTCPClient_Tick(sender As Object, e As EventArgs) Handles tmrTCPClient.Tick
        ' Setting Text to the value it already holds raises no TextChanged, so a box not yet
        ' cleared causes no second read.
        If Me.txtEventTCPClient.Text = "" Then
            Me.txtEventTCPClient.Text = C_TCP_EVENT
        ElseIf Me.txtEventTCPClient.Text <> C_TCP_EVENT Then
            Me.txtEventTCPClient.Text = C_TCP_EVENT
        End If
    End Sub


    ''' <summary>
    ''' TEXTイベントでListen
    ''' </summary>
    Private Sub txtEventTCPClient_TextChanged(sender As Object, e As EventArgs) Handles txtEventTCPClient.TextChanged


        '新規ならイベントを無視する。
        If Me.txtEventTCPClient.Text = "" Then
            Exit Sub
        End If

        If Me.txtEventTCPClient.Text <> C_TCP_EVENT Then
            Me.txtEventTCPClient.Text = ""
            Exit Sub
        End If
        ' DoTCPClient_DataReceive returns at once while no client is open, so between connections
        ' this poll does nothing.
        Call DoTCPClient_DataReceive()
        Me.txtEventTCPClient.Text = ""
    End Sub

    ''' <summary>
    ''' 指定時間間隔でTick ＝＞ オートモードは送信のみ
    ''' </summary>
    Private Sub tmrAuto_Tick(sender As Object, e As EventArgs) Handles tmrAuto.Tick


        ' For example, G_SendInterval 3 gives Loc_ClientInterval 30, so a send is triggered on
        ' every 30th tick, about 3 seconds at 100 ms.
        Loc_SystemCount = Loc_SystemCount + 1

        If Loc_SystemCount < Loc_ClientInterval Then

            Exit Sub

        End If

        Loc_SystemCount = 0

        ''間隔が変わっていた場合よう
        Loc_ClientInterval = G_SendInterval * C_TICKSPERSEC

        If Me.txtEventAuto.Text = "" Then
            Me.txtEventAuto.Text = C_TCP_EVENT
        ElseIf Me.txtEventAuto.Text <> C_TCP_EVENT Then
            Me.txtEventAuto.Text = C_TCP_EVENT
        End If

    End Sub

    ''' <summary>
    ''' 自動イベント
    ''' </summary>
    Private Sub txtEventAuto_TextChanged(sender As Object, e As EventArgs) Handles txtEventAuto.TextChanged

        '新規ならイベントを無視する。
        If Me.txtEventAuto.Text = "" Then
            Exit Sub
        End If

        If Me.txtEventAuto.Text <> C_TCP_EVENT Then
            Me.txtEventAuto.Text = ""
            Exit Sub
        End If

        ' The click runs the same path as a manual send, and the Enabled test skips a tick that
        ' arrives while a send is still running.
        If Me.送信ToolStripButton.Enabled = True Then
            Me.送信ToolStripButton.PerformClick()
        End If

        Me.txtEventAuto.Text = ""

    End Sub

    ''' <summary>
    ''' サーバー側 TCP受信開始
    ''' </summary>
    Private Sub DoTCPListenStart()

        Dim iLocalListenPort As Integer
        Dim localEP As System.Net.IPEndPoint
        Dim objServerThread As System.Threading.Thread

        '受信待ちポート
        iLocalListenPort = G_ListenPortNo

        ' Listens on all local addresses at G_ListenPortNo.
        localEP = New IPEndPoint(System.Net.IPAddress.Any, iLocalListenPort)

        Loc_TCPListenerOPENFlag = 1
        Loc_TCPListener = New System.Net.Sockets.TcpListener(localEP)
        Try
            Loc_TCPListener.Start()
        Catch ex As Exception
            ' The port is in use: the error is shown and logged, and 受信開始 can be tried again.
            Loc_TCPListenerOPENFlag = 0
            Call DoDispListen("ERR[" + Err.Description + "]")
            Me.受信開始ToolStripButton.Enabled = True
            Exit Sub
        End Try

        ' スレッドを立てる
        objServerThread = New Thread(AddressOf ServerThread)
        ' A background thread does not keep the process alive once the window has closed.
        objServerThread.IsBackground = True

        ' スレッドの開始
        objServerThread.Start()

        '100msec
        Me.tmrListen.Interval = 100
        Me.tmrListen.Start()

    End Sub

    ''' <summary>
    ''' Accept loop of the TCP server, on the thread DoTCPListenStart starts. Each connection takes a
    ''' free slot of Loc_TCPClient (empty, or no longer connected) and its ReadWrite runs on a thread
    ''' of its own; with no free slot the connection is closed. Stopping the listener in
    ''' DoTCPListenStop makes AcceptTcpClient throw, which ends the loop.
    ''' </summary>
    Private Sub ServerThread()
        Dim objSck As System.Net.Sockets.TcpClient
        Dim objClient As ClientTcpIp
        Dim objClientThread As System.Threading.Thread
        Dim i As Integer

        Try
            While True
                objSck = Loc_TCPListener.AcceptTcpClient()

                ' Takes the first slot that is empty or whose socket is no longer connected. For
                ' example, with slot 0 live and slot 1 disconnected, the new client goes to slot
                ' 1. If all four are live, the loop ends with i = 4.
                For i = 0 To Loc_TCPClient.GetLength(0) - 1
                    If Loc_TCPClient(i) Is Nothing OrElse Loc_TCPClient(i).objSck.Connected = False Then
                        Exit For
                    End If
                Next

                ' No free slot: the connection is accepted and closed at once, so a fifth live
                ' client is refused.
                If i > Loc_TCPClient.GetLength(0) - 1 Then
                    objSck.Close()
                Else
                    ' Filled before it takes the slot, which DoTCPListenStop reads on the UI thread.
                    objClient = New ClientTcpIp
                    objClient.intNo = i
                    objClient.objSck = objSck
                    objClient.objStm = objSck.GetStream()
                    Loc_TCPClient(i) = objClient

                    ' Each client gets its own background thread, so its blocking Read does not
                    ' hold up accepting further connections.
                    objClientThread = New Thread(AddressOf objClient.ReadWrite)
                    objClientThread.IsBackground = True
                    objClientThread.Start()
                End If
            End While
        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' サーバー側 TCP受信停止
    ''' </summary>
    Private Sub DoTCPListenStop()
        Dim i As Integer

        ' 切断 and a change of mode come here, after which listening can be started again.
        Me.受信開始ToolStripButton.Enabled = True

        If Loc_TCPListenerOPENFlag = 0 Then
            Exit Sub
        End If

        ' Stopping the listener makes the blocked AcceptTcpClient throw, which ends ServerThread.
        Loc_TCPListener.Stop()

        For i = 0 To Loc_TCPClient.GetLength(0) - 1
            If Loc_TCPClient(i) Is Nothing Then

            ElseIf Loc_TCPClient(i).objSck.Connected = True Then
                ' Closing the stream and socket makes the blocked Read in that slot's ReadWrite
                ' throw, so its thread ends through its Catch.
                Loc_TCPClient(i).objStm.Close()
                Loc_TCPClient(i).objSck.Close()
            End If
        Next


    End Sub


    ''' <summary>
    ''' Sends text as Shift-JIS on the single-connection listener's stream. The listed count is
    ''' characters, not bytes, for example "Send:[3][ABC]".
    ''' </summary>
    Private Sub TCPListen_Send1(sMsg As String)
        Dim aSendBuffer() As Byte
        Try
            ' 送信データを作成する
            aSendBuffer = encSjis.GetBytes(sMsg)
            ' データを送信する
            Loc_objNetworkStream1.Write(aSendBuffer, 0, aSendBuffer.Length)

            Me.DoDispListen("Send:[" + sMsg.Length.ToString + "][" + sMsg + "]")
        Catch ex As Exception
            Call KSPWrite_Logging(G_MyLOGLevelAlways, 2, "TCPListen_Send1:例外エラー:" + Err.Description)
            Call Me.DoDispListen("ERR[" + Err.Description + "]")
        End Try


    End Sub

    Private Sub TCPListen_Send1_ByteByHex(sHexMsg As String)
        Dim aSendBuffer(256) As Byte
        Dim i As Integer
        Dim j As Integer
        Try
            j = 0
            ' Hex pairs are read with Mid at the 1-based positions 1, 3, 5 and so on. For example,
            ' "0A1B" gives bytes 0x0A and 0x1B with j = 2, and an odd final digit is read alone.
            ' The buffer holds 257 bytes, so more than 514 digits runs past it and ends in the
            ' Catch.
            For i = 1 To sHexMsg.Length Step 2
                aSendBuffer(j) = Convert.ToByte(Val("&H" + Mid(sHexMsg, i, 2)))
                j = j + 1
            Next

            ' データを送信する
            Loc_objNetworkStream1.Write(aSendBuffer, 0, j)

        Catch ex As Exception
            Call KSPWrite_Logging(G_MyLOGLevelAlways, 2, "frmMain:TCPListen_Send1_ByteByHex):例外エラー:" + Err.Description)
            Call Me.DoDispListen("ERR[" + Err.Description + "]")
        End Try

    End Sub

    ''' <summary>
    ''' Starts the single-connection listener on G_ListenPortNo and the 100 ms poll; OpenFlag1
    ''' becomes 1 only after Start succeeds.
    ''' </summary>
    Private Sub TCPListen_Open1()

        Try

            '受信待ち設定
            Loc_objTcpListener1 = New System.Net.Sockets.TcpListener(System.Net.IPAddress.Any, G_ListenPortNo)
            Loc_objTcpListener1.Start()

            Loc_objTcpListenClient1 = Nothing
            Loc_TcpListenerOpenFlag1 = 1

            '100msec
            Me.tmrListen.Interval = 100
            Me.tmrListen.Start()

        Catch ex As Exception
            Loc_TcpListenerOpenFlag1 = 0

            Call KSPWrite_Logging(G_MyLOGLevelAlways, 2, "frmMain:TCPListen_Open1:例外エラー:" + Err.Description)
            Call DoDispListen("ERR[" + Err.Description + "]")

        End Try


    End Sub
    ''' <summary>
    ''' Drops the accepted client, then stops the listener and the poll. Each step runs only when
    ''' its flag shows it is open, so a second call does nothing.
    ''' </summary>
    Private Sub TCPListen_Close1()

        If Loc_TcpListenConnnectFlag1 = 1 Then
            Try
                Loc_objTcpListenClient1.Close()
                Loc_objTcpListenClient1 = Nothing
                Loc_objNetworkStream1 = Nothing
            Catch ex As Exception

            End Try
            Loc_TcpListenConnnectFlag1 = 0
        End If

        If Loc_TcpListenerOpenFlag1 = 0 Then
            Exit Sub
        End If

        Try
            Loc_objTcpListener1.Stop()
            Loc_objTcpListener1 = Nothing
        Catch ex As Exception

        End Try

        Me.tmrListen.Stop()

        Loc_TcpListenerOpenFlag1 = 0

    End Sub
    ''' <summary>
    ''' Closes only the accepted client and leaves the listener running, so tmrListen_Tick can
    ''' accept the next one.
    ''' </summary>
    Private Sub TCPListenClient_Close1()
        Try
            Loc_objTcpListenClient1.Close()
            Loc_objTcpListenClient1 = Nothing
            Loc_objNetworkStream1 = Nothing
        Catch ex As Exception

        End Try
        Loc_TcpListenConnnectFlag1 = 0
    End Sub

    ' TCPオープン用関数
    Private Sub DoTCPOpen1()

        ' Address and port are read from the settings at each open, so a changed target applies to
        ' the next connection.
        Loc_TCPIPClientAdr = G_SendIP.Trim()
        Loc_TCPClientPort = G_SendPortNo


        ' Any open client is closed first, so only one client connection is held.
        If Loc_TCPClientOpenFlag = 1 Then
            ' 念のためTCPのクローズ
            Call DoTCPClientClose()
        End If

        Call DoDispTextClient("<TCP Client Open>")

        ' TCP オープン
        Try
            Loc_objTcpClient = New TcpClient()
            ' Connect blocks the UI thread until it succeeds or fails. A failure closes the client
            ' and leaves the flag at 0, which callers check.
            Loc_objTcpClient.Connect(Loc_TCPIPClientAdr, Loc_TCPClientPort)

            ' Cleared so that the send routines fetch the stream of this new connection.
            Loc_objNetStream = Nothing
            Loc_TCPClientOpenFlag = 1

            '100msec
            Me.tmrTCPClient.Interval = 100
            ' tmrTCPClient starts polling for received data only after a successful connect;
            ' DoTCPClientClose stops it.
            Me.tmrTCPClient.Enabled = True


        Catch ex As Exception
            If Loc_objTcpClient IsNot Nothing Then Loc_objTcpClient.Close()
        End Try


    End Sub


    ' TCPクローズ用関数
    Private Sub DoTCPClientClose()

        'TCP受信タイマーを停止する。
        Me.tmrTCPClient.Enabled = False

        ' Closing a client that is already closed only lists the "HasBeenClosed" line.
        If Loc_TCPClientOpenFlag = 0 Then
            Call DoDispTextClient("<TCP Client Close>----HasBeenClosed")
        Else
            Call DoDispTextClient("<TCP Client Close>")
            Try
                Loc_objTcpClient.Close()
                Loc_objTcpClient = Nothing
                Loc_objNetStream = Nothing
            Catch ex As Exception

            End Try

            Loc_TCPClientOpenFlag = 0
        End If

    End Sub


    ' TCP受信関数(共通)
    Private Sub DoTCPClient_DataReceive()
        Dim intReadSize As Integer
        Dim sRecv As String
        Dim sTemp As String = ""

        If Loc_TCPClientOpenFlag = 0 Then
            Exit Sub
        End If
        sTemp = Nothing

        Try

            ' Reads everything that is waiting and shows each Read as its own RCV line. It leaves
            ' at the first moment no data is waiting, since an unset ReadTimeout reads as -1.
            Do
                'データを受信できるなら
                If Loc_objNetStream.DataAvailable Then
                    ' 受信データを取得
                    intReadSize = Loc_objNetStream.Read(Loc_bytReceiveBuffer, 0, Loc_bytReceiveBuffer.Length)

                    ' DoDispClient_RcvData takes hex in both display types and converts it itself.
                    sRecv = DoRetHex_ByByte(Loc_bytReceiveBuffer, intReadSize)

                    Call DoDispClient_RcvData(sRecv)

                Else
                    'データがない場合
                    If Loc_objNetStream.ReadTimeout <> 0 Then
                        Exit Sub
                    End If
                    If sTemp IsNot Nothing Then
                        Exit Sub
                    End If

                End If

                'アプリケーションを待ち状態にする。これがないと次の処理が進まない。
                My.Application.DoEvents()

            Loop

        Catch ex As Exception
            ' Any read error closes the client and stops its poll, and the next send opens it
            ' again.
            Call DoTCPClientClose()
        End Try

    End Sub


    ' 送信関数(HEX)
    Private Function DoSendTCP1_Bin(ByVal buff As String) As Integer
        Dim iRet As Integer

        ' A failure closes the client, so the second call reconnects. For example, when the peer
        ' dropped the connection, the first write returns -1 and the retry opens a new one. The
        ' result is 0 on success and -1 when both attempts failed.
        iRet = DoSendTCPClient_Bin_Sub(buff)
        If iRet <> 0 Then
            iRet = DoSendTCPClient_Bin_Sub(buff)
        End If
        Return iRet
    End Function

    Private Function DoSendTCPClient_Bin_Sub(ByVal buff As String) As Integer

        Dim i As Integer
        Dim bytSndBuffer() As Byte

        DoSendTCPClient_Bin_Sub = 0

        ' 実はここでTCP接続時の強制切断に備えて確認をしている
        If Loc_TCPClientOpenFlag <> 0 Then
            ' 接続が切れてしまったとき
            If Loc_objTcpClient.Connected = False Then
                Call DoTCPClientClose()
            End If
        End If

        ' TCPが空いていないならオープン
        If Loc_TCPClientOpenFlag = 0 Then

            Call DoTCPOpen1()

            '1秒待つ
            For i = 1 To 10000
                My.Application.DoEvents()
                If Loc_TCPClientOpenFlag = 1 Then
                    Exit For
                End If
            Next
            My.Application.DoEvents()
        End If

        Try

            If Loc_objNetStream Is Nothing Then
                Loc_objNetStream = Loc_objTcpClient.GetStream()
            End If

            ' 送信データを作成する

            Call DoDispClient_SndData(buff)


            Dim iHexStrLen As Integer

            Dim j As Integer

            ' For example, "0A1B" gives iHexStrLen 2, a 3-element buffer and 2 bytes written; an
            ' odd final digit is not sent.
            iHexStrLen = buff.Length \ 2

            ReDim bytSndBuffer(iHexStrLen)

            For j = 1 To iHexStrLen

                bytSndBuffer(j - 1) = Convert.ToByte(DoRetValHex(buff.Substring((j - 1) * 2, 2)))
            Next

            Loc_objNetStream.Write(bytSndBuffer, 0, iHexStrLen)

            Loc_objNetStream.Flush()

        Catch ex As Exception

            Call DoDispTextClient("<DoSendTCP1_Bin_Sub Err>")

            Call DoTCPClientClose()
            DoSendTCPClient_Bin_Sub = -1
        End Try

    End Function
    ' 送信関数(SJIS)
    Private Function DoSendTCPClient(ByVal buff As String) As Integer
        Dim iRet As Integer

        iRet = DoSendTCPClient_Sub(buff)
        If iRet <> 0 Then
            iRet = DoSendTCPClient_Sub(buff)
        End If

        Return iRet
    End Function

    Private Function DoSendTCPClient_Sub(ByVal buff As String) As Integer

        Dim Send_Data() As Byte
        Dim i As Integer

        DoSendTCPClient_Sub = 0

        ' 実はここでTCP接続時の強制切断に備えて確認をしている
        If Loc_TCPClientOpenFlag <> 0 Then
            ' 接続が切れてしまったとき
            If Loc_objTcpClient.Connected = False Then
                Call DoTCPClientClose()
            End If
        End If

        ' TCPが空いていないならオープン
        If Loc_TCPClientOpenFlag = 0 Then
            Call DoTCPOpen1()

            '1秒待つ
            For i = 1 To 10000
                My.Application.DoEvents()
                If Loc_TCPClientOpenFlag = 1 Then
                    Exit For
                End If
            Next
            My.Application.DoEvents()
        End If

        Try

            ' Unlike the hex variant, this one fetches the stream on every call and encodes the
            ' text with the platform's default encoding.
            Loc_objNetStream = Loc_objTcpClient.GetStream()

            ' 送信データを作成する
            Send_Data = System.Text.Encoding.Default.GetBytes(buff)
            ' データを送信する
            Call DoDispTextClient("Send:[" + buff + "]")

            Loc_objNetStream.Write(Send_Data, 0, Send_Data.Length)

        Catch ex As Exception
            Call DoDispTextClient("<DoSendTCP1_Sub Err>")

            Call DoTCPClientClose()
            DoSendTCPClient_Sub = -1
        End Try

    End Function

    ''' <summary>
    ''' Each settings dialog is shown modally and disposed once closed. The caller reads any change
    ''' from the shared globals, as the TCPUDP選択 handler does with G_TCP_UDP.
    ''' </summary>
    Private Sub subSelectTCPUDP()

        Dim objForm As New FrmSelectTCPUDP

        objForm.ShowDialog()

        objForm.Dispose()


    End Sub
    Private Sub subConfig()

        Dim objForm As New FrmConfig

        objForm.ShowDialog()

        objForm.Dispose()

    End Sub
    Private Sub subRESPREG()

        Dim objForm As New FrmResponseReg

        objForm.ShowDialog()

        objForm.Dispose()

    End Sub
    Private Sub ScreenCopy_PrintScreen()

        '文書名を設定する
        PrintDocument1.DocumentName = "画面のハードコピー"
        '横に印刷する
        PrintDocument1.DefaultPageSettings.Landscape = True
        'get ready to capture the form to memory
        memoryImage = New Bitmap(Me.Width, Me.Height)
        ' Captures the form itself, not the screen, into memoryImage for PrintDocument1_PrintPage.
        Me.DrawToBitmap(memoryImage, New Rectangle(0, 0, Me.Width, Me.Height))

        '印刷させるのか決定させるため、ダイアログを表示する

        PrintDialog1 = New PrintDialog
        PrintDialog1.AllowCurrentPage = False
        PrintDialog1.AllowPrintToFile = False
        PrintDialog1.AllowSelection = False
        PrintDialog1.AllowSomePages = False
        PrintDialog1.Document = PrintDocument1
        PrintDialog1.ShowNetwork = False


        If PrintDialog1.ShowDialog(Me) = DialogResult.OK Then

            ' Paper size in hundredths of an inch, used for the scale in PrintDocument1_PrintPage.
            LocPaperWidth = Me.PrintDocument1.DefaultPageSettings.PaperSize.Width
            LocPaperHeight = Me.PrintDocument1.DefaultPageSettings.PaperSize.Height

            ' Print raises PrintPage and returns once the page is done, so the bitmap can be
            ' disposed below. Cancelling the dialog prints nothing.
            PrintDialog1.Document.Print()
        End If

        memoryImage.Dispose()

    End Sub

    ''' <summary>
    ''' Prints the window captured by ScreenCopy_PrintScreen on one page, fitted within the paper
    ''' (LocPaperWidth x LocPaperHeight in hundredths of an inch; the page is landscape, so the
    ''' paper's height is the page's width).
    ''' </summary>
    Private Sub PrintDocument1_PrintPage(sender As Object, e As PrintPageEventArgs) Handles PrintDocument1.PrintPage
        Dim dScale As Double

        ' For example, paper of 850 x 1100 and a form of 800 x 600 give min(1100/800, 850/600) =
        ' min(1.375, 1.417) = 1.375. The image is then drawn at 1100 x 825.
        dScale = Math.Min(LocPaperHeight / memoryImage.Width, LocPaperWidth / memoryImage.Height)
        e.Graphics.DrawImage(memoryImage, 0, 0, CInt(memoryImage.Width * dScale), CInt(memoryImage.Height * dScale))
        e.HasMorePages = False

    End Sub

    Private Function DoSaveMyScreen() As Integer
        DoSaveMyScreen = -1

        'カレントフォルダを取得する
        Dim LocsCurretDir As String = System.IO.Directory.GetCurrentDirectory()

        Dim sFolder As String
        Dim sMyFullName As String
        Dim sReportfilename As String
        sFolder = KSPMyAppDir()
        ' The suggested name puts the results of KSPToday2 and KSPTime before "Screen".
        sReportfilename = KSPToday2() + KSPTime() + C_PIC_DEFAULTFILENAME

        sMyFullName = DoShowSaveDialog(sFolder, sReportfilename, C_FILEEXT, C_FILTER)

        ' An empty path from the dialog means no file was chosen, and the function returns -1. The
        ' working directory from entry is put back on this exit and on the normal one.
        If sMyFullName.Length < 1 Then
            Environment.CurrentDirectory = LocsCurretDir
            Exit Function
        End If


        Dim MyScreen As Bitmap = Nothing
        Dim str As String

        Try
            ' Only the window is captured, as in printing; DoSaveScreen captures the whole primary
            ' screen instead.
            MyScreen = New Bitmap(Me.Width, Me.Height)
            Me.DrawToBitmap(MyScreen, New Rectangle(0, 0, Me.Width, Me.Height))

            MyScreen.Save(sMyFullName, System.Drawing.Imaging.ImageFormat.Jpeg)
            MyScreen.Dispose()

            str = sMyFullName + vbCrLf + G_MSG_COMMON_SAVEOK
            MsgBox(str, _
                   MsgBoxStyle.OkOnly, _
                   "JPGファイルの保存")
            DoSaveMyScreen = 0
        Catch ex As Exception
            If MyScreen IsNot Nothing Then MyScreen.Dispose()
            str = sMyFullName & vbCrLf & G_MSG_COMMON_SAVENG & vbCrLf & ex.Message

            MsgBox(str, _
                  MsgBoxStyle.Critical, _
                  "JPGファイルの保存")

            DoSaveMyScreen = -1
        End Try


        Environment.CurrentDirectory = LocsCurretDir

    End Function

    Private Function DoSaveScreen() As Integer
        DoSaveScreen = -1

        'カレントフォルダを取得する
        Dim LocsCurretDir As String = System.IO.Directory.GetCurrentDirectory()

        Dim sFolder As String
        Dim sMyFullName As String
        Dim sReportfilename As String

        sFolder = KSPMyAppDir()
        sReportfilename = KSPToday2() + KSPTime() + C_PIC_DEFAULTFILENAME

        sMyFullName = DoShowSaveDialog(sFolder, sReportfilename, C_FILEEXT, C_FILTER)

        If sMyFullName.Length < 1 Then
            Environment.CurrentDirectory = LocsCurretDir
            Exit Function
        End If


        Dim image As Bitmap
        Dim g As Graphics
        Dim str As String

        Try

            ' Captures the whole primary screen at its full pixel size, starting at its top-left
            ' corner.
            image = New Bitmap(Screen.PrimaryScreen.Bounds.Width, Screen.PrimaryScreen.Bounds.Height)
            g = Graphics.FromImage(image)

            g.CopyFromScreen(New Point(0, 0), _
            New Point(0, 0), _
            image.Size)

            g.Dispose()

            image.Save(sMyFullName, System.Drawing.Imaging.ImageFormat.Jpeg)

            str = sMyFullName + vbCrLf + "の保存が完了しました。"
            MsgBox(str, _
                   MsgBoxStyle.OkOnly, _
                   "JPGファイルの保存")
            DoSaveScreen = 0
        Catch ex As Exception
            str = "ファイル(" + sMyFullName + ")への保存が失敗しました。" + vbCrLf + ex.Message

            MsgBox(str, _
                  MsgBoxStyle.Critical, _
                  "JPGファイルの保存")

            DoSaveScreen = -1
        End Try


        Environment.CurrentDirectory = LocsCurretDir

    End Function

    Public Sub DoDispListen(ByVal sMsg As String)

        ' Once the list holds more than 5000 lines it is emptied before the next add, so it never
        ' exceeds 5001 lines.
        If Me.lstListen.Items.Count > 5000 Then
            Me.lstListen.Items.Clear()
        End If


        Me.lstListen.Items.Add(DoRetNowTime4LogEtc() + ":" + sMsg)
        ' Each line also goes to the day-of-month log with a "2:" prefix, whereas the client side
        ' logs its time-stamped line without a prefix.
        Call DoLog1_DayOfMonth("2:" + sMsg)

        ' 一番新しい行にスクロールする
        Me.lstListen.SetSelected(Me.lstListen.Items.Count - 1, True)
    End Sub

    Public Sub DoDispListen_RcvData(ByVal sSndRcv As String)
        Dim sTitle As String
        sTitle = "RCV"
        Call DoDispListen_SndRcvData(sTitle, sSndRcv)

    End Sub

    Public Sub DoDispListen_SndRcvData(ByVal sTitle As String, ByVal sSndRcv As String)
        Dim str1 As String
        str1 = ""

        Dim j As Integer
        Dim j1 As Integer
        Dim s1 As String

        Try

            ' For example, with G_DispType 0, "414243" shows as RCV[3][414243], the count being
            ' hex digits divided by 2. Any other display type shows the text from DoRetChrFromHex
            ' and counts its characters.
            If G_DispType = 0 Then
                j = sSndRcv.Length \ 2
                str1 = sTitle + "[" + j.ToString + "][" + sSndRcv + "]"
            Else

                s1 = DoRetChrFromHex(sSndRcv)
                j1 = s1.Length

                str1 = sTitle + "[" + j1.ToString + "][" + s1 + "]"

            End If
        Catch ex As Exception

        End Try


        ' If the conversion threw, str1 is still "", so a line holding only the time stamp is
        ' listed.
        Call DoDispListen(str1)
    End Sub

    Public Sub DoDispClient(ByVal str As String)

        ' Same cap as the listen list but at 1000 lines, so this list never exceeds 1001.
        If Me.lstClient.Items.Count > 1000 Then
            Me.lstClient.Items.Clear()
        End If


        Dim s1 As String
        s1 = DoRetNowTime4LogEtc() + ":" + str

        Me.lstClient.Items.Add(s1)

        ' 一番新しい行にスクロールする
        Me.lstClient.SetSelected(Me.lstClient.Items.Count - 1, True)


        Call DoLog1_DayOfMonth(s1)

    End Sub

    Public Sub DoDispTextClient(ByVal sMsg As String)

        ' A CR LF is added to the message before it is listed and logged.
        Call DoDispClient(sMsg + vbCrLf)

    End Sub

    Public Sub DoDispClient_SndData(ByVal sSndRcv As String)
        Dim sTitle As String
        sTitle = "SND"
        Call DoDispClient_SndRcvData(sTitle, sSndRcv)

    End Sub

    Public Sub DoDispClient_RcvData(ByVal sSndRcv As String)
        Dim sTitle As String
        sTitle = "RCV"
        Call DoDispClient_SndRcvData(sTitle, sSndRcv)

    End Sub


    Public Sub DoDispClient_SndRcvData(ByVal sTitle As String, ByVal sSndRcv As String)
        Dim sDisp As String
        sDisp = ""

        Dim j As Integer
        Dim j1 As Integer
        Dim s1 As String

        Try
            ' Formats like the listen side; for example, a sent "0A1B" in hex display shows as
            ' SND[2][0A1B].
            If G_DispType = 0 Then
                j = sSndRcv.Length \ 2
                sDisp = sTitle + "[" + j.ToString + "][" + sSndRcv + "]"
            Else
                s1 = DoRetChrFromHex(sSndRcv)
                j1 = s1.Length
                sDisp = sTitle + "[" + j1.ToString + "][" + s1 + "]"
            End If
        Catch ex As Exception

        End Try

        Call DoDispClient(sDisp)
    End Sub


End Class
