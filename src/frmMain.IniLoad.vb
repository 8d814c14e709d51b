' Loads the player's saved settings from FBPLAY.INI in the current directory. It reads a header
' line, then `key=value` lines, and applies each value to shared OP_ option fields, menu check
' marks and controls on this form, frmMain2 and frmMPLAY. Keys are matched after they are folded
' to narrow lowercase. Numeric values are first clamped to -9999..30000 and then to a range for
' each key. Keys are applied in file order, so "winpos" must come before "x" and "y" for the saved
' position to take effect. After parsing, FormChenge and FormAdjust run so the form reflects the
' loaded values.
Imports System.IO

Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

#Region "INIロード&セーブ"
    ''' <summary>
    ''' Entry point for settings load; with no file it only checks MenuOption3 (the mode 1 item) and
    ''' skips FormChenge and FormAdjust, so every other setting keeps the value it had before the
    ''' call.
    ''' </summary>
    Public Sub INILoad()
        Dim fNum As Integer
        Dim fData As String

        ' Starts empty so the header test below fails if the first Input reads nothing.
        fData = ""

        'ファイル存在確認
        If Not File.Exists("FBPLAY.INI") Then
            'ファイルが無いならリターン
            MenuOption3.Checked = True
            Exit Sub
        End If

        'INIファイルのデータ読み出し
        On Error Resume Next
        ' FreeFile gives an unused file number; the same number is used for every Input and for
        ' FileClose.
        fNum = FreeFile()
        FileOpen(fNum, "FBPLAY.INI", OpenMode.Input, OpenAccess.Read)
        Input(fNum, fData)

        ' Settings are parsed only when the first field equals this exact header; any other header
        ' skips every key but still reaches FileClose, FormChenge and FormAdjust.
        If fData = "#FBPLAY2用設定ファイル070410" Then
            Do While EOF(1) = False
                Dim dblVal As Double
                Dim pos As Integer
                Dim pname As String

                Input(fNum, fData)
                ' InStr returns 0 when there is no '=', and the `If pos` test treats 0 as False,
                ' so such lines are ignored.
                pos = InStr(1, fData, "=")
                If pos Then
                    ' Only the key is normalised: full-width or mixed-case letters become narrow
                    ' lowercase, so "ＰｌａｙＭｏｄｅ" and "PlayMode" both match "playmode"; the value
                    ' text is left as written.
                    pname = StrConv(Mid(fData, 1, pos - 1), VbStrConv.Narrow Or VbStrConv.Lowercase)
                    ' Val reads the leading number of the value text and yields 0 for non-numeric
                    ' text, so "volume=abc" sets volume 0.
                    dblVal = Val(Mid(fData, pos + 1))
                    ' This general clamp applies before each key's own range, so x=-20000 becomes
                    ' -9999 and y=50000 becomes 30000.
                    If dblVal < -9999 Then dblVal = -9999
                    If dblVal > 30000 Then dblVal = 30000
                    Select Case pname
                        Case "playmode"
                            If dblVal < 0 Then dblVal = 0
                            If dblVal > 3 Then dblVal = 3
                            LOOP_MODE = dblVal
                            ' MenuOption3 is cleared first because the missing-file path checks
                            ' it; the Case below then checks only the item for the loaded mode
                            ' (0→Option2, 1→Option3, 2→Option4, 3→Option5).
                            MenuOption3.Checked = False
                            Select Case LOOP_MODE
                                Case 0
                                    MenuOption2.Checked = True
                                Case 1
                                    MenuOption3.Checked = True
                                Case 2
                                    MenuOption4.Checked = True
                                Case 3
                                    MenuOption5.Checked = True
                            End Select
                            ' Redraws the mode mark with the current dmFlag after LOOP_MODE
                            ' changes.
                            DisplayMark(dmFlag)
                        Case "modestop"
                            If dblVal < 0 Then dblVal = 0
                            If dblVal > 1 Then dblVal = 1
                            OP_ModeStop = dblVal
                            ' Only a value of 1 checks the menu item; 0 leaves its check mark as
                            ' it already is, and the same holds for the other keys that set a
                            ' check only on 1.
                            If dblVal = 1 Then
                                MenuSubOption1.Checked = True
                            End If
                        Case "modeloop"
                            If dblVal < 0 Then dblVal = 0
                            If dblVal > 1 Then dblVal = 1
                            OP_ModeLoop = dblVal
                            If dblVal = 1 Then
                                MenuSubOption2.Checked = True
                            End If
                        Case "loop_count"
                            If dblVal < 1 Then dblVal = 1
                            If dblVal > 100 Then dblVal = 100
                            OP_LpCtSet = dblVal
                        Case "balance"
                            If dblVal < -5 Then dblVal = -5
                            If dblVal > 5 Then dblVal = 5
                            ' The -5..5 setting is scaled by 200 for the player control, so
                            ' balance=3 gives 600 and balance=-5 gives -1000.
                            frmMPLAY.MPLAY1.Balance = dblVal * 200
                        Case "seek"
                            If dblVal < 1 Then dblVal = 1
                            If dblVal > 99 Then dblVal = 99
                            OP_Seek = dblVal
                        Case "formheight"
                            If dblVal < 1 Then dblVal = 1
                            If dblVal > 9999 Then dblVal = 9999
                            Me.Height = dblVal
                        Case "listtool"
                            ' Only 1 hides the tool strip and clears both menu checks; any other
                            ' value leaves them untouched.
                            If dblVal = 1 Then
                                ToolStrip1.Visible = False
                                MenuForm5.Checked = False                      '<--- 2007/4/5変更
                                MenuVisual2.Checked = False                      '<--- 2007/4/5変更
                            End If
                        Case "listview"
                            ' Same rule as "listtool": only 1 hides the list view.
                            If dblVal = 1 Then
                                ListView1.Visible = False
                                MenuForm4.Checked = False
                                MenuVisual1.Checked = False                      '<--- 2007/4/5変更
                            End If
                        Case "listviewheight"
                            If dblVal < 0 Then dblVal = 0
                            If dblVal > 9999 Then dblVal = 9999
                            ListView1.Height = dblVal
                        Case "listopen"
                            If dblVal < 0 Then dblVal = 0
                            If dblVal > 1 Then dblVal = 1
                            OP_OpenList = dblVal
                        Case "winpos"
                            If dblVal < 0 Then dblVal = 0
                            If dblVal > 1 Then dblVal = 1
                            OP_WinPosFlag = dblVal
                        Case "dispflag"
                            If dblVal < 0 Then dblVal = 0
                            If dblVal > 1 Then dblVal = 1
                            OP_DispFlag = dblVal
                            If dblVal = 1 Then
                                MenuOption7.Checked = True
                            End If
                        Case "seekbarcolor"
                            If dblVal < 0 Then dblVal = 0
                            If dblVal > 9 Then dblVal = 9
                            OP_SeekbarColor = dblVal
                        Case "seekbargrid"
                            If dblVal < 0 Then dblVal = 0
                            If dblVal > 1 Then dblVal = 1
                            OP_SeekbarGrid = dblVal
                        Case "seekbargrade"
                            If dblVal < 0 Then dblVal = 0
                            If dblVal > 1 Then dblVal = 1
                            OP_SeekbarGradetion = dblVal
                        Case "errwindow"
                            If dblVal < 0 Then dblVal = 0
                            If dblVal > 1 Then dblVal = 1
                            OP_ErrWindow = dblVal
                        Case "x"
                            ' Position is applied only if "winpos=1" was already read earlier in
                            ' the file; a later "winpos" line does not go back and move the form.
                            If OP_WinPosFlag = 1 Then Me.Left = dblVal
                        Case "y"
                            If OP_WinPosFlag = 1 Then Me.Top = dblVal
                        Case "timeflag"
                            If dblVal < 0 Then dblVal = 0
                            If dblVal > 2 Then dblVal = 2
                            OP_timeFlag = dblVal           '<--- 2007/04/05変更
                        Case "volume"
                            If dblVal < 0 Then dblVal = 0
                            If dblVal > 100 Then dblVal = 100
                            ' The main form and frmMain2 get the same volume so their two sliders
                            ' agree.
                            HScrollBar1.Value = dblVal
                            frmMain2.HScrollBar1.Value = dblVal
                        Case "mvbalance"
                            If dblVal < -100 Then dblVal = -100
                            If dblVal > 100 Then dblVal = 100            '<--- 2007/4/5変更
                            OP_MvBalance = dblVal
                        Case "timer4int"
                            If dblVal < 1000 Then dblVal = 1000          '<--- 2007/4/5変更
                            If dblVal > 30000 Then dblVal = 30000        '<--- 2007/4/5変更
                            OP_Timer4int = dblVal                     '<--- 2007/4/5変更
                        Case "wavebuffersize"
                            If dblVal < 100 Then dblVal = 100
                            If dblVal > 2000 Then dblVal = 2000
                            OP_BufSize = dblVal
                        Case "cache"
                            If dblVal < 0 Then dblVal = 0
                            If dblVal > 1 Then dblVal = 1
                            OP_Cache = dblVal
                        Case "cacheread"
                            If dblVal < 0 Then dblVal = 0
                            If dblVal > 1 Then dblVal = 1
                            OP_CacheRead = dblVal
                        Case "topmost"
                            ' Only 1 makes both this form and frmMain2 stay on top and checks the
                            ' three related menu items.
                            If dblVal = 1 Then
                                Me.TopMost = True
                                OP_FormTopMost = 1
                                MenuVisual8.Checked = True
                                MenuForm6.Checked = True
                                frmMain2.MenuContext3.Checked = True
                                frmMain2.TopMost = True
                            End If
                        Case "openplay"
                            If dblVal < 0 Then dblVal = 0
                            If dblVal > 1 Then dblVal = 1
                            OP_OpenPlay = dblVal
                            If OP_OpenPlay = 0 Then
                                MenuOpen4.Checked = False            '<--- 2007/4/5 変更
                            End If
                        Case "drvpathflag"
                            If dblVal < 0 Then dblVal = 0
                            If dblVal > 1 Then dblVal = 1
                            OP_DrvPathFlag = dblVal
                        Case "openflag"
                            If dblVal < 0 Then dblVal = 0
                            If dblVal > 1 Then dblVal = 1
                            OP_OpenFlag = dblVal
                        Case "mvwindow"
                            If dblVal < 0 Then dblVal = 0
                            If dblVal > 1 Then dblVal = 1
                            OP_MvWindow = dblVal
                            If OP_MvWindow = 0 Then
                                MenuPlayOp1.Checked = False      '<--- 2007/4/5 変更
                            End If
                        Case "multiselect"
                            If dblVal < 0 Then dblVal = 0
                            If dblVal > 1 Then dblVal = 1
                            OP_MultiSelect = dblVal
                            ' Unlike most flags, both 0 and 1 are applied here, so the list view
                            ' and MenuItem4 always end up matching OP_MultiSelect.
                            Select Case dblVal
                                Case 0
                                    ListView1.MultiSelect = False
                                    MenuItem4.Checked = False
                                Case 1
                                    ListView1.MultiSelect = True
                                    MenuItem4.Checked = True
                            End Select
                        Case "listgridline"
                            If dblVal < 0 Then dblVal = 0
                            If dblVal > 1 Then dblVal = 1
                            OP_ListGridLine = dblVal
                            If dblVal = 1 Then
                                ListView1.GridLines = True
                            End If
                        Case "listselected_color"
                            If dblVal < 0 Then dblVal = 0
                            If dblVal > 7 Then dblVal = 7
                            OP_ListSelColor = dblVal
                        Case "oggeng"
                            If dblVal < 0 Then dblVal = 0
                            If dblVal > 1 Then dblVal = 1
                            OP_OggEng = dblVal
                            If OP_OggEng = 1 Then
                                MenuPlayOp3_1.Checked = True
                            End If
                        Case "midieng"
                            If dblVal < 0 Then dblVal = 0
                            If dblVal > 1 Then dblVal = 1
                            OP_MidiEng = dblVal
                            If OP_MidiEng = 1 Then
                                MenuPlayOp2_1.Checked = True
                            End If
                        Case "midiint"
                            ' Only the listed step values are accepted; anything else, e.g. 3 or
                            ' 0, falls back to 1.
                            Select Case dblVal
                                Case 1, 2, 5, 10, 20, 50
                                    OP_MidiEngInt = dblVal
                                Case Else
                                    OP_MidiEngInt = 1
                            End Select
                        Case "midi_gmtogs"
                            If dblVal < 0 Then dblVal = 0
                            If dblVal > 1 Then dblVal = 1
                            VBMIDI_GMtoGS = dblVal
                            If VBMIDI_GMtoGS = 1 Then
                                MenuPlayBank254.Checked = True
                            End If
                        Case "midi_mastervolume"
                            If dblVal < 0 Then dblVal = 0
                            If dblVal > 1 Then dblVal = 1
                            VBMIDI_MasterVolumeFlag = dblVal
                        Case "lastdir"
                            ' Path values take the raw text after '=' rather than dblVal, so the
                            ' numeric clamps do not touch them.
                            LastDir = Mid(fData, pos + 1)
                        Case "listviewerdir"
                            ListViewerDir = Mid(fData, pos + 1)
                        Case "listsongnum"
                            If dblVal < 0 Then dblVal = 0
                            If dblVal > 1 Then dblVal = 1
                            OP_ListSongNum = dblVal
                        Case "fontcolor"
                            ' The colour is re-parsed from the raw text, so the -9999..30000 clamp
                            ' does not apply; the number is taken as a packed ARGB value for
                            ' Color.FromArgb.
                            OP_FntColor = Color.FromArgb(Val(Mid(fData, pos + 1)))
                        Case "backcolor"
                            OP_BkColor = Color.FromArgb(Val(Mid(fData, pos + 1)))
                        Case "font"
                            OP_FontName = Mid(fData, pos + 1)
                        Case "notice"
                            If dblVal < 0 Then dblVal = 0
                            If dblVal > 1 Then dblVal = 1
                            OP_NoticeFlag = dblVal
                        Case "notice_xy"
                            ' A negative value becomes 3, the same as a value above 3.
                            If dblVal < 0 Then dblVal = 3
                            If dblVal > 3 Then dblVal = 3
                            OP_NoticeDisp = dblVal
                        Case "dirpath"
                            ' Slot 32 holds the unprocessed remainder of the ';'-separated list;
                            ' each pass stores one entry from StrColGet in slots 0..31 and keeps
                            ' the rest via StrColCut. The loop stops when the remainder is empty
                            ' or after 32 entries.
                            PathName(32) = Mid(fData, pos + 1)
                            dblVal = 0
                            Do While dblVal <= 31
                                If PathName(32) = "" Then Exit Do
                                PathName(dblVal) = StrColGet(PathName(32), ";")
                                PathName(32) = StrColCut(PathName(32), ";")
                                dblVal = dblVal + 1
                            Loop
                        Case "listcolum"
                            ' dblVal is reused as the column index 0..4, so exactly five entries
                            ' are read whether or not the text holds that many.
                            dblVal = 0
                            Dim s As String
                            Dim w As String
                            s = Mid(fData, pos + 1)
                            Do While dblVal <= 4
                                w = StrColGet(s, ";")
                                s = StrColCut(s, ";")
                                ' A lowercase 'y' as the first character marks the column as
                                ' shown; the value is not lowercased, so "Y120" counts as hidden.
                                Select Case Mid(w, 1, 1)
                                    Case "y"
                                        OP_ListColum(dblVal).FLAG = True
                                    Case Else
                                        OP_ListColum(dblVal).FLAG = False
                                End Select

                                w = Mid(w, 2)
                                ' After the flag character the rest is the width, so "y120" gives
                                ' a shown column 120 wide; a negative width such as "n-5" is
                                ' replaced by 1.
                                If Val(w) < 0 Then w = "1"
                                OP_ListColum(dblVal).WIDTH = Val(w)
                                dblVal = dblVal + 1
                            Loop
                            ' Column 0 is forced visible whatever the file says.
                            OP_ListColum(0).FLAG = True
                        Case "listcolumlng"                          '<--- 2007/4/5変更
                            If dblVal < 0 Then dblVal = 0
                            If dblVal > 1 Then dblVal = 1
                            OP_ListColumLng = dblVal
                        Case "decdir"
                            OP_CacheDir = Mid(fData, pos + 1)
                            ' The trailing backslash is removed before Dir checks that the folder
                            ' exists, e.g. "C:\cache\" becomes "C:\cache".
                            If VBRight(OP_CacheDir, 1) = "\" Then
                                OP_CacheDir = Mid(OP_CacheDir, 1, Len(OP_CacheDir) - 1)
                            End If
                            ' When Dir finds nothing the temp folder is used instead.
                            If Dir(OP_CacheDir, vbDirectory) = "" Then
                                OP_CacheDir = Path.GetTempPath()
                            End If
                            ' Strips the trailing separator again because GetTempPath returns a
                            ' path ending in one, so OP_CacheDir is kept without a trailing
                            ' backslash either way.
                            If VBRight(OP_CacheDir, 1) = "\" Then
                                OP_CacheDir = Mid(OP_CacheDir, 1, Len(OP_CacheDir) - 1)
                            End If
                    End Select
                    ' Checked after the Select, so a "pass" line sets OP_DEBUG to 1 only when its
                    ' value begins with the five letters D, E, B, U, G; case matters here because
                    ' only the key was lowercased.
                    If pname = "pass" Then
                        If Mid(fData, pos + 1, 1) = "D" And _
                           Mid(fData, pos + 2, 1) = "E" And _
                           Mid(fData, pos + 3, 1) = "B" And _
                           Mid(fData, pos + 4, 1) = "U" And _
                           Mid(fData, pos + 5, 1) = "G" Then
                            OP_DEBUG = 1
                        End If
                    End If


                End If
            Loop
        End If

        ' Closes the number from FreeFile on both the parsed and the header-mismatch paths.
        FileClose(fNum)

        'フォームの設定を変更する
        FormChenge()
        ' FormChenge and FormAdjust run after every loaded value is in place, so they see the
        ' final sizes, visibility and options.
        FormAdjust()

    End Sub


#End Region

End Class
