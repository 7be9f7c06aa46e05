' Imports dimension data into the main form and handles a few small UI events. The import handler
' asks for confirmation and runs IO.SaveCheck. It then resets the title and data path, calls
' Syokika and SetValue, and only after that calls IO.KSN_Open. When the open succeeds, it shows
' TabControl1 filling the client area, hides the other five tab controls, resets toolbar toggles
' and calls ResultSyokia. It then clears 64 entries each of Path_FB and Path_SB and their counts.
' Two buttons fill the side-name boxes with fixed pairs, and the Selecting handlers inspect a
' page's Enabled state.
Imports System.Math
Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' These controls are declared WithEvents so that methods in this class can attach to their
    ''' events through Handles clauses.
    ''' </summary>
    Friend WithEvents ToolStrip2 As System.Windows.Forms.ToolStrip
    Friend WithEvents ToolStripButton9 As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripButton10 As System.Windows.Forms.ToolStripButton
    Friend WithEvents 設計条件ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
    Friend WithEvents StatusStrip1 As System.Windows.Forms.StatusStrip
    Friend WithEvents ToolStripButton8 As System.Windows.Forms.ToolStripButton
    Friend WithEvents OptIkeibu1 As System.Windows.Forms.RadioButton

    '*******************************************************************************
    '*******************************************************************************
    '** インポート時処理
    '*******************************************************************************
    '*******************************************************************************
    Private Sub MenuItem_Import_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem_Import.Click
        Dim b As Integer
        Dim Rtn As Integer
        Dim Title As String = "寸法データのインポート"
        Dim Msg As String

        Msg = "重力式から寸法データを読み込みます" & vbCr
        Msg = Msg & "この操作を行うと現在のデータは初期化されます、よろしいですか？" & vbCr

        ' The flags are added to combine them into one style: vbOKCancel (1) plus vbInformation
        ' (64) gives 65, which shows OK and Cancel buttons with an information icon.
        b = vbOKCancel + vbInformation
        Rtn = MsgBox(Msg, b, Title)
        ' Any answer other than OK, including closing the dialog, leaves the current data
        ' untouched.
        If Rtn <> vbOK Then
            Exit Sub
        End If

        ' A SaveCheck result of 2 aborts the import before any state is reset.
        If IO.SaveCheck = 2 Then
            Exit Sub
        End If

        ' The title and data path change before the open is attempted, so they stay changed even
        ' if KSN_Open later fails.
        Me.Text = My.Application.Info.Title & " Ver." & SystemVer & " - 無題"
        BRINERIA_DATA_PATH = BRINERIA_PATH & "\DATA"

        '各種配列変数の初期化
        Syokika()
        ' Syokika and SetValue run before the open, so the current data is already reset when
        ' KSN_Open returns a nonzero result and the sub exits early.
        SetValue()

        If IO.KSN_Open() <> 0 Then
            Exit Sub
        End If

        TabControl1.Top = ToolStrip2.Bottom
        TabControl1.Left = 0
        ' The tab control fills the gap between the toolbar and the status bar; for example, a
        ' ToolStrip2.Bottom of 50 and a StatusStrip1.Top of 600 give a height of 550.
        TabControl1.Height = StatusStrip1.Top - ToolStrip2.Bottom
        TabControl1.Width = Me.Width - 2
        TabControl1.Visible = True
        TabControl2.Visible = False
        TabControl3.Visible = False
        TabControl4.Visible = False
        TabControl5.Visible = False
        TabControl6.Visible = False

        ' These choices, together with ToolStripButton9 being the only checked toolbar toggle, put
        ' the view on the design-conditions page before 設計条件ClickAction runs.
        OptIkeibu1.Checked = True
        設計条件ToolStripMenuItem.Checked = True
        ToolStripButton8.Checked = False
        ToolStripButton9.Checked = True
        ToolStripButton10.Checked = False
        ToolStripButton11.Checked = False
        ToolStripButton12.Checked = False
        ToolStripButton13.Checked = False

        ToolStripStatusLabel1.Text = ""

        Label104.Text = "X参考値"
        Label105.Text = "Y参考値"
        Label106.Text = "Z参考値"

        ResultSyokia()

        Call 設計条件ClickAction()
        ' This requires both path arrays to have at least 64 elements; the flags and counts are
        ' cleared last, after the click action.
        For i As Integer = 0 To 63
            Path_FB(i).DFlg = 0
            Path_SB(i).DFlg = 0
        Next
        Path_FBCnt = 0
        Path_SBCnt = 0
    End Sub

    '*******************************************************************************
    '*******************************************************************************
    'ボタン押下時：海側:陸側
    '*******************************************************************************
    '*******************************************************************************
    Private Sub BtnNameBou_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnNameBou.Click
        ' This button and BtnNameKei only overwrite the two name boxes with fixed pairs and touch
        ' no other state.
        TxtNameUmi.Text = "港外側"
        TxtNameRiku.Text = "港内側"
    End Sub
    '*******************************************************************************
    '*******************************************************************************
    'ボタン押下時：海側:陸側
    '*******************************************************************************
    '*******************************************************************************
    Private Sub BtnNameKei_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnNameKei.Click
        TxtNameUmi.Text = "海側"
        TxtNameRiku.Text = "陸側"
    End Sub
    '*******************************************************************************
    '*******************************************************************************
    'タブ選択時
    '*******************************************************************************
    '*******************************************************************************
    Private Sub TabControl1_Selecting(ByVal sender As Object, ByVal e As System.Windows.Forms.TabControlCancelEventArgs) Handles TabControl1.Selecting
        Dim x As Integer

        x = 1
        ' TabControl1 needs at least two pages. Selecting page 1 while it is disabled is
        ' cancelled and that page's text turns red.
        If e.TabPageIndex = x AndAlso TabControl1.TabPages(x).Enabled = False Then
            TabControl1.TabPages(x).ForeColor = Color.Red
            e.Cancel = True
        End If

    End Sub
    '*******************************************************************************
    '*******************************************************************************
    'タブ選択時
    '*******************************************************************************
    '*******************************************************************************
    Private Sub TabControl2_Selecting(ByVal sender As Object, ByVal e As System.Windows.Forms.TabControlCancelEventArgs) Handles TabControl2.Selecting
        Dim x As Integer

        ' Indexing page 2 requires TabControl2 to hold at least three pages.
        x = 2
        If TabControl2.TabPages(x).Enabled = False Then
        End If

    End Sub
End Class
