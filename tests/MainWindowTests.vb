Imports System.Windows.Forms

Public Class MainWindowTests
    ' The program reaches its main window through the default instance (frmMain.X everywhere),
    ' so the test uses that same instance. Showing it raises Load.
    <Fact>
    Public Sub MainWindowIsCreatedAndLoadFillsListDrivesAndDisplay()
        Dim cwd As String = Environment.CurrentDirectory
        Dim list As String = Path.Combine(Path.GetTempPath(), "fbplay2-mainwindow-test.dat")
        File.WriteAllLines(list, {"#FORMAT_VERSION 4.06", "#TITLE Test", "WAV,a.wav,Song A,90,0,0,0,,0", "MIDI,b.mid,Song B,65,1,0,0,,0"})
        Dim f As FBPLAY2.frmMain = Global.FBPLAY2.My.MyProject.Forms.frmMain
        Try
            f.Show()
            ' Load builds the columns and fills the drive list (AUTO, Directory, then the drives).
            Assert.Equal("title", f.ListView1.Columns(0).Name)
            Assert.Equal("AUTO", f.DriveListBox.Items(0))
            Assert.Equal("Directory", f.DriveListBox.Items(1))
            Assert.True(f.DriveListBox.Items.Count > 2, "no drive listed")
            Assert.Equal(0, f.DriveListBox.SelectedIndex)
            ' The display shows the version and the marks.
            Assert.False(String.IsNullOrEmpty(FBP_VER.MAJOR), "no version read")
            Assert.Equal("DAT", f.lblMark02.Text)
            Assert.StartsWith("Loop: ", f.lblLoop.Text)
            ' A list file fills the list view.
            Assert.Equal(0S, f.ListLoad(list, 1S, 0S))
            Assert.Equal(2, f.ListView1.Items.Count)
            Assert.EndsWith("Song A", f.ListView1.Items(0).Text)
        Finally
            f.ListClear()
            f.Hide()
            Environment.CurrentDirectory = cwd
            File.Delete(list)
        End Try
    End Sub
End Class
