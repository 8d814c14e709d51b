''' <summary>
''' Plays standard MIDI files through the Windows multimedia MIDI output, driving a per-track event
''' parser from a multimedia timer. MidiOpen loads the whole file into a shared byte array and
''' records where each track's events begin, while MidiTime makes its own silent pass over a file to
''' measure song length, loop markers and title. MidiPlay resets the per-track cursors, opens the
''' device and starts the timer, whose tick advances a global counter and calls MidiEngine to send
''' the events that have come due. Pause, stop and seek work by changing the shared flag and status
''' fields that the tick handler and MidiEngine test before doing anything. A seek replays events on
''' a background thread with note messages held back.
''' </summary>
Module MIDIENG
	Declare Function midiOutOpen Lib "winmm.dll" (ByRef lphMidiOut As Integer, ByVal uDeviceID As Integer, ByVal dwCallback As Integer, ByVal dwInstance As Integer, ByVal dwFlags As Integer) As Integer
	Declare Function midiOutLongMsg Lib "winmm.dll" (ByVal hMidiOut As Integer, ByRef lpMidiOutHdr As MIDIHDR, ByVal uSize As Integer) As Integer
	Declare Function midiOutClose Lib "winmm.dll" (ByVal hMidiOut As Integer) As Integer
	Declare Function midiOutPrepareHeader Lib "winmm.dll" (ByVal hMidiOut As Integer, ByRef lpMidiOutHdr As MIDIHDR, ByVal uSize As Integer) As Integer
	Declare Function midiOutUnprepareHeader Lib "winmm.dll" (ByVal hMidiOut As Integer, ByRef lpMidiOutHdr As MIDIHDR, ByVal uSize As Integer) As Integer
	Declare Function midiOutShortMsg Lib "winmm.dll" (ByVal hMidiOut As Integer, ByVal dwMsg As Integer) As Integer
	Declare Function midiOutReset Lib "winmm" (ByVal hMidiOut As Integer) As Integer
	Public Const MIDIENG_VER As Short = 152
	Private Const DebugFlag As Short = 0
	''' <summary>
	''' Passed as the device ID to midiOutOpen, -1 selects the system MIDI mapper rather than a
	''' numbered port.
	''' </summary>
	Private Const MIDI_MAPPER As Short = -1
	Structure MIDIHDR
		Dim lpData As Long
		Dim dwBufferLength As Integer
		Dim dwBytesRecorded As Integer
		Dim dwUser As Integer
		Dim dwFlags As Integer
		Dim lpNext As Integer
		Dim reserved As Integer
	End Structure
	''' <summary>
	''' One header is shared by MidiEngine, MIDI_VolumeSet and MIDI_VolumeInit; each fills it,
	''' prepares it, sends, and loops until unprepare stops reporting that it is still playing
	''' before freeing the buffer, so sends through it run one after another.
	''' </summary>
	Private mHDR As MIDIHDR
	''' <summary>
	''' Zero means no device is open: MidiPlay opens only when it is zero, and MidiStop closes it
	''' and sets it back to zero.
	''' </summary>
	Private hMid As Integer
	''' <summary>
	''' Assigned from a string such as "&amp;H643C90", which the implicit conversion parses as hex,
	''' so the status byte lands in the low byte with data 1 and data 2 above it, the layout
	''' midiOutShortMsg expects.
	''' </summary>
	Private lngMessage As Integer
	Private bytSysEx As Byte()
	''' <summary>
	''' The per-track arrays below run from 0 to 48, but tracks are numbered from 1 to MIDI_Track,
	''' so element 0 is never used.
	''' </summary>
	Private VBMIDI_MAXTRK As Short = 48
	''' <summary>
	''' 0 means the next bytes at the track's position are a delta time; 1 means they are an event.
	''' </summary>
	Public VBMIDI_Flag(VBMIDI_MAXTRK) As Short ' スタートフラグ
	Public VBMIDI_DataPos(VBMIDI_MAXTRK) As Integer ' データの位置
	''' <summary>
	''' Due time of the track's next event, in delta ticks times milliseconds per quarter note; the
	''' event is played once VBMIDI_Counter reaches it.
	''' </summary>
	Public VBMIDI_TrkCounter(VBMIDI_MAXTRK) As Long ' トラックカウンタ
	Public VBMIDI_TrkStart(VBMIDI_MAXTRK) As Integer
	''' <summary>
	''' Set to &amp;HFF when the track's end-of-track meta event is read; MidiEngine then skips the
	''' track.
	''' </summary>
	Public VBMIDI_TrkStatus(VBMIDI_MAXTRK) As Short
	Public VBMIDI_RunStat(VBMIDI_MAXTRK) As Byte
	''' <summary>
	''' Position of each track at the moment marker A was read, restored when marker B is reached.
	''' </summary>
	Public VBMIDI_RPGTLoopPos(VBMIDI_MAXTRK) As Integer
	''' <summary>
	''' Each track's counter minus the counter of the track holding marker A, so the restore can
	''' start the global counter again at zero.
	''' </summary>
	Public VBMIDI_LoopTrkCounter(VBMIDI_MAXTRK) As Integer
	Public VBMIDI_LoopTrkFlag(VBMIDI_MAXTRK) As Short ' ループ開始時のフラグ
	Public VBMIDI_LoopTrkStatus(VBMIDI_MAXTRK) As Short ' ループ開始時の状態
	Public VBMIDI_LoopRunStat(VBMIDI_MAXTRK) As Byte ' ループ開始時のランニングステータス
	Public VBMIDI_Interval As Integer = 1 ' タイマーインターバル
	Private MIDIDATA As Byte() ' MIDIデータ
	''' <summary>
	''' Grows by MIDI_DTime per millisecond of playback, so it is in the same units as the track
	''' counters.
	''' </summary>
	Public VBMIDI_Counter As Long ' MIDIカウンタ
	Public VBMIDI_Time As Long ' 演奏時間
	''' <summary>
	''' vsPAUSE and vsSEEK are ORed onto vsPLAY, so the tick handler, which needs the value to be
	''' exactly vsPLAY, does nothing while either bit is set.
	''' </summary>
	Public VBMIDI_Status As Short = vsSTOP ' 現在の状態
	Public Const vsSTOP As Short = 0 ' 停止
	Public Const vsPAUSE As Short = 16 ' 一時停止
	Public Const vsSEEK As Short = 32 ' 頭出し中
	Public Const vsPLAY As Short = 256 ' 演奏中
	Public VBMIDI_LoopTime As Long ' ループ演奏時間
	Public VBMIDI_LoopCount As Integer ' ループ回数
	Public VBMIDI_LoopFlag As Short ' 演奏済みフラグ
	Public VBMIDI_Volume As Short = 127
	Public VBMIDI_BankMode As Short = 0
	Public VBMIDI_SeekCtPer As Short = 0
	Public VBMIDI_MasterVolumeFlag As Short = 0
	''' <summary>
	''' 0 while paused, &amp;HFF otherwise.
	''' </summary>
	Public VBMIDI_PauseFlag As Short ' 一時停止フラグ
	''' <summary>
	''' &amp;HFF during normal playback; 0 while a seek runs or after MidiStop. The tick handler
	''' only drives the engine while it is &amp;HFF.
	''' </summary>
	Public VBMIDI_SeekFlag As Short ' 頭出しフラグ
	''' <summary>
	''' MidiEngine runs only while this is 0; &amp;HFF halts event processing without stopping the
	''' timer.
	''' </summary>
	Public VBMIDI_PlayFlag As Short ' 演奏フラグ
	Public VBMIDI_GMtoGS As Short
	Public MIDI_Filename As String ' MIDI ファイル名
	Public MIDI_Title As String ' MIDI タイトル
	Public MIDI_Format As Short ' MIDI フォーマット
	Public MIDI_Track As Short ' MIDI トラック数
	Public MIDI_DTime As Short ' MIDI 分解能
	Public MIDI_Tempo As Integer ' MIDI テンポ
	Public MIDI_LoopStart As Integer ' ループポイント
	Public MIDI_SongTime As Integer ' 演奏時間(×16.6669ms)
	Public MIDI_SongStart As Integer ' ループ開始(×16.6669ms)
	Public MIDI_SongEnd As Integer ' ループ終了(×16.6669ms)
	Public Const vmNone As Short = 0 ' 標準
	Public Const vmGM As Short = 1 ' GM 制御
	Public Const vmGM2 As Short = 2 ' GM2 制御
	Public Const vmGS As Short = 4 ' GS 制御
	Public Const vmXG As Short = 8 ' XG 制御
	Public Const vmSC88 As Short = 16 ' SC88 制御
	Public MIDI_DataMode As Short = 0
	''' <summary>
	''' Indexed by MIDI channel plus one (1 to 16); the last expression, bank select and program
	''' values seen, kept so they can be sent again after a mode-reset SysEx or a volume change.
	''' </summary>
	Public MIDI_CC11(16) As Short
	Public MIDI_CC00(16) As Short
	Public MIDI_CC32(16) As Short
	Public MIDI_PC(16) As Short
	''' <summary>
	''' Holds the number of the track that sent a recognised mode-reset SysEx, or 0; when that track
	''' is next processed, volume and programs are sent again.
	''' </summary>
	Public sysExFlag As Short = 0
	Public sysExWaitCt As Short = 0
	''' <summary>
	''' Counts down by the timer interval after a seek; while above zero, MidiEngine sends no
	''' channel messages of the note, aftertouch, controller or pitch bend kinds.
	''' </summary>
	Public SeekWaitCounter As Integer = 0

	''' <summary>
	''' Returns &amp;HFF on a bad header, too many tracks or any error; otherwise the function
	''' returns its default of 0.
	''' </summary>
	Function MidiOpen(ByRef temp As String) As Integer
		Dim x As Integer, cNo As Integer
		On Error GoTo L2
		Dim fNo As Short = FreeFile()
		' The whole file is read into MIDIDATA, which MidiEngine later indexes by absolute
		' position.
		ReDim MIDIDATA(FileLen(temp) - 1)
		FileOpen(fNo, temp, OpenMode.Binary, OpenAccess.Read, OpenShare.Shared)
		FileGet(fNo, MIDIDATA)
		FileClose(fNo)
		' The first four bytes must be the standard MIDI file header tag; anything else is
		' rejected before any shared state changes.
		If (MIDIDATA(0) <> &H4D) Or (MIDIDATA(1) <> &H54) Or _
		(MIDIDATA(2) <> &H68) Or (MIDIDATA(3) <> &H64) Then MidiOpen = &HFF : Exit Function
		MIDI_Filename = temp
		' Two big-endian bytes are joined as hex text and converted; for example bytes 00 01 give
		' "&h0001", which is 1.
		MIDI_Format = "&h" & HexB(MIDIDATA(8)) & HexB(MIDIDATA(9))
		MIDI_Track = "&h" & HexB(MIDIDATA(10)) & HexB(MIDIDATA(11))
		' A file with more tracks than the arrays can hold zeroes the track count and takes the
		' error path.
		If MIDI_Track > VBMIDI_MAXTRK Then MIDI_Track = 0 : GoTo L2
		MIDI_DTime = CInt("&h" & HexB(MIDIDATA(12)) & HexB(MIDIDATA(13)))
		x = 1
		' Each search for a track chunk tag starts just past the previous track's header, so
		' chunks are found in file order.
		For cNo = 1 To MIDI_Track
L0:
			If (MIDIDATA(x) = 77 AndAlso (MIDIDATA(x + 1) = &H54 And MIDIDATA(x + 2) = &H72 And MIDIDATA(x + 3) = &H6B)) Then
			Else
				x += 1
				If x <= UBound(MIDIDATA) - 1 Then GoTo L0
			End If
			' Skips the four-byte tag and four-byte length, leaving x on the first delta time of
			' the track.
			x += 8
			VBMIDI_TrkStart(cNo) = x
		Next
		' The file is loaded but left halted; MidiPlay clears this flag.
		VBMIDI_PlayFlag = &HFF
		VBMIDI_Status = vsSTOP
		MIDI_Title = ""
		For x = 1 To 16
			MIDI_CC11(x) = &H7F
			MIDI_PC(x) = 0
			MIDI_CC00(x) = 0
			MIDI_CC32(x) = 0
		Next
		Exit Function
' Reached from the error handler or the track-count check; the state is left as it would be after
' a failed load.
L2:
		FileClose(fNo)
		VBMIDI_PlayFlag = &HFF
		VBMIDI_Status = vsSTOP
		MIDI_Title = ""
		MidiOpen = &HFF
	End Function

	Function MidiClose() As Integer
	End Function

	Function MidiInit() As Integer
		' Each MyTimer calls timeBeginPeriod(1) when built, so the old one is stopped and its
		' period ended before a new one replaces it.
		If aTimer IsNot Nothing Then aTimer.Stop() : MyTimer.timeEndPeriod(1) ' 古いタイマーの timeBeginPeriod を戻す
		aTimer = New MyTimer
	End Function

	Function MidiPlay() As Integer
		Dim i As Integer
		' Playback can only start from the stopped state; pause and seek have their own entry
		' points.
		If VBMIDI_Status <> vsSTOP Then Exit Function
		' The device is opened only once and kept open across plays; the short sleep gives the
		' driver time after opening.
		If hMid = 0 Then midiOutOpen(hMid, MIDI_MAPPER, 0, 0, 0) : System.Threading.Thread.Sleep(&H14)
		For i = 1 To MIDI_Track
			VBMIDI_DataPos(i) = VBMIDI_TrkStart(i)
			VBMIDI_TrkCounter(i) = 0
			VBMIDI_TrkStatus(i) = 0
			VBMIDI_Flag(i) = 0
			VBMIDI_RunStat(i) = 0
			VBMIDI_RPGTLoopPos(i) = VBMIDI_TrkStart(i)
			VBMIDI_LoopTrkCounter(i) = 0
			VBMIDI_LoopTrkFlag(i) = 0 : VBMIDI_LoopTrkStatus(i) = 0 : VBMIDI_LoopRunStat(i) = 0
		Next i
		VBMIDI_Counter = 0
		' &HFF means not paused and &HFF for the seek flag means no seek is running, the state the
		' tick handler needs to drive the engine.
		VBMIDI_PauseFlag = &HFF
		VBMIDI_Time = 0
		VBMIDI_LoopTime = 0
		VBMIDI_LoopCount = 0
		VBMIDI_SeekFlag = &HFF
		SeekWaitCounter = 0
		' 500000 microseconds per quarter note is the standard MIDI tempo used until the file sets
		' its own.
		MIDI_Tempo = 500000
		MIDI_LoopStart = 1
		MIDI_DataMode = vmNone
		' A new timer is built before starting, so Start below always acts on a fresh instance.
		MidiInit()
		VBMIDI_PlayFlag = 0
		VBMIDI_Status = vsPLAY
		aTimer.Start(VBMIDI_Interval)
	End Function

	Function MidiPause() As Integer
		' A pause request is ignored while stopped, or while a seek is running and playback is not
		' already paused; otherwise each call toggles between paused and playing.
		If VBMIDI_Status = vsSTOP OrElse ((VBMIDI_Status And vsSEEK) = vsSEEK AndAlso VBMIDI_PauseFlag <> 0) Then Exit Function
		If VBMIDI_PauseFlag <> 0 Then
			VBMIDI_PlayFlag = &HFF
			' Halting the engine leaves held notes sounding, so all-notes-off is sent on every
			' channel.
			MidiReset()
			VBMIDI_PauseFlag = 0
			VBMIDI_Status = VBMIDI_Status Or vsPAUSE
		Else
			VBMIDI_PlayFlag = 0
			VBMIDI_PauseFlag = &HFF
			' The timer kept running during the pause, but the counter only grows when the status
			' is exactly vsPLAY, so playback resumes where it left off.
			If (VBMIDI_Status And vsPAUSE) = vsPAUSE Then VBMIDI_Status = VBMIDI_Status Xor vsPAUSE
			MidiReset()
		End If
	End Function

	Function MidiStop() As Integer
		' Also returns early when the engine is halted but not paused.
		If VBMIDI_Status = vsSTOP OrElse (VBMIDI_PlayFlag = &HFF AndAlso VBMIDI_PauseFlag <> 0) Then Exit Function
		VBMIDI_PlayFlag = &HFF
		' Clearing the seek flag stops the tick handler calling MidiEngine before the timer itself
		' is killed.
		VBMIDI_SeekFlag = 0
		MidiReset()
		' A half-second wait between the first all-notes-off and killing the timer; reset is sent
		' again just before the device is closed.
		System.Threading.Thread.Sleep(&H1F4)
		aTimer.Stop()

		VBMIDI_Status = vsSTOP
		MidiReset()
		midiOutClose(hMid)
		hMid = 0
	End Function

	''' <summary>
	''' Sends controller 123 (all notes off) on channels 0 to 15; with no third byte in the hex
	''' text, the value is 0, so channel 2 gives "&amp;H7BB2".
	''' </summary>
	Sub MidiReset()
		Dim I As Short

		For I = 0 To 16 - 1
			midiOutShortMsg(hMid, "&H" & HexB(123) & HexB(&HB0 + I))
		Next
	End Sub

	''' <summary>
	''' Called on each tick and on each seek step: for every track it reads deltas and events in
	''' turn until the track's next event lies beyond VBMIDI_Counter, sending channel and SysEx
	''' messages and handling tempo, marker and end-of-track meta events.
	''' </summary>
	Sub MidiEngine()
		Dim i As Short
		Dim ii As Integer
		Dim b As Integer
		Dim lpb As Short
		Dim trkNo As Byte
		Dim EventData(4) As Byte
		Dim VBMHF As Short ' メタイベント種類
		Dim VBMHL As Byte ' メタイベントサイズ
		Dim VBMTxt As String ' テキストデータ
		Dim VBVol As Short
		Dim tmpLen As Short
		Dim tmpPtr As IntPtr
		Dim counterDiff As Long
		Dim oldTempo As Integer

		' Any error, such as reading past the end of MIDIDATA, stops playback through MidiStop.
		On Error GoTo L3 ' エラーが発生したらMIDIストップ

		If VBMIDI_PlayFlag <> 0 Then Exit Sub

		For i = 1 To MIDI_Track
			Do While VBMIDI_TrkStatus(i) <> &HFF AndAlso VBMIDI_TrkCounter(i) <= VBMIDI_Counter

				' The mode-reset SysEx from this track has been sent, so the current volume and
				' the stored banks and programs are sent again to follow the device reset.
				If sysExFlag = i Then
					MIDI_VolumeSet(VBMIDI_Volume)
					sysExFlag = 0
					MIDI_ProgramSet()
				End If

				If VBMIDI_Flag(i) = 0 Then
					ii = 0
					' Reads a variable-length quantity: seven bits per byte, continuing while the
					' top bit is set. Bytes 81 00 give 1, then 1 times 128 = 128, then 128 + 0 =
					' 128.
					Do
						b = MIDIDATA(VBMIDI_DataPos(i))
						ii += b Mod &H80
						VBMIDI_DataPos(i) += 1
						If b < &H80 Then Exit Do
						ii *= &H80
					Loop
					' Scales the delta by milliseconds per quarter note. With tempo 500000 (500
					' ms) and a division of 480, a delta of 480 adds 240000; the counter gains 480
					' per millisecond, so the event comes due 500 ms later.
					VBMIDI_TrkCounter(i) += ii * (MIDI_Tempo \ 1000)
					VBMIDI_Flag(i) = 1
				Else
					b = MIDIDATA(VBMIDI_DataPos(i))
					lpb = 0
					' A byte below &H80 is data, not status: the track's previous status is reused
					' (running status) and lpb marks that no status byte was consumed.
					If b < &H80 Then
						b = VBMIDI_RunStat(i)
						lpb = &HFF
					End If
					VBMIDI_RunStat(i) = CType(b, Byte)
					Select Case b
						Case &H80 To &H8F, &H90 To &H9F, &HA0 To &HAF, &HB0 To &HBF, &HE0 To &HEF
							EventData(1) = MIDIDATA(VBMIDI_DataPos(i) + 1)
							EventData(2) = MIDIDATA(VBMIDI_DataPos(i) + 2)
							VBMIDI_DataPos(i) += 3
							' With running status the two data bytes start at the current
							' position, so the fixed three-byte advance is undone and only two
							' bytes are consumed.
							If lpb = &HFF Then VBMIDI_DataPos(i) -= 3 : EventData(1) = MIDIDATA(VBMIDI_DataPos(i)) : EventData(2) = MIDIDATA(VBMIDI_DataPos(i) + 1) : VBMIDI_DataPos(i) += 2
							' Controller 11 (expression) is stored unscaled in MIDI_CC11, then
							' reduced by how far the master volume is below 127: stored 100 with
							' volume 100 sends 100 - 27 = 73, clamped to 0 to 127.
							If b > &HAF And b < &HC0 Then
								If EventData(1) = 11 Then
									If (VBMIDI_MasterVolumeFlag = 0) Then
										MIDI_CC11(b - &HAF) = EventData(2)
										VBVol = EventData(2) - (&H7F - VBMIDI_Volume)
										If VBVol < 0 Then VBVol = 0
										If VBVol > 127 Then VBVol = 127
										EventData(2) = VBVol
									End If
								End If
							End If

							lngMessage = "&H" & HexB(EventData(2)) & HexB(EventData(1)) & HexB(b)
							' Bank select values (controllers 0 and 32) are recorded per channel
							' so a later program change or MIDI_ProgramSet can send them.
							If (b < &HC0 And b > &HAF And EventData(1) = 0) Then MIDI_CC00(b - &HAF) = EventData(2)
							If (b < &HC0 And b > &HAF And EventData(1) = 32) Then MIDI_CC32(b - &HAF) = EventData(2)
							' And binds tighter than Or here, so messages are held back when a
							' seek is running and the status is a note off or note on, or when the
							' post-seek counter is still running. Bank selects are also held back
							' when a bank mode is set, since the program change path sends its
							' own.
							If VBMIDI_SeekFlag = 0 And b < &HA0 Or SeekWaitCounter > 0 Then

							ElseIf (b < &HC0 And b > &HAF And (EventData(1) = 0 Or EventData(1) = 32)) And VBMIDI_BankMode <> 0 Then
							Else
								midiOutShortMsg(hMid, lngMessage)
							End If
						Case &HC0 To &HDF
							EventData(1) = MIDIDATA(VBMIDI_DataPos(i) + 1)
							VBMIDI_DataPos(i) += 2
							If lpb = &HFF Then VBMIDI_DataPos(i) -= 2 : EventData(1) = MIDIDATA(VBMIDI_DataPos(i)) : VBMIDI_DataPos(i) += 1

							' Bank modes 1 to 198 put a bank select before each program change:
							' below 100 the stored controller 0 value is sent, otherwise 0, and
							' controller 32 gets the mode modulo 100; for mode 102, 0 and 2.
							If ((VBMIDI_BankMode > 0) And (VBMIDI_BankMode < 199) And (b < &HD0)) Then
								If VBMIDI_BankMode < 100 Then
									lngMessage = "&H" & HexB(MIDI_CC00(b - &HC0 + 1)) & HexB(&H0) & HexB(&HB0 + (b Mod &H10))
									midiOutShortMsg(hMid, lngMessage)
								Else
									lngMessage = "&H" & HexB(&H0) & HexB(&H0) & HexB(&HB0 + (b Mod &H10))
									midiOutShortMsg(hMid, lngMessage)
								End If
								lngMessage = "&H" & HexB(VBMIDI_BankMode Mod 100) & HexB(&H20) & HexB(&HB0 + (b Mod &H10))
								midiOutShortMsg(hMid, lngMessage)
							End If
							lngMessage = "&H" & HexB(EventData(1)) & HexB(b)
							If (b < &HD0) Then MIDI_PC(b - &HC0 + 1) = EventData(1)
							' In bank mode &HFF, program changes on channel 10 (status &HC9) are
							' dropped.
							If (b = &HC9) And (VBMIDI_BankMode = &HFF) Then
							Else
								midiOutShortMsg(hMid, lngMessage)
							End If
						Case &HF0
							VBMTxt = ""
							' A running-status SysEx steps back one byte so the reads below line
							' up with a position that has its status byte.
							If lpb = &HFF Then VBMIDI_DataPos(i) -= 1
							' Reads the length as a single byte; bytSysEx is sized so index 0 can
							' hold &HF0 and indexes 1 to tmpLen hold the bytes that follow.
							tmpLen = MIDIDATA(VBMIDI_DataPos(i) + 1)
							ReDim bytSysEx(tmpLen)
							For ii = 1 To tmpLen
								bytSysEx(ii) = MIDIDATA(VBMIDI_DataPos(i) + ii + 1)
							Next

							bytSysEx(0) = &HF0
							' After the loop ii is tmpLen + 1, so the position moves past the
							' status byte, the length byte and all tmpLen data bytes.
							VBMIDI_DataPos(i) += (ii + 1)
							For b = 0 To tmpLen
								VBMTxt += VBRight("00" & Hex(bytSysEx(b)), 2)
							Next b

							' The message is compared as uppercase hex text against a fixed set of
							' mode-reset messages; a match records the mode and which track sent
							' it.
							Select Case VBMTxt
								Case "F07E7F0901F7"
									MIDI_DataMode = vmGM
									sysExFlag = i
								Case "F07E7F0903F7"
									MIDI_DataMode = vmGM2
									sysExFlag = i
								Case "F04110421240007F0041F7"
									MIDI_DataMode = vmGS
									sysExFlag = i
								Case "F04110421200007F0001F7"
									MIDI_DataMode = vmSC88
									sysExFlag = i
								Case "F04110421200007F0101F7"
									MIDI_DataMode = vmSC88
									sysExFlag = i
								Case "F043104C00007E00F7"
									MIDI_DataMode = vmXG
									sysExFlag = i
							End Select

							' When conversion is on and a GM reset was just matched, the outgoing
							' message is replaced by a fixed 11-byte message, and the mode stays
							' vmGM.
							If VBMIDI_GMtoGS = 1 And MIDI_DataMode = vmGM And sysExFlag <> 0 Then
								ReDim bytSysEx(10)
								bytSysEx(0) = &HF0
								bytSysEx(1) = &H41
								bytSysEx(2) = &H10
								bytSysEx(3) = &H42
								bytSysEx(4) = &H12
								bytSysEx(5) = &H40
								bytSysEx(6) = &H0
								bytSysEx(7) = &H7F
								bytSysEx(8) = &H0
								bytSysEx(9) = &H41
								bytSysEx(10) = &HF7
								tmpLen = 10
								VBMTxt = "F04110421240007F0041F7 <- GMtoGS"
							End If

							' Adds one for the &HF0 at index 0, so the buffer holds the message
							' from F0 through F7.
							tmpLen += 1 ' F0 から F7 までの長さ
							tmpPtr = Runtime.InteropServices.Marshal.AllocHGlobal(tmpLen)
							Runtime.InteropServices.Marshal.Copy(bytSysEx, 0, tmpPtr, tmpLen)
							mHDR.lpData = tmpPtr.ToInt64
							mHDR.dwBufferLength = tmpLen
							mHDR.dwFlags = 0
							mHDR.dwBytesRecorded = 0
							mHDR.dwUser = 0
							midiOutPrepareHeader(hMid, mHDR, Len(mHDR))
							ii = midiOutLongMsg(hMid, mHDR, Len(mHDR))
							Do While midiOutUnprepareHeader(hMid, mHDR, Len(mHDR)) = 65 ' MIDIERR_STILLPLAYING: 送信が終わるまで待つ
								System.Threading.Thread.Sleep(1)
							Loop
							Runtime.InteropServices.Marshal.FreeHGlobal(tmpPtr)
							' After a mode reset every track is pushed 20
							' quarter-note-milliseconds later to give the device time; during a
							' seek sysExWaitCt is also set, and the seek thread sleeps that many
							' milliseconds.
							If sysExFlag <> 0 Then ' モード異常設定時だけ実行
								ii = 20 '' 待ち時間 / 20ミリ秒
								If VBMIDI_SeekFlag = 0 Then sysExWaitCt = 51
								For trkNo = 1 To CByte(MIDI_Track)
									VBMIDI_TrkCounter(trkNo) += ii * (MIDI_Tempo \ 1000)
								Next
							End If
						Case &HFF
							If lpb = &HFF Then VBMIDI_DataPos(i) -= 1
							VBMHF = MIDIDATA(VBMIDI_DataPos(i) + 1)
							VBMHL = MIDIDATA(VBMIDI_DataPos(i) + 2)
							VBMIDI_DataPos(i) += 3
							Select Case VBMHF
								Case 6
									' Only the first byte of the marker is kept, and only a
									' one-byte marker "A" or "B" acts as a loop point.
									VBMTxt = Chr(MIDIDATA(VBMIDI_DataPos(i)))
									VBMIDI_DataPos(i) += VBMHL
									If VBMHL = 1 Then
										Select Case Asc(VBMTxt)
											Case 65 ' A
												MIDI_LoopStart = VBMIDI_DataPos(i)
												' Marker A saves every track's position, flags,
												' status and running status, with counters taken
												' relative to the marker's own track.
												For trkNo = 1 To CByte(MIDI_Track) ' 全トラックの位置とカウンタ(A からの差分)を保存
													VBMIDI_RPGTLoopPos(trkNo) = VBMIDI_DataPos(trkNo) : VBMIDI_LoopTrkCounter(trkNo) = VBMIDI_TrkCounter(trkNo) - VBMIDI_TrkCounter(i)
													VBMIDI_LoopTrkFlag(trkNo) = VBMIDI_Flag(trkNo) : VBMIDI_LoopTrkStatus(trkNo) = VBMIDI_TrkStatus(trkNo) : VBMIDI_LoopRunStat(trkNo) = VBMIDI_RunStat(trkNo)
												Next
												VBMIDI_LoopTrkFlag(i) = 0 ' このトラックは A の次のデルタタイムから
											Case 66 ' B
												If VBMIDI_LoopFlag = 0 Then
													' Marker B rewinds only while the loop flag is 0.
													MidiReset() ' B と同時刻の後のトラックのノートオフは送られない
													For trkNo = 1 To CByte(MIDI_Track) ' 全トラックを A の時点に戻す
														VBMIDI_DataPos(trkNo) = VBMIDI_RPGTLoopPos(trkNo) : VBMIDI_TrkCounter(trkNo) = VBMIDI_LoopTrkCounter(trkNo)
														VBMIDI_Flag(trkNo) = VBMIDI_LoopTrkFlag(trkNo) : VBMIDI_TrkStatus(trkNo) = VBMIDI_LoopTrkStatus(trkNo) : VBMIDI_RunStat(trkNo) = VBMIDI_LoopRunStat(trkNo)
													Next
													VBMIDI_LoopTime = MIDI_SongStart
													' Counters were saved relative to marker A's track,
													' so restarting the global counter at zero keeps
													' every track in step.
													VBMIDI_Counter = 0
													VBMIDI_LoopCount += 1
												End If
										End Select
									End If
								Case &H2F
									' Marks this track finished, then searches for any track still
									' at status 0; when none is found playback stops and the
									' engine exits at once.
									VBMIDI_TrkStatus(i) = &HFF
									b = 1
									Do
										If VBMIDI_TrkStatus(b) = 0 Then Exit Do
										b += 1
										If b > MIDI_Track Then MidiStop() : Exit Sub
									Loop
								Case &H51
									' Pending due times are in old-tempo units: the time still to
									' wait is divided by the old milliseconds per quarter and
									' multiplied by the new. 240000 left at 500 ms becomes 480,
									' then 120000 at 250 ms.
									oldTempo = MIDI_Tempo
									counterDiff = 0
									EventData(1) = MIDIDATA(VBMIDI_DataPos(i))
									EventData(2) = MIDIDATA(VBMIDI_DataPos(i) + 1)
									EventData(3) = MIDIDATA(VBMIDI_DataPos(i) + 2)
									VBMIDI_DataPos(i) += 3
									MIDI_Tempo = "&h" & HexB(EventData(1)) & HexB(EventData(2)) & HexB(EventData(3))
									For b = 1 To MIDI_Track
										If VBMIDI_TrkCounter(b) > VBMIDI_Counter Then
											counterDiff = VBMIDI_TrkCounter(b) - VBMIDI_Counter ' カウンタ差分
											counterDiff \= (oldTempo \ 1000) ' ms への変換
											counterDiff *= (MIDI_Tempo \ 1000) ' 新テンポ ms への変換
											' Subtracting the remaining gap and adding the
											' rescaled one sets the due time to VBMIDI_Counter
											' plus counterDiff.
											If VBMIDI_TrkCounter(b) > 0 Then VBMIDI_TrkCounter(b) = VBMIDI_TrkCounter(b) - (VBMIDI_TrkCounter(b) - VBMIDI_Counter) + counterDiff
										End If
									Next
								Case Else
									VBMTxt = ""
									' Other meta events are read as text and skipped; after the
									' loop b equals the length, so the position moves past the
									' data.
									For b = 0 To VBMHL - 1
										VBMTxt += Chr(MIDIDATA(VBMIDI_DataPos(i) + b))
									Next
									VBMIDI_DataPos(i) += b
							End Select
					End Select
					' Every event, handled or not, hands the track back to delta reading.
					VBMIDI_Flag(i) = 0
				End If
			Loop
		Next
		Exit Sub

