<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmPropaty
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
    'コード エディタを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmPropaty))
        Me.Button1 = New System.Windows.Forms.Button
        Me.TabControl1 = New System.Windows.Forms.TabControl
        Me.TabPage1 = New System.Windows.Forms.TabPage
        Me.lblFileSize = New System.Windows.Forms.Label
        Me.lblPlayTime = New System.Windows.Forms.Label
        Me.lblFilePath = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.lblType = New System.Windows.Forms.Label
        Me.PictureBox1 = New System.Windows.Forms.PictureBox
        Me.lblFilename = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.TabPage2 = New System.Windows.Forms.TabPage
        Me.lblMovFileSize = New System.Windows.Forms.Label
        Me.lblMovTime = New System.Windows.Forms.Label
        Me.lblMovSize = New System.Windows.Forms.Label
        Me.lblMovPath = New System.Windows.Forms.Label
        Me.lblMovType = New System.Windows.Forms.Label
        Me.Label6 = New System.Windows.Forms.Label
        Me.PictureBox2 = New System.Windows.Forms.PictureBox
        Me.lblMovFile = New System.Windows.Forms.Label
        Me.Label10 = New System.Windows.Forms.Label
        Me.Label7 = New System.Windows.Forms.Label
        Me.Label5 = New System.Windows.Forms.Label
        Me.Label8 = New System.Windows.Forms.Label
        Me.txtSongTitle = New System.Windows.Forms.TextBox
        Me.Label9 = New System.Windows.Forms.Label
        Me.TabControl1.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPage2.SuspendLayout()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Button1
        '
        Me.Button1.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.Button1.Location = New System.Drawing.Point(144, 208)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(88, 24)
        Me.Button1.TabIndex = 0
        Me.Button1.Text = "OK"
        '
        'TabControl1
        '
        Me.TabControl1.Controls.Add(Me.TabPage1)
        Me.TabControl1.Controls.Add(Me.TabPage2)
        Me.TabControl1.HotTrack = True
        Me.TabControl1.Location = New System.Drawing.Point(4, 29)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(365, 173)
        Me.TabControl1.TabIndex = 30
        '
        'TabPage1
        '
        Me.TabPage1.Controls.Add(Me.lblFileSize)
        Me.TabPage1.Controls.Add(Me.lblPlayTime)
        Me.TabPage1.Controls.Add(Me.lblFilePath)
        Me.TabPage1.Controls.Add(Me.Label4)
        Me.TabPage1.Controls.Add(Me.lblType)
        Me.TabPage1.Controls.Add(Me.PictureBox1)
        Me.TabPage1.Controls.Add(Me.lblFilename)
        Me.TabPage1.Controls.Add(Me.Label3)
        Me.TabPage1.Controls.Add(Me.Label2)
        Me.TabPage1.Controls.Add(Me.Label1)
        Me.TabPage1.Location = New System.Drawing.Point(4, 21)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage1.Size = New System.Drawing.Size(357, 148)
        Me.TabPage1.TabIndex = 0
        Me.TabPage1.Text = "音楽ファイル"
        Me.TabPage1.UseVisualStyleBackColor = True
        '
        'lblFileSize
        '
        Me.lblFileSize.AutoSize = True
        Me.lblFileSize.Location = New System.Drawing.Point(99, 104)
        Me.lblFileSize.Name = "lblFileSize"
        Me.lblFileSize.Size = New System.Drawing.Size(37, 12)
        Me.lblFileSize.TabIndex = 23
        Me.lblFileSize.Text = "0 byte"
        '
        'lblPlayTime
        '
        Me.lblPlayTime.AutoSize = True
        Me.lblPlayTime.Location = New System.Drawing.Point(99, 88)
        Me.lblPlayTime.Name = "lblPlayTime"
        Me.lblPlayTime.Size = New System.Drawing.Size(31, 12)
        Me.lblPlayTime.TabIndex = 21
        Me.lblPlayTime.Text = "00:00"
        '
        'lblFilePath
        '
        Me.lblFilePath.AutoSize = True
        Me.lblFilePath.Location = New System.Drawing.Point(99, 72)
        Me.lblFilePath.Name = "lblFilePath"
        Me.lblFilePath.Size = New System.Drawing.Size(23, 12)
        Me.lblFilePath.TabIndex = 22
        Me.lblFilePath.Text = "---"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(13, 104)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(70, 12)
        Me.Label4.TabIndex = 27
        Me.Label4.Text = "ファイルサイズ:"
        '
        'lblType
        '
        Me.lblType.AutoSize = True
        Me.lblType.Location = New System.Drawing.Point(99, 56)
        Me.lblType.Name = "lblType"
        Me.lblType.Size = New System.Drawing.Size(63, 12)
        Me.lblType.TabIndex = 20
        Me.lblType.Text = "音楽ファイル"
        '
        'PictureBox1
        '
        Me.PictureBox1.Image = CType(resources.GetObject("PictureBox1.Image"), System.Drawing.Image)
        Me.PictureBox1.Location = New System.Drawing.Point(15, 6)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(32, 32)
        Me.PictureBox1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBox1.TabIndex = 28
        Me.PictureBox1.TabStop = False
        '
        'lblFilename
        '
        Me.lblFilename.AutoSize = True
        Me.lblFilename.Location = New System.Drawing.Point(53, 17)
        Me.lblFilename.Name = "lblFilename"
        Me.lblFilename.Size = New System.Drawing.Size(36, 12)
        Me.lblFilename.TabIndex = 29
        Me.lblFilename.Text = "（なし）"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(13, 88)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(55, 12)
        Me.Label3.TabIndex = 26
        Me.Label3.Text = "再生時間:"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(13, 72)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(31, 12)
        Me.Label2.TabIndex = 25
        Me.Label2.Text = "場所:"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(13, 56)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(75, 12)
        Me.Label1.TabIndex = 24
        Me.Label1.Text = "ファイルの種類:"
        '
        'TabPage2
        '
        Me.TabPage2.Controls.Add(Me.lblMovFileSize)
        Me.TabPage2.Controls.Add(Me.lblMovTime)
        Me.TabPage2.Controls.Add(Me.lblMovSize)
        Me.TabPage2.Controls.Add(Me.lblMovPath)
        Me.TabPage2.Controls.Add(Me.lblMovType)
        Me.TabPage2.Controls.Add(Me.Label6)
        Me.TabPage2.Controls.Add(Me.PictureBox2)
        Me.TabPage2.Controls.Add(Me.lblMovFile)
        Me.TabPage2.Controls.Add(Me.Label10)
        Me.TabPage2.Controls.Add(Me.Label7)
        Me.TabPage2.Controls.Add(Me.Label5)
        Me.TabPage2.Controls.Add(Me.Label8)
        Me.TabPage2.Location = New System.Drawing.Point(4, 21)
        Me.TabPage2.Name = "TabPage2"
        Me.TabPage2.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage2.Size = New System.Drawing.Size(357, 148)
        Me.TabPage2.TabIndex = 1
        Me.TabPage2.Text = "動画ファイル"
        Me.TabPage2.UseVisualStyleBackColor = True
        '
        'lblMovFileSize
        '
        Me.lblMovFileSize.AutoSize = True
        Me.lblMovFileSize.Location = New System.Drawing.Point(99, 120)
        Me.lblMovFileSize.Name = "lblMovFileSize"
        Me.lblMovFileSize.Size = New System.Drawing.Size(37, 12)
        Me.lblMovFileSize.TabIndex = 37
        Me.lblMovFileSize.Text = "0 byte"
        '
        'lblMovTime
        '
        Me.lblMovTime.AutoSize = True
        Me.lblMovTime.Location = New System.Drawing.Point(99, 104)
        Me.lblMovTime.Name = "lblMovTime"
        Me.lblMovTime.Size = New System.Drawing.Size(31, 12)
        Me.lblMovTime.TabIndex = 41
        Me.lblMovTime.Text = "00:00"
        '
        'lblMovSize
        '
        Me.lblMovSize.AutoSize = True
        Me.lblMovSize.Location = New System.Drawing.Point(99, 88)
        Me.lblMovSize.Name = "lblMovSize"
        Me.lblMovSize.Size = New System.Drawing.Size(23, 12)
        Me.lblMovSize.TabIndex = 35
        Me.lblMovSize.Text = "---"
        '
        'lblMovPath
        '
        Me.lblMovPath.AutoSize = True
        Me.lblMovPath.Location = New System.Drawing.Point(99, 72)
        Me.lblMovPath.Name = "lblMovPath"
        Me.lblMovPath.Size = New System.Drawing.Size(23, 12)
        Me.lblMovPath.TabIndex = 34
        Me.lblMovPath.Text = "---"
        '
        'lblMovType
        '
        Me.lblMovType.AutoSize = True
        Me.lblMovType.Location = New System.Drawing.Point(99, 56)
        Me.lblMovType.Name = "lblMovType"
        Me.lblMovType.Size = New System.Drawing.Size(77, 12)
        Me.lblMovType.TabIndex = 38
        Me.lblMovType.Text = "ムービーファイル"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(13, 120)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(70, 12)
        Me.Label6.TabIndex = 33
        Me.Label6.Text = "ファイルサイズ:"
        '
        'PictureBox2
        '
        Me.PictureBox2.Image = CType(resources.GetObject("PictureBox2.Image"), System.Drawing.Image)
        Me.PictureBox2.Location = New System.Drawing.Point(15, 6)
        Me.PictureBox2.Name = "PictureBox2"
        Me.PictureBox2.Size = New System.Drawing.Size(32, 32)
        Me.PictureBox2.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBox2.TabIndex = 32
        Me.PictureBox2.TabStop = False
        '
        'lblMovFile
        '
        Me.lblMovFile.AutoSize = True
        Me.lblMovFile.Location = New System.Drawing.Point(53, 17)
        Me.lblMovFile.Name = "lblMovFile"
        Me.lblMovFile.Size = New System.Drawing.Size(36, 12)
        Me.lblMovFile.TabIndex = 30
        Me.lblMovFile.Text = "（なし）"
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(13, 104)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(55, 12)
        Me.Label10.TabIndex = 40
        Me.Label10.Text = "再生時間:"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(13, 88)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(60, 12)
        Me.Label7.TabIndex = 36
        Me.Label7.Text = "画面サイズ:"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(13, 72)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(31, 12)
        Me.Label5.TabIndex = 31
        Me.Label5.Text = "場所:"
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(13, 56)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(75, 12)
        Me.Label8.TabIndex = 39
        Me.Label8.Text = "ファイルの種類:"
        '
        'txtSongTitle
        '
        Me.txtSongTitle.Location = New System.Drawing.Point(34, 4)
        Me.txtSongTitle.Name = "txtSongTitle"
        Me.txtSongTitle.ReadOnly = True
        Me.txtSongTitle.Size = New System.Drawing.Size(335, 19)
        Me.txtSongTitle.TabIndex = 31
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(2, 7)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(31, 12)
        Me.Label9.TabIndex = 32
        Me.Label9.Text = "曲名:"
        '
        'frmPropaty
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 12)
        Me.ClientSize = New System.Drawing.Size(373, 240)
        Me.Controls.Add(Me.txtSongTitle)
        Me.Controls.Add(Me.Label9)
        Me.Controls.Add(Me.TabControl1)
        Me.Controls.Add(Me.Button1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmPropaty"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "再生曲のプロパティ"
        Me.TopMost = True
        Me.TabControl1.ResumeLayout(False)
        Me.TabPage1.ResumeLayout(False)
        Me.TabPage1.PerformLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPage2.ResumeLayout(False)
        Me.TabPage2.PerformLayout()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
    Friend WithEvents TabPage1 As System.Windows.Forms.TabPage
    Friend WithEvents lblFileSize As System.Windows.Forms.Label
    Friend WithEvents lblPlayTime As System.Windows.Forms.Label
    Friend WithEvents lblFilePath As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents lblType As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents lblFilename As System.Windows.Forms.Label
    Friend WithEvents lblMovTime As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents lblMovFileSize As System.Windows.Forms.Label
    Friend WithEvents lblMovSize As System.Windows.Forms.Label
    Friend WithEvents lblMovPath As System.Windows.Forms.Label
    Friend WithEvents lblMovType As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents PictureBox2 As System.Windows.Forms.PictureBox
    Friend WithEvents lblMovFile As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents txtSongTitle As System.Windows.Forms.TextBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents TabPage2 As System.Windows.Forms.TabPage
End Class
