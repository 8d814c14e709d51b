' Runs the player's transport commands (play, stop, pause, seek, previous and next, fade-out),
' volume and balance, the shuffled random order, the lookup of song files and a few display
' toggles. The procedures share module and global state: SONGDATA and SONGMAX hold the list,
' SONGNO is the current index, NOWSONG is the working copy of the entry being played, and
' PlayerState holds "STOP", "PLAY", "PAUSE" or "FADE". SongOpen adds an entry and then calls
' cmdPlay. cmdPlay copies the entry into NOWSONG, resolves its path with FilePathSearch, opens and
' starts the wave or MIDI engine, then updates the forms. cmdStop undoes the playback state, and
' its early exit on "STOP" lets it be called at any time.
Imports System.IO

Module Module3
    ''' <summary>
    ''' Reset to 0 at the start of each cmdPlay.
    ''' </summary>
    Public FdoutFlag As Short
    ''' <summary>
    ''' Reset to 0 each time cmdPause enters the paused state.
    ''' </summary>
    Public PtimeCount As Short
    ''' <summary>
    ''' Valid indexes are 0 to SONGMAX. RndModeInit rebuilds it whenever SongOpen changes the list
    ''' size, and RndMode reads it.
    ''' </summary>
    Public RndSongNo() As Short 'ランダムモード用曲順配列
    ''' <summary>
    ''' Set back to 0 when a list file is loaded and when RndMode passes the end of a round. cmdPlay
    ''' shows it as the "[R&lt;n&gt;]" prefix in random mode.
    ''' </summary>
    Public RndSongCt As Integer 'ランダムモード用プレイカウンタ

    Public FadeCt As Short
    ''' <summary>
    ''' Bit flags combined with Or for the status marks.
    ''' </summary>
    Public dmFlag As Integer
    ''' <summary>
    ''' Each flag is a separate power of two, so flags combine with Or and test with And. Working
    ''' the products: dmRESERVE1 is 256, dmFADE is 1024, dmLOOP is 2048, dmREP is 4096, dmWMP is
    ''' 8192, dmVBMIDI is 32768 and dmMIDIMODE is 65536. The values 512 and 16384 are not assigned.
    ''' </summary>
    Public Const dmNone As Integer = 0
    Public Const dmWAV As Integer = 1
    Public Const dmDAT As Integer = 2
    Public Const dmOGG As Integer = 4
    Public Const dmDEC As Integer = 8
    Public Const dm2DATA As Integer = 16
    Public Const dmMOV As Integer = 32
    Public Const dmMIDI As Integer = 64
    Public Const dmCDDA As Integer = 128
    Public Const dmRESERVE1 As Integer = 128 * 2
    Public Const dmFADE As Integer = 128 * 8
    Public Const dmLOOP As Integer = 128 * 16
    Public Const dmREP As Integer = 128 * 32
    Public Const dmWMP As Integer = 128 * 64
    Public Const dmVBMIDI As Integer = 128 * 256
    Public Const dmMIDIMODE As Integer = 128 * 512

    Public trd_no As Short = 0
    ''' <summary>
    ''' While this is 999, cmdPlay only sets trd_PlayWait to 1 and returns without opening anything.
    ''' </summary>
    Public trd_st As Short = 0
    ''' <summary>
    ''' cmdPlay copies the drive list selection here before calling FilePathSearch. Values 0 and 1
    ''' pick a DriveSearch mode, and any other value indexes DriveList.
    ''' </summary>
    Public trd_dl As Short
    Public trd_PlayWait As Short = 0
    ''' <summary>
    ''' Cleared by cmdPlay. cmdFade sets it to 1 whenever it enters the cache read-ahead branch,
    ''' whether or not a file was actually read.
    ''' </summary>
    Public trd_ReadFlag As Short = 0

    Public trdDEC As Threading.Thread

    ''' <summary>
    ''' Applies OP_FntColor to the time, mode, loop and title labels and OP_BkColor to Panel1.
    ''' cmdStop and cmdPause restore only the two time labels, on their own.
    ''' </summary>
    Public Sub ColorSet()
        frmMain.lblTime.ForeColor = OP_FntColor
        frmMain.lblTimeDammy.ForeColor = OP_FntColor
        frmMain.lblTimeMin.ForeColor = OP_FntColor
        frmMain.lblTimeMode.ForeColor = OP_FntColor
        frmMain.lblMode.ForeColor = OP_FntColor
        frmMain.lblLoopTime.ForeColor = OP_FntColor
        frmMain.lblSongTitle.ForeColor = OP_FntColor
        frmMain.lblLoop.ForeColor = OP_FntColor
        frmMain.Panel1.BackColor = OP_BkColor
    End Sub

    ''' <summary>
    ''' Plays SONGDATA(SONGNO). It copies the entry into NOWSONG, resolves the path, opens the
    ''' engine chosen by mode, writes the measured times back to the list, sizes the movie window,
    ''' sets the seek bar and marks, and starts playback and the UI timers. Every failure goes
    ''' either to LABEL02 or to the Err handler. Both call cmdStop, reset the cursor and progress
    ''' bars, and disable the seek bar.
    ''' </summary>
    Public Sub cmdPlay()
        Dim dwReturn As Long
        Dim r As Double
        Dim opbuf As String = ""
        Dim MaxPath As Long
        Dim p As Integer
        On Error GoTo Err
        ' p records the stage reached, and the Err handler adds it to the message as "ErrNo.".
        p = 0
        If trd_st = 999 Then
            trd_PlayWait = 1
            Exit Sub
        End If
        trd_PlayWait = 0
        trd_ReadFlag = 0

        frmMain.TIMER_SET6(False)

        ' With an empty list, the user is asked for a file through SongSelect. SongOpen appends
        ' the entry and calls cmdPlay again, so this call just returns.
        If SONGMAX < 0 Then
            SongOpen(frmMain.SongSelect(), 1)
            Exit Sub
        End If
        ' SongOpen leaves SONGNO at -1 after loading a list file, so the first play starts at
        ' entry 0.
        If SONGNO = -1 Then SONGNO = 0
        FdoutFlag = 0
        LOOP_COUNT = 0
        p = 1

        If PlayerState <> "STOP" Then Call cmdStop()
        Application.DoEvents()

        p = 2

        If LST_SelectNo <> -1 Then frmMain.ListIconOff()
        p = 3
        frmMain.ListView1.SelectedItems.Clear()
        ' The ListView rows match SONGDATA indexes, so SONGNO must lie in 0 to SONGMAX here.
        frmMain.ListView1.Items(SONGNO).Selected = True
        frmMain.ListView1.Select()
        frmMain.ToolStripButton3.Enabled = True
        frmMain.ToolStripButton4.Enabled = True
        frmMain.ToolStripButton5.Enabled = True
        frmMain.ToolStripButton6.Enabled = True


        p = 4
        If SONGDATA(SONGNO).SONGFILE = "" Then
            ErrWindow("ファイル名が指定されていません", 1)
            Exit Sub
        End If

        ' An entry named "-" returns silently, before the cursor or title are changed.
        If SONGDATA(SONGNO).SONGFILE = "-" Then Exit Sub

        NOWSONG.SONGFILE = SONGDATA(SONGNO).SONGFILE
        ' A name without a drive letter, leading "\" or leading "/" gets "\" added, so a drive or
        ' search path can be put in front of it.
        If Mid(NOWSONG.SONGFILE, 2, 1) <> ":" And Mid(NOWSONG.SONGFILE, 1, 1) <> "\" And Mid(NOWSONG.SONGFILE, 1, 1) <> "/" Then NOWSONG.SONGFILE = "\" + NOWSONG.SONGFILE

        NOWSONG.SONGTITLE = SONGDATA(SONGNO).SONGTITLE
        NOWSONG.SONGFLAG = SONGDATA(SONGNO).SONGFLAG
        NOWSONG.SONGMODE = SONGDATA(SONGNO).SONGMODE
        NOWSONG.SONGTIME = SONGDATA(SONGNO).SONGTIME
        NOWSONG.SONGSTART = SONGDATA(SONGNO).SONGSTART
        NOWSONG.SONGEND = SONGDATA(SONGNO).SONGEND
        NOWSONG.SONGMOVIE = SONGDATA(SONGNO).SONGMOVIE
        ' The same prefix rule as the song file, except an empty movie name stays empty.
        If Mid(NOWSONG.SONGMOVIE, 2, 1) <> ":" And Mid(NOWSONG.SONGMOVIE, 1, 1) <> "\" And Mid(NOWSONG.SONGMOVIE, 1, 1) <> "/" And NOWSONG.SONGMOVIE <> "" Then _
           NOWSONG.SONGMOVIE = "\" + NOWSONG.SONGMOVIE
        NOWSONG.SONGFADETIME = SONGDATA(SONGNO).SONGFADETIME

        DebugWrite("Song Open - " + NOWSONG.SONGFILE, 0)
        frmMain.lblSongTitle.Font = New Font(OP_FontName, frmMain.lblSongTitle.Font.Size, FontStyle.Regular)
        frmMain.lblSongTitle.Text = "[曲データ読込み中 - " & Mid(GetFile(NOWSONG.SONGFILE), InStr(GetFile(NOWSONG.SONGFILE), "\") + 1) & " ]"

        ' During loading, only the LOOP and REP bits of dmFlag are shown. The per-song marks
        ' return once playback starts.
        frmMain.DisplayMark((dmFlag And dmLOOP) + (dmFlag And dmREP))
        frmMain.lblLoopTime.Text = ""
        frmMain.lblLoopPrint()

        frmMain.Panel1.Refresh()
        frmMain.Cursor = Cursors.WaitCursor
        CACHE_DIR = OP_CacheDir

        p = 5
        trd_dl = frmMain.DriveListBox.SelectedIndex

        NOWSONG.SONGFILE = FilePathSearch(NOWSONG.SONGFILE)

        ' "#" separates a container file from a reference inside it, and MaxPath is the length
        ' before the "#". For "C:\a\b.dat#x/0001F400", MaxPath is 10. The eight hex digits after
        ' the first "/" that follows the "#" are shown as a byte count: "0001F400" gives
        ' "128,000".
        MaxPath = InStr(NOWSONG.SONGFILE, "#") - 1
        If MaxPath > 0 Then
            frmMain.lblSongTitle.Text = "[曲データ展開中 - " & Format(Val("&H" & Mid(NOWSONG.SONGFILE, InStr(InStr(NOWSONG.SONGFILE, "#"), NOWSONG.SONGFILE, "/") + 1, 8) & "&"), "#,#") & "バイト]"
            frmMain.ProgressBar1.Visible = True
            frmMain.ProgressBar1.Value = 0
            frmMain2.ProgressBar1.Visible = True
            frmMain2.ProgressBar1.Value = 0
        End If

        ' With no "#", InStr gives 0, MaxPath becomes -1 and the whole name is used. A "#" in the
        ' first position also falls back to the whole name.
        If MaxPath < 1 Then MaxPath = Len(NOWSONG.SONGFILE)

        ' Only the container part before "#" has to exist on disk.
        If File.Exists(Mid(NOWSONG.SONGFILE, 1, MaxPath)) = False Then
            frmMain.MV_Init()
            ErrWindow("曲データが見つかりません" + opbuf, 1)
            GoTo LABEL02
        End If

        If SONGDATA(SONGNO).SONGMODE = MODE_OGG Or SONGDATA(SONGNO).SONGMODE = MODE_DEC Then
            frmMain.ProgressBar1.Visible = True
            frmMain.ProgressBar1.Value = 0
            frmMain2.ProgressBar1.Visible = True
            frmMain2.ProgressBar1.Value = 0
        End If
        ' Reset before the open call. The movie sizing below reads it afterwards, so a value of 1
        ' or 2 can only come from that call.
        NOWSONG_MovieMode = 0
        frmMPLAY.MPLAY1.Visible = False
        frmMPLAY.MPLAY2.Visible = False
        frmMain.lblSongTitle.Refresh()
        frmMain2.lblSongTitle.Refresh()

        p = 6

        ' If frmValue is 255 after the open, playback is skipped and the code falls through to the
        ' LABEL02 cleanup.
        frmValue = 0
        ' Modes 0 to 15 use the wave engine and MODE_MIDI the MIDI engine. Any other mode goes
        ' straight to LABEL01 without opening anything.
        Select Case SONGDATA(SONGNO).SONGMODE 'READY
            Case 0 To 15 '0-15(WAVEPLAY)
                ' Return codes 100, 200, 254 and 255 are failures with their own messages. Every
                ' other value counts as success.
                dwReturn = WAVE_cmdOpen(LOOP_FLAG)
                Select Case dwReturn
                    Case 100
                        ErrWindow("ファイルを開けません", 1)
                        frmMain.MV_Init()
                        GoTo LABEL02
                    Case 200
                        ErrWindow("空き容量不足。展開フォルダを別のドライブにして下さい", 1)
                        frmMain.MV_Init()
                        GoTo LABEL02
                    Case 254
                        ErrWindow("このファイルは再生できません", 1)
                        frmMain.MV_Init()
                        GoTo LABEL02
                    Case 255
                        ErrWindow("ＷＡＶＥデータではありません", 1)
                        frmMain.MV_Init()
                        GoTo LABEL02
                    Case Else
                        GoTo LABEL01
                End Select

            Case MODE_MIDI
                SYS_MIDIMODE = OP_MidiEng
                VBMIDI_Interval = OP_MidiEngInt
                dwReturn = MIDI_cmdOpen(SONGNO)


                ' Only 255 and 250 are treated as failures. Values 251 to 254 and all others
                ' continue to LABEL01.
                Select Case dwReturn
                    Case 250 To 255
                        Select Case dwReturn
                            Case 255
                                ErrWindow("ＭＩＤＩデータではありません", 1)
                                frmMain.MV_Init()
                                GoTo LABEL02
                            Case 250
                                ErrWindow("ＳＭＦフォーマット２のデータは再生できません", 1)
                                frmMain.MV_Init()
                                GoTo LABEL02

                        End Select
                End Select

        End Select
LABEL01:
        ' The open may have measured the length and loop points, so they are written back to keep
        ' the list entry up to date.
        SONGDATA(SONGNO).SONGTIME = NOWSONG.SONGTIME
        SONGDATA(SONGNO).SONGSTART = NOWSONG.SONGSTART
        SONGDATA(SONGNO).SONGEND = NOWSONG.SONGEND
        ' A title that is empty or equals the default file-name title takes NOWSONG's title.
        ' Otherwise the user's list title wins and replaces NOWSONG's.
        If SONGDATA(SONGNO).SONGTITLE = "" Or SONGDATA(SONGNO).SONGTITLE = GetFile("\" & SONGDATA(SONGNO).SONGFILE) Then _
            SONGDATA(SONGNO).SONGTITLE = NOWSONG.SONGTITLE Else NOWSONG.SONGTITLE = SONGDATA(SONGNO).SONGTITLE

        p = 7


        ' r stays 0 when no size item is checked.
        If frmMPLAY.MenuSize050.Checked = True Then r = 0.5
        If frmMPLAY.MenuSize100.Checked = True Then r = 1
        If frmMPLAY.MenuSize150.Checked = True Then r = 1.5
        If frmMPLAY.MenuSize200.Checked = True Then r = 2

        Select Case NOWSONG_MovieMode
            Case 0
                NOWSONG_MovieX = 320
                NOWSONG_MovieY = 240
                frmMPLAY.MPLAY1.Visible = False
                frmMPLAY.MPLAY2.Visible = False
                frmMPLAY.Width = 320
                frmMPLAY.Height = 240
            Case 1
                With frmMPLAY
                    .MPLAY1.Height = 10
                    .MPLAY1.DisplaySize = MediaPlayer.MPDisplaySizeConstants.mpFitToSize
                    NOWSONG_MovieX = .MPLAY1.ImageSourceWidth
                    NOWSONG_MovieY = .MPLAY1.ImageSourceHeight
                    ' The window gets 20 pixels of width and 70 of height on top of the scaled
                    ' picture. For example, 640x480 at r = 1.5 gives 980 x 790.
                    .Width = NOWSONG_MovieX * r + 20
                    .Height = NOWSONG_MovieY * r + 70
                End With
            Case 2
                With frmMPLAY
                    .MPLAY2.Height = 10
                    .MPLAY2.DisplaySize = MediaPlayer.MPDisplaySizeConstants.mpFitToSize
                    NOWSONG_MovieX = .MPLAY2.ImageSourceWidth
                    NOWSONG_MovieY = .MPLAY2.ImageSourceHeight
                    .Width = NOWSONG_MovieX * r + 20
                    .Height = NOWSONG_MovieY * r + 70
                End With
        End Select
        ' The movie window opens only for a movie mode, with OP_MvWindow at 1, outside compact
        ' mode. In every other case it is hidden and the menu checks are cleared.
        If NOWSONG_MovieMode <> 0 And OP_MvWindow = 1 And SYS_CompactMode = 0 Then
            frmMPLAY.Visible = True
            frmMPLAY.WindowState = FormWindowState.Normal
            frmMain.MenuVisual3.Checked = True
            frmMain.MenuForm3.Checked = True
        Else
            frmMPLAY.Visible = False
            frmMain.MenuVisual3.Checked = False
            frmMain.MenuForm3.Checked = False
        End If


        If frmValue <> 255 Then
            p = 8
            Select Case NOWSONG.SONGMODE
                Case 0 To 15 '再生時間による分岐
                    ' For the wave engine, seeking is enabled only when the length is known
                    ' (non-zero). MIDI always allows it.
                    If NOWSONG.SONGTIME <> 0 Then
                        frmMain.SeekBarEnabled(True)
                    Else
                        frmMain.SeekBarEnabled(False)
                    End If
                Case MODE_MIDI
                    frmMain.SeekBarEnabled(True)
            End Select
            frmMain.SeekBarLoopSet()

            p = 9
            ' Marks for this song only. They are Or-ed with dmFlag for display, and dmFlag itself
            ' is not changed.
            Dim dmFlag2 As Long = 0
            Select Case NOWSONG.SONGMODE
                ' Modes 13 to 15 play through the wave engine but get none of these marks.
                Case 0 To 12 'WAV,DAT,MP3,DWI,LZH,OGG等
                    dmFlag2 = dmFlag2 Or dmWAV

                    If InStr(NOWSONG.SONGFILE, "#") <> 0 Then dmFlag2 = dmFlag2 Or dmDAT

                    If NOWSONG.SONGMODE = MODE_PCM2 Or NOWSONG.SONGMODE = MODE_OGG2 Then dmFlag2 = dmFlag2 Or dm2DATA

                    If NOWSONG.SONGMODE = MODE_OGG Or NOWSONG.SONGMODE = MODE_OGG2 Then dmFlag2 = dmFlag2 Or dmOGG

                    If NOWSONG.SONGMODE = MODE_DEC Then dmFlag2 = dmFlag2 Or dmDEC

                    dmFlag2 = dmFlag2 Or dmWMP


                Case MODE_MIDI
                    dmFlag2 = dmFlag2 Or dmMIDI
                    Select Case OP_MidiEng
                        Case 0

                            dmFlag2 = dmFlag2 Or dmWMP
                        Case 1
                            dmFlag2 = dmFlag2 Or dmVBMIDI
                    End Select

            End Select

            ' The movie screen size takes the loop-time label first. The loop range below fills
            ' the label only when it is still empty.
            Select Case NOWSONG.SONGMODE
                Case MODE_WAV, MODE_WAV2, MODE_OGG, MODE_DEC
                    If NOWSONG.SONGMOVIE <> "" Then
                        frmMain.lblLoopTime.Text = "Screen Size: " & CStr(NOWSONG_MovieX) & "x" & CStr(NOWSONG_MovieY)
                        dmFlag2 = dmFlag2 Or dmMOV
                    End If

                Case MODE_MOV
                    frmMain.lblLoopTime.Text = "Screen Size: " & CStr(NOWSONG_MovieX) & "x" & CStr(NOWSONG_MovieY)
                    dmFlag2 = dmFlag2 Or dmMOV
            End Select

            frmMain.DisplayMark(dmFlag Or dmFlag2)

            opbuf = CnvTime(NOWSONG.SONGSTART) & "~" & CnvTime(NOWSONG.SONGEND)
            ' A range of 00:00~00:00 or 00:00~00:01, or a song with SONGFLAG 1, shows no loop
            ' time.
            If opbuf = "00:00~00:00" Or opbuf = "00:00~00:01" Then opbuf = ""
            If NOWSONG.SONGFLAG = 1 Then opbuf = ""
            If opbuf <> "" And frmMain.lblLoopTime.Text = "" Then _
                frmMain.lblLoopTime.Text = "LoopTime: " & opbuf

            p = 10
            VolumeSet(1)
            Application.DoEvents()

            Select Case SONGDATA(SONGNO).SONGMODE
                Case 0 To 15
                    dwReturn = WAVE_cmdPlay()
                Case MODE_MIDI
                    MIDI_LoopSet()
                    dwReturn = MIDI_cmdPlay()

            End Select
            ' A non-zero result means failure, and execution falls through into LABEL02. For a
            ' mode in neither branch, dwReturn keeps its initial 0 and the success branch runs.
            If dwReturn <> 0 Then
                ErrWindow("再生できませんでした", 1)
                frmMain.MV_Init()
            Else
                p = 11
                frmMain.TIMER_SET1(True)
                SYS_PAUSEFLAG = 0
                LST_FLAG = 1
                p = 12
                opbuf = NOWSONG.SONGFILE


                ' The title line shows only the container path, without the "#" suffix.
                If InStr(opbuf, "#") <> 0 Then opbuf = Mid(opbuf, 1, InStr(opbuf, "#") - 1)

                ' In random mode (LOOP_MODE 3), both lines get the round counter as a prefix. With
                ' RndSongCt at 4, that is "[R4] ".
                Select Case LOOP_MODE
                    Case 0, 1, 2
                        frmMain.SgFile(0) = NOWSONG.SONGTITLE & " (" & CnvTime(NOWSONG.SONGTIME) & ")"
                        frmMain.SgFile(1) = opbuf


                    Case 3
                        frmMain.SgFile(0) = "[R" & RndSongCt & "] " & NOWSONG.SONGTITLE & " (" & CnvTime(NOWSONG.SONGTIME) & ")"
                        frmMain.SgFile(1) = "[R" & RndSongCt & "] " & opbuf

                End Select
                SONGNO_F2 = SONGNO
                frmMain2.SongTitleDraw()
                frmMain.SgFileFlag = 0
                frmMain.lblSongTitle.Font = New Font(OP_FontName, frmMain.lblSongTitle.Font.Size, FontStyle.Regular)
                frmMain.lblSongTitle.Text = frmMain.SgFile(0)
                frmMain.Timer4ON()
                p = 13
                ' PlayerState becomes "PLAY" only on this success path.
                PlayerState = "PLAY"
                frmNotice.CtTimerON()
                frmMain.ListRen(SONGNO, False)
                frmMain.TIMER_SET7(True)
                ' Remembered so the next cmdPlay or cmdStop can clear this row's icon.
                LST_SelectNo = SONGNO
                frmMain.ListIconOn()
                frmMain.Cursor = Cursors.Default
                frmMain.ProgressBar1.Visible = False
                frmMain2.ProgressBar1.Visible = False
                Exit Sub
            End If
        End If
' Shared failure cleanup. The title is blanked only when OP_ErrWindow is 0.
LABEL02:
        If OP_ErrWindow = 0 Then
            frmMain.lblSongTitle.Text = ""
            frmMain2.SongTitleDraw()
        End If
        frmMain.Cursor = Cursors.Default
        frmMain.ProgressBar1.Visible = False
        frmMain2.ProgressBar1.Visible = False
        ' The cmdStop near the top already left PlayerState at "STOP", so this call returns at
        ' once unless the open changed the state. That is why the seek bar is reset explicitly on
        ' the next lines.
        Call cmdStop()
        frmMain.SeekBarSet(0)
        frmMain.SeekBarEnabled(False)
        Exit Sub
Err:
        ErrWindow(Err.Description & "/ErrNo." & p, 2)
        frmMain.ProgressBar1.Visible = False
        frmMain2.ProgressBar1.Visible = False
        frmMain.lblSongTitle.Text = ""
        Call cmdStop()
        frmMain.SeekBarSet(0)
        frmMain.SeekBarEnabled(False)
        frmMain.Cursor = Cursors.Default
        frmMain.MV_Init()
    End Sub

    ''' <summary>
    ''' Stops whichever engine NOWSONG's mode uses, turns off the pause, play and fade timers,
    ''' zeroes the time labels and seek bar, clears the fade mark, and hides the media players. It
    ''' exits at once when already stopped, so callers can use it without checking state first.
    ''' </summary>
    Public Sub cmdStop()
        If PlayerState = "STOP" Then Exit Sub
        Select Case NOWSONG.SONGMODE
            Case 0 To 15 '0-15(WAVEPLAY)
                WAVE_cmdStop()
            Case MODE_MIDI
                MIDI_cmdStop()

        End Select

        frmMain.TIMER_SET3(False)
        frmMain.lblTime.ForeColor = OP_FntColor
        frmMain.lblTimeMin.ForeColor = OP_FntColor
        frmMain2.lblTime.Enabled = True
        frmMain2.lblTimeSec.Enabled = True
        frmMain.mv = False
        frmMain.TIMER_SET1(False)
        frmMain.TIMER_SET2(False)
        frmMain.btnFade.ImageIndex = 8
        frmMain2.btnFade.ImageIndex = 3
        frmMain.lblTime.Text = "00:00"
        frmMain.lblTimeMin.Text = ".00"
        frmMain2.lblTime.Text = "00:00"
        frmMain2.lblTimeSec.Text = ".00"
        frmMain.SeekBarSet(0)
        frmMain.SeekBarEnabled(False)
        ' Subtracting only when the bit is set removes dmFADE and leaves the other flags
        ' untouched.
        If (dmFlag And dmFADE) = dmFADE Then dmFlag = dmFlag - dmFADE

        frmMain.DisplayMark(dmFlag)
        frmMain.TIMER_SET7(False)
        If LST_SelectNo <> -1 Then
            ' Only the row icon is cleared. LST_SelectNo keeps the index so cmdPlay can pass it on
            ' to ListIconOff.
            frmMain.ListView1.Items(LST_SelectNo).StateImageIndex = -1
            frmMain.ListView1.Refresh()
        End If
        With frmMPLAY
            .MPLAY1.Visible = False
            .MPLAY1.ClickToPlay = False
            .MPLAY1.EnableContextMenu = False
            .MPLAY1.ShowControls = False
            ' MPLAY2 is reset only when the last song used the second player.
            If NOWSONG_MovieMode = 2 Then
                .MPLAY2.Visible = False
                .MPLAY2.ClickToPlay = False
                .MPLAY2.EnableContextMenu = False
                .MPLAY2.ShowControls = False
            End If
        End With

        PlayerState = "STOP"
        DebugWrite("STOP" & vbCrLf, 0)

    End Sub

    ''' <summary>
    ''' Chooses the action from the upper-cased last three characters of the name. Media files are
    ''' appended and become SONGNO, and list files replace the whole list. flag 0 neither stops nor
    ''' prevents play, 1 stops first, and 2 stops first and does not call cmdPlay. An unrecognised
    ''' extension adds nothing, but cmdPlay still runs unless flag is 2.
    ''' </summary>
    Public Sub SongOpen(ByVal temp As String, Optional ByVal flag As Integer = 0)
        Dim sg As String
        Dim sg2 As Integer
        sg = temp
        If sg = "" Then Exit Sub
        If flag <> 0 Then Call cmdStop()

        Select Case StrConv(VBRight(sg, 3), vbUpperCase)
            Case "WAV", "MP3", "OGG", "DEC", "DE2"
                ' The loader fills SONGTEMP, and 255 means the file was rejected, so nothing is
                ' added.
                sg2 = WAVE_SetData(sg)
                If sg2 = 255 Then
                    Exit Sub
                Else
                    SONGMAX = SONGMAX + 1

                    ' ReDim Preserve keeps the existing entries while the list grows by one.
                    ReDim Preserve SONGDATA(SONGMAX)
                    SONGDATA(SONGMAX) = SONGTEMP
                    frmMain.ListPlus(SONGMAX)
                    SONGNO = SONGMAX
                    ' The list size changed, so the shuffled order is rebuilt to cover the new
                    ' last index.
                    RndModeInit()
                End If
            Case "MID"
                sg2 = MIDI_SetData(sg)
                If sg2 = 255 Then
                    Exit Sub
                Else
                    SONGMAX = SONGMAX + 1
                    ReDim Preserve SONGDATA(SONGMAX)
                    SONGDATA(SONGMAX) = SONGTEMP
                    frmMain.ListPlus(SONGMAX)
                    SONGNO = SONGMAX
                    RndModeInit()
                End If
            Case "DAT", "PLW", "PLM"
                If SONGMAX > -1 Then
                    ' Confirmation is asked only when the list is not empty. Any answer but Yes
                    ' returns without playing.
                    sg2 = MsgBox("現在のリストを破棄してもいいですか？", MsgBoxStyle.Information + MsgBoxStyle.YesNo, "リストを開く")

                    If sg2 <> vbYes Then Exit Sub
                End If
                OldFileName = ""
                frmMain.ListClear()
                sg2 = frmMain.ListLoad(sg, 0, 0)

                ' OldFileName keeps the list's name only when ListLoad returned 0.
                If sg2 = 0 Then OldFileName = sg
                ' -1 makes the following cmdPlay start at entry 0.
                SONGNO = -1
                RndModeInit()


                RndSongCt = 0
        End Select

        ' After a list load, this starts playback from the first entry.
        If flag <> 2 Then Call cmdPlay()
    End Sub

    ''' <summary>
    ''' Applies the volume unless a fade is running, which controls the volume itself. The value is
    ''' shown in the title for 2000 ms through Timer5. SgFileFlag steps 0, 1 and wraps back to 0 at
    ''' 2.
    ''' </summary>
    Public Sub VolumeChenge()
        If PlayerState <> "FADE" Then
            VolumeSet(0)
        End If
        frmMain.lblSongTitle.Font = New Font(OP_FontName, frmMain.lblSongTitle.Font.Size, FontStyle.Regular)
        frmMain.lblSongTitle.Text = "Volume : " & frmMain.HScrollBar1.Value

        frmMain.SgFileFlag = frmMain.SgFileFlag + 1
        If frmMain.SgFileFlag = 2 Then frmMain.SgFileFlag = 0
        frmMain.TIMER_SET5(False)
        frmMain.Timer5ON(2000)
        frmNotice.CtTimerON()
    End Sub

    ''' <summary>
    ''' Routes the scroll bar value to the active output. The MIDI engine with SYS_MIDIMODE 1 gets a
    ''' 0 to 127 level; everything else goes to the two media players through mute flags and
    ''' VolumeSet2. Nothing changes during a fade. The flag argument is not read.
    ''' </summary>
    Public Sub VolumeSet(Optional ByVal flag As Short = 0)
        Dim modeflag As Byte = 0

        If PlayerState = "FADE" Then Exit Sub

        If NOWSONG.SONGMODE = MODE_MIDI And SYS_MIDIMODE = 1 Then modeflag = 1

        Select Case modeflag
            Case 0
                If SYS_MUTE = 0 Then
                    frmMPLAY.MPLAY1.Mute = False
                    ' With OP_MvVolume 1, the second player stays muted while the first is
                    ' audible.
                    Select Case OP_MvVolume
                        Case 0
                            frmMPLAY.MPLAY2.Mute = False
                        Case 1
                            frmMPLAY.MPLAY2.Mute = True

                    End Select
                Else
                    frmMPLAY.MPLAY1.Mute = True
                    frmMPLAY.MPLAY2.Mute = True
                End If
                If frmMain.HScrollBar1.Value = 0 Then
                    frmMPLAY.MPLAY1.Mute = True
                    frmMPLAY.MPLAY2.Mute = True
                End If
                Call VolumeSet2(frmMain.HScrollBar1.Value)
            Case 1
                Dim d As Short
                d = frmMain.HScrollBar1.Value
                ' Scales toward the 0 to 127 MIDI range: 100 gives 127, and 50 gives 63.5, which
                ' CShort rounds to the even 64. Larger results are clamped to 127.
                d = CShort(d * 1.27)
                If SYS_MUTE = 1 Then d = 0
                If frmMain.HScrollBar1.Value = 0 Then d = 0
                If d > 127 Then d = 127
                If d < 0 Then d = 0
                MIDI_VolumeSet(d)
        End Select
        Console.Write(frmMain.HScrollBar1.Value & "/" & frmMPLAY.MPLAY1.Mute & vbCr)

    End Sub

    ''' <summary>
    ''' Both players start from the same converted level a. In movie mode 2, a positive OP_MvBalance
    ''' lowers MPLAY1 by VolChg(100 - balance), and a negative one lowers MPLAY2 by VolChg(100 -
    ''' |balance|). Each result is clamped to -10000..0. With a balance of 30, MPLAY1 gets a +
    ''' VolChg(70) and MPLAY2 gets a.
    ''' </summary>
    Public Sub VolumeSet2(ByVal Value As Integer)
        Dim a As Double = VolChg(Value)

        Dim Vol As Double = a

        If NOWSONG_MovieMode = 2 Then
            If OP_MvBalance > 0 Then
                Vol = Vol + VolChg(100 - OP_MvBalance)
            End If
        End If
        If Vol > 0 Then Vol = 0
        If Vol < -10000 Then Vol = -10000
        frmMPLAY.MPLAY1.Volume = CInt(Vol)
        ' Restores the unbalanced level so the second player's offset does not stack on the
        ' first's.
        Vol = a

        If NOWSONG_MovieMode = 2 Then
            If OP_MvBalance < 0 Then
                Vol = Vol + VolChg(100 - Math.Abs(OP_MvBalance))
            End If
        End If
        If Vol > 0 Then Vol = 0
        If Vol < -10000 Then Vol = -10000
        frmMPLAY.MPLAY2.Volume = CInt(Vol)
    End Sub
    '----プレイヤー関連----
    Public Sub cmdPause()
        ' Toggles pause. The engine receives SYS_PAUSEFLAG before it is updated here, so it sees 0
        ' when playback is running.
        If PlayerState = "STOP" Or PlayerState = "FADE" Then Exit Sub
        ' No pause while the MIDI engine is seeking.
        If ((VBMIDI_Status And vsSEEK) = vsSEEK) Then Exit Sub
        Select Case NOWSONG.SONGMODE
            Case 0 To 15 '0-15(WAVEPLAY)
                WAVE_cmdPause(SYS_PAUSEFLAG)
            Case MODE_MIDI
                MIDI_cmdPause(SYS_PAUSEFLAG)
        End Select

        ' Entering pause sets the flag to 255 and runs Timer3 at 1 ms. Resuming turns Timer3 off
        ' and restores the time label colors, as cmdStop also does.
        If SYS_PAUSEFLAG = 0 Or PlayerState <> "PAUSE" Then
            SYS_PAUSEFLAG = 255
            frmMain.Timer3.Interval = 1
            frmMain.TIMER_SET3(True)
            PtimeCount = 0
            PlayerState = "PAUSE"
        Else
            SYS_PAUSEFLAG = 0

            frmMain.TIMER_SET3(False)
            frmMain.lblTime.ForeColor = OP_FntColor
            frmMain.lblTimeMin.ForeColor = OP_FntColor
            frmMain2.lblTime.Enabled = True
            frmMain2.lblTimeSec.Enabled = True
            PlayerState = "PLAY"
        End If
    End Sub

    ''' <summary>
    ''' Steps back by OP_Seek. It does nothing when stopped or fading, or for MIDI in SYS_MIDIMODE 1
    ''' with OP_SeekMode 0.
    ''' </summary>
    Public Sub cmdRR()
        If PlayerState = "STOP" Or PlayerState = "FADE" Then Exit Sub
        Select Case NOWSONG.SONGMODE
            Case 0 To 15 '0-15(WAVEPLAY)
                WAVE_cmdPrev(OP_Seek)
            Case MODE_MIDI
                If NOWSONG.SONGMODE = MODE_MIDI And SYS_MIDIMODE = 1 And OP_SeekMode = 0 Then Exit Sub
                MIDI_cmdPrev(OP_Seek)
        End Select
    End Sub

    ''' <summary>
    ''' Steps forward by OP_Seek, under the same conditions as cmdRR.
    ''' </summary>
    Public Sub cmdFF()
        If PlayerState = "STOP" Or PlayerState = "FADE" Then Exit Sub
        Select Case NOWSONG.SONGMODE
            Case 0 To 15 '0-15(WAVEPLAY)
                WAVE_cmdFast(OP_Seek)
            Case MODE_MIDI
                If NOWSONG.SONGMODE = MODE_MIDI And SYS_MIDIMODE = 1 And OP_SeekMode = 0 Then Exit Sub
                MIDI_cmdFast(OP_Seek)

        End Select
    End Sub

    Public Sub cmdPrev()

        SONGNO = SONGNO - 1
        ' At the first entry, SONGNO goes 0 to -1 and back to 0, and nothing is replayed.
        If SONGNO < 0 Then
            SONGNO = 0
        Else
            frmMain.ListView1.EnsureVisible(SONGNO)
            cmdPlay()
        End If
    End Sub

    ''' <summary>
    ''' Random mode defers to RndMode. Otherwise it steps to the next index, wrapping to 0 past
    ''' SONGMAX. With SONGMAX 4 and SONGNO 4, the next index 5 either wraps to 0, or, in LOOP_MODE 2
    ''' with OP_ModeStop 1, stays at 4 and stops.
    ''' </summary>
    Public Sub cmdNext()
        If LOOP_MODE = 3 Then
            RndMode(0)
        Else
            SONGNO = SONGNO + 1
            If SONGNO > SONGMAX Then
                If OP_ModeStop = 1 And LOOP_MODE = 2 Then
                    SONGNO = SONGMAX
                    cmdStop()
                    Exit Sub
                Else
                    SONGNO = 0
                End If
            End If

            frmMain.ListView1.EnsureVisible(SONGNO)
            cmdPlay()
        End If

    End Sub

    ''' <summary>
    ''' Starts a fade-out unless stopped, paused, already fading, or in a MIDI seek. The FADE mark
    ''' is only displayed, and dmFlag is not changed. Timer2 is restarted from SYS_FdOutCt 0 only if
    ''' it is not already running, and cmdStop turns it off.
    ''' </summary>
    Public Sub cmdFade()
        If PlayerState = "STOP" Or PlayerState = "PAUSE" Or PlayerState = "FADE" Then Exit Sub
        If SYS_PAUSEFLAG = 255 Then Exit Sub
        If (VBMIDI_Status And vsSEEK) = vsSEEK Then Exit Sub
        frmMain.DisplayMark(dmFlag Or dmFADE)
        If frmMain.Timer2.Enabled = False Then
            SYS_FdOutCt = 0
            frmMain.TIMER_SET2(True)
        End If
        ' With cache reading on and a current mode below 5, the next song is read ahead during the
        ' fade. Sequential mode 2 reads SONGNO + 1 if it exists and is also below mode 5.
        If OP_CacheRead = 1 Then
            If NOWSONG.SONGMODE < 5 Then
                Select Case LOOP_MODE
                    Case 2
                        Dim tmp As Short
                        tmp = SONGNO + 1
                        If tmp <= SONGMAX Then
                            If SONGDATA(tmp).SONGMODE < 5 Then
                                frmMain.FileRead(tmp)
                            End If
                        End If
                    Case 3
                        ' Setting "FADE" before RndMode makes it take its FileRead branch instead
                        ' of calling cmdPlay.
                        PlayerState = "FADE"
                        RndMode(0)
                End Select
                trd_ReadFlag = 1
            End If
        End If

        PlayerState = "FADE"
    End Sub

    ''' <summary>
    ''' Rebuilds RndSongNo as indexes 0 to SONGMAX. Slot 0 keeps its default 0, then SONGMAX * 2 + 1
    ''' swaps of two random slots follow, and a slot may be swapped with itself. With SONGMAX 3,
    ''' that is 7 swaps over 4 slots. With an empty list (SONGMAX -1), the array is empty and no
    ''' swap runs.
    ''' </summary>
    Public Sub RndModeInit()
        Dim i As Integer
        Dim p, p2, t As Integer
        ReDim RndSongNo(SONGMAX)
        For i = 1 To SONGMAX
            RndSongNo(i) = i
        Next
        Randomize()
        For i = 0 To SONGMAX * 2
            ' Rnd() is below 1, so p is in 0 to SONGMAX.
            p = CInt(Int((SONGMAX + 1) * Rnd()))
            p2 = CInt(Int((SONGMAX + 1) * Rnd()))
            t = RndSongNo(p)
            RndSongNo(p) = RndSongNo(p2)
            RndSongNo(p2) = t
        Next
    End Sub

    ''' <summary>
    ''' RndSongCt counts the songs of a round and is increased before use, so slot RndSongCt - 1
    ''' is played: slots 0 to SONGMAX. A round begun by Play (RndSongCt 1) has already played
    ''' SONGNO, so at its second song the slot holding SONGNO is swapped with slot 0, and slots 1
    ''' to SONGMAX hold the songs left. Past the last slot the counter returns to 0 and nothing
    ''' plays.
    ''' </summary>
    Public Sub RndMode(Optional ByVal flag As Short = 0)
        Dim i As Integer
        RndSongCt = RndSongCt + 1
        ' Example: order [2,0,1] with SONGNO 0. At count 2, slot 1 holds 0, so it swaps to [0,2,1]
        ' and plays slot 1 (song 2). Count 3 plays song 1, and count 4 exceeds SONGMAX + 1 and
        ' resets.
        If RndSongCt = 2 Then
            For i = 1 To SONGMAX
                If RndSongNo(i) = SONGNO Then RndSongNo(i) = RndSongNo(0) : RndSongNo(0) = SONGNO
            Next
        End If
        If RndSongCt > SONGMAX + 1 Then
            RndSongCt = 0
            Exit Sub
        End If
        SONGNO = RndSongNo(RndSongCt - 1)
        ' The test is on the song now playing. When fading or called with flag 1, the next song is
        ' only read into the cache and not started.
        If NOWSONG.SONGMODE < 5 And OP_CacheRead = 1 Then
            If PlayerState = "FADE" Or flag = 1 Then
                frmMain.FileRead(SONGNO)
                Exit Sub
            End If
        End If

        frmMain.ListView1.EnsureVisible(SONGNO)
        cmdPlay()
    End Sub

    Public Sub ModeSelect(ByVal modeNo As Integer)
        ' cmdNext, cmdFade and cmdPlay's title prefix read LOOP_MODE, so the change takes effect
        ' at the next song change.
        LOOP_MODE = modeNo

        frmMain.DisplayMark(dmFlag)
        If NOWSONG.SONGFILE = "" Then
            Exit Sub
        End If

    End Sub

    ''' <summary>
    ''' Reapplies the loop points to the engine for the current mode. The wave engine gets 0 here,
    ''' while LoopModeSetting passes 1.
    ''' </summary>
    Public Sub LoopSet()
        Select Case NOWSONG.SONGMODE
            Case 0 To 15 '0-15(WAVEPLAY)
                WAVE_LoopSet(0)
            Case MODE_MIDI
                MIDI_LoopSet()
        End Select
    End Sub

    ''' <summary>
    ''' Tries the name with a drive in front: DriveSearch when trd_dl is 0 or 1, DriveList(trd_dl)
    ''' otherwise. Only the part before "#" must exist. On failure, it takes path/length pairs from
    ''' PL_SONGPATH ("path;len;...") and checks at most 5 names in total. It returns the last name
    ''' tried; on running out of pairs, that is the original name with a leading "\", and callers
    ''' must still check it exists.
    ''' </summary>
    Public Function FilePathSearch(ByVal fname As String) As String
        Dim h_str As String, s_str As String, n_cnt As Short, i As Short
        Dim drPath As String = ""
        Dim spPath As String, spLen As String
        h_str = fname
        s_str = PL_SONGPATH

        n_cnt = 0
        Do
            If Mid(fname, 2, 1) <> ":" Then
                Select Case trd_dl
                    Case 0
                        drPath = DriveSearch(fname, 0)
                        fname = drPath & fname
                    Case 1
                        drPath = DriveSearch(fname, 1)
                        fname = drPath & fname
                    Case Else
                        fname = DriveList(trd_dl) & fname
                End Select
            End If
            DebugWrite("LOAD FILE=" & fname, 0)
            i = InStr(fname, "#") - 1
            If i < 1 Then i = Len(fname)
            If File.Exists(Mid(fname, 1, i)) Then
                Exit Do
            Else
                n_cnt = n_cnt + 1
                If n_cnt > 4 Then
                    Exit Do
                End If
                fname = h_str
                If Mid(fname, 1, 1) <> "\" And Mid(fname, 2, 1) <> ":" Then fname = "\" & fname
                ' Each pair's path replaces the first len characters of the name. "\music\a.wav"
                ' with "D:\snd;6" becomes "D:\snd" & Mid(name, 7) = "D:\snd\a.wav". An empty len
                ' becomes 0, so the whole name is kept.
                spPath = StrColGet(s_str, ";")
                s_str = StrColCut(s_str, ";")
                spLen = StrColGet(s_str, ";")
                s_str = StrColCut(s_str, ";")
                If spLen = "" Then spLen = 0
                DebugWrite("*SUB PATH=" & spPath & "  (LEN=" & spLen & ")", 0)
                If spPath = "" Then Exit Do Else _
                    fname = spPath & Mid(fname, Val(spLen + 1))
            End If
        Loop
        FilePathSearch = fname
    End Function

    ''' <summary>
    ''' Opens the list dialog and reads its result from frmString. OP_OpenPlay 0 adds the file
    ''' without playing, and 1 adds it and plays. Other values add nothing.
    ''' </summary>
    Public Sub OpenListview()
        frmListView.ShowDialog()
        frmListView.Dispose()
        If frmString = "" Then Exit Sub
        Select Case OP_OpenPlay
            Case 0
                SongOpen(frmString, 2)
            Case 1
                SongOpen(frmString, 0)
        End Select
    End Sub

    ''' <summary>
    ''' Keeps the current fonts when no font name is set. Form sizes are fixed at 9, 8 and 10
    ''' points, and the title labels keep their own sizes.
    ''' </summary>
    Public Sub DispFontChange()
        If OP_FontName = "" Then Exit Sub
        frmMain.Font = New Font(OP_FontName, 9, FontStyle.Regular)
        frmMain.lblSongTitle.Font = New Font(OP_FontName, frmMain.lblSongTitle.Font.Size, frmMain.lblSongTitle.Font.Style)
        frmMain2.Font = New Font(OP_FontName, 9, FontStyle.Regular)
        frmMain2.lblSongTitle.Font = New Font(OP_FontName, frmMain2.lblSongTitle.Font.Size, FontStyle.Bold)
        frmMain2.lblListTitle.Font = New Font(OP_FontName, frmMain2.lblListTitle.Font.Size, FontStyle.Bold)
        frmNotice.Font = New Font(OP_FontName, 8, FontStyle.Regular)
        frmNotice.lblSongName.Font = New Font(OP_FontName, 10, FontStyle.Bold)

    End Sub

    ''' <summary>
    ''' Toggles OP_FormTopMost between 0 and 1 and copies it to both forms and three menu checks.
    ''' Any other stored value changes nothing.
    ''' </summary>
    Public Sub MostTop_Check()
        Select Case OP_FormTopMost
            Case 0
                OP_FormTopMost = 1
                frmMain.MenuVisual8.Checked = True
                frmMain.MenuForm6.Checked = True
                frmMain.TopMost = True
                frmMain2.MenuContext3.Checked = True
                frmMain2.TopMost = True
            Case 1
                OP_FormTopMost = 0
                frmMain.MenuVisual8.Checked = False
                frmMain.MenuForm6.Checked = False
                frmMain.TopMost = False
                frmMain2.MenuContext3.Checked = False
                frmMain2.TopMost = False

        End Select
    End Sub

    ''' <summary>
    ''' LOOP_FLAG and VBMIDI_LoopFlag are opposite encodings: loop on is LOOP_FLAG 1 with
    ''' VBMIDI_LoopFlag 0. The LOOP mark is redrawn, but dmFlag itself is not updated. cmdPlay
    ''' passes LOOP_FLAG to WAVE_cmdOpen, and a wave song already playing gets the change right away
    ''' through WAVE_LoopSet(1).
    ''' </summary>
    Public Sub LoopModeSetting()
        If LOOP_FLAG = 0 Then
            LOOP_FLAG = 1
            VBMIDI_LoopFlag = 0
            frmMain.MenuOption6.Checked = True
            frmMain2.MenuContext2.Checked = True
            frmMain.DisplayMark(dmFlag Or dmLOOP)
        Else
            LOOP_FLAG = 0
            VBMIDI_LoopFlag = 255
            frmMain.MenuOption6.Checked = False
            frmMain2.MenuContext2.Checked = False
            frmMain.DisplayMark(dmFlag Xor dmLOOP)
        End If
        If NOWSONG.SONGMODE < 16 Then
            If frmMPLAY.MPLAY1.PlayState = MediaPlayer.MPPlayStateConstants.mpPlaying Then
                WAVE_LoopSet(1)
            End If
        End If
    End Sub


End Module
