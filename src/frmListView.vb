''' <summary>
''' Lists the titled list files of a folder in ListView2 and hands the chosen file's path back
''' through frmString, with the folder remembered in ListViewerDir. File details live in the shared
''' LViewData array, with List2Max as their count. List2Make fills the array by reading each file's
''' header lines and saves it as the listtemp.dat cache, and List2ListLoad reads that cache back,
''' falling back to a rescan. List2Set then copies the entries that pass the ComboBox1 type filter
''' into ListView2, storing each entry's LViewData index in the item's Name so the selection
''' handlers can find its details. A column click sorts through the comparer that List2Set attaches.
''' </summary>
Public Class frmListView

    Private listViewItemSorter As ListViewItemComparer

    Private Sub frmListView_FormClosed(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles MyBase.FormClosed
        ' Kept in List2CmbNo so Load can restore the same type filter the next time the form
        ' opens.
        List2CmbNo = ComboBox1.SelectedIndex
        Exit Sub
    End Sub

    Private Sub frmListView_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load


        If OP_FormTopMost = 1 Then Me.TopMost = True
        ' Cleared so that closing the form without choosing a file hands back an empty string.
        frmString = ""
        TextBox1.Text = ListViewerDir

        AddHandler ListView2.ColumnClick, AddressOf ListView2_ColumnClick

        ' Entries still held in LViewData from an earlier opening are reused, and the folder is
        ' read only when none are held. A nonzero result from the cache forces a rescan.
        If List2Max = 0 Then

            If List2ListLoad(ListViewerDir) <> 0 Then
                Call List2ListLoad(ListViewerDir, 1)
            End If

        End If

        Me.Font = New Font(OP_FontName, 9, FontStyle.Regular)
        If OP_ListGridLine = 1 Then
            ListView2.GridLines = True
        Else
            ListView2.GridLines = False
        End If

        ' When this changes the selection, ComboBox1_SelectedIndexChanged runs and fills
        ' ListView2.
        ComboBox1.SelectedIndex = List2CmbNo

        Exit Sub


    End Sub

    ''' <summary>
    ''' Fills LViewData from the listtemp.dat cache in dirname, or rescans the folder through
    ''' List2Make when the cache is absent or flag is 1. Returns 0 on success, 99 when the cache
    ''' header names another version, and 255 when any step fails, including a failed rescan.
    ''' </summary>
    Private Function List2ListLoad(ByVal dirname As String, Optional ByVal flag As Integer = 0) As Integer

        Dim savfn As Integer
        Dim stmp As String

        Dim lineno As Integer
        Dim ret As Integer
        Dim rtn As Integer


        On Error GoTo ErrorHandler


        If Dir(dirname & "\listtemp.dat") = "" Or flag = 1 Then

            Call List2Make(dirname)

        Else

            savfn = FreeFile()

            FileOpen(savfn, dirname & "\listtemp.dat", OpenMode.Input)

            stmp = ""
            List2Max = 0
            lineno = 0
            Input(savfn, stmp)

            ' A first field without the marker reads no records, so List2Max ends at -1 and 0 is
            ' returned.
            If Not InStr(stmp, "#FBPLAY2 LISTVIEW ") = 0 Then
                Select Case stmp
                    Case "#FBPLAY2 LISTVIEW " & FBP_VER.MAJOR & "." & FBP_VER.MINOR & "." & _
                         FBP_VER.BUILD & "." & FBP_VER.REVISON
                    Do While Not EOF(savfn)
                        Input(savfn, LViewData(lineno).TITLE)
                        Input(savfn, LViewData(lineno).FNAME)
                        Input(savfn, LViewData(lineno).MEMO1)
                        Input(savfn, LViewData(lineno).MEMO2)
                        Input(savfn, LViewData(lineno).MEMO3)
                        lineno = lineno + 1
                    Loop
                    Case Else
                        rtn = 99
                End Select
            End If

            FileClose(savfn)

            ' List2Make writes one record more than it counts, so subtracting one restores the
            ' count. For example, three titled files give List2Max 3 and records 0 to 3 are
            ' written; lineno reaches 4 here, and List2Max is 3 again.
            List2Max = lineno - 1

        End If

        If Not rtn = 99 Then
            Return 0
        Else
            Return rtn
        End If

        Exit Function

