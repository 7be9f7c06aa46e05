Option Strict Off
Option Explicit On
Imports System.IO

Partial Module PZK
    ''' <summary>
    ''' Writes the slit plan-view header (.pdt) and plotter data (.pzk) into BRINERIA_PATH, replacing
    ''' earlier copies. The data file gets the face outlines, hatched Type 1 faces, optional
    ''' boundary lines, slit and Kaku rectangles with crossed diagonals, and then dimension chains.
    ''' Every point is converted with one shared offset, angle and scale.
    ''' </summary>
    Function HeimenZu_Slit()
        ' FNum1 is opened before the Try block begins. So if FreeFile or FileOpen fails for the
        ' header file, the exception reaches the caller before the Finally is in force.
        Dim FNum1 As Integer

        'SMファイルのヘッダー情報を書く
        FNum1 = FreeFile()
        ' OpenMode.Output creates the file or empties an existing one.
        FileOpen(FNum1, BRINERIA_PATH & "\10平面図Slit.pdt", OpenMode.Output)
        ' FNum2 keeps its default of 0 until FreeFile gives it a number inside the Try. FreeFile
        ' never returns 0, so the Finally can treat 0 as meaning that the data file was never
        ' given a number.
        Dim FNum2 As Integer
        ' The whole drawing, from the header text to the last dimension, runs inside this Try.
        ' Both files are therefore closed even when a record in the middle throws, and whatever
        ' was written before the exception stays in the files.
        Try
        ' The header file receives exactly five lines, in this fixed order: the title, the line
        ' built from the job name, and three fixed lines that name the view and the data file.
        PrintLine(FNum1, "平面図Slit")
        ' The second header line is built from the job file name without folder and extension.
        PrintLine(FNum1, CalTool.DateTimeforPrn2(Path.GetFileNameWithoutExtension(BRINERIA_FILE)))
        PrintLine(FNum1, "$N0 平面図(スリット)")
        ' The data file name in this fixed text, 平面図Slit.pzk, is the same name opened for FNum2
        ' below. The two strings have to stay in step, or the header will name a file this
        ' function does not write.
        PrintLine(FNum1, "$0  1行.pfm           平面図Slit.pzk")
        PrintLine(FNum1, "00  平面図(スリット)")

        '平面図SMファイルをオープンする
        FNum2 = FreeFile()
        ' FNum1 is still open when FreeFile runs again, so FNum2 gets a different number, and both
        ' files stay open together until the Finally. Both paths are built from BRINERIA_PATH, so
        ' the two files land in the same folder.
        FileOpen(FNum2, BRINERIA_PATH & "\平面図Slit.pzk", OpenMode.Output)
        ' The data file opens with the same title text as the header file, followed by the size
        ' line. Every drawing record comes after these two lines.
        PrintLine(FNum2, "平面図Slit")

        'PZKファイルの1行目の書出し
        Dim prnH As Integer
        Dim prnW As Integer

        'SMファイルの平面図サイズ
        prnW = 65 * 100 '幅(mm)
        ' Sheet sizes are held at 100 times the values written in the size line, which are 65 and
        ' 42.
        prnH = 42 * 100

        ' The size line writes height before width: 4200 / 100 and 6500 / 100 give "42 65". The
        ' "0" format rounds to a whole number, so a size that is not a whole number would lose its
        ' fraction here.
        PrintLine(FNum2, Format(prnH / 100, "0") & " " & Format(prnW / 100, "0"))

        ' sK is the angle in degrees handed to Radians. The cosine and sine taken from it below
        ' are the only rotation data the conversions receive.
        Dim sK As Integer
        Dim myy As Single
        Dim mxx As Single
        Dim Shin0 As Double
        Dim MaxB As Double

        Dim pKk As Double
        Dim nKk As Double

        ' xofs and yofs are the model-space midpoint of the outline extents. Every conversion
        ' receives them together with the sheet centre AX, AY.
        Dim xofs As Double
        Dim yofs As Double
        ' AX and AY are halves of the full sheet size, taken before the 1400 margin is subtracted.
        ' Changing the margin therefore changes the scale but not the centre.
        Dim AX, A2X As Double
        Dim AY, A2Y As Double

        ' Bairitu1 is the only scale handed to the conversions. Bairitu_x and Bairitu_y are
        ' intermediate fit ratios, and only the smaller of the two survives into Bairitu1.
        Dim Bairitu1 As Double
        Dim Bairitu_x As Double
        Dim Bairitu_y As Double

        ' This is 10% headroom: each model extent is multiplied by 1.1 before the fit ratio is
        ' taken.
        Dim Bairitu As Double = 0.1

        ' xofs and yofs are the same in both branches; only the centre pairing and the angle
        ' depend on orientation. For example, PF1.X 0, PF2.X 38, PF4.X 40, PF1.Y 0 and PF3.Y 20
        ' give xofs 20 and yofs 10.
        If frmMain.GetIkeihoukou = 0 Then
            ' The right edge of the extent is the larger of KihonPF2.X and KihonPF4.X, so
            ' whichever of those two points reaches further decides the X midpoint. The left edge
            ' is KihonPF1.X.
            xofs = (KihonPF1.X + System.Math.Max(KihonPF2.X, KihonPF4.X)) / 2
            ' The Y midpoint lies halfway between KihonPF1.Y and KihonPF3.Y; no other point
            ' affects it.
            yofs = (KihonPF1.Y + KihonPF3.Y) / 2
            ' AX and AY swap between the branches in step with the X/Y swap in the written
            ' records. As a result, the first written coordinate always pairs with 2100 (half of
            ' 4200) and the second with 3250 (half of 6500).
            AX = prnW / 2
            AY = prnH / 2
            ' sK is only ever 180 (orientation 0) or 90 (any other value).
            sK = 180
        Else
            ' These two offset lines repeat the first branch word for word. A change to how the
            ' midpoint is found has to be made in both branches, or the two orientations will
            ' place the drawing differently.
            xofs = (KihonPF1.X + System.Math.Max(KihonPF2.X, KihonPF4.X)) / 2
            yofs = (KihonPF1.Y + KihonPF3.Y) / 2
            AX = prnH / 2
            AY = prnW / 2
            ' With sK 90 the cosine below is close to 0 and the sine is 1. With sK 180 the cosine
            ' is -1 and the sine is close to 0.
            sK = 90
        End If

        'SXとSY大きい方を採用（マージン考慮
        prnW = prnW - 100 * 14
        prnH = prnH - 100 * 14
        ' Here prnW and prnH hold 5100 and 2800 after the 1400 margin. The scale is fitted against
        ' KihonPF3.Y and the larger of KihonPF2.X and KihonPF4.X, both measured from zero and both
        ' grown by 10%. The height pairs with the Y extent and the width with the X extent, in
        ' both orientations. For example, with PF3.Y 20 and an X extent of 40: 2800 / 22 ≈ 127.3
        ' and 5100 / 44 ≈ 115.9.
        Bairitu_x = prnH / (KihonPF3.Y * (1 + Bairitu))
        ' If the larger of KihonPF2.X and KihonPF4.X is 0, this ratio becomes infinity, and the
        ' comparison below keeps Bairitu_x. This mirrors the case where KihonPF3.Y is 0.
        Bairitu_y = prnW / (Math.Max(KihonPF2.X, KihonPF4.X) * (1 + Bairitu))
        ' The smaller ratio is kept so that both extents fit. If KihonPF3.Y is 0, Bairitu_x
        ' becomes infinity, the comparison fails, and Bairitu_y is used.
        If Bairitu_x < Bairitu_y Then
            Bairitu1 = Bairitu_x
        Else
            ' In the worked numbers above, 127.3 is not below 115.9, so this branch runs and
            ' Bairitu1 becomes about 115.9; the X extent then limits the scale. Two equal ratios
            ' also end up here.
            Bairitu1 = Bairitu_y
        End If

        Bairitu1 = Bairitu1 * 1

        ' The angle terms are computed once, and every funCal_cvt call below gets the same
        ' offsets, angle terms, scale and centre. This keeps faces, slits and dimensions in one
        ' sheet frame.
        Dim mykX As Double = Math.Cos(Radians(sK))
        ' Radians works in floating point, so the term that should be 0 may come out as a tiny
        ' non-zero value. The "0" format used for every written coordinate rounds such noise away.
        Dim mykY As Double = Math.Sin(Radians(sK))

        ' P1 and P2 always hold model coordinates, and CP1 and CP2 hold their converted sheet
        ' coordinates. Records are written only from CP1 and CP2, while dimension values are
        ' computed from P1 and P2.
        Dim P1 As PointF_
        Dim P2 As PointF_
        Dim CP1 As PointF_
        Dim CP2 As PointF_
        ' pchP3 holds the model end point of the most recently measured slit. It is assigned only
        ' inside the bottom-chain loop.
        Dim pchP3 As PointF_
        ' cPen is only the single-space field separator, not a pen number; PenC carries the pen.
        Dim cPen As String = " "
        ' PenC starts at 0, and the first loop never changes it, so every outline of a non-Type 1
        ' face is written in pen 0. The second loop raises it to 2 only around single records or
        ' short runs and lowers it again before the face ends.
        Dim PenC As Integer = 0
        Dim Ix As Double
        Dim i, j, k As Integer

        ' Faces of Type 1 are left to the second loop, and Type 4 faces are drawn by neither loop.
        ' Every other type gets a plain outline in PenC, which is 0 here. Faces whose N is not 3,
        ' 4 or 5 produce no lines.
        For i = 0 To MenN - 1
            ' For example, a Type 2 face with N 4 gets four lines here. A Type 1 face with N 4
            ' gets none here and between twelve and sixteen in the next loop. A Type 4 face gets
            ' none in either loop.
            If Men(i).Type <> 1 And _
            Men(i).Type <> 4 Then
                ' Three records trace P(0)→P(1)→P(2)→P(0), each side written once in that
                ' direction.
                If Men(i).N = 3 Then
                    ' First side, P(0) to P(1). Each side converts both of its ends, so a corner
                    ' shared by two sides is converted once for each side.
                    P1 = Men(i).P(0)
                    P2 = Men(i).P(1)
                    ' The converted point arrives in the last two arguments, here CP1.X and CP1.Y.
                    ' That is why the record below reads CP1 and never P1.
                    CalTool.funCal_cvt(P1.X, P1.Y, xofs, yofs, mykX, mykY, Bairitu1, AX, AY, CP1.X, CP1.Y)
                    CalTool.funCal_cvt(P2.X, P2.Y, xofs, yofs, mykX, mykY, Bairitu1, AX, AY, CP2.X, CP2.Y)
                    ' GetIkeihoukou is read again for every record, while AX, AY and sK were
                    ' chosen from it once at the start. The X/Y swap here matches those choices
                    ' only if the value stays the same for the whole run.
                    If frmMain.GetIkeihoukou = 0 Then
                        ' In orientation 0 every record writes the converted Y before X; the other
                        ' branch writes X first. Layout: "L", start pair, end pair, PenC, then a
                        ' constant 1, all separated by single spaces. Every L record in this
                        ' function repeats this two-way split, so a new record has to follow the
                        ' same pattern.
                        PrintLine(FNum2, "L " & Format(CP1.Y, "0") & cPen & _
                                  Format(CP1.X, "0") & cPen & _
                                  Format(CP2.Y, "0") & cPen & _
                                  Format(CP2.X, "0") & cPen & _
                                  Format(PenC, "0") & cPen & "1")
                    Else
                        ' For example, a converted start of (1234.6, 567.4) is written "L 1235 567
                        ' …" here and "L 567 1235 …" in orientation 0, because the "0" format
                        ' rounds each coordinate to a whole number.
                        PrintLine(FNum2, "L " & Format(CP1.X, "0") & cPen & _
                                  Format(CP1.Y, "0") & cPen & _
                                  Format(CP2.X, "0") & cPen & _
                                  Format(CP2.Y, "0") & cPen & _
                                  Format(PenC, "0") & cPen & "1")
                    End If

                    ' Second side, P(1) to P(2). P1 and P2 are overwritten whole, so nothing from
                    ' the first side carries over.
                    P1 = Men(i).P(1)
                    P2 = Men(i).P(2)
                    CalTool.funCal_cvt(P1.X, P1.Y, xofs, yofs, mykX, mykY, Bairitu1, AX, AY, CP1.X, CP1.Y)
                    CalTool.funCal_cvt(P2.X, P2.Y, xofs, yofs, mykX, mykY, Bairitu1, AX, AY, CP2.X, CP2.Y)
                    If frmMain.GetIkeihoukou = 0 Then
                        PrintLine(FNum2, "L " & Format(CP1.Y, "0") & cPen & _
                                  Format(CP1.X, "0") & cPen & _
                                  Format(CP2.Y, "0") & cPen & _
                                  Format(CP2.X, "0") & cPen & _
                                  Format(PenC, "0") & cPen & "1")
                    Else
                        PrintLine(FNum2, "L " & Format(CP1.X, "0") & cPen & _
                                  Format(CP1.Y, "0") & cPen & _
                                  Format(CP2.X, "0") & cPen & _
                                  Format(CP2.Y, "0") & cPen & _
                                  Format(PenC, "0") & cPen & "1")
                    End If

                    ' Third side, P(2) back to P(0). It closes the triangle; without it the
                    ' outline would stay open between those two corners.
                    P1 = Men(i).P(2)
                    P2 = Men(i).P(0)
                    CalTool.funCal_cvt(P1.X, P1.Y, xofs, yofs, mykX, mykY, Bairitu1, AX, AY, CP1.X, CP1.Y)
                    CalTool.funCal_cvt(P2.X, P2.Y, xofs, yofs, mykX, mykY, Bairitu1, AX, AY, CP2.X, CP2.Y)
                    If frmMain.GetIkeihoukou = 0 Then
                        PrintLine(FNum2, "L " & Format(CP1.Y, "0") & cPen & _
                                  Format(CP1.X, "0") & cPen & _
                                  Format(CP2.Y, "0") & cPen & _
                                  Format(CP2.X, "0") & cPen & _
                                  Format(PenC, "0") & cPen & "1")
                    Else
                        PrintLine(FNum2, "L " & Format(CP1.X, "0") & cPen & _
                                  Format(CP1.Y, "0") & cPen & _
                                  Format(CP2.X, "0") & cPen & _
                                  Format(CP2.Y, "0") & cPen & _
                                  Format(PenC, "0") & cPen & "1")
                    End If
                ElseIf Men(i).N = 4 Then
                    ' A four-point face is closed along 0, 1, 3, 2 and back to 0. So P(3) is
                    ' treated as the neighbour of P(1), and P(2) as the neighbour of P(0).
                    P1 = Men(i).P(0)
                    ' First of four sides, P(0) to P(1), the same opening side as the triangle.
                    P2 = Men(i).P(1)
                    CalTool.funCal_cvt(P1.X, P1.Y, xofs, yofs, mykX, mykY, Bairitu1, AX, AY, CP1.X, CP1.Y)
                    CalTool.funCal_cvt(P2.X, P2.Y, xofs, yofs, mykX, mykY, Bairitu1, AX, AY, CP2.X, CP2.Y)
                    If frmMain.GetIkeihoukou = 0 Then
                        PrintLine(FNum2, "L " & Format(CP1.Y, "0") & cPen & _
                                  Format(CP1.X, "0") & cPen & _
                                  Format(CP2.Y, "0") & cPen & _
                                  Format(CP2.X, "0") & cPen & _
                                  Format(PenC, "0") & cPen & "1")
                    Else
                        PrintLine(FNum2, "L " & Format(CP1.X, "0") & cPen & _
                                  Format(CP1.Y, "0") & cPen & _
                                  Format(CP2.X, "0") & cPen & _
                                  Format(CP2.Y, "0") & cPen & _
                                  Format(PenC, "0") & cPen & "1")
                    End If

                    ' The second side goes from P(1) to P(3), not to P(2), which is what produces
                    ' the 0-1-3-2 order. P(1) and P(2) are never joined directly in this case.
                    P1 = Men(i).P(1)
                    P2 = Men(i).P(3)
                    CalTool.funCal_cvt(P1.X, P1.Y, xofs, yofs, mykX, mykY, Bairitu1, AX, AY, CP1.X, CP1.Y)
                    CalTool.funCal_cvt(P2.X, P2.Y, xofs, yofs, mykX, mykY, Bairitu1, AX, AY, CP2.X, CP2.Y)
                    If frmMain.GetIkeihoukou = 0 Then
                        PrintLine(FNum2, "L " & Format(CP1.Y, "0") & cPen & _
                                  Format(CP1.X, "0") & cPen & _
                                  Format(CP2.Y, "0") & cPen & _
                                  Format(CP2.X, "0") & cPen & _
                                  Format(PenC, "0") & cPen & "1")
                    Else
                        PrintLine(FNum2, "L " & Format(CP1.X, "0") & cPen & _
                                  Format(CP1.Y, "0") & cPen & _
                                  Format(CP2.X, "0") & cPen & _
                                  Format(CP2.Y, "0") & cPen & _
                                  Format(PenC, "0") & cPen & "1")
                    End If

                    ' Third side, P(3) to P(2).
                    P1 = Men(i).P(3)
                    P2 = Men(i).P(2)
                    CalTool.funCal_cvt(P1.X, P1.Y, xofs, yofs, mykX, mykY, Bairitu1, AX, AY, CP1.X, CP1.Y)
                    CalTool.funCal_cvt(P2.X, P2.Y, xofs, yofs, mykX, mykY, Bairitu1, AX, AY, CP2.X, CP2.Y)
                    If frmMain.GetIkeihoukou = 0 Then
                        PrintLine(FNum2, "L " & Format(CP1.Y, "0") & cPen & _
                                  Format(CP1.X, "0") & cPen & _
                                  Format(CP2.Y, "0") & cPen & _
                                  Format(CP2.X, "0") & cPen & _
                                  Format(PenC, "0") & cPen & "1")
                    Else
                        PrintLine(FNum2, "L " & Format(CP1.X, "0") & cPen & _
                                  Format(CP1.Y, "0") & cPen & _
                                  Format(CP2.X, "0") & cPen & _
                                  Format(CP2.Y, "0") & cPen & _
                                  Format(PenC, "0") & cPen & "1")
                    End If

                    ' Fourth side, P(2) back to P(0). For N 4 neither the pair 0-3 nor the pair
                    ' 1-2 is ever joined.
                    P1 = Men(i).P(2)
                    P2 = Men(i).P(0)
                    CalTool.funCal_cvt(P1.X, P1.Y, xofs, yofs, mykX, mykY, Bairitu1, AX, AY, CP1.X, CP1.Y)
                    CalTool.funCal_cvt(P2.X, P2.Y, xofs, yofs, mykX, mykY, Bairitu1, AX, AY, CP2.X, CP2.Y)
                    If frmMain.GetIkeihoukou = 0 Then
                        PrintLine(FNum2, "L " & Format(CP1.Y, "0") & cPen & _
                                  Format(CP1.X, "0") & cPen & _
                                  Format(CP2.Y, "0") & cPen & _
                                  Format(CP2.X, "0") & cPen & _
                                  Format(PenC, "0") & cPen & "1")
                    Else
                        PrintLine(FNum2, "L " & Format(CP1.X, "0") & cPen & _
                                  Format(CP1.Y, "0") & cPen & _
                                  Format(CP2.X, "0") & cPen & _
                                  Format(CP2.Y, "0") & cPen & _
                                  Format(PenC, "0") & cPen & "1")
                    End If
                ElseIf Men(i).N = 5 Then
                    ' A five-point face is closed along 0, 1, 4, 3, 2 and back to 0.
                    P1 = Men(i).P(0)
                    ' First of five sides, P(0) to P(1).
                    P2 = Men(i).P(1)
                    CalTool.funCal_cvt(P1.X, P1.Y, xofs, yofs, mykX, mykY, Bairitu1, AX, AY, CP1.X, CP1.Y)
                    CalTool.funCal_cvt(P2.X, P2.Y, xofs, yofs, mykX, mykY, Bairitu1, AX, AY, CP2.X, CP2.Y)
                    If frmMain.GetIkeihoukou = 0 Then
                        PrintLine(FNum2, "L " & Format(CP1.Y, "0") & cPen & _
                                  Format(CP1.X, "0") & cPen & _
                                  Format(CP2.Y, "0") & cPen & _
                                  Format(CP2.X, "0") & cPen & _
                                  Format(PenC, "0") & cPen & "1")
                    Else
                        PrintLine(FNum2, "L " & Format(CP1.X, "0") & cPen & _
                                  Format(CP1.Y, "0") & cPen & _
                                  Format(CP2.X, "0") & cPen & _
                                  Format(CP2.Y, "0") & cPen & _
                                  Format(PenC, "0") & cPen & "1")
                    End If

                    ' The second side jumps from P(1) to P(4). So P(4) sits between P(1) and P(3)
                    ' in the outline, even though its index is the last.
                    P1 = Men(i).P(1)
                    P2 = Men(i).P(4)
                    CalTool.funCal_cvt(P1.X, P1.Y, xofs, yofs, mykX, mykY, Bairitu1, AX, AY, CP1.X, CP1.Y)
                    CalTool.funCal_cvt(P2.X, P2.Y, xofs, yofs, mykX, mykY, Bairitu1, AX, AY, CP2.X, CP2.Y)
                    If frmMain.GetIkeihoukou = 0 Then
                        PrintLine(FNum2, "L " & Format(CP1.Y, "0") & cPen & _
                                  Format(CP1.X, "0") & cPen & _
                                  Format(CP2.Y, "0") & cPen & _
                                  Format(CP2.X, "0") & cPen & _
                                  Format(PenC, "0") & cPen & "1")
                    Else
                        PrintLine(FNum2, "L " & Format(CP1.X, "0") & cPen & _
                                  Format(CP1.Y, "0") & cPen & _
                                  Format(CP2.X, "0") & cPen & _
                                  Format(CP2.Y, "0") & cPen & _
                                  Format(PenC, "0") & cPen & "1")
                    End If

                    ' Third side, P(4) to P(3).
                    P1 = Men(i).P(4)
                    P2 = Men(i).P(3)
                    CalTool.funCal_cvt(P1.X, P1.Y, xofs, yofs, mykX, mykY, Bairitu1, AX, AY, CP1.X, CP1.Y)
                    CalTool.funCal_cvt(P2.X, P2.Y, xofs, yofs, mykX, mykY, Bairitu1, AX, AY, CP2.X, CP2.Y)
                    If frmMain.GetIkeihoukou = 0 Then
                        PrintLine(FNum2, "L " & Format(CP1.Y, "0") & cPen & _
                                  Format(CP1.X, "0") & cPen & _
                                  Format(CP2.Y, "0") & cPen & _
                                  Format(CP2.X, "0") & cPen & _
                                  Format(PenC, "0") & cPen & "1")
                    Else
                        PrintLine(FNum2, "L " & Format(CP1.X, "0") & cPen & _
                                  Format(CP1.Y, "0") & cPen & _
                                  Format(CP2.X, "0") & cPen & _
                                  Format(CP2.Y, "0") & cPen & _
                                  Format(PenC, "0") & cPen & "1")
                    End If

                    ' Fourth side, P(3) to P(2), the same pairing the four-point face uses for its
                    ' third side.
                    P1 = Men(i).P(3)
                    P2 = Men(i).P(2)
                    CalTool.funCal_cvt(P1.X, P1.Y, xofs, yofs, mykX, mykY, Bairitu1, AX, AY, CP1.X, CP1.Y)
                    CalTool.funCal_cvt(P2.X, P2.Y, xofs, yofs, mykX, mykY, Bairitu1, AX, AY, CP2.X, CP2.Y)
                    If frmMain.GetIkeihoukou = 0 Then
                        PrintLine(FNum2, "L " & Format(CP1.Y, "0") & cPen & _
                                  Format(CP1.X, "0") & cPen & _
                                  Format(CP2.Y, "0") & cPen & _
                                  Format(CP2.X, "0") & cPen & _
                                  Format(PenC, "0") & cPen & "1")
                    Else
                        PrintLine(FNum2, "L " & Format(CP1.X, "0") & cPen & _
                                  Format(CP1.Y, "0") & cPen & _
                                  Format(CP2.X, "0") & cPen & _
                                  Format(CP2.Y, "0") & cPen & _
                                  Format(PenC, "0") & cPen & "1")
                    End If

                    ' Fifth side, P(2) back to P(0), closes the outline. The three-, four- and
                    ' five-point cases all end with a side into P(0).
                    P1 = Men(i).P(2)
                    P2 = Men(i).P(0)
                    CalTool.funCal_cvt(P1.X, P1.Y, xofs, yofs, mykX, mykY, Bairitu1, AX, AY, CP1.X, CP1.Y)
                    CalTool.funCal_cvt(P2.X, P2.Y, xofs, yofs, mykX, mykY, Bairitu1, AX, AY, CP2.X, CP2.Y)
                    If frmMain.GetIkeihoukou = 0 Then
                        PrintLine(FNum2, "L " & Format(CP1.Y, "0") & cPen & _
                                  Format(CP1.X, "0") & cPen & _
                                  Format(CP2.Y, "0") & cPen & _
                                  Format(CP2.X, "0") & cPen & _
                                  Format(PenC, "0") & cPen & "1")
                    Else
                        PrintLine(FNum2, "L " & Format(CP1.X, "0") & cPen & _
                                  Format(CP1.Y, "0") & cPen & _
                                  Format(CP2.X, "0") & cPen & _
                                  Format(CP2.Y, "0") & cPen & _
                                  Format(PenC, "0") & cPen & "1")
                    End If
                End If
            End If
        Next


        ' Type 1 faces are drawn only from their XH and YH points, never from P. A face with N
        ' points reads XH and YH indexes 0 to N-1. The P points only choose the pattern and, for N
        ' = 4, set the split tests.
        For i = 0 To MenN - 1
            ' A Type 1 face whose N is not 3, 4 or 5 writes nothing at all. The first loop
            ' excludes Type 1, and this loop tests only those three counts.
            If Men(i).Type = 1 Then
                ' The hatched three-point outline uses six points, YH(0..2) and XH(0..2), where
                ' the plain outline above used three P points.
                If Men(i).N = 3 Then

                    ' The three-point pattern is chosen by whether P(0) and P(1) share X within
                    ' 0.0001. Both patterns draw nine segments. Here that is the outline
                    ' YH0-XH0-XH1-YH1-XH2-YH2-YH0 plus the links YH0-YH1, XH1-YH2 and XH0-XH2.
                    If System.Math.Abs(Men(i).P(0).X - Men(i).P(1).X) > 0.0001 Then

                        ' Outline edge one of six, YH(0) to XH(0). This outline follows the
                        ' indexes in the order 0, 1, 2, visiting each index's two points before
                        ' moving on.
                        P1 = Men(i).YH(0)
                        P2 = Men(i).XH(0)
                        CalTool.funCal_cvt(P1.X, P1.Y, xofs, yofs, mykX, mykY, Bairitu1, AX, AY, CP1.X, CP1.Y)
                        CalTool.funCal_cvt(P2.X, P2.Y, xofs, yofs, mykX, mykY, Bairitu1, AX, AY, CP2.X, CP2.Y)
                        If frmMain.GetIkeihoukou = 0 Then
                            PrintLine(FNum2, "L " & Format(CP1.Y, "0") & cPen & _
                                        Format(CP1.X, "0") & cPen & _
                                        Format(CP2.Y, "0") & cPen & _
                                        Format(CP2.X, "0") & cPen & _
                                        Format(PenC, "0") & cPen & "1")
                        Else
                            PrintLine(FNum2, "L " & Format(CP1.X, "0") & cPen & _
                                        Format(CP1.Y, "0") & cPen & _
                                        Format(CP2.X, "0") & cPen & _
                                        Format(CP2.Y, "0") & cPen & _
                                        Format(PenC, "0") & cPen & "1")
                        End If

                        ' Edge two, XH(0) to XH(1), passes from index 0 to index 1 along the XH
                        ' points.
                        P1 = Men(i).XH(0)
                        P2 = Men(i).XH(1)
                        CalTool.funCal_cvt(P1.X, P1.Y, xofs, yofs, mykX, mykY, Bairitu1, AX, AY, CP1.X, CP1.Y)
                        CalTool.funCal_cvt(P2.X, P2.Y, xofs, yofs, mykX, mykY, Bairitu1, AX, AY, CP2.X, CP2.Y)
                        If frmMain.GetIkeihoukou = 0 Then
                            PrintLine(FNum2, "L " & Format(CP1.Y, "0") & cPen & _
                                        Format(CP1.X, "0") & cPen & _
                                        Format(CP2.Y, "0") & cPen & _
                                        Format(CP2.X, "0") & cPen & _
                                        Format(PenC, "0") & cPen & "1")
                        Else
                            PrintLine(FNum2, "L " & Format(CP1.X, "0") & cPen & _
                                        Format(CP1.Y, "0") & cPen & _
                                        Format(CP2.X, "0") & cPen & _
                                        Format(CP2.Y, "0") & cPen & _
                                        Format(PenC, "0") & cPen & "1")
                        End If

                        ' Edge three, XH(1) to YH(1), stays within index 1.
                        P1 = Men(i).XH(1)
                        P2 = Men(i).YH(1)
                        CalTool.funCal_cvt(P1.X, P1.Y, xofs, yofs, mykX, mykY, Bairitu1, AX, AY, CP1.X, CP1.Y)
                        CalTool.funCal_cvt(P2.X, P2.Y, xofs, yofs, mykX, mykY, Bairitu1, AX, AY, CP2.X, CP2.Y)
                        If frmMain.GetIkeihoukou = 0 Then
                            PrintLine(FNum2, "L " & Format(CP1.Y, "0") & cPen & _
                                        Format(CP1.X, "0") & cPen & _
                                        Format(CP2.Y, "0") & cPen & _
                                        Format(CP2.X, "0") & cPen & _
                                        Format(PenC, "0") & cPen & "1")
                        Else
                            PrintLine(FNum2, "L " & Format(CP1.X, "0") & cPen & _
                                        Format(CP1.Y, "0") & cPen & _
                                        Format(CP2.X, "0") & cPen & _
                                        Format(CP2.Y, "0") & cPen & _
                                        Format(PenC, "0") & cPen & "1")
                        End If

                        ' Edge four, YH(1) to XH(2), passes from index 1 to index 2.
                        P1 = Men(i).YH(1)
                        P2 = Men(i).XH(2)
                        CalTool.funCal_cvt(P1.X, P1.Y, xofs, yofs, mykX, mykY, Bairitu1, AX, AY, CP1.X, CP1.Y)
                        CalTool.funCal_cvt(P2.X, P2.Y, xofs, yofs, mykX, mykY, Bairitu1, AX, AY, CP2.X, CP2.Y)
                        If frmMain.GetIkeihoukou = 0 Then
                            PrintLine(FNum2, "L " & Format(CP1.Y, "0") & cPen & _
                                        Format(CP1.X, "0") & cPen & _
                                        Format(CP2.Y, "0") & cPen & _
                                        Format(CP2.X, "0") & cPen & _
                                        Format(PenC, "0") & cPen & "1")
                        Else
                            PrintLine(FNum2, "L " & Format(CP1.X, "0") & cPen & _
                                        Format(CP1.Y, "0") & cPen & _
                                        Format(CP2.X, "0") & cPen & _
                                        Format(CP2.Y, "0") & cPen & _
                                        Format(PenC, "0") & cPen & "1")
                        End If

                        ' Edge five, XH(2) to YH(2), stays within index 2.
                        P1 = Men(i).XH(2)
                        P2 = Men(i).YH(2)
                        CalTool.funCal_cvt(P1.X, P1.Y, xofs, yofs, mykX, mykY, Bairitu1, AX, AY, CP1.X, CP1.Y)
                        CalTool.funCal_cvt(P2.X, P2.Y, xofs, yofs, mykX, mykY, Bairitu1, AX, AY, CP2.X, CP2.Y)
                        If frmMain.GetIkeihoukou = 0 Then
                            PrintLine(FNum2, "L " & Format(CP1.Y, "0") & cPen & _
                                        Format(CP1.X, "0") & cPen & _
                                        Format(CP2.Y, "0") & cPen & _
                                        Format(CP2.X, "0") & cPen & _
                                        Format(PenC, "0") & cPen & "1")
                        Else
                            PrintLine(FNum2, "L " & Format(CP1.X, "0") & cPen & _
                                        Format(CP1.Y, "0") & cPen & _
                                        Format(CP2.X, "0") & cPen & _
                                        Format(CP2.Y, "0") & cPen & _
                                        Format(PenC, "0") & cPen & "1")
                        End If

                        ' Edge six, YH(2) back to YH(0), closes the outline. After this record the
                        ' six outline edges are complete, and only the three links follow.
                        P1 = Men(i).YH(2)
                        P2 = Men(i).YH(0)
                        CalTool.funCal_cvt(P1.X, P1.Y, xofs, yofs, mykX, mykY, Bairitu1, AX, AY, CP1.X, CP1.Y)
                        CalTool.funCal_cvt(P2.X, P2.Y, xofs, yofs, mykX, mykY, Bairitu1, AX, AY, CP2.X, CP2.Y)
                        If frmMain.GetIkeihoukou = 0 Then
                            PrintLine(FNum2, "L " & Format(CP1.Y, "0") & cPen & _
                                        Format(CP1.X, "0") & cPen & _
                                        Format(CP2.Y, "0") & cPen & _
                                        Format(CP2.X, "0") & cPen & _
                                        Format(PenC, "0") & cPen & "1")
                        Else
                            PrintLine(FNum2, "L " & Format(CP1.X, "0") & cPen & _
                                        Format(CP1.Y, "0") & cPen & _
                                        Format(CP2.X, "0") & cPen & _
                                        Format(CP2.Y, "0") & cPen & _
                                        Format(PenC, "0") & cPen & "1")
                        End If

                        ' First link, YH(0) to YH(1). Each of the three links joins two outline
                        ' points that are not neighbours on the outline.
                        P1 = Men(i).YH(0)
                        P2 = Men(i).YH(1)
                        CalTool.funCal_cvt(P1.X, P1.Y, xofs, yofs, mykX, mykY, Bairitu1, AX, AY, CP1.X, CP1.Y)
                        CalTool.funCal_cvt(P2.X, P2.Y, xofs, yofs, mykX, mykY, Bairitu1, AX, AY, CP2.X, CP2.Y)
                        If frmMain.GetIkeihoukou = 0 Then
                            PrintLine(FNum2, "L " & Format(CP1.Y, "0") & cPen & _
                                        Format(CP1.X, "0") & cPen & _
                                        Format(CP2.Y, "0") & cPen & _
                                        Format(CP2.X, "0") & cPen & _
                                        Format(PenC, "0") & cPen & "1")
                        Else
                            PrintLine(FNum2, "L " & Format(CP1.X, "0") & cPen & _
                                        Format(CP1.Y, "0") & cPen & _
                                        Format(CP2.X, "0") & cPen & _
                                        Format(CP2.Y, "0") & cPen & _
                                        Format(PenC, "0") & cPen & "1")
                        End If

                        ' Second link, XH(1) to YH(2).
                        P1 = Men(i).XH(1)
                        P2 = Men(i).YH(2)
                        CalTool.funCal_cvt(P1.X, P1.Y, xofs, yofs, mykX, mykY, Bairitu1, AX, AY, CP1.X, CP1.Y)
                        CalTool.funCal_cvt(P2.X, P2.Y, xofs, yofs, mykX, mykY, Bairitu1, AX, AY, CP2.X, CP2.Y)
                        If frmMain.GetIkeihoukou = 0 Then
                            PrintLine(FNum2, "L " & Format(CP1.Y, "0") & cPen & _
                                        Format(CP1.X, "0") & cPen & _
                                        Format(CP2.Y, "0") & cPen & _
                                        Format(CP2.X, "0") & cPen & _
                                        Format(PenC, "0") & cPen & "1")
                        Else
                            PrintLine(FNum2, "L " & Format(CP1.X, "0") & cPen & _
                                        Format(CP1.Y, "0") & cPen & _
                                        Format(CP2.X, "0") & cPen & _
                                        Format(CP2.Y, "0") & cPen & _
                                        Format(PenC, "0") & cPen & "1")
                        End If

                        ' Third link, XH(0) to XH(2), the ninth and last record for a three-point
                        ' face in this pattern.
                        P1 = Men(i).XH(0)
                        P2 = Men(i).XH(2)
                        CalTool.funCal_cvt(P1.X, P1.Y, xofs, yofs, mykX, mykY, Bairitu1, AX, AY, CP1.X, CP1.Y)
                        CalTool.funCal_cvt(P2.X, P2.Y, xofs, yofs, mykX, mykY, Bairitu1, AX, AY, CP2.X, CP2.Y)
                        If frmMain.GetIkeihoukou = 0 Then
                            PrintLine(FNum2, "L " & Format(CP1.Y, "0") & cPen & _
                                        Format(CP1.X, "0") & cPen & _
                                        Format(CP2.Y, "0") & cPen & _
                                        Format(CP2.X, "0") & cPen & _
                                        Format(PenC, "0") & cPen & "1")
                        Else
                            PrintLine(FNum2, "L " & Format(CP1.X, "0") & cPen & _
                                        Format(CP1.Y, "0") & cPen & _
                                        Format(CP2.X, "0") & cPen & _
                                        Format(CP2.Y, "0") & cPen & _
                                        Format(PenC, "0") & cPen & "1")
                        End If

                    Else

                        ' When P(0).X and P(1).X match, the outline runs
                        ' YH0-XH0-YH2-XH2-XH1-YH1-YH0, with the links YH0-XH2, YH2-YH1 and
                        ' XH0-XH1.
                        P1 = Men(i).YH(0)
                        ' Five of the nine segments appear in both three-point patterns, some
                        ' reversed or moved between outline and link: YH0-XH0, XH0-XH1, XH1-YH1,
                        ' XH2-YH2 and YH0-YH1. The other four differ. This outline visits the
                        ' indexes in the order 0, 2, 1 rather than 0, 1, 2.
                        P2 = Men(i).XH(0)
                        CalTool.funCal_cvt(P1.X, P1.Y, xofs, yofs, mykX, mykY, Bairitu1, AX, AY, CP1.X, CP1.Y)
                        CalTool.funCal_cvt(P2.X, P2.Y, xofs, yofs, mykX, mykY, Bairitu1, AX, AY, CP2.X, CP2.Y)
                        If frmMain.GetIkeihoukou = 0 Then
                            PrintLine(FNum2, "L " & Format(CP1.Y, "0") & cPen & _
                                        Format(CP1.X, "0") & cPen & _
                                        Format(CP2.Y, "0") & cPen & _
                                        Format(CP2.X, "0") & cPen & _
                                        Format(PenC, "0") & cPen & "1")
                        Else
                            PrintLine(FNum2, "L " & Format(CP1.X, "0") & cPen & _
                                        Format(CP1.Y, "0") & cPen & _
                                        Format(CP2.X, "0") & cPen & _
                                        Format(CP2.Y, "0") & cPen & _
                                        Format(PenC, "0") & cPen & "1")
                        End If

                        ' Edge two, XH(0) to YH(2), goes straight from index 0 to index 2. The
                        ' other pattern never joins this pair.
                        P1 = Men(i).XH(0)
                        P2 = Men(i).YH(2)
                        CalTool.funCal_cvt(P1.X, P1.Y, xofs, yofs, mykX, mykY, Bairitu1, AX, AY, CP1.X, CP1.Y)
                        CalTool.funCal_cvt(P2.X, P2.Y, xofs, yofs, mykX, mykY, Bairitu1, AX, AY, CP2.X, CP2.Y)
                        If frmMain.GetIkeihoukou = 0 Then
                            PrintLine(FNum2, "L " & Format(CP1.Y, "0") & cPen & _
                                        Format(CP1.X, "0") & cPen & _
                                        Format(CP2.Y, "0") & cPen & _
                                        Format(CP2.X, "0") & cPen & _
                                        Format(PenC, "0") & cPen & "1")
                        Else
                            PrintLine(FNum2, "L " & Format(CP1.X, "0") & cPen & _
                                        Format(CP1.Y, "0") & cPen & _
                                        Format(CP2.X, "0") & cPen & _
                                        Format(CP2.Y, "0") & cPen & _
                                        Format(PenC, "0") & cPen & "1")
                        End If

                        ' Edge three, YH(2) to XH(2), is the same pair as edge five of the other
                        ' pattern, drawn in reverse.
                        P1 = Men(i).YH(2)
                        P2 = Men(i).XH(2)
                        CalTool.funCal_cvt(P1.X, P1.Y, xofs, yofs, mykX, mykY, Bairitu1, AX, AY, CP1.X, CP1.Y)
                        CalTool.funCal_cvt(P2.X, P2.Y, xofs, yofs, mykX, mykY, Bairitu1, AX, AY, CP2.X, CP2.Y)
                        If frmMain.GetIkeihoukou = 0 Then
                            PrintLine(FNum2, "L " & Format(CP1.Y, "0") & cPen & _
                                        Format(CP1.X, "0") & cPen & _
                                        Format(CP2.Y, "0") & cPen & _
                                        Format(CP2.X, "0") & cPen & _
                                        Format(PenC, "0") & cPen & "1")
                        Else
                            PrintLine(FNum2, "L " & Format(CP1.X, "0") & cPen & _
                                        Format(CP1.Y, "0") & cPen & _
                                        Format(CP2.X, "0") & cPen & _
                                        Format(CP2.Y, "0") & cPen & _
                                        Format(PenC, "0") & cPen & "1")
                        End If

                        ' Edge four, XH(2) to XH(1), crosses from index 2 back to index 1.
                        P1 = Men(i).XH(2)
                        P2 = Men(i).XH(1)
                        CalTool.funCal_cvt(P1.X, P1.Y, xofs, yofs, mykX, mykY, Bairitu1, AX, AY, CP1.X, CP1.Y)
                        CalTool.funCal_cvt(P2.X, P2.Y, xofs, yofs, mykX, mykY, Bairitu1, AX, AY, CP2.X, CP2.Y)
                        If frmMain.GetIkeihoukou = 0 Then
                            PrintLine(FNum2, "L " & Format(CP1.Y, "0") & cPen & _
                                        Format(CP1.X, "0") & cPen & _
                                        Format(CP2.Y, "0") & cPen & _
                                        Format(CP2.X, "0") & cPen & _
                                        Format(PenC, "0") & cPen & "1")
                        Else
                            PrintLine(FNum2, "L " & Format(CP1.X, "0") & cPen & _
                                        Format(CP1.Y, "0") & cPen & _
                                        Format(CP2.X, "0") & cPen & _
                                        Format(CP2.Y, "0") & cPen & _
                                        Format(PenC, "0") & cPen & "1")
                        End If

                        ' Edge five, XH(1) to YH(1), is shared with the other pattern in the same
                        ' direction.
                        P1 = Men(i).XH(1)
                        P2 = Men(i).YH(1)
                        CalTool.funCal_cvt(P1.X, P1.Y, xofs, yofs, mykX, mykY, Bairitu1, AX, AY, CP1.X, CP1.Y)
                        CalTool.funCal_cvt(P2.X, P2.Y, xofs, yofs, mykX, mykY, Bairitu1, AX, AY, CP2.X, CP2.Y)
                        If frmMain.GetIkeihoukou = 0 Then
                            PrintLine(FNum2, "L " & Format(CP1.Y, "0") & cPen & _
                                        Format(CP1.X, "0") & cPen & _
                                        Format(CP2.Y, "0") & cPen & _
                                        Format(CP2.X, "0") & cPen & _
                                        Format(PenC, "0") & cPen & "1")
                        Else
                            PrintLine(FNum2, "L " & Format(CP1.X, "0") & cPen & _
                                        Format(CP1.Y, "0") & cPen & _
                                        Format(CP2.X, "0") & cPen & _
                                        Format(CP2.Y, "0") & cPen & _
                                        Format(PenC, "0") & cPen & "1")
                        End If

                        ' Edge six, YH(1) back to YH(0), closes the outline. The other pattern
                        ' draws this pair as a link instead.
                        P1 = Men(i).YH(1)
                        P2 = Men(i).YH(0)
                        CalTool.funCal_cvt(P1.X, P1.Y, xofs, yofs, mykX, mykY, Bairitu1, AX, AY, CP1.X, CP1.Y)
                        CalTool.funCal_cvt(P2.X, P2.Y, xofs, yofs, mykX, mykY, Bairitu1, AX, AY, CP2.X, CP2.Y)
                        If frmMain.GetIkeihoukou = 0 Then
                            PrintLine(FNum2, "L " & Format(CP1.Y, "0") & cPen & _
                                        Format(CP1.X, "0") & cPen & _
                                        Format(CP2.Y, "0") & cPen & _
                                        Format(CP2.X, "0") & cPen & _
                                        Format(PenC, "0") & cPen & "1")
                        Else
                            PrintLine(FNum2, "L " & Format(CP1.X, "0") & cPen & _
                                        Format(CP1.Y, "0") & cPen & _
                                        Format(CP2.X, "0") & cPen & _
                                        Format(CP2.Y, "0") & cPen & _
                                        Format(PenC, "0") & cPen & "1")
                        End If

                        ' First link, YH(0) to XH(2).
                        P1 = Men(i).YH(0)
                        P2 = Men(i).XH(2)
                        CalTool.funCal_cvt(P1.X, P1.Y, xofs, yofs, mykX, mykY, Bairitu1, AX, AY, CP1.X, CP1.Y)
                        CalTool.funCal_cvt(P2.X, P2.Y, xofs, yofs, mykX, mykY, Bairitu1, AX, AY, CP2.X, CP2.Y)
                        If frmMain.GetIkeihoukou = 0 Then
                            PrintLine(FNum2, "L " & Format(CP1.Y, "0") & cPen & _
                                        Format(CP1.X, "0") & cPen & _
                                        Format(CP2.Y, "0") & cPen & _
                                        Format(CP2.X, "0") & cPen & _
                                        Format(PenC, "0") & cPen & "1")
                        Else
                            PrintLine(FNum2, "L " & Format(CP1.X, "0") & cPen & _
                                        Format(CP1.Y, "0") & cPen & _
                                        Format(CP2.X, "0") & cPen & _
                                        Format(CP2.Y, "0") & cPen & _
                                        Format(PenC, "0") & cPen & "1")
                        End If

                        ' Second link, YH(2) to YH(1).
                        P1 = Men(i).YH(2)
                        P2 = Men(i).YH(1)
                        CalTool.funCal_cvt(P1.X, P1.Y, xofs, yofs, mykX, mykY, Bairitu1, AX, AY, CP1.X, CP1.Y)
                        CalTool.funCal_cvt(P2.X, P2.Y, xofs, yofs, mykX, mykY, Bairitu1, AX, AY, CP2.X, CP2.Y)
                        If frmMain.GetIkeihoukou = 0 Then
                            PrintLine(FNum2, "L " & Format(CP1.Y, "0") & cPen & _
                                        Format(CP1.X, "0") & cPen & _
                                        Format(CP2.Y, "0") & cPen & _
                                        Format(CP2.X, "0") & cPen & _
                                        Format(PenC, "0") & cPen & "1")
                        Else
                            PrintLine(FNum2, "L " & Format(CP1.X, "0") & cPen & _
                                        Format(CP1.Y, "0") & cPen & _
                                        Format(CP2.X, "0") & cPen & _
                                        Format(CP2.Y, "0") & cPen & _
                                        Format(PenC, "0") & cPen & "1")
                        End If

                        ' Third link, XH(0) to XH(1), the last of the nine records. The other
                        ' pattern draws this pair as an outline edge.
                        P1 = Men(i).XH(0)
                        P2 = Men(i).XH(1)
                        CalTool.funCal_cvt(P1.X, P1.Y, xofs, yofs, mykX, mykY, Bairitu1, AX, AY, CP1.X, CP1.Y)
                        CalTool.funCal_cvt(P2.X, P2.Y, xofs, yofs, mykX, mykY, Bairitu1, AX, AY, CP2.X, CP2.Y)
                        If frmMain.GetIkeihoukou = 0 Then
                            PrintLine(FNum2, "L " & Format(CP1.Y, "0") & cPen & _
                                        Format(CP1.X, "0") & cPen & _
                                        Format(CP2.Y, "0") & cPen & _
                                        Format(CP2.X, "0") & cPen & _
                                        Format(PenC, "0") & cPen & "1")
                        Else
                            PrintLine(FNum2, "L " & Format(CP1.X, "0") & cPen & _
                                        Format(CP1.Y, "0") & cPen & _
                                        Format(CP2.X, "0") & cPen & _
                                        Format(CP2.Y, "0") & cPen & _
                                        Format(PenC, "0") & cPen & "1")
                        End If

                    End If

                ElseIf Men(i).N = 4 Then

                    ' Both branches draw the same twelve edges of a four-point hatched face: the
                    ' eight-edge outline YH0-XH0-XH1-YH1-YH3-XH3-XH2-YH2-YH0 and the inner links
                    ' YH0-YH1, XH1-XH3, YH2-YH3 and XH0-XH2. With KType = 2, four of these edges
                    ' can be split at a cut line and some are drawn in pen 2. This test reads
                    ' KType, while the boundary lines further down test frmMain.GetKtype().
                    If KType <> 2 Then

                        ' Outline edge one of eight, YH(0) to XH(0). With KType not 2 nothing is
                        ' split, and every record in this branch uses PenC, which is 0 here.
                        P1 = Men(i).YH(0)
                        P2 = Men(i).XH(0)
                        CalTool.funCal_cvt(P1.X, P1.Y, xofs, yofs, mykX, mykY, Bairitu1, AX, AY, CP1.X, CP1.Y)
                        CalTool.funCal_cvt(P2.X, P2.Y, xofs, yofs, mykX, mykY, Bairitu1, AX, AY, CP2.X, CP2.Y)
                        If frmMain.GetIkeihoukou = 0 Then
                            PrintLine(FNum2, "L " & Format(CP1.Y, "0") & cPen & _
                                        Format(CP1.X, "0") & cPen & _
                                        Format(CP2.Y, "0") & cPen & _
                                        Format(CP2.X, "0") & cPen & _
                                        Format(PenC, "0") & cPen & "1")
                        Else
                            PrintLine(FNum2, "L " & Format(CP1.X, "0") & cPen & _
                                        Format(CP1.Y, "0") & cPen & _
                                        Format(CP2.X, "0") & cPen & _
                                        Format(CP2.Y, "0") & cPen & _
                                        Format(PenC, "0") & cPen & "1")
                        End If

                        ' Edge two, XH(0) to XH(1).
                        P1 = Men(i).XH(0)
                        P2 = Men(i).XH(1)
                        CalTool.funCal_cvt(P1.X, P1.Y, xofs, yofs, mykX, mykY, Bairitu1, AX, AY, CP1.X, CP1.Y)
                        CalTool.funCal_cvt(P2.X, P2.Y, xofs, yofs, mykX, mykY, Bairitu1, AX, AY, CP2.X, CP2.Y)
                        If frmMain.GetIkeihoukou = 0 Then
                            PrintLine(FNum2, "L " & Format(CP1.Y, "0") & cPen & _
                                        Format(CP1.X, "0") & cPen & _
                                        Format(CP2.Y, "0") & cPen & _
                                        Format(CP2.X, "0") & cPen & _
                                        Format(PenC, "0") & cPen & "1")
                        Else
                            PrintLine(FNum2, "L " & Format(CP1.X, "0") & cPen & _
                                        Format(CP1.Y, "0") & cPen & _
                                        Format(CP2.X, "0") & cPen & _
                                        Format(CP2.Y, "0") & cPen & _
                                        Format(PenC, "0") & cPen & "1")
                        End If

                        ' Edge three, XH(1) to YH(1).
                        P1 = Men(i).XH(1)
                        P2 = Men(i).YH(1)
                        CalTool.funCal_cvt(P1.X, P1.Y, xofs, yofs, mykX, mykY, Bairitu1, AX, AY, CP1.X, CP1.Y)
                        CalTool.funCal_cvt(P2.X, P2.Y, xofs, yofs, mykX, mykY, Bairitu1, AX, AY, CP2.X, CP2.Y)
                        If frmMain.GetIkeihoukou = 0 Then
                            PrintLine(FNum2, "L " & Format(CP1.Y, "0") & cPen & _
                                        Format(CP1.X, "0") & cPen & _
                                        Format(CP2.Y, "0") & cPen & _
                                        Format(CP2.X, "0") & cPen & _
                                        Format(PenC, "0") & cPen & "1")
                        Else
                            PrintLine(FNum2, "L " & Format(CP1.X, "0") & cPen & _
                                        Format(CP1.Y, "0") & cPen & _
                                        Format(CP2.X, "0") & cPen & _
                                        Format(CP2.Y, "0") & cPen & _
                                        Format(PenC, "0") & cPen & "1")
                        End If

                        ' Edge four, YH(1) to YH(3), jumping to index 3 as the plain four-point
                        ' outline does. The KType 2 branch may cut this edge in two.
                        P1 = Men(i).YH(1)
                        P2 = Men(i).YH(3)
                        CalTool.funCal_cvt(P1.X, P1.Y, xofs, yofs, mykX, mykY, Bairitu1, AX, AY, CP1.X, CP1.Y)
                        CalTool.funCal_cvt(P2.X, P2.Y, xofs, yofs, mykX, mykY, Bairitu1, AX, AY, CP2.X, CP2.Y)
                        If frmMain.GetIkeihoukou = 0 Then
                            PrintLine(FNum2, "L " & Format(CP1.Y, "0") & cPen & _
                                        Format(CP1.X, "0") & cPen & _
                                        Format(CP2.Y, "0") & cPen & _
                                        Format(CP2.X, "0") & cPen & _
                                        Format(PenC, "0") & cPen & "1")
                        Else
                            PrintLine(FNum2, "L " & Format(CP1.X, "0") & cPen & _
                                        Format(CP1.Y, "0") & cPen & _
                                        Format(CP2.X, "0") & cPen & _
                                        Format(CP2.Y, "0") & cPen & _
                                        Format(PenC, "0") & cPen & "1")
                        End If

                        ' Edge five, YH(3) to XH(3). In the KType 2 branch this edge can be
                        ' written in pen 2.
                        P1 = Men(i).YH(3)
                        P2 = Men(i).XH(3)
                        CalTool.funCal_cvt(P1.X, P1.Y, xofs, yofs, mykX, mykY, Bairitu1, AX, AY, CP1.X, CP1.Y)
                        CalTool.funCal_cvt(P2.X, P2.Y, xofs, yofs, mykX, mykY, Bairitu1, AX, AY, CP2.X, CP2.Y)
                        If frmMain.GetIkeihoukou = 0 Then
                            PrintLine(FNum2, "L " & Format(CP1.Y, "0") & cPen & _
                                        Format(CP1.X, "0") & cPen & _
                                        Format(CP2.Y, "0") & cPen & _
                                        Format(CP2.X, "0") & cPen & _
                                        Format(PenC, "0") & cPen & "1")
                        Else
                            PrintLine(FNum2, "L " & Format(CP1.X, "0") & cPen & _
                                        Format(CP1.Y, "0") & cPen & _
                                        Format(CP2.X, "0") & cPen & _
                                        Format(CP2.Y, "0") & cPen & _
                                        Format(PenC, "0") & cPen & "1")
                        End If

                        ' Edge six, XH(3) to XH(2), another edge that the KType 2 branch can write
                        ' in pen 2.
                        P1 = Men(i).XH(3)
                        P2 = Men(i).XH(2)
                        CalTool.funCal_cvt(P1.X, P1.Y, xofs, yofs, mykX, mykY, Bairitu1, AX, AY, CP1.X, CP1.Y)
                        CalTool.funCal_cvt(P2.X, P2.Y, xofs, yofs, mykX, mykY, Bairitu1, AX, AY, CP2.X, CP2.Y)
                        If frmMain.GetIkeihoukou = 0 Then
                            PrintLine(FNum2, "L " & Format(CP1.Y, "0") & cPen & _
                                        Format(CP1.X, "0") & cPen & _
                                        Format(CP2.Y, "0") & cPen & _
                                        Format(CP2.X, "0") & cPen & _
                                        Format(PenC, "0") & cPen & "1")
                        Else
                            PrintLine(FNum2, "L " & Format(CP1.X, "0") & cPen & _
                                        Format(CP1.Y, "0") & cPen & _
                                        Format(CP2.X, "0") & cPen & _
                                        Format(CP2.Y, "0") & cPen & _
                                        Format(PenC, "0") & cPen & "1")
                        End If

                        ' Edge seven, XH(2) to YH(2), the last of the three outline edges that the
                        ' KType 2 branch can put in pen 2 together.
                        P1 = Men(i).XH(2)
                        P2 = Men(i).YH(2)
                        CalTool.funCal_cvt(P1.X, P1.Y, xofs, yofs, mykX, mykY, Bairitu1, AX, AY, CP1.X, CP1.Y)
                        CalTool.funCal_cvt(P2.X, P2.Y, xofs, yofs, mykX, mykY, Bairitu1, AX, AY, CP2.X, CP2.Y)
                        If frmMain.GetIkeihoukou = 0 Then
                            PrintLine(FNum2, "L " & Format(CP1.Y, "0") & cPen & _
                                        Format(CP1.X, "0") & cPen & _
                                        Format(CP2.Y, "0") & cPen & _
                                        Format(CP2.X, "0") & cPen & _
                                        Format(PenC, "0") & cPen & "1")
                        Else
                            PrintLine(FNum2, "L " & Format(CP1.X, "0") & cPen & _
                                        Format(CP1.Y, "0") & cPen & _
                                        Format(CP2.X, "0") & cPen & _
                                        Format(CP2.Y, "0") & cPen & _
                                        Format(PenC, "0") & cPen & "1")
                        End If

                        ' Edge eight, YH(2) back to YH(0), closes the outline. In the KType 2
                        ' branch this edge has its own cut test, based on KihonP3 and P(2).
                        P1 = Men(i).YH(2)
                        P2 = Men(i).YH(0)
                        CalTool.funCal_cvt(P1.X, P1.Y, xofs, yofs, mykX, mykY, Bairitu1, AX, AY, CP1.X, CP1.Y)
                        CalTool.funCal_cvt(P2.X, P2.Y, xofs, yofs, mykX, mykY, Bairitu1, AX, AY, CP2.X, CP2.Y)
                        If frmMain.GetIkeihoukou = 0 Then
                            PrintLine(FNum2, "L " & Format(CP1.Y, "0") & cPen & _
                                        Format(CP1.X, "0") & cPen & _
                                        Format(CP2.Y, "0") & cPen & _
                                        Format(CP2.X, "0") & cPen & _
                                        Format(PenC, "0") & cPen & "1")
                        Else
                            PrintLine(FNum2, "L " & Format(CP1.X, "0") & cPen & _
                                        Format(CP1.Y, "0") & cPen & _
                                        Format(CP2.X, "0") & cPen & _
                                        Format(CP2.Y, "0") & cPen & _
                                        Format(PenC, "0") & cPen & "1")
                        End If

                        ' First link, YH(0) to YH(1). Neither branch ever splits this link or
                        ' writes it in pen 2.
                        P1 = Men(i).YH(0)
                        P2 = Men(i).YH(1)
                        CalTool.funCal_cvt(P1.X, P1.Y, xofs, yofs, mykX, mykY, Bairitu1, AX, AY, CP1.X, CP1.Y)
                        CalTool.funCal_cvt(P2.X, P2.Y, xofs, yofs, mykX, mykY, Bairitu1, AX, AY, CP2.X, CP2.Y)
                        If frmMain.GetIkeihoukou = 0 Then
                            PrintLine(FNum2, "L " & Format(CP1.Y, "0") & cPen & _
                                        Format(CP1.X, "0") & cPen & _
                                        Format(CP2.Y, "0") & cPen & _
                                        Format(CP2.X, "0") & cPen & _
                                        Format(PenC, "0") & cPen & "1")
                        Else
                            PrintLine(FNum2, "L " & Format(CP1.X, "0") & cPen & _
                                        Format(CP1.Y, "0") & cPen & _
                                        Format(CP2.X, "0") & cPen & _
                                        Format(CP2.Y, "0") & cPen & _
                                        Format(PenC, "0") & cPen & "1")
                        End If

                        ' Second link, XH(1) to XH(3), which the KType 2 branch may split.
                        P1 = Men(i).XH(1)
                        P2 = Men(i).XH(3)
                        CalTool.funCal_cvt(P1.X, P1.Y, xofs, yofs, mykX, mykY, Bairitu1, AX, AY, CP1.X, CP1.Y)
                        CalTool.funCal_cvt(P2.X, P2.Y, xofs, yofs, mykX, mykY, Bairitu1, AX, AY, CP2.X, CP2.Y)
                        If frmMain.GetIkeihoukou = 0 Then
                            PrintLine(FNum2, "L " & Format(CP1.Y, "0") & cPen & _
                                        Format(CP1.X, "0") & cPen & _
                                        Format(CP2.Y, "0") & cPen & _
                                        Format(CP2.X, "0") & cPen & _
                                        Format(PenC, "0") & cPen & "1")
                        Else
                            PrintLine(FNum2, "L " & Format(CP1.X, "0") & cPen & _
                                        Format(CP1.Y, "0") & cPen & _
                                        Format(CP2.X, "0") & cPen & _
                                        Format(CP2.Y, "0") & cPen & _
                                        Format(PenC, "0") & cPen & "1")
                        End If

                        ' Third link, YH(2) to YH(3), which the KType 2 branch can write whole in
                        ' pen 2.
                        P1 = Men(i).YH(2)
                        P2 = Men(i).YH(3)
                        CalTool.funCal_cvt(P1.X, P1.Y, xofs, yofs, mykX, mykY, Bairitu1, AX, AY, CP1.X, CP1.Y)
                        CalTool.funCal_cvt(P2.X, P2.Y, xofs, yofs, mykX, mykY, Bairitu1, AX, AY, CP2.X, CP2.Y)
                        If frmMain.GetIkeihoukou = 0 Then
                            PrintLine(FNum2, "L " & Format(CP1.Y, "0") & cPen & _
                                        Format(CP1.X, "0") & cPen & _
                                        Format(CP2.Y, "0") & cPen & _
                                        Format(CP2.X, "0") & cPen & _
                                        Format(PenC, "0") & cPen & "1")
                        Else
                            PrintLine(FNum2, "L " & Format(CP1.X, "0") & cPen & _
                                        Format(CP1.Y, "0") & cPen & _
                                        Format(CP2.X, "0") & cPen & _
                                        Format(CP2.Y, "0") & cPen & _
                                        Format(PenC, "0") & cPen & "1")
                        End If

                        ' Fourth link, XH(0) to XH(2), the twelfth and last record for this face.
                        ' The KType 2 branch may split it.
                        P1 = Men(i).XH(0)
                        P2 = Men(i).XH(2)
                        CalTool.funCal_cvt(P1.X, P1.Y, xofs, yofs, mykX, mykY, Bairitu1, AX, AY, CP1.X, CP1.Y)
                        CalTool.funCal_cvt(P2.X, P2.Y, xofs, yofs, mykX, mykY, Bairitu1, AX, AY, CP2.X, CP2.Y)
                        If frmMain.GetIkeihoukou = 0 Then
                            PrintLine(FNum2, "L " & Format(CP1.Y, "0") & cPen & _
                                        Format(CP1.X, "0") & cPen & _
                                        Format(CP2.Y, "0") & cPen & _
                                        Format(CP2.X, "0") & cPen & _
                                        Format(PenC, "0") & cPen & "1")
                        Else
                            PrintLine(FNum2, "L " & Format(CP1.X, "0") & cPen & _
                                        Format(CP1.Y, "0") & cPen & _
                                        Format(CP2.X, "0") & cPen & _
                                        Format(CP2.Y, "0") & cPen & _
                                        Format(PenC, "0") & cPen & "1")
                        End If

                    Else

                        ' When neither cut test holds, this branch writes the same twelve records,
                        ' in the same order and direction, as the branch above, all in pen 0. Each
                        ' split adds one record: 12 with no split, 15 with only the KihonP4 test,
                        ' 13 with only the KihonP3 test, and 16 when both hold.
                        P1 = Men(i).YH(0)
                        P2 = Men(i).XH(0)
                        CalTool.funCal_cvt(P1.X, P1.Y, xofs, yofs, mykX, mykY, Bairitu1, AX, AY, CP1.X, CP1.Y)
                        CalTool.funCal_cvt(P2.X, P2.Y, xofs, yofs, mykX, mykY, Bairitu1, AX, AY, CP2.X, CP2.Y)
                        If frmMain.GetIkeihoukou = 0 Then
                            PrintLine(FNum2, "L " & Format(CP1.Y, "0") & cPen & _
                                        Format(CP1.X, "0") & cPen & _
                                        Format(CP2.Y, "0") & cPen & _
                                        Format(CP2.X, "0") & cPen & _
                                        Format(PenC, "0") & cPen & "1")
                        Else
                            PrintLine(FNum2, "L " & Format(CP1.X, "0") & cPen & _
                                        Format(CP1.Y, "0") & cPen & _
                                        Format(CP2.X, "0") & cPen & _
                                        Format(CP2.Y, "0") & cPen & _
                                        Format(PenC, "0") & cPen & "1")
                        End If

                        ' Edge two, XH(0) to XH(1), always in pen 0.
                        P1 = Men(i).XH(0)
                        P2 = Men(i).XH(1)
                        CalTool.funCal_cvt(P1.X, P1.Y, xofs, yofs, mykX, mykY, Bairitu1, AX, AY, CP1.X, CP1.Y)
                        CalTool.funCal_cvt(P2.X, P2.Y, xofs, yofs, mykX, mykY, Bairitu1, AX, AY, CP2.X, CP2.Y)
                        If frmMain.GetIkeihoukou = 0 Then
                            PrintLine(FNum2, "L " & Format(CP1.Y, "0") & cPen & _
                                        Format(CP1.X, "0") & cPen & _
                                        Format(CP2.Y, "0") & cPen & _
                                        Format(CP2.X, "0") & cPen & _
                                        Format(PenC, "0") & cPen & "1")
                        Else
                            PrintLine(FNum2, "L " & Format(CP1.X, "0") & cPen & _
                                        Format(CP1.Y, "0") & cPen & _
                                        Format(CP2.X, "0") & cPen & _
                                        Format(CP2.Y, "0") & cPen & _
                                        Format(PenC, "0") & cPen & "1")
                        End If

                        ' Edge three, XH(1) to YH(1), always in pen 0. None of the first three
                        ' edges reads the cut.
                        P1 = Men(i).XH(1)
                        P2 = Men(i).YH(1)
                        CalTool.funCal_cvt(P1.X, P1.Y, xofs, yofs, mykX, mykY, Bairitu1, AX, AY, CP1.X, CP1.Y)
                        CalTool.funCal_cvt(P2.X, P2.Y, xofs, yofs, mykX, mykY, Bairitu1, AX, AY, CP2.X, CP2.Y)
                        If frmMain.GetIkeihoukou = 0 Then
                            PrintLine(FNum2, "L " & Format(CP1.Y, "0") & cPen & _
                                        Format(CP1.X, "0") & cPen & _
                                        Format(CP2.Y, "0") & cPen & _
                                        Format(CP2.X, "0") & cPen & _
                                        Format(PenC, "0") & cPen & "1")
                        Else
                            PrintLine(FNum2, "L " & Format(CP1.X, "0") & cPen & _
                                        Format(CP1.Y, "0") & cPen & _
                                        Format(CP2.X, "0") & cPen & _
                                        Format(CP2.Y, "0") & cPen & _
                                        Format(PenC, "0") & cPen & "1")
                        End If

                        ' Inside this loop Men(i).Type is always 1, so only the Y test decides.
                        ' The cut line is KihonP4.Y - Keisya.HMae - Keisya.HAtu. When it lies
                        ' below P(3).Y, the YH(1)→YH(3) edge is split there. The part up to the
                        ' cut is drawn in pen 0 and the rest in pen 2. For example, with KihonP4.Y
                        ' 10, HMae 1.5 and HAtu 0.5 the cut is at 8, and a face with P(3).Y = 9 is
                        ' split. The split point keeps the X of the start point, so the first part
                        ' is vertical.
                        If Men(i).Type = 1 And KihonP4.Y - Keisya.HMae - Keisya.HAtu < Men(i).P(3).Y Then
                            ' First part of the split edge, from YH(1) to the cut point, written
                            ' while PenC is still 0.
                            P1 = Men(i).YH(1)
                            P2.X = Men(i).YH(1).X
                            ' The test above reads P(3).Y, not YH(1).Y or YH(3).Y. Whether this
                            ' edge is split depends on the plain corner point, while the split
                            ' itself is placed on the YH edge.
                            P2.Y = KihonP4.Y - Keisya.HMae - Keisya.HAtu
                            CalTool.funCal_cvt(P1.X, P1.Y, xofs, yofs, mykX, mykY, Bairitu1, AX, AY, CP1.X, CP1.Y)
                            CalTool.funCal_cvt(P2.X, P2.Y, xofs, yofs, mykX, mykY, Bairitu1, AX, AY, CP2.X, CP2.Y)
                            If frmMain.GetIkeihoukou = 0 Then
                                PrintLine(FNum2, "L " & Format(CP1.Y, "0") & cPen & _
                                            Format(CP1.X, "0") & cPen & _
                                            Format(CP2.Y, "0") & cPen & _
                                            Format(CP2.X, "0") & cPen & _
                                            Format(PenC, "0") & cPen & "1")
                            Else
                                ' This is the X-first layout for the same first part. The pen
                                ' field is still 0, because PenC is raised only for the second
                                ' part.
                                PrintLine(FNum2, "L " & Format(CP1.X, "0") & cPen & _
                                            Format(CP1.Y, "0") & cPen & _
                                            Format(CP2.X, "0") & cPen & _
                                            Format(CP2.Y, "0") & cPen & _
                                            Format(PenC, "0") & cPen & "1")
                            End If

                            ' The second part starts at the same cut point where the first part
                            ' ended and runs to YH(3), so the two records meet exactly at the cut.
                            P1.X = Men(i).YH(1).X
                            P1.Y = KihonP4.Y - Keisya.HMae - Keisya.HAtu
                            P2 = Men(i).YH(3)
                            CalTool.funCal_cvt(P1.X, P1.Y, xofs, yofs, mykX, mykY, Bairitu1, AX, AY, CP1.X, CP1.Y)
                            CalTool.funCal_cvt(P2.X, P2.Y, xofs, yofs, mykX, mykY, Bairitu1, AX, AY, CP2.X, CP2.Y)
                            ' PenC is shared by every later record, so it is set to 2 only for
                            ' this one record and reset to 0 right after it. Leaving it at 2 would
                            ' switch every following line to pen 2.
                            PenC = 2
                            If frmMain.GetIkeihoukou = 0 Then
                                PrintLine(FNum2, "L " & Format(CP1.Y, "0") & cPen & _
                                            Format(CP1.X, "0") & cPen & _
                                            Format(CP2.Y, "0") & cPen & _
                                            Format(CP2.X, "0") & cPen & _
                                            Format(PenC, "0") & cPen & "1")
                            Else
                                PrintLine(FNum2, "L " & Format(CP1.X, "0") & cPen & _
                                            Format(CP1.Y, "0") & cPen & _
                                            Format(CP2.X, "0") & cPen & _
                                            Format(CP2.Y, "0") & cPen & _
                                            Format(PenC, "0") & cPen & "1")
                            End If
                            PenC = 0
                        Else
                            ' With no split, the edge is written whole, YH(1) to YH(3), in pen 0,
                            ' exactly as in the KType <> 2 branch.
                            P1 = Men(i).YH(1)
                            P2 = Men(i).YH(3)
                            CalTool.funCal_cvt(P1.X, P1.Y, xofs, yofs, mykX, mykY, Bairitu1, AX, AY, CP1.X, CP1.Y)
                            CalTool.funCal_cvt(P2.X, P2.Y, xofs, yofs, mykX, mykY, Bairitu1, AX, AY, CP2.X, CP2.Y)
                            If frmMain.GetIkeihoukou = 0 Then
                                PrintLine(FNum2, "L " & Format(CP1.Y, "0") & cPen & _
                                            Format(CP1.X, "0") & cPen & _
                                            Format(CP2.Y, "0") & cPen & _
                                            Format(CP2.X, "0") & cPen & _
                                            Format(PenC, "0") & cPen & "1")
                            Else
                                PrintLine(FNum2, "L " & Format(CP1.X, "0") & cPen & _
                                            Format(CP1.Y, "0") & cPen & _
                                            Format(CP2.X, "0") & cPen & _
                                            Format(CP2.Y, "0") & cPen & _
                                            Format(PenC, "0") & cPen & "1")
                            End If
                        End If

                        ' This repeats the cut test only to raise the pen for the next three
                        ' edges: YH(3)-XH(3), XH(3)-XH(2) and XH(2)-YH(2). Those edges are written
                        ' whole; when the test fails they stay in pen 0.
                        If Men(i).Type = 1 And KihonP4.Y - Keisya.HMae - Keisya.HAtu < Men(i).P(3).Y Then
                            PenC = 2
                        End If

                        ' Edge five, YH(3) to XH(3), is the first of the three whole edges that
                        ' take the pen set just above.
                        P1 = Men(i).YH(3)
                        P2 = Men(i).XH(3)
                        CalTool.funCal_cvt(P1.X, P1.Y, xofs, yofs, mykX, mykY, Bairitu1, AX, AY, CP1.X, CP1.Y)
                        CalTool.funCal_cvt(P2.X, P2.Y, xofs, yofs, mykX, mykY, Bairitu1, AX, AY, CP2.X, CP2.Y)
                        If frmMain.GetIkeihoukou = 0 Then
                            PrintLine(FNum2, "L " & Format(CP1.Y, "0") & cPen & _
                                        Format(CP1.X, "0") & cPen & _
                                        Format(CP2.Y, "0") & cPen & _
                                        Format(CP2.X, "0") & cPen & _
                                        Format(PenC, "0") & cPen & "1")
                        Else
                            PrintLine(FNum2, "L " & Format(CP1.X, "0") & cPen & _
                                        Format(CP1.Y, "0") & cPen & _
                                        Format(CP2.X, "0") & cPen & _
                                        Format(CP2.Y, "0") & cPen & _
                                        Format(PenC, "0") & cPen & "1")
                        End If

                        ' Edge six, XH(3) to XH(2), uses the same pen as the edge before.
                        P1 = Men(i).XH(3)
                        P2 = Men(i).XH(2)
                        CalTool.funCal_cvt(P1.X, P1.Y, xofs, yofs, mykX, mykY, Bairitu1, AX, AY, CP1.X, CP1.Y)
                        CalTool.funCal_cvt(P2.X, P2.Y, xofs, yofs, mykX, mykY, Bairitu1, AX, AY, CP2.X, CP2.Y)
                        If frmMain.GetIkeihoukou = 0 Then
                            PrintLine(FNum2, "L " & Format(CP1.Y, "0") & cPen & _
                                        Format(CP1.X, "0") & cPen & _
                                        Format(CP2.Y, "0") & cPen & _
                                        Format(CP2.X, "0") & cPen & _
                                        Format(PenC, "0") & cPen & "1")
                        Else
                            PrintLine(FNum2, "L " & Format(CP1.X, "0") & cPen & _
                                        Format(CP1.Y, "0") & cPen & _
                                        Format(CP2.X, "0") & cPen & _
                                        Format(CP2.Y, "0") & cPen & _
                                        Format(PenC, "0") & cPen & "1")
                        End If

                        ' Edge seven, XH(2) to YH(2), is the last edge of the pen 2 run.
                        P1 = Men(i).XH(2)
                        P2 = Men(i).YH(2)
                        CalTool.funCal_cvt(P1.X, P1.Y, xofs, yofs, mykX, mykY, Bairitu1, AX, AY, CP1.X, CP1.Y)
                        CalTool.funCal_cvt(P2.X, P2.Y, xofs, yofs, mykX, mykY, Bairitu1, AX, AY, CP2.X, CP2.Y)
                        If frmMain.GetIkeihoukou = 0 Then
                            PrintLine(FNum2, "L " & Format(CP1.Y, "0") & cPen & _
                                        Format(CP1.X, "0") & cPen & _
                                        Format(CP2.Y, "0") & cPen & _
                                        Format(CP2.X, "0") & cPen & _
                                        Format(PenC, "0") & cPen & "1")
                        Else
                            PrintLine(FNum2, "L " & Format(CP1.X, "0") & cPen & _
                                        Format(CP1.Y, "0") & cPen & _
                                        Format(CP2.X, "0") & cPen & _
                                        Format(CP2.Y, "0") & cPen & _
                                        Format(PenC, "0") & cPen & "1")
                        End If
                        ' This reset ends the three-edge run. Without it, the first part of the
                        ' YH(0) edge below and the YH(0)-YH(1) link would also come out in pen 2.
                        PenC = 0

                        ' This split tests KihonP3.Y against P(2).Y, not KihonP4.Y against P(3).Y.
                        ' The YH(0)→YH(2) edge can therefore split while the other edges stay
                        ' whole, and the other way round. Here the edge runs from YH(0) toward
                        ' YH(2), the reverse of the else branch, so the pen 2 part is the one
                        ' nearest YH(2).
                        If Men(i).Type = 1 And KihonP3.Y - Keisya.HMae - Keisya.HAtu < Men(i).P(2).Y Then
                            ' First part, from YH(0) to the KihonP3 cut point, in pen 0.
                            P1 = Men(i).YH(0)
                            P2.X = Men(i).YH(0).X
                            ' For example, KihonP3.Y 12, HMae 1.5 and HAtu 0.5 put this cut at 10,
                            ' and the edge splits when P(2).Y is above 10.
                            P2.Y = KihonP3.Y - Keisya.HMae - Keisya.HAtu
                            CalTool.funCal_cvt(P1.X, P1.Y, xofs, yofs, mykX, mykY, Bairitu1, AX, AY, CP1.X, CP1.Y)
                            CalTool.funCal_cvt(P2.X, P2.Y, xofs, yofs, mykX, mykY, Bairitu1, AX, AY, CP2.X, CP2.Y)
                            If frmMain.GetIkeihoukou = 0 Then
                                PrintLine(FNum2, "L " & Format(CP1.Y, "0") & cPen & _
                                            Format(CP1.X, "0") & cPen & _
                                            Format(CP2.Y, "0") & cPen & _
                                            Format(CP2.X, "0") & cPen & _
                                            Format(PenC, "0") & cPen & "1")
                            Else
                                PrintLine(FNum2, "L " & Format(CP1.X, "0") & cPen & _
                                            Format(CP1.Y, "0") & cPen & _
                                            Format(CP2.X, "0") & cPen & _
                                            Format(CP2.Y, "0") & cPen & _
                                            Format(PenC, "0") & cPen & "1")
                            End If

                            ' The pen is raised before the second part's points are set. Only the
                            ' PrintLine reads PenC, so this order works as long as the raise comes
                            ' before the record.
                            PenC = 2
                            P1.X = Men(i).YH(0).X
                            P1.Y = KihonP3.Y - Keisya.HMae - Keisya.HAtu
                            P2 = Men(i).YH(2)
                            CalTool.funCal_cvt(P1.X, P1.Y, xofs, yofs, mykX, mykY, Bairitu1, AX, AY, CP1.X, CP1.Y)
                            CalTool.funCal_cvt(P2.X, P2.Y, xofs, yofs, mykX, mykY, Bairitu1, AX, AY, CP2.X, CP2.Y)
                            If frmMain.GetIkeihoukou = 0 Then
                                PrintLine(FNum2, "L " & Format(CP1.Y, "0") & cPen & _
                                            Format(CP1.X, "0") & cPen & _
                                            Format(CP2.Y, "0") & cPen & _
                                            Format(CP2.X, "0") & cPen & _
                                            Format(PenC, "0") & cPen & "1")
                            Else
                                PrintLine(FNum2, "L " & Format(CP1.X, "0") & cPen & _
                                            Format(CP1.Y, "0") & cPen & _
                                            Format(CP2.X, "0") & cPen & _
                                            Format(CP2.Y, "0") & cPen & _
                                            Format(PenC, "0") & cPen & "1")
                            End If
                            ' This reset keeps the YH(0)-YH(1) link that follows this If in pen 0.
                            PenC = 0
                        Else
                            ' With no split, the edge is written from YH(2) to YH(0), the same
                            ' direction as the KType <> 2 branch, so unsplit output matches that
                            ' branch.
                            P1 = Men(i).YH(2)
                            P2 = Men(i).YH(0)
                            CalTool.funCal_cvt(P1.X, P1.Y, xofs, yofs, mykX, mykY, Bairitu1, AX, AY, CP1.X, CP1.Y)
                            CalTool.funCal_cvt(P2.X, P2.Y, xofs, yofs, mykX, mykY, Bairitu1, AX, AY, CP2.X, CP2.Y)
                            If frmMain.GetIkeihoukou = 0 Then
                                PrintLine(FNum2, "L " & Format(CP1.Y, "0") & cPen & _
                                            Format(CP1.X, "0") & cPen & _
                                            Format(CP2.Y, "0") & cPen & _
                                            Format(CP2.X, "0") & cPen & _
                                            Format(PenC, "0") & cPen & "1")
                            Else
                                PrintLine(FNum2, "L " & Format(CP1.X, "0") & cPen & _
                                            Format(CP1.Y, "0") & cPen & _
                                            Format(CP2.X, "0") & cPen & _
                                            Format(CP2.Y, "0") & cPen & _
                                            Format(PenC, "0") & cPen & "1")
                            End If
                        End If

                        ' First link, YH(0) to YH(1). It is never split and is always in pen 0
                        ' here, because every pen 2 before it has been reset.
                        P1 = Men(i).YH(0)
                        P2 = Men(i).YH(1)
                        CalTool.funCal_cvt(P1.X, P1.Y, xofs, yofs, mykX, mykY, Bairitu1, AX, AY, CP1.X, CP1.Y)
                        CalTool.funCal_cvt(P2.X, P2.Y, xofs, yofs, mykX, mykY, Bairitu1, AX, AY, CP2.X, CP2.Y)
                        If frmMain.GetIkeihoukou = 0 Then
                            PrintLine(FNum2, "L " & Format(CP1.Y, "0") & cPen & _
                                        Format(CP1.X, "0") & cPen & _
                                        Format(CP2.Y, "0") & cPen & _
                                        Format(CP2.X, "0") & cPen & _
                                        Format(PenC, "0") & cPen & "1")
                        Else
                            PrintLine(FNum2, "L " & Format(CP1.X, "0") & cPen & _
                                        Format(CP1.Y, "0") & cPen & _
                                        Format(CP2.X, "0") & cPen & _
                                        Format(CP2.Y, "0") & cPen & _
                                        Format(PenC, "0") & cPen & "1")
                        End If

                        ' The XH(1)→XH(3) edge splits at the same cut as the YH(1)→YH(3) edge. The
                        ' split point takes XH(1).X.
                        If Men(i).Type = 1 And KihonP4.Y - Keisya.HMae - Keisya.HAtu < Men(i).P(3).Y Then
                            ' First part of the XH(1)-XH(3) link, from XH(1) to the cut point, in
                            ' pen 0.
                            P1 = Men(i).XH(1)
                            P2.X = Men(i).XH(1).X
                            P2.Y = KihonP4.Y - Keisya.HMae - Keisya.HAtu
                            CalTool.funCal_cvt(P1.X, P1.Y, xofs, yofs, mykX, mykY, Bairitu1, AX, AY, CP1.X, CP1.Y)
                            CalTool.funCal_cvt(P2.X, P2.Y, xofs, yofs, mykX, mykY, Bairitu1, AX, AY, CP2.X, CP2.Y)
                            If frmMain.GetIkeihoukou = 0 Then
                                PrintLine(FNum2, "L " & Format(CP1.Y, "0") & cPen & _
                                            Format(CP1.X, "0") & cPen & _
                                            Format(CP2.Y, "0") & cPen & _
                                            Format(CP2.X, "0") & cPen & _
                                            Format(PenC, "0") & cPen & "1")
                            Else
                                PrintLine(FNum2, "L " & Format(CP1.X, "0") & cPen & _
                                            Format(CP1.Y, "0") & cPen & _
                                            Format(CP2.X, "0") & cPen & _
                                            Format(CP2.Y, "0") & cPen & _
                                            Format(PenC, "0") & cPen & "1")
                            End If

                            ' Pen 2 covers the part from the cut point to XH(3). As with the
                            ' YH(1)-YH(3) split, the part nearer index 3 is the one in pen 2.
                            PenC = 2
                            P1.X = Men(i).XH(1).X
                            P1.Y = KihonP4.Y - Keisya.HMae - Keisya.HAtu
                            P2 = Men(i).XH(3)
                            CalTool.funCal_cvt(P1.X, P1.Y, xofs, yofs, mykX, mykY, Bairitu1, AX, AY, CP1.X, CP1.Y)
                            CalTool.funCal_cvt(P2.X, P2.Y, xofs, yofs, mykX, mykY, Bairitu1, AX, AY, CP2.X, CP2.Y)
                            If frmMain.GetIkeihoukou = 0 Then
                                PrintLine(FNum2, "L " & Format(CP1.Y, "0") & cPen & _
                                            Format(CP1.X, "0") & cPen & _
                                            Format(CP2.Y, "0") & cPen & _
                                            Format(CP2.X, "0") & cPen & _
                                            Format(PenC, "0") & cPen & "1")
                            Else
                                PrintLine(FNum2, "L " & Format(CP1.X, "0") & cPen & _
                                            Format(CP1.Y, "0") & cPen & _
                                            Format(CP2.X, "0") & cPen & _
                                            Format(CP2.Y, "0") & cPen & _
                                            Format(PenC, "0") & cPen & "1")
                            End If
                            ' Reset before the YH(2)-YH(3) link, which sets its own pen.
                            PenC = 0
                        Else
                            ' With no split, the link runs XH(1) to XH(3), whole and in pen 0.
                            P1 = Men(i).XH(1)
                            P2 = Men(i).XH(3)
                            CalTool.funCal_cvt(P1.X, P1.Y, xofs, yofs, mykX, mykY, Bairitu1, AX, AY, CP1.X, CP1.Y)
                            CalTool.funCal_cvt(P2.X, P2.Y, xofs, yofs, mykX, mykY, Bairitu1, AX, AY, CP2.X, CP2.Y)
                            If frmMain.GetIkeihoukou = 0 Then
                                PrintLine(FNum2, "L " & Format(CP1.Y, "0") & cPen & _
                                            Format(CP1.X, "0") & cPen & _
                                            Format(CP2.Y, "0") & cPen & _
                                            Format(CP2.X, "0") & cPen & _
                                            Format(PenC, "0") & cPen & "1")
                            Else
                                PrintLine(FNum2, "L " & Format(CP1.X, "0") & cPen & _
                                            Format(CP1.Y, "0") & cPen & _
                                            Format(CP2.X, "0") & cPen & _
                                            Format(CP2.Y, "0") & cPen & _
                                            Format(PenC, "0") & cPen & "1")
                            End If
                        End If

                        ' Third link, YH(2) to YH(3), written whole. Its pen follows the KihonP4
                        ' cut test, like the three-edge run earlier.
                        P1 = Men(i).YH(2)
                        P2 = Men(i).YH(3)
                        CalTool.funCal_cvt(P1.X, P1.Y, xofs, yofs, mykX, mykY, Bairitu1, AX, AY, CP1.X, CP1.Y)
                        CalTool.funCal_cvt(P2.X, P2.Y, xofs, yofs, mykX, mykY, Bairitu1, AX, AY, CP2.X, CP2.Y)
                        ' Setting the pen after the two conversions is fine, because only the
                        ' PrintLine below reads PenC. The reset after it is required for the same
                        ' reason as above.
                        If Men(i).Type = 1 And KihonP4.Y - Keisya.HMae - Keisya.HAtu < Men(i).P(3).Y Then
                            PenC = 2
                        End If
                        If frmMain.GetIkeihoukou = 0 Then
                            PrintLine(FNum2, "L " & Format(CP1.Y, "0") & cPen & _
                                        Format(CP1.X, "0") & cPen & _
                                        Format(CP2.Y, "0") & cPen & _
                                        Format(CP2.X, "0") & cPen & _
                                        Format(PenC, "0") & cPen & "1")
                        Else
                            PrintLine(FNum2, "L " & Format(CP1.X, "0") & cPen & _
                                        Format(CP1.Y, "0") & cPen & _
                                        Format(CP2.X, "0") & cPen & _
                                        Format(CP2.Y, "0") & cPen & _
                                        Format(PenC, "0") & cPen & "1")
                        End If
                        PenC = 0

                        ' The XH(0)→XH(2) edge splits at the same cut, keeping XH(0).X for the
                        ' split point. This is the last edge that can be in pen 2, so PenC is 0
                        ' again once this face is finished.
                        If Men(i).Type = 1 And KihonP4.Y - Keisya.HMae - Keisya.HAtu < Men(i).P(3).Y Then
                            ' First part of the last link, from XH(0) to the cut point, in pen 0.
                            P1 = Men(i).XH(0)
                            P2.X = Men(i).XH(0).X
                            P2.Y = KihonP4.Y - Keisya.HMae - Keisya.HAtu
                            CalTool.funCal_cvt(P1.X, P1.Y, xofs, yofs, mykX, mykY, Bairitu1, AX, AY, CP1.X, CP1.Y)
                            CalTool.funCal_cvt(P2.X, P2.Y, xofs, yofs, mykX, mykY, Bairitu1, AX, AY, CP2.X, CP2.Y)
                            If frmMain.GetIkeihoukou = 0 Then
                                PrintLine(FNum2, "L " & Format(CP1.Y, "0") & cPen & _
                                            Format(CP1.X, "0") & cPen & _
                                            Format(CP2.Y, "0") & cPen & _
                                            Format(CP2.X, "0") & cPen & _
                                            Format(PenC, "0") & cPen & "1")
                            Else
                                PrintLine(FNum2, "L " & Format(CP1.X, "0") & cPen & _
                                            Format(CP1.Y, "0") & cPen & _
                                            Format(CP2.X, "0") & cPen & _
                                            Format(CP2.Y, "0") & cPen & _
                                            Format(PenC, "0") & cPen & "1")
                            End If

                            ' Pen 2 covers the part from the cut point to XH(2). The cut here
                            ' comes from the KihonP4 test, even though XH(2) belongs to index 2,
                            ' whose YH edge used the KihonP3 test.
                            PenC = 2
                            P1.X = Men(i).XH(0).X
                            P1.Y = KihonP4.Y - Keisya.HMae - Keisya.HAtu
                            P2 = Men(i).XH(2)
                            CalTool.funCal_cvt(P1.X, P1.Y, xofs, yofs, mykX, mykY, Bairitu1, AX, AY, CP1.X, CP1.Y)
                            CalTool.funCal_cvt(P2.X, P2.Y, xofs, yofs, mykX, mykY, Bairitu1, AX, AY, CP2.X, CP2.Y)
                            If frmMain.GetIkeihoukou = 0 Then
                                PrintLine(FNum2, "L " & Format(CP1.Y, "0") & cPen & _
                                            Format(CP1.X, "0") & cPen & _
                                            Format(CP2.Y, "0") & cPen & _
                                            Format(CP2.X, "0") & cPen & _
                                            Format(PenC, "0") & cPen & "1")
                            Else
                                PrintLine(FNum2, "L " & Format(CP1.X, "0") & cPen & _
                                            Format(CP1.Y, "0") & cPen & _
                                            Format(CP2.X, "0") & cPen & _
                                            Format(CP2.Y, "0") & cPen & _
                                            Format(PenC, "0") & cPen & "1")
                            End If
                            PenC = 0
                        Else
                            ' With no split, the link runs XH(0) to XH(2), whole and in pen 0.
                            P1 = Men(i).XH(0)
                            P2 = Men(i).XH(2)
                            CalTool.funCal_cvt(P1.X, P1.Y, xofs, yofs, mykX, mykY, Bairitu1, AX, AY, CP1.X, CP1.Y)
                            CalTool.funCal_cvt(P2.X, P2.Y, xofs, yofs, mykX, mykY, Bairitu1, AX, AY, CP2.X, CP2.Y)
                            If frmMain.GetIkeihoukou = 0 Then
                                PrintLine(FNum2, "L " & Format(CP1.Y, "0") & cPen & _
                                            Format(CP1.X, "0") & cPen & _
                                            Format(CP2.Y, "0") & cPen & _
                                            Format(CP2.X, "0") & cPen & _
                                            Format(PenC, "0") & cPen & "1")
                            Else
                                PrintLine(FNum2, "L " & Format(CP1.X, "0") & cPen & _
                                            Format(CP1.Y, "0") & cPen & _
                                            Format(CP2.X, "0") & cPen & _
                                            Format(CP2.Y, "0") & cPen & _
                                            Format(PenC, "0") & cPen & "1")
                            End If
                        End If

                    End If


                ElseIf Men(i).N = 5 Then
                    ' The five-point pattern is chosen by whether P(1) and P(4) share X within
                    ' 0.0001. Both patterns draw fifteen segments: a ten-edge outline and five
                    ' links. Here the outline passes YH1-YH4-XH4-YH3.
                    If System.Math.Abs(Men(i).P(1).X - Men(i).P(4).X) < 0.0001 Then

                        ' Outline edge one of ten, YH(0) to XH(0). Up to YH(1) this outline
                        ' matches the four-point one; it then detours through index 4 before
                        ' reaching YH(3).
                        P1 = Men(i).YH(0)
                        P2 = Men(i).XH(0)
                        CalTool.funCal_cvt(P1.X, P1.Y, xofs, yofs, mykX, mykY, Bairitu1, AX, AY, CP1.X, CP1.Y)
                        CalTool.funCal_cvt(P2.X, P2.Y, xofs, yofs, mykX, mykY, Bairitu1, AX, AY, CP2.X, CP2.Y)
                        If frmMain.GetIkeihoukou = 0 Then
                            PrintLine(FNum2, "L " & Format(CP1.Y, "0") & cPen & _
                                        Format(CP1.X, "0") & cPen & _
                                        Format(CP2.Y, "0") & cPen & _
                                        Format(CP2.X, "0") & cPen & _
                                        Format(PenC, "0") & cPen & "1")
                        Else
                            PrintLine(FNum2, "L " & Format(CP1.X, "0") & cPen & _
                                        Format(CP1.Y, "0") & cPen & _
                                        Format(CP2.X, "0") & cPen & _
                                        Format(CP2.Y, "0") & cPen & _
                                        Format(PenC, "0") & cPen & "1")
                        End If

                        ' Edge two, XH(0) to XH(1).
                        P1 = Men(i).XH(0)
                        P2 = Men(i).XH(1)
                        CalTool.funCal_cvt(P1.X, P1.Y, xofs, yofs, mykX, mykY, Bairitu1, AX, AY, CP1.X, CP1.Y)
                        CalTool.funCal_cvt(P2.X, P2.Y, xofs, yofs, mykX, mykY, Bairitu1, AX, AY, CP2.X, CP2.Y)
                        If frmMain.GetIkeihoukou = 0 Then
                            PrintLine(FNum2, "L " & Format(CP1.Y, "0") & cPen & _
                                        Format(CP1.X, "0") & cPen & _
                                        Format(CP2.Y, "0") & cPen & _
                                        Format(CP2.X, "0") & cPen & _
                                        Format(PenC, "0") & cPen & "1")
                        Else
                            PrintLine(FNum2, "L " & Format(CP1.X, "0") & cPen & _
                                        Format(CP1.Y, "0") & cPen & _
                                        Format(CP2.X, "0") & cPen & _
                                        Format(CP2.Y, "0") & cPen & _
                                        Format(PenC, "0") & cPen & "1")
                        End If

                        ' Edge three, XH(1) to YH(1). The first three edges are the same in both
                        ' five-point patterns.
                        P1 = Men(i).XH(1)
                        P2 = Men(i).YH(1)
                        CalTool.funCal_cvt(P1.X, P1.Y, xofs, yofs, mykX, mykY, Bairitu1, AX, AY, CP1.X, CP1.Y)
                        CalTool.funCal_cvt(P2.X, P2.Y, xofs, yofs, mykX, mykY, Bairitu1, AX, AY, CP2.X, CP2.Y)
                        If frmMain.GetIkeihoukou = 0 Then
                            PrintLine(FNum2, "L " & Format(CP1.Y, "0") & cPen & _
                                        Format(CP1.X, "0") & cPen & _
                                        Format(CP2.Y, "0") & cPen & _
                                        Format(CP2.X, "0") & cPen & _
                                        Format(PenC, "0") & cPen & "1")
                        Else
                            PrintLine(FNum2, "L " & Format(CP1.X, "0") & cPen & _
                                        Format(CP1.Y, "0") & cPen & _
                                        Format(CP2.X, "0") & cPen & _
                                        Format(CP2.Y, "0") & cPen & _
                                        Format(PenC, "0") & cPen & "1")
                        End If

                        ' Edge four, YH(1) to YH(4), where the four-point outline went straight to
                        ' YH(3).
                        P1 = Men(i).YH(1)
                        P2 = Men(i).YH(4)
                        CalTool.funCal_cvt(P1.X, P1.Y, xofs, yofs, mykX, mykY, Bairitu1, AX, AY, CP1.X, CP1.Y)
                        CalTool.funCal_cvt(P2.X, P2.Y, xofs, yofs, mykX, mykY, Bairitu1, AX, AY, CP2.X, CP2.Y)
                        If frmMain.GetIkeihoukou = 0 Then
                            PrintLine(FNum2, "L " & Format(CP1.Y, "0") & cPen & _
                                        Format(CP1.X, "0") & cPen & _
                                        Format(CP2.Y, "0") & cPen & _
                                        Format(CP2.X, "0") & cPen & _
                                        Format(PenC, "0") & cPen & "1")
                        Else
                            PrintLine(FNum2, "L " & Format(CP1.X, "0") & cPen & _
                                        Format(CP1.Y, "0") & cPen & _
                                        Format(CP2.X, "0") & cPen & _
                                        Format(CP2.Y, "0") & cPen & _
                                        Format(PenC, "0") & cPen & "1")
                        End If

                        ' Edge five, YH(4) to XH(4). The other pattern draws this pair too, as
                        ' XH(4) to YH(4).
                        P1 = Men(i).YH(4)
                        P2 = Men(i).XH(4)
                        CalTool.funCal_cvt(P1.X, P1.Y, xofs, yofs, mykX, mykY, Bairitu1, AX, AY, CP1.X, CP1.Y)
                        CalTool.funCal_cvt(P2.X, P2.Y, xofs, yofs, mykX, mykY, Bairitu1, AX, AY, CP2.X, CP2.Y)
                        If frmMain.GetIkeihoukou = 0 Then
                            PrintLine(FNum2, "L " & Format(CP1.Y, "0") & cPen & _
                                        Format(CP1.X, "0") & cPen & _
                                        Format(CP2.Y, "0") & cPen & _
                                        Format(CP2.X, "0") & cPen & _
                                        Format(PenC, "0") & cPen & "1")
                        Else
                            PrintLine(FNum2, "L " & Format(CP1.X, "0") & cPen & _
                                        Format(CP1.Y, "0") & cPen & _
                                        Format(CP2.X, "0") & cPen & _
                                        Format(CP2.Y, "0") & cPen & _
                                        Format(PenC, "0") & cPen & "1")
                        End If

                        ' Edge six, XH(4) to YH(3), rejoins the four-point route at index 3.
                        P1 = Men(i).XH(4)
                        P2 = Men(i).YH(3)
                        CalTool.funCal_cvt(P1.X, P1.Y, xofs, yofs, mykX, mykY, Bairitu1, AX, AY, CP1.X, CP1.Y)
                        CalTool.funCal_cvt(P2.X, P2.Y, xofs, yofs, mykX, mykY, Bairitu1, AX, AY, CP2.X, CP2.Y)
                        If frmMain.GetIkeihoukou = 0 Then
                            PrintLine(FNum2, "L " & Format(CP1.Y, "0") & cPen & _
                                        Format(CP1.X, "0") & cPen & _
                                        Format(CP2.Y, "0") & cPen & _
                                        Format(CP2.X, "0") & cPen & _
                                        Format(PenC, "0") & cPen & "1")
                        Else
                            PrintLine(FNum2, "L " & Format(CP1.X, "0") & cPen & _
                                        Format(CP1.Y, "0") & cPen & _
                                        Format(CP2.X, "0") & cPen & _
                                        Format(CP2.Y, "0") & cPen & _
                                        Format(PenC, "0") & cPen & "1")
                        End If

                        ' Edge seven, YH(3) to XH(3). From here to the closing edge, the outlines
                        ' of both five-point patterns are identical.
                        P1 = Men(i).YH(3)
                        P2 = Men(i).XH(3)
                        CalTool.funCal_cvt(P1.X, P1.Y, xofs, yofs, mykX, mykY, Bairitu1, AX, AY, CP1.X, CP1.Y)
                        CalTool.funCal_cvt(P2.X, P2.Y, xofs, yofs, mykX, mykY, Bairitu1, AX, AY, CP2.X, CP2.Y)
                        If frmMain.GetIkeihoukou = 0 Then
                            PrintLine(FNum2, "L " & Format(CP1.Y, "0") & cPen & _
                                        Format(CP1.X, "0") & cPen & _
                                        Format(CP2.Y, "0") & cPen & _
                                        Format(CP2.X, "0") & cPen & _
                                        Format(PenC, "0") & cPen & "1")
                        Else
                            PrintLine(FNum2, "L " & Format(CP1.X, "0") & cPen & _
                                        Format(CP1.Y, "0") & cPen & _
                                        Format(CP2.X, "0") & cPen & _
                                        Format(CP2.Y, "0") & cPen & _
                                        Format(PenC, "0") & cPen & "1")
                        End If

                        ' Edge eight, XH(3) to XH(2).
                        P1 = Men(i).XH(3)
                        P2 = Men(i).XH(2)
                        CalTool.funCal_cvt(P1.X, P1.Y, xofs, yofs, mykX, mykY, Bairitu1, AX, AY, CP1.X, CP1.Y)
                        CalTool.funCal_cvt(P2.X, P2.Y, xofs, yofs, mykX, mykY, Bairitu1, AX, AY, CP2.X, CP2.Y)
                        If frmMain.GetIkeihoukou = 0 Then
                            PrintLine(FNum2, "L " & Format(CP1.Y, "0") & cPen & _
                                        Format(CP1.X, "0") & cPen & _
                                        Format(CP2.Y, "0") & cPen & _
                                        Format(CP2.X, "0") & cPen & _
                                        Format(PenC, "0") & cPen & "1")
                        Else
                            PrintLine(FNum2, "L " & Format(CP1.X, "0") & cPen & _
                                        Format(CP1.Y, "0") & cPen & _
                                        Format(CP2.X, "0") & cPen & _
                                        Format(CP2.Y, "0") & cPen & _
                                        Format(PenC, "0") & cPen & "1")
                        End If

                        ' Edge nine, XH(2) to YH(2).
                        P1 = Men(i).XH(2)
                        P2 = Men(i).YH(2)
                        CalTool.funCal_cvt(P1.X, P1.Y, xofs, yofs, mykX, mykY, Bairitu1, AX, AY, CP1.X, CP1.Y)
                        CalTool.funCal_cvt(P2.X, P2.Y, xofs, yofs, mykX, mykY, Bairitu1, AX, AY, CP2.X, CP2.Y)
                        If frmMain.GetIkeihoukou = 0 Then
                            PrintLine(FNum2, "L " & Format(CP1.Y, "0") & cPen & _
                                        Format(CP1.X, "0") & cPen & _
                                        Format(CP2.Y, "0") & cPen & _
                                        Format(CP2.X, "0") & cPen & _
                                        Format(PenC, "0") & cPen & "1")
                        Else
                            PrintLine(FNum2, "L " & Format(CP1.X, "0") & cPen & _
                                        Format(CP1.Y, "0") & cPen & _
                                        Format(CP2.X, "0") & cPen & _
                                        Format(CP2.Y, "0") & cPen & _
                                        Format(PenC, "0") & cPen & "1")
                        End If

                        ' Edge ten, YH(2) back to YH(0), closes the outline.
                        P1 = Men(i).YH(2)
                        P2 = Men(i).YH(0)
                        CalTool.funCal_cvt(P1.X, P1.Y, xofs, yofs, mykX, mykY, Bairitu1, AX, AY, CP1.X, CP1.Y)
                        CalTool.funCal_cvt(P2.X, P2.Y, xofs, yofs, mykX, mykY, Bairitu1, AX, AY, CP2.X, CP2.Y)
                        If frmMain.GetIkeihoukou = 0 Then
                            PrintLine(FNum2, "L " & Format(CP1.Y, "0") & cPen & _
                                        Format(CP1.X, "0") & cPen & _
                                        Format(CP2.Y, "0") & cPen & _
                                        Format(CP2.X, "0") & cPen & _
                                        Format(PenC, "0") & cPen & "1")
                        Else
                            PrintLine(FNum2, "L " & Format(CP1.X, "0") & cPen & _
                                        Format(CP1.Y, "0") & cPen & _
                                        Format(CP2.X, "0") & cPen & _
                                        Format(CP2.Y, "0") & cPen & _
                                        Format(PenC, "0") & cPen & "1")
                        End If

                        ' First of five links, YH(0) to YH(1). This link is shared by both
                        ' five-point patterns and by the four-point face.
                        P1 = Men(i).YH(0)
                        P2 = Men(i).YH(1)
                        CalTool.funCal_cvt(P1.X, P1.Y, xofs, yofs, mykX, mykY, Bairitu1, AX, AY, CP1.X, CP1.Y)
                        CalTool.funCal_cvt(P2.X, P2.Y, xofs, yofs, mykX, mykY, Bairitu1, AX, AY, CP2.X, CP2.Y)
                        If frmMain.GetIkeihoukou = 0 Then
                            PrintLine(FNum2, "L " & Format(CP1.Y, "0") & cPen & _
                                        Format(CP1.X, "0") & cPen & _
                                        Format(CP2.Y, "0") & cPen & _
                                        Format(CP2.X, "0") & cPen & _
                                        Format(PenC, "0") & cPen & "1")
                        Else
                            PrintLine(FNum2, "L " & Format(CP1.X, "0") & cPen & _
                                        Format(CP1.Y, "0") & cPen & _
                                        Format(CP2.X, "0") & cPen & _
                                        Format(CP2.Y, "0") & cPen & _
                                        Format(PenC, "0") & cPen & "1")
                        End If

                        ' Second link, XH(1) to XH(4), where the four-point face links XH(1) to
                        ' XH(3).
                        P1 = Men(i).XH(1)
                        P2 = Men(i).XH(4)
                        CalTool.funCal_cvt(P1.X, P1.Y, xofs, yofs, mykX, mykY, Bairitu1, AX, AY, CP1.X, CP1.Y)
                        CalTool.funCal_cvt(P2.X, P2.Y, xofs, yofs, mykX, mykY, Bairitu1, AX, AY, CP2.X, CP2.Y)
                        If frmMain.GetIkeihoukou = 0 Then
                            PrintLine(FNum2, "L " & Format(CP1.Y, "0") & cPen & _
                                        Format(CP1.X, "0") & cPen & _
                                        Format(CP2.Y, "0") & cPen & _
                                        Format(CP2.X, "0") & cPen & _
                                        Format(PenC, "0") & cPen & "1")
                        Else
                            PrintLine(FNum2, "L " & Format(CP1.X, "0") & cPen & _
                                        Format(CP1.Y, "0") & cPen & _
                                        Format(CP2.X, "0") & cPen & _
                                        Format(CP2.Y, "0") & cPen & _
                                        Format(PenC, "0") & cPen & "1")
                        End If

                        ' Third link, YH(4) to XH(3). This link and the one before are the two
                        ' that the other pattern replaces.
                        P1 = Men(i).YH(4)
                        P2 = Men(i).XH(3)
                        CalTool.funCal_cvt(P1.X, P1.Y, xofs, yofs, mykX, mykY, Bairitu1, AX, AY, CP1.X, CP1.Y)
                        CalTool.funCal_cvt(P2.X, P2.Y, xofs, yofs, mykX, mykY, Bairitu1, AX, AY, CP2.X, CP2.Y)
                        If frmMain.GetIkeihoukou = 0 Then
                            PrintLine(FNum2, "L " & Format(CP1.Y, "0") & cPen & _
                                        Format(CP1.X, "0") & cPen & _
                                        Format(CP2.Y, "0") & cPen & _
                                        Format(CP2.X, "0") & cPen & _
                                        Format(PenC, "0") & cPen & "1")
                        Else
                            PrintLine(FNum2, "L " & Format(CP1.X, "0") & cPen & _
                                        Format(CP1.Y, "0") & cPen & _
                                        Format(CP2.X, "0") & cPen & _
                                        Format(CP2.Y, "0") & cPen & _
                                        Format(PenC, "0") & cPen & "1")
                        End If

                        ' Fourth link, YH(2) to YH(3), shared by both patterns.
                        P1 = Men(i).YH(2)
                        P2 = Men(i).YH(3)
                        CalTool.funCal_cvt(P1.X, P1.Y, xofs, yofs, mykX, mykY, Bairitu1, AX, AY, CP1.X, CP1.Y)
                        CalTool.funCal_cvt(P2.X, P2.Y, xofs, yofs, mykX, mykY, Bairitu1, AX, AY, CP2.X, CP2.Y)
                        If frmMain.GetIkeihoukou = 0 Then
                            PrintLine(FNum2, "L " & Format(CP1.Y, "0") & cPen & _
                                        Format(CP1.X, "0") & cPen & _
                                        Format(CP2.Y, "0") & cPen & _
                                        Format(CP2.X, "0") & cPen & _
                                        Format(PenC, "0") & cPen & "1")
                        Else
                            PrintLine(FNum2, "L " & Format(CP1.X, "0") & cPen & _
                                        Format(CP1.Y, "0") & cPen & _
                                        Format(CP2.X, "0") & cPen & _
                                        Format(CP2.Y, "0") & cPen & _
                                        Format(PenC, "0") & cPen & "1")
                        End If

                        ' Fifth link, XH(0) to XH(2), the fifteenth and last record. No five-point
                        ' edge is ever split or written in pen 2.
                        P1 = Men(i).XH(0)
                        P2 = Men(i).XH(2)
                        CalTool.funCal_cvt(P1.X, P1.Y, xofs, yofs, mykX, mykY, Bairitu1, AX, AY, CP1.X, CP1.Y)
                        CalTool.funCal_cvt(P2.X, P2.Y, xofs, yofs, mykX, mykY, Bairitu1, AX, AY, CP2.X, CP2.Y)
                        If frmMain.GetIkeihoukou = 0 Then
                            PrintLine(FNum2, "L " & Format(CP1.Y, "0") & cPen & _
                                        Format(CP1.X, "0") & cPen & _
                                        Format(CP2.Y, "0") & cPen & _
                                        Format(CP2.X, "0") & cPen & _
                                        Format(PenC, "0") & cPen & "1")
                        Else
                            PrintLine(FNum2, "L " & Format(CP1.X, "0") & cPen & _
                                        Format(CP1.Y, "0") & cPen & _
                                        Format(CP2.X, "0") & cPen & _
                                        Format(CP2.Y, "0") & cPen & _
                                        Format(PenC, "0") & cPen & "1")
                        End If

                    Else

                        ' Here the outline passes YH1-XH4-YH4-YH3 instead, and the links XH1-YH4
                        ' and XH4-XH3 replace XH1-XH4 and YH4-XH3.
                        P1 = Men(i).YH(0)
                        ' Outline edge one of ten, YH(0) to XH(0). The first three edges match the
                        ' other pattern.
                        P2 = Men(i).XH(0)
                        CalTool.funCal_cvt(P1.X, P1.Y, xofs, yofs, mykX, mykY, Bairitu1, AX, AY, CP1.X, CP1.Y)
                        CalTool.funCal_cvt(P2.X, P2.Y, xofs, yofs, mykX, mykY, Bairitu1, AX, AY, CP2.X, CP2.Y)
                        If frmMain.GetIkeihoukou = 0 Then
                            PrintLine(FNum2, "L " & Format(CP1.Y, "0") & cPen & _
                                        Format(CP1.X, "0") & cPen & _
                                        Format(CP2.Y, "0") & cPen & _
                                        Format(CP2.X, "0") & cPen & _
                                        Format(PenC, "0") & cPen & "1")
                        Else
                            PrintLine(FNum2, "L " & Format(CP1.X, "0") & cPen & _
                                        Format(CP1.Y, "0") & cPen & _
                                        Format(CP2.X, "0") & cPen & _
                                        Format(CP2.Y, "0") & cPen & _
                                        Format(PenC, "0") & cPen & "1")
                        End If

                        ' Edge two, XH(0) to XH(1).
                        P1 = Men(i).XH(0)
                        P2 = Men(i).XH(1)
                        CalTool.funCal_cvt(P1.X, P1.Y, xofs, yofs, mykX, mykY, Bairitu1, AX, AY, CP1.X, CP1.Y)
                        CalTool.funCal_cvt(P2.X, P2.Y, xofs, yofs, mykX, mykY, Bairitu1, AX, AY, CP2.X, CP2.Y)
                        If frmMain.GetIkeihoukou = 0 Then
                            PrintLine(FNum2, "L " & Format(CP1.Y, "0") & cPen & _
                                        Format(CP1.X, "0") & cPen & _
                                        Format(CP2.Y, "0") & cPen & _
                                        Format(CP2.X, "0") & cPen & _
                                        Format(PenC, "0") & cPen & "1")
                        Else
                            PrintLine(FNum2, "L " & Format(CP1.X, "0") & cPen & _
                                        Format(CP1.Y, "0") & cPen & _
                                        Format(CP2.X, "0") & cPen & _
                                        Format(CP2.Y, "0") & cPen & _
                                        Format(PenC, "0") & cPen & "1")
                        End If

                        ' Edge three, XH(1) to YH(1).
                        P1 = Men(i).XH(1)
                        P2 = Men(i).YH(1)
                        CalTool.funCal_cvt(P1.X, P1.Y, xofs, yofs, mykX, mykY, Bairitu1, AX, AY, CP1.X, CP1.Y)
                        CalTool.funCal_cvt(P2.X, P2.Y, xofs, yofs, mykX, mykY, Bairitu1, AX, AY, CP2.X, CP2.Y)
                        If frmMain.GetIkeihoukou = 0 Then
                            PrintLine(FNum2, "L " & Format(CP1.Y, "0") & cPen & _
                                        Format(CP1.X, "0") & cPen & _
                                        Format(CP2.Y, "0") & cPen & _
                                        Format(CP2.X, "0") & cPen & _
                                        Format(PenC, "0") & cPen & "1")
                        Else
                            PrintLine(FNum2, "L " & Format(CP1.X, "0") & cPen & _
                                        Format(CP1.Y, "0") & cPen & _
                                        Format(CP2.X, "0") & cPen & _
                                        Format(CP2.Y, "0") & cPen & _
                                        Format(PenC, "0") & cPen & "1")
                        End If

                        ' Edge four, YH(1) to XH(4). This pattern enters index 4 at its XH point,
                        ' while the other pattern enters at its YH point.
                        P1 = Men(i).YH(1)
                        P2 = Men(i).XH(4)
                        CalTool.funCal_cvt(P1.X, P1.Y, xofs, yofs, mykX, mykY, Bairitu1, AX, AY, CP1.X, CP1.Y)
                        CalTool.funCal_cvt(P2.X, P2.Y, xofs, yofs, mykX, mykY, Bairitu1, AX, AY, CP2.X, CP2.Y)
                        If frmMain.GetIkeihoukou = 0 Then
                            PrintLine(FNum2, "L " & Format(CP1.Y, "0") & cPen & _
                                        Format(CP1.X, "0") & cPen & _
                                        Format(CP2.Y, "0") & cPen & _
                                        Format(CP2.X, "0") & cPen & _
                                        Format(PenC, "0") & cPen & "1")
                        Else
                            PrintLine(FNum2, "L " & Format(CP1.X, "0") & cPen & _
                                        Format(CP1.Y, "0") & cPen & _
                                        Format(CP2.X, "0") & cPen & _
                                        Format(CP2.Y, "0") & cPen & _
                                        Format(PenC, "0") & cPen & "1")
                        End If

                        ' Edge five, XH(4) to YH(4).
                        P1 = Men(i).XH(4)
                        P2 = Men(i).YH(4)
                        CalTool.funCal_cvt(P1.X, P1.Y, xofs, yofs, mykX, mykY, Bairitu1, AX, AY, CP1.X, CP1.Y)
                        CalTool.funCal_cvt(P2.X, P2.Y, xofs, yofs, mykX, mykY, Bairitu1, AX, AY, CP2.X, CP2.Y)
                        If frmMain.GetIkeihoukou = 0 Then
                            PrintLine(FNum2, "L " & Format(CP1.Y, "0") & cPen & _
                                        Format(CP1.X, "0") & cPen & _
                                        Format(CP2.Y, "0") & cPen & _
                                        Format(CP2.X, "0") & cPen & _
                                        Format(PenC, "0") & cPen & "1")
                        Else
                            PrintLine(FNum2, "L " & Format(CP1.X, "0") & cPen & _
                                        Format(CP1.Y, "0") & cPen & _
                                        Format(CP2.X, "0") & cPen & _
                                        Format(CP2.Y, "0") & cPen & _
                                        Format(PenC, "0") & cPen & "1")
                        End If

                        ' Edge six, YH(4) to YH(3), leaves index 4 from its YH point.
                        P1 = Men(i).YH(4)
                        P2 = Men(i).YH(3)
                        CalTool.funCal_cvt(P1.X, P1.Y, xofs, yofs, mykX, mykY, Bairitu1, AX, AY, CP1.X, CP1.Y)
                        CalTool.funCal_cvt(P2.X, P2.Y, xofs, yofs, mykX, mykY, Bairitu1, AX, AY, CP2.X, CP2.Y)
                        If frmMain.GetIkeihoukou = 0 Then
                            PrintLine(FNum2, "L " & Format(CP1.Y, "0") & cPen & _
                                        Format(CP1.X, "0") & cPen & _
                                        Format(CP2.Y, "0") & cPen & _
                                        Format(CP2.X, "0") & cPen & _
                                        Format(PenC, "0") & cPen & "1")
                        Else
                            PrintLine(FNum2, "L " & Format(CP1.X, "0") & cPen & _
                                        Format(CP1.Y, "0") & cPen & _
                                        Format(CP2.X, "0") & cPen & _
                                        Format(CP2.Y, "0") & cPen & _
                                        Format(PenC, "0") & cPen & "1")
                        End If

                        ' Edge seven, YH(3) to XH(3). From here on the records match the other
                        ' pattern.
                        P1 = Men(i).YH(3)
                        P2 = Men(i).XH(3)
                        CalTool.funCal_cvt(P1.X, P1.Y, xofs, yofs, mykX, mykY, Bairitu1, AX, AY, CP1.X, CP1.Y)
                        CalTool.funCal_cvt(P2.X, P2.Y, xofs, yofs, mykX, mykY, Bairitu1, AX, AY, CP2.X, CP2.Y)
                        If frmMain.GetIkeihoukou = 0 Then
                            PrintLine(FNum2, "L " & Format(CP1.Y, "0") & cPen & _
                                        Format(CP1.X, "0") & cPen & _
                                        Format(CP2.Y, "0") & cPen & _
                                        Format(CP2.X, "0") & cPen & _
                                        Format(PenC, "0") & cPen & "1")
                        Else
                            PrintLine(FNum2, "L " & Format(CP1.X, "0") & cPen & _
                                        Format(CP1.Y, "0") & cPen & _
                                        Format(CP2.X, "0") & cPen & _
                                        Format(CP2.Y, "0") & cPen & _
                                        Format(PenC, "0") & cPen & "1")
                        End If

                        ' Edge eight, XH(3) to XH(2).
                        P1 = Men(i).XH(3)
                        P2 = Men(i).XH(2)
                        CalTool.funCal_cvt(P1.X, P1.Y, xofs, yofs, mykX, mykY, Bairitu1, AX, AY, CP1.X, CP1.Y)
                        CalTool.funCal_cvt(P2.X, P2.Y, xofs, yofs, mykX, mykY, Bairitu1, AX, AY, CP2.X, CP2.Y)
                        If frmMain.GetIkeihoukou = 0 Then
                            PrintLine(FNum2, "L " & Format(CP1.Y, "0") & cPen & _
                                        Format(CP1.X, "0") & cPen & _
                                        Format(CP2.Y, "0") & cPen & _
                                        Format(CP2.X, "0") & cPen & _
                                        Format(PenC, "0") & cPen & "1")
                        Else
                            PrintLine(FNum2, "L " & Format(CP1.X, "0") & cPen & _
                                        Format(CP1.Y, "0") & cPen & _
                                        Format(CP2.X, "0") & cPen & _
                                        Format(CP2.Y, "0") & cPen & _
                                        Format(PenC, "0") & cPen & "1")
                        End If

                        ' Edge nine, XH(2) to YH(2).
                        P1 = Men(i).XH(2)
                        P2 = Men(i).YH(2)
                        CalTool.funCal_cvt(P1.X, P1.Y, xofs, yofs, mykX, mykY, Bairitu1, AX, AY, CP1.X, CP1.Y)
                        CalTool.funCal_cvt(P2.X, P2.Y, xofs, yofs, mykX, mykY, Bairitu1, AX, AY, CP2.X, CP2.Y)
                        If frmMain.GetIkeihoukou = 0 Then
                            PrintLine(FNum2, "L " & Format(CP1.Y, "0") & cPen & _
                                        Format(CP1.X, "0") & cPen & _
                                        Format(CP2.Y, "0") & cPen & _
                                        Format(CP2.X, "0") & cPen & _
                                        Format(PenC, "0") & cPen & "1")
                        Else
                            PrintLine(FNum2, "L " & Format(CP1.X, "0") & cPen & _
                                        Format(CP1.Y, "0") & cPen & _
                                        Format(CP2.X, "0") & cPen & _
                                        Format(CP2.Y, "0") & cPen & _
                                        Format(PenC, "0") & cPen & "1")
                        End If

                        ' Edge ten, YH(2) back to YH(0), closes the outline.
                        P1 = Men(i).YH(2)
                        P2 = Men(i).YH(0)
                        CalTool.funCal_cvt(P1.X, P1.Y, xofs, yofs, mykX, mykY, Bairitu1, AX, AY, CP1.X, CP1.Y)
                        CalTool.funCal_cvt(P2.X, P2.Y, xofs, yofs, mykX, mykY, Bairitu1, AX, AY, CP2.X, CP2.Y)
                        If frmMain.GetIkeihoukou = 0 Then
                            PrintLine(FNum2, "L " & Format(CP1.Y, "0") & cPen & _
                                        Format(CP1.X, "0") & cPen & _
                                        Format(CP2.Y, "0") & cPen & _
                                        Format(CP2.X, "0") & cPen & _
                                        Format(PenC, "0") & cPen & "1")
                        Else
                            PrintLine(FNum2, "L " & Format(CP1.X, "0") & cPen & _
                                        Format(CP1.Y, "0") & cPen & _
                                        Format(CP2.X, "0") & cPen & _
                                        Format(CP2.Y, "0") & cPen & _
                                        Format(PenC, "0") & cPen & "1")
                        End If

                        ' First link, YH(0) to YH(1), shared by both patterns.
                        P1 = Men(i).YH(0)
                        P2 = Men(i).YH(1)
                        CalTool.funCal_cvt(P1.X, P1.Y, xofs, yofs, mykX, mykY, Bairitu1, AX, AY, CP1.X, CP1.Y)
                        CalTool.funCal_cvt(P2.X, P2.Y, xofs, yofs, mykX, mykY, Bairitu1, AX, AY, CP2.X, CP2.Y)
                        If frmMain.GetIkeihoukou = 0 Then
                            PrintLine(FNum2, "L " & Format(CP1.Y, "0") & cPen & _
                                        Format(CP1.X, "0") & cPen & _
                                        Format(CP2.Y, "0") & cPen & _
                                        Format(CP2.X, "0") & cPen & _
                                        Format(PenC, "0") & cPen & "1")
                        Else
                            PrintLine(FNum2, "L " & Format(CP1.X, "0") & cPen & _
                                        Format(CP1.Y, "0") & cPen & _
                                        Format(CP2.X, "0") & cPen & _
                                        Format(CP2.Y, "0") & cPen & _
                                        Format(PenC, "0") & cPen & "1")
                        End If

                        ' Second link, XH(1) to YH(4), in place of the other pattern's XH(1) to
                        ' XH(4).
                        P1 = Men(i).XH(1)
                        P2 = Men(i).YH(4)
                        CalTool.funCal_cvt(P1.X, P1.Y, xofs, yofs, mykX, mykY, Bairitu1, AX, AY, CP1.X, CP1.Y)
                        CalTool.funCal_cvt(P2.X, P2.Y, xofs, yofs, mykX, mykY, Bairitu1, AX, AY, CP2.X, CP2.Y)
                        If frmMain.GetIkeihoukou = 0 Then
                            PrintLine(FNum2, "L " & Format(CP1.Y, "0") & cPen & _
                                        Format(CP1.X, "0") & cPen & _
                                        Format(CP2.Y, "0") & cPen & _
                                        Format(CP2.X, "0") & cPen & _
                                        Format(PenC, "0") & cPen & "1")
                        Else
                            PrintLine(FNum2, "L " & Format(CP1.X, "0") & cPen & _
                                        Format(CP1.Y, "0") & cPen & _
                                        Format(CP2.X, "0") & cPen & _
                                        Format(CP2.Y, "0") & cPen & _
                                        Format(PenC, "0") & cPen & "1")
                        End If

                        ' Third link, XH(4) to XH(3), in place of the other pattern's YH(4) to
                        ' XH(3).
                        P1 = Men(i).XH(4)
                        P2 = Men(i).XH(3)
                        CalTool.funCal_cvt(P1.X, P1.Y, xofs, yofs, mykX, mykY, Bairitu1, AX, AY, CP1.X, CP1.Y)
                        CalTool.funCal_cvt(P2.X, P2.Y, xofs, yofs, mykX, mykY, Bairitu1, AX, AY, CP2.X, CP2.Y)
                        If frmMain.GetIkeihoukou = 0 Then
                            PrintLine(FNum2, "L " & Format(CP1.Y, "0") & cPen & _
                                        Format(CP1.X, "0") & cPen & _
                                        Format(CP2.Y, "0") & cPen & _
                                        Format(CP2.X, "0") & cPen & _
                                        Format(PenC, "0") & cPen & "1")
                        Else
                            PrintLine(FNum2, "L " & Format(CP1.X, "0") & cPen & _
                                        Format(CP1.Y, "0") & cPen & _
                                        Format(CP2.X, "0") & cPen & _
                                        Format(CP2.Y, "0") & cPen & _
                                        Format(PenC, "0") & cPen & "1")
                        End If

                        ' Fourth link, YH(2) to YH(3), shared by both patterns.
                        P1 = Men(i).YH(2)
                        P2 = Men(i).YH(3)
                        CalTool.funCal_cvt(P1.X, P1.Y, xofs, yofs, mykX, mykY, Bairitu1, AX, AY, CP1.X, CP1.Y)
                        CalTool.funCal_cvt(P2.X, P2.Y, xofs, yofs, mykX, mykY, Bairitu1, AX, AY, CP2.X, CP2.Y)
                        If frmMain.GetIkeihoukou = 0 Then
                            PrintLine(FNum2, "L " & Format(CP1.Y, "0") & cPen & _
                                        Format(CP1.X, "0") & cPen & _
                                        Format(CP2.Y, "0") & cPen & _
                                        Format(CP2.X, "0") & cPen & _
                                        Format(PenC, "0") & cPen & "1")
                        Else
                            PrintLine(FNum2, "L " & Format(CP1.X, "0") & cPen & _
                                        Format(CP1.Y, "0") & cPen & _
                                        Format(CP2.X, "0") & cPen & _
                                        Format(CP2.Y, "0") & cPen & _
                                        Format(PenC, "0") & cPen & "1")
                        End If

                        ' Fifth link, XH(0) to XH(2), the fifteenth and last record for this face.
                        P1 = Men(i).XH(0)
                        P2 = Men(i).XH(2)
                        CalTool.funCal_cvt(P1.X, P1.Y, xofs, yofs, mykX, mykY, Bairitu1, AX, AY, CP1.X, CP1.Y)
                        CalTool.funCal_cvt(P2.X, P2.Y, xofs, yofs, mykX, mykY, Bairitu1, AX, AY, CP2.X, CP2.Y)
                        If frmMain.GetIkeihoukou = 0 Then
                            PrintLine(FNum2, "L " & Format(CP1.Y, "0") & cPen & _
                                        Format(CP1.X, "0") & cPen & _
                                        Format(CP2.Y, "0") & cPen & _
                                        Format(CP2.X, "0") & cPen & _
                                        Format(PenC, "0") & cPen & "1")
                        Else
                            PrintLine(FNum2, "L " & Format(CP1.X, "0") & cPen & _
                                        Format(CP1.Y, "0") & cPen & _
                                        Format(CP2.X, "0") & cPen & _
                                        Format(CP2.Y, "0") & cPen & _
                                        Format(PenC, "0") & cPen & "1")
                        End If

                    End If

                End If
            End If
        Next

        'Boy2Class
        If frmMain.GetKtype() = 2 Then
            ' These two horizontal lines span from KihonP2.X to KihonP1.X at KihonP4.Y - HMae and
            ' at KihonP4.Y - HMae - HAtu. Every pen 2 above is reset, so they draw with PenC 0.
            P1.X = KihonP2.X : P1.Y = KihonP4.Y - Keisya.HMae
            ' Both ends take the same Y, so the line is horizontal in model space, running from
            ' KihonP2.X to KihonP1.X.
            P2.X = KihonP1.X : P2.Y = KihonP4.Y - Keisya.HMae
            CalTool.funCal_cvt(P1.X, P1.Y, xofs, yofs, mykX, mykY, Bairitu1, AX, AY, CP1.X, CP1.Y)
            CalTool.funCal_cvt(P2.X, P2.Y, xofs, yofs, mykX, mykY, Bairitu1, AX, AY, CP2.X, CP2.Y)
            If frmMain.GetIkeihoukou = 0 Then
                PrintLine(FNum2, "L " & Format(CP1.Y, "0") & cPen & _
                            Format(CP1.X, "0") & cPen & _
                            Format(CP2.Y, "0") & cPen & _
                            Format(CP2.X, "0") & cPen & _
                            Format(PenC, "0") & cPen & "1")
            Else
                PrintLine(FNum2, "L " & Format(CP1.X, "0") & cPen & _
                            Format(CP1.Y, "0") & cPen & _
                            Format(CP2.X, "0") & cPen & _
                            Format(CP2.Y, "0") & cPen & _
                            Format(PenC, "0") & cPen & "1")
            End If

            ' This second line sits HAtu below the first, at the same Y as the KihonP4 cut used
            ' for the four-point splits. For example, KihonP4.Y 10, HMae 1.5 and HAtu 0.5 put the
            ' two lines at 8.5 and 8.
            P1.X = KihonP2.X : P1.Y = KihonP4.Y - Keisya.HMae - Keisya.HAtu
            P2.X = KihonP1.X : P2.Y = KihonP4.Y - Keisya.HMae - Keisya.HAtu
            CalTool.funCal_cvt(P1.X, P1.Y, xofs, yofs, mykX, mykY, Bairitu1, AX, AY, CP1.X, CP1.Y)
            CalTool.funCal_cvt(P2.X, P2.Y, xofs, yofs, mykX, mykY, Bairitu1, AX, AY, CP2.X, CP2.Y)
            If frmMain.GetIkeihoukou = 0 Then
                PrintLine(FNum2, "L " & Format(CP1.Y, "0") & cPen & _
                            Format(CP1.X, "0") & cPen & _
                            Format(CP2.Y, "0") & cPen & _
                            Format(CP2.X, "0") & cPen & _
                            Format(PenC, "0") & cPen & "1")
            Else
                PrintLine(FNum2, "L " & Format(CP1.X, "0") & cPen & _
                            Format(CP1.Y, "0") & cPen & _
                            Format(CP2.X, "0") & cPen & _
                            Format(CP2.Y, "0") & cPen & _
                            Format(PenC, "0") & cPen & "1")
            End If
        End If

        ' kab is computed only after all outlines and boundary lines are written. Only the slit
        ' and Kaku rectangles below use it.
        Dim kab As Double
        ' kab, which is Atu.Mae after funMarume, sets the slit depth: each rectangle runs from
        ' KihonP3.Y - kab up to KihonP3.Y.
        kab = Marume.funMarume(Atu.Mae, 0.001, 0)
        Dim kas As Double
        kas = Marume.funMarume(Atu.SokuHyou, 0.001, 0)

        ' The upper bound GetRNum1() - 1 is evaluated once, when the loop starts. A count of 0 or
        ' less writes no slit rectangles.
        For i = 0 To frmMain.GetRNum1() - 1
            ' A row whose SlitPar(i).N is 0 adds no rectangles.
            For k = 0 To SlitPar(i).N - 1

                ' For example, BSoutai 2.0, B 0.5, KihonP3.Y 20 and kab 0.3 give corners (2.0,
                ' 19.7) and (2.5, 20).
                P1.X = SlitPar(i).BSoutai(k)
                P1.Y = KihonP3.Y - kab
                P2.X = SlitPar(i).BSoutai(k) + SlitPar(i).B(k)
                P2.Y = KihonP3.Y

                ' For each slit, one Q record and two L records are written, always in that order:
                ' the rectangle, then its two diagonals.
                CalTool.funCal_cvt(P1.X, P1.Y, xofs, yofs, mykX, mykY, Bairitu1, AX, AY, CP1.X, CP1.Y)
                CalTool.funCal_cvt(P2.X, P2.Y, xofs, yofs, mykX, mykY, Bairitu1, AX, AY, CP2.X, CP2.Y)
                If frmMain.GetIkeihoukou = 0 Then
                    ' A Q record carries just the two converted corners and a fixed " 0 1" tail.
                    ' It never takes PenC, so the pen value used for the outlines does not affect
                    ' it.
                    PrintLine(FNum2, "Q " & Format(CP1.Y, "0") & cPen & _
                              Format(CP1.X, "0") & cPen & _
                              Format(CP2.Y, "0") & cPen & _
                              Format(CP2.X, "0") & " 0 1")
                Else
                    PrintLine(FNum2, "Q " & Format(CP1.X, "0") & cPen & _
                              Format(CP1.Y, "0") & cPen & _
                              Format(CP2.X, "0") & cPen & _
                              Format(CP2.Y, "0") & " 0 1")
                End If


                ' These two records draw both diagonals of the slit rectangle. The first joins the
                ' two converted corners. The second mixes their coordinates (CP2 first value with
                ' CP1 second value, and so on), which gives the opposite corners. That pairing
                ' only holds while the converted rectangle's sides run along the sheet axes; sK is
                ' only 90 or 180 here.
                If frmMain.GetIkeihoukou = 0 Then
                    ' First diagonal, from the first converted corner to the second. Like the Q
                    ' record, these L records end in a fixed " 0 1", so they also ignore PenC.
                    PrintLine(FNum2, "L " & Format(CP1.Y, "0") & cPen & _
                               Format(CP1.X, "0") & cPen & _
                               Format(CP2.Y, "0") & cPen & _
                               Format(CP2.X, "0") & " 0 1")
                    ' For example, converted corners (X 100, Y 200) and (X 300, Y 400) give the
                    ' first diagonal "L 200 100 400 300 0 1" and this one "L 400 100 200 300 0 1",
                    ' which joins the other two corners.
                    PrintLine(FNum2, "L " & Format(CP2.Y, "0") & cPen & _
                              Format(CP1.X, "0") & cPen & _
                              Format(CP1.Y, "0") & cPen & _
                              Format(CP2.X, "0") & " 0 1")
                Else
                    PrintLine(FNum2, "L " & Format(CP1.X, "0") & cPen & _
                              Format(CP1.Y, "0") & cPen & _
                              Format(CP2.X, "0") & cPen & _
                              Format(CP2.Y, "0") & " 0 1")
                    ' This is the same crossing for the X-first layout: from (CP2.X, CP1.Y) to
                    ' (CP1.X, CP2.Y).
                    PrintLine(FNum2, "L " & Format(CP2.X, "0") & cPen & _
                              Format(CP1.Y, "0") & cPen & _
                              Format(CP1.X, "0") & cPen & _
                              Format(CP2.Y, "0") & " 0 1")
                End If

            Next
        Next

        ' The Kaku rectangles need at least two RNum1 rows. The loop runs GetRNum1() - 1 times, so
        ' 3 rows give columns 0 and 1.
        If frmMain.GetRNum1() >= 2 Then
            ' ri, read from Atu.KakuY, is the width given to every Kaku rectangle; it is added to
            ' the column's X.
            Dim ri As Double
            ri = Atu.KakuY

            For i = 0 To frmMain.GetRNum1() - 2 'カクは全てでなく左から２スロット
                ' The column's X comes from GetKaku(i, 0, 2) and is not changed inside the k loop.
                ' So all SlitPar_K rectangles in one column share this left edge and the width ri.
                P1.X = frmMain.GetKaku(i, 0, 2)
                ' This Y is replaced on the first pass of the k loop below, so only P1.X carries
                ' into the rectangles.
                P1.Y = KihonP3.Y - kab

                ' SlitPar_K is one shared set of offsets, so every column gets the same N
                ' rectangles at the same heights. If N is 0, the columns write nothing.
                For k = 0 To SlitPar_K.N - 1
                    P1.X = P1.X
                    ' SlitPar_K offsets are measured downward from KihonP3.Y. For example,
                    ' KihonP3.Y 20, BSoutai 1 and B 0.4 give a span from 18.6 to 19.
                    P1.Y = KihonP3.Y - SlitPar_K.BSoutai(k) - SlitPar_K.B(k)
                    ' For example, a column X of 5 and ri 0.2 give a rectangle from X 5 to X 5.2,
                    ' spanning the Y range worked out above.
                    P2.X = P1.X + ri
                    P2.Y = KihonP3.Y - SlitPar_K.BSoutai(k)
                    CalTool.funCal_cvt(P1.X, P1.Y, xofs, yofs, mykX, mykY, Bairitu1, AX, AY, CP1.X, CP1.Y)
                    CalTool.funCal_cvt(P2.X, P2.Y, xofs, yofs, mykX, mykY, Bairitu1, AX, AY, CP2.X, CP2.Y)
                    If frmMain.GetIkeihoukou = 0 Then
                        PrintLine(FNum2, "Q " & Format(CP1.Y, "0") & cPen & _
                                  Format(CP1.X, "0") & cPen & _
                                  Format(CP2.Y, "0") & cPen & _
                                  Format(CP2.X, "0") & " 0 1")
                    Else
                        PrintLine(FNum2, "Q " & Format(CP1.X, "0") & cPen & _
                                  Format(CP1.Y, "0") & cPen & _
                                  Format(CP2.X, "0") & cPen & _
                                  Format(CP2.Y, "0") & " 0 1")
                    End If
                    ' As with the slits, each Kaku rectangle is followed by its two diagonals, so
                    ' every k writes three records.
                    If frmMain.GetIkeihoukou = 0 Then
                        PrintLine(FNum2, "L " & Format(CP1.Y, "0") & cPen & _
                                  Format(CP1.X, "0") & cPen & _
                                  Format(CP2.Y, "0") & cPen & _
                                  Format(CP2.X, "0") & " 0 1")
                        PrintLine(FNum2, "L " & Format(CP2.Y, "0") & cPen & _
                                  Format(CP1.X, "0") & cPen & _
                                  Format(CP1.Y, "0") & cPen & _
                                  Format(CP2.X, "0") & " 0 1")
                    Else
                        PrintLine(FNum2, "L " & Format(CP1.X, "0") & cPen & _
                                  Format(CP1.Y, "0") & cPen & _
                                  Format(CP2.X, "0") & cPen & _
                                  Format(CP2.Y, "0") & " 0 1")
                        PrintLine(FNum2, "L " & Format(CP2.X, "0") & cPen & _
                                  Format(CP1.Y, "0") & cPen & _
                                  Format(CP1.X, "0") & cPen & _
                                  Format(CP2.Y, "0") & " 0 1")
                    End If

                Next
            Next
        End If

        ' Nothing in this function changes ixx, so every bottom-chain dimension passes 0 in that
        ' argument.
        Dim ixx As Integer
        Dim k2 As Integer

        ' PenC2 is 1 for the bottom chain and is set to 0 before the side and overall dimensions.
        Dim PenC2 As Integer = 1

        Dim x1 As Integer

        ' pchX is recomputed from the model points just before every DrawSunpo_PZK call. It is
        ' passed as its own argument, next to the converted ends.
        Dim pchX As Double

        x1 = 0

        ixx = 0
        k2 = 0

        ' pKk is a 0/1 flag that turns 1 once any slit has been measured. Until then pchP3 holds
        ' nothing usable, so pchP3 is read only when pKk is 1.
        pKk = 0

        ' Rows are walked in index order, and slits within a row in k order. That order fixes both
        ' the order of the dimension records and which slit end starts each gap.
        For i = 0 To frmMain.GetRNum1() - 1

            ' An N of 0 or less skips the row. pKk and pchP3 then keep whatever the previous
            ' non-empty row left in them.
            If SlitPar(i).N > 0 Then

                For k = 0 To SlitPar(i).N - 1

                    ' The bottom dimensions form one chain: gap, slit width, gap, slit width and
                    ' so on, closed by a gap to KihonPF4. The first gap starts at KihonPF3 and
                    ' later gaps start at the end of the previous slit. For example, with PF3.X 0,
                    ' slits at 2 (width 1) and 5 (width 1) and PF4.X 10, the pieces are 2, 1, 2, 1
                    ' and 4. The chain only joins end to end when slits come in ascending BSoutai
                    ' order across i and k.
                    If pKk = 0 Then
                        P1 = KihonPF3
                    Else
                        ' Later gaps start at the stored end of the previous slit, which already
                        ' has Y = KihonPF3.Y.
                        P1 = pchP3
                    End If

                    ' The gap ends at the slit's left edge, BSoutai(k).
                    P2.X = SlitPar(i).BSoutai(k)
                    ' All bottom-chain points take KihonPF3.Y, so the gaps and widths lie on one
                    ' line even though the slit rectangles were placed at KihonP3.Y.
                    P2.Y = KihonPF3.Y
                    CalTool.funCal_cvt(P1.X, P1.Y, xofs, yofs, mykX, mykY, Bairitu1, AX, AY, CP1.X, CP1.Y)
                    CalTool.funCal_cvt(P2.X, P2.Y, xofs, yofs, mykX, mykY, Bairitu1, AX, AY, CP2.X, CP2.Y)

                    ' pchX is taken from the model points, not the converted sheet points. It
                    ' passes through funMarume and is multiplied by 1000, so it does not depend on
                    ' Bairitu1. For example, a rounded value of 1.25 becomes 1250.
                    pchX = Marume.funMarume(BRINERIACal.GetSunpoValue(P1.X, P1.Y, P2.X, P2.Y), 0.001, 0) * 1000

                    ' Every gap in the chain, including the closing one after the loop, passes 0
                    ' in the seventh argument; only slit widths pass 1.
                    DrawSunpo_PZK(CP1.X, CP1.Y, CP2.X, CP2.Y, "", pchX, _
                                      0, ixx, FNum2, frmMain.GetIkeihoukou(), PenC2, 0, 2, 0, 0, 0, 0, 0)

                    ' The slit piece starts where the gap just measured ended. With BSoutai 2 and
                    ' B 1, the gap ends at 2 and the slit piece runs from 2 to 3.
                    P1.X = SlitPar(i).BSoutai(k)
                    P1.Y = KihonPF3.Y

                    P2.X = SlitPar(i).BSoutai(k) + SlitPar(i).B(k)
                    P2.Y = KihonPF3.Y

                    CalTool.funCal_cvt(P1.X, P1.Y, xofs, yofs, mykX, mykY, Bairitu1, AX, AY, CP1.X, CP1.Y)
                    CalTool.funCal_cvt(P2.X, P2.Y, xofs, yofs, mykX, mykY, Bairitu1, AX, AY, CP2.X, CP2.Y)

                    ' For the slit piece, the value comes from the span BSoutai to BSoutai + B,
                    ' still on the KihonPF3.Y line.
                    pchX = Marume.funMarume(BRINERIACal.GetSunpoValue(P1.X, P1.Y, P2.X, P2.Y), 0.001, 0) * 1000

                    ' This call differs from the gap call above only in the seventh argument, 1
                    ' here instead of 0.
                    DrawSunpo_PZK(CP1.X, CP1.Y, CP2.X, CP2.Y, "", pchX, _
                                      1, ixx, FNum2, frmMain.GetIkeihoukou(), PenC2, 0, 2, 0, 0, 0, 0, 0)

                    ' The end of this slit becomes the start of the next gap, and of the closing
                    ' gap after the loop.
                    pchP3 = P2
                    ' pKk is set after every slit, not only the first. The flag matters only for
                    ' the first gap of the chain and for the closing gap.
                    pKk = 1
                Next
            End If
        Next

        ' With no slits at all, the chain is a single dimension from KihonPF3 to KihonPF4.
        If pKk = 0 Then
            P1 = KihonPF3 : P2 = KihonPF4
        Else
            ' Otherwise the closing gap starts at the end of the last slit visited. In the
            ' bottom-chain example that end is 6, which gives the final piece of 4 up to
            ' KihonPF4.X 10.
            P1 = pchP3 : P2 = KihonPF4
        End If
        CalTool.funCal_cvt(P1.X, P1.Y, xofs, yofs, mykX, mykY, Bairitu1, AX, AY, CP1.X, CP1.Y)
        CalTool.funCal_cvt(P2.X, P2.Y, xofs, yofs, mykX, mykY, Bairitu1, AX, AY, CP2.X, CP2.Y)
        pchX = Marume.funMarume(BRINERIACal.GetSunpoValue(P1.X, P1.Y, P2.X, P2.Y), 0.001, 0) * 1000

        DrawSunpo_PZK(CP1.X, CP1.Y, CP2.X, CP2.Y, "", pchX, _
                                      0, ixx, FNum2, frmMain.GetIkeihoukou(), PenC2, 0, 2, 0, 0, 0, 0, 0)

        'Left(0).xh.y  ----> Left(0).YH.Y 間 数表記 SunpoDraw

        PenC2 = 0
        ' k2 passes the orientation to the side dimensions; the bottom chain passed 0 in that
        ' slot.
        k2 = frmMain.GetIkeihoukou()

        ' The side chain lies on X = KihonP1.X and starts from KihonP1 up to GetKaku(0, 1, 0).
        ' Index 0 is read here whatever GetRNumA() returns.
        P1.X = KihonP1.X
        ' The first side piece runs from GetKaku(0, 1, 0) to KihonP1, and both ends share
        ' KihonP1.X.
        P1.Y = frmMain.GetKaku(0, 1, 0)

        P2 = KihonP1
        CalTool.funCal_cvt(P1.X, P1.Y, xofs, yofs, mykX, mykY, Bairitu1, AX, AY, CP1.X, CP1.Y)
        CalTool.funCal_cvt(P2.X, P2.Y, xofs, yofs, mykX, mykY, Bairitu1, AX, AY, CP2.X, CP2.Y)
        pchX = Marume.funMarume(BRINERIACal.GetSunpoValue(P1.X, P1.Y, P2.X, P2.Y), 0.001, 0) * 1000

        ' The side dimensions pass x1, which is 0 here, and k2 in the two slots where the bottom
        ' chain passed ixx and a literal 0.
        DrawSunpo_PZK(CP1.X, CP1.Y, CP2.X, CP2.Y, "", pchX, _
                                      0, x1, FNum2, frmMain.GetIkeihoukou(), PenC2, k2, 2, 0, 0, 0, 0, 0)

        ' The side chain runs KihonP1, Kaku(0,1), Kaku(0,0), Kaku(1,1), Kaku(1,0) and so on to
        ' KihonP3, one dimension per step. For example, two Kaku spans give five dimensions.
        For i = 0 To frmMain.GetRNumA() - 1

            ' Span i runs from GetKaku(i, 0, 0) to GetKaku(i, 1, 0), with both ends on KihonP1.X.
            P1.X = KihonP1.X
            P1.Y = frmMain.GetKaku(i, 0, 0)
            P2.X = KihonP1.X
            P2.Y = frmMain.GetKaku(i, 1, 0)

            CalTool.funCal_cvt(P1.X, P1.Y, xofs, yofs, mykX, mykY, Bairitu1, AX, AY, CP1.X, CP1.Y)
            CalTool.funCal_cvt(P2.X, P2.Y, xofs, yofs, mykX, mykY, Bairitu1, AX, AY, CP2.X, CP2.Y)
            pchX = Marume.funMarume(BRINERIACal.GetSunpoValue(P1.X, P1.Y, P2.X, P2.Y), 0.001, 0) * 1000

            DrawSunpo_PZK(CP1.X, CP1.Y, CP2.X, CP2.Y, "", pchX, _
                             0, x1, FNum2, frmMain.GetIkeihoukou(), PenC2, k2, 2, 0, 0, 0, 0, 0)

            ' The gap to the next span is skipped for the last span, because the closing piece to
            ' KihonP3 below takes its place.
            If i < frmMain.GetRNumA() - 1 Then

                ' The gap joins this span's GetKaku(i, 0, 0) end to the next span's GetKaku(i + 1,
                ' 1, 0) end, and the later span's point is written first.
                P1.X = KihonP1.X
                P1.Y = frmMain.GetKaku(i + 1, 1, 0)

                P2.X = KihonP1.X
                P2.Y = frmMain.GetKaku(i, 0, 0)

                CalTool.funCal_cvt(P1.X, P1.Y, xofs, yofs, mykX, mykY, Bairitu1, AX, AY, CP1.X, CP1.Y)
                CalTool.funCal_cvt(P2.X, P2.Y, xofs, yofs, mykX, mykY, Bairitu1, AX, AY, CP2.X, CP2.Y)
                pchX = Marume.funMarume(BRINERIACal.GetSunpoValue(P1.X, P1.Y, P2.X, P2.Y), 0.001, 0) * 1000

                DrawSunpo_PZK(CP1.X, CP1.Y, CP2.X, CP2.Y, "", pchX, _
                                0, x1, FNum2, frmMain.GetIkeihoukou(), PenC2, k2, 2, 0, 0, 0, 0, 0)
            End If
        Next

        ' The closing side piece uses KihonP3.X for both ends, not KihonP1.X like the rest of the
        ' side chain. It joins KihonP3 to the last span's GetKaku(…, 0, 0) point.
        P1 = KihonP3
        ' If GetRNumA() is 0, the loop above is skipped and this line asks GetKaku for index -1.
        P2.X = KihonP3.X : P2.Y = frmMain.GetKaku(frmMain.GetRNumA() - 1, 0, 0)

        CalTool.funCal_cvt(P1.X, P1.Y, xofs, yofs, mykX, mykY, Bairitu1, AX, AY, CP1.X, CP1.Y)
        CalTool.funCal_cvt(P2.X, P2.Y, xofs, yofs, mykX, mykY, Bairitu1, AX, AY, CP2.X, CP2.Y)
        pchX = Marume.funMarume(BRINERIACal.GetSunpoValue(P1.X, P1.Y, P2.X, P2.Y), 0.001, 0) * 1000

        DrawSunpo_PZK(CP1.X, CP1.Y, CP2.X, CP2.Y, "", pchX, _
                      0, x1, FNum2, frmMain.GetIkeihoukou(), PenC2, k2, 2, 0, 0, 0, 0, 0)

        ' x1 is 0 for the side chain, 1 for the FuType group, and 2 afterwards if that group ran.
        ' It goes in the same argument slot as ixx does for the bottom chain.
        x1 = x1 + 1

        ' The group runs when either FuType is 0 or more, and KihonP3 to KihonP1 is always drawn
        ' inside it. FuType(1) adds KihonP1 to KihonPF1, and FuType(0) adds KihonPF3 to KihonP3.
        If frmMain.GetFuType(0) >= 0 Or _
        frmMain.GetFuType(1) >= 0 Then

            ' PenC2 and k2 already hold 0 and the orientation from the side chain. Setting them
            ' again here keeps this group independent of what ran before it.
            PenC2 = 0
            k2 = frmMain.GetIkeihoukou()
            If frmMain.GetFuType(1) >= 0 Then

                ' KihonP1 to KihonPF1, written only when GetFuType(1) is 0 or more.
                P1 = KihonP1 : P2 = KihonPF1
                CalTool.funCal_cvt(P1.X, P1.Y, xofs, yofs, mykX, mykY, Bairitu1, AX, AY, CP1.X, CP1.Y)
                CalTool.funCal_cvt(P2.X, P2.Y, xofs, yofs, mykX, mykY, Bairitu1, AX, AY, CP2.X, CP2.Y)
                pchX = Marume.funMarume(BRINERIACal.GetSunpoValue(P1.X, P1.Y, P2.X, P2.Y), 0.001, 0) * 1000

                DrawSunpo_PZK(CP1.X, CP1.Y, CP2.X, CP2.Y, "", pchX, _
                      0, x1, FNum2, frmMain.GetIkeihoukou(), PenC2, k2, 2, 0, 0, 0, 0, 0)
            End If

            ' For example, FuType(0) -1 and FuType(1) 0 give two dimensions in this group: KihonP1
            ' to KihonPF1, and KihonP3 to KihonP1.
            P1 = KihonP3 : P2 = KihonP1
            CalTool.funCal_cvt(P1.X, P1.Y, xofs, yofs, mykX, mykY, Bairitu1, AX, AY, CP1.X, CP1.Y)
            CalTool.funCal_cvt(P2.X, P2.Y, xofs, yofs, mykX, mykY, Bairitu1, AX, AY, CP2.X, CP2.Y)
            pchX = Marume.funMarume(BRINERIACal.GetSunpoValue(P1.X, P1.Y, P2.X, P2.Y), 0.001, 0) * 1000

            DrawSunpo_PZK(CP1.X, CP1.Y, CP2.X, CP2.Y, "", pchX, _
              0, x1, FNum2, frmMain.GetIkeihoukou(), PenC2, k2, 2, 0, 0, 0, 0, 0)

            If frmMain.GetFuType(0) >= 0 Then
                ' KihonPF3 to KihonP3, written only when GetFuType(0) is 0 or more. With both
                ' FuType values at 0 or more, the group writes three dimensions.
                P1 = KihonPF3 : P2 = KihonP3
                CalTool.funCal_cvt(P1.X, P1.Y, xofs, yofs, mykX, mykY, Bairitu1, AX, AY, CP1.X, CP1.Y)
                CalTool.funCal_cvt(P2.X, P2.Y, xofs, yofs, mykX, mykY, Bairitu1, AX, AY, CP2.X, CP2.Y)
                pchX = Marume.funMarume(BRINERIACal.GetSunpoValue(P1.X, P1.Y, P2.X, P2.Y), 0.001, 0) * 1000

                DrawSunpo_PZK(CP1.X, CP1.Y, CP2.X, CP2.Y, "", pchX, _
              0, x1, FNum2, frmMain.GetIkeihoukou(), PenC2, k2, 2, 0, 0, 0, 0, 0)

            End If
            ' x1 moves to 2 only when the group ran, so the overall dimension below passes 2 after
            ' the group and 1 without it.
            x1 = x1 + 1
        End If


        ' The overall KihonPF3 to KihonPF1 dimension is always drawn, with x1 at 1 or 2 depending
        ' on the FuType group.
        PenC2 = 0
        ' k2 is set to the orientation again; it already holds that value whether or not the
        ' FuType group ran.
        k2 = frmMain.GetIkeihoukou()
        ' Unlike the chain pieces above, this dimension spans from KihonPF3 straight to KihonPF1
        ' in one record.
        P1 = KihonPF3 : P2 = KihonPF1
        CalTool.funCal_cvt(P1.X, P1.Y, xofs, yofs, mykX, mykY, Bairitu1, AX, AY, CP1.X, CP1.Y)
        CalTool.funCal_cvt(P2.X, P2.Y, xofs, yofs, mykX, mykY, Bairitu1, AX, AY, CP2.X, CP2.Y)
        pchX = Marume.funMarume(BRINERIACal.GetSunpoValue(P1.X, P1.Y, P2.X, P2.Y), 0.001, 0) * 1000

        ' This is the last record in the data file; nothing more is written before the files are
        ' closed.
        DrawSunpo_PZK(CP1.X, CP1.Y, CP2.X, CP2.Y, "", pchX, _
              0, x1, FNum2, frmMain.GetIkeihoukou(), PenC2, k2, 2, 0, 0, 0, 0, 0)

        ' FileClose flushes buffered output. Both files must be closed before anything reads them.
        Finally
        ' FNum2 is 0 only when the code never reached its FreeFile, for example when a header
        ' PrintLine threw. Closing is skipped in that case.
        If FNum2 <> 0 Then FileClose(FNum2)
        ' FNum1 is closed without a test, because the Try is entered only after FNum1 has been
        ' opened.
        FileClose(FNum1)
        End Try
        ' The function returns 0 whenever it reaches this point; an exception from file I/O goes
        ' to the caller instead.
        Return 0
    End Function

End Module
