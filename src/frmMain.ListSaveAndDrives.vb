' Partial form code that saves the playlist and edits the song list, handles files dropped on the
' list view, and draws and fills the drive combo box. Songs are added from the open dialog, as
' blank items, or by drag and drop. Each addition raises SONGMAX, grows SONGDATA with ReDim
' Preserve and copies the shared SONGTEMP record into the new slot after WAVE_SetData or
' MIDI_SetData. It then calls ListPlus to add the row and RndModeInit. ListSave writes either a
' one-line-per-song 4.06 file or a key=value 3.36 file. DriveList and DrvListState are parallel
' arrays: entries 0 and 1 are fixed, each drive uses slot i+2, and the combo's draw handler maps
' DrvListState to an icon.
Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

#Region " リスト操作関連の処理 "
#Region " リストのロード "
    ''' <summary>
    ''' ListVer 0 writes the 4.06 CSV format and 1 writes the 3.36 block format. Flag 1 saves
    ''' silently; any other Flag confirms with a message box, stores fname as OldFileName and
    ''' refreshes both window titles. Only Flag 0 reports an error in the status bar.
    ''' </summary>
    Public Sub ListSave(ByRef fname As String, ByRef Flag As Short, Optional ByRef ListVer As Short = 0)
        On Error GoTo ErrorHandler
        Dim ix, i As Short
        Dim line As String
        Select Case ListVer
            Case 0
                ix = FreeFile()
                FileOpen(ix, fname, OpenMode.Output)
                PrintLine(ix, "#FORMAT_VERSION 4.06")
                PrintLine(ix, "#TITLE " & PL_GAMETITLE)
                PrintLine(ix, "#MEMO1 " & PL_MEMO1)
                PrintLine(ix, "#MEMO2 " & PL_MEMO2)
                PrintLine(ix, "#MEMO3 " & PL_MEMO3)
                ' The flag picks a 3-character slice of "OFFON ": PL_PATHFLAG 0 gives position 1,
                ' "OFF"; PL_PATHFLAG 1 gives position 4, "ON " with a trailing space.
                PrintLine(ix, "#PATHFLAG " & Mid("OFFON ", PL_PATHFLAG * 3 + 1, 3))
                PrintLine(ix, "#CODE " & PL_CODE)
                PrintLine(ix, "#PATH " & PL_SONGPATH)
                If PL_GRPFILE <> "" Then
                    PrintLine(ix, "#GRPFILE " & PL_GRPFILE)
                End If
                PrintLine(ix, "// 曲リストの書き方（１曲につき１行で記述します）")
                ' This header line gives the field order of each song line that follows, nine
                ' fields in total.
                PrintLine(ix, "// 音源,ファイル名,曲名,曲の長さ,Loopフラグ,開始位置,終了位置,動画ファイル名,フェード時間")
                ' SONGMAX is the last used index, so an empty list (SONGMAX = -1) writes only the
                ' header lines.
                For i = 0 To SONGMAX
                    line = ""
                    ' The mode is written as a tag. Three modes get names that differ from their
                    ' constants: MODE_PCM is "WAV3", MODE_PCM2 is "WAV+" and MODE_OGG2 is "OGG+".
                    ' Unknown modes become "NONE".
                    Select Case SONGDATA(i).SONGMODE
                        Case MODE_WAV
                            line = "WAV,"
                        Case MODE_WAV2
                            line = "WAV2,"
                        Case MODE_OGG
                            line = "OGG,"
                        Case MODE_DEC
                            line = "DEC,"
                        Case MODE_MOV
                            line = "MOV,"
                        Case MODE_PCM
                            line = "WAV3,"
                        Case MODE_PCM2
                            line = "WAV+,"
                        Case MODE_OGG2
                            line = "OGG+,"
                        Case MODE_MIDI
                            line = "MIDI,"
                        Case MODE_CD
                            line = "CD,"
                        Case Else
                            line = "NONE,"
                    End Select
                    ' Text fields are joined as they are, while numeric fields go through StrMid.
                    line &= SONGDATA(i).SONGFILE & "," & _
                            SONGDATA(i).SONGTITLE & "," & _
                            StrMid(SONGDATA(i).SONGTIME) & "," & _
                            StrMid(SONGDATA(i).SONGFLAG) & "," & _
                            StrMid(SONGDATA(i).SONGSTART) & "," & _
                            StrMid(SONGDATA(i).SONGEND) & "," & _
                            SONGDATA(i).SONGMOVIE & "," & _
                            StrMid(SONGDATA(i).SONGFADETIME)
                    PrintLine(ix, line)
                Next i
                FileClose(ix)
            Case 1
                ix = FreeFile()
                FileOpen(ix, fname, OpenMode.Output)
                PrintLine(ix, "#FORMAT_VERSION 3.36")
                PrintLine(ix, "#TITLE " & PL_GAMETITLE)
                PrintLine(ix, "#MEMO1 " & PL_MEMO1)
                PrintLine(ix, "#MEMO2 " & PL_MEMO2)
                PrintLine(ix, "#MEMO3 " & PL_MEMO3)
                PrintLine(ix, "#PATHFLAG " & Mid("OFFON ", PL_PATHFLAG * 3 + 1, 3))
                PrintLine(ix, "#CODE " & PL_CODE)
                PrintLine(ix, "#PATH " & PL_SONGPATH)
                If PL_GRPFILE <> "" Then
                    PrintLine(ix, "#GRPFILE " & PL_GRPFILE)
                End If
                ' These comment lines in the file warn hand editors that commas and semicolons act
                ' as field separators in this format.
                PrintLine(ix, "//設定ファイルをメモ帳等で編集する場合、「，」（カンマ、Ｍキーの右）や")
                PrintLine(ix, "//「；」（セミコロン、Ｌキーの右）等の記号を使用しないで下さい")
                PrintLine(ix, "//これらはシステムにて、項目ごとに区切る為の記号に使われているため、")
                PrintLine(ix, "//使用するとFBPLAY上にて正常に読みこめなくなります")
                PrintLine(ix, "#SONGDATA_START")
                For i = 0 To SONGMAX
                    PrintLine(ix, "//--------------------------------------------------")
                    ' Str puts a leading space before non-negative numbers, so Mid from position 2
                    ' strips it: Str(5) = " 5" becomes "5".
                    PrintLine(ix, "SongNo=" & Mid(Str(i), 2))
                    ' Unlike version 4, the 3.36 format stores the mode as its raw number rather
                    ' than a tag.
                    PrintLine(ix, "SongMode=" & CStr(SONGDATA(i).SONGMODE))
                    PrintLine(ix, "SongFile=" & SONGDATA(i).SONGFILE)
                    PrintLine(ix, "SongTitle=" & SONGDATA(i).SONGTITLE)
                    PrintLine(ix, "SongTime=" & CStr(SONGDATA(i).SONGTIME))
                    PrintLine(ix, "SongFlag=" & CStr(SONGDATA(i).SONGFLAG))
                    PrintLine(ix, "SongStart=" & CStr(SONGDATA(i).SONGSTART))
                    PrintLine(ix, "SongEnd=" & CStr(SONGDATA(i).SONGEND))
                    PrintLine(ix, "SongMovie=" & SONGDATA(i).SONGMOVIE)
                    PrintLine(ix, "SongFadeTime=" & CStr(SONGDATA(i).SONGFADETIME))
                Next i
                PrintLine(ix, "//--------------------------------------------------")
                PrintLine(ix, "#SONGDATA_END")
                FileClose(ix)
        End Select
        ' btnSave passes Flag 0, so interactive saves also make the saved file the default name
        ' for the next save.
        If Flag <> 1 Then
            MsgBox("保存終了", MsgBoxStyle.Information)
            OldFileName = fname
            'リスト名
            Me.Text = "FBPLAY - " & PL_GAMETITLE
            frmMain2.lblListTitle.Text = PL_GAMETITLE
        End If
        Exit Sub
' The handler closes the output file so a failed write does not leave the file number open.
ErrorHandler:
        If Flag = 0 Then
            StatusBar1.Text = "Error! " & Err.Description
            Beep()
        End If
        FileClose(ix)
    End Sub
    ''' <summary>
    ''' The new slot is appended before the extension is examined. The record is then filled by
    ''' copying SONGTEMP after the matching SetData call.
    ''' </summary>
    Public Function SongLoad() As Short
        OpenFileDialog1.CheckFileExists = True
        OpenFileDialog1.DefaultExt = "*.PLW;*.PLM;*.PLC"
        OpenFileDialog1.FileName = ""
        OpenFileDialog1.Filter = "曲データ (*.WAV;*.OGG;*.DEC;*.DE2;*.MID;)|*.WAV;*.MP3;*.OGG;*.DEC;*.DE2;*.MID|WAVEﾌｧｲﾙ (*.WAV;*.MP3;*.OGG;*.DEC)|*.WAV;*.MP3;*.OGG;*.DEC;*.DE2|MIDIﾌｧｲﾙ (*.MID)|*.MID"
        OpenFileDialog1.Title = "曲データを開く" ' FileDialogのタイトルを設定
        ' LastDir is shared, so the next open dialog starts in the folder of the last chosen file.
        OpenFileDialog1.InitialDirectory = LastDir ' 起動時のディレクトリを設定
        OpenFileDialog1.ShowDialog(Me)
        Dim fname As String = OpenFileDialog1.FileName
        If fname = "" Then
            ' 255 means the dialog was cancelled; otherwise 0 is returned.
            Return 255
        End If
        LastDir = GetPath(fname)
        ' Growing from -1 to 0 creates the first slot of an empty list. Preserve keeps every
        ' earlier entry.
        SONGMAX += 1S
        ReDim Preserve SONGDATA(SONGMAX)
        ' The type is chosen from the last three characters in upper case: "a.ogg" gives "OGG",
        ' which goes to WAVE_SetData, and "a.mid" goes to MIDI_SetData.
        Select Case StrConv(VBRight(fname, 3), vbUpperCase)
            Case "WAV", "MP3", "OGG", "DEC", "DE2"
                WAVE_SetData(fname)
                SONGDATA(SONGMAX) = SONGTEMP
            Case "MID"
                MIDI_SetData(fname)
                SONGDATA(SONGMAX) = SONGTEMP
        End Select
        ListPlus(SONGMAX)
        RndModeInit()
        Return 0
    End Function

    Private Sub MenuNew1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuNew1.Click
        btnNew()
    End Sub
    Private Sub MenuNew2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuNew2.Click
        KoumokuNew()
    End Sub
    ''' <summary>
    ''' Appends a placeholder song with empty file names and zero times. It scrolls to and focuses
    ''' the new row and adds "(*)" to the window title to mark the list as changed.
    ''' </summary>
    Private Sub KoumokuNew()
        SONGMAX += 1S
        ReDim Preserve SONGDATA(SONGMAX)
        With SONGDATA(SONGMAX)
            .SONGFILE = ""
            .SONGTITLE = "no title"
            .SONGMODE = 0
            .SONGFLAG = 1
            .SONGSTART = 0
            .SONGEND = 0
            .SONGTIME = 0
            .SONGMOVIE = ""
            .SONGFADETIME = 0
        End With
        ListPlus(SONGMAX)
        ListView1.EnsureVisible(SONGMAX)
        ListView1.Select()
        RndModeInit()
        Me.Text = "FBPLAY - " & PL_GAMETITLE & "(*)"
        frmMain2.lblListTitle.Text = PL_GAMETITLE
    End Sub
    Private Sub MenuLoad1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        SongLoad()
    End Sub

    ''' <summary>
    ''' Asks for a target file, then hands the name to ListSave.
    ''' </summary>
    Private Sub btnSave()
        Dim fname As String
        Dim ListVer As Integer
        Dim myStr As String
        Dim myStream As System.IO.Stream

        ' A new dialog is made on each call and disposed on both the error exit and the normal
        ' exit.
        Dim SaveFileDialog1 As New SaveFileDialog()

        SaveFileDialog1.CheckFileExists = False
        '存在しないファイル名を指定すると作成の確認を出す
        SaveFileDialog1.CreatePrompt = True
        '初期表示するファイル名
        If OldFileName <> "" Then
            SaveFileDialog1.FileName = OldFileName
        Else
            SaveFileDialog1.FileName = "NewList.dat"
        End If
        'Filterプロパティの設定
        SaveFileDialog1.Filter = "FBPLAY用リストV4 (*.dat;*.plw;*.plm;*.plc)|*.DAT;*.PLW;*.PLM;*.PLC|FBPLAY用リストV3 (*.dat;*.plw;*.plm;*.plc)|*.DAT;*.PLW;*.PLM;*.PLC|全てのﾌｧｲﾙ (*.*)|*.*"
        '初期表示するフィルタ
        SaveFileDialog1.FilterIndex = 1
        '初期表示するフォルダ
        SaveFileDialog1.InitialDirectory = FBP_PATH & "\data"
        '存在するファイル名を指定すると警告を表示する
        SaveFileDialog1.OverwritePrompt = True
        '表示名を指定
        SaveFileDialog1.Title = "リストを保存"
        'ダイアログの表示
        If SaveFileDialog1.ShowDialog(Me) = DialogResult.OK Then
            'OKボタンがクリックされたら、ファイルを保存する
            myStream = SaveFileDialog1.OpenFile()

            ' OpenFile creates or truncates the chosen file. The stream is closed at once because
            ' ListSave reopens the file by name with FileOpen.
            If Not (myStream Is Nothing) Then
                myStream.Close()
                fname = SaveFileDialog1.FileName()

                myStr = StrConv(VBRight(fname, 3), vbUpperCase)

                ' Only the last three characters are checked: "list.plw" passes, while "list.txt"
                ' gives "TXT" and stops the save.
                If myStr <> "PLW" And myStr <> "PLM" And myStr <> "PLC" And myStr <> "DAT" Then
                    StatusBar1.Text = "Error! 拡張子が違います。決められた拡張子を使ってください"
                    Beep()
                    SaveFileDialog1.Dispose()
                    Exit Sub
                End If
                ListVer = 0
                ' Filter 2 is the V3 entry. Filters 1 and 3 both save in the version 4 format.
                If SaveFileDialog1.FilterIndex = 2 Then
                    ListVer = 1
                End If
                ListSave(fname, 0, ListVer)
            End If
        End If
        SaveFileDialog1.Dispose()
    End Sub
