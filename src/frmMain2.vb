''' <summary>
''' A compact player window that works alongside frmMain and shares its state through module-level
''' values such as SONGNO, SONGNO_F2, LOOP_MODE and OP_LpCtSet. Its volume bar is mirrored onto
''' frmMain's bar, and its transport buttons hand off to shared routines like cmdPlay and cmdStop.
''' Previous and next move SONGNO_F2 around the list and wrap at both ends. OP_NEXTSONG decides
''' whether that only selects the row in frmMain's list or starts playback at once. Closing the
''' window by the user hides it and brings frmMain back.
''' </summary>
Public Class frmMain2
    ''' <summary>
    ''' 0 means previous/next only select the row in frmMain's list, and 1 means they play at once;
    ''' MenuContext4 toggles it. Because closing only hides the form, the value lasts while the
    ''' instance lives.
    ''' </summary>
    Dim OP_NEXTSONG As Short = 0

    Private Sub HScrollBar1_Scroll(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ScrollEventArgs) Handles HScrollBar1.Scroll
        ' Copies the value to frmMain's bar before VolumeChenge runs, so both bars always show the
        ' same level.
        frmMain.HScrollBar1.Value = HScrollBar1.Value

        VolumeChenge()

    End Sub

    Private Sub frmMain2_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' A close by the user is cancelled and the form only hides, so this instance stays alive
        ' and is shown again later; a shutdown or Application.Exit goes through. MenuContext9
        ' relies on this path too.
        e.Cancel = (e.CloseReason = CloseReason.UserClosing)
        ' Hiding and the switch back to frmMain run for every close reason, not only the cancelled
        ' user close.
        Me.Visible = False
        frmMain.Visible = True
        SYS_CompactMode = 0
    End Sub

    Private Sub frmMain2_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' The label gets its own empty menu, so a right click on it is left to the decrement in
        ' lblLoop_MouseDown.
        Me.lblLoop.ContextMenu = New System.Windows.Forms.ContextMenu

        ' Dir returns an empty string when the file is absent, so the wallpaper loads only if it
        ' exists.
        If Dir(FBP_PATH & "\img\wall.jpg", vbNormal) <> "" Then
            Me.BackgroundImage = Image.FromFile(FBP_PATH & "\img\wall.jpg")
        End If

        ' Places the form at 9999,9999, far outside the usual screen area, as it loads.
        Me.Top = 9999
        Me.Left = 9999

    End Sub

    Private Sub btnPlay_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPlay.Click
        ' Copies the browsed index into SONGNO first, so a song reached with previous/next without
        ' playing is the one started.
        SONGNO = SONGNO_F2
        Call cmdPlay()
    End Sub

    Private Sub btnPause_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPause.Click
        Call cmdPause()
    End Sub

    Private Sub btnStop_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnStop.Click
        Call cmdStop()
    End Sub

    Private Sub btnFade_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnFade.Click
        Call cmdFade()
    End Sub

    Private Sub btnRR_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRR.Click
        SONGNO_F2 = SONGNO_F2 - 1
        ' Wraps to the last index; with SONGMAX = 9, going back from 0 gives -1 and becomes 9.
        ' SONGMAX is used as a valid index into ListView1.Items.
        If SONGNO_F2 < 0 Then SONGNO_F2 = SONGMAX

        Call SongTitleDraw()

        Select Case OP_NEXTSONG
            Case 0
                ' Clearing first leaves exactly one selected row, and Select gives the list focus.
                frmMain.ListView1.SelectedItems.Clear()
                frmMain.ListView1.Items(SONGNO_F2).Selected = True
                frmMain.ListView1.Select()
            Case 1
                SONGNO = SONGNO_F2
                Call cmdPlay()
        End Select

    End Sub

    Private Sub btnFF_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnFF.Click
        SONGNO_F2 = SONGNO_F2 + 1
        ' Wraps forward; with SONGMAX = 9, index 9 becomes 10 and then 0.
        If SONGNO_F2 > SONGMAX Then SONGNO_F2 = 0

        Call SongTitleDraw()

        Select Case OP_NEXTSONG
            Case 0
                frmMain.ListView1.SelectedItems.Clear()
                frmMain.ListView1.Items(SONGNO_F2).Selected = True
                frmMain.ListView1.Select()
            Case 1
                SONGNO = SONGNO_F2
                Call cmdPlay()
        End Select

    End Sub

    Private Sub btnOpen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOpen.Click
        Call OpenListview()
    End Sub

    Public Sub SongTitleDraw()

        Select Case LOOP_MODE
            Case 0, 1, 2
                ' The displayed number is 1-based and passed through VBRight with width 2. Any
                ' LOOP_MODE outside 0 to 3 leaves the label unchanged.
                Me.lblSongTitle.Text = VBRight(CStr(SONGNO_F2 + 1), 2) & "." & _
                                                    SONGDATA(SONGNO_F2).SONGTITLE & _
                                                    " (" & CnvTime(SONGDATA(SONGNO_F2).SONGTIME) & ")"
            Case 3
                ' In mode 3 the running RndSongCt is shown in place of the track number.
                Me.lblSongTitle.Text = "[R" & RndSongCt & "] " & _
                                       SONGDATA(SONGNO_F2).SONGTITLE & _
                                       " (" & CnvTime(SONGDATA(SONGNO_F2).SONGTIME) & ")"
        End Select

    End Sub

    Private Sub btnMode_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnMode.Click
        Dim i As Integer = 0
        Dim LOOP_MODE_BAK As Short

        ' Later checks win. If no option is checked, i stays 0 and the next mode becomes 1.
        If frmMain.MenuOption2.Checked Then i = 0
        If frmMain.MenuOption3.Checked Then i = 1
        If frmMain.MenuOption4.Checked Then i = 2
        If frmMain.MenuOption5.Checked Then i = 3

        i = i + 1
        ' Cycles 0 to 3; with MenuOption5 checked, i = 3 becomes 4 and wraps to 0, checking
        ' MenuOption2.
        If i > 3 Then i = 0

        frmMain.MenuOption2.Checked = False
        frmMain.MenuOption3.Checked = False
        frmMain.MenuOption4.Checked = False
        frmMain.MenuOption5.Checked = False

        Select Case i
            Case 0
                frmMain.MenuOption2.Checked = True
            Case 1
                frmMain.MenuOption3.Checked = True
            Case 2
                frmMain.MenuOption4.Checked = True
            Case 3
                frmMain.MenuOption5.Checked = True
        End Select

        ' The old mode is kept so the random state is reset only when ModeSelect actually changes
        ' LOOP_MODE.
        LOOP_MODE_BAK = LOOP_MODE
        ModeSelect(i)

        If LOOP_MODE_BAK <> LOOP_MODE Then
            RndModeInit()
            RndSongCt = 0
        End If

        '  === When playing, such as a CD loop set ===
        If NOWSONG.SONGMODE < 16 Then
            ' The loop setting is reapplied only while MPLAY1 reports playing.
            If frmMPLAY.MPLAY1.PlayState = MediaPlayer.MPPlayStateConstants.mpPlaying Then
                Call WAVE_LoopSet(0)
            End If
        End If

    End Sub

    Private Sub frmMain2_MouseWheel(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Me.MouseWheel
        ' Only the sign is used. A Delta of 120 with 3 scroll lines gives 3, one step up of 5. A
        ' Delta of 20 gives 0.5, which rounds to 0, and the method returns without a change.
        Dim wheelLines As Integer = CType((e.Delta * SystemInformation.MouseWheelScrollLines / 120), Integer)
        Dim t As Integer = Me.HScrollBar1.Value

        Select Case wheelLines
            Case Is > 0
                t = t + 5
                If t > 100 Then t = 100
                Me.HScrollBar1.Value = t
                frmMain.HScrollBar1.Value = t
            Case Is < 0
                t = t - 5
                If t < 0 Then t = 0
                Me.HScrollBar1.Value = t
                frmMain.HScrollBar1.Value = t
            Case Is = 0
                Return
        End Select

        VolumeChenge()

    End Sub


    Private Sub MenuContext1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
            Handles MenuContext1.Click _
            , MenuContext9.Click _
            , MenuContext2.Click _
            , MenuContext3.Click _
            , MenuContext4.Click

        Dim SwStr As Integer
        Dim p As frmSet

        ' A sender whose name matches none of these leaves SwStr at 0, so nothing happens.
        Select Case CType(sender, ToolStripMenuItem).Name
            Case MenuContext1.Name
                SwStr = 1
            Case MenuContext2.Name
                SwStr = 2
            Case MenuContext3.Name
                SwStr = 3
            Case MenuContext4.Name
                SwStr = 4
            Case MenuContext9.Name
                SwStr = 9
        End Select

        ' When you move the switch... ///////////////////////////////////////////////
        Select Case SwStr

            Case 1   ' create an instance of the dialog object
                p = New frmSet
                p.ShowDialog()
                ' After the dialog is disposed, colors, the display mark and the font are
                ' reapplied so its settings take effect here.
                p.Dispose()
                ColorSet()
                frmMain.DisplayMark(dmFlag)

                DispFontChange()

            Case 2
                LoopModeSetting()

                '----- always on top (ON / OFF) toggle
            Case 3
                MostTop_Check()

                '----- next processing to begin immediately
            Case 4
                ' The check mark and OP_NEXTSONG are flipped together so the menu always shows the
                ' current behaviour.
                If MenuContext4.Checked = False Then
                    MenuContext4.Checked = True
                    OP_NEXTSONG = 1
                Else
                    MenuContext4.Checked = False
                    OP_NEXTSONG = 0
                End If

                '----- switch completion processing
            Case 9
                ' Close raises FormClosing above, which hides this form and shows frmMain.
                Me.Close()

        End Select
    End Sub

    Private Sub lblLoop_MouseDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles lblLoop.MouseDown
        ' Loop count changes are ignored while a fade is running.
        If PlayerState = "FADE" Then Exit Sub

        Select Case e.Button
            Case System.Windows.Forms.MouseButtons.Left
                OP_LpCtSet = OP_LpCtSet + 1 ' Increment 
                ' Left click counts up and wraps 100 to 1; right click counts down and wraps 1 to
                ' 100.
                If OP_LpCtSet > 100 Then OP_LpCtSet = 1
            Case System.Windows.Forms.MouseButtons.Right
                OP_LpCtSet = OP_LpCtSet - 1 ' Decrement
                If OP_LpCtSet < 1 Then OP_LpCtSet = 100
        End Select

        frmMain.lblLoopPrint()
        frmMain.lblLoopCt = 1000
    End Sub

End Class
