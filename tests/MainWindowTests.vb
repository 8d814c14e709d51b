Public Class MainWindowTests
    <Fact>
    Public Sub MainWindowIsCreatedAndLoadFillsListDrivesAndDisplay()
        Dim list As String = Path.Combine(Path.GetTempPath(), "fbplay2-mainwindow-test.dat")
        File.WriteAllLines(list, {"#FORMAT_VERSION 4.06", "#TITLE Test", "WAV,a.wav,Song A,90,0,0,0,,0", "MIDI,b.mid,Song B,65,1,0,0,,0"})
        Dim f As FBPLAY2.frmMain = MainWindow()
        Try
            ' Load builds the columns and fills the drive list: AUTO, Directory, then this
            ' machine's drives as the kernel32 stand-in types them.
            Assert.Equal("title", f.ListView1.Columns(0).Name)
            Assert.Equal({"AUTO", "Directory", "/ [HDD]"}, f.DriveListBox.Items.Cast(Of String)().Take(3).ToArray())
            Assert.Equal(0, f.DriveListBox.SelectedIndex)
            ' The display shows the version read from the program and the marks.
            Assert.False(String.IsNullOrEmpty(FBP_VER.MAJOR), "no version read")
            Assert.Equal("DAT", f.lblMark02.Text)
            Assert.StartsWith("Loop: ", f.lblLoop.Text)
            ' A list file fills the list view.
            Assert.Equal(0S, f.ListLoad(list, 1S, 0S))
            Assert.Equal(2, f.ListView1.Items.Count)
            Assert.EndsWith("Song A", f.ListView1.Items(0).Text)
        Finally
            f.ListClear()
            File.Delete(list)
        End Try
    End Sub
End Class
