Partial Class frmMain
    Inherits System.Windows.Forms.Form

    'メモ: 以下のプロシージャは Windows フォーム デザイナーで必要です。
    'Windows フォーム デザイナーを使用して変更できます。  
    'コード エディターを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmMain))
        Me.MenuStrip1 = New System.Windows.Forms.MenuStrip
        Me.MenuFile = New System.Windows.Forms.ToolStripMenuItem
        Me.MenuFile1 = New System.Windows.Forms.ToolStripMenuItem
        Me.MenuFile6 = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator17 = New System.Windows.Forms.ToolStripSeparator
        Me.MenuFile5 = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator5 = New System.Windows.Forms.ToolStripSeparator
        Me.MenuFile3 = New System.Windows.Forms.ToolStripMenuItem
        Me.MenuFile4 = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator
        Me.MenuFile2 = New System.Windows.Forms.ToolStripMenuItem
        Me.MenuVisual = New System.Windows.Forms.ToolStripMenuItem
        Me.MenuVisual1 = New System.Windows.Forms.ToolStripMenuItem
        Me.MenuVisual2 = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator24 = New System.Windows.Forms.ToolStripSeparator
        Me.MenuVisual3 = New System.Windows.Forms.ToolStripMenuItem
        Me.MenuVisual9 = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator6 = New System.Windows.Forms.ToolStripSeparator
        Me.MenuVisual5 = New System.Windows.Forms.ToolStripMenuItem
        Me.MenuVisual6 = New System.Windows.Forms.ToolStripMenuItem
        Me.MenuVisual7 = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator7 = New System.Windows.Forms.ToolStripSeparator
        Me.MenuVisual8 = New System.Windows.Forms.ToolStripMenuItem
        Me.MenuOption = New System.Windows.Forms.ToolStripMenuItem
        Me.MenuOption1 = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator
        Me.MenuOption2 = New System.Windows.Forms.ToolStripMenuItem
        Me.MenuOption3 = New System.Windows.Forms.ToolStripMenuItem
        Me.MenuOption4 = New System.Windows.Forms.ToolStripMenuItem
        Me.MenuOption5 = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator4 = New System.Windows.Forms.ToolStripSeparator
        Me.MenuOption6 = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator9 = New System.Windows.Forms.ToolStripSeparator
        Me.MenuOption7 = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator
        Me.MenuOption99 = New System.Windows.Forms.ToolStripMenuItem
        Me.MenuSubOption1 = New System.Windows.Forms.ToolStripMenuItem
        Me.MenuSubOption2 = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator31 = New System.Windows.Forms.ToolStripSeparator
        Me.MenuSubOption3 = New System.Windows.Forms.ToolStripMenuItem
        Me.MenuHelp = New System.Windows.Forms.ToolStripMenuItem
        Me.MenuHelp1 = New System.Windows.Forms.ToolStripMenuItem
        Me.MenuHelp2 = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator12 = New System.Windows.Forms.ToolStripSeparator
        Me.MenuHelp3 = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStrip1 = New System.Windows.Forms.ToolStrip
        Me.ToolStripSplitButton1 = New System.Windows.Forms.ToolStripSplitButton
        Me.MenuNew1 = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator15 = New System.Windows.Forms.ToolStripSeparator
        Me.MenuNew2 = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator16 = New System.Windows.Forms.ToolStripSeparator
        Me.ToolStripButton1 = New System.Windows.Forms.ToolStripButton
        Me.ToolStripButton2 = New System.Windows.Forms.ToolStripButton
        Me.ToolStripSeparator18 = New System.Windows.Forms.ToolStripSeparator
        Me.ToolStripButton3 = New System.Windows.Forms.ToolStripButton
        Me.ToolStripButton4 = New System.Windows.Forms.ToolStripButton
        Me.ToolStripButton5 = New System.Windows.Forms.ToolStripButton
        Me.ToolStripButton6 = New System.Windows.Forms.ToolStripButton
        Me.ToolStripSeparator19 = New System.Windows.Forms.ToolStripSeparator
        Me.ToolStripButton7 = New System.Windows.Forms.ToolStripButton
        Me.ToolStripSeparator20 = New System.Windows.Forms.ToolStripSeparator
        Me.ToolStripSplitButton2 = New System.Windows.Forms.ToolStripSplitButton
        Me.MenuReload1 = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator10 = New System.Windows.Forms.ToolStripSeparator
        Me.MenuReload2 = New System.Windows.Forms.ToolStripMenuItem
        Me.ListView1 = New System.Windows.Forms.ListView
        Me.ColumnHeader1 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader2 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader3 = New System.Windows.Forms.ColumnHeader
        Me.ContextMenuStrip6 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.MenuItem1 = New System.Windows.Forms.ToolStripMenuItem
        Me.MenuItem2 = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator22 = New System.Windows.Forms.ToolStripSeparator
        Me.MenuItem9 = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator26 = New System.Windows.Forms.ToolStripSeparator
        Me.MenuItem5 = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator23 = New System.Windows.Forms.ToolStripSeparator
        Me.MenuItem7 = New System.Windows.Forms.ToolStripMenuItem
        Me.MenuItem6 = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator8 = New System.Windows.Forms.ToolStripSeparator
        Me.MenuItem3 = New System.Windows.Forms.ToolStripMenuItem
        Me.MenuItem4 = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator25 = New System.Windows.Forms.ToolStripSeparator
        Me.MenuItem8 = New System.Windows.Forms.ToolStripMenuItem
        Me.ImageList2 = New System.Windows.Forms.ImageList(Me.components)
        Me.Panel2 = New System.Windows.Forms.Panel
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.lblSongTitle = New System.Windows.Forms.Label
        Me.lblTimeDammy = New System.Windows.Forms.Label
        Me.lblTimeMode = New System.Windows.Forms.Label
        Me.lblTime = New System.Windows.Forms.Label
        Me.lblTimeMin = New System.Windows.Forms.Label
        Me.lblLoop = New System.Windows.Forms.Label
        Me.lblLoopTime = New System.Windows.Forms.Label
        Me.lblMode = New System.Windows.Forms.Label
        Me.lblMark01 = New System.Windows.Forms.Label
        Me.lblMark02 = New System.Windows.Forms.Label
        Me.lblMark03 = New System.Windows.Forms.Label
        Me.lblMark04 = New System.Windows.Forms.Label
        Me.lblMark05 = New System.Windows.Forms.Label
        Me.lblMark07 = New System.Windows.Forms.Label
        Me.lblMark08 = New System.Windows.Forms.Label
        Me.Label5 = New System.Windows.Forms.Label
        Me.picSeek1 = New System.Windows.Forms.PictureBox
        Me.picSeek2 = New System.Windows.Forms.PictureBox
        Me.picSeekLoop = New System.Windows.Forms.PictureBox
        Me.picSeekBar = New System.Windows.Forms.PictureBox
        Me.btnPlay = New System.Windows.Forms.Button
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.btnPause = New System.Windows.Forms.Button
        Me.btnStop = New System.Windows.Forms.Button
        Me.btnPrev = New System.Windows.Forms.Button
        Me.btnNext = New System.Windows.Forms.Button
        Me.btnRR = New System.Windows.Forms.Button
        Me.btnFF = New System.Windows.Forms.Button
        Me.btnFade = New System.Windows.Forms.Button
        Me.btnPlayOp = New System.Windows.Forms.Button
        Me.ContextMenuStrip1 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.MenuPlayOp1 = New System.Windows.Forms.ToolStripMenuItem
        Me.MenuPlayOp1_1 = New System.Windows.Forms.ToolStripMenuItem
        Me.MenuPlayOp2 = New System.Windows.Forms.ToolStripMenuItem
        Me.MenuPlayOp2_1 = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator27 = New System.Windows.Forms.ToolStripSeparator
        Me.MenuPlayOp2_4 = New System.Windows.Forms.ToolStripMenuItem
        Me.MenuPlayBank0 = New System.Windows.Forms.ToolStripMenuItem
        Me.MenuPlayBank1 = New System.Windows.Forms.ToolStripMenuItem
        Me.MenuPlayBank2 = New System.Windows.Forms.ToolStripMenuItem
        Me.MenuPlayBank3 = New System.Windows.Forms.ToolStripMenuItem
        Me.MenuPlayBank4 = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator29 = New System.Windows.Forms.ToolStripSeparator
        Me.MenuPlayBank255 = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator30 = New System.Windows.Forms.ToolStripSeparator
        Me.MenuPlayBank254 = New System.Windows.Forms.ToolStripMenuItem
        Me.MenuPlayBank253 = New System.Windows.Forms.ToolStripMenuItem
        Me.MenuPlayOp2_5 = New System.Windows.Forms.ToolStripMenuItem
        Me.MenuPlayOp3 = New System.Windows.Forms.ToolStripMenuItem
        Me.MenuPlayOp3_1 = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator28 = New System.Windows.Forms.ToolStripSeparator
        Me.MenuPlayOp9 = New System.Windows.Forms.ToolStripMenuItem
        Me.btnOpen = New System.Windows.Forms.Button
        Me.btnOpenOp = New System.Windows.Forms.Button
        Me.ContextMenuStrip2 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.MenuOpen1 = New System.Windows.Forms.ToolStripMenuItem
        Me.MenuOpen3 = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator11 = New System.Windows.Forms.ToolStripSeparator
        Me.MenuOpen4 = New System.Windows.Forms.ToolStripMenuItem
        Me.DriveListBox = New System.Windows.Forms.ComboBox
        Me.ImageList3 = New System.Windows.Forms.ImageList(Me.components)
        Me.btnMute = New System.Windows.Forms.Button
        Me.ProgressBar1 = New System.Windows.Forms.ProgressBar
        Me.HScrollBar1 = New System.Windows.Forms.HScrollBar
        Me.StatusStrip1 = New System.Windows.Forms.StatusStrip
        Me.StatusBar1 = New System.Windows.Forms.ToolStripStatusLabel
        Me.StatusBar2 = New System.Windows.Forms.ToolStripStatusLabel
        Me.ContextMenuStrip4 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.MenuForm1 = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator13 = New System.Windows.Forms.ToolStripSeparator
        Me.MenuForm4 = New System.Windows.Forms.ToolStripMenuItem
        Me.MenuForm5 = New System.Windows.Forms.ToolStripMenuItem
        Me.MenuForm3 = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator21 = New System.Windows.Forms.ToolStripSeparator
        Me.MenuForm6 = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator14 = New System.Windows.Forms.ToolStripSeparator
        Me.MenuForm2 = New System.Windows.Forms.ToolStripMenuItem
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.Timer2 = New System.Windows.Forms.Timer(Me.components)
        Me.Timer3 = New System.Windows.Forms.Timer(Me.components)
        Me.Timer4 = New System.Windows.Forms.Timer(Me.components)
        Me.Timer5 = New System.Windows.Forms.Timer(Me.components)
        Me.Timer6 = New System.Windows.Forms.Timer(Me.components)
        Me.Timer7 = New System.Windows.Forms.Timer(Me.components)
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog
        Me.SaveFileDialog1 = New System.Windows.Forms.SaveFileDialog
        Me.MenuStrip1.SuspendLayout()
        Me.ToolStrip1.SuspendLayout()
        Me.ContextMenuStrip6.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.Panel1.SuspendLayout()
        CType(Me.picSeek1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picSeek2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picSeekLoop, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picSeekBar, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ContextMenuStrip1.SuspendLayout()
        Me.ContextMenuStrip2.SuspendLayout()
        Me.StatusStrip1.SuspendLayout()
        Me.ContextMenuStrip4.SuspendLayout()
        Me.SuspendLayout()
        '
        'MenuStrip1
        '
        Me.MenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.MenuFile, Me.MenuVisual, Me.MenuOption, Me.MenuHelp})
        Me.MenuStrip1.Location = New System.Drawing.Point(0, 0)
        Me.MenuStrip1.Name = "MenuStrip1"
        Me.MenuStrip1.Size = New System.Drawing.Size(434, 24)
        Me.MenuStrip1.TabIndex = 0
        '
        'MenuFile
        '
        Me.MenuFile.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.MenuFile1, Me.MenuFile6, Me.ToolStripSeparator17, Me.MenuFile5, Me.ToolStripSeparator5, Me.MenuFile3, Me.MenuFile4, Me.ToolStripSeparator1, Me.MenuFile2})
        Me.MenuFile.Name = "MenuFile"
        Me.MenuFile.Size = New System.Drawing.Size(85, 20)
        Me.MenuFile.Text = "ファイル(&F)"
        '
        'MenuFile1
        '
        Me.MenuFile1.Name = "MenuFile1"
        Me.MenuFile1.Size = New System.Drawing.Size(250, 22)
        Me.MenuFile1.Text = "リストビューアから開く(&V)..."
        '
        'MenuFile6
        '
        Me.MenuFile6.Name = "MenuFile6"
        Me.MenuFile6.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.O), System.Windows.Forms.Keys)
        Me.MenuFile6.Size = New System.Drawing.Size(250, 22)
        Me.MenuFile6.Text = "曲データ＆曲リストを開く(&O)..."
        '
        'ToolStripSeparator17
        '
        Me.ToolStripSeparator17.Name = "ToolStripSeparator17"
        Me.ToolStripSeparator17.Size = New System.Drawing.Size(247, 6)
        '
        'MenuFile5
        '
        Me.MenuFile5.Name = "MenuFile5"
        Me.MenuFile5.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.S), System.Windows.Forms.Keys)
        Me.MenuFile5.Size = New System.Drawing.Size(250, 22)
        Me.MenuFile5.Text = "リストを保存(&S)..."
        '
        'ToolStripSeparator5
        '
        Me.ToolStripSeparator5.Name = "ToolStripSeparator5"
        Me.ToolStripSeparator5.Size = New System.Drawing.Size(247, 6)
        '
        'MenuFile3
        '
        Me.MenuFile3.Name = "MenuFile3"
        Me.MenuFile3.Size = New System.Drawing.Size(250, 22)
        Me.MenuFile3.Text = "再生曲のプロパティ(&P)..."
        '
        'MenuFile4
        '
        Me.MenuFile4.Name = "MenuFile4"
        Me.MenuFile4.Size = New System.Drawing.Size(250, 22)
        Me.MenuFile4.Text = "リストのプロパティ(&I)..."
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(247, 6)
        '
        'MenuFile2
        '
        Me.MenuFile2.Name = "MenuFile2"
        Me.MenuFile2.Size = New System.Drawing.Size(250, 22)
        Me.MenuFile2.Text = "終了(&X)"
        '
        'MenuVisual
        '
        Me.MenuVisual.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.MenuVisual1, Me.MenuVisual2, Me.ToolStripSeparator24, Me.MenuVisual3, Me.MenuVisual9, Me.ToolStripSeparator6, Me.MenuVisual5, Me.MenuVisual6, Me.MenuVisual7, Me.ToolStripSeparator7, Me.MenuVisual8})
        Me.MenuVisual.Name = "MenuVisual"
        Me.MenuVisual.Size = New System.Drawing.Size(62, 20)
        Me.MenuVisual.Text = "表示(&V)"
        '
        'MenuVisual1
        '
        Me.MenuVisual1.Checked = True
        Me.MenuVisual1.CheckState = System.Windows.Forms.CheckState.Checked
        Me.MenuVisual1.Name = "MenuVisual1"
        Me.MenuVisual1.Size = New System.Drawing.Size(220, 22)
        Me.MenuVisual1.Text = "曲リストを表示(&L)"
        '
        'MenuVisual2
        '
        Me.MenuVisual2.Checked = True
        Me.MenuVisual2.CheckState = System.Windows.Forms.CheckState.Checked
        Me.MenuVisual2.Name = "MenuVisual2"
        Me.MenuVisual2.Size = New System.Drawing.Size(220, 22)
        Me.MenuVisual2.Text = "ツールバーを表示(&T)"
        '
        'ToolStripSeparator24
        '
        Me.ToolStripSeparator24.Name = "ToolStripSeparator24"
        Me.ToolStripSeparator24.Size = New System.Drawing.Size(217, 6)
        '
        'MenuVisual3
        '
        Me.MenuVisual3.Name = "MenuVisual3"
        Me.MenuVisual3.Size = New System.Drawing.Size(220, 22)
        Me.MenuVisual3.Text = "動画ウィンドウを表示(&M)"
        '
        'MenuVisual9
        '
        Me.MenuVisual9.Name = "MenuVisual9"
        Me.MenuVisual9.ShortcutKeys = System.Windows.Forms.Keys.F9
        Me.MenuVisual9.Size = New System.Drawing.Size(220, 22)
        Me.MenuVisual9.Text = "コンパクトモード(&C)"
        '
        'ToolStripSeparator6
        '
        Me.ToolStripSeparator6.Name = "ToolStripSeparator6"
        Me.ToolStripSeparator6.Size = New System.Drawing.Size(217, 6)
        '
        'MenuVisual5
        '
        Me.MenuVisual5.Checked = True
        Me.MenuVisual5.CheckState = System.Windows.Forms.CheckState.Checked
        Me.MenuVisual5.Name = "MenuVisual5"
        Me.MenuVisual5.Size = New System.Drawing.Size(220, 22)
        Me.MenuVisual5.Text = "経過時間を表示(&E)"
        '
        'MenuVisual6
        '
        Me.MenuVisual6.Name = "MenuVisual6"
        Me.MenuVisual6.Size = New System.Drawing.Size(220, 22)
        Me.MenuVisual6.Text = "再生位置を表示(&S)"
        '
        'MenuVisual7
        '
        Me.MenuVisual7.Name = "MenuVisual7"
        Me.MenuVisual7.Size = New System.Drawing.Size(220, 22)
        Me.MenuVisual7.Text = "残り時間を表示(&R)"
        '
        'ToolStripSeparator7
        '
        Me.ToolStripSeparator7.Name = "ToolStripSeparator7"
        Me.ToolStripSeparator7.Size = New System.Drawing.Size(217, 6)
        '
        'MenuVisual8
        '
        Me.MenuVisual8.Name = "MenuVisual8"
        Me.MenuVisual8.Size = New System.Drawing.Size(220, 22)
        Me.MenuVisual8.Text = "常に手前に表示(&A)"
        '
        'MenuOption
        '
        Me.MenuOption.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.MenuOption1, Me.ToolStripSeparator2, Me.MenuOption2, Me.MenuOption3, Me.MenuOption4, Me.MenuOption5, Me.ToolStripSeparator4, Me.MenuOption6, Me.ToolStripSeparator9, Me.MenuOption7, Me.ToolStripSeparator3, Me.MenuOption99})
        Me.MenuOption.Name = "MenuOption"
        Me.MenuOption.Size = New System.Drawing.Size(80, 20)
        Me.MenuOption.Text = "オプション(&O)"
        '
        'MenuOption1
        '
        Me.MenuOption1.Name = "MenuOption1"
        Me.MenuOption1.Size = New System.Drawing.Size(240, 22)
        Me.MenuOption1.Text = "環境設定(&S)..."
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(237, 6)
        '
        'MenuOption2
        '
        Me.MenuOption2.Name = "MenuOption2"
        Me.MenuOption2.Size = New System.Drawing.Size(240, 22)
        Me.MenuOption2.Text = "1曲再生(&1)"
        '
        'MenuOption3
        '
        Me.MenuOption3.Checked = True
        Me.MenuOption3.CheckState = System.Windows.Forms.CheckState.Checked
        Me.MenuOption3.Name = "MenuOption3"
        Me.MenuOption3.Size = New System.Drawing.Size(240, 22)
        Me.MenuOption3.Text = "リピート再生(&2)"
        '
        'MenuOption4
        '
        Me.MenuOption4.Name = "MenuOption4"
        Me.MenuOption4.Size = New System.Drawing.Size(240, 22)
        Me.MenuOption4.Text = "全曲再生(&3)"
        '
        'MenuOption5
        '
        Me.MenuOption5.Name = "MenuOption5"
        Me.MenuOption5.Size = New System.Drawing.Size(240, 22)
        Me.MenuOption5.Text = "ランダム再生(&4)"
        '
        'ToolStripSeparator4
        '
        Me.ToolStripSeparator4.Name = "ToolStripSeparator4"
        Me.ToolStripSeparator4.Size = New System.Drawing.Size(237, 6)
        '
        'MenuOption6
        '
        Me.MenuOption6.Checked = True
        Me.MenuOption6.CheckState = System.Windows.Forms.CheckState.Checked
        Me.MenuOption6.Name = "MenuOption6"
        Me.MenuOption6.Size = New System.Drawing.Size(240, 22)
        Me.MenuOption6.Text = "ループ設定有効(&L)"
        '
        'ToolStripSeparator9
        '
        Me.ToolStripSeparator9.Name = "ToolStripSeparator9"
        Me.ToolStripSeparator9.Size = New System.Drawing.Size(237, 6)
        '
        'MenuOption7
        '
        Me.MenuOption7.Name = "MenuOption7"
        Me.MenuOption7.Size = New System.Drawing.Size(240, 22)
        Me.MenuOption7.Text = "ウィンドウを画面内に収める(&W)"
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        Me.ToolStripSeparator3.Size = New System.Drawing.Size(237, 6)
        '
        'MenuOption99
        '
        Me.MenuOption99.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.MenuSubOption1, Me.MenuSubOption2, Me.ToolStripSeparator31, Me.MenuSubOption3})
        Me.MenuOption99.Name = "MenuOption99"
        Me.MenuOption99.Size = New System.Drawing.Size(240, 22)
        Me.MenuOption99.Text = "再生モードの詳細設定(&D)"
        '
        'MenuSubOption1
        '
        Me.MenuSubOption1.Name = "MenuSubOption1"
        Me.MenuSubOption1.Size = New System.Drawing.Size(300, 22)
        Me.MenuSubOption1.Text = "全曲再生で最後の曲の後は停止する(&S)"
        '
        'MenuSubOption2
        '
        Me.MenuSubOption2.Name = "MenuSubOption2"
        Me.MenuSubOption2.Size = New System.Drawing.Size(300, 22)
        Me.MenuSubOption2.Text = "リピート再生ではループ回数を無視する(&L)"
        '
        'ToolStripSeparator31
        '
        Me.ToolStripSeparator31.Name = "ToolStripSeparator31"
        Me.ToolStripSeparator31.Size = New System.Drawing.Size(297, 6)
        '
        'MenuSubOption3
        '
        Me.MenuSubOption3.Name = "MenuSubOption3"
        Me.MenuSubOption3.Size = New System.Drawing.Size(300, 22)
        Me.MenuSubOption3.Text = "ランダム再生の履歴をリセット(&R)"
        '
        'MenuHelp
        '
        Me.MenuHelp.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.MenuHelp1, Me.MenuHelp2, Me.ToolStripSeparator12, Me.MenuHelp3})
        Me.MenuHelp.Name = "MenuHelp"
        Me.MenuHelp.Size = New System.Drawing.Size(62, 20)
        Me.MenuHelp.Text = "ヘルプ(&H)"
        '
        'MenuHelp1
        '
        Me.MenuHelp1.Name = "MenuHelp1"
        Me.MenuHelp1.Size = New System.Drawing.Size(200, 22)
        Me.MenuHelp1.Text = "ヘルプ(&H)"
        '
        'MenuHelp2
        '
        Me.MenuHelp2.Name = "MenuHelp2"
        Me.MenuHelp2.Size = New System.Drawing.Size(200, 22)
        Me.MenuHelp2.Text = "バージョン情報(&A)..."
        '
        'ToolStripSeparator12
        '
        Me.ToolStripSeparator12.Name = "ToolStripSeparator12"
        Me.ToolStripSeparator12.Size = New System.Drawing.Size(197, 6)
        '
        'MenuHelp3
        '
        Me.MenuHelp3.Name = "MenuHelp3"
        Me.MenuHelp3.Size = New System.Drawing.Size(200, 22)
        Me.MenuHelp3.Text = "デバッグウィンドウ(&D)"
        '
        'ToolStrip1
        '
        Me.ToolStrip1.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripSplitButton1, Me.ToolStripSeparator16, Me.ToolStripButton1, Me.ToolStripButton2, Me.ToolStripSeparator18, Me.ToolStripButton3, Me.ToolStripButton4, Me.ToolStripButton5, Me.ToolStripButton6, Me.ToolStripSeparator19, Me.ToolStripButton7, Me.ToolStripSeparator20, Me.ToolStripSplitButton2})
        Me.ToolStrip1.Location = New System.Drawing.Point(0, 24)
        Me.ToolStrip1.Name = "ToolStrip1"
        Me.ToolStrip1.Size = New System.Drawing.Size(434, 25)
        Me.ToolStrip1.TabIndex = 1
        '
        'ToolStripSplitButton1
        '
        Me.ToolStripSplitButton1.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.ToolStripSplitButton1.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.MenuNew1, Me.ToolStripSeparator15, Me.MenuNew2})
        Me.ToolStripSplitButton1.Name = "ToolStripSplitButton1"
        Me.ToolStripSplitButton1.Size = New System.Drawing.Size(44, 22)
        Me.ToolStripSplitButton1.Text = "新規"
        Me.ToolStripSplitButton1.ToolTipText = "項目を追加"
        '
        'MenuNew1
        '
        Me.MenuNew1.Name = "MenuNew1"
        Me.MenuNew1.Size = New System.Drawing.Size(200, 22)
        Me.MenuNew1.Text = "リストを新規作成(&N)"
        '
        'ToolStripSeparator15
        '
        Me.ToolStripSeparator15.Name = "ToolStripSeparator15"
        Me.ToolStripSeparator15.Size = New System.Drawing.Size(197, 6)
        '
        'MenuNew2
        '
        Me.MenuNew2.Name = "MenuNew2"
        Me.MenuNew2.Size = New System.Drawing.Size(200, 22)
        Me.MenuNew2.Text = "項目を追加(&A)"
        '
        'ToolStripSeparator16
        '
        Me.ToolStripSeparator16.Name = "ToolStripSeparator16"
        Me.ToolStripSeparator16.Size = New System.Drawing.Size(6, 25)
        '
        'ToolStripButton1
        '
        Me.ToolStripButton1.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.ToolStripButton1.Name = "ToolStripButton1"
        Me.ToolStripButton1.Size = New System.Drawing.Size(32, 22)
        Me.ToolStripButton1.Text = "追加"
        Me.ToolStripButton1.ToolTipText = "曲データを追加"
        '
        'ToolStripButton2
        '
        Me.ToolStripButton2.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.ToolStripButton2.Name = "ToolStripButton2"
        Me.ToolStripButton2.Size = New System.Drawing.Size(32, 22)
        Me.ToolStripButton2.Text = "保存"
        Me.ToolStripButton2.ToolTipText = "リストを保存"
        '
        'ToolStripSeparator18
        '
        Me.ToolStripSeparator18.Name = "ToolStripSeparator18"
        Me.ToolStripSeparator18.Size = New System.Drawing.Size(6, 25)
        '
        'ToolStripButton3
        '
        Me.ToolStripButton3.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.ToolStripButton3.Enabled = False
        Me.ToolStripButton3.Name = "ToolStripButton3"
        Me.ToolStripButton3.Size = New System.Drawing.Size(23, 22)
        Me.ToolStripButton3.Text = "↑"
        Me.ToolStripButton3.ToolTipText = "選択した項目を上へ移動"
        '
        'ToolStripButton4
        '
        Me.ToolStripButton4.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.ToolStripButton4.Enabled = False
        Me.ToolStripButton4.Name = "ToolStripButton4"
        Me.ToolStripButton4.Size = New System.Drawing.Size(23, 22)
        Me.ToolStripButton4.Text = "↓"
        Me.ToolStripButton4.ToolTipText = "選択した項目を下へ移動"
        '
        'ToolStripButton5
        '
        Me.ToolStripButton5.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.ToolStripButton5.Enabled = False
        Me.ToolStripButton5.Name = "ToolStripButton5"
        Me.ToolStripButton5.Size = New System.Drawing.Size(32, 22)
        Me.ToolStripButton5.Text = "削除"
        Me.ToolStripButton5.ToolTipText = "選択した項目を削除"
        '
        'ToolStripButton6
        '
        Me.ToolStripButton6.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.ToolStripButton6.Enabled = False
        Me.ToolStripButton6.Name = "ToolStripButton6"
        Me.ToolStripButton6.Size = New System.Drawing.Size(32, 22)
        Me.ToolStripButton6.Text = "編集"
        Me.ToolStripButton6.ToolTipText = "選択した項目のプロパティ"
        '
        'ToolStripSeparator19
        '
        Me.ToolStripSeparator19.Name = "ToolStripSeparator19"
        Me.ToolStripSeparator19.Size = New System.Drawing.Size(6, 25)
        '
        'ToolStripButton7
        '
        Me.ToolStripButton7.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.ToolStripButton7.Name = "ToolStripButton7"
        Me.ToolStripButton7.Size = New System.Drawing.Size(32, 22)
        Me.ToolStripButton7.Text = "情報"
        Me.ToolStripButton7.ToolTipText = "リストのプロパティ"
        '
        'ToolStripSeparator20
        '
        Me.ToolStripSeparator20.Name = "ToolStripSeparator20"
        Me.ToolStripSeparator20.Size = New System.Drawing.Size(6, 25)
        '
        'ToolStripSplitButton2
        '
        Me.ToolStripSplitButton2.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.ToolStripSplitButton2.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.MenuReload1, Me.ToolStripSeparator10, Me.MenuReload2})
        Me.ToolStripSplitButton2.Name = "ToolStripSplitButton2"
        Me.ToolStripSplitButton2.Size = New System.Drawing.Size(44, 22)
        Me.ToolStripSplitButton2.Text = "更新"
        Me.ToolStripSplitButton2.ToolTipText = "リストを再表示"
        '
        'MenuReload1
        '
        Me.MenuReload1.Name = "MenuReload1"
        Me.MenuReload1.Size = New System.Drawing.Size(200, 22)
        Me.MenuReload1.Text = "リストを再表示(&R)"
        '
        'ToolStripSeparator10
        '
        Me.ToolStripSeparator10.Name = "ToolStripSeparator10"
        Me.ToolStripSeparator10.Size = New System.Drawing.Size(197, 6)
        '
        'MenuReload2
        '
        Me.MenuReload2.Name = "MenuReload2"
        Me.MenuReload2.Size = New System.Drawing.Size(200, 22)
        Me.MenuReload2.Text = "リストを再読み込み(&L)"
        '
        'ListView1
        '
        Me.ListView1.AllowDrop = True
        Me.ListView1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ListView1.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader1, Me.ColumnHeader2, Me.ColumnHeader3})
        Me.ListView1.ContextMenuStrip = Me.ContextMenuStrip6
        Me.ListView1.FullRowSelect = True
        Me.ListView1.HideSelection = False
        Me.ListView1.Location = New System.Drawing.Point(0, 51)
        Me.ListView1.Name = "ListView1"
        Me.ListView1.Size = New System.Drawing.Size(434, 200)
        Me.ListView1.StateImageList = Me.ImageList2
        Me.ListView1.TabIndex = 2
        Me.ListView1.UseCompatibleStateImageBehavior = False
        Me.ListView1.View = System.Windows.Forms.View.Details
        '
        'ColumnHeader1
        '
        Me.ColumnHeader1.Text = "SongName"
        Me.ColumnHeader1.Width = 310
        '
        'ColumnHeader2
        '
        Me.ColumnHeader2.Text = "Time"
        Me.ColumnHeader2.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.ColumnHeader2.Width = 45
        '
        'ColumnHeader3
        '
        Me.ColumnHeader3.Text = " "
        Me.ColumnHeader3.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.ColumnHeader3.Width = 50
        '
        'ContextMenuStrip6
        '
        Me.ContextMenuStrip6.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.MenuItem1, Me.MenuItem2, Me.ToolStripSeparator22, Me.MenuItem9, Me.ToolStripSeparator26, Me.MenuItem5, Me.ToolStripSeparator23, Me.MenuItem7, Me.MenuItem6, Me.ToolStripSeparator8, Me.MenuItem3})
        Me.ContextMenuStrip6.Name = "ContextMenuStrip6"
        Me.ContextMenuStrip6.Size = New System.Drawing.Size(211, 182)
        '
        'MenuItem1
        '
        Me.MenuItem1.Name = "MenuItem1"
        Me.MenuItem1.Size = New System.Drawing.Size(210, 22)
        Me.MenuItem1.Text = "プロパティ(&P)..."
        '
        'MenuItem2
        '
        Me.MenuItem2.Name = "MenuItem2"
        Me.MenuItem2.Size = New System.Drawing.Size(210, 22)
        Me.MenuItem2.Text = "ループ再生の有効／無効(&L)"
        '
        'ToolStripSeparator22
        '
        Me.ToolStripSeparator22.Name = "ToolStripSeparator22"
        Me.ToolStripSeparator22.Size = New System.Drawing.Size(207, 6)
        '
        'MenuItem9
        '
        Me.MenuItem9.Name = "MenuItem9"
        Me.MenuItem9.Size = New System.Drawing.Size(210, 22)
        Me.MenuItem9.Text = "キャッシュに展開(&C)"
        '
        'ToolStripSeparator26
        '
        Me.ToolStripSeparator26.Name = "ToolStripSeparator26"
        Me.ToolStripSeparator26.Size = New System.Drawing.Size(207, 6)
        '
        'MenuItem5
        '
        Me.MenuItem5.Name = "MenuItem5"
        Me.MenuItem5.Size = New System.Drawing.Size(210, 22)
        Me.MenuItem5.Text = "削除(&D)"
        '
        'ToolStripSeparator23
        '
        Me.ToolStripSeparator23.Name = "ToolStripSeparator23"
        Me.ToolStripSeparator23.Size = New System.Drawing.Size(207, 6)
        '
        'MenuItem7
        '
        Me.MenuItem7.Name = "MenuItem7"
        Me.MenuItem7.Size = New System.Drawing.Size(210, 22)
        Me.MenuItem7.Text = "リストのプロパティ(&I)..."
        '
        'MenuItem6
        '
        Me.MenuItem6.Name = "MenuItem6"
        Me.MenuItem6.Size = New System.Drawing.Size(210, 22)
        Me.MenuItem6.Text = "リストを再表示(&R)"
        '
        'ToolStripSeparator8
        '
        Me.ToolStripSeparator8.Name = "ToolStripSeparator8"
        Me.ToolStripSeparator8.Size = New System.Drawing.Size(207, 6)
        '
        'MenuItem3
        '
        Me.MenuItem3.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.MenuItem4, Me.ToolStripSeparator25, Me.MenuItem8})
        Me.MenuItem3.Name = "MenuItem3"
        Me.MenuItem3.Size = New System.Drawing.Size(210, 22)
        Me.MenuItem3.Text = "リストの設定(&S)"
        '
        'MenuItem4
        '
        Me.MenuItem4.Checked = True
        Me.MenuItem4.CheckState = System.Windows.Forms.CheckState.Checked
        Me.MenuItem4.Name = "MenuItem4"
        Me.MenuItem4.Size = New System.Drawing.Size(220, 22)
        Me.MenuItem4.Text = "複数選択を許可する(&M)"
        '
        'ToolStripSeparator25
        '
        Me.ToolStripSeparator25.Name = "ToolStripSeparator25"
        Me.ToolStripSeparator25.Size = New System.Drawing.Size(217, 6)
        '
        'MenuItem8
        '
        Me.MenuItem8.Name = "MenuItem8"
        Me.MenuItem8.Size = New System.Drawing.Size(220, 22)
        Me.MenuItem8.Text = "表示する項目の設定(&C)..."
        '
        'ImageList2
        '
        Me.ImageList2.ImageStream = CType(resources.GetObject("ImageList2.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList2.TransparentColor = System.Drawing.Color.Transparent
        Me.ImageList2.Images.SetKeyName(0, "i_onpu1.png")
        Me.ImageList2.Images.SetKeyName(1, "i_onpu2.png")
        '
        'Panel2
        '
        Me.Panel2.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Panel2.Controls.Add(Me.picSeek1)
        Me.Panel2.Controls.Add(Me.picSeek2)
        Me.Panel2.Controls.Add(Me.picSeekLoop)
        Me.Panel2.Controls.Add(Me.picSeekBar)
        Me.Panel2.Controls.Add(Me.Panel1)
        Me.Panel2.Controls.Add(Me.btnPlay)
        Me.Panel2.Controls.Add(Me.btnPause)
        Me.Panel2.Controls.Add(Me.btnStop)
        Me.Panel2.Controls.Add(Me.btnPrev)
        Me.Panel2.Controls.Add(Me.btnNext)
        Me.Panel2.Controls.Add(Me.btnRR)
        Me.Panel2.Controls.Add(Me.btnFF)
        Me.Panel2.Controls.Add(Me.btnFade)
        Me.Panel2.Controls.Add(Me.btnPlayOp)
        Me.Panel2.Controls.Add(Me.btnOpen)
        Me.Panel2.Controls.Add(Me.btnOpenOp)
        Me.Panel2.Controls.Add(Me.DriveListBox)
        Me.Panel2.Controls.Add(Me.btnMute)
        Me.Panel2.Controls.Add(Me.ProgressBar1)
        Me.Panel2.Controls.Add(Me.HScrollBar1)
        Me.Panel2.Location = New System.Drawing.Point(0, 251)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(434, 120)
        Me.Panel2.TabIndex = 3
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.Black
        Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Panel1.Controls.Add(Me.lblSongTitle)
        Me.Panel1.Controls.Add(Me.lblTimeDammy)
        Me.Panel1.Controls.Add(Me.lblTimeMode)
        Me.Panel1.Controls.Add(Me.lblTime)
        Me.Panel1.Controls.Add(Me.lblTimeMin)
        Me.Panel1.Controls.Add(Me.lblLoop)
        Me.Panel1.Controls.Add(Me.lblLoopTime)
        Me.Panel1.Controls.Add(Me.lblMode)
        Me.Panel1.Controls.Add(Me.lblMark01)
        Me.Panel1.Controls.Add(Me.lblMark02)
        Me.Panel1.Controls.Add(Me.lblMark03)
        Me.Panel1.Controls.Add(Me.lblMark04)
        Me.Panel1.Controls.Add(Me.lblMark05)
        Me.Panel1.Controls.Add(Me.lblMark07)
        Me.Panel1.Controls.Add(Me.lblMark08)
        Me.Panel1.Controls.Add(Me.Label5)
        Me.Panel1.Location = New System.Drawing.Point(3, 3)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(428, 60)
        Me.Panel1.TabIndex = 0
        '
        'lblSongTitle
        '
        Me.lblSongTitle.AutoSize = True
        Me.lblSongTitle.BackColor = System.Drawing.Color.Transparent
        Me.lblSongTitle.ForeColor = System.Drawing.Color.Cyan
        Me.lblSongTitle.Location = New System.Drawing.Point(112, 3)
        Me.lblSongTitle.Name = "lblSongTitle"
        Me.lblSongTitle.Size = New System.Drawing.Size(53, 12)
        Me.lblSongTitle.TabIndex = 0
        Me.lblSongTitle.Text = "SongTitle"
        Me.lblSongTitle.UseMnemonic = False
        '
        'lblTimeDammy
        '
        Me.lblTimeDammy.BackColor = System.Drawing.Color.Transparent
        Me.lblTimeDammy.Font = New System.Drawing.Font("Arial", 6.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTimeDammy.ForeColor = System.Drawing.Color.Cyan
        Me.lblTimeDammy.Location = New System.Drawing.Point(4, 2)
        Me.lblTimeDammy.Name = "lblTimeDammy"
        Me.lblTimeDammy.Size = New System.Drawing.Size(34, 11)
        Me.lblTimeDammy.TabIndex = 1
        Me.lblTimeDammy.Text = "TIME"
        '
        'lblTimeMode
        '
        Me.lblTimeMode.BackColor = System.Drawing.Color.Transparent
        Me.lblTimeMode.Font = New System.Drawing.Font("Arial", 6.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTimeMode.ForeColor = System.Drawing.Color.Cyan
        Me.lblTimeMode.Location = New System.Drawing.Point(38, 2)
        Me.lblTimeMode.Name = "lblTimeMode"
        Me.lblTimeMode.Size = New System.Drawing.Size(34, 11)
        Me.lblTimeMode.TabIndex = 2
        '
        'lblTime
        '
        Me.lblTime.BackColor = System.Drawing.Color.Transparent
        Me.lblTime.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.lblTime.Font = New System.Drawing.Font("Arial Black", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTime.ForeColor = System.Drawing.Color.Cyan
        Me.lblTime.Location = New System.Drawing.Point(0, 10)
        Me.lblTime.Margin = New System.Windows.Forms.Padding(0)
        Me.lblTime.Name = "lblTime"
        Me.lblTime.Size = New System.Drawing.Size(82, 24)
        Me.lblTime.TabIndex = 3
        Me.lblTime.Text = "00:00"
        Me.lblTime.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblTimeMin
        '
        Me.lblTimeMin.BackColor = System.Drawing.Color.Transparent
        Me.lblTimeMin.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.lblTimeMin.Font = New System.Drawing.Font("Arial Black", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTimeMin.ForeColor = System.Drawing.Color.Cyan
        Me.lblTimeMin.Location = New System.Drawing.Point(80, 18)
        Me.lblTimeMin.Margin = New System.Windows.Forms.Padding(0)
        Me.lblTimeMin.Name = "lblTimeMin"
        Me.lblTimeMin.Size = New System.Drawing.Size(28, 15)
        Me.lblTimeMin.TabIndex = 4
        Me.lblTimeMin.Text = ".00"
        '
        'lblLoop
        '
        Me.lblLoop.BackColor = System.Drawing.Color.Transparent
        Me.lblLoop.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLoop.ForeColor = System.Drawing.Color.Cyan
        Me.lblLoop.Location = New System.Drawing.Point(112, 19)
        Me.lblLoop.Name = "lblLoop"
        Me.lblLoop.Size = New System.Drawing.Size(72, 14)
        Me.lblLoop.TabIndex = 5
        Me.lblLoop.Text = "Loop: 00/00"
        '
        'lblLoopTime
        '
        Me.lblLoopTime.BackColor = System.Drawing.Color.Transparent
        Me.lblLoopTime.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLoopTime.ForeColor = System.Drawing.Color.Cyan
        Me.lblLoopTime.Location = New System.Drawing.Point(186, 19)
        Me.lblLoopTime.Name = "lblLoopTime"
        Me.lblLoopTime.Size = New System.Drawing.Size(160, 14)
        Me.lblLoopTime.TabIndex = 6
        '
        'lblMode
        '
        Me.lblMode.BackColor = System.Drawing.Color.Cyan
        Me.lblMode.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblMode.ForeColor = System.Drawing.Color.Black
        Me.lblMode.Location = New System.Drawing.Point(352, 19)
        Me.lblMode.Name = "lblMode"
        Me.lblMode.Size = New System.Drawing.Size(68, 14)
        Me.lblMode.TabIndex = 7
        Me.lblMode.Text = "Repeat"
        Me.lblMode.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lblMode.UseCompatibleTextRendering = True
        '
        'lblMark01
        '
        Me.lblMark01.BackColor = System.Drawing.Color.Teal
        Me.lblMark01.Font = New System.Drawing.Font("Arial", 6.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblMark01.ForeColor = System.Drawing.Color.Black
        Me.lblMark01.Location = New System.Drawing.Point(4, 39)
        Me.lblMark01.Name = "lblMark01"
        Me.lblMark01.Size = New System.Drawing.Size(38, 12)
        Me.lblMark01.TabIndex = 8
        Me.lblMark01.Text = "WAVE"
        Me.lblMark01.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblMark02
        '
        Me.lblMark02.BackColor = System.Drawing.Color.Teal
        Me.lblMark02.Font = New System.Drawing.Font("Arial", 6.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblMark02.ForeColor = System.Drawing.Color.Black
        Me.lblMark02.Location = New System.Drawing.Point(45, 39)
        Me.lblMark02.Name = "lblMark02"
        Me.lblMark02.Size = New System.Drawing.Size(38, 12)
        Me.lblMark02.TabIndex = 9
        Me.lblMark02.Text = "DAT"
        Me.lblMark02.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblMark03
        '
        Me.lblMark03.BackColor = System.Drawing.Color.Teal
        Me.lblMark03.Font = New System.Drawing.Font("Arial", 6.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblMark03.ForeColor = System.Drawing.Color.Black
        Me.lblMark03.Location = New System.Drawing.Point(86, 39)
        Me.lblMark03.Name = "lblMark03"
        Me.lblMark03.Size = New System.Drawing.Size(38, 12)
        Me.lblMark03.TabIndex = 10
        Me.lblMark03.Text = "---"
        Me.lblMark03.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblMark04
        '
        Me.lblMark04.BackColor = System.Drawing.Color.Teal
        Me.lblMark04.Font = New System.Drawing.Font("Arial", 6.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblMark04.ForeColor = System.Drawing.Color.Black
        Me.lblMark04.Location = New System.Drawing.Point(127, 39)
        Me.lblMark04.Name = "lblMark04"
        Me.lblMark04.Size = New System.Drawing.Size(38, 12)
        Me.lblMark04.TabIndex = 11
        Me.lblMark04.Text = "MOV"
        Me.lblMark04.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblMark05
        '
        Me.lblMark05.BackColor = System.Drawing.Color.Teal
        Me.lblMark05.Font = New System.Drawing.Font("Arial", 6.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblMark05.ForeColor = System.Drawing.Color.Black
        Me.lblMark05.Location = New System.Drawing.Point(168, 39)
        Me.lblMark05.Name = "lblMark05"
        Me.lblMark05.Size = New System.Drawing.Size(38, 12)
        Me.lblMark05.TabIndex = 12
        Me.lblMark05.Text = "WMP"
        Me.lblMark05.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblMark07
        '
        Me.lblMark07.BackColor = System.Drawing.Color.Teal
        Me.lblMark07.Font = New System.Drawing.Font("Arial", 6.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblMark07.ForeColor = System.Drawing.Color.Black
        Me.lblMark07.Location = New System.Drawing.Point(209, 39)
        Me.lblMark07.Name = "lblMark07"
        Me.lblMark07.Size = New System.Drawing.Size(38, 12)
        Me.lblMark07.TabIndex = 13
        Me.lblMark07.Text = "FADE"
        Me.lblMark07.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblMark08
        '
        Me.lblMark08.BackColor = System.Drawing.Color.Teal
        Me.lblMark08.Font = New System.Drawing.Font("Arial", 6.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblMark08.ForeColor = System.Drawing.Color.Black
        Me.lblMark08.Location = New System.Drawing.Point(250, 39)
        Me.lblMark08.Name = "lblMark08"
        Me.lblMark08.Size = New System.Drawing.Size(38, 12)
        Me.lblMark08.TabIndex = 14
        Me.lblMark08.Text = "LOOP"
        Me.lblMark08.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label5
        '
        Me.Label5.BackColor = System.Drawing.Color.Transparent
        Me.Label5.Font = New System.Drawing.Font("Arial", 6.75!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.ForeColor = System.Drawing.Color.Gray
        Me.Label5.Location = New System.Drawing.Point(340, 39)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(80, 12)
        Me.Label5.TabIndex = 15
        Me.Label5.Text = "FBPLAY"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'picSeek1
        '
        Me.picSeek1.BackColor = System.Drawing.SystemColors.Control
        Me.picSeek1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.picSeek1.Location = New System.Drawing.Point(4, 65)
        Me.picSeek1.Name = "picSeek1"
        Me.picSeek1.Size = New System.Drawing.Size(14, 24)
        Me.picSeek1.TabIndex = 1
        Me.picSeek1.TabStop = False
        '
        'picSeek2
        '
        Me.picSeek2.BackColor = System.Drawing.SystemColors.ControlDark
        Me.picSeek2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.picSeek2.Location = New System.Drawing.Point(4, 65)
        Me.picSeek2.Name = "picSeek2"
        Me.picSeek2.Size = New System.Drawing.Size(14, 24)
        Me.picSeek2.TabIndex = 2
        Me.picSeek2.TabStop = False
        '
        'picSeekLoop
        '
        Me.picSeekLoop.BackColor = System.Drawing.SystemColors.Highlight
        Me.picSeekLoop.Location = New System.Drawing.Point(4, 84)
        Me.picSeekLoop.Name = "picSeekLoop"
        Me.picSeekLoop.Size = New System.Drawing.Size(1, 3)
        Me.picSeekLoop.TabIndex = 3
        Me.picSeekLoop.TabStop = False
        Me.picSeekLoop.Visible = False
        '
        'picSeekBar
        '
        Me.picSeekBar.BackColor = System.Drawing.Color.White
        Me.picSeekBar.Image = CType(resources.GetObject("picSeekBar.Image"), System.Drawing.Image)
        Me.picSeekBar.Location = New System.Drawing.Point(7, 67)
        Me.picSeekBar.Name = "picSeekBar"
        Me.picSeekBar.Size = New System.Drawing.Size(420, 20)
        Me.picSeekBar.TabIndex = 4
        Me.picSeekBar.TabStop = False
        '
        'btnPlay
        '
        Me.btnPlay.ImageIndex = 0
        Me.btnPlay.ImageList = Me.ImageList1
        Me.btnPlay.Location = New System.Drawing.Point(4, 93)
        Me.btnPlay.Name = "btnPlay"
        Me.btnPlay.Size = New System.Drawing.Size(46, 23)
        Me.btnPlay.TabIndex = 5
        Me.btnPlay.UseVisualStyleBackColor = True
        '
        'btnPause
        '
        Me.btnPause.ImageIndex = 1
        Me.btnPause.ImageList = Me.ImageList1
        Me.btnPause.Location = New System.Drawing.Point(50, 93)
        Me.btnPause.Name = "btnPause"
        Me.btnPause.Size = New System.Drawing.Size(23, 23)
        Me.btnPause.TabIndex = 6
        Me.btnPause.UseVisualStyleBackColor = True
        '
        'btnStop
        '
        Me.btnStop.ImageIndex = 2
        Me.btnStop.ImageList = Me.ImageList1
        Me.btnStop.Location = New System.Drawing.Point(73, 93)
        Me.btnStop.Name = "btnStop"
        Me.btnStop.Size = New System.Drawing.Size(23, 23)
        Me.btnStop.TabIndex = 7
        Me.btnStop.UseVisualStyleBackColor = True
        '
        'btnPrev
        '
        Me.btnPrev.ImageIndex = 3
        Me.btnPrev.ImageList = Me.ImageList1
        Me.btnPrev.Location = New System.Drawing.Point(96, 93)
        Me.btnPrev.Name = "btnPrev"
        Me.btnPrev.Size = New System.Drawing.Size(23, 23)
        Me.btnPrev.TabIndex = 8
        Me.btnPrev.UseVisualStyleBackColor = True
        '
        'btnNext
        '
        Me.btnNext.ImageIndex = 4
        Me.btnNext.ImageList = Me.ImageList1
        Me.btnNext.Location = New System.Drawing.Point(119, 93)
        Me.btnNext.Name = "btnNext"
        Me.btnNext.Size = New System.Drawing.Size(23, 23)
        Me.btnNext.TabIndex = 9
        Me.btnNext.UseVisualStyleBackColor = True
        '
        'btnRR
        '
        Me.btnRR.ImageIndex = 5
        Me.btnRR.ImageList = Me.ImageList1
        Me.btnRR.Location = New System.Drawing.Point(142, 93)
        Me.btnRR.Name = "btnRR"
        Me.btnRR.Size = New System.Drawing.Size(23, 23)
        Me.btnRR.TabIndex = 10
        Me.btnRR.UseVisualStyleBackColor = True
        '
        'btnFF
        '
        Me.btnFF.ImageIndex = 6
        Me.btnFF.ImageList = Me.ImageList1
        Me.btnFF.Location = New System.Drawing.Point(165, 93)
        Me.btnFF.Name = "btnFF"
        Me.btnFF.Size = New System.Drawing.Size(23, 23)
        Me.btnFF.TabIndex = 11
        Me.btnFF.UseVisualStyleBackColor = True
        '
        'btnFade
        '
        Me.btnFade.ImageIndex = 8
        Me.btnFade.ImageList = Me.ImageList1
        Me.btnFade.Location = New System.Drawing.Point(188, 93)
        Me.btnFade.Name = "btnFade"
        Me.btnFade.Size = New System.Drawing.Size(23, 23)
        Me.btnFade.TabIndex = 12
        Me.btnFade.UseVisualStyleBackColor = True
        '
        'btnPlayOp
        '
        Me.btnPlayOp.ImageIndex = 10
        Me.btnPlayOp.ImageList = Me.ImageList1
        Me.btnPlayOp.Location = New System.Drawing.Point(211, 93)
        Me.btnPlayOp.Name = "btnPlayOp"
        Me.btnPlayOp.Size = New System.Drawing.Size(13, 23)
        Me.btnPlayOp.TabIndex = 13
        Me.btnPlayOp.UseVisualStyleBackColor = True
        '
        'btnOpen
        '
        Me.btnOpen.ImageIndex = 7
        Me.btnOpen.ImageList = Me.ImageList1
        Me.btnOpen.Location = New System.Drawing.Point(228, 93)
        Me.btnOpen.Name = "btnOpen"
        Me.btnOpen.Size = New System.Drawing.Size(23, 23)
        Me.btnOpen.TabIndex = 14
        Me.btnOpen.UseVisualStyleBackColor = True
        '
        'btnOpenOp
        '
        Me.btnOpenOp.ImageIndex = 10
        Me.btnOpenOp.ImageList = Me.ImageList1
        Me.btnOpenOp.Location = New System.Drawing.Point(251, 93)
        Me.btnOpenOp.Name = "btnOpenOp"
        Me.btnOpenOp.Size = New System.Drawing.Size(13, 23)
        Me.btnOpenOp.TabIndex = 15
        Me.btnOpenOp.UseVisualStyleBackColor = True
        '
        'ImageList1
        '
        Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Transparent
        Me.ImageList1.Images.SetKeyName(0, "i_play.png")
        Me.ImageList1.Images.SetKeyName(1, "i_pause.png")
        Me.ImageList1.Images.SetKeyName(2, "i_stop.png")
        Me.ImageList1.Images.SetKeyName(3, "i_prev.png")
        Me.ImageList1.Images.SetKeyName(4, "i_next.png")
        Me.ImageList1.Images.SetKeyName(5, "i_rr.png")
        Me.ImageList1.Images.SetKeyName(6, "i_ff.png")
        Me.ImageList1.Images.SetKeyName(7, "i_open.png")
        Me.ImageList1.Images.SetKeyName(8, "i_fade.png")
        Me.ImageList1.Images.SetKeyName(9, "i_fader.png")
        Me.ImageList1.Images.SetKeyName(10, "i_option.png")
        '
        'ContextMenuStrip1
        '
        Me.ContextMenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.MenuPlayOp1, Me.MenuPlayOp2, Me.MenuPlayOp3, Me.ToolStripSeparator28, Me.MenuPlayOp9})
        Me.ContextMenuStrip1.Name = "ContextMenuStrip1"
        Me.ContextMenuStrip1.Size = New System.Drawing.Size(221, 98)
        '
        'MenuPlayOp1
        '
        Me.MenuPlayOp1.Checked = True
        Me.MenuPlayOp1.CheckState = System.Windows.Forms.CheckState.Checked
        Me.MenuPlayOp1.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.MenuPlayOp1_1})
        Me.MenuPlayOp1.Name = "MenuPlayOp1"
        Me.MenuPlayOp1.Size = New System.Drawing.Size(220, 22)
        Me.MenuPlayOp1.Text = "動画(&M)"
        '
        'MenuPlayOp1_1
        '
        Me.MenuPlayOp1_1.Name = "MenuPlayOp1_1"
        Me.MenuPlayOp1_1.Size = New System.Drawing.Size(300, 22)
        Me.MenuPlayOp1_1.Text = "動画ウィンドウの表示を自動で切り替える(&A)"
        '
        'MenuPlayOp2
        '
        Me.MenuPlayOp2.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.MenuPlayOp2_1, Me.ToolStripSeparator27, Me.MenuPlayOp2_4, Me.MenuPlayOp2_5})
        Me.MenuPlayOp2.Name = "MenuPlayOp2"
        Me.MenuPlayOp2.Size = New System.Drawing.Size(220, 22)
        Me.MenuPlayOp2.Text = "MIDI(&I)"
        '
        'MenuPlayOp2_1
        '
        Me.MenuPlayOp2_1.Name = "MenuPlayOp2_1"
        Me.MenuPlayOp2_1.Size = New System.Drawing.Size(280, 22)
        Me.MenuPlayOp2_1.Text = "VB MIDI ENGINEで再生する(&V)"
        '
        'ToolStripSeparator27
        '
        Me.ToolStripSeparator27.Name = "ToolStripSeparator27"
        Me.ToolStripSeparator27.Size = New System.Drawing.Size(277, 6)
        '
        'MenuPlayOp2_4
        '
        Me.MenuPlayOp2_4.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.MenuPlayBank0, Me.MenuPlayBank1, Me.MenuPlayBank2, Me.MenuPlayBank3, Me.MenuPlayBank4, Me.ToolStripSeparator29, Me.MenuPlayBank255, Me.ToolStripSeparator30, Me.MenuPlayBank254, Me.MenuPlayBank253})
        Me.MenuPlayOp2_4.Name = "MenuPlayOp2_4"
        Me.MenuPlayOp2_4.Size = New System.Drawing.Size(280, 22)
        Me.MenuPlayOp2_4.Text = "音色バンクの指定(&B)"
        '
        'MenuPlayBank0
        '
        Me.MenuPlayBank0.Checked = True
        Me.MenuPlayBank0.CheckState = System.Windows.Forms.CheckState.Checked
        Me.MenuPlayBank0.Name = "MenuPlayBank0"
        Me.MenuPlayBank0.Size = New System.Drawing.Size(260, 22)
        Me.MenuPlayBank0.Text = "データの指定に従う(&0)"
        '
        'MenuPlayBank1
        '
        Me.MenuPlayBank1.Name = "MenuPlayBank1"
        Me.MenuPlayBank1.Size = New System.Drawing.Size(260, 22)
        Me.MenuPlayBank1.Text = "バンク1 (SC-55マップ)(&1)"
        '
        'MenuPlayBank2
        '
        Me.MenuPlayBank2.Name = "MenuPlayBank2"
        Me.MenuPlayBank2.Size = New System.Drawing.Size(260, 22)
        Me.MenuPlayBank2.Text = "バンク2 (SC-88マップ)(&2)"
        '
        'MenuPlayBank3
        '
        Me.MenuPlayBank3.Name = "MenuPlayBank3"
        Me.MenuPlayBank3.Size = New System.Drawing.Size(260, 22)
        Me.MenuPlayBank3.Text = "バンク3 (SC-88Proマップ)(&3)"
        '
        'MenuPlayBank4
        '
        Me.MenuPlayBank4.Name = "MenuPlayBank4"
        Me.MenuPlayBank4.Size = New System.Drawing.Size(260, 22)
        Me.MenuPlayBank4.Text = "バンク4 (SC-8850マップ)(&4)"
        '
        'ToolStripSeparator29
        '
        Me.ToolStripSeparator29.Name = "ToolStripSeparator29"
        Me.ToolStripSeparator29.Size = New System.Drawing.Size(257, 6)
        '
        'MenuPlayBank255
        '
        Me.MenuPlayBank255.Name = "MenuPlayBank255"
        Me.MenuPlayBank255.Size = New System.Drawing.Size(260, 22)
        Me.MenuPlayBank255.Text = "バンクを指定しない(&N)"
        '
        'ToolStripSeparator30
        '
        Me.ToolStripSeparator30.Name = "ToolStripSeparator30"
        Me.ToolStripSeparator30.Size = New System.Drawing.Size(257, 6)
        '
        'MenuPlayBank254
        '
        Me.MenuPlayBank254.Name = "MenuPlayBank254"
        Me.MenuPlayBank254.Size = New System.Drawing.Size(260, 22)
        Me.MenuPlayBank254.Text = "GMデータをGSモードで再生する(&G)"
        '
        'MenuPlayBank253
        '
        Me.MenuPlayBank253.Name = "MenuPlayBank253"
        Me.MenuPlayBank253.Size = New System.Drawing.Size(260, 22)
        Me.MenuPlayBank253.Text = "バンクMSBを0にする(&Z)"
        '
        'MenuPlayOp2_5
        '
        Me.MenuPlayOp2_5.Name = "MenuPlayOp2_5"
        Me.MenuPlayOp2_5.Size = New System.Drawing.Size(280, 22)
        Me.MenuPlayOp2_5.Text = "VB MIDI ENGINEでシークを許可する(&S)"
        '
        'MenuPlayOp3
        '
        Me.MenuPlayOp3.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.MenuPlayOp3_1})
        Me.MenuPlayOp3.Name = "MenuPlayOp3"
        Me.MenuPlayOp3.Size = New System.Drawing.Size(220, 22)
        Me.MenuPlayOp3.Text = "OGG Vorbis(&O)"
        '
        'MenuPlayOp3_1
        '
        Me.MenuPlayOp3_1.Checked = True
        Me.MenuPlayOp3_1.CheckState = System.Windows.Forms.CheckState.Checked
        Me.MenuPlayOp3_1.Name = "MenuPlayOp3_1"
        Me.MenuPlayOp3_1.Size = New System.Drawing.Size(260, 22)
        Me.MenuPlayOp3_1.Text = "データ展開で再生する（推奨）(&E)"
        '
        'ToolStripSeparator28
        '
        Me.ToolStripSeparator28.Name = "ToolStripSeparator28"
        Me.ToolStripSeparator28.Size = New System.Drawing.Size(217, 6)
        '
        'MenuPlayOp9
        '
        Me.MenuPlayOp9.Name = "MenuPlayOp9"
        Me.MenuPlayOp9.Size = New System.Drawing.Size(220, 22)
        Me.MenuPlayOp9.Text = "サウンドのプロパティ(&S)..."
        '
        'ContextMenuStrip2
        '
        Me.ContextMenuStrip2.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.MenuOpen1, Me.MenuOpen3, Me.ToolStripSeparator11, Me.MenuOpen4})
        Me.ContextMenuStrip2.Name = "ContextMenuStrip2"
        Me.ContextMenuStrip2.Size = New System.Drawing.Size(231, 76)
        '
        'MenuOpen1
        '
        Me.MenuOpen1.Checked = True
        Me.MenuOpen1.CheckState = System.Windows.Forms.CheckState.Checked
        Me.MenuOpen1.Name = "MenuOpen1"
        Me.MenuOpen1.Size = New System.Drawing.Size(230, 22)
        Me.MenuOpen1.Text = "リストビューアから開く(&V)"
        '
        'MenuOpen3
        '
        Me.MenuOpen3.Name = "MenuOpen3"
        Me.MenuOpen3.Size = New System.Drawing.Size(230, 22)
        Me.MenuOpen3.Text = "ファイルを指定して開く(&F)"
        '
        'ToolStripSeparator11
        '
        Me.ToolStripSeparator11.Name = "ToolStripSeparator11"
        Me.ToolStripSeparator11.Size = New System.Drawing.Size(227, 6)
        '
        'MenuOpen4
        '
        Me.MenuOpen4.Checked = True
        Me.MenuOpen4.CheckState = System.Windows.Forms.CheckState.Checked
        Me.MenuOpen4.Name = "MenuOpen4"
        Me.MenuOpen4.Size = New System.Drawing.Size(230, 22)
        Me.MenuOpen4.Text = "開いた曲をすぐに再生する(&P)"
        '
        'DriveListBox
        '
        Me.DriveListBox.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.DriveListBox.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.DriveListBox.DropDownWidth = 130
        Me.DriveListBox.FormattingEnabled = True
        Me.DriveListBox.ItemHeight = 16
        Me.DriveListBox.Location = New System.Drawing.Point(268, 94)
        Me.DriveListBox.Name = "DriveListBox"
        Me.DriveListBox.Size = New System.Drawing.Size(84, 22)
        Me.DriveListBox.TabIndex = 16
        '
        'ImageList3
        '
        Me.ImageList3.ImageStream = CType(resources.GetObject("ImageList3.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList3.TransparentColor = System.Drawing.Color.Transparent
        Me.ImageList3.Images.SetKeyName(0, "d_auto.png")
        Me.ImageList3.Images.SetKeyName(1, "d_dir.png")
        Me.ImageList3.Images.SetKeyName(2, "d_disk.png")
        Me.ImageList3.Images.SetKeyName(3, "d_hdd.png")
        Me.ImageList3.Images.SetKeyName(4, "d_cdrom.png")
        Me.ImageList3.Images.SetKeyName(5, "d_remote.png")
        Me.ImageList3.Images.SetKeyName(6, "d_ramdisk.png")
        '
        'btnMute
        '
        Me.btnMute.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnMute.Location = New System.Drawing.Point(355, 93)
        Me.btnMute.Name = "btnMute"
        Me.btnMute.Size = New System.Drawing.Size(23, 23)
        Me.btnMute.TabIndex = 17
        Me.btnMute.Text = "M"
        Me.btnMute.UseVisualStyleBackColor = True
        '
        'ProgressBar1
        '
        Me.ProgressBar1.Location = New System.Drawing.Point(381, 94)
        Me.ProgressBar1.Maximum = 3
        Me.ProgressBar1.Name = "ProgressBar1"
        Me.ProgressBar1.Size = New System.Drawing.Size(49, 9)
        Me.ProgressBar1.Style = System.Windows.Forms.ProgressBarStyle.Continuous
        Me.ProgressBar1.TabIndex = 18
        Me.ProgressBar1.Visible = False
        '
        'HScrollBar1
        '
        Me.HScrollBar1.Location = New System.Drawing.Point(381, 105)
        Me.HScrollBar1.Maximum = 109
        Me.HScrollBar1.Name = "HScrollBar1"
        Me.HScrollBar1.Size = New System.Drawing.Size(49, 10)
        Me.HScrollBar1.TabIndex = 19
        Me.HScrollBar1.TabStop = True
        Me.HScrollBar1.Value = 100
        '
        'StatusStrip1
        '
        Me.StatusStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.StatusBar1, Me.StatusBar2})
        Me.StatusStrip1.Location = New System.Drawing.Point(0, 371)
        Me.StatusStrip1.Name = "StatusStrip1"
        Me.StatusStrip1.Size = New System.Drawing.Size(434, 22)
        Me.StatusStrip1.TabIndex = 4
        '
        'StatusBar1
        '
        Me.StatusBar1.Name = "StatusBar1"
        Me.StatusBar1.Size = New System.Drawing.Size(299, 17)
        Me.StatusBar1.Spring = True
        Me.StatusBar1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'StatusBar2
        '
        Me.StatusBar2.Name = "StatusBar2"
        Me.StatusBar2.Size = New System.Drawing.Size(120, 17)
        '
        'ContextMenuStrip4
        '
        Me.ContextMenuStrip4.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.MenuForm1, Me.ToolStripSeparator13, Me.MenuForm4, Me.MenuForm5, Me.MenuForm3, Me.ToolStripSeparator21, Me.MenuForm6, Me.ToolStripSeparator14, Me.MenuForm2})
        Me.ContextMenuStrip4.Name = "ContextMenuStrip4"
        Me.ContextMenuStrip4.Size = New System.Drawing.Size(201, 154)
        '
        'MenuForm1
        '
        Me.MenuForm1.Name = "MenuForm1"
        Me.MenuForm1.Size = New System.Drawing.Size(200, 22)
        Me.MenuForm1.Text = "環境設定(&S)..."
        '
        'ToolStripSeparator13
        '
        Me.ToolStripSeparator13.Name = "ToolStripSeparator13"
        Me.ToolStripSeparator13.Size = New System.Drawing.Size(197, 6)
        '
        'MenuForm4
        '
        Me.MenuForm4.Checked = True
        Me.MenuForm4.CheckState = System.Windows.Forms.CheckState.Checked
        Me.MenuForm4.Name = "MenuForm4"
        Me.MenuForm4.Size = New System.Drawing.Size(200, 22)
        Me.MenuForm4.Text = "曲リストを表示(&L)"
        '
        'MenuForm5
        '
        Me.MenuForm5.Checked = True
        Me.MenuForm5.CheckState = System.Windows.Forms.CheckState.Checked
        Me.MenuForm5.Name = "MenuForm5"
        Me.MenuForm5.Size = New System.Drawing.Size(200, 22)
        Me.MenuForm5.Text = "ツールバーを表示(&T)"
        '
        'MenuForm3
        '
        Me.MenuForm3.Name = "MenuForm3"
        Me.MenuForm3.Size = New System.Drawing.Size(200, 22)
        Me.MenuForm3.Text = "動画ウィンドウを表示(&M)"
        '
        'ToolStripSeparator21
        '
        Me.ToolStripSeparator21.Name = "ToolStripSeparator21"
        Me.ToolStripSeparator21.Size = New System.Drawing.Size(197, 6)
        '
        'MenuForm6
        '
        Me.MenuForm6.Name = "MenuForm6"
        Me.MenuForm6.Size = New System.Drawing.Size(200, 22)
        Me.MenuForm6.Text = "常に手前に表示(&A)"
        '
        'ToolStripSeparator14
        '
        Me.ToolStripSeparator14.Name = "ToolStripSeparator14"
        Me.ToolStripSeparator14.Size = New System.Drawing.Size(197, 6)
        '
        'MenuForm2
        '
        Me.MenuForm2.Name = "MenuForm2"
        Me.MenuForm2.Size = New System.Drawing.Size(200, 22)
        Me.MenuForm2.Text = "再生曲のプロパティ(&P)..."
        '
        'Timer1
        '
        Me.Timer1.Interval = 100
        '
        'Timer2
        '
        Me.Timer2.Interval = 100
        '
        'Timer3
        '
        Me.Timer3.Interval = 500
        '
        'Timer4
        '
        Me.Timer4.Interval = 10000
        '
        'Timer5
        '
        Me.Timer5.Interval = 10000
        '
        'Timer6
        '
        Me.Timer6.Interval = 200
        '
        'Timer7
        '
        Me.Timer7.Interval = 500
        '
        'frmMain
        '
        Me.AllowDrop = True
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.ClientSize = New System.Drawing.Size(434, 393)
        Me.ContextMenuStrip = Me.ContextMenuStrip4
        Me.Controls.Add(Me.ListView1)
        Me.Controls.Add(Me.Panel2)
        Me.Controls.Add(Me.StatusStrip1)
        Me.Controls.Add(Me.ToolStrip1)
        Me.Controls.Add(Me.MenuStrip1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.MainMenuStrip = Me.MenuStrip1
        Me.MaximizeBox = False
        Me.Name = "frmMain"
        Me.Text = "FBPLAY"
        Me.MenuStrip1.ResumeLayout(False)
        Me.MenuStrip1.PerformLayout()
        Me.ToolStrip1.ResumeLayout(False)
        Me.ToolStrip1.PerformLayout()
        Me.ContextMenuStrip6.ResumeLayout(False)
        Me.Panel2.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        CType(Me.picSeek1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picSeek2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picSeekLoop, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picSeekBar, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ContextMenuStrip1.ResumeLayout(False)
        Me.ContextMenuStrip2.ResumeLayout(False)
        Me.StatusStrip1.ResumeLayout(False)
        Me.StatusStrip1.PerformLayout()
        Me.ContextMenuStrip4.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    Friend WithEvents Timer2 As System.Windows.Forms.Timer
    Friend WithEvents OpenFileDialog1 As System.Windows.Forms.OpenFileDialog
    Friend WithEvents Timer4 As System.Windows.Forms.Timer
    Friend WithEvents Timer5 As System.Windows.Forms.Timer
    Friend WithEvents MenuFile As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuFile1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents MenuFile2 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuOption As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuOption1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents MenuOption6 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator4 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents MenuHelp As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuHelp1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuHelp2 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuStrip1 As System.Windows.Forms.MenuStrip
    Friend WithEvents ContextMenuStrip4 As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents MenuOpen1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator11 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents MenuOpen3 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuForm1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator13 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents MenuForm3 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator14 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents MenuForm2 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents btnOpenOp As System.Windows.Forms.Button
    Friend WithEvents btnOpen As System.Windows.Forms.Button
    Friend WithEvents btnFade As System.Windows.Forms.Button
    Friend WithEvents btnFF As System.Windows.Forms.Button
    Friend WithEvents btnRR As System.Windows.Forms.Button
    Friend WithEvents btnNext As System.Windows.Forms.Button
    Friend WithEvents btnPrev As System.Windows.Forms.Button
    Friend WithEvents btnStop As System.Windows.Forms.Button
    Friend WithEvents btnPause As System.Windows.Forms.Button
    Friend WithEvents btnPlay As System.Windows.Forms.Button
    Friend WithEvents ProgressBar1 As System.Windows.Forms.ProgressBar
    Friend WithEvents picSeek1 As System.Windows.Forms.PictureBox
    Friend WithEvents picSeek2 As System.Windows.Forms.PictureBox
    Friend WithEvents picSeekLoop As System.Windows.Forms.PictureBox
    Friend WithEvents picSeekBar As System.Windows.Forms.PictureBox
    Friend WithEvents HScrollBar1 As System.Windows.Forms.HScrollBar
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents lblMark02 As System.Windows.Forms.Label
    Friend WithEvents lblMark08 As System.Windows.Forms.Label
    Friend WithEvents lblMark04 As System.Windows.Forms.Label
    Friend WithEvents lblMark05 As System.Windows.Forms.Label
    Friend WithEvents lblMark07 As System.Windows.Forms.Label
    Friend WithEvents lblMark03 As System.Windows.Forms.Label
    Friend WithEvents lblMark01 As System.Windows.Forms.Label
    Friend WithEvents lblLoopTime As System.Windows.Forms.Label
    Friend WithEvents lblSongTitle As System.Windows.Forms.Label
    Friend WithEvents lblLoop As System.Windows.Forms.Label
    Friend WithEvents lblMode As System.Windows.Forms.Label
End Class
