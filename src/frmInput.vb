' Edits one entry of the song list, SONGDATA(LST_EDITNO). On load, the entry fills the controls.
' OK runs SetData, which checks the input, writes the entry back and sets frmMPLAY.MPLAY1's play
' count and selection. The type chosen in ComboBox1 becomes the string key cmb1Sel, which SetData,
' Combo1Set and btnLoopGet_Click all branch on, so it must be set before any of them run.
' Combo1Set and ComboBox2_SelectedIndexChanged enable the fields that fit the type and loop mode.
' The outcome goes back through the shared frmValue (255 for OK, 0 for Cancel) and LST_CHANGEFLAG.
Option Strict Off
Option Explicit On
Public Class frmInput

	Public Sub New()
		MyBase.New()

		'この呼び出しは、Windows フォーム デザイナで必要です。
		InitializeComponent()
	End Sub

	''' <summary>
	''' Key of the type chosen in ComboBox1: WAVE, MP3, OGG, DEC, AVI, WAVE2, MIDI or NONE. It is
	''' set only in ComboBox1_SelectedIndexChanged and stays Nothing if the stored SONGMODE matches
	''' no case in Form1_Load, which sends Combo1Set to its Case Else.
	''' </summary>
	Private cmb1Sel As String
	Private Sub Form1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
		If OP_FormTopMost = 1 Then
			'フォーム常に手前
			Me.TopMost = True
		End If
		Me.Font = New Font(OP_FontName, 9, FontStyle.Regular)
        ' Each SelectedIndex assignment raises ComboBox1_SelectedIndexChanged, which sets cmb1Sel
        ' and runs Combo1Set before the next line. MODE_WAV2 shows as the MP3 item and MODE_CD as
        ' the last item, which maps to NONE, so a CD entry cannot be saved without picking another
        ' type.
        Select Case SONGDATA(LST_EDITNO).SONGMODE
            Case MODE_WAV
                ComboBox1.SelectedIndex = 0
            Case MODE_WAV2
                ComboBox1.SelectedIndex = 1
                ComboBox2.Enabled = False
            Case MODE_OGG
                ComboBox1.SelectedIndex = 2
            Case MODE_DEC
                ComboBox1.SelectedIndex = 3
            Case MODE_MOV
                ComboBox1.SelectedIndex = 4
            Case MODE_PCM
                ComboBox1.SelectedIndex = 5
            Case MODE_MIDI
                ComboBox1.SelectedIndex = 6
            Case MODE_CD
                ComboBox1.SelectedIndex = 7
                ComboBox2.Enabled = False
        End Select
		
		' SONGFLAG 0, 1 or 2 is used directly as the loop-mode index. Setting it raises
		' ComboBox2_SelectedIndexChanged, and the final Combo1Set call then reapplies the type
		' rules over what that handler enabled.
		ComboBox2.SelectedIndex = SONGDATA(LST_EDITNO).SONGFLAG
        txtFile.Text = SONGDATA(LST_EDITNO).SONGFILE
        txtSong.Text = SONGDATA(LST_EDITNO).SONGTITLE
        txtTime.Text = CStr(SONGDATA(LST_EDITNO).SONGTIME)
        txtStart.Text = CStr(SONGDATA(LST_EDITNO).SONGSTART)
        txtEnd.Text = CStr(SONGDATA(LST_EDITNO).SONGEND)
        txtMvFile.Text = SONGDATA(LST_EDITNO).SONGMOVIE
        txtFadeTime.Text = CStr(SONGDATA(LST_EDITNO).SONGFADETIME)
        Combo1Set()
    End Sub
	
	Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
		Dim ret As Short
		' A 255 from SetData keeps the form open with the bad field in yellow so the user can
		' correct it.
		ret = SetData
		Combo1Set()
		If ret <> 255 Then
			' Only a successful save marks the list as changed and reports 255 to the caller
			' through frmValue.
			LST_CHANGEFLAG = 255
			frmValue = 255
			Me.Close()
		End If
	End Sub
	
	Private Sub BtnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
		' Cancel leaves SONGDATA untouched, since only SetData writes to it.
		frmValue = 0
		Me.Close()
	End Sub
    ''' <summary>
    ''' Returns 0 when the entry was stored and 255 when a check failed. On 255 nothing in SONGDATA
    ''' is written, and the offending field is shown in yellow. The range checks use the type
    ''' picked in ComboBox1, which the entry is stored as.
    ''' </summary>
    Public Function SetData() As Short
        '■入力値チェック
        If cmb1Sel = "WAVE" Or cmb1Sel = "OGG" Or cmb1Sel = "DEC" Or cmb1Sel = "AVI" Or cmb1Sel = "WAVE2" Then
            'WAVE、OGG、DEC、AVI、その他WAVEの時にチェック
            If (Val(txtTime.Text) < Val(txtStart.Text)) Or (Val(txtStart.Text) < 0) Then
                ' With Time 120, a Start of 130 or -1 fails here. Val turns an empty or
                ' non-numeric box into 0, so blank fields pass.
                txtStart.BackColor = System.Drawing.Color.Yellow
                MsgBox("開始位置の指定を間違っています。演奏時間より大きい数字は指定できません", MsgBoxStyle.OkOnly, "開始位置の記述エラー")
                SetData = 255
                Exit Function
            End If
            If (Val(txtEnd.Text) < 0) Or (Val(txtEnd.Text) > Val(txtTime.Text)) Then
                txtEnd.BackColor = System.Drawing.Color.Yellow
                MsgBox("終了位置の指定を間違っています。演奏時間より大きい数字は指定できません", MsgBoxStyle.OkOnly, "終了位置の記述エラー")
                SetData = 255
                Exit Function
            End If
            ' An End of 0 means no end point, so Start is compared with End only when End is
            ' positive: Start 10 with End 5 fails, while Start 10 with End 0 passes.
            If Val(txtEnd.Text) > 0 Then
                If Val(txtStart.Text) > Val(txtEnd.Text) Then
                    txtEnd.BackColor = System.Drawing.Color.Yellow
                    MsgBox("終了位置には、開始位置より大きい数を入力して下さい", MsgBoxStyle.OkOnly, "終了位置の記述エラー")
                    SetData = 255
                    Exit Function
                End If
            End If
        End If

        ' The ElseIf chain stops at the first field holding a comma or semicolon, so only that
        ' field is marked, and nothing is stored while any of the three contains one.
        If InStr(txtSong.Text, ",", CompareMethod.Binary) <> 0 Or InStr(txtSong.Text, ";", CompareMethod.Binary) <> 0 Then
            txtSong.BackColor = System.Drawing.Color.Yellow
            MsgBox("曲名の文字列中に、「，」（小文字のカンマ）や「；」（セミコロン）を使わないで下さい", vbCritical, "曲名の記述エラー")
            SetData = 255
        ElseIf InStr(txtFile.Text, ",", CompareMethod.Binary) <> 0 Or InStr(txtFile.Text, ";", CompareMethod.Binary) <> 0 Then
            txtFile.BackColor = System.Drawing.Color.Yellow
            MsgBox("ファイル名の文字列中に、「，」（小文字のカンマ）や「；」（セミコロン）を使わないで下さい", vbCritical, "ファイル名の記述エラー")
            SetData = 255
        ElseIf InStr(txtFadeTime.Text, ",", CompareMethod.Binary) <> 0 Or InStr(txtFadeTime.Text, ";", CompareMethod.Binary) <> 0 Then
            txtFadeTime.BackColor = System.Drawing.Color.Yellow
            MsgBox("FadeOut時間の文字列中に、「，」（小文字のカンマ）や「；」（セミコロン）を使わないで下さい", vbCritical, "FadeOut時間の記述エラー")
            SetData = 255
        Else
            ' NONE is rejected before any field of the entry is written, so a failed SetData
            ' leaves the entry as it was.
            Select Case cmb1Sel
                Case "WAVE"
                    SONGDATA(LST_EDITNO).SONGMODE = MODE_WAV
                Case "MP3"
                    SONGDATA(LST_EDITNO).SONGMODE = MODE_WAV2
                Case "OGG"
                    SONGDATA(LST_EDITNO).SONGMODE = MODE_OGG
                Case "DEC"
                    SONGDATA(LST_EDITNO).SONGMODE = MODE_DEC
                Case "AVI"
                    SONGDATA(LST_EDITNO).SONGMODE = MODE_MOV
                Case "WAVE2"        '「その他」WAVE
                    SONGDATA(LST_EDITNO).SONGMODE = MODE_PCM
                Case "MIDI"
                    SONGDATA(LST_EDITNO).SONGMODE = MODE_MIDI
                Case "NONE"
                    ComboBox1.BackColor = System.Drawing.Color.Yellow
                    MsgBox("無効な音源設定です。リストから適当な音源を指定してください", MsgBoxStyle.OkOnly, "音源設定のエラー")
                    SetData = 255
                    Exit Function
            End Select
            Select Case ComboBox2.SelectedIndex
                Case 0      'ループする
                    SONGDATA(LST_EDITNO).SONGFLAG = 0
                    ' PlayCount is set here from the loop mode and may be set again by the
                    ' mode-specific block below.
                    frmMPLAY.MPLAY1.PlayCount = 0
                Case 1      'ループしない
                    'ループしない時、始点・終点は無視する
                    SONGDATA(LST_EDITNO).SONGFLAG = 1
                    frmMPLAY.MPLAY1.PlayCount = 1
                    ' Clearing the boxes makes the Start and End stored below both 0 for a
                    ' non-looping entry.
                    txtStart.Text = "0"
                    txtEnd.Text = "0"
                Case 2
                    SONGDATA(LST_EDITNO).SONGFLAG = 2
                    frmMPLAY.MPLAY1.PlayCount = 1
            End Select

            ' Modes in neither case, such as MODE_MOV from the AVI item, keep their stored
            ' SONGSTART and SONGEND.
            Select Case SONGDATA(LST_EDITNO).SONGMODE
                Case MODE_WAV, MODE_OGG, MODE_DEC, MODE_PCM, MODE_PCM2, MODE_OGG2, MODE_MIDI
                    SONGDATA(LST_EDITNO).SONGSTART = Val(txtStart.Text)
                    SONGDATA(LST_EDITNO).SONGEND = Val(txtEnd.Text)
                    Select Case SONGDATA(LST_EDITNO).SONGFLAG
                        Case 0      'ループする
                            frmMPLAY.MPLAY1.PlayCount = 0
                            frmMPLAY.MPLAY1.SelectionStart = -1
                            ' A SONGEND of 0 or 1 counts as no end point and gives a SelectionEnd
                            ' of -1. An End of 45 gives a SelectionEnd of 45.
                            If SONGDATA(LST_EDITNO).SONGEND > 1 Then      'OLD I/Fコントロール.EndPositionは、デフォルトで「-1」なので調整
                                'ループ位置を、始点~終点に指定した範囲にする
                                frmMPLAY.MPLAY1.SelectionEnd = SONGDATA(LST_EDITNO).SONGEND
                            Else
                                frmMPLAY.MPLAY1.SelectionEnd = -1
                            End If
                        Case 1      'ループしない
                            frmMPLAY.MPLAY1.PlayCount = 1
                            frmMPLAY.MPLAY1.SelectionStart = -1
                            frmMPLAY.MPLAY1.SelectionEnd = -1
                        Case 2      '指定範囲
                            ' MIDI entries in range mode leave MPLAY1's play count and selection
                            ' as they were.
                            If SONGDATA(LST_EDITNO).SONGMODE <> MODE_MIDI Then
                                frmMPLAY.MPLAY1.PlayCount = 1
                                frmMPLAY.MPLAY1.SelectionStart = SONGDATA(LST_EDITNO).SONGSTART
                                frmMPLAY.MPLAY1.SelectionEnd = SONGDATA(LST_EDITNO).SONGEND
                            End If
                    End Select
                Case MODE_WAV2, MODE_CD
                    SONGDATA(LST_EDITNO).SONGSTART = 0
                    SONGDATA(LST_EDITNO).SONGEND = 0
            End Select

            ' The title is stored trimmed. A stored "Song" and a box holding "Song " differ, so
            ' "Song" is written again.
            If SONGDATA(LST_EDITNO).SONGTITLE <> txtSong.Text Then
                SONGDATA(LST_EDITNO).SONGTITLE = Trim(txtSong.Text)
            End If
            SONGDATA(LST_EDITNO).SONGFILE = Trim(txtFile.Text)
            SONGDATA(LST_EDITNO).SONGTIME = Val(txtTime.Text)

            SONGDATA(LST_EDITNO).SONGMOVIE = Trim(txtMvFile.Text)
            SONGDATA(LST_EDITNO).SONGFADETIME = Val(txtFadeTime.Text)

            SetData = 0
        End If
    End Function

	Private Sub ComboBox1_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles ComboBox1.SelectedIndexChanged
		' The item order must match the SelectedIndex values used in Form1_Load, so adding or
		' moving an item changes both maps.
		Select Case ComboBox1.SelectedIndex
			Case 0
				cmb1Sel = "WAVE"
			Case 1
				cmb1Sel = "MP3"
			Case 2
				cmb1Sel = "OGG"
			Case 3
				cmb1Sel = "DEC"
			Case 4
				cmb1Sel = "AVI"
            Case 5
                cmb1Sel = "WAVE2"
            Case 6
                cmb1Sel = "MIDI"
			Case 7
				cmb1Sel = "NONE"
		End Select
		'■コンボリスト１項目選択状態で補完
		Combo1Set()
	End Sub
	
	Private Sub Combo1Set()
		Select Case cmb1Sel
			' Only these four types allow editing Start and End and choosing a movie. btnLoopGet
			' is only switched on here, for types other than DEC while loop mode 0 is selected;
			' otherwise its state is left as it was.
			Case "WAVE", "OGG", "DEC", "WAVE2"
				txtStart.Enabled = True
				txtEnd.Enabled = True
				ComboBox2.Enabled = True
				If cmb1Sel = "DEC" Then
					txtMvFile.Enabled = True
					btnMovie.Enabled = True
					btnLoopGet.Enabled = False
				Else
					txtMvFile.Enabled = True
					btnMovie.Enabled = True
                    'これらのファイルは「ループする」設定の時のみ「ループ範囲の取得」ボタンを有効にする
                    If ComboBox2.SelectedIndex = 0 Then
                        btnLoopGet.Enabled = True
                    End If
				End If
			' The MIDI Start and End boxes are locked here, but choosing loop mode 0 or 2
			' afterwards re-enables them through ComboBox2_SelectedIndexChanged, which does not
			' look at the type.
			Case ("MIDI")
                txtStart.Enabled = False
                txtEnd.Enabled = False
                ComboBox2.Enabled = True
				txtMvFile.Enabled = False
				btnMovie.Enabled = False
				btnLoopGet.Enabled = False
			' MP3, AVI, NONE and an unset cmb1Sel all lock the range, loop-mode and movie
			' controls.
			Case Else
				txtStart.Enabled = False
                txtEnd.Enabled = False
                ComboBox2.Enabled = False
				txtMvFile.Enabled = False
				btnMovie.Enabled = False
				btnLoopGet.Enabled = False
        End Select
    End Sub
	
	Private Sub btnFile_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles btnFile.Click
		Dim songfile As String
		'データファイルの場所をデフォルト指定
		OpenFileDialog1.CheckFileExists = True
		OpenFileDialog1.DefaultExt = "*.WAV;*.MP3;*.OGG;*.AVI;*.DAT"
		' FileName is cleared before ShowDialog, so a cancelled dialog yields an empty name and
		' txtFile keeps its text.
		OpenFileDialog1.FileName = ""
		OpenFileDialog1.Filter = "曲データ (*.wav;*.avi;*.ogg)|*.WAV;*.AVI;*.OGG|すべてのファイル(*.*)|*.*"
		OpenFileDialog1.Title = "ファイルを開く"
		OpenFileDialog1.InitialDirectory = FBP_PATH & "\data"
		OpenFileDialog1.ShowDialog(frmMain)
		songfile = OpenFileDialog1.FileName
		If songfile = "" Then Exit Sub
		txtFile.Text = songfile
	End Sub
	
	Private Sub btnmovie_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles btnMovie.Click
		Dim mvfile As String
		'データファイルの場所をデフォルト指定
		OpenFileDialog1.CheckFileExists = True
		OpenFileDialog1.DefaultExt = "*.AVI;*.DAT"
		' As in btnFile_Click, clearing FileName lets a cancel leave txtMvFile unchanged.
		OpenFileDialog1.FileName = ""
		OpenFileDialog1.Filter = "ムービーファイル (*.avi)|*.AVI|すべてのファイル(*.*)|*.*"
		OpenFileDialog1.Title = "ファイルを開く"
		OpenFileDialog1.InitialDirectory = FBP_PATH & "\data"
		OpenFileDialog1.ShowDialog(frmMain)
		mvfile = OpenFileDialog1.FileName
		If mvfile = "" Then Exit Sub
		txtMvFile.Text = mvfile
	End Sub

	Private Sub frmInput_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
	End Sub


	Private Sub ComboBox2_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles ComboBox2.SelectedIndexChanged
		' Sets the range fields from the loop mode alone, without checking cmb1Sel, and does not
		' call Combo1Set.
		Select Case ComboBox2.SelectedIndex
			Case 0      'ループする
				txtStart.Enabled = True
				txtEnd.Enabled = True
				btnLoopGet.Enabled = True
				If cmb1Sel = "CDDA" Then
					btnLoopGet.Enabled = False
				End If
			Case 1      'ループしない
				txtStart.Enabled = False
				txtEnd.Enabled = False
				btnLoopGet.Enabled = False
			Case 2      '指定範囲
				txtStart.Enabled = True
				txtEnd.Enabled = True
				btnLoopGet.Enabled = False
		End Select
	End Sub

	Private Sub btnLoopGet_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles btnLoopGet.Click
		Dim buf, foldername, pathbuf As String
		Dim spLen As String
		Dim samplingrate As Integer
		Dim temp As Integer
        Dim cnt As Integer
        On Error GoTo ERR0
        ' At most five paths are checked: the box text first, then up to four rebuilt from
        ' PL_SONGPATH.
        buf = txtFile.Text
        pathbuf = PL_SONGPATH
        'フォルダパスを含めたファイル名分を抽出する
        Do
            'フルパスファイル名が指定されているか
            If Mid(buf, 2, 1) <> ":" Then
                'ディレクトリ名をサーチする
                foldername = DriveSearch(buf, 0)
                ' A name whose second character is not ":" gets the DriveSearch folder in front of
                ' it on every pass, including rebuilt paths whose folder has no drive letter.
                buf = foldername & buf
            End If

            ' Text after a "#" is left out of the existence check, so "x.wav#2" gives temp 5 and
            ' checks "x.wav". With no "#", or a "#" in first place, the whole string is checked.
            temp = InStr(buf, "#") - 1
            If temp < 1 Then temp = Len(buf)
            If System.IO.File.Exists(Mid(buf, 1, temp)) = True Then
                Exit Do
            Else
                cnt = cnt + 1
                ' The fifth failed check ends the search, leaving buf at the last path tried.
                If cnt > 4 Then Exit Do
                buf = txtFile.Text
                If Mid(buf, 1, 1) <> "\" Then buf = "\" & buf
                'フォルダ指定を進める
                foldername = StrColGet(pathbuf, ";")
                pathbuf = StrColCut(pathbuf, ";")
                spLen = StrColGet(pathbuf, ";")
                pathbuf = StrColCut(pathbuf, ";")
                If spLen = "" Then spLen = "0"
                buf = foldername & Mid(buf, CInt(CDbl(spLen) + 1))
            End If
        Loop

        ' Dir is checked against the whole of buf, including any "#" part.
        If Dir(buf) <> "" Then
            Select Case cmb1Sel
                Case "WAVE"
                    samplingrate = WvHzGet(buf)
                    temp = WAVE_LoopGet(buf, samplingrate)
                    If temp <> 255 Then
                        ' The start and end are taken from the shared temp1 and temp2; the return
                        ' value only signals whether to use them.
                        txtStart.Text = CStr(temp1)
                        txtEnd.Text = CStr(temp2)
                    End If
                Case "OGG"
                    temp = WAVE_LoopGetOGG(buf)
                    If temp <> 255 Then
                        txtStart.Text = CStr(temp1)
                        txtEnd.Text = CStr(temp2)
                    End If
                Case "MIDI"
                    MidiTime(buf)
                    ' After MidiTime runs, the boxes take MIDI_SongStart and MIDI_SongEnd divided
                    ' by 1000, so 2500 shows as 2.5.
                    txtStart.Text = CStr(MIDI_SongStart / 1000)
                    txtEnd.Text = CStr(MIDI_SongEnd / 1000)
                Case Else
                    Beep()
            End Select
        End If
        ' Falling into ERR0 needs temp = 255, the value the WAVE and OGG branches treat as no
        ' result, and any runtime error also lands there through On Error. For MIDI and other
        ' types, temp still holds the last value set in the search loop.
        If temp <> 255 Then Exit Sub
ERR0:
        MsgBox("ループ情報が取得できませんでした", MsgBoxStyle.Exclamation)
        Exit Sub
    End Sub
End Class
