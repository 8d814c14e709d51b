' Copies one stored entry out of a packed file into a fixed temp file and returns that file's
' path, or an empty string on any error.
Option Strict Off
Option Explicit On

Imports Microsoft.VisualBasic
Module LinkArc

    Public Function FileArc(ByVal fname As String, ByVal ID As Integer) As String

        On Error GoTo Err_short

        Dim ndx As Integer, FilePOS As Integer, FileSz As Integer, tmpMas() As Byte
        Dim i As Integer

        i = FreeFile()
        FileOpen(i, FBP_PATH & "\" & fname, OpenMode.Binary)
        ' Each ID has an 8-byte header record holding offset then size; ID 2 reads positions 17
        ' and 21.
        FileGet(i, FilePOS, ID * 8 + 1)
        FileGet(i, FileSz, ID * 8 + 5)
        ReDim tmpMas(FileSz - 1)
        ' Entry data starts after a 2048-byte header, so offsets count from position 2049.
        FileGet(i, tmpMas, 2049 + FilePOS)
        FileClose(i)

        FileOpen(i, WinTempPATH & "\tempdata.da_", OpenMode.Binary)
        FilePut(i, tmpMas)
        FileClose(i)
        ndx = FreeFile()
        If Dir(WinTempPATH & "\tempdata.dat") <> "" Then Kill(WinTempPATH & "\tempdata.dat")
        Rename(WinTempPATH & "\tempdata.da_", WinTempPATH & "\tempdata.dat")
        FileArc = WinTempPATH & "\tempdata.dat"
        Exit Function

        '-----------------------------------
Err_short:
        FileClose(i)
        FileArc = ""

    End Function

End Module
