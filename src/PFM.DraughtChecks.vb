' Computes combined weights, centres of gravity and water-line values, and writes each calculation
' as a block of lines to an open output file. Put_GHosei3 totals four weights and four moment
' vectors and divides the moments by the weight to get a centre point. Put_Kissui derives a length
' from the weight, the Men table, the KF/KFH arrays and the Tan and Atu values, in one of three
' branches chosen by frmMain flags. Put_KangenCheck and Put_SuetukeCheck each subtract a value
' from a module-level height and compare the difference with a module-level limit, returning 1, -1
' or 0. Every method writes only when its file number is above zero, so passing 0 makes it compute
' without output.
Option Strict Off
Option Explicit On
Partial Module PFM
    ''' <summary>
    ''' Returns 0 always, and the results come back through the ByRef W_, WG_ and G_. W_ is the sum
    ''' of the four weights and WG_ is the per-axis sum of the four moment vectors. For example,
    ''' weights 10, 20, 30 and 40 give W_ = 100, and X moments 50, 100, 150 and 200 give WG_.X = 500
    ''' and G_.X = 5.
    ''' </summary>
    Function Put_GHosei3(ByVal Title_ As String, ByVal W0_ As Double, ByVal W1_ As Double, ByVal W2_ As Double, ByVal W3_ As Double, ByVal WG0_ As PointF_, ByVal WG1_ As PointF_, ByVal WG2_ As PointF_, ByVal WG3_ As PointF_, ByRef W_ As Double, ByRef WG_ As PointF_, ByRef G_ As PointF_, ByVal FnumPdt As Integer) As Object

        W_ = funMarume(W0_ + W1_ + W2_ + W3_, 0.001)
        WG_.X = funMarume(WG0_.X + WG1_.X + WG2_.X + WG3_.X, 0.001)
        WG_.Y = funMarume(WG0_.Y + WG1_.Y + WG2_.Y + WG3_.Y, 0.001)
        WG_.Z = funMarume(WG0_.Z + WG1_.Z + WG2_.Z + WG3_.Z, 0.001)
        ' The divisor guard leaves G_ exactly as the caller passed it when the total weight is
        ' 1e-6 or less. It is not zeroed, so the caller must not trust G_ after a zero or negative
        ' total.
        If W_ > 0.000001 Then
            G_.X = funMarume(WG_.X / W_, 0.001)
            G_.Y = funMarume(WG_.Y / W_, 0.001)
            G_.Z = funMarume(WG_.Z / W_, 0.001)
        End If
        ' The output is a series of blocks, each opened by a "$0" line naming a .pfm file and
        ' followed by numbered lines. The two-digit prefixes are fixed per block, and the order
        ' within a block is kept as written.
        If FnumPdt > 0 Then
            PrintLine(FnumPdt, "$R  9")
            PrintLine(FnumPdt, "$0  2行.pfm")
            If Title_ <> "" Then
                PrintLine(FnumPdt, "01   重心位置(" & Title_ & ")")
            Else
                PrintLine(FnumPdt, "01   重心位置")
            End If
            PrintLine(FnumPdt, "$0  GMatomeW.pfm")
            PrintLine(FnumPdt, "00  =" & Format_DP(12, 3, W0_) & " +" & Format_DP(10, 3, W1_) & " +" & Format_DP(10, 3, W2_) & " +" & Format_DP(10, 3, W3_))
            PrintLine(FnumPdt, "01  " & Format_DP(12, 3, W_))
            PrintLine(FnumPdt, "$0  GMatomeVW4.pfm")
            PrintLine(FnumPdt, "10  ΣW･X")
            PrintLine(FnumPdt, "00  " & Format_DP(12, 3, WG0_.X))
            ' Only the first term is printed with its own sign. Each later term prints "+" or "-"
            ' followed by its absolute value, and the -1e-9 tolerance makes a tiny negative such
            ' as -1e-10 print as "+". For example, -5 prints as "-" then 5.000.
            If WG1_.X > -0.000000001 Then
                PrintLine(FnumPdt, "01  + ")
            Else
                PrintLine(FnumPdt, "01  - ")
            End If
            PrintLine(FnumPdt, "02  " & Format_DP(12, 3, Math.Abs(WG1_.X)))
            If WG2_.X > -0.000000001 Then
                PrintLine(FnumPdt, "05  + ")
            Else
                PrintLine(FnumPdt, "05  - ")
            End If
            PrintLine(FnumPdt, "06  " & Format_DP(12, 3, Math.Abs(WG2_.X)))
            If WG3_.X > -0.000000001 Then
                PrintLine(FnumPdt, "07  + ")
            Else
                PrintLine(FnumPdt, "07  - ")
            End If
            PrintLine(FnumPdt, "08  " & Format_DP(12, 3, Math.Abs(WG3_.X)))
            PrintLine(FnumPdt, "03  " & Format_DP(12, 3, WG_.X))
            PrintLine(FnumPdt, "04  (kN･m)")
            PrintLine(FnumPdt, "$0  GMatomeVW4.pfm")
            PrintLine(FnumPdt, "10  ΣW･Y")
            PrintLine(FnumPdt, "00  " & Format_DP(12, 3, WG0_.Y))
            If WG1_.Y > -0.000000001 Then
                PrintLine(FnumPdt, "01  + ")
            Else
                PrintLine(FnumPdt, "01  - ")
            End If
            PrintLine(FnumPdt, "02  " & Format_DP(12, 3, Math.Abs(WG1_.Y)))
            If WG2_.Y > -0.000000001 Then
                PrintLine(FnumPdt, "05  + ")
            Else
                PrintLine(FnumPdt, "05  - ")
            End If
            PrintLine(FnumPdt, "06  " & Format_DP(12, 3, Math.Abs(WG2_.Y)))
            If WG3_.Y > -0.000000001 Then
                PrintLine(FnumPdt, "07  + ")
            Else
                PrintLine(FnumPdt, "07  - ")
            End If
            PrintLine(FnumPdt, "08  " & Format_DP(12, 3, Math.Abs(WG3_.Y)))
            PrintLine(FnumPdt, "03  " & Format_DP(12, 3, WG_.Y))
            PrintLine(FnumPdt, "04  (kN･m)")
            PrintLine(FnumPdt, "$0  GMatomeVW4.pfm")
            PrintLine(FnumPdt, "10  ΣW･Z")
            PrintLine(FnumPdt, "00  " & Format_DP(12, 3, WG0_.Z))
            If WG1_.Z > -0.000000001 Then
                PrintLine(FnumPdt, "01  + ")
            Else
                PrintLine(FnumPdt, "01  - ")
            End If
            PrintLine(FnumPdt, "02  " & Format_DP(12, 3, Math.Abs(WG1_.Z)))
            If WG2_.Z > -0.000000001 Then
                PrintLine(FnumPdt, "05  + ")
            Else
                PrintLine(FnumPdt, "05  - ")
            End If
            PrintLine(FnumPdt, "06  " & Format_DP(12, 3, Math.Abs(WG2_.Z)))
            If WG3_.Z > -0.000000001 Then
                PrintLine(FnumPdt, "07  + ")
            Else
                PrintLine(FnumPdt, "07  - ")
            End If
            PrintLine(FnumPdt, "08  " & Format_DP(12, 3, Math.Abs(WG3_.Z)))
            PrintLine(FnumPdt, "03  " & Format_DP(12, 3, WG_.Z))
            PrintLine(FnumPdt, "04  (kN･m)")

            ' These three blocks show the division behind G_. If the weight guard skipped the
            ' division, the printed quotient is the unchanged incoming G_ value.
            PrintLine(FnumPdt, "$0  GMatomeVW2.pfm")
            PrintLine(FnumPdt, "10   Gx")
            PrintLine(FnumPdt, "00  " & Format_DP(12, 3, WG_.X))
            PrintLine(FnumPdt, "01  / ")
            PrintLine(FnumPdt, "02  " & Format_DP(12, 3, W_))
            PrintLine(FnumPdt, "03  " & Format_DP(12, 3, G_.X))
            PrintLine(FnumPdt, "04  (m)")

            PrintLine(FnumPdt, "$0  GMatomeVW2.pfm")
            PrintLine(FnumPdt, "10   Gy")
            PrintLine(FnumPdt, "00  " & Format_DP(12, 3, WG_.Y))
            PrintLine(FnumPdt, "01  / ")
            PrintLine(FnumPdt, "02  " & Format_DP(12, 3, W_))
            PrintLine(FnumPdt, "03  " & Format_DP(12, 3, G_.Y))
            PrintLine(FnumPdt, "04  (m)")

            PrintLine(FnumPdt, "$0  GMatomeVW2.pfm")
            PrintLine(FnumPdt, "10   Gz")
            PrintLine(FnumPdt, "00  " & Format_DP(12, 3, WG_.Z))
            PrintLine(FnumPdt, "01  / ")
            PrintLine(FnumPdt, "02  " & Format_DP(12, 3, W_))
            PrintLine(FnumPdt, "03  " & Format_DP(12, 3, G_.Z))
            PrintLine(FnumPdt, "04  (m)")
        End If
        Return 0
    End Function

    ''' <summary>
    ''' Returns KissuiL, which stays 0 when the branch's denominator is 1e-9 or less, or when no
    ''' branch matches. The branch is picked by frmMain.Fuflg = -1 first, then by frmMain.MatFlg =
    ''' -1 or not.
    ''' </summary>
    Function Put_Kissui(ByVal W_ As Double, ByVal WG_ As PointF_, ByVal FnumPdt As Integer) As Double
        Dim LBP As Double, B As Double, KissuiL As Double
        Dim G(1) As Double, KissuiG As Double, G_ As Double
        Dim i As Integer

        If frmMain.Fuflg = -1 Then
            ' The loop keeps going after a match, so B is the SA of the last Men entry with Type 0
            ' and Zo 1. If there is no such entry, B stays 0 and KissuiL stays 0.
            For i = 0 To MenN - 1
                If Men(i).Type = 0 And Men(i).Zo = 1 Then B = Men(i).SA
            Next
            ' For example, W_ = 120, B = 10 and SeaWater = 1.2 give 120 / 12 = 10.
            If B * Tan.SeaWater > 0.000000001 Then
                KissuiL = funMarume(W_ / (B * Tan.SeaWater), 0.001)
            End If
            If FnumPdt > 0 Then
                PrintLine(FnumPdt, "$0  KiNoFu.pfm")
                PrintLine(FnumPdt, "50   きっ水")
                PrintLine(FnumPdt, "00  " & Format_DP(12, 3, B))
                PrintLine(FnumPdt, "30  " & Format_DP(12, 3, W_))
                PrintLine(FnumPdt, "34  " & Format_DP(12, 3, B))
                PrintLine(FnumPdt, "32  " & Format_DP(5, 2, Tan.SeaWater))
                PrintLine(FnumPdt, "35  " & Format_DP(12, 3, KissuiL))
            End If
        ElseIf frmMain.Fuflg <> -1 And frmMain.MatFlg = -1 Then
            For i = 0 To MenN - 1
                If Men(i).Type = 0 And Men(i).Zo = 1 Then LBP = Men(i).SA
            Next
            ' Each Type 2 entry writes G at index Zo, so its Zo must be 0 or 1 or the array access
            ' fails. A later entry with the same Zo overwrites the earlier one.
            For i = 0 To MenN - 1
                If Men(i).Type = 2 Then
                    G(Men(i).Zo) = Men(i).SA
                End If
            Next
            G_ = funMarume(G(0) + G(1), 0.001)
            ' KissuiG always sums all four KF/KFH values, whatever the value of Fuflg. The
            ' subtraction below therefore uses the total of both sides.
            KissuiG = funMarume(KF(0).V + KFH(0).V + KF(1).V + KFH(1).V, 0.001)
            If LBP * Tan.SeaWater > 0.000000001 Then
                ' For example, W_ = 120, KissuiG = 10, SeaWater = 1.2 and LBP = 9 give (120 - 12)
                ' / 10.8 = 10.
                KissuiL = funMarume((W_ - KissuiG * Tan.SeaWater) / (LBP * Tan.SeaWater), 0.001)
            End If
            If FnumPdt > 0 Then
                PrintLine(FnumPdt, "$0  KiFu.pfm")
                PrintLine(FnumPdt, "50   きっ水")
                PrintLine(FnumPdt, "00  " & Format_DP(12, 3, LBP))
                ' With Fuflg 2 both G terms are printed, and with 0 or 1 only G(0) is printed. Any
                ' other Fuflg value prints neither term, although the "13" total is still written.
                If frmMain.Fuflg = 2 Then
                    PrintLine(FnumPdt, "11  " & Format_DP(7, 3, G(0)))
                    PrintLine(FnumPdt, "12  + " & Format_DP(7, 3, G(1)))
                ElseIf frmMain.Fuflg = 1 Or frmMain.Fuflg = 0 Then
                    PrintLine(FnumPdt, "11  " & Format_DP(12, 3, G(0)))
                End If
                PrintLine(FnumPdt, "13  " & Format_DP(12, 3, G_))

                ' With Fuflg 2 all four terms are printed, with 0 only the index 0 pair, and with
                ' 1 only the index 1 pair. The "01" line always shows the four-term KissuiG.
                If frmMain.Fuflg = 2 Then
                    PrintLine(FnumPdt, "02  " & Format_DP(8, 3, KF(0).V))
                    PrintLine(FnumPdt, "03  " & Format_DP(8, 3, KFH(0).V))
                    PrintLine(FnumPdt, "04  + " & Format_DP(8, 3, KF(1).V))
                    PrintLine(FnumPdt, "05  + " & Format_DP(8, 3, KFH(1).V))
                    PrintLine(FnumPdt, "01  " & Format_DP(12, 3, KissuiG))
                ElseIf frmMain.Fuflg = 0 Then
                    PrintLine(FnumPdt, "02  " & Format_DP(8, 3, KF(0).V))
                    PrintLine(FnumPdt, "03  " & Format_DP(8, 3, KFH(0).V))
                    PrintLine(FnumPdt, "01  " & Format_DP(12, 3, KissuiG))
                ElseIf frmMain.Fuflg = 1 Then
                    PrintLine(FnumPdt, "02  " & Format_DP(8, 3, KF(1).V))
                    PrintLine(FnumPdt, "03  " & Format_DP(8, 3, KFH(1).V))
                    PrintLine(FnumPdt, "01  " & Format_DP(12, 3, KissuiG))
                End If
                PrintLine(FnumPdt, "30  " & Format_DP(12, 3, W_))
                PrintLine(FnumPdt, "31  " & Format_DP(12, 3, KissuiG))
                PrintLine(FnumPdt, "32  " & Format_DP(5, 2, Tan.SeaWater))
                PrintLine(FnumPdt, "34  " & Format_DP(12, 3, LBP))
                PrintLine(FnumPdt, "35  " & Format_DP(12, 3, KissuiL))
            End If


        ElseIf frmMain.Fuflg <> -1 And frmMain.MatFlg <> -1 Then
            Dim G2(1) As Double, G_2 As Double
            Dim KissuiG2 As Double, KissuiM As Double

            For i = 0 To MenN - 1
                If Men(i).Type = 0 And Men(i).Zo = 1 Then LBP = Men(i).SA
            Next
            For i = 0 To MenN - 1
                If Men(i).Type = 2 Then
                    G2(Men(i).Zo) = Men(i).SA
                End If
            Next
            ' This branch mirrors the one above, with G_2 additionally multiplied by Atu.Mat and
            ' subtracted. KissuiM is only written to the output and plays no part in KissuiL.
            G_2 = funMarume(G2(0) + G2(1), 0.001)
            KissuiG = funMarume(KF(0).V + KFH(0).V + KF(1).V + KFH(1).V, 0.001)
            KissuiM = funMarume(LBP * Atu.Mat, 0.001)
            KissuiG2 = funMarume(G_2 * Atu.Mat, 0.001)
            If LBP * Tan.SeaWater > 0.000000001 Then
                ' For example, W_ = 120, KissuiG = 10, KissuiG2 = 5, SeaWater = 1.2 and LBP = 9
                ' give (120 - 12 - 6) / 10.8 ≈ 9.444.
                KissuiL = funMarume((W_ - KissuiG * Tan.SeaWater - KissuiG2 * Tan.SeaWater) / (LBP * Tan.SeaWater), 0.001)
            End If
            If FnumPdt > 0 Then
                PrintLine(FnumPdt, "$0  KiFuMat.pfm")
                PrintLine(FnumPdt, "50   きっ水")
                PrintLine(FnumPdt, "00  " & Format_DP(12, 3, LBP))

                If frmMain.Fuflg = 2 Then
                    PrintLine(FnumPdt, "11  " & Format_DP(7, 3, G2(0)))
                    PrintLine(FnumPdt, "12  + " & Format_DP(7, 3, G2(1)))
                ElseIf frmMain.Fuflg = 1 Or frmMain.Fuflg = 0 Then
                    PrintLine(FnumPdt, "11  " & Format_DP(12, 3, G2(0)))
                End If
                PrintLine(FnumPdt, "13  " & Format_DP(12, 3, G_2))

                If frmMain.Fuflg = 2 Then
                    PrintLine(FnumPdt, "02  " & Format_DP(8, 3, KF(0).V))
                    PrintLine(FnumPdt, "03  " & Format_DP(8, 3, KFH(0).V))
                    PrintLine(FnumPdt, "04  + " & Format_DP(8, 3, KF(1).V))
                    PrintLine(FnumPdt, "05  + " & Format_DP(8, 3, KFH(1).V))
                    PrintLine(FnumPdt, "01  " & Format_DP(12, 3, KissuiG))
                ElseIf frmMain.Fuflg = 0 Then
                    PrintLine(FnumPdt, "02  " & Format_DP(8, 3, KF(0).V))
                    PrintLine(FnumPdt, "03  " & Format_DP(8, 3, KFH(0).V))
                    PrintLine(FnumPdt, "01  " & Format_DP(12, 3, KissuiG))
                ElseIf frmMain.Fuflg = 1 Then
                    PrintLine(FnumPdt, "02  " & Format_DP(8, 3, KF(1).V))
                    PrintLine(FnumPdt, "03  " & Format_DP(8, 3, KFH(1).V))
                    PrintLine(FnumPdt, "01  " & Format_DP(12, 3, KissuiG))
                End If
                PrintLine(FnumPdt, "14  " & Format_DP(5, 2, Atu.Mat))
                PrintLine(FnumPdt, "15  " & Format_DP(12, 3, KissuiM))
                PrintLine(FnumPdt, "16  " & Format_DP(12, 3, KissuiG2))
                PrintLine(FnumPdt, "30  " & Format_DP(12, 3, W_))
                PrintLine(FnumPdt, "31  " & Format_DP(12, 3, KissuiG))
                PrintLine(FnumPdt, "32  " & Format_DP(5, 2, Tan.SeaWater))
                PrintLine(FnumPdt, "33  " & Format_DP(12, 3, KissuiG2))
                PrintLine(FnumPdt, "34  " & Format_DP(12, 3, LBP))
                PrintLine(FnumPdt, "35  " & Format_DP(12, 3, KissuiL))
            End If
        End If
        Return KissuiL
    End Function
    ''' <summary>
    ''' Returns 0 and leaves Kangen_ untouched when KangenLimit is below 0.001. Otherwise it returns
    ''' 1 if the margin is at least the limit and -1 if not. For example, with KType 1, KTakasa 2.0,
    ''' YTakasa 1.8, Atu.Mat 0.3 and K_ 1.5, the margin is 1.8 + 0.3 - 1.5 = 0.6, so a limit of 0.5
    ''' gives 1.
    ''' </summary>
    Function Put_KangenCheck(ByVal K_ As Double, ByRef Kangen_ As Double, ByVal FNumPdt As Integer) As Integer
        Dim TKangen As Double, MKangen As Double

        If KangenLimit < 0.001 Then Return 0
        TKangen = KTakasa
        ' KType 1 and 4 use the lower of KTakasa and YTakasa. Every other KType uses KTakasa
        ' alone.
        If KType = 1 Or KType = 4 Then TKangen = Math.Min(KTakasa, YTakasa)
        MKangen = 0.0
        ' An Atu.Mat of 0.0001 or less counts as none, which keeps MKangen at 0. The same
        ' threshold picks between the two .pfm names below.
        If Atu.Mat > 0.0001 Then MKangen = Atu.Mat
        Kangen_ = funMarume(TKangen + MKangen - K_, 0.001)
        If FNumPdt > 0 Then
            If Atu.Mat > 0.0001 Then
                PrintLine(FNumPdt, "$0  Kangenmat.pfm")
            Else
                PrintLine(FNumPdt, "$0  Kangen.pfm")
            End If
            PrintLine(FNumPdt, "00  " & Format_DP(6, 3, TKangen))
            PrintLine(FNumPdt, "10  " & Format_DP(6, 3, MKangen))
            PrintLine(FNumPdt, "01  " & Format_DP(6, 3, K_))
            PrintLine(FNumPdt, "02  " & Format_DP(6, 3, Kangen_))
            PrintLine(FNumPdt, "04  " & Format_DP(6, 3, KangenLimit))
            ' The printed "OK"/"OUT" verdict uses the same >= test as the return value, so the two
            ' always agree.
            If Kangen_ >= KangenLimit Then
                PrintLine(FNumPdt, "03  ≧")
                PrintLine(FNumPdt, "05  OK")
            Else
                PrintLine(FNumPdt, "03  ＜")
                PrintLine(FNumPdt, "05  OUT")
            End If
        End If
        If Kangen_ >= KangenLimit Then
            Return 1
        Else
            Return -1
        End If
    End Function
    ''' <summary>
    ''' Skips with 0, leaving Suetuke_ unchanged, when SuetukeSuisin is below 0.001. The skip tests
    ''' SuetukeSuisin itself, not SuetukeLimit. For example, SuetukeSuisin 3.0 and K_ 2.2 give a
    ''' margin of 0.8, which against a limit of 1.0 returns -1.
    ''' </summary>
    Function Put_SuetukeCheck(ByVal K_ As Double, ByRef Suetuke_ As Double, ByVal FNumPdt As Integer) As Integer

        If SuetukeSuisin < 0.001 Then Return 0
        Suetuke_ = funMarume(SuetukeSuisin - K_, 0.001)
        If FNumPdt > 0 Then
            PrintLine(FNumPdt, "$0  Suetuke.pfm")
            PrintLine(FNumPdt, "00  " & Format_DP(6, 3, SuetukeSuisin))
            PrintLine(FNumPdt, "01  " & Format_DP(6, 3, K_))
            PrintLine(FNumPdt, "02  " & Format_DP(6, 3, Suetuke_))
            PrintLine(FNumPdt, "04  " & Format_DP(6, 3, SuetukeLimit))
            ' A margin exactly equal to SuetukeLimit passes. The same comparison is repeated for
            ' the return value after printing.
            If Suetuke_ >= SuetukeLimit Then
                PrintLine(FNumPdt, "03  ≧")
                PrintLine(FNumPdt, "05  OK")
            Else
                PrintLine(FNumPdt, "03  ＜")
                PrintLine(FNumPdt, "05  OUT")
            End If
        End If
        If Suetuke_ >= SuetukeLimit Then
            Return 1
        Else
            Return -1
        End If
    End Function
End Module
