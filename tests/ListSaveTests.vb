''' <summary>
''' Round-trips a ten-row song list through the main window's ListSave and ListLoad, and checks that
''' each row's mode, file, title and time come back unchanged.
''' </summary>
Public Class ListSaveTests
    ' ListSave writes each SONGMODE as its V4 word and ListLoad reads the word back into the mode.
    <Fact>
    Public Sub V4ListSavedAndLoadedKeepsModesFilesTitlesAndTimes()
        Dim f As FBPLAY2.frmMain = MainWindow()
        Dim list As String = Path.Combine(Path.GetTempPath(), "fbplay2-listsave-test.dat")
        Dim modes() As Integer = {MODE_WAV, MODE_WAV2, MODE_OGG, MODE_DEC, MODE_MOV, MODE_PCM, MODE_PCM2, MODE_OGG2, MODE_MIDI, MODE_CD}
        Try
            f.ListClear()
            ' SONGMAX is the last index: ten modes give 9, and the ReDim makes rows 0 to 9.
            SONGMAX = CShort(modes.Length - 1)
            ReDim SONGDATA(SONGMAX)
            For i As Integer = 0 To SONGMAX
                SONGDATA(i).SONGMODE = modes(i)
                SONGDATA(i).SONGFILE = "bgm\track" & i & ".dat#0000/0100"
                SONGDATA(i).SONGTITLE = "Track " & i
                ' The times run 60.5 to 69.5, one per row, so a shifted row fails the time check.
                SONGDATA(i).SONGTIME = 60.5 + i
            Next
            f.ListSave(list, 1S, 0S)
            ' Row 6 is MODE_PCM2, which must be written as "WAV+" with its time as 66.5.
            Assert.Contains("WAV+,bgm\track6.dat#0000/0100,Track 6,66.5,", File.ReadAllText(list))

            f.ListClear()
            ' The list is cleared first, so every row checked below can only come from the file.
            Assert.Equal(0S, f.ListLoad(list, 1S, 0S))
            Assert.Equal(modes.Length - 1, CInt(SONGMAX))
            For i As Integer = 0 To SONGMAX
                Assert.Equal(modes(i), SONGDATA(i).SONGMODE)
                Assert.Equal("bgm\track" & i & ".dat#0000/0100", SONGDATA(i).SONGFILE)
                Assert.Equal("Track " & i, SONGDATA(i).SONGTITLE)
                Assert.Equal(60.5 + i, SONGDATA(i).SONGTIME)
            Next
        Finally
            ' This runs even when an assert fails, so the shared list and the temp file are never
            ' left behind.
            f.ListClear()
            File.Delete(list)
        End Try
    End Sub
End Class
