' Configures the application framework to run a single Windows-authenticated instance with visual
' styles, showing frmMain and exiting when it closes.
Namespace My

    Partial Class MyApplication

        Public Sub New()
            MyBase.New(Global.Microsoft.VisualBasic.ApplicationServices.AuthenticationMode.Windows)
            ' A second launch raises StartupNextInstance in the running instance instead of
            ' starting another process.
            Me.IsSingleInstance = True
            Me.EnableVisualStyles = True
            Me.SaveMySettingsOnExit = False
            Me.ShutdownStyle = Global.Microsoft.VisualBasic.ApplicationServices.ShutdownMode.AfterMainFormCloses
        End Sub

        Protected Overrides Sub OnCreateMainForm()
            Me.MainForm = My.Forms.frmMain
        End Sub
    End Class
End Namespace
