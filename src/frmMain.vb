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
        ' The Try/Finally makes sure the base form is disposed even if disposing the component
        ' container throws.
        Try
            ' Components are released only on an explicit Dispose call, where disposing is True,
            ' and only if the designer created a container.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            ' This runs on every path, so the form's own resources are always passed to the base
            ' class for release.
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Windows フォーム デザイナで必要です。
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' With WithEvents, any handler declared with a Handles clause on these fields attaches
    ''' whenever a control is assigned to the field.
    ''' </summary>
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

    Private xx As Integer
    Private yy As Integer
    Public mv As Boolean
    Private sx As Short
    Private sw As Short
    Private timer3_Count As Integer
    ''' <summary>
    ''' In Visual Basic, an upper bound of 1 gives two slots, indexes 0 and 1.
    ''' </summary>
    Public SgFile(1) As String
    Public SgFileFlag As Short
    Private OnpuIndex As Short
    ''' <summary>
    ''' Despite its prefix, this is a Short value starting at zero, not a Label control.
    ''' </summary>
    Public lblLoopCt As Short = 0

    ' ---------- Drag Begin --------------------------
    ' Waring[Main Form]:StartPosition = Windows Default Location!!

    Const WM_EXITSIZEMOVE As Integer = &H232

    ''' <summary>
    ''' Dim at class level makes this field Private, and it starts False.
    ''' </summary>
    Dim moving As Boolean = False
    ' ---------- Drag End --------------------------

    Public Sub New()
        InitializeComponent()
    End Sub

End Class
