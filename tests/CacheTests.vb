Imports System.Windows.Forms

''' <summary>
''' Packed entries (file#offset/size), DEC and OGG rows of a list, played through the cache folder
''' or unpacked to it with the list's キャッシュに展開 (FileRead and Timer6), and WAVE and OGG files
''' whose headers the program reads when they are opened.
''' </summary>
Public Class CacheTests
    Implements IDisposable

    Private ReadOnly f As FBPLAY2.frmMain = MainWindow()
    Private ReadOnly dir As String = Path.Combine(Path.GetTempPath(), "fbplay2-cache-" & Guid.NewGuid().ToString("N"))
    Private ReadOnly cache As String = Path.Combine(dir, "cache")
    Private ReadOnly saved As Object() = {OP_CacheDir, CACHE_DIR, OP_Cache, OP_BufSize, OP_OggEng}

    Public Sub New()
        OP_ErrWindow = 1
        OP_Cache = 1
        OP_OggEng = 1
        OP_CacheDir = cache
        Directory.CreateDirectory(cache)
        Buf_Init(cache)
        cmdStop()
        f.ListClear()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        cmdStop()
        f.ListClear()
        OP_ErrWindow = 0
        OP_CacheDir = saved(0) : CACHE_DIR = saved(1) : OP_Cache = saved(2) : OP_BufSize = saved(3) : OP_OggEng = saved(4)
        ' Forgets the cached entries, whose files go with the folder.
        Buf_Init("")
        Player().FileName = ""
        Directory.Delete(dir, True)
    End Sub

    ' Writes pack.dat with each part at 0x100 after the last one and returns its entry names,
    ' "…/pack.dat#00000100/0000564E".
    Private Function Pack(ParamArray parts As Byte()()) As String()
        Dim file As String = Path.Combine(dir, "pack.dat")
        Dim names As New List(Of String)
        Using w As New FileStream(file, FileMode.Create)
            For Each part As Byte() In parts
                w.Position = w.Length + &H100
                names.Add(file & "#" & w.Position.ToString("X8") & "/" & part.Length.ToString("X8"))
                w.Write(part, 0, part.Length)
            Next
        End Using
        Return names.ToArray()
    End Function

    ' Loads a list of "MODE,file" rows.
    Private Sub LoadList(ParamArray rows As String())
        Dim list As String = Path.Combine(dir, "list.dat")
        File.WriteAllLines(list, {"#FORMAT_VERSION 4.06"}.Concat(rows.Select(Function(r) r & ",,0,0,0,0,,0")).ToArray())
        Assert.Equal(0S, f.ListLoad(list, 1S, 0S))
    End Sub

    ' Chooses キャッシュに展開 on a row and lets Timer6 report; returns the title label.
    Private Function Unpack(ByVal row As Integer) As String
        f.ListView1.SelectedItems.Clear()
        f.ListView1.Items(row).Selected = True
        f.MenuItem9.PerformClick()
        Dim until As Date = Now.AddSeconds(10)
        Do While f.Timer6.Enabled And Now < until
            Pump(50)
        Loop
        Return f.lblSongTitle.Text
    End Function

    ' Opens 再生曲のプロパティ from the File menu and returns the folder it shows.
    Private Function PropertiesFolder() As String
        Dim folder As String = Nothing
        Dim t As New Timer With {.Interval = 100}
        AddHandler t.Tick,
            Sub()
                Dim p As FBPLAY2.frmPropaty = Application.OpenForms.OfType(Of FBPLAY2.frmPropaty)().FirstOrDefault()
                If p Is Nothing Then Exit Sub
                t.Dispose()
                folder = p.lblFilePath.Text
                p.Close()
            End Sub
        t.Start()
        f.MenuFile3.PerformClick()
        Return folder
    End Function

    ' A DEC file: a header naming where the blocks start, then blocks of 0x5000 bytes, each after
    ' its size and 4 more bytes, and an empty block at the end.
    Private Shared Function Dec(ByVal blocks As Integer) As Byte()
        Dim d As New List(Of Byte)(New Byte() {&H44, &H45, &H43, 0, 0, 0, 0, 0, 0, 0, 0, 0, 11, 0, 0, 0, 0, 0, 0, 0})
        For i As Integer = 1 To blocks
            d.AddRange(New Byte() {0, &H50, 0, 0, 0, 0, 0, 0})
            d.AddRange(New Byte(&H5000 - 1) {})
        Next
        d.AddRange(New Byte(7) {})
        Return d.ToArray()
    End Function

    ' A WAV3 entry: a WAVE with its RIFF, size, WAVE, fmt and data words scrambled.
    Private Function Wav3(ByVal seconds As Double) As Byte()
        Dim wav As Byte() = File.ReadAllBytes(WriteWave(Path.Combine(dir, "b.wav"), seconds))
        For Each i As Integer In {0, 1, 2, 3, 4, 5, 6, 7, 8, 9, 10, 11, 12, 13, 14, 15, 36, 37, 38, 39}
            wav(i) = CByte(wav(i) Xor &H5A)
        Next
        Return wav
    End Function

    ' An OGG file's first bytes as the program reads its loop tags: zeros with the sample rate at
    ' byte 40, then the comments, each after its length, the first one's text from byte "at" on.
    Private Function Ogg(ByVal at As Integer, ByVal rate As Integer, ParamArray comments As String()) As String
        Dim file As String = Path.Combine(dir, "tags.ogg")
        Using w As New BinaryWriter(IO.File.Create(file))
            w.Write(New Byte(39) {}) : w.Write(rate) : w.Write(New Byte(at - 49) {})
            For Each c As String In comments
                w.Write(c.Length) : w.Write(Text.Encoding.ASCII.GetBytes(c))
            Next
            w.Write(New Byte(300) {})
        End Using
        Return file
    End Function

    <Fact>
    Public Sub PackedWaveDecAndWav3RowsPlayFromTheCacheWithinItsLimit()
        Dim wav As Byte() = File.ReadAllBytes(WriteWave(Path.Combine(dir, "a.wav"), 27))
        Dim names As String() = Pack(wav, Dec(25), wav, Wav3(1))
        LoadList("WAV," & names(0), "DEC," & names(1), "WAV," & names(2), "WAV3," & names(3))
        ' 環境設定's cache limit of 1 MB holds one of the 0.5-0.6 MB entries at a time.
        OP_BufSize = 1
        Dim times As Double() = {27, 25 * &H5000 / 44359, 27, 1}
        For i As Integer = 0 To 3
            SONGNO = CShort(i)
            cmdPlay()
            Assert.True(PlayerState = "PLAY", "row " & i & ": " & f.lblSongTitle.Text)
            Assert.Equal(times(i), SONGDATA(i).SONGTIME, 2)
            Dim used As Long = New DirectoryInfo(Path.Combine(cache, "fbplay")).GetFiles().Sum(Function(c) c.Length)
            Assert.True(used <= 1048576, "row " & i & ": " & used & " bytes in the cache")
        Next
    End Sub

    <Fact>
    Public Sub CacheUnpackShowsThePackedEntryOrItsFailureAndRefusesWav2Rows()
        Dim names As String() = Pack(File.ReadAllBytes(WriteWave(Path.Combine(dir, "a.wav"), 1)))
        LoadList("WAV," & names(0), "OGG," & Path.Combine(dir, "gone.ogg"), "WAV2," & WriteWave(Path.Combine(dir, "two.wav"), 1))
        Assert.Equal("[Cache OK - /pack.dat#00000100/0000564E ]", Unpack(0))
        Assert.Equal("[展開失敗 - /gone.ogg ]", Unpack(1))
        ' A WAV2 row is not unpacked.
        Assert.DoesNotContain("two.wav", Unpack(2))
        ' The packed entry plays from the cache, and its properties show the pack's folder.
        SONGNO = 0
        cmdPlay()
        Assert.Equal("PLAY", PlayerState)
        Assert.Equal(dir, PropertiesFolder())
    End Sub

    <Fact>
    Public Sub CacheUnpackWithTheCacheFullOfThePlayingSongSaysSo()
        OP_BufSize = 1
        Dim wav As Byte() = File.ReadAllBytes(WriteWave(Path.Combine(dir, "a.wav"), 27))
        Dim names As String() = Pack(wav, wav)
        LoadList("WAV," & names(0), "WAV," & names(1))
        SONGNO = 0
        cmdPlay()
        Assert.Equal("[展開失敗 - キャッシュ容量が足りません]", Unpack(1))
    End Sub

    <Fact>
    Public Sub CacheUnpackOfAnEntryPastTheEndOfItsFileKeepsNoCacheEntry()
        Dim name As String = Pack(File.ReadAllBytes(WriteWave(Path.Combine(dir, "a.wav"), 1)))(0)
        LoadList("WAV," & Left(name, name.Length - 8) & "00100000")
        Assert.Equal("[展開失敗 - /pack.dat#00000100/00100000 が見つかりません]", Unpack(0))
        Assert.DoesNotContain(WvBuf, Function(b) b.FILENAME <> "")
    End Sub

    <Fact>
    Public Sub OggLoopPointsAreReadNearTheEndOfItsFirst256Bytes()
        ' data/lateloop.ogg: LOOPSTART=8820 and LOOPLENGTH=8820, the latter at byte 245.
        SongOpen(Path.GetFullPath(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "..", "..", "..", "data", "lateloop.ogg")), 2)
        Assert.Equal(0.2, SONGDATA(0).SONGSTART, 6)
        Assert.Equal(0.4, SONGDATA(0).SONGEND, 6)
    End Sub

    <Fact>
    Public Sub OggLoopStartFollowedByACommentOf60CharactersKeepsItsDigits()
        ' The byte after "8820" is the next comment's length, 60 ("<").
        SongOpen(Ogg(100, 44100, "LOOPSTART=8820", "COMMENT=" & New String("x"c, 52), "LOOPLENGTH=176400"), 2)
        Assert.Equal(0.2, SONGDATA(0).SONGSTART, 6)
        Assert.Equal(4.2, SONGDATA(0).SONGEND, 6)
    End Sub

    <Fact>
    Public Sub OggLoopStartTagAtByte255IsRead()
        ' LOOPLENGTH from byte 234 on puts LOOPSTART's "L" at byte 255.
        SongOpen(Ogg(234, 44100, "LOOPLENGTH=176400", "LOOPSTART=44100"), 2)
        Assert.Equal(1.0, SONGDATA(0).SONGSTART, 6)
        Assert.Equal(4.0, SONGDATA(0).SONGEND, 6)
    End Sub

    <Fact>
    Public Sub OggLoopPointsAreTimedAtTheFilesOwnSampleRate()
        SongOpen(Ogg(100, 48000, "LOOPSTART=48000", "LOOPLENGTH=96000"), 2)
        Assert.Equal(1.0, SONGDATA(0).SONGSTART, 6)
        Assert.Equal(3.0, SONGDATA(0).SONGEND, 6)
    End Sub

    <Fact>
    Public Sub PackedWav3RowsUnderASmallCachePlayTheirOwnEntries()
        ' A 1 MB cache holds both entries, not also a second copy of the first.
        OP_BufSize = 1
        Dim names As String() = Pack(Wav3(19), Wav3(14))
        LoadList("WAV3," & names(0), "WAV3," & names(1))
        For i As Integer = 0 To 1
            SONGNO = CShort(i)
            cmdPlay()
            Assert.True(PlayerState = "PLAY", "row " & i & ": " & f.lblSongTitle.Text)
            Assert.Equal({19.0, 14.0}(i), SONGDATA(i).SONGTIME, 2)
        Next
    End Sub

    <Fact>
    Public Sub PackedWav3RowPlaysAgainWithTheCacheOff()
        OP_Cache = 0
        LoadList("WAV3," & Pack(Wav3(1))(0))
        For i As Integer = 1 To 2
            SONGNO = 0
            cmdPlay()
            Assert.True(PlayerState = "PLAY", "play " & i & ": " & f.lblSongTitle.Text)
        Next
    End Sub

    <Fact>
    Public Sub ShortFileNamedWavThatIsNoWaveIsRefused()
        Directory.CreateDirectory(dir)
        Dim wav As String = Path.Combine(dir, "short.wav")
        File.WriteAllText(wav, New String("x"c, 230))
        SongOpen(wav, 0)
        Assert.Equal("＜注意＞ ＷＡＶＥデータではありません", f.lblSongTitle.Text)
    End Sub
End Class
