''' <summary>
''' Settings dialog that loads the player's global OP_ option values into its controls, lets the
''' user edit them, and writes them back only when Button1 is pressed. Load copies each global into
''' a control and snapshots the values that change live (colours, movie and SE balance, the 32
''' search paths in tempSet_name), so Button2 can restore the balance and leave the rest untouched.
''' Apply then pushes changes into frmMain's list, menus, seek bar and timer, and rebuilds cache
''' folders. A TreeView picks one of seven pages through PageOpen, and the last page shown is stored
''' in frmSetPageNo on close so the next Load reopens it.
''' </summary>
Public Class frmSet

    ''' <summary>
    ''' フォームの前色 退避用
    ''' </summary>
    ''' <remarks></remarks>
    Dim temp_ForeColor As Color

    ''' <summary>
    ''' フォームの背景色 退避用
    ''' </summary>
    ''' <remarks></remarks>
    Dim temp_BackColor As Color

    ''' <summary>
    ''' 動画の音量退避用
    ''' </summary>
    ''' <remarks></remarks>
    Dim temp_mvbal As Integer

    ''' <summary>
    ''' SEの音量退避用
    ''' </summary>
    ''' <remarks></remarks>
    Dim temp_balance As Integer

    ''' <summary>
    ''' フォーム上で表示するタイトル 個別に指定する
    ''' </summary>
    ''' <remarks></remarks>
    Dim Titlename(7) As String

    ''' <summary>
    ''' 複数回同じページを開けないように指定する
    ''' </summary>
    ''' <remarks></remarks>
    Dim oldNumber As Integer = 999

    ''' <summary>
    ''' Runs for both the apply and the cancel close, so whichever page was open last is the one
    ''' Load reopens next time through frmSetPageNo.
    ''' </summary>
    Private Sub frmSet_FormClosing(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        ''終了時の設定画面位置を記録
        frmSetPageNo = oldNumber
    End Sub


    ''' <summary>
    ''' フォームLoad
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub frmSet_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Settings come from the shared OP_ globals; this form only reads them here and writes
        ' them back in Button1_Click.
        If OP_FormTopMost = 1 Then Me.TopMost = True
        ''フォントを合わせる
        Me.Font = New Font(OP_FontName, 9, FontStyle.Regular)
        ' The sample label uses the same 9 pt face, so the colour preview shows the font the main
        ' window will use.
        lblSample.Font = New Font(OP_FontName, 9, FontStyle.Regular)
        ''タイトル一覧
        Titlename(0) = "プレイヤー設定１"
        ' Indexes match PageOpen's page numbers and the tree node order. Index 7 gets a title, but
        ' PageOpen selects no tab for it.
        Titlename(1) = "プレイヤー設定２"
        Titlename(7) = "プレイヤー設定２"
        Titlename(2) = "リスト設定"
        Titlename(3) = "検索パス"
        Titlename(4) = "ＷＡＶＥ設定"
        Titlename(5) = "ＭＯＶＩＥ設定"
        Titlename(6) = "ＭＩＤＩ設定"

        'リストをクリア
        pathListBox1.Items.Clear()

        ''各コントロールを再設定
        If OP_LpCtSet = 100 Then
            ' A stored count of 100 is shown as the checkbox plus 99 in the spinner; Button1 turns
            ' a checked box back into 100.
            CheckBox10.Checked = True
            NumericUpDown1.Value = 99
        Else
            ' NumericUpDown throws if the value is outside its Minimum..Maximum, so the saved
            ' globals must stay within each control's range.
            NumericUpDown1.Value = OP_LpCtSet
        End If
        NumericUpDown2.Value = OP_Seek
        NumericUpDown9.Value = OP_Timer4int
        If OP_NoticeFlag = 1 Then CheckBox9.Checked = True
        Select Case OP_NoticeDisp
            Case 0
                RadioButton7.Checked = True
            Case 1
                RadioButton8.Checked = True
            Case 2
                RadioButton9.Checked = True
            Case 3
                RadioButton10.Checked = True
        End Select
        Dim OSVer As OperatingSystem
        OSVer = Environment.OSVersion
        ' VB's And binds tighter than Or, so this reads (NT family and major version 5 or later)
        ' or Unix. On other platforms the notice group is disabled and its checkbox cleared.
        If OSVer.Platform = PlatformID.Win32NT And OSVer.Version.Major >= 5 Or OSVer.Platform = PlatformID.Unix Then
            GroupBox7.Enabled = True
        Else
            GroupBox7.Enabled = False
            CheckBox9.Checked = False
        End If
        If OP_ErrWindow = 1 Then CheckBox11.Checked = True
        If OP_WinPosFlag = 1 Then CheckBox1.Checked = True
        If OP_OpenFlag = 1 Then CheckBox2.Checked = True
        If OP_DrvPathFlag = 1 Then CheckBox3.Checked = True
        If OP_MultiSelect = 1 Then CheckBox7.Checked = True
        Select Case OP_OggEng
            Case 0
                RadioButton1.Checked = True
            Case 1
                RadioButton2.Checked = True
        End Select
        ' Dir returns an empty string when the file is missing, so the second OGG engine can't be
        ' chosen unless ovdec.dll sits in FBP_PATH.
        If Dir(FBP_PATH & "\ovdec.dll") = "" Then RadioButton2.Enabled = False
        Select Case OP_MvWindow
            Case 0
                CheckBox8.Checked = False
            Case 1
                CheckBox8.Checked = True
        End Select
        'OP_ListSongNum
        Select Case OP_ListSongNum
            Case 0
                CheckBox4.Checked = False
            Case 1
                CheckBox4.Checked = True
        End Select
        Select Case OP_ListGridLine
            Case 0
                CheckBox5.Checked = False
            Case 1
                CheckBox5.Checked = True
        End Select
        PictureBox1.BackColor = OP_FntColor
        PictureBox2.BackColor = OP_BkColor
        ' The working colours live in temp_ForeColor and temp_BackColor until Apply; OP_FntColor
        ' and OP_BkColor are untouched while the dialog is open.
        temp_ForeColor = OP_FntColor
        temp_BackColor = OP_BkColor
        ColorSampleSet()
        ' Index 0 is the custom entry; the change event it raises reloads OP_FntColor and
        ' OP_BkColor, which match what was just copied.
        ComboBox1.SelectedIndex = 0
        lblFontName.Text = OP_FontName
        lblFontName.Font = New Font(lblFontName.Text, 9)
        If OP_SeekbarGrid = 1 Then CheckBox6.Checked = True
        If OP_SeekbarGradetion = 1 Then CheckBox14.Checked = True
        '新シークバー関連
        ComboBox3.Items.Clear()
        ' OP_SeekbarColor is stored as a position in this list, so the order must not change.
        ' Position 0 is the system highlight colour, which ComboBox3_DrawItem labels as the
        ' default.
        ComboBox3.Items.Add(SystemColors.Highlight) '(SeekbarColor)
        ComboBox3.Items.Add(Color.Red)
        ComboBox3.Items.Add(Color.Orange)
        ComboBox3.Items.Add(Color.Yellow)
        ComboBox3.Items.Add(Color.Green)
        ComboBox3.Items.Add(Color.Blue)
        ComboBox3.Items.Add(Color.Indigo)
        ComboBox3.Items.Add(Color.Purple)
        ComboBox3.Items.Add(Color.Gray)
        ComboBox3.Items.Add(Color.Black)
        ComboBox3.SelectedIndex = OP_SeekbarColor
        ''検索パスを登録する
        Dim cntNumber As Integer
        ' Each of the 32 search path slots is copied into tempSet_name, the working copy that the
        ' path buttons edit; PathName is overwritten from it only in Button1_Click.
        For cntNumber = 0 To 31
            pathListBox1.Items.Add(PathName(cntNumber))
            tempSet_name(cntNumber) = PathName(cntNumber)
        Next
        'キャッシュサイズの設定
        Select Case OP_Cache
            ' With the cache off, the read-from-cache option is greyed out, as
            ' CheckBox12_CheckedChanged also does when the box is toggled.
            Case 0
                CheckBox12.Checked = False
                CheckBox13.Enabled = False
            Case 1
                CheckBox12.Checked = True
        End Select
        NumericUpDown8.Value = OP_BufSize
        txtDecFolder.Text = OP_CacheDir
        Select Case OP_CacheRead
            Case 0
                CheckBox13.Checked = False
            Case 1
                CheckBox13.Checked = True
        End Select
        ' Both balance values are saved before TrackBar2 can change them live, so Button2 can put
        ' them back.
        temp_mvbal = OP_MvBalance
        temp_balance = frmMPLAY.MPLAY1.Balance
        TrackBar2.Value = OP_MvBalance

        ComboBox5.Items.Clear()
        ' OP_ListSelColor is an index into this list; the default of 4 used by Button8 is Blue.
        ComboBox5.Items.Add(Color.Red)
        ComboBox5.Items.Add(Color.Orange)
        ComboBox5.Items.Add(Color.Yellow)
        ComboBox5.Items.Add(Color.Green)
        ComboBox5.Items.Add(Color.Blue)
        ComboBox5.Items.Add(Color.Purple)
        ComboBox5.Items.Add(Color.White)
        ComboBox5.Items.Add(Color.Black)
        ComboBox5.SelectedIndex = OP_ListSelColor



        Select Case OP_MidiEng
            Case 0
                RadioButton3.Checked = True
            Case 1
                RadioButton4.Checked = True
        End Select

        ' The stored MIDI interval is a value (1, 2, 5, 10, 20 or 50) while the combo holds
        ' positions 0 to 5; any other stored value shows position 4, which Apply saves as 20.
        Select Case OP_MidiEngInt
            Case 1
                ComboBox2.SelectedIndex = 0
            Case 2
                ComboBox2.SelectedIndex = 1
            Case 5
                ComboBox2.SelectedIndex = 2
            Case 10
                ComboBox2.SelectedIndex = 3
            Case 20
                ComboBox2.SelectedIndex = 4
            Case 50
                ComboBox2.SelectedIndex = 5
            Case Else
                ComboBox2.SelectedIndex = 4
        End Select
        If VBMIDI_MasterVolumeFlag = 1 Then CheckBox15.Checked = True
        ' The page number from the last close picks both the tab and the tree node, so the node
        ' order must match PageOpen's numbering.
        PageOpen(frmSetPageNo)
        TreeView1.SelectedNode = TreeView1.Nodes.Item(frmSetPageNo)
        TreeView1.Focus()
    End Sub
    ''' <summary>
    ''' Apply: reads every control into its OP_ global, pushes the visible effects into frmMain, and
    ''' closes the form.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click

        Dim j As Boolean
        Dim i As Long
        j = True

        ''各コントロールから読み込み
        ''すでに読み込んであるのは比較用
        i = NumericUpDown1.Value
        ' The "infinite" checkbox overrides the spinner: for example, spinner 5 with the box
        ' checked stores 100.
        If CheckBox10.Checked = True Then i = 100
        OP_LpCtSet = i
        ' The loop label is refreshed after OP_LpCtSet is set, so it shows the new count.
        frmMain.lblLoopPrint()
        i = NumericUpDown2.Value
        OP_Seek = i
        i = NumericUpDown9.Value
        OP_Timer4int = i
        ' Interval is set first. The toggle below restarts a running timer only, and a stopped
        ' timer stays stopped.
        frmMain.Timer4.Interval = i

        ''変更をメインウィンドウに反映させる
        ''タイマーが動いたままだとエラー
        If frmMain.Timer4.Enabled = True Then
            frmMain.Timer4.Enabled = False
            frmMain.Timer4.Enabled = True
        End If
        ''位置情報
        If CheckBox1.Checked = True Then
            OP_WinPosFlag = 1
        Else
            OP_WinPosFlag = 0
        End If
        ''警告ウィンドウ抑制
        If CheckBox11.Checked = True Then
            OP_ErrWindow = 1
        Else
            OP_ErrWindow = 0
        End If
        If CheckBox9.Checked = True Then
            OP_NoticeFlag = 1
        Else
            OP_NoticeFlag = 0
        End If
        If RadioButton7.Checked = True Then OP_NoticeDisp = 0
        If RadioButton8.Checked = True Then OP_NoticeDisp = 1
        If RadioButton9.Checked = True Then OP_NoticeDisp = 2
        If RadioButton10.Checked = True Then OP_NoticeDisp = 3

        Dim OSVer As OperatingSystem
        OSVer = Environment.OSVersion
        ' Same platform test as Load; the Then branch is empty, and any other platform forces the
        ' notice flag off whatever the checkbox says.
        If OSVer.Platform = PlatformID.Win32NT And OSVer.Version.Major >= 5 Or OSVer.Platform = PlatformID.Unix Then
        Else
            OP_NoticeFlag = 0
        End If

        If CheckBox2.Checked = True Then
            OP_OpenFlag = 1
        Else
            OP_OpenFlag = 0
        End If

        If CheckBox3.Checked = True Then
            OP_DrvPathFlag = 1
        Else
            OP_DrvPathFlag = 0
        End If
        'OP_ListSongNum
        i = OP_ListSongNum
        If CheckBox4.Checked = True Then
            OP_ListSongNum = 1
        Else
            OP_ListSongNum = 0
        End If
        If i <> OP_ListSongNum Then
            i = 1
        Else
            i = 0
        End If
        ' Every list row is re-rendered only when the option changed and the list has songs. For
        ' example, SONGMAX = 2 renders rows 0, 1 and 2, then the current song again when SONGNO is
        ' not -1.
        If i = 1 And SONGMAX > -1 Then

            Dim j2 As Long
            For j2 = 0 To SONGMAX
                frmMain.ListRen(j2, False)
            Next
            If SONGNO <> -1 Then
                frmMain.ListRen(SONGNO, False)
            End If
        End If
        ' Multi-select and grid lines take effect on frmMain's list immediately, and the matching
        ' menu check mark is kept in step.
        If CheckBox7.Checked = True Then
            OP_MultiSelect = 1
            frmMain.ListView1.MultiSelect = True
            frmMain.MenuItem4.Checked = True
        Else
            OP_MultiSelect = 0
            frmMain.ListView1.MultiSelect = False
            frmMain.MenuItem4.Checked = False
        End If
        If CheckBox5.Checked = True Then
            OP_ListGridLine = 1
            frmMain.ListView1.GridLines = True
        Else
            OP_ListGridLine = 0
            frmMain.ListView1.GridLines = False
        End If
        ' The colours picked or chosen from presets are committed only here; closing with Button2
        ' leaves OP_FntColor and OP_BkColor as they were.
        OP_FntColor = temp_ForeColor
        OP_BkColor = temp_BackColor
        OP_FontName = lblFontName.Text
        If CheckBox6.Checked = True Then
            OP_SeekbarGrid = 1
        Else
            OP_SeekbarGrid = 0
            ' Turning the grid off clears the seek bar first, and the picSeekBarDraw and Refresh
            ' calls below then repaint it with the new colour and gradient settings.
            frmMain.picSeekBarClear()
        End If
        If CheckBox14.Checked = True Then
            OP_SeekbarGradetion = 1
        Else
            OP_SeekbarGradetion = 0
        End If
        OP_SeekbarColor = ComboBox3.SelectedIndex
        frmMain.picSeekBarDraw()
        frmMain.picSeekBar.Refresh()

        '検索パスを登録する
        For i = 0 To 31
            ' The edited working copy replaces the live search paths, slot for slot, including
            ' slots emptied by pathButtonDel.
            PathName(i) = tempSet_name(i)
        Next
        'キャッシュサイズの設定

        Select Case CheckBox12.Checked
            Case False
                OP_Cache = 0
                ' Disabling the cache initialises the cache data in the current folder.
                Buf_Init(OP_CacheDir)   '全キャッシュ情報を初期化
            Case True
                OP_Cache = 1
        End Select

        OP_BufSize = NumericUpDown8.Value

        ' Reading from the cache is only allowed with the cache on, so a disabled cache forces the
        ' read flag off even if its box was left checked.
        If OP_Cache = 0 Then CheckBox13.Checked = False
        Select Case CheckBox13.Checked
            Case False
                OP_CacheRead = 0
            Case True
                OP_CacheRead = 1
        End Select
        ' Changing the cache folder stops playback unless PlayerState is "STOP", then initialises
        ' the old folder before OP_CacheDir is replaced and the new one after. Swapping the steps
        ' would initialise the new folder twice and leave the old one alone.
        If OP_CacheDir <> txtDecFolder.Text Then
            If PlayerState <> "STOP" Then
                MsgBox("キャッシュデータを初期化するため、再生を停止します", MsgBoxStyle.ApplicationModal Or MsgBoxStyle.Exclamation)
                cmdStop()
            End If
            Buf_Init(OP_CacheDir)
            '古いキャッシュフォルダを削除

            OP_CacheDir = txtDecFolder.Text
            Buf_Init(OP_CacheDir)
            DebugWrite("CACHE PATH=" & OP_CacheDir, 0)
        End If
        OP_ListSelColor = ComboBox5.SelectedIndex


        If RadioButton1.Checked = True Then
            OP_OggEng = 0
            frmMain.MenuPlayOp3_1.Checked = False
        Else
            OP_OggEng = 1
            frmMain.MenuPlayOp3_1.Checked = True
        End If

        If CheckBox8.Checked = True Then
            OP_MvWindow = 1
            frmMain.MenuPlayOp1.Checked = True
        Else
            OP_MvWindow = 0
            frmMain.MenuPlayOp1.Checked = False
        End If
        OP_MvBalance = TrackBar2.Value
        ' If neither MIDI radio button is checked, OP_MidiEng keeps its old value.
        If RadioButton3.Checked = True Then
            OP_MidiEng = 0
            frmMain.MenuPlayOp2_1.Checked = False
        End If
        If RadioButton4.Checked = True Then
            OP_MidiEng = 1
            frmMain.MenuPlayOp2_1.Checked = True
        End If
        ' Reverse of the mapping in Load: positions 0 to 5 become 1, 2, 5, 10, 20 and 50. Any
        ' other index leaves OP_MidiEngInt unchanged.
        Select Case ComboBox2.SelectedIndex
            Case 0
                OP_MidiEngInt = 1
            Case 1
                OP_MidiEngInt = 2
            Case 2
                OP_MidiEngInt = 5
            Case 3
                OP_MidiEngInt = 10
            Case 4
                OP_MidiEngInt = 20
            Case 5
                OP_MidiEngInt = 50

        End Select
        ' Only a changed master-volume option calls MIDI_VolumeInit, with the flag's old value,
        ' before the flag is rewritten and VolumeSet reapplies volume. Otherwise the flag is just
        ' rewritten with the same value.
        If VBMIDI_MasterVolumeFlag <> If(CheckBox15.Checked, 1, 0) Then
            MIDI_VolumeInit(VBMIDI_MasterVolumeFlag)
            VBMIDI_MasterVolumeFlag = 0
            If CheckBox15.Checked = True Then
                VBMIDI_MasterVolumeFlag = 1
            End If
            Call VolumeSet(0)
        Else
            VBMIDI_MasterVolumeFlag = 0
            If CheckBox15.Checked = True Then
                VBMIDI_MasterVolumeFlag = 1
            End If
        End If


        ' Closing raises FormClosing, which stores the open page.
        Me.Close()
    End Sub

    ''' <summary>
    ''' Cancel: only the balance values, which TrackBar2_Scroll may have changed while the dialog
    ''' was open, need undoing; every other setting is written to the globals by Button1 alone.
    ''' </summary>
    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        '動画のSEのバランス値を元に戻す
        frmMPLAY.MPLAY1.Balance = temp_balance
        OP_MvBalance = temp_mvbal
        Call VolumeSet(0)
        Me.Close()
    End Sub

    Private Sub Button6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button6.Click
        ' The dialog starts on the current colour. Its result isn't checked, but a cancelled
        ' dialog leaves Color as set here, so the colour stays the same.
        ColorDialog1.Color = temp_ForeColor
        ColorDialog1.ShowDialog()
        temp_ForeColor = ColorDialog1.Color
        PictureBox1.BackColor = temp_ForeColor
        lblSample.ForeColor = temp_ForeColor
        ' The list only shows Custom Color: its change event would load the saved colours over the
        ' one just picked and a preset's other colour.
        RemoveHandler ComboBox1.SelectedIndexChanged, AddressOf ComboBox1_SelectedIndexChanged
        ComboBox1.SelectedIndex = 0
        AddHandler ComboBox1.SelectedIndexChanged, AddressOf ComboBox1_SelectedIndexChanged
        ColorSampleSet()
    End Sub


    Private Sub Button7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button7.Click
        ' Same steps as Button6 for the background colour, which also fills the sample label.
        ColorDialog1.Color = temp_BackColor
        ColorDialog1.ShowDialog()
        temp_BackColor = ColorDialog1.Color
        lblSample.BackColor = temp_BackColor
        PictureBox2.BackColor = temp_BackColor
        lblSample.BackColor = temp_BackColor
        RemoveHandler ComboBox1.SelectedIndexChanged, AddressOf ComboBox1_SelectedIndexChanged
        ComboBox1.SelectedIndex = 0
        AddHandler ComboBox1.SelectedIndexChanged, AddressOf ComboBox1_SelectedIndexChanged
        ColorSampleSet()
    End Sub

    ''' <summary>
    ''' Rows of the colour list are measured as 150 by 14 pixels for the owner-drawn items.
    ''' </summary>
    Private Sub ComboBox5_MeasureItem(ByVal sender As Object, ByVal e As System.Windows.Forms.MeasureItemEventArgs) Handles ComboBox5.MeasureItem
        'ComboBoxの項目の大きさを指定
        e.ItemWidth = 150
        e.ItemHeight = 14
    End Sub

    ''' <summary>
    ''' Owner-draws each colour row as a 32 by 9 swatch with a black border, followed by the
    ''' colour's name. An index of -1 means no item is being drawn, so the method returns.
    ''' </summary>
    Private Sub ComboBox5_DrawItem(ByVal sender As Object, ByVal e As System.Windows.Forms.DrawItemEventArgs) Handles ComboBox5.DrawItem
        If e.Index < 0 Then
            Return
        End If
        e.DrawBackground()

        Dim br As SolidBrush
        Dim pn As Pen
        Dim txtBrush As Brush

        'ComboBoxの描画するアイテムを取得
        Dim cmb As ComboBox = DirectCast(sender, ComboBox)
        ' Items are Color values, so the cast needs every item added to ComboBox5 to be a Color.
        Dim ForeC As Color = DirectCast(cmb.Items.Item(e.Index), Color)
        br = New SolidBrush(ForeC)
        pn = New Pen(Color.Black)

        e.Graphics.FillRectangle(br, New Rectangle(e.Bounds.X + 4, e.Bounds.Y + 2, 32, 9))
        e.Graphics.DrawRectangle(pn, New Rectangle(e.Bounds.X + 4, e.Bounds.Y + 2, 32, 9))

        If (e.State And DrawItemState.Selected) = DrawItemState.Selected Then
            'オプションが選択されている場合、フォーカスのある時の選択色で文字を描画
            txtBrush = SystemBrushes.HighlightText
        Else
            'オプションが選択されていない場合は、ウィンドウの色で文字を描画
            txtBrush = SystemBrushes.WindowText
        End If
        ' Draws the text between the brackets of Color.ToString. For "Color [Red]", "[" is at 7
        ' and "]" at 11, so Mid takes 3 characters from 8: "Red".
        e.Graphics.DrawString( _
            Mid(ForeC.ToString, InStr(ForeC.ToString, "[") + 1, _
        InStr(ForeC.ToString, "]") - InStr(ForeC.ToString, "[") - 1), _
            e.Font, txtBrush, e.Bounds.X + 40, e.Bounds.Y + 1)
        br.Dispose()
        pn.Dispose()
    End Sub
    ''' <summary>
    ''' Defaults are written to the controls only; nothing reaches the globals until Button1.
    ''' Controls not set here, such as the timer interval, grid line and song number boxes, keep
    ''' their current values.
    ''' </summary>
    Private Sub Button8_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button8.Click
        Dim C1 As Integer
        C1 = MsgBox("設定をデフォルトに戻しますか？", MsgBoxStyle.YesNo Or MsgBoxStyle.Exclamation)
        If C1 <> MsgBoxResult.Yes Then Return
        NumericUpDown1.Value = 1
        CheckBox10.Checked = False
        NumericUpDown2.Value = 5
        CheckBox9.Checked = False
        RadioButton10.Checked = True
        CheckBox1.Checked = False
        temp_ForeColor = Color.FromArgb(0, 255, 255)
        PictureBox1.BackColor = temp_ForeColor
        temp_BackColor = Color.FromArgb(0, 0, 0)
        PictureBox2.BackColor = temp_BackColor
        ColorSampleSet()
        lblFontName.Text = SystemFonts.IconTitleFont.FontFamily.Name
        CheckBox6.Checked = True
        CheckBox14.Checked = True
        ComboBox3.SelectedIndex = 0
        CheckBox7.Checked = True
        CheckBox2.Checked = False
        CheckBox3.Checked = False
        ComboBox5.SelectedIndex = 4
        NumericUpDown8.Value = 200
        CheckBox12.Checked = True
        CheckBox8.Checked = True

        pathListBox1.Items.Clear()     'リストの項目をクリア
        ' The list is rebuilt from tempSet_name after PathNameInit(1), so it shows whatever paths
        ' that call leaves in the working copy.
        PathNameInit(1)
        '検索パスを登録する
        For C1 = 0 To 31
            pathListBox1.Items.Add(tempSet_name(C1))
        Next
        ' Clearing the list also clears its selection, so the buttons that act on a selected row
        ' are disabled until a row is clicked again.
        pathButtonDel.Enabled = False
        pathPlusBtn.Enabled = False


        RadioButton3.Checked = True
        ComboBox2.SelectedIndex = 3
        MsgBox("設定をデフォルトのものに戻しました" & vbCr & "適用ボタンを押せば、設定が適用されます", MsgBoxStyle.OkOnly Or MsgBoxStyle.Information)
        Me.Refresh()

    End Sub


    ''' <summary>
    ''' Delete and browse need a selected row, so they are enabled only after the list is clicked.
    ''' </summary>
    Private Sub pathListBox1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles pathListBox1.Click
        pathButtonDel.Enabled = True
        pathPlusBtn.Enabled = True
    End Sub


    ''' <summary>
    ''' Moves the selected path up one slot by swapping it with the slot above in both tempSet_name
    ''' and the list, so the two stay aligned. For example, row 3 swaps with row 2 and the selection
    ''' follows to 2; row 0 and no selection return.
    ''' </summary>
    Private Sub pathButtonUp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles pathButtonUp.Click
        Dim temp As String
        Dim Number As Integer
        Number = pathListBox1.SelectedIndex
        If Number = -1 Then
            Return
        End If
        If Number = 0 Then
            Return
        End If

        temp = tempSet_name(Number - 1)
        tempSet_name(Number - 1) = tempSet_name(Number)
        pathListBox1.Items.Item(Number - 1) = tempSet_name(Number - 1)

        tempSet_name(Number) = temp
        pathListBox1.Items.Item(Number) = tempSet_name(Number)

        pathListBox1.SelectedIndex = Number - 1
    End Sub

    ''' <summary>
    ''' Mirror of pathButtonUp_Click. The last row (31 of 32) can't move down, and the selection
    ''' follows the moved path.
    ''' </summary>
    Private Sub pathButtonDown_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles pathButtonDown.Click
        Dim temp As String
        Dim Number As Integer
        Number = pathListBox1.SelectedIndex
        If Number = -1 Then
            Return
        End If
        If Number >= pathListBox1.Items.Count - 1 Then
            Return
        End If

        temp = tempSet_name(Number + 1)
        tempSet_name(Number + 1) = tempSet_name(Number)
        pathListBox1.Items.Item(Number + 1) = tempSet_name(Number + 1)

        tempSet_name(Number) = temp
        pathListBox1.Items.Item(Number) = tempSet_name(Number)

        pathListBox1.SelectedIndex = Number + 1
    End Sub

    Private Sub pathButtonDel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles pathButtonDel.Click
        Dim i As Integer
        Dim Number As Integer
        i = MsgBox("指定したパスをリストから削除します", MsgBoxStyle.OkCancel Or MsgBoxStyle.Exclamation)
        ' Only OK goes on. The slot is emptied rather than removed, which
        ' keeps 32 slots and the row-to-index alignment.
        If i <> MsgBoxResult.Ok Then Return

        Number = pathListBox1.SelectedIndex
        tempSet_name(Number) = ""
        pathListBox1.Items.Item(Number) = tempSet_name(Number)
    End Sub

    ''' <summary>
    ''' Only an explicit No cancels. Playback is stopped first when running, then the current cache
    ''' folder's data is initialised.
    ''' </summary>
    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        Dim C1 As Integer
        C1 = MsgBox("展開用フォルダ内にあるキャッシュデータを削除します", MsgBoxStyle.YesNo Or MsgBoxStyle.Exclamation)
        Select Case C1
            Case MsgBoxResult.No
                Return
        End Select
        If PlayerState <> "STOP" Then
            MsgBox("キャッシュデータを初期化するため、再生を停止します", MsgBoxStyle.ApplicationModal Or MsgBoxStyle.Exclamation)
            cmdStop()
        End If
        Buf_Init(OP_CacheDir)
    End Sub

    ''' <summary>
    ''' Index 0 restores the saved colours; 1 to 8 are light text on black and 9 to 16 are black
    ''' text on a light background. Only the working colours change; Apply commits them.
    ''' </summary>
    Private Sub ComboBox1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox1.SelectedIndexChanged
        Select Case ComboBox1.SelectedIndex
            Case 0
                temp_ForeColor = OP_FntColor
                temp_BackColor = OP_BkColor
            Case 1
                temp_ForeColor = Color.Aqua
                temp_BackColor = Color.Black
            Case 2
                temp_ForeColor = Color.FromArgb(255, 255, 128)
                temp_BackColor = Color.Black
            Case 3
                temp_ForeColor = Color.FromArgb(255, 192, 192)
                temp_BackColor = Color.Black
            Case 4
                temp_ForeColor = Color.FromArgb(192, 255, 192)
                temp_BackColor = Color.Black
            Case 5
                temp_ForeColor = Color.FromArgb(192, 192, 255)
                temp_BackColor = Color.Black
            Case 6
                temp_ForeColor = Color.FromArgb(255, 192, 255)
                temp_BackColor = Color.Black
            Case 7
                temp_ForeColor = Color.FromArgb(255, 192, 128)
                temp_BackColor = Color.Black
            Case 8
                temp_ForeColor = Color.White
                temp_BackColor = Color.Black
            Case 9
                temp_ForeColor = Color.Black
                temp_BackColor = Color.FromArgb(192, 255, 255)
            Case 10
                temp_ForeColor = Color.Black
                temp_BackColor = Color.FromArgb(255, 255, 128)
            Case 11
                temp_ForeColor = Color.Black
                temp_BackColor = Color.FromArgb(255, 192, 192)
            Case 12
                temp_ForeColor = Color.Black
                temp_BackColor = Color.FromArgb(192, 255, 192)
            Case 13
                temp_ForeColor = Color.Black
                temp_BackColor = Color.FromArgb(192, 192, 255)
            Case 14
                temp_ForeColor = Color.Black
                temp_BackColor = Color.FromArgb(255, 192, 255)
            Case 15
                temp_ForeColor = Color.Black
                temp_BackColor = Color.FromArgb(255, 192, 128)
            Case 16
                temp_ForeColor = Color.Black
                temp_BackColor = Color.White
        End Select
        PictureBox1.BackColor = temp_ForeColor
        PictureBox2.BackColor = temp_BackColor
        ColorSampleSet()
    End Sub
    ''' <summary>
    ''' Paints the preview: lblSample in the chosen colours, lblSample2 with the colours swapped,
    ''' and lblSample3 with text in the background colour on a translucent tint of the text colour.
    ''' </summary>
    Private Sub ColorSampleSet()
        '設定画面のディスプレイサンプルを更新する
        pnlDispColor.BackColor = temp_BackColor
        lblSample.ForeColor = temp_ForeColor
        lblSample.BackColor = temp_BackColor
        lblSample2.ForeColor = temp_BackColor
        lblSample2.BackColor = temp_ForeColor
        lblSample3.ForeColor = temp_BackColor
        Dim tempcolor As Color
        ' Both colours are opaque, so comparing ToArgb compares RGB. Aqua text on black gives
        ' alpha &H70 for the tint; dark text on a light background gives the fainter &H18.
        If temp_ForeColor.ToArgb > temp_BackColor.ToArgb Then
            tempcolor = Color.FromArgb(&H70, temp_ForeColor)
        Else
            tempcolor = Color.FromArgb(&H18, temp_ForeColor)
        End If
        lblSample3.BackColor = tempcolor
    End Sub

    ''' <summary>
    ''' Balance is applied live while dragging, which is why Load saved the old values for Button2.
    ''' </summary>
    Private Sub TrackBar2_Scroll(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TrackBar2.Scroll
        OP_MvBalance = TrackBar2.Value
        Call VolumeSet(0)
    End Sub

    ''' <summary>
    ''' Browses for a folder for the selected search path slot, starting from that path or FBP_PATH
    ''' when the slot is empty, and writes the choice to both the list row and tempSet_name.
    ''' </summary>
    Private Sub pathFolderList_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles pathPlusBtn.Click
        FolderBrowserDialog1.Description = "ディレクトリを選んでください"
        'ダイアログのRootフォルダを設定する
        '※RootFolder プロパティを設定するとShowNewFolderButtonは正しく設定されない。
        Dim cmpstr As String = ""
        cmpstr = pathListBox1.Items.Item(pathListBox1.SelectedIndex)
        If cmpstr = "" Then cmpstr = FBP_PATH
        FolderBrowserDialog1.RootFolder = System.Environment.SpecialFolder.Desktop
        'ダイアログのデフォルトフォルダを設定する
        FolderBrowserDialog1.SelectedPath = cmpstr
        '「新しいフォルダ」ボタンを表示しない
        FolderBrowserDialog1.ShowNewFolderButton = False
        'ダイアログを表示する
        If FolderBrowserDialog1.ShowDialog() = DialogResult.Cancel Then Exit Sub
        '選択されたパスを取得する
        Dim myPath As String = FolderBrowserDialog1.SelectedPath
        If myPath = "" Then Exit Sub '選んだ場所にフォルダがない場合は抜ける
        pathListBox1.Items.Item(pathListBox1.SelectedIndex) = myPath
        tempSet_name(pathListBox1.SelectedIndex) = myPath
    End Sub

    ''' <summary>
    ''' Size is locked to 9 pt because the form always builds fonts at 9 pt, and only the font's
    ''' name is kept.
    ''' </summary>
    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button4.Click
        FontDialog1.Font = New Font(lblFontName.Text, 9)
        FontDialog1.MaxSize = 9
        FontDialog1.MinSize = 9
        FontDialog1.FontMustExist = True
        FontDialog1.AllowVerticalFonts = False
        FontDialog1.ShowColor = False
        FontDialog1.ShowEffects = False
        FontDialog1.FixedPitchOnly = False
        FontDialog1.AllowVectorFonts = True
        If FontDialog1.ShowDialog() = DialogResult.Cancel Then Exit Sub
        lblFontName.Text = FontDialog1.Font.Name
        lblFontName.Font = New Font(lblFontName.Text, 9)
    End Sub

    ''' <summary>
    ''' Starts at the current cache folder or WinTempPATH when empty. Only the text box changes
    ''' here; Button1 compares it with OP_CacheDir and moves the cache.
    ''' </summary>
    Private Sub Button5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button5.Click
        FolderBrowserDialog1.Description = "展開用フォルダを指定して下さい"
        'ダイアログのRootフォルダを設定する
        '※RootFolder プロパティを設定するとShowNewFolderButtonは正しく設定されない。
        Dim cmpstr As String = txtDecFolder.Text
        If cmpstr = "" Then cmpstr = WinTempPATH
        FolderBrowserDialog1.RootFolder = System.Environment.SpecialFolder.Desktop
        'ダイアログのデフォルトフォルダを設定する
        FolderBrowserDialog1.SelectedPath = cmpstr
        '「新しいフォルダ」ボタンを表示する
        FolderBrowserDialog1.ShowNewFolderButton = True
        'ダイアログを表示する
        If FolderBrowserDialog1.ShowDialog() = DialogResult.Cancel Then Exit Sub
        '選択されたパスを取得する
        Dim myPath As String = FolderBrowserDialog1.SelectedPath
        If myPath = "" Then Exit Sub '選んだ場所にフォルダがない場合は抜ける
        txtDecFolder.Text = myPath
    End Sub


    ''' <summary>
    ''' Enter opens the selected node's page even if it is already open, unlike a mouse click.
    ''' </summary>
    Private Sub TreeView1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TreeView1.KeyDown
        If e.KeyCode = Keys.Enter Then

            PageOpen(TreeView1.SelectedNode.Index)

        End If
    End Sub

    Private Sub TreeView1_NodeMouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeNodeMouseClickEventArgs) Handles TreeView1.NodeMouseClick
        Dim clkNum As Integer
        clkNum = e.Node.Index
        ' Clicking the node of the page already shown does nothing.
        If oldNumber = clkNum Then Return
        PageOpen(clkNum)
    End Sub

    ''' <summary>
    ''' Shows the page for a node index: sets its title, selects the matching tab for 0 to 6, and
    ''' records the number so clicks on the same node are ignored and FormClosing can save it.
    ''' </summary>
    Private Sub PageOpen(ByVal Number As Integer)

        lblPageTitle.Text = Titlename(Number)

        Select Case Number
            Case 0
                TabControl1.SelectedTab = TabPage1
            Case 1
                TabControl1.SelectedTab = TabPage2
            Case 2
                TabControl1.SelectedTab = TabPage3
            Case 3
                TabControl1.SelectedTab = TabPage4
            Case 4
                TabControl1.SelectedTab = TabPage5
            Case 5
                TabControl1.SelectedTab = TabPage6
            Case 6
                TabControl1.SelectedTab = TabPage7
        End Select
        oldNumber = Number
    End Sub


    ''' <summary>
    ''' Same drawing as ComboBox5_DrawItem, except the system highlight entry is labelled "Default
    ''' (Highlight)" through its ToString text "Color [Highlight]".
    ''' </summary>
    Private Sub ComboBox3_DrawItem(ByVal sender As Object, ByVal e As System.Windows.Forms.DrawItemEventArgs) Handles ComboBox3.DrawItem
        If e.Index < 0 Then
            Return
        End If
        e.DrawBackground()

        Dim br As SolidBrush
        Dim pn As Pen
        Dim txtBrush As Brush

        'ComboBoxの描画するアイテムを取得
        Dim cmb As ComboBox = DirectCast(sender, ComboBox)
        Dim ForeC As Color = DirectCast(cmb.Items.Item(e.Index), Color)
        br = New SolidBrush(ForeC)
        pn = New Pen(Color.Black)

        e.Graphics.FillRectangle(br, New Rectangle(e.Bounds.X + 4, e.Bounds.Y + 2, 32, 9))
        e.Graphics.DrawRectangle(pn, New Rectangle(e.Bounds.X + 4, e.Bounds.Y + 2, 32, 9))

        If (e.State And DrawItemState.Selected) = DrawItemState.Selected Then
            'オプションが選択されている場合、フォーカスのある時の選択色で文字を描画
            txtBrush = SystemBrushes.HighlightText
        Else
            'オプションが選択されていない場合は、ウィンドウの色で文字を描画
            txtBrush = SystemBrushes.WindowText
        End If
        Dim txt As String
        txt = ForeC.ToString
        If txt = "Color [Highlight]" Then
            txt = "Color [Default (Highlight)]"
        End If

        e.Graphics.DrawString( _
            Mid(txt, InStr(txt, "[") + 1, _
        InStr(txt, "]") - InStr(txt, "[") - 1), _
            e.Font, txtBrush, e.Bounds.X + 40, e.Bounds.Y + 1)
        br.Dispose()
        pn.Dispose()
    End Sub

    ''' <summary>
    ''' Keeps the read-from-cache option usable only while the cache itself is enabled, matching the
    ''' rule Button1 enforces on apply.
    ''' </summary>
    Private Sub CheckBox12_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox12.CheckedChanged
        If CheckBox12.Checked = True Then
            '使用する
            CheckBox13.Enabled = True
        Else
            '使用しない
            CheckBox13.Enabled = False
        End If

    End Sub
End Class
