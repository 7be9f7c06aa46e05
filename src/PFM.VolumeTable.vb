' Computes the volume, centroid and first moment of each concrete part of the structure and
' optionally writes them as template-driven rows of the G表 table. It walks the shared Men array
' several times, once per part kind: top slab, 遊水部, walls in sorted order, vertical, horizontal
' and junction haunches, base slab and its haunch, then slit openings and slit partitions. Each
' pass either takes values already stored on a Men entry or derives them from dimensions held in
' Atu, frmMain and the slit records, then copies the results into module-level result records such
' as KT, YT, KK, KF and KSlit. Several passes also write their derived values back onto Men, so
' Men must be filled before the call.
Partial Module PFM
    ''' <summary>
    ''' Output is optional: with FNumPdt 0 or less every PrintLine is skipped, but every result
    ''' record and Men write-back is still done, so the same call also works as a pure calculation
    ''' step.
    ''' </summary>
    Function Put_VGHyou_All_N(ByVal FNumPdt As Integer)
        '--------------------------------------------------------------------------------
        '   体積・図心表（G表）の計算と出力
        '
        '	Argument:	FNumPdt:		出力ファイル番号（0 以下は出力しない）
        '
        '   '15/06/03 H2現場打ちカルバート対応
        '--------------------------------------------------------------------------------
        Dim i As Integer, j As Integer
        Dim SA As Double, ZZ As Double, VA As Double
        ' GA and VGA are scratch values reused by every section; GA holds a centroid (X, Y, Z) and
        ' VGA holds volume times each centroid coordinate, i.e. the first moment that is later
        ' summed.
        Dim GA As PointF_, VGA As PointF_
        Dim gx As Double, gy As Double, gz As Double
        Dim KNo As Integer

        ' The two tables give the row letter and column digit of a compartment name, so an index
        ' of 2 and 2 yields "C3"; both have 8 entries, so indices 0 to 7 are the valid range.
        Dim text_x_name_tbl(7) As String
        Dim text_y_name_tbl(7) As String
        Dim text_name As String

        '--------------------------------------------------------------------------------
        '   前処理Ⅰ
        '--------------------------------------------------------------------------------
        Dim Tei As Double

        text_x_name_tbl(0) = "A"
        text_x_name_tbl(1) = "B"
        text_x_name_tbl(2) = "C"
        text_x_name_tbl(3) = "D"
        text_x_name_tbl(4) = "E"
        text_x_name_tbl(5) = "F"
        text_x_name_tbl(6) = "G"
        text_x_name_tbl(7) = "H"

        text_y_name_tbl(0) = "1"
        text_y_name_tbl(1) = "2"
        text_y_name_tbl(2) = "3"
        text_y_name_tbl(3) = "4"
        text_y_name_tbl(4) = "5"
        text_y_name_tbl(5) = "6"
        text_y_name_tbl(6) = "7"
        text_y_name_tbl(7) = "8"


        ' Tei is the base elevation that the horizontal and junction haunch centroids are measured
        ' up from.
        Tei = Atu.Tei

        ' The three header lines open the table before any element rows; each element below then
        ' starts with "$R  3" followed by three "$0" blocks carrying the X, Y and Z rows.
        If FNumPdt > 0 Then
            PrintLine(FNumPdt, "$R  8")
            PrintLine(FNumPdt, "$H  G表H2.pfm")
            PrintLine(FNumPdt, "$0  G表H2.pfm")
        End If

        '----------------------------------------------------------------------------------------
        '●前処理Ⅱ
        '----------------------------------------------------------------------------------------

        '-----------------------------------
        '    上床版
        '-----------------------------------
        For i = 0 To MenN - 1
            ' Only Men entries with Type 0 and Zo 1 are treated here; values come straight from
            ' Men with no calculation, and if several entries match, the last one processed is
            ' what KT keeps.
            If Men(i).Type = 0 And Men(i).Zo = 1 Then
                SA = Men(i).SA
                ZZ = Men(i).ZZ
                VA = Men(i).VA
                GA = Men(i).GA
                VGA = Men(i).VGA
                If FNumPdt > 0 Then
                    PrintLine(FNumPdt, "$R  3")
                    ' For Ktype 1 or 2 the formula row shows length × width × ZZ; for other types
                    ' it shows the stored area SA × ZZ. In both forms the "02" rows carry a
                    ' centroid coordinate, "03" the matching moment and "01" the volume.
                    If frmMain.GetKtype() <= 2 Then
                        PrintLine(FNumPdt, "$0  G表Body2.pfm")
                        PrintLine(FNumPdt, "02  " + Format_DP(6, 3, GA.X))
                        PrintLine(FNumPdt, "03  " + Format_DP(12, 3, VGA.X))
                        PrintLine(FNumPdt, "$0  G表Body2.pfm")
                        PrintLine(FNumPdt, "00  堤体部")
                        PrintLine(FNumPdt, "10  " + Format_DP(6, 3, Men(i).L12))
                        PrintLine(FNumPdt, "11  × ")
                        PrintLine(FNumPdt, "12  " + Format_DP(6, 3, Men(i).L13))
                        PrintLine(FNumPdt, "13  × ")
                        PrintLine(FNumPdt, "14  " + Format_DP(6, 3, ZZ))
                        PrintLine(FNumPdt, "01  " + Format_DP(10, 3, VA))
                        PrintLine(FNumPdt, "02  " + Format_DP(6, 3, GA.Y))
                        PrintLine(FNumPdt, "03  " + Format_DP(12, 3, VGA.Y))
                        PrintLine(FNumPdt, "$0  G表Body2.pfm /F")
                        PrintLine(FNumPdt, "02  " + Format_DP(6, 3, GA.Z))
                        PrintLine(FNumPdt, "03  " + Format_DP(12, 3, VGA.Z))
                    Else
                        PrintLine(FNumPdt, "$0  G表Body2.pfm")
                        PrintLine(FNumPdt, "02  " + Format_DP(6, 3, GA.X))
                        PrintLine(FNumPdt, "03  " + Format_DP(12, 3, VGA.X))
                        PrintLine(FNumPdt, "$0  G表Body2.pfm")
                        PrintLine(FNumPdt, "00  堤体部")
                        PrintLine(FNumPdt, "10  " + Format_DP(8, 3, SA))
                        PrintLine(FNumPdt, "11  × ")
                        PrintLine(FNumPdt, "12  " + Format_DP(6, 3, ZZ))
                        PrintLine(FNumPdt, "01  " + Format_DP(10, 3, VA))
                        PrintLine(FNumPdt, "02  " + Format_DP(6, 3, GA.Y))
                        PrintLine(FNumPdt, "03  " + Format_DP(12, 3, VGA.Y))
                        PrintLine(FNumPdt, "$0  G表Body2.pfm /F")
                        PrintLine(FNumPdt, "02  " + Format_DP(6, 3, GA.Z))
                        PrintLine(FNumPdt, "03  " + Format_DP(12, 3, VGA.Z))
                    End If
                End If
                ' Sw = 1 flags the record as filled; G, V and VG are copied from the scratch
                ' values that were just printed.
                KT.Sw = 1
                KT.G = GA
                KT.V = VA
                KT.VG = VGA
            End If
        Next i

        '------------------------------
        '   遊水部
        '------------------------------
        '
        For i = 0 To MenN - 1
            ' Same pattern as the top slab pass but for Type 0 with Zo 2, storing into YT; the
            ' Ktype test here is "= 1" only, so Ktype 2 takes the SA × ZZ form.
            If Men(i).Type = 0 And Men(i).Zo = 2 Then
                SA = Men(i).SA
                ZZ = Men(i).ZZ
                VA = Men(i).VA
                GA = Men(i).GA
                VGA = Men(i).VGA
                If FNumPdt > 0 Then
                    PrintLine(FNumPdt, "$R  3")
                    If frmMain.GetKtype() = 1 Then
                        PrintLine(FNumPdt, "$0  G表Body2.pfm")
                        PrintLine(FNumPdt, "02  " + Format_DP(6, 3, GA.X))
                        PrintLine(FNumPdt, "03  " + Format_DP(12, 3, VGA.X))
                        PrintLine(FNumPdt, "$0  G表Body2.pfm")
                        PrintLine(FNumPdt, "00  遊水部")
                        PrintLine(FNumPdt, "10  " + Format_DP(6, 3, Men(i).L12))
                        PrintLine(FNumPdt, "11  × ")
                        PrintLine(FNumPdt, "12  " + Format_DP(6, 3, Men(i).L13))
                        PrintLine(FNumPdt, "13  × ")
                        PrintLine(FNumPdt, "14  " + Format_DP(6, 3, ZZ))
                        PrintLine(FNumPdt, "01  " + Format_DP(10, 3, VA))
                        PrintLine(FNumPdt, "02  " + Format_DP(6, 3, GA.Y))
                        PrintLine(FNumPdt, "03  " + Format_DP(12, 3, VGA.Y))
                        PrintLine(FNumPdt, "$0  G表Body2.pfm /F")
                        ' The label printed on the Z row depends only on comparing YTakasa with
                        ' KTakasa; the numbers written are the same either way.
                        If YTakasa > KTakasa Then
                            PrintLine(FNumPdt, "00  凸部分")
                        Else
                            PrintLine(FNumPdt, "00  凹部分")
                        End If
                        PrintLine(FNumPdt, "02  " + Format_DP(6, 3, GA.Z))
                        PrintLine(FNumPdt, "03  " + Format_DP(12, 3, VGA.Z))
                    Else
                        PrintLine(FNumPdt, "$0  G表Body2.pfm")
                        PrintLine(FNumPdt, "02  " + Format_DP(6, 3, GA.X))
                        PrintLine(FNumPdt, "03  " + Format_DP(12, 3, VGA.X))
                        PrintLine(FNumPdt, "$0  G表Body2.pfm")
                        PrintLine(FNumPdt, "00  遊水部")
                        PrintLine(FNumPdt, "10  " + Format_DP(8, 3, SA))
                        PrintLine(FNumPdt, "11  × ")
                        PrintLine(FNumPdt, "12  " + Format_DP(6, 3, ZZ))
                        PrintLine(FNumPdt, "01  " + Format_DP(10, 3, VA))
                        PrintLine(FNumPdt, "02  " + Format_DP(6, 3, GA.Y))
                        PrintLine(FNumPdt, "03  " + Format_DP(12, 3, VGA.Y))
                        PrintLine(FNumPdt, "$0  G表Body2.pfm /F")
                        If YTakasa > KTakasa Then
                            PrintLine(FNumPdt, "00  凸部分")
                        Else
                            PrintLine(FNumPdt, "00  凹部分")
                        End If
                        PrintLine(FNumPdt, "02  " + Format_DP(6, 3, GA.Z))
                        PrintLine(FNumPdt, "03  " + Format_DP(12, 3, VGA.Z))
                    End If
                End If
                ' As with KT, a later matching entry overwrites YT, so only one Type 0 / Zo 2
                ' entry is expected.
                YT.Sw = 1
                YT.G = GA
                YT.V = VA
                YT.VG = VGA
            End If
        Next i

        '-----------------------------------
        '    前壁 And 後壁（床版を除く）
        '-----------------------------------
        Dim MenSort(74) As Integer, KakSort(74) As Integer
        ' Builds a sort key for each Type 1 entry: row index times 10 plus column, e.g. RNumA 3,
        ' VNo 0, HNo 2 gives (3 - 0 - 1) * 10 + 2 = 22; the factor 10 keeps ordering correct only
        ' while HNo stays below 10.
        For i = 0 To MenN - 1
            If Men(i).Type = 1 Then
                MenSort(i) = i
                ' The MenSort and KakSort arrays hold 75 entries, so MenN must not exceed 75.
                KakSort(i) = (RNumA - Men(i).VNo - 1) * 10 + Men(i).HNo
            End If
        Next i

        ' A plain exchange sort by ascending key; MenSort is swapped together with KakSort so it
        ' ends up listing Men indices in compartment-name order, which fixes the row order of all
        ' four wall and haunch passes below.
        For i = 0 To MenN - 1 - 1
            For j = i + 1 To MenN - 1
                If KakSort(i) > KakSort(j) Then
                    Swap(MenSort(i), MenSort(j))
                    Swap(KakSort(i), KakSort(j))
                End If
            Next j
        Next i

        ' Walks Men in the sorted order; the Type 1 test is repeated through MenSort because the
        ' sorted list also covers entries that were never given a key.
        For i = 0 To MenN - 1
            If Men(MenSort(i)).Type = 1 Then
                SA = Men(MenSort(i)).SA
                ZZ = Men(MenSort(i)).ZZ
                VA = Men(MenSort(i)).VA
                GA = Men(MenSort(i)).GA
                VGA = Men(MenSort(i)).VGA
                ' The compartment name is rebuilt from the same row and column numbers as the sort
                ' key, so key 22 prints as "C3"; RNumA - VNo - 1 and HNo must both fall in 0 to 7.
                text_name = text_x_name_tbl(RNumA - Men(MenSort(i)).VNo - 1) & text_y_name_tbl(Men(MenSort(i)).HNo)
                If Men(MenSort(i)).Type = 4 Then
                    If Men(MenSort(i)).ZoAA <> 1 Then
                        text_name = "A" & text_y_name_tbl(Men(MenSort(i)).HNo)
                    Else
                        text_name = "A" & text_y_name_tbl(Men(MenSort(i)).HNo) + "'"
                    End If
                End If
                If FNumPdt > 0 Then
                    PrintLine(FNumPdt, "$R  3")
                    ' Zo 0 prints the formula as length × width × ZZ from L12 and L13; otherwise
                    ' it prints the stored area SA × ZZ. The first factor is printed with its sign
                    ' flipped, while VA itself is printed as stored in Men.
                    If Men(MenSort(i)).Zo = 0 Then
                        PrintLine(FNumPdt, "$0  G表Body2.pfm")
                        PrintLine(FNumPdt, "02  " + Format_DP(6, 3, GA.X))
                        PrintLine(FNumPdt, "03  " + Format_DP(12, 3, VGA.X))
                        PrintLine(FNumPdt, "$0  G表Body2.pfm")
                        PrintLine(FNumPdt, "00  隔室" + text_name)
                        PrintLine(FNumPdt, "10  " + Format_DP(7, 3, -Men(MenSort(i)).L12))
                        PrintLine(FNumPdt, "11  ×")
                        PrintLine(FNumPdt, "12  " + Format_DP(6, 3, Men(MenSort(i)).L13))
                        PrintLine(FNumPdt, "13  ×")
                        PrintLine(FNumPdt, "14  " + Format_DP(6, 3, ZZ))
                        PrintLine(FNumPdt, "01  " + Format_DP(10, 3, VA))
                        PrintLine(FNumPdt, "02  " + Format_DP(6, 3, GA.Y))
                        PrintLine(FNumPdt, "03  " + Format_DP(12, 3, VGA.Y))
                        PrintLine(FNumPdt, "$0  G表Body2.pfm /F")
                        PrintLine(FNumPdt, "02  " + Format_DP(6, 3, GA.Z))
                        PrintLine(FNumPdt, "03  " + Format_DP(12, 3, VGA.Z))
                    Else
                        PrintLine(FNumPdt, "$0  G表Body2.pfm")
                        PrintLine(FNumPdt, "02  " + Format_DP(6, 3, GA.X))
                        PrintLine(FNumPdt, "03  " + Format_DP(12, 3, VGA.X))
                        PrintLine(FNumPdt, "$0  G表Body2.pfm")
                        PrintLine(FNumPdt, "00  隔室" + text_name)
                        PrintLine(FNumPdt, "10  " + Format_DP(7, 3, -SA))
                        PrintLine(FNumPdt, "11  ×")
                        PrintLine(FNumPdt, "12  " + Format_DP(6, 3, ZZ))
                        PrintLine(FNumPdt, "01  " + Format_DP(10, 3, VA))
                        PrintLine(FNumPdt, "02  " + Format_DP(6, 3, GA.Y))
                        PrintLine(FNumPdt, "03  " + Format_DP(12, 3, VGA.Y))
                        PrintLine(FNumPdt, "$0  G表Body2.pfm /F")
                        PrintLine(FNumPdt, "02  " + Format_DP(6, 3, GA.Z))
                        PrintLine(FNumPdt, "03  " + Format_DP(12, 3, VGA.Z))
                    End If
                End If
                ' KNo on a Men entry is 1-based: result slot KNo - 1 in column 0 receives the
                ' values, so a KNo of 0 would index -1.
                KK(Men(MenSort(i)).KNo - 1, 0).Sw = 1
                KK(Men(MenSort(i)).KNo - 1, 0).G = GA
                KK(Men(MenSort(i)).KNo - 1, 0).V = VA
                KK(Men(MenSort(i)).KNo - 1, 0).VG = VGA
            End If
        Next i

        '----------------------
        '    鉛直出隅部
        '----------------------
        For i = 0 To MenN - 1
            ' Second pass in the same sorted order, using the vertical haunch fields SVH, VVH, GVH
            ' and VGVH already stored on Men; nothing is recomputed, only printed and copied into
            ' KVH.
            If Men(MenSort(i)).Type = 1 Then
                SA = Men(MenSort(i)).SVH
                ZZ = Men(MenSort(i)).ZZ
                VA = Men(MenSort(i)).VVH
                GA = Men(MenSort(i)).GVH
                VGA = Men(MenSort(i)).VGVH
                text_name = text_x_name_tbl(RNumA - Men(MenSort(i)).VNo - 1) & text_y_name_tbl(Men(MenSort(i)).HNo)
                If Men(MenSort(i)).Type = 4 Then
                    If Men(MenSort(i)).ZoAA <> 1 Then
                        text_name = "A" & text_y_name_tbl(Men(MenSort(i)).HNo)
                    Else
                        text_name = "A" & text_y_name_tbl(Men(MenSort(i)).HNo) + "'"
                    End If
                End If
                If FNumPdt > 0 Then
                    PrintLine(FNumPdt, "$R  3")
                    If Men(MenSort(i)).Zo = 0 Then
                        ' For Zo 0 the printed formula is 0.5 × Hanti × Hanti × ZZ × 4 using
                        ' Atu.Hanti for both legs, but the volume shown is the stored VVH, so the
                        ' printed factors and VA come from different sources.
                        gx = Atu.Hanti
                        gy = Atu.Hanti
                        PrintLine(FNumPdt, "$0  G表Body2.pfm")
                        PrintLine(FNumPdt, "00  鉛直")
                        PrintLine(FNumPdt, "02  " + Format_DP(6, 3, GA.X))
                        PrintLine(FNumPdt, "03  " + Format_DP(12, 3, VGA.X))
                        PrintLine(FNumPdt, "$0  G表Body2.pfm")
                        PrintLine(FNumPdt, "00  ハンチ" + text_name)
                        PrintLine(FNumPdt, "10  0.5× ")
                        PrintLine(FNumPdt, "11  " + Format_DP(5, 3, gx))
                        PrintLine(FNumPdt, "12  × ")
                        PrintLine(FNumPdt, "13  " + Format_DP(5, 3, gy))
                        PrintLine(FNumPdt, "14  ×")
                        PrintLine(FNumPdt, "15  " + Format_DP(6, 3, ZZ))
                        PrintLine(FNumPdt, "16  × 4")
                        PrintLine(FNumPdt, "01  " + Format_DP(10, 3, VA))
                        PrintLine(FNumPdt, "02  " + Format_DP(6, 3, GA.Y))
                        PrintLine(FNumPdt, "03  " + Format_DP(12, 3, VGA.Y))
                        PrintLine(FNumPdt, "$0  G表Body2.pfm /F")
                        PrintLine(FNumPdt, "02  " + Format_DP(6, 3, GA.Z))
                        PrintLine(FNumPdt, "03  " + Format_DP(12, 3, VGA.Z))
                    Else
                        PrintLine(FNumPdt, "$0  G表Body2.pfm")
                        PrintLine(FNumPdt, "00  鉛直")
                        PrintLine(FNumPdt, "02  " + Format_DP(6, 3, GA.X))
                        PrintLine(FNumPdt, "03  " + Format_DP(12, 3, VGA.X))
                        PrintLine(FNumPdt, "$0  G表Body2.pfm")
                        PrintLine(FNumPdt, "00  ハンチ" + text_name)
                        ' Non-Zo-0 entries print the stored haunch area SVH with four decimals
                        ' instead of the triangular formula.
                        PrintLine(FNumPdt, "10  " + Format_DP(5, 4, SA))
                        PrintLine(FNumPdt, "11  ×")
                        PrintLine(FNumPdt, "12  " + Format_DP(6, 3, ZZ))
                        PrintLine(FNumPdt, "01  " + Format_DP(10, 3, VA))
                        PrintLine(FNumPdt, "02  " + Format_DP(6, 3, GA.Y))
                        PrintLine(FNumPdt, "03  " + Format_DP(12, 3, VGA.Y))
                        PrintLine(FNumPdt, "$0  G表Body2.pfm /F")
                        PrintLine(FNumPdt, "02  " + Format_DP(6, 3, GA.Z))
                        PrintLine(FNumPdt, "03  " + Format_DP(12, 3, VGA.Z))
                    End If
                End If
                KVH(Men(MenSort(i)).KNo - 1, 0).Sw = 1
                KVH(Men(MenSort(i)).KNo - 1, 0).G = GA
                KVH(Men(MenSort(i)).KNo - 1, 0).V = VA
                KVH(Men(MenSort(i)).KNo - 1, 0).VG = VGA
            End If
        Next i

        '--------------------------------
        '   水平出隅部
        '--------------------------------
        For i = 0 To MenN - 1
            ' Third sorted pass for horizontal haunches; unlike the vertical pass, Zo 0 entries
            ' are computed here rather than read.
            If Men(MenSort(i)).Type = 1 Then
                If FNumPdt > 0 Then
                    PrintLine(FNumPdt, "$R  3")
                End If
                text_name = text_x_name_tbl(RNumA - Men(MenSort(i)).VNo - 1) & text_y_name_tbl(Men(MenSort(i)).HNo)
                If Men(MenSort(i)).Type = 4 Then
                    If Men(MenSort(i)).ZoAA <> 1 Then
                        text_name = "A" & text_y_name_tbl(Men(MenSort(i)).HNo)
                    Else
                        text_name = "A" & text_y_name_tbl(Men(MenSort(i)).HNo) + "'"
                    End If
                End If
                ' For Zo 0 the haunch is a right triangle with both legs equal to Atu.Hanti,
                ' running round the compartment; X and Y reuse the compartment's own centroid.
                If Men(MenSort(i)).Zo = 0 Then
                    gx = Atu.Hanti
                    gy = Atu.Hanti
                    GA.X = Men(MenSort(i)).GA.X
                    GA.Y = Men(MenSort(i)).GA.Y
                    ' A triangle's centroid sits one third of its height from the base, so Hanti
                    ' 0.3 gives Z = Tei + 0.1.
                    GA.Z = funMarume(Tei + (gy / 3), 0.001, 0)
                    ' ZZ is the perimeter of the rectangle spanned by SH(0), SH(1) and SH(2): side
                    ' lengths 3 and 2 give 2 × 3 + 2 × 2 = 10.
                    ZZ = ((System.Math.Abs(Men(MenSort(i)).SH(1).X - Men(MenSort(i)).SH(0).X)) * 2) + ((System.Math.Abs(Men(MenSort(i)).SH(2).Y - Men(MenSort(i)).SH(0).Y)) * 2)
                    ZZ = funMarume(ZZ, 0.001, 0)
                    ' Triangle area times perimeter: Hanti 0.3 and ZZ 10 give 0.5 × 0.3 × 0.3 × 10
                    ' = 0.45.
                    VA = 0.5 * gx * gy * ZZ
                    VA = funMarume(VA, 0.001, 0)
                    ' Moments use the processed VA, so VGA.X is 0.45 × GA.X for the example above.
                    VGA.X = funMarume(VA * GA.X, 0.001, 0)
                    VGA.Y = funMarume(VA * GA.Y, 0.001, 0)
                    VGA.Z = funMarume(VA * GA.Z, 0.001, 0)
                    If FNumPdt > 0 Then
                        PrintLine(FNumPdt, "$0  G表Body2.pfm")
                        PrintLine(FNumPdt, "00  水平")
                        PrintLine(FNumPdt, "02  " + Format_DP(6, 3, GA.X))
                        PrintLine(FNumPdt, "03  " + Format_DP(12, 3, VGA.X))
                        PrintLine(FNumPdt, "$0  G表Body2.pfm")
                        PrintLine(FNumPdt, "00  ハンチ" + text_name)
                        PrintLine(FNumPdt, "10  0.5× ")
                        PrintLine(FNumPdt, "11  " + Format_DP(5, 3, gx))
                        PrintLine(FNumPdt, "12  × ")
                        PrintLine(FNumPdt, "13  " + Format_DP(5, 3, gy))
                        PrintLine(FNumPdt, "14  ×")
                        PrintLine(FNumPdt, "15  " + Format_DP(7, 3, ZZ))
                        PrintLine(FNumPdt, "01  " + Format_DP(10, 3, VA))
                        PrintLine(FNumPdt, "02  " + Format_DP(6, 3, GA.Y))
                        PrintLine(FNumPdt, "03  " + Format_DP(12, 3, VGA.Y))
                        PrintLine(FNumPdt, "$0  G表Body2.pfm /F")
                        PrintLine(FNumPdt, "02  " + Format_DP(6, 3, GA.Z))
                        PrintLine(FNumPdt, "03  " + Format_DP(12, 3, VGA.Z))
                    End If
                Else
                    ' Other entries take centroid and volume from GHH and VHH already on Men and
                    ' only rebuild the moments, so GHH must be set before the call.
                    GA = Men(MenSort(i)).GHH
                    VA = Men(MenSort(i)).VHH
                    VGA.X = funMarume(VA * GA.X, 0.001, 0)
                    VGA.Y = funMarume(VA * GA.Y, 0.001, 0)
                    VGA.Z = funMarume(VA * GA.Z, 0.001, 0)
                    If FNumPdt > 0 Then
                        PrintLine(FNumPdt, "$0  G表Body2.pfm")
                        PrintLine(FNumPdt, "00  水平")
                        PrintLine(FNumPdt, "02  " + Format_DP(6, 3, GA.X))
                        PrintLine(FNumPdt, "03  " + Format_DP(12, 3, VGA.X))
                        PrintLine(FNumPdt, "$0  G表Body2.pfm")
                        PrintLine(FNumPdt, "00  ハンチ" + text_name)
                        PrintLine(FNumPdt, "01  " + Format_DP(10, 3, VA))
                        PrintLine(FNumPdt, "02  " + Format_DP(6, 3, GA.Y))
                        PrintLine(FNumPdt, "03  " + Format_DP(12, 3, VGA.Y))
                        PrintLine(FNumPdt, "$0  G表Body2.pfm /F")
                        PrintLine(FNumPdt, "02  " + Format_DP(6, 3, GA.Z))
                        PrintLine(FNumPdt, "03  " + Format_DP(12, 3, VGA.Z))
                    End If
                End If
                ' Writing back to Men means a later call or later code reads the Zo 0 values
                ' derived above instead of whatever GHH and VHH held before.
                Men(MenSort(i)).GHH = GA
                Men(MenSort(i)).VHH = VA
                Men(MenSort(i)).VGHH = VGA
                ' Stored by the same 1-based KNo as the wall records, so KHH slots line up with KK
                ' and KVH.
                KHH(Men(MenSort(i)).KNo - 1, 0).Sw = 1
                KHH(Men(MenSort(i)).KNo - 1, 0).G = GA
                KHH(Men(MenSort(i)).KNo - 1, 0).V = VA
                KHH(Men(MenSort(i)).KNo - 1, 0).VG = VGA
            End If
        Next i

        '----------------------------
        '   前壁 And 後壁の接合部
        '----------------------------
        '
        For i = 0 To MenN - 1
            ' Fourth sorted pass for the corner junction pieces where haunches meet, stored into
            ' KSH and written back to GSH, VSH and VGSH.
            If Men(MenSort(i)).Type = 1 Then
                text_name = text_x_name_tbl(RNumA - Men(MenSort(i)).VNo - 1) & text_y_name_tbl(Men(MenSort(i)).HNo)
                If Men(MenSort(i)).Type = 4 Then
                    If Men(MenSort(i)).ZoAA <> 1 Then
                        text_name = "A" & text_y_name_tbl(Men(MenSort(i)).HNo)
                    Else
                        text_name = "A" & text_y_name_tbl(Men(MenSort(i)).HNo) + "'"
                    End If
                End If
                If FNumPdt > 0 Then
                    PrintLine(FNumPdt, "$R  3")
                End If
                ' For Zo 0 the piece is four corner solids, each 1/3 × base area × height with the
                ' base Hanti × Hanti and the height Hanti.
                If Men(MenSort(i)).Zo = 0 Then
                    gx = Atu.Hanti
                    gy = Atu.Hanti
                    GA.X = Men(MenSort(i)).GA.X
                    GA.Y = Men(MenSort(i)).GA.Y
                    ' Z is raised 0.375 of the haunch height above Tei: Hanti 0.3 gives Tei +
                    ' 0.1125. Unlike the horizontal pass, this value is not passed through
                    ' funMarume.
                    GA.Z = Tei + 0.375 * gy
                    ' With Hanti 0.3 the volume is 1/3 × 0.09 × 0.3 × 4 = 0.036.
                    VA = 0.3333333333333333 * (gx ^ 2) * gy * 4
                    VA = funMarume(VA, 0.001, 0)
                    VGA.X = funMarume(VA * GA.X, 0.001, 0)
                    VGA.Y = funMarume(VA * GA.Y, 0.001, 0)
                    VGA.Z = funMarume(VA * GA.Z, 0.001, 0)
                    If FNumPdt > 0 Then
                        PrintLine(FNumPdt, "$0  G表Body2.pfm")
                        PrintLine(FNumPdt, "00  接合")
                        PrintLine(FNumPdt, "02  " + Format_DP(6, 3, GA.X))
                        PrintLine(FNumPdt, "03  " + Format_DP(12, 3, VGA.X))
                        PrintLine(FNumPdt, "$0  G表Body2.pfm")
                        PrintLine(FNumPdt, "00  ハンチ" + text_name)
                        PrintLine(FNumPdt, "10  1/3× ")
                        PrintLine(FNumPdt, "11  " + Format_DP(5, 3, gx))
                        PrintLine(FNumPdt, "12  × ")
                        PrintLine(FNumPdt, "13  " + Format_DP(5, 3, gx))
                        PrintLine(FNumPdt, "14  × ")
                        PrintLine(FNumPdt, "15  " + Format_DP(5, 3, gy))
                        PrintLine(FNumPdt, "16  × 4")
                        PrintLine(FNumPdt, "01  " + Format_DP(10, 3, VA))
                        PrintLine(FNumPdt, "02  " + Format_DP(6, 3, GA.Y))
                        PrintLine(FNumPdt, "03  " + Format_DP(12, 3, VGA.Y))
                        PrintLine(FNumPdt, "$0  G表Body2.pfm /F")
                        PrintLine(FNumPdt, "02  " + Format_DP(6, 3, GA.Z))
                        PrintLine(FNumPdt, "03  " + Format_DP(12, 3, VGA.Z))
                    End If
                Else
                    ' Other entries rely on GSH and VSH already on Men, mirroring the horizontal
                    ' pass.
                    GA = Men(MenSort(i)).GSH
                    VA = Men(MenSort(i)).VSH
                    VGA.X = funMarume(VA * GA.X, 0.001, 0)
                    VGA.Y = funMarume(VA * GA.Y, 0.001, 0)
                    VGA.Z = funMarume(VA * GA.Z, 0.001, 0)
                    If FNumPdt > 0 Then
                        PrintLine(FNumPdt, "$0  G表Body2.pfm")
                        PrintLine(FNumPdt, "00  接合")
                        PrintLine(FNumPdt, "02  " + Format_DP(6, 3, GA.X))
                        PrintLine(FNumPdt, "03  " + Format_DP(12, 3, VGA.X))
                        PrintLine(FNumPdt, "$0  G表Body2.pfm")
                        PrintLine(FNumPdt, "00  ハンチ" + text_name)
                        PrintLine(FNumPdt, "01  " + Format_DP(10, 3, VA))
                        PrintLine(FNumPdt, "02  " + Format_DP(6, 3, GA.Y))
                        PrintLine(FNumPdt, "03  " + Format_DP(12, 3, VGA.Y))
                        PrintLine(FNumPdt, "$0  G表Body2.pfm /F")
                        PrintLine(FNumPdt, "02  " + Format_DP(6, 3, GA.Z))
                        PrintLine(FNumPdt, "03  " + Format_DP(12, 3, VGA.Z))
                    End If
                End If
                Men(MenSort(i)).GSH = GA
                Men(MenSort(i)).VSH = VA
                Men(MenSort(i)).VGSH = VGA
                KSH(Men(MenSort(i)).KNo - 1, 0).Sw = 1
                KSH(Men(MenSort(i)).KNo - 1, 0).G = GA
                KSH(Men(MenSort(i)).KNo - 1, 0).V = VA
                KSH(Men(MenSort(i)).KNo - 1, 0).VG = VGA
            End If
        Next i

        '-----------------
        '   底版
        '-----------------
        For i = 0 To MenN - 1
            ' Base slab pass over every Type 2 entry in Men order, not sorted order; results are
            ' keyed by Zo into KF.
            If Men(i).Type = 2 Then
                If FNumPdt > 0 Then
                    PrintLine(FNumPdt, "$R  3")
                End If
                ' Ktype 1 or 2 computes a box from L12 × L13 × the thickness returned by
                ' GetFuSentan for that Zo; other types use the stored area SA and the stored X and
                ' Y centroid.
                If frmMain.GetKtype() <= 2 Then
                    ' Example: L12 5, L13 2, thickness 0.5 gives VA 5.
                    VA = Men(i).L12 * Men(i).L13 * frmMain.GetFuSentan(Men(i).Zo)
                    VA = funMarume(VA, 0.001, 0)
                    ' X is the midpoint of corners P(0) and P(1), Y the midpoint of P(0) and P(2),
                    ' so the slab is treated as an axis-aligned rectangle with those corners.
                    GA.X = funMarume((Men(i).P(0).X + Men(i).P(1).X) / 2, 0.001, 0)
                    GA.Y = funMarume((Men(i).P(0).Y + Men(i).P(2).Y) / 2, 0.001, 0)
                    ' Z is half the thickness, measured from zero, so 0.5 thickness gives 0.25.
                    GA.Z = funMarume(frmMain.GetFuSentan(Men(i).Zo) / 2, 0.001, 0)
                    VGA.X = funMarume(VA * GA.X, 0.001, 0)
                    VGA.Y = funMarume(VA * GA.Y, 0.001, 0)
                    VGA.Z = funMarume(VA * GA.Z, 0.001, 0)
                    ' SA is overwritten with the plan area L12 × L13 only in this branch.
                    Men(i).SA = funMarume(Men(i).L12 * Men(i).L13, 0.001, 0)
                    If FNumPdt > 0 Then
                        PrintLine(FNumPdt, "$0  G表Body2.pfm")
                        PrintLine(FNumPdt, "02  " + Format_DP(6, 3, GA.X))
                        PrintLine(FNumPdt, "03  " + Format_DP(12, 3, VGA.X))
                        PrintLine(FNumPdt, "$0  G表Body2.pfm")
                        PrintLine(FNumPdt, "00  フーチング")
                        PrintLine(FNumPdt, "10  " + Format_DP(6, 3, Men(i).L12))
                        PrintLine(FNumPdt, "11  × ")
                        PrintLine(FNumPdt, "12  " + Format_DP(6, 3, Men(i).L13))
                        PrintLine(FNumPdt, "13  × ")
                        PrintLine(FNumPdt, "14  " + Format_DP(6, 3, frmMain.GetFuSentan(Men(i).Zo)))
                        PrintLine(FNumPdt, "01  " + Format_DP(10, 3, VA))
                        PrintLine(FNumPdt, "02  " + Format_DP(6, 3, GA.Y))
                        PrintLine(FNumPdt, "03  " + Format_DP(12, 3, VGA.Y))
                        PrintLine(FNumPdt, "$0  G表Body2.pfm /F")
                        PrintLine(FNumPdt, "00  " + TitleUR(Men(i).Zo))
                        PrintLine(FNumPdt, "02  " + Format_DP(6, 3, GA.Z))
                        PrintLine(FNumPdt, "03  " + Format_DP(12, 3, VGA.Z))
                    End If
                Else
                    ' SA is read before use here, so for Ktype above 2 it must already hold the
                    ' area.
                    SA = Men(i).SA
                    VA = SA * frmMain.GetFuSentan(Men(i).Zo)
                    VA = funMarume(VA, 0.001, 0)
                    GA.X = Men(i).GA.X
                    GA.Y = Men(i).GA.Y
                    GA.Z = funMarume(frmMain.GetFuSentan(Men(i).Zo) / 2, 0.001, 0)
                    VGA.X = funMarume(VA * GA.X, 0.001, 0)
                    VGA.Y = funMarume(VA * GA.Y, 0.001, 0)
                    VGA.Z = funMarume(VA * GA.Z, 0.001, 0)
                    If FNumPdt > 0 Then
                        PrintLine(FNumPdt, "$0  G表Body2.pfm")
                        PrintLine(FNumPdt, "02  " + Format_DP(6, 3, GA.X))
                        PrintLine(FNumPdt, "03  " + Format_DP(12, 3, VGA.X))
                        PrintLine(FNumPdt, "$0  G表Body2.pfm")
                        PrintLine(FNumPdt, "00  フーチング")
                        PrintLine(FNumPdt, "10  " + Format_DP(7, 3, SA))
                        PrintLine(FNumPdt, "11  × ")
                        PrintLine(FNumPdt, "12  " + Format_DP(6, 3, frmMain.GetFuSentan(Men(i).Zo)))
                        PrintLine(FNumPdt, "01  " + Format_DP(10, 3, VA))
                        PrintLine(FNumPdt, "02  " + Format_DP(6, 3, GA.Y))
                        PrintLine(FNumPdt, "03  " + Format_DP(12, 3, VGA.Y))
                        PrintLine(FNumPdt, "$0  G表Body2.pfm /F")
                        PrintLine(FNumPdt, "00  " + TitleUR(Men(i).Zo))
                        PrintLine(FNumPdt, "02  " + Format_DP(6, 3, GA.Z))
                        PrintLine(FNumPdt, "03  " + Format_DP(12, 3, VGA.Z))
                    End If
                End If
                ' The derived centroid, volume and moment replace the Men entry's own GA, VA and
                ' VGA.
                Men(i).GA = GA
                Men(i).VA = VA
                Men(i).VGA = VGA
                ' KF is indexed by Zo directly, so two Type 2 entries with the same Zo leave only
                ' the later one.
                KF(Men(i).Zo).Sw = 1
                KF(Men(i).Zo).G = GA
                KF(Men(i).Zo).V = VA
                KF(Men(i).Zo).VG = VGA
            End If
        Next i

        For i = 0 To MenN - 1
            ' Base haunch pass over Type 3 entries, again keyed by Zo, into KFH.
            If Men(i).Type = 3 Then
                If FNumPdt > 0 Then
                    PrintLine(FNumPdt, "$R  3")
                End If
                If frmMain.GetKtype() <= 2 Then
                    gx = Men(i).L12
                    gy = Men(i).L13
                    ' The haunch height gz is the GetFuHanti value when GetFuType is 0, otherwise
                    ' the difference between GetFuTukene and GetFuSentan.
                    If frmMain.GetFuType(Men(i).Zo) = 0 Then
                        gz = frmMain.GetFuHanti(Men(i).Zo)
                    Else
                        gz = (frmMain.GetFuTukene(Men(i).Zo) - frmMain.GetFuSentan(Men(i).Zo))
                    End If
                    ' Triangular prism: L12 5, L13 0.6 and gz 0.3 give 0.5 × 5 × 0.3 × 0.6 = 0.45.
                    VA = 0.5 * gx * gz * gy
                    VA = funMarume(VA, 0.001, 0)
                    GA.X = funMarume((Men(i).P(0).X + Men(i).P(1).X) / 2, 0.001, 0)
                    ' The Y centroid is one third of L13 from P(0) for Zo 0 and one third back
                    ' from P(2) otherwise, so the two sides mirror each other.
                    If Men(i).Zo = 0 Then
                        GA.Y = funMarume(Men(i).P(0).Y + ((Men(i).L13) / 3), 0.001, 0)
                    Else
                        GA.Y = funMarume(Men(i).P(2).Y - ((Men(i).L13) / 3), 0.001, 0)
                    End If
                    ' Z is the slab thickness plus one third of the haunch height: 0.5 and 0.3
                    ' give 0.6.
                    GA.Z = funMarume((frmMain.GetFuSentan(Men(i).Zo) + gz / 3), 0.001, 0)
                    VGA.X = funMarume(VA * GA.X, 0.001, 0)
                    VGA.Y = funMarume(VA * GA.Y, 0.001, 0)
                    VGA.Z = funMarume(VA * GA.Z, 0.001, 0)
                    If FNumPdt > 0 Then
                        PrintLine(FNumPdt, "$0  G表Body2.pfm")
                        PrintLine(FNumPdt, "00  フーチング")
                        PrintLine(FNumPdt, "02  " + Format_DP(6, 3, GA.X))
                        PrintLine(FNumPdt, "03  " + Format_DP(12, 3, VGA.X))
                        PrintLine(FNumPdt, "$0  G表Body2.pfm")
                        PrintLine(FNumPdt, "00  ハンチ")
                        PrintLine(FNumPdt, "10  0.5× ")
                        PrintLine(FNumPdt, "11  " + Format_DP(6, 3, gy))
                        PrintLine(FNumPdt, "12  × ")
                        PrintLine(FNumPdt, "13  " + Format_DP(6, 3, gz))
                        PrintLine(FNumPdt, "14  × ")
                        PrintLine(FNumPdt, "15  " + Format_DP(6, 3, gx))
                        PrintLine(FNumPdt, "01  " + Format_DP(10, 3, VA))
                        PrintLine(FNumPdt, "02  " + Format_DP(6, 3, GA.Y))
                        PrintLine(FNumPdt, "03  " + Format_DP(12, 3, VGA.Y))
                        PrintLine(FNumPdt, "$0  G表Body2.pfm /F")
                        PrintLine(FNumPdt, "00  " + TitleUR(Men(i).Zo))
                        PrintLine(FNumPdt, "02  " + Format_DP(6, 3, GA.Z))
                        PrintLine(FNumPdt, "03  " + Format_DP(12, 3, VGA.Z))
                    End If
                Else
                    ' Other Ktype values take VA and GA from Men unchanged and only rebuild the
                    ' moments.
                    VA = Men(i).VA
                    GA = Men(i).GA
                    VGA.X = funMarume(VA * GA.X, 0.001, 0)
                    VGA.Y = funMarume(VA * GA.Y, 0.001, 0)
                    VGA.Z = funMarume(VA * GA.Z, 0.001, 0)
                    If FNumPdt > 0 Then
                        PrintLine(FNumPdt, "$0  G表Body2.pfm")
                        PrintLine(FNumPdt, "00  フーチング")
                        PrintLine(FNumPdt, "02  " + Format_DP(6, 3, GA.X))
                        PrintLine(FNumPdt, "03  " + Format_DP(12, 3, VGA.X))
                        PrintLine(FNumPdt, "$0  G表Body2.pfm")
                        PrintLine(FNumPdt, "00  ハンチ")
                        PrintLine(FNumPdt, "01  " + Format_DP(10, 3, VA))
                        PrintLine(FNumPdt, "02  " + Format_DP(6, 3, GA.Y))
                        PrintLine(FNumPdt, "03  " + Format_DP(12, 3, VGA.Y))
                        PrintLine(FNumPdt, "$0  G表Body2.pfm /F")
                        PrintLine(FNumPdt, "00  " + TitleUR(Men(i).Zo))
                        PrintLine(FNumPdt, "02  " + Format_DP(6, 3, GA.Z))
                        PrintLine(FNumPdt, "03  " + Format_DP(12, 3, VGA.Z))
                    End If
                End If
                Men(i).GA = GA
                Men(i).VA = VA
                Men(i).VGA = VGA
                ' As with KF, a repeated Zo overwrites the earlier KFH record.
                KFH(Men(i).Zo).Sw = 1
                KFH(Men(i).Zo).G = GA
                KFH(Men(i).Zo).V = VA
                KFH(Men(i).Zo).VG = VGA
            End If
        Next i

        '-------------------------------------------------
        '   スリットコンクリート
        '-------------------------------------------------
        If (frmMain.GetKtype() = 1) Or (frmMain.GetKtype() = 4) Then
            ' KNo is a running counter across every chamber and every slit, so KSlit is filled as
            ' one flat list and the printed slit numbers run 1, 2, 3 without restarting per
            ' chamber.
            KNo = 0
            ' Chambers 0 to GetRNum1 - 1 each contribute SlitPar(i).N slits.
            For i = 0 To frmMain.GetRNum1() - 1
                For j = 0 To SlitPar(i).N - 1
                    If FNumPdt > 0 Then
                        PrintLine(FNumPdt, "$R  3")
                    End If
                    SA = SlitPar(i).B(j)
                    ' The wall depth comes from the text box through Val, which gives 0 for text
                    ' that does not start with a number, making every slit volume 0.
                    gx = funMarume(Val(frmMain.TxtMae.Text), 0.001, 0)
                    Dim Ws As Double
                    Ws = SlitCom.H
                    ' Slits are openings, so the volume is negative and reduces the totals: width
                    ' 0.5, depth 0.8 and height 1.2 give -0.48.
                    VA = -SA * gx * Ws
                    VA = funMarume(VA, 0.001, 0)
                    ' X is the slit's start offset BSoutai plus half its width; Y is half the
                    ' depth back from KihonP3.Y; Z is the slit bottom Katan plus half its height.
                    GA.X = funMarume(SlitPar(i).BSoutai(j) + (SA / 2), 0.001, 0)
                    GA.Y = funMarume(KihonP3.Y - (gx / 2), 0.001, 0)
                    GA.Z = funMarume(SlitCom.Katan + Ws / 2, 0.001, 0)
                    VGA.X = funMarume(VA * GA.X, 0.001, 0)
                    VGA.Y = funMarume(VA * GA.Y, 0.001, 0)
                    VGA.Z = funMarume(VA * GA.Z, 0.001, 0)
                    ' The record is filled before printing, so KSlit is complete even when no file
                    ' is written.
                    KSlit(KNo).Sw = 1
                    KSlit(KNo).G = GA
                    KSlit(KNo).V = VA
                    KSlit(KNo).VG = VGA
                    If FNumPdt > 0 Then
                        PrintLine(FNumPdt, "$0  G表Body2.pfm")
                        PrintLine(FNumPdt, "02  " + Format_DP(6, 3, GA.X))
                        PrintLine(FNumPdt, "03  " + Format_DP(12, 3, VGA.X))
                        PrintLine(FNumPdt, "$0  G表Body2.pfm")
                        PrintLine(FNumPdt, "00  スリット" + CType(KNo + 1, String))
                        ' The width is printed with its sign flipped so the formula line carries
                        ' the same sign as the negative VA.
                        PrintLine(FNumPdt, "10  " + Format_DP(6, 3, -SA))
                        PrintLine(FNumPdt, "11  × ")
                        PrintLine(FNumPdt, "12  " + Format_DP(6, 3, gx))
                        PrintLine(FNumPdt, "13  × ")
                        PrintLine(FNumPdt, "14  " + Format_DP(6, 3, Ws))
                        PrintLine(FNumPdt, "01  " + Format_DP(10, 3, VA))
                        PrintLine(FNumPdt, "02  " + Format_DP(6, 3, GA.Y))
                        PrintLine(FNumPdt, "03  " + Format_DP(12, 3, VGA.Y))
                        PrintLine(FNumPdt, "$0  G表Body2.pfm /F")
                        PrintLine(FNumPdt, "02  " + Format_DP(6, 3, GA.Z))
                        PrintLine(FNumPdt, "03  " + Format_DP(12, 3, VGA.Z))
                    End If
                    KNo = KNo + 1
                Next j
            Next i
        End If

        '-----------------------
        '   スリットの隔壁部
        '-----------------------
        If ((frmMain.GetKtype() = 1) Or (frmMain.GetKtype() = 4)) And frmMain.GetRNum1() >= 2 Then
            ' Partition slits exist only between chambers, hence the RNumGetRNum1 of at least 2
            ' and the loop stopping at GetRNum1 - 2; KNo restarts at 0 for KSlit_K.
            KNo = 0
            For i = 0 To frmMain.GetRNum1() - 2
                For j = 0 To SlitPar_K.N - 1
                    If FNumPdt > 0 Then
                        PrintLine(FNumPdt, "$R  3")
                    End If
                    SA = SlitPar_K.B(j)
                    ' The depth here is the partition thickness Atu.KakuY, and every partition
                    ' uses the same SlitPar_K widths and the same SlitCom_K height and chamfer.
                    gx = Atu.KakuY
                    Dim Ws As Double
                    Ws = SlitCom_K.H
                    ZZ = SlitCom_K.C
                    ' The opening is subtracted and four triangular chamfers of leg C are added
                    ' back: width 0.5, thickness 0.4, height 1.0, C 0.1 give -0.2 + (0.01 × 0.4 /
                    ' 2) × 4 = -0.192.
                    VA = -SA * gx * Ws + ((ZZ * ZZ) * gx / 2) * 4
                    VA = funMarume(VA, 0.001, 0)
                    ' X is the position returned by GetKaku(i, 0, 2) plus half the partition
                    ' thickness; Y counts the slit offset and half its width back from KihonP3.Y.
                    GA.X = funMarume(frmMain.GetKaku(i, 0, 2) + (gx / 2), 0.001, 0)
                    GA.Y = funMarume(KihonP3.Y - (SlitPar_K.BSoutai(j)) - (SA / 2), 0.001, 0)
                    GA.Z = funMarume(SlitCom_K.Katan + (Ws / 2), 0.001, 0)
                    VGA.X = funMarume(VA * GA.X, 0.001, 0)
                    VGA.Y = funMarume(VA * GA.Y, 0.001, 0)
                    VGA.Z = funMarume(VA * GA.Z, 0.001, 0)
                    KSlit_K(KNo).Sw = 1
                    KSlit_K(KNo).G = GA
                    KSlit_K(KNo).V = VA
                    KSlit_K(KNo).VG = VGA
                    If FNumPdt > 0 Then
                        PrintLine(FNumPdt, "$0  G表Body2.pfm")
                        PrintLine(FNumPdt, "00  隔壁部")
                        PrintLine(FNumPdt, "02  " + Format_DP(6, 3, GA.X))
                        PrintLine(FNumPdt, "03  " + Format_DP(12, 3, VGA.X))
                        PrintLine(FNumPdt, "$0  G表Body2.pfm")
                        PrintLine(FNumPdt, "00  スリット" + CType(KNo + 1, String))
                        PrintLine(FNumPdt, "10  " + Format_DP(6, 3, -SA))
                        PrintLine(FNumPdt, "11  × ")
                        PrintLine(FNumPdt, "12  " + Format_DP(6, 3, gx))
                        PrintLine(FNumPdt, "13  × ")
                        PrintLine(FNumPdt, "14  " + Format_DP(6, 3, Ws))
                        PrintLine(FNumPdt, "01  " + Format_DP(10, 3, VA))
                        PrintLine(FNumPdt, "02  " + Format_DP(6, 3, GA.Y))
                        PrintLine(FNumPdt, "03  " + Format_DP(12, 3, VGA.Y))
                        PrintLine(FNumPdt, "$0  G表Body2.pfm /F")
                        ' The chamfer term is printed only when C is above 0.0001, so a zero
                        ' chamfer leaves just the opening formula; VA already includes the term
                        ' either way.
                        If ZZ > 0.0001 Then 'GC00326
                            PrintLine(FNumPdt, "10  ＋ 1/2× ") 'GC00326
                            PrintLine(FNumPdt, "11  " + Format_DP(6, 3, ZZ)) 'GC00326
                            PrintLine(FNumPdt, "12  × ") 'GC00326
                            PrintLine(FNumPdt, "13  " + Format_DP(6, 3, ZZ)) 'GC00326
                            PrintLine(FNumPdt, "14  × ") 'GC00326
                            PrintLine(FNumPdt, "15  " + Format_DP(6, 3, gx)) 'GC00326
                            PrintLine(FNumPdt, "16  × 4") 'GC00326
                        End If 'GC00326
                        PrintLine(FNumPdt, "02  " + Format_DP(6, 3, GA.Z))
                        PrintLine(FNumPdt, "03  " + Format_DP(12, 3, VGA.Z))
                    End If
                    KNo = KNo + 1
                Next j
            Next i
        End If


        ' The function declares no return type and returns 0 on its only exit, so callers get no
        ' status.
        Return 0
    End Function

End Module
