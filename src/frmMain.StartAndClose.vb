' Handles start-up and shutdown of the main form, plus a few menu and control handlers. On load it
' reads the executable's file version and stores the start-up and temp folders without a trailing
' backslash. It then sets option defaults and calls INILoad before colours, columns, the cache and
' the saved list are applied. It shows the helper forms, hides most of them and picks label fonts
' by OS version. On close it stops playback, closes the WAVE file and writes the list and INI
' files back under the same start-up folder that load read them from.
#Region " VB.NET とのインターフェース "
Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

    '----------------------------------------------------------------------------------------------
    ' 処理名称  : フォームのアンロード
    ' 機能      : メニューなどのイベントからプログラムを終する場合は、ステータスバーが表示され
    '             たままなる不具合を興したりすることがある為、あえてイベント発生時に終了するケー
    '             スを除外していない
    '----------------------------------------------------------------------------------------------
    Private Sub frmMain_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        cmdStop() '演奏の中止
        WAVE_Close() 'WAVEファイルを閉じる
        ' The list is saved to the same FBP_LIST.DAT path, with the same 1, 0 arguments, that
        ' frmMain_Load passes to ListLoad, so the next start reloads this list.
        Call ListSave(FBP_PATH & "\FBP_LIST.DAT", 1, 0)
        Call INISave() 'INIファイルの出力
    End Sub

    '----------------------------------------------------------------------------------------------
    ' 処理名称  : フォームのロード
    '----------------------------------------------------------------------------------------------
    Private Sub frmMain_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        lblLoop.ContextMenu = New System.Windows.Forms.ContextMenu()
        Dim flv As System.Diagnostics.FileVersionInfo
        ' The version comes from the file version resource of the running executable, not from its
        ' assembly version.
        flv = System.Diagnostics.FileVersionInfo.GetVersionInfo(System.Reflection.Assembly.GetExecutingAssembly.Location)
        'バージョンの取得
        FBP_VER.MAJOR = Mid(Str(flv.FileMajorPart), 2)
        ' Str puts a leading space before a non-negative number, which Mid(...,2) drops; the minor
        ' part is also padded to two digits, so minor 5 becomes "05" and 12 stays "12".
        FBP_VER.MINOR = VBRight("00" & Mid(Str(flv.FileMinorPart), 2), 2)
        FBP_VER.BUILD = Mid(Str(flv.FileBuildPart), 2)
        FBP_VER.REVISON = Mid(Str(flv.FilePrivatePart), 2)
        flv = Nothing

        'カレントディレクトリの設定
        ChDir(Application.StartupPath)
        ' The trailing backslash is removed so that later joins such as FBP_PATH & "\FBP_LIST.DAT"
        ' give a single separator; a root path like "C:\" becomes "C:".
        FBP_PATH = Application.StartupPath
        If VBRight(FBP_PATH, 1) = "\" Then
            FBP_PATH = Mid(FBP_PATH, 1, Len(FBP_PATH) - 1)
        End If

        ' GetTempPath normally ends with a separator, which is stripped the same way; this folder
        ' becomes the default cache directory below.
        WinTempPATH = IO.Path.GetTempPath()
        If VBRight(WinTempPATH, 1) = "\" Then
            WinTempPATH = Mid(WinTempPATH, 1, Len(WinTempPATH) - 1)
        End If

        DebugWrite("FBPLAY Version " & FBP_VER.MAJOR & "." & FBP_VER.MINOR & "." & FBP_VER.BUILD & "." & FBP_VER.REVISON, 0)
        ' MIDIENG_VER packs major and minor as major*100+minor, so 305 prints as "3.05".
        DebugWrite("VB MIDI ENGINE Version " & Mid(Str(MIDIENG_VER \ 100), 2) & "." & VBRight("00" & Mid(Str(MIDIENG_VER Mod 100), 2), 2), 0)
        DebugWrite("(C)2001-2008 GARSATRA.", 0)
        DebugWrite("FBPLAY PATH=" & FBP_PATH, 0)

        'オプション初期設定
        OP_FntColor = Color.FromArgb(0, 255, 255)
        ' These values are only defaults: INILoad runs after them, so any option it sets replaces
        ' them.
        OP_BkColor = Color.FromArgb(0, 0, 0)
        OP_CacheDir = WinTempPATH
        OP_FontName = System.Drawing.SystemFonts.IconTitleFont.FontFamily.Name
        ' Five column slots (0–4) are set; ListColumMake adds a column only where FLAG is True and
        ' uses WIDTH as its pixel width.
        OP_ListColum(0).FLAG = True : OP_ListColum(0).WIDTH = 310
        OP_ListColum(1).FLAG = False : OP_ListColum(1).WIDTH = 40
        OP_ListColum(2).FLAG = False : OP_ListColum(2).WIDTH = 80
        OP_ListColum(3).FLAG = True : OP_ListColum(3).WIDTH = 45
        OP_ListColum(4).FLAG = True : OP_ListColum(4).WIDTH = 50

        '変数の初期化
        LastDir = FBP_PATH & "\data"
        ' SONGMAX of -1 goes with a SONGDATA array of one element at start.
        SONGMAX = -1
        ReDim SONGDATA(0)
        ListViewerDir = FBP_PATH & "\listdata"
        OldFileName = FBP_PATH & "\FBP_LIST.DAT"
        PathNameInit(0)
        SeekBarSet(0)
        SeekBarEnabled(False)
        LST_SelectNo = -1
        ' INILoad sits after the defaults and before ColorSet, ListColumMake and Buf_Init, so
        ' those use the loaded settings; the cache path logged next is the loaded one.
        INILoad()
        DebugWrite("LISTVIEWER PATH=" & ListViewerDir, 0)
        DebugWrite("CACHE PATH=" & OP_CacheDir, 0)

        Call ColorSet() 'カラーデータの読み込みとセット
        Call DisplayMark(dmLOOP Or dmREP)
        Call DispTimeSet()

        ' If ovdec.dll is missing from the program folder, OP_OggEng is forced to 0 and its menu
        ' check cleared, whatever INILoad set.
        If Dir(FBP_PATH & "\ovdec.dll") = "" Then
            OP_OggEng = 0
            MenuPlayOp3_1.Checked = False
        End If

        Call ListColumMake() 'リストビューのカラムの追加
        Call lblLoopPrint()  'ループ表示

        ' The cache is set up with OP_CacheDir after settings are loaded, so a configured folder
        ' takes precedence over the temp default.
        Buf_Init(OP_CacheDir)

        ' Both SgFile slots and the title label start with the version string.
        SgFile(0) = "FBPLAY Version " & FBP_VER.MAJOR & "." & FBP_VER.MINOR & "." & FBP_VER.BUILD & "." & FBP_VER.REVISON
        SgFile(1) = SgFile(0)
        lblSongTitle.Text = SgFile(0)

        'メニューのスタイルを設定
        System.Windows.Forms.ToolStripManager.Renderer = New System.Windows.Forms.ToolStripProfessionalRenderer(New CustomProfessionalColors)
        Dim MENU_FONT As New Drawing.Font(System.Drawing.SystemFonts.MenuFont.FontFamily.Name, MenuStrip1.Font.Size, FontStyle.Bold)
        MenuNew2.Font = MENU_FONT
        MenuReload1.Font = MENU_FONT

        ' Only values 0 and 1 map to a menu check; any other value leaves both items unchecked.
        Select Case OP_OpenList
            Case 0
                MenuOpen3.Checked = True
            Case 1
                MenuOpen1.Checked = True
        End Select

        ' Debug mode also forces OP_SeekMode to 1; this runs after INILoad, so it overrides the
        ' stored value.
        If OP_DEBUG = 1 Then
            StatusBar1.Text = "DEBUG MODEで起動しました"
            DebugWrite("DEBUG MODEで起動しました", 0)
            MenuPlayOp2_5.Checked = True
            OP_SeekMode = 1
        Else
            DebugWrite("DEBUG MODEは無効です", 0)
        End If
        DebugWrite("", 0)

        Call DriveListMake()
        ' Setting SelectedIndex to 0 requires DriveListMake to have added at least one item.
        DriveListBox.SelectedIndex = 0
        'ドライブ変更

        Call ListLoad(FBP_PATH & "\FBP_LIST.DAT", 1, 0) 'リストファイルを読み込む

        ' Show followed by Visible = False creates each form while keeping it hidden; frmNotice is
        ' left visible, and frmMain2 is placed at this form's position.
        frmMPLAY.Show()
        frmMPLAY.Visible = False
        frmDebug.Show()
        frmDebug.Visible = False
        frmNotice.Show()
        frmMain2.Show()
        frmMain2.Visible = False
        frmMain2.Top = Me.Top
        frmMain2.Left = Me.Left

        'lblTimeなどの表示フォント単位を変更するかどうか調べる
        Dim OSvi As OperatingSystem = Environment.OSVersion()
        ' NT version 5 or later and Unix (Mono) take the first branch, where only minor version 0
        ' switches these labels to regular style. Any other platform, or NT before 5, takes the
        ' Else branch, which also turns the notice feature off unless debug mode is on.
        If OSvi.Platform = PlatformID.Win32NT And OSvi.Version.Major >= 5 Or OSvi.Platform = PlatformID.Unix Then
            If (OSvi.Version.Minor = 0) Then
                'Windows2000
                lblTime.Font = New Drawing.Font(lblTime.Font.FontFamily, lblTime.Font.Size, FontStyle.Regular)
                lblLoop.Font = New Drawing.Font(lblLoop.Font.FontFamily, lblLoop.Font.Size, FontStyle.Regular)
                lblLoopTime.Font = New Drawing.Font(lblLoopTime.Font.FontFamily, lblLoopTime.Font.Size, FontStyle.Regular)
            End If
        Else
            'Windows98
            lblTime.Font = New Drawing.Font(lblTime.Font.FontFamily, lblTime.Font.Size, FontStyle.Regular)
            lblLoop.Font = New Drawing.Font(lblLoop.Font.FontFamily, lblLoop.Font.Size, FontStyle.Regular)
            lblLoopTime.Font = New Drawing.Font(lblLoopTime.Font.FontFamily, lblLoopTime.Font.Size, FontStyle.Regular)
            'NOTICE機能を無効にする
            If OP_DEBUG <> 1 Then
                OP_NoticeFlag = 0
            End If
        End If

        ' These run last, after the label fonts have been chosen.
        Call RndModeInit()
        Call DispFontChange()
    End Sub

    ''' <summary>
    ''' Rebuilds the list view columns from OP_ListColum. The second index of res (OP_ListColumLng)
    ''' picks the English (0) or Japanese (1) header, and column 4 always gets a blank header. Only
    ''' enabled slots are added, in slot order, so a hidden slot shifts later ones left: with the
    ''' default flags, title, time and flag become view columns 0, 1 and 2.
    ''' </summary>
    Sub ListColumMake()
        ListView1.Columns.Clear()
        Dim res(3, 1) As String, i As Integer
        res(0, 0) = "SongName" : res(0, 1) = "曲名"
        res(1, 0) = "Type" : res(1, 1) = "形式"
        res(2, 0) = "Filename" : res(2, 1) = "ファイル名"
        res(3, 0) = "Time" : res(3, 1) = "タイム"
        For i = 0 To 4
            If OP_ListColum(i).FLAG Then
                Select Case i
                    Case 0
                        ListView1.Columns.Add("title", res(0, OP_ListColumLng), OP_ListColum(0).WIDTH, HorizontalAlignment.Left, "")
                    Case 1
                        ListView1.Columns.Add("type", res(1, OP_ListColumLng), OP_ListColum(1).WIDTH, HorizontalAlignment.Center, "")
                    Case 2
                        ListView1.Columns.Add("file", res(2, OP_ListColumLng), OP_ListColum(2).WIDTH, HorizontalAlignment.Left, "")
                    Case 3
                        ListView1.Columns.Add("time", res(3, OP_ListColumLng), OP_ListColum(3).WIDTH, HorizontalAlignment.Center, "")
                    Case 4
                        ListView1.Columns.Add("flag", " ", OP_ListColum(4).WIDTH, HorizontalAlignment.Center, "")
                End Select
            End If
        Next
    End Sub

    '----------------------------------------------------------------------------------------------
    ' 処理名称  : メニュー バージョン情報をクリック
    '----------------------------------------------------------------------------------------------
    Private Sub MenuHelp2_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuHelp2.Click
        ' ShowDialog does not dispose the form when it closes, so it is disposed explicitly after
        ' the modal dialog returns.
        Dim F As frmAbout
        F = New frmAbout()
        F.ShowDialog()
        F.Dispose()
    End Sub
    '----------------------------------------------------------------------------------------------
    ' 処理名称  : メニュー デバッグメニュー　を選択
    '----------------------------------------------------------------------------------------------
    Private Sub MenuHelp3_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuHelp3.Click
        ' The debug form is only ever hidden, not closed, so it is shown again, restored from
        ' minimized and brought to the front.
        frmDebug.Visible = True
        frmDebug.WindowState = FormWindowState.Normal
        frmDebug.Activate()
    End Sub

    '----------------------------------------------------------------------------------------------
    ' 処理名称  : フォームの座標チェック
    ' 機能      : フォームの座標がおかしな値にでたらないでデフォルト位置に戻す
    '----------------------------------------------------------------------------------------------
    Private Sub FormAdjust()
        ' Keeps the form inside the primary screen's working area: negative coordinates move to 0,
        ' and a form past the right or bottom edge is pulled back. For example, width 400, right
        ' edge 1280 and Left 1000 give Left = 880.
        Dim x1 As Integer, y1 As Integer

        'モニタのX,Y座標の取得
        x1 = Screen.PrimaryScreen.WorkingArea.Right
        y1 = Screen.PrimaryScreen.WorkingArea.Bottom

        If Me.Top < 0 Then Me.Top = 0
        If Me.Left < 0 Then Me.Left = 0
        If Me.Left + Me.Size.Width > x1 Then
            Me.Left = x1 - Me.Size.Width
        End If
        If Me.Top + Me.Size.Height > y1 Then
            Me.Top = y1 - Me.Size.Height
        End If
        DebugWrite("x=" & Me.Left & "/" & Me.Left + Me.Size.Width & "/max=" & x1 & _
                   "  y=" & Me.Top & "/" & Me.Top + Me.Size.Height & "/max=" & y1, 0)
        If Me.Top > y1 Then Me.Top = 0
        If Me.Left > x1 Then Me.Left = 0
    End Sub

    ''' <summary>
    ''' Returns the chosen file path, or "" when the dialog is cancelled, because FileName is
    ''' cleared before the dialog opens. LastDir is updated only for a non-empty result, so the next
    ''' dialog opens in the folder last used.
    ''' </summary>
    Function SongSelect() As String
        OpenFileDialog1.CheckFileExists = True
        OpenFileDialog1.DefaultExt = "*.WAV;*.MID;*.CDA;*.DAT;*.PLW;*.PLM;*.PLC"
        OpenFileDialog1.Filter = _
        "曲ﾃﾞｰﾀ＆曲ﾘｽﾄﾌｧｲﾙ (*.*)|*.WAV;*.OGG;*.DEC;*.DE2;*.MID;*.DAT;*.PLW;*.PLM|" & _
        "WAVEﾃﾞｰﾀ (*.WAV;*.OGG;*.DEC;*.DE2)|*.WAV;*.MP3;*.OGG;*.DEC;*.DE2|" & _
        "MIDIﾃﾞｰﾀ (*.MID)|*.MID|" & _
        "WAVE用ﾘｽﾄﾌｧｲﾙ (*.PLW)|*.PLW|" & _
        "MIDI用ﾘｽﾄﾌｧｲﾙ (*.PLM)|*.PLM|" & _
        "すべてのﾌｧｲﾙ (*.*)|*.*"
        OpenFileDialog1.InitialDirectory = LastDir
        OpenFileDialog1.Multiselect = False
        OpenFileDialog1.Title = "曲データ＆曲リストを開く"
        OpenFileDialog1.FileName = ""
        OpenFileDialog1.ShowDialog()
        SongSelect = OpenFileDialog1.FileName
        If SongSelect <> "" Then
            LastDir = GetPath(SongSelect)
        End If
    End Function
    '----------------------------------------------------------------------------------------------
    ' 処理名称  : 音量コントロール（Barをマニュアル操作した場合）
    ' 機能      : サブフォームにも同じイベントを作用させる
    '----------------------------------------------------------------------------------------------
    Private Sub HScrollBar1_Scroll(ByVal sender As Object, ByVal e As System.Windows.Forms.ScrollEventArgs) Handles HScrollBar1.Scroll
        ' The volume is applied first, then the same value is copied to frmMain2's bar so both
        ' bars match; setting Value from code does not raise Scroll there, so this does not loop.
        Call VolumeChenge()
        frmMain2.HScrollBar1.Value = HScrollBar1.Value
    End Sub

End Class
#End Region
