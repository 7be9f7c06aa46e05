Option Strict Off
Option Explicit On

Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

    ' ヘルプ－最新ﾊﾞｰｼﾞｮﾝの確認
    ' 更新確認ﾌﾟﾛｸﾞﾗﾑにこのﾊﾞｰｼﾞｮﾝを渡して起動し、終わるまで待つ (結果は更新確認ﾌﾟﾛｸﾞﾗﾑが表示する)
    Private Sub 最新ﾊﾞｰｼﾞｮﾝの確認UToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 最新ﾊﾞｰｼﾞｮﾝの確認UToolStripMenuItem.Click
        Dim p As Process = Process.Start("AutoVerUp.exe", SystemVer)
        ' WaitForExit blocks the UI thread until the checker exits, so the form neither repaints
        ' nor responds meanwhile, including when this runs from frmMain_Shown.
        p.WaitForExit()
        p.Close()
        p.Dispose()
    End Sub

    ' ヘルプ－起動時に最新ﾊﾞｰｼﾞｮﾝをチェック (入/切、終了時に保存)
    Private Sub 起動時に最新ﾊﾞｰｼﾞｮﾝをチェックVToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 起動時に最新ﾊﾞｰｼﾞｮﾝをチェックVToolStripMenuItem.Click
        ' Only the in-memory flag and the menu tick change here, and the menu tick is set from the
        ' flag so the two stay in step.
        g_VerCheckFlag = Not g_VerCheckFlag
        起動時に最新ﾊﾞｰｼﾞｮﾝをチェックVToolStripMenuItem.Checked = g_VerCheckFlag
    End Sub

    ' 画面が表示されたら、設定に従い最新ﾊﾞｰｼﾞｮﾝを確認
    Private Sub frmMain_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Shown
        If g_VerCheckFlag = True Then
            ' Shown is raised only the first time the form is displayed, so the automatic check
            ' runs at most once per form instance.
            Call 最新ﾊﾞｰｼﾞｮﾝの確認UToolStripMenuItem_Click(sender, e)
        End If
    End Sub

    ' ヘルプ－操作説明 (ツールバーのヘルプボタンも)
    Private Sub 操作説明MToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 操作説明MToolStripMenuItem.Click, ToolStripButton7.Click
        ' The manual is the one document with a built-in default, a file beside the executable.
        ' The other three menu items pass an empty default, so they show the warning until their
        ' setting exists.
        Call OpenHelpDoc("Manual", System.IO.Path.Combine(GetAppPath(), "DRALEZA.pdf"))
    End Sub

    ' ヘルプ－よくあるご質問(FAQ)
    Private Sub よくあるご質問FAQToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles よくあるご質問FAQToolStripMenuItem.Click
        Call OpenHelpDoc("FAQ", "")
    End Sub

    ' ヘルプ－ライセンス認証ユーザーページ
    Private Sub ライセンス認証ユーザーページToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ライセンス認証ユーザーページToolStripMenuItem.Click
        Call OpenHelpDoc("LicensePage", "")
    End Sub

    ' ヘルプ－更新履歴の確認
    Private Sub 更新履歴の確認RToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 更新履歴の確認RToolStripMenuItem.Click
        Call OpenHelpDoc("UpdateHistory", "")
    End Sub

    ' 設定 Settings\strKey (無ければ strDefault) が指す文書・ページを、それを扱うアプリケーションで開く
    Private Sub OpenHelpDoc(ByVal strKey As String, ByVal strDefault As String)
        ' GetSetting returns strDefault when the key is missing.
        Dim strPath As String = GetSetting("DRALEZA", "Settings", strKey, strDefault)

        If strPath = "" Then
            MsgBox("開く文書が設定されていません。" & vbCrLf & "(設定 Settings\" & strKey & ")", vbExclamation, "ヘルプ")
            Exit Sub
        End If

        Try
            ' Unix には関連付けが無いので、デスクトップの xdg-open に渡す
            If Environment.OSVersion.Platform = PlatformID.Unix Then
                ' The quotes keep a path containing spaces together as one argument to xdg-open.
                Process.Start("xdg-open", """" & strPath & """")
            Else
                Process.Start(strPath)
            End If
        Catch ex As Exception
            ' A start failure, such as a missing file or no associated application, is shown to
            ' the user with the path and is not rethrown.
            MsgBox("「" & strPath & "」を開けません。" & vbCrLf & ex.Message, vbExclamation, "ヘルプ")
        End Try
    End Sub

End Class
