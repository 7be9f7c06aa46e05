' Converts an adjusting-ballast weight for one face, WBAll, into a ballast thickness returned
' through BH_. GetBallastH reads base and top heights for ballast sets 1 and 2 through
' Get_BalSetNo2. It then measures net volumes at chosen levels: SetHantiorBallastZahyou1 runs
' first, then the Kakushitu, VHanti, HHanti and SHanti routines, each storing area, volume and
' centroid into Men(I) arrays. Depending on how those volumes compare, the weight is spread
' linearly over a plan area, or the top level is stepped down until the weight covers the fill
' plus an optional hold-down layer. Those Men(I) arrays are overwritten as a side effect, so
' afterwards they describe the last level evaluated.
Option Strict Off
Option Explicit On
Partial Module PFM

#Region "調整バラスト重量から調整バラストの厚さを求める"
    ''' <summary>
    ''' Returns 0 with the thickness in BH_, or -1 after a message box; the return value is an
    ''' untyped Object under Option Strict Off.
    ''' </summary>
    Public Function GetBallastH(ByVal WBAll As Double,
                                ByVal MenNo_ As Integer,
                                ByRef BH_ As Double)

        Dim I As Integer, k As Integer, BalSetNo As Integer
        Dim B_HB As Double, T_HB As Double
        Dim TB As Double, VatuBal As Double
        Dim BH2 As Double, B_H2 As Double, T_H2 As Double, GetBH2 As Double, OsaBh2 As Double
        Dim CHAO_H As Double, BGetHB As Double
        Dim WrkTB As Double
        Dim BH As Double, TB_ As Double, AddH As Double
        Dim TkanHse As Double, BkanHse As Double
        Dim WOBMin As Double, WOTMin As Double
        Dim OsaH As Double, OsaH_ As Double, NowHantiH As Double
        Dim VOBAH As Double, VOTAH As Double
        Dim OsaTopH As Double, OsaBtmH As Double, KanBal As Double
        Dim WrkBalH As Double, WrkS As Double, WrkV As Double
        Dim WrkG As Hensu.PointF_, WrkVG As Hensu.PointF_

        I = MenNo_

        BalSetNo = 1
        ' B_HB is added to every linear result below, and T_HB is weighted at SB.BalTan into TB,
        ' one of the terms the full-weight test must cover.
        Call Get_BalSetNo2(I, BalSetNo, B_HB, T_HB)
        TB = funMarume(T_HB * SB.BalTan, 0.001, 0)
        BalSetNo = 2
        Call Get_BalSetNo2(I, BalSetNo, BH2, GetBH2)
        OsaBh2 = Math.Abs(BH2 - SB.OsaAtu)
        ' OsaBh2 ends as the weight of GetBH2 at SB.OsaTan; the full-weight branch adds it back
        ' before spreading the remainder.
        OsaBh2 = funMarume(GetBH2 * SB.OsaTan, 0.001, 0)

        BalSetNo = 0
        k = Get_FSBalAtu(I, BalSetNo, T_H2, B_H2, CHAO_H)
        Call ChkFB(Men(I).VNo, Men(I).HNo)
        ' VatuBal is the divisor that turns a volume into a height increment in every linear
        ' branch.
        VatuBal = Men(I).SA - Men(I).SVH

        '---------------------------------------------------------------------------------------------------
        'バラスト押さえる天部材厚
        BalSetNo = 1
        ' Set 1 is evaluated with its top at Atu.Hanti. The same sequence repeats wherever a level
        ' changes: coordinates, then Kakushitu, VHanti, HHanti and SHanti. Each result is copied
        ' into Men(I) at once because the next call reuses the Wrk variables.
        CHAO_H = Atu.Tei
        T_H2 = Atu.Hanti
        B_H2 = T_H2
        Call SetHantiorBallastZahyou1(I, T_H2, 1, BalSetNo)
        k = 0
        Call Put_Kakushitu_Bal1(I, BalSetNo, CHAO_H, T_H2, WrkBalH, WrkS, WrkV, WrkG, WrkVG, 0, -1)
        Men(I).A_BalH(k, BalSetNo) = WrkBalH
        Men(I).SA_B(k, BalSetNo) = WrkS
        Men(I).GA_B(k, BalSetNo) = WrkG
        Men(I).VA_B(k, BalSetNo) = WrkV
        Men(I).VGA_B(k, BalSetNo) = WrkVG

        Call Put_VHanti_Bal1_New(I, BalSetNo, CHAO_H, T_H2, WrkBalH, WrkS, WrkV, WrkG, WrkVG, 0, -1)
        Men(I).VH_BalH(k, BalSetNo) = WrkBalH
        Men(I).SVH_B(k, BalSetNo) = WrkS
        Men(I).GVH_B(k, BalSetNo) = WrkG
        Men(I).VVH_B(k, BalSetNo) = WrkV
        Men(I).VGVH_B(k, BalSetNo) = WrkVG

        Call Put_HHanti_Bal1(I, BalSetNo, CHAO_H, B_H2, WrkBalH, WrkS, WrkV, WrkG, WrkVG, 1, -1)
        Men(I).HH_BalH(k, BalSetNo) = WrkBalH
        Men(I).SHH_B(k, BalSetNo) = WrkS
        Men(I).GHH_B(k, BalSetNo) = WrkG
        Men(I).VHH_B(k, BalSetNo) = WrkV
        Men(I).VGHH_B(k, BalSetNo) = WrkVG

        Call Put_SHanti_Bal1(I, BalSetNo, CHAO_H, B_H2, WrkBalH, WrkS, WrkV, WrkG, WrkVG, 1, -1)
        Men(I).SH_BalH(k, BalSetNo) = WrkBalH
        Men(I).SSH_B(k, BalSetNo) = WrkS
        Men(I).GSH_B(k, BalSetNo) = WrkG
        Men(I).VSH_B(k, BalSetNo) = WrkV
        Men(I).VGSH_B(k, BalSetNo) = WrkVG

        ' The net volume is the gross volume minus three deductions, each taken as an absolute
        ' value, e.g. 5.0 - 0.4 - 0.3 - 0.3 = 4.0.
        WOTMin = Math.Abs(Men(I).VA_B(k, BalSetNo)) - Math.Abs(Men(I).VVH_B(k, BalSetNo)) - Math.Abs(Men(I).VHH_B(k, BalSetNo)) - Math.Abs(Men(I).VSH_B(k, BalSetNo))
        WOTMin = funMarume(WOTMin, 0.001, 0)

        BalSetNo = 0
        k = 0
        ' WOBMin reads the set 0 entries as they stand at this point; they are not recomputed
        ' before this read.
        WOBMin = Math.Abs(Men(I).VA_B(k, BalSetNo)) - Math.Abs(Men(I).VVH_B(k, BalSetNo)) - Math.Abs(Men(I).VHH_B(k, BalSetNo)) - Math.Abs(Men(I).VSH_B(k, BalSetNo))
        WOBMin = funMarume(WOBMin, 0.001, 0)

        'バラスト敷く天部材厚
        BH = Men(I).A_BalH(k, BalSetNo)

        ' 押さえの最高が許容押さえより小さいときは 押え可能
        If SB.OsaFlgMain = 0 Or SB.OsaAtu < 0.001 Or SB.OsaTan < 0.01 Then
            ' The same three-way test recurs throughout: a zero flag, OsaAtu under 0.001 or OsaTan
            ' under 0.01 turns the hold-down off, and its volume and weight count as zero.
            OsaH_ = 0
        Else
            ' The hold-down volume is its thickness times the plan area, e.g. OsaAtu 0.05 × 4.0 =
            ' 0.2; OsaH is that volume weighted at SB.OsaTan.
            OsaH_ = funMarume(SB.OsaAtu * (Men(I).SA - Men(I).SVH), 0.001, 0)
        End If

        OsaH = funMarume(OsaH_ * SB.OsaTan, 0.001, 0)

        If SB.OsaFlgMain = 0 Or SB.OsaAtu < 0.001 Or SB.OsaTan < 0.01 Then
            NowHantiH = 0
        Else
            ' When the laid ballast already reaches Atu.Hanti, the whole hold-down volume OsaH_
            ' counts; otherwise set 1 is re-evaluated with its top at BH + B_HB + OsaAtu.
            If BH + B_HB >= Atu.Hanti - 0.0001 Then
                NowHantiH = OsaH_
            Else
                BalSetNo = 1
                CHAO_H = Atu.Tei
                T_H2 = BH + B_HB + SB.OsaAtu
                B_H2 = T_H2

                Call SetHantiorBallastZahyou1(I, T_H2, 1, BalSetNo)
                k = 0
                Call Put_Kakushitu_Bal1(I, BalSetNo, CHAO_H, T_H2, WrkBalH, WrkS, WrkV, WrkG, WrkVG, 0, -1)
                Men(I).A_BalH(k, BalSetNo) = WrkBalH
                Men(I).SA_B(k, BalSetNo) = WrkS
                Men(I).GA_B(k, BalSetNo) = WrkG
                Men(I).VA_B(k, BalSetNo) = WrkV
                Men(I).VGA_B(k, BalSetNo) = WrkVG

                Call Put_VHanti_Bal1_New(I, BalSetNo, CHAO_H, T_H2, WrkBalH, WrkS, WrkV, WrkG, WrkVG, 0, -1)
                Men(I).VH_BalH(k, BalSetNo) = WrkBalH
                Men(I).SVH_B(k, BalSetNo) = WrkS
                Men(I).GVH_B(k, BalSetNo) = WrkG
                Men(I).VVH_B(k, BalSetNo) = WrkV
                Men(I).VGVH_B(k, BalSetNo) = WrkVG

                Call Put_HHanti_Bal1(I, BalSetNo, CHAO_H, B_H2, WrkBalH, WrkS, WrkV, WrkG, WrkVG, 1, -1)
                Men(I).HH_BalH(k, BalSetNo) = WrkBalH
                Men(I).SHH_B(k, BalSetNo) = WrkS
                Men(I).GHH_B(k, BalSetNo) = WrkG
                Men(I).VHH_B(k, BalSetNo) = WrkV
                Men(I).VGHH_B(k, BalSetNo) = WrkVG

                Call Put_SHanti_Bal1(I, BalSetNo, CHAO_H, B_H2, WrkBalH, WrkS, WrkV, WrkG, WrkVG, 1, -1)
                Men(I).SH_BalH(k, BalSetNo) = WrkBalH
                Men(I).SSH_B(k, BalSetNo) = WrkS
                Men(I).GSH_B(k, BalSetNo) = WrkG
                Men(I).VSH_B(k, BalSetNo) = WrkV
                Men(I).VGSH_B(k, BalSetNo) = WrkVG

                NowHantiH = Math.Abs(Men(I).VA_B(k, BalSetNo)) - Math.Abs(Men(I).VVH_B(k, BalSetNo)) - Math.Abs(Men(I).VHH_B(k, BalSetNo)) - Math.Abs(Men(I).VSH_B(k, BalSetNo))
                ' Only the hold-down layer's volume is kept, measured from BH + B_HB up to BH + B_HB
                ' + OsaAtu.
                NowHantiH = funMarume(NowHantiH - WOBMin - T_HB, 0.001, 0)
                '--------------------------------------------------------------
            End If

        End If

        ' Both values are weights: the lower net volume at FB.BalTan, and the hold-down volume at
        ' SB.OsaTan.
        TkanHse = funMarume(WOBMin * FB.BalTan, 0.001, 0)
        BkanHse = funMarume(NowHantiH * SB.OsaTan, 0.001, 0)
        '-----------------------------------------------------------------------------------------
        If WBAll < BkanHse Then
            ' If the weight cannot cover the hold-down alone, the message result is discarded, BH_
            ' falls back to B_HB and -1 is returned.
            GetBallastH = MsgBox("押さえる部材厚が厚すぎます。" & vbCr &
                                 "調整バラストを投入できません[WBAll < WOBMin]",
                                  MsgBoxStyle.OkOnly, "計算時エラー")
            BH_ = B_HB
            GetBallastH = -1
        Else
            '-------------------------------------------------- 2021.11.8 ------------------------------
            If WOBMin >= WOTMin - 0.0001 Then
                ' When the lower volume already meets the upper one (within 0.0001), the weight is
                ' spread uniformly, e.g. WBAll 2.0, BalTan 2.0, VatuBal 4.0 and B_HB 0.1 give TB_
                ' 1.0 and BH_ 0.1 + 0.25 = 0.35.
                TB_ = WBAll / SB.BalTan
                BH_ = funMarume(B_HB + TB_ / VatuBal, 0.001, 0)
                GetBallastH = 0
            ElseIf 0.0001 < WOBMin And WOBMin < WOTMin - 0.0001 Then
                ' With a lower volume between zero and WOTMin, the linear rule applies only once
                ' BH + B_HB reaches Atu.Hanti; otherwise control jumps into the layered case.
                If BH + B_HB >= Atu.Hanti - 0.0001 Then
                    TB_ = WBAll / SB.BalTan
                    BH_ = funMarume(B_HB + TB_ / VatuBal, 0.001, 0)
                    GetBallastH = 0
                Else
                    GoTo B_HB_Haba_Atumi_Aru
                End If
            ElseIf B_HB >= Atu.Hanti - 0.0001 Then
                ' B_HB alone reaching Atu.Hanti also selects the linear rule.
                TB_ = WBAll / SB.BalTan
                BH_ = funMarume(B_HB + TB_ / VatuBal, 0.001, 0)
                GetBallastH = 0
            Else
