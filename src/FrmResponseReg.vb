''' <summary>
''' A Windows form for editing a global table of paired received and response strings, numbered from
''' 1 to GC_PROTOCOL_MAXNUM and held in G_PROTOCOL_RECV and G_PROTOCOL_RESP. The No, RECV and RESP
''' text boxes are read into the Loc_ fields, checked, and written to the arrays at the chosen No.
''' The grid is rebuilt from the arrays after each change. Double-clicking a grid row loads that
''' pair back into the boxes. Add and delete change the arrays directly; closing then goes through
''' DoSaveResponseWords or DoReadResponseWords.
''' </summary>
Public Class FrmResponseReg
    Private Sub DoDelete1Line(ByVal intDeleteLine As Integer)
        Dim i As Integer

        ' Moves every later pair up one slot so the table has no gaps. For example, with a maximum
        ' of 10, deleting No 3 copies 4 into 3 and so on up to 10 into 9. Deleting the last No
        ' skips the loop.
        If intDeleteLine < GC_PROTOCOL_MAXNUM Then
            For i = intDeleteLine To GC_PROTOCOL_MAXNUM - 1
                G_PROTOCOL_RECV(i) = G_PROTOCOL_RECV(i + 1) 'RECV M
                G_PROTOCOL_RESP(i) = G_PROTOCOL_RESP(i + 1) 'RESP　VAL
            Next
        End If

        ' After the shift the last slot still holds its old pair, which is now also in the slot
        ' below, so it is emptied.
        G_PROTOCOL_RECV(GC_PROTOCOL_MAXNUM) = ""
        G_PROTOCOL_RESP(GC_PROTOCOL_MAXNUM) = ""

    End Sub
    Private Sub FrmResponseReg_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles MyBase.FormClosed

    End Sub
    Private Sub FrmResponseReg_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Me.Icon = G_MyIcon
        Me.BackColor = G_bBackColor

        ' Starts on No 1 and copies that pair into the working fields before the screen is first
        ' drawn.
        Loc_CurrentNo = 1
        DoGlobal2Local()

        'フォームの位置を決める
        KSPCenterForm(Me)

        'スクリーン初期化
        DoInitScreen()

    End Sub
    Private Sub DoGlobal2Local()

        'Loc_CurrentNo = 1から
        Call DoNormalizeNo()

        Loc_CurrentRecv = G_PROTOCOL_RECV(Loc_CurrentNo)
        Loc_CurrentResp = G_PROTOCOL_RESP(Loc_CurrentNo)

    End Sub
    Private Sub DoLocal2Global()

        'Loc_CurrentNo = 1から
        Call DoNormalizeNo()

        G_PROTOCOL_RECV(Loc_CurrentNo) = Loc_CurrentRecv
        G_PROTOCOL_RESP(Loc_CurrentNo) = Loc_CurrentResp

    End Sub
    Private Sub DoNormalizeNo()

        If Loc_CurrentNo < 1 Then
            Loc_CurrentNo = 1
        End If

        If Loc_CurrentNo > GC_PROTOCOL_MAXNUM Then
            Loc_CurrentNo = GC_PROTOCOL_MAXNUM
        End If

    End Sub

    'スクリーン初期化
    Private Sub DoInitScreen()
        'Loc_CurrentNo = 1から

        '画面表示
        Call DoDispScreen()
        Call DoInitDataGridView()
        Call DoDispDataGridView()
        DoSetCurrentRow()

    End Sub
    Private Sub DoDispScreen()

        txtNo.Text = Loc_CurrentNo.ToString
        txtRECV.Text = Loc_CurrentRecv
        txtRESP.Text = Loc_CurrentResp

    End Sub
    ''' <summary>
    ''' The No box as a number; a number past Integer range gives 0, which callers refuse like any
    ''' number outside 1-10.
    ''' </summary>
    Private Function DoRetScreenNo() As Integer
        Try
            Return Val(txtNo.Text)
        Catch ex As OverflowException
            Return 0
        End Try
    End Function
    Private Function DoGetScreen0() As Integer

        ' The trimmed text is written back so the box shows the value that was checked.
        txtNo.Text = txtNo.Text.Trim()

        ' Returns 0 when the No is valid and stored in Loc_CurrentNo, and -1 after an error
        ' message; only the No box is read.
        DoGetScreen0 = 0

        Dim intLoc_CurrentNo As Integer = DoRetScreenNo()

        If intLoc_CurrentNo < 1 Or intLoc_CurrentNo > GC_PROTOCOL_MAXNUM _
            Then
            Call DoERRMsg0()
            txtNo.Focus()
            DoGetScreen0 = -1
            Exit Function
        End If

        Loc_CurrentNo = intLoc_CurrentNo

    End Function
    Private Function DoGetScreen1() As Integer

        txtNo.Text = txtNo.Text.Trim()
        txtRECV.Text = txtRECV.Text.Trim()
        txtRESP.Text = txtRESP.Text.Trim()

        DoGetScreen1 = 0

        Dim intLoc_CurrentNo As Integer = DoRetScreenNo()
        Dim strLoc_CurrentNoRecv As String = txtRECV.Text
        Dim strLoc_CurrentNoresp As String = txtRESP.Text

        If intLoc_CurrentNo < 1 Or intLoc_CurrentNo > GC_PROTOCOL_MAXNUM _
            Then
            Call DoERRMsg0()
            txtNo.Focus()
            DoGetScreen1 = -1
            Exit Function
        End If

        ' Both strings must be non-empty after trimming. Unlike the No check, this failure leaves
        ' the focus where it is.
        If strLoc_CurrentNoRecv = "" Or strLoc_CurrentNoresp = "" _
            Then
            Call DoERRMsg0()
            DoGetScreen1 = -1
            Exit Function
        End If

        ' Loc_ fields change only when every check passes, so a rejected entry leaves the last
        ' good values in place.
        Loc_CurrentNo = intLoc_CurrentNo
        Loc_CurrentRecv = strLoc_CurrentNoRecv
        Loc_CurrentResp = strLoc_CurrentNoresp

    End Function

    'エラーメッセージ 処理未成功
    Private Sub DoERRMsg0()

        MsgBox("入力データが間違っています。", MsgBoxStyle.OkOnly, Me.Text)

    End Sub

    'データグリットビューの定義
    Private Sub DoInitDataGridView()

        DataGridView1.SelectionMode = DataGridViewSelectionMode.FullRowSelect
        DataGridView1.MultiSelect = False

    End Sub

    'データグリットビューの出力
    Private Sub DoDispDataGridView()

        Dim xROW As Integer
        Dim xCOL As Integer

        DataGridView1.Rows.Clear()

        ' Rows are cleared and rebuilt in No order. The loop stops at C_GRIDIDSP_MAX rows even if
        ' the table is longer.
        For i As Integer = 1 To GC_PROTOCOL_MAXNUM

            If i > C_GRIDIDSP_MAX Then
                Exit For
            End If

            DataGridView1.Rows.Add()
            xROW = DataGridView1.Rows.Count - 1
            xCOL = 0
            ' Column 0 holds the No as two digits, e.g. 3 becomes "03". Columns 1 and 2 hold RECV
            ' and RESP.
            DataGridView1.Rows(xROW).Cells(xCOL).Value = i.ToString("00")

            If G_PROTOCOL_RECV(i) = "" And G_PROTOCOL_RESP(i) = "" Then
                'RECV M
                xCOL = xCOL + 1
                DataGridView1.Rows(xROW).Cells(xCOL).Value = ""

                'RESP VAL
                xCOL = xCOL + 1
                DataGridView1.Rows(xROW).Cells(xCOL).Value = ""
            Else

                'RECV M
                xCOL = xCOL + 1
                DataGridView1.Rows(xROW).Cells(xCOL).Value = G_PROTOCOL_RECV(i)

                'RESP VAL
                xCOL = xCOL + 1
                DataGridView1.Rows(xROW).Cells(xCOL).Value = G_PROTOCOL_RESP(i)

            End If
        Next

    End Sub

    Private Sub DoSetCurrentRow()

        ' Grid row indexes start at 0 while Nos start at 1, so No 4 selects row 3.
        DataGridView1.Rows(Loc_CurrentNo - 1).Selected = True

    End Sub
    Private Sub btnADD_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnADD.Click

        Dim intRetVal As Integer = DoGetScreen1()

        If intRetVal = 0 Then
        Else
            Exit Sub
        End If

        ' Writes the pair into slot No, replacing whatever was there; the grid is then redrawn to
        ' show it.
        DoLocal2Global()

        '画面表示
        Call DoDispDataGridView()

    End Sub

    Private Sub btnSET_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSET.Click

        ' Disabling the button keeps a second click from running the save again before the form
        ' closes.
        btnSET.Enabled = False
        DoSaveResponseWords()
        Me.Close()

    End Sub

    Private Sub btnDel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDel.Click '削除

        Dim intRetVal As Integer = DoGetScreen0()

        If intRetVal = 0 Then
        Else
            Exit Sub
        End If

        Dim strMSG As String
        strMSG = "No." & Loc_CurrentNo.ToString() & "の登録を削除してよろしいですか。"

        ' The user must confirm with Yes; any other answer leaves the table unchanged.
        intRetVal = MsgBox(strMSG, _
                      vbYesNo + vbQuestion, _
                      Me.Text)

        If intRetVal = vbYes Then
        Else
            Exit Sub
        End If

        Call DoDelete1Line(Loc_CurrentNo)

        ' After the shift this reloads the same No, which now holds the pair that followed the
        ' deleted one, and shows it in the fields.
        Call DoGlobal2Local()
        Call DoDispScreen()

        '画面表示
        Call DoDispDataGridView()
        DoSetCurrentRow()

    End Sub

    Private Sub btnCancel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnCancel.Click

        btnCancel.Enabled = False
        ' Calls DoReadResponseWords instead of saving, so edits already made to the arrays are not
        ' passed to DoSaveResponseWords.
        DoReadResponseWords()
        Me.Close()

    End Sub

    Private Sub DataGridView1_CellDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridView1.CellDoubleClick
        '行を選択、ダブルクリック！

        Dim selrow As Integer = -99
        For Each drcurr As DataGridViewRow In DataGridView1.SelectedRows
            selrow = drcurr.Index
            Exit For
        Next

        If selrow >= 0 Then

            DataGridView1.Rows(selrow).Selected = True

            ' The No is read from the row's own No cell, since a sorted grid no longer keeps the
            ' rows in No order.
            selrow = Val(DataGridView1.Rows(selrow).Cells(0).Value) 'row計算

            Loc_CurrentNo = selrow
            Call DoGlobal2Local()

            Call DoDispScreen()   '画面の再データ配置
        End If

    End Sub

    'ローカルワーク
    Dim Loc_CurrentNo As Integer = 1
    ''' <summary>
    ''' Working copies of the current RECV and RESP strings, which pass between the text boxes and
    ''' the arrays.
    ''' </summary>
    Dim Loc_CurrentRecv As String = ""
    Dim Loc_CurrentResp As String = ""

    ''' <summary>
    ''' Upper limit on grid rows, checked separately from the table size.
    ''' </summary>
    Dim C_GRIDIDSP_MAX As Integer = 10

End Class
