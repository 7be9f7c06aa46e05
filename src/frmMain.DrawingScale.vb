' Computes and adjusts the world-coordinate window (x_min, x_max, y_min, y_max) that the form's
' drawing views show, and fits it to a picture box's pixel bounds (zx_min..zx_max, zy_min..zy_max)
' through the shared scale z_scl. Set_Zumen_MIN_MAX picks the raw extents for a view index.
' Mk_Pir_Scl turns those extents into z_scl and re-centres them. Big_Disp and Small_Disp zoom in
' or out from a mouse rectangle, using the current z_scl, and end by calling Mk_Pir_Scl and
' refreshing the box. Button and tab handlers switch Disp_mode and redraw a chosen view, and the
' rest write pfm layout files and derive symmetry and presence flags from the form's inputs.
Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Button16_Click reads TxtSlitKatan and TxtSlitH and writes its results to Label104 to
    ''' Label106; SisuiFlg reads txtSisuibanW; Button12 to Button14 are three of the view buttons
    ''' handled by Button25_Click_1.
    ''' </summary>
    Friend WithEvents TxtSlitKatan As System.Windows.Forms.TextBox
    Friend WithEvents TxtSlitH As System.Windows.Forms.TextBox
    Friend WithEvents TabControl3 As System.Windows.Forms.TabControl
    Friend WithEvents Button12 As System.Windows.Forms.Button
    Friend WithEvents Button13 As System.Windows.Forms.Button
    Friend WithEvents Button14 As System.Windows.Forms.Button
    Friend WithEvents txtSisuibanW As System.Windows.Forms.TextBox
    Friend WithEvents Label106 As System.Windows.Forms.Label
    Friend WithEvents Label105 As System.Windows.Forms.Label
    Friend WithEvents Label104 As System.Windows.Forms.Label

#Region "メニュー定義"
    '----------------------メニュー定義-------------------------------------------------

#End Region

#Region " 文書表示サブ "

    ''****************************************************************************
    ''   機能：  与えられた座標位置に水位位置を表示する
    ''
    ''  返り値 : なし
    ''****************************************************************************
    Public Sub Draw_SuiiMark(ByVal e As System.Windows.Forms.PaintEventArgs, ByVal KP As PointF, _
                             Optional ByVal Bai As Double = 1)

        ' Base sizes in pixels at Bai = 1. Each is multiplied by Bai and stored in an Integer, so
        ' it is rounded to the nearest whole pixel (ties go to even). For example, Bai = 1.5 gives
        ' w_s = 30, h_s = 30, w_s1 = 60, and h_s1 = 7.5, which becomes 8.
        Const W_st As Integer = 20           ' Ｗ方向 ピッチ１
        Const H_st As Integer = 20             ' Ｈ方向 ピッチ１
        Const W_st1 As Integer = 40           ' Ｗ方向 ピッチ２
        Const H_st1 As Integer = 5             ' Ｈ方向 ピッチ２
        Dim w_s As Integer                          ' Ｗ方向 ピッチ１
        Dim h_s As Integer                          ' Ｈ方向 ピッチ１
        Dim w_s1 As Integer                          ' Ｗ方向 ピッチ２
        Dim h_s1 As Integer                          ' Ｈ方向 ピッチ２

        Dim i As Integer                            ' Ｆｏｒカウンタ

        Dim KP1 As PointF
        Dim KP2 As PointF

        w_s = W_st * Bai
        h_s = H_st * Bai
        w_s1 = W_st1 * Bai
        h_s1 = H_st1 * Bai

        'ついている水面の▼を描く
        KP1 = KP
        ' Draws a downward-pointing triangle with its tip on KP. Screen Y grows downward, so KP.Y
        ' - h_s is the top edge. The three lines run from the tip to the upper right, then across
        ' to the upper left, then back to the tip.
        KP2.X = KP.X + w_s / 2
        KP2.Y = KP.Y - h_s
        e.Graphics.DrawLine(Pens.Aqua, CInt(KP1.X), CInt(KP1.Y), CInt(KP2.X), CInt(KP2.Y))
        KP1.X = KP.X + w_s / 2
        KP1.Y = KP.Y - h_s
        KP2.X = KP.X - w_s / 2
        KP2.Y = KP.Y - h_s
        e.Graphics.DrawLine(Pens.Aqua, CInt(KP1.X), CInt(KP1.Y), CInt(KP2.X), CInt(KP2.Y))
        KP1.X = KP.X - w_s / 2
        KP1.Y = KP.Y - h_s
        KP2 = KP
        e.Graphics.DrawLine(Pens.Aqua, CInt(KP1.X), CInt(KP1.Y), CInt(KP2.X), CInt(KP2.Y))

        '水面を描く
        For i = 0 To 3
            ' Draws four horizontal lines below KP, each h_s1 lower than the last. Each line is
            ' centred on KP.X and 30% of the full width shorter per step, so at Bai = 1 the widths
            ' are 40, 28, 16 and 4 pixels.
            KP1.X = KP.X - (w_s1 / 2) * (1 - 0.3 * i)
            KP1.Y = KP.Y + (h_s1 * i)
            KP2.X = KP.X + (w_s1 / 2) * (1 - 0.3 * i)
            KP2.Y = KP.Y + (h_s1 * i)
            e.Graphics.DrawLine(Pens.Aqua, CInt(KP1.X), CInt(KP1.Y), CInt(KP2.X), CInt(KP2.Y))

        Next

    End Sub


    ''****************************************************************************
    ''  機能：  BrineriaCalでの計算後、部材再配置を行う場合の再描画関数
    ''
    ''  返り値 : なし
    ''****************************************************************************
    Public Sub Draw_Moshiki(Index As Integer)
        ' CalAntei(-1) runs before AllDisp_zxyset. Index is the same view number that the tab and
        ' button handlers pass in.
        Call CalAntei(-1)

        Call AllDisp_zxyset(Index)

    End Sub

    ''****************************************************************************
    ''  機能：  描画の基となるＸＹ値を設定する
    ''
    ''  返り値 : なし
    ''****************************************************************************
    Public Sub Set_Zumen_MIN_MAX(Index As Integer)

        Dim HosokeiRitu As Double

        HosokeiRitu = 0.25
        ' The second assignment replaces the first, so the ratio is 0 and the margin step below
        ' leaves the extents as they are. With 0.25, x_max = 10 would become x_min = -2.5 and
        ' x_max = 12.5.
        HosokeiRitu = 0.0 / 4

        ' For views 0, 1, 3, 10 and 11, the horizontal extent is the larger of KihonPF2.X and
        ' KihonPF4.X. For every other index, such as 2 or 20, the horizontal extent is a height
        ' value instead. In both cases the vertical extent is KihonPF3.Y.
        If Index = 0 Or Index = 1 Or Index = 3 Or Index = 10 Or Index = 11 Then
            '---------------------------------------------- ｚ，ｚｘ【中央】！
            x_min = 0
            y_min = 0
            x_max = KihonPF2.X
            If x_max < KihonPF4.X Then
                x_max = KihonPF4.X
            End If
            y_max = KihonPF3.Y
            '----------------------------------------------- ｚｙ【上】表示
        Else
            Dim takasa As Double
            takasa = KTakasa
            ' For KType 1 or 4, the height is the larger of KTakasa and YTakasa.
            If KType = 1 Or KType = 4 Then
                takasa = Math.Max(KTakasa, YTakasa)
            End If

            ' View 20 widens the range further so that it covers Result(3).D and Result(3).G.Z +
            ' Result(3).GM.
            If Index = 20 Then
                takasa = Math.Max(takasa, Result(3).D)
                takasa = Math.Max(takasa, Result(3).G.Z + Result(3).GM)
            End If

            '-------------------------------------------------- ｚｘ【左】  ｚｘ【右】表示
            x_min = 0
            y_min = 0
            x_max = takasa
            y_max = KihonPF3.Y
        End If

        '＊＊＊＊＊ 描画ＸＹ軸の図郭調整 ＊＊＊＊＊＊＊
        x_min = x_min - (x_max * HosokeiRitu)
        y_min = y_min - (y_max * HosokeiRitu)
        x_max = x_max * (1 + HosokeiRitu)
        y_max = y_max * (1 + HosokeiRitu)
        ' A range narrower than 0.01 is replaced by the unit square. Mk_Pir_Scl divides by these
        ' spans, so this keeps its scale finite.
        If (Math.Abs(x_max - x_min) < 0.01) Or (Math.Abs(y_max - y_min) < 0.01) Then
            x_min = 0
            y_min = 0
            x_max = 1
            y_max = 1
        End If


    End Sub

    ''****************************************************************************
    ''  機能   : 描画の基となるＸＹ値をもとに実空間スケールにマッチした値を取る
    ''
    ''  返り値 : なし
    ''****************************************************************************
    Public Sub Mk_Pir_Scl()
        Dim qx As Integer
        Dim qy As Integer
        Dim zx As Double
        Dim zy As Double
        Dim scl_x As Double
        Dim scl_y As Double
        Dim ccc As Double

        ' qx and qy are the pixel spans of the box, truncated to Integer. Note the cross-pairing
        ' below: the pixel X span is divided by the world Y span, and the pixel Y span by the
        ' world X span. World X therefore runs along the screen's vertical axis.
        qx = zx_max - zx_min
        qy = zy_max - zy_min
        zx = x_max - x_min
        zy = y_max - y_min

        scl_y = qx / zy
        scl_x = qy / zx

        ' The smaller scale is taken so that both world spans fit in the box. Example: qx = 400,
        ' qy = 300, world 10 wide by 20 high. Then scl_y = 20 and scl_x = 30, so z_scl = 20.
        If scl_y < scl_x Then
            z_scl = scl_y
        Else
            z_scl = scl_x
        End If

        ccc = (x_min + x_max) / 2
        Dim ccc1 As Double
        ccc1 = (y_min + y_max) / 2

        ' Re-centres the window on its old midpoint and stretches it to fill the box at z_scl.
        ' Continuing the example, the X range becomes 300 / 20 = 15, centred on 5, giving -2.5 to
        ' 12.5. The Y range stays at 400 / 20 = 20.
        x_min = ccc - qy / z_scl / 2
        y_min = ccc1 - qx / z_scl / 2
        x_max = ccc + (qy / z_scl / 2)
        y_max = ccc1 + (qx / z_scl / 2)

    End Sub

    ''****************************************************************************
    ''  機能   : マウスにより指定された範囲を拡大表示する為の最小値，最大値等を取る
    ''  引数   : (input)    gxa       左上座標Ｘ
    ''           (input)    gya       左上座標Ｙ
    ''           (input)    gxb       右下座標Ｘ
    ''           (input)    gyb       右下座標Ｙ
    ''           (output)   x_min     ＸＹ座標系 X．最小値
    ''           (output)   x_max     ＸＹ座標系 X．最大値
    ''           (output)   y_min     ＸＹ座標系 Y．最小値
    ''           (output)   y_max     ＸＹ座標系 Y．最大値
    ''  返り値 : なし
    ''****************************************************************************
    Sub Big_Disp(gxa As Integer, gya As Integer, gxb As Integer, _
                 gyb As Integer, Pic_gm As Windows.Forms.PictureBox, _
                 Optional GetIkeihoukou As Integer = 0)

        Dim Temp As Double
        Dim w_s1 As Double
        Dim w_s2 As Double
        Dim g_czx As Double
        Dim g_czy As Double
        Dim kakudo_D As Double         '角度度
        Dim kakudo_cos As Double         'COS
        Dim kakudo_sin As Double         'SIN

        ' The rectangle can only be converted with a valid current scale. A zero, negative or huge
        ' z_scl, including one left by a zero span, aborts the zoom.
        If z_scl <= 0 Then Exit Sub
        If z_scl >= 100000 Then Exit Sub

        ' The two orientations differ in three ways. Mode 0 rotates by -180 degrees, takes the
        ' screen centre X from the zy bounds and Y from the zx bounds, and passes each mouse point
        ' as (y, x). Any other value rotates by -90 degrees and passes the points unswapped.
        If GetIkeihoukou = 0 Then
            w_s1 = (x_min + x_max) / 2
            w_s2 = (y_min + y_max) / 2
            ' CInt rounds the sum of the pixel bounds before halving, so the centre can end in .5.
            g_czx = CInt(zy_min + zy_max) / 2
            g_czy = CInt(zx_min + zx_max) / 2
            kakudo_D = -180
        Else
            w_s1 = (x_min + x_max) / 2
            w_s2 = (y_min + y_max) / 2
            g_czx = CInt(zx_min + zx_max) / 2
            g_czy = CInt(zy_min + zy_max) / 2
            kakudo_D = -90

        End If


        kakudo_cos = System.Math.Cos(Radians(kakudo_D))
        kakudo_sin = System.Math.Sin(Radians(kakudo_D))

        If GetIkeihoukou = 0 Then
            ' Each call converts one mouse corner to world coordinates, using the current window
            ' centre and 1 / z_scl. The converted corner lands in the last two arguments, which
            ' become the new window corners.
            Call funCal_cvt(gya, gxa, g_czx, g_czy, kakudo_cos, kakudo_sin, _
                                1 / z_scl, w_s1, w_s2, x_min, y_min)
            Call funCal_cvt(gyb, gxb, g_czx, g_czy, kakudo_cos, kakudo_sin, _
                                1 / z_scl, w_s1, w_s2, x_max, y_max)
        Else
            Call funCal_cvt(gxa, gya, g_czx, g_czy, kakudo_cos, kakudo_sin, _
                                1 / z_scl, w_s1, w_s2, x_min, y_min)
            Call funCal_cvt(gxb, gyb, g_czx, g_czy, kakudo_cos, kakudo_sin, _
                                1 / z_scl, w_s1, w_s2, x_max, y_max)
        End If

        ' Rotation can leave the converted corners in reverse order, so each axis is sorted to
        ' keep min below max.
        Temp = x_min
        If x_min > x_max Then
            x_min = x_max
            x_max = Temp
        End If

        Temp = y_min
        If y_min > y_max Then
            y_min = y_max
            y_max = Temp
        End If

        ' Mk_Pir_Scl stretches the chosen rectangle to the box's aspect ratio and sets the new
        ' z_scl. Refresh then repaints the box with the new window.
        Call Mk_Pir_Scl()                          ' 実スケール
        Pic_gm.Refresh()                         ' 画面に表示

    End Sub

    ''****************************************************************************
    ''  機能   : マウスにより指定された範囲をもとに縮小表示する為の最小値，最大値等を取る
    ''  引数   : (input)    gxa       左上座標Ｘ
    ''           (input)    gya       左上座標Ｙ
    ''           (input)    gxb       右下座標Ｘ
    ''           (input)    gyb       右下座標Ｙ
    ''  返り値 : なし
    ''****************************************************************************
    Sub Small_Disp(gxa As Integer, gya As Integer, gxb As Integer, _
                   gyb As Integer, Pic_gm As Windows.Forms.PictureBox, _
                   Optional GetIkeihoukou As Integer = 0)

        Dim w_s1 As Double
        Dim w_s2 As Double
        Dim g_czx As Double
        Dim g_czy As Double
        Dim kakudo_D As Double         '角度度
        Dim kakudo_cos As Double         'COS
        Dim kakudo_sin As Double         'SIN

        Dim xmin1 As Double
        Dim xmax1 As Double
        Dim ymin1 As Double
        Dim ymax1 As Double

        Dim Zxx As Double
        Dim Zyy As Double
        Dim zmin As Double
        Dim tt As Double

        Dim xm As Double
        Dim ym As Double
        Dim zRx, zRy, zlx, zly As Double


        ' Only the z_scl <= 0 guard applies here. The conversion below mirrors Big_Disp but writes
        ' into local corners, so the current window is kept until the new one is computed.
        If z_scl <= 0 Then Exit Sub
        If GetIkeihoukou = 0 Then
            w_s1 = (x_min + x_max) / 2
            w_s2 = (y_min + y_max) / 2
            g_czx = CInt(zy_min + zy_max) / 2
            g_czy = CInt(zx_min + zx_max) / 2
            kakudo_D = -180
        Else
            w_s1 = (x_min + x_max) / 2
            w_s2 = (y_min + y_max) / 2
            g_czx = CInt(zx_min + zx_max) / 2
            g_czy = CInt(zy_min + zy_max) / 2
            kakudo_D = -90
        End If
        kakudo_cos = System.Math.Cos(Radians(kakudo_D))
        kakudo_sin = System.Math.Sin(Radians(kakudo_D))


        If GetIkeihoukou = 0 Then
            Call funCal_cvt(gya, gxa, g_czx, g_czy, kakudo_cos, kakudo_sin, _
                                1 / z_scl, w_s1, w_s2, xmin1, ymin1)
            Call funCal_cvt(gyb, gxb, g_czx, g_czy, kakudo_cos, kakudo_sin, _
                                1 / z_scl, w_s1, w_s2, xmax1, ymax1)
        Else
            Call funCal_cvt(gxa, gya, g_czx, g_czy, kakudo_cos, kakudo_sin, _
                                1 / z_scl, w_s1, w_s2, xmin1, ymin1)
            Call funCal_cvt(gxb, gyb, g_czx, g_czy, kakudo_cos, kakudo_sin, _
                                1 / z_scl, w_s1, w_s2, xmax1, ymax1)
        End If

        tt = xmin1
        If xmin1 > xmax1 Then
            xmin1 = xmax1
            xmax1 = tt
        End If

        tt = ymin1
        If ymin1 > ymax1 Then
            ymin1 = ymax1
            ymax1 = tt
        End If

        ' A rectangle thinner than 0.01 world units on either axis leaves the view unchanged.
        If Math.Abs(xmin1 - xmax1) < 0.01 Or Math.Abs(ymin1 - ymax1) < 0.01 Then
            Exit Sub
        End If

        ' zmin is the smaller ratio of the selected size to the current window size. The view will
        ' grow by 1 / zmin.
        Zxx = Math.Abs(xmin1 - xmax1) / (x_max - x_min)
        Zyy = Math.Abs(ymin1 - ymax1) / (y_max - y_min)
        If Zxx < Zyy Then
            zmin = Zxx
        Else
            zmin = Zyy
        End If

        xm = (xmin1 + xmax1) / 2
        ym = (ymin1 + ymax1) / 2

        w_s1 = (x_min + x_max) / 2
        w_s2 = (y_min + y_max) / 2

        ' Each distance from the selection centre to the current edges is enlarged by 1 / zmin and
        ' laid around the old window centre. Example: window 0 to 20, selection 8 to 12, so zmin =
        ' 0.2 and xm = 10. Then zRx = zlx = 10, and the new window is -40 to 60, five times wider.
        zRx = x_max - xm
        zlx = xm - x_min
        zRy = y_max - ym
        zly = ym - y_min

        x_max = w_s1 + zRx / zmin
        x_min = w_s1 - zlx / zmin
        y_max = w_s2 + zRy / zmin
        y_min = w_s2 - zly / zmin
        Call Mk_Pir_Scl()                          ' 実スケール
        Pic_gm.Refresh()                         ' 画面に表示

    End Sub


#End Region

    Private Sub TabControl3_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TabControl3.SelectedIndexChanged
        ' Redraws with the tab's position used as the view index.
        Call Draw_Moshiki(TabControl3.SelectedIndex)
    End Sub

    Private Sub Button91_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button11.Click, Button6.Click, Button8.Click, Button22.Click, Button32.Click, Button40.Click, Button91.Click
        ' All seven listed buttons share this handler and only reset Disp_mode to 0.
        Disp_mode = 0         ' 基本モードに戻す
    End Sub

    Private Sub Button38_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button9.Click, Button7.Click, Button31.Click, Button39.Click, Button10.Click, Button21.Click, Button38.Click
        ' All seven listed buttons share this handler and only set Disp_mode to 1.
        Disp_mode = 1           ' 設定モードに入る
    End Sub

    Private Sub Button25_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) _
            Handles Button12.Click, Button13.Click, Button14.Click, Button20.Click, Button30.Click, Button37.Click, Button25.Click
        Dim PB1002 As System.Windows.Forms.Button = CType(sender, System.Windows.Forms.Button)
        Dim Index As Integer
        ' Both flags are set to -1 before redrawing, whichever of the seven buttons was pressed.
        Disp_mode = -1
        Mouse_sw = -1         ' 複数の点の入力の状態を示す。

        ' Maps the clicked button to a view index by comparing control names. Only these seven
        ' buttons are wired to this handler, so Index always receives one of these values.
        If PB1002.Name = Button25.Name Then
            Index = 0
        ElseIf PB1002.Name = Button12.Name Then
            Index = 3
        ElseIf PB1002.Name = Button13.Name Then
            Index = 1
        ElseIf PB1002.Name = Button14.Name Then
            Index = 2
        ElseIf PB1002.Name = Button20.Name Then
            Index = 20
        ElseIf PB1002.Name = Button30.Name Then
            Index = 11
        ElseIf PB1002.Name = Button37.Name Then
            Index = 10
        End If
        Call AllDisp_zxyset(Index)

        ' Invalidates the picture box that matches the same button, so that only that view's Paint
        ' runs again.
        If PB1002.Name = Button25.Name Then
            PictureBox17.Invalidate()
        ElseIf PB1002.Name = Button12.Name Then
            PictureBox1.Invalidate()
        ElseIf PB1002.Name = Button13.Name Then
            PictureBox2.Invalidate()
        ElseIf PB1002.Name = Button14.Name Then
            PictureBox3.Invalidate()
        ElseIf PB1002.Name = Button20.Name Then
            PictureBox4.Invalidate()
        ElseIf PB1002.Name = Button30.Name Then
            PictureBox調整バラスト.Invalidate()
        ElseIf PB1002.Name = Button37.Name Then
            PictureBox初期バラスト.Invalidate()
        End If

    End Sub

    Private Sub Button16_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button16.Click

        ' NumberingAll(1) runs before the labels are filled.
        Call NumberingAll(1)

        Label104.Text = "←法平方向中心位置" & funMarume((KihonP3.X + KihonP4.X) / 2, 0.001, 0) & "m"
        Label105.Text = "←前壁前面位置" & funMarume(KihonP3.Y, 0.001, 0) & "m"

        Dim SlitY As Double
        Dim SlitH As Double

        ' Val returns 0 for text that does not start with a number, so an empty box counts as 0.
        SlitY = funMarume(Val(TxtSlitKatan.Text), 0.001, 0)
        SlitH = funMarume(Val(TxtSlitH.Text), 0.001, 0)

        ' Shows the slit's mid-height, SlitY + SlitH / 2. For example, 2.0 and 1.5 give 2.75.
        Label106.Text = "←スリット中心高さ" & funMarume(SlitY + (SlitH / 2), 0.001, 0) & "m"

    End Sub

#Region " Ｐｆｍ生成サブ "
    ''****************************************************************************
    ''   機能：  Za表ヘッダー、Body の pfmを生成する。
    ''  返り値 : なし
    ''****************************************************************************
    Public Function PfmMakeZa表()


        Dim NN As Integer = 0
        Dim Fn As Integer                           ' ファイル番号
        Dim Buf As String

        ' Writes three header files, Za表H1 to Za表H3, to BRINERIA_PATH. Output mode replaces any
        ' existing file of the same name. NN + 1 is the number of three-column groups, and the
        ' second value of the first record, 3 + NN * 4, is the total column count: 3, 7 or 11. The
        ' middle groups are separated by a spacer column, written as width 3 and flag 0.
        For NN = 0 To 2
            Fn = FreeFile()
            Buf = "Za表H" & NN + 1 & ".pfm"
            FileOpen(Fn, BRINERIA_PATH & "\" & Buf, OpenMode.Output)
            PrintLine(Fn, Buf & "  構成座標一覧表ヘッダー" & NN + 1 & "段用")
            ' The fourth value is 1 for the header files, while the body files below write 0 here.
            WriteLine(Fn, 1, 3 + NN * 4, 1, 1)
            If NN = 0 Then
                WriteLine(Fn, 4, 8, 8)
                WriteLine(Fn, 3, 3, 3)
                PrintLine(Fn, ",X,Y")
                WriteLine(Fn, 1111, 1111, 1111)
            ElseIf NN = 1 Then
                WriteLine(Fn, 4, 8, 8, 3, 4, 8, 8)
                WriteLine(Fn, 3, 3, 3, 3, 3, 3, 3)
                PrintLine(Fn, ",X,Y,,,X,Y")
                WriteLine(Fn, 1111, 1111, 1111, 0, 1111, 1111, 1111)
            ElseIf NN = 2 Then
                WriteLine(Fn, 4, 8, 8, 3, 4, 8, 8, 3, 4, 8, 8)
                WriteLine(Fn, 3, 3, 3, 3, 3, 3, 3, 3, 3, 3, 3)
                PrintLine(Fn, ",X,Y,,,X,Y,,,X,Y")
                WriteLine(Fn, 1111, 1111, 1111, 0, 1111, 1111, 1111, 0, 1111, 1111, 1111)
            End If
            FileClose(Fn)
        Next
        ' Writes the matching body files, Za表B1 to Za表B3. They use the same column layout, but the
        ' label row holds the placeholders $00 to $08 and two flag rows are written instead of the
        ' header's one.
        For NN = 0 To 2
            Fn = FreeFile()
            Buf = "Za表B" & NN + 1 & ".pfm"
            FileOpen(Fn, BRINERIA_PATH & "\" & Buf, OpenMode.Output)
            PrintLine(Fn, Buf & "  構成座標一覧表Body" & NN + 1 & "段用")
            WriteLine(Fn, 1, 3 + NN * 4, 1, 0)
            If NN = 0 Then
                WriteLine(Fn, 4, 8, 8)
                WriteLine(Fn, 3, 3, 3)
                PrintLine(Fn, "$00,$01,$02")
                WriteLine(Fn, 1111, 1111, 1111)
                WriteLine(Fn, 1111, 1111, 1111)
            ElseIf NN = 1 Then
                WriteLine(Fn, 4, 8, 8, 3, 4, 8, 8)
                WriteLine(Fn, 3, 3, 3, 3, 3, 3, 3)
                PrintLine(Fn, "$00,$01,$02,,$03,$04,$05")
                WriteLine(Fn, 1111, 1111, 1111, 0, 1111, 1111, 1111)
                WriteLine(Fn, 1111, 1111, 1111, 0, 1111, 1111, 1111)
            ElseIf NN = 2 Then
                WriteLine(Fn, 4, 8, 8, 3, 4, 8, 8, 3, 4, 8, 8)
                WriteLine(Fn, 3, 3, 3, 3, 3, 3, 3, 3, 3, 3, 3)
                PrintLine(Fn, "$00,$01,$02,,$03,$04,$05,,$06,$07,$08")
                WriteLine(Fn, 1111, 1111, 1111, 0, 1111, 1111, 1111, 0, 1111, 1111, 1111)
                WriteLine(Fn, 1111, 1111, 1111, 0, 1111, 1111, 1111, 0, 1111, 1111, 1111)
            End If
            FileClose(Fn)
        Next

        ' The result is always 0.
        Return 0

    End Function

    Public Function CheckTaisyo(ByRef FChk As Integer, ByRef KChk As Integer) As Integer

        ' FChk becomes 0 only when all four side-0 and side-1 values agree within 0.001; otherwise
        ' it stays 1.
        FChk = 1
        If (Math.Abs(GetF(0) - GetF(1)) < 0.001) _
            AndAlso (Math.Abs(GetFuSentan(0) - GetFuSentan(1)) < 0.001) _
            AndAlso (Math.Abs(GetFuTukene(0) - GetFuTukene(1)) < 0.001) _
            AndAlso (Math.Abs(GetFuHanti(0) - GetFuHanti(1)) < 0.001) Then
            FChk = 0
        End If

        Dim WorkChk As Integer = 1
        ' WorkChk becomes 0 when the TxtRSz1 entries read the same forwards and backwards for the
        ' current count. The first is compared with the last, the second with the second-to-last,
        ' and so on; a middle entry is not compared. A count of 1 always qualifies, and a count
        ' outside 1 to 8 leaves WorkChk at 1.
        If GetRNum1() = 1 Then
            WorkChk = 0
        ElseIf GetRNum1() = 2 Then
            If Math.Abs(Val(TxtRSz11.Text) - Val(TxtRSz12.Text)) < 0.001 Then WorkChk = 0
        ElseIf GetRNum1() = 3 Then
            If Math.Abs(Val(TxtRSz11.Text) - Val(TxtRSz13.Text)) < 0.001 Then WorkChk = 0
        ElseIf GetRNum1() = 4 Then
            If (Math.Abs(Val(TxtRSz11.Text) - Val(TxtRSz14.Text)) < 0.001) And _
                (Math.Abs(Val(TxtRSz12.Text) - Val(TxtRSz13.Text)) < 0.001) Then WorkChk = 0
        ElseIf GetRNum1() = 5 Then
            If (Math.Abs(Val(TxtRSz11.Text) - Val(TxtRSz15.Text)) < 0.001) And _
                (Math.Abs(Val(TxtRSz12.Text) - Val(TxtRSz14.Text)) < 0.001) Then WorkChk = 0
        ElseIf GetRNum1() = 6 Then
            If (Math.Abs(Val(TxtRSz11.Text) - Val(TxtRSz16.Text)) < 0.001) And _
                (Math.Abs(Val(TxtRSz12.Text) - Val(TxtRSz15.Text)) < 0.001) And _
                (Math.Abs(Val(TxtRSz13.Text) - Val(TxtRSz14.Text)) < 0.001) Then WorkChk = 0
        ElseIf GetRNum1() = 7 Then
            If (Math.Abs(Val(TxtRSz11.Text) - Val(TxtRSz17.Text)) < 0.001) And _
                (Math.Abs(Val(TxtRSz12.Text) - Val(TxtRSz16.Text)) < 0.001) And _
                (Math.Abs(Val(TxtRSz13.Text) - Val(TxtRSz15.Text)) < 0.001) Then WorkChk = 0
        ElseIf GetRNum1() = 8 Then
            If (Math.Abs(Val(TxtRSz11.Text) - Val(TxtRSz18.Text)) < 0.001) And _
                (Math.Abs(Val(TxtRSz12.Text) - Val(TxtRSz17.Text)) < 0.001) And _
                (Math.Abs(Val(TxtRSz13.Text) - Val(TxtRSz16.Text)) < 0.001) And _
                (Math.Abs(Val(TxtRSz14.Text) - Val(TxtRSz15.Text)) < 0.001) Then WorkChk = 0
        End If
        Dim WorkChkA As Integer = 2
        ' WorkChkA uses the same mirror test on the TxtRSzA entries. The test runs only when
        ' TxtMae and TxtKou are equal within 0.001; otherwise WorkChkA stays 2.
        If Math.Abs(Val(TxtMae.Text) - Val(TxtKou.Text)) < 0.001 Then
            If GetRNumA() = 1 Then
                WorkChkA = 0
            ElseIf GetRNumA() = 2 Then
                If Math.Abs(Val(TxtRSzA1.Text) - Val(TxtRSzA2.Text)) < 0.001 Then WorkChkA = 0
            ElseIf GetRNumA() = 3 Then
                If Math.Abs(Val(TxtRSzA1.Text) - Val(TxtRSzA3.Text)) < 0.001 Then WorkChkA = 0
            ElseIf GetRNumA() = 4 Then
                If (Math.Abs(Val(TxtRSzA1.Text) - Val(TxtRSzA4.Text)) < 0.001) And _
                    (Math.Abs(Val(TxtRSzA2.Text) - Val(TxtRSzA3.Text)) < 0.001) Then WorkChkA = 0
            ElseIf GetRNumA() = 5 Then
                If (Math.Abs(Val(TxtRSzA1.Text) - Val(TxtRSzA5.Text)) < 0.001) And _
                    (Math.Abs(Val(TxtRSzA2.Text) - Val(TxtRSzA4.Text)) < 0.001) Then WorkChkA = 0

            ElseIf GetRNumA() = 6 Then
                If (Math.Abs(Val(TxtRSzA1.Text) - Val(TxtRSzA6.Text)) < 0.001) And _
                    (Math.Abs(Val(TxtRSzA2.Text) - Val(TxtRSzA5.Text)) < 0.001) And _
                    (Math.Abs(Val(TxtRSzA3.Text) - Val(TxtRSzA4.Text)) < 0.001) Then WorkChkA = 0

            ElseIf GetRNumA() = 7 Then
                If (Math.Abs(Val(TxtRSzA1.Text) - Val(TxtRSzA7.Text)) < 0.001) And _
                    (Math.Abs(Val(TxtRSzA2.Text) - Val(TxtRSzA6.Text)) < 0.001) And _
                    (Math.Abs(Val(TxtRSzA3.Text) - Val(TxtRSzA5.Text)) < 0.001) Then WorkChkA = 0

            ElseIf GetRNumA() = 8 Then
                If (Math.Abs(Val(TxtRSzA1.Text) - Val(TxtRSzA8.Text)) < 0.001) And _
                    (Math.Abs(Val(TxtRSzA2.Text) - Val(TxtRSzA7.Text)) < 0.001) And _
                    (Math.Abs(Val(TxtRSzA3.Text) - Val(TxtRSzA6.Text)) < 0.001) And _
                    (Math.Abs(Val(TxtRSzA4.Text) - Val(TxtRSzA5.Text)) < 0.001) Then WorkChkA = 0

            End If
        End If
        ' KChk encodes both results. 0 means both pass, 1 means only the TxtRSzA check passes, 2
        ' means only the TxtRSz1 check passes, and 3 means neither passes.
        KChk = WorkChk + WorkChkA

        ' Results go out through the ByRef arguments; the return value is always 0.
        Return 0
    End Function

    ''****************************************************************************
    ''  機能   : 止水板の有り無しを調べる
    ''  返り値 : 0=あり
    ''          -1=なし
    ''****************************************************************************
    Public Function SisuiFlg() As Integer
        Dim topowidth As Double

        topowidth = funMarume(Val(txtSisuibanW.Text), 0.001, 0)

        ' A rounded width below 0.0001 means the width is absent.
        If topowidth < 0.0001 Then
            SisuiFlg = -1
            Exit Function
        End If

        ' A width counts as present only for GetKtype 1 or 4. Every other type returns -1 even
        ' with a width entered.
        If GetKtype() = 1 Or GetKtype() = 4 Then
            SisuiFlg = 0
            Exit Function
        End If

        SisuiFlg = -1
        Exit Function
    End Function

    ''****************************************************************************
    ''  機能   : マットの有り無しを調べる
    ''****************************************************************************
    Public Function MatFlg() As Integer
        Dim mattehaba As Double

        mattehaba = funMarume(Val(TxtMat.Text), 0.001, 0)

        ' The value of TxtMat is rounded the same way as in SisuiFlg. An empty or non-numeric
        ' entry reads as 0, so it returns -1.
        If mattehaba < 0.0001 Then
            MatFlg = -1  'マット無し
            Exit Function
        End If
        MatFlg = 0   'マットあり
        Exit Function
    End Function

    ''****************************************************************************
    ''  機能   :   Fuタイプの有無フラグ
    ''  返り値 : 2 = 両側にあり
    ''           1 = 1側のみあり
    ''           0 = 0側のみあり
    ''          -1 = 両側になし
    ''****************************************************************************
    Function Fuflg() As Integer

        ' The four branches cover every combination of the two GetFuType results, testing each for
        ' -1.
        If (GetFuType(0) <> -1) And (GetFuType(1) <> -1) Then
            Fuflg = 2
        ElseIf (GetFuType(0) = -1) And (GetFuType(1) <> -1) Then
            Fuflg = 1
        ElseIf (GetFuType(0) <> -1) And (GetFuType(1) = -1) Then
            Fuflg = 0
        ElseIf (GetFuType(0) = -1) And (GetFuType(1) = -1) Then
            Fuflg = -1
        End If

    End Function


    ''****************************************************************************
    ''  機能   : 壁の重心位置を調べる
    ''  返り値 : 重心位置
    ''****************************************************************************
    Public Function GetGHeki(ByRef LA As Double, Sw As Integer) As Double

        Dim SzA(7) As Double
        Dim X(7) As Double

        Dim i As Integer
        Dim KA As Integer

        ' Sw selects the data source. 0 reads RNumA and RSzA, and any other value reads RNum1 and
        ' RSz1. The local arrays hold 8 entries, so the count must not exceed 8.
        If Sw = 0 Then      ' 前壁の場合
            KA = RNumA
        Else                ' 後壁の場合
            KA = RNum1
        End If

        For i = 0 To KA - 1
            If Sw = 0 Then
                SzA(i) = RSzA(i)
            Else
                SzA(i) = RSz1(i)
            End If
        Next i
        For i = 0 To KA - 1
            ' Each part's centre is its start position from GetKaku plus half its size.
            X(i) = GetKaku(i, 1, Sw) + SzA(i) / 2
        Next i
        LA = 0
        For i = 0 To KA - 1
            LA = LA + SzA(i)
        Next i
        ' LA returns the total size to the caller, rounded by funMarume.
        LA = funMarume(LA, 0.001, 0)

        Dim Sum As Double = 0

        For i = 0 To KA - 1
            Sum = Sum + SzA(i) * X(i)
        Next i

        ' The result is the size-weighted mean of the part centres, or 0 when the total is near
        ' zero. Example: sizes 2 and 3 starting at 0 and 2 have centres 1 and 3.5. The weighted
        ' sum is 12.5 and LA = 5, giving 2.5.
        If LA > 0.0001 Then
            GetGHeki = Sum / LA
        Else
            GetGHeki = 0.0
        End If


    End Function

    ''****************************************************************************
    ''  機能   : 水位バランスを求める
    ''  返り値 : 
    ''****************************************************************************
    Public Function GetVGBal(VNo As Integer, HNo As Integer, BB As Double) As Double

        Dim i As Integer

        For i = 0 To Men(i).N - 1
            If Men(i).VNo = VNo And Men(i).VNo = HNo Then
            End If
        Next

    End Function


#End Region

End Class
