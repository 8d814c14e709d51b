' Routes MIDI playback commands to one of two engines picked by SYS_MIDIMODE: value 0 drives the
' frmMPLAY.MPLAY1 player control, and value 1 drives the Midi* engine routines and their VBMIDI_*
' and MIDI_* globals. MIDI_SetData fills SONGTEMP for a new list entry, while the other routines
' work on NOWSONG. MIDI_cmdOpen loads NOWSONG.SONGFILE and stores its length back into NOWSONG,
' and play, pause, seek and stop then act on the loaded song. MIDI_LoopSet turns the song's
' SONGFLAG and LOOP_FLAG into the active engine's loop setting. With any other SYS_MIDIMODE value,
' neither engine is touched.
Option Strict Off
Option Explicit On
Module MIDPLAY
    '-----------------------------------------------------------
    '   MIDIデータopern
    '-----------------------------------------------------------
    Public Function MIDI_cmdOpen(ByRef i As Short) As Short
        ' Returns 0 on success, 255 when the player control reports a zero duration, 250 when the
        ' Midi engine opens a format 2 file, or the MidiOpen code itself when it is above 200.
        Dim errNo As Integer
        Select Case SYS_MIDIMODE
            Case 0
                frmMPLAY.MPLAY1.FileName = NOWSONG.SONGFILE
                If frmMPLAY.MPLAY1.Duration = 0 Then errNo = 255
            Case 1        'Int-MIDI
                errNo = MidiOpen(NOWSONG.SONGFILE)
                ' A format 2 file returns 250 here, before any length is read, so NOWSONG keeps
                ' the times it already had.
                If errNo = 0 And MIDI_Format = 2 Then
                    MIDI_cmdOpen = 250
                    Exit Function
                End If
        End Select
        '       Check Error
        If (errNo > 200) Then
            ' Only codes above 200 end the open; a MidiOpen result from 1 to 200 passes on and the
            ' length is still read.
            MIDI_cmdOpen = CShort(errNo)
            Exit Function
        End If
        '       Check song length
        Select Case SYS_MIDIMODE
            Case 0
                '       Windows MIDI Entry
                NOWSONG.SONGTIME = frmMPLAY.MPLAY1.Duration
                ' The selection spans the whole song, from 0 to Duration.
                frmMPLAY.MPLAY1.SelectionStart = 0
                frmMPLAY.MPLAY1.SelectionEnd = frmMPLAY.MPLAY1.Duration
            Case 1
                '       VBMIDI
                '★Int MIDIエンジン
                MidiTime(NOWSONG.SONGFILE)
                ' The engine's values are divided by 1000 before NOWSONG stores them, so an
                ' MIDI_SongTime of 95500 becomes 95.5. SONGSTART and SONGEND come from the same
                ' span that MIDI_Seek adds once per loop.
                NOWSONG.SONGTIME = MIDI_SongTime / 1000
                NOWSONG.SONGSTART = MIDI_SongStart / 1000
                NOWSONG.SONGEND = MIDI_SongEnd / 1000
                If MIDI_Title <> "" Then NOWSONG.SONGTITLE = MIDI_Title
        End Select
        MIDI_cmdOpen = 0
    End Function
    ''' <summary>
    ''' Returns 0 after playback starts, or 100 through the On Error handler when any runtime error
    ''' is raised along the way.
    ''' </summary>
    Public Function MIDI_cmdPlay() As Object
        On Error GoTo MIDI_ErrorCheck
MPLAY_START:
        Select Case SYS_MIDIMODE
            Case 0
                '       Windows MIDI Entry
                frmMPLAY.MPLAY1.Rate = 1
                ' Rate is set to 1 before Play, and the control is hidden once playback starts.
                frmMPLAY.MPLAY1.Play()
                frmMPLAY.MPLAY1.Visible = False
            Case 1
                '       VBMIDI
                ''★Int　MIDIエンジン 
                '   MIDI演奏中のドアを開けて閉めた場合にMIDIが演奏されない現象を防止
                '   ※但し、FM音源の数値を下げないと小さな時限スキマにて演奏されない場合がある
                Application.DoEvents()
                System.Threading.Thread.Sleep(200)
                ' The engine interval is taken from the OP_MidiEngInt option and set before
                ' MidiPlay starts.
                VBMIDI_Interval = OP_MidiEngInt
                MidiPlay()
        End Select
        MIDI_cmdPlay = 0
        Exit Function
