' Edits and loads the play list shown in ListView1, whose rows mirror the SONGDATA array by index,
' with SONGMAX holding the last used index (-1 when the list is empty). Toolbar buttons and
' context menu items route to routines that move, delete, flag or edit entries, or play an
' activated row, and ListLoad fills SONGDATA from a file. Each routine keeps the array, the
' ListView rows and the indices SONGNO and LST_SelectNo in step. Reordering and deleting are
' bracketed by ListIconOff and ListIconOn. Any edit appends "(*)" to the window title and copies
' PL_GAMETITLE to frmMain2.
Option Strict Off
Option Explicit On

Imports VB = Microsoft.VisualBasic
Imports System.IO
Imports System.Runtime.InteropServices
Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' One handler serves every toolbar button: the sender's name is turned into a numeric command
    ''' code, and the second Select Case acts on that code.
    ''' </summary>
    Private Sub ToolStrip1_buttonclick(sender As System.Object, e As System.EventArgs) Handles ToolStripSplitButton1.ButtonClick, ToolStripButton1.Click, ToolStripButton2.Click, ToolStripButton3.Click, ToolStripButton4.Click, ToolStripButton5.Click, ToolStripButton6.Click, ToolStripButton7.Click
        Dim item As Integer
        Dim strDIR As String = ""
        Dim i, j, Ct As Integer

        ' Matching on sender.Name needs late binding, which Option Strict Off allows.
        Select Case sender.Name

            Case ToolStripSplitButton1.Name
                item = 0
            Case ToolStripButton1.Name
                item = 3
            Case ToolStripButton2.Name
                item = 4
            Case ToolStripButton3.Name
                item = 6
            Case ToolStripButton4.Name
                item = 7
            Case ToolStripButton5.Name
                item = 8
            Case ToolStripButton6.Name
                item = 9
            Case ToolStripButton7.Name
                item = 11
        End Select

        Dim PR_Temp As SONG
        Select Case item
            Case 0 '新規
                KoumokuNew()
            Case 3
                SongLoad()
            Case 4
                btnSave()
            Case 6 '上に
                Ct = ListView1.SelectedItems.Count
                If Ct < 1 Then
                    StatusBar1.Text = "Error! 項目が選択されていません"
                    Beep()
                    Exit Sub
                End If

                If ListView1.SelectedItems(0).Index = 0 Then
                    StatusBar1.Text = "Error! 最上段です"
                    Beep()
                    Exit Sub
                End If

                Call ListIconOff()

                ' Selected rows are visited top to bottom, and each swaps with the row above it.
                ' Because the row above is selected before the current row is deselected,
                ' SelectedItems(j) still finds the next row. Example: with rows 3 and 4 selected,
                ' j=0 swaps 2 and 3, leaving {2,4} selected; j=1 swaps 3 and 4, leaving {2,3}.
                For j = 0 To Ct - 1
                    i = ListView1.SelectedItems(j).Index
                    PR_Temp = SONGDATA(i - 1)
                    SONGDATA(i - 1) = SONGDATA(i)
                    SONGDATA(i) = PR_Temp

                    ListRen(i - 1, False)
                    ListRen(i, False)

                    ' LST_SelectNo moves with the data it points at, whether that entry is the one
                    ' moved or the one displaced.
                    If i = LST_SelectNo Then
                        LST_SelectNo = LST_SelectNo - 1
                    ElseIf i - 1 = LST_SelectNo Then
                        LST_SelectNo = LST_SelectNo + 1
                    End If

                    ListView1.Items(i - 1).Selected = True
                    ListView1.Select()
                    ListView1.Items(i).Selected = False
                    ListView1.Select()

                Next
                ListView1.EnsureVisible(ListView1.SelectedItems(0).Index)

                ' The playing index is overwritten with the adjusted LST_SelectNo, so both refer
                ' to the same entry after the move.
                SONGNO = LST_SelectNo
                Call ListIconOn()
                Me.Text = "FBPLAY - " & PL_GAMETITLE & "(*)"
                frmMain2.lblListTitle.Text = PL_GAMETITLE
            Case 7 '下に
                Ct = ListView1.SelectedItems.Count
                If Ct < 1 Then
                    StatusBar1.Text = "Error! 項目が選択されていません"
                    Beep()
                    Exit Sub
                End If

                ' The lowest selected row is compared with SONGMAX because it is the only one that
                ' could fall off the end.
                If ListView1.SelectedItems(Ct - 1).Index = SONGMAX Then
                    StatusBar1.Text = "Error! 最下段です"
                    Beep()
                    Exit Sub
                End If

                Call ListIconOff()

                ' This mirrors the move up: rows are visited bottom to top, so each swap works on
                ' a row whose lower neighbour has already moved.
                For j = Ct - 1 To 0 Step -1
                    i = ListView1.SelectedItems(j).Index
                    PR_Temp = SONGDATA(i + 1)
                    SONGDATA(i + 1) = SONGDATA(i)
                    SONGDATA(i) = PR_Temp

                    ListRen(i + 1, False)
                    ListRen(i, False)

                    If i = LST_SelectNo Then
                        LST_SelectNo = LST_SelectNo + 1
                    ElseIf i + 1 = LST_SelectNo Then
                        LST_SelectNo = LST_SelectNo - 1
                    End If

                    ListView1.Items(i + 1).Selected = True
                    ListView1.Select()
                    ListView1.Items(i).Selected = False
                    ListView1.Select()
                Next
                ListView1.EnsureVisible(ListView1.SelectedItems(0).Index)

                SONGNO = LST_SelectNo
                Call ListIconOn()
                Me.Text = "FBPLAY - " & PL_GAMETITLE & "(*)"
                frmMain2.lblListTitle.Text = PL_GAMETITLE

            Case 8 '削除
                btnDelete()

            Case 9 'プロパティ
                btnPropaty()

            Case 11
                Dim frmListP As New frmListPropaty
                frmListP.ShowDialog(Me)
                frmListP.Dispose()

        End Select
    End Sub
    Private Sub btnPropaty()
        Dim Ct As Integer
        Dim frmValues As frmInput

        ' With several rows selected only the topmost is edited, after the message box says so.
        Ct = ListView1.SelectedItems.Count
        If Ct = 0 Then
            StatusBar1.Text = "Error! 項目が選択されていません"
            Beep()
            Exit Sub
        ElseIf Ct = 1 Then
        Else
            MsgBox("複数の項目が選択されています" & Chr(13) & _
                   "選択されている項目のうち、一番上の項目のプロパティを表示します", MsgBoxStyle.Information Or MsgBoxStyle.OkOnly)
        End If
        ' LST_EDITNO is set to the row index before the dialog opens. After it closes, a frmValue
        ' of 255 redraws that row and marks the list modified.
        LST_EDITNO = CShort(ListView1.SelectedItems.Item(0).Index)

        frmValues = New frmInput
        frmValues.ShowDialog()
        frmValues.Dispose()

        If frmValue = 255 Then
            Call ListRen(CShort(ListView1.SelectedItems.Item(0).Index), False)

            Me.Text = "FBPLAY - " & PL_GAMETITLE & "(*)"
            frmMain2.lblListTitle.Text = PL_GAMETITLE
        End If
    End Sub
    Private Sub btnNew()
        ' Confirmation is asked only when the list holds at least one entry.
        If SONGMAX > -1 Then
            Dim ret As Integer = MsgBox("現在のリストを破棄してもいいですか？", MsgBoxStyle.YesNo _
                                    Or MsgBoxStyle.Information, "リストの新規作成")
            If ret <> MsgBoxResult.Yes Then Exit Sub
        End If

        OldFileName = ""
        Call ListClear()

        ' These four buttons map to move up, move down, delete and properties in the toolbar
        ' dispatch.
        ToolStripButton3.Enabled = False
        ToolStripButton4.Enabled = False
        ToolStripButton5.Enabled = False
        ToolStripButton6.Enabled = False
    End Sub
    Private Sub btnDelete()
        Dim Ct, ret, i As Integer

        Ct = ListView1.SelectedItems.Count
        Select Case Ct
            Case 0
                StatusBar1.Text = "Error! リストの項目が選択されていません"
                Beep()
                Exit Sub
            Case 1
                ret = MsgBox("指定した項目を削除してよろしいですか？", MsgBoxStyle.YesNo _
                             Or MsgBoxStyle.Critical Or MsgBoxStyle.Question)
            Case Else
                ret = MsgBox("複数の項目が指定されています" & Chr(13) & _
                             "複数の項目を削除してよろしいですか？", MsgBoxStyle.YesNo _
                             Or MsgBoxStyle.Critical Or MsgBoxStyle.Question)
        End Select


        If ret <> MsgBoxResult.Yes Then Exit Sub

        Call ListIconOff()

