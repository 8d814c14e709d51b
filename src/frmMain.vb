Imports System.Runtime.InteropServices
Imports System.Drawing.Drawing2D
Imports System.Drawing.Text
Imports System.ComponentModel
Imports VB = Microsoft.VisualBasic


<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

    'Form は、Dispose をオーバーライドしてコンポーネントの一覧をクリーンアップします。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Try/Finally makes the base Dispose run even if disposing the container throws, so the
        ' window handle is still released.
        Try
            ' When disposing is False the call comes from the finalizer, so other managed objects
            ' must not be touched. components stays Nothing when the designer adds nothing to the
            ' container.
            If disposing AndAlso components IsNot Nothing Then
                ' This disposes everything that was added to the container, which can include
                ' components that have no parent control.
                components.Dispose()
            End If
        Finally
            ' This must stay last: it tears down the form and its child controls after the
            ' container has been disposed.
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Windows フォーム デザイナで必要です。
    Private components As System.ComponentModel.IContainer

    Friend WithEvents Timer6 As System.Windows.Forms.Timer
    Friend WithEvents ToolStripSeparator31 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents MenuSubOption3 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuPlayOp3 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuPlayOp3_1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuPlayOp9 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator28 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents MenuVisual9 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents lblTimeMode As System.Windows.Forms.Label
    Friend WithEvents lblTimeDammy As System.Windows.Forms.Label
    Friend WithEvents lblTimeMin As System.Windows.Forms.Label
    Friend WithEvents lblTime As System.Windows.Forms.Label

    ''' <summary>
    ''' These fields start at 0 and are private to the form.
    ''' </summary>
    Private xx As Integer
    Private yy As Integer
    ''' <summary>
    ''' This field is public and starts as False, so other code can read and change it.
    ''' </summary>
    Public mv As Boolean
    ''' <summary>
    ''' Short holds -32768 to 32767. Storing a value outside that range throws OverflowException
    ''' unless integer overflow checks are turned off for the project.
    ''' </summary>
    Private sx As Short
    Private sw As Short
    ''' <summary>
    ''' This counter starts at 0 when the form is created. It is an Integer, unlike the Short fields
    ''' around it.
    ''' </summary>
    Private timer3_Count As Integer
    ''' <summary>
    ''' A VB array declared with (1) has an upper bound of 1, so it has two slots, 0 and 1. Index 2
    ''' throws IndexOutOfRangeException, and both slots start as Nothing.
    ''' </summary>
    Public SgFile(1) As String
    ''' <summary>
    ''' This is a Short that starts at 0, so the same Short range limit applies to any value stored
    ''' here.
    ''' </summary>
    Public SgFileFlag As Short
    ''' <summary>
    ''' This is a Short that starts at 0 and is private to the form.
    ''' </summary>
    Private OnpuIndex As Short
    ''' <summary>
    ''' This is public and explicitly starts at 0, so any code may read or reset it. Its range is
    ''' that of Short.
    ''' </summary>
    Public lblLoopCt As Short = 0

    ' ---------- Drag Begin --------------------------
    ' Waring[Main Form]:StartPosition = Windows Default Location!!

    Const WM_EXITSIZEMOVE As Integer = &H232

    ''' <summary>
    ''' A class-level Dim is Private. The flag starts as False, and WM_EXITSIZEMOVE, which Windows
    ''' sends once a move or resize loop of the window ends, is declared beside it.
    ''' </summary>
    Dim moving As Boolean = False
    ' ---------- Drag End --------------------------

    Public Sub New()
        InitializeComponent()
    End Sub

End Class
