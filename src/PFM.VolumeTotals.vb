' Computes the grand total of volume and volume-weighted centroid terms over the enabled concrete
' parts, stores it in the global KSumT, and can also write a per-part CSV and report lines. When
' FNumPdt is positive, the CSV is written first, then the totals are accumulated, then report
' records go to the already-open file number FNumPdt. Both the CSV and the sum branch on
' frmMain.GetKtype: type 2 uses a fixed set of part globals plus haunch arrays, and any other type
' uses KT, YT, per-compartment data, footings and slits. All part data are module-level VGPara
' globals filled elsewhere and are only read here.
Option Strict Off
Option Explicit On
Partial Module PFM
    ' 集計
    Public Function Put_VGHyou_All_Sum(ByVal FNumPdt As Integer)
        ' Running total: each VGAdd result replaces TSum, so after the loops it holds the combined
        ' value of every part added.
        Dim TSum As VGPara
        ' Holds the part whose row is being printed, so every CSV line below can use the same
        ' field order: volume, centroid X/Y/Z, then volume times centroid X/Y/Z.
        Dim AVG As VGPara
        ' Both are 8-element String arrays, indexed 0 to 7, pairing a row letter A–H with a column
        ' digit 1–8 to build compartment labels.
        Dim NoName1(7), NoName2(7) As String
        Dim IC As Integer, IR As Integer
        Dim I As Integer
        Dim ikast As String
        Dim kname As String

        TSum.ini()
        ' Sw = 1 is the flag this routine tests on every part before including it, so the stored
        ' total carries the same enabled marker.
        TSum.Sw = 1

        NoName1(0) = "A" : NoName2(0) = "1"
        NoName1(1) = "B" : NoName2(1) = "2"
        NoName1(2) = "C" : NoName2(2) = "3"
        NoName1(3) = "D" : NoName2(3) = "4"
        NoName1(4) = "E" : NoName2(4) = "5"
        NoName1(5) = "F" : NoName2(5) = "6"
        NoName1(6) = "G" : NoName2(6) = "7"
        NoName1(7) = "H" : NoName2(7) = "8"

        ' A zero or negative file number skips both the CSV and the report output, but the total
        ' is still computed and stored in KSumT.
        If FNumPdt > 0 Then
            IC = FreeFile()
            ' Output mode creates or overwrites GSumCSV.CSV in BRINERIA_PATH on every call.
            FileOpen(IC, BRINERIA_PATH + "\GSumCSV.CSV", OpenMode.Output)
            ' Ten columns; rows for whole parts leave columns 2 and 3 empty, and compartment rows
            ' fill them with the label and KNo.
            PrintLine(IC, "名称,,,体積,G.X,G.Y,G.Z,V･G.X,V･G.Y,V･G.Z")

            ' The CSV branch here must stay consistent with the summing branch further down, which
            ' tests the same GetKtype value.
            If frmMain.GetKtype <> 2 Then
                If KT.Sw = 1 Then
                    AVG = KT
                    ikast = "堤体部"

                    PrintLine(IC, ikast + ",,," & AVG.V & "," & AVG.G.X & "," & AVG.G.Y & "," & AVG.G.Z & "," & AVG.VG.X & "," & AVG.VG.Y & "," & AVG.VG.Z)
                End If
                If YT.Sw = 1 Then
                    AVG = YT
                    ikast = "遊水部"
                    PrintLine(IC, ikast + ",,," & AVG.V & "," & AVG.G.X & "," & AVG.G.Y & "," & AVG.G.Z & "," & AVG.VG.X & "," & AVG.VG.Y & "," & AVG.VG.Z)
                End If

                ' Only Men entries with Type = 1 produce rows, four per compartment: body,
                ' vertical haunch, horizontal haunch and joint haunch.
                For I = 0 To MenN - 1
                    If Men(I).Type = 1 Then

                        ' The letter index counts down from RNumA. Example: RNumA = 3, VNo = 0,
                        ' HNo = 1 gives index 2 and 1, so "C" + "2" = "C2". RNumA - VNo - 1 and
                        ' HNo must stay within 0 to 7, or the array access fails.
                        kname = NoName1(RNumA - Men(I).VNo - 1) + NoName2(Men(I).HNo)

                        ikast = "隔室"
                        PrintLine(IC, ikast + "," + kname + "," & Men(I).KNo & "," & Men(I).VA & "," & Men(I).GA.X & "," & Men(I).GA.Y & "," & Men(I).GA.Z & "," & Men(I).VGA.X & "," & Men(I).VGA.Y & "," & Men(I).VGA.Z)

                        ' For the haunch rows the label is appended to the name in column 1 and
                        ' also written in column 2.
                        ikast = "鉛直ハンチ" + kname
                        PrintLine(IC, ikast + "," + kname + "," & Men(I).KNo & "," & Men(I).VVH & "," & Men(I).GVH.X & "," & Men(I).GVH.Y & "," & Men(I).GVH.Z & "," & Men(I).VGVH.X & "," & Men(I).VGVH.Y & "," & Men(I).VGVH.Z)

                        ikast = "水平ハンチ" + kname
                        PrintLine(IC, ikast + "," + kname + "," & Men(I).KNo & "," & Men(I).VHH & "," & Men(I).GHH.X & "," & Men(I).GHH.Y & "," & Men(I).GHH.Z & "," & Men(I).VGHH.X & "," & Men(I).VGHH.Y & "," & Men(I).VGHH.Z)

                        ikast = "接合ハンチ" + kname

                        PrintLine(IC, ikast + "," + kname + "," & Men(I).KNo & "," & Men(I).VSH & "," & Men(I).GSH.X & "," & Men(I).GSH.Y & "," & Men(I).GSH.Z & "," & Men(I).VGSH.X & "," & Men(I).VGSH.Y & "," & Men(I).VGSH.Z)

                    End If

                Next I
                For I = 0 To 1
                    If KF(I).Sw = 1 Then
                        AVG = KF(I)
                        ikast = "フーチング" + TitleUR(I)
                        PrintLine(IC, ikast + ",,," & AVG.V & "," & AVG.G.X & "," & AVG.G.Y & "," & AVG.G.Z & "," & AVG.VG.X & "," & AVG.VG.Y & "," & AVG.VG.Z)
                    End If
                Next I
                For I = 0 To 1
                    If KFH(I).Sw = 1 Then
                        AVG = KFH(I)
                        ikast = "フーチングハンチ" + TitleUR(I)
                        PrintLine(IC, ikast + ",,," & AVG.V & "," & AVG.G.X & "," & AVG.G.Y & "," & AVG.G.Z & "," & AVG.VG.X & "," & AVG.VG.Y & "," & AVG.VG.Z)
                    End If
                Next I
                ' 48 slit slots; the slot index is appended in decimal, so slot 5 prints as
                ' "スリット5".
                For I = 0 To 47
                    If KSlit(I).Sw = 1 Then
                        AVG = KSlit(I)
                        ikast = "スリット" & I
                        PrintLine(IC, ikast + ",,," & AVG.V & "," & AVG.G.X & "," & AVG.G.Y & "," & AVG.G.Z & "," & AVG.VG.X & "," & AVG.VG.Y & "," & AVG.VG.Z)
                    End If
                Next I
                For I = 0 To 47
                    If KSlit_K(I).Sw = 1 Then
                        AVG = KSlit_K(I)
                        ikast = "隔壁スリット" & I
                        PrintLine(IC, ikast + ",,," & AVG.V & "," & AVG.G.X & "," & AVG.G.Y & "," & AVG.G.Z & "," & AVG.VG.X & "," & AVG.VG.Y & "," & AVG.VG.Z)
                    End If
                Next I
            Else
                ' In type 2 these eleven parts are printed without checking Sw, which matches the
                ' summing branch, where they are also added without a check.
                AVG = KTB
                ikast = "底版"
                PrintLine(IC, ikast + ",,," & AVG.V & "," & AVG.G.X & "," & AVG.G.Y & "," & AVG.G.Z & "," & AVG.VG.X & "," & AVG.VG.Y & "," & AVG.VG.Z)
                AVG = KMn
                ikast = "前壁直立部"
                PrintLine(IC, ikast + ",,," & AVG.V & "," & AVG.G.X & "," & AVG.G.Y & "," & AVG.G.Z & "," & AVG.VG.X & "," & AVG.VG.Y & "," & AVG.VG.Z)
                AVG = KM3
                ikast = "前壁接合部"
                PrintLine(IC, ikast + ",,," & AVG.V & "," & AVG.G.X & "," & AVG.G.Y & "," & AVG.G.Z & "," & AVG.VG.X & "," & AVG.VG.Y & "," & AVG.VG.Z)
                AVG = KMS
                ikast = "前壁傾斜部"
                PrintLine(IC, ikast + ",,," & AVG.V & "," & AVG.G.X & "," & AVG.G.Y & "," & AVG.G.Z & "," & AVG.VG.X & "," & AVG.VG.Y & "," & AVG.VG.Z)
                AVG = KKo
                ikast = "後壁"
                PrintLine(IC, ikast + ",,," & AVG.V & "," & AVG.G.X & "," & AVG.G.Y & "," & AVG.G.Z & "," & AVG.VG.X & "," & AVG.VG.Y & "," & AVG.VG.Z)
                AVG = KSk
                ikast = "法直側壁矩形部"
                PrintLine(IC, ikast + ",,," & AVG.V & "," & AVG.G.X & "," & AVG.G.Y & "," & AVG.G.Z & "," & AVG.VG.X & "," & AVG.VG.Y & "," & AVG.VG.Z)
                AVG = KS3
                ikast = "法直側壁除外部"
                PrintLine(IC, ikast + ",,," & AVG.V & "," & AVG.G.X & "," & AVG.G.Y & "," & AVG.G.Z & "," & AVG.VG.X & "," & AVG.VG.Y & "," & AVG.VG.Z)
                AVG = KK11
                ikast = "法平隔壁－第一隔壁"
                PrintLine(IC, ikast + ",,," & AVG.V & "," & AVG.G.X & "," & AVG.G.Y & "," & AVG.G.Z & "," & AVG.VG.X & "," & AVG.VG.Y & "," & AVG.VG.Z)
                AVG = KK1E
                ikast = "法平隔壁－その他"
                PrintLine(IC, ikast + ",,," & AVG.V & "," & AVG.G.X & "," & AVG.G.Y & "," & AVG.G.Z & "," & AVG.VG.X & "," & AVG.VG.Y & "," & AVG.VG.Z)
                AVG = KKAK
                ikast = "法直隔壁－その他矩形部"
                PrintLine(IC, ikast + ",,," & AVG.V & "," & AVG.G.X & "," & AVG.G.Y & "," & AVG.G.Z & "," & AVG.VG.X & "," & AVG.VG.Y & "," & AVG.VG.Z)
                AVG = KKA3
                ikast = "法直隔壁－その他除外部"
                PrintLine(IC, ikast + ",,," & AVG.V & "," & AVG.G.X & "," & AVG.G.Y & "," & AVG.G.Z & "," & AVG.VG.X & "," & AVG.VG.Y & "," & AVG.VG.Z)
                ' Only column 0 of the second dimension of KVH, KHH and KSH is read, here and in
                ' the sums.
                For I = 0 To 63
                    If KVH(I, 0).Sw = 1 Then
                        AVG = KVH(I, 0)
                        ikast = "鉛直ハンチ－通常部(Ｃ室以降)" & I
                        PrintLine(IC, ikast + ",,," & AVG.V & "," & AVG.G.X & "," & AVG.G.Y & "," & AVG.G.Z & "," & AVG.VG.X & "," & AVG.VG.Y & "," & AVG.VG.Z)
                    End If
                Next I
                ' The four B-room and A-room vertical haunch arrays have 8 slots each and are used
                ' only in type 2.
                For I = 0 To 7
                    If KVHBn(I).Sw = 1 Then
                        AVG = KVHBn(I)
                        ikast = "鉛直ハンチ－Ｂ室通常側" & I
                        PrintLine(IC, ikast + ",,," & AVG.V & "," & AVG.G.X & "," & AVG.G.Y & "," & AVG.G.Z & "," & AVG.VG.X & "," & AVG.VG.Y & "," & AVG.VG.Z)
                    End If
                Next I
                For I = 0 To 7
                    If KVHB1(I).Sw = 1 Then
                        AVG = KVHB1(I)
                        ikast = "鉛直ハンチ－Ｂ室第一隔壁側" & I
                        PrintLine(IC, ikast + ",,," & AVG.V & "," & AVG.G.X & "," & AVG.G.Y & "," & AVG.G.Z & "," & AVG.VG.X & "," & AVG.VG.Y & "," & AVG.VG.Z)
                    End If
                Next I
                For I = 0 To 7
                    If KVHA1(I).Sw = 1 Then
                        AVG = KVHA1(I)
                        ikast = "鉛直ハンチ－Ａ室前壁傾斜部" & I
                        PrintLine(IC, ikast + ",,," & AVG.V & "," & AVG.G.X & "," & AVG.G.Y & "," & AVG.G.Z & "," & AVG.VG.X & "," & AVG.VG.Y & "," & AVG.VG.Z)
                    End If
                Next I
                For I = 0 To 7
                    If KVHAS(I).Sw = 1 Then
                        AVG = KVHAS(I)
                        ikast = "鉛直ハンチ－Ａ室前壁異形形状" & I
                        PrintLine(IC, ikast + ",,," & AVG.V & "," & AVG.G.X & "," & AVG.G.Y & "," & AVG.G.Z & "," & AVG.VG.X & "," & AVG.VG.Y & "," & AVG.VG.Z)
                    End If
                Next I
                For I = 0 To 63
                    If KHH(I, 0).Sw = 1 Then
                        AVG = KHH(I, 0)
                        ikast = "水平ハンチ" & I
                        PrintLine(IC, ikast + ",,," & AVG.V & "," & AVG.G.X & "," & AVG.G.Y & "," & AVG.G.Z & "," & AVG.VG.X & "," & AVG.VG.Y & "," & AVG.VG.Z)
                    End If
                Next I
                For I = 0 To 63
                    If KSH(I, 0).Sw = 1 Then
                        AVG = KSH(I, 0)
                        ikast = "接合ハンチ" & I
                        PrintLine(IC, ikast + ",,," & AVG.V & "," & AVG.G.X & "," & AVG.G.Y & "," & AVG.G.Z & "," & AVG.VG.X & "," & AVG.VG.Y & "," & AVG.VG.Z)
                    End If
                Next I
                'Add 08/10/20 全打ちフーチング
                For I = 0 To 1
                    ' Same footing and footing-haunch rows as in the other branch, so the footings
                    ' appear in the CSV for both types.
                    If KF(I).Sw = 1 Then
                        AVG = KF(I)
                        ikast = "フーチング" + TitleUR(I)
                        PrintLine(IC, ikast + ",,," & AVG.V & "," & AVG.G.X & "," & AVG.G.Y & "," & AVG.G.Z & "," & AVG.VG.X & "," & AVG.VG.Y & "," & AVG.VG.Z)
                    End If
                Next I
                For I = 0 To 1
                    If KFH(I).Sw = 1 Then
                        AVG = KFH(I)
                        ikast = "フーチングハンチ" + TitleUR(I)
                        PrintLine(IC, ikast + ",,," & AVG.V & "," & AVG.G.X & "," & AVG.G.Y & "," & AVG.G.Z & "," & AVG.VG.X & "," & AVG.VG.Y & "," & AVG.VG.Z)
                    End If
                Next I

            End If
            ' The CSV must be closed before the report lines are written, because they go to a
            ' different file number.
            FileClose(IC)
        End If

        ' The summing mirrors the CSV branch, and parts with Sw other than 1 are left out of the
        ' total.
        If frmMain.GetKtype <> 2 Then
            If KT.Sw = 1 Then TSum = VGAdd(TSum, KT)

            If YT.Sw = 1 Then TSum = VGAdd(TSum, YT)

            ' In this branch compartment volumes enter the total through KK(I, 0), while the CSV
            ' rows above come from Men, so the two are read from different arrays.
            For I = 0 To 63
                If KK(I, 0).Sw = 1 Then TSum = VGAdd(TSum, KK(I, 0))

            Next I
            For I = 0 To 63
                If KVH(I, 0).Sw = 1 Then TSum = VGAdd(TSum, KVH(I, 0))

            Next I
            For I = 0 To 63
                If KHH(I, 0).Sw = 1 Then TSum = VGAdd(TSum, KHH(I, 0))

            Next I
            For I = 0 To 63
                If KSH(I, 0).Sw = 1 Then TSum = VGAdd(TSum, KSH(I, 0))

            Next I

            ' Footings and slits are added after the compartments and haunches; the final total
            ' only depends on which parts are added.
            For I = 0 To 1
                If KF(I).Sw = 1 Then TSum = VGAdd(TSum, KF(I))

            Next I
            For I = 0 To 1
                If KFH(I).Sw = 1 Then TSum = VGAdd(TSum, KFH(I))
            Next I
            For I = 0 To 47
                If KSlit(I).Sw = 1 Then TSum = VGAdd(TSum, KSlit(I))
            Next I
            For I = 0 To 47
                If KSlit_K(I).Sw = 1 Then TSum = VGAdd(TSum, KSlit_K(I))
            Next I
        Else
            ' Type 2 adds these fixed parts unconditionally, then the Sw-checked haunch and
            ' footing arrays.
            TSum = VGAdd(TSum, KTB)
            TSum = VGAdd(TSum, KMn)
            TSum = VGAdd(TSum, KM3)
            TSum = VGAdd(TSum, KMS)
            TSum = VGAdd(TSum, KKo)
            TSum = VGAdd(TSum, KSk)
            TSum = VGAdd(TSum, KS3)
            TSum = VGAdd(TSum, KK11)
            TSum = VGAdd(TSum, KK1E)
            TSum = VGAdd(TSum, KKAK)
            TSum = VGAdd(TSum, KKA3)
            For I = 0 To 63
                If KVH(I, 0).Sw = 1 Then TSum = VGAdd(TSum, KVH(I, 0))
            Next I
            For I = 0 To 7
                If KVHBn(I).Sw = 1 Then TSum = VGAdd(TSum, KVHBn(I))
            Next I
            For I = 0 To 7
                If KVHB1(I).Sw = 1 Then TSum = VGAdd(TSum, KVHB1(I))
            Next I
            For I = 0 To 7
                If KVHA1(I).Sw = 1 Then TSum = VGAdd(TSum, KVHA1(I))
            Next I
            For I = 0 To 7
                If KVHAS(I).Sw = 1 Then TSum = VGAdd(TSum, KVHAS(I))
            Next I
            For I = 0 To 63
                If KHH(I, 0).Sw = 1 Then TSum = VGAdd(TSum, KHH(I, 0))
            Next I
            For I = 0 To 63
                If KSH(I, 0).Sw = 1 Then TSum = VGAdd(TSum, KSH(I, 0))
            Next I

            For I = 0 To 1
                If KF(I).Sw = 1 Then TSum = VGAdd(TSum, KF(I))
            Next I

            For I = 0 To 1
                If KFH(I).Sw = 1 Then TSum = VGAdd(TSum, KFH(I))
            Next I

        End If

        ' KSumT is set on every call, including when FNumPdt is zero, so later code reading KSumT
        ' sees the latest total.
        KSumT = TSum
        If FNumPdt > 0 Then
            ' Each record is a code followed by two spaces and a value. The three $0 lines reuse
            ' the G表Body2.pfm template, the last with /F, and each is followed by its own field
            ' lines.
            PrintLine(FNumPdt, "$R  3")
            PrintLine(FNumPdt, "$0  G表Body2.pfm")
            ' The total is split over three template blocks: VG.X alone in the first, the label,
            ' volume and VG.Y in the second, and VG.Z in the /F block. The file is written in
            ' sequence, so this order must be kept.
            PrintLine(FNumPdt, "03  " & Format_DP(12, 3, TSum.VG.X))

            PrintLine(FNumPdt, "$0  G表Body2.pfm")
            PrintLine(FNumPdt, "00  合計")
            PrintLine(FNumPdt, "01  " & Format_DP(10, 3, TSum.V))
            PrintLine(FNumPdt, "03  " & Format_DP(12, 3, TSum.VG.Y))

            PrintLine(FNumPdt, "$0  G表Body2.pfm /F")
            PrintLine(FNumPdt, "03  " & Format_DP(12, 3, TSum.VG.Z))

            ' $H follows the last template block and ends this group of records.
            PrintLine(FNumPdt, "$H")
        End If

        ' The function has no As clause, so under Option Strict Off it returns Object; it always
        ' returns 0, so its result carries no status.
        Return 0
    End Function
End Module
