' Places ballast in the compartments held in the shared Men array. Put_Kakushitu_Bal1 turns a fill
' level or fill height into area, volume, centroid and first moments for one compartment.
' ItiBallast2 and ItiBallast2_New pick two compartments, A and B, from where point C_ lies
' relative to centroid G_. NeedBallast solves for the two weights at centroids GA_ and GB_ that,
' together with ΣW at G_, have their combined centre at C_. All of them read shared state such as
' Men, MenN, RNumA, RNum1, Atu.Tei, SB.BalTan and ChkAAD, and pass numeric results through
' funMarume with step 0.001; when FNumPdt is above zero, the pickers and NeedBallast write tagged
' lines to that open file number.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Imports System.Math

Partial Module PFM
    'バラストタンク計算サブルーチン ' Type4タンク専用
    Public Function Get_BalSetNo2(ByVal MenNo_ As Integer, ByVal BalSw As Integer, ByRef BalH_ As Double, ByRef V_ As Double) As Integer
        Dim i As Integer
        Dim MenNo As Integer
        Dim MiV0 As Double, MaV0 As Double, Vh0 As Double, Vm0 As Double
        Dim MiA_BalH0 As Double
        Dim MiV1 As Double, MaV1 As Double, Vh1 As Double, Vm1 As Double
        Dim MiA_BalH1 As Double
        Dim Flr_No As Double

        MenNo = MenNo_

        ' Rows 0 and 1 of Men(MenNo)'s VA_B, VVH_B, VHH_B and VSH_B are read at column BalSw. VA_B
        ' always counts as positive and the other three as negative, whatever their stored sign,
        ' so each row sums to |VA_B| minus the other magnitudes.
        i = 0
        MiV0 = Math.Abs(Men(MenNo).VA_B(i, BalSw))
        MaV0 = -Math.Abs(Men(MenNo).VVH_B(i, BalSw))
        Vh0 = -Math.Abs(Men(MenNo).VHH_B(i, BalSw))
        Vm0 = -Math.Abs(Men(MenNo).VSH_B(i, BalSw))
        MiA_BalH0 = Math.Abs(Men(MenNo).A_BalH(i, BalSw))

        i = 1
        MiV1 = Math.Abs(Men(MenNo).VA_B(i, BalSw))
        MaV1 = -Math.Abs(Men(MenNo).VVH_B(i, BalSw))
        Vh1 = -Math.Abs(Men(MenNo).VHH_B(i, BalSw))
        Vm1 = -Math.Abs(Men(MenNo).VSH_B(i, BalSw))
        MiA_BalH1 = Math.Abs(Men(MenNo).A_BalH(i, BalSw))

        ' V_ is row 0's signed sum minus row 1's sum. For example, row 0 values 10, 2, 1, 1 give
        ' 6, and row 1 values 4, 1, 0, 1 give 2, so V_ = 4. BalH_ is the difference of the two
        ' A_BalH magnitudes in the same way.
        V_ = funMarume(MiV0 + MaV0 + Vh0 + Vm0 - (MiV1 + MaV1 + Vh1 + Vm1), 0.001, 0)
        BalH_ = funMarume(MiA_BalH0 - MiA_BalH1, 0.001, 0)

        Get_BalSetNo2 = CInt(Flr_No)
    End Function

    ''' <summary>
    ''' Fills compartment Men(MenNo_) at column BalSw and returns area S_, volume V_, centroid G_
    ''' and first moments VG_ = V_ times G_. When BCalSw = 0, the fill height is ZStr_ + BalA_
    ''' measured up from Atu.Tei; any other BCalSw takes BalA_ itself as the height above ZStr_. It
    ''' returns 0 in every case.
    ''' </summary>
    Public Function Put_Kakushitu_Bal1(ByVal MenNo_ As Integer, ByVal BalSw As Integer, ByVal ZStr_ As Double, ByVal BalA_ As Double, ByRef BalH_ As Double, ByRef S_ As Double, ByRef V_ As Double, ByRef G_ As PointF_, ByRef VG_ As PointF_, Optional ByVal BCalSw As Integer = 0, Optional ByVal FNumPdt As Integer = -1)

        ' Outputs are reset first, so in depth mode a Zo outside 0 to 7 leaves S_ at 0, and V_ is
        ' then computed from that zero area.
        G_.ini()
        S_ = 0
        V_ = 0
        VG_.ini()
        Dim MenNo As Integer = MenNo_
        Dim ZTei As Double = Atu.Tei
        Dim H As Double, B As Double
        If BCalSw = 0 Then
            BalH_ = ZStr_ + BalA_ - ZTei
        Else
            BalH_ = BalA_
        End If


        If BCalSw = 0 Then
            '深さ入力
            BalH_ = ZStr_ + BalA_ - ZTei
            ' Zo = 0 is the rectangular case: length comes from the X of XH_B points 0 and 1,
            ' width from the Y of YH_B points 0 and 2. For example, H = 2, B = 3, ZStr_ = 1, BalA_
            ' = 0.5 and ZTei = 0.2 give BalH_ = 1.3, S_ = 6, V_ = 7.8, G_.Z = 0.85 and VG_.Z =
            ' 6.63.
            If Men(MenNo).Zo = 0 Then
                '四角タンクのとき
                H = funMarume(Men(MenNo).XH_B(1, BalSw).X - Men(MenNo).XH_B(0, BalSw).X, 0.001, 0)
                B = funMarume(Men(MenNo).YH_B(2, BalSw).Y - Men(MenNo).YH_B(0, BalSw).Y, 0.001, 0)
                S_ = H * B
                V_ = funMarume(H * B * BalH_, 0.001, 0) ' CalG_Daikeiで求めた容量は体積としては誤差が大きい
                ' Plan position comes from the stored centroid GA. Z is replaced by the mid-height
                ' of a fill that rises from ZTei to ZTei + BalH_.
                G_ = Men(MenNo).GA
                G_.Z = funMarume(ZTei + BalH_ / 2, 0.001, 0)
                VG_.X = funMarume(V_ * G_.X, 0.001, 0)
                VG_.Y = funMarume(V_ * G_.Y, 0.001, 0)
                VG_.Z = funMarume(V_ * G_.Z, 0.001, 0)
            Else
                ' For the other shapes, the helper returns the plan area and writes the centroid
                ' into G_ from the P_B corners in this column. Zo selects 4, 3 or 5 corners, and
                ' CalG_5kaku also receives Zo.
                If Men(MenNo).Zo = 1 Or Men(MenNo).Zo = 2 Or Men(MenNo).Zo = 3 Then '4角台形
                    S_ = CalG_Daikei(Men(MenNo).P_B(0, BalSw), Men(MenNo).P_B(1, BalSw), Men(MenNo).P_B(2, BalSw), Men(MenNo).P_B(3, BalSw), G_, -1)
                ElseIf Men(MenNo).Zo = 4 Or Men(MenNo).Zo = 5 Then '3角
                    S_ = CalG_3kaku(Men(MenNo).P_B(0, BalSw), Men(MenNo).P_B(1, BalSw), Men(MenNo).P_B(2, BalSw), G_, 1, -1)
                ElseIf Men(MenNo).Zo = 6 Or Men(MenNo).Zo = 7 Then '5角
                    S_ = CalG_5kaku(Men(MenNo).P_B(0, BalSw), Men(MenNo).P_B(1, BalSw), Men(MenNo).P_B(2, BalSw), Men(MenNo).P_B(3, BalSw), Men(MenNo).P_B(4, BalSw), Men(MenNo).Zo, G_, -1)
                End If
                V_ = funMarume(S_ * BalH_, 0.001, 0) ' CalG_Daikeiで求めた容量は体積としては誤差が大きい
                G_.Z = funMarume(ZTei + BalH_ / 2, 0.001, 0)
                VG_.X = funMarume(V_ * G_.X, 0.001, 0)
                VG_.Y = funMarume(V_ * G_.Y, 0.001, 0)
                VG_.Z = funMarume(V_ * G_.Z, 0.001, 0)
            End If

        Else
            '容量入力
            BalH_ = BalA_
            ' In volume input mode no shape helper is called: non-rectangular tanks use the stored
            ' area SA and centroid GA. The mid-height is measured from ZStr_, not from Atu.Tei.
            If Men(MenNo).Zo = 0 Then
                '四角タンクのとき
                H = funMarume(Men(MenNo).XH_B(1, BalSw).X - Men(MenNo).XH_B(0, BalSw).X, 0.001, 0)
                B = funMarume(Men(MenNo).YH_B(2, BalSw).Y - Men(MenNo).YH_B(0, BalSw).Y, 0.001, 0)
                S_ = H * B
                V_ = funMarume(H * B * BalH_, 0.001, 0) ' CalG_Daikeiで求めた容量は体積としては誤差が大きい
                G_ = Men(MenNo).GA
                G_.Z = funMarume(ZStr_ + BalH_ / 2, 0.001, 0)
                VG_.X = funMarume(V_ * G_.X, 0.001, 0)
                VG_.Y = funMarume(V_ * G_.Y, 0.001, 0)
                VG_.Z = funMarume(V_ * G_.Z, 0.001, 0)
            Else
                S_ = Men(MenNo).SA
                V_ = funMarume(S_ * BalH_, 0.001, 0) ' CalG_Daikeiで求めた容量は体積としては誤差が大きい
                G_ = Men(MenNo).GA
                G_.Z = funMarume(ZStr_ + BalH_ / 2, 0.001, 0)
                VG_.X = funMarume(V_ * G_.X, 0.001, 0)
                VG_.Y = funMarume(V_ * G_.Y, 0.001, 0)
                VG_.Z = funMarume(V_ * G_.Z, 0.001, 0)

            End If
        End If

        Put_Kakushitu_Bal1 = 0

    End Function

    ''' <summary>
    ''' Picks A and B from the quadrant of C_ relative to G_. The sign of ΔCGy selects the first
    ''' SearchMenNfromJI argument (0 or RNumA - 1), or the ZoAA group. The sign of ΔCGx selects the
    ''' low end (indices 0 and 1) or the high end (RNum1 - 1 and the index below it). Returns -1 for
    ''' a 1 by 1 grid or a negative index, and 0 otherwise.
    ''' </summary>
    Public Function ItiBallast2(ByVal G_ As PointF_, ByVal C_ As PointF_, ByRef iA_ As Integer, ByRef iB_ As Integer, ByVal FNumPdt As Integer) As Integer
        Dim i As Integer
        Dim ΔCGx As Double, ΔCGy As Double, ΔCAx As Double, ΔCAy As Double, ΔCBx As Double, ΔCBy As Double
        Dim GA As PointF_, GB As PointF_

        If RNumA = 1 And RNum1 = 1 Then
            ItiBallast2 = -1
            Exit Function
        End If

        ΔCGx = C_.X - G_.X
        ΔCGy = C_.Y - G_.Y
        ' Negative X is left and negative Y is front. A zero ΔCGx or ΔCGy matches no branch, and
        ' then iA_ and iB_ keep their incoming values.
        If ΔCGx < 0# And ΔCGy < 0# Then
            ' When ChkAAD() = 0, compartments are found by grid indices. Otherwise all Type 4
            ' entries are scanned by HNo, and if several match, the last one in Men wins.
            If ChkAAD() = 0 Then
                iA_ = SearchMenNfromJI(0, 0, 0, 0)
                iB_ = SearchMenNfromJI(0, 1, 0, 0)
            Else
                For i = 0 To MenN - 1
                    If Men(i).Type = 4 AndAlso Men(i).ZoAA = 1 Then '07/12/28
                        If Men(i).HNo = 0 Then
                            iA_ = i
                        ElseIf Men(i).HNo = 1 Then
                            iB_ = i
                        End If
                    End If
                Next
            End If
        ElseIf ΔCGx < 0# And ΔCGy > 0# Then
            If ChkAAD() = 0 Then
                iA_ = SearchMenNfromJI(RNumA - 1, 0, 0, 0)
                iB_ = SearchMenNfromJI(RNumA - 1, 1, 0, 0)
            Else
                For i = 0 To MenN - 1
                    If Men(i).Type = 4 AndAlso Men(i).ZoAA <> 1 Then '07/12/28
                        If Men(i).HNo = 0 Then
                            iA_ = i
                        ElseIf Men(i).HNo = 1 Then
                            iB_ = i
                        End If
                    End If
                Next
            End If
        ElseIf ΔCGx > 0# And ΔCGy < 0# Then
            If ChkAAD() = 0 Then
                ' The loop walks down from the last index to the highest one that SearchMenNfromJI
                ' finds, and B is the index just below it. If nothing is found, the loop ends with
                ' i = -1; in that case, or when only index 0 is found, iB_ keeps the value passed
                ' in.
                For i = RNum1 - 1 To 0 Step -1 '　2006/09/04
                    If SearchMenNfromJI(0, i, 0, 0) <> -1 Then
                        iA_ = SearchMenNfromJI(0, i, 0, 0)
                        Exit For
                    End If
                Next
                If i >= 1 Then
                    iB_ = SearchMenNfromJI(0, i - 1, 0, 0)
                End If
            Else
                For i = 0 To MenN - 1
                    If Men(i).Type = 4 AndAlso Men(i).ZoAA = 1 Then '07/12/28
                        If Men(i).HNo = RNum1 - 1 Then
                            iA_ = i
                        ElseIf Men(i).HNo = RNum1 - 2 Then
                            iB_ = i
                        End If
                    End If
                Next
            End If
        ElseIf ΔCGx > 0# And ΔCGy > 0# Then
            If ChkAAD() = 0 Then
                For i = RNum1 - 1 To 0 Step -1 '　2006/09/04
                    If SearchMenNfromJI(RNumA - 1, i, 0, 0) <> -1 Then
                        iA_ = SearchMenNfromJI(RNumA - 1, i, 0, 0)
                        Exit For
                    End If
                Next
                If i >= 1 Then
                    iB_ = SearchMenNfromJI(RNumA - 1, i - 1, 0, 0)
                End If
            Else
                For i = 0 To MenN - 1
                    If Men(i).Type = 4 AndAlso Men(i).ZoAA <> 1 Then
                        If Men(i).HNo = RNum1 - 1 Then
                            iA_ = i
                        ElseIf Men(i).HNo = RNum1 - 2 Then
                            iB_ = i
                        End If
                    End If
                Next
            End If
        End If
        ' A compartment that was not found leaves -1, and then -1 comes back.
        If iA_ < 0 Or iB_ < 0 Then
            ItiBallast2 = -1
            Exit Function
        End If
        ' ΔCA and ΔCB here feed only the trace below and are not returned.
        GA = Men(iA_).GA
        GB = Men(iB_).GA
        ΔCAx = C_.X - GA.X
        ΔCAy = C_.Y - GA.Y
        ΔCBx = C_.X - GB.X
        ΔCBy = C_.Y - GB.Y
        ' Writes a block headed $1 ΔXY.pfm of lines numbered 00 to 13, each value formatted with
        ' Format_DP(6, 3, ...).
        If FNumPdt > 0 Then
            PrintLine(FNumPdt, "$1  ΔXY.pfm")
            PrintLine(FNumPdt, "00  " & CalTool.Format_DP(6, 3, C_.X))
            PrintLine(FNumPdt, "01  " & CalTool.Format_DP(6, 3, G_.X))
            PrintLine(FNumPdt, "02  " & CalTool.Format_DP(6, 3, ΔCGx))
            PrintLine(FNumPdt, "03  " & CalTool.Format_DP(6, 3, C_.Y))
            PrintLine(FNumPdt, "04  " & CalTool.Format_DP(6, 3, G_.Y))
            PrintLine(FNumPdt, "05  " & CalTool.Format_DP(6, 3, ΔCGy))
            PrintLine(FNumPdt, "06  " & CalTool.Format_DP(6, 3, GA.X))
            PrintLine(FNumPdt, "07  " & CalTool.Format_DP(6, 3, ΔCAx))
            PrintLine(FNumPdt, "08  " & CalTool.Format_DP(6, 3, GA.Y))
            PrintLine(FNumPdt, "09  " & CalTool.Format_DP(6, 3, ΔCAy))
            PrintLine(FNumPdt, "10  " & CalTool.Format_DP(6, 3, GB.X))
            PrintLine(FNumPdt, "11  " & CalTool.Format_DP(6, 3, ΔCBx))
            PrintLine(FNumPdt, "12  " & CalTool.Format_DP(6, 3, GB.Y))
            PrintLine(FNumPdt, "13  " & CalTool.Format_DP(6, 3, ΔCBy))
        End If
        ItiBallast2 = 0
    End Function
    ''' <summary>
    ''' Finds A and B geometrically. The line through C_ and G_ is intersected with the outline
    ''' KihonP1 to KihonP4, and the nearest eligible centroids to the crossing point Tisu are
    ''' chosen. ΔCG, ΔCA and ΔCB come back ByRef. Returns 0 on success, the funCal_ktn code when no
    ''' crossing is found, or -1 when A or B is not found.
    ''' </summary>
    Public Function ItiBallast2_New(ByVal G_ As PointF_, ByVal C_ As PointF_, _
                                    ByRef ΔCG As PointF_, ByRef ΔCA As PointF_, ByRef ΔCB As PointF_, _
                                    ByRef iA_ As Integer, ByRef iB_ As Integer, ByVal FNumPdt As Integer) As Integer
        Dim i As Integer
        Dim GA As PointF_, GB As PointF_
        Dim Tisu As PointF_
        Dim Tusu As Integer
        Dim Q, MinQ As Double

        If RNumA = 1 And RNum1 = 1 Then
            ItiBallast2_New = -1
            Exit Function
        End If

        ΔCG.X = C_.X - G_.X
        ΔCG.Y = C_.Y - G_.Y
        ' ΔCG.X = 0 falls to the right half, and ΔCG.Y = 0 to the back edge. The side edge is
        ' tried first (P1 to P3 on the left, P2 to P4 on the right). Only if funCal_ktn does not
        ' return 1 is the front edge P1 to P2 or the back edge P3 to P4 tried, chosen by the sign
        ' of ΔCG.Y.
        If ΔCG.X < 0# Then
            '左半分
            Tusu = CalTool.funCal_ktn(C_.X, C_.Y, G_.X, G_.Y, KihonP1.X, KihonP1.Y, KihonP3.X, KihonP3.Y, Tisu.X, Tisu.Y)
            If Tusu <> 1 Then
                If ΔCG.Y < 0 Then
                    '手前（1〜2）
                    Tusu = CalTool.funCal_ktn(C_.X, C_.Y, G_.X, G_.Y, KihonP1.X, KihonP1.Y, KihonP2.X, KihonP2.Y, Tisu.X, Tisu.Y)
                Else
                    '左後（3〜4）
                    Tusu = CalTool.funCal_ktn(C_.X, C_.Y, G_.X, G_.Y, KihonP3.X, KihonP3.Y, KihonP4.X, KihonP4.Y, Tisu.X, Tisu.Y)
                End If
            End If
        Else
            '右半分
            Tusu = CalTool.funCal_ktn(C_.X, C_.Y, G_.X, G_.Y, KihonP2.X, KihonP2.Y, KihonP4.X, KihonP4.Y, Tisu.X, Tisu.Y)
            If Tusu <> 1 Then
                If ΔCG.Y < 0 Then
                    '手前（1〜2）
                    Tusu = CalTool.funCal_ktn(C_.X, C_.Y, G_.X, G_.Y, KihonP1.X, KihonP1.Y, KihonP2.X, KihonP2.Y, Tisu.X, Tisu.Y)
                Else
                    '右後（3〜4）
                    Tusu = CalTool.funCal_ktn(C_.X, C_.Y, G_.X, G_.Y, KihonP3.X, KihonP3.Y, KihonP4.X, KihonP4.Y, Tisu.X, Tisu.Y)
                End If
            End If
        End If
        ' Only a result of 1 counts as a crossing; any other code is shown in a message and handed
        ' back to the caller.
        If Tusu <> 1 Then
            MsgBox("投入室が検索できませんでした[交点なし]", , "計算時エラー")
            ItiBallast2_New = Tusu
            Exit Function
        End If

        ' A is the Type 1 compartment (Type 4 when ChkAAD() is nonzero), not excluded by ChkUme,
        ' whose centroid lies nearest Tisu. Strict < keeps the lowest index on ties. For example,
        ' with Tisu at (5, 0) and centroids (4, 1) and (7, 0), the distances are 1.414 and 2, so
        ' the first is chosen.
        MinQ = 9999999999.0#
        If ChkAAD() = 0 Then
            For i = 0 To MenN - 1
                If Men(i).Type = 1 AndAlso ChkUme(Men(i).VNo, Men(i).HNo) <> 1 Then '07/12/26
                    Q = ((Tisu.X - Men(i).GA.X) ^ 2 + (Tisu.Y - Men(i).GA.Y) ^ 2) ^ 0.5
                    If Q < MinQ Then
                        MinQ = Q
                        iA_ = i
                    End If
                End If
            Next
        Else
            For i = 0 To MenN - 1
                If Men(i).Type = 4 AndAlso ChkUme(Men(i).VNo, Men(i).HNo) <> 1 Then '07/12/26
                    Q = ((Tisu.X - Men(i).GA.X) ^ 2 + (Tisu.Y - Men(i).GA.Y) ^ 2) ^ 0.5
                    If Q < MinQ Then
                        MinQ = Q
                        iA_ = i
                    End If
                End If
            Next
        End If
        ' MinQ still above the sentinel means no candidate passed the filter, so iA_ was never
        ' written.
        If MinQ > 9999999998.0# Then
            MsgBox("投入室が検索できませんでした[A箇所不明]", , "計算時エラー")
            ItiBallast2_New = -1
            Exit Function
        End If

        ' B is the nearest remaining candidate, with A excluded by index. When RNumA = 2, B must
        ' share A's VNo; among Type 4 tanks, B must share A's ZoAA.
        MinQ = 9999999999.0#
        If ChkAAD() = 0 Then
            For i = 0 To MenN - 1
                If Men(i).Type = 1 AndAlso ChkUme(Men(i).VNo, Men(i).HNo) <> 1 _
                            AndAlso i <> iA_ Then '07/12/26
                    If RNumA = 2 Then
                        If CBool(Men(i).VNo = Men(iA_).VNo) = True Then
                            Q = ((Tisu.X - Men(i).GA.X) ^ 2 + (Tisu.Y - Men(i).GA.Y) ^ 2) ^ 0.5
                            If Q < MinQ Then
                                MinQ = Q
                                iB_ = i
                            End If
                        End If
                    Else
                        Q = ((Tisu.X - Men(i).GA.X) ^ 2 + (Tisu.Y - Men(i).GA.Y) ^ 2) ^ 0.5
                        If Q < MinQ Then
                            MinQ = Q
                            iB_ = i
                        End If
                    End If
                End If
            Next
        Else
            For i = 0 To MenN - 1
                If Men(i).Type = 4 AndAlso ChkUme(Men(i).VNo, Men(i).HNo) <> 1 _
                            AndAlso i <> iA_ Then '07/12/26
                    If Men(i).ZoAA = Men(iA_).ZoAA Then
                        Q = ((Tisu.X - Men(i).GA.X) ^ 2 + (Tisu.Y - Men(i).GA.Y) ^ 2) ^ 0.5
                        If Q < MinQ Then
                            MinQ = Q
                            iB_ = i
                        End If
                    End If
                End If
            Next
        End If
        If MinQ > 9999999998.0# Then
            MsgBox("投入室が検索できませんでした[B箇所不明]", , "計算時エラー")
            ItiBallast2_New = -1
            Exit Function
        End If

        ' ΔCA and ΔCB take the same C_ minus centroid form that NeedBallast computes from GA_ and
        ' GB_.
        GA = Men(iA_).GA
        GB = Men(iB_).GA
        ΔCA.X = C_.X - GA.X
        ΔCA.Y = C_.Y - GA.Y
        ΔCB.X = C_.X - GB.X
        ΔCB.Y = C_.Y - GB.Y

        If FNumPdt > 0 Then
            PrintLine(FNumPdt, "$1  ΔXY.pfm")
            PrintLine(FNumPdt, "00  " & CalTool.Format_DP(6, 3, C_.X))
            PrintLine(FNumPdt, "01  " & CalTool.Format_DP(6, 3, G_.X))
            PrintLine(FNumPdt, "02  " & CalTool.Format_DP(6, 3, ΔCG.X))
            PrintLine(FNumPdt, "03  " & CalTool.Format_DP(6, 3, C_.Y))
            PrintLine(FNumPdt, "04  " & CalTool.Format_DP(6, 3, G_.Y))
            PrintLine(FNumPdt, "05  " & CalTool.Format_DP(6, 3, ΔCG.Y))
            PrintLine(FNumPdt, "06  " & CalTool.Format_DP(6, 3, GA.X))
            PrintLine(FNumPdt, "07  " & CalTool.Format_DP(6, 3, ΔCA.X))
            PrintLine(FNumPdt, "08  " & CalTool.Format_DP(6, 3, GA.Y))
            PrintLine(FNumPdt, "09  " & CalTool.Format_DP(6, 3, ΔCA.Y))
            PrintLine(FNumPdt, "10  " & CalTool.Format_DP(6, 3, GB.X))
            PrintLine(FNumPdt, "11  " & CalTool.Format_DP(6, 3, ΔCB.X))
            PrintLine(FNumPdt, "12  " & CalTool.Format_DP(6, 3, GB.Y))
            PrintLine(FNumPdt, "13  " & CalTool.Format_DP(6, 3, ΔCB.Y))
        End If

        ItiBallast2_New = 0
    End Function
    ''' <summary>
    ''' Solves ΔCA.X·WBa + ΔCB.X·WBb + ΔM_x = 0 and ΔCA.Y·WBa + ΔCB.Y·WBb + ΔM_y = 0, where ΔM =
    ''' ΔCG·ΣW. This places the combined centre of ΣW at G_, WBa at GA_ and WBb at GB_ at C_.
    ''' Returns 0.
    ''' </summary>
    Public Function NeedBallast(ByVal C_ As PointF_, ByVal G_ As PointF_, ByVal GA_ As PointF_, ByVal GB_ As PointF_, ByVal ΣW As Double, _
                               ByRef WBa As Double, ByRef WBb As Double, ByRef VBa As Double, ByRef VBb As Double, ByVal FNumPdt As Integer)

        ' ΔM = ΔCG *ΣW * (ΔCG0/ΔCG.x - ΔCG.y/ΔCG.x
        ' → ΔM = ΔCG0 * ΣW -ΔCG.y * ΣW * ΔCG0/ΔCG.x
        ' → M = ΔCA*WBa + ΔCB*WBb
        ' として未知数 WBa,WBbを求め
        ' M を solve する　(M/S, t/cm^2)
        Dim ΔCG As PointF_, ΔCA As PointF_, ΔCB As PointF_
        Dim ΔM_x As Double, ΔM_y As Double, m As Double
        Dim p As Double, q As Double, r As Double, s As Double
        Dim t As Double, a As Double
        Dim tanz As Double

        ΔCG.X = C_.X - G_.X
        ΔCG.Y = C_.Y - G_.Y
        ΔCA.X = C_.X - GA_.X
        ΔCA.Y = C_.Y - GA_.Y
        ΔCB.X = C_.X - GB_.X
        ΔCB.Y = C_.Y - GB_.Y

        ΔM_x = funMarume(ΔCG.X * ΣW, 0.001, 0)
        ΔM_y = funMarume(ΔCG.Y * ΣW, 0.001, 0)
        ' m divides by ΔCA.Y, so ΔCA.Y must be nonzero.
        m = ΔCA.X / ΔCA.Y 'tanθ

        ' Multiplying the y equation by m makes its WBa coefficient equal to ΔCA.X. Subtracting
        ' the x equation then removes WBa, leaving s·WBb + t = 0 with s = q - ΔCB.X and t = r -
        ' ΔM_x.
        p = ΔCA.Y * m
        q = ΔCB.Y * m
        r = ΔM_y * m
        ' Because p equals ΔCA.X up to rounding, this test holds when ΔCA.X is within about 0.0005
        ' of zero. Then m, q and r are near zero, s and t reduce to about ΔCB.X and ΔM_x, and WBb
        ' follows from the x equation alone.
        If Math.Abs(ΔCA.X + p) < 0.001 Then
            s = q + ΔCB.X
            t = r + ΔM_x
        Else
            s = q - ΔCB.X
            t = r - ΔM_x
        End If

        ' For example, ΔCG = (1, 2), ΣW = 10, ΔCA = (2, 1) and ΔCB = (-1, 2) give ΔM = (10, 20), m
        ' = 2, q = 4, r = 40, s = 5 and t = 30. So WBb = -6 and WBa = (-10 - 6) / 2 = -8, and both
        ' equations then come to 0.
        a = -t / s
        WBb = funMarume(a, 0.001, 0)
        ' WBa comes back from the x equation, or from the y equation when ΔCA.X is near zero, and
        ' s must be nonzero above.
        If Math.Abs(ΔCA.X + p) < 0.001 Then
            WBa = funMarume((-ΔM_y - ΔCB.Y * WBb) / ΔCA.Y, 0.001, 0)
        Else
            WBa = funMarume((-ΔM_x - ΔCB.X * WBb) / ΔCA.X, 0.001, 0)
        End If
        ' VBa and VBb are the weights divided by SB.BalTan.
        tanz = SB.BalTan
        VBa = funMarume(WBa / tanz, 0.001, 0)
        VBb = funMarume(WBb / tanz, 0.001, 0)
        If FNumPdt > 0 Then
            PrintLine(FNumPdt, "$1  ren1ji.pfm")
            PrintLine(FNumPdt, "01  " & CalTool.Format_DP(6, 3, ΔCG.X))
            PrintLine(FNumPdt, "00  " & CalTool.Format_DP(12, 3, ΣW))
            If ΔCA.X > -0.000001 Then
                PrintLine(FNumPdt, "02   + ")
            Else
                PrintLine(FNumPdt, "02   - ")
            End If
            PrintLine(FNumPdt, "03  " & CalTool.Format_DP(6, 3, Math.Abs(ΔCA.X)))
            If ΔCB.X > -0.000001 Then
                PrintLine(FNumPdt, "04   + ")
            Else
                PrintLine(FNumPdt, "04   - ")
            End If
            PrintLine(FNumPdt, "05  " & CalTool.Format_DP(6, 3, Math.Abs(ΔCB.X)))
            PrintLine(FNumPdt, "06  " & CalTool.Format_DP(6, 3, ΔCG.Y))
            If ΔCA.Y > -0.000001 Then
                PrintLine(FNumPdt, "07   + ")
            Else
                PrintLine(FNumPdt, "07   - ")
            End If
            PrintLine(FNumPdt, "08  " & CalTool.Format_DP(6, 3, Math.Abs(ΔCA.Y)))
            If ΔCB.Y > -0.000001 Then
                PrintLine(FNumPdt, "09   + ")
            Else
                PrintLine(FNumPdt, "09   - ")
            End If
            PrintLine(FNumPdt, "10  " & CalTool.Format_DP(6, 3, Math.Abs(ΔCB.Y)))
            PrintLine(FNumPdt, "11  " & CalTool.Format_DP(12, 3, ΔM_x))
            PrintLine(FNumPdt, "12  " & CalTool.Format_DP(12, 3, ΔM_y))
            PrintLine(FNumPdt, "13  " & CalTool.Format_DP(10, 3, WBa))
            PrintLine(FNumPdt, "14  " & CalTool.Format_DP(10, 3, WBb))
            PrintLine(FNumPdt, "20  " & CalTool.Format_DP(5, 2, tanz))
            PrintLine(FNumPdt, "30  " & CalTool.Format_DP(8, 3, VBa))
            PrintLine(FNumPdt, "40  " & CalTool.Format_DP(8, 3, VBb))
        End If

        NeedBallast = 0
    End Function

End Module