#End Region
#End Region
#Region " ドラッグ＆ドロップ処理 "
    '///////////////////////////////////////////////////////////////////////
    '/  ドラッグ＆ドロップ処理
    '///////////////////////////////////////////////////////////////////////
    Private Sub ListView1_DragDrop(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DragEventArgs) _
        Handles ListView1.DragDrop
        Dim temp As String = ""
        ' DragEnter only accepts FileDrop data, so this cast receives the paths of the dropped
        ' files.
        Dim dataList() As String = CType(e.Data.GetData(DataFormats.FileDrop, False), String())
        Dim ret As Short
        Dim staus As Integer

        For Each temp In dataList
            ' An empty path ends the handling of the whole drop, not just this entry.
            If temp = "" Then Exit Sub
            Select Case StrConv(VBRight(temp, 3), vbUpperCase)

                Case "WAV", "MP3", "OGG", "DEC", "DE2"
                    ret = WAVE_SetData(temp)
                    ' A return of 255 from SetData stops the remaining files. Here the slot is
                    ' added only after SetData returns something other than 255.
                    If ret = 255 Then Exit Sub
                    SONGMAX += 1S
                    ReDim Preserve SONGDATA(SONGMAX)
                    SONGDATA(SONGMAX) = SONGTEMP
                    ListPlus(SONGMAX)
                    RndModeInit()
                Case "MID"
                    ret = MIDI_SetData(temp)
                    If ret = 255 Then Exit Sub
                    SONGMAX += 1S
                    ReDim Preserve SONGDATA(SONGMAX)
                    SONGDATA(SONGMAX) = SONGTEMP
                    ListPlus(SONGMAX)
                    RndModeInit()

                Case "DAT", "PLW", "PLM", "PLC"
                    ' SONGMAX > -1 means the list is not empty. The third argument to ListLoad is
                    ' the first new slot (SONGMAX + 1) when the user keeps the current list, and 0
                    ' after clearing or when the list was empty.
                    If SONGMAX > -1 Then
                        staus = MsgBox("現在のリストを破棄してもいいですか？", MsgBoxStyle.Information Or MsgBoxStyle.YesNo, "リストを開く")
                        If staus <> MsgBoxResult.Yes Then
                            ' staus first holds the message box answer and is then reused as the
                            ' start index for ListLoad.
                            staus = SONGMAX + 1
                        Else
                            OldFileName = ""
                            ListClear()
                            staus = 0
                        End If
                    Else
                        staus = 0
                    End If
                    ret = ListLoad(temp, 0, staus)
                    RndModeInit()
                    ' Only a successful load (0) makes the dropped file the default name for later
                    ' saves.
                    If ret = 0 Then
                        OldFileName = temp
                    End If
            End Select
        Next
    End Sub
