' Reads two playlist layouts from a file number that the caller has already opened. The tracks go
' into the shared SONGDATA array, and SONGMAX grows as slots are filled. Both loaders handle "#"
' header lines the same way and store them in the PL_ globals. Every header except #PATHFLAG is
' taken only when the load offset is 0, so a load at a later offset adds tracks without replacing
' the header. Format4 takes one comma-separated track per line and places the tracks one after
' another from PlusNo. Format3 reads key=value lines and places each track at its own number plus
' the offset.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Imports System.IO
Imports AxMediaPlayer
Module Module2

    ''' <summary>
    ''' Reads a comma-separated playlist from the open file number fn into SONGDATA. PlusNo decides
    ''' whether header fields are taken and is the slot the first track goes to.
    ''' </summary>
    Public Function ListLoad_Format4(ByVal fn As Short, ByVal PlusNo As Short) As Short
        ' Any runtime error jumps to error_, which returns 255 and leaves SONGMAX as it was at
        ' that moment; a normal finish returns the default 0.
        On Error GoTo error_

        Dim bp As Short
        Dim temp As String
        Dim temp2 As String
        Dim sp As Short

        ' sp is the slot the next accepted track will fill.
        sp = PlusNo
        ' Sizes SONGDATA to end at slot PlusNo before reading, keeping the slots before it. Each
        ' accepted track then moves sp on by one.
        ReDim Preserve SONGDATA(sp)

        Do Until EOF(fn)

            temp = LineInput(fn)
            ' Lines starting with # are header directives; every other line is a track row.
            If Mid(temp, 1, 1) = "#" Then

                ' The key is the text before the first space, uppercased so "#title Foo" matches;
                ' a line with no space keeps its case and gets an empty value, so "#TITLE" alone
                ' clears the title but "#title" alone matches nothing.
                bp = InStr(1, temp, " ")
                If bp Then
                    temp2 = StrConv(Mid(temp, 1, bp - 1), VbStrConv.Uppercase)
                    temp = Mid(temp, bp + 1)
                Else
                    temp2 = temp
                    temp = ""
                End If

                Select Case temp2
                    Case "#TITLE"
                        ' Headers are applied only on a load at slot 0, so appending a second list
                        ' keeps the first list's header.
                        If PlusNo = 0 Then PL_GAMETITLE = temp
                    Case "#MEMO1"
                        If PlusNo = 0 Then PL_MEMO1 = temp
                    Case "#MEMO2"
                        If PlusNo = 0 Then PL_MEMO2 = temp
                    Case "#MEMO3"
                        If PlusNo = 0 Then PL_MEMO3 = temp
                    Case "#GRPFILE"
                        If PlusNo = 0 Then
                            ' One leading backslash is dropped, e.g. "\gfx\a.grp" is stored as
                            ' "gfx\a.grp".
                            If Mid(temp, 1, 1) = "\" Then temp = Mid(temp, 2)
                            PL_GRPFILE = temp
                        End If
                    Case "#PATHFLAG"
                        ' This applies at any offset, compares case-sensitively, and only ever
                        ' sets the flag to 1; "OFF" leaves it as it was.
                        If temp = "ON" Then PL_PATHFLAG = 1
                    Case "#CODE"
                        If PlusNo = 0 Then PL_CODE = temp
                    Case "#PATH"
                        If PlusNo = 0 Then PL_SONGPATH = temp
                End Select
            Else

                ' The leading column is the format tag, and temp keeps the remaining columns for
                ' the reads below.
                temp2 = StrColGet(temp, ",")
                temp = StrColCut(temp, ",")

                ' A row with an empty tag or a tag starting with // is skipped without moving sp.
                If temp2 <> "" And Mid(temp2, 1, 2) <> "//" Then

                    ' This grows the array so that slot sp exists, and raises SONGMAX to the
                    ' highest slot written during the load.
                    If sp > SONGMAX Then
                        SONGMAX = sp
                        ReDim Preserve SONGDATA(SONGMAX)
                    End If

                    Select Case temp2
                        Case "WAV"
                            SONGDATA(sp).SONGMODE = MODE_WAV
                        Case "WAV2"
                            SONGDATA(sp).SONGMODE = MODE_WAV2
                        Case "OGG"
                            SONGDATA(sp).SONGMODE = MODE_OGG
                        Case "DEC"
                            SONGDATA(sp).SONGMODE = MODE_DEC
                        Case "MOV"
                            SONGDATA(sp).SONGMODE = MODE_MOV
                        Case "WAV3"
                            SONGDATA(sp).SONGMODE = MODE_PCM
                        Case "WAV+"
                            SONGDATA(sp).SONGMODE = MODE_PCM2
                        Case "OGG+"
                            SONGDATA(sp).SONGMODE = MODE_OGG2
                        Case "MIDI"
                            SONGDATA(sp).SONGMODE = MODE_MIDI
                        Case "CD"
                            SONGDATA(sp).SONGMODE = MODE_CD
                        Case Else
                            ' An unknown tag gets mode 255, which keeps the row from being counted
                            ' below.
                            SONGDATA(sp).SONGMODE = 255
                    End Select

                    SONGDATA(sp).SONGFILE = StrColGet(temp, ",")
                    temp = StrColCut(temp, ",")

                    SONGDATA(sp).SONGTITLE = StrColGet(temp, ",")
                    temp = StrColCut(temp, ",")

                    SONGDATA(sp).SONGTIME = Val(StrColGet(temp, ","))
                    temp = StrColCut(temp, ",")

                    SONGDATA(sp).SONGFLAG = Val(StrColGet(temp, ","))
                    temp = StrColCut(temp, ",")

                    SONGDATA(sp).SONGSTART = Val(StrColGet(temp, ","))
                    temp = StrColCut(temp, ",")

                    SONGDATA(sp).SONGEND = Val(StrColGet(temp, ","))
                    temp = StrColCut(temp, ",")
                    ' The movie and fade columns are read every time, empty or not, e.g.
                    ' "OGG,a.ogg,Intro,90,1,0,0,,3" gives no movie and fade 3.
                    SONGDATA(sp).SONGMOVIE = StrColGet(temp, ",")
                    temp = StrColCut(temp, ",")
                    SONGDATA(sp).SONGFADETIME = Val(StrColGet(temp, ","))
                    temp = StrColCut(temp, ",")

                    ' Only a row with a known tag and a file name advances sp; otherwise the next
                    ' row overwrites this slot. For example, "MP3,a.mp3,..." at sp 0 fills slot 0,
                    ' but sp stays 0.
                    If SONGDATA(sp).SONGMODE <> 255 And SONGDATA(sp).SONGFILE <> "" Then
                        sp = sp + 1

                    End If
                End If
            End If
        Loop
        ' SONGMAX ends at the last accepted track, so a rejected last line leaves no row.
        SONGMAX = sp - 1

        Exit Function
