' Handles the main player window's keyboard, button, menu, mouse-wheel and timer events, sending
' each to the shared command routines so a key and its button run the same command. Volume changes
' from keys or the wheel write both this window's and frmMain2's scroll bars before applying them.
' A key-driven change shows the volume in the title label until Timer5 puts the song title back.
' FormChenge resizes the window whenever the list or toolbar is shown or hidden. DisplayMark and
' ListItemChenge turn the flag bits and SONGDATA entries into status marks and list rows. Shared
' state such as LOOP_MODE, RndSongCt, SgFileFlag, dmFlag and moving ties these handlers together.
Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Media keys and numeric-keypad keys map onto the transport commands. Every command except
    ''' play first checks its button's Enabled state, so a key cannot run a command the button
    ''' currently disallows.
    ''' </summary>
    Private Sub frmMain_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown

        Select Case e.KeyCode
            Case Keys.MediaPlayPause, Keys.NumPad0
                ' In random mode (LOOP_MODE 3) the random counter is set to 1 before playing, and
                ' Stop reinitialises random mode with a count of 0, exactly as the buttons do.
                If LOOP_MODE = 3 Then RndSongCt = 1
                cmdPlay()
            Case Keys.MediaStop, Keys.NumPad5
                If LOOP_MODE = 3 Then
                    RndModeInit()
                    RndSongCt = 0
                End If
                If btnStop.Enabled Then cmdStop()
            Case Keys.MediaPreviousTrack, Keys.NumPad8
                If btnPrev.Enabled Then cmdPrev()
            Case Keys.MediaNextTrack, Keys.NumPad2
                If btnNext.Enabled Then cmdNext()
            Case Keys.NumPad4
                If btnRR.Enabled Then cmdRR()
            Case Keys.NumPad6
                If btnFF.Enabled Then cmdFF()
            Case Keys.NumPad7
                If btnFade.Enabled Then cmdFade()
            Case Keys.F5
                ' F5 only repaints the list; it does not reload it.
                ListView1.Refresh()
            Case Keys.Decimal
                If btnPause.Enabled Then cmdPause()
            Case Keys.Add
                VolumeChenge_Key(1)
            Case Keys.Subtract
                VolumeChenge_Key(0)

        End Select

    End Sub

    ''' <summary>
    ''' Flag 0 lowers and Flag 1 raises the volume by 10. Any other value leaves the volume
    ''' unchanged but still applies it and shows it. The result is clamped to 0..100, so 95 + 10 =
    ''' 105 becomes 100.
    ''' </summary>
    Sub VolumeChenge_Key(ByVal Flag As Integer)

        Dim vol As Integer

        vol = HScrollBar1.Value

        Select Case Flag
            Case 0  'Volume DOWN
                vol = vol - 10
            Case 1 'Volume UP
                vol = vol + 10
        End Select
        If vol < 0 Then vol = 0
        If vol > 100 Then vol = 100
        HScrollBar1.Value = vol
        ' Both scroll bars get the same value before VolumeSet(0) runs, keeping the two windows in
        ' step.
        frmMain2.HScrollBar1.Value = vol
        VolumeSet(0)

        lblSongTitle.Font = New Font(OP_FontName, lblSongTitle.Font.Size, FontStyle.Regular)
        lblSongTitle.Text = "Volume : " & HScrollBar1.Value
        ' SgFileFlag alternates 0, 1, 0 on each press. Timer5_Tick later shows SgFile(SgFileFlag),
        ' so this choice decides which stored title string comes back.
        SgFileFlag = SgFileFlag + 1
        If SgFileFlag = 2 Then SgFileFlag = 0
        ' Timer5 is switched off before being restarted for 2000 ms. Repeated presses therefore
        ' restart the two-second countdown instead of letting an earlier tick restore the title
        ' too soon.
        TIMER_SET5(False)
        Timer5ON(2000)

    End Sub

    ''' <summary>
    ''' When OP_MvWinFlag is 1, frmMPLAY stays docked to the right edge with tops aligned. For
    ''' example, Left 100 and width 430 put frmMPLAY at Left 530.
    ''' </summary>
    Private Sub frmMain_Move(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Move
        If OP_MvWinFlag = 1 Then
            frmMPLAY.Top = Me.Top
            frmMPLAY.Left = Me.Left + Me.Size.Width
        End If
    End Sub

    ''' <summary>
    ''' Draws a dark line at y=0 and a light line at y=1 across the full width, giving an etched
    ''' edge under the window's top; both pens are disposed afterwards.
    ''' </summary>
    Private Sub frmMain_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Me.Paint
        Dim pn As New System.Drawing.Pen(SystemColors.ControlDark, 1)
        e.Graphics.DrawLine(pn, 0, 0, Me.Width, 0)
        Dim pn2 As New System.Drawing.Pen(SystemColors.ControlLightLight, 1)
        e.Graphics.DrawLine(pn2, 0, 1, Me.Width, 1)
        pn.Dispose()
        pn2.Dispose()
    End Sub

    ''' <summary>
    ''' One handler serves every transport button and picks the command by the sender's Name. The
    ''' sender is cast to Button, so only Button controls may be listed in Handles. A disabled
    ''' button raises no Click, so no Enabled checks are needed here.
    ''' </summary>
    Private Sub Button_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnPlay.Click, btnPause.Click, btnStop.Click, btnRR.Click, btnFF.Click, btnPrev.Click, btnNext.Click, btnFade.Click, btnOpen.Click
        Select Case CType(sender, Button).Name
            Case btnPlay.Name
                If LOOP_MODE = 3 Then RndSongCt = 1
                cmdPlay()
            Case btnPause.Name
                cmdPause()
            Case btnStop.Name
                If LOOP_MODE = 3 Then
                    RndModeInit()
                    RndSongCt = 0
                End If
                cmdStop()
            Case btnRR.Name
                cmdRR()
            Case btnFF.Name
                cmdFF()
            Case btnPrev.Name
                cmdPrev()
            Case btnNext.Name
                cmdNext()
            Case btnFade.Name
                cmdFade()
            Case btnOpen.Name
                ' OP_OpenList chooses the open style; values other than 0 or 1 do nothing.
                Select Case OP_OpenList
                    Case 0
                        OpenFileList()
                    Case 1
                        OpenListview()
                End Select
        End Select
    End Sub


    Private Sub btnOpenOp_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnOpenOp.Click
        ' The menu opens 32 pixels below the top-left corner of btnOpenOp.
        ContextMenuStrip2.Show(btnOpenOp, New Point(0, 32))
    End Sub

    Private Sub MenuForm1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuForm1.Click
        Dim objProperty As New frmSet
        ' After the modal settings dialog closes, colours, marks and fonts are reapplied. The
        ' marks are redrawn from the saved dmFlag, so the current status survives the redraw.
        objProperty.ShowDialog()
        objProperty.Dispose()
        ColorSet()
        DisplayMark(dmFlag)
        Call DispFontChange()
    End Sub


    Private Sub MenuForm2_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuForm2.Click
        Dim objProperty As New frmPropaty
        objProperty.ShowDialog()
        objProperty.Dispose()
    End Sub


    ''' <summary>
    ''' Toggles frmMPLAY and keeps the MenuForm3 and MenuVisual3 check marks matching. The window is
    ''' set to Normal either way, so a minimised one reappears at normal size.
    ''' </summary>
    Private Sub MenuForm3_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuForm3.Click

        If MenuForm3.Checked = False Then
            frmMPLAY.Visible = True
            MenuVisual3.Checked = True
            MenuForm3.Checked = True
        Else
            frmMPLAY.Visible = False
            MenuVisual3.Checked = False
            MenuForm3.Checked = False
        End If
        frmMPLAY.WindowState = FormWindowState.Normal


    End Sub


    ''' <summary>
    ''' Visible is set before FormChenge runs because FormChenge reads ListView1.Visible to size the
    ''' window. MenuVisual1 mirrors MenuForm4's check.
    ''' </summary>
    Private Sub MenuForm4_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuForm4.Click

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


    End Sub

    Private Sub MenuForm6_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuForm6.Click
        MostTop_Check()

    End Sub

    ''' <summary>
    ''' The same toggle pattern as the list, applied to ToolStrip1 with MenuVisual2 mirrored.
    ''' </summary>
    Private Sub MenuForm5_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuForm5.Click

        If MenuForm5.Checked = False Then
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

    End Sub

    ''' <summary>
    ''' Computes where Panel2 should start: the menu height, plus the list height + 2 when the list
    ''' is shown, plus the toolbar height when shown or minus 2 when not. The form then grows or
    ''' shrinks by the gap between Panel2.Top and that height. Example: menu 24, list hidden,
    ''' toolbar 25 gives 49; with Panel2.Top at 300 the form shrinks by 251.
    ''' </summary>
    Sub FormChenge()

        Dim Height As Integer

        If ToolStrip1.Visible = False Then
            ' The list sits directly under the menu, or under the toolbar with a 2-pixel gap.
            ListView1.Top = MenuStrip1.Size.Height
        ElseIf ToolStrip1.Visible = True Then
            ListView1.Top = MenuStrip1.Size.Height + ToolStrip1.Size.Height + 2
        End If
        Height = MenuStrip1.Size.Height
        If ListView1.Visible = True Then Height = Height + ListView1.Size.Height + 2
        If ToolStrip1.Visible = True Then
            Height = Height + ToolStrip1.Size.Height
        Else
            Height = Height - 2
        End If

        ' The minimum height is cleared first, since a form cannot be made shorter than its
        ' MinimumSize.
        If Me.MinimumSize.Height <> 0 Then Me.MinimumSize = New Size(Me.Width, 0)

        If Panel2.Top > Height Then
            Me.Height = Me.Height - (Panel2.Top - Height)
        Else
            Me.Height = Me.Height + (Height - Panel2.Top)
        End If

        ' With the list visible the window may be resized only vertically: minimum and maximum
        ' width are both pinned to the current width. Without the list the border is fixed and the
        ' sizing grip is hidden.
        If ListView1.Visible = True Then
            Me.FormBorderStyle = FormBorderStyle.Sizable
            Me.MaximumSize = New Size(Me.Width, 9999)
            Me.MinimumSize = New Size(Me.Width, 0)
            StatusStrip1.SizingGrip = True
        Else
            Me.FormBorderStyle = FormBorderStyle.FixedSingle
            StatusStrip1.SizingGrip = False
        End If

    End Sub

    ''' <summary>
    ''' Stops both players, sets their file names to empty, hides them and turns off click-to-play,
    ''' context menus and built-in controls. This leaves them inert until other code loads and shows
    ''' them.
    ''' </summary>
    Sub MV_Init()
        frmMPLAY.MPLAY1.Stop()
        frmMPLAY.MPLAY1.FileName = ""
        frmMPLAY.MPLAY2.Stop()
        frmMPLAY.MPLAY2.FileName = ""

        With frmMPLAY
            .MPLAY1.Visible = False
            .MPLAY1.ClickToPlay = False
            .MPLAY1.EnableContextMenu = False
            .MPLAY1.ShowControls = False
            .MPLAY2.Visible = False
            .MPLAY2.ClickToPlay = False
            .MPLAY2.EnableContextMenu = False
            .MPLAY2.ShowControls = False
        End With
    End Sub

    Private Sub Panel1_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Panel1.Paint

        ' Draws a rule in the font colour at y=34 from x=4 to x=419; the coordinates are fixed and
        ' do not follow the panel's width.
        Dim pen As New System.Drawing.Pen(OP_FntColor, 1)
        e.Graphics.DrawLine(pen, 4, 34, 419, 34)
        pen.Dispose()

    End Sub


    ''' <summary>
    ''' Each Timer4 tick calls lblSongTitleChange. A debug line is written only when frmDebug's
    ''' MenuTool3 is checked.
    ''' </summary>
    Sub Timer4ON()
        Timer4.Interval = OP_Timer4int
        Timer4.Enabled = True
        If frmDebug.MenuTool3.Checked = True Then DebugWrite("ON - Timer4(Songtitle)", 0)
    End Sub

    Sub Timer5ON(Optional ByVal intervalMs As Integer = 0)
        ' The interval is reset on every call, so a 2000 ms value left by a key press does not
        ' carry over into a later default call.
        Timer5.Interval = 10000
        ' A nonzero intervalMs is taken as the interval in ms; 0 keeps the 10 s default.
        If intervalMs Then Timer5.Interval = intervalMs
        TIMER_SET5(True)
    End Sub


    Public Sub Timer4_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles Timer4.Tick
        lblSongTitleChange()
    End Sub


    ''' <summary>
    ''' Restores the title text in regular font, then switches Timer5 off, so each Timer5ON yields a
    ''' single tick.
    ''' </summary>
    Private Sub Timer5_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles Timer5.Tick

        lblSongTitle.Font = New Font(OP_FontName, lblSongTitle.Font.Size, FontStyle.Regular)
        lblSongTitle.Text = SgFile(SgFileFlag)
        TIMER_SET5(False)

    End Sub

    ''' <summary>
    ''' Starts every mark in a dimmed colour, then fully lights those whose bit is set in flag, and
    ''' saves flag in dmFlag for later redraws. The dim alpha depends on comparing signed ARGB
    ''' integers. White text (-1) on black (-16777216) gives -1 &gt; -16777216, so alpha 112 is
    ''' used.
    ''' </summary>
    Sub DisplayMark(ByVal flag As Integer)
        Dim flg2 As Integer
        Dim MarkColor As Color

        If OP_FntColor.ToArgb > OP_BkColor.ToArgb Then
            MarkColor = Color.FromArgb(112, OP_FntColor)
        Else
            MarkColor = Color.FromArgb(24, OP_FntColor)
        End If
        lblMark01.BackColor = MarkColor

        lblMark02.BackColor = MarkColor
        lblMark03.BackColor = MarkColor
        lblMark04.BackColor = MarkColor
        lblMark05.BackColor = MarkColor
        lblMark07.BackColor = MarkColor
        lblMark08.BackColor = MarkColor
        lblMode.BackColor = OP_FntColor

        lblMark01.ForeColor = OP_BkColor
        lblMark02.ForeColor = OP_BkColor
        lblMark03.ForeColor = OP_BkColor
        lblMark04.ForeColor = OP_BkColor
        lblMark05.ForeColor = OP_BkColor
        lblMark07.ForeColor = OP_BkColor
        lblMark08.ForeColor = OP_BkColor
        lblMode.ForeColor = OP_BkColor


        flg2 = 255
        ' lblMark02 falls back to "DAT" on every call. lblMark01's text is not reset, so it keeps
        ' the last WAVE or MIDI label when neither bit is set.
        lblMark02.Text = "DAT"
        If (flag And dmDAT) = dmDAT Then
            lblMark02.BackColor = OP_FntColor
        End If
        If (flag And dmWAV) = dmWAV Then
            lblMark01.BackColor = OP_FntColor
            lblMark01.Text = "WAVE"
        End If

        ' The MIDI check comes after WAV, so the MIDI label wins when both bits are set. With
        ' OP_MidiEng 1, the second mark shows fmt0 or fmt1; other formats keep "DAT".
        If (flag And dmMIDI) = dmMIDI Then
            lblMark01.BackColor = OP_FntColor
            lblMark01.Text = "MIDI"
            If OP_MidiEng = 1 Then
                lblMark02.BackColor = OP_FntColor
                Select Case MIDI_Format
                    Case 0
                        lblMark02.Text = "fmt0"
                    Case 1
                        lblMark02.Text = "fmt1"
                End Select
            End If
        End If

        ' The third mark resets to "---" and is then overwritten in order by the OGG, DEC and
        ' MIDI-mode checks, so the last matching bit decides its text.
        lblMark03.Text = "---"
        If (flag And dmOGG) = dmOGG Then
            lblMark03.BackColor = OP_FntColor
            lblMark03.Text = "OGG"
        End If
        If (flag And dmDEC) = dmDEC Then
            lblMark03.BackColor = OP_FntColor
            lblMark03.Text = "DEC"
        End If

        If (flag And dmMIDIMODE) = dmMIDIMODE Then
            If OP_MidiEng = 1 Then
                lblMark03.BackColor = OP_FntColor
                Select Case MIDI_DataMode
                    Case vmGM
                        lblMark03.Text = "GM"
                        ' Plain GM is shown as "GM+" when VBMIDI_GMtoGS is 1.
                        If VBMIDI_GMtoGS = 1 Then lblMark03.Text = "GM+"
                    Case vmGM2
                        lblMark03.Text = "GM2"
                    Case vmGS
                        lblMark03.Text = "GS"
                    Case vmXG
                        lblMark03.Text = "XG"
                    Case vmSC88
                        lblMark03.Text = "SC88"
                End Select
            End If
        End If

        lblMark04.Text = "MOV"
        If (flag And dmMOV) = dmMOV Then
            lblMark04.BackColor = OP_FntColor
        End If
        ' WMP and VBMIDI share lblMark05, so VBM wins when both bits are set. Its text is not
        ' reset when neither is set.
        If (flag And dmWMP) = dmWMP Then
            lblMark05.BackColor = OP_FntColor
            lblMark05.Text = "WMP"
        End If
        If (flag And dmVBMIDI) = dmVBMIDI Then
            lblMark05.BackColor = OP_FntColor
            lblMark05.Text = "VBM"
        End If

        If (flag And dmFADE) = dmFADE Then lblMark07.BackColor = OP_FntColor
        If (flag And dmLOOP) = dmLOOP Then lblMark08.BackColor = OP_FntColor

        Dim ModeStr As String = ""
        ' LOOP_MODE values outside 0..3 leave the mode text empty in both windows.
        Select Case LOOP_MODE
            Case 0 : ModeStr = "1 Play"
            Case 1 : ModeStr = "Repeat"
            Case 2 : ModeStr = "All Play"
            Case 3 : ModeStr = "Random"
        End Select
        lblMode.Text = ModeStr
        frmMain2.lblMode.Text = ModeStr

        dmFlag = flag

    End Sub

    ''' <summary>
    ''' Blinks the play time: one tick paints the digits in the background colour and disables
    ''' frmMain2's labels, the next restores them. Forcing the interval to 500 ms makes a full cycle
    ''' take one second whatever the starting interval. PtimeCount values other than 0 or 1 change
    ''' nothing.
    ''' </summary>
    Private Sub Timer3_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles Timer3.Tick
        Select Case PtimeCount
            Case 0
                lblTime.ForeColor = OP_BkColor
                lblTimeMin.ForeColor = OP_BkColor
                frmMain2.lblTime.Enabled = False
                frmMain2.lblTimeSec.Enabled = False
                PtimeCount = 1
            Case 1
                lblTime.ForeColor = OP_FntColor
                lblTimeMin.ForeColor = OP_FntColor
                frmMain2.lblTime.Enabled = True
                frmMain2.lblTimeSec.Enabled = True
                PtimeCount = 0
        End Select
        Timer3.Interval = 500
    End Sub

    Private Sub MenuFile2_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuFile2.Click
        Me.Close()
    End Sub

    Private Sub MenuFile3_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuFile3.Click
        Dim objProperty As New frmPropaty
        objProperty.ShowDialog()
        objProperty.Dispose()
    End Sub

    ''' <summary>
    ''' The moving flag is set only while the form is visible. WndProc then calls FormAdjust once,
    ''' when the user's drag or resize loop ends (WM_EXITSIZEMOVE), rather than on every Move.
    ''' </summary>
    Protected Overrides Sub OnMove(ByVal e As System.EventArgs)
        MyBase.OnMove(e)
        If Me.Visible = True Then moving = True
    End Sub

    Protected Overrides Sub WndProc(ByRef m As Message)
        If m.Msg = WM_EXITSIZEMOVE And moving = True Then
            If OP_DispFlag = 1 Then FormAdjust()
            moving = False
        End If
        MyBase.WndProc(m)
    End Sub

    Private Sub frmMain_MouseWheel(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Me.MouseWheel
        Dim Flag As Integer
        Dim Volume As Integer
        ' The delta is scaled by the wheel-lines setting, and only the sign is used. For example,
        ' 30 × 3 / 120 = 0.75 rounds to 1, so the volume rises by 5. But 20 × 3 / 120 = 0.5 rounds
        ' to 0 under banker's rounding and the handler exits without calling VolumeChenge.
        Flag = CInt(e.Delta * SystemInformation.MouseWheelScrollLines / 120)

        Volume = HScrollBar1.Value

        Select Case Flag
            Case Is > 0
                Volume = Volume + 5
                If Volume > 100 Then Volume = 100
                HScrollBar1.Value = Volume
                frmMain2.HScrollBar1.Value = Volume
            Case Is < 0
                Volume = Volume - 5
                If Volume < 0 Then Volume = 0
                HScrollBar1.Value = Volume
                frmMain2.HScrollBar1.Value = Volume
            Case 0
                Exit Sub
        End Select

        VolumeChenge()

    End Sub

    ''' <summary>
    ''' ListPlus appends a new row and ListRen rewrites an existing one; both pass no through
    ''' unchanged.
    ''' </summary>
    Sub ListPlus(ByRef no As Short)
        ListItemChenge(no, 0, False)
    End Sub
    Sub ListRen(ByRef no As Short, Optional ByVal flag As Boolean = False)
        ListItemChenge(no, 1, flag)
    End Sub

    ''' <summary>
    ''' Builds the row for SONGDATA(no): the title, then type, file, time and extra columns, each
    ''' only when its OP_ListColum flag is set. cnt tracks the subitem index so rewrites hit the
    ''' same cells that adding created. Adding requires no to equal the current row count, because
    ''' Items(no) is indexed straight afterwards.
    ''' </summary>
    Sub ListItemChenge(ByRef no As Short, ByVal flag As Integer, Optional ByVal flag2 As Boolean = False)
        Dim dum As String
        Dim cnt As Integer
        dum = SONGDATA(no).SONGTITLE

        ' And binds tighter than Or, so a number prefix is added when OP_ListSongNum is 1 and
        ' either a row is being added or one is renamed with flag2 False. Entry 4 becomes
        ' "5.Title".
        If flag = 0 And OP_ListSongNum = 1 Or flag = 1 And OP_ListSongNum = 1 And flag2 = False Then dum = (no + 1) & "." & SONGDATA(no).SONGTITLE

        If flag = 0 Then
            ' The second argument of Items.Add is the image index, so each row uses the image
            ' numbered like its entry.
            ListView1.Items.Add(dum, no)
        Else
            ListView1.Items(no).SubItems(0).Text = dum
        End If
        cnt = cnt + 1

        If OP_ListColum(1).Flag Then
            dum = "???"
            ' Modes not listed below show "???".
            Select Case SONGDATA(no).SONGMODE
                Case MODE_WAV : dum = "WAVE"
                Case MODE_WAV2 : dum = "MP3"
                Case MODE_OGG : dum = "OGG"
                Case MODE_DEC : dum = "DEC"
                Case MODE_MOV : dum = "AVI"
                Case MODE_PCM : dum = "WAVE2"
                Case MODE_MIDI : dum = "MIDI"
            End Select
            If flag = 0 Then
                ListView1.Items(no).SubItems.Add(dum)
            Else
                ListView1.Items(no).SubItems(cnt).Text = dum
            End If
            cnt = cnt + 1
        End If
        If OP_ListColum(2).Flag Then
            ' The file name is cut at its first "#" and a leading backslash is removed, so
            ' "\song.mid#2" becomes "song.mid".
            dum = GetFile(SONGDATA(no).SONGFILE)
            If InStr(dum, "#") Then dum = Mid(dum, 1, InStr(dum, "#") - 1)
            If Mid(dum, 1, 1) = "\" Then dum = Mid(dum, 2)
            If flag = 0 Then
                ListView1.Items(no).SubItems.Add(dum)
            Else
                ListView1.Items(no).SubItems(cnt).Text = dum
            End If
            cnt = cnt + 1
        End If
        If OP_ListColum(3).Flag Then
            If flag = 0 Then
                ListView1.Items(no).SubItems.Add(CnvTime(SONGDATA(no).SONGTIME))
            Else
                ListView1.Items(no).SubItems(cnt).Text = CnvTime(SONGDATA(no).SONGTIME)
            End If
            cnt = cnt + 1
        End If
        If OP_ListColum(4).Flag Then
            dum = ""

            ' Audio and MIDI entries show "Movie" when a movie is attached, or else "Loop" when
            ' SONGFLAG is 0; MODE_MOV always shows "Movie" and other modes stay blank. cnt is not
            ' advanced afterwards because this is the last column.
            Select Case SONGDATA(no).SONGMODE
                Case MODE_WAV, MODE_OGG, MODE_DEC, MODE_PCM, MODE_MIDI
                    If SONGDATA(no).SONGMOVIE <> "" Then
                        dum = "Movie"
                    ElseIf SONGDATA(no).SONGFLAG = 0 Then
                        dum = "Loop"
                    End If
                Case MODE_MOV
                    dum = "Movie"
            End Select
            If flag = 0 Then
                ListView1.Items(no).SubItems.Add(dum)
            Else
                ListView1.Items(no).SubItems(cnt).Text = dum
            End If
        End If
    End Sub

End Class
