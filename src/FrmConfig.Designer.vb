<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmConfig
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
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.lbl01 = New System.Windows.Forms.Label()
        Me.grpDISP = New System.Windows.Forms.GroupBox()
        Me.optDspASCII = New System.Windows.Forms.RadioButton()
        Me.optDspHex = New System.Windows.Forms.RadioButton()
        Me.CmdExit = New System.Windows.Forms.Button()
        Me.CmdSubmit = New System.Windows.Forms.Button()
        Me.grpSEND = New System.Windows.Forms.GroupBox()
        Me.txtSENDIP = New System.Windows.Forms.TextBox()
        Me.txtSENDPort = New System.Windows.Forms.TextBox()
        Me.lbl23 = New System.Windows.Forms.Label()
        Me.lbl21 = New System.Windows.Forms.Label()
        Me.txtINTERVAL = New System.Windows.Forms.TextBox()
        Me.lbl22 = New System.Windows.Forms.Label()
        Me.grpListem = New System.Windows.Forms.GroupBox()
        Me.txtRECVPort = New System.Windows.Forms.TextBox()
        Me.lbl11 = New System.Windows.Forms.Label()
        Me.Panel1.SuspendLayout()
        Me.grpDISP.SuspendLayout()
        Me.grpSEND.SuspendLayout()
        Me.grpListem.SuspendLayout()
        Me.SuspendLayout()
        '
        'Panel1
        '
        Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Panel1.Controls.Add(Me.lbl01)
        Me.Panel1.Controls.Add(Me.grpDISP)
        Me.Panel1.Location = New System.Drawing.Point(4, 3)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(436, 64)
        Me.Panel1.TabIndex = 0
        '
        'lbl01
        '
        Me.lbl01.BackColor = System.Drawing.Color.Transparent
        Me.lbl01.Font = New System.Drawing.Font("ＭＳ ゴシック", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lbl01.ForeColor = System.Drawing.Color.White
        Me.lbl01.Location = New System.Drawing.Point(45, 21)
        Me.lbl01.Name = "lbl01"
        Me.lbl01.Size = New System.Drawing.Size(113, 22)
        Me.lbl01.TabIndex = 14
        Me.lbl01.Text = "表示選択"
        '
        'grpDISP
        '
        Me.grpDISP.Controls.Add(Me.optDspASCII)
        Me.grpDISP.Controls.Add(Me.optDspHex)
        Me.grpDISP.Location = New System.Drawing.Point(172, 7)
        Me.grpDISP.Name = "grpDISP"
        Me.grpDISP.Size = New System.Drawing.Size(162, 38)
        Me.grpDISP.TabIndex = 0
        Me.grpDISP.TabStop = False
        '
        'optDspASCII
        '
        Me.optDspASCII.AutoSize = True
        Me.optDspASCII.ForeColor = System.Drawing.Color.White
        Me.optDspASCII.Location = New System.Drawing.Point(81, 14)
        Me.optDspASCII.Name = "optDspASCII"
        Me.optDspASCII.Size = New System.Drawing.Size(76, 16)
        Me.optDspASCII.TabIndex = 2
        Me.optDspASCII.TabStop = True
        Me.optDspASCII.Text = "ASCII表示"
        Me.optDspASCII.UseVisualStyleBackColor = True
        '
        'optDspHex
        '
        Me.optDspHex.AutoSize = True
        Me.optDspHex.ForeColor = System.Drawing.Color.White
        Me.optDspHex.Location = New System.Drawing.Point(10, 14)
        Me.optDspHex.Name = "optDspHex"
        Me.optDspHex.Size = New System.Drawing.Size(69, 16)
        Me.optDspHex.TabIndex = 1
        Me.optDspHex.TabStop = True
        Me.optDspHex.Text = "HEX表示"
        Me.optDspHex.UseVisualStyleBackColor = True
        '
        'CmdExit
        '
        Me.CmdExit.BackColor = System.Drawing.Color.Blue
        Me.CmdExit.Font = New System.Drawing.Font("ＭＳ ゴシック", 20.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.CmdExit.ForeColor = System.Drawing.Color.White
        Me.CmdExit.Location = New System.Drawing.Point(8, 278)
        Me.CmdExit.Name = "CmdExit"
        Me.CmdExit.Size = New System.Drawing.Size(107, 36)
        Me.CmdExit.TabIndex = 8
        Me.CmdExit.Text = "戻る"
        Me.CmdExit.UseVisualStyleBackColor = False
        '
        'CmdSubmit
        '
        Me.CmdSubmit.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.CmdSubmit.Font = New System.Drawing.Font("ＭＳ ゴシック", 20.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.CmdSubmit.ForeColor = System.Drawing.Color.White
        Me.CmdSubmit.Location = New System.Drawing.Point(328, 278)
        Me.CmdSubmit.Name = "CmdSubmit"
        Me.CmdSubmit.Size = New System.Drawing.Size(112, 36)
        Me.CmdSubmit.TabIndex = 7
        Me.CmdSubmit.Text = "登録"
        Me.CmdSubmit.UseVisualStyleBackColor = False
        '
        'grpSEND
        '
        Me.grpSEND.Controls.Add(Me.txtSENDIP)
        Me.grpSEND.Controls.Add(Me.txtSENDPort)
        Me.grpSEND.Controls.Add(Me.lbl23)
        Me.grpSEND.Controls.Add(Me.lbl21)
        Me.grpSEND.Controls.Add(Me.txtINTERVAL)
        Me.grpSEND.Controls.Add(Me.lbl22)
        Me.grpSEND.ForeColor = System.Drawing.Color.White
        Me.grpSEND.Location = New System.Drawing.Point(5, 134)
        Me.grpSEND.Name = "grpSEND"
        Me.grpSEND.Size = New System.Drawing.Size(436, 143)
        Me.grpSEND.TabIndex = 32
        Me.grpSEND.TabStop = False
        Me.grpSEND.Text = "送信"
        '
        'txtSENDIP
        '
        Me.txtSENDIP.Font = New System.Drawing.Font("ＭＳ ゴシック", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txtSENDIP.Location = New System.Drawing.Point(172, 27)
        Me.txtSENDIP.Name = "txtSENDIP"
        Me.txtSENDIP.Size = New System.Drawing.Size(138, 23)
        Me.txtSENDIP.TabIndex = 4
        Me.txtSENDIP.Text = "999.999.999.999"
        '
        'txtSENDPort
        '
        Me.txtSENDPort.Font = New System.Drawing.Font("ＭＳ ゴシック", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txtSENDPort.Location = New System.Drawing.Point(172, 62)
        Me.txtSENDPort.Name = "txtSENDPort"
        Me.txtSENDPort.Size = New System.Drawing.Size(61, 23)
        Me.txtSENDPort.TabIndex = 5
        Me.txtSENDPort.Text = "50000"
        Me.txtSENDPort.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lbl23
        '
        Me.lbl23.BackColor = System.Drawing.Color.Transparent
        Me.lbl23.Font = New System.Drawing.Font("ＭＳ ゴシック", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lbl23.ForeColor = System.Drawing.Color.White
        Me.lbl23.Location = New System.Drawing.Point(45, 100)
        Me.lbl23.Name = "lbl23"
        Me.lbl23.Size = New System.Drawing.Size(113, 22)
        Me.lbl23.TabIndex = 24
        Me.lbl23.Text = "送信間隔(秒)"
        '
        'lbl21
        '
        Me.lbl21.BackColor = System.Drawing.Color.Transparent
        Me.lbl21.Font = New System.Drawing.Font("ＭＳ ゴシック", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lbl21.ForeColor = System.Drawing.Color.White
        Me.lbl21.Location = New System.Drawing.Point(45, 30)
        Me.lbl21.Name = "lbl21"
        Me.lbl21.Size = New System.Drawing.Size(113, 22)
        Me.lbl21.TabIndex = 23
        Me.lbl21.Text = "IPアドレス"
        '
        'txtINTERVAL
        '
        Me.txtINTERVAL.Font = New System.Drawing.Font("ＭＳ ゴシック", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txtINTERVAL.Location = New System.Drawing.Point(172, 97)
        Me.txtINTERVAL.Name = "txtINTERVAL"
        Me.txtINTERVAL.Size = New System.Drawing.Size(23, 23)
        Me.txtINTERVAL.TabIndex = 6
        Me.txtINTERVAL.Text = "3"
        Me.txtINTERVAL.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lbl22
        '
        Me.lbl22.BackColor = System.Drawing.Color.Transparent
        Me.lbl22.Font = New System.Drawing.Font("ＭＳ ゴシック", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lbl22.ForeColor = System.Drawing.Color.White
        Me.lbl22.Location = New System.Drawing.Point(45, 65)
        Me.lbl22.Name = "lbl22"
        Me.lbl22.Size = New System.Drawing.Size(113, 22)
        Me.lbl22.TabIndex = 21
        Me.lbl22.Text = "ポートNo"
        '
        'grpListem
        '
        Me.grpListem.Controls.Add(Me.txtRECVPort)
        Me.grpListem.Controls.Add(Me.lbl11)
        Me.grpListem.ForeColor = System.Drawing.Color.White
        Me.grpListem.Location = New System.Drawing.Point(5, 68)
        Me.grpListem.Name = "grpListem"
        Me.grpListem.Size = New System.Drawing.Size(435, 65)
        Me.grpListem.TabIndex = 31
        Me.grpListem.TabStop = False
        Me.grpListem.Text = "受信"
        '
        'txtRECVPort
        '
        Me.txtRECVPort.Font = New System.Drawing.Font("ＭＳ ゴシック", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txtRECVPort.Location = New System.Drawing.Point(172, 24)
        Me.txtRECVPort.Name = "txtRECVPort"
        Me.txtRECVPort.Size = New System.Drawing.Size(61, 23)
        Me.txtRECVPort.TabIndex = 3
        Me.txtRECVPort.Text = "50000"
        Me.txtRECVPort.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lbl11
        '
        Me.lbl11.BackColor = System.Drawing.Color.Transparent
        Me.lbl11.Font = New System.Drawing.Font("ＭＳ ゴシック", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lbl11.ForeColor = System.Drawing.Color.White
        Me.lbl11.Location = New System.Drawing.Point(45, 27)
        Me.lbl11.Name = "lbl11"
        Me.lbl11.Size = New System.Drawing.Size(113, 22)
        Me.lbl11.TabIndex = 18
        Me.lbl11.Text = "ポートNo"
        '
        'FrmConfig
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.Gray
        Me.ClientSize = New System.Drawing.Size(445, 316)
        Me.ControlBox = False
        Me.Controls.Add(Me.grpListem)
        Me.Controls.Add(Me.grpSEND)
        Me.Controls.Add(Me.CmdExit)
        Me.Controls.Add(Me.CmdSubmit)
        Me.Controls.Add(Me.Panel1)
        Me.Name = "FrmConfig"
        Me.Text = "基本設定"
        Me.Panel1.ResumeLayout(False)
        Me.grpDISP.ResumeLayout(False)
        Me.grpDISP.PerformLayout()
        Me.grpSEND.ResumeLayout(False)
        Me.grpSEND.PerformLayout()
        Me.grpListem.ResumeLayout(False)
        Me.grpListem.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents grpDISP As System.Windows.Forms.GroupBox
    Friend WithEvents optDspASCII As System.Windows.Forms.RadioButton
    Friend WithEvents optDspHex As System.Windows.Forms.RadioButton
    Friend WithEvents CmdExit As System.Windows.Forms.Button
    Friend WithEvents CmdSubmit As System.Windows.Forms.Button
    Friend WithEvents lbl01 As System.Windows.Forms.Label
    Friend WithEvents grpSEND As System.Windows.Forms.GroupBox
    Friend WithEvents txtSENDIP As System.Windows.Forms.TextBox
    Friend WithEvents txtSENDPort As System.Windows.Forms.TextBox
    Friend WithEvents lbl23 As System.Windows.Forms.Label
    Friend WithEvents lbl21 As System.Windows.Forms.Label
    Friend WithEvents txtINTERVAL As System.Windows.Forms.TextBox
    Friend WithEvents lbl22 As System.Windows.Forms.Label
    Friend WithEvents grpListem As System.Windows.Forms.GroupBox
    Friend WithEvents txtRECVPort As System.Windows.Forms.TextBox
    Friend WithEvents lbl11 As System.Windows.Forms.Label
End Class
