' Turns two left clicks on PictureBox3 into a region: the first stores a corner and sets Mouse_sw
' to 1, the second stores the opposite corner, resets Mouse_sw and passes both corners to Big_Disp
' or Small_Disp depending on Disp_mode, while a right click in between cancels.
Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

    Private Sub PictureBox3_MouseDown(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles PictureBox3.MouseDown
        If Mouse_sw = 0 And e.Button <> MouseButtons.Left Then Exit Sub
        ' A negative Mouse_sw becomes idle unless Disp_mode is negative, in which case the click
        ' is dropped.
        If Mouse_sw < 0 Then
            If Disp_mode < 0 Then Exit Sub
            Mouse_sw = 0
        End If

        If Mouse_sw = 0 Then
            If e.Button = MouseButtons.Left Then
                Mouse_xa = e.X
                Mouse_ya = e.Y
                Mouse_xb = e.X
                Mouse_yb = e.Y
                Mouse_sw = 1
                Raver_DispSW = True
            End If
        Else
            If e.Button = MouseButtons.Left Then            'アレイの解析範囲の指定
                Mouse_xb = e.X
                Mouse_yb = e.Y
                Mouse_sw = 0
                ' Clicking the same pixel twice gives no region, so nothing is drawn.
                If Mouse_xa <> Mouse_xb Or Mouse_ya <> Mouse_yb Then
                    If Disp_mode = 0 Then               '暫定処置
                        Raver_DispSW = False
                        Big_Disp(Mouse_xa, Mouse_ya, Mouse_xb, Mouse_yb, PictureBox3, 0)
                        PictureBox3.Invalidate()        '描画のトリガ
                    Else
                        Raver_DispSW = False
                        Small_Disp(Mouse_xa, Mouse_ya, Mouse_xb, Mouse_yb, PictureBox3, 0)
                        PictureBox3.Invalidate()        '描画のトリガ
                    End If
                End If
            ElseIf e.Button = MouseButtons.Right Then
                Mouse_sw = 0
                Raver_DispSW = False
            End If
        End If
    End Sub
End Class
