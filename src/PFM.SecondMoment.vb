' Computes the second moments of area Ix and Iy and the product moment Ixy of the body region's
' section, optionally reduces them by the ballasted compartments, and returns the smallest
' principal second moment derived from them. Put_2JiMoment takes its dimensions from the body
' entry in the shared Men array. It builds a rectangle part and, when GetKtype() is 3 or more, a
' triangle part, then combines them with the parallel-axis rule I = Io + S·d². Results go to the
' shared records IX4, IX3, IXA, IY4, IY3 and IYA. When FNumpdt is positive the stages are also
' written to that print file as template-tagged lines, and compartment terms are read from Men
' fields after Put_2JiMoment_Kakusitu has been called with the body centroid.
Option Explicit On

Imports AECLicense2

Partial Module PFM

    '****************************************************************
    '*　How１  ：　第二章　復原力
    '*　在　所：　PFM.MAIN
    '*　機　能：　２ｉ 断面２次モーメントの計算  I
    '*　入　力：　FNumpdt    : int  : PrintFile Number
    '*              KBSw        : int   KB計算時海水バラストの減量(0/1=Not/Yes)
    '*  　  戻り値：　minIx2ndMo: double min2ndMo値
    '*　備　考：
    '****************************************************************
    Public Function Put_2JiMoment(ByVal FNumpdt As Integer, _
                                  Optional ByVal KBSw As Integer = 0) As Double
        ' Set to 1 only while the compartment table is being printed and a ballasted compartment
        ' row is written. It then gates the compartment total rows, the extra note and the
        ' compartment row of the minimum-moment table, and it stays 0 unless FNumpdt is positive.
        Dim CapsOut As Integer

        ' Each output block in this method tests FNumpdt > 0, so passing 0 or less runs the same
        ' calculation here without writing anything, and only the returned value is produced.
        If FNumpdt > 0 Then
            PrintLine(FNumpdt, "$1  2行.pfm")
            PrintLine(FNumpdt, "00   浮遊時の安定")
            PrintLine(FNumpdt, "$0  2行.pfm")
            PrintLine(FNumpdt, "00    断面二次モーメント")
            PrintLine(FNumpdt, "01     喫水面の図心位置")
        End If
        'Core
        Dim G_ As Double                        'G_:長方形なので最大辺長助変数(B,L)
        Dim B_ As Double                        'B_:長方形なので最小辺長助変数(B,L)
        Dim S1min As Double                     'S1min:三角形部の底辺長
        Dim CGD_ As PointF_                     '領域のG0～C
        Dim S_ As Double                        '領域S
        ' Centroid of the rectangle part; when GetKtype() is 2 or less it is simply (G_/2, B_/2),
        ' e.g. (10, 5) for a 20 × 10 rectangle.
        Dim C1maxD1 As PointF_
        Dim S1 As Double
        ' kihonG1 is the triangle part's centroid and CG1 the area used for it in the
        ' parallel-axis terms; the Ixy step takes Abs(CG1), so its sign is not relied on there.
        Dim kihonG1 As PointF_, CG1 As Double, Kihon(3) As PointF_

        Dim IX04, IXw, IXSQw, ILX4 As Double
        Dim IY04, IYw, IYw_Y, IYSQw As Double

        Dim m As Integer

        'main
        Dim m_ As Integer

        ' Centre and radius of the Mohr circle built from the final Ix, Iy and Ixy; their
        ' difference is the returned minimum.
        Dim miX2ndMo_, mIxy As Double

        Dim IXs_ As Double

        '*****************************************************************************
        'I
        'Main
        For m = 0 To MenN - 1
            ' If several regions match, each one overwrites the same locals, so the later steps
            ' use the values left by the last matching region.
            If Men(m).Type = 0 And Men(m).Zo = 1 Then '堤体領域の場合
                G_ = funMarume(Math.Max(Men(m).L12, Men(m).L34), 0.001, 0)
                B_ = funMarume(Men(m).L13, 0.001, 0)
                ' S1min is never positive, because it is minus the difference of the two parallel
                ' side lengths: L12 = 20 and L34 = 16 give −4. Equal sides give 0, which makes
                ' every triangle term vanish.
                S1min = -Math.Abs(funMarume(Men(m).L12 - Men(m).L34, 0.001, 0))

                'Data Input CALSIdl()
                If My.Forms.frmMain.GetKtype() <= 2 Then
                    ' Here the section is treated as a plain G_ × B_ rectangle, so its centroid
                    ' equals the whole region's centroid CGD_ and both offset distances below come
                    ' out as 0.
                    C1maxD1.X = funMarume(G_ / 2, 0.001, 0)
                    C1maxD1.Y = funMarume(B_ / 2, 0.001, 0)
                    S1 = funMarume(G_ * B_, 0.001, 0)

                    CGD_ = C1maxD1
                    S_ = S1
                    ' Setting CG1 to 0 and resetting kihonG1 leaves no triangle contribution from
                    ' an earlier call.
                    CG1 = 0
                    kihonG1.ini()

                    If FNumpdt > 0 Then
                        PrintLine(FNumpdt, "$0  2ndMo.pfm")
                        PrintLine(FNumpdt, "00  " + Format_DP(6, 3, CGD_.X))
                        PrintLine(FNumpdt, "01  " + Format_DP(6, 3, CGD_.Y))
                    End If
                Else
                    ' The four corner points are copied and have GetF(1) subtracted from their Y
                    ' values before the trapezoid routine sees them, so its results are measured
                    ' from that level.
                    For i = 0 To 3
                        Kihon(i) = Men(m).P(i)
                        Kihon(i).Y = Kihon(i).Y - My.Forms.frmMain.GetF(1)
                    Next

                    ' Nothing else in this method assigns CGD_, C1maxD1, kihonG1, S1 or CG1 on
                    ' this branch, so the values the later steps use come from CalG_Daikei2. Its
                    ' return value becomes the total area S_.
                    S_ = CalG_Daikei2(Kihon(0), Kihon(1), Kihon(2), Kihon(3), _
                                    Men(m).Zo, CGD_, C1maxD1, kihonG1, S1, CG1, FNumpdt)
                End If
            End If
        Next m


        '喫水線下面積・モーメント
        '海水バラストを行う場合
        If KBSw = 1 And KaisuiBSw = 1 Then
            ' This call runs after the region loop because it is given the centroid CGD_ found
            ' there, and before the compartment sums further down read the Men KB_ fields.
            Put_2JiMoment_Kakusitu(CGD_, FNumpdt)
        End If


        'Step1 矩形部　X軸、Y軸
        'IX4
        IXw = funMarume((G_ ^ 3 * B_ / 12), 0.001, 0)
        ' Offset of the rectangle's centroid from the whole section's centroid. It is 0 in the
        ' plain-rectangle case, so IX04 then equals IXw; e.g. G_ = 20 and B_ = 10 give IXw =
        ' 20³·10/12 = 6666.667.
        IXSQw = funMarume((C1maxD1.X - CGD_.X), 0.001, 0)
        ILX4 = funMarume((S1 * IXSQw ^ 2), 0.001, 0)
        IX04 = funMarume((IXw + ILX4), 0.001, 0)
        If FNumpdt > 0 Then
            PrintLine(FNumpdt, "$R  15")
            PrintLine(FNumpdt, "$0  2行.pfm")
            PrintLine(FNumpdt, "01     Ｙ軸に関する断面二次モーメント(堤体)")
            PrintLine(FNumpdt, "$0  1行.pfm")
            PrintLine(FNumpdt, "$H  I表HY.pfm")
            PrintLine(FNumpdt, "$0  I表HY.pfm")
            PrintLine(FNumpdt, "$0  I表Body.pfm")
            PrintLine(FNumpdt, "03  " & Format_DP(12, 3, S1))
            PrintLine(FNumpdt, "$0  I表Body.pfm")
            PrintLine(FNumpdt, "00  矩形部")
            PrintLine(FNumpdt, "01   " + Format_DP(6, 3, G_) & "$U3$Z×" + Format_DP(6, 3, B_) + "×1/12")
            PrintLine(FNumpdt, "02  " + Format_DP(12, 3, IXw))
            PrintLine(FNumpdt, "03  " + Format_DP(12, 3, IXSQw))
            PrintLine(FNumpdt, "04  " + Format_DP(12, 3, IX04))
            PrintLine(FNumpdt, "$0  I表Body.pfm /F")
            PrintLine(FNumpdt, "03  " + Format_DP(12, 3, ILX4))
        End If

        ' The rectangle's row is kept in the shared record IX4 so that the Ixy step below can
        ' reuse its offset IX4.D.
        IX4.Io = IXw
        IX4.S = S1
        IX4.D = IXSQw
        IX4.SD2 = ILX4
        IX4.I = IX04

        '矩形部　X軸、Y軸
        'IX3   3: 〃　CG1　と同じDd長さである事から定数-(S1min^3*B_/36)となる｡
        If My.Forms.frmMain.GetKtype() >= 3 Then
            ' The triangle's Io is base³·height/36 with the signed base S1min, so it comes out
            ' negative and the triangle is deducted from the rectangle; S1min = −4 and B_ = 10
            ' give −64·10/36 = −17.778.
            IXw = funMarume((S1min ^ 3 * B_ / 36), 0.001, 0)
            IXSQw = funMarume((kihonG1.X - CGD_.X), 0.001, 0)
            ILX4 = funMarume((CG1 * IXSQw ^ 2), 0.001, 0)
            IX04 = funMarume((IXw + ILX4), 0.001, 0)
            If FNumpdt > 0 Then
                PrintLine(FNumpdt, "$0  I表Body.pfm")
                PrintLine(FNumpdt, "03  " + Format_DP(12, 3, CG1))
                PrintLine(FNumpdt, "$0  I表Body.pfm")
                PrintLine(FNumpdt, "00  三角形部")
                PrintLine(FNumpdt, "01   " + Format_DP(6, 3, S1min) & "$U3$Z×" + Format_DP(6, 3, B_) + "×1/36")
                PrintLine(FNumpdt, "02  " + Format_DP(12, 3, IXw))
                PrintLine(FNumpdt, "03  " + Format_DP(12, 3, IXSQw))
                PrintLine(FNumpdt, "04  " + Format_DP(12, 3, IX04))
                PrintLine(FNumpdt, "$0  I表Body.pfm /F")
                PrintLine(FNumpdt, "03  " + Format_DP(12, 3, ILX4))
            End If

            IX3.Io = IXw
            IX3.S = CG1
            IX3.D = IXSQw
            IX3.SD2 = ILX4
            IX3.I = IX04

            '全体
            IXw = funMarume((IX4.Io + IX3.Io), 0.001, 0)
            IXSQw = funMarume((IX4.D + IX3.D), 0.001, 0)
            ILX4 = funMarume((IX4.SD2 + IX3.SD2), 0.001, 0)
            IX04 = funMarume((IX4.I + IX3.I), 0.001, 0)
            If FNumpdt > 0 Then
                PrintLine(FNumpdt, "$0  I表Body.pfm")
                PrintLine(FNumpdt, "$0  I表Body.pfm")
                PrintLine(FNumpdt, "00  合計")
                PrintLine(FNumpdt, "02  " + Format_DP(12, 3, IXw))
                PrintLine(FNumpdt, "04  " + Format_DP(12, 3, IX04))
                PrintLine(FNumpdt, "$0  I表Body.pfm /F")
                PrintLine(FNumpdt, "03  " + Format_DP(12, 3, ILX4))
            End If

            IXA.Io = IXw
            IXA.S = S_
            IXA.D = IXSQw
            IXA.SD2 = ILX4
            IXA.I = IX04
        Else
            ' Without a triangle part IX3 is zeroed, so the Ixy step reads zero triangle offsets,
            ' and the total record is the rectangle record alone.
            IX3.Io = 0
            IX3.S = 0
            IX3.D = 0
            IX3.SD2 = 0
            IX3.I = 0

            IXA = IX4
        End If
        If FNumpdt > 0 Then
            PrintLine(FNumpdt, "$H")
        End If

        'Main Y軸

        'IY4
        IYw = funMarume((G_ * B_ ^ 3 / 12), 0.001, 0)
        ' The same scheme is used about the other axis, with B_ cubed: G_ = 20 and B_ = 10 give
        ' IYw = 20·10³/12 = 1666.667, again with zero offset in the plain-rectangle case.
        IYw_Y = funMarume((C1maxD1.Y - CGD_.Y), 0.001, 0)
        IYSQw = funMarume((S1 * IYw_Y ^ 2), 0.001, 0)
        IY04 = funMarume((IYw + IYSQw), 0.001, 0)
        If FNumpdt > 0 Then
            PrintLine(FNumpdt, "$R  15")
            PrintLine(FNumpdt, "$0  2行.pfm")
            PrintLine(FNumpdt, "01     Ｘ軸に関する断面二次モーメント(堤体)")
            PrintLine(FNumpdt, "$0  1行.pfm")
            PrintLine(FNumpdt, "$H  I表HX.pfm")
            PrintLine(FNumpdt, "$0  I表HX.pfm")
            PrintLine(FNumpdt, "$0  I表Body.pfm")
            PrintLine(FNumpdt, "03  " & Format_DP(12, 3, S1))
            PrintLine(FNumpdt, "$0  I表Body.pfm")
            PrintLine(FNumpdt, "00  矩形部")
            PrintLine(FNumpdt, "01   " + Format_DP(6, 3, G_) & "×" + Format_DP(6, 3, B_) & "$U3$Z×1/12")
            PrintLine(FNumpdt, "02  " + Format_DP(12, 3, IYw))
            PrintLine(FNumpdt, "03  " + Format_DP(12, 3, IYw_Y))
            PrintLine(FNumpdt, "04  " + Format_DP(12, 3, IY04))
            PrintLine(FNumpdt, "$0  I表Body.pfm /F")
            PrintLine(FNumpdt, "03  " + Format_DP(12, 3, IYSQw))
        End If

        IY4.Io = IYw
        IY4.S = S1
        IY4.D = IYw_Y
        IY4.SD2 = IYSQw
        IY4.I = IY04

        'IY3
        If My.Forms.frmMain.GetKtype() >= 3 Then
            ' The signed base again makes this value negative: S1min = −4 and B_ = 10 give
            ' −4·1000/36 = −111.111.
            IYw = funMarume((S1min * B_ ^ 3 / 36), 0.001, 0)
            IYw_Y = funMarume((kihonG1.Y - CGD_.Y), 0.001, 0)
            IYSQw = funMarume((CG1 * IYw_Y ^ 2), 0.001, 0)
            IY04 = funMarume((IYw + IYSQw), 0.001, 0)
            If FNumpdt > 0 Then
                PrintLine(FNumpdt, "$0  I表Body.pfm")
                PrintLine(FNumpdt, "03  " + Format_DP(12, 3, CG1))
                PrintLine(FNumpdt, "$0  I表Body.pfm")
                PrintLine(FNumpdt, "00  三角形部")
                PrintLine(FNumpdt, "01   " + Format_DP(6, 3, S1min) + "×" + Format_DP(6, 3, B_) & "$U3$Z×1/36")
                PrintLine(FNumpdt, "02  " + Format_DP(12, 3, IYw))
                PrintLine(FNumpdt, "03  " + Format_DP(12, 3, IYw_Y))
                PrintLine(FNumpdt, "04  " + Format_DP(12, 3, IY04))
                PrintLine(FNumpdt, "$0  I表Body.pfm /F")
                PrintLine(FNumpdt, "03  " + Format_DP(12, 3, IYSQw))
            End If

            IY3.Io = IYw
            IY3.S = CG1
            IY3.D = IYw_Y
            IY3.SD2 = IYSQw
            IY3.I = IY04

            '全体
            IYw = funMarume((IY4.Io + IY3.Io), 0.001, 0)
            IYw_Y = funMarume((IY4.D + IY3.D), 0.001, 0)
            IYSQw = funMarume((IY4.SD2 + IY3.SD2), 0.001, 0)
            IY04 = funMarume((IY4.I + IY3.I), 0.001, 0)
            If FNumpdt > 0 Then
                PrintLine(FNumpdt, "$0  I表Body.pfm")
                PrintLine(FNumpdt, "$0  I表Body.pfm")
                PrintLine(FNumpdt, "00  合計")
                PrintLine(FNumpdt, "02  " + Format_DP(12, 3, IYw))
                PrintLine(FNumpdt, "04  " + Format_DP(12, 3, IY04))
                PrintLine(FNumpdt, "$0  I表Body.pfm /F")
                PrintLine(FNumpdt, "03  " + Format_DP(12, 3, IYSQw))
            End If

            IYA.Io = IYw
            IYA.S = S_
            IYA.D = IYw_Y
            IYA.SD2 = IYSQw
            IYA.I = IY04
        Else
            ' As with IX3, the zeroed IY3 gives the Ixy step a zero triangle offset in Y.
            IY3.Io = 0
            IY3.S = 0
            IY3.D = 0
            IY3.SD2 = 0
            IY3.I = 0

            IYA = IY4
        End If
        If FNumpdt > 0 Then
            PrintLine(FNumpdt, "$H")
        End If

        'Step4 Ixy
        'Ixy4)三角形部のIxy
        Dim P1, P2, P3 As PointD
        ' P1 and P2 are the second and fourth corner points, and P3 takes the larger X and the
        ' larger Y of those two points.
        P1.X = Kihon(1).X
        P1.Y = Kihon(1).Y
        P2.X = Kihon(3).X
        P2.Y = Kihon(3).Y
        P3.X = Math.Max(Kihon(1).X, Kihon(3).X)
        P3.Y = Math.Max(Kihon(1).Y, Kihon(3).Y)

        Dim Ixy0_3 As Double
        Ixy0_3 = Ixy0OfTriangle(P1, P2, P3)
        ' The Ixy0_3 used below is B_²·S1min²/72, the magnitude of a right triangle's product
        ' moment about its own centroid; B_ = 10 and S1min = −4 give 100·16/72 = 22.222.
        Ixy0_3 = (B_ ^ 2 * S1min ^ 2) / 72

        Dim ixy2403, ixy2411, ixy2417 As Double
        ' An axis-aligned rectangle has zero product moment about its own centroid, so only the
        ' transfer term S1·dx·dy remains, and it is 0 when both offsets are 0.
        ixy2403 = funMarume(S1 * IX4.D * IY4.D, 0.001, 0)
        ' The triangle's term is its own-centroid value plus |CG1|·dx·dy. The body total ixy2417
        ' is the rectangle term minus this one, matching the negative triangle Io used for Ix and
        ' Iy.
        ixy2411 = funMarume(Ixy0_3 + Math.Abs(CG1) * IX3.D * IY3.D, 0.001, 0)
        ixy2417 = ixy2403 - ixy2411

        '海水バラストを行う場合
        Dim KBIXy4 As Double
        Dim sKBI_X_S, sKBI_Y_S As Double
        Dim KBIX_S, KBIY_S, KBIXY_S As Double

        ' All compartment sums start at 0, so when ballast is off the final Ix, Iy and Ixy equal
        ' the body values.
        KBIXy4 = 0
        sKBI_X_S = 0 : sKBI_Y_S = 0
        KBIX_S = 0 : KBIY_S = 0 : KBIXY_S = 0

        If KBSw = 1 And KaisuiBSw = 1 Then
            For m_ = 0 To MenN - 1
                ' Only compartments (Type 1) whose BalAtu entry is at least 0.0001 count, and
                ' AndAlso keeps BalAtu from being indexed for other regions.
                If Men(m_).Type = 1 AndAlso SB.BalAtu(Men(m_).VNo, Men(m_).HNo) >= 0.0001 Then '隔室領域の場合

                    sKBI_X_S = sKBI_X_S + Men(m_).KB_IXS
                    sKBI_Y_S = sKBI_Y_S + Men(m_).KB_IYS

                    ' The rectangular and triangular product terms of each compartment are both
                    ' added into a single deduction.
                    KBIXy4 = KBIXy4 + Men(m_).KB_IXY4
                    KBIXy4 = KBIXy4 + Men(m_).KB_IXY3
                End If
            Next
        End If

        ' For example, IXA.I = 6666.667 with a compartment sum of 500 gives KBIX_S = 6166.667.
        KBIX_S = funMarume(IXA.I - sKBI_X_S, 0.001, 0)
        KBIY_S = funMarume(IYA.I - sKBI_Y_S, 0.001, 0)
        KBIXY_S = funMarume(ixy2417 - KBIXy4, 0.001, 0)

        If FNumpdt > 0 Then
            PrintLine(FNumpdt, "$R  7")
            PrintLine(FNumpdt, "$0  2行.pfm")
            PrintLine(FNumpdt, "01     Ｘ･Ｙ軸に関する断面相乗モーメント")
        End If
        CapsOut = 0
        ' The compartment table is written only when printing with both ballast switches set; the
        ' sums above do not depend on it.
        If FNumpdt > 0 And KBSw = 1 And KaisuiBSw = 1 Then
            '隔室を番号順にするためのソート作業開始
            Dim DanSora(74) As Integer, jyun(74) As Integer

            Dim m_Temp As Integer
            Dim Wi As Integer
            ' DanSora and jyun hold 75 slots, so MenN must not exceed 75. Slots of non-compartment
            ' regions keep key 0 and index 0, so they sort to the front.
            For m_ = 0 To MenN - 1
                If Men(m_).Type = 1 Then
                    DanSora(m_) = m_
                    ' The key is the row index times 10 plus the column, so rows come first and
                    ' the columns 0 to 7 stay together within a row: RNumA = 3, VNo = 2, HNo = 1
                    ' gives 1, while VNo = 0, HNo = 0 gives 20.
                    jyun(m_) = (RNumA - Men(m_).VNo - 1) * 10 + Men(m_).HNo
                End If
            Next

            'ソートマージ ソートキー=jyun(x) ソートデータ=DanSora(x)
            For i = 0 To MenN - 1 - 1
                ' Each out-of-order pair is exchanged in both arrays by matching Swap calls, so
                ' DanSora keeps pointing at the region whose key moved, and the result is in
                ' ascending key order.
                For J = i + 1 To MenN - 1
                    If jyun(i) > jyun(J) Then
                        Swap(DanSora(i), DanSora(J))
                        Swap(jyun(i), jyun(J))
                    End If
                Next
            Next
            'ソート作業終了

            Wi = 1
            ' Regions are visited in sorted order through DanSora, and the same ballast test as in
            ' the sums is applied again, so the printed rows match what was subtracted.
            For m_Temp = 0 To MenN - 1
                m_ = DanSora(m_Temp)
                If Men(m_).Type = 1 AndAlso SB.BalAtu(Men(m_).VNo, Men(m_).HNo) >= 0.0001 Then '隔室領域の場合
                    CapsOut = 1

                    Dim sTmp_ As String = ""        '隔室の名称
                    Dim sTmp_Bangou(7) As String, sTmp_Retsu(7) As String
                    sTmp_Bangou(0) = "A"
                    sTmp_Bangou(1) = "B"
                    sTmp_Bangou(2) = "C"
                    sTmp_Bangou(3) = "D"
                    sTmp_Bangou(4) = "E"
                    sTmp_Bangou(5) = "F"
                    sTmp_Bangou(6) = "G"
                    sTmp_Bangou(7) = "H"
                    sTmp_Retsu(0) = "1"
                    sTmp_Retsu(1) = "2"
                    sTmp_Retsu(2) = "3"
                    sTmp_Retsu(3) = "4"
                    sTmp_Retsu(4) = "5"
                    sTmp_Retsu(5) = "6"
                    sTmp_Retsu(6) = "7"
                    sTmp_Retsu(7) = "8"

                    ' The letter comes from the row index RNumA − VNo − 1 and the digit is HNo +
                    ' 1, both limited to 0 to 7 by the eight-element arrays; RNumA = 3, VNo = 2,
                    ' HNo = 1 gives "A2".
                    sTmp_ = sTmp_Bangou(RNumA - Men(m_).VNo - 1) + sTmp_Retsu(Men(m_).HNo)

                    '　　ここから7の印刷
                    If Wi = 1 Then
                        ' Wi starts at 1 and is cleared here, so the table header is written once,
                        ' just before the first printed compartment.
                        PrintLine(FNumpdt, "$0  1行.pfm")
                        PrintLine(FNumpdt, "$H  Ixy表H.pfm")
                        PrintLine(FNumpdt, "$0  Ixy表H.pfm")
                        Wi = 0
                    End If
                    ' Zo picks the template: 0 prints only the rectangle row, 4 or 5 only the
                    ' triangle row, and any other value prints both rows.
                    If Men(m_).Zo = 0 Then                                         '領域29:四角形のとき
                        PrintLine(FNumpdt, "$0  Ixy表Body.pfm")
                        PrintLine(FNumpdt, "00  隔室" + sTmp_)
                        PrintLine(FNumpdt, "01  矩形部")
                        PrintLine(FNumpdt, "02  -----")
                        ' The rectangle's own-centroid product moment is printed as 0, consistent
                        ' with the transfer-only rectangle term in the body calculation.
                        IXs_ = 0#
                        PrintLine(FNumpdt, "03  " + Format_DP(7, 3, IXs_))
                        PrintLine(FNumpdt, "04  " + Format_DP(9, 3, Men(m_).KB_S4))
                        PrintLine(FNumpdt, "05  " + Format_DP(7, 3, Men(m_).KB_EX4))
                        PrintLine(FNumpdt, "06  " + Format_DP(7, 3, Men(m_).KB_EY4))
                        PrintLine(FNumpdt, "07  " + Format_DP(12, 3, Men(m_).KB_IXY4))
                    ElseIf Men(m_).Zo = 4 Or Men(m_).Zo = 5 Then
                        PrintLine(FNumpdt, "$0  Ixy表Body3.pfm")
                        PrintLine(FNumpdt, "10  隔室" + sTmp_)
                        PrintLine(FNumpdt, "11  三角形部")
                        PrintLine(FNumpdt, "12  " + Format_DP(6, 3, Men(m_).KB_LX3) & "$U2$Z×")
                        PrintLine(FNumpdt, "22  " + Format_DP(6, 3, Men(m_).KB_LY3) & "$U2$Z/72")
                        PrintLine(FNumpdt, "23  " + Format_DP(7, 3, Men(m_).KB_IXY03))
                        PrintLine(FNumpdt, "24  " + Format_DP(9, 3, Men(m_).KB_S3))
                        PrintLine(FNumpdt, "25  " + Format_DP(7, 3, Men(m_).KB_EX3))
                        PrintLine(FNumpdt, "26  " + Format_DP(7, 3, Men(m_).KB_EY3))
                        PrintLine(FNumpdt, "27  " + Format_DP(12, 3, Men(m_).KB_IXY3))
                    Else                                                                                                                       '領域19:一般の六角形のとき
                        PrintLine(FNumpdt, "$0  Ixy表Body2.pfm")
                        PrintLine(FNumpdt, "00  隔室" + sTmp_)
                        PrintLine(FNumpdt, "01  矩形部")
                        PrintLine(FNumpdt, "02  -----")
                        IXs_ = 0#
                        PrintLine(FNumpdt, "03  " + Format_DP(7, 3, IXs_))
                        PrintLine(FNumpdt, "04  " + Format_DP(9, 3, Men(m_).KB_S4))
                        PrintLine(FNumpdt, "05  " + Format_DP(7, 3, Men(m_).KB_EX4))
                        PrintLine(FNumpdt, "06  " + Format_DP(7, 3, Men(m_).KB_EY4))
                        PrintLine(FNumpdt, "07  " + Format_DP(12, 3, Men(m_).KB_IXY4))
                        PrintLine(FNumpdt, "11  三角形部")
                        PrintLine(FNumpdt, "12  " + Format_DP(6, 3, Men(m_).KB_LX3) & "$U2$Z×")
                        PrintLine(FNumpdt, "22  " + Format_DP(6, 3, Men(m_).KB_LY3) & "$U2$Z/72")
                        PrintLine(FNumpdt, "23  " + Format_DP(7, 3, Men(m_).KB_IXY03))
                        PrintLine(FNumpdt, "24  " + Format_DP(9, 3, Men(m_).KB_S3))
                        PrintLine(FNumpdt, "25  " + Format_DP(7, 3, Men(m_).KB_EX3))
                        PrintLine(FNumpdt, "26  " + Format_DP(7, 3, Men(m_).KB_EY3))
                        PrintLine(FNumpdt, "27  " + Format_DP(12, 3, Men(m_).KB_IXY3))
                    End If
                End If
            Next m_Temp
            ' The total row shows KBIXy4, the same sum that is subtracted from the body's Ixy.
            If CapsOut = 1 Then
                PrintLine(FNumpdt, "$0  Ixy表Body.pfm")
                PrintLine(FNumpdt, "00  合計")
                PrintLine(FNumpdt, "01  -----")
                PrintLine(FNumpdt, "02  -----")
                PrintLine(FNumpdt, "03  -----")
                PrintLine(FNumpdt, "04  -----")
                PrintLine(FNumpdt, "05  -----")
                PrintLine(FNumpdt, "06  -----")
                PrintLine(FNumpdt, "07  " + Format_DP(12, 3, KBIXy4))
                PrintLine(FNumpdt, "$H")
            End If
        End If

        'Step6のoutput
        If FNumpdt > 0 Then
            PrintLine(FNumpdt, "$R  7")
            PrintLine(FNumpdt, "$0  1行.pfm")
            PrintLine(FNumpdt, "$H  Ixy表H.pfm")
            PrintLine(FNumpdt, "$0  Ixy表H.pfm")
            ' With no triangle part only the rectangle row is printed, and its total row appears
            ' only when compartment rows were printed.
            If My.Forms.frmMain.GetKtype() <= 2 Then
                PrintLine(FNumpdt, "$0  Ixy表Body.pfm")
                PrintLine(FNumpdt, "00  堤体")
                PrintLine(FNumpdt, "01  矩形部")
                PrintLine(FNumpdt, "02  -----")
                IXs_ = 0#                                                                                           'self.IXSはcm4(PFM.MAIN参照)
                PrintLine(FNumpdt, "03  " + Format_DP(7, 3, IXs_))
                PrintLine(FNumpdt, "04  " + Format_DP(9, 3, S1))
                PrintLine(FNumpdt, "05  " + Format_DP(7, 3, IX4.D))
                PrintLine(FNumpdt, "06  " + Format_DP(7, 3, IY4.D))
                PrintLine(FNumpdt, "07  " + Format_DP(12, 3, ixy2403))

                If CapsOut = 1 Then
                    PrintLine(FNumpdt, "$0  Ixy表Body.pfm")
                    PrintLine(FNumpdt, "00  合計")
                    PrintLine(FNumpdt, "01  -----")
                    PrintLine(FNumpdt, "02  -----")
                    PrintLine(FNumpdt, "03  -----")
                    PrintLine(FNumpdt, "04  -----")
                    PrintLine(FNumpdt, "05  -----")
                    PrintLine(FNumpdt, "06  -----")
                    PrintLine(FNumpdt, "07  " + Format_DP(12, 3, ixy2417))
                End If
            Else
                PrintLine(FNumpdt, "$0  Ixy表Body2.pfm")
                PrintLine(FNumpdt, "00  堤体")
                PrintLine(FNumpdt, "01  矩形部")
                PrintLine(FNumpdt, "02  -----")
                IXs_ = 0#
                PrintLine(FNumpdt, "03  " + Format_DP(7, 3, IXs_))
                PrintLine(FNumpdt, "04  " + Format_DP(9, 3, S1))
                PrintLine(FNumpdt, "05  " + Format_DP(7, 3, IX4.D))
                PrintLine(FNumpdt, "06  " + Format_DP(7, 3, IY4.D))
                PrintLine(FNumpdt, "07  " + Format_DP(12, 3, ixy2403))
                PrintLine(FNumpdt, "11  三角形部")
                PrintLine(FNumpdt, "12  " + Format_DP(6, 3, Math.Abs(S1min)) & "$U2$Z×")
                ' The triangle values are printed negated so that the rows read as rectangle minus
                ' triangle and add up to the total ixy2417.
                PrintLine(FNumpdt, "13  " + Format_DP(7, 3, -Ixy0_3))
                PrintLine(FNumpdt, "14  " + Format_DP(9, 3, CG1))
                PrintLine(FNumpdt, "15  " + Format_DP(7, 3, IX3.D))
                PrintLine(FNumpdt, "16  " + Format_DP(7, 3, IY3.D))
                PrintLine(FNumpdt, "17  " + Format_DP(12, 3, -ixy2411))
                PrintLine(FNumpdt, "22  " + Format_DP(6, 3, Math.Abs(B_)) & "$U2$Z/72")
                PrintLine(FNumpdt, "$0  Ixy表Body.pfm")

                PrintLine(FNumpdt, "00  合計")
                PrintLine(FNumpdt, "01  -----")
                PrintLine(FNumpdt, "02  -----")
                PrintLine(FNumpdt, "03  -----")
                PrintLine(FNumpdt, "04  -----")
                PrintLine(FNumpdt, "05  -----")
                PrintLine(FNumpdt, "06  -----")
                PrintLine(FNumpdt, "07  " + Format_DP(12, 3, ixy2417))
            End If
            PrintLine(FNumpdt, "$H")
        End If

        '最小断面二次モーメントの表
        If FNumpdt > 0 Then
            PrintLine(FNumpdt, "$R  12")
            PrintLine(FNumpdt, "$0  2行.pfm")
            PrintLine(FNumpdt, "01     最小断面二次モーメント")
            ' The explanatory note and the compartment row depend on CapsOut, so they appear only
            ' when a compartment row was actually printed above.
            If CapsOut = 1 Then
                PrintLine(FNumpdt, "$0  2行.pfm")
                PrintLine(FNumpdt, "01     堤体部のIx、Iy、Ixy$Zから海水バラストを考慮する隔室のIx、Iy、Ixyを減ずる")
            End If
            PrintLine(FNumpdt, "$0  1行.pfm")
            PrintLine(FNumpdt, "$H  Ixy合表H.pfm")
            PrintLine(FNumpdt, "$0  Ixy合表H.pfm")
            If CapsOut = 1 Then
                PrintLine(FNumpdt, "$0  Ixy合表Body.pfm")
                PrintLine(FNumpdt, "00  隔室")
                ' Compartment values are printed negated, so the compartment, body and total rows
                ' add up column by column.
                PrintLine(FNumpdt, "01  " + Format_DP(9, 3, -1 * sKBI_X_S))
                PrintLine(FNumpdt, "02  " + Format_DP(9, 3, -1 * sKBI_Y_S))
                PrintLine(FNumpdt, "03  " + Format_DP(12, 3, -1 * KBIXy4))
            End If
            PrintLine(FNumpdt, "$0  Ixy合表Body.pfm")
            PrintLine(FNumpdt, "00  堤体")
            PrintLine(FNumpdt, "01  " + Format_DP(9, 3, IXA.I))
            PrintLine(FNumpdt, "02  " + Format_DP(9, 3, IYA.I))
            PrintLine(FNumpdt, "03  " + Format_DP(12, 3, ixy2417))
            PrintLine(FNumpdt, "$0  Ixy合表Body.pfm")
            PrintLine(FNumpdt, "00  合計")
            PrintLine(FNumpdt, "01  " + Format_DP(9, 3, KBIX_S))
            PrintLine(FNumpdt, "02  " + Format_DP(9, 3, KBIY_S))
            PrintLine(FNumpdt, "03  " + Format_DP(12, 3, KBIXY_S))
            PrintLine(FNumpdt, "$H")
            PrintLine(FNumpdt, "$H  ")
        End If

        '比較の為に常にmin_の計算を行う｡

        'miX2ndMo_    : 対称軸に関する断面２次モーメント
        'mIxy               : 対称軸に関する断面相乗(Mixy)モーメント

        miX2ndMo_ = funMarume(((KBIX_S + KBIY_S) / 2), 0.001, 0)
        ' mIxy is the radius √(((Ix − Iy)/2)² + Ixy²). With Ix = 6666.667, Iy = 1666.667 and Ixy =
        ' 1500, the centre is 4166.667 and the radius is √(2500² + 1500²) = 2915.476.
        mIxy = funMarume((((KBIX_S - KBIY_S) / 2) ^ 2 + KBIXY_S ^ 2) ^ (1 / 2), 0.001, 0)
        Dim minX2ndMo As Double
        ' Centre minus radius is the smaller principal moment, 4166.667 − 2915.476 = 1251.191 in
        ' that example; with Ixy = 0 it reduces to the smaller of Ix and Iy.
        minX2ndMo = funMarume(miX2ndMo_ - mIxy, 0.001, 0)

        If FNumpdt > 0 Then
            PrintLine(FNumpdt, "$0  1行.pfm")
            PrintLine(FNumpdt, "$0  Min2ndMo.pfm")
            PrintLine(FNumpdt, "00  " + Format_DP(12, 3, KBIX_S))
            PrintLine(FNumpdt, "01  " + Format_DP(12, 3, KBIY_S))
            PrintLine(FNumpdt, "02  " + Format_DP(12, 3, KBIXY_S))
            PrintLine(FNumpdt, "10  " + Format_DP(12, 3, miX2ndMo_))
            PrintLine(FNumpdt, "20  " + Format_DP(12, 3, mIxy))
            PrintLine(FNumpdt, "30  " + Format_DP(12, 3, minX2ndMo))
        End If

        ' The result is computed in the same way whether or not a print file was given.
        Put_2JiMoment = minX2ndMo
    End Function

End Module
