Option Strict Off
Option Explicit On

Imports System.Math

Partial Module PLT
    'Slitの呼出先の変わり
    Public Function HeimenZu_Slit_PLT()
        ' Output mode truncates any existing Test平面図Slit.PLT. The same path is written into
        ' DXF_CONV.TMP, so a rename must be made in both places.
        Dim ff As Integer = FreeFile()
        '出力ファイルのオープン
        FileOpen(ff, BRINERIA_PATH & "\Test平面図Slit.PLT", OpenMode.Output)
        ' The header is a title line followed by sheet lines. SZ and EM carry 841 by 594, the same
        ' numbers as width and height below, and those numbers set the half-sheet offsets, so
        ' change them together.
        PrintLine(ff, "平面図Slit")
        ' All header records are written before the first DL record, because the passes below only
        ' append DL lines; a new header record has to go in this block to stay ahead of them.
        PrintLine(ff, "SC100,0,0")
        PrintLine(ff, "EM0,0,841,594")
        PrintLine(ff, "SZ841,594")
        ' Each LT record has four numeric fields and then a name with its dash pattern, which is
        ' written exactly as given. Their fourth fields run 1, 2, 3 and 4 across the four records,
        ' while the LY records below use 1, 2 and 3 in that position.
        PrintLine(ff, "LT1,1,1,1,DOT10 - 10")
        PrintLine(ff, "LT2,2,2,2,HIDDEN20 - 20")
        PrintLine(ff, "LT10,1,3,3,CENTER100 - 10")
        PrintLine(ff, "LT10,1,4,4,PHANTOM100 - 10")
        ' The three LY records share 7 and 25 in their first and third fields. Only the last one
        ' has 1 in its second field, and each ends with its own layer text.
        PrintLine(ff, "LY7,0,25,1,ブロック線実線")
        PrintLine(ff, "LY7,0,25,2,ブロック線点線")
        PrintLine(ff, "LY7,1,25,3,ブロック線破線")

        ' Both sizes start as Integers equal to the SZ values. The / operator always divides in
        ' floating point, so 841 / 2 gives 420.5 instead of the 420 that integer division with \
        ' would give; keep / if these expressions are edited.
        Dim height As Integer = 594
        Dim width As Integer = 841

        ' KihonX and KihonY hold the drawing center in model units. They are set once and passed
        ' unchanged to every funCal_cvt call, so every point in the file is converted against the
        ' same center.
        Dim KihonX As Double
        Dim KihonY As Double
        ' WidthKeisan and HeightKeisan hold the half-sheet offsets. They are set once in the If
        ' below, never changed afterwards, and reach every conversion as arguments.
        Dim WidthKeisan As Double
        Dim HeightKeisan As Double
        ' KakudoKeisan is set to 180 or 90 below and is read only once more, when its Cos and Sin
        ' are taken; nothing passes the angle itself to funCal_cvt.
        Dim KakudoKeisan As Double
        Dim analysis As Double = 0.1
        ' GetIkeihoukou() chooses the rotation angle here once. It is then called again at every
        ' DL line to choose the axis order. It must return the same value for the whole call, or
        ' lines rotated for one direction are written with the other direction's axis order.
        If frmMain.GetIkeihoukou() = 0 Then
            ' The center is the midpoint between KihonPF1.X and the larger of KihonPF2.X and
            ' KihonPF4.X, and between KihonPF1.Y and KihonPF3.Y. For example PF1=(0,0),
            ' PF2.X=1200, PF4.X=1000 and PF3.Y=800 give (600,400). Both directions use the same
            ' center.
            KihonX = (KihonPF1.X + Max(KihonPF2.X, KihonPF4.X)) / 2
            KihonY = (KihonPF1.Y + KihonPF3.Y) / 2
            ' Direction 0 takes the half-sheet offsets with width and height swapped, 594/2=297
            ' and 841/2=420.5, and an angle of 180. The other direction uses 420.5 and 297 with
            ' 90. These values go into every funCal_cvt call.
            WidthKeisan = height / 2
            HeightKeisan = width / 2
            KakudoKeisan = 180 'π
        Else
            ' The center is the same formula as in the direction-0 branch and is computed nowhere
            ' else, so a change to the center rule has to be made in both branches.
            KihonX = (KihonPF1.X + Max(KihonPF2.X, KihonPF4.X)) / 2
            KihonY = (KihonPF1.Y + KihonPF3.Y) / 2
            WidthKeisan = width / 2
            HeightKeisan = height / 2
            KakudoKeisan = 90
        End If
        ' The offsets above were taken while height and width still held 594 and 841, so this
        ' subtraction leaves WidthKeisan and HeightKeisan unchanged. Moving these two lines above
        ' the If would shift every plotted point.
        height -= 1400
        width -= 1400

        ' ZureZumen is a Const, so the scale cannot change at run time; editing it resizes every
        ' line in the file at once, since every conversion receives the same nori.
        Const ZureZumen As Double = 10   'ずれた図面の大きさ

        Dim CosKakudo As Double
        Dim SinKakudo As Double
        Dim WidthNori As Integer = width
        Dim HeightNori As Integer = height
        Dim MaxX As Double = Max(KihonPF2.X, KihonPF4.X) * (1 + analysis)
        Dim MaxY As Double = KihonPF3.Y * (1 + analysis)
        Dim noriW As Double = WidthNori / MaxY
        Dim noriH As Double = HeightNori / MaxX
        Dim nori As Double
        If noriW < noriH Then
            nori = noriW
        Else
            nori = noriH
        End If
        ' Every conversion below uses this fixed scale of ZureZumen, 10.
        nori = ZureZumen

        ' Cos and Sin are computed once from KakudoKeisan and shared by every conversion below.
        CosKakudo = Cos(Radians((KakudoKeisan)))
        ' Sin comes from the same KakudoKeisan as Cos, so the pair always describes one angle.
        ' funCal_cvt receives both values, not the angle.
        SinKakudo = Sin(Radians((KakudoKeisan)))
        ' KPtmp1 and KPtmp2 hold the model-space endpoints of the current line. They are
        ' reassigned before each pair of conversions, sometimes whole and sometimes one field at a
        ' time, so any new line has to set both X and Y of both points before converting, or it
        ' picks up a coordinate left from an earlier line.
        Dim KPtmp1 As PointF_
        Dim KPtmp2 As PointF_
        ' ArrowP1 and ArrowP2 receive the converted endpoints and are read by the very next
        ' PrintLine. Every line converts both endpoints again before printing, so no record reads
        ' values left from a previous line.
        Dim ArrowP1 As PointF_
        Dim ArrowP2 As PointF_
        ' j drives both panel loops in turn. Each For restarts it at 0, so nothing carries over
        ' from the outline pass to the reinforcement pass.
        Dim j As Integer
        Dim symbol As String
        ' symbol separates only the four coordinates in each DL record. The fixed fields before
        ' them use literal commas in the string, so changing symbol alone would leave records with
        ' mixed separators.
        symbol = ","
        ' LineKind+1 becomes the line-kind field of each DL record. 0 writes 1 and 2 writes 3,
        ' which match the fourth field of the LY lines named ブロック線実線 and ブロック線破線. Every stretch
        ' below that sets LineKind to 2 sets it back to 0 afterwards. Leaving out one reset would
        ' write every later line in the file as kind 3.
        Dim LineKind As Integer = 0
        '型式の切れ目線
        For j = 0 To MenN - 1
            ' The outline pass covers every panel except Type 1 and Type 4. Type 1 panels are
            ' drawn by the reinforcement pass below, and Type 4 panels get no lines anywhere in
            ' this function. An N other than 3, 4 or 5 draws nothing.
            If Men(j).Type <> 1 And Men(j).Type <> 4 Then
                ' Men is read at indexes 0 to MenN-1, so it must hold at least MenN entries. A
                ' MenN of 0 or less skips the loop body and writes no outline at all. The shape is
                ' chosen from N alone, not from how many points P holds.
                If Men(j).N = 3 Then
                    '3角
                    KPtmp1 = Men(j).P(0)
                    ' The triangle is closed as P0–P1, P1–P2, P2–P0, so P(0) to P(2) must be set.
                    KPtmp2 = Men(j).P(1)
                    ' Both endpoints go through funCal_cvt with the same center, angle, scale and
                    ' offsets. Its last two arguments receive the converted point, which the
                    ' following DL line writes.
                    funCal_cvt(KPtmp1.X, KPtmp1.Y, KihonX, KihonY, CosKakudo, SinKakudo, nori, WidthKeisan, HeightKeisan, ArrowP1.X, ArrowP1.Y)
                    funCal_cvt(KPtmp2.X, KPtmp2.Y, KihonX, KihonY, CosKakudo, SinKakudo, nori, WidthKeisan, HeightKeisan, ArrowP2.X, ArrowP2.Y)
                    If frmMain.GetIkeihoukou() = 0 Then
                        ' Every DL record has the same layout: "DL0", then the line kind, then
                        ' three -1 fields, then x1,y1,x2,y2 joined by symbol. For direction 0 the
                        ' converted X and Y trade places and the new Y is negated. With
                        ' ArrowP1=(12.5,30), ArrowP2=(40,30) and LineKind 0 this writes
                        ' "DL0,1,-1,-1,-1,30,-12.5,30,-40". Every line in this function repeats
                        ' this pair of statements, so a change to the record layout must be made
                        ' at all of them.
                        PrintLine(ff, "DL0," & CStr(LineKind + 1) & ",-1,-1,-1," & ArrowP1.Y & symbol & -ArrowP1.X & symbol & ArrowP2.Y & symbol & -ArrowP2.X)
                    Else
                        ' The other direction keeps the axis order and only negates Y, so the same
                        ' points give "DL0,1,-1,-1,-1,12.5,-30,40,-30". Doubles joined with & are
                        ' formatted with the current culture, so the comma-separated record only
                        ' stays parseable where the decimal separator is not a comma.
                        PrintLine(ff, "DL0," & CStr(LineKind + 1) & ",-1,-1,-1," & ArrowP1.X & symbol & -ArrowP1.Y & symbol & ArrowP2.X & symbol & -ArrowP2.Y)
                    End If

                    ' This is the second triangle edge, P1 to P2. P1 is converted again instead of
                    ' reusing ArrowP2 from the previous edge. Shared corners meet on the sheet
                    ' only because every conversion takes identical parameters.
                    KPtmp1 = Men(j).P(1)
                    KPtmp2 = Men(j).P(2)
                    funCal_cvt(KPtmp1.X, KPtmp1.Y, KihonX, KihonY, CosKakudo, SinKakudo, nori, WidthKeisan, HeightKeisan, ArrowP1.X, ArrowP1.Y)
                    funCal_cvt(KPtmp2.X, KPtmp2.Y, KihonX, KihonY, CosKakudo, SinKakudo, nori, WidthKeisan, HeightKeisan, ArrowP2.X, ArrowP2.Y)
                    If frmMain.GetIkeihoukou() = 0 Then
                        PrintLine(ff, "DL0," & CStr(LineKind + 1) & ",-1,-1,-1," & ArrowP1.Y & symbol & -ArrowP1.X & symbol & ArrowP2.Y & symbol & -ArrowP2.X)
                    Else
                        PrintLine(ff, "DL0," & CStr(LineKind + 1) & ",-1,-1,-1," & ArrowP1.X & symbol & -ArrowP1.Y & symbol & ArrowP2.X & symbol & -ArrowP2.Y)
                    End If

                    ' This is the closing edge, P2 back to P0. Without it the triangle outline
                    ' would be open on one side, since each edge is its own DL record and the file
                    ' has no closed-shape record.
                    KPtmp1 = Men(j).P(2)
                    KPtmp2 = Men(j).P(0)
                    funCal_cvt(KPtmp1.X, KPtmp1.Y, KihonX, KihonY, CosKakudo, SinKakudo, nori, WidthKeisan, HeightKeisan, ArrowP1.X, ArrowP1.Y)
                    funCal_cvt(KPtmp2.X, KPtmp2.Y, KihonX, KihonY, CosKakudo, SinKakudo, nori, WidthKeisan, HeightKeisan, ArrowP2.X, ArrowP2.Y)
                    If frmMain.GetIkeihoukou() = 0 Then
                        PrintLine(ff, "DL0," & CStr(LineKind + 1) & ",-1,-1,-1," & ArrowP1.Y & symbol & -ArrowP1.X & symbol & ArrowP2.Y & symbol & -ArrowP2.X)
                    Else
                        PrintLine(ff, "DL0," & CStr(LineKind + 1) & ",-1,-1,-1," & ArrowP1.X & symbol & -ArrowP1.Y & symbol & ArrowP2.X & symbol & -ArrowP2.Y)
                    End If
                ElseIf Men(j).N = 4 Then
                    '4角
                    KPtmp1 = Men(j).P(0)
                    ' Quad corners are stored so that the perimeter runs P0, P1, P3, P2. The edges
                    ' are therefore P0–P1, P1–P3, P3–P2 and P2–P0, and joining P1 to P2 directly
                    ' would cross the panel.
                    KPtmp2 = Men(j).P(1)
                    funCal_cvt(KPtmp1.X, KPtmp1.Y, KihonX, KihonY, CosKakudo, SinKakudo, nori, WidthKeisan, HeightKeisan, ArrowP1.X, ArrowP1.Y)
                    funCal_cvt(KPtmp2.X, KPtmp2.Y, KihonX, KihonY, CosKakudo, SinKakudo, nori, WidthKeisan, HeightKeisan, ArrowP2.X, ArrowP2.Y)
                    If frmMain.GetIkeihoukou() = 0 Then
                        PrintLine(ff, "DL0," & CStr(LineKind + 1) & ",-1,-1,-1," & ArrowP1.Y & symbol & -ArrowP1.X & symbol & ArrowP2.Y & symbol & -ArrowP2.X)
                    Else
                        PrintLine(ff, "DL0," & CStr(LineKind + 1) & ",-1,-1,-1," & ArrowP1.X & symbol & -ArrowP1.Y & symbol & ArrowP2.X & symbol & -ArrowP2.Y)
                    End If

                    ' This is the second quad edge, P1 to P3. It follows the stored perimeter
                    ' order, not the index order.
                    KPtmp1 = Men(j).P(1)
                    KPtmp2 = Men(j).P(3)
                    funCal_cvt(KPtmp1.X, KPtmp1.Y, KihonX, KihonY, CosKakudo, SinKakudo, nori, WidthKeisan, HeightKeisan, ArrowP1.X, ArrowP1.Y)
                    funCal_cvt(KPtmp2.X, KPtmp2.Y, KihonX, KihonY, CosKakudo, SinKakudo, nori, WidthKeisan, HeightKeisan, ArrowP2.X, ArrowP2.Y)
                    If frmMain.GetIkeihoukou() = 0 Then
                        PrintLine(ff, "DL0," & CStr(LineKind + 1) & ",-1,-1,-1," & ArrowP1.Y & symbol & -ArrowP1.X & symbol & ArrowP2.Y & symbol & -ArrowP2.X)
                    Else
                        PrintLine(ff, "DL0," & CStr(LineKind + 1) & ",-1,-1,-1," & ArrowP1.X & symbol & -ArrowP1.Y & symbol & ArrowP2.X & symbol & -ArrowP2.Y)
                    End If

                    ' This is the third edge, P3 to P2. If the corners were ever stored in plain
                    ' perimeter order, this pairing would draw a diagonal across the panel instead
                    ' of a side.
                    KPtmp1 = Men(j).P(3)
                    KPtmp2 = Men(j).P(2)
                    funCal_cvt(KPtmp1.X, KPtmp1.Y, KihonX, KihonY, CosKakudo, SinKakudo, nori, WidthKeisan, HeightKeisan, ArrowP1.X, ArrowP1.Y)
                    funCal_cvt(KPtmp2.X, KPtmp2.Y, KihonX, KihonY, CosKakudo, SinKakudo, nori, WidthKeisan, HeightKeisan, ArrowP2.X, ArrowP2.Y)
                    If frmMain.GetIkeihoukou() = 0 Then
                        PrintLine(ff, "DL0," & CStr(LineKind + 1) & ",-1,-1,-1," & ArrowP1.Y & symbol & -ArrowP1.X & symbol & ArrowP2.Y & symbol & -ArrowP2.X)
                    Else
                        PrintLine(ff, "DL0," & CStr(LineKind + 1) & ",-1,-1,-1," & ArrowP1.X & symbol & -ArrowP1.Y & symbol & ArrowP2.X & symbol & -ArrowP2.Y)
                    End If

                    ' The closing edge, P2 to P0, makes four records per quad, one per side; quads
                    ' get no inner lines in the outline pass.
                    KPtmp1 = Men(j).P(2)
                    KPtmp2 = Men(j).P(0)
                    funCal_cvt(KPtmp1.X, KPtmp1.Y, KihonX, KihonY, CosKakudo, SinKakudo, nori, WidthKeisan, HeightKeisan, ArrowP1.X, ArrowP1.Y)
                    funCal_cvt(KPtmp2.X, KPtmp2.Y, KihonX, KihonY, CosKakudo, SinKakudo, nori, WidthKeisan, HeightKeisan, ArrowP2.X, ArrowP2.Y)
                    If frmMain.GetIkeihoukou() = 0 Then
                        PrintLine(ff, "DL0," & CStr(LineKind + 1) & ",-1,-1,-1," & ArrowP1.Y & symbol & -ArrowP1.X & symbol & ArrowP2.Y & symbol & -ArrowP2.X)
                    Else
                        PrintLine(ff, "DL0," & CStr(LineKind + 1) & ",-1,-1,-1," & ArrowP1.X & symbol & -ArrowP1.Y & symbol & ArrowP2.X & symbol & -ArrowP2.Y)
                    End If

                ElseIf Men(j).N = 5 Then
                    '5角
                    KPtmp1 = Men(j).P(0)
                    ' The pentagon perimeter runs P0, P1, P4, P3, P2 and back to P0, so indexes 0
                    ' to 4 of P must all be set.
                    KPtmp2 = Men(j).P(1)
                    funCal_cvt(KPtmp1.X, KPtmp1.Y, KihonX, KihonY, CosKakudo, SinKakudo, nori, WidthKeisan, HeightKeisan, ArrowP1.X, ArrowP1.Y)
                    funCal_cvt(KPtmp2.X, KPtmp2.Y, KihonX, KihonY, CosKakudo, SinKakudo, nori, WidthKeisan, HeightKeisan, ArrowP2.X, ArrowP2.Y)
                    If frmMain.GetIkeihoukou() = 0 Then
                        PrintLine(ff, "DL0," & CStr(LineKind + 1) & ",-1,-1,-1," & ArrowP1.Y & symbol & -ArrowP1.X & symbol & ArrowP2.Y & symbol & -ArrowP2.X)
                    Else
                        PrintLine(ff, "DL0," & CStr(LineKind + 1) & ",-1,-1,-1," & ArrowP1.X & symbol & -ArrowP1.Y & symbol & ArrowP2.X & symbol & -ArrowP2.Y)
                    End If

                    ' The second pentagon edge jumps from P1 to P4, so the two highest indexes sit
                    ' next to P1 on the stored perimeter.
                    KPtmp1 = Men(j).P(1)
                    KPtmp2 = Men(j).P(4)
                    funCal_cvt(KPtmp1.X, KPtmp1.Y, KihonX, KihonY, CosKakudo, SinKakudo, nori, WidthKeisan, HeightKeisan, ArrowP1.X, ArrowP1.Y)
                    funCal_cvt(KPtmp2.X, KPtmp2.Y, KihonX, KihonY, CosKakudo, SinKakudo, nori, WidthKeisan, HeightKeisan, ArrowP2.X, ArrowP2.Y)
                    If frmMain.GetIkeihoukou() = 0 Then
                        PrintLine(ff, "DL0," & CStr(LineKind + 1) & ",-1,-1,-1," & ArrowP1.Y & symbol & -ArrowP1.X & symbol & ArrowP2.Y & symbol & -ArrowP2.X)
                    Else
                        PrintLine(ff, "DL0," & CStr(LineKind + 1) & ",-1,-1,-1," & ArrowP1.X & symbol & -ArrowP1.Y & symbol & ArrowP2.X & symbol & -ArrowP2.Y)
                    End If

                    ' P4 to P3 continues down the indexes; from here the perimeter walks back
                    ' toward P2.
                    KPtmp1 = Men(j).P(4)
                    KPtmp2 = Men(j).P(3)
                    funCal_cvt(KPtmp1.X, KPtmp1.Y, KihonX, KihonY, CosKakudo, SinKakudo, nori, WidthKeisan, HeightKeisan, ArrowP1.X, ArrowP1.Y)
                    funCal_cvt(KPtmp2.X, KPtmp2.Y, KihonX, KihonY, CosKakudo, SinKakudo, nori, WidthKeisan, HeightKeisan, ArrowP2.X, ArrowP2.Y)
                    If frmMain.GetIkeihoukou() = 0 Then
                        PrintLine(ff, "DL0," & CStr(LineKind + 1) & ",-1,-1,-1," & ArrowP1.Y & symbol & -ArrowP1.X & symbol & ArrowP2.Y & symbol & -ArrowP2.X)
                    Else
                        PrintLine(ff, "DL0," & CStr(LineKind + 1) & ",-1,-1,-1," & ArrowP1.X & symbol & -ArrowP1.Y & symbol & ArrowP2.X & symbol & -ArrowP2.Y)
                    End If

                    ' P3 to P2 is the fourth of the five pentagon edges.
                    KPtmp1 = Men(j).P(3)
                    KPtmp2 = Men(j).P(2)
                    funCal_cvt(KPtmp1.X, KPtmp1.Y, KihonX, KihonY, CosKakudo, SinKakudo, nori, WidthKeisan, HeightKeisan, ArrowP1.X, ArrowP1.Y)
                    funCal_cvt(KPtmp2.X, KPtmp2.Y, KihonX, KihonY, CosKakudo, SinKakudo, nori, WidthKeisan, HeightKeisan, ArrowP2.X, ArrowP2.Y)
                    If frmMain.GetIkeihoukou() = 0 Then
                        PrintLine(ff, "DL0," & CStr(LineKind + 1) & ",-1,-1,-1," & ArrowP1.Y & symbol & -ArrowP1.X & symbol & ArrowP2.Y & symbol & -ArrowP2.X)
                    Else
                        PrintLine(ff, "DL0," & CStr(LineKind + 1) & ",-1,-1,-1," & ArrowP1.X & symbol & -ArrowP1.Y & symbol & ArrowP2.X & symbol & -ArrowP2.Y)
                    End If
                    ' This closing edge, P2 to P0, completes five records for a pentagon. The
                    ' outline pass writes three records for a triangle, four for a quad and five
                    ' for a pentagon. LineKind is 0 throughout this pass because nothing before
                    ' the reinforcement pass changes it, so all of these are kind 1.
                    KPtmp1 = Men(j).P(2)
                    KPtmp2 = Men(j).P(0)
                    funCal_cvt(KPtmp1.X, KPtmp1.Y, KihonX, KihonY, CosKakudo, SinKakudo, nori, WidthKeisan, HeightKeisan, ArrowP1.X, ArrowP1.Y)
                    funCal_cvt(KPtmp2.X, KPtmp2.Y, KihonX, KihonY, CosKakudo, SinKakudo, nori, WidthKeisan, HeightKeisan, ArrowP2.X, ArrowP2.Y)
                    If frmMain.GetIkeihoukou() = 0 Then
                        PrintLine(ff, "DL0," & CStr(LineKind + 1) & ",-1,-1,-1," & ArrowP1.Y & symbol & -ArrowP1.X & symbol & ArrowP2.Y & symbol & -ArrowP2.X)
                    Else
                        PrintLine(ff, "DL0," & CStr(LineKind + 1) & ",-1,-1,-1," & ArrowP1.X & symbol & -ArrowP1.Y & symbol & ArrowP2.X & symbol & -ArrowP2.Y)
                    End If

                End If
            End If
        Next

        '型式補強線
        For j = 0 To MenN - 1
            ' A Type 1 panel whose N is not 3, 4 or 5 matches no branch here, and the outline pass
            ' skipped it, so it appears nowhere in the file.
            If Men(j).Type = 1 Then
                ' The reinforcement pass handles Type 1 panels only. Lines are drawn between YH
                ' and XH points. P is read only for the branch tests and the step-split checks.
                If Men(j).N = 3 Then
                    '三角
                    If Abs(Men(j).P(0).X - Men(j).P(1).X) > 0.0001 Then
                        ' This branch runs when P(0).X and P(1).X are more than 0.0001 apart. It
                        ' draws the closed ring YH0–XH0–XH1–YH1–XH2–YH2–YH0, then the inner lines
                        ' YH0–YH1, XH1–YH2 and XH0–XH2. It needs three YH and three XH points.
                        KPtmp1 = Men(j).YH(0)
                        ' The tolerance test uses a strict greater-than, so a difference of
                        ' exactly 0.0001 goes to the equal branch. For example, X values of 100
                        ' and 100.00005 go there, while 100 and 100.001 come here.
                        KPtmp2 = Men(j).XH(0)
                        funCal_cvt(KPtmp1.X, KPtmp1.Y, KihonX, KihonY, CosKakudo, SinKakudo, nori, WidthKeisan, HeightKeisan, ArrowP1.X, ArrowP1.Y)
                        funCal_cvt(KPtmp2.X, KPtmp2.Y, KihonX, KihonY, CosKakudo, SinKakudo, nori, WidthKeisan, HeightKeisan, ArrowP2.X, ArrowP2.Y)
                        If frmMain.GetIkeihoukou() = 0 Then
                            PrintLine(ff, "DL0," & CStr(LineKind + 1) & ",-1,-1,-1," & ArrowP1.Y & symbol & -ArrowP1.X & symbol & ArrowP2.Y & symbol & -ArrowP2.X)
                        Else
                            PrintLine(ff, "DL0," & CStr(LineKind + 1) & ",-1,-1,-1," & ArrowP1.X & symbol & -ArrowP1.Y & symbol & ArrowP2.X & symbol & -ArrowP2.Y)
                        End If

                        ' XH0 to XH1 is the second ring segment. Each segment is an independent
                        ' record, so moving one of these blocks changes only the record order in
                        ' the file, not the drawing.
                        KPtmp1 = Men(j).XH(0)
                        KPtmp2 = Men(j).XH(1)
                        funCal_cvt(KPtmp1.X, KPtmp1.Y, KihonX, KihonY, CosKakudo, SinKakudo, nori, WidthKeisan, HeightKeisan, ArrowP1.X, ArrowP1.Y)
                        funCal_cvt(KPtmp2.X, KPtmp2.Y, KihonX, KihonY, CosKakudo, SinKakudo, nori, WidthKeisan, HeightKeisan, ArrowP2.X, ArrowP2.Y)
                        If frmMain.GetIkeihoukou() = 0 Then
                            PrintLine(ff, "DL0," & CStr(LineKind + 1) & ",-1,-1,-1," & ArrowP1.Y & symbol & -ArrowP1.X & symbol & ArrowP2.Y & symbol & -ArrowP2.X)
                        Else
                            PrintLine(ff, "DL0," & CStr(LineKind + 1) & ",-1,-1,-1," & ArrowP1.X & symbol & -ArrowP1.Y & symbol & ArrowP2.X & symbol & -ArrowP2.Y)
                        End If

                        ' XH1 to YH1 switches from the XH set to the YH set at the same index.
                        KPtmp1 = Men(j).XH(1)
                        KPtmp2 = Men(j).YH(1)
                        funCal_cvt(KPtmp1.X, KPtmp1.Y, KihonX, KihonY, CosKakudo, SinKakudo, nori, WidthKeisan, HeightKeisan, ArrowP1.X, ArrowP1.Y)
                        funCal_cvt(KPtmp2.X, KPtmp2.Y, KihonX, KihonY, CosKakudo, SinKakudo, nori, WidthKeisan, HeightKeisan, ArrowP2.X, ArrowP2.Y)
                        If frmMain.GetIkeihoukou() = 0 Then
                            PrintLine(ff, "DL0," & CStr(LineKind + 1) & ",-1,-1,-1," & ArrowP1.Y & symbol & -ArrowP1.X & symbol & ArrowP2.Y & symbol & -ArrowP2.X)
                        Else
                            PrintLine(ff, "DL0," & CStr(LineKind + 1) & ",-1,-1,-1," & ArrowP1.X & symbol & -ArrowP1.Y & symbol & ArrowP2.X & symbol & -ArrowP2.Y)
                        End If

                        ' YH1 to XH2 is the only ring segment in this branch that changes both the
                        ' set and the index at once. The other ring steps keep either the index or
                        ' the set.
                        KPtmp1 = Men(j).YH(1)
                        KPtmp2 = Men(j).XH(2)
                        funCal_cvt(KPtmp1.X, KPtmp1.Y, KihonX, KihonY, CosKakudo, SinKakudo, nori, WidthKeisan, HeightKeisan, ArrowP1.X, ArrowP1.Y)
                        funCal_cvt(KPtmp2.X, KPtmp2.Y, KihonX, KihonY, CosKakudo, SinKakudo, nori, WidthKeisan, HeightKeisan, ArrowP2.X, ArrowP2.Y)
                        If frmMain.GetIkeihoukou() = 0 Then
                            PrintLine(ff, "DL0," & CStr(LineKind + 1) & ",-1,-1,-1," & ArrowP1.Y & symbol & -ArrowP1.X & symbol & ArrowP2.Y & symbol & -ArrowP2.X)
                        Else
                            PrintLine(ff, "DL0," & CStr(LineKind + 1) & ",-1,-1,-1," & ArrowP1.X & symbol & -ArrowP1.Y & symbol & ArrowP2.X & symbol & -ArrowP2.Y)
                        End If

                        ' XH2 to YH2 pairs points with the same index, as YH0–XH0 and XH1–YH1 do
                        ' earlier in the ring.
                        KPtmp1 = Men(j).XH(2)
                        KPtmp2 = Men(j).YH(2)
                        funCal_cvt(KPtmp1.X, KPtmp1.Y, KihonX, KihonY, CosKakudo, SinKakudo, nori, WidthKeisan, HeightKeisan, ArrowP1.X, ArrowP1.Y)
                        funCal_cvt(KPtmp2.X, KPtmp2.Y, KihonX, KihonY, CosKakudo, SinKakudo, nori, WidthKeisan, HeightKeisan, ArrowP2.X, ArrowP2.Y)
                        If frmMain.GetIkeihoukou() = 0 Then
                            PrintLine(ff, "DL0," & CStr(LineKind + 1) & ",-1,-1,-1," & ArrowP1.Y & symbol & -ArrowP1.X & symbol & ArrowP2.Y & symbol & -ArrowP2.X)
                        Else
                            PrintLine(ff, "DL0," & CStr(LineKind + 1) & ",-1,-1,-1," & ArrowP1.X & symbol & -ArrowP1.Y & symbol & ArrowP2.X & symbol & -ArrowP2.Y)
                        End If

                        ' YH2 back to YH0 closes the ring at its starting point after six ring
                        ' records.
                        KPtmp1 = Men(j).YH(2)
                        KPtmp2 = Men(j).YH(0)
                        funCal_cvt(KPtmp1.X, KPtmp1.Y, KihonX, KihonY, CosKakudo, SinKakudo, nori, WidthKeisan, HeightKeisan, ArrowP1.X, ArrowP1.Y)
                        funCal_cvt(KPtmp2.X, KPtmp2.Y, KihonX, KihonY, CosKakudo, SinKakudo, nori, WidthKeisan, HeightKeisan, ArrowP2.X, ArrowP2.Y)
                        If frmMain.GetIkeihoukou() = 0 Then
                            PrintLine(ff, "DL0," & CStr(LineKind + 1) & ",-1,-1,-1," & ArrowP1.Y & symbol & -ArrowP1.X & symbol & ArrowP2.Y & symbol & -ArrowP2.X)
                        Else
                            PrintLine(ff, "DL0," & CStr(LineKind + 1) & ",-1,-1,-1," & ArrowP1.X & symbol & -ArrowP1.Y & symbol & ArrowP2.X & symbol & -ArrowP2.Y)
                        End If

                        ' This is the first inner line, YH0 to YH1. The three inner lines only
                        ' join points the ring has already visited, so they add no new points to
                        ' the drawing.
                        KPtmp1 = Men(j).YH(0)
                        KPtmp2 = Men(j).YH(1)
                        funCal_cvt(KPtmp1.X, KPtmp1.Y, KihonX, KihonY, CosKakudo, SinKakudo, nori, WidthKeisan, HeightKeisan, ArrowP1.X, ArrowP1.Y)
                        funCal_cvt(KPtmp2.X, KPtmp2.Y, KihonX, KihonY, CosKakudo, SinKakudo, nori, WidthKeisan, HeightKeisan, ArrowP2.X, ArrowP2.Y)
                        If frmMain.GetIkeihoukou() = 0 Then
                            PrintLine(ff, "DL0," & CStr(LineKind + 1) & ",-1,-1,-1," & ArrowP1.Y & symbol & -ArrowP1.X & symbol & ArrowP2.Y & symbol & -ArrowP2.X)
                        Else
                            PrintLine(ff, "DL0," & CStr(LineKind + 1) & ",-1,-1,-1," & ArrowP1.X & symbol & -ArrowP1.Y & symbol & ArrowP2.X & symbol & -ArrowP2.Y)
                        End If

                        ' The inner line XH1 to YH2 crosses between the sets across indexes 1 and
                        ' 2.
                        KPtmp1 = Men(j).XH(1)
                        KPtmp2 = Men(j).YH(2)
                        funCal_cvt(KPtmp1.X, KPtmp1.Y, KihonX, KihonY, CosKakudo, SinKakudo, nori, WidthKeisan, HeightKeisan, ArrowP1.X, ArrowP1.Y)
                        funCal_cvt(KPtmp2.X, KPtmp2.Y, KihonX, KihonY, CosKakudo, SinKakudo, nori, WidthKeisan, HeightKeisan, ArrowP2.X, ArrowP2.Y)
                        If frmMain.GetIkeihoukou() = 0 Then
                            PrintLine(ff, "DL0," & CStr(LineKind + 1) & ",-1,-1,-1," & ArrowP1.Y & symbol & -ArrowP1.X & symbol & ArrowP2.Y & symbol & -ArrowP2.X)
                        Else
                            PrintLine(ff, "DL0," & CStr(LineKind + 1) & ",-1,-1,-1," & ArrowP1.X & symbol & -ArrowP1.Y & symbol & ArrowP2.X & symbol & -ArrowP2.Y)
                        End If

                        ' The last inner line, XH0 to XH2, completes nine records for this branch:
                        ' six for the ring and three inner lines. Triangle branches never raise
                        ' LineKind, so all nine are kind 1.
                        KPtmp1 = Men(j).XH(0)
                        KPtmp2 = Men(j).XH(2)
                        funCal_cvt(KPtmp1.X, KPtmp1.Y, KihonX, KihonY, CosKakudo, SinKakudo, nori, WidthKeisan, HeightKeisan, ArrowP1.X, ArrowP1.Y)
                        funCal_cvt(KPtmp2.X, KPtmp2.Y, KihonX, KihonY, CosKakudo, SinKakudo, nori, WidthKeisan, HeightKeisan, ArrowP2.X, ArrowP2.Y)
                        If frmMain.GetIkeihoukou() = 0 Then
                            PrintLine(ff, "DL0," & CStr(LineKind + 1) & ",-1,-1,-1," & ArrowP1.Y & symbol & -ArrowP1.X & symbol & ArrowP2.Y & symbol & -ArrowP2.X)
                        Else
                            PrintLine(ff, "DL0," & CStr(LineKind + 1) & ",-1,-1,-1," & ArrowP1.X & symbol & -ArrowP1.Y & symbol & ArrowP2.X & symbol & -ArrowP2.Y)
                        End If

                    Else
                        'イコールの時
                        KPtmp1 = Men(j).YH(0)
                        ' X values within 0.0001 count as equal here. This branch draws the ring
                        ' YH0–XH0–YH2–XH2–XH1–YH1–YH0, then the inner lines YH0–XH2, YH2–YH1 and
                        ' XH0–XH1.
                        KPtmp2 = Men(j).XH(0)
                        funCal_cvt(KPtmp1.X, KPtmp1.Y, KihonX, KihonY, CosKakudo, SinKakudo, nori, WidthKeisan, HeightKeisan, ArrowP1.X, ArrowP1.Y)
                        funCal_cvt(KPtmp2.X, KPtmp2.Y, KihonX, KihonY, CosKakudo, SinKakudo, nori, WidthKeisan, HeightKeisan, ArrowP2.X, ArrowP2.Y)
                        If frmMain.GetIkeihoukou() = 0 Then
                            PrintLine(ff, "DL0," & CStr(LineKind + 1) & ",-1,-1,-1," & ArrowP1.Y & symbol & -ArrowP1.X & symbol & ArrowP2.Y & symbol & -ArrowP2.X)
                        Else
                            PrintLine(ff, "DL0," & CStr(LineKind + 1) & ",-1,-1,-1," & ArrowP1.X & symbol & -ArrowP1.Y & symbol & ArrowP2.X & symbol & -ArrowP2.Y)
                        End If

                        ' Unlike the other triangle branch, the ring goes from XH0 straight to
                        ' YH2, so index 0 is followed by index 2 at this point.
                        KPtmp1 = Men(j).XH(0)
                        KPtmp2 = Men(j).YH(2)
                        funCal_cvt(KPtmp1.X, KPtmp1.Y, KihonX, KihonY, CosKakudo, SinKakudo, nori, WidthKeisan, HeightKeisan, ArrowP1.X, ArrowP1.Y)
                        funCal_cvt(KPtmp2.X, KPtmp2.Y, KihonX, KihonY, CosKakudo, SinKakudo, nori, WidthKeisan, HeightKeisan, ArrowP2.X, ArrowP2.Y)
                        If frmMain.GetIkeihoukou() = 0 Then
                            PrintLine(ff, "DL0," & CStr(LineKind + 1) & ",-1,-1,-1," & ArrowP1.Y & symbol & -ArrowP1.X & symbol & ArrowP2.Y & symbol & -ArrowP2.X)
                        Else
                            PrintLine(ff, "DL0," & CStr(LineKind + 1) & ",-1,-1,-1," & ArrowP1.X & symbol & -ArrowP1.Y & symbol & ArrowP2.X & symbol & -ArrowP2.Y)
                        End If
                        ' YH2 to XH2 is the same segment as XH2–YH2 in the other branch, written
                        ' with its endpoints in the reverse order.
                        KPtmp1 = Men(j).YH(2)
                        KPtmp2 = Men(j).XH(2)
                        funCal_cvt(KPtmp1.X, KPtmp1.Y, KihonX, KihonY, CosKakudo, SinKakudo, nori, WidthKeisan, HeightKeisan, ArrowP1.X, ArrowP1.Y)
                        funCal_cvt(KPtmp2.X, KPtmp2.Y, KihonX, KihonY, CosKakudo, SinKakudo, nori, WidthKeisan, HeightKeisan, ArrowP2.X, ArrowP2.Y)
                        If frmMain.GetIkeihoukou() = 0 Then
                            PrintLine(ff, "DL0," & CStr(LineKind + 1) & ",-1,-1,-1," & ArrowP1.Y & symbol & -ArrowP1.X & symbol & ArrowP2.Y & symbol & -ArrowP2.X)
                        Else
                            PrintLine(ff, "DL0," & CStr(LineKind + 1) & ",-1,-1,-1," & ArrowP1.X & symbol & -ArrowP1.Y & symbol & ArrowP2.X & symbol & -ArrowP2.Y)
                        End If

                        ' XH2 to XH1 walks the XH set backward, the reverse of the other branch's
                        ' direction through the XH points.
                        KPtmp1 = Men(j).XH(2)
                        KPtmp2 = Men(j).XH(1)
                        funCal_cvt(KPtmp1.X, KPtmp1.Y, KihonX, KihonY, CosKakudo, SinKakudo, nori, WidthKeisan, HeightKeisan, ArrowP1.X, ArrowP1.Y)
                        funCal_cvt(KPtmp2.X, KPtmp2.Y, KihonX, KihonY, CosKakudo, SinKakudo, nori, WidthKeisan, HeightKeisan, ArrowP2.X, ArrowP2.Y)
                        If frmMain.GetIkeihoukou() = 0 Then
                            PrintLine(ff, "DL0," & CStr(LineKind + 1) & ",-1,-1,-1," & ArrowP1.Y & symbol & -ArrowP1.X & symbol & ArrowP2.Y & symbol & -ArrowP2.X)
                        Else
                            PrintLine(ff, "DL0," & CStr(LineKind + 1) & ",-1,-1,-1," & ArrowP1.X & symbol & -ArrowP1.Y & symbol & ArrowP2.X & symbol & -ArrowP2.Y)
                        End If

                        ' XH1 to YH1 is the same pair of points that the other branch uses in its
                        ' ring.
                        KPtmp1 = Men(j).XH(1)
                        KPtmp2 = Men(j).YH(1)
                        funCal_cvt(KPtmp1.X, KPtmp1.Y, KihonX, KihonY, CosKakudo, SinKakudo, nori, WidthKeisan, HeightKeisan, ArrowP1.X, ArrowP1.Y)
                        funCal_cvt(KPtmp2.X, KPtmp2.Y, KihonX, KihonY, CosKakudo, SinKakudo, nori, WidthKeisan, HeightKeisan, ArrowP2.X, ArrowP2.Y)
                        If frmMain.GetIkeihoukou() = 0 Then
                            PrintLine(ff, "DL0," & CStr(LineKind + 1) & ",-1,-1,-1," & ArrowP1.Y & symbol & -ArrowP1.X & symbol & ArrowP2.Y & symbol & -ArrowP2.X)
                        Else
                            PrintLine(ff, "DL0," & CStr(LineKind + 1) & ",-1,-1,-1," & ArrowP1.X & symbol & -ArrowP1.Y & symbol & ArrowP2.X & symbol & -ArrowP2.Y)
                        End If

                        ' YH1 to YH0 closes this ring after six records, at the point where it
                        ' started.
                        KPtmp1 = Men(j).YH(1)
                        KPtmp2 = Men(j).YH(0)
                        funCal_cvt(KPtmp1.X, KPtmp1.Y, KihonX, KihonY, CosKakudo, SinKakudo, nori, WidthKeisan, HeightKeisan, ArrowP1.X, ArrowP1.Y)
                        funCal_cvt(KPtmp2.X, KPtmp2.Y, KihonX, KihonY, CosKakudo, SinKakudo, nori, WidthKeisan, HeightKeisan, ArrowP2.X, ArrowP2.Y)
                        If frmMain.GetIkeihoukou() = 0 Then
                            PrintLine(ff, "DL0," & CStr(LineKind + 1) & ",-1,-1,-1," & ArrowP1.Y & symbol & -ArrowP1.X & symbol & ArrowP2.Y & symbol & -ArrowP2.X)
                        Else
                            PrintLine(ff, "DL0," & CStr(LineKind + 1) & ",-1,-1,-1," & ArrowP1.X & symbol & -ArrowP1.Y & symbol & ArrowP2.X & symbol & -ArrowP2.Y)
                        End If

                        ' The inner line YH0 to XH2, together with the ring segment XH0–YH2, links
                        ' index 0 to index 2 in both cross-set combinations.
                        KPtmp1 = Men(j).YH(0)
                        KPtmp2 = Men(j).XH(2)
                        funCal_cvt(KPtmp1.X, KPtmp1.Y, KihonX, KihonY, CosKakudo, SinKakudo, nori, WidthKeisan, HeightKeisan, ArrowP1.X, ArrowP1.Y)
                        funCal_cvt(KPtmp2.X, KPtmp2.Y, KihonX, KihonY, CosKakudo, SinKakudo, nori, WidthKeisan, HeightKeisan, ArrowP2.X, ArrowP2.Y)
                        If frmMain.GetIkeihoukou() = 0 Then
                            PrintLine(ff, "DL0," & CStr(LineKind + 1) & ",-1,-1,-1," & ArrowP1.Y & symbol & -ArrowP1.X & symbol & ArrowP2.Y & symbol & -ArrowP2.X)
                        Else
                            PrintLine(ff, "DL0," & CStr(LineKind + 1) & ",-1,-1,-1," & ArrowP1.X & symbol & -ArrowP1.Y & symbol & ArrowP2.X & symbol & -ArrowP2.Y)
                        End If

                        ' The inner line YH2 to YH1 joins the two YH points that the ring reaches
                        ' only through XH points.
                        KPtmp1 = Men(j).YH(2)
                        KPtmp2 = Men(j).YH(1)
                        funCal_cvt(KPtmp1.X, KPtmp1.Y, KihonX, KihonY, CosKakudo, SinKakudo, nori, WidthKeisan, HeightKeisan, ArrowP1.X, ArrowP1.Y)
                        funCal_cvt(KPtmp2.X, KPtmp2.Y, KihonX, KihonY, CosKakudo, SinKakudo, nori, WidthKeisan, HeightKeisan, ArrowP2.X, ArrowP2.Y)
                        If frmMain.GetIkeihoukou() = 0 Then
                            PrintLine(ff, "DL0," & CStr(LineKind + 1) & ",-1,-1,-1," & ArrowP1.Y & symbol & -ArrowP1.X & symbol & ArrowP2.Y & symbol & -ArrowP2.X)
                        Else
                            PrintLine(ff, "DL0," & CStr(LineKind + 1) & ",-1,-1,-1," & ArrowP1.X & symbol & -ArrowP1.Y & symbol & ArrowP2.X & symbol & -ArrowP2.Y)
                        End If

                        ' The last inner line, XH0 to XH1, completes nine records for the equal
                        ' branch, all at kind 1.
                        KPtmp1 = Men(j).XH(0)
                        KPtmp2 = Men(j).XH(1)
                        funCal_cvt(KPtmp1.X, KPtmp1.Y, KihonX, KihonY, CosKakudo, SinKakudo, nori, WidthKeisan, HeightKeisan, ArrowP1.X, ArrowP1.Y)
                        funCal_cvt(KPtmp2.X, KPtmp2.Y, KihonX, KihonY, CosKakudo, SinKakudo, nori, WidthKeisan, HeightKeisan, ArrowP2.X, ArrowP2.Y)
                        If frmMain.GetIkeihoukou() = 0 Then
                            PrintLine(ff, "DL0," & CStr(LineKind + 1) & ",-1,-1,-1," & ArrowP1.Y & symbol & -ArrowP1.X & symbol & ArrowP2.Y & symbol & -ArrowP2.X)
                        Else
                            PrintLine(ff, "DL0," & CStr(LineKind + 1) & ",-1,-1,-1," & ArrowP1.X & symbol & -ArrowP1.Y & symbol & ArrowP2.X & symbol & -ArrowP2.Y)
                        End If
                    End If

                ElseIf Men(j).N = 4 Then
                    '四角
                    If KType <> 2 Then
                        ' For KType other than 2, this draws an eight-point ring YH0, XH0, XH1,
                        ' YH1, YH3, XH3, XH2, YH2, using corners 左上 0, 左下 1, 右下 3 and 右上 2. It
                        ' then draws the inner lines YH0–YH1, XH1–XH3, YH2–YH3 and XH0–XH2. It
                        ' needs four YH and four XH points.
                        KPtmp1 = Men(j).YH(0)   '左上
                        ' The tags beside each point give the same corner for YH(i) and XH(i). The
                        ' ring switches between the two sets only at a corner and runs along a
                        ' side within one set.
                        KPtmp2 = Men(j).XH(0)   '左上
                        funCal_cvt(KPtmp1.X, KPtmp1.Y, KihonX, KihonY, CosKakudo, SinKakudo, nori, WidthKeisan, HeightKeisan, ArrowP1.X, ArrowP1.Y)
                        funCal_cvt(KPtmp2.X, KPtmp2.Y, KihonX, KihonY, CosKakudo, SinKakudo, nori, WidthKeisan, HeightKeisan, ArrowP2.X, ArrowP2.Y)
                        If frmMain.GetIkeihoukou() = 0 Then
                            PrintLine(ff, "DL0," & CStr(LineKind + 1) & ",-1,-1,-1," & ArrowP1.Y & symbol & -ArrowP1.X & symbol & ArrowP2.Y & symbol & -ArrowP2.X)
                        Else
                            PrintLine(ff, "DL0," & CStr(LineKind + 1) & ",-1,-1,-1," & ArrowP1.X & symbol & -ArrowP1.Y & symbol & ArrowP2.X & symbol & -ArrowP2.Y)
                        End If

                        ' The left run goes from XH(0) to XH(1), between the two left-hand corners
                        ' by their tags.
                        KPtmp1 = Men(j).XH(0)  '左上
                        KPtmp2 = Men(j).XH(1)   '左下
                        funCal_cvt(KPtmp1.X, KPtmp1.Y, KihonX, KihonY, CosKakudo, SinKakudo, nori, WidthKeisan, HeightKeisan, ArrowP1.X, ArrowP1.Y)
                        funCal_cvt(KPtmp2.X, KPtmp2.Y, KihonX, KihonY, CosKakudo, SinKakudo, nori, WidthKeisan, HeightKeisan, ArrowP2.X, ArrowP2.Y)
                        If frmMain.GetIkeihoukou() = 0 Then
                            PrintLine(ff, "DL0," & CStr(LineKind + 1) & ",-1,-1,-1," & ArrowP1.Y & symbol & -ArrowP1.X & symbol & ArrowP2.Y & symbol & -ArrowP2.X)
                        Else
                            PrintLine(ff, "DL0," & CStr(LineKind + 1) & ",-1,-1,-1," & ArrowP1.X & symbol & -ArrowP1.Y & symbol & ArrowP2.X & symbol & -ArrowP2.Y)
                        End If

                        ' XH(1) to YH(1) switches sets at the lower-left corner.
                        KPtmp1 = Men(j).XH(1)   '左下
                        KPtmp2 = Men(j).YH(1)   '左下
                        funCal_cvt(KPtmp1.X, KPtmp1.Y, KihonX, KihonY, CosKakudo, SinKakudo, nori, WidthKeisan, HeightKeisan, ArrowP1.X, ArrowP1.Y)
                        funCal_cvt(KPtmp2.X, KPtmp2.Y, KihonX, KihonY, CosKakudo, SinKakudo, nori, WidthKeisan, HeightKeisan, ArrowP2.X, ArrowP2.Y)
                        If frmMain.GetIkeihoukou() = 0 Then
                            PrintLine(ff, "DL0," & CStr(LineKind + 1) & ",-1,-1,-1," & ArrowP1.Y & symbol & -ArrowP1.X & symbol & ArrowP2.Y & symbol & -ArrowP2.X)
                        Else
                            PrintLine(ff, "DL0," & CStr(LineKind + 1) & ",-1,-1,-1," & ArrowP1.X & symbol & -ArrowP1.Y & symbol & ArrowP2.X & symbol & -ArrowP2.Y)
                        End If

                        ' YH(1) to YH(3) is the bottom edge. In the KType 2 branch this is the
                        ' edge that can be split at the step level; here it is always one record.
                        KPtmp1 = Men(j).YH(1)   '左下
                        KPtmp2 = Men(j).YH(3)   '右下
                        funCal_cvt(KPtmp1.X, KPtmp1.Y, KihonX, KihonY, CosKakudo, SinKakudo, nori, WidthKeisan, HeightKeisan, ArrowP1.X, ArrowP1.Y)
                        funCal_cvt(KPtmp2.X, KPtmp2.Y, KihonX, KihonY, CosKakudo, SinKakudo, nori, WidthKeisan, HeightKeisan, ArrowP2.X, ArrowP2.Y)
                        If frmMain.GetIkeihoukou() = 0 Then
                            PrintLine(ff, "DL0," & CStr(LineKind + 1) & ",-1,-1,-1," & ArrowP1.Y & symbol & -ArrowP1.X & symbol & ArrowP2.Y & symbol & -ArrowP2.X)
                        Else
                            PrintLine(ff, "DL0," & CStr(LineKind + 1) & ",-1,-1,-1," & ArrowP1.X & symbol & -ArrowP1.Y & symbol & ArrowP2.X & symbol & -ArrowP2.Y)
                        End If

                        ' YH(3) to XH(3) switches sets at the lower-right corner.
                        KPtmp1 = Men(j).YH(3)   '右下
                        KPtmp2 = Men(j).XH(3)   '右下
                        funCal_cvt(KPtmp1.X, KPtmp1.Y, KihonX, KihonY, CosKakudo, SinKakudo, nori, WidthKeisan, HeightKeisan, ArrowP1.X, ArrowP1.Y)
                        funCal_cvt(KPtmp2.X, KPtmp2.Y, KihonX, KihonY, CosKakudo, SinKakudo, nori, WidthKeisan, HeightKeisan, ArrowP2.X, ArrowP2.Y)
                        If frmMain.GetIkeihoukou() = 0 Then
                            PrintLine(ff, "DL0," & CStr(LineKind + 1) & ",-1,-1,-1," & ArrowP1.Y & symbol & -ArrowP1.X & symbol & ArrowP2.Y & symbol & -ArrowP2.X)
                        Else
                            PrintLine(ff, "DL0," & CStr(LineKind + 1) & ",-1,-1,-1," & ArrowP1.X & symbol & -ArrowP1.Y & symbol & ArrowP2.X & symbol & -ArrowP2.Y)
                        End If

                        ' XH(3) to XH(2) is the right-hand run, the counterpart of the left run
                        ' XH(0)–XH(1).
                        KPtmp1 = Men(j).XH(3)   '右下
                        KPtmp2 = Men(j).XH(2)   '右上
                        funCal_cvt(KPtmp1.X, KPtmp1.Y, KihonX, KihonY, CosKakudo, SinKakudo, nori, WidthKeisan, HeightKeisan, ArrowP1.X, ArrowP1.Y)
                        funCal_cvt(KPtmp2.X, KPtmp2.Y, KihonX, KihonY, CosKakudo, SinKakudo, nori, WidthKeisan, HeightKeisan, ArrowP2.X, ArrowP2.Y)
                        If frmMain.GetIkeihoukou() = 0 Then
                            PrintLine(ff, "DL0," & CStr(LineKind + 1) & ",-1,-1,-1," & ArrowP1.Y & symbol & -ArrowP1.X & symbol & ArrowP2.Y & symbol & -ArrowP2.X)
                        Else
                            PrintLine(ff, "DL0," & CStr(LineKind + 1) & ",-1,-1,-1," & ArrowP1.X & symbol & -ArrowP1.Y & symbol & ArrowP2.X & symbol & -ArrowP2.Y)
                        End If

                        ' XH(2) to YH(2) switches sets at the upper-right corner.
                        KPtmp1 = Men(j).XH(2)  '右上
                        KPtmp2 = Men(j).YH(2)   '右上
                        funCal_cvt(KPtmp1.X, KPtmp1.Y, KihonX, KihonY, CosKakudo, SinKakudo, nori, WidthKeisan, HeightKeisan, ArrowP1.X, ArrowP1.Y)
                        funCal_cvt(KPtmp2.X, KPtmp2.Y, KihonX, KihonY, CosKakudo, SinKakudo, nori, WidthKeisan, HeightKeisan, ArrowP2.X, ArrowP2.Y)
                        If frmMain.GetIkeihoukou() = 0 Then
                            PrintLine(ff, "DL0," & CStr(LineKind + 1) & ",-1,-1,-1," & ArrowP1.Y & symbol & -ArrowP1.X & symbol & ArrowP2.Y & symbol & -ArrowP2.X)
                        Else
                            PrintLine(ff, "DL0," & CStr(LineKind + 1) & ",-1,-1,-1," & ArrowP1.X & symbol & -ArrowP1.Y & symbol & ArrowP2.X & symbol & -ArrowP2.Y)
                        End If

                        ' YH(2) to YH(0) runs along the top and closes the eight-segment ring.
                        KPtmp1 = Men(j).YH(2)   '右上
                        KPtmp2 = Men(j).YH(0)   '左上
                        funCal_cvt(KPtmp1.X, KPtmp1.Y, KihonX, KihonY, CosKakudo, SinKakudo, nori, WidthKeisan, HeightKeisan, ArrowP1.X, ArrowP1.Y)
                        funCal_cvt(KPtmp2.X, KPtmp2.Y, KihonX, KihonY, CosKakudo, SinKakudo, nori, WidthKeisan, HeightKeisan, ArrowP2.X, ArrowP2.Y)
                        If frmMain.GetIkeihoukou() = 0 Then
                            PrintLine(ff, "DL0," & CStr(LineKind + 1) & ",-1,-1,-1," & ArrowP1.Y & symbol & -ArrowP1.X & symbol & ArrowP2.Y & symbol & -ArrowP2.X)
                        Else
                            PrintLine(ff, "DL0," & CStr(LineKind + 1) & ",-1,-1,-1," & ArrowP1.X & symbol & -ArrowP1.Y & symbol & ArrowP2.X & symbol & -ArrowP2.Y)
                        End If

                        ' The inner line YH(0) to YH(1) joins the two left-hand YH points.
                        KPtmp1 = Men(j).YH(0)   '左上
                        KPtmp2 = Men(j).YH(1)   '左下
                        funCal_cvt(KPtmp1.X, KPtmp1.Y, KihonX, KihonY, CosKakudo, SinKakudo, nori, WidthKeisan, HeightKeisan, ArrowP1.X, ArrowP1.Y)
                        funCal_cvt(KPtmp2.X, KPtmp2.Y, KihonX, KihonY, CosKakudo, SinKakudo, nori, WidthKeisan, HeightKeisan, ArrowP2.X, ArrowP2.Y)
                        If frmMain.GetIkeihoukou() = 0 Then
                            PrintLine(ff, "DL0," & CStr(LineKind + 1) & ",-1,-1,-1," & ArrowP1.Y & symbol & -ArrowP1.X & symbol & ArrowP2.Y & symbol & -ArrowP2.X)
                        Else
                            PrintLine(ff, "DL0," & CStr(LineKind + 1) & ",-1,-1,-1," & ArrowP1.X & symbol & -ArrowP1.Y & symbol & ArrowP2.X & symbol & -ArrowP2.Y)
                        End If

                        ' The inner line XH(1) to XH(3) joins the two lower XH points.
                        KPtmp1 = Men(j).XH(1)   '左下
                        KPtmp2 = Men(j).XH(3)   '右下
                        funCal_cvt(KPtmp1.X, KPtmp1.Y, KihonX, KihonY, CosKakudo, SinKakudo, nori, WidthKeisan, HeightKeisan, ArrowP1.X, ArrowP1.Y)
                        funCal_cvt(KPtmp2.X, KPtmp2.Y, KihonX, KihonY, CosKakudo, SinKakudo, nori, WidthKeisan, HeightKeisan, ArrowP2.X, ArrowP2.Y)
                        If frmMain.GetIkeihoukou() = 0 Then
                            PrintLine(ff, "DL0," & CStr(LineKind + 1) & ",-1,-1,-1," & ArrowP1.Y & symbol & -ArrowP1.X & symbol & ArrowP2.Y & symbol & -ArrowP2.X)
                        Else
                            PrintLine(ff, "DL0," & CStr(LineKind + 1) & ",-1,-1,-1," & ArrowP1.X & symbol & -ArrowP1.Y & symbol & ArrowP2.X & symbol & -ArrowP2.Y)
                        End If

                        ' The inner line YH(2) to YH(3) joins the two right-hand YH points.
                        KPtmp1 = Men(j).YH(2)   '右上
                        KPtmp2 = Men(j).YH(3)   '右下
                        funCal_cvt(KPtmp1.X, KPtmp1.Y, KihonX, KihonY, CosKakudo, SinKakudo, nori, WidthKeisan, HeightKeisan, ArrowP1.X, ArrowP1.Y)
                        funCal_cvt(KPtmp2.X, KPtmp2.Y, KihonX, KihonY, CosKakudo, SinKakudo, nori, WidthKeisan, HeightKeisan, ArrowP2.X, ArrowP2.Y)
                        If frmMain.GetIkeihoukou() = 0 Then
                            PrintLine(ff, "DL0," & CStr(LineKind + 1) & ",-1,-1,-1," & ArrowP1.Y & symbol & -ArrowP1.X & symbol & ArrowP2.Y & symbol & -ArrowP2.X)
                        Else
                            PrintLine(ff, "DL0," & CStr(LineKind + 1) & ",-1,-1,-1," & ArrowP1.X & symbol & -ArrowP1.Y & symbol & ArrowP2.X & symbol & -ArrowP2.Y)
                        End If

                        ' The inner line XH(0) to XH(2) joins the two upper XH points. This branch
                        ' writes twelve records, all at kind 1. The quad branch tests the KType
                        ' variable, while the cross-line block after the loops calls
                        ' frmMain.GetKtype(), and the function does not compare the two.
                        KPtmp1 = Men(j).XH(0)   '左上
                        KPtmp2 = Men(j).XH(2)   '右上
                        funCal_cvt(KPtmp1.X, KPtmp1.Y, KihonX, KihonY, CosKakudo, SinKakudo, nori, WidthKeisan, HeightKeisan, ArrowP1.X, ArrowP1.Y)
                        funCal_cvt(KPtmp2.X, KPtmp2.Y, KihonX, KihonY, CosKakudo, SinKakudo, nori, WidthKeisan, HeightKeisan, ArrowP2.X, ArrowP2.Y)
                        If frmMain.GetIkeihoukou() = 0 Then
                            PrintLine(ff, "DL0," & CStr(LineKind + 1) & ",-1,-1,-1," & ArrowP1.Y & symbol & -ArrowP1.X & symbol & ArrowP2.Y & symbol & -ArrowP2.X)
                        Else
                            PrintLine(ff, "DL0," & CStr(LineKind + 1) & ",-1,-1,-1," & ArrowP1.X & symbol & -ArrowP1.Y & symbol & ArrowP2.X & symbol & -ArrowP2.Y)
                        End If

                    Else
                        'イコールの場合
                        KPtmp1 = Men(j).YH(0)   '左上
                        ' KType 2 draws the same eight-point ring and four inner lines as the
                        ' other quad branch. Here, though, the bottom edge, the right-hand run,
                        ' the top edge and the inner lines XH(1)–XH(3), YH(2)–YH(3) and
                        ' XH(0)–XH(2) can be split or dashed at the step level. YH(0)–YH(1) is
                        ' always drawn solid.
                        KPtmp2 = Men(j).XH(0)   '左上
                        funCal_cvt(KPtmp1.X, KPtmp1.Y, KihonX, KihonY, CosKakudo, SinKakudo, nori, WidthKeisan, HeightKeisan, ArrowP1.X, ArrowP1.Y)
                        funCal_cvt(KPtmp2.X, KPtmp2.Y, KihonX, KihonY, CosKakudo, SinKakudo, nori, WidthKeisan, HeightKeisan, ArrowP2.X, ArrowP2.Y)
                        If frmMain.GetIkeihoukou() = 0 Then
                            PrintLine(ff, "DL0," & CStr(LineKind + 1) & ",-1,-1,-1," & ArrowP1.Y & symbol & -ArrowP1.X & symbol & ArrowP2.Y & symbol & -ArrowP2.X)
                        Else
                            PrintLine(ff, "DL0," & CStr(LineKind + 1) & ",-1,-1,-1," & ArrowP1.X & symbol & -ArrowP1.Y & symbol & ArrowP2.X & symbol & -ArrowP2.Y)
                        End If

                        ' The first three ring segments here match the other quad branch exactly
                        ' and are never split or dashed, whatever the step level.
                        KPtmp1 = Men(j).XH(0)  '左上
                        KPtmp2 = Men(j).XH(1)   '左下
                        funCal_cvt(KPtmp1.X, KPtmp1.Y, KihonX, KihonY, CosKakudo, SinKakudo, nori, WidthKeisan, HeightKeisan, ArrowP1.X, ArrowP1.Y)
                        funCal_cvt(KPtmp2.X, KPtmp2.Y, KihonX, KihonY, CosKakudo, SinKakudo, nori, WidthKeisan, HeightKeisan, ArrowP2.X, ArrowP2.Y)
                        If frmMain.GetIkeihoukou() = 0 Then
                            PrintLine(ff, "DL0," & CStr(LineKind + 1) & ",-1,-1,-1," & ArrowP1.Y & symbol & -ArrowP1.X & symbol & ArrowP2.Y & symbol & -ArrowP2.X)
                        Else
                            PrintLine(ff, "DL0," & CStr(LineKind + 1) & ",-1,-1,-1," & ArrowP1.X & symbol & -ArrowP1.Y & symbol & ArrowP2.X & symbol & -ArrowP2.Y)
                        End If

                        KPtmp1 = Men(j).XH(1)   '左下
                        KPtmp2 = Men(j).YH(1)   '左下
                        funCal_cvt(KPtmp1.X, KPtmp1.Y, KihonX, KihonY, CosKakudo, SinKakudo, nori, WidthKeisan, HeightKeisan, ArrowP1.X, ArrowP1.Y)
                        funCal_cvt(KPtmp2.X, KPtmp2.Y, KihonX, KihonY, CosKakudo, SinKakudo, nori, WidthKeisan, HeightKeisan, ArrowP2.X, ArrowP2.Y)
                        If frmMain.GetIkeihoukou() = 0 Then
                            PrintLine(ff, "DL0," & CStr(LineKind + 1) & ",-1,-1,-1," & ArrowP1.Y & symbol & -ArrowP1.X & symbol & ArrowP2.Y & symbol & -ArrowP2.X)
                        Else
                            PrintLine(ff, "DL0," & CStr(LineKind + 1) & ",-1,-1,-1," & ArrowP1.X & symbol & -ArrowP1.Y & symbol & ArrowP2.X & symbol & -ArrowP2.Y)
                        End If

                        '段付きが下にきているとき、斜線に切れ目を作る
                        If Men(j).Type = 1 And KihonP4.Y - Keisya.HMae - Keisya.HAtu < Men(j).P(3).Y Then
                            '上側の斜線を作る
                            KPtmp1 = Men(j).YH(1)
                            ' This is the step-cut split of the bottom edge. The level is
                            ' KihonP4.Y - Keisya.HMae - Keisya.HAtu; for example 1000 - 150 - 50
                            ' gives 800, and the split applies when P(3).Y is above 800. The
                            ' YH(1)–YH(3) edge is then replaced by a solid segment from YH(1)
                            ' straight along Y to the level, and a dashed segment from that point
                            ' to YH(3). Otherwise the plain YH(1)–YH(3) edge is drawn at 584.
                            KPtmp2.X = Men(j).YH(1).X
                            KPtmp2.Y = KihonP4.Y - Keisya.HMae - Keisya.HAtu
                            funCal_cvt(KPtmp1.X, KPtmp1.Y, KihonX, KihonY, CosKakudo, SinKakudo, nori, WidthKeisan, HeightKeisan, ArrowP1.X, ArrowP1.Y)
                            funCal_cvt(KPtmp2.X, KPtmp2.Y, KihonX, KihonY, CosKakudo, SinKakudo, nori, WidthKeisan, HeightKeisan, ArrowP2.X, ArrowP2.Y)
                            If frmMain.GetIkeihoukou() = 0 Then
                                PrintLine(ff, "DL0," & CStr(LineKind + 1) & ",-1,-1,-1," & ArrowP1.Y & symbol & -ArrowP1.X & symbol & ArrowP2.Y & symbol & -ArrowP2.X)
                            Else
                                PrintLine(ff, "DL0," & CStr(LineKind + 1) & ",-1,-1,-1," & ArrowP1.X & symbol & -ArrowP1.Y & symbol & ArrowP2.X & symbol & -ArrowP2.Y)
                            End If

                            '斜線に切れ目を作る
                            KPtmp1.X = Men(j).YH(1).X
                            KPtmp1.Y = KihonP4.Y - Keisya.HMae - Keisya.HAtu
                            KPtmp2 = Men(j).YH(3)
                            funCal_cvt(KPtmp1.X, KPtmp1.Y, KihonX, KihonY, CosKakudo, SinKakudo, nori, WidthKeisan, HeightKeisan, ArrowP1.X, ArrowP1.Y)
                            funCal_cvt(KPtmp2.X, KPtmp2.Y, KihonX, KihonY, CosKakudo, SinKakudo, nori, WidthKeisan, HeightKeisan, ArrowP2.X, ArrowP2.Y)
                            ' LineKind is raised only for the part past the cut level and dropped
                            ' again at 582, so the segment from YH(1) to the level stays solid.
                            LineKind = 2
                            If frmMain.GetIkeihoukou() = 0 Then
                                PrintLine(ff, "DL0," & CStr(LineKind + 1) & ",-1,-1,-1," & ArrowP1.Y & symbol & -ArrowP1.X & symbol & ArrowP2.Y & symbol & -ArrowP2.X)
                            Else
                                PrintLine(ff, "DL0," & CStr(LineKind + 1) & ",-1,-1,-1," & ArrowP1.X & symbol & -ArrowP1.Y & symbol & ArrowP2.X & symbol & -ArrowP2.Y)
                            End If
                            ' Resetting right after the dashed record keeps the next segments at
                            ' kind 1 unless their own test raises it again.
                            LineKind = 0
                        Else
                            ' When the level is at or above P(3).Y, the bottom edge is one solid
                            ' record, as in the other quad branch.
                            KPtmp1 = Men(j).YH(1)   '左下
                            KPtmp2 = Men(j).YH(3)   '右下
                            funCal_cvt(KPtmp1.X, KPtmp1.Y, KihonX, KihonY, CosKakudo, SinKakudo, nori, WidthKeisan, HeightKeisan, ArrowP1.X, ArrowP1.Y)
                            funCal_cvt(KPtmp2.X, KPtmp2.Y, KihonX, KihonY, CosKakudo, SinKakudo, nori, WidthKeisan, HeightKeisan, ArrowP2.X, ArrowP2.Y)
                            If frmMain.GetIkeihoukou() = 0 Then
                                PrintLine(ff, "DL0," & CStr(LineKind + 1) & ",-1,-1,-1," & ArrowP1.Y & symbol & -ArrowP1.X & symbol & ArrowP2.Y & symbol & -ArrowP2.X)
                            Else
                                PrintLine(ff, "DL0," & CStr(LineKind + 1) & ",-1,-1,-1," & ArrowP1.X & symbol & -ArrowP1.Y & symbol & ArrowP2.X & symbol & -ArrowP2.Y)
                            End If
                        End If

                        ' Under the same step condition, the three right-hand segments
                        ' YH(3)–XH(3), XH(3)–XH(2) and XH(2)–YH(2) are all written dashed.
                        ' LineKind returns to 0 at 627, before the next test.
                        If Men(j).Type = 1 And KihonP4.Y - Keisya.HMae - Keisya.HAtu < Men(j).P(3).Y Then
                            ' Type is already 1 inside this pass, so the level comparison alone
                            ' decides. A level exactly equal to P(3).Y fails the < test: with a
                            ' level of 800 and P(3).Y=800 the right-hand run stays solid, and only
                            ' a strictly greater P(3).Y dashes it.
                            LineKind = 2
                        End If
                        ' This segment and the next two use whatever LineKind the test above left,
                        ' so all three always share one kind.
                        KPtmp1 = Men(j).YH(3)   '右下
                        KPtmp2 = Men(j).XH(3)   '右下
                        funCal_cvt(KPtmp1.X, KPtmp1.Y, KihonX, KihonY, CosKakudo, SinKakudo, nori, WidthKeisan, HeightKeisan, ArrowP1.X, ArrowP1.Y)
                        funCal_cvt(KPtmp2.X, KPtmp2.Y, KihonX, KihonY, CosKakudo, SinKakudo, nori, WidthKeisan, HeightKeisan, ArrowP2.X, ArrowP2.Y)
                        If frmMain.GetIkeihoukou() = 0 Then
                            PrintLine(ff, "DL0," & CStr(LineKind + 1) & ",-1,-1,-1," & ArrowP1.Y & symbol & -ArrowP1.X & symbol & ArrowP2.Y & symbol & -ArrowP2.X)
                        Else
                            PrintLine(ff, "DL0," & CStr(LineKind + 1) & ",-1,-1,-1," & ArrowP1.X & symbol & -ArrowP1.Y & symbol & ArrowP2.X & symbol & -ArrowP2.Y)
                        End If

                        KPtmp1 = Men(j).XH(3)   '右下
                        KPtmp2 = Men(j).XH(2)   '右上
                        funCal_cvt(KPtmp1.X, KPtmp1.Y, KihonX, KihonY, CosKakudo, SinKakudo, nori, WidthKeisan, HeightKeisan, ArrowP1.X, ArrowP1.Y)
                        funCal_cvt(KPtmp2.X, KPtmp2.Y, KihonX, KihonY, CosKakudo, SinKakudo, nori, WidthKeisan, HeightKeisan, ArrowP2.X, ArrowP2.Y)
                        If frmMain.GetIkeihoukou() = 0 Then
                            PrintLine(ff, "DL0," & CStr(LineKind + 1) & ",-1,-1,-1," & ArrowP1.Y & symbol & -ArrowP1.X & symbol & ArrowP2.Y & symbol & -ArrowP2.X)
                        Else
                            PrintLine(ff, "DL0," & CStr(LineKind + 1) & ",-1,-1,-1," & ArrowP1.X & symbol & -ArrowP1.Y & symbol & ArrowP2.X & symbol & -ArrowP2.Y)
                        End If

                        KPtmp1 = Men(j).XH(2)  '右上
                        KPtmp2 = Men(j).YH(2)   '右上
                        funCal_cvt(KPtmp1.X, KPtmp1.Y, KihonX, KihonY, CosKakudo, SinKakudo, nori, WidthKeisan, HeightKeisan, ArrowP1.X, ArrowP1.Y)
                        funCal_cvt(KPtmp2.X, KPtmp2.Y, KihonX, KihonY, CosKakudo, SinKakudo, nori, WidthKeisan, HeightKeisan, ArrowP2.X, ArrowP2.Y)
                        If frmMain.GetIkeihoukou() = 0 Then
                            PrintLine(ff, "DL0," & CStr(LineKind + 1) & ",-1,-1,-1," & ArrowP1.Y & symbol & -ArrowP1.X & symbol & ArrowP2.Y & symbol & -ArrowP2.X)
                        Else
                            PrintLine(ff, "DL0," & CStr(LineKind + 1) & ",-1,-1,-1," & ArrowP1.X & symbol & -ArrowP1.Y & symbol & ArrowP2.X & symbol & -ArrowP2.Y)
                        End If
                        ' The reset comes before the top-edge test, so the solid first piece of a
                        ' split top edge stays kind 1 even when the right-hand run was dashed.
                        LineKind = 0

                        ' Only this test uses KihonP3.Y and P(2).Y instead of KihonP4.Y and
                        ' P(3).Y, so the top edge can split while the other lines do not, or the
                        ' reverse. When it holds, the line runs solid from YH(0) along Y to
                        ' KihonP3.Y - HMae - HAtu, then dashed from there to YH(2). Otherwise the
                        ' plain YH(2)–YH(0) edge is drawn.
                        If Men(j).Type = 1 And KihonP3.Y - Keisya.HMae - Keisya.HAtu < Men(j).P(2).Y Then
                            '上側の斜線を作る
                            KPtmp1 = Men(j).YH(0)
                            ' The corner point of the top split uses YH(0).X and the KihonP3-based
                            ' level. With KihonP3.Y=1000, HMae=150, HAtu=50 and P(2).Y=900, the
                            ' line runs solid from YH(0) to (YH(0).X, 800), then dashed to YH(2).
                            KPtmp2.X = Men(j).YH(0).X
                            KPtmp2.Y = KihonP3.Y - Keisya.HMae - Keisya.HAtu
                            funCal_cvt(KPtmp1.X, KPtmp1.Y, KihonX, KihonY, CosKakudo, SinKakudo, nori, WidthKeisan, HeightKeisan, ArrowP1.X, ArrowP1.Y)
                            funCal_cvt(KPtmp2.X, KPtmp2.Y, KihonX, KihonY, CosKakudo, SinKakudo, nori, WidthKeisan, HeightKeisan, ArrowP2.X, ArrowP2.Y)
                            If frmMain.GetIkeihoukou() = 0 Then
                                PrintLine(ff, "DL0," & CStr(LineKind + 1) & ",-1,-1,-1," & ArrowP1.Y & symbol & -ArrowP1.X & symbol & ArrowP2.Y & symbol & -ArrowP2.X)
                            Else
                                PrintLine(ff, "DL0," & CStr(LineKind + 1) & ",-1,-1,-1," & ArrowP1.X & symbol & -ArrowP1.Y & symbol & ArrowP2.X & symbol & -ArrowP2.Y)
                            End If
                            ' LineKind is raised only after the solid piece is written, so only
                            ' the piece ending at YH(2) is dashed.
                            LineKind = 2

                            '斜線に切れ目を作る
                            KPtmp1.X = Men(j).YH(0).X
                            KPtmp1.Y = KihonP3.Y - Keisya.HMae - Keisya.HAtu
                            KPtmp2 = Men(j).YH(2)
                            funCal_cvt(KPtmp1.X, KPtmp1.Y, KihonX, KihonY, CosKakudo, SinKakudo, nori, WidthKeisan, HeightKeisan, ArrowP1.X, ArrowP1.Y)
                            funCal_cvt(KPtmp2.X, KPtmp2.Y, KihonX, KihonY, CosKakudo, SinKakudo, nori, WidthKeisan, HeightKeisan, ArrowP2.X, ArrowP2.Y)
                            If frmMain.GetIkeihoukou() = 0 Then
                                PrintLine(ff, "DL0," & CStr(LineKind + 1) & ",-1,-1,-1," & ArrowP1.Y & symbol & -ArrowP1.X & symbol & ArrowP2.Y & symbol & -ArrowP2.X)
                            Else
                                PrintLine(ff, "DL0," & CStr(LineKind + 1) & ",-1,-1,-1," & ArrowP1.X & symbol & -ArrowP1.Y & symbol & ArrowP2.X & symbol & -ArrowP2.Y)
                            End If
                            ' The reset comes before the YH(0)–YH(1) line, which is why that line
                            ' never takes kind 3.
                            LineKind = 0
                        Else
                            ' The unsplit top edge runs from YH(2) to YH(0), the same direction as
                            ' in the other quad branch.
                            KPtmp1 = Men(j).YH(2)   '右上
                            KPtmp2 = Men(j).YH(0)   '左上
                            funCal_cvt(KPtmp1.X, KPtmp1.Y, KihonX, KihonY, CosKakudo, SinKakudo, nori, WidthKeisan, HeightKeisan, ArrowP1.X, ArrowP1.Y)
                            funCal_cvt(KPtmp2.X, KPtmp2.Y, KihonX, KihonY, CosKakudo, SinKakudo, nori, WidthKeisan, HeightKeisan, ArrowP2.X, ArrowP2.Y)
                            If frmMain.GetIkeihoukou() = 0 Then
                                PrintLine(ff, "DL0," & CStr(LineKind + 1) & ",-1,-1,-1," & ArrowP1.Y & symbol & -ArrowP1.X & symbol & ArrowP2.Y & symbol & -ArrowP2.X)
                            Else
                                PrintLine(ff, "DL0," & CStr(LineKind + 1) & ",-1,-1,-1," & ArrowP1.X & symbol & -ArrowP1.Y & symbol & ArrowP2.X & symbol & -ArrowP2.Y)
                            End If
                        End If

                        ' Whichever branch ran above, LineKind is back to 0 here, so this left
                        ' inner line is always kind 1.
                        KPtmp1 = Men(j).YH(0)   '左上
                        KPtmp2 = Men(j).YH(1)   '左下
                        funCal_cvt(KPtmp1.X, KPtmp1.Y, KihonX, KihonY, CosKakudo, SinKakudo, nori, WidthKeisan, HeightKeisan, ArrowP1.X, ArrowP1.Y)
                        funCal_cvt(KPtmp2.X, KPtmp2.Y, KihonX, KihonY, CosKakudo, SinKakudo, nori, WidthKeisan, HeightKeisan, ArrowP2.X, ArrowP2.Y)
                        If frmMain.GetIkeihoukou() = 0 Then
                            PrintLine(ff, "DL0," & CStr(LineKind + 1) & ",-1,-1,-1," & ArrowP1.Y & symbol & -ArrowP1.X & symbol & ArrowP2.Y & symbol & -ArrowP2.X)
                        Else
                            PrintLine(ff, "DL0," & CStr(LineKind + 1) & ",-1,-1,-1," & ArrowP1.X & symbol & -ArrowP1.Y & symbol & ArrowP2.X & symbol & -ArrowP2.Y)
                        End If

                        ' This is the same KihonP4-based test as for the bottom edge, applied to
                        ' the inner line XH(1)–XH(3). The line runs solid from XH(1) to the level,
                        ' then dashed from there to XH(3).
                        If Men(j).Type = 1 And KihonP4.Y - Keisya.HMae - Keisya.HAtu < Men(j).P(3).Y Then
                            '上側の斜線を作る
                            KPtmp1 = Men(j).XH(1)
                            ' This split is built like the bottom edge but starts at XH(1), so its
                            ' corner sits at XH(1).X on the KihonP4-based level.
                            KPtmp2.X = Men(j).XH(1).X
                            KPtmp2.Y = KihonP4.Y - Keisya.HMae - Keisya.HAtu
                            funCal_cvt(KPtmp1.X, KPtmp1.Y, KihonX, KihonY, CosKakudo, SinKakudo, nori, WidthKeisan, HeightKeisan, ArrowP1.X, ArrowP1.Y)
                            funCal_cvt(KPtmp2.X, KPtmp2.Y, KihonX, KihonY, CosKakudo, SinKakudo, nori, WidthKeisan, HeightKeisan, ArrowP2.X, ArrowP2.Y)
                            If frmMain.GetIkeihoukou() = 0 Then
                                PrintLine(ff, "DL0," & CStr(LineKind + 1) & ",-1,-1,-1," & ArrowP1.Y & symbol & -ArrowP1.X & symbol & ArrowP2.Y & symbol & -ArrowP2.X)
                            Else
                                PrintLine(ff, "DL0," & CStr(LineKind + 1) & ",-1,-1,-1," & ArrowP1.X & symbol & -ArrowP1.Y & symbol & ArrowP2.X & symbol & -ArrowP2.Y)
                            End If
                            ' LineKind is raised only between the two pieces, so the piece from
                            ' XH(1) to the level stays solid.
                            LineKind = 2

                            '斜線に切れ目を作る
                            KPtmp1.X = Men(j).XH(1).X
                            KPtmp1.Y = KihonP4.Y - Keisya.HMae - Keisya.HAtu
                            KPtmp2 = Men(j).XH(3)
                            funCal_cvt(KPtmp1.X, KPtmp1.Y, KihonX, KihonY, CosKakudo, SinKakudo, nori, WidthKeisan, HeightKeisan, ArrowP1.X, ArrowP1.Y)
                            funCal_cvt(KPtmp2.X, KPtmp2.Y, KihonX, KihonY, CosKakudo, SinKakudo, nori, WidthKeisan, HeightKeisan, ArrowP2.X, ArrowP2.Y)
                            If frmMain.GetIkeihoukou() = 0 Then
                                PrintLine(ff, "DL0," & CStr(LineKind + 1) & ",-1,-1,-1," & ArrowP1.Y & symbol & -ArrowP1.X & symbol & ArrowP2.Y & symbol & -ArrowP2.X)
                            Else
                                PrintLine(ff, "DL0," & CStr(LineKind + 1) & ",-1,-1,-1," & ArrowP1.X & symbol & -ArrowP1.Y & symbol & ArrowP2.X & symbol & -ArrowP2.Y)
                            End If
                            LineKind = 0
                        Else
                            ' When the level test fails, the plain XH(1)–XH(3) line is written as
                            ' a single kind 1 record.
                            KPtmp1 = Men(j).XH(1)   '左下
                            KPtmp2 = Men(j).XH(3)   '右下
                            funCal_cvt(KPtmp1.X, KPtmp1.Y, KihonX, KihonY, CosKakudo, SinKakudo, nori, WidthKeisan, HeightKeisan, ArrowP1.X, ArrowP1.Y)
                            funCal_cvt(KPtmp2.X, KPtmp2.Y, KihonX, KihonY, CosKakudo, SinKakudo, nori, WidthKeisan, HeightKeisan, ArrowP2.X, ArrowP2.Y)
                            If frmMain.GetIkeihoukou() = 0 Then
                                PrintLine(ff, "DL0," & CStr(LineKind + 1) & ",-1,-1,-1," & ArrowP1.Y & symbol & -ArrowP1.X & symbol & ArrowP2.Y & symbol & -ArrowP2.X)
                            Else
                                PrintLine(ff, "DL0," & CStr(LineKind + 1) & ",-1,-1,-1," & ArrowP1.X & symbol & -ArrowP1.Y & symbol & ArrowP2.X & symbol & -ArrowP2.Y)
                            End If
                        End If

                        KPtmp1 = Men(j).YH(2)   '右上
                        KPtmp2 = Men(j).YH(3)   '右下
                        funCal_cvt(KPtmp1.X, KPtmp1.Y, KihonX, KihonY, CosKakudo, SinKakudo, nori, WidthKeisan, HeightKeisan, ArrowP1.X, ArrowP1.Y)
                        funCal_cvt(KPtmp2.X, KPtmp2.Y, KihonX, KihonY, CosKakudo, SinKakudo, nori, WidthKeisan, HeightKeisan, ArrowP2.X, ArrowP2.Y)
                        ' The test sits between conversion and output, so only this YH(2)–YH(3)
                        ' segment changes kind. LineKind is reset at 727 before the next split
                        ' check.
                        If Men(j).Type = 1 And KihonP4.Y - Keisya.HMae - Keisya.HAtu < Men(j).P(3).Y Then
                            LineKind = 2
                        End If
                        If frmMain.GetIkeihoukou() = 0 Then
                            PrintLine(ff, "DL0," & CStr(LineKind + 1) & ",-1,-1,-1," & ArrowP1.Y & symbol & -ArrowP1.X & symbol & ArrowP2.Y & symbol & -ArrowP2.X)
                        Else
                            PrintLine(ff, "DL0," & CStr(LineKind + 1) & ",-1,-1,-1," & ArrowP1.X & symbol & -ArrowP1.Y & symbol & ArrowP2.X & symbol & -ArrowP2.Y)
                        End If
                        ' LineKind is cleared before the XH(0)–XH(2) test, so its first piece is
                        ' solid even when YH(2)–YH(3) was dashed.
                        LineKind = 0

                        ' This is the KihonP4-based split of the inner line XH(0)–XH(2). It runs
                        ' solid from XH(0) to the level, then dashed on to XH(2). Otherwise the
                        ' plain line is drawn.
                        If Men(j).Type = 1 And KihonP4.Y - Keisya.HMae - Keisya.HAtu < Men(j).P(3).Y Then
                            '上側の斜線を作る
                            KPtmp1 = Men(j).XH(0)
                            ' The upper inner line also uses the KihonP4-based level and P(3).Y,
                            ' not the top edge's KihonP3 test. It therefore splits together with
                            ' the bottom edge, not with the top edge.
                            KPtmp2.X = Men(j).XH(0).X
                            KPtmp2.Y = KihonP4.Y - Keisya.HMae - Keisya.HAtu
                            funCal_cvt(KPtmp1.X, KPtmp1.Y, KihonX, KihonY, CosKakudo, SinKakudo, nori, WidthKeisan, HeightKeisan, ArrowP1.X, ArrowP1.Y)
                            funCal_cvt(KPtmp2.X, KPtmp2.Y, KihonX, KihonY, CosKakudo, SinKakudo, nori, WidthKeisan, HeightKeisan, ArrowP2.X, ArrowP2.Y)
                            If frmMain.GetIkeihoukou() = 0 Then
                                PrintLine(ff, "DL0," & CStr(LineKind + 1) & ",-1,-1,-1," & ArrowP1.Y & symbol & -ArrowP1.X & symbol & ArrowP2.Y & symbol & -ArrowP2.X)
                            Else
                                PrintLine(ff, "DL0," & CStr(LineKind + 1) & ",-1,-1,-1," & ArrowP1.X & symbol & -ArrowP1.Y & symbol & ArrowP2.X & symbol & -ArrowP2.Y)
                            End If
                            LineKind = 2

                            '斜線に切れ目を作る
                            KPtmp1.X = Men(j).XH(0).X
                            KPtmp1.Y = KihonP4.Y - Keisya.HMae - Keisya.HAtu
                            KPtmp2 = Men(j).XH(2)
                            funCal_cvt(KPtmp1.X, KPtmp1.Y, KihonX, KihonY, CosKakudo, SinKakudo, nori, WidthKeisan, HeightKeisan, ArrowP1.X, ArrowP1.Y)
                            funCal_cvt(KPtmp2.X, KPtmp2.Y, KihonX, KihonY, CosKakudo, SinKakudo, nori, WidthKeisan, HeightKeisan, ArrowP2.X, ArrowP2.Y)
                            If frmMain.GetIkeihoukou() = 0 Then
                                PrintLine(ff, "DL0," & CStr(LineKind + 1) & ",-1,-1,-1," & ArrowP1.Y & symbol & -ArrowP1.X & symbol & ArrowP2.Y & symbol & -ArrowP2.X)
                            Else
                                PrintLine(ff, "DL0," & CStr(LineKind + 1) & ",-1,-1,-1," & ArrowP1.X & symbol & -ArrowP1.Y & symbol & ArrowP2.X & symbol & -ArrowP2.Y)
                            End If
                            ' After this reset LineKind is 0 when the quad branch ends, so the
                            ' next panel and the later blocks start from kind 1.
                            LineKind = 0
                        Else
                            ' Without any split this branch writes twelve records; each split adds
                            ' one more. When both the KihonP4 test and the KihonP3 test hold, it
                            ' writes sixteen.
                            KPtmp1 = Men(j).XH(0)   '左上
                            KPtmp2 = Men(j).XH(2)   '右上
                            funCal_cvt(KPtmp1.X, KPtmp1.Y, KihonX, KihonY, CosKakudo, SinKakudo, nori, WidthKeisan, HeightKeisan, ArrowP1.X, ArrowP1.Y)
                            funCal_cvt(KPtmp2.X, KPtmp2.Y, KihonX, KihonY, CosKakudo, SinKakudo, nori, WidthKeisan, HeightKeisan, ArrowP2.X, ArrowP2.Y)
                            If frmMain.GetIkeihoukou() = 0 Then
                                PrintLine(ff, "DL0," & CStr(LineKind + 1) & ",-1,-1,-1," & ArrowP1.Y & symbol & -ArrowP1.X & symbol & ArrowP2.Y & symbol & -ArrowP2.X)
                            Else
                                PrintLine(ff, "DL0," & CStr(LineKind + 1) & ",-1,-1,-1," & ArrowP1.X & symbol & -ArrowP1.Y & symbol & ArrowP2.X & symbol & -ArrowP2.Y)
                            End If
                        End If

                    End If
                ElseIf Men(j).N = 5 Then
                    '五角
                    If Abs(Men(j).P(1).X - Men(j).P(4).X) < 0.0001 Then
                        ' This test has the opposite sense from the triangle test: P(1).X and
                        ' P(4).X within 0.0001 select this block. It draws the ring YH0, XH0, XH1,
                        ' YH1, YH4, XH4, YH3, XH3, XH2, YH2, then the inner lines YH0–YH1,
                        ' XH1–XH4, YH4–XH3, YH2–YH3 and XH0–XH2. It needs five YH and five XH
                        ' points.
                        KPtmp1 = Men(j).YH(0)
                        ' The test here is a strict less-than. For example, P(1).X=50 and
                        ' P(4).X=50.00005 select this block, while a difference of 0.0002, or
                        ' exactly 0.0001, goes to the other block.
                        KPtmp2 = Men(j).XH(0)
                        funCal_cvt(KPtmp1.X, KPtmp1.Y, KihonX, KihonY, CosKakudo, SinKakudo, nori, WidthKeisan, HeightKeisan, ArrowP1.X, ArrowP1.Y)
                        funCal_cvt(KPtmp2.X, KPtmp2.Y, KihonX, KihonY, CosKakudo, SinKakudo, nori, WidthKeisan, HeightKeisan, ArrowP2.X, ArrowP2.Y)
                        If frmMain.GetIkeihoukou() = 0 Then
                            PrintLine(ff, "DL0," & CStr(LineKind + 1) & ",-1,-1,-1," & ArrowP1.Y & symbol & -ArrowP1.X & symbol & ArrowP2.Y & symbol & -ArrowP2.X)
                        Else
                            PrintLine(ff, "DL0," & CStr(LineKind + 1) & ",-1,-1,-1," & ArrowP1.X & symbol & -ArrowP1.Y & symbol & ArrowP2.X & symbol & -ArrowP2.Y)
                        End If

                        ' XH0 to XH1 is the second ring segment, running within the XH set.
                        KPtmp1 = Men(j).XH(0)
                        KPtmp2 = Men(j).XH(1)
                        funCal_cvt(KPtmp1.X, KPtmp1.Y, KihonX, KihonY, CosKakudo, SinKakudo, nori, WidthKeisan, HeightKeisan, ArrowP1.X, ArrowP1.Y)
                        funCal_cvt(KPtmp2.X, KPtmp2.Y, KihonX, KihonY, CosKakudo, SinKakudo, nori, WidthKeisan, HeightKeisan, ArrowP2.X, ArrowP2.Y)
                        If frmMain.GetIkeihoukou() = 0 Then
                            PrintLine(ff, "DL0," & CStr(LineKind + 1) & ",-1,-1,-1," & ArrowP1.Y & symbol & -ArrowP1.X & symbol & ArrowP2.Y & symbol & -ArrowP2.X)
                        Else
                            PrintLine(ff, "DL0," & CStr(LineKind + 1) & ",-1,-1,-1," & ArrowP1.X & symbol & -ArrowP1.Y & symbol & ArrowP2.X & symbol & -ArrowP2.Y)
                        End If

                        ' XH1 to YH1 switches sets at index 1.
                        KPtmp1 = Men(j).XH(1)
                        KPtmp2 = Men(j).YH(1)
                        funCal_cvt(KPtmp1.X, KPtmp1.Y, KihonX, KihonY, CosKakudo, SinKakudo, nori, WidthKeisan, HeightKeisan, ArrowP1.X, ArrowP1.Y)
                        funCal_cvt(KPtmp2.X, KPtmp2.Y, KihonX, KihonY, CosKakudo, SinKakudo, nori, WidthKeisan, HeightKeisan, ArrowP2.X, ArrowP2.Y)
                        If frmMain.GetIkeihoukou() = 0 Then
                            PrintLine(ff, "DL0," & CStr(LineKind + 1) & ",-1,-1,-1," & ArrowP1.Y & symbol & -ArrowP1.X & symbol & ArrowP2.Y & symbol & -ArrowP2.X)
                        Else
                            PrintLine(ff, "DL0," & CStr(LineKind + 1) & ",-1,-1,-1," & ArrowP1.X & symbol & -ArrowP1.Y & symbol & ArrowP2.X & symbol & -ArrowP2.Y)
                        End If

                        ' YH1 to YH4 follows the P1-to-P4 step of the outline order, moving within
                        ' the YH set.
                        KPtmp1 = Men(j).YH(1)
                        KPtmp2 = Men(j).YH(4)
                        funCal_cvt(KPtmp1.X, KPtmp1.Y, KihonX, KihonY, CosKakudo, SinKakudo, nori, WidthKeisan, HeightKeisan, ArrowP1.X, ArrowP1.Y)
                        funCal_cvt(KPtmp2.X, KPtmp2.Y, KihonX, KihonY, CosKakudo, SinKakudo, nori, WidthKeisan, HeightKeisan, ArrowP2.X, ArrowP2.Y)
                        If frmMain.GetIkeihoukou() = 0 Then
                            PrintLine(ff, "DL0," & CStr(LineKind + 1) & ",-1,-1,-1," & ArrowP1.Y & symbol & -ArrowP1.X & symbol & ArrowP2.Y & symbol & -ArrowP2.X)
                        Else
                            PrintLine(ff, "DL0," & CStr(LineKind + 1) & ",-1,-1,-1," & ArrowP1.X & symbol & -ArrowP1.Y & symbol & ArrowP2.X & symbol & -ArrowP2.Y)
                        End If

                        ' YH4 to XH4 switches sets at index 4.
                        KPtmp1 = Men(j).YH(4)
                        KPtmp2 = Men(j).XH(4)
                        funCal_cvt(KPtmp1.X, KPtmp1.Y, KihonX, KihonY, CosKakudo, SinKakudo, nori, WidthKeisan, HeightKeisan, ArrowP1.X, ArrowP1.Y)
                        funCal_cvt(KPtmp2.X, KPtmp2.Y, KihonX, KihonY, CosKakudo, SinKakudo, nori, WidthKeisan, HeightKeisan, ArrowP2.X, ArrowP2.Y)
                        If frmMain.GetIkeihoukou() = 0 Then
                            PrintLine(ff, "DL0," & CStr(LineKind + 1) & ",-1,-1,-1," & ArrowP1.Y & symbol & -ArrowP1.X & symbol & ArrowP2.Y & symbol & -ArrowP2.X)
                        Else
                            PrintLine(ff, "DL0," & CStr(LineKind + 1) & ",-1,-1,-1," & ArrowP1.X & symbol & -ArrowP1.Y & symbol & ArrowP2.X & symbol & -ArrowP2.Y)
                        End If

                        ' XH4 to YH3 changes both the set and the index in one step.
                        KPtmp1 = Men(j).XH(4)
                        KPtmp2 = Men(j).YH(3)
                        funCal_cvt(KPtmp1.X, KPtmp1.Y, KihonX, KihonY, CosKakudo, SinKakudo, nori, WidthKeisan, HeightKeisan, ArrowP1.X, ArrowP1.Y)
                        funCal_cvt(KPtmp2.X, KPtmp2.Y, KihonX, KihonY, CosKakudo, SinKakudo, nori, WidthKeisan, HeightKeisan, ArrowP2.X, ArrowP2.Y)
                        If frmMain.GetIkeihoukou() = 0 Then
                            PrintLine(ff, "DL0," & CStr(LineKind + 1) & ",-1,-1,-1," & ArrowP1.Y & symbol & -ArrowP1.X & symbol & ArrowP2.Y & symbol & -ArrowP2.X)
                        Else
                            PrintLine(ff, "DL0," & CStr(LineKind + 1) & ",-1,-1,-1," & ArrowP1.X & symbol & -ArrowP1.Y & symbol & ArrowP2.X & symbol & -ArrowP2.Y)
                        End If

                        ' YH3 to XH3 switches sets at index 3.
                        KPtmp1 = Men(j).YH(3)
                        KPtmp2 = Men(j).XH(3)
                        funCal_cvt(KPtmp1.X, KPtmp1.Y, KihonX, KihonY, CosKakudo, SinKakudo, nori, WidthKeisan, HeightKeisan, ArrowP1.X, ArrowP1.Y)
                        funCal_cvt(KPtmp2.X, KPtmp2.Y, KihonX, KihonY, CosKakudo, SinKakudo, nori, WidthKeisan, HeightKeisan, ArrowP2.X, ArrowP2.Y)
                        If frmMain.GetIkeihoukou() = 0 Then
                            PrintLine(ff, "DL0," & CStr(LineKind + 1) & ",-1,-1,-1," & ArrowP1.Y & symbol & -ArrowP1.X & symbol & ArrowP2.Y & symbol & -ArrowP2.X)
                        Else
                            PrintLine(ff, "DL0," & CStr(LineKind + 1) & ",-1,-1,-1," & ArrowP1.X & symbol & -ArrowP1.Y & symbol & ArrowP2.X & symbol & -ArrowP2.Y)
                        End If

                        ' XH3 to XH2 runs within the XH set, toward the last index pair of the
                        ' ring.
                        KPtmp1 = Men(j).XH(3)
                        KPtmp2 = Men(j).XH(2)
                        funCal_cvt(KPtmp1.X, KPtmp1.Y, KihonX, KihonY, CosKakudo, SinKakudo, nori, WidthKeisan, HeightKeisan, ArrowP1.X, ArrowP1.Y)
                        funCal_cvt(KPtmp2.X, KPtmp2.Y, KihonX, KihonY, CosKakudo, SinKakudo, nori, WidthKeisan, HeightKeisan, ArrowP2.X, ArrowP2.Y)
                        If frmMain.GetIkeihoukou() = 0 Then
                            PrintLine(ff, "DL0," & CStr(LineKind + 1) & ",-1,-1,-1," & ArrowP1.Y & symbol & -ArrowP1.X & symbol & ArrowP2.Y & symbol & -ArrowP2.X)
                        Else
                            PrintLine(ff, "DL0," & CStr(LineKind + 1) & ",-1,-1,-1," & ArrowP1.X & symbol & -ArrowP1.Y & symbol & ArrowP2.X & symbol & -ArrowP2.Y)
                        End If

                        ' XH2 to YH2 switches sets at index 2.
                        KPtmp1 = Men(j).XH(2)
                        KPtmp2 = Men(j).YH(2)
                        funCal_cvt(KPtmp1.X, KPtmp1.Y, KihonX, KihonY, CosKakudo, SinKakudo, nori, WidthKeisan, HeightKeisan, ArrowP1.X, ArrowP1.Y)
                        funCal_cvt(KPtmp2.X, KPtmp2.Y, KihonX, KihonY, CosKakudo, SinKakudo, nori, WidthKeisan, HeightKeisan, ArrowP2.X, ArrowP2.Y)
                        If frmMain.GetIkeihoukou() = 0 Then
                            PrintLine(ff, "DL0," & CStr(LineKind + 1) & ",-1,-1,-1," & ArrowP1.Y & symbol & -ArrowP1.X & symbol & ArrowP2.Y & symbol & -ArrowP2.X)
                        Else
                            PrintLine(ff, "DL0," & CStr(LineKind + 1) & ",-1,-1,-1," & ArrowP1.X & symbol & -ArrowP1.Y & symbol & ArrowP2.X & symbol & -ArrowP2.Y)
                        End If

                        ' YH2 back to YH0 closes the ten-segment ring.
                        KPtmp1 = Men(j).YH(2)
                        KPtmp2 = Men(j).YH(0)
                        funCal_cvt(KPtmp1.X, KPtmp1.Y, KihonX, KihonY, CosKakudo, SinKakudo, nori, WidthKeisan, HeightKeisan, ArrowP1.X, ArrowP1.Y)
                        funCal_cvt(KPtmp2.X, KPtmp2.Y, KihonX, KihonY, CosKakudo, SinKakudo, nori, WidthKeisan, HeightKeisan, ArrowP2.X, ArrowP2.Y)
                        If frmMain.GetIkeihoukou() = 0 Then
                            PrintLine(ff, "DL0," & CStr(LineKind + 1) & ",-1,-1,-1," & ArrowP1.Y & symbol & -ArrowP1.X & symbol & ArrowP2.Y & symbol & -ArrowP2.X)
                        Else
                            PrintLine(ff, "DL0," & CStr(LineKind + 1) & ",-1,-1,-1," & ArrowP1.X & symbol & -ArrowP1.Y & symbol & ArrowP2.X & symbol & -ArrowP2.Y)
                        End If

                        ' The inner line YH0 to YH1 joins the first two YH points.
                        KPtmp1 = Men(j).YH(0)
                        KPtmp2 = Men(j).YH(1)
                        funCal_cvt(KPtmp1.X, KPtmp1.Y, KihonX, KihonY, CosKakudo, SinKakudo, nori, WidthKeisan, HeightKeisan, ArrowP1.X, ArrowP1.Y)
                        funCal_cvt(KPtmp2.X, KPtmp2.Y, KihonX, KihonY, CosKakudo, SinKakudo, nori, WidthKeisan, HeightKeisan, ArrowP2.X, ArrowP2.Y)
                        If frmMain.GetIkeihoukou() = 0 Then
                            PrintLine(ff, "DL0," & CStr(LineKind + 1) & ",-1,-1,-1," & ArrowP1.Y & symbol & -ArrowP1.X & symbol & ArrowP2.Y & symbol & -ArrowP2.X)
                        Else
                            PrintLine(ff, "DL0," & CStr(LineKind + 1) & ",-1,-1,-1," & ArrowP1.X & symbol & -ArrowP1.Y & symbol & ArrowP2.X & symbol & -ArrowP2.Y)
                        End If

                        ' The inner line XH1 to XH4 joins two XH points that the ring does not
                        ' connect directly.
                        KPtmp1 = Men(j).XH(1)
                        KPtmp2 = Men(j).XH(4)
                        funCal_cvt(KPtmp1.X, KPtmp1.Y, KihonX, KihonY, CosKakudo, SinKakudo, nori, WidthKeisan, HeightKeisan, ArrowP1.X, ArrowP1.Y)
                        funCal_cvt(KPtmp2.X, KPtmp2.Y, KihonX, KihonY, CosKakudo, SinKakudo, nori, WidthKeisan, HeightKeisan, ArrowP2.X, ArrowP2.Y)
                        If frmMain.GetIkeihoukou() = 0 Then
                            PrintLine(ff, "DL0," & CStr(LineKind + 1) & ",-1,-1,-1," & ArrowP1.Y & symbol & -ArrowP1.X & symbol & ArrowP2.Y & symbol & -ArrowP2.X)
                        Else
                            PrintLine(ff, "DL0," & CStr(LineKind + 1) & ",-1,-1,-1," & ArrowP1.X & symbol & -ArrowP1.Y & symbol & ArrowP2.X & symbol & -ArrowP2.Y)
                        End If

                        ' The inner line YH4 to XH3 crosses between the sets across indexes 4 and
                        ' 3.
                        KPtmp1 = Men(j).YH(4)
                        KPtmp2 = Men(j).XH(3)
                        funCal_cvt(KPtmp1.X, KPtmp1.Y, KihonX, KihonY, CosKakudo, SinKakudo, nori, WidthKeisan, HeightKeisan, ArrowP1.X, ArrowP1.Y)
                        funCal_cvt(KPtmp2.X, KPtmp2.Y, KihonX, KihonY, CosKakudo, SinKakudo, nori, WidthKeisan, HeightKeisan, ArrowP2.X, ArrowP2.Y)
                        If frmMain.GetIkeihoukou() = 0 Then
                            PrintLine(ff, "DL0," & CStr(LineKind + 1) & ",-1,-1,-1," & ArrowP1.Y & symbol & -ArrowP1.X & symbol & ArrowP2.Y & symbol & -ArrowP2.X)
                        Else
                            PrintLine(ff, "DL0," & CStr(LineKind + 1) & ",-1,-1,-1," & ArrowP1.X & symbol & -ArrowP1.Y & symbol & ArrowP2.X & symbol & -ArrowP2.Y)
                        End If

                        ' The inner line YH2 to YH3 joins two YH points that the ring reaches only
                        ' through XH points.
                        KPtmp1 = Men(j).YH(2)
                        KPtmp2 = Men(j).YH(3)
                        funCal_cvt(KPtmp1.X, KPtmp1.Y, KihonX, KihonY, CosKakudo, SinKakudo, nori, WidthKeisan, HeightKeisan, ArrowP1.X, ArrowP1.Y)
                        funCal_cvt(KPtmp2.X, KPtmp2.Y, KihonX, KihonY, CosKakudo, SinKakudo, nori, WidthKeisan, HeightKeisan, ArrowP2.X, ArrowP2.Y)
                        If frmMain.GetIkeihoukou() = 0 Then
                            PrintLine(ff, "DL0," & CStr(LineKind + 1) & ",-1,-1,-1," & ArrowP1.Y & symbol & -ArrowP1.X & symbol & ArrowP2.Y & symbol & -ArrowP2.X)
                        Else
                            PrintLine(ff, "DL0," & CStr(LineKind + 1) & ",-1,-1,-1," & ArrowP1.X & symbol & -ArrowP1.Y & symbol & ArrowP2.X & symbol & -ArrowP2.Y)
                        End If

                        ' The inner line XH0 to XH2 completes fifteen records for this block, ten
                        ' for the ring and five inner lines, all at kind 1.
                        KPtmp1 = Men(j).XH(0)
                        KPtmp2 = Men(j).XH(2)
                        funCal_cvt(KPtmp1.X, KPtmp1.Y, KihonX, KihonY, CosKakudo, SinKakudo, nori, WidthKeisan, HeightKeisan, ArrowP1.X, ArrowP1.Y)
                        funCal_cvt(KPtmp2.X, KPtmp2.Y, KihonX, KihonY, CosKakudo, SinKakudo, nori, WidthKeisan, HeightKeisan, ArrowP2.X, ArrowP2.Y)
                        If frmMain.GetIkeihoukou() = 0 Then
                            PrintLine(ff, "DL0," & CStr(LineKind + 1) & ",-1,-1,-1," & ArrowP1.Y & symbol & -ArrowP1.X & symbol & ArrowP2.Y & symbol & -ArrowP2.X)
                        Else
                            PrintLine(ff, "DL0," & CStr(LineKind + 1) & ",-1,-1,-1," & ArrowP1.X & symbol & -ArrowP1.Y & symbol & ArrowP2.X & symbol & -ArrowP2.Y)
                        End If
                    Else

                        ' This branch draws the ring YH0, XH0, XH1, YH1, XH4, YH4, YH3, XH3, XH2,
                        ' YH2, then the inner lines YH0–YH1, XH1–YH4, XH4–XH3, YH2–YH3 and
                        ' XH0–XH2.
                        KPtmp1 = Men(j).YH(0)
                        KPtmp2 = Men(j).XH(0)
                        funCal_cvt(KPtmp1.X, KPtmp1.Y, KihonX, KihonY, CosKakudo, SinKakudo, nori, WidthKeisan, HeightKeisan, ArrowP1.X, ArrowP1.Y)
                        funCal_cvt(KPtmp2.X, KPtmp2.Y, KihonX, KihonY, CosKakudo, SinKakudo, nori, WidthKeisan, HeightKeisan, ArrowP2.X, ArrowP2.Y)
                        If frmMain.GetIkeihoukou() = 0 Then
                            PrintLine(ff, "DL0," & CStr(LineKind + 1) & ",-1,-1,-1," & ArrowP1.Y & symbol & -ArrowP1.X & symbol & ArrowP2.Y & symbol & -ArrowP2.X)
                        Else
                            PrintLine(ff, "DL0," & CStr(LineKind + 1) & ",-1,-1,-1," & ArrowP1.X & symbol & -ArrowP1.Y & symbol & ArrowP2.X & symbol & -ArrowP2.Y)
                        End If

                        ' XH0 to XH1 runs within the XH set, the same as in the other pentagon
                        ' block.
                        KPtmp1 = Men(j).XH(0)
                        KPtmp2 = Men(j).XH(1)
                        funCal_cvt(KPtmp1.X, KPtmp1.Y, KihonX, KihonY, CosKakudo, SinKakudo, nori, WidthKeisan, HeightKeisan, ArrowP1.X, ArrowP1.Y)
                        funCal_cvt(KPtmp2.X, KPtmp2.Y, KihonX, KihonY, CosKakudo, SinKakudo, nori, WidthKeisan, HeightKeisan, ArrowP2.X, ArrowP2.Y)
                        If frmMain.GetIkeihoukou() = 0 Then
                            PrintLine(ff, "DL0," & CStr(LineKind + 1) & ",-1,-1,-1," & ArrowP1.Y & symbol & -ArrowP1.X & symbol & ArrowP2.Y & symbol & -ArrowP2.X)
                        Else
                            PrintLine(ff, "DL0," & CStr(LineKind + 1) & ",-1,-1,-1," & ArrowP1.X & symbol & -ArrowP1.Y & symbol & ArrowP2.X & symbol & -ArrowP2.Y)
                        End If

                        ' XH1 to YH1 switches sets at index 1.
                        KPtmp1 = Men(j).XH(1)
                        KPtmp2 = Men(j).YH(1)
                        funCal_cvt(KPtmp1.X, KPtmp1.Y, KihonX, KihonY, CosKakudo, SinKakudo, nori, WidthKeisan, HeightKeisan, ArrowP1.X, ArrowP1.Y)
                        funCal_cvt(KPtmp2.X, KPtmp2.Y, KihonX, KihonY, CosKakudo, SinKakudo, nori, WidthKeisan, HeightKeisan, ArrowP2.X, ArrowP2.Y)
                        If frmMain.GetIkeihoukou() = 0 Then
                            PrintLine(ff, "DL0," & CStr(LineKind + 1) & ",-1,-1,-1," & ArrowP1.Y & symbol & -ArrowP1.X & symbol & ArrowP2.Y & symbol & -ArrowP2.X)
                        Else
                            PrintLine(ff, "DL0," & CStr(LineKind + 1) & ",-1,-1,-1," & ArrowP1.X & symbol & -ArrowP1.Y & symbol & ArrowP2.X & symbol & -ArrowP2.Y)
                        End If

                        ' YH1 to XH4 leaves YH1 for the XH set, where the other pentagon block
                        ' stays on YH and goes to YH4.
                        KPtmp1 = Men(j).YH(1)
                        KPtmp2 = Men(j).XH(4)
                        funCal_cvt(KPtmp1.X, KPtmp1.Y, KihonX, KihonY, CosKakudo, SinKakudo, nori, WidthKeisan, HeightKeisan, ArrowP1.X, ArrowP1.Y)
                        funCal_cvt(KPtmp2.X, KPtmp2.Y, KihonX, KihonY, CosKakudo, SinKakudo, nori, WidthKeisan, HeightKeisan, ArrowP2.X, ArrowP2.Y)
                        If frmMain.GetIkeihoukou() = 0 Then
                            PrintLine(ff, "DL0," & CStr(LineKind + 1) & ",-1,-1,-1," & ArrowP1.Y & symbol & -ArrowP1.X & symbol & ArrowP2.Y & symbol & -ArrowP2.X)
                        Else
                            PrintLine(ff, "DL0," & CStr(LineKind + 1) & ",-1,-1,-1," & ArrowP1.X & symbol & -ArrowP1.Y & symbol & ArrowP2.X & symbol & -ArrowP2.Y)
                        End If

                        ' XH4 to YH4 is the same pair as the other block's YH4–XH4, written in the
                        ' reverse order.
                        KPtmp1 = Men(j).XH(4)
                        KPtmp2 = Men(j).YH(4)
                        funCal_cvt(KPtmp1.X, KPtmp1.Y, KihonX, KihonY, CosKakudo, SinKakudo, nori, WidthKeisan, HeightKeisan, ArrowP1.X, ArrowP1.Y)
                        funCal_cvt(KPtmp2.X, KPtmp2.Y, KihonX, KihonY, CosKakudo, SinKakudo, nori, WidthKeisan, HeightKeisan, ArrowP2.X, ArrowP2.Y)
                        If frmMain.GetIkeihoukou() = 0 Then
                            PrintLine(ff, "DL0," & CStr(LineKind + 1) & ",-1,-1,-1," & ArrowP1.Y & symbol & -ArrowP1.X & symbol & ArrowP2.Y & symbol & -ArrowP2.X)
                        Else
                            PrintLine(ff, "DL0," & CStr(LineKind + 1) & ",-1,-1,-1," & ArrowP1.X & symbol & -ArrowP1.Y & symbol & ArrowP2.X & symbol & -ArrowP2.Y)
                        End If

                        ' YH4 to YH3 stays within the YH set, where the other block goes from XH4
                        ' to YH3.
                        KPtmp1 = Men(j).YH(4)
                        KPtmp2 = Men(j).YH(3)
                        funCal_cvt(KPtmp1.X, KPtmp1.Y, KihonX, KihonY, CosKakudo, SinKakudo, nori, WidthKeisan, HeightKeisan, ArrowP1.X, ArrowP1.Y)
                        funCal_cvt(KPtmp2.X, KPtmp2.Y, KihonX, KihonY, CosKakudo, SinKakudo, nori, WidthKeisan, HeightKeisan, ArrowP2.X, ArrowP2.Y)
                        If frmMain.GetIkeihoukou() = 0 Then
                            PrintLine(ff, "DL0," & CStr(LineKind + 1) & ",-1,-1,-1," & ArrowP1.Y & symbol & -ArrowP1.X & symbol & ArrowP2.Y & symbol & -ArrowP2.X)
                        Else
                            PrintLine(ff, "DL0," & CStr(LineKind + 1) & ",-1,-1,-1," & ArrowP1.X & symbol & -ArrowP1.Y & symbol & ArrowP2.X & symbol & -ArrowP2.Y)
                        End If

                        ' YH3 to XH3 switches sets at index 3.
                        KPtmp1 = Men(j).YH(3)
                        KPtmp2 = Men(j).XH(3)
                        funCal_cvt(KPtmp1.X, KPtmp1.Y, KihonX, KihonY, CosKakudo, SinKakudo, nori, WidthKeisan, HeightKeisan, ArrowP1.X, ArrowP1.Y)
                        funCal_cvt(KPtmp2.X, KPtmp2.Y, KihonX, KihonY, CosKakudo, SinKakudo, nori, WidthKeisan, HeightKeisan, ArrowP2.X, ArrowP2.Y)
                        If frmMain.GetIkeihoukou() = 0 Then
                            PrintLine(ff, "DL0," & CStr(LineKind + 1) & ",-1,-1,-1," & ArrowP1.Y & symbol & -ArrowP1.X & symbol & ArrowP2.Y & symbol & -ArrowP2.X)
                        Else
                            PrintLine(ff, "DL0," & CStr(LineKind + 1) & ",-1,-1,-1," & ArrowP1.X & symbol & -ArrowP1.Y & symbol & ArrowP2.X & symbol & -ArrowP2.Y)
                        End If

                        ' XH3 to XH2 runs within the XH set.
                        KPtmp1 = Men(j).XH(3)
                        KPtmp2 = Men(j).XH(2)
                        funCal_cvt(KPtmp1.X, KPtmp1.Y, KihonX, KihonY, CosKakudo, SinKakudo, nori, WidthKeisan, HeightKeisan, ArrowP1.X, ArrowP1.Y)
                        funCal_cvt(KPtmp2.X, KPtmp2.Y, KihonX, KihonY, CosKakudo, SinKakudo, nori, WidthKeisan, HeightKeisan, ArrowP2.X, ArrowP2.Y)
                        If frmMain.GetIkeihoukou() = 0 Then
                            PrintLine(ff, "DL0," & CStr(LineKind + 1) & ",-1,-1,-1," & ArrowP1.Y & symbol & -ArrowP1.X & symbol & ArrowP2.Y & symbol & -ArrowP2.X)
                        Else
                            PrintLine(ff, "DL0," & CStr(LineKind + 1) & ",-1,-1,-1," & ArrowP1.X & symbol & -ArrowP1.Y & symbol & ArrowP2.X & symbol & -ArrowP2.Y)
                        End If

                        ' XH2 to YH2 switches sets at index 2.
                        KPtmp1 = Men(j).XH(2)
                        KPtmp2 = Men(j).YH(2)
                        funCal_cvt(KPtmp1.X, KPtmp1.Y, KihonX, KihonY, CosKakudo, SinKakudo, nori, WidthKeisan, HeightKeisan, ArrowP1.X, ArrowP1.Y)
                        funCal_cvt(KPtmp2.X, KPtmp2.Y, KihonX, KihonY, CosKakudo, SinKakudo, nori, WidthKeisan, HeightKeisan, ArrowP2.X, ArrowP2.Y)
                        If frmMain.GetIkeihoukou() = 0 Then
                            PrintLine(ff, "DL0," & CStr(LineKind + 1) & ",-1,-1,-1," & ArrowP1.Y & symbol & -ArrowP1.X & symbol & ArrowP2.Y & symbol & -ArrowP2.X)
                        Else
                            PrintLine(ff, "DL0," & CStr(LineKind + 1) & ",-1,-1,-1," & ArrowP1.X & symbol & -ArrowP1.Y & symbol & ArrowP2.X & symbol & -ArrowP2.Y)
                        End If

                        ' YH2 back to YH0 closes this ten-segment ring.
                        KPtmp1 = Men(j).YH(2)
                        KPtmp2 = Men(j).YH(0)
                        funCal_cvt(KPtmp1.X, KPtmp1.Y, KihonX, KihonY, CosKakudo, SinKakudo, nori, WidthKeisan, HeightKeisan, ArrowP1.X, ArrowP1.Y)
                        funCal_cvt(KPtmp2.X, KPtmp2.Y, KihonX, KihonY, CosKakudo, SinKakudo, nori, WidthKeisan, HeightKeisan, ArrowP2.X, ArrowP2.Y)
                        If frmMain.GetIkeihoukou() = 0 Then
                            PrintLine(ff, "DL0," & CStr(LineKind + 1) & ",-1,-1,-1," & ArrowP1.Y & symbol & -ArrowP1.X & symbol & ArrowP2.Y & symbol & -ArrowP2.X)
                        Else
                            PrintLine(ff, "DL0," & CStr(LineKind + 1) & ",-1,-1,-1," & ArrowP1.X & symbol & -ArrowP1.Y & symbol & ArrowP2.X & symbol & -ArrowP2.Y)
                        End If

                        ' The inner line YH0 to YH1 matches the other block.
                        KPtmp1 = Men(j).YH(0)
                        KPtmp2 = Men(j).YH(1)
                        funCal_cvt(KPtmp1.X, KPtmp1.Y, KihonX, KihonY, CosKakudo, SinKakudo, nori, WidthKeisan, HeightKeisan, ArrowP1.X, ArrowP1.Y)
                        funCal_cvt(KPtmp2.X, KPtmp2.Y, KihonX, KihonY, CosKakudo, SinKakudo, nori, WidthKeisan, HeightKeisan, ArrowP2.X, ArrowP2.Y)
                        If frmMain.GetIkeihoukou() = 0 Then
                            PrintLine(ff, "DL0," & CStr(LineKind + 1) & ",-1,-1,-1," & ArrowP1.Y & symbol & -ArrowP1.X & symbol & ArrowP2.Y & symbol & -ArrowP2.X)
                        Else
                            PrintLine(ff, "DL0," & CStr(LineKind + 1) & ",-1,-1,-1," & ArrowP1.X & symbol & -ArrowP1.Y & symbol & ArrowP2.X & symbol & -ArrowP2.Y)
                        End If

                        ' The inner line XH1 to YH4 crosses between the sets, where the other
                        ' block joins XH1 to XH4.
                        KPtmp1 = Men(j).XH(1)
                        KPtmp2 = Men(j).YH(4)
                        funCal_cvt(KPtmp1.X, KPtmp1.Y, KihonX, KihonY, CosKakudo, SinKakudo, nori, WidthKeisan, HeightKeisan, ArrowP1.X, ArrowP1.Y)
                        funCal_cvt(KPtmp2.X, KPtmp2.Y, KihonX, KihonY, CosKakudo, SinKakudo, nori, WidthKeisan, HeightKeisan, ArrowP2.X, ArrowP2.Y)
                        If frmMain.GetIkeihoukou() = 0 Then
                            PrintLine(ff, "DL0," & CStr(LineKind + 1) & ",-1,-1,-1," & ArrowP1.Y & symbol & -ArrowP1.X & symbol & ArrowP2.Y & symbol & -ArrowP2.X)
                        Else
                            PrintLine(ff, "DL0," & CStr(LineKind + 1) & ",-1,-1,-1," & ArrowP1.X & symbol & -ArrowP1.Y & symbol & ArrowP2.X & symbol & -ArrowP2.Y)
                        End If

                        ' The inner line XH4 to XH3 stays in the XH set, where the other block
                        ' joins YH4 to XH3.
                        KPtmp1 = Men(j).XH(4)
                        KPtmp2 = Men(j).XH(3)
                        funCal_cvt(KPtmp1.X, KPtmp1.Y, KihonX, KihonY, CosKakudo, SinKakudo, nori, WidthKeisan, HeightKeisan, ArrowP1.X, ArrowP1.Y)
                        funCal_cvt(KPtmp2.X, KPtmp2.Y, KihonX, KihonY, CosKakudo, SinKakudo, nori, WidthKeisan, HeightKeisan, ArrowP2.X, ArrowP2.Y)
                        If frmMain.GetIkeihoukou() = 0 Then
                            PrintLine(ff, "DL0," & CStr(LineKind + 1) & ",-1,-1,-1," & ArrowP1.Y & symbol & -ArrowP1.X & symbol & ArrowP2.Y & symbol & -ArrowP2.X)
                        Else
                            PrintLine(ff, "DL0," & CStr(LineKind + 1) & ",-1,-1,-1," & ArrowP1.X & symbol & -ArrowP1.Y & symbol & ArrowP2.X & symbol & -ArrowP2.Y)
                        End If

                        ' The inner line YH2 to YH3 matches the other block.
                        KPtmp1 = Men(j).YH(2)
                        KPtmp2 = Men(j).YH(3)
                        funCal_cvt(KPtmp1.X, KPtmp1.Y, KihonX, KihonY, CosKakudo, SinKakudo, nori, WidthKeisan, HeightKeisan, ArrowP1.X, ArrowP1.Y)
                        funCal_cvt(KPtmp2.X, KPtmp2.Y, KihonX, KihonY, CosKakudo, SinKakudo, nori, WidthKeisan, HeightKeisan, ArrowP2.X, ArrowP2.Y)
                        If frmMain.GetIkeihoukou() = 0 Then
                            PrintLine(ff, "DL0," & CStr(LineKind + 1) & ",-1,-1,-1," & ArrowP1.Y & symbol & -ArrowP1.X & symbol & ArrowP2.Y & symbol & -ArrowP2.X)
                        Else
                            PrintLine(ff, "DL0," & CStr(LineKind + 1) & ",-1,-1,-1," & ArrowP1.X & symbol & -ArrowP1.Y & symbol & ArrowP2.X & symbol & -ArrowP2.Y)
                        End If

                        ' The inner line XH0 to XH2 completes fifteen records, all at kind 1;
                        ' pentagon branches never split or dash.
                        KPtmp1 = Men(j).XH(0)
                        KPtmp2 = Men(j).XH(2)
                        funCal_cvt(KPtmp1.X, KPtmp1.Y, KihonX, KihonY, CosKakudo, SinKakudo, nori, WidthKeisan, HeightKeisan, ArrowP1.X, ArrowP1.Y)
                        funCal_cvt(KPtmp2.X, KPtmp2.Y, KihonX, KihonY, CosKakudo, SinKakudo, nori, WidthKeisan, HeightKeisan, ArrowP2.X, ArrowP2.Y)
                        If frmMain.GetIkeihoukou() = 0 Then
                            PrintLine(ff, "DL0," & CStr(LineKind + 1) & ",-1,-1,-1," & ArrowP1.Y & symbol & -ArrowP1.X & symbol & ArrowP2.Y & symbol & -ArrowP2.X)
                        Else
                            PrintLine(ff, "DL0," & CStr(LineKind + 1) & ",-1,-1,-1," & ArrowP1.X & symbol & -ArrowP1.Y & symbol & ArrowP2.X & symbol & -ArrowP2.Y)
                        End If

                    End If
                End If
            End If
        Next

        ' GetKtype is called once, after both panel passes, and does not depend on any panel. When
        ' it returns 2, these lines are written even if no Type 1 quad exists.
        If frmMain.GetKtype() = 2 Then
            ' This block runs only when GetKtype() is 2. It draws two lines across from KihonP2.X
            ' to KihonP1.X. The first is at KihonP4.Y - HMae and the second is HAtu lower, at the
            ' same level the splits above use; with 1000, 150 and 50 these are y=850 and y=800.
            ' Every dashed stretch above ends with a reset, so LineKind is 0 here and both lines
            ' are written with kind 1.
            KPtmp1.X = KihonP2.X
            ' Only Y differs between the two cross lines: this first one is HAtu larger in Y than
            ' the second.
            KPtmp1.Y = KihonP4.Y - Keisya.HMae
            KPtmp2.X = KihonP1.X
            KPtmp2.Y = KihonP4.Y - Keisya.HMae
            funCal_cvt(KPtmp1.X, KPtmp1.Y, KihonX, KihonY, CosKakudo, SinKakudo, nori, WidthKeisan, HeightKeisan, ArrowP1.X, ArrowP1.Y)
            funCal_cvt(KPtmp2.X, KPtmp2.Y, KihonX, KihonY, CosKakudo, SinKakudo, nori, WidthKeisan, HeightKeisan, ArrowP2.X, ArrowP2.Y)
            If frmMain.GetIkeihoukou() = 0 Then
                PrintLine(ff, "DL0," & CStr(LineKind + 1) & ",-1,-1,-1," & ArrowP1.Y & symbol & -ArrowP1.X & symbol & ArrowP2.Y & symbol & -ArrowP2.X)
            Else
                PrintLine(ff, "DL0," & CStr(LineKind + 1) & ",-1,-1,-1," & ArrowP1.X & symbol & -ArrowP1.Y & symbol & ArrowP2.X & symbol & -ArrowP2.Y)
            End If

            ' The level here equals the KihonP4-based split level. The break points of the bottom
            ' edge and of the two XH splits lie on this line, each at its own X.
            KPtmp1.X = KihonP2.X
            KPtmp1.Y = KihonP4.Y - Keisya.HMae - Keisya.HAtu
            KPtmp2.X = KihonP1.X
            KPtmp2.Y = KihonP4.Y - Keisya.HMae - Keisya.HAtu
            funCal_cvt(KPtmp1.X, KPtmp1.Y, KihonX, KihonY, CosKakudo, SinKakudo, nori, WidthKeisan, HeightKeisan, ArrowP1.X, ArrowP1.Y)
            funCal_cvt(KPtmp2.X, KPtmp2.Y, KihonX, KihonY, CosKakudo, SinKakudo, nori, WidthKeisan, HeightKeisan, ArrowP2.X, ArrowP2.Y)
            If frmMain.GetIkeihoukou() = 0 Then
                PrintLine(ff, "DL0," & CStr(LineKind + 1) & ",-1,-1,-1," & ArrowP1.Y & symbol & -ArrowP1.X & symbol & ArrowP2.Y & symbol & -ArrowP2.X)
            Else
                PrintLine(ff, "DL0," & CStr(LineKind + 1) & ",-1,-1,-1," & ArrowP1.X & symbol & -ArrowP1.Y & symbol & ArrowP2.X & symbol & -ArrowP2.Y)
            End If

        End If

        '細分化補強線 BS Baianの外側に線をだす
        Dim i As Integer
        ' k is the row index here and is reused below as the SlitPar_K entry index; the For there
        ' restarts it, so no value carries over.
        Dim k As Integer

        ' SeiHosei is computed once and read only by the division-mark blocks below, so every mark
        ' in every row has the same depth.
        Dim SeiHosei As Double
        '四捨五入する
        SeiHosei = Marume.funMarume(Atu.Mae, 0.001, 0)
        Marume.funMarume(Atu.SokuHyou, 0.001, 0)
        ' SeiHosei is Atu.Mae after Marume.funMarume and sets the depth of each division mark
        ' below KihonP3.Y. For each of GetRNum1() rows and each of its SlitPar(k).N divisions, a
        ' box spans BSoutai(i) to BSoutai(i)+B(i) in X. Its two verticals and two diagonals are
        ' drawn, but not its top or bottom edge. Example: BSoutai=100, B=50, SeiHosei=20,
        ' KihonP3.Y=500 give verticals at x=100 and x=150 from y=480 to y=500, plus the diagonals
        ' (100,480)-(150,500) and (150,480)-(100,500). SlitPar needs at least GetRNum1() entries,
        ' and a row with N=0 draws nothing.
        For k = 0 To frmMain.GetRNum1() - 1 Step 1
            ' SlitPar(k).BSoutai and SlitPar(k).B must each hold at least N entries; an N of 0 or
            ' less writes nothing for that row.
            For i = 0 To SlitPar(k).N - 1 Step 1
                ' BSoutai(i) is used directly as an X in the same model space as the panel points,
                ' because it goes through the same funCal_cvt call with the same center.
                KPtmp1.X = SlitPar(k).BSoutai(i)
                KPtmp1.Y = KihonP3.Y - SeiHosei
                KPtmp2.X = SlitPar(k).BSoutai(i)
                KPtmp2.Y = KihonP3.Y
                funCal_cvt(KPtmp1.X, KPtmp1.Y, KihonX, KihonY, CosKakudo, SinKakudo, nori, WidthKeisan, HeightKeisan, ArrowP1.X, ArrowP1.Y)
                funCal_cvt(KPtmp2.X, KPtmp2.Y, KihonX, KihonY, CosKakudo, SinKakudo, nori, WidthKeisan, HeightKeisan, ArrowP2.X, ArrowP2.Y)
                If frmMain.GetIkeihoukou() = 0 Then
                    PrintLine(ff, "DL0," & CStr(LineKind + 1) & ",-1,-1,-1," & ArrowP1.Y & symbol & -ArrowP1.X & symbol & ArrowP2.Y & symbol & -ArrowP2.X)
                Else
                    PrintLine(ff, "DL0," & CStr(LineKind + 1) & ",-1,-1,-1," & ArrowP1.X & symbol & -ArrowP1.Y & symbol & ArrowP2.X & symbol & -ArrowP2.Y)
                End If

                ' The right vertical is at BSoutai(i)+B(i). A B of 0 puts it on top of the left
                ' vertical, and the box then collapses to a single line drawn four times.
                KPtmp1.X = SlitPar(k).BSoutai(i) + SlitPar(k).B(i)
                KPtmp1.Y = KihonP3.Y - SeiHosei
                KPtmp2.X = SlitPar(k).BSoutai(i) + SlitPar(k).B(i)
                KPtmp2.Y = KihonP3.Y
                funCal_cvt(KPtmp1.X, KPtmp1.Y, KihonX, KihonY, CosKakudo, SinKakudo, nori, WidthKeisan, HeightKeisan, ArrowP1.X, ArrowP1.Y)
                funCal_cvt(KPtmp2.X, KPtmp2.Y, KihonX, KihonY, CosKakudo, SinKakudo, nori, WidthKeisan, HeightKeisan, ArrowP2.X, ArrowP2.Y)
                If frmMain.GetIkeihoukou() = 0 Then
                    PrintLine(ff, "DL0," & CStr(LineKind + 1) & ",-1,-1,-1," & ArrowP1.Y & symbol & -ArrowP1.X & symbol & ArrowP2.Y & symbol & -ArrowP2.X)
                Else
                    PrintLine(ff, "DL0," & CStr(LineKind + 1) & ",-1,-1,-1," & ArrowP1.X & symbol & -ArrowP1.Y & symbol & ArrowP2.X & symbol & -ArrowP2.Y)
                End If

                ' This diagonal runs from the left end at the lower Y to the right end at
                ' KihonP3.Y.
                KPtmp1.X = SlitPar(k).BSoutai(i)
                KPtmp1.Y = KihonP3.Y - SeiHosei
                KPtmp2.X = SlitPar(k).BSoutai(i) + SlitPar(k).B(i)
                KPtmp2.Y = KihonP3.Y
                funCal_cvt(KPtmp1.X, KPtmp1.Y, KihonX, KihonY, CosKakudo, SinKakudo, nori, WidthKeisan, HeightKeisan, ArrowP1.X, ArrowP1.Y)
                funCal_cvt(KPtmp2.X, KPtmp2.Y, KihonX, KihonY, CosKakudo, SinKakudo, nori, WidthKeisan, HeightKeisan, ArrowP2.X, ArrowP2.Y)
                If frmMain.GetIkeihoukou() = 0 Then
                    PrintLine(ff, "DL0," & CStr(LineKind + 1) & ",-1,-1,-1," & ArrowP1.Y & symbol & -ArrowP1.X & symbol & ArrowP2.Y & symbol & -ArrowP2.X)
                Else
                    PrintLine(ff, "DL0," & CStr(LineKind + 1) & ",-1,-1,-1," & ArrowP1.X & symbol & -ArrowP1.Y & symbol & ArrowP2.X & symbol & -ArrowP2.Y)
                End If

                ' The opposite diagonal makes four records per division, all at the current
                ' LineKind, which is 0 after the passes above.
                KPtmp1.X = SlitPar(k).BSoutai(i) + SlitPar(k).B(i)
                KPtmp1.Y = KihonP3.Y - SeiHosei
                KPtmp2.X = SlitPar(k).BSoutai(i)
                KPtmp2.Y = KihonP3.Y
                funCal_cvt(KPtmp1.X, KPtmp1.Y, KihonX, KihonY, CosKakudo, SinKakudo, nori, WidthKeisan, HeightKeisan, ArrowP1.X, ArrowP1.Y)
                funCal_cvt(KPtmp2.X, KPtmp2.Y, KihonX, KihonY, CosKakudo, SinKakudo, nori, WidthKeisan, HeightKeisan, ArrowP2.X, ArrowP2.Y)
                If frmMain.GetIkeihoukou() = 0 Then
                    PrintLine(ff, "DL0," & CStr(LineKind + 1) & ",-1,-1,-1," & ArrowP1.Y & symbol & -ArrowP1.X & symbol & ArrowP2.Y & symbol & -ArrowP2.X)
                Else
                    PrintLine(ff, "DL0," & CStr(LineKind + 1) & ",-1,-1,-1," & ArrowP1.X & symbol & -ArrowP1.Y & symbol & ArrowP2.X & symbol & -ArrowP2.Y)
                End If

            Next
        Next

        '細分化補強線  K Baian の外側に線をだす
        Dim WkYa As Double
        ' Ji indexes the gaps between rows, so GetKaku is called with Ji, 0 and 2 once per gap.
        Dim Ji As Integer
        ' This part runs only with two or more rows. Ji runs from 0 to GetRNum1()-2, one pass per
        ' gap between rows; 3 rows give Ji=0 and Ji=1.
        If frmMain.GetRNum1() >= 2 Then
            ' WkYa is read once, before the loops, so every box in every gap has the same width.
            WkYa = Atu.KakuY '高さ
            ' Each gap draws the same SlitPar_K list, and only the start X from GetKaku changes
            ' with Ji. For example, 3 rows and 4 entries write 2 × 4 × 4 = 32 records.
            For Ji = 0 To frmMain.GetRNum1() - 2 Step 1
                ' The start X comes from GetKaku(Ji, 0, 2) and stays the same for every k in the
                ' inner loop. Each box is Atu.KakuY wide from that X.
                KPtmp1.X = frmMain.GetKaku(Ji, 0, 2) '間
                KPtmp1.Y = KihonP3.Y - SeiHosei '間
                ' SlitPar_K.BSoutai and SlitPar_K.B need at least N entries each; an N of 0 leaves
                ' every gap empty.
                For k = 0 To SlitPar_K.N - 1 Step 1
                    KPtmp1.X = KPtmp1.X
                    ' For each SlitPar_K entry k, a box spans Y from KihonP3.Y-BSoutai(k)-B(k) to
                    ' KihonP3.Y-BSoutai(k). Its two horizontals and two diagonals are drawn, but
                    ' not its side edges. Example: KihonP3.Y=500, BSoutai=30, B=10, start X=200,
                    ' KakuY=40 give horizontals at y=460 and y=470 from x=200 to x=240.
                    KPtmp1.Y = KihonP3.Y - SlitPar_K.BSoutai(k) - SlitPar_K.B(k)
                    KPtmp2.X = KPtmp1.X + WkYa
                    KPtmp2.Y = KihonP3.Y - SlitPar_K.BSoutai(k) - SlitPar_K.B(k)
                    funCal_cvt(KPtmp1.X, KPtmp1.Y, KihonX, KihonY, CosKakudo, SinKakudo, nori, WidthKeisan, HeightKeisan, ArrowP1.X, ArrowP1.Y)
                    funCal_cvt(KPtmp2.X, KPtmp2.Y, KihonX, KihonY, CosKakudo, SinKakudo, nori, WidthKeisan, HeightKeisan, ArrowP2.X, ArrowP2.Y)
                    If frmMain.GetIkeihoukou() = 0 Then
                        PrintLine(ff, "DL0," & CStr(LineKind + 1) & ",-1,-1,-1," & ArrowP1.Y & symbol & -ArrowP1.X & symbol & ArrowP2.Y & symbol & -ArrowP2.X)
                    Else
                        PrintLine(ff, "DL0," & CStr(LineKind + 1) & ",-1,-1,-1," & ArrowP1.X & symbol & -ArrowP1.Y & symbol & ArrowP2.X & symbol & -ArrowP2.Y)
                    End If

                    KPtmp1.X = KPtmp1.X
                    ' The second horizontal is at KihonP3.Y - BSoutai(k), the edge of the box
                    ' nearer KihonP3.Y.
                    KPtmp1.Y = KihonP3.Y - SlitPar_K.BSoutai(k)
                    KPtmp2.X = KPtmp1.X + WkYa
                    KPtmp2.Y = KihonP3.Y - SlitPar_K.BSoutai(k)
                    funCal_cvt(KPtmp1.X, KPtmp1.Y, KihonX, KihonY, CosKakudo, SinKakudo, nori, WidthKeisan, HeightKeisan, ArrowP1.X, ArrowP1.Y)
                    funCal_cvt(KPtmp2.X, KPtmp2.Y, KihonX, KihonY, CosKakudo, SinKakudo, nori, WidthKeisan, HeightKeisan, ArrowP2.X, ArrowP2.Y)
                    If frmMain.GetIkeihoukou() = 0 Then
                        PrintLine(ff, "DL0," & CStr(LineKind + 1) & ",-1,-1,-1," & ArrowP1.Y & symbol & -ArrowP1.X & symbol & ArrowP2.Y & symbol & -ArrowP2.X)
                    Else
                        PrintLine(ff, "DL0," & CStr(LineKind + 1) & ",-1,-1,-1," & ArrowP1.X & symbol & -ArrowP1.Y & symbol & ArrowP2.X & symbol & -ArrowP2.Y)
                    End If

                    KPtmp1.X = KPtmp1.X
                    ' This diagonal runs from the start X at the far Y to the end X at the near Y.
                    KPtmp1.Y = KihonP3.Y - SlitPar_K.BSoutai(k) - SlitPar_K.B(k)
                    KPtmp2.X = KPtmp1.X + WkYa
                    KPtmp2.Y = KihonP3.Y - SlitPar_K.BSoutai(k)
                    funCal_cvt(KPtmp1.X, KPtmp1.Y, KihonX, KihonY, CosKakudo, SinKakudo, nori, WidthKeisan, HeightKeisan, ArrowP1.X, ArrowP1.Y)
                    funCal_cvt(KPtmp2.X, KPtmp2.Y, KihonX, KihonY, CosKakudo, SinKakudo, nori, WidthKeisan, HeightKeisan, ArrowP2.X, ArrowP2.Y)
                    If frmMain.GetIkeihoukou() = 0 Then
                        PrintLine(ff, "DL0," & CStr(LineKind + 1) & ",-1,-1,-1," & ArrowP1.Y & symbol & -ArrowP1.X & symbol & ArrowP2.Y & symbol & -ArrowP2.X)
                    Else
                        PrintLine(ff, "DL0," & CStr(LineKind + 1) & ",-1,-1,-1," & ArrowP1.X & symbol & -ArrowP1.Y & symbol & ArrowP2.X & symbol & -ArrowP2.Y)
                    End If

                    KPtmp1.X = KPtmp1.X
                    ' The opposite diagonal makes four records per entry, matching the
                    ' division-mark block above.
                    KPtmp1.Y = KihonP3.Y - SlitPar_K.BSoutai(k)
                    KPtmp2.X = KPtmp1.X + WkYa
                    KPtmp2.Y = KihonP3.Y - SlitPar_K.BSoutai(k) - SlitPar_K.B(k)
                    funCal_cvt(KPtmp1.X, KPtmp1.Y, KihonX, KihonY, CosKakudo, SinKakudo, nori, WidthKeisan, HeightKeisan, ArrowP1.X, ArrowP1.Y)
                    funCal_cvt(KPtmp2.X, KPtmp2.Y, KihonX, KihonY, CosKakudo, SinKakudo, nori, WidthKeisan, HeightKeisan, ArrowP2.X, ArrowP2.Y)
                    If frmMain.GetIkeihoukou() = 0 Then
                        PrintLine(ff, "DL0," & CStr(LineKind + 1) & ",-1,-1,-1," & ArrowP1.Y & symbol & -ArrowP1.X & symbol & ArrowP2.Y & symbol & -ArrowP2.X)
                    Else
                        PrintLine(ff, "DL0," & CStr(LineKind + 1) & ",-1,-1,-1," & ArrowP1.X & symbol & -ArrowP1.Y & symbol & ArrowP2.X & symbol & -ArrowP2.Y)
                    End If

                Next
            Next
        End If
        'リリース
        FileClose(ff)
        '変換用の設定ファイル
        Dim ff2 As Integer = FreeFile()
        ' The settings file holds five lines in this order: two zero values, the font name, the
        ' input plot path and the output DXF path. The output name joins BRINERIA_DATA_PATH with
        ' BRINERIA_FILE's name minus its extension; "abc.dat" gives "abc平面図Slit.DXF".
        FileOpen(ff2, BRINERIA_PATH & "\DXF_CONV.TMP", OpenMode.Output)

        ' The first two lines are fixed text; nothing in this function computes or varies them.
        PrintLine(ff2, "0.000000")
        PrintLine(ff2, "0.000000")
        PrintLine(ff2, "ＭＳ ゴシック")
        ' This must be the path opened at the start of the function. The plot file is already
        ' closed at this point, so its contents are complete on disk before the tool starts.
        PrintLine(ff2, BRINERIA_PATH & "\Test平面図Slit.PLT")
        ' Only the file name of BRINERIA_FILE is kept, and only its last extension is removed:
        ' "dir\abc.v2.dat" gives "abc.v2平面図Slit.DXF" inside BRINERIA_DATA_PATH, not in the input
        ' file's own folder.
        PrintLine(ff2, BRINERIA_DATA_PATH + "\" + System.IO.Path.GetFileNameWithoutExtension(BRINERIA_FILE) + "平面図Slit.DXF")
        'リリース
        FileClose(ff2)
        Dim pp As Process  'プロセスクラス
        ' The executable is named without a folder, so the shell resolves it from the working
        ' directory or search path. WaitForExit has no timeout, so this function does not return
        ' until the tool ends.
        pp = Process.Start("DXF2000.EXE")  '起動
        pp.WaitForExit() 'プロセスの終了を待機!
        ' The tool's exit code is not read before Close, so the value returned below is the same
        ' whether the conversion succeeded or not.
        pp.Close()       'プロセスを閉じる!
        pp.Dispose()     'プロセスの破棄

        ' 0 is the only value returned. Errors from file I/O or from Process.Start propagate to
        ' the caller.
        Return 0

    End Function

End Module
