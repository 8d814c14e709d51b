' Holds the program's shared state as module-level fields, including the song list SONGDATA, the
' current song NOWSONG, the SYS_ and OP_ option flags and the search prefixes in PathName,
' together with helper routines. The helpers format seconds as time text, split paths and
' comma-separated fields, and search the CD-ROM drives and then the PathName prefixes for a file.
' Messages go either to a message box or to the main forms' title labels, depending on
' OP_ErrWindow. Colour helpers unpack a packed RGB value into bytes and mix two colours, and
' VolChg maps a 0 to 100 volume onto a curve from -10000 to 0.
Option Strict Off
Option Explicit On
Module Module1
    ''' <summary>
    ''' Formats seconds as mm:ss. Str puts a leading space before a non-negative number, Mid(..., 2)
    ''' removes it, and "00" plus VBRight pads to two digits, so 125.7 gives Int 125, which is 2
    ''' minutes and 5 seconds, or "02:05". Only the last two minute digits are kept.
    ''' </summary>
    Public Function CnvTime(ByRef temp As Double) As String
        '   Cnvert time
        CnvTime = VBRight("00" & Mid(Str(CLng(Int(temp)) \ 60), 2), 2) & ":" & VBRight("00" & Mid(Str(Int(temp) Mod 60), 2), 2)
        ' A non-zero time under one second, such as 0.4, formats as "00:00" and is replaced by
        ' "00:01".
        If temp <> 0 And CnvTime = "00:00" Then
            '   なぜか00:01を表示
            CnvTime = "00:01"
        End If
    End Function
    ''' <summary>
    ''' Formats seconds as h:mm:ss, leaving out the hour when it is 0 and not padding it. 3725 gives
    ''' hour 1, minutes 62 Mod 60 = 2 and seconds 5, so "1:02:05", while 125 gives "02:05".
    ''' </summary>
    Public Function CnvTime2(ByRef temp As Double) As String
        '   Cnvert time
        Dim hour, min, sec As Integer
        hour = CLng(Int(temp)) \ 3600
        ' \ binds tighter than Mod, so this is (seconds \ 60) Mod 60, the minutes within the hour.
        min = CLng(Int(temp)) \ 60 Mod 60
        sec = CInt(Int(temp) Mod 60)
        CnvTime2 = ""
        If hour <> 0 Then
            CnvTime2 = Mid(Str(hour), 2) & ":"
        End If
        CnvTime2 = CnvTime2 & VBRight("00" & Mid(Str(min), 2), 2) & ":" & VBRight("00" & Mid(Str(sec), 2), 2)
    End Function
    ''' <summary>
    ''' SONGMAX is used as the last index of SONGDATA, so entries 0 to SONGMAX are summed and the
    ''' count shown is SONGMAX + 1. SONGDATA must hold at least that many entries. The total is
    ''' formatted with CnvTime2.
    ''' </summary>
    Public Function GetSongTotal() As String
        Dim temp As Double = 0
        Dim cnt As Integer
        For cnt = 0 To SONGMAX
            temp = temp + SONGDATA(cnt).SONGTIME
        Next cnt
        GetSongTotal = "Total: " & CStr(SONGMAX + 1) & "曲／Total Time: " & CnvTime2(temp)
    End Function
    ''' <summary>
    ''' Returns the text from the last backslash or slash (not one after a "#") on, keeping it, e.g.
    ''' "C:\a\b.mid" gives "\b.mid". Only positions before the last character are searched, and a
    ''' name with no backslash or slash there gives "".
    ''' </summary>
    Public Function GetFile(ByRef S As String) As String
    '   ファイル名だけ取り出し
        Dim cnt As Short
        GetFile = ""
        If S = "" Then Exit Function
        cnt = 1
        ' cnt counts back from the end: Mid(S, Len - cnt, 1) starts at the second-to-last
        ' character and walks toward the first. For "C:\a\b.mid" (length 10), the backslash at
        ' position 5 is found when cnt is 5.
        Do
            If (Mid(S, S.Length - cnt, 1) = "\" Or (Mid(S, S.Length - cnt, 1) = "/" And InStrRev(S, "#", S.Length - cnt) = 0)) Then
                Exit Do
            End If
            cnt = cnt + 1
            ' The scan gives up once position 1 has been checked without a match.
            If cnt > (S.Length - 1) Then
                GetFile = ""
                Exit Function
            End If
        Loop
        GetFile = Mid(S, S.Length - cnt)
    End Function
    ''' <summary>
    ''' Returns the text before the last backslash or slash (not one after a "#"), without it, e.g.
    ''' "C:\a\b.mid" gives "C:\a". A name with no backslash or slash gives "".
    ''' </summary>
    Public Function GetPath(ByRef S As String) As String
    '   フルパス名からpathのみ取り出し
        Dim cnt As Short
        GetPath = ""
        If S = "" Then Exit Function
        cnt = 1
        Do
            ' This is the same backward scan as GetFile. For "x/y#z/w", the slash at position 6 is
            ' passed over because InStrRev finds the "#" at position 4, and the scan stops at the
            ' slash at position 2 with cnt 5.
            If (Mid(S, S.Length - cnt, 1) = "\" Or (Mid(S, S.Length - cnt, 1) = "/" And InStrRev(S, "#", S.Length - cnt) = 0)) Then
                Exit Do
            End If
            cnt = cnt + 1
            If cnt > (S.Length - 1) Then
                GetPath = ""
                Exit Function
            End If
        Loop
        ' A length of Len - cnt - 1 stops just before the separator, so in the example 7 - 5 - 1 =
        ' 1 gives "x".
        GetPath = Mid(S, 1, S.Length - cnt - 1)
    End Function
    ''' <summary>
    ''' Turns a number into text without the leading space that Str gives non-negative values, keeps
    ''' a minus sign, and puts a 0 before a leading point, so 0.5 comes out as "0.5" and 12 as "12".
    ''' </summary>
    Public Function StrMid(ByRef temp As Double) As String
        Dim st As Short
        st = 2
        If temp < 0 Then
            st = 1
        End If
        StrMid = Mid(Str(temp), st)
        If Mid(StrMid, 1, 1) = "." Then
            StrMid = "0" & StrMid
        End If
    End Function
    ''' <summary>
    ''' Returns the field before the first separator (a comma by default), or all of temp when there
    ''' is none, so "a,b,c" gives "a". StrColCut returns the text after that same separator, so the
    ''' two split a line into its first field and the rest.
    ''' </summary>
    Public Function StrColGet(ByRef temp As String, Optional ByVal str As String = ",") As String
        Dim cnt As Short
        If temp = "" Then
            StrColGet = ""
        Else
            cnt = InStr(temp, str)
            If cnt = 0 Then
                StrColGet = temp
            Else
                StrColGet = Mid(temp, 1, cnt - 1)
            End If
        End If
    End Function
    ''' <summary>
    ''' Returns the text after the first separator, or "" when there is none, so "a,b,c" gives "b,c"
    ''' and "a" gives "". The cut starts one character after the position where the separator
    ''' begins.
    ''' </summary>
    Public Function StrColCut(ByRef temp As String, Optional ByVal str As String = ",") As String
        Dim cnt As Short
        cnt = InStr(temp, str)
        If cnt = 0 Or temp = "" Then
            StrColCut = ""
        Else
            StrColCut = Mid(temp, cnt + 1)
        End If
    End Function
    ''' <summary>
    ''' Gives two-digit upper-case hex for a byte: 10 gives "0A" and 255 gives "FF".
    ''' </summary>
    Public Function HexConv(ByRef i As Byte) As String

        HexConv = VBRight("00" & Hex(i), 2)
    End Function
    Public PlayerState As String = "STOP"

    '******************************************************************************
    '*  
    '*  ドライブ関連
    '*
    '******************************************************************************
    Public Const DRIVE_REMOVABLE As Long = 2
    ''' <summary>
    ''' These constants match the values returned by the Windows GetDriveType call; DriveSearch
    ''' compares against DRIVE_CDROM only.
    ''' </summary>
    Public Const DRIVE_FIXED As Long = 3
    Public Const DRIVE_REMOTE As Long = 4
    Public Const DRIVE_CDROM As Long = 5
    Public Const DRIVE_RAMDISK As Long = 6

    Public DriveList(27) As String                               'ドライブ名称
    Public DrvListState(27) As Integer                           'ドライブ状態

    ''' <summary>
    ''' This is the ANSI form, and it takes a drive name such as "D:", as DriveSearch passes it.
    ''' </summary>
    Declare Function GetDriveType Lib "kernel32" Alias "GetDriveTypeA" (ByVal sDrive As String) As Integer
    ''' <summary>
    ''' Sets the size of the SearchFilePath buffer, which gets one extra character.
    ''' </summary>
    Private Const MAX_PATH As Short = 260
    '******************************************************************************
    '*  システムオプション設定
    '******************************************************************************
    Public SYS_CompactMode As Short = 0     'コンパクト　0:OFF 1:ON
    ''' <summary>
    ''' Picks the branch in the MIDPLAY routines; any other value makes them touch neither engine.
    ''' </summary>
    Public SYS_MIDIMODE As Short            'MIDIMODE 0:MPLAY 1:MIDIMIDI
    Public SYS_WAVEMODE As Short            '0:MediaPlayer 1:OggENG
    Public SYS_MUTE As Short                '消音 0:OFF 1:ON
    Public SYS_PAUSEFLAG As Short           'PAUSE MODE 0:一時停止1:停止
    Public SYS_FdOutCt As Short             'フェードアウト時 最大255だけどカウントは短いほうがよい

    '******************************************************************************
    '*  演奏曲関連
    '******************************************************************************
    Public SONGMAX As Short = 0             '全曲数
    Public SONGNO As Short = -1             '曲番号
    Public SONGNO_F2 As Short = -1          'リスト選択無し曲番号
    Public SONGLISTNO As Short = -1         'リストボックスの選択(which item has been selected)
    Public LST_SelectNo As Short = 0        'List選択Item
    Public LST_FLAG As Short = 0            '状態　OLD THIS FLAG HAS TO BE ENABLE WHEN STARTING TO PLAY A NEW SONG
    Public LST_EDITNO As Short = 0          'リストボックスの選択　編集
    Public LST_CHANGEFLAG As Short          '選択曲が変わった時に作成ON 再生ＯＫでOFF
    Public LOOP_MODE As Short = 1           'ループモード 0:OFF 1:ON
    ''' <summary>
    ''' Read by MIDI_LoopSet for songs with SONGFLAG 0: 0 sets VBMIDI_LoopFlag to 255, and 1 sets it
    ''' to 0.
    ''' </summary>
    Public LOOP_FLAG As Integer = 1
    Public LOOP_COUNT As Short              '再生カウント
    Public LOOP_tempCt As Integer           '再生カウント
    Public LOOP_COMPLETE As Short           '再生完了？
    Public LOOP_timeLpCt As Integer         '再生完了？


    '******************************************************************************
    '*  プレイリスト
    '******************************************************************************
    Public PL_GAMETITLE As String           'ゲームタイトル（元ネタ）
    Public PL_MEMO1 As String               '注意書き１（マルチスレッド注意）
    Public PL_MEMO2 As String               '注意書き２
    Public PL_MEMO3 As String               '注意書き３
    Public PL_GRPFILE As String             'バックグラウンドＧｒｐ
    Public PL_PATHFLAG As Short             'ファイル検索パス
    Public PL_CODE As String                'プレイリストコード
    Public PL_SONGPATH As String            'プレイリスト 演奏曲パス

    '******************************************************************************
    '*  おすすめリスト　２００件ユーザー選択　MAX100件
    '******************************************************************************
    Public RECOM_NO As Short = -1           'リストボックスの選択
    Public RECOM_MAXNO As Short = -1        'おすすめ選択最大
    Public RECOM_FLAG() As Short            'おすすめ判別用 0:おすすめ対象以外　1:ユーザーリスト　2:作者リスト
    Public RECOM_CMD() As Short             '（０：初期値　１〜５)（６：システム使用中
    Public RECOM_LNO() As Short
    Public RECOM_DATA() As SONG             'ハード選択[]

    '******************************************************************************
    '*  システムオプション
    '******************************************************************************
    Public OP_Seek As Short = 5             'FF/REW
    Public OP_DispFlag As Integer           '表示モード
    Public OP_Timer4int As Short = 10000     '5秒
    Public OP_FntColor As System.Drawing.Color  '文字色
    Public OP_BkColor As System.Drawing.Color   '背景色
    Public OP_LpCtSet As Short = 1          'ループモード
    Public OP_timeFlag As Short = 0         '時間モード
    Public OP_WinPosFlag As Short = 0       'FORMの表示位置
    Public OP_ErrWindow As Short = 0        '表示方法　0:MsgBox 1:Form.lblSetTitle(2)
    Public OP_SeekbarGrid As Short = 1      '0:OFF 1:ON
    Public OP_SeekbarColor As Short = 0
    Public OP_SeekbarGradetion As Short = 1 '0:OFF 1:ON
    ''' <summary>
    ''' MIDI_SetData copies this into SONGTEMP.SONGFLAG.
    ''' </summary>
    Public OP_OpenFlag As Short = 0         'File OpenMode 0:Exec 1:Cache 2:OutCache
    ''' <summary>
    ''' When this is 1, MIDI_SetData drops a leading drive letter from the stored file name.
    ''' </summary>
    Public OP_DrvPathFlag As Short          '0:Drive FullPath 1:SongPath
    Public OP_MultiSelect As Short = 1      '0:OFF 1:ON
    Public OP_ListGridLine As Short         'Listグリッド線
    Public OP_ListColumLng As Short         'ListColum文字数
    Public OP_ListSelColor As Short = 4     'List再生中Line表示色 １：点滅１ ２：点滅２ ３：点滅３ ４：点滅４ ５：点滅５ ６：点滅６
    Public OP_ListSongNum As Short = 0      'ListSong番号表示 0:表示無し 1:list順 2:本来の曲番号
    Public OP_ListColum(4) As LCOLUM        'ListColum
    Public OP_OggEng As Short = 1           'Ogg再生エンジン 1:NEW OggEng 0:Old OggEng
    Public OP_BufSize As Short = 200        'OggENG BufferSize
    Public OP_Cache As Short = 1            '1:使用 0:不使用
    Public OP_CacheDir As String            'キャッシュディレクトリ
    Public OP_CacheRead As Short = 0        '0:運営的な再生音の流れ再生 1:運営的な再生音の流れで新たな曲に移動 2:1曲毎に区切って再生 3:1曲毎に区切って新たな曲に移動
    Public OP_MvVolume As Integer           'ムービーのVolume
    Public OP_MvWindow As Short = 1         '1,2,3,4...
    Public OP_MvWinFlag As Short = 1        'ムービー表示を１倍にするか？
    Public OP_MvBalance As Short = 0        'ムービーのBalance
    Public OP_MidiEng As Short = 0          '0:Dark FALCOM, 1:Int
    ''' <summary>
    ''' MIDI_cmdPlay copies this into VBMIDI_Interval just before MidiPlay.
    ''' </summary>
    Public OP_MidiEngInt As Short = 1       'Intに時間間隔

    Public OP_SeekMode As Short = 0         ' 移動動作モード 0:通常の動作 1:数時間の動作
    Public OP_OpenPlay As Short = 1         ' ファイルオープン時の動作モード 0:演奏は選択行 1:演奏は従来通り その他としてCache」
    Public OP_ModeLoop As Short = 0         ' 0:演奏データの設定に従う 1:OFF 2:ON
    Public OP_OpenList As Short = 1         'リストを開いたときの 情報入力ボックスの動作 0:閉じたまま 1:閉じたまま下に移動 2:開く
    Public OP_NoticeDisp As Short = 3       'Notice表示時の 0:演奏中のみ 1:1曲目,トラック,0時 2:トラック 3:1曲目
    Public OP_NoticeFlag As Short = 0       'Notice状態 0:処理中でない 1:処理中 2:カウントアップ中
    Public OP_DEBUG As Short
    Public OP_FormTopMost As Short
    Public OP_ModeStop As Short
    Public OP_FontName As String            'Font Name

    '******************************************************************************
    '*  Pathパスの記録
    '******************************************************************************
    Public PathName(32) As String           'path名称
    ''' <summary>
    ''' PathName and tempSet_name each have 33 slots, but DriveSearch and PathNameInit use only
    ''' indices 0 to 31. PathNameInit fills tempSet_name first and then copies it into PathName.
    ''' </summary>
    Public tempSet_name(32) As String       'path名称
    '******************************************************************************
    '*  List用左側view名
    '******************************************************************************
    Public List2Max As Short                'View数
    Public List2CmbNo As Short = 3          'Combo3用
    Public frmSetPageNo As Short = 0        'frmSetのPAGE数
    Public ListViewerDir As String



    '   4/8 public宣言として追加
    Public Structure LCOLUM                 'リストカラム
        Dim FLAG As Boolean
        Dim WIDTH As Integer
    End Structure
    '   4/8 public宣言として追加
    Public Structure APPVER     'ＯＳのバージョン情報
        Dim MAJOR As String     'メジャーバージョン
        Dim MINOR As String     'マイナーバージョン
        Dim BUILD As String     'ビルド
        Dim REVISON As String   'リビジョン
    End Structure
    Public OSVER As Integer
    ''' <summary>
    ''' MIDI_cmdOpen opens SONGFILE and writes SONGTIME, SONGSTART, SONGEND and SONGTITLE, and
    ''' MIDI_LoopSet reads SONGFLAG.
    ''' </summary>
    Public NOWSONG As SONG                  '現在再生中の曲　演奏リストからのコピーデータ
    Public NOWSONG_MovieX As Integer        '再生中のMovieのX
    Public NOWSONG_MovieY As Integer        '再生中のMovieのY
    Public NOWSONG_PATH As String           '再生中の曲のMovePATH
    Public NOWSONG_MovieMode As Integer     '再生中のMovieMode 0:OFF　1:ON
    Public SONGDATA() As SONG               'Listデータ群
    ''' <summary>
    ''' MIDI_SetData fills this field by field, setting all times to 0.
    ''' </summary>
    Public SONGTEMP As SONG                 'リスト作成用一時的データ記録

    Public FBP_PATH As String               'アプリケーションパス
    Public WinTempPATH As String            'Windowsのテンポラリの場所
    Public FBP_VER As APPVER                'バージョンアップ用

    Public OldFileName As String

    'SONGMODE の値（ListLoad_Format4 の音源名と同じ）
    Public Const MODE_WAV As Integer = 0
    ''' <summary>
    ''' MIDI_SetData writes MODE_MIDI into SONGMODE.
    ''' </summary>
    Public Const MODE_WAV2 As Integer = 1
    Public Const MODE_OGG As Integer = 2
    Public Const MODE_DEC As Integer = 3
    Public Const MODE_MOV As Integer = 5
    Public Const MODE_PCM As Integer = 9
    Public Const MODE_PCM2 As Integer = 10
    Public Const MODE_OGG2 As Integer = 12
    Public Const MODE_MIDI As Integer = 16
    Public Const MODE_CD As Integer = 32

    Public Structure SONG
        Dim SONGMODE As Integer         'MIDI 16:VBMIDI 8:CD 4:MP3 2:WAV 1:OGG
        Dim SONGFILE As String          'タイトル名
        Dim SONGTITLE As String         'タイトル名
        ''' <summary>
        ''' MIDI_cmdOpen fills this, dividing by 1000 in the Midi engine branch, and GetSongTotal
        ''' sums it across SONGDATA.
        ''' </summary>
        Dim SONGTIME As Double          '時間
        Dim SONGFLAG As Integer         '0:Link演奏 1:キャッシュ起動 2:キャッシュ演奏
        Dim SONGSTART As Double         '本当の開始時間
        Dim SONGEND As Double           '本当の終了時間
        Dim SONGMOVIE As String         'ムービーパス
        Dim SONGFADETIME As Double      'フェードアウト時間
    End Structure

    Public Structure LVIEW
        Dim TITLE As String
        Dim FNAME As String
        Dim MEMO1 As String
        Dim MEMO2 As String
        Dim MEMO3 As String
        Dim LISTTYPE As String
    End Structure
    Public LViewData(99) As LVIEW

    Public LastDir As String
    '******************************************************************************
    '*
    '* サブルーチン/関数ここより
    '*
    '******************************************************************************
    Public Function SearchFilePath(ByRef strSearchFile As String, Optional ByRef strPath As String = "") As Boolean
        ' Asks the Windows SearchPath call, with no path given, for strSearchFile. On success it
        ' returns True with strPath set to the folder part; on failure it returns False with
        ' strPath set to vbNullString.
        Dim filePart As Integer
        Dim result As Integer
        ' MAX_PATH + 1 null characters give SearchPath a writable buffer, and the found path ends
        ' at the first null.
        Dim buffer As String = New String(ControlChars.NullChar, MAX_PATH + 1)
        result = SearchPath(vbNullString, strSearchFile, vbNullString, Len(buffer), buffer, filePart)
        If result <> 0 Then
            ' Taking the text before the first null and removing the length of the search name
            ' leaves the folder with its trailing separator, so finding "x.dll" as "C:\Win\x.dll"
            ' gives "C:\Win\".
            strPath = Left(buffer, InStr(buffer, vbNullChar) - 1 - Len(strSearchFile))
            SearchFilePath = True
        Else
            strPath = vbNullString
            SearchFilePath = False
        End If
    End Function
    ''' <summary>
    ''' Returns the prefix under which fname exists, either "X:" for a CD-ROM drive or a PathName
    ''' entry, or "" when no candidate has the file. The prefix is joined to fname directly, so
    ''' fname has to start with its own separator, as GetFile's result does. Each outcome logs the
    ''' searched prefixes through DebugWrite.
    ''' </summary>
    Public Function DriveSearch(ByVal fname As String, Optional ByVal flag As Integer = 0) As String
        '       起動時フルパス検索フラグ追加　"0:OFF　1:ON
        '       fname :no path file name
        Dim cnt As Integer
        Dim name As String
        Dim searchedPaths As String
        '   EndMark削除
        cnt = InStr(fname, "#")
        ' Everything from the first "#" is cut off, or from the first "@" when there is no "#", so
        ' "\a.mid#2" is searched as "\a.mid".
        If cnt = 0 Then
            cnt = InStr(fname, "@")
        End If
        If cnt <> 0 Then
            fname = Mid(fname, 1, cnt - 1)
        End If

        searchedPaths = ""

        ' With flag 1, the drive scan is skipped and the search goes straight to the PathName
        ' list.
        If flag <> 1 Then
            '       Order  A-Z
            '       Pathの順番を先頭にして自動起動を行うver1.4からver2.0に変更
            '       パス循環検索は”0”の場合、Searchの頻度は減少
            For cnt = 0 To 25 'A to Z
                name = Chr(65 + cnt) & ":"
                ' Drives A to Z are tried in letter order, and only those that GetDriveType
                ' reports as CD-ROM are checked; the first hit returns its "X:".
                If GetDriveType(name) = DRIVE_CDROM Then
                    searchedPaths = searchedPaths & name & " "
                    If System.IO.File.Exists(name & fname) Then
                        DriveSearch = Chr(65 + cnt) & ":"
                        DebugWrite("PATH=" & searchedPaths)
                        Exit Function
                    End If
                End If
            Next cnt
        End If
        '   Pathも検索（共通）
        For cnt = 0 To 31
            ' PathName entries 0 to 31 are tried in order after the drives, and the first entry
            ' holding the file is returned.
            name = PathName(cnt)
            ' searchedPaths only collects the searched prefixes for the debug log.
            searchedPaths = searchedPaths & PathName(cnt) & " "
            If System.IO.File.Exists(name & fname) Then

                DriveSearch = PathName(cnt)
                DebugWrite("PATH=" & searchedPaths)
                Exit Function
            End If
        Next cnt
        DebugWrite("PATH=" & searchedPaths)
        DriveSearch = ""
    End Function
    ''' <summary>
    ''' Appends temp to the debug window's text box, adding a line break unless flag is non-zero. It
    ''' then moves the caret to the end and scrolls to it, so the newest text stays in view.
    ''' </summary>
    Public Sub DebugWrite(ByVal temp As String, Optional ByVal flag As Short = 0)
        If flag = 0 Then
            temp = temp & vbCrLf
        End If
        frmDebug.TextBox1.Text = frmDebug.TextBox1.Text & temp
        frmDebug.TextBox1.SelectionStart = frmDebug.TextBox1.Text.Length
        frmDebug.TextBox1.ScrollToCaret()
    End Sub
    '******************************************************************************
    '*  VB5でない関数の代替
    '******************************************************************************
    Public Function VBRight(ByVal r_str As String, ByVal r_int As Integer) As String
        ' Right returns the whole string when it is shorter than r_int, which the "00" padding in
        ' CnvTime, CnvTime2 and HexConv relies on.
        VBRight = Right(r_str, r_int)
    End Function
    ''' <summary>
    ''' Puts six default prefixes into tempSet_name and leaves the other slots empty. With flag 1
    ''' they stay there and PathName is untouched; otherwise they are copied into PathName and
    ''' tempSet_name is cleared again.
    ''' </summary>
    Public Sub PathNameInit(Optional ByVal flag As Integer = 0)
        Dim cnt As Integer
        For cnt = 0 To 31
            tempSet_name(cnt) = ""
        Next
        tempSet_name(0) = "C:\FALCOM"
        tempSet_name(1) = "D:\FALCOM"
        tempSet_name(2) = "E:\FALCOM"
        tempSet_name(3) = "F:\FALCOM"
        tempSet_name(4) = "C:\Program Files"
        tempSet_name(5) = "D:\Program Files"

        If flag <> 1 Then
            For cnt = 0 To 31
                PathName(cnt) = tempSet_name(cnt)
            Next
            For cnt = 0 To 31
                tempSet_name(cnt) = ""
            Next
        End If
    End Sub
    Public Sub ErrWindow(ByVal S As String, Optional ByVal flag As Integer = 0)
        '       flag = 0: error　1:Notice　?:Warn
        Dim result As MsgBoxResult
        ' With OP_ErrWindow 0, the text goes to a message box whose icon follows flag: 1 gives the
        ' exclamation icon, 2 the critical icon, and any other value the information icon.
        If OP_ErrWindow = 0 Then
            Dim MBFlag As Integer = vbInformation
            If flag = 1 Then MBFlag = vbExclamation
            If flag = 2 Then MBFlag = vbCritical
            result = MsgBox(S, MBFlag)
        Else
            ' Otherwise, flag 1 and flag 2 add a notice or a warning prefix, a beep sounds, and
            ' the text replaces the song title labels on frmMain and frmMain2, with frmMain's
            ' label set in bold OP_FontName.
            If flag = 1 Then S = "＜注意＞ " & S
            If flag = 2 Then S = "＜警告＞ " & S
            Beep()
            frmMain.Timer5ON(0)
            frmMain.lblSongTitle.Font = New System.Drawing.Font(OP_FontName, frmMain.lblSongTitle.Font.Size, System.Drawing.FontStyle.Bold)
            frmMain.lblSongTitle.Text = S
            frmMain2.lblSongTitle.Text = S
        End If
    End Sub
    '******************************************************************************
    '*  αブレンディング関連
    '******************************************************************************
    Declare Function ShellExecute Lib "shell32.dll" Alias "ShellExecuteA" (ByVal hwnd As Integer, ByVal lpOperation As String, ByVal lpFile As String, ByVal lpParameters As String, ByVal lpDirectory As String, ByVal nShowCmd As Integer) As Integer

    Private Declare Function SearchPath Lib "kernel32" Alias "SearchPathA" (ByVal lpPath As String, ByVal lpFileName As String, ByVal lpExtension As String, ByVal nBufferLength As Integer, ByVal lpBuffer As String, ByRef lpFilePart As Integer) As Integer

    Declare Function PathCompactPath Lib "shlwapi" Alias "PathCompactPathA" (ByVal hDC As Integer, ByVal lpszPath As String, ByVal dx As Integer) As Long

    ''' <summary>
    ''' Mixes two packed colours channel by channel, with weight alpha on c2, so alpha 0 gives c1
    ''' and 1 gives c2. With reds of 200 and 100 and alpha 0.25, red becomes 200 * 0.75 + 100 * 0.25
    ''' = 175.
    ''' </summary>
    Public Function AlphaBlending(ByVal c1 As Long, ByVal c2 As Long, ByVal alpha As Single) As Long
        'α値を用いたブレンディング
        Dim R As Long, G As Long, B As Long
        R = LuminosityBlending(GetRValue(c1), GetRValue(c2), alpha)
        G = LuminosityBlending(GetGValue(c1), GetGValue(c2), alpha)
        B = LuminosityBlending(GetBValue(c1), GetBValue(c2), alpha)
        AlphaBlending = RGB(R, G, B)
    End Function
    ''' <summary>
    ''' Averages two colours without unpacking them. Each is halved with \, and the mask clears the
    ''' bit that a channel's low bit shifts into the top of the channel below it: a green of 1
    ''' (&amp;H100) halves to &amp;H80, which the mask drops. Each halved channel is at most 127, so
    ''' the sum never carries into the next channel, and odd values round down, so reds of 255 and 1
    ''' give 127.
    ''' </summary>
    Public Function HalfBlending(ByVal c1 As Long, ByVal c2 As Long) As Long
        '５０％ブレンディング
        '計算速度はアップするが 色合いは中濁色が生成される
        '中濁色：互いに連なった周波数が 一定間隔の倍数になっているもの
        HalfBlending = ((c1 \ 2) And &H7F7F7F) + ((c2 \ 2) And &H7F7F7F)
    End Function
    '******************************************************************************
    '*  component color宣言
    '******************************************************************************
    Declare Function GetDC Lib "user32" (ByVal hwnd As Integer) As Integer         '新規
    '******************************************************************************
    '* GetR,G,BValue
    '******************************************************************************
    Public Function GetRValue(ByVal col As Long) As Long
        'Red成分抽出
        GetRValue = col And &HFF
    End Function
    ''' <summary>
    ''' Colours are packed as &amp;H00BBGGRR with red in the low byte, so &amp;H123456 yields red
    ''' &amp;H56, green &amp;H34 and blue &amp;H12.
    ''' </summary>
    Public Function GetGValue(ByVal col As Long) As Long
        'Green成分抽出
        GetGValue = (col \ &H100) And &HFF
    End Function
    Public Function GetBValue(ByVal col As Long) As Long
        'Blue成分抽出
        GetBValue = (col \ &H10000) And &HFF
    End Function

    ''' <summary>
    ''' Mixes one channel linearly; the fractional result is rounded to a whole number when it is
    ''' stored in the Long result.
    ''' </summary>
    Public Function LuminosityBlending(ByVal l1 As Long, ByVal l2 As Long, ByVal alpha As Single) As Long
        '輝度値を用いたブレンディング
        LuminosityBlending = l1 * (1 - alpha) + l2 * alpha
    End Function
    '******************************************************************************
    '
    '   Decord.dll
    '
    '******************************************************************************
    Public frmValue As Short
    Public frmString As String
    Public lstindex As Short

    Public temp1 As Double
    Public temp2 As Double

    Public trd_DebugMess As String

    ''' <summary>
    ''' Maps a volume of 0 to 100 onto the range 0 down to -10000 along an exponential curve. w runs
    ''' from 1 at v = 0 to 0 at v = 100, and (30^w - 1) / 29 maps that back onto 0 to 1 with most of
    ''' the change near low volumes. For example, v = 50 gives (5.477 - 1) / 29, about 0.154, or
    ''' about -1544, while v = 100 gives 0 and v = 0 gives -10000.
    ''' </summary>
    Public Function VolChg(ByVal v As Integer) As Double
        Dim w As Double
        w = (100 - v) / 100
        w = (Math.Pow(30, w) - 1.0#) / 29.0#
        VolChg = w * -10000
    End Function
    '******************************************************************************
    Declare Sub expand Lib "ovdec.dll" (ByVal loadfile As String, ByVal writefile As String)

End Module
