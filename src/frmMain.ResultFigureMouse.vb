' Turns clicks on PictureBox4 into a two-corner rectangle selection: the first left click stores
' one corner, and the second stores the other and passes both to Big_Disp when Disp_mode is 0,
' otherwise to Small_Disp.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Imports System.Math
Partial Public Class frmMain
	Inherits System.Windows.Forms.Form

	Private Sub PictureBox4_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles PictureBox4.MouseDown
		If Mouse_sw = 0 And e.Button <> System.Windows.Forms.MouseButtons.Left Then
			Exit Sub
		End If
		' A negative Mouse_sw resets to idle unless Disp_mode is negative, in which case the click
		' is ignored.
		If Mouse_sw < 0 Then
			If Disp_mode < 0 Then
				Exit Sub
			End If
			Mouse_sw = 0
		End If
		If Mouse_sw = 0 Then
			If e.Button = System.Windows.Forms.MouseButtons.Left Then
				Mouse_xa = e.X
				Mouse_ya = e.Y
				Mouse_xb = e.X
				Mouse_yb = e.Y
				Mouse_sw = 1
				Raver_DispSW = True
				Exit Sub
			End If
		ElseIf e.Button = System.Windows.Forms.MouseButtons.Left Then
			Mouse_xb = e.X
			Mouse_yb = e.Y
			Mouse_sw = 0
			' Identical corners end the selection without redrawing.
			If Not (Mouse_xa = Mouse_xb And Mouse_ya = Mouse_yb) Then
				If Disp_mode = 0 Then
					Raver_DispSW = False
					Big_Disp(Mouse_xa, Mouse_ya, Mouse_xb, Mouse_yb, PictureBox4, 0)
					PictureBox4.Invalidate()
					Exit Sub
				End If
				Raver_DispSW = False
				Small_Disp(Mouse_xa, Mouse_ya, Mouse_xb, Mouse_yb, PictureBox4, 0)
				PictureBox4.Invalidate()
				Exit Sub
			End If
		ElseIf e.Button = System.Windows.Forms.MouseButtons.Right Then
			' A right click after the first corner cancels the selection.
			Mouse_sw = 0
			Raver_DispSW = False
		End If
	End Sub

    End Class
