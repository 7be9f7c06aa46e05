Imports System.Drawing.Printing
Imports System.Math
Imports AECLicense2
Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Each control is declared WithEvents, so a method in the partial class that names it in a
    ''' Handles clause receives its events, and assigning a new control to the field moves those
    ''' handlers to it.
    ''' </summary>
    Friend WithEvents MenuStrip1 As MenuStrip
    ''' <summary>
    ''' Like every field here, these start as Nothing, so they must be assigned before any handler
    ''' or code touches them.
    ''' </summary>
    Friend WithEvents MenuItem_File As ToolStripMenuItem
    Friend WithEvents MenuItem_New As ToolStripMenuItem
    Friend WithEvents MenuItem_Open As ToolStripMenuItem
    Friend WithEvents ToolStripSeparator1 As ToolStripSeparator
    Friend WithEvents MenuItem_Save As ToolStripMenuItem
    Friend WithEvents MenuItem_SaveAs As ToolStripMenuItem
    Friend WithEvents ToolStripSeparator2 As ToolStripSeparator
    Friend WithEvents MenuItem_Print As ToolStripMenuItem
    Friend WithEvents TabControl2 As TabControl
    Friend WithEvents TabPage3 As TabPage
    Friend WithEvents TabPage4 As TabPage
    Friend WithEvents GroupBox5 As GroupBox
    Friend WithEvents Label6 As Label
    Friend WithEvents TxtKH As TextBox
    Friend WithEvents GroupBox6 As GroupBox
    Friend WithEvents Label9 As Label
    Friend WithEvents Label11 As Label
    Friend WithEvents Label10 As Label
    ''' <summary>
    ''' TextBox.Text is always a String, so numeric use of these boxes needs parsing, and empty or
    ''' non-numeric text makes a plain conversion throw.
    ''' </summary>
    Friend WithEvents Txt6 As TextBox
    Friend WithEvents Txt5 As TextBox
    Friend WithEvents Txt4 As TextBox
    Friend WithEvents Txt3 As TextBox
    Friend WithEvents Label12 As Label
    Friend WithEvents GroupBox10 As GroupBox
    Friend WithEvents TxtMat As TextBox
    Friend WithEvents TxtTei As TextBox
    Friend WithEvents TxtHanti As TextBox
    Friend WithEvents TxtKakuCok As TextBox
    Friend WithEvents TxtKou As TextBox
    Friend WithEvents TxtMae As TextBox
    Friend WithEvents Label37 As Label
    Friend WithEvents Label38 As Label
    Friend WithEvents Label39 As Label
    Friend WithEvents Label40 As Label
    Friend WithEvents Label42 As Label
    Friend WithEvents Label43 As Label
    Friend WithEvents TabPage5 As TabPage
    Friend WithEvents TabPage6 As TabPage
    Friend WithEvents Label49 As Label
    Friend WithEvents Label48 As Label
    ''' <summary>
    ''' Visual Basic accepts the Greek letter in this identifier, so any code that refers to the
    ''' field must use the same character.
    ''' </summary>
    Friend WithEvents Txtθ As TextBox
    Friend WithEvents Label47 As Label
    Friend WithEvents TxtL2 As TextBox
    Friend WithEvents TxtL1 As TextBox
    Friend WithEvents TextBox40 As TextBox
    Friend WithEvents TextBox41 As TextBox
    Friend WithEvents Label53 As Label
    Friend WithEvents Label54 As Label
    Friend WithEvents Label55 As Label
    Friend WithEvents Label56 As Label
    Friend WithEvents Label57 As Label
    Friend WithEvents TextBox42 As TextBox
    Friend WithEvents Label58 As Label
    Friend WithEvents Label59 As Label
    Friend WithEvents Label60 As Label
End Class
