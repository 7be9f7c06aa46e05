' Handles the main form's start and end: the constructor checks that the helper executables sit in
' the working directory, and the close handler saves settings and releases the network license
' according to NetMode. The close handler first moves the current directory to the application
' path, then logs out, and only then deletes NetKey.DAT, so that file is looked up in the
' application folder. A version dialog is built in code and can hand off to FrmSrial. The shared
' state it reads and writes includes SP_MODE, NetMode and Srial_No.
Option Strict Off
Option Explicit On

Imports System.IO

Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

    Public Raver_DispSW As Boolean = False

    Public Sub New()

        MyBase.New()

        'この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()

        'InitializeComponent() 呼び出しの後で初期化を追加します。
        Me.Width = 1024
        ' The fixed 1024 by 768 size is applied after InitializeComponent, so it overrides any
        ' size set there.
        Me.Height = 768

        ' strWork collects one bracketed line per missing executable; it stays empty when all four
        ' are present, and then no message appears.
        Dim strWork As String = ""
        Dim strMsg As String = ""

        strMsg = "Dxf2000.exe"
        ' The check is relative to the working directory at construction time, not the
        ' executable's folder, so starting from another directory reports the files as missing.
        If My.Computer.FileSystem.FileExists(Directory.GetCurrentDirectory & "\" & strMsg) = False Then
            strWork = strWork & "「" & strMsg & "」" & vbCrLf
        End If

        strMsg = "ViewAEC2007.exe"
        If My.Computer.FileSystem.FileExists(Directory.GetCurrentDirectory & "\" & strMsg) = False Then
            strWork = strWork & "「" & strMsg & "」" & vbCrLf
        End If

        strMsg = "Word_Cnv.exe"
        If My.Computer.FileSystem.FileExists(Directory.GetCurrentDirectory & "\" & strMsg) = False Then
            strWork = strWork & "「" & strMsg & "」" & vbCrLf
        End If

        strMsg = "AutoVerUp.exe"
        If My.Computer.FileSystem.FileExists(Directory.GetCurrentDirectory & "\" & strMsg) = False Then
            strWork = strWork & "「" & strMsg & "」" & vbCrLf
        End If

        ' A missing file only raises a warning; construction continues and the form still opens.
        If strWork <> "" Then
            strWork = "以下の実行ファイルが見つかりません！" & vbCrLf & strWork & "セットアップが正常に行われていない可能性があります。"
            Call MsgBox(strWork & vbCrLf & "データを確認してください！", vbCritical, "データエラー")
        End If

    End Sub

    ' 終了処理
    ' これが現在の状態を保存する正常な終了です
    Private Sub frmMain_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles MyBase.FormClosed
        ' 設定保存
        SaveSetting("DRALEZA", "Settings", "VerCheckFlag", CStr(g_VerCheckFlag))
        Call GetRecentFile()

        ' カレントディレクトリを戻す
        ChDrive(GetAppPath)
        ' The directory is changed before the logout steps because the later Dir and Kill calls
        ' use the bare name NetKey.DAT, which resolves against the current directory.
        ChDir(GetAppPath)

        Dim RetBoolean As Boolean
        Dim lngHms As Long
        Dim strRtn As String

        '******************************************
        'ログアウト処理
        '******************************************
        If NetMode = 1 Then
            ' For NetMode 1 the result of funLogout replaces SP_MODE.
            SP_MODE = funLogout()
            'マルチ対応
        ElseIf NetMode = 2 Or NetMode = 99 Then
            ' License calls are skipped when SP_MODE is not positive, for example -1, which the
            ' version dialog shows as the evaluation copy.
            If SP_MODE > 0 Then
                If NetMode = 2 Then
                    ' SP_MODE now holds the logout result, so the later check for 1 tests this
                    ' return value and not the mode held before closing.
                    SP_MODE = g_WebLicense.logout(216, "WKFA2", Srial_No, g_UserID, g_UserPass, g_UserName)

                    If g_WebLicense.lock(216, "WKFA2", Srial_No, g_UserID, g_UserPass, g_UserName) = True Then
                        ' lngHms and strRtn are passed in for hms to fill; a floating key is
                        ' written only when hms returns True and lngHms comes back below 600.
                        RetBoolean = g_WebLicense.hms(216, "WKFA2", Srial_No, g_UserID, g_UserPass, g_UserName, lngHms, strRtn, g_ModeFlag)

                        If RetBoolean = True And lngHms < 600 Then
                            'フローティング起動コマンド実行
                            NetKey_Create(CStr("0"))
                        End If
                    Else
                        ' ﾛｸﾞｱｳﾄで失敗した場合
                        'ﾛｸﾞｲﾝ用NetKey.DATファイルがある場合は消す

                        If SP_MODE = 1 And Dir("NetKey.DAT") <> "" Then
                            ' The key file is removed only when lock fails and logout returned
                            ' exactly 1.
                            Kill("NetKey.DAT")
                        End If
                    End If
                Else
                    'マルチ
                    '5分置きにログアウト⇒即ログインを繰り返してるのでタイムスタンプを更新
                    NetKey_Create(NetKey_Limit(RetBoolean))
                End If
            End If
        End If

        '//ﾛｸﾞｲﾝ用NetKey.DATファイルがある場合は消す
        If NetMode <> 2 And NetMode <> 99 Then
            ' For modes other than 2 and 99, including 1 after funLogout, any leftover key file is
            ' deleted; in modes 2 and 99 it is left for NetKey_Create.
            If Dir("NetKey.DAT") <> "" Then
                Kill("NetKey.DAT")
            End If
        End If

    End Sub

    ' バージョン情報: プログラム名、バージョン、ライセンスの状態。『ユーザー登録』でFrmSrialを開く
    Private Sub ﾊﾞｰｼﾞｮﾝToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ﾊﾞｰｼﾞｮﾝToolStripMenuItem.Click
        ' The dialog is built in code rather than the designer; its buttons close it through their
        ' DialogResult values.
        Dim frm As New Form
        Dim LblVer As New Label
        Dim BtnSrial As New Button
        Dim BtnOK As New Button

        frm.Text = "バージョン情報"
        frm.FormBorderStyle = FormBorderStyle.FixedDialog
        frm.MaximizeBox = False
        frm.MinimizeBox = False
        frm.ShowInTaskbar = False
        frm.StartPosition = FormStartPosition.CenterParent
        frm.ClientSize = New Size(360, 140)
        LblVer.SetBounds(20, 20, 320, 70)
        BtnSrial.SetBounds(20, 100, 120, 26)
        BtnSrial.Text = "ユーザー登録"
        ' Setting DialogResult to Yes makes this button close the dialog and return Yes, which is
        ' the only result that opens FrmSrial.
        BtnSrial.DialogResult = DialogResult.Yes
        BtnOK.SetBounds(250, 100, 90, 26)
        BtnOK.Text = "OK"
        BtnOK.DialogResult = DialogResult.OK
        frm.AcceptButton = BtnOK
        frm.Controls.AddRange(New Control() {LblVer, BtnSrial, BtnOK})
        LblVer.Text = My.Application.Info.Title & vbCrLf & "Ver." & SystemVer & vbCrLf & vbCrLf & _
                      "ライセンス : " & IIf(SP_MODE = -1, "評価版", "シリアルNo " & Srial_No)
        If frm.ShowDialog(Me) = DialogResult.Yes Then
            My.Forms.FrmSrial.ShowDialog(Me)
        End If
        ' A form shown with ShowDialog is not disposed when it closes, so it is released here,
        ' after FrmSrial returns.
        frm.Dispose()
    End Sub

    ''' <summary>
    ''' These WithEvents fields are declared at class level, so Handles clauses in any part of the
    ''' partial class can attach to their events.
    ''' </summary>
    Friend WithEvents 起動時に最新ﾊﾞｰｼﾞｮﾝをチェックVToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents OptMaruNo As System.Windows.Forms.RadioButton
    Friend WithEvents LblY1 As System.Windows.Forms.Label
    Friend WithEvents LblX1 As System.Windows.Forms.Label
    Friend WithEvents LblX2 As System.Windows.Forms.Label
    Friend WithEvents LblY2 As System.Windows.Forms.Label
    Friend WithEvents ToolStripSeparator7 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents GroupBox16 As GroupBox
    Friend WithEvents ChkMenChk As CheckBox
    Friend WithEvents Button2 As Button
    Friend WithEvents GroupBox23 As GroupBox
    Friend WithEvents ChkKyuSyuSw As CheckBox
    Friend WithEvents Label346 As Label
    Friend WithEvents Label345 As Label
    Friend WithEvents TxtKyuSyuValue As TextBox
    Friend WithEvents Label344 As Label
    Friend WithEvents TxtKakuHei As TextBox
    Friend WithEvents Label347 As Label
    Friend WithEvents ライセンス認証ユーザーページToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents よくあるご質問FAQToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents Label348 As Label
    Friend WithEvents Label349 As Label
    Friend WithEvents GroupBox24 As GroupBox
    Friend WithEvents ChkKaisuiBSw As CheckBox
    Friend WithEvents GroupBox25 As GroupBox
    Friend WithEvents AeC_GRID任意荷重 As AEC_GRID
    Friend WithEvents Label357 As Label
    Friend WithEvents Label356 As Label
    Friend WithEvents Panel4 As Panel
    Friend WithEvents Label355 As Label
    Friend WithEvents Panel40 As Panel
    Friend WithEvents Label362 As Label
    Friend WithEvents Panel3 As Panel
    Friend WithEvents Label352 As Label
    Friend WithEvents Pnl_DmyL0802 As Panel
    Friend WithEvents Lbl_DmyL0802 As Label
    Friend WithEvents Pnl_Dmy0802 As Panel
    Friend WithEvents Label354 As Label
    Friend WithEvents Panel組合せ名称 As Panel
    Friend WithEvents Label369 As Label
    Friend WithEvents Panel1 As Panel
    Friend WithEvents Label353 As Label
    Friend WithEvents Pnl_Dmy0801 As Panel
    Friend WithEvents Label365 As Label
    Friend WithEvents Pnl_Dmy0800 As Panel
    Friend WithEvents Lbl_Dmy0800 As Label
    Friend WithEvents Pnl_DmyL0803 As Panel
    Friend WithEvents Lbl_DmyL0803 As Label
    Friend WithEvents Pnl_DmyL0804 As Panel
    Friend WithEvents Lbl_DmyL0804 As Label
    Friend WithEvents Pnl_DmyL0800 As Panel
    Friend WithEvents Lbl_DmyL0800 As Label
    Friend WithEvents Pnl_DmyL0801 As Panel
    Friend WithEvents Lbl_DmyL0801 As Label
    Friend WithEvents Label351 As Label
    Friend WithEvents Label359 As Label
End Class