L3:     MidiStop()
	End Sub

	Function HexB(ByRef temp As Byte) As String
		' Two-digit uppercase hex, with a leading zero for values below 16.
		HexB = Right("00" & Hex(temp), 2)
	End Function

	Function CnvTime1(ByRef temp As Integer) As String
		' Turns milliseconds into mm:ss.cc; 83450 gives 01:23.45. Str puts a space before a
		' non-negative number, which Mid drops.
		CnvTime1 = Right("00" & Mid(Str(Int(temp) \ 60000), 2), 2) & _
		":" & Right("00" & Mid(Str(Int(temp) \ 1000 Mod 60), 2), 2) & _
		"." & Right("00" & Mid(Str((Int(temp) Mod 1000) \ 10), 2), 2)
	End Function

	Function CnvTime2(ByRef temp As Integer) As String
		' Same as CnvTime1 without hundredths; 83450 gives 01:23.
		CnvTime2 = Right("00" & Mid(Str(Int(temp) \ 60000), 2), 2) & ":" & _
		Right("00" & Mid(Str(Int(temp) \ 1000 Mod 60), 2), 2)
	End Function

	''' <summary>
	''' Walks the file one step at a time without sending anything, counting steps in MIDI_SongTime
	''' until every track has ended, and records where loop markers A and B fall and the song title.
	''' Returns &amp;HFF on a bad header or too many tracks.
	''' </summary>
	Function MidiTime(ByVal fname As String) As Integer
		Dim fNo As Short = FreeFile()
		Dim x As Integer, i As Integer, b As Integer
		Dim tmHF As Short, tmHL As Byte, tmHZ As Short
		Dim tmTr(VBMIDI_MAXTRK) As Integer, tmDTime As Short
		Dim MIDIDATA As Byte()
		Dim EventData(4) As Byte, tmTrNo(VBMIDI_MAXTRK) As Integer, tmStat(VBMIDI_MAXTRK) As Short, tmEvst(VBMIDI_MAXTRK) As Integer, tmRunst(VBMIDI_MAXTRK) As Byte
		Dim tmFlag(VBMIDI_MAXTRK) As Short
		Dim tekytr As Short, blHex As String
		Dim TrkCounter As Integer
		Dim tmpTempo As Integer, tmpDtime As Integer
		Dim TrkCounter2 As Long
		fNo = FreeFile()
		ReDim MIDIDATA(FileLen(fname) - 1)
		FileOpen(fNo, fname, OpenMode.Binary, OpenAccess.Read, OpenShare.Shared)
		FileGet(fNo, MIDIDATA)
		FileClose(fNo)
		' The same header and track checks as MidiOpen, but on a local copy of the file, so the
		' loaded song is not disturbed.
		If (MIDIDATA(0) <> &H4D) Or (MIDIDATA(1) <> &H54) Or (MIDIDATA(2) <> &H68) Or (MIDIDATA(3) <> &H64) Then MidiTime = &HFF : Exit Function
		tmHF = "&h" & HexB(MIDIDATA(8)) & HexB(MIDIDATA(9))
		tmHZ = "&h" & HexB(MIDIDATA(10)) & HexB(MIDIDATA(11))
		If tmHZ > VBMIDI_MAXTRK Then MidiTime = &HFF : Exit Function
		tmDTime = CInt("&h" & HexB(MIDIDATA(12)) & HexB(MIDIDATA(13)))
		x = 1
		For i = 1 To tmHZ
L0:
			If (MIDIDATA(x) = 77 AndAlso (MIDIDATA(x + 1) = &H54 And MIDIDATA(x + 2) = &H72 And MIDIDATA(x + 3) = &H6B)) Then
			Else
				x += 1
				If x <= UBound(MIDIDATA) - 1 Then GoTo L0
			End If
			x += 8
			tmTr(i) = x
		Next i
		MIDI_SongTime = 0
		MIDI_SongStart = 0
		MIDI_SongEnd = 0
		tmpTempo = 500000
		TrkCounter = 0
		For i = 1 To tmHZ
			tmTrNo(i) = tmTr(i)
			tmStat(i) = 0
		Next
' One pass over all tracks is one step: the counter then grows by one division's worth, the same
' growth as one millisecond of playback at interval 1.
L4:     For tekytr = 1 To tmHZ
			Do While tmStat(tekytr) <> &HFF AndAlso tmEvst(tekytr) <= TrkCounter
				If tmFlag(tekytr) = 0 Then
					tmpDtime = 0
					Do
						b = MIDIDATA(tmTrNo(tekytr))
						tmpDtime += b Mod &H80
						tmTrNo(tekytr) += 1
						If b < &H80 Then Exit Do
						tmpDtime *= &H80
					Loop
					' Due times use the same scaling by milliseconds per quarter as MidiEngine, so
					' the step count matches playback time.
					tmEvst(tekytr) += tmpDtime * (tmpTempo \ 1000)
					tmFlag(tekytr) = 1
				Else
					b = MIDIDATA(tmTrNo(tekytr))
					' With running status the position is stepped back one so the fixed sizes
					' below (3 for channel events, 2 for program and pressure) cover the two or
					' one data bytes.
					If b < &H80 Then b = tmRunst(tekytr) : tmTrNo(tekytr) -= 1
					tmRunst(tekytr) = CType(b, Byte)
					Select Case b
						Case &H80 To &H8F, &H90 To &H9F, &HA0 To &HAF, &HB0 To &HBF, &HE0 To &HEF
							tmTrNo(tekytr) += 3
						Case &HC0 To &HDF
							tmTrNo(tekytr) += 2
						Case &HF0
							' SysEx is skipped by its single length byte plus the status and
							' length bytes.
							tmpDtime = MIDIDATA(tmTrNo(tekytr) + 1)
							tmTrNo(tekytr) += tmpDtime + 2
						Case &HFF
							tmHF = MIDIDATA(tmTrNo(tekytr) + 1)
							tmHL = MIDIDATA(tmTrNo(tekytr) + 2)
							tmTrNo(tekytr) += 3
							Select Case tmHF
								Case 6
									blHex = Chr(MIDIDATA(tmTrNo(tekytr)))
									tmTrNo(tekytr) += tmHL
									If tmHL = 1 Then
										Select Case Asc(blHex)
											Case 65 'A
												' The marker times are the step counts at which A
												' and B were met.
												MIDI_SongStart = MIDI_SongTime
											Case 66 ' B
												MIDI_SongEnd = MIDI_SongTime
										End Select
									End If
								Case &H2F
									tmStat(tekytr) = &HFF
									b = 1
									Do
										If tmStat(b) = 0 Then Exit Do
										b += 1
										' Jumps out of the step loop once all tracks have ended.
										If b > tmHZ Then GoTo L5
									Loop
								Case &H51
									' tmpDtime briefly holds the old tempo so pending due times
									' can be rescaled as in MidiEngine.
									tmpDtime = tmpTempo
									TrkCounter2 = 0
									EventData(1) = MIDIDATA(tmTrNo(tekytr))
									EventData(2) = MIDIDATA(tmTrNo(tekytr) + 1)
									EventData(3) = MIDIDATA(tmTrNo(tekytr) + 2)
									tmTrNo(tekytr) += 3
									tmpTempo = "&h" & HexB(EventData(1)) & HexB(EventData(2)) & HexB(EventData(3))
									For b = 1 To tmHZ
										If tmEvst(b) > TrkCounter Then
											TrkCounter2 = tmEvst(b) - TrkCounter
											TrkCounter2 \= (tmpDtime \ 1000) ' ms への変換
											TrkCounter2 *= (tmpTempo \ 1000) ' 新テンポ ms への変換
											If tmEvst(b) > 0 Then tmEvst(b) = tmEvst(b) - (tmEvst(b) - TrkCounter) + TrkCounter2
										End If
									Next
								Case 1, 3
									blHex = "" : tmpDtime = 0
									For i = 0 To tmHL - 1
										' A byte from &H80 to &HA0 is held and joined with the
										' next byte into one double-byte character code; other
										' bytes become single characters.
										If MIDIDATA(tmTrNo(tekytr) + i) < &H80 Or MIDIDATA(tmTrNo(tekytr) + i) > &HA0 Or tmpDtime <> 0 Then
											blHex = blHex & Chr(tmpDtime * 256 + MIDIDATA(tmTrNo(tekytr) + i))
											tmpDtime = 0
										Else
											tmpDtime = MIDIDATA(tmTrNo(tekytr) + i)
										End If
									Next i

									' Only the first track sets the title: a type 1 text event
									' only while the title is still empty, a type 3 event always.
									If tekytr = 1 AndAlso (tmHF = 1 And MIDI_Title = "" Or tmHF = 3) Then MIDI_Title = blHex
									tmTrNo(tekytr) += i
								Case Else
									blHex = ""
									For i = 0 To tmHL - 1
										blHex = blHex & Chr(MIDIDATA(tmTrNo(tekytr) + i))
									Next
									tmTrNo(tekytr) += i
							End Select
					End Select
					tmFlag(tekytr) = 0
				End If
			Loop
		Next
		TrkCounter += tmDTime
		MIDI_SongTime += 1
		GoTo L4
L5:
		' Marker A with no B ends the loop at the end of the song; a missing marker or an end
		' before the start clears both.
		If (MIDI_SongStart > 0) And (MIDI_SongEnd = 0) Then MIDI_SongEnd = MIDI_SongTime
		If MIDI_SongStart = 0 Or MIDI_SongEnd = 0 Or MIDI_SongStart > MIDI_SongEnd Then MIDI_SongStart = 0 : MIDI_SongEnd = 0
		If MIDI_SongStart > MIDI_SongEnd Then MIDI_SongStart = 0
		' Trims trailing spaces from the title one at a time.
		For i = 1 To Len(MIDI_Title)
			If Not (Mid(MIDI_Title, Len(MIDI_Title), 1) = " ") Then Exit For Else MIDI_Title = Mid(MIDI_Title, 1, Len(MIDI_Title) - 1)
		Next

	End Function

	''' <summary>
	''' Always stores the volume, but only sends it while playing. Mode 0 sends scaled expression to
	''' each channel; mode 1 sends one fixed 8-byte SysEx whose byte 6 carries the volume.
	''' </summary>
	Sub MIDI_VolumeSet(ByVal v As Short)
		VBMIDI_Volume = v
		If VBMIDI_Status = vsSTOP Then Exit Sub
		Select Case VBMIDI_MasterVolumeFlag
			Case 0
				Dim lpc As Integer
				For lpc = 1 To 16
					' Scaling matches MidiEngine: stored expression 100 with volume 90 sends 63.
					v = MIDI_CC11(lpc) - (&H7F - VBMIDI_Volume)
					If v < 0 Then v = 0
					lngMessage = "&H" & HexB(v) & HexB(&HB) & HexB((&HB0 + (lpc - 1)))
					midiOutShortMsg(hMid, lngMessage)
				Next
			Case 1
				ReDim bytSysEx(7)
				bytSysEx(0) = 240
				bytSysEx(1) = 127
				bytSysEx(2) = 127
				bytSysEx(3) = 4
				bytSysEx(4) = 1
				bytSysEx(5) = 0
				bytSysEx(6) = CByte(VBMIDI_Volume)
				bytSysEx(7) = 247
				Dim tmpLen As Short = 8
				Dim tmpPtr = Runtime.InteropServices.Marshal.AllocHGlobal(tmpLen)
				Runtime.InteropServices.Marshal.Copy(bytSysEx, 0, tmpPtr, tmpLen)
				mHDR.lpData = tmpPtr.ToInt64
				mHDR.dwBufferLength = tmpLen
				mHDR.dwFlags = 0
				mHDR.dwBytesRecorded = 0
				mHDR.dwUser = 0
				midiOutPrepareHeader(hMid, mHDR, Len(mHDR))
				midiOutLongMsg(hMid, mHDR, Len(mHDR))
				Do While midiOutUnprepareHeader(hMid, mHDR, Len(mHDR)) = 65 ' MIDIERR_STILLPLAYING: 送信が終わるまで待つ
					System.Threading.Thread.Sleep(1)
				Loop
				Runtime.InteropServices.Marshal.FreeHGlobal(tmpPtr)
		End Select
	End Sub

	'--------------------------------------------------------------------------------

	'   機能 : ボリュームを初期化
	'   入力 : Integer - 0:CC07, 1:SysEx
	' 戻り値 : なし

	'--------------------------------------------------------------------------------
	Sub MIDI_VolumeInit(ByVal flag As Integer)
		' Mode 0 sends the unscaled stored expression value to each channel; mode 1 sends the
		' 8-byte message with &H7F in the volume byte.
		Select Case flag
			Case 0
				Dim lpc As Integer
				For lpc = 1 To 16
					lngMessage = "&H" & HexB(MIDI_CC11(lpc)) & HexB(&HB) & HexB((&HB0 + (lpc - 1)))
					midiOutShortMsg(hMid, lngMessage)
				Next
			Case 1
				ReDim bytSysEx(7)
				bytSysEx(0) = 240
				bytSysEx(1) = 127
				bytSysEx(2) = 127
				bytSysEx(3) = 4
				bytSysEx(4) = 1
				bytSysEx(5) = 0
				bytSysEx(6) = &H7F
				bytSysEx(7) = 247
				Dim tmpLen As Short = 8
				Dim tmpPtr = Runtime.InteropServices.Marshal.AllocHGlobal(tmpLen)
				Runtime.InteropServices.Marshal.Copy(bytSysEx, 0, tmpPtr, tmpLen)
				mHDR.lpData = tmpPtr.ToInt64
				mHDR.dwBufferLength = tmpLen
				mHDR.dwFlags = 0
				mHDR.dwBytesRecorded = 0
				mHDR.dwUser = 0
				midiOutPrepareHeader(hMid, mHDR, Len(mHDR))
				midiOutLongMsg(hMid, mHDR, Len(mHDR))
				Do While midiOutUnprepareHeader(hMid, mHDR, Len(mHDR)) = 65 ' MIDIERR_STILLPLAYING: 送信が終わるまで待つ
					System.Threading.Thread.Sleep(1)
				Loop
				Runtime.InteropServices.Marshal.FreeHGlobal(tmpPtr)
		End Select
	End Sub

	'--------------------------------------------------------------------------------

	'   機能 : プログラムチェンジのプログラム部分を再設定する
	'   入力 : なし
	' 戻り値 : なし

	'--------------------------------------------------------------------------------
	Sub MIDI_ProgramSet()
		Dim lpc As Integer

		If VBMIDI_Status = vsSTOP Then Exit Sub

		' Per channel, sends controller 0, then controller 32, then the stored program. &HAF + lpc
		' is the controller status for channel lpc - 1, so lpc 1 gives &HB0.
		For lpc = 1 To 16
			Select Case VBMIDI_BankMode
				Case 255 ' No Set
					lngMessage = "&H" & HexB(0) & HexB(0) & HexB(&HAF + lpc) '' Bank Control
				Case 1, 2, 3, 4 ' CC00
					lngMessage = "&H" & HexB(MIDI_CC00(lpc)) & HexB(0) & HexB(&HAF + lpc) '' Bank Control
				Case 101, 102, 103, 104 ' Do Not Set Warning
					lngMessage = "&H" & HexB(0) & HexB(0) & HexB(&HAF + lpc) '' Bank Control
				Case Else '' 0:GS 他
					lngMessage = "&H" & HexB(MIDI_CC00(lpc)) & HexB(0) & HexB(&HAF + lpc) '' Bank Control
			End Select
			midiOutShortMsg(hMid, lngMessage)

			Select Case VBMIDI_BankMode
				Case 255 ' No Set
					lngMessage = "&H" & HexB(0) & HexB(32) & HexB(&HAF + lpc) '' Bank Control
				Case 1, 2, 3, 4 ' CC00
					' Modes 1 to 4 and 101 to 104 send the mode modulo 100 as controller 32; mode
					' 255 sends 0 for both bank bytes.
					lngMessage = "&H" & HexB(VBMIDI_BankMode Mod 100) & HexB(32) & HexB(&HAF + lpc) '' Bank Control
				Case 101, 102, 103, 104 ' Do Not Set Warning
					lngMessage = "&H" & HexB(VBMIDI_BankMode Mod 100) & HexB(32) & HexB(&HAF + lpc) '' Bank Control
				Case Else '' 0:GS 他
					lngMessage = "&H" & HexB(MIDI_CC32(lpc)) & HexB(32) & HexB(&HAF + lpc) '' Bank Control
			End Select
			midiOutShortMsg(hMid, lngMessage)

			lngMessage = "&H" & HexB(MIDI_PC(lpc)) & HexB(&HC0 + lpc - 1) ' Program Change
			midiOutShortMsg(hMid, lngMessage)
		Next
	End Sub

	''' <summary>
	''' Wraps a periodic winmm timer event and raises Tick from its callback, which runs outside the
	''' UI thread.
	''' </summary>
	Public Class MyTimer
		Public Delegate Sub TickEventHandler() ' イベントの型
		Public Event Tick As TickEventHandler ' イベントの登録
		Private m_TimerID As Integer ' タイマH
		Private m_Interval As Integer ' タイマーの間隔
		''' <summary>
		''' Kept in a field so the delegate handed to timeSetEvent stays alive as long as the
		''' instance.
		''' </summary>
		Private m_Delegate As TimeProcDelegate ' タイマイベント関数
		'Winmm.dllに定義されている関数を宣言
		Public Declare Function timeSetEvent Lib "winmm.dll" (ByVal uDelay As Integer, ByVal uResolution As Integer, ByVal lpFunction As TimeProcDelegate, ByVal dwUser As Integer, ByVal uFlags As Integer) As Integer
		Public Declare Function timeKillEvent Lib "winmm.dll" (ByVal uID As Integer) As Integer
		Public Declare Function timeBeginPeriod Lib "winmm.dll" (ByVal uPeriod As Integer) As Integer
		Public Declare Function timeEndPeriod Lib "winmm.dll" (ByVal uPeriod As Integer) As Integer

		Public Sub New()
			'タイマー精度の設定(最も精度を上げる)
			Dim uPeriod As Integer = timeBeginPeriod(1)
			m_Delegate = New TimeProcDelegate(AddressOf TimeProc)
			If uPeriod = TIMERR_NOCANDO Then
				MessageBox.Show("timeBeginPeriod に失敗しました。")
			End If
		End Sub
		Public Sub Start(ByVal Interval As Integer)
			'タイマーの起動
			m_TimerID = timeSetEvent(Interval, 1, m_Delegate, 0, 1)
		End Sub
		Public Sub [Stop]()
			'タイマーの停止
			timeKillEvent(m_TimerID)
		End Sub
		Public Sub TimeProc(ByVal uID As Integer, ByVal uMsg As Integer, ByVal dwUser As Integer, ByVal dw1 As Integer, ByVal dw2 As Integer)
			'デリゲートの呼出
			RaiseEvent Tick()
		End Sub

		Public Const TIMERR_BASE As Integer = 96
		Public Const TIMERR_NOERROR As Integer = 0
		Public Const TIMERR_NOCANDO As Integer = (TIMERR_BASE + 1)
		Public Const TIMERR_STRUCT As Integer = (TIMERR_BASE + 33)
	End Class
	Public Delegate Sub TimeProcDelegate(ByVal uID As Integer, ByVal uMsg As Integer, ByVal dwUser As Integer, ByVal dw1 As Integer, ByVal dw2 As Integer)

	'--------------------------------------------------------------------------------

	'   機能 : MIDI データを sTime だけ頭出しする
	'   入力 : Double - 演奏時間
	' 戻り値 : なし

	'--------------------------------------------------------------------------------
	Public Function MidiSeek(ByRef sTime As Double) As Integer

		' A seek is ignored while stopped or while another seek runs; the vsSEEK bit marks one as
		' running until ThreadTask clears it.
		If VBMIDI_Status = vsSTOP Then Exit Function
		If (VBMIDI_Status And vsSEEK) = vsSEEK Then Exit Function
		VBMIDI_Status = VBMIDI_Status Or vsSEEK
		VBMIDI_SeekFlag = 1
		Dim i As Short

		' A target behind the current time, or under 5000, restarts every track from its start,
		' since tracks can only be stepped forward. Loop snapshots are not reset here.
		If (VBMIDI_Time > sTime) Or (sTime < 5000) Then
			For i = 1 To MIDI_Track
				VBMIDI_DataPos(i) = VBMIDI_TrkStart(i)
				VBMIDI_TrkCounter(i) = 0
				VBMIDI_TrkStatus(i) = 0
				VBMIDI_Flag(i) = 0
				VBMIDI_RunStat(i) = 0
			Next i
			VBMIDI_Counter = 0
			VBMIDI_Time = 0
			VBMIDI_LoopTime = 0
			VBMIDI_LoopCount = 0
			MIDI_Tempo = 500000
		End If

		' The number of one-millisecond steps the thread must run; from time 10000 to 30000 that
		' is 20000.
		SeekTimeCounter = sTime - VBMIDI_Time
		VBMIDI_PlayFlag = 0
		' With the seek flag 0 the tick handler stops driving the engine and MidiEngine holds back
		' note messages while the thread steps.
		VBMIDI_SeekFlag = 0
		sysExFlag = 0
		VBMIDI_SeekCtPer = 0
		SeekCtPer_old = SeekTimeCounter

		trd = New System.Threading.Thread(AddressOf ThreadTask)
		trd.IsBackground = True
		trd.Start()

	End Function
	Public SeekTimeCounter As Double
	Public SeekCtPer_old As Double
	Public trd As System.Threading.Thread

	' スレッドオブジェクト
	Private Sub ThreadTask()
		' Each step does what one timer tick at interval 1 does, but as fast as the thread can
		' run; the counter and times grow in step.
		MidiReset()
		Do While Not SeekTimeCounter < 1
			If sysExWaitCt > 0 Then
				System.Threading.Thread.Sleep(sysExWaitCt)
				sysExWaitCt = 0
			End If
			VBMIDI_Counter += MIDI_DTime
			MidiEngine()
			SeekTimeCounter -= 1
			VBMIDI_LoopTime += 1
			VBMIDI_Time += 1
			' Progress as a percentage of the steps first needed; halfway through 20000 steps it
			' is 50.
			VBMIDI_SeekCtPer = CShort(((SeekCtPer_old - SeekTimeCounter) / SeekCtPer_old) * 100)
		Loop

		MidiReset()

		If (VBMIDI_Status And vsSEEK) = vsSEEK Then VBMIDI_Status = VBMIDI_Status Xor vsSEEK
		' For about 500 ms after the seek, channel messages are held back, then the seek flag
		' returns to &HFF and the tick handler drives playback again.
		SeekWaitCounter = 500
		VBMIDI_SeekFlag = &HFF
	End Sub

	Private Sub aTimer_Tick() Handles aTimer.Tick
		' MIDIデータ取得タイマーイベント
		On Error Resume Next 'エラーなら次へ
		' After a mode-reset SysEx, ticks are skipped, 2 counts at a time, until the wait count is
		' used up.
		If sysExWaitCt > 0 Then sysExWaitCt -= 2 : Exit Sub
		If (VBMIDI_SeekFlag = &HFF And VBMIDI_Status = vsPLAY) Then
			' The counter grows by one division per millisecond of interval, but playback time
			' only grows while the engine is not halted.
			VBMIDI_Counter += MIDI_DTime * VBMIDI_Interval
			If VBMIDI_PlayFlag <> &HFF Then
				VBMIDI_Time += VBMIDI_Interval  '' 演奏時間
				VBMIDI_LoopTime += VBMIDI_Interval  '' ループ時間
			End If
			If SeekWaitCounter > 0 Then
				SeekWaitCounter -= VBMIDI_Interval
			End If
			MidiEngine()
		End If
	End Sub
	Friend WithEvents aTimer As MyTimer


End Module
