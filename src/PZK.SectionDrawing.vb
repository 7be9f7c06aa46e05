' Writes a section drawing as two text files: a short header file, 15断面図.pdt, that names 断面図.pzk,
' and 断面図.pzk itself, which holds records for lines, dimensions, arrows and labels. DanmenZu_N
' reads model state held elsewhere (KType, RNumA, KTakasa, YTakasa, the KihonP and KihonPF points,
' Atu, Keisya, the SlitCom and SlitPar values, and frmMain getters). It maps every model point
' through funCal_cvt with one shared offset, rotation and scale, and prints each mapped point Y
' first, then X. The outline is written first: outer edges, then one band per row, then the
' KType-specific extras. Dimension records follow, and arrows with labels come last. For KType 2
' the Keisya setters must run before any Keisya value is read, and the code later overwrites
' Keisya.KP1 and KP2 with points found while drawing.
Option Strict Off
Option Explicit On

Imports System.Math
Imports System.IO

Partial Module PZK
    ''' <summary>
    ''' Declared with no return type, which Option Strict Off allows, so the result is an Object;
    ''' the single exit returns 0 after both files are closed. Several reads use GetKaku(RNumA - 1,
    ''' ...), and, when RNumA &gt; 1, GetKaku(RNumA - 2, ...), so the code expects RNumA to hold a
    ''' row count of at least 1.
    ''' </summary>
    Function DanmenZu_N()

        'ＰＦＭファイル
        Dim fnum6 As Integer = FreeFile()
        ' OpenMode.Output replaces any earlier 15断面図.pdt. The drawing file's number is taken with
        ' FreeFile only after this open, so the two handles differ; calling FreeFile twice before
        ' opening either file would give the same number both times.
        FileOpen(fnum6, BRINERIA_PATH & "\15断面図.pdt", OpenMode.Output)
        ' The header file gets only these fixed lines plus the dated name line; no drawing data
        ' goes to fnum6.
        PrintLine(fnum6, "断面図")
        ' The second line is CalTool.DateTimeforPrn2 applied to BRINERIA_FILE's name without
        ' folder and extension.
        PrintLine(fnum6, CalTool.DateTimeforPrn2(System.IO.Path.GetFileNameWithoutExtension(BRINERIA_FILE)))
        PrintLine(fnum6, "$N0 断面図")
        ' This line names 断面図.pzk, the drawing file opened below, so renaming either file means
        ' changing both places.
        PrintLine(fnum6, "$0  1行.pfm           断面図.pzk")
        PrintLine(fnum6, "00  断面図")


        'ＰＺＫファイル
        Dim fnum As Integer = FreeFile()
        ' Output mode replaces any 断面図.pzk already in BRINERIA_PATH; every drawing record below
        ' goes to fnum.
        FileOpen(fnum, BRINERIA_PATH & "\断面図.pzk", OpenMode.Output)
        ' The drawing file starts with the title line, then a size line, and after that only L, Q
        ' and K records and the records written by DrawSunpo_PZK and DrawYa_PZK.
        PrintLine(fnum, "断面図")

        ' HeightV and WidthV start as the full sheet size in drawing units. They are printed in
        ' this form, and then each is cut by a 1400-unit margin before the fit scale is computed.
        Dim HeightV As Integer = 6500
        Dim WidthV As Integer = 4200

        ' Prints width before height, each divided by 100 and rounded by Format: 4200 and 6500
        ' give "42 65". It runs before the margin is subtracted, so it records the full sheet.
        PrintLine(fnum, Format(WidthV / 100, "0") & " " & Format(HeightV / 100, "0"))

        Dim MoveX, MoveY As Double
        Dim DrwX As Double     '描画する中心点Ｘ
        Dim DrwY As Double     '描画する中心点Ｙ
        Dim Bairitu As Double
        Dim Sunpo As Double
        Dim padSize As Double = 0.1
        Dim TmpCos, TmpSin As Double

        ' Stn is the height used for the right-hand edge. It is reassigned many times below, so
        ' each use depends on the most recent assignment.
        Dim Stn As Double = KTakasa             '堤内地盤高
        Dim StnY As Double = Stn
        ' Only KType 1 and 4 use a second height, YTakasa. For every other KType, StnY equals Stn,
        ' and the split-edge and Min/Max logic below reduces to a single value.
        If KType = 1 Or KType = 4 Then
            StnY = YTakasa
        End If
        ' StnMax is the larger of the two heights and serves as the model width both for centring
        ' (MoveX) and for the fit test (ZukeiX).
        Dim StnMax As Double = Max(Stn, StnY)
        ' Mat is used as an X offset (-Mat) and for the left-hand dimension chains. It is drawn or
        ' dimensioned as its own width only when it exceeds 0.0001.
        Dim Mat As Double = Atu.Mat

        ' MoveX and MoveY are the middle of the model extent: X runs from 0 to StnMax and Y from
        ' KihonPF1.Y to KihonPF3.Y. Every funCal_cvt call receives them together with DrwX and
        ' DrwY.
        MoveX = StnMax / 2
        MoveY = (KihonPF1.Y + KihonPF3.Y) / 2
        ' DrwX takes half of HeightV and DrwY half of WidthV, so they pair with swapped sheet
        ' axes, which matches printing Y before X. Both are taken before the margin cut, so the
        ' centre is that of the full sheet: 3250 and 2100.
        DrwX = HeightV / 2
        DrwY = WidthV / 2

        ' Kaiten turns into one cosine and sine pair used by every funCal_cvt call, so all points
        ' share the same rotation.
        Dim Kaiten As Double = 180       '図面を回転

        ' Takes a 1400-unit margin off each side total: the height becomes 5100 and the width
        ' becomes 2800. These reduced values, not the full sheet, are the space the figure is
        ' fitted into.
        HeightV = HeightV - (14 * 100)
        WidthV = WidthV - (14 * 100)

        ' DrwWidth (2800) is later divided by the model height and DrwHeight (5100) by the model
        ' width, following the same axis swap as DrwX and DrwY.
        Dim DrwWidth As Integer = WidthV       '描画幅（図形の大きさ）
        Dim DrwHeight As Integer = HeightV     '描画高さ（図形の大きさ）

        ' The figure extent gets 10% padding from padSize. The fit uses StnMax, the larger of
        ' the two heights, the same value that MoveX centres on.
        Dim ZukeiX As Double = StnMax * (1 + padSize)          '図形の大きさＷ
        ' The height extent uses KihonPF3.Y alone, not its difference from KihonPF1.Y, scaled by
        ' the same 10% padding.
        Dim ZukeiY As Double = KihonPF3.Y * (1 + padSize)   '図形の大きさＨ

        '拡大率の計算
        Dim tate As Double = DrwWidth / ZukeiY
        ' tate is the scale that fits the model height into the 2800-unit width; yoko is the scale
        ' that fits the model width into the 5100-unit height.
        Dim yoko As Double = DrwHeight / ZukeiX
        Dim Scale As Double          '拡大率

        ' The smaller scale wins, so both directions fit. Example: StnMax = 10 and KihonPF3.Y = 5
        ' give ZukeiX = 11 and ZukeiY = 5.5; tate = 2800 / 5.5 ≈ 509.1 and yoko = 5100 / 11 ≈
        ' 463.6, so Scale ≈ 463.6 and the model width sets the limit.
        If tate < yoko Then
            Scale = tate
        Else
            Scale = yoko
        End If

        ' With Bairitu at 1 the fitted scale is used unchanged. Raising it enlarges every point
        ' equally and can push the figure past the margin.
        Bairitu = 1
        Scale = Scale * Bairitu  '一定倍率を掛ける

        ' Computed once so that all points below are rotated identically; changing Kaiten turns
        ' the whole drawing.
        TmpCos = Cos(Radians(Kaiten))
        TmpSin = Sin(Radians(Kaiten))

        Dim i As Integer
        Dim Sta As PointF_
        Dim Fin As PointF_
        Dim Qa As PointF_
        Dim Qb As PointF_
        Dim Pa As PointF_
        Dim Pb As PointF_
        Dim Q3a As PointF_
        Dim Q3b As PointF_

        ' DanTypeS is never reassigned, so every DrawSunpo_PZK call gets 0 for it, and the Rg
        ' assignments copied from it are 0 too.
        Dim DanTypeS As Integer = 0

        '上堤防高さ
        If Mat > 0.0001 Then
            ' Mat above the 0.0001 tolerance adds a Q record spanning the corners (-Mat,
            ' KihonPF1.Y) and (0, KihonPF3.Y). A Mat at or below the tolerance is treated as zero
            ' and nothing is written.
            Sta.X = -Mat
            Sta.Y = KihonPF1.Y
            Fin.X = 0.0
            Fin.Y = KihonPF3.Y
            funCal_cvt(Sta.X, Sta.Y, MoveX, MoveY, TmpCos, TmpSin, _
                    Scale, DrwX, DrwY, Qa.X, Qa.Y)
            funCal_cvt(Fin.X, Fin.Y, MoveX, MoveY, TmpCos, TmpSin, _
                    Scale, DrwX, DrwY, Qb.X, Qb.Y)
            ' Each record prints the two converted points as Y then X for the first point, then
            ' the same for the second, followed by " 0 1", rounded to whole units by Format "0".
            ' All L records below use this same layout.
            PrintLine(fnum, "Q " & Format(Qa.Y, "0") & " " & Format(Qa.X, "0") _
                    & " " & Format(Qb.Y, "0") & " " & Format(Qb.X, "0") & " 0 1")
        End If

        ' The left edge at model X = 0 is always drawn, from KihonPF1.Y to KihonPF3.Y, whatever
        ' the KType.
        Sta.X = 0.0
        Sta.Y = KihonPF1.Y
        Fin.X = Sta.X
        Fin.Y = KihonPF3.Y
        funCal_cvt(Sta.X, Sta.Y, MoveX, MoveY, TmpCos, TmpSin, _
                Scale, DrwX, DrwY, Qa.X, Qa.Y)
        funCal_cvt(Fin.X, Fin.Y, MoveX, MoveY, TmpCos, TmpSin, _
                Scale, DrwX, DrwY, Qb.X, Qb.Y)
        PrintLine(fnum, "L " & Format(Qa.Y, "0") & " " & Format(Qa.X, "0") _
                & " " & Format(Qb.Y, "0") & " " & Format(Qb.X, "0") & " 0 1")

        ' The order of these calls matters. SetKP1 is given VDash, so SetVDash must come first.
        ' The SetKP2 arguments add HMae, HAtu and HHanti, so their setters must have run. Later
        ' code reads VMae, VK1, VDash, VDashHanti and Atu from Keisya only inside KType 2 paths.
        If KType = 2 Then
            Keisya.SetHAtu()
            Keisya.SetHMae()
            Keisya.SetHHanti(Atu.Hanti)
            Keisya.SetVDashHanti(Atu.Hanti)
            Keisya.SetVDash(Atu.Mae)
            Keisya.SetKP1(Keisya.VDash)
            ' After SetKP1, its Y is replaced by the index-0 value of the last row. The X set by
            ' SetKP1 is kept and becomes Q2a.X in the row loop.
            Keisya.KP1.Y = frmMain.GetKaku(RNumA - 1, 0, 0)
            Keisya.SetKP2(Atu.Mae, Keisya.HMae + Keisya.HAtu + Keisya.HHanti, Atu.Mae + Atu.Hanti)
            ' KP2 sits Atu.Hanti below KP1, the same offset as the y0 - Atu.Hanti line drawn for
            ' the last row. Both points are overwritten again after the row loop.
            Keisya.KP2.Y = Keisya.KP1.Y - Atu.Hanti
        End If

        ' Draws the right-hand edge. KType 0 and 3 use one full-height line at Stn. KType 1 and 4
        ' either use one line at StnY or split into two segments. Every other KType, including 2,
        ' stops Keisya.HMae short of KihonP3.Y.
        If KType = 0 Or KType = 3 Then
            Sta.X = Stn
            Sta.Y = KihonP1.Y
            Fin.X = Stn
            Fin.Y = KihonP3.Y
            funCal_cvt(Sta.X, Sta.Y, MoveX, MoveY, TmpCos, TmpSin, _
                    Scale, DrwX, DrwY, Qa.X, Qa.Y)
            funCal_cvt(Fin.X, Fin.Y, MoveX, MoveY, TmpCos, TmpSin, _
                    Scale, DrwX, DrwY, Qb.X, Qb.Y)
            PrintLine(fnum, "L " & Format(Qa.Y, "0") & " " & Format(Qa.X, "0") _
                    & " " & Format(Qb.Y, "0") & " " & Format(Qb.X, "0") & " 0 1")
        ElseIf KType = 1 Or KType = 4 Then
            ' With a single row, the whole right edge sits at StnY (YTakasa), and there is no
            ' step.
            If RNumA = 1 Then
                Sta.X = StnY
                Sta.Y = KihonP1.Y
                Fin.X = StnY
                Fin.Y = KihonP3.Y
                funCal_cvt(Sta.X, Sta.Y, MoveX, MoveY, TmpCos, TmpSin, _
                        Scale, DrwX, DrwY, Qa.X, Qa.Y)
                funCal_cvt(Fin.X, Fin.Y, MoveX, MoveY, TmpCos, TmpSin, _
                        Scale, DrwX, DrwY, Qb.X, Qb.Y)
                PrintLine(fnum, "L " & Format(Qa.Y, "0") & " " & Format(Qa.X, "0") _
                        & " " & Format(Qb.Y, "0") & " " & Format(Qb.X, "0") & " 0 1")
            Else
                ' With several rows, the lower segment stays at Stn (KTakasa) and ends at the
                ' break height; the upper segment at StnY starts there. This step is why later
                ' code switches between Stn and StnY by row.
                Sta.X = Stn
                Sta.Y = KihonP1.Y
                Fin.X = Stn
                ' The break height is the index-0 value of row RNumA - 2, raised by Atu.KouY
                ' unless StnY is more than 0.0001 above Stn. Example: Stn 3.0 and StnY 3.5 break
                ' exactly at that row value; Stn 3.0 and StnY 3.0 break KouY higher.
                If StnY > Stn + 0.0001 Then
                    Fin.Y = frmMain.GetKaku(RNumA - 2, 0, 0)
                Else
                    Fin.Y = frmMain.GetKaku(RNumA - 2, 0, 0) + Atu.KouY
                End If
                funCal_cvt(Sta.X, Sta.Y, MoveX, MoveY, TmpCos, TmpSin, _
                        Scale, DrwX, DrwY, Qa.X, Qa.Y)
                funCal_cvt(Fin.X, Fin.Y, MoveX, MoveY, TmpCos, TmpSin, _
                        Scale, DrwX, DrwY, Qb.X, Qb.Y)
                PrintLine(fnum, "L " & Format(Qa.Y, "0") & " " & Format(Qa.X, "0") _
                        & " " & Format(Qb.Y, "0") & " " & Format(Qb.X, "0") & " 0 1")

                ' The upper segment repeats the same test so its start meets the lower segment's
                ' end exactly.
                Sta.X = StnY
                If StnY > Stn + 0.0001 Then
                    Sta.Y = frmMain.GetKaku(RNumA - 2, 0, 0)
                Else
                    Sta.Y = frmMain.GetKaku(RNumA - 2, 0, 0) + Atu.KouY
                End If
                Fin.X = StnY
                Fin.Y = KihonP3.Y
                funCal_cvt(Sta.X, Sta.Y, MoveX, MoveY, TmpCos, TmpSin, _
                        Scale, DrwX, DrwY, Qa.X, Qa.Y)
                funCal_cvt(Fin.X, Fin.Y, MoveX, MoveY, TmpCos, TmpSin, _
                        Scale, DrwX, DrwY, Qb.X, Qb.Y)
                PrintLine(fnum, "L " & Format(Qa.Y, "0") & " " & Format(Qa.X, "0") _
                        & " " & Format(Qb.Y, "0") & " " & Format(Qb.X, "0") & " 0 1")
            End If
        Else
            ' For KType 2 the edge stops HMae below KihonP3.Y, where the slope drawn after the row
            ' loop begins.
            Sta.X = Stn
            Sta.Y = KihonP1.Y
            Fin.X = Stn
            Fin.Y = KihonP3.Y - Keisya.HMae
            funCal_cvt(Sta.X, Sta.Y, MoveX, MoveY, TmpCos, TmpSin, _
                    Scale, DrwX, DrwY, Qa.X, Qa.Y)
            funCal_cvt(Fin.X, Fin.Y, MoveX, MoveY, TmpCos, TmpSin, _
                    Scale, DrwX, DrwY, Qb.X, Qb.Y)
            PrintLine(fnum, "L " & Format(Qa.Y, "0") & " " & Format(Qa.X, "0") _
                    & " " & Format(Qb.Y, "0") & " " & Format(Qb.X, "0") & " 0 1")
        End If

        ' For the KihonP3-side outline, KType 1 and 4 end at YTakasa, matching the upper
        ' right-edge segment drawn at StnY.
        If KType = 1 Or KType = 4 Then
            Stn = YTakasa
        Else
            Stn = KTakasa
        End If

        Dim FuSentan1 As Double
        Dim FuTukene1 As Double
        Dim FuHanti1 As Double

        ' A non-negative FuType(0) adds a feature on the KihonPF3/KihonP3 side; a negative value
        ' draws a straight line along KihonPF3.Y instead.
        If frmMain.GetFuType(0) >= 0 Then
            FuSentan1 = frmMain.GetFuSentan(0)
            FuTukene1 = frmMain.GetFuTukene(0)
            FuHanti1 = frmMain.GetFuHanti(0)

            ' The first segment runs along KihonPF3.Y from X = 0 to FuSentan1 for every
            ' non-negative type.
            Sta.X = 0.0
            Sta.Y = KihonPF3.Y
            Fin.X = FuSentan1
            Fin.Y = Sta.Y
            funCal_cvt(Sta.X, Sta.Y, MoveX, MoveY, TmpCos, TmpSin, _
                    Scale, DrwX, DrwY, Qa.X, Qa.Y)
            funCal_cvt(Fin.X, Fin.Y, MoveX, MoveY, TmpCos, TmpSin, _
                    Scale, DrwX, DrwY, Qb.X, Qb.Y)
            PrintLine(fnum, "L " & Format(Qa.Y, "0") & " " & Format(Qa.X, "0") _
                    & " " & Format(Qb.Y, "0") & " " & Format(Qb.X, "0") & " 0 1")

            ' Type 0 draws a stepped profile. Example: FuSentan1 = 1.0 and FuHanti1 = 0.2 give the
            ' path (1.0, PF3.Y) → (1.0, P3.Y + 0.2) → (1.2, P3.Y) → right edge. The diagonal has
            ' equal X and Y runs of FuHanti1.
            If frmMain.GetFuType(0) = 0 Then
                Sta.X = FuSentan1
                Sta.Y = KihonPF3.Y
                Fin.X = Sta.X
                Fin.Y = KihonP3.Y + FuHanti1
                funCal_cvt(Sta.X, Sta.Y, MoveX, MoveY, TmpCos, TmpSin, _
                        Scale, DrwX, DrwY, Qa.X, Qa.Y)
                funCal_cvt(Fin.X, Fin.Y, MoveX, MoveY, TmpCos, TmpSin, _
                        Scale, DrwX, DrwY, Qb.X, Qb.Y)
                PrintLine(fnum, "L " & Format(Qa.Y, "0") & " " & Format(Qa.X, "0") _
                        & " " & Format(Qb.Y, "0") & " " & Format(Qb.X, "0") & " 0 1")

                Sta.X = FuSentan1
                Sta.Y = KihonP3.Y + FuHanti1
                Fin.X = FuSentan1 + FuHanti1
                Fin.Y = KihonP3.Y
                funCal_cvt(Sta.X, Sta.Y, MoveX, MoveY, TmpCos, TmpSin, _
                        Scale, DrwX, DrwY, Qa.X, Qa.Y)
                funCal_cvt(Fin.X, Fin.Y, MoveX, MoveY, TmpCos, TmpSin, _
                        Scale, DrwX, DrwY, Qb.X, Qb.Y)
                PrintLine(fnum, "L " & Format(Qa.Y, "0") & " " & Format(Qa.X, "0") _
                        & " " & Format(Qb.Y, "0") & " " & Format(Qb.X, "0") & " 0 1")

                ' KType 2 stops the line at Stn - Keisya.VMae, the top of the slope, rather than
                ' at Stn.
                If KType <> 2 Then
                    Sta.X = FuSentan1 + FuHanti1
                    Sta.Y = KihonP3.Y
                    Fin.X = Stn
                    Fin.Y = Sta.Y
                Else
                    Sta.X = FuSentan1 + FuHanti1
                    Sta.Y = KihonP3.Y
                    Fin.X = Stn - Keisya.VMae
                    Fin.Y = Sta.Y
                End If
                funCal_cvt(Sta.X, Sta.Y, MoveX, MoveY, TmpCos, TmpSin, _
                        Scale, DrwX, DrwY, Qa.X, Qa.Y)
                funCal_cvt(Fin.X, Fin.Y, MoveX, MoveY, TmpCos, TmpSin, _
                        Scale, DrwX, DrwY, Qb.X, Qb.Y)
                PrintLine(fnum, "L " & Format(Qa.Y, "0") & " " & Format(Qa.X, "0") _
                        & " " & Format(Qb.Y, "0") & " " & Format(Qb.X, "0") & " 0 1")
            Else
                ' Any other non-negative type draws a single diagonal from (FuSentan1, KihonPF3.Y)
                ' down to (FuTukene1, KihonP3.Y) and then runs along KihonP3.Y.
                Sta.X = FuSentan1
                Sta.Y = KihonPF3.Y
                Fin.X = FuTukene1
                Fin.Y = KihonP3.Y
                funCal_cvt(Sta.X, Sta.Y, MoveX, MoveY, TmpCos, TmpSin, _
                        Scale, DrwX, DrwY, Qa.X, Qa.Y)
                funCal_cvt(Fin.X, Fin.Y, MoveX, MoveY, TmpCos, TmpSin, _
                        Scale, DrwX, DrwY, Qb.X, Qb.Y)
                PrintLine(fnum, "L " & Format(Qa.Y, "0") & " " & Format(Qa.X, "0") _
                        & " " & Format(Qb.Y, "0") & " " & Format(Qb.X, "0") & " 0 1")

                If KType <> 2 Then
                    Sta.X = FuTukene1
                    Sta.Y = KihonP3.Y
                    Fin.X = Stn
                    Fin.Y = Sta.Y
                Else
                    Sta.X = FuTukene1
                    Sta.Y = KihonP3.Y
                    Fin.X = Stn - Keisya.VMae
                    Fin.Y = Sta.Y
                End If
                funCal_cvt(Sta.X, Sta.Y, MoveX, MoveY, TmpCos, TmpSin, _
                        Scale, DrwX, DrwY, Qa.X, Qa.Y)
                funCal_cvt(Fin.X, Fin.Y, MoveX, MoveY, TmpCos, TmpSin, _
                        Scale, DrwX, DrwY, Qb.X, Qb.Y)
                PrintLine(fnum, "L " & Format(Qa.Y, "0") & " " & Format(Qa.X, "0") _
                        & " " & Format(Qb.Y, "0") & " " & Format(Qb.X, "0") & " 0 1")
            End If
        Else
            ' With no feature the line stays on KihonPF3.Y all the way, not KihonP3.Y; KType 2
            ' again stops at the slope top.
            If KType <> 2 Then
                Sta.X = 0.0
                Sta.Y = KihonPF3.Y
                Fin.X = Stn
                Fin.Y = KihonPF3.Y
            Else
                Sta.X = 0.0
                Sta.Y = KihonPF3.Y
                Fin.X = Stn - Keisya.VMae
                Fin.Y = KihonPF3.Y
            End If
            funCal_cvt(Sta.X, Sta.Y, MoveX, MoveY, TmpCos, TmpSin, _
                    Scale, DrwX, DrwY, Qa.X, Qa.Y)
            funCal_cvt(Fin.X, Fin.Y, MoveX, MoveY, TmpCos, TmpSin, _
                    Scale, DrwX, DrwY, Qb.X, Qb.Y)
            PrintLine(fnum, "L " & Format(Qa.Y, "0") & " " & Format(Qa.X, "0") _
                    & " " & Format(Qb.Y, "0") & " " & Format(Qb.X, "0") & " 0 1")
        End If

        ' On the KihonP1 side, KType 1 and 4 use YTakasa only for a single row. With more rows,
        ' the lower right-edge segment is at Stn (KTakasa), so the bottom line has to end there.
        If KType = 1 Or KType = 4 Then
            If RNumA = 1 Then
                Stn = YTakasa
            Else
                Stn = KTakasa
            End If
        Else
            Stn = KTakasa
        End If

        ' Mirrors the KihonP3 side on KihonPF1 and KihonP1, with FuHanti1 subtracted instead of
        ' added. There is no Keisya.VMae shortening here because the KType 2 slope is only on the
        ' KihonP3 side.
        If frmMain.GetFuType(1) >= 0 Then
            FuSentan1 = frmMain.GetFuSentan(1)
            FuTukene1 = frmMain.GetFuTukene(1)
            FuHanti1 = frmMain.GetFuHanti(1)

            Sta.X = 0.0
            Sta.Y = KihonPF1.Y
            Fin.X = FuSentan1
            Fin.Y = Sta.Y
            funCal_cvt(Sta.X, Sta.Y, MoveX, MoveY, TmpCos, TmpSin, _
                    Scale, DrwX, DrwY, Qa.X, Qa.Y)
            funCal_cvt(Fin.X, Fin.Y, MoveX, MoveY, TmpCos, TmpSin, _
                    Scale, DrwX, DrwY, Qb.X, Qb.Y)
            PrintLine(fnum, "L " & Format(Qa.Y, "0") & " " & Format(Qa.X, "0") _
                    & " " & Format(Qb.Y, "0") & " " & Format(Qb.X, "0") & " 0 1")

            If frmMain.GetFuType(1) = 0 Then
                Sta.X = FuSentan1
                Sta.Y = KihonPF1.Y
                Fin.X = Sta.X
                ' KihonP1.Y - FuHanti1 mirrors the KihonP3.Y + FuHanti1 corner of the other side,
                ' so the diagonal still has equal X and Y runs of FuHanti1.
                Fin.Y = KihonP1.Y - FuHanti1
                funCal_cvt(Sta.X, Sta.Y, MoveX, MoveY, TmpCos, TmpSin, _
                        Scale, DrwX, DrwY, Qa.X, Qa.Y)
                funCal_cvt(Fin.X, Fin.Y, MoveX, MoveY, TmpCos, TmpSin, _
                        Scale, DrwX, DrwY, Qb.X, Qb.Y)
                PrintLine(fnum, "L " & Format(Qa.Y, "0") & " " & Format(Qa.X, "0") _
                        & " " & Format(Qb.Y, "0") & " " & Format(Qb.X, "0") & " 0 1")

                Sta.X = FuSentan1
                Sta.Y = KihonP1.Y - FuHanti1
                Fin.X = FuSentan1 + FuHanti1
                Fin.Y = KihonP1.Y
                funCal_cvt(Sta.X, Sta.Y, MoveX, MoveY, TmpCos, TmpSin, _
                        Scale, DrwX, DrwY, Qa.X, Qa.Y)
                funCal_cvt(Fin.X, Fin.Y, MoveX, MoveY, TmpCos, TmpSin, _
                        Scale, DrwX, DrwY, Qb.X, Qb.Y)
                PrintLine(fnum, "L " & Format(Qa.Y, "0") & " " & Format(Qa.X, "0") _
                        & " " & Format(Qb.Y, "0") & " " & Format(Qb.X, "0") & " 0 1")

                Sta.X = FuSentan1 + FuHanti1
                Sta.Y = KihonP1.Y
                Fin.X = Stn
                Fin.Y = Sta.Y
                funCal_cvt(Sta.X, Sta.Y, MoveX, MoveY, TmpCos, TmpSin, _
                        Scale, DrwX, DrwY, Qa.X, Qa.Y)
                funCal_cvt(Fin.X, Fin.Y, MoveX, MoveY, TmpCos, TmpSin, _
                        Scale, DrwX, DrwY, Qb.X, Qb.Y)
                PrintLine(fnum, "L " & Format(Qa.Y, "0") & " " & Format(Qa.X, "0") _
                        & " " & Format(Qb.Y, "0") & " " & Format(Qb.X, "0") & " 0 1")
            Else
                Sta.X = FuSentan1
                Sta.Y = KihonPF1.Y
                Fin.X = FuTukene1
                Fin.Y = KihonP1.Y
                funCal_cvt(Sta.X, Sta.Y, MoveX, MoveY, TmpCos, TmpSin, _
                        Scale, DrwX, DrwY, Qa.X, Qa.Y)
                funCal_cvt(Fin.X, Fin.Y, MoveX, MoveY, TmpCos, TmpSin, _
                        Scale, DrwX, DrwY, Qb.X, Qb.Y)
                PrintLine(fnum, "L " & Format(Qa.Y, "0") & " " & Format(Qa.X, "0") _
                        & " " & Format(Qb.Y, "0") & " " & Format(Qb.X, "0") & " 0 1")

                Sta.X = FuTukene1
                Sta.Y = KihonP1.Y
                Fin.X = Stn
                Fin.Y = Sta.Y
                funCal_cvt(Sta.X, Sta.Y, MoveX, MoveY, TmpCos, TmpSin, _
                        Scale, DrwX, DrwY, Qa.X, Qa.Y)
                funCal_cvt(Fin.X, Fin.Y, MoveX, MoveY, TmpCos, TmpSin, _
                        Scale, DrwX, DrwY, Qb.X, Qb.Y)
                PrintLine(fnum, "L " & Format(Qa.Y, "0") & " " & Format(Qa.X, "0") _
                        & " " & Format(Qb.Y, "0") & " " & Format(Qb.X, "0") & " 0 1")
            End If
        Else
            ' With no feature on this side, a single line runs along KihonPF1.Y from 0 to Stn.
            Sta.X = 0.0
            Sta.Y = KihonPF1.Y
            Fin.X = Stn
            Fin.Y = KihonPF1.Y
            funCal_cvt(Sta.X, Sta.Y, MoveX, MoveY, TmpCos, TmpSin, _
                    Scale, DrwX, DrwY, Qa.X, Qa.Y)
            funCal_cvt(Fin.X, Fin.Y, MoveX, MoveY, TmpCos, TmpSin, _
                    Scale, DrwX, DrwY, Qb.X, Qb.Y)
            PrintLine(fnum, "L " & Format(Qa.Y, "0") & " " & Format(Qa.X, "0") _
                    & " " & Format(Qb.Y, "0") & " " & Format(Qb.X, "0") & " 0 1")
        End If

        Dim Q2a As PointF_
        Dim Q2b As PointF_
        Dim SlitPd As Double
        Dim Slith As Double
        Dim SlitKPd As Double
        Dim RgKey As Integer
        Dim Rg As Integer
        Dim RgID As Integer
        Dim RgIDRight As Integer
        Dim RgIDTop As Integer
        Dim RgIDLeft As Integer
        Dim Houkou As Double
        Dim Q2a2 As PointF_
        Dim hantei5 As Integer
        Dim StringX As String
        Dim wData As String
        Dim wBunWidth As Double
        Dim Font_WidthKens As Double
        Dim MojiSettei As String

        Dim a4 As Double

        ' One band per row, eight L records each. With y1 = GetKaku(i, 1, 0) and y0 = GetKaku(i,
        ' 0, 0), the band is an inner outline between X = Atu.Tei and Atu.Tei + Atu.Hanti whose
        ' corners are cut by equal Atu.Hanti runs, plus lines out to the right edge at y1, y1 +
        ' Hanti, y0 - Hanti and y0. Nothing is drawn when RNumA is below 1.
        For i = 0 To RNumA - 1

            ' This first Stn is used only for the start of the y1 line. On the last row of KType 1
            ' or 4 it takes the larger of YTakasa and KTakasa.
            Stn = KTakasa
            If (i = RNumA - 1) And (KType = 1 Or KType = 4) Then
                If YTakasa > KTakasa Then
                    Stn = YTakasa
                Else
                    Stn = KTakasa
                End If
            End If

            ' On the last KType 2 row the y1 line starts Keisya.VK1 inside the right edge, where
            ' the vertical drawn after the loop sits.
            If (i = RNumA - 1) And KType = 2 Then
                Sta.X = Stn - Keisya.VK1
            Else
                Sta.X = Stn
            End If

            ' Stn is reset for the rest of the iteration. On the last KType 1 or 4 row it becomes
            ' YTakasa itself, not the larger value, and this value stays in Stn after the loop.
            Stn = KTakasa
            If (i = RNumA - 1) And (KType = 1 Or KType = 4) Then
                Stn = YTakasa
            End If

            ' The y1 line runs from the right edge to the outer side of the cut corner.
            Sta.Y = frmMain.GetKaku(i, 1, 0)

            Fin.X = Atu.Tei + Atu.Hanti
            Fin.Y = Sta.Y

            funCal_cvt(Sta.X, Sta.Y, MoveX, MoveY, TmpCos, TmpSin, _
                    Scale, DrwX, DrwY, Qa.X, Qa.Y)
            funCal_cvt(Fin.X, Fin.Y, MoveX, MoveY, TmpCos, TmpSin, _
                    Scale, DrwX, DrwY, Qb.X, Qb.Y)

            PrintLine(fnum, "L " & Format(Qa.Y, "0") & " " & Format(Qa.X, "0") _
                    & " " & Format(Qb.Y, "0") & " " & Format(Qb.X, "0") & " 0 1")

            ' Lower cut corner: from (Tei + Hanti, y1) to (Tei, y1 + Hanti).
            Sta.X = Atu.Tei + Atu.Hanti
            Sta.Y = frmMain.GetKaku(i, 1, 0)
            Fin.X = Atu.Tei
            Fin.Y = Sta.Y + Atu.Hanti

            funCal_cvt(Sta.X, Sta.Y, MoveX, MoveY, TmpCos, TmpSin, _
                    Scale, DrwX, DrwY, Qa.X, Qa.Y)
            funCal_cvt(Fin.X, Fin.Y, MoveX, MoveY, TmpCos, TmpSin, _
                    Scale, DrwX, DrwY, Qb.X, Qb.Y)

            PrintLine(fnum, "L " & Format(Qa.Y, "0") & " " & Format(Qa.X, "0") _
                    & " " & Format(Qb.Y, "0") & " " & Format(Qb.X, "0") & " 0 1")

            ' The vertical at Atu.Tei joins the two cut corners, so it is shorter than the row by
            ' 2 × Atu.Hanti.
            Sta.X = Atu.Tei
            Sta.Y = frmMain.GetKaku(i, 1, 0) + Atu.Hanti
            Fin.X = Sta.X
            Fin.Y = frmMain.GetKaku(i, 0, 0) - Atu.Hanti
            funCal_cvt(Sta.X, Sta.Y, MoveX, MoveY, TmpCos, TmpSin, _
                    Scale, DrwX, DrwY, Qa.X, Qa.Y)
            funCal_cvt(Fin.X, Fin.Y, MoveX, MoveY, TmpCos, TmpSin, _
                    Scale, DrwX, DrwY, Qb.X, Qb.Y)

            PrintLine(fnum, "L " & Format(Qa.Y, "0") & " " & Format(Qa.X, "0") _
                    & " " & Format(Qb.Y, "0") & " " & Format(Qb.X, "0") & " 0 1")


            ' Upper cut corner, mirroring the lower one: from (Tei, y0 - Hanti) to (Tei + Hanti,
            ' y0).
            Sta.X = Atu.Tei
            Sta.Y = frmMain.GetKaku(i, 0, 0) - Atu.Hanti
            Fin.X = Sta.X + Atu.Hanti
            Fin.Y = frmMain.GetKaku(i, 0, 0)
            funCal_cvt(Sta.X, Sta.Y, MoveX, MoveY, TmpCos, TmpSin, _
                    Scale, DrwX, DrwY, Qa.X, Qa.Y)
            funCal_cvt(Fin.X, Fin.Y, MoveX, MoveY, TmpCos, TmpSin, _
                    Scale, DrwX, DrwY, Qb.X, Qb.Y)

            PrintLine(fnum, "L " & Format(Qa.Y, "0") & " " & Format(Qa.X, "0") _
                    & " " & Format(Qb.Y, "0") & " " & Format(Qb.X, "0") & " 0 1")

            ' The y0 line's right end depends on the row and KType, so that it meets whichever
            ' right-edge piece lies at that height.
            Sta.X = Atu.Tei + Atu.Hanti
            Sta.Y = frmMain.GetKaku(i, 0, 0)
            Fin.Y = Sta.Y

            ' KType 2 stops the second-to-last row at the VK1 vertical and the last row short of
            ' the slope by VMae + VDash. It also saves Q2a = (KP1.X, y0) for a closing line after
            ' the loop. With RNumA = 1, the RNumA - 2 test never matches because i starts at 0.
            If i = RNumA - 2 And KType = 2 Then
                Fin.X = Stn - Keisya.VK1
            ElseIf i = RNumA - 1 And KType = 2 Then
                Fin.X = Stn - Keisya.VMae - Keisya.VDash
                Q2a.Y = frmMain.GetKaku(i, 0, 0)
                Q2a.X = Keisya.KP1.X
            ElseIf i = RNumA - 2 And (KType = 1 Or KType = 4) Then
                If StnY > Stn + 0.0001 Then
                    Fin.X = StnY
                Else
                    Fin.X = Stn
                End If
            Else
                Fin.X = Stn
            End If

            funCal_cvt(Sta.X, Sta.Y, MoveX, MoveY, TmpCos, TmpSin, _
                      Scale, DrwX, DrwY, Qa.X, Qa.Y)
            funCal_cvt(Fin.X, Fin.Y, MoveX, MoveY, TmpCos, TmpSin, _
                       Scale, DrwX, DrwY, Qb.X, Qb.Y)

            PrintLine(fnum, "L " & Format(Qa.Y, "0") & " " & Format(Qa.X, "0") _
                    & " " & Format(Qb.Y, "0") & " " & Format(Qb.X, "0") & " 0 1")


            ' The y1 + Hanti line runs from the right edge back to Atu.Tei, using the same start
            ' rule as the y1 line.
            If (i = RNumA - 1) And KType = 2 Then
                Sta.X = Stn - Keisya.VK1
            Else
                Sta.X = Stn
            End If
            Sta.Y = frmMain.GetKaku(i, 1, 0) + Atu.Hanti
            Fin.X = Atu.Tei
            Fin.Y = Sta.Y

            funCal_cvt(Sta.X, Sta.Y, MoveX, MoveY, TmpCos, TmpSin, _
                      Scale, DrwX, DrwY, Qa.X, Qa.Y)
            funCal_cvt(Fin.X, Fin.Y, MoveX, MoveY, TmpCos, TmpSin, _
                       Scale, DrwX, DrwY, Qb.X, Qb.Y)

            PrintLine(fnum, "L " & Format(Qa.Y, "0") & " " & Format(Qa.X, "0") _
                    & " " & Format(Qb.Y, "0") & " " & Format(Qb.X, "0") & " 0 1")

            ' The y0 - Hanti line's right end uses the same row and KType choices as the y0 line,
            ' except for the last KType 2 row.
            Sta.Y = frmMain.GetKaku(i, 0, 0) - Atu.Hanti

            If i = RNumA - 2 And KType = 2 Then
                Sta.X = Stn - Keisya.VK1
            ElseIf i = RNumA - 1 And KType = 2 Then
                ' a4 comes from HireiHaibun given Q2a.X, Stn, y0, the height KihonP3.Y - HMae -
                ' HAtu, and y0 - Hanti. It depends on Q2a being set a few lines above in the same
                ' iteration. Q2b keeps the whole point, including Y = y0 - Atu.Hanti, for the
                ' closing line after the loop.
                a4 = HireiHaibun(Q2a.X, Stn, frmMain.GetKaku(i, 0, 0), KihonP3.Y - Keisya.HMae - Keisya.HAtu, frmMain.GetKaku(i, 0, 0) - Atu.Hanti)
                Sta.X = a4 - Keisya.VDashHanti
                Q2b = Sta
            Else
                Sta.X = Stn
            End If
            Fin.X = Atu.Tei
            Fin.Y = Sta.Y

            funCal_cvt(Sta.X, Sta.Y, MoveX, MoveY, TmpCos, TmpSin, _
                      Scale, DrwX, DrwY, Qa.X, Qa.Y)
            funCal_cvt(Fin.X, Fin.Y, MoveX, MoveY, TmpCos, TmpSin, _
                       Scale, DrwX, DrwY, Qb.X, Qb.Y)

            PrintLine(fnum, "L " & Format(Qa.Y, "0") & " " & Format(Qa.X, "0") _
                    & " " & Format(Qb.Y, "0") & " " & Format(Qb.X, "0") & " 0 1")

            ' The vertical at Atu.Tei + Atu.Hanti from y0 to y1 closes the inner band against the
            ' cut corners.
            Sta.X = Atu.Tei + Atu.Hanti
            Sta.Y = frmMain.GetKaku(i, 0, 0)
            Fin.X = Sta.X
            Fin.Y = frmMain.GetKaku(i, 1, 0)

            funCal_cvt(Sta.X, Sta.Y, MoveX, MoveY, TmpCos, TmpSin, _
                      Scale, DrwX, DrwY, Qa.X, Qa.Y)
            funCal_cvt(Fin.X, Fin.Y, MoveX, MoveY, TmpCos, TmpSin, _
                       Scale, DrwX, DrwY, Qb.X, Qb.Y)

            PrintLine(fnum, "L " & Format(Qa.Y, "0") & " " & Format(Qa.X, "0") _
                    & " " & Format(Qb.Y, "0") & " " & Format(Qb.X, "0") & " 0 1")
        Next i

        ' Stn is KTakasa here, because the last loop iteration only changes Stn for KType 1 and 4.
        ' The slope runs from (Stn - VMae, KihonP3.Y) to (Stn, KihonP3.Y - HMae), joining where
        ' the top line and the right edge stopped.
        If KType = 2 Then
            Sta.X = Stn - Keisya.VMae
            Sta.Y = KihonP3.Y
            Fin.X = Stn
            Fin.Y = KihonP3.Y - Keisya.HMae
            funCal_cvt(Sta.X, Sta.Y, MoveX, MoveY, TmpCos, TmpSin, _
                    Scale, DrwX, DrwY, Qa.X, Qa.Y)
            funCal_cvt(Fin.X, Fin.Y, MoveX, MoveY, TmpCos, TmpSin, _
                    Scale, DrwX, DrwY, Qb.X, Qb.Y)
            PrintLine(fnum, "L " & Format(Qa.Y, "0") & " " & Format(Qa.X, "0") _
                  & " " & Format(Qb.Y, "0") & " " & Format(Qb.X, "0") & " 0 1")

            ' Joins the point saved on the last row to the right edge at HAtu below the slope
            ' foot.
            Sta = Q2a
            Fin.X = Stn
            Fin.Y = KihonP3.Y - Keisya.HMae - Keisya.HAtu

            funCal_cvt(Sta.X, Sta.Y, MoveX, MoveY, TmpCos, TmpSin, _
                    Scale, DrwX, DrwY, Qa.X, Qa.Y)
            funCal_cvt(Fin.X, Fin.Y, MoveX, MoveY, TmpCos, TmpSin, _
                    Scale, DrwX, DrwY, Qb.X, Qb.Y)
            PrintLine(fnum, "L " & Format(Qa.Y, "0") & " " & Format(Qa.X, "0") _
                    & " " & Format(Qb.Y, "0") & " " & Format(Qb.X, "0") & " 0 1")

            ' Joins Q2b to the right edge a further HHanti down, giving a second line parallel to
            ' the previous one.
            Sta = Q2b
            Fin.X = Stn
            Fin.Y = KihonP3.Y - Keisya.HMae - Keisya.HAtu - Keisya.HHanti
            funCal_cvt(Sta.X, Sta.Y, MoveX, MoveY, TmpCos, TmpSin, _
                Scale, DrwX, DrwY, Qa.X, Qa.Y)
            funCal_cvt(Fin.X, Fin.Y, MoveX, MoveY, TmpCos, TmpSin, _
                    Scale, DrwX, DrwY, Qb.X, Qb.Y)

            PrintLine(fnum, "L " & Format(Qa.Y, "0") & " " & Format(Qa.X, "0") _
                    & " " & Format(Qb.Y, "0") & " " & Format(Qb.X, "0") & " 0 1")

            ' With at least two rows, a vertical at Stn - VK1 joins the last row's y1 + Hanti to
            ' the second-to-last row's y0 - Hanti, the ends left by the row loop.
            If RNumA > 1 Then
                Sta.X = Stn - Keisya.VK1
                Sta.Y = frmMain.GetKaku(RNumA - 1, 1, 0) + Atu.Hanti
                Fin.X = Stn - Keisya.VK1
                Fin.Y = frmMain.GetKaku(RNumA - 2, 0, 0) - Atu.Hanti

                funCal_cvt(Sta.X, Sta.Y, MoveX, MoveY, TmpCos, TmpSin, _
                        Scale, DrwX, DrwY, Qa.X, Qa.Y)
                funCal_cvt(Fin.X, Fin.Y, MoveX, MoveY, TmpCos, TmpSin, _
                        Scale, DrwX, DrwY, Qb.X, Qb.Y)
                PrintLine(fnum, "L " & Format(Qa.Y, "0") & " " & Format(Qa.X, "0") _
                        & " " & Format(Qb.Y, "0") & " " & Format(Qb.X, "0") & " 0 1")
            End If

            ' Replaces the KP1 and KP2 built at the start with the points actually drawn, so
            ' anything that reads Keisya after this call sees these values.
            Keisya.KP1 = Q2a
            Keisya.KP2 = Q2b

        End If

        SlitPd = SlitCom.Katan
        Slith = SlitCom.H

        ' For KType 1 and 4 with a slit height above 0.0001, a rectangle from SlitPd to SlitPd +
        ' Slith is drawn between KihonP3.Y and the last row's index-0 value, with both diagonals.
        If (KType = 1 Or KType = 4) And Slith > 0.0001 Then

            Sta.X = SlitPd + Slith
            Sta.Y = KihonP3.Y
            Fin.X = SlitPd + Slith
            Fin.Y = frmMain.GetKaku(RNumA - 1, 0, 0)
            funCal_cvt(Sta.X, Sta.Y, MoveX, MoveY, TmpCos, TmpSin, _
                    Scale, DrwX, DrwY, Qa.X, Qa.Y)
            funCal_cvt(Fin.X, Fin.Y, MoveX, MoveY, TmpCos, TmpSin, _
                    Scale, DrwX, DrwY, Qb.X, Qb.Y)
            PrintLine(fnum, "L " & Format(Qa.Y, "0") & " " & Format(Qa.X, "0") _
                & " " & Format(Qb.Y, "0") & " " & Format(Qb.X, "0") & " 0 1")


            Sta.X = SlitPd
            Sta.Y = KihonP3.Y
            Fin.X = SlitPd
            Fin.Y = frmMain.GetKaku(RNumA - 1, 0, 0)

            funCal_cvt(Sta.X, Sta.Y, MoveX, MoveY, TmpCos, TmpSin, _
                      Scale, DrwX, DrwY, Qa.X, Qa.Y)
            funCal_cvt(Fin.X, Fin.Y, MoveX, MoveY, TmpCos, TmpSin, _
                    Scale, DrwX, DrwY, Qb.X, Qb.Y)
            PrintLine(fnum, "L " & Format(Qa.Y, "0") & " " & Format(Qa.X, "0") _
                & " " & Format(Qb.Y, "0") & " " & Format(Qb.X, "0") & " 0 1")


            ' The two diagonals cross, one per direction, so the rectangle shows an X.
            Sta.X = SlitPd
            Sta.Y = KihonP3.Y
            Fin.X = SlitPd + Slith
            Fin.Y = frmMain.GetKaku(RNumA - 1, 0, 0)
            funCal_cvt(Sta.X, Sta.Y, MoveX, MoveY, TmpCos, TmpSin, _
                 Scale, DrwX, DrwY, Qa.X, Qa.Y)
            funCal_cvt(Fin.X, Fin.Y, MoveX, MoveY, TmpCos, TmpSin, _
                  Scale, DrwX, DrwY, Qb.X, Qb.Y)
            PrintLine(fnum, "L " & Format(Qa.Y, "0") & " " & Format(Qa.X, "0") _
                & " " & Format(Qb.Y, "0") & " " & Format(Qb.X, "0") & " 0 1")

            Sta.X = SlitPd
            Sta.Y = frmMain.GetKaku(RNumA - 1, 0, 0)
            Fin.X = SlitPd + Slith
            Fin.Y = KihonP3.Y
            funCal_cvt(Sta.X, Sta.Y, MoveX, MoveY, TmpCos, TmpSin, _
                 Scale, DrwX, DrwY, Qa.X, Qa.Y)
            funCal_cvt(Fin.X, Fin.Y, MoveX, MoveY, TmpCos, TmpSin, _
                  Scale, DrwX, DrwY, Qb.X, Qb.Y)
            PrintLine(fnum, "L " & Format(Qa.Y, "0") & " " & Format(Qa.X, "0") _
                & " " & Format(Qb.Y, "0") & " " & Format(Qb.X, "0") & " 0 1")
        End If

        ' SlitKPd is the left X of every rectangle drawn in the next block.
        SlitKPd = SlitCom_K.Katan

        Dim ck As Double
        Dim Slitw As Double
        Dim Slith_K As Double

        ' This test uses frmMain.GetKtype and GetRNum1 rather than KType and RNumA, and it
        ' requires at least two rows.
        If (frmMain.GetKtype = 1 Or frmMain.GetKtype = 4) And (frmMain.GetRNum1 >= 2) Then
            ck = SlitCom_K.C
            Slith_K = SlitCom_K.H
            ' Each slit i gets a rectangle with X from SlitKPd to SlitKPd + Slith_K and Y from
            ' KihonP3.Y - BSoutai(i) down by B(i).
            For i = 0 To SlitPar_K.N - 1

                Slitw = SlitPar_K.B(i)

                ' A slit with width or height at or below 0.0001 gets no record at all.
                If Slitw > 0.0001 And Slith_K > 0.0001 Then

                    ' ck is reloaded for each slit, so a cut that was zeroed for one slit does not
                    ' stay zero for the next.
                    ck = SlitCom_K.C
                    ' The corner cut is dropped when either side is shorter than twice the cut, so
                    ' opposite cuts never overlap. Example: C = 0.05 and width 0.08 < 0.1 give ck
                    ' = 0, and the rectangle is drawn with four full edges and no diagonals.
                    If Slitw < ck * 2 Then ck = 0
                    If Slith_K < ck * 2 Then ck = 0

                    ' Each of the four edges is shortened by ck at both ends, leaving room for the
                    ' corner diagonals; with ck = 0 they meet at the corners.
                    Sta.X = SlitKPd + ck
                    Sta.Y = KihonP3.Y - SlitPar_K.BSoutai(i)
                    Fin.X = SlitKPd + Slith_K - ck
                    Fin.Y = Sta.Y

                    funCal_cvt(Sta.X, Sta.Y, MoveX, MoveY, TmpCos, TmpSin, _
                    Scale, DrwX, DrwY, Qa.X, Qa.Y)
                    funCal_cvt(Fin.X, Fin.Y, MoveX, MoveY, TmpCos, TmpSin, _
                        Scale, DrwX, DrwY, Qb.X, Qb.Y)
                    PrintLine(fnum, "L " & Format(Qa.Y, "0") & " " & Format(Qa.X, "0") _
                        & " " & Format(Qb.Y, "0") & " " & Format(Qb.X, "0") & " 0 1")


                    Sta.X = SlitKPd + Slith_K
                    Sta.Y = KihonP3.Y - SlitPar_K.BSoutai(i) - ck
                    Fin.X = Sta.X
                    Fin.Y = KihonP3.Y - SlitPar_K.BSoutai(i) - Slitw + ck

                    funCal_cvt(Sta.X, Sta.Y, MoveX, MoveY, TmpCos, TmpSin, _
                    Scale, DrwX, DrwY, Qa.X, Qa.Y)
                    funCal_cvt(Fin.X, Fin.Y, MoveX, MoveY, TmpCos, TmpSin, _
                        Scale, DrwX, DrwY, Qb.X, Qb.Y)
                    PrintLine(fnum, "L " & Format(Qa.Y, "0") & " " & Format(Qa.X, "0") _
                        & " " & Format(Qb.Y, "0") & " " & Format(Qb.X, "0") & " 0 1")

                    Sta.X = SlitKPd + ck
                    Sta.Y = KihonP3.Y - SlitPar_K.BSoutai(i) - Slitw
                    Fin.X = SlitKPd + Slith_K - ck
                    Fin.Y = Sta.Y

                    funCal_cvt(Sta.X, Sta.Y, MoveX, MoveY, TmpCos, TmpSin, _
                    Scale, DrwX, DrwY, Qa.X, Qa.Y)
                    funCal_cvt(Fin.X, Fin.Y, MoveX, MoveY, TmpCos, TmpSin, _
                        Scale, DrwX, DrwY, Qb.X, Qb.Y)
                    PrintLine(fnum, "L " & Format(Qa.Y, "0") & " " & Format(Qa.X, "0") _
                        & " " & Format(Qb.Y, "0") & " " & Format(Qb.X, "0") & " 0 1")

                    Sta.X = SlitKPd
                    Sta.Y = KihonP3.Y - SlitPar_K.BSoutai(i) - ck
                    Fin.X = Sta.X
                    Fin.Y = KihonP3.Y - SlitPar_K.BSoutai(i) - Slitw + ck

                    funCal_cvt(Sta.X, Sta.Y, MoveX, MoveY, TmpCos, TmpSin, _
                    Scale, DrwX, DrwY, Qa.X, Qa.Y)
                    funCal_cvt(Fin.X, Fin.Y, MoveX, MoveY, TmpCos, TmpSin, _
                        Scale, DrwX, DrwY, Qb.X, Qb.Y)
                    PrintLine(fnum, "L " & Format(Qa.Y, "0") & " " & Format(Qa.X, "0") _
                        & " " & Format(Qb.Y, "0") & " " & Format(Qb.X, "0") & " 0 1")

                    ' The four corner diagonals are drawn only when a cut survives the checks
                    ' above.
                    If ck > 0.0001 Then
                        Sta.X = SlitKPd + ck
                        Sta.Y = KihonP3.Y - SlitPar_K.BSoutai(i)
                        Fin.X = SlitKPd
                        Fin.Y = KihonP3.Y - SlitPar_K.BSoutai(i) - ck

                        funCal_cvt(Sta.X, Sta.Y, MoveX, MoveY, TmpCos, TmpSin, _
                        Scale, DrwX, DrwY, Qa.X, Qa.Y)
                        funCal_cvt(Fin.X, Fin.Y, MoveX, MoveY, TmpCos, TmpSin, _
                            Scale, DrwX, DrwY, Qb.X, Qb.Y)
                        PrintLine(fnum, "L " & Format(Qa.Y, "0") & " " & Format(Qa.X, "0") _
                            & " " & Format(Qb.Y, "0") & " " & Format(Qb.X, "0") & " 0 1")

                        Sta.X = SlitKPd + Slith_K - ck
                        Sta.Y = KihonP3.Y - SlitPar_K.BSoutai(i)
                        Fin.X = SlitKPd + Slith_K
                        Fin.Y = KihonP3.Y - SlitPar_K.BSoutai(i) - ck

                        funCal_cvt(Sta.X, Sta.Y, MoveX, MoveY, TmpCos, TmpSin, _
                        Scale, DrwX, DrwY, Qa.X, Qa.Y)
                        funCal_cvt(Fin.X, Fin.Y, MoveX, MoveY, TmpCos, TmpSin, _
                            Scale, DrwX, DrwY, Qb.X, Qb.Y)
                        PrintLine(fnum, "L " & Format(Qa.Y, "0") & " " & Format(Qa.X, "0") _
                            & " " & Format(Qb.Y, "0") & " " & Format(Qb.X, "0") & " 0 1")

                        Sta.X = SlitKPd + Slith_K
                        Sta.Y = KihonP3.Y - SlitPar_K.BSoutai(i) - Slitw + ck
                        Fin.X = SlitKPd + Slith_K - ck
                        Fin.Y = KihonP3.Y - SlitPar_K.BSoutai(i) - Slitw

                        funCal_cvt(Sta.X, Sta.Y, MoveX, MoveY, TmpCos, TmpSin, _
                        Scale, DrwX, DrwY, Qa.X, Qa.Y)
                        funCal_cvt(Fin.X, Fin.Y, MoveX, MoveY, TmpCos, TmpSin, _
                            Scale, DrwX, DrwY, Qb.X, Qb.Y)
                        PrintLine(fnum, "L " & Format(Qa.Y, "0") & " " & Format(Qa.X, "0") _
                            & " " & Format(Qb.Y, "0") & " " & Format(Qb.X, "0") & " 0 1")

                        Sta.X = SlitKPd
                        Sta.Y = KihonP3.Y - SlitPar_K.BSoutai(i) - Slitw + ck
                        Fin.X = SlitKPd + ck
                        Fin.Y = KihonP3.Y - SlitPar_K.BSoutai(i) - Slitw

                        funCal_cvt(Sta.X, Sta.Y, MoveX, MoveY, TmpCos, TmpSin, _
                        Scale, DrwX, DrwY, Qa.X, Qa.Y)
                        funCal_cvt(Fin.X, Fin.Y, MoveX, MoveY, TmpCos, TmpSin, _
                            Scale, DrwX, DrwY, Qb.X, Qb.Y)
                        PrintLine(fnum, "L " & Format(Qa.Y, "0") & " " & Format(Qa.X, "0") _
                            & " " & Format(Qb.Y, "0") & " " & Format(Qb.X, "0") & " 0 1")
                    End If
                End If

            Next i
        End If

        ' The dimension stage starts here. Stn goes back to KTakasa, and four counters are zeroed;
        ' they are passed to DrawSunpo_PZK, and each is raised after its group so that the next
        ' group gets a new value.
        Stn = KTakasa
        RgID = 0
        RgIDRight = 0
        RgIDTop = 0
        RgIDLeft = 0

        ' For KType 2 with at least two rows, dimensions the Keisya.VK1 inset at the
        ' second-to-last row's y0 - Hanti height.
        If KType = 2 And RNumA > 1 Then
            RgKey = 0
            Rg = 0
            Sta.X = Stn - Keisya.VK1
            Sta.Y = frmMain.GetKaku(RNumA - 2, 0, 0) - Atu.Hanti
            Fin.X = Stn
            Fin.Y = frmMain.GetKaku(RNumA - 2, 0, 0) - Atu.Hanti
            funCal_cvt(Sta.X, Sta.Y, MoveX, MoveY, TmpCos, TmpSin, _
                  Scale, DrwX, DrwY, Qa.X, Qa.Y)
            funCal_cvt(Fin.X, Fin.Y, MoveX, MoveY, TmpCos, TmpSin, _
                Scale, DrwX, DrwY, Qb.X, Qb.Y)
            ' The value is taken from the model points Sta and Fin, not the drawn points, so it
            ' does not depend on Scale. funMarume works on a 0.001 step and the result is
            ' multiplied by 1000: a span of 1.25 gives 1250.
            Sunpo = Marume.funMarume(GetSunpoValue(Sta.X, Sta.Y, Fin.X, Fin.Y), 0.001, 0) * 1000
            Call DrawSunpo_PZK(Qa.X, Qa.Y, Qb.X, Qb.Y, "", Sunpo, 0, 0, fnum, DanTypeS, RgKey, 0, 2, 0.0, 0.0, 0.0, 0.0, 0)
        End If

        ' The KihonP1-side horizontal chain runs when there is a height step (KType 1 or 4) or a
        ' feature on side 1. For other KTypes StnY equals Stn, so Min(Stn, StnY) is just Stn.
        If KType = 1 Or KType = 4 Or frmMain.GetFuType(1) >= 0 Then
            If KType = 1 Or KType = 4 Then
                ' When the two heights differ by more than 0.0001, the step between them is
                ' dimensioned along KihonPF1.Y, with the extra points Pa and Pb at KihonP1.Y. Min
                ' and Max keep the dimension running upward in model X whichever height is larger.
                If Abs(StnY - Stn) > 0.0001 Then
                    Sta.X = Min(Stn, StnY)
                    Sta.Y = KihonPF1.Y
                    Fin.X = Max(Stn, StnY)
                    Fin.Y = KihonPF1.Y
                    Pa.X = Min(Stn, StnY)
                    Pa.Y = KihonP1.Y
                    Pb.X = Max(Stn, StnY)
                    Pb.Y = KihonP1.Y
                    funCal_cvt(Sta.X, Sta.Y, MoveX, MoveY, TmpCos, TmpSin, _
                    Scale, DrwX, DrwY, Qa.X, Qa.Y)
                    funCal_cvt(Fin.X, Fin.Y, MoveX, MoveY, TmpCos, TmpSin, _
                        Scale, DrwX, DrwY, Qb.X, Qb.Y)

                    funCal_cvt(Pa.X, Pa.Y, MoveX, MoveY, TmpCos, TmpSin, _
                    Scale, DrwX, DrwY, Q3a.X, Q3a.Y)
                    funCal_cvt(Pb.X, Pb.Y, MoveX, MoveY, TmpCos, TmpSin, _
                        Scale, DrwX, DrwY, Q3b.X, Q3b.Y)

                    Sunpo = Marume.funMarume(GetSunpoValue(Sta.X, Sta.Y, Fin.X, Fin.Y), 0.001, 0) * 1000

                    Call DrawSunpo_PZK(Qa.X, Qa.Y, Qb.X, Qb.Y, "", Sunpo, 0, RgID, fnum, DanTypeS, RgKey, Rg, 2, Q3a.X, Q3a.Y, Q3b.X, Q3b.Y, 2)

                End If

                ' Only when FuType(1) is exactly -1 is the span from 0 to the lower height
                ' dimensioned in this branch.
                If frmMain.GetFuType(1) = -1 Then
                    Sta.X = 0.0
                    Sta.Y = KihonPF1.Y
                    Fin.X = Min(Stn, StnY)
                    Fin.Y = KihonPF1.Y
                    Pa.X = 0.0
                    Pa.Y = KihonP1.Y
                    Pb.X = Min(Stn, StnY)
                    Pb.Y = KihonP1.Y

                    funCal_cvt(Sta.X, Sta.Y, MoveX, MoveY, TmpCos, TmpSin, _
                    Scale, DrwX, DrwY, Qa.X, Qa.Y)
                    funCal_cvt(Fin.X, Fin.Y, MoveX, MoveY, TmpCos, TmpSin, _
                        Scale, DrwX, DrwY, Qb.X, Qb.Y)

                    funCal_cvt(Pa.X, Pa.Y, MoveX, MoveY, TmpCos, TmpSin, _
                    Scale, DrwX, DrwY, Q3a.X, Q3a.Y)
                    funCal_cvt(Pb.X, Pb.Y, MoveX, MoveY, TmpCos, TmpSin, _
                        Scale, DrwX, DrwY, Q3b.X, Q3b.Y)

                    Sunpo = Marume.funMarume(GetSunpoValue(Sta.X, Sta.Y, Fin.X, Fin.Y), 0.001, 0) * 1000

                    Call DrawSunpo_PZK(Qa.X, Qa.Y, Qb.X, Qb.Y, "", Sunpo, 0, RgID, fnum, DanTypeS, RgKey, Rg, 2, Q3a.X, Q3a.Y, Q3b.X, Q3b.Y, 2)
                End If
            End If

            If frmMain.GetFuType(1) >= 0 Then
                RgKey = 0
                Rg = 0
                FuSentan1 = frmMain.GetFuSentan(1)
                FuTukene1 = frmMain.GetFuTukene(1)
                FuHanti1 = frmMain.GetFuHanti(1)

                ' Type 0 dimensions from the end of the stepped corner to the lower height, and
                ' then the corner width FuHanti1 itself.
                If frmMain.GetFuType(1) = 0 Then
                    Sta.X = FuSentan1 + FuHanti1
                    Sta.Y = KihonPF1.Y
                    Fin.X = Min(Stn, StnY)
                    Fin.Y = KihonPF1.Y
                    Pa.X = FuSentan1 + FuHanti1
                    Pa.Y = KihonP1.Y
                    Pb.X = Min(Stn, StnY)
                    Pb.Y = KihonP1.Y

                    funCal_cvt(Sta.X, Sta.Y, MoveX, MoveY, TmpCos, TmpSin, _
                    Scale, DrwX, DrwY, Qa.X, Qa.Y)
                    funCal_cvt(Fin.X, Fin.Y, MoveX, MoveY, TmpCos, TmpSin, _
                        Scale, DrwX, DrwY, Qb.X, Qb.Y)

                    funCal_cvt(Pa.X, Pa.Y, MoveX, MoveY, TmpCos, TmpSin, _
                    Scale, DrwX, DrwY, Q3a.X, Q3a.Y)
                    funCal_cvt(Pb.X, Pb.Y, MoveX, MoveY, TmpCos, TmpSin, _
                        Scale, DrwX, DrwY, Q3b.X, Q3b.Y)

                    Sunpo = Marume.funMarume(GetSunpoValue(Sta.X, Sta.Y, Fin.X, Fin.Y), 0.001, 0) * 1000

                    Call DrawSunpo_PZK(Qa.X, Qa.Y, Qb.X, Qb.Y, "", Sunpo, 0, RgID, fnum, DanTypeS, RgKey, Rg, 2, Q3a.X, Q3a.Y, Q3b.X, Q3b.Y, 2)

                    ' These dimension points sit at model Y = 0, while Pa and Pb carry the
                    ' KihonP1.Y points. For a horizontal span only X affects the value.
                    Sta.X = FuSentan1
                    Sta.Y = 0.0
                    Fin.X = FuSentan1 + FuHanti1
                    Fin.Y = 0.0
                    Pa.X = FuSentan1
                    Pa.Y = KihonP1.Y
                    Pb.X = FuSentan1 + FuHanti1
                    Pb.Y = KihonP1.Y

                    funCal_cvt(Sta.X, Sta.Y, MoveX, MoveY, TmpCos, TmpSin, _
                    Scale, DrwX, DrwY, Qa.X, Qa.Y)
                    funCal_cvt(Fin.X, Fin.Y, MoveX, MoveY, TmpCos, TmpSin, _
                        Scale, DrwX, DrwY, Qb.X, Qb.Y)

                    funCal_cvt(Pa.X, Pa.Y, MoveX, MoveY, TmpCos, TmpSin, _
                    Scale, DrwX, DrwY, Q3a.X, Q3a.Y)
                    funCal_cvt(Pb.X, Pb.Y, MoveX, MoveY, TmpCos, TmpSin, _
                        Scale, DrwX, DrwY, Q3b.X, Q3b.Y)

                    Sunpo = Marume.funMarume(GetSunpoValue(Sta.X, Sta.Y, Fin.X, Fin.Y), 0.001, 0) * 1000

                    Call DrawSunpo_PZK(Qa.X, Qa.Y, Qb.X, Qb.Y, "", Sunpo, 1, RgID, fnum, DanTypeS, RgKey, Rg, 2, Q3a.X, Q3a.Y, Q3b.X, Q3b.Y, 2)
                Else
                    ' Any other non-negative type dimensions FuTukene1 to the lower height and
                    ' then FuSentan1 to FuTukene1.
                    Sta.X = FuTukene1
                    Sta.Y = 0.0
                    Fin.X = Min(Stn, StnY)
                    Fin.Y = 0.0
                    Pa.X = FuTukene1
                    Pa.Y = KihonP1.Y
                    Pb.X = Min(Stn, StnY)
                    Pb.Y = KihonP1.Y

                    funCal_cvt(Sta.X, Sta.Y, MoveX, MoveY, TmpCos, TmpSin, _
                    Scale, DrwX, DrwY, Qa.X, Qa.Y)
                    funCal_cvt(Fin.X, Fin.Y, MoveX, MoveY, TmpCos, TmpSin, _
                        Scale, DrwX, DrwY, Qb.X, Qb.Y)

                    funCal_cvt(Pa.X, Pa.Y, MoveX, MoveY, TmpCos, TmpSin, _
                    Scale, DrwX, DrwY, Q3a.X, Q3a.Y)
                    funCal_cvt(Pb.X, Pb.Y, MoveX, MoveY, TmpCos, TmpSin, _
                        Scale, DrwX, DrwY, Q3b.X, Q3b.Y)

                    Sunpo = Marume.funMarume(GetSunpoValue(Sta.X, Sta.Y, Fin.X, Fin.Y), 0.001, 0) * 1000

                    Call DrawSunpo_PZK(Qa.X, Qa.Y, Qb.X, Qb.Y, "", Sunpo, 0, RgID, fnum, DanTypeS, RgKey, Rg, 2, Q3a.X, Q3a.Y, Q3b.X, Q3b.Y, 2)

                    Sta.X = FuSentan1
                    Sta.Y = 0.0
                    Fin.X = FuTukene1
                    Fin.Y = 0.0
                    Pa.X = FuSentan1
                    Pa.Y = KihonP1.Y
                    Pb.X = FuTukene1
                    Pb.Y = KihonP1.Y

                    funCal_cvt(Sta.X, Sta.Y, MoveX, MoveY, TmpCos, TmpSin, _
                    Scale, DrwX, DrwY, Qa.X, Qa.Y)
                    funCal_cvt(Fin.X, Fin.Y, MoveX, MoveY, TmpCos, TmpSin, _
                        Scale, DrwX, DrwY, Qb.X, Qb.Y)

                    funCal_cvt(Pa.X, Pa.Y, MoveX, MoveY, TmpCos, TmpSin, _
                    Scale, DrwX, DrwY, Q3a.X, Q3a.Y)
                    funCal_cvt(Pb.X, Pb.Y, MoveX, MoveY, TmpCos, TmpSin, _
                        Scale, DrwX, DrwY, Q3b.X, Q3b.Y)

                    Sunpo = Marume.funMarume(GetSunpoValue(Sta.X, Sta.Y, Fin.X, Fin.Y), 0.001, 0) * 1000

                    Call DrawSunpo_PZK(Qa.X, Qa.Y, Qb.X, Qb.Y, "", Sunpo, 1, RgID, fnum, DanTypeS, RgKey, Rg, 2, Q3a.X, Q3a.Y, Q3b.X, Q3b.Y, 2)
                End If

                ' The chain ends with the span from 0 to FuSentan1, which has no extra points;
                ' this runs for every non-negative FuType(1).
                Sta.X = 0.0
                Sta.Y = 0.0
                Fin.X = FuSentan1
                Fin.Y = 0.0
                funCal_cvt(Sta.X, Sta.Y, MoveX, MoveY, TmpCos, TmpSin, _
                Scale, DrwX, DrwY, Qa.X, Qa.Y)
                funCal_cvt(Fin.X, Fin.Y, MoveX, MoveY, TmpCos, TmpSin, _
                    Scale, DrwX, DrwY, Qb.X, Qb.Y)

                Sunpo = Marume.funMarume(GetSunpoValue(Sta.X, Sta.Y, Fin.X, Fin.Y), 0.001, 0) * 1000

                Call DrawSunpo_PZK(Qa.X, Qa.Y, Qb.X, Qb.Y, "", Sunpo, 0, RgID, fnum, DanTypeS, 0, 0, 2, 0.0, 0.0, 0.0, 0.0, 0)
            End If
            ' The counter rises by 2 only when this group ran, so the bottom overall dimensions
            ' later get a value two above this group's.
            RgID = RgID + 2
        End If

        ' Stn for the KihonP3-side chains: YTakasa for KType 1 and 4, matching where the top
        ' outline ended.
        If KType = 1 Or KType = 4 Then
            Stn = YTakasa
        Else
            Stn = KTakasa
        End If

        ' For KType 1 and 4 with a slit, the chain runs along KihonPF3.Y through break points such
        ' as 0, FuSentan1, the feature end, SlitPd, SlitPd + Slith and Stn. Example breaks: 0,
        ' 0.5, 0.7, 2.0, 2.3, 5.0.
        If (KType = 1 Or KType = 4) And Slith > 0.0001 Then
            RgKey = 1
            Rg = 0

            ' The feature values are read before the type test but used only when FuType(0) is
            ' non-negative.
            FuSentan1 = frmMain.GetFuSentan(0)
            FuTukene1 = frmMain.GetFuTukene(0)
            FuHanti1 = frmMain.GetFuHanti(0)

            If frmMain.GetFuType(0) >= 0 Then
                Sta.X = 0.0
                Sta.Y = KihonPF3.Y
                Fin.X = FuSentan1
                Fin.Y = KihonPF3.Y
                funCal_cvt(Sta.X, Sta.Y, MoveX, MoveY, TmpCos, TmpSin, _
                Scale, DrwX, DrwY, Qa.X, Qa.Y)
                funCal_cvt(Fin.X, Fin.Y, MoveX, MoveY, TmpCos, TmpSin, _
                  Scale, DrwX, DrwY, Qb.X, Qb.Y)

                Sunpo = Marume.funMarume(GetSunpoValue(Sta.X, Sta.Y, Fin.X, Fin.Y), 0.001, 0) * 1000
                Call DrawSunpo_PZK(Qa.X, Qa.Y, Qb.X, Qb.Y, "", Sunpo, 0, RgIDTop, fnum, DanTypeS, RgKey, 0, 2, 0.0, 0.0, 0.0, 0.0, 0)

                ' Type 0 splits the feature into FuHanti1, then the run to SlitPd, with extra
                ' points on KihonP3.Y.
                If frmMain.GetFuType(0) = 0 Then
                    Sta.X = FuSentan1
                    Sta.Y = KihonPF3.Y
                    Fin.X = FuSentan1 + FuHanti1
                    Fin.Y = KihonPF3.Y

                    Pa.X = FuSentan1
                    Pa.Y = KihonP3.Y
                    Pb.X = FuSentan1 + FuHanti1
                    Pb.Y = KihonP3.Y

                    funCal_cvt(Sta.X, Sta.Y, MoveX, MoveY, TmpCos, TmpSin, _
                      Scale, DrwX, DrwY, Qa.X, Qa.Y)
                    funCal_cvt(Fin.X, Fin.Y, MoveX, MoveY, TmpCos, TmpSin, _
                       Scale, DrwX, DrwY, Qb.X, Qb.Y)

                    funCal_cvt(Pa.X, Pa.Y, MoveX, MoveY, TmpCos, TmpSin, _
                      Scale, DrwX, DrwY, Q3a.X, Q3a.Y)
                    funCal_cvt(Pb.X, Pb.Y, MoveX, MoveY, TmpCos, TmpSin, _
                         Scale, DrwX, DrwY, Q3b.X, Q3b.Y)

                    Sunpo = Marume.funMarume(GetSunpoValue(Sta.X, Sta.Y, Fin.X, Fin.Y), 0.001, 0) * 1000

                    Call DrawSunpo_PZK(Qa.X, Qa.Y, Qb.X, Qb.Y, "", Sunpo, 1, RgIDTop, fnum, DanTypeS, RgKey, Rg, 2, Q3a.X, Q3a.Y, Q3b.X, Q3b.Y, 2)


                    Sta.X = FuSentan1 + FuHanti1
                    Sta.Y = KihonPF3.Y
                    Fin.X = SlitPd
                    Fin.Y = KihonPF3.Y

                    Pa.X = FuSentan1 + FuHanti1
                    Pa.Y = KihonP3.Y
                    Pb.X = SlitPd
                    Pb.Y = KihonP3.Y

                    funCal_cvt(Sta.X, Sta.Y, MoveX, MoveY, TmpCos, TmpSin, _
                    Scale, DrwX, DrwY, Qa.X, Qa.Y)
                    funCal_cvt(Fin.X, Fin.Y, MoveX, MoveY, TmpCos, TmpSin, _
                       Scale, DrwX, DrwY, Qb.X, Qb.Y)
                    funCal_cvt(Pa.X, Pa.Y, MoveX, MoveY, TmpCos, TmpSin, _
                    Scale, DrwX, DrwY, Q3a.X, Q3a.Y)
                    funCal_cvt(Pb.X, Pb.Y, MoveX, MoveY, TmpCos, TmpSin, _
                         Scale, DrwX, DrwY, Q3b.X, Q3b.Y)

                    Sunpo = Marume.funMarume(GetSunpoValue(Sta.X, Sta.Y, Fin.X, Fin.Y), 0.001, 0) * 1000

                    Call DrawSunpo_PZK(Qa.X, Qa.Y, Qb.X, Qb.Y, "", Sunpo, 0, RgIDTop, fnum, DanTypeS, RgKey, Rg, 2, Q3a.X, Q3a.Y, Q3b.X, Q3b.Y, 2)
                Else
                    ' Any other type splits at FuTukene1 instead of FuSentan1 + FuHanti1.
                    Sta.X = FuSentan1
                    Sta.Y = KihonPF3.Y
                    Fin.X = FuTukene1
                    Fin.Y = KihonPF3.Y

                    Pa.X = FuSentan1
                    Pa.Y = KihonP3.Y
                    Pb.X = FuTukene1
                    Pb.Y = KihonP3.Y

                    funCal_cvt(Sta.X, Sta.Y, MoveX, MoveY, TmpCos, TmpSin, _
                     Scale, DrwX, DrwY, Qa.X, Qa.Y)
                    funCal_cvt(Fin.X, Fin.Y, MoveX, MoveY, TmpCos, TmpSin, _
                        Scale, DrwX, DrwY, Qb.X, Qb.Y)

                    funCal_cvt(Pa.X, Pa.Y, MoveX, MoveY, TmpCos, TmpSin, _
                     Scale, DrwX, DrwY, Q3a.X, Q3a.Y)
                    funCal_cvt(Pb.X, Pb.Y, MoveX, MoveY, TmpCos, TmpSin, _
                        Scale, DrwX, DrwY, Q3b.X, Q3b.Y)

                    Sunpo = Marume.funMarume(GetSunpoValue(Sta.X, Sta.Y, Fin.X, Fin.Y), 0.001, 0) * 1000

                    Call DrawSunpo_PZK(Qa.X, Qa.Y, Qb.X, Qb.Y, "", Sunpo, 1, RgIDTop, fnum, DanTypeS, RgKey, Rg, 2, Q3a.X, Q3a.Y, Q3b.X, Q3b.Y, 1)

                    Sta.X = FuTukene1
                    Sta.Y = KihonPF3.Y
                    Fin.X = SlitPd
                    Fin.Y = KihonPF3.Y

                    Pa.X = FuTukene1
                    Pa.Y = KihonP3.Y
                    Pb.X = SlitPd
                    Pb.Y = KihonP3.Y

                    funCal_cvt(Sta.X, Sta.Y, MoveX, MoveY, TmpCos, TmpSin, _
                    Scale, DrwX, DrwY, Qa.X, Qa.Y)
                    funCal_cvt(Fin.X, Fin.Y, MoveX, MoveY, TmpCos, TmpSin, _
                       Scale, DrwX, DrwY, Qb.X, Qb.Y)

                    funCal_cvt(Pa.X, Pa.Y, MoveX, MoveY, TmpCos, TmpSin, _
                       Scale, DrwX, DrwY, Q3a.X, Q3a.Y)
                    funCal_cvt(Pb.X, Pb.Y, MoveX, MoveY, TmpCos, TmpSin, _
                        Scale, DrwX, DrwY, Q3b.X, Q3b.Y)

                    Sunpo = Marume.funMarume(GetSunpoValue(Sta.X, Sta.Y, Fin.X, Fin.Y), 0.001, 0) * 1000

                    Call DrawSunpo_PZK(Qa.X, Qa.Y, Qb.X, Qb.Y, "", Sunpo, 0, RgIDTop, fnum, DanTypeS, RgKey, Rg, 2, Q3a.X, Q3a.Y, Q3b.X, Q3b.Y, 3)
                End If

                ' The slit width and the run from the slit to the right edge close the chain for
                ' both feature types.
                Sta.X = SlitPd
                Sta.Y = KihonPF3.Y
                Fin.X = SlitPd + Slith
                Fin.Y = KihonPF3.Y

                Pa.X = SlitPd
                Pa.Y = KihonP3.Y
                Pb.X = SlitPd + Slith
                Pb.Y = KihonP3.Y

                funCal_cvt(Sta.X, Sta.Y, MoveX, MoveY, TmpCos, TmpSin, _
                Scale, DrwX, DrwY, Qa.X, Qa.Y)
                funCal_cvt(Fin.X, Fin.Y, MoveX, MoveY, TmpCos, TmpSin, _
                   Scale, DrwX, DrwY, Qb.X, Qb.Y)

                funCal_cvt(Pa.X, Pa.Y, MoveX, MoveY, TmpCos, TmpSin, _
                   Scale, DrwX, DrwY, Q3a.X, Q3a.Y)
                funCal_cvt(Pb.X, Pb.Y, MoveX, MoveY, TmpCos, TmpSin, _
                    Scale, DrwX, DrwY, Q3b.X, Q3b.Y)

                Sunpo = Marume.funMarume(GetSunpoValue(Sta.X, Sta.Y, Fin.X, Fin.Y), 0.001, 0) * 1000

                Call DrawSunpo_PZK(Qa.X, Qa.Y, Qb.X, Qb.Y, "", Sunpo, 0, RgIDTop, fnum, DanTypeS, RgKey, Rg, 2, Q3a.X, Q3a.Y, Q3b.X, Q3b.Y, 3)

                Sta.X = SlitPd + Slith
                Sta.Y = KihonPF3.Y
                Fin.X = Stn
                Fin.Y = KihonPF3.Y

                Pa.X = SlitPd + Slith
                Pa.Y = KihonP3.Y
                Pb.X = Stn
                Pb.Y = KihonP3.Y

                funCal_cvt(Sta.X, Sta.Y, MoveX, MoveY, TmpCos, TmpSin, _
                Scale, DrwX, DrwY, Qa.X, Qa.Y)
                funCal_cvt(Fin.X, Fin.Y, MoveX, MoveY, TmpCos, TmpSin, _
                   Scale, DrwX, DrwY, Qb.X, Qb.Y)

                funCal_cvt(Pa.X, Pa.Y, MoveX, MoveY, TmpCos, TmpSin, _
                   Scale, DrwX, DrwY, Q3a.X, Q3a.Y)
                funCal_cvt(Pb.X, Pb.Y, MoveX, MoveY, TmpCos, TmpSin, _
                    Scale, DrwX, DrwY, Q3b.X, Q3b.Y)

                Sunpo = Marume.funMarume(GetSunpoValue(Sta.X, Sta.Y, Fin.X, Fin.Y), 0.001, 0) * 1000

                Call DrawSunpo_PZK(Qa.X, Qa.Y, Qb.X, Qb.Y, "", Sunpo, 0, RgIDTop, fnum, DanTypeS, RgKey, Rg, 2, Q3a.X, Q3a.Y, Q3b.X, Q3b.Y, 3)
            Else

                ' With no feature, three spans: 0 to SlitPd, the slit, and the slit to Stn, none
                ' with extra points.
                Sta.X = 0.0
                Sta.Y = KihonPF3.Y
                Fin.X = SlitPd
                Fin.Y = KihonPF3.Y
                funCal_cvt(Sta.X, Sta.Y, MoveX, MoveY, TmpCos, TmpSin, _
                                    Scale, DrwX, DrwY, Qa.X, Qa.Y)
                funCal_cvt(Fin.X, Fin.Y, MoveX, MoveY, TmpCos, TmpSin, _
                                       Scale, DrwX, DrwY, Qb.X, Qb.Y)
                Sunpo = Marume.funMarume(GetSunpoValue(Sta.X, Sta.Y, Fin.X, Fin.Y), 0.001, 0) * 1000
                Call DrawSunpo_PZK(Qa.X, Qa.Y, Qb.X, Qb.Y, "", Sunpo, 0, RgIDTop, fnum, DanTypeS, RgKey, 0, 2, 0.0, 0.0, 0.0, 0.0, 0)

                Sta.X = SlitPd
                Sta.Y = KihonPF3.Y
                Fin.X = SlitPd + Slith
                Fin.Y = KihonPF3.Y
                funCal_cvt(Sta.X, Sta.Y, MoveX, MoveY, TmpCos, TmpSin, _
                                Scale, DrwX, DrwY, Qa.X, Qa.Y)
                funCal_cvt(Fin.X, Fin.Y, MoveX, MoveY, TmpCos, TmpSin, _
                              Scale, DrwX, DrwY, Qb.X, Qb.Y)
                Sunpo = Marume.funMarume(GetSunpoValue(Sta.X, Sta.Y, Fin.X, Fin.Y), 0.001, 0) * 1000
                Call DrawSunpo_PZK(Qa.X, Qa.Y, Qb.X, Qb.Y, "", Sunpo, 0, RgIDTop, fnum, DanTypeS, RgKey, 0, 2, 0.0, 0.0, 0.0, 0.0, 0)

                Sta.X = SlitPd + Slith
                Sta.Y = KihonPF3.Y
                Fin.X = Stn
                Fin.Y = KihonPF3.Y
                funCal_cvt(Sta.X, Sta.Y, MoveX, MoveY, TmpCos, TmpSin, _
                                  Scale, DrwX, DrwY, Qa.X, Qa.Y)
                funCal_cvt(Fin.X, Fin.Y, MoveX, MoveY, TmpCos, TmpSin, _
                                      Scale, DrwX, DrwY, Qb.X, Qb.Y)
                Sunpo = Marume.funMarume(GetSunpoValue(Sta.X, Sta.Y, Fin.X, Fin.Y), 0.001, 0) * 1000
                Call DrawSunpo_PZK(Qa.X, Qa.Y, Qb.X, Qb.Y, "", Sunpo, 0, RgIDTop, fnum, DanTypeS, RgKey, 0, 2, 0.0, 0.0, 0.0, 0.0, 0)

            End If
            ' Only the KType 1 and 4 block raises this counter. The KType 2 block below uses the
            ' same starting value, and at most one of the two blocks can run.
            RgIDTop = RgIDTop + 1

        End If

        ' The KType 2 top chain mirrors the slit chain but ends at Stn - Keisya.VMae, then adds
        ' the slope's horizontal run VMae.
        If KType = 2 Then
            RgKey = 1
            Rg = 0
            FuSentan1 = frmMain.GetFuSentan(0)
            FuTukene1 = frmMain.GetFuTukene(0)
            FuHanti1 = frmMain.GetFuHanti(0)

            If frmMain.GetFuType(0) >= 0 Then
                Sta.X = 0.0
                Sta.Y = KihonPF3.Y
                Fin.X = FuSentan1
                Fin.Y = KihonPF3.Y
                funCal_cvt(Sta.X, Sta.Y, MoveX, MoveY, TmpCos, TmpSin, _
                Scale, DrwX, DrwY, Qa.X, Qa.Y)
                funCal_cvt(Fin.X, Fin.Y, MoveX, MoveY, TmpCos, TmpSin, _
                  Scale, DrwX, DrwY, Qb.X, Qb.Y)

                Sunpo = Marume.funMarume(GetSunpoValue(Sta.X, Sta.Y, Fin.X, Fin.Y), 0.001, 0) * 1000
                Call DrawSunpo_PZK(Qa.X, Qa.Y, Qb.X, Qb.Y, "", Sunpo, 0, RgIDTop, fnum, DanTypeS, RgKey, 0, 2, 0.0, 0.0, 0.0, 0.0, 0)

                If frmMain.GetFuType(0) = 0 Then
                    Sta.X = FuSentan1
                    Sta.Y = KihonPF3.Y
                    Fin.X = FuSentan1 + FuHanti1
                    Fin.Y = KihonPF3.Y

                    Pa.X = FuSentan1
                    Pa.Y = KihonP3.Y
                    Pb.X = FuSentan1 + FuHanti1
                    Pb.Y = KihonP3.Y

                    funCal_cvt(Sta.X, Sta.Y, MoveX, MoveY, TmpCos, TmpSin, _
                      Scale, DrwX, DrwY, Qa.X, Qa.Y)
                    funCal_cvt(Fin.X, Fin.Y, MoveX, MoveY, TmpCos, TmpSin, _
                       Scale, DrwX, DrwY, Qb.X, Qb.Y)

                    funCal_cvt(Pa.X, Pa.Y, MoveX, MoveY, TmpCos, TmpSin, _
                      Scale, DrwX, DrwY, Q3a.X, Q3a.Y)
                    funCal_cvt(Pb.X, Pb.Y, MoveX, MoveY, TmpCos, TmpSin, _
                         Scale, DrwX, DrwY, Q3b.X, Q3b.Y)

                    Sunpo = Marume.funMarume(GetSunpoValue(Sta.X, Sta.Y, Fin.X, Fin.Y), 0.001, 0) * 1000

                    Call DrawSunpo_PZK(Qa.X, Qa.Y, Qb.X, Qb.Y, "", Sunpo, 1, RgIDTop, fnum, DanTypeS, RgKey, Rg, 2, Q3a.X, Q3a.Y, Q3b.X, Q3b.Y, 2)


                    Sta.X = FuSentan1 + FuHanti1
                    Sta.Y = KihonPF3.Y
                    Fin.X = Stn - Keisya.VMae
                    Fin.Y = KihonPF3.Y

                    Pa.X = FuSentan1 + FuHanti1
                    Pa.Y = KihonP3.Y
                    Pb.X = Stn - Keisya.VMae
                    Pb.Y = KihonP3.Y

                    funCal_cvt(Sta.X, Sta.Y, MoveX, MoveY, TmpCos, TmpSin, _
                    Scale, DrwX, DrwY, Qa.X, Qa.Y)
                    funCal_cvt(Fin.X, Fin.Y, MoveX, MoveY, TmpCos, TmpSin, _
                       Scale, DrwX, DrwY, Qb.X, Qb.Y)

                    funCal_cvt(Pa.X, Pa.Y, MoveX, MoveY, TmpCos, TmpSin, _
                    Scale, DrwX, DrwY, Q3a.X, Q3a.Y)
                    funCal_cvt(Pb.X, Pb.Y, MoveX, MoveY, TmpCos, TmpSin, _
                         Scale, DrwX, DrwY, Q3b.X, Q3b.Y)

                    Sunpo = Marume.funMarume(GetSunpoValue(Sta.X, Sta.Y, Fin.X, Fin.Y), 0.001, 0) * 1000
                    Call DrawSunpo_PZK(Qa.X, Qa.Y, Qb.X, Qb.Y, "", Sunpo, 0, RgIDTop, fnum, DanTypeS, RgKey, Rg, 2, Q3a.X, Q3a.Y, Q3b.X, Q3b.Y, 2)

                Else
                    Sta.X = FuSentan1
                    Sta.Y = KihonPF3.Y
                    Fin.X = FuTukene1
                    Fin.Y = KihonPF3.Y

                    Pa.X = FuSentan1
                    Pa.Y = KihonP3.Y
                    Pb.X = FuTukene1
                    Pb.Y = KihonP3.Y

                    funCal_cvt(Sta.X, Sta.Y, MoveX, MoveY, TmpCos, TmpSin, _
                     Scale, DrwX, DrwY, Qa.X, Qa.Y)
                    funCal_cvt(Fin.X, Fin.Y, MoveX, MoveY, TmpCos, TmpSin, _
                        Scale, DrwX, DrwY, Qb.X, Qb.Y)

                    funCal_cvt(Pa.X, Pa.Y, MoveX, MoveY, TmpCos, TmpSin, _
                     Scale, DrwX, DrwY, Q3a.X, Q3a.Y)
                    funCal_cvt(Pb.X, Pb.Y, MoveX, MoveY, TmpCos, TmpSin, _
                        Scale, DrwX, DrwY, Q3b.X, Q3b.Y)

                    Sunpo = Marume.funMarume(GetSunpoValue(Sta.X, Sta.Y, Fin.X, Fin.Y), 0.001, 0) * 1000

                    Call DrawSunpo_PZK(Qa.X, Qa.Y, Qb.X, Qb.Y, "", Sunpo, 1, RgIDTop, fnum, DanTypeS, RgKey, Rg, 2, Q3a.X, Q3a.Y, Q3b.X, Q3b.Y, 1)

                    Sta.X = FuTukene1
                    Sta.Y = KihonPF3.Y
                    Fin.X = Stn - Keisya.VMae
                    Fin.Y = KihonPF3.Y

                    Pa.X = FuTukene1
                    Pa.Y = KihonP3.Y
                    Pb.X = Stn - Keisya.VMae
                    Pb.Y = KihonP3.Y

                    funCal_cvt(Sta.X, Sta.Y, MoveX, MoveY, TmpCos, TmpSin, _
                    Scale, DrwX, DrwY, Qa.X, Qa.Y)
                    funCal_cvt(Fin.X, Fin.Y, MoveX, MoveY, TmpCos, TmpSin, _
                       Scale, DrwX, DrwY, Qb.X, Qb.Y)

                    funCal_cvt(Pa.X, Pa.Y, MoveX, MoveY, TmpCos, TmpSin, _
                       Scale, DrwX, DrwY, Q3a.X, Q3a.Y)
                    funCal_cvt(Pb.X, Pb.Y, MoveX, MoveY, TmpCos, TmpSin, _
                        Scale, DrwX, DrwY, Q3b.X, Q3b.Y)

                    Sunpo = Marume.funMarume(GetSunpoValue(Sta.X, Sta.Y, Fin.X, Fin.Y), 0.001, 0) * 1000

                    Call DrawSunpo_PZK(Qa.X, Qa.Y, Qb.X, Qb.Y, "", Sunpo, 0, RgIDTop, fnum, DanTypeS, RgKey, Rg, 2, Q3a.X, Q3a.Y, Q3b.X, Q3b.Y, 3)
                End If
            Else

                Sta.X = 0.0
                Sta.Y = KihonPF3.Y
                Fin.X = Stn - Keisya.VMae
                Fin.Y = KihonPF3.Y
                funCal_cvt(Sta.X, Sta.Y, MoveX, MoveY, TmpCos, TmpSin, _
                                    Scale, DrwX, DrwY, Qa.X, Qa.Y)
                funCal_cvt(Fin.X, Fin.Y, MoveX, MoveY, TmpCos, TmpSin, _
                                       Scale, DrwX, DrwY, Qb.X, Qb.Y)
                Sunpo = Marume.funMarume(GetSunpoValue(Sta.X, Sta.Y, Fin.X, Fin.Y), 0.001, 0) * 1000
                Call DrawSunpo_PZK(Qa.X, Qa.Y, Qb.X, Qb.Y, "", Sunpo, 0, RgIDTop, fnum, DanTypeS, RgKey, 0, 2, 0.0, 0.0, 0.0, 0.0, 0)

            End If

            ' The slope run is measured along KihonPF3.Y; the extra points sit on the slope foot
            ' height KihonP3.Y - HMae at both ends.
            Sta.X = Stn - Keisya.VMae
            Sta.Y = KihonPF3.Y
            Fin.X = Stn
            Fin.Y = KihonPF3.Y

            Pa.X = Stn - Keisya.VMae
            Pa.Y = KihonP3.Y - Keisya.HMae
            Pb.X = Stn
            Pb.Y = KihonP3.Y - Keisya.HMae

            funCal_cvt(Sta.X, Sta.Y, MoveX, MoveY, TmpCos, TmpSin, _
            Scale, DrwX, DrwY, Qa.X, Qa.Y)
            funCal_cvt(Fin.X, Fin.Y, MoveX, MoveY, TmpCos, TmpSin, _
               Scale, DrwX, DrwY, Qb.X, Qb.Y)

            funCal_cvt(Pa.X, Pa.Y, MoveX, MoveY, TmpCos, TmpSin, _
            Scale, DrwX, DrwY, Q3a.X, Q3a.Y)
            funCal_cvt(Pb.X, Pb.Y, MoveX, MoveY, TmpCos, TmpSin, _
                 Scale, DrwX, DrwY, Q3b.X, Q3b.Y)

            Sunpo = Marume.funMarume(GetSunpoValue(Sta.X, Sta.Y, Fin.X, Fin.Y), 0.001, 0) * 1000

            Call DrawSunpo_PZK(Qa.X, Qa.Y, Qb.X, Qb.Y, "", Sunpo, 0, RgIDTop, fnum, DanTypeS, RgKey, Rg, 2, Q3a.X, Q3a.Y, Q3b.X, Q3b.Y, 2)
        End If

        '左堤の堤内地引込み幅の寸法線
        RgKey = 0
        Rg = DanTypeS

        ' The left vertical chain at X = KihonP1.X - Mat runs from KihonP1 through every row and
        ' gap to KihonP3. Example: RNumA = 2 gives five dimensions: KihonP1.Y to row 0's index-1
        ' value, row 0, the gap, row 1, and row 1's index-0 value to KihonP3.Y.
        Sta.X = KihonP1.X - Mat
        Sta.Y = frmMain.GetKaku(0, 1, 0)

        Fin.X = KihonP1.X - Mat
        Fin.Y = KihonP1.Y

        funCal_cvt(Sta.X, Sta.Y, MoveX, MoveY, TmpCos, TmpSin, _
              Scale, DrwX, DrwY, Qa.X, Qa.Y)
        funCal_cvt(Fin.X, Fin.Y, MoveX, MoveY, TmpCos, TmpSin, _
            Scale, DrwX, DrwY, Qb.X, Qb.Y)

        Sunpo = Marume.funMarume(GetSunpoValue(Sta.X, Sta.Y, Fin.X, Fin.Y), 0.001, 0) * 1000

        Call DrawSunpo_PZK(Qa.X, Qa.Y, Qb.X, Qb.Y, "", Sunpo, 0, RgIDLeft, fnum, DanTypeS, 0, 0, 2, 0.0, 0.0, 0.0, 0.0, 0)

        For i = 0 To RNumA - 1

            Sta.X = KihonP1.X - Mat
            Sta.Y = frmMain.GetKaku(i, 0, 0)
            Fin.X = KihonP1.X - Mat
            Fin.Y = frmMain.GetKaku(i, 1, 0)

            funCal_cvt(Sta.X, Sta.Y, MoveX, MoveY, TmpCos, TmpSin, _
                    Scale, DrwX, DrwY, Qa.X, Qa.Y)
            funCal_cvt(Fin.X, Fin.Y, MoveX, MoveY, TmpCos, TmpSin, _
                    Scale, DrwX, DrwY, Qb.X, Qb.Y)

            Sunpo = Marume.funMarume(GetSunpoValue(Sta.X, Sta.Y, Fin.X, Fin.Y), 0.001, 0) * 1000

            Call DrawSunpo_PZK(Qa.X, Qa.Y, Qb.X, Qb.Y, "", Sunpo, 0, RgIDLeft, fnum, DanTypeS, 0, 0, 2, 0.0, 0.0, 0.0, 0.0, 0)

            ' The gap between rows runs from row i + 1's index-1 value to row i's index-0 value;
            ' the last row has no gap after it.
            If i < RNumA - 1 Then
                Sta.X = KihonP1.X - Mat
                Sta.Y = frmMain.GetKaku(i + 1, 1, 0)
                Fin.X = KihonP1.X - Mat
                Fin.Y = frmMain.GetKaku(i, 0, 0)

                funCal_cvt(Sta.X, Sta.Y, MoveX, MoveY, TmpCos, TmpSin, _
                        Scale, DrwX, DrwY, Qa.X, Qa.Y)
                funCal_cvt(Fin.X, Fin.Y, MoveX, MoveY, TmpCos, TmpSin, _
                        Scale, DrwX, DrwY, Qb.X, Qb.Y)

                Sunpo = Marume.funMarume(GetSunpoValue(Sta.X, Sta.Y, Fin.X, Fin.Y), 0.001, 0) * 1000

                Call DrawSunpo_PZK(Qa.X, Qa.Y, Qb.X, Qb.Y, "", Sunpo, 0, RgIDLeft, fnum, DanTypeS, 0, 0, 2, 0.0, 0.0, 0.0, 0.0, 0)
            End If
        Next i

        ' This closing span takes its X from KihonP3.X rather than KihonP1.X.
        Sta.X = KihonP3.X - Mat
        Sta.Y = KihonP3.Y
        Fin.X = KihonP3.X - Mat
        Fin.Y = frmMain.GetKaku(RNumA - 1, 0, 0)

        funCal_cvt(Sta.X, Sta.Y, MoveX, MoveY, TmpCos, TmpSin, _
                Scale, DrwX, DrwY, Qa.X, Qa.Y)
        funCal_cvt(Fin.X, Fin.Y, MoveX, MoveY, TmpCos, TmpSin, _
                Scale, DrwX, DrwY, Qb.X, Qb.Y)

        Sunpo = Marume.funMarume(GetSunpoValue(Sta.X, Sta.Y, Fin.X, Fin.Y), 0.001, 0) * 1000
        Call DrawSunpo_PZK(Qa.X, Qa.Y, Qb.X, Qb.Y, "", Sunpo, 0, RgIDLeft, fnum, DanTypeS, 0, 0, 2, 0.0, 0.0, 0.0, 0.0, 0)

        ' After the left stack this counter is 1. Later left-side groups build on it.
        RgIDLeft = RgIDLeft + 1

        ' Stn goes back to KTakasa for the right-side chains, the bottom overall span and the
        ' centre arrow below.
        Stn = KTakasa

        ' KType 2 right chain: first the slope height HMae, measured at Stn with extra points at
        ' the slope top X, then the rest of the edge down to KihonP1.Y.
        If KType = 2 Then
            RgKey = 1
            Rg = 0

            Sta.X = Stn
            Sta.Y = KihonP3.Y
            Fin.X = Stn
            Fin.Y = KihonP3.Y - Keisya.HMae
            Pa.X = Stn - Keisya.VMae
            Pa.Y = KihonP3.Y
            Pb.X = Stn - Keisya.VMae
            Pb.Y = KihonP3.Y - Keisya.HMae

            funCal_cvt(Sta.X, Sta.Y, MoveX, MoveY, TmpCos, TmpSin, _
                Scale, DrwX, DrwY, Qa.X, Qa.Y)
            funCal_cvt(Fin.X, Fin.Y, MoveX, MoveY, TmpCos, TmpSin, _
                    Scale, DrwX, DrwY, Qb.X, Qb.Y)

            funCal_cvt(Pa.X, Pa.Y, MoveX, MoveY, TmpCos, TmpSin, _
                Scale, DrwX, DrwY, Q3a.X, Q3a.Y)
            funCal_cvt(Pb.X, Pb.Y, MoveX, MoveY, TmpCos, TmpSin, _
                    Scale, DrwX, DrwY, Q3b.X, Q3b.Y)

            Sunpo = Marume.funMarume(GetSunpoValue(Sta.X, Sta.Y, Fin.X, Fin.Y), 0.001, 0) * 1000

            Call DrawSunpo_PZK(Qa.X, Qa.Y, Qb.X, Qb.Y, "", Sunpo, 0, RgIDRight, fnum, DanTypeS, RgKey, Rg, 2, Q3a.X, Q3a.Y, Q3b.X, Q3b.Y, 1)

            Sta.X = Stn
            Sta.Y = KihonP3.Y - Keisya.HMae
            Fin.X = Stn
            Fin.Y = KihonP1.Y
            funCal_cvt(Sta.X, Sta.Y, MoveX, MoveY, TmpCos, TmpSin, _
                Scale, DrwX, DrwY, Qa.X, Qa.Y)
            funCal_cvt(Fin.X, Fin.Y, MoveX, MoveY, TmpCos, TmpSin, _
                    Scale, DrwX, DrwY, Qb.X, Qb.Y)
            Sunpo = Marume.funMarume(GetSunpoValue(Sta.X, Sta.Y, Fin.X, Fin.Y), 0.001, 0) * 1000
            Call DrawSunpo_PZK(Qa.X, Qa.Y, Qb.X, Qb.Y, "", Sunpo, 0, RgIDRight, fnum, DanTypeS, RgKey, 0, 2, 0.0, 0.0, 0.0, 0.0, 0)

            RgIDRight = RgIDRight + 1
        ElseIf (frmMain.GetKtype = 1 Or frmMain.GetKtype = 4) And (frmMain.GetRNum1 >= 2) Then

            RgKey = 1
            Sta.X = StnY
            Sta.Y = KihonP3.Y
            Fin.X = StnY
            Fin.Y = KihonP3.Y - SlitPar_K.BSoutai(0)
            funCal_cvt(Sta.X, Sta.Y, MoveX, MoveY, TmpCos, TmpSin, _
           Scale, DrwX, DrwY, Qa.X, Qa.Y)
            funCal_cvt(Fin.X, Fin.Y, MoveX, MoveY, TmpCos, TmpSin, _
                    Scale, DrwX, DrwY, Qb.X, Qb.Y)
            Sunpo = Marume.funMarume(GetSunpoValue(Sta.X, Sta.Y, Fin.X, Fin.Y), 0.001, 0) * 1000
            Call DrawSunpo_PZK(Qa.X, Qa.Y, Qb.X, Qb.Y, "", Sunpo, 0, RgIDRight, fnum, DanTypeS, RgKey, 0, 2, 0.0, 0.0, 0.0, 0.0, 0)
            For i = 0 To SlitPar_K.N - 1
                Sta.X = StnY
                Sta.Y = KihonP3.Y - SlitPar_K.BSoutai(i)
                Fin.X = StnY
                Fin.Y = KihonP3.Y - SlitPar_K.BSoutai(i) - SlitPar_K.B(i)
                funCal_cvt(Sta.X, Sta.Y, MoveX, MoveY, TmpCos, TmpSin, _
               Scale, DrwX, DrwY, Qa.X, Qa.Y)
                funCal_cvt(Fin.X, Fin.Y, MoveX, MoveY, TmpCos, TmpSin, _
                        Scale, DrwX, DrwY, Qb.X, Qb.Y)
                Sunpo = Marume.funMarume(GetSunpoValue(Sta.X, Sta.Y, Fin.X, Fin.Y), 0.001, 0) * 1000
                Call DrawSunpo_PZK(Qa.X, Qa.Y, Qb.X, Qb.Y, "", Sunpo, 0, RgIDRight, fnum, DanTypeS, RgKey, 0, 2, 0.0, 0.0, 0.0, 0.0, 0)

                ' From the second slit on, the gap from the previous slit's bottom (BSoutai + B)
                ' to this slit's top is added after the slit's own span.
                If i >= 1 Then
                    Sta.X = StnY
                    Sta.Y = KihonP3.Y - SlitPar_K.BSoutai(i - 1) - SlitPar_K.B(i - 1)
                    Fin.X = StnY
                    Fin.Y = KihonP3.Y - SlitPar_K.BSoutai(i)
                    funCal_cvt(Sta.X, Sta.Y, MoveX, MoveY, TmpCos, TmpSin, _
                   Scale, DrwX, DrwY, Qa.X, Qa.Y)
                    funCal_cvt(Fin.X, Fin.Y, MoveX, MoveY, TmpCos, TmpSin, _
                            Scale, DrwX, DrwY, Qb.X, Qb.Y)
                    Sunpo = Marume.funMarume(GetSunpoValue(Sta.X, Sta.Y, Fin.X, Fin.Y), 0.001, 0) * 1000
                    Call DrawSunpo_PZK(Qa.X, Qa.Y, Qb.X, Qb.Y, "", Sunpo, 0, RgIDRight, fnum, DanTypeS, RgKey, 0, 2, 0.0, 0.0, 0.0, 0.0, 0)
                End If
            Next
            RgIDRight = RgIDRight + 1
        End If

        '上堤防高さ
        RgKey = 0
        Rg = DanTypeS
        ' The Mat width is dimensioned at model Y = 0 only when it exceeds 0.0001, as with the Q
        ' record above.
        If Mat > 0.0001 Then
            Sta.X = -Mat
            Sta.Y = 0.0
            Fin.X = 0.0
            Fin.Y = 0.0
            funCal_cvt(Sta.X, Sta.Y, MoveX, MoveY, TmpCos, TmpSin, _
            Scale, DrwX, DrwY, Qa.X, Qa.Y)
            funCal_cvt(Fin.X, Fin.Y, MoveX, MoveY, TmpCos, TmpSin, _
                    Scale, DrwX, DrwY, Qb.X, Qb.Y)
            Sunpo = Marume.funMarume(GetSunpoValue(Sta.X, Sta.Y, Fin.X, Fin.Y), 0.001, 0) * 1000
            Call DrawSunpo_PZK(Qa.X, Qa.Y, Qb.X, Qb.Y, "", Sunpo, 0, RgID, fnum, DanTypeS, 0, 0, 2, 0.0, 0.0, 0.0, 0.0, 0)
        End If

        ' Only exactly -1 gives a plain span. Any other value, including other negatives, adds
        ' extra points at KihonP1.Y. Both paths raise the counter by 1.
        If frmMain.GetFuType(1) = -1 Then
            Sta.X = 0.0
            Sta.Y = 0.0
            ' With Stn at KTakasa here, Max gives YTakasa when it is larger for KType 1 and 4, so
            ' the overall span reaches the far right edge.
            Fin.X = Max(Stn, StnY)
            Fin.Y = 0.0
            funCal_cvt(Sta.X, Sta.Y, MoveX, MoveY, TmpCos, TmpSin, _
            Scale, DrwX, DrwY, Qa.X, Qa.Y)
            funCal_cvt(Fin.X, Fin.Y, MoveX, MoveY, TmpCos, TmpSin, _
                    Scale, DrwX, DrwY, Qb.X, Qb.Y)
            Sunpo = Marume.funMarume(GetSunpoValue(Sta.X, Sta.Y, Fin.X, Fin.Y), 0.001, 0) * 1000
            Call DrawSunpo_PZK(Qa.X, Qa.Y, Qb.X, Qb.Y, "", Sunpo, 0, RgID, fnum, DanTypeS, 0, 0, 2, 0.0, 0.0, 0.0, 0.0, 0)
            RgID = RgID + 1
        Else
            Sta.X = 0.0
            Sta.Y = 0.0
            Fin.X = Max(Stn, StnY)
            Fin.Y = 0.0

            Pa.X = 0.0
            Pa.Y = KihonP1.Y
            Pb.X = Max(Stn, StnY)
            Pb.Y = KihonP1.Y

            funCal_cvt(Sta.X, Sta.Y, MoveX, MoveY, TmpCos, TmpSin, _
            Scale, DrwX, DrwY, Qa.X, Qa.Y)
            funCal_cvt(Fin.X, Fin.Y, MoveX, MoveY, TmpCos, TmpSin, _
                    Scale, DrwX, DrwY, Qb.X, Qb.Y)

            funCal_cvt(Pa.X, Pa.Y, MoveX, MoveY, TmpCos, TmpSin, _
                Scale, DrwX, DrwY, Q3a.X, Q3a.Y)
            funCal_cvt(Pb.X, Pb.Y, MoveX, MoveY, TmpCos, TmpSin, _
                    Scale, DrwX, DrwY, Q3b.X, Q3b.Y)

            Sunpo = Marume.funMarume(GetSunpoValue(Sta.X, Sta.Y, Fin.X, Fin.Y), 0.001, 0) * 1000

            Call DrawSunpo_PZK(Qa.X, Qa.Y, Qb.X, Qb.Y, "", Sunpo, 0, RgID, fnum, DanTypeS, RgKey, Rg, 2, Q3a.X, Q3a.Y, Q3b.X, Q3b.Y, 2)
            RgID = RgID + 1
        End If


        '上堤防の下部
        If frmMain.GetFuType(0) >= 0 Or frmMain.GetFuType(1) >= 0 Then
            ' The left breakdown runs when either side has a feature: KihonPF1 to KihonP1 (side 1
            ' only), KihonP3 to KihonP1 always, and KihonPF3 to KihonP3 (side 0 only). All are
            ' measured at X - Mat.
            RgKey = 0
            Rg = DanTypeS


            If frmMain.GetFuType(1) >= 0 Then
                Sta.X = KihonP1.X - Mat
                Sta.Y = KihonP1.Y
                Fin.X = KihonPF1.X - Mat
                Fin.Y = KihonPF1.Y

                funCal_cvt(Sta.X, Sta.Y, MoveX, MoveY, TmpCos, TmpSin, _
                Scale, DrwX, DrwY, Qa.X, Qa.Y)
                funCal_cvt(Fin.X, Fin.Y, MoveX, MoveY, TmpCos, TmpSin, _
                        Scale, DrwX, DrwY, Qb.X, Qb.Y)

                Sunpo = Marume.funMarume(GetSunpoValue(Sta.X, Sta.Y, Fin.X, Fin.Y), 0.001, 0) * 1000

                Call DrawSunpo_PZK(Qa.X, Qa.Y, Qb.X, Qb.Y, "", Sunpo, 0, RgIDLeft, fnum, DanTypeS, 0, 0, 2, 0.0, 0.0, 0.0, 0.0, 0)
            End If

            ' This middle span is written whenever the group runs, whatever either side's feature.
            Sta.X = KihonP3.X - Mat
            Sta.Y = KihonP3.Y
            Fin.X = KihonP1.X - Mat
            Fin.Y = KihonP1.Y

            funCal_cvt(Sta.X, Sta.Y, MoveX, MoveY, TmpCos, TmpSin, _
            Scale, DrwX, DrwY, Qa.X, Qa.Y)
            funCal_cvt(Fin.X, Fin.Y, MoveX, MoveY, TmpCos, TmpSin, _
                    Scale, DrwX, DrwY, Qb.X, Qb.Y)

            Sunpo = Marume.funMarume(GetSunpoValue(Sta.X, Sta.Y, Fin.X, Fin.Y), 0.001, 0) * 1000
            Call DrawSunpo_PZK(Qa.X, Qa.Y, Qb.X, Qb.Y, "", Sunpo, 0, RgIDLeft, fnum, DanTypeS, 0, 0, 2, 0.0, 0.0, 0.0, 0.0, 0)

            If frmMain.GetFuType(0) >= 0 Then

                Sta.X = KihonPF3.X - Mat
                Sta.Y = KihonPF3.Y
                Fin.X = KihonP3.X - Mat
                Fin.Y = KihonP3.Y

                funCal_cvt(Sta.X, Sta.Y, MoveX, MoveY, TmpCos, TmpSin, _
                Scale, DrwX, DrwY, Qa.X, Qa.Y)
                funCal_cvt(Fin.X, Fin.Y, MoveX, MoveY, TmpCos, TmpSin, _
                        Scale, DrwX, DrwY, Qb.X, Qb.Y)

                Sunpo = Marume.funMarume(GetSunpoValue(Sta.X, Sta.Y, Fin.X, Fin.Y), 0.001, 0) * 1000
                Call DrawSunpo_PZK(Qa.X, Qa.Y, Qb.X, Qb.Y, "", Sunpo, 0, RgIDLeft, fnum, DanTypeS, 0, 0, 2, 0.0, 0.0, 0.0, 0.0, 0)
            End If

            ' Raising the counter here puts the overall span below on a different value than the
            ' breakdown.
            RgIDLeft = RgIDLeft + 1
        End If

        RgKey = 0
        Rg = DanTypeS

        ' The overall KihonPF3 to KihonPF1 span always runs. Its counter is 1 when no feature
        ' exists and 2 when the breakdown ran.
        Sta.X = KihonPF3.X - Mat
        Sta.Y = KihonPF3.Y
        Fin.X = KihonPF1.X - Mat
        Fin.Y = KihonPF1.Y

        funCal_cvt(Sta.X, Sta.Y, MoveX, MoveY, TmpCos, TmpSin, _
        Scale, DrwX, DrwY, Qa.X, Qa.Y)
        funCal_cvt(Fin.X, Fin.Y, MoveX, MoveY, TmpCos, TmpSin, _
                Scale, DrwX, DrwY, Qb.X, Qb.Y)

        Sunpo = Marume.funMarume(GetSunpoValue(Sta.X, Sta.Y, Fin.X, Fin.Y), 0.001, 0) * 1000
        Call DrawSunpo_PZK(Qa.X, Qa.Y, Qb.X, Qb.Y, "", Sunpo, 0, RgIDLeft, fnum, DanTypeS, 0, 0, 2, 0.0, 0.0, 0.0, 0.0, 0)

        ' These two values go unchanged into every FormatFY call below.
        StringX = ","
        hantei5 = 1

        '####################################
        'line 'センター部分

        Sta.X = Atu.Tei
        ' The arrow sits at the middle height of row 0 and spans the cut width, from Atu.Tei to
        ' Atu.Tei + Atu.Hanti.
        Sta.Y = (frmMain.GetKaku(0, 0, 0) + frmMain.GetKaku(0, 1, 0)) / 2

        Fin.X = Atu.Tei + Atu.Hanti
        Fin.Y = (frmMain.GetKaku(0, 0, 0) + frmMain.GetKaku(0, 1, 0)) / 2

        funCal_cvt(Sta.X, Sta.Y, MoveX, MoveY, TmpCos, TmpSin, _
               Scale, DrwX, DrwY, Qa.X, Qa.Y)
        funCal_cvt(Fin.X, Fin.Y, MoveX, MoveY, TmpCos, TmpSin, _
                 Scale, DrwX, DrwY, Qb.X, Qb.Y)


        ' Like the records, the arrow call takes each converted point Y first, then X.
        Call DrawYa_PZK(Qa.Y, Qa.X, Qb.Y, Qb.X, "", -9999999.0, 0, fnum, RgKey, 0, 3)

        '四角点数表示
        '####################################
        Houkou = BRINERIACal.Getθ(Qa.Y, Qa.X, Qb.Y, Qb.X)  '四角数値を事前に計算

        ' And and AndAlso share one precedence level and are evaluated left to right, so the test
        ' holds only when 89 < Houkou < 91; the >= 1 part adds nothing. Example: 90 becomes 270,
        ' which is printed negated as Format(-270, "0000") = "-0270".
        If Houkou >= 1 AndAlso _
            Houkou > 89 And Houkou < 91 Then
            Houkou = Houkou + 180
        End If

        ' The label is anchored at the arrow's far end, Atu.Tei + Atu.Hanti in model X. The Sta.Y
        ' line leaves the value as it is.
        Sta.X = Sta.X + Atu.Hanti
        Sta.Y = Sta.Y

        funCal_cvt(Sta.X, Sta.Y, MoveX, MoveY, TmpCos, TmpSin, _
                 Scale, DrwX, DrwY, Q2a2.X, Q2a2.Y)

        ' The label is Atu.Hanti × 1000, and the byte length from BRINERIACal.LenB times 70 gives
        ' the text width.
        wData = BRINERIACal.FormatFY(Atu.Hanti * 1000, 0, 0, 0, 0, 0, 0, hantei5, StringX)
        Dim wLen As Integer = BRINERIACal.LenB(wData)

        ' One size, 70, is used for both numbers printed before the angle in every K record below.
        Font_WidthKens = 70 '文字幅 mm

        wBunWidth = wLen * Font_WidthKens   '文字幅を長さに換算しt

        ' A K record is "K y x width height angle 3", and the text itself must follow on the very
        ' next line, which is why the two PrintLine calls stay together.
        MojiSettei = " " & Format(Font_WidthKens, "0") & " " & Format(Font_WidthKens, "0") & " " & Format(-(Houkou), "0000") & " 3"
        PrintLine(fnum, "K " & Format(Q2a2.Y, "0") & " " & Format(Q2a2.X, "0") & MojiSettei)
        PrintLine(fnum, wData)


        'C側沖---------------------------
        Sta.X = 0.0
        ' The second arrow spans 0 to Atu.Tei at the same height, with its label at Atu.Tei / 2.
        Sta.Y = (frmMain.GetKaku(0, 0, 0) + frmMain.GetKaku(0, 1, 0)) / 2

        Fin.X = Atu.Tei
        Fin.Y = (frmMain.GetKaku(0, 0, 0) + frmMain.GetKaku(0, 1, 0)) / 2

        funCal_cvt(Sta.X, Sta.Y, MoveX, MoveY, TmpCos, TmpSin, _
               Scale, DrwX, DrwY, Qa.X, Qa.Y)
        funCal_cvt(Fin.X, Fin.Y, MoveX, MoveY, TmpCos, TmpSin, _
                 Scale, DrwX, DrwY, Qb.X, Qb.Y)


        Call DrawYa_PZK(Qa.Y, Qa.X, Qb.Y, Qb.X, "", -9999999.0, 0, fnum, RgKey, 0, 2)

        '四角点数表示
        '####################################
        Houkou = BRINERIACal.Getθ(Qa.Y, Qa.X, Qb.Y, Qb.X)  '四角数値を事前に計算

        If Houkou >= 1 AndAlso _
            Houkou > 89 And Houkou < 91 Then
            Houkou = Houkou + 180
        End If

        Sta.X = Sta.X + Atu.Tei / 2
        Sta.Y = Sta.Y

        funCal_cvt(Sta.X, Sta.Y, MoveX, MoveY, TmpCos, TmpSin, _
                 Scale, DrwX, DrwY, Q2a2.X, Q2a2.Y)

        wData = BRINERIACal.FormatFY(Atu.Tei * 1000, 0, 0, 0, 0, 0, 0, hantei5, StringX)
        wLen = BRINERIACal.LenB(wData)

        Font_WidthKens = 70
        wBunWidth = wLen * Font_WidthKens   '文字幅を長さに換算しt

        ' The anchor moves a quarter of the estimated text width along the converted X, which is
        ' printed second. Example: LenB 3 gives 3 × 70 = 210, a shift of 52.5.
        Q2a2.X = Q2a2.X + wBunWidth / 4

        MojiSettei = " " & Format(Font_WidthKens, "0") & " " & Format(Font_WidthKens, "0") & " " & Format(-(Houkou), "0000") & " 3"
        PrintLine(fnum, "K " & Format(Q2a2.Y, "0") & " " & Format(Q2a2.X, "0") & MojiSettei)
        PrintLine(fnum, wData)


        'センター部分----------------------
        Sta.X = Stn / 2
        ' A vertical arrow at X = Stn / 2 (Stn is KTakasa here) spans Atu.Hanti up from row 0's
        ' index-1 value. Its label is anchored at the arrow start with no shift, and
        ' Font_WidthKens is still 70.
        Sta.Y = frmMain.GetKaku(0, 1, 0)

        Fin.X = Stn / 2
        Fin.Y = frmMain.GetKaku(0, 1, 0) + Atu.Hanti

        funCal_cvt(Sta.X, Sta.Y, MoveX, MoveY, TmpCos, TmpSin, _
               Scale, DrwX, DrwY, Qa.X, Qa.Y)
        funCal_cvt(Fin.X, Fin.Y, MoveX, MoveY, TmpCos, TmpSin, _
                 Scale, DrwX, DrwY, Qb.X, Qb.Y)


        Call DrawYa_PZK(Qa.Y, Qa.X, Qb.Y, Qb.X, "", -9999999.0, 0, fnum, RgKey, 0, 3)

        '四角点数表示
        '####################################
        Houkou = BRINERIACal.Getθ(Qa.Y, Qa.X, Qb.Y, Qb.X)  '四角数値を事前に計算

        wData = BRINERIACal.FormatFY(Atu.Hanti * 1000, 0, 0, 0, 0, 0, 0, hantei5, StringX)
        wLen = BRINERIACal.LenB(wData)

        If Houkou >= 1 AndAlso _
            Houkou > 89 And Houkou < 91 Then
            Houkou = Houkou + 180
        End If

        Sta.X = Sta.X
        Sta.Y = Sta.Y

        funCal_cvt(Sta.X, Sta.Y, MoveX, MoveY, TmpCos, TmpSin, _
                 Scale, DrwX, DrwY, Q2a2.X, Q2a2.Y)

        MojiSettei = " " & Format(Font_WidthKens, "0") & " " & Format(Font_WidthKens, "0") & " " & Format(-(Houkou), "0000") & " 3"
        PrintLine(fnum, "K " & Format(Q2a2.Y, "0") & " " & Format(Q2a2.X, "0") & MojiSettei)
        PrintLine(fnum, wData)

        '車道端点寸法
        If KType = 2 Then

            ' The arrow starts at the slope midpoint. Example: VMae 2 and HMae 1 give (Stn - 1,
            ' KihonP3.Y - 0.5).
            Sta.X = Stn - Keisya.VMae / 2
            Sta.Y = KihonP3.Y - Keisya.HMae / 2

            ' Fin comes from CalTool.funCal_vrt, given the slope start (Stn - VMae, KihonP3.Y),
            ' the midpoint and the offset -Keisya.Atu.
            CalTool.funCal_vrt(Stn - Keisya.VMae, KihonP3.Y, Sta.X, Sta.Y, -Keisya.Atu, Fin.X, Fin.Y)

            funCal_cvt(Sta.X, Sta.Y, MoveX, MoveY, TmpCos, TmpSin, _
                    Scale, DrwX, DrwY, Qa.X, Qa.Y)
            funCal_cvt(Fin.X, Fin.Y, MoveX, MoveY, TmpCos, TmpSin, _
                    Scale, DrwX, DrwY, Qb.X, Qb.Y)

            Call DrawYa_PZK(Qa.Y, Qa.X, Qb.Y, Qb.X, "", -9999999.0, 0, fnum, RgKey, 0, 3)

            '四角点数表示
            '####################################
            Houkou = BRINERIACal.Getθ(Qa.Y, Qa.X, Qb.Y, Qb.X)  '四角数値を事前に計算

            If Houkou >= 1 AndAlso _
                Houkou > 89 And Houkou < 91 Then
                Houkou = Houkou + 180
            End If

            wData = BRINERIACal.FormatFY(Keisya.Atu * 1000, 0, 0, 0, 0, 0, 0, hantei5, StringX)
            wLen = BRINERIACal.LenB(wData)
            Font_WidthKens = 70
            wBunWidth = wLen * Font_WidthKens        '文字幅を長さに換算しt

            ' funCal_hrz works on the already converted points Qb and Qa and half the text width
            ' to give the label anchor Q2a2, so this offset is in drawing units.
            Call funCal_hrz(Qb.X, Qb.Y, Qa.X, Qa.Y, wBunWidth / 2, Q2a2.X, Q2a2.Y)

            MojiSettei = " " & Format(Font_WidthKens, "0") & " " & Format(Font_WidthKens, "0") & " " & Format(-(Houkou), "0000") & " 3"
            PrintLine(fnum, "K " & Format(Q2a2.Y, "0") & " " & Format(Q2a2.X, "0") & MojiSettei)
            PrintLine(fnum, wData)

        End If


        ' Uses the same frmMain-based test as the slit drawing. Nothing is written unless at least
        ' one slit exists.
        If (frmMain.GetKtype = 1 Or frmMain.GetKtype = 4) And (frmMain.GetRNum1 >= 2) Then

            If SlitPar_K.N > 0 Then

                Dim SlitCKw As Double = SlitCom_K.C
                Dim SlitKw As Double
                Dim SlitKh As Double = SlitCom_K.H

                RgKey = 0

                Sta.X = SlitCom_K.Katan + SlitCom_K.H
                ' Both arrows sit at the middle height of the last slit: KihonP3.Y - BSoutai(N -
                ' 1) - B(N - 1) / 2.
                Sta.Y = KihonP3.Y - SlitPar_K.BSoutai(SlitPar_K.N - 1) - (SlitPar_K.B(SlitPar_K.N - 1) / 2)
                Fin.X = StnY
                Fin.Y = Sta.Y

                funCal_cvt(Sta.X, Sta.Y, MoveX, MoveY, TmpCos, TmpSin, _
                 Scale, DrwX, DrwY, Qa.X, Qa.Y)
                funCal_cvt(Fin.X, Fin.Y, MoveX, MoveY, TmpCos, TmpSin, _
               Scale, DrwX, DrwY, Qb.X, Qb.Y)
                Call DrawYa_PZK(Qa.Y, Qa.X, Qb.Y, Qb.X, "", -9999999.0, 0, fnum, RgKey, 0, 2)

                ' The label is (StnY - (Katan + H)) × 1000, taken from model X before Sta.X is
                ' overwritten by the midpoint on the next step; swapping these steps would change
                ' the label.
                wData = BRINERIACal.FormatFY((Fin.X - Sta.X) * 1000, 0, 0, 0, 0, 0, 0, hantei5, StringX)
                wLen = BRINERIACal.LenB(wData)

                Sta.X = (Fin.X + Sta.X) / 2
                Sta.Y = Sta.Y

                funCal_cvt(Sta.X, Sta.Y, MoveX, MoveY, TmpCos, TmpSin, _
                 Scale, DrwX, DrwY, Q2a2.X, Q2a2.Y)

                Font_WidthKens = 70
                wBunWidth = wLen * Font_WidthKens
                Q2a2.X = Q2a2.X + wBunWidth / 4
                ' These labels use a fixed angle of 90, printed as "0090", instead of a computed
                ' Getθ.
                MojiSettei = " " & Format(Font_WidthKens, "0") & " " & Format(Font_WidthKens, "0") & " " & Format(90, "0000") & " 3"
                PrintLine(fnum, "K " & Format(Q2a2.Y, "0") & " " & Format(Q2a2.X, "0") & MojiSettei)

                PrintLine(fnum, wData)

                Sta.X = SlitCom_K.Katan
                Sta.Y = KihonP3.Y - SlitPar_K.BSoutai(SlitPar_K.N - 1) - (SlitPar_K.B(SlitPar_K.N - 1) / 2)
                Fin.X = SlitCom_K.Katan + SlitCom_K.H
                Fin.Y = Sta.Y

                funCal_cvt(Sta.X, Sta.Y, MoveX, MoveY, TmpCos, TmpSin, _
                 Scale, DrwX, DrwY, Qa.X, Qa.Y)
                funCal_cvt(Fin.X, Fin.Y, MoveX, MoveY, TmpCos, TmpSin, _
               Scale, DrwX, DrwY, Qb.X, Qb.Y)
                Call DrawYa_PZK(Qa.Y, Qa.X, Qb.Y, Qb.X, "", -9999999.0, 0, fnum, RgKey, 0, 2)

                ' The second arrow's label is the slit height SlitCom_K.H × 1000, taken before the
                ' midpoint overwrites Sta.X.
                wData = BRINERIACal.FormatFY((Fin.X - Sta.X) * 1000, 0, 0, 0, 0, 0, 0, hantei5, StringX)
                wLen = BRINERIACal.LenB(wData)

                Sta.X = (Fin.X + Sta.X) / 2
                Sta.Y = Sta.Y

                funCal_cvt(Sta.X, Sta.Y, MoveX, MoveY, TmpCos, TmpSin, _
                 Scale, DrwX, DrwY, Q2a2.X, Q2a2.Y)

                Font_WidthKens = 70
                wBunWidth = wLen * Font_WidthKens   '文字幅を長さに換算しt
                Q2a2.X = Q2a2.X + wBunWidth / 4

                MojiSettei = " " & Format(Font_WidthKens, "0") & " " & Format(Font_WidthKens, "0") & " " & Format(90, "0000") & " 3"
                PrintLine(fnum, "K " & Format(Q2a2.Y, "0") & " " & Format(Q2a2.X, "0") & MojiSettei)

                PrintLine(fnum, wData)

                '点サイズを表す線
                SlitKw = SlitPar_K.B(SlitPar_K.N - 1)

                ' Applies the same cut-dropping rule as the drawing loop, but only to the last
                ' slit. Example: C 0.05 with width 0.3 and height 0.2 keeps the cut, so two
                ' 50-unit dimensions follow.
                If SlitKw > 0.0001 And SlitKh > 0.0001 Then
                    If SlitKw < SlitCKw * 2 Then SlitCKw = 0

                    If SlitKh < SlitCKw * 2 Then SlitCKw = 0

                    If SlitCKw > 0.0001 Then
                        Sta.X = SlitCom_K.Katan + SlitCom_K.H
                        Sta.Y = KihonP3.Y - SlitPar_K.BSoutai(SlitPar_K.N - 1) - SlitPar_K.B(SlitPar_K.N - 1) + SlitCKw
                        Fin.X = Sta.X
                        Fin.Y = KihonP3.Y - SlitPar_K.BSoutai(SlitPar_K.N - 1) - SlitPar_K.B(SlitPar_K.N - 1)

                        funCal_cvt(Sta.X, Sta.Y, MoveX, MoveY, TmpCos, TmpSin, _
                         Scale, DrwX, DrwY, Qa.X, Qa.Y)
                        funCal_cvt(Fin.X, Fin.Y, MoveX, MoveY, TmpCos, TmpSin, _
                       Scale, DrwX, DrwY, Qb.X, Qb.Y)
                        ' The value is the cut size × 1000 directly, without funMarume or
                        ' GetSunpoValue.
                        Sunpo = SlitCKw * 1000

                        Call DrawSunpo_PZK(Qa.X, Qa.Y, Qb.X, Qb.Y, "", Sunpo, 0, 0, fnum, DanTypeS, 1, 0, 2, 0.0, 0.0, 0.0, 0.0, 0)


                        Sta.X = SlitCom_K.Katan + SlitCom_K.H - SlitCKw
                        Sta.Y = KihonP3.Y - SlitPar_K.BSoutai(SlitPar_K.N - 1) - SlitPar_K.B(SlitPar_K.N - 1)
                        Fin.X = SlitCom_K.Katan + SlitCom_K.H
                        Fin.Y = Sta.Y

                        funCal_cvt(Sta.X, Sta.Y, MoveX, MoveY, TmpCos, TmpSin, _
                         Scale, DrwX, DrwY, Qa.X, Qa.Y)
                        funCal_cvt(Fin.X, Fin.Y, MoveX, MoveY, TmpCos, TmpSin, _
                       Scale, DrwX, DrwY, Qb.X, Qb.Y)
                        Sunpo = SlitCKw * 1000

                        Call DrawSunpo_PZK(Qa.X, Qa.Y, Qb.X, Qb.Y, "", Sunpo, 1, 0, fnum, DanTypeS, 0, 0, 2, 0.0, 0.0, 0.0, 0.0, 0)
                    End If
                End If
            End If
        End If

        ' Both files stay open for the whole run and are closed only here, the drawing file first.
        FileClose(fnum)
        FileClose(fnum6)
        Return 0

    End Function

End Module