error_:

        ListLoad_Format4 = 255
    End Function
    ''' <summary>
    ''' Reads a sectioned playlist. Header # lines are handled until #SONGDATA_START; after that,
    ''' SONGNO=n selects slot n+plusNo, and the field lines that follow fill that slot. Returns 255
    ''' on a runtime error and 0 otherwise.
    ''' </summary>
    Public Function ListLoad_Format3(ByVal fn As Short, ByVal plusNo As Short) As Short

        On Error GoTo error_

        Dim bp As Short
        Dim temp As String
        Dim temp2 As String
        Dim sp As Short
        ' ln is the section state (0 for header, 1 for track block) and starts at 0; sp also
        ' starts at 0, so field lines before any SONGNO write to slot 0.
        Dim ln As Short

        Do Until EOF(fn)

            temp = LineInput(fn)

            Select Case ln

                Case 0

                    ' In the header state, lines that do not start with # are ignored.
                    If Mid(temp, 1, 1) = "#" Then

                        bp = InStr(1, temp, " ")
                        If bp Then
                            temp2 = StrConv(Mid(temp, 1, bp - 1), VbStrConv.Uppercase)
                            temp = Mid(temp, bp + 1)
                        Else
                            temp2 = temp
                            temp = ""
                        End If

                        Select Case temp2
                            Case "#TITLE"
                                If plusNo = 0 Then PL_GAMETITLE = temp
                            Case "#MEMO1"
                                If plusNo = 0 Then PL_MEMO1 = temp
                            Case "#MEMO2"
                                If plusNo = 0 Then PL_MEMO2 = temp
                            Case "#MEMO3"
                                If plusNo = 0 Then PL_MEMO3 = temp
                            Case "#GRPFILE"
                                If plusNo = 0 Then
                                    If Mid(temp, 1, 1) = "\" Then temp = Mid(temp, 2)
                                    PL_GRPFILE = temp
                                End If
                            Case "#CODE"
                                If plusNo = 0 Then PL_CODE = temp
                            Case "#SONGDATA_START"
                                ' From here on, lines are read as key=value pairs.
                                ln = 1
                            Case "#PATHFLAG"
                                If temp = "ON" Then PL_PATHFLAG = 1
                            Case "#PATH"
                                If plusNo = 0 Then PL_SONGPATH = temp
                        End Select
                    End If

                Case 1

                    ' In the track state, lines without = are ignored; the key is uppercased and
                    ' the value keeps its own case and spacing.
                    bp = InStr(1, temp, "=")
                    If bp Then

                        temp2 = StrConv(Mid(temp, 1, bp - 1), VbStrConv.Uppercase)
                        temp = Mid(temp, bp + 1)

                        Select Case temp2
                            Case "SONGNO"
                                ' With plusNo 5, SONGNO=3 gives slot 8; a non-numeric value reads
                                ' as 0, and a negative result is clamped to 0.
                                sp = Val(temp) + plusNo
                                If sp < 0 Then sp = 0

                                ' Growth happens when sp is at least SONGMAX. For example, SONGMAX
                                ' 6 and sp 8 give SONGMAX 8 and slots 0..8; a lower-numbered track
                                ' leaves SONGMAX unchanged, since it is never lowered here.
                                If sp + 1 > SONGMAX Then
                                    SONGMAX = sp
                                    ReDim Preserve SONGDATA(SONGMAX)
                                End If

                            Case "SONGMODE"

                                ' The mode is stored as the number given, not mapped from a tag,
                                ' and is not checked.
                                SONGDATA(sp).SONGMODE = Val(temp)
                            Case "SONGFILE"
                                SONGDATA(sp).SONGFILE = temp
                            Case "SONGTITLE"

                                SONGDATA(sp).SONGTITLE = temp
                            Case "SONGTIME"
                                SONGDATA(sp).SONGTIME = Val(temp)
                            Case "SONGFLAG"
                                SONGDATA(sp).SONGFLAG = Val(temp)
                            Case "SONGSTART"
                                SONGDATA(sp).SONGSTART = Val(temp)
                            Case "SONGEND"
                                SONGDATA(sp).SONGEND = Val(temp)
                            Case "SONGMOVIE"
                                SONGDATA(sp).SONGMOVIE = temp
                            Case "SONGFADETIME"
                                SONGDATA(sp).SONGFADETIME = Val(temp)
                            ' This key ends the block only when written with =, e.g.
                            ' "#SONGDATA_END="; a bare "#SONGDATA_END" has no = and is skipped.
                            Case "#SONGDATA_END"
                                ln = 0
                        End Select
                    End If
            End Select
        Loop

        Exit Function
error_:
        ListLoad_Format3 = 255
    End Function
End Module
