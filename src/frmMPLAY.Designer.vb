<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmMPLAY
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmMPLAY))
        Me.MPLAY1 = New AxMediaPlayer.AxMediaPlayer
        Me.MPLAY2 = New AxMediaPlayer.AxMediaPlayer
        Me.MenuStrip1 = New System.Windows.Forms.MenuStrip
        Me.MenuSize = New System.Windows.Forms.ToolStripMenuItem
        Me.MenuSize050 = New System.Windows.Forms.ToolStripMenuItem
        Me.MenuSize100 = New System.Windows.Forms.ToolStripMenuItem
        Me.MenuSize150 = New System.Windows.Forms.ToolStripMenuItem
        Me.MenuSize200 = New System.Windows.Forms.ToolStripMenuItem
        Me.MenuSizeFull = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator
        Me.MenuVolMute = New System.Windows.Forms.ToolStripMenuItem
        Me.MenuSizeInit = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator
        Me.MenuSizeClose = New System.Windows.Forms.ToolStripMenuItem
        CType(Me.MPLAY1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.MPLAY2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.MenuStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'MPLAY1
        '
        Me.MPLAY1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.MPLAY1.Location = New System.Drawing.Point(0, 24)
        Me.MPLAY1.Name = "MPLAY1"
        Me.MPLAY1.OcxState = CType(resources.GetObject("MPLAY1.OcxState"), System.Windows.Forms.AxHost.State)
        Me.MPLAY1.Size = New System.Drawing.Size(642, 301)
        Me.MPLAY1.TabIndex = 0
        Me.MPLAY1.Visible = False
        '
        'MPLAY2
        '
        Me.MPLAY2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.MPLAY2.Location = New System.Drawing.Point(0, 24)
        Me.MPLAY2.Name = "MPLAY2"
        Me.MPLAY2.OcxState = CType(resources.GetObject("MPLAY2.OcxState"), System.Windows.Forms.AxHost.State)
        Me.MPLAY2.Size = New System.Drawing.Size(642, 301)
        Me.MPLAY2.TabIndex = 1
        Me.MPLAY2.Visible = False
        '
        'MenuStrip1
        '
        Me.MenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.MenuSize})
        Me.MenuStrip1.Location = New System.Drawing.Point(0, 0)
        Me.MenuStrip1.Name = "MenuStrip1"
        Me.MenuStrip1.Size = New System.Drawing.Size(642, 24)
        Me.MenuStrip1.TabIndex = 2
        Me.MenuStrip1.Text = "MenuStrip1"
        '
        'MenuSize
        '
        Me.MenuSize.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.MenuSize050, Me.MenuSize100, Me.MenuSize150, Me.MenuSize200, Me.MenuSizeFull, Me.ToolStripSeparator2, Me.MenuVolMute, Me.MenuSizeInit, Me.ToolStripSeparator3, Me.MenuSizeClose})
        Me.MenuSize.Name = "MenuSize"
        Me.MenuSize.Size = New System.Drawing.Size(78, 20)
        Me.MenuSize.Text = "オプション(&O)"
        '
        'MenuSize050
        '
        Me.MenuSize050.Name = "MenuSize050"
        Me.MenuSize050.Size = New System.Drawing.Size(247, 22)
        Me.MenuSize050.Text = "サイズ - 50％"
        '
        'MenuSize100
        '
        Me.MenuSize100.Checked = True
        Me.MenuSize100.CheckState = System.Windows.Forms.CheckState.Checked
        Me.MenuSize100.Name = "MenuSize100"
        Me.MenuSize100.Size = New System.Drawing.Size(247, 22)
        Me.MenuSize100.Text = "サイズ - 100％"
        '
        'MenuSize150
        '
        Me.MenuSize150.Name = "MenuSize150"
        Me.MenuSize150.Size = New System.Drawing.Size(247, 22)
        Me.MenuSize150.Text = "サイズ - 150％"
        '
        'MenuSize200
        '
        Me.MenuSize200.Name = "MenuSize200"
        Me.MenuSize200.Size = New System.Drawing.Size(247, 22)
        Me.MenuSize200.Text = "サイズ - 200％"
        '
        'MenuSizeFull
        '
        Me.MenuSizeFull.Name = "MenuSizeFull"
        Me.MenuSizeFull.Size = New System.Drawing.Size(287, 22)
        Me.MenuSizeFull.Text = "フルスクリーン表示（解除するには画面クリック）"
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(244, 6)
        '
        'MenuVolMute
        '
        Me.MenuVolMute.Name = "MenuVolMute"
        Me.MenuVolMute.Size = New System.Drawing.Size(247, 22)
        Me.MenuVolMute.Text = "動画の音声をMuteする"
        '
        'MenuSizeInit
        '
        Me.MenuSizeInit.Name = "MenuSizeInit"
        Me.MenuSizeInit.Size = New System.Drawing.Size(247, 22)
        Me.MenuSizeInit.Text = "ウィンドウ位置をプレイヤーに合わせる"
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        Me.ToolStripSeparator3.Size = New System.Drawing.Size(244, 6)
        '
        'MenuSizeClose
        '
        Me.MenuSizeClose.Name = "MenuSizeClose"
        Me.MenuSizeClose.ShortcutKeys = System.Windows.Forms.Keys.F12
        Me.MenuSizeClose.Size = New System.Drawing.Size(247, 22)
        Me.MenuSizeClose.Text = "ウィンドウを閉じる"
        '
        'frmMPLAY
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 12)
        Me.BackColor = System.Drawing.Color.Black
        Me.ClientSize = New System.Drawing.Size(642, 325)
        Me.Controls.Add(Me.MPLAY2)
        Me.Controls.Add(Me.MPLAY1)
        Me.Controls.Add(Me.MenuStrip1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MainMenuStrip = Me.MenuStrip1
        Me.Name = "frmMPLAY"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "FBPLAY（動画）"
        Me.WindowState = System.Windows.Forms.FormWindowState.Minimized
        CType(Me.MPLAY1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.MPLAY2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.MenuStrip1.ResumeLayout(False)
        Me.MenuStrip1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents MPLAY1 As AxMediaPlayer.AxMediaPlayer
    Friend WithEvents MPLAY2 As AxMediaPlayer.AxMediaPlayer
    Friend WithEvents MenuStrip1 As System.Windows.Forms.MenuStrip
    Friend WithEvents MenuSize As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuSize050 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuSize100 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuSize150 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuSize200 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuSizeFull As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents MenuSizeInit As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents MenuVolMute As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuSizeClose As System.Windows.Forms.ToolStripMenuItem
End Class
