' Computes weights, weight moments and centroids, and can write each step as text lines to an open
' VB file number. Put_WWXYZ1 and Put_WWXYZ2 scale one or two volumes and their volume-moment
' vectors by their γ factors, giving a weight W_ and a moment vector WG_. Put_GHosei1 and
' Put_GHosei2 add two or three weights and moment vectors of that shape, then divide the summed
' moment by the total weight to get the centroid G_. Results go back only through ByRef
' parameters, and each computed value passes through funMarume with 0.001 and 0. Printing happens
' after all values are computed, so the lines show the final numbers.
Partial Module PFM
    '   Ｖ x γ       c
    '   　→　　→
    '   Ｖ    ・ｇ
    '   　→
    '   Ｗ    ＝ｗ cos(α)・γ
    Public Function Put_WWXYZ1(ByVal Title_ As String, ByVal PFlg% _
                        , ByVal V_#, ByVal VG_ As PointF_, ByVal γ_# _
                        , ByRef W_#, ByRef WG_ As PointF_, ByVal FNumPdt%) ' V#####################################
        ' W_ is V_ times γ_, and each moment component is scaled by the same γ_, so the moment
        ' stays consistent with the weight. For example, V_=2.5, γ_=24.5 and VG_.X=1.2 give W_
        ' 61.25 and WG_.X 29.4 before funMarume.
        W_ = funMarume(V_ * γ_, 0.001, 0)
        WG_.X = funMarume(VG_.X * γ_, 0.001, 0)
        WG_.Y = funMarume(VG_.Y * γ_, 0.001, 0)
        WG_.Z = funMarume(VG_.Z * γ_, 0.001, 0)

        ' A file number of zero or less skips all printing, but the computed values are still
        ' returned. The two-digit keyed lines after each "$" line go with that line's .pfm name.
        If FNumPdt > 0 Then
            ' PFlg is inserted right after the "$", so this header line changes with the caller's
            ' flag.
            PrintLine(FNumPdt, "$" & PFlg & "  1行.pfm")
            PrintLine(FNumPdt, "00  " & Title_)
            PrintLine(FNumPdt, "$0  GMatomeW.pfm")
            PrintLine(FNumPdt, "00  = V･γ   = " + Format_DP(12, 3, V_) + " ×" + Format_DP(5, 2, γ_))
            PrintLine(FNumPdt, "01  " + Format_DP(12, 3, W_))
            PrintLine(FNumPdt, "$0  GMatome3.pfm")
            PrintLine(FNumPdt, "00  " + Format_DP(12, 3, VG_.X))
            PrintLine(FNumPdt, "01  " + Format_DP(5, 2, γ_))
            PrintLine(FNumPdt, "02  " + Format_DP(14, 3, WG_.X))
            PrintLine(FNumPdt, "03  " + Format_DP(12, 3, VG_.Y))
            PrintLine(FNumPdt, "04  " + Format_DP(5, 2, γ_))
            PrintLine(FNumPdt, "05  " + Format_DP(14, 3, WG_.Y))
            PrintLine(FNumPdt, "06  " + Format_DP(12, 3, VG_.Z))
            PrintLine(FNumPdt, "07  " + Format_DP(5, 2, γ_))
            PrintLine(FNumPdt, "08  " + Format_DP(14, 3, WG_.Z))
        End If

        ' Always returns 0; the results reach the caller only through W_ and WG_.
        Return 0
    End Function
    '   ＯＶ1 ・γ1      O'     ＯＶ2 ・γ2
    '   Ｗ    = ｗ1 cos(α1)・γ1 + ｗ2 cos(α2)・γ2
    '   　→           　→      　　　→           　→
    '   Ｗg  ＝ｇc1 ・ｗ1 cos(α1)・γ1  + ｇc2 ・ｗ2 cos(α2)・γ2 
    Public Function Put_WWXYZ2(ByVal Title_ As String, ByVal PFlg% _
                        , ByVal V1_#, ByVal VG1_ As PointF_, ByVal γ1_# _
                        , ByVal V2_#, ByVal VG2_ As PointF_, ByVal γ2_# _
                        , ByRef W_#, ByRef WG_ As PointF_, ByVal FNumPdt%) ' V2#####################################
        ' The two parts each have their own γ and are combined by summing their weight terms and
        ' moment terms. For example, V1_=2 with γ1_=24.5 and V2_=1 with γ2_=18 give 49 + 18 = 67
        ' before funMarume.
        W_ = funMarume(V1_ * γ1_ + V2_ * γ2_, 0.001, 0)
        WG_.X = funMarume(VG1_.X * γ1_ + VG2_.X * γ2_, 0.001, 0)
        WG_.Y = funMarume(VG1_.Y * γ1_ + VG2_.Y * γ2_, 0.001, 0)
        WG_.Z = funMarume(VG1_.Z * γ1_ + VG2_.Z * γ2_, 0.001, 0)


        If FNumPdt > 0 Then
            PrintLine(FNumPdt, "$" & PFlg & "  1行.pfm")
            PrintLine(FNumPdt, "00  " & Title_)
            PrintLine(FNumPdt, "$0  GMatomeW.pfm")
            PrintLine(FNumPdt, "00  = " + Format_DP(10, 3, V1_) + " × " + Format_DP(5, 2, γ1_) _
                                 + " + " + Format_DP(10, 3, V2_) + " × " + Format_DP(5, 2, γ2_))
            PrintLine(FNumPdt, "01  " + Format_DP(12, 3, W_))
            ' The second part's terms use keys 20 to 27. For each axis they are printed between
            ' the first part's entries and that axis's result key (02, 05 or 08).
            PrintLine(FNumPdt, "$0  GMatome2d.pfm")
            PrintLine(FNumPdt, "00  " + Format_DP(12, 3, VG1_.X))
            PrintLine(FNumPdt, "01  " + Format_DP(5, 2, γ1_))
            PrintLine(FNumPdt, "20  " + Format_DP(12, 3, VG2_.X))
            PrintLine(FNumPdt, "21  " + Format_DP(5, 2, γ2_))
            PrintLine(FNumPdt, "02  " + Format_DP(14, 3, WG_.X))
            PrintLine(FNumPdt, "03  " + Format_DP(12, 3, VG1_.Y))
            PrintLine(FNumPdt, "04  " + Format_DP(5, 2, γ1_))
            PrintLine(FNumPdt, "23  " + Format_DP(12, 3, VG2_.Y))
            PrintLine(FNumPdt, "24  " + Format_DP(5, 2, γ2_))
            PrintLine(FNumPdt, "05  " + Format_DP(14, 3, WG_.Y))
            PrintLine(FNumPdt, "06  " + Format_DP(12, 3, VG1_.Z))
            PrintLine(FNumPdt, "07  " + Format_DP(5, 2, γ1_))
            PrintLine(FNumPdt, "26  " + Format_DP(12, 3, VG2_.Z))
            PrintLine(FNumPdt, "27  " + Format_DP(5, 2, γ2_))
            PrintLine(FNumPdt, "08  " + Format_DP(14, 3, WG_.Z))
        End If

        Return 0
    End Function
    '   Ｏg  = (ΣＷGX  / ΣＷ, ΣＷGY  / ΣＷ, ΣＷGZ  / ΣＷ,)
    Public Function Put_GHosei1(ByVal Title_$ _
                        , ByVal W0_#, ByVal W1_#, ByVal WG0_ As PointF_, ByVal WG1_ As PointF_ _
                        , ByRef W_#, ByRef WG_ As PointF_, ByRef G_ As PointF_, ByVal FnumPdt%)
        ' The total weight and the total moment are plain sums of the two inputs, with no γ
        ' applied here.
        W_ = funMarume(W0_ + W1_, 0.001, 0)
        WG_.X = funMarume(WG0_.X + WG1_.X, 0.001, 0)
        WG_.Y = funMarume(WG0_.Y + WG1_.Y, 0.001, 0)
        WG_.Z = funMarume(WG0_.Z + WG1_.Z, 0.001, 0)
        ' G_ is assigned only when the total weight exceeds 1e-7. For a zero or negative total, G_
        ' keeps whatever value the caller passed in, and that value is what gets printed below.
        ' For example, WG_.X=25 and W_=10 give G_.X 2.5.
        If W_ > 0.0000001 Then
            G_.X = funMarume(WG_.X / W_, 0.001, 0)
            G_.Y = funMarume(WG_.Y / W_, 0.001, 0)
            G_.Z = funMarume(WG_.Z / W_, 0.001, 0)
        End If

        ' The header here is the "$R  9" line plus the 2行.pfm pair, not the 1行.pfm header with
        ' PFlg used by the Put_WWXYZ functions.
        If FnumPdt > 0 Then
            PrintLine(FnumPdt, "$R  9")
            PrintLine(FnumPdt, "$0  2行.pfm")
            ' An empty Title_ prints the label without the parenthesised title.
            If Title_ <> "" Then
                PrintLine(FnumPdt, "01   重心位置(" & Title_ & ")")
            Else
                PrintLine(FnumPdt, "01   重心位置")
            End If

            PrintLine(FnumPdt, "$0  GMatomeW.pfm")
            PrintLine(FnumPdt, "00  = " + Format_DP(12, 3, W0_) _
                                 + " + " + Format_DP(12, 3, W1_))
            PrintLine(FnumPdt, "01  " + Format_DP(12, 3, W_))
            PrintLine(FnumPdt, "$0  GMatomeVW2.pfm")
            PrintLine(FnumPdt, "10  ΣW･X")
            PrintLine(FnumPdt, "00  " + Format_DP(12, 3, WG0_.X))
            ' The sign between the terms comes from WG1_, and the magnitude comes from Math.Abs.
            ' So WG0_.X=30 and WG1_.X=-5 print as 30 - 5 with result 25. Any value above -1e-9,
            ' including tiny negatives, prints as +.
            If WG1_.X > -0.000000001 Then
                PrintLine(FnumPdt, "01  + ")
            Else
                PrintLine(FnumPdt, "01  - ")
            End If
            PrintLine(FnumPdt, "02  " + Format_DP(12, 3, Math.Abs(WG1_.X)))
            PrintLine(FnumPdt, "03  " + Format_DP(12, 3, WG_.X))
            PrintLine(FnumPdt, "04  (kN･m)")
            PrintLine(FnumPdt, "$0  GMatomeVW2.pfm")
            PrintLine(FnumPdt, "10  ΣW･Y")
            PrintLine(FnumPdt, "00  " + Format_DP(12, 3, WG0_.Y))
            If WG1_.Y > -0.000000001 Then
                PrintLine(FnumPdt, "01  + ")
            Else
                PrintLine(FnumPdt, "01  - ")
            End If
            PrintLine(FnumPdt, "02  " + Format_DP(12, 3, Math.Abs(WG1_.Y)))
            PrintLine(FnumPdt, "03  " + Format_DP(12, 3, WG_.Y))
            PrintLine(FnumPdt, "04  (kN･m)")
            PrintLine(FnumPdt, "$0  GMatomeVW2.pfm")
            PrintLine(FnumPdt, "10  ΣW･Z")
            PrintLine(FnumPdt, "00  " + Format_DP(12, 3, WG0_.Z))
            If WG1_.Z > -0.000000001 Then
                PrintLine(FnumPdt, "01  + ")
            Else
                PrintLine(FnumPdt, "01  - ")
            End If
            PrintLine(FnumPdt, "02  " + Format_DP(12, 3, Math.Abs(WG1_.Z)))
            PrintLine(FnumPdt, "03  " + Format_DP(12, 3, WG_.Z))
            PrintLine(FnumPdt, "04  (kN･m)")

            ' The three centroid rows reuse the summed moment and total weight from above, so they
            ' show the same quotient that was stored in G_.
            PrintLine(FnumPdt, "$0  GMatomeVW2.pfm")
            PrintLine(FnumPdt, "10   Gx")
            PrintLine(FnumPdt, "00  " + Format_DP(12, 3, WG_.X))
            PrintLine(FnumPdt, "01  / ")
            PrintLine(FnumPdt, "02  " + Format_DP(12, 3, W_))
            PrintLine(FnumPdt, "03  " + Format_DP(12, 3, G_.X))
            PrintLine(FnumPdt, "04  (m)")
            PrintLine(FnumPdt, "$0  GMatomeVW2.pfm")
            PrintLine(FnumPdt, "10   Gy")
            PrintLine(FnumPdt, "00  " + Format_DP(12, 3, WG_.Y))
            PrintLine(FnumPdt, "01  / ")
            PrintLine(FnumPdt, "02  " + Format_DP(12, 3, W_))
            PrintLine(FnumPdt, "03  " + Format_DP(12, 3, G_.Y))
            PrintLine(FnumPdt, "04  (m)")
            PrintLine(FnumPdt, "$0  GMatomeVW2.pfm")
            PrintLine(FnumPdt, "10   Gz")
            PrintLine(FnumPdt, "00  " + Format_DP(12, 3, WG_.Z))
            PrintLine(FnumPdt, "01  / ")
            PrintLine(FnumPdt, "02  " + Format_DP(12, 3, W_))
            PrintLine(FnumPdt, "03  " + Format_DP(12, 3, G_.Z))
            PrintLine(FnumPdt, "04  (m)")

        End If

        ' Always returns 0, including when the total weight was too small for G_ to be set.
        Return 0
    End Function

    ''' <summary>
    ''' This is the three-part form of Put_GHosei1, with the same summing, sign printing and
    ''' centroid rows, plus a third weight and moment vector.
    ''' </summary>
    Public Function Put_GHosei2(ByVal Title_$ _
                        , ByVal W0_#, ByVal W1_#, ByVal W2_# _
                        , ByVal WG0_ As PointF_, ByVal WG1_ As PointF_, ByVal WG2_ As PointF_ _
                        , ByRef W_#, ByRef WG_ As PointF_, ByRef G_ As PointF_, ByVal FnumPdt%)
        W_ = funMarume(W0_ + W1_ + W2_, 0.001, 0)
        WG_.X = funMarume(WG0_.X + WG1_.X + WG2_.X, 0.001, 0)
        WG_.Y = funMarume(WG0_.Y + WG1_.Y + WG2_.Y, 0.001, 0)
        WG_.Z = funMarume(WG0_.Z + WG1_.Z + WG2_.Z, 0.001, 0)
        ' The cutoff here is 1e-6, not the 1e-7 used in Put_GHosei1. A total between the two
        ' leaves G_ unchanged here but would be divided there.
        If W_ > 0.000001 Then
            G_.X = funMarume(WG_.X / W_, 0.001, 0)
            G_.Y = funMarume(WG_.Y / W_, 0.001, 0)
            G_.Z = funMarume(WG_.Z / W_, 0.001, 0)
        End If

        If FnumPdt > 0 Then
            PrintLine(FnumPdt, "$R  9")
            PrintLine(FnumPdt, "$0  2行.pfm")
            If Title_ <> "" Then
                PrintLine(FnumPdt, "01   重心位置(" & Title_ & ")")
            Else
                PrintLine(FnumPdt, "01   重心位置")
            End If

            PrintLine(FnumPdt, "$0  GMatomeW.pfm")
            PrintLine(FnumPdt, "00  = " + Format_DP(12, 3, W0_) _
                                 + " + " + Format_DP(12, 3, W1_) _
                                 + " + " + Format_DP(12, 3, W2_))
            PrintLine(FnumPdt, "01  " + Format_DP(12, 3, W_))
            ' The sum rows use GMatomeVW3.pfm, with keys 05 and 06 for the third term. The
            ' centroid rows further down keep GMatomeVW2.pfm, as in Put_GHosei1.
            PrintLine(FnumPdt, "$0  GMatomeVW3.pfm")
            PrintLine(FnumPdt, "10  ΣW･X")
            PrintLine(FnumPdt, "00  " + Format_DP(12, 3, WG0_.X))
            If WG1_.X > -0.000000001 Then
                PrintLine(FnumPdt, "01  + ")
            Else
                PrintLine(FnumPdt, "01  - ")
            End If
            PrintLine(FnumPdt, "02  " + Format_DP(12, 3, Math.Abs(WG1_.X)))

            ' The third term's sign is decided on its own from WG2_, with the same -1e-9 cutoff as
            ' the second term. So WG1_.X=4 and WG2_.X=-3 print as + 4 - 3.
            If WG2_.X > -0.000000001 Then
                PrintLine(FnumPdt, "05  + ")
            Else
                PrintLine(FnumPdt, "05  - ")
            End If
            PrintLine(FnumPdt, "06  " + Format_DP(12, 3, Math.Abs(WG2_.X)))

            PrintLine(FnumPdt, "03  " + Format_DP(12, 3, WG_.X))
            PrintLine(FnumPdt, "04  (kN･m)")
            PrintLine(FnumPdt, "$0  GMatomeVW3.pfm")
            PrintLine(FnumPdt, "10  ΣW･Y")
            PrintLine(FnumPdt, "00  " + Format_DP(12, 3, WG0_.Y))
            If WG1_.Y > -0.000000001 Then
                PrintLine(FnumPdt, "01  + ")
            Else
                PrintLine(FnumPdt, "01  - ")
            End If
            PrintLine(FnumPdt, "02  " + Format_DP(12, 3, Math.Abs(WG1_.Y)))

            If WG2_.Y > -0.000000001 Then
                PrintLine(FnumPdt, "05  + ")
            Else
                PrintLine(FnumPdt, "05  - ")
            End If
            PrintLine(FnumPdt, "06  " + Format_DP(12, 3, Math.Abs(WG2_.Y)))

            PrintLine(FnumPdt, "03  " + Format_DP(12, 3, WG_.Y))
            PrintLine(FnumPdt, "04  (kN･m)")
            PrintLine(FnumPdt, "$0  GMatomeVW3.pfm")
            PrintLine(FnumPdt, "10  ΣW･Z")
            PrintLine(FnumPdt, "00  " + Format_DP(12, 3, WG0_.Z))
            If WG1_.Z > -0.000000001 Then
                PrintLine(FnumPdt, "01  + ")
            Else
                PrintLine(FnumPdt, "01  - ")
            End If
            PrintLine(FnumPdt, "02  " + Format_DP(12, 3, Math.Abs(WG1_.Z)))

            If WG2_.Z > -0.000000001 Then
                PrintLine(FnumPdt, "05  + ")
            Else
                PrintLine(FnumPdt, "05  - ")
            End If
            PrintLine(FnumPdt, "06  " + Format_DP(12, 3, Math.Abs(WG2_.Z)))

            PrintLine(FnumPdt, "03  " + Format_DP(12, 3, WG_.Z))
            PrintLine(FnumPdt, "04  (kN･m)")

            ' Each centroid row shows total moment / total weight = G_ component, with the printed
            ' unit (m).
            PrintLine(FnumPdt, "$0  GMatomeVW2.pfm")
            PrintLine(FnumPdt, "10   Gx")
            PrintLine(FnumPdt, "00  " + Format_DP(12, 3, WG_.X))
            PrintLine(FnumPdt, "01  / ")
            PrintLine(FnumPdt, "02  " + Format_DP(12, 3, W_))
            PrintLine(FnumPdt, "03  " + Format_DP(12, 3, G_.X))
            PrintLine(FnumPdt, "04  (m)")
            PrintLine(FnumPdt, "$0  GMatomeVW2.pfm")
            PrintLine(FnumPdt, "10   Gy")
            PrintLine(FnumPdt, "00  " + Format_DP(12, 3, WG_.Y))
            PrintLine(FnumPdt, "01  / ")
            PrintLine(FnumPdt, "02  " + Format_DP(12, 3, W_))
            PrintLine(FnumPdt, "03  " + Format_DP(12, 3, G_.Y))
            PrintLine(FnumPdt, "04  (m)")
            PrintLine(FnumPdt, "$0  GMatomeVW2.pfm")
            PrintLine(FnumPdt, "10   Gz")
            PrintLine(FnumPdt, "00  " + Format_DP(12, 3, WG_.Z))
            PrintLine(FnumPdt, "01  / ")
            PrintLine(FnumPdt, "02  " + Format_DP(12, 3, W_))
            PrintLine(FnumPdt, "03  " + Format_DP(12, 3, G_.Z))
            PrintLine(FnumPdt, "04  (m)")

        End If

        ' Always returns 0; W_, WG_ and G_ carry the results back.
        Return 0
    End Function
End Module
