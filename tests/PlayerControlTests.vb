Imports System.Reflection
Imports System.Windows.Forms

''' <summary>
''' The player's controls as a user works them: the seek handle, the buttons, the time display,
''' the play modes at a song's end (Timer1 pumped), the volume bars, mute and the compact window.
''' Songs are short silent WAVE files written by the tests, played by the media player stand-in.
''' </summary>
Public Class PlayerControlTests
    Implements IDisposable

    Private ReadOnly f As FBPLAY2.frmMain = MainWindow()
    Private ReadOnly f2 As FBPLAY2.frmMain2 = Global.FBPLAY2.My.MyProject.Forms.frmMain2
    Private ReadOnly dir As String = Path.Combine(Path.GetTempPath(), "fbplay2-control-" & Guid.NewGuid().ToString("N"))
    Private ReadOnly saved As Object() = {LOOP_MODE, LOOP_FLAG, OP_ModeStop, OP_timeFlag, OP_MidiEng, SYS_MIDIMODE, OP_SeekMode, SYS_MUTE, f.HScrollBar1.Value}

    ' The MIDI-out stand-in writes each message to standard error; the MIDI test sends it to
    ' /dev/null until Dispose has stopped the song.
    Private Declare Function dup Lib "libc" (ByVal fd As Integer) As Integer
    Private Declare Function dup2 Lib "libc" (ByVal fd As Integer, ByVal fd2 As Integer) As Integer
    Private stderr As Integer = -1

    Public Sub New()
        OP_ErrWindow = 1
        cmdStop()
        f.ListClear()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        cmdStop()
        If stderr >= 0 Then dup2(stderr, 2)
        f.ListClear()
        Player().FileName = ""
        f.Visible = True
        f2.Visible = False
        SYS_CompactMode = 0
        f.Timer2.Interval = 100
        ' The menus that changed a setting put it back the same way.
        If LOOP_FLAG <> CInt(saved(1)) Then f.MenuOption6.PerformClick()
        If OP_ModeStop <> CShort(saved(2)) Then f.MenuSubOption1.PerformClick()
        If OP_SeekMode <> CShort(saved(6)) Then f.MenuPlayOp2_5.PerformClick()
        If SYS_MUTE <> CShort(saved(7)) Then f.btnMute.PerformClick()
        Dim timeMenus As ToolStripMenuItem() = {f.MenuVisual5, f.MenuVisual6, f.MenuVisual7}
        timeMenus(CShort(saved(3))).PerformClick()
        Dim modeMenus As ToolStripMenuItem() = {f.MenuOption2, f.MenuOption3, f.MenuOption4, f.MenuOption5}
        modeMenus(CShort(saved(0))).PerformClick()
        OP_MidiEng = CShort(saved(4))
        SYS_MIDIMODE = CShort(saved(5))
        f.HScrollBar1.Value = CInt(saved(8))
        f2.HScrollBar1.Value = CInt(saved(8))
        VolumeSet(0)
        OP_ErrWindow = 0
        If Directory.Exists(dir) Then Directory.Delete(dir, True)
    End Sub

    ' Adds a WAVE song a given number of seconds long for each name, without playing.
    Private Sub AddSongs(ByVal seconds As Double, ParamArray names As String())
        For Each name As String In names
            SongOpen(WriteWave(Path.Combine(dir, name & ".wav"), seconds), 2)
        Next
    End Sub

    Private Sub PlaySong(ByVal no As Short)
        SONGNO = no
        cmdPlay()
        Assert.Equal("PLAY", PlayerState)
    End Sub

    ' Lets the program's timers run until done is true, for at most a few seconds.
    Private Shared Function PumpUntil(ByVal done As Func(Of Boolean)) As Boolean
        Dim until As Date = Now.AddSeconds(4)
        Do Until done() OrElse Now > until
            Pump(10)
        Loop
        Return done()
    End Function

    ' Raises a control's own mouse event (OnMouseDown, OnMouseMove, OnMouseUp), as a click does.
    Friend Shared Sub Mouse(ByVal c As Control, ByVal name As String, ByVal x As Integer, ByVal y As Integer)
        GetType(Control).GetMethod(name, BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(c, {New MouseEventArgs(MouseButtons.Left, 1, x, y, 0)})
    End Sub

    ' A click on a scroll bar's right arrow.
    Private Shared Sub ClickRightArrow(ByVal bar As HScrollBar)
        Mouse(bar, "OnMouseDown", bar.Width - 3, bar.Height \ 2)
        Mouse(bar, "OnMouseUp", bar.Width - 3, bar.Height \ 2)
    End Sub

    ' Drags the seek handle by its middle so that its left edge lands at newLeft, as Mono delivers
    ' a drag: the press captures the mouse for the handle, then the pointer really moves, and its
    ' motion reaches the handle through the X server.
    Private Sub DragHandle(ByVal newLeft As Integer)
        Dim h As PictureBox = f.picSeek1
        Dim grab As New Drawing.Point(h.Width \ 2, h.Height \ 2)
        Cursor.Position = h.PointToScreen(grab)
        Pump(100)
        h.Capture = True
        Mouse(h, "OnMouseDown", grab.X, grab.Y)
        Cursor.Position = h.PointToScreen(New Drawing.Point(grab.X + newLeft - h.Left, grab.Y))
        Pump(200)
        h.Capture = False
        Mouse(h, "OnMouseUp", grab.X + newLeft - h.Left, grab.Y)
    End Sub

    '----- the seek handle -----

    <Fact>
    Public Sub DraggingTheSeekHandleToTheMiddleSeeksToTheMiddleOfTheSong()
        AddSongs(4, "song")
        PlaySong(0)
        ' From a quarter in, as a handle well away from the bar's left end shows the place best.
        WAVE_Seek(1)
        Assert.True(PumpUntil(Function() f.picSeek1.Left > 100))
        DragHandle(4 + 206)
        Assert.InRange(f.picSeek1.Left, 208, 216)
        Assert.Equal("PLAY", PlayerState)
        Assert.InRange(Player().CurrentPosition, 2.0, 2.4)
    End Sub

    <Fact>
    Public Sub MidiOnTheBuiltInEnginePlaysOnFromWhereTheHandleIsDropped()
        Directory.CreateDirectory(dir)
        Dim mid As String = Path.Combine(dir, "tune.mid")
        ' A note 7680 ticks (8 s) long.
        File.WriteAllBytes(mid, NativeTests.Smf(0, &H90, &H3C, &H64, &HBC, 0, &H80, &H3C, 0))
        stderr = dup(2)
        Using null As New FileStream("/dev/null", FileMode.Open, FileAccess.Write)
            dup2(CInt(null.SafeFileHandle.DangerousGetHandle()), 2)
        End Using
        OP_MidiEng = 1
        f.MenuPlayOp2_5.PerformClick()
        Assert.Equal(1S, OP_SeekMode)
        SongOpen(mid, 0)
        Assert.Equal(8.0, NOWSONG.SONGTIME, 1)
        Assert.True(PumpUntil(Function() VBMIDI_Time > 200))
        DragHandle(4 + 206)
        Assert.True(PumpUntil(Function() (VBMIDI_Status And vsSEEK) = 0))
        Dim time As Long = VBMIDI_Time
        Assert.InRange(time, 3900, 4300)
        Pump(300)
        Assert.Equal(vsPLAY, VBMIDI_Status)
        Assert.Equal("PLAY", PlayerState)
        Assert.True(VBMIDI_Time > time + 100, "the song did not go on after the seek")
    End Sub

    <Fact>
    Public Sub StopButtonLeavesTheSeekBarDisabled()
        AddSongs(3, "song")
        PlaySong(0)
        Assert.True(f.picSeekBar.Enabled)
        f.btnStop.PerformClick()
        Assert.False(f.picSeekBar.Enabled)
    End Sub

    <Fact>
    Public Sub LoopMarkerOfAWaveWithAStartButNoEndRunsToTheSongsEnd()
        ' song.POS beside the WAVE holds its loop start and end in samples: 1 s and none.
        Directory.CreateDirectory(dir)
        File.WriteAllBytes(Path.Combine(dir, "song.POS"), BitConverter.GetBytes(22050).Concat(BitConverter.GetBytes(0)).ToArray())
        AddSongs(4, "song")
        PlaySong(0)
        Assert.True(f.picSeekLoop.Visible)
        Assert.Equal({114, 309}, {f.picSeekLoop.Left, f.picSeekLoop.Width})
    End Sub

    '----- the buttons -----

    <Fact>
    Public Sub PauseButtonHoldsThePlaceAndGoesOnFromItWhenPressedAgain()
        AddSongs(3, "song")
        PlaySong(0)
        f.btnPause.PerformClick()
        Assert.Equal("PAUSE", PlayerState)
        Dim place As Double = Player().CurrentPosition
        Pump(300)
        Assert.Equal(place, Player().CurrentPosition)
        f.btnPause.PerformClick()
        Assert.Equal("PLAY", PlayerState)
        Pump(300)
        Assert.True(Player().CurrentPosition > place + 0.2, "the song did not go on")
    End Sub

    <Fact>
    Public Sub StopButtonStopsTheSongAndClearsTheTime()
        AddSongs(3, "song")
        PlaySong(0)
        Pump(300)
        f.btnStop.PerformClick()
        Assert.Equal("STOP", PlayerState)
        Assert.Equal(MediaPlayer.MPPlayStateConstants.mpStopped, Player().PlayState)
        Pump(200)
        Assert.Equal("00:00.00", f.lblTime.Text & f.lblTimeMin.Text)
    End Sub

    <Fact>
    Public Sub NextAndPrevButtonsPlayTheNextAndThePreviousSong()
        AddSongs(3, "a", "b", "c")
        PlaySong(1)
        f.btnNext.PerformClick()
        Assert.Equal(2S, SONGNO)
        Assert.Equal("/c.wav", NOWSONG.SONGTITLE)
        f.btnPrev.PerformClick()
        f.btnPrev.PerformClick()
        Assert.Equal(0S, SONGNO)
        Assert.Equal("/a.wav", NOWSONG.SONGTITLE)
        Assert.Equal("PLAY", PlayerState)
    End Sub

    <Fact>
    Public Sub FfAndRrButtonsMoveTheSongOnAndBackBy5Seconds()
        AddSongs(8, "song")
        PlaySong(0)
        f.btnFF.PerformClick()
        Assert.InRange(Player().CurrentPosition, 5.0, 5.3)
        f.btnRR.PerformClick()
        Assert.InRange(Player().CurrentPosition, 0.0, 0.3)
    End Sub

    <Fact>
    Public Sub FadeButtonLowersTheVolumeThenStops()
        AddSongs(4, "song")
        PlaySong(0)
        Dim volume As Integer = Player().Volume
        ' The fade runs for 51 ticks of Timer2; shorter ticks keep the test short.
        f.Timer2.Interval = 20
        f.btnFade.PerformClick()
        Assert.Equal("FADE", PlayerState)
        Assert.True(PumpUntil(Function() Player().Volume < volume - 1000))
        Assert.True(PumpUntil(Function() PlayerState = "STOP"))
        Assert.Equal(volume, Player().Volume)
    End Sub

    '----- the time display -----

    <Fact>
    Public Sub RemainingTimeShowsTheTimeLeftWithItsHundredths()
        f.MenuVisual7.PerformClick()
        Assert.Equal(2S, OP_timeFlag)
        ' Loop on, and the song has no loop end: it ends after its whole length.
        AddSongs(4, "song")
        PlaySong(0)
        f.btnPause.PerformClick()
        Player().CurrentPosition = 1.25
        Pump(300)
        Assert.Equal("-00:02", f.lblTime.Text)
        Assert.Equal(".75", f.lblTimeMin.Text)
    End Sub

    <Fact>
    Public Sub SongTimeJustUnderAMinuteShowsUnderAMinute()
        Assert.Equal("00:59", CnvTime(59.6))
    End Sub

    <Fact>
    Public Sub TotalTimeJustUnderAnHourShowsUnderAnHour()
        Assert.Equal("59:59", Module1.CnvTime2(3599.6))
    End Sub

    '----- the play modes at a song's end -----

    <Fact>
    Public Sub AtItsEndASongStopsInSingleModeAndPlaysAgainInRepeatMode()
        f.MenuOption6.PerformClick()
        Assert.Equal(0, LOOP_FLAG)
        AddSongs(2, "a", "b")
        f.MenuOption2.PerformClick()
        PlaySong(0)
        WAVE_Seek(1)
        Assert.True(PumpUntil(Function() PlayerState = "STOP"))
        f.MenuOption3.PerformClick()
        PlaySong(0)
        WAVE_Seek(1)
        Assert.True(PumpUntil(Function() Player().CurrentPosition < 0.5))
        Assert.Equal("PLAY", PlayerState)
        Assert.Equal(0S, SONGNO)
    End Sub

    <Fact>
    Public Sub AllPlayWithStopAfterTheLastSongStopsWhenTheLastSongHasLooped()
        f.MenuOption4.PerformClick()
        f.MenuSubOption1.PerformClick()
        Assert.Equal(1S, OP_ModeStop)
        Assert.Equal(1, LOOP_FLAG)
        AddSongs(2, "a", "b")
        PlaySong(1)
        WAVE_Seek(1)
        Assert.True(PumpUntil(Function() PlayerState = "STOP"), "the last song went on")
        Assert.Equal(1S, SONGNO)
    End Sub

    <Fact>
    Public Sub RandomWithLoopOnPlaysEverySongOfTheList()
        AddSongs(2, "a", "b", "c")
        f.MenuOption5.PerformClick()
        Assert.Equal(3S, LOOP_MODE)
        PlaySong(0)
        ' Each song loops once and then Timer1 draws the next one; a round plays all three.
        Dim played As New HashSet(Of Short)
        For i As Integer = 1 To 3
            Dim count As Integer = RndSongCt
            WAVE_Seek(1)
            Assert.True(PumpUntil(Function() RndSongCt <> count))
            played.Add(SONGNO)
        Next
        Assert.Equal({0S, 1S, 2S}, played.OrderBy(Function(n) n).ToArray())
    End Sub

    <Fact>
    Public Sub RandomStartedWithPlayPlaysEachSongOnceARound()
        AddSongs(2, "a", "b", "c")
        f.MenuOption5.PerformClick()
        ' Play makes the song at SONGNO the round's first; Next draws the others.
        For round As Integer = 1 To 2
            f.btnPlay.PerformClick()
            Dim played As New List(Of Short) From {SONGNO}
            For i As Integer = 1 To 2
                f.btnNext.PerformClick()
                played.Add(SONGNO)
            Next
            Assert.Equal({0S, 1S, 2S}, played.OrderBy(Function(n) n).ToArray())
        Next
    End Sub

    <Fact>
    Public Sub RandomChosenOnAnEmptyListGoesOnToTheNextOfTheSongsAddedAfter()
        f.MenuOption5.PerformClick()
        AddSongs(2, "a", "b", "c")
        f.btnPlay.PerformClick()
        f.btnNext.PerformClick()
        Assert.Equal("PLAY", PlayerState)
    End Sub

    <Fact>
    Public Sub RandomGoesOnToTheNextOfTheSongsOfAListDroppedOnTheSongList()
        f.MenuOption5.PerformClick()
        Dim list As String = Path.Combine(dir, "abc.dat")
        File.WriteAllLines(list, {"#FORMAT_VERSION 4.06"}.Concat({"a", "b", "c"}.Select(Function(n) "WAV," & WriteWave(Path.Combine(dir, n & ".wav"), 2) & "," & n & ",2,1,0,0,,0")).ToArray())
        ListTests.DropFile(f.ListView1, list)
        f.btnPlay.PerformClick()
        f.btnNext.PerformClick()
        Assert.Equal("PLAY", PlayerState)
    End Sub

    <Fact>
    Public Sub RandomPlaysOnThroughTheRowsLeftAfterRowsAreDeleted()
        AddSongs(2, "a", "b", "c", "d", "e", "f", "g", "h", "i", "j")
        f.MenuOption5.PerformClick()
        ' Two rows stay; an order of ten rows would seldom name only those two.
        For i As Integer = 1 To 8
            f.ListView1.Items(i).Selected = True
        Next
        ListTests.AnswerMessageBox("Yes")
        f.ToolStripButton5.PerformClick()
        Assert.Equal(1S, SONGMAX)
        f.btnPlay.PerformClick()
        For i As Integer = 1 To 3
            f.btnNext.PerformClick()
            Assert.Equal("PLAY", PlayerState)
        Next
    End Sub

    '----- the volume bars and mute -----

    <Fact>
    Public Sub VolumeBarSetsThePlayersVolumeAndTheCompactBar()
        AddSongs(3, "song")
        PlaySong(0)
        f.HScrollBar1.Value = 50
        ClickRightArrow(f.HScrollBar1)
        Assert.Equal(51, f.HScrollBar1.Value)
        Assert.Equal(CInt(VolChg(51)), Player().Volume)
        Assert.Equal(51, f2.HScrollBar1.Value)
        Assert.Equal("Volume : 51", f.lblSongTitle.Text)
    End Sub

    <Fact>
    Public Sub CompactBarSetsTheVolumeItShowsUpTo100()
        AddSongs(3, "song")
        PlaySong(0)
        f.MenuVisual9.PerformClick()
        f.HScrollBar1.Value = 98
        f2.HScrollBar1.Value = 98
        ClickRightArrow(f2.HScrollBar1)
        ClickRightArrow(f2.HScrollBar1)
        Assert.Equal(100, f2.HScrollBar1.Value)
        Assert.Equal(100, f.HScrollBar1.Value)
        Assert.Equal(CInt(VolChg(100)), Player().Volume)
    End Sub

    <Fact>
    Public Sub MuteButtonSilencesThePlayerAndSoundsItAgain()
        AddSongs(3, "song")
        PlaySong(0)
        f.btnMute.PerformClick()
        Assert.True(Player().Mute)
        Assert.Equal("Mute On", f.lblSongTitle.Text)
        f.btnMute.PerformClick()
        Assert.False(Player().Mute)
        Assert.Equal("Mute Off", f.lblSongTitle.Text)
    End Sub

    '----- the compact window -----

    <Fact>
    Public Sub F9SwitchesToTheCompactWindowAndBack()
        ' F9 as the message loop hands a key down to the focused control.
        Dim m As Message = Message.Create(f.btnPlay.Handle, &H100, New IntPtr(Keys.F9), IntPtr.Zero)
        f.btnPlay.PreProcessMessage(m)
        Assert.True(f2.Visible)
        Assert.False(f.Visible)
        Assert.Equal(1S, SYS_CompactMode)
        m = Message.Create(f2.btnPlay.Handle, &H100, New IntPtr(Keys.F9), IntPtr.Zero)
        f2.btnPlay.PreProcessMessage(m)
        Assert.True(f.Visible)
        Assert.False(f2.Visible)
        Assert.Equal(0S, SYS_CompactMode)
    End Sub
End Class
