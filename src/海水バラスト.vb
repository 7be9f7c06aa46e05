''' <summary>
''' Computes, for each face of Type 1 whose SB.BalAtu value is at least 0.0001, the area, second
''' moments and product of inertia of its section about the point GK_. Each section is split into a
''' rectangle and a right triangle, chosen by the face's Zo code, and every intermediate is stored
''' in that face's KB_ fields of Men. When a positive file number is passed, the faces are then
''' ordered by compartment and Y-axis and X-axis moment tables are written to that file with
''' PrintLine, reading only the stored KB_ values. The tables therefore rely on the computation loop
''' earlier in the same call. Shared state read here includes Men, MenN, SB, KihonP1 and RNumA.
''' </summary>
Module 海水バラスト
    '******************************************************************************
    '   Forの世界から抜け出し
    '   ２次モーメントの計算を行う
    '******************************************************************************
    Function Put_2JiMoment_Kakusitu(ByVal GK_ As PointF_, ByVal FNumpdt As Integer) As Double
        ' Compartment label such as "C4", built from a row letter and a column digit just before
        ' each pair of tables is printed.
        Dim IRA As String = ""
        ' Row letters A to H and column digits 1 to 8. The indexes used later must stay within
        ' 0..7, or the lookup throws IndexOutOfRangeException.
        Dim YA(7), XA(7) As String
        YA(0) = "A" : YA(1) = "B" : YA(2) = "C" : YA(3) = "D" : YA(4) = "E" : YA(5) = "F" : YA(6) = "G" : YA(7) = "H"
        XA(0) = "1" : XA(1) = "2" : XA(2) = "3" : XA(3) = "4" : XA(4) = "5" : XA(5) = "6" : XA(6) = "7" : XA(7) = "8"

        '------------------------------------------------------------
        '   ２次モーメント計算
        '------------------------------------------------------------
        For i As Integer = 0 To MenN - 1
            ' Only Type 1 faces get moments. Faces of every other type keep whatever KB_ values
            ' they already had.
            If Men(i).Type = 1 Then  '二重底側面の場合
                '残油体積が０でない場合
                If SB.BalAtu(Men(i).VNo, Men(i).HNo) >= 0.0001 Then

                    ' These locals are declared inside the loop with initialisers, so they restart
                    ' at zero for every face. The Zo = 0 path depends on this: it never sets
                    ' GXYS0, GYS0 or GXS0, so all triangle terms stay zero.
                    Dim GXS As Double = 0 : Dim GYS As Double = 0 : Dim GXYS0 As Double = 0 : Dim GYS0 As Double = 0
                    Dim AreaS As Double = 0 : Dim CtrP As New PointF_ : Dim GXS0 As Double = 0 : Dim GP3 As New PointF_
                    Dim GXK As Double = 0 : Dim GYK As Double = 0 : Dim GXK2 As Double = 0 : Dim GYK2 As Double = 0
                    Dim GXS2 As Double = 0 : Dim GYS2 As Double = 0 : Dim GXS02 As Double = 0 : Dim GYS02 As Double = 0
                    Dim GXYS As Double = 0 : Dim GXYS02 As Double = 0
                    Dim GX As PointF_ : Dim GY As PointF_ : Dim GZ As PointF_
                    Dim GP4 As PointF_ : Dim GP5 As PointF_ : Dim CtrP2 As PointF_

                    ' The first three vertices are always read, so every face handled here needs
                    ' at least three points in P.
                    GX = Men(i).P(0) : GY = Men(i).P(1) : GZ = Men(i).P(2)
                    GP4 = New PointF_ : GP5 = New PointF_ : CtrP2 = New PointF_
                    ' The fourth and fifth vertices are read only when N says they exist.
                    ' Otherwise GP4 and GP5 stay as freshly created PointF_ values and are still
                    ' shifted below.
                    If Men(i).N >= 4 Then : GP4 = Men(i).P(3) : End If : If Men(i).N >= 5 Then : GP5 = Men(i).P(4) : End If

                    'ZREFレベル分だけ基線を移動
                    Dim ZREFW As Double = KihonP1.Y

                    ' Every vertex Y is measured from KihonP1.Y before any distance to GK_ is
                    ' taken. Skipping one of these shifts would misplace that vertex vertically.
                    GX.Y = GX.Y - ZREFW
                    GY.Y = GY.Y - ZREFW
                    GZ.Y = GZ.Y - ZREFW
                    GP4.Y = GP4.Y - ZREFW
                    GP5.Y = GP5.Y - ZREFW

                    Dim C1 As Integer : Dim C2 As Integer

                    '左舷の場合
                    If Men(i).Zo = 0 Then
                        ' A plain rectangle. C2 = 0 cancels every triangle term in the sums
                        ' further down. Example, ignoring funMarume: GX = (0,0), GY = (2,0), GZ.Y
                        ' = 3 and GK_ at the origin give width 2, height 3, centre (1,1.5), area
                        ' 6, GXS2 = 6×1² = 6 and GYS2 = 6×1.5² = 13.5.
                        C1 = 1 : C2 = 0
                        GXS = Marume.funMarume(GY.X - GX.X, 0.001, 0)
                        GYS = Marume.funMarume(GZ.Y - GX.Y, 0.001, 0)
                        CtrP.X = (GY.X + GX.X) / 2 : CtrP.Y = (GZ.Y + GX.Y) / 2
                        GXK = Marume.funMarume(CtrP.X - GK_.X, 0.001, 0)
                        GYK = Marume.funMarume(CtrP.Y - GK_.Y, 0.001, 0)
                        AreaS = Marume.funMarume(GXS * GYS, 0.001, 0)

                        GXS2 = Marume.funMarume(AreaS * GXK ^ 2, 0.001, 0)
                        GYS2 = Marume.funMarume(AreaS * GYK ^ 2, 0.001, 0)
                        '右舷および、コミスクエアの場合
                    ElseIf Men(i).Zo = 1 Or Men(i).Zo = 2 Or Men(i).Zo = 3 Then

                        C1 = 1 : C2 = -1

                        ' The rectangle spans to whichever of GY and GP4 lies farther out, so it
                        ' encloses the whole outline. The triangle worked out below is then taken
                        ' away from it.
                        GXS = Marume.funMarume(Math.Max(GY.X, GP4.X) - GX.X, 0.001, 0)
                        GYS = Marume.funMarume(Math.Max(GZ.Y, GP4.Y) - GX.Y, 0.001, 0)
                        CtrP.X = (Math.Max(GY.X, GP4.X) + GX.X) / 2 : CtrP.Y = (Math.Max(GZ.Y, GP4.Y) + GX.Y) / 2
                        ' Zo 1, 2 and 3 each take the right-angle corner CtrP2 and the two legs
                        ' GXYS0 and GYS0 from different vertices. GP3, the mean of the three
                        ' corners, is the triangle's centroid.
                        If Men(i).Zo = 1 Then
                            If GY.X > GP4.X Then
                                CtrP2.X = Math.Max(GY.X, GP4.X) : CtrP2.Y = GP4.Y
                            Else
                                CtrP2.X = Math.Max(GY.X, GP4.X) : CtrP2.Y = GY.Y
                            End If
                            GXYS0 = Marume.funMarume(Math.Abs(GY.X - GP4.X), 0.001, 0)
                            GYS0 = GYS
                            GP3.X = (GY.X + GP4.X + CtrP2.X) / 3 : GP3.Y = (GY.Y + GP4.Y + CtrP2.Y) / 3
                        ElseIf Men(i).Zo = 2 Then
                            CtrP2.X = GY.X : CtrP2.Y = GX.Y : GXYS0 = GXS
                            GYS0 = Marume.funMarume(GY.Y - GX.Y, 0.001, 0)
                            GP3.X = (GY.X + GX.X + CtrP2.X) / 3 : GP3.Y = (GY.Y + GX.Y + CtrP2.Y) / 3
                        ElseIf Men(i).Zo = 3 Then
                            CtrP2.X = GP4.X : CtrP2.Y = GZ.Y : GXYS0 = GXS
                            GYS0 = Marume.funMarume(GZ.Y - GP4.Y, 0.001, 0)
                            GP3.X = (GZ.X + GP4.X + CtrP2.X) / 3 : GP3.Y = (GZ.Y + GP4.Y + CtrP2.Y) / 3
                        End If

                        GXK = Marume.funMarume(CtrP.X - GK_.X, 0.001, 0)  '長方形体積中心のＸ座標からの距離
                        GYK = Marume.funMarume(CtrP.Y - GK_.Y, 0.001, 0)  '長方形体積中心のＹ座標からの距離
                        GXK2 = Marume.funMarume(GP3.X - GK_.X, 0.001, 0)  '三角形体積中心のＸ座標からの距離
                        GYK2 = Marume.funMarume(GP3.Y - GK_.Y, 0.001, 0)  '三角形体積中心のＹ座標からの距離
                        AreaS = Marume.funMarume(GXS * GYS, 0.001, 0)     '長方形面積
                        ' With C2 = -1 the triangle area comes out negative. That sign carries
                        ' into GXS02, GYS02 and the product terms, so the triangle is subtracted
                        ' from the rectangle.
                        GXS0 = Marume.funMarume(C2 * GXYS0 * GYS0 * 0.5, 0.001, 0)

                        GXS2 = Marume.funMarume(AreaS * GXK ^ 2, 0.001, 0)          '長方形　X軸からの長方形面積中心の２次モーメント
                        GYS2 = Marume.funMarume(AreaS * GYK ^ 2, 0.001, 0)          '長方形　Y軸からの長方形面積中心の２次モーメント
                        GXS02 = Marume.funMarume(GXS0 * GXK2 ^ 2, 0.001, 0)         '三角形　X軸から三角形面積中心の２次モーメント
                        GYS02 = Marume.funMarume(GXS0 * GYK2 ^ 2, 0.001, 0)         '三角形　Y軸から三角形面積中心の２次モーメント

                        ' This value is recomputed with the same sign after the branches, so only
                        ' that later result reaches Men.
                        GXYS = Marume.funMarume(C2 * GXYS0 ^ 2 * GYS0 ^ 2 / 72, 0.001, 0)
                        GXYS02 = Marume.funMarume(GXYS + GXS0 * GXK2 * GYK2, 0.001, 0)

                        '艏、船尾の場合
                    ElseIf Men(i).Zo = 4 Or Men(i).Zo = 5 Then

                        ' A triangle alone. C1 = 0 drops every rectangle term from the totals, and
                        ' C2 = 1 keeps the triangle positive. GXS, GYS, AreaS, GXK and GYK stay
                        ' zero on this path.
                        C1 = 0 : C2 = 1

                        ' Zo 4 takes its legs from GY.X and GZ.Y, while Zo 5 swaps them and uses
                        ' GZ.X and GY.Y. Both paths use the mean of all three vertices as the
                        ' centroid.
                        If Men(i).Zo = 4 Then
                            GXYS0 = Marume.funMarume(GY.X - GX.X, 0.001, 0) : GYS0 = Marume.funMarume(GZ.Y - GX.Y, 0.001, 0)
                            GP3.X = (GX.X + GY.X + GZ.X) / 3 : GP3.Y = (GX.Y + GY.Y + GZ.Y) / 3
                        Else
                            GXYS0 = Marume.funMarume(GZ.X - GX.X, 0.001, 0) : GYS0 = Marume.funMarume(GY.Y - GX.Y, 0.001, 0)
                            GP3.X = (GX.X + GY.X + GZ.X) / 3 : GP3.Y = (GX.Y + GY.Y + GZ.Y) / 3
                        End If

                        GXK2 = Marume.funMarume(GP3.X - GK_.X, 0.001, 0)  '三角形体積中心のＸ座標からの距離
                        GYK2 = Marume.funMarume(GP3.Y - GK_.Y, 0.001, 0)  '三角形体積中心のＹ座標からの距離
                        ' Half of base times height, with no C2 factor because C2 is +1 here
                        ' anyway.
                        GXS0 = Marume.funMarume(GXYS0 * GYS0 * 0.5, 0.001, 0)
                        GXS02 = Marume.funMarume(GXS0 * GXK2 ^ 2, 0.001, 0)         '三角形　X軸から三角形面積中心の２次モーメント
                        GYS02 = Marume.funMarume(GXS0 * GYK2 ^ 2, 0.001, 0)         '三角形　Y軸から三角形面積中心の２次モーメント

                    ElseIf Men(i).Zo = 6 Or Men(i).Zo = 7 Then

                        ' Same rectangle-minus-triangle scheme as Zo 1 to 3. Here the rectangle
                        ' reaches from GX to GP5.X horizontally and up to GZ.Y.
                        C1 = 1 : C2 = -1

                        GXS = Marume.funMarume(GP5.X - GX.X, 0.001, 0)
                        GYS = Marume.funMarume(GZ.Y - GX.Y, 0.001, 0)
                        CtrP.X = (GP5.X + GX.X) / 2 : CtrP.Y = (GZ.Y + GX.Y) / 2

                        ' Zo 6 cuts the triangle between GP4 and GP5, and Zo 7 cuts it between GY
                        ' and GP5. In each case the right-angle corner CtrP2 is built from one
                        ' coordinate of each.
                        If Men(i).Zo = 6 Then
                            CtrP2.X = GY.X : CtrP2.Y = GZ.Y
                            GXYS0 = Marume.funMarume(GP5.X - GP4.X, 0.001, 0) : GYS0 = Marume.funMarume(GP4.Y - GP5.Y, 0.001, 0)
                            GP3.X = (GP4.X + GP5.X + CtrP2.X) / 3 : GP3.Y = (GP4.Y + GP5.Y + CtrP2.Y) / 3
                        ElseIf Men(i).Zo = 7 Then
                            CtrP2.X = GP5.X : CtrP2.Y = GY.Y
                            GXYS0 = Marume.funMarume(GP5.X - GY.X, 0.001, 0) : GYS0 = Marume.funMarume(GP5.Y - GY.Y, 0.001, 0)
                            GP3.X = (GY.X + GP5.X + CtrP2.X) / 3 : GP3.Y = (GY.Y + GP5.Y + CtrP2.Y) / 3
                        End If

                        GXK = Marume.funMarume(CtrP.X - GK_.X, 0.001, 0)  '長方形体積中心のＸ座標からの距離
                        GYK = Marume.funMarume(CtrP.Y - GK_.Y, 0.001, 0)  '長方形体積中心のＹ座標からの距離
                        GXK2 = Marume.funMarume(GP3.X - GK_.X, 0.001, 0)  '三角形体積中心のＸ座標からの距離
                        GYK2 = Marume.funMarume(GP3.Y - GK_.Y, 0.001, 0)  '三角形体積中心のＹ座標からの距離
                        AreaS = Marume.funMarume(GXS * GYS, 0.001, 0)     '長方形面積
                        GXS0 = Marume.funMarume(C2 * GXYS0 * GYS0 * 0.5, 0.001, 0)

                        GXS2 = Marume.funMarume(AreaS * GXK ^ 2, 0.001, 0)          '長方形　X軸からの長方形面積中心の２次モーメント
                        GYS2 = Marume.funMarume(AreaS * GYK ^ 2, 0.001, 0)          '長方形　Y軸からの長方形面積中心の２次モーメント
                        GXS02 = Marume.funMarume(GXS0 * GXK2 ^ 2, 0.001, 0)         '三角形　X軸から三角形面積中心の２次モーメント
                        GYS02 = Marume.funMarume(GXS0 * GYK2 ^ 2, 0.001, 0)         '三角形　Y軸から三角形面積中心の２次モーメント

                    End If

                    ' Centroidal second moments: b³h/12 for the rectangle and b³h/36 for the
                    ' triangle, in each direction. The triangle terms are signed by C2. In the Zo
                    ' 0 example, GKBIX4 = 2³×3/12 = 2 and GKBIY4 = 2×3³/12 = 4.5.
                    Dim GKBIX4 As Double = GXS ^ 3 * GYS / 12
                    Dim GKBIY4 As Double = GXS * GYS ^ 3 / 12
                    Dim GKBIX3 As Double = C2 * GXYS0 ^ 3 * GYS0 / 36
                    Dim GKBIY3 As Double = C2 * GXYS0 * GYS0 ^ 3 / 36

                    ' Each part's own moment plus its transfer term (area times squared distance
                    ' of its centroid from GK_), following the parallel-axis theorem.
                    Dim GKBIX4S As Double = GKBIX4 + GXS2
                    Dim GKBIY4S As Double = GKBIY4 + GYS2
                    Dim GKBIX3S As Double = GKBIX3 + GXS02
                    Dim GKBIY3S As Double = GKBIY3 + GYS02

                    ' Totals over both parts. C1 switches the rectangle off for Zo 4 and 5. In the
                    ' Zo 0 example, GIX0S = 2, GXS0S = 6 and GIXS = 8.
                    Dim GIX0S As Double = C1 * GKBIX4 + GKBIX3
                    Dim GIY0S As Double = C1 * GKBIY4 + GKBIY3
                    Dim GXS0S As Double = C1 * GXS2 + GXS02
                    Dim GYS0S As Double = C1 * GYS2 + GYS02

                    ' Total moment about GK_ equals the summed centroidal moments plus the summed
                    ' transfer terms.
                    Dim GIXS As Double = GIX0S + GXS0S
                    Dim GIYS As Double = GIY0S + GYS0S

                    ' Everything the tables print is stored on the face here. The printing section
                    ' reads only these fields, so any quantity added to a table must be saved in
                    ' this block first.
                    Men(i).KB_LX4 = GXS : Men(i).KB_LY4 = GYS : Men(i).KB_LX3 = GXYS0 : Men(i).KB_LY3 = GYS0
                    Men(i).KB_IX04 = GKBIX4 : Men(i).KB_IX03 = GKBIX3
                    Men(i).KB_IY04 = GKBIY4 : Men(i).KB_IY03 = GKBIY3
                    Men(i).KB_S4 = AreaS : Men(i).KB_S3 = GXS0
                    Men(i).KB_EX4 = GXK : Men(i).KB_EY4 = GYK : Men(i).KB_EX3 = GXK2 : Men(i).KB_EY3 = GYK2
                    Men(i).KB_SEX4 = GXS2 : Men(i).KB_SEX3 = GXS02 : Men(i).KB_SEY4 = GYS2 : Men(i).KB_SEY3 = GYS02
                    Men(i).KB_IX4 = GKBIX4S : Men(i).KB_IX3 = GKBIX3S : Men(i).KB_IY4 = GKBIY4S : Men(i).KB_IY3 = GKBIY3S
                    Men(i).KB_IX0S = GIX0S : Men(i).KB_SEXS = GXS0S : Men(i).KB_IXS = GIXS
                    Men(i).KB_IY0S = GIY0S : Men(i).KB_SEYS = GYS0S : Men(i).KB_IYS = GIYS
                    ' Product of inertia of the rectangle about GK_: its area times both centroid
                    ' offsets.
                    Men(i).KB_IXY4 = Marume.funMarume(AreaS * GXK * GYK, 0.001, 0)

                    ' Centroidal product of inertia of the right triangle, b²h²/72, signed by C2.
                    ' It is then shifted to GK_ by adding the triangle area times both centroid
                    ' offsets.
                    GXYS = Marume.funMarume(GXYS0 ^ 2 * GYS0 ^ 2 / 72, 0.001, 0)
                    GXYS = C2 * GXYS
                    GXYS02 = Marume.funMarume(GXYS + GXS0 * GXK2 * GYK2, 0.001, 0)

                    Men(i).KB_IXY03 = GXYS
                    Men(i).KB_IXY3 = GXYS02

                End If
            End If
        Next i


        ' A file number of zero or less skips all output. The moments are still stored on each
        ' face.
        If FNumpdt > 0 Then
            '----------------------------------------------------
            'まず、ソート(NO順に並びかえ)
            '---------------------------------------------------
            Dim jun(50 + 25 - 1) As Integer
            ' Both arrays hold 75 slots, so MenN must not exceed 75.
            Dim Sorton(50 + 25 - 1) As Integer
            For i As Integer = 0 To MenN - 1
                If Men(i).Type = 1 Then
                    jun(i) = i
                    ' Sort key is row × 10 + column, where the row is RNumA - VNo - 1. For
                    ' example, RNumA = 4, VNo = 1 and HNo = 3 give key 23, and the later label
                    ' "C4". Keeping columns in order requires HNo below 10.
                    Sorton(i) = (RNumA - Men(i).VNo - 1) * 10 + Men(i).HNo
                End If
            Next
            ' Exchange sort that swaps jun and Sorton together, so jun ends up listing face
            ' indexes in key order.
            For i As Integer = 0 To MenN - 1 - 1
                For j As Integer = i + 1 To MenN - 1
                    If Sorton(i) > Sorton(j) Then
                        Swap(jun(i), jun(j)) : Swap(Sorton(i), Sorton(j))
                    End If
                Next
            Next

            '-------------------------------------------
            '断面二次モーメントの表を出力
            '--------------------------
            For i As Integer = 0 To MenN - 1
                '二重底側面の場合
                If Men(jun(i)).Type = 1 Then
                    '残油体積が０でない場合
                    If SB.BalAtu(Men(jun(i)).VNo, Men(jun(i)).HNo) >= 0.0001 Then
                        ' Same row and column indexes as the sort key, turned into a letter and a
                        ' digit through YA and XA.
                        IRA = YA(RNumA - Men(jun(i)).VNo - 1) & XA(Men(jun(i)).HNo)

                        ' Single-part shapes (Zo 0, 4, 5) get "$R  9" and two-part shapes get "$R
                        ' 15". The same choice is repeated before the X-axis table.
                        If Men(jun(i)).Zo = 0 Or Men(jun(i)).Zo = 4 Or Men(jun(i)).Zo = 5 Then
                            PrintLine(FNumpdt, "$R  9")
                        Else
                            PrintLine(FNumpdt, "$R  15")
                        End If

                        PrintLine(FNumpdt, "$0  2行.pfm")
                        PrintLine(FNumpdt, "01     Ｙ軸に関する断面二次モーメント(隔室" & IRA & ")")
                        PrintLine(FNumpdt, "$0  1行.pfm")
                        PrintLine(FNumpdt, "$H  I表HY.pfm")
                        PrintLine(FNumpdt, "$0  I表HY.pfm")

                        ' The rectangle block is skipped for triangle-only faces, and the triangle
                        ' block is skipped for Zo 0. The total block is written only when both
                        ' parts exist.
                        If Men(jun(i)).Zo <> 4 And Men(jun(i)).Zo <> 5 Then
                            PrintLine(FNumpdt, "$0  I表Body.pfm")
                            PrintLine(FNumpdt, "03  " & Format_DP(12, 3, Men(jun(i)).KB_S4))
                            PrintLine(FNumpdt, "$0  I表Body.pfm")
                            PrintLine(FNumpdt, "00  矩形部")
                            ' The "$U3$Z" marker follows the length that the formula cubes. Here
                            ' that is LX, matching KB_IX04 = LX³×LY/12 printed under the Y-axis
                            ' heading.
                            PrintLine(FNumpdt, "01   " & Format_DP(6, 3, Men(jun(i)).KB_LX4) & "$U3$Z×" & Format_DP(6, 3, Men(jun(i)).KB_LY4) & "×1/12")
                            PrintLine(FNumpdt, "02  " & Format_DP(12, 3, Men(jun(i)).KB_IX04))
                            PrintLine(FNumpdt, "03  " & Format_DP(12, 3, Men(jun(i)).KB_EX4))
                            PrintLine(FNumpdt, "04  " & Format_DP(12, 3, Men(jun(i)).KB_IX4))
                            PrintLine(FNumpdt, "$0  I表Body.pfm /F")
                            PrintLine(FNumpdt, "03  " & Format_DP(12, 3, Men(jun(i)).KB_SEX4))
                        End If

                        If Men(jun(i)).Zo <> 0 Then
                            PrintLine(FNumpdt, "$0  I表Body.pfm")
                            PrintLine(FNumpdt, "03  " & Format_DP(12, 3, Men(jun(i)).KB_S3))
                            PrintLine(FNumpdt, "$0  I表Body.pfm")
                            PrintLine(FNumpdt, "00  三角形部")
                            PrintLine(FNumpdt, "01   " & Format_DP(6, 3, Men(jun(i)).KB_LX3) & "$U3$Z×" & Format_DP(6, 3, Men(jun(i)).KB_LY3) & "×1/36")
                            PrintLine(FNumpdt, "02  " & Format_DP(12, 3, Men(jun(i)).KB_IX03))
                            PrintLine(FNumpdt, "03  " & Format_DP(12, 3, Men(jun(i)).KB_EX3))
                            PrintLine(FNumpdt, "04  " & Format_DP(12, 3, Men(jun(i)).KB_IX3))
                            PrintLine(FNumpdt, "$0  I表Body.pfm /F")
                            PrintLine(FNumpdt, "03  " & Format_DP(12, 3, Men(jun(i)).KB_SEX3))
                        End If

                        ' Totals are printed only for faces with both a rectangle and a triangle.
                        ' For single-part faces the part's own row already gives the whole moment.
                        If Men(jun(i)).Zo <> 0 And Men(jun(i)).Zo <> 4 And Men(jun(i)).Zo <> 5 Then
                            PrintLine(FNumpdt, "$0  I表Body.pfm")
                            PrintLine(FNumpdt, "$0  I表Body.pfm")
                            PrintLine(FNumpdt, "00  合計")
                            PrintLine(FNumpdt, "02  " & Format_DP(12, 3, Men(jun(i)).KB_IX0S))
                            PrintLine(FNumpdt, "04  " & Format_DP(12, 3, Men(jun(i)).KB_IXS))
                            PrintLine(FNumpdt, "$0  I表Body.pfm /F")
                            PrintLine(FNumpdt, "03  " & Format_DP(12, 3, Men(jun(i)).KB_SEXS))
                        End If

                        ' "$H  " is written after each table, once for the Y-axis table and once
                        ' for the X-axis table.
                        PrintLine(FNumpdt, "$H  ")

                        If Men(jun(i)).Zo = 0 Or Men(jun(i)).Zo = 4 Or Men(jun(i)).Zo = 5 Then
                            PrintLine(FNumpdt, "$R  9")
                        Else
                            PrintLine(FNumpdt, "$R  15")
                        End If

                        PrintLine(FNumpdt, "$0  2行.pfm")
                        ' The X-axis table repeats the Y-axis layout but prints the IY, EY and SEY
                        ' fields. The "$U3$Z" marker moves after LY, which is the length cubed in
                        ' KB_IY04.
                        PrintLine(FNumpdt, "01     Ｘ軸に関する断面二次モーメント(隔室" & IRA & ")")
                        PrintLine(FNumpdt, "$0  1行.pfm")
                        PrintLine(FNumpdt, "$H  I表HX.pfm")
                        PrintLine(FNumpdt, "$0  I表HX.pfm")

                        If Men(jun(i)).Zo <> 4 And Men(jun(i)).Zo <> 5 Then
                            PrintLine(FNumpdt, "$0  I表Body.pfm")
                            PrintLine(FNumpdt, "03  " & Format_DP(12, 3, Men(jun(i)).KB_S4))
                            PrintLine(FNumpdt, "$0  I表Body.pfm")
                            PrintLine(FNumpdt, "00  矩形部")
                            PrintLine(FNumpdt, "01   " & Format_DP(6, 3, Men(jun(i)).KB_LX4) & "×" & Format_DP(6, 3, Men(jun(i)).KB_LY4) & "$U3$Z×1/12")
                            PrintLine(FNumpdt, "02  " & Format_DP(12, 3, Men(jun(i)).KB_IY04))
                            PrintLine(FNumpdt, "03  " & Format_DP(12, 3, Men(jun(i)).KB_EY4))
                            PrintLine(FNumpdt, "04  " & Format_DP(12, 3, Men(jun(i)).KB_IY4))
                            PrintLine(FNumpdt, "$0  I表Body.pfm /F")
                            PrintLine(FNumpdt, "03  " & Format_DP(12, 3, Men(jun(i)).KB_SEY4))
                        End If

                        If Men(jun(i)).Zo <> 0 Then
                            PrintLine(FNumpdt, "$0  I表Body.pfm")
                            PrintLine(FNumpdt, "03  " & Format_DP(12, 3, Men(jun(i)).KB_S3))
                            PrintLine(FNumpdt, "$0  I表Body.pfm")
                            PrintLine(FNumpdt, "00  三角形部")
                            PrintLine(FNumpdt, "01   " & Format_DP(6, 3, Men(jun(i)).KB_LX3) & "×" & Format_DP(6, 3, Men(jun(i)).KB_LY3) & "$U3$Z×1/36")
                            PrintLine(FNumpdt, "02  " & Format_DP(12, 3, Men(jun(i)).KB_IY03))
                            PrintLine(FNumpdt, "03  " & Format_DP(12, 3, Men(jun(i)).KB_EY3))
                            PrintLine(FNumpdt, "04  " & Format_DP(12, 3, Men(jun(i)).KB_IY3))
                            PrintLine(FNumpdt, "$0  I表Body.pfm /F")
                            PrintLine(FNumpdt, "03  " & Format_DP(12, 3, Men(jun(i)).KB_SEY3))
                        End If

                        If Men(jun(i)).Zo <> 0 And Men(jun(i)).Zo <> 4 And Men(jun(i)).Zo <> 5 Then
                            PrintLine(FNumpdt, "$0  I表Body.pfm")
                            PrintLine(FNumpdt, "$0  I表Body.pfm")
                            PrintLine(FNumpdt, "00  合計")
                            PrintLine(FNumpdt, "02  " & Format_DP(12, 3, Men(jun(i)).KB_IY0S))
                            PrintLine(FNumpdt, "04  " & Format_DP(12, 3, Men(jun(i)).KB_IYS))
                            PrintLine(FNumpdt, "$0  I表Body.pfm /F")
                            PrintLine(FNumpdt, "03  " & Format_DP(12, 3, Men(jun(i)).KB_SEYS))
                        End If

                        PrintLine(FNumpdt, "$H  ")
                    End If
                End If
            Next i
        End If

        ' The return value is always 0. Results reach callers only through the KB_ fields of Men
        ' and through the output file.
        Put_2JiMoment_Kakusitu = 0
    End Function

    '******************************************************************************
    '   面積中心Ｇ位置の計算
    '******************************************************************************
    Function CalG_Kakusitu_Kakusitu(ByVal GK_ As PointF_, ByVal FNumpdt As Integer) As Double

    End Function

End Module
