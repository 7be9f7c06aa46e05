' Handles a two-click rectangle selection on PictureBox2 and keeps the slit grid's values current.
' The first left click stores one corner and sets Mouse_sw to 1. The second left click stores the
' opposite corner and, if it differs, passes both corners to Big_Disp when Disp_mode is 0 or to
' Small_Disp otherwise, then repaints. A right click while a corner is pending cancels the
' selection.
Option Strict Off
Option Explicit On


Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

    Friend WithEvents AeC_GRIDスリット部 As AEC_GRID
    Friend WithEvents PictureBox2 As System.Windows.Forms.PictureBox

    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button4.Click

    End Sub

    Private Sub AeC_GRID1_CellEndEdit(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles AeC_GRIDスリット部.CellEndEdit
        ' Each finished cell edit re-reads the whole grid through Get_Grid_Slit.
        Get_Grid_Slit(Me.AeC_GRIDスリット部)
    End Sub

    Private Sub PictureBox2_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles PictureBox2.MouseDown

        ' When no corner is pending, only a left click gets through; while one is pending, any
        ' button is handled, so a right click can cancel.
        If Mouse_sw <> 0 Or (e.Button = MouseButtons.Left) Then
            ' A negative Mouse_sw ignores the click while Disp_mode is negative; otherwise it is
            ' reset so this click starts a new selection.
            If Mouse_sw < 0 Then
                If Disp_mode < 0 Then
                    Exit Sub
                End If
                Mouse_sw = 0
            End If

            If Mouse_sw = 0 Then
                If e.Button = MouseButtons.Left Then
                    Mouse_xa = e.X
                    Mouse_ya = e.Y
                    Mouse_xb = e.X
                    Mouse_yb = e.Y
                    ' Mouse_sw = 1 marks that the first corner is stored and the next left click
                    ' completes the rectangle.
                    Mouse_sw = 1
                    Raver_DispSW = True
                End If
            Else
                If e.Button = MouseButtons.Left Then
                    Mouse_xb = e.X
                    Mouse_yb = e.Y
                    ' Reset before drawing so the next left click begins a new selection.
                    Mouse_sw = 0
                    ' Clicking the same point twice, e.g. (10,20) then (10,20), draws nothing and
                    ' only ends the selection; Raver_DispSW stays True in that case.
                    If Mouse_xa <> Mouse_xb Or Mouse_ya <> Mouse_yb Then
                        If Disp_mode = 0 Then
                            Raver_DispSW = False
                            Big_Disp(Mouse_xa, Mouse_ya, Mouse_xb, Mouse_yb, PictureBox2, GetIkeihoukou())
                            PictureBox2.Invalidate()
                        Else
                            Raver_DispSW = False
                            Small_Disp(Mouse_xa, Mouse_ya, Mouse_xb, Mouse_yb, PictureBox2, GetIkeihoukou())
                            PictureBox2.Invalidate()
                        End If
                        Exit Sub
                    End If
                Else
                    If e.Button = MouseButtons.Right Then
                        Mouse_sw = 0
                        Raver_DispSW = False
                    End If
                End If

            End If

        End If

    End Sub

End Class
