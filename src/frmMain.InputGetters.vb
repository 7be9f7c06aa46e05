' Reads design values from the form's text boxes, radio buttons and combo boxes, and turns mouse
' input on the drawing picture boxes into model coordinates and selection rectangles. Each numeric
' getter parses a text box with Val and passes the result through funMarume(…, 0.001, 0). The
' getters keep no state, so every call re-reads the controls. GetKaku, GetLDash and GetSokuDash
' build on GetKtype, GetRNumA and GetF, so the checked type radio button changes which boxes feed
' them. The mouse handlers share the Mouse_*, Disp_mode, extent and scale fields: MouseDown opens
' and closes a selection with two left clicks, and MouseMove reports coordinates and repaints
' while a selection is open.
Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

    Friend WithEvents OptKtype5 As System.Windows.Forms.RadioButton
    Friend WithEvents OptKtype4 As System.Windows.Forms.RadioButton
    Friend WithEvents OptKtype3 As System.Windows.Forms.RadioButton
    Friend WithEvents OptKtype2 As System.Windows.Forms.RadioButton
    Friend WithEvents OptKtype1 As System.Windows.Forms.RadioButton
    Friend WithEvents ToolStripStatusLabel1 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents TxtSokuHyou As System.Windows.Forms.TextBox
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents OptIkei0 As System.Windows.Forms.RadioButton
    Friend WithEvents PictureBox3 As System.Windows.Forms.PictureBox
    Friend WithEvents TxtRSz1Y3 As System.Windows.Forms.TextBox
    Friend WithEvents TxtRSz1Y2 As System.Windows.Forms.TextBox
    Friend WithEvents TxtRSz1Y1 As System.Windows.Forms.TextBox
    Friend WithEvents TxtKakuY As System.Windows.Forms.TextBox
    Friend WithEvents TxtKouY As System.Windows.Forms.TextBox
    Friend WithEvents ComboRNA As System.Windows.Forms.ComboBox
    Friend WithEvents ComboRN1 As System.Windows.Forms.ComboBox

    '現在の設計情報
    '使用音源数
    Public Function GetKaku(ByVal N As Integer, ByVal USFlg As Integer, ByVal Sw As Integer) As Double
        ' Builds a total length as F + SokuHyou + the sum of a window of RSzA entries + N times
        ' KakuHei. Sw chooses the set of text boxes read: 0 for the A group, 1 for the 1 group,
        ' anything else for the Y group. USFlg = 1 drops the last RSzA entry of the window.
        Dim RKaku As Double
        Dim iRnum As Integer
        Dim i As Integer
        Dim Koutyou As Double
        Dim KakuHei As Double
        Dim KouYoko As Double
        Dim SokuHyou As Double
        Dim RSzA(8) As Double
        Dim F As Double


        If Sw = 0 Then
            SokuHyou = funMarume(Val(Me.TxtKou.Text), 0.001, 0)
            KakuHei = funMarume(Val(Me.TxtKakuHei.Text), 0.001, 0)
            KouYoko = funMarume(Val(Me.TxtKouY.Text), 0.001, 0)
            ' For Sw = 0 the boxes are stored in reverse, so index k holds TxtRSzA(8 - k). With
            ' start index 8 - GetRNumA(), the window therefore begins at box number GetRNumA() and
            ' runs down toward TxtRSzA1.
            RSzA(7) = funMarume(Val(Me.TxtRSzA1.Text), 0.001, 0)
            RSzA(6) = funMarume(Val(Me.TxtRSzA2.Text), 0.001, 0)
            RSzA(5) = funMarume(Val(Me.TxtRSzA3.Text), 0.001, 0)
            RSzA(4) = funMarume(Val(Me.TxtRSzA4.Text), 0.001, 0)
            RSzA(3) = funMarume(Val(Me.TxtRSzA5.Text), 0.001, 0)
            RSzA(2) = funMarume(Val(Me.TxtRSzA6.Text), 0.001, 0)
            RSzA(1) = funMarume(Val(Me.TxtRSzA7.Text), 0.001, 0)
            RSzA(0) = funMarume(Val(Me.TxtRSzA8.Text), 0.001, 0)
            ' Only the Sw = 0 total includes the F value of side 1; the other two branches add
            ' nothing for it.
            F = GetF(1)

         ElseIf Sw = 1 Then
            SokuHyou = funMarume(Val(Me.TxtSokuHyou.Text), 0.001, 0)
            KakuHei = funMarume(Val(Me.TxtKakuCok.Text), 0.001, 0)
            RSzA(0) = funMarume(Val(Me.TxtRSz11.Text), 0.001, 0)
            RSzA(1) = funMarume(Val(Me.TxtRSz12.Text), 0.001, 0)
            RSzA(2) = funMarume(Val(Me.TxtRSz13.Text), 0.001, 0)
            RSzA(3) = funMarume(Val(Me.TxtRSz14.Text), 0.001, 0)
            RSzA(4) = funMarume(Val(Me.TxtRSz15.Text), 0.001, 0)
            RSzA(5) = funMarume(Val(Me.TxtRSz16.Text), 0.001, 0)
            RSzA(6) = funMarume(Val(Me.TxtRSz17.Text), 0.001, 0)
            RSzA(7) = funMarume(Val(Me.TxtRSz18.Text), 0.001, 0)
            F = 0

         Else
            SokuHyou = funMarume(Val(Me.TxtSokuHyou.Text), 0.001, 0)
            KakuHei = funMarume(Val(Me.TxtKakuY.Text), 0.001, 0)
            RSzA(0) = funMarume(Val(Me.TxtRSz1Y1.Text), 0.001, 0)
            RSzA(1) = funMarume(Val(Me.TxtRSz1Y2.Text), 0.001, 0)
            RSzA(2) = funMarume(Val(Me.TxtRSz1Y3.Text), 0.001, 0)
            RSzA(3) = funMarume(Val(Me.TxtRSz1Y4.Text), 0.001, 0)
            RSzA(4) = funMarume(Val(Me.TxtRSz1Y5.Text), 0.001, 0)
            RSzA(5) = funMarume(Val(Me.TxtRSz1Y6.Text), 0.001, 0)
            RSzA(6) = funMarume(Val(Me.TxtRSz1Y7.Text), 0.001, 0)
            RSzA(7) = funMarume(Val(Me.TxtRSz1Y8.Text), 0.001, 0)
            F = 0

         End If

        '表示間隔使用音源以外は幅反射と考えると
        If USFlg = 0 Then
            iRnum = N
         Else
            iRnum = N - 1
         End If

        ' Example: GetRNumA() = 3 and N = 2 give i = 5 and iRnum = 7, so RSzA(5..7) is summed.
        ' These are TxtRSzA3, TxtRSzA2 and TxtRSzA1, which is N + 1 entries. For Sw <> 0 the
        ' window is RSzA(0..N).
        If Sw = 0 Then
            i = 8 - GetRNumA()
            iRnum = i + N
         Else
            i = 0
            iRnum = N
         End If

        ' With USFlg = 1 the same example stops at index 6, summing only N entries.
        If USFlg = 1 Then
            iRnum = iRnum - 1
         End If

        ' The loop reuses i as its start, and both bounds are inclusive. RSzA(8) is never filled
        ' from a box, so it adds 0 if reached.
        For i = i To iRnum
            Koutyou = Koutyou + RSzA(i)
        Next

        ' For the A group with type 1 or 4 checked, one pitch term can be swapped for the KouYoko
        ' value.
        If Sw = 0 And (GetKtype() = 1 Or GetKtype() = 4) Then
            Dim Sa As Integer = 0
            Dim Nn As Integer = N
            ' Example: RNumA = 3 and N = 2 give Sa = 1 and Nn = 1, so the term becomes KouYoko +
            ' KakuHei. With N = 1, Sa stays 0 and the term is KakuHei alone. When RNumA is 1 or
            ' less, no swap occurs.
            If N >= RNumA - 1 And RNumA - 1 >= 1 Then
                Sa = 1
                Nn = N - 1
            End If
            '両端相互音源数が'Sw = 0 の時N = 1 の時
            RKaku = F + SokuHyou + Koutyou + KouYoko * Sa + KakuHei * Nn
         Else
            '少し無理やりかも
            RKaku = F + SokuHyou + Koutyou + KakuHei * N
        End If

        ' The sum goes through funMarume with the same arguments as every input.
        GetKaku = funMarume(RKaku, 0.001, 0)
        Exit Function

    End Function

    ''' <summary>
    ''' Returns -1 when F is below 0.0001, and 0 when Tukene and Sentan agree within 0.001. It
    ''' returns 1 when Tukene is larger and -1 when Sentan is larger, so -1 covers both no F and a
    ''' reversed shape. Any URSw other than 0 or 1 makes GetF return 0 and so gives -1.
    ''' </summary>
    Public Function GetFuType(ByVal URSw As Integer) As Integer

        If GetF(URSw) < 0.0001 Then
            GetFuType = -1
         ElseIf Math.Abs(GetFuTukene(URSw) - GetFuSentan(URSw)) < 0.001 Then
            GetFuType = 0
         ElseIf GetFuTukene(URSw) > GetFuSentan(URSw) Then
            GetFuType = 1
         Else
            GetFuType = -1
         End If

    End Function


    ''' <summary>
    ''' URSw 0 reads Txt3, URSw 1 reads Txt7, and any other value yields 0 without touching a
    ''' control.
    ''' </summary>
    Public Function GetF(ByVal URSw As Integer) As Double
        If URSw = 0 Then
            GetF = funMarume(Val(Me.Txt3.Text), 0.001, 0)
         ElseIf URSw = 1 Then
            GetF = funMarume(Val(Me.Txt7.Text), 0.001, 0)
         Else
            GetF = 0
        End If
        Exit Function

    End Function

    ''' <summary>
    ''' Side 0 uses Txt6 and side 1 uses Txt10. Any other URSw leaves the Double result at its
    ''' default of 0.
    ''' </summary>
    Public Function GetFuHanti(ByVal URSw As Integer) As Double
        '返せ
        If URSw = 0 Then
            GetFuHanti = funMarume(Val(Me.Txt6.Text), 0.001, 0)
         ElseIf URSw = 1 Then
            GetFuHanti = funMarume(Val(Me.Txt10.Text), 0.001, 0)
        End If

    End Function

    ''' <summary>
    ''' Side 0 uses Txt4 and side 1 uses Txt8. Other URSw values return 0.
    ''' </summary>
    Public Function GetFuSentan(ByVal URSw As Integer) As Double

        If URSw = 0 Then
            GetFuSentan = funMarume(Val(Me.Txt4.Text), 0.001, 0)
         ElseIf URSw = 1 Then
            GetFuSentan = funMarume(Val(Me.Txt8.Text), 0.001, 0)
        End If

    End Function

    ''' <summary>
    ''' Side 0 uses Txt5 and side 1 uses Txt9. Other URSw values return 0.
    ''' </summary>
    Public Function GetFuTukene(ByVal URSw As Integer) As Double

        If URSw = 0 Then
            GetFuTukene = funMarume(Val(Me.Txt5.Text), 0.001, 0)
         ElseIf URSw = 1 Then
            GetFuTukene = funMarume(Val(Me.Txt9.Text), 0.001, 0)
        End If

    End Function

    ''' <summary>
    ''' Maps the checked radio button to 0–4. If none is checked, the unassigned result is 0, the
    ''' same as the first button.
    ''' </summary>
    Public Function GetKtype() As Integer
        If OptKtype1.Checked Then
            GetKtype = 0 '外角（3角柱)
         ElseIf OptKtype2.Checked Then
            GetKtype = 1 '外角（相互）
         ElseIf OptKtype3.Checked Then
            GetKtype = 2 '相貫柱（3角柱)
         ElseIf OptKtype4.Checked Then
            GetKtype = 3 '相貫角（相互）
         ElseIf OptKtype5.Checked Then
            GetKtype = 4 '斜角
        End If
    End Function

    ''' <summary>
    ''' SelectedIndex is zero-based, so the first item gives 1. With no selection the index is -1
    ''' and the result is 0.
    ''' </summary>
    Public Function GetRNumA() As Integer
        GetRNumA = ComboRNA.SelectedIndex + 1

    End Function

    Public Function GetRNum1() As Integer
        GetRNum1 = ComboRN1.SelectedIndex + 1

    End Function

    Public Function GetIkeiIti() As Integer
        If OptIkei0.Checked Then
            GetIkeiIti = 0 '正面型
         Else
            GetIkeiIti = 1 '相対位置型
        End If

    End Function

    ''' <summary>
    ''' Has no declared type, so it returns Object. Types 0–2 subtract from GetH(1) and ignore LSw.
    ''' Types 3 and 4 subtract from TxtL1 or TxtL2, chosen by LSw.
    ''' </summary>
    Public Function GetLDash(ByVal LSw As Integer)

        If GetKtype() <= 2 Then
            GetLDash = GetH(1) - GetSokuDash()
         Else
            GetLDash = GetL1L2(LSw) - GetSokuDash()
        End If

    End Function

    ''' <summary>
    ''' Only LSw = 1 selects TxtL1; every other value selects TxtL2.
    ''' </summary>
    Public Function GetL1L2(ByVal LSw As Integer) As Double
        If LSw = 1 Then
            GetL1L2 = funMarume(Val(Me.TxtL1.Text), 0.001, 0)
         Else
            GetL1L2 = funMarume(Val(Me.TxtL2.Text), 0.001, 0)
        End If

    End Function

    ''' <summary>
    ''' Types 0–2 use the value from TxtSokuHyou as it is. Types 3 and 4 divide TxtSokuIkei by the
    ''' sine of the angle in Txtθ. For a sine between -1 and 1, that leaves the result no smaller in
    ''' magnitude than the box value.
    ''' </summary>
    Public Function GetSokuDash() As Double

        If GetKtype() <= 2 Then
            GetSokuDash = funMarume(Val(Me.TxtSokuHyou.Text), 0.001, 0)
         ElseIf GetKtype() >= 3 Then
            Dim θ As Double = GetTxtθ()
            GetSokuDash = funMarume(Val(Me.TxtSokuIkei.Text), 0.001, 0) / Math.Sin(Radians(θ))
        End If

    End Function

    Public Function GetTxtθ() As Double
        GetTxtθ = funMarume(Val(Me.Txtθ.Text), 0.001, 0)

    End Function


    ''' <summary>
    ''' Mouse_sw holds the selection state: 0 is idle, 1 means a start point is set, and a negative
    ''' value blocks MouseDown unless Disp_mode is 0 or more. Points a and b are the start and
    ''' current/end pixel positions.
    ''' </summary>
    Public Mouse_sw As Integer
    Public Mouse_xa As Integer
    Public Mouse_ya As Integer
    Public Mouse_xb As Integer
    Public Mouse_yb As Integer
    Public Disp_mode As Integer

    '等角投影図のパラメータ
    Public x_min As Double
    ''' <summary>
    ''' Model extents that MouseMove uses, with z_scl, to map pixels back to model coordinates.
    ''' </summary>
    Public x_max As Double
    Public y_min As Double
    Public y_max As Double
    Public z_scl As Double
    Public z_scl_all As Double

    '室内寸法の入力欄と、寸法図で矢印を付ける欄の番号(-1:無し)
    Public DammyTxt() As TextBox
    Public FocusA As Integer = -1
    Public Focus1 As Integer = -1
    Public FocusY As Integer = -1
    ''' <summary>
    ''' Pixel extents of the drawing. Their midpoints give the screen centre for the conversion.
    ''' </summary>
    Public zx_min As Integer
    Public zx_max As Integer
    Public zy_min As Integer
    Public zy_max As Integer

    ''' <summary>
    ''' Shared by seven picture boxes. Selecting the sender gives it focus on every move.
    ''' PictureBox3 and PictureBox4 always use the rotated mapping, and so do the others when
    ''' GetIkeihoukou() is 0.
    ''' </summary>
    Private Sub PictureBox1_MouseMove(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles PictureBox1.MouseMove, PictureBox2.MouseMove, PictureBox3.MouseMove, PictureBox4.MouseMove, PictureBox調整バラスト.MouseMove, PictureBox初期バラスト.MouseMove, PictureBox17.MouseMove


        Dim x_center As Double
        Dim y_center As Double
        Dim zx_center As Double
        Dim zy_center As Double
        Dim kaku As Double
        Dim cos_kaku As Double
        Dim sin_kaku As Double
        Dim xx As Double
        Dim yy As Double

        Dim Pic As System.Windows.Forms.PictureBox
        Pic = DirectCast(sender, Global.System.Windows.Forms.PictureBox)
        DirectCast(sender, Global.System.Windows.Forms.PictureBox).Select()

        Dim DispSw As Integer = 0
        If Pic.Name = PictureBox3.Name Or Pic.Name = PictureBox4.Name Then
            DispSw = 1
        End If
        ' In the rotated case the screen centres are taken crosswise, zy extents for zx_center and
        ' zx extents for zy_center. The angle is -180 instead of -90.
        If GetIkeihoukou() = 0 Or DispSw = 1 Then
            x_center = (x_min + x_max) / 2
            y_center = (y_min + y_max) / 2
            zx_center = (zy_min + zy_max) / 2
            zy_center = (zx_min + zx_max) / 2
            kaku = -180
        Else
            x_center = (x_min + x_max) / 2
            y_center = (y_min + y_max) / 2
            zx_center = (zx_min + zx_max) / 2
            zy_center = (zy_min + zy_max) / 2
            kaku = -90
        End If

        cos_kaku = Math.Cos(Radians(kaku))
        sin_kaku = Math.Sin(Radians(kaku))

        ' The rotated case passes e.Y and e.X swapped, to match the crosswise centres. xx and yy
        ' hold whatever funCal_cvt leaves in them.
        If GetIkeihoukou() = 0 Or DispSw = 1 Then
            funCal_cvt(e.Y, e.X, zx_center, zy_center, _
                    cos_kaku, sin_kaku, (1 / z_scl), _
                    x_center, y_center, xx, yy)
         Else
            funCal_cvt(e.X, e.Y, zx_center, zy_center, _
                    cos_kaku, sin_kaku, (1 / z_scl), _
                    x_center, y_center, xx, yy)
        End If

        ' The label names the axes to match the view: Z up for PictureBox3 and PictureBox4, X up
        ' when GetIkeihoukou() is 0, and X down otherwise.
        If DispSw = 1 Then
            ToolStripStatusLabel1.Text _
                            = "(Ｚ↑,Ｙ←)=(" _
                            & Format(xx, "0.000") & "," _
                            & Format(yy, "0.000") & ")"
         ElseIf GetIkeihoukou() = 0 Then
            ToolStripStatusLabel1.Text _
                            = "(Ｘ↑,Ｙ←)=(" _
                            & Format(xx, "0.000") & "," _
                            & Format(yy, "0.000") & ")"
         Else
            ToolStripStatusLabel1.Text _
                            = "(Ｘ↓,Ｙ←)=(" _
                            & Format(xx, "0.000") & "," _
                            & Format(yy, "0.000") & ")"
        End If

        ' During a selection the box repaints only when the pointer actually reaches a new pixel.
        If Mouse_sw = 1 Then
            If Not (Mouse_xb = e.X And Mouse_yb = e.Y) Then
                Mouse_xb = e.X
                Mouse_yb = e.Y
                DirectCast(sender, Global.System.Windows.Forms.PictureBox).Invalidate()
            End If
        End If

    End Sub

    ''' <summary>
    ''' Handles PictureBox1 only. A selection takes two separate left clicks, one to set the start
    ''' and one to set the end, not a press and release.
    ''' </summary>
    Private Sub PictureBox1_MouseDown(sender As Object, e As MouseEventArgs) Handles PictureBox1.MouseDown
        'マウスの左ボタンが押されている時だけ
        If Mouse_sw = 0 And e.Button <> System.Windows.Forms.MouseButtons.Left Then
            Exit Sub
        End If

        ' A negative Mouse_sw is lifted back to idle only when Disp_mode is not negative.
        If Mouse_sw < 0 Then
            If Disp_mode < 0 Then
                Exit Sub
            End If
            Mouse_sw = 0
        End If

        If Mouse_sw = 0 Then
            '開始点指定
            '　マウスの左ボタンが押された位置（開始点）
            If e.Button = MouseButtons.Left Then
                Mouse_xa = e.X
                Mouse_ya = e.Y
                Mouse_xb = e.X
                Mouse_yb = e.Y
                Mouse_sw = 1
                Raver_DispSW = True
            End If
        Else
            ' The second left click closes the selection and returns the state to idle before the
            ' display is changed.
            If e.Button = MouseButtons.Left Then
                Mouse_xb = e.X
                Mouse_yb = e.Y
                Mouse_sw = 0

                ' A real rectangle goes to Big_Disp when Disp_mode is 0 and to Small_Disp
                ' otherwise, using both corners and the current orientation. A zero-size click
                ' only clears the flag and repaints.
                If Mouse_xa <> Mouse_xb Or Mouse_ya <> Mouse_yb Then
                    If Disp_mode = 0 Then
                        Raver_DispSW = False
                        Big_Disp(Mouse_xa, Mouse_ya, Mouse_xb, Mouse_yb, _
                                PictureBox1, GetIkeihoukou())
                        PictureBox1.Invalidate()
                     Else
                        Raver_DispSW = False
                        Small_Disp(Mouse_xa, Mouse_ya, Mouse_xb, Mouse_yb, _
                                    PictureBox1, GetIkeihoukou())
                        PictureBox1.Invalidate()
                    End If
                 Else
                    Raver_DispSW = False
                    PictureBox1.Invalidate()
                End If

            ElseIf e.Button = MouseButtons.Right Then
                ' A right click during a selection cancels it without calling Big_Disp or
                ' Small_Disp.
                Mouse_sw = 0
                Raver_DispSW = False
            End If

        End If

    End Sub

End Class
