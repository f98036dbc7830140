' Edits the communication settings (hex or ASCII display, listen port, send address, send port and
' send interval) in a dialog, using the local fields as a buffer between the globals and the
' controls. On load, the globals are normalized, copied into the locals and shown. On submit, the
' controls are read back into the locals, copied to the globals and saved. Closing any other way
' leaves the globals as they were.
Option Strict Off
Option Explicit On

Public Class FrmConfig

    ''' <summary>
    ''' 0 selects hex display and any other value selects ASCII; DoGetScreen only ever writes 0 or
    ''' 1.
    ''' </summary>
    Dim Loc_DispType As Integer = 0
    Dim Loc_ListenPortNo As Integer = 50000 '送受信ポート
    Dim Loc_SendIP As String = "localhost"
    Dim Loc_SendPortNo As Integer = 50000
    Dim Loc_SendInterval As Integer = 3       '送信間隔(秒)

    Private Sub DoLocal2Global()
        G_DispType = Loc_DispType
        G_ListenPortNo = Loc_ListenPortNo
        G_SendIP = Loc_SendIP
        G_SendPortNo = Loc_SendPortNo
        G_SendInterval = Loc_SendInterval

    End Sub
    Private Sub DoGlobal2Local()
        Loc_DispType = G_DispType
        Loc_ListenPortNo = G_ListenPortNo
        Loc_SendIP = G_SendIP
        Loc_SendPortNo = G_SendPortNo
        Loc_SendInterval = G_SendInterval

    End Sub

    Private Sub DoInitScreen()

        DoDispScreen()

    End Sub
    Private Sub DoDispScreen()
        If Loc_DispType = 0 Then
            optDspHex.Checked = True
            optDspASCII.Checked = False
        Else
            optDspHex.Checked = False
            optDspASCII.Checked = True
        End If

        txtRECVPort.Text = Loc_ListenPortNo.ToString
        txtSENDIP.Text = Loc_SendIP
        txtSENDPort.Text = Loc_SendPortNo.ToString
        txtINTERVAL.Text = Loc_SendInterval.ToString

    End Sub

    ''' <summary>
    ''' Returns 0 on success, or -1 after an error message when a number exceeds Integer range;
    ''' values are not checked as ports, so 0 or 70000 pass.
    ''' </summary>
    Private Function DoGetScreen() As Integer

        If optDspHex.Checked Then
            Loc_DispType = 0
        Else
            Loc_DispType = 1
        End If

        ' The trimmed text is written back so the boxes show exactly what was parsed.
        txtRECVPort.Text = txtRECVPort.Text.Trim
        txtSENDIP.Text = txtSENDIP.Text.Trim
        txtSENDPort.Text = txtSENDPort.Text.Trim
        txtINTERVAL.Text = txtINTERVAL.Text.Trim

        ' Val reads only the leading number, so "50000abc" gives 50000 and "abc" or an empty box
        ' gives 0. CInt then rounds, so an interval of "2.6" becomes 3; a number past Integer range
        ' is refused.
        Try
            Loc_ListenPortNo = CInt(Val(txtRECVPort.Text))
            Loc_SendIP = txtSENDIP.Text
            Loc_SendPortNo = CInt(Val(txtSENDPort.Text))
            Loc_SendInterval = CInt(Val(txtINTERVAL.Text))
        Catch ex As OverflowException
            DoERRMsg0()
            Return -1
        End Try

        Return 0

    End Function

    Private Sub DoERRMsg0()
        MsgBox("入力データが間違っています。", , Me.Text)
    End Sub

    Private Sub FrmConfig_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        Me.Icon = G_MyIcon
        Me.BackColor = G_bBackColor

        ' This must run before DoGlobal2Local, or the locals would copy values that are not yet
        ' normalized.
        DoNormalizeSettingValue()
        DoGlobal2Local()

        KSPCenterForm(Me)

        DoInitScreen()

    End Sub

    Private Sub CmdExit_Click(sender As Object, e As EventArgs) Handles CmdExit.Click

        ' Closing here skips DoLocal2Global, so any edits are dropped.
        Me.Close()

    End Sub

    Private Sub CmdSubmit_Click(sender As Object, e As EventArgs) Handles CmdSubmit.Click

        Dim iRetCode As Integer

        iRetCode = DoGetScreen()
        ' On failure nothing is copied or saved, and the dialog stays open for correction.
        If iRetCode <> 0 Then
            Exit Sub
        End If

        CmdSubmit.Enabled = False

        DoLocal2Global()
        DoSaveParameter()

        CmdSubmit.Enabled = True

        Me.Close()
    End Sub
End Class
