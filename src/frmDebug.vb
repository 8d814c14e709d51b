' A debugging window that writes snapshots of the player's shared runtime state as text through
' DebugWrite: the current song, the file cache list, both media player controls and the MIDI
' engine's variables. Each Tools menu item reads these globals and frmMPLAY's controls at the
' moment of the click and changes none of them. Closing by the user only hides the form, so it can
' be reopened later.
Option Strict Off
Option Explicit On
Public Class frmDebug
    Private Sub frmDebug_FormClosing(ByVal sender As Object, _
                    ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        '終了後にアンロードされないため閉じる処理をオーパーライド

        e.Cancel = (e.CloseReason = CloseReason.UserClosing)
        ' A close by the user is cancelled above, so the form is not disposed and can be shown
        ' again with its log intact; a shutdown or Application.Exit goes through.
        Me.Visible = False

    End Sub

    Private Sub frmDebug_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' Only the value 1 makes the window stay on top; any other setting keeps the default
        ' z-order.
        If OP_FormTopMost = 1 Then Me.TopMost = True

        Me.Refresh()

    End Sub

    Private Sub MenuDispClear_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuDispClear.Click
        ' This discards everything written to the window so far; there is no undo.
        Me.TextBox1.Text = ""

    End Sub

    ''' <summary>
    ''' Prints the list number and the fields of NOWSONG. MPLAY1's own file name is printed next to
    ''' SONGFILE so the two can be compared.
    ''' </summary>
    Private Sub MenuTool1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuTool1.Click

        DebugWrite("---Nowsong-------------------------------------")
        DebugWrite("LIST No.=" & SONGNO)
        DebugWrite("SONGMODE=" & NOWSONG.SONGMODE)
        DebugWrite("SONGFILE=" & NOWSONG.SONGFILE)
        DebugWrite("  (WMP64=" & frmMPLAY.MPLAY1.FileName & ")")
        DebugWrite("SONGTITLE=" & NOWSONG.SONGTITLE)
        DebugWrite("SONGTIME=" & NOWSONG.SONGTIME)
        DebugWrite("SONGFLAG=" & NOWSONG.SONGFLAG)
        DebugWrite("SONGSTART=" & NOWSONG.SONGSTART)
        DebugWrite("SONGEND=" & NOWSONG.SONGEND)
        DebugWrite("SONGMOVIE=" & NOWSONG.SONGMOVIE)
        DebugWrite("SONGFADETIME=" & NOWSONG.SONGFADETIME)
        DebugWrite("-----------------------------------------------")
    End Sub

    Private Sub MenuTool2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuTool2.Click

        DebugWrite("---Cache---------------------------------------")
        ' The upper bound is inclusive, so WvBufCt acts as the highest index rather than a count.
        ' For example, WvBufCt = 3 prints entries 0 through 3, which is four lines.
        For i = 0 To WvBufCt
            DebugWrite("No." & i & "/" & WvBuf(i).FILENAME & " (Pri=" & WvBuf(i).flag & ")")
        Next
        DebugWrite("-----------------------------------------------")

    End Sub


    Private Sub MenuTool3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuTool3.Click
        ' Toggle ON/OFF
        If MenuTool3.Checked = True Then
            MenuTool3.Checked = False
        Else
            MenuTool3.Checked = True
        End If


    End Sub

    ''' <summary>
    ''' Both player controls are dumped with the same property list, so their positions, selections
    ''' and states line up for comparison.
    ''' </summary>
    Private Sub MenuTool4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuTool4.Click
        DebugWrite("---PLAYER STATE--------------------------------")
        DebugWrite("PLAYSTATE=" & PlayerState)
        With frmMPLAY.MPLAY1
            DebugWrite("PLAYER1-CurrentPosition=" & .CurrentPosition)
            DebugWrite("PLAYER1-Duration=" & .Duration)
            DebugWrite("PLAYER1-FileName=" & .FileName)
            DebugWrite("PLAYER1-PlayCount=" & .PlayCount)
            DebugWrite("PLAYER1-PlayState=" & .PlayState)
            DebugWrite("PLAYER1-SelectionStart=" & .SelectionStart)
            DebugWrite("PLAYER1-SelectionEnd=" & .SelectionEnd)
            DebugWrite("PLAYER1-Visible=" & .Visible)
        End With
        With frmMPLAY.MPLAY2
            DebugWrite("PLAYER2-CurrentPosition=" & .CurrentPosition)
            DebugWrite("PLAYER2-Duration=" & .Duration)
            DebugWrite("PLAYER2-FileName=" & .FileName)
            DebugWrite("PLAYER2-PlayCount=" & .PlayCount)
            DebugWrite("PLAYER2-PlayState=" & .PlayState)
            DebugWrite("PLAYER2-SelectionStart=" & .SelectionStart)
            DebugWrite("PLAYER2-SelectionEnd=" & .SelectionEnd)
            DebugWrite("PLAYER2-Visible=" & .Visible)
        End With

        DebugWrite("-----------------------------------------------")
    End Sub

    Private Sub MenuClose1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuClose1.Click
        ' This still passes through frmDebug_FormClosing, which decides whether the form is only
        ' hidden.
        Me.Close()
    End Sub

    Private Sub MenuTool5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuTool5.Click
        DebugWrite("---VB MIDI ENGINE-------------------------------")

        'VB MIDI ENGINE 内部変数確認
        DebugWrite("MIDI Status=" & VBMIDI_Status)
        DebugWrite("MIDI Volume=" & VBMIDI_Volume)
        DebugWrite("Track " & MIDI_Track)
        DebugWrite("Format " & MIDI_Format)
        DebugWrite("Delta Time " & MIDI_DTime)
        ' MIDI tempo is microseconds per quarter note, and 60,000,000 divided by it gives beats
        ' per minute. For example, 500000 gives 120. A tempo below 1 prints 0 instead, which
        ' avoids dividing by zero.
        If MIDI_Tempo < 1 Then
            DebugWrite("Tempo " & 0)
        Else
            DebugWrite("Tempo " & 60000000 \ MIDI_Tempo)
        End If
        DebugWrite("-----------------------------------------------")
        ' Channels are indexed 1 to 16 in these arrays, so element 0 is never printed.
        For i = 1 To 16
            DebugWrite("Ch" & i & "/PC=" & MIDI_PC(i) & "(CC00:" & MIDI_CC00(i) & "/CC32:" & MIDI_CC32(i) & ")")
        Next
        DebugWrite("-----------------------------------------------")
        DebugWrite("MIDI Counter " & VBMIDI_Counter)
        ' Tracks are indexed from 1. If MIDI_Track is 0, as when no file is loaded, this loop
        ' prints nothing.
        For i = 1 To MIDI_Track
            DebugWrite("Trk" & i & "/TrackStart=" & VBMIDI_TrkStart(i) & "/TrkCt=" & VBMIDI_TrkCounter(i))
        Next
        DebugWrite("-----------------------------------------------")

    End Sub
End Class