MIDI_ErrorCheck:
        MIDI_cmdPlay = 100
        Exit Function
    End Function
    ''' <summary>
    ''' i = 0 pauses and any other value resumes. The player control resumes through Play, while the
    ''' Midi engine gets the same MidiPause call in both directions.
    ''' </summary>
    Public Sub MIDI_cmdPause(ByRef i As Short)
        If i = 0 Then
            Select Case SYS_MIDIMODE
                Case 0
                    frmMPLAY.MPLAY1.Pause()
                Case 1
                    MidiPause()
            End Select
        Else
            Select Case SYS_MIDIMODE
                Case 0
                    frmMPLAY.MPLAY1.Play()
                Case 1
                    MidiPause()
            End Select
        End If
    End Sub
    Public Sub MIDI_cmdStop()
        Select Case SYS_MIDIMODE
            Case 0
                frmMPLAY.MPLAY1.Stop()
                ' Clearing FileName after Stop leaves the control with no song until MIDI_cmdOpen
                ' sets one again.
                frmMPLAY.MPLAY1.FileName = ""
            Case 1
                MidiStop()
        End Select
    End Sub
    ''' <summary>
    ''' i is a position in seconds. The player control takes it as is, while the Midi engine works
    ''' in thousandths, so i is scaled by 1000.
    ''' </summary>
    Public Sub MIDI_Seek(ByRef i As Double)
        Dim bk1 As Short
        Dim pos As Double
        Select Case SYS_MIDIMODE
            Case 0
                '       Windows MIDI Entry
                frmMPLAY.MPLAY1.CurrentPosition = i
            Case 1
                '       FBPLAY 3.x Seek Enable
                bk1 = 0
                pos = i * 1000
                ' Once the song has looped, VBMIDI_Time includes one span of (MIDI_SongEnd -
                ' MIDI_SongStart) per loop, so that span is added to pos as well. Example: start
                ' 2000, end 62000, one loop and i = 10 give pos 70000.
                If VBMIDI_LoopCount > 0 Then
                    pos = pos + ((MIDI_SongEnd - MIDI_SongStart) * VBMIDI_LoopCount)
                End If
                ' A target behind the current time is a backward seek: pos drops back to the bare
                ' i * 1000, and if that lies past MIDI_SongStart the loop count is kept in bk1. In
                ' the example, a VBMIDI_Time of 80000 exceeds 70000, so pos becomes 10000 and bk1
                ' becomes 1.
                If VBMIDI_Time > pos Then
                    ' BackSeek
                    pos = i * 1000
                    If pos > MIDI_SongStart Then
                        bk1 = VBMIDI_LoopCount
                    End If
                End If
                MidiSeek(pos)
                ' After the seek, the saved count is written back and VBMIDI_Time moves forward by
                ' the loop spans again (60000 in the example). With no loops, or with a target at
                ' or before MIDI_SongStart, bk1 stays 0 and nothing is restored.
                If bk1 <> 0 Then
                    VBMIDI_LoopCount = bk1
                    VBMIDI_Time = VBMIDI_Time + ((MIDI_SongEnd - MIDI_SongStart) * VBMIDI_LoopCount)
                End If
        End Select
    End Sub
    ''' <summary>
    ''' The player control moves forward by value. The Midi engine always seeks 5000 ahead of
    ''' VBMIDI_Time, which is 5 seconds on the thousandths scale that MIDI_Seek uses.
    ''' </summary>
    Public Sub MIDI_cmdFast(ByVal value As Integer)
        Select Case SYS_MIDIMODE
            Case 0
                '       Windows MIDI Entry 
                frmMPLAY.MPLAY1.CurrentPosition = frmMPLAY.MPLAY1.CurrentPosition + value
            Case 1
                '       VBMIDI
                MidiSeek(VBMIDI_Time + 5000)
        End Select
    End Sub
    ''' <summary>
    ''' Works like MIDI_cmdFast but backward, and both branches clamp at 0, so rewinding from 3000
    ''' in the Midi engine seeks to 0.
    ''' </summary>
    Public Sub MIDI_cmdPrev(ByVal value As Integer)
        Dim mCurrentPosition As Double
        Select Case SYS_MIDIMODE
            Case 0
                '       Windows MIDI Entry
                mCurrentPosition = frmMPLAY.MPLAY1.CurrentPosition
                mCurrentPosition = mCurrentPosition - value
                If mCurrentPosition < 0 Then mCurrentPosition = 0
                frmMPLAY.MPLAY1.CurrentPosition = mCurrentPosition
            Case 1
                '       VBMIDI
                mCurrentPosition = VBMIDI_Time - 5000
                If mCurrentPosition < 0 Then mCurrentPosition = 0
                MidiSeek(mCurrentPosition)
        End Select
    End Sub
    '-----------------------------------------------------------
    '   MIDIデータ設定
    '-----------------------------------------------------------
    Public Function MIDI_SetData(ByRef fname As String) As Short
        '   Set Data
        If Mid(fname, 2, 1) = ":" And OP_DrvPathFlag = 1 Then
            ' With OP_DrvPathFlag = 1, a name whose second character is a colon loses its drive
            ' letter, so "D:\Music\a.mid" is stored as "\Music\a.mid".
            SONGTEMP.SONGFILE = Mid(fname, 3)
        Else
            SONGTEMP.SONGFILE = fname
        End If
        ' The title always comes from the full name, and GetFile keeps the leading separator, so
        ' "D:\Music\a.mid" gets the title "\a.mid".
        SONGTEMP.SONGTITLE = GetFile(fname)
        SONGTEMP.SONGFLAG = OP_OpenFlag
        SONGTEMP.SONGMODE = MODE_MIDI
        ' The times stay 0 until MIDI_cmdOpen reads them from the file; the function always
        ' returns 0.
        SONGTEMP.SONGTIME = 0
        SONGTEMP.SONGSTART = 0
        SONGTEMP.SONGEND = 0
        MIDI_SetData = 0
    End Function
    ''' <summary>
    ''' The player control is set to play once. For the Midi engine, a song with SONGFLAG 0 follows
    ''' LOOP_FLAG (0 gives 255, 1 gives 0), and SONGFLAG 1 or 2 gives 255. Any other SONGFLAG or
    ''' LOOP_FLAG value leaves VBMIDI_LoopFlag as it was.
    ''' </summary>
    Public Sub MIDI_LoopSet()
        Select Case SYS_MIDIMODE
            Case 0
                frmMPLAY.MPLAY1.PlayCount = 1
            Case 1
                Select Case NOWSONG.SONGFLAG
                    Case 0
                        Select Case LOOP_FLAG
                            Case 0
                                VBMIDI_LoopFlag = 255
                            Case 1
                                VBMIDI_LoopFlag = 0
                        End Select
                    Case 1, 2
                        VBMIDI_LoopFlag = 255
                End Select
        End Select
    End Sub
End Module
