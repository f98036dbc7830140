<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmMain
    Inherits System.Windows.Forms.Form

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Windows フォーム デザイナーで必要です。
    Private components As System.ComponentModel.IContainer

    'メモ: 以下のプロシージャは Windows フォーム デザイナーで必要です。
    'Windows フォーム デザイナーを使用して変更できます。  
    'コード エディターを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmMain))
        Me.tmrListen = New System.Windows.Forms.Timer(Me.components)
        Me.txtEventListen = New System.Windows.Forms.TextBox()
        Me.txtEventAuto = New System.Windows.Forms.TextBox()
        Me.txtEventTCPClient = New System.Windows.Forms.TextBox()
        Me.tmrTCPClient = New System.Windows.Forms.Timer(Me.components)
        Me.tmrAuto = New System.Windows.Forms.Timer(Me.components)
        Me.ToolStrip = New System.Windows.Forms.ToolStrip()
        Me.ToolStripSplitButton3 = New System.Windows.Forms.ToolStripDropDownButton()
        Me.基本設定ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.TCPUDP選択ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.終了ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.受信開始ToolStripButton = New System.Windows.Forms.ToolStripButton()
        Me.txtMessage = New System.Windows.Forms.ToolStripTextBox()
        Me.送信ToolStripButton = New System.Windows.Forms.ToolStripButton()
        Me.切断ToolStripButton = New System.Windows.Forms.ToolStripButton()
        Me.自動ToolStripButton = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripButton2 = New System.Windows.Forms.ToolStripButton()
        Me.終了ToolStripButton = New System.Windows.Forms.ToolStripButton()
        Me.PrintDialog1 = New System.Windows.Forms.PrintDialog()
        Me.PrintDocument1 = New System.Drawing.Printing.PrintDocument()
        Me.grpboxListen = New System.Windows.Forms.GroupBox()
        Me.lstListen = New System.Windows.Forms.ListBox()
        Me.grpboxSEND = New System.Windows.Forms.GroupBox()
        Me.lstClient = New System.Windows.Forms.ListBox()
        Me.レスポンス登録ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStrip.SuspendLayout()
        Me.grpboxListen.SuspendLayout()
        Me.grpboxSEND.SuspendLayout()
        Me.SuspendLayout()
        '
        'tmrListen
        '
        '
        'txtEventListen
        '
        Me.txtEventListen.Location = New System.Drawing.Point(215, 35)
        Me.txtEventListen.Name = "txtEventListen"
        Me.txtEventListen.Size = New System.Drawing.Size(13, 19)
        Me.txtEventListen.TabIndex = 12
        Me.txtEventListen.Visible = False
        '
        'txtEventAuto
        '
        Me.txtEventAuto.Location = New System.Drawing.Point(196, 35)
        Me.txtEventAuto.Name = "txtEventAuto"
        Me.txtEventAuto.Size = New System.Drawing.Size(13, 19)
        Me.txtEventAuto.TabIndex = 15
        Me.txtEventAuto.Visible = False
        '
        'txtEventTCPClient
        '
        Me.txtEventTCPClient.Location = New System.Drawing.Point(177, 35)
        Me.txtEventTCPClient.Name = "txtEventTCPClient"
        Me.txtEventTCPClient.Size = New System.Drawing.Size(13, 19)
        Me.txtEventTCPClient.TabIndex = 16
        Me.txtEventTCPClient.Visible = False
        '
        'tmrTCPClient
        '
        '
        'tmrAuto
        '
        '
        'ToolStrip
        '
        Me.ToolStrip.AutoSize = False
        Me.ToolStrip.BackColor = System.Drawing.Color.Navy
        Me.ToolStrip.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ToolStrip.ImageScalingSize = New System.Drawing.Size(32, 32)
        Me.ToolStrip.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripSplitButton3, Me.受信開始ToolStripButton, Me.txtMessage, Me.送信ToolStripButton, Me.切断ToolStripButton, Me.自動ToolStripButton, Me.ToolStripButton2, Me.終了ToolStripButton})
        Me.ToolStrip.Location = New System.Drawing.Point(0, 0)
        Me.ToolStrip.Name = "ToolStrip"
        Me.ToolStrip.Size = New System.Drawing.Size(907, 45)
        Me.ToolStrip.TabIndex = 18
        Me.ToolStrip.Text = "言語"
        '
        'ToolStripSplitButton3
        '
        Me.ToolStripSplitButton3.BackColor = System.Drawing.Color.Transparent
        Me.ToolStripSplitButton3.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Zoom
        Me.ToolStripSplitButton3.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.基本設定ToolStripMenuItem, Me.TCPUDP選択ToolStripMenuItem, Me.レスポンス登録ToolStripMenuItem, Me.終了ToolStripMenuItem})
        Me.ToolStripSplitButton3.ForeColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.ToolStripSplitButton3.Image = CType(resources.GetObject("ToolStripSplitButton3.Image"), System.Drawing.Image)
        Me.ToolStripSplitButton3.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripSplitButton3.Name = "ToolStripSplitButton3"
        Me.ToolStripSplitButton3.Size = New System.Drawing.Size(120, 42)
        Me.ToolStripSplitButton3.Text = "ファイル"
        '
        '基本設定ToolStripMenuItem
        '
        Me.基本設定ToolStripMenuItem.Name = "基本設定ToolStripMenuItem"
        Me.基本設定ToolStripMenuItem.Size = New System.Drawing.Size(193, 22)
        Me.基本設定ToolStripMenuItem.Text = "基本設定"
        '
        'TCPUDP選択ToolStripMenuItem
        '
        Me.TCPUDP選択ToolStripMenuItem.Name = "TCPUDP選択ToolStripMenuItem"
        Me.TCPUDP選択ToolStripMenuItem.Size = New System.Drawing.Size(193, 22)
        Me.TCPUDP選択ToolStripMenuItem.Text = "TCP/UDP選択"
        '
        '終了ToolStripMenuItem
        '
        Me.終了ToolStripMenuItem.Name = "終了ToolStripMenuItem"
        Me.終了ToolStripMenuItem.Size = New System.Drawing.Size(193, 22)
        Me.終了ToolStripMenuItem.Text = "終了"
        '
        '受信開始ToolStripButton
        '
        Me.受信開始ToolStripButton.ForeColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.受信開始ToolStripButton.Image = CType(resources.GetObject("受信開始ToolStripButton.Image"), System.Drawing.Image)
        Me.受信開始ToolStripButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.受信開始ToolStripButton.Name = "受信開始ToolStripButton"
        Me.受信開始ToolStripButton.Size = New System.Drawing.Size(111, 42)
        Me.受信開始ToolStripButton.Text = "受信開始"
        '
        'txtMessage
        '
        Me.txtMessage.AutoSize = False
        Me.txtMessage.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.txtMessage.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txtMessage.Name = "txtMessage"
        Me.txtMessage.Size = New System.Drawing.Size(100, 45)
        Me.txtMessage.ToolTipText = "送信テキスト(Hex)"
        '
        '送信ToolStripButton
        '
        Me.送信ToolStripButton.ForeColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.送信ToolStripButton.Image = CType(resources.GetObject("送信ToolStripButton.Image"), System.Drawing.Image)
        Me.送信ToolStripButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.送信ToolStripButton.Name = "送信ToolStripButton"
        Me.送信ToolStripButton.Size = New System.Drawing.Size(77, 42)
        Me.送信ToolStripButton.Text = "送信"
        '
        '切断ToolStripButton
        '
        Me.切断ToolStripButton.ForeColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.切断ToolStripButton.Image = CType(resources.GetObject("切断ToolStripButton.Image"), System.Drawing.Image)
        Me.切断ToolStripButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.切断ToolStripButton.Name = "切断ToolStripButton"
        Me.切断ToolStripButton.Size = New System.Drawing.Size(77, 42)
        Me.切断ToolStripButton.Text = "切断"
        '
        '自動ToolStripButton
        '
        Me.自動ToolStripButton.ForeColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.自動ToolStripButton.Image = CType(resources.GetObject("自動ToolStripButton.Image"), System.Drawing.Image)
        Me.自動ToolStripButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.自動ToolStripButton.Name = "自動ToolStripButton"
        Me.自動ToolStripButton.Size = New System.Drawing.Size(111, 42)
        Me.自動ToolStripButton.Text = "自動送信"
        '
        'ToolStripButton2
        '
        Me.ToolStripButton2.ForeColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.ToolStripButton2.Image = CType(resources.GetObject("ToolStripButton2.Image"), System.Drawing.Image)
        Me.ToolStripButton2.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButton2.Name = "ToolStripButton2"
        Me.ToolStripButton2.Size = New System.Drawing.Size(111, 42)
        Me.ToolStripButton2.Text = "画面保存"
        '
        '終了ToolStripButton
        '
        Me.終了ToolStripButton.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.終了ToolStripButton.ForeColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.終了ToolStripButton.Image = CType(resources.GetObject("終了ToolStripButton.Image"), System.Drawing.Image)
        Me.終了ToolStripButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.終了ToolStripButton.Name = "終了ToolStripButton"
        Me.終了ToolStripButton.Size = New System.Drawing.Size(77, 42)
        Me.終了ToolStripButton.Text = "終了"
        Me.終了ToolStripButton.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'PrintDialog1
        '
        Me.PrintDialog1.UseEXDialog = True
        '
        'PrintDocument1
        '
        '
        'grpboxListen
        '
        Me.grpboxListen.Controls.Add(Me.lstListen)
        Me.grpboxListen.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.grpboxListen.ForeColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.grpboxListen.Location = New System.Drawing.Point(2, 45)
        Me.grpboxListen.Name = "grpboxListen"
        Me.grpboxListen.Size = New System.Drawing.Size(450, 510)
        Me.grpboxListen.TabIndex = 20
        Me.grpboxListen.TabStop = False
        Me.grpboxListen.Text = "受信側"
        '
        'lstListen
        '
        Me.lstListen.BackColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.lstListen.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lstListen.ForeColor = System.Drawing.Color.White
        Me.lstListen.FormattingEnabled = True
        Me.lstListen.ItemHeight = 12
        Me.lstListen.Location = New System.Drawing.Point(3, 18)
        Me.lstListen.Name = "lstListen"
        Me.lstListen.Size = New System.Drawing.Size(445, 484)
        Me.lstListen.TabIndex = 20
        '
        'grpboxSEND
        '
        Me.grpboxSEND.Controls.Add(Me.lstClient)
        Me.grpboxSEND.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.grpboxSEND.ForeColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.grpboxSEND.Location = New System.Drawing.Point(455, 45)
        Me.grpboxSEND.Name = "grpboxSEND"
        Me.grpboxSEND.Size = New System.Drawing.Size(450, 510)
        Me.grpboxSEND.TabIndex = 21
        Me.grpboxSEND.TabStop = False
        Me.grpboxSEND.Text = "送信側"
        '
        'lstClient
        '
        Me.lstClient.BackColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.lstClient.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lstClient.ForeColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.lstClient.FormattingEnabled = True
        Me.lstClient.ItemHeight = 12
        Me.lstClient.Location = New System.Drawing.Point(3, 18)
        Me.lstClient.Name = "lstClient"
        Me.lstClient.Size = New System.Drawing.Size(445, 484)
        Me.lstClient.TabIndex = 5
        '
        'レスポンス登録ToolStripMenuItem
        '
        Me.レスポンス登録ToolStripMenuItem.Name = "レスポンス登録ToolStripMenuItem"
        Me.レスポンス登録ToolStripMenuItem.Size = New System.Drawing.Size(193, 22)
        Me.レスポンス登録ToolStripMenuItem.Text = "レスポンス登録"
        '
        'frmMain
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.Blue
        Me.ClientSize = New System.Drawing.Size(907, 560)
        Me.ControlBox = False
        Me.Controls.Add(Me.grpboxSEND)
        Me.Controls.Add(Me.grpboxListen)
        Me.Controls.Add(Me.ToolStrip)
        Me.Controls.Add(Me.txtEventTCPClient)
        Me.Controls.Add(Me.txtEventAuto)
        Me.Controls.Add(Me.txtEventListen)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Fixed3D
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.Name = "frmMain"
        Me.Text = "TCP/IP Client/Server"
        Me.ToolStrip.ResumeLayout(False)
        Me.ToolStrip.PerformLayout()
        Me.grpboxListen.ResumeLayout(False)
        Me.grpboxSEND.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents tmrListen As System.Windows.Forms.Timer
    Friend WithEvents txtEventListen As System.Windows.Forms.TextBox
    Friend WithEvents txtEventAuto As System.Windows.Forms.TextBox
    Friend WithEvents txtEventTCPClient As System.Windows.Forms.TextBox
    Friend WithEvents tmrTCPClient As System.Windows.Forms.Timer
    Friend WithEvents tmrAuto As System.Windows.Forms.Timer
    Friend WithEvents ToolStrip As System.Windows.Forms.ToolStrip
    Friend WithEvents ToolStripButton2 As System.Windows.Forms.ToolStripButton
    Friend WithEvents 終了ToolStripButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents PrintDialog1 As System.Windows.Forms.PrintDialog
    Friend WithEvents PrintDocument1 As System.Drawing.Printing.PrintDocument
    Friend WithEvents 切断ToolStripButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents 自動ToolStripButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents 受信開始ToolStripButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents 送信ToolStripButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents txtMessage As System.Windows.Forms.ToolStripTextBox
    Friend WithEvents grpboxListen As System.Windows.Forms.GroupBox
    Friend WithEvents lstListen As System.Windows.Forms.ListBox
    Friend WithEvents grpboxSEND As System.Windows.Forms.GroupBox
    Friend WithEvents lstClient As System.Windows.Forms.ListBox
    Friend WithEvents ToolStripSplitButton3 As System.Windows.Forms.ToolStripDropDownButton
    Friend WithEvents 基本設定ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TCPUDP選択ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 終了ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents レスポンス登録ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
End Class
