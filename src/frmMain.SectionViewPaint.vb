Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

    Private Sub PictureBox3_Paint(sender As Object, e As PaintEventArgs) Handles PictureBox3.Paint
        ' One white pen for every outline line; it is created after the early exit and the drag
        ' box, and disposed at the end with the brush, font and string format. Because this local
        ' is named Pens, the stock yellow pen below has to be written with its full System.Drawing
        ' name.
        Dim Pens As System.Drawing.Pen 'ペン

        Dim i As Integer
        Dim Num As Integer

        ' Passed to DrawSunpo and DrawYa; most dimension groups set it to 0 or 1 before their
        ' calls.
        Dim TanukiCount As Integer
        Dim Sign As Integer 'プラスマイナス記号
        ' Row counters for the dimension groups: SignP for the width chains along the side-1 foot
        ' line and the overall width, SignT for the vertical chains at the outer edge, SignS for
        ' the chains along the side-0 foot line, SignG for the vertical chains at X = KihonP1.X -
        ' MM. Each is passed to DrawSunpo and bumped after its group, so a later group of the same
        ' kind gets the next value.
        Dim SignP As Integer
        Dim SignT As Integer
        Dim SignS As Integer
        Dim SignG As Integer

        '合計縮尺
        Dim CosXY As Double
        Dim SenXY As Double

        'check
        Dim Checkx As Double

        'ズーム後円の中心座標
        Dim XZC As Double
        Dim YZC As Double
        Dim YZI_S As Double
        Dim YZI_N As Double

        ' Model points (P…) and their converted screen points (Q…). After conversion Q.Y is used
        ' as the horizontal and Q.X as the vertical drawing coordinate, which is why every
        ' DrawLine call passes Y before X.
        Dim P1 As Hensu.PointF_, P2 As Hensu.PointF_
        Dim Q1 As Hensu.PointF_, Q2 As Hensu.PointF_
        ' Second pair of model points and their screen images, filled only for dimensions that
        ' also take reference points on the body line (KihonP1.Y or KihonP3.Y); calls without them
        ' pass zeros.
        Dim P1K As Hensu.PointF_, P2K As Hensu.PointF_
        Dim QK1 As Hensu.PointF_, QK2 As Hensu.PointF_
        Dim MojiP As Hensu.PointF_

        ' Values of the current foot, reloaded from GetFuSentan, GetFuTukene and GetFuHanti with
        ' index 0 or 1 each time a foot is drawn or dimensioned.
        Dim Sentan As Double
        Dim Tukene As Double
        Dim Hanti As Double

        Dim Slitkh As Double
        Dim SlitH As Double

        Dim T1 As String
        Dim Theta As Double
        Dim MojiColor As System.Drawing.Color

        'check
        If SunpoCheck(0) = -1 Then Exit Sub

        'ドラッグ範囲表示
        If Raver_DispSW Then
            ' Yellow box between the two drag corners (Mouse_xa, Mouse_ya) and (Mouse_xb,
            ' Mouse_yb), drawn in screen coordinates with no conversion. It is drawn first, so
            ' outline lines painted afterwards cover it where they cross.
            e.Graphics.DrawLine(System.Drawing.Pens.Yellow, Mouse_xa, Mouse_ya, Mouse_xa, Mouse_yb)
            e.Graphics.DrawLine(System.Drawing.Pens.Yellow, Mouse_xa, Mouse_yb, Mouse_xb, Mouse_yb)
            e.Graphics.DrawLine(System.Drawing.Pens.Yellow, Mouse_xb, Mouse_yb, Mouse_xb, Mouse_ya)
            e.Graphics.DrawLine(System.Drawing.Pens.Yellow, Mouse_xb, Mouse_ya, Mouse_xa, Mouse_ya)
        End If

        '印字色定義
        Pens = New System.Drawing.Pen(System.Drawing.Color.White)

        ' KK is the outer distance from TxtKH; YY equals KK except for types 1 and 4, where it
        ' comes from TxtYH; MM comes from TxtMat. Val takes the leading number of the text and
        ' gives 0 for an empty box or text not starting with a number, before Marume.funMarume is
        ' applied. KK is re-read several times below with different rules, so check which value is
        ' live before editing a block.
        Dim KK As Double, YY As Double, MM As Double
        KK = Marume.funMarume(Val(TxtKH.Text), 0.001, 0)
        YY = KK
        If GetKtype() = 1 Or GetKtype() = 4 Then  'ひし形ならば
            YY = Marume.funMarume(Val(TxtYH.Text), 0.001, 0)
        End If
        MM = Marume.funMarume(Val(TxtMat.Text), 0.001, 0)

        '-----------------------------------------------------------------------------
        '回転中心座標設定
        '-----------------------------------------------------------------------------
        XZC = (x_min + x_max) / 2.0#
        ' Centre of the full model range, passed as the pivot to every funCal_cvt call; x_min 0
        ' and x_max 4 give XZC = 2.
        YZC = (y_min + y_max) / 2.0#

        '-----------------------------------------------------------------------------
        'ズーム後の円の中心
        '-----------------------------------------------------------------------------
        YZI_S = (zy_min + zy_max) / 2.0#
        ' Zoomed centre. YZI_S comes from the zy range and YZI_N from the zx range, matching the
        ' swapped axes; for example zy_min 2 and zy_max 6 give YZI_S = 4.
        YZI_N = (zx_min + zx_max) / 2.0#

        '-----------------------------------------------------------------------------
        '合成縮尺
        '-----------------------------------------------------------------------------
        CosXY = Math.Cos(Radians(180.0#))
        ' Cosine and sine of the fixed 180 angle, computed once and passed to every funCal_cvt
        ' call so that all points share one rotation; with Radians giving a half turn they are -1
        ' and a value within rounding of 0.
        SenXY = Math.Sin(Radians(180.0#))

        '-----------------------------------------------------------------------------
        '描画開始
        '-----------------------------------------------------------------------------
        Num = 0

        '原寸
        If MM > 0.0001 Then
            ' Only when MM exceeds 0.0001: a rectangle from model X = -MM to 0 between the two
            ' foot lines KihonPF1.Y and KihonPF3.Y. The corner is taken from the converted P2 (X
            ' 0, Y KihonPF3.Y), and width and height are absolute differences, so they stay
            ' positive whichever way the mapping turns.
            P1.X = -MM
            P1.Y = KihonPF1.Y
            P2.X = 0
            P2.Y = KihonPF3.Y

            CalTool.funCal_cvt(P1.X, P1.Y, XZC, YZC, CosXY, SenXY, z_scl, YZI_S, YZI_N, Q1.X, Q1.Y)
            CalTool.funCal_cvt(P2.X, P2.Y, XZC, YZC, CosXY, SenXY, z_scl, YZI_S, YZI_N, Q2.X, Q2.Y)
            e.Graphics.DrawRectangle(Pens, Q2.Y, Q2.X, System.Math.Abs(Q2.Y - Q1.Y), System.Math.Abs(Q2.X - Q1.X))
        End If

        ' The base line at model X = 0, running between the two foot lines; drawn for every type.
        P1.X = 0
        P1.Y = KihonPF1.Y
        P2.X = P1.X
        P2.Y = KihonPF3.Y
        CalTool.funCal_cvt(P1.X, P1.Y, XZC, YZC, CosXY, SenXY, z_scl, YZI_S, YZI_N, Q1.X, Q1.Y)
        CalTool.funCal_cvt(P2.X, P2.Y, XZC, YZC, CosXY, SenXY, z_scl, YZI_S, YZI_N, Q2.X, Q2.Y)
        e.Graphics.DrawLine(Pens, Q1.Y, Q1.X, Q2.Y, Q2.X)

        If (GetKtype() = 2) Then   '跳ねだしならば
            ' Type 2 only: Keisya is recomputed on each paint and the order matters, because
            ' SetKP1 is fed Keisya.VDash set just before it and SetKP2 is fed HMae + HAtu + HHanti
            ' set above. These values, with VDashHanti, KP1 and KP2, are read later by the row
            ' loop, the edge block after it and the type 2 dimensions.
            Keisya.SetHAtu()        '躯体高を再設定
            Keisya.SetHMae()        '前厚を再設定
            Keisya.SetHHanti(Atu.Hanti)    '平板部の垂直方向離れ厚を設定 2.2.5
            Keisya.SetVDashHanti(Atu.Hanti)    '平板部の水平方向離れ厚を設定 2.2.5
            Keisya.SetVDash(Atu.Mae)        '跳ねだし部の先端から打ち増し基準面までの水平距離を設定 2.2.6
            Keisya.SetKP1(Keisya.VDash)        '厚さが変わるまでの水平方向距離を設定 2.2.6
            ' The Y set by SetKP1 is overwritten with the far edge of the last row,
            ' GetKaku(GetRNumA() - 1, 0, 0); the slanted edge drawn after the row loop starts at
            ' this point.
            Keisya.KP1.Y = GetKaku(GetRNumA() - 1, 0, 0)  'Ｙ座標は全掃後の桁から取得する
            Keisya.SetKP2(Atu.Mae, Keisya.HMae + Keisya.HAtu + Keisya.HHanti, Atu.Mae + Atu.Hanti)    '跳ねだし部の厚さが変わる点と平板部が始まる点を設定 2.2.6
            ' KP2.Y is derived from the overwritten KP1.Y, so it must come after that line; KP1.Y
            ' 2.0 and Atu.Hanti 0.05 give 1.95.
            Keisya.KP2.Y = Keisya.KP1.Y - Atu.Hanti  '平板部が始まる点

        End If
        '支間

        If GetKtype() = 0 Or GetKtype() = 3 Then  '矩形RCTかT型ならば
            ' Outer edge for types 0 and 3: one line at X = KK from KihonP1.Y to KihonP3.Y.
            P1.X = KK
            P1.Y = KihonP1.Y
            P2.X = KK
            P2.Y = KihonP3.Y
            CalTool.funCal_cvt(P1.X, P1.Y, XZC, YZC, CosXY, SenXY, z_scl, YZI_S, YZI_N, Q1.X, Q1.Y)
            CalTool.funCal_cvt(P2.X, P2.Y, XZC, YZC, CosXY, SenXY, z_scl, YZI_S, YZI_N, Q2.X, Q2.Y)
            e.Graphics.DrawLine(Pens, Q1.Y, Q1.X, Q2.Y, Q2.X)
        ElseIf GetKtype() = 1 Or GetKtype() = 4 Then  'ひし形ならば
            ' Types 1 and 4: with a single row the whole edge sits at YY; with more rows it is
            ' split into a part at KK and a part at YY that meet at the far edge of the
            ' second-last row, GetKaku(GetRNumA() - 2, 0, 0).
            If GetRNumA() = 1 Then

                P1.X = YY
                P1.Y = KihonP1.Y
                P2.X = YY
                P2.Y = KihonP3.Y
                CalTool.funCal_cvt(P1.X, P1.Y, XZC, YZC, CosXY, SenXY, z_scl, YZI_S, YZI_N, Q1.X, Q1.Y)
                CalTool.funCal_cvt(P2.X, P2.Y, XZC, YZC, CosXY, SenXY, z_scl, YZI_S, YZI_N, Q2.X, Q2.Y)
                e.Graphics.DrawLine(Pens, Q1.Y, Q1.X, Q2.Y, Q2.X)

            Else
                P1.X = KK
                P1.Y = KihonP1.Y
                P2.X = KK
                ' At the meeting point Atu.KouY is added to the Y unless YY is more than 0.0001
                ' beyond KK. Example: KK 1.0, YY 1.2 and GetKaku 3.0 meet at Y 3.0; with YY 0.8
                ' they meet at 3.0 + KouY. The same test is repeated for the second part so both
                ' ends agree.
                If YY > KK + 0.0001 Then
                    P2.Y = GetKaku(GetRNumA() - 2, 0, 0)
                Else
                    P2.Y = GetKaku(GetRNumA() - 2, 0, 0) + Atu.KouY
                End If

                CalTool.funCal_cvt(P1.X, P1.Y, XZC, YZC, CosXY, SenXY, z_scl, YZI_S, YZI_N, Q1.X, Q1.Y)
                CalTool.funCal_cvt(P2.X, P2.Y, XZC, YZC, CosXY, SenXY, z_scl, YZI_S, YZI_N, Q2.X, Q2.Y)
                e.Graphics.DrawLine(Pens, Q1.Y, Q1.X, Q2.Y, Q2.X)

                P1.X = YY
                If YY > KK + 0.0001 Then
                    P1.Y = GetKaku(GetRNumA() - 2, 0, 0)
                Else
                    P1.Y = GetKaku(GetRNumA() - 2, 0, 0) + Atu.KouY
                End If

                P2.X = YY
                P2.Y = KihonP3.Y
                CalTool.funCal_cvt(P1.X, P1.Y, XZC, YZC, CosXY, SenXY, z_scl, YZI_S, YZI_N, Q1.X, Q1.Y)
                CalTool.funCal_cvt(P2.X, P2.Y, XZC, YZC, CosXY, SenXY, z_scl, YZI_S, YZI_N, Q2.X, Q2.Y)
                e.Graphics.DrawLine(Pens, Q1.Y, Q1.X, Q2.Y, Q2.X)
            End If

        Else
            ' Every other type, including 2: the edge at KK stops Keisya.HMae short of KihonP3.Y,
            ' where the slanted front edge drawn after the row loop begins.
            P1.X = KK
            P1.Y = KihonP1.Y
            P2.X = KK
            P2.Y = KihonP3.Y - Keisya.HMae
            CalTool.funCal_cvt(P1.X, P1.Y, XZC, YZC, CosXY, SenXY, z_scl, YZI_S, YZI_N, Q1.X, Q1.Y)
            CalTool.funCal_cvt(P2.X, P2.Y, XZC, YZC, CosXY, SenXY, z_scl, YZI_S, YZI_N, Q2.X, Q2.Y)
            e.Graphics.DrawLine(Pens, Q1.Y, Q1.X, Q2.Y, Q2.X)

        End If

        ' The side-0 foot lines run out to YY for types 1 and 4 and to KK otherwise.
        If Not (GetKtype() = 1 Or GetKtype() = 4) Then
            KK = Marume.funMarume(Val(TxtKH.Text), 0.001, 0)
        Else
            KK = Marume.funMarume(Val(TxtYH.Text), 0.001, 0)
        End If

        'Feets
        If GetFuType(0) >= 0 Then

            ' A side-0 foot exists when GetFuType(0) is 0 or more. Its lines start with the step
            ' along KihonPF3.Y from X 0 to Sentan; type 0 then adds a chamfered corner, any other
            ' type a straight slant to Tukene.
            Sentan = GetFuSentan(0)
            Tukene = GetFuTukene(0)
            Hanti = GetFuHanti(0)

            P1.X = 0
            P1.Y = KihonPF3.Y
            P2.X = Sentan
            P2.Y = P1.Y

            CalTool.funCal_cvt(P1.X, P1.Y, XZC, YZC, CosXY, SenXY, z_scl, YZI_S, YZI_N, Q1.X, Q1.Y)
            CalTool.funCal_cvt(P2.X, P2.Y, XZC, YZC, CosXY, SenXY, z_scl, YZI_S, YZI_N, Q2.X, Q2.Y)
            e.Graphics.DrawLine(Pens, Q1.Y, Q1.X, Q2.Y, Q2.X)

            If (GetFuType(0) = 0) Then  '当て身

                ' Type 0 foot: a vertical rise at Sentan that stops Hanti past KihonP3.Y, then a
                ' diagonal with equal X and Y change. Sentan 0.3 and Hanti 0.05 give a rise at X
                ' 0.3 ending at KihonP3.Y + 0.05 and a diagonal to (0.35, KihonP3.Y).
                P1.X = Sentan
                P1.Y = KihonPF3.Y
                P2.X = P1.X
                P2.Y = KihonP3.Y + Hanti

                CalTool.funCal_cvt(P1.X, P1.Y, XZC, YZC, CosXY, SenXY, z_scl, YZI_S, YZI_N, Q1.X, Q1.Y)
                CalTool.funCal_cvt(P2.X, P2.Y, XZC, YZC, CosXY, SenXY, z_scl, YZI_S, YZI_N, Q2.X, Q2.Y)
                e.Graphics.DrawLine(Pens, Q1.Y, Q1.X, Q2.Y, Q2.X)

                P1.X = Sentan
                P1.Y = KihonP3.Y + Hanti
                P2.X = Sentan + Hanti
                P2.Y = KihonP3.Y

                CalTool.funCal_cvt(P1.X, P1.Y, XZC, YZC, CosXY, SenXY, z_scl, YZI_S, YZI_N, Q1.X, Q1.Y)
                CalTool.funCal_cvt(P2.X, P2.Y, XZC, YZC, CosXY, SenXY, z_scl, YZI_S, YZI_N, Q2.X, Q2.Y)
                e.Graphics.DrawLine(Pens, Q1.Y, Q1.X, Q2.Y, Q2.X)

                ' The run along KihonP3.Y ends at KK, or for type 2 at KK - Keisya.VMae, where the
                ' slanted front edge starts.
                If GetKtype() <> 2 Then
                    P1.X = Sentan + Hanti
                    P1.Y = KihonP3.Y
                    P2.X = KK
                    P2.Y = P1.Y
                Else
                    P1.X = Sentan + Hanti
                    P1.Y = KihonP3.Y
                    P2.X = KK - Keisya.VMae
                    P2.Y = P1.Y
                End If
                CalTool.funCal_cvt(P1.X, P1.Y, XZC, YZC, CosXY, SenXY, z_scl, YZI_S, YZI_N, Q1.X, Q1.Y)
                CalTool.funCal_cvt(P2.X, P2.Y, XZC, YZC, CosXY, SenXY, z_scl, YZI_S, YZI_N, Q2.X, Q2.Y)
                e.Graphics.DrawLine(Pens, Q1.Y, Q1.X, Q2.Y, Q2.X)


            Else
                ' Other foot types: one slanted line from (Sentan, KihonPF3.Y) to (Tukene,
                ' KihonP3.Y), then the same run to KK or KK - Keisya.VMae.
                P1.X = Sentan
                P1.Y = KihonPF3.Y
                P2.X = Tukene
                P2.Y = KihonP3.Y

                CalTool.funCal_cvt(P1.X, P1.Y, XZC, YZC, CosXY, SenXY, z_scl, YZI_S, YZI_N, Q1.X, Q1.Y)
                CalTool.funCal_cvt(P2.X, P2.Y, XZC, YZC, CosXY, SenXY, z_scl, YZI_S, YZI_N, Q2.X, Q2.Y)
                e.Graphics.DrawLine(Pens, Q1.Y, Q1.X, Q2.Y, Q2.X)

                If GetKtype() <> 2 Then
                    P1.X = Tukene
                    P1.Y = KihonP3.Y
                    P2.X = KK
                    P2.Y = P1.Y
                Else
                    P1.X = Tukene
                    P1.Y = KihonP3.Y
                    P2.X = KK - Keisya.VMae
                    P2.Y = P1.Y
                End If
                CalTool.funCal_cvt(P1.X, P1.Y, XZC, YZC, CosXY, SenXY, z_scl, YZI_S, YZI_N, Q1.X, Q1.Y)
                CalTool.funCal_cvt(P2.X, P2.Y, XZC, YZC, CosXY, SenXY, z_scl, YZI_S, YZI_N, Q2.X, Q2.Y)
                e.Graphics.DrawLine(Pens, Q1.Y, Q1.X, Q2.Y, Q2.X)

            End If

        Else
            ' No side-0 foot (GetFuType(0) below 0): a single line along KihonPF3.Y from X 0 to
            ' KK, or to KK - Keisya.VMae for type 2.
            If GetKtype() <> 2 Then
                P1.X = 0
                P1.Y = KihonPF3.Y
                P2.X = KK
                P2.Y = KihonPF3.Y
            Else
                P1.X = 0
                P1.Y = KihonPF3.Y
                P2.X = KK - Keisya.VMae
                P2.Y = KihonPF3.Y
            End If

            CalTool.funCal_cvt(P1.X, P1.Y, XZC, YZC, CosXY, SenXY, z_scl, YZI_S, YZI_N, Q1.X, Q1.Y)
            CalTool.funCal_cvt(P2.X, P2.Y, XZC, YZC, CosXY, SenXY, z_scl, YZI_S, YZI_N, Q2.X, Q2.Y)
            e.Graphics.DrawLine(Pens, Q1.Y, Q1.X, Q2.Y, Q2.X)


        End If

        ' KK for the side-1 foot: types 1 and 4 use YY only when there is one row, since with more
        ' rows the outer edge on this side sits at KK.
        If Not (GetKtype() = 1 Or GetKtype() = 4) Then
            KK = Marume.funMarume(Val(TxtKH.Text), 0.001, 0)
        ElseIf GetRNumA() = 1 Then
            KK = Marume.funMarume(Val(TxtYH.Text), 0.001, 0)
        Else
            KK = Marume.funMarume(Val(TxtKH.Text), 0.001, 0)
        End If

        ' The side-1 foot mirrors the side-0 one along KihonPF1.Y and KihonP1.Y, with the chamfer
        ' measured the other way (KihonP1.Y - Hanti) and the run always ending at KK, with no
        ' Keisya.VMae cut for type 2.
        If GetFuType(1) >= 0 Then
            Sentan = GetFuSentan(1)
            Tukene = GetFuTukene(1)
            Hanti = GetFuHanti(1)

            P1.X = 0
            P1.Y = KihonPF1.Y
            P2.X = Sentan
            P2.Y = P1.Y

            CalTool.funCal_cvt(P1.X, P1.Y, XZC, YZC, CosXY, SenXY, z_scl, YZI_S, YZI_N, Q1.X, Q1.Y)
            CalTool.funCal_cvt(P2.X, P2.Y, XZC, YZC, CosXY, SenXY, z_scl, YZI_S, YZI_N, Q2.X, Q2.Y)
            e.Graphics.DrawLine(Pens, Q1.Y, Q1.X, Q2.Y, Q2.X)


            If (GetFuType(1) = 0) Then  '当て身

                P1.X = Sentan
                P1.Y = KihonPF1.Y
                P2.X = P1.X
                P2.Y = KihonP1.Y - Hanti

                CalTool.funCal_cvt(P1.X, P1.Y, XZC, YZC, CosXY, SenXY, z_scl, YZI_S, YZI_N, Q1.X, Q1.Y)
                CalTool.funCal_cvt(P2.X, P2.Y, XZC, YZC, CosXY, SenXY, z_scl, YZI_S, YZI_N, Q2.X, Q2.Y)
                e.Graphics.DrawLine(Pens, Q1.Y, Q1.X, Q2.Y, Q2.X)

                P1.X = Sentan
                P1.Y = KihonP1.Y - Hanti
                P2.X = Sentan + Hanti
                P2.Y = KihonP1.Y

                CalTool.funCal_cvt(P1.X, P1.Y, XZC, YZC, CosXY, SenXY, z_scl, YZI_S, YZI_N, Q1.X, Q1.Y)
                CalTool.funCal_cvt(P2.X, P2.Y, XZC, YZC, CosXY, SenXY, z_scl, YZI_S, YZI_N, Q2.X, Q2.Y)
                e.Graphics.DrawLine(Pens, Q1.Y, Q1.X, Q2.Y, Q2.X)

                P1.X = Sentan + Hanti
                P1.Y = KihonP1.Y
                P2.X = KK
                P2.Y = P1.Y

                CalTool.funCal_cvt(P1.X, P1.Y, XZC, YZC, CosXY, SenXY, z_scl, YZI_S, YZI_N, Q1.X, Q1.Y)
                CalTool.funCal_cvt(P2.X, P2.Y, XZC, YZC, CosXY, SenXY, z_scl, YZI_S, YZI_N, Q2.X, Q2.Y)
                e.Graphics.DrawLine(Pens, Q1.Y, Q1.X, Q2.Y, Q2.X)


            Else
                P1.X = Sentan
                P1.Y = KihonPF1.Y
                P2.X = Tukene
                P2.Y = KihonP1.Y

                CalTool.funCal_cvt(P1.X, P1.Y, XZC, YZC, CosXY, SenXY, z_scl, YZI_S, YZI_N, Q1.X, Q1.Y)
                CalTool.funCal_cvt(P2.X, P2.Y, XZC, YZC, CosXY, SenXY, z_scl, YZI_S, YZI_N, Q2.X, Q2.Y)
                e.Graphics.DrawLine(Pens, Q1.Y, Q1.X, Q2.Y, Q2.X)

                P1.X = Tukene
                P1.Y = KihonP1.Y
                P2.X = KK
                P2.Y = P1.Y

                CalTool.funCal_cvt(P1.X, P1.Y, XZC, YZC, CosXY, SenXY, z_scl, YZI_S, YZI_N, Q1.X, Q1.Y)
                CalTool.funCal_cvt(P2.X, P2.Y, XZC, YZC, CosXY, SenXY, z_scl, YZI_S, YZI_N, Q2.X, Q2.Y)
                e.Graphics.DrawLine(Pens, Q1.Y, Q1.X, Q2.Y, Q2.X)

            End If

        Else
            P1.X = 0
            P1.Y = KihonPF1.Y
            P2.X = KK
            P2.Y = KihonPF1.Y

            CalTool.funCal_cvt(P1.X, P1.Y, XZC, YZC, CosXY, SenXY, z_scl, YZI_S, YZI_N, Q1.X, Q1.Y)
            CalTool.funCal_cvt(P2.X, P2.Y, XZC, YZC, CosXY, SenXY, z_scl, YZI_S, YZI_N, Q2.X, Q2.Y)
            e.Graphics.DrawLine(Pens, Q1.Y, Q1.X, Q2.Y, Q2.X)

        End If

        ' One outline group per row i, bounded in Y by GetKaku(i, 1, 0) and GetKaku(i, 0, 0). Each
        ' pass draws eight lines: the run at GetKaku(i, 1, 0), a Hanti chamfer, the side at X =
        ' Atu.Tei, a second chamfer, the run at GetKaku(i, 0, 0), two runs offset inward by
        ' Atu.Hanti, and a vertical at Atu.Tei + Atu.Hanti joining both row edges.
        For i = 0 To GetRNumA() - 1
            ' Start X of the first run: KK, except that the last row of types 1 and 4 uses YY when
            ' YTakasa exceeds KTakasa, and the last row of type 2 is cut back by Keisya.VK1.
            KK = Marume.funMarume(Val(TxtKH.Text), 0.001, 0)
            If (i = GetRNumA() - 1) And (GetKtype() = 1 Or GetKtype() = 4) Then
                If YTakasa > KTakasa Then
                    KK = Marume.funMarume(Val(TxtYH.Text), 0.001, 0)
                Else
                    KK = Marume.funMarume(Val(TxtKH.Text), 0.001, 0)
                End If
            End If

            If (i = GetRNumA() - 1) And GetKtype() = 2 Then
                P1.X = KK - Keisya.VK1
            Else
                P1.X = KK
            End If

            ' KK is re-read for the remaining lines of the pass: the last row of types 1 and 4 now
            ' uses TxtYH without the YTakasa test above.
            KK = Marume.funMarume(Val(TxtKH.Text), 0.001, 0)
            If (i = GetRNumA() - 1) And (GetKtype() = 1 Or GetKtype() = 4) Then
                KK = Marume.funMarume(Val(TxtYH.Text), 0.001, 0)
            End If
            P1.Y = GetKaku(i, 1, 0)
            P2.X = Atu.Tei + Atu.Hanti
            P2.Y = P1.Y
            CalTool.funCal_cvt(P1.X, P1.Y, XZC, YZC, CosXY, SenXY, z_scl, YZI_S, YZI_N, Q1.X, Q1.Y)
            CalTool.funCal_cvt(P2.X, P2.Y, XZC, YZC, CosXY, SenXY, z_scl, YZI_S, YZI_N, Q2.X, Q2.Y)
            e.Graphics.DrawLine(Pens, Q1.Y, Q1.X, Q2.Y, Q2.X)

            ' First chamfer, from (Tei + Hanti, GetKaku(i, 1, 0)) to (Tei, GetKaku(i, 1, 0) +
            ' Hanti). Tei 0.2, Hanti 0.05 and a row edge at 1.0 give (0.25, 1.0) to (0.2, 1.05).
            P1.X = Atu.Tei + Atu.Hanti
            P1.Y = GetKaku(i, 1, 0)
            P2.X = Atu.Tei
            P2.Y = P1.Y + Atu.Hanti
            CalTool.funCal_cvt(P1.X, P1.Y, XZC, YZC, CosXY, SenXY, z_scl, YZI_S, YZI_N, Q1.X, Q1.Y)
            CalTool.funCal_cvt(P2.X, P2.Y, XZC, YZC, CosXY, SenXY, z_scl, YZI_S, YZI_N, Q2.X, Q2.Y)
            e.Graphics.DrawLine(Pens, Q1.Y, Q1.X, Q2.Y, Q2.X)

            ' Side at X = Atu.Tei between the two chamfers, so it is 2 × Hanti shorter than the
            ' row; a row from 1.0 to 2.0 with Hanti 0.05 gives 1.05 to 1.95.
            P1.X = Atu.Tei
            P1.Y = GetKaku(i, 1, 0) + Atu.Hanti
            P2.X = P1.X
            P2.Y = GetKaku(i, 0, 0) - Atu.Hanti
            CalTool.funCal_cvt(P1.X, P1.Y, XZC, YZC, CosXY, SenXY, z_scl, YZI_S, YZI_N, Q1.X, Q1.Y)
            CalTool.funCal_cvt(P2.X, P2.Y, XZC, YZC, CosXY, SenXY, z_scl, YZI_S, YZI_N, Q2.X, Q2.Y)
            e.Graphics.DrawLine(Pens, Q1.Y, Q1.X, Q2.Y, Q2.X)

            P1.X = Atu.Tei
            P1.Y = GetKaku(i, 0, 0) - Atu.Hanti
            P2.X = P1.X + Atu.Hanti
            P2.Y = GetKaku(i, 0, 0)
            CalTool.funCal_cvt(P1.X, P1.Y, XZC, YZC, CosXY, SenXY, z_scl, YZI_S, YZI_N, Q1.X, Q1.Y)
            CalTool.funCal_cvt(P2.X, P2.Y, XZC, YZC, CosXY, SenXY, z_scl, YZI_S, YZI_N, Q2.X, Q2.Y)
            e.Graphics.DrawLine(Pens, Q1.Y, Q1.X, Q2.Y, Q2.X)

            ' Run along GetKaku(i, 0, 0) starting at Tei + Hanti; its end X is chosen per case
            ' below.
            P1.X = Atu.Tei + Atu.Hanti
            P1.Y = GetKaku(i, 0, 0)
            P2.Y = P1.Y

            ' End X cases: second-last row of type 2 stops at KK - VK1, last row of type 2 at KK -
            ' VMae - VDash, second-last row of types 1 and 4 at the larger of YY and KK with the
            ' 0.0001 tolerance, all others at KK. With one row GetRNumA() - 2 is -1 and never
            ' matches, so only the last-row cases apply.
            If (i = (GetRNumA() - 2)) And (GetKtype() = 2) Then  '跳ね出し
                P2.X = KK - Keisya.VK1      '跳ねだしに直す 2.2.6 2.2.8
            ElseIf (i = (GetRNumA() - 1)) And (GetKtype() = 2) Then  '跳ね出し
                P2.X = KK - Keisya.VMae - Keisya.VDash      '2.2.6
            ElseIf (i = (GetRNumA() - 2)) And (GetKtype() = 1 Or GetKtype() = 4) Then  'ひし形ならば
                If (YY > KK + 0.0001) Then
                    P2.X = YY
                Else
                    P2.X = KK
                End If
            Else
                P2.X = KK
            End If

            CalTool.funCal_cvt(P1.X, P1.Y, XZC, YZC, CosXY, SenXY, z_scl, YZI_S, YZI_N, Q1.X, Q1.Y)
            CalTool.funCal_cvt(P2.X, P2.Y, XZC, YZC, CosXY, SenXY, z_scl, YZI_S, YZI_N, Q2.X, Q2.Y)
            e.Graphics.DrawLine(Pens, Q1.Y, Q1.X, Q2.Y, Q2.X)

            ' Inner run at GetKaku(i, 1, 0) + Hanti, from KK (or KK - VK1 on type 2's last row)
            ' back to Atu.Tei.
            If (i = (GetRNumA() - 1)) And (GetKtype() = 2) Then  '跳ね出し
                P1.X = KK - Keisya.VK1      '跳ねだしに直す 2.2.6 2.2.8
            Else
                P1.X = KK
            End If

            P1.Y = GetKaku(i, 1, 0) + Atu.Hanti
            P2.X = Atu.Tei
            P2.Y = P1.Y
            CalTool.funCal_cvt(P1.X, P1.Y, XZC, YZC, CosXY, SenXY, z_scl, YZI_S, YZI_N, Q1.X, Q1.Y)
            CalTool.funCal_cvt(P2.X, P2.Y, XZC, YZC, CosXY, SenXY, z_scl, YZI_S, YZI_N, Q2.X, Q2.Y)
            e.Graphics.DrawLine(Pens, Q1.Y, Q1.X, Q2.Y, Q2.X)

            ' Inner run at GetKaku(i, 0, 0) - Hanti back to Atu.Tei; its start X follows the type
            ' 2 cases, and on the last row it depends on the slanted edge.
            P1.Y = GetKaku(i, 0, 0) - Atu.Hanti
            If (i = (GetRNumA() - 2)) And (GetKtype() = 2) Then  '跳ね出し
                P1.X = KK - Keisya.VK1      '跳ねだしに直す 2.2.6 2.2.8
            ElseIf (i = (GetRNumA() - 1)) And (GetKtype() = 2) Then  '跳ね出し
                ' HireiHaibun receives the two ends of the slanted edge drawn after the loop,
                ' (KP1.X, GetKaku(i, 0, 0)) and (KK, KihonP3.Y - HMae - HAtu), as KP1.Y was set to
                ' this row's GetKaku, plus the Y of this inner run; its result less
                ' Keisya.VDashHanti becomes the start X.
                Dim x As Double = HireiHaibun(Keisya.KP1.X, KK, GetKaku(i, 0, 0), KihonP3.Y - Keisya.HMae - Keisya.HAtu, GetKaku(i, 0, 0) - Atu.Hanti)
                '2.2.5
                P1.X = x - Keisya.VDashHanti
                '2.2.5
            Else
                P1.X = KK
            End If

            P2.X = Atu.Tei
            P2.Y = P1.Y
            CalTool.funCal_cvt(P1.X, P1.Y, XZC, YZC, CosXY, SenXY, z_scl, YZI_S, YZI_N, Q1.X, Q1.Y)
            CalTool.funCal_cvt(P2.X, P2.Y, XZC, YZC, CosXY, SenXY, z_scl, YZI_S, YZI_N, Q2.X, Q2.Y)
            e.Graphics.DrawLine(Pens, Q1.Y, Q1.X, Q2.Y, Q2.X)

            ' Vertical at Tei + Hanti joining both row edges, closing the pass.
            P1.X = Atu.Tei + Atu.Hanti
            P1.Y = GetKaku(i, 0, 0)
            P2.X = P1.X
            P2.Y = GetKaku(i, 1, 0)
            CalTool.funCal_cvt(P1.X, P1.Y, XZC, YZC, CosXY, SenXY, z_scl, YZI_S, YZI_N, Q1.X, Q1.Y)
            CalTool.funCal_cvt(P2.X, P2.Y, XZC, YZC, CosXY, SenXY, z_scl, YZI_S, YZI_N, Q2.X, Q2.Y)
            e.Graphics.DrawLine(Pens, Q1.Y, Q1.X, Q2.Y, Q2.X)

        Next i

        ' Type 2 front after the loop, using KK as left by the loop's last pass (TxtKH for this
        ' type): the slant from (KK - VMae, KihonP3.Y) to (KK, KihonP3.Y - HMae), the edge from
        ' KP1 to (KK, KihonP3.Y - HMae - HAtu), and the edge from KP2 to a point HHanti further.
        If GetKtype() = 2 Then   '跳ねだしならば        '2.2.6
            P1.X = KK - Keisya.VMae
            P1.Y = KihonP3.Y
            P2.X = KK
            P2.Y = KihonP3.Y - Keisya.HMae
            CalTool.funCal_cvt(P1.X, P1.Y, XZC, YZC, CosXY, SenXY, z_scl, YZI_S, YZI_N, Q1.X, Q1.Y)
            CalTool.funCal_cvt(P2.X, P2.Y, XZC, YZC, CosXY, SenXY, z_scl, YZI_S, YZI_N, Q2.X, Q2.Y)
            e.Graphics.DrawLine(Pens, Q1.Y, Q1.X, Q2.Y, Q2.X)

            P1 = Keisya.KP1
            '2.2.6
            P2.X = KK
            P2.Y = KihonP3.Y - Keisya.HMae - Keisya.HAtu
            CalTool.funCal_cvt(P1.X, P1.Y, XZC, YZC, CosXY, SenXY, z_scl, YZI_S, YZI_N, Q1.X, Q1.Y)
            CalTool.funCal_cvt(P2.X, P2.Y, XZC, YZC, CosXY, SenXY, z_scl, YZI_S, YZI_N, Q2.X, Q2.Y)
            e.Graphics.DrawLine(Pens, Q1.Y, Q1.X, Q2.Y, Q2.X)

            P1 = Keisya.KP2
            P2.X = KK
            P2.Y = KihonP3.Y - Keisya.HMae - Keisya.HAtu - Keisya.HHanti
            CalTool.funCal_cvt(P1.X, P1.Y, XZC, YZC, CosXY, SenXY, z_scl, YZI_S, YZI_N, Q1.X, Q1.Y)
            CalTool.funCal_cvt(P2.X, P2.Y, XZC, YZC, CosXY, SenXY, z_scl, YZI_S, YZI_N, Q2.X, Q2.Y)
            e.Graphics.DrawLine(Pens, Q1.Y, Q1.X, Q2.Y, Q2.X)

            ' With at least two rows, a vertical at KK - VK1 links the last row's inner run
            ' (GetKaku(n - 1, 1, 0) + Hanti) to the second-last row's (GetKaku(n - 2, 0, 0) -
            ' Hanti), matching the ends set by the VK1 cases in the loop.
            If GetRNumA() > 1 Then                      '2.2.6
                P1.X = KK - Keisya.VK1
                P1.Y = GetKaku(GetRNumA() - 1, 1, 0) + Atu.Hanti
                P2.X = KK - Keisya.VK1
                P2.Y = GetKaku(GetRNumA() - 2, 0, 0) - Atu.Hanti

                CalTool.funCal_cvt(P1.X, P1.Y, XZC, YZC, CosXY, SenXY, z_scl, YZI_S, YZI_N, Q1.X, Q1.Y)
                CalTool.funCal_cvt(P2.X, P2.Y, XZC, YZC, CosXY, SenXY, z_scl, YZI_S, YZI_N, Q2.X, Q2.Y)
                e.Graphics.DrawLine(Pens, Q1.Y, Q1.X, Q2.Y, Q2.X)

            End If
        End If
        ' SPCSLIT
        Slitkh = Marume.funMarume(Val(TxtSlitKatan.Text), 0.001, 0)
        ' Slit band from two text boxes: Slitkh is its near X and SlitH its width; it is drawn
        ' only for types 1 and 4 when SlitH exceeds 0.0001.
        SlitH = Marume.funMarume(Val(TxtSlitH.Text), 0.001, 0)

        If (GetKtype() = 1 Or GetKtype() = 4) And SlitH > 0.0001 Then
            ' Two verticals at Slitkh + SlitH and Slitkh from KihonP3.Y to the last row's
            ' GetKaku(n - 1, 0, 0), then both diagonals of that band. Slitkh 0.5 and SlitH 0.2 put
            ' the sides at 0.5 and 0.7 with a cross between them.
            P1.X = Slitkh + SlitH
            P1.Y = KihonP3.Y
            P2.X = Slitkh + SlitH
            P2.Y = GetKaku(GetRNumA() - 1, 0, 0)
            CalTool.funCal_cvt(P1.X, P1.Y, XZC, YZC, CosXY, SenXY, z_scl, YZI_S, YZI_N, Q1.X, Q1.Y)
            CalTool.funCal_cvt(P2.X, P2.Y, XZC, YZC, CosXY, SenXY, z_scl, YZI_S, YZI_N, Q2.X, Q2.Y)
            e.Graphics.DrawLine(Pens, Q1.Y, Q1.X, Q2.Y, Q2.X)

            P1.X = Slitkh
            P1.Y = KihonP3.Y
            P2.X = Slitkh
            P2.Y = GetKaku(GetRNumA() - 1, 0, 0)
            CalTool.funCal_cvt(P1.X, P1.Y, XZC, YZC, CosXY, SenXY, z_scl, YZI_S, YZI_N, Q1.X, Q1.Y)
            CalTool.funCal_cvt(P2.X, P2.Y, XZC, YZC, CosXY, SenXY, z_scl, YZI_S, YZI_N, Q2.X, Q2.Y)
            e.Graphics.DrawLine(Pens, Q1.Y, Q1.X, Q2.Y, Q2.X)

            P1.X = Slitkh
            P1.Y = KihonP3.Y
            P2.X = Slitkh + SlitH
            P2.Y = GetKaku(GetRNumA() - 1, 0, 0)
            CalTool.funCal_cvt(P1.X, P1.Y, XZC, YZC, CosXY, SenXY, z_scl, YZI_S, YZI_N, Q1.X, Q1.Y)
            CalTool.funCal_cvt(P2.X, P2.Y, XZC, YZC, CosXY, SenXY, z_scl, YZI_S, YZI_N, Q2.X, Q2.Y)
            e.Graphics.DrawLine(Pens, Q1.Y, Q1.X, Q2.Y, Q2.X)

            P1.X = Slitkh
            P1.Y = GetKaku(GetRNumA() - 1, 0, 0)
            P2.X = Slitkh + SlitH
            P2.Y = KihonP3.Y
            CalTool.funCal_cvt(P1.X, P1.Y, XZC, YZC, CosXY, SenXY, z_scl, YZI_S, YZI_N, Q1.X, Q1.Y)
            CalTool.funCal_cvt(P2.X, P2.Y, XZC, YZC, CosXY, SenXY, z_scl, YZI_S, YZI_N, Q2.X, Q2.Y)
            e.Graphics.DrawLine(Pens, Q1.Y, Q1.X, Q2.Y, Q2.X)

        End If

        Dim C1 As Double, H1 As Double, B1 As Double
        Dim Katan As Double

        ' Per-slit outlines for types 1 and 4 with GetRNum1() of 2 or more: slit i spans X from
        ' Katan to Katan + H and Y from KihonP3.Y - BSoutai(i) a further B(i), with corners cut by
        ' C.
        Katan = SlitCom_K.Katan

        If (GetKtype() = 1 Or GetKtype() = 4) And GetRNum1() >= 2 Then
            C1 = SlitCom_K.C
            H1 = SlitCom_K.H
            For i = 0 To SlitPar_K.N - 1
                B1 = SlitPar_K.B(i)
                ' C1 is reset each pass because the checks below can zero it; without the reset
                ' one narrow slit would drop the chamfer on every later one.
                C1 = SlitCom_K.C
                If B1 > 0.0001 And H1 > 0.0001 Then
                    ' The chamfer is dropped when either side is shorter than 2 × C1, so the two
                    ' cuts on a side never overlap. B1 0.1 and C1 0.06 give 0.1 < 0.12, so C1
                    ' becomes 0 and the slit is a plain rectangle. Slits with B1 or H1 of 0.0001
                    ' or less are skipped.
                    If B1 < C1 * 2.0# Then C1 = 0
                    If H1 < C1 * 2.0# Then C1 = 0

                    ' Four straight sides inset by C1 at each end; with C1 = 0 they meet at the
                    ' corners.
                    P1.X = Katan + C1
                    P1.Y = KihonP3.Y - SlitPar_K.BSoutai(i)
                    P2.X = Katan + H1 - C1
                    P2.Y = P1.Y
                    CalTool.funCal_cvt(P1.X, P1.Y, XZC, YZC, CosXY, SenXY, z_scl, YZI_S, YZI_N, Q1.X, Q1.Y)
                    CalTool.funCal_cvt(P2.X, P2.Y, XZC, YZC, CosXY, SenXY, z_scl, YZI_S, YZI_N, Q2.X, Q2.Y)
                    e.Graphics.DrawLine(Pens, Q1.Y, Q1.X, Q2.Y, Q2.X)

                    P1.X = Katan + H1
                    P1.Y = KihonP3.Y - SlitPar_K.BSoutai(i) - C1
                    P2.X = P1.X
                    P2.Y = KihonP3.Y - SlitPar_K.BSoutai(i) - B1 + C1
                    CalTool.funCal_cvt(P1.X, P1.Y, XZC, YZC, CosXY, SenXY, z_scl, YZI_S, YZI_N, Q1.X, Q1.Y)
                    CalTool.funCal_cvt(P2.X, P2.Y, XZC, YZC, CosXY, SenXY, z_scl, YZI_S, YZI_N, Q2.X, Q2.Y)
                    e.Graphics.DrawLine(Pens, Q1.Y, Q1.X, Q2.Y, Q2.X)

                    P1.X = Katan + C1
                    P1.Y = KihonP3.Y - SlitPar_K.BSoutai(i) - B1
                    P2.X = Katan + H1 - C1
                    P2.Y = P1.Y
                    CalTool.funCal_cvt(P1.X, P1.Y, XZC, YZC, CosXY, SenXY, z_scl, YZI_S, YZI_N, Q1.X, Q1.Y)
                    CalTool.funCal_cvt(P2.X, P2.Y, XZC, YZC, CosXY, SenXY, z_scl, YZI_S, YZI_N, Q2.X, Q2.Y)
                    e.Graphics.DrawLine(Pens, Q1.Y, Q1.X, Q2.Y, Q2.X)

                    P1.X = Katan
                    P1.Y = KihonP3.Y - SlitPar_K.BSoutai(i) - C1
                    P2.X = P1.X
                    P2.Y = KihonP3.Y - SlitPar_K.BSoutai(i) - B1 + C1
                    CalTool.funCal_cvt(P1.X, P1.Y, XZC, YZC, CosXY, SenXY, z_scl, YZI_S, YZI_N, Q1.X, Q1.Y)
                    CalTool.funCal_cvt(P2.X, P2.Y, XZC, YZC, CosXY, SenXY, z_scl, YZI_S, YZI_N, Q2.X, Q2.Y)
                    e.Graphics.DrawLine(Pens, Q1.Y, Q1.X, Q2.Y, Q2.X)

                    ' With a chamfer, four diagonals of size C1 join the inset ends at each
                    ' corner.
                    If (C1 > 0.0001) Then
                        P1.X = Katan + C1
                        P1.Y = KihonP3.Y - SlitPar_K.BSoutai(i)
                        P2.X = Katan
                        P2.Y = KihonP3.Y - SlitPar_K.BSoutai(i) - C1
                        CalTool.funCal_cvt(P1.X, P1.Y, XZC, YZC, CosXY, SenXY, z_scl, YZI_S, YZI_N, Q1.X, Q1.Y)
                        CalTool.funCal_cvt(P2.X, P2.Y, XZC, YZC, CosXY, SenXY, z_scl, YZI_S, YZI_N, Q2.X, Q2.Y)
                        e.Graphics.DrawLine(Pens, Q1.Y, Q1.X, Q2.Y, Q2.X)

                        P1.X = Katan + H1 - C1
                        P1.Y = KihonP3.Y - SlitPar_K.BSoutai(i)
                        P2.X = Katan + H1
                        P2.Y = KihonP3.Y - SlitPar_K.BSoutai(i) - C1
                        CalTool.funCal_cvt(P1.X, P1.Y, XZC, YZC, CosXY, SenXY, z_scl, YZI_S, YZI_N, Q1.X, Q1.Y)
                        CalTool.funCal_cvt(P2.X, P2.Y, XZC, YZC, CosXY, SenXY, z_scl, YZI_S, YZI_N, Q2.X, Q2.Y)
                        e.Graphics.DrawLine(Pens, Q1.Y, Q1.X, Q2.Y, Q2.X)

                        P1.X = Katan + H1
                        P1.Y = KihonP3.Y - SlitPar_K.BSoutai(i) - B1 + C1
                        P2.X = Katan + H1 - C1
                        P2.Y = KihonP3.Y - SlitPar_K.BSoutai(i) - B1
                        CalTool.funCal_cvt(P1.X, P1.Y, XZC, YZC, CosXY, SenXY, z_scl, YZI_S, YZI_N, Q1.X, Q1.Y)
                        CalTool.funCal_cvt(P2.X, P2.Y, XZC, YZC, CosXY, SenXY, z_scl, YZI_S, YZI_N, Q2.X, Q2.Y)
                        e.Graphics.DrawLine(Pens, Q1.Y, Q1.X, Q2.Y, Q2.X)

                        P1.X = Katan
                        P1.Y = KihonP3.Y - SlitPar_K.BSoutai(i) - B1 + C1
                        P2.X = Katan + C1
                        P2.Y = KihonP3.Y - SlitPar_K.BSoutai(i) - B1
                        CalTool.funCal_cvt(P1.X, P1.Y, XZC, YZC, CosXY, SenXY, z_scl, YZI_S, YZI_N, Q1.X, Q1.Y)
                        CalTool.funCal_cvt(P2.X, P2.Y, XZC, YZC, CosXY, SenXY, z_scl, YZI_S, YZI_N, Q2.X, Q2.Y)
                        e.Graphics.DrawLine(Pens, Q1.Y, Q1.X, Q2.Y, Q2.X)

                    End If
                End If

            Next i
        End If

        ' KK back to TxtKH and all four row counters to 0 before the dimensions start; groups
        ' below that need YY switch KK again.
        KK = Marume.funMarume(Val(TxtKH.Text), 0.001, 0)
        SignP = 0
        SignT = 0
        SignS = 0
        SignG = 0

        ' Type 2 with two or more rows: the short horizontal dimension of width VK1 at the
        ' second-last row's inner run. Checkx is measured on the model points, not the screen
        ' points, so zoom does not change the number; GetSunpoValue 0.15 gives 150 after rounding
        ' and × 1000.
        If GetKtype() = 2 And GetRNumA() > 1 Then   '跳ねだしならば
            TanukiCount = 0
            Sign = 0

            P1.X = KK - Keisya.VK1
            P1.Y = GetKaku(GetRNumA() - 2, 0, 0) - Atu.Hanti
            P2.X = KK
            P2.Y = GetKaku(GetRNumA() - 2, 0, 0) - Atu.Hanti
            CalTool.funCal_cvt(P1.X, P1.Y, XZC, YZC, CosXY, SenXY, z_scl, YZI_S, YZI_N, Q1.X, Q1.Y)
            CalTool.funCal_cvt(P2.X, P2.Y, XZC, YZC, CosXY, SenXY, z_scl, YZI_S, YZI_N, Q2.X, Q2.Y)
            Checkx = GetSunpoValue(P1.X, P1.Y, P2.X, P2.Y)
            Checkx = Marume.funMarume(Checkx, 0.001, 0)
            Checkx = Checkx * 1000.0#
            ' DrawSunpo takes the converted points in X, Y order, unlike DrawLine and DrawYa,
            ' which receive them swapped.
            DrawSunpo(Q1.X, Q1.Y, Q2.X, Q2.Y, "", Checkx, 0, 0, e, Num, TanukiCount, 0, 2, 0, 0, 0, 0, 0)
        End If

        ' Width chain along the side-1 foot line, entered for types 1 and 4 or when a side-1 foot
        ' exists. KK is TxtKH here and YY equals KK for other types, so Min(KK, YY) is KK unless
        ' the type is 1 or 4.
        If GetKtype() = 1 Or GetKtype() = 4 Or GetFuType(1) >= 0 Then
            If GetKtype() = 1 Or GetKtype() = 4 Then
                ' Step between KK and YY, only when they differ by more than 0.0001; KK 1.0 and YY
                ' 1.2 give 200. Reference points on KihonP1.Y are passed with it.
                If System.Math.Abs(YY - KK) > 0.0001 Then
                    P1.X = System.Math.Min(KK, YY)
                    P1.Y = KihonPF1.Y

                    P2.X = System.Math.Max(KK, YY)
                    P2.Y = KihonPF1.Y
                    P1K.X = System.Math.Min(KK, YY)
                    P1K.Y = KihonP1.Y

                    P2K.X = System.Math.Max(KK, YY)
                    P2K.Y = KihonP1.Y

                    CalTool.funCal_cvt(P1.X, P1.Y, XZC, YZC, CosXY, SenXY, z_scl, YZI_S, YZI_N, Q1.X, Q1.Y)
                    CalTool.funCal_cvt(P2.X, P2.Y, XZC, YZC, CosXY, SenXY, z_scl, YZI_S, YZI_N, Q2.X, Q2.Y)
                    CalTool.funCal_cvt(P1K.X, P1K.Y, XZC, YZC, CosXY, SenXY, z_scl, YZI_S, YZI_N, QK1.X, QK1.Y)
                    CalTool.funCal_cvt(P2K.X, P2K.Y, XZC, YZC, CosXY, SenXY, z_scl, YZI_S, YZI_N, QK2.X, QK2.Y)

                    Checkx = GetSunpoValue(P1.X, P1.Y, P2.X, P2.Y)
                    Checkx = Marume.funMarume(Checkx, 0.001, 0)
                    Checkx = Checkx * 1000.0#
                    DrawSunpo(Q1.X, Q1.Y, Q2.X, Q2.Y, "", Checkx, 0, SignP, e, Num, TanukiCount, Sign, 2, QK1.X, QK1.Y, QK2.X, QK2.Y, 2)
                End If
                ' Exactly -1 (no side-1 foot): the span from 0 to the smaller of KK and YY.
                If GetFuType(1) = -1 Then
                    P1.X = 0
                    P1.Y = KihonPF1.Y
                    P2.X = System.Math.Min(KK, YY)
                    P2.Y = KihonPF1.Y
                    P1K.X = 0
                    P1K.Y = KihonP1.Y
                    P2K.X = System.Math.Min(KK, YY)
                    P2K.Y = KihonP1.Y

                    CalTool.funCal_cvt(P1.X, P1.Y, XZC, YZC, CosXY, SenXY, z_scl, YZI_S, YZI_N, Q1.X, Q1.Y)
                    CalTool.funCal_cvt(P2.X, P2.Y, XZC, YZC, CosXY, SenXY, z_scl, YZI_S, YZI_N, Q2.X, Q2.Y)
                    CalTool.funCal_cvt(P1K.X, P1K.Y, XZC, YZC, CosXY, SenXY, z_scl, YZI_S, YZI_N, QK1.X, QK1.Y)
                    CalTool.funCal_cvt(P2K.X, P2K.Y, XZC, YZC, CosXY, SenXY, z_scl, YZI_S, YZI_N, QK2.X, QK2.Y)

                    Checkx = GetSunpoValue(P1.X, P1.Y, P2.X, P2.Y)
                    Checkx = Marume.funMarume(Checkx, 0.001, 0)
                    Checkx = Checkx * 1000.0#
                    DrawSunpo(Q1.X, Q1.Y, Q2.X, Q2.Y, "", Checkx, 0, SignP, e, Num, TanukiCount, Sign, 2, QK1.X, QK1.Y, QK2.X, QK2.Y, 2)
                End If
            End If


            ' Side-1 foot chain. Type 0 gives the run from Sentan + Hanti to Min(KK, YY) and the
            ' chamfer width Hanti; other types give Tukene to Min(KK, YY) and Sentan to Tukene;
            ' both finish with 0 to Sentan. The chamfer and Sentan-to-Tukene parts pass 1 as the
            ' seventh argument.
            If GetFuType(1) >= 0 Then
                TanukiCount = 0
                Sign = 0

                Sentan = GetFuSentan(1)
                Tukene = GetFuTukene(1)
                Hanti = GetFuHanti(1)

                If GetFuType(1) = 0 Then

                    P1.X = Sentan + Hanti
                    P1.Y = KihonPF1.Y
                    P2.X = System.Math.Min(KK, YY)
                    P2.Y = KihonPF1.Y
                    P1K.X = Sentan + Hanti
                    P1K.Y = KihonP1.Y
                    P2K.X = System.Math.Min(KK, YY)
                    P2K.Y = KihonP1.Y

                    CalTool.funCal_cvt(P1.X, P1.Y, XZC, YZC, CosXY, SenXY, z_scl, YZI_S, YZI_N, Q1.X, Q1.Y)
                    CalTool.funCal_cvt(P2.X, P2.Y, XZC, YZC, CosXY, SenXY, z_scl, YZI_S, YZI_N, Q2.X, Q2.Y)
                    CalTool.funCal_cvt(P1K.X, P1K.Y, XZC, YZC, CosXY, SenXY, z_scl, YZI_S, YZI_N, QK1.X, QK1.Y)
                    CalTool.funCal_cvt(P2K.X, P2K.Y, XZC, YZC, CosXY, SenXY, z_scl, YZI_S, YZI_N, QK2.X, QK2.Y)

                    Checkx = GetSunpoValue(P1.X, P1.Y, P2.X, P2.Y)
                    Checkx = Marume.funMarume(Checkx, 0.001, 0)
                    Checkx = Checkx * 1000.0#
                    DrawSunpo(Q1.X, Q1.Y, Q2.X, Q2.Y, "", Checkx, 0, SignP, e, Num, TanukiCount, Sign, 2, QK1.X, QK1.Y, QK2.X, QK2.Y, 2)
                    P1.X = Sentan
                    P1.Y = 0
                    P2.X = Sentan + Hanti
                    P2.Y = 0
                    P1K.X = Sentan
                    P1K.Y = KihonP1.Y
                    P2K.X = Sentan + Hanti
                    P2K.Y = KihonP1.Y

                    CalTool.funCal_cvt(P1.X, P1.Y, XZC, YZC, CosXY, SenXY, z_scl, YZI_S, YZI_N, Q1.X, Q1.Y)
                    CalTool.funCal_cvt(P2.X, P2.Y, XZC, YZC, CosXY, SenXY, z_scl, YZI_S, YZI_N, Q2.X, Q2.Y)
                    CalTool.funCal_cvt(P1K.X, P1K.Y, XZC, YZC, CosXY, SenXY, z_scl, YZI_S, YZI_N, QK1.X, QK1.Y)
                    CalTool.funCal_cvt(P2K.X, P2K.Y, XZC, YZC, CosXY, SenXY, z_scl, YZI_S, YZI_N, QK2.X, QK2.Y)

                    Checkx = GetSunpoValue(P1.X, P1.Y, P2.X, P2.Y)
                    Checkx = Marume.funMarume(Checkx, 0.001, 0)
                    Checkx = Checkx * 1000.0#
                    DrawSunpo(Q1.X, Q1.Y, Q2.X, Q2.Y, "", Checkx, 1, SignP, e, Num, TanukiCount, Sign, 2, QK1.X, QK1.Y, QK2.X, QK2.Y, 2)

                Else
                    P1.X = Tukene
                    P1.Y = 0
                    P2.X = System.Math.Min(KK, YY)
                    P2.Y = 0
                    P1K.X = Tukene
                    P1K.Y = KihonP1.Y
                    P2K.X = System.Math.Min(KK, YY)
                    P2K.Y = KihonP1.Y

                    CalTool.funCal_cvt(P1.X, P1.Y, XZC, YZC, CosXY, SenXY, z_scl, YZI_S, YZI_N, Q1.X, Q1.Y)
                    CalTool.funCal_cvt(P2.X, P2.Y, XZC, YZC, CosXY, SenXY, z_scl, YZI_S, YZI_N, Q2.X, Q2.Y)
                    CalTool.funCal_cvt(P1K.X, P1K.Y, XZC, YZC, CosXY, SenXY, z_scl, YZI_S, YZI_N, QK1.X, QK1.Y)
                    CalTool.funCal_cvt(P2K.X, P2K.Y, XZC, YZC, CosXY, SenXY, z_scl, YZI_S, YZI_N, QK2.X, QK2.Y)

                    Checkx = GetSunpoValue(P1.X, P1.Y, P2.X, P2.Y)
                    Checkx = Marume.funMarume(Checkx, 0.001, 0)
                    Checkx = Checkx * 1000.0#
                    DrawSunpo(Q1.X, Q1.Y, Q2.X, Q2.Y, "", Checkx, 0, SignP, e, Num, TanukiCount, Sign, 2, QK1.X, QK1.Y, QK2.X, QK2.Y, 2)

                    P1.X = Sentan
                    P1.Y = 0
                    P2.X = Tukene
                    P2.Y = 0
                    P1K.X = Sentan
                    P1K.Y = KihonP1.Y
                    P2K.X = Tukene
                    P2K.Y = KihonP1.Y

                    CalTool.funCal_cvt(P1.X, P1.Y, XZC, YZC, CosXY, SenXY, z_scl, YZI_S, YZI_N, Q1.X, Q1.Y)
                    CalTool.funCal_cvt(P2.X, P2.Y, XZC, YZC, CosXY, SenXY, z_scl, YZI_S, YZI_N, Q2.X, Q2.Y)
                    CalTool.funCal_cvt(P1K.X, P1K.Y, XZC, YZC, CosXY, SenXY, z_scl, YZI_S, YZI_N, QK1.X, QK1.Y)
                    CalTool.funCal_cvt(P2K.X, P2K.Y, XZC, YZC, CosXY, SenXY, z_scl, YZI_S, YZI_N, QK2.X, QK2.Y)

                    Checkx = GetSunpoValue(P1.X, P1.Y, P2.X, P2.Y)
                    Checkx = Marume.funMarume(Checkx, 0.001, 0)
                    Checkx = Checkx * 1000.0#
                    DrawSunpo(Q1.X, Q1.Y, Q2.X, Q2.Y, "", Checkx, 1, SignP, e, Num, TanukiCount, Sign, 2, QK1.X, QK1.Y, QK2.X, QK2.Y, 2)
                End If

                P1.X = 0
                P1.Y = 0
                P2.X = Sentan
                P2.Y = 0
                CalTool.funCal_cvt(P1.X, P1.Y, XZC, YZC, CosXY, SenXY, z_scl, YZI_S, YZI_N, Q1.X, Q1.Y)
                CalTool.funCal_cvt(P2.X, P2.Y, XZC, YZC, CosXY, SenXY, z_scl, YZI_S, YZI_N, Q2.X, Q2.Y)
                Checkx = GetSunpoValue(P1.X, P1.Y, P2.X, P2.Y)
                Checkx = Marume.funMarume(Checkx, 0.001, 0)
                Checkx = Checkx * 1000.0#

                DrawSunpo(Q1.X, Q1.Y, Q2.X, Q2.Y, "", Checkx, 0, SignP, e, Num, 0, 0, 2, 0, 0, 0, 0, 0)

            End If

            ' SignP moves by 2 after this group whichever parts were drawn.
            SignP = SignP + 2

        End If

        ' KK is the outer distance on the side-0 side: YY for types 1 and 4, TxtKH otherwise.
        If Not (GetKtype() = 1 Or GetKtype() = 4) Then
            KK = Marume.funMarume(Val(TxtKH.Text), 0.001, 0)
        Else
            KK = Marume.funMarume(Val(TxtYH.Text), 0.001, 0)
        End If

        ' Chain along the side-0 foot line for types 1 and 4 with a slit band: from 0 through the
        ' foot parts to Slitkh, the band width SlitH, then the rest to KK. Sentan 0.3, Hanti 0.05,
        ' Slitkh 0.5, SlitH 0.2 and KK 1.2 give 300, 50, 150, 200 and 500, summing to 1200.
        If (GetKtype() = 1 Or GetKtype() = 4) And SlitH > 0.0001 Then
            TanukiCount = 1
            Sign = 0

            Sentan = GetFuSentan(0)
            Tukene = GetFuTukene(0)
            Hanti = GetFuHanti(0)


            If GetFuType(0) >= 0 Then

                P1.X = 0
                P1.Y = KihonPF3.Y
                P2.X = Sentan
                P2.Y = KihonPF3.Y

                CalTool.funCal_cvt(P1.X, P1.Y, XZC, YZC, CosXY, SenXY, z_scl, YZI_S, YZI_N, Q1.X, Q1.Y)
                CalTool.funCal_cvt(P2.X, P2.Y, XZC, YZC, CosXY, SenXY, z_scl, YZI_S, YZI_N, Q2.X, Q2.Y)
                Checkx = GetSunpoValue(P1.X, P1.Y, P2.X, P2.Y)
                Checkx = Marume.funMarume(Checkx, 0.001, 0)
                Checkx = Checkx * 1000.0#
                DrawSunpo(Q1.X, Q1.Y, Q2.X, Q2.Y, "", Checkx, 0, SignS, e, Num, TanukiCount, 0, 2, 0, 0, 0, 0, 0)

                If (GetFuType(0) = 0) Then  '当て身

                    P1.X = Sentan
                    P1.Y = KihonPF3.Y
                    P2.X = Sentan + Hanti
                    P2.Y = KihonPF3.Y
                    P1K.X = Sentan
                    P1K.Y = KihonP3.Y
                    P2K.X = Sentan + Hanti
                    P2K.Y = KihonP3.Y

                    CalTool.funCal_cvt(P1.X, P1.Y, XZC, YZC, CosXY, SenXY, z_scl, YZI_S, YZI_N, Q1.X, Q1.Y)
                    CalTool.funCal_cvt(P2.X, P2.Y, XZC, YZC, CosXY, SenXY, z_scl, YZI_S, YZI_N, Q2.X, Q2.Y)
                    CalTool.funCal_cvt(P1K.X, P1K.Y, XZC, YZC, CosXY, SenXY, z_scl, YZI_S, YZI_N, QK1.X, QK1.Y)
                    CalTool.funCal_cvt(P2K.X, P2K.Y, XZC, YZC, CosXY, SenXY, z_scl, YZI_S, YZI_N, QK2.X, QK2.Y)

                    Checkx = GetSunpoValue(P1.X, P1.Y, P2.X, P2.Y)
                    Checkx = Marume.funMarume(Checkx, 0.001, 0)
                    Checkx = Checkx * 1000.0#
                    DrawSunpo(Q1.X, Q1.Y, Q2.X, Q2.Y, "", Checkx, 1, SignS, e, Num, TanukiCount, Sign, 2, QK1.X, QK1.Y, QK2.X, QK2.Y, 2)

                    P1.X = Sentan + Hanti
                    P1.Y = KihonPF3.Y
                    P2.X = Slitkh
                    P2.Y = KihonPF3.Y
                    P1K.X = Sentan + Hanti
                    P1K.Y = KihonP3.Y
                    P2K.X = Slitkh
                    P2K.Y = KihonP3.Y

                    CalTool.funCal_cvt(P1.X, P1.Y, XZC, YZC, CosXY, SenXY, z_scl, YZI_S, YZI_N, Q1.X, Q1.Y)
                    CalTool.funCal_cvt(P2.X, P2.Y, XZC, YZC, CosXY, SenXY, z_scl, YZI_S, YZI_N, Q2.X, Q2.Y)
                    CalTool.funCal_cvt(P1K.X, P1K.Y, XZC, YZC, CosXY, SenXY, z_scl, YZI_S, YZI_N, QK1.X, QK1.Y)
                    CalTool.funCal_cvt(P2K.X, P2K.Y, XZC, YZC, CosXY, SenXY, z_scl, YZI_S, YZI_N, QK2.X, QK2.Y)

                    Checkx = GetSunpoValue(P1.X, P1.Y, P2.X, P2.Y)
                    Checkx = Marume.funMarume(Checkx, 0.001, 0)
                    Checkx = Checkx * 1000.0#
                    DrawSunpo(Q1.X, Q1.Y, Q2.X, Q2.Y, "", Checkx, 0, SignS, e, Num, TanukiCount, Sign, 2, QK1.X, QK1.Y, QK2.X, QK2.Y, 2)

                Else
                    P1.X = Sentan
                    P1.Y = KihonPF3.Y
                    P2.X = Tukene
                    P2.Y = KihonPF3.Y
                    P1K.X = Sentan
                    P1K.Y = KihonP3.Y
                    P2K.X = Tukene
                    P2K.Y = KihonP3.Y

                    CalTool.funCal_cvt(P1.X, P1.Y, XZC, YZC, CosXY, SenXY, z_scl, YZI_S, YZI_N, Q1.X, Q1.Y)
                    CalTool.funCal_cvt(P2.X, P2.Y, XZC, YZC, CosXY, SenXY, z_scl, YZI_S, YZI_N, Q2.X, Q2.Y)
                    CalTool.funCal_cvt(P1K.X, P1K.Y, XZC, YZC, CosXY, SenXY, z_scl, YZI_S, YZI_N, QK1.X, QK1.Y)
                    CalTool.funCal_cvt(P2K.X, P2K.Y, XZC, YZC, CosXY, SenXY, z_scl, YZI_S, YZI_N, QK2.X, QK2.Y)

                    Checkx = GetSunpoValue(P1.X, P1.Y, P2.X, P2.Y)
                    Checkx = Marume.funMarume(Checkx, 0.001, 0)
                    Checkx = Checkx * 1000.0#
                    DrawSunpo(Q1.X, Q1.Y, Q2.X, Q2.Y, "", Checkx, 1, SignS, e, Num, TanukiCount, Sign, 2, QK1.X, QK1.Y, QK2.X, QK2.Y, 1)

                    P1.X = Tukene
                    P1.Y = KihonPF3.Y
                    P2.X = Slitkh
                    P2.Y = KihonPF3.Y
                    P1K.X = Tukene
                    P1K.Y = KihonP3.Y
                    P2K.X = Slitkh
                    P2K.Y = KihonP3.Y

                    CalTool.funCal_cvt(P1.X, P1.Y, XZC, YZC, CosXY, SenXY, z_scl, YZI_S, YZI_N, Q1.X, Q1.Y)
                    CalTool.funCal_cvt(P2.X, P2.Y, XZC, YZC, CosXY, SenXY, z_scl, YZI_S, YZI_N, Q2.X, Q2.Y)
                    CalTool.funCal_cvt(P1K.X, P1K.Y, XZC, YZC, CosXY, SenXY, z_scl, YZI_S, YZI_N, QK1.X, QK1.Y)
                    CalTool.funCal_cvt(P2K.X, P2K.Y, XZC, YZC, CosXY, SenXY, z_scl, YZI_S, YZI_N, QK2.X, QK2.Y)

                    Checkx = GetSunpoValue(P1.X, P1.Y, P2.X, P2.Y)
                    Checkx = Marume.funMarume(Checkx, 0.001, 0)
                    Checkx = Checkx * 1000.0#
                    DrawSunpo(Q1.X, Q1.Y, Q2.X, Q2.Y, "", Checkx, 0, SignS, e, Num, TanukiCount, Sign, 2, QK1.X, QK1.Y, QK2.X, QK2.Y, 3)

                End If

                P1.X = Slitkh
                P1.Y = KihonPF3.Y
                P2.X = Slitkh + SlitH
                P2.Y = KihonPF3.Y
                P1K.X = Slitkh
                P1K.Y = KihonP3.Y
                P2K.X = Slitkh + SlitH
                P2K.Y = KihonP3.Y

                CalTool.funCal_cvt(P1.X, P1.Y, XZC, YZC, CosXY, SenXY, z_scl, YZI_S, YZI_N, Q1.X, Q1.Y)
                CalTool.funCal_cvt(P2.X, P2.Y, XZC, YZC, CosXY, SenXY, z_scl, YZI_S, YZI_N, Q2.X, Q2.Y)
                CalTool.funCal_cvt(P1K.X, P1K.Y, XZC, YZC, CosXY, SenXY, z_scl, YZI_S, YZI_N, QK1.X, QK1.Y)
                CalTool.funCal_cvt(P2K.X, P2K.Y, XZC, YZC, CosXY, SenXY, z_scl, YZI_S, YZI_N, QK2.X, QK2.Y)

                Checkx = GetSunpoValue(P1.X, P1.Y, P2.X, P2.Y)
                Checkx = Marume.funMarume(Checkx, 0.001, 0)
                Checkx = Checkx * 1000.0#
                DrawSunpo(Q1.X, Q1.Y, Q2.X, Q2.Y, "", Checkx, 0, SignS, e, Num, TanukiCount, Sign, 2, QK1.X, QK1.Y, QK2.X, QK2.Y, 3)

                P1.X = Slitkh + SlitH
                P1.Y = KihonPF3.Y
                P2.X = KK
                P2.Y = KihonPF3.Y
                P1K.X = Slitkh + SlitH
                P1K.Y = KihonP3.Y
                P2K.X = KK
                P2K.Y = KihonP3.Y

                CalTool.funCal_cvt(P1.X, P1.Y, XZC, YZC, CosXY, SenXY, z_scl, YZI_S, YZI_N, Q1.X, Q1.Y)
                CalTool.funCal_cvt(P2.X, P2.Y, XZC, YZC, CosXY, SenXY, z_scl, YZI_S, YZI_N, Q2.X, Q2.Y)
                CalTool.funCal_cvt(P1K.X, P1K.Y, XZC, YZC, CosXY, SenXY, z_scl, YZI_S, YZI_N, QK1.X, QK1.Y)
                CalTool.funCal_cvt(P2K.X, P2K.Y, XZC, YZC, CosXY, SenXY, z_scl, YZI_S, YZI_N, QK2.X, QK2.Y)

                Checkx = GetSunpoValue(P1.X, P1.Y, P2.X, P2.Y)
                Checkx = Marume.funMarume(Checkx, 0.001, 0)
                Checkx = Checkx * 1000.0#
                DrawSunpo(Q1.X, Q1.Y, Q2.X, Q2.Y, "", Checkx, 0, SignS, e, Num, TanukiCount, Sign, 2, QK1.X, QK1.Y, QK2.X, QK2.Y, 3)

            Else
                ' No side-0 foot: three parts only, 0 to Slitkh, the band, and the band's far side
                ' to KK.
                P1.X = 0
                P1.Y = KihonPF3.Y
                P2.X = Slitkh
                P2.Y = KihonPF3.Y

                CalTool.funCal_cvt(P1.X, P1.Y, XZC, YZC, CosXY, SenXY, z_scl, YZI_S, YZI_N, Q1.X, Q1.Y)
                CalTool.funCal_cvt(P2.X, P2.Y, XZC, YZC, CosXY, SenXY, z_scl, YZI_S, YZI_N, Q2.X, Q2.Y)
                Checkx = GetSunpoValue(P1.X, P1.Y, P2.X, P2.Y)
                Checkx = Marume.funMarume(Checkx, 0.001, 0)
                Checkx = Checkx * 1000.0#
                DrawSunpo(Q1.X, Q1.Y, Q2.X, Q2.Y, "", Checkx, 0, SignS, e, Num, TanukiCount, 0, 2, 0, 0, 0, 0, 0)

                P1.X = Slitkh
                P1.Y = KihonPF3.Y
                P2.X = Slitkh + SlitH
                P2.Y = KihonPF3.Y

                CalTool.funCal_cvt(P1.X, P1.Y, XZC, YZC, CosXY, SenXY, z_scl, YZI_S, YZI_N, Q1.X, Q1.Y)
                CalTool.funCal_cvt(P2.X, P2.Y, XZC, YZC, CosXY, SenXY, z_scl, YZI_S, YZI_N, Q2.X, Q2.Y)
                Checkx = GetSunpoValue(P1.X, P1.Y, P2.X, P2.Y)
                Checkx = Marume.funMarume(Checkx, 0.001, 0)
                Checkx = Checkx * 1000.0#
                DrawSunpo(Q1.X, Q1.Y, Q2.X, Q2.Y, "", Checkx, 0, SignS, e, Num, TanukiCount, 0, 2, 0, 0, 0, 0, 0)

                P1.X = Slitkh + SlitH
                P1.Y = KihonPF3.Y
                P2.X = KK
                P2.Y = KihonPF3.Y

                CalTool.funCal_cvt(P1.X, P1.Y, XZC, YZC, CosXY, SenXY, z_scl, YZI_S, YZI_N, Q1.X, Q1.Y)
                CalTool.funCal_cvt(P2.X, P2.Y, XZC, YZC, CosXY, SenXY, z_scl, YZI_S, YZI_N, Q2.X, Q2.Y)
                Checkx = GetSunpoValue(P1.X, P1.Y, P2.X, P2.Y)
                Checkx = Marume.funMarume(Checkx, 0.001, 0)
                Checkx = Checkx * 1000.0#
                DrawSunpo(Q1.X, Q1.Y, Q2.X, Q2.Y, "", Checkx, 0, SignS, e, Num, TanukiCount, 0, 2, 0, 0, 0, 0, 0)
            End If

            ' SignS advances only here, so the type 2 chain below, which never runs together with
            ' this one, still uses 0.
            SignS = SignS + 1
        End If ' end spc side

        ' Type 2 chain along the side-0 foot line, ending at KK - VMae, then the front step VMae
        ' with reference points at KihonP3.Y - HMae. Sentan 0.3, Hanti 0.05, KK 1.0 and VMae 0.2
        ' give 300, 50, 450 and 200.
        If GetKtype() = 2 Then   '跳ねだしならば 2.2.6
            TanukiCount = 1     '跳ねだし部には適用しない 2.2.6
            Sign = 0
            Sentan = GetFuSentan(0)
            Tukene = GetFuTukene(0)
            Hanti = GetFuHanti(0)


            If GetFuType(0) >= 0 Then
                P1.X = 0
                P1.Y = KihonPF3.Y
                P2.X = Sentan
                P2.Y = KihonPF3.Y

                CalTool.funCal_cvt(P1.X, P1.Y, XZC, YZC, CosXY, SenXY, z_scl, YZI_S, YZI_N, Q1.X, Q1.Y)
                CalTool.funCal_cvt(P2.X, P2.Y, XZC, YZC, CosXY, SenXY, z_scl, YZI_S, YZI_N, Q2.X, Q2.Y)
                Checkx = GetSunpoValue(P1.X, P1.Y, P2.X, P2.Y)
                Checkx = Marume.funMarume(Checkx, 0.001, 0)
                Checkx = Checkx * 1000.0#

                DrawSunpo(Q1.X, Q1.Y, Q2.X, Q2.Y, "", Checkx, 0, SignS, e, Num, TanukiCount, 0, 2, 0, 0, 0, 0, 0)
                If GetFuType(0) = 0 Then  '当て身

                    P1.X = Sentan
                    P1.Y = KihonPF3.Y
                    P2.X = Sentan + Hanti
                    P2.Y = KihonPF3.Y
                    P1K.X = Sentan
                    P1K.Y = KihonP3.Y
                    P2K.X = Sentan + Hanti
                    P2K.Y = KihonP3.Y

                    CalTool.funCal_cvt(P1.X, P1.Y, XZC, YZC, CosXY, SenXY, z_scl, YZI_S, YZI_N, Q1.X, Q1.Y)
                    CalTool.funCal_cvt(P2.X, P2.Y, XZC, YZC, CosXY, SenXY, z_scl, YZI_S, YZI_N, Q2.X, Q2.Y)
                    CalTool.funCal_cvt(P1K.X, P1K.Y, XZC, YZC, CosXY, SenXY, z_scl, YZI_S, YZI_N, QK1.X, QK1.Y)
                    CalTool.funCal_cvt(P2K.X, P2K.Y, XZC, YZC, CosXY, SenXY, z_scl, YZI_S, YZI_N, QK2.X, QK2.Y)

                    Checkx = GetSunpoValue(P1.X, P1.Y, P2.X, P2.Y)
                    Checkx = Marume.funMarume(Checkx, 0.001, 0)
                    Checkx = Checkx * 1000.0#
                    DrawSunpo(Q1.X, Q1.Y, Q2.X, Q2.Y, "", Checkx, 1, SignS, e, Num, TanukiCount, Sign, 2, QK1.X, QK1.Y, QK2.X, QK2.Y, 2)

                    P1.X = Sentan + Hanti
                    P1.Y = KihonPF3.Y
                    P2.X = KK - Keisya.VMae
                    P2.Y = KihonPF3.Y
                    P1K.X = Sentan + Hanti
                    P1K.Y = KihonP3.Y
                    P2K.X = KK - Keisya.VMae
                    P2K.Y = KihonP3.Y

                    CalTool.funCal_cvt(P1.X, P1.Y, XZC, YZC, CosXY, SenXY, z_scl, YZI_S, YZI_N, Q1.X, Q1.Y)
                    CalTool.funCal_cvt(P2.X, P2.Y, XZC, YZC, CosXY, SenXY, z_scl, YZI_S, YZI_N, Q2.X, Q2.Y)
                    CalTool.funCal_cvt(P1K.X, P1K.Y, XZC, YZC, CosXY, SenXY, z_scl, YZI_S, YZI_N, QK1.X, QK1.Y)
                    CalTool.funCal_cvt(P2K.X, P2K.Y, XZC, YZC, CosXY, SenXY, z_scl, YZI_S, YZI_N, QK2.X, QK2.Y)

                    Checkx = GetSunpoValue(P1.X, P1.Y, P2.X, P2.Y)
                    Checkx = Marume.funMarume(Checkx, 0.001, 0)
                    Checkx = Checkx * 1000.0#
                    DrawSunpo(Q1.X, Q1.Y, Q2.X, Q2.Y, "", Checkx, 0, SignS, e, Num, TanukiCount, Sign, 2, QK1.X, QK1.Y, QK2.X, QK2.Y, 2)

                Else
                    P1.X = Sentan
                    P1.Y = KihonPF3.Y
                    P2.X = Tukene
                    P2.Y = KihonPF3.Y
                    P1K.X = Sentan
                    P1K.Y = KihonP3.Y
                    P2K.X = Tukene
                    P2K.Y = KihonP3.Y

                    CalTool.funCal_cvt(P1.X, P1.Y, XZC, YZC, CosXY, SenXY, z_scl, YZI_S, YZI_N, Q1.X, Q1.Y)
                    CalTool.funCal_cvt(P2.X, P2.Y, XZC, YZC, CosXY, SenXY, z_scl, YZI_S, YZI_N, Q2.X, Q2.Y)
                    CalTool.funCal_cvt(P1K.X, P1K.Y, XZC, YZC, CosXY, SenXY, z_scl, YZI_S, YZI_N, QK1.X, QK1.Y)
                    CalTool.funCal_cvt(P2K.X, P2K.Y, XZC, YZC, CosXY, SenXY, z_scl, YZI_S, YZI_N, QK2.X, QK2.Y)

                    Checkx = GetSunpoValue(P1.X, P1.Y, P2.X, P2.Y)
                    Checkx = Marume.funMarume(Checkx, 0.001, 0)
                    Checkx = Checkx * 1000.0#
                    DrawSunpo(Q1.X, Q1.Y, Q2.X, Q2.Y, "", Checkx, 1, SignS, e, Num, TanukiCount, Sign, 2, QK1.X, QK1.Y, QK2.X, QK2.Y, 1)

                    P1.X = Tukene
                    P1.Y = KihonPF3.Y
                    P2.X = KK - Keisya.VMae
                    P2.Y = KihonPF3.Y
                    P1K.X = Tukene
                    P1K.Y = KihonP3.Y
                    P2K.X = KK - Keisya.VMae
                    P2K.Y = KihonP3.Y

                    CalTool.funCal_cvt(P1.X, P1.Y, XZC, YZC, CosXY, SenXY, z_scl, YZI_S, YZI_N, Q1.X, Q1.Y)
                    CalTool.funCal_cvt(P2.X, P2.Y, XZC, YZC, CosXY, SenXY, z_scl, YZI_S, YZI_N, Q2.X, Q2.Y)
                    CalTool.funCal_cvt(P1K.X, P1K.Y, XZC, YZC, CosXY, SenXY, z_scl, YZI_S, YZI_N, QK1.X, QK1.Y)
                    CalTool.funCal_cvt(P2K.X, P2K.Y, XZC, YZC, CosXY, SenXY, z_scl, YZI_S, YZI_N, QK2.X, QK2.Y)

                    Checkx = GetSunpoValue(P1.X, P1.Y, P2.X, P2.Y)
                    Checkx = Marume.funMarume(Checkx, 0.001, 0)
                    Checkx = Checkx * 1000.0#
                    DrawSunpo(Q1.X, Q1.Y, Q2.X, Q2.Y, "", Checkx, 0, SignS, e, Num, TanukiCount, Sign, 2, QK1.X, QK1.Y, QK2.X, QK2.Y, 3)
                End If

            Else
                P1.X = 0
                P1.Y = KihonPF3.Y
                P2.X = KK - Keisya.VMae
                P2.Y = KihonPF3.Y

                CalTool.funCal_cvt(P1.X, P1.Y, XZC, YZC, CosXY, SenXY, z_scl, YZI_S, YZI_N, Q1.X, Q1.Y)
                CalTool.funCal_cvt(P2.X, P2.Y, XZC, YZC, CosXY, SenXY, z_scl, YZI_S, YZI_N, Q2.X, Q2.Y)
                Checkx = GetSunpoValue(P1.X, P1.Y, P2.X, P2.Y)
                Checkx = Marume.funMarume(Checkx, 0.001, 0)
                Checkx = Checkx * 1000.0#
                DrawSunpo(Q1.X, Q1.Y, Q2.X, Q2.Y, "", Checkx, 0, SignS, e, Num, TanukiCount, 0, 2, 0, 0, 0, 0, 0)
            End If
            ' The front step from KK - VMae to KK, closing the chain at KK.
            P1.X = KK - Keisya.VMae
            P1.Y = KihonPF3.Y
            P2.X = KK
            P2.Y = KihonPF3.Y
            P1K.X = KK - Keisya.VMae
            P1K.Y = KihonP3.Y - Keisya.HMae
            P2K.X = KK
            P2K.Y = KihonP3.Y - Keisya.HMae
            CalTool.funCal_cvt(P1.X, P1.Y, XZC, YZC, CosXY, SenXY, z_scl, YZI_S, YZI_N, Q1.X, Q1.Y)
            CalTool.funCal_cvt(P2.X, P2.Y, XZC, YZC, CosXY, SenXY, z_scl, YZI_S, YZI_N, Q2.X, Q2.Y)
            CalTool.funCal_cvt(P1K.X, P1K.Y, XZC, YZC, CosXY, SenXY, z_scl, YZI_S, YZI_N, QK1.X, QK1.Y)
            CalTool.funCal_cvt(P2K.X, P2K.Y, XZC, YZC, CosXY, SenXY, z_scl, YZI_S, YZI_N, QK2.X, QK2.Y)

            Checkx = GetSunpoValue(P1.X, P1.Y, P2.X, P2.Y)
            Checkx = Marume.funMarume(Checkx, 0.001, 0)
            Checkx = Checkx * 1000.0#
            DrawSunpo(Q1.X, Q1.Y, Q2.X, Q2.Y, "", Checkx, 0, SignS, e, Num, TanukiCount, Sign, 2, QK1.X, QK1.Y, QK2.X, QK2.Y, 2)
        End If

        '第一径間左上ベース
        TanukiCount = 0
        ' Vertical chain at X = KihonP1.X - MM: from KihonP1.Y to the first row, then each row's
        ' height and the gap to the next row, then the last row to KihonP3.Y. With two rows that
        ' is five values: edge to row 0, row 0, gap, row 1, row 1 to the other edge.
        Sign = Num
        P1.X = KihonP1.X - MM
        P1.Y = GetKaku(0, 1, 0)
        P2.X = KihonP1.X - MM
        P2.Y = KihonP1.Y

        CalTool.funCal_cvt(P1.X, P1.Y, XZC, YZC, CosXY, SenXY, z_scl, YZI_S, YZI_N, Q1.X, Q1.Y)
        CalTool.funCal_cvt(P2.X, P2.Y, XZC, YZC, CosXY, SenXY, z_scl, YZI_S, YZI_N, Q2.X, Q2.Y)
        Checkx = GetSunpoValue(P1.X, P1.Y, P2.X, P2.Y)
        Checkx = Marume.funMarume(Checkx, 0.001, 0)
        Checkx = Checkx * 1000.0#

        DrawSunpo(Q1.X, Q1.Y, Q2.X, Q2.Y, "", Checkx, 0, SignG, e, Num, 0, 0, 2, 0, 0, 0, 0, 0)

        For i = 0 To GetRNumA() - 1
            P1.X = KihonP1.X - MM
            P1.Y = GetKaku(i, 0, 0)
            P2.X = KihonP1.X - MM
            P2.Y = GetKaku(i, 1, 0)

            CalTool.funCal_cvt(P1.X, P1.Y, XZC, YZC, CosXY, SenXY, z_scl, YZI_S, YZI_N, Q1.X, Q1.Y)
            CalTool.funCal_cvt(P2.X, P2.Y, XZC, YZC, CosXY, SenXY, z_scl, YZI_S, YZI_N, Q2.X, Q2.Y)
            Checkx = GetSunpoValue(P1.X, P1.Y, P2.X, P2.Y)
            Checkx = Marume.funMarume(Checkx, 0.001, 0)
            Checkx = Checkx * 1000.0#

            DrawSunpo(Q1.X, Q1.Y, Q2.X, Q2.Y, "", Checkx, 0, SignG, e, Num, 0, 0, 2, 0, 0, 0, 0, 0)

            ' The gap is measured from the next row's GetKaku(i + 1, 1, 0) to this row's
            ' GetKaku(i, 0, 0), and is skipped after the last row.
            If i < GetRNumA() - 1 Then
                P1.X = KihonP1.X - MM
                P1.Y = GetKaku(i + 1, 1, 0)
                P2.X = KihonP1.X - MM
                P2.Y = GetKaku(i, 0, 0)

                CalTool.funCal_cvt(P1.X, P1.Y, XZC, YZC, CosXY, SenXY, z_scl, YZI_S, YZI_N, Q1.X, Q1.Y)
                CalTool.funCal_cvt(P2.X, P2.Y, XZC, YZC, CosXY, SenXY, z_scl, YZI_S, YZI_N, Q2.X, Q2.Y)
                Checkx = GetSunpoValue(P1.X, P1.Y, P2.X, P2.Y)
                Checkx = Marume.funMarume(Checkx, 0.001, 0)
                Checkx = Checkx * 1000.0#

                DrawSunpo(Q1.X, Q1.Y, Q2.X, Q2.Y, "", Checkx, 0, SignG, e, Num, 0, 0, 2, 0, 0, 0, 0, 0)
            End If
            'ゲタ A の左
        Next i

        '隅げた左下
        P1.X = KihonP3.X - MM
        ' Last part of the chain, from KihonP3.Y to the last row's GetKaku(n - 1, 0, 0).
        P1.Y = KihonP3.Y
        P2.X = KihonP3.X - MM
        P2.Y = GetKaku(GetRNumA() - 1, 0, 0)

        CalTool.funCal_cvt(P1.X, P1.Y, XZC, YZC, CosXY, SenXY, z_scl, YZI_S, YZI_N, Q1.X, Q1.Y)
        CalTool.funCal_cvt(P2.X, P2.Y, XZC, YZC, CosXY, SenXY, z_scl, YZI_S, YZI_N, Q2.X, Q2.Y)
        Checkx = GetSunpoValue(P1.X, P1.Y, P2.X, P2.Y)
        Checkx = Marume.funMarume(Checkx, 0.001, 0)
        Checkx = Checkx * 1000.0#
        DrawSunpo(Q1.X, Q1.Y, Q2.X, Q2.Y, "", Checkx, 0, SignG, e, Num, 0, 0, 2, 0, 0, 0, 0, 0)

        ' SignG advances once the chain is complete.
        SignG = SignG + 1


        ' KK back to TxtKH for the outer-edge vertical chain and the overall width.
        KK = Marume.funMarume(Val(TxtKH.Text), 0.001, 0)

        '跳ね出し
        If GetKtype() = 2 Then
            ' Type 2 outer vertical chain at X = KK: the front height HMae, with reference points
            ' at KK - VMae, then from KihonP3.Y - HMae to KihonP1.Y. HMae 0.2 gives 200.
            TanukiCount = 1
            Sign = 0

            P1.X = KK
            P1.Y = KihonP3.Y
            P2.X = KK
            P2.Y = KihonP3.Y - Keisya.HMae
            P1K.X = KK - Keisya.VMae
            P1K.Y = KihonP3.Y
            P2K.X = KK - Keisya.VMae
            P2K.Y = KihonP3.Y - Keisya.HMae

            CalTool.funCal_cvt(P1.X, P1.Y, XZC, YZC, CosXY, SenXY, z_scl, YZI_S, YZI_N, Q1.X, Q1.Y)
            CalTool.funCal_cvt(P2.X, P2.Y, XZC, YZC, CosXY, SenXY, z_scl, YZI_S, YZI_N, Q2.X, Q2.Y)
            CalTool.funCal_cvt(P1K.X, P1K.Y, XZC, YZC, CosXY, SenXY, z_scl, YZI_S, YZI_N, QK1.X, QK1.Y)
            CalTool.funCal_cvt(P2K.X, P2K.Y, XZC, YZC, CosXY, SenXY, z_scl, YZI_S, YZI_N, QK2.X, QK2.Y)
            Checkx = GetSunpoValue(P1.X, P1.Y, P2.X, P2.Y)
            Checkx = Marume.funMarume(Checkx, 0.001, 0)
            Checkx = Checkx * 1000.0#

            DrawSunpo(Q1.X, Q1.Y, Q2.X, Q2.Y, "", Checkx, 0, SignT, e, Num, TanukiCount, Sign, 2, QK1.X, QK1.Y, QK2.X, QK2.Y, 1)

            P1.X = KK
            P1.Y = KihonP3.Y - Keisya.HMae
            P2.X = KK
            P2.Y = KihonP1.Y

            CalTool.funCal_cvt(P1.X, P1.Y, XZC, YZC, CosXY, SenXY, z_scl, YZI_S, YZI_N, Q1.X, Q1.Y)
            CalTool.funCal_cvt(P2.X, P2.Y, XZC, YZC, CosXY, SenXY, z_scl, YZI_S, YZI_N, Q2.X, Q2.Y)
            Checkx = GetSunpoValue(P1.X, P1.Y, P2.X, P2.Y)
            Checkx = Marume.funMarume(Checkx, 0.001, 0)
            Checkx = Checkx * 1000.0#
            DrawSunpo(Q1.X, Q1.Y, Q2.X, Q2.Y, "", Checkx, 0, SignT, e, Num, TanukiCount, 0, 2, 0, 0, 0, 0, 0)
            SignT = SignT + 1
        Else
            ' Types 1 and 4 with GetRNum1() of 2 or more: vertical chain at X = YY through the
            ' slits, from KihonP3.Y to the first slit, then each slit height B(i) and, from the
            ' second slit on, the gap to the previous slit. BSoutai 0.1 and 0.5 with B 0.2 and 0.2
            ' give 100, 200, 200 and 200.
            If (GetKtype() = 1 Or GetKtype() = 4) And GetRNum1() >= 2 Then
                TanukiCount = 1
                P1.X = YY
                P1.Y = KihonP3.Y
                P2.X = YY
                P2.Y = KihonP3.Y - SlitPar_K.BSoutai(0)
                CalTool.funCal_cvt(P1.X, P1.Y, XZC, YZC, CosXY, SenXY, z_scl, YZI_S, YZI_N, Q1.X, Q1.Y)
                CalTool.funCal_cvt(P2.X, P2.Y, XZC, YZC, CosXY, SenXY, z_scl, YZI_S, YZI_N, Q2.X, Q2.Y)
                Checkx = GetSunpoValue(P1.X, P1.Y, P2.X, P2.Y)
                Checkx = Marume.funMarume(Checkx, 0.001, 0)
                Checkx = Checkx * 1000.0#
                DrawSunpo(Q1.X, Q1.Y, Q2.X, Q2.Y, "", Checkx, 0, SignT, e, Num, TanukiCount, 0, 2, 0, 0, 0, 0, 0)

                For i = 0 To SlitPar_K.N - 1
                    P1.X = YY
                    P1.Y = KihonP3.Y - SlitPar_K.BSoutai(i)
                    P2.X = YY
                    P2.Y = KihonP3.Y - SlitPar_K.BSoutai(i) - SlitPar_K.B(i)
                    CalTool.funCal_cvt(P1.X, P1.Y, XZC, YZC, CosXY, SenXY, z_scl, YZI_S, YZI_N, Q1.X, Q1.Y)
                    CalTool.funCal_cvt(P2.X, P2.Y, XZC, YZC, CosXY, SenXY, z_scl, YZI_S, YZI_N, Q2.X, Q2.Y)
                    Checkx = GetSunpoValue(P1.X, P1.Y, P2.X, P2.Y)
                    Checkx = Marume.funMarume(Checkx, 0.001, 0)
                    Checkx = Checkx * 1000.0#
                    DrawSunpo(Q1.X, Q1.Y, Q2.X, Q2.Y, "", Checkx, 0, SignT, e, Num, TanukiCount, 0, 2, 0, 0, 0, 0, 0)

                    ' The gap runs from the previous slit's far side, BSoutai(i - 1) + B(i - 1),
                    ' to this slit's start BSoutai(i).
                    If i >= 1 Then
                        P1.X = YY
                        P1.Y = KihonP3.Y - SlitPar_K.BSoutai(i - 1) - SlitPar_K.B(i - 1)
                        P2.X = YY
                        P2.Y = KihonP3.Y - SlitPar_K.BSoutai(i)

                        CalTool.funCal_cvt(P1.X, P1.Y, XZC, YZC, CosXY, SenXY, z_scl, YZI_S, YZI_N, Q1.X, Q1.Y)
                        CalTool.funCal_cvt(P2.X, P2.Y, XZC, YZC, CosXY, SenXY, z_scl, YZI_S, YZI_N, Q2.X, Q2.Y)
                        Checkx = GetSunpoValue(P1.X, P1.Y, P2.X, P2.Y)
                        Checkx = Marume.funMarume(Checkx, 0.001, 0)
                        Checkx = Checkx * 1000.0#
                        DrawSunpo(Q1.X, Q1.Y, Q2.X, Q2.Y, "", Checkx, 1, SignT, e, Num, TanukiCount, 0, 2, 0, 0, 0, 0, 0)

                    End If
                Next i
                SignT = SignT + 1
            End If
        End If
        TanukiCount = 0
        Sign = Num
        ' MM span from -MM to 0 at Y 0, only when MM exceeds 0.0001.
        If MM > 0.0001 Then
            P1.X = -MM
            P1.Y = 0
            P2.X = 0
            P2.Y = 0

            CalTool.funCal_cvt(P1.X, P1.Y, XZC, YZC, CosXY, SenXY, z_scl, YZI_S, YZI_N, Q1.X, Q1.Y)
            CalTool.funCal_cvt(P2.X, P2.Y, XZC, YZC, CosXY, SenXY, z_scl, YZI_S, YZI_N, Q2.X, Q2.Y)
            Checkx = GetSunpoValue(P1.X, P1.Y, P2.X, P2.Y)
            Checkx = Marume.funMarume(Checkx, 0.001, 0)
            Checkx = Checkx * 1000.0#
            DrawSunpo(Q1.X, Q1.Y, Q2.X, Q2.Y, "", Checkx, 0, SignP, e, Num, 0, 0, 2, 0, 0, 0, 0, 0)

        End If

        ' Overall width from 0 to the larger of KK and YY. With exactly -1 for side 1 it is drawn
        ' alone; any other value adds reference points on KihonP1.Y. SignP advances in both cases.
        If GetFuType(1) = -1 Then
            P1.X = 0
            P1.Y = 0
            P2.X = System.Math.Max(KK, YY)
            P2.Y = 0

            CalTool.funCal_cvt(P1.X, P1.Y, XZC, YZC, CosXY, SenXY, z_scl, YZI_S, YZI_N, Q1.X, Q1.Y)
            CalTool.funCal_cvt(P2.X, P2.Y, XZC, YZC, CosXY, SenXY, z_scl, YZI_S, YZI_N, Q2.X, Q2.Y)
            Checkx = GetSunpoValue(P1.X, P1.Y, P2.X, P2.Y)
            Checkx = Marume.funMarume(Checkx, 0.001, 0)
            Checkx = Checkx * 1000.0#

            DrawSunpo(Q1.X, Q1.Y, Q2.X, Q2.Y, "", Checkx, 0, SignP, e, Num, 0, 0, 2, 0, 0, 0, 0, 0)
            SignP = SignP + 1
        Else

            P1.X = 0
            P1.Y = 0
            P2.X = System.Math.Max(KK, YY)
            P2.Y = 0
            P1K.X = 0
            P1K.Y = KihonP1.Y
            P2K.X = System.Math.Max(KK, YY)
            P2K.Y = KihonP1.Y
            CalTool.funCal_cvt(P1.X, P1.Y, XZC, YZC, CosXY, SenXY, z_scl, YZI_S, YZI_N, Q1.X, Q1.Y)
            CalTool.funCal_cvt(P2.X, P2.Y, XZC, YZC, CosXY, SenXY, z_scl, YZI_S, YZI_N, Q2.X, Q2.Y)
            CalTool.funCal_cvt(P1K.X, P1K.Y, XZC, YZC, CosXY, SenXY, z_scl, YZI_S, YZI_N, QK1.X, QK1.Y)
            CalTool.funCal_cvt(P2K.X, P2K.Y, XZC, YZC, CosXY, SenXY, z_scl, YZI_S, YZI_N, QK2.X, QK2.Y)
            Checkx = GetSunpoValue(P1.X, P1.Y, P2.X, P2.Y)
            Checkx = Marume.funMarume(Checkx, 0.001, 0)
            Checkx = Checkx * 1000.0#
            DrawSunpo(Q1.X, Q1.Y, Q2.X, Q2.Y, "", Checkx, 0, SignP, e, Num, TanukiCount, Sign, 2, QK1.X, QK1.Y, QK2.X, QK2.Y, 2)
            SignP = SignP + 1

        End If

        'FEET

        If GetFuType(0) >= 0 Or GetFuType(1) >= 0 Then
            ' Chain of foot heights on the left: the side-1 foot height when that foot exists, the
            ' body height from KihonP3.Y to KihonP1.Y, and the side-0 foot height when that foot
            ' exists. Skipped when neither foot exists.
            TanukiCount = 0
            Sign = 0

            If GetFuType(1) >= 0 Then
                P1.X = KihonP1.X - MM
                P1.Y = KihonP1.Y
                P2.X = KihonPF1.X - MM
                P2.Y = KihonPF1.Y

                CalTool.funCal_cvt(P1.X, P1.Y, XZC, YZC, CosXY, SenXY, z_scl, YZI_S, YZI_N, Q1.X, Q1.Y)
                CalTool.funCal_cvt(P2.X, P2.Y, XZC, YZC, CosXY, SenXY, z_scl, YZI_S, YZI_N, Q2.X, Q2.Y)
                Checkx = GetSunpoValue(P1.X, P1.Y, P2.X, P2.Y)
                Checkx = Marume.funMarume(Checkx, 0.001, 0)
                Checkx = Checkx * 1000.0#
                DrawSunpo(Q1.X, Q1.Y, Q2.X, Q2.Y, "", Checkx, 0, SignG, e, Num, 0, 0, 2, 0, 0, 0, 0, 0)
            End If

            P1.X = KihonP3.X - MM
            P1.Y = KihonP3.Y
            P2.X = KihonP1.X - MM
            P2.Y = KihonP1.Y

            CalTool.funCal_cvt(P1.X, P1.Y, XZC, YZC, CosXY, SenXY, z_scl, YZI_S, YZI_N, Q1.X, Q1.Y)
            CalTool.funCal_cvt(P2.X, P2.Y, XZC, YZC, CosXY, SenXY, z_scl, YZI_S, YZI_N, Q2.X, Q2.Y)
            Checkx = GetSunpoValue(P1.X, P1.Y, P2.X, P2.Y)
            Checkx = Marume.funMarume(Checkx, 0.001, 0)
            Checkx = Checkx * 1000.0#
            DrawSunpo(Q1.X, Q1.Y, Q2.X, Q2.Y, "", Checkx, 0, SignG, e, Num, 0, 0, 2, 0, 0, 0, 0, 0)

            If GetFuType(0) >= 0 Then
                P1.X = KihonPF3.X - MM
                P1.Y = KihonPF3.Y
                P2.X = KihonP3.X - MM
                P2.Y = KihonP3.Y

                CalTool.funCal_cvt(P1.X, P1.Y, XZC, YZC, CosXY, SenXY, z_scl, YZI_S, YZI_N, Q1.X, Q1.Y)
                CalTool.funCal_cvt(P2.X, P2.Y, XZC, YZC, CosXY, SenXY, z_scl, YZI_S, YZI_N, Q2.X, Q2.Y)
                Checkx = GetSunpoValue(P1.X, P1.Y, P2.X, P2.Y)
                Checkx = Marume.funMarume(Checkx, 0.001, 0)
                Checkx = Checkx * 1000.0#
                DrawSunpo(Q1.X, Q1.Y, Q2.X, Q2.Y, "", Checkx, 0, SignG, e, Num, 0, 0, 2, 0, 0, 0, 0, 0)
            End If
            SignG = SignG + 1
        End If

        TanukiCount = 0
        Sign = 0

        'フート位置
        P1.X = KihonPF3.X - MM
        ' Overall height from KihonPF3.Y to KihonPF1.Y, drawn on every paint in the row SignG has
        ' reached.
        P1.Y = KihonPF3.Y
        P2.X = KihonPF1.X - MM
        P2.Y = KihonPF1.Y

        CalTool.funCal_cvt(P1.X, P1.Y, XZC, YZC, CosXY, SenXY, z_scl, YZI_S, YZI_N, Q1.X, Q1.Y)
        CalTool.funCal_cvt(P2.X, P2.Y, XZC, YZC, CosXY, SenXY, z_scl, YZI_S, YZI_N, Q2.X, Q2.Y)
        Checkx = GetSunpoValue(P1.X, P1.Y, P2.X, P2.Y)
        Checkx = Marume.funMarume(Checkx, 0.001, 0)
        Checkx = Checkx * 1000.0#

        DrawSunpo(Q1.X, Q1.Y, Q2.X, Q2.Y, "", Checkx, 0, SignG, e, Num, 0, 0, 2, 0, 0, 0, 0, 0)

        ' Labels below are drawn in aqua; taniK and unitK are passed unchanged to every FormatFY
        ' call.
        MojiColor = System.Drawing.Color.Aqua
        Dim taniK As String
        taniK = ","

        Dim unitK As Integer
        '数字に単位付加 0:しない 1:する
        unitK = 1

        ' Arrow across the band Atu.Hanti on row 0, placed at the row's mid-height (average of
        ' GetKaku(0, 0, 0) and GetKaku(0, 1, 0)); its label is Hanti × 1000, so 0.05 gives 50.
        P1.X = Atu.Tei
        P1.Y = (GetKaku(0, 0, 0) + GetKaku(0, 1, 0)) / 2.0#

        P2.X = Atu.Tei + Atu.Hanti
        P2.Y = (GetKaku(0, 0, 0) + GetKaku(0, 1, 0)) / 2.0#
        CalTool.funCal_cvt(P1.X, P1.Y, XZC, YZC, CosXY, SenXY, z_scl, YZI_S, YZI_N, Q1.X, Q1.Y)
        CalTool.funCal_cvt(P2.X, P2.Y, XZC, YZC, CosXY, SenXY, z_scl, YZI_S, YZI_N, Q2.X, Q2.Y)
        ' DrawYa is handed the screen points swapped, Y before X, like DrawLine.
        DrawYa(Q1.Y, Q1.X, Q2.Y, Q2.X, "", -9999999.0#, 0, MojiColor, e, TanukiCount, 0, 3)

        T1 = FormatFY(Atu.Hanti * 1000.0#, 0, 0, 0, 0, 0, 0, unitK, taniK)
        Dim DanK2 As System.Drawing.SolidBrush = New System.Drawing.SolidBrush(System.Drawing.Color.Aqua)
        LenB(T1)
        Dim MojiSize_ As Integer = 11
        Dim MojiFont As System.Drawing.Font = New System.Drawing.Font("ＭＳ ゴシック", MojiSize_)
        '文字列描画に必要なサイズを調べる
        Dim sizeDrawString As SizeF = e.Graphics.MeasureString(T1, MojiFont)
        Dim Lth As Double = sizeDrawString.Width
        ' Label angle from the arrow's screen points. An angle strictly between 89 and 91 degrees
        ' is turned by 180, so 90 becomes 270 and near-vertical labels read the other way; the
        ' empty branches leave every other angle as it is.
        Theta = Getθ(Q1.Y, Q1.X, Q2.Y, Q2.X)
        If Theta < 1.0# Then
        ElseIf Theta > 89.0# And Theta < 91 Then
            Theta = Theta + 180
        Else
        End If
        ' Text anchor at the arrow's far end, Tei + Hanti, converted like the outline points.
        P1.X = P1.X + Atu.Hanti
        P1.Y = P1.Y
        CalTool.funCal_cvt(P1.X, P1.Y, XZC, YZC, CosXY, SenXY, z_scl, YZI_S, YZI_N, MojiP.X, MojiP.Y)

        Dim sF6 As New System.Drawing.StringFormat()

        'この設定にしないと文字列がふるえる
        sF6.Alignment = StringAlignment.Near
        ' Near alignment puts the text's start at the anchor and Far line alignment puts its
        ' bottom there, so the text sits on the anchor in the rotated frame.
        sF6.LineAlignment = StringAlignment.Far
        ' Moves the origin to the anchor (MojiP.Y horizontal, MojiP.X vertical) and rotates, so
        ' the text is drawn at 0,0. The undo calls run in reverse order, rotate back then
        ' translate back, returning the Graphics to its earlier state for the drawing that
        ' follows.
        e.Graphics.TranslateTransform(CSng(MojiP.Y), CSng(MojiP.X))
        e.Graphics.RotateTransform(CSng(Theta))
        e.Graphics.DrawString(T1, MojiFont, DanK2, 0.0F, 0.0F, sF6)
        e.Graphics.RotateTransform(-CSng(Theta))
        e.Graphics.TranslateTransform(-CSng(MojiP.Y), -CSng(MojiP.X))

        ' Arrow from X 0 to Atu.Tei at the same mid-height, labelled Tei × 1000.
        P1.X = 0.0#
        P1.Y = (GetKaku(0, 0, 0) + GetKaku(0, 1, 0)) / 2.0#

        P2.X = Atu.Tei
        P2.Y = (GetKaku(0, 0, 0) + GetKaku(0, 1, 0)) / 2.0#
        CalTool.funCal_cvt(P1.X, P1.Y, XZC, YZC, CosXY, SenXY, z_scl, YZI_S, YZI_N, Q1.X, Q1.Y)
        CalTool.funCal_cvt(P2.X, P2.Y, XZC, YZC, CosXY, SenXY, z_scl, YZI_S, YZI_N, Q2.X, Q2.Y)
        DrawYa(Q1.Y, Q1.X, Q2.Y, Q2.X, "", -9999999.0#, 0, MojiColor, e, TanukiCount, 0, 2)

        T1 = FormatFY(Atu.Tei * 1000.0#, 0, 0, 0, 0, 0, 0, unitK, taniK)
        sizeDrawString = e.Graphics.MeasureString(T1, MojiFont)
        Lth = sizeDrawString.Width
        Theta = Getθ(Q1.Y, Q1.X, Q2.Y, Q2.X)
        If Theta < 1.0# Then
        ElseIf Theta > 89.0# And Theta < 91 Then
            Theta = Theta + 180
        Else
        End If
        ' Anchor at the arrow's middle, Tei / 2 along X.
        P1.X = P1.X + Atu.Tei / 2
        P1.Y = P1.Y
        CalTool.funCal_cvt(P1.X, P1.Y, XZC, YZC, CosXY, SenXY, z_scl, YZI_S, YZI_N, MojiP.X, MojiP.Y)

        ' Half the measured text width is added to MojiP.X, the vertical screen coordinate, moving
        ' the anchor down; for text turned to run upward this centres it on the arrow's middle, so
        ' a 40-pixel label starts 20 pixels below it.
        MojiP.X = MojiP.X + Lth / 2.0#
        'この設定にしないと文字列がふるえる
        sF6.Alignment = StringAlignment.Near
        sF6.LineAlignment = StringAlignment.Far
        e.Graphics.TranslateTransform(CSng(MojiP.Y), CSng(MojiP.X))
        e.Graphics.RotateTransform(CSng(Theta))
        e.Graphics.DrawString(T1, MojiFont, DanK2, 0.0F, 0.0F, sF6)
        e.Graphics.RotateTransform(-CSng(Theta))
        e.Graphics.TranslateTransform(-CSng(MojiP.Y), -CSng(MojiP.X))

        'ATU
        P1.X = KK / 2.0#
        ' Arrow at X = KK / 2 from the first row's GetKaku(0, 1, 0) across Atu.Hanti, labelled
        ' Hanti × 1000; the text anchor is the arrow's start.
        P1.Y = GetKaku(0, 1, 0)
        P2.X = KK / 2.0#
        P2.Y = GetKaku(0, 1, 0) + Atu.Hanti
        CalTool.funCal_cvt(P1.X, P1.Y, XZC, YZC, CosXY, SenXY, z_scl, YZI_S, YZI_N, Q1.X, Q1.Y)
        CalTool.funCal_cvt(P2.X, P2.Y, XZC, YZC, CosXY, SenXY, z_scl, YZI_S, YZI_N, Q2.X, Q2.Y)
        DrawYa(Q1.Y, Q1.X, Q2.Y, Q2.X, "", -9999999.0#, 0, MojiColor, e, TanukiCount, 0, 3)

        T1 = FormatFY(Atu.Hanti * 1000.0#, 0, 0, 0, 0, 0, 0, unitK, taniK)
        Theta = Getθ(Q1.Y, Q1.X, Q2.Y, Q2.X)
        If Theta < 1.0# Then
        ElseIf Theta > 89.0# And Theta < 91 Then
            Theta = Theta + 180
        Else
        End If

        P1.X = P1.X
        P1.Y = P1.Y
        CalTool.funCal_cvt(P1.X, P1.Y, XZC, YZC, CosXY, SenXY, z_scl, YZI_S, YZI_N, MojiP.X, MojiP.Y)
        'この設定にしないと文字列がふるえる
        sF6.Alignment = StringAlignment.Near
        sF6.LineAlignment = StringAlignment.Far
        e.Graphics.TranslateTransform(CSng(MojiP.Y), CSng(MojiP.X))
        e.Graphics.RotateTransform(CSng(Theta))
        e.Graphics.DrawString(T1, MojiFont, DanK2, 0.0F, 0.0F, sF6)
        e.Graphics.RotateTransform(-CSng(Theta))
        e.Graphics.TranslateTransform(-CSng(MojiP.Y), -CSng(MojiP.X))

        ' For type 2, tested here through KType, an arrow from the midpoint of the front slant,
        ' (KK - VMae / 2, KihonP3.Y - HMae / 2), labelled Keisya.Atu × 1000.
        If KType = 2 Then   '跳ねだしならば 2.2.6
            P1.X = KK - Keisya.VMae / 2.0#
            P1.Y = KihonP3.Y - Keisya.HMae / 2.0#
            ' funCal_vrt is given the slant's end (KK - VMae, KihonP3.Y), the midpoint and
            ' -Keisya.Atu, and fills P2, the arrow's other end.
            CalTool.funCal_vrt(KK - Keisya.VMae, KihonP3.Y, P1.X, P1.Y, -Keisya.Atu, P2.X, P2.Y)
            CalTool.funCal_cvt(P1.X, P1.Y, XZC, YZC, CosXY, SenXY, z_scl, YZI_S, YZI_N, Q1.X, Q1.Y)
            CalTool.funCal_cvt(P2.X, P2.Y, XZC, YZC, CosXY, SenXY, z_scl, YZI_S, YZI_N, Q2.X, Q2.Y)

            DrawYa(Q1.Y, Q1.X, Q2.Y, Q2.X, "", -9999999.0#, 0, MojiColor, e, TanukiCount, 0, 3)

            Theta = Getθ(Q1.Y, Q1.X, Q2.Y, Q2.X)
            If Theta < 1.0# Then
            ElseIf Theta > 89.0# And Theta < 91 Then
                Theta = Theta + 180
            Else
            End If

            T1 = FormatFY(Keisya.Atu * 1000.0#, 0, 0, 0, 0, 0, 0, unitK, taniK)
            ' Brush and font are disposed and rebuilt with the same colour and size; the new
            ' objects are the ones disposed at the end.
            DanK2.Dispose()
            DanK2 = New System.Drawing.SolidBrush(System.Drawing.Color.Aqua)
            LenB(T1)
            MojiFont.Dispose()
            MojiFont = New System.Drawing.Font("ＭＳ ゴシック", MojiSize_)
            '文字列描画に必要なサイズを調べる
            sizeDrawString = e.Graphics.MeasureString(T1, MojiFont)
            Lth = sizeDrawString.Width
            ' funCal_hrz works on the screen points, Q2 then Q1, and the measured text width, and
            ' fills the anchor MojiP directly, with no funCal_cvt step.
            CalTool.funCal_hrz(Q2.X, Q2.Y, Q1.X, Q1.Y, Lth, MojiP.X, MojiP.Y)

            'この設定にしないと文字列がふるえる
            sF6.Alignment = StringAlignment.Near
            sF6.LineAlignment = StringAlignment.Far
            e.Graphics.TranslateTransform(CSng(MojiP.Y), CSng(MojiP.X))
            e.Graphics.RotateTransform(CSng(Theta))
            e.Graphics.DrawString(T1, MojiFont, DanK2, 0.0F, 0.0F, sF6)
            e.Graphics.RotateTransform(-CSng(Theta))
            e.Graphics.TranslateTransform(-CSng(MojiP.Y), -CSng(MojiP.X))
        End If

        'slit
        If (GetKtype() = 1 Or GetKtype() = 4) And GetRNum1() >= 2 Then
            ' Slit annotations for types 1 and 4 with GetRNum1() of 2 or more, using only the last
            ' slit (index N - 1); nothing is drawn when N is 0 or less.
            If SlitPar_K.N <= 0 Then

            Else
                Dim C2 As Double = SlitCom_K.C
                Dim B2 As Double
                Dim H2 As Double = SlitCom_K.H
                TanukiCount = 0
                ' Arrow at the last slit's mid-height from its far side, Katan + H, to YY.
                P1.X = SlitCom_K.Katan + SlitCom_K.H
                P1.Y = KihonP3.Y - SlitPar_K.BSoutai(SlitPar_K.N - 1) - SlitPar_K.B(SlitPar_K.N - 1) / 2.0#
                P2.X = YY
                P2.Y = P1.Y
                CalTool.funCal_cvt(P1.X, P1.Y, XZC, YZC, CosXY, SenXY, z_scl, YZI_S, YZI_N, Q1.X, Q1.Y)
                CalTool.funCal_cvt(P2.X, P2.Y, XZC, YZC, CosXY, SenXY, z_scl, YZI_S, YZI_N, Q2.X, Q2.Y)

                DrawYa(Q1.Y, Q1.X, Q2.Y, Q2.X, "", -9999999.0#, 0, MojiColor, e, TanukiCount, 0, 2)
                ' The label comes from the model X difference before P1.X is moved to the midpoint
                ' below; reversing that order would measure half the span. Katan 0.3, H 0.4 and YY
                ' 1.2 give 500.
                T1 = FormatFY((P2.X - P1.X) * 1000.0#, 0, 0, 0, 0, 0, 0, unitK, taniK)
                LenB(T1)
                '文字列描画に必要なサイズを調べる
                sizeDrawString = e.Graphics.MeasureString(T1, MojiFont)
                Lth = sizeDrawString.Width
                Theta = Getθ(Q1.Y, Q1.X, Q2.Y, Q2.X)
                If Theta < 1.0# Then
                ElseIf Theta > 89.0# And Theta < 91 Then
                    Theta = Theta + 180
                Else
                End If
                P1.X = (P1.X + P2.X) / 2.0#
                P1.Y = P1.Y
                CalTool.funCal_cvt(P1.X, P1.Y, XZC, YZC, CosXY, SenXY, z_scl, YZI_S, YZI_N, MojiP.X, MojiP.Y)

                MojiP.X = MojiP.X + Lth / 2.0#
                'この設定にしないと文字列がふるえる
                sF6.Alignment = StringAlignment.Near
                sF6.LineAlignment = StringAlignment.Far
                e.Graphics.TranslateTransform(CSng(MojiP.Y), CSng(MojiP.X))
                e.Graphics.RotateTransform(CSng(Theta))
                e.Graphics.DrawString(T1, MojiFont, DanK2, 0.0F, 0.0F, sF6)
                e.Graphics.RotateTransform(-CSng(Theta))
                e.Graphics.TranslateTransform(-CSng(MojiP.Y), -CSng(MojiP.X))


                ' Second arrow across the slit itself, Katan to Katan + H, labelled H × 1000; 0.4
                ' gives 400.
                P1.X = SlitCom_K.Katan
                P1.Y = KihonP3.Y - SlitPar_K.BSoutai(SlitPar_K.N - 1) - SlitPar_K.B(SlitPar_K.N - 1) / 2.0#
                P2.X = SlitCom_K.Katan + SlitCom_K.H
                P2.Y = P1.Y
                CalTool.funCal_cvt(P1.X, P1.Y, XZC, YZC, CosXY, SenXY, z_scl, YZI_S, YZI_N, Q1.X, Q1.Y)
                CalTool.funCal_cvt(P2.X, P2.Y, XZC, YZC, CosXY, SenXY, z_scl, YZI_S, YZI_N, Q2.X, Q2.Y)

                DrawYa(Q1.Y, Q1.X, Q2.Y, Q2.X, "", -9999999.0#, 0, MojiColor, e, TanukiCount, 0, 2)
                T1 = FormatFY((P2.X - P1.X) * 1000.0#, 0, 0, 0, 0, 0, 0, unitK, taniK)
                LenB(T1)
                '文字列描画に必要なサイズを調べる
                sizeDrawString = e.Graphics.MeasureString(T1, MojiFont)
                Lth = sizeDrawString.Width
                Theta = Getθ(Q1.Y, Q1.X, Q2.Y, Q2.X)
                If Theta < 1.0# Then
                ElseIf Theta > 89.0# And Theta < 91 Then
                    Theta = Theta + 180
                Else
                End If
                P1.X = (P1.X + P2.X) / 2.0#
                P1.Y = P1.Y
                CalTool.funCal_cvt(P1.X, P1.Y, XZC, YZC, CosXY, SenXY, z_scl, YZI_S, YZI_N, MojiP.X, MojiP.Y)

                MojiP.X = MojiP.X + Lth / 2.0#

                'この設定にしないと文字列がふるえる
                sF6.Alignment = StringAlignment.Near
                sF6.LineAlignment = StringAlignment.Far
                e.Graphics.TranslateTransform(CSng(MojiP.Y), CSng(MojiP.X))
                e.Graphics.RotateTransform(CSng(Theta))
                e.Graphics.DrawString(T1, MojiFont, DanK2, 0.0F, 0.0F, sF6)
                e.Graphics.RotateTransform(-CSng(Theta))
                e.Graphics.TranslateTransform(-CSng(MojiP.Y), -CSng(MojiP.X))


                ' Chamfer size C2 for the last slit, cleared by the same rules as in the outline
                ' loop, so a dimension appears only for a chamfer that was drawn.
                B2 = SlitPar_K.B(SlitPar_K.N - 1)

                If B2 > 0.0001 And H2 > 0.0001 Then
                    If B2 < C2 * 2.0# Then C2 = 0
                    If H2 < C2 * 2.0# Then C2 = 0
                    If C2 > 0.0001 Then

                        P1.X = SlitCom_K.Katan + SlitCom_K.H
                        P1.Y = KihonP3.Y - SlitPar_K.BSoutai(SlitPar_K.N - 1) - SlitPar_K.B(SlitPar_K.N - 1) + C2
                        P2.X = P1.X
                        P2.Y = KihonP3.Y - SlitPar_K.BSoutai(SlitPar_K.N - 1) - SlitPar_K.B(SlitPar_K.N - 1)
                        CalTool.funCal_cvt(P1.X, P1.Y, XZC, YZC, CosXY, SenXY, z_scl, YZI_S, YZI_N, Q1.X, Q1.Y)
                        CalTool.funCal_cvt(P2.X, P2.Y, XZC, YZC, CosXY, SenXY, z_scl, YZI_S, YZI_N, Q2.X, Q2.Y)


                        ' Both chamfer legs are labelled with C2 × 1000 directly, not through
                        ' GetSunpoValue; this call spans the vertical leg and the next one the
                        ' horizontal leg. C2 0.03 gives 30.
                        Checkx = C2 * 1000.0#
                        DrawSunpo(Q1.X, Q1.Y, Q2.X, Q2.Y, "", Checkx, 0, 0, e, Num, 1, 0, 2, 0, 0, 0, 0, 0)

                        P1.X = SlitCom_K.Katan + SlitCom_K.H - C2
                        P1.Y = KihonP3.Y - SlitPar_K.BSoutai(SlitPar_K.N - 1) - SlitPar_K.B(SlitPar_K.N - 1)
                        P2.X = SlitCom_K.Katan + SlitCom_K.H
                        P2.Y = P1.Y
                        CalTool.funCal_cvt(P1.X, P1.Y, XZC, YZC, CosXY, SenXY, z_scl, YZI_S, YZI_N, Q1.X, Q1.Y)
                        CalTool.funCal_cvt(P2.X, P2.Y, XZC, YZC, CosXY, SenXY, z_scl, YZI_S, YZI_N, Q2.X, Q2.Y)


                        Checkx = C2 * 1000.0#
                        DrawSunpo(Q1.X, Q1.Y, Q2.X, Q2.Y, "", Checkx, 1, 0, e, Num, 0, 0, 2, 0, 0, 0, 0, 0)
                    End If

                End If
            End If

        End If
        ' Every drawing object created in this method (pen, brush, font, string format) is
        ' released here; the early exit at the top runs before any of them is created.
        Pens.Dispose()
        DanK2.Dispose()
        MojiFont.Dispose()
        sF6.Dispose()
    End Sub
End Class
