' Stand-in for the Windows Media Player 6.4 ActiveX control (MPLAY1 and MPLAY2 on frmMPLAY).
' There is no sound device here, so it plays nothing, but it keeps real figures: setting
' FileName reads the file's length (WAVE fmt and data chunks, AVI avih header with the picture
' size, MIDI tempo map through NAudio.Midi, OGG through NVorbis, MP3 through NLayer), and while
' "playing" the position moves with real time x Rate over SelectionStart to SelectionEnd, played
' PlayCount times (0: for ever). Position and state are worked out when they are read.
Imports System.Collections.Generic
Imports System.Diagnostics
Imports System.IO
Imports System.Text

Namespace MediaPlayer
    Public Enum MPPlayStateConstants
        mpStopped = 0
        mpPaused = 1
        mpPlaying = 2
    End Enum

    Public Enum MPDisplaySizeConstants
        mpDefaultSize = 0
        mpHalfSize = 1
        mpDoubleSize = 2
        mpFullScreen = 3
        mpFitToSize = 4
    End Enum
End Namespace

Namespace AxMediaPlayer
    Public Class _MediaPlayerEvents_DblClickEvent
        Public button As Short
    End Class

    Public Delegate Sub _MediaPlayerEvents_DblClickEventHandler(ByVal sender As Object, ByVal e As _MediaPlayerEvents_DblClickEvent)

    Public Class AxMediaPlayer
        Inherits Control
        Implements System.ComponentModel.ISupportInitialize

        Public Event DblClick As _MediaPlayerEvents_DblClickEventHandler

        Public Property OcxState As AxHost.State
        Public Property Volume As Integer
        Public Property Balance As Integer
        Public Property Mute As Boolean
        Public Property AutoStart As Boolean = True
        Public Property DisplaySize As MediaPlayer.MPDisplaySizeConstants
        Public Property ShowControls As Boolean = True
        Public Property EnableContextMenu As Boolean = True
        Public Property ClickToPlay As Boolean = True
        Public Property SendMouseClickEvents As Boolean
        Public Property SendKeyboardEvents As Boolean

        Private ReadOnly mClock As Stopwatch = Stopwatch.StartNew()
        Private mMark As Double             ' clock seconds up to which mPos is worked out
        Private mFileName As String = ""
        Private mDuration As Double
        Private mWidth As Integer
        Private mHeight As Integer
        Private mPos As Double
        Private mSelStart As Double
        Private mSelEnd As Double
        Private mPlayCount As Integer = 1
        Private mPasses As Integer          ' passes ended since Play from stopped
        Private mRate As Double = 1
        Private mState As MediaPlayer.MPPlayStateConstants = MediaPlayer.MPPlayStateConstants.mpStopped

        ' Setting a file stops the player, reads the file's length (0 when it cannot be read) and
        ' makes the whole file the selection; "" leaves no file.
        Public Property FileName As String
            Get
                Return mFileName
            End Get
            Set(ByVal value As String)
                mState = MediaPlayer.MPPlayStateConstants.mpStopped
                mFileName = value
                mDuration = 0
                mWidth = 0
                mHeight = 0
                If value <> "" Then
                    Try
                        ReadLength(value)
                    Catch
                        mDuration = 0
                    End Try
                End If
                mPos = 0
                mSelStart = 0
                mSelEnd = mDuration
                If AutoStart And value <> "" Then Play()
            End Set
        End Property

        Public ReadOnly Property Duration As Double
            Get
                Return mDuration
            End Get
        End Property

        Public ReadOnly Property ImageSourceWidth As Integer
            Get
                Return mWidth
            End Get
        End Property

        Public ReadOnly Property ImageSourceHeight As Integer
            Get
                Return mHeight
            End Get
        End Property

        ' A new position is kept within the selection.
        Public Property CurrentPosition As Double
            Get
                Advance()
                Return mPos
            End Get
            Set(ByVal value As Double)
                Advance()
                mPos = Math.Min(Math.Max(value, mSelStart), mSelEnd)
            End Set
        End Property

        ' A negative start (the old interface's default -1) is the beginning of the file.
        Public Property SelectionStart As Double
            Get
                Return mSelStart
            End Get
            Set(ByVal value As Double)
                Advance()
                mSelStart = Math.Min(Math.Max(value, 0), mDuration)
            End Set
        End Property

        ' A negative end (the old interface's default -1), or one past the file, is its end.
        Public Property SelectionEnd As Double
            Get
                Return mSelEnd
            End Get
            Set(ByVal value As Double)
                Advance()
                If value < 0 Or value > mDuration Then value = mDuration
                mSelEnd = value
            End Set
        End Property

        Public Property PlayCount As Integer
            Get
                Return mPlayCount
            End Get
            Set(ByVal value As Integer)
                Advance()
                mPlayCount = value
            End Set
        End Property

        Public Property Rate As Double
            Get
                Return mRate
            End Get
            Set(ByVal value As Double)
                Advance()
                mRate = value
            End Set
        End Property

        Public ReadOnly Property PlayState As MediaPlayer.MPPlayStateConstants
            Get
                Advance()
                Return mState
            End Get
        End Property

        ' From stopped, play starts at the position unless it lies outside the selection; from
        ' paused it goes on.
        Public Sub Play()
            Advance()
            If mState = MediaPlayer.MPPlayStateConstants.mpStopped Then
                mPasses = 0
                If mPos < mSelStart Or mPos >= mSelEnd Then mPos = mSelStart
            End If
            mState = MediaPlayer.MPPlayStateConstants.mpPlaying
        End Sub

        Public Sub Pause()
            Advance()
            If mState = MediaPlayer.MPPlayStateConstants.mpPlaying Then mState = MediaPlayer.MPPlayStateConstants.mpPaused
        End Sub

        ' Stop keeps the position.
        Public Sub [Stop]()
            Advance()
            mState = MediaPlayer.MPPlayStateConstants.mpStopped
        End Sub

        ' Moves a playing position on by the time passed. Each time it reaches the selection end a
        ' pass ends: it goes back to the selection start, or, once PlayCount passes have ended
        ' (or the selection is empty), it stays at the end and the player stops.
        Private Sub Advance()
            Dim clock As Double = mClock.Elapsed.TotalSeconds
            If mState = MediaPlayer.MPPlayStateConstants.mpPlaying Then
                mPos += (clock - mMark) * mRate
                Do While mPos >= mSelEnd
                    mPasses += 1
                    If (mPlayCount > 0 And mPasses >= mPlayCount) Or mSelEnd <= mSelStart Then
                        mPos = mSelEnd
                        mState = MediaPlayer.MPPlayStateConstants.mpStopped
                        Exit Do
                    End If
                    mPos = mSelStart + (mPos - mSelEnd)
                Loop
            End If
            mMark = clock
        End Sub

        ' Reads Duration (and the picture size of an AVI) from the file, known by its first bytes.
        Private Sub ReadLength(ByVal path As String)
            Using fs As FileStream = File.OpenRead(path)
                Dim head(11) As Byte
                fs.Read(head, 0, 12)
                fs.Position = 0
                Dim magic As String = Encoding.ASCII.GetString(head, 0, 4)
                If magic = "RIFF" Then
                    ReadRiff(New BinaryReader(fs))
                ElseIf magic = "MThd" Then
                    ReadMidi(New NAudio.Midi.MidiFile(fs, False))
                ElseIf magic = "OggS" Then
                    Using ogg As New NVorbis.VorbisReader(fs, False)
                        mDuration = ogg.TotalTime.TotalSeconds
                    End Using
                ElseIf magic.StartsWith("ID3") Or (head(0) = &HFF And (head(1) And &HE0) = &HE0) Then
                    Using mp3 As New NLayer.MpegFile(fs)
                        mDuration = mp3.Duration.TotalSeconds
                    End Using
                End If
            End Using
        End Sub

        ' Walks the RIFF chunks, into LIST chunks too: a WAVE gives data size / bytes a second, an
        ' AVI gives frames x frame time and the picture size from avih.
        Private Sub ReadRiff(ByVal r As BinaryReader)
            Dim s As Stream = r.BaseStream
            Dim bytesPerSec As Double
            Dim dataSize As Double
            s.Position = 12
            Do While s.Position + 8 <= s.Length
                Dim id As String = Encoding.ASCII.GetString(r.ReadBytes(4))
                Dim size As Long = r.ReadUInt32()
                Dim start As Long = s.Position
                Select Case id
                    Case "LIST"
                        r.ReadBytes(4)
                        Continue Do
                    Case "fmt "
                        r.ReadBytes(8)
                        bytesPerSec = r.ReadUInt32()
                    Case "data"
                        dataSize = Math.Min(size, s.Length - start)
                    Case "avih"
                        Dim usPerFrame As Double = r.ReadUInt32()
                        r.ReadBytes(12)
                        Dim frames As Double = r.ReadUInt32()
                        r.ReadBytes(12)
                        mWidth = r.ReadInt32()
                        mHeight = r.ReadInt32()
                        mDuration = usPerFrame * frames / 1000000
                        Exit Sub
                End Select
                s.Position = start + size + (size And 1)
            Loop
            If bytesPerSec > 0 Then mDuration = dataSize / bytesPerSec
        End Sub

        ' The time of the last event, through the tempo changes of all tracks.
        Private Sub ReadMidi(ByVal midi As NAudio.Midi.MidiFile)
            Dim lastTick As Long
            Dim tempos As New List(Of NAudio.Midi.TempoEvent)
            For Each track As IList(Of NAudio.Midi.MidiEvent) In midi.Events
                For Each ev As NAudio.Midi.MidiEvent In track
                    If ev.AbsoluteTime > lastTick Then lastTick = ev.AbsoluteTime
                    If TypeOf ev Is NAudio.Midi.TempoEvent Then tempos.Add(ev)
                Next
            Next
            tempos.Sort(Function(a, b) a.AbsoluteTime.CompareTo(b.AbsoluteTime))
            Dim tick As Long
            Dim usPerQuarter As Double = 500000
            Dim seconds As Double
            For Each t As NAudio.Midi.TempoEvent In tempos
                seconds += (t.AbsoluteTime - tick) * usPerQuarter / midi.DeltaTicksPerQuarterNote / 1000000
                tick = t.AbsoluteTime
                usPerQuarter = t.MicrosecondsPerQuarterNote
            Next
            mDuration = seconds + (lastTick - tick) * usPerQuarter / midi.DeltaTicksPerQuarterNote / 1000000
        End Sub

        Protected Overrides Sub OnMouseDoubleClick(ByVal e As MouseEventArgs)
            MyBase.OnMouseDoubleClick(e)
            If e.Button = MouseButtons.Left Then RaiseEvent DblClick(Me, New _MediaPlayerEvents_DblClickEvent With {.button = 1})
        End Sub

        Public Sub BeginInit() Implements System.ComponentModel.ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements System.ComponentModel.ISupportInitialize.EndInit
        End Sub
    End Class
End Namespace
