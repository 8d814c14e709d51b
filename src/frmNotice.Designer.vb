<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmNotice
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
        Me.components = New System.ComponentModel.Container()
        Me.lblSongNo = New System.Windows.Forms.Label()
        Me.lblSongName = New System.Windows.Forms.Label()
        Me.lblMemo = New System.Windows.Forms.Label()
        Me.lblListTitle = New System.Windows.Forms.Label()
        Me.pctImage = New System.Windows.Forms.PictureBox()
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        CType(Me.pctImage, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'lblSongNo
        '
        Me.lblSongNo.AutoSize = True
        Me.lblSongNo.BackColor = System.Drawing.Color.Transparent
        Me.lblSongNo.CausesValidation = False
        Me.lblSongNo.Location = New System.Drawing.Point(80, 6)
        Me.lblSongNo.Name = "lblSongNo"
        Me.lblSongNo.Size = New System.Drawing.Size(44, 12)
        Me.lblSongNo.TabIndex = 0
        Me.lblSongNo.Text = "SongNo"
        Me.lblSongNo.UseMnemonic = False
        '
        'lblSongName
        '
        Me.lblSongName.AutoSize = True
        Me.lblSongName.BackColor = System.Drawing.Color.Transparent
        Me.lblSongName.CausesValidation = False
        Me.lblSongName.Location = New System.Drawing.Point(80, 18)
        Me.lblSongName.Name = "lblSongName"
        Me.lblSongName.Size = New System.Drawing.Size(71, 12)
        Me.lblSongName.TabIndex = 1
        Me.lblSongName.Text = "lblSongName"
        Me.lblSongName.UseMnemonic = False
        '
        'lblMemo
        '
        Me.lblMemo.AutoSize = True
        Me.lblMemo.BackColor = System.Drawing.Color.Transparent
        Me.lblMemo.CausesValidation = False
        Me.lblMemo.Location = New System.Drawing.Point(80, 36)
        Me.lblMemo.Name = "lblMemo"
        Me.lblMemo.Size = New System.Drawing.Size(47, 12)
        Me.lblMemo.TabIndex = 2
        Me.lblMemo.Text = "lblMemo"
        Me.lblMemo.UseMnemonic = False
        '
        'lblListTitle
        '
        Me.lblListTitle.AutoSize = True
        Me.lblListTitle.BackColor = System.Drawing.Color.Transparent
        Me.lblListTitle.CausesValidation = False
        Me.lblListTitle.Location = New System.Drawing.Point(80, 48)
        Me.lblListTitle.Name = "lblListTitle"
        Me.lblListTitle.Size = New System.Drawing.Size(59, 12)
        Me.lblListTitle.TabIndex = 3
        Me.lblListTitle.Text = "lblListTitle"
        Me.lblListTitle.UseMnemonic = False
        '
        'pctImage
        '
        Me.pctImage.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pctImage.Location = New System.Drawing.Point(10, 1)
        Me.pctImage.Name = "pctImage"
        Me.pctImage.Size = New System.Drawing.Size(64, 64)
        Me.pctImage.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.pctImage.TabIndex = 4
        Me.pctImage.TabStop = False
        '
        'Timer1
        '
        Me.Timer1.Interval = 50
        '
        'frmNotice
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.AutoValidate = System.Windows.Forms.AutoValidate.Disable
        Me.ClientSize = New System.Drawing.Size(274, 69)
        Me.ControlBox = False
        Me.Controls.Add(Me.pctImage)
        Me.Controls.Add(Me.lblListTitle)
        Me.Controls.Add(Me.lblMemo)
        Me.Controls.Add(Me.lblSongName)
        Me.Controls.Add(Me.lblSongNo)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Location = New System.Drawing.Point(9999, 9999)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmNotice"
        Me.Opacity = 0
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.TopMost = True
        CType(Me.pctImage, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lblSongNo As System.Windows.Forms.Label
    Friend WithEvents lblSongName As System.Windows.Forms.Label
    Friend WithEvents lblMemo As System.Windows.Forms.Label
    Friend WithEvents lblListTitle As System.Windows.Forms.Label
    Friend WithEvents pctImage As System.Windows.Forms.PictureBox
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
End Class
