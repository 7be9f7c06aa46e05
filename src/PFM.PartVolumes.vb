' Works out, for every face in the shared Men array, a plan area, a height, a volume, a centroid
' and the volume-times-centroid products, and writes a report block for each face to file number
' FNumPdt when it is positive. Sections run in a fixed order: whole caisson, body, yusui part,
' cells, bottom-trapezoid sides, footings, then the vertical, horizontal, inclined-front-wall,
' footing and joint haunches. Each section writes its own Men fields (SA/ZZ/VA/GA/VGA,
' SVH/VVH/GVH, VHH/GHH/SHH, VZH/GZH, VSH/GSH). The vertical haunch section reads ZZ and GA left by
' the cell section, so that order must hold. Heights come from Hensu (KTakasa, YTakasa, Atu.Tei,
' Atu.Hanti), and the model type comes from frmMain.GetKtype.
Partial Module PFM
    '面の種類(Men.Type)と部位(Men.Zo)
    Const ケーソン As Integer = 0, 隔室 As Integer = 1, フーチング As Integer = 2, 底面台形部 As Integer = 4
    ''' <summary>
    ''' Men.Zo codes for caisson faces. 全体 = 0 is also the whole-cell case for cell faces, whose
    ''' other parts use the literals 1 to 7.
    ''' </summary>
    Const 全体 As Integer = 0, 堤体 As Integer = 1, 遊水部 As Integer = 2
    Public Function Put_CalVG_Parts(ByVal FNumPdt As Integer) As Object
        Dim i As Integer
        Dim tei As Double
        ' tei is the base level of every cell-type volume: cell heights run from tei up to KTakasa
        ' or YTakasa, and cell centroids sit at tei plus half that height.
        tei = Atu.Tei
        Dim KTakasa As Double              '底面の高さ
        Dim YTakasa As Double              '遊水部の高さ
        ' The body volume is measured from Z = 0 up to KTakasa, and the yusui volume from KTakasa
        ' up to YTakasa, so the two heights split the caisson vertically.
        KTakasa = Hensu.KTakasa
        YTakasa = Hensu.YTakasa

        ' Lookup tables for cell titles. The row letter is RowAlp(RNumA - VNo - 1), so rows are
        ' lettered from the far end, and the column digit is ColAlp(HNo). Both tables hold eight
        ' entries, so those indices must stay within 0..7 or the lookup throws.
        Dim RowAlp(7) As String                         'アルファベット $R背景処理
        Dim ColAlp(7) As String                         'アルファベット $R背景処理

        RowAlp(0) = "A"
        RowAlp(1) = "B"
        RowAlp(2) = "C"
        RowAlp(3) = "D"
        RowAlp(4) = "E"
        RowAlp(5) = "F"
        RowAlp(6) = "G"
        RowAlp(7) = "H"

        ColAlp(0) = "1"
        ColAlp(1) = "2"
        ColAlp(2) = "3"
        ColAlp(3) = "4"
        ColAlp(4) = "5"
        ColAlp(5) = "6"
        ColAlp(6) = "7"
        ColAlp(7) = "8"

        '堤体     Type=0     Zo=1
        Dim GG As PointF_
        ' S is the plan area, ZZ_T the height, V the volume, GG the centroid and VG the product of
        ' V with each centroid coordinate. These are shared by every loop, so each face resets
        ' them before use.
        Dim S, ZZ_T, V As Double
        Dim VG As PointF_

        ' A negative ColorN means the current haunch section has not yet written its one-off
        ' header block. It is set back to -1 before each such section.
        Dim ColorN As Integer

        'Write in File
        Const XScale As String = "14"
        '変数の定義終了*************************************************************

        '計上断面積 計画幅*************************************************************
        If frmMain.GetKtype >= 3 Then
            ' The whole-caisson face is handled only when Ktype is 3 or more. Only its area SA and
            ' centroid GA are stored; no volume is computed for it.
            GG.ini()
            S = 0
            ZZ_T = 0
            V = 0
            VG.ini()

            For i = 0 To MenN - 1 Step 1
                If Men(i).Type = ケーソン Then
                    If Men(i).Zo = 全体 Then
                        ' Every report block has the same shape: a "$R" count line, "$0 2行.pfm", a
                        ' "00" title line, the detail written by the Cal routine (which also gets
                        ' FNumPdt), and a closing "$0 1行.pfm". With FNumPdt at 0 or less, all
                        ' printing is skipped but the numbers are still computed.
                        If FNumPdt > 0 Then
                            PrintLine(FNumPdt, "$R  " & XScale)
                            PrintLine(FNumPdt, "$0  " & "2行.pfm")
                            PrintLine(FNumPdt, "00    ケーソン全体")
                        End If

                        Men(i).SA = CalG_Daikei(Men(i).P(0), Men(i).P(1), Men(i).P(2), Men(i).P(3), GG, FNumPdt)

                        Men(i).GA = GG

                        If FNumPdt > 0 Then
                            PrintLine(FNumPdt, "$0  " & "1行.pfm")
                        End If
                    End If
                End If
            Next

        End If
        '//##################################################################################################################################
        '堤 体
        '底面台形部分**************************************************
        For i = 0 To MenN - 1 Step 1
            If Men(i).Type = ケーソン Then      'Type=0 ケーソン
                If Men(i).Zo = 堤体 Then        'Zo=1 堤体
                    GG.ini()
                    S = 0
                    ZZ_T = 0
                    V = 0
                    VG.ini()

                    ' The body height is KTakasa itself, because the body starts at Z = 0.
                    ZZ_T = KTakasa

                    ' Types 1 and 2 (RcB, RcC) treat the body as an L12 × L13 rectangle centred
                    ' between P(0)-P(1) in X and P(0)-P(2) in Y. For example, L12 = 10, L13 = 8,
                    ' P0 = (0,0), P1 = (10,0) and P2 = (0,8) give S = 80 and G = (5,4); with
                    ' KTakasa = 2, V = 160.
                    If frmMain.GetKtype() <= 2 Then
                        S = funMarume(Men(i).L12 * Men(i).L13, 0.001, 0)
                        V = funMarume(S * ZZ_T, 0.001, 0)

                        GG.X = funMarume((Men(i).P(0).X + Men(i).P(1).X) / 2, 0.001, 0)
                        GG.Y = funMarume((Men(i).P(0).Y + Men(i).P(2).Y) / 2, 0.001, 0)
                    Else
                        ' Types 3 and up take the area and plan centroid of the four-point outline
                        ' from CalG_Daikei instead of the rectangle rule.
                        If FNumPdt > 0 Then
                            PrintLine(FNumPdt, "$R  " & XScale)
                            PrintLine(FNumPdt, "$0  " & "2行.pfm")
                            PrintLine(FNumPdt, "00    堤体")
                        End If

                        S = CalG_Daikei(Men(i).P(0), Men(i).P(1), Men(i).P(2), Men(i).P(3), GG, FNumPdt)
                        V = funMarume(S * ZZ_T, 0.001, 0)

                        If FNumPdt > 0 Then
                            PrintLine(FNumPdt, "$0  " & "1行.pfm")
                        End If
                    End If

                    ' The vertical centroid is half the body height; KTakasa = 2 gives GG.Z = 1.
                    GG.Z = funMarume(ZZ_T / 2, 0.001, 0)

                    Men(i).SA = S
                    Men(i).ZZ = ZZ_T
                    Men(i).VA = V
                    Men(i).GA = GG

                    ' VG holds the first moments V·X, V·Y and V·Z. With the example above, 160 ×
                    ' (5, 4, 1) = (800, 640, 160).
                    VG.X = funMarume(V * GG.X, 0.001, 0)
                    VG.Y = funMarume(V * GG.Y, 0.001, 0)
                    VG.Z = funMarume(V * GG.Z, 0.001, 0)

                    Men(i).VGA = VG
                End If
            End If
        Next


        '//##################################################################################################################################
        '遊水部 上台部分**************************************************
        For i = 0 To MenN - 1 Step 1
            If Men(i).Type = ケーソン Then      'Type=0
                If Men(i).Zo = 遊水部 Then      'Zo=2
                    GG.ini()
                    S = 0
                    ZZ_T = 0
                    V = 0
                    VG.ini()

                    ' The yusui height is YTakasa - KTakasa. When YTakasa is below KTakasa this is
                    ' negative, so V is negative too. The printed title switches between the 凸 and
                    ' 凹 labels on the same comparison.
                    ZZ_T = funMarume(YTakasa - KTakasa, 0.001, 0)

                    ' Only type 1 uses the rectangle rule here, while the body section above uses
                    ' it for types 1 and 2.
                    If frmMain.GetKtype() = 1 Then
                        S = funMarume(Men(i).L12 * Men(i).L13, 0.001, 0)
                        V = funMarume(S * ZZ_T, 0.001, 0)

                        GG.X = funMarume((Men(i).P(0).X + Men(i).P(1).X) / 2, 0.001, 0)
                        GG.Y = funMarume((Men(i).P(0).Y + Men(i).P(2).Y) / 2, 0.001, 0)
                    Else
                        If FNumPdt > 0 Then
                            PrintLine(FNumPdt, "$R  " & XScale)
                            PrintLine(FNumPdt, "$0  " & "2行.pfm")
                            If Hensu.YTakasa > Hensu.KTakasa Then  'Suikouka
                                PrintLine(FNumPdt, "00    遊水部(凸部分)")
                            Else
                                PrintLine(FNumPdt, "00    遊水部(凹部分)")
                            End If
                        End If

                        S = CalG_Daikei(Men(i).P(0), Men(i).P(1), Men(i).P(2), Men(i).P(3), GG, FNumPdt)
                        V = funMarume(S * ZZ_T, 0.001, 0)

                        If FNumPdt > 0 Then
                            PrintLine(FNumPdt, "$0  " & "1行.pfm")
                        End If
                    End If

                    ' The centroid sits halfway up the yusui layer above KTakasa. For example,
                    ' KTakasa = 2 and YTakasa = 3 give ZZ_T = 1 and GG.Z = 2.5.
                    GG.Z = funMarume(KTakasa + ZZ_T / 2, 0.001, 0)

                    Men(i).SA = S
                    Men(i).ZZ = ZZ_T
                    Men(i).VA = V
                    Men(i).GA = GG

                    VG.X = funMarume(V * GG.X, 0.001, 0)
                    VG.Y = funMarume(V * GG.Y, 0.001, 0)
                    VG.Z = funMarume(V * GG.Z, 0.001, 0)

                    Men(i).VGA = VG
                End If
            End If
        Next
        '//##################################################################################################################################
        '隔 室
        '隔室　底面台形部*************************************************
        For i = 0 To MenN - 1 Step 1
            ' Cell faces are voids, so every branch stores a negative volume (-S × ZZ_T). The
            ' moments in VGA therefore carry the same negative sign.
            If Men(i).Type = 隔室 Then          'Type=1
                GG.ini()
                S = 0
                ZZ_T = 0
                V = 0
                VG.ini()

                ' Title for the report block. For example, RNumA = 3, VNo = 0 and HNo = 1 give
                ' RowAlp(2) & ColAlp(1) = "C2".
                Dim TitleUR As String = RowAlp(RNumA - Men(i).VNo - 1) & ColAlp(Men(i).HNo)
                If Men(i).Type = 底面台形部 Then
                    If Men(i).ZoAA <> 1 Then
                        TitleUR = "A" & ColAlp(Men(i).HNo)
                    Else
                        TitleUR = "A" & ColAlp(Men(i).HNo) & "'"
                    End If
                End If


                ' A cell for which ChkYusui returns 1 runs up to YTakasa; any other cell stops at
                ' KTakasa. For example, tei = 0.5 and KTakasa = 2 give ZZ_T = 1.5.
                If ChkYusui(Men(i).VNo, Men(i).HNo) = 1 Then
                    ZZ_T = funMarume(YTakasa - tei, 0.001, 0)
                Else
                    ZZ_T = funMarume(KTakasa - tei, 0.001, 0)
                End If

                ' The plan shape depends on Zo: 0 uses the L12 × L13 rectangle, 1-3 use the
                ' four-point trapezoid, 4-5 use a triangle (with a "$R 5" header), and 6-7 use a
                ' five-point outline that is also given Zo. A Zo outside 0..7 leaves S and V at 0.
                ' For example, Zo = 0 with L12 = 3, L13 = 4 and ZZ_T = 1.5 gives S = 12 and V =
                ' -18.
                If Men(i).Zo = 全体 Then
                    S = funMarume(Men(i).L12 * Men(i).L13, 0.001, 0)
                    V = funMarume(-S * ZZ_T, 0.001, 0)
                    GG.X = funMarume((Men(i).P(0).X + Men(i).P(1).X) / 2, 0.001, 0)
                    GG.Y = funMarume((Men(i).P(0).Y + Men(i).P(2).Y) / 2, 0.001, 0)
                ElseIf Men(i).Zo = 1 Or Men(i).Zo = 2 Or Men(i).Zo = 3 Then     '扇台 渕高 陸台
                    If FNumPdt > 0 Then
                        PrintLine(FNumPdt, "$R  " & XScale)
                        PrintLine(FNumPdt, "$0  " & "2行.pfm")
                        PrintLine(FNumPdt, "00    隔室" & TitleUR)
                    End If

                    S = CalG_Daikei(Men(i).P(0), Men(i).P(1), Men(i).P(2), Men(i).P(3), GG, FNumPdt)
                    V = funMarume(-S * ZZ_T, 0.001, 0)

                    If FNumPdt > 0 Then
                        PrintLine(FNumPdt, "$0  " & "1行.pfm")
                    End If
                ElseIf Men(i).Zo = 4 Or Men(i).Zo = 5 Then      '前壁 後壁
                    If FNumPdt > 0 Then
                        PrintLine(FNumPdt, "$R  " & "5")
                        PrintLine(FNumPdt, "$0  " & "2行.pfm")
                        PrintLine(FNumPdt, "00    隔室" & TitleUR)
                    End If

                    S = CalG_3kaku(Men(i).P(0), Men(i).P(1), Men(i).P(2), GG, 1, FNumPdt)
                    V = funMarume(-S * ZZ_T, 0.001, 0)

                    If FNumPdt > 0 Then
                        PrintLine(FNumPdt, "$0  " & "1行.pfm")
                    End If
                ElseIf Men(i).Zo = 6 Or Men(i).Zo = 7 Then      '端材 止材
                    If FNumPdt > 0 Then
                        PrintLine(FNumPdt, "$R  " & XScale)
                        PrintLine(FNumPdt, "$0  " & "2行.pfm")
                        PrintLine(FNumPdt, "00    隔室" & TitleUR)
                    End If

                    S = CalG_5kaku(Men(i).P(0), Men(i).P(1), Men(i).P(2), Men(i).P(3), Men(i).P(4), Men(i).Zo, GG, FNumPdt)
                    V = funMarume(-S * ZZ_T, 0.001, 0)

                    If FNumPdt > 0 Then
                        PrintLine(FNumPdt, "$0  " & "1行.pfm")
                    End If
                End If

                ' The centroid is at mid-height of the cell above tei. Continuing the example,
                ' GG.Z = 0.5 + 0.75 = 1.25 and VG.Z = -18 × 1.25 = -22.5.
                GG.Z = funMarume(tei + ZZ_T / 2, 0.001, 0)

                Men(i).SA = S
                Men(i).ZZ = ZZ_T
                Men(i).VA = V
                Men(i).GA = GG

                VG.X = funMarume(V * GG.X, 0.001, 0)
                VG.Y = funMarume(V * GG.Y, 0.001, 0)
                VG.Z = funMarume(V * GG.Z, 0.001, 0)

                Men(i).VGA = VG
            End If
        Next
        '//##################################################################################################################################
        '隔室底面台形部(側面のみ）*************************************************
        For i = 0 To MenN - 1 Step 1
            ' Type 4 faces get the same cell treatment: height chosen by ChkYusui, negative
            ' volume, centroid at tei plus half height. Any Zo other than 0 goes through the
            ' four-point trapezoid.
            If Men(i).Type = 底面台形部 Then      'Type=4
                GG.ini()
                S = 0
                ZZ_T = 0
                V = 0
                VG.ini()

                Dim TitleUR2 As String = RowAlp(RNumA - Men(i).VNo - 1) & ColAlp(Men(i).HNo)
                ' This loop only admits Type 4, so this branch always runs and replaces the
                ' row-based title. For example, HNo = 2 gives "A3", or "A3'" when ZoAA is 1.
                If Men(i).Type = 底面台形部 Then
                    If Men(i).ZoAA <> 1 Then
                        TitleUR2 = "A" & ColAlp(Men(i).HNo)
                    Else
                        TitleUR2 = "A" & ColAlp(Men(i).HNo) & "'"
                    End If
                End If


                If ChkYusui(Men(i).VNo, Men(i).HNo) = 1 Then
                    ZZ_T = funMarume(YTakasa - tei, 0.001, 0)
                Else
                    ZZ_T = funMarume(KTakasa - tei, 0.001, 0)
                End If

                If Men(i).Zo = 全体 Then
                    S = funMarume(Men(i).L12 * Men(i).L13, 0.001, 0)
                    V = funMarume(-S * ZZ_T, 0.001, 0)
                    GG.X = funMarume((Men(i).P(0).X + Men(i).P(1).X) / 2, 0.001, 0)
                    GG.Y = funMarume((Men(i).P(0).Y + Men(i).P(2).Y) / 2, 0.001, 0)
                Else
                    If FNumPdt > 0 Then
                        PrintLine(FNumPdt, "$R  " & XScale)
                        PrintLine(FNumPdt, "$0  " & "2行.pfm")
                        PrintLine(FNumPdt, "00    隔室" & TitleUR2 & TitleUR(Men(i).ZoAA))
                    End If

                    S = CalG_Daikei(Men(i).P(0), Men(i).P(1), Men(i).P(2), Men(i).P(3), GG, FNumPdt)
                    V = funMarume(-S * ZZ_T, 0.001, 0)

                    If FNumPdt > 0 Then
                        PrintLine(FNumPdt, "$0  " & "1行.pfm")
                    End If
                End If

                GG.Z = funMarume(tei + ZZ_T / 2, 0.001, 0)

                Men(i).SA = S
                Men(i).ZZ = ZZ_T
                Men(i).VA = V
                Men(i).GA = GG

                VG.X = funMarume(V * GG.X, 0.001, 0)
                VG.Y = funMarume(V * GG.Y, 0.001, 0)
                VG.Z = funMarume(V * GG.Z, 0.001, 0)

                Men(i).VGA = VG
            End If
        Next
        '//##################################################################################################################################
        '前壁傾斜部のフーチング
        '前壁傾斜部のフーチング
        If frmMain.GetKtype() >= 3 Then
            ' Footing faces are handled only for Ktype 3 and up. Only SA and GA are set, and GA
            ' takes whatever GG holds after the CalG_Daikei call, since GG is not re-initialised
            ' in this loop.
            For i = 0 To MenN - 1 Step 1
                If Men(i).Type = フーチング Then    'type=2
                    If FNumPdt > 0 Then
                        PrintLine(FNumPdt, "$R  " & XScale)
                        PrintLine(FNumPdt, "$0  " & "2行.pfm")
                        PrintLine(FNumPdt, "00    " & TitleUR(Men(i).Zo) & "フーチング")
                    End If

                    Men(i).SA = CalG_Daikei(Men(i).P(0), Men(i).P(1), Men(i).P(2), Men(i).P(3), GG, FNumPdt)

                    Men(i).GA = GG

                    If FNumPdt > 0 Then
                        PrintLine(FNumPdt, "$0  " & "1行.pfm")
                    End If
                End If
            Next
        End If


        '個別の鉛直ハンチ **************************************************        'type=1   外側2頂点、末尾2頂点
        For i = 0 To MenN - 1 Step 1

            ' The vertical haunch of each cell must come after the cell section, because it reuses
            ' that section's height Men(i).ZZ and centroid Men(i).GA.
            If Men(i).Type = 隔室 Then         'type=1
                GG.ini()
                S = 0
                ZZ_T = 0
                V = 0
                VG.ini()

                Dim TitleUR As String = RowAlp(RNumA - Men(i).VNo - 1) & ColAlp(Men(i).HNo)
                If Men(i).Type = 底面台形部 Then
                    If Men(i).ZoAA <> 1 Then
                        TitleUR = "A" & ColAlp(Men(i).HNo)
                    Else
                        TitleUR = "A" & ColAlp(Men(i).HNo) & "'"
                    End If
                End If

                ZZ_T = Men(i).ZZ

                If Men(i).Zo = 全体 Then
                    ' size(1 * 1)
                    Dim WW As Double = Hensu.Atu.Hanti
                    Dim HH As Double = Hensu.Atu.Hanti
                    S = funMarume(0.5 * WW * HH * 4, 0.001, 0)                 'S=1/2*b*h*n
                    V = funMarume(S * ZZ_T, 0.001, 0)

                    GG = Men(i).GA
                Else
                    Dim SS(4) As Double
                    Dim GGG(4) As PointF_
                    Dim KK1 As Integer

                    If FNumPdt > 0 Then
                        ' The "$R" count grows with the corner count N as 2 + 3N + 8; for example,
                        ' N = 4 gives 22.
                        PrintLine(FNumPdt, "$R  " & (2 + 3 * Men(i).N + 8))                               'ＰＦＭファイルの枚数
                        PrintLine(FNumPdt, "$0  " & "2行.pfm")
                        PrintLine(FNumPdt, "00    鉛直ハンチ" & TitleUR)
                    End If

                    ' Each corner KK1 contributes one triangle P(KK1)-XH(KK1)-YH(KK1) with its own
                    ' area and centroid. CalVH345 then merges the N pieces into S and GG. The
                    ' arrays hold five entries, so N may not exceed 5.
                    For KK1 = 0 To Men(i).N - 1 Step 1
                        SS(KK1) = CalG_3kaku(Men(i).P(KK1), Men(i).XH(KK1), Men(i).YH(KK1), GGG(KK1), KK1, FNumPdt)
                    Next

                    S = CalVH345(Men(i).N, GGG, SS, GG, FNumPdt)
                    V = funMarume(S * ZZ_T, 0.001, 0)

                    Men(i).SVH = S
                    Men(i).GVH = GG
                    If FNumPdt > 0 Then
                        PrintLine(FNumPdt, "$0  " & "1行.pfm")
                    End If
                End If

                ' Both branches take the vertical centroid from the cell's GA.Z, i.e. the cell's
                ' mid-height, and store SVH, VVH and GVH after the branch. The assignments inside
                ' the Else are therefore overwritten with the same S and GG.
                GG.Z = Men(i).GA.Z

                Men(i).SVH = S
                Men(i).VVH = V
                Men(i).GVH = GG

                VG.X = funMarume(V * GG.X, 0.001, 0)
                VG.Y = funMarume(V * GG.Y, 0.001, 0)
                VG.Z = funMarume(V * GG.Z, 0.001, 0)

                Men(i).VGVH = VG
            End If

        Next


        '個別の水平ハンチ** 重心三角柱－三角錐方式 ************************************************        'type=1   外側2頂点、末尾2頂点
        ColorN = -1
        For i = 0 To MenN - 1 Step 1
            ' Horizontal haunches are computed only for cells split into parts (Zo ≠ 0); whole
            ' cells get none.
            If Men(i).Type = 隔室 AndAlso Men(i).Zo <> 全体 Then   'type=1               (1,1)以外
                Dim TitleUR2 As String = RowAlp(RNumA - Men(i).VNo - 1) & ColAlp(Men(i).HNo)
                If Men(i).Type = 底面台形部 Then
                    If Men(i).ZoAA <> 1 Then
                        TitleUR2 = "A" & ColAlp(Men(i).HNo)
                    Else
                        TitleUR2 = "A" & ColAlp(Men(i).HNo) & "'"
                    End If
                End If


                Dim SS(4) As Double
                Dim GGG(4) As PointF_
                Dim KK1 As Integer

                ' The first block of the section carries the "$R 24" count, the extra Kusabi.pzk
                ' entry and the note on the method. Every later block gets "$R 13".
                If FNumPdt > 0 Then
                    If ColorN < 0 Then
                        PrintLine(FNumPdt, "$R  " & 24)                               'ＰＦＭファイルの枚数
                        PrintLine(FNumPdt, "$0  " & "1行.pfm" & "           " & "Kusabi.pzk")
                        PrintLine(FNumPdt, "00    個別の水平ハンチの体積、重心はシンプソンの公式を使用する")
                        ColorN = 1
                    Else
                        PrintLine(FNumPdt, "$R  " & 13)                               'ＰＦＭファイルの枚数
                    End If
                    PrintLine(FNumPdt, "$0  " & "2行.pfm")
                    PrintLine(FNumPdt, "00    水平ハンチ" & TitleUR2)
                End If

                Dim PP1, PP2, PP3, PP4 As Hensu.PointF_
                Dim GHHw As Double = 0                                                    'ＧＨＨを求めるときの数量計算に使用

                ' Each KK1 picks one edge: two points from XH/YH and the matching two SH points.
                ' Zo 1, 2 and 3 use identical mappings. For Zo 4 and 5, every KK1 from 2 up lands
                ' in the last branch, and Zo 6 and other values reach index 4. For example, Zo = 1
                ' and KK1 = 1 give XH(0), XH(1), SH(0), SH(1).
                For KK1 = 0 To Men(i).N - 1 Step 1
                    ' 10.20 ヒモのある辺が(0,1)の場合
                    If Men(i).Zo = 1 Then         '扇台
                        If KK1 = 0 Then         '3 1
                            PP1 = Men(i).YH(2)
                            PP2 = Men(i).YH(0)
                            PP3 = Men(i).SH(2)
                            PP4 = Men(i).SH(0)
                        ElseIf KK1 = 1 Then     '0 1
                            PP1 = Men(i).XH(0)
                            PP2 = Men(i).XH(1)
                            PP3 = Men(i).SH(0)
                            PP4 = Men(i).SH(1)
                        ElseIf KK1 = 2 Then     '0 2
                            PP1 = Men(i).YH(1)
                            PP2 = Men(i).YH(3)
                            PP3 = Men(i).SH(1)
                            PP4 = Men(i).SH(3)
                        Else                    '5 2
                            PP1 = Men(i).XH(3)
                            PP2 = Men(i).XH(2)
                            PP3 = Men(i).SH(3)
                            PP4 = Men(i).SH(2)
                        End If
                    ElseIf Men(i).Zo = 2 Then     '渕高
                        If KK1 = 0 Then         '3 1
                            PP1 = Men(i).YH(2)
                            PP2 = Men(i).YH(0)
                            PP3 = Men(i).SH(2)
                            PP4 = Men(i).SH(0)
                        ElseIf KK1 = 1 Then     '0 2
                            PP1 = Men(i).XH(0)
                            PP2 = Men(i).XH(1)
                            PP3 = Men(i).SH(0)
                            PP4 = Men(i).SH(1)
                        ElseIf KK1 = 2 Then     '0 2
                            PP1 = Men(i).YH(1)
                            PP2 = Men(i).YH(3)
                            PP3 = Men(i).SH(1)
                            PP4 = Men(i).SH(3)
                        Else                    '5 2
                            PP1 = Men(i).XH(3)
                            PP2 = Men(i).XH(2)
                            PP3 = Men(i).SH(3)
                            PP4 = Men(i).SH(2)
                        End If
                    ElseIf Men(i).Zo = 3 Then '陸台
                        If KK1 = 0 Then         '3 1
                            PP1 = Men(i).YH(2)
                            PP2 = Men(i).YH(0)
                            PP3 = Men(i).SH(2)
                            PP4 = Men(i).SH(0)
                        ElseIf KK1 = 1 Then     '0 1
                            PP1 = Men(i).XH(0)
                            PP2 = Men(i).XH(1)
                            PP3 = Men(i).SH(0)
                            PP4 = Men(i).SH(1)
                        ElseIf KK1 = 2 Then     '0 2
                            PP1 = Men(i).YH(1)
                            PP2 = Men(i).YH(3)
                            PP3 = Men(i).SH(1)
                            PP4 = Men(i).SH(3)
                        Else                    '5 2
                            PP1 = Men(i).XH(3)
                            PP2 = Men(i).XH(2)
                            PP3 = Men(i).SH(3)
                            PP4 = Men(i).SH(2)
                        End If
                    ElseIf Men(i).Zo = 4 Then     '前壁
                        If KK1 = 0 Then         '2 1
                            PP1 = Men(i).YH(2)
                            PP2 = Men(i).YH(0)
                            PP3 = Men(i).SH(2)
                            PP4 = Men(i).SH(0)
                        ElseIf KK1 = 1 Then     '0 1
                            PP1 = Men(i).XH(0)
                            PP2 = Men(i).XH(1)
                            PP3 = Men(i).SH(0)
                            PP4 = Men(i).SH(1)
                        Else                    '0 1   + 2 2
                            PP1 = Men(i).YH(1)
                            PP2 = Men(i).XH(2)
                            PP3 = Men(i).SH(1)
                            PP4 = Men(i).SH(2)
                        End If
                    ElseIf Men(i).Zo = 5 Then     '後壁
                        If KK1 = 0 Then         '2 2
                            PP1 = Men(i).YH(1)
                            PP2 = Men(i).YH(0)
                            PP3 = Men(i).SH(1)
                            PP4 = Men(i).SH(0)
                        ElseIf KK1 = 1 Then     '0 1
                            PP1 = Men(i).XH(0)
                            PP2 = Men(i).YH(2)
                            PP3 = Men(i).SH(0)
                            PP4 = Men(i).SH(2)
                        Else                    '0 2
                            PP1 = Men(i).XH(2)
                            PP2 = Men(i).XH(1)
                            PP3 = Men(i).SH(2)
                            PP4 = Men(i).SH(1)
                        End If
                    ElseIf Men(i).Zo = 6 Then          '端材    0 1  3 2
                        If KK1 = 0 Then
                            PP1 = Men(i).YH(2)
                            PP2 = Men(i).YH(0)
                            PP3 = Men(i).SH(2)
                            PP4 = Men(i).SH(0)
                        ElseIf KK1 = 1 Then     '0 1
                            PP1 = Men(i).XH(0)
                            PP2 = Men(i).XH(1)
                            PP3 = Men(i).SH(0)
                            PP4 = Men(i).SH(1)
                        ElseIf KK1 = 2 Then     '0 1
                            PP1 = Men(i).YH(1)
                            PP2 = Men(i).YH(4)
                            PP3 = Men(i).SH(1)
                            PP4 = Men(i).SH(4)
                        ElseIf KK1 = 3 Then     '0 1
                            PP1 = Men(i).XH(4)
                            PP2 = Men(i).YH(3)
                            PP3 = Men(i).SH(4)
                            PP4 = Men(i).SH(3)
                        Else                    '0 1
                            PP1 = Men(i).XH(3)
                            PP2 = Men(i).XH(2)
                            PP3 = Men(i).SH(3)
                            PP4 = Men(i).SH(2)
                        End If
                    Else                    '止材 default
                        If KK1 = 0 Then     '   )+ 2 2     2 1 +  '
                            PP1 = Men(i).YH(2)
                            PP2 = Men(i).YH(0)
                            PP3 = Men(i).SH(2)
                            PP4 = Men(i).SH(0)
                        ElseIf KK1 = 1 Then     '0 1
                            PP1 = Men(i).XH(0)
                            PP2 = Men(i).XH(1)
                            PP3 = Men(i).SH(0)
                            PP4 = Men(i).SH(1)
                        ElseIf KK1 = 2 Then     '0 1
                            PP1 = Men(i).YH(1)
                            PP2 = Men(i).XH(4)
                            PP3 = Men(i).SH(1)
                            PP4 = Men(i).SH(4)
                        ElseIf KK1 = 3 Then     '0 1
                            PP1 = Men(i).YH(4)
                            PP2 = Men(i).YH(3)
                            PP3 = Men(i).SH(4)
                            PP4 = Men(i).SH(3)
                        Else
                            PP1 = Men(i).XH(3)
                            PP2 = Men(i).XH(2)
                            PP3 = Men(i).SH(3)
                            PP4 = Men(i).SH(2)
                        End If
                    End If

                    ' CalHHantiDash receives the edge points, Hanti as both sizes and the base
                    ' level tei, and fills this edge's SS and GGG. GHHw sums CalHeron over
                    ' triangles PP2-PP4-PP1 and PP3-PP1-PP4, which share the side PP1-PP4.
                    CalHHantiDash(PP1, PP2, PP3, PP4, Hensu.Atu.Hanti, Hensu.Atu.Hanti, SS(KK1), GGG(KK1), tei)
                    GHHw += CalHeron(PP2, PP4, PP1) + CalHeron(PP3, PP1, PP4)  'ＧＨＨを求めるときの数量計算に使用
                Next

                ' CalHH345 merges the per-edge pieces into the volume VHH and centroid GHH. SHH
                ' stores the summed CalHeron total, not a CalHH345 result.
                Men(i).VHH = CalHH345(Men(i).N, GGG, SS, GG, FNumPdt)

                Men(i).GHH = GG

                Men(i).SHH = GHHw

            End If
        Next

        '個別の前壁傾斜部鉛直ハンチ
        If frmMain.GetKtype() = 2 Then                  '1:RcB 2:RcC 3:ケーソン 4:防波堤
            Dim SSx(4) As Double
            Dim GGGx(4) As PointF_
            ' Order matters here. SetKP1 uses the VDash set just before it, and KP1.Y is
            ' overwritten from GetKaku after SetKP1. SetKP2 is called after SetVDashHanti and
            ' reads HMae, HAtu and HHanti, and KP2.Y is then placed one Hanti below KP1.Y. KP1.X
            ' and KP2.X are later used as Z levels.
            Call Keisya.SetVDash(Hensu.Atu.Mae)
            Call Keisya.SetKP1(Keisya.VDash)
            Keisya.KP1.Y = frmMain.GetKaku(RNumA - 1, 0, 0)
            Call Keisya.SetVDashHanti(Hensu.Atu.Hanti)
            Call Keisya.SetKP2(Hensu.Atu.Mae, Keisya.HMae + Keisya.HAtu + Keisya.HHanti, Hensu.Atu.Mae + Hensu.Atu.Hanti)
            Keisya.KP2.Y = Keisya.KP1.Y - Hensu.Atu.Hanti

            For i = 0 To MenN - 1 Step 1
                ' Only four-corner cell faces whose P(3).Y lies beyond KihonP4.Y - HMae - HAtu get
                ' this haunch.
                If Men(i).N = 4 Then   '外側2頂点、末尾2頂点
                    If Men(i).Type = 隔室 And KihonP4.Y - Keisya.HMae - Keisya.HAtu < Men(i).P(3).Y Then          'type=1
                        Dim TitleUR2 As String = RowAlp(RNumA - Men(i).VNo - 1) & ColAlp(Men(i).HNo)
                        If Men(i).Type = 底面台形部 Then
                            If Men(i).ZoAA <> 1 Then
                                TitleUR2 = "A" & ColAlp(Men(i).HNo)
                            Else
                                TitleUR2 = "A" & ColAlp(Men(i).HNo) & "'"
                            End If
                        End If

                        If FNumPdt > 0 Then
                            PrintLine(FNumPdt, "$R  " & 13)                               'ＰＦＭファイルの枚数
                            PrintLine(FNumPdt, "$0  " & "2行.pfm")
                            PrintLine(FNumPdt, "00    前壁傾斜部鉛直ハンチ" & TitleUR2)
                        End If

                        Dim j2 As Integer

                        ' There are four prism pieces. Pieces 0 and 2 stand at corners P(2) and
                        ' P(3) from tei up to KP1.X, with the haunch side P5-P6 reaching KP2.X.
                        ' Pieces 1 and 3 continue from KP1.X up to KTakasa, with their upper
                        ' points moved to Y = KihonP3.Y - HMae - HAtu, and P6 a further HHanti
                        ' lower. Every branch assigns all six points.
                        For j2 = 0 To 3 Step 1
                            Dim P1, P2, P3, P4, P5, P6 As Hensu.PointF_
                            Dim HgA, HgB As Double  ' hankatigawa
                            If j2 = 0 Then
                                P1.X = Men(i).P(2).X
                                P1.Y = Men(i).P(2).Y
                                P1.Z = tei

                                P2 = P1
                                P2.Z = Keisya.KP1.X

                                P3.X = Men(i).XH(2).X
                                P3.Y = Men(i).XH(2).Y
                                P3.Z = tei

                                P4 = P3
                                P4.Z = Keisya.KP1.X

                                P5.X = Men(i).YH(2).X
                                P5.Y = Men(i).YH(2).Y
                                P5.Z = tei
                                P6 = P5
                                P6.Z = Keisya.KP2.X

                                HgA = Hensu.Atu.Hanti
                                HgB = Hensu.Atu.Hanti

                            ElseIf j2 = 1 Then
                                P1.X = Men(i).P(2).X
                                P1.Y = Men(i).P(2).Y
                                P1.Z = Keisya.KP1.X

                                P2.X = P1.X
                                P2.Y = KihonP3.Y - Keisya.HMae - Keisya.HAtu
                                P2.Z = KTakasa

                                P3.X = Men(i).XH(2).X
                                P3.Y = Men(i).XH(2).Y
                                P3.Z = Keisya.KP1.X

                                P4.X = P3.X
                                P4.Y = P2.Y
                                P4.Z = KTakasa

                                P5.X = P1.X
                                P5.Y = Keisya.KP2.Y
                                P5.Z = Keisya.KP2.X

                                P6.X = P2.X
                                P6.Y = KihonP3.Y - Keisya.HMae - Keisya.HAtu - Keisya.HHanti
                                P6.Z = KTakasa

                                HgA = Hensu.Atu.Hanti
                                HgB = Hensu.Atu.Hanti

                            ElseIf j2 = 2 Then

                                P1.X = Men(i).P(3).X
                                P1.Y = Men(i).P(3).Y
                                P1.Z = tei

                                P2 = P1
                                P2.Z = Keisya.KP1.X

                                P3.X = Men(i).XH(3).X
                                P3.Y = Men(i).XH(3).Y
                                P3.Z = tei

                                P4 = P3
                                P4.Z = Keisya.KP1.X

                                P5.X = Men(i).YH(3).X
                                P5.Y = Men(i).YH(3).Y
                                P5.Z = tei
                                P6 = P5
                                P6.Z = Keisya.KP2.X

                                HgA = Hensu.Atu.Hanti
                                HgB = Hensu.Atu.Hanti

                            ElseIf j2 = 3 Then
                                P1.X = Men(i).P(3).X
                                P1.Y = Men(i).P(3).Y
                                P1.Z = Keisya.KP1.X

                                P2.X = P1.X
                                P2.Y = KihonP3.Y - Keisya.HMae - Keisya.HAtu
                                P2.Z = KTakasa

                                P3.X = Men(i).XH(3).X
                                P3.Y = Men(i).XH(3).Y
                                P3.Z = Keisya.KP1.X

                                P4.X = P3.X
                                P4.Y = P2.Y
                                P4.Z = KTakasa

                                P5.X = P1.X
                                P5.Y = Keisya.KP2.Y
                                P5.Z = Keisya.KP2.X

                                P6.X = P2.X
                                P6.Y = KihonP3.Y - Keisya.HMae - Keisya.HAtu - Keisya.HHanti
                                P6.Z = KTakasa

                                HgA = Hensu.Atu.Hanti
                                HgB = Hensu.Atu.Hanti

                            End If
                            ' CalSimpson fills each piece's volume SSx(j2) and centroid GGGx(j2)
                            ' from the six points and the two haunch sizes.
                            CalSimpson(P1, P2, P3, P4, P5, P6, HgA, HgB, SSx(j2), GGGx(j2))
                        Next
                        ' The four pieces are merged into VZH and GZH, and ZHSw = 1 flags the
                        ' faces that received this haunch.
                        Men(i).VZH = CalHH345(4, GGGx, SSx, GG, FNumPdt)
                        Men(i).GZH = GG

                        Men(i).ZHSw = 1
                    End If
                End If
            Next
        End If


        '//##################################################################################################################################
        'フーチングの壁と接するハンチ

        If frmMain.GetKtype() >= 3 Then
            For i = 0 To MenN - 1 Step 1
                ' Type 3 faces, the lower part of the inclined front wall, get a footing haunch
                ' only for Ktype 3 and up.
                If Men(i).Type = 3 Then                '前壁傾斜部下部
                    Dim SSS() As Double
                    Dim GGG() As PointF_

                    ReDim SSS(0)
                    ReDim GGG(0)

                    Dim WB, HB As Double
                    Dim A, B, C, D As Hensu.PointF_

                    ' Footing type 0 takes the haunch height directly from GetFuHanti. Any other
                    ' type uses the root height minus the tip height; for example, 1.2 - 0.8 gives
                    ' HB = 0.4.
                    If frmMain.GetFuType(Men(i).Zo) = 0 Then
                        HB = frmMain.GetFuHanti(Men(i).Zo)
                    Else
                        HB = frmMain.GetFuTukene(Men(i).Zo) - frmMain.GetFuSentan(Men(i).Zo)
                    End If

                    WB = Men(i).L13

                    ' For Zo ≠ 0 the four corners are handed over in reverse order, P(3) through
                    ' P(0).
                    If Men(i).Zo = 全体 Then
                        A = Men(i).P(0)
                        B = Men(i).P(1)
                        C = Men(i).P(2)
                        D = Men(i).P(3)
                    Else
                        A = Men(i).P(3)
                        B = Men(i).P(2)
                        C = Men(i).P(1)
                        D = Men(i).P(0)
                    End If


                    If FNumPdt > 0 Then
                        PrintLine(FNumPdt, "$R  " & 6)                               'ＰＦＭファイルの枚数
                        PrintLine(FNumPdt, "$0  " & "2行.pfm")
                        PrintLine(FNumPdt, "00    " & TitleUR(Men(i).Zo) & "フーチングハンチ")
                    End If


                    ' The base level here is the footing tip height from GetFuSentan rather than
                    ' tei. The single-element arrays go through CalHH345 with a count of 1, and
                    ' its result overwrites VA and GA for this face.
                    CalHHantiDash(A, B, C, D, HB, WB, SSS(0), GGG(0), frmMain.GetFuSentan(Men(i).Zo))

                    Men(i).VA = CalHH345(1, GGG, SSS, GG, FNumPdt)
                    Men(i).GA = GG
                    If FNumPdt > 0 Then
                        PrintLine(FNumPdt, "$0  " & "1行.pfm")
                    End If

                End If
            Next
        End If


        '個別の接合ハンチ** 重心三角柱－三角錐方式 ************************************************        'type=1   外側2頂点、末尾2頂点
        ColorN = -1
        ' This joint-haunch section has its own header (count 14) because ColorN was reset to -1
        ' before it. Like the horizontal haunches, it skips whole cells.
        For i = 0 To MenN - 1 Step 1
            If Men(i).Type = 隔室 AndAlso Men(i).Zo <> 全体 Then   'type=1               (1,1)以外
                Dim TitleUR2 As String = RowAlp(RNumA - Men(i).VNo - 1) & ColAlp(Men(i).HNo)
                If Men(i).Type = 底面台形部 Then
                    If Men(i).ZoAA <> 1 Then
                        TitleUR2 = "A" & ColAlp(Men(i).HNo)
                    Else
                        TitleUR2 = "A" & ColAlp(Men(i).HNo) & "'"
                    End If
                End If
                Dim pp1, pp3 As Hensu.PointF_
                Dim SS(4) As Double
                Dim GGG(4) As PointF_
                Dim KK1 As Integer

                If FNumPdt > 0 Then
                    If ColorN < 0 Then
                        PrintLine(FNumPdt, "$R  " & 14)                               'ＰＦＭファイルの枚数
                        PrintLine(FNumPdt, "$0  " & "1行.pfm")
                        PrintLine(FNumPdt, "00    個別の接合ハンチの体積、重心は三角柱－三角錐として求める")
                        ColorN = 1
                    Else
                        PrintLine(FNumPdt, "$R  " & 13)                               'ＰＦＭファイルの枚数
                    End If
                    PrintLine(FNumPdt, "$0  " & "2行.pfm")
                    PrintLine(FNumPdt, "00    接合ハンチ" & TitleUR2)
                End If


                ' For each corner, the triple XH, YH, SH, with Hanti as both sizes and base level
                ' tei, gives one piece. CalHH345 merges the pieces into VSH and GSH.
                For KK1 = 0 To Men(i).N - 1 Step 1
                    Dim pet As Hensu.PointF_

                    pet = Men(i).XH(KK1)
                    pp1 = Men(i).YH(KK1)                              '  ａに意匠的につけ加えた

                    pp3 = Men(i).SH(KK1)
                    CalSHanti(pet, pp1, pp3, Hensu.Atu.Hanti, Hensu.Atu.Hanti, SS(KK1), GGG(KK1), tei)

                Next

                Men(i).VSH = CalHH345(Men(i).N, GGG, SS, GG, FNumPdt)
                Men(i).GSH = GG

            End If
        Next

        ' The function always returns 0; its real results are the Men fields written above.
        Return 0
    End Function

End Module
