' Shows a small notice about the song now playing, then fades it in, holds it and fades it out.
' CtTimerON fills the labels from the current song and playlist globals, picks a picture, sizes
' the form and places it in a corner of the screen, then sets MainCounter to 1 and starts Timer1.
' Timer1_Tick moves through the display stages by MainCounter, and a click on the form or any of
' its controls ends the notice at once. The form is never closed; it is hidden by zero opacity and
' by moving it to 9999,9999.
Imports System.IO

Public Class frmNotice

    ''' <summary>
    ''' Stage value: 1 fades in, 10 to 120 holds, 121 to 900 fades out, and anything else (such as 0
    ''' or 999) stops the timer.
    ''' </summary>
    Dim MainCounter As Short
    ''' <summary>
    ''' Starts at 255, which IDSearch never returns (it gives 0 to 30 or 999), so the first picture
    ''' lookup always goes through LinkArc.FileArc.
    ''' </summary>
    Dim oldID As Short = 255

    Private Sub Timer1_Tick(sender As System.Object, e As System.EventArgs) Handles Timer1.Tick

        Select Case MainCounter
            Case 1
                'フェイドインの処理
                If Me.Opacity = 1 Then
                    MainCounter = 10
                    If frmDebug.MenuTool3.Checked Then DebugWrite("Timer11(Notice) sub-B", 0)
                End If
                Me.Opacity = Me.Opacity + 0.05
            ' Each tick adds one, so the count runs from 10 to 121 over 111 ticks, and 121 falls
            ' into the fade-out case on the next tick.
            Case 10 To 120
                '表示時間の処理
                MainCounter = MainCounter + 1
                If MainCounter > 120 Then
                    If frmDebug.MenuTool3.Checked Then DebugWrite("Timer11(Notice) sub-C", 0)
                End If
            Case 121 To 900
                'フェイドアウトの処理
                If Me.Opacity < 0.05 Then
                    ' 999 sends the next tick to Case Else, which stops and hides the form.
                    MainCounter = 999
                Else
                    Me.Opacity = Me.Opacity - 0.05
                End If
            Case Else
                Timer1.Enabled = False
                If frmDebug.MenuTool3.Checked Then DebugWrite("OFF - Timer11(Notice)", 0)
                Me.Top = 9999
                Me.Left = 9999
                Me.Opacity = 0
        End Select

    End Sub

    Public Sub CtTimerON()

        ' No notice is shown without a title, while not playing, or when notices are turned off.
        If NOWSONG.SONGTITLE = "" Then Exit Sub
        If PlayerState <> "PLAY" Then Exit Sub
        '通知を行なわない設定の場合
        If OP_NoticeFlag = 0 Then Exit Sub

        Dim fpc As Integer                 '画面の高さ
        Dim fpl As Integer                 '画面の幅
        Dim MyPath As String
        Dim id As Short

        '曲番号
        Me.lblSongNo.Text = Mid(Str(SONGNO + 1), 2) & "/" & Mid(Str(SONGMAX + 1), 2) & "  (" & CnvTime(NOWSONG.SONGTIME) & ")"
        If NOWSONG.SONGFLAG = 0 Then
            Me.lblSongNo.Text = Me.lblSongNo.Text & "　*LOOP対応"
        End If
        If NOWSONG.SONGMODE = MODE_MOV Or NOWSONG.SONGMOVIE <> "" Then
            Me.lblSongNo.Text = Me.lblSongNo.Text & "　*MOVIE"
        End If
        Me.lblSongName.Text = NOWSONG.SONGTITLE
        Me.lblMemo.Text = PL_MEMO1
        Me.lblListTitle.Text = PL_GAMETITLE

        '画像情報の保持
        MyPath = ""
        'IMGフォルダを優先する
        If Dir(FBP_PATH & "\IMG\" & PL_CODE & ".JPG", FileAttribute.Normal) <> vbNullString Then
            MyPath = FBP_PATH & "\IMG\" & PL_CODE & ".JPG"
        Else
            '該当IDがあるかの検索
            id = IDSearch(If(PL_CODE, ""))
            If id <> 999 Then
                ' The same index as last time reads the temp file instead of calling
                ' LinkArc.FileArc again.
                If id = oldID Then
                    MyPath = WinTempPATH & "\tempdata.dat"
                Else
                    MyPath = LinkArc.FileArc("FBPGRP.DAT", id)
                End If
                If Dir(MyPath, FileAttribute.Normal) = vbNullString Then
                    MyPath = FBP_PATH & "\IMG\noimage.jpg"
                End If
            Else
                MyPath = FBP_PATH & "\IMG\noimage.jpg"
            End If
            oldID = id
        End If

        ' When even noimage.jpg is missing, the picture box is cleared.
        If Dir(MyPath, FileAttribute.Normal) <> vbNullString Then
            'ファイルの表示
            Dim FS As System.IO.FileStream = _
             New System.IO.FileStream(MyPath, System.IO.FileMode.Open, System.IO.FileAccess.Read)
            Dim img As System.Drawing.Image = Me.pctImage.Image
            ' A copy is shown, as an image read from a stream needs that stream, closed below.
            Using FSImage As System.Drawing.Image = System.Drawing.Image.FromStream(FS)
                Me.pctImage.Image = New System.Drawing.Bitmap(FSImage)
            End Using
            FS.Close()
            FS.Dispose()
            ' The picture shown before is released.
            If img IsNot Nothing Then img.Dispose()
        Else
            'イメージの削除
            If Me.pctImage.Image IsNot Nothing Then
                Me.pctImage.Image.Dispose()
                Me.pctImage.Image = Nothing
            End If
        End If

        fpc = Screen.GetWorkingArea(Me).Bottom
        fpl = Screen.GetWorkingArea(Me).Right
        Dim sw As Integer = 0

        ' Label width plus 90, clamped: label 180 gives 270 and becomes 300, label 200 gives 290
        ' and stays, and anything over 400 becomes 400.
        sw = lblSongName.Width + 90
        If sw < 280 Then sw = 300
        If sw > 400 Then sw = 400
        Me.Width = sw

        ' 0 is top left, 1 top right, 2 bottom left, any other value bottom right, each 16 pixels
        ' inside the working area.
        Select Case OP_NoticeDisp
            Case 0
                Me.Top = 16
                Me.Left = 16
            Case 1
                Me.Top = 16
                Me.Left = fpl - Me.Width - 16
            Case 2
                Me.Top = fpc - Me.Height - 16
                Me.Left = 16
            Case Else
                Me.Top = fpc - Me.Height - 16
                Me.Left = fpl - Me.Width - 16
        End Select

        ' The padding is added only after the form width has been worked out from the label.
        lblSongName.Text = NOWSONG.SONGTITLE & Space(50)

        '表示開始
        MainCounter = 1
        Timer1.Enabled = True
        If frmDebug.MenuTool3.Checked Then
            DebugWrite("ON - Timer11(Notice)", 0)
        End If

    End Sub

    ''' <summary>
    ''' Any click hides the notice the same way as the end of the fade-out; the next CtTimerON
    ''' resets MainCounter.
    ''' </summary>
    Private Sub frmNotice_Click(sender As Object, e As System.EventArgs) Handles Me.Click, lblSongNo.Click, lblSongName.Click, _
                                                                                 lblMemo.Click, lblListTitle.Click, pctImage.Click
        Timer1.Enabled = False
        If frmDebug.MenuTool3.Checked Then DebugWrite("OFF - Timer11(Notice)", 0)
        Me.Top = 9999
        Me.Left = 9999
        Me.Opacity = 0

    End Sub

    ''' <summary>
    ''' Returns the zero-based index of the upper-cased name in the list, or 999 if it is not there;
    ''' an empty name gives 999. The index is passed with FBPGRP.DAT to LinkArc.FileArc.
    ''' </summary>
    Private Function IDSearch(fname As String) As Short

        Dim ConvName() As String = New String() {"BR4", "DIN", "ED1", "ED3", "ED4", "ED5", "ED6FC", _
                                                 "ED6SC", "ED6TC", "GEN1", "GURU", "LM", "MONA", "MOON", _
                                                 "NISHI", "SOR_F", "SOR_O", "VM1", "VM2", "VMJ", "XANA", _
                                                 "YS12C", "YS1C", "YS1E", "YS2C", "YS2E", "YS6", "YSF", _
                                                 "YSO", "ZWEI", "ZWEI2"}

        Dim i As Integer
        For i = 0 To ConvName.Length - 1
            If ConvName(i) = StrConv(fname, VbStrConv.Uppercase, 0) Then
                IDSearch = i
                Exit Function
            End If
        Next

        IDSearch = 999

    End Function

End Class
