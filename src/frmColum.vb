Public Class frmColum

    Private Sub frmColum_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        If OP_FormTopMost = 1 Then Me.TopMost = True
        If OP_FontName <> "" Then Me.Font = New Font(OP_FontName, 9, FontStyle.Regular)

        ' Column 0 (the title) always shows, so only columns 1 to 4 have a box.
        chkColum1.Checked = OP_ListColum(1).FLAG
        chkColum2.Checked = OP_ListColum(2).FLAG
        chkColum3.Checked = OP_ListColum(3).FLAG
        chkColum4.Checked = OP_ListColum(4).FLAG

        ' OP_ListColumLng: 0 English headers, 1 Japanese headers.
        If OP_ListColumLng = 1 Then
            optLng1.Checked = True
        Else
            optLng0.Checked = True
        End If
    End Sub

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        ' Only the flags change; each column keeps its width.
        OP_ListColum(1).FLAG = chkColum1.Checked
        OP_ListColum(2).FLAG = chkColum2.Checked
        OP_ListColum(3).FLAG = chkColum3.Checked
        OP_ListColum(4).FLAG = chkColum4.Checked

        If optLng1.Checked Then
            OP_ListColumLng = 1
        Else
            OP_ListColumLng = 0
        End If

        ' The caller rebuilds the list columns when it reads OK.
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
    End Sub

End Class
