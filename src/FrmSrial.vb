''' <summary>
''' Lets the user enter a serial number and choose one of four licence modes, then records the
''' choice and signs in to the matching licence service. OK validates input and maps the serial
''' through a 36-character substitution table into AECPRO.KEY in the application folder. It then
''' logs out of the mode recorded in NetModeB when the form loaded and logs in under the new mode.
''' The load handler fills the controls from the shared NetMode, Srial_No and g_User* values. The
''' radio buttons enable the credentials frame only for the third mode, and Avoid writes the key
''' file from NetKey.DAT data without a server login.
''' </summary>
Public Class FrmSrial

    ''' <summary>
    ''' Mode in effect when the form opened, set in FrmSrial_Load, so OK knows which session to end
    ''' before starting another.
    ''' </summary>
    Dim NetModeB As Integer

    'キーコードの組み合わせを配置する。
    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click

        ' NKey maps to 36 slots, while EKey and AKey map to the 12 characters of a serial.
        Dim NKey(36), EKey(12), AKey(12) As String
        ' Name, ID and password are checked only for the third mode, since only that mode sends
        ' them to the web licence service.
        If RdoMode3.Checked = True Then
            If Len(txtName.Text) = 0 Then
                MsgBox("利用者名を入力してください", MsgBoxStyle.OkOnly + MsgBoxStyle.Critical, "入力エラー")
                Exit Sub
            ElseIf Len(txtID.Text) = 0 Then
                MsgBox("ユーザーIDを入力してください", MsgBoxStyle.OkOnly + MsgBoxStyle.Critical, "入力エラー")
                Exit Sub
            ElseIf Len(txtPass.Text) = 0 Then
                MsgBox("パスワードを入力してください.", MsgBoxStyle.OkOnly + MsgBoxStyle.Critical, "エラー")
                Exit Sub
            End If
        End If
        If RdoMode1.Checked = True Then
            NetMode = 0
        ElseIf RdoMode2.Checked = True Then
            NetMode = 1
        ElseIf RdoMode3.Checked = True Then
            NetMode = 2
        Else
            NetMode = -1
        End If
        ' The serial is uppercased before checking and mapping, so lowercase input matches the
        ' uppercase table.
        TxtSrial.Text = StrConv(TxtSrial.Text, VbStrConv.Uppercase)
        '
        If funChkSrial(TxtSrial.Text) = False Then
        Else
            Dim iCnt As Integer, jCnt As Integer

            ' Substitution step: a serial character found at index j of key_tbl becomes the j-th
            ' character of 0-9A-Z. For example, whatever sits at index 10 becomes "A". A character
            ' not in the table, or missing because the serial is shorter than 12, stays a space.
            For iCnt = 0 To 35
                key_tbl(iCnt) = Mid("IZDWQEHCR5PKMS3XJ1GOF098TANYVLB4U672", iCnt + 1, 1)
            Next iCnt
            For iCnt = 0 To 35
                NKey(iCnt) = Mid("0123456789ABCDEFGHIJKLMNOPQRSTUVWXYZ", iCnt + 1, 1)
            Next iCnt
            For iCnt = 0 To 11
                EKey(iCnt) = Mid$(TxtSrial.Text, iCnt + 1, 1)
                AKey(iCnt) = " "
                For jCnt = 0 To 35
                    If EKey(iCnt) = key_tbl(jCnt) Then
                        AKey(iCnt) = NKey(jCnt)
                    End If
                Next jCnt
            Next iCnt
            'ファイル出力
            ChDrive(GetAppPath())
            ChDir(GetAppPath())

            ' Written once before logging in and again after, so the file also exists if a login
            ' call does not return.
            Using sw As New System.IO.StreamWriter("AECPRO.KEY")
                For iCnt = 0 To 11
                    sw.Write(AKey(iCnt))
                Next iCnt
                sw.Write(vbCrLf)
                sw.Write(NetMode)
                sw.Write(vbCrLf)
                sw.Close()
            End Using
            Dim Pass_No As String
            Dim Pass_U As String
            ' Pass_No keeps the previous serial, because logging out of the old web session must
            ' use the serial it was opened with.
            Pass_No = Srial_No
            Srial_No = TxtSrial.Text
            ' Each branch first ends the session of the mode the form opened with: funLogout for
            ' mode 1, and a web logout for mode 2 only if SP_MODE shows it is active.
            If NetMode = 0 Then
                If NetModeB = 1 Then
                    SP_MODE = funLogout()
                ElseIf NetModeB = 2 Then
                    If SP_MODE > 0 Then
                        SP_MODE = g_WebLicense.logout(216, "WKFA2", Pass_No, g_UserID, g_UserPass, g_UserName)
                    End If
                End If
                Sp_Pro_Env()
            ElseIf NetMode = 1 Then
                If NetModeB = 1 Then
                    SP_MODE = funLogout()
                ElseIf NetModeB = 2 Then
                    If SP_MODE > 0 Then
                        SP_MODE = g_WebLicense.logout(216, "WKFA2", Pass_No, g_UserID, g_UserPass, g_UserName)
                    End If
                End If
                SP_MODE = funLogin()
            ElseIf NetMode = 2 Then
                If NetModeB = 1 Then
                    SP_MODE = funLogout()
                ElseIf NetModeB = 2 Then
                    If SP_MODE > 0 Then
                        SP_MODE = g_WebLicense.logout(216, "WKFA2", Pass_No, g_UserID, g_UserPass, g_UserName)
                    End If
                End If
                g_UserName = txtName.Text
                g_UserID = txtID.Text
                ' The password box is shown as g_PDC asterisks; if it is unchanged, the stored
                ' hash is reused, and otherwise the new length and MD5 hash replace it.
                If txtPass.Text <> StrDup(g_PDC, "*") Then
                    Pass_U = txtPass.Text
                    g_PDC = Len(Pass_U)
                    g_UserPass = g_WebLicense.getMd5Hash(Pass_U)
                End If
                SP_MODE = g_WebLicense.login1(216, "WKFA2", Srial_No, g_UserID, g_UserPass, g_UserName, g_UserPcno, 1)
                If SP_MODE > 0 Then
                    'メモ:　利用年月、更新年月
                    g_WebLicense.ymd(216, "WKFA2", Srial_No, g_UserID, g_UserPass, g_UserName, LMDate, TDDate, g_ModeFlag)
                End If
                ' A result of -99 from the web login falls back to NetKey_On, whose result then
                ' decides success.
                If SP_MODE = -99 Then
                    SP_MODE = NetKey_On()
                End If
                ' Credentials are saved to the registry only after a successful login, so failed
                ' attempts do not overwrite them.
                If SP_MODE > 0 Then
                    SetRegValue("Software\AEC Applications\AECLicense2", "NAME", g_UserName)
                    SetRegValue("Software\AEC Applications\AECLicense2\DRALEZA", "UID", g_UserID)
                    SetRegWORD("Software\AEC Applications\AECLicense2\DRALEZA", "PDC", g_PDC)
                    SetRegValue("Software\AEC Applications\AECLicense2\DRALEZA", "PKEY", g_UserPass)
                End If
            Else
                If NetModeB = 1 Then
                    SP_MODE = funLogout()
                ElseIf NetModeB = 2 Then
                    If SP_MODE > 0 Then
                        SP_MODE = g_WebLicense.logout(216, "WKFA2", Pass_No, g_UserID, g_UserPass, g_UserName)
                    End If
                End If
                ' The fourth mode or no selection leaves SP_MODE at -1, which the step below turns
                ' into mode -1.
                SP_MODE = -1
            End If
            ' Any negative result resets both the current and loaded mode to -1. The second write
            ' therefore records -1, and the next OK will not try to log out again.
            If SP_MODE < 0 Then
                NetMode = -1
                NetModeB = -1
            End If

            'ファイル出力
            ChDrive(GetAppPath())
            ChDir(GetAppPath())
            Using sw As New System.IO.StreamWriter("AECPRO.KEY")
                For iCnt = 0 To 11
                    sw.Write(AKey(iCnt))
                Next iCnt
                sw.Write(vbCrLf)
                sw.Write(NetMode)
                sw.Write(vbCrLf)
                sw.Close()
            End Using
            ''メニュー有効無効チェック
            Sp_Pro_Menu_Check()
            ' On failure the dialog stays open so the user can correct the input.
            If SP_MODE >= 0 Then
                Me.DialogResult = System.Windows.Forms.DialogResult.OK
                Me.Close()
                Exit Sub
            End If
        End If

    End Sub

    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub FrmSrial_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' All four buttons are cleared first so exactly one is checked. Any NetMode other than 0,
        ' 1 or 2 selects the fourth button.
        TxtSrial.Text = Srial_No
        RdoMode1.Checked = False
        RdoMode2.Checked = False
        RdoMode3.Checked = False
        RdoMode4.Checked = False
        Select Case NetMode
            Case 0
                RdoMode1.Checked = True
            Case 1
                RdoMode2.Checked = True
            Case 2
                RdoMode3.Checked = True
            Case Else
                RdoMode4.Checked = True
        End Select
        optMode_Click(NetMode)
        txtName.Text = g_UserName
        txtID.Text = g_UserID
        txtPass.Text = StrDup(g_PDC, "*")
        txtPcno.Text = g_UserPcno
        ' Records the starting mode for the logout step in OK.
        NetModeB = NetMode

    End Sub

    ''' <summary>
    ''' Index follows NetMode numbering, so only 2 enables the user-information frame.
    ''' </summary>
    Private Sub optMode_Click(ByVal Index As Integer)

        If Index = 2 Then
            fraInfo.Enabled = True
        Else
            fraInfo.Enabled = False
        End If


    End Sub

    ''' <summary>
    ''' Selecting the whole text on focus lets typing replace the prefilled value. The same applies
    ''' to the ID and password boxes.
    ''' </summary>
    Private Sub txtName_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtName.GotFocus

        txtName.SelectionStart = 0
        txtName.SelectionLength = Len(txtName.Text)

    End Sub

    Private Sub txtID_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtID.GotFocus

        txtID.SelectionStart = 0
        txtID.SelectionLength = Len(txtID.Text)

    End Sub

    Private Sub txtPass_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtPass.GotFocus

        txtPass.SelectionStart = 0
        txtPass.SelectionLength = Len(txtPass.Text)

    End Sub

    Private Sub Avoid_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Avoid.Click

        Dim NKey(36), EKey(12), AKey(12) As String
        Dim Avoid_M As Boolean

        ' The user must confirm with OK; Cancel ends here before any file is touched.
        If MsgBox("認証サーバーに障害があるとき、障害回復までの応急対策としてWeb認証を回避して利用できます。" & _
                  "利用履歴は弊社に通知されますので本来の目的以外の利用はご遠慮下さい。", vbCritical + vbOKCancel + vbQuestion, "認証回避") = vbCancel Then Exit Sub

        If funChkSrial(TxtSrial.Text) = False Then Exit Sub

        '   ファイル存在チェック
        ChDrive(GetAppPath())
        ChDir(GetAppPath())
        ' The bypass works only when NetKey.DAT is in the application folder and NetKey_Check
        ' leaves Avoid_M True. Otherwise nothing is written.
        If My.Computer.FileSystem.FileExists("NetKey.DAT") = True Then
            SP_MODE = NetKey_Check(Avoid_M)
            If Avoid_M = False Then
                Exit Sub
            End If
        Else
            MsgBox("認証を回避する情報がありません。", vbOKOnly + vbExclamation, "ステータス")
            Exit Sub
        End If

        ' NetMode is reset only when the check result is negative, so the file otherwise records
        ' the mode already in effect.
        If SP_MODE < 0 Then NetMode = -1
        'キーコードの組み合わせをファイルに配置する。
        Dim iCnt As Integer, jCnt As Integer
        '
        For iCnt = 0 To 35
            key_tbl(iCnt) = Mid("IZDWQEHCR5PKMS3XJ1GOF098TANYVLB4U672", iCnt + 1, 1)
        Next iCnt
        For iCnt = 0 To 35
            NKey(iCnt) = Mid("0123456789ABCDEFGHIJKLMNOPQRSTUVWXYZ", iCnt + 1, 1)
        Next iCnt

        For iCnt = 0 To 11
            EKey(iCnt) = Mid$(TxtSrial.Text, iCnt + 1, 1)
            AKey(iCnt) = " "
            For jCnt = 0 To 35
                If EKey(iCnt) = key_tbl(jCnt) Then
                    AKey(iCnt) = NKey(jCnt)
                End If
            Next jCnt
        Next iCnt
        'ファイル出力
        Using sw As New System.IO.StreamWriter("AECPRO.KEY")
            For iCnt = 0 To 11
                sw.Write(AKey(iCnt))
            Next iCnt
            sw.Write(vbCrLf)
            sw.Write(NetMode)
            sw.Write(vbCrLf)
            sw.Close()
        End Using
        ''メニュー有効無効チェック
        Sp_Pro_Menu_Check()
        ' The form closes without setting DialogResult.
        Me.Close()

    End Sub

    Private Sub RdoMode1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RdoMode4.CheckedChanged, RdoMode3.CheckedChanged, RdoMode2.CheckedChanged, RdoMode1.CheckedChanged

        ' One handler serves all four buttons and reads each button's Tag as the mode index. It
        ' also runs for the button being unchecked, so the last call decides the frame state.
        Call optMode_Click(sender.tag)

    End Sub

End Class
