Imports System
Imports System.Drawing
Imports System.IO

Imports System.Runtime.InteropServices
Imports System.ComponentModel
Imports System.Text
Imports Microsoft.Win32
Imports MediaPlayer

''' <summary>
''' Drives two media player controls on frmMPLAY (MPLAY1 for the song itself, MPLAY2 for a companion
''' movie) and builds playable WAV copies in a numbered cache under CACHE_DIR\fbplay. Conversion
''' helpers write a working file, Buf_Add renames it into a slot, and WAVE_cmdOpen loads the slot
''' file. Loop points read by WAVE_SetData become the player's selection through WAVE_LoopSet and
''' WAVE_Loop.
''' </summary>
Module modWAVEPLAY
    ''' <summary>
    ''' Song file of the last successful WAVE_cmdOpen. The conversion helpers skip rebuilding when
    ''' asked for this same name again, and Buf_Init clears it.
    ''' </summary>
    Public OldWaveFile As String

    ''' <summary>
    ''' One cache slot. FILENAME is the song key, and an empty value means the slot is free. flag is
    ''' a use stamp taken from WvBufPr; a flag of 0 marks a slot that Buf_OldBufDel will not pick.
    ''' </summary>
    Public Structure WaveBuffer
        Public FILENAME As String
        Public flag As Integer

    End Structure
    ''' <summary>
    ''' Highest slot index, so WvBuf has 64 entries (0 to 63) and the slot files run from
    ''' wptemp0000.wav to wptemp0063.wav.
    ''' </summary>
    Private CACHE_MAX As Integer = 63
    Public WvBuf(CACHE_MAX) As WaveBuffer
    ''' <summary>
    ''' Highest slot index handed out so far. The search, delete and space loops scan 0 to this
    ''' value, and Buf_Add caps it at CACHE_MAX.
    ''' </summary>
    Public WvBufCt As Integer
    ''' <summary>
    ''' Counter that grows on every cache hit or add. A smaller stamp means a slot was used longer
    ''' ago, which is how Buf_OldBufDel finds the oldest slot.
    ''' </summary>
    Public WvBufPr As Integer
    ''' <summary>
    ''' Root folder for the cache. Helpers return paths starting with \fbplay\ that callers prefix
    ''' with this value, and Buf_Check takes its first character as the drive letter.
    ''' </summary>
    Public CACHE_DIR As String

    ''' <summary>
    ''' Resolves NOWSONG into a playable file, loads it into MPLAY1 without starting it, fixes
    ''' SONGTIME and sets up movie mode. Returns 0 on success, 255 when a WAV or PCM result fails
    ''' the header check, 254 for OGG or DEC failures, 200 when the cache cannot make room, and 100
    ''' for any other error. Each failure drops the song's cache slot with Buf_Delete.
    ''' </summary>
    Public Function WAVE_cmdOpen(Optional ByVal flag As Int32 = 0) As Int16
        Dim fname As String
        Dim p1 As Int16
        Dim bytes(4) As Byte

        On Error GoTo ErrL
        fname = NOWSONG.SONGFILE
        Select Case NOWSONG.SONGMODE
            Case MODE_WAV

                ' A # in the name addresses a region inside another file, and that region must be
                ' extracted into the cache first; a name without # is played as is. WAVE_EXTEND1
                ' returns empty when extraction fails and OM when no cache space can be freed.
                p1 = InStr(NOWSONG.SONGFILE, "#")
                If p1 <> 0 Then
                    fname = WAVE_EXTEND1(NOWSONG.SONGFILE)
                    If fname = "" Then GoTo ErrL
                    If fname = "OM" Then GoTo ErrL245
                    fname = CACHE_DIR & fname
                End If

                ' Files that do not begin with the expected four-byte signature are rejected
                ' before they reach the player.
                If WvHdrCheck(fname) = 255 Then
                    Buf_Delete(NOWSONG.SONGFILE)

                    WAVE_cmdOpen = 255
                    Exit Function
                End If
                ' This is recorded only after the check passes, so the helpers' same-file shortcut
                ' applies only to a file that opened.
                OldWaveFile = NOWSONG.SONGFILE
            Case MODE_PCM

                ' PCM data always goes through WAVE_EXTEND5, which writes a header over a copy.
                ' The result is a cache-relative path.
                fname = WAVE_EXTEND5(fname)
                If fname = "" Then GoTo ErrL
                If fname = "OM" Then GoTo ErrL245
                fname = CACHE_DIR & fname

                If WvHdrCheck(fname) = 255 Then
                    Buf_Delete(NOWSONG.SONGFILE)

                    WAVE_cmdOpen = 255
                    Exit Function
                End If
                OldWaveFile = NOWSONG.SONGFILE
            ' MP3 needs no preparation and is loaded straight from SONGFILE.
            Case MODE_WAV2
            Case MODE_OGG
                ' The test ignores letter case and accepts any path containing OGG, not only the
                ' extension. A path without it fails the open with 254.
                If InStr(StrConv(fname, vbUpperCase), "OGG") = 0 Then WAVE_cmdOpen = 254 : Exit Function
                ' With OP_OggEng = 1 the file is decoded into a cached WAV whose size is estimated
                ' from SONGTIME. Otherwise the player gets the OGG file itself.
                If OP_OggEng = 1 Then
                    fname = WAVE_EXTEND2(NOWSONG.SONGFILE, NOWSONG.SONGTIME)
                    If fname = "OM" Then GoTo ErrL245
                    fname = CACHE_DIR & fname
                    If WvHdrCheck(fname) = 255 Then
                        Buf_Delete(NOWSONG.SONGFILE)
                        WAVE_cmdOpen = 254
                        Exit Function
                    End If
                    OldWaveFile = NOWSONG.SONGFILE
                End If
            Case MODE_DEC
                ' DEC files are converted by WAVE_EXTEND4. An empty result means the payload could
                ' not be located or copied.
                fname = WAVE_EXTEND4(NOWSONG.SONGFILE)
                If fname = "" Then
                    Buf_Delete(NOWSONG.SONGFILE)
                    WAVE_cmdOpen = 254
                    Exit Function
                End If

                If fname = "OM" Then GoTo ErrL245
                fname = CACHE_DIR & fname
                If WvHdrCheck(fname) = 255 Then
                    Buf_Delete(NOWSONG.SONGFILE)

                    WAVE_cmdOpen = 254
                    Exit Function
                End If
                OldWaveFile = NOWSONG.SONGFILE
        End Select

        ' AutoStart is off so loading never starts playback; WAVE_cmdPlay starts it after the
        ' selection is set.
        With frmMPLAY.MPLAY1
            .AutoStart = False
            .FileName = fname
            .CurrentPosition = 0
        End With
        ' SONGFLAG 0 and 1 take the player's Duration whenever it reports one. SONGFLAG 2 plays
        ' only the SONGSTART to SONGEND section, so a start of 5 and an end of 65 give a SONGTIME
        ' of 60.
        Select Case NOWSONG.SONGFLAG
            Case 0, 1
                If NOWSONG.SONGTIME <> frmMPLAY.MPLAY1.Duration And frmMPLAY.MPLAY1.Duration <> 0 Then
                    NOWSONG.SONGTIME = frmMPLAY.MPLAY1.Duration
                End If
            Case 2
                If NOWSONG.SONGTIME <> NOWSONG.SONGEND - NOWSONG.SONGSTART Then
                    NOWSONG.SONGTIME = NOWSONG.SONGEND - NOWSONG.SONGSTART
                End If
        End Select

        ' Movie mode 1 shows the song itself as video in MPLAY1. The control flags hide the player
        ' interface and pass mouse clicks but not keys.
        If NOWSONG.SONGMODE = MODE_MOV Then
            NOWSONG_MovieMode = 1
            With frmMPLAY.MPLAY1
                .Visible = True
                .ClickToPlay = False
                .EnableContextMenu = False
                .ShowControls = False
                .SendMouseClickEvents = True
                .SendKeyboardEvents = False
            End With
        Else
            NOWSONG_MovieMode = 0
        End If
        ' A companion movie for a song with a mode below 10 goes into MPLAY2 (movie mode 2).
        ' WAVE_SeekMv and WAVE_Loop keep it in step with MPLAY1.
        If SONGDATA(SONGNO).SONGMOVIE <> "" And NOWSONG.SONGMODE < 10 Then
            NOWSONG_MovieMode = 2
            With frmMPLAY.MPLAY2
                .AutoStart = False
                ' A name with neither a drive colon as its second character nor a leading slash is
                ' treated as relative and prefixed with GetPath of the song file.
                If Mid$(NOWSONG.SONGMOVIE, 2, 1) <> ":" And Mid$(NOWSONG.SONGMOVIE, 1, 1) <> "/" Then
                    .FileName = GetPath(NOWSONG.SONGFILE) & NOWSONG.SONGMOVIE
                Else
                    .FileName = NOWSONG.SONGMOVIE
                End If
                DebugWrite("MOVIE FILE=" & .FileName)
                .Visible = True
                .ClickToPlay = False
                .EnableContextMenu = False
                .ShowControls = False
                .SendMouseClickEvents = True
                .SendKeyboardEvents = False
            End With
        End If

        ' Lets pending window messages run so the controls can process the new FileName before the
        ' caller continues.
        System.Windows.Forms.Application.DoEvents()
        Exit Function
' Any runtime error lands here. Both players are stopped and unloaded so no half-opened file stays
' attached, and the slot is dropped so the next open rebuilds it.
ErrL:
        Console.Write(Err.Description)
        frmMPLAY.MPLAY1.Stop()
        frmMPLAY.MPLAY1.FileName = ""
        frmMPLAY.MPLAY2.Stop()
        frmMPLAY.MPLAY2.FileName = ""

        WAVE_cmdOpen = 100

        Buf_Delete(NOWSONG.SONGFILE)

        Exit Function
' Reached when a helper returned OM, meaning Buf_Check could not free enough cache space.
ErrL245:
        frmMPLAY.MPLAY1.Stop()
        frmMPLAY.MPLAY1.FileName = ""
        frmMPLAY.MPLAY2.Stop()
        frmMPLAY.MPLAY2.FileName = ""
        WAVE_cmdOpen = 200

        Buf_Delete(NOWSONG.SONGFILE)

    End Function
    ''' <summary>
    ''' Starts MPLAY1 (and MPLAY2 in movie mode 2) from position 0 at normal rate. Loop counters are
    ''' cleared first so WAVE_Loop does not count the jump to 0 as a completed loop. WAVE_LoopSet(1)
    ''' then applies the selection range for the current SONGFLAG. Returns 0.
    ''' </summary>
    Public Function WAVE_cmdPlay()
        LOOP_COMPLETE = 0
        LOOP_tempCt = 0
        LOOP_timeLpCt = 0
        WAVE_LoopSet(1)
        frmMPLAY.MPLAY1.Rate = 1
        frmMPLAY.MPLAY1.Play()
        frmMPLAY.MPLAY1.CurrentPosition = 0
        If NOWSONG_MovieMode = 2 Then
            frmMPLAY.MPLAY2.Rate = 1
            frmMPLAY.MPLAY2.Play()
            frmMPLAY.MPLAY2.CurrentPosition = 0
        End If

        ' Stage 3 is the last progress value this module sets.
        ProgressBarEvent(3)

        WAVE_cmdPlay = 0
    End Function
    ''' <summary>
    ''' i = 0 pauses and any other value resumes. MPLAY2 is changed only when its state matches, so
    ''' a movie that has already ended is not restarted on resume.
    ''' </summary>
    Public Sub WAVE_cmdPause(ByRef i As Int16)
        If i = 0 Then
            frmMPLAY.MPLAY1.Pause()
            If NOWSONG_MovieMode = 2 And frmMPLAY.MPLAY2.PlayState = MediaPlayer.MPPlayStateConstants.mpPlaying Then
                frmMPLAY.MPLAY2.Pause()
            End If
        Else
            frmMPLAY.MPLAY1.Play()
            If NOWSONG_MovieMode = 2 And frmMPLAY.MPLAY2.PlayState = MediaPlayer.MPPlayStateConstants.mpPaused Then
                frmMPLAY.MPLAY2.Play()
            End If
        End If

    End Sub
    ''' <summary>
    ''' Clearing FileName unloads the media from the control, and resetting SelectionStart removes a
    ''' loop start left over from the previous song.
    ''' </summary>
    Public Sub WAVE_cmdStop()
        With frmMPLAY.MPLAY1
            .Stop()
            .FileName = ""
            .SelectionStart = 0
            .CurrentPosition = 0
        End With

        If NOWSONG_MovieMode = 2 Then
            frmMPLAY.MPLAY2.Stop()
            frmMPLAY.MPLAY2.FileName = ""
        End If
    End Sub
    ''' <summary>
    ''' Fills SONGTEMP from a file path with its title, flag, mode and loop times in seconds. Sets
    ''' SYS_WAVEMODE to 2 when a .POS file supplies the section, 1 when loop tags give a nonzero
    ''' end, and 0 otherwise.
    ''' </summary>
    Public Function WAVE_SetData(ByRef fname As String) As Integer
        Dim retval As Integer
        Dim p1, p2, pr As Integer
        Dim fext As String
        Dim h As Integer, i As Integer
        Dim linedata As String
        Dim ct As Integer
        Dim pos As Integer
        Dim samplingrate As Integer

        ' With OP_DrvPathFlag = 1 a drive prefix is dropped, so C:\music\a.wav is stored as
        ' \music\a.wav.
        If Mid$(fname, 2, 1) = ":" And OP_DrvPathFlag = 1 Then
            SONGTEMP.SONGFILE = Mid$(fname, 3)
        Else
            SONGTEMP.SONGFILE = fname
        End If

        SONGTEMP.SONGTITLE = GetFile(fname)

        ' Any path containing MP3, in any letter case, gets flag 1, so the whole file plays.
        If InStr(StrConv(fname, vbUpperCase), "MP3") Then
            SONGTEMP.SONGFLAG = 1
        Else
            SONGTEMP.SONGFLAG = OP_OpenFlag
        End If


        ' The mode comes from the last three characters only. Other extensions leave SONGMODE at
        ' whatever SONGTEMP held before.
        fext = StrConv(Right(fname, 3), vbUpperCase)
        Select Case fext
            Case "WAV"
                SONGTEMP.SONGMODE = MODE_WAV
            Case "MP3"
                SONGTEMP.SONGMODE = MODE_WAV2
            Case "OGG"
                SONGTEMP.SONGMODE = MODE_OGG
            Case "DEC", "DE2"
                SONGTEMP.SONGMODE = MODE_DEC
        End Select

        SONGTEMP.SONGTIME = 0
        SONGTEMP.SONGSTART = 0
        SONGTEMP.SONGEND = 0

        SYS_WAVEMODE = 0
        If SONGTEMP.SONGMODE = MODE_WAV Then
            ' Loop positions are stored as sample counts, so the sampling rate is needed to turn
            ' them into seconds.
            samplingrate = WvHzGet(fname)

            ' A sidecar file with the same base name and a .POS extension overrides any loop data
            ' inside the file. Cutting four characters from the path assumes a three-letter
            ' extension.
            If Dir(Mid$(fname, 1, Len(fname) - 4) & ".POS") <> "" Then
                h = FreeFile
                pos = 0
                FileOpen(h, Mid$(fname, 1, Len(fname) - 4) & ".POS", OpenMode.Binary, OpenAccess.Read)

                ' Two Integers are read in order, start and then end, each a sample count. For
                ' example, 88200 at 44100 Hz gives 2 seconds.
                FileGet(h, p1)
                SONGTEMP.SONGSTART = p1 / samplingrate
                FileGet(h, p1)
                SONGTEMP.SONGEND = p1 / samplingrate

                FileClose(h)
                SYS_WAVEMODE = 2
                ' A nonzero start forces flag 0, the mode in which WAVE_LoopSet and WAVE_Loop
                ' repeat from SONGSTART.
                If SONGTEMP.SONGSTART Then
                    SONGTEMP.SONGFLAG = 0
                End If

                ' The .POS values take priority, so the scan for loop data inside the file is
                ' skipped.
                Exit Function
            End If
        End If

        Select Case SONGTEMP.SONGMODE
            Case MODE_WAV

                ' WAVE_LoopGet and WAVE_LoopGetOGG report through temp1 and temp2. Both are zeroed
                ' first, so a file without loop data leaves SONGEND at 0.
                retval = WAVE_LoopGet(fname, samplingrate)
                If retval = 0 Then
                    SONGTEMP.SONGSTART = temp1
                    SONGTEMP.SONGEND = temp2
                End If
            Case MODE_WAV2, MODE_MOV
            Case MODE_OGG
                retval = WAVE_LoopGetOGG(fname)
                If retval = 0 Then
                    SONGTEMP.SONGSTART = temp1
                    SONGTEMP.SONGEND = temp2
                End If

        End Select
        ' An end of 0 means no loop was found, and the song is played straight through.
        If SONGTEMP.SONGEND = 0 Then
            SYS_WAVEMODE = 0
        Else
            SYS_WAVEMODE = 1
            If SONGTEMP.SONGSTART Then
                SONGTEMP.SONGFLAG = 0
            End If
        End If

    End Function

    ''' <summary>
    ''' Scans a WAV file for a loop record and sets temp1 and temp2 to its start and end in seconds,
    ''' using hz as the sampling rate. Returns 0 even when no record is found, and 255 when reading
    ''' fails, including an index past the end of the buffer.
    ''' </summary>
    Public Function WAVE_LoopGet(ByRef fname As String, ByRef hz As Integer) As Integer
        Dim pos As Integer
        Dim dataLen As Integer
        Dim Bytes() As Byte
        Dim fileNo As Int16
        Dim ptr As Integer
        Dim B As Byte
        Dim Data As Double
        Dim temp As String

        temp1 = 0
        temp2 = 0
        On Error GoTo Error1
        fileNo = FreeFile()
        FileOpen(fileNo, fname, OpenMode.Binary, OpenAccess.Read)
        ' FileGet positions count from 1, so positions 5 and 41 read the Integers at byte offsets
        ' 4 and 40. Their difference limits how far the scan below walks.
        FileGet(fileNo, dataLen, 5)

        FileGet(fileNo, pos, 41)

        dataLen = dataLen - pos
        ReDim Bytes(FileLen(fname) - pos - 4)
        FileGet(fileNo, Bytes, pos - 4)

        ptr = 0
        Do
            If (dataLen < ptr) Then Exit Do
            B = Bytes(ptr)
            ' A byte s may start the record marker. Its four bytes are joined in reverse order
            ' through HexConv, parsed as a hex number and compared with the marker constant.
            If B = Asc("s") Then
                Data = CInt("&h" & HexConv(Bytes(ptr + 3)) & HexConv(Bytes(ptr + 2)) & HexConv(Bytes(ptr + 1)) & HexConv(Bytes(ptr)))
                If Data = 1819307379 Then
                    ' The loop start and end sample counts sit back to back, 52 bytes after the
                    ' marker. For example, 441000 and 882000 at 44100 Hz become 10 and 20 seconds.
                    ptr += 52

                    Data = CInt("&h" & HexConv(Bytes(ptr + 3)) & HexConv(Bytes(ptr + 2)) & HexConv(Bytes(ptr + 1)) & HexConv(Bytes(ptr)))
                    temp1 = Data / hz
                    ptr += 4
                    Data = CInt("&h" & HexConv(Bytes(ptr + 3)) & HexConv(Bytes(ptr + 2)) & HexConv(Bytes(ptr + 1)) & HexConv(Bytes(ptr)))
                    temp2 = Data / hz
                    Exit Do
                End If
            End If
            ptr += 1
        Loop
        FileClose(fileNo)

        WAVE_LoopGet = 0

        Exit Function
' Any error closes the file and reports 255. temp1 and temp2 keep whatever was read before the
' failure.
Error1:
        FileClose(fileNo)
        WAVE_LoopGet = 255
    End Function

    ''' <summary>
    ''' Sets MPLAY1's selection range and repeat count from NOWSONG.SONGFLAG and LOOP_FLAG. With
    ''' flag = 1 and the player running, it stops and restarts at the same position so the new range
    ''' takes effect, and moves MPLAY2 to that position. Skipped when SONGTIME is 0, and errors from
    ''' the control are ignored.
    ''' </summary>
    Public Sub WAVE_LoopSet(ByVal flag As Integer)
        Dim loopCt As Integer
        Dim loopTemp As Double
        If NOWSONG.SONGTIME = 0 Then Exit Sub
        On Error Resume Next

        LOOP_COMPLETE = 0
        ' Flag 0 plays from 0; with LOOP_FLAG set, the selection ends at SONGEND when that is
        ' above 1 second and at Duration otherwise. Flag 1 always plays the full file, and flag 2
        ' plays only the section.
        Select Case NOWSONG.SONGFLAG
            Case 0
                frmMPLAY.MPLAY1.SelectionStart = 0
                loopTemp = frmMPLAY.MPLAY1.SelectionEnd
                If LOOP_FLAG = 0 Then
                    frmMPLAY.MPLAY1.SelectionEnd = frmMPLAY.MPLAY1.Duration
                Else
                    If NOWSONG.SONGEND > 1 Then
                        frmMPLAY.MPLAY1.SelectionEnd = NOWSONG.SONGEND
                    Else
                        frmMPLAY.MPLAY1.SelectionEnd = frmMPLAY.MPLAY1.Duration
                    End If
                End If

            Case 1
                frmMPLAY.MPLAY1.SelectionStart = 0
                frmMPLAY.MPLAY1.SelectionEnd = frmMPLAY.MPLAY1.Duration

            Case 2
                frmMPLAY.MPLAY1.SelectionStart = NOWSONG.SONGSTART

                frmMPLAY.MPLAY1.SelectionEnd = NOWSONG.SONGEND

        End Select

        ' A PlayCount of 0 leaves the control repeating, which happens only for flag 0 with
        ' looping on. Every other combination plays once.
        loopCt = frmMPLAY.MPLAY1.PlayCount
        frmMPLAY.MPLAY1.PlayCount = 0
        If NOWSONG.SONGFLAG <> 0 Or LOOP_FLAG = 0 Then
            frmMPLAY.MPLAY1.PlayCount = 1
        End If

        If flag = 1 Then
            If frmMPLAY.MPLAY1.PlayState = MediaPlayer.MPPlayStateConstants.mpPlaying Then
                loopTemp = frmMPLAY.MPLAY1.CurrentPosition

                frmMPLAY.MPLAY1.Stop()
                frmMPLAY.MPLAY1.Play()
                frmMPLAY.MPLAY1.CurrentPosition = loopTemp

                If frmMPLAY.MPLAY2.PlayState = MediaPlayer.MPPlayStateConstants.mpPlaying Then
                    frmMPLAY.MPLAY2.CurrentPosition = frmMPLAY.MPLAY1.CurrentPosition
                End If

            End If
        End If
    End Sub
    ''' <summary>
    ''' Called with the current position i in seconds. It counts a loop when the position falls more
    ''' than a second below the whole second stored in LOOP_tempCt, for example 65 followed by 5.2.
    ''' Once i passes SONGSTART it moves the selection start there, so later repeats skip the intro.
    ''' </summary>
    Public Function WAVE_Loop(ByRef i As Double, Optional ByVal flag As Int32 = 0) As Int16
        If LOOP_tempCt > i + 1 Then
            ' LOOP_timeLpCt counts only flag-0 repeats, while LOOP_COUNT counts every detected
            ' repeat.
            If NOWSONG.SONGFLAG = 0 Then
                LOOP_timeLpCt += 1
            End If
            LOOP_COUNT += 1
            ' The movie is realigned to the audio only while LOOP_COUNT is still below 1.
            If NOWSONG_MovieMode = 2 Then
                If LOOP_COUNT < 1 Then
                    frmMPLAY.MPLAY2.CurrentPosition = frmMPLAY.MPLAY1.CurrentPosition
                End If

                If frmMPLAY.MPLAY1.PlayState = MediaPlayer.MPPlayStateConstants.mpPlaying And frmMPLAY.MPLAY2.Duration > frmMPLAY.MPLAY2.CurrentPosition And LOOP_COUNT < 1 Then
                    frmMPLAY.MPLAY2.CurrentPosition = frmMPLAY.MPLAY1.CurrentPosition

                    frmMPLAY.MPLAY2.Play()
                End If
            End If
        End If

        ' Stored as a whole second for the next call's comparison. Callers that seek reset it to 0
        ' so a manual jump back is not counted as a loop.
        LOOP_tempCt = CInt(i)
        ' LOOP_COMPLETE makes this a one-time step per play. With LOOP_FLAG set, flag 0 and flag =
        ' 1, the first call past SONGSTART (for example i = 13 with a start of 12.5) sets the
        ' selection start and marks the step done.
        If LOOP_COMPLETE = 0 Then
            If LOOP_FLAG = 0 Then
                frmMPLAY.MPLAY1.SelectionStart = 0
            Else
                If i > NOWSONG.SONGSTART And NOWSONG.SONGFLAG = 0 And flag = 1 Then
                    frmMPLAY.MPLAY1.SelectionStart = NOWSONG.SONGSTART
                    LOOP_COMPLETE = 1
                End If
            End If
            ' Flag 2 always plays the section, so its start is applied again on every pass while
            ' LOOP_COMPLETE is 0.
            If NOWSONG.SONGFLAG = 2 Then frmMPLAY.MPLAY1.SelectionStart = NOWSONG.SONGSTART
        End If

    End Function
    ''' <summary>
    ''' Jumps back by value seconds and stops at 0: a position of 7.8 rounds to 8, and subtracting
    ''' 10 gives 0. Outside flag 2 the selection start is reset so the part before the loop point
    ''' can play again.
    ''' </summary>
    Public Sub WAVE_cmdPrev(ByVal value As Integer)
        Dim temp As Integer
        temp = CInt(frmMPLAY.MPLAY1.CurrentPosition)
        temp -= value
        If temp < 0 Then temp = 0
        If NOWSONG.SONGFLAG <> 2 Then
            frmMPLAY.MPLAY1.SelectionStart = 0
        End If
        frmMPLAY.MPLAY1.CurrentPosition = temp

        ' Cleared so WAVE_Loop does not count the jump back as a loop. Landing before SONGSTART
        ' also restarts the loop bookkeeping.
        LOOP_tempCt = 0
        If temp < NOWSONG.SONGSTART Then
            LOOP_COMPLETE = 0
            LOOP_timeLpCt = 0
            LOOP_COUNT = 0
        End If

        If NOWSONG_MovieMode = 2 Then
            Call WAVE_SeekMv()
        End If
    End Sub
    ''' <summary>
    ''' Moves forward by value seconds with no upper limit, then realigns the movie.
    ''' </summary>
    Public Sub WAVE_cmdFast(ByVal value As Integer)
        frmMPLAY.MPLAY1.CurrentPosition = frmMPLAY.MPLAY1.CurrentPosition + value
        If NOWSONG_MovieMode = 2 Then
            Call WAVE_SeekMv()
        End If
    End Sub

    ''' <summary>
    ''' Seeks to i seconds. For flags 0 and 1, i is absolute, and a target before SONGSTART resets
    ''' the selection start and loop counters as a fresh pass. For flag 2, i counts from SONGSTART,
    ''' so a start of 30 and i = 5 give 35.
    ''' </summary>
    Public Sub WAVE_Seek(ByRef i As Integer)
        Select Case NOWSONG.SONGFLAG
            Case 0, 1
                If i < NOWSONG.SONGSTART Then
                    frmMPLAY.MPLAY1.SelectionStart = 0

                    LOOP_COMPLETE = 0

                    LOOP_tempCt = 0
                    LOOP_timeLpCt = 0
                    LOOP_COUNT = 0
                End If
                frmMPLAY.MPLAY1.CurrentPosition = i

            Case 2
                frmMPLAY.MPLAY1.CurrentPosition = NOWSONG.SONGSTART + i
        End Select

        If NOWSONG_MovieMode = 2 Then
            Call WAVE_SeekMv()
        End If
    End Sub

    ''' <summary>
    ''' Aligns MPLAY2 with MPLAY1. In flag 2 the movie starts at the section start, so the offset is
    ''' SONGSTART: audio at 35 with a start of 30 puts the movie at 5. The movie is restarted only
    ''' while the audio plays, the movie has time left and no loop has been counted.
    ''' </summary>
    Public Sub WAVE_SeekMv()
        Dim startPosi As Double
        startPosi = 0
        If NOWSONG.SONGFLAG = 2 Then
            startPosi = NOWSONG.SONGSTART
            If startPosi < 0 Then startPosi = 0
        End If

        If LOOP_COUNT < 1 Then
            frmMPLAY.MPLAY2.CurrentPosition = frmMPLAY.MPLAY1.CurrentPosition - startPosi
        End If

        If frmMPLAY.MPLAY1.PlayState = MediaPlayer.MPPlayStateConstants.mpPlaying And frmMPLAY.MPLAY2.Duration > frmMPLAY.MPLAY2.CurrentPosition And LOOP_COUNT < 1 Then
            frmMPLAY.MPLAY2.CurrentPosition = frmMPLAY.MPLAY1.CurrentPosition - startPosi
            frmMPLAY.MPLAY2.Play()
        End If

    End Sub
    ''' <summary>
    ''' Copies a region of Filename starting at ad_st into wptemp_w.wav behind a fixed 44-byte
    ''' header, then fills in the header's size fields. In mode 0 the region is first searched for a
    ''' 4-byte marker and copying starts 8 bytes past it; other modes copy from ad_st. Returns 0 on
    ''' success and 9999 on any error or when the marker is missing.
    ''' </summary>
    Public Function WAVE_WAVEGET_NEW(ByRef Filename As String, ByRef ad_st As Integer, ByRef ad_ed As Integer, ByRef mode As Int16, Optional ByVal flag As Int32 = 0) As Int16
        Dim OFFSET As Integer
        Dim opf As IO.FileStream, wrf As IO.FileStream
        Dim i As Integer, p As Integer
        Dim bt55s() As Byte, btD(43) As Byte
        Dim data As Integer
        Dim err_flag As Int16

        On Error GoTo out
        '// WAVE CHUNK ACCESS

        opf = New IO.FileStream(Filename, IO.FileMode.Open, IO.FileAccess.Read)

        OFFSET = 0
        If mode = 0 Then
            ' Only the first 199 bytes from ad_st are searched. OFFSET = i + 8 skips the marker
            ' and the 4-byte length that follows it.
            ReDim bt55s(200)
            opf.Seek(ad_st, IO.SeekOrigin.Begin)
            opf.Read(bt55s, 0, 199)
            For i = 0 To 199
                If bt55s(i) = 100 Then
                    If bt55s(i + 1) = 97 And bt55s(i + 2) = 116 And bt55s(i + 3) = 97 Then
                        OFFSET = i + 8 'OFFSET,LENGTH
                        Exit For
                    End If
                End If
                If i > 199 Then
                    Exit For
                End If
            Next
            If OFFSET = 0 Then
                opf.Close()
                opf.Dispose()
                WAVE_WAVEGET_NEW = 9999
                Exit Function
            End If
        Else
            OFFSET = 0
        End If

        If flag = 0 Then
            ProgressBarEvent(2)
        End If
        ' Header template. Offsets 4 and 40 are overwritten below once the copied length is known.
        btD = New Byte() {&H52, &H49, &H46, &H46, &H84, &H6, &H94, &H0, _
                    &H57, &H41, &H56, &H45, &H66, &H6D, &H74, &H20, _
                    &H10, &H0, &H0, &H0, &H1, &H0, &H2, &H0, _
                    &H44, &HAC, &H0, &H0, &H10, &HB1, &H2, &H0, _
                    &H4, &H0, &H10, &H0, &H64, &H61, &H74, &H61, _
                    &H0, &H0, &H0, &H0}

        ReDim bt55s(88200)
        ' CreateNew throws if wptemp_w.wav already exists, which lands in the error handler and
        ' returns 9999, so the file must be removed beforehand.
        wrf = New IO.FileStream(CACHE_DIR & "\fbplay\wptemp_w.wav", IO.FileMode.CreateNew, IO.FileAccess.Write)
        wrf.Write(btD, 0, 44)
        wrf.Flush()
        opf.Seek(ad_st + OFFSET, IO.SeekOrigin.Begin)

        p = 0
        data = 0

        ' Copies whole 88199-byte blocks only while a whole block still ends before ad_st + ad_ed
        ' and the source has data left. p totals the bytes written.
        While True
            If opf.Position >= opf.Length Then Exit While

            data = 88199
            If opf.Position + data >= ad_st + ad_ed Or data = 0 Then Exit While
            opf.Read(bt55s, 0, data)
            wrf.Write(bt55s, 0, data)
            wrf.Flush()
            p += data
        End While
        opf.Close()
        opf.Dispose()

        ' GetBytes of the Long length yields 8 bytes, and the first 4 (little-endian) are written.
        ' A 1,000,044-byte file gets 1,000,036 at offset 4, and offset 40 gets the copied byte
        ' count.
        wrf.Seek(4, IO.SeekOrigin.Begin)
        bt55s = BitConverter.GetBytes(wrf.Length - 8)
        wrf.Write(bt55s, 0, 4)
        wrf.Flush()

        wrf.Seek(40, IO.SeekOrigin.Begin)
        bt55s = BitConverter.GetBytes(p)
        wrf.Write(bt55s, 0, 4)
        wrf.Flush()
        wrf.Close()
        wrf.Dispose()

        WAVE_WAVEGET_NEW = 0
        Exit Function
out:
        If Not opf Is Nothing Then opf.Close()
        If Not wrf Is Nothing Then wrf.Close()

        WAVE_WAVEGET_NEW = 9999
    End Function

    ''' <summary>
    ''' Copies ad_ed bytes starting at byte ad_st of Filename into wptemp_w.wav, overwriting any
    ''' earlier copy. Mode 1 puts a fixed 44-byte header in front and fills in its size fields.
    ''' Returns 255 when the range falls outside the file, otherwise 0.
    ''' </summary>
    Public Function WAVE_WAVEGET(ByRef Filename As String, ByRef ad_st As Integer, ByRef ad_ed As Integer, ByVal mode As Int16, Optional ByVal flag As Int32 = 0) As Int16
        Dim opf As IO.FileStream, wrf As IO.FileStream
        Dim bt55() As Byte
        Dim btD(43) As Byte

        '// WAVE CHUNK ACCESS
        If flag = 0 Then ProgressBarEvent(1)
        opf = New IO.FileStream(Filename, IO.FileMode.Open, IO.FileAccess.Read)

        ' For example, a 1,000-byte file accepts ad_st 200 with ad_ed 800 but rejects ad_ed 801.
        If ad_st < 0 Or ad_ed < 0 Or ad_st > opf.Length Or ad_ed > opf.Length - ad_st Then
            opf.Close()
            opf.Dispose()
            Return 255
        End If

        ' The whole region is held in memory at once, in an array one byte longer than needed.
        ReDim bt55(ad_ed)

        opf.Seek(ad_st, IO.SeekOrigin.Begin)
        opf.Read(bt55, 0, ad_ed)
        opf.Close()
        opf.Dispose()
        If flag = 0 Then ProgressBarEvent(2)
        '// WAVE CHUNK CREATE
        wrf = New IO.FileStream(CACHE_DIR & "\fbplay\wptemp_w.wav", IO.FileMode.Create, IO.FileAccess.Write)

        If mode = 1 Then
            btD = New Byte() {&H52, &H49, &H46, &H46, &H84, &H6, &H94, &H0, _
                        &H57, &H41, &H56, &H45, &H66, &H6D, &H74, &H20, _
                        &H10, &H0, &H0, &H0, &H1, &H0, &H2, &H0, _
                        &H44, &HAC, &H0, &H0, &H10, &HB1, &H2, &H0, _
                        &H4, &H0, &H10, &H0, &H64, &H61, &H74, &H61, _
                        &H0, &H0, &H0, &H0}
            wrf.Write(btD, 0, 44)


        End If
        wrf.Write(bt55, 0, ad_ed)
        wrf.Flush()
        ' Offset 4 gets the file length minus 8 and offset 40 the region length. For 65,536 data
        ' bytes the file is 65,580 bytes long and offset 4 holds 65,572.
        If mode = 1 Then
            Dim bt54(4) As Byte
            wrf.Seek(4, IO.SeekOrigin.Begin)
            bt54 = BitConverter.GetBytes(wrf.Length - 8)
            wrf.Write(bt54, 0, 4)
            wrf.Flush()
            wrf.Seek(40, IO.SeekOrigin.Begin)
            bt54 = BitConverter.GetBytes(ad_ed)
            wrf.Write(bt54, 0, 4)
            wrf.Flush()
        End If
        wrf.Close()
        wrf.Dispose()
    End Function
    ''' <summary>
    ''' Deletes every wptemp file at once, cache slots and working files alike.
    ''' </summary>
    Public Sub WAVE_Close()
        If Dir(CACHE_DIR & "\fbplay\wptemp*.wav") <> "" Then
            Kill(CACHE_DIR & "\fbplay\wptemp*.wav")
        End If
    End Sub
    ''' <summary>
    ''' Position in seconds. For flag 2 it is measured from the selection start, so the section
    ''' reads as starting at 0.
    ''' </summary>
    Public Function WAVE_TIME() As Double
        Select Case NOWSONG.SONGFLAG
            Case 0, 1
                WAVE_TIME = frmMPLAY.MPLAY1.CurrentPosition
            Case 2
                WAVE_TIME = frmMPLAY.MPLAY1.CurrentPosition - frmMPLAY.MPLAY1.SelectionStart
        End Select
    End Function
    ''' <summary>
    ''' The volume is passed unchanged to MPLAY1 only; the companion movie keeps its own volume.
    ''' </summary>
    Public Sub WAVE_SETVOL(ByRef vol As Integer)
        frmMPLAY.MPLAY1.Volume = vol
    End Sub
    Public Function WAVE_GETVOL() As Integer
        WAVE_GETVOL = frmMPLAY.MPLAY1.Volume
    End Function
    ''' <summary>
    ''' Reads the first 275 bytes of an OGG file, finds two loop tags and sets temp1 and temp2 in
    ''' seconds. A tag is an L whose fifth byte is S and tenth byte is =, giving the start, or an L
    ''' whose fifth byte is L and eleventh byte is =, giving a length added to the start. Up to 9
    ''' following bytes are read, keeping only digits. Returns 0, or 255 when reading fails.
    ''' </summary>
    Public Function WAVE_LoopGetOGG(ByVal fname As String) As Integer
        Dim fileNo As Integer
        Dim byteData(274) As Byte
        Dim i As Integer
        Dim sData As String
        Dim loopStart As Integer
        Dim j As Integer
        Dim loopPo0 As String, loopPo1 As String

        Dim coments As Object
        temp1 = 0
        temp2 = 0
        On Error GoTo errorF
        fileNo = FreeFile()

        FileOpen(fileNo, fname, OpenMode.Binary, OpenAccess.Read, OpenShare.Shared)
        FileGet(fileNo, byteData)

        FileClose(fileNo)
        ' The loop tags count samples; the sample rate is in the identification header, which
        ' fills the first page alone, at byte 40.
        Dim hz As Double = BitConverter.ToInt32(byteData, 40)

        ' The length tag uses loopStart as found so far, so it must come after the start tag. A
        ' start of 441000 and a length of 882000 at 44100 Hz give 10 and 30 seconds. The highest
        ' index read is 255 + 11 + 8 = 274, the last byte of the buffer.
        For i = 0 To 255
            If byteData(i) = Asc("L") Then
                If byteData(i + 4) = Asc("S") And byteData(i + 9) = Asc("=") Then
                    i += 10
                    sData = ""
                    For j = 0 To 8
                        If byteData(i + j) > 47 And byteData(i + j) < 58 Then sData += Chr(byteData(i + j))
                    Next
                    loopPo0 = sData
                    loopStart = Val(sData)
                    temp1 = loopStart / hz
                ElseIf byteData(i + 4) = Asc("L") And byteData(i + 10) = Asc("=") Then
                    i += 11
                    sData = ""
                    For j = 0 To 8
                        If byteData(i + j) > 47 And byteData(i + j) < 58 Then sData += Chr(byteData(i + j))
                    Next
                    loopPo1 = sData
                    temp2 = (Val(sData) + loopStart) / hz
                End If
            End If
        Next

        WAVE_LoopGetOGG = 0
        Exit Function

errorF:
        FileClose(fileNo)
        WAVE_LoopGetOGG = 255

    End Function

    ''' <summary>
    ''' Returns the cache-relative path of the slot holding fname, or empty when no slot does. A hit
    ''' stamps the slot with the next WvBufPr value so it counts as the newest; if several slots
    ''' match, the last one is returned.
    ''' </summary>
    Private Function Buf_Search(ByVal fname As String) As String
        Dim i As Integer
        Dim tstr As String

        Buf_Search = ""
        For i = 0 To WvBufCt
            If WvBuf(i).FILENAME = fname Then
                ' Str(7) gives " 7". Mid$ drops the leading space and Right keeps four digits,
                ' giving \fbplay\wptemp0007.wav.
                Buf_Search = "\fbplay\wptemp" & Right("0000" & Mid$(Str(i), 2), 4) & ".wav"
                WvBufPr += 1
                WvBuf(i).flag = WvBufPr
                tstr = "BUF GET=" & Buf_Search & "(" & WvBufPr & ")"
                trd_DebugMess = trd_DebugMess & tstr & vbCrLf
                DebugWrite(tstr)
            End If

        Next

    End Function

    ''' <summary>
    ''' Frees every slot keyed by fname and deletes its file when the file exists. On an error the
    ''' current slot gets flag 999999, which is above the 99999 ceiling Buf_OldBufDel scans with, so
    ''' that slot is never chosen for eviction.
    ''' </summary>
    Private Function Buf_Delete(ByVal fname As String) As Integer
        Dim i As Integer
        Dim tstr As String

        On Error GoTo ERR_

        For i = 0 To WvBufCt
            If WvBuf(i).FILENAME = fname Then
                If Dir(CACHE_DIR & "\fbplay\wptemp" & Right("0000" & Mid$(Str(i), 2), 4) & ".wav") <> "" Then
                    Kill(CACHE_DIR & "\fbplay\wptemp" & Right("0000" & Mid$(Str(i), 2), 4) & ".wav")
                    tstr = "BUF DEL=\fbplay\wptemp" & Right("0000" & Mid$(Str(i), 2), 4) & ".wav - " & fname
                    trd_DebugMess = trd_DebugMess & tstr & vbCrLf
                    DebugWrite(tstr)
                End If
                WvBuf(i).FILENAME = ""
                WvBuf(i).flag = 0
            End If
        Next


        Exit Function
ERR_:
        WvBuf(i).flag = 999999
    End Function

    ''' <summary>
    ''' Makes room for size bytes by evicting the oldest slots. It first evicts until the cache
    ''' drive has that much free space, then until the slot files plus size fit in OP_BufSize
    ''' megabytes. Returns 9999 when eviction cannot continue, otherwise 0. For example, OP_BufSize
    ''' 100 and size 20,000,000 leave a limit of 84,857,600 bytes for the existing slots.
    ''' </summary>
    Private Function Buf_Check(ByVal size As Integer) As Integer
        Dim dInfo As System.IO.DriveInfo
        Dim total As Integer
        Dim limit As Integer
        Dim i As Integer
        Dim errflag As Integer
        Dim tstr As String
        ' DriveInfo takes the first character of CACHE_DIR as the drive letter.
        dInfo = New System.IO.DriveInfo(Mid$(CACHE_DIR, 1, 1))
        Do
            If dInfo.TotalFreeSpace >= size Then
                Exit Do
            End If
            ' Each pass removes one slot. A result of 9999 means no stamped slot is left or the
            ' oldest one holds the current song.
            errflag = Buf_OldBufDel()
            If errflag = 9999 Then
                Buf_Check = 9999
                Exit Function
            End If
        Loop
        Do
            total = 0
            For i = 0 To WvBufCt
                If WvBuf(i).FILENAME <> "" Then
                    If Dir(CACHE_DIR & "\fbplay\wptemp" & Right("0000" & Mid$(Str(i), 2), 4) & ".wav") <> "" Then
                        total += FileLen(CACHE_DIR & "\fbplay\wptemp" & Right("0000" & Mid$(Str(i), 2), 4) & ".wav")
                    End If
                End If
            Next
            limit = OP_BufSize * 1024 * 1024 - size

            ' When size alone exceeds the budget the limit is 0, so every slot that can be evicted
            ' is removed.
            If limit < 0 Then limit = 0
            If total <= limit Then
                Exit Do
            End If

            errflag = Buf_OldBufDel()
            If errflag = 9999 Then
                Buf_Check = 9999
                Exit Function
            End If
        Loop

        If OP_DEBUG = 1 Then
            tstr = "BUF CHECK OK (" & Format(size, "#,#") & "byte(" & Format(size / 1048576.0#, "0.0") & "MB))"
        Else
            tstr = "BUF CHECK OK"
        End If
        DebugWrite(tstr)
        trd_DebugMess = trd_DebugMess & tstr & vbCrLf

    End Function

    ''' <summary>
    ''' Moves the working file sorcedata into a cache slot for fname and returns the slot's
    ''' cache-relative path. With OP_Cache = 1 it uses the first free slot, adds a new one, or
    ''' evicts the oldest once all 64 are full. Any other setting keeps a single slot, 0, that is
    ''' overwritten each time.
    ''' </summary>
    Private Function Buf_Add(ByVal fname As String, Optional ByVal sorcedata As String = "wptemp0.wav") As String
        Dim i As Integer

        Dim tstr As String
        Dim ret As Integer
        Dim ii As Integer

        Select Case OP_Cache
            Case 1

                ' If no free slot turns up among 0 to ii, i ends at ii + 1. That is a new slot
                ' after the highest one, or CACHE_MAX + 1 when all slots are taken.
                ii = WvBufCt
                If ii > CACHE_MAX Then ii = CACHE_MAX
                For i = 0 To ii
                    If WvBuf(i).FILENAME = "" Then Exit For
                Next
                If i > CACHE_MAX Then
                    ' Buf_OldBufDel returns the index it freed. If it refuses, slot 0 is forced
                    ' out, or slot 1 when slot 0 holds the current song.
                    ret = Buf_OldBufDel()
                    If ret <> 9999 Then
                        i = ret
                    Else
                        i = 0
                        If WvBuf(0).FILENAME = NOWSONG.SONGFILE Then i = 1
                        Buf_Delete(WvBuf(i).FILENAME)
                    End If
                End If

                ' The new slot gets the next stamp, which makes it the newest.
                WvBuf(i).FILENAME = fname
                WvBuf(i).flag = WvBufPr + 1
                WvBufPr += 1
                If i > WvBufCt Then WvBufCt = i
                If WvBufCt > CACHE_MAX Then WvBufCt = CACHE_MAX

                ' Rename moves the working file, so its name is free for the next conversion.
                Rename(CACHE_DIR & "\fbplay\" & sorcedata, CACHE_DIR & "\fbplay\wptemp" & Right("0000" & Mid$(Str(i), 2), 4) & ".wav")

                Buf_Add = "\fbplay\wptemp" & Right("0000" & Mid$(Str(i), 2), 4) & ".wav"
                tstr = "BUF SET=" & Buf_Add & "(" & WvBufPr & ")"

                trd_DebugMess = trd_DebugMess & tstr & vbCrLf
                DebugWrite(tstr)
            Case Else
                ' Single-slot mode stamps the slot with 0, which Buf_OldBufDel never chooses.
                If WvBuf(0).FILENAME <> fname Then
                    WvBuf(0).FILENAME = fname
                    WvBuf(0).flag = 0
                End If
                ' The old slot file is removed first so the rename has a free target name.
                If Dir(CACHE_DIR & "\fbplay\wptemp0000.wav") <> "" Then
                    Kill(CACHE_DIR & "\fbplay\wptemp0000.wav")
                End If
                Rename(CACHE_DIR & "\fbplay\" & sorcedata, CACHE_DIR & "\fbplay\wptemp0000.wav")
                Buf_Add = "\fbplay\wptemp0000.wav"
                tstr = "BUF SET=" & Buf_Add

                trd_DebugMess = trd_DebugMess & tstr & vbCrLf
                DebugWrite(tstr)
        End Select

    End Function
    ''' <summary>
    ''' Evicts the slot with the smallest nonzero stamp below 99999, deletes its file and returns
    ''' its index. Returns 9999 when no such slot exists, when that slot holds NOWSONG.SONGFILE (so
    ''' the playing song is never evicted), or on any error.
    ''' </summary>
    Private Function Buf_OldBufDel() As Integer
        Dim i As Integer, k As Integer
        Dim j As Long
        Dim tstr As String

        On Error GoTo ERR_


        k = WvBufCt
        j = 99999
        Buf_OldBufDel = 0
        For i = 0 To k
            If WvBuf(i).flag < j And WvBuf(i).flag <> 0 Then
                Buf_OldBufDel = i
                j = WvBuf(i).flag
            End If
        Next
        If j = 99999 Then
            Buf_OldBufDel = 9999
            Exit Function
        End If
        If WvBuf(Buf_OldBufDel).FILENAME = NOWSONG.SONGFILE Then
            Buf_OldBufDel = 9999
            Exit Function
        End If
        If Dir(CACHE_DIR & "\fbplay\wptemp" & Right("0000" & Mid$(Str(Buf_OldBufDel), 2), 4) & ".wav") <> "" Then

            Kill(CACHE_DIR & "\fbplay\wptemp" & Right("0000" & Mid$(Str(Buf_OldBufDel), 2), 4) & ".wav")
            tstr = "BUF DEL=\fbplay\wptemp" & Right("0000" & Mid$(Str(Buf_OldBufDel), 2), 4) & ".wav - " & WvBuf(Buf_OldBufDel).FILENAME & "(" & WvBuf(Buf_OldBufDel).flag & ")"
            trd_DebugMess = trd_DebugMess & tstr & vbCrLf
            DebugWrite(tstr)
        End If

        WvBuf(Buf_OldBufDel).FILENAME = ""
        WvBuf(Buf_OldBufDel).flag = 0


        Exit Function
ERR_:
        Buf_OldBufDel = 9999
    End Function
    ''' <summary>
    ''' Resets the cache. Deletes leftover wptemp files under cpath, creates the fbplay folder when
    ''' it is missing, and clears all slots and counters. An empty cpath only clears the table.
    ''' </summary>
    Public Sub Buf_Init(ByVal cpath As String)
        Dim i As Integer

        If cpath <> "" Then
            If Dir(cpath & "\fbplay\wptemp*.wav") <> "" Then
                Kill(cpath & "\fbplay\wptemp*.wav")
            End If
            If Dir(cpath & "\fbplay", FileAttribute.Directory) = "" Then
                MkDir(cpath & "\fbplay")
            End If
        End If

        For i = 0 To CACHE_MAX
            WvBuf(i).FILENAME = ""
            WvBuf(i).flag = 0
        Next
        WvBufCt = 0
        WvBufPr = 0
        OldWaveFile = ""
    End Sub

    ''' <summary>
    ''' Resolves a #-addressed WAV to a cache-relative path. The name is read as source#start/length
    ''' with 8 hex digits each, so a.dat#0000A000/00010000 needs 65,536 bytes of space. On a cache
    ''' miss the region is extracted to wptemp_w.wav and moved into a slot. Returns OM when no space
    ''' can be made and empty when extraction fails. For the same name as OldWaveFile it returns
    ''' only what Buf_Search found.
    ''' </summary>
    Private Function WAVE_EXTEND1(ByVal fname As String, Optional ByVal flag As Int32 = 0) As String
        Dim Buf As String
        Dim Size As Long
        Dim ps As Integer

        Buf = Buf_Search(fname)
        If OldWaveFile <> fname Then
            If Buf = "" Then
                Size = Val("&H" & Mid(fname, InStr(InStr(fname, "#"), fname, "/") + 1, 8) & "&")
                ps = Buf_Check(Size)
                If ps = 9999 Then
                    WAVE_EXTEND1 = "OM"
                    Exit Function
                End If
                WAVE_EXTEND1 = WAVE_EXTEND1SUB(fname, flag)
                If WAVE_EXTEND1 = "" Then Exit Function
                Buf = Buf_Add(fname, "wptemp_w.wav")
            End If
        End If

        WAVE_EXTEND1 = Buf

    End Function

    ''' <summary>
    ''' Extracts the region named by fName into wptemp_w.wav through WAVE_WAVEGET and returns that
    ''' cache-relative name, or empty when the range does not fit the source. The source is the text
    ''' before #, and a ! anywhere in the name selects mode 1, which puts a header in front. For
    ''' example, #0000A000/00010000 reads 65,536 bytes from offset 40,960.
    ''' </summary>
    Private Function WAVE_EXTEND1SUB(ByVal fName As String, ByVal flag As Int32) As String
        Dim adt_st As Long, adt_ed As Long
        Dim p As Integer
        Dim errflag As Int16

        p = InStr(fName, "#")
        adt_st = Val("&H" & Mid(fName, p + 1, 8))
        adt_ed = Val("&H" & Mid(fName, InStr(p, fName, "/") + 1, 8) & "&")

        If fName <> OldWaveFile Then
            If Dir(CACHE_DIR & "\fbplay\wptemp_w.wav") <> "" Then
                Kill(CACHE_DIR & "\fbplay\wptemp_w.wav")
            End If
            errflag = 0
            If InStr(fName, "!") Then
                errflag = 1
            End If
            errflag = WAVE_WAVEGET(Mid$(fName, 1, p - 1), adt_st, adt_ed, errflag, flag)
            If errflag = 255 Then
                WAVE_EXTEND1SUB = ""
                Exit Function
            End If
        End If
        WAVE_EXTEND1SUB = "\fbplay\wptemp_w.wav"
    End Function

    ''' <summary>
    ''' Decodes an OGG file into a cached WAV through expand and returns the slot's cache-relative
    ''' path; a cache hit returns the cached path, and OM means Buf_Check cannot make room. The
    ''' space needed is estimated from sTime: 10 seconds gives 10 × 44100 × 4 + 2,097,152 =
    ''' 3,861,152 bytes. With sTime 0 the estimate is ten times the file size.
    ''' </summary>
    Private Function WAVE_EXTEND2(ByVal Fname As String, ByVal sTime As Double, Optional ByVal flag As Int32 = 0) As String
        Dim Buf As String
        Dim Size As Long
        Dim ps As Integer

        Buf = Buf_Search(Fname)
        If OldWaveFile <> Fname Then
            If Buf = "" Then
                If Dir(CACHE_DIR & "\fbplay\wptemp_o.wav") <> "" Then
                    Kill(CACHE_DIR & "\fbplay\wptemp_o.wav")
                End If

                If flag = 0 Then ProgressBarEvent(1)
                If sTime = 0 Then
                    Size = FileLen(Fname) * 10
                Else
                    Size = CLng(sTime * 44100# * 4 + 2097152)
                End If
                ps = Buf_Check(Size)
                If ps = 9999 Then
                    WAVE_EXTEND2 = "OM"
                    Exit Function
                End If
                expand(Fname, CACHE_DIR & "\fbplay\wptemp_o.wav")
                Buf = Buf_Add(Fname, "wptemp_o.wav")
            End If
        End If
        WAVE_EXTEND2 = Buf
        If flag = 0 Then
            ProgressBarEvent(2)
        End If
    End Function
    ''' <summary>
    ''' Returns 255 when the first four bytes differ from the fixed signature, else 0. FileGet at
    ''' position 1 reads from the start of the file.
    ''' </summary>
    Private Function WvHdrCheck(ByVal fname As String) As Integer
        Dim headBytes(4) As Byte
        Dim fileNo As Integer
        fileNo = FreeFile()

        FileOpen(fileNo, fname, OpenMode.Binary, OpenAccess.Read, OpenShare.Shared)
        FileGet(fileNo, headBytes, 1)
        FileClose(fileNo)

        If headBytes(0) <> &H52 Or headBytes(1) <> &H49 _
            Or headBytes(2) <> &H46 Or headBytes(3) <> &H46 Then
            Return 255
        End If
    End Function
    ''' <summary>
    ''' Finds the sampling rate. It steps byte by byte through the first 255 positions looking for
    ''' an Integer equal to the marker constant, then reads the Integer 12 bytes later. Returns 0
    ''' when the marker is not found.
    ''' </summary>
    Public Function WvHzGet(ByVal fname As String) As Integer
        Dim fileNo As Integer
        Dim pos As Integer
        Dim smphz As Integer
        Dim dtemp As Integer

        fileNo = FreeFile()
        FileOpen(fileNo, fname, OpenMode.Binary, OpenAccess.Read, OpenShare.Shared)
        pos = 1
        Do While pos + 3 <= LOF(fileNo)
            FileGet(fileNo, dtemp, pos)
            If dtemp = &H20746D66 Then
                FileGet(fileNo, smphz, pos + 12)
                Exit Do
            End If
            pos += 1
            If pos > 255 Then
                Exit Do
            End If
        Loop
        FileClose(fileNo)
        WvHzGet = smphz

    End Function

    ''' <summary>
    ''' Converts a DEC file, plain or #-addressed, into a cached WAV. The payload is copied block by
    ''' block behind a 78-byte header, the header's length fields are filled in, and the result
    ''' moves into a slot through Buf_Add. Returns the slot path, the cached path on a hit, or OM
    ''' when space cannot be made, and no path when the payload is not found or an error occurs.
    ''' </summary>
    Private Function WAVE_EXTEND4(ByVal fname As String) As String
        Dim Buf As String
        Dim tempbuf As String
        Dim tstr As String
        Dim i As Integer, k As Integer
        Dim bt1(21000) As Byte, opf As IO.FileStream, wrf As IO.FileStream
        Dim pos As Long
        Dim total As Integer, filesize As Long, posD As Long
        Dim channel As Integer
        Dim samplingrate As Long
        Dim delimitor As Integer
        Dim coefficientIndex As Integer

        Dim srcName As String
        Dim btD(77) As Byte
        Dim sConment As String
        sConment = ""

        Buf = Buf_Search(fname)

        If OldWaveFile = fname Or Buf <> "" Then
            WAVE_EXTEND4 = Buf
            Exit Function
        End If
        On Error GoTo ERR_

        srcName = fname
        ProgressBarEvent(1)

        delimitor = InStr(srcName, "#")
        If delimitor Then
            filesize = Val("&H" & Mid$(srcName, InStr(delimitor, srcName, "/") + 1, 8) & "&")

            ' Space is reserved as a multiple of the source size. An embedded file, which is
            ' extracted first, needs 2.1 times its region; a plain file needs 1.1 times its size,
            ' so 1,000,000 bytes reserves 1,100,000.
            k = Buf_Check(filesize * 2.1)
            If k = 9999 Then
                Return "OM"
            End If

            srcName = WAVE_EXTEND1SUB(srcName, 1)
            If srcName = "" Then Return (sConment)
            srcName = CACHE_DIR & srcName
        Else
            k = Buf_Check(FileLen(srcName) * 1.1)
            If k = 9999 Then
                Return "OM"
            End If
        End If

        opf = New IO.FileStream(srcName, IO.FileMode.Open, IO.FileAccess.Read)
        opf.Read(bt1, 0, 50)
        ' A file that does not start with the signature's first byte carries a leading block whose
        ' length is the Integer at byte 12. Reading resumes 5 bytes past that value, and posD
        ' keeps this base so later offsets are measured from it.
        If bt1(0) <> &H52 Then
            filesize = BitConverter.ToInt32(bt1, 12)
            opf.Seek(filesize + 5, IO.SeekOrigin.Begin)
            posD = filesize + 5
            opf.Read(bt1, 0, 50)
        End If

        k = 0
        filesize = 0
        ' filesize is reused here as the payload offset. In a path with # it points 8 bytes past
        ' the 4-byte marker; otherwise it is the index of the byte sequence 0, 80, 0, 0. Both
        ' scans stop after about 52 bytes, and 0 means nothing was found.
        If InStr(srcName, "#") <> 0 Then
            While True
                If bt1(k) = 100 Then
                    If bt1(k + 1) = 97 And bt1(k + 2) = 116 And bt1(k + 3) = 97 Then
                        filesize = k + 8 'OFFSET,LENGTH
                        Exit While
                    End If
                End If
                If k > 50 Then
                    Exit While
                End If
                k += 1
            End While
        Else
            k = 0
            filesize = 0
            While True
                If bt1(k) = 0 Then
                    If bt1(k + 1) = 80 And bt1(k + 2) = 0 And bt1(k + 3) = 0 Then
                        filesize = k
                        Exit While
                    End If
                End If
                If k > 50 Then
                    Exit While
                End If
                k += 1
            End While
        End If
        ' No payload was found, so the function ends without a path, which callers treat as a
        ' failed conversion.
        If filesize = 0 Then
            opf.Close()
            opf.Dispose()
            Exit Function
        End If


        ProgressBarEvent(2)

        ' 78-byte header template. Offsets 4 and 74 are filled in after copying.
        btD = New Byte() {&H52, &H49, &H46, &H46, &H0, &H0, &H0, &H0, _
                  &H57, &H41, &H56, &H45, &H66, &H6D, &H74, &H20, _
                  &H32, &H0, &H0, &H0, &H2, &H0, &H2, &H0, _
                  &H44, &HAC, &H0, &H0, &H47, &HAD, &H0, &H0, _
                  &H0, &H8, &H4, &H0, &H20, &H0, &HF4, &H7, _
                  &H7, &H0, &H0, &H1, &H0, &H0, &H0, &H2, _
                  &H0, &HFF, &H0, &H0, &H0, &H0, &HC0, &H0, _
                  &H40, &H0, &HF0, &H0, &H0, &H0, &HCC, &H1, _
                  &H30, &HFF, &H88, &H1, &H18, &HFF, &H64, &H61, _
                  &H74, &H61, &H0, &H0, &H0, &H0}

        If Dir(CACHE_DIR & "\fbplay\wptemp0.wav") <> "" Then
            Kill(CACHE_DIR & "\fbplay\wptemp0.wav")
        End If

        wrf = New IO.FileStream(CACHE_DIR & "\fbplay\wptemp0.wav", IO.FileMode.CreateNew, IO.FileAccess.Write)

        wrf.Write(btD, 0, 78)
        wrf.Flush()
        opf.Seek(filesize + posD, IO.SeekOrigin.Begin)

        total = 0
        ' Each block starts with 8 bytes whose first 4 hold its length as a little-endian Int32,
        ' so a length of 2048 copies the next 2048 bytes. Copying stops at the end of the file, at
        ' a zero length, or when a block would run past the end. A length larger than bt1 raises
        ' an error that ends in the handler.
        While True
            If opf.Position >= opf.Length Then Exit While

            opf.Read(bt1, 0, 8)
            pos = BitConverter.ToInt32(bt1, 0)
            If opf.Position + pos > opf.Length Or pos = 0 Then Exit While

            opf.Read(bt1, 0, pos)
            wrf.Write(bt1, 0, pos)
            wrf.Flush()
            total += pos
        End While
        With opf
            .Close()
            .Dispose()
        End With
        With wrf
            ' Offset 4 gets the file length minus 8 and offset 74 the total payload. For 100,000
            ' payload bytes the file is 100,078 bytes long and offset 4 holds 100,070.
            .Seek(4, IO.SeekOrigin.Begin)
            bt1 = BitConverter.GetBytes(.Length - 8)
            .Write(bt1, 0, 4)
            .Flush()
            .Seek(74, IO.SeekOrigin.Begin)
            bt1 = BitConverter.GetBytes(total)
            .Write(bt1, 0, 4)
            .Flush()
            .Close()
            .Dispose()
        End With

        ProgressBarEvent(3)

        WAVE_EXTEND4 = Buf_Add(fname, "wptemp0.wav")

        ' The extracted source of an embedded file is no longer needed once it has been converted.
        If Dir(CACHE_DIR & "\fbplay\wptemp_w.wav") <> "" Then
            Kill(CACHE_DIR & "\fbplay\wptemp_w.wav")
        End If

        Exit Function
ERR_:
        If Not opf Is Nothing Then opf.Close()
        If Not wrf Is Nothing Then wrf.Close()

        WAVE_EXTEND4 = sConment

    End Function

    ''' <summary>
    ''' Prepares the cached WAV for fname ahead of playback without touching the players. Returns 0
    ''' when the file is ready or nothing is needed, 128 for a WAV without #, 250 when extraction or
    ''' conversion fails, and 245 when space cannot be made. Returns 255 for a failed header check,
    ''' for OGG mode with a name lacking OGG, and for MP3 and movie modes. OGG with OP_OggEng other
    ''' than 1 returns 0 without doing any work.
    ''' </summary>
    Public Function WAVE_EXTENDC( _
    ByVal fname As String, _
    ByVal sMode As Int16, _
    ByVal sTime As Double) As Int16
        Dim tempExt As String
        Dim Lmark As Int16

        tempExt = ""
        Lmark = 0
        tempExt = StrConv(fname, vbUpperCase)

        Select Case sMode

            Case MODE_WAV
                Lmark = InStr(fname, "#")
                If Lmark Then '# THRU
                    tempExt = WAVE_EXTEND1(fname)
                    If tempExt = "" Then
                        WAVE_EXTENDC = 250
                        Exit Function
                    ElseIf tempExt = "OM" Then
                        WAVE_EXTENDC = 245
                        Exit Function
                    End If
                    tempExt = CACHE_DIR & tempExt
                Else
                    trd_DebugMess = trd_DebugMess & "No Read - WAVE File" & vbCrLf
                    WAVE_EXTENDC = 128
                    Exit Function

                End If
                If WvHdrCheck(tempExt) = 255 Then
                    Buf_Delete(fname)
                    WAVE_EXTENDC = 255
                    Exit Function
                End If

            Case MODE_WAV2
                WAVE_EXTENDC = 255
                Exit Function
            Case MODE_OGG
                If InStr(tempExt, "OGG") = 0 Then WAVE_EXTENDC = 255 : Exit Function
                If OP_OggEng = 1 Then
                    tempExt = WAVE_EXTEND2(fname, sTime)
                    If tempExt = "OM" Then
                        WAVE_EXTENDC = 245 : Exit Function
                    End If

                    tempExt = CACHE_DIR & tempExt
                    If WvHdrCheck(tempExt) = 255 Then
                        Buf_Delete(fname)
                        WAVE_EXTENDC = 255
                        Exit Function
                    End If
                End If

            Case MODE_DEC
                tempExt = WAVE_EXTEND4(fname)
                If tempExt = "" Then
                    Buf_Delete(fname)
                    WAVE_EXTENDC = 250
                    Exit Function
                ElseIf tempExt = "OM" Then
                    WAVE_EXTENDC = 245
                    Exit Function
                End If
                tempExt = CACHE_DIR & tempExt
                If WvHdrCheck(tempExt) = 255 Then
                    Buf_Delete(fname)
                    WAVE_EXTENDC = 255
                    Exit Function
                End If
            Case MODE_MOV
                WAVE_EXTENDC = 255
                Exit Function

        End Select

        WAVE_EXTENDC = 0

    End Function
    ''' <summary>
    ''' Gives a raw PCM file a header by copying it to wptemp0.wav, overwriting its first 16 bytes
    ''' and the 4 bytes at offset 36, and then moving it into a slot. The size field is the file
    ''' length minus 8, so 1,000,044 gives 1,000,036. A #-addressed file is extracted first. Returns
    ''' the slot path, the cached path on a hit, or OM when space cannot be made.
    ''' </summary>
    Private Function WAVE_EXTEND5(ByVal fname As String) As String
        Dim Buf As String
        Dim tempbuf As String
        Dim filesize As Integer
        Dim bt1(20000) As Byte, opf As IO.FileStream, wrf As IO.FileStream
        Dim btD(77) As Byte
        Dim btRIFF() As Byte, btDATA(3) As Byte
        Dim isize() As Byte

        Buf = Buf_Search(fname)

        If OldWaveFile = fname Or Buf <> "" Then
            WAVE_EXTEND5 = Buf
            Exit Function
        End If
        tempbuf = fname
        If InStr(fname, "#") Then
            If Buf_Check(Val("&H" & Mid(fname, InStr(InStr(fname, "#"), fname, "/") + 1, 8) & "&")) = 9999 Then Return "OM"
            tempbuf = CACHE_DIR & WAVE_EXTEND1SUB(fname, 0)
        End If
        ProgressBarEvent(1)

        btRIFF = New Byte() {&H52, &H49, &H46, &H46, &H0, &H0, &H0, &H0, _
                  &H57, &H41, &H56, &H45, &H66, &H6D, &H74, &H20}

        btDATA = {&H64, &H61, &H74, &H61}

        If Dir(CACHE_DIR & "\fbplay\wptemp0.wav") <> "" Then
            Kill(CACHE_DIR & "\fbplay\wptemp0.wav")
        End If

        My.Computer.FileSystem.CopyFile(tempbuf, CACHE_DIR & "\fbplay\wptemp0.wav", True)
        ' Clears attributes copied from the source, such as read-only, so the copy can be opened
        ' for writing.
        File.SetAttributes(CACHE_DIR & "\fbplay\wptemp0.wav", FileAttributes.Normal)


        On Error GoTo ERR_


        ProgressBarEvent(2)

        filesize = FileLen(tempbuf)
        isize = BitConverter.GetBytes(filesize - 8)
        Array.Copy(isize, 0, btRIFF, 4, 4)

        wrf = New IO.FileStream(CACHE_DIR & "\fbplay\wptemp0.wav", IO.FileMode.Open, IO.FileAccess.Write)
        With wrf
            .Seek(0, IO.SeekOrigin.Begin)
            .Write(btRIFF, 0, 16)

            .Seek(36, IO.SeekOrigin.Begin)
            .Write(btDATA, 0, 4)
            .Flush()
            .Close()
            .Dispose()
        End With


        ProgressBarEvent(3)

        WAVE_EXTEND5 = Buf_Add(fname, "wptemp0.wav")

        If Dir(CACHE_DIR & "\fbplay\wptemp_w.wav") <> "" Then
            Kill(CACHE_DIR & "\fbplay\wptemp_w.wav")
        End If

        Exit Function
ERR_:
        wrf.Close()
        wrf.Dispose()

    End Function
    ''' <summary>
    ''' Sets the progress bars on both main forms to the same stage; this module uses values 1 to 3.
    ''' </summary>
    Public Function ProgressBarEvent(ByVal value As Integer) As Integer
        frmMain.ProgressBar1.Value = value
        frmMain2.ProgressBar1.Value = value
    End Function

End Module
