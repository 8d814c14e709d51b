' Handles the main window's option menus, loop-count label, mute button and list context menus,
' draws the seek bar, and runs background cache expansion of a song file. Most state lives in
' shared fields such as the OP_ settings, SONGDATA, NOWSONG and SgFileFlag, which these handlers
' read and change directly. Cache expansion passes through three members in a fixed order:
' FileRead fills trd_no and sets trd_st to 999, then starts ThreadTask; ThreadTask overwrites
' trd_st with a result code; and Timer6_Tick polls trd_st until it leaves 999. The title label
' flips between two SgFile entries, and a running Timer5 holds back that flip while a short
' message is on screen.
Option Explicit On 
Imports System.Threading

Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Marks the row at LST_SelectNo with state image 0 and a fore colour picked by OP_ListSelColor
    ''' 0 to 7. A value of -1 means no row is marked. Any other OP_ListSelColor value keeps the
    ''' row's current colour. Refresh makes the change show at once.
    ''' </summary>
    Public Sub ListIconOn()
        If LST_SelectNo = -1 Then Exit Sub
        ListView1.Items(LST_SelectNo).StateImageIndex = 0
        Select Case OP_ListSelColor
            Case 0 : ListView1.Items(LST_SelectNo).ForeColor = Color.Red
            Case 1 : ListView1.Items(LST_SelectNo).ForeColor = Color.Orange
            Case 2 : ListView1.Items(LST_SelectNo).ForeColor = Color.Yellow
            Case 3 : ListView1.Items(LST_SelectNo).ForeColor = Color.Green
            Case 4 : ListView1.Items(LST_SelectNo).ForeColor = Color.Blue
            Case 5 : ListView1.Items(LST_SelectNo).ForeColor = Color.Purple
            Case 6 : ListView1.Items(LST_SelectNo).ForeColor = Color.White
            Case 7 : ListView1.Items(LST_SelectNo).ForeColor = Color.Black
        End Select
        ListView1.Refresh()
    End Sub

    ''' <summary>
    ''' Keeps the bottom of the list flush with the top of Panel2 when the form is resized. This is
    ''' done only while the list is visible.
    ''' </summary>
    Private Sub frmMain_SizeChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.SizeChanged
        If ListView1.Visible = True Then
            ListView1.Height = Panel2.Top - ListView1.Top
        End If

    End Sub

    ''' <summary>
    ''' The loop setting wraps through 1 to 100. A left click on 100 goes to 101 and then to 1. A
    ''' right click on 1 goes to 0 and then to 100. Any other button only reprints the label. Clicks
    ''' are ignored while a fade is running.
    ''' </summary>
    Private Sub lblLoop_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles lblLoop.MouseDown
        If PlayerState = "FADE" Then Exit Sub
        Select Case e.Button
            Case Windows.Forms.MouseButtons.Left
                OP_LpCtSet = OP_LpCtSet + 1
                If OP_LpCtSet > 100 Then OP_LpCtSet = 1
            Case Windows.Forms.MouseButtons.Right
                OP_LpCtSet = OP_LpCtSet - 1
                If OP_LpCtSet < 1 Then OP_LpCtSet = 100
        End Select
        lblLoopPrint()
        lblLoopCt = 1000
    End Sub

    Public Sub lblLoopPrint()
        Dim mat As String
        ' Str puts a leading space before a non-negative number, and Mid(...,2) drops it. The "00"
        ' prefix then lets VBRight return a two-digit field, so 7 becomes " 7", then "7", then
        ' "007", then "07".
        mat = VBRight("00" & Mid(Str(OP_LpCtSet), 2), 2)
        ' 100 is the top of the range and is shown as "XX" instead of a count.
        If OP_LpCtSet = 100 Then mat = "XX"
        ' LOOP_COUNT is padded the same way, so a count of 3 with a setting of 12 reads "Loop:
        ' 03/12". The second form's label copies this text.
        lblLoop.Text = "Loop: " & VBRight("00" & Mid(Str(LOOP_COUNT), 2), 2) & "/" & mat
        frmMain2.lblLoop.Text = lblLoop.Text
    End Sub

    ''' <summary>
    ''' Switches SYS_MUTE between 0 and 1 and sets both players to match. A MIDI song in
    ''' SYS_MIDIMODE 1 also goes through VolumeSet. The result then shows as "Mute On" or "Mute Off"
    ''' in the title label.
    ''' </summary>
    Private Sub btnMute_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnMute.Click
        Dim mt As String = ""
        Select Case SYS_MUTE
            Case 0
                btnMute.ForeColor = Color.Red
                frmMPLAY.MPLAY1.Mute = True
                frmMPLAY.MPLAY2.Mute = True
                SYS_MUTE = 1
                If NOWSONG.SONGMODE = MODE_MIDI And SYS_MIDIMODE = 1 Then Call VolumeSet(0)
                mt = "On"
            Case 1
                btnMute.ForeColor = Color.FromKnownColor(KnownColor.ControlText)
                ' When the volume bar is at 0, the players stay muted even though SYS_MUTE goes
                ' back to 0.
                If HScrollBar1.Value <> 0 Then
                    frmMPLAY.MPLAY1.Mute = False
                    frmMPLAY.MPLAY2.Mute = False
                End If
                SYS_MUTE = 0
                If NOWSONG.SONGMODE = MODE_MIDI And SYS_MIDIMODE = 1 Then Call VolumeSet(0)
                mt = "Off"
        End Select
        lblSongTitle.Font = New Font(OP_FontName, lblSongTitle.Font.Size, FontStyle.Regular)
        lblSongTitle.Text = "Mute " & mt
        ' Flips SgFileFlag between 0 and 1. Timer5 is restarted through Timer5ON(2000), so the
        ' mute message stays up before the title cycling takes over again.
        SgFileFlag += 1
        If SgFileFlag = 2 Then SgFileFlag = 0
        TIMER_SET5(False)
        Timer5ON(2000)
    End Sub

    ''' <summary>
    ''' A form shown with ShowDialog is not disposed when it closes, so Dispose is called explicitly
    ''' after it returns.
    ''' </summary>
    Private Sub btnProp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim DLG As New frmPropaty
        DLG.ShowDialog()
        DLG.Dispose()
    End Sub

    ''' <summary>
    ''' Opens the same list property dialog as MenuItem7, owned by this form, and disposes it
    ''' afterwards.
    ''' </summary>
    Private Sub MenuFile4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuFile4.Click
        Dim DLG As New frmListPropaty
        DLG.ShowDialog(Me)
        DLG.Dispose()
    End Sub

    Private Sub MenuSubOption1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuSubOption1.Click
        ' Toggles OP_ModeStop between 0 and 1 and mirrors it in the check mark. Any other stored
        ' value is left unchanged.
        Select Case OP_ModeStop
            Case 0
                OP_ModeStop = 1
                MenuSubOption1.Checked = True
            Case 1
                OP_ModeStop = 0
                MenuSubOption1.Checked = False
        End Select
    End Sub

    Private Sub MenuItem7_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuItem7.Click
        Dim DLG As New frmListPropaty
        DLG.ShowDialog(Me)
        DLG.Dispose()
    End Sub

    Private Sub MenuFile5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuFile5.Click
        Call btnSave()
    End Sub

    Private Sub MenuReload2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuReload2.Click
        ' OldFileName is copied into fn before ListClear runs, so the reload uses the name as it
        ' stood before the list was cleared.
        Dim fn As String = OldFileName
        Dim mat As Integer = MsgBox("現在のリストを消去してもよろしいですか？", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.Critical, "リスト再読込み")
        ' No keeps the list.
        If mat = MsgBoxResult.No Then Exit Sub
        ListClear()
        ' Reloads the list, then RndModeInit rebuilds the random play state for the new list.
        Call ListLoad(fn, 1, 0)
        RndModeInit()
    End Sub

    Private Sub ContextMenuStrip6_Opening(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles ContextMenuStrip6.Opening
        ' With nothing selected, the menu items keep whatever enabled state they had before.
        If ListView1.SelectedItems.Count < 1 Then Exit Sub
        If ListView1.SelectedItems(0).Index < 0 Then
            MenuItem1.Enabled = False
            MenuItem2.Enabled = False
            MenuItem5.Enabled = False
            MenuItem9.Enabled = False
        Else
            MenuItem2.Enabled = True
            MenuItem5.Enabled = True
            If ListView1.SelectedItems.Count = 1 Then
                MenuItem1.Enabled = True
                ' The cache item (MenuItem9, which leads to FileRead) needs caching on and exactly
                ' one selected row. It is then disabled for a MODE_WAV entry whose file name has
                ' no "#", for modes above 4, for the song at SONGNO, and while Timer6 is still
                ' polling an earlier expansion. These checks match the cases that FileRead itself
                ' rejects.
                If OP_Cache = 1 Then
                    MenuItem9.Enabled = True
                    If SONGDATA(ListView1.SelectedItems(0).Index).SONGMODE = MODE_WAV And InStr(SONGDATA(ListView1.SelectedItems(0).Index).SONGFILE, "#") = 0 Then MenuItem9.Enabled = False
                    If SONGDATA(ListView1.SelectedItems(0).Index).SONGMODE > 4 Then MenuItem9.Enabled = False
                    If ListView1.SelectedItems(0).Index = SONGNO Then MenuItem9.Enabled = False
                    If Timer6.Enabled = True Then MenuItem9.Enabled = False
                Else
                    MenuItem9.Enabled = False
                End If
            Else
                MenuItem1.Enabled = False
                MenuItem9.Enabled = False
            End If
        End If
    End Sub

    Private Sub MenuItem8_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuItem8.Click
        ' frmColum is the default form instance. The columns are rebuilt first and the rows
        ' refreshed second, and only when the dialog ends with OK.
        frmColum.ShowDialog()
        If frmColum.DialogResult = System.Windows.Forms.DialogResult.OK Then
            ListColumMake()
            ListRefresh()
        End If
    End Sub

    Private Sub ToolStripSplitButton2_DropDownOpening(ByVal sender As Object, ByVal e As System.EventArgs) Handles ToolStripSplitButton2.DropDownOpening
        ' Both reload entries are disabled while the list is empty.
        If ListView1.Items.Count < 1 Then
            MenuReload1.Enabled = False
            MenuReload2.Enabled = False
        Else
            MenuReload1.Enabled = True
            MenuReload2.Enabled = True
        End If
    End Sub

    ''' <summary>
    ''' Each TIMER_SETn enables or disables one timer. It logs the change only when the debug
    ''' window's MenuTool3 is checked. Callers use these wrappers instead of setting Enabled
    ''' themselves, so the debug log keeps track of the change.
    ''' </summary>
    Public Sub TIMER_SET1(ByVal flag As Boolean)
        Timer1.Enabled = flag
        If frmDebug.MenuTool3.Checked = True Then
            Select Case flag
                Case True : DebugWrite("ON - Timer1(Time)", 0)
                Case False : DebugWrite("OFF - Timer1(Time)", 0)
            End Select
        End If
        Exit Sub
    End Sub

    Public Sub TIMER_SET2(ByVal flag As Boolean)
        Timer2.Enabled = flag
        ' When the fade timer starts, FadeCt takes the current volume bar value as its starting
        ' point.
        If flag = True Then FadeCt = HScrollBar1.Value
        If frmDebug.MenuTool3.Checked = True Then
            Select Case flag
                Case True : DebugWrite("ON - Timer2(Fade out)", 0)
                Case False : DebugWrite("OFF - Timer2(Fade out)", 0)
            End Select
        End If
        Exit Sub
    End Sub

    Public Sub TIMER_SET3(ByVal flag As Boolean)
        Timer3.Enabled = flag
        If frmDebug.MenuTool3.Checked = True Then
            Select Case flag
                Case True : DebugWrite("ON - Timer3(Pause)", 0)
                Case False : DebugWrite("OFF - Timer3(Pause)", 0)
            End Select
        End If
        Exit Sub
    End Sub

    Public Sub TIMER_SET5(ByVal flag As Boolean)
        Timer5.Enabled = flag
        If frmDebug.MenuTool3.Checked = True Then
            Select Case flag
                Case True : DebugWrite("ON - Timer5(SongTitle Int)", 0)
                Case False : DebugWrite("OFF - Timer5(SongTitle Int)", 0)
            End Select
        End If
        Exit Sub
    End Sub

    Public Sub TIMER_SET6(ByVal flag As Boolean)
        Timer6.Enabled = flag
        If frmDebug.MenuTool3.Checked = True Then
            Select Case flag
                Case True : DebugWrite("ON - Timer6(PlayRetry)", 0)
                Case False : DebugWrite("OFF - Timer6(PlayRetry)", 0)
            End Select
        End If
        Exit Sub
    End Sub

    Public Sub TIMER_SET7(ByVal flag As Boolean)
        Timer7.Enabled = flag
        If frmDebug.MenuTool3.Checked = True Then
            Select Case flag
                Case True : DebugWrite("ON - Timer7(Onpu)", 0)
                Case False : DebugWrite("OFF - Timer7(Onpu)", 0)
            End Select
        End If
        Exit Sub
    End Sub

    Private Sub ListView1_ItemSelectionChanged(ByVal sender As Object, ByVal e As System.Windows.Forms.ListViewItemSelectionChangedEventArgs) Handles ListView1.ItemSelectionChanged
        Dim LIN As Integer
        Dim mat As String = ""

        ' With On Error Resume Next, a failing step, such as an index outside SONGDATA, is skipped
        ' and the status update goes on.
        On Error Resume Next
        If ListView1.SelectedItems.Count < 1 Then
            StatusBar1.Text = ""
            StatusBar2.Text = ""
            Exit Sub
        End If
        LIN = ListView1.SelectedItems(0).Index
        If LIN = -1 Then Exit Sub
        ToolStripButton3.Enabled = True
        ToolStripButton4.Enabled = True
        ToolStripButton5.Enabled = True
        ToolStripButton6.Enabled = True
        ' A mode not listed here leaves mat empty, so the status shows only a leading space and
        ' the path.
        Select Case SONGDATA(LIN).SONGMODE
            Case MODE_WAV, MODE_WAV2 : mat = "【WAVE】"
            Case MODE_OGG : mat = "【OGG】"
            Case MODE_DEC : mat = "【DEC】"
            Case MODE_MOV : mat = "【動画】"
            Case MODE_PCM : mat = "【WAVE特殊】"
            Case MODE_PCM2 : mat = "【WAVE連結】"
            Case MODE_OGG2 : mat = "【OGG連結】"
            Case MODE_MIDI : mat = "【MIDI】"
            Case MODE_CD : mat = "【CD-DA】"
        End Select
        Select Case SONGDATA(LIN).SONGMODE
            ' The two joined-file modes show both file names joined by " + ". Every other mode
            ' shows the full SONGFILE path.
            Case MODE_PCM2, MODE_OGG2 : StatusBar1.Text = mat & " " & GetFile(SONGDATA(LIN).SONGFILE) & " + " & GetFile(SONGDATA(LIN).SONGMOVIE)
            Case Else : StatusBar1.Text = mat & " " & SONGDATA(LIN).SONGFILE
        End Select

        mat = CnvTime(SONGDATA(LIN).SONGSTART) & "～" & CnvTime(SONGDATA(LIN).SONGEND)
        ' A range of 00:00～00:00 or 00:00～00:01, or any entry with SONGFLAG 1, shows no time range
        ' at all.
        If mat = "00:00～00:00" Or mat = "00:00～00:01" Then mat = ""
        If SONGDATA(LIN).SONGFLAG = 1 Then mat = ""
        StatusBar2.Text = mat
    End Sub

    Private Sub btnPlayOp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPlayOp.Click
        ' Opens the play options menu 32 pixels below the button's top-left corner.
        ContextMenuStrip1.Show(btnPlayOp, New Point(0, 32))
    End Sub

    Private Sub MenuPlayOp2_1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuPlayOp2_1.Click
        ' Toggles the MIDI engine option between 0 and 1 in step with its check mark. The OGG,
        ' seek-mode and movie-window toggles below follow the same pattern.
        Select Case OP_MidiEng
            Case 0
                OP_MidiEng = 1
                MenuPlayOp2_1.Checked = True
            Case 1
                OP_MidiEng = 0
                MenuPlayOp2_1.Checked = False
        End Select
    End Sub

    Private Sub MenuPlayOp1_1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuPlayOp1_1.Click
        Select Case OP_MvWindow
            Case 0
                OP_MvWindow = 1
                MenuPlayOp1.Checked = True
            Case 1
                OP_MvWindow = 0
                MenuPlayOp1.Checked = False
        End Select
    End Sub

    Private Sub MenuPlayOp9_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuPlayOp9.Click
        On Error Resume Next
        ' Opens the Windows Sound control panel applet. Errors from Process.Start are ignored.
        Process.Start("mmsys.cpl")
    End Sub

    Private Sub MenuPlayBank0_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuPlayBank0.Click, _
                                                                                                        MenuPlayBank1.Click, _
                                                                                                        MenuPlayBank2.Click, _
                                                                                                        MenuPlayBank3.Click, _
                                                                                                        MenuPlayBank4.Click, _
                                                                                                        MenuPlayBank255.Click
        ' The bank items act as a radio group: all are cleared, and then only the sender, matched
        ' by Name, is checked.
        MenuPlayBank0.Checked = False
        MenuPlayBank1.Checked = False
        MenuPlayBank2.Checked = False
        MenuPlayBank3.Checked = False
        MenuPlayBank4.Checked = False
        MenuPlayBank255.Checked = False
        Select Case CType(sender, ToolStripMenuItem).Name
            Case MenuPlayBank0.Name : VBMIDI_BankMode = 0 : MenuPlayBank0.Checked = True
            Case MenuPlayBank255.Name : VBMIDI_BankMode = 255 : MenuPlayBank255.Checked = True
            ' Banks 1 to 4 are shifted by 100 when MenuPlayBank253 is checked, so choosing bank 3
            ' with it checked gives 103. Banks 0 and 255 are never shifted.
            Case MenuPlayBank1.Name : MenuPlayBank1.Checked = True : VBMIDI_BankMode = 1
                If MenuPlayBank253.Checked = True Then VBMIDI_BankMode = 101
            Case MenuPlayBank2.Name : MenuPlayBank2.Checked = True : VBMIDI_BankMode = 2
                If MenuPlayBank253.Checked = True Then VBMIDI_BankMode = 102
            Case MenuPlayBank3.Name : MenuPlayBank3.Checked = True : VBMIDI_BankMode = 3
                If MenuPlayBank253.Checked = True Then VBMIDI_BankMode = 103
            Case MenuPlayBank4.Name : MenuPlayBank4.Checked = True : VBMIDI_BankMode = 4
                If MenuPlayBank253.Checked = True Then VBMIDI_BankMode = 104
        End Select
        DebugWrite("MIDI_BankMode=" & VBMIDI_BankMode, 0)
        ' A MIDI song that is playing in SYS_MIDIMODE 1 gets the new bank applied at once.
        If NOWSONG.SONGMODE = MODE_MIDI And SYS_MIDIMODE = 1 Then MIDI_ProgramSet()
    End Sub

    Private Sub MenuPlayBank254_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuPlayBank254.Click
        If MenuPlayBank254.Checked = False Then
            MenuPlayBank254.Checked = True
            VBMIDI_GMtoGS = 1
        Else
            MenuPlayBank254.Checked = False
            VBMIDI_GMtoGS = 0
        End If
    End Sub

    Private Sub MenuPlayBank253_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuPlayBank253.Click
        If MenuPlayBank253.Checked = False Then
            MenuPlayBank253.Checked = True
        Else
            MenuPlayBank253.Checked = False
        End If
        ' Moves the current bank between its plain and +100 forms: 2 becomes 102 when checked, and
        ' 102 becomes 2 when unchecked. Mode 0 fails the first test and 255 fails both, so neither
        ' one is shifted.
        If VBMIDI_BankMode > 0 And VBMIDI_BankMode < 99 Then
            If MenuPlayBank253.Checked = True Then VBMIDI_BankMode = VBMIDI_BankMode + 100
        ElseIf VBMIDI_BankMode > 100 And VBMIDI_BankMode < 199 Then
            If MenuPlayBank253.Checked = False Then VBMIDI_BankMode = VBMIDI_BankMode - 100
        End If
        DebugWrite("MIDI_BankMode=" & VBMIDI_BankMode, 0)
        ' The bank is reapplied only for values 1 to 198, which leaves out 0 and 255.
        If NOWSONG.SONGMODE = MODE_MIDI And SYS_MIDIMODE = 1 And VBMIDI_BankMode > 0 And VBMIDI_BankMode < 199 Then MIDI_ProgramSet()
    End Sub

    Private Sub MenuPlayOp2_5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuPlayOp2_5.Click
        If MenuPlayOp2_5.Checked = True Then
            MenuPlayOp2_5.Checked = False
            OP_SeekMode = 0
        Else
            MenuPlayOp2_5.Checked = True
            OP_SeekMode = 1
        End If
    End Sub

    Public Sub picSeekBarClear()
        ' Paints straight onto the controls' screen surfaces, not into picSeekBar.Image. The image
        ' that picSeekBarDraw updates is therefore left unchanged. The 412 by 11 area at (4,4)
        ' matches where picSeekBarDraw copies its bitmap.
        Dim g As Graphics = picSeekBar.CreateGraphics
        Dim g2 As Graphics = picSeekLoop.CreateGraphics
        Dim sb As New SolidBrush(Color.White)
        g.FillRectangle(sb, 4, 4, 412, 11)
        sb.Dispose()
        g2.Clear(SystemColors.Highlight)
        g2.Dispose()
        g.Dispose()
    End Sub

    Public Sub picSeekBarDraw()
        ' Draws into an offscreen 412 by 12 bitmap and copies it into picSeekBar.Image at (4,4) at
        ' the end. This way the bar, the grid and the background change together.
        Dim bm As New Bitmap(412, 12)
        Dim g As Graphics = Graphics.FromImage(bm)
        g.Clear(Color.White)
        Dim gd As Short
        ' The highlighted span starts at sx and is sw pixels wide. A width of 0 or less draws no
        ' span.
        If sw > 0 Then
            gd = 0
            Dim c As Color
            ' gd = 1 marks a light bar colour: Orange, Gold, or a system highlight with R, G and B
            ' all above 128. In that case ticks inside the span stay gray or black, because white
            ' would not show up on it.
            Select Case OP_SeekbarColor
                Case 0 : c = SystemColors.Highlight
                    If c.R > 128 And c.G > 128 And c.B > 128 Then
                        gd = 1
                    End If
                Case 1 : c = Color.Red
                Case 2 : c = Color.Orange : gd = 1
                Case 3 : c = Color.Gold : gd = 1
                Case 4 : c = Color.Green
                Case 5 : c = Color.Blue
                Case 6 : c = Color.Indigo
                Case 7 : c = Color.Purple
                Case 8 : c = Color.Gray
                Case 9 : c = Color.Black
            End Select
            If OP_SeekbarGradetion = 1 Then
                Dim l As Drawing2D.LinearGradientBrush
                ' The gradient runs from the chosen colour at the top of the bitmap to white at
                ' the bottom.
                l = New Drawing2D.LinearGradientBrush(g.VisibleClipBounds, c, Color.White, Drawing2D.LinearGradientMode.Vertical)
                g.FillRectangle(l, sx, 0, sw, 11)
                l.Dispose()
            Else
                Dim sb As New SolidBrush(c)
                g.FillRectangle(sb, sx, 0, sw, 11)
                sb.Dispose()
            End If
        End If
        If NOWSONG.SONGTIME <> 0 And OP_SeekbarGrid = 1 Then
            Dim pp As Pen
            Dim c As Short
            Dim kirikae As Double
            Dim kirikae2 As Short
            ' rt is pixels per unit of SONGTIME. For SONGTIME 240, rt is about 1.717, and a tick
            ' at 60 lands at CInt(103.0) = 103.
            Dim rt As Double = 412 / NOWSONG.SONGTIME
            ' The tick step depends on the song length: 30 above 590, 10 from 90 to 590, 5 below
            ' 90, and 1 below 31. The below-31 test comes after the below-90 test so that it wins.
            kirikae2 = 10
            If NOWSONG.SONGTIME > 590 Then kirikae2 = 30
            If NOWSONG.SONGTIME < 90 Then kirikae2 = 5
            If NOWSONG.SONGTIME < 31 Then kirikae2 = 1
            ' kirikae is the end of the selected range. When a start is set but the end is 0 and
            ' SONGFLAG is 0, the full length is used as the end. Ticks strictly between SONGSTART
            ' and kirikae turn white when gd is 0, so they show on the coloured span.
            kirikae = NOWSONG.SONGEND
            If NOWSONG.SONGFLAG = 0 And NOWSONG.SONGSTART <> 0 And kirikae = 0 Then kirikae = NOWSONG.SONGTIME
            For c = kirikae2 To NOWSONG.SONGTIME Step kirikae2
                ' A tick is skipped when it would fall at or past pixel 412. For example, c equal
                ' to SONGTIME gives exactly 412.
                If (rt * c < 412) Then
                    ' Short gray ticks (rows 3 to 7) mark every step.
                    If kirikae2 = 30 Or (NOWSONG.SONGTIME < 600 And kirikae2 = 10) Or kirikae2 = 5 Or kirikae2 = 1 Then
                        pp = Pens.Gray
                        If NOWSONG.SONGFLAG = 0 And NOWSONG.SONGSTART < c And kirikae > c And gd = 0 Then
                            pp = Pens.White
                        End If
                        g.DrawLine(pp, CInt(rt * c), 3, CInt(rt * c), 7)
                    End If
                    ' Taller black ticks (rows 1 to 9) mark every 60 for step 30, every 30 for
                    ' step 10, every 10 for step 5, and every 5 for step 1.
                    If (c Mod 60 = 0 And kirikae2 = 30) Or (c Mod 30 = 0 And kirikae2 = 10) Or (c Mod 10 = 0 And kirikae2 = 5) Or (c Mod 5 = 0 And kirikae2 = 1) Then
                        pp = Pens.Black
                        If NOWSONG.SONGFLAG = 0 And NOWSONG.SONGSTART < c And kirikae > c And gd = 0 Then
                            pp = Pens.White
                        End If
                        g.DrawLine(pp, CInt(rt * c), 1, CInt(rt * c), 9)
                    End If
                    ' These positions also pass the taller-tick test above. Adding lines at x-1
                    ' and x+1 therefore makes a mark three pixels wide, for example every 60 when
                    ' the step is 10.
                    If (c Mod 300 = 0 And kirikae2 = 30) Or (c Mod 60 = 0 And kirikae2 = 10) Or (c Mod 60 = 0 And kirikae2 = 5) Or (c Mod 10 = 0 And kirikae2 = 1) Then
                        pp = Pens.Black
                        If NOWSONG.SONGFLAG = 0 And NOWSONG.SONGSTART < c And kirikae > c And gd = 0 Then
                            pp = Pens.White
                        End If
                        g.DrawLine(pp, CInt(rt * c) + 1, 1, CInt(rt * c) + 1, 9)
                        g.DrawLine(pp, CInt(rt * c) - 1, 1, CInt(rt * c) - 1, 9)
                    End If
                End If
            Next
        End If
        Dim g2 As Graphics = Graphics.FromImage(picSeekBar.Image)
        g2.DrawImage(bm, 4, 4)
        g2.Dispose()
        g.Dispose()
        bm.Dispose()
    End Sub

    Private Sub MenuSubOption2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuSubOption2.Click
        ' Toggles the loop mode option in step with its check mark.
        If MenuSubOption2.Checked = False Then
            OP_ModeLoop = 1
            MenuSubOption2.Checked = True
        Else
            OP_ModeLoop = 0
            MenuSubOption2.Checked = False
        End If
    End Sub

    Public Function FileRead(ByVal listno As Short) As Short

        ' MODE_WAV2, modes above 4, and a call made while Timer6 is already polling all return 255
        ' straight away. Only one expansion can run at a time, because the trd_ fields hold just
        ' one job.
        If SONGDATA(listno).SONGMODE = MODE_WAV2 Or SONGDATA(listno).SONGMODE > 4 Then
            FileRead = 255
            Exit Function
        End If
        If Timer6.Enabled = True Then
            FileRead = 255
            Exit Function
        End If

        ' The cache folder is copied from the options before the worker starts, so the worker sees
        ' the current setting.
        CACHE_DIR = OP_CacheDir

        trd_no = listno
        trd_dl = DriveListBox.SelectedIndex
        ' trd_st is set to 999 before the thread starts, so Timer6 reads the job as in progress
        ' until ThreadTask writes a result. When the job is accepted, the function returns the
        ' Short default of 0, and the real outcome arrives later through trd_st.
        trd_st = 999
        DebugWrite(vbCrLf & "File Reading - " & SONGDATA(listno).SONGFILE, 0)
        trd_DebugMess = ""
        trdDEC = New Thread(AddressOf ThreadTask)
        ' A background thread does not keep the process alive at exit.
        trdDEC.IsBackground = True
        trdDEC.Start()

        Me.Cursor = Cursors.AppStarting
        ' Timer6 polls trd_st on the UI thread. Its Tick handler changes the controls, because the
        ' worker never does.
        TIMER_SET6(True)
    End Function

    Private Sub ThreadTask()
        Dim mat As String
        ' Any error inside the worker, including one from FilePathSearch or WAVE_EXTENDC, turns
        ' into status 255 through the Err check. The call is not allowed to fail silently.
        On Error Resume Next
        mat = SONGDATA(trd_no).SONGFILE
        mat = FilePathSearch(mat)
        ' The return value of WAVE_EXTENDC becomes the status code that Timer6_Tick reads.
        trd_st = WAVE_EXTENDC(mat, SONGDATA(trd_no).SONGMODE, SONGDATA(trd_no).SONGTIME)
        If Err.Number <> 0 Then trd_st = 255
    End Sub

    Private Sub MenuItem9_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuItem9.Click
        If ListView1.SelectedItems.Count < 1 Then Exit Sub
        ' Only the first selected row is used.
        FileRead(ListView1.SelectedItems(0).Index)
    End Sub

    Private Sub Timer6_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer6.Tick
        Dim mat As String
        ' Takes the text after the first backslash in GetFile's result. With no backslash, InStr
        ' returns 0, so Mid starts at 1 and keeps the whole name.
        mat = Mid(GetFile(SONGDATA(trd_no).SONGFILE), InStr(GetFile(SONGDATA(trd_no).SONGFILE), "\") + 1)
        Select Case trd_st
            ' Status 999 means the worker is still running: Timer4 is stopped and a progress title
            ' is shown. When trd_PlayWait is 1, cmdPlay is called on each tick while the wait goes
            ' on.
            Case 999
                Timer4.Enabled = False
                lblSongTitle.Text = "[曲データ展開中 - " & mat & " ]"
                If trd_PlayWait = 1 Then
                    lblSongTitle.Text = "Wait..."
                    cmdPlay()
                End If
                Exit Sub

            ' Statuses 255, 250 and 245 each get their own failure message. Status 240 gives no
            ' message, and 0 reports a cached file.
            Case 255
                mat = "[展開失敗 - " & mat & " ]"
            Case 250
                mat = "[展開失敗 - " & mat & " が見つかりません]"
            Case 245
                mat = "[展開失敗 - キャッシュ容量が足りません]"
            Case 240
                mat = ""
            Case 0
                mat = "[Cache OK - " & mat & " ]"
        End Select

        ' Clearing the thread and setting trd_st back to 0 here, and turning Timer6 off below,
        ' lets a new FileRead be accepted.
        trdDEC = Nothing
        trd_st = 0

        ' The result is shown only when no fade is running, no play is waiting, and there is a
        ' message. It goes through the same SgFileFlag and Timer5 sequence as the mute message.
        If PlayerState <> "FADE" And trd_PlayWait = 0 And mat <> "" Then
            lblSongTitle.Font = New Font(OP_FontName, lblSongTitle.Font.Size, FontStyle.Regular)
            lblSongTitle.Text = mat
            SgFileFlag += 1
            If SgFileFlag = 2 Then SgFileFlag = 0
            TIMER_SET5(False)
            Timer5ON(0)
        End If
        DebugWrite(trd_DebugMess, 1)
        Me.Cursor = Cursors.Default
        Timer4ON()
        TIMER_SET6(False)
        ' A play that was waiting for the expansion goes ahead once the job has finished.
        If trd_PlayWait = 1 Then cmdPlay()
    End Sub

    Private Sub MenuSubOption3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuSubOption3.Click
        ' Rebuilds the random play state and starts its song count again from 0.
        RndModeInit()
        RndSongCt = 0
    End Sub

    Private Sub MenuPlayOp3_1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuPlayOp3_1.Click
        If MenuPlayOp3_1.Checked = False Then
            OP_OggEng = 1
            MenuPlayOp3_1.Checked = True
        Else
            OP_OggEng = 0
            MenuPlayOp3_1.Checked = False
        End If
    End Sub

    Private Sub lblSongTitle_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblSongTitle.Click
        lblSongTitleChange()
        ' Turning Timer4 off and back on restarts its interval, so the next automatic title change
        ' is counted from this click.
        Timer4.Enabled = False
        Timer4.Enabled = True
    End Sub

    Private Sub lblSongTitleChange()
        ' SgFileFlag alternates between 0 and 1 to pick one of two SgFile entries. While Timer5 is
        ' running, a temporary message is on screen: only the flag changes, and the text is left
        ' in place.
        SgFileFlag += 1
        If SgFileFlag > 1 Then SgFileFlag = 0
        If Timer5.Enabled = False Then
            lblSongTitle.Font = New Font(OP_FontName, lblSongTitle.Font.Size, FontStyle.Regular)
            lblSongTitle.Text = SgFile(SgFileFlag)
        End If
    End Sub
End Class
