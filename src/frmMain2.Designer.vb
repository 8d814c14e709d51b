<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmMain2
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
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmMain2))
        Me.btnPlay = New System.Windows.Forms.Button
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.btnPause = New System.Windows.Forms.Button
        Me.btnStop = New System.Windows.Forms.Button
        Me.btnFade = New System.Windows.Forms.Button
        Me.btnRR = New System.Windows.Forms.Button
        Me.btnFF = New System.Windows.Forms.Button
        Me.btnOpen = New System.Windows.Forms.Button
        Me.HScrollBar1 = New System.Windows.Forms.HScrollBar
        Me.btnMode = New System.Windows.Forms.Button
        Me.lblMode = New System.Windows.Forms.Label
        Me.ContextMenuStrip1 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.MenuContext1 = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator
        Me.MenuContext2 = New System.Windows.Forms.ToolStripMenuItem
        Me.MenuContext4 = New System.Windows.Forms.ToolStripMenuItem
        Me.MenuContext3 = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator
        Me.MenuContext9 = New System.Windows.Forms.ToolStripMenuItem
        Me.ProgressBar1 = New System.Windows.Forms.ProgressBar
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.lblSongTitle = New System.Windows.Forms.Label
        Me.lblListTitle = New System.Windows.Forms.Label
        Me.lblLoop = New System.Windows.Forms.Label
        Me.lblTime = New System.Windows.Forms.Label
        Me.lblTimeSec = New System.Windows.Forms.Label
        Me.ContextMenuStrip1.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'btnPlay
        '
        Me.btnPlay.ImageIndex = 0
        Me.btnPlay.ImageList = Me.ImageList1
        Me.btnPlay.Location = New System.Drawing.Point(3, 39)
        Me.btnPlay.Name = "btnPlay"
        Me.btnPlay.Size = New System.Drawing.Size(46, 23)
        Me.btnPlay.TabIndex = 0
        Me.btnPlay.UseVisualStyleBackColor = True
        '
        'ImageList1
        '
        Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Transparent
        Me.ImageList1.Images.SetKeyName(0, "i_play_m.png")
        Me.ImageList1.Images.SetKeyName(1, "i_pause_m.png")
        Me.ImageList1.Images.SetKeyName(2, "i_stop_m.png")
        Me.ImageList1.Images.SetKeyName(3, "i_fade_m.png")
        Me.ImageList1.Images.SetKeyName(4, "i_rr_m.png")
        Me.ImageList1.Images.SetKeyName(5, "i_ff_m.png")
        Me.ImageList1.Images.SetKeyName(6, "i_open_m.png")
        Me.ImageList1.Images.SetKeyName(7, "i_mode_m.png")
        Me.ImageList1.Images.SetKeyName(8, "i_fader_m.png")
        '
        'btnPause
        '
        Me.btnPause.ImageIndex = 1
        Me.btnPause.ImageList = Me.ImageList1
        Me.btnPause.Location = New System.Drawing.Point(49, 39)
        Me.btnPause.Name = "btnPause"
        Me.btnPause.Size = New System.Drawing.Size(23, 23)
        Me.btnPause.TabIndex = 1
        Me.btnPause.UseVisualStyleBackColor = True
        '
        'btnStop
        '
        Me.btnStop.ImageIndex = 2
        Me.btnStop.ImageList = Me.ImageList1
        Me.btnStop.Location = New System.Drawing.Point(72, 39)
        Me.btnStop.Name = "btnStop"
        Me.btnStop.Size = New System.Drawing.Size(23, 23)
        Me.btnStop.TabIndex = 2
        Me.btnStop.UseVisualStyleBackColor = True
        '
        'btnFade
        '
        Me.btnFade.ImageIndex = 3
        Me.btnFade.ImageList = Me.ImageList1
        Me.btnFade.Location = New System.Drawing.Point(95, 39)
        Me.btnFade.Name = "btnFade"
        Me.btnFade.Size = New System.Drawing.Size(23, 23)
        Me.btnFade.TabIndex = 3
        Me.btnFade.UseVisualStyleBackColor = True
        '
        'btnRR
        '
        Me.btnRR.ImageIndex = 4
        Me.btnRR.ImageList = Me.ImageList1
        Me.btnRR.Location = New System.Drawing.Point(118, 39)
        Me.btnRR.Name = "btnRR"
        Me.btnRR.Size = New System.Drawing.Size(23, 23)
        Me.btnRR.TabIndex = 4
        Me.btnRR.UseVisualStyleBackColor = True
        '
        'btnFF
        '
        Me.btnFF.ImageIndex = 5
        Me.btnFF.ImageList = Me.ImageList1
        Me.btnFF.Location = New System.Drawing.Point(141, 39)
        Me.btnFF.Name = "btnFF"
        Me.btnFF.Size = New System.Drawing.Size(23, 23)
        Me.btnFF.TabIndex = 5
        Me.btnFF.UseVisualStyleBackColor = True
        '
        'btnOpen
        '
        Me.btnOpen.ImageIndex = 6
        Me.btnOpen.ImageList = Me.ImageList1
        Me.btnOpen.Location = New System.Drawing.Point(164, 39)
        Me.btnOpen.Name = "btnOpen"
        Me.btnOpen.Size = New System.Drawing.Size(23, 23)
        Me.btnOpen.TabIndex = 6
        Me.btnOpen.UseVisualStyleBackColor = True
        '
        'HScrollBar1
        '
        Me.HScrollBar1.Location = New System.Drawing.Point(213, 52)
        Me.HScrollBar1.Maximum = 109
        Me.HScrollBar1.Name = "HScrollBar1"
        Me.HScrollBar1.Size = New System.Drawing.Size(68, 10)
        Me.HScrollBar1.TabIndex = 8
        Me.HScrollBar1.TabStop = True
        '
        'btnMode
        '
        Me.btnMode.ImageIndex = 7
        Me.btnMode.ImageList = Me.ImageList1
        Me.btnMode.Location = New System.Drawing.Point(187, 39)
        Me.btnMode.Name = "btnMode"
        Me.btnMode.Size = New System.Drawing.Size(23, 23)
        Me.btnMode.TabIndex = 7
        Me.btnMode.UseVisualStyleBackColor = True
        '
        'lblMode
        '
        Me.lblMode.BackColor = System.Drawing.Color.White
        Me.lblMode.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblMode.ForeColor = System.Drawing.Color.Black
        Me.lblMode.Location = New System.Drawing.Point(309, 6)
        Me.lblMode.Name = "lblMode"
        Me.lblMode.Size = New System.Drawing.Size(68, 11)
        Me.lblMode.TabIndex = 11
        Me.lblMode.Text = "All Repeat"
        Me.lblMode.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lblMode.UseCompatibleTextRendering = True
        '
        'ContextMenuStrip1
        '
        ' The shortcut is set before the item is added: Mono's ToolStripManager takes a menu
        ' item's shortcut only when the item is added with it or given it on a laid-out strip.
        Me.MenuContext9.ShortcutKeys = System.Windows.Forms.Keys.F9
        Me.ContextMenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.MenuContext1, Me.ToolStripSeparator2, Me.MenuContext2, Me.MenuContext4, Me.MenuContext3, Me.ToolStripSeparator1, Me.MenuContext9})
        Me.ContextMenuStrip1.Name = "ContextMenuStrip1"
        Me.ContextMenuStrip1.Size = New System.Drawing.Size(204, 126)
        '
        'MenuContext1
        '
        Me.MenuContext1.Image = CType(resources.GetObject("MenuContext1.Image"), System.Drawing.Image)
        Me.MenuContext1.Name = "MenuContext1"
        Me.MenuContext1.Size = New System.Drawing.Size(203, 22)
        Me.MenuContext1.Text = "環境設定(&S)..."
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(200, 6)
        '
        'MenuContext2
        '
        Me.MenuContext2.Checked = True
        Me.MenuContext2.CheckState = System.Windows.Forms.CheckState.Checked
        Me.MenuContext2.Image = CType(resources.GetObject("MenuContext2.Image"), System.Drawing.Image)
        Me.MenuContext2.ImageTransparentColor = System.Drawing.Color.White
        Me.MenuContext2.Name = "MenuContext2"
        Me.MenuContext2.Size = New System.Drawing.Size(203, 22)
        Me.MenuContext2.Text = "ループ設定有効(&L)"
        '
        'MenuContext4
        '
        Me.MenuContext4.Name = "MenuContext4"
        Me.MenuContext4.Size = New System.Drawing.Size(203, 22)
        Me.MenuContext4.Text = "前曲・次曲をすぐに再生(&P)"
        '
        'MenuContext3
        '
        Me.MenuContext3.Name = "MenuContext3"
        Me.MenuContext3.Size = New System.Drawing.Size(203, 22)
        Me.MenuContext3.Text = "常に手前に表示(&A)"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(200, 6)
        '
        'MenuContext9
        '
        Me.MenuContext9.Name = "MenuContext9"
        Me.MenuContext9.Size = New System.Drawing.Size(203, 22)
        Me.MenuContext9.Text = "フルモードに戻る(&X)"
        '
        'ProgressBar1
        '
        Me.ProgressBar1.Location = New System.Drawing.Point(213, 39)
        Me.ProgressBar1.Maximum = 4
        Me.ProgressBar1.Name = "ProgressBar1"
        Me.ProgressBar1.Size = New System.Drawing.Size(68, 10)
        Me.ProgressBar1.Style = System.Windows.Forms.ProgressBarStyle.Continuous
        Me.ProgressBar1.TabIndex = 12
        Me.ProgressBar1.Visible = False
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.Transparent
        Me.Panel1.BackgroundImage = CType(resources.GetObject("Panel1.BackgroundImage"), System.Drawing.Image)
        Me.Panel1.Controls.Add(Me.lblSongTitle)
        Me.Panel1.Controls.Add(Me.lblListTitle)
        Me.Panel1.Location = New System.Drawing.Point(3, 4)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(303, 31)
        Me.Panel1.TabIndex = 13
        '
        'lblSongTitle
        '
        Me.lblSongTitle.AutoSize = True
        Me.lblSongTitle.BackColor = System.Drawing.Color.Transparent
        Me.lblSongTitle.ForeColor = System.Drawing.Color.Black
        Me.lblSongTitle.Location = New System.Drawing.Point(3, 16)
        Me.lblSongTitle.Name = "lblSongTitle"
        Me.lblSongTitle.Size = New System.Drawing.Size(53, 12)
        Me.lblSongTitle.TabIndex = 12
        Me.lblSongTitle.Text = "SongTitle"
        '
        'lblListTitle
        '
        Me.lblListTitle.AutoSize = True
        Me.lblListTitle.BackColor = System.Drawing.Color.Transparent
        Me.lblListTitle.ForeColor = System.Drawing.Color.Black
        Me.lblListTitle.Location = New System.Drawing.Point(3, 1)
        Me.lblListTitle.Name = "lblListTitle"
        Me.lblListTitle.Size = New System.Drawing.Size(47, 12)
        Me.lblListTitle.TabIndex = 11
        Me.lblListTitle.Text = "ListTitle"
        '
        'lblLoop
        '
        Me.lblLoop.AutoSize = True
        Me.lblLoop.BackColor = System.Drawing.Color.Transparent
        Me.lblLoop.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLoop.ForeColor = System.Drawing.Color.Black
        Me.lblLoop.Location = New System.Drawing.Point(309, 20)
        Me.lblLoop.Name = "lblLoop"
        Me.lblLoop.Size = New System.Drawing.Size(68, 14)
        Me.lblLoop.TabIndex = 14
        Me.lblLoop.Text = "Loop: 00/00"
        '
        'lblTime
        '
        Me.lblTime.BackColor = System.Drawing.Color.Transparent
        Me.lblTime.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.lblTime.Font = New System.Drawing.Font("Arial Black", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTime.Location = New System.Drawing.Point(276, 38)
        Me.lblTime.Margin = New System.Windows.Forms.Padding(0)
        Me.lblTime.Name = "lblTime"
        Me.lblTime.Size = New System.Drawing.Size(84, 24)
        Me.lblTime.TabIndex = 15
        Me.lblTime.Text = "00:00"
        Me.lblTime.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblTimeSec
        '
        Me.lblTimeSec.AutoSize = True
        Me.lblTimeSec.BackColor = System.Drawing.Color.Transparent
        Me.lblTimeSec.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.lblTimeSec.Font = New System.Drawing.Font("Arial Black", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTimeSec.Location = New System.Drawing.Point(354, 47)
        Me.lblTimeSec.Margin = New System.Windows.Forms.Padding(0)
        Me.lblTimeSec.Name = "lblTimeSec"
        Me.lblTimeSec.Size = New System.Drawing.Size(25, 15)
        Me.lblTimeSec.TabIndex = 16
        Me.lblTimeSec.Text = ".00"
        '
        'frmMain2
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.ClientSize = New System.Drawing.Size(380, 63)
        Me.ContextMenuStrip = Me.ContextMenuStrip1
        Me.Controls.Add(Me.ProgressBar1)
        Me.Controls.Add(Me.HScrollBar1)
        Me.Controls.Add(Me.lblTimeSec)
        Me.Controls.Add(Me.lblTime)
        Me.Controls.Add(Me.lblLoop)
        Me.Controls.Add(Me.lblMode)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.btnMode)
        Me.Controls.Add(Me.btnOpen)
        Me.Controls.Add(Me.btnFF)
        Me.Controls.Add(Me.btnFade)
        Me.Controls.Add(Me.btnRR)
        Me.Controls.Add(Me.btnPlay)
        Me.Controls.Add(Me.btnStop)
        Me.Controls.Add(Me.btnPause)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Fixed3D
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmMain2"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "FBPLAY"
        Me.ContextMenuStrip1.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents btnPlay As System.Windows.Forms.Button
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    Friend WithEvents btnPause As System.Windows.Forms.Button
    Friend WithEvents btnStop As System.Windows.Forms.Button
    Friend WithEvents btnFade As System.Windows.Forms.Button
    Friend WithEvents btnRR As System.Windows.Forms.Button
    Friend WithEvents btnFF As System.Windows.Forms.Button
    Friend WithEvents btnOpen As System.Windows.Forms.Button
    Friend WithEvents HScrollBar1 As System.Windows.Forms.HScrollBar
    Friend WithEvents btnMode As System.Windows.Forms.Button
    Friend WithEvents lblMode As System.Windows.Forms.Label
    Friend WithEvents ContextMenuStrip1 As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents MenuContext1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuContext9 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuContext2 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuContext3 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ProgressBar1 As System.Windows.Forms.ProgressBar
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents lblSongTitle As System.Windows.Forms.Label
    Friend WithEvents lblListTitle As System.Windows.Forms.Label
    Friend WithEvents lblLoop As System.Windows.Forms.Label
    Friend WithEvents lblTime As System.Windows.Forms.Label
    Friend WithEvents lblTimeSec As System.Windows.Forms.Label
    Friend WithEvents MenuContext4 As System.Windows.Forms.ToolStripMenuItem
End Class
