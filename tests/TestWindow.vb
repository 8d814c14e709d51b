Imports System.Windows.Forms

Friend Module TestWindow
    ' The program reaches its windows through their default instances (frmMain.X everywhere), so
    ' the tests use the same instance. Showing it the first time raises its Load.
    Friend Function MainWindow() As FBPLAY2.frmMain
        Dim f As FBPLAY2.frmMain = Global.FBPLAY2.My.MyProject.Forms.frmMain
        f.Show()
        Return f
    End Function

    ' The media player that plays every WAVE and, with the default engine, MIDI.
    Friend Function Player() As AxMediaPlayer.AxMediaPlayer
        Return Global.FBPLAY2.My.MyProject.Forms.frmMPLAY.MPLAY1
    End Function

    ' Answers the next file dialog the program shows as a user would: types the path into its
    ' file name box and presses its Open button.
    Friend Sub AnswerFileDialog(ByVal path As String)
        Dim t As New Timer With {.Interval = 100}
        AddHandler t.Tick,
            Sub()
                For Each dlg As Form In Application.OpenForms
                    Dim name As ComboBox = dlg.Controls.OfType(Of ComboBox)().FirstOrDefault(Function(c) c.DropDownStyle = ComboBoxStyle.DropDown)
                    If name IsNot Nothing AndAlso dlg.AcceptButton IsNot Nothing Then
                        t.Dispose()
                        name.Text = path
                        CType(dlg.AcceptButton, Button).PerformClick()
                        Exit Sub
                    End If
                Next
            End Sub
        t.Start()
    End Sub

    ' Lets the program's timers run for a while.
    Friend Sub Pump(ByVal milliseconds As Integer)
        Dim until As Date = Now.AddMilliseconds(milliseconds)
        Do While Now < until
            Application.DoEvents()
            Threading.Thread.Sleep(10)
        Loop
    End Sub

    ' A silent 22050 Hz, 8-bit mono WAVE, with a smpl chunk when a loop is given.
    Friend Function WriteWave(ByVal path As String, ByVal seconds As Double, Optional ByVal loopStart As Double = 0, Optional ByVal loopEnd As Double = 0) As String
        Dim data As Integer = CInt(22050 * seconds)
        Dim smpl As Integer = If(loopEnd > 0, 68, 0)
        IO.Directory.CreateDirectory(IO.Path.GetDirectoryName(path))
        Using w As New IO.BinaryWriter(IO.File.Create(path))
            w.Write(Text.Encoding.ASCII.GetBytes("RIFF")) : w.Write(36 + data + smpl)
            w.Write(Text.Encoding.ASCII.GetBytes("WAVEfmt ")) : w.Write(16)
            w.Write(1S) : w.Write(1S) : w.Write(22050) : w.Write(22050) : w.Write(1S) : w.Write(8S)
            w.Write(Text.Encoding.ASCII.GetBytes("data")) : w.Write(data)
            w.Write(Enumerable.Repeat(CByte(&H80), data).ToArray())
            If smpl > 0 Then
                w.Write(Text.Encoding.ASCII.GetBytes("smpl")) : w.Write(60)
                For Each v As Integer In {0, 0, 45351, 60, 0, 0, 0, 1, 0, 0, 0, CInt(22050 * loopStart), CInt(22050 * loopEnd), 0, 0}
                    w.Write(v)
                Next
            End If
        End Using
        Return path
    End Function
End Module
