' Produces the stability-result cross-section drawing as two text files under Hensu.BRINERIA_PATH:
' a short index file that names the drawing, and a drawing file of line, text, arc and dimension
' records. DanmenZu_Antei reads section sizes, GetKaku level pairs and Result(3) values from Hensu
' and frmMain. It fits the extent to a fixed sheet with one scale and passes every model point
' through funCal_cvt with the same centre, rotation and scale before writing it. Output order is
' outline lines, the per-index level outlines, type-specific helper lines, the C, G and M markers,
' the dimension chains drawn by DrawSunpo_PZK, and a closing mark. For KType 2, the Keisya setters
' must run before the level loop, and that loop's last pass fills the points later written back
' into Hensu.Keisya.
Partial Module PZK

    '----------------------------------------------
    'PZK作成	安定検討結果図（本体）
    '			Return: 0
    '----------------------------------------------
    Public Function DanmenZu_Antei()
        ' FreeFile returns the lowest unused file number, so the second FreeFile call must come
        ' after this FileOpen to get a different number. The index file stays open until the end
        ' of the function.
        Dim OutFileNum_PFM As Integer = FreeFile()
        FileOpen(OutFileNum_PFM, Hensu.BRINERIA_PATH & "\35断面図A.pdt", OpenMode.Output)
        PrintLine(OutFileNum_PFM, "安定検討結果図")
        ' The second line is whatever DateTimeforPrn2 builds from the BRINERIA_FILE name, with its
        ' directory and extension removed.
        PrintLine(OutFileNum_PFM, DateTimeforPrn2(System.IO.Path.GetFileNameWithoutExtension(Hensu.BRINERIA_FILE)))
        PrintLine(OutFileNum_PFM, "$N0 安定検討結果図")
        ' This entry names 断面図A.pzk, the drawing file opened next, so the two names must be kept
        ' in step.
        PrintLine(OutFileNum_PFM, "$0  1行.pfm           断面図A.pzk")
        PrintLine(OutFileNum_PFM, "00  安定検討結果図")

        Dim OutFileNum As Integer = FreeFile()
        ' Every record below goes to this drawing file. Its first line is the drawing name and its
        ' second is the sheet size.
        FileOpen(OutFileNum, Hensu.BRINERIA_PATH & "\断面図A.pzk", OpenMode.Output)
        PrintLine(OutFileNum, "断面図A")
        ' Sheet size in drawing units. The same values also set the sheet centre and, once
        ' reduced, the area the scale is fitted to.
        Dim FormWidth As Integer = 6500
        Dim FormHeight As Integer = 4200
        ' Height comes before width, each divided by 100 and rounded by Format "0", so the header
        ' reads "42 65".
        PrintLine(OutFileNum, Format(FormHeight / 100, "0") & " " & Format(FormWidth / 100, "0"))

        Dim X0 As Double, Y0 As Double
        Dim X1 As Double, Y1 As Double
        Dim i1 As Integer
        ' Ten percent margin added to the model extents before fitting the scale.
        Dim D1 As Double = 0.1

        Dim Xs As Double, Ys As Double
        Dim Xc As Double, Yc As Double
        Dim Diff As Double
        Dim SS As Double

        Dim wK As Double
        Dim Hyohen1 As Double
        Dim Hyohen2 As Double
        Dim Hyohen4 As Double

        ' wK starts as KTakasa. For KType 1 and 4 the far edge is taken from YTakasa instead, so
        ' Hyohen4 holds that value.
        wK = Hensu.KTakasa
        Hyohen4 = wK
        If Hensu.KType = 1 Or Hensu.KType = 4 Then
            Hyohen4 = Hensu.YTakasa
        End If

        ' Widest model extent along the section: the larger of the two heights, Result(3).D, and
        ' G.Z plus GM. For example, heights 3.0 and 3.2, D 2.5 and G.Z+GM 1.8 give 3.2, so Xc
        ' becomes 1.6.
        Hyohen1 = Math.Max(Math.Max(Math.Max(wK, Hyohen4), Hensu.Result(3).D), Hensu.Result(3).G.Z + Hensu.Result(3).GM)
        ' Atu.Mat shifts several lines and all vertical dimension chains left of x = 0. A value at
        ' or below 0.0001 skips the Q record.
        Hyohen2 = Hensu.Atu.Mat
        Xc = Hyohen1 / 2
        ' Model centre: half the widest extent, and the midpoint between the KihonPF1 and KihonPF3
        ' levels. funCal_cvt receives it with every point.
        Yc = (Hensu.KihonPF1.Y + Hensu.KihonPF3.Y) / 2

        ' The sheet centre is taken from the full 6500 × 4200 sheet (3250, 2100) before the 1400
        ' reduction below. The margin therefore stays symmetric.
        Xs = FormWidth / 2
        Ys = FormHeight / 2
        ' Rotation angle handed to funCal_cvt through its cosine and sine. Changing it changes the
        ' orientation of every record.
        Diff = 180
        ' Usable area after the border: 5100 wide and 3700 high.
        FormWidth = FormWidth - 1400
        FormHeight = FormHeight - 1400

        Dim Kouho_Y, Kouho_X As Integer
        Dim YX As Double
        Kouho_Y = FormHeight : Kouho_X = FormWidth

        Dim KKK As Double
        KKK = wK * (1 + D1)
        Dim Hikaku As Double
        Hikaku = Hensu.KihonPF3.Y * (1 + D1)

        ' The PF3 level is fitted against the sheet height and the height wK against the width,
        ' matching the Y-before-X order of every record. Example: KTakasa 3 and PF3.Y 2 give
        ' 3700/2.2 ≈ 1681.8 and 5100/3.3 ≈ 1545.5, and the smaller, 1545.5, becomes YX.
        Dim Kouho_1 As Double : Kouho_1 = Kouho_Y / Hikaku
        Dim Kouho_2 As Double : Kouho_2 = Kouho_X / KKK

        ' Taking the smaller candidate keeps both directions on the sheet. A zero denominator
        ' gives Double infinity rather than an exception, so the other candidate wins.
        If Kouho_1 < Kouho_2 Then YX = Kouho_1 Else YX = Kouho_2
        ' SS is a fixed factor of 1 applied to the fitted scale.
        SS = 1 : YX = YX * SS

        ' Cosine and sine of Diff, passed unchanged to every funCal_cvt call.
        X0 = Math.Cos(Radians(Diff))
        Y0 = Math.Sin(Radians(Diff))

        Dim X2 As Double, Y2 As Double
        Dim Sunpo1 As Double

        Dim Hvsource As Hensu.PointF_
        Dim Hv_fuhoned As Hensu.PointF_
        Dim Hojo1 As Hensu.PointF_, Hojo2 As Hensu.PointF_
        Dim Hojo1_cvt As Hensu.PointF_, Hojo2_cvt As Hensu.PointF_

        Dim Syatei0 As Double
        Dim Syatei1 As Double

        Dim NUM0 As Integer = 0
        Dim WStr As String
        ' Single-space separator between the numeric fields of each record.
        WStr = " "

        ' When Mat is positive, a Q record spans from (-Mat, PF1 level) to (0, PF3 level), in the
        ' same field layout as the L records.
        If Hyohen2 > 0.0001 Then
            X1 = -Hyohen2 : Y1 = Hensu.KihonPF1.Y
            X2 = 0 : Y2 = Hensu.KihonPF3.Y
            funCal_cvt(X1, Y1, Xc, Yc, X0, Y0, YX, Xs, Ys, Hvsource.X, Hvsource.Y)
            funCal_cvt(X2, Y2, Xc, Yc, X0, Y0, YX, Xs, Ys, Hv_fuhoned.X, Hv_fuhoned.Y)
            ' Fields are converted Y then X for both ends, each rounded to an integer, followed by
            ' the constants 0 and 1. All L records below use this layout.
            PrintLine(OutFileNum, "Q " & Format(Hvsource.Y, "0") & WStr & Format(Hvsource.X, "0") & WStr & Format(Hv_fuhoned.Y, "0") & WStr & Format(Hv_fuhoned.X, "0") & " 0 1")
        End If
        ' Base line at x = 0, spanning the full PF1 to PF3 range.
        X1 = 0 : Y1 = Hensu.KihonPF1.Y
        X2 = X1 : Y2 = Hensu.KihonPF3.Y
        funCal_cvt(X1, Y1, Xc, Yc, X0, Y0, YX, Xs, Ys, Hvsource.X, Hvsource.Y)
        funCal_cvt(X2, Y2, Xc, Yc, X0, Y0, YX, Xs, Ys, Hv_fuhoned.X, Hv_fuhoned.Y)
        PrintLine(OutFileNum, "L " & Format(Hvsource.Y, "0") & WStr & Format(Hvsource.X, "0") & WStr & Format(Hv_fuhoned.Y, "0") & WStr & Format(Hv_fuhoned.X, "0") & " 0 1")

        ' For KType 2 the order matters: SetKP1 takes the VDash just set by SetVDash. VDash, KP1
        ' and VDashHanti are all read inside the level loop below.
        If (Hensu.KType = 2) Then
            Call Hensu.Keisya.SetVDash(Hensu.Atu.Mae)
            Call Hensu.Keisya.SetKP1(Hensu.Keisya.VDash)
            Call Hensu.Keisya.SetVDashHanti(Hensu.Atu.Hanti)
        End If

        ' Far edge at x = KTakasa. For types 0 and 3 it runs the whole P1 to P3 span.
        If (Hensu.KType = 0 Or Hensu.KType = 3) Then
            X1 = wK
            Y1 = Hensu.KihonP1.Y
            X2 = wK
            Y2 = Hensu.KihonP3.Y
            funCal_cvt(X1, Y1, Xc, Yc, X0, Y0, YX, Xs, Ys, Hvsource.X, Hvsource.Y)
            funCal_cvt(X2, Y2, Xc, Yc, X0, Y0, YX, Xs, Ys, Hv_fuhoned.X, Hv_fuhoned.Y)
            PrintLine(OutFileNum, "L " & Format(Hvsource.Y, "0") & WStr & Format(Hvsource.X, "0") & WStr & Format(Hv_fuhoned.Y, "0") & WStr & Format(Hv_fuhoned.X, "0") & " 0 1")
        ElseIf (Hensu.KType = 1 Or Hensu.KType = 4) Then
            ' With a single level pair, the type 1/4 edge is one line at YTakasa.
            If (Hensu.RNumA = 1) Then
                X1 = Hyohen4
                Y1 = Hensu.KihonP1.Y
                X2 = Hyohen4
                Y2 = Hensu.KihonP3.Y
                funCal_cvt(X1, Y1, Xc, Yc, X0, Y0, YX, Xs, Ys, Hvsource.X, Hvsource.Y)
                funCal_cvt(X2, Y2, Xc, Yc, X0, Y0, YX, Xs, Ys, Hv_fuhoned.X, Hv_fuhoned.Y)
                PrintLine(OutFileNum, "L " & Format(Hvsource.Y, "0") & WStr & Format(Hvsource.X, "0") & WStr & Format(Hv_fuhoned.Y, "0") & WStr & Format(Hv_fuhoned.X, "0") & " 0 1")
            Else
                ' With several level pairs, the edge steps. It runs at KTakasa up to the
                ' second-last pair's GetKaku(…,0,0) level, then at YTakasa down to P3. KouY is
                ' added to the step level only when YTakasa does not exceed KTakasa by more than
                ' 0.0001.
                X1 = wK
                Y1 = Hensu.KihonP1.Y
                X2 = wK
                If (Hyohen4 > wK + 0.0001) Then
                    Y2 = frmMain.GetKaku(Hensu.RNumA - 2, 0, 0)
                Else
                    Y2 = frmMain.GetKaku(Hensu.RNumA - 2, 0, 0) + Hensu.Atu.KouY
                End If
                funCal_cvt(X1, Y1, Xc, Yc, X0, Y0, YX, Xs, Ys, Hvsource.X, Hvsource.Y)
                funCal_cvt(X2, Y2, Xc, Yc, X0, Y0, YX, Xs, Ys, Hv_fuhoned.X, Hv_fuhoned.Y)
                PrintLine(OutFileNum, "L " & Format(Hvsource.Y, "0") & WStr & Format(Hvsource.X, "0") & WStr & Format(Hv_fuhoned.Y, "0") & WStr & Format(Hv_fuhoned.X, "0") & " 0 1")

                ' The second segment starts at the same step level as the first segment's end, so
                ' the two lines meet.
                X1 = Hyohen4
                If (Hyohen4 > wK + 0.0001) Then
                    Y1 = frmMain.GetKaku(Hensu.RNumA - 2, 0, 0)
                Else
                    Y1 = frmMain.GetKaku(Hensu.RNumA - 2, 0, 0) + Hensu.Atu.KouY
                End If
                X2 = Hyohen4
                Y2 = Hensu.KihonP3.Y
                funCal_cvt(X1, Y1, Xc, Yc, X0, Y0, YX, Xs, Ys, Hvsource.X, Hvsource.Y)
                funCal_cvt(X2, Y2, Xc, Yc, X0, Y0, YX, Xs, Ys, Hv_fuhoned.X, Hv_fuhoned.Y)
                PrintLine(OutFileNum, "L " & Format(Hvsource.Y, "0") & WStr & Format(Hvsource.X, "0") & WStr & Format(Hv_fuhoned.Y, "0") & WStr & Format(Hv_fuhoned.X, "0") & " 0 1")
            End If
        Else
            ' For other types, including 2, the edge stops HMae short of the P3 level. The sloped
            ' helper line after the loop closes that gap.
            X1 = wK
            Y1 = Hensu.KihonP1.Y
            X2 = wK
            Y2 = Hensu.KihonP3.Y - Hensu.Keisya.HMae
            funCal_cvt(X1, Y1, Xc, Yc, X0, Y0, YX, Xs, Ys, Hvsource.X, Hvsource.Y)
            funCal_cvt(X2, Y2, Xc, Yc, X0, Y0, YX, Xs, Ys, Hv_fuhoned.X, Hv_fuhoned.Y)
            PrintLine(OutFileNum, "L " & Format(Hvsource.Y, "0") & WStr & Format(Hvsource.X, "0") & WStr & Format(Hv_fuhoned.Y, "0") & WStr & Format(Hv_fuhoned.X, "0") & " 0 1")
        End If

        ' wK is reloaded as the end point of the PF3-side outline: YTakasa for types 1 and 4,
        ' KTakasa otherwise.
        If (Hensu.KType = 1 Or Hensu.KType = 4) Then
            wK = Hensu.YTakasa
        Else
            wK = Hensu.KTakasa
        End If

        ' A GetFuType(0) of zero or more draws the PF3-side projection. A negative value falls
        ' through to a single straight line along the PF3 level.
        If (frmMain.GetFuType(0) >= 0) Then
            Dim FuSentan As Double
            FuSentan = frmMain.GetFuSentan(0)
            Dim FuTukene As Double
            FuTukene = frmMain.GetFuTukene(0)
            Dim FuHanti As Double
            FuHanti = frmMain.GetFuHanti(0)

            ' Projection top edge from x = 0 out to FuSentan along the PF3 level.
            X1 = 0
            Y1 = Hensu.KihonPF3.Y
            X2 = FuSentan
            Y2 = Y1
            funCal_cvt(X1, Y1, Xc, Yc, X0, Y0, YX, Xs, Ys, Hvsource.X, Hvsource.Y)
            funCal_cvt(X2, Y2, Xc, Yc, X0, Y0, YX, Xs, Ys, Hv_fuhoned.X, Hv_fuhoned.Y)
            PrintLine(OutFileNum, "L " & Format(Hvsource.Y, "0") & WStr & Format(Hvsource.X, "0") & WStr & Format(Hv_fuhoned.Y, "0") & WStr & Format(Hv_fuhoned.X, "0") & " 0 1")

            ' Type 0 builds the projection with a vertical face and an FuHanti chamfer. Other
            ' positive types use one sloped line from FuSentan to FuTukene.
            If (frmMain.GetFuType(0) = 0) Then

                X1 = FuSentan
                Y1 = Hensu.KihonPF3.Y
                X2 = X1
                ' The vertical face stops FuHanti past P3, and the next line chamfers back onto
                ' the P3 level at FuSentan + FuHanti.
                Y2 = Hensu.KihonP3.Y + FuHanti
                funCal_cvt(X1, Y1, Xc, Yc, X0, Y0, YX, Xs, Ys, Hvsource.X, Hvsource.Y)
                funCal_cvt(X2, Y2, Xc, Yc, X0, Y0, YX, Xs, Ys, Hv_fuhoned.X, Hv_fuhoned.Y)
                PrintLine(OutFileNum, "L " & Format(Hvsource.Y, "0") & WStr & Format(Hvsource.X, "0") & WStr & Format(Hv_fuhoned.Y, "0") & WStr & Format(Hv_fuhoned.X, "0") & " 0 1")

                X1 = FuSentan
                Y1 = Hensu.KihonP3.Y + FuHanti
                X2 = FuSentan + FuHanti
                Y2 = Hensu.KihonP3.Y
                funCal_cvt(X1, Y1, Xc, Yc, X0, Y0, YX, Xs, Ys, Hvsource.X, Hvsource.Y)
                funCal_cvt(X2, Y2, Xc, Yc, X0, Y0, YX, Xs, Ys, Hv_fuhoned.X, Hv_fuhoned.Y)
                PrintLine(OutFileNum, "L " & Format(Hvsource.Y, "0") & WStr & Format(Hvsource.X, "0") & WStr & Format(Hv_fuhoned.Y, "0") & WStr & Format(Hv_fuhoned.X, "0") & " 0 1")

                ' For KType 2 the P3-level line ends VMae short of wK, where the sloped helper
                ' line starts.
                If (Hensu.KType <> 2) Then
                    X1 = FuSentan + FuHanti
                    Y1 = Hensu.KihonP3.Y
                    X2 = wK
                    Y2 = Y1
                Else
                    X1 = FuSentan + FuHanti
                    Y1 = Hensu.KihonP3.Y
                    X2 = wK - Hensu.Keisya.VMae
                    Y2 = Y1
                End If
                funCal_cvt(X1, Y1, Xc, Yc, X0, Y0, YX, Xs, Ys, Hvsource.X, Hvsource.Y)
                funCal_cvt(X2, Y2, Xc, Yc, X0, Y0, YX, Xs, Ys, Hv_fuhoned.X, Hv_fuhoned.Y)
                PrintLine(OutFileNum, "L " & Format(Hvsource.Y, "0") & WStr & Format(Hvsource.X, "0") & WStr & Format(Hv_fuhoned.Y, "0") & WStr & Format(Hv_fuhoned.X, "0") & " 0 1")
            Else
                ' Sloped face from (FuSentan, PF3 level) straight to (FuTukene, P3 level).
                X1 = FuSentan
                Y1 = Hensu.KihonPF3.Y
                X2 = FuTukene
                Y2 = Hensu.KihonP3.Y
                funCal_cvt(X1, Y1, Xc, Yc, X0, Y0, YX, Xs, Ys, Hvsource.X, Hvsource.Y)
                funCal_cvt(X2, Y2, Xc, Yc, X0, Y0, YX, Xs, Ys, Hv_fuhoned.X, Hv_fuhoned.Y)
                PrintLine(OutFileNum, "L " & Format(Hvsource.Y, "0") & WStr & Format(Hvsource.X, "0") & WStr & Format(Hv_fuhoned.Y, "0") & WStr & Format(Hv_fuhoned.X, "0") & " 0 1")

                If (Hensu.KType <> 2) Then
                    X1 = FuTukene
                    Y1 = Hensu.KihonP3.Y
                    X2 = wK
                    Y2 = Y1
                Else
                    X1 = FuTukene
                    Y1 = Hensu.KihonP3.Y
                    X2 = wK - Hensu.Keisya.VMae
                    Y2 = Y1
                End If
                funCal_cvt(X1, Y1, Xc, Yc, X0, Y0, YX, Xs, Ys, Hvsource.X, Hvsource.Y)
                funCal_cvt(X2, Y2, Xc, Yc, X0, Y0, YX, Xs, Ys, Hv_fuhoned.X, Hv_fuhoned.Y)
                PrintLine(OutFileNum, "L " & Format(Hvsource.Y, "0") & WStr & Format(Hvsource.X, "0") & WStr & Format(Hv_fuhoned.Y, "0") & WStr & Format(Hv_fuhoned.X, "0") & " 0 1")
            End If
        Else
            ' Without a projection the PF3 level runs from 0 to wK, again shortened by VMae for
            ' KType 2.
            If (Hensu.KType <> 2) Then
                X1 = 0
                Y1 = Hensu.KihonPF3.Y
                X2 = wK
                Y2 = Y1
            Else
                X1 = 0
                Y1 = Hensu.KihonPF3.Y
                X2 = wK - Hensu.Keisya.VMae
                Y2 = Y1
            End If
            funCal_cvt(X1, Y1, Xc, Yc, X0, Y0, YX, Xs, Ys, Hvsource.X, Hvsource.Y)
            funCal_cvt(X2, Y2, Xc, Yc, X0, Y0, YX, Xs, Ys, Hv_fuhoned.X, Hv_fuhoned.Y)
            PrintLine(OutFileNum, "L " & Format(Hvsource.Y, "0") & WStr & Format(Hvsource.X, "0") & WStr & Format(Hv_fuhoned.Y, "0") & WStr & Format(Hv_fuhoned.X, "0") & " 0 1")
        End If

        ' For the PF1 side, types 1/4 use YTakasa only when there is one level pair, otherwise
        ' KTakasa. This side has no KType 2 shortening.
        If (Hensu.KType = 1 Or Hensu.KType = 4) Then
            If (Hensu.RNumA = 1) Then
                wK = Hensu.YTakasa
            Else
                wK = Hensu.KTakasa
            End If
        Else
            wK = Hensu.KTakasa
        End If

        ' Mirror of the PF3-side block on the PF1/P1 levels. The chamfer offsets are subtracted
        ' instead of added.
        If (frmMain.GetFuType(1) >= 0) Then
            Dim FuSentan As Double
            FuSentan = frmMain.GetFuSentan(1)
            Dim FuTukene As Double
            FuTukene = frmMain.GetFuTukene(1)
            Dim FuHanti As Double
            FuHanti = frmMain.GetFuHanti(1)

            X1 = 0
            Y1 = Hensu.KihonPF1.Y
            X2 = FuSentan
            Y2 = Y1
            funCal_cvt(X1, Y1, Xc, Yc, X0, Y0, YX, Xs, Ys, Hvsource.X, Hvsource.Y)
            funCal_cvt(X2, Y2, Xc, Yc, X0, Y0, YX, Xs, Ys, Hv_fuhoned.X, Hv_fuhoned.Y)
            PrintLine(OutFileNum, "L " & Format(Hvsource.Y, "0") & WStr & Format(Hvsource.X, "0") & WStr & Format(Hv_fuhoned.Y, "0") & WStr & Format(Hv_fuhoned.X, "0") & " 0 1")

            If (frmMain.GetFuType(1) = 0) Then
                X1 = FuSentan
                Y1 = Hensu.KihonPF1.Y
                X2 = X1
                ' FuHanti is subtracted here because the P1 side lies on the other side of the
                ' section.
                Y2 = Hensu.KihonP1.Y - FuHanti
                funCal_cvt(X1, Y1, Xc, Yc, X0, Y0, YX, Xs, Ys, Hvsource.X, Hvsource.Y)
                funCal_cvt(X2, Y2, Xc, Yc, X0, Y0, YX, Xs, Ys, Hv_fuhoned.X, Hv_fuhoned.Y)
                PrintLine(OutFileNum, "L " & Format(Hvsource.Y, "0") & WStr & Format(Hvsource.X, "0") & WStr & Format(Hv_fuhoned.Y, "0") & WStr & Format(Hv_fuhoned.X, "0") & " 0 1")

                X1 = FuSentan
                Y1 = Hensu.KihonP1.Y - FuHanti
                X2 = FuSentan + FuHanti
                Y2 = Hensu.KihonP1.Y
                funCal_cvt(X1, Y1, Xc, Yc, X0, Y0, YX, Xs, Ys, Hvsource.X, Hvsource.Y)
                funCal_cvt(X2, Y2, Xc, Yc, X0, Y0, YX, Xs, Ys, Hv_fuhoned.X, Hv_fuhoned.Y)
                PrintLine(OutFileNum, "L " & Format(Hvsource.Y, "0") & WStr & Format(Hvsource.X, "0") & WStr & Format(Hv_fuhoned.Y, "0") & WStr & Format(Hv_fuhoned.X, "0") & " 0 1")

                X1 = FuSentan + FuHanti
                Y1 = Hensu.KihonP1.Y
                X2 = wK
                Y2 = Y1
                funCal_cvt(X1, Y1, Xc, Yc, X0, Y0, YX, Xs, Ys, Hvsource.X, Hvsource.Y)
                funCal_cvt(X2, Y2, Xc, Yc, X0, Y0, YX, Xs, Ys, Hv_fuhoned.X, Hv_fuhoned.Y)
                PrintLine(OutFileNum, "L " & Format(Hvsource.Y, "0") & WStr & Format(Hvsource.X, "0") & WStr & Format(Hv_fuhoned.Y, "0") & WStr & Format(Hv_fuhoned.X, "0") & " 0 1")
            Else
                X1 = FuSentan
                Y1 = Hensu.KihonPF1.Y
                X2 = FuTukene
                Y2 = Hensu.KihonP1.Y
                funCal_cvt(X1, Y1, Xc, Yc, X0, Y0, YX, Xs, Ys, Hvsource.X, Hvsource.Y)
                funCal_cvt(X2, Y2, Xc, Yc, X0, Y0, YX, Xs, Ys, Hv_fuhoned.X, Hv_fuhoned.Y)
                PrintLine(OutFileNum, "L " & Format(Hvsource.Y, "0") & WStr & Format(Hvsource.X, "0") & WStr & Format(Hv_fuhoned.Y, "0") & WStr & Format(Hv_fuhoned.X, "0") & " 0 1")

                X1 = FuTukene
                Y1 = Hensu.KihonP1.Y
                X2 = wK
                Y2 = Y1
                funCal_cvt(X1, Y1, Xc, Yc, X0, Y0, YX, Xs, Ys, Hvsource.X, Hvsource.Y)
                funCal_cvt(X2, Y2, Xc, Yc, X0, Y0, YX, Xs, Ys, Hv_fuhoned.X, Hv_fuhoned.Y)
                PrintLine(OutFileNum, "L " & Format(Hvsource.Y, "0") & WStr & Format(Hvsource.X, "0") & WStr & Format(Hv_fuhoned.Y, "0") & WStr & Format(Hv_fuhoned.X, "0") & " 0 1")
            End If
        Else
            ' No projection on this side: a single line along the PF1 level from 0 to wK.
            X1 = 0
            Y1 = Hensu.KihonPF1.Y
            X2 = wK
            Y2 = Hensu.KihonPF1.Y
            funCal_cvt(X1, Y1, Xc, Yc, X0, Y0, YX, Xs, Ys, Hvsource.X, Hvsource.Y)
            funCal_cvt(X2, Y2, Xc, Yc, X0, Y0, YX, Xs, Ys, Hv_fuhoned.X, Hv_fuhoned.Y)
            PrintLine(OutFileNum, "L " & Format(Hvsource.Y, "0") & WStr & Format(Hvsource.X, "0") & WStr & Format(Hv_fuhoned.Y, "0") & WStr & Format(Hv_fuhoned.X, "0") & " 0 1")
        End If

        Dim NukiCount3, NukiCount4 As Integer
        Dim KukoKei_ichi As Integer
        Dim KukoKei_Suuji As Integer

        Dim wKeisya1 As Hensu.PointF_, wKeisya2 As Hensu.PointF_

        ' Each index draws the chamfered outline between its GetKaku(i1,1,0) and GetKaku(i1,0,0)
        ' levels, using Atu.Tei as the inner x and Atu.Hanti as the chamfer size. When RNumA is 0
        ' the loop does not run.
        For i1 = 0 To Hensu.RNumA - 1

            ' On the last pass of type 1/4, the start x uses the larger of YTakasa and KTakasa.
            ' For example, YTakasa 3.2 and KTakasa 3.0 give 3.2.
            wK = Hensu.KTakasa
            If i1 = Hensu.RNumA - 1 And (Hensu.KType = 1 Or Hensu.KType = 4) Then
                If Hensu.YTakasa > Hensu.KTakasa Then wK = Hensu.YTakasa Else wK = Hensu.KTakasa
            End If

            ' On the last pass of KType 2, the line starts VK1 inside the edge.
            If i1 = Hensu.RNumA - 1 And Hensu.KType = 2 Then
                X1 = wK - Hensu.Keisya.VK1
            Else
                X1 = wK
            End If

            ' wK is reset, without the max, for the rest of the pass. So X2 and the later start
            ' points use KTakasa, or YTakasa on the last type 1/4 pass.
            wK = Hensu.KTakasa
            If i1 = Hensu.RNumA - 1 And (Hensu.KType = 1 Or Hensu.KType = 4) Then
                wK = Hensu.YTakasa
            End If
            Y1 = frmMain.GetKaku(i1, 1, 0)
            ' Inner end is Tei + Hanti, so the chamfer line that follows starts exactly where this
            ' line stops.
            X2 = Hensu.Atu.Tei + Hensu.Atu.Hanti
            Y2 = Y1

            funCal_cvt(X1, Y1, Xc, Yc, X0, Y0, YX, Xs, Ys, Hvsource.X, Hvsource.Y)
            funCal_cvt(X2, Y2, Xc, Yc, X0, Y0, YX, Xs, Ys, Hv_fuhoned.X, Hv_fuhoned.Y)
            PrintLine(OutFileNum, "L " & Format(Hvsource.Y, "0") & WStr & Format(Hvsource.X, "0") & WStr & Format(Hv_fuhoned.Y, "0") & WStr & Format(Hv_fuhoned.X, "0") & " 0 1")

            ' Chamfer: Hanti across and Hanti along. For example, Tei 0.5, Hanti 0.1 and level 1.0
            ' go from (0.6, 1.0) to (0.5, 1.1).
            X1 = Hensu.Atu.Tei + Hensu.Atu.Hanti
            Y1 = frmMain.GetKaku(i1, 1, 0)
            X2 = Hensu.Atu.Tei
            Y2 = Y1 + Hensu.Atu.Hanti
            funCal_cvt(X1, Y1, Xc, Yc, X0, Y0, YX, Xs, Ys, Hvsource.X, Hvsource.Y)
            funCal_cvt(X2, Y2, Xc, Yc, X0, Y0, YX, Xs, Ys, Hv_fuhoned.X, Hv_fuhoned.Y)
            PrintLine(OutFileNum, "L " & Format(Hvsource.Y, "0") & WStr & Format(Hvsource.X, "0") & WStr & Format(Hv_fuhoned.Y, "0") & WStr & Format(Hv_fuhoned.X, "0") & " 0 1")

            ' Inner vertical at Tei between the two chamfers, each end pulled in by Hanti.
            X1 = Hensu.Atu.Tei
            Y1 = frmMain.GetKaku(i1, 1, 0) + Hensu.Atu.Hanti
            X2 = X1
            Y2 = frmMain.GetKaku(i1, 0, 0) - Hensu.Atu.Hanti
            funCal_cvt(X1, Y1, Xc, Yc, X0, Y0, YX, Xs, Ys, Hvsource.X, Hvsource.Y)
            funCal_cvt(X2, Y2, Xc, Yc, X0, Y0, YX, Xs, Ys, Hv_fuhoned.X, Hv_fuhoned.Y)
            PrintLine(OutFileNum, "L " & Format(Hvsource.Y, "0") & WStr & Format(Hvsource.X, "0") & WStr & Format(Hv_fuhoned.Y, "0") & WStr & Format(Hv_fuhoned.X, "0") & " 0 1")

            X1 = Hensu.Atu.Tei
            Y1 = frmMain.GetKaku(i1, 0, 0) - Hensu.Atu.Hanti
            X2 = X1 + Hensu.Atu.Hanti
            Y2 = frmMain.GetKaku(i1, 0, 0)
            funCal_cvt(X1, Y1, Xc, Yc, X0, Y0, YX, Xs, Ys, Hvsource.X, Hvsource.Y)
            funCal_cvt(X2, Y2, Xc, Yc, X0, Y0, YX, Xs, Ys, Hv_fuhoned.X, Hv_fuhoned.Y)
            PrintLine(OutFileNum, "L " & Format(Hvsource.Y, "0") & WStr & Format(Hvsource.X, "0") & WStr & Format(Hv_fuhoned.Y, "0") & WStr & Format(Hv_fuhoned.X, "0") & " 0 1")

            ' Line along the GetKaku(i1,0,0) level. Its far end depends on the index and KType,
            ' checked in the order below.
            X1 = Hensu.Atu.Tei + Hensu.Atu.Hanti
            Y1 = frmMain.GetKaku(i1, 0, 0)
            Y2 = Y1
            ' For KType 2, the second-last pass ends VK1 inside the edge, and the last pass ends
            ' VMae + VDash inside it. The last pass also stores wKeisya1 at Keisya.KP1.X on this
            ' level.
            If i1 = Hensu.RNumA - 2 And Hensu.KType = 2 Then
                X2 = wK - Hensu.Keisya.VK1
            ElseIf i1 = Hensu.RNumA - 1 And Hensu.KType = 2 Then
                X2 = wK - Hensu.Keisya.VMae - Hensu.Keisya.VDash
                wKeisya1.Y = frmMain.GetKaku(i1, 0, 0)
                wKeisya1.X = Hensu.Keisya.KP1.X
            ElseIf i1 = Hensu.RNumA - 2 And (Hensu.KType = 1 Or Hensu.KType = 4) Then
                If Hyohen4 > wK + 0.0001 Then
                    X2 = Hyohen4
                Else
                    X2 = wK
                End If

            Else
                X2 = wK
            End If

            funCal_cvt(X1, Y1, Xc, Yc, X0, Y0, YX, Xs, Ys, Hvsource.X, Hvsource.Y)
            funCal_cvt(X2, Y2, Xc, Yc, X0, Y0, YX, Xs, Ys, Hv_fuhoned.X, Hv_fuhoned.Y)
            PrintLine(OutFileNum, "L " & Format(Hvsource.Y, "0") & WStr & Format(Hvsource.X, "0") & WStr & Format(Hv_fuhoned.Y, "0") & WStr & Format(Hv_fuhoned.X, "0") & " 0 1")

            ' Start x repeats the VK1 rule for the KType 2 last pass.
            If i1 = Hensu.RNumA - 1 And Hensu.KType = 2 Then
                X1 = wK - Hensu.Keisya.VK1
            Else
                X1 = wK
            End If
            ' Line along the level shifted Hanti past GetKaku(i1,1,0), running from the edge to
            ' Tei.
            Y1 = frmMain.GetKaku(i1, 1, 0) + Hensu.Atu.Hanti
            X2 = Hensu.Atu.Tei
            Y2 = Y1
            funCal_cvt(X1, Y1, Xc, Yc, X0, Y0, YX, Xs, Ys, Hvsource.X, Hvsource.Y)
            funCal_cvt(X2, Y2, Xc, Yc, X0, Y0, YX, Xs, Ys, Hv_fuhoned.X, Hv_fuhoned.Y)
            PrintLine(OutFileNum, "L " & Format(Hvsource.Y, "0") & WStr & Format(Hvsource.X, "0") & WStr & Format(Hv_fuhoned.Y, "0") & WStr & Format(Hv_fuhoned.X, "0") & " 0 1")

            ' Matching line Hanti before GetKaku(i1,0,0). On the KType 2 last pass, its start is
            ' HireiHaibun's result minus VDashHanti, and that point is kept in wKeisya2.
            Y1 = frmMain.GetKaku(i1, 0, 0) - Hensu.Atu.Hanti
            If i1 = Hensu.RNumA - 2 And Hensu.KType = 2 Then
                X1 = wK - Hensu.Keisya.VK1
            ElseIf i1 = Hensu.RNumA - 1 And Hensu.KType = 2 Then
                ' HireiHaibun is given wKeisya1.X, wK, the level, the level HMae + HAtu from P3,
                ' and the level shifted by Hanti.
                Sunpo1 = HireiHaibun(wKeisya1.X, wK, frmMain.GetKaku(i1, 0, 0), Hensu.KihonP3.Y - Hensu.Keisya.HMae - Hensu.Keisya.HAtu, frmMain.GetKaku(i1, 0, 0) - Hensu.Atu.Hanti)
                X1 = Sunpo1 - Hensu.Keisya.VDashHanti
                wKeisya2.X = X1 : wKeisya2.Y = Y1
            Else
                X1 = wK
            End If
            X2 = Hensu.Atu.Tei
            Y2 = Y1

            funCal_cvt(X1, Y1, Xc, Yc, X0, Y0, YX, Xs, Ys, Hvsource.X, Hvsource.Y)
            funCal_cvt(X2, Y2, Xc, Yc, X0, Y0, YX, Xs, Ys, Hv_fuhoned.X, Hv_fuhoned.Y)
            PrintLine(OutFileNum, "L " & Format(Hvsource.Y, "0") & WStr & Format(Hvsource.X, "0") & WStr & Format(Hv_fuhoned.Y, "0") & WStr & Format(Hv_fuhoned.X, "0") & " 0 1")

            ' Vertical at Tei + Hanti, joining the two levels of this index.
            X1 = Hensu.Atu.Tei + Hensu.Atu.Hanti
            Y1 = frmMain.GetKaku(i1, 0, 0)
            X2 = X1
            Y2 = frmMain.GetKaku(i1, 1, 0)
            funCal_cvt(X1, Y1, Xc, Yc, X0, Y0, YX, Xs, Ys, Hvsource.X, Hvsource.Y)
            funCal_cvt(X2, Y2, Xc, Yc, X0, Y0, YX, Xs, Ys, Hv_fuhoned.X, Hv_fuhoned.Y)
            PrintLine(OutFileNum, "L " & Format(Hvsource.Y, "0") & WStr & Format(Hvsource.X, "0") & WStr & Format(Hv_fuhoned.Y, "0") & WStr & Format(Hv_fuhoned.X, "0") & " 0 1")

        Next i1

        '形状高さを算定する補助線を描く
        If (Hensu.KType = 2) Then
            ' Sloped line from (wK - VMae, P3 level) to (wK, P3 - HMae). It closes the gap left by
            ' the shortened edge and P3-level line.
            X1 = wK - Hensu.Keisya.VMae
            Y1 = Hensu.KihonP3.Y
            X2 = wK
            Y2 = Hensu.KihonP3.Y - Hensu.Keisya.HMae
            funCal_cvt(X1, Y1, Xc, Yc, X0, Y0, YX, Xs, Ys, Hvsource.X, Hvsource.Y)
            funCal_cvt(X2, Y2, Xc, Yc, X0, Y0, YX, Xs, Ys, Hv_fuhoned.X, Hv_fuhoned.Y)
            PrintLine(OutFileNum, "L " & Format(Hvsource.Y, "0") & WStr & Format(Hvsource.X, "0") & WStr & Format(Hv_fuhoned.Y, "0") & WStr & Format(Hv_fuhoned.X, "0") & " 0 1")

            ' wKeisya1 and wKeisya2 are assigned only on the loop's last pass. These two lines use
            ' whatever that pass stored.
            X1 = wKeisya1.X : Y1 = wKeisya1.Y
            X2 = wK
            Y2 = Hensu.KihonP3.Y - Hensu.Keisya.HMae - Hensu.Keisya.HAtu
            funCal_cvt(X1, Y1, Xc, Yc, X0, Y0, YX, Xs, Ys, Hvsource.X, Hvsource.Y)
            funCal_cvt(X2, Y2, Xc, Yc, X0, Y0, YX, Xs, Ys, Hv_fuhoned.X, Hv_fuhoned.Y)
            PrintLine(OutFileNum, "L " & Format(Hvsource.Y, "0") & WStr & Format(Hvsource.X, "0") & WStr & Format(Hv_fuhoned.Y, "0") & WStr & Format(Hv_fuhoned.X, "0") & " 0 1")

            ' Ends HHanti further along than the previous helper line, on the wK edge.
            X1 = wKeisya2.X : Y1 = wKeisya2.Y
            X2 = wK
            Y2 = Hensu.KihonP3.Y - Hensu.Keisya.HMae - Hensu.Keisya.HAtu - Hensu.Keisya.HHanti
            funCal_cvt(X1, Y1, Xc, Yc, X0, Y0, YX, Xs, Ys, Hvsource.X, Hvsource.Y)
            funCal_cvt(X2, Y2, Xc, Yc, X0, Y0, YX, Xs, Ys, Hv_fuhoned.X, Hv_fuhoned.Y)
            PrintLine(OutFileNum, "L " & Format(Hvsource.Y, "0") & WStr & Format(Hvsource.X, "0") & WStr & Format(Hv_fuhoned.Y, "0") & WStr & Format(Hv_fuhoned.X, "0") & " 0 1")

            ' Needs at least two level pairs, because it reads index RNumA - 2.
            If (Hensu.RNumA > 1) Then
                X1 = wK - Hensu.Keisya.VK1
                Y1 = frmMain.GetKaku(Hensu.RNumA - 1, 1, 0) + Hensu.Atu.Hanti
                X2 = wK - Hensu.Keisya.VK1
                Y2 = frmMain.GetKaku(Hensu.RNumA - 2, 0, 0) - Hensu.Atu.Hanti
                funCal_cvt(X1, Y1, Xc, Yc, X0, Y0, YX, Xs, Ys, Hvsource.X, Hvsource.Y)
                funCal_cvt(X2, Y2, Xc, Yc, X0, Y0, YX, Xs, Ys, Hv_fuhoned.X, Hv_fuhoned.Y)
                PrintLine(OutFileNum, "L " & Format(Hvsource.Y, "0") & WStr & Format(Hvsource.X, "0") & WStr & Format(Hv_fuhoned.Y, "0") & WStr & Format(Hv_fuhoned.X, "0") & " 0 1")
            End If

            ' The points computed here replace KP1 and KP2 in Hensu.Keisya, so later readers see
            ' the drawn values.
            Hensu.Keisya.KP1 = wKeisya1
            Hensu.Keisya.KP2 = wKeisya2
        End If

        ' SlitCom.Katan is the start x and SlitCom.H the width of the box drawn next.
        Syatei0 = Hensu.SlitCom.Katan
        Syatei1 = Hensu.SlitCom.H

        ' Drawn only for types 1/4 with H above 0.0001. Two verticals at Katan and Katan + H plus
        ' both diagonals, spanning the P3 level to the last pair's GetKaku(…,0,0) level.
        If (Hensu.KType = 1 Or Hensu.KType = 4) And Syatei1 > 0.0001 Then
            X1 = Syatei0 + Syatei1
            Y1 = Hensu.KihonP3.Y
            X2 = Syatei0 + Syatei1
            Y2 = frmMain.GetKaku(Hensu.RNumA - 1, 0, 0)
            funCal_cvt(X1, Y1, Xc, Yc, X0, Y0, YX, Xs, Ys, Hvsource.X, Hvsource.Y)
            funCal_cvt(X2, Y2, Xc, Yc, X0, Y0, YX, Xs, Ys, Hv_fuhoned.X, Hv_fuhoned.Y)
            PrintLine(OutFileNum, "L " & Format(Hvsource.Y, "0") & WStr & Format(Hvsource.X, "0") & WStr & Format(Hv_fuhoned.Y, "0") & WStr & Format(Hv_fuhoned.X, "0") & " 0 1")

            X1 = Syatei0
            Y1 = Hensu.KihonP3.Y
            X2 = Syatei0
            Y2 = frmMain.GetKaku(Hensu.RNumA - 1, 0, 0)
            funCal_cvt(X1, Y1, Xc, Yc, X0, Y0, YX, Xs, Ys, Hvsource.X, Hvsource.Y)
            funCal_cvt(X2, Y2, Xc, Yc, X0, Y0, YX, Xs, Ys, Hv_fuhoned.X, Hv_fuhoned.Y)
            PrintLine(OutFileNum, "L " & Format(Hvsource.Y, "0") & WStr & Format(Hvsource.X, "0") & WStr & Format(Hv_fuhoned.Y, "0") & WStr & Format(Hv_fuhoned.X, "0") & " 0 1")

            X1 = Syatei0
            Y1 = Hensu.KihonP3.Y
            X2 = Syatei0 + Syatei1
            Y2 = frmMain.GetKaku(Hensu.RNumA - 1, 0, 0)
            funCal_cvt(X1, Y1, Xc, Yc, X0, Y0, YX, Xs, Ys, Hvsource.X, Hvsource.Y)
            funCal_cvt(X2, Y2, Xc, Yc, X0, Y0, YX, Xs, Ys, Hv_fuhoned.X, Hv_fuhoned.Y)
            PrintLine(OutFileNum, "L " & Format(Hvsource.Y, "0") & WStr & Format(Hvsource.X, "0") & WStr & Format(Hv_fuhoned.Y, "0") & WStr & Format(Hv_fuhoned.X, "0") & " 0 1")

            X1 = Syatei0
            Y1 = frmMain.GetKaku(Hensu.RNumA - 1, 0, 0)
            X2 = Syatei0 + Syatei1
            Y2 = Hensu.KihonP3.Y
            funCal_cvt(X1, Y1, Xc, Yc, X0, Y0, YX, Xs, Ys, Hvsource.X, Hvsource.Y)
            funCal_cvt(X2, Y2, Xc, Yc, X0, Y0, YX, Xs, Ys, Hv_fuhoned.X, Hv_fuhoned.Y)
            PrintLine(OutFileNum, "L " & Format(Hvsource.Y, "0") & WStr & Format(Hvsource.X, "0") & WStr & Format(Hv_fuhoned.Y, "0") & WStr & Format(Hv_fuhoned.X, "0") & " 0 1")
        End If

        Dim Kagami_cp As Double
        Dim Kagami_xc As Double
        Dim Kagami_GM As Double
        Dim Kagami_D As Double

        ' Result(3) supplies G.Z, C.Z, GM and D, which place the markers and the G, C, GM and d
        ' dimensions.
        Kagami_cp = Hensu.Result(3).G.Z
        Kagami_xc = Hensu.Result(3).C.Z
        Kagami_GM = Hensu.Result(3).GM
        Kagami_D = Hensu.Result(3).D

        ' Dimensions use KTakasa regardless of type, whatever the loop left in wK.
        wK = Hensu.KTakasa

        Dim NukiCount1 As Integer
        Dim NukiCount2 As Integer
        Dim Hvclass As Double
        ' Each NukiCount is passed unchanged to every DrawSunpo_PZK call of one group and
        ' incremented after the group, so successive groups on the same side get successive
        ' values.
        NukiCount1 = 0
        NukiCount2 = 0
        NukiCount3 = 0
        NukiCount4 = 0

        ' KType 2 with at least two pairs: a dimension across the VK1 step, at the level Hanti
        ' before the second-last pair's GetKaku(…,0,0).
        If (Hensu.KType = 2) And (Hensu.RNumA > 1) Then
            KukoKei_ichi = 0
            KukoKei_Suuji = 0
            X1 = wK - Hensu.Keisya.VK1 : Y1 = frmMain.GetKaku(Hensu.RNumA - 2, 0, 0) - Hensu.Atu.Hanti
            X2 = wK : Y2 = frmMain.GetKaku(Hensu.RNumA - 2, 0, 0) - Hensu.Atu.Hanti
            funCal_cvt(X1, Y1, Xc, Yc, X0, Y0, YX, Xs, Ys, Hvsource.X, Hvsource.Y)
            funCal_cvt(X2, Y2, Xc, Yc, X0, Y0, YX, Xs, Ys, Hv_fuhoned.X, Hv_fuhoned.Y)

            ' Length from GetSunpoValue, passed through funMarume with 0.001 and 0, then
            ' multiplied by 1000. If funMarume returns 2.346, the label value is 2346.
            Hvclass = Marume.funMarume(GetSunpoValue(X1, Y1, X2, Y2), 0.001, 0) * 1000
            Call DrawSunpo_PZK(Hvsource.X, Hvsource.Y, Hv_fuhoned.X, Hv_fuhoned.Y, "", Hvclass, 0, 0, OutFileNum, NUM0, KukoKei_ichi, 0, 2, 0, 0, 0, 0, 0) '区間
        End If

        ' With a PF1-side projection, the two dimensions run along the PF1 level. Otherwise they
        ' run along P1 and carry no Hojo points.
        If (frmMain.GetFuType(1) >= 0) Then
            KukoKei_ichi = 0
            KukoKei_Suuji = 0

            X1 = Kagami_D - Hensu.Atu.Mat : Y1 = Hensu.KihonPF1.Y
            X2 = wK : Y2 = Hensu.KihonPF1.Y
            ' Hojo1 and Hojo2 repeat the dimension's x values on the P1 level. Their converted
            ' positions are handed to DrawSunpo_PZK with the dimension.
            Hojo1.X = Kagami_D - Hensu.Atu.Mat : Hojo1.Y = Hensu.KihonP1.Y
            Hojo2.X = wK : Hojo2.Y = Hensu.KihonP1.Y
            funCal_cvt(X1, Y1, Xc, Yc, X0, Y0, YX, Xs, Ys, Hvsource.X, Hvsource.Y)
            funCal_cvt(X2, Y2, Xc, Yc, X0, Y0, YX, Xs, Ys, Hv_fuhoned.X, Hv_fuhoned.Y)
            funCal_cvt(Hojo1.X, Hojo1.Y, Xc, Yc, X0, Y0, YX, Xs, Ys, Hojo1_cvt.X, Hojo1_cvt.Y)
            funCal_cvt(Hojo2.X, Hojo2.Y, Xc, Yc, X0, Y0, YX, Xs, Ys, Hojo2_cvt.X, Hojo2_cvt.Y)

            Hvclass = Marume.funMarume(GetSunpoValue(X1, Y1, X2, Y2), 0.001, 0) * 1000
            ' Both dimensions of the pair share NukiCount1: from D - Mat to wK, then "d = " from
            ' -Mat to D - Mat.
            Call DrawSunpo_PZK(Hvsource.X, Hvsource.Y, Hv_fuhoned.X, Hv_fuhoned.Y, "", Hvclass, 0, NukiCount1, OutFileNum, NUM0, KukoKei_ichi, KukoKei_Suuji, 2, Hojo1_cvt.X, Hojo1_cvt.Y, Hojo2_cvt.X, Hojo2_cvt.Y, 2)
            X1 = 0 - Hensu.Atu.Mat : Y1 = Hensu.KihonPF1.Y
            X2 = Kagami_D - Hensu.Atu.Mat : Y2 = Hensu.KihonPF1.Y
            Hojo1.X = 0 - Hensu.Atu.Mat : Hojo1.Y = Hensu.KihonP1.Y
            Hojo2.X = Kagami_D - Hensu.Atu.Mat : Hojo2.Y = Hensu.KihonP1.Y
            funCal_cvt(X1, Y1, Xc, Yc, X0, Y0, YX, Xs, Ys, Hvsource.X, Hvsource.Y)
            funCal_cvt(X2, Y2, Xc, Yc, X0, Y0, YX, Xs, Ys, Hv_fuhoned.X, Hv_fuhoned.Y)
            funCal_cvt(Hojo1.X, Hojo1.Y, Xc, Yc, X0, Y0, YX, Xs, Ys, Hojo1_cvt.X, Hojo1_cvt.Y)
            funCal_cvt(Hojo2.X, Hojo2.Y, Xc, Yc, X0, Y0, YX, Xs, Ys, Hojo2_cvt.X, Hojo2_cvt.Y)
            Hvclass = Marume.funMarume(GetSunpoValue(X1, Y1, X2, Y2), 0.001, 0) * 1000
            Call DrawSunpo_PZK(Hvsource.X, Hvsource.Y, Hv_fuhoned.X, Hv_fuhoned.Y, "d = ", Hvclass, 0, NukiCount1, OutFileNum, NUM0, KukoKei_ichi, KukoKei_Suuji, 2, Hojo1_cvt.X, Hojo1_cvt.Y, Hojo2_cvt.X, Hojo2_cvt.Y, 2)
            NukiCount1 = NukiCount1 + 1
        Else
            KukoKei_ichi = 0
            KukoKei_Suuji = 0

            X1 = Kagami_D - Hensu.Atu.Mat : Y1 = Hensu.KihonP1.Y
            X2 = wK : Y2 = Hensu.KihonP1.Y
            funCal_cvt(X1, Y1, Xc, Yc, X0, Y0, YX, Xs, Ys, Hvsource.X, Hvsource.Y)
            funCal_cvt(X2, Y2, Xc, Yc, X0, Y0, YX, Xs, Ys, Hv_fuhoned.X, Hv_fuhoned.Y)
            Hvclass = Marume.funMarume(GetSunpoValue(X1, Y1, X2, Y2), 0.001, 0) * 1000
            Call DrawSunpo_PZK(Hvsource.X, Hvsource.Y, Hv_fuhoned.X, Hv_fuhoned.Y, "", Hvclass, 0, NukiCount1, OutFileNum, NUM0, KukoKei_ichi, 0, 2, 0, 0, 0, 0, 0)

            X1 = 0 - Hensu.Atu.Mat : Y1 = Hensu.KihonP1.Y
            X2 = Kagami_D - Hensu.Atu.Mat : Y2 = Hensu.KihonP1.Y
            funCal_cvt(X1, Y1, Xc, Yc, X0, Y0, YX, Xs, Ys, Hvsource.X, Hvsource.Y)
            funCal_cvt(X2, Y2, Xc, Yc, X0, Y0, YX, Xs, Ys, Hv_fuhoned.X, Hv_fuhoned.Y)
            Hvclass = Marume.funMarume(GetSunpoValue(X1, Y1, X2, Y2), 0.001, 0) * 1000
            Call DrawSunpo_PZK(Hvsource.X, Hvsource.Y, Hv_fuhoned.X, Hv_fuhoned.Y, "d = ", Hvclass, 0, NukiCount1, OutFileNum, NUM0, KukoKei_ichi, 0, 2, 0, 0, 0, 0, 0)
            NukiCount1 = NukiCount1 + 1
        End If

        Dim TitleX, TitleY As Double
        ' Marker box size in sheet units. The K record is offset by half of it, and the A record
        ' gets a quarter of it, 25.
        TitleY = 100 : TitleX = 100
        Dim TitleChar As String

        TitleChar = "C"
        X1 = Kagami_xc
        Y1 = (Hensu.KihonPF1.Y + Hensu.KihonPF3.Y) / 2
        funCal_cvt(X1, Y1, Xc, Yc, X0, Y0, YX, Xs, Ys, Hvsource.X, Hvsource.Y)
        ' K record: converted Y and X each shifted by 50, then the 100 × 100 size. The following
        ' line holds the marker letter.
        PrintLine(OutFileNum, "K " & Format(Hvsource.Y + TitleY / 2, "0") & WStr & Format(Hvsource.X + TitleX / 2, "0") & WStr & Format(TitleX, "0") & WStr & Format(TitleY, "0") & " 0 1")
        PrintLine(OutFileNum, TitleChar)
        ' A record at the unshifted converted point, with 25 and a trailing 1.
        PrintLine(OutFileNum, "A " & Format(Hvsource.Y, "0") & WStr & Format(Hvsource.X, "0") & WStr & Format(TitleX / 4, "0") & WStr & "1")

        TitleChar = "G"
        X1 = Kagami_cp
        Y1 = (Hensu.KihonPF1.Y + Hensu.KihonPF3.Y) / 2
        funCal_cvt(X1, Y1, Xc, Yc, X0, Y0, YX, Xs, Ys, Hvsource.X, Hvsource.Y)
        PrintLine(OutFileNum, "K " & Format(Hvsource.Y + TitleY / 2, "0") & WStr & Format(Hvsource.X + TitleX / 2, "0") & WStr & Format(TitleX, "0") & WStr & Format(TitleY, "0") & " 0 1")
        PrintLine(OutFileNum, TitleChar)
        PrintLine(OutFileNum, "A " & Format(Hvsource.Y, "0") & WStr & Format(Hvsource.X, "0") & WStr & Format(TitleX / 4, "0") & WStr & "1")

        TitleChar = "M"
        ' M sits GM beyond G, so a negative GM puts it on the other side of G.
        X1 = Kagami_cp + Kagami_GM
        Y1 = (Hensu.KihonPF1.Y + Hensu.KihonPF3.Y) / 2
        funCal_cvt(X1, Y1, Xc, Yc, X0, Y0, YX, Xs, Ys, Hvsource.X, Hvsource.Y)
        PrintLine(OutFileNum, "K " & Format(Hvsource.Y + TitleY / 2, "0") & WStr & Format(Hvsource.X + TitleX / 2, "0") & WStr & Format(TitleX, "0") & WStr & Format(TitleY, "0") & " 0 1")
        PrintLine(OutFileNum, TitleChar)
        PrintLine(OutFileNum, "A " & Format(Hvsource.Y, "0") & WStr & Format(Hvsource.X, "0") & WStr & Format(TitleX / 4, "0") & WStr & "1")

        ' C dimension runs from 0 to C.Z on the PF3 level, with Hojo points on the midline where
        ' the markers are.
        KukoKei_ichi = 1
        KukoKei_Suuji = 0
        X1 = 0 : Y1 = Hensu.KihonPF3.Y
        X2 = 0 + Kagami_xc : Y2 = Hensu.KihonPF3.Y
        Hojo1.X = 0 : Hojo1.Y = (Hensu.KihonPF1.Y + Hensu.KihonPF3.Y) / 2
        Hojo2.X = 0 + Kagami_xc : Hojo2.Y = (Hensu.KihonPF1.Y + Hensu.KihonPF3.Y) / 2
        funCal_cvt(X1, Y1, Xc, Yc, X0, Y0, YX, Xs, Ys, Hvsource.X, Hvsource.Y)
        funCal_cvt(X2, Y2, Xc, Yc, X0, Y0, YX, Xs, Ys, Hv_fuhoned.X, Hv_fuhoned.Y)
        funCal_cvt(Hojo1.X, Hojo1.Y, Xc, Yc, X0, Y0, YX, Xs, Ys, Hojo1_cvt.X, Hojo1_cvt.Y)
        funCal_cvt(Hojo2.X, Hojo2.Y, Xc, Yc, X0, Y0, YX, Xs, Ys, Hojo2_cvt.X, Hojo2_cvt.Y)

        Hvclass = Marume.funMarume(GetSunpoValue(X1, Y1, X2, Y2), 0.001, 0) * 1000
        Call DrawSunpo_PZK(Hvsource.X, Hvsource.Y, Hv_fuhoned.X, Hv_fuhoned.Y, "C = ", Hvclass, 0, NukiCount3, OutFileNum, NUM0, KukoKei_ichi, KukoKei_Suuji, 2, Hojo1_cvt.X, Hojo1_cvt.Y, Hojo2_cvt.X, Hojo2_cvt.Y, 2)
        ' After C the counter is 1, so the G dimension below gets the next value.
        NukiCount3 = NukiCount3 + 1

        ' KukoKei_Suuji takes NUM0's current value after the calls above.
        KukoKei_ichi = 0
        KukoKei_Suuji = NUM0
        ' Vertical chain at x = KihonP1.X - Mat, first from the top pair's GetKaku(0,1,0) to the
        ' P1 level.
        X1 = Hensu.KihonP1.X - Hyohen2 : Y1 = frmMain.GetKaku(0, 1, 0)
        X2 = Hensu.KihonP1.X - Hyohen2 : Y2 = Hensu.KihonP1.Y
        funCal_cvt(X1, Y1, Xc, Yc, X0, Y0, YX, Xs, Ys, Hvsource.X, Hvsource.Y)
        funCal_cvt(X2, Y2, Xc, Yc, X0, Y0, YX, Xs, Ys, Hv_fuhoned.X, Hv_fuhoned.Y)
        Hvclass = Marume.funMarume(GetSunpoValue(X1, Y1, X2, Y2), 0.001, 0) * 1000
        Call DrawSunpo_PZK(Hvsource.X, Hvsource.Y, Hv_fuhoned.X, Hv_fuhoned.Y, "", Hvclass, 0, NukiCount4, OutFileNum, NUM0, 0, 0, 2, 0, 0, 0, 0, 0)

        ' Each index adds its own span. Except on the last index, it also adds the gap to the next
        ' pair's GetKaku(…,1,0). Every piece shares NukiCount4 = 0.
        For i1 = 0 To Hensu.RNumA - 1
            X1 = Hensu.KihonP1.X - Hyohen2 : Y1 = frmMain.GetKaku(i1, 0, 0)
            X2 = Hensu.KihonP1.X - Hyohen2 : Y2 = frmMain.GetKaku(i1, 1, 0)
            funCal_cvt(X1, Y1, Xc, Yc, X0, Y0, YX, Xs, Ys, Hvsource.X, Hvsource.Y)
            funCal_cvt(X2, Y2, Xc, Yc, X0, Y0, YX, Xs, Ys, Hv_fuhoned.X, Hv_fuhoned.Y)
            Hvclass = Marume.funMarume(GetSunpoValue(X1, Y1, X2, Y2), 0.001, 0) * 1000
            Call DrawSunpo_PZK(Hvsource.X, Hvsource.Y, Hv_fuhoned.X, Hv_fuhoned.Y, "", Hvclass, 0, NukiCount4, OutFileNum, NUM0, 0, 0, 2, 0, 0, 0, 0, 0)
            If i1 < Hensu.RNumA - 1 Then
                X1 = Hensu.KihonP1.X - Hyohen2 : Y1 = frmMain.GetKaku(i1 + 1, 1, 0)
                X2 = Hensu.KihonP1.X - Hyohen2 : Y2 = frmMain.GetKaku(i1, 0, 0)
                funCal_cvt(X1, Y1, Xc, Yc, X0, Y0, YX, Xs, Ys, Hvsource.X, Hvsource.Y)
                funCal_cvt(X2, Y2, Xc, Yc, X0, Y0, YX, Xs, Ys, Hv_fuhoned.X, Hv_fuhoned.Y)
                Hvclass = Marume.funMarume(GetSunpoValue(X1, Y1, X2, Y2), 0.001, 0) * 1000
                Call DrawSunpo_PZK(Hvsource.X, Hvsource.Y, Hv_fuhoned.X, Hv_fuhoned.Y, "", Hvclass, 0, NukiCount4, OutFileNum, NUM0, 0, 0, 2, 0, 0, 0, 0, 0)
            End If
        Next
        ' Closing piece from the P3 level to the last pair's GetKaku(…,0,0). Together with the
        ' above, it covers P1 to P3.
        X1 = Hensu.KihonP3.X - Hyohen2 : Y1 = Hensu.KihonP3.Y
        X2 = Hensu.KihonP3.X - Hyohen2 : Y2 = frmMain.GetKaku(Hensu.RNumA - 1, 0, 0)
        funCal_cvt(X1, Y1, Xc, Yc, X0, Y0, YX, Xs, Ys, Hvsource.X, Hvsource.Y)
        funCal_cvt(X2, Y2, Xc, Yc, X0, Y0, YX, Xs, Ys, Hv_fuhoned.X, Hv_fuhoned.Y)
        Hvclass = Marume.funMarume(GetSunpoValue(X1, Y1, X2, Y2), 0.001, 0) * 1000
        Call DrawSunpo_PZK(Hvsource.X, Hvsource.Y, Hv_fuhoned.X, Hv_fuhoned.Y, "", Hvclass, 0, NukiCount4, OutFileNum, NUM0, 0, 0, 2, 0, 0, 0, 0, 0)
        ' NukiCount4 becomes 1 for the outer chain below.
        NukiCount4 = NukiCount4 + 1

        ' KType 2 only: two dimensions on the wK edge, HMae from P3 and then the rest down to P1.
        ' Both share NukiCount2, and the first carries Hojo points at wK - VMae.
        If (Hensu.KType = 2) Then
            KukoKei_ichi = 1
            KukoKei_Suuji = 0
            X1 = wK : Y1 = Hensu.KihonP3.Y
            X2 = wK : Y2 = Hensu.KihonP3.Y - Hensu.Keisya.HMae
            Hojo1.X = wK - Hensu.Keisya.VMae : Hojo1.Y = Hensu.KihonP3.Y
            Hojo2.X = wK - Hensu.Keisya.VMae : Hojo2.Y = Hensu.KihonP3.Y - Hensu.Keisya.HMae
            funCal_cvt(X1, Y1, Xc, Yc, X0, Y0, YX, Xs, Ys, Hvsource.X, Hvsource.Y)
            funCal_cvt(X2, Y2, Xc, Yc, X0, Y0, YX, Xs, Ys, Hv_fuhoned.X, Hv_fuhoned.Y)
            funCal_cvt(Hojo1.X, Hojo1.Y, Xc, Yc, X0, Y0, YX, Xs, Ys, Hojo1_cvt.X, Hojo1_cvt.Y)
            funCal_cvt(Hojo2.X, Hojo2.Y, Xc, Yc, X0, Y0, YX, Xs, Ys, Hojo2_cvt.X, Hojo2_cvt.Y)
            Hvclass = Marume.funMarume(GetSunpoValue(X1, Y1, X2, Y2), 0.001, 0) * 1000
            Call DrawSunpo_PZK(Hvsource.X, Hvsource.Y, Hv_fuhoned.X, Hv_fuhoned.Y, "", Hvclass, 0, NukiCount2, OutFileNum, NUM0, KukoKei_ichi, KukoKei_Suuji, 2, Hojo1_cvt.X, Hojo1_cvt.Y, Hojo2_cvt.X, Hojo2_cvt.Y, 1)

            X1 = wK : Y1 = Hensu.KihonP3.Y - Hensu.Keisya.HMae
            X2 = wK : Y2 = Hensu.KihonP1.Y

            funCal_cvt(X1, Y1, Xc, Yc, X0, Y0, YX, Xs, Ys, Hvsource.X, Hvsource.Y)
            funCal_cvt(X2, Y2, Xc, Yc, X0, Y0, YX, Xs, Ys, Hv_fuhoned.X, Hv_fuhoned.Y)
            Hvclass = Marume.funMarume(GetSunpoValue(X1, Y1, X2, Y2), 0.001, 0) * 1000
            Call DrawSunpo_PZK(Hvsource.X, Hvsource.Y, Hv_fuhoned.X, Hv_fuhoned.Y, "", Hvclass, 0, NukiCount2, OutFileNum, NUM0, KukoKei_ichi, 0, 2, 0, 0, 0, 0, 0)
            NukiCount2 = NukiCount2 + 1
        End If

        ' G dimension from 0 to G.Z on the PF3 level, using the NukiCount3 value left by the C
        ' dimension.
        KukoKei_ichi = 1
        KukoKei_Suuji = 0
        X1 = 0 : Y1 = Hensu.KihonPF3.Y
        X2 = Kagami_cp : Y2 = Hensu.KihonPF3.Y
        Hojo1.X = 0 : Hojo1.Y = (Hensu.KihonPF1.Y + Hensu.KihonPF3.Y) / 2
        Hojo2.X = 0 + Kagami_cp : Hojo2.Y = (Hensu.KihonPF1.Y + Hensu.KihonPF3.Y) / 2
        funCal_cvt(X1, Y1, Xc, Yc, X0, Y0, YX, Xs, Ys, Hvsource.X, Hvsource.Y)
        funCal_cvt(X2, Y2, Xc, Yc, X0, Y0, YX, Xs, Ys, Hv_fuhoned.X, Hv_fuhoned.Y)
        funCal_cvt(Hojo1.X, Hojo1.Y, Xc, Yc, X0, Y0, YX, Xs, Ys, Hojo1_cvt.X, Hojo1_cvt.Y)
        funCal_cvt(Hojo2.X, Hojo2.Y, Xc, Yc, X0, Y0, YX, Xs, Ys, Hojo2_cvt.X, Hojo2_cvt.Y)
        Hvclass = Marume.funMarume(GetSunpoValue(X1, Y1, X2, Y2), 0.001, 0) * 1000
        Call DrawSunpo_PZK(Hvsource.X, Hvsource.Y, Hv_fuhoned.X, Hv_fuhoned.Y, "G = ", Hvclass, 0, NukiCount3, OutFileNum, NUM0, KukoKei_ichi, KukoKei_Suuji, 2, Hojo1_cvt.X, Hojo1_cvt.Y, Hojo2_cvt.X, Hojo2_cvt.Y, 2)
        ' NukiCount3 is now 2, which the GM block below may step back to 1.
        NukiCount3 = NukiCount3 + 1

        ' Outer chain, drawn only if either projection exists: P1 to PF1 if the PF1 side exists,
        ' then the body P3 to P1, then PF3 to P3 if the PF3 side exists. All three use NukiCount4
        ' = 1.
        If (frmMain.GetFuType(0) >= 0) Or (frmMain.GetFuType(1) >= 0) Then
            KukoKei_ichi = 0
            KukoKei_Suuji = NUM0

            If (frmMain.GetFuType(1) >= 0) Then
                X1 = Hensu.KihonP1.X - Hyohen2 : Y1 = Hensu.KihonP1.Y
                X2 = Hensu.KihonPF1.X - Hyohen2 : Y2 = Hensu.KihonPF1.Y
                funCal_cvt(X1, Y1, Xc, Yc, X0, Y0, YX, Xs, Ys, Hvsource.X, Hvsource.Y)
                funCal_cvt(X2, Y2, Xc, Yc, X0, Y0, YX, Xs, Ys, Hv_fuhoned.X, Hv_fuhoned.Y)
                Hvclass = Marume.funMarume(GetSunpoValue(X1, Y1, X2, Y2), 0.001, 0) * 1000
                Call DrawSunpo_PZK(Hvsource.X, Hvsource.Y, Hv_fuhoned.X, Hv_fuhoned.Y, "", Hvclass, 0, NukiCount4, OutFileNum, NUM0, 0, 0, 2, 0, 0, 0, 0, 0)
            End If

            X1 = Hensu.KihonP3.X - Hyohen2
            Y1 = Hensu.KihonP3.Y
            X2 = Hensu.KihonP1.X - Hyohen2
            Y2 = Hensu.KihonP1.Y

            funCal_cvt(X1, Y1, Xc, Yc, X0, Y0, YX, Xs, Ys, Hvsource.X, Hvsource.Y)
            funCal_cvt(X2, Y2, Xc, Yc, X0, Y0, YX, Xs, Ys, Hv_fuhoned.X, Hv_fuhoned.Y)
            Hvclass = Marume.funMarume(GetSunpoValue(X1, Y1, X2, Y2), 0.001, 0) * 1000
            Call DrawSunpo_PZK(Hvsource.X, Hvsource.Y, Hv_fuhoned.X, Hv_fuhoned.Y, "", Hvclass, 0, NukiCount4, OutFileNum, NUM0, 0, 0, 2, 0, 0, 0, 0, 0)

            If (frmMain.GetFuType(0) >= 0) Then
                X1 = Hensu.KihonPF3.X - Hyohen2
                Y1 = Hensu.KihonPF3.Y
                X2 = Hensu.KihonP3.X - Hyohen2
                Y2 = Hensu.KihonP3.Y

                funCal_cvt(X1, Y1, Xc, Yc, X0, Y0, YX, Xs, Ys, Hvsource.X, Hvsource.Y)
                funCal_cvt(X2, Y2, Xc, Yc, X0, Y0, YX, Xs, Ys, Hv_fuhoned.X, Hv_fuhoned.Y)
                Hvclass = Marume.funMarume(GetSunpoValue(X1, Y1, X2, Y2), 0.001, 0) * 1000
                Call DrawSunpo_PZK(Hvsource.X, Hvsource.Y, Hv_fuhoned.X, Hv_fuhoned.Y, "", Hvclass, 0, NukiCount4, OutFileNum, NUM0, 0, 0, 2, 0, 0, 0, 0, 0)
            End If

            ' With no projection, the counter stays 1 and the overall dimension below shares it.
            ' Otherwise that dimension gets 2.
            NukiCount4 = NukiCount4 + 1
        End If

        KukoKei_ichi = 1
        KukoKei_Suuji = 0
        ' For positive GM, the counter drops from 2 to 1, so the G-to-M dimension shares the G
        ' dimension's value. Zero or negative GM keeps 2.
        If (Kagami_GM > 0.0) Then
            NukiCount3 = NukiCount3 - 1
            X1 = Kagami_cp : Y1 = Hensu.KihonPF3.Y
            X2 = Kagami_cp + Kagami_GM : Y2 = Hensu.KihonPF3.Y
            Hojo1.X = Kagami_cp : Hojo1.Y = (Hensu.KihonPF1.Y + Hensu.KihonPF3.Y) / 2
            Hojo2.X = Kagami_cp + Kagami_GM : Hojo2.Y = (Hensu.KihonPF1.Y + Hensu.KihonPF3.Y) / 2
        Else
            ' The end points are swapped so X1 is the smaller x. For example, G 1.2 and GM -0.3
            ' give X1 = 0.9 and X2 = 1.2.
            X1 = Kagami_cp + Kagami_GM : Y1 = Hensu.KihonPF3.Y
            X2 = Kagami_cp : Y2 = Hensu.KihonPF3.Y
            Hojo1.X = Kagami_cp + Kagami_GM : Hojo1.Y = (Hensu.KihonPF1.Y + Hensu.KihonPF3.Y) / 2
            Hojo2.X = Kagami_cp : Hojo2.Y = (Hensu.KihonPF1.Y + Hensu.KihonPF3.Y) / 2
        End If
        funCal_cvt(X1, Y1, Xc, Yc, X0, Y0, YX, Xs, Ys, Hvsource.X, Hvsource.Y)
        funCal_cvt(X2, Y2, Xc, Yc, X0, Y0, YX, Xs, Ys, Hv_fuhoned.X, Hv_fuhoned.Y)
        funCal_cvt(Hojo1.X, Hojo1.Y, Xc, Yc, X0, Y0, YX, Xs, Ys, Hojo1_cvt.X, Hojo1_cvt.Y)
        funCal_cvt(Hojo2.X, Hojo2.Y, Xc, Yc, X0, Y0, YX, Xs, Ys, Hojo2_cvt.X, Hojo2_cvt.Y)
        Hvclass = Marume.funMarume(GetSunpoValue(X1, Y1, X2, Y2), 0.001, 0) * 1000
        Call DrawSunpo_PZK(Hvsource.X, Hvsource.Y, Hv_fuhoned.X, Hv_fuhoned.Y, "", Hvclass, 0, NukiCount3, OutFileNum, NUM0, KukoKei_ichi, KukoKei_Suuji, 2, Hojo1_cvt.X, Hojo1_cvt.Y, Hojo2_cvt.X, Hojo2_cvt.Y, 3)

        ' Overall dimension from the PF3 level to the PF1 level at x = -Mat offsets.
        KukoKei_ichi = 0
        KukoKei_Suuji = NUM0
        X1 = Hensu.KihonPF3.X - Hyohen2 : Y1 = Hensu.KihonPF3.Y
        X2 = Hensu.KihonPF1.X - Hyohen2 : Y2 = Hensu.KihonPF1.Y
        funCal_cvt(X1, Y1, Xc, Yc, X0, Y0, YX, Xs, Ys, Hvsource.X, Hvsource.Y)
        funCal_cvt(X2, Y2, Xc, Yc, X0, Y0, YX, Xs, Ys, Hv_fuhoned.X, Hv_fuhoned.Y)
        Hvclass = Marume.funMarume(GetSunpoValue(X1, Y1, X2, Y2), 0.001, 0) * 1000
        Call DrawSunpo_PZK(Hvsource.X, Hvsource.Y, Hv_fuhoned.X, Hv_fuhoned.Y, "", Hvclass, 0, NukiCount4, OutFileNum, NUM0, 0, 0, 2, 0, 0, 0, 0, 0)


        '出力位置を決めてPrint mark
        X1 = Kagami_D - Hensu.Atu.Mat : Y1 = Hensu.KihonPF1.Y
        funCal_cvt(X1, Y1, Xc, Yc, X0, Y0, YX, Xs, Ys, Hvsource.X, Hvsource.Y)
        Hv_fuhoned.X = Hvsource.X
        Hv_fuhoned.Y = Hvsource.Y + 500
        Dim TempPointf_ As System.Drawing.PointF
        ' TempPointf_ takes the leader end with its X and Y swapped, the same Y-before-X order the
        ' records use.
        TempPointf_.X = Hv_fuhoned.Y
        TempPointf_.Y = Hv_fuhoned.X
        PrintLine(OutFileNum, "L " & Format(Hvsource.Y, "0") & WStr & Format(Hvsource.X, "0") & WStr & Format(Hv_fuhoned.Y, "0") & WStr & Format(Hv_fuhoned.X, "0") & " 0 1")
        ' Draw_SuiiMark_PZK writes its records into the same drawing file, so it must run before
        ' the files are closed.
        Draw_SuiiMark_PZK(OutFileNum, TempPointf_, 4)

        ' Both files are closed only here, after every record is written.
        FileClose(OutFileNum_PFM)
        FileClose(OutFileNum)
        ' Returns 0 on completion. There is no other return path.
        Return 0

    End Function

End Module
