' Computes ballast volumes and centroids for the vertical, horizontal and joint hunch regions of
' each surface in Hensu.Men, and checks floating stability by comparing metacentric height with 5%
' of the root width. Every hunch routine fills per-edge areas or volumes and centroids into local
' five-slot arrays S and G, then combines them with CalVH345 or CalHH345. Each routine returns the
' area, volume, centroid and volume-weighted centroid VG_ through ByRef arguments. The design
' water level is read from Atu.Tei, and point data comes from the P_B, XH_B, YH_B and SH_B tables
' indexed by BalSw. Any routine writes report lines only when its file number is greater than
' zero.
Option Explicit On

Partial Module PFM
    '-----------------------------------------------------------------------------------
    '   浮遊時 Ｇｍ ＞ 根っこ幅の５％判定
    '
    '   〔引数〕
    '    Input:    Ｋ_                               根っこ幅
    '             ：I_Answer                         慣性モーメント
    '             ：SumG_                            構造物、タンク類の計重心（GM_を求める時点）
    '             ：SumC_                            構造物、タンク類の浮体積、浮力中心（GM_を求める時点）
    '             ：FNumPdt                          計算書に出力する時、Ｆｎｏ、　出力しない時 ： FNumPdt≦0
    '   Output:   GM_                                メタセンタ高さ (m)
    '             ：D005                             根っこ幅の５％
    '   戻り値：  1   GM_ ＞ D005 浮遊時 安定判定ＯＫ
    '             -1  不安定
    '-----------------------------------------------------------------------------------
    Public Function Put_GM005dCheck(K_ As Double, _
                                    I_Answer As Double, _
                                    SumG_ As Hensu.VGPara, _
                                    SumC_ As Hensu.VGPara, _
                                    ByRef GM_ As Double, _
                                    ByRef D005 As Double, _
                                    FNumPdt As Integer _
                                    ) As Integer
        ' GM and D005Val are computed once and are used both for the report and for the verdict,
        ' so the printed values and the returned result always agree.
        Dim GM As Double
        Dim D005Val As Double
        ' GM = I / V − (centroid Z − buoyancy centre Z), passed through funMarume with step 0.001.
        ' Example: I_Answer 120, V 40, SumG_.G.Z 3.5, SumC_.G.Z 1.0 gives 3 − 2.5 = 0.5. SumC_.V
        ' is a divisor, so the caller must supply a nonzero buoyant volume.
        GM = funMarume(I_Answer / SumC_.V - (SumG_.G.Z - SumC_.G.Z), 0.001, 0)
        ' The threshold is 5% of K_. For example, K_ = 8 gives 0.4, which the 0.5 GM above
        ' exceeds, so the check returns 1.
        D005Val = funMarume(K_ * 0.05, 0.001, 0)

        GM_ = GM
        D005 = D005Val

        ' The report block is skipped when FNumPdt ≤ 0; the stability verdict below is still
        ' computed and returned.
        If FNumPdt > 0 Then
            PrintLine(FNumPdt, "$1  2行.pfm")
            PrintLine(FNumPdt, "00    浮遊時の安定検討")
            PrintLine(FNumPdt, "$0  IVCGGM.pfm")
            PrintLine(FNumPdt, "$0  IVCGGMCal.pfm")
            PrintLine(FNumPdt, "00  " & Format_DP(12, 3, I_Answer))
            PrintLine(FNumPdt, "01  " & Format_DP(10, 3, SumC_.V))
            PrintLine(FNumPdt, "02  " & Format_DP(6, 3, SumG_.G.Z))
            PrintLine(FNumPdt, "03  " & Format_DP(6, 3, SumC_.G.Z))
            PrintLine(FNumPdt, "04  " & Format_DP(10, 3, GM))
            PrintLine(FNumPdt, "05  " & Format_DP(6, 3, K_))
            PrintLine(FNumPdt, "06  " & Format_DP(10, 3, D005Val))
            If GM > D005 Then
                PrintLine(FNumPdt, "10  ＞")
                PrintLine(FNumPdt, "20  OK")
            Else
                PrintLine(FNumPdt, "10  ≦")
                PrintLine(FNumPdt, "20  NG")
            End If
        End If

        ' The comparison is strict, so a GM equal to the threshold counts as unstable and returns
        ' −1.
        If GM > D005 Then
            Return 1
        Else
            Return -1
        End If
    End Function

    '-----------------------------------------------------------------------------------
    '   鉛直ハンチの体積、重心計算（ルーチンをまとめて起動）
    '
    '   〔引数〕
    '    Output:  （Ｇ＿：　重心を求める時に利用する。　体積で割って重心を出すのでその値は含まず）
    '             （Ｓ_)：　面積
    '             （Ｖ＿：　体積
    '-----------------------------------------------------------------------------------
    Public Function Put_VHanti_Bal_New(BalSw As Integer, FNumPdt As Integer)
        Dim i As Integer
        Dim BalA As Double
        Dim Sa As Double
        Dim ZStr As Double
        Dim S As Double
        Dim V As Double
        Dim G As Hensu.PointF_
        Dim VG As Hensu.PointF_
        Dim BalH As Double

        ' Only surfaces of Type 1 or 4 with a nonzero Zo get a vertical hunch ballast; all other
        ' surfaces keep whatever their SVH_B, VVH_B and GVH_B slots already held.
        For i = 0 To Hensu.MenN - 1
            '-----------------------------外板
            If (Hensu.Men(i).Type = 1 Or Hensu.Men(i).Type = 4) AndAlso Hensu.Men(i).Zo <> 0 Then
                ' Get_FSBalAtu receives BalA, Sa and ZStr, which are then handed on to the hunch
                ' routine. A zero result means this surface gets no vertical hunch computation for
                ' this BalSw.
                If CInt(Get_FSBalAtu(i, BalSw, BalA, Sa, ZStr)) <> 0 Then
                    ' BCalSw 0 selects the branch that derives the layer height from the water
                    ' level, and FNumPdt −1 suppresses the per-piece report for this surface.
                    Call Put_VHanti_Bal1_New(i, BalSw, ZStr, BalA, BalH, S, V, G, VG, 0, -1)
                    ' Results are stored in slot 1 of the first dimension, with BalSw as the
                    ' second index. BalH and VG are left in locals and are not stored on the
                    ' surface.
                    Hensu.Men(i).SVH_B(1, BalSw) = S
                    Hensu.Men(i).VVH_B(1, BalSw) = V
                    Hensu.Men(i).GVH_B(1, BalSw) = G

                    If FNumPdt > 0 Then
                        PrintLine(FNumPdt, "$0  1行.pfm")
                    End If
                End If
            End If
        Next

        ' The result is always 0; callers read the computed values from Hensu.Men.
        Return 0
    End Function

    '-----------------------------------------------------------------------------------
    '   鉛直ハンチの体積、重心の計算
    '
    '   〔引数〕
    '    Output:  （Ｇ＿：　重心を求める時に利用する。　体積で割って重心を出すのでその値は含まず）
    '             （Ｓ_)：　面積
    '             （Ｖ＿：　体積
    '-----------------------------------------------------------------------------------
    Public Function Put_VHanti_Bal1(MenNo_ As Integer, _
                                    BH_ As Integer, _
                                    Z0 As Double, _
                                    FNumPdt As Integer, _
                                    ByRef S_ As Double, _
                                    ByRef V_ As Double, _
                                    ByRef G_ As Hensu.PointF_ _
                                    )
        Dim MenNo As Integer
        MenNo = MenNo_
        ' S and G hold one entry per edge, indexed 0 to 4, so a surface with N above 5 would index
        ' outside these arrays.
        Dim S(0 To 4) As Double
        Dim G(0 To 4) As PointF_

        ' The "$R" line carries 2 + 3·N + 8; for example, N = 4 gives 22.
        If FNumPdt > 0 Then
            PrintLine(FNumPdt, "$R  " & CType(2 + 3 * Men(MenNo).N + 8, String))
            PrintLine(FNumPdt, "$0  2行.pfm")
            PrintLine(FNumPdt, "00    鉛直ハンチ" & CType(Hensu.Men(MenNo).KNo, String))
        End If
        For i = 0 To Hensu.Men(MenNo).N - 1
            ' For Type 4 surfaces, only some edges contribute. When ZoAA ≠ 1, edges 0 and 1 are
            ' skipped. When ZoAA = 1, only edges 0 and 1 are used. A skipped edge leaves its S
            ' entry at zero.
            If Hensu.Men(MenNo).Type = 4 Then
                If Hensu.Men(MenNo).ZoAA <> 1 Then
                    If i <= 1 Then
                        ' 外板以外の隔壁の場合
                        Continue For
                    End If
                Else
                    If i >= 2 Then
                        Continue For
                    End If
                End If
            End If
            ' Each edge piece is computed by CalG_3kaku from the base tables P, XH and YH, which
            ' are not the BalSw ballast tables used by Put_VHanti_Bal1_New.
            S(i) = CalG_3kaku(Hensu.Men(MenNo).P(i), Hensu.Men(MenNo).XH(i), Hensu.Men(MenNo).YH(i), G(i), i, FNumPdt)
        Next

        ' CalVH345 combines the per-edge pieces into an area and writes the combined X/Y centroid
        ' into G_. Its Z is replaced just below.
        S_ = CalVH345(CType(Hensu.Men(MenNo).N, Integer), G, S, G_, FNumPdt)
        ' BH_ is an Integer height, so the volume is area times a whole-number height. No
        ' funMarume step is applied here, unlike Put_VHanti_Bal1_New.
        V_ = S_ * BH_
        ' The layer is taken to start at Z0, so its centroid sits at half height above Z0. VB's
        ' "/" gives a Double, so BH_ = 1 yields Z0 + 0.5.
        G_.Z = Z0 + BH_ / 2
        If FNumPdt > 0 Then
            PrintLine(FNumPdt, "$0  1行.pfm")
        End If
        Return 0
    End Function

    '-----------------------------------------------------------------------------------
    '   鉛直ハンチの体積、重心の計算
    '
    '   〔引数〕
    '    Input:   BalA_    標準バラスト厚
    '    Output:  （Ｇ＿：　重心を求める時に利用する。　体積で割って重心を出すのでその値は含まず）
    '             （Ｓ_)：　面積
    '             （Ｖ＿：　体積
    '-----------------------------------------------------------------------------------
    Public Function Put_VHanti_Bal1_New(MenNo_ As Integer, _
                                        BalSw As Integer, _
                                        ZStr_ As Double, _
                                        BalA_ As Double, _
                                        ByRef BalH_ As Double, _
                                        ByRef S_ As Double, _
                                        ByRef V_ As Double, _
                                        ByRef G_ As Hensu.PointF_, _
                                        ByRef VG_ As Hensu.PointF_, _
                                        Optional BCalSw As Integer = 0, _
                                        Optional FNumPdt As Integer = -1 _
                                        )
        '            FNumPdt                  出力ファイルに出力する時は　FNumPdt＞0　　出力しない時　FNumPdt≦0
        '             ：BCalSw                  ＝0　　バラスト高さが与えられている時
        '                                      ＝1　　バラスト高さが与えられていない時（isimp形状曲面板）
        G_.ini()
        ' All outputs are reset first, so a caller never sees values left over from a previous
        ' surface.
        S_ = 0
        V_ = 0
        VG_.ini()

        Dim MenNo As Integer
        MenNo = MenNo_
        Dim Sa As Double        ' 設計水面
        ' Sa is the design water level taken from Atu.Tei. In the BCalSw = 0 branch it is the
        ' bottom of the ballast layer.
        Sa = Atu.Tei

        ' These arrays have five slots, as in Put_VHanti_Bal1, so N must not exceed 5.
        Dim S(0 To 4) As Double
        Dim G(0 To 4) As PointF_

        If FNumPdt > 0 Then
            PrintLine(FNumPdt, "$R  " & CType(2 + 3 * Men(MenNo).N + 8, String))
            PrintLine(FNumPdt, "$0  2行.pfm")
            PrintLine(FNumPdt, "00    鉛直ハンチ" & CType(Hensu.Men(MenNo).KNo, String))
        End If
        ' The edge selection for Type 4 surfaces follows the same ZoAA rule as Put_VHanti_Bal1.
        For i = 0 To Hensu.Men(MenNo).N - 1
            If Hensu.Men(MenNo).Type = 4 Then
                If Hensu.Men(MenNo).ZoAA <> 1 Then
                    If i <= 1 Then
                        ' 外板以外の隔壁の場合
                        Continue For
                    End If
                Else
                    If i >= 2 Then
                        Continue For
                    End If
                End If
            End If
            ' The pieces come from the ballast tables P_B, XH_B and YH_B for the given BalSw, so
            ' each BalSw case keeps its own geometry.
            S(i) = CalG_3kaku(Hensu.Men(MenNo).P_B(i, BalSw), Hensu.Men(MenNo).XH_B(i, BalSw), _
                                                        Hensu.Men(MenNo).YH_B(i, BalSw), G(i), i, FNumPdt)
        Next

        ' With BCalSw = 0, the layer runs from the water level Sa up to ZStr_ + BalA_. For
        ' example, ZStr_ 1.0, BalA_ 0.5 and Sa 1.2 give BalH_ 0.3 and a centroid Z of 1.35. If
        ' ZStr_ + BalA_ < Sa, BalH_ and V_ come out negative.
        If BCalSw = 0 Then
            BalH_ = ZStr_ + BalA_ - Sa
            ' CalVH345 is passed −1, so only CalG_3kaku's per-piece lines reach the report and the
            ' combined area is not printed.
            S_ = CalVH345(CType(Hensu.Men(MenNo).N, Integer), G, S, G_, -1)
            V_ = funMarume(S_ * BalH_, 0.001, 0)
            G_.Z = Sa + BalH_ / 2
        Else
            ' With BCalSw = 1, BalA_ is used directly as the layer height and the layer starts at
            ' ZStr_. For example, ZStr_ 1.0 and BalA_ 0.5 give a centroid Z of 1.25.
            BalH_ = BalA_
            S_ = CalVH345(CType(Hensu.Men(MenNo).N, Integer), G, S, G_, -1)
            V_ = funMarume(S_ * BalH_, 0.001, 0)
            G_.Z = ZStr_ + BalH_ / 2
        End If
        ' VG_ holds the volume moments V·X, V·Y and V·Z, each passed through funMarume with step
        ' 0.001. Callers can sum them across hunches and divide by the total volume to get a
        ' combined centroid.
        VG_.X = funMarume(V_ * G_.X, 0.001, 0)
        VG_.Y = funMarume(V_ * G_.Y, 0.001, 0)
        VG_.Z = funMarume(V_ * G_.Z, 0.001, 0)
        If FNumPdt > 0 Then
            PrintLine(FNumPdt, "$0  1行.pfm")
        End If
        Return 0
    End Function
    '-----------------------------------------------------------------------------------
    '   水平ハンチのLCG,TCG,VCG
    '
    '   〔引数〕
    '    Input:    MenNo_ 　対象面番号
    '             ：FirstSw_  表示のための入力 負のとき表を入れる
    '   Output:   （Ｇ＿：　重心を求める時に利用する。　体積で割って重心を出すのでその値は含まず）
    '             （Ｓ_)：　面積
    '             （Ｖ＿：　体積
    '-----------------------------------------------------------------------------------
    Public Function Put_HHanti_Bal1(MenNo_ As Integer, _
                                        BalSw As Integer, _
                                        ZStr_ As Double, _
                                        BalS_ As Double, _
                                        ByRef BalH_ As Double, _
                                        ByRef S_ As Double, _
                                        ByRef V_ As Double, _
                                        ByRef G_ As Hensu.PointF_, _
                                        ByRef VG_ As Hensu.PointF_, _
                                        Optional FirstSw As Integer = 1, _
                                        Optional FNumPdt As Integer = -1 _
                                        )
        ' Pa/Pb and HarfA/HarfB are reloaded for every edge, so each CalHHantiDash call sees only
        ' that edge's four points.
        Dim Pa As PointF_       ' 水平ハンチ広げる前のMax点
        Dim Pb As PointF_       ' 水平ハンチ広げる前のMin点
        Dim HarfA As PointF_    ' 水平ハンチ広げた後のMax点
        Dim HarfB As PointF_    ' 水平ハンチ広げた後のMin点

        ' The outputs are cleared first, as in the vertical routine.
        G_.ini()
        S_ = 0
        V_ = 0
        VG_.ini()

        Dim Sa As Double        ' 設計水面
        Dim MenNo As Integer
        MenNo = MenNo_
        Sa = Atu.Tei

        Dim S(0 To 4) As Double
        Dim G(0 To 4) As PointF_

        ' frmMain.GetTxtθ is called on every invocation, before any edge is computed.
        Call frmMain.GetTxtθ()
        If FNumPdt > 0 Then
            ' A negative FirstSw adds the introductory header and a larger "$R" value (24 instead
            ' of 13). FirstSw is passed by value, so setting it to 1 affects only this call; the
            ' caller chooses which call prints the header.
            If FirstSw < 0 Then
                PrintLine(FNumPdt, "$R  " & CType(24, String))
                PrintLine(FNumPdt, "$0  1行.pfm           Kusabi.pzk")
                PrintLine(FNumPdt, "00    個別の水平ハンチの体積、重心はシンプソンの公式を使用する(バラスト)")
                FirstSw = 1
            Else
                PrintLine(FNumPdt, "$R  " & CType(13, String))
            End If
            PrintLine(FNumPdt, "$0  2行.pfm")
            PrintLine(FNumPdt, "00    水平ハンチ" & CType(Hensu.Men(MenNo).KNo, String))
        End If

        For i = 0 To Hensu.Men(MenNo).N - 1
            ' For outer plates (Type 1), the Zo value chooses which table entries act as the
            ' edge's points before and after widening. The entries come from XH_B, YH_B and SH_B
            ' for the given BalSw.
            If Hensu.Men(MenNo).Type = 1 Then
                '-----------------------------外板
                If Hensu.Men(MenNo).Zo = 0 Then
                    ' 通常の外板
                    If i = 0 Then
                        ' The Zo = 0 mapping is identical to the Zo 1–3 mapping below. Edge 2
                        ' pairs entries 1 and 3, and every edge from 3 on reuses the edge-3
                        ' mapping.
                        Pa = Hensu.Men(MenNo).XH_B(2, BalSw)
                        HarfA = Hensu.Men(MenNo).XH_B(0, BalSw)
                        Pb = Hensu.Men(MenNo).SH_B(2, BalSw)
                        HarfB = Hensu.Men(MenNo).SH_B(0, BalSw)
                    ElseIf i = 1 Then
                        Pa = Hensu.Men(MenNo).YH_B(0, BalSw)
                        HarfA = Hensu.Men(MenNo).YH_B(1, BalSw)
                        Pb = Hensu.Men(MenNo).SH_B(0, BalSw)
                        HarfB = Hensu.Men(MenNo).SH_B(1, BalSw)
                    ElseIf i = 2 Then
                        Pa = Hensu.Men(MenNo).XH_B(1, BalSw)
                        HarfA = Hensu.Men(MenNo).XH_B(3, BalSw)
                        Pb = Hensu.Men(MenNo).SH_B(1, BalSw)
                        HarfB = Hensu.Men(MenNo).SH_B(3, BalSw)
                    Else
                        Pa = Hensu.Men(MenNo).YH_B(3, BalSw)
                        HarfA = Hensu.Men(MenNo).YH_B(2, BalSw)
                        Pb = Hensu.Men(MenNo).SH_B(3, BalSw)
                        HarfB = Hensu.Men(MenNo).SH_B(2, BalSw)
                    End If
                ElseIf Hensu.Men(MenNo).Zo = 1 Or Hensu.Men(MenNo).Zo = 2 Or Hensu.Men(MenNo).Zo = 3 Then
                    'Z AAのとき
                    If i = 0 Then
                        Pa = Hensu.Men(MenNo).XH_B(2, BalSw)
                        HarfA = Hensu.Men(MenNo).XH_B(0, BalSw)
                        Pb = Hensu.Men(MenNo).SH_B(2, BalSw)
                        HarfB = Hensu.Men(MenNo).SH_B(0, BalSw)
                    ElseIf i = 1 Then
                        Pa = Hensu.Men(MenNo).YH_B(0, BalSw)
                        HarfA = Hensu.Men(MenNo).YH_B(1, BalSw)
                        Pb = Hensu.Men(MenNo).SH_B(0, BalSw)
                        HarfB = Hensu.Men(MenNo).SH_B(1, BalSw)
                    ElseIf i = 2 Then
                        Pa = Hensu.Men(MenNo).XH_B(1, BalSw)
                        HarfA = Hensu.Men(MenNo).XH_B(3, BalSw)
                        Pb = Hensu.Men(MenNo).SH_B(1, BalSw)
                        HarfB = Hensu.Men(MenNo).SH_B(3, BalSw)
                    Else
                        Pa = Hensu.Men(MenNo).YH_B(3, BalSw)
                        HarfA = Hensu.Men(MenNo).YH_B(2, BalSw)
                        Pb = Hensu.Men(MenNo).SH_B(3, BalSw)
                        HarfB = Hensu.Men(MenNo).SH_B(2, BalSw)
                    End If
                ElseIf Hensu.Men(MenNo).Zo = 4 Then
                    'ラウンド
                    If i = 0 Then
                        ' For Zo = 4, every edge from 2 onward takes the edge-2 mapping, which
                        ' mixes XH_B(1) with YH_B(2). Only three distinct pieces arise.
                        Pa = Hensu.Men(MenNo).XH_B(2, BalSw)
                        HarfA = Hensu.Men(MenNo).XH_B(0, BalSw)
                        Pb = Hensu.Men(MenNo).SH_B(2, BalSw)
                        HarfB = Hensu.Men(MenNo).SH_B(0, BalSw)
                    ElseIf i = 1 Then
                        Pa = Hensu.Men(MenNo).YH_B(0, BalSw)
                        HarfA = Hensu.Men(MenNo).YH_B(1, BalSw)
                        Pb = Hensu.Men(MenNo).SH_B(0, BalSw)
                        HarfB = Hensu.Men(MenNo).SH_B(1, BalSw)
                    Else
                        Pa = Hensu.Men(MenNo).XH_B(1, BalSw)
                        HarfA = Hensu.Men(MenNo).YH_B(2, BalSw)
                        Pb = Hensu.Men(MenNo).SH_B(1, BalSw)
                        HarfB = Hensu.Men(MenNo).SH_B(2, BalSw)
                    End If
                ElseIf Hensu.Men(MenNo).Zo = 5 Then ' 面積Ｓ
                    ' For Zo = 5, edge 0 uses entries 1 and 0, not 2 and 0, and every edge from 2
                    ' onward reuses the edge-2 mapping.
                    If i = 0 Then
                        Pa = Hensu.Men(MenNo).XH_B(1, BalSw)
                        HarfA = Hensu.Men(MenNo).XH_B(0, BalSw)
                        Pb = Hensu.Men(MenNo).SH_B(1, BalSw)
                        HarfB = Hensu.Men(MenNo).SH_B(0, BalSw)
                    ElseIf i = 1 Then
                        Pa = Hensu.Men(MenNo).YH_B(0, BalSw)
                        HarfA = Hensu.Men(MenNo).XH_B(2, BalSw)
                        Pb = Hensu.Men(MenNo).SH_B(0, BalSw)
                        HarfB = Hensu.Men(MenNo).SH_B(2, BalSw)
                    Else
                        Pa = Hensu.Men(MenNo).YH_B(2, BalSw)
                        HarfA = Hensu.Men(MenNo).YH_B(1, BalSw)
                        Pb = Hensu.Men(MenNo).SH_B(2, BalSw)
                        HarfB = Hensu.Men(MenNo).SH_B(1, BalSw)
                    End If
                ElseIf Hensu.Men(MenNo).Zo = 6 Then ' UD部
                    ' For Zo = 6, five distinct edges are mapped using entries up to index 4, so N
                    ' may be 5 here.
                    If i = 0 Then
                        Pa = Hensu.Men(MenNo).XH_B(2, BalSw)
                        HarfA = Hensu.Men(MenNo).XH_B(0, BalSw)
                        Pb = Hensu.Men(MenNo).SH_B(2, BalSw)
                        HarfB = Hensu.Men(MenNo).SH_B(0, BalSw)
                    ElseIf i = 1 Then
                        Pa = Hensu.Men(MenNo).YH_B(0, BalSw)
                        HarfA = Hensu.Men(MenNo).YH_B(1, BalSw)
                        Pb = Hensu.Men(MenNo).SH_B(0, BalSw)
                        HarfB = Hensu.Men(MenNo).SH_B(1, BalSw)
                    ElseIf i = 2 Then
                        Pa = Hensu.Men(MenNo).XH_B(1, BalSw)
                        HarfA = Hensu.Men(MenNo).XH_B(4, BalSw)
                        Pb = Hensu.Men(MenNo).SH_B(1, BalSw)
                        HarfB = Hensu.Men(MenNo).SH_B(4, BalSw)
                    ElseIf i = 3 Then
                        Pa = Hensu.Men(MenNo).YH_B(4, BalSw)
                        HarfA = Hensu.Men(MenNo).XH_B(3, BalSw)
                        Pb = Hensu.Men(MenNo).SH_B(4, BalSw)
                        HarfB = Hensu.Men(MenNo).SH_B(3, BalSw)
                    Else
                        Pa = Hensu.Men(MenNo).YH_B(3, BalSw)
                        HarfA = Hensu.Men(MenNo).YH_B(2, BalSw)
                        Pb = Hensu.Men(MenNo).SH_B(3, BalSw)
                        HarfB = Hensu.Men(MenNo).SH_B(2, BalSw)
                    End If
                Else
                    ' Any other Zo also maps five edges. It differs from Zo = 6 in edges 2 and 3,
                    ' which use YH_B(4) and XH_B(4).
                    If i = 0 Then
                        Pa = Hensu.Men(MenNo).XH_B(2, BalSw)
                        HarfA = Hensu.Men(MenNo).XH_B(0, BalSw)
                        Pb = Hensu.Men(MenNo).SH_B(2, BalSw)
                        HarfB = Hensu.Men(MenNo).SH_B(0, BalSw)
                    ElseIf i = 1 Then
                        Pa = Hensu.Men(MenNo).YH_B(0, BalSw)
                        HarfA = Hensu.Men(MenNo).YH_B(1, BalSw)
                        Pb = Hensu.Men(MenNo).SH_B(0, BalSw)
                        HarfB = Hensu.Men(MenNo).SH_B(1, BalSw)
                    ElseIf i = 2 Then
                        Pa = Hensu.Men(MenNo).XH_B(1, BalSw)
                        HarfA = Hensu.Men(MenNo).YH_B(4, BalSw)
                        Pb = Hensu.Men(MenNo).SH_B(1, BalSw)
                        HarfB = Hensu.Men(MenNo).SH_B(4, BalSw)
                    ElseIf i = 3 Then
                        Pa = Hensu.Men(MenNo).XH_B(4, BalSw)
                        HarfA = Hensu.Men(MenNo).XH_B(3, BalSw)
                        Pb = Hensu.Men(MenNo).SH_B(4, BalSw)
                        HarfB = Hensu.Men(MenNo).SH_B(3, BalSw)
                    Else    ' 一応
                        Pa = Hensu.Men(MenNo).YH_B(3, BalSw)
                        HarfA = Hensu.Men(MenNo).YH_B(2, BalSw)
                        Pb = Hensu.Men(MenNo).SH_B(3, BalSw)
                        HarfB = Hensu.Men(MenNo).SH_B(2, BalSw)

                    End If
                End If
            Else
                '--------------------------外板以外
                If Hensu.Men(MenNo).ZoAA <> 1 Then
                    '反対側隔壁の場合
                    If i = 0 Then
                        ' For a non-outer surface with ZoAA ≠ 1, edge 1 is skipped. Its S and G
                        ' slots stay unset for CalHH345.
                        Pa = Hensu.Men(MenNo).XH_B(2, BalSw)
                        HarfA = Hensu.Men(MenNo).XH_B(0, BalSw)
                        Pb = Hensu.Men(MenNo).SH_B(2, BalSw)
                        HarfB = Hensu.Men(MenNo).SH_B(0, BalSw)
                    ElseIf i = 1 Then
                        Continue For
                    ElseIf i = 2 Then
                        Pa = Hensu.Men(MenNo).XH_B(1, BalSw)
                        HarfA = Hensu.Men(MenNo).XH_B(3, BalSw)
                        Pb = Hensu.Men(MenNo).SH_B(1, BalSw)
                        HarfB = Hensu.Men(MenNo).SH_B(3, BalSw)
                    Else
                        Pa = Hensu.Men(MenNo).YH_B(3, BalSw)
                        HarfA = Hensu.Men(MenNo).YH_B(2, BalSw)
                        Pb = Hensu.Men(MenNo).SH_B(3, BalSw)
                        HarfB = Hensu.Men(MenNo).SH_B(2, BalSw)
                    End If
                Else
                    '通常の隔壁
                    If i = 0 Then
                        Pa = Hensu.Men(MenNo).XH_B(2, BalSw)
                        HarfA = Hensu.Men(MenNo).XH_B(0, BalSw)
                        Pb = Hensu.Men(MenNo).SH_B(2, BalSw)
                        HarfB = Hensu.Men(MenNo).SH_B(0, BalSw)
                    ElseIf i = 1 Then
                        Pa = Hensu.Men(MenNo).YH_B(0, BalSw)
                        HarfA = Hensu.Men(MenNo).YH_B(1, BalSw)
                        Pb = Hensu.Men(MenNo).SH_B(0, BalSw)
                        HarfB = Hensu.Men(MenNo).SH_B(1, BalSw)
                    ElseIf i = 2 Then
                        Pa = Hensu.Men(MenNo).XH_B(1, BalSw)
                        HarfA = Hensu.Men(MenNo).XH_B(3, BalSw)
                        Pb = Hensu.Men(MenNo).SH_B(1, BalSw)
                        HarfB = Hensu.Men(MenNo).SH_B(3, BalSw)
                    Else
                        ' For a non-outer surface with ZoAA = 1, only edges 0 to 2 are used; edge
                        ' 3 and above are skipped.
                        Continue For
                    End If
                End If
            End If
            ' BalS_ is passed as both height arguments, together with the water level Sa.
            ' CalHHantiDash writes this edge's volume piece and centroid into S(i) and G(i).
            Call CalHHantiDash(Pa, HarfA, Pb, HarfB, BalS_, BalS_, S(i), G(i), Sa)
        Next
        ' The reported ballast height is simply the BalS_ input; nothing in this routine changes
        ' it.
        BalH_ = BalS_

        ' CalHH345 returns the combined volume directly, unlike CalVH345 in the vertical routines,
        ' which returns an area. G_ receives the combined centroid, and this call's report output
        ' comes from here.
        V_ = CalHH345(CType(Hensu.Men(MenNo).N, Integer), G, S, G_, FNumPdt)
        ' As in the vertical routine, VG_ holds V·X, V·Y and V·Z, each passed through funMarume
        ' with step 0.001.
        VG_.X = funMarume(V_ * G_.X, 0.001, 0)
        VG_.Y = funMarume(V_ * G_.Y, 0.001, 0)
        VG_.Z = funMarume(V_ * G_.Z, 0.001, 0)

        Return 0
    End Function
    '-----------------------------------------------------------------------------------
    '   接合ハンチのLCG,TCG,VCG
    '
    '   〔引数〕
    '    Input:    MenNo_ 　対象面番号
    '             ：FirstSw_  表示のための入力 負のとき表を入れる
    '   Output:   （Ｇ＿：　重心を求める時に利用する。　体積で割って重心を出すのでその値は含まず）
    '             （Ｓ_)：　面積
    '             （Ｖ＿：　体積
    '-----------------------------------------------------------------------------------
    Public Function Put_SHanti_Bal1(MenNo_ As Integer, _
                                        BalSw As Integer, _
                                        ZStr_ As Double, _
                                        BalS_ As Double, _
                                        ByRef BalH_ As Double, _
                                        ByRef S_ As Double, _
                                        ByRef V_ As Double, _
                                        ByRef G_ As Hensu.PointF_, _
                                        ByRef VG_ As Hensu.PointF_, _
                                        Optional FirstSw As Integer = 1, _
                                        Optional FNumPdt As Integer = -1 _
                                        )
        ' For each edge, P_ is the hunch point, XH_ is taken from YH_B and SH_ from SH_B, all at
        ' the same index i and for the given BalSw.
        Dim P_ As PointF_       ' 接合ハンチ点
        Dim XH_ As PointF_      ' 接合ハンチ長手線削り後
        Dim SH_ As PointF_      ' 接合ハンチ船軸線削り後

        ' Outputs are cleared before use, so skipped edges and an empty surface leave zero values
        ' behind.
        G_.ini()
        S_ = 0
        V_ = 0
        VG_.ini()

        Dim Sa As Double        ' 設計水面
        Dim MenNo As Integer
        MenNo = MenNo_
        Sa = Atu.Tei

        Dim S(0 To 4) As Double
        Dim G(0 To 4) As PointF_

        ' The header logic matches Put_HHanti_Bal1, except that the "$R" value is 14 with the
        ' header and 13 without it.
        If FNumPdt > 0 Then
            If FirstSw < 0 Then
                PrintLine(FNumPdt, "$R  " & CType(14, String))
                PrintLine(FNumPdt, "$0  1行.pfm")
                PrintLine(FNumPdt, "00    個別の接合ハンチの体積、重心は三角柱－三角錐として求める")
                FirstSw = 1
            Else
                PrintLine(FNumPdt, "$R  " & CType(13, String))
            End If
            PrintLine(FNumPdt, "$0  2行.pfm")
            PrintLine(FNumPdt, "00    接合ハンチ" & CType(Hensu.Men(MenNo).KNo, String))
        End If

        ' Outer plates (Type 1) use every edge from 0 to N−1 with the same index into all three
        ' tables. Since S and G hold five slots, N must not exceed 5.
        For i = 0 To Hensu.Men(MenNo).N - 1
            If Hensu.Men(MenNo).Type = 1 Then
                '-----------------------------外板
                P_ = Hensu.Men(MenNo).XH_B(i, BalSw)
                XH_ = Hensu.Men(MenNo).YH_B(i, BalSw)
                SH_ = Hensu.Men(MenNo).SH_B(i, BalSw)
            Else
                '--------------------------外板以外
                If Hensu.Men(MenNo).ZoAA <> 1 Then
                    '反対側隔壁の場合
                    If i <= 1 Then
                        ' A non-outer surface with ZoAA ≠ 1 uses only edges 2 and above.
                        Continue For
                    Else
                        P_ = Hensu.Men(MenNo).XH_B(i, BalSw)
                        XH_ = Hensu.Men(MenNo).YH_B(i, BalSw)
                        SH_ = Hensu.Men(MenNo).SH_B(i, BalSw)
                    End If
                Else
                    '通常の隔壁
                    If i >= 2 Then
                        ' A non-outer surface with ZoAA = 1 uses only edges 0 and 1, the reverse
                        ' of the rule above.
                        Continue For
                    Else
                        P_ = Hensu.Men(MenNo).XH_B(i, BalSw)
                        XH_ = Hensu.Men(MenNo).YH_B(i, BalSw)
                        SH_ = Hensu.Men(MenNo).SH_B(i, BalSw)
                    End If
                End If

            End If
            ' CalSHanti receives the three points, BalS_ twice and the water level Sa, and fills
            ' S(i) and G(i) for this edge.
            Call CalSHanti(P_, XH_, SH_, BalS_, BalS_, S(i), G(i), Sa)
        Next
        ' As in the horizontal routine, the ballast height reported is the BalS_ input.
        BalH_ = BalS_

        ' CalHH345 again returns the total volume, and the moments in VG_ are formed the same way
        ' as for horizontal hunches. The results can then be summed with the other hunch types.
        V_ = CalHH345(CType(Hensu.Men(MenNo).N, Integer), G, S, G_, FNumPdt)
        VG_.X = funMarume(V_ * G_.X, 0.001, 0)
        VG_.Y = funMarume(V_ * G_.Y, 0.001, 0)
        VG_.Z = funMarume(V_ * G_.Z, 0.001, 0)

        Return 0
    End Function

End Module
