' Handles mouse and button events for two ballast views: a second-stage view drawn in
' PictureBox調整バラスト from Path_SB and a first-stage view in PictureBox初期バラスト from Path_FB. Clicks on
' a view toggle the DFlg selection flag of the region under the cursor, or pick two points that
' Big_Disp or Small_Disp turn into a dimension. The step buttons and clear buttons change the
' thickness stores in SB and FB only for entries whose DFlg is 1, reaching each cell through
' Men(MenNo).VNo and HNo. Every handler that changes a value sets DataFlg to 1, calls CalAntei(-1)
' to recompute, and then invalidates its picture box.
Option Explicit On
Imports System.Math

Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

    '調整バラストの表示方向
    '左上がり:0 右上がり:1
    '始点ポイント
    '終点ポイント

    'PictureBoxに描画(距離表示)
    Private Sub PictureBox12_MouseDown(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles PictureBox調整バラスト.MouseDown

        'クリックした位置に部分があるか調べる
        Dim MenNo As Integer
        ' With Disp_mode at -1 a left or right click toggles the selection of the clicked region
        ' between 0 and 1, and a click outside every region (index -1) only repaints.
        If Disp_mode = -1 Then
            MenNo = Get_KArea_Now(e.Location, 1)
            If MenNo <> -1 Then
                If Path_SB(MenNo).DFlg = 0 Then
                    Path_SB(MenNo).DFlg = 1
                Else
                    Path_SB(MenNo).DFlg = 0
                End If
            End If
            PictureBox調整バラスト.Invalidate()
        End If


        ' A right click always ends here: it leaves measuring mode (Disp_mode -1), drops any
        ' half-made measurement (Mouse_sw -1) and hides the rubber-band line.
        If e.Button = System.Windows.Forms.MouseButtons.Right Then
            Disp_mode = -1
            Mouse_sw = -1
            Raver_DispSW = False
            PictureBox調整バラスト.Invalidate()
            Exit Sub
        End If


        ' Mouse_sw works as a small state machine: -1 is idle, 0 waits for the start point, and 1
        ' waits for the end point; in state 0 only a left click is acted on.
        If Mouse_sw = 0 And e.Button <> System.Windows.Forms.MouseButtons.Left Then

        Else
            ' Idle state with no display mode (Disp_mode below 0) ignores the click; any other
            ' display mode drops into state 0, so this same click becomes the start point.
            If Mouse_sw < 0 Then
                If Disp_mode < 0 Then
                    Exit Sub
                Else
                    Mouse_sw = 0
                End If
            End If

            If Mouse_sw = 0 Then
                If e.Button = System.Windows.Forms.MouseButtons.Left Then
                    ' Start and end both begin at the click, so the rubber band starts at zero
                    ' length until the end point moves.
                    Mouse_xa = e.X
                    Mouse_ya = e.Y
                    Mouse_xb = e.X
                    Mouse_yb = e.Y
                    Mouse_sw = 1
                    Raver_DispSW = True
                End If
            Else
                'Mouse_sw=1　終点指定
                If e.Button = System.Windows.Forms.MouseButtons.Left Then
                    Mouse_xb = e.X
                    Mouse_yb = e.Y
                    Mouse_sw = 0

                    ' Two clicks on the same pixel end the measurement without drawing a
                    ' dimension.
                    If Mouse_xa = Mouse_xb And Mouse_ya = Mouse_yb Then

                    Else
                        '寸法表示あり
                        If Disp_mode = 0 Then
                            Raver_DispSW = False
                            Big_Disp(Mouse_xa, Mouse_ya, Mouse_xb, Mouse_yb, PictureBox調整バラスト, GetIkeihoukou())
                            PictureBox調整バラスト.Invalidate()
                        Else
                            Raver_DispSW = False
                            Small_Disp(Mouse_xa, Mouse_ya, Mouse_xb, Mouse_yb, PictureBox調整バラスト, GetIkeihoukou())
                            PictureBox調整バラスト.Invalidate()
                        End If
                    End If

                Else
                    If e.Button = System.Windows.Forms.MouseButtons.Right Then
                        'キャンセル
                        Mouse_sw = 0
                        Raver_DispSW = False
                    End If
                End If


            End If

        End If


    End Sub

    ''' <summary>
    ''' Returns the index of the first region whose Area contains loc1, searching Path_FB when
    ''' PathSw is 0 and Path_SB for any other value; returns -1 when no region contains the point.
    ''' Where regions overlap, the lower index wins.
    ''' </summary>
    Public Function Get_KArea_Now(loc1 As System.Drawing.Point, PathSw As Integer) As Integer

        If PathSw = 0 Then
            For i = 0 To Path_FBCnt - 1
                If Path_FB(i).Area.IsVisible(loc1) Then
                    Return i
                End If
            Next
        Else
            For i = 0 To Path_SBCnt - 1
                If Path_SB(i).Area.IsVisible(loc1) Then
                    Return i
                End If
            Next
        End If
        Return -1
    End Function

    '調整バラストすべて選択
    Private Sub Button27_Click(sender As System.Object, e As System.EventArgs) Handles Button27.Click
        For i = 0 To Path_SBCnt - 1
            Path_SB(i).DFlg = 1
        Next
        PictureBox調整バラスト.Invalidate()
    End Sub

    '調整バラストすべて選択解除
    Private Sub Button28_Click(sender As System.Object, e As System.EventArgs) Handles Button28.Click
        For i = 0 To Path_SBCnt - 1
            Path_SB(i).DFlg = 0
        Next
        PictureBox調整バラスト.Invalidate()
    End Sub

    '調整バラスト　ピッチ+
    Private Sub BtnPlusSB_Click(sender As System.Object, e As System.EventArgs) Handles BtnPlusSB.Click

        ' Val gives 0 for blank or non-numeric text, so the floor to 0.001 keeps each press a real
        ' step instead of a zero change.
        SBPitch = funMarume(Val(cmbSBPitch.Text), 0.001, 0)
        If SBPitch < 0.001 Then
            SBPitch = 0.001
        End If

        For i = 0 To Path_SBCnt - 1
            If Path_SB(i).DFlg = 0 Then
                Continue For
            End If

            Dim MenNo = Path_SB(i).MenNo

            ' Cells where ChkUme returns a nonzero value are skipped and keep their thickness.
            If ChkUme(Men(MenNo).VNo, Men(MenNo).HNo) <> 0 Then
                Continue For
            End If

            ' When ZoAA is 1 the thickness is kept per HNo in Bal2atu instead of per cell in
            ' BalAtu, so every selected entry that shares an HNo steps that same value once.
            If Men(MenNo).ZoAA <> 1 Then
                ' The step is the smaller of the pitch and GetBalLimit's value. For example, with
                ' a pitch of 0.010 and a limit of 0.003 the thickness grows by 0.003, so it stops
                ' at the limit instead of passing it.
                If GetBalLimit(Men(MenNo).VNo, Men(MenNo).HNo, 1, 0) < SBPitch Then
                    SB.BalAtu(Men(MenNo).VNo, Men(MenNo).HNo) += GetBalLimit(Men(MenNo).VNo, Men(MenNo).HNo, 1, 0)
                Else
                    SB.BalAtu(Men(MenNo).VNo, Men(MenNo).HNo) += SBPitch
                End If

            Else
                If GetBalLimit(Men(MenNo).VNo, Men(MenNo).HNo, 1, Men(MenNo).ZoAA) < SBPitch Then
                    SB.Bal2atu(Men(MenNo).HNo) += GetBalLimit(Men(MenNo).VNo, Men(MenNo).HNo, 1, Men(MenNo).ZoAA)
                Else
                    SB.Bal2atu(Men(MenNo).HNo) += SBPitch
                End If
            End If
            DataFlg = 1
        Next


        CalAntei(-1)
        PictureBox調整バラスト.Invalidate()

    End Sub

    '調整バラスト　ピッチ-
    Private Sub BtnMinusSB_Click(sender As System.Object, e As System.EventArgs) Handles BtnMinusSB.Click


        SBPitch = funMarume(Val(cmbSBPitch.Text), 0.001, 0)
        If SBPitch < 0.001 Then
            SBPitch = 0.001
        End If

        For i = 0 To Path_SBCnt - 1
            If Path_SB(i).DFlg = 0 Then
                Continue For
            End If

            Dim MenNo = Path_SB(i).MenNo

            If ChkUme(Men(MenNo).VNo, Men(MenNo).HNo) <> 0 Then
                Continue For
            End If

            If Men(MenNo).ZoAA <> 1 Then
                ' A decrease that goes below 0.0001 is snapped to 0. For example, 0.005 minus a
                ' 0.010 pitch gives -0.005 and is stored as 0; this also clears tiny leftovers
                ' from floating-point subtraction.
                SB.BalAtu(Men(MenNo).VNo, Men(MenNo).HNo) -= SBPitch
                If SB.BalAtu(Men(MenNo).VNo, Men(MenNo).HNo) < 0.0001 Then
                    SB.BalAtu(Men(MenNo).VNo, Men(MenNo).HNo) = 0
                End If

            Else
                SB.Bal2atu(Men(MenNo).HNo) -= SBPitch
                If SB.Bal2atu(Men(MenNo).HNo) < 0.0001 Then
                    SB.Bal2atu(Men(MenNo).HNo) = 0
                End If
            End If
            DataFlg = 1
        Next

        CalAntei(-1)
        PictureBox調整バラスト.Invalidate()
    End Sub

    '調整バラスト　自動計算
    Private Sub BtnAutoSB_Click(sender As System.Object, e As System.EventArgs) Handles BtnAutoSB.Click

        ' CalAntei reads the pitch back from the field on every pass, so the floored value is shown
        ' there too and the loops always end.
        CalPitch = funMarume(Val(TxtCalPitch.Text), 0.001, 0)
        If CalPitch < 0.001 Then
            CalPitch = 0.001
        End If
        TxtCalPitch.Text = Format(CalPitch, "0.000")

        ' CalAntei runs first so that Result(3) holds current flags. GMFlg drives the overall
        ' increment, and GCFlg then picks an X-direction step for -1 or -2, a Y-direction step for
        ' -3 or -4, and no directional step for any other value.
        CalAntei(-1)
        B_AllIncrement(Result(3).GMFlg)
        Select Case Result(3).GCFlg
            Case -1, -2
                B_XIncrement(Result(3).GCFlg)
            Case -3, -4
                B_YIncrement(Result(3).GCFlg)
        End Select
        DataFlg = 1

        PictureBox調整バラスト.Invalidate()
    End Sub

    '調整バラストクリア
    Private Sub Button29_Click(sender As System.Object, e As System.EventArgs) Handles Button29.Click
        Dim Flg As MsgBoxStyle
        Dim TitleS As String
        Dim MsgS As String
        TitleS = "削除の確認"
        MsgS = "選択中の室の調整バラストを削除します。" & vbCr & "よろしいですか？"
        Flg = MsgBoxStyle.OkCancel Or MsgBoxStyle.Information
        Select Case MsgBox(MsgS, Flg, TitleS)
            Case MsgBoxResult.Ok
                ' Unlike the step buttons, this clear loop does not check ChkUme, so selected
                ' cells of every kind are set to 0.
                For i = 0 To Path_SBCnt - 1
                    If Path_SB(i).DFlg = 0 Then
                        Continue For
                    End If
                    Dim MenNo = Path_SB(i).MenNo

                    ' The same ZoAA rule as the step buttons applies: an entry with ZoAA 1 clears
                    ' the shared Bal2atu(HNo) value, which also zeroes it for other entries with
                    ' that HNo.
                    If Men(MenNo).ZoAA <> 1 Then
                        SB.BalAtu(Men(MenNo).VNo, Men(MenNo).HNo) = 0
                    Else
                        SB.Bal2atu(Men(MenNo).HNo) = 0
                    End If

                    DataFlg = 1
                Next
                CalAntei(-1)
                PictureBox調整バラスト.Invalidate()
            Case MsgBoxResult.Cancel
        End Select

    End Sub

    '全体の調整バラストをクリア
    Private Sub Button33_Click(sender As System.Object, e As System.EventArgs) Handles Button33.Click
        Dim Flg As MsgBoxStyle
        Dim TitleS As String
        Dim MsgS As String
        TitleS = "削除の確認"
        MsgS = "すべての室の調整バラストを削除します。" & vbCr & "よろしいですか？"
        Flg = MsgBoxStyle.OkCancel Or MsgBoxStyle.Information
        Select Case MsgBox(MsgS, Flg, TitleS)
            Case MsgBoxResult.Ok
                ' Balini resets the whole SB store in one call, so selection flags play no part
                ' here.
                SB.Balini()
                DataFlg = 1
                CalAntei(-1)
                PictureBox調整バラスト.Invalidate()
        End Select


    End Sub

    '鉄筋のせん断強度計算
    Private Sub Button34_Click(sender As System.Object, e As System.EventArgs) Handles Button34.Click
        ' Button34 and Button35 both open frmResult as a modal dialog, so this handler returns
        ' only after that form is closed.
        My.Forms.frmResult.ShowDialog()
        Exit Sub
    End Sub

    '調整バラスト補正
    Private Sub Button35_Click(sender As System.Object, e As System.EventArgs) Handles Button35.Click
        My.Forms.frmResult.ShowDialog()
        Exit Sub
    End Sub

    '敷砂利の色を変えます
    Private Sub TxtBaiSB_TextChanged(sender As System.Object, e As System.EventArgs) Handles TxtBaiSB.TextChanged
        PictureBox調整バラスト.Invalidate()
    End Sub

    Private Sub TxtBaiFB_TextChanged(sender As System.Object, e As System.EventArgs) Handles TxtBaiFB.TextChanged
        PictureBox初期バラスト.Invalidate()
    End Sub

    Private Sub ComboBox1_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles cmbSBPitch.SelectedIndexChanged
        Exit Sub
    End Sub

    'すべて選択ボタン　初期バラスト
    Private Sub Button43_Click(sender As System.Object, e As System.EventArgs) Handles Button43.Click
        For i = 0 To Path_FBCnt - 1
            Path_FB(i).DFlg = 1
        Next
        PictureBox初期バラスト.Invalidate()
    End Sub

    '選択解除ボタン
    Private Sub Button45_Click(sender As System.Object, e As System.EventArgs) Handles Button45.Click
        For i = 0 To Path_FBCnt - 1
            Path_FB(i).DFlg = 0
        Next
        PictureBox初期バラスト.Invalidate()
    End Sub


    '標準設計に塗潰し
    Private Sub BtnFill_Click(sender As System.Object, e As System.EventArgs) Handles BtnFill.Click
        For i = 0 To Path_FBCnt - 1
            If Path_FB(i).DFlg = 0 Then
                Continue For
            End If
            Dim MenNo = Path_FB(i).MenNo
            ' Each press toggles the flag of every selected cell. Setting it to 1 also zeroes the
            ' cell's first- and second-stage thickness, and when ChkAAD() returns 1 it zeroes the
            ' shared Bal2atu(HNo) value too.
            If FB.UmeFlg(Men(MenNo).VNo, Men(MenNo).HNo) = 0 Then
                FB.UmeFlg(Men(MenNo).VNo, Men(MenNo).HNo) = 1
                FB.BalAtu(Men(MenNo).VNo, Men(MenNo).HNo) = 0
                SB.BalAtu(Men(MenNo).VNo, Men(MenNo).HNo) = 0
                If ChkAAD() = 1 Then
                    SB.Bal2atu(Men(MenNo).HNo) = 0
                End If
            Else
                ' Clearing the flag does not restore the thicknesses zeroed when it was set, so
                ' they stay at 0.
                FB.UmeFlg(Men(MenNo).VNo, Men(MenNo).HNo) = 0
            End If
            DataFlg = 1

        Next
        CalAntei(-1)
        PictureBox初期バラスト.Invalidate()
    End Sub


    '初期バラスト　ピッチ+
    Private Sub BtnPlusFB_Click(sender As System.Object, e As System.EventArgs) Handles BtnPlusFB.Click
        Dim MinV As Double

        FBPitch = funMarume(Val(cmbFBPitch.Text), 0.001, 0)
        If FBPitch < 0.001 Then
            FBPitch = 0.001
        End If

        For i = 0 To Path_FBCnt - 1
            If Path_FB(i).DFlg = 0 Then
                Continue For
            End If
            Dim MenNo = Path_FB(i).MenNo

            If ChkUme(Men(MenNo).VNo, Men(MenNo).HNo) <> 0 Then
                Continue For
            End If

            ' When ChkAAD() returns 1 the step is capped by the smaller of the two GetBalLimit
            ' values for the last argument 0 and 1. For example, limits of 0.004 and 0.002 with a
            ' 0.005 pitch add 0.002.
            If ChkAAD() <> 1 Then
                If GetBalLimit(Men(MenNo).VNo, Men(MenNo).HNo, 1, 0) < FBPitch Then
                    FB.BalAtu(Men(MenNo).VNo, Men(MenNo).HNo) += GetBalLimit(Men(MenNo).VNo, Men(MenNo).HNo, 1, 0)
                Else
                    FB.BalAtu(Men(MenNo).VNo, Men(MenNo).HNo) += FBPitch
                End If
            Else
                MinV = Min(GetBalLimit(Men(MenNo).VNo, Men(MenNo).HNo, 1, 0), GetBalLimit(Men(MenNo).VNo, Men(MenNo).HNo, 1, 1))
                If MinV < FBPitch Then
                    FB.BalAtu(Men(MenNo).VNo, Men(MenNo).HNo) += MinV
                Else
                    FB.BalAtu(Men(MenNo).VNo, Men(MenNo).HNo) += FBPitch
                End If
            End If
            DataFlg = 1
        Next

        CalAntei(-1)
        PictureBox初期バラスト.Invalidate()

    End Sub

    '初期バラスト　ピッチ-
    Private Sub BtnMinusFB_Click(sender As System.Object, e As System.EventArgs) Handles BtnMinusFB.Click

        FBPitch = funMarume(Val(cmbFBPitch.Text), 0.001, 0)
        If FBPitch < 0.001 Then
            FBPitch = 0.001
        End If

        For i = 0 To Path_FBCnt - 1
            If Path_FB(i).DFlg = 0 Then
                Continue For
            End If
            Dim MenNo = Path_FB(i).MenNo
            If ChkUme(Men(MenNo).VNo, Men(MenNo).HNo) <> 0 Then
                Continue For
            End If

            ' Only FB.BalAtu changes; the per-HNo Bal2atu value used by the second stage is never
            ' touched by first-stage steps.
            FB.BalAtu(Men(MenNo).VNo, Men(MenNo).HNo) -= FBPitch
            If FB.BalAtu(Men(MenNo).VNo, Men(MenNo).HNo) < 0.0001 Then
                FB.BalAtu(Men(MenNo).VNo, Men(MenNo).HNo) = 0
            End If
            DataFlg = 1
        Next

        CalAntei(-1)
        PictureBox初期バラスト.Invalidate()

    End Sub

    '初期バラストクリア
    Private Sub Button44_Click(sender As System.Object, e As System.EventArgs) Handles Button44.Click
        Dim Flg As MsgBoxStyle
        Dim TitleS As String
        Dim MsgS As String
        TitleS = "削除の確認"
        MsgS = "選択中の室の初期バラストを削除します。" & vbCr & "よろしいですか？"
        Flg = MsgBoxStyle.OkCancel Or MsgBoxStyle.Information
        Select Case MsgBox(MsgS, Flg, TitleS)
            Case MsgBoxResult.Ok
                For i = 0 To Path_FBCnt - 1
                    If Path_FB(i).DFlg = 0 Then
                        Continue For
                    End If
                    Dim MenNo = Path_FB(i).MenNo
                    ' As with the second-stage clear, ChkUme is not checked, so every selected
                    ' cell is set to 0.
                    FB.BalAtu(Men(MenNo).VNo, Men(MenNo).HNo) = 0
                    DataFlg = 1
                Next
                CalAntei(-1)
                PictureBox初期バラスト.Invalidate()
            Case MsgBoxResult.Cancel
        End Select

    End Sub

    '初期バラスト　すべて削除
    Private Sub Button36_Click(sender As System.Object, e As System.EventArgs) Handles Button36.Click
        Dim Flg As MsgBoxStyle
        Dim TitleS As String
        Dim MsgS As String
        TitleS = "削除の確認"
        MsgS = "すべての室の初期バラストを削除します。" & vbCr & "よろしいですか？"
        Flg = MsgBoxStyle.OkCancel Or MsgBoxStyle.Information
        Select Case MsgBox(MsgS, Flg, TitleS)
            Case MsgBoxResult.Ok
                ' Balini resets the whole FB store, so all cells are cleared whatever their DFlg.
                FB.Balini()
                DataFlg = 1
                CalAntei(-1)
                PictureBox初期バラスト.Invalidate()
        End Select


    End Sub
End Class
