<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmColum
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
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.lblColum0 = New System.Windows.Forms.Label()
        Me.chkColum1 = New System.Windows.Forms.CheckBox()
        Me.chkColum2 = New System.Windows.Forms.CheckBox()
        Me.chkColum3 = New System.Windows.Forms.CheckBox()
        Me.chkColum4 = New System.Windows.Forms.CheckBox()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.optLng0 = New System.Windows.Forms.RadioButton()
        Me.optLng1 = New System.Windows.Forms.RadioButton()
        Me.btnOK = New System.Windows.Forms.Button()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.SuspendLayout()
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.lblColum0)
        Me.GroupBox1.Controls.Add(Me.chkColum1)
        Me.GroupBox1.Controls.Add(Me.chkColum2)
        Me.GroupBox1.Controls.Add(Me.chkColum3)
        Me.GroupBox1.Controls.Add(Me.chkColum4)
        Me.GroupBox1.Location = New System.Drawing.Point(8, 8)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(240, 136)
        Me.GroupBox1.TabIndex = 0
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "表示するカラム"
        '
        'lblColum0
        '
        Me.lblColum0.AutoSize = True
        Me.lblColum0.Location = New System.Drawing.Point(14, 20)
        Me.lblColum0.Name = "lblColum0"
        Me.lblColum0.Size = New System.Drawing.Size(125, 12)
        Me.lblColum0.TabIndex = 0
        Me.lblColum0.Text = "曲名は常に表示されます"
        '
        'chkColum1
        '
        Me.chkColum1.AutoSize = True
        Me.chkColum1.Location = New System.Drawing.Point(16, 42)
        Me.chkColum1.Name = "chkColum1"
        Me.chkColum1.Size = New System.Drawing.Size(48, 16)
        Me.chkColum1.TabIndex = 1
        Me.chkColum1.Text = "形式"
        Me.chkColum1.UseVisualStyleBackColor = True
        '
        'chkColum2
        '
        Me.chkColum2.AutoSize = True
        Me.chkColum2.Location = New System.Drawing.Point(16, 64)
        Me.chkColum2.Name = "chkColum2"
        Me.chkColum2.Size = New System.Drawing.Size(72, 16)
        Me.chkColum2.TabIndex = 2
        Me.chkColum2.Text = "ファイル名"
        Me.chkColum2.UseVisualStyleBackColor = True
        '
        'chkColum3
        '
        Me.chkColum3.AutoSize = True
        Me.chkColum3.Location = New System.Drawing.Point(16, 86)
        Me.chkColum3.Name = "chkColum3"
        Me.chkColum3.Size = New System.Drawing.Size(55, 16)
        Me.chkColum3.TabIndex = 3
        Me.chkColum3.Text = "タイム"
        Me.chkColum3.UseVisualStyleBackColor = True
        '
        'chkColum4
        '
        Me.chkColum4.AutoSize = True
        Me.chkColum4.Location = New System.Drawing.Point(16, 108)
        Me.chkColum4.Name = "chkColum4"
        Me.chkColum4.Size = New System.Drawing.Size(151, 16)
        Me.chkColum4.TabIndex = 4
        Me.chkColum4.Text = "ループ／ムービーの表示"
        Me.chkColum4.UseVisualStyleBackColor = True
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.optLng0)
        Me.GroupBox2.Controls.Add(Me.optLng1)
        Me.GroupBox2.Location = New System.Drawing.Point(8, 152)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(240, 48)
        Me.GroupBox2.TabIndex = 1
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "見出しの表示"
        '
        'optLng0
        '
        Me.optLng0.AutoSize = True
        Me.optLng0.Location = New System.Drawing.Point(16, 20)
        Me.optLng0.Name = "optLng0"
        Me.optLng0.Size = New System.Drawing.Size(47, 16)
        Me.optLng0.TabIndex = 0
        Me.optLng0.TabStop = True
        Me.optLng0.Text = "英語"
        Me.optLng0.UseVisualStyleBackColor = True
        '
        'optLng1
        '
        Me.optLng1.AutoSize = True
        Me.optLng1.Location = New System.Drawing.Point(120, 20)
        Me.optLng1.Name = "optLng1"
        Me.optLng1.Size = New System.Drawing.Size(59, 16)
        Me.optLng1.TabIndex = 1
        Me.optLng1.TabStop = True
        Me.optLng1.Text = "日本語"
        Me.optLng1.UseVisualStyleBackColor = True
        '
        'btnOK
        '
        Me.btnOK.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnOK.Location = New System.Drawing.Point(32, 210)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(88, 24)
        Me.btnOK.TabIndex = 2
        Me.btnOK.Text = "OK"
        '
        'btnCancel
        '
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnCancel.Location = New System.Drawing.Point(136, 210)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(88, 24)
        Me.btnCancel.TabIndex = 3
        Me.btnCancel.Text = "キャンセル"
        '
        'frmColum
        '
        Me.AcceptButton = Me.btnOK
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.btnCancel
        Me.ClientSize = New System.Drawing.Size(256, 244)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.GroupBox1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmColum"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "リストのカラム設定"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents lblColum0 As System.Windows.Forms.Label
    Friend WithEvents chkColum1 As System.Windows.Forms.CheckBox
    Friend WithEvents chkColum2 As System.Windows.Forms.CheckBox
    Friend WithEvents chkColum3 As System.Windows.Forms.CheckBox
    Friend WithEvents chkColum4 As System.Windows.Forms.CheckBox
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents optLng0 As System.Windows.Forms.RadioButton
    Friend WithEvents optLng1 As System.Windows.Forms.RadioButton
    Friend WithEvents btnOK As System.Windows.Forms.Button
    Friend WithEvents btnCancel As System.Windows.Forms.Button
End Class
