' Handles mouse clicks on two picture boxes to choose a rectangle for zooming, and handles the
' print command. Both boxes share one click state: Mouse_sw is -1 when idle, 0 when armed and 1
' when waiting for the second corner, and the corners are kept in Mouse_xa, Mouse_ya, Mouse_xb and
' Mouse_yb. Disp_mode chooses between Big_Disp and Small_Disp. Printing checks dimensions, deletes
' old .pdt files, runs the drawing routines in a fixed order, and then waits for an external
' viewer to close.
Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

    Private Sub PictureBox13_MouseDown(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles PictureBox初期バラスト.MouseDown
        ' When Disp_mode is -1, a click of any button flips DFlg between 0 and 1 for the area
        ' under the pointer, if Get_KArea_Now finds one (-1 means none). This happens before the
        ' right-click reset below.
        If Disp_mode = -1 Then
            Dim xx As Integer
            xx = Get_KArea_Now(e.Location, 0)
            If xx <> -1 Then
                If Path_FB(xx).DFlg = 0 Then
                    Path_FB(xx).DFlg = 1
                Else
                    Path_FB(xx).DFlg = 0
                End If
            End If
            PictureBox初期バラスト.Invalidate()
        End If

        '右クリック
        If e.Button = Windows.Forms.MouseButtons.Right Then
            ' A right click always returns both Disp_mode and Mouse_sw to -1, which drops any
            ' rectangle in progress.
            Disp_mode = -1
            Mouse_sw = -1
            Raver_DispSW = False
            PictureBox初期バラスト.Invalidate()
            Exit Sub
        End If

        ' In the armed state, only a left click does anything.
        If Mouse_sw = 0 And e.Button <> Windows.Forms.MouseButtons.Left Then Exit Sub

        '初期ON
        If Mouse_sw < 0 Then
            ' Leaving the idle state needs a zoom mode. With Disp_mode at -1, a click only does
            ' the toggle above.
            If Disp_mode < 0 Then Exit Sub
            Mouse_sw = 0
        End If

        If Mouse_sw = 0 Then
            If e.Button = Windows.Forms.MouseButtons.Left Then
                ' Both corners start at the click point, so the rectangle begins with no size.
                Mouse_xa = e.X
                Mouse_ya = e.Y
                Mouse_xb = e.X
                Mouse_yb = e.Y
                Mouse_sw = 1
                Raver_DispSW = True
            End If

        Else
            If e.Button = Windows.Forms.MouseButtons.Left Then
                Mouse_xb = e.X
                Mouse_yb = e.Y
                Mouse_sw = 0
                ' A second click on the same point as the first does nothing. Mouse_sw is already
                ' 0, so the next click starts a new rectangle.
                If Mouse_xa = Mouse_xb And Mouse_ya = Mouse_yb Then Exit Sub
                If Disp_mode = 0 Then
                    Raver_DispSW = False
                    Big_Disp(Mouse_xa, Mouse_ya, Mouse_xb, Mouse_yb, PictureBox初期バラスト, GetIkeihoukou)
                    PictureBox初期バラスト.Invalidate()
                Else
                    Raver_DispSW = False
                    Small_Disp(Mouse_xa, Mouse_ya, Mouse_xb, Mouse_yb, PictureBox初期バラスト, GetIkeihoukou)
                    PictureBox初期バラスト.Invalidate()
                End If


                Exit Sub
            End If
            If e.Button = Windows.Forms.MouseButtons.Right Then
                Mouse_sw = 0
                Raver_DispSW = False
            End If

        End If

    End Sub

    Private Sub MenuItem_Print_Click(sender As System.Object, e As System.EventArgs) Handles MenuItem_Print.Click, ToolStripButton6.Click
        Dim pdt As String = ""

        If DataFlg = 0 Then DataFlg = GetValue(1)
        pdt = GetValue(0)

        ' A result of -1 from SunpoCheck(1) stops printing before any file is deleted or written.
        If SunpoCheck(1) = -1 Then Exit Sub

        ' Dir and Kill act on the current drive and folder, so both must be BRINERIA_PATH first.
        ChDrive(BRINERIA_PATH)
        ChDir(BRINERIA_PATH)

        ' Old .pdt files are deleted before new ones are written.
        If Dir("*.pdt") <> "" Then
            Kill("*.pdt")
        End If

        ' CalAntei(1) runs before all of the drawing routines.
        Call CalAntei(1)

        Call PZK.HeimenZu_Zahyou()
        Call PZK.HeimenZu_N()
        ' Only for KType 1 or 4 is a slit plan added and the slit PLT plan used instead of
        ' HeimenZu_N_PLT.
        If KType = 1 Or KType = 4 Then Call PZK.HeimenZu_Slit()
        Call PZK.DanmenZu_N()

        If KType = 1 Or KType = 4 Then
            Call PLT.HeimenZu_Slit_PLT()
        Else
            Call PLT.HeimenZu_N_PLT()
        End If
        Call PLT.DanmenZu_N_PLT()
        Call PZK.DanmenZu_Antei()

        Call PZK.HeimenZu_Ballast()

        Dim p As Process = Process.Start("ViewAEC2007.exe", "/NotEdit /PDTOPEN")

        ' This blocks the form's thread until the viewer closes.
        p.WaitForExit()


        p.Close()
        p.Dispose()
    End Sub

    Private Sub PictureBox17_MouseDown(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles PictureBox17.MouseDown

        ' This is the same rectangle logic as above, but it has no area toggle and no right-click
        ' reset. Here, a right click while waiting for the second corner only goes back to the
        ' armed state.
        If Mouse_sw = 0 And e.Button <> Windows.Forms.MouseButtons.Left Then Exit Sub

        '初期ON
        If Mouse_sw < 0 Then
            If Disp_mode < 0 Then Exit Sub
            Mouse_sw = 0
        End If

        If Mouse_sw = 0 Then
            If e.Button = Windows.Forms.MouseButtons.Left Then
                Mouse_xa = e.X
                Mouse_ya = e.Y
                Mouse_xb = e.X
                Mouse_yb = e.Y
                Mouse_sw = 1
                Raver_DispSW = True
            End If

        Else
            If e.Button = Windows.Forms.MouseButtons.Left Then
                Mouse_xb = e.X
                Mouse_yb = e.Y
                Mouse_sw = 0
                If Mouse_xa = Mouse_xb And Mouse_ya = Mouse_yb Then Exit Sub
                If Disp_mode = 0 Then
                    Raver_DispSW = False
                    Big_Disp(Mouse_xa, Mouse_ya, Mouse_xb, Mouse_yb, PictureBox17, GetIkeihoukou)
                    PictureBox17.Invalidate()
                Else
                    Raver_DispSW = False
                    Small_Disp(Mouse_xa, Mouse_ya, Mouse_xb, Mouse_yb, PictureBox17, GetIkeihoukou)
                    PictureBox17.Invalidate()
                End If


                Exit Sub
            End If
            If e.Button = Windows.Forms.MouseButtons.Right Then
                Mouse_sw = 0
                Raver_DispSW = False
            End If

        End If

    End Sub

End Class
