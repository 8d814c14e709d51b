Public Class frmListPropaty

    Private Sub frmGTitle_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        '曲リスト名
        txtListName.Text = PL_GAMETITLE
        txtMemo1.Text = PL_MEMO1
        txtMemo2.Text = PL_MEMO2
        txtMemo3.Text = PL_MEMO3
        txtCode.Text = PL_CODE
        txtPath.Text = PL_SONGPATH
        chkLock.Checked = True
        chkFlag1.Checked = False
        lblSongTime.Text = GetSongTotal()

        If PL_PATHFLAG = 1 Then
            chkFlag1.Checked = True
        End If


        If OP_FormTopMost = 1 Then
            Me.TopMost = True
        End If

        Me.Font = New System.Drawing.Font(OP_FontName, 9, FontStyle.Regular)

        Exit Sub
    End Sub

    Private Sub CheckBox1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkLock.CheckedChanged
        Select Case chkLock.CheckState
            Case Windows.Forms.CheckState.Unchecked
                txtListName.ReadOnly = False
                txtMemo1.ReadOnly = False
                txtMemo2.ReadOnly = False
                txtMemo3.ReadOnly = False
                txtCode.ReadOnly = False
                txtPath.ReadOnly = False
                chkFlag1.Enabled = True

            Case Windows.Forms.CheckState.Checked
                txtListName.ReadOnly = True
                txtMemo1.ReadOnly = True
                txtMemo2.ReadOnly = True
                txtMemo3.ReadOnly = True
                txtCode.ReadOnly = True
                txtPath.ReadOnly = True
                chkFlag1.Enabled = False

        End Select

    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        '作成するリストのパラメータ編集用
        '「,」これが含まれているとデータを壊すため注意させる

        If InStr(txtListName.Text, ",", CompareMethod.Binary) Then
            txtListName.BackColor = Color.Yellow
            MsgBox("テキストの中に「,」が含まれていると、正常に保存できません", MsgBoxStyle.Exclamation)
            Exit Sub
        End If

        If InStr(txtMemo1.Text, ",", CompareMethod.Binary) Then
            txtMemo1.BackColor = Color.Yellow
            MsgBox("テキストの中に「,」が含まれていると、正常に保存できません", MsgBoxStyle.Exclamation)
            Exit Sub
        End If

        If InStr(txtMemo2.Text, ",", CompareMethod.Binary) Then
            txtMemo2.BackColor = Color.Yellow
            MsgBox("テキストの中に「,」が含まれていると、正常に保存できません", MsgBoxStyle.Exclamation)
            Exit Sub
        End If

        If InStr(txtMemo3.Text, ",", CompareMethod.Binary) Then
            txtMemo3.BackColor = Color.Yellow
            MsgBox("テキストの中に「,」が含まれていると、正常に保存できません", MsgBoxStyle.Exclamation)
            Exit Sub
        End If

        If InStr(txtCode.Text, ",", CompareMethod.Binary) Then
            txtCode.BackColor = Color.Yellow
            MsgBox("テキストの中に「,」が含まれていると、正常に保存できません", MsgBoxStyle.Exclamation)
            Exit Sub
        End If

        If InStr(txtPath.Text, ",", CompareMethod.Binary) Then
            txtPath.BackColor = Color.Yellow
            MsgBox("テキストの中に「,」が含まれていると、正常に保存できません", MsgBoxStyle.Exclamation)
            Exit Sub
        End If

        '曲リスト名のプロパティパラメータへ格納
        PL_GAMETITLE = txtListName.Text
        PL_MEMO1 = txtMemo1.Text
        PL_MEMO2 = txtMemo2.Text
        PL_MEMO3 = txtMemo3.Text
        PL_CODE = txtCode.Text
        PL_SONGPATH = txtPath.Text

        If chkFlag1.Checked = True Then
            PL_PATHFLAG = 1
        Else
            PL_PATHFLAG = 0
        End If

        '見た目の変更
        frmMain.Text = "FBPLAY - " & PL_GAMETITLE

        LST_CHANGEFLAG = 255

        Close()

        Exit Sub

    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click

        Close()

    End Sub

End Class
