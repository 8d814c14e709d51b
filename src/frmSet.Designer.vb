<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmSet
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmSet))
        Dim TreeNode1 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("プレイヤー設定１")
        Dim TreeNode2 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("プレイヤー設定２")
        Dim TreeNode3 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("リスト設定")
        Dim TreeNode4 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("検索パス")
        Dim TreeNode5 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("WAVE設定")
        Dim TreeNode6 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("MOVIE設定")
        Dim TreeNode7 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("MIDI設定")
        Me.Button8 = New System.Windows.Forms.Button
        Me.Button1 = New System.Windows.Forms.Button
        Me.Button2 = New System.Windows.Forms.Button
        Me.ColorDialog1 = New System.Windows.Forms.ColorDialog
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog
        Me.pathButtonDel = New System.Windows.Forms.Button
        Me.pathButtonDown = New System.Windows.Forms.Button
        Me.pathListBox1 = New System.Windows.Forms.ListBox
        Me.Button3 = New System.Windows.Forms.Button
        Me.CheckBox1 = New System.Windows.Forms.CheckBox
        Me.CheckBox11 = New System.Windows.Forms.CheckBox
        Me.NumericUpDown9 = New System.Windows.Forms.NumericUpDown
        Me.NumericUpDown2 = New System.Windows.Forms.NumericUpDown
        Me.NumericUpDown1 = New System.Windows.Forms.NumericUpDown
        Me.ComboBox1 = New System.Windows.Forms.ComboBox
        Me.Button7 = New System.Windows.Forms.Button
        Me.Button6 = New System.Windows.Forms.Button
        Me.PictureBox2 = New System.Windows.Forms.PictureBox
        Me.PictureBox1 = New System.Windows.Forms.PictureBox
        Me.ComboBox5 = New System.Windows.Forms.ComboBox
        Me.CheckBox4 = New System.Windows.Forms.CheckBox
        Me.CheckBox3 = New System.Windows.Forms.CheckBox
        Me.CheckBox2 = New System.Windows.Forms.CheckBox
        Me.CheckBox7 = New System.Windows.Forms.CheckBox
        Me.NumericUpDown8 = New System.Windows.Forms.NumericUpDown
        Me.CheckBox12 = New System.Windows.Forms.CheckBox
        Me.CheckBox8 = New System.Windows.Forms.CheckBox
        Me.RadioButton1 = New System.Windows.Forms.RadioButton
        Me.RadioButton2 = New System.Windows.Forms.RadioButton
        Me.pathButtonUp = New System.Windows.Forms.Button
        Me.CheckBox5 = New System.Windows.Forms.CheckBox
        Me.pathPlusBtn = New System.Windows.Forms.Button
        Me.txtDecFolder = New System.Windows.Forms.TextBox
        Me.Button5 = New System.Windows.Forms.Button
        Me.Button4 = New System.Windows.Forms.Button
        Me.lblFontName = New System.Windows.Forms.Label
        Me.TrackBar2 = New System.Windows.Forms.TrackBar
        Me.ComboBox2 = New System.Windows.Forms.ComboBox
        Me.RadioButton4 = New System.Windows.Forms.RadioButton
        Me.RadioButton3 = New System.Windows.Forms.RadioButton
        Me.pnlDispColor = New System.Windows.Forms.Panel
        Me.lblSample3 = New System.Windows.Forms.Label
        Me.lblSample2 = New System.Windows.Forms.Label
        Me.lblSample = New System.Windows.Forms.Label
        Me.ComboBox3 = New System.Windows.Forms.ComboBox
        Me.CheckBox6 = New System.Windows.Forms.CheckBox
        Me.CheckBox10 = New System.Windows.Forms.CheckBox
        Me.CheckBox13 = New System.Windows.Forms.CheckBox
        Me.CheckBox15 = New System.Windows.Forms.CheckBox
        Me.GroupBox14 = New System.Windows.Forms.GroupBox
        Me.Label11 = New System.Windows.Forms.Label
        Me.Label8 = New System.Windows.Forms.Label
        Me.Label7 = New System.Windows.Forms.Label
        Me.Label30 = New System.Windows.Forms.Label
        Me.Label28 = New System.Windows.Forms.Label
        Me.Label25 = New System.Windows.Forms.Label
        Me.GroupBox16 = New System.Windows.Forms.GroupBox
        Me.Label3 = New System.Windows.Forms.Label
        Me.Label33 = New System.Windows.Forms.Label
        Me.Label32 = New System.Windows.Forms.Label
        Me.GroupBox2 = New System.Windows.Forms.GroupBox
        Me.Label4 = New System.Windows.Forms.Label
        Me.GroupBox18 = New System.Windows.Forms.GroupBox
        Me.Label37 = New System.Windows.Forms.Label
        Me.Label38 = New System.Windows.Forms.Label
        Me.GroupBox19 = New System.Windows.Forms.GroupBox
        Me.GroupBox22 = New System.Windows.Forms.GroupBox
        Me.GroupBox21 = New System.Windows.Forms.GroupBox
        Me.Label5 = New System.Windows.Forms.Label
        Me.Label44 = New System.Windows.Forms.Label
        Me.Label43 = New System.Windows.Forms.Label
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.GroupBox23 = New System.Windows.Forms.GroupBox
        Me.FolderBrowserDialog1 = New System.Windows.Forms.FolderBrowserDialog
        Me.FontDialog1 = New System.Windows.Forms.FontDialog
        Me.TreeView1 = New System.Windows.Forms.TreeView
        Me.lblPageTitle = New System.Windows.Forms.Label
        Me.GroupBox5 = New System.Windows.Forms.GroupBox
        Me.CheckBox14 = New System.Windows.Forms.CheckBox
        Me.Label6 = New System.Windows.Forms.Label
        Me.GroupBox4 = New System.Windows.Forms.GroupBox
        Me.Label12 = New System.Windows.Forms.Label
        Me.Label10 = New System.Windows.Forms.Label
        Me.GroupBox3 = New System.Windows.Forms.GroupBox
        Me.TabControl1 = New System.Windows.Forms.TabControl
        Me.TabPage2 = New System.Windows.Forms.TabPage
        Me.TabPage3 = New System.Windows.Forms.TabPage
        Me.TabPage4 = New System.Windows.Forms.TabPage
        Me.TabPage5 = New System.Windows.Forms.TabPage
        Me.GroupBox6 = New System.Windows.Forms.GroupBox
        Me.RadioButton6 = New System.Windows.Forms.RadioButton
        Me.RadioButton5 = New System.Windows.Forms.RadioButton
        Me.TabPage6 = New System.Windows.Forms.TabPage
        Me.TabPage7 = New System.Windows.Forms.TabPage
        Me.TabPage1 = New System.Windows.Forms.TabPage
        Me.GroupBox7 = New System.Windows.Forms.GroupBox
        Me.RadioButton10 = New System.Windows.Forms.RadioButton
        Me.RadioButton9 = New System.Windows.Forms.RadioButton
        Me.RadioButton8 = New System.Windows.Forms.RadioButton
        Me.RadioButton7 = New System.Windows.Forms.RadioButton
        Me.CheckBox9 = New System.Windows.Forms.CheckBox
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        CType(Me.NumericUpDown9, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NumericUpDown2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NumericUpDown1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NumericUpDown8, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TrackBar2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlDispColor.SuspendLayout()
        Me.GroupBox14.SuspendLayout()
        Me.GroupBox16.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox18.SuspendLayout()
        Me.GroupBox19.SuspendLayout()
        Me.GroupBox22.SuspendLayout()
        Me.GroupBox21.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox23.SuspendLayout()
        Me.GroupBox5.SuspendLayout()
        Me.GroupBox4.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.TabControl1.SuspendLayout()
        Me.TabPage2.SuspendLayout()
        Me.TabPage3.SuspendLayout()
        Me.TabPage4.SuspendLayout()
        Me.TabPage5.SuspendLayout()
        Me.GroupBox6.SuspendLayout()
        Me.TabPage6.SuspendLayout()
        Me.TabPage7.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        Me.GroupBox7.SuspendLayout()
        Me.SuspendLayout()
        '
        'Button8
        '
        Me.Button8.Location = New System.Drawing.Point(6, 284)
        Me.Button8.Name = "Button8"
        Me.Button8.Size = New System.Drawing.Size(108, 24)
        Me.Button8.TabIndex = 99
        Me.Button8.Text = "設定をリセットする"
        Me.ToolTip1.SetToolTip(Me.Button8, "設定をデフォルトのものに戻します" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "（その後、適用ボタンを押すまで設定は" & _
                "適用されません）")
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(372, 284)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(84, 24)
        Me.Button1.TabIndex = 92
        Me.Button1.Text = "適用"
        Me.ToolTip1.SetToolTip(Me.Button1, "設定を適用し、環境設定を閉じます")
        '
        'Button2
        '
        Me.Button2.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Button2.Location = New System.Drawing.Point(462, 284)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(84, 24)
        Me.Button2.TabIndex = 93
        Me.Button2.Text = "キャンセル"
        Me.ToolTip1.SetToolTip(Me.Button2, "設定を適用せずに環境設定を閉じます")
        '
        'ColorDialog1
        '
        Me.ColorDialog1.AnyColor = True
        Me.ColorDialog1.FullOpen = True
        Me.ColorDialog1.ShowHelp = True
        '
        'OpenFileDialog1
        '
        '
        'pathButtonDel
        '
        Me.pathButtonDel.Enabled = False
        Me.pathButtonDel.Image = CType(resources.GetObject("pathButtonDel.Image"), System.Drawing.Image)
        Me.pathButtonDel.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.pathButtonDel.Location = New System.Drawing.Point(287, 196)
        Me.pathButtonDel.Name = "pathButtonDel"
        Me.pathButtonDel.Size = New System.Drawing.Size(76, 24)
        Me.pathButtonDel.TabIndex = 15
        Me.pathButtonDel.Text = "削除"
        Me.ToolTip1.SetToolTip(Me.pathButtonDel, "検索パスリストで選んだ項目を削除します")
        '
        'pathButtonDown
        '
        Me.pathButtonDown.Location = New System.Drawing.Point(369, 115)
        Me.pathButtonDown.Name = "pathButtonDown"
        Me.pathButtonDown.Size = New System.Drawing.Size(19, 75)
        Me.pathButtonDown.TabIndex = 13
        Me.pathButtonDown.Text = "↓"
        Me.ToolTip1.SetToolTip(Me.pathButtonDown, "検索パスリストで選んだ項目を" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "下に移動させます")
        '
        'pathListBox1
        '
        Me.pathListBox1.ItemHeight = 12
        Me.pathListBox1.Items.AddRange(New Object() {"0", "1", "2", "3", "4", "5", "6", "7", "8", "9"})
        Me.pathListBox1.Location = New System.Drawing.Point(6, 18)
        Me.pathListBox1.Name = "pathListBox1"
        Me.pathListBox1.Size = New System.Drawing.Size(357, 172)
        Me.pathListBox1.TabIndex = 11
        Me.ToolTip1.SetToolTip(Me.pathListBox1, "再生時にデータ検索されるフォルダのリストです")
        '
        'Button3
        '
        Me.Button3.Location = New System.Drawing.Point(261, 37)
        Me.Button3.Name = "Button3"
        Me.Button3.Size = New System.Drawing.Size(124, 24)
        Me.Button3.TabIndex = 17
        Me.Button3.Text = "キャッシュ初期化"
        Me.ToolTip1.SetToolTip(Me.Button3, "保存しているキャッシュデータを削除します")
        '
        'CheckBox1
        '
        Me.CheckBox1.AutoSize = True
        Me.CheckBox1.Location = New System.Drawing.Point(8, 123)
        Me.CheckBox1.Name = "CheckBox1"
        Me.CheckBox1.Size = New System.Drawing.Size(215, 16)
        Me.CheckBox1.TabIndex = 17
        Me.CheckBox1.Text = "表示位置の保存 （次回起動時に反映）"
        Me.ToolTip1.SetToolTip(Me.CheckBox1, "ここをチェックしておくと、次回起動時からは" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "前回終了した時の位置に表示されるよう" & _
                "になります")
        Me.CheckBox1.UseVisualStyleBackColor = True
        '
        'CheckBox11
        '
        Me.CheckBox11.AutoSize = True
        Me.CheckBox11.Location = New System.Drawing.Point(8, 101)
        Me.CheckBox11.Name = "CheckBox11"
        Me.CheckBox11.Size = New System.Drawing.Size(266, 16)
        Me.CheckBox11.TabIndex = 16
        Me.CheckBox11.Text = "警告ウィンドウの抑制 （代わりにディスプレイに表示）"
        Me.ToolTip1.SetToolTip(Me.CheckBox11, "警告ウィンドウを使わず、ディスプレイ上やリストウィンドウ上に" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "注意・警告を表示するようにします")
        Me.CheckBox11.UseVisualStyleBackColor = True
        '
        'NumericUpDown9
        '
        Me.NumericUpDown9.Location = New System.Drawing.Point(141, 70)
        Me.NumericUpDown9.Maximum = New Decimal(New Integer() {30000, 0, 0, 0})
        Me.NumericUpDown9.Minimum = New Decimal(New Integer() {1000, 0, 0, 0})
        Me.NumericUpDown9.Name = "NumericUpDown9"
        Me.NumericUpDown9.Size = New System.Drawing.Size(60, 19)
        Me.NumericUpDown9.TabIndex = 15
        Me.NumericUpDown9.Tag = ""
        Me.NumericUpDown9.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.NumericUpDown9.ThousandsSeparator = True
        Me.ToolTip1.SetToolTip(Me.NumericUpDown9, "ディスプレイ上の曲名、およびファイル名表示の切り替え時間を" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "ミリ秒単位で指定します")
        Me.NumericUpDown9.Value = New Decimal(New Integer() {1000, 0, 0, 0})
        '
        'NumericUpDown2
        '
        Me.NumericUpDown2.Location = New System.Drawing.Point(141, 45)
        Me.NumericUpDown2.Maximum = New Decimal(New Integer() {99, 0, 0, 0})
        Me.NumericUpDown2.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.NumericUpDown2.Name = "NumericUpDown2"
        Me.NumericUpDown2.Size = New System.Drawing.Size(60, 19)
        Me.NumericUpDown2.TabIndex = 13
        Me.NumericUpDown2.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ToolTip1.SetToolTip(Me.NumericUpDown2, "早送りや巻き戻しのボタンを押した際に、" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "シークされる秒数を設定します")
        Me.NumericUpDown2.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'NumericUpDown1
        '
        Me.NumericUpDown1.Location = New System.Drawing.Point(141, 20)
        Me.NumericUpDown1.Maximum = New Decimal(New Integer() {99, 0, 0, 0})
        Me.NumericUpDown1.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.NumericUpDown1.Name = "NumericUpDown1"
        Me.NumericUpDown1.Size = New System.Drawing.Size(60, 19)
        Me.NumericUpDown1.TabIndex = 11
        Me.NumericUpDown1.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ToolTip1.SetToolTip(Me.NumericUpDown1, "連続演奏モードにて、ループする曲が" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "何回ループして終了するかを設定します")
        Me.NumericUpDown1.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'ComboBox1
        '
        Me.ComboBox1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBox1.FormattingEnabled = True
        Me.ComboBox1.Items.AddRange(New Object() {"Custom Color", "Preset01 (Sky Blue)", "Preset02 (Yellow)", "Preset03 (Red)", "Preset04 (Green)", "Preset05 (Blue)", "Preset06 (Purple)", "Preset07 (Orange)", "Preset08 (White)", "Preset09 (Sky Blue Back)", "Preset10 (Yellow Back)", "Preset11 (Red Back)", "Preset12 (Green Back)", "Preset13 (Blue Back)", "Preset14 (Purple Back)", "Preset15 (Orange Back)", "Preset16 (White Back)"})
        Me.ComboBox1.Location = New System.Drawing.Point(139, 80)
        Me.ComboBox1.Name = "ComboBox1"
        Me.ComboBox1.Size = New System.Drawing.Size(213, 20)
        Me.ComboBox1.TabIndex = 13
        Me.ToolTip1.SetToolTip(Me.ComboBox1, "ディスプレイカラーの標準サンプルリストです" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "いくつかの配色を用意してあるので、このリストか" & _
                "ら選ぶ事ができます")
        '
        'Button7
        '
        Me.Button7.Location = New System.Drawing.Point(163, 46)
        Me.Button7.Name = "Button7"
        Me.Button7.Size = New System.Drawing.Size(100, 24)
        Me.Button7.TabIndex = 12
        Me.Button7.Text = "カラー変更"
        Me.ToolTip1.SetToolTip(Me.Button7, "プレイヤーのディスプレイのバックカラーを設定します")
        Me.Button7.UseVisualStyleBackColor = True
        '
        'Button6
        '
        Me.Button6.Location = New System.Drawing.Point(163, 18)
        Me.Button6.Name = "Button6"
        Me.Button6.Size = New System.Drawing.Size(100, 24)
        Me.Button6.TabIndex = 11
        Me.Button6.Text = "カラー変更"
        Me.ToolTip1.SetToolTip(Me.Button6, "プレイヤーのディスプレイのフォントカラーを設定します")
        Me.Button6.UseVisualStyleBackColor = True
        '
        'PictureBox2
        '
        Me.PictureBox2.BackColor = System.Drawing.Color.Black
        Me.PictureBox2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PictureBox2.Location = New System.Drawing.Point(107, 46)
        Me.PictureBox2.Name = "PictureBox2"
        Me.PictureBox2.Size = New System.Drawing.Size(52, 24)
        Me.PictureBox2.TabIndex = 3
        Me.PictureBox2.TabStop = False
        '
        'PictureBox1
        '
        Me.PictureBox1.BackColor = System.Drawing.Color.Cyan
        Me.PictureBox1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PictureBox1.Location = New System.Drawing.Point(107, 18)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(52, 24)
        Me.PictureBox1.TabIndex = 2
        Me.PictureBox1.TabStop = False
        '
        'ComboBox5
        '
        Me.ComboBox5.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawVariable
        Me.ComboBox5.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBox5.FormattingEnabled = True
        Me.ComboBox5.Location = New System.Drawing.Point(165, 128)
        Me.ComboBox5.Name = "ComboBox5"
        Me.ComboBox5.Size = New System.Drawing.Size(128, 20)
        Me.ComboBox5.TabIndex = 18
        Me.ToolTip1.SetToolTip(Me.ComboBox5, "再生中の曲を示す際のフォントカラーを指定します")
        '
        'CheckBox4
        '
        Me.CheckBox4.AutoSize = True
        Me.CheckBox4.Location = New System.Drawing.Point(17, 84)
        Me.CheckBox4.Name = "CheckBox4"
        Me.CheckBox4.Size = New System.Drawing.Size(126, 16)
        Me.CheckBox4.TabIndex = 16
        Me.CheckBox4.Text = "曲リストに番号を表示"
        Me.ToolTip1.SetToolTip(Me.CheckBox4, "曲リストの曲名部分に、曲順に番号を表示します")
        Me.CheckBox4.UseVisualStyleBackColor = True
        '
        'CheckBox3
        '
        Me.CheckBox3.AutoSize = True
        Me.CheckBox3.Location = New System.Drawing.Point(17, 62)
        Me.CheckBox3.Name = "CheckBox3"
        Me.CheckBox3.Size = New System.Drawing.Size(248, 16)
        Me.CheckBox3.TabIndex = 15
        Me.CheckBox3.Text = "曲データ登録の際、ドライブ名を省いて登録する"
        Me.ToolTip1.SetToolTip(Me.CheckBox3, "ここをチェックすると、曲データを開いたり、リストにＤ＆Ｄして登録する場合に、" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "ファイル名からドライブ名を省いて" & _
                "登録します")
        Me.CheckBox3.UseVisualStyleBackColor = True
        '
        'CheckBox2
        '
        Me.CheckBox2.AutoSize = True
        Me.CheckBox2.Location = New System.Drawing.Point(17, 40)
        Me.CheckBox2.Name = "CheckBox2"
        Me.CheckBox2.Size = New System.Drawing.Size(298, 16)
        Me.CheckBox2.TabIndex = 14
        Me.CheckBox2.Text = "曲データ登録の際、再生フラグを「ループしない」に設定する"
        Me.ToolTip1.SetToolTip(Me.CheckBox2, "ここをチェックする事で、曲データを読み込んだ際、" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "設定データの再生フラグには「ループしない」が設" & _
                "定されるようになります")
        Me.CheckBox2.UseVisualStyleBackColor = True
        '
        'CheckBox7
        '
        Me.CheckBox7.AutoSize = True
        Me.CheckBox7.Location = New System.Drawing.Point(17, 18)
        Me.CheckBox7.Name = "CheckBox7"
        Me.CheckBox7.Size = New System.Drawing.Size(182, 16)
        Me.CheckBox7.TabIndex = 13
        Me.CheckBox7.Text = "リスト項目の複数選択を許可する"
        Me.ToolTip1.SetToolTip(Me.CheckBox7, "ここをチェックしておくと、" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "曲リストの項目を複数選択できるようになります")
        Me.CheckBox7.UseVisualStyleBackColor = True
        '
        'NumericUpDown8
        '
        Me.NumericUpDown8.Location = New System.Drawing.Point(124, 42)
        Me.NumericUpDown8.Maximum = New Decimal(New Integer() {2000, 0, 0, 0})
        Me.NumericUpDown8.Minimum = New Decimal(New Integer() {100, 0, 0, 0})
        Me.NumericUpDown8.Name = "NumericUpDown8"
        Me.NumericUpDown8.Size = New System.Drawing.Size(64, 19)
        Me.NumericUpDown8.TabIndex = 16
        Me.NumericUpDown8.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.NumericUpDown8.ThousandsSeparator = True
        Me.ToolTip1.SetToolTip(Me.NumericUpDown8, "ADPCMや、Vorbis用のキャッシュ機能のキャッシュサイズを指定します。" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "１００ＭＢ～２ＧＢまで指定" & _
                "が可能です")
        Me.NumericUpDown8.Value = New Decimal(New Integer() {100, 0, 0, 0})
        '
        'CheckBox12
        '
        Me.CheckBox12.AutoSize = True
        Me.CheckBox12.Location = New System.Drawing.Point(12, 20)
        Me.CheckBox12.Name = "CheckBox12"
        Me.CheckBox12.Size = New System.Drawing.Size(281, 16)
        Me.CheckBox12.TabIndex = 15
        Me.CheckBox12.Text = "キャッシュ機能を使う（FBPLAY終了時に削除されます）"
        Me.ToolTip1.SetToolTip(Me.CheckBox12, "一括WAVEデータやOgg Vorbisデータ用のキャッシュ機能を有効にします。" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "なお、無効にするとキャッシュが初期化さ" & _
                "れます")
        Me.CheckBox12.UseVisualStyleBackColor = True
        '
        'CheckBox8
        '
        Me.CheckBox8.AutoSize = True
        Me.CheckBox8.Location = New System.Drawing.Point(16, 24)
        Me.CheckBox8.Name = "CheckBox8"
        Me.CheckBox8.Size = New System.Drawing.Size(218, 16)
        Me.CheckBox8.TabIndex = 11
        Me.CheckBox8.Text = "動画ウィンドウの表示を自動で切り替える"
        Me.ToolTip1.SetToolTip(Me.CheckBox8, "動画ファイルの時は動画ウィンドウを自動的に表示し、" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "音楽データの場合はウィンドウを非表示にし" & _
                "ます")
        Me.CheckBox8.UseVisualStyleBackColor = True
        '
        'RadioButton1
        '
        Me.RadioButton1.AutoSize = True
        Me.RadioButton1.Location = New System.Drawing.Point(12, 39)
        Me.RadioButton1.Name = "RadioButton1"
        Me.RadioButton1.Size = New System.Drawing.Size(149, 16)
        Me.RadioButton1.TabIndex = 14
        Me.RadioButton1.TabStop = True
        Me.RadioButton1.Text = "DirectShowプラグイン使用"
        Me.ToolTip1.SetToolTip(Me.RadioButton1, "Ogg Vorbisデータを再生の際、DirectShowプラグインを使って再生するようにします。" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "ただしこの再生方法では、ループ再生ができま" & _
                "せん")
        Me.RadioButton1.UseVisualStyleBackColor = True
        '
        'RadioButton2
        '
        Me.RadioButton2.AutoSize = True
        Me.RadioButton2.Location = New System.Drawing.Point(12, 18)
        Me.RadioButton2.Name = "RadioButton2"
        Me.RadioButton2.Size = New System.Drawing.Size(111, 16)
        Me.RadioButton2.TabIndex = 13
        Me.RadioButton2.TabStop = True
        Me.RadioButton2.Text = "データ展開（推奨）"
        Me.ToolTip1.SetToolTip(Me.RadioButton2, "Ogg Vorbisデータを再生の際、WAVEデータ形式に変換してから再生します。" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "この方法だと、ループ再生が可能です")
        Me.RadioButton2.UseVisualStyleBackColor = True
        '
        'pathButtonUp
        '
        Me.pathButtonUp.Location = New System.Drawing.Point(369, 18)
        Me.pathButtonUp.Name = "pathButtonUp"
        Me.pathButtonUp.Size = New System.Drawing.Size(19, 72)
        Me.pathButtonUp.TabIndex = 12
        Me.pathButtonUp.Text = "↑"
        Me.ToolTip1.SetToolTip(Me.pathButtonUp, "検索パスリストで選んだ項目を" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "上に移動させます")
        '
        'CheckBox5
        '
        Me.CheckBox5.AutoSize = True
        Me.CheckBox5.Location = New System.Drawing.Point(17, 106)
        Me.CheckBox5.Name = "CheckBox5"
        Me.CheckBox5.Size = New System.Drawing.Size(134, 16)
        Me.CheckBox5.TabIndex = 17
        Me.CheckBox5.Text = "グリッドラインを表示する"
        Me.ToolTip1.SetToolTip(Me.CheckBox5, "曲リストにグリッドラインを表示します")
        Me.CheckBox5.UseVisualStyleBackColor = True
        '
        'pathPlusBtn
        '
        Me.pathPlusBtn.Enabled = False
        Me.pathPlusBtn.Location = New System.Drawing.Point(8, 196)
        Me.pathPlusBtn.Name = "pathPlusBtn"
        Me.pathPlusBtn.Size = New System.Drawing.Size(85, 24)
        Me.pathPlusBtn.TabIndex = 14
        Me.pathPlusBtn.Text = "追加・編集"
        Me.ToolTip1.SetToolTip(Me.pathPlusBtn, "検索パスリストに項目を追加、または項目を編集します")
        Me.pathPlusBtn.UseVisualStyleBackColor = True
        '
        'txtDecFolder
        '
        Me.txtDecFolder.Location = New System.Drawing.Point(12, 83)
        Me.txtDecFolder.Name = "txtDecFolder"
        Me.txtDecFolder.ReadOnly = True
        Me.txtDecFolder.Size = New System.Drawing.Size(311, 19)
        Me.txtDecFolder.TabIndex = 18
        Me.ToolTip1.SetToolTip(Me.txtDecFolder, "データ展開時に使用するフォルダの場所です。" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "変更する場合は、右にある変更ボタンを押して下さい")
        '
        'Button5
        '
        Me.Button5.Location = New System.Drawing.Point(329, 79)
        Me.Button5.Name = "Button5"
        Me.Button5.Size = New System.Drawing.Size(56, 25)
        Me.Button5.TabIndex = 19
        Me.Button5.Text = "変更"
        Me.ToolTip1.SetToolTip(Me.Button5, "展開用のフォルダを変更します。" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "適用後は一度キャッシュが初期化されます")
        Me.Button5.UseVisualStyleBackColor = True
        '
        'Button4
        '
        Me.Button4.Location = New System.Drawing.Point(284, 14)
        Me.Button4.Name = "Button4"
        Me.Button4.Size = New System.Drawing.Size(101, 26)
        Me.Button4.TabIndex = 15
        Me.Button4.Text = "フォント変更"
        Me.ToolTip1.SetToolTip(Me.Button4, "フォントを変更します。好みのフォントを選んでください")
        Me.Button4.UseVisualStyleBackColor = True
        '
        'lblFontName
        '
        Me.lblFontName.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblFontName.Location = New System.Drawing.Point(73, 17)
        Me.lblFontName.Name = "lblFontName"
        Me.lblFontName.Size = New System.Drawing.Size(205, 20)
        Me.lblFontName.TabIndex = 14
        Me.lblFontName.Text = "フォント名"
        Me.lblFontName.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TrackBar2
        '
        Me.TrackBar2.BackColor = System.Drawing.SystemColors.Control
        Me.TrackBar2.LargeChange = 10
        Me.TrackBar2.Location = New System.Drawing.Point(64, 18)
        Me.TrackBar2.Maximum = 100
        Me.TrackBar2.Minimum = -100
        Me.TrackBar2.Name = "TrackBar2"
        Me.TrackBar2.Size = New System.Drawing.Size(285, 45)
        Me.TrackBar2.TabIndex = 0
        Me.TrackBar2.TickFrequency = 100
        Me.ToolTip1.SetToolTip(Me.TrackBar2, "動画と効果音の音量バランスを指定できます。" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "お好みで調整してください")
        '
        'ComboBox2
        '
        Me.ComboBox2.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBox2.FormattingEnabled = True
        Me.ComboBox2.Items.AddRange(New Object() {"1", "2", "5", "10", "20", "50"})
        Me.ComboBox2.Location = New System.Drawing.Point(134, 18)
        Me.ComboBox2.Name = "ComboBox2"
        Me.ComboBox2.Size = New System.Drawing.Size(65, 20)
        Me.ComboBox2.TabIndex = 2
        Me.ToolTip1.SetToolTip(Me.ComboBox2, "VB MIDI ENGINEの割り込み間隔をミリ秒単位で指定します。" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "数字が小さいほど精度が高まりますが、負荷が多少かかります")
        '
        'RadioButton4
        '
        Me.RadioButton4.AutoSize = True
        Me.RadioButton4.Location = New System.Drawing.Point(10, 40)
        Me.RadioButton4.Name = "RadioButton4"
        Me.RadioButton4.Size = New System.Drawing.Size(297, 16)
        Me.RadioButton4.TabIndex = 1
        Me.RadioButton4.TabStop = True
        Me.RadioButton4.Text = "VB MIDI ENGINE （信頼性若干劣る／ループ再生可能）"
        Me.ToolTip1.SetToolTip(Me.RadioButton4, "MIDIの再生に、FBPLAY専用のエンジンを使用します。" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "信頼性が多少劣りますが、ループ再生が可能です" & _
                "。" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "なお、一部のMIDIデータが正常に再生できない場合があります")
        Me.RadioButton4.UseVisualStyleBackColor = True
        '
        'RadioButton3
        '
        Me.RadioButton3.AutoSize = True
        Me.RadioButton3.Location = New System.Drawing.Point(10, 18)
        Me.RadioButton3.Name = "RadioButton3"
        Me.RadioButton3.Size = New System.Drawing.Size(308, 16)
        Me.RadioButton3.TabIndex = 0
        Me.RadioButton3.TabStop = True
        Me.RadioButton3.Text = "Windows Media Player 6.4 （動作安定／ループ再生不可）"
        Me.ToolTip1.SetToolTip(Me.RadioButton3, "MIDIの再生に、Windows Media Player 6.4を使用します。" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "動作が安定していますが、ループ再生はできません" & _
                "")
        Me.RadioButton3.UseVisualStyleBackColor = True
        '
        'pnlDispColor
        '
        Me.pnlDispColor.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.pnlDispColor.Controls.Add(Me.lblSample3)
        Me.pnlDispColor.Controls.Add(Me.lblSample2)
        Me.pnlDispColor.Controls.Add(Me.lblSample)
        Me.pnlDispColor.Location = New System.Drawing.Point(278, 18)
        Me.pnlDispColor.Name = "pnlDispColor"
        Me.pnlDispColor.Size = New System.Drawing.Size(96, 52)
        Me.pnlDispColor.TabIndex = 15
        '
        'lblSample3
        '
        Me.lblSample3.BackColor = System.Drawing.Color.Black
        Me.lblSample3.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSample3.ForeColor = System.Drawing.Color.White
        Me.lblSample3.Location = New System.Drawing.Point(8, 28)
        Me.lblSample3.Name = "lblSample3"
        Me.lblSample3.Size = New System.Drawing.Size(36, 15)
        Me.lblSample3.TabIndex = 11
        Me.lblSample3.Text = "123"
        Me.lblSample3.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblSample2
        '
        Me.lblSample2.BackColor = System.Drawing.Color.Black
        Me.lblSample2.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSample2.ForeColor = System.Drawing.Color.White
        Me.lblSample2.Location = New System.Drawing.Point(48, 28)
        Me.lblSample2.Name = "lblSample2"
        Me.lblSample2.Size = New System.Drawing.Size(36, 15)
        Me.lblSample2.TabIndex = 10
        Me.lblSample2.Text = "ABC"
        Me.lblSample2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblSample
        '
        Me.lblSample.Location = New System.Drawing.Point(9, 9)
        Me.lblSample.Name = "lblSample"
        Me.lblSample.Size = New System.Drawing.Size(75, 12)
        Me.lblSample.TabIndex = 8
        Me.lblSample.Text = "サンプル"
        Me.lblSample.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'ComboBox3
        '
        Me.ComboBox3.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawVariable
        Me.ComboBox3.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBox3.FormattingEnabled = True
        Me.ComboBox3.Location = New System.Drawing.Point(139, 38)
        Me.ComboBox3.Name = "ComboBox3"
        Me.ComboBox3.Size = New System.Drawing.Size(213, 20)
        Me.ComboBox3.TabIndex = 18
        Me.ToolTip1.SetToolTip(Me.ComboBox3, "シークバー上に表示されるループ範囲部分の色を変更できます")
        '
        'CheckBox6
        '
        Me.CheckBox6.AutoSize = True
        Me.CheckBox6.Location = New System.Drawing.Point(14, 18)
        Me.CheckBox6.Name = "CheckBox6"
        Me.CheckBox6.Size = New System.Drawing.Size(89, 16)
        Me.CheckBox6.TabIndex = 16
        Me.CheckBox6.Text = "目盛りを表示"
        Me.ToolTip1.SetToolTip(Me.CheckBox6, "シークバー上に目盛りを表示します。" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "目盛りの単位は、曲の長さによって変わります")
        Me.CheckBox6.UseVisualStyleBackColor = True
        '
        'CheckBox10
        '
        Me.CheckBox10.AutoSize = True
        Me.CheckBox10.Location = New System.Drawing.Point(240, 21)
        Me.CheckBox10.Name = "CheckBox10"
        Me.CheckBox10.Size = New System.Drawing.Size(77, 16)
        Me.CheckBox10.TabIndex = 12
        Me.CheckBox10.Text = "無限ループ"
        Me.ToolTip1.SetToolTip(Me.CheckBox10, "ループ回数に関係なくループ再生を続けるようにします")
        Me.CheckBox10.UseVisualStyleBackColor = True
        '
        'CheckBox13
        '
        Me.CheckBox13.AutoSize = True
        Me.CheckBox13.Location = New System.Drawing.Point(12, 113)
        Me.CheckBox13.Name = "CheckBox13"
        Me.CheckBox13.Size = New System.Drawing.Size(263, 16)
        Me.CheckBox13.TabIndex = 20
        Me.CheckBox13.Text = "フェードアウト時に次の曲を先読みしてキャッシュする"
        Me.ToolTip1.SetToolTip(Me.CheckBox13, "連続演奏モード時のみ有効。" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "フェードアウト時に次の曲を先読みしてキ" & _
                "ャッシュするので、" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "再生開始時の展開待ち時間が少なく済みます")
        Me.CheckBox13.UseVisualStyleBackColor = True
        '
        'CheckBox15
        '
        Me.CheckBox15.AutoSize = True
        Me.CheckBox15.Location = New System.Drawing.Point(10, 46)
        Me.CheckBox15.Name = "CheckBox15"
        Me.CheckBox15.Size = New System.Drawing.Size(195, 16)
        Me.CheckBox15.TabIndex = 3
        Me.CheckBox15.Text = "音量制御にマスターボリュームを使用"
        Me.ToolTip1.SetToolTip(Me.CheckBox15, "音量制御にマスターボリュームを使用します。" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "サウンドカードによってはうまく機能しない" & _
                "場合があります")
        Me.CheckBox15.UseVisualStyleBackColor = True
        '
        'GroupBox14
        '
        Me.GroupBox14.Controls.Add(Me.CheckBox10)
        Me.GroupBox14.Controls.Add(Me.Label11)
        Me.GroupBox14.Controls.Add(Me.Label8)
        Me.GroupBox14.Controls.Add(Me.Label7)
        Me.GroupBox14.Controls.Add(Me.CheckBox1)
        Me.GroupBox14.Controls.Add(Me.CheckBox11)
        Me.GroupBox14.Controls.Add(Me.Label30)
        Me.GroupBox14.Controls.Add(Me.Label28)
        Me.GroupBox14.Controls.Add(Me.NumericUpDown9)
        Me.GroupBox14.Controls.Add(Me.NumericUpDown2)
        Me.GroupBox14.Controls.Add(Me.NumericUpDown1)
        Me.GroupBox14.Controls.Add(Me.Label25)
        Me.GroupBox14.Location = New System.Drawing.Point(3, 3)
        Me.GroupBox14.Name = "GroupBox14"
        Me.GroupBox14.Size = New System.Drawing.Size(396, 149)
        Me.GroupBox14.TabIndex = 5
        Me.GroupBox14.TabStop = False
        Me.GroupBox14.Text = "プレイヤーオプション"
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(207, 72)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(31, 12)
        Me.Label11.TabIndex = 23
        Me.Label11.Text = "ミリ秒"
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(207, 48)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(17, 12)
        Me.Label8.TabIndex = 20
        Me.Label8.Text = "秒"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(207, 23)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(17, 12)
        Me.Label7.TabIndex = 19
        Me.Label7.Text = "回"
        '
        'Label30
        '
        Me.Label30.AutoSize = True
        Me.Label30.Location = New System.Drawing.Point(8, 72)
        Me.Label30.Name = "Label30"
        Me.Label30.Size = New System.Drawing.Size(98, 12)
        Me.Label30.TabIndex = 11
        Me.Label30.Text = "表示切替時間(&T)："
        Me.Label30.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label28
        '
        Me.Label28.AutoSize = True
        Me.Label28.Location = New System.Drawing.Point(8, 47)
        Me.Label28.Name = "Label28"
        Me.Label28.Size = New System.Drawing.Size(118, 12)
        Me.Label28.TabIndex = 9
        Me.Label28.Text = "早送り・巻き戻し数(&S)："
        Me.Label28.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label25
        '
        Me.Label25.AutoSize = True
        Me.Label25.Location = New System.Drawing.Point(8, 22)
        Me.Label25.Name = "Label25"
        Me.Label25.Size = New System.Drawing.Size(78, 12)
        Me.Label25.TabIndex = 0
        Me.Label25.Text = "ループ回数(&L)："
        Me.Label25.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'GroupBox16
        '
        Me.GroupBox16.Controls.Add(Me.pnlDispColor)
        Me.GroupBox16.Controls.Add(Me.ComboBox1)
        Me.GroupBox16.Controls.Add(Me.Label3)
        Me.GroupBox16.Controls.Add(Me.Button7)
        Me.GroupBox16.Controls.Add(Me.Button6)
        Me.GroupBox16.Controls.Add(Me.PictureBox2)
        Me.GroupBox16.Controls.Add(Me.PictureBox1)
        Me.GroupBox16.Controls.Add(Me.Label33)
        Me.GroupBox16.Controls.Add(Me.Label32)
        Me.GroupBox16.Location = New System.Drawing.Point(3, 3)
        Me.GroupBox16.Name = "GroupBox16"
        Me.GroupBox16.Size = New System.Drawing.Size(392, 110)
        Me.GroupBox16.TabIndex = 5
        Me.GroupBox16.TabStop = False
        Me.GroupBox16.Text = "ディスプレイカラー"
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(33, 78)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(94, 23)
        Me.Label3.TabIndex = 14
        Me.Label3.Text = "プリセット(&P)："
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label33
        '
        Me.Label33.AutoSize = True
        Me.Label33.Location = New System.Drawing.Point(12, 52)
        Me.Label33.Name = "Label33"
        Me.Label33.Size = New System.Drawing.Size(79, 12)
        Me.Label33.TabIndex = 1
        Me.Label33.Text = "バックカラー(&B)："
        '
        'Label32
        '
        Me.Label32.AutoSize = True
        Me.Label32.Location = New System.Drawing.Point(12, 22)
        Me.Label32.Name = "Label32"
        Me.Label32.Size = New System.Drawing.Size(86, 12)
        Me.Label32.TabIndex = 0
        Me.Label32.Text = "フォントカラー(&F)："
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.Button4)
        Me.GroupBox2.Controls.Add(Me.lblFontName)
        Me.GroupBox2.Controls.Add(Me.Label4)
        Me.GroupBox2.Location = New System.Drawing.Point(3, 119)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(392, 49)
        Me.GroupBox2.TabIndex = 6
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "フォント設定"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(12, 21)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(55, 12)
        Me.Label4.TabIndex = 0
        Me.Label4.Text = "フォント(&F):"
        '
        'GroupBox18
        '
        Me.GroupBox18.Controls.Add(Me.CheckBox5)
        Me.GroupBox18.Controls.Add(Me.Label37)
        Me.GroupBox18.Controls.Add(Me.Label38)
        Me.GroupBox18.Controls.Add(Me.ComboBox5)
        Me.GroupBox18.Controls.Add(Me.CheckBox4)
        Me.GroupBox18.Controls.Add(Me.CheckBox3)
        Me.GroupBox18.Controls.Add(Me.CheckBox2)
        Me.GroupBox18.Controls.Add(Me.CheckBox7)
        Me.GroupBox18.Location = New System.Drawing.Point(3, 3)
        Me.GroupBox18.Name = "GroupBox18"
        Me.GroupBox18.Size = New System.Drawing.Size(394, 156)
        Me.GroupBox18.TabIndex = 0
        Me.GroupBox18.TabStop = False
        Me.GroupBox18.Text = "プレイリストオプション"
        '
        'Label37
        '
        Me.Label37.AutoSize = True
        Me.Label37.Location = New System.Drawing.Point(18, 198)
        Me.Label37.Name = "Label37"
        Me.Label37.Size = New System.Drawing.Size(127, 12)
        Me.Label37.TabIndex = 18
        Me.Label37.Text = "サイズ変更時のスナップ数"
        '
        'Label38
        '
        Me.Label38.AutoSize = True
        Me.Label38.Location = New System.Drawing.Point(15, 131)
        Me.Label38.Name = "Label38"
        Me.Label38.Size = New System.Drawing.Size(111, 12)
        Me.Label38.TabIndex = 8
        Me.Label38.Text = "再生曲のフォントカラー"
        '
        'GroupBox19
        '
        Me.GroupBox19.Controls.Add(Me.pathPlusBtn)
        Me.GroupBox19.Controls.Add(Me.pathButtonDel)
        Me.GroupBox19.Controls.Add(Me.pathButtonDown)
        Me.GroupBox19.Controls.Add(Me.pathButtonUp)
        Me.GroupBox19.Controls.Add(Me.pathListBox1)
        Me.GroupBox19.Location = New System.Drawing.Point(3, 3)
        Me.GroupBox19.Name = "GroupBox19"
        Me.GroupBox19.Size = New System.Drawing.Size(394, 226)
        Me.GroupBox19.TabIndex = 0
        Me.GroupBox19.TabStop = False
        Me.GroupBox19.Text = "検索パス"
        '
        'GroupBox22
        '
        Me.GroupBox22.Controls.Add(Me.RadioButton1)
        Me.GroupBox22.Controls.Add(Me.RadioButton2)
        Me.GroupBox22.Location = New System.Drawing.Point(227, 3)
        Me.GroupBox22.Name = "GroupBox22"
        Me.GroupBox22.Size = New System.Drawing.Size(167, 65)
        Me.GroupBox22.TabIndex = 6
        Me.GroupBox22.TabStop = False
        Me.GroupBox22.Text = "OGG Vorbis再生"
        '
        'GroupBox21
        '
        Me.GroupBox21.Controls.Add(Me.CheckBox13)
        Me.GroupBox21.Controls.Add(Me.Button5)
        Me.GroupBox21.Controls.Add(Me.txtDecFolder)
        Me.GroupBox21.Controls.Add(Me.Label5)
        Me.GroupBox21.Controls.Add(Me.Label44)
        Me.GroupBox21.Controls.Add(Me.Button3)
        Me.GroupBox21.Controls.Add(Me.NumericUpDown8)
        Me.GroupBox21.Controls.Add(Me.Label43)
        Me.GroupBox21.Controls.Add(Me.CheckBox12)
        Me.GroupBox21.Location = New System.Drawing.Point(3, 74)
        Me.GroupBox21.Name = "GroupBox21"
        Me.GroupBox21.Size = New System.Drawing.Size(391, 139)
        Me.GroupBox21.TabIndex = 7
        Me.GroupBox21.TabStop = False
        Me.GroupBox21.Text = "データ展開用キャッシュ"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(10, 68)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(93, 12)
        Me.Label5.TabIndex = 15
        Me.Label5.Text = "展開用フォルダ(&P):"
        '
        'Label44
        '
        Me.Label44.AutoSize = True
        Me.Label44.Location = New System.Drawing.Point(194, 45)
        Me.Label44.Name = "Label44"
        Me.Label44.Size = New System.Drawing.Size(22, 12)
        Me.Label44.TabIndex = 5
        Me.Label44.Text = "MB"
        '
        'Label43
        '
        Me.Label43.AutoSize = True
        Me.Label43.Location = New System.Drawing.Point(10, 45)
        Me.Label43.Name = "Label43"
        Me.Label43.Size = New System.Drawing.Size(98, 12)
        Me.Label43.TabIndex = 1
        Me.Label43.Text = "キャッシュサイズ(&S)："
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Controls.Add(Me.TrackBar2)
        Me.GroupBox1.Location = New System.Drawing.Point(3, 65)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(394, 69)
        Me.GroupBox1.TabIndex = 1
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "音楽と効果音のバランス"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(355, 27)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(19, 12)
        Me.Label2.TabIndex = 2
        Me.Label2.Text = "SE"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(14, 27)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(40, 12)
        Me.Label1.TabIndex = 1
        Me.Label1.Text = "MUSIC"
        '
        'GroupBox23
        '
        Me.GroupBox23.Controls.Add(Me.CheckBox8)
        Me.GroupBox23.Location = New System.Drawing.Point(3, 3)
        Me.GroupBox23.Name = "GroupBox23"
        Me.GroupBox23.Size = New System.Drawing.Size(394, 56)
        Me.GroupBox23.TabIndex = 0
        Me.GroupBox23.TabStop = False
        Me.GroupBox23.Text = "ウィンドウ設定"
        '
        'TreeView1
        '
        Me.TreeView1.FullRowSelect = True
        Me.TreeView1.HideSelection = False
        Me.TreeView1.ItemHeight = 24
        Me.TreeView1.Location = New System.Drawing.Point(6, 3)
        Me.TreeView1.Name = "TreeView1"
        TreeNode1.Name = "ノード0"
        TreeNode1.Text = "プレイヤー設定１"
        TreeNode2.Name = "ノード1"
        TreeNode2.Text = "プレイヤー設定２"
        TreeNode3.Name = "ノード2"
        TreeNode3.Text = "リスト設定"
        TreeNode4.Name = "ノード3"
        TreeNode4.Text = "検索パス"
        TreeNode5.Name = "ノード4"
        TreeNode5.Text = "WAVE設定"
        TreeNode6.Name = "ノード5"
        TreeNode6.Text = "MOVIE設定"
        TreeNode7.Name = "ノード0"
        TreeNode7.Text = "MIDI設定"
        Me.TreeView1.Nodes.AddRange(New System.Windows.Forms.TreeNode() {TreeNode1, TreeNode2, TreeNode3, TreeNode4, TreeNode5, TreeNode6, TreeNode7})
        Me.TreeView1.ShowLines = False
        Me.TreeView1.ShowRootLines = False
        Me.TreeView1.Size = New System.Drawing.Size(132, 275)
        Me.TreeView1.TabIndex = 1
        '
        'lblPageTitle
        '
        Me.lblPageTitle.BackColor = System.Drawing.Color.Blue
        Me.lblPageTitle.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblPageTitle.ForeColor = System.Drawing.Color.White
        Me.lblPageTitle.Location = New System.Drawing.Point(143, 3)
        Me.lblPageTitle.Name = "lblPageTitle"
        Me.lblPageTitle.Padding = New System.Windows.Forms.Padding(5, 0, 0, 0)
        Me.lblPageTitle.Size = New System.Drawing.Size(408, 19)
        Me.lblPageTitle.TabIndex = 99
        Me.lblPageTitle.Text = "title"
        Me.lblPageTitle.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'GroupBox5
        '
        Me.GroupBox5.Controls.Add(Me.CheckBox14)
        Me.GroupBox5.Controls.Add(Me.ComboBox3)
        Me.GroupBox5.Controls.Add(Me.Label6)
        Me.GroupBox5.Controls.Add(Me.CheckBox6)
        Me.GroupBox5.Location = New System.Drawing.Point(3, 172)
        Me.GroupBox5.Name = "GroupBox5"
        Me.GroupBox5.Size = New System.Drawing.Size(392, 74)
        Me.GroupBox5.TabIndex = 7
        Me.GroupBox5.TabStop = False
        Me.GroupBox5.Text = "シークバー"
        '
        'CheckBox14
        '
        Me.CheckBox14.AutoSize = True
        Me.CheckBox14.Location = New System.Drawing.Point(141, 18)
        Me.CheckBox14.Name = "CheckBox14"
        Me.CheckBox14.Size = New System.Drawing.Size(110, 16)
        Me.CheckBox14.TabIndex = 17
        Me.CheckBox14.Text = "グラデーション効果"
        Me.ToolTip1.SetToolTip(Me.CheckBox14, "シークバー上に表示されるループ範囲部分の色に" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "グラデーション効果を付け" & _
                "ます")
        Me.CheckBox14.UseVisualStyleBackColor = True
        '
        'Label6
        '
        Me.Label6.Location = New System.Drawing.Point(9, 40)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(117, 21)
        Me.Label6.TabIndex = 1
        Me.Label6.Text = "シークバーの色(&C)："
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'GroupBox4
        '
        Me.GroupBox4.Controls.Add(Me.CheckBox15)
        Me.GroupBox4.Controls.Add(Me.Label12)
        Me.GroupBox4.Controls.Add(Me.ComboBox2)
        Me.GroupBox4.Controls.Add(Me.Label10)
        Me.GroupBox4.Location = New System.Drawing.Point(3, 75)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(392, 70)
        Me.GroupBox4.TabIndex = 1
        Me.GroupBox4.TabStop = False
        Me.GroupBox4.Text = "VB MIDI ENGINE設定"
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Location = New System.Drawing.Point(205, 22)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(31, 12)
        Me.Label12.TabIndex = 2
        Me.Label12.Text = "ミリ秒"
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(8, 22)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(89, 12)
        Me.Label10.TabIndex = 0
        Me.Label10.Text = "割り込み間隔(&I)："
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.RadioButton4)
        Me.GroupBox3.Controls.Add(Me.RadioButton3)
        Me.GroupBox3.Location = New System.Drawing.Point(3, 3)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(392, 66)
        Me.GroupBox3.TabIndex = 0
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "MIDI再生エンジン"
        '
        'TabControl1
        '
        Me.TabControl1.Appearance = System.Windows.Forms.TabAppearance.FlatButtons
        Me.TabControl1.Controls.Add(Me.TabPage2)
        Me.TabControl1.Controls.Add(Me.TabPage3)
        Me.TabControl1.Controls.Add(Me.TabPage4)
        Me.TabControl1.Controls.Add(Me.TabPage5)
        Me.TabControl1.Controls.Add(Me.TabPage6)
        Me.TabControl1.Controls.Add(Me.TabPage7)
        Me.TabControl1.Controls.Add(Me.TabPage1)
        Me.TabControl1.ItemSize = New System.Drawing.Size(30, 18)
        Me.TabControl1.Location = New System.Drawing.Point(141, 4)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(414, 275)
        Me.TabControl1.SizeMode = System.Windows.Forms.TabSizeMode.FillToRight
        Me.TabControl1.TabIndex = 9
        Me.TabControl1.TabStop = False
        '
        'TabPage2
        '
        Me.TabPage2.Controls.Add(Me.GroupBox5)
        Me.TabPage2.Controls.Add(Me.GroupBox16)
        Me.TabPage2.Controls.Add(Me.GroupBox2)
        Me.TabPage2.Location = New System.Drawing.Point(4, 22)
        Me.TabPage2.Name = "TabPage2"
        Me.TabPage2.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage2.Size = New System.Drawing.Size(406, 249)
        Me.TabPage2.TabIndex = 1
        Me.TabPage2.Text = "2"
        Me.TabPage2.UseVisualStyleBackColor = True
        '
        'TabPage3
        '
        Me.TabPage3.Controls.Add(Me.GroupBox18)
        Me.TabPage3.Location = New System.Drawing.Point(4, 22)
        Me.TabPage3.Name = "TabPage3"
        Me.TabPage3.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage3.Size = New System.Drawing.Size(406, 249)
        Me.TabPage3.TabIndex = 2
        Me.TabPage3.Text = "3"
        Me.TabPage3.UseVisualStyleBackColor = True
        '
        'TabPage4
        '
        Me.TabPage4.Controls.Add(Me.GroupBox19)
        Me.TabPage4.Location = New System.Drawing.Point(4, 22)
        Me.TabPage4.Name = "TabPage4"
        Me.TabPage4.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage4.Size = New System.Drawing.Size(406, 249)
        Me.TabPage4.TabIndex = 3
        Me.TabPage4.Text = "4"
        Me.TabPage4.UseVisualStyleBackColor = True
        '
        'TabPage5
        '
        Me.TabPage5.Controls.Add(Me.GroupBox6)
        Me.TabPage5.Controls.Add(Me.GroupBox21)
        Me.TabPage5.Controls.Add(Me.GroupBox22)
        Me.TabPage5.Location = New System.Drawing.Point(4, 22)
        Me.TabPage5.Name = "TabPage5"
        Me.TabPage5.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage5.Size = New System.Drawing.Size(406, 249)
        Me.TabPage5.TabIndex = 4
        Me.TabPage5.Text = "5"
        Me.TabPage5.UseVisualStyleBackColor = True
        '
        'GroupBox6
        '
        Me.GroupBox6.Controls.Add(Me.RadioButton6)
        Me.GroupBox6.Controls.Add(Me.RadioButton5)
        Me.GroupBox6.Location = New System.Drawing.Point(3, 3)
        Me.GroupBox6.Name = "GroupBox6"
        Me.GroupBox6.Size = New System.Drawing.Size(216, 65)
        Me.GroupBox6.TabIndex = 5
        Me.GroupBox6.TabStop = False
        Me.GroupBox6.Text = "WAVE再生エンジン"
        '
        'RadioButton6
        '
        Me.RadioButton6.AutoSize = True
        Me.RadioButton6.Enabled = False
        Me.RadioButton6.Location = New System.Drawing.Point(12, 39)
        Me.RadioButton6.Name = "RadioButton6"
        Me.RadioButton6.Size = New System.Drawing.Size(127, 16)
        Me.RadioButton6.TabIndex = 12
        Me.RadioButton6.Text = "FBPLAY内蔵エンジン"
        Me.RadioButton6.UseVisualStyleBackColor = True
        '
        'RadioButton5
        '
        Me.RadioButton5.AutoSize = True
        Me.RadioButton5.Checked = True
        Me.RadioButton5.Location = New System.Drawing.Point(12, 17)
        Me.RadioButton5.Name = "RadioButton5"
        Me.RadioButton5.Size = New System.Drawing.Size(155, 16)
        Me.RadioButton5.TabIndex = 11
        Me.RadioButton5.TabStop = True
        Me.RadioButton5.Text = "Windows Media Player 6.4"
        Me.ToolTip1.SetToolTip(Me.RadioButton5, "WAVE形式のデータを再生する場合に" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Windows Media Player 6.4を使用します" & _
                "" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "（現在のバージョンではこの項目しか選べません）")
        Me.RadioButton5.UseVisualStyleBackColor = True
        '
        'TabPage6
        '
        Me.TabPage6.Controls.Add(Me.GroupBox1)
        Me.TabPage6.Controls.Add(Me.GroupBox23)
        Me.TabPage6.Location = New System.Drawing.Point(4, 22)
        Me.TabPage6.Name = "TabPage6"
        Me.TabPage6.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage6.Size = New System.Drawing.Size(406, 249)
        Me.TabPage6.TabIndex = 5
        Me.TabPage6.Text = "6"
        Me.TabPage6.UseVisualStyleBackColor = True
        '
        'TabPage7
        '
        Me.TabPage7.Controls.Add(Me.GroupBox4)
        Me.TabPage7.Controls.Add(Me.GroupBox3)
        Me.TabPage7.Location = New System.Drawing.Point(4, 22)
        Me.TabPage7.Name = "TabPage7"
        Me.TabPage7.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage7.Size = New System.Drawing.Size(406, 249)
        Me.TabPage7.TabIndex = 6
        Me.TabPage7.Text = "7"
        Me.TabPage7.UseVisualStyleBackColor = True
        '
        'TabPage1
        '
        Me.TabPage1.Controls.Add(Me.GroupBox7)
        Me.TabPage1.Controls.Add(Me.GroupBox14)
        Me.TabPage1.Location = New System.Drawing.Point(4, 22)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage1.Size = New System.Drawing.Size(406, 249)
        Me.TabPage1.TabIndex = 0
        Me.TabPage1.Text = "1"
        Me.TabPage1.UseVisualStyleBackColor = True
        '
        'GroupBox7
        '
        Me.GroupBox7.Controls.Add(Me.RadioButton10)
        Me.GroupBox7.Controls.Add(Me.RadioButton9)
        Me.GroupBox7.Controls.Add(Me.RadioButton8)
        Me.GroupBox7.Controls.Add(Me.RadioButton7)
        Me.GroupBox7.Controls.Add(Me.CheckBox9)
        Me.GroupBox7.Location = New System.Drawing.Point(3, 158)
        Me.GroupBox7.Name = "GroupBox7"
        Me.GroupBox7.Size = New System.Drawing.Size(396, 63)
        Me.GroupBox7.TabIndex = 6
        Me.GroupBox7.TabStop = False
        Me.GroupBox7.Text = "曲名通知"
        '
        'RadioButton10
        '
        Me.RadioButton10.AutoSize = True
        Me.RadioButton10.Location = New System.Drawing.Point(270, 35)
        Me.RadioButton10.Name = "RadioButton10"
        Me.RadioButton10.Size = New System.Drawing.Size(120, 16)
        Me.RadioButton10.TabIndex = 25
        Me.RadioButton10.TabStop = True
        Me.RadioButton10.Text = "右下表示（Default）"
        Me.ToolTip1.SetToolTip(Me.RadioButton10, "曲名通知を表示する位置を指定します")
        Me.RadioButton10.UseVisualStyleBackColor = True
        '
        'RadioButton9
        '
        Me.RadioButton9.AutoSize = True
        Me.RadioButton9.Location = New System.Drawing.Point(191, 35)
        Me.RadioButton9.Name = "RadioButton9"
        Me.RadioButton9.Size = New System.Drawing.Size(71, 16)
        Me.RadioButton9.TabIndex = 24
        Me.RadioButton9.TabStop = True
        Me.RadioButton9.Text = "左下表示"
        Me.ToolTip1.SetToolTip(Me.RadioButton9, "曲名通知を表示する位置を指定します")
        Me.RadioButton9.UseVisualStyleBackColor = True
        '
        'RadioButton8
        '
        Me.RadioButton8.AutoSize = True
        Me.RadioButton8.Location = New System.Drawing.Point(270, 18)
        Me.RadioButton8.Name = "RadioButton8"
        Me.RadioButton8.Size = New System.Drawing.Size(71, 16)
        Me.RadioButton8.TabIndex = 23
        Me.RadioButton8.TabStop = True
        Me.RadioButton8.Text = "右上表示"
        Me.ToolTip1.SetToolTip(Me.RadioButton8, "曲名通知を表示する位置を指定します")
        Me.RadioButton8.UseVisualStyleBackColor = True
        '
        'RadioButton7
        '
        Me.RadioButton7.AutoSize = True
        Me.RadioButton7.Location = New System.Drawing.Point(191, 18)
        Me.RadioButton7.Name = "RadioButton7"
        Me.RadioButton7.Size = New System.Drawing.Size(71, 16)
        Me.RadioButton7.TabIndex = 22
        Me.RadioButton7.TabStop = True
        Me.RadioButton7.Text = "左上表示"
        Me.ToolTip1.SetToolTip(Me.RadioButton7, "曲名通知を表示する位置を指定します")
        Me.RadioButton7.UseVisualStyleBackColor = True
        '
        'CheckBox9
        '
        Me.CheckBox9.AutoSize = True
        Me.CheckBox9.Location = New System.Drawing.Point(8, 19)
        Me.CheckBox9.Name = "CheckBox9"
        Me.CheckBox9.Size = New System.Drawing.Size(125, 16)
        Me.CheckBox9.TabIndex = 21
        Me.CheckBox9.Text = "有効（XP/2000のみ）"
        Me.ToolTip1.SetToolTip(Me.CheckBox9, "曲名通知機能を有効にします（WindowsXp/2000のみ）")
        Me.CheckBox9.UseVisualStyleBackColor = True
        '
        'frmSet
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 12)
        Me.ClientSize = New System.Drawing.Size(555, 313)
        Me.Controls.Add(Me.lblPageTitle)
        Me.Controls.Add(Me.TabControl1)
        Me.Controls.Add(Me.TreeView1)
        Me.Controls.Add(Me.Button2)
        Me.Controls.Add(Me.Button1)
        Me.Controls.Add(Me.Button8)
        Me.DoubleBuffered = True
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmSet"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "環境設定"
        CType(Me.NumericUpDown9, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NumericUpDown2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NumericUpDown1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NumericUpDown8, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TrackBar2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlDispColor.ResumeLayout(False)
        Me.GroupBox14.ResumeLayout(False)
        Me.GroupBox14.PerformLayout()
        Me.GroupBox16.ResumeLayout(False)
        Me.GroupBox16.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.GroupBox18.ResumeLayout(False)
        Me.GroupBox18.PerformLayout()
        Me.GroupBox19.ResumeLayout(False)
        Me.GroupBox22.ResumeLayout(False)
        Me.GroupBox22.PerformLayout()
        Me.GroupBox21.ResumeLayout(False)
        Me.GroupBox21.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.GroupBox23.ResumeLayout(False)
        Me.GroupBox23.PerformLayout()
        Me.GroupBox5.ResumeLayout(False)
        Me.GroupBox5.PerformLayout()
        Me.GroupBox4.ResumeLayout(False)
        Me.GroupBox4.PerformLayout()
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        Me.TabControl1.ResumeLayout(False)
        Me.TabPage2.ResumeLayout(False)
        Me.TabPage3.ResumeLayout(False)
        Me.TabPage4.ResumeLayout(False)
        Me.TabPage5.ResumeLayout(False)
        Me.GroupBox6.ResumeLayout(False)
        Me.GroupBox6.PerformLayout()
        Me.TabPage6.ResumeLayout(False)
        Me.TabPage7.ResumeLayout(False)
        Me.TabPage1.ResumeLayout(False)
        Me.GroupBox7.ResumeLayout(False)
        Me.GroupBox7.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents ColorDialog1 As System.Windows.Forms.ColorDialog
    Friend WithEvents OpenFileDialog1 As System.Windows.Forms.OpenFileDialog
    Friend WithEvents Button8 As System.Windows.Forms.Button
    Friend WithEvents GroupBox14 As System.Windows.Forms.GroupBox
    Friend WithEvents Label30 As System.Windows.Forms.Label
    Friend WithEvents Label28 As System.Windows.Forms.Label
    Friend WithEvents NumericUpDown9 As System.Windows.Forms.NumericUpDown
    Friend WithEvents NumericUpDown2 As System.Windows.Forms.NumericUpDown
    Friend WithEvents NumericUpDown1 As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label25 As System.Windows.Forms.Label
    Friend WithEvents CheckBox1 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox11 As System.Windows.Forms.CheckBox
    Friend WithEvents GroupBox16 As System.Windows.Forms.GroupBox
    Friend WithEvents ComboBox1 As System.Windows.Forms.ComboBox
    Friend WithEvents Button7 As System.Windows.Forms.Button
    Friend WithEvents Button6 As System.Windows.Forms.Button
    Friend WithEvents PictureBox2 As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents Label33 As System.Windows.Forms.Label
    Friend WithEvents Label32 As System.Windows.Forms.Label
    Friend WithEvents GroupBox18 As System.Windows.Forms.GroupBox
    Friend WithEvents CheckBox4 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox3 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox2 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox7 As System.Windows.Forms.CheckBox
    Friend WithEvents Label38 As System.Windows.Forms.Label
    Friend WithEvents ComboBox5 As System.Windows.Forms.ComboBox
    Friend WithEvents GroupBox19 As System.Windows.Forms.GroupBox
    Friend WithEvents pathButtonDel As System.Windows.Forms.Button
    Friend WithEvents pathButtonDown As System.Windows.Forms.Button
    Friend WithEvents pathListBox1 As System.Windows.Forms.ListBox
    Friend WithEvents GroupBox21 As System.Windows.Forms.GroupBox
    Friend WithEvents Label44 As System.Windows.Forms.Label
    Friend WithEvents Button3 As System.Windows.Forms.Button
    Friend WithEvents NumericUpDown8 As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label43 As System.Windows.Forms.Label
    Friend WithEvents CheckBox12 As System.Windows.Forms.CheckBox
    Friend WithEvents GroupBox23 As System.Windows.Forms.GroupBox
    Friend WithEvents CheckBox8 As System.Windows.Forms.CheckBox
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents TrackBar2 As System.Windows.Forms.TrackBar
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents GroupBox22 As System.Windows.Forms.GroupBox
    Friend WithEvents RadioButton1 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton2 As System.Windows.Forms.RadioButton
    Friend WithEvents pathButtonUp As System.Windows.Forms.Button
    Friend WithEvents CheckBox5 As System.Windows.Forms.CheckBox
    Friend WithEvents pathPlusBtn As System.Windows.Forms.Button
    Friend WithEvents FolderBrowserDialog1 As System.Windows.Forms.FolderBrowserDialog
    Friend WithEvents FontDialog1 As System.Windows.Forms.FontDialog
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents txtDecFolder As System.Windows.Forms.TextBox
    Friend WithEvents Button5 As System.Windows.Forms.Button
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents Button4 As System.Windows.Forms.Button
    Friend WithEvents lblFontName As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents TreeView1 As System.Windows.Forms.TreeView
    Friend WithEvents lblPageTitle As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
    Friend WithEvents ComboBox2 As System.Windows.Forms.ComboBox
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents RadioButton4 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton3 As System.Windows.Forms.RadioButton
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents Label37 As System.Windows.Forms.Label
    Friend WithEvents pnlDispColor As System.Windows.Forms.Panel
    Friend WithEvents lblSample2 As System.Windows.Forms.Label
    Friend WithEvents lblSample As System.Windows.Forms.Label
    Friend WithEvents lblSample3 As System.Windows.Forms.Label
    Friend WithEvents GroupBox5 As System.Windows.Forms.GroupBox
    Friend WithEvents ComboBox3 As System.Windows.Forms.ComboBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents CheckBox6 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox10 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox13 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox14 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox15 As System.Windows.Forms.CheckBox
    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
    Friend WithEvents TabPage1 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage2 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage3 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage4 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage5 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage6 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage7 As System.Windows.Forms.TabPage
    Friend WithEvents GroupBox6 As System.Windows.Forms.GroupBox
    Friend WithEvents RadioButton6 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton5 As System.Windows.Forms.RadioButton
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents GroupBox7 As System.Windows.Forms.GroupBox
    Friend WithEvents RadioButton10 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton9 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton8 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton7 As System.Windows.Forms.RadioButton
    Friend WithEvents CheckBox9 As System.Windows.Forms.CheckBox
End Class