ErrorHandler:
        FileClose(savfn)
        Return 255

    End Function

    ''' <summary>
    ''' Scans every file in dirname, keeps those whose header lines give a title, and saves the
    ''' result as the listtemp.dat cache. An untitled file leaves List2Max unchanged, so its slot is
    ''' reused by the next file.
    ''' </summary>
    Private Sub List2Make(ByVal dirname As String)


        Dim savfn As Integer
        Dim fname As String
        Dim stmp As String = ""

        Dim tmpbuf As String
        Dim clmn As Integer

        ' A read error closes the file being read before it is passed on to the caller.
        On Error GoTo ErrorHandler

        List2Max = 0
        ListView2.Items.Clear()
        ' Clears 100 slots, but FNAME is not reset here.
        For i As Integer = 0 To 99
            LViewData(i).TITLE = ""
            LViewData(i).MEMO1 = ""
            LViewData(i).MEMO2 = ""
            LViewData(i).MEMO3 = ""
        Next

        fname = Dir(dirname & "\*.*")
        Do Until fname = ""

            savfn = FreeFile()
            FileOpen(savfn, dirname & "\" & fname, OpenMode.Input)

            ' An empty file has no first line to read; it keeps an empty title.
            stmp = ""
            If Not EOF(savfn) Then Input(savfn, stmp)
            LViewData(List2Max).TITLE = ""
            LViewData(List2Max).MEMO1 = ""
            LViewData(List2Max).MEMO2 = ""
            LViewData(List2Max).MEMO3 = ""

            ' Version 4 files are read a whole line at a time. Version 3 files are read with
            ' Input, which splits at commas, so a version 3 value ends at its first comma. Files
            ' with neither marker keep an empty title and are skipped.
            If Not InStr(stmp, "#FORMAT_VERSION 4.") = 0 Then
                While Not EOF(savfn)

                    stmp = LineInput(savfn)

                    If Mid(stmp, 1, 1) = "#" Then

                        ' A line such as "#title Rock" gives the key "#TITLE" (upper-cased) and
                        ' the value "Rock". A key with no space gets an empty value, unknown keys
                        ' are ignored, and a repeated key keeps its last value.
                        clmn = InStr(1, stmp, " ")
                        If Not clmn = 0 Then
                            tmpbuf = StrConv(Mid(stmp, 1, clmn - 1), vbUpperCase)
                            stmp = Mid(stmp, clmn + 1)
                        Else
                            tmpbuf = stmp
                            stmp = ""
                        End If

                        Select Case tmpbuf

                            Case "#TITLE"
                                LViewData(List2Max).TITLE = stmp
                            Case "#MEMO1"
                                LViewData(List2Max).MEMO1 = stmp
                            Case "#MEMO2"
                                LViewData(List2Max).MEMO2 = stmp
                            Case "#MEMO3"
                                LViewData(List2Max).MEMO3 = stmp

                        End Select

                    End If

                End While

            ElseIf Not InStr(stmp, "#FORMAT_VERSION 3.") = 0 Then

                While Not EOF(savfn)

                    Input(savfn, stmp)

                    If Mid(stmp, 1, 1) = "#" Then

                        clmn = InStr(1, stmp, " ")
                        If Not clmn = 0 Then
                            tmpbuf = StrConv(Mid(stmp, 1, clmn - 1), vbUpperCase)
                            stmp = Mid(stmp, clmn + 1)
                        Else
                            tmpbuf = stmp
                            stmp = ""
                        End If

                        Select Case tmpbuf

                            Case "#TITLE"
                                LViewData(List2Max).TITLE = stmp
                            Case "#MEMO1"
                                LViewData(List2Max).MEMO1 = stmp
                            Case "#MEMO2"
                                LViewData(List2Max).MEMO2 = stmp
                            Case "#MEMO3"
                                LViewData(List2Max).MEMO3 = stmp

                        End Select

                    End If

                End While

            End If

            ' Only a titled file gets its full path and advances List2Max.
            If Not LViewData(List2Max).TITLE = "" Then

                LViewData(List2Max).FNAME = dirname & "\" & fname
                List2Max = List2Max + 1

            End If

            FileClose(savfn)

            ' Dir() with no argument continues the enumeration started above.
            fname = Dir()

        Loop

        ' With no path in the first slot, no cache is written.
        If LViewData(0).FNAME = "" Then
            Exit Sub
        End If

        savfn = FreeFile()

        ' The cache is written to a side file and only then swapped in, so a failure while writing
        ' leaves the previous listtemp.dat in place.
        FileOpen(savfn, dirname & "\listtemp.da_", OpenMode.Output)
        PrintLine(savfn, "#FBPLAY2 LISTVIEW " & _
                  FBP_VER.MAJOR & "." & FBP_VER.MINOR & "." & _
                  FBP_VER.BUILD & "." & FBP_VER.REVISON)

        ' The loop runs to List2Max inclusive, so the slot after the last titled entry is written
        ' as well.
        For i As Integer = 0 To List2Max
            ' WriteLine quotes each field, so Input reads a title or memo with a comma back whole.
            WriteLine(savfn, LViewData(i).TITLE, LViewData(i).FNAME, LViewData(i).MEMO1, _
                      LViewData(i).MEMO2, LViewData(i).MEMO3)
        Next

        FileClose(savfn)

        If Not Dir(dirname & "\listtemp.dat") = "" Then
            Kill(dirname & "\listtemp.dat")
        End If
        Rename(dirname & "\listtemp.da_", dirname & "\listtemp.dat")
        Exit Sub

ErrorHandler:
        FileClose(savfn)
        Err.Raise(Err.Number, , Err.Description)

    End Sub

    ''' <summary>
    ''' Rebuilds ListView2 from entries 0 to List2Max - 1, keeping only the types chosen in
    ''' ComboBox1. Index 0 keeps PLW, 1 keeps PLM, 2 keeps DAT, and 3 keeps any of PLW, PLM, DAT or
    ''' PLC; any other index applies no filter.
    ''' </summary>
    Private Sub List2Set()


        Dim p As Integer
        Dim k As Integer
        Dim stmp As String


        k = 0
        ' The sorter is detached while filling, so each Add appends at the end and Items(k) is the
        ' item just added.
        ListView2.ListViewItemSorter = Nothing
        ListView2.Items.Clear()


        For p = 0 To List2Max - 1

            ' The type is the last three characters of the file name, upper-cased, so "a.plw"
            ' counts as PLW.
            stmp = StrConv(VBRight(GetFile(LViewData(p).FNAME), 3), vbUpperCase)

            Select Case ComboBox1.SelectedIndex
                Case 0
                    If Not stmp = "PLW" Then Continue For
                Case 1
                    If Not stmp = "PLM" Then Continue For
                Case 2
                    If Not stmp = "DAT" Then Continue For
                Case 3
                    If Not stmp = "PLW" And Not stmp = "PLM" And _
                       Not stmp = "DAT" And Not stmp = "PLC" Then Continue For
            End Select

            ListView2.Items.Add(LViewData(p).TITLE, p)
            stmp = GetFile(LViewData(p).FNAME)
            If Mid(stmp, 1, 1) = "\" Then
                stmp = Mid(stmp, 2)
            End If
            ListView2.Items(k).SubItems.Add(stmp)
            ' Name holds the LViewData index as text, and the selection handlers turn it back with
            ' Val, so the link survives sorting.
            ListView2.Items(k).Name = p

            stmp = StrConv(VBRight(GetFile(LViewData(p).FNAME), 3), vbUpperCase)
            ' Known types get a type label and a fixed image, and any other type shows "---".
            Select Case stmp
                Case "PLW"
                    stmp = "WAVE"
                    ListView2.Items(k).ImageIndex = 0
                Case "PLM"
                    stmp = "MIDI"
                    ListView2.Items(k).ImageIndex = 1
                Case "DAT"
                    stmp = ""
                    ListView2.Items(k).ImageIndex = 3
                Case "PLC"
                    stmp = "CDDA"
                    ListView2.Items(k).ImageIndex = 2
                Case Else
                    stmp = "---"
            End Select
            ListView2.Items(k).SubItems.Add(stmp)

            k = k + 1

        Next p

        ' A fresh comparer is attached after filling, and ColumnClick later sets the column it
        ' compares.
        Me.listViewItemSorter = New ListViewItemComparer()
        Me.listViewItemSorter.ColumnModes = New ListViewItemComparer.ComparerMode() {ListViewItemComparer.ComparerMode.String}
        ListView2.ListViewItemSorter = Me.listViewItemSorter

    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click

        ' Flag 1 rescans the folder instead of reading the cache.
        Call ListRefresh(1)

        Exit Sub

    End Sub

    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        ' frmString is still empty from Load, so no file is handed back.
        Me.Close()

    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click

        Dim cnt As Integer

        If ListView2.SelectedItems.Count < 1 Then
            Exit Sub
        End If

        ' The item's Name, not its position, gives the LViewData index, since sorting reorders
        ' items.
        cnt = Val(ListView2.Items(ListView2.SelectedItems(0).Index).Name)

        ' The file may have been removed since the list was built, and the message asks the user
        ' to reload the list.
        If Dir(LViewData(cnt).FNAME) = "" Then
            MsgBox("選択したリストファイルが見つかりません。リスト一覧の再読込みを行ってみて下さい", MsgBoxStyle.Exclamation)
            Exit Sub
        End If

        ' Unlike ItemActivate, this path does not update ListViewerDir.
        frmString = LViewData(cnt).FNAME
        Me.Close()

        Exit Sub

    End Sub
    Private Sub ListView2_ItemActivate(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ListView2.ItemActivate

        ' If no item is selected, SelectedItems(0) fails, and the handler only resets the details
        ' and disables Button2.
        On Error GoTo ErrorHandler

        Dim cnt As Integer
        cnt = Val(ListView2.Items(ListView2.SelectedItems(0).Index).Name)

        If Dir(LViewData(cnt).FNAME) = "" Then
            MsgBox("選択したリストファイルが見つかりません。リスト一覧の再読込みを行ってみて下さい", MsgBoxStyle.Exclamation)
            Exit Sub
        End If

        frmString = LViewData(cnt).FNAME
        ListViewerDir = TextBox1.Text
        Me.Close()

        Exit Sub

ErrorHandler:
        Call Label1New()
        Button2.Enabled = False

    End Sub

    Private Sub ListView2_ColumnClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ColumnClickEventArgs)


        ' Items exist only after List2Set, which attaches the comparer, so this check also ensures
        ' listViewItemSorter is set.
        If ListView2.Items.Count < 1 Then
            Exit Sub
        End If

        Me.listViewItemSorter.Column = e.Column
        ListView2.Sort()

    End Sub

    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button4.Click

        Dim stmp As String

        FolderBrowserDialog1.Description = "ディレクトリを選んでください"

        stmp = TextBox1.Text
        ' An empty or missing folder falls back to listdata under FBP_PATH.
        If stmp = "" Or Dir(stmp, FileAttribute.Directory) = "" Then
            stmp = FBP_PATH & "\listdata"
        End If

        FolderBrowserDialog1.RootFolder = Environment.SpecialFolder.Desktop
        FolderBrowserDialog1.SelectedPath = stmp
        FolderBrowserDialog1.ShowNewFolderButton = False
        FolderBrowserDialog1.ShowDialog()
        stmp = FolderBrowserDialog1.SelectedPath
        ' An empty or unchanged path leaves the list as it is.
        If stmp = "" Or TextBox1.Text = stmp Then Exit Sub
        TextBox1.Text = stmp
        Call ListRefresh()

    End Sub

    ''' <summary>
    ''' Flag 0 loads the cache and flag 1 rescans. Rebuilding drops the selection, so Button2 is
    ''' disabled and the details are reset, and the folder is remembered in ListViewerDir.
    ''' </summary>
    Private Sub ListRefresh(Optional ByVal flag As Integer = 0)

        Select Case flag
            Case 0
                ' An index from another build (99) or one that cannot be read (255) is rebuilt, as
                ' at Load.
                If List2ListLoad(TextBox1.Text, 0) <> 0 Then
                    Call List2ListLoad(TextBox1.Text, 1)
                End If
            Case 1
                Call List2Make(TextBox1.Text)
        End Select

        Call List2Set()
        Button2.Enabled = False

        ListViewerDir = TextBox1.Text
        Call Label1New()

    End Sub

    Private Sub ComboBox1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox1.SelectedIndexChanged

        Dim selno As Integer

        selno = ComboBox1.SelectedIndex
        ' Refilling drops the selection, so the details and Button2 are reset.
        Call List2Set()

        Call Label1New()
        Button2.Enabled = False

    End Sub

    ''' <summary>
    ''' Placeholder text with the same five lines as the details shown for a selected item.
    ''' </summary>
    Private Sub Label1New()
        Label1.Text = "No Title" & vbCrLf & _
                      "No File" & vbCrLf & _
                      "MEMO1" & vbCrLf & _
                      "MEMO2" & vbCrLf & _
                      "MEMO3"
    End Sub

    Private Sub ListView2_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ListView2.SelectedIndexChanged

        Dim cnt As Integer

        If ListView2.SelectedItems.Count < 1 Then
            Call Label1New()
            Button2.Enabled = False
            Exit Sub
        End If

        cnt = Val(ListView2.Items(ListView2.SelectedItems(0).Index).Name)
        Button2.Enabled = True

        ' Shows the title, the full path and the three memos, one per line.
        Label1.Text = LViewData(cnt).TITLE + vbCrLf + _
                      LViewData(cnt).FNAME + vbCrLf + _
                      LViewData(cnt).MEMO1 + vbCrLf + _
                      LViewData(cnt).MEMO2 + vbCrLf + _
                      LViewData(cnt).MEMO3

    End Sub

    Private Sub frmListView_Resize(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Resize

        ' Keeps the list's bottom edge at the top of Panel1.
        ListView2.Height = Panel1.Top - ListView2.Top
        Exit Sub

    End Sub

End Class
