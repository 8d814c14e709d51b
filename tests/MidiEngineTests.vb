Imports System.Windows.Forms

''' <summary>
''' MIDI files opened and played through SongOpen and cmdPlay with the built-in engine
''' (OP_MidiEng = 1), which sends to the winmm stand-in; its messages are read from standard error.
''' </summary>
Public Class MidiEngineTests
    Implements IDisposable

    Private Declare Function dup Lib "libc" (ByVal fd As Integer) As Integer
    Private Declare Function dup2 Lib "libc" (ByVal fd As Integer, ByVal fd2 As Integer) As Integer

    Private ReadOnly f As FBPLAY2.frmMain = MainWindow()
    Private ReadOnly dir As String = Path.Combine(Path.GetTempPath(), "fbplay2-midi-" & Guid.NewGuid().ToString("N"))
    Private ReadOnly savedVolume As Short = VBMIDI_Volume
    Private log As String
    Private savedErr As Integer = -1

    Public Sub New()
        OP_ErrWindow = 1
        OP_MidiEng = 1
        cmdStop()
        f.ListClear()
        Directory.CreateDirectory(dir)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        EndLog()
        cmdStop()
        ' A short song that ended by itself is still stopping (the engine waits 500 ms); the next
        ' test's song would not start until it has.
        WaitForStop()
        f.ListClear()
        OP_MidiEng = 0
        SYS_MIDIMODE = 0
        ' The marks are drawn again without the engine's "fmt0", as after a stop.
        f.DisplayMark(dmFlag)
        OP_ErrWindow = 0
        VBMIDI_MasterVolumeFlag = 0
        VBMIDI_Volume = savedVolume
        If OP_SeekMode = 1 Then f.MenuPlayOp2_5.PerformClick()
        Directory.Delete(dir, True)
    End Sub

    ' A standard MIDI file of one track (format 0 unless given), 480 ticks a quarter note.
    Private Function WriteMidi(name As String, track As Byte(), Optional format As Byte = 0) As String
        Dim head As Byte() = {&H4D, &H54, &H68, &H64, 0, 0, 0, 6, 0, format, 0, 1, 1, &HE0,
                              &H4D, &H54, &H72, &H6B, 0, 0, 0, CByte(track.Length + 4)}
        Dim file As String = Path.Combine(dir, name)
        IO.File.WriteAllBytes(file, head.Concat(track).Concat(New Byte() {0, &HFF, &H2F, 0}).ToArray())
        Return file
    End Function

    Private Sub WaitForStop()
        Dim until As Date = Now.AddSeconds(5)
        Do Until VBMIDI_Status = vsSTOP OrElse Now > until
            Pump(50)
        Loop
    End Sub

    ' Standard error, where the MIDI-out device writes each message, goes to a file until EndLog.
    Private Sub StartLog()
        log = Path.Combine(dir, "stderr.txt")
        savedErr = dup(2)
        Using s As New FileStream(log, FileMode.Create)
            dup2(CInt(s.SafeFileHandle.DangerousGetHandle()), 2)
        End Using
    End Sub

    Private Function EndLog() As String()
        If savedErr < 0 Then Return Nothing
        dup2(savedErr, 2)
        savedErr = -1
        Return File.ReadAllLines(log)
    End Function

    <Fact>
    Public Sub SysExGoesOutWholeWithItsClosingF7()
        ' GM reset, GS reset, then a note 96 ticks long; the master volume follows each reset.
        VBMIDI_MasterVolumeFlag = 1
        Dim mid As String = WriteMidi("resets.mid", {0, &HF0, 5, &H7E, &H7F, 9, 1, &HF7,
                                                     0, &HF0, 10, &H41, &H10, &H42, &H12, &H40, 0, &H7F, 0, &H41, &HF7,
                                                     0, &H90, &H3C, &H64, &H60, &H80, &H3C, 0})
        StartLog()
        SongOpen(mid, 0)
        WaitForStop()
        Dim sent As String() = EndLog()
        Assert.Contains("F0 7E 7F 09 01 F7", sent)
        Assert.Contains("F0 41 10 42 12 40 00 7F 00 41 F7", sent)
        Assert.Contains(sent, Function(line) line Like "F0 7F 7F 04 01 00 ?? F7")
        ' The settings dialog turning the master volume off sets it back to full.
        StartLog()
        Using dlg As New frmSet()
            dlg.Show()
            dlg.CheckBox15.Checked = False
            dlg.Button1.PerformClick()
        End Using
        Assert.Contains("F0 7F 7F 04 01 00 7F F7", EndLog())
    End Sub

    <Fact>
    Public Sub FileWithoutTempoPlaysAt120BeatsAMinute()
        ' Four notes a quarter note (480 ticks) each, and no tempo event.
        Dim mid As String = WriteMidi("notempo.mid", {0, &H90, &H3C, &H64, &H83, &H60, &H80, &H3C, 0,
                                                      0, &H90, &H3E, &H64, &H83, &H60, &H80, &H3E, 0,
                                                      0, &H90, &H40, &H64, &H83, &H60, &H80, &H40, 0,
                                                      0, &H90, &H41, &H64, &H83, &H60, &H80, &H41, 0})
        ' Seeking with the built-in engine allowed, for the rewind button below.
        f.MenuPlayOp2_5.PerformClick()
        StartLog()
        SongOpen(mid, 0)
        ' The first note goes out at once; the second, with no tempo event, half a second later.
        Dim sent As String() = {}
        Dim until As Date = Now.AddSeconds(5)
        Do Until sent.Contains("90 3C 64") OrElse Now > until
            Pump(10)
            sent = File.ReadAllLines(log)
        Loop
        EndLog()
        Assert.Equal(2.0, SONGDATA(0).SONGTIME, 2)
        Assert.Equal("00:02", f.ListView1.Items(0).SubItems(1).Text)
        Assert.Contains("90 3C 64", sent)
        Assert.DoesNotContain("90 3E 64", sent)
        ' Rewound to the start, the song plays on from there rather than ending at once (and
        ' starting again, as the play mode repeats it).
        f.btnRR.PerformClick()
        Pump(700)
        Assert.InRange(VBMIDI_Time, 500L, 1500L)
    End Sub

    <Fact>
    Public Sub SongPlayedRightAfterASeekSendsItsFirstNote()
        ' Fast forward 5 s into a note 8 s long; the next song starts at once.
        f.MenuPlayOp2_5.PerformClick()
        SongOpen(WriteMidi("long.mid", {0, &H90, &H3C, &H64, &HBC, 0, &H80, &H3C, 0}), 0)
        f.btnFF.PerformClick()
        Dim until As Date = Now.AddSeconds(5)
        Do Until (VBMIDI_Status And vsSEEK) = 0 OrElse Now > until
            Pump(10)
        Loop
        StartLog()
        SongOpen(WriteMidi("next.mid", {0, &H90, &H3E, &H64, &H60, &H80, &H3E, 0}), 0)
        WaitForStop()
        Assert.Contains("90 3E 64", EndLog())
    End Sub

    <Fact>
    Public Sub PressingTheHandleOfAPausedSongLeavesItPaused()
        f.MenuPlayOp2_5.PerformClick()
        SongOpen(WriteMidi("long.mid", {0, &H90, &H3C, &H64, &HBC, 0, &H80, &H3C, 0}), 0)
        f.btnPause.PerformClick()
        ' Pressed and let go where it is, the handle seeks there; the song stays paused.
        PlayerControlTests.Mouse(f.picSeek1, "OnMouseDown", 2, 2)
        PlayerControlTests.Mouse(f.picSeek1, "OnMouseUp", 2, 2)
        Assert.Equal(vsPAUSE, VBMIDI_Status And vsPAUSE)
    End Sub

    <Fact>
    Public Sub PlayPressedOnAPausedSongPlaysItAgainAndTheOldTimerIsStopped()
        SongOpen(WriteMidi("long.mid", {0, &H90, &H3C, &H64, &HBC, 0, &H80, &H3C, 0}), 0)
        f.btnPause.PerformClick()
        Pump(100)
        f.btnPlay.PerformClick()
        ' The paused song's timer, left running, would call back into a collected MyTimer.
        GC.Collect()
        GC.WaitForPendingFinalizers()
        GC.Collect()
        Pump(500)
        Assert.Equal(vsPLAY, VBMIDI_Status)
    End Sub

    <Fact>
    Public Sub StopPressedOnAPausedSongStopsItSoThatPlayStartsItAgain()
        SongOpen(WriteMidi("long.mid", {0, &H90, &H3C, &H64, &HBC, 0, &H80, &H3C, 0}), 0)
        f.btnPause.PerformClick()
        f.btnStop.PerformClick()
        Assert.Equal(vsSTOP, VBMIDI_Status)
        f.btnPlay.PerformClick()
        Assert.Equal(vsPLAY, VBMIDI_Status)
    End Sub

    <Fact>
    Public Sub EveryTrackOfAFormat1FileGoesBackToTheLoopStart()
        ' Track 2 plays a note from 48 ticks to 144; track 1, put before it, marks the loop start
        ' "A" at 48 ticks and its end "B" at 144.
        Dim bytes As Byte() = File.ReadAllBytes(WriteMidi("loop.mid", {&H30, &H90, &H3E, &H64, &H60, &H80, &H3E, 0}, 1))
        bytes(11) = 2
        File.WriteAllBytes(Path.Combine(dir, "loop.mid"), bytes.Take(14).Concat(New Byte() {&H4D, &H54, &H72, &H6B, 0, 0, 0, 14,
            &H30, &HFF, 6, 1, &H41, &H60, &HFF, 6, 1, &H42, 0, &HFF, &H2F, 0}).Concat(bytes.Skip(14)).ToArray())
        StartLog()
        SongOpen(Path.Combine(dir, "loop.mid"), 0)
        Pump(600)
        ' Each pass of the 100 ms loop plays the note again.
        Assert.InRange(EndLog().Count(Function(line) line = "90 3E 64"), 2, 10)
    End Sub

    <Fact>
    Public Sub TitleIsTheShiftJisTrackNameOrElseStaysTheFileName()
        ' Track name "ゲーム音楽" in Shift-JIS.
        Dim named As String = WriteMidi("named.mid", {0, &HFF, 3, 10, &H83, &H51, &H81, &H5B, &H83, &H80, &H89, &HB9, &H8A, &H79,
                                                      0, &H90, &H3C, &H64, &H60, &H80, &H3C, 0})
        SongOpen(named, 0)
        Assert.Equal("ゲーム音楽", SONGDATA(0).SONGTITLE)
        Assert.StartsWith("ゲーム音楽 (", f.lblSongTitle.Text)
        SongOpen(WriteMidi("plain.mid", {0, &H90, &H3C, &H64, &H60, &H80, &H3C, 0}), 1)
        Assert.Equal("/plain.mid", SONGDATA(1).SONGTITLE)
        Assert.Equal("/plain.mid", f.ListView1.Items(1).Text)
        Assert.StartsWith("/plain.mid (", f.lblSongTitle.Text)
    End Sub

    <Fact>
    Public Sub TextFileNamedMidAfterAFormat2FileIsNotMidiData()
        SongOpen(WriteMidi("format2.mid", {0, &H90, &H3C, &H64, &H60, &H80, &H3C, 0}, 2), 0)
        Assert.Equal("＜注意＞ ＳＭＦフォーマット２のデータは再生できません", f.lblSongTitle.Text)
        Dim text As String = Path.Combine(dir, "text.mid")
        File.WriteAllText(text, "not a MIDI file")
        SongOpen(text, 0)
        Assert.Equal("＜注意＞ ＭＩＤＩデータではありません", f.lblSongTitle.Text)
    End Sub
End Class
