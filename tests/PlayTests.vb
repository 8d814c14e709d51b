Imports System.Windows.Forms

''' <summary>
''' Opening, adding and playing songs through the program's own paths (the menus and the toolbar,
''' SongOpen, cmdPlay and Timer1), with the media player stand-in behind them.
''' </summary>
Public Class PlayTests
    Implements IDisposable

    Private ReadOnly f As FBPLAY2.frmMain = MainWindow()
    Private ReadOnly dir As String = Path.Combine(Path.GetTempPath(), "fbplay2-music-" & Guid.NewGuid().ToString("N"))

    Public Sub New()
        ' Errors go to the title label rather than to a message box that would wait for a click.
        OP_ErrWindow = 1
        ' The file dialogs open in LastDir, which must exist.
        LastDir = Path.GetTempPath()
        cmdStop()
        f.ListClear()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        cmdStop()
        f.ListClear()
        LOOP_MODE = 1
        OP_ErrWindow = 0
        Player().FileName = ""
        Directory.Delete(dir, True)
    End Sub

    <Fact>
    Public Sub WaveWithLowerCasePathOpenedFromFileMenuIsTitledByNameAndPlaysWithItsLength()
        Dim wav As String = WriteWave(Path.Combine(dir, "song.wav"), 3)
        AnswerFileDialog(wav)
        f.MenuFile6.PerformClick()
        Assert.Equal(0S, SONGMAX)
        Assert.Equal("/song.wav", SONGDATA(0).SONGTITLE)
        Assert.Equal(dir, LastDir)
        Assert.Equal("PLAY", PlayerState)
        Assert.Equal(3.0, SONGDATA(0).SONGTIME, 2)
        Assert.Equal("00:03", f.ListView1.Items(0).SubItems(1).Text)
        Dim seek As Integer = f.picSeek1.Left
        Pump(1300)
        Assert.Equal("00:01", f.lblTime.Text)
        Assert.True(f.picSeek1.Left > seek, "the seek bar did not move")
    End Sub

    <Fact>
    Public Sub WaveLoopsAtItsSmplLoopPoints()
        SongOpen(WriteWave(Path.Combine(dir, "loop.wav"), 4, 1.0, 3.5), 0)
        Assert.Equal(1.0, SONGDATA(0).SONGSTART, 3)
        Assert.Equal(3.5, SONGDATA(0).SONGEND, 3)
        WAVE_Seek(3)
        Pump(1000)
        ' Past the loop end the song went back to the loop start, and the loop was counted.
        Assert.InRange(Player().CurrentPosition, 1.0, 2.0)
        Assert.Equal(1S, LOOP_COUNT)
        Assert.Equal("01/01", f.lblLoop.Text.Substring(f.lblLoop.Text.Length - 5))
    End Sub

    <Fact>
    Public Sub WaveAt11025HzKeepsItsSmplLoopPoints()
        Dim wav As Byte() = File.ReadAllBytes(WriteWave(Path.Combine(dir, "low.wav"), 2, 0.5, 1.0))
        BitConverter.GetBytes(11025).CopyTo(wav, 24)
        BitConverter.GetBytes(11025).CopyTo(wav, 28)
        File.WriteAllBytes(Path.Combine(dir, "low.wav"), wav)
        SongOpen(Path.Combine(dir, "low.wav"), 0)
        ' The loop points, 11025 and 22050 samples in, are 1 s and 2 s at this rate.
        Assert.Equal(1.0, SONGDATA(0).SONGSTART, 3)
        Assert.Equal(2.0, SONGDATA(0).SONGEND, 3)
    End Sub

    <Fact>
    Public Sub WaveAtItsEndGoesOnToTheNextSongInListMode()
        LOOP_MODE = 2
        SongOpen(WriteWave(Path.Combine(dir, "first.wav"), 2.5), 2)
        SongOpen(WriteWave(Path.Combine(dir, "second.wav"), 2.5), 2)
        SONGNO = 0
        cmdPlay()
        WAVE_Seek(2)
        Pump(1000)
        Assert.Equal(1S, SONGNO)
        Assert.Equal("PLAY", PlayerState)
        Assert.Equal("/second.wav", NOWSONG.SONGTITLE)
    End Sub

    <Fact>
    Public Sub MidiWithTheMediaPlayerEngineShowsItsLengthAndPlays()
        Dim mid As String = Path.Combine(dir, "tune.mid")
        Directory.CreateDirectory(dir)
        ' A note 960 ticks (1 s) long.
        File.WriteAllBytes(mid, NativeTests.Smf(0, &H90, &H3C, &H64, &H87, &H40, &H80, &H3C, 0))
        OP_MidiEng = 0
        SongOpen(mid, 0)
        Assert.Equal("PLAY", PlayerState)
        Assert.Equal(1.0, NOWSONG.SONGTIME, 2)
        Assert.Equal("00:01", f.ListView1.Items(0).SubItems(1).Text)
        Pump(500)
        Assert.InRange(Player().CurrentPosition, 0.3, 1.0)
    End Sub

    <Fact>
    Public Sub AddButtonAddsRowOneToAnEmptyListThenRowTwo()
        AnswerFileDialog(WriteWave(Path.Combine(dir, "one.wav"), 1))
        f.ToolStripButton1.PerformClick()
        AnswerFileDialog(WriteWave(Path.Combine(dir, "two.wav"), 1))
        f.ToolStripButton1.PerformClick()
        Assert.Equal(1S, SONGMAX)
        Assert.Equal({"/one.wav", "/two.wav"}, {SONGDATA(0).SONGTITLE, SONGDATA(1).SONGTITLE})
        Assert.Equal({"/one.wav", "/two.wav"}, f.ListView1.Items.Cast(Of ListViewItem)().Select(Function(i) i.Text).ToArray())
    End Sub
End Class