' Layered case: the gap between WOBMin + T_HB and WOTMin must be filled before any weight can rise
' above Atu.Hanti.
B_HB_Haba_Atumi_Aru:
                If SB.OsaFlgMain = 0 Or SB.OsaAtu < 0.001 Or SB.OsaTan < 0.01 Then
                    OsaTopH = 0
                    OsaBtmH = 0
                ElseIf WOBMin + T_HB + GetBH2 <= WOTMin + 0.0001 Then
                    OsaTopH = GetBH2
                    OsaBtmH = 0
                Else
                    OsaTopH = WOTMin - (WOBMin + T_HB)
                    OsaBtmH = GetBH2 - OsaTopH
                End If
                VOTAH = funMarume(OsaTopH * SB.OsaTan, 0.001, 0)
                VOBAH = funMarume(OsaBtmH * SB.OsaTan, 0.001, 0)
                ' KanBal is the weight of the gap volume at SB.BalTan.
                KanBal = funMarume((WOTMin - WOBMin - T_HB) * SB.BalTan, 0.001, 0)

                ' When the weight covers every lower term, the rest is spread over VatuBal above
                ' Atu.Hanti, e.g. WBAll 10.5, TkanHse 2, TB 1, KanBal 3, OsaH 1, OsaBh2 0.5,
                ' BalTan 2 and VatuBal 4 give TB_ 2.0 and AddH 0.5. With Atu.Hanti 0.6 and BH 0.2,
                ' BH_ is then 0.9.
                If WBAll >= TkanHse + TB + KanBal + OsaH Then
                    TB_ = (WBAll - TkanHse - TB - KanBal - OsaH + OsaBh2) / SB.BalTan
                    AddH = funMarume(TB_ / VatuBal, 0.001, 0)
                    BH_ = funMarume(Atu.Hanti + AddH - BH, 0.001, 0)
                    GetBallastH = 0
                Else
                    ' Otherwise the top level WrkTB drops from Atu.Hanti in 0.001 steps. The loop
                    ' stops at the first level whose fill weight plus hold-down weight WBAll can
                    ' carry, or once WrkTB reaches BH + B_HB, which is then used as is. For
                    ' example, Atu.Hanti 0.500 and BH + B_HB 0.480 allow at most 20 passes.
                    WrkTB = Atu.Hanti

                    Do Until WrkTB <= BH + B_HB
                        WrkTB = WrkTB - 0.001

                        CHAO_H = Atu.Tei
                        T_H2 = WrkTB
                        B_H2 = WrkTB
                        ' BalSetNo is not reset here. It is 1 only if the earlier hold-down
                        ' re-evaluation ran, and 0 otherwise, and that is the set rewritten on
                        ' each pass.
                        Call SetHantiorBallastZahyou1(I, T_H2, 1, BalSetNo)

                        k = 0
                        Call Put_Kakushitu_Bal1(I, BalSetNo, CHAO_H, T_H2, WrkBalH, WrkS, WrkV, WrkG, WrkVG, 0, -1)
                        Men(I).A_BalH(k, BalSetNo) = WrkBalH
                        Men(I).SA_B(k, BalSetNo) = WrkS
                        Men(I).GA_B(k, BalSetNo) = WrkG
                        Men(I).VA_B(k, BalSetNo) = WrkV
                        Men(I).VGA_B(k, BalSetNo) = WrkVG

                        Call Put_VHanti_Bal1_New(I, BalSetNo, CHAO_H, T_H2, WrkBalH, WrkS, WrkV, WrkG, WrkVG, 0, -1)
                        Men(I).VH_BalH(k, BalSetNo) = WrkBalH
                        Men(I).SVH_B(k, BalSetNo) = WrkS
                        Men(I).GVH_B(k, BalSetNo) = WrkG
                        Men(I).VVH_B(k, BalSetNo) = WrkV
                        Men(I).VGVH_B(k, BalSetNo) = WrkVG

                        Call Put_HHanti_Bal1(I, BalSetNo, CHAO_H, B_H2, WrkBalH, WrkS, WrkV, WrkG, WrkVG, 1, -1)
                        Men(I).HH_BalH(k, BalSetNo) = WrkBalH
                        Men(I).SHH_B(k, BalSetNo) = WrkS
                        Men(I).GHH_B(k, BalSetNo) = WrkG
                        Men(I).VHH_B(k, BalSetNo) = WrkV
                        Men(I).VGHH_B(k, BalSetNo) = WrkVG

                        Call Put_SHanti_Bal1(I, BalSetNo, CHAO_H, B_H2, WrkBalH, WrkS, WrkV, WrkG, WrkVG, 1, -1)
                        Men(I).SH_BalH(k, BalSetNo) = WrkBalH
                        Men(I).SSH_B(k, BalSetNo) = WrkS
                        Men(I).GSH_B(k, BalSetNo) = WrkG
                        Men(I).VSH_B(k, BalSetNo) = WrkV
                        Men(I).VGSH_B(k, BalSetNo) = WrkVG

                        BGetHB = Math.Abs(Men(I).VA_B(k, BalSetNo)) - Math.Abs(Men(I).VVH_B(k, BalSetNo)) - Math.Abs(Men(I).VHH_B(k, BalSetNo)) - Math.Abs(Men(I).VSH_B(k, BalSetNo))
                        ' BGetHB is the net volume up to WrkTB less WOBMin and T_HB. NowHantiH is
                        ' reused to hold its weight at SB.BalTan.
                        BGetHB = funMarume(BGetHB - WOBMin - T_HB, 0.001, 0)
                        '----- 18.02.05
                        NowHantiH = funMarume(BGetHB * SB.BalTan, 0.001, 0)
                        BkanHse = 0
                        If Not (SB.OsaFlgMain = 0 Or SB.OsaAtu < 0.001 Or SB.OsaTan < 0.01) Then
                            CHAO_H = Atu.Tei
                            ' The hold-down spans WrkTB to WrkTB + OsaAtu. The lower bound given
                            ' to the HHanti and SHanti calls is that top capped at Atu.Hanti.
                            T_H2 = WrkTB + SB.OsaAtu

                            If T_H2 >= Atu.Hanti - 0.0001 Then
                                B_H2 = Atu.Hanti
                            Else
                                B_H2 = T_H2
                            End If

                            Call SetHantiorBallastZahyou1(I, T_H2, 1, BalSetNo)
                            k = 0
                            Call Put_Kakushitu_Bal1(I, BalSetNo, CHAO_H, T_H2, WrkBalH, WrkS, WrkV, WrkG, WrkVG, 0, -1)
                            Men(I).A_BalH(k, BalSetNo) = WrkBalH
                            Men(I).SA_B(k, BalSetNo) = WrkS
                            Men(I).GA_B(k, BalSetNo) = WrkG
                            Men(I).VA_B(k, BalSetNo) = WrkV
                            Men(I).VGA_B(k, BalSetNo) = WrkVG

                            Call Put_VHanti_Bal1_New(I, BalSetNo, CHAO_H, T_H2, WrkBalH, WrkS, WrkV, WrkG, WrkVG, 0, -1)
                            Men(I).VH_BalH(k, BalSetNo) = WrkBalH
                            Men(I).SVH_B(k, BalSetNo) = WrkS
                            Men(I).GVH_B(k, BalSetNo) = WrkG
                            Men(I).VVH_B(k, BalSetNo) = WrkV
                            Men(I).VGVH_B(k, BalSetNo) = WrkVG

                            Call Put_HHanti_Bal1(I, BalSetNo, CHAO_H, B_H2, WrkBalH, WrkS, WrkV, WrkG, WrkVG, 1, -1)
                            Men(I).HH_BalH(k, BalSetNo) = WrkBalH
                            Men(I).SHH_B(k, BalSetNo) = WrkS
                            Men(I).GHH_B(k, BalSetNo) = WrkG
                            Men(I).VHH_B(k, BalSetNo) = WrkV
                            Men(I).VGHH_B(k, BalSetNo) = WrkVG

                            Call Put_SHanti_Bal1(I, BalSetNo, CHAO_H, B_H2, WrkBalH, WrkS, WrkV, WrkG, WrkVG, 1, -1)
                            Men(I).SH_BalH(k, BalSetNo) = WrkBalH
                            Men(I).SSH_B(k, BalSetNo) = WrkS
                            Men(I).GSH_B(k, BalSetNo) = WrkG
                            Men(I).VSH_B(k, BalSetNo) = WrkV
                            Men(I).VGSH_B(k, BalSetNo) = WrkVG

                            ' Subtracting BGetHB, T_HB and WOBMin from the net volume up to WrkTB
                            ' + OsaAtu leaves only the hold-down layer, which is then weighted at
                            ' SB.OsaTan.
                            BkanHse = funMarume(funMarume(Math.Abs(Men(I).VA_B(k, BalSetNo)) - Math.Abs(Men(I).VVH_B(k, BalSetNo)) - Math.Abs(Men(I).VHH_B(k, BalSetNo)) - Math.Abs(Men(I).VSH_B(k, BalSetNo)) - BGetHB - T_HB - WOBMin, 0.001, 0) * SB.OsaTan, 0.001, 0)

                        End If
                        '----- 18.02.05
                        If WBAll >= NowHantiH + BkanHse Then
                            Exit Do
                        End If
                    Loop

                    ' A level at or below zero ends with a message and -1, and BH_ keeps the value
                    ' the caller passed in.
                    If WrkTB <= 0 Then
                        GetBallastH = MsgBox("バラスト厚が0以下になりました[BHWrk_<=0]",
                                           MsgBoxStyle.OkOnly, "メッセージ")
                        GetBallastH = -1
                    Else
                        ' As in the other branches, this thickness is measured from BH.
                        BH_ = WrkTB - BH
                        BH_ = funMarume(BH_, 0.001, 0)
                        GetBallastH = 0
                    End If
                End If

            End If

        End If

    End Function
#End Region


End Module
