''' <summary>
''' The program's own paths through the Windows DLL stand-ins in stubs/native: the built-in MIDI
''' engine (winmm) and the OGG engine (ovdec.dll); MainWindowTests shows the drive list (kernel32).
''' </summary>
Public Class NativeTests

    Private Declare Function dup Lib "libc" (ByVal fd As Integer) As Integer
    Private Declare Function dup2 Lib "libc" (ByVal fd As Integer, ByVal fd2 As Integer) As Integer

    ' Format 0, one track, 480 ticks a quarter note: tempo 500000, GM reset SysEx, then the track.
    Friend Shared Function Smf(ParamArray track As Byte()) As Byte()
        Dim head As Byte() = {&H4D, &H54, &H68, &H64, 0, 0, 0, 6, 0, 0, 0, 1, 1, &HE0,
                              &H4D, &H54, &H72, &H6B, 0, 0, 0, 0,
                              0, &HFF, &H51, 3, 7, &HA1, &H20,
                              0, &HF0, 5, &H7E, &H7F, 9, 1, &HF7}
        Dim all As Byte() = head.Concat(track).Concat(New Byte() {0, &HFF, &H2F, 0}).ToArray()
        all(21) = CByte(all.Length - 22)
        Return all
    End Function

    Private Shared Sub OpenMidi(data As Byte())
        Dim path As String = IO.Path.GetTempFileName()
        IO.File.WriteAllBytes(path, data)
        SYS_MIDIMODE = 1
        VBMIDI_Interval = 1
        NOWSONG.SONGFILE = path
        Assert.Equal(0S, MIDI_cmdOpen(0S))
        IO.File.Delete(path)
    End Sub

    Private Shared Sub WaitFor(done As Func(Of Boolean))
        Dim until As Date = Now.AddSeconds(10)
        Do Until done() OrElse Now > until
            Threading.Thread.Sleep(20)
        Loop
    End Sub

    <Fact>
    Public Sub MidiEnginePlaysAFileWithAGmResetToItsEnd()
        ' Note on, and its note off 240 ticks (250 ms) later.
        OpenMidi(Smf(0, &H90, &H3C, &H64, &H81, &H70, &H80, &H3C, 0))
        NOWSONG.SONGFLAG = 1
        MIDI_LoopSet()
        ' Standard error, where the MIDI-out device writes each message, goes to a file meanwhile.
        Dim log As String = IO.Path.GetTempFileName()
        Dim saved As Integer = dup(2)
        Using f As New IO.FileStream(log, IO.FileMode.Create)
            dup2(CInt(f.SafeFileHandle.DangerousGetHandle()), 2)
            MIDI_cmdPlay()
            WaitFor(Function() VBMIDI_Status = vsSTOP)
            dup2(saved, 2)
        End Using
        Dim sent As String() = IO.File.ReadAllLines(log)
        IO.File.Delete(log)
        Assert.Contains(sent, Function(line) line.StartsWith("F0 7E 7F 09 01"))
        Assert.Contains("90 3C 64", sent)
        Assert.Contains("80 3C 00", sent)
        Assert.Equal(vsSTOP, VBMIDI_Status)
        Assert.Equal(CShort(&HFF), VBMIDI_TrkStatus(1))
        Assert.Equal(vmGM, MIDI_DataMode)
    End Sub

    <Fact>
    Public Sub MidiEngineLoopsAtTheABMarkersUntilStopped()
        ' Marker "A", a note 96 ticks (100 ms) long, marker "B".
        OpenMidi(Smf(0, &HFF, 6, 1, &H41, 0, &H90, &H3C, &H64, &H60, &H80, &H3C, 0, 0, &HFF, 6, 1, &H42))
        NOWSONG.SONGFLAG = 0
        LOOP_FLAG = 1
        MIDI_LoopSet()
        MIDI_cmdPlay()
        WaitFor(Function() VBMIDI_LoopCount >= 2)
        MIDI_cmdStop()
        Assert.Equal(vsSTOP, VBMIDI_Status)
        Assert.True(VBMIDI_LoopCount >= 2)
        Assert.Equal(0S, VBMIDI_TrkStatus(1))
    End Sub

    <Fact>
    Public Sub OggEngineDecodesIntoTheCacheWithTheFilesLoopPoints()
        ' data/loop.ogg: 0.5 s of 44.1 kHz stereo, LOOPSTART=4410 and LOOPLENGTH=13230.
        Dim ogg As String = IO.Path.GetFullPath(IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "..", "..", "..", "data", "loop.ogg"))
        Dim cache As String = IO.Path.Combine(IO.Path.GetTempPath(), "fbp-ogg-" & Guid.NewGuid().ToString("N"))
        IO.Directory.CreateDirectory(cache)
        WAVE_SetData(ogg)
        Assert.Equal(0.1, SONGTEMP.SONGSTART, 6)
        Assert.Equal(0.4, SONGTEMP.SONGEND, 6)
        OP_OggEng = 1
        OP_Cache = 0
        CACHE_DIR = cache
        Buf_Init(cache)
        Assert.Equal(0S, WAVE_EXTENDC(ogg, 2S, 0))
        Dim wav As Byte() = IO.File.ReadAllBytes(IO.Path.Combine(cache, "fbplay", "wptemp0000.wav"))
        Assert.Equal("RIFF", Text.Encoding.ASCII.GetString(wav, 0, 4))
        Assert.Equal(22050 * 4, BitConverter.ToInt32(wav, 40))
        Assert.Equal(44 + 22050 * 4, wav.Length)
        IO.Directory.Delete(cache, True)
    End Sub

End Class
