<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmDebug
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmDebug))
        Me.TextBox1 = New System.Windows.Forms.TextBox()
        Me.MenuStrip1 = New System.Windows.Forms.MenuStrip()
        Me.ファイルFToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuClose1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuClear = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuDispClear = New System.Windows.Forms.ToolStripMenuItem()
        Me.ツールTToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuTool1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuTool2 = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuTool4 = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuTool5 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.MenuTool3 = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'TextBox1
        '
        Me.TextBox1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TextBox1.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.TextBox1.Location = New System.Drawing.Point(0, 24)
        Me.TextBox1.Multiline = True
        Me.TextBox1.Name = "TextBox1"
        Me.TextBox1.ReadOnly = True
        Me.TextBox1.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.TextBox1.Size = New System.Drawing.Size(433, 265)
        Me.TextBox1.TabIndex = 0
        '
        'MenuStrip1
        '
        Me.MenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ファイルFToolStripMenuItem, Me.MenuClear, Me.ツールTToolStripMenuItem})
        Me.MenuStrip1.Location = New System.Drawing.Point(0, 0)
        Me.MenuStrip1.Name = "MenuStrip1"
        Me.MenuStrip1.Size = New System.Drawing.Size(433, 24)
        Me.MenuStrip1.TabIndex = 1
        Me.MenuStrip1.Text = "MenuStrip1"
        '
        'ファイルFToolStripMenuItem
        '
        Me.ファイルFToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.MenuClose1})
        Me.ファイルFToolStripMenuItem.Name = "ファイルFToolStripMenuItem"
        Me.ファイルFToolStripMenuItem.Size = New System.Drawing.Size(68, 20)
        Me.ファイルFToolStripMenuItem.Text = "ファイル(&F)"
        '
        'MenuClose1
        '
        Me.MenuClose1.Name = "MenuClose1"
        Me.MenuClose1.ShortcutKeys = System.Windows.Forms.Keys.F11
        Me.MenuClose1.Size = New System.Drawing.Size(145, 22)
        Me.MenuClose1.Text = "閉じる(&X)"
        '
        'MenuClear
        '
        Me.MenuClear.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.MenuDispClear})
        Me.MenuClear.Name = "MenuClear"
        Me.MenuClear.Size = New System.Drawing.Size(59, 20)
        Me.MenuClear.Text = "クリア(&C)"
        '
        'MenuDispClear
        '
        Me.MenuDispClear.Name = "MenuDispClear"
        Me.MenuDispClear.Size = New System.Drawing.Size(138, 22)
        Me.MenuDispClear.Text = "画面クリア(&C)"
        '
        'ツールTToolStripMenuItem
        '
        Me.ツールTToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.MenuTool1, Me.MenuTool2, Me.MenuTool4, Me.MenuTool5, Me.ToolStripSeparator1, Me.MenuTool3})
        Me.ツールTToolStripMenuItem.Name = "ツールTToolStripMenuItem"
        Me.ツールTToolStripMenuItem.Size = New System.Drawing.Size(63, 20)
        Me.ツールTToolStripMenuItem.Text = "ツール(&T)"
        '
        'MenuTool1
        '
        Me.MenuTool1.Name = "MenuTool1"
        Me.MenuTool1.Size = New System.Drawing.Size(210, 22)
        Me.MenuTool1.Text = "現在の曲のプロパティ"
        '
        'MenuTool2
        '
        Me.MenuTool2.Name = "MenuTool2"
        Me.MenuTool2.Size = New System.Drawing.Size(210, 22)
        Me.MenuTool2.Text = "キャッシュデータリスト"
        '
        'MenuTool4
        '
        Me.MenuTool4.Name = "MenuTool4"
        Me.MenuTool4.Size = New System.Drawing.Size(210, 22)
        Me.MenuTool4.Text = "現在のプレイヤーの状態"
        '
        'MenuTool5
        '
        Me.MenuTool5.Name = "MenuTool5"
        Me.MenuTool5.Size = New System.Drawing.Size(210, 22)
        Me.MenuTool5.Text = "VB MIDI ENGINE内部変数"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(207, 6)
        '
        'MenuTool3
        '
        Me.MenuTool3.Name = "MenuTool3"
        Me.MenuTool3.Size = New System.Drawing.Size(210, 22)
        Me.MenuTool3.Text = "詳細表示"
        '
        'frmDebug
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(433, 289)
        Me.Controls.Add(Me.TextBox1)
        Me.Controls.Add(Me.MenuStrip1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MainMenuStrip = Me.MenuStrip1
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmDebug"
        Me.Text = "Debug Window"
        Me.WindowState = System.Windows.Forms.FormWindowState.Minimized
        Me.MenuStrip1.ResumeLayout(False)
        Me.MenuStrip1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents MenuStrip1 As System.Windows.Forms.MenuStrip
    Friend WithEvents MenuClear As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuDispClear As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ツールTToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuTool1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuTool2 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuTool3 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents MenuTool4 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ファイルFToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuClose1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuTool5 As System.Windows.Forms.ToolStripMenuItem
End Class
