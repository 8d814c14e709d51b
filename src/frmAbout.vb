Public Class frmAbout

    Private Sub frmAbout_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        If OP_FormTopMost = 1 Then Me.TopMost = True
        ' The version is the one frmMain_Load read into FBP_VER, in the same form as the title
        ' line and the debug log.
        lblVersion.Text = "Version " & FBP_VER.MAJOR & "." & FBP_VER.MINOR & "." & FBP_VER.BUILD & "." & FBP_VER.REVISON
    End Sub

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        Me.Close()
    End Sub

End Class
