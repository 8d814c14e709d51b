' Drives playback feedback from two timers and from the main form's menus. Timer1 reads the
' playback position from frmMPLAY's media player or, in MIDI mode 1, from the VBMIDI values. It
' shows that position as elapsed or remaining time on both lblTime and frmMain2, moves the seek
' bar, and uses LOOP_MODE and the loop count to decide when to stop, replay, go to the next song
' or pick a random one. When a fade is due, Timer1 calls cmdFade, and Timer2 lowers the volume on
' each tick until its counter passes 50, then stops and continues by the same LOOP_MODE rules.
' Menu and label clicks set OP_timeFlag, LOOP_MODE and panel visibility, which Timer1 reads on its
' next tick.
Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

    '----------------------------------------------------
    '  タイマー処理
    '----------------------------------------------------
    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        ' nowTime holds the position in seconds within the current pass, and nowTime3 is the time
        ' that gets shown. For OP_timeFlag 0 or 2, nowTime3 adds the passes already looped.
        ' nowTime2 starts as the song length and may become the remaining time.
        Dim nowTime As Double
        Dim nowTime2 As Double
        Dim nowTime3 As Double
        Dim mpst As Double
        Dim mped As Double
        Dim cnt As Short
        '----- TIME -----
        Select Case NOWSONG.SONGMODE
            ' SONGMODE 0 to 15 play through frmMPLAY's player. For SONGFLAG 2 the position is
            ' measured from SelectionStart rather than from the start of the file.
            Case 0 To 15
                Select Case NOWSONG.SONGFLAG
                    Case 0, 1
                        nowTime = frmMPLAY.MPLAY1.CurrentPosition
                    Case 2
                        nowTime = frmMPLAY.MPLAY1.CurrentPosition - frmMPLAY.MPLAY1.SelectionStart
                End Select
                WAVE_Loop(nowTime, LOOP_FLAG)
            Case MODE_MIDI
                ' MIDI mode 0 uses the same player as wave songs. Mode 1 converts VBMIDI_LoopTime
                ' from milliseconds and copies VBMIDI_LoopCount into LOOP_COUNT, so the loop check
                ' further down sees it.
                If SYS_MIDIMODE = 0 Then
                    nowTime = frmMPLAY.MPLAY1.CurrentPosition
                ElseIf SYS_MIDIMODE = 1 Then
                    nowTime = VBMIDI_LoopTime / 1000
                    LOOP_COUNT = VBMIDI_LoopCount
                End If
        End Select
        lblLoopPrint()
        '----- タイム計算 -----
        Select Case NOWSONG.SONGMODE
            Case 0 To 15
                mpst = frmMPLAY.MPLAY1.SelectionStart
                mped = frmMPLAY.MPLAY1.SelectionEnd
                Select Case OP_timeFlag
                    Case 0, 2
                        ' With a selection from 10 to 70 s, LOOP_timeLpCt 2 and a position of 25,
                        ' the shown time is 60 * 2 + 25 = 145 s, counting every looped pass.
                        ' OP_timeFlag 1 shows only the position within the current pass.
                        nowTime3 = (mped - mpst) * LOOP_timeLpCt + nowTime
                    Case 1
                        nowTime3 = nowTime
                End Select
                ' The fade test always uses the total looped time, whatever OP_timeFlag is. A
                ' SONGFADETIME of 0 never sets FdoutFlag here.
                If NOWSONG.SONGFADETIME <> 0 And NOWSONG.SONGFADETIME < (mped - mpst) * LOOP_timeLpCt + nowTime Then FdoutFlag = 1
            Case MODE_MIDI
                Select Case SYS_MIDIMODE
                    Case 0
                        nowTime3 = frmMPLAY.MPLAY1.CurrentPosition
                    Case 1
                        Select Case OP_timeFlag
                            Case 1
                                nowTime3 = nowTime
                            Case 0, 2
                                nowTime3 = VBMIDI_Time / 1000
                        End Select
                End Select
                ' For MIDI only mode 1 can set the fade flag, and it compares against the per-pass
                ' loop time rather than a looped total.
                If NOWSONG.SONGFADETIME <> 0 And NOWSONG.SONGFADETIME < nowTime And _
                    SYS_MIDIMODE = 1 Then FdoutFlag = 1

        End Select
        '----- SongTime -----
        nowTime2 = NOWSONG.SONGTIME
        ' This clamp runs after nowTime3 has been computed, so it affects only the seek bar and
        ' the read-ahead check, not the shown time.
        If nowTime < 0 Then
            nowTime = 0
        End If
        ' While mv is True, no time label is updated; the seek bar below is also skipped.
        If mv = False Then
            frmMain2.lblTime.Text = CnvTime(Int(nowTime3))
            ' For the hundredths, Str puts a leading space before a non-negative number and Mid
            ' from 2 drops it. Padding with 00 and keeping the right two characters then gives two
            ' digits: a whole 9 s gives " 0", then "0", then "000", so the label shows ".00".
            frmMain2.lblTimeSec.Text = "." _
                & VBRight("00" & Mid(Str(Int((nowTime3 - Int(nowTime3)) * 100)), 2), 2)
            Select Case OP_timeFlag
                Case 0, 1
                    lblTime.Text = CnvTime(Int(nowTime3))
                    lblTimeMin.Text = "." _
                        & VBRight("00" & Mid(Str(Int((nowTime3 - Int(nowTime3)) * 100)), 2), 2)
                Case 2
                    ' Remaining-time mode. For SONGFLAG 0 with LOOP_FLAG 1 the target is the whole
                    ' looped length. With SONGFLAG 0 and no loop flag, or with any other SONGFLAG,
                    ' the target is SONGTIME.
                    If NOWSONG.SONGFLAG = 0 Then
                        If LOOP_FLAG = 1 Then
                            ' With looping on, the remaining time is measured to SONGEND after
                            ' OP_LpCtSet passes. E.g. start 10, end 70 and OP_LpCtSet 3 give 70 +
                            ' 60 * 2 = 190 s. A song without a loop end (0) passes whole.
                            nowTime2 = NOWSONG.SONGEND + (NOWSONG.SONGEND - NOWSONG.SONGSTART) * (OP_LpCtSet - 1)
                            If NOWSONG.SONGEND = 0 Then nowTime2 = NOWSONG.SONGTIME * OP_LpCtSet
                        End If
                    Else
                        nowTime2 = NOWSONG.SONGTIME
                    End If
                    nowTime2 = nowTime2 - nowTime3
                    ' The remaining time is clamped so that once playback passes the target the
                    ' label reads -00:00 instead of a negative span.
                    If nowTime2 < 0 Then nowTime2 = 0
                    lblTime.Text = "-" & CnvTime(Int(nowTime2))
                    lblTimeMin.Text = "." _
                        & VBRight("00" & Mid(Str(Int((nowTime2 - Int(nowTime2)) * 100)), 2), 2)
                    ' nowTime2 goes back to SONGTIME so the seek-bar test below checks the song
                    ' length, not the remaining time.
                    nowTime2 = NOWSONG.SONGTIME
            End Select
        End If
        If nowTime2 > 0 And mv = False Then
            Select Case NOWSONG.SONGMODE
                Case 0 To 15
                    If frmMPLAY.MPLAY1.PlayState <> MediaPlayer.MPPlayStateConstants.mpStopped Then
                        ' The seek bar spans 410 units from an offset of 4, so 100 s into a 200 s
                        ' song gives 410 / 200 * 100 + 4 = 209. The bar follows nowTime, the
                        ' per-pass position, and restarts on each loop. The nowTime2 > 0 test
                        ' keeps a SONGTIME of 0 out of the division.
                        SeekBarSet(410 / NOWSONG.SONGTIME * nowTime + 4)
                    End If
                Case MODE_MIDI
                    Select Case SYS_MIDIMODE
                        Case 0
                            If frmMPLAY.MPLAY1.PlayState <> MediaPlayer.MPPlayStateConstants.mpStopped Then
                                SeekBarSet(410 / NOWSONG.SONGTIME * nowTime + 4)
                            End If
                        Case 1
                            If VBMIDI_Status <> vsSTOP Then
                                SeekBarSet(410 / NOWSONG.SONGTIME * nowTime + 4)
                            End If
                    End Select
            End Select
        End If
        '----- 先読みルーチン -----
        If (OP_DEBUG = 1) AndAlso _
                (OP_CacheRead = 1 _
                And NOWSONG.SONGMODE < 5 _
                And trd_ReadFlag = 0) AndAlso _
                (nowTime > (NOWSONG.SONGTIME - 6) _
                And NOWSONG.SONGFLAG <> 0 _
                And Timer6.Enabled = False) Then
            ' Read-ahead runs in the last 6 s of songs with SONGMODE below 5 and a non-zero
            ' SONGFLAG, and only while Timer6 is disabled. OP_DEBUG and OP_CacheRead must both be
            ' 1. Setting trd_ReadFlag to 1 stops the read from repeating on later ticks.
            Select Case LOOP_MODE
                Case 2
                    ' cnt is SONGNO as it stands, and it is passed to FileRead only while it is
                    ' below SONGMAX.
                    cnt = SONGNO
                    If cnt < SONGMAX Then
                        FileRead(cnt)
                        trd_ReadFlag = 1
                    End If
                Case 3
                    RndMode(1)
                    trd_ReadFlag = 1
            End Select
        End If
        '----- ループ確認 -----
        If lblLoopCt < 1 Then
            ' nowTime is reused here as the pass count, because the time display no longer needs
            ' it. For MIDI the count comes from VBMIDI_LoopCount.
            nowTime = LOOP_COUNT
            If NOWSONG.SONGMODE = MODE_MIDI Then
                nowTime = VBMIDI_LoopCount
            End If
            ' And binds tighter than Or, so the count is zeroed when OP_LpCtSet is 100, or when
            ' OP_ModeLoop is 1 with LOOP_MODE 1. A zero count never passes the test below, so the
            ' song keeps looping.
            If OP_LpCtSet = 100 Or OP_ModeLoop = 1 And LOOP_MODE = 1 Then nowTime = 0
            ' This fires once the pass count reaches OP_LpCtSet; with OP_LpCtSet 3, it fires at
            ' count 3. For a non-zero SONGFLAG, a single completed pass is enough.
            If (nowTime >= OP_LpCtSet) Or (NOWSONG.SONGFLAG <> 0 And nowTime > 0) Then
                Select Case LOOP_FLAG
                    Case 0
                        If LOOP_MODE = 0 Then cmdStop()
                        If LOOP_MODE = 1 Then cmdPlay()
                        If LOOP_MODE = 2 Then cmdNext()
                        If LOOP_MODE = 3 Then RndMode(0)
                    Case 1
                        'SONGEND
                        If NOWSONG.SONGEND = 0 Or (NOWSONG.SONGFLAG <> 0 And NOWSONG.SONGEND <> 0) Then
                            If LOOP_MODE = 0 Then cmdStop()
                            If LOOP_MODE = 1 Then cmdPlay()
                            If LOOP_MODE = 2 Then cmdNext()
                            If LOOP_MODE = 3 Then RndMode(0)
                        Else
                            cmdFade()
                            FdoutFlag = 1
                        End If
                End Select
            End If
        Else
            ' Until lblLoopCt drops below 1, each tick subtracts Timer1.Interval and the loop
            ' check is postponed.
            lblLoopCt = lblLoopCt - Timer1.Interval
        End If
        '----- Fade_Out処理 -----
        If FdoutFlag = 1 And Timer2.Enabled = False Then
            ' The Timer2.Enabled test keeps cmdFade from being called again on every tick while a
            ' fade is running.
            cmdFade()
        End If
        '----- SONG_END処理 -----
        If (NOWSONG.SONGMODE < 16 And frmMPLAY.MPLAY1.PlayState = MediaPlayer.MPPlayStateConstants.mpStopped) Or _
            (NOWSONG.SONGMODE = MODE_MIDI And frmMPLAY.MPLAY1.PlayState = MediaPlayer.MPPlayStateConstants.mpStopped And SYS_MIDIMODE = 0) Or _
           (NOWSONG.SONGMODE = MODE_MIDI And VBMIDI_Status = vsSTOP And SYS_MIDIMODE = 1) _
            Then
            ' Once the player has stopped, cmdStop is skipped if PlayerState is already STOP, and
            ' LOOP_MODE picks what follows. In LOOP_MODE 3 with both cache options on, SONGNO is
            ' scrolled into view and played instead of calling RndMode(0).
            If PlayerState <> "STOP" Then cmdStop()
            Select Case LOOP_MODE
                Case 0
                Case 1
                    cmdPlay()
                Case 2
                    cmdNext()
                Case 3
                    If OP_CacheRead = 1 And OP_DEBUG = 1 Then
                        ListView1.EnsureVisible(SONGNO)
                        cmdPlay()
                    Else
                        RndMode(0)
                    End If
            End Select
        End If
        '----- FadeBtn Status -----
        If Timer2.Enabled = True Then
            ' During a fade, the button images alternate on a 16-tick cycle of SYS_FdOutCt. Counts
            ' 0, 16 and 32 show one pair, and counts 8, 24 and 40 show the other.
            Select Case SYS_FdOutCt Mod 16
                Case 0
                    btnFade.ImageIndex = 9
                    frmMain2.btnFade.ImageIndex = 8
                Case 8
                    btnFade.ImageIndex = 8
                    frmMain2.btnFade.ImageIndex = 3
            End Select
        End If
        '----- DATAMARK in MIDI -----
        If NOWSONG.SONGMODE = MODE_MIDI And (dmFlag < dmMIDIMODE) And MIDI_DataMode <> vmNone Then
            ' The mark is redrawn only while dmFlag is below dmMIDIMODE, and DisplayMark receives
            ' dmFlag with dmMIDIMODE ORed in.
            DisplayMark(dmFlag Or dmMIDIMODE)
        End If
        ' The vsSEEK bit of VBMIDI_Status marks a MIDI seek in progress. The title comes back only
        ' if the label still shows the seeking text.
        If (VBMIDI_Status And vsSEEK) = vsSEEK Then
            lblSongTitle.Text = "Seeking... " & VBMIDI_SeekCtPer & "%"
        Else
            If Mid(lblSongTitle.Text, 1, 10) = "Seeking..." Then
                lblSongTitle.Text = SgFile(SgFileFlag)
            End If
        End If
    End Sub

    '----------------------------------------------------
    '  MenuVisual Click
    '----------------------------------------------------
    Private Sub MenuVisual_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
        Handles MenuVisual1.Click, MenuVisual2.Click, MenuVisual3.Click, _
                MenuVisual8.Click, MenuVisual9.Click, _
                MenuVisual5.Click, MenuVisual6.Click, MenuVisual7.Click
        Dim RunFlag As Integer
        Dim wkStr As String
        ' The sender's Name is mapped to RunFlag. A sender that matches no item leaves RunFlag at
        ' 0, and nothing happens.
        wkStr = CType(sender, ToolStripMenuItem).Name
        Select Case wkStr
            Case MenuVisual1.Name
                RunFlag = 1
            Case MenuVisual2.Name
                RunFlag = 2
            Case MenuVisual9.Name
                RunFlag = 9
            Case MenuVisual3.Name
                RunFlag = 3
            Case MenuVisual5.Name
                RunFlag = 5
            Case MenuVisual6.Name
                RunFlag = 6
            Case MenuVisual7.Name
                RunFlag = 7
            Case MenuVisual8.Name
                RunFlag = 8
        End Select
        Select Case RunFlag
            Case 1
                ' ListView1's visibility is kept in step with both MenuForm4 and MenuVisual1, and
                ' FormChenge is called either way. This case tests MenuForm4, while case 2 tests
                ' MenuVisual2.
                If MenuForm4.Checked = False Then
                    MenuForm4.Checked = True
                    MenuVisual1.Checked = True
                    ListView1.Visible = True
                    FormChenge()
                Else
                    MenuForm4.Checked = False
                    MenuVisual1.Checked = False
                    ListView1.Visible = False
                    FormChenge()
                End If
            Case 2
                If MenuVisual2.Checked = False Then
                    MenuForm5.Checked = True
                    MenuVisual2.Checked = True
                    ToolStrip1.Visible = True
                    FormChenge()
                Else
                    MenuForm5.Checked = False
                    MenuVisual2.Checked = False
                    ToolStrip1.Visible = False
                    FormChenge()
                End If
            Case 9
                ' Compact mode shows frmMain2 and hides this form and frmMPLAY. MenuVisual3 and
                ' MenuForm3 are unchecked to match the hidden player, and SYS_CompactMode records
                ' the switch.
                frmMain2.Visible = True
                frmMain2.WindowState = FormWindowState.Normal
                Me.Visible = False
                frmMPLAY.Visible = False
                MenuVisual3.Checked = False
                MenuForm3.Checked = False
                SYS_CompactMode = 1
            Case 3
                Select Case MenuVisual3.Checked
                    Case False
                        frmMPLAY.Visible = True
                        MenuVisual3.Checked = True
                        MenuForm3.Checked = True
                    Case True
                        frmMPLAY.Visible = False
                        MenuVisual3.Checked = False
                        MenuForm3.Checked = False
                End Select
                ' frmMPLAY is set back to Normal whether it was just shown or just hidden.
                frmMPLAY.WindowState = FormWindowState.Normal
            Case 5, 6, 7
                ' Items 5, 6 and 7 map to OP_timeFlag 0, 1 and 2, the three display modes that
                ' Timer1_Tick and DispTimeSet handle.
                OP_timeFlag = RunFlag - 5
                DispTimeSet()
            Case 8
                MostTop_Check()
        End Select
    End Sub
    '----------------------------------------------------
    '  MenuOption Click
    '----------------------------------------------------
    Private Sub MenuOption_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
        Handles MenuOption1.Click, MenuOption2.Click, MenuOption3.Click, _
                MenuOption4.Click, MenuOption5.Click, MenuOption6.Click, _
                MenuOption7.Click
        Dim RunFlag As Integer
        Dim WkFrmA As frmSet
        Dim wkStr As String
        Dim lp As Short
        wkStr = CType(sender, ToolStripMenuItem).Name

        Select Case wkStr
            Case MenuOption1.Name
                RunFlag = 1
            Case MenuOption2.Name
                RunFlag = 2
            Case MenuOption3.Name
                RunFlag = 3
            Case MenuOption4.Name
                RunFlag = 4
            Case MenuOption5.Name
                RunFlag = 5
            Case MenuOption6.Name
                RunFlag = 6
            Case MenuOption7.Name
                RunFlag = 7
        End Select
        Select Case RunFlag
            Case 1
                ' The settings dialog is modal. After it closes, the colors, the data mark and the
                ' fonts are applied again so its changes appear.
                WkFrmA = New frmSet
                WkFrmA.ShowDialog()
                WkFrmA.Dispose()
                ColorSet()
                DisplayMark(dmFlag)
                DispFontChange()
            Case 2, 3, 4, 5
                ' Items 2 to 5 work as a radio group: all four are cleared and the clicked one is
                ' checked. ModeSelect then gets 0 to 3, so MenuOption4 passes 2.
                MenuOption2.Checked = False
                MenuOption3.Checked = False
                MenuOption4.Checked = False
                MenuOption5.Checked = False
                Select Case RunFlag
                    Case 2 : MenuOption2.Checked = True
                    Case 3 : MenuOption3.Checked = True
                    Case 4 : MenuOption4.Checked = True
                    Case 5 : MenuOption5.Checked = True
                End Select
                ' The old LOOP_MODE is saved so the random state is reset only when the mode
                ' actually changes, not when the same item is clicked again.
                lp = LOOP_MODE
                ModeSelect(RunFlag - 2)
                If lp <> LOOP_MODE Then
                    RndModeInit()
                    RndSongCt = 0
                End If
                If NOWSONG.SONGMODE < 16 Then
                    ' WAVE_LoopSet(0) is called only for a wave song that is playing at that
                    ' moment.
                    If frmMPLAY.MPLAY1.PlayState = MediaPlayer.MPPlayStateConstants.mpPlaying Then
                        WAVE_LoopSet(0)
                    End If
                End If
            Case 6
                LoopModeSetting()
            Case 7
                ' Item 7 toggles OP_DispFlag and its check mark. FormAdjust is called only when
                ' the option is turned on.
                Select Case OP_DispFlag
                    Case 0
                        MenuOption7.Checked = True
                        OP_DispFlag = 1
                        FormAdjust()
                    Case 1
                        MenuOption7.Checked = False
                        OP_DispFlag = 0
                End Select
        End Select
    End Sub
    '----------------------------------------------------
    '  Time_Disp Clickイベント
    '----------------------------------------------------
    Private Sub lblTime_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblTime.Click
        ' Each click steps OP_timeFlag through 0, 1 and 2 and then back to 0.
        OP_timeFlag = OP_timeFlag + 1
        If OP_timeFlag > 2 Then OP_timeFlag = 0
        DispTimeSet()
    End Sub
    Private Sub DispTimeSet()
        ' All three items are cleared and then the one for OP_timeFlag is checked. Only mode 1
        ' writes SEEK into lblTimeMode, and a value outside 0 to 2 leaves every item unchecked.
        MenuVisual5.Checked = False
        MenuVisual6.Checked = False
        MenuVisual7.Checked = False
        Select Case OP_timeFlag
            Case 0
                lblTimeMode.Text = ""
                MenuVisual5.Checked = True
            Case 1
                lblTimeMode.Text = "SEEK"
                MenuVisual6.Checked = True
            Case 2
                lblTimeMode.Text = ""
                MenuVisual7.Checked = True
        End Select
    End Sub

    '----------------------------------------------------
    '  Fade_OUT
    '----------------------------------------------------
    Private Sub Timer2_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer2.Tick

        ' MIDI mode 1 lowers VBMIDI_Volume by 3 per tick and stops at 0. Other songs lower FadeCt
        ' by 2 per tick and pass it to VolumeSet2.
        If NOWSONG.SONGMODE = MODE_MIDI And SYS_MIDIMODE = 1 Then
            Dim dvol As Integer
            dvol = VBMIDI_Volume
            dvol = dvol - 3
            If dvol < 0 Then dvol = 0
            MIDI_VolumeSet(dvol)
        Else
            FadeCt = FadeCt - 2
            VolumeSet2(FadeCt)
        End If
        ' When SYS_FdOutCt passes 50, the song is stopped, the volume is set to 0, and the button
        ' images and time labels are reset.
        SYS_FdOutCt = SYS_FdOutCt + 1
        If SYS_FdOutCt > 50 Then
            cmdStop()
            VolumeSet(0)
            btnFade.ImageIndex = 8
            frmMain2.btnFade.ImageIndex = 3
            lblTime.Text = "00:00"
            lblTimeMin.Text = ".00"
            ' LOOP_MODE 1 replays only when FdoutFlag is 1. LOOP_MODE 3 plays SONGNO when
            ' trd_ReadFlag shows the read-ahead ran, and otherwise calls RndMode(0).
            If LOOP_MODE = 1 And FdoutFlag = 1 Then cmdPlay()
            If LOOP_MODE = 2 Then cmdNext()
            If LOOP_MODE = 3 Then
                If trd_ReadFlag = 1 Then
                    ListView1.EnsureVisible(SONGNO)
                    cmdPlay()
                Else
                    RndMode(0)
                End If
            End If
        End If
    End Sub

End Class
