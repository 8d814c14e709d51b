''' <summary>
''' Fills a read-only properties dialog from the global NOWSONG record each time the form loads:
''' title, file name, file type, folder, play time with any loop range, and file size. When
''' NOWSONG.SONGMODE is MODE_MOV, the name, folder, time and size go into the movie labels instead
''' of the audio labels. A separate movie attached to a non-movie song fills the movie labels as
''' well. Button1 closes the dialog.
''' </summary>
Public Class frmPropaty

    Private lst As ListViewItem

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Me.Close()
    End Sub

    Private Sub frmPropaty_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        ' Any failure, such as FileLen on a missing file or a bad Uri, skips that statement and
        ' carries on, so the affected label keeps its designer text.
        On Error Resume Next
        If OP_FormTopMost = 1 Then Me.TopMost = True
        Me.Font = New Font(OP_FontName, 9.0#, Drawing.FontStyle.Regular)
        Dim tmp As String
        Dim lng As Long
        Dim cnt As Long
        tmp = NOWSONG.SONGTITLE
        If tmp = "" Then
            tmp = "曲名なし"
        End If
        Me.txtSongTitle.Text = tmp
        If NOWSONG.SONGFILE <> "" Then
            'ファイル名
            tmp = GetFile(NOWSONG.SONGFILE)
            ' A leading backslash is dropped so the label shows a bare name.
            If Mid(tmp, 1, 1) = "\" Then
                tmp = Mid(tmp, 2)
            End If
            ' Everything from "#" onward is an address suffix, so it is cut from the displayed
            ' name, e.g. "disc.img#0001A000/00002000" becomes "disc.img".
            If InStr(tmp, "#") <> 0 Then
                tmp = Mid(tmp, 1, InStr(tmp, "#") - 1)
            End If
            If NOWSONG.SONGMODE <> MODE_MOV Then
                Me.lblFilename.Text = tmp
            Else
                Me.lblMovFile.Text = tmp
            End If

            'エンドレスCDアドレス
            If NOWSONG.SONGMODE <> MODE_MOV Then
                tmp = GetFile(NOWSONG.SONGFILE)
                If Mid(tmp, 1, 1) = "\" Then
                    tmp = Mid(tmp, 2)
                End If
                If InStr(tmp, "#") <> 0 Then
                    tmp = Mid(tmp, 1, InStr(tmp, "#") - 1)
                    ' The address shown is the 8 characters right after "#" in the full path, e.g.
                    ' " [Address=0001A000H]" for the example above.
                    Me.lblFilename.Text = Me.lblFilename.Text & vbLf & " [Address=" & Mid(NOWSONG.SONGFILE, InStr(NOWSONG.SONGFILE, "#") + 1, 8) & "H]"
                End If
            End If

            'ファイルの種類
            tmp = "（なし）"
            ' Modes not listed here keep "（なし）", but the type label is written only for non-movie
            ' modes.
            Select Case NOWSONG.SONGMODE
                Case MODE_WAV, MODE_WAV2
                    tmp = "WAVEファイル"
                Case MODE_OGG
                    tmp = "OGG Vorbisファイル"
                Case MODE_DEC
                    tmp = "DEC(ADPCM)ファイル"
                Case MODE_MIDI
                    tmp = "MIDIファイル"
            End Select
            If NOWSONG.SONGMODE <> MODE_MOV Then
                Me.lblType.Text = tmp
            End If

            'ディレクトリ
            If NOWSONG.SONGMODE <> MODE_MOV Then
                Me.lblFilePath.Text = GetPath(NOWSONG.SONGFILE)
            Else
                Me.lblMovPath.Text = GetPath(NOWSONG.SONGFILE)
            End If

            '再生時間
            tmp = ""
            ' A SONGFLAG of 0 adds the loop range. A SONGEND of 0 means the loop runs to SONGTIME,
            ' e.g. START=10, END=0, TIME=120 gives "(Loop: CnvTime(10)～CnvTime(120))". If START
            ' and END are both 0, no loop text is shown.
            If NOWSONG.SONGFLAG = 0 Then
                'リピート再生
                Select Case NOWSONG.SONGEND
                    Case 0
                        tmp = "  (Loop: " & CnvTime(NOWSONG.SONGSTART) & _
                                    "～" & CnvTime(NOWSONG.SONGTIME) & ")"
                    Case Else
                        tmp = "  (Loop: " & CnvTime(NOWSONG.SONGSTART) & _
                                    "～" & CnvTime(NOWSONG.SONGEND) & ")"
                End Select
                If NOWSONG.SONGSTART = 0 And NOWSONG.SONGEND = 0 Then tmp = ""
            End If
            If NOWSONG.SONGMODE <> MODE_MOV Then
                Me.lblPlayTime.Text = CnvTime(NOWSONG.SONGTIME) & tmp
            Else
                Me.lblMovTime.Text = CnvTime(NOWSONG.SONGTIME) & tmp
            End If

            'ファイルサイズ
            If InStr(NOWSONG.SONGFILE, "#") <> 0 Then
                ' For "#" entries the size is the 8 hex digits after the first "/" following "#",
                ' e.g. "/00002000" gives 8192 bytes. The "&H" prefix makes Val read the text as
                ' hexadecimal.
                lng = Val("&H" & Mid(NOWSONG.SONGFILE, InStr(InStr(NOWSONG.SONGFILE, "#"), NOWSONG.SONGFILE, "/") + 1, 8) & "&&")
            Else
                lng = FileLen(NOWSONG.SONGFILE)
            End If
            ' Above 1024 bytes, the byte count moves into parentheses after a KB or MB figure,
            ' e.g. 8192 gives "8.00 KB (8,192 byte)".
            tmp = Format(lng, "#,#") + " byte"
            If lng > 1024 Then
                If lng > 1024 * 1024 Then
                    tmp = Format(lng / (1024 * 1024), "#,#0.00") & " MB (" & tmp & ")"
                Else
                    tmp = Format(lng / 1024, "#,#0.00") & " KB (" & tmp & ")"
                End If
            End If
            If NOWSONG.SONGMODE <> MODE_MOV Then
                Me.lblFileSize.Text = tmp
            Else
                Me.lblMovFileSize.Text = tmp
                Me.lblMovSize.Text = NOWSONG_MovieX & "x" & NOWSONG_MovieY & "ピクセル"
            End If

            '動画ファイル
            If NOWSONG.SONGMOVIE <> "" And NOWSONG.SONGMODE < 10 And NOWSONG.SONGMODE <> MODE_MOV Then
                'ファイル名
                tmp = GetFile(NOWSONG.SONGMOVIE)
                If Mid(tmp, 1, 1) = "\" Then
                    tmp = Mid(tmp, 2)
                End If
                Me.lblMovFile.Text = tmp
                '場所
                tmp = NOWSONG.SONGMOVIE
                Dim url1 As Uri
                Dim url2 As Uri
                ' A second character of ":" marks an absolute drive path. Otherwise the movie path
                ' is resolved against the song's folder through Uri, e.g. "C:\music\" plus
                ' "mv\a.mpg" gives "C:\music\mv\a.mpg", and then reduced to its folder.
                If Mid(tmp, 2, 1) = ":" Then
                    tmp = GetPath(tmp)
                Else
                    If Mid(tmp, 1, 1) = "\" Then
                        tmp = Mid(tmp, 2)
                    End If
                    url1 = New Uri(GetPath(NOWSONG.SONGFILE) + "\")
                    url2 = New Uri(url1, tmp)
                    tmp = url2.LocalPath
                    tmp = GetPath(tmp)
                End If
                Me.lblMovPath.Text = tmp
                '画面サイズ
                Me.lblMovSize.Text = NOWSONG_MovieX & "x" & NOWSONG_MovieY & "ピクセル"
                '再生時間
                Me.lblMovTime.Text = CnvTime(frmMPLAY.MPLAY2.Duration)
                '動画ファイルサイズ
                If Mid(NOWSONG.SONGMOVIE, 2, 1) = ":" Then
                    ' An absolute movie path shows its size in bytes only. A relative one is
                    ' joined to the song's folder with a backslash and also gets the KB/MB form.
                    tmp = Format(FileLen(NOWSONG.SONGMOVIE), "#,#") + " byte"
                Else
                    tmp = NOWSONG.SONGMOVIE
                    If Mid(tmp, 1, 1) <> "\" Then
                        tmp = "\" & tmp
                    End If
                    cnt = FileLen(GetPath(NOWSONG.SONGFILE) & tmp)
                    tmp = Format(cnt, "#,#") + " byte"
                    If cnt > 1024 Then
                        If cnt > 1024 * 1024 Then
                            tmp = Format(cnt / (1024 * 1024), "#,#0.00") & " MB (" & tmp & ")"
                        Else
                            tmp = Format(cnt / 1024, "#,#0.00") & " KB (" & tmp & ")"
                        End If
                    End If
                End If
                Me.lblMovFileSize.Text = tmp
            End If

        End If
    End Sub
End Class
