''' <summary>
''' Computes areas, volumes and centroids of plane figures and simple solids from a few PointF_
''' vertices, returning the size as the function value or through a ByRef output and the centroid
''' through a ByRef PointF_. Composite shapes are split into rectangles and triangles, and their
''' partial areas and centroids are combined as signed area-weighted means. CalVH345, CalHH345 and
''' CalSH345 apply the same combination to arrays supplied by the caller. Most intermediate values
''' pass through Marume.funMarume(…, 0.001, 0) before the next step uses them, so results depend on
''' that function. When FNum is 0 or more, the plane-figure and averaging routines write their
''' inputs and results to that open file with PrintLine, one labelled line per value after a header
''' line starting with $0; where a combined area or volume is below 1e-10 in magnitude, the centroid
''' is set to zero instead of dividing.
''' </summary>
Module Jyusin
    ' **********  重心位置計算 **********************************
    Public Function CalG_Daikei(ByVal p1 As PointF_,
                                    ByVal p2 As PointF_,
                                    ByVal p3 As PointF_,
                                    ByVal p4 As PointF_,
                                    ByRef pg As PointF_,
                                    Optional ByVal FNum As Integer = -1) As Double
        ' ********* 【　入　力　】 **************************************************************
        ' p1 :   台形の節点ベクトル1                                                  [在]
        ' p2 :   台形の節点ベクトル2                                                  [在]
        ' p3 :   台形の節点ベクトル3                                                  [在]
        ' p4 :   台形の節点ベクトル4                                                  [在]
        ' FNum : ファイル番号                                          (default = -1) [在]

        ' ********* 【　出　力　】 **************************************************************
        ' pg :   台形の重心ベクトル                                                   [在]
        ' (戻り値):台形の面積                                                         [面]

        ' ****************************************************************************************************
        ' ***** 台形の重心位置/面積を求める                                                                 ******
        ' ****************************************************************************************************
        Dim xg As Double              ' 台形のX座標の重心                                                [長]
        Dim yg As Double              ' 台形のY座標の重心                                                [長]
        Dim x123g As Double           ' 台形のX座標の123の重心                                           [長]
        Dim x234g As Double           ' 台形のX座標の234の重心                                           [長]
        Dim y123g As Double           ' 台形のY座標の123の重心                                           [長]
        Dim y234g As Double           ' 台形のY座標の234の重心                                           [長]
        Dim a1 As Double              ' 台形の123の三角形の底辺長さ                                      [長]
        Dim h1 As Double              ' 台形の123の三角形の高さ                                          [長]
        Dim a2 As Double              ' 台形の234の三角形の底辺長さ                                      [長]
        Dim h2 As Double              ' 台形の234の三角形の高さ                                          [長]
        Dim a As Double               ' 台形の面積                                                       [面]
        ' Treats the quadrilateral as triangles (p1,p2,p3) and (p2,p3,p4) and combines them by
        ' area weighting. The area formulas below are exact when p1–p2 and p3–p4 each lie at a
        ' constant Y, with p1→p2 as the lower edge and p3→p4 as the upper edge. Each triangle
        ' centroid is the plain mean of its three vertices, computed for X and Y separately.
        x123g = (p1.X + p2.X + p3.X) / 3.0        'X座標の123の重心
        ' Each intermediate passes through Marume.funMarume(…, 0.001, 0) before use, so the later
        ' centroids and areas are built from that function's output rather than from the raw
        ' quotients.
        x123g = Marume.funMarume(x123g, 0.001, 0)
        x234g = (p2.X + p3.X + p4.X) / 3.0     'X座標の234の重心
        x234g = Marume.funMarume(x234g, 0.001, 0)
        y123g = (p1.Y + p2.Y + p3.Y) / 3.0        'Y座標の123の重心
        y123g = Marume.funMarume(y123g, 0.001, 0)
        y234g = (p2.Y + p3.Y + p4.Y) / 3.0     'Y座標の234の重心
        y234g = Marume.funMarume(y234g, 0.001, 0)

        ' This is base along X times height along Y. With p1 and p2 at the same Y, (p2.X −
        ' p1.X)·(p3.Y − p1.Y)/2 is the area of triangle 123 whatever p3.X is. The product keeps
        ' its sign, so a reversed vertex order gives a negative area.
        a1 = (p2.X - p1.X)                     '123の三角形の底辺長さ
        a1 = Marume.funMarume(a1, 0.001, 0)
        h1 = (p3.Y - p1.Y)                     '123の三角形の高さ
        h1 = Marume.funMarume(h1, 0.001, 0)
        ' Triangle 234 uses base p3→p4 and the height from that edge to p2; p4.Y − p2.Y equals
        ' that height when p3 and p4 share a Y.
        a2 = Marume.funMarume(p4.X - p3.X, 0.001, 0)                                                     '234の三角形の底辺長さ
        h2 = (p4.Y - p2.Y)                     '234の三角形の高さ
        h2 = Marume.funMarume(h2, 0.001, 0)
        ' a1 and a2 are reused here: from this point they hold triangle areas rather than base
        ' lengths, and the centroid formula below depends on that.
        a1 = a1 * h1 * 0.5
        a1 = Marume.funMarume(a1, 0.001, 0)
        a2 = a2 * h2 * 0.5                          '||
        a2 = Marume.funMarume(a2, 0.001, 0)
        ' Worked example in raw arithmetic: p1(0,0), p2(4,0), p3(1,2), p4(3,2) give a1 = 4·2/2 =
        ' 4, a2 = 2·2/2 = 2 and a = 6. The triangle centroids (1.667, 0.667) and (2.667, 1.333)
        ' combine to xg = (1.667·4 + 2.667·2)/6 = 2.0 and yg = (0.667·4 + 1.333·2)/6 ≈ 0.889.
        a = a1 + a2                                   '台形の面積
        a = Marume.funMarume(a, 0.001, 0)


        ' Guards the division: an area under 1e-10 in magnitude, as with collinear or coincident
        ' vertices, gives a centroid of (0,0) instead of dividing by zero.
        If Math.Abs(a) < 0.0000000001 Then                      '面積=0のとき
            xg = 0.0
            yg = 0.0
        Else                                          '面積<>0の時
            ' This is the area-weighted mean of the two triangle centroids. Because the areas are
            ' signed, a triangle with negative area pulls the centroid the opposite way.
            xg = (x123g * a1 + x234g * a2) / a      'X座標の重心
            xg = Marume.funMarume(xg, 0.001, 0)
            yg = (y123g * a1 + y234g * a2) / a      'Y座標の重心
            yg = Marume.funMarume(yg, 0.001, 0)
        End If
        ' Z of the ByRef result is set to 0.0; only X and Y come from the vertices.
        pg.X = xg
        pg.Y = yg
        pg.Z = 0.0
        ' ********************************
        If FNum >= 0 Then
            ' Logging runs only for FNum ≥ 0, after pg is set, and writes to an already open file
            ' number through PrintLine. Labels 01–09 describe triangle 123, 21–29 triangle 234,
            ' and 40, 50 and 60 the area and centroid. Each value is passed through Format_DP(8,
            ' 3, …).
            PrintLine(FNum, "$0  CalGDai.pfm")
            PrintLine(FNum, "01  " + Format_DP(8, 3, p1.X))
            PrintLine(FNum, "02  " + Format_DP(8, 3, p2.X))
            PrintLine(FNum, "03  " + Format_DP(8, 3, p3.X))
            PrintLine(FNum, "04  " + Format_DP(8, 3, x123g))
            PrintLine(FNum, "05  " + Format_DP(8, 3, p1.Y))
            PrintLine(FNum, "06  " + Format_DP(8, 3, p2.Y))
            PrintLine(FNum, "07  " + Format_DP(8, 3, p3.Y))
            PrintLine(FNum, "08  " + Format_DP(8, 3, y123g))
            PrintLine(FNum, "09  " + Format_DP(8, 3, a1))
            PrintLine(FNum, "21  " + Format_DP(8, 3, p2.X))
            PrintLine(FNum, "22  " + Format_DP(8, 3, p3.X))
            PrintLine(FNum, "23  " + Format_DP(8, 3, p4.X))
            PrintLine(FNum, "24  " + Format_DP(8, 3, x234g))
            PrintLine(FNum, "25  " + Format_DP(8, 3, p2.Y))
            PrintLine(FNum, "26  " + Format_DP(8, 3, p3.Y))
            PrintLine(FNum, "27  " + Format_DP(8, 3, p4.Y))
            PrintLine(FNum, "28  " + Format_DP(8, 3, y234g))
            PrintLine(FNum, "29  " + Format_DP(8, 3, a2))
            PrintLine(FNum, "40  " + Format_DP(8, 3, a))
            PrintLine(FNum, "50  " + Format_DP(8, 3, xg))
            PrintLine(FNum, "60  " + Format_DP(8, 3, yg))
        End If

        ' Returns the signed total area, the same value that divided the moments above.
        Return a

    End Function

    ' **********  重心位置計算 **********************************
    Public Function CalG_3kaku(ByVal p1 As PointF_,
                                   ByVal p2 As PointF_,
                                   ByVal p3 As PointF_,
                                   ByRef pg As PointF_,
                                   Optional ByRef SSw As Integer = -1,
                                   Optional ByVal FNum As Integer = -1) As Double
        ' ********* 【　入　力　】 **************************************************************
        ' p1 :   三角形の節点ベクトル1                                              [在]
        ' p2 :   三角形の節点ベクトル2                                              [在]
        ' p3 :   三角形の節点ベクトル3                                              [在]
        ' SSw:   -1 : 面積を計算しない                                              [定]
        '         0以上 : 面積を計算する                                            [定]
        '                                                                   (defalt = -1) [定]

        ' ********* 【　出　力　】 **************************************************************
        ' pg :   三角形の重心ベクトル(X,Y座標のみ計算する)                                     [在]
        ' (戻り値):三角形の面積                                                         [面]

        ' ****************************************************************************************************
        ' ***** 三角形の重心位置/面積を求める                                                               ******
        ' ****************************************************************************************************
        Dim xg As Double              ' 三角形のX座標の重心                                              [長]
        Dim yg As Double              ' 三角形のY座標の重心                                              [長]

        ' A triangle's centroid is the mean of its vertices, so it is computed whatever SSw is;
        ' only the area depends on SSw.
        xg = (p1.X + p2.X + p3.X) / 3.0        'X座標の重心
        xg = Marume.funMarume(xg, 0.001, 0)
        yg = (p1.Y + p2.Y + p3.Y) / 3.0        'Y座標の重心
        yg = Marume.funMarume(yg, 0.001, 0)

        ' pg is written before any logging or area work, so it holds the centroid even when the
        ' function returns 0.
        pg.X = xg
        pg.Y = yg
        pg.Z = 0.0
        ' ********************************
        If FNum >= 0 And SSw < 0 Then
            ' This block logs the centroid-only case. It runs when FNum ≥ 0 and SSw < 0, so a call
            ' that computes the area uses the GS3 block below instead, and one call never writes
            ' both.
            PrintLine(FNum, "$0  CalG3Kaku.pfm")
            PrintLine(FNum, "01  " + Format_DP(8, 3, p1.X))
            PrintLine(FNum, "02  " + Format_DP(8, 3, p2.X))
            PrintLine(FNum, "03  " + Format_DP(8, 3, p3.X))
            PrintLine(FNum, "04  " + Format_DP(8, 3, xg))
            PrintLine(FNum, "05  " + Format_DP(8, 3, p1.Y))
            PrintLine(FNum, "06  " + Format_DP(8, 3, p2.Y))
            PrintLine(FNum, "07  " + Format_DP(8, 3, p3.Y))
            PrintLine(FNum, "08  " + Format_DP(8, 3, yg))
        End If
        ' ********************************
        Dim Sx As Double = 0          ' 三角形の面積                                                     [面]
        ' L1..L4 receive the larger X, smaller X, larger Y and smaller Y that Set_BH3Kaku takes
        ' from an axis-parallel edge and the opposite vertex.
        Dim L1 As Double
        Dim L2 As Double
        Dim L3 As Double
        Dim L4 As Double
        ' SSw ≥ 0 turns on the area calculation. SSw is ByRef but only read here, and its value
        ' also numbers the X, Y and S labels in the log as SSw + 1.
        If SSw >= 0 Then
            Set_BH3Kaku(p1, p2, p3, L1, L2, L3, L4)
            ' (L1 − L2)·(L3 − L4)/2 is the triangle's area when one edge is parallel to an axis;
            ' e.g. PA(0,0), PB(4,0), PC(1,3) give L1 = 4, L2 = 0, L3 = 3, L4 = 0 and Sx = 6. If no
            ' edge is within 1e-6 of horizontal or vertical, Set_BH3Kaku leaves all four at 0 and
            ' Sx is 0.
            Sx = Marume.funMarume((L1 - L2) * (L3 - L4) * 0.5, 0.001, 0)

            If FNum >= 0 Then
                PrintLine(FNum, "$0  GS3.pfm")
                ' In VB, & binds more loosely than +, so SSw + 1 is added before concatenation:
                ' SSw = 0 writes 50  X1.
                PrintLine(FNum, "50  X" & SSw + 1 & "")
                PrintLine(FNum, "01  " + Format_DP(8, 3, p1.X))
                PrintLine(FNum, "02  " + Format_DP(8, 3, p2.X))
                PrintLine(FNum, "03  " + Format_DP(8, 3, p3.X))
                PrintLine(FNum, "04  " + Format_DP(8, 3, xg))
                PrintLine(FNum, "60  Y" & SSw + 1 & "")
                PrintLine(FNum, "05  " + Format_DP(8, 3, p1.Y))
                PrintLine(FNum, "06  " + Format_DP(8, 3, p2.Y))
                PrintLine(FNum, "07  " + Format_DP(8, 3, p3.Y))
                PrintLine(FNum, "08  " + Format_DP(8, 3, yg))
                PrintLine(FNum, "70  S" & SSw + 1 & "")
                ' Labels 09–12 hold the four extents and 13 the area, after the X group (50,
                ' 01–04) and the Y group (60, 05–08).
                PrintLine(FNum, "09  " + Format_DP(8, 3, L1))
                PrintLine(FNum, "10  " + Format_DP(8, 3, L2))
                PrintLine(FNum, "11  " + Format_DP(8, 3, L3))
                PrintLine(FNum, "12  " + Format_DP(8, 3, L4))
                PrintLine(FNum, "13  " + Format_DP(8, 3, Sx))
            End If



        End If

        ' Returns 0 when SSw < 0, because Sx keeps its initial value.
        Return Sx

    End Function
    ' *************  複数の重みを持つ場合の平均　*************
    ' G:算定したい値   (1/(If)*(1)+2/(If)*(x2)+3/(If)*(x3)+(3)*(x4))
    Public Function CalVH345(ByVal N As Double,
                                 ByVal G() As PointF_,
                                 ByVal S() As Double,
                                 ByRef pG As PointF_,
                                 Optional ByVal FNum As Integer = -1) As Double
        ' *********
        Dim If1 As Double
        Dim G1x As Double
        Dim G1y As Double
        Dim i As Integer
        ' Computes the weighted mean of N 2D points: If1 is the sum of the weights S, and each
        ' coordinate of the result is Σ G(i)·S(i) / If1. N is a Double used as a loop bound, so G
        ' and S need at least N elements or indexing fails. Negative weights are accepted and
        ' subtract their point's pull.
        If1 = 0
        G1x = 0.0
        G1y = 0.0
        For i = 0 To N - 1
            If1 = If1 + S(i)
        Next
        ' Example: S = {2, 1, 1} with G = (0,0), (3,0), (0,3) gives If1 = 4 and a mean of (3/4,
        ' 3/4) = (0.75, 0.75).
        For i = 0 To N - 1
            G1x = G1x + G(i).X * S(i)
            G1y = G1y + G(i).Y * S(i)
        Next
        ' A total weight under 1e-10 in magnitude yields (0,0) instead of a division; this
        ' includes weights that cancel, such as {2, −2}.
        If Math.Abs(If1) < 0.0000000001 Then                      '面積=0のとき
            G1x = 0.0
            G1y = 0.0
        Else
            G1x = Marume.funMarume(G1x / If1, 0.001, 0)
            G1y = Marume.funMarume(G1y / If1, 0.001, 0)
        End If
        ' Only X and Y of pG are written; pG.Z keeps whatever the caller passed in.
        pG.X = G1x
        pG.Y = G1y
        ' *********
        If FNum >= 0 Then
            ' N = 3 and N = 4 each select their own header; every other N, larger or smaller, gets
            ' the GVH5 header.
            If N = 3 Then
                PrintLine(FNum, "$0  GVH3.pfm")
            ElseIf N = 4 Then
                PrintLine(FNum, "$0  GVH4.pfm")
            Else
                PrintLine(FNum, "$0  GVH5.pfm")
            End If
            For i = 0 To N - 1
                ' Per-item labels are i, 10 + i and 20 + i in two digits, so item 0 writes 00, 10
                ' and 20. The totals use 05, 15 and 25, which follow directly after the items when
                ' N is 5 and coincide with item labels when N is above 5.
                PrintLine(FNum, Format(i, "00") + "  " + Format_DP(8, 3, S(i)))
                PrintLine(FNum, Format(10 + i, "00") + "  " + Format_DP(8, 3, G(i).X))
                PrintLine(FNum, Format(20 + i, "00") + "  " + Format_DP(8, 3, G(i).Y))
            Next
            PrintLine(FNum, "05  " + Format_DP(8, 3, If1))
            PrintLine(FNum, "15  " + Format_DP(8, 3, G1x))
            PrintLine(FNum, "25  " + Format_DP(8, 3, G1y))
        End If
        ' *********
        Return If1

    End Function

    ' *************  複数の重みを持つ場合の平均（三次元）*************
    ' G:算定したい値   (1/(If)*(1)+2/(If)*(x2)+3/(If)*(x3)+(3)*(x4))
    Public Function CalHH345(ByVal N As Double,
                                 ByVal G() As PointF_,
                                 ByVal V() As Double,
                                 ByRef pG As PointF_,
                                 Optional ByVal FNum As Integer = -1) As Double
        ' *********
        Dim Iv3 As Double
        Dim G3x As Double
        Dim G3y As Double
        Dim G3z As Double
        Dim i As Integer
        ' This is the three-dimensional counterpart of CalVH345. It sums the weights V into Iv3
        ' and divides Σ G(i)·V(i) by that sum for X, Y and Z, writing all three coordinates of pG.
        ' G and V must hold at least N elements.
        Iv3 = 0
        G3x = 0.0
        G3y = 0.0
        G3z = 0.0
        For i = 0 To N - 1
            Iv3 = Iv3 + V(i)
        Next
        ' Example: V = {1, 3} with G = (0,0,0), (4,0,8) gives Iv3 = 4 and a mean of (3, 0, 6)
        ' before Marume.funMarume is applied.
        For i = 0 To N - 1
            G3x = G3x + G(i).X * V(i)
            G3y = G3y + G(i).Y * V(i)
            G3z = G3z + G(i).Z * V(i)
        Next
        ' A zero total volume gives (0,0,0), so a set of empty parts reports its centroid at the
        ' origin.
        If Math.Abs(Iv3) < 0.0000000001 Then                      '体積=0のとき
            G3x = 0.0
            G3y = 0.0
            G3z = 0.0
        Else
            G3x = Marume.funMarume(G3x / Iv3, 0.001, 0)
            G3y = Marume.funMarume(G3y / Iv3, 0.001, 0)
            G3z = Marume.funMarume(G3z / Iv3, 0.001, 0)
        End If
        pG.X = G3x
        pG.Y = G3y
        pG.Z = G3z
        ' *********
        If FNum >= 0 Then
            ' Unlike CalVH345, N = 1 has its own header here; any N other than 1, 3 or 4 falls to
            ' GHH5.
            If N = 1 Then
                PrintLine(FNum, "$0  GHH1.pfm")
            ElseIf N = 3 Then
                PrintLine(FNum, "$0  GHH3.pfm")
            ElseIf N = 4 Then
                PrintLine(FNum, "$0  GHH4.pfm")
            Else
                PrintLine(FNum, "$0  GHH5.pfm")
            End If
            For i = 0 To N - 1
                PrintLine(FNum, Format(i, "00") + "  " + Format_DP(8, 3, V(i)))
                PrintLine(FNum, Format(10 + i, "00") + "  " + Format_DP(8, 3, G(i).X))
                PrintLine(FNum, Format(20 + i, "00") + "  " + Format_DP(8, 3, G(i).Y))
                ' Z coordinates take labels 30 + i, and the overall Z centroid is written under
                ' 35.
                PrintLine(FNum, Format(30 + i, "00") + "  " + Format_DP(8, 3, G(i).Z))
            Next
            PrintLine(FNum, "05  " + Format_DP(8, 3, Iv3))
            PrintLine(FNum, "15  " + Format_DP(8, 3, G3x))
            PrintLine(FNum, "25  " + Format_DP(8, 3, G3y))
            PrintLine(FNum, "35  " + Format_DP(8, 3, G3z))
        End If
        ' *********
        Return Iv3

    End Function

    ' *********************  3角形の最小/最大値　**************************
    Public Sub Set_BH3Kaku(ByVal PA As PointF_,
                            ByVal PB As PointF_,
                            ByVal PC As PointF_,
                            ByRef LX As Double,
                            ByRef SX As Double,
                            ByRef LY As Double,
                            ByRef SY As Double)

        ' ******** 【　入　力　】 ******************************************************************
        ' PA   　　　         :三角形の節点ベクトル                                        [在]
        ' PB :                :三角形の節点ベクトル                                        [在]
        ' PC                  :三角形の節点ベクトル                                        [在]
        ' --------------------------------------------------------------------------------------
        ' ******** 【　出　力　】 ******************************************************************
        ' LX                  :X最大値                                                   [在]
        ' SX                  :X最小値                                                   [在]
        ' LY                  :Y最大値                                                   [在]
        ' SY                  :Y最小値                                                   [在]
        ' --------------------------------------------------------------------------------------    
        ' ****************************************************************************************
        ' *****  3角形の最小/最大値　          
        ' ****************************************************************************************
        LX = 0.0
        ' All four outputs start at 0 and stay 0 when no edge is within 1e-6 of horizontal or
        ' vertical; CalG_3kaku then turns that into an area of 0.
        SX = 0.0
        LY = 0.0
        SY = 0.0
        Dim dy As Double
        Dim dx As Double

        ' Edges are checked in a fixed order: AB, AC, BC for horizontal, then AB, AC, BC for
        ' vertical, and the first match decides the result through Exit Sub. For a horizontal
        ' edge, the X pair comes from its two ends and the Y pair from one end and the opposite
        ' vertex. LX − SX is therefore the edge length and LY − SY the height, not the full
        ' bounding box: PA(0,0), PB(4,0), PC(5,3) still gives LX = 4.
        dy = PB.Y - PA.Y
        If Math.Abs(dy) < 0.000001 Then
            If PA.X > PB.X Then
                LX = PA.X
                SX = PB.X
            Else
                LX = PB.X
                SX = PA.X
            End If
            ' AB is horizontal, so the vertical extent is taken between PA and the opposite vertex
            ' PC.
            If PA.Y > PC.Y Then
                LY = PA.Y
                SY = PC.Y
            Else
                LY = PC.Y
                SY = PA.Y
            End If
            Exit Sub
        End If
        ' AC is horizontal: the base comes from PA and PC, and the height is measured against PB.
        dy = PC.Y - PA.Y
        If Math.Abs(dy) < 0.000001 Then
            If PA.X > PC.X Then
                LX = PA.X                  'X座標の最大値
                SX = PC.X                  'X座標の最小値
            Else
                LX = PC.X                  'X座標の最大値
                SX = PA.X                  'X座標の最小値

            End If
            If PA.Y > PB.Y Then
                LY = PA.Y
                SY = PB.Y
            Else
                LY = PB.Y
                SY = PA.Y
            End If
            Exit Sub
        End If

        ' BC is horizontal: the base comes from PB and PC, and the height is measured from PB to
        ' PA. PB stands for the edge because PB.Y equals PC.Y within 1e-6.
        dy = PB.Y - PC.Y
        If Math.Abs(dy) < 0.000001 Then
            If PB.X > PC.X Then
                LX = PB.X
                SX = PC.X
            Else
                LX = PC.X
                SX = PB.X
            End If
            If PB.Y > PA.Y Then
                LY = PB.Y
                SY = PA.Y
            Else
                LY = PA.Y
                SY = PB.Y
            End If
            Exit Sub
        End If

        ' The vertical cases mirror the horizontal ones with X and Y swapped: the edge gives the Y
        ' pair and the opposite vertex the X pair. A right triangle with one horizontal and one
        ' vertical edge is caught by the horizontal tests first, which yield the same extents.
        dx = PA.X - PB.X
        If Math.Abs(dx) < 0.000001 Then
            If PA.Y > PB.Y Then
                LY = PA.Y
                SY = PB.Y
            Else
                LY = PB.Y
                SY = PA.Y
            End If
            If PA.X > PC.X Then
                LX = PA.X
                SX = PC.X
            Else
                LX = PC.X
                SX = PA.X
            End If
            Exit Sub
        End If
        ' AC is vertical: the Y pair comes from PA and PC, and the X pair from PA and PB.
        dx = PA.X - PC.X
        If Math.Abs(dx) < 0.000001 Then
            If PA.Y > PC.Y Then
                LY = PA.Y
                SY = PC.Y
            Else
                LY = PC.Y
                SY = PA.Y
            End If
            If PA.X > PB.X Then
                LX = PA.X
                SX = PB.X

            Else
                LX = PB.X
                SX = PA.X

            End If
            Exit Sub
        End If
        ' BC vertical is the last case and needs no Exit Sub; if this test also fails, the zeros
        ' set at the start remain.
        dx = PB.X - PC.X
        If Math.Abs(dx) < 0.000001 Then
            If PB.Y > PC.Y Then
                LY = PB.Y
                SY = PC.Y
            Else
                LY = PC.Y
                SY = PB.Y
            End If
            If PB.X > PA.X Then
                LX = PB.X
                SX = PA.X
            Else
                LX = PA.X
                SX = PB.X
            End If

        End If

    End Sub
    ' **********  重心位置計算 **********************************
    Public Function CalG_5kaku(ByVal p1 As PointF_,
                                    ByVal p2 As PointF_,
                                    ByVal p3 As PointF_,
                                    ByVal p4 As PointF_,
                                    ByVal p5 As PointF_,
                                    ByVal Zo As Integer,
                                    ByRef pg As PointF_,
                                    Optional ByVal FNum As Integer = -1) As Double
        ' ********* 【　入　力　】 **************************************************************
        ' p1 :   フレーム位置ベクトル                                                 [在]
        ' p2 :   フレーム位置ベクトル                                                 [在]
        ' p3 :   フレーム位置ベクトル                                                 [在]
        ' p4 :   フレーム位置ベクトル                                                 [在]
        ' p5 :   フレーム位置ベクトル                                                 [在]
        ' Zo :   6の時は附加節点p2'のY座標をp3のY座標とする                          [在]
        '        6以外の時は附加節点p2'のY座標をp1のY座標とする
        ' FNum : ファイル番号                                          (default = -1) [在]

        ' ********* 【　出　力　】 **************************************************************
        ' pg :   重心ベクトル                                                         [在]
        ' (戻り値):面積                                                               [面]

        ' ****************************************************************************************************
        ' ***** 五角形の重心位置/面積を求める                                                               ******
        ' ****************************************************************************************************
        Dim p2a As PointF_            ' フレーム位置ベクトル                                             [長]
        ' p2a is an added corner whose X comes from p5 and whose Y comes from p3 when Zo = 6,
        ' otherwise from p1. It lets the shape be described as a rectangle plus a right triangle,
        ' both with axis-parallel sides.
        p2a.X = p5.X
        If Zo = 6 Then
            p2a.Y = p3.Y
        Else
            p2a.Y = p1.Y
        End If

        Dim xg As Double              ' フレームのX座標の重心                                            [長]
        ' Method: take the rectangle spanning p1.X…p2a.X and p1.Y…p3.Y, then subtract a right
        ' triangle whose right angle is at p2a. xg and yg are the rectangle's centre.
        xg = (p1.X + p2a.X) / 2.0        '基準値
        xg = Marume.funMarume(xg, 0.001, 0)

        Dim yg As Double              ' フレームのY座標の重心                                            [長]
        yg = (p1.Y + p3.Y) / 2.0        '基準値
        yg = Marume.funMarume(yg, 0.001, 0)

        Dim a1 As Double              ' フレームの第１長方形の面積                                       [面]
        ' The absolute values keep the rectangle area non-negative whichever side of p1 the other
        ' corners lie on.
        a1 = Math.Abs(p1.X - p2a.X) * Math.Abs(p1.Y - p3.Y)
        a1 = Marume.funMarume(a1, 0.001, 0)


        Dim a2 As Double              ' フレームの座標5を追加してできる新三角形の面積                    [面]
        Dim x154g As Double           ' フレームのX座標の154の重心                                       [長]
        Dim y154g As Double           ' フレームのY座標の154の重心                                       [長]

        ' Zo = 6 removes triangle (p4, p5, p2a), a corner at the p3.Y level; any other Zo removes
        ' triangle (p2, p2a, p5) at the p1.Y level. The triangle area is signed, so the direction
        ' in which it shifts a3 depends on where p4 or p2, and p5, lie relative to p2a.
        If Zo = 6 Then

            x154g = (p4.X + p5.X + p2a.X) / 3.0        'X座標の234の重心
            x154g = Marume.funMarume(x154g, 0.001, 0)

            y154g = (p4.Y + p5.Y + p2a.Y) / 3.0        'Y座標の234の重心
            y154g = Marume.funMarume(y154g, 0.001, 0)

            ' The legs of the right triangle are p2a.X − p4.X along X and p2a.Y − p5.Y along Y.
            a2 = (p2a.X - p4.X) * (p2a.Y - p5.Y) * 0.5
            a2 = Marume.funMarume(a2, 0.001, 0)
        Else

            x154g = (p2.X + p2a.X + p5.X) / 3.0        'X座標の234の重心
            x154g = Marume.funMarume(x154g, 0.001, 0)
            y154g = (p2.Y + p2a.Y + p5.Y) / 3.0        'Y座標の234の重心
            y154g = Marume.funMarume(y154g, 0.001, 0)
            ' The legs of the right triangle are p2a.X − p2.X along X and p5.Y − p2a.Y along Y.
            a2 = (p2a.X - p2.X) * (p5.Y - p2a.Y) * 0.5
            a2 = Marume.funMarume(a2, 0.001, 0)
        End If
        ' ********************************

        Dim a3 As Double              ' フレームの最終面積                                               [面]
        ' a1 − a2 is the area left after the corner triangle is removed from the rectangle. In raw
        ' arithmetic, with Zo ≠ 6 and p1(0,0), p3(0,2), p2(3,0), p5(4,1): p2a = (4,0), a1 = 8, a2
        ' = 1·1/2 = 0.5 and a3 = 7.5.
        a3 = a1 - a2                                   '台形の面積
        a3 = Marume.funMarume(a3, 0.001, 0)

        Dim gx As Double              ' フレームのX座標の重心                                            [長]
        Dim gy As Double              ' フレームのY座標の重心                                            [長]
        If Math.Abs(a3) < 0.0000000001 Then                      '面積=0のとき
            gx = 0.0
            gy = 0.0
        Else                                          '面積<>0の時
            ' Subtractive centroid: the removed triangle's moment is taken off the rectangle's.
            ' For the example, gx = (2·8 − 3.667·0.5)/7.5 ≈ 1.889 and gy = (1·8 − 0.333·0.5)/7.5 ≈
            ' 1.044.
            gx = (xg * a1 - x154g * a2) / a3      'X座標の重心
            gx = Marume.funMarume(gx, 0.001, 0)
            gy = (yg * a1 - y154g * a2) / a3      'Y座標の重心
            gy = Marume.funMarume(gy, 0.001, 0)
        End If
        pg.X = gx
        pg.Y = gy
        pg.Z = 0.0
        ' ********************************
        If FNum >= 0 Then

            ' Labels 01–06 are the rectangle's extents and centre, 10 its area, and 11–22 the
            ' triangle for the chosen Zo. Labels 30, 40, 50 and 60 are the triangle area, the
            ' final area and the centroid.
            PrintLine(FNum, "$0  CalG5Kaku.pfm")
            PrintLine(FNum, "01  " + Format_DP(8, 3, p1.X))
            PrintLine(FNum, "02  " + Format_DP(8, 3, p2a.X))
            PrintLine(FNum, "03  " + Format_DP(8, 3, xg))
            PrintLine(FNum, "04  " + Format_DP(8, 3, p1.Y))
            PrintLine(FNum, "05  " + Format_DP(8, 3, p3.Y))
            PrintLine(FNum, "06  " + Format_DP(8, 3, yg))
            PrintLine(FNum, "10  " + Format_DP(8, 3, a1))

            If Zo = 6 Then
                PrintLine(FNum, "11  " + Format_DP(8, 3, p4.X))
                PrintLine(FNum, "12  " + Format_DP(8, 3, p5.X))
                PrintLine(FNum, "13  " + Format_DP(8, 3, p2a.X))
                PrintLine(FNum, "14  " + Format_DP(8, 3, x154g))
                PrintLine(FNum, "15  " + Format_DP(8, 3, p4.Y))
                PrintLine(FNum, "16  " + Format_DP(8, 3, p5.Y))
                PrintLine(FNum, "17  " + Format_DP(8, 3, p2a.Y))
                PrintLine(FNum, "18  " + Format_DP(8, 3, y154g))
                PrintLine(FNum, "19  " + Format_DP(8, 3, p2a.X))
                PrintLine(FNum, "20  " + Format_DP(8, 3, p4.X))
                PrintLine(FNum, "21  " + Format_DP(8, 3, p2a.Y))
                PrintLine(FNum, "22  " + Format_DP(8, 3, p5.Y))
            Else
                PrintLine(FNum, "11  " + Format_DP(8, 3, p2.X))
                PrintLine(FNum, "12  " + Format_DP(8, 3, p2a.X))
                PrintLine(FNum, "13  " + Format_DP(8, 3, p5.X))
                PrintLine(FNum, "14  " + Format_DP(8, 3, x154g))
                PrintLine(FNum, "15  " + Format_DP(8, 3, p2.Y))
                PrintLine(FNum, "16  " + Format_DP(8, 3, p2a.Y))
                PrintLine(FNum, "17  " + Format_DP(8, 3, p5.Y))
                PrintLine(FNum, "18  " + Format_DP(8, 3, y154g))
                PrintLine(FNum, "19  " + Format_DP(8, 3, p2a.X))
                PrintLine(FNum, "20  " + Format_DP(8, 3, p2.X))
                PrintLine(FNum, "21  " + Format_DP(8, 3, p5.Y))
                PrintLine(FNum, "22  " + Format_DP(8, 3, p2a.Y))
            End If

            PrintLine(FNum, "30  " + Format_DP(8, 3, a2))
            PrintLine(FNum, "40  " + Format_DP(8, 3, a3))
            PrintLine(FNum, "50  " + Format_DP(8, 3, pg.X))
            PrintLine(FNum, "60  " + Format_DP(8, 3, pg.Y))
        End If
        ' ********************************

        Return a3

    End Function

    ' **********  重心位置計算 **********************************
    Public Function CalG_Daikei2(ByVal p1 As PointF_,
                                    ByVal p2 As PointF_,
                                    ByVal p3 As PointF_,
                                    ByVal p4 As PointF_,
                               ByVal Zo As Integer,
                               ByRef pg As PointF_,
                               ByRef pg4 As PointF_,
                               ByRef pg3 As PointF_,
                               ByRef S4 As Double,
                               ByRef S3 As Double,
                                    Optional ByVal FNum As Integer = -1) As Double
        ' ********* 【　入　力　】 **************************************************************
        ' p1 :   台形の節点ベクトル1                                                  [在]

        ' p2 :   台形の節点ベクトル2                                                  [在]
        ' p3 :   台形の節点ベクトル3                                                  [在]
        ' p4 :   台形の節点ベクトル4                                                  [在]
        ' FNum : ファイル番号                                          (default = -1) [在]

        ' ********* 【　出　力　】 **************************************************************
        ' pg :   台形の重心ベクトル                                                   [在]
        ' (戻り値):台形の面積                                                         [面]

        ' ****************************************************************************************************
        ' ***** 台形の重心位置/面積を求める                                                                 ******
        ' ****************************************************************************************************

        Dim x04 As PointF_            '長方形の第4節点ベクトル                                     [長]
        ' x04 is the rectangle corner opposite p1, taking the larger X of p2 and p4 and the larger
        ' Y of p3 and p4. The shape is treated as that rectangle minus one right triangle, as in
        ' CalG_5kaku, and the Max choices suit a p1 at the smallest X and Y.
        x04.X = Math.Max(p2.X, p4.X)
        x04.Y = Math.Max(p3.Y, p4.Y)

        Dim x023 As PointF_           '三角形の第3節点ベクトル                                     [長]
        ' Zo picks x023, the right-angle corner of the triangle to remove. For Zo = 1 it sits at
        ' (p4.X, p2.Y) or (p2.X, p4.Y), depending on which of p2 and p4 lies further along X. Zo =
        ' 2 puts it at (p2.X, p1.Y) and Zo = 3 at (p2.X, p3.Y).
        If Zo = 1 Then
            If p4.X > p2.X Then
                x023.X = p4.X
                x023.Y = p2.Y
            Else
                x023.X = p2.X
                x023.Y = p4.Y
            End If
        ElseIf Zo = 2 Then
            x023.X = p2.X
            x023.Y = p1.Y
        ElseIf Zo = 3 Then
            x023.X = p2.X
            x023.Y = p3.Y
        End If


        Dim xg As Double              ' 台形のX座標の重心                                                [長]
        ' xg and yg are the rectangle centre; they are also returned through pg4.
        xg = (p1.X + x04.X) / 2.0        'X座標の基準値
        xg = Marume.funMarume(xg, 0.001, 0)

        Dim yg As Double              ' 台形のY座標の重心                                                [長]
        yg = (p1.Y + x04.Y) / 2.0        'Y座標の基準値
        yg = Marume.funMarume(yg, 0.001, 0)

        Dim a1 As Double              ' 台形の長方形の面積                                               [面]
        Dim x234g As Double           ' 台形のX座標の234の重心                                           [長]
        Dim y234g As Double           ' 台形のY座標の234の重心                                           [長]
        ' Rectangle area, kept non-negative by the absolute values.
        a1 = Math.Abs(p1.X - x04.X) * Math.Abs(p1.Y - x04.Y)
        a1 = Marume.funMarume(a1, 0.001, 0)

        Dim a2 As Double              ' 台形の234の三角形の面積                                          [面]
        ' Each branch takes the triangle's centroid as the mean of its vertices and its area as
        ' half the product of the two legs meeting at x023. The product is signed, as in
        ' CalG_5kaku.
        If Zo = 1 Then
            If p4.X > p2.X Then
                x234g = (p2.X + p4.X + x023.X) / 3.0        'X座標の234の重心
                x234g = Marume.funMarume(x234g, 0.001, 0)
                y234g = (p2.Y + p4.Y + x023.Y) / 3.0        'Y座標の234の重心
                y234g = Marume.funMarume(y234g, 0.001, 0)
                a2 = (x023.X - p2.X) * (p4.Y - x023.Y) * 0.5
                a2 = Marume.funMarume(a2, 0.001, 0)
            Else

                x234g = (p2.X + p4.X + x023.X) / 3.0        'X座標の234の重心
                x234g = Marume.funMarume(x234g, 0.001, 0)
                y234g = (p2.Y + p4.Y + x023.Y) / 3.0        'Y座標の234の重心
                y234g = Marume.funMarume(y234g, 0.001, 0)
                a2 = (x023.X - p4.X) * (x023.Y - p2.Y) * 0.5
                a2 = Marume.funMarume(a2, 0.001, 0)
            End If
        ElseIf Zo = 2 Then
            ' Zo = 2 uses triangle p1, p2, x023 with legs x023.X − p1.X and p2.Y − x023.Y. Example
            ' in raw arithmetic: p1(0,0), p2(4,1), p3(0,3), p4(4,3) give x04 = (4,3), a1 = 12 and
            ' centre (2, 1.5). Then x023 = (4,0), a2 = 4·1/2 = 2, and the triangle centroid is
            ' (2.667, 0.333).
            x234g = (p1.X + p2.X + x023.X) / 3.0        'X座標の234の重心
            x234g = Marume.funMarume(x234g, 0.001, 0)
            y234g = (p1.Y + p2.Y + x023.Y) / 3.0        'Y座標の234の重心
            y234g = Marume.funMarume(y234g, 0.001, 0)
            a2 = (x023.X - p1.X) * (p2.Y - x023.Y) * 0.5
            a2 = Marume.funMarume(a2, 0.001, 0)
        Else
            ' The final Else serves Zo = 3, with triangle p3, p4, x023 and legs x023.X − p3.X and
            ' x023.Y − p4.Y.
            x234g = (p3.X + p4.X + x023.X) / 3.0        'X座標の234の重心
            x234g = Marume.funMarume(x234g, 0.001, 0)
            y234g = (p3.Y + p4.Y + x023.Y) / 3.0        'Y座標の234の重心
            y234g = Marume.funMarume(y234g, 0.001, 0)
            a2 = (x023.X - p3.X) * (x023.Y - p4.Y) * 0.5
            a2 = Marume.funMarume(a2, 0.001, 0)
        End If


        Dim a3 As Double              ' 台形の面積                                                       [面]
        ' Continuing the example: a3 = 12 − 2 = 10.
        a3 = a1 - a2                                   '台形の面積
        a3 = Marume.funMarume(a3, 0.001, 0)

        Dim gx As Double              ' 台形のX座標の重心                                                [長]
        Dim gy As Double              ' 台形のY座標の重心                                                [長]
        If Math.Abs(a3) < 0.0000000001 Then                      '面積=0のとき
            gx = 0.0
            gy = 0.0
        Else                                          '面積<>0の時
            ' This is the same subtractive centroid as in CalG_5kaku; in the example gx = (2·12 −
            ' 2.667·2)/10 ≈ 1.867 and gy = (1.5·12 − 0.333·2)/10 ≈ 1.733.
            gx = (xg * a1 - x234g * a2) / a3      'X座標の重心
            gx = Marume.funMarume(gx, 0.001, 0)
            gy = (yg * a1 - y234g * a2) / a3      'Y座標の重心
            gy = Marume.funMarume(gy, 0.001, 0)
        End If
        ' Besides the combined centroid, the parts are returned separately: pg4 and S4 for the
        ' rectangle, pg3 and S3 for the triangle.
        pg4.X = xg
        pg4.Y = yg
        pg4.Z = 0.0
        pg3.X = x234g
        pg3.Y = y234g
        pg3.Z = 0.0
        pg.X = gx
        pg.Y = gy
        pg.Z = 0.0
        S4 = Marume.funMarume(a1, 0.001, 0)
        ' S3 is the triangle area negated, so S4 + S3 equals a3. The mean of pg4 and pg3 weighted
        ' by S4 and S3 therefore reproduces pg; in the example, weights 12 and −2 give back
        ' (1.867, 1.733).
        S3 = Marume.funMarume(-a2, 0.001, 0)
        ' ********************************
        If FNum >= 0 Then

            ' The header line is the same one CalG_5kaku writes, and the labels follow its layout:
            ' 01–06 and 10 for the rectangle, 11–22 for the triangle of the chosen Zo, then 30–60
            ' for the results.
            PrintLine(FNum, "$0  CalG5Kaku.pfm")
            PrintLine(FNum, "01  " + Format_DP(8, 3, p1.X))
            PrintLine(FNum, "02  " + Format_DP(8, 3, x04.X))
            PrintLine(FNum, "03  " + Format_DP(8, 3, xg))
            PrintLine(FNum, "04  " + Format_DP(8, 3, p1.Y))
            PrintLine(FNum, "05  " + Format_DP(8, 3, x04.Y))
            PrintLine(FNum, "06  " + Format_DP(8, 3, yg))
            PrintLine(FNum, "10  " + Format_DP(8, 3, a1))

            If Zo = 1 Then
                If p4.X > p2.X Then
                    PrintLine(FNum, "11  " + Format_DP(8, 3, p2.X))
                    PrintLine(FNum, "12  " + Format_DP(8, 3, x023.X))
                    PrintLine(FNum, "13  " + Format_DP(8, 3, p4.X))
                    PrintLine(FNum, "14  " + Format_DP(8, 3, x234g))
                    PrintLine(FNum, "15  " + Format_DP(8, 3, p2.Y))
                    PrintLine(FNum, "16  " + Format_DP(8, 3, x023.Y))
                    PrintLine(FNum, "17  " + Format_DP(8, 3, p4.Y))
                    PrintLine(FNum, "18  " + Format_DP(8, 3, y234g))
                    PrintLine(FNum, "19  " + Format_DP(8, 3, x023.X))
                    PrintLine(FNum, "20  " + Format_DP(8, 3, p2.X))
                    PrintLine(FNum, "21  " + Format_DP(8, 3, p4.Y))
                    PrintLine(FNum, "22  " + Format_DP(8, 3, p2.Y))
                Else
                    PrintLine(FNum, "11  " + Format_DP(8, 3, p4.X))
                    PrintLine(FNum, "12  " + Format_DP(8, 3, x023.X))
                    PrintLine(FNum, "13  " + Format_DP(8, 3, p2.X))
                    PrintLine(FNum, "14  " + Format_DP(8, 3, x234g))
                    PrintLine(FNum, "15  " + Format_DP(8, 3, p4.Y))
                    PrintLine(FNum, "16  " + Format_DP(8, 3, x023.Y))
                    PrintLine(FNum, "17  " + Format_DP(8, 3, p2.Y))
                    PrintLine(FNum, "18  " + Format_DP(8, 3, y234g))
                    PrintLine(FNum, "19  " + Format_DP(8, 3, x023.X))
                    PrintLine(FNum, "20  " + Format_DP(8, 3, p4.X))
                    PrintLine(FNum, "21  " + Format_DP(8, 3, x023.Y))
                    PrintLine(FNum, "22  " + Format_DP(8, 3, p2.Y))
                End If
            ElseIf Zo = 2 Then
                PrintLine(FNum, "11  " + Format_DP(8, 3, p1.X))
                PrintLine(FNum, "12  " + Format_DP(8, 3, x023.X))
                PrintLine(FNum, "13  " + Format_DP(8, 3, p2.X))
                PrintLine(FNum, "14  " + Format_DP(8, 3, x234g))
                PrintLine(FNum, "15  " + Format_DP(8, 3, p1.Y))
                PrintLine(FNum, "16  " + Format_DP(8, 3, x023.Y))
                PrintLine(FNum, "17  " + Format_DP(8, 3, p2.Y))
                PrintLine(FNum, "18  " + Format_DP(8, 3, y234g))
                PrintLine(FNum, "19  " + Format_DP(8, 3, x023.X))
                PrintLine(FNum, "20  " + Format_DP(8, 3, p1.X))
                PrintLine(FNum, "21  " + Format_DP(8, 3, p2.Y))
                PrintLine(FNum, "22  " + Format_DP(8, 3, x023.Y))
            ElseIf Zo = 3 Then
                PrintLine(FNum, "11  " + Format_DP(8, 3, p4.X))
                PrintLine(FNum, "12  " + Format_DP(8, 3, x023.X))
                PrintLine(FNum, "13  " + Format_DP(8, 3, p2.X))
                PrintLine(FNum, "14  " + Format_DP(8, 3, x234g))
                PrintLine(FNum, "15  " + Format_DP(8, 3, p4.Y))
                PrintLine(FNum, "16  " + Format_DP(8, 3, x023.Y))
                PrintLine(FNum, "17  " + Format_DP(8, 3, p2.Y))
                PrintLine(FNum, "18  " + Format_DP(8, 3, y234g))
                PrintLine(FNum, "19  " + Format_DP(8, 3, x023.X))
                PrintLine(FNum, "20  " + Format_DP(8, 3, p4.X))
                PrintLine(FNum, "21  " + Format_DP(8, 3, x023.Y))
                PrintLine(FNum, "22  " + Format_DP(8, 3, p2.Y))
            End If

            PrintLine(FNum, "30  " + Format_DP(8, 3, a2))
            PrintLine(FNum, "40  " + Format_DP(8, 3, a3))
            PrintLine(FNum, "50  " + Format_DP(8, 3, pg.X))
            PrintLine(FNum, "60  " + Format_DP(8, 3, pg.Y))
        End If
        ' ********************************

        Return a3

    End Function

    ' ************** 反対応の基点重心 ****************
    Public Sub CalHHanti(ByVal aL As PointF_,
                         ByVal aR As PointF_,
                         ByVal a1L As PointF_,
                         ByVal a1R As PointF_,
                         ByVal θ As Double,
                         ByRef V As Double,
                         ByRef G As PointF_)
        ' ********* 【　入　力　】 **************************************************************
        ' aL :    台形の節点ベクトル1                                                [在]
        ' aR :    台形の節点ベクトル2                                                [在]
        ' a1L :   台形の節点ベクトル3                                                [在]
        ' a1R :   台形の節点ベクトル4                                                [在]
        ' θ   :   反重心と面重心の方向                                              [在]

        ' ********* 【　出　力　】 **************************************************************
        ' V  :    反重心シンプソン法の体積                                           [在]
        ' G :     重心ベクトル                                                       [在]


        ' ****************************************************************************************************
        ' ***** 反重心位置を求める                                                                       ******
        ' ****************************************************************************************************
        V = 0.0
        ' All outputs start at zero and stay zero when the width taken from Atu.Hanti is below
        ' 0.001.
        G.X = 0.0
        G.Y = 0.0
        G.Z = 0.0
        Dim p1 As PointF_
        Dim p2 As PointF_
        Dim a As Double
        Dim b As Double
        ' a and b are both read from Atu.Hanti, so the two tests in the following If check one
        ' value. b is passed to CalVG_Kusabi as the width and a as the height.
        a = Atu.Hanti                ' 台形の短い方の幅(SI)                                             [長]
        b = Atu.Hanti                ' 台形の長い方の幅(SI)

        If a < 0.001 Or b < 0.001 Then                              '短い/長い方の幅が0のとき
            ' *************************
        Else
            ' *************************

            ' *************************
            Dim f1x As Double
            ' f1x and f2x are the plan lengths of edges a1L–a1R and aL–aR, measured in X and Y
            ' only.
            f1x = Marume.funMarume(Math.Pow(Math.Pow(a1L.X - a1R.X, 2) + Math.Pow(a1L.Y - a1R.Y, 2), 0.5), 0.001, 0)
            Dim f2x As Double
            f2x = Math.Pow(Math.Pow(aL.X - aR.X, 2) + Math.Pow(aL.Y - aR.Y, 2), 0.5)
            f2x = Marume.funMarume(f2x, 0.001, 0)
            Dim h As Double
            ' The arguments map onto CalVG_Kusabi(a1, a, b, h, V, Zs): f1x becomes a1, f2x becomes
            ' a, b stays b and a becomes the height, and the centroid distance comes back in h.
            ' Example: Atu.Hanti = 2, f2x = 4, f1x = 2 give V = 2·2/6·(8 + 2) ≈ 6.667 and h =
            ' 2/2·(4 + 2)/(8 + 2) = 0.6.
            Call CalVG_Kusabi(f1x, f2x, b, a, V, h)

            Dim hx As Double
            Dim hy As Double
            ' The offset h is split along direction θ. θ passes through BRINERIACal.Radians before
            ' Math.Cos and Math.Sin, which take radians.
            hx = h * Math.Cos(BRINERIACal.Radians(θ))
            hy = h * Math.Sin(BRINERIACal.Radians(θ))

            ' In plan, the centroid is the midpoint of aL and aR moved by (hx, hy).
            p1.X = (aL.X + aR.X) / 2.0      ' 台形の面重心X
            p1.Y = (aL.Y + aR.Y) / 2.0      ' 台形の面重心Y
            p2.X = (a1L.X + a1R.X) / 2.0      ' 台形の面重心X
            p2.Y = (a1L.Y + a1R.Y) / 2.0      ' 台形の面重心Y
            G.X = p1.X + hx
            G.Y = p1.Y + hy
            ' The centroid height is b/2 scaled by (a − h)/a; with the example numbers, 2/2·(2 −
            ' 0.6)/2 = 0.7.
            G.Z = b / 2.0 * (a - h) / a


            ' Marume.funMarume is applied once at the end, to V and to each coordinate, and not to
            ' the intermediate offset.
            V = Marume.funMarume(V, 0.001, 0)
            G.X = Marume.funMarume(G.X, 0.001, 0)
            G.Y = Marume.funMarume(G.Y, 0.001, 0)
            G.Z = Marume.funMarume(G.Z, 0.001, 0)
        End If
    End Sub
    ' **************  三次元台形（廊下直角軸）の反重心の体積を求める　***************
    Public Sub CalHHantiDash(ByVal aL As PointF_,
                            ByVal aR As PointF_,
                            ByVal a1L As PointF_,
                            ByVal a1R As PointF_,
                            ByVal b As Double,
                            ByVal h As Double,
                            ByRef V As Double,
                            ByRef G As PointF_,
                            Optional ByVal Z0 As Double = 0)

        ' ********* 【　入　力　】 **************************************************************
        ' aL :    台形の節点ベクトル　廊下側始点                                      [在]
        ' aR :    台形の節点ベクトル　外周側始点
        ' a1L :   台形の節点ベクトル　廊下側終点
        ' a1R :   台形の節点ベクトル　外周側終点
        ' b:      底辺長さ                                                               [在]
        ' h:      断面幅 h＞0.00001                                                      [在]
        ' Z0 :    基準面のOFFSET値　　省略可能　　省略時 :Z0 = 0                        [在]

        ' ********* 【　出　力　】 **************************************************************
        ' V  :    体積                                                               [体]
        ' G  :    体積重心位置                                                       [体]

        ' ****************************************************************************************************
        ' ***** 長さb,幅h,高さZ の台形体の体積と体積重心を求める  ******
        ' ****************************************************************************************************

        Dim p1 As PointF_
        Dim p2 As PointF_
        Dim p3 As PointF_
        Dim p4 As PointF_
        Dim p5 As PointF_
        Dim p6 As PointF_
        Dim p7 As PointF_
        Dim p8 As PointF_        ' 台形の面重心                                                     [長]

        ' Computes volume and centroid by the prismoidal formula V = h/6·(Sa + 4·Sm + Sd) over a
        ' start, middle and end section. Outputs stay zero when h or b is under 0.001, and unlike
        ' CalSimpson the results are not passed through Marume.funMarume.
        V = 0               ' 台形の体積                                                       [体]
        G.X = 0.0          ' 台形の体積重心                                                   [長]
        G.Y = 0.0          ' 台形の体積重心                                                   [長]
        G.Z = 0.0          ' 台形の体積重心                                                   [長]


        If h < 0.001 Or b < 0.001 Then                              '長さ /幅が0のとき
            ' *************************
        Else
            ' *************************

            ' *************************
            p1 = aL
            ' The start section is a rectangle: aL and aR each appear at Z0 and at Z0 + b, giving
            ' corners p1–p4.
            p1.Z = Z0 + 0.0       ' aLの面重心                  
            p2 = aL
            p2.Z = Z0 + b      ' aLの面重心               
            p3 = aR
            p3.Z = Z0 + 0.0       ' aRの面重心               
            p4 = aR
            p4.Z = Z0 + b        ' aRの面重心
            ' The end section collapses to a line: a1L and a1R appear only at Z0, with p6 and p8
            ' repeating p5 and p7. This is why the end area Sd below is always 0.
            p5 = a1L
            p5.Z = Z0 + 0.0       ' a1Lの面重心
            p6 = p5           ' a1Lの面重心
            p7 = a1R
            p7.Z = Z0 + 0.0       ' a1Rの面重心                
            p8 = p7           ' a1Rの面重心                
            ' ***** 計算用中心座標の算定  ******
            Dim p23 As PointF_            '底辺長さの中心座標 ( p1,p5 )                       [長]
            ' Midpoints between matching start and end corners describe the middle section, whose
            ' centre pmd is the mean of the four midpoints.
            p23.X = (p1.X + p5.X) / 2.0
            p23.Y = (p1.Y + p5.Y) / 2.0
            p23.Z = (p1.Z + p5.Z) / 2.0
            Dim p24 As PointF_            '底辺長さの中心座標 ( p2,p6 )                       [長]
            p24.X = (p2.X + p6.X) / 2.0
            p24.Y = (p2.Y + p6.Y) / 2.0
            p24.Z = (p2.Z + p6.Z) / 2.0
            Dim p57 As PointF_            '底面長さの中心座標 ( p3,p7 )                       [長]
            p57.X = (p3.X + p7.X) / 2.0
            p57.Y = (p3.Y + p7.Y) / 2.0
            p57.Z = (p3.Z + p7.Z) / 2.0
            Dim p68 As PointF_            '底面長さの中心座標 ( p4,p8 )                       [長]
            p68.X = (p4.X + p8.X) / 2.0
            p68.Y = (p4.Y + p8.Y) / 2.0
            p68.Z = (p4.Z + p8.Z) / 2.0
            Dim pmm As PointF_            '底辺中心座標 ( p1,p2,p3,p4 )                       [長]
            ' pmm, the start-section centre, lies at Z0 + b/2; pdd, the end-section centre, lies
            ' at Z0; pmd lies at Z0 + b/4.
            pmm.X = (p1.X + p2.X + p3.X + p4.X) / 4.0
            pmm.Y = (p1.Y + p2.Y + p3.Y + p4.Y) / 4.0
            pmm.Z = (p1.Z + p2.Z + p3.Z + p4.Z) / 4.0
            Dim pmd As PointF_            '中間中心座標 ( p23,p24,p57,p68 )                       [長]
            pmd.X = (p23.X + p24.X + p57.X + p68.X) / 4.0
            pmd.Y = (p23.Y + p24.Y + p57.Y + p68.Y) / 4.0
            pmd.Z = (p23.Z + p24.Z + p57.Z + p68.Z) / 4.0
            Dim pdd As PointF_            '天端中心座標 ( p5,p6,p7,p8 )                       [長]
            pdd.X = (p5.X + p6.X + p7.X + p8.X) / 4.0
            pdd.Y = (p5.Y + p6.Y + p7.Y + p8.Y) / 4.0
            pdd.Z = (p5.Z + p6.Z + p7.Z + p8.Z) / 4.0
            ' ***** 計算用長さ    ******
            Dim Sa As Double           '底面の断面積
            Dim Sm As Double           '中間の断面積
            Dim Sd As Double           '天端の断面積
            Dim a As Double            '(p1,p3 )長さ                                    [長]
            Dim a1 As Double           '(p5,p7 )長さ                                    [長]
            Dim c As Double            '両端面の平均値                                 [長]
            ' Widths a (aL–aR) and a1 (a1L–a1R) are plan lengths, and c, their mean, is the
            ' middle-section width.
            a = Math.Pow(Math.Pow(p1.X - p3.X, 2) + Math.Pow(p1.Y - p3.Y, 2), 0.5)
            a1 = Math.Pow(Math.Pow(p5.X - p7.X, 2) + Math.Pow(p5.Y - p7.Y, 2), 0.5)
            c = a1 + (a - a1) / 2.0
            Dim d As Double            '底面の長さ
            d = b
            Dim e As Double            '中間の長さ
            Dim d0 As Double           '天端の長さ
            d0 = 0
            ' Section depth falls linearly from d = b at the start to d0 = 0 at the end, so the
            ' middle depth e is b/2.
            e = d0 + (d - d0) / 2.0

            ' ***** シンプソン法で体積算定 ******
            Sa = a * d
            Sm = c * e
            Sd = a1 * d0
            ' Example: a = 4, a1 = 2, b = 2, h = 3 give Sa = 8, Sm = 3·1 = 3, Sd = 0 and V =
            ' 3/6·(8 + 12) = 10.
            V = h / 6.0 * (Sa + 4.0 * Sm + Sd)
            ' When V is below 1e-10 in magnitude, G is zeroed and the sub returns, leaving V at
            ' its computed value.
            If Math.Abs(V) < 0.0000000001 Then      '体積=0のとき
                G.X = 0.0
                G.Y = 0.0
                G.Z = 0.0
                Exit Sub
            End If
            ' ***** 体積重心算定 ******
            G.X = h / 6.0 * (Sa * pmm.X + 4.0 * Sm * pmd.X + Sd * pdd.X) / V
            G.Y = h / 6.0 * (Sa * pmm.Y + 4.0 * Sm * pmd.Y + Sd * pdd.Y) / V
            G.Z = h / 6.0 * (Sa * pmm.Z + 4.0 * Sm * pmd.Z + Sd * pdd.Z) / V

        End If

    End Sub

    '--------------------------------   CalSimpson  ------------------------------------------------------
    Public Sub CalSimpson(ByVal PB1 As PointF_,
                          ByVal PB2 As PointF_,
                          ByVal PB3 As PointF_,
                          ByVal PB4 As PointF_,
                          ByVal PT1 As PointF_,
                          ByVal PT2 As PointF_,
                          ByVal b As Double,
                          ByVal h As Double,
                          ByRef V As Double,
                          ByRef G As PointF_)
        '
        ' ********* 【　入　力　】 **************************************************************
        ' PB1：  台形底面座標１                                                             [在]
        ' PB2：  台形底面座標２                                                             [在]
        ' PB3：  台形底面座標３                                                             [在]
        ' PB4：  台形底面座標４                                                             [在]
        ' PT1：  台形天端面座標１                                                           [在]
        ' PT2：  台形天端面座標２                                                           [在]
        ' b：底辺長さ                                                                       [在]
        ' h：断面幅 h＞0.00001                                                              [在]

        ' ********* 【　出　力　】 **************************************************************
        ' V：体積                    　                                                     [体]
        ' G：体積重心位置                                                                   [在]
        ' --------------------------------------------------------------------------------------

        ' ****************************************************************************************************
        ' ***** シンプソン法で台形体の体積と体積重心を求める  ******
        ' ****************************************************************************************************

        Dim p1 As PointF_
        Dim p2 As PointF_
        Dim p3 As PointF_
        Dim p4 As PointF_
        Dim p5 As PointF_
        Dim p6 As PointF_
        Dim p7 As PointF_
        Dim p8 As PointF_        ' 台形の面重心                                                     [長]

        ' Uses the same prismoidal scheme as CalHHantiDash, but with the corners given directly in
        ' 3D: PB1–PB4 form the base and the top reduces to the edge PT1–PT2. Outputs stay zero
        ' when h or b is under 0.001.
        V = 0                     ' 台形の体積                                                       [体]
        G.X = 0.0          ' 台形の体積重心                                                   [長]
        G.Y = 0.0          ' 台形の体積重心                                                   [長]
        G.Z = 0.0          ' 台形の体積重心                                                   [長]


        If h < 0.001 Or b < 0.001 Then                              '長さ /幅が0のとき
            ' *************************
        Else
            ' *************************

            ' *************************
            p1 = PB1
            p3 = PB3
            p2 = PB2
            p4 = PB4

            ' The top is a line: PT1 and PT2 are each used twice, so its centre pgt is the
            ' midpoint of PT1 and PT2 and its area Sd is 0.
            p5 = PT1
            p6 = PT1
            p7 = PT2
            p8 = PT2
            ' ***** 計算用中心座標の算定  ******
            Dim p1m As PointF_            '中心座標 ( p1,p5 )                       [長]
            ' The middle section pairs PB1 and PB3 with PT1, and PB2 and PB4 with PT2. These
            ' midpoints lie inside the solid when PB1 and PB3 are on the PT1 side.
            p1m.X = (p1.X + p5.X) / 2.0
            p1m.Y = (p1.Y + p5.Y) / 2.0
            p1m.Z = (p1.Z + p5.Z) / 2.0
            Dim p2m As PointF_            '中心座標 ( p3,p6 )                       [長]
            p2m.X = (p3.X + p6.X) / 2.0
            p2m.Y = (p3.Y + p6.Y) / 2.0
            p2m.Z = (p3.Z + p6.Z) / 2.0
            Dim p3m As PointF_            '中心座標 ( p2,p7 )                       [長]
            p3m.X = (p2.X + p7.X) / 2.0
            p3m.Y = (p2.Y + p7.Y) / 2.0
            p3m.Z = (p2.Z + p7.Z) / 2.0
            Dim p4m As PointF_            '中心座標 ( p4,p8 )                       [長]
            p4m.X = (p4.X + p8.X) / 2.0
            p4m.Y = (p4.Y + p8.Y) / 2.0
            p4m.Z = (p4.Z + p8.Z) / 2.0
            Dim pgr As PointF_            '底辺中心座標 ( p1,p3,p2,p4 )                       [長]
            pgr.X = (p1.X + p3.X + p2.X + p4.X) / 4.0
            pgr.Y = (p1.Y + p3.Y + p2.Y + p4.Y) / 4.0
            pgr.Z = (p1.Z + p3.Z + p2.Z + p4.Z) / 4.0
            Dim pg2 As PointF_            '中間中心座標 ( p1m,p2m,p3m,p4m )                       [長]
            pg2.X = (p1m.X + p2m.X + p3m.X + p4m.X) / 4.0
            pg2.Y = (p1m.Y + p2m.Y + p3m.Y + p4m.Y) / 4.0
            pg2.Z = (p1m.Z + p2m.Z + p3m.Z + p4m.Z) / 4.0
            Dim pgt As PointF_            '天端中心座標 ( p5,p6,p7,p8 )                       [長]
            pgt.X = (p5.X + p6.X + p7.X + p8.X) / 4.0
            pgt.Y = (p5.Y + p6.Y + p7.Y + p8.Y) / 4.0
            pgt.Z = (p5.Z + p6.Z + p7.Z + p8.Z) / 4.0
            ' ***** 計算用長さ    ******
            Dim Sa As Double           '底面の断面積
            Dim Sm As Double           '中間の断面積
            Dim Sd As Double           '天端の断面積
            Dim a As Double            '底面の幅
            Dim a1 As Double           '天端の幅
            Dim c As Double            '中間の幅

            ' Widths are 3D distances: a runs from PB1 to PB2 and a1 from PT1 to PT2, and c is
            ' their mean.
            a = Math.Pow(Math.Pow(p1.X - p2.X, 2) + Math.Pow(p1.Y - p2.Y, 2) + Math.Pow(p1.Z - p2.Z, 2), 0.5)      'p1-p2 順序に従い4節点を与えること
            a1 = Math.Pow(Math.Pow(p5.X - p7.X, 2) + Math.Pow(p5.Y - p7.Y, 2) + Math.Pow(p5.Z - p7.Z, 2), 0.5)      'p5-p7 順序に従い節点を与えること
            c = a1 + (a - a1) / 2.0
            Dim d As Double            '底面の長さ
            d = b
            Dim e As Double            '中間の長さ
            Dim d0 As Double           '天端の長さ
            d0 = 0
            ' Depth again falls from b at the base to 0 at the top, so e = b/2.
            e = d0 + (d - d0) / 2.0

            ' ***** シンプソン法で体積算定 ******
            Sa = a * d
            Sm = c * e
            Sd = a1 * d0
            ' Example: |PB1–PB2| = 4, |PT1–PT2| = 2, b = 2, h = 3 give Sa = 8, Sm = 3, Sd = 0 and
            ' V = 10.
            V = h / 6.0 * (Sa + 4.0 * Sm + Sd)
            ' Unlike CalHHantiDash there is no early return: a volume under 1e-10 zeroes G, and
            ' the Marume.funMarume calls at the end still run.
            If Math.Abs(V) < 0.0000000001 Then      '体積=0のとき
                G.X = 0.0
                G.Y = 0.0
                G.Z = 0.0
            Else
                ' This is the weighted mean of the base, middle and top centres, with weights
                ' h/6·Sa/V, 4·h/6·Sm/V and h/6·Sd/V that sum to 1. In the example the base weight
                ' is 0.4 and the middle weight 0.6.
                G.X = h / 6.0 * (Sa * pgr.X + 4.0 * Sm * pg2.X + Sd * pgt.X) / V
                G.Y = h / 6.0 * (Sa * pgr.Y + 4.0 * Sm * pg2.Y + Sd * pgt.Y) / V
                G.Z = h / 6.0 * (Sa * pgr.Z + 4.0 * Sm * pg2.Z + Sd * pgt.Z) / V
            End If
            ' V and G are passed through Marume.funMarume(…, 0.001, 0) only after the centroid has
            ' been formed from the unprocessed V.
            V = Marume.funMarume(V, 0.001, 0)
            G.X = Marume.funMarume(G.X, 0.001, 0)
            G.Y = Marume.funMarume(G.Y, 0.001, 0)
            G.Z = Marume.funMarume(G.Z, 0.001, 0)

        End If

    End Sub
    ' *****************  ３角形の体積（軸Y=底辺/軸X=高さ)とその重心位置 *****************
    Public Sub CalVG_Kusabi(ByVal a1 As Double,
                            ByVal a As Double,
                            ByVal b As Double,
                            ByVal h As Double,
                            ByRef V As Double,
                            ByRef Zs As Double)
        ' ********* 【　入　力　】 **************************************************************
        ' a :    台形長辺底長さ a > 0.001                                           [在]
        ' a1:    台形短片底長さ a1 > 0.001                                          [在]
        ' b :    台形軸幅長さ                                                       [在]
        ' h :    高さ                                                               [在]

        ' ********* 【　出　力　】 **************************************************************
        ' V  :    体積                                                               [体]
        ' Zs :    重心                                                               [体]
        ' ****************************************************************************************************
        ' ***** 体積と重心を求める                                                                      ******
        ' ****************************************************************************************************
        V = 0.0
        ' Both outputs stay 0 only when a and a1 are both under 0.001; if just one length is
        ' small, the formulas still run.
        Zs = 0.0
        If a < 0.001 And a1 < 0.001 Then
            Exit Sub
        End If
        ' V = b·h/6·(2a + a1) and Zs = h/2·(a + a1)/(2a + a1). Example: a = 4, a1 = 2, b = 2, h =
        ' 2 give V = 4/6·10 ≈ 6.667 and Zs = 1·6/10 = 0.6. When a1 = a the ratio is 2/3, so Zs =
        ' h/3.
        V = b * h / 6.0 * (2.0 * a + a1)
        Zs = h / 2.0 * (a + a1) / (2.0 * a + a1)
    End Sub
    ' *************** 三次元（廊下直角軸）の反重心の体積を求める  SH ***************
    Public Sub CalSHanti(ByVal XH As PointF_,
                        ByVal YH As PointF_,
                       ByVal SH As PointF_,
                       ByVal b As Double,
                       ByVal h As Double,
                       ByRef V As Double,
                       ByRef G As PointF_,
                       Optional ByVal Z0 As Double = 0)
        ' ********* 【　入　力　】 **************************************************************
        ' XH :    三角形の節点ベクトル　　　　　　　　　　　　　　 [在]
        ' YH :    三角形の節点ベクトル
        ' SH :    三角形の節点ベクトル
        ' b:      底辺長さ 　　　　　　　　　　　                 　　　　　　　　　　[在]
        ' h:      断面幅 h>0.00001　　　　　　　　　                                 [在]
        ' Z0 :    基準面のOFFSET値　　省略可能　　省略時 :Z0 = 0　　　　　　　　　　　[在]

        ' ********* 【　出　力　】 **************************************************************
        ' V  :    体積 　　　　　　　　　                                            [在]
        ' G  :    重心位置                                                           [在]

        ' 使用関数
        ' CalHeron CalG_3kaku

        ' ****************************************************************************************************
        ' ***** ３角形の体積（軸Y=底辺/軸X=高さ)と重心を求める  ******
        ' ****************************************************************************************************

        V = 0                    ' 体積                                                             [体]
        ' All outputs start at zero and stay zero when h or b is under 0.001; beyond that test, b
        ' takes no part in the result.
        G.X = 0.0          ' 体積重心                                                         [長]
        G.Y = 0.0          ' 体積重心                                                         [長]
        G.Z = 0.0          ' 体積重心                                                         [長]


        If h < 0.001 Or b < 0.001 Then                 '長さ /幅が0のとき
            ' *************************
        Else
            ' *************************

            ' *************************
            ' ***** 計算用長さa,c    ******
            Dim a As Double            '三角柱の体積                                                 [体]
            Dim C1 As Double          '三角錐の体積                                                  [体]
            ' heron is the plan area of triangle XH, YH, SH as computed by CalHeron, which uses X
            ' and Y only.
            Dim heron As Double        'ヘロンの公式により3角形の面積算定　                           [面]
            ' *** ヘロンの公式 ***
            heron = CalHeron(XH, YH, SH)           ' ヘロンの公式により3角形の面積算定
            ' *** V1 ***
            a = heron * h
            ' The solid is a prism of volume a = area·h minus a pyramid of volume C1 = area·h/3 on
            ' the same triangle, so V ends up as two thirds of area·h.
            C1 = heron * h / 3
            Dim Xa As PointF_
            Xa = XH
            Dim Ya As PointF_
            Ya = YH
            Dim Xb As PointF_
            Xb = SH
            ' *** Gaを求めるにあたりCalG_3kakuを使い準備
            Dim PG As PointF_
            Dim StaInd As Integer              ' 面積を計算しない（-1）

            Dim Ap1 As PointF_
            Dim Ap2 As PointF_
            ' StaInd = −1 together with file number −1 makes CalG_3kaku return only the centroid,
            ' with no area and no logging. A variable is passed because that parameter is ByRef.
            StaInd = -1
            Call CalG_3kaku(Xa, Ya, Xb, PG, StaInd, -1)
            ' The prism's centroid is the triangle's centroid at mid-height, Z0 + h/2.
            Ap1.X = PG.X
            Ap1.Y = PG.Y
            Ap1.Z = Z0 + h / 2.0
            ' The pyramid's centroid lies a quarter of the way from its base centre toward its
            ' apex: (3·PG + SH)/4 in plan and Z0 + 3h/4 in height. This places the base at Z0 + h
            ' and the apex, SH, at Z0.
            Ap2.X = (3.0 * PG.X + 1.0 * SH.X) / 4.0
            Ap2.Y = (3.0 * PG.Y + 1.0 * SH.Y) / 4.0
            Ap2.Z = Z0 + (3.0 * h + 0.0) / 4.0

            ' Example: XH(0,0), YH(3,0), SH(0,3), h = 2, Z0 = 0 give area 4.5, a = 9, C1 = 3 and V
            ' = 6, with PG = (1,1), Ap1 = (1,1,1) and Ap2 = (0.75,1.5,1.5).
            V = a - C1

            ' A volume under 1e-10 in magnitude, as with a degenerate triangle, leaves G at the
            ' origin.
            If Math.Abs(V) < 0.0000000001 Then      '体積=0のとき
                G.X = 0.0
                G.Y = 0.0
                G.Z = 0.0
            Else
                ' Subtractive centroid; continuing the example, G = ((9 − 2.25)/6, (9 − 4.5)/6, (9
                ' − 4.5)/6) = (1.125, 0.75, 0.75).
                G.X = (Ap1.X * a - Ap2.X * C1) / V
                G.Y = (Ap1.Y * a - Ap2.Y * C1) / V
                G.Z = (Ap1.Z * a - Ap2.Z * C1) / V
            End If

            V = V
            G.X = G.X
            G.Y = G.Y
            G.Z = G.Z

        End If


    End Sub
    ' *******************  3角形の面積計算（ヘロンの公式）*******************
    Public Function CalHeron(ByVal PA As PointF_,
                              ByVal PB As PointF_,
                              ByVal PC As PointF_) As Double
        ' ********* 【　入　力　】 **************************************************************
        ' PA :   3角形の節点ベクトル                                                  [在]
        ' PB :   3角形の節点ベクトル                                                  [在]
        ' PC :   3角形の節点ベクトル                                                  [在]

        ' ********* 【　出　力　】 **************************************************************
        ' (戻り値):3角形の面積(ヘロンの公式）                                         [面]

        ' ****************************************************************************************************
        ' ***** 3角形の面積(ヘロンの公式）を求める                                                       ******
        ' ****************************************************************************************************
        Dim xAB As Double               '2点距離                          [長]
        Dim xBC As Double               '2点距離                          [長]
        Dim xCA As Double               '2点距離                          [長]
        ' Side lengths are measured in the XY plane; any Z of the points is ignored.
        xAB = Math.Pow((Math.Pow(PA.X - PB.X, 2) + Math.Pow(PA.Y - PB.Y, 2)), 0.5)
        xBC = Math.Pow((Math.Pow(PB.X - PC.X, 2) + Math.Pow(PB.Y - PC.Y, 2)), 0.5)
        xCA = Math.Pow((Math.Pow(PC.X - PA.X, 2) + Math.Pow(PC.Y - PA.Y, 2)), 0.5)

        Dim xs As Double               '3辺の和の1/2        　           [長]
        Dim xa As Double               '3角形の面積                          　           [面]
        ' Heron's formula from the semi-perimeter: PA(0,0), PB(3,0), PC(0,4) give sides 3, 5 and
        ' 4, xs = 6 and area √(6·3·1·2) = 6. For nearly collinear points, floating-point error can
        ' make the product slightly negative, and Math.Pow then returns NaN.
        xs = (xAB + xBC + xCA) / 2.0
        xa = Math.Pow((xs * (xs - xAB) * (xs - xBC) * (xs - xCA)), 0.5)
        ' ********************************
        Return xa                          'ヘロンの公式

    End Function

    ' *************  複数の重みを持つ場合の平均　*************
    ' G:算定したい値   (1/(If)*(1)+2/(If)*(x2)+3/(If)*(x3)+(3)*(x4))
    Public Function CalSH345(ByVal N As Double,
                                 ByVal G() As PointF_,
                                 ByVal V() As Double,
                                 ByRef pG As PointF_,
                                 Optional ByVal FNum As Integer = -1) As Double
        ' *********
        Dim Iv3 As Double
        Dim G3x As Double
        Dim G3y As Double
        Dim G3z As Double
        Dim i As Integer
        ' Computes the same weighted mean as CalHH345: Iv3 is the sum of the volumes V, and each
        ' coordinate of pG is Σ G(i)·V(i) / Iv3, or 0 when that sum is under 1e-10 in magnitude. G
        ' and V must hold at least N elements.
        Iv3 = 0
        G3x = 0.0
        G3y = 0.0
        G3z = 0.0
        For i = 0 To N - 1
            Iv3 = Iv3 + V(i)
        Next
        For i = 0 To N - 1
            G3x = G3x + G(i).X * V(i)
            G3y = G3y + G(i).Y * V(i)
            G3z = G3z + G(i).Z * V(i)
        Next
        If Math.Abs(Iv3) < 0.0000000001 Then                      '体積=0のとき
            G3x = 0.0
            G3y = 0.0
            G3z = 0.0
        Else
            ' Marume.funMarume is applied to the divided means, not to the sums.
            G3x = Marume.funMarume(G3x / Iv3, 0.001, 0)
            G3y = Marume.funMarume(G3y / Iv3, 0.001, 0)
            G3z = Marume.funMarume(G3z / Iv3, 0.001, 0)
        End If
        pG.X = G3x
        pG.Y = G3y
        pG.Z = G3z
        ' *********
        If FNum >= 0 Then

            ' The headers match CalHH345 for N = 3 and 4, but there is no separate N = 1 header
            ' here, so N = 1 writes GHH5.
            If N = 3 Then
                PrintLine(FNum, "$0  GHH3.pfm")
            ElseIf N = 4 Then
                PrintLine(FNum, "$0  GHH4.pfm")
            Else
                PrintLine(FNum, "$0  GHH5.pfm")
            End If
            For i = 0 To N - 1
                ' The labels follow CalHH345: weight at i, X at 10 + i, Y at 20 + i, Z at 30 + i,
                ' and totals at 05, 15, 25 and 35.
                PrintLine(FNum, Format(i, "00") + "  " + Format_DP(8, 3, V(i)))
                PrintLine(FNum, Format(10 + i, "00") + "  " + Format_DP(8, 3, G(i).X))
                PrintLine(FNum, Format(20 + i, "00") + "  " + Format_DP(8, 3, G(i).Y))
                PrintLine(FNum, Format(30 + i, "00") + "  " + Format_DP(8, 3, G(i).Z))
            Next
            PrintLine(FNum, "05  " + Format_DP(8, 3, Iv3))
            PrintLine(FNum, "15  " + Format_DP(8, 3, G3x))
            PrintLine(FNum, "25  " + Format_DP(8, 3, G3y))
            PrintLine(FNum, "35  " + Format_DP(8, 3, G3z))
        End If
        ' *********
        Return Iv3

    End Function


End Module