' Removing a ListView row also drops it from the selection, so the loop keeps deleting
' SelectedItems(0) until nothing is selected.
ReDel:
        Ct = ListView1.SelectedItems.Count
        If Ct < 1 Then GoTo DelEnd

        i = ListView1.SelectedItems(0).Index
        ' Deleting the playing entry clears SONGNO and stops both timers. Deleting a row above it
        ' shifts SONGNO down, e.g. SONGNO 5 becomes 4 when row 2 goes.
        If i = SONGNO Then
            SONGNO = -1
            Call TIMER_SET1(False)
            Call TIMER_SET7(False)
        End If
        If i < SONGNO Then SONGNO = SONGNO - 1

        ListView1.Items.RemoveAt(i)
        '以下SONGMAX対応済み
        For ret = i + 1 To SONGMAX
            SONGDATA(ret - 1) = SONGDATA(ret)
        Next

        SONGMAX = SONGMAX - 1

        ' An empty list still keeps a one-slot array, and SONGMAX = -1 marks it as empty.
        If SONGMAX > -1 Then
            ReDim Preserve SONGDATA(SONGMAX)
        Else
            ReDim SONGDATA(0)
        End If

        GoTo ReDel

DelEnd:

        ' i is the last deleted index. The row now in that position is selected, or the last row
        ' if i ran past the end. Example: with rows 0..4, deleting row 4 leaves SONGMAX 3, so row
        ' 3 is selected.
        If SONGMAX > -1 Then
            If i > SONGMAX Then i = SONGMAX
            ListView1.Items(i).Selected = True
            ListView1.Select()
        End If
        ' The marker is reset to the playing entry, and random mode is set up again because the
        ' entry count has changed.
        LST_SelectNo = SONGNO
        RndModeInit()
        Call ListIconOn()

        Me.Text = "FBPLAY - " & PL_GAMETITLE & "(*)"
        frmMain2.lblListTitle.Text = PL_GAMETITLE

    End Sub
    Private Sub MenuItem1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuItem1.Click
        Call btnPropaty()
    End Sub
    Private Sub MenuItem2_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuItem2.Click
        Dim P_LOOP, Ct As Integer

        Ct = ListView1.SelectedItems.Count
        If Ct < 1 Then
            StatusBar1.Text = "Error! 項目が選択されていません"
            Beep()
            Exit Sub
        End If

        ' Each selected entry toggles its loop flag between 0 and 1. CD, WAV2 and MOV entries are
        ' refused, and a flag of 2 stays as it is with an error. The row is redrawn even when
        ' nothing changed.
        For P_LOOP = 0 To Ct - 1
            LST_EDITNO = CShort(ListView1.SelectedItems(P_LOOP).Index)
            If SONGDATA(LST_EDITNO).SONGMODE = MODE_CD Or SONGDATA(LST_EDITNO).SONGMODE = MODE_WAV2 Or SONGDATA(LST_EDITNO).SONGMODE = MODE_MOV Then
                StatusBar1.Text = "Error! この曲はループ再生できません"
                Beep()
            Else

                Select Case SONGDATA(LST_EDITNO).SONGFLAG
                    Case 0
                        SONGDATA(LST_EDITNO).SONGFLAG = 1
                    Case 1
                        SONGDATA(LST_EDITNO).SONGFLAG = 0
                    Case 2
                        StatusBar1.Text = "Error! 指定範囲フラグが設定されています"
                        Beep()
                End Select

                Call ListRen((LST_EDITNO), False)
            End If
        Next

        ' The title is marked modified even if every selected entry was refused.
        Me.Text = "FBPLAY - " & PL_GAMETITLE & "(*)"
        frmMain2.lblListTitle.Text = PL_GAMETITLE
    End Sub
    Private Sub MenuItem5_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuItem5.Click

        btnDelete()

    End Sub
    Private Sub ListView1_ColumnWidthChanged(ByVal sender As Object, ByVal e As System.Windows.Forms.ColumnWidthChangedEventArgs) Handles ListView1.ColumnWidthChanged
        Dim j As Integer

        ' The column's Name picks the slot in OP_ListColum that stores its width.
        Select Case ListView1.Columns(e.ColumnIndex).Name
            Case "title"
                j = 0
            Case "type"
                j = 1
            Case "file"
                j = 2
            Case "time"
                j = 3
            Case "flag"
                j = 4
        End Select

        OP_ListColum(j).WIDTH = ListView1.Columns(e.ColumnIndex).Width
        If frmDebug.MenuTool3.Checked = True Then
            Call DebugWrite("Colum No.=" & e.ColumnIndex & " /Width=" & OP_ListColum(j).WIDTH & "(" & j & ")", 0)
        End If
    End Sub
    Private Sub ListView1_ItemActivate(ByVal sender As Object, ByVal e As System.EventArgs) Handles ListView1.ItemActivate
        ' Playback is stopped before the selection is checked, so activating with no selection
        ' still stops play.
        Call cmdStop()

        If ListView1.SelectedItems.Count < 1 Then Exit Sub

        SONGNO = CShort(ListView1.SelectedItems.Item(0).Index)
        ' In LOOP_MODE 3 a manual pick counts as a played song for RndSongCt.
        If LOOP_MODE = 3 Then
            RndSongCt = RndSongCt + 1
        End If

        frmMPLAY.MPLAY1.AutoStart = False
        SYS_WAVEMODE = 0

        Me.Cursor = Cursors.WaitCursor
        Call cmdPlay()
        Me.Cursor = Cursors.Default

    End Sub
    ''' <summary>
    ''' Returns 0 on success and 255 on failure. PlusNo is the first index for loaded entries, so a
    ''' nonzero value appends: PlusNo 3 sets SONGMAX to 2 and adds from index 3. Only when Flag is 0
    ''' are errors shown to the user.
    ''' </summary>
    Public Function ListLoad(ByRef fname As String, ByRef Flag As Short, Optional ByRef PlusNo As Short = 0) As Short
        On Error GoTo FNC_EXIT

        Dim FLG As Short : Dim STR As String
        Dim i, x As Short

        SONGMAX = -1
        If PlusNo <> 0 Then SONGMAX = PlusNo - 1

        STR = ""

        ' -999 means no file number is held; the error handler uses this to decide whether to
        ' close the file.
        FLG = -999
        FLG = FreeFile()
        FileOpen(FLG, fname, OpenMode.Input)

        Call Input(FLG, STR)        '1行目取得
        ' The first line picks the reader for the list format. Any other first line yields code
        ' &H3E7, which shows the unsupported-list message.
        If InStr(STR, "#FORMAT_VERSION 4.") Then
            x = ListLoad_Format4(FLG, PlusNo)
        ElseIf InStr(STR, "#FORMAT_VERSION 3.") Then
            x = ListLoad_Format3(FLG, PlusNo)
        Else
            x = &H3E7
        End If

        FileClose(FLG) : FLG = -999

        ' A nonzero reader code with Flag 0 empties the list and returns 255. With any other Flag,
        ' the code continues to the row-adding loop.
        If (x <> 0 And Flag = 0) = True Then

            Select Case x

                Case &HFA

                    StatusBar1.Text = "Error! リストが規定数を超えています"

                Case &HFF

                    StatusBar1.Text = "Error! リスト読み込みに失敗しました"

                Case &H3E7       '未対応

                    MsgBox("指定されたリストは対応していません", MsgBoxStyle.Exclamation)

            End Select
            Beep()

            ReDim SONGDATA(0)
            SONGDATA(0).SONGFILE = "" : SONGMAX = -1 : SONGNO = -1 : SONGNO_F2 = 0 : ListLoad = 255
            Exit Function       'エラー終了

        End If

        ' Rows are added only for the newly loaded range, which leaves rows before PlusNo
        ' untouched.
        For i = PlusNo To SONGMAX
            Call ListPlus(i)
        Next

        '曲整合終了時処理

        NOWSONG_PATH = GetPath(fname)
        ListLoad = 0
        Me.Text = "FBPLAY - " & PL_GAMETITLE

        frmMain2.lblListTitle.Text = PL_GAMETITLE

        ' Clearing the current song and SONGNO_F2 lets frmMain2 draw an empty title line.
        NOWSONG.SONGTITLE = ""
        NOWSONG.SONGFILE = ""
        SONGNO_F2 = 0
        frmMain2.SongTitleDraw()

        StatusBar1.Text = GetSongTotal()
        StatusBar2.Text = "" '残り時間


        Exit Function
' Any runtime error lands here. Its description is reported when Flag is 0, the file is closed if
' one is open, and the list is emptied to the same state the reader-error path leaves.
FNC_EXIT:

        If Flag = 0 Then
            StatusBar1.Text = "Error! " & Err.Description
            Beep()
        End If
        If FLG <> -999 Then
            FileClose(FLG)
        End If

        ReDim SONGDATA(0)
        SONGDATA(0).SONGFILE = "" : SONGMAX = -1 : SONGNO = -1
        ListLoad = 255
    End Function

    ''' <summary>
    ''' Resets the view, the array and every list-level PL_ field to an empty, untitled list,
    ''' keeping the one-slot SONGDATA with SONGMAX at -1.
    ''' </summary>
    Public Sub ListClear()
        ListView1.Items.Clear()
        Call TIMER_SET7(False)
        LST_SelectNo = -1
        ReDim SONGDATA(0)
        PL_GAMETITLE = "" : PL_MEMO1 = "" : PL_MEMO2 = "" : PL_MEMO3 = ""
        PL_GRPFILE = "" : PL_PATHFLAG = 0 : PL_CODE = "" : PL_SONGPATH = ""
        SONGMAX = -1 : SONGNO = -1
        Me.Text = "FBPLAY"
        frmMain2.lblListTitle.Text = ""
    End Sub
End Class
