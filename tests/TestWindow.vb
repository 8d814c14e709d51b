Friend Module TestWindow
    ' The program reaches its windows through their default instances (frmMain.X everywhere), so
    ' the tests use the same instance. Showing it the first time raises its Load.
    Friend Function MainWindow() As FBPLAY2.frmMain
        Dim f As FBPLAY2.frmMain = Global.FBPLAY2.My.MyProject.Forms.frmMain
        f.Show()
        Return f
    End Function
End Module
