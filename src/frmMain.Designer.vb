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

    'Windows フォーム デザイナで必要です。
    Private components As System.ComponentModel.IContainer
    Private mainMenu1 As System.Windows.Forms.MainMenu

    'メモ: 以下のプロシージャは Windows フォーム デザイナで必要です。
    'Windows フォーム デザイナを使用して変更できます。  
    'コード エディタを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmMain))
        Me.mainMenu1 = New System.Windows.Forms.MainMenu
        Me.mnuLog = New System.Windows.Forms.MenuItem
        Me.mnuNewReg = New System.Windows.Forms.MenuItem
        Me.mnuUpdate = New System.Windows.Forms.MenuItem
        Me.mnuDelete = New System.Windows.Forms.MenuItem
        Me.MenuItem7 = New System.Windows.Forms.MenuItem
        Me.mnuTxtout = New System.Windows.Forms.MenuItem
        Me.MenuItem9 = New System.Windows.Forms.MenuItem
        Me.mnuCompact = New System.Windows.Forms.MenuItem
        Me.mnuMenu = New System.Windows.Forms.MenuItem
        Me.mnuAbout = New System.Windows.Forms.MenuItem
        Me.MenuItem2 = New System.Windows.Forms.MenuItem
        Me.mnuExit = New System.Windows.Forms.MenuItem
        Me.timSecond = New System.Windows.Forms.Timer
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.txtNewDoing = New System.Windows.Forms.TextBox
        Me.cmbDoing = New System.Windows.Forms.ComboBox
        Me.txtMemo = New System.Windows.Forms.TextBox
        Me.lblTime = New System.Windows.Forms.Label
        Me.lblMemo = New System.Windows.Forms.Label
        Me.lblDoing = New System.Windows.Forms.Label
        Me.btnNewReg = New System.Windows.Forms.Button
        Me.Panel2 = New System.Windows.Forms.Panel
        Me.lvwDoingLog = New System.Windows.Forms.ListView
        Me.clmDateTime = New System.Windows.Forms.ColumnHeader
        Me.clmDoing = New System.Windows.Forms.ColumnHeader
        Me.clmMemo = New System.Windows.Forms.ColumnHeader
        Me.Panel1.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.SuspendLayout()
        '
        'mainMenu1
        '
        Me.mainMenu1.MenuItems.Add(Me.mnuLog)
        Me.mainMenu1.MenuItems.Add(Me.mnuMenu)
        '
        'mnuLog
        '
        Me.mnuLog.MenuItems.Add(Me.mnuNewReg)
        Me.mnuLog.MenuItems.Add(Me.mnuUpdate)
        Me.mnuLog.MenuItems.Add(Me.mnuDelete)
        Me.mnuLog.MenuItems.Add(Me.MenuItem7)
        Me.mnuLog.MenuItems.Add(Me.mnuTxtout)
        Me.mnuLog.MenuItems.Add(Me.MenuItem9)
        Me.mnuLog.MenuItems.Add(Me.mnuCompact)
        Me.mnuLog.Text = "ログ"
        '
        'mnuNewReg
        '
        Me.mnuNewReg.Text = "新規登録"
        '
        'mnuUpdate
        '
        Me.mnuUpdate.Text = "訂正"
        '
        'mnuDelete
        '
        Me.mnuDelete.Text = "削除"
        '
        'MenuItem7
        '
        Me.MenuItem7.Text = "-"
        '
        'mnuTxtout
        '
        Me.mnuTxtout.Text = "テキスト出力"
        '
        'MenuItem9
        '
        Me.MenuItem9.Text = "-"
        '
        'mnuCompact
        '
        Me.mnuCompact.Text = "データベースの最適化"
        '
        'mnuMenu
        '
        Me.mnuMenu.MenuItems.Add(Me.mnuAbout)
        Me.mnuMenu.MenuItems.Add(Me.MenuItem2)
        Me.mnuMenu.MenuItems.Add(Me.mnuExit)
        Me.mnuMenu.Text = "メニュー"
        '
        'mnuAbout
        '
        Me.mnuAbout.Text = "About..."
        '
        'MenuItem2
        '
        Me.MenuItem2.Text = "-"
        '
        'mnuExit
        '
        Me.mnuExit.Text = "終了"
        '
        'timSecond
        '
        Me.timSecond.Enabled = True
        Me.timSecond.Interval = 10000
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.cmbDoing)
        Me.Panel1.Controls.Add(Me.txtNewDoing)
        Me.Panel1.Controls.Add(Me.txtMemo)
        Me.Panel1.Controls.Add(Me.lblTime)
        Me.Panel1.Controls.Add(Me.lblMemo)
        Me.Panel1.Controls.Add(Me.lblDoing)
        Me.Panel1.Controls.Add(Me.btnNewReg)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel1.Location = New System.Drawing.Point(0, 0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(480, 142)
        '
        'txtNewDoing
        '
        Me.txtNewDoing.Location = New System.Drawing.Point(77, 44)
        Me.txtNewDoing.MaxLength = 40
        Me.txtNewDoing.Multiline = True
        Me.txtNewDoing.Name = "txtNewDoing"
        Me.txtNewDoing.Size = New System.Drawing.Size(269, 41)
        Me.txtNewDoing.TabIndex = 1
        '
        'cmbDoing
        '
        Me.cmbDoing.Location = New System.Drawing.Point(77, 6)
        Me.cmbDoing.Name = "cmbDoing"
        Me.cmbDoing.Size = New System.Drawing.Size(269, 41)
        Me.cmbDoing.TabIndex = 0
        '
        'txtMemo
        '
        Me.txtMemo.Location = New System.Drawing.Point(77, 93)
        Me.txtMemo.MaxLength = 80
        Me.txtMemo.Multiline = True
        Me.txtMemo.Name = "txtMemo"
        Me.txtMemo.Size = New System.Drawing.Size(400, 41)
        Me.txtMemo.TabIndex = 2
        '
        'lblTime
        '
        Me.lblTime.Location = New System.Drawing.Point(352, 52)
        Me.lblTime.Name = "lblTime"
        Me.lblTime.Size = New System.Drawing.Size(125, 29)
        Me.lblTime.Text = "**時**分"
        Me.lblTime.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'lblMemo
        '
        Me.lblMemo.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular)
        Me.lblMemo.Location = New System.Drawing.Point(3, 91)
        Me.lblMemo.Name = "lblMemo"
        Me.lblMemo.Size = New System.Drawing.Size(74, 35)
        Me.lblMemo.Text = "メモ:"
        '
        'lblDoing
        '
        Me.lblDoing.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular)
        Me.lblDoing.Location = New System.Drawing.Point(3, 6)
        Me.lblDoing.Name = "lblDoing"
        Me.lblDoing.Size = New System.Drawing.Size(74, 35)
        Me.lblDoing.Text = "内容:"
        '
        'btnNewReg
        '
        Me.btnNewReg.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Regular)
        Me.btnNewReg.Location = New System.Drawing.Point(352, 6)
        Me.btnNewReg.Name = "btnNewReg"
        Me.btnNewReg.Size = New System.Drawing.Size(125, 40)
        Me.btnNewReg.TabIndex = 3
        Me.btnNewReg.Text = "新規登録"
        '
        'Panel2
        '
        Me.Panel2.Controls.Add(Me.lvwDoingLog)
        Me.Panel2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel2.Location = New System.Drawing.Point(0, 142)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(480, 554)
        '
        'lvwDoingLog
        '
        Me.lvwDoingLog.Columns.Add(Me.clmDateTime)
        Me.lvwDoingLog.Columns.Add(Me.clmDoing)
        Me.lvwDoingLog.Columns.Add(Me.clmMemo)
        Me.lvwDoingLog.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lvwDoingLog.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Regular)
        Me.lvwDoingLog.FullRowSelect = True
        Me.lvwDoingLog.Location = New System.Drawing.Point(0, 0)
        Me.lvwDoingLog.Name = "lvwDoingLog"
        Me.lvwDoingLog.Size = New System.Drawing.Size(480, 554)
        Me.lvwDoingLog.TabIndex = 4
        Me.lvwDoingLog.View = System.Windows.Forms.View.Details
        '
        'clmDateTime
        '
        Me.clmDateTime.Text = "日時"
        Me.clmDateTime.Width = 200
        '
        'clmDoing
        '
        Me.clmDoing.Text = "内容"
        Me.clmDoing.Width = 184
        '
        'clmMemo
        '
        Me.clmMemo.Text = "メモ"
        Me.clmMemo.Width = 384
        '
        'frmMain
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(192.0!, 192.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.AutoScroll = True
        Me.ClientSize = New System.Drawing.Size(480, 696)
        Me.Controls.Add(Me.Panel2)
        Me.Controls.Add(Me.Panel1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Location = New System.Drawing.Point(0, 52)
        Me.Menu = Me.mainMenu1
        Me.Name = "frmMain"
        Me.Text = "行動ロガー"
        Me.Panel1.ResumeLayout(False)
        Me.Panel2.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents timSecond As System.Windows.Forms.Timer
    Friend WithEvents mnuLog As System.Windows.Forms.MenuItem
    Friend WithEvents mnuMenu As System.Windows.Forms.MenuItem
    Friend WithEvents mnuExit As System.Windows.Forms.MenuItem
    Friend WithEvents mnuNewReg As System.Windows.Forms.MenuItem
    Friend WithEvents mnuUpdate As System.Windows.Forms.MenuItem
    Friend WithEvents mnuDelete As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem7 As System.Windows.Forms.MenuItem
    Friend WithEvents mnuTxtout As System.Windows.Forms.MenuItem
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents lblMemo As System.Windows.Forms.Label
    Friend WithEvents txtMemo As System.Windows.Forms.TextBox
    Friend WithEvents lblDoing As System.Windows.Forms.Label
    Friend WithEvents btnNewReg As System.Windows.Forms.Button
    Friend WithEvents txtNewDoing As System.Windows.Forms.TextBox
    Friend WithEvents cmbDoing As System.Windows.Forms.ComboBox
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents lvwDoingLog As System.Windows.Forms.ListView
    Friend WithEvents lblTime As System.Windows.Forms.Label
    Friend WithEvents MenuItem9 As System.Windows.Forms.MenuItem
    Friend WithEvents mnuCompact As System.Windows.Forms.MenuItem
    Friend WithEvents mnuAbout As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem2 As System.Windows.Forms.MenuItem
    Friend WithEvents clmDateTime As System.Windows.Forms.ColumnHeader
    Friend WithEvents clmDoing As System.Windows.Forms.ColumnHeader
    Friend WithEvents clmMemo As System.Windows.Forms.ColumnHeader

End Class
