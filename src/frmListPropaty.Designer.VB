<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmListPropaty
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
        Me.Label1 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.txtListName = New System.Windows.Forms.TextBox
        Me.txtMemo1 = New System.Windows.Forms.TextBox
        Me.txtMemo2 = New System.Windows.Forms.TextBox
        Me.txtMemo3 = New System.Windows.Forms.TextBox
        Me.chkLock = New System.Windows.Forms.CheckBox
        Me.Button1 = New System.Windows.Forms.Button
        Me.Button2 = New System.Windows.Forms.Button
        Me.chkFlag1 = New System.Windows.Forms.CheckBox
        Me.Label5 = New System.Windows.Forms.Label
        Me.txtCode = New System.Windows.Forms.TextBox
        Me.txtPath = New System.Windows.Forms.TextBox
        Me.lblSongTime = New System.Windows.Forms.Label
        Me.Label6 = New System.Windows.Forms.Label
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.Label1.Location = New System.Drawing.Point(13, 8)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(41, 12)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "リスト名"
        '
        'Label2
        '
        Me.Label2.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.Label2.Location = New System.Drawing.Point(14, 52)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(44, 12)
        Me.Label2.TabIndex = 1
        Me.Label2.Text = "メモ１"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label3
        '
        Me.Label3.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.Label3.Location = New System.Drawing.Point(12, 76)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(46, 12)
        Me.Label3.TabIndex = 2
        Me.Label3.Text = "メモ２"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label4
        '
        Me.Label4.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.Label4.Location = New System.Drawing.Point(12, 100)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(46, 12)
        Me.Label4.TabIndex = 3
        Me.Label4.Text = "メモ３"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtListName
        '
        Me.txtListName.Location = New System.Drawing.Point(10, 24)
        Me.txtListName.Name = "txtListName"
        Me.txtListName.Size = New System.Drawing.Size(414, 19)
        Me.txtListName.TabIndex = 2
        Me.ToolTip1.SetToolTip(Me.txtListName, "曲リストの名前を記述します。" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "この" & _
                "名前は、リストウィンドウに表示されます")
        '
        'txtMemo1
        '
        Me.txtMemo1.Location = New System.Drawing.Point(64, 49)
        Me.txtMemo1.Name = "txtMemo1"
        Me.txtMemo1.Size = New System.Drawing.Size(360, 19)
        Me.txtMemo1.TabIndex = 3
        Me.ToolTip1.SetToolTip(Me.txtMemo1, "主に曲のデータ形式等を記述します")
        '
        'txtMemo2
        '
        Me.txtMemo2.Location = New System.Drawing.Point(64, 73)
        Me.txtMemo2.Name = "txtMemo2"
        Me.txtMemo2.Size = New System.Drawing.Size(360, 19)
        Me.txtMemo2.TabIndex = 4
        Me.ToolTip1.SetToolTip(Me.txtMemo2, "主に作曲者の名前を記述します")
        '
        'txtMemo3
        '
        Me.txtMemo3.Location = New System.Drawing.Point(64, 97)
        Me.txtMemo3.Name = "txtMemo3"
        Me.txtMemo3.Size = New System.Drawing.Size(360, 19)
        Me.txtMemo3.TabIndex = 5
        Me.ToolTip1.SetToolTip(Me.txtMemo3, "主に曲リストの作成者の名前を記述します")
        '
        'chkLock
        '
        Me.chkLock.AutoSize = True
        Me.chkLock.Checked = True
        Me.chkLock.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkLock.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.chkLock.Location = New System.Drawing.Point(316, 3)
        Me.chkLock.Name = "chkLock"
        Me.chkLock.Size = New System.Drawing.Size(88, 17)
        Me.chkLock.TabIndex = 1
        Me.chkLock.Text = "設定のロック"
        Me.ToolTip1.SetToolTip(Me.chkLock, "ロックを解除すると、設定の変更ができるようになります")
        '
        'Button1
        '
        Me.Button1.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.Button1.Location = New System.Drawing.Point(117, 202)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(80, 28)
        Me.Button1.TabIndex = 6
        Me.Button1.Text = "OK"
        '
        'Button2
        '
        Me.Button2.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.Button2.Location = New System.Drawing.Point(237, 202)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(80, 28)
        Me.Button2.TabIndex = 7
        Me.Button2.Text = "キャンセル"
        '
        'chkFlag1
        '
        Me.chkFlag1.AutoSize = True
        Me.chkFlag1.Enabled = False
        Me.chkFlag1.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.chkFlag1.Location = New System.Drawing.Point(210, 123)
        Me.chkFlag1.Name = "chkFlag1"
        Me.chkFlag1.Size = New System.Drawing.Size(195, 17)
        Me.chkFlag1.TabIndex = 8
        Me.chkFlag1.Text = "フラグ１（現在この設定は無効です）"
        Me.ToolTip1.SetToolTip(Me.chkFlag1, "現在、この項目は無効です。設定の必要はありません")
        '
        'Label5
        '
        Me.Label5.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.Label5.Location = New System.Drawing.Point(14, 124)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(44, 12)
        Me.Label5.TabIndex = 9
        Me.Label5.Text = "コード名"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtCode
        '
        Me.txtCode.Location = New System.Drawing.Point(64, 121)
        Me.txtCode.Name = "txtCode"
        Me.txtCode.Size = New System.Drawing.Size(106, 19)
        Me.txtCode.TabIndex = 10
        Me.ToolTip1.SetToolTip(Me.txtCode, "コード名を記述します（曲名通知機能で使用）")
        '
        'txtPath
        '
        Me.txtPath.Location = New System.Drawing.Point(64, 146)
        Me.txtPath.Name = "txtPath"
        Me.txtPath.Size = New System.Drawing.Size(360, 19)
        Me.txtPath.TabIndex = 12
        Me.ToolTip1.SetToolTip(Me.txtPath, "再生時に代用するパスを設定します。" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "パス名、削除文字数の順で「;」（半角のセミコロ" & _
                "ン）で区切ってください。" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "パスは４つまで指定できます")
        '
        'lblSongTime
        '
        Me.lblSongTime.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblSongTime.Location = New System.Drawing.Point(10, 174)
        Me.lblSongTime.Name = "lblSongTime"
        Me.lblSongTime.Size = New System.Drawing.Size(410, 20)
        Me.lblSongTime.TabIndex = 11
        Me.lblSongTime.Text = "Total: 00曲"
        Me.lblSongTime.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label6
        '
        Me.Label6.Location = New System.Drawing.Point(5, 149)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(53, 12)
        Me.Label6.TabIndex = 13
        Me.Label6.Text = "代用パス"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'frmListPropaty
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 12)
        Me.ClientSize = New System.Drawing.Size(436, 234)
        Me.Controls.Add(Me.txtPath)
        Me.Controls.Add(Me.lblSongTime)
        Me.Controls.Add(Me.txtCode)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.chkFlag1)
        Me.Controls.Add(Me.Button2)
        Me.Controls.Add(Me.Button1)
        Me.Controls.Add(Me.chkLock)
        Me.Controls.Add(Me.txtMemo3)
        Me.Controls.Add(Me.txtMemo2)
        Me.Controls.Add(Me.txtMemo1)
        Me.Controls.Add(Me.txtListName)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.Label6)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmListPropaty"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "リストのプロパティ"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents txtListName As System.Windows.Forms.TextBox
    Friend WithEvents txtMemo1 As System.Windows.Forms.TextBox
    Friend WithEvents txtMemo2 As System.Windows.Forms.TextBox
    Friend WithEvents txtMemo3 As System.Windows.Forms.TextBox
    Friend WithEvents chkLock As System.Windows.Forms.CheckBox
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents chkFlag1 As System.Windows.Forms.CheckBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents txtCode As System.Windows.Forms.TextBox
    Friend WithEvents txtPath As System.Windows.Forms.TextBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents lblSongTime As System.Windows.Forms.Label
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
End Class
