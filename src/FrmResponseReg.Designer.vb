<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmResponseReg
    Inherits System.Windows.Forms.Form

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Windows フォーム デザイナーで必要です。
    Private components As System.ComponentModel.IContainer

    'メモ: 以下のプロシージャは Windows フォーム デザイナーで必要です。
    'Windows フォーム デザイナーを使用して変更できます。  
    'コード エディターを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.DataGridView1 = New System.Windows.Forms.DataGridView()
        Me.NO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.RECV = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.RESP = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.pnlMain = New System.Windows.Forms.Panel()
        Me.btnADD = New System.Windows.Forms.Button()
        Me.txtRESP = New System.Windows.Forms.TextBox()
        Me.txtRECV = New System.Windows.Forms.TextBox()
        Me.txtNo = New System.Windows.Forms.TextBox()
        Me.btnDel = New System.Windows.Forms.Button()
        Me.lblTitle02 = New System.Windows.Forms.Label()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.btnSET = New System.Windows.Forms.Button()
        Me.lbltitle03 = New System.Windows.Forms.Label()
        Me.lblTitle01 = New System.Windows.Forms.Label()
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlMain.SuspendLayout()
        Me.SuspendLayout()
        '
        'DataGridView1
        '
        Me.DataGridView1.AllowUserToAddRows = False
        Me.DataGridView1.AllowUserToDeleteRows = False
        Me.DataGridView1.AllowUserToOrderColumns = True
        Me.DataGridView1.AllowUserToResizeRows = False
        DataGridViewCellStyle1.BackColor = System.Drawing.Color.Silver
        DataGridViewCellStyle1.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.DataGridView1.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle1
        Me.DataGridView1.BackgroundColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.DataGridView1.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGridView1.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.NO, Me.RECV, Me.RESP})
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle2.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle2.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        DataGridViewCellStyle2.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle2.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle2.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle2.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.DataGridView1.DefaultCellStyle = DataGridViewCellStyle2
        Me.DataGridView1.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
        Me.DataGridView1.Location = New System.Drawing.Point(6, 190)
        Me.DataGridView1.MultiSelect = False
        Me.DataGridView1.Name = "DataGridView1"
        Me.DataGridView1.RowHeadersVisible = False
        Me.DataGridView1.RowTemplate.Height = 21
        Me.DataGridView1.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.DataGridView1.Size = New System.Drawing.Size(833, 223)
        Me.DataGridView1.TabIndex = 0
        Me.DataGridView1.TabStop = False
        '
        'NO
        '
        Me.NO.HeaderText = "No"
        Me.NO.Name = "NO"
        Me.NO.Width = 40
        '
        'RECV
        '
        Me.RECV.HeaderText = "受信データ"
        Me.RECV.Name = "RECV"
        Me.RECV.Width = 400
        '
        'RESP
        '
        Me.RESP.HeaderText = "レスポンス"
        Me.RESP.Name = "RESP"
        Me.RESP.Width = 400
        '
        'pnlMain
        '
        Me.pnlMain.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.pnlMain.Controls.Add(Me.btnADD)
        Me.pnlMain.Controls.Add(Me.txtRESP)
        Me.pnlMain.Controls.Add(Me.txtRECV)
        Me.pnlMain.Controls.Add(Me.txtNo)
        Me.pnlMain.Controls.Add(Me.btnDel)
        Me.pnlMain.Controls.Add(Me.lblTitle02)
        Me.pnlMain.Controls.Add(Me.btnCancel)
        Me.pnlMain.Controls.Add(Me.btnSET)
        Me.pnlMain.Controls.Add(Me.lbltitle03)
        Me.pnlMain.Controls.Add(Me.lblTitle01)
        Me.pnlMain.ForeColor = System.Drawing.Color.White
        Me.pnlMain.Location = New System.Drawing.Point(6, 10)
        Me.pnlMain.Name = "pnlMain"
        Me.pnlMain.Size = New System.Drawing.Size(834, 174)
        Me.pnlMain.TabIndex = 0
        '
        'btnADD
        '
        Me.btnADD.BackColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.btnADD.Font = New System.Drawing.Font("ＭＳ ゴシック", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnADD.ForeColor = System.Drawing.Color.White
        Me.btnADD.Location = New System.Drawing.Point(733, 80)
        Me.btnADD.Name = "btnADD"
        Me.btnADD.Size = New System.Drawing.Size(67, 26)
        Me.btnADD.TabIndex = 5
        Me.btnADD.Text = "登録"
        Me.btnADD.UseVisualStyleBackColor = False
        '
        'txtRESP
        '
        Me.txtRESP.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txtRESP.Location = New System.Drawing.Point(116, 84)
        Me.txtRESP.Name = "txtRESP"
        Me.txtRESP.Size = New System.Drawing.Size(554, 22)
        Me.txtRESP.TabIndex = 3
        Me.txtRESP.Text = "1234567890123456789012345678901234567890"
        '
        'txtRECV
        '
        Me.txtRECV.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txtRECV.Location = New System.Drawing.Point(116, 46)
        Me.txtRECV.Name = "txtRECV"
        Me.txtRECV.Size = New System.Drawing.Size(554, 22)
        Me.txtRECV.TabIndex = 2
        Me.txtRECV.Text = "1234567890123456789012345678901234567890"
        '
        'txtNo
        '
        Me.txtNo.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txtNo.Location = New System.Drawing.Point(116, 9)
        Me.txtNo.Name = "txtNo"
        Me.txtNo.Size = New System.Drawing.Size(40, 22)
        Me.txtNo.TabIndex = 1
        Me.txtNo.Text = "100"
        Me.txtNo.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'btnDel
        '
        Me.btnDel.BackColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.btnDel.Font = New System.Drawing.Font("ＭＳ ゴシック", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnDel.ForeColor = System.Drawing.Color.White
        Me.btnDel.Location = New System.Drawing.Point(733, 48)
        Me.btnDel.Name = "btnDel"
        Me.btnDel.Size = New System.Drawing.Size(67, 26)
        Me.btnDel.TabIndex = 4
        Me.btnDel.Text = "削除"
        Me.btnDel.UseVisualStyleBackColor = False
        '
        'lblTitle02
        '
        Me.lblTitle02.Font = New System.Drawing.Font("ＭＳ ゴシック", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblTitle02.ForeColor = System.Drawing.Color.White
        Me.lblTitle02.Location = New System.Drawing.Point(15, 48)
        Me.lblTitle02.Name = "lblTitle02"
        Me.lblTitle02.Size = New System.Drawing.Size(100, 22)
        Me.lblTitle02.TabIndex = 109
        Me.lblTitle02.Text = "受信ワード"
        '
        'btnCancel
        '
        Me.btnCancel.BackColor = System.Drawing.Color.Blue
        Me.btnCancel.Font = New System.Drawing.Font("ＭＳ ゴシック", 18.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnCancel.ForeColor = System.Drawing.Color.White
        Me.btnCancel.Location = New System.Drawing.Point(20, 132)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(145, 33)
        Me.btnCancel.TabIndex = 7
        Me.btnCancel.Text = "戻る"
        Me.btnCancel.UseVisualStyleBackColor = False
        '
        'btnSET
        '
        Me.btnSET.BackColor = System.Drawing.Color.Red
        Me.btnSET.Font = New System.Drawing.Font("ＭＳ ゴシック", 18.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnSET.ForeColor = System.Drawing.Color.White
        Me.btnSET.Location = New System.Drawing.Point(438, 134)
        Me.btnSET.Name = "btnSET"
        Me.btnSET.Size = New System.Drawing.Size(145, 33)
        Me.btnSET.TabIndex = 6
        Me.btnSET.Text = "登録決定"
        Me.btnSET.UseVisualStyleBackColor = False
        '
        'lbltitle03
        '
        Me.lbltitle03.Font = New System.Drawing.Font("ＭＳ ゴシック", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lbltitle03.ForeColor = System.Drawing.Color.White
        Me.lbltitle03.Location = New System.Drawing.Point(15, 85)
        Me.lbltitle03.Name = "lbltitle03"
        Me.lbltitle03.Size = New System.Drawing.Size(100, 18)
        Me.lbltitle03.TabIndex = 106
        Me.lbltitle03.Text = "レスポンス"
        '
        'lblTitle01
        '
        Me.lblTitle01.Font = New System.Drawing.Font("ＭＳ ゴシック", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblTitle01.ForeColor = System.Drawing.Color.White
        Me.lblTitle01.Location = New System.Drawing.Point(15, 11)
        Me.lblTitle01.Name = "lblTitle01"
        Me.lblTitle01.Size = New System.Drawing.Size(61, 17)
        Me.lblTitle01.TabIndex = 105
        Me.lblTitle01.Text = "Ｎｏ"
        '
        'FrmResponseReg
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.Gray
        Me.ClientSize = New System.Drawing.Size(843, 417)
        Me.ControlBox = False
        Me.Controls.Add(Me.pnlMain)
        Me.Controls.Add(Me.DataGridView1)
        Me.Name = "FrmResponseReg"
        Me.Text = "レスポンスの登録"
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlMain.ResumeLayout(False)
        Me.pnlMain.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents DataGridView1 As System.Windows.Forms.DataGridView
    Friend WithEvents pnlMain As System.Windows.Forms.Panel
    Friend WithEvents txtRESP As System.Windows.Forms.TextBox
    Friend WithEvents txtRECV As System.Windows.Forms.TextBox
    Friend WithEvents txtNo As System.Windows.Forms.TextBox
    Friend WithEvents btnDel As System.Windows.Forms.Button
    Friend WithEvents lblTitle02 As System.Windows.Forms.Label
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents btnSET As System.Windows.Forms.Button
    Friend WithEvents lbltitle03 As System.Windows.Forms.Label
    Friend WithEvents lblTitle01 As System.Windows.Forms.Label
    Friend WithEvents NO As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents RECV As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents RESP As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents btnADD As System.Windows.Forms.Button
End Class
