' Computes the volume, centroid and first moment (volume times centroid, per axis) of each
' concrete part of a type A body and stores them for later use. It also writes them as G-table
' records to an open file when FNumPdt is positive. Work runs in a fixed order: the bottom slab;
' the front wall's upright, sloped and shoulder parts; the rear wall; the side walls, with a
' subtracted triangle; partitions chosen by RNumA and RNum1; the haunch loops over Men; and the
' footing parts when GetKtype() is at most 2. Each part's result goes into a module-level record
' (Sw, G, V, VG) and, for haunches and footings, into fields of its Men entry. The scratch
' dimensions VP1 to VP3 carry over between blocks, so reordering blocks changes results. The
' function reads Atu, Keisya, KihonP1 to KihonP3, KTakasa, Men and the partition counts, which
' must be set before the call.
Partial Module PFM

    ''' <summary>
    ''' Every part follows the same pattern: set VP1 to VP3 from the geometry, form the volume
    ''' Keimi, and form the centroid VGGo. Each component of VGJoGo is then Keimi times that
    ''' centroid component, and each value goes through funMarume(…, 0.001, 0) before it is reused.
    ''' Output happens only when FNumPdt &gt; 0, so a call with 0 just fills the stored records. The
    ''' function always returns 0, as an Object because no return type is declared.
    ''' </summary>
    Public Function Put_VGHyou_All_A(ByVal FNumPdt As Integer)
        'A全体　G表への記載

        Dim vJo(7) As String
        ' Column digits for haunch labels, indexed by HNo, which must stay in 0..7.
        Dim vJs(7) As String
        Dim i, n As Integer
        Dim Ken, Keimi As Double
        'Ken　底版の形状と数量
        'Keimi　架台（敬身）の形状と数量
        Dim Moji As String
        Dim W, H, VP1, VP2, VP3 As Double
        Dim VGTei, VGGo, VGJoTei, VGJoGo As PointF_

        vJo(0) = "A"
        vJo(1) = "B"
        vJo(2) = "C"
        vJo(3) = "D"
        vJo(4) = "E"
        vJo(5) = "F"
        vJo(6) = "G"
        vJo(7) = "H"

        vJs(0) = "1"
        vJs(1) = "2"
        vJs(2) = "3"
        vJs(3) = "4"
        vJs(4) = "5"
        vJs(5) = "6"
        vJs(6) = "7"
        vJs(7) = "8"

        ' W is used below as the slab thickness: the slab's Z centroid is W/2, and every wall
        ' starts at Z = W.
        W = Atu.Tei
        ' H is the overall height; wall heights are H - W, minus slope or partition offsets where
        ' those apply.
        H = KTakasa

        ' The header records go out once, before any part rows, and only when an output file
        ' number is given.
        If (FNumPdt > 0) Then
            PrintLine(FNumPdt, "$R  8")
            PrintLine(FNumPdt, "$H  G表H2.pfm")
            PrintLine(FNumPdt, "$0  G表H2.pfm")
        End If

        '底板	
        '底版コンクリートV   
        VP1 = funMarume(KihonP2.X - KihonP1.X, 0.001, 0)
        VP2 = funMarume(KihonP3.Y - KihonP1.Y, 0.001, 0)
        VP3 = W

        Ken = funMarume(VP1 * VP2 * VP3, 0.001, 0)
        '底版コンクリート重心G   
        VGTei.X = funMarume((KihonP2.X + KihonP1.X) / 2, 0.001, 0)
        VGTei.Y = funMarume((KihonP3.Y + KihonP1.Y) / 2, 0.001, 0)
        VGTei.Z = funMarume(W / 2, 0.001, 0)

        '底版コンクリートmg=V・rg   
        VGJoTei.X = funMarume(Ken * VGTei.X, 0.001, 0)
        VGJoTei.Y = funMarume(Ken * VGTei.Y, 0.001, 0)
        VGJoTei.Z = funMarume(Ken * VGTei.Z, 0.001, 0)

        ' Each part writes three template rows. The first holds the X centroid and X moment. The
        ' second holds the dimension expression, the volume, the Y centroid and the Y moment. The
        ' third, marked /F, holds the Z centroid and Z moment.
        If (FNumPdt > 0) Then
            PrintLine(FNumPdt, "$R  3")
            PrintLine(FNumPdt, "$0  G表Body2.pfm")
            PrintLine(FNumPdt, "02  " & Format_DP(6, 3, VGTei.X))
            PrintLine(FNumPdt, "03  " & Format_DP(12, 3, VGJoTei.X))

            PrintLine(FNumPdt, "$0  G表Body2.pfm")
            PrintLine(FNumPdt, "00  底版")
            PrintLine(FNumPdt, "10  " & Format_DP(6, 3, VP1))
            PrintLine(FNumPdt, "11  × ")
            PrintLine(FNumPdt, "12  " & Format_DP(6, 3, VP2))
            PrintLine(FNumPdt, "13  × ")
            PrintLine(FNumPdt, "14  " & Format_DP(6, 3, VP3))
            PrintLine(FNumPdt, "01  " & Format_DP(10, 3, Ken))

            PrintLine(FNumPdt, "02  " & Format_DP(6, 3, VGTei.Y))
            PrintLine(FNumPdt, "03  " & Format_DP(12, 3, VGJoTei.Y))
            PrintLine(FNumPdt, "$0  G表Body2.pfm /F")
            PrintLine(FNumPdt, "02  " & Format_DP(6, 3, VGTei.Z))
            PrintLine(FNumPdt, "03  " & Format_DP(12, 3, VGJoTei.Z))
        End If

        ' Sw = 1 marks the record as filled for this run; G, V and VG hold the centroid, volume
        ' and moment just computed.
        KTB.Sw = 1
        KTB.G = VGTei
        KTB.V = Ken
        KTB.VG = VGJoTei

        '前壁立　上
        '前壁直立部の形状

        VGGo.X = frmMain.GetGHeki(VP1, 1)

        VP2 = Atu.Mae
        ' The upright part stops below the sloped top region, so its height is H - W -
        ' Keisya.VMae. Example: H = 3, W = 0.5 and VMae = 0.5 give 2.0, with a Z centroid at 0.5 +
        ' 2.0/2 = 1.5.
        VP3 = funMarume(H - W - Keisya.VMae, 0.001, 0)

        Keimi = funMarume(VP1 * VP2 * VP3, 0.001, 0)

        ' The upright part is the strip of thickness Atu.Mae against the KihonP3.Y edge, so its Y
        ' centroid lies half that thickness inside the edge.
        VGGo.Y = funMarume(KihonP3.Y - Atu.Mae / 2, 0.001, 0)
        VGGo.Z = funMarume(W + (H - W - Keisya.VMae) / 2, 0.001, 0)
        VGJoGo.X = funMarume(Keimi * VGGo.X, 0.001, 0)
        VGJoGo.Y = funMarume(Keimi * VGGo.Y, 0.001, 0)
        VGJoGo.Z = funMarume(Keimi * VGGo.Z, 0.001, 0)

        If (FNumPdt > 0) Then
            PrintLine(FNumPdt, "$R  3")
            PrintLine(FNumPdt, "$0  G表Body2.pfm")
            PrintLine(FNumPdt, "00  前壁")
            PrintLine(FNumPdt, "02  " & Format_DP(6, 3, VGGo.X))
            PrintLine(FNumPdt, "03  " & Format_DP(12, 3, VGJoGo.X))

            PrintLine(FNumPdt, "$0  G表Body2.pfm")
            PrintLine(FNumPdt, "00  直立部")
            PrintLine(FNumPdt, "10  " & Format_DP(6, 3, VP1))
            PrintLine(FNumPdt, "11  × ")
            PrintLine(FNumPdt, "12  " & Format_DP(6, 3, VP2))
            PrintLine(FNumPdt, "13  × ")
            PrintLine(FNumPdt, "14  " & Format_DP(6, 3, VP3))
            PrintLine(FNumPdt, "01  " & Format_DP(10, 3, Keimi))

            PrintLine(FNumPdt, "02  " & Format_DP(6, 3, VGGo.Y))
            PrintLine(FNumPdt, "03  " & Format_DP(12, 3, VGJoGo.Y))
            PrintLine(FNumPdt, "$0  G表Body2.pfm /F")
            PrintLine(FNumPdt, "02  " & Format_DP(6, 3, VGGo.Z))
            PrintLine(FNumPdt, "03  " & Format_DP(12, 3, VGJoGo.Z))
        End If

        KMn.Sw = 1
        KMn.G = VGGo
        KMn.V = Keimi
        KMn.VG = VGJoGo

        '前壁傾斜　上
        '前壁傾斜部の形状

        VGGo.X = frmMain.GetGHeki(VP1, 1)

        ' The joint part is a triangular prism with legs HAtu - Mae (horizontal) and VDash
        ' (vertical), hence the 0.5 factor in the volume.
        VP2 = funMarume(Keisya.HAtu - Atu.Mae, 0.001, 0)
        VP3 = Keisya.VDash
        Keimi = funMarume(0.5 * VP3 * VP2 * VP1, 0.001, 0)

        ' For a right triangle the centroid sits one third of each leg from the right-angle
        ' corner. That is why VP2/3 and VP3/3 are measured from the inner face of the upright part
        ' and from H - VMae.
        VGGo.Y = funMarume(KihonP3.Y - Atu.Mae - VP2 / 3, 0.001, 0)
        VGGo.Z = funMarume(H - Keisya.VMae - VP3 / 3, 0.001, 0)
        VGJoGo.X = funMarume(Keimi * VGGo.X, 0.001, 0)
        VGJoGo.Y = funMarume(Keimi * VGGo.Y, 0.001, 0)
        VGJoGo.Z = funMarume(Keimi * VGGo.Z, 0.001, 0)

        If (FNumPdt > 0) Then
            PrintLine(FNumPdt, "$R  3")
            PrintLine(FNumPdt, "$0  G表Body2.pfm")
            PrintLine(FNumPdt, "00  前壁")
            PrintLine(FNumPdt, "02  " & Format_DP(6, 3, VGGo.X))
            PrintLine(FNumPdt, "03  " & Format_DP(12, 3, VGJoGo.X))

            PrintLine(FNumPdt, "$0  G表Body2.pfm")
            PrintLine(FNumPdt, "00  接合部")
            PrintLine(FNumPdt, "10  0.5× ")
            PrintLine(FNumPdt, "11  " & Format_DP(6, 3, VP3))
            PrintLine(FNumPdt, "12  × ")
            PrintLine(FNumPdt, "13  " & Format_DP(6, 3, VP2))
            PrintLine(FNumPdt, "14  × ")
            PrintLine(FNumPdt, "15  " & Format_DP(6, 3, VP1))
            PrintLine(FNumPdt, "01  " & Format_DP(10, 3, Keimi))

            PrintLine(FNumPdt, "02  " & Format_DP(6, 3, VGGo.Y))
            PrintLine(FNumPdt, "03  " & Format_DP(12, 3, VGJoGo.Y))
            PrintLine(FNumPdt, "$0  G表Body2.pfm /F")
            PrintLine(FNumPdt, "02  " & Format_DP(6, 3, VGGo.Z))
            PrintLine(FNumPdt, "03  " & Format_DP(12, 3, VGJoGo.Z))
        End If

        KM3.Sw = 1
        KM3.G = VGGo
        KM3.V = Keimi
        KM3.VG = VGJoGo

        '外部の肩 

        VGGo.X = frmMain.GetGHeki(VP1, 1)

        ' The shoulder is treated as a box of HAtu by VMae along the full X extent VP1, sitting at
        ' the top of the wall.
        VP2 = funMarume(Keisya.HAtu, 0.001, 0)
        VP3 = Keisya.VMae

        Keimi = funMarume(VP2 * VP3 * VP1, 0.001, 0)

        ' The Y centroid uses the mean of HMae and HAtu, measured in from the KihonP3.Y edge.
        VGGo.Y = funMarume(KihonP3.Y - (Keisya.HMae + Keisya.HAtu) / 2, 0.001, 0)
        VGGo.Z = funMarume(H - Keisya.VMae / 2, 0.001, 0)
        VGJoGo.X = funMarume(Keimi * VGGo.X, 0.001, 0)
        VGJoGo.Y = funMarume(Keimi * VGGo.Y, 0.001, 0)
        VGJoGo.Z = funMarume(Keimi * VGGo.Z, 0.001, 0)

        If (FNumPdt > 0) Then
            PrintLine(FNumPdt, "$R  3")
            PrintLine(FNumPdt, "$0  G表Body2.pfm")
            PrintLine(FNumPdt, "00  前壁")
            PrintLine(FNumPdt, "02  " & Format_DP(6, 3, VGGo.X))
            PrintLine(FNumPdt, "03  " & Format_DP(12, 3, VGJoGo.X))

            PrintLine(FNumPdt, "$0  G表Body2.pfm")
            PrintLine(FNumPdt, "00  傾斜部")
            PrintLine(FNumPdt, "10  " & Format_DP(6, 3, VP2))
            PrintLine(FNumPdt, "11  × ")
            PrintLine(FNumPdt, "12  " & Format_DP(6, 3, VP3))
            PrintLine(FNumPdt, "13  × ")
            PrintLine(FNumPdt, "14  " & Format_DP(6, 3, VP1))
            PrintLine(FNumPdt, "01  " & Format_DP(10, 3, Keimi))

            PrintLine(FNumPdt, "02  " & Format_DP(6, 3, VGGo.Y))
            PrintLine(FNumPdt, "03  " & Format_DP(12, 3, VGJoGo.Y))
            PrintLine(FNumPdt, "$0  G表Body2.pfm /F")
            PrintLine(FNumPdt, "02  " & Format_DP(6, 3, VGGo.Z))
            PrintLine(FNumPdt, "03  " & Format_DP(12, 3, VGJoGo.Z))
        End If

        KMS.Sw = 1
        KMS.G = VGGo
        KMS.V = Keimi
        KMS.VG = VGJoGo

        '後壁
        VGGo.X = frmMain.GetGHeki(VP1, 1)

        VP2 = Atu.Kou
        VP3 = funMarume(H - W, 0.001, 0)

        Keimi = funMarume(VP1 * VP2 * VP3, 0.001, 0)

        ' The rear wall runs along the KihonP1.Y edge, so its Y centroid lies half its thickness
        ' Atu.Kou inside that edge; its Z range is W to H.
        VGGo.Y = funMarume(KihonP1.Y + VP2 / 2, 0.001, 0)
        VGGo.Z = funMarume(W + VP3 / 2, 0.001, 0)
        VGJoGo.X = funMarume(Keimi * VGGo.X, 0.001, 0)
        VGJoGo.Y = funMarume(Keimi * VGGo.Y, 0.001, 0)
        VGJoGo.Z = funMarume(Keimi * VGGo.Z, 0.001, 0)

        If (FNumPdt > 0) Then
            PrintLine(FNumPdt, "$R  3")
            PrintLine(FNumPdt, "$0  G表Body2.pfm")
            PrintLine(FNumPdt, "02  " & Format_DP(6, 3, VGGo.X))
            PrintLine(FNumPdt, "03  " & Format_DP(12, 3, VGJoGo.X))

            PrintLine(FNumPdt, "$0  G表Body2.pfm")
            PrintLine(FNumPdt, "00  後壁")
            PrintLine(FNumPdt, "10  " & Format_DP(6, 3, VP1))
            PrintLine(FNumPdt, "11  × ")
            PrintLine(FNumPdt, "12  " & Format_DP(6, 3, VP2))
            PrintLine(FNumPdt, "13  × ")
            PrintLine(FNumPdt, "14  " & Format_DP(6, 3, VP3))
            PrintLine(FNumPdt, "01  " & Format_DP(10, 3, Keimi))

            PrintLine(FNumPdt, "02  " & Format_DP(6, 3, VGGo.Y))
            PrintLine(FNumPdt, "03  " & Format_DP(12, 3, VGJoGo.Y))
            PrintLine(FNumPdt, "$0  G表Body2.pfm /F")
            PrintLine(FNumPdt, "02  " & Format_DP(6, 3, VGGo.Z))
            PrintLine(FNumPdt, "03  " & Format_DP(12, 3, VGJoGo.Z))
        End If

        KKo.Sw = 1
        KKo.G = VGGo
        KKo.V = Keimi
        KKo.VG = VGJoGo

        '側壁　外部

        '左右の側壁外面積
        n = 2
        ' From here VP1 no longer holds the slab's X extent; the partition block below reads VP1
        ' as Atu.SokuHyou.
        VP1 = Atu.SokuHyou
        VP2 = funMarume(KihonP3.Y - KihonP1.Y, 0.001, 0)
        VP3 = funMarume(H - W, 0.001, 0)
        Keimi = funMarume(VP1 * VP2 * VP3 * n, 0.001, 0)

        VGGo.X = funMarume((KihonP2.X + KihonP1.X) / 2, 0.001, 0)
        VGGo.Y = funMarume((KihonP3.Y + KihonP1.Y) / 2, 0.001, 0)
        VGGo.Z = funMarume(W + VP3 / 2, 0.001, 0)
        VGJoGo.X = funMarume(Keimi * VGGo.X, 0.001, 0)
        VGJoGo.Y = funMarume(Keimi * VGGo.Y, 0.001, 0)
        VGJoGo.Z = funMarume(Keimi * VGGo.Z, 0.001, 0)

        If (FNumPdt > 0) Then
            PrintLine(FNumPdt, "$R  3")
            PrintLine(FNumPdt, "$0  G表Body2.pfm")
            PrintLine(FNumPdt, "00  側壁")
            PrintLine(FNumPdt, "02  " & Format_DP(6, 3, VGGo.X))
            PrintLine(FNumPdt, "03  " & Format_DP(12, 3, VGJoGo.X))

            PrintLine(FNumPdt, "$0  G表Body2.pfm")
            PrintLine(FNumPdt, "00  矩形部")
            PrintLine(FNumPdt, "10  " & Format_DP(6, 3, VP1))
            PrintLine(FNumPdt, "11  × ")
            PrintLine(FNumPdt, "12  " & Format_DP(6, 3, VP2))
            PrintLine(FNumPdt, "13  × ")
            PrintLine(FNumPdt, "14  " & Format_DP(6, 3, VP3))
            PrintLine(FNumPdt, "15  × 2")
            PrintLine(FNumPdt, "01  " & Format_DP(10, 3, Keimi))

            PrintLine(FNumPdt, "02  " & Format_DP(6, 3, VGGo.Y))
            PrintLine(FNumPdt, "03  " & Format_DP(12, 3, VGJoGo.Y))
            PrintLine(FNumPdt, "$0  G表Body2.pfm /F")
            PrintLine(FNumPdt, "02  " & Format_DP(6, 3, VGGo.Z))
            PrintLine(FNumPdt, "03  " & Format_DP(12, 3, VGJoGo.Z))
        End If

        KSk.Sw = 1
        KSk.G = VGGo
        KSk.V = Keimi
        KSk.VG = VGJoGo

        '側壁　内面（前壁）外部
        '前壁傾斜部の除外部 
        n = 2
        VP1 = Atu.SokuHyou
        VP2 = Keisya.HMae
        VP3 = Keisya.VMae
        ' Example: SokuHyou = 0.3, HMae = 0.6 and VMae = 0.5 give -0.5 × 0.3 × 0.6 × 0.5 × 2 =
        ' -0.09.
        Keimi = funMarume(-0.5 * VP1 * VP2 * VP3 * n, 0.001, 0)

        VGGo.X = funMarume((KihonP2.X + KihonP1.X) / 2, 0.001, 0)
        VGGo.Y = funMarume(KihonP3.Y - Keisya.HMae / 3, 0.001, 0)
        VGGo.Z = funMarume(H - Keisya.VMae / 3, 0.001, 0)
        VGJoGo.X = funMarume(Keimi * VGGo.X, 0.001, 0)
        VGJoGo.Y = funMarume(Keimi * VGGo.Y, 0.001, 0)
        VGJoGo.Z = funMarume(Keimi * VGGo.Z, 0.001, 0)

        If (FNumPdt > 0) Then
            PrintLine(FNumPdt, "$R  3")
            PrintLine(FNumPdt, "$0  G表Body2.pfm")
            PrintLine(FNumPdt, "00  側壁")
            PrintLine(FNumPdt, "02  " & Format_DP(6, 3, VGGo.X))
            PrintLine(FNumPdt, "03  " & Format_DP(12, 3, VGJoGo.X))

            PrintLine(FNumPdt, "$0  G表Body2.pfm")
            PrintLine(FNumPdt, "00  除外部")
            PrintLine(FNumPdt, "10  -0.5× ")
            PrintLine(FNumPdt, "11  " & Format_DP(6, 3, VP1))
            PrintLine(FNumPdt, "12  × ")
            PrintLine(FNumPdt, "13  " & Format_DP(6, 3, VP2))
            PrintLine(FNumPdt, "14  × ")
            PrintLine(FNumPdt, "15  " & Format_DP(6, 3, VP3))
            PrintLine(FNumPdt, "16  × 2")
            PrintLine(FNumPdt, "01  " & Format_DP(10, 3, Keimi))

            PrintLine(FNumPdt, "02  " & Format_DP(6, 3, VGGo.Y))
            PrintLine(FNumPdt, "03  " & Format_DP(12, 3, VGJoGo.Y))
            PrintLine(FNumPdt, "$0  G表Body2.pfm /F")
            PrintLine(FNumPdt, "02  " & Format_DP(6, 3, VGGo.Z))
            PrintLine(FNumPdt, "03  " & Format_DP(12, 3, VGJoGo.Z))
        End If

        KS3.Sw = 1
        KS3.G = VGGo
        KS3.V = Keimi
        KS3.VG = VGJoGo

        '隔壁　下部  

        '法面角付き法線方向隔壁
        If (RNumA >= 2) Then
            ' VP1 at this point carries Atu.SokuHyou, left by the side-wall blocks, and that is
            ' what multiplies into Keimi below.
            VGGo.X = frmMain.GetGHeki(VP1, 1)

            VP2 = Atu.KakuHei
            VP3 = funMarume(H - W - Keisya.VK1, 0.001, 0)

            Keimi = funMarume(VP1 * VP2 * VP3, 0.001, 0)

            ' The partition's Y centroid sits half its thickness on the lower-Y side of the
            ' position GetKaku returns for index RNumA - 1.
            VGGo.Y = funMarume(frmMain.GetKaku((RNumA - 1), 1, 0) - VP2 / 2, 0.001, 0)
            VGGo.Z = funMarume(W + VP3 / 2, 0.001, 0)
            VGJoGo.X = funMarume(Keimi * VGGo.X, 0.001, 0)
            VGJoGo.Y = funMarume(Keimi * VGGo.Y, 0.001, 0)
            VGJoGo.Z = funMarume(Keimi * VGGo.Z, 0.001, 0)

            If (FNumPdt > 0) Then
                PrintLine(FNumPdt, "$R  3")
                PrintLine(FNumPdt, "$0  G表Body2.pfm")
                PrintLine(FNumPdt, "00  法平隔壁")
                PrintLine(FNumPdt, "02  " & Format_DP(6, 3, VGGo.X))
                PrintLine(FNumPdt, "03  " & Format_DP(12, 3, VGJoGo.X))

                PrintLine(FNumPdt, "$0  G表Body2.pfm")
                PrintLine(FNumPdt, "00  第一隔壁")
                PrintLine(FNumPdt, "10  " & Format_DP(6, 3, VP1))
                PrintLine(FNumPdt, "11  × ")
                PrintLine(FNumPdt, "12  " & Format_DP(6, 3, VP2))
                PrintLine(FNumPdt, "13  × ")
                PrintLine(FNumPdt, "14  " & Format_DP(6, 3, VP3))
                PrintLine(FNumPdt, "01  " & Format_DP(10, 3, Keimi))

                PrintLine(FNumPdt, "02  " & Format_DP(6, 3, VGGo.Y))
                PrintLine(FNumPdt, "03  " & Format_DP(12, 3, VGJoGo.Y))
                PrintLine(FNumPdt, "$0  G表Body2.pfm /F")
                PrintLine(FNumPdt, "02  " & Format_DP(6, 3, VGGo.Z))
                PrintLine(FNumPdt, "03  " & Format_DP(12, 3, VGJoGo.Z))
            End If

            ' KK11 is written only when RNumA >= 2; otherwise it keeps whatever it held before
            ' this call.
            KK11.Sw = 1
            KK11.G = VGGo
            KK11.V = Keimi
            KK11.VG = VGJoGo

        End If

        '法直隔壁開始
        If (RNumA >= 3) Then
            n = RNumA - 3 + 1
            VGGo.X = frmMain.GetGHeki(VP1, 1)

            VP2 = Atu.KakuHei
            VP3 = funMarume(H - W, 0.001, 0)

            Keimi = funMarume(VP1 * VP2 * VP3 * n, 0.001, 0)

            ' Because every partition has the same volume, the combined Y centroid is the plain
            ' mean of the per-partition centroids. Example: RNumA = 4 averages GetKaku(0,0,0) +
            ' VP2/2 and GetKaku(1,0,0) + VP2/2.
            VGGo.Y = 0
            For i = 0 To RNumA - 3
                VGGo.Y += frmMain.GetKaku(i, 0, 0) + VP2 / 2
            Next i
            ' The divisor RNumA - 3 + 1 equals n and is at least 1 inside this branch, so there is
            ' no division by zero.
            VGGo.Y = funMarume(VGGo.Y / (RNumA - 3 + 1), 0.001, 0)

            VGGo.Z = funMarume(W + VP3 / 2, 0.001, 0)
            VGJoGo.X = funMarume(Keimi * VGGo.X, 0.001, 0)
            VGJoGo.Y = funMarume(Keimi * VGGo.Y, 0.001, 0)
            VGJoGo.Z = funMarume(Keimi * VGGo.Z, 0.001, 0)

            If (FNumPdt > 0) Then
                PrintLine(FNumPdt, "$R  3")
                PrintLine(FNumPdt, "$0  G表Body2.pfm")
                PrintLine(FNumPdt, "00  法平隔壁")
                PrintLine(FNumPdt, "02  " & Format_DP(6, 3, VGGo.X))
                PrintLine(FNumPdt, "03  " & Format_DP(12, 3, VGJoGo.X))

                PrintLine(FNumPdt, "$0  G表Body2.pfm")
                PrintLine(FNumPdt, "00  その他")
                PrintLine(FNumPdt, "10  " & Format_DP(6, 3, VP1))
                PrintLine(FNumPdt, "11  × ")
                PrintLine(FNumPdt, "12  " & Format_DP(6, 3, VP2))
                PrintLine(FNumPdt, "13  × ")
                PrintLine(FNumPdt, "14  " & Format_DP(6, 3, VP3))
                PrintLine(FNumPdt, "01  " & Format_DP(10, 3, Keimi))

                PrintLine(FNumPdt, "02  " & Format_DP(6, 3, VGGo.Y))
                PrintLine(FNumPdt, "03  " & Format_DP(12, 3, VGJoGo.Y))
                PrintLine(FNumPdt, "$0  G表Body2.pfm /F")
                PrintLine(FNumPdt, "02  " & Format_DP(6, 3, VGGo.Z))
                PrintLine(FNumPdt, "03  " & Format_DP(12, 3, VGJoGo.Z))
            End If

            KK1E.Sw = 1
            KK1E.G = VGGo
            KK1E.V = Keimi
            KK1E.VG = VGJoGo

        End If

        '法直隔壁終了

        '内型枠のコンクリート
        If (RNum1 >= 2) Then
            n = RNum1 - 1
            VP1 = Atu.KakuCok
            VP2 = funMarume(KihonP3.Y - KihonP1.Y, 0.001, 0)
            VP3 = funMarume(H - W, 0.001, 0)
            Keimi = funMarume(VP1 * VP2 * VP3 * n, 0.001, 0)

            ' The X centroid is the mean of GetKaku(i, 0, 1) + VP1/2 over i = 0..RNum1 - 2. That
            ' mean is valid because every partition here has the same volume.
            VGGo.X = 0
            For i = 0 To RNum1 - 2
                VGGo.X += frmMain.GetKaku(i, 0, 1) + VP1 / 2
            Next i
            VGGo.X = funMarume(VGGo.X / (RNum1 - 2 + 1), 0.001, 0)

            VGGo.Y = funMarume((KihonP3.Y + KihonP1.Y) / 2, 0.001, 0)
            VGGo.Z = funMarume(W + VP3 / 2, 0.001, 0)
            VGJoGo.X = funMarume(Keimi * VGGo.X, 0.001, 0)
            VGJoGo.Y = funMarume(Keimi * VGGo.Y, 0.001, 0)
            VGJoGo.Z = funMarume(Keimi * VGGo.Z, 0.001, 0)

            If (FNumPdt > 0) Then
                PrintLine(FNumPdt, "$R  3")
                PrintLine(FNumPdt, "$0  G表Body2.pfm")
                PrintLine(FNumPdt, "00  法直隔壁")
                PrintLine(FNumPdt, "02  " & Format_DP(6, 3, VGGo.X))
                PrintLine(FNumPdt, "03  " & Format_DP(12, 3, VGJoGo.X))

                PrintLine(FNumPdt, "$0  G表Body2.pfm")
                PrintLine(FNumPdt, "00  矩形部")
                PrintLine(FNumPdt, "10  " & Format_DP(6, 3, VP1))
                PrintLine(FNumPdt, "11  × ")
                PrintLine(FNumPdt, "12  " & Format_DP(6, 3, VP2))
                PrintLine(FNumPdt, "13  × ")
                PrintLine(FNumPdt, "14  " & Format_DP(6, 3, VP3))
                ' The multiplier printed in the expression is n, so the printed formula matches
                ' the volume stored in Keimi.
                PrintLine(FNumPdt, "15  × " & CStr(n))
                PrintLine(FNumPdt, "01  " & Format_DP(10, 3, Keimi))

                PrintLine(FNumPdt, "02  " & Format_DP(6, 3, VGGo.Y))
                PrintLine(FNumPdt, "03  " & Format_DP(12, 3, VGJoGo.Y))
                PrintLine(FNumPdt, "$0  G表Body2.pfm /F")
                PrintLine(FNumPdt, "02  " & Format_DP(6, 3, VGGo.Z))
                PrintLine(FNumPdt, "03  " & Format_DP(12, 3, VGJoGo.Z))
            End If

            KKAK.Sw = 1
            KKAK.G = VGGo
            KKAK.V = Keimi
            KKAK.VG = VGJoGo

            ' The same partitions lose a triangular corner under the front slope. This negative
            ' volume reuses their X centroid and takes the triangle's Y and Z third-points from
            ' the KihonP3.Y edge and from H.
            n = RNum1 - 1
            VP1 = Atu.KakuCok
            VP2 = funMarume(Keisya.HMae, 0.001, 0)
            VP3 = funMarume(Keisya.VMae, 0.001, 0)
            Keimi = funMarume(-0.5 * VP1 * VP2 * VP3 * n, 0.001, 0)

            VGGo.X = 0
            For i = 0 To RNum1 - 2
                VGGo.X += frmMain.GetKaku(i, 0, 1) + VP1 / 2
            Next i
            VGGo.X = funMarume(VGGo.X / (RNum1 - 2 + 1), 0.001, 0)
            VGGo.Y = funMarume(KihonP3.Y - Keisya.HMae / 3, 0.001, 0)
            VGGo.Z = funMarume(H - Keisya.VMae / 3, 0.001, 0)
            VGJoGo.X = funMarume(Keimi * VGGo.X, 0.001, 0)
            VGJoGo.Y = funMarume(Keimi * VGGo.Y, 0.001, 0)
            VGJoGo.Z = funMarume(Keimi * VGGo.Z, 0.001, 0)

            If (FNumPdt > 0) Then
                PrintLine(FNumPdt, "$R  3")
                PrintLine(FNumPdt, "$0  G表Body2.pfm")
                PrintLine(FNumPdt, "00  法直隔壁")
                PrintLine(FNumPdt, "02  " & Format_DP(6, 3, VGGo.X))
                PrintLine(FNumPdt, "03  " & Format_DP(12, 3, VGJoGo.X))

                PrintLine(FNumPdt, "$0  G表Body2.pfm")
                PrintLine(FNumPdt, "00  除外部")
                PrintLine(FNumPdt, "10  -0.5× ")
                PrintLine(FNumPdt, "11  " & Format_DP(6, 3, VP1))
                PrintLine(FNumPdt, "12  × ")
                PrintLine(FNumPdt, "13  " & Format_DP(6, 3, VP2))
                PrintLine(FNumPdt, "14  × ")
                PrintLine(FNumPdt, "15  " & Format_DP(6, 3, VP3))
                PrintLine(FNumPdt, "16  × " & CStr(n))
                PrintLine(FNumPdt, "01  " & Format_DP(10, 3, Keimi))

                PrintLine(FNumPdt, "02  " & Format_DP(6, 3, VGGo.Y))
                PrintLine(FNumPdt, "03  " & Format_DP(12, 3, VGJoGo.Y))
                PrintLine(FNumPdt, "$0  G表Body2.pfm /F")
                PrintLine(FNumPdt, "02  " & Format_DP(6, 3, VGGo.Z))
                PrintLine(FNumPdt, "03  " & Format_DP(12, 3, VGJoGo.Z))
            End If

            ' KKAK and KKA3 are filled together and only in this branch; with RNum1 below 2
            ' neither is touched.
            KKA3.Sw = 1
            KKA3.G = VGGo
            KKA3.V = Keimi
            KKA3.VG = VGJoGo

        End If

        'ハンチ　の　コンクリート（3最上　左下　左上　右上　右下　2中間下　上）
        'ハンチ曲線

        'ハンチのコンクリート
        For i = 0 To MenN - 1
            If (Men(i).ZHSw = 1) Then
                VP1 = Atu.Hanti
                VP2 = Atu.Hanti
                n = 2

                If (FNumPdt > 0) Then
                    PrintLine(FNumPdt, "$R  3")
                End If
                ' The label combines a row letter and a column digit. Example: RNumA = 3, VNo = 0
                ' and HNo = 1 give vJo(2) + vJs(1) = "C2". Type 4 entries instead get "A" plus the
                ' digit, with a trailing prime when ZoAA = 1.
                Moji = vJo(RNumA - Men(i).VNo - 1) + vJs(Men(i).HNo)
                If Men(i).Type = 4 Then
                    If Men(i).ZoAA <> 1 Then
                        Moji = "A" + vJs(Men(i).HNo)
                    Else
                        Moji = "A" + vJs(Men(i).HNo) + "'"
                    End If
                End If

                VP1 = VP1
                VP2 = VP2
                VP3 = funMarume(H - W - Keisya.VK1, 0.001, 0)
                ' The volume is two right-triangle prisms of legs Atu.Hanti over the shortened
                ' height. Example: Hanti = 0.2 and VP3 = 2 give 0.5 × 0.2 × 0.2 × 2 × 2 = 0.08.
                Keimi = funMarume(0.5 * VP1 * VP2 * VP3 * n, 0.001, 0)

                ' The X centroid comes straight from Men(i).GA, so GA must already be set for
                ' these entries before this function runs.
                VGGo.X = Men(i).GA.X
                ' The Y centroid sits one third of the haunch leg above P(0).Y, the third-point of
                ' a right triangle measured from its corner.
                VGGo.Y = funMarume(Men(i).P(0).Y + VP2 / 3, 0.001, 0)
                VGGo.Z = funMarume(W + VP3 / 2, 0.001, 0)
                VGJoGo.X = funMarume(Keimi * VGGo.X, 0.001, 0)
                VGJoGo.Y = funMarume(Keimi * VGGo.Y, 0.001, 0)
                VGJoGo.Z = funMarume(Keimi * VGGo.Z, 0.001, 0)
                If (FNumPdt > 0) Then
                    PrintLine(FNumPdt, "$0  G表Body2.pfm")
                    PrintLine(FNumPdt, "00  鉛直")
                    PrintLine(FNumPdt, "02  " & Format_DP(6, 3, VGGo.X))
                    PrintLine(FNumPdt, "03  " & Format_DP(12, 3, VGJoGo.X))

                    PrintLine(FNumPdt, "$0  G表Body2.pfm")
                    PrintLine(FNumPdt, "00  ハンチ" & Moji)
                    PrintLine(FNumPdt, "10  0.5× ")
                    PrintLine(FNumPdt, "11  " & Format_DP(5, 3, VP1))
                    PrintLine(FNumPdt, "12  × ")
                    PrintLine(FNumPdt, "13  " & Format_DP(5, 3, VP2))
                    PrintLine(FNumPdt, "14  ×")
                    PrintLine(FNumPdt, "15  " & Format_DP(6, 3, VP3))
                    PrintLine(FNumPdt, "16  × " & CStr(n))
                    PrintLine(FNumPdt, "01  " & Format_DP(10, 3, Keimi))

                    PrintLine(FNumPdt, "02  " & Format_DP(6, 3, VGGo.Y))
                    PrintLine(FNumPdt, "03  " & Format_DP(12, 3, VGJoGo.Y))
                    PrintLine(FNumPdt, "$0  G表Body2.pfm /F")
                    PrintLine(FNumPdt, "00  第一隔壁")
                    PrintLine(FNumPdt, "02  " & Format_DP(6, 3, VGGo.Z))
                    PrintLine(FNumPdt, "03  " & Format_DP(12, 3, VGJoGo.Z))
                End If
                KVHA1(Men(i).HNo).Sw = 1
                KVHA1(Men(i).HNo).G = VGGo
                KVHA1(Men(i).HNo).V = Keimi
                KVHA1(Men(i).HNo).VG = VGJoGo

                '傾斜部

                If (FNumPdt > 0) Then
                    PrintLine(FNumPdt, "$R  3")
                End If
                ' The sloped part's centroid and volume are not computed here; they are read from
                ' Men(i).GZH and Men(i).VZH, and only the moments are formed.
                VGGo = Men(i).GZH
                Keimi = Men(i).VZH
                VGJoGo.X = funMarume(Keimi * VGGo.X, 0.001, 0)
                VGJoGo.Y = funMarume(Keimi * VGGo.Y, 0.001, 0)
                VGJoGo.Z = funMarume(Keimi * VGGo.Z, 0.001, 0)
                If (FNumPdt > 0) Then
                    PrintLine(FNumPdt, "$0  G表Body2.pfm")
                    PrintLine(FNumPdt, "00  鉛直")
                    PrintLine(FNumPdt, "02  " & Format_DP(6, 3, VGGo.X))
                    PrintLine(FNumPdt, "03  " & Format_DP(12, 3, VGJoGo.X))

                    PrintLine(FNumPdt, "$0  G表Body2.pfm")
                    PrintLine(FNumPdt, "00  ハンチ" & Moji)
                    PrintLine(FNumPdt, "01  " & Format_DP(10, 3, Keimi))
                    PrintLine(FNumPdt, "02  " & Format_DP(6, 3, VGGo.Y))
                    PrintLine(FNumPdt, "03  " & Format_DP(12, 3, VGJoGo.Y))
                    PrintLine(FNumPdt, "$0  G表Body2.pfm /F")
                    PrintLine(FNumPdt, "00  傾斜部")
                    PrintLine(FNumPdt, "02  " & Format_DP(6, 3, VGGo.Z))
                    PrintLine(FNumPdt, "03  " & Format_DP(12, 3, VGJoGo.Z))
                End If
                KVHAS(Men(i).HNo).Sw = 1
                KVHAS(Men(i).HNo).G = VGGo
                KVHAS(Men(i).HNo).V = Keimi
                KVHAS(Men(i).HNo).VG = VGJoGo

            End If
        Next i

        'ハンチ　の　コンクリート（3最上　左下　左上　右上　右下　2中間下　上）
        'ハンチ曲線
        If (RNumA >= 2) Then
            For i = 0 To MenN - 1
                If (Men(i).Type = 1 And Men(i).Zo = 0 And Men(i).VNo = RNumA - 1 - 1) Then
                    VP1 = Atu.Hanti
                    VP2 = Atu.Hanti
                    n = 2

                    If (FNumPdt > 0) Then
                        PrintLine(FNumPdt, "$R  3")
                    End If
                    Moji = vJo(RNumA - Men(i).VNo - 1) + vJs(Men(i).HNo)
                    If Men(i).Type = 4 Then
                        If Men(i).ZoAA <> 1 Then
                            Moji = "A" + vJs(Men(i).HNo)
                        Else
                            Moji = "A" + vJs(Men(i).HNo) + "'"
                        End If
                    End If

                    ' The Z centroid is taken from Men(i).GA.Z rather than computed from the
                    ' height, unlike the partition-height pair below.
                    VGGo.X = Men(i).GA.X
                    VGGo.Y = funMarume(Men(i).P(0).Y + VP2 / 3, 0.001, 0)
                    VGGo.Z = Men(i).GA.Z
                    ' The full-height pair uses H - W with no VK1 reduction. Example: Hanti = 0.2
                    ' and H - W = 2.5 give 0.5 × 0.04 × 2.5 × 2 = 0.1.
                    Keimi = 0.5 * VP1 * VP2 * (H - W) * n
                    Keimi = funMarume(Keimi, 0.001, 0)
                    VGJoGo.X = funMarume(Keimi * VGGo.X, 0.001, 0)
                    VGJoGo.Y = funMarume(Keimi * VGGo.Y, 0.001, 0)
                    VGJoGo.Z = funMarume(Keimi * VGGo.Z, 0.001, 0)


                    If (FNumPdt > 0) Then
                        PrintLine(FNumPdt, "$0  G表Body2.pfm")
                        PrintLine(FNumPdt, "00  鉛直")
                        PrintLine(FNumPdt, "02  " & Format_DP(6, 3, VGGo.X))
                        PrintLine(FNumPdt, "03  " & Format_DP(12, 3, VGJoGo.X))

                        PrintLine(FNumPdt, "$0  G表Body2.pfm")
                        PrintLine(FNumPdt, "00  ハンチ" & Moji)
                        PrintLine(FNumPdt, "10  0.5× ")
                        PrintLine(FNumPdt, "11  " & Format_DP(5, 3, VP1))
                        PrintLine(FNumPdt, "12  × ")
                        PrintLine(FNumPdt, "13  " & Format_DP(5, 3, VP2))
                        PrintLine(FNumPdt, "14  ×")
                        PrintLine(FNumPdt, "15  " & Format_DP(6, 3, (H - W)))
                        PrintLine(FNumPdt, "16  × " & CStr(n))
                        PrintLine(FNumPdt, "01  " & Format_DP(10, 3, Keimi))
                        PrintLine(FNumPdt, "02  " & Format_DP(6, 3, VGGo.Y))
                        PrintLine(FNumPdt, "03  " & Format_DP(12, 3, VGJoGo.Y))
                        PrintLine(FNumPdt, "$0  G表Body2.pfm /F")
                        PrintLine(FNumPdt, "00  通常部")
                        PrintLine(FNumPdt, "02  " & Format_DP(6, 3, VGGo.Z))
                        PrintLine(FNumPdt, "03  " & Format_DP(12, 3, VGJoGo.Z))
                    End If

                    KVHBn(Men(i).HNo).Sw = 1
                    KVHBn(Men(i).HNo).G = VGGo
                    KVHBn(Men(i).HNo).V = Keimi
                    KVHBn(Men(i).HNo).VG = VGJoGo

                    '第一隔壁部  コンクリート
                    '第一隔壁部
                    n = 2
                    If (FNumPdt > 0) Then
                        PrintLine(FNumPdt, "$R  3")
                    End If
                    VP1 = VP1
                    VP2 = VP2
                    VP3 = funMarume(H - W - Keisya.VK1, 0.001, 0)
                    Keimi = funMarume(0.5 * VP1 * VP2 * VP3 * n, 0.001, 0)

                    VGGo.X = Men(i).GA.X
                    ' This pair is measured down from P(2).Y, the opposite edge from the
                    ' full-height pair, so its Y centroid is P(2).Y - VP2/3.
                    VGGo.Y = funMarume(Men(i).P(2).Y - VP2 / 3, 0.001, 0)
                    VGGo.Z = funMarume(W + VP3 / 2, 0.001, 0)
                    VGJoGo.X = funMarume(Keimi * VGGo.X, 0.001, 0)
                    VGJoGo.Y = funMarume(Keimi * VGGo.Y, 0.001, 0)
                    VGJoGo.Z = funMarume(Keimi * VGGo.Z, 0.001, 0)

                    If (FNumPdt > 0) Then
                        PrintLine(FNumPdt, "$0  G表Body2.pfm")
                        PrintLine(FNumPdt, "00  鉛直")
                        PrintLine(FNumPdt, "02  " & Format_DP(6, 3, VGGo.X))
                        PrintLine(FNumPdt, "03  " & Format_DP(12, 3, VGJoGo.X))

                        PrintLine(FNumPdt, "$0  G表Body2.pfm")
                        PrintLine(FNumPdt, "00  ハンチ" & Moji)
                        PrintLine(FNumPdt, "10  0.5× ")
                        PrintLine(FNumPdt, "11  " & Format_DP(5, 3, VP1))
                        PrintLine(FNumPdt, "12  × ")
                        PrintLine(FNumPdt, "13  " & Format_DP(5, 3, VP2))
                        PrintLine(FNumPdt, "14  ×")
                        PrintLine(FNumPdt, "15  " & Format_DP(6, 3, VP3))
                        PrintLine(FNumPdt, "16  × " & CStr(n))
                        PrintLine(FNumPdt, "01  " & Format_DP(10, 3, Keimi))
                        PrintLine(FNumPdt, "02  " & Format_DP(6, 3, VGGo.Y))
                        PrintLine(FNumPdt, "03  " & Format_DP(12, 3, VGJoGo.Y))
                        PrintLine(FNumPdt, "$0  G表Body2.pfm /F")
                        PrintLine(FNumPdt, "00  第一隔壁")
                        PrintLine(FNumPdt, "02  " & Format_DP(6, 3, VGGo.Z))
                        PrintLine(FNumPdt, "03  " & Format_DP(12, 3, VGJoGo.Z))
                    End If

                    KVHB1(Men(i).HNo).Sw = 1
                    KVHB1(Men(i).HNo).G = VGGo
                    KVHB1(Men(i).HNo).V = Keimi
                    KVHB1(Men(i).HNo).VG = VGJoGo

                End If
            Next i
        End If

        'ハンチ最上部コンクリート
        Dim j1(64) As Integer
        Dim j2(64) As Integer

        For i = 0 To MenN - 1
            If (Men(i).Type = 1) Then
                j1(i) = i
                j2(i) = (RNumA - Men(i).VNo - 1) * 10 + Men(i).HNo
            End If
        Next i

        ' The top-haunch block runs only when RNumA is at least 3, and only for Type 1, Zo = 0
        ' entries with VNo at most RNumA - 3.
        If RNumA >= 3 Then
            For i = 0 To MenN - 1
                If (Men(j1(i)).Type = 1 And Men(j1(i)).Zo = 0 And Men(j1(i)).VNo <= RNumA - 2 - 1) Then
                    n = 4
                    If (FNumPdt > 0) Then
                        PrintLine(FNumPdt, "$R  3")
                    End If
                    Moji = vJo(RNumA - Men(j1(i)).VNo - 1) + vJs(Men(j1(i)).HNo)
                    If Men(j1(i)).Type = 4 Then
                        If Men(j1(i)).ZoAA <> 1 Then
                            Moji = "A" + vJs(Men(j1(i)).HNo)
                        Else
                            Moji = "A" + vJs(Men(j1(i)).HNo) + "'"
                        End If
                    End If

                    VP1 = Atu.Hanti
                    VP2 = Atu.Hanti
                    ' The centroid is Men's GA as a whole, so all three coordinates come from data
                    ' set before this call.
                    VGGo = Men(j1(i)).GA

                    ' The top haunch counts four triangular prisms of legs Atu.Hanti over the full
                    ' height H - W. Example: Hanti = 0.2 and H - W = 2.5 give 0.5 × 0.04 × 2.5 × 4
                    ' = 0.2.
                    Keimi = 0.5 * VP1 * VP2 * (H - W) * n
                    Keimi = funMarume(Keimi, 0.001, 0)
                    VGJoGo.X = funMarume(Keimi * VGGo.X, 0.001, 0)
                    VGJoGo.Y = funMarume(Keimi * VGGo.Y, 0.001, 0)
                    VGJoGo.Z = funMarume(Keimi * VGGo.Z, 0.001, 0)

                    Men(j1(i)).GVH = Men(j1(i)).GA
                    Men(j1(i)).VVH = Keimi
                    Men(j1(i)).VGVH = VGJoGo

                    If (FNumPdt > 0) Then
                        PrintLine(FNumPdt, "$0  G表Body2.pfm")
                        PrintLine(FNumPdt, "00  鉛直")
                        PrintLine(FNumPdt, "02  " & Format_DP(6, 3, VGGo.X))
                        PrintLine(FNumPdt, "03  " & Format_DP(12, 3, VGJoGo.X))

                        PrintLine(FNumPdt, "$0  G表Body2.pfm")
                        PrintLine(FNumPdt, "00  ハンチ" & Moji)
                        PrintLine(FNumPdt, "10  0.5× ")
                        PrintLine(FNumPdt, "11  " & Format_DP(5, 3, VP1))
                        PrintLine(FNumPdt, "12  × ")
                        PrintLine(FNumPdt, "13  " & Format_DP(5, 3, VP2))
                        PrintLine(FNumPdt, "14  ×")
                        PrintLine(FNumPdt, "15  " & Format_DP(6, 3, (H - W)))
                        PrintLine(FNumPdt, "16  ×" & CStr(n))
                        PrintLine(FNumPdt, "01  " & Format_DP(10, 3, Keimi))

                        PrintLine(FNumPdt, "02  " & Format_DP(6, 3, VGGo.Y))
                        PrintLine(FNumPdt, "03  " & Format_DP(12, 3, VGJoGo.Y))
                        PrintLine(FNumPdt, "$0  G表Body2.pfm /F")
                        PrintLine(FNumPdt, "02  " & Format_DP(6, 3, VGGo.Z))
                        PrintLine(FNumPdt, "03  " & Format_DP(12, 3, VGJoGo.Z))
                    End If

                    Men(j1(i)).GVH = VGGo
                    Men(j1(i)).VVH = Keimi
                    Men(j1(i)).VGVH = VGJoGo

                    ' KVH is indexed by KNo - 1, so each processed entry needs KNo of at least 1;
                    ' entries sharing a KNo overwrite one another's slot.
                    KVH(Men(j1(i)).KNo - 1, 0).Sw = 1
                    KVH(Men(j1(i)).KNo - 1, 0).G = VGGo
                    KVH(Men(j1(i)).KNo - 1, 0).V = Keimi
                    KVH(Men(j1(i)).KNo - 1, 0).VG = VGJoGo

                End If
            Next i
        End If

        'ハンチ　水平部コンクリート
        For i = 0 To MenN - 1
            If (Men(j1(i)).Type = 1) Then
                If (FNumPdt > 0) Then
                    PrintLine(FNumPdt, "$R  3")
                End If
                Moji = vJo(RNumA - Men(j1(i)).VNo - 1) + vJs(Men(j1(i)).HNo)
                If Men(j1(i)).Type = 4 Then
                    If Men(j1(i)).ZoAA <> 1 Then
                        Moji = "A" + vJs(Men(j1(i)).HNo)
                    Else
                        Moji = "A" + vJs(Men(j1(i)).HNo) + "'"
                    End If
                End If

                If (Men(j1(i)).Zo = 0) Then
                    VP1 = Atu.Hanti
                    VP2 = Atu.Hanti

                    VGGo.X = Men(j1(i)).GA.X
                    VGGo.Y = Men(j1(i)).GA.Y
                    ' The triangle sits on the slab top, so its Z centroid is one third of the
                    ' haunch height above W.
                    VGGo.Z = W + VP2 / 3
                    VGGo.Z = funMarume(VGGo.Z, 0.001, 0)
                    ' VP3 is the panel perimeter less the corner lengths taken by the haunches, 2
                    ' × (L12 - 2h) + 2 × (L13 - 2h). Example: L12 = 2, L13 = 1.5 and h = 0.2 give
                    ' 3.2 + 2.2 = 5.4, so Keimi = 0.5 × 0.04 × 5.4 = 0.108.
                    VP3 = (Men(j1(i)).L12 - VP1 - VP1) * 2 + (Men(j1(i)).L13 - VP1 - VP1) * 2
                    VP3 = funMarume(VP3, 0.001, 0)
                    Keimi = 0.5 * VP1 * VP2 * VP3
                    Keimi = funMarume(Keimi, 0.001, 0)
                    VGJoGo.X = funMarume(Keimi * VGGo.X, 0.001, 0)
                    VGJoGo.Y = funMarume(Keimi * VGGo.Y, 0.001, 0)
                    VGJoGo.Z = funMarume(Keimi * VGGo.Z, 0.001, 0)

                    If (FNumPdt > 0) Then
                        PrintLine(FNumPdt, "$0  G表Body2.pfm")
                        PrintLine(FNumPdt, "00  水平")
                        PrintLine(FNumPdt, "02  " & Format_DP(6, 3, VGGo.X))
                        PrintLine(FNumPdt, "03  " & Format_DP(12, 3, VGJoGo.X))

                        PrintLine(FNumPdt, "$0  G表Body2.pfm")
                        PrintLine(FNumPdt, "00  ハンチ" & Moji)
                        PrintLine(FNumPdt, "10  0.5× ")
                        PrintLine(FNumPdt, "11  " & Format_DP(5, 3, VP1))
                        PrintLine(FNumPdt, "12  × ")
                        PrintLine(FNumPdt, "13  " & Format_DP(5, 3, VP2))
                        PrintLine(FNumPdt, "14  ×")
                        PrintLine(FNumPdt, "15  " & Format_DP(7, 3, VP3))
                        PrintLine(FNumPdt, "01  " & Format_DP(10, 3, Keimi))

                        PrintLine(FNumPdt, "02  " & Format_DP(6, 3, VGGo.Y))
                        PrintLine(FNumPdt, "03  " & Format_DP(12, 3, VGJoGo.Y))
                        PrintLine(FNumPdt, "$0  G表Body2.pfm /F")
                        PrintLine(FNumPdt, "02  " & Format_DP(6, 3, VGGo.Z))
                        PrintLine(FNumPdt, "03  " & Format_DP(12, 3, VGJoGo.Z))
                    End If
                    Men(j1(i)).GHH = VGGo
                    Men(j1(i)).VHH = Keimi
                    Men(j1(i)).VGHH = VGJoGo

                    KHH(Men(j1(i)).KNo - 1, 0).Sw = 1
                    KHH(Men(j1(i)).KNo - 1, 0).G = VGGo
                    KHH(Men(j1(i)).KNo - 1, 0).V = Keimi
                    KHH(Men(j1(i)).KNo - 1, 0).VG = VGJoGo

                End If
            End If
        Next i

        'ハンチ板Dの１/3
        For i = 0 To MenN - 1
            If (Men(j1(i)).Type = 1) Then
                If (FNumPdt > 0) Then
                    PrintLine(FNumPdt, "$R  3")
                End If
                Moji = vJo(RNumA - Men(j1(i)).VNo - 1) + vJs(Men(j1(i)).HNo)
                If Men(j1(i)).Type = 4 Then
                    If Men(j1(i)).ZoAA <> 1 Then
                        Moji = "A" + vJs(Men(j1(i)).HNo)
                    Else
                        Moji = "A" + vJs(Men(j1(i)).HNo) + "'"
                    End If
                End If

                If (Men(j1(i)).Zo = 0) Then
                    VP1 = Atu.Hanti
                    VP2 = Atu.Hanti

                    VGGo.X = Men(j1(i)).GA.X
                    VGGo.Y = Men(j1(i)).GA.Y
                    ' The Z centroid is W + 3/8 of the haunch height, and unlike the other
                    ' coordinates it is not passed through funMarume.
                    VGGo.Z = W + 3 / 8 * VP2
                    ' The volume is four corner pieces of h² × h / 3 each. Example: h = 0.2 gives
                    ' 1/3 × 0.04 × 0.2 × 4 ≈ 0.010667, which funMarume then processes.
                    Keimi = 1 / 3 * VP1 ^ 2 * VP2 * 4
                    Keimi = funMarume(Keimi, 0.001, 0)
                    VGJoGo.X = funMarume(Keimi * VGGo.X, 0.001, 0)
                    VGJoGo.Y = funMarume(Keimi * VGGo.Y, 0.001, 0)
                    VGJoGo.Z = funMarume(Keimi * VGGo.Z, 0.001, 0)

                    If (FNumPdt > 0) Then
                        PrintLine(FNumPdt, "$0  G表Body2.pfm")
                        PrintLine(FNumPdt, "00  接合")
                        PrintLine(FNumPdt, "02  " & Format_DP(6, 3, VGGo.X))
                        PrintLine(FNumPdt, "03  " & Format_DP(12, 3, VGJoGo.X))

                        PrintLine(FNumPdt, "$0  G表Body2.pfm")
                        PrintLine(FNumPdt, "00  ハンチ" & Moji)
                        PrintLine(FNumPdt, "10  1/3× ")
                        PrintLine(FNumPdt, "11  " & Format_DP(5, 3, VP1))
                        PrintLine(FNumPdt, "12  × ")
                        PrintLine(FNumPdt, "13  " & Format_DP(5, 3, VP1))
                        PrintLine(FNumPdt, "14  × ")
                        PrintLine(FNumPdt, "15  " & Format_DP(5, 3, VP2))
                        PrintLine(FNumPdt, "16  × 4")
                        PrintLine(FNumPdt, "01  " & Format_DP(10, 3, Keimi))

                        PrintLine(FNumPdt, "02  " & Format_DP(6, 3, VGGo.Y))
                        PrintLine(FNumPdt, "03  " & Format_DP(12, 3, VGJoGo.Y))
                        PrintLine(FNumPdt, "$0  G表Body2.pfm /F")
                        PrintLine(FNumPdt, "02  " & Format_DP(6, 3, VGGo.Z))
                        PrintLine(FNumPdt, "03  " & Format_DP(12, 3, VGJoGo.Z))
                    End If
                    Men(j1(i)).GSH = VGGo
                    Men(j1(i)).VSH = Keimi
                    Men(j1(i)).VGSH = VGJoGo

                    KSH(Men(j1(i)).KNo - 1, 0).Sw = 1
                    KSH(Men(j1(i)).KNo - 1, 0).G = VGGo
                    KSH(Men(j1(i)).KNo - 1, 0).V = Keimi
                    KSH(Men(j1(i)).KNo - 1, 0).VG = VGJoGo

                End If
            End If
        Next i

        'フーチング
        For i = 0 To MenN - 1
            If (Men(i).Type = 2) Then
                If (FNumPdt > 0) Then
                    PrintLine(FNumPdt, "$R  3")
                End If
                If (frmMain.GetKtype() <= 2) Then
                    ' The footing is a box of L12 by L13 by the GetFuSentan depth for its side Zo,
                    ' with centroid at the box midpoint taken from corner points P(0), P(1) and
                    ' P(2).
                    Keimi = Men(i).L12 * Men(i).L13 * frmMain.GetFuSentan(Men(i).Zo)
                    Keimi = funMarume(Keimi, 0.001, 0)
                    '前スレ面の重心座標
                    VGGo.X = funMarume((Men(i).P(0).X + Men(i).P(1).X) / 2, 0.001, 0)
                    VGGo.Y = funMarume((Men(i).P(0).Y + Men(i).P(2).Y) / 2, 0.001, 0)
                    VGGo.Z = funMarume(frmMain.GetFuSentan(Men(i).Zo) / 2, 0.001, 0)
                    VGJoGo.X = funMarume(Keimi * VGGo.X, 0.001, 0)
                    VGJoGo.Y = funMarume(Keimi * VGGo.Y, 0.001, 0)
                    VGJoGo.Z = funMarume(Keimi * VGGo.Z, 0.001, 0)

                    If (FNumPdt > 0) Then
                        PrintLine(FNumPdt, "$0  G表Body2.pfm")
                        PrintLine(FNumPdt, "02  " & Format_DP(6, 3, VGGo.X))
                        PrintLine(FNumPdt, "03  " & Format_DP(12, 3, VGJoGo.X))

                        PrintLine(FNumPdt, "$0  G表Body2.pfm")
                        PrintLine(FNumPdt, "00  フーチング")
                        PrintLine(FNumPdt, "10  " & Format_DP(6, 3, Men(i).L12))
                        PrintLine(FNumPdt, "11  × ")
                        PrintLine(FNumPdt, "12  " & Format_DP(6, 3, Men(i).L13))
                        PrintLine(FNumPdt, "13  × ")
                        PrintLine(FNumPdt, "14  " & Format_DP(6, 3, frmMain.GetFuSentan(Men(i).Zo)))
                        PrintLine(FNumPdt, "01  " & Format_DP(10, 3, Keimi))
                        PrintLine(FNumPdt, "02  " & Format_DP(6, 3, VGGo.Y))
                        PrintLine(FNumPdt, "03  " & Format_DP(12, 3, VGJoGo.Y))
                        PrintLine(FNumPdt, "$0  G表Body2.pfm /F")
                        PrintLine(FNumPdt, "00  " & TitleUR(Men(i).Zo))
                        PrintLine(FNumPdt, "02  " & Format_DP(6, 3, VGGo.Z))
                        PrintLine(FNumPdt, "03  " & Format_DP(12, 3, VGJoGo.Z))

                    End If
                    ' This overwrites Men(i).GA for Type 2 entries with the footing centroid and
                    ' records the plan area L12 × L13 in SA.
                    Men(i).GA = VGGo
                    Men(i).SA = funMarume(Men(i).L12 * Men(i).L13, 0.001, 0)
                    Men(i).VA = Keimi
                    Men(i).VGA = VGJoGo

                    ' KF is indexed by Zo, so two Type 2 entries with the same Zo leave only the
                    ' later one's values.
                    KF(Men(i).Zo).Sw = 1
                    KF(Men(i).Zo).G = VGGo
                    KF(Men(i).Zo).V = Keimi
                    KF(Men(i).Zo).VG = VGJoGo

                End If
            End If
        Next i

        'フーチングのハンチ
        For i = 0 To MenN - 1
            If (Men(i).Type = 3) Then
                If (FNumPdt > 0) Then
                    PrintLine(FNumPdt, "$R  3")
                End If
                If (frmMain.GetKtype() <= 2) Then
                    Dim VEE, SENtan, Hanti0 As Double
                    VEE = Men(i).L12
                    SENtan = Men(i).L13
                    ' The haunch height comes from GetFuHanti when GetFuType is 0; otherwise it is
                    ' GetFuTukene minus GetFuSentan. Example: 0.8 and 0.5 give Hanti0 = 0.3.
                    If frmMain.GetFuType(Men(i).Zo) = 0 Then
                        Hanti0 = frmMain.GetFuHanti(Men(i).Zo)
                    Else
                        Hanti0 = frmMain.GetFuTukene(Men(i).Zo) - frmMain.GetFuSentan(Men(i).Zo)
                    End If
                    ' The haunch is a triangular prism with legs L13 and Hanti0 along length L12,
                    ' hence the factor one half.
                    Keimi = 1 / 2 * VEE * Hanti0 * SENtan
                    Keimi = funMarume(Keimi, 0.001, 0)
                    '前スレ
                    VGGo.X = funMarume((Men(i).P(0).X + Men(i).P(1).X) / 2, 0.001, 0)
                    ' For Zo = 0 the triangle's corner is at the P(0) edge, so the Y centroid is
                    ' L13/3 above P(0).Y; for any other Zo it is L13/3 below P(2).Y.
                    If (Men(i).Zo = 0) Then
                        VGGo.Y = funMarume(Men(i).P(0).Y + Men(i).L13 / 3, 0.001, 0)
                    Else
                        VGGo.Y = funMarume(Men(i).P(2).Y - Men(i).L13 / 3, 0.001, 0)
                    End If
                    ' The triangle rests on top of the footing slab, so its Z centroid is the slab
                    ' depth plus one third of Hanti0.
                    VGGo.Z = funMarume(frmMain.GetFuSentan(Men(i).Zo) + Hanti0 / 3, 0.001, 0)

                    VGJoGo.X = funMarume(Keimi * VGGo.X, 0.001, 0)
                    VGJoGo.Y = funMarume(Keimi * VGGo.Y, 0.001, 0)
                    VGJoGo.Z = funMarume(Keimi * VGGo.Z, 0.001, 0)

                    If (FNumPdt > 0) Then
                        PrintLine(FNumPdt, "$0  G表Body2.pfm")
                        PrintLine(FNumPdt, "00  フーチング")
                        PrintLine(FNumPdt, "02  " & Format_DP(6, 3, VGGo.X))
                        PrintLine(FNumPdt, "03  " & Format_DP(12, 3, VGJoGo.X))

                        PrintLine(FNumPdt, "$0  G表Body2.pfm")
                        PrintLine(FNumPdt, "00  ハンチ")
                        PrintLine(FNumPdt, "10  0.5× ")
                        PrintLine(FNumPdt, "11  " & Format_DP(6, 3, SENtan))
                        PrintLine(FNumPdt, "12  × ")
                        PrintLine(FNumPdt, "13  " & Format_DP(6, 3, Hanti0))
                        PrintLine(FNumPdt, "14  × ")
                        PrintLine(FNumPdt, "15  " & Format_DP(6, 3, VEE))
                        PrintLine(FNumPdt, "01  " & Format_DP(10, 3, Keimi))
                        PrintLine(FNumPdt, "02  " & Format_DP(6, 3, VGGo.Y))
                        PrintLine(FNumPdt, "03  " & Format_DP(12, 3, VGJoGo.Y))
                        PrintLine(FNumPdt, "$0  G表Body2.pfm /F")
                        PrintLine(FNumPdt, "00  " & TitleUR(Men(i).Zo))
                        PrintLine(FNumPdt, "02  " & Format_DP(6, 3, VGGo.Z))
                        PrintLine(FNumPdt, "03  " & Format_DP(12, 3, VGJoGo.Z))
                    End If
                    Men(i).GA = VGGo
                    Men(i).VA = Keimi
                    Men(i).VGA = VGJoGo

                    KFH(Men(i).Zo).Sw = 1
                    KFH(Men(i).Zo).G = VGGo
                    KFH(Men(i).Zo).V = Keimi
                    KFH(Men(i).Zo).VG = VGJoGo

                End If
            End If
        Next i

        ' Callers get 0 on every path; all results come back through the module-level records and
        ' the Men fields set above.
        Return 0

    End Function


End Module