#End Region

#Region " ListView用 ドラッグ開始 "
    ''' <summary>
    ''' Marking non-file drags with None keeps them from reaching DragDrop.
    ''' </summary>
    Private Sub ListView1_DragEnter(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DragEventArgs) _
        Handles ListView1.DragEnter
        ' ドラッグされているデータがファイルか調べる
        If e.Data.GetDataPresent(DataFormats.FileDrop) Then
            ' ファイルの場合、ドラッグ中のカーソルをコピーにする
            e.Effect = DragDropEffects.Copy
        Else
            ' ファイル以外の場合、無効にする
            e.Effect = DragDropEffects.None
        End If
    End Sub
#End Region

    ''' <summary>
    ''' Toggles multi-selection between 0 and 1 and keeps the menu check mark and the ListView
    ''' setting in step. Any other stored value leaves all three unchanged.
    ''' </summary>
    Private Sub MenuItem4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem4.Click
        Select Case OP_MultiSelect
            Case 0
                OP_MultiSelect = 1
                MenuItem4.Checked = True
                ListView1.MultiSelect = True
            Case 1
                OP_MultiSelect = 0
                MenuItem4.Checked = False
                ListView1.MultiSelect = False
        End Select
    End Sub

    Private Sub MenuItem6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem6.Click _
        , MenuReload1.Click, ToolStripSplitButton2.ButtonClick
        ListRefresh()
    End Sub

    ''' <summary>
    ''' Rebuilds every row from SONGDATA. It exits when the view has no rows, so it cannot fill an
    ''' empty view. It then reselects the current song, restores icons through ListIconOn, and
    ''' clears the note icon of LST_SelectNo when PlayerState is "STOP".
    ''' </summary>
    Public Sub ListRefresh()
        Dim i As Integer
        If ListView1.Items.Count < 1 Then Exit Sub
        ListView1.Items.Clear()
        For i = 0 To SONGMAX
            ListPlus(i)
        Next
        If SONGNO <> -1 Then
            ListView1.EnsureVisible(SONGNO)
            ListView1.Items.Item(SONGNO).Selected = True
            ListView1.Select()
        End If
        ListIconOn()
        If LST_SelectNo <> -1 AndAlso PlayerState = "STOP" Then
            ListView1.Items.Item(LST_SelectNo).StateImageIndex = -1
        End If
        ListView1.Refresh()
    End Sub

