Imports System.Reflection
Imports System.Windows.Forms

''' <summary>
''' List jobs through the program's own paths: list files (ListLoad, ListSave, a list dropped on
''' the list view), the list editor (toolbar and frmInput), the list properties (frmListPropaty),
''' the list viewer (frmListView) and how cmdPlay finds a song (#PATH, the settings' search paths).
''' Modal windows are answered by timers, as a user would, while the program waits on them.
''' </summary>
Public Class ListTests
    Implements IDisposable

    Private ReadOnly f As FBPLAY2.frmMain = MainWindow()
    Private ReadOnly dir As String = Path.Combine(Path.GetTempPath(), "fbplay2-list-" & Guid.NewGuid().ToString("N"))
    Private ReadOnly savedPathName() As String = CType(PathName.Clone(), String())
    Private ReadOnly savedFbpPath As String = FBP_PATH
    Private ReadOnly savedPage As Short = frmSetPageNo
    Private ReadOnly savedViewer As String = ListViewerDir
    Private ReadOnly savedList2Max As Short = List2Max
    Private ReadOnly savedList2CmbNo As Short = List2CmbNo
    Private ReadOnly savedOpenPlay As Short = OP_OpenPlay
    Private ReadOnly savedChange As Short = LST_CHANGEFLAG
    Private ReadOnly savedValue As Short = frmValue

    Public Sub New()
        OP_ErrWindow = 1
        cmdStop()
        f.ListClear()
        Directory.CreateDirectory(dir)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        cmdStop()
        f.ListClear()
        OP_ErrWindow = 0
        Array.Copy(savedPathName, PathName, PathName.Length)
        FBP_PATH = savedFbpPath
        frmSetPageNo = savedPage
        ListViewerDir = savedViewer
        List2Max = savedList2Max
        List2CmbNo = savedList2CmbNo
        OP_OpenPlay = savedOpenPlay
        LST_CHANGEFLAG = savedChange
        frmValue = savedValue
        OldFileName = ""
        frmString = ""
        Player().FileName = ""
        Global.FBPLAY2.My.MyProject.Forms.frmMPLAY.MPLAY2.FileName = ""
        Global.FBPLAY2.My.MyProject.Forms.frmMPLAY.Visible = False
        Directory.Delete(dir, True)
    End Sub

    Private Function WriteList(ByVal name As String, ByVal ParamArray lines() As String) As String
        Dim p As String = Path.Combine(dir, name)
        Directory.CreateDirectory(Path.GetDirectoryName(p))
        File.WriteAllLines(p, lines)
        Return p
    End Function

    Private Function Titles() As String()
        Return Enumerable.Range(0, SONGMAX + 1).Select(Function(i) SONGDATA(i).SONGTITLE).ToArray()
    End Function

    Private Function Rows() As String()
        Return f.ListView1.Items.Cast(Of ListViewItem)().Select(Function(r) r.Text).ToArray()
    End Function

    ' Runs act on the first shown window of type T (and of that type name), once it is up
    ' (within 5 s).
    Private Shared Sub WhenShown(Of T As Form)(ByVal act As Action(Of T), Optional ByVal typeName As String = Nothing)
        Dim until As Date = Now.AddSeconds(5)
        Dim tm As New Timer With {.Interval = 100}
        AddHandler tm.Tick,
            Sub()
                Dim w As T = Application.OpenForms.OfType(Of T)().FirstOrDefault(Function(x) x.Visible And (typeName Is Nothing OrElse x.GetType().Name = typeName))
                If w Is Nothing And Now < until Then Exit Sub
                tm.Dispose()
                If w Is Nothing Then Exit Sub
                ' A failed step must not leave the program waiting on the window.
                Try
                    act(w)
                Finally
                    If w.Visible Then w.Close()
                End Try
            End Sub
        tm.Start()
    End Sub

    ' Presses the button with this text on the next message box (within 5 s, else closes it).
    Friend Shared Sub AnswerMessageBox(ByVal button As String)
        Dim until As Date = Now.AddSeconds(5)
        Dim tm As New Timer With {.Interval = 100}
        AddHandler tm.Tick,
            Sub()
                Dim box As Form = Application.OpenForms.Cast(Of Form)().FirstOrDefault(Function(x) x.GetType().Name = "MessageBoxForm")
                Dim b As Button = box?.Controls.OfType(Of Button)().FirstOrDefault(Function(x) x.Text.Replace("&", "") = button)
                If b Is Nothing And Now < until Then Exit Sub
                tm.Dispose()
                If b IsNot Nothing Then b.PerformClick() Else box?.Close()
            End Sub
        tm.Start()
    End Sub

    ' Raises a control's own event (OnDragDrop, OnClick) as Windows Forms does for the user.
    Private Shared Sub Raise(ByVal c As Control, ByVal method As String, ByVal e As EventArgs)
        GetType(Control).GetMethod(method, BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(c, {e})
    End Sub

    Friend Shared Sub DropFile(ByVal c As Control, ByVal file As String)
        Dim data As New DataObject(DataFormats.FileDrop, New String() {file})
        Raise(c, "OnDragDrop", New DragEventArgs(data, 0, 0, 0, DragDropEffects.Copy, DragDropEffects.Copy))
    End Sub

    ' An AVI of no frames but its main header: 2 frames of 0.5 s, w x h.
    Friend Shared Function WriteAvi(ByVal p As String, ByVal w As Integer, ByVal h As Integer) As String
        Directory.CreateDirectory(Path.GetDirectoryName(p))
        Using b As New BinaryWriter(File.Create(p))
            b.Write(Text.Encoding.ASCII.GetBytes("RIFF")) : b.Write(4 + 12 + 64)
            b.Write(Text.Encoding.ASCII.GetBytes("AVI LIST")) : b.Write(4 + 64)
            b.Write(Text.Encoding.ASCII.GetBytes("hdrlavih")) : b.Write(56)
            For Each v As Integer In {500000, 0, 0, 0, 2, 0, 1, 0, w, h, 0, 0, 0, 0}
                b.Write(v)
            Next
        End Using
        Return p
    End Function

    <Fact>
    Public Sub V4FadeTimeWithoutMovieSurvivesLoadSaveAndLoad()
        Dim list As String = WriteList("fade.dat", "#FORMAT_VERSION 4.06",
                                       "OGG,a.ogg,Battle,6,0,1,5,,2", "WAV,b.wav,Town,8,1,0,0")
        Assert.Equal(0S, f.ListLoad(list, 1S, 0S))
        Assert.Equal({2.0, 0.0}, {SONGDATA(0).SONGFADETIME, SONGDATA(1).SONGFADETIME})
        ' As the autosave on exit and the load at the next start do.
        f.ListSave(list, 1S, 0S)
        f.ListClear()
        Assert.Equal(0S, f.ListLoad(list, 1S, 0S))
        Assert.Equal({2.0, 0.0}, {SONGDATA(0).SONGFADETIME, SONGDATA(1).SONGFADETIME})
        Assert.Equal({"", ""}, {SONGDATA(0).SONGMOVIE, SONGDATA(1).SONGMOVIE})
    End Sub

    <Fact>
    Public Sub V4ListWhoseLastLinesAreRejectedLoadsWithoutAJunkRow()
        Dim list As String = WriteList("reject.dat", "#FORMAT_VERSION 4.06",
                                       "WAV,a.wav,Song A,90,1,0,0,,0", "WAV,b.wav,Song B,60,1,0,0,,0",
                                       "WAV,,No file,1,0,0,0,,0", "XYZ,c.wav,Unknown,1,0,0,0,,0")
        Assert.Equal(0S, f.ListLoad(list, 0S, 0S))
        Assert.Equal({"Song A", "Song B"}, Titles())
        Assert.Equal({"Song A", "Song B"}, Rows())
        Assert.StartsWith("Total: 2曲", f.StatusBar1.Text)
    End Sub

    ' Dropped on the list view with "No" to "discard the current list?", each list goes after the
    ' rows already there: 2 + 3 (V3), then 5 + 2 (V4), then 7 + 0 (a V3 list of no songs).
    <Fact>
    Public Sub ListsDroppedOnTheListWithNoAreAddedAfterIt()
        Dim two As String = WriteList("two.dat", "#FORMAT_VERSION 4.06", "#TITLE Two", "WAV,a.wav,A,1,1,0,0,,0", "WAV,b.wav,B,2,1,0,0,,0")
        Dim v3 As String = WriteList("three.plw", "#FORMAT_VERSION 3.36", "#TITLE Three", "#SONGDATA_START",
                                     "SongNo=0", "SongMode=0", "SongFile=c.wav", "SongTitle=C", "SongTime=3",
                                     "SongNo=1", "SongMode=2", "SongFile=d.ogg", "SongTitle=D", "SongTime=4",
                                     "SongNo=2", "SongMode=16", "SongFile=e.mid", "SongTitle=E", "SongTime=5", "#SONGDATA_END=")
        Dim v4 As String = WriteList("four.dat", "#FORMAT_VERSION 4.06", "#TITLE Four", "WAV,f.wav,F,6,1,0,0,,0", "OGG,g.ogg,G,7,0,1,5,,2")
        Dim none As String = WriteList("none.dat", "#FORMAT_VERSION 3.36", "#SONGDATA_START", "#SONGDATA_END=")
        Assert.Equal(0S, f.ListLoad(two, 1S, 0S))
        For Each list As String In {v3, v4, none}
            AnswerMessageBox("No")
            DropFile(f.ListView1, list)
        Next
        Assert.Equal({"A", "B", "C", "D", "E", "F", "G"}, Titles())
        Assert.Equal({"A", "B", "C", "D", "E", "F", "G"}, Rows())
        Assert.Equal({1.0, 2, 3, 4, 5, 6, 7}, Enumerable.Range(0, 7).Select(Function(i) SONGDATA(i).SONGTIME).ToArray())
        Assert.Equal({"a.wav", "g.ogg"}, {SONGDATA(0).SONGFILE, SONGDATA(6).SONGFILE})
        Assert.Equal({MODE_MIDI, MODE_OGG}, {SONGDATA(4).SONGMODE, SONGDATA(6).SONGMODE})
        Assert.Equal(2.0, SONGDATA(6).SONGFADETIME)
        Assert.Equal("Two", PL_GAMETITLE)
        Assert.StartsWith("Total: 7曲", f.StatusBar1.Text)
    End Sub

    ' The editor's movie button stores the chosen file's full path; cmdPlay opens that movie
    ' beside the song and sizes the movie window to it.
    <Fact>
    Public Sub MovieAttachedWithTheEditorsMovieButtonPlaysInTheMovieWindowWithItsSize()
        Dim avi As String = WriteAvi(Path.Combine(dir, "movies", "clip.avi"), 64, 48)
        SongOpen(WriteWave(Path.Combine(dir, "song.wav"), 2), 2)
        f.ListView1.Items(0).Selected = True
        WhenShown(Of frmInput)(
            Sub(dlg)
                AnswerFileDialog(avi)
                dlg.btnMovie.PerformClick()
                dlg.btnOK.PerformClick()
            End Sub)
        f.ToolStripButton6.PerformClick()
        Assert.Equal(avi, SONGDATA(0).SONGMOVIE)
        SONGNO = 0
        cmdPlay()
        Dim mv As frmMPLAY = Global.FBPLAY2.My.MyProject.Forms.frmMPLAY
        Assert.Equal("PLAY", PlayerState)
        Assert.Equal(avi, mv.MPLAY2.FileName)
        Assert.True(mv.Visible And mv.MPLAY2.Visible, "the movie window is not shown")
        Assert.Equal("Screen Size: 64x48", f.lblLoopTime.Text)
    End Sub

    ' The toolbar's new, up, down and delete buttons move SONGDATA with the rows.
    <Fact>
    Public Sub NewUpDownAndDeleteEditTheList()
        f.ListLoad(WriteList("edit.dat", "#FORMAT_VERSION 4.06", "WAV,a.wav,A,1,1,0,0,,0", "WAV,b.wav,B,2,1,0,0,,0", "WAV,c.wav,C,3,1,0,0,,0"), 1S, 0S)
        f.ToolStripSplitButton1.PerformButtonClick()
        Assert.Equal({"A", "B", "C", "no title"}, Rows())
        f.ListView1.Items(3).Selected = True
        f.ToolStripButton3.PerformClick()
        f.ToolStripButton3.PerformClick()
        Assert.Equal({"A", "no title", "B", "C"}, Titles())
        f.ToolStripButton4.PerformClick()
        Assert.Equal({"A", "B", "no title", "C"}, Titles())
        Assert.Equal({"A", "B", "no title", "C"}, Rows())
        AnswerMessageBox("Yes")
        f.ToolStripButton5.PerformClick()
        Assert.Equal({"A", "B", "C"}, Titles())
        Assert.Equal({"A", "B", "C"}, Rows())
        Assert.Equal(3.0, SONGDATA(2).SONGTIME)
        Assert.EndsWith("(*)", f.Text)
    End Sub

    ' Deleting the playing row stops its icon timer too, so the window runs on and 次 plays a row
    ' that is left.
    <Fact>
    Public Sub DeletingThePlayingRowLeavesTheWindowRunningAndNextPlaysARowLeft()
        For Each name As String In {"a", "b", "c"}
            SongOpen(WriteWave(Path.Combine(dir, name & ".wav"), If(name = "b", 60, 2)), 2)
        Next
        SONGNO = 1
        cmdPlay()
        f.ListView1.Items(1).Selected = True
        AnswerMessageBox("Yes")
        f.ToolStripButton5.PerformClick()
        Pump(1200)
        Assert.Equal({"/a.wav", "/c.wav"}, Rows())
        f.btnNext.PerformClick()
        Assert.Equal("PLAY", PlayerState)
        Assert.Equal("/a.wav", NOWSONG.SONGTITLE)
    End Sub

    ' frmInput: Cancel keeps the item; OK with a start past the length is refused with the field
    ' marked; OK with good fields stores them and renames the row.
    <Fact>
    Public Sub ItemPropertiesAreStoredOnOKOnlyWhenTheFieldsAreGood()
        f.ListLoad(WriteList("item.dat", "#FORMAT_VERSION 4.06", "WAV,a.wav,A,90,0,0,0,,0"), 1S, 0S)
        f.ListView1.Items(0).Selected = True
        WhenShown(Of frmInput)(
            Sub(dlg)
                dlg.txtSong.Text = "Cancelled"
                dlg.btnCancel.PerformClick()
            End Sub)
        f.ToolStripButton6.PerformClick()
        Assert.Equal("A", SONGDATA(0).SONGTITLE)

        Dim marked As Drawing.Color
        Dim openAfterBadOK As Boolean
        WhenShown(Of frmInput)(
            Sub(dlg)
                dlg.txtSong.Text = "Renamed"
                dlg.txtStart.Text = "100"
                AnswerMessageBox("OK")
                dlg.btnOK.PerformClick()
                marked = dlg.txtStart.BackColor
                openAfterBadOK = dlg.Visible
                dlg.txtStart.Text = "10"
                dlg.txtFadeTime.Text = "3"
                dlg.btnOK.PerformClick()
            End Sub)
        f.ToolStripButton6.PerformClick()
        Assert.True(openAfterBadOK, "a bad start closed the editor")
        Assert.Equal(Drawing.Color.Yellow, marked)
        Assert.Equal({"Renamed", "a.wav"}, {SONGDATA(0).SONGTITLE, SONGDATA(0).SONGFILE})
        Assert.Equal({10.0, 3.0}, {SONGDATA(0).SONGSTART, SONGDATA(0).SONGFADETIME})
        Assert.Equal("Renamed", f.ListView1.Items(0).Text)
        Assert.EndsWith("(*)", f.Text)
    End Sub

    ' An MP3 item changed to WAVE is checked as a WAVE: a start past the length is refused.
    <Fact>
    Public Sub ItemChangedFromMP3ToWaveRefusesAStartPastTheLength()
        f.ListLoad(WriteList("mp3.dat", "#FORMAT_VERSION 4.06", "WAV2,a.mp3,A,90,0,0,0,,0"), 1S, 0S)
        f.ListView1.Items(0).Selected = True
        WhenShown(Of frmInput)(
            Sub(dlg)
                dlg.ComboBox1.SelectedIndex = 0
                dlg.txtStart.Text = "100"
                AnswerMessageBox("OK")
                dlg.btnOK.PerformClick()
            End Sub)
        f.ToolStripButton6.PerformClick()
        Assert.Equal({CDbl(MODE_WAV2), 0.0}, {CDbl(SONGDATA(0).SONGMODE), SONGDATA(0).SONGSTART})
    End Sub

    ' frmListPropaty (the toolbar's 情報): shows the list's header, refuses a comma, stores on OK.
    <Fact>
    Public Sub ListPropertiesShowTheHeaderAndStoreItOnOK()
        f.ListLoad(WriteList("prop.dat", "#FORMAT_VERSION 4.06", "#TITLE Old", "#MEMO1 m1", "WAV,a.wav,A,1,1,0,0,,0"), 1S, 0S)
        Dim shown As String = ""
        Dim marked As Drawing.Color
        WhenShown(Of frmListPropaty)(
            Sub(dlg)
                shown = dlg.txtListName.Text & "|" & dlg.txtMemo1.Text & "|" & dlg.lblSongTime.Text
                dlg.chkLock.Checked = False
                dlg.txtListName.Text = "New,Title"
                AnswerMessageBox("OK")
                dlg.Button1.PerformClick()
                marked = dlg.txtListName.BackColor
                dlg.txtListName.Text = "New Title"
                dlg.txtPath.Text = "/music;0"
                dlg.chkFlag1.Checked = True
                dlg.Button1.PerformClick()
            End Sub)
        f.ToolStripButton7.PerformClick()
        Assert.StartsWith("Old|m1|Total: 1曲", shown)
        Assert.Equal(Drawing.Color.Yellow, marked)
        Assert.Equal({"New Title", "m1", "/music;0"}, {PL_GAMETITLE, PL_MEMO1, PL_SONGPATH})
        Assert.Equal(1S, PL_PATHFLAG)
        Assert.Equal("FBPLAY - New Title", f.Text)
    End Sub

    ' The list viewer (File menu) scans its folder for lists with a #TITLE, filters them by type,
    ' and loads the chosen one.
    <Fact>
    Public Sub ListViewerScansAFolderFiltersAndLoadsTheChosenList()
        WriteList("lists/alpha.dat", "#FORMAT_VERSION 4.06", "#TITLE Alpha", "WAV,a.wav,A,1,1,0,0,,0", "WAV,b.wav,B,2,1,0,0,,0")
        WriteList("lists/beta.plw", "#FORMAT_VERSION 3.36", "#TITLE Beta", "#SONGDATA_START", "SongNo=0", "SongFile=c.wav", "SongTitle=C")
        WriteList("lists/notes.dat", "#FORMAT_VERSION 4.06", "WAV,d.wav,D,1,1,0,0,,0")
        ListViewerDir = Path.Combine(dir, "lists")
        List2Max = 0
        List2CmbNo = 3
        OP_OpenPlay = 0
        Dim all(), dat() As String
        WhenShown(Of frmListView)(
            Sub(dlg)
                all = dlg.ListView2.Items.Cast(Of ListViewItem)().Select(Function(r) r.Text).ToArray()
                dlg.ComboBox1.SelectedIndex = 2
                dat = dlg.ListView2.Items.Cast(Of ListViewItem)().Select(Function(r) r.Text).ToArray()
                dlg.ListView2.Items(0).Selected = True
                dlg.Button2.PerformClick()
            End Sub)
        f.MenuFile1.PerformClick()
        Assert.Equal({"Alpha", "Beta"}, all)
        Assert.Equal({"Alpha"}, dat)
        Assert.Equal({"A", "B"}, Titles())
        Assert.Equal("Alpha", PL_GAMETITLE)
        Assert.EndsWith("alpha.dat", OldFileName)
        Assert.True(File.Exists(Path.Combine(ListViewerDir, "listtemp.dat")))
    End Sub

    ' The viewer's index (listtemp.dat), read back at the next opening, keeps a title and a memo
    ' with commas whole.
    <Fact>
    Public Sub ListViewerReadsBackTitlesWithCommasFromItsIndex()
        WriteList("lists/comma.dat", "#FORMAT_VERSION 4.06", "#TITLE Alpha, Beta", "#MEMO1 one, two, three, four, five")
        ListViewerDir = Path.Combine(dir, "lists")
        List2CmbNo = 3
        Dim shown() As String = {}
        For Each pass As Integer In {1, 2}
            List2Max = 0
            WhenShown(Of frmListView)(Sub(dlg) shown = dlg.ListView2.Items.Cast(Of ListViewItem)().Select(Function(r) r.Text & "|" & r.SubItems(1).Text).ToArray())
            f.MenuFile1.PerformClick()
        Next
        Assert.Equal({"Alpha, Beta|comma.dat"}, shown)
    End Sub

    ' A folder picked with the folder button whose index came from another build is scanned again.
    <Fact>
    Public Sub ListViewerRebuildsTheIndexOfAPickedFolderFromAnotherBuild()
        WriteList("listdata/alpha.dat", "#FORMAT_VERSION 4.06", "#TITLE Alpha")
        WriteList("listdata/listtemp.dat", "#FBPLAY2 LISTVIEW 0.0.0.0")
        FBP_PATH = dir
        ListViewerDir = Path.Combine(dir, "gone")
        List2Max = 0
        List2CmbNo = 3
        Dim shown() As String = {}
        WhenShown(Of frmListView)(
            Sub(dlg)
                WhenShown(Of Form)(Sub(browser) CType(browser.AcceptButton, Button).PerformClick(), "DialogForm")
                dlg.Button4.PerformClick()
                shown = dlg.ListView2.Items.Cast(Of ListViewItem)().Select(Function(r) r.Text).ToArray()
            End Sub)
        f.MenuFile1.PerformClick()
        Assert.Equal({"Alpha"}, shown)
    End Sub

    ' The viewer's リスト更新 passes over an empty file in the folder.
    <Fact>
    Public Sub ListViewerRefreshPassesOverAnEmptyFile()
        WriteList("lists/alpha.dat", "#FORMAT_VERSION 4.06", "#TITLE Alpha")
        WriteList("lists/empty.dat")
        ListViewerDir = Path.Combine(dir, "lists")
        List2Max = 0
        List2CmbNo = 3
        Dim shown() As String = {}
        WhenShown(Of frmListView)(
            Sub(dlg)
                dlg.Button1.PerformClick()
                shown = dlg.ListView2.Items.Cast(Of ListViewItem)().Select(Function(r) r.Text).ToArray()
            End Sub)
        f.MenuFile1.PerformClick()
        Assert.Equal({"Alpha"}, shown)
    End Sub

    ' A column past the per-column modes is compared in the mode the caller set.
    <Fact>
    Public Sub SorterUsesTheCallersModeForAColumnPastTheColumnModes()
        Dim sorter As New ListViewItemComparer(0, SortOrder.Ascending, ListViewItemComparer.ComparerMode.Integer)
        sorter.ColumnModes = {ListViewItemComparer.ComparerMode.String}
        Dim a As New ListViewItem({"a", "10"}), b As New ListViewItem({"b", "9"})
        sorter.Compare(a, b)
        sorter.Column = 1
        Assert.True(sorter.Compare(a, b) > 0, "10 sorted before 9")
    End Sub

    ' A song named without its folder is found through the list's #PATH (folder;characters to
    ' replace), and through a search path added in the settings (an empty slot opens the folder
    ' browser at the program's folder, taken with OK).
    <Fact>
    Public Sub SongIsFoundThroughTheListsPathAndTheSettingsSearchPaths()
        Dim music As String = Path.Combine(dir, "music")
        Dim a As String = WriteWave(Path.Combine(music, "bgm", "a.wav"), 1)
        f.ListLoad(WriteList("path.dat", "#FORMAT_VERSION 4.06", "#PATH " & music & ";0", "WAV,bgm\a.wav,A,1,1,0,0,,0"), 1S, 0S)
        SONGNO = 0
        cmdPlay()
        Assert.Equal("PLAY", PlayerState)
        Assert.Equal(1.0, Player().Duration, 2)

        cmdStop()
        f.ListClear()
        Dim b As String = WriteWave(Path.Combine(dir, "game", "b.wav"), 2)
        f.ListLoad(WriteList("nopath.dat", "#FORMAT_VERSION 4.06", "WAV,b.wav,B,1,1,0,0,,0"), 1S, 0S)
        FBP_PATH = Path.Combine(dir, "game")
        frmSetPageNo = 3
        WhenShown(Of frmSet)(
            Sub(dlg)
                dlg.pathListBox1.SelectedIndex = 31
                Raise(dlg.pathListBox1, "OnClick", EventArgs.Empty)
                WhenShown(Of Form)(Sub(browser) CType(browser.AcceptButton, Button).PerformClick(), "DialogForm")
                dlg.pathPlusBtn.PerformClick()
                dlg.Button1.PerformClick()
            End Sub)
        f.MenuForm1.PerformClick()
        Assert.Equal(FBP_PATH, PathName(31))
        SONGNO = 0
        cmdPlay()
        Assert.Equal("PLAY", PlayerState)
        Assert.Equal(2.0, Player().Duration, 2)
    End Sub
End Class
