' Builds the body-weight table. It starts from the caisson weight and its moments about each axis,
' then adds the flagged optional loads, the water-stop plate and the friction mat when they are
' enabled. Each part's moment is its weight times its centroid coordinate, and the combined
' centroid is the summed moment divided by the total weight. Part results are kept in the module
' state KSumT, KEtc, KSisui and KMat, and the final combining step reads them back, so the part
' blocks must run first. When FNumPdt is positive, each step also writes template lines to that
' file number.
Imports System.Math

Partial Module PFM
    ''' <summary>
    ''' Always returns 0; the results are left in KSumT, KEtc, KSisui, KMat and KSumAll(0). If
    ''' FNumPdt is 0 or less, no report lines are written, but every calculation still runs and the
    ''' shared state is still updated.
    ''' </summary>
    Function Put_KGAll(ByVal FNumPdt As Integer)

        ' a and b are the mat's plan sides, c is its thickness and d is its volume (or area times
        ' thickness); they are only set in the mat block.
        Dim a, b, c, d As Double
        ' Vect3D is only reassigned when a mat is computed or the total weight exceeds 1e-6.
        ' Otherwise it keeps its earlier value, and that value is what gets stored as the centroid
        ' at the end.
        Dim Vect3D As New Hensu.PointF_
        Dim W As Double
        Dim WG As New Hensu.PointF_
        ' With no filled parts the caisson alone is weighed. Otherwise the fill volume FBC and its
        ' unit weight FB.UmeTan are passed in too, and the report gets an extra one-line template
        ' first.
        If ChkUmeAll() = 0 Then
            Put_WWXYZ1(" ケーソン重量", 1, KSumT.V, KSumT.VG, Tan.Tekkon, W, WG, FNumPdt)
        Else
            If FNumPdt > 0 Then PrintLine(FNumPdt, "$0  1行.pfm")
            Put_WWXYZ2(" ケーソン重量(充填部含む)", 0, KSumT.V, KSumT.VG, Tan.Tekkon, FBC.V, FBC.VG, FB.UmeTan, W, WG, FNumPdt)
        End If
        ' Whatever W and WG hold after the call becomes the caisson base weight and moment, which
        ' every combining branch below starts from.
        KSumT.W = W : KSumT.WG = WG

        ' KNo counts the flagged slots among the five EtcK entries, and Knm keeps the name of the
        ' last flagged one. That name is used in the correction label when exactly one load is
        ' flagged; with two or more, the generic total label replaces it.
        Dim KNo As Integer = 0
        Dim Knm As String = ""
        For i As Integer = 0 To 4
            If EtcK(i).Flg = 1 Then KNo = KNo + 1 : Knm = EtcK(i).Name
        Next
        If KNo >= 2 Then Knm = "任意荷重合計"

        If KNo >= 1 Then
            For i As Integer = 0 To 4
                If EtcK(i).Flg = 1 Then
                    W = EtcK(i).W
                    ' Each load's moment is its weight times its centroid coordinate. For example,
                    ' W = 50 with G.X = 3.2 gives WG.X = 160 after funMarume with step 0.001.
                    WG.X = funMarume(W * EtcK(i).G.X, 0.001, 0)
                    WG.Y = funMarume(W * EtcK(i).G.Y, 0.001, 0)
                    WG.Z = funMarume(W * EtcK(i).G.Z, 0.001, 0)
                    If FNumPdt > 0 Then
                        ' Each load block is a "$R  6" line, then templates named by "$0" lines,
                        ' each followed by numbered field lines. Field order must match the
                        ' template, so keep the "00".."08" numbering when editing.
                        PrintLine(FNumPdt, "$R  6")
                        PrintLine(FNumPdt, "$0  2行.pfm")
                        PrintLine(FNumPdt, "01   " & EtcK(i).Name & "重量")
                        PrintLine(FNumPdt, "$0  GMatomeW.pfm")
                        PrintLine(FNumPdt, "01  " & Format_DP(12, 3, W))
                        PrintLine(FNumPdt, "$0  GMatome2.pfm")
                        PrintLine(FNumPdt, "00  " & Format_DP(12, 3, W))
                        PrintLine(FNumPdt, "01  " & Format_DP(8, 3, EtcK(i).G.X))
                        PrintLine(FNumPdt, "02  " & Format_DP(14, 3, WG.X))
                        PrintLine(FNumPdt, "03  " & Format_DP(12, 3, W))
                        PrintLine(FNumPdt, "04  " & Format_DP(8, 3, EtcK(i).G.Y))
                        PrintLine(FNumPdt, "05  " & Format_DP(14, 3, WG.Y))
                        PrintLine(FNumPdt, "06  " & Format_DP(12, 3, W))
                        PrintLine(FNumPdt, "07  " & Format_DP(8, 3, EtcK(i).G.Z))
                        PrintLine(FNumPdt, "08  " & Format_DP(14, 3, WG.Z))
                    End If
                    ' KEtc is added to with += and never assigned in this function, so its totals
                    ' include whatever it held on entry plus every flagged load from this pass.
                    KEtc.W += W
                    KEtc.WG.X += WG.X
                    KEtc.WG.Y += WG.Y
                    KEtc.WG.Z += WG.Z
                End If
            Next
            ' The summed weight and moments of all loads are reported only when two or more are
            ' flagged; with a single load the per-load block already shows the same values.
            If KNo >= 2 Then
                If FNumPdt > 0 Then
                    PrintLine(FNumPdt, "$R  6")
                    PrintLine(FNumPdt, "$0  2行.pfm")
                    PrintLine(FNumPdt, "01   任意荷重合計重量")
                    PrintLine(FNumPdt, "$0  GMatomeWXYZ.pfm")
                    PrintLine(FNumPdt, "00  " & Format_DP(12, 3, KEtc.W))
                    PrintLine(FNumPdt, "01  " & Format_DP(14, 3, KEtc.WG.X))
                    PrintLine(FNumPdt, "02  " & Format_DP(14, 3, KEtc.WG.Y))
                    PrintLine(FNumPdt, "03  " & Format_DP(14, 3, KEtc.WG.Z))
                End If
            End If
        End If

        ' The plate block runs for any SisuiFlg of 0 or more. KSisui is assigned rather than added
        ' to, so it holds only this pass's plate.
        If frmMain.SisuiFlg() >= 0 Then
            W = Sisuiban.W
            WG.X = funMarume(W * Sisuiban.G.X, 0.001, 0)
            WG.Y = funMarume(W * Sisuiban.G.Y, 0.001, 0)
            WG.Z = funMarume(W * Sisuiban.G.Z, 0.001, 0)
            If FNumPdt > 0 Then
                PrintLine(FNumPdt, "$0  2行.pfm")
                PrintLine(FNumPdt, "01   止水板重量")
                PrintLine(FNumPdt, "$0  GMatomeW.pfm")
                PrintLine(FNumPdt, "01  " & Format_DP(12, 3, W))
                PrintLine(FNumPdt, "$0  GMatome2.pfm")
                PrintLine(FNumPdt, "00  " & Format_DP(12, 3, W))
                PrintLine(FNumPdt, "01  " & Format_DP(8, 3, Sisuiban.G.X))
                PrintLine(FNumPdt, "02  " & Format_DP(14, 3, WG.X))
                PrintLine(FNumPdt, "03  " & Format_DP(12, 3, W))
                PrintLine(FNumPdt, "04  " & Format_DP(8, 3, Sisuiban.G.Y))
                PrintLine(FNumPdt, "05  " & Format_DP(14, 3, WG.Y))
                PrintLine(FNumPdt, "06  " & Format_DP(12, 3, W))
                PrintLine(FNumPdt, "07  " & Format_DP(8, 3, Sisuiban.G.Z))
                PrintLine(FNumPdt, "08  " & Format_DP(14, 3, WG.Z))
            End If
            KSisui.W = W
            KSisui.WG = WG
        End If

        If frmMain.MatFlg() >= 0 Then
            ' Ktype 2 or below uses a rectangle spanned by KihonPF1, KihonPF2 (X extent) and
            ' KihonPF3 (Y extent). Larger types weigh the mat face by face instead.
            If frmMain.GetKtype() <= 2 Then
                a = funMarume(KihonPF2.X - KihonPF1.X, 0.001, 0)
                b = funMarume(KihonPF3.Y - KihonPF1.Y, 0.001, 0)
                c = funMarume(Atu.Mat, 0.001, 0)
                ' Volume is width times depth times thickness. For example, a = 10, b = 8, c =
                ' 0.02 gives d = 1.6, and with Tan.Mat = 2.0 the weight is W = 3.2.
                d = a * b * c
                ' The centroid sits at the plan centre and half a thickness below KihonPF1.Z, so
                ' the mat hangs beneath the base. With KihonPF1 at the origin and the numbers
                ' above, G = (5, 4, -0.01) and WG.Z = -0.032.
                Vect3D.X = funMarume(KihonPF1.X + a / 2.0, 0.001, 0)
                Vect3D.Y = funMarume(KihonPF1.Y + b / 2.0, 0.001, 0)
                Vect3D.Z = funMarume(KihonPF1.Z - c / 2.0, 0.001, 0)
                W = funMarume(d * Tan.Mat, 0.001, 0)
                WG.X = funMarume(W * Vect3D.X, 0.001, 0)
                WG.Y = funMarume(W * Vect3D.Y, 0.001, 0)
                WG.Z = funMarume(W * Vect3D.Z, 0.001, 0)
                If FNumPdt > 0 Then
                    PrintLine(FNumPdt, "$0  2行.pfm")
                    PrintLine(FNumPdt, "01   摩擦増大マット重量")
                    PrintLine(FNumPdt, "$0  GMatomeW.pfm")
                    PrintLine(FNumPdt, "00  = " & Format_DP(6, 3, a) & " × " & Format_DP(6, 3, b) & " × " & Format_DP(6, 3, c) & " × " & _
                               Format_DP(5, 2, Tan.Mat))
                    PrintLine(FNumPdt, "01  " & Format_DP(12, 3, W))
                    PrintLine(FNumPdt, "$0  GMatome2.pfm")
                    PrintLine(FNumPdt, "00  " & Format_DP(12, 3, W))
                    PrintLine(FNumPdt, "01  " & Format_DP(6, 3, Vect3D.X))
                    PrintLine(FNumPdt, "02  " & Format_DP(14, 3, WG.X))
                    PrintLine(FNumPdt, "03  " & Format_DP(12, 3, W))
                    PrintLine(FNumPdt, "04  " & Format_DP(6, 3, Vect3D.Y))
                    PrintLine(FNumPdt, "05  " & Format_DP(14, 3, WG.Y))
                    ' The Z row prints W with its sign flipped, while WG.Z itself is computed from
                    ' the positive W.
                    PrintLine(FNumPdt, "06  " & Format_DP(12, 3, -W))
                    PrintLine(FNumPdt, "07  " & Format_DP(6, 3, Vect3D.Z))
                    PrintLine(FNumPdt, "08  " & Format_DP(14, 3, WG.Z))
                End If
                KMat.V = d
                KMat.G = Vect3D
                KMat.W = W
                KMat.WG = WG

            Else
                'シンプルに断面積を考えることにする。

                For i4 As Integer = 0 To MenN - 1
                    ' Only faces with Type 0 and Zo 0 are weighed, each as its area SA times the
                    ' mat thickness, with the plan centroid taken from the face's GA.
                    If Men(i4).Type = 0 And Men(i4).Zo = 0 Then
                        a = Men(i4).SA
                        c = funMarume(Atu.Mat, 0.001, 0)
                        d = a * c
                        Vect3D.X = Men(i4).GA.X
                        Vect3D.Y = Men(i4).GA.Y
                        ' Z is derived the same way as in the rectangular case: half the thickness
                        ' below KihonPF1.Z, whatever the face's own position.
                        Vect3D.Z = funMarume(KihonPF1.Z - c / 2.0, 0.001, 0)
                        W = funMarume(d * Tan.Mat, 0.001, 0)
                        WG.X = funMarume(W * Vect3D.X, 0.001, 0)
                        WG.Y = funMarume(W * Vect3D.Y, 0.001, 0)
                        WG.Z = funMarume(W * Vect3D.Z, 0.001, 0)
                        If FNumPdt > 0 Then
                            PrintLine(FNumPdt, "$0  2行.pfm")
                            PrintLine(FNumPdt, "01  摩擦増大マット重量")
                            PrintLine(FNumPdt, "$0  GMatomeW.pfm")
                            PrintLine(FNumPdt, "00  = " & Format_DP(8, 3, a) & " × " & Format_DP(5, 3, c) & " × " & _
                                      Format_DP(5, 2, Tan.Mat))
                            PrintLine(FNumPdt, "01  " & Format_DP(12, 3, W))
                            PrintLine(FNumPdt, "$0  GMatome2.pfm")
                            PrintLine(FNumPdt, "00  " & Format_DP(12, 3, W))
                            PrintLine(FNumPdt, "01  " & Format_DP(6, 3, Vect3D.X))
                            PrintLine(FNumPdt, "02  " & Format_DP(14, 3, WG.X))
                            PrintLine(FNumPdt, "03  " & Format_DP(12, 3, W))
                            PrintLine(FNumPdt, "04  " & Format_DP(6, 3, Vect3D.Y))
                            PrintLine(FNumPdt, "05  " & Format_DP(14, 3, WG.Y))
                            PrintLine(FNumPdt, "06  " & Format_DP(12, 3, -W))
                            PrintLine(FNumPdt, "07  " & Format_DP(6, 3, Vect3D.Z))
                            PrintLine(FNumPdt, "08  " & Format_DP(14, 3, WG.Z))
                        End If
                        ' KMat is overwritten on every matching face, so with several matches only
                        ' the last face's volume, weight and centroid reach the combining step,
                        ' although every face is printed.
                        KMat.V = d
                        KMat.G = Vect3D
                        KMat.W = W
                        KMat.WG = WG
                    End If
                Next

            End If

        End If

        ' KNo is either 0 or at least 1, and each flag is tested as -1 or not -1. The eight
        ' branches therefore cover every case, and exactly one runs to set the final W, WG and
        ' Vect3D.
        If KNo = 0 And frmMain.SisuiFlg() = -1 And frmMain.MatFlg() = -1 Then
            W = KSumT.W
            WG = KSumT.WG
            ' The 1e-6 guard avoids dividing by a zero or near-zero weight; below it the centroid
            ' is not recomputed. In this branch the caisson centroid is simply WG divided by W and
            ' is reported without a correction step.
            If W > 0.000001 Then
                Vect3D.X = funMarume(WG.X / W, 0.001, 0)
                Vect3D.Y = funMarume(WG.Y / W, 0.001, 0)
                Vect3D.Z = funMarume(WG.Z / W, 0.001, 0)
            End If
            If FNumPdt > 0 Then
                PrintLine(FNumPdt, "$0  2行.pfm")
                PrintLine(FNumPdt, "01   重心位置")
                PrintLine(FNumPdt, "$0  GMatome11.pfm")
                PrintLine(FNumPdt, "10  Gx")
                PrintLine(FNumPdt, "00  " & Format_DP(12, 3, WG.X))
                PrintLine(FNumPdt, "04  " & Format_DP(10, 3, W))
                PrintLine(FNumPdt, "03  " & Format_DP(6, 3, Vect3D.X))
                PrintLine(FNumPdt, "$0  GMatome11.pfm")
                PrintLine(FNumPdt, "10  Gy")
                PrintLine(FNumPdt, "00  " & Format_DP(12, 3, WG.Y))
                PrintLine(FNumPdt, "04  " & Format_DP(10, 3, W))
                PrintLine(FNumPdt, "03  " & Format_DP(6, 3, Vect3D.Y))
                PrintLine(FNumPdt, "$0  GMatome11.pfm")
                PrintLine(FNumPdt, "10  Gz")
                PrintLine(FNumPdt, "00  " & Format_DP(12, 3, WG.Z))
                PrintLine(FNumPdt, "04  " & Format_DP(10, 3, W))
                PrintLine(FNumPdt, "03  " & Format_DP(6, 3, Vect3D.Z))
            End If
        ElseIf KNo >= 1 And frmMain.SisuiFlg() = -1 And frmMain.MatFlg() = -1 Then
            ' Each corrected total is the sum of the part weights and moments, and its centroid is
            ' the summed moment over the summed weight. For example, caisson W = 1000 with WG.X =
            ' 5000 plus loads W = 10 with WG.X = 60 gives W = 1010, WG.X = 5060 and G.X = 5.010.
            W = funMarume(KSumT.W + KEtc.W, 0.001, 0)
            WG.X = funMarume(KSumT.WG.X + KEtc.WG.X, 0.001, 0)
            WG.Y = funMarume(KSumT.WG.Y + KEtc.WG.Y, 0.001, 0)
            WG.Z = funMarume(KSumT.WG.Z + KEtc.WG.Z, 0.001, 0)
            If W > 0.000001 Then
                Vect3D.X = funMarume(WG.X / W, 0.001, 0)
                Vect3D.Y = funMarume(WG.Y / W, 0.001, 0)
                Vect3D.Z = funMarume(WG.Z / W, 0.001, 0)
            End If
            ' Put_GHosei1 receives the two parts and the combined result for a two-part correction
            ' report. The Put_GHosei2 branches pass three parts, and Put_GHosei3 passes four.
            Call Put_GHosei1(Knm & "分補正", KSumT.W, KEtc.W, KSumT.WG, KEtc.WG, W, WG, Vect3D, FNumPdt)
        ElseIf KNo = 0 And frmMain.SisuiFlg() <> -1 And frmMain.MatFlg() = -1 Then
            W = funMarume(KSumT.W + KSisui.W, 0.001, 0)
            WG.X = funMarume(KSumT.WG.X + KSisui.WG.X, 0.001, 0)
            WG.Y = funMarume(KSumT.WG.Y + KSisui.WG.Y, 0.001, 0)
            WG.Z = funMarume(KSumT.WG.Z + KSisui.WG.Z, 0.001, 0)
            If W > 0.000001 Then
                Vect3D.X = funMarume(WG.X / W, 0.001, 0)
                Vect3D.Y = funMarume(WG.Y / W, 0.001, 0)
                Vect3D.Z = funMarume(WG.Z / W, 0.001, 0)
            End If
            Call Put_GHosei1("止水板分補正", KSumT.W, KSisui.W, KSumT.WG, KSisui.WG, W, WG, Vect3D, FNumPdt)
        ElseIf KNo = 0 And frmMain.SisuiFlg() = -1 And frmMain.MatFlg() <> -1 Then
            W = funMarume(KSumT.W + KMat.W, 0.001, 0)
            WG.X = funMarume(KSumT.WG.X + KMat.WG.X, 0.001, 0)
            WG.Y = funMarume(KSumT.WG.Y + KMat.WG.Y, 0.001, 0)
            WG.Z = funMarume(KSumT.WG.Z + KMat.WG.Z, 0.001, 0)
            If W > 0.000001 Then
                Vect3D.X = funMarume(WG.X / W, 0.001, 0)
                Vect3D.Y = funMarume(WG.Y / W, 0.001, 0)
                Vect3D.Z = funMarume(WG.Z / W, 0.001, 0)
            End If
            Call Put_GHosei1("摩擦増大マット分補正", KSumT.W, KMat.W, KSumT.WG, KMat.WG, W, WG, Vect3D, FNumPdt)
        ElseIf KNo >= 1 And frmMain.SisuiFlg() <> -1 And frmMain.MatFlg() = -1 Then
            W = funMarume(KSumT.W + KEtc.W + KSisui.W, 0.001, 0)
            WG.X = funMarume(KSumT.WG.X + KEtc.WG.X + KSisui.WG.X, 0.001, 0)
            WG.Y = funMarume(KSumT.WG.Y + KEtc.WG.Y + KSisui.WG.Y, 0.001, 0)
            WG.Z = funMarume(KSumT.WG.Z + KEtc.WG.Z + KSisui.WG.Z, 0.001, 0)
            If W > 0.000001 Then
                Vect3D.X = funMarume(WG.X / W, 0.001, 0)
                Vect3D.Y = funMarume(WG.Y / W, 0.001, 0)
                Vect3D.Z = funMarume(WG.Z / W, 0.001, 0)
            End If
            Call Put_GHosei2(Knm & "および止水板分補正", KSumT.W, KEtc.W, KSisui.W, KSumT.WG, KEtc.WG, KSisui.WG, W, WG, Vect3D, FNumPdt)
        ElseIf KNo >= 1 And frmMain.SisuiFlg() = -1 And frmMain.MatFlg() <> -1 Then
            W = funMarume(KSumT.W + KEtc.W + KMat.W, 0.001, 0)
            WG.X = funMarume(KSumT.WG.X + KEtc.WG.X + KMat.WG.X, 0.001, 0)
            WG.Y = funMarume(KSumT.WG.Y + KEtc.WG.Y + KMat.WG.Y, 0.001, 0)
            WG.Z = funMarume(KSumT.WG.Z + KEtc.WG.Z + KMat.WG.Z, 0.001, 0)
            If W > 0.000001 Then
                Vect3D.X = funMarume(WG.X / W, 0.001, 0)
                Vect3D.Y = funMarume(WG.Y / W, 0.001, 0)
                Vect3D.Z = funMarume(WG.Z / W, 0.001, 0)
            End If
            Call Put_GHosei2(Knm & "および摩擦増大マット分補正", KSumT.W, KEtc.W, KMat.W, KSumT.WG, KEtc.WG, KMat.WG, W, WG, Vect3D, FNumPdt)
        ElseIf KNo = 0 And frmMain.SisuiFlg() <> -1 And frmMain.MatFlg() <> -1 Then
            W = funMarume(KSumT.W + KSisui.W + KMat.W, 0.001, 0)
            WG.X = funMarume(KSumT.WG.X + KSisui.WG.X + KMat.WG.X, 0.001, 0)
            WG.Y = funMarume(KSumT.WG.Y + KSisui.WG.Y + KMat.WG.Y, 0.001, 0)
            WG.Z = funMarume(KSumT.WG.Z + KSisui.WG.Z + KMat.WG.Z, 0.001, 0)
            If W > 0.000001 Then
                Vect3D.X = funMarume(WG.X / W, 0.001, 0)
                Vect3D.Y = funMarume(WG.Y / W, 0.001, 0)
                Vect3D.Z = funMarume(WG.Z / W, 0.001, 0)
            End If
            ' In this branch the mat values are passed before the plate values in each pair, while
            ' the label names the plate first.
            Call Put_GHosei2("止水板および摩擦増大マット分補正", KSumT.W, KMat.W, KSisui.W, KSumT.WG, KMat.WG, KSisui.WG, W, WG, Vect3D, FNumPdt)
        ElseIf KNo >= 1 And frmMain.SisuiFlg() <> -1 And frmMain.MatFlg() <> -1 Then
            W = funMarume(KSumT.W + KEtc.W + KSisui.W + KMat.W, 0.001, 0)
            WG.X = funMarume(KSumT.WG.X + KEtc.WG.X + KSisui.WG.X + KMat.WG.X, 0.001, 0)
            WG.Y = funMarume(KSumT.WG.Y + KEtc.WG.Y + KSisui.WG.Y + KMat.WG.Y, 0.001, 0)
            WG.Z = funMarume(KSumT.WG.Z + KEtc.WG.Z + KSisui.WG.Z + KMat.WG.Z, 0.001, 0)
            If W > 0.000001 Then
                Vect3D.X = funMarume(WG.X / W, 0.001, 0)
                Vect3D.Y = funMarume(WG.Y / W, 0.001, 0)
                Vect3D.Z = funMarume(WG.Z / W, 0.001, 0)
            End If
            Call Put_GHosei3(Knm & "、止水板および摩擦増大マット分補正", KSumT.W, KEtc.W, KSisui.W, KMat.W, KSumT.WG, KEtc.WG, KSisui.WG, KMat.WG, W, WG, Vect3D, FNumPdt)
        End If

        ' KSumAll(0) receives the totals from whichever branch ran, so its centroid is the last
        ' value Vect3D held if that branch skipped the division.
        KSumAll(0).W = W
        KSumAll(0).G = Vect3D
        KSumAll(0).WG = WG
        Return (0)
    End Function

End Module
