Imports System.Windows.Forms

''' <summary>
''' The settings dialog (環境設定, frmSet) with its OK (適用) and Cancel buttons, the song-name
''' notice (frmNotice) it turns on, and the settings kept in FBPLAY.INI over a restart (INISave on
''' exit, frmMain_Load with INILoad on start). The dialog is shown modeless so that its buttons can
''' be pressed with PerformClick; OK writes every option back from its controls.
''' </summary>
Public Class SettingsTests
    Implements IDisposable

    Private ReadOnly f As FBPLAY2.frmMain = MainWindow()
    Private ReadOnly dir As String = Path.Combine(Path.GetTempPath(), "fbplay2-set-" & Guid.NewGuid().ToString("N"))
    Private ReadOnly ini As String = Path.Combine(FBP_PATH, "FBPLAY.INI")
    Private ReadOnly savedErr As Short = OP_ErrWindow
    Private ReadOnly savedNotice As Short = OP_NoticeFlag
    Private ReadOnly savedCode As String = PL_CODE
    Private ReadOnly savedPage As Short = frmSetPageNo
    Private ReadOnly savedPaths As String() = CType(PathName.Clone(), String())
    Private ReadOnly savedTemp As String() = CType(tempSet_name.Clone(), String())
    Private ReadOnly savedBalance As Integer = Player().Balance
    Private ReadOnly savedSongNum As Short = OP_ListSongNum
    Private ReadOnly savedMvWindow As Short = OP_MvWindow
    Private ReadOnly savedColors As Drawing.Color() = {OP_FntColor, OP_BkColor}
    Private ReadOnly savedOldFile As String = OldFileName
    Private ReadOnly savedCompact As Drawing.Point = Compact.Location
    Private ReadOnly savedDir As String = Directory.GetCurrentDirectory()

    ' The program's default instances of the compact window and of the notice.
    Private Shared ReadOnly Property Compact As frmMain2
        Get
            Return Global.FBPLAY2.My.MyProject.Forms.frmMain2
        End Get
    End Property
    Private Shared ReadOnly Property Notice As frmNotice
        Get
            Return Global.FBPLAY2.My.MyProject.Forms.frmNotice
        End Get
    End Property

    Public Sub New()
        OP_ErrWindow = 1
        cmdStop()
        f.ListClear()
        Directory.CreateDirectory(dir)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        cmdStop()
        f.ListClear()
        Player().FileName = ""
        ' The notice is put away as a click on it does.
        Notice.Timer1.Enabled = False
        Notice.Opacity = 0
        Notice.Top = 9999 : Notice.Left = 9999
        If OP_FormTopMost = 1 Then MostTop_Check()
        OP_ErrWindow = savedErr
        OP_NoticeFlag = savedNotice
        PL_CODE = savedCode
        frmSetPageNo = savedPage
        PathName = savedPaths
        tempSet_name = savedTemp
        Player().Balance = savedBalance
        OP_ListSongNum = savedSongNum
        OP_MvWindow = savedMvWindow
        OP_FntColor = savedColors(0) : OP_BkColor = savedColors(1)
        f.MenuPlayOp1.Checked = (savedMvWindow = 1)
        OldFileName = savedOldFile
        Compact.Location = savedCompact
        Directory.SetCurrentDirectory(savedDir)
        File.Delete(ini)
        Directory.Delete(dir, True)
    End Sub

    ' Opens 環境設定 on the given page, lets the test set its controls, then presses a button.
    Private Sub InSettings(ByVal page As Short, ByVal work As Action(Of frmSet))
        frmSetPageNo = page
        Using dlg As New frmSet()
            dlg.Show()
            work(dlg)
        End Using
    End Sub

    ' Answers the next dialog shown over 環境設定 by pressing the button that pick finds in it.
    Private Sub PressInNextDialog(ByVal pick As Func(Of Form, Button))
        Dim t As New Timer With {.Interval = 100}
        AddHandler t.Tick,
            Sub()
                For Each dlg As Form In Application.OpenForms
                    Dim button As Button = If(TypeOf dlg Is frmSet, Nothing, pick(dlg))
                    If button IsNot Nothing Then
                        t.Dispose()
                        button.PerformClick()
                        Exit Sub
                    End If
                Next
            End Sub
        t.Start()
    End Sub

    ' A one-song list as the program writes it, without #CODE.
    Private Function OneSongList() As String
        Dim list As String = Path.Combine(dir, "list.dat")
        File.WriteAllLines(list, {"#FORMAT_VERSION 4.06", "#TITLE Notice list",
                                  "WAV," & WriteWave(Path.Combine(dir, "song.wav"), 2) & ",Notice song,2,0,0,0,,0"})
        Return list
    End Function

    <Fact>
    Public Sub NoticeTickedInSettingsShowsTheSongOfAListWithoutCode()
        InSettings(0, Sub(dlg)
                          Assert.True(dlg.GroupBox7.Enabled, "the 曲名通知 group is disabled")
                          dlg.CheckBox9.Checked = True
                          dlg.Button1.PerformClick()
                      End Sub)
        Assert.Equal(1S, OP_NoticeFlag)
        ' A list without #CODE loaded at start leaves PL_CODE unset.
        PL_CODE = Nothing
        Assert.Equal(0S, f.ListLoad(OneSongList(), 1S, 0S))
        cmdPlay()
        Assert.Equal("PLAY", PlayerState)
        Assert.StartsWith("Notice song", Notice.lblSongName.Text)
        Assert.Equal("1/1  (00:02)", Notice.lblSongNo.Text.Substring(0, 12))
        Assert.Equal("Notice list", Notice.lblListTitle.Text)
        Pump(300)
        Assert.True(Notice.Opacity > 0, "the notice did not fade in")
    End Sub

    ' A #CODE in the notice's table takes its picture from FBPGRP.DAT beside the program.
    <Fact>
    Public Sub NoticeOfAListWithAKnownCodeShowsItsPictureAndTheSongPlaysOn()
        OP_NoticeFlag = 1
        Dim list As String = Path.Combine(dir, "ys6.dat")
        File.WriteAllLines(list, {"#FORMAT_VERSION 4.06", "#TITLE Notice list", "#CODE YS6",
                                  "WAV," & WriteWave(Path.Combine(dir, "song.wav"), 2) & ",Notice song,2,0,0,0,,0"})
        Assert.Equal(0S, f.ListLoad(list, 1S, 0S))
        cmdPlay()
        Assert.Equal("PLAY", PlayerState)
        Assert.Equal(New Drawing.Size(64, 64), Notice.pctImage.Image.Size)
    End Sub

    <Fact>
    Public Sub CancelKeepsTheSoundEffectBalance()
        ' balance=3 in FBPLAY.INI.
        Player().Balance = 600
        InSettings(0, Sub(dlg) dlg.Button2.PerformClick())
        Assert.Equal(600, Player().Balance)
    End Sub

    <Fact>
    Public Sub CancelInTheFolderDialogLeavesAnEmptySearchPathSlotEmpty()
        PathName(31) = ""
        InSettings(3, Sub(dlg)
                          dlg.pathListBox1.SelectedIndex = 31
                          ' As a click on the row does.
                          dlg.pathPlusBtn.Enabled = True
                          PressInNextDialog(Function(shown) CType(shown.CancelButton, Button))
                          dlg.pathPlusBtn.PerformClick()
                          dlg.Button1.PerformClick()
                      End Sub)
        Assert.Equal("", PathName(31))
    End Sub

    <Fact>
    Public Sub SongNumbersShowAtOnceForAOneSongList()
        OP_ListSongNum = 0
        f.ListLoad(OneSongList(), 1S, 0S)
        InSettings(2, Sub(dlg)
                          dlg.CheckBox4.Checked = True
                          dlg.Button1.PerformClick()
                      End Sub)
        Assert.Equal("1.Notice song", f.ListView1.Items(0).Text)
    End Sub

    <Fact>
    Public Sub MovieWindowOptionAppliedInSettingsSetsItsMenuMark()
        ' mvwindow=0 in FBPLAY.INI.
        OP_MvWindow = 0
        f.MenuPlayOp1.Checked = False
        For Each auto As Boolean In {True, False}
            InSettings(5, Sub(dlg)
                              dlg.CheckBox8.Checked = auto
                              dlg.Button1.PerformClick()
                          End Sub)
            Assert.Equal(auto, OP_MvWindow = 1)
            Assert.Equal(auto, f.MenuPlayOp1.Checked)
        Next
    End Sub

    ''' <summary>
    ''' 曲名通知 ticked in 環境設定 and 常に手前に表示 from the 表示 menu are written on exit and
    ''' are back after a restart, with both menu marks and the compact window on top.
    ''' </summary>
    <Fact>
    Public Sub NoticeAndAlwaysOnTopAreSavedOnExitAndBackAfterRestart()
        InSettings(0, Sub(dlg)
                          dlg.CheckBox9.Checked = True
                          dlg.Button1.PerformClick()
                      End Sub)
        f.MenuVisual8.PerformClick()
        f.INISave()
        Dim saved As String() = File.ReadAllLines(ini)
        Assert.Contains("notice=1", saved)
        Assert.Contains("topmost=1", saved)
        ' A new process starts with these off.
        OP_NoticeFlag = 0
        MostTop_Check()
        Using restarted As New frmMain()
            restarted.Show()
            Assert.Equal(1S, OP_NoticeFlag)
            Assert.True(restarted.MenuVisual8.Checked, "表示 menu mark")
            Assert.True(restarted.MenuForm6.Checked, "window menu mark")
            Assert.True(Compact.MenuContext3.Checked, "compact window menu mark")
            Assert.True(Compact.TopMost, "compact window not on top")
            restarted.Hide()
        End Using
    End Sub

    <Fact>
    Public Sub CancelPutsBackTheMovieVolumeDraggedWhilePlaying()
        ListTests.WriteAvi(Path.Combine(dir, "clip.avi"), 32, 24)
        File.WriteAllLines(Path.Combine(dir, "movie.dat"), {"#FORMAT_VERSION 4.06", "WAV," & WriteWave(Path.Combine(dir, "song.wav"), 2) & ",Song,2,1,0,0,clip.avi,0"})
        SongOpen(Path.Combine(dir, "movie.dat"), 0)
        Dim volume As Integer = Player().Volume
        InSettings(5, Sub(dlg)
                          dlg.TrackBar2.Value = 50
                          ' As a drag of the bar does.
                          GetType(TrackBar).GetMethod("OnScroll", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(dlg.TrackBar2, {EventArgs.Empty})
                          Assert.NotEqual(volume, Player().Volume)
                          dlg.Button2.PerformClick()
                      End Sub)
        Assert.Equal(volume, Player().Volume)
    End Sub

    <Fact>
    Public Sub ColourTakenAfterAPresetKeepsThePresetsOtherColour()
        For Each fore As Boolean In {True, False}
            OP_FntColor = savedColors(0) : OP_BkColor = savedColors(1)
            InSettings(1, Sub(dlg)
                              ' Preset09: black on light blue.
                              dlg.ComboBox1.SelectedIndex = 9
                              ' Mono's colour dialog has no AcceptButton: its OK is found by its text.
                              PressInNextDialog(Function(shown) shown.Controls.OfType(Of Button)().FirstOrDefault(Function(b) b.Text = "OK"))
                              If fore Then dlg.Button6.PerformClick() Else dlg.Button7.PerformClick()
                              dlg.Button1.PerformClick()
                          End Sub)
            Assert.Equal({Drawing.Color.Black.ToArgb(), Drawing.Color.FromArgb(192, 255, 255).ToArgb()}, {OP_FntColor.ToArgb(), OP_BkColor.ToArgb()})
        Next
    End Sub
End Class
