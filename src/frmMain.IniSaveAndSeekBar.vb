' Saves the player's settings to an INI file and drives the seek bar: dragging the picSeek1
' handle, clicking the track, and drawing the loop span. A drag is shared state across three
' handlers: MouseDown records the grab offset in xx and yy, sets mv and pauses; MouseMove moves
' only picSeek2 while mv is set; MouseUp moves picSeek1 to picSeek2, seeks and resumes. Track
' positions and song positions convert through the factor SONGTIME / 412, so the same scale links
' handles, clicks and the loop strip. The menu handlers set OP_OpenList and OP_OpenPlay, which
' INISave later writes out, and route opening through SongOpen.
Imports VB = Microsoft.VisualBasic

Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Writes every option to FBPLAY.IN_, closes it, then swaps it in as FBPLAY.INI. Rename fails
    ''' if the target exists, so the old INI must be deleted first. A leftover FBPLAY.IN_ is removed
    ''' when the rename did not take it. When writing FBPLAY.IN_ failed, the old INI stays.
    ''' </summary>
    Sub INISave()
        Dim f As Integer, i As Integer
        Dim Pass As String
        Dim b() As Byte = New Byte(5) {}
        On Error Resume Next
        ChDrive(Module1.FBP_PATH)
        ChDir(Module1.FBP_PATH)
        ' A ChDrive or ChDir failure is cleared here so that only errors from opening, writing and
        ' closing the file reach the check after FileClose.
        Err.Clear()

        f = FreeFile()
        FileOpen(f, "FBPLAY.IN_", OpenMode.Output, OpenAccess.Write)
        With f
            PrintLine(f, "#FBPLAY2用設定ファイル070410")
            PrintLine(f, "playmode=" & StrMid(Module1.LOOP_MODE))
            PrintLine(f, "modestop=" & StrMid(Module1.OP_ModeStop))
            PrintLine(f, "modeloop=" & StrMid(Module1.OP_ModeLoop))
            PrintLine(f, "loop_count=" & StrMid(Module1.OP_LpCtSet))
            ' The balance is saved divided by 200, so a Balance of 1000 is stored as 5.
            PrintLine(f, "balance=" & StrMid(frmMPLAY.MPLAY1.Balance / 200))
            PrintLine(f, "seek=" & StrMid(Module1.OP_Seek))
            PrintLine(f, "winpos=" & StrMid(Module1.OP_WinPosFlag))
            PrintLine(f, "errwindow=" & StrMid(Module1.OP_ErrWindow))
            ' The window coordinates are written only when OP_WinPosFlag is 1, so x and y are
            ' absent from the file otherwise.
            If Module1.OP_WinPosFlag = 1 Then
                PrintLine(f, "x=" & StrMid(Me.Left))
                PrintLine(f, "y=" & StrMid(Me.Top))
            End If
            PrintLine(f, "formheight=" & StrMid(Me.Size.Height))
            ' listtool and listview are written only when the control is hidden, so a missing key
            ' means it is visible.
            If ToolStrip1.Visible = False Then
                PrintLine(f, "listtool=1")
            End If
            If ListView1.Visible = False Then
                PrintLine(f, "listview=1")
            End If
            PrintLine(f, "listviewheight=" & StrMid(ListView1.Height))
            PrintLine(f, "timer4int=" & StrMid(Module1.OP_Timer4int))
            PrintLine(f, "timeflag=" & StrMid(Module1.OP_timeFlag))
            PrintLine(f, "volume=" & HScrollBar1.Value)
            PrintLine(f, "mvbalance=" & StrMid(Module1.OP_MvBalance))
            PrintLine(f, "wavebuffersize=" & StrMid(Module1.OP_BufSize))
            PrintLine(f, "cache=" & StrMid(Module1.OP_Cache))
            PrintLine(f, "cacheread=" & StrMid(Module1.OP_CacheRead))
            PrintLine(f, "seekbarcolor=" & StrMid(Module1.OP_SeekbarColor))
            PrintLine(f, "seekbargrid=" & StrMid(Module1.OP_SeekbarGrid))
            PrintLine(f, "seekbargrade=" & StrMid(Module1.OP_SeekbarGradetion))
            PrintLine(f, "topmost=" & StrMid(Module1.OP_FormTopMost))
            PrintLine(f, "dispflag=" & StrMid(Module1.OP_DispFlag))
            PrintLine(f, "openplay=" & StrMid(Module1.OP_OpenPlay))
            PrintLine(f, "drvpathflag=" & StrMid(Module1.OP_DrvPathFlag))
            PrintLine(f, "openflag=" & StrMid(Module1.OP_OpenFlag))
            PrintLine(f, "multiselect=" & StrMid(Module1.OP_MultiSelect))
            PrintLine(f, "listgridline=" & StrMid(Module1.OP_ListGridLine))
            PrintLine(f, "listopen=" & StrMid(Module1.OP_OpenList))
            PrintLine(f, "oggeng=" & StrMid(Module1.OP_OggEng))
            PrintLine(f, "midieng=" & StrMid(Module1.OP_MidiEng))
            PrintLine(f, "midiint=" & StrMid(Module1.OP_MidiEngInt))
            PrintLine(f, "midi_gmtogs=" & StrMid(MIDIENG.VBMIDI_GMtoGS))
            PrintLine(f, "midi_mastervolume=" & StrMid(MIDIENG.VBMIDI_MasterVolumeFlag))
            PrintLine(f, "mvwindow=" & StrMid(Module1.OP_MvWindow))
            PrintLine(f, "notice=" & StrMid(Module1.OP_NoticeFlag))
            PrintLine(f, "notice_xy=" & StrMid(Module1.OP_NoticeDisp))
            PrintLine(f, "listselected_color=" & StrMid(Module1.OP_ListSelColor))
            PrintLine(f, "listcolumlng=" & StrMid(Module1.OP_ListColumLng))
            ' The colour is written as "&H" plus the alpha in hex, then R*65536+G*256+B in hex
            ' behind six zeros, passed to VBRight with 6; for R=1, G=2, B=3 the sum is 66051,
            ' which is hex 10203.
            PrintLine(f, "fontcolor=&H" & Hex(Module1.OP_FntColor.A) & Module1.VBRight("000000" & Hex(Module1.OP_FntColor.R * 65536 + Module1.OP_FntColor.G * 256 + Module1.OP_FntColor.B), 6))
            PrintLine(f, "backcolor=&H" & Hex(Module1.OP_BkColor.A) & Module1.VBRight("000000" & Hex(Module1.OP_BkColor.R * 65536 + Module1.OP_BkColor.G * 256 + Module1.OP_BkColor.B), 6))
            PrintLine(f, "listsongnum=" & StrMid(Module1.OP_ListSongNum))
            If Module1.OP_FontName <> "" Then
                PrintLine(f, "font=" & Module1.OP_FontName)
            End If

            Pass = ""
            ' Builds one field for the five list columns: "y" or "n" for FLAG, then the width with
            ' the leading sign space from Str$ dropped by Mid$, then ";"; a shown column of width
            ' 120 gives "y120;".
            For i = 0 To 4
                With Module1.OP_ListColum(i)
                    Select Case .FLAG
                        Case False : Pass = Pass & "n"
                        Case True : Pass = Pass & "y"
                    End Select
                    Pass = Pass & Mid$(Str$(.Width), 2) & ";"
                End With
            Next i
            PrintLine(f, "listcolum=" & Pass)

            Pass = ""
            ' All 32 PathName slots are written, empty ones included, so the field always has 32
            ' semicolons and keeps each slot's index.
            For i = 0 To 31
                Pass = Pass & Module1.PathName(i) & ";"
            Next i
            PrintLine(f, "dirpath=" & Pass)

            PrintLine(f, "lastdir=" & Module1.LastDir)
            PrintLine(f, "listviewerdir=" & Module1.ListViewerDir)

            If Me.Visible = True Then
                PrintLine(f, "songlist=1")
            Else
                PrintLine(f, "songlist=0")
            End If

            ' GetTempPath ends in a backslash, so appending one to OP_CacheDir makes the
            ' comparison work; decdir is saved only when the cache is somewhere other than the
            ' system temp folder.
            If Module1.OP_CacheDir & "\" <> System.IO.Path.GetTempPath() Then
                PrintLine(f, "decdir=" & Module1.OP_CacheDir)
            End If

            ' With OP_DEBUG at 1 the five characters built from b(1) to b(5) are saved as pass;
            ' otherwise pass is 0.
            If Module1.OP_DEBUG = 1 Then
                b(1) = 88 : b(2) = 88 : b(3) = 88 : b(4) = 88 : b(5) = 88
                Pass = ""
                For i = 1 To 5
                    Pass = Pass & Chr(b(i))
                Next i
                PrintLine(f, "pass=" & Pass)
            Else
                PrintLine(f, "pass=0")
            End If

        End With
        FileClose(f)
        ' Any error while opening, writing or closing stops here, before the existing INI is
        ' touched.
        If Err.Number <> 0 Then Exit Sub

        '動作を改善するよう変更 060131
        If System.IO.File.Exists("FBPLAY.INI") = True Then
            Kill("FBPLAY.INI")
        End If
        Rename("FBPLAY.IN_", "FBPLAY.INI")
        If System.IO.File.Exists("FBPLAY.IN_") = True Then
            Kill("FBPLAY.IN_")
        End If

    End Sub

    Private Sub MenuOpen1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuOpen1.Click
        ' MenuOpen1 and MenuOpen3 act as a pair of radio items: this one sets OP_OpenList to 1 and
        ' opens the list viewer at once.
        MenuOpen1.Checked = True
        MenuOpen3.Checked = False
        Module1.OP_OpenList = 1
        Module3.OpenListview()
    End Sub
    Sub OpenFileList()
        ' OP_OpenPlay 0 passes 2 to SongOpen to play on selection and 1 passes 0 to select only;
        ' any other value opens nothing.
        Select Case Module1.OP_OpenPlay
            Case 0
                '選択同時に演奏
                Call SongOpen(SongSelect, 2)
            Case 1
                '選択のみ
                Call SongOpen(SongSelect, 0)
        End Select
    End Sub

    Private Sub MenuOpen3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuOpen3.Click
        MenuOpen1.Checked = False
        MenuOpen3.Checked = True
        ' Sets OP_OpenList to 0, the opposite of MenuOpen1, and opens the file list straight away.
        Module1.OP_OpenList = 0
        Call OpenFileList()
    End Sub

    Private Sub MenuFile6_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuFile6.Click
        Call OpenFileList()
    End Sub

    Private Sub MenuFile1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuFile1.Click
        OpenListview()
    End Sub

    Private Sub MenuOpen4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuOpen4.Click
        ' The check mark mirrors OP_OpenPlay: checked means 1, select only; unchecked means 0,
        ' play on selection.
        Select Case Module1.OP_OpenPlay
            Case 0
                MenuOpen4.Checked = True
                Module1.OP_OpenPlay = 1
            Case 1
                MenuOpen4.Checked = False
                Module1.OP_OpenPlay = 0
        End Select
    End Sub

    ''' <summary>
    ''' Ignored while VBMIDI_Status bit vsSEEK is set, for a MIDI song when SYS_MIDIMODE is 1 and
    ''' OP_SeekMode is 0, or while Timer2 runs. Otherwise it hides picSeek1 and, unless PlayerState
    ''' is PAUSE, pauses with flag 0 until MouseUp.
    ''' </summary>
    Private Sub picSeek1_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles picSeek1.MouseDown
        If (VBMIDI_Status And vsSEEK) = vsSEEK Then Exit Sub
        If (Module1.NOWSONG.SONGMODE = MODE_MIDI And Module1.SYS_MIDIMODE = 1 And Module1.OP_SeekMode = 0) = True Then Exit Sub
        If Timer2.Enabled = True Then Exit Sub
        ' xx and yy record where inside the handle the mouse grabbed it; MouseMove subtracts xx so
        ' the handle keeps that offset while dragging.
        xx = e.X
        yy = e.Y
        mv = True
        picSeek1.Visible = False
        ' When already paused nothing is paused here, and MouseUp likewise skips resuming, so a
        ' paused song stays paused after the drag.
        If PlayerState = "PAUSE" Then Exit Sub
        Select Case Module1.NOWSONG.SONGMODE
            ' Modes 0 to 15 are the wave modes; pause with 0 here is undone by pause with 255 in
            ' MouseUp.
            Case 0 To 15
                WAVE_cmdPause(0)
            Case MODE_MIDI
                MIDI_cmdPause(0)
        End Select
    End Sub

    Private Sub picSeek1_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles picSeek1.MouseMove
        Dim Maxpos As Integer
        ' Without looping the handle may go as far as 416; with LOOP_FLAG 1 the limit is the loop
        ' end scaled to the track.
        Maxpos = 416
        If mv = True Then
            If Module1.LOOP_FLAG = 1 Then
                Dim End_pos As Double
                End_pos = Module1.NOWSONG.SONGEND
                If End_pos <= 1 Then End_pos = Module1.NOWSONG.SONGTIME
                ' For example SONGTIME 200 and SONGEND 100 give 412 / 200 * 100 = 206, so the
                ' handle cannot be dragged past the loop end; a SONGEND of 1 or less means no end
                ' point and gives 412.
                Maxpos = 412 / Module1.NOWSONG.SONGTIME * End_pos
            End If
            ' picSeek1 does not move during the drag, so Left + x - xx is the new handle
            ' position, x being the mouse relative to picSeek1 (under Mono the hidden picSeek1
            ' gets e.X relative to the control under the mouse). Only picSeek2 follows the mouse.
            Dim x As Integer = picSeek1.PointToClient(MousePosition).X
            ' Inside 7 to Maxpos picSeek2 follows the mouse; past Maxpos it sticks at Maxpos;
            ' below 7 it snaps to 4.
            If picSeek1.Left + x - xx <= Maxpos And picSeek1.Left + x - xx >= 7 Then
                picSeek2.Left = picSeek1.Left + x - xx
            Else
                If picSeek1.Left + x - xx > Maxpos Then
                    picSeek2.Left = Maxpos
                Else
                    picSeek2.Left = 4
                End If
            End If
        End If
    End Sub

    Private Sub picSeek1_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles picSeek1.MouseUp
        Dim wk As Double
        If (VBMIDI_Status And vsSEEK) = vsSEEK Then Exit Sub
        If Timer2.Enabled = True Then Exit Sub
        ' The visible handle takes the spot where the dragged copy was left, and mv is cleared so
        ' MouseMove stops tracking.
        picSeek1.Left = picSeek2.Left
        picSeek1.Visible = True
        mv = False
        ' The handle left edge minus 5 is scaled to song time; with SONGTIME 824 and Left 105 the
        ' target is 824 / 412 * 100 = 200, and a negative result is raised to 0.
        wk = Module1.NOWSONG.SONGTIME / 412 * (picSeek1.Left - 5)
        If wk < 0 Then wk = 0
        ' Seeking happens only when LST_FLAG is 1; the handle moves either way.
        If Module1.LST_FLAG = 1 Then
            Select Case SONGDATA(Module1.SONGNO).SONGMODE
                Case 0 To 15 'WAVE
                    Dim location As Integer
                    ' Wave seeks take an Integer, so the position is rounded on assignment and wk
                    ' takes that value back.
                    location = wk
                    WAVE_Seek(location)
                    wk = location
                Case MODE_MIDI
                    MIDI_Seek(wk)
            End Select
        End If
        ' The loop counter restarts after every seek.
        Module1.LOOP_tempCt = 0   '060120
        If PlayerState <> "PAUSE" Then
            Select Case Module1.NOWSONG.SONGMODE
                Case 0 To 15
                    WAVE_cmdPause(255)
                Case MODE_MIDI
                    MIDI_cmdPause(255)
            End Select
        End If
    End Sub

    Private Sub picSeekBar_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles picSeekBar.MouseDown
        Dim newpos As Double
        If (VBMIDI_Status And vsSEEK) = vsSEEK Then Exit Sub
        ' A click does nothing while stopped, unlike dragging the handle, which only checks the
        ' seek and Timer2 states.
        If PlayerState = "STOP" Then Exit Sub

        If (Module1.NOWSONG.SONGMODE = MODE_MIDI And Module1.SYS_MIDIMODE = 1 And Module1.OP_SeekMode = 0) = True Then Exit Sub
        If Timer2.Enabled = True Then Exit Sub
        Select Case e.Button
            Case Windows.Forms.MouseButtons.Left
                ' The click X minus 3 is scaled to song time; with SONGTIME 412 a click at X 103
                ' asks for position 100, and a negative result becomes 0.
                newpos = Module1.NOWSONG.SONGTIME / 412 * (e.X - 3)
                If newpos < 0 Then newpos = 0
                ' For a wave song with looping on and an end point above 1, a click past the loop
                ' end is ignored.
                If Module1.NOWSONG.SONGMODE < 16 And newpos > Module1.NOWSONG.SONGEND And Module1.NOWSONG.SONGEND > 1 And Module1.LOOP_FLAG = 1 Then Exit Sub
                If newpos > Module1.NOWSONG.SONGTIME Then Exit Sub
                If Module1.LST_FLAG = 1 Then
                    Select Case SONGDATA(Module1.SONGNO).SONGMODE
                        Case 0 To 15 'WAVE
                            Dim location As Integer
                            location = newpos
                            WAVE_Seek(location)
                            newpos = location
                        Case MODE_MIDI
                            ' A MIDI click that works out to position 0 is dropped before
                            ' SeekBarSet, so the handles do not move either.
                            If newpos = 0 Then Exit Sub
                            MIDI_Seek(newpos)
                    End Select
                End If
                ' The handles are placed at the raw click X, clamped by SeekBarSet, not at the
                ' scaled position.
                SeekBarSet((e.X))
                Module1.LOOP_tempCt = 0  '060120
        End Select
    End Sub
    ''' <summary>
    ''' Clamps a track X to 4 through 416 and puts both handles there, so the hidden drag copy
    ''' starts where the visible handle is.
    ''' </summary>
    Sub SeekBarSet(ByVal value As Double)
        If value < 4 Then value = 4
        If value > 416 Then value = 416
        picSeek1.Left = value
        picSeek2.Left = value
    End Sub

    ''' <summary>
    ''' The handles and the track are enabled or disabled together, so no seek input stays live on
    ''' its own.
    ''' </summary>
    Sub SeekBarEnabled(ByVal value As Boolean)
        picSeek1.Enabled = value
        picSeek2.Enabled = value
        picSeekBar.Enabled = value
    End Sub

    ''' <summary>
    ''' Sizes picSeekLoop to the song's loop span using the same 412-pixel scale as seeking, and
    ''' keeps the span in sx and sw.
    ''' </summary>
    Sub SeekBarLoopSet()
        Dim ret As Long
        Dim ratio As Double
        On Error GoTo goout
        ' With no song selected the strip is hidden and the method exits through goout2 without
        ' redrawing the track.
        If SONGNO = -1 Then
            sx = 0 : sw = 0
            picSeekLoop.Visible = False
            picSeekLoop.Left = 4
            picSeekLoop.Width = 1
            GoTo goout2
        End If
        If Module1.NOWSONG.SONGFLAG = 0 Then
            picSeekLoop.Visible = True
            ' The strip starts at sx + 11 and is sw wide; with SONGTIME 412 the ratio is 1, so
            ' start 50 and end 150 give Left 61 and Width 100.
            ratio = 412 / Module1.NOWSONG.SONGTIME
            Select Case Module1.NOWSONG.SONGMODE
                Case 0 To 15 'WAVE
                    ' A wave end point only counts when it is above 1 and before SONGTIME;
                    ' otherwise the strip runs to the end of the song.
                    If Module1.NOWSONG.SONGEND > 1 And Module1.NOWSONG.SONGEND < Module1.NOWSONG.SONGTIME Then
                        sx = ratio * Module1.NOWSONG.SONGSTART
                        sw = ratio * (Module1.NOWSONG.SONGEND - Module1.NOWSONG.SONGSTART)
                        picSeekLoop.Left = sx + 11
                        picSeekLoop.Width = sw
                    Else
                        sx = ratio * Module1.NOWSONG.SONGSTART
                        sw = ratio * (Module1.NOWSONG.SONGTIME - Module1.NOWSONG.SONGSTART)
                        picSeekLoop.Left = sx + 11
                        picSeekLoop.Width = sw
                    End If
                    ' A wave song with both start and end at 0 has no loop, so the strip just
                    ' computed is hidden again.
                    If Module1.NOWSONG.SONGSTART = 0 And Module1.NOWSONG.SONGEND = 0 Then
                        sx = 0 : sw = 0
                        picSeekLoop.Visible = False
                        picSeekLoop.Left = 4
                        picSeekLoop.Width = 1
                    End If
                Case MODE_MIDI
                    If Module1.NOWSONG.SONGSTART = 0 And Module1.NOWSONG.SONGEND = 0 Then
                        sx = 0 : sw = 0
                        picSeekLoop.Visible = False
                        picSeekLoop.Left = 4
                        picSeekLoop.Width = 1
                    Else
                        ' A MIDI end point beyond SONGTIME is clamped to SONGTIME.
                        If Module1.NOWSONG.SONGEND > Module1.NOWSONG.SONGTIME Then
                            sx = ratio * Module1.NOWSONG.SONGSTART
                            sw = ratio * (Module1.NOWSONG.SONGTIME - Module1.NOWSONG.SONGSTART)
                            picSeekLoop.Left = sx + 11
                            picSeekLoop.Width = sw
                        Else
                            sx = ratio * Module1.NOWSONG.SONGSTART
                            sw = ratio * (Module1.NOWSONG.SONGEND - Module1.NOWSONG.SONGSTART)
                            picSeekLoop.Left = sx + 11
                            picSeekLoop.Width = sw
                        End If
                    End If
            End Select
        Else
            ' Any SONGFLAG other than 0 hides the strip.
            sx = 0 : sw = 0
            picSeekLoop.Visible = False
            picSeekLoop.Left = 4
            picSeekLoop.Width = 1
        End If
        ' The track is cleared, redrawn and invalidated only on the normal path; an error jumps to
        ' goout and leaves the old drawing.
        picSeekBarClear()
        picSeekBarDraw()
        picSeekBar.Invalidate()
        On Error GoTo 0
        Exit Sub
goout:  ret = 0 : Exit Sub
goout2:
    End Sub

    Private Sub frmMain_DragDrop(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles Me.DragDrop
        Dim files() As String
        files = CType(e.Data.GetData(DataFormats.FileDrop, False), String())
        ' Only the first dropped file is opened, and with 0, so it is selected but not played.
        Call SongOpen(files(0), 0)
    End Sub

    Private Sub frmMain_DragEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles Me.DragEnter
        ' Copy is offered only for file drops; with None the form raises no DragDrop for other
        ' data.
        If e.Data.GetDataPresent(DataFormats.FileDrop) = True Then
            e.Effect = DragDropEffects.Copy
        Else
            e.Effect = DragDropEffects.None
        End If
    End Sub

    Private Sub MenuHelp1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuHelp1.Click
        ' The help file is looked up in the program folder FBP_PATH, not the current directory.
        Call Help.ShowHelp(Me, FBP_PATH & "\fbplay.chm")
    End Sub

End Class
