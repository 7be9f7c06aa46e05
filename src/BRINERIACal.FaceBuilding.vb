Option Strict Off
Option Explicit On

Partial Module BRINERIACal

    ''' <summary>
    ''' Rebuilds Men from scratch out of the main form's dimensions, then copies every appended node
    ''' point into KP and KPN. Sw is not read.
    ''' </summary>
    Public Sub NumberingAll(Optional ByVal Sw As Integer = 0)

        ' i drives the short copy loops and the two passes over Men, j walks the column numbers
        ' during the AA split, and k appends the two midpoints there. None of them carries a value
        ' from one section into the next.
        Dim i, j, k As Integer

        ' WKP is the next free index in WP and, at the end, the number of points copied into KP.
        ' Every append writes WP(WKP) first and then increments it, so a block that reads WP(WKP -
        ' 1) sees the point it has just written.
        Dim WKP As Integer
        ' WP collects the node points of the run in the order the faces are built. It is copied
        ' into KP only after all faces exist, so this routine writes nothing to KP while faces are
        ' still being added.
        Dim WP() As PointF_
        ' WWP holds the corners of the face being built and is handed to MenTuika with a count of
        ' 3, 4 or 5. It is not cleared between faces, so each block sets every slot up to the
        ' count it passes.
        Dim WWP() As PointF_
        ' KCtr is the next KNo to hand out to a Type 1 entry. It starts at 1 on each run, so KNo
        ' numbering restarts whenever this routine rebuilds Men.
        Dim KCtr As Integer

        ' Yi and Xil are both evaluated at the Y of the row-index-1 edge, and Xir and Xie at the Y
        ' of the row-index-0 edge, because SPx and EPx share one Y while SPy and EPy share the
        ' other.
        Dim Yi As Double
        Dim Xil As Double
        Dim Xir As Double
        Dim Xie As Double
        ' SPx and EPx are the start and end corners on the edge whose Y comes from GetKaku(row, 1,
        ' 0). SPy and EPy are the matching corners on the edge from GetKaku(row, 0, 0). SPx and
        ' SPy share a start X and EPx and EPy share an end X, so each cell is an axis-aligned
        ' rectangle before it is cut.
        Dim SPx As PointF_
        Dim SPy As PointF_

        Dim EPx As PointF_
        Dim EPy As PointF_

        ' CPe and CPw receive the crossings on the end and start edges, which have constant X. DPw
        ' and DPe receive the crossings on the row-index-0 and row-index-1 edges, which have
        ' constant Y. Each is rounded to 0.001 before any comparison uses it.
        Dim CPe As PointF_
        Dim CPw As PointF_
        Dim DPe As PointF_
        Dim DPw As PointF_
        ' P and Kta are set in each cell from the same form values, so the cut line is identical
        ' for all cells of one run.
        Dim P As PointF_
        Dim Kta As PointF_

        ' KtaN to KtdN hold the flags funCal_ktn returns for the four cell edges. The shape
        ' branches use the crossing point of an edge whose flag is 0, and the snapping block
        ' writes 1 or 0 to move a crossing onto a neighbouring edge.
        Dim KtaN As Integer
        Dim KtbN As Integer
        Dim KtcN As Integer
        Dim KtdN As Integer
        ' WZo is the shape code passed to MenCheck and stored as Zo: 0 for a whole cell, 1 to 3
        ' for cut four-point shapes, 4 and 5 for triangles, and 6 and 7 for pentagons. The offset
        ' pass later chooses its formulas from this code.
        Dim WZo As Integer

        ' wSunpo is the snapping distance. Crossings closer than this to a corner are moved onto
        ' that corner, and the fallback shapes are tried only when a dropped point lies closer
        ' than this.
        Dim wSunpo As Double
        ' Gensoku3 is the row, passed as the first GetKaku argument with third index 0. Gensoku1
        ' is the column, passed as the first argument with third index 1 or 2. Both are handed to
        ' SetMenJI with each Type 1 entry.
        Dim Gensoku3 As Integer
        Dim Gensoku1 As Integer
        ' WTxtθ is read again from the form for each Type 1 entry. The cut step compares the form
        ' value with 90, and the offset step passes it through Radians before each trig call.
        Dim WTxtθ As Double

        ' WdpA is taken from Atu.Hanti for each Type 1 entry. It is the base distance that each
        ' XH, YH and SH point moves by, either directly or after division or multiplication by a
        ' trig value.
        Dim WdpA As Double

        ' On -1 the routine returns before anything is reset, so Men, MenN, KP and KPN keep what
        ' the previous run left.
        If SunpoCheck(1) = -1 Then Exit Sub

        ' WP has indices 0 to 512, and every appended point increments WKP. The total appended
        ' here must stay within that bound, or the assignment throws. WWP has five slots because
        ' the Zo 6 and 7 shapes use WWP(4).
        ReDim WP(512)
        ' Both arrays are local and are created again on each run. Between calls, results carry
        ' over only through Men, MenN, KP and KPN.
        ReDim WWP(4)
        '--------------------------------------------------------------------------

        MenN = 0
        ' Men starts again with one element. Each new entry is written at index MenN, and MenN is
        ' incremented right after.
        ReDim Men(MenN)

        '-----------------------------------------------------------
        'リンク情報の初期化
        '-----------------------------------------------------------
        KihonP1.ini()
        KihonP2.ini()
        KihonP3.ini()
        KihonP4.ini()

        ' The base points are not declared in this routine, so they are reset here on each run
        ' before any coordinate is assigned. Fields that the assignments below do not touch keep
        ' whatever ini leaves in them.
        KihonPF1.ini()
        KihonPF2.ini()
        KihonPF3.ini()
        KihonPF4.ini()

        ' PF1 sits at the origin and PF3 directly above it at GetH(0). For GetKtype ≤ 2 the right
        ' side is vertical at GetH(1). Otherwise PF2 and PF4 take their X from GetL1L2(2) and
        ' GetL1L2(1).
        KihonPF1.X = 0
        KihonPF1.Y = 0
        ' Example for GetKtype ≤ 2, with GetH(0) = 3000 and GetH(1) = 5000: PF1 = (0, 0), PF2 =
        ' (5000, 0), PF3 = (0, 3000) and PF4 = (5000, 3000), a plain rectangle.
        If frmMain.GetKtype <= 2 Then
            KihonPF2.X = frmMain.GetH(1)
        Else
            ' Example for GetKtype > 2, with GetL1L2(2) = 6000, GetL1L2(1) = 4000 and GetH(0) =
            ' 3000: PF2 = (6000, 0) and PF4 = (4000, 3000). The right side slants, so each later
            ' right-hand X has to be derived from it at its own Y.
            KihonPF2.X = frmMain.GetL1L2(2)
        End If
        KihonPF2.Y = KihonPF1.Y
        KihonPF3.X = KihonPF1.X
        KihonPF3.Y = frmMain.GetH(0)
        If frmMain.GetKtype <= 2 Then
            KihonPF4.X = frmMain.GetH(1)
        Else
            KihonPF4.X = frmMain.GetL1L2(1)
        End If
        KihonPF4.Y = KihonPF3.Y

        ' The P outline is inset from the PF outline: GetF(1) up from the bottom and GetF(0) down
        ' from the top. For GetKtype > 2, the right-hand X comes from HireiHaibun on the PF2–PF4
        ' ends at the inset Y.
        KihonP1.X = KihonPF1.X
        ' Example with GetF(1) = 600, GetF(0) = 400 and GetH(0) = 3000: P1.Y = 600 and P3.Y =
        ' 2600, so the P outline is 2000 high. P1 and P3 keep X = 0.
        KihonP1.Y = KihonPF1.Y + frmMain.GetF(1)
        If frmMain.GetKtype <= 2 Then
            KihonP2.X = frmMain.GetH(1)
            KihonP2.Y = KihonP1.Y
        Else
            KihonP2.Y = KihonP1.Y
            ' Y is set before X because HireiHaibun reads KihonP2.Y as the height to evaluate at;
            ' swapping the two lines would pass the Y that ini left. The arguments are the two X
            ' values, then the Y values of the same two points, then the height.
            KihonP2.X = HireiHaibun(KihonPF2.X, KihonPF4.X, KihonPF2.Y, KihonPF4.Y, KihonP2.Y)
        End If
        KihonP3.X = KihonP1.X
        KihonP3.Y = KihonPF3.Y - frmMain.GetF(0)
        If frmMain.GetKtype <= 2 Then
            KihonP4.X = frmMain.GetH(1)
            KihonP4.Y = KihonP3.Y
        Else
            ' KihonP4.Y must hold the inset top before the next call reads it, for the same reason
            ' as for P2.
            KihonP4.Y = KihonP3.Y
            KihonP4.X = HireiHaibun(KihonPF2.X, KihonPF4.X, KihonPF2.Y, KihonPF4.Y, KihonP4.Y)
        End If

        '2013.12.09 条数増やす対応
        KihonPF1.X = funMarume(KihonPF1.X, 0.001)
        ' Every base point goes through funMarume(…, 0.001) before any face or node is built from
        ' it, so WP and Men hold the same rounded values.
        KihonPF1.Y = funMarume(KihonPF1.Y, 0.001)
        ' The HireiHaibun calls above read PF2 and PF4 before this rounding, so P2.X and P4.X are
        ' derived from unrounded values and then rounded themselves in the block that follows.
        KihonPF2.X = funMarume(KihonPF2.X, 0.001)
        KihonPF2.Y = funMarume(KihonPF2.Y, 0.001)
        KihonPF3.X = funMarume(KihonPF3.X, 0.001)
        KihonPF3.Y = funMarume(KihonPF3.Y, 0.001)
        KihonPF4.X = funMarume(KihonPF4.X, 0.001)
        KihonPF4.Y = funMarume(KihonPF4.Y, 0.001)
        KihonP1.X = funMarume(KihonP1.X, 0.001)
        KihonP1.Y = funMarume(KihonP1.Y, 0.001)
        KihonP2.X = funMarume(KihonP2.X, 0.001)
        KihonP2.Y = funMarume(KihonP2.Y, 0.001)
        KihonP3.X = funMarume(KihonP3.X, 0.001)
        KihonP3.Y = funMarume(KihonP3.Y, 0.001)
        KihonP4.X = funMarume(KihonP4.X, 0.001)
        KihonP4.Y = funMarume(KihonP4.Y, 0.001)
        '2013.12.09 条数増やす対応

        '-----------------------------------------------------------
        WKP = 0
        ' WP(0) to WP(3) are always PF1 to PF4 in this order, so KP(0) to KP(3) end up holding
        ' them as well.
        WP(WKP) = KihonPF1
        WKP = WKP + 1
        WP(WKP) = KihonPF2
        WKP = WKP + 1
        WP(WKP) = KihonPF3
        WKP = WKP + 1
        WP(WKP) = KihonPF4
        WKP = WKP + 1
        ' WP(0) to WP(3) reach WWP in the order PF1, PF2, PF3, PF4. Each four-point face built
        ' here lists its corners as first edge start, first edge end, second edge start, second
        ' edge end, not in order around the outline.
        For i = 0 To 3
            WWP(i) = WP(i)
        Next i
        ' Each face is added in the same sequence. MenTuika appends at index MenN, the fields are
        ' written and SetMenLNN is called on that index in either order, and only then is MenN
        ' incremented. Moving the increment earlier would put the fields on the next, unused slot.
        MenTuika(4, WWP)
        ' Men(0) is the PF outline and Men(1) the inset P outline. Both are added on each run that
        ' passes SunpoCheck, before any optional face.
        Men(MenN).Type = 0 '基本面
        Men(MenN).Zo = 0   '基本面はZo=0
        SetMenLNN(MenN)
        MenN = MenN + 1

        ' P1 to P4 are not appended to WP here. They are added only when the matching GetF value
        ' is above 0.0001.
        WWP(0) = KihonP1
        WWP(1) = KihonP2
        WWP(2) = KihonP3
        WWP(3) = KihonP4
        MenTuika(4, WWP)
        Men(MenN).Type = 0 '基本面
        Men(MenN).Zo = 1   '基本面はZo =1
        SetMenLNN(MenN)
        MenN = MenN + 1

        '-----------------------------------------------------------
        'frmMain.kt() = 1の時に床先端から上屋面への面を作成。敷鉄骨も作成する
        If KType = 1 Or KType = 4 Then
            ' The raised face needs GetKaku(RNumA - 2, ...), so it is built only when RNumA > 1.
            ' The two heights must also differ by more than 0.0001.
            If Math.Abs(KTakasa - YTakasa) > 0.0001 And RNumA > 1 Then
                '床高さ < 出幅先端の高さの場合 ＆ 出が２つ以上ある場合
                If KType = 1 Then
                    If YTakasa > KTakasa Then
                        WWP(0).X = KihonP1.X
                        ' GetKaku(RNumA - 2, 0, 0) is a row height read with third index 0, the
                        ' same kind of value the cell loop uses for SPy.Y. With RNumA = 3 it reads
                        ' row 1, and the new face spans from that height up to P3 and P4.
                        WWP(0).Y = frmMain.GetKaku(RNumA - 2, 0, 0)
                        WWP(1).X = KihonP2.X
                        WWP(1).Y = frmMain.GetKaku(RNumA - 2, 0, 0)

                        WWP(2) = KihonP3
                        WWP(3) = KihonP4

                    Else
                        WWP(0).X = KihonP1.X
                        ' When YTakasa is not above KTakasa, the lower edge is raised by Atu.KouY.
                        WWP(0).Y = frmMain.GetKaku(RNumA - 2, 0, 0) + Atu.KouY
                        WWP(1).X = KihonP2.X
                        WWP(1).Y = frmMain.GetKaku(RNumA - 2, 0, 0) + Atu.KouY

                        WWP(2) = KihonP3
                        WWP(3) = KihonP4
                    End If

                ElseIf KType = 4 Then
                    If YTakasa > KTakasa Then
                        WWP(0).X = KihonP1.X
                        WWP(0).Y = frmMain.GetKaku(RNumA - 2, 0, 0)
                        WWP(1).X = KihonP2.X
                        WWP(1).Y = frmMain.GetKaku(RNumA - 2, 0, 0)
                        ' This replaces the X set just above. It is the X that HireiHaibun gives
                        ' on the PF2–PF4 ends at the new Y.
                        WWP(1).X = HireiHaibun(KihonPF2.X, KihonPF4.X, KihonPF2.Y, KihonPF4.Y, WWP(1).Y)

                        WWP(2) = KihonP3
                        WWP(3) = KihonP4

                    Else
                        WWP(0).X = KihonP1.X
                        WWP(0).Y = frmMain.GetKaku(RNumA - 2, 0, 0) + Atu.KouY
                        WWP(1).X = KihonP2.X
                        WWP(1).Y = frmMain.GetKaku(RNumA - 2, 0, 0) + Atu.KouY
                        ' As in the branch above, the right-hand X is recomputed on the PF2–PF4
                        ' side at the raised height, so the lower-right corner of this face lies
                        ' on the slanted outline.
                        WWP(1).X = HireiHaibun(KihonPF2.X, KihonPF4.X, KihonPF2.Y, KihonPF4.Y, WWP(1).Y)

                        WWP(2) = KihonP3
                        WWP(3) = KihonP4
                    End If
                End If
                ' Only the two new lower corners go into WP. P3 and P4 are appended only by the
                ' F(0) block further down.
                For i = 0 To 1
                    WP(WKP) = WWP(i)
                    WKP = WKP + 1
                Next i
                ' This face is stored as Type 0 like the two outlines, and its Zo 2 is what sets
                ' it apart from them in Men.
                MenTuika(4, WWP)
                Men(MenN).Type = 0 '基本面w
                Men(MenN).Zo = 2   '傾斜面はZo=2
                SetMenLNN(MenN)
                MenN = MenN + 1
            End If
        End If

        '-----------------------------------------------------------
        '屋根上面の作成
        '付け庇に屋根面を作成
        If frmMain.GetF(1) > 0.0001 Then
            ' P1 and P2 enter WP here only when this strip exists. When GetF(1) is 0, P1.Y equals
            ' PF1.Y and the strip would have no height, so neither the face nor the points are
            ' added. Example: GetF(1) = 600 gives a strip from Y 0 to Y 600.
            WP(WKP) = KihonP1
            WKP = WKP + 1
            WP(WKP) = KihonP2
            WKP = WKP + 1
            WWP(0) = KihonPF1
            WWP(1) = KihonPF2
            WWP(2) = KihonP1
            WWP(3) = KihonP2
            MenTuika(4, WWP)
            ' Type 2 marks the two edge strips. The strip below the inset is tagged Zo 1, and the
            ' strip above it is tagged Zo 0.
            Men(MenN).Type = 2 '付け庇面
            Men(MenN).Zo = 1
            SetMenLNN(MenN)
            MenN = MenN + 1
        End If

        ' Example: GetH(0) = 3000 and GetF(0) = 400 put P3 and P4 at Y 2600, so this strip runs
        ' from 2600 up to PF3 and PF4 at 3000.
        If frmMain.GetF(0) > 0.0001 Then
            WP(WKP) = KihonP3
            WKP = WKP + 1
            WP(WKP) = KihonP4
            WKP = WKP + 1
            WWP(0) = KihonP3
            WWP(1) = KihonP4
            WWP(2) = KihonPF3
            WWP(3) = KihonPF4
            MenTuika(4, WWP)
            Men(MenN).Type = 2 '付け庇面
            Men(MenN).Zo = 0
            SetMenLNN(MenN)
            MenN = MenN + 1
        End If

        '------------------------------------------------------------
        '棟をつける
        If frmMain.GetFuType(1) = 0 Then
            ' FuType 0 adds a ridge line GetFuHanti(1) below P1 as the lower edge. FuType 1
            ' repeats the PF1/PF2–P1/P2 quad as Type 3. Any other value adds nothing.
            WP(WKP).X = KihonP1.X
            ' Example: P1.Y = 600 and GetFuHanti(1) = 150 put the ridge at Y 450, which is 150
            ' below the inset edge. The point is written straight into WP(WKP) and then copied to
            ' WWP, so WP and the face hold the same rounded value.
            WP(WKP).Y = funMarume(KihonP1.Y - frmMain.GetFuHanti(1), 0.001)
            WWP(0) = WP(WKP)
            WKP = WKP + 1
            If frmMain.GetKtype <= 2 Then
                WP(WKP).X = KihonP2.X
                '棟高さ＝直線面の方向によって高さが異なる．直線面の高さは1点の高さに合わせる
                WP(WKP).Y = WP(WKP - 1).Y
            Else
                ' Y is copied before X is computed because HireiHaibun takes WP(WKP).Y as the
                ' height. The right-hand point lies on the slanted PF2–PF4 side at the ridge
                ' height and is rounded to 0.001.
                WP(WKP).Y = WP(WKP - 1).Y
                WP(WKP).X = funMarume(HireiHaibun(KihonPF2.X, KihonPF4.X, KihonPF2.Y, KihonPF4.Y, WP(WKP).Y), 0.001)
            End If
            WWP(1) = WP(WKP)

            ' WKP advances only after WWP(1) has copied WP(WKP), so both ridge points end up in WP
            ' and in the face.
            WKP = WKP + 1
            WWP(2) = KihonP1
            WWP(3) = KihonP2
            MenTuika(4, WWP)
            Men(MenN).Type = 3 '付け庇先端面
            Men(MenN).Zo = 1
            SetMenLNN(MenN)
            MenN = MenN + 1

        ElseIf frmMain.GetFuType(1) = 1 Then
            ' This variant adds a second face over the same four corners as the GetF(1) strip and
            ' appends nothing to WP, so KP gains no points from it.
            WWP(0) = KihonPF1
            WWP(1) = KihonPF2
            WWP(2) = KihonP1
            WWP(3) = KihonP2
            MenTuika(4, WWP)
            Men(MenN).Type = 3 '付け庇先端面
            Men(MenN).Zo = 1
            SetMenLNN(MenN)
            MenN = MenN + 1
        End If

        '棟をつける
        If frmMain.GetFuType(0) = 0 Then
            ' Example: P3.Y = 2600 and GetFuHanti(0) = 150 put the top ridge at Y 2750, above the
            ' inset top edge.
            WP(WKP).X = KihonP3.X
            WP(WKP).Y = funMarume(KihonP3.Y + frmMain.GetFuHanti(0), 0.001)
            ' For the top ridge, the new points fill WWP(2) and WWP(3) and P3/P4 fill WWP(0) and
            ' WWP(1), so the ridge becomes the upper edge.
            WWP(2) = WP(WKP)
            WKP = WKP + 1
            If frmMain.GetKtype <= 2 Then
                WP(WKP).X = KihonP4.X
                '棟高さ＝直線面の方向によって高さが異なる．直線面の高さは1点の高さに合わせる
                WP(WKP).Y = WP(WKP - 1).Y
            Else
                WP(WKP).Y = WP(WKP - 1).Y
                ' The X here is interpolated on the P2–P4 ends, whereas the bottom ridge uses
                ' PF2–PF4.
                WP(WKP).X = funMarume(HireiHaibun(KihonP2.X, KihonP4.X, KihonP2.Y, KihonP4.Y, WP(WKP).Y), 0.001)
            End If
            WWP(3) = WP(WKP)
            WKP = WKP + 1

            WWP(0) = KihonP3
            WWP(1) = KihonP4
            MenTuika(4, WWP)
            Men(MenN).Type = 3 '付け庇先端面
            Men(MenN).Zo = 0
            SetMenLNN(MenN)
            MenN = MenN + 1

        ElseIf frmMain.GetFuType(0) = 1 Then
            ' As in the bottom variant, the corners of the GetF(0) strip are repeated as a Type 3
            ' face with Zo 0, and WP is left unchanged.
            WWP(0) = KihonP3
            WWP(1) = KihonP4
            WWP(2) = KihonPF3
            WWP(3) = KihonPF4
            MenTuika(4, WWP)
            Men(MenN).Type = 3 '付け庇先端面
            Men(MenN).Zo = 0
            SetMenLNN(MenN)
            MenN = MenN + 1
        End If

        '---面積作成開始-------------------------------
        KCtr = 1 'Ａ室面積カウンタを初期化
        ' wSunpo stays 0 unless KyuSyuSw = 1. In that case the snapping block below is skipped,
        ' and the "< wSunpo" fallbacks can only pass if GetSunpoValue returns a negative value.
        wSunpo = 0 '旧屋根法寸をサンポ処理に用いないように初期化
        ' KyuSyuValue is used only when KyuSyuSw is 1, and the snapping block inside the loop
        ' tests the same switch.
        If KyuSyuSw = 1 Then
            wSunpo = KyuSyuValue
        End If

        ' The loop covers every cell, with rows from GetRNumA and columns from GetRNum1. The
        ' corners go in the order SPx, EPx (row index 1) and then SPy, EPy (row index 0). The
        ' start X uses column index 1 and the end X uses column index 0.
        For Gensoku3 = 0 To (frmMain.GetRNumA() - 1)
            ' If GetRNumA() or GetRNum1() returns 0, the matching loop does not run, no Type 1
            ' entry is made, and the AA split below finds nothing to halve. Each bound is read
            ' once, when its For starts.
            For Gensoku1 = 0 To (frmMain.GetRNum1() - 1)
                '９０℃限定解除----------------------------
                If Not (frmMain.GetKtype = 1 Or frmMain.GetKtype = 4) Then
                    ' Third index 1 gives the column X values. For column Gensoku1, second index 1
                    ' is the start X and second index 0 the end X.
                    SPx.X = frmMain.GetKaku(Gensoku1, 1, 1)
                    EPx.X = frmMain.GetKaku(Gensoku1, 0, 1)
                Else
                    ' For Ktype 1 or 4, only the last row reads column X with the third index 2.
                    If Gensoku3 = frmMain.GetRNumA() - 1 Then
                        SPx.X = frmMain.GetKaku(Gensoku1, 1, 2)
                        EPx.X = frmMain.GetKaku(Gensoku1, 0, 2)
                    Else
                        SPx.X = frmMain.GetKaku(Gensoku1, 1, 1)
                        EPx.X = frmMain.GetKaku(Gensoku1, 0, 1)
                    End If
                End If
                ' Copying the X values to the other pair lines the cell's two edges up vertically.
                ' The cell's height comes from the two row values read next.
                SPy.X = SPx.X
                EPy.X = EPx.X
                SPx.Y = frmMain.GetKaku(Gensoku3, 1, 0)
                EPx.Y = SPx.Y
                SPy.Y = frmMain.GetKaku(Gensoku3, 0, 0)
                EPy.Y = SPy.Y
                ' P–Kta is the cutting line, running from (GetLDash(1), GetH(0)) down to
                ' (GetLDash(2), 0). Yi, Xil, Xir and Xie are that line's X at the Y of each cell
                ' corner.
                P.X = frmMain.GetLDash(1)
                P.Y = frmMain.GetH(0)
                Kta.X = frmMain.GetLDash(2)
                Kta.Y = 0
                ' The four values are compared with corner X values below. Because Yi and Xil
                ' share a Y, as do Xir and Xie, the tests check each corner against the line's X
                ' on its own edge.
                Yi = HireiHaibun(P.X, Kta.X, P.Y, Kta.Y, SPx.Y)
                Xil = HireiHaibun(P.X, Kta.X, P.Y, Kta.Y, EPx.Y)
                Xir = HireiHaibun(P.X, Kta.X, P.Y, Kta.Y, SPy.Y)
                Xie = HireiHaibun(P.X, Kta.X, P.Y, Kta.Y, EPy.Y)
                ' Both start corners lie on or to the right of the P–Kta line at their own Y, so
                ' the whole cell is outside the cut and is skipped. KCtr does not advance.
                If SPy.X >= Xir And SPx.X >= Yi Then
                    'なにもしない
                Else
                    ' Both end corners lie on the line or left of it, within a tolerance of
                    ' 0.0001, so the cell is kept whole as a four-point Zo 0 entry.
                    If EPy.X <= Xie + 0.0001 And EPx.X <= Xil + 0.0001 Then
                        'Ａ室がひとつの場合
                        WWP(0) = SPx
                        ' The offset pass later moves P(0) and P(1) by +WdpA in Y and P(2) and
                        ' P(3) by −WdpA. This corner order has to stay in step with those
                        ' formulas.
                        WWP(1) = EPx
                        WWP(2) = SPy
                        WWP(3) = EPy
                        WZo = 0
                        ' A nonzero MenCheck result adds nothing for this cell: no WP points, no
                        ' Men entry, and KCtr keeps its value. This branch has no fallback shape.
                        If MenCheck(WZo, WWP) = 0 Then
                            For i = 0 To 3 Step 1
                                WP(WKP) = WWP(i)
                                WKP = WKP + 1
                            Next i
                            MenTuika(4, WWP)
                            SetMenLNN(MenN)
                            Men(MenN).Type = 1 'Ａ、A'室面
                            Men(MenN).Zo = WZo
                            ' SetMenJI is called for each Type 1 entry with the row and column of
                            ' the cell that produced it.
                            SetMenJI(Gensoku3, Gensoku1, MenN) '高さの番号と出幅の番号をセット
                            ' KCtr advances only when a Type 1 entry is actually added, so KNo
                            ' runs 1, 2, 3 and so on without gaps, in the order of creation.
                            Men(MenN).KNo = KCtr
                            KCtr = KCtr + 1
                            MenN = MenN + 1
                        End If
                    Else
                        ' The cut line crosses this cell. Each funCal_ktn call tests one cell edge
                        ' against the P–Kta line, and the crossing is read back from the point
                        ' passed last. KtaN belongs to edge EPx–EPy, KtbN to SPx–SPy, KtcN to
                        ' SPy–EPy, and KtdN to SPx–EPx. The branches below choose the shape from
                        ' which flags are 0.
                        KtaN = funCal_ktn(EPx.X, EPx.Y, EPy.X, EPy.Y, P.X, P.Y, Kta.X, Kta.Y, CPe.X, CPe.Y)
                        ' funCal_ktn is given the edge's two end points, then the cut line P–Kta,
                        ' then the output point. Each crossing is rounded right after its call, so
                        ' the snapping tests and the stored faces use the same 0.001 values.
                        CPe.X = funMarume(CPe.X, 0.001)
                        CPe.Y = funMarume(CPe.Y, 0.001)

                        KtbN = funCal_ktn(SPx.X, SPx.Y, SPy.X, SPy.Y, P.X, P.Y, Kta.X, Kta.Y, CPw.X, CPw.Y)
                        CPw.X = funMarume(CPw.X, 0.001)
                        CPw.Y = funMarume(CPw.Y, 0.001)

                        KtcN = funCal_ktn(SPy.X, SPy.Y, EPy.X, EPy.Y, P.X, P.Y, Kta.X, Kta.Y, DPw.X, DPw.Y)
                        DPw.X = funMarume(DPw.X, 0.001)
                        DPw.Y = funMarume(DPw.Y, 0.001)

                        KtdN = funCal_ktn(SPx.X, SPx.Y, EPx.X, EPx.Y, P.X, P.Y, Kta.X, Kta.Y, DPe.X, DPe.Y)
                        DPe.X = funMarume(DPe.X, 0.001)
                        DPe.Y = funMarume(DPe.Y, 0.001)

                        '2013.11.12 Start
                        If KyuSyuSw = 1 Then
                            ' Snapping example with wSunpo = 30: CPe.X = 4010 and EPx.X = 4000 are
                            ' 10 apart. The crossing on the end edge is dropped (KtaN = 1), and
                            ' the row-index-1 edge is marked as crossed at EPx itself (KtdN = 0,
                            ' DPe = EPx). With CPe.X = 3990 nothing changes, because the test
                            ' needs the crossing's X to be greater than the corner's.
                            If CPe.X > EPx.X And Math.Abs(CPe.X - EPx.X) < wSunpo Then
                                KtaN = 1
                                KtdN = 0
                                DPe = EPx
                            End If
                            If CPe.X > EPy.X And Math.Abs(CPe.X - EPy.X) < wSunpo Then
                                KtaN = 1
                                KtcN = 0
                                DPw = EPy
                            End If
                            If CPw.X > SPx.X And Math.Abs(CPw.X - SPx.X) < wSunpo Then
                                KtbN = 1
                                KtdN = 0
                                DPe = SPx
                            End If
                            If CPw.X > SPy.X And Math.Abs(CPw.X - SPy.X) < wSunpo Then
                                KtbN = 1
                                KtcN = 0
                                DPw = SPy
                            End If
                            If DPw.X > SPy.X And Math.Abs(DPw.X - SPy.X) < wSunpo Then
                                KtcN = 1
                                KtbN = 0
                                CPw = SPy
                            End If
                            ' The eight tests run in sequence, so a later test can undo an earlier
                            ' one. A crossing that has been replaced by a corner takes that
                            ' corner's X, so the strict > test against the same corner fails. For
                            ' example, after DPw = EPy, DPw.X > EPy.X is false.
                            If DPw.X > EPy.X And Math.Abs(DPw.X - EPy.X) < wSunpo Then
                                KtcN = 1
                                KtaN = 0
                                CPe = EPy
                            End If
                            If DPe.X > SPx.X And Math.Abs(DPe.X - SPx.X) < wSunpo Then
                                KtdN = 1
                                KtbN = 0
                                CPw = SPx
                            End If
                            If DPe.X > EPx.X And Math.Abs(DPe.X - EPx.X) < wSunpo Then
                                KtdN = 1
                                KtaN = 0
                                CPe = EPx
                            End If
                        End If
                        '2013.11.12 End

                        If KtbN = 0 Then
                            ' KtbN = 0 with KtcN = 0: the line crosses the start edge at CPw and
                            ' the row-index-0 edge at DPw. The triangle CPw, SPy, DPw around
                            ' corner SPy becomes a Zo 5 entry.
                            If KtcN = 0 Then
                                WWP(0) = CPw
                                WWP(1) = SPy
                                WWP(2) = DPw
                                WZo = 5   'フラグメント
                                If MenCheck(WZo, WWP) = 0 Then
                                    For i = 0 To 2 Step 1
                                        WP(WKP) = WWP(i)
                                        WKP = WKP + 1
                                    Next i
                                    MenTuika(3, WWP)
                                    Men(MenN).Type = 1 'Ａ、A'室面
                                    Men(MenN).Zo = WZo
                                    SetMenLNN(MenN)
                                    SetMenJI(Gensoku3, Gensoku1, MenN)  '高さの番号と出幅の番号をセット
                                    Men(MenN).KNo = KCtr
                                    KCtr = KCtr + 1
                                    MenN = MenN + 1
                                End If
                            ElseIf KtdN = 0 Then
                                ' KtbN = 0 with KtdN = 0: the crossings at CPw on the start edge
                                ' and DPe on the row-index-1 edge give the triangle SPx, DPe, CPw
                                ' around corner SPx, stored as Zo 4.
                                WWP(0) = SPx
                                WWP(1) = DPe
                                WWP(2) = CPw
                                WZo = 4   'フラグメント
                                If MenCheck(WZo, WWP) = 0 Then
                                    For i = 0 To 2 Step 1
                                        WP(WKP) = WWP(i)
                                        WKP = WKP + 1
                                    Next i
                                    MenTuika(3, WWP)
                                    Men(MenN).Type = 1 'Ａ、A'室面
                                    Men(MenN).Zo = WZo
                                    SetMenLNN(MenN)
                                    SetMenJI(Gensoku3, Gensoku1, MenN)    '高さの番号と出幅の番号をセット
                                    Men(MenN).KNo = KCtr
                                    KCtr = KCtr + 1
                                    MenN = MenN + 1
                                End If
                            ElseIf KtaN = 0 Then
                                '２段のため２つの面
                                If frmMain.GetTxtθ < 90 Then
                                    ' KtbN = 0 with KtaN = 0: the line crosses both constant-X
                                    ' edges. Below 90, the shape added is CPw, CPe, SPy, EPy (Zo
                                    ' 2), on the row-index-0 side. Otherwise the shape on the
                                    ' row-index-1 side is used (Zo 3).
                                    WWP(0) = CPw
                                    WWP(1) = CPe
                                    WWP(2) = SPy
                                    WWP(3) = EPy
                                    WZo = 2   'フラグメント
                                    ' A fallback ElseIf runs only when MenCheck rejects the main
                                    ' shape. It then tries a shape with fewer points, provided the
                                    ' dropped crossing sits within wSunpo of a corner.
                                    If MenCheck(WZo, WWP) = 0 Then
                                        For i = 0 To 3 Step 1
                                            WP(WKP) = WWP(i)
                                            WKP = WKP + 1
                                        Next i
                                        MenTuika(4, WWP)
                                        Men(MenN).Type = 1 'Ａ、A'室面
                                        Men(MenN).Zo = WZo
                                        SetMenLNN(MenN)
                                        SetMenJI(Gensoku3, Gensoku1, MenN)   '高さの番号と出幅の番号をセット
                                        Men(MenN).KNo = KCtr

                                        KCtr = KCtr + 1
                                        MenN = MenN + 1
                                    ElseIf GetSunpoValue(EPy.X, EPy.Y, CPe.X, CPe.Y) < wSunpo Then
                                        WWP(0) = CPw
                                        WWP(1) = SPy
                                        WWP(2) = EPy
                                        WZo = 5   'フラグメント
                                        If MenCheck(WZo, WWP) = 0 Then
                                            For i = 0 To 2 Step 1
                                                WP(WKP) = WWP(i)
                                                WKP = WKP + 1
                                            Next i
                                            MenTuika(3, WWP)
                                            Men(MenN).Type = 1 'Ａ、A'室面
                                            Men(MenN).Zo = WZo
                                            SetMenLNN(MenN)
                                            SetMenJI(Gensoku3, Gensoku1, MenN)   '高さの番号と出幅の番号をセット
                                            Men(MenN).KNo = KCtr

                                            KCtr = KCtr + 1
                                            MenN = MenN + 1
                                        End If
                                    End If
                                Else
                                    ' At 90 or above, the shape takes the row-index-1 edge SPx,
                                    ' EPx as one side and the two crossings CPw, CPe as the other,
                                    ' and is stored as Zo 3.
                                    WWP(0) = SPx
                                    WWP(1) = EPx
                                    WWP(2) = CPw
                                    WWP(3) = CPe
                                    WZo = 3   'フラグメント
                                    If MenCheck(WZo, WWP) = 0 Then
                                        For i = 0 To 3 Step 1
                                            WP(WKP) = WWP(i)
                                            WKP = WKP + 1
                                        Next i
                                        MenTuika(4, WWP)
                                        SetMenLNN(MenN)
                                        Men(MenN).Type = 1 'Ａ、A'室面
                                        Men(MenN).Zo = WZo
                                        SetMenJI(Gensoku3, Gensoku1, MenN)   '高さの番号と出幅の番号をセット
                                        Men(MenN).KNo = KCtr

                                        KCtr = KCtr + 1
                                        MenN = MenN + 1
                                    ElseIf GetSunpoValue(EPx.X, EPx.Y, CPe.X, CPe.Y) < wSunpo Then
                                        WWP(0) = SPx
                                        WWP(1) = EPx
                                        WWP(2) = CPw
                                        WZo = 4   'フラグメント
                                        If MenCheck(WZo, WWP) = 0 Then
                                            For i = 0 To 2 Step 1
                                                WP(WKP) = WWP(i)
                                                WKP = WKP + 1
                                            Next i
                                            MenTuika(3, WWP)
                                            Men(MenN).Type = 1 'Ａ、A'室面
                                            Men(MenN).Zo = WZo
                                            SetMenLNN(MenN)
                                            SetMenJI(Gensoku3, Gensoku1, MenN)   '高さの番号と出幅の番号をセット
                                            Men(MenN).KNo = KCtr
                                            KCtr = KCtr + 1
                                            MenN = MenN + 1
                                        End If
                                    End If
                                End If
                            End If
                        ElseIf KtcN = 0 And KtdN = 0 Then
                            '半角付きは３角形で１つ
                            WWP(0) = SPx
                            ' KtbN nonzero with KtcN and KtdN both 0: the line crosses the two
                            ' constant-Y edges at DPe and DPw. The start-side shape SPx, DPe, SPy,
                            ' DPw is stored as Zo 1.
                            WWP(1) = DPe
                            WWP(2) = SPy
                            WWP(3) = DPw
                            WZo = 1   'フラグメント
                            If MenCheck(WZo, WWP) = 0 Then
                                For i = 0 To 3 Step 1
                                    WP(WKP) = WWP(i)
                                    WKP = WKP + 1
                                Next i
                                MenTuika(4, WWP)
                                Men(MenN).Type = 1 'Ａ、A'室面
                                Men(MenN).Zo = WZo
                                SetMenLNN(MenN)
                                SetMenJI(Gensoku3, Gensoku1, MenN)   '高さの番号と出幅の番号をセット
                                Men(MenN).KNo = KCtr

                                KCtr = KCtr + 1
                                MenN = MenN + 1
                            ElseIf GetSunpoValue(SPy.X, SPy.Y, DPw.X, DPw.Y) < wSunpo Then
                                WWP(0) = SPx
                                WWP(1) = DPe
                                WWP(2) = SPy
                                WZo = 4   'フラグメント
                                If MenCheck(WZo, WWP) = 0 Then
                                    For i = 0 To 2 Step 1
                                        WP(WKP) = WWP(i)
                                        WKP = WKP + 1
                                    Next i
                                    MenTuika(3, WWP)
                                    Men(MenN).Type = 1 'Ａ、A'室面
                                    Men(MenN).Zo = WZo
                                    SetMenLNN(MenN)
                                    SetMenJI(Gensoku3, Gensoku1, MenN)   '高さの番号と出幅の番号をセット
                                    Men(MenN).KNo = KCtr

                                    KCtr = KCtr + 1
                                    MenN = MenN + 1
                                End If
                            ElseIf GetSunpoValue(SPx.X, SPx.Y, DPe.X, DPe.Y) < wSunpo Then
                                WWP(0) = SPx
                                WWP(1) = SPy
                                WWP(2) = DPw
                                WZo = 5   'フラグメント
                                If MenCheck(WZo, WWP) = 0 Then
                                    For i = 0 To 2 Step 1
                                        WP(WKP) = WWP(i)
                                        WKP = WKP + 1
                                    Next i
                                    MenTuika(3, WWP)
                                    Men(MenN).Type = 1 'Ａ、A'室面
                                    Men(MenN).Zo = WZo
                                    SetMenLNN(MenN)
                                    SetMenJI(Gensoku3, Gensoku1, MenN)   '高さの番号と出幅の番号をセット
                                    Men(MenN).KNo = KCtr

                                    KCtr = KCtr + 1
                                    MenN = MenN + 1
                                End If
                            End If
                        ElseIf KtaN = 0 Then
                            '屋根より高い壁
                            If KtcN = 0 Then
                                ' KtbN nonzero, with KtaN and KtcN 0: the line enters the end edge
                                ' at CPe and the row-index-0 edge at DPw, cutting off corner EPy.
                                ' The pentagon SPx, EPx, SPy, DPw, CPe is stored as Zo 6, and all
                                ' five points are appended to WP.
                                WWP(0) = SPx
                                WWP(1) = EPx
                                WWP(2) = SPy
                                WWP(3) = DPw
                                WWP(4) = CPe
                                WZo = 6   'フラグメント
                                If MenCheck(WZo, WWP) = 0 Then
                                    'h9.7.18 点の追加削除に対応
                                    For i = 0 To 4 Step 1
                                        WP(WKP) = WWP(i)
                                        WKP = WKP + 1
                                    Next i
                                    MenTuika(5, WWP)
                                    Men(MenN).Type = 1 'Ａ、A'室面
                                    Men(MenN).Zo = WZo
                                    SetMenLNN(MenN)
                                    SetMenJI(Gensoku3, Gensoku1, MenN) '高さの番号と出幅の番号をセット
                                    Men(MenN).KNo = KCtr

                                    KCtr = KCtr + 1
                                    MenN = MenN + 1
                                ElseIf GetSunpoValue(DPw.X, DPw.Y, CPe.X, CPe.Y) < wSunpo Then
                                    WWP(0) = SPx
                                    WWP(1) = EPx
                                    WWP(2) = SPy
                                    WWP(3) = EPy
                                    WZo = 0   'フラグメント
                                    If MenCheck(WZo, WWP) = 0 Then
                                        For i = 0 To 3 Step 1
                                            WP(WKP) = WWP(i)
                                            WKP = WKP + 1
                                        Next i
                                        MenTuika(4, WWP)
                                        SetMenLNN(MenN)
                                        Men(MenN).Type = 1 'Ａ、A'室面
                                        Men(MenN).Zo = WZo
                                        SetMenJI(Gensoku3, Gensoku1, MenN) '高さの番号と出幅の番号をセット
                                        Men(MenN).KNo = KCtr

                                        KCtr = KCtr + 1
                                        MenN = MenN + 1
                                    End If
                                ElseIf GetSunpoValue(EPx.X, EPx.Y, CPe.X, CPe.Y) < wSunpo And GetSunpoValue(SPy.X, SPy.Y, DPw.X, DPw.Y) < wSunpo Then
                                    '上の２つの間引きパターンを１つにまとめる
                                    WWP(0) = SPx
                                    ' The combined test comes before the two single-sided tests.
                                    ' If it came after them, a cell meeting both conditions would
                                    ' be caught by the EPx–CPe test and get the four-point Zo 2
                                    ' shape instead of this triangle.
                                    WWP(1) = EPx
                                    WWP(2) = SPy
                                    WZo = 4   'フラグメント
                                    If MenCheck(WZo, WWP) = 0 Then
                                        For i = 0 To 2 Step 1
                                            WP(WKP) = WWP(i)
                                            WKP = WKP + 1
                                        Next i
                                        MenTuika(3, WWP)
                                        Men(MenN).Type = 1 'Ａ、A'室面
                                        Men(MenN).Zo = WZo
                                        SetMenLNN(MenN)
                                        SetMenJI(Gensoku3, Gensoku1, MenN) '高さの番号と出幅の番号をセット
                                        Men(MenN).KNo = KCtr

                                        KCtr = KCtr + 1
                                        MenN = MenN + 1
                                    End If
                                ElseIf GetSunpoValue(EPx.X, EPx.Y, CPe.X, CPe.Y) < wSunpo Then
                                    ' Only CPe is close to EPx, so CPe is dropped and SPx, EPx,
                                    ' SPy, DPw is stored as Zo 2.
                                    WWP(0) = SPx
                                    WWP(1) = EPx
                                    WWP(2) = SPy
                                    WWP(3) = DPw
                                    WZo = 2   'フラグメント
                                    If MenCheck(WZo, WWP) = 0 Then
                                        For i = 0 To 3 Step 1
                                            WP(WKP) = WWP(i)
                                            WKP = WKP + 1
                                        Next i
                                        MenTuika(4, WWP)
                                        Men(MenN).Type = 1 'Ａ、A'室面
                                        Men(MenN).Zo = WZo
                                        SetMenLNN(MenN)
                                        SetMenJI(Gensoku3, Gensoku1, MenN) '高さの番号と出幅の番号をセット
                                        Men(MenN).KNo = KCtr

                                        KCtr = KCtr + 1
                                        MenN = MenN + 1
                                    End If
                                ElseIf GetSunpoValue(SPy.X, SPy.Y, DPw.X, DPw.Y) < wSunpo Then
                                    ' Only DPw is close to SPy, so DPw is dropped and SPx, EPx,
                                    ' SPy, CPe is stored as Zo 3.
                                    WWP(0) = SPx
                                    WWP(1) = EPx
                                    WWP(2) = SPy
                                    WWP(3) = CPe
                                    WZo = 3   'フラグメント
                                    If MenCheck(WZo, WWP) = 0 Then
                                        For i = 0 To 3 Step 1
                                            WP(WKP) = WWP(i)
                                            WKP = WKP + 1
                                        Next i
                                        MenTuika(4, WWP)
                                        Men(MenN).Type = 1 'Ａ、A'室面
                                        Men(MenN).Zo = WZo
                                        SetMenLNN(MenN)
                                        SetMenJI(Gensoku3, Gensoku1, MenN) '高さの番号と出幅の番号をセット
                                        Men(MenN).KNo = KCtr

                                        KCtr = KCtr + 1
                                        MenN = MenN + 1
                                    End If
                                End If
                            ElseIf KtdN = 0 Then
                                ' KtaN and KtdN are 0: the line enters the end edge at CPe and the
                                ' row-index-1 edge at DPe, cutting off corner EPx. The pentagon
                                ' SPx, DPe, SPy, EPy, CPe is stored as Zo 7.
                                WWP(0) = SPx
                                WWP(1) = DPe
                                WWP(2) = SPy
                                WWP(3) = EPy
                                WWP(4) = CPe
                                WZo = 7   'フラグメント
                                If MenCheck(WZo, WWP) = 0 Then
                                    For i = 0 To 4 Step 1
                                        WP(WKP) = WWP(i)
                                        WKP = WKP + 1
                                    Next i
                                    MenTuika(5, WWP)
                                    Men(MenN).Type = 1 'Ａ、A'室面
                                    Men(MenN).Zo = WZo
                                    SetMenLNN(MenN)
                                    SetMenJI(Gensoku3, Gensoku1, MenN) '高さの番号と出幅の番号をセット
                                    Men(MenN).KNo = KCtr

                                    KCtr = KCtr + 1
                                    MenN = MenN + 1
                                ElseIf GetSunpoValue(DPe.X, DPe.Y, CPe.X, CPe.Y) < wSunpo Then
                                    WWP(0) = SPx
                                    WWP(1) = EPx
                                    WWP(2) = SPy
                                    WWP(3) = EPy
                                    WZo = 0   'フラグメント
                                    If MenCheck(WZo, WWP) = 0 Then
                                        For i = 0 To 3 Step 1
                                            WP(WKP) = WWP(i)
                                            WKP = WKP + 1
                                        Next i
                                        MenTuika(4, WWP)
                                        SetMenLNN(MenN)
                                        Men(MenN).Type = 1 'Ａ、A'室面
                                        Men(MenN).Zo = WZo
                                        SetMenJI(Gensoku3, Gensoku1, MenN) '高さの番号と出幅の番号をセット
                                        Men(MenN).KNo = KCtr

                                        KCtr = KCtr + 1
                                        MenN = MenN + 1
                                    End If
                                ElseIf GetSunpoValue(EPx.X, EPx.Y, DPe.X, DPe.Y) < wSunpo And GetSunpoValue(EPy.X, EPy.Y, CPe.X, CPe.Y) < wSunpo Then
                                    ' When DPe lies near EPx and CPe near EPy, the cell is
                                    ' likewise taken whole as Zo 0. This test is reached only when
                                    ' the DPe–CPe test above fails.
                                    WWP(0) = SPx
                                    WWP(1) = EPx
                                    WWP(2) = SPy
                                    WWP(3) = EPy
                                    WZo = 0   'フラグメント
                                    If MenCheck(WZo, WWP) = 0 Then
                                        For i = 0 To 3 Step 1
                                            WP(WKP) = WWP(i)
                                            WKP = WKP + 1
                                        Next i
                                        MenTuika(4, WWP)
                                        Men(MenN).Type = 1 'Ａ、A'室面
                                        Men(MenN).Zo = WZo
                                        SetMenLNN(MenN)
                                        SetMenJI(Gensoku3, Gensoku1, MenN) '高さの番号と出幅の番号をセット
                                        Men(MenN).KNo = KCtr

                                        KCtr = KCtr + 1
                                        MenN = MenN + 1
                                    End If
                                ElseIf GetSunpoValue(EPx.X, EPx.Y, DPe.X, DPe.Y) < wSunpo Then
                                    ' Only DPe is near EPx, so DPe is dropped and SPx, EPx, SPy,
                                    ' CPe is stored as Zo 2.
                                    WWP(0) = SPx
                                    WWP(1) = EPx
                                    WWP(2) = SPy
                                    WWP(3) = CPe
                                    WZo = 2   'フラグメント
                                    If MenCheck(WZo, WWP) = 0 Then
                                        For i = 0 To 3 Step 1
                                            WP(WKP) = WWP(i)
                                            WKP = WKP + 1
                                        Next i
                                        MenTuika(4, WWP)
                                        Men(MenN).Type = 1 'Ａ、A'室面
                                        Men(MenN).Zo = WZo
                                        SetMenLNN(MenN)
                                        SetMenJI(Gensoku3, Gensoku1, MenN) '高さの番号と出幅の番号をセット
                                        Men(MenN).KNo = KCtr

                                        KCtr = KCtr + 1
                                        MenN = MenN + 1
                                    End If
                                ElseIf GetSunpoValue(EPy.X, EPy.Y, CPe.X, CPe.Y) < wSunpo Then
                                    ' Only CPe is near EPy, so CPe is dropped and SPx, DPe, SPy,
                                    ' EPy is stored as Zo 1. A cut cell that matches none of the
                                    ' flag patterns in this chain adds nothing, and KCtr does not
                                    ' advance.
                                    WWP(0) = SPx
                                    WWP(1) = DPe
                                    WWP(2) = SPy
                                    WWP(3) = EPy
                                    WZo = 1   'フラグメント
                                    If MenCheck(WZo, WWP) = 0 Then
                                        For i = 0 To 3 Step 1
                                            WP(WKP) = WWP(i)
                                            WKP = WKP + 1
                                        Next i
                                        MenTuika(4, WWP)
                                        Men(MenN).Type = 1 'Ａ、A'室面
                                        Men(MenN).Zo = WZo
                                        SetMenLNN(MenN)
                                        SetMenJI(Gensoku3, Gensoku1, MenN) '高さの番号と出幅の番号をセット
                                        Men(MenN).KNo = KCtr

                                        KCtr = KCtr + 1
                                        MenN = MenN + 1
                                    End If
                                End If
                            End If
                        End If
                    End If
                End If
            Next Gensoku1
        Next Gensoku3

        '----- 2011/10/18 Men.Type=1の面は適当に引き分ける ----------------
        For i = 0 To MenN - 1
            ' Only Type 1 entries get XH, YH and SH points here. The loop bound is the MenN value
            ' when the loop starts, which at this point counts each face built so far.
            If Men(i).Type = 1 Then  'Ａ室である場合
                WTxtθ = frmMain.GetTxtθ
                WdpA = Atu.Hanti
                Dim Water1 As Double
                Dim Water2 As Double
                If Men(i).Zo = 0 Then              '0度の室
                    ' Example for Zo 0 with WdpA = 20 and P(0) = (1000, 500): XH(0) = (1020, 500),
                    ' YH(0) = (1000, 520) and SH(0) = (1020, 520). XH moves along X, YH along Y
                    ' and SH along both.
                    Men(i).XH(0).X = Men(i).P(0).X + WdpA
                    Men(i).XH(0).Y = Men(i).P(0).Y
                    Men(i).YH(0).X = Men(i).P(0).X
                    Men(i).YH(0).Y = Men(i).P(0).Y + WdpA
                    Men(i).SH(0).X = Men(i).P(0).X + WdpA
                    Men(i).SH(0).Y = Men(i).P(0).Y + WdpA

                    Men(i).XH(1).X = Men(i).P(1).X - WdpA
                    Men(i).XH(1).Y = Men(i).P(1).Y
                    Men(i).YH(1).X = Men(i).P(1).X
                    Men(i).YH(1).Y = Men(i).P(1).Y + WdpA
                    Men(i).SH(1).X = Men(i).P(1).X - WdpA
                    Men(i).SH(1).Y = Men(i).P(1).Y + WdpA

                    Men(i).XH(2).X = Men(i).P(2).X + WdpA
                    Men(i).XH(2).Y = Men(i).P(2).Y
                    Men(i).YH(2).X = Men(i).P(2).X
                    Men(i).YH(2).Y = Men(i).P(2).Y - WdpA '八の字のため
                    Men(i).SH(2).X = Men(i).P(2).X + WdpA
                    Men(i).SH(2).Y = Men(i).P(2).Y - WdpA '八の字のため

                    Men(i).XH(3).X = Men(i).P(3).X - WdpA
                    Men(i).XH(3).Y = Men(i).P(3).Y
                    Men(i).YH(3).X = Men(i).P(3).X
                    Men(i).YH(3).Y = Men(i).P(3).Y - WdpA '八の字のため
                    Men(i).SH(3).X = Men(i).P(3).X - WdpA
                    Men(i).SH(3).Y = Men(i).P(3).Y - WdpA '八の字のため
                ElseIf Men(i).Zo = 1 Then         '0度以外の室
                    ' On the slanted side, the X shift is WdpA / sin θ and the slide along the
                    ' slope is WdpA / tan θ. For example, with WdpA = 10 and Radians(WTxtθ) = π/3,
                    ' Water1 ≈ 11.547 and Water2 ≈ 5.774. If the sine is 0, these become infinite
                    ' doubles and no error is raised.
                    Water1 = WdpA / Math.Sin(Radians(WTxtθ))
                    Water2 = WdpA / Math.Tan(Radians(WTxtθ))

                    Men(i).XH(0).X = Men(i).P(0).X + WdpA
                    Men(i).XH(0).Y = Men(i).P(0).Y
                    Men(i).YH(0).X = Men(i).P(0).X
                    Men(i).YH(0).Y = Men(i).P(0).Y + WdpA
                    Men(i).SH(0).X = Men(i).P(0).X + WdpA
                    Men(i).SH(0).Y = Men(i).P(0).Y + WdpA

                    ' At vertices 1 and 3, XH moves by Water1 and YH slides by Water2, with
                    ' opposite signs at the two vertices. With the values above, SH(1).X = P(1).X
                    ' + 5.774 − 11.547, about P(1).X − 5.773, and SH(3).X = P(3).X − 17.321.
                    Men(i).XH(1).X = Men(i).P(1).X - Water1
                    Men(i).XH(1).Y = Men(i).P(1).Y
                    Men(i).YH(1).X = Men(i).P(1).X + Water2
                    Men(i).YH(1).Y = Men(i).P(1).Y + WdpA
                    Men(i).SH(1).X = Men(i).P(1).X + Water2 - Water1
                    Men(i).SH(1).Y = Men(i).P(1).Y + WdpA

                    Men(i).XH(2).X = Men(i).P(2).X + WdpA
                    Men(i).XH(2).Y = Men(i).P(2).Y
                    Men(i).YH(2).X = Men(i).P(2).X
                    Men(i).YH(2).Y = Men(i).P(2).Y - WdpA '八の字のため
                    Men(i).SH(2).X = Men(i).P(2).X + WdpA
                    Men(i).SH(2).Y = Men(i).P(2).Y - WdpA '八の字のため

                    Men(i).XH(3).X = Men(i).P(3).X - Water1
                    Men(i).XH(3).Y = Men(i).P(3).Y
                    Men(i).YH(3).X = Men(i).P(3).X - Water2
                    Men(i).YH(3).Y = Men(i).P(3).Y - WdpA '八の字のため
                    Men(i).SH(3).X = Men(i).P(3).X - Water2 - Water1
                    Men(i).SH(3).Y = Men(i).P(3).Y - WdpA '八の字のため

                ElseIf Men(i).Zo = 2 Then         '0度以外の室
                    ' Here Water1 = |WdpA / cos θ| and Water2 = |WdpA · tan θ|. For example, with
                    ' WdpA = 10 and Radians(WTxtθ) = π/3, Water1 = 20 and Water2 ≈ 17.32. Both
                    ' grow without bound as θ nears a right angle.
                    Water1 = Math.Abs(WdpA / Math.Cos(Radians(WTxtθ)))
                    Water2 = Math.Abs(WdpA * Math.Tan(Radians(WTxtθ)))

                    ' Example for Zo 2 with WdpA = 10, Radians(WTxtθ) = π/3 and P(0) = (0, 0):
                    ' Water1 = 20 and Water2 ≈ 17.32, so XH(0) = (10, 17.32), YH(0) = (0, 20) and
                    ' SH(0) = (10, 37.32). Vertices 2 and 3 use the plain WdpA offsets.
                    Men(i).XH(0).X = Men(i).P(0).X + WdpA
                    Men(i).XH(0).Y = Men(i).P(0).Y + Water2
                    Men(i).YH(0).X = Men(i).P(0).X
                    Men(i).YH(0).Y = Men(i).P(0).Y + Water1
                    Men(i).SH(0).X = Men(i).P(0).X + WdpA
                    Men(i).SH(0).Y = Men(i).P(0).Y + Water1 + Water2

                    ' At vertex 1, Water2 is subtracted from Y, whereas at vertex 0 it is added,
                    ' so XH(0) and XH(1) shift in opposite Y directions.
                    Men(i).XH(1).X = Men(i).P(1).X - WdpA
                    Men(i).XH(1).Y = Men(i).P(1).Y - Water2
                    Men(i).YH(1).X = Men(i).P(1).X
                    Men(i).YH(1).Y = Men(i).P(1).Y + Water1
                    Men(i).SH(1).X = Men(i).P(1).X - WdpA
                    Men(i).SH(1).Y = Men(i).P(1).Y - Water2 + Water1

                    Men(i).XH(2).X = Men(i).P(2).X + WdpA
                    Men(i).XH(2).Y = Men(i).P(2).Y
                    Men(i).YH(2).X = Men(i).P(2).X
                    Men(i).YH(2).Y = Men(i).P(2).Y - WdpA '八の字のため
                    Men(i).SH(2).X = Men(i).P(2).X + WdpA
                    Men(i).SH(2).Y = Men(i).P(2).Y - WdpA '八の字のため

                    Men(i).XH(3).X = Men(i).P(3).X - WdpA
                    Men(i).XH(3).Y = Men(i).P(3).Y
                    Men(i).YH(3).X = Men(i).P(3).X
                    Men(i).YH(3).Y = Men(i).P(3).Y - WdpA '八の字のため
                    Men(i).SH(3).X = Men(i).P(3).X - WdpA
                    Men(i).SH(3).Y = Men(i).P(3).Y - WdpA '八の字のため

                ElseIf Men(i).Zo = 3 Then         'サンポ３の室
                    ' Zo 3 mirrors Zo 2. Vertices 0 and 1 use plain WdpA offsets, and the
                    ' cosine/tangent pair is applied at vertices 2 and 3: Water1 is subtracted
                    ' from Y at both, and Water2 is subtracted at vertex 2 and added at vertex 3.
                    Water1 = Math.Abs(WdpA / Math.Cos(Radians(WTxtθ)))
                    Water2 = Math.Abs(WdpA * Math.Tan(Radians(WTxtθ)))

                    Men(i).XH(0).X = Men(i).P(0).X + WdpA
                    Men(i).XH(0).Y = Men(i).P(0).Y
                    Men(i).YH(0).X = Men(i).P(0).X
                    Men(i).YH(0).Y = Men(i).P(0).Y + WdpA
                    Men(i).SH(0).X = Men(i).P(0).X + WdpA
                    Men(i).SH(0).Y = Men(i).P(0).Y + WdpA

                    Men(i).XH(1).X = Men(i).P(1).X - WdpA
                    Men(i).XH(1).Y = Men(i).P(1).Y
                    Men(i).YH(1).X = Men(i).P(1).X
                    Men(i).YH(1).Y = Men(i).P(1).Y + WdpA
                    Men(i).SH(1).X = Men(i).P(1).X - WdpA
                    Men(i).SH(1).Y = Men(i).P(1).Y + WdpA

                    Men(i).XH(2).X = Men(i).P(2).X + WdpA
                    Men(i).XH(2).Y = Men(i).P(2).Y - Water2
                    Men(i).YH(2).X = Men(i).P(2).X
                    Men(i).YH(2).Y = Men(i).P(2).Y - Water1
                    Men(i).SH(2).X = Men(i).P(2).X + WdpA
                    Men(i).SH(2).Y = Men(i).P(2).Y - Water1 - Water2

                    Men(i).XH(3).X = Men(i).P(3).X - WdpA
                    Men(i).XH(3).Y = Men(i).P(3).Y + Water2
                    Men(i).YH(3).X = Men(i).P(3).X
                    Men(i).YH(3).Y = Men(i).P(3).Y - Water1
                    Men(i).SH(3).X = Men(i).P(3).X - WdpA
                    Men(i).SH(3).Y = Men(i).P(3).Y - Water1 + Water2

                ElseIf Men(i).Zo = 4 Then         'サンポ4の室
                    ' Zo 4 uses both offset pairs: the sine/tangent pair at vertex 1 and the
                    ' cosine/tangent pair at vertex 2.
                    Water1 = Math.Abs(WdpA / Math.Sin(Radians(WTxtθ)))
                    Water2 = Math.Abs(WdpA / Math.Tan(Radians(WTxtθ)))
                    Dim water3 As Double
                    Dim Water4 As Double
                    water3 = Math.Abs(WdpA / Math.Cos(Radians(WTxtθ)))
                    Water4 = Math.Abs(WdpA * Math.Tan(Radians(WTxtθ)))
                    ' Zo 4 entries are created with three points, so only indices 0 to 2 of XH, YH
                    ' and SH are written in this branch.
                    Men(i).XH(0).X = Men(i).P(0).X + WdpA
                    Men(i).XH(0).Y = Men(i).P(0).Y
                    Men(i).YH(0).X = Men(i).P(0).X
                    Men(i).YH(0).Y = Men(i).P(0).Y + WdpA
                    Men(i).SH(0).X = Men(i).P(0).X + WdpA
                    Men(i).SH(0).Y = Men(i).P(0).Y + WdpA

                    Men(i).XH(1).X = Men(i).P(1).X - Water1
                    Men(i).XH(1).Y = Men(i).P(1).Y
                    Men(i).YH(1).X = Men(i).P(1).X - Water2
                    Men(i).YH(1).Y = Men(i).P(1).Y + WdpA
                    Men(i).SH(1).X = Men(i).P(1).X - Water2 - Water1
                    Men(i).SH(1).Y = Men(i).P(1).Y + WdpA

                    Men(i).XH(2).X = Men(i).P(2).X + WdpA
                    Men(i).XH(2).Y = Men(i).P(2).Y - Water4
                    Men(i).YH(2).X = Men(i).P(2).X
                    Men(i).YH(2).Y = Men(i).P(2).Y - water3
                    Men(i).SH(2).X = Men(i).P(2).X + WdpA
                    Men(i).SH(2).Y = Men(i).P(2).Y - Water4 - water3

                ElseIf Men(i).Zo = 5 Then         'サンポ5の室
                    Water1 = Math.Abs(WdpA / Math.Sin(Radians(WTxtθ)))
                    Water2 = Math.Abs(WdpA / Math.Tan(Radians(WTxtθ)))
                    Dim water3 As Double
                    Dim Water4 As Double

                    water3 = Math.Abs(WdpA / Math.Cos(Radians(WTxtθ)))
                    Water4 = Math.Abs(WdpA * Math.Tan(Radians(WTxtθ)))

                    ' Zo 5 is also a three-point shape. Vertex 0 takes the cosine/tangent pair in
                    ' Y, vertex 1 the plain offsets with Y reduced, and vertex 2 the sine/tangent
                    ' pair in X.
                    Men(i).XH(0).X = Men(i).P(0).X + WdpA
                    Men(i).XH(0).Y = Men(i).P(0).Y + Water4
                    Men(i).YH(0).X = Men(i).P(0).X
                    Men(i).YH(0).Y = Men(i).P(0).Y + water3
                    Men(i).SH(0).X = Men(i).P(0).X + WdpA
                    Men(i).SH(0).Y = Men(i).P(0).Y + water3 + Water4

                    Men(i).XH(1).X = Men(i).P(1).X + WdpA
                    Men(i).XH(1).Y = Men(i).P(1).Y
                    Men(i).YH(1).X = Men(i).P(1).X
                    Men(i).YH(1).Y = Men(i).P(1).Y - WdpA
                    Men(i).SH(1).X = Men(i).P(1).X + WdpA
                    Men(i).SH(1).Y = Men(i).P(1).Y - WdpA

                    Men(i).XH(2).X = Men(i).P(2).X - Water1
                    Men(i).XH(2).Y = Men(i).P(2).Y
                    Men(i).YH(2).X = Men(i).P(2).X - Water2
                    Men(i).YH(2).Y = Men(i).P(2).Y - WdpA
                    Men(i).SH(2).X = Men(i).P(2).X - Water2 - Water1
                    Men(i).SH(2).Y = Men(i).P(2).Y - WdpA

                ElseIf Men(i).Zo = 6 Then         'サンポ6の室
                    Water1 = Math.Abs(WdpA / Math.Sin(Radians(WTxtθ)))
                    Water2 = Math.Abs(WdpA / Math.Tan(Radians(WTxtθ)))
                    Dim water3 As Double
                    Dim Water4 As Double
                    water3 = Math.Abs(WdpA / Math.Cos(Radians(WTxtθ)))
                    Water4 = Math.Abs(WdpA * Math.Tan(Radians(WTxtθ)))

                    ' Zo 6 has five points. Vertices 0 to 2 use plain WdpA offsets, vertex 3 (DPw)
                    ' takes the sine/tangent pair along X, and vertex 4 (CPe) takes the
                    ' cosine/tangent pair along Y.
                    Men(i).XH(0).X = Men(i).P(0).X + WdpA
                    Men(i).XH(0).Y = Men(i).P(0).Y
                    Men(i).YH(0).X = Men(i).P(0).X
                    Men(i).YH(0).Y = Men(i).P(0).Y + WdpA
                    Men(i).SH(0).X = Men(i).P(0).X + WdpA
                    Men(i).SH(0).Y = Men(i).P(0).Y + WdpA

                    Men(i).XH(1).X = Men(i).P(1).X - WdpA
                    Men(i).XH(1).Y = Men(i).P(1).Y
                    Men(i).YH(1).X = Men(i).P(1).X
                    Men(i).YH(1).Y = Men(i).P(1).Y + WdpA
                    Men(i).SH(1).X = Men(i).P(1).X - WdpA
                    Men(i).SH(1).Y = Men(i).P(1).Y + WdpA

                    Men(i).XH(2).X = Men(i).P(2).X + WdpA
                    Men(i).XH(2).Y = Men(i).P(2).Y
                    Men(i).YH(2).X = Men(i).P(2).X
                    Men(i).YH(2).Y = Men(i).P(2).Y - WdpA
                    Men(i).SH(2).X = Men(i).P(2).X + WdpA
                    Men(i).SH(2).Y = Men(i).P(2).Y - WdpA

                    Men(i).XH(3).X = Men(i).P(3).X - Water1
                    Men(i).XH(3).Y = Men(i).P(3).Y
                    Men(i).YH(3).X = Men(i).P(3).X + Water2
                    Men(i).YH(3).Y = Men(i).P(3).Y - WdpA
                    Men(i).SH(3).X = Men(i).P(3).X - Water1 + Water2
                    Men(i).SH(3).Y = Men(i).P(3).Y - WdpA

                    Men(i).XH(4).X = Men(i).P(4).X - WdpA
                    Men(i).XH(4).Y = Men(i).P(4).Y + Water4
                    Men(i).YH(4).X = Men(i).P(4).X
                    Men(i).YH(4).Y = Men(i).P(4).Y - water3
                    Men(i).SH(4).X = Men(i).P(4).X - WdpA
                    Men(i).SH(4).Y = Men(i).P(4).Y - water3 + Water4

                Else                               'サンポ7の室
                    ' The Else branch handles Zo 7, the only other code a Type 1 entry gets above.
                    ' Its fifth point, CPe, uses the cosine/tangent pair in Y with signs opposite
                    ' to those of Zo 6, and vertex 1 (DPe) uses the sine/tangent pair.
                    Water1 = Math.Abs(WdpA / Math.Sin(Radians(WTxtθ)))
                    Water2 = Math.Abs(WdpA / Math.Tan(Radians(WTxtθ)))
                    Dim water3 As Double
                    Dim Water4 As Double
                    water3 = Math.Abs(WdpA / Math.Cos(Radians(WTxtθ)))
                    Water4 = Math.Abs(WdpA * Math.Tan(Radians(WTxtθ)))

                    Men(i).XH(0).X = Men(i).P(0).X + WdpA
                    Men(i).XH(0).Y = Men(i).P(0).Y
                    Men(i).YH(0).X = Men(i).P(0).X
                    Men(i).YH(0).Y = Men(i).P(0).Y + WdpA
                    Men(i).SH(0).X = Men(i).P(0).X + WdpA
                    Men(i).SH(0).Y = Men(i).P(0).Y + WdpA

                    Men(i).XH(1).X = Men(i).P(1).X - Water1
                    Men(i).XH(1).Y = Men(i).P(1).Y
                    Men(i).YH(1).X = Men(i).P(1).X + Water2
                    Men(i).YH(1).Y = Men(i).P(1).Y + WdpA
                    Men(i).SH(1).X = Men(i).P(1).X + Water2 - Water1
                    Men(i).SH(1).Y = Men(i).P(1).Y + WdpA

                    Men(i).XH(2).X = Men(i).P(2).X + WdpA
                    Men(i).XH(2).Y = Men(i).P(2).Y
                    Men(i).YH(2).X = Men(i).P(2).X
                    Men(i).YH(2).Y = Men(i).P(2).Y - WdpA
                    Men(i).SH(2).X = Men(i).P(2).X + WdpA
                    Men(i).SH(2).Y = Men(i).P(2).Y - WdpA

                    Men(i).XH(3).X = Men(i).P(3).X - WdpA
                    Men(i).XH(3).Y = Men(i).P(3).Y
                    Men(i).YH(3).X = Men(i).P(3).X
                    Men(i).YH(3).Y = Men(i).P(3).Y - WdpA
                    Men(i).SH(3).X = Men(i).P(3).X - WdpA
                    Men(i).SH(3).Y = Men(i).P(3).Y - WdpA

                    Men(i).XH(4).X = Men(i).P(4).X - WdpA
                    Men(i).XH(4).Y = Men(i).P(4).Y - Water4
                    Men(i).YH(4).X = Men(i).P(4).X
                    Men(i).YH(4).Y = Men(i).P(4).Y + water3
                    Men(i).SH(4).X = Men(i).P(4).X - WdpA
                    Men(i).SH(4).Y = Men(i).P(4).Y + water3 - Water4

                End If
            End If

        Next i

        ' For each Type 1 entry with Zo 0 or 1, two Type 4 halves are added. ZoAA 0 runs from the
        ' midpoints of P0–P2 and P1–P3 up to P2 and P3, and ZoAA 1 runs from P0 and P1 up to those
        ' midpoints.
        If ChkAAD() = 1 Then   'ＡＡダッシュ面を作成する
            ' The For bound is read once, so Type 4 entries appended during this loop are never
            ' visited again.
            For i = 0 To (MenN - 1)
                If Men(i).Type = 1 Then  'Ａ室である場合
                    ' An entry whose HNo falls outside 0 to GetRNum1() - 1 gets no halves and no
                    ' message.
                    For j = 0 To (frmMain.GetRNum1() - 1)
                        ' j takes each column number once, so the body runs at most once per
                        ' entry, and only when HNo equals one of them.
                        If j = Men(i).HNo Then 'Ｈ番号のチェクをする
                            If Men(i).Zo = 0 Or Men(i).Zo = 1 Then     'Ｈ番号が狩っているものだけを面作成の対象とする
                                ' Example: P(0) = (0, 0), P(1) = (4000, 0), P(2) = (0, 1000) and
                                ' P(3) = (4000, 1000) give the midpoints (0, 500) and (4000, 500).
                                ' The ZoAA 0 half spans Y 500 to 1000, and the ZoAA 1 half spans 0
                                ' to 500.
                                WWP(0).X = funMarume((Men(i).P(0).X + Men(i).P(2).X) / 2, 0.001)
                                WWP(0).Y = funMarume((Men(i).P(0).Y + Men(i).P(2).Y) / 2, 0.001)
                                WWP(1).X = funMarume((Men(i).P(1).X + Men(i).P(3).X) / 2, 0.001)
                                WWP(1).Y = funMarume((Men(i).P(1).Y + Men(i).P(3).Y) / 2, 0.001)
                                WWP(2) = Men(i).P(2)
                                WWP(3) = Men(i).P(3)

                                ' Only the two midpoints go into WP. The second half reuses them,
                                ' so it adds no new points.
                                For k = 0 To 1
                                    WP(WKP) = WWP(k)
                                    WKP = WKP + 1
                                Next k

                                MenTuika(4, WWP)
                                SetMenLNN(MenN)
                                Men(MenN).Type = 4  'ＡＡダッシュ面を作成する
                                Men(MenN).ZoAA = 0
                                ' OriMenN records the parent's index, and Zo, HNo, VNo and KNo are
                                ' copied, so both halves share the parent's KNo and can be traced
                                ' back to it.
                                Men(MenN).OriMenN = i
                                Men(MenN).Zo = Men(i).Zo
                                Men(MenN).HNo = Men(i).HNo
                                Men(MenN).VNo = Men(i).VNo
                                Men(MenN).KNo = Men(i).KNo
                                ' Offset points are halved the same way as the vertices. For
                                ' example, XH(0).X = 10 and XH(2).X = 20 give 15, rounded by
                                ' funMarume to 0.001.
                                Men(MenN).XH(0).X = funMarume((Men(i).XH(0).X + Men(i).XH(2).X) / 2, 0.001)
                                Men(MenN).XH(0).Y = funMarume((Men(i).XH(0).Y + Men(i).XH(2).Y) / 2, 0.001)
                                Men(MenN).YH(0).X = funMarume((Men(i).YH(0).X + Men(i).YH(2).X) / 2, 0.001)
                                Men(MenN).YH(0).Y = funMarume((Men(i).YH(0).Y + Men(i).YH(2).Y) / 2, 0.001)
                                Men(MenN).SH(0).X = funMarume((Men(i).SH(0).X + Men(i).SH(2).X) / 2, 0.001)
                                Men(MenN).SH(0).Y = funMarume((Men(i).SH(0).Y + Men(i).SH(2).Y) / 2, 0.001)

                                Men(MenN).XH(1).X = funMarume((Men(i).XH(1).X + Men(i).XH(3).X) / 2, 0.001)
                                Men(MenN).XH(1).Y = funMarume((Men(i).XH(1).Y + Men(i).XH(3).Y) / 2, 0.001)
                                Men(MenN).YH(1).X = funMarume((Men(i).YH(1).X + Men(i).YH(3).X) / 2, 0.001)
                                Men(MenN).YH(1).Y = funMarume((Men(i).YH(1).Y + Men(i).YH(3).Y) / 2, 0.001)
                                Men(MenN).SH(1).X = funMarume((Men(i).SH(1).X + Men(i).SH(3).X) / 2, 0.001)
                                Men(MenN).SH(1).Y = funMarume((Men(i).SH(1).Y + Men(i).SH(3).Y) / 2, 0.001)

                                ' Vertices 2 and 3 of this half are the parent's P(2) and P(3), so
                                ' their offset points are copied unchanged, while those of the two
                                ' midpoint vertices are averaged.
                                Men(MenN).XH(2) = Men(i).XH(2)
                                Men(MenN).YH(2) = Men(i).YH(2)
                                Men(MenN).SH(2) = Men(i).SH(2)

                                Men(MenN).XH(3) = Men(i).XH(3)
                                Men(MenN).YH(3) = Men(i).YH(3)
                                Men(MenN).SH(3) = Men(i).SH(3)

                                MenN = MenN + 1
                                'last half point

                                WWP(0) = Men(i).P(0)
                                WWP(1) = Men(i).P(1)
                                WWP(2).X = funMarume((Men(i).P(0).X + Men(i).P(2).X) / 2, 0.001)
                                WWP(2).Y = funMarume((Men(i).P(0).Y + Men(i).P(2).Y) / 2, 0.001)
                                WWP(3).X = funMarume((Men(i).P(1).X + Men(i).P(3).X) / 2, 0.001)
                                WWP(3).Y = funMarume((Men(i).P(1).Y + Men(i).P(3).Y) / 2, 0.001)
                                MenTuika(4, WWP)

                                SetMenLNN(MenN)
                                Men(MenN).Type = 4  'ＡＡダッシュ面を作成する
                                Men(MenN).ZoAA = 1

                                Men(MenN).OriMenN = i
                                Men(MenN).Zo = Men(i).Zo
                                Men(MenN).HNo = Men(i).HNo
                                Men(MenN).VNo = Men(i).VNo
                                Men(MenN).KNo = Men(i).KNo

                                ' The ZoAA 1 half mirrors the first. Its vertices 0 and 1 are the
                                ' parent's own corners and keep the parent's offsets, and vertices
                                ' 2 and 3 are the midpoints with averaged offsets.
                                Men(MenN).XH(0) = Men(i).XH(0) 'ダッシュ割判断情報として加える
                                Men(MenN).YH(0) = Men(i).YH(0)
                                Men(MenN).SH(0) = Men(i).SH(0)

                                Men(MenN).XH(1) = Men(i).XH(1)
                                Men(MenN).YH(1) = Men(i).YH(1)
                                Men(MenN).SH(1) = Men(i).SH(1)

                                Men(MenN).XH(2).X = funMarume((Men(i).XH(0).X + Men(i).XH(2).X) / 2, 0.001)
                                Men(MenN).XH(2).Y = funMarume((Men(i).XH(0).Y + Men(i).XH(2).Y) / 2, 0.001)
                                Men(MenN).YH(2).X = funMarume((Men(i).YH(0).X + Men(i).YH(2).X) / 2, 0.001)
                                Men(MenN).YH(2).Y = funMarume((Men(i).YH(0).Y + Men(i).YH(2).Y) / 2, 0.001)
                                Men(MenN).SH(2).X = funMarume((Men(i).SH(0).X + Men(i).SH(2).X) / 2, 0.001)
                                Men(MenN).SH(2).Y = funMarume((Men(i).SH(0).Y + Men(i).SH(2).Y) / 2, 0.001)

                                Men(MenN).XH(3).X = funMarume((Men(i).XH(1).X + Men(i).XH(3).X) / 2, 0.001)
                                Men(MenN).XH(3).Y = funMarume((Men(i).XH(1).Y + Men(i).XH(3).Y) / 2, 0.001)
                                Men(MenN).YH(3).X = funMarume((Men(i).YH(1).X + Men(i).YH(3).X) / 2, 0.001)
                                Men(MenN).YH(3).Y = funMarume((Men(i).YH(1).Y + Men(i).YH(3).Y) / 2, 0.001)
                                Men(MenN).SH(3).X = funMarume((Men(i).SH(1).X + Men(i).SH(3).X) / 2, 0.001)
                                Men(MenN).SH(3).Y = funMarume((Men(i).SH(1).Y + Men(i).SH(3).Y) / 2, 0.001)

                                ' Each parent that is split adds two entries, so MenN grows by 2
                                ' per split, and the parent keeps its own Type 1 entry.
                                MenN = MenN + 1
                            Else
                                ' This message appears once for every Type 1 entry whose Zo is not
                                ' 0 or 1, and the loop carries on with the next entry.
                                MsgBox("Ａ室を分割できませんでした[NumberingALL]", , "計算時エラー")
                            End If


                        End If

                    Next

                End If
            Next
        End If

        '------------------------------------------------------------------
        'ＸＣＯＭ用変数へ統計書き込みｃＯＭ側を使用する
        '------------------------------------------------------------------
        KPN = WKP
        ' KPN takes WKP, the number of points appended during this run. The loop then covers KP
        ' indices 0 to 511, whatever that number is.
        For i = 0 To 511
            ' Slots past KPN are reset with ini, so points from an earlier, longer run do not
            ' remain in KP.
            If i <= KPN - 1 Then
                ' Nothing here removes duplicates, so a corner appended by two faces appears twice
                ' in KP.
                KP(i) = WP(i)
            Else
                KP(i).ini()
            End If
        Next
    End Sub
End Module
