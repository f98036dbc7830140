' Provides UDP messaging over two sockets. A single send socket is created on first use by any
' send method and shared by all of them. A separate receive socket is bound by KSPUDP_RecvAsync.
' Each received datagram is converted by DoRetHex_ByByte and queued through
' DoSetQueueRCVDATA_CheckMax. The callback then calls BeginReceive again, which forms a loop that
' ends only when the socket is closed. KSPUDP_Close releases both sockets and resets them to
' Nothing, so later calls create fresh ones. KSPMakeUDPSeqNo hands out cycling sequence numbers.
Option Strict On
Option Explicit On

''' <summary>
''' UDP通信のためのユーティリティ.UDPでの通信を行う際に使用する.
''' </summary>
''' <remarks>Parameterクラス,共通定数</remarks>
Imports System
Imports System.XML
Imports System.Xml.XPath
Imports System.Text
Imports System.Net
Imports System.Net.Sockets
Module ModAsyncUDP
    '==========
    '==========
    '==========
    '==========
    Public Const KSDC_UDP_SNDCNT As Integer = 5

    '
    Public GC_UDPSENDINI As String = "UDP.INI"

    ''' <summary>
    ''' Last sequence number issued. Starting at 0 makes the first number handed out 1.
    ''' </summary>
    Dim Loc_UDPSeqNo As Integer = 0

    Dim Loc_UDPSeqNoFormer As Integer = -1 '受信シーケンス番号の最後の値

    Dim Loc_UDPSeqNoFormer2 As Integer = -1 '受信シーケンス番号の最後の値

    Public KSD_UDPSendIP As String = "127.0.0.1"
    ''' <summary>
    ''' Used only by KSPUDP_SendBroadcast, which sends to it on the shared port KSD_UDPSendPort.
    ''' </summary>
    Dim KSD_UDPBroadcastSendIP As String = "255.255.255.255" 'ブロードキャストの送信IP

    Public KSD_UDPSendPort As Integer = 50001

    'UDP通信のための変数
    Dim udpClient As System.Net.Sockets.UdpClient = Nothing
    ''' <summary>
    ''' Non-Nothing while the receive loop is running, and KSPUDP_RecvAsync uses that as its
    ''' already-started test.
    ''' </summary>
    Dim udpClientRecv As System.Net.Sockets.UdpClient = Nothing

    ''' <summary>
    ''' Set by KSPUDP_Send and KSPUDP_SendBroadcast only, not by the async or hex senders.
    ''' </summary>
    Dim Loc_UDPSent As String = "" 'UDPで送ったデータ

    'UDPで受信するための通信準備（受信確認後受信を繰り返す）
    '================================================================
    Public Sub KSPUDP_RecvAsync(intUDPRecvPort As Integer)
        'すでに受信をしていれば、なにもしない
        If udpClientRecv IsNot Nothing Then
            ' Only one receive socket until KSPUDP_Close. A later call with another port is ignored.
            Return
        End If

        'UdpClientオブジェクトを作成
        'ローカルエンドポイントの作成
        Dim localEP As System.Net.IPEndPoint = New System.Net.IPEndPoint(System.Net.IPAddress.Any, intUDPRecvPort)
        ' Binds on every local address. If the port is taken, the constructor throws before the
        ' assignment, so udpClientRecv stays Nothing and a later call can try again.
        udpClientRecv = New System.Net.Sockets.UdpClient(localEP)

        '非同期的なデータ受信を開始する
        'コールバックを呼び出すときに、客があればそれはオブジェクトを用いて
        'パラメータを指定する
        udpClientRecv.BeginReceive(AddressOf KSPUDP_RecvCallback, udpClientRecv)

    End Sub

    'UDPで受信するための通信準備にてコールバックが呼びされるメソッド
    '================================================================
    Private Sub KSPUDP_RecvCallback(ByVal ar As System.IAsyncResult)
        'UdpClientオブジェクトを取得する
        Dim sock As System.Net.Sockets.UdpClient = _
            CType(ar.AsyncState, System.Net.Sockets.UdpClient)
        '非同期受信を終了する
        Dim byteDat() As Byte
        Dim endPoint As System.Net.IPEndPoint = Nothing
        '受信を終了する
        Try
            ' Either exception returns without calling BeginReceive, which ends the loop. After
            ' KSPUDP_Close, the pending receive completes this way.
            byteDat = sock.EndReceive(ar, endPoint)
        Catch ex As System.Net.Sockets.SocketException
            'すでに閉じている時
            Return
        Catch ex As ObjectDisposedException
            '受信時つねに
            Return
        End Try

        ' Errors in conversion or queuing are swallowed so the receive is still re-armed below.
        Try

            Dim myhex As String
            ' Converts the whole datagram, using its full byte length, to text before queuing.
            myhex = DoRetHex_ByByte(byteDat, byteDat.Length)
            DoSetQueueRCVDATA_CheckMax(myhex)

        Catch ex As System.Exception

        End Try
        '再びデータ受信を開始する
        Try
            ' Passes the same socket as state, so the next callback ends the receive on the socket
            ' that started it.
            sock.BeginReceive(AddressOf KSPUDP_RecvCallback, sock)
        Catch ex As ObjectDisposedException
            ' Closed while this datagram was handled, which also ends the receive loop.
        End Try
    End Sub

    'UDPで送信するための通信 一瞬で送って終わり
    'メインから呼ばれる　一般用のUDP送信
    '================================================================
    Public Sub KSPUDP_SendAsync(sSendData As String)

        Dim sSendIP As String
        Dim iSendPORT As Integer
        Dim sendBytes() As Byte '送るデータ
        '
        sSendIP = KSD_UDPSendIP
        ' Destination is read from the module fields at each call, so changing KSD_UDPSendIP or
        ' KSD_UDPSendPort affects later sends immediately.
        iSendPORT = KSD_UDPSendPort
        '
        sendBytes = System.Text.Encoding.UTF8.GetBytes(sSendData)

        ' The shared client is created unbound, so the system picks a local port on the first
        ' send.
        If udpClient Is Nothing Then
            'UdpClientオブジェクトを作成
            udpClient = New System.Net.Sockets.UdpClient()
        End If
        'データを送信する
        '送信先のアドレスとポートを指定		

        '非同期的なデータ送信を開始する
        '終了時にコールバックが呼び出されるようにする
        'コールバックを呼び出すときに、必要ならばそれはオブジェクトを用いる
        udpClient.BeginSend(sendBytes, sendBytes.Length, _
            sSendIP, iSendPORT, AddressOf KSPUDP_SendCallback, udpClient)

    End Sub

    'UDPで送信するための通信にてコールバックが呼びされるメソッド
    '================================================================
    Private Sub KSPUDP_SendCallback(ByVal ar As System.IAsyncResult)

        'UdpClientオブジェクトを取得する
        Dim sock As System.Net.Sockets.UdpClient = _
            CType(ar.AsyncState, System.Net.Sockets.UdpClient)

        '送信を終了する
        Try
            ' Completes the send. Failures are dropped and never reported to the caller of
            ' KSPUDP_SendAsync.
            sock.EndSend(ar)
            '
        Catch ex As System.Net.Sockets.SocketException
            'すでに閉じている時
            Return
        Catch ex As ObjectDisposedException
            '受信時つねに
            Return
        End Try

    End Sub
    'UDP送信 ブロードキャスト
    '================================================================
    Public Sub KSPUDP_SendBroadcast(sSendData As String)
        'UdpClientオブジェクトを作成
        Dim sendBytes() As Byte '送るデータ
        Loc_UDPSent = sSendData

        If udpClient Is Nothing Then
            'UdpClientオブジェクトを作成
            udpClient = New System.Net.Sockets.UdpClient()
        End If
        ' UTF-8 takes several bytes for non-ASCII characters, so the datagram can be longer than
        ' the string. The send below is synchronous and blocks the caller.
        sendBytes = System.Text.Encoding.UTF8.GetBytes(sSendData)
        'データを送信する
        '送信先のアドレスとポートを指定		

        'データを送信する
        udpClient.Send(sendBytes, sendBytes.Length, KSD_UDPBroadcastSendIP, KSD_UDPSendPort)

    End Sub

    'UDPで送信するための通信
    'メインから呼ばれる
    '================================================================
    Public Sub KSPUDP_Send(sSendData As String, sSendIP As String)
        'UdpClientオブジェクトを作成
        Dim sendBytes() As Byte '送るデータ
        Loc_UDPSent = sSendData

        If udpClient Is Nothing Then
            'UdpClientオブジェクトを作成
            udpClient = New System.Net.Sockets.UdpClient()
        End If
        ' Synchronous send to the caller's IP on the shared KSD_UDPSendPort.
        sendBytes = System.Text.Encoding.UTF8.GetBytes(sSendData)
        'データを送信する
        '送信先のアドレスとポートを指定		

        'データを送信する
        udpClient.Send(sendBytes, sendBytes.Length, sSendIP, KSD_UDPSendPort)

    End Sub
    'UDP送信関係 バイナリ
    '================================================================
    Public Sub KSPUDP_Send_BINHEX(aSendHex As String, sSendIP As String, intSendPort As Integer)
        Dim iLoc1 As Integer
        Dim sendBytes() As Byte '送るデータ
        If udpClient Is Nothing Then
            'UdpClientオブジェクトを作成
            udpClient = New System.Net.Sockets.UdpClient()
        End If

        Dim iSendCnt As Integer
        ' Two hex characters make one byte, and a trailing odd character is dropped. For example,
        ' "0A1" gives 1 byte. An empty string gives 0, and ReDim to -1 makes an empty array, so an
        ' empty datagram is sent.
        iSendCnt = aSendHex.Length \ 2
        ReDim sendBytes(iSendCnt - 1) 'UDPは255バイト以内とする

        For iLoc1 = 1 To iSendCnt
            ' For "0A1F", the pairs "0A" and "1F" are read from offsets 0 and 2. Convert.ToByte
            ' throws if a parsed value is outside 0 to 255.
            sendBytes(iLoc1 - 1) = Convert.ToByte(DoRetValHex(aSendHex.Substring((iLoc1 - 1) * 2, 2)))
        Next

        ' Uses the caller's port rather than KSD_UDPSendPort.
        udpClient.Send(sendBytes, sendBytes.Length, sSendIP, intSendPort)

    End Sub

    'UDP通信を終了する
    '================================================================
    Public Sub KSPUDP_Close()
        Try
            'すでに初期化済か調べる
            If udpClient IsNot Nothing Then
                'UdpClientを閉じる
                udpClient.Close()
                ' Resetting to Nothing lets the next send method create a new client.
                udpClient = Nothing
            End If
            If udpClientRecv IsNot Nothing Then
                'UdpClientを閉じる
                udpClientRecv.Close()
                ' Resetting to Nothing lets KSPUDP_RecvAsync start a new receive loop, possibly on
                ' another port.
                udpClientRecv = Nothing
            End If
        Catch ex As System.Exception

        End Try

    End Sub
    'UDPシーケンス生成　1～9999
    '================================================================
    Public Function KSPMakeUDPSeqNo() As Integer
        ' Cycles through 1 to 9999. For example, after 9999 the value becomes 10000 and wraps to
        ' 1, so 0 is never returned.
        Loc_UDPSeqNo = Loc_UDPSeqNo + 1
        If Loc_UDPSeqNo > 9999 Then
            Loc_UDPSeqNo = 1
        End If
        Return Loc_UDPSeqNo
    End Function

End Module
