Imports System.Windows.Forms

''' <summary>
''' The help menu, the song properties dialog, the movie window and the debug window, each reached
''' the way a user reaches it: a song played through SongOpen, then the window's menu items.
''' </summary>
Public Class WindowTests
    Implements IDisposable

    Private Declare Function chmod Lib "libc" (ByVal path As String, ByVal mode As Integer) As Integer

    ''' <summary>
    ''' xUnit builds a new instance of this class for each test and disposes it afterwards, so these
    ''' initializers record the program's global options and cache state afresh before every test,
    ''' and Dispose puts them back.
    ''' </summary>
    Private ReadOnly f As FBPLAY2.frmMain = MainWindow()
    Private ReadOnly movie As FBPLAY2.frmMPLAY = Global.FBPLAY2.My.MyProject.Forms.frmMPLAY
    Private ReadOnly dbg As FBPLAY2.frmDebug = Global.FBPLAY2.My.MyProject.Forms.frmDebug
    ''' <summary>
    ''' A GUID keeps each test's folder apart from every other run; Dispose deletes it with
    ''' everything the test wrote.
    ''' </summary>
    Private ReadOnly dir As String = Path.Combine(Path.GetTempPath(), "fbplay2-windows-" & Guid.NewGuid().ToString("N"))
    Private ReadOnly savedViewer As String = Environment.GetEnvironmentVariable("MONO_HELP_VIEWER")
    Private ReadOnly savedOgg As Short = OP_OggEng
    Private ReadOnly savedMidi As Short = OP_MidiEng
    Private ReadOnly savedMidiMode As Short = SYS_MIDIMODE
    Private ReadOnly savedCache As Short = OP_Cache
    Private ReadOnly savedCacheDir As String = OP_CacheDir
    Private ReadOnly savedCacheDirNow As String = CACHE_DIR
    Private ReadOnly savedOldWave As String = OldWaveFile
    ''' <summary>
    ''' A clone of the array, so a test that replaces its slots leaves the saved copy as it was.
    ''' </summary>
    Private ReadOnly savedBuf As WaveBuffer() = CType(WvBuf.Clone(), WaveBuffer())
    Private ReadOnly savedBufCt As Integer = WvBufCt
    Private ReadOnly savedBufPr As Integer = WvBufPr

    ''' <summary>
    ''' Each test starts with nothing playing and an empty list.
    ''' </summary>
    Public Sub New()
        OP_ErrWindow = 1
        cmdStop()
        f.ListClear()
        Directory.CreateDirectory(dir)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        ' The engine option goes back first, so that the stop redraws the marks without "fmt0".
        OP_MidiEng = savedMidi
        cmdStop()
        SYS_MIDIMODE = savedMidiMode
        f.ListClear()
        OP_ErrWindow = 0
        ' Both players are emptied before the folder holding their files is deleted at the end.
        Player().FileName = ""
        movie.MPLAY2.FileName = ""
        ' Sets the movie window back to 100 % so the next test starts from that size.
        movie.MenuSize100.PerformClick()
        movie.Visible = False
        dbg.Visible = False
        Environment.SetEnvironmentVariable("MONO_HELP_VIEWER", savedViewer)
        OP_OggEng = savedOgg
        OP_Cache = savedCache
        OP_CacheDir = savedCacheDir
        CACHE_DIR = savedCacheDirNow
        WvBuf = savedBuf : WvBufCt = savedBufCt : WvBufPr = savedBufPr
        OldWaveFile = savedOldWave
        Directory.Delete(dir, True)
    End Sub

    ' Opens 再生曲のプロパティ from the File menu and reads the labels off the dialog before its OK
    ' button closes it.
    Private Function Properties(ByVal read As Func(Of frmPropaty, String())) As String()
        ' The dialog is read from a timer because the menu click at the end returns only after the
        ' dialog has closed, as a modal dialog does. If it never opens, Nothing is returned.
        Dim shown As String() = Nothing
        Dim t As New Timer With {.Interval = 100}
        AddHandler t.Tick,
            Sub()
                Dim dlg As frmPropaty = Application.OpenForms.OfType(Of frmPropaty)().FirstOrDefault()
                If dlg Is Nothing Then Exit Sub
                ' Stopped first, so a later tick can't reach a dialog that is already closing.
                t.Dispose()
                shown = read(dlg)
                dlg.Button1.PerformClick()
            End Sub
        t.Start()
        f.MenuFile3.PerformClick()
        Return shown
    End Function

    ' An uncompressed AVI of two black 24-bit frames, one a second.
    Private Shared Sub WriteAvi(ByVal path As String, ByVal width As Integer, ByVal height As Integer)
        ' Bytes in one frame, e.g. 240 x 180 x 3 = 129,600.
        Dim frame As Integer = width * height * 3
        Using w As New BinaryWriter(File.Create(path))
            Dim four As Action(Of String) = Sub(s) w.Write(Text.Encoding.ASCII.GetBytes(s))
            ' RIFF size: "AVI " (4) + hdrl list (8 + 192 = 200) + movi list header (12) + two
            ' frame chunks of 8 + frame each.
            four("RIFF") : w.Write(4 + 200 + 12 + 2 * (8 + frame)) : four("AVI ")
            ' 192 = "hdrl" (4) + avih chunk (8 + 56) + strl list (8 + 116).
            four("LIST") : w.Write(192) : four("hdrl")
            four("avih") : w.Write(56)
            ' The 14 main-header integers (56 bytes): 1,000,000 µs per frame, max bytes per
            ' second, padding, flags, 2 frames, no initial frames, 1 stream, suggested buffer,
            ' width, height and four reserved zeros.
            For Each v As Integer In {1000000, frame, 0, 0, 2, 0, 1, frame, width, height, 0, 0, 0, 0}
                w.Write(v)
            Next
            ' 116 = "strl" (4) + strh chunk (8 + 56) + strf chunk (8 + 40).
            four("LIST") : w.Write(116) : four("strl")
            four("strh") : w.Write(56) : four("vids") : four("DIB ")
            ' After the type and handler: flags, priority and language, initial frames, scale 1
            ' and rate 1 (one frame a second), start, length 2, buffer size, quality -1 and sample
            ' size; the four shorts after the loop are the frame rectangle.
            For Each v As Integer In {0, 0, 0, 1, 1, 0, 2, frame, -1, 0}
                w.Write(v)
            Next
            w.Write(0S) : w.Write(0S) : w.Write(CShort(width)) : w.Write(CShort(height))
            four("strf") : w.Write(40)
            ' Bitmap info header: size 40, width, height, planes 1 in the low half and 24 bits per
            ' pixel (&H18) in the high half, no compression, image size, then four zeros.
            For Each v As Integer In {40, width, height, &H180001, 0, frame, 0, 0, 0, 0}
                w.Write(v)
            Next
            four("LIST") : w.Write(4 + 2 * (8 + frame)) : four("movi")
            For i As Integer = 1 To 2
                ' Each frame is all zero bytes, hence black.
                four("00db") : w.Write(frame) : w.Write(New Byte(frame - 1) {})
            Next
        End Using
    End Sub

    <Fact>
    Public Sub HelpMenuAsksTheHelpViewerForTheHelpFileBesideTheProgram()
        ' Mono's Help.ShowHelp reads MONO_HELP_VIEWER at each call and starts it with the path.
        Dim asked As String = Path.Combine(dir, "asked")
        Dim viewer As String = Path.Combine(dir, "viewer")
        ' The script writes to a .tmp file and then renames it, so the wait loop below sees the
        ' answer file only once it is complete.
        File.WriteAllText(viewer, "#!/bin/sh" & vbLf & "printf %s ""$1"" > '" & asked & ".tmp' && mv '" & asked & ".tmp' '" & asked & "'" & vbLf)
        ' Marks the script as executable so the help call can start it.
        chmod(viewer, &O755)
        Environment.SetEnvironmentVariable("MONO_HELP_VIEWER", viewer)
        f.MenuHelp1.PerformClick()
        ' Gives the viewer up to 10 s; if it never runs, the read below fails on the missing file.
        Dim until As Date = Now.AddSeconds(10)
        Do Until File.Exists(asked) OrElse Now > until
            Pump(50)
        Loop
        Dim chm As String = File.ReadAllText(asked)
        Assert.Equal(Path.Combine(Application.StartupPath, "fbplay.chm"), chm)
        Assert.True(File.Exists(chm), "no " & chm)
    End Sub

    <Fact>
    Public Sub SongPropertiesShowTypeFolderLengthLoopAndSizeOfThePlayingWave()
        SongOpen(WriteWave(Path.Combine(dir, "song.wav"), 3, 1.0, 2.5), 0)
        Assert.Equal("PLAY", PlayerState)
        ' 66,150 + 44 + 68 = 66,262 bytes, and 66,262 / 1024 = 64.71 KB.
        Dim shown As String() = Properties(Function(d) {d.lblType.Text, d.lblFilePath.Text, d.lblPlayTime.Text, d.lblFileSize.Text})
        ' 66,150 bytes of sound, a 44-byte header and a 68-byte smpl chunk.
        Assert.Equal({"WAVEファイル", dir, "00:03  (Loop: 00:01～00:02)", "64.71 KB (66,262 byte)"}, shown)
    End Sub

    <Fact>
    Public Sub MovieInAListsMovieColumnOpensTheMovieWindowAtItsPictureSize()
        WriteWave(Path.Combine(dir, "song.wav"), 2)
        WriteAvi(Path.Combine(dir, "clip.avi"), 240, 180)
        Dim list As String = Path.Combine(dir, "movie.dat")
        File.WriteAllLines(list, {"#FORMAT_VERSION 4.06", "#TITLE Movie", "WAV," & Path.Combine(dir, "song.wav") & ",Song,2,1,0,0,clip.avi,0"})
        SongOpen(list, 0)
        Assert.Equal("PLAY", PlayerState)
        Assert.True(movie.Visible, "the movie window is hidden")
        ' 100 % at first: the picture plus 20 x 70 of frame.
        Assert.Equal(New Drawing.Size(260, 250), movie.Size)
        ' The movie's size and length come from the AVI header: 240 x 180 at one frame a second
        ' for two frames.
        Assert.Equal({"240x180ピクセル", "00:02"}, Properties(Function(d) {d.lblMovSize.Text, d.lblMovTime.Text}))
        movie.MenuSize050.PerformClick()
        ' 50 %: 120 + 20 by 90 + 70.
        Assert.Equal(New Drawing.Size(140, 160), movie.Size)
        movie.MenuSize200.PerformClick()
        ' 200 %: 480 + 20 by 360 + 70.
        Assert.Equal(New Drawing.Size(500, 430), movie.Size)
    End Sub

    <Fact>
    Public Sub DebugWindowDumpsTheSongTheMidiEngineAndTheCache()
        ' An OGG decoded into the cache (its first entry, priority 1), then a MIDI on the VB MIDI
        ' engine: a note of 30 s, so that the engine is still playing when Dispose stops it.
        Dim ogg As String = Path.GetFullPath(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "..", "..", "..", "data", "loop.ogg"))
        Dim mid As String = Path.Combine(dir, "tune.mid")
        File.WriteAllBytes(mid, NativeTests.Smf(0, &H90, &H3C, &H64, &H81, &HE1, 0, &H80, &H3C, 0))
        OP_OggEng = 1
        OP_Cache = 1
        OP_CacheDir = dir
        Buf_Init(dir)
        SongOpen(ogg, 0)
        OP_MidiEng = 1
        SongOpen(mid, 1)
        f.MenuHelp3.PerformClick()
        Assert.True(dbg.Visible)
        ' Cleared first, so the lines searched below hold only the output of the three tool items.
        dbg.MenuDispClear.PerformClick()
        dbg.MenuTool1.PerformClick()
        dbg.MenuTool5.PerformClick()
        dbg.MenuTool2.PerformClick()
        Dim lines As String() = dbg.TextBox1.Lines
        Assert.Contains("SONGFILE=" & mid, lines)
        Assert.Contains("SONGMODE=16", lines)
        Assert.Contains("Format 0", lines)
        Assert.Contains("Delta Time 480", lines)
        Assert.Contains("Tempo 120", lines)
        Assert.Contains("No.0/" & ogg & " (Pri=1)", lines)
    End Sub

    <Fact>
    Public Sub MovieWindowKeepsItsSizeAt150PercentWithNoMovieLoaded()
        ' As at start, before any song set the movie size.
        NOWSONG_MovieX = 0 : NOWSONG_MovieY = 0
        ' With no movie size known, the 150 % item must leave this size unchanged.
        Dim size As Drawing.Size = movie.Size
        movie.MenuSize150.PerformClick()
        Assert.Equal(size, movie.Size)
    End Sub

    <Fact>
    Public Sub SmallWindowsHideOnCloseButLetWindowsShutDown()
        f.MenuHelp3.PerformClick()
        dbg.MenuClose1.PerformClick()
        ' Or evaluates both sides: the close item must hide the window without disposing it.
        Assert.False(dbg.Visible Or dbg.IsDisposed)
        For Each w As Form In {dbg, movie, Global.FBPLAY2.My.MyProject.Forms.frmMain2}
            ' Cancel starts False; the assertion below fails if a window's closing handler sets it
            ' for a shutdown.
            Dim e As New FormClosingEventArgs(CloseReason.WindowsShutDown, False)
            ' OnFormClosing is protected, so it is called through reflection to run each form's
            ' closing handlers with a shutdown reason.
            GetType(Form).GetMethod("OnFormClosing", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(w, {e})
            Assert.False(e.Cancel, w.Name)
        Next
    End Sub
End Class
