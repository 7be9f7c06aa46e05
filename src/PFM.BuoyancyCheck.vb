' Computes two results for a report. Put_GCLimitCheck measures the plan distance between two
' points, compares it with the module-level GCLimit and returns a status code. Put_C adds up the
' buoyancy of the body, the footings, the haunches and, when FrmMain.MatFlg() is not -1, a mat
' layer. For each part it works out the volume, the weight (volume × Tan.SeaWater) and the X, Y
' and Z moments. It then divides the summed moments by the summed weight to find the centre and
' returns the totals through the ByRef C_. Both functions read shared globals such as Men, MenN,
' KF, KFH, Tan, Atu, KType and GCLimit, and write coded report lines only when FNumPdt is a
' positive file number.
Option Explicit On


Partial Module PFM


    '--------------------------------
    ' Name:Put_GCLimitCheck      e
    ' 機能:GCLimitCheckに
    '--------------------------------
    Public Function Put_GCLimitCheck(ByVal G_ As PointF_, ByVal C_ As PointF_, ByVal FNumPdt As Integer) As Integer


        '-------------------------------ｸ-
        '
        '---------------------------------
        Dim d As Double = funMarume(((G_.X - C_.X) ^ 2 + (G_.Y - C_.Y) ^ 2) ^ 0.5, 0.0001, 0)
        ' 0 is only a starting value, because every branch below assigns 1 or a value from -1 to
        ' -5 before it exits.
        Put_GCLimitCheck = 0   '0:まだ 


        ' Report lines are written only for a positive file number, so passing 0 runs the check
        ' without output. GCLimit is printed twice under code 04, once after the X pair and once
        ' after the Y pair.
        If FNumPdt > 0 Then
            PrintLine(FNumPdt, "$0  1行.pfm")
            PrintLine(FNumPdt, "$0  GCLimit.pfm")
            PrintLine(FNumPdt, "20  " + Format_DP(7, 4, d))
            PrintLine(FNumPdt, "00  " + Format_DP(6, 3, G_.X))
            PrintLine(FNumPdt, "01  " + Format_DP(6, 3, C_.X))
            PrintLine(FNumPdt, "04  " + Format_DP(6, 4, GCLimit))
            PrintLine(FNumPdt, "10  " + Format_DP(6, 3, G_.Y))
            PrintLine(FNumPdt, "11  " + Format_DP(6, 3, C_.Y))
            PrintLine(FNumPdt, "04  " + Format_DP(6, 4, GCLimit))

            ' This uses the same test as the return logic below, so the printed ≦/OK or ＞/OUT
            ' verdict always agrees with the returned code.
            If d <= GCLimit Then
                PrintLine(FNumPdt, "03  ≦")
                PrintLine(FNumPdt, "05  OK")
            Else
                PrintLine(FNumPdt, "03  ＞")
                PrintLine(FNumPdt, "05  OUT")
            End If
        End If

        ' The result is 1 when the rounded distance is within the limit. For example, G=(3,4) and
        ' C=(0,0) give d=5, so a GCLimit of 5 returns 1.
        If d <= GCLimit Then
            Put_GCLimitCheck = 1
            Exit Function
        Else
            ' When KType is 3 or more, the direction of the offset is not classified, and any
            ' out-of-limit case returns -5.
            If KType >= 3 Then
                Put_GCLimitCheck = -5
                Exit Function
            ElseIf Math.Abs(G_.X - C_.X) > GCLimit Then
                If G_.X - C_.X > 0 Then
                    Put_GCLimitCheck = -1
                Else
                    Put_GCLimitCheck = -2
                End If
                If Math.Abs(G_.Y - C_.Y) > GCLimit Then
                    Put_GCLimitCheck = -5
                End If
            ElseIf Math.Abs(G_.Y - C_.Y) > GCLimit Then
                If G_.Y - C_.Y > 0 Then
                    Put_GCLimitCheck = -3
                Else
                    Put_GCLimitCheck = -4
                End If
            Else
                ' The distance exceeds the limit but neither axis does on its own. For example,
                ' G=(3,4), C=(0,0) and a limit of 4.5 give d=5 while dx=3 and dy=4, so the result
                ' is -5.
                Put_GCLimitCheck = -5
            End If
            Exit Function

        End If
    End Function

    '--------------------------------
    ' Name:Put_C      e
    ' 機能:浮力･浮心中心
    '--------------------------------
    Public Function Put_C(ByVal K_ As Double, ByRef C_ As VGPara, ByVal FNumPdt As Integer)

        If FNumPdt > 0 Then
            PrintLine(FNumPdt, "$R  8")
            PrintLine(FNumPdt, "$0  1行.pfm")
            PrintLine(FNumPdt, "00   浮力･浮心")
            PrintLine(FNumPdt, "$0  1行.pfm")
            PrintLine(FNumPdt, "$H  G表H2D.pfm")
            PrintLine(FNumPdt, "$0  G表H2D.pfm")
        End If

        '-----------------------
        '外
        '------------------
        Dim V1, W1 As Double, i, j As Integer
        Dim A As Double, G, WG As PointF_, T As VGPara
        Dim Z2 As Double
        ' The Men entry with Type 0 and Zo 1 supplies the body area and centroid. If several
        ' entries match, the last one wins. If none match, A and G keep their default values, so
        ' the body adds no weight. G.Z is set to half of K_; for example, K_=2.5 gives G.Z=1.25.
        For i = 0 To MenN - 1

            If Men(i).Type = 0 And Men(i).Zo = 1 Then
                A = Men(i).SA
                G = Men(i).GA
                G.Z = funMarume(K_ * 0.5, 0.001, 0) 'K===RateKAP
            End If

        Next i


        '荷重
        V1 = funMarume(A * K_, 0.001, 0)
        ' Volume is area × K_ and weight is volume × Tan.SeaWater, each rounded to 0.001. For
        ' example, A=10 and K_=2.5 give V1=25, and a factor of 1.03 then gives W1=25.75.
        W1 = funMarume(V1 * Tan.SeaWater, 0.001, 0)

        '水圧による
        WG.X = funMarume(G.X * W1, 0.001, 0)
        ' Each moment is the centroid coordinate times the weight, so dividing the totals by the
        ' total weight at the end recovers the combined centre.
        WG.Y = funMarume(G.Y * W1, 0.001, 0)
        WG.Z = funMarume(G.Z * W1, 0.001, 0)
        If FNumPdt > 0 Then
            PrintLine(FNumPdt, "$R  3")
            PrintLine(FNumPdt, "$0  G表Body2.pfm")
            PrintLine(FNumPdt, "02  " + Format_DP(6, 3, G.X))
            PrintLine(FNumPdt, "03  " + Format_DP(12, 3, WG.X))

            PrintLine(FNumPdt, "$0  G表Body2.pfm")
            ' The ※ mark on the label when a mat is present ties in with the footnote printed
            ' after the table.
            If FrmMain.MatFlg() = -1 Then
                PrintLine(FNumPdt, "00  堤体部")
            Else
                PrintLine(FNumPdt, "00  ※堤体部")
            End If
            PrintLine(FNumPdt, "10  " + Format_DP(8, 3, A))
            PrintLine(FNumPdt, "11  × ")
            PrintLine(FNumPdt, "12  " + Format_DP(6, 3, K_))
            PrintLine(FNumPdt, "01  " + Format_DP(10, 3, V1))

            PrintLine(FNumPdt, "02  " + Format_DP(6, 3, G.Y))
            PrintLine(FNumPdt, "03  " + Format_DP(12, 3, WG.Y))

            PrintLine(FNumPdt, "$0  G表Body2.pfm")
            PrintLine(FNumPdt, "10  " + Format_DP(10, 3, V1))
            PrintLine(FNumPdt, "11  × ")
            PrintLine(FNumPdt, "12  " + Format_DP(5, 2, Tan.SeaWater))
            PrintLine(FNumPdt, "01  " + Format_DP(10, 3, W1))
            PrintLine(FNumPdt, "02  " + Format_DP(6, 3, G.Z))
            PrintLine(FNumPdt, "03  " + Format_DP(12, 3, WG.Z))
        End If

        ' T holds running totals of volume, weight and the three moments over every part added
        ' below, and it is the value finally handed back in C_.
        T.V += V1
        T.W += W1
        T.WG.X += WG.X
        T.WG.Y += WG.Y
        T.WG.Z += WG.Z


        '-----------------
        '       フーチング
        '--------------------
        For i = 0 To 1
            ' The on/off switch is read from KF(i), but the volume and centroid are read from KF
            ' at index Men(i).Zo.
            If KF(i).Sw = 1 Then
                V1 = KF(Men(i).Zo).V
                W1 = funMarume(V1 * Tan.SeaWater, 0.001, 0)
                G = KF(Men(i).Zo).G

                ' With a mat, Z is raised by the mat thickness, so all Z moments are taken from
                ' the mat's underside. This shift is undone on the final centre further down.
                If FrmMain.MatFlg() <> -1 Then
                    '摩擦増大マットあり 
                    G.Z = G.Z + Atu.Mat
                End If
                '浮力･浮心
                WG.X = funMarume(G.X * W1, 0.001, 0)
                WG.Y = funMarume(G.Y * W1, 0.001, 0)
                WG.Z = funMarume(G.Z * W1, 0.001, 0)
                If FNumPdt > 0 Then
                    PrintLine(FNumPdt, "$R  3")
                    PrintLine(FNumPdt, "$0  G表Body2.pfm")
                    PrintLine(FNumPdt, "02  " + Format_DP(6, 3, G.X))
                    PrintLine(FNumPdt, "03  " + Format_DP(12, 3, WG.X))


                    PrintLine(FNumPdt, "$0  G表Body2.pfm")
                    PrintLine(FNumPdt, "00  フーチング")
                    PrintLine(FNumPdt, "01  " + Format_DP(10, 3, V1))

                    PrintLine(FNumPdt, "02  " + Format_DP(6, 3, G.Y))
                    PrintLine(FNumPdt, "03  " + Format_DP(12, 3, WG.Y))

                    PrintLine(FNumPdt, "$0  G表Body2.pfm")
                    PrintLine(FNumPdt, "00  " + TitleUR(Men(i).Zo))
                    PrintLine(FNumPdt, "10  " + Format_DP(10, 3, V1))
                    PrintLine(FNumPdt, "11  × ")
                    PrintLine(FNumPdt, "12  " + Format_DP(5, 2, Tan.SeaWater))
                    PrintLine(FNumPdt, "01  " + Format_DP(10, 3, W1))
                    PrintLine(FNumPdt, "02  " + Format_DP(6, 3, G.Z))
                    PrintLine(FNumPdt, "03  " + Format_DP(12, 3, WG.Z))

                End If

                T.V += V1
                T.W += W1
                T.WG.X += WG.X
                T.WG.Y += WG.Y
                T.WG.Z += WG.Z

            End If
        Next i


        '-----------------
        '　 ハンチ部
        '--------------------
        For i = 0 To 1
            ' Haunches follow the footing steps, using KFH for the volume and centroid and the
            ' same KF(i).Sw switch.
            If KF(i).Sw = 1 Then
                V1 = KFH(Men(i).Zo).V
                W1 = funMarume(V1 * Tan.SeaWater, 0.001, 0)
                G = KFH(Men(i).Zo).G

                If FrmMain.MatFlg() <> -1 Then
                    '摩擦増大マットあり 
                    G.Z = G.Z + Atu.Mat
                End If
                '浮力･浮心
                WG.X = funMarume(G.X * W1, 0.001, 0)
                WG.Y = funMarume(G.Y * W1, 0.001, 0)
                WG.Z = funMarume(G.Z * W1, 0.001, 0)

                If FNumPdt > 0 Then
                    PrintLine(FNumPdt, "$R  3")
                    PrintLine(FNumPdt, "$0  G表Body2.pfm")
                    PrintLine(FNumPdt, "00  フーチング")
                    PrintLine(FNumPdt, "02  " + Format_DP(6, 3, G.X))
                    PrintLine(FNumPdt, "03  " + Format_DP(12, 3, WG.X))

                    PrintLine(FNumPdt, "$0  G表Body2.pfm")
                    PrintLine(FNumPdt, "00  ハンチ")
                    PrintLine(FNumPdt, "01  " + Format_DP(10, 3, V1))

                    PrintLine(FNumPdt, "02  " + Format_DP(6, 3, G.Y))
                    PrintLine(FNumPdt, "03  " + Format_DP(12, 3, WG.Y))

                    PrintLine(FNumPdt, "$0  G表Body2.pfm")
                    PrintLine(FNumPdt, "00  " + TitleUR(Men(i).Zo))
                    PrintLine(FNumPdt, "10  " + Format_DP(10, 3, V1))
                    PrintLine(FNumPdt, "11  × ")
                    PrintLine(FNumPdt, "12  " + Format_DP(5, 2, Tan.SeaWater))
                    PrintLine(FNumPdt, "01  " + Format_DP(10, 3, W1))
                    PrintLine(FNumPdt, "02  " + Format_DP(6, 3, G.Z))
                    PrintLine(FNumPdt, "03  " + Format_DP(12, 3, WG.Z))

                End If

                T.V += V1
                T.W += W1
                T.WG.X += WG.X
                T.WG.Y += WG.Y
                T.WG.Z += WG.Z

            End If
        Next i

        '-----------------------------
        'フーチング上面にあるマット　2008.12
        '----------------------------------
        If FrmMain.MatFlg() <> -1 Then

            For i = 0 To 1
                ' The mat area comes from the last Men entry with Type 2 and Zo equal to i. If no
                ' entry matches, A keeps whatever value it last held.
                If KF(i).Sw = 1 Then
                    For j = 0 To MenN - 1
                        If Men(j).Type = 2 AndAlso Men(j).Zo = i Then
                            A = Men(j).SA '底面での値
                        End If
                    Next j
                    ' The mat volume is area × Atu.Mat, with its centroid at the footing's X and Y
                    ' and at half the mat thickness in Z. For example, A=4 and Atu.Mat=0.5 give
                    ' V1=2 and G.Z=0.25.
                    V1 = funMarume(A * Atu.Mat, 0.001, 0)
                    W1 = funMarume(V1 * Tan.SeaWater, 0.001, 0)
                    G.X = KF(Men(i).Zo).G.X
                    G.Y = KF(Men(i).Zo).G.Y
                    G.Z = Atu.Mat / 2

                    '浮力･浮心
                    WG.X = funMarume(G.X * W1, 0.001, 0)
                    WG.Y = funMarume(G.Y * W1, 0.001, 0)
                    WG.Z = funMarume(G.Z * W1, 0.001, 0)


                    If FNumPdt > 0 Then
                        PrintLine(FNumPdt, "$R  3")
                        PrintLine(FNumPdt, "$0  G表Body2.pfm")
                        PrintLine(FNumPdt, "00  摩擦増大")
                        PrintLine(FNumPdt, "02  " + Format_DP(6, 3, G.X))
                        PrintLine(FNumPdt, "03  " + Format_DP(12, 3, WG.X))

                        PrintLine(FNumPdt, "$0  G表Body2.pfm")
                        PrintLine(FNumPdt, "00  ﾏｯﾄﾌｰﾁﾝｸﾞ")
                        PrintLine(FNumPdt, "01  " + Format_DP(10, 3, V1))

                        PrintLine(FNumPdt, "02  " + Format_DP(6, 3, G.Y))
                        PrintLine(FNumPdt, "03  " + Format_DP(12, 3, WG.Y))

                        PrintLine(FNumPdt, "$0  G表Body2.pfm")
                        PrintLine(FNumPdt, "00  " + TitleUR(Men(i).Zo) + "部")
                        PrintLine(FNumPdt, "10  " + Format_DP(10, 3, V1))
                        PrintLine(FNumPdt, "11  × ")
                        PrintLine(FNumPdt, "12  " + Format_DP(5, 2, Tan.SeaWater))
                        PrintLine(FNumPdt, "01  " + Format_DP(10, 3, W1))
                        PrintLine(FNumPdt, "02  " + Format_DP(6, 3, G.Z))
                        PrintLine(FNumPdt, "03  " + Format_DP(12, 3, WG.Z))

                    End If

                    T.V += V1
                    T.W += W1
                    T.WG.X += WG.X
                    T.WG.Y += WG.Y
                    T.WG.Z += WG.Z

                End If
            Next i

        End If

        '浮力･浮心
        V1 = T.V
        ' The sums in T now become the values printed in the totals row and used for the centre.
        W1 = T.W
        WG = T.WG


        If FNumPdt > 0 Then
            PrintLine(FNumPdt, "$R  3")
            PrintLine(FNumPdt, "$0  G表Body2.pfm")
            PrintLine(FNumPdt, "03  " + Format_DP(12, 3, WG.X))

            PrintLine(FNumPdt, "$0  G表Body2.pfm")
            PrintLine(FNumPdt, "00  合計")
            PrintLine(FNumPdt, "01  " + Format_DP(10, 3, V1))
            PrintLine(FNumPdt, "03  " + Format_DP(12, 3, WG.Y))

            PrintLine(FNumPdt, "$0  G表Body2.pfm")
            PrintLine(FNumPdt, "01  " + Format_DP(10, 3, W1))
            PrintLine(FNumPdt, "03  " + Format_DP(12, 3, WG.Z))
        End If

        ' The guard skips the division when the total weight is zero or close to it. In that case
        ' G keeps the centroid of the last part processed, and Z2 stays 0.
        If W1 > 0.000001 Then
            G.X = funMarume(WG.X / W1, 0.001, 0)
            G.Y = funMarume(WG.Y / W1, 0.001, 0)
            Z2 = funMarume(WG.Z / W1, 0.001, 0)
            ' With a mat, the earlier shift is removed from the Z centre. For example, WG.Z=30 and
            ' W1=25 give Z2=1.2, and with Atu.Mat=0.5 G.Z becomes 0.7.
            If FrmMain.MatFlg() = -1 Then
                G.Z = Z2
            Else
                G.Z = Z2 - Atu.Mat
            End If

        End If

        If FNumPdt > 0 Then
            ' This "$H" line pairs with the "$H G表H2D.pfm" line written at the start of the table.
            PrintLine(FNumPdt, "$H")
        End If


        If FNumPdt > 0 AndAlso FrmMain.MatFlg() <> -1 Then
            PrintLine(FNumPdt, "$R  1")
            PrintLine(FNumPdt, "$0  1行.pfm")
            PrintLine(FNumPdt, "00   ※堤体部は堤体部の摩擦増大マットを含みます")


        End If


        '地層情報のみの計算 
        If FNumPdt > 0 Then
            ' The no-mat summary prints G.Z directly. The mat summary prints the shifted Z2, the
            ' mat thickness and the corrected G.Z under codes 31, 40 and 41.
            If FrmMain.MatFlg() = -1 Then
                'マット前 
                PrintLine(FNumPdt, "$R  6")
                PrintLine(FNumPdt, "$0  1行.pfm")
                PrintLine(FNumPdt, "$0  CMatome.pfm")
                PrintLine(FNumPdt, "01  " + Format_DP(10, 3, W1))
                PrintLine(FNumPdt, "10  " + Format_DP(12, 3, WG.X))
                PrintLine(FNumPdt, "11  " + Format_DP(6, 3, G.X))
                PrintLine(FNumPdt, "20  " + Format_DP(12, 3, WG.Y))
                PrintLine(FNumPdt, "21  " + Format_DP(6, 3, G.Y))

                '浮力･浮心
                PrintLine(FNumPdt, "30  " + Format_DP(12, 3, WG.Z))
                PrintLine(FNumPdt, "31  " + Format_DP(6, 3, G.Z))

            Else
                'マット後 
                PrintLine(FNumPdt, "$R  8")
                PrintLine(FNumPdt, "$0  1行.pfm")
                PrintLine(FNumPdt, "$0  CMatomeMat.pfm")
                PrintLine(FNumPdt, "01  " + Format_DP(10, 3, W1))
                PrintLine(FNumPdt, "10  " + Format_DP(12, 3, WG.X))
                PrintLine(FNumPdt, "11  " + Format_DP(6, 3, G.X))
                PrintLine(FNumPdt, "20  " + Format_DP(12, 3, WG.Y))
                PrintLine(FNumPdt, "21  " + Format_DP(6, 3, G.Y))

                '浮力･浮心
                PrintLine(FNumPdt, "30  " + Format_DP(12, 3, WG.Z))
                PrintLine(FNumPdt, "31  " + Format_DP(6, 3, Z2))

                PrintLine(FNumPdt, "40  " + Format_DP(6, 3, Atu.Mat))
                PrintLine(FNumPdt, "41  " + Format_DP(6, 3, G.Z))


            End If

        End If


        ' C_ receives the totals together with the computed centre. The function returns 0 on
        ' every path, so callers cannot detect the zero-weight case from the return value.
        T.G = G
        C_ = T
        Put_C = 0
    End Function


End Module
