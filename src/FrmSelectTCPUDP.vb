' Lets the user choose TCP or UDP mode, held in the global G_TCP_UDP. Loading copies the global
' into a local working value, centers the form and sets the two radio buttons. Submit reads the
' buttons into the local value, copies it back to the global, calls DoSaveParameter2 and closes.
' Exit closes without copying back, so the global keeps its old value.
Option Strict On
Option Explicit On
'------------------------------------------------------------------------------
''' <summary>
''' Dialog that edits G_TCP_UDP. It shows 0 as TCP and any other value as UDP, and saves 0 or 1.
''' </summary>
Public Class FrmSelectTCPUDP

    ''' <summary>
    ''' Working copy of the mode. It reaches G_TCP_UDP only through DoLocal2Global on Submit.
    ''' </summary>
    Dim Loc_TCP_UDP As Integer = 0

    '------------------------------------------
    'Global変数 ローカル変数への移動処理
    '------------------------------------------
    Private Sub DoLocal2Global()
        G_TCP_UDP = Loc_TCP_UDP
    End Sub
    Private Sub DoGlobal2Local()
        Loc_TCP_UDP = G_TCP_UDP
    End Sub

    '-------------------------------------------
    'メッセージ初期化処理
    '-------------------------------------------
    Private Sub DoInitScreen()

        DoDispScreen()

    End Sub

    'TCP/UDP  モード初期化
    '------------------------------------------
    Private Sub DoDispScreen()
        ' Reads the global directly rather than Loc_TCP_UDP. The two are equal here because Load
        ' runs DoGlobal2Local before DoInitScreen.
        If G_TCP_UDP = 0 Then
            optTCP.Checked = True
            optUDP.Checked = False
        Else
            optTCP.Checked = False
            optUDP.Checked = True
        End If
    End Sub


    '-------------------------------------------------
    '画面情報取得処理
    '-------------------------------------------------
    Private Function DoGetScreen() As Integer

        ' Any state other than TCP checked yields 1, including when neither button is checked.
        If optTCP.Checked Then
            Loc_TCP_UDP = 0
        Else
            Loc_TCP_UDP = 1
        End If
        ' Always returns 0, so CmdSubmit always goes on to copy and save.
        Return 0
    End Function

    Private Sub FrmSelectTCPUDP_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
    End Sub

    Private Sub FrmSelectTCPUDP_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Icon = G_MyIcon
        Me.BackColor = G_bBackColor
        '------------------------------------------------
        'DB/グローバル変数→ローカル変数処理
        '-------------------------------------------------
        Call DoGlobal2Local()
        '
        KSPCenterForm(Me)

        '-----------------------------
        '画面初期設定処理
        '-----------------------------
        Call DoInitScreen()

    End Sub

    Private Sub CmdExit_Click(sender As Object, e As EventArgs) Handles CmdExit.Click
        '戻る処理
        Me.Close()
    End Sub

    Private Sub CmdSubmit_Click(sender As Object, e As EventArgs) Handles CmdSubmit.Click
        '登録処理
        Dim iCnt As Integer
        '----------------------------------------------------------------
        '画面情報取得処理
        '入力チェック処理
        '----------------------------------------------------------------
        iCnt = DoGetScreen()
        ' A non-zero result would return before DoLocal2Global, leaving the global untouched.
        If iCnt = 0 Then Else Exit Sub

        '-----------------------------
        'ローカル変数→グローバル変数へコピー、保存
        '-----------------------------
        Call DoLocal2Global()
        DoSaveParameter2()
        '----------------------------------
        '終了処理
        '----------------------------------
        Me.Close()

    End Sub

End Class
