<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmInput
	Inherits System.Windows.Forms.Form

	'フォームは、コンポーネント一覧をクリーンアップするために dispose をオーバーライドします。
	<System.Diagnostics.DebuggerNonUserCode()> _
	Protected Overrides Sub Dispose(ByVal Disposing As Boolean)
		Try
			If Disposing AndAlso components IsNot Nothing Then
				components.Dispose()
			End If
		Finally
			MyBase.Dispose(Disposing)
		End Try
	End Sub
	
	'Windows フォーム デザイナで必要です。
	Private components As System.ComponentModel.IContainer
	
	Friend WithEvents Label1 As System.Windows.Forms.Label
	Friend WithEvents Label2 As System.Windows.Forms.Label
	Friend WithEvents Label3 As System.Windows.Forms.Label
	Friend WithEvents Label4 As System.Windows.Forms.Label
	Friend WithEvents Label5 As System.Windows.Forms.Label
	Friend WithEvents Label6 As System.Windows.Forms.Label
	Friend WithEvents Label7 As System.Windows.Forms.Label
	Friend WithEvents ComboBox1 As System.Windows.Forms.ComboBox
	Friend WithEvents txtFile As System.Windows.Forms.TextBox
	Friend WithEvents txtSong As System.Windows.Forms.TextBox
	Friend WithEvents txtTime As System.Windows.Forms.TextBox
	Friend WithEvents ComboBox2 As System.Windows.Forms.ComboBox
	Friend WithEvents txtStart As System.Windows.Forms.TextBox
	Friend WithEvents txtEnd As System.Windows.Forms.TextBox
	Friend WithEvents Label8 As System.Windows.Forms.Label
	Friend WithEvents Label9 As System.Windows.Forms.Label
	Friend WithEvents Label10 As System.Windows.Forms.Label
	Friend WithEvents txtMvFile As System.Windows.Forms.TextBox
	Friend WithEvents Label11 As System.Windows.Forms.Label
	Friend WithEvents OpenFileDialog1 As System.Windows.Forms.OpenFileDialog
	Friend WithEvents btnFile As System.Windows.Forms.Button
	Friend WithEvents btnMovie As System.Windows.Forms.Button
	Friend WithEvents btnOK As System.Windows.Forms.Button
	Friend WithEvents btnCancel As System.Windows.Forms.Button
	Friend WithEvents btnLoopGet As System.Windows.Forms.Button
	Friend WithEvents Label13 As System.Windows.Forms.Label
	Friend WithEvents txtFadeTime As System.Windows.Forms.TextBox
	Friend WithEvents Label14 As System.Windows.Forms.Label
	Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
	'メモ: 以下のプロシージャは Windows フォーム デザイナで必要です。
	'修正するには、Windows フォーム デザイナを使って下さい。コード エディタは使わないでください。
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmInput))
        Me.Label1 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.Label5 = New System.Windows.Forms.Label
        Me.Label6 = New System.Windows.Forms.Label
        Me.Label7 = New System.Windows.Forms.Label
        Me.ComboBox1 = New System.Windows.Forms.ComboBox
        Me.txtFile = New System.Windows.Forms.TextBox
        Me.txtSong = New System.Windows.Forms.TextBox
        Me.txtTime = New System.Windows.Forms.TextBox
        Me.ComboBox2 = New System.Windows.Forms.ComboBox
        Me.txtStart = New System.Windows.Forms.TextBox
        Me.txtEnd = New System.Windows.Forms.TextBox
        Me.btnOK = New System.Windows.Forms.Button
        Me.btnCancel = New System.Windows.Forms.Button
        Me.Label8 = New System.Windows.Forms.Label
        Me.Label9 = New System.Windows.Forms.Label
        Me.Label10 = New System.Windows.Forms.Label
        Me.txtMvFile = New System.Windows.Forms.TextBox
        Me.btnFile = New System.Windows.Forms.Button
        Me.btnMovie = New System.Windows.Forms.Button
        Me.btnLoopGet = New System.Windows.Forms.Button
        Me.txtFadeTime = New System.Windows.Forms.TextBox
        Me.Label11 = New System.Windows.Forms.Label
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog
        Me.Label13 = New System.Windows.Forms.Label
        Me.Label14 = New System.Windows.Forms.Label
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(12, 12)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(72, 20)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "音源"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(12, 36)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(72, 19)
        Me.Label2.TabIndex = 1
        Me.Label2.Text = "ファイル名"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(12, 61)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(72, 19)
        Me.Label3.TabIndex = 2
        Me.Label3.Text = "曲名"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label4
        '
        Me.Label4.Location = New System.Drawing.Point(12, 85)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(72, 19)
        Me.Label4.TabIndex = 3
        Me.Label4.Text = "曲の長さ"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label5
        '
        Me.Label5.Location = New System.Drawing.Point(12, 109)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(72, 20)
        Me.Label5.TabIndex = 4
        Me.Label5.Text = "再生フラグ"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label6
        '
        Me.Label6.Location = New System.Drawing.Point(12, 133)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(72, 19)
        Me.Label6.TabIndex = 5
        Me.Label6.Text = "開始位置"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label7
        '
        Me.Label7.Location = New System.Drawing.Point(12, 157)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(72, 19)
        Me.Label7.TabIndex = 6
        Me.Label7.Text = "終了位置"
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'ComboBox1
        '
        Me.ComboBox1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBox1.Items.AddRange(New Object() {"00:WAVE(*.WAV)", "01:その他WAVE", "02:Ogg Vorbis(*.OGG)", "03:DEC(ADPCM)(*.DEC/*.DE2)", "05:ムービーファイル(*.AVI)", "09:特殊WAVE", "16:MIDI(*.MID)", "無効な指定"})
        Me.ComboBox1.Location = New System.Drawing.Point(90, 12)
        Me.ComboBox1.Name = "ComboBox1"
        Me.ComboBox1.Size = New System.Drawing.Size(188, 20)
        Me.ComboBox1.TabIndex = 1
        Me.ToolTip1.SetToolTip(Me.ComboBox1, "曲データに使う音源を選びます")
        '
        'txtFile
        '
        Me.txtFile.Location = New System.Drawing.Point(90, 36)
        Me.txtFile.Name = "txtFile"
        Me.txtFile.Size = New System.Drawing.Size(302, 19)
        Me.txtFile.TabIndex = 2
        Me.ToolTip1.SetToolTip(Me.txtFile, "曲データのファイル名を指定します。" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "ドライブ名も含めた絶対パス、または" & _
                "ドライブ名を省いた簡易パスで記述します")
        '
        'txtSong
        '
        Me.txtSong.Location = New System.Drawing.Point(90, 61)
        Me.txtSong.Name = "txtSong"
        Me.txtSong.Size = New System.Drawing.Size(302, 19)
        Me.txtSong.TabIndex = 6
        Me.ToolTip1.SetToolTip(Me.txtSong, "曲リストに表示される曲名を記述します")
        '
        'txtTime
        '
        Me.txtTime.Location = New System.Drawing.Point(90, 85)
        Me.txtTime.Name = "txtTime"
        Me.txtTime.Size = New System.Drawing.Size(126, 19)
        Me.txtTime.TabIndex = 7
        Me.ToolTip1.SetToolTip(Me.txtTime, "この値は再生開始時に自動的に算出されるので、" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "変更する必要はありません")
        '
        'ComboBox2
        '
        Me.ComboBox2.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBox2.Items.AddRange(New Object() {"0:ループする", "1:ループしない", "2:指定範囲"})
        Me.ComboBox2.Location = New System.Drawing.Point(90, 109)
        Me.ComboBox2.Name = "ComboBox2"
        Me.ComboBox2.Size = New System.Drawing.Size(146, 20)
        Me.ComboBox2.TabIndex = 8
        Me.ToolTip1.SetToolTip(Me.ComboBox2, "各曲の再生方法を指定します")
        '
        'txtStart
        '
        Me.txtStart.Location = New System.Drawing.Point(90, 133)
        Me.txtStart.Name = "txtStart"
        Me.txtStart.Size = New System.Drawing.Size(126, 19)
        Me.txtStart.TabIndex = 9
        Me.ToolTip1.SetToolTip(Me.txtStart, "再生フラグの指定方法によって用途は異なりますが、" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "ループの開始位置を指定します")
        '
        'txtEnd
        '
        Me.txtEnd.Location = New System.Drawing.Point(90, 157)
        Me.txtEnd.Name = "txtEnd"
        Me.txtEnd.Size = New System.Drawing.Size(126, 19)
        Me.txtEnd.TabIndex = 10
        Me.ToolTip1.SetToolTip(Me.txtEnd, "再生フラグの指定方法によって用途は異なりますが、" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "ループの終了位置を指定します")
        '
        'btnOK
        '
        Me.btnOK.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnOK.Location = New System.Drawing.Point(105, 241)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(88, 28)
        Me.btnOK.TabIndex = 20
        Me.btnOK.Text = "OK"
        '
        'btnCancel
        '
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnCancel.Location = New System.Drawing.Point(240, 241)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(88, 28)
        Me.btnCancel.TabIndex = 21
        Me.btnCancel.Text = "キャンセル"
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(220, 88)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(97, 12)
        Me.Label8.TabIndex = 16
        Me.Label8.Text = "秒単位。小数点可"
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(220, 136)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(97, 12)
        Me.Label9.TabIndex = 17
        Me.Label9.Text = "秒単位。小数点可"
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(220, 160)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(97, 12)
        Me.Label10.TabIndex = 18
        Me.Label10.Text = "秒単位。小数点可"
        '
        'txtMvFile
        '
        Me.txtMvFile.Location = New System.Drawing.Point(90, 181)
        Me.txtMvFile.Name = "txtMvFile"
        Me.txtMvFile.Size = New System.Drawing.Size(302, 19)
        Me.txtMvFile.TabIndex = 12
        Me.ToolTip1.SetToolTip(Me.txtMvFile, "音楽と一緒に動画を流す場合に指定します")
        '
        'btnFile
        '
        Me.btnFile.Image = CType(resources.GetObject("btnFile.Image"), System.Drawing.Image)
        Me.btnFile.Location = New System.Drawing.Point(396, 32)
        Me.btnFile.Name = "btnFile"
        Me.btnFile.Size = New System.Drawing.Size(28, 24)
        Me.btnFile.TabIndex = 3
        Me.ToolTip1.SetToolTip(Me.btnFile, "ファイルリストの中から曲データファイルを指定したい時に使います")
        '
        'btnMovie
        '
        Me.btnMovie.Image = CType(resources.GetObject("btnMovie.Image"), System.Drawing.Image)
        Me.btnMovie.Location = New System.Drawing.Point(396, 177)
        Me.btnMovie.Name = "btnMovie"
        Me.btnMovie.Size = New System.Drawing.Size(28, 24)
        Me.btnMovie.TabIndex = 13
        Me.ToolTip1.SetToolTip(Me.btnMovie, "ファイルリストの中から動画ファイルを指定したい時に使います")
        '
        'btnLoopGet
        '
        Me.btnLoopGet.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnLoopGet.Location = New System.Drawing.Point(324, 141)
        Me.btnLoopGet.Name = "btnLoopGet"
        Me.btnLoopGet.Size = New System.Drawing.Size(100, 28)
        Me.btnLoopGet.TabIndex = 11
        Me.btnLoopGet.Text = "ループ情報取得"
        Me.ToolTip1.SetToolTip(Me.btnLoopGet, "曲データのループ情報の取得を試みます。" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "なお、上手く取得でき" & _
                "ない場合があります")
        '
        'txtFadeTime
        '
        Me.txtFadeTime.Location = New System.Drawing.Point(90, 205)
        Me.txtFadeTime.Name = "txtFadeTime"
        Me.txtFadeTime.Size = New System.Drawing.Size(126, 19)
        Me.txtFadeTime.TabIndex = 14
        Me.ToolTip1.SetToolTip(Me.txtFadeTime, "ここに指定した時間になると、" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "自動的にフェードアウトして終了するよう" & _
                "になります" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "（ミリ秒単位）")
        '
        'Label11
        '
        Me.Label11.Location = New System.Drawing.Point(6, 181)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(78, 19)
        Me.Label11.TabIndex = 20
        Me.Label11.Text = "動画ファイル"
        Me.Label11.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label13
        '
        Me.Label13.Location = New System.Drawing.Point(4, 205)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(80, 19)
        Me.Label13.TabIndex = 25
        Me.Label13.Text = "FadeOut時間"
        Me.Label13.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Location = New System.Drawing.Point(220, 208)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(97, 12)
        Me.Label14.TabIndex = 27
        Me.Label14.Text = "秒単位。小数点可"
        '
        'frmInput
        '
        Me.AcceptButton = Me.btnOK
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 12)
        Me.CancelButton = Me.btnCancel
        Me.ClientSize = New System.Drawing.Size(434, 274)
        Me.Controls.Add(Me.txtMvFile)
        Me.Controls.Add(Me.Label14)
        Me.Controls.Add(Me.txtFadeTime)
        Me.Controls.Add(Me.btnLoopGet)
        Me.Controls.Add(Me.Label10)
        Me.Controls.Add(Me.Label9)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.txtEnd)
        Me.Controls.Add(Me.txtStart)
        Me.Controls.Add(Me.txtTime)
        Me.Controls.Add(Me.txtSong)
        Me.Controls.Add(Me.txtFile)
        Me.Controls.Add(Me.btnMovie)
        Me.Controls.Add(Me.btnFile)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.ComboBox2)
        Me.Controls.Add(Me.ComboBox1)
        Me.Controls.Add(Me.Label13)
        Me.Controls.Add(Me.Label11)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmInput"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "設定データ編集"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
