''' <summary>
''' Enables or disables frmMain's save, print, fill and plus/minus controls, two toolbar buttons and
''' recent-file entries from SP_MODE, disabling them and showing a notice when SP_MODE is -1.
''' </summary>
Module basMenuCheck


    '-------------------------------------
    ''' <summary>その他_ソフトウェア保護_メニュー使用可否チェック</summary>
    ''' 
    Public Sub Sp_Pro_Menu_Check()
        ' Cha is False only when SP_MODE equals -1, and any other value, 0 included, enables every
        ' listed control.
        Dim Cha As Boolean

        If SP_MODE = -1 Then
            Cha = False
        Else
            Cha = True
        End If

        ' The notice shows on each call, before the controls change.
        If SP_MODE = -1 Then
            MsgBox("本システムは、評価版モードで動作します。" & vbCrLf & _
                   "モードを変更するには、『ヘルプ』－『バージョン情報』－『ユーザー登録』を行ってください。", _
                   MsgBoxStyle.Information Or MsgBoxStyle.OkOnly, "評価版")
        End If

        frmMain.MenuItem_Save.Enabled = Cha
        frmMain.MenuItem_SaveAs.Enabled = Cha
        frmMain.MenuItem_Print.Enabled = Cha

        frmMain.ToolStripButton3.Enabled = Cha
        frmMain.ToolStripButton6.Enabled = Cha


        frmMain.BtnFill.Enabled = Cha
        frmMain.BtnPlusFB.Enabled = Cha
        frmMain.BtnMinusFB.Enabled = Cha
        frmMain.BtnAutoSB.Enabled = Cha
        frmMain.BtnPlusSB.Enabled = Cha
        frmMain.BtnMinusSB.Enabled = Cha

        ' Only recent-file entries 02 to 05 are set here.
        frmMain.MenuItem_RecentFile02.Enabled = Cha
        frmMain.MenuItem_RecentFile03.Enabled = Cha
        frmMain.MenuItem_RecentFile04.Enabled = Cha
        frmMain.MenuItem_RecentFile05.Enabled = Cha

    End Sub


End Module
