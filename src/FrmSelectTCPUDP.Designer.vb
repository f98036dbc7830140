<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmSelectTCPUDP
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
        Me.CmdExit = New System.Windows.Forms.Button()
        Me.CmdSubmit = New System.Windows.Forms.Button()
        Me.pnlMain = New System.Windows.Forms.Panel()
        Me.optUDP = New System.Windows.Forms.RadioButton()
        Me.optTCP = New System.Windows.Forms.RadioButton()
        Me.pnlMain.SuspendLayout()
        Me.SuspendLayout()
        '
        'CmdExit
        '
        Me.CmdExit.BackColor = System.Drawing.Color.Blue
        Me.CmdExit.Font = New System.Drawing.Font("ＭＳ ゴシック", 20.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.CmdExit.ForeColor = System.Drawing.Color.White
        Me.CmdExit.Location = New System.Drawing.Point(8, 160)
        Me.CmdExit.Name = "CmdExit"
        Me.CmdExit.Size = New System.Drawing.Size(107, 36)
        Me.CmdExit.TabIndex = 3
        Me.CmdExit.Text = "戻る"
        Me.CmdExit.UseVisualStyleBackColor = False
        '
        'CmdSubmit
        '
        Me.CmdSubmit.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.CmdSubmit.Font = New System.Drawing.Font("ＭＳ ゴシック", 20.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.CmdSubmit.ForeColor = System.Drawing.Color.White
        Me.CmdSubmit.Location = New System.Drawing.Point(301, 160)
        Me.CmdSubmit.Name = "CmdSubmit"
        Me.CmdSubmit.Size = New System.Drawing.Size(112, 36)
        Me.CmdSubmit.TabIndex = 2
        Me.CmdSubmit.Text = "登録"
        Me.CmdSubmit.UseVisualStyleBackColor = False
        '
        'pnlMain
        '
        Me.pnlMain.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.pnlMain.Controls.Add(Me.optUDP)
        Me.pnlMain.Controls.Add(Me.optTCP)
        Me.pnlMain.Location = New System.Drawing.Point(6, 13)
        Me.pnlMain.Name = "pnlMain"
        Me.pnlMain.Size = New System.Drawing.Size(407, 145)
        Me.pnlMain.TabIndex = 0
        '
        'optUDP
        '
        Me.optUDP.AutoSize = True
        Me.optUDP.Font = New System.Drawing.Font("ＭＳ ゴシック", 27.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.optUDP.ForeColor = System.Drawing.Color.White
        Me.optUDP.Location = New System.Drawing.Point(239, 46)
        Me.optUDP.Name = "optUDP"
        Me.optUDP.Size = New System.Drawing.Size(95, 41)
        Me.optUDP.TabIndex = 1
        Me.optUDP.TabStop = True
        Me.optUDP.Text = "UDP"
        Me.optUDP.UseVisualStyleBackColor = True
        '
        'optTCP
        '
        Me.optTCP.AutoSize = True
        Me.optTCP.Font = New System.Drawing.Font("ＭＳ ゴシック", 27.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.optTCP.ForeColor = System.Drawing.Color.White
        Me.optTCP.Location = New System.Drawing.Point(73, 46)
        Me.optTCP.Name = "optTCP"
        Me.optTCP.Size = New System.Drawing.Size(95, 41)
        Me.optTCP.TabIndex = 1
        Me.optTCP.TabStop = True
        Me.optTCP.Text = "TCP"
        Me.optTCP.UseVisualStyleBackColor = True
        '
        'FrmSelectTCPUDP
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(423, 197)
        Me.ControlBox = False
        Me.Controls.Add(Me.pnlMain)
        Me.Controls.Add(Me.CmdExit)
        Me.Controls.Add(Me.CmdSubmit)
        Me.Name = "FrmSelectTCPUDP"
        Me.Text = "TCP/UDP選択"
        Me.pnlMain.ResumeLayout(False)
        Me.pnlMain.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents CmdExit As System.Windows.Forms.Button
    Friend WithEvents CmdSubmit As System.Windows.Forms.Button
    Friend WithEvents pnlMain As System.Windows.Forms.Panel
    Friend WithEvents optUDP As System.Windows.Forms.RadioButton
    Friend WithEvents optTCP As System.Windows.Forms.RadioButton
End Class
