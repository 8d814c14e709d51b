Imports System.Windows.Forms

''' <summary>
''' The version dialog (frmAbout) and the list column dialog (frmColum), driven the way the menus
''' use them. Each dialog is shown modeless so that its buttons can be pressed with PerformClick.
''' The column settings are module globals, so every test puts them back afterwards.
''' </summary>
Public Class DialogTests
    Implements IDisposable

    Private ReadOnly savedColum As LCOLUM() = CType(OP_ListColum.Clone(), LCOLUM())
    Private ReadOnly savedLng As Short = OP_ListColumLng
    Private ReadOnly savedVer As APPVER = FBP_VER
    Private ReadOnly savedPath As String = FBP_PATH
    Private ReadOnly savedDir As String = Directory.GetCurrentDirectory()

    Public Sub New()
        ' The defaults frmMain_Load sets: title, time and loop/movie shown, type and file name
        ' hidden; English headers.
        OP_ListColum(0).FLAG = True : OP_ListColum(0).WIDTH = 310
        OP_ListColum(1).FLAG = False : OP_ListColum(1).WIDTH = 40
        OP_ListColum(2).FLAG = False : OP_ListColum(2).WIDTH = 80
        OP_ListColum(3).FLAG = True : OP_ListColum(3).WIDTH = 45
        OP_ListColum(4).FLAG = True : OP_ListColum(4).WIDTH = 50
        OP_ListColumLng = 0
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        OP_ListColum = savedColum
        OP_ListColumLng = savedLng
        FBP_VER = savedVer
        FBP_PATH = savedPath
        Directory.SetCurrentDirectory(savedDir)
    End Sub

    <Fact>
    Public Sub About_ShowsVersionFromFBP_VER_AndOKCloses()
        FBP_VER.MAJOR = "2" : FBP_VER.MINOR = "05" : FBP_VER.BUILD = "1" : FBP_VER.REVISON = "7"
        Using dlg As New frmAbout()
            dlg.Show()
            Assert.Contains("2.05.1.7", dlg.lblVersion.Text)
            Assert.Equal("(C)2001-2008 GARSATRA.", dlg.lblCopyright.Text)
            dlg.btnOK.PerformClick()
            Assert.False(dlg.Visible)
        End Using
    End Sub

    ' Each of these reads its art from its .resx as it is created; frmMain's Load creates the
    ' others (frmMPLAY, frmDebug, frmMain2).
    <Fact>
    Public Sub WindowsOpenedFromMenusAreCreatedWithTheirArt()
        For Each t As Type In {GetType(frmInput), GetType(frmListView), GetType(frmPropaty), GetType(frmSet), GetType(frmMPLAY), GetType(frmDebug), GetType(frmMain2)}
            Using w As Form = CType(Activator.CreateInstance(t), Form)
                Assert.NotNull(w)
            End Using
        Next
    End Sub

    <Fact>
    Public Sub Colum_Cancel_LeavesColumnsUnchanged()
        Using dlg As New frmColum()
            dlg.Show()
            dlg.chkColum1.Checked = True
            dlg.chkColum2.Checked = True
            dlg.chkColum4.Checked = False
            dlg.optLng1.Checked = True
            dlg.btnCancel.PerformClick()
        End Using
        Assert.False(OP_ListColum(1).FLAG)
        Assert.False(OP_ListColum(2).FLAG)
        Assert.True(OP_ListColum(4).FLAG)
        Assert.Equal(0S, OP_ListColumLng)
    End Sub

    <Fact>
    Public Sub Colum_FileNameColumnSurvivesINISaveAndINILoad()
        Dim dir As String = Path.Combine(Path.GetTempPath(), "fbplay2-dlg-" & Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(dir)
        Try
            FBP_PATH = dir
            OP_ListColum(2).FLAG = True
            OP_ListColumLng = 1
            Using main As New frmMain()
                ' INISave changes to FBP_PATH and writes FBPLAY.INI there.
                main.INISave()
                Assert.True(File.Exists(Path.Combine(dir, "FBPLAY.INI")))
                OP_ListColum(2).FLAG = False
                OP_ListColumLng = 0
                Directory.SetCurrentDirectory(dir)
                main.INILoad()
            End Using
            Assert.True(OP_ListColum(2).FLAG)
            Assert.Equal(80, OP_ListColum(2).WIDTH)
            Assert.True(OP_ListColum(0).FLAG)
            Assert.False(OP_ListColum(1).FLAG)
            Assert.Equal(1S, OP_ListColumLng)
        Finally
            Directory.SetCurrentDirectory(savedDir)
            Directory.Delete(dir, True)
        End Try
    End Sub

    ''' <summary>
    ''' What MenuItem8_Click does after OK: ListColumMake rebuilds the main list's columns. Needs
    ''' the main window's controls (ListView1).
    ''' </summary>
    <Fact>
    Public Sub Colum_OK_ThenListColumMake_AddsFileNameColumn()
        Using main As New frmMain()
            main.ListColumMake()
            Assert.False(main.ListView1.Columns.ContainsKey("file"))
            Using dlg As New frmColum()
                dlg.Show()
                ' The boxes start from the stored settings.
                Assert.False(dlg.chkColum2.Checked)
                Assert.True(dlg.chkColum3.Checked)
                dlg.chkColum2.Checked = True
                dlg.optLng1.Checked = True
                dlg.btnOK.PerformClick()
                Assert.Equal(DialogResult.OK, dlg.DialogResult)
            End Using
            main.ListColumMake()
            Assert.Equal(New String() {"title", "file", "time", "flag"},
                         main.ListView1.Columns.Cast(Of ColumnHeader)().Select(Function(c) c.Name).ToArray())
            Assert.Equal("ファイル名", main.ListView1.Columns("file").Text)
            Assert.Equal(80, main.ListView1.Columns("file").Width)
        End Using
    End Sub

End Class