#Region " DrawItemComboBox用 "
    Private Sub DriveListBox_DrawItem(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DrawItemEventArgs) _
        Handles DriveListBox.DrawItem
        ' An index below zero means there is no item to draw.
        If e.Index < 0 Then
            Exit Sub
        End If
        e.DrawBackground()
        Dim brush As Brush
        Dim icon As Bitmap
        Dim index As Integer
        ' インデックスによって適切なアイコンを選択します。
        index = DrvListState(e.Index) + 2
        If index = 101 Then index = 0
        If index = 100 Then index = 1
        ' A copy of the image is drawn and then disposed at the end of the handler.
        icon = New Bitmap(ImageList3.Images(index))
        e.Graphics.DrawImage(icon, e.Bounds.X, e.Bounds.Y)
        ' アイテムが選択されていた時は、ハイライト表示します。
        If (e.State And DrawItemState.Selected) = DrawItemState.Selected Then
            brush = SystemBrushes.HighlightText
        Else
            brush = SystemBrushes.WindowText
        End If
        ' テキストの描画
        e.Graphics.DrawString(DriveListBox.Items(e.Index).ToString(), e.Font, brush, e.Bounds.X + 18, e.Bounds.Y)
        icon.Dispose()
    End Sub

    ''' <summary>
    ''' Adds the fixed AUTO and Directory entries, then one entry per drive whose type is above 1.
    ''' On Windows, GetDriveType returns 0 for an unknown drive and 1 for an invalid root, so those
    ''' drives are left out. Each listed drive's label and state go into slot i+2.
    ''' </summary>
    Public Sub DriveListMake()
        Dim i, drv As Integer
        Dim temp As String
        DriveList(0) = "AUTO"
        DrvListState(0) = 99
        DriveListBox.Items.Add("AUTO")
        DriveList(1) = "DIR"
        DrvListState(1) = 98
        DriveListBox.Items.Add("Directory")
        For i = 0 To UBound(Environment.GetLogicalDrives())
            drv = GetDriveType(Environment.GetLogicalDrives()(i))
            If drv > 1 Then
                temp = ""
                Select Case drv
                    Case DRIVE_REMOVABLE
                        temp = "[DISK]"
                        DrvListState(i + 2) = 0
                    Case 0, DRIVE_FIXED
                        temp = "[HDD]"
                        DrvListState(i + 2) = 1
                    Case DRIVE_REMOTE
                        temp = "[REMOTE]"
                        DrvListState(i + 2) = 3
                    Case DRIVE_CDROM
                        temp = "[CD-ROM]"
                        DrvListState(i + 2) = 2
                    Case DRIVE_RAMDISK
                        temp = "[RAM DISK]"
                        DrvListState(i + 2) = 4
                    Case Else
                        temp = ""
                        DrvListState(i + 2) = 4
                End Select
                ' The first two characters of a root such as "C:\" give "C:", which is stored and
                ' shown before the type tag.
                DriveList(i + 2) = Mid(Environment.GetLogicalDrives()(i), 1, 2)
                DriveListBox.Items.Add(DriveList(i + 2) & " " & temp)
            End If
        Next i
    End Sub

    ''' <summary>
    ''' Compares the upper-cased first two characters of a path with each DriveList entry:
    ''' "d:\music" gives "D:". When several match, the last one becomes selected. With no match, the
    ''' selection is not changed.
    ''' </summary>
    Public Sub DriveListChange(ByVal temp As String)
        Dim i As Integer
        temp = StrConv(Mid(temp, 1, 2), vbUpperCase)
        For i = 0 To DriveListBox.Items.Count - 1
            If temp = DriveList(i) Then
                DriveListBox.SelectedIndex = i
            End If
        Next i
    End Sub
#End Region

    Private Sub Timer7_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer7.Tick

        ' The index alternates 0, 1, 0, ... so the state image of the current row flips on each
        ' tick and makes the note icon blink.
        OnpuIndex = (OnpuIndex + 1) Mod 2
        ListView1.Items.Item(LST_SelectNo).StateImageIndex = OnpuIndex
    End Sub
    ''' <summary>
    ''' LST_SelectNo of -1 means no row is marked. Otherwise the row's icon is removed and its text
    ''' color is reset to the normal window text color.
    ''' </summary>
    Public Sub ListIconOff()
        If LST_SelectNo = -1 Then Exit Sub
        ListView1.Items.Item(LST_SelectNo).StateImageIndex = -1
        ListView1.Items.Item(LST_SelectNo).ForeColor = _
                        System.Drawing.SystemColors.WindowText
    End Sub
End Class
