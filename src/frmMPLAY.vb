''' <summary>
''' Hosts two MediaPlayer ActiveX controls in a movie window placed beside frmMain. The size,
''' full-screen and double-click code acts only on the player picked by NOWSONG_MovieMode (1 or 2),
''' and mute acts only on MPLAY2. The scale menu items set that player's display size and resize the
''' form from NOWSONG_MovieX/Y plus fixed margins of 20 and 70. When NOWSONG_MovieX is 0, they only
''' move the checkmark. The option flags OP_MvWinFlag, OP_MvVolume and OP_FormTopMost are shared
''' with other code and read or toggled here, and a close by the user only hides the form.
''' </summary>
Public Class frmMPLAY

    'フォームのクロージング時
    Private Sub frmMPLAY_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' A close by the user is cancelled and the form is only hidden, so this instance and its
        ' players stay alive; the close menu item and F12 end up here too. A shutdown or
        ' Application.Exit goes through. The matching menu items on frmMain are unchecked so they
        ' show the window as hidden.
        e.Cancel = (e.CloseReason = CloseReason.UserClosing) 'クロージングをキャンセル
        Me.Visible = False
        frmMain.MenuVisual3.Checked = False
        frmMain.MenuForm3.Checked = False
    End Sub

    'フォームのロード時
    Private Sub frmMPLAY_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        '初期処理
        MPLAY1.ShowControls = False
        MPLAY1.DisplaySize = MediaPlayer.MPDisplaySizeConstants.mpDefaultSize
        MPLAY1.Visible = False
        MPLAY2.ShowControls = False
        MPLAY2.DisplaySize = MediaPlayer.MPDisplaySizeConstants.mpDefaultSize
        MPLAY2.Visible = False
        MPLAY2.Volume = -9999

        ' On load the window is always placed against frmMain's right edge at the same top,
        ' whatever OP_MvWinFlag holds; MenuSizeInit_Click reuses this placement.
        Me.Top = frmMain.Top
        Me.Left = frmMain.Left + frmMain.Width

        ' Only 0 and 1 change the checkmark; any other value leaves the menu item as designed.
        Select Case OP_MvWinFlag
            Case 0
                MenuSizeInit.Checked = False
            Case 1
                MenuSizeInit.Checked = True
        End Select
        ' Only a value of 1 makes the form topmost; this code never turns it back off.
        If OP_FormTopMost = 1 Then
            Me.TopMost = True
        End If

        Me.Refresh()

    End Sub

    'オプション・サイズ１
    Private Sub MenuSize050_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuSize050.Click

        ' The checkmark moves before the guard, so the chosen scale shows even with no movie.
        ' Nothing here reapplies it when a movie starts later.
        MenuSize050.Checked = True
        MenuSize100.Checked = False
        MenuSize150.Checked = False
        MenuSize200.Checked = False

        If NOWSONG_MovieX = 0 Then Exit Sub

        ' A mode other than 1 or 2 changes no player but still resizes the form below.
        Select Case NOWSONG_MovieMode
            Case 1
                MPLAY1.DisplaySize = MediaPlayer.MPDisplaySizeConstants.mpHalfSize
            Case 2
                MPLAY2.DisplaySize = MediaPlayer.MPDisplaySizeConstants.mpHalfSize
        End Select
        With Me
            ' Integer division truncates: a 321x240 movie gives a form of 180 wide (160+20) and
            ' 190 high (120+70).
            .Width = (NOWSONG_MovieX \ 2) + 20
            .Height = (NOWSONG_MovieY \ 2) + 70
        End With
        Me.Refresh()

    End Sub
    'オプション・サイズ２
    Private Sub MenuSize100_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuSize100.Click

        MenuSize050.Checked = False
        MenuSize100.Checked = True
        MenuSize150.Checked = False
        MenuSize200.Checked = False

        If NOWSONG_MovieX = 0 Then Exit Sub

        Select Case NOWSONG_MovieMode
            Case 1
                MPLAY1.DisplaySize = MediaPlayer.MPDisplaySizeConstants.mpDefaultSize
            Case 2
                MPLAY2.DisplaySize = MediaPlayer.MPDisplaySizeConstants.mpDefaultSize
        End Select
        With Me
            ' At normal scale a 320x240 movie gives a form of 340x310.
            .Width = NOWSONG_MovieX + 20
            .Height = NOWSONG_MovieY + 70
        End With
        Me.Refresh()

    End Sub
    'オプション・サイズ4
    Private Sub MenuSize150_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuSize150.Click

        MenuSize050.Checked = False
        MenuSize100.Checked = False
        MenuSize150.Checked = True
        MenuSize200.Checked = False

        If NOWSONG_MovieX = 0 Then Exit Sub

        ' This item uses fit-to-size, so the player stretches to fill the form rather than scaling
        ' itself. Only the form's size sets the 1.5x scale.
        Select Case NOWSONG_MovieMode
            Case 1
                MPLAY1.DisplaySize = MediaPlayer.MPDisplaySizeConstants.mpFitToSize
            Case 2
                MPLAY2.DisplaySize = MediaPlayer.MPDisplaySizeConstants.mpFitToSize
        End Select
        With Me
            ' CInt rounds half to even: width 321*1.5+20 = 501.5 becomes 502, and height
            ' 240*1.5+70 gives 430.
            .Width = CInt((NOWSONG_MovieX * 1.5) + 20)
            .Height = CInt((NOWSONG_MovieY * 1.5) + 70)
        End With
        Me.Refresh()

    End Sub
    'オプション・サイズ3
    Private Sub MenuSize200_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuSize200.Click

        MenuSize050.Checked = False
        MenuSize100.Checked = False
        MenuSize150.Checked = False
        MenuSize200.Checked = True

        If NOWSONG_MovieX = 0 Then Exit Sub

        Select Case NOWSONG_MovieMode
            Case 1
                MPLAY1.DisplaySize = MediaPlayer.MPDisplaySizeConstants.mpDoubleSize
            Case 2
                MPLAY2.DisplaySize = MediaPlayer.MPDisplaySizeConstants.mpDoubleSize
        End Select
        With Me
            ' A 320x240 movie gives a form of 660x550.
            .Width = (NOWSONG_MovieX * 2) + 20
            .Height = (NOWSONG_MovieY * 2) + 70
        End With
        Me.Refresh()

    End Sub

    'オプション・サイズ4
    Private Sub MenuSizeFull_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuSizeFull.Click

        ' This menu item shares the same toggle as a double-click on either player, so the two can
        ' be mixed freely.
        FullScreenChenge()

    End Sub

    'オプション・プレイヤーを閉じる
    Private Sub MenuSizeClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuSizeClose.Click

        Me.Close()

    End Sub

    'オプション・ウィンドウ位置をプレイヤーに合わせる
    Private Sub MenuSizeInit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuSizeInit.Click

        ' Turning the option on also snaps the window beside frmMain at once. Turning it off only
        ' clears the flag and leaves the window where it is.
        Select Case MenuSizeInit.Checked
            Case False
                MenuSizeInit.Checked = True
                OP_MvWinFlag = 1
                Me.Top = frmMain.Top
                Me.Left = frmMain.Left + frmMain.Width
            Case True
                MenuSizeInit.Checked = False
                OP_MvWinFlag = 0
        End Select
    End Sub

    'オプション・Mute
    Private Sub MenuVolMute_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuVolMute.Click

        ' OP_MvVolume serves as the mute state, 0 unmuted and 1 muted. Any other value makes a
        ' click do nothing.
        Select Case OP_MvVolume
            Case 0                  'ステートが０なら
                MenuVolMute.Checked = True
                MPLAY2.Mute = True
                OP_MvVolume = 1
            Case 1
                MenuVolMute.Checked = False
                MPLAY2.Mute = False
                OP_MvVolume = 0
        End Select

    End Sub

    'フルスクリーン表示する
    Private Sub FullScreenChenge()
        ' No movie size is known yet, so full screen is not toggled and the window state stays as
        ' it is.
        If NOWSONG_MovieX = 0 Then Exit Sub
        ' A mode other than 1 or 2 does nothing.
        Select Case NOWSONG_MovieMode
            Case 1
                Select Case MPLAY1.DisplaySize
                    ' Full-screen size toggles back to a normal window with fit-to-size; any other
                    ' value maximizes the window and goes full screen. Leaving full screen always
                    ' uses fit-to-size, not the scale chosen in the menu.
                    Case MediaPlayer.MPDisplaySizeConstants.mpFullScreen 'ステートが３なら
                        Me.WindowState = FormWindowState.Normal
                        MPLAY1.DisplaySize = MediaPlayer.MPDisplaySizeConstants.mpFitToSize
                    Case Else
                        Me.WindowState = FormWindowState.Maximized
                        MPLAY1.DisplaySize = MediaPlayer.MPDisplaySizeConstants.mpFullScreen
                End Select
            Case 2
                Select Case MPLAY2.DisplaySize
                    Case MediaPlayer.MPDisplaySizeConstants.mpFullScreen 'ステートが３なら
                        Me.WindowState = FormWindowState.Normal
                        MPLAY2.DisplaySize = MediaPlayer.MPDisplaySizeConstants.mpFitToSize
                    Case Else
                        Me.WindowState = FormWindowState.Maximized
                        MPLAY2.DisplaySize = MediaPlayer.MPDisplaySizeConstants.mpFullScreen
                End Select
        End Select
    End Sub

    'フルスクリーン表示　ダブルクリックでフルスクリーン表示
    Private Sub MPLAY2_DblClick(ByVal sender As Object, ByVal e As AxMediaPlayer._MediaPlayerEvents_DblClickEvent) Handles MPLAY2.DblClick
        ' Only button value 1, the left button, toggles full screen; other buttons are ignored.
        If e.button = 1 Then
            FullScreenChenge()
        End If
    End Sub
    'フルスクリーン表示　ダブルクリックでフルスクリーン表示
    Private Sub MPLAY1_DblClick(ByVal sender As Object, ByVal e As AxMediaPlayer._MediaPlayerEvents_DblClickEvent) Handles MPLAY1.DblClick
        ' Same left-button rule as MPLAY2, so both players toggle through the one shared routine.
        If e.button = 1 Then
            FullScreenChenge()
        End If
    End Sub

End Class
