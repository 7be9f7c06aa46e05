Partial Module PZK
    '== pzk フォームデータファイルの出力 =================================================================
    Function HeimenZu_N()
        ' HeimenZu_N writes two files into BRINERIA_PATH: the print-job list 05平面図.pdt and the drawing
        ' file 平面図.pzk named inside it. The drawing is written in this order: panel outlines, Type
        ' 1 panel lines, extra level lines, dimension rows, then thickness arrows. Returns 0 on
        ' every path that reaches the end.
        Dim no As Integer = FreeFile()
        ' i serves four roles in turn: the panel index of both drawing passes, the element index
        ' of the dimension loops, the panel found for the Hanti arrows, and the search index of
        ' the KType 3 and 4 block. Each role assigns i before reading it, so nothing carries from
        ' one role to the next. The exception is the final search, where the value the loop leaves
        ' behind decides whether a panel was found and which panel the arrow uses.
        Dim i As Integer

        '******** 05平面図．pdt ********

        FileOpen(no, BRINERIA_PATH & "\05平面図.pdt", OpenMode.Output)
        ' The job list has five lines in a fixed order: the title, the line built from the project
        ' name, and three lines starting with $N0, $0 and 00. PrintLine ends each call with a line
        ' break, so each call here is exactly one line of the file and the order of the calls is
        ' the order of the lines.
        PrintLine(no, "平面図")
        ' The second line holds what DateTimeforPrn2 builds from the project file name, with its
        ' folder and extension removed.
        PrintLine(no, DateTimeforPrn2(System.IO.Path.GetFileNameWithoutExtension(BRINERIA_FILE)))
        ' These three lines are constant text. The $0 line names 平面図.pzk, the same name opened for
        ' the drawing below, so renaming the drawing file means changing both strings together or
        ' the job list will point at a file that is not written.
        PrintLine(no, "$N0 平面図")
        PrintLine(no, "$0  1行.pfm           平面図.pzk")
        PrintLine(no, "00  平面図")


        '******** 平面図．pzkデータファイル ********
        Dim a As Integer
        ' FreeFile hands back the lowest file number not in use. It is called again only after
        ' file no is open, so it returns a different number. Asking for both numbers before either
        ' FileOpen would return the same number twice.
        a = FreeFile()
        ' The drawing goes into the same BRINERIA_PATH folder as the job list and, like it, is
        ' replaced on every run. From here to the end every record goes through file number a. The
        ' same number is also handed to DrawSunpo_PZK and DrawYa_PZK, so it must stay open until
        ' their last call.
        FileOpen(a, BRINERIA_PATH & "\平面図.pzk", OpenMode.Output)

        ' The pzk body opens with a title line and then a size line. All L and K records, and
        ' anything written by the helpers that receive a, come after these two lines in the order
        ' the code reaches them.
        PrintLine(a, "平面図")

        ' W1 and H1 do two jobs. Before they are reduced, they supply the size line and the
        ' half-sizes dw and dh. After the reduction they bound the area the plan is fitted into.
        ' Reading them for either purpose on the wrong side of the reduction would pick up the
        ' other value.
        Dim W1 As Integer = 6500
        Dim H1 As Integer = 4200
        ' Height comes before width on the size line. With the starting values, 4200 / 100 gives
        ' 42 and 6500 / 100 gives 65, so the line reads "42 65". It is written before the
        ' reduction below, so it always shows the unreduced size, not the fitting area.
        PrintLine(a, Format(H1 / 100, "0") + " " + Format(W1 / 100, "0"))

        Dim xc As Double '中心座標
        Dim yc As Double '中心座標
        Dim dw As Double
        Dim dh As Double
        Dim theta As Double
        Dim sc As Double
        ' d11 holds one dimension value at a time. It is recomputed from the untransformed points
        ' just before each DrawSunpo_PZK call, so no value carries from one call to the next even
        ' though the variable is shared by every row.
        Dim d11 As Double
        ' scale1 is read only where maxX and maxY are computed. Raising it enlarges both extents
        ' by the same factor, which lowers both ratios and therefore S, leaving more room around
        ' the plan inside the fitting area.
        Dim scale1 As Double = 0.1 '説明用外枠寸法比率
        ' S is the single scale factor that every funCal_cvt call receives. It is settled before
        ' the first point is converted and never changes afterwards, so outlines, dimension rows
        ' and arrows are all drawn at one scale.
        Dim S As Double

        ' Both orientations share the same centre. They differ only in which half-size goes to dw
        ' and dh, and in the rotation: 180 degrees for orientation 0, 90 degrees otherwise.
        If frmMain.GetIkeihoukou = 0 Then
            ' The centre lies halfway between KihonPF1.X and the larger of KihonPF2.X and
            ' KihonPF4.X, and halfway between KihonPF1.Y and KihonPF3.Y. With PF1 at (0,0), PF2.X
            ' 10, PF4.X 9 and PF3.Y 6, the centre is (5,3).
            xc = (KihonPF1.X + Math.Max(KihonPF2.X, KihonPF4.X)) / 2 '中心座標
            ' Both centre values depend only on the plan points, not on W1, H1 or the orientation.
            ' A change to the sheet size moves nothing here; it changes only dw, dh and S.
            yc = (KihonPF1.Y + KihonPF3.Y) / 2  '中心座標
            ' In orientation 0 the half-sizes come straight from the unreduced sizes: dw = 6500 /
            ' 2 = 3250 and dh = 4200 / 2 = 2100. They are taken before the reduction, so trimming
            ' W1 and H1 later does not move them.
            dw = W1 / 2 '外枠の寸法
            dh = H1 / 2 '外枠の寸法
            ' theta is in degrees. It passes through Radians before the cosine and sine are taken,
            ' so any value given here is read as degrees.
            theta = 180
        Else
            ' The centre formula repeats unchanged in this branch, so xc and yc are the same for
            ' both orientations. Only the half-sizes and theta differ between the branches.
            xc = (KihonPF1.X + Math.Max(KihonPF2.X, KihonPF4.X)) / 2 '中心座標
            yc = (KihonPF1.Y + KihonPF3.Y) / 2  '中心座標
            ' Here the half-sizes are swapped: dw = 4200 / 2 = 2100 and dh = 6500 / 2 = 3250. Any
            ' orientation value other than 0, not just 1, takes this branch, and the same test
            ' picks the coordinate order of every record below.
            dw = H1 / 2 '外枠の寸法
            dh = W1 / 2 '外枠の寸法
            ' theta 90 goes with the swapped half-sizes. Because no record in this orientation
            ' swaps X and Y, the rotation alone turns the plan on the sheet.
            theta = 90
        End If

        '↑外枠（H1,W1）からオフセットする。
        W1 = W1 - 14 * 100 '2021.02.15
        ' The reduction comes after dw and dh were taken, so they keep the full halves while the
        ' fit uses the smaller sizes. W1 becomes 6500 - 1400 = 5100 and H1 becomes 4200 - 1400 =
        ' 2800, which are the values the ratio example uses.
        H1 = H1 - 14 * 100 '2021.02.15

        ' m11 and m12 hold the cosine and sine of theta. They are set once and passed with every
        ' point, so a change to the rotation needs only a change to theta.
        Dim m11 As Double
        Dim m12 As Double
        ' hh and ww keep the reduced height and width. hh is always set against the Y extent and
        ' ww against the X extent, whichever orientation is chosen.
        Dim hh As Integer = H1
        ' The fit always divides hh by the Y extent and ww by the X extent, in both orientations,
        ' even though dw and dh are swapped between them. Only the sizes, not the orientation,
        ' decide which ratio wins.
        Dim ww As Integer = W1
        ' Extents are the far coordinates measured from zero, enlarged by scale1 (10 percent).
        ' With far X 10 and far Y 6, maxX is 11 and maxY is 6.6.
        Dim maxX As Double = Math.Max(KihonPF2.X, KihonPF4.X) * (1 + scale1)
        ' Only KihonPF3.Y sets the Y extent. KihonPF1.Y does not enter it, so the extent is the
        ' far value itself, not its distance from KihonPF1.Y; the same holds for X with
        ' KihonPF1.X.
        Dim maxY As Double = KihonPF3.Y * (1 + scale1)
        ' A negative extent gives a negative ratio. A negative ratio is always the smaller of a
        ' negative and a positive one, so it would be taken as S by the comparison that follows.
        Dim rH As Double = hh / maxY
        Dim rW As Double = ww / maxX
        ' The smaller ratio wins so both axes fit. Continuing the example, rW = 5100 / 11 ≈ 463.6
        ' and rH = 2800 / 6.6 ≈ 424.2, so S ≈ 424.2. A zero extent divides a Double by zero and
        ' gives positive infinity for that axis, so the other ratio is chosen.
        If rH < rW Then
            ' rH wins only when it is strictly smaller. Equal ratios fall to the Else branch and
            ' take rW, which gives the same value either way.
            S = rH
        Else
            S = rW
        End If
        ' sc multiplies the fitted scale. At 1, S stays as fitted; any value above 1 lets the
        ' drawing run past the fitting area.
        sc = 1
        ' Scaling after the choice keeps the comparison based on the fit alone. sc changes the
        ' size of the drawing but never which axis limits it.
        S = S * sc

        ' For theta 180, m11 is -1 and m12 is about 1.2E-16. For theta 90, m11 is about 6.1E-17
        ' and m12 is 1. Every point goes through funCal_cvt with these same values, so lines,
        ' dimensions and arrows share one transform.
        m11 = Math.Cos(Radians(theta)) '回転マトリックスの作成
        ' Every point, including dimension ends and arrow ends, is converted with these two
        ' values. Adding a second rotation elsewhere would separate that part of the drawing from
        ' the rest.
        m12 = Math.Sin(Radians(theta))

        ' p1xy and p2xy hold the two ends of each segment in plan coordinates. They are reassigned
        ' before every conversion, sometimes one field at a time, so a field not assigned in a
        ' step keeps the value it had in the step before.
        Dim p1xy As PointF_
        Dim p2xy As PointF_
        ' v4X and v4Y are not the X and Y parts of one point. v4X is the whole converted first
        ' point and v4Y the whole converted second point, each with its own .X and .Y. Every
        ' record and helper call below reads them right after the funCal_cvt calls that fill them.
        Dim v4X As PointF_
        Dim v4Y As PointF_

        ' defNameG is the single-space field separator of every L and K record; changing it
        ' changes the file layout. defColorG is the colour field of each L record. It stays 0
        ' except where a block raises it to 2, and that block must set it back to 0 before the
        ' next record.
        Dim defNameG As String = " "
        Dim defColorG As Integer = 0
        ' iTxt and iDir are handed to DrawSunpo_PZK, and iTxt also to DrawYa_PZK. The dimension
        ' rows change them row by row and nothing resets them afterwards, so the arrows receive
        ' whatever the last row left in iTxt.
        Dim iTxt As Integer
        Dim iDir As Integer
        ' The four row counters each belong to one side: nDanB to rows along KihonPF1.Y, nDanR to
        ' rows along the KihonP4.X side, nDanT to rows along KihonPF3.Y, and nDanL to rows along
        ' the KihonP1.X side. Each is passed in the eighth argument of DrawSunpo_PZK.
        Dim nDanB As Integer
        Dim nDanR As Integer
        Dim nDanT As Integer
        Dim nDanL As Integer
        ' cs holds the angle Getθ returns for the arrow being labelled. It is recomputed for each
        ' arrow before its K record is built, so no label reuses another arrow's angle.
        Dim cs As Double
        ' pt_v4 is the label anchor in converted coordinates. For the Hanti arrows it comes from
        ' funCal_cvt applied to a plan point. For the SokuIkei arrow it comes from funCal_hrz
        ' working on points that are already converted.
        Dim pt_v4 As PointF_
        ' adone, KList and UList are used only for the arrow labels at the end. UList keeps the
        ' FormatFY text so it can be written on its own line after each K record, and the second
        ' Hanti label reuses it without calling FormatFY again.
        Dim adone As Integer
        Dim KList As String
        Dim UList As String 'ピッチ寸法用データ記録(U)

        ' First pass: outline every panel whose Type is neither 1 nor 4. N is the vertex count.
        ' Only 3, 4 and 5 are handled; a panel with any other N writes nothing.
        For i = 0 To MenN - 1
            ' Not (Type = 1 Or Type = 4) holds for every Type except 1 and 4, including 0 and
            ' negative values, so any other Type is outlined here from its P points.
            If Not (Men(i).Type = 1 Or Men(i).Type = 4) Then
                If Men(i).N = 3 Then
                    ' Triangles are walked 0 to 1, 1 to 2 and 2 back to 0, giving three records.
                    ' Each edge converts both of its ends again, so every vertex goes through
                    ' funCal_cvt twice with the same result.
                    p1xy = Men(i).P(0)
                    p2xy = Men(i).P(1)
                    Call funCal_cvt(p1xy.X, p1xy.Y, xc, yc, m11, m12, S, dw, dh, v4X.X, v4X.Y) '測点方向で考えているので変換方向に注意
                    Call funCal_cvt(p2xy.X, p2xy.Y, xc, yc, m11, m12, S, dw, dh, v4Y.X, v4Y.Y) '測点方向で考えているので変換方向に注意
                    ' Each record is "L x1 y1 x2 y2 colour 1", with coordinates rounded to whole
                    ' numbers. In orientation 0 the transformed Y is written before X for both
                    ' points. That swap and the 180 degree rotation together place the plan on the
                    ' sheet, so neither can change alone.
                    If frmMain.GetIkeihoukou = 0 Then
                        ' Worked example for orientation 0: a converted first point (120.4, 300.6)
                        ' and second point (500, 300.6) with colour 0 give "L 301 120 301 500 0
                        ' 1". Format with "0" rounds each coordinate to a whole number before the
                        ' fields are joined with defNameG.
                        PrintLine(a, "L " + Format(v4X.Y, "0") + defNameG + Format(v4X.X, "0") + defNameG + Format(v4Y.Y, "0") + defNameG + Format(v4Y.X, "0") + defNameG + Format(defColorG, "0") + defNameG + "1")
                    Else
                        ' Any orientation other than 0 writes X before Y. The same converted
                        ' points give "L 120 301 500 301 0 1". Only the field order differs; the
                        ' rounding and the trailing colour and 1 are the same.
                        PrintLine(a, "L " + Format(v4X.X, "0") + defNameG + Format(v4X.Y, "0") + defNameG + Format(v4Y.X, "0") + defNameG + Format(v4Y.Y, "0") + defNameG + Format(defColorG, "0") + defNameG + "1")
                    End If
                    ' The second edge, P(1) to P(2), reuses p1xy, p2xy, v4X and v4Y and overwrites
                    ' every field the record reads, so nothing from the first edge leaks into it.
                    p1xy = Men(i).P(1)
                    p2xy = Men(i).P(2)
                    Call funCal_cvt(p1xy.X, p1xy.Y, xc, yc, m11, m12, S, dw, dh, v4X.X, v4X.Y)
                    Call funCal_cvt(p2xy.X, p2xy.Y, xc, yc, m11, m12, S, dw, dh, v4Y.X, v4Y.Y)
                    If frmMain.GetIkeihoukou = 0 Then
                        PrintLine(a, "L " + Format(v4X.Y, "0") + defNameG + Format(v4X.X, "0") + defNameG + Format(v4Y.Y, "0") + defNameG + Format(v4Y.X, "0") + defNameG + Format(defColorG, "0") + defNameG + "1")
                    Else
                        PrintLine(a, "L " + Format(v4X.X, "0") + defNameG + Format(v4X.Y, "0") + defNameG + Format(v4Y.X, "0") + defNameG + Format(v4Y.Y, "0") + defNameG + Format(defColorG, "0") + defNameG + "1")
                    End If
                    ' The closing edge runs from P(2) back to P(0), so the outline ends where it
                    ' began and each vertex sits at the end of two records.
                    p1xy = Men(i).P(2)
                    p2xy = Men(i).P(0)
                    Call funCal_cvt(p1xy.X, p1xy.Y, xc, yc, m11, m12, S, dw, dh, v4X.X, v4X.Y)
                    Call funCal_cvt(p2xy.X, p2xy.Y, xc, yc, m11, m12, S, dw, dh, v4Y.X, v4Y.Y)
                    If frmMain.GetIkeihoukou = 0 Then
                        PrintLine(a, "L " + Format(v4X.Y, "0") + defNameG + Format(v4X.X, "0") + defNameG + Format(v4Y.Y, "0") + defNameG + Format(v4Y.X, "0") + defNameG + Format(defColorG, "0") + defNameG + "1")
                    Else
                        PrintLine(a, "L " + Format(v4X.X, "0") + defNameG + Format(v4X.Y, "0") + defNameG + Format(v4Y.X, "0") + defNameG + Format(v4Y.Y, "0") + defNameG + Format(defColorG, "0") + defNameG + "1")
                    End If
                ElseIf Men(i).N = 4 Then
                    ' Four-vertex panels are walked 0, 1, 3, 2 and back to 0. P(2) and P(3)
                    ' therefore sit opposite P(0) and P(1) rather than following them around the
                    ' outline.
                    p1xy = Men(i).P(0)
                    p2xy = Men(i).P(1)
                    Call funCal_cvt(p1xy.X, p1xy.Y, xc, yc, m11, m12, S, dw, dh, v4X.X, v4X.Y)
                    Call funCal_cvt(p2xy.X, p2xy.Y, xc, yc, m11, m12, S, dw, dh, v4Y.X, v4Y.Y)
                    If frmMain.GetIkeihoukou = 0 Then
                        PrintLine(a, "L " + Format(v4X.Y, "0") + defNameG + Format(v4X.X, "0") + defNameG + Format(v4Y.Y, "0") + defNameG + Format(v4Y.X, "0") + defNameG + Format(defColorG, "0") + defNameG + "1")
                    Else
                        PrintLine(a, "L " + Format(v4X.X, "0") + defNameG + Format(v4X.Y, "0") + defNameG + Format(v4Y.X, "0") + defNameG + Format(v4Y.Y, "0") + defNameG + Format(defColorG, "0") + defNameG + "1")
                    End If
                    ' Four records result: 0 to 1, 1 to 3, 3 to 2 and 2 to 0. A convex panel whose
                    ' corners were stored in plain ring order would come out with two crossing
                    ' edges instead of an outline, so the storage order and this walk have to
                    ' match.
                    p1xy = Men(i).P(1)
                    p2xy = Men(i).P(3)
                    Call funCal_cvt(p1xy.X, p1xy.Y, xc, yc, m11, m12, S, dw, dh, v4X.X, v4X.Y)
                    Call funCal_cvt(p2xy.X, p2xy.Y, xc, yc, m11, m12, S, dw, dh, v4Y.X, v4Y.Y)
                    If frmMain.GetIkeihoukou = 0 Then
                        PrintLine(a, "L " + Format(v4X.Y, "0") + defNameG + Format(v4X.X, "0") + defNameG + Format(v4Y.Y, "0") + defNameG + Format(v4Y.X, "0") + defNameG + Format(defColorG, "0") + defNameG + "1")
                    Else
                        PrintLine(a, "L " + Format(v4X.X, "0") + defNameG + Format(v4X.Y, "0") + defNameG + Format(v4Y.X, "0") + defNameG + Format(v4Y.Y, "0") + defNameG + Format(defColorG, "0") + defNameG + "1")
                    End If
                    ' The third edge runs P(3) to P(2), the side opposite P(0) to P(1), before the
                    ' last edge closes back to P(0).
                    p1xy = Men(i).P(3)
                    p2xy = Men(i).P(2)
                    Call funCal_cvt(p1xy.X, p1xy.Y, xc, yc, m11, m12, S, dw, dh, v4X.X, v4X.Y)
                    Call funCal_cvt(p2xy.X, p2xy.Y, xc, yc, m11, m12, S, dw, dh, v4Y.X, v4Y.Y)
                    If frmMain.GetIkeihoukou = 0 Then
                        PrintLine(a, "L " + Format(v4X.Y, "0") + defNameG + Format(v4X.X, "0") + defNameG + Format(v4Y.Y, "0") + defNameG + Format(v4Y.X, "0") + defNameG + Format(defColorG, "0") + defNameG + "1")
                    Else
                        PrintLine(a, "L " + Format(v4X.X, "0") + defNameG + Format(v4X.Y, "0") + defNameG + Format(v4Y.X, "0") + defNameG + Format(v4Y.Y, "0") + defNameG + Format(defColorG, "0") + defNameG + "1")
                    End If
                    ' P(2) to P(0) closes the four-vertex outline. Each of the four records reads
                    ' two different vertices, so all four points must be filled for N = 4.
                    p1xy = Men(i).P(2)
                    p2xy = Men(i).P(0)
                    Call funCal_cvt(p1xy.X, p1xy.Y, xc, yc, m11, m12, S, dw, dh, v4X.X, v4X.Y)
                    Call funCal_cvt(p2xy.X, p2xy.Y, xc, yc, m11, m12, S, dw, dh, v4Y.X, v4Y.Y)
                    If frmMain.GetIkeihoukou = 0 Then
                        PrintLine(a, "L " + Format(v4X.Y, "0") + defNameG + Format(v4X.X, "0") + defNameG + Format(v4Y.Y, "0") + defNameG + Format(v4Y.X, "0") + defNameG + Format(defColorG, "0") + defNameG + "1")
                    Else
                        PrintLine(a, "L " + Format(v4X.X, "0") + defNameG + Format(v4X.Y, "0") + defNameG + Format(v4Y.X, "0") + defNameG + Format(v4Y.Y, "0") + defNameG + Format(defColorG, "0") + defNameG + "1")
                    End If
                ElseIf Men(i).N = 5 Then
                    ' Five-vertex panels are walked 0, 1, 4, 3, 2 and back to 0, so P(4) lies
                    ' between P(1) and P(3) on the outline.
                    p1xy = Men(i).P(0)
                    ' Five records result: 0 to 1, 1 to 4, 4 to 3, 3 to 2 and 2 to 0. All five P
                    ' entries are read, so a panel with N = 5 must have every one of them filled.
                    p2xy = Men(i).P(1)
                    Call funCal_cvt(p1xy.X, p1xy.Y, xc, yc, m11, m12, S, dw, dh, v4X.X, v4X.Y)
                    Call funCal_cvt(p2xy.X, p2xy.Y, xc, yc, m11, m12, S, dw, dh, v4Y.X, v4Y.Y)
                    If frmMain.GetIkeihoukou = 0 Then
                        PrintLine(a, "L " + Format(v4X.Y, "0") + defNameG + Format(v4X.X, "0") + defNameG + Format(v4Y.Y, "0") + defNameG + Format(v4Y.X, "0") + defNameG + Format(defColorG, "0") + defNameG + "1")
                    Else
                        PrintLine(a, "L " + Format(v4X.X, "0") + defNameG + Format(v4X.Y, "0") + defNameG + Format(v4Y.X, "0") + defNameG + Format(v4Y.Y, "0") + defNameG + Format(defColorG, "0") + defNameG + "1")
                    End If
                    p1xy = Men(i).P(1)
                    p2xy = Men(i).P(4)
                    Call funCal_cvt(p1xy.X, p1xy.Y, xc, yc, m11, m12, S, dw, dh, v4X.X, v4X.Y)
                    Call funCal_cvt(p2xy.X, p2xy.Y, xc, yc, m11, m12, S, dw, dh, v4Y.X, v4Y.Y)
                    If frmMain.GetIkeihoukou = 0 Then
                        PrintLine(a, "L " + Format(v4X.Y, "0") + defNameG + Format(v4X.X, "0") + defNameG + Format(v4Y.Y, "0") + defNameG + Format(v4Y.X, "0") + defNameG + Format(defColorG, "0") + defNameG + "1")
                    Else
                        PrintLine(a, "L " + Format(v4X.X, "0") + defNameG + Format(v4X.Y, "0") + defNameG + Format(v4Y.X, "0") + defNameG + Format(v4Y.Y, "0") + defNameG + Format(defColorG, "0") + defNameG + "1")
                    End If
                    p1xy = Men(i).P(4)
                    p2xy = Men(i).P(3)
                    Call funCal_cvt(p1xy.X, p1xy.Y, xc, yc, m11, m12, S, dw, dh, v4X.X, v4X.Y)
                    Call funCal_cvt(p2xy.X, p2xy.Y, xc, yc, m11, m12, S, dw, dh, v4Y.X, v4Y.Y)
                    If frmMain.GetIkeihoukou = 0 Then
                        PrintLine(a, "L " + Format(v4X.Y, "0") + defNameG + Format(v4X.X, "0") + defNameG + Format(v4Y.Y, "0") + defNameG + Format(v4Y.X, "0") + defNameG + Format(defColorG, "0") + defNameG + "1")
                    Else
                        PrintLine(a, "L " + Format(v4X.X, "0") + defNameG + Format(v4X.Y, "0") + defNameG + Format(v4Y.X, "0") + defNameG + Format(v4Y.Y, "0") + defNameG + Format(defColorG, "0") + defNameG + "1")
                    End If
                    p1xy = Men(i).P(3)
                    p2xy = Men(i).P(2)
                    Call funCal_cvt(p1xy.X, p1xy.Y, xc, yc, m11, m12, S, dw, dh, v4X.X, v4X.Y)
                    Call funCal_cvt(p2xy.X, p2xy.Y, xc, yc, m11, m12, S, dw, dh, v4Y.X, v4Y.Y)
                    If frmMain.GetIkeihoukou = 0 Then
                        PrintLine(a, "L " + Format(v4X.Y, "0") + defNameG + Format(v4X.X, "0") + defNameG + Format(v4Y.Y, "0") + defNameG + Format(v4Y.X, "0") + defNameG + Format(defColorG, "0") + defNameG + "1")
                    Else
                        PrintLine(a, "L " + Format(v4X.X, "0") + defNameG + Format(v4X.Y, "0") + defNameG + Format(v4Y.X, "0") + defNameG + Format(v4Y.Y, "0") + defNameG + Format(defColorG, "0") + defNameG + "1")
                    End If
                    ' As in the other shapes, the last edge returns to P(0). A panel whose N is
                    ' below 3 or above 5 fails all three tests and writes no outline in this pass.
                    p1xy = Men(i).P(2)
                    p2xy = Men(i).P(0)
                    Call funCal_cvt(p1xy.X, p1xy.Y, xc, yc, m11, m12, S, dw, dh, v4X.X, v4X.Y)
                    Call funCal_cvt(p2xy.X, p2xy.Y, xc, yc, m11, m12, S, dw, dh, v4Y.X, v4Y.Y)
                    If frmMain.GetIkeihoukou = 0 Then
                        PrintLine(a, "L " + Format(v4X.Y, "0") + defNameG + Format(v4X.X, "0") + defNameG + Format(v4Y.Y, "0") + defNameG + Format(v4Y.X, "0") + defNameG + Format(defColorG, "0") + defNameG + "1")
                    Else
                        PrintLine(a, "L " + Format(v4X.X, "0") + defNameG + Format(v4X.Y, "0") + defNameG + Format(v4Y.X, "0") + defNameG + Format(v4Y.Y, "0") + defNameG + Format(defColorG, "0") + defNameG + "1")
                    End If
                End If
            End If
        Next

        ' Second pass: Type 1 panels are drawn from their YH and XH points instead of P. Type 4
        ' panels are drawn by neither pass.
        For i = 0 To MenN - 1
            ' Type 1 panels are skipped by the first pass, so these records are their only lines.
            ' Each shape reads YH and XH at indices up to its vertex count less one: 2 for three
            ' vertices, 3 for four and 4 for five.
            If Men(i).Type = 1 Then
                If Men(i).N = 3 Then
                    ' Three-vertex panels are split on whether P(0) and P(1) differ in X by more
                    ' than 0.0001. Both layouts draw nine lines: a six-segment ring alternating YH
                    ' and XH points, plus three inner lines.
                    If Math.Abs(Men(i).P(0).X - Men(i).P(1).X) > 0.0001 Then
                        ' Ring order in this branch: YH0, XH0, XH1, YH1, XH2, YH2 and back to YH0.
                        ' A difference of exactly 0.0001 is not greater than 0.0001, so it takes
                        ' the other branch.
                        p1xy = Men(i).YH(0)
                        p2xy = Men(i).XH(0)
                        Call funCal_cvt(p1xy.X, p1xy.Y, xc, yc, m11, m12, S, dw, dh, v4X.X, v4X.Y)
                        Call funCal_cvt(p2xy.X, p2xy.Y, xc, yc, m11, m12, S, dw, dh, v4Y.X, v4Y.Y)
                        If frmMain.GetIkeihoukou = 0 Then
                            PrintLine(a, "L " + Format(v4X.Y, "0") + defNameG + Format(v4X.X, "0") + defNameG + Format(v4Y.Y, "0") + defNameG + Format(v4Y.X, "0") + defNameG + Format(defColorG, "0") + defNameG + "1")
                        Else
                            PrintLine(a, "L " + Format(v4X.X, "0") + defNameG + Format(v4X.Y, "0") + defNameG + Format(v4Y.X, "0") + defNameG + Format(v4Y.Y, "0") + defNameG + Format(defColorG, "0") + defNameG + "1")
                        End If
                        p1xy = Men(i).XH(0)
                        p2xy = Men(i).XH(1)
                        Call funCal_cvt(p1xy.X, p1xy.Y, xc, yc, m11, m12, S, dw, dh, v4X.X, v4X.Y)
                        Call funCal_cvt(p2xy.X, p2xy.Y, xc, yc, m11, m12, S, dw, dh, v4Y.X, v4Y.Y)
                        If frmMain.GetIkeihoukou = 0 Then
                            PrintLine(a, "L " + Format(v4X.Y, "0") + defNameG + Format(v4X.X, "0") + defNameG + Format(v4Y.Y, "0") + defNameG + Format(v4Y.X, "0") + defNameG + Format(defColorG, "0") + defNameG + "1")
                        Else
                            PrintLine(a, "L " + Format(v4X.X, "0") + defNameG + Format(v4X.Y, "0") + defNameG + Format(v4Y.X, "0") + defNameG + Format(v4Y.Y, "0") + defNameG + Format(defColorG, "0") + defNameG + "1")
                        End If
                        p1xy = Men(i).XH(1)
                        p2xy = Men(i).YH(1)
                        Call funCal_cvt(p1xy.X, p1xy.Y, xc, yc, m11, m12, S, dw, dh, v4X.X, v4X.Y)
                        Call funCal_cvt(p2xy.X, p2xy.Y, xc, yc, m11, m12, S, dw, dh, v4Y.X, v4Y.Y)
                        If frmMain.GetIkeihoukou = 0 Then
                            PrintLine(a, "L " + Format(v4X.Y, "0") + defNameG + Format(v4X.X, "0") + defNameG + Format(v4Y.Y, "0") + defNameG + Format(v4Y.X, "0") + defNameG + Format(defColorG, "0") + defNameG + "1")
                        Else
                            PrintLine(a, "L " + Format(v4X.X, "0") + defNameG + Format(v4X.Y, "0") + defNameG + Format(v4Y.X, "0") + defNameG + Format(v4Y.Y, "0") + defNameG + Format(defColorG, "0") + defNameG + "1")
                        End If
                        p1xy = Men(i).YH(1)
                        p2xy = Men(i).XH(2)
                        Call funCal_cvt(p1xy.X, p1xy.Y, xc, yc, m11, m12, S, dw, dh, v4X.X, v4X.Y)
                        Call funCal_cvt(p2xy.X, p2xy.Y, xc, yc, m11, m12, S, dw, dh, v4Y.X, v4Y.Y)
                        If frmMain.GetIkeihoukou = 0 Then
                            PrintLine(a, "L " + Format(v4X.Y, "0") + defNameG + Format(v4X.X, "0") + defNameG + Format(v4Y.Y, "0") + defNameG + Format(v4Y.X, "0") + defNameG + Format(defColorG, "0") + defNameG + "1")
                        Else
                            PrintLine(a, "L " + Format(v4X.X, "0") + defNameG + Format(v4X.Y, "0") + defNameG + Format(v4Y.X, "0") + defNameG + Format(v4Y.Y, "0") + defNameG + Format(defColorG, "0") + defNameG + "1")
                        End If
                        p1xy = Men(i).XH(2)
                        p2xy = Men(i).YH(2)
                        Call funCal_cvt(p1xy.X, p1xy.Y, xc, yc, m11, m12, S, dw, dh, v4X.X, v4X.Y)
                        Call funCal_cvt(p2xy.X, p2xy.Y, xc, yc, m11, m12, S, dw, dh, v4Y.X, v4Y.Y)
                        If frmMain.GetIkeihoukou = 0 Then
                            PrintLine(a, "L " + Format(v4X.Y, "0") + defNameG + Format(v4X.X, "0") + defNameG + Format(v4Y.Y, "0") + defNameG + Format(v4Y.X, "0") + defNameG + Format(defColorG, "0") + defNameG + "1")
                        Else
                            PrintLine(a, "L " + Format(v4X.X, "0") + defNameG + Format(v4X.Y, "0") + defNameG + Format(v4Y.X, "0") + defNameG + Format(v4Y.Y, "0") + defNameG + Format(defColorG, "0") + defNameG + "1")
                        End If
                        p1xy = Men(i).YH(2)
                        p2xy = Men(i).YH(0)
                        Call funCal_cvt(p1xy.X, p1xy.Y, xc, yc, m11, m12, S, dw, dh, v4X.X, v4X.Y)
                        Call funCal_cvt(p2xy.X, p2xy.Y, xc, yc, m11, m12, S, dw, dh, v4Y.X, v4Y.Y)
                        If frmMain.GetIkeihoukou = 0 Then
                            PrintLine(a, "L " + Format(v4X.Y, "0") + defNameG + Format(v4X.X, "0") + defNameG + Format(v4Y.Y, "0") + defNameG + Format(v4Y.X, "0") + defNameG + Format(defColorG, "0") + defNameG + "1")
                        Else
                            PrintLine(a, "L " + Format(v4X.X, "0") + defNameG + Format(v4X.Y, "0") + defNameG + Format(v4Y.X, "0") + defNameG + Format(v4Y.Y, "0") + defNameG + Format(defColorG, "0") + defNameG + "1")
                        End If
                        ' The inner lines of this branch are YH0 to YH1, XH1 to YH2 and XH0 to
                        ' XH2. They follow the ring in the file, so a reader of the records sees
                        ' the six ring lines first.
                        p1xy = Men(i).YH(0)
                        p2xy = Men(i).YH(1)
                        Call funCal_cvt(p1xy.X, p1xy.Y, xc, yc, m11, m12, S, dw, dh, v4X.X, v4X.Y)
                        Call funCal_cvt(p2xy.X, p2xy.Y, xc, yc, m11, m12, S, dw, dh, v4Y.X, v4Y.Y)
                        If frmMain.GetIkeihoukou = 0 Then
                            PrintLine(a, "L " + Format(v4X.Y, "0") + defNameG + Format(v4X.X, "0") + defNameG + Format(v4Y.Y, "0") + defNameG + Format(v4Y.X, "0") + defNameG + Format(defColorG, "0") + defNameG + "1")
                        Else
                            PrintLine(a, "L " + Format(v4X.X, "0") + defNameG + Format(v4X.Y, "0") + defNameG + Format(v4Y.X, "0") + defNameG + Format(v4Y.Y, "0") + defNameG + Format(defColorG, "0") + defNameG + "1")
                        End If
                        p1xy = Men(i).XH(1)
                        p2xy = Men(i).YH(2)
                        Call funCal_cvt(p1xy.X, p1xy.Y, xc, yc, m11, m12, S, dw, dh, v4X.X, v4X.Y)
                        Call funCal_cvt(p2xy.X, p2xy.Y, xc, yc, m11, m12, S, dw, dh, v4Y.X, v4Y.Y)
                        If frmMain.GetIkeihoukou = 0 Then
                            PrintLine(a, "L " + Format(v4X.Y, "0") + defNameG + Format(v4X.X, "0") + defNameG + Format(v4Y.Y, "0") + defNameG + Format(v4Y.X, "0") + defNameG + Format(defColorG, "0") + defNameG + "1")
                        Else
                            PrintLine(a, "L " + Format(v4X.X, "0") + defNameG + Format(v4X.Y, "0") + defNameG + Format(v4Y.X, "0") + defNameG + Format(v4Y.Y, "0") + defNameG + Format(defColorG, "0") + defNameG + "1")
                        End If
                        p1xy = Men(i).XH(0)
                        p2xy = Men(i).XH(2)
                        Call funCal_cvt(p1xy.X, p1xy.Y, xc, yc, m11, m12, S, dw, dh, v4X.X, v4X.Y)
                        Call funCal_cvt(p2xy.X, p2xy.Y, xc, yc, m11, m12, S, dw, dh, v4Y.X, v4Y.Y)
                        If frmMain.GetIkeihoukou = 0 Then
                            PrintLine(a, "L " + Format(v4X.Y, "0") + defNameG + Format(v4X.X, "0") + defNameG + Format(v4Y.Y, "0") + defNameG + Format(v4Y.X, "0") + defNameG + Format(defColorG, "0") + defNameG + "1")
                        Else
                            PrintLine(a, "L " + Format(v4X.X, "0") + defNameG + Format(v4X.Y, "0") + defNameG + Format(v4Y.X, "0") + defNameG + Format(v4Y.Y, "0") + defNameG + Format(defColorG, "0") + defNameG + "1")
                        End If
                    Else
                        ' Used when P(0) and P(1) share an X. The ring runs YH0, XH0, YH2, XH2,
                        ' XH1, YH1 and back to YH0.
                        p1xy = Men(i).YH(0)
                        ' This branch starts with the same YH0 to XH0 edge as the other one; from
                        ' XH0 it turns to YH2 instead of XH1.
                        p2xy = Men(i).XH(0)
                        Call funCal_cvt(p1xy.X, p1xy.Y, xc, yc, m11, m12, S, dw, dh, v4X.X, v4X.Y)
                        Call funCal_cvt(p2xy.X, p2xy.Y, xc, yc, m11, m12, S, dw, dh, v4Y.X, v4Y.Y)
                        If frmMain.GetIkeihoukou = 0 Then
                            PrintLine(a, "L " + Format(v4X.Y, "0") + defNameG + Format(v4X.X, "0") + defNameG + Format(v4Y.Y, "0") + defNameG + Format(v4Y.X, "0") + defNameG + Format(defColorG, "0") + defNameG + "1")
                        Else
                            PrintLine(a, "L " + Format(v4X.X, "0") + defNameG + Format(v4X.Y, "0") + defNameG + Format(v4Y.X, "0") + defNameG + Format(v4Y.Y, "0") + defNameG + Format(defColorG, "0") + defNameG + "1")
                        End If
                        p1xy = Men(i).XH(0)
                        p2xy = Men(i).YH(2)
                        Call funCal_cvt(p1xy.X, p1xy.Y, xc, yc, m11, m12, S, dw, dh, v4X.X, v4X.Y)
                        Call funCal_cvt(p2xy.X, p2xy.Y, xc, yc, m11, m12, S, dw, dh, v4Y.X, v4Y.Y)
                        If frmMain.GetIkeihoukou = 0 Then
                            PrintLine(a, "L " + Format(v4X.Y, "0") + defNameG + Format(v4X.X, "0") + defNameG + Format(v4Y.Y, "0") + defNameG + Format(v4Y.X, "0") + defNameG + Format(defColorG, "0") + defNameG + "1")
                        Else
                            PrintLine(a, "L " + Format(v4X.X, "0") + defNameG + Format(v4X.Y, "0") + defNameG + Format(v4Y.X, "0") + defNameG + Format(v4Y.Y, "0") + defNameG + Format(defColorG, "0") + defNameG + "1")
                        End If
                        p1xy = Men(i).YH(2)
                        p2xy = Men(i).XH(2)
                        Call funCal_cvt(p1xy.X, p1xy.Y, xc, yc, m11, m12, S, dw, dh, v4X.X, v4X.Y)
                        Call funCal_cvt(p2xy.X, p2xy.Y, xc, yc, m11, m12, S, dw, dh, v4Y.X, v4Y.Y)
                        If frmMain.GetIkeihoukou = 0 Then
                            PrintLine(a, "L " + Format(v4X.Y, "0") + defNameG + Format(v4X.X, "0") + defNameG + Format(v4Y.Y, "0") + defNameG + Format(v4Y.X, "0") + defNameG + Format(defColorG, "0") + defNameG + "1")
                        Else
                            PrintLine(a, "L " + Format(v4X.X, "0") + defNameG + Format(v4X.Y, "0") + defNameG + Format(v4Y.X, "0") + defNameG + Format(v4Y.Y, "0") + defNameG + Format(defColorG, "0") + defNameG + "1")
                        End If
                        p1xy = Men(i).XH(2)
                        p2xy = Men(i).XH(1)
                        Call funCal_cvt(p1xy.X, p1xy.Y, xc, yc, m11, m12, S, dw, dh, v4X.X, v4X.Y)
                        Call funCal_cvt(p2xy.X, p2xy.Y, xc, yc, m11, m12, S, dw, dh, v4Y.X, v4Y.Y)
                        If frmMain.GetIkeihoukou = 0 Then
                            PrintLine(a, "L " + Format(v4X.Y, "0") + defNameG + Format(v4X.X, "0") + defNameG + Format(v4Y.Y, "0") + defNameG + Format(v4Y.X, "0") + defNameG + Format(defColorG, "0") + defNameG + "1")
                        Else
                            PrintLine(a, "L " + Format(v4X.X, "0") + defNameG + Format(v4X.Y, "0") + defNameG + Format(v4Y.X, "0") + defNameG + Format(v4Y.Y, "0") + defNameG + Format(defColorG, "0") + defNameG + "1")
                        End If
                        p1xy = Men(i).XH(1)
                        p2xy = Men(i).YH(1)
                        Call funCal_cvt(p1xy.X, p1xy.Y, xc, yc, m11, m12, S, dw, dh, v4X.X, v4X.Y)
                        Call funCal_cvt(p2xy.X, p2xy.Y, xc, yc, m11, m12, S, dw, dh, v4Y.X, v4Y.Y)
                        If frmMain.GetIkeihoukou = 0 Then
                            PrintLine(a, "L " + Format(v4X.Y, "0") + defNameG + Format(v4X.X, "0") + defNameG + Format(v4Y.Y, "0") + defNameG + Format(v4Y.X, "0") + defNameG + Format(defColorG, "0") + defNameG + "1")
                        Else
                            PrintLine(a, "L " + Format(v4X.X, "0") + defNameG + Format(v4X.Y, "0") + defNameG + Format(v4Y.X, "0") + defNameG + Format(v4Y.Y, "0") + defNameG + Format(defColorG, "0") + defNameG + "1")
                        End If
                        p1xy = Men(i).YH(1)
                        p2xy = Men(i).YH(0)
                        Call funCal_cvt(p1xy.X, p1xy.Y, xc, yc, m11, m12, S, dw, dh, v4X.X, v4X.Y)
                        Call funCal_cvt(p2xy.X, p2xy.Y, xc, yc, m11, m12, S, dw, dh, v4Y.X, v4Y.Y)
                        If frmMain.GetIkeihoukou = 0 Then
                            PrintLine(a, "L " + Format(v4X.Y, "0") + defNameG + Format(v4X.X, "0") + defNameG + Format(v4Y.Y, "0") + defNameG + Format(v4Y.X, "0") + defNameG + Format(defColorG, "0") + defNameG + "1")
                        Else
                            PrintLine(a, "L " + Format(v4X.X, "0") + defNameG + Format(v4X.Y, "0") + defNameG + Format(v4Y.X, "0") + defNameG + Format(v4Y.Y, "0") + defNameG + Format(defColorG, "0") + defNameG + "1")
                        End If
                        ' The inner lines of this branch are YH0 to XH2, YH2 to YH1 and XH0 to
                        ' XH1, nine records in all, the same count as the other branch.
                        p1xy = Men(i).YH(0)
                        p2xy = Men(i).XH(2)
                        Call funCal_cvt(p1xy.X, p1xy.Y, xc, yc, m11, m12, S, dw, dh, v4X.X, v4X.Y)
                        Call funCal_cvt(p2xy.X, p2xy.Y, xc, yc, m11, m12, S, dw, dh, v4Y.X, v4Y.Y)
                        If frmMain.GetIkeihoukou = 0 Then
                            PrintLine(a, "L " + Format(v4X.Y, "0") + defNameG + Format(v4X.X, "0") + defNameG + Format(v4Y.Y, "0") + defNameG + Format(v4Y.X, "0") + defNameG + Format(defColorG, "0") + defNameG + "1")
                        Else
                            PrintLine(a, "L " + Format(v4X.X, "0") + defNameG + Format(v4X.Y, "0") + defNameG + Format(v4Y.X, "0") + defNameG + Format(v4Y.Y, "0") + defNameG + Format(defColorG, "0") + defNameG + "1")
                        End If
                        p1xy = Men(i).YH(2)
                        p2xy = Men(i).YH(1)
                        Call funCal_cvt(p1xy.X, p1xy.Y, xc, yc, m11, m12, S, dw, dh, v4X.X, v4X.Y)
                        Call funCal_cvt(p2xy.X, p2xy.Y, xc, yc, m11, m12, S, dw, dh, v4Y.X, v4Y.Y)
                        If frmMain.GetIkeihoukou = 0 Then
                            PrintLine(a, "L " + Format(v4X.Y, "0") + defNameG + Format(v4X.X, "0") + defNameG + Format(v4Y.Y, "0") + defNameG + Format(v4Y.X, "0") + defNameG + Format(defColorG, "0") + defNameG + "1")
                        Else
                            PrintLine(a, "L " + Format(v4X.X, "0") + defNameG + Format(v4X.Y, "0") + defNameG + Format(v4Y.X, "0") + defNameG + Format(v4Y.Y, "0") + defNameG + Format(defColorG, "0") + defNameG + "1")
                        End If
                        p1xy = Men(i).XH(0)
                        p2xy = Men(i).XH(1)
                        Call funCal_cvt(p1xy.X, p1xy.Y, xc, yc, m11, m12, S, dw, dh, v4X.X, v4X.Y)
                        Call funCal_cvt(p2xy.X, p2xy.Y, xc, yc, m11, m12, S, dw, dh, v4Y.X, v4Y.Y)
                        If frmMain.GetIkeihoukou = 0 Then
                            PrintLine(a, "L " + Format(v4X.Y, "0") + defNameG + Format(v4X.X, "0") + defNameG + Format(v4Y.Y, "0") + defNameG + Format(v4Y.X, "0") + defNameG + Format(defColorG, "0") + defNameG + "1")
                        Else
                            PrintLine(a, "L " + Format(v4X.X, "0") + defNameG + Format(v4X.Y, "0") + defNameG + Format(v4Y.X, "0") + defNameG + Format(v4Y.Y, "0") + defNameG + Format(defColorG, "0") + defNameG + "1")
                        End If
                    End If
                ElseIf Men(i).N = 4 Then
                    ' KType other than 2 draws twelve lines. An eight-segment ring passes through
                    ' YH0, XH0, XH1, YH1, YH3, XH3, XH2, YH2, and four inner lines follow.
                    If KType <> 2 Then
                        ' This test reads the module value KType, while the level lines after the
                        ' pass and all dimension rows read frmMain.GetKtype. The two are read
                        ' separately, so the splits here follow KType alone. Every record in this
                        ' branch uses colour 0.
                        p1xy = Men(i).YH(0)
                        p2xy = Men(i).XH(0)
                        Call funCal_cvt(p1xy.X, p1xy.Y, xc, yc, m11, m12, S, dw, dh, v4X.X, v4X.Y)
                        Call funCal_cvt(p2xy.X, p2xy.Y, xc, yc, m11, m12, S, dw, dh, v4Y.X, v4Y.Y)
                        If frmMain.GetIkeihoukou = 0 Then
                            PrintLine(a, "L " + Format(v4X.Y, "0") + defNameG + Format(v4X.X, "0") + defNameG + Format(v4Y.Y, "0") + defNameG + Format(v4Y.X, "0") + defNameG + Format(defColorG, "0") + defNameG + "1")
                        Else
                            PrintLine(a, "L " + Format(v4X.X, "0") + defNameG + Format(v4X.Y, "0") + defNameG + Format(v4Y.X, "0") + defNameG + Format(v4Y.Y, "0") + defNameG + Format(defColorG, "0") + defNameG + "1")
                        End If
                        p1xy = Men(i).XH(0)
                        p2xy = Men(i).XH(1)
                        Call funCal_cvt(p1xy.X, p1xy.Y, xc, yc, m11, m12, S, dw, dh, v4X.X, v4X.Y)
                        Call funCal_cvt(p2xy.X, p2xy.Y, xc, yc, m11, m12, S, dw, dh, v4Y.X, v4Y.Y)
                        If frmMain.GetIkeihoukou = 0 Then
                            PrintLine(a, "L " + Format(v4X.Y, "0") + defNameG + Format(v4X.X, "0") + defNameG + Format(v4Y.Y, "0") + defNameG + Format(v4Y.X, "0") + defNameG + Format(defColorG, "0") + defNameG + "1")
                        Else
                            PrintLine(a, "L " + Format(v4X.X, "0") + defNameG + Format(v4X.Y, "0") + defNameG + Format(v4Y.X, "0") + defNameG + Format(v4Y.Y, "0") + defNameG + Format(defColorG, "0") + defNameG + "1")
                        End If
                        p1xy = Men(i).XH(1)
                        p2xy = Men(i).YH(1)
                        Call funCal_cvt(p1xy.X, p1xy.Y, xc, yc, m11, m12, S, dw, dh, v4X.X, v4X.Y)
                        Call funCal_cvt(p2xy.X, p2xy.Y, xc, yc, m11, m12, S, dw, dh, v4Y.X, v4Y.Y)
                        If frmMain.GetIkeihoukou = 0 Then
                            PrintLine(a, "L " + Format(v4X.Y, "0") + defNameG + Format(v4X.X, "0") + defNameG + Format(v4Y.Y, "0") + defNameG + Format(v4Y.X, "0") + defNameG + Format(defColorG, "0") + defNameG + "1")
                        Else
                            PrintLine(a, "L " + Format(v4X.X, "0") + defNameG + Format(v4X.Y, "0") + defNameG + Format(v4Y.X, "0") + defNameG + Format(v4Y.Y, "0") + defNameG + Format(defColorG, "0") + defNameG + "1")
                        End If
                        p1xy = Men(i).YH(1)
                        p2xy = Men(i).YH(3)
                        Call funCal_cvt(p1xy.X, p1xy.Y, xc, yc, m11, m12, S, dw, dh, v4X.X, v4X.Y)
                        Call funCal_cvt(p2xy.X, p2xy.Y, xc, yc, m11, m12, S, dw, dh, v4Y.X, v4Y.Y)
                        If frmMain.GetIkeihoukou = 0 Then
                            PrintLine(a, "L " + Format(v4X.Y, "0") + defNameG + Format(v4X.X, "0") + defNameG + Format(v4Y.Y, "0") + defNameG + Format(v4Y.X, "0") + defNameG + Format(defColorG, "0") + defNameG + "1")
                        Else
                            PrintLine(a, "L " + Format(v4X.X, "0") + defNameG + Format(v4X.Y, "0") + defNameG + Format(v4Y.X, "0") + defNameG + Format(v4Y.Y, "0") + defNameG + Format(defColorG, "0") + defNameG + "1")
                        End If
                        p1xy = Men(i).YH(3)
                        p2xy = Men(i).XH(3)
                        Call funCal_cvt(p1xy.X, p1xy.Y, xc, yc, m11, m12, S, dw, dh, v4X.X, v4X.Y)
                        Call funCal_cvt(p2xy.X, p2xy.Y, xc, yc, m11, m12, S, dw, dh, v4Y.X, v4Y.Y)
                        If frmMain.GetIkeihoukou = 0 Then
                            PrintLine(a, "L " + Format(v4X.Y, "0") + defNameG + Format(v4X.X, "0") + defNameG + Format(v4Y.Y, "0") + defNameG + Format(v4Y.X, "0") + defNameG + Format(defColorG, "0") + defNameG + "1")
                        Else
                            PrintLine(a, "L " + Format(v4X.X, "0") + defNameG + Format(v4X.Y, "0") + defNameG + Format(v4Y.X, "0") + defNameG + Format(v4Y.Y, "0") + defNameG + Format(defColorG, "0") + defNameG + "1")
                        End If
                        p1xy = Men(i).XH(3)
                        p2xy = Men(i).XH(2)
                        Call funCal_cvt(p1xy.X, p1xy.Y, xc, yc, m11, m12, S, dw, dh, v4X.X, v4X.Y)
                        Call funCal_cvt(p2xy.X, p2xy.Y, xc, yc, m11, m12, S, dw, dh, v4Y.X, v4Y.Y)
                        If frmMain.GetIkeihoukou = 0 Then
                            PrintLine(a, "L " + Format(v4X.Y, "0") + defNameG + Format(v4X.X, "0") + defNameG + Format(v4Y.Y, "0") + defNameG + Format(v4Y.X, "0") + defNameG + Format(defColorG, "0") + defNameG + "1")
                        Else
                            PrintLine(a, "L " + Format(v4X.X, "0") + defNameG + Format(v4X.Y, "0") + defNameG + Format(v4Y.X, "0") + defNameG + Format(v4Y.Y, "0") + defNameG + Format(defColorG, "0") + defNameG + "1")
                        End If
                        p1xy = Men(i).XH(2)
                        p2xy = Men(i).YH(2)
                        Call funCal_cvt(p1xy.X, p1xy.Y, xc, yc, m11, m12, S, dw, dh, v4X.X, v4X.Y)
                        Call funCal_cvt(p2xy.X, p2xy.Y, xc, yc, m11, m12, S, dw, dh, v4Y.X, v4Y.Y)
                        If frmMain.GetIkeihoukou = 0 Then
                            PrintLine(a, "L " + Format(v4X.Y, "0") + defNameG + Format(v4X.X, "0") + defNameG + Format(v4Y.Y, "0") + defNameG + Format(v4Y.X, "0") + defNameG + Format(defColorG, "0") + defNameG + "1")
                        Else
                            PrintLine(a, "L " + Format(v4X.X, "0") + defNameG + Format(v4X.Y, "0") + defNameG + Format(v4Y.X, "0") + defNameG + Format(v4Y.Y, "0") + defNameG + Format(defColorG, "0") + defNameG + "1")
                        End If
                        p1xy = Men(i).YH(2)
                        p2xy = Men(i).YH(0)
                        Call funCal_cvt(p1xy.X, p1xy.Y, xc, yc, m11, m12, S, dw, dh, v4X.X, v4X.Y)
                        Call funCal_cvt(p2xy.X, p2xy.Y, xc, yc, m11, m12, S, dw, dh, v4Y.X, v4Y.Y)
                        If frmMain.GetIkeihoukou = 0 Then
                            PrintLine(a, "L " + Format(v4X.Y, "0") + defNameG + Format(v4X.X, "0") + defNameG + Format(v4Y.Y, "0") + defNameG + Format(v4Y.X, "0") + defNameG + Format(defColorG, "0") + defNameG + "1")
                        Else
                            PrintLine(a, "L " + Format(v4X.X, "0") + defNameG + Format(v4X.Y, "0") + defNameG + Format(v4Y.X, "0") + defNameG + Format(v4Y.Y, "0") + defNameG + Format(defColorG, "0") + defNameG + "1")
                        End If
                        ' The inner lines of this branch are YH0 to YH1, XH1 to XH3, YH2 to YH3
                        ' and XH0 to XH2. The KType 2 branch draws the same four, splitting two of
                        ' them and colouring one whole.
                        p1xy = Men(i).YH(0)
                        p2xy = Men(i).YH(1)
                        Call funCal_cvt(p1xy.X, p1xy.Y, xc, yc, m11, m12, S, dw, dh, v4X.X, v4X.Y)
                        Call funCal_cvt(p2xy.X, p2xy.Y, xc, yc, m11, m12, S, dw, dh, v4Y.X, v4Y.Y)
                        If frmMain.GetIkeihoukou = 0 Then
                            PrintLine(a, "L " + Format(v4X.Y, "0") + defNameG + Format(v4X.X, "0") + defNameG + Format(v4Y.Y, "0") + defNameG + Format(v4Y.X, "0") + defNameG + Format(defColorG, "0") + defNameG + "1")
                        Else
                            PrintLine(a, "L " + Format(v4X.X, "0") + defNameG + Format(v4X.Y, "0") + defNameG + Format(v4Y.X, "0") + defNameG + Format(v4Y.Y, "0") + defNameG + Format(defColorG, "0") + defNameG + "1")
                        End If
                        p1xy = Men(i).XH(1)
                        p2xy = Men(i).XH(3)
                        Call funCal_cvt(p1xy.X, p1xy.Y, xc, yc, m11, m12, S, dw, dh, v4X.X, v4X.Y)
                        Call funCal_cvt(p2xy.X, p2xy.Y, xc, yc, m11, m12, S, dw, dh, v4Y.X, v4Y.Y)
                        If frmMain.GetIkeihoukou = 0 Then
                            PrintLine(a, "L " + Format(v4X.Y, "0") + defNameG + Format(v4X.X, "0") + defNameG + Format(v4Y.Y, "0") + defNameG + Format(v4Y.X, "0") + defNameG + Format(defColorG, "0") + defNameG + "1")
                        Else
                            PrintLine(a, "L " + Format(v4X.X, "0") + defNameG + Format(v4X.Y, "0") + defNameG + Format(v4Y.X, "0") + defNameG + Format(v4Y.Y, "0") + defNameG + Format(defColorG, "0") + defNameG + "1")
                        End If
                        p1xy = Men(i).YH(2)
                        p2xy = Men(i).YH(3)
                        Call funCal_cvt(p1xy.X, p1xy.Y, xc, yc, m11, m12, S, dw, dh, v4X.X, v4X.Y)
                        Call funCal_cvt(p2xy.X, p2xy.Y, xc, yc, m11, m12, S, dw, dh, v4Y.X, v4Y.Y)
                        If frmMain.GetIkeihoukou = 0 Then
                            PrintLine(a, "L " + Format(v4X.Y, "0") + defNameG + Format(v4X.X, "0") + defNameG + Format(v4Y.Y, "0") + defNameG + Format(v4Y.X, "0") + defNameG + Format(defColorG, "0") + defNameG + "1")
                        Else
                            PrintLine(a, "L " + Format(v4X.X, "0") + defNameG + Format(v4X.Y, "0") + defNameG + Format(v4Y.X, "0") + defNameG + Format(v4Y.Y, "0") + defNameG + Format(defColorG, "0") + defNameG + "1")
                        End If
                        p1xy = Men(i).XH(0)
                        p2xy = Men(i).XH(2)
                        Call funCal_cvt(p1xy.X, p1xy.Y, xc, yc, m11, m12, S, dw, dh, v4X.X, v4X.Y)
                        Call funCal_cvt(p2xy.X, p2xy.Y, xc, yc, m11, m12, S, dw, dh, v4Y.X, v4Y.Y)
                        If frmMain.GetIkeihoukou = 0 Then
                            PrintLine(a, "L " + Format(v4X.Y, "0") + defNameG + Format(v4X.X, "0") + defNameG + Format(v4Y.Y, "0") + defNameG + Format(v4Y.X, "0") + defNameG + Format(defColorG, "0") + defNameG + "1")
                        Else
                            PrintLine(a, "L " + Format(v4X.X, "0") + defNameG + Format(v4X.Y, "0") + defNameG + Format(v4Y.X, "0") + defNameG + Format(v4Y.Y, "0") + defNameG + Format(defColorG, "0") + defNameG + "1")
                        End If
                    Else
                        ' KType 2 draws the same twelve lines, but lines that cross the level
                        ' KihonP4.Y - Keisya.HMae - Keisya.HAtu are split there. The part from the
                        ' panel point to the level keeps colour 0; the part beyond it is written
                        ' in colour 2.
                        p1xy = Men(i).YH(0)
                        p2xy = Men(i).XH(0)
                        ' The first three ring edges, YH0 to XH0, XH0 to XH1 and XH1 to YH1, are
                        ' never split or coloured, in either KType branch.
                        Call funCal_cvt(p1xy.X, p1xy.Y, xc, yc, m11, m12, S, dw, dh, v4X.X, v4X.Y)
                        Call funCal_cvt(p2xy.X, p2xy.Y, xc, yc, m11, m12, S, dw, dh, v4Y.X, v4Y.Y)
                        If frmMain.GetIkeihoukou = 0 Then
                            PrintLine(a, "L " + Format(v4X.Y, "0") + defNameG + Format(v4X.X, "0") + defNameG + Format(v4Y.Y, "0") + defNameG + Format(v4Y.X, "0") + defNameG + Format(defColorG, "0") + defNameG + "1")
                        Else
                            PrintLine(a, "L " + Format(v4X.X, "0") + defNameG + Format(v4X.Y, "0") + defNameG + Format(v4Y.X, "0") + defNameG + Format(v4Y.Y, "0") + defNameG + Format(defColorG, "0") + defNameG + "1")
                        End If
                        ' How many records are written depends on two level tests. With neither
                        ' level below its panel point, twelve records are written, all in colour
                        ' 0. The KihonP4 test alone gives fifteen. The KihonP3 test alone gives
                        ' thirteen, and both together give sixteen.
                        p1xy = Men(i).XH(0)
                        p2xy = Men(i).XH(1)
                        Call funCal_cvt(p1xy.X, p1xy.Y, xc, yc, m11, m12, S, dw, dh, v4X.X, v4X.Y)
                        Call funCal_cvt(p2xy.X, p2xy.Y, xc, yc, m11, m12, S, dw, dh, v4Y.X, v4Y.Y)
                        If frmMain.GetIkeihoukou = 0 Then
                            PrintLine(a, "L " + Format(v4X.Y, "0") + defNameG + Format(v4X.X, "0") + defNameG + Format(v4Y.Y, "0") + defNameG + Format(v4Y.X, "0") + defNameG + Format(defColorG, "0") + defNameG + "1")
                        Else
                            PrintLine(a, "L " + Format(v4X.X, "0") + defNameG + Format(v4X.Y, "0") + defNameG + Format(v4Y.X, "0") + defNameG + Format(v4Y.Y, "0") + defNameG + Format(defColorG, "0") + defNameG + "1")
                        End If
                        p1xy = Men(i).XH(1)
                        p2xy = Men(i).YH(1)
                        Call funCal_cvt(p1xy.X, p1xy.Y, xc, yc, m11, m12, S, dw, dh, v4X.X, v4X.Y)
                        Call funCal_cvt(p2xy.X, p2xy.Y, xc, yc, m11, m12, S, dw, dh, v4Y.X, v4Y.Y)
                        If frmMain.GetIkeihoukou = 0 Then
                            PrintLine(a, "L " + Format(v4X.Y, "0") + defNameG + Format(v4X.X, "0") + defNameG + Format(v4Y.Y, "0") + defNameG + Format(v4Y.X, "0") + defNameG + Format(defColorG, "0") + defNameG + "1")
                        Else
                            PrintLine(a, "L " + Format(v4X.X, "0") + defNameG + Format(v4X.Y, "0") + defNameG + Format(v4Y.X, "0") + defNameG + Format(v4Y.Y, "0") + defNameG + Format(defColorG, "0") + defNameG + "1")
                        End If
                        ' The split happens only when that level lies below P(3).Y; otherwise the
                        ' YH1 to YH3 line is written once in colour 0. Example: KihonP4.Y 3.0,
                        ' HMae 0.5 and HAtu 0.2 give a level of 2.3, so a panel with P(3).Y 2.6 is
                        ' split at 2.3.
                        If Men(i).Type = 1 And KihonP4.Y - Keisya.HMae - Keisya.HAtu < Men(i).P(3).Y Then
                            p1xy = Men(i).YH(1)
                            ' The split point keeps YH(1).X for both pieces, so the break sits
                            ' straight along Y from YH(1). If YH(1) and YH(3) differ in X, the two
                            ' pieces meet at YH(1).X rather than on the line joining them.
                            p2xy.X = Men(i).YH(1).X
                            p2xy.Y = KihonP4.Y - Keisya.HMae - Keisya.HAtu
                            Call funCal_cvt(p1xy.X, p1xy.Y, xc, yc, m11, m12, S, dw, dh, v4X.X, v4X.Y)
                            Call funCal_cvt(p2xy.X, p2xy.Y, xc, yc, m11, m12, S, dw, dh, v4Y.X, v4Y.Y)
                            If frmMain.GetIkeihoukou = 0 Then
                                PrintLine(a, "L " + Format(v4X.Y, "0") + defNameG + Format(v4X.X, "0") + defNameG + Format(v4Y.Y, "0") + defNameG + Format(v4Y.X, "0") + defNameG + Format(defColorG, "0") + defNameG + "1")
                            Else
                                PrintLine(a, "L " + Format(v4X.X, "0") + defNameG + Format(v4X.Y, "0") + defNameG + Format(v4Y.X, "0") + defNameG + Format(v4Y.Y, "0") + defNameG + Format(defColorG, "0") + defNameG + "1")
                            End If
                            ' The second piece starts exactly where the first ended, at (YH(1).X,
                            ' level), and runs to YH(3). p1xy is filled one field at a time, so
                            ' both fields are assigned here.
                            p1xy.X = Men(i).YH(1).X
                            p1xy.Y = KihonP4.Y - Keisya.HMae - Keisya.HAtu
                            p2xy = Men(i).YH(3)
                            Call funCal_cvt(p1xy.X, p1xy.Y, xc, yc, m11, m12, S, dw, dh, v4X.X, v4X.Y)
                            Call funCal_cvt(p2xy.X, p2xy.Y, xc, yc, m11, m12, S, dw, dh, v4Y.X, v4Y.Y)
                            ' Colour 2 is set only for the part beyond the level. It is put back
                            ' to 0 right after, because defColorG is read by every later record.
                            defColorG = 2
                            If frmMain.GetIkeihoukou = 0 Then
                                PrintLine(a, "L " + Format(v4X.Y, "0") + defNameG + Format(v4X.X, "0") + defNameG + Format(v4Y.Y, "0") + defNameG + Format(v4Y.X, "0") + defNameG + Format(defColorG, "0") + defNameG + "1")
                            Else
                                PrintLine(a, "L " + Format(v4X.X, "0") + defNameG + Format(v4X.Y, "0") + defNameG + Format(v4Y.X, "0") + defNameG + Format(v4Y.Y, "0") + defNameG + Format(defColorG, "0") + defNameG + "1")
                            End If
                            defColorG = 0
                        Else
                            ' Without the split, YH1 to YH3 is one record in colour 0, the same as
                            ' in the other KType branch.
                            p1xy = Men(i).YH(1)
                            p2xy = Men(i).YH(3)
                            Call funCal_cvt(p1xy.X, p1xy.Y, xc, yc, m11, m12, S, dw, dh, v4X.X, v4X.Y)
                            Call funCal_cvt(p2xy.X, p2xy.Y, xc, yc, m11, m12, S, dw, dh, v4Y.X, v4Y.Y)
                            If frmMain.GetIkeihoukou = 0 Then
                                PrintLine(a, "L " + Format(v4X.Y, "0") + defNameG + Format(v4X.X, "0") + defNameG + Format(v4Y.Y, "0") + defNameG + Format(v4Y.X, "0") + defNameG + Format(defColorG, "0") + defNameG + "1")
                            Else
                                PrintLine(a, "L " + Format(v4X.X, "0") + defNameG + Format(v4X.Y, "0") + defNameG + Format(v4Y.X, "0") + defNameG + Format(v4Y.Y, "0") + defNameG + Format(defColorG, "0") + defNameG + "1")
                            End If
                        End If
                        ' This repeats the test above. When it holds, the next three ring edges,
                        ' YH3 to XH3, XH3 to XH2 and XH2 to YH2, are all written in colour 2, up
                        ' to the reset that follows them.
                        If Men(i).Type = 1 And KihonP4.Y - Keisya.HMae - Keisya.HAtu < Men(i).P(3).Y Then
                            defColorG = 2
                        End If
                        p1xy = Men(i).YH(3)
                        p2xy = Men(i).XH(3)
                        Call funCal_cvt(p1xy.X, p1xy.Y, xc, yc, m11, m12, S, dw, dh, v4X.X, v4X.Y)
                        Call funCal_cvt(p2xy.X, p2xy.Y, xc, yc, m11, m12, S, dw, dh, v4Y.X, v4Y.Y)
                        If frmMain.GetIkeihoukou = 0 Then
                            PrintLine(a, "L " + Format(v4X.Y, "0") + defNameG + Format(v4X.X, "0") + defNameG + Format(v4Y.Y, "0") + defNameG + Format(v4Y.X, "0") + defNameG + Format(defColorG, "0") + defNameG + "1")
                        Else
                            PrintLine(a, "L " + Format(v4X.X, "0") + defNameG + Format(v4X.Y, "0") + defNameG + Format(v4Y.X, "0") + defNameG + Format(v4Y.Y, "0") + defNameG + Format(defColorG, "0") + defNameG + "1")
                        End If
                        p1xy = Men(i).XH(3)
                        p2xy = Men(i).XH(2)
                        Call funCal_cvt(p1xy.X, p1xy.Y, xc, yc, m11, m12, S, dw, dh, v4X.X, v4X.Y)
                        Call funCal_cvt(p2xy.X, p2xy.Y, xc, yc, m11, m12, S, dw, dh, v4Y.X, v4Y.Y)
                        If frmMain.GetIkeihoukou = 0 Then
                            PrintLine(a, "L " + Format(v4X.Y, "0") + defNameG + Format(v4X.X, "0") + defNameG + Format(v4Y.Y, "0") + defNameG + Format(v4Y.X, "0") + defNameG + Format(defColorG, "0") + defNameG + "1")
                        Else
                            PrintLine(a, "L " + Format(v4X.X, "0") + defNameG + Format(v4X.Y, "0") + defNameG + Format(v4Y.X, "0") + defNameG + Format(v4Y.Y, "0") + defNameG + Format(defColorG, "0") + defNameG + "1")
                        End If
                        p1xy = Men(i).XH(2)
                        p2xy = Men(i).YH(2)
                        Call funCal_cvt(p1xy.X, p1xy.Y, xc, yc, m11, m12, S, dw, dh, v4X.X, v4X.Y)
                        Call funCal_cvt(p2xy.X, p2xy.Y, xc, yc, m11, m12, S, dw, dh, v4Y.X, v4Y.Y)
                        If frmMain.GetIkeihoukou = 0 Then
                            PrintLine(a, "L " + Format(v4X.Y, "0") + defNameG + Format(v4X.X, "0") + defNameG + Format(v4Y.Y, "0") + defNameG + Format(v4Y.X, "0") + defNameG + Format(defColorG, "0") + defNameG + "1")
                        Else
                            PrintLine(a, "L " + Format(v4X.X, "0") + defNameG + Format(v4X.Y, "0") + defNameG + Format(v4Y.X, "0") + defNameG + Format(v4Y.Y, "0") + defNameG + Format(defColorG, "0") + defNameG + "1")
                        End If
                        ' This reset comes after the three ring edges, so the YH2 to YH0 edge
                        ' starts in colour 0 whatever the test gave.
                        defColorG = 0
                        ' This edge is tested against a second level, KihonP3.Y - HMae - HAtu,
                        ' compared with P(2).Y instead of P(3).Y. With KihonP3.Y 2.8, HMae 0.5 and
                        ' HAtu 0.2 the level is 2.1, so a panel with P(2).Y 2.4 is split at 2.1.
                        ' The split runs from YH(0) toward YH(2), the reverse of the unsplit
                        ' record.
                        If Men(i).Type = 1 And KihonP3.Y - Keisya.HMae - Keisya.HAtu < Men(i).P(2).Y Then
                            p1xy = Men(i).YH(0)
                            p2xy.X = Men(i).YH(0).X
                            p2xy.Y = KihonP3.Y - Keisya.HMae - Keisya.HAtu
                            Call funCal_cvt(p1xy.X, p1xy.Y, xc, yc, m11, m12, S, dw, dh, v4X.X, v4X.Y)
                            Call funCal_cvt(p2xy.X, p2xy.Y, xc, yc, m11, m12, S, dw, dh, v4Y.X, v4Y.Y)
                            If frmMain.GetIkeihoukou = 0 Then
                                PrintLine(a, "L " + Format(v4X.Y, "0") + defNameG + Format(v4X.X, "0") + defNameG + Format(v4Y.Y, "0") + defNameG + Format(v4Y.X, "0") + defNameG + Format(defColorG, "0") + defNameG + "1")
                            Else
                                PrintLine(a, "L " + Format(v4X.X, "0") + defNameG + Format(v4X.Y, "0") + defNameG + Format(v4Y.X, "0") + defNameG + Format(v4Y.Y, "0") + defNameG + Format(defColorG, "0") + defNameG + "1")
                            End If
                            ' The piece from the level to YH(2) is colour 2. The reset just below
                            ' returns defColorG to 0 before the next record.
                            defColorG = 2
                            p1xy.X = Men(i).YH(0).X
                            p1xy.Y = KihonP3.Y - Keisya.HMae - Keisya.HAtu
                            p2xy = Men(i).YH(2)
                            Call funCal_cvt(p1xy.X, p1xy.Y, xc, yc, m11, m12, S, dw, dh, v4X.X, v4X.Y)
                            Call funCal_cvt(p2xy.X, p2xy.Y, xc, yc, m11, m12, S, dw, dh, v4Y.X, v4Y.Y)
                            If frmMain.GetIkeihoukou = 0 Then
                                PrintLine(a, "L " + Format(v4X.Y, "0") + defNameG + Format(v4X.X, "0") + defNameG + Format(v4Y.Y, "0") + defNameG + Format(v4Y.X, "0") + defNameG + Format(defColorG, "0") + defNameG + "1")
                            Else
                                PrintLine(a, "L " + Format(v4X.X, "0") + defNameG + Format(v4X.Y, "0") + defNameG + Format(v4Y.X, "0") + defNameG + Format(v4Y.Y, "0") + defNameG + Format(defColorG, "0") + defNameG + "1")
                            End If
                            defColorG = 0
                        Else
                            p1xy = Men(i).YH(2)
                            p2xy = Men(i).YH(0)
                            Call funCal_cvt(p1xy.X, p1xy.Y, xc, yc, m11, m12, S, dw, dh, v4X.X, v4X.Y)
                            Call funCal_cvt(p2xy.X, p2xy.Y, xc, yc, m11, m12, S, dw, dh, v4Y.X, v4Y.Y)
                            If frmMain.GetIkeihoukou = 0 Then
                                PrintLine(a, "L " + Format(v4X.Y, "0") + defNameG + Format(v4X.X, "0") + defNameG + Format(v4Y.Y, "0") + defNameG + Format(v4Y.X, "0") + defNameG + Format(defColorG, "0") + defNameG + "1")
                            Else
                                PrintLine(a, "L " + Format(v4X.X, "0") + defNameG + Format(v4X.Y, "0") + defNameG + Format(v4Y.X, "0") + defNameG + Format(v4Y.Y, "0") + defNameG + Format(defColorG, "0") + defNameG + "1")
                            End If
                        End If
                        ' The YH0 to YH1 inner line is never split and always uses colour 0,
                        ' because every block above has reset the colour.
                        p1xy = Men(i).YH(0)
                        p2xy = Men(i).YH(1)
                        Call funCal_cvt(p1xy.X, p1xy.Y, xc, yc, m11, m12, S, dw, dh, v4X.X, v4X.Y)
                        Call funCal_cvt(p2xy.X, p2xy.Y, xc, yc, m11, m12, S, dw, dh, v4Y.X, v4Y.Y)
                        If frmMain.GetIkeihoukou = 0 Then
                            PrintLine(a, "L " + Format(v4X.Y, "0") + defNameG + Format(v4X.X, "0") + defNameG + Format(v4Y.Y, "0") + defNameG + Format(v4Y.X, "0") + defNameG + Format(defColorG, "0") + defNameG + "1")
                        Else
                            PrintLine(a, "L " + Format(v4X.X, "0") + defNameG + Format(v4X.Y, "0") + defNameG + Format(v4Y.X, "0") + defNameG + Format(v4Y.Y, "0") + defNameG + Format(defColorG, "0") + defNameG + "1")
                        End If
                        ' XH1 to XH3 is split at the same KihonP4 level as YH1 to YH3, with the
                        ' break at XH(1).X. The piece from XH(1) to the level keeps colour 0; the
                        ' piece from the level to XH(3) gets colour 2.
                        If Men(i).Type = 1 And KihonP4.Y - Keisya.HMae - Keisya.HAtu < Men(i).P(3).Y Then
                            p1xy = Men(i).XH(1)
                            p2xy.X = Men(i).XH(1).X
                            p2xy.Y = KihonP4.Y - Keisya.HMae - Keisya.HAtu
                            Call funCal_cvt(p1xy.X, p1xy.Y, xc, yc, m11, m12, S, dw, dh, v4X.X, v4X.Y)
                            Call funCal_cvt(p2xy.X, p2xy.Y, xc, yc, m11, m12, S, dw, dh, v4Y.X, v4Y.Y)
                            If frmMain.GetIkeihoukou = 0 Then
                                PrintLine(a, "L " + Format(v4X.Y, "0") + defNameG + Format(v4X.X, "0") + defNameG + Format(v4Y.Y, "0") + defNameG + Format(v4Y.X, "0") + defNameG + Format(defColorG, "0") + defNameG + "1")
                            Else
                                PrintLine(a, "L " + Format(v4X.X, "0") + defNameG + Format(v4X.Y, "0") + defNameG + Format(v4Y.X, "0") + defNameG + Format(v4Y.Y, "0") + defNameG + Format(defColorG, "0") + defNameG + "1")
                            End If
                            defColorG = 2
                            p1xy.X = Men(i).XH(1).X
                            p1xy.Y = KihonP4.Y - Keisya.HMae - Keisya.HAtu
                            p2xy = Men(i).XH(3)
                            Call funCal_cvt(p1xy.X, p1xy.Y, xc, yc, m11, m12, S, dw, dh, v4X.X, v4X.Y)
                            Call funCal_cvt(p2xy.X, p2xy.Y, xc, yc, m11, m12, S, dw, dh, v4Y.X, v4Y.Y)
                            If frmMain.GetIkeihoukou = 0 Then
                                PrintLine(a, "L " + Format(v4X.Y, "0") + defNameG + Format(v4X.X, "0") + defNameG + Format(v4Y.Y, "0") + defNameG + Format(v4Y.X, "0") + defNameG + Format(defColorG, "0") + defNameG + "1")
                            Else
                                PrintLine(a, "L " + Format(v4X.X, "0") + defNameG + Format(v4X.Y, "0") + defNameG + Format(v4Y.X, "0") + defNameG + Format(v4Y.Y, "0") + defNameG + Format(defColorG, "0") + defNameG + "1")
                            End If
                            defColorG = 0
                        Else
                            p1xy = Men(i).XH(1)
                            p2xy = Men(i).XH(3)
                            Call funCal_cvt(p1xy.X, p1xy.Y, xc, yc, m11, m12, S, dw, dh, v4X.X, v4X.Y)
                            Call funCal_cvt(p2xy.X, p2xy.Y, xc, yc, m11, m12, S, dw, dh, v4Y.X, v4Y.Y)
                            If frmMain.GetIkeihoukou = 0 Then
                                PrintLine(a, "L " + Format(v4X.Y, "0") + defNameG + Format(v4X.X, "0") + defNameG + Format(v4Y.Y, "0") + defNameG + Format(v4Y.X, "0") + defNameG + Format(defColorG, "0") + defNameG + "1")
                            Else
                                PrintLine(a, "L " + Format(v4X.X, "0") + defNameG + Format(v4X.Y, "0") + defNameG + Format(v4Y.X, "0") + defNameG + Format(v4Y.Y, "0") + defNameG + Format(defColorG, "0") + defNameG + "1")
                            End If
                        End If
                        ' The YH2 to YH3 inner line is not split. When the level test holds, it is
                        ' written whole in colour 2.
                        p1xy = Men(i).YH(2)
                        p2xy = Men(i).YH(3)
                        Call funCal_cvt(p1xy.X, p1xy.Y, xc, yc, m11, m12, S, dw, dh, v4X.X, v4X.Y)
                        Call funCal_cvt(p2xy.X, p2xy.Y, xc, yc, m11, m12, S, dw, dh, v4Y.X, v4Y.Y)
                        ' The colour is chosen after the points are converted but before the
                        ' record is written. Only its place before PrintLine matters.
                        If Men(i).Type = 1 And KihonP4.Y - Keisya.HMae - Keisya.HAtu < Men(i).P(3).Y Then
                            defColorG = 2
                        End If
                        If frmMain.GetIkeihoukou = 0 Then
                            PrintLine(a, "L " + Format(v4X.Y, "0") + defNameG + Format(v4X.X, "0") + defNameG + Format(v4Y.Y, "0") + defNameG + Format(v4Y.X, "0") + defNameG + Format(defColorG, "0") + defNameG + "1")
                        Else
                            PrintLine(a, "L " + Format(v4X.X, "0") + defNameG + Format(v4X.Y, "0") + defNameG + Format(v4Y.X, "0") + defNameG + Format(v4Y.Y, "0") + defNameG + Format(defColorG, "0") + defNameG + "1")
                        End If
                        defColorG = 0
                        ' XH0 to XH2 is split the same way, at XH(0).X. The part from XH(0) to the
                        ' level is colour 0 and the part from the level to XH(2) is colour 2.
                        If Men(i).Type = 1 And KihonP4.Y - Keisya.HMae - Keisya.HAtu < Men(i).P(3).Y Then
                            p1xy = Men(i).XH(0)
                            p2xy.X = Men(i).XH(0).X
                            p2xy.Y = KihonP4.Y - Keisya.HMae - Keisya.HAtu
                            Call funCal_cvt(p1xy.X, p1xy.Y, xc, yc, m11, m12, S, dw, dh, v4X.X, v4X.Y)
                            Call funCal_cvt(p2xy.X, p2xy.Y, xc, yc, m11, m12, S, dw, dh, v4Y.X, v4Y.Y)
                            If frmMain.GetIkeihoukou = 0 Then
                                PrintLine(a, "L " + Format(v4X.Y, "0") + defNameG + Format(v4X.X, "0") + defNameG + Format(v4Y.Y, "0") + defNameG + Format(v4Y.X, "0") + defNameG + Format(defColorG, "0") + defNameG + "1")
                            Else
                                PrintLine(a, "L " + Format(v4X.X, "0") + defNameG + Format(v4X.Y, "0") + defNameG + Format(v4Y.X, "0") + defNameG + Format(v4Y.Y, "0") + defNameG + Format(defColorG, "0") + defNameG + "1")
                            End If
                            defColorG = 2
                            p1xy.X = Men(i).XH(0).X
                            p1xy.Y = KihonP4.Y - Keisya.HMae - Keisya.HAtu
                            p2xy = Men(i).XH(2)
                            Call funCal_cvt(p1xy.X, p1xy.Y, xc, yc, m11, m12, S, dw, dh, v4X.X, v4X.Y)
                            Call funCal_cvt(p2xy.X, p2xy.Y, xc, yc, m11, m12, S, dw, dh, v4Y.X, v4Y.Y)
                            If frmMain.GetIkeihoukou = 0 Then
                                PrintLine(a, "L " + Format(v4X.Y, "0") + defNameG + Format(v4X.X, "0") + defNameG + Format(v4Y.Y, "0") + defNameG + Format(v4Y.X, "0") + defNameG + Format(defColorG, "0") + defNameG + "1")
                            Else
                                PrintLine(a, "L " + Format(v4X.X, "0") + defNameG + Format(v4X.Y, "0") + defNameG + Format(v4Y.X, "0") + defNameG + Format(v4Y.Y, "0") + defNameG + Format(defColorG, "0") + defNameG + "1")
                            End If
                            ' This reset means the next panel, and the level lines after the pass,
                            ' start in colour 0.
                            defColorG = 0
                        Else
                            p1xy = Men(i).XH(0)
                            p2xy = Men(i).XH(2)
                            Call funCal_cvt(p1xy.X, p1xy.Y, xc, yc, m11, m12, S, dw, dh, v4X.X, v4X.Y)
                            Call funCal_cvt(p2xy.X, p2xy.Y, xc, yc, m11, m12, S, dw, dh, v4Y.X, v4Y.Y)
                            If frmMain.GetIkeihoukou = 0 Then
                                PrintLine(a, "L " + Format(v4X.Y, "0") + defNameG + Format(v4X.X, "0") + defNameG + Format(v4Y.Y, "0") + defNameG + Format(v4Y.X, "0") + defNameG + Format(defColorG, "0") + defNameG + "1")
                            Else
                                PrintLine(a, "L " + Format(v4X.X, "0") + defNameG + Format(v4X.Y, "0") + defNameG + Format(v4Y.X, "0") + defNameG + Format(v4Y.Y, "0") + defNameG + Format(defColorG, "0") + defNameG + "1")
                            End If
                        End If
                    End If
                ElseIf Men(i).N = 5 Then
                    ' Five-vertex panels choose between two line sets on whether P(1) and P(4)
                    ' share an X, within 0.0001. Each set draws fifteen lines: a ten-segment ring
                    ' and five inner lines.
                    If Math.Abs(Men(i).P(1).X - Men(i).P(4).X) < 0.0001 Then
                        ' Ring order in this branch: YH0, XH0, XH1, YH1, YH4, XH4, YH3, XH3, XH2,
                        ' YH2 and back to YH0. A difference of exactly 0.0001 fails the test and
                        ' takes the other branch.
                        p1xy = Men(i).YH(0)
                        p2xy = Men(i).XH(0)
                        Call funCal_cvt(p1xy.X, p1xy.Y, xc, yc, m11, m12, S, dw, dh, v4X.X, v4X.Y)
                        Call funCal_cvt(p2xy.X, p2xy.Y, xc, yc, m11, m12, S, dw, dh, v4Y.X, v4Y.Y)
                        If frmMain.GetIkeihoukou = 0 Then
                            PrintLine(a, "L " + Format(v4X.Y, "0") + defNameG + Format(v4X.X, "0") + defNameG + Format(v4Y.Y, "0") + defNameG + Format(v4Y.X, "0") + defNameG + Format(defColorG, "0") + defNameG + "1")
                        Else
                            PrintLine(a, "L " + Format(v4X.X, "0") + defNameG + Format(v4X.Y, "0") + defNameG + Format(v4Y.X, "0") + defNameG + Format(v4Y.Y, "0") + defNameG + Format(defColorG, "0") + defNameG + "1")
                        End If
                        p1xy = Men(i).XH(0)
                        p2xy = Men(i).XH(1)
                        Call funCal_cvt(p1xy.X, p1xy.Y, xc, yc, m11, m12, S, dw, dh, v4X.X, v4X.Y)
                        Call funCal_cvt(p2xy.X, p2xy.Y, xc, yc, m11, m12, S, dw, dh, v4Y.X, v4Y.Y)
                        If frmMain.GetIkeihoukou = 0 Then
                            PrintLine(a, "L " + Format(v4X.Y, "0") + defNameG + Format(v4X.X, "0") + defNameG + Format(v4Y.Y, "0") + defNameG + Format(v4Y.X, "0") + defNameG + Format(defColorG, "0") + defNameG + "1")
                        Else
                            PrintLine(a, "L " + Format(v4X.X, "0") + defNameG + Format(v4X.Y, "0") + defNameG + Format(v4Y.X, "0") + defNameG + Format(v4Y.Y, "0") + defNameG + Format(defColorG, "0") + defNameG + "1")
                        End If
                        p1xy = Men(i).XH(1)
                        p2xy = Men(i).YH(1)
                        Call funCal_cvt(p1xy.X, p1xy.Y, xc, yc, m11, m12, S, dw, dh, v4X.X, v4X.Y)
                        Call funCal_cvt(p2xy.X, p2xy.Y, xc, yc, m11, m12, S, dw, dh, v4Y.X, v4Y.Y)
                        If frmMain.GetIkeihoukou = 0 Then
                            PrintLine(a, "L " + Format(v4X.Y, "0") + defNameG + Format(v4X.X, "0") + defNameG + Format(v4Y.Y, "0") + defNameG + Format(v4Y.X, "0") + defNameG + Format(defColorG, "0") + defNameG + "1")
                        Else
                            PrintLine(a, "L " + Format(v4X.X, "0") + defNameG + Format(v4X.Y, "0") + defNameG + Format(v4Y.X, "0") + defNameG + Format(v4Y.Y, "0") + defNameG + Format(defColorG, "0") + defNameG + "1")
                        End If
                        p1xy = Men(i).YH(1)
                        p2xy = Men(i).YH(4)
                        Call funCal_cvt(p1xy.X, p1xy.Y, xc, yc, m11, m12, S, dw, dh, v4X.X, v4X.Y)
                        Call funCal_cvt(p2xy.X, p2xy.Y, xc, yc, m11, m12, S, dw, dh, v4Y.X, v4Y.Y)
                        If frmMain.GetIkeihoukou = 0 Then
                            PrintLine(a, "L " + Format(v4X.Y, "0") + defNameG + Format(v4X.X, "0") + defNameG + Format(v4Y.Y, "0") + defNameG + Format(v4Y.X, "0") + defNameG + Format(defColorG, "0") + defNameG + "1")
                        Else
                            PrintLine(a, "L " + Format(v4X.X, "0") + defNameG + Format(v4X.Y, "0") + defNameG + Format(v4Y.X, "0") + defNameG + Format(v4Y.Y, "0") + defNameG + Format(defColorG, "0") + defNameG + "1")
                        End If
                        p1xy = Men(i).YH(4)
                        p2xy = Men(i).XH(4)
                        Call funCal_cvt(p1xy.X, p1xy.Y, xc, yc, m11, m12, S, dw, dh, v4X.X, v4X.Y)
                        Call funCal_cvt(p2xy.X, p2xy.Y, xc, yc, m11, m12, S, dw, dh, v4Y.X, v4Y.Y)
                        If frmMain.GetIkeihoukou = 0 Then
                            PrintLine(a, "L " + Format(v4X.Y, "0") + defNameG + Format(v4X.X, "0") + defNameG + Format(v4Y.Y, "0") + defNameG + Format(v4Y.X, "0") + defNameG + Format(defColorG, "0") + defNameG + "1")
                        Else
                            PrintLine(a, "L " + Format(v4X.X, "0") + defNameG + Format(v4X.Y, "0") + defNameG + Format(v4Y.X, "0") + defNameG + Format(v4Y.Y, "0") + defNameG + Format(defColorG, "0") + defNameG + "1")
                        End If
                        p1xy = Men(i).XH(4)
                        p2xy = Men(i).YH(3)
                        Call funCal_cvt(p1xy.X, p1xy.Y, xc, yc, m11, m12, S, dw, dh, v4X.X, v4X.Y)
                        Call funCal_cvt(p2xy.X, p2xy.Y, xc, yc, m11, m12, S, dw, dh, v4Y.X, v4Y.Y)
                        If frmMain.GetIkeihoukou = 0 Then
                            PrintLine(a, "L " + Format(v4X.Y, "0") + defNameG + Format(v4X.X, "0") + defNameG + Format(v4Y.Y, "0") + defNameG + Format(v4Y.X, "0") + defNameG + Format(defColorG, "0") + defNameG + "1")
                        Else
                            PrintLine(a, "L " + Format(v4X.X, "0") + defNameG + Format(v4X.Y, "0") + defNameG + Format(v4Y.X, "0") + defNameG + Format(v4Y.Y, "0") + defNameG + Format(defColorG, "0") + defNameG + "1")
                        End If
                        p1xy = Men(i).YH(3)
                        p2xy = Men(i).XH(3)
                        Call funCal_cvt(p1xy.X, p1xy.Y, xc, yc, m11, m12, S, dw, dh, v4X.X, v4X.Y)
                        Call funCal_cvt(p2xy.X, p2xy.Y, xc, yc, m11, m12, S, dw, dh, v4Y.X, v4Y.Y)
                        If frmMain.GetIkeihoukou = 0 Then
                            PrintLine(a, "L " + Format(v4X.Y, "0") + defNameG + Format(v4X.X, "0") + defNameG + Format(v4Y.Y, "0") + defNameG + Format(v4Y.X, "0") + defNameG + Format(defColorG, "0") + defNameG + "1")
                        Else
                            PrintLine(a, "L " + Format(v4X.X, "0") + defNameG + Format(v4X.Y, "0") + defNameG + Format(v4Y.X, "0") + defNameG + Format(v4Y.Y, "0") + defNameG + Format(defColorG, "0") + defNameG + "1")
                        End If
                        p1xy = Men(i).XH(3)
                        p2xy = Men(i).XH(2)
                        Call funCal_cvt(p1xy.X, p1xy.Y, xc, yc, m11, m12, S, dw, dh, v4X.X, v4X.Y)
                        Call funCal_cvt(p2xy.X, p2xy.Y, xc, yc, m11, m12, S, dw, dh, v4Y.X, v4Y.Y)
                        If frmMain.GetIkeihoukou = 0 Then
                            PrintLine(a, "L " + Format(v4X.Y, "0") + defNameG + Format(v4X.X, "0") + defNameG + Format(v4Y.Y, "0") + defNameG + Format(v4Y.X, "0") + defNameG + Format(defColorG, "0") + defNameG + "1")
                        Else
                            PrintLine(a, "L " + Format(v4X.X, "0") + defNameG + Format(v4X.Y, "0") + defNameG + Format(v4Y.X, "0") + defNameG + Format(v4Y.Y, "0") + defNameG + Format(defColorG, "0") + defNameG + "1")
                        End If
                        p1xy = Men(i).XH(2)
                        p2xy = Men(i).YH(2)
                        Call funCal_cvt(p1xy.X, p1xy.Y, xc, yc, m11, m12, S, dw, dh, v4X.X, v4X.Y)
                        Call funCal_cvt(p2xy.X, p2xy.Y, xc, yc, m11, m12, S, dw, dh, v4Y.X, v4Y.Y)
                        If frmMain.GetIkeihoukou = 0 Then
                            PrintLine(a, "L " + Format(v4X.Y, "0") + defNameG + Format(v4X.X, "0") + defNameG + Format(v4Y.Y, "0") + defNameG + Format(v4Y.X, "0") + defNameG + Format(defColorG, "0") + defNameG + "1")
                        Else
                            PrintLine(a, "L " + Format(v4X.X, "0") + defNameG + Format(v4X.Y, "0") + defNameG + Format(v4Y.X, "0") + defNameG + Format(v4Y.Y, "0") + defNameG + Format(defColorG, "0") + defNameG + "1")
                        End If
                        p1xy = Men(i).YH(2)
                        p2xy = Men(i).YH(0)
                        Call funCal_cvt(p1xy.X, p1xy.Y, xc, yc, m11, m12, S, dw, dh, v4X.X, v4X.Y)
                        Call funCal_cvt(p2xy.X, p2xy.Y, xc, yc, m11, m12, S, dw, dh, v4Y.X, v4Y.Y)
                        If frmMain.GetIkeihoukou = 0 Then
                            PrintLine(a, "L " + Format(v4X.Y, "0") + defNameG + Format(v4X.X, "0") + defNameG + Format(v4Y.Y, "0") + defNameG + Format(v4Y.X, "0") + defNameG + Format(defColorG, "0") + defNameG + "1")
                        Else
                            PrintLine(a, "L " + Format(v4X.X, "0") + defNameG + Format(v4X.Y, "0") + defNameG + Format(v4Y.X, "0") + defNameG + Format(v4Y.Y, "0") + defNameG + Format(defColorG, "0") + defNameG + "1")
                        End If
                        ' The inner lines of this branch are YH0 to YH1, XH1 to XH4, YH4 to XH3,
                        ' YH2 to YH3 and XH0 to XH2, all in colour 0.
                        p1xy = Men(i).YH(0)
                        p2xy = Men(i).YH(1)
                        Call funCal_cvt(p1xy.X, p1xy.Y, xc, yc, m11, m12, S, dw, dh, v4X.X, v4X.Y)
                        Call funCal_cvt(p2xy.X, p2xy.Y, xc, yc, m11, m12, S, dw, dh, v4Y.X, v4Y.Y)
                        If frmMain.GetIkeihoukou = 0 Then
                            PrintLine(a, "L " + Format(v4X.Y, "0") + defNameG + Format(v4X.X, "0") + defNameG + Format(v4Y.Y, "0") + defNameG + Format(v4Y.X, "0") + defNameG + Format(defColorG, "0") + defNameG + "1")
                        Else
                            PrintLine(a, "L " + Format(v4X.X, "0") + defNameG + Format(v4X.Y, "0") + defNameG + Format(v4Y.X, "0") + defNameG + Format(v4Y.Y, "0") + defNameG + Format(defColorG, "0") + defNameG + "1")
                        End If
                        p1xy = Men(i).XH(1)
                        p2xy = Men(i).XH(4)
                        Call funCal_cvt(p1xy.X, p1xy.Y, xc, yc, m11, m12, S, dw, dh, v4X.X, v4X.Y)
                        Call funCal_cvt(p2xy.X, p2xy.Y, xc, yc, m11, m12, S, dw, dh, v4Y.X, v4Y.Y)
                        If frmMain.GetIkeihoukou = 0 Then
                            PrintLine(a, "L " + Format(v4X.Y, "0") + defNameG + Format(v4X.X, "0") + defNameG + Format(v4Y.Y, "0") + defNameG + Format(v4Y.X, "0") + defNameG + Format(defColorG, "0") + defNameG + "1")
                        Else
                            PrintLine(a, "L " + Format(v4X.X, "0") + defNameG + Format(v4X.Y, "0") + defNameG + Format(v4Y.X, "0") + defNameG + Format(v4Y.Y, "0") + defNameG + Format(defColorG, "0") + defNameG + "1")
                        End If
                        p1xy = Men(i).YH(4)
                        p2xy = Men(i).XH(3)
                        Call funCal_cvt(p1xy.X, p1xy.Y, xc, yc, m11, m12, S, dw, dh, v4X.X, v4X.Y)
                        Call funCal_cvt(p2xy.X, p2xy.Y, xc, yc, m11, m12, S, dw, dh, v4Y.X, v4Y.Y)
                        If frmMain.GetIkeihoukou = 0 Then
                            PrintLine(a, "L " + Format(v4X.Y, "0") + defNameG + Format(v4X.X, "0") + defNameG + Format(v4Y.Y, "0") + defNameG + Format(v4Y.X, "0") + defNameG + Format(defColorG, "0") + defNameG + "1")
                        Else
                            PrintLine(a, "L " + Format(v4X.X, "0") + defNameG + Format(v4X.Y, "0") + defNameG + Format(v4Y.X, "0") + defNameG + Format(v4Y.Y, "0") + defNameG + Format(defColorG, "0") + defNameG + "1")
                        End If
                        p1xy = Men(i).YH(2)
                        p2xy = Men(i).YH(3)
                        Call funCal_cvt(p1xy.X, p1xy.Y, xc, yc, m11, m12, S, dw, dh, v4X.X, v4X.Y)
                        Call funCal_cvt(p2xy.X, p2xy.Y, xc, yc, m11, m12, S, dw, dh, v4Y.X, v4Y.Y)
                        If frmMain.GetIkeihoukou = 0 Then
                            PrintLine(a, "L " + Format(v4X.Y, "0") + defNameG + Format(v4X.X, "0") + defNameG + Format(v4Y.Y, "0") + defNameG + Format(v4Y.X, "0") + defNameG + Format(defColorG, "0") + defNameG + "1")
                        Else
                            PrintLine(a, "L " + Format(v4X.X, "0") + defNameG + Format(v4X.Y, "0") + defNameG + Format(v4Y.X, "0") + defNameG + Format(v4Y.Y, "0") + defNameG + Format(defColorG, "0") + defNameG + "1")
                        End If
                        p1xy = Men(i).XH(0)
                        p2xy = Men(i).XH(2)
                        Call funCal_cvt(p1xy.X, p1xy.Y, xc, yc, m11, m12, S, dw, dh, v4X.X, v4X.Y)
                        Call funCal_cvt(p2xy.X, p2xy.Y, xc, yc, m11, m12, S, dw, dh, v4Y.X, v4Y.Y)
                        If frmMain.GetIkeihoukou = 0 Then
                            PrintLine(a, "L " + Format(v4X.Y, "0") + defNameG + Format(v4X.X, "0") + defNameG + Format(v4Y.Y, "0") + defNameG + Format(v4Y.X, "0") + defNameG + Format(defColorG, "0") + defNameG + "1")
                        Else
                            PrintLine(a, "L " + Format(v4X.X, "0") + defNameG + Format(v4X.Y, "0") + defNameG + Format(v4Y.X, "0") + defNameG + Format(v4Y.Y, "0") + defNameG + Format(defColorG, "0") + defNameG + "1")
                        End If
                    Else
                        ' Ring order here: YH0, XH0, XH1, YH1, XH4, YH4, YH3, XH3, XH2, YH2 and
                        ' back to YH0. Only the stretch through index 4 differs from the other
                        ' branch: YH4 and XH4 trade places.
                        p1xy = Men(i).YH(0)
                        p2xy = Men(i).XH(0)
                        Call funCal_cvt(p1xy.X, p1xy.Y, xc, yc, m11, m12, S, dw, dh, v4X.X, v4X.Y)
                        Call funCal_cvt(p2xy.X, p2xy.Y, xc, yc, m11, m12, S, dw, dh, v4Y.X, v4Y.Y)
                        If frmMain.GetIkeihoukou = 0 Then
                            PrintLine(a, "L " + Format(v4X.Y, "0") + defNameG + Format(v4X.X, "0") + defNameG + Format(v4Y.Y, "0") + defNameG + Format(v4Y.X, "0") + defNameG + Format(defColorG, "0") + defNameG + "1")
                        Else
                            PrintLine(a, "L " + Format(v4X.X, "0") + defNameG + Format(v4X.Y, "0") + defNameG + Format(v4Y.X, "0") + defNameG + Format(v4Y.Y, "0") + defNameG + Format(defColorG, "0") + defNameG + "1")
                        End If
                        p1xy = Men(i).XH(0)
                        p2xy = Men(i).XH(1)
                        Call funCal_cvt(p1xy.X, p1xy.Y, xc, yc, m11, m12, S, dw, dh, v4X.X, v4X.Y)
                        Call funCal_cvt(p2xy.X, p2xy.Y, xc, yc, m11, m12, S, dw, dh, v4Y.X, v4Y.Y)
                        If frmMain.GetIkeihoukou = 0 Then
                            PrintLine(a, "L " + Format(v4X.Y, "0") + defNameG + Format(v4X.X, "0") + defNameG + Format(v4Y.Y, "0") + defNameG + Format(v4Y.X, "0") + defNameG + Format(defColorG, "0") + defNameG + "1")
                        Else
                            PrintLine(a, "L " + Format(v4X.X, "0") + defNameG + Format(v4X.Y, "0") + defNameG + Format(v4Y.X, "0") + defNameG + Format(v4Y.Y, "0") + defNameG + Format(defColorG, "0") + defNameG + "1")
                        End If
                        p1xy = Men(i).XH(1)
                        p2xy = Men(i).YH(1)
                        Call funCal_cvt(p1xy.X, p1xy.Y, xc, yc, m11, m12, S, dw, dh, v4X.X, v4X.Y)
                        Call funCal_cvt(p2xy.X, p2xy.Y, xc, yc, m11, m12, S, dw, dh, v4Y.X, v4Y.Y)
                        If frmMain.GetIkeihoukou = 0 Then
                            PrintLine(a, "L " + Format(v4X.Y, "0") + defNameG + Format(v4X.X, "0") + defNameG + Format(v4Y.Y, "0") + defNameG + Format(v4Y.X, "0") + defNameG + Format(defColorG, "0") + defNameG + "1")
                        Else
                            PrintLine(a, "L " + Format(v4X.X, "0") + defNameG + Format(v4X.Y, "0") + defNameG + Format(v4Y.X, "0") + defNameG + Format(v4Y.Y, "0") + defNameG + Format(defColorG, "0") + defNameG + "1")
                        End If
                        p1xy = Men(i).YH(1)
                        p2xy = Men(i).XH(4)
                        Call funCal_cvt(p1xy.X, p1xy.Y, xc, yc, m11, m12, S, dw, dh, v4X.X, v4X.Y)
                        Call funCal_cvt(p2xy.X, p2xy.Y, xc, yc, m11, m12, S, dw, dh, v4Y.X, v4Y.Y)
                        If frmMain.GetIkeihoukou = 0 Then
                            PrintLine(a, "L " + Format(v4X.Y, "0") + defNameG + Format(v4X.X, "0") + defNameG + Format(v4Y.Y, "0") + defNameG + Format(v4Y.X, "0") + defNameG + Format(defColorG, "0") + defNameG + "1")
                        Else
                            PrintLine(a, "L " + Format(v4X.X, "0") + defNameG + Format(v4X.Y, "0") + defNameG + Format(v4Y.X, "0") + defNameG + Format(v4Y.Y, "0") + defNameG + Format(defColorG, "0") + defNameG + "1")
                        End If
                        p1xy = Men(i).XH(4)
                        p2xy = Men(i).YH(4)
                        Call funCal_cvt(p1xy.X, p1xy.Y, xc, yc, m11, m12, S, dw, dh, v4X.X, v4X.Y)
                        Call funCal_cvt(p2xy.X, p2xy.Y, xc, yc, m11, m12, S, dw, dh, v4Y.X, v4Y.Y)
                        If frmMain.GetIkeihoukou = 0 Then
                            PrintLine(a, "L " + Format(v4X.Y, "0") + defNameG + Format(v4X.X, "0") + defNameG + Format(v4Y.Y, "0") + defNameG + Format(v4Y.X, "0") + defNameG + Format(defColorG, "0") + defNameG + "1")
                        Else
                            PrintLine(a, "L " + Format(v4X.X, "0") + defNameG + Format(v4X.Y, "0") + defNameG + Format(v4Y.X, "0") + defNameG + Format(v4Y.Y, "0") + defNameG + Format(defColorG, "0") + defNameG + "1")
                        End If
                        p1xy = Men(i).YH(4)
                        p2xy = Men(i).YH(3)
                        Call funCal_cvt(p1xy.X, p1xy.Y, xc, yc, m11, m12, S, dw, dh, v4X.X, v4X.Y)
                        Call funCal_cvt(p2xy.X, p2xy.Y, xc, yc, m11, m12, S, dw, dh, v4Y.X, v4Y.Y)
                        If frmMain.GetIkeihoukou = 0 Then
                            PrintLine(a, "L " + Format(v4X.Y, "0") + defNameG + Format(v4X.X, "0") + defNameG + Format(v4Y.Y, "0") + defNameG + Format(v4Y.X, "0") + defNameG + Format(defColorG, "0") + defNameG + "1")
                        Else
                            PrintLine(a, "L " + Format(v4X.X, "0") + defNameG + Format(v4X.Y, "0") + defNameG + Format(v4Y.X, "0") + defNameG + Format(v4Y.Y, "0") + defNameG + Format(defColorG, "0") + defNameG + "1")
                        End If
                        p1xy = Men(i).YH(3)
                        p2xy = Men(i).XH(3)
                        Call funCal_cvt(p1xy.X, p1xy.Y, xc, yc, m11, m12, S, dw, dh, v4X.X, v4X.Y)
                        Call funCal_cvt(p2xy.X, p2xy.Y, xc, yc, m11, m12, S, dw, dh, v4Y.X, v4Y.Y)
                        If frmMain.GetIkeihoukou = 0 Then
                            PrintLine(a, "L " + Format(v4X.Y, "0") + defNameG + Format(v4X.X, "0") + defNameG + Format(v4Y.Y, "0") + defNameG + Format(v4Y.X, "0") + defNameG + Format(defColorG, "0") + defNameG + "1")
                        Else
                            PrintLine(a, "L " + Format(v4X.X, "0") + defNameG + Format(v4X.Y, "0") + defNameG + Format(v4Y.X, "0") + defNameG + Format(v4Y.Y, "0") + defNameG + Format(defColorG, "0") + defNameG + "1")
                        End If
                        p1xy = Men(i).XH(3)
                        p2xy = Men(i).XH(2)
                        Call funCal_cvt(p1xy.X, p1xy.Y, xc, yc, m11, m12, S, dw, dh, v4X.X, v4X.Y)
                        Call funCal_cvt(p2xy.X, p2xy.Y, xc, yc, m11, m12, S, dw, dh, v4Y.X, v4Y.Y)
                        If frmMain.GetIkeihoukou = 0 Then
                            PrintLine(a, "L " + Format(v4X.Y, "0") + defNameG + Format(v4X.X, "0") + defNameG + Format(v4Y.Y, "0") + defNameG + Format(v4Y.X, "0") + defNameG + Format(defColorG, "0") + defNameG + "1")
                        Else
                            PrintLine(a, "L " + Format(v4X.X, "0") + defNameG + Format(v4X.Y, "0") + defNameG + Format(v4Y.X, "0") + defNameG + Format(v4Y.Y, "0") + defNameG + Format(defColorG, "0") + defNameG + "1")
                        End If
                        p1xy = Men(i).XH(2)
                        p2xy = Men(i).YH(2)
                        Call funCal_cvt(p1xy.X, p1xy.Y, xc, yc, m11, m12, S, dw, dh, v4X.X, v4X.Y)
                        Call funCal_cvt(p2xy.X, p2xy.Y, xc, yc, m11, m12, S, dw, dh, v4Y.X, v4Y.Y)
                        If frmMain.GetIkeihoukou = 0 Then
                            PrintLine(a, "L " + Format(v4X.Y, "0") + defNameG + Format(v4X.X, "0") + defNameG + Format(v4Y.Y, "0") + defNameG + Format(v4Y.X, "0") + defNameG + Format(defColorG, "0") + defNameG + "1")
                        Else
                            PrintLine(a, "L " + Format(v4X.X, "0") + defNameG + Format(v4X.Y, "0") + defNameG + Format(v4Y.X, "0") + defNameG + Format(v4Y.Y, "0") + defNameG + Format(defColorG, "0") + defNameG + "1")
                        End If
                        p1xy = Men(i).YH(2)
                        p2xy = Men(i).YH(0)
                        Call funCal_cvt(p1xy.X, p1xy.Y, xc, yc, m11, m12, S, dw, dh, v4X.X, v4X.Y)
                        Call funCal_cvt(p2xy.X, p2xy.Y, xc, yc, m11, m12, S, dw, dh, v4Y.X, v4Y.Y)
                        If frmMain.GetIkeihoukou = 0 Then
                            PrintLine(a, "L " + Format(v4X.Y, "0") + defNameG + Format(v4X.X, "0") + defNameG + Format(v4Y.Y, "0") + defNameG + Format(v4Y.X, "0") + defNameG + Format(defColorG, "0") + defNameG + "1")
                        Else
                            PrintLine(a, "L " + Format(v4X.X, "0") + defNameG + Format(v4X.Y, "0") + defNameG + Format(v4Y.X, "0") + defNameG + Format(v4Y.Y, "0") + defNameG + Format(defColorG, "0") + defNameG + "1")
                        End If
                        ' The inner lines here are YH0 to YH1, XH1 to YH4, XH4 to XH3, YH2 to YH3
                        ' and XH0 to XH2. The first, fourth and fifth match the other branch; the
                        ' two through index 4 differ.
                        p1xy = Men(i).YH(0)
                        p2xy = Men(i).YH(1)
                        Call funCal_cvt(p1xy.X, p1xy.Y, xc, yc, m11, m12, S, dw, dh, v4X.X, v4X.Y)
                        Call funCal_cvt(p2xy.X, p2xy.Y, xc, yc, m11, m12, S, dw, dh, v4Y.X, v4Y.Y)
                        If frmMain.GetIkeihoukou = 0 Then
                            PrintLine(a, "L " + Format(v4X.Y, "0") + defNameG + Format(v4X.X, "0") + defNameG + Format(v4Y.Y, "0") + defNameG + Format(v4Y.X, "0") + defNameG + Format(defColorG, "0") + defNameG + "1")
                        Else
                            PrintLine(a, "L " + Format(v4X.X, "0") + defNameG + Format(v4X.Y, "0") + defNameG + Format(v4Y.X, "0") + defNameG + Format(v4Y.Y, "0") + defNameG + Format(defColorG, "0") + defNameG + "1")
                        End If
                        p1xy = Men(i).XH(1)
                        p2xy = Men(i).YH(4)
                        Call funCal_cvt(p1xy.X, p1xy.Y, xc, yc, m11, m12, S, dw, dh, v4X.X, v4X.Y)
                        Call funCal_cvt(p2xy.X, p2xy.Y, xc, yc, m11, m12, S, dw, dh, v4Y.X, v4Y.Y)
                        If frmMain.GetIkeihoukou = 0 Then
                            PrintLine(a, "L " + Format(v4X.Y, "0") + defNameG + Format(v4X.X, "0") + defNameG + Format(v4Y.Y, "0") + defNameG + Format(v4Y.X, "0") + defNameG + Format(defColorG, "0") + defNameG + "1")
                        Else
                            PrintLine(a, "L " + Format(v4X.X, "0") + defNameG + Format(v4X.Y, "0") + defNameG + Format(v4Y.X, "0") + defNameG + Format(v4Y.Y, "0") + defNameG + Format(defColorG, "0") + defNameG + "1")
                        End If
                        p1xy = Men(i).XH(4)
                        p2xy = Men(i).XH(3)
                        Call funCal_cvt(p1xy.X, p1xy.Y, xc, yc, m11, m12, S, dw, dh, v4X.X, v4X.Y)
                        Call funCal_cvt(p2xy.X, p2xy.Y, xc, yc, m11, m12, S, dw, dh, v4Y.X, v4Y.Y)
                        If frmMain.GetIkeihoukou = 0 Then
                            PrintLine(a, "L " + Format(v4X.Y, "0") + defNameG + Format(v4X.X, "0") + defNameG + Format(v4Y.Y, "0") + defNameG + Format(v4Y.X, "0") + defNameG + Format(defColorG, "0") + defNameG + "1")
                        Else
                            PrintLine(a, "L " + Format(v4X.X, "0") + defNameG + Format(v4X.Y, "0") + defNameG + Format(v4Y.X, "0") + defNameG + Format(v4Y.Y, "0") + defNameG + Format(defColorG, "0") + defNameG + "1")
                        End If
                        p1xy = Men(i).YH(2)
                        p2xy = Men(i).YH(3)
                        Call funCal_cvt(p1xy.X, p1xy.Y, xc, yc, m11, m12, S, dw, dh, v4X.X, v4X.Y)
                        Call funCal_cvt(p2xy.X, p2xy.Y, xc, yc, m11, m12, S, dw, dh, v4Y.X, v4Y.Y)
                        If frmMain.GetIkeihoukou = 0 Then
                            PrintLine(a, "L " + Format(v4X.Y, "0") + defNameG + Format(v4X.X, "0") + defNameG + Format(v4Y.Y, "0") + defNameG + Format(v4Y.X, "0") + defNameG + Format(defColorG, "0") + defNameG + "1")
                        Else
                            PrintLine(a, "L " + Format(v4X.X, "0") + defNameG + Format(v4X.Y, "0") + defNameG + Format(v4Y.X, "0") + defNameG + Format(v4Y.Y, "0") + defNameG + Format(defColorG, "0") + defNameG + "1")
                        End If
                        p1xy = Men(i).XH(0)
                        p2xy = Men(i).XH(2)
                        Call funCal_cvt(p1xy.X, p1xy.Y, xc, yc, m11, m12, S, dw, dh, v4X.X, v4X.Y)
                        Call funCal_cvt(p2xy.X, p2xy.Y, xc, yc, m11, m12, S, dw, dh, v4Y.X, v4Y.Y)
                        If frmMain.GetIkeihoukou = 0 Then
                            PrintLine(a, "L " + Format(v4X.Y, "0") + defNameG + Format(v4X.X, "0") + defNameG + Format(v4Y.Y, "0") + defNameG + Format(v4Y.X, "0") + defNameG + Format(defColorG, "0") + defNameG + "1")
                        Else
                            PrintLine(a, "L " + Format(v4X.X, "0") + defNameG + Format(v4X.Y, "0") + defNameG + Format(v4Y.X, "0") + defNameG + Format(v4Y.Y, "0") + defNameG + Format(defColorG, "0") + defNameG + "1")
                        End If
                    End If
                End If
            End If
        Next

        ' For Ktype 2, two full-width lines from KihonP2.X to KihonP1.X are added. They sit at
        ' KihonP4.Y - HMae and at that level less HAtu; with the numbers above, 2.5 and 2.3.
        ' defColorG is 0 here, because every block that raised it restored it.
        If frmMain.GetKtype = 2 Then
            ' Both level lines start at KihonP2.X and end at KihonP1.X, with one Y for both ends,
            ' so each is a constant-Y line in plan coordinates. This block reads frmMain.GetKtype,
            ' not KType.
            p1xy.X = KihonP2.X
            p1xy.Y = KihonP4.Y - Keisya.HMae
            p2xy.X = KihonP1.X
            p2xy.Y = KihonP4.Y - Keisya.HMae
            Call funCal_cvt(p1xy.X, p1xy.Y, xc, yc, m11, m12, S, dw, dh, v4X.X, v4X.Y)
            Call funCal_cvt(p2xy.X, p2xy.Y, xc, yc, m11, m12, S, dw, dh, v4Y.X, v4Y.Y)
            If frmMain.GetIkeihoukou = 0 Then
                PrintLine(a, "L " + Format(v4X.Y, "0") + defNameG + Format(v4X.X, "0") + defNameG + Format(v4Y.Y, "0") + defNameG + Format(v4Y.X, "0") + defNameG + Format(defColorG, "0") + defNameG + "1")
            Else
                PrintLine(a, "L " + Format(v4X.X, "0") + defNameG + Format(v4X.Y, "0") + defNameG + Format(v4Y.X, "0") + defNameG + Format(v4Y.Y, "0") + defNameG + Format(defColorG, "0") + defNameG + "1")
            End If
            ' The gap between the two lines is HAtu. This second line lies at the level the KType
            ' 2 panel splits compare against, so the coloured parts of split panel lines begin on
            ' it.
            p1xy.X = KihonP2.X
            p1xy.Y = KihonP4.Y - Keisya.HMae - Keisya.HAtu
            p2xy.X = KihonP1.X
            p2xy.Y = KihonP4.Y - Keisya.HMae - Keisya.HAtu
            Call funCal_cvt(p1xy.X, p1xy.Y, xc, yc, m11, m12, S, dw, dh, v4X.X, v4X.Y)
            Call funCal_cvt(p2xy.X, p2xy.Y, xc, yc, m11, m12, S, dw, dh, v4Y.X, v4Y.Y)
            If frmMain.GetIkeihoukou = 0 Then
                PrintLine(a, "L " + Format(v4X.Y, "0") + defNameG + Format(v4X.X, "0") + defNameG + Format(v4Y.Y, "0") + defNameG + Format(v4Y.X, "0") + defNameG + Format(defColorG, "0") + defNameG + "1")
            Else
                PrintLine(a, "L " + Format(v4X.X, "0") + defNameG + Format(v4X.Y, "0") + defNameG + Format(v4Y.X, "0") + defNameG + Format(v4Y.Y, "0") + defNameG + Format(defColorG, "0") + defNameG + "1")
            End If
        End If

        '******** 寸法線 ********
        Dim pid As Integer
        ' Dimension rows. Each counter is passed to DrawSunpo_PZK for one side and raised only
        ' after that side's row is finished, so later rows get a larger value. iTxt and iDir are
        ' likewise set once per row, before that row's calls.
        nDanB = 0
        nDanR = 0
        nDanT = 0
        nDanL = 0
        ' On the KihonPF1.Y row iTxt is 0. Each DrawSunpo_PZK call on this row passes a literal 0
        ' in the iDir position, so iDir has no effect here.
        iTxt = 0
        iDir = 0
        ' For Ktype up to 2, the row along KihonPF1.Y runs from KihonPF1 to the first GetKaku(0,
        ' 1, 1). It then alternates element and gap segments and ends at KihonP2.X. GetRNum1 must
        ' be at least 1, since the closing segment reads entry GetRNum1 - 1.
        If frmMain.GetKtype <= 2 Then
            ' The opening segment runs from KihonPF1 to the start of element 0, on the KihonPF1.Y
            ' line. Its seventh argument is 1, the same as a gap.
            p1xy = KihonPF1
            p2xy.X = frmMain.GetKaku(0, 1, 1)
            p2xy.Y = KihonPF1.Y
            Call funCal_cvt(p1xy.X, p1xy.Y, xc, yc, m11, m12, S, dw, dh, v4X.X, v4X.Y)
            Call funCal_cvt(p2xy.X, p2xy.Y, xc, yc, m11, m12, S, dw, dh, v4Y.X, v4Y.Y)
            ' The measured value is taken from the untransformed plan points, so it does not
            ' depend on S or the rotation. It is funMarume's result for step 0.001, times 1000: a
            ' result of 3.457 becomes 3457.
            d11 = funMarume(GetSunpoValue(p1xy.X, p1xy.Y, p2xy.X, p2xy.Y), 0.001, 0) * 1000
            DrawSunpo_PZK(v4X.X, v4X.Y, v4Y.X, v4Y.Y, "", d11, 1, nDanB, a, frmMain.GetIkeihoukou, iTxt, 0, 2, 0, 0, 0, 0, 0)
            ' Worked example with GetRNum1 = 2, elements from 1 to 3 and 4 to 6, KihonPF1.X 0 and
            ' KihonP2.X 7. The row gets 0 to 1 (flag 1), 1 to 3 (0), 3 to 4 (1), 4 to 6 (0) and 6
            ' to 7 (1). That is 2 × GetRNum1 + 1 segments, all on row nDanB.
            For i = 0 To frmMain.GetRNum1 - 1
                p1xy.X = frmMain.GetKaku(i, 1, 1)
                p1xy.Y = KihonPF1.Y
                p2xy.X = frmMain.GetKaku(i, 0, 1)
                p2xy.Y = p1xy.Y
                Call funCal_cvt(p1xy.X, p1xy.Y, xc, yc, m11, m12, S, dw, dh, v4X.X, v4X.Y)
                Call funCal_cvt(p2xy.X, p2xy.Y, xc, yc, m11, m12, S, dw, dh, v4Y.X, v4Y.Y)
                ' Each element segment takes d11 from its own plan ends. The value from the
                ' previous segment is overwritten before the call.
                d11 = funMarume(GetSunpoValue(p1xy.X, p1xy.Y, p2xy.X, p2xy.Y), 0.001, 0) * 1000
                ' Element segments pass 0 in the seventh argument; gap and end segments pass 1.
                DrawSunpo_PZK(v4X.X, v4X.Y, v4Y.X, v4Y.Y, "", d11, 0, nDanB, a, frmMain.GetIkeihoukou, iTxt, 0, 2, 0, 0, 0, 0, 0)
                ' No gap follows the last element. The closing segment after the loop covers the
                ' space up to KihonP2.X.
                If i < frmMain.GetRNum1 - 1 Then
                    ' The gap runs from this element's GetKaku(i, 0, 1) to the next element's
                    ' GetKaku(i + 1, 1, 1), so consecutive segments share their ends.
                    p1xy.X = frmMain.GetKaku(i, 0, 1)
                    p1xy.Y = KihonPF1.Y
                    p2xy.X = frmMain.GetKaku(i + 1, 1, 1)
                    p2xy.Y = p1xy.Y
                    Call funCal_cvt(p1xy.X, p1xy.Y, xc, yc, m11, m12, S, dw, dh, v4X.X, v4X.Y)
                    Call funCal_cvt(p2xy.X, p2xy.Y, xc, yc, m11, m12, S, dw, dh, v4Y.X, v4Y.Y)
                    d11 = funMarume(GetSunpoValue(p1xy.X, p1xy.Y, p2xy.X, p2xy.Y), 0.001, 0) * 1000
                    DrawSunpo_PZK(v4X.X, v4X.Y, v4Y.X, v4Y.Y, "", d11, 1, nDanB, a, frmMain.GetIkeihoukou, iTxt, 0, 2, 0, 0, 0, 0, 0)
                End If
            Next
            ' The closing segment starts at the far end of the last element and carries flag 1,
            ' matching the opening segment, so the two ends of the row look alike.
            p1xy.X = frmMain.GetKaku(frmMain.GetRNum1 - 1, 0, 1)
            p1xy.Y = KihonPF1.Y
            p2xy.X = KihonP2.X
            p2xy.Y = p1xy.Y
            Call funCal_cvt(p1xy.X, p1xy.Y, xc, yc, m11, m12, S, dw, dh, v4X.X, v4X.Y)
            Call funCal_cvt(p2xy.X, p2xy.Y, xc, yc, m11, m12, S, dw, dh, v4Y.X, v4Y.Y)
            d11 = funMarume(GetSunpoValue(p1xy.X, p1xy.Y, p2xy.X, p2xy.Y), 0.001, 0) * 1000
            DrawSunpo_PZK(v4X.X, v4X.Y, v4Y.X, v4Y.Y, "", d11, 1, nDanB, a, frmMain.GetIkeihoukou, iTxt, 0, 2, 0, 0, 0, 0, 0)
        Else
            ' For Ktype above 2 the opening segment is the same as for Ktype up to 2, but no
            ' closing segment to KihonP2.X follows the loop.
            p1xy = KihonPF1
            p2xy.X = frmMain.GetKaku(0, 1, 1)
            p2xy.Y = p1xy.Y
            Call funCal_cvt(p1xy.X, p1xy.Y, xc, yc, m11, m12, S, dw, dh, v4X.X, v4X.Y)
            Call funCal_cvt(p2xy.X, p2xy.Y, xc, yc, m11, m12, S, dw, dh, v4Y.X, v4Y.Y)
            d11 = funMarume(GetSunpoValue(p1xy.X, p1xy.Y, p2xy.X, p2xy.Y), 0.001, 0) * 1000
            DrawSunpo_PZK(v4X.X, v4X.Y, v4Y.X, v4Y.Y, "", d11, 1, nDanB, a, frmMain.GetIkeihoukou, iTxt, 0, 2, 0, 0, 0, 0, 0)
            ' For other Ktype values, each element's length comes from the panel SearchMenNfromJI
            ' finds in row 0. A negative pid means no panel, and that element gets no dimension.
            For i = 0 To frmMain.GetRNum1 - 1
                ' A non-negative pid indexes Men directly, so it has to be a valid panel index.
                ' L12 and L34 of that panel decide what the element gets.
                pid = SearchMenNfromJI(0, i, 0, 0)
                If pid >= 0 Then
                    ' When L12 and L34 are within 0.0001 of each other, the segment spans L12 from
                    ' the element start rather than ending at GetKaku(i, 0, 1), and a gap segment
                    ' follows. Otherwise, if L12 is positive, one segment runs to the far end with
                    ' no gap. If L12 is 0 or less, nothing is written.
                    If Math.Abs(Men(pid).L12 - Men(pid).L34) < 0.0001 Then
                        ' Worked example for the equal case: element start 0.5 with L12 and L34
                        ' both 1.2 gives a segment from 0.5 to 1.7, whatever GetKaku(i, 0, 1)
                        ' holds. The gap after it still starts at GetKaku(i, 0, 1), so the two
                        ' meet only when that value is 1.7.
                        p1xy.X = frmMain.GetKaku(i, 1, 1)
                        p1xy.Y = KihonPF1.Y
                        p2xy.X = p1xy.X + Men(pid).L12
                        p2xy.Y = p1xy.Y
                        Call funCal_cvt(p1xy.X, p1xy.Y, xc, yc, m11, m12, S, dw, dh, v4X.X, v4X.Y)
                        Call funCal_cvt(p2xy.X, p2xy.Y, xc, yc, m11, m12, S, dw, dh, v4Y.X, v4Y.Y)
                        d11 = funMarume(GetSunpoValue(p1xy.X, p1xy.Y, p2xy.X, p2xy.Y), 0.001, 0) * 1000
                        DrawSunpo_PZK(v4X.X, v4X.Y, v4Y.X, v4Y.Y, "", d11, 0, nDanB, a, frmMain.GetIkeihoukou, iTxt, 0, 2, 0, 0, 0, 0, 0)
                        If i < frmMain.GetRNum1 - 1 Then
                            p1xy.X = frmMain.GetKaku(i, 0, 1)
                            p1xy.Y = KihonPF1.Y
                            p2xy.X = frmMain.GetKaku(i + 1, 1, 1)
                            p2xy.Y = p1xy.Y
                            Call funCal_cvt(p1xy.X, p1xy.Y, xc, yc, m11, m12, S, dw, dh, v4X.X, v4X.Y)
                            Call funCal_cvt(p2xy.X, p2xy.Y, xc, yc, m11, m12, S, dw, dh, v4Y.X, v4Y.Y)
                            d11 = funMarume(GetSunpoValue(p1xy.X, p1xy.Y, p2xy.X, p2xy.Y), 0.001, 0) * 1000
                            DrawSunpo_PZK(v4X.X, v4X.Y, v4Y.X, v4Y.Y, "", d11, 1, nDanB, a, frmMain.GetIkeihoukou, iTxt, 0, 2, 0, 0, 0, 0, 0)
                        End If
                    ElseIf Men(pid).L12 > 0.0001 Then
                        ' This segment covers the element and everything after it, up to the far
                        ' end, in one record with flag 0. No gap segment follows it.
                        p1xy.X = frmMain.GetKaku(i, 1, 1)
                        p1xy.Y = KihonPF1.Y
                        ' Angles below 89.99999 take KihonPF2.X as the far end, so 90 degrees with
                        ' floating-point noise still falls to KihonP2.X.
                        If frmMain.GetTxtθ < 89.99999 Then
                            p2xy.X = KihonPF2.X
                        Else
                            p2xy.X = KihonP2.X
                        End If
                        p2xy.Y = p1xy.Y
                        Call funCal_cvt(p1xy.X, p1xy.Y, xc, yc, m11, m12, S, dw, dh, v4X.X, v4X.Y)
                        Call funCal_cvt(p2xy.X, p2xy.Y, xc, yc, m11, m12, S, dw, dh, v4Y.X, v4Y.Y)
                        d11 = funMarume(GetSunpoValue(p1xy.X, p1xy.Y, p2xy.X, p2xy.Y), 0.001, 0) * 1000
                        DrawSunpo_PZK(v4X.X, v4X.Y, v4Y.X, v4Y.Y, "", d11, 0, nDanB, a, frmMain.GetIkeihoukou, iTxt, 0, 2, 0, 0, 0, 0, 0)
                    End If
                End If
            Next
        End If
        ' Raised by two, so the rows written later with nDanB start two above the first row.
        nDanB = nDanB + 2
        ' Rows along the KihonP4.X and KihonP1.X sides pass the orientation as iDir. Rows along a
        ' Y level pass 0.
        iTxt = 1
        ' In orientation 0 these side rows also get iDir 0, the same as the level rows. Only a
        ' nonzero orientation makes them differ.
        iDir = frmMain.GetIkeihoukou
        ' Ktype 2 dimensions the KihonP4.X side in three pieces: HMae, HAtu, and the rest down to
        ' KihonP2. Together they cover KihonP4 to KihonP2. Ktype 0 and 1 write nothing on this
        ' side here.
        If frmMain.GetKtype <= 2 Then
            ' Worked example with KihonP4.Y 3.0, HMae 0.5, HAtu 0.2 and KihonP2.Y 0: the pieces
            ' run 3.0 to 2.5, 2.5 to 2.3 and 2.3 to 0, with seventh arguments 0, 1 and 0. nDanR is
            ' set to 0 and left there, so all three share row 0.
            If frmMain.GetKtype = 2 Then
                nDanR = 0
                p1xy = KihonP4
                p2xy.X = KihonP4.X
                p2xy.Y = KihonP4.Y - Keisya.HMae
                Call funCal_cvt(p1xy.X, p1xy.Y, xc, yc, m11, m12, S, dw, dh, v4X.X, v4X.Y)
                Call funCal_cvt(p2xy.X, p2xy.Y, xc, yc, m11, m12, S, dw, dh, v4Y.X, v4Y.Y)
                d11 = funMarume(GetSunpoValue(p1xy.X, p1xy.Y, p2xy.X, p2xy.Y), 0.001, 0) * 1000
                ' Only the middle HAtu piece passes 1 as the seventh argument. Both outer pieces
                ' pass 0, the opposite of the KihonPF1.Y row, where the end pieces pass 1.
                DrawSunpo_PZK(v4X.X, v4X.Y, v4Y.X, v4Y.Y, "", d11, 0, nDanR, a, frmMain.GetIkeihoukou, iTxt, iDir, 2, 0, 0, 0, 0, 0)
                p1xy.X = KihonP4.X
                p1xy.Y = KihonP4.Y - Keisya.HMae
                p2xy.X = KihonP4.X
                p2xy.Y = KihonP4.Y - Keisya.HMae - Keisya.HAtu
                Call funCal_cvt(p1xy.X, p1xy.Y, xc, yc, m11, m12, S, dw, dh, v4X.X, v4X.Y)
                Call funCal_cvt(p2xy.X, p2xy.Y, xc, yc, m11, m12, S, dw, dh, v4Y.X, v4Y.Y)
                d11 = funMarume(GetSunpoValue(p1xy.X, p1xy.Y, p2xy.X, p2xy.Y), 0.001, 0) * 1000
                DrawSunpo_PZK(v4X.X, v4X.Y, v4Y.X, v4Y.Y, "", d11, 1, nDanR, a, frmMain.GetIkeihoukou, iTxt, iDir, 2, 0, 0, 0, 0, 0)
                p1xy.X = KihonP4.X
                p1xy.Y = KihonP4.Y - Keisya.HMae - Keisya.HAtu
                ' The last piece ends at KihonP2 itself, taking both its X and its Y, while its
                ' start stays on KihonP4.X.
                p2xy = KihonP2
                Call funCal_cvt(p1xy.X, p1xy.Y, xc, yc, m11, m12, S, dw, dh, v4X.X, v4X.Y)
                Call funCal_cvt(p2xy.X, p2xy.Y, xc, yc, m11, m12, S, dw, dh, v4Y.X, v4Y.Y)
                d11 = funMarume(GetSunpoValue(p1xy.X, p1xy.Y, p2xy.X, p2xy.Y), 0.001, 0) * 1000
                DrawSunpo_PZK(v4X.X, v4X.Y, v4Y.X, v4Y.Y, "", d11, 0, nDanR, a, frmMain.GetIkeihoukou, iTxt, iDir, 2, 0, 0, 0, 0, 0)
            End If
        ElseIf frmMain.GetFuType(0) >= 0 Or frmMain.GetFuType(1) >= 0 Then
            nDanR = 0
            ' There are up to three pieces, in order: KihonP2 to KihonPF2 when GetFuType(1) is 0
            ' or more, KihonP4 to KihonP2 always, and KihonPF4 to KihonP4 when GetFuType(0) is 0
            ' or more. All share row 0.
            If frmMain.GetFuType(1) >= 0 Then
                p1xy = KihonP2
                p2xy = KihonPF2
                Call funCal_cvt(p1xy.X, p1xy.Y, xc, yc, m11, m12, S, dw, dh, v4X.X, v4X.Y)
                Call funCal_cvt(p2xy.X, p2xy.Y, xc, yc, m11, m12, S, dw, dh, v4Y.X, v4Y.Y)
                d11 = funMarume(GetSunpoValue(p1xy.X, p1xy.Y, p2xy.X, p2xy.Y), 0.001, 0) * 1000
                ' The KihonP2 to KihonPF2 piece comes first in the file, even though the
                ' always-present KihonP4 to KihonP2 piece is the middle of the side.
                DrawSunpo_PZK(v4X.X, v4X.Y, v4Y.X, v4Y.Y, "", d11, 0, nDanR, a, frmMain.GetIkeihoukou, iTxt, iDir, 2, 0, 0, 0, 0, 0)
            End If
            p1xy = KihonP4
            p2xy = KihonP2
            Call funCal_cvt(p1xy.X, p1xy.Y, xc, yc, m11, m12, S, dw, dh, v4X.X, v4X.Y)
            Call funCal_cvt(p2xy.X, p2xy.Y, xc, yc, m11, m12, S, dw, dh, v4Y.X, v4Y.Y)
            d11 = funMarume(GetSunpoValue(p1xy.X, p1xy.Y, p2xy.X, p2xy.Y), 0.001, 0) * 1000
            DrawSunpo_PZK(v4X.X, v4X.Y, v4Y.X, v4Y.Y, "", d11, 0, nDanR, a, frmMain.GetIkeihoukou, iTxt, iDir, 2, 0, 0, 0, 0, 0)
            If frmMain.GetFuType(0) >= 0 Then
                p1xy = KihonPF4
                p2xy = KihonP4
                Call funCal_cvt(p1xy.X, p1xy.Y, xc, yc, m11, m12, S, dw, dh, v4X.X, v4X.Y)
                Call funCal_cvt(p2xy.X, p2xy.Y, xc, yc, m11, m12, S, dw, dh, v4Y.X, v4Y.Y)
                d11 = funMarume(GetSunpoValue(p1xy.X, p1xy.Y, p2xy.X, p2xy.Y), 0.001, 0) * 1000
                DrawSunpo_PZK(v4X.X, v4X.Y, v4Y.X, v4Y.Y, "", d11, 0, nDanR, a, frmMain.GetIkeihoukou, iTxt, iDir, 2, 0, 0, 0, 0, 0)
            End If
            ' After this the side total, written only for Ktype above 2, lands on row 1. If this
            ' block was skipped, the total lands on row 0.
            nDanR = nDanR + 1
        End If
        ' On the KihonPF3.Y row iTxt is 1. As on the KihonPF1.Y row, the calls pass a literal 0 in
        ' the iDir position.
        iTxt = 1
        iDir = 0
        ' The row along KihonPF3.Y is written for every Ktype except 0 and 2. Ktype 1 and 4 read
        ' GetKaku with third index 2; all others use index 1.
        If Not (frmMain.GetKtype = 0 Or frmMain.GetKtype = 2) Then
            ' p1xy starts at KihonPF3. Inside this block its Y is only ever kept or set to
            ' KihonPF3.Y, so every segment on this row lies on the KihonPF3.Y line.
            p1xy = KihonPF3
            If Not (frmMain.GetKtype = 1 Or frmMain.GetKtype = 4) Then
                ' The index choice, worked through: Ktype 3 reads GetKaku(0, 1, 1) and Ktype 1 or
                ' 4 reads GetKaku(0, 1, 2). The same choice is repeated at each GetKaku read on
                ' this row.
                p2xy.X = frmMain.GetKaku(0, 1, 1)
            Else
                p2xy.X = frmMain.GetKaku(0, 1, 2)
            End If
            p2xy.Y = KihonPF3.Y
            Call funCal_cvt(p1xy.X, p1xy.Y, xc, yc, m11, m12, S, dw, dh, v4X.X, v4X.Y)
            Call funCal_cvt(p2xy.X, p2xy.Y, xc, yc, m11, m12, S, dw, dh, v4Y.X, v4Y.Y)
            d11 = funMarume(GetSunpoValue(p1xy.X, p1xy.Y, p2xy.X, p2xy.Y), 0.001, 0) * 1000
            ' The opening segment of this row carries flag 1 and row nDanT, which is still 0 here.
            DrawSunpo_PZK(v4X.X, v4X.Y, v4Y.X, v4Y.Y, "", d11, 1, nDanT, a, frmMain.GetIkeihoukou, iTxt, 0, 2, 0, 0, 0, 0, 0)
            For i = 0 To frmMain.GetRNum1 - 1
                ' Panels are looked up in the last row, GetRNumA - 1, while the KihonPF1.Y row
                ' looked in row 0.
                pid = SearchMenNfromJI(frmMain.GetRNumA - 1, i, 0, 0)
                If pid >= 0 Then
                    ' This is the same equal test as on the KihonPF1.Y row, but the segment length
                    ' here is L34 and the panel comes from the last row.
                    If Math.Abs(Men(pid).L12 - Men(pid).L34) < 0.0001 Then
                        If Not (frmMain.GetKtype = 1 Or frmMain.GetKtype = 4) Then
                            p1xy.X = frmMain.GetKaku(i, 1, 1)
                            ' Assigning p1xy.Y to itself leaves it at KihonPF3.Y, the value it
                            ' took when p1xy was set to KihonPF3 before the loop.
                            p1xy.Y = p1xy.Y
                            ' The end is the element start plus L34, taken from the panel rather
                            ' than from GetKaku.
                            p2xy.X = frmMain.GetKaku(i, 1, 1) + Men(pid).L34
                            p2xy.Y = KihonPF3.Y
                        Else
                            p1xy.X = frmMain.GetKaku(i, 1, 2)
                            p1xy.Y = p1xy.Y
                            p2xy.X = frmMain.GetKaku(i, 1, 2) + Men(pid).L34
                            p2xy.Y = KihonPF3.Y
                        End If
                        Call funCal_cvt(p1xy.X, p1xy.Y, xc, yc, m11, m12, S, dw, dh, v4X.X, v4X.Y)
                        Call funCal_cvt(p2xy.X, p2xy.Y, xc, yc, m11, m12, S, dw, dh, v4Y.X, v4Y.Y)
                        d11 = funMarume(GetSunpoValue(p1xy.X, p1xy.Y, p2xy.X, p2xy.Y), 0.001, 0) * 1000
                        DrawSunpo_PZK(v4X.X, v4X.Y, v4Y.X, v4Y.Y, "", d11, 0, nDanT, a, frmMain.GetIkeihoukou, iTxt, 0, 2, 0, 0, 0, 0, 0)
                        ' A gap is written only when another element follows, so no gap follows
                        ' the last element on this row either.
                        If i < frmMain.GetRNum1 - 1 Then
                            If Not (frmMain.GetKtype = 1 Or frmMain.GetKtype = 4) Then
                                p1xy.X = frmMain.GetKaku(i, 0, 1)
                                p1xy.Y = p1xy.Y
                                p2xy.X = frmMain.GetKaku(i + 1, 1, 1)
                                p2xy.Y = KihonPF3.Y
                            Else
                                p1xy.X = frmMain.GetKaku(i, 0, 2)
                                p1xy.Y = p1xy.Y
                                p2xy.X = frmMain.GetKaku(i + 1, 1, 2)
                                p2xy.Y = KihonPF3.Y
                            End If
                            Call funCal_cvt(p1xy.X, p1xy.Y, xc, yc, m11, m12, S, dw, dh, v4X.X, v4X.Y)
                            Call funCal_cvt(p2xy.X, p2xy.Y, xc, yc, m11, m12, S, dw, dh, v4Y.X, v4Y.Y)
                            d11 = funMarume(GetSunpoValue(p1xy.X, p1xy.Y, p2xy.X, p2xy.Y), 0.001, 0) * 1000
                            DrawSunpo_PZK(v4X.X, v4X.Y, v4Y.X, v4Y.Y, "", d11, 1, nDanT, a, frmMain.GetIkeihoukou, iTxt, 0, 2, 0, 0, 0, 0, 0)
                        End If
                    ElseIf Men(pid).L34 > 0.0001 Then
                        If Not (frmMain.GetKtype = 1 Or frmMain.GetKtype = 4) Then
                            p1xy.X = frmMain.GetKaku(i, 1, 1)
                        Else
                            p1xy.X = frmMain.GetKaku(i, 1, 2)
                        End If
                        p1xy.Y = KihonPF3.Y
                        ' The angle test picks ends opposite to those on the KihonPF1.Y row. Below
                        ' 89.99999 this row ends at KihonP4.X, otherwise at KihonPF4.X. The
                        ' KihonPF1.Y row takes KihonPF2.X below that angle and KihonP2.X
                        ' otherwise.
                        If frmMain.GetTxtθ < 89.99999 Then
                            p2xy.X = KihonP4.X
                        Else
                            p2xy.X = KihonPF4.X
                        End If
                        p2xy.Y = KihonPF3.Y
                        Call funCal_cvt(p1xy.X, p1xy.Y, xc, yc, m11, m12, S, dw, dh, v4X.X, v4X.Y)
                        Call funCal_cvt(p2xy.X, p2xy.Y, xc, yc, m11, m12, S, dw, dh, v4Y.X, v4Y.Y)
                        d11 = funMarume(GetSunpoValue(p1xy.X, p1xy.Y, p2xy.X, p2xy.Y), 0.001, 0) * 1000
                        DrawSunpo_PZK(v4X.X, v4X.Y, v4Y.X, v4Y.Y, "", d11, 0, nDanT, a, frmMain.GetIkeihoukou, iTxt, 0, 2, 0, 0, 0, 0, 0)
                    End If
                End If
            Next
            ' Only Ktype 1 closes this row, with a segment from the last element to KihonP4.X.
            If frmMain.GetKtype = 1 Then
                ' Ktype 1 reads index 2 here, matching its element segments. Ktype 3, 4 and above
                ' get no closing segment on this row.
                p1xy.X = frmMain.GetKaku(frmMain.GetRNum1 - 1, 0, 2)
                p1xy.Y = KihonPF3.Y
                p2xy.X = KihonP4.X
                p2xy.Y = p1xy.Y
                Call funCal_cvt(p1xy.X, p1xy.Y, xc, yc, m11, m12, S, dw, dh, v4X.X, v4X.Y)
                Call funCal_cvt(p2xy.X, p2xy.Y, xc, yc, m11, m12, S, dw, dh, v4Y.X, v4Y.Y)
                d11 = funMarume(GetSunpoValue(p1xy.X, p1xy.Y, p2xy.X, p2xy.Y), 0.001, 0) * 1000
                DrawSunpo_PZK(v4X.X, v4X.Y, v4Y.X, v4Y.Y, "", d11, 1, nDanT, a, frmMain.GetIkeihoukou, iTxt, 0, 2, 0, 0, 0, 0, 0)
            End If
            ' nDanT rises to 1, so the later KihonPF3.Y rows start on row 1. Ktype 0 and 2 skip
            ' this block and leave it at 0.
            nDanT = nDanT + 1
        End If
        ' The row along KihonP1.X is written for every Ktype; here the third GetKaku index 0
        ' supplies Y values. It starts with the span from the first element to KihonP1, gives each
        ' row an element and a gap, and ends at KihonP3. GetRNumA must be at least 1, since the
        ' final segment reads entry GetRNumA - 1.
        iTxt = 0
        ' iDir takes the orientation again for this side, as on the KihonP4.X side. iTxt returns
        ' to 0.
        iDir = frmMain.GetIkeihoukou
        p1xy.X = KihonP1.X
        ' The third GetKaku index 0 gives Y values on this side. The opening segment runs from the
        ' first element's GetKaku(0, 1, 0) back to KihonP1, along KihonP1.X.
        p1xy.Y = frmMain.GetKaku(0, 1, 0)
        p2xy = KihonP1
        Call funCal_cvt(p1xy.X, p1xy.Y, xc, yc, m11, m12, S, dw, dh, v4X.X, v4X.Y)
        Call funCal_cvt(p2xy.X, p2xy.Y, xc, yc, m11, m12, S, dw, dh, v4Y.X, v4Y.Y)
        d11 = funMarume(GetSunpoValue(p1xy.X, p1xy.Y, p2xy.X, p2xy.Y), 0.001, 0) * 1000
        DrawSunpo_PZK(v4X.X, v4X.Y, v4Y.X, v4Y.Y, "", d11, 0, nDanL, a, frmMain.GetIkeihoukou, iTxt, iDir, 2, 0, 0, 0, 0, 0)
        ' Worked example with GetRNumA = 2, KihonP1.Y 0, elements at 1 to 3 and 4 to 6, and
        ' KihonP3.Y 7: the segments are 1 to 0, 3 to 1, 4 to 3, 6 to 4 and 7 to 6, each given from
        ' the larger Y to the smaller. Every segment on this side passes 0 as the seventh
        ' argument, gaps included.
        For i = 0 To frmMain.GetRNumA - 1
            p1xy.X = KihonP1.X
            p1xy.Y = frmMain.GetKaku(i, 0, 0)
            p2xy.X = KihonP1.X
            p2xy.Y = frmMain.GetKaku(i, 1, 0)
            Call funCal_cvt(p1xy.X, p1xy.Y, xc, yc, m11, m12, S, dw, dh, v4X.X, v4X.Y)
            Call funCal_cvt(p2xy.X, p2xy.Y, xc, yc, m11, m12, S, dw, dh, v4Y.X, v4Y.Y)
            d11 = funMarume(GetSunpoValue(p1xy.X, p1xy.Y, p2xy.X, p2xy.Y), 0.001, 0) * 1000
            ' Element segments on this side run from GetKaku(i, 0, 0) to GetKaku(i, 1, 0), the
            ' reverse of the index order used on the X rows.
            DrawSunpo_PZK(v4X.X, v4X.Y, v4Y.X, v4Y.Y, "", d11, 0, nDanL, a, frmMain.GetIkeihoukou, iTxt, iDir, 2, 0, 0, 0, 0, 0)
            If i < frmMain.GetRNumA - 1 Then
                p1xy.X = KihonP1.X
                p1xy.Y = frmMain.GetKaku(i + 1, 1, 0)
                p2xy.X = KihonP1.X
                p2xy.Y = frmMain.GetKaku(i, 0, 0)
                Call funCal_cvt(p1xy.X, p1xy.Y, xc, yc, m11, m12, S, dw, dh, v4X.X, v4X.Y)
                Call funCal_cvt(p2xy.X, p2xy.Y, xc, yc, m11, m12, S, dw, dh, v4Y.X, v4Y.Y)
                d11 = funMarume(GetSunpoValue(p1xy.X, p1xy.Y, p2xy.X, p2xy.Y), 0.001, 0) * 1000
                DrawSunpo_PZK(v4X.X, v4X.Y, v4Y.X, v4Y.Y, "", d11, 0, nDanL, a, frmMain.GetIkeihoukou, iTxt, iDir, 2, 0, 0, 0, 0, 0)
            End If
        Next
        ' The final segment starts at KihonP3 with its own Y, and ends on KihonP3.X at the last
        ' element's GetKaku(GetRNumA - 1, 0, 0), so both ends share KihonP3.X.
        p1xy = KihonP3
        p2xy.X = KihonP3.X
        p2xy.Y = frmMain.GetKaku(frmMain.GetRNumA - 1, 0, 0)
        Call funCal_cvt(p1xy.X, p1xy.Y, xc, yc, m11, m12, S, dw, dh, v4X.X, v4X.Y)
        Call funCal_cvt(p2xy.X, p2xy.Y, xc, yc, m11, m12, S, dw, dh, v4Y.X, v4Y.Y)
        d11 = funMarume(GetSunpoValue(p1xy.X, p1xy.Y, p2xy.X, p2xy.Y), 0.001, 0) * 1000
        DrawSunpo_PZK(v4X.X, v4X.Y, v4Y.X, v4Y.Y, "", d11, 0, nDanL, a, frmMain.GetIkeihoukou, iTxt, iDir, 2, 0, 0, 0, 0, 0)
        ' nDanL becomes 1 here. The optional KihonP1.X pieces below use row 1 and then raise the
        ' counter to 2.
        nDanL = nDanL + 1
        ' Ktype 3 and above with GetFuType(1) at 0 or more add a two-piece row split at KihonPF2.X
        ' or KihonP2.X. GetTxtθ chooses the split point, as in the element rows.
        If frmMain.GetKtype >= 3 And frmMain.GetFuType(1) >= 0 Then
            ' iTxt and iDir are set to 0, but the calls below pass literal zeros in those
            ' positions. The variables matter only to later code that reads them.
            iTxt = 0
            iDir = 0
            ' Worked example with KihonPF1.X 0, KihonPF2.X 9 and KihonP2.X 10. At an angle of 80
            ' the pieces run 0 to 9 on KihonPF1.Y, then 9 to 10 on KihonPF2.Y. At 90 they run 0 to
            ' 10, then 10 to 9. Both pieces sit on row nDanB, which is 2 at this point.
            p1xy = KihonPF1
            If frmMain.GetTxtθ < 89.99999 Then
                p2xy.X = KihonPF2.X
            Else
                p2xy.X = KihonP2.X
            End If
            p2xy.Y = p1xy.Y
            Call funCal_cvt(p1xy.X, p1xy.Y, xc, yc, m11, m12, S, dw, dh, v4X.X, v4X.Y)
            Call funCal_cvt(p2xy.X, p2xy.Y, xc, yc, m11, m12, S, dw, dh, v4Y.X, v4Y.Y)
            d11 = funMarume(GetSunpoValue(p1xy.X, p1xy.Y, p2xy.X, p2xy.Y), 0.001, 0) * 1000
            DrawSunpo_PZK(v4X.X, v4X.Y, v4Y.X, v4Y.Y, "", d11, 0, nDanB, a, frmMain.GetIkeihoukou, 0, 0, 2, 0, 0, 0, 0, 0)
            ' The second piece covers the stretch between KihonPF2.X and KihonP2.X that the first
            ' piece left out. Its ends swap with the angle, so it always starts where the first
            ' piece stopped.
            If frmMain.GetTxtθ < 89.99999 Then
                p1xy = KihonPF2
                p2xy.X = KihonP2.X
                p2xy.Y = p1xy.Y
            Else
                p1xy.X = KihonP2.X
                p1xy.Y = KihonPF2.Y
                p2xy = KihonPF2
            End If
            Call funCal_cvt(p1xy.X, p1xy.Y, xc, yc, m11, m12, S, dw, dh, v4X.X, v4X.Y)
            Call funCal_cvt(p2xy.X, p2xy.Y, xc, yc, m11, m12, S, dw, dh, v4Y.X, v4Y.Y)
            d11 = funMarume(GetSunpoValue(p1xy.X, p1xy.Y, p2xy.X, p2xy.Y), 0.001, 0) * 1000
            DrawSunpo_PZK(v4X.X, v4X.Y, v4Y.X, v4Y.Y, "", d11, 0, nDanB, a, frmMain.GetIkeihoukou, 0, 0, 2, 0, 0, 0, 0, 0)
            ' nDanB becomes 3, so the overall KihonPF1 row below is written on row 3 instead of 2.
            nDanB = nDanB + 1
        End If
        ' The same two-piece split on the KihonPF3.Y side, gated by GetFuType(0) and raising
        ' nDanT.
        If frmMain.GetKtype >= 3 And frmMain.GetFuType(0) >= 0 Then
            iTxt = 1
            iDir = 0
            ' Ktype 3 and above always write the KihonPF3.Y element row first, so nDanT is 1 here
            ' and becomes 2. Example with KihonP4.X 1 and KihonPF4.X 0: at 80 the first piece ends
            ' at X 1 and the second runs from X 1 to 0 on KihonPF4.Y. At 90 the first ends at X 0
            ' and the second runs from KihonPF4 to X 1.
            p1xy = KihonPF3
            If frmMain.GetTxtθ < 89.99999 Then
                p2xy.X = KihonP4.X
            Else
                p2xy.X = KihonPF4.X
            End If
            p2xy.Y = KihonPF3.Y
            Call funCal_cvt(p1xy.X, p1xy.Y, xc, yc, m11, m12, S, dw, dh, v4X.X, v4X.Y)
            Call funCal_cvt(p2xy.X, p2xy.Y, xc, yc, m11, m12, S, dw, dh, v4Y.X, v4Y.Y)
            d11 = funMarume(GetSunpoValue(p1xy.X, p1xy.Y, p2xy.X, p2xy.Y), 0.001, 0) * 1000
            DrawSunpo_PZK(v4X.X, v4X.Y, v4Y.X, v4Y.Y, "", d11, 0, nDanT, a, frmMain.GetIkeihoukou, iTxt, 0, 2, 0, 0, 0, 0, 0)
            ' The second piece again starts at the X where the first piece stopped, here on the
            ' KihonPF4.Y line.
            If frmMain.GetTxtθ < 89.99999 Then
                p1xy.X = KihonP4.X
                p1xy.Y = KihonPF4.Y
                p2xy = KihonPF4
            Else
                p1xy = KihonPF4
                p2xy.X = KihonP4.X
                p2xy.Y = KihonPF4.Y
            End If
            Call funCal_cvt(p1xy.X, p1xy.Y, xc, yc, m11, m12, S, dw, dh, v4X.X, v4X.Y)
            Call funCal_cvt(p2xy.X, p2xy.Y, xc, yc, m11, m12, S, dw, dh, v4Y.X, v4Y.Y)
            d11 = funMarume(GetSunpoValue(p1xy.X, p1xy.Y, p2xy.X, p2xy.Y), 0.001, 0) * 1000
            DrawSunpo_PZK(v4X.X, v4X.Y, v4Y.X, v4Y.Y, "", d11, 0, nDanT, a, frmMain.GetIkeihoukou, iTxt, 0, 2, 0, 0, 0, 0, 0)
            nDanT = nDanT + 1
        End If
        ' Pieces along the KihonP1.X side. KihonP1 to KihonPF1 needs GetFuType(1) at 0 or more;
        ' KihonP3 to KihonP1 is always written in this block; KihonPF3 to KihonP3 needs
        ' GetFuType(0) at 0 or more.
        If frmMain.GetFuType(1) >= 0 Or frmMain.GetFuType(0) >= 0 Then
            ' When this block runs nDanL is 1, so all its pieces share row 1 and the total after
            ' it uses row 2. When it is skipped, the total uses row 1.
            iTxt = 0
            iDir = frmMain.GetIkeihoukou
            If frmMain.GetFuType(1) >= 0 Then
                p1xy = KihonP1
                p2xy = KihonPF1
                Call funCal_cvt(p1xy.X, p1xy.Y, xc, yc, m11, m12, S, dw, dh, v4X.X, v4X.Y)
                Call funCal_cvt(p2xy.X, p2xy.Y, xc, yc, m11, m12, S, dw, dh, v4Y.X, v4Y.Y)
                d11 = funMarume(GetSunpoValue(p1xy.X, p1xy.Y, p2xy.X, p2xy.Y), 0.001, 0) * 1000
                DrawSunpo_PZK(v4X.X, v4X.Y, v4Y.X, v4Y.Y, "", d11, 0, nDanL, a, frmMain.GetIkeihoukou, iTxt, iDir, 2, 0, 0, 0, 0, 0)
            End If
            ' The middle piece, KihonP3 to KihonP1, is written whenever the block runs, even if
            ' only one of the two GetFuType values is 0 or more.
            p1xy = KihonP3
            p2xy = KihonP1
            Call funCal_cvt(p1xy.X, p1xy.Y, xc, yc, m11, m12, S, dw, dh, v4X.X, v4X.Y)
            Call funCal_cvt(p2xy.X, p2xy.Y, xc, yc, m11, m12, S, dw, dh, v4Y.X, v4Y.Y)
            d11 = funMarume(GetSunpoValue(p1xy.X, p1xy.Y, p2xy.X, p2xy.Y), 0.001, 0) * 1000
            DrawSunpo_PZK(v4X.X, v4X.Y, v4Y.X, v4Y.Y, "", d11, 0, nDanL, a, frmMain.GetIkeihoukou, iTxt, iDir, 2, 0, 0, 0, 0, 0)
            If frmMain.GetFuType(0) >= 0 Then
                p1xy = KihonPF3
                p2xy = KihonP3
                Call funCal_cvt(p1xy.X, p1xy.Y, xc, yc, m11, m12, S, dw, dh, v4X.X, v4X.Y)
                Call funCal_cvt(p2xy.X, p2xy.Y, xc, yc, m11, m12, S, dw, dh, v4Y.X, v4Y.Y)
                d11 = funMarume(GetSunpoValue(p1xy.X, p1xy.Y, p2xy.X, p2xy.Y), 0.001, 0) * 1000
                DrawSunpo_PZK(v4X.X, v4X.Y, v4Y.X, v4Y.Y, "", d11, 0, nDanL, a, frmMain.GetIkeihoukou, iTxt, iDir, 2, 0, 0, 0, 0, 0)
            End If
            nDanL = nDanL + 1
        End If
        ' Overall rows, one per side, come last so each gets its side's highest counter value. The
        ' KihonPF1 row spans KihonPF1 to KihonPF2, except that Ktype 3 and above below 89.99999
        ' ends it at KihonP2.X.
        iTxt = 0
        iDir = 0
        ' How the end is chosen: Ktype 2 spans KihonPF1 to KihonPF2. Ktype 3 at 80 spans KihonPF1
        ' to (KihonP2.X, KihonPF1.Y). Ktype 3 at 90 goes back to KihonPF2.
        If frmMain.GetKtype <= 2 Then
            p1xy = KihonPF1
            p2xy = KihonPF2
        ElseIf frmMain.GetTxtθ < 89.99999 Then
            p1xy = KihonPF1
            p2xy.X = KihonP2.X
            p2xy.Y = p1xy.Y
        Else
            p1xy = KihonPF1
            p2xy = KihonPF2
        End If
        Call funCal_cvt(p1xy.X, p1xy.Y, xc, yc, m11, m12, S, dw, dh, v4X.X, v4X.Y)
        Call funCal_cvt(p2xy.X, p2xy.Y, xc, yc, m11, m12, S, dw, dh, v4Y.X, v4Y.Y)
        d11 = funMarume(GetSunpoValue(p1xy.X, p1xy.Y, p2xy.X, p2xy.Y), 0.001, 0) * 1000
        ' The overall row takes the final nDanB: 2 when the split row was skipped, 3 when it was
        ' written.
        DrawSunpo_PZK(v4X.X, v4X.Y, v4Y.X, v4Y.Y, "", d11, 0, nDanB, a, frmMain.GetIkeihoukou, 0, 0, 2, 0, 0, 0, 0, 0)
        iTxt = 0
        iDir = frmMain.GetIkeihoukou
        ' The side total runs from KihonPF3 to KihonPF1 along the KihonP1.X side and takes the
        ' final nDanL, 1 or 2.
        p1xy = KihonPF3
        p2xy = KihonPF1
        Call funCal_cvt(p1xy.X, p1xy.Y, xc, yc, m11, m12, S, dw, dh, v4X.X, v4X.Y)
        Call funCal_cvt(p2xy.X, p2xy.Y, xc, yc, m11, m12, S, dw, dh, v4Y.X, v4Y.Y)
        d11 = funMarume(GetSunpoValue(p1xy.X, p1xy.Y, p2xy.X, p2xy.Y), 0.001, 0) * 1000
        DrawSunpo_PZK(v4X.X, v4X.Y, v4Y.X, v4Y.Y, "", d11, 0, nDanL, a, frmMain.GetIkeihoukou, iTxt, iDir, 2, 0, 0, 0, 0, 0)
        ' The KihonPF4 to KihonPF2 and KihonPF3 to KihonPF4 totals are written only for Ktype
        ' above 2.
        If frmMain.GetKtype > 2 Then
            iTxt = 1
            iDir = frmMain.GetIkeihoukou
            p1xy = KihonPF4
            p2xy = KihonPF2
            Call funCal_cvt(p1xy.X, p1xy.Y, xc, yc, m11, m12, S, dw, dh, v4X.X, v4X.Y)
            Call funCal_cvt(p2xy.X, p2xy.Y, xc, yc, m11, m12, S, dw, dh, v4Y.X, v4Y.Y)
            d11 = funMarume(GetSunpoValue(p1xy.X, p1xy.Y, p2xy.X, p2xy.Y), 0.001, 0) * 1000
            DrawSunpo_PZK(v4X.X, v4X.Y, v4Y.X, v4Y.Y, "", d11, 0, nDanR, a, frmMain.GetIkeihoukou, iTxt, iDir, 2, 0, 0, 0, 0, 0)
        End If
        If frmMain.GetKtype > 2 Then
            iTxt = 1
            iDir = 0
            ' The total ends where the split row's second piece ends: at KihonPF4 below 89.99999,
            ' and at (KihonP4.X, KihonPF4.Y) otherwise.
            If frmMain.GetTxtθ < 89.99999 Then
                p1xy = KihonPF3
                p2xy = KihonPF4
            Else
                p1xy = KihonPF3
                p2xy.X = KihonP4.X
                p2xy.Y = KihonPF4.Y
            End If
            Call funCal_cvt(p1xy.X, p1xy.Y, xc, yc, m11, m12, S, dw, dh, v4X.X, v4X.Y)
            Call funCal_cvt(p2xy.X, p2xy.Y, xc, yc, m11, m12, S, dw, dh, v4Y.X, v4Y.Y)
            d11 = funMarume(GetSunpoValue(p1xy.X, p1xy.Y, p2xy.X, p2xy.Y), 0.001, 0) * 1000
            ' nDanT is 1 or 2 here, depending on whether the split row above was written. Ktype up
            ' to 2 never reaches this row.
            DrawSunpo_PZK(v4X.X, v4X.Y, v4Y.X, v4Y.Y, "", d11, 0, nDanT, a, frmMain.GetIkeihoukou, iTxt, 0, 2, 0, 0, 0, 0, 0)
        End If

        ' angl is set to 70 before each K record and written twice in it. It also scales the
        ' SokuIkei label offset.
        Dim angl As Double

        ' Thickness arrows. KList and adone are only handed to FormatFY for the label text. i is
        ' reused here as a panel index; a negative result from SearchMenNfromJI skips both arrows.
        KList = ","
        adone = 1
        ' The Hanti arrows use the panel found at (0, 0, 0, 0). They read its P(0), P(1) and P(2),
        ' so that panel needs at least three points.
        i = SearchMenNfromJI(0, 0, 0, 0)
        If i >= 0 Then
            p1xy.X = Men(i).P(0).X
            ' The horizontal arrow sits at mid height between P(0) and P(2) and runs Atu.Hanti
            ' along X from P(0).X. On the sheet its length becomes Atu.Hanti times S.
            p1xy.Y = (Men(i).P(0).Y + Men(i).P(2).Y) / 2
            p2xy.X = Men(i).P(0).X + Atu.Hanti
            p2xy.Y = (Men(i).P(0).Y + Men(i).P(2).Y) / 2
            Call funCal_cvt(p1xy.X, p1xy.Y, xc, yc, m11, m12, S, dw, dh, v4X.X, v4X.Y)
            Call funCal_cvt(p2xy.X, p2xy.Y, xc, yc, m11, m12, S, dw, dh, v4Y.X, v4Y.Y)
            ' iTxt here is whatever the dimension rows left: 1 for Ktype above 2, from the last
            ' total, and 0 otherwise.
            If frmMain.GetIkeihoukou = 0 Then
                ' DrawYa_PZK gets the points in the same Y-before-X order as the L records in
                ' orientation 0.
                DrawYa_PZK(v4X.Y, v4X.X, v4Y.Y, v4Y.X, " ", -9999999, 0, a, iTxt, 0, 3)
            Else
                DrawYa_PZK(v4X.X, v4X.Y, v4Y.X, v4Y.Y, " ", -9999999, 0, a, iTxt, 0, 3)
            End If

            'arrow symbol
            If frmMain.GetIkeihoukou = 0 Then
                ' Getθ receives the converted ends in the same order as DrawYa_PZK, so the label
                ' angle follows the arrow as it is drawn.
                cs = Getθ(v4X.Y, v4X.X, v4Y.Y, v4Y.X)
            Else
                cs = Getθ(v4X.X, v4X.Y, v4Y.X, v4Y.Y)
            End If
            ' Angles strictly between 89 and 91 get 180 added, so 90 becomes 270. The angle is
            ' written negated with four digits: 270 gives "-0270", and 0 gives "0000".
            If cs >= 1 AndAlso (cs > 89 And cs < 91) Then
                cs += 180
            End If

            ' In orientation 0 the label is anchored at the arrow's far end, Atu.Hanti along X
            ' from its start. In orientation 1 it stays at the start.
            If frmMain.GetIkeihoukou = 0 Then
                p1xy.X = p1xy.X + Atu.Hanti
            Else
                p1xy.X = p1xy.X
            End If
            p1xy.Y = p1xy.Y

            ' The anchor is converted separately from the arrow ends. Its plan point is the arrow
            ' start, moved along X by Atu.Hanti in orientation 0 only.
            Call funCal_cvt(p1xy.X, p1xy.Y, xc, yc, m11, m12, S, dw, dh, pt_v4.X, pt_v4.Y)
            '※　(外壁の厚さの長さ)
            UList = FormatFY(Atu.Hanti * 1000, 0, 0, 0, 0, 0, 0, adone, KList)
            Dim n1 As Integer = LenB(UList)

            Dim t1 As String

            ' The same 70 fills both fields before the angle in every K record this function
            ' writes.
            angl = 70

            ' The record reads "K x y 70 70 angle 3", with angl written twice before the angle.
            ' The label text follows on the next line as its own record, so the two PrintLine
            ' calls must stay adjacent.
            t1 = defNameG + Format(angl, "0") + defNameG + Format(angl, "0") + defNameG + Format(-cs, "0000") + " 3"
            If frmMain.GetIkeihoukou = 0 Then
                ' Worked example in orientation 0: anchor (250.2, 410.7) and cs 270 give "K 411
                ' 250 70 70 -0270 3". The FormatFY text follows on the next line.
                PrintLine(a, "K " + Format(pt_v4.Y, "0") + defNameG + Format(pt_v4.X, "0") + t1)
            Else
                PrintLine(a, "K " + Format(pt_v4.X, "0") + defNameG + Format(pt_v4.Y, "0") + t1)
            End If
            PrintLine(a, UList)

            ' The vertical arrow sits at mid width between P(0) and P(1) and rises Atu.Hanti from
            ' P(0).Y. It reuses UList from the first arrow, so both carry the same Hanti label.
            p1xy.X = (Men(i).P(0).X + Men(i).P(1).X) / 2
            ' This arrow uses the same panel and the same Hanti length as the first, now along Y
            ' instead of X.
            p1xy.Y = Men(i).P(0).Y
            p2xy.X = (Men(i).P(0).X + Men(i).P(1).X) / 2
            p2xy.Y = Men(i).P(0).Y + Atu.Hanti

            Call funCal_cvt(p1xy.X, p1xy.Y, xc, yc, m11, m12, S, dw, dh, v4X.X, v4X.Y)
            Call funCal_cvt(p2xy.X, p2xy.Y, xc, yc, m11, m12, S, dw, dh, v4Y.X, v4Y.Y)

            If frmMain.GetIkeihoukou = 0 Then
                ' The second arrow repeats the first arrow's steps in the same order: DrawYa_PZK,
                ' then Getθ, then the K record and the label line.
                DrawYa_PZK(v4X.Y, v4X.X, v4Y.Y, v4Y.X, " ", -9999999, 0, a, iTxt, 0, 3)
            Else
                DrawYa_PZK(v4X.X, v4X.Y, v4Y.X, v4Y.Y, " ", -9999999, 0, a, iTxt, 0, 3)
            End If

            'arrow symbol
            If frmMain.GetIkeihoukou = 0 Then
                cs = Getθ(v4X.Y, v4X.X, v4Y.Y, v4Y.X)
            Else
                cs = Getθ(v4X.X, v4X.Y, v4Y.X, v4Y.Y)
            End If
            ' As with the first arrow, an angle of 90 is written as -0270 and an angle of 0 as
            ' 0000.
            If cs >= 1 AndAlso (cs > 89 And cs < 91) Then
                cs += 180
            End If
            '-----------
            p1xy.X = p1xy.X
            p1xy.Y = p1xy.Y

            ' This label is anchored at the arrow start in both orientations.
            Call funCal_cvt(p1xy.X, p1xy.Y, xc, yc, m11, m12, S, dw, dh, pt_v4.X, pt_v4.Y)
            ' t1 is rebuilt because cs may differ from the first arrow's; angl is still 70.
            t1 = defNameG + Format(angl, "0") + defNameG + Format(angl, "0") + defNameG + Format(-cs, "0000") + " 3"

            If frmMain.GetIkeihoukou = 0 Then
                PrintLine(a, "K " + Format(pt_v4.Y, "0") + defNameG + Format(pt_v4.X, "0") + t1)
            Else
                PrintLine(a, "K " + Format(pt_v4.X, "0") + defNameG + Format(pt_v4.Y, "0") + t1)
            End If

            ' The second label repeats the first arrow's UList text unchanged.
            PrintLine(a, UList)
        End If
        ' KType 3 and 4 add an arrow labelled Atu.SokuIkei. The search takes the first Type 1
        ' panel with nonzero Zo: in row RNumA - 1 when Ikei.θ is 90 or less, or in row 0 above 90.
        If KType = 3 Or KType = 4 Then
            Dim m1 As Double
            ' t1, and n1 further down, are new locals of this block. The t1 and n1 of the Hanti
            ' block went out of scope with that If.
            Dim t1 As String
            ' The search stops at the first matching panel in index order, so when several panels
            ' qualify the lowest index wins.
            For i = 0 To MenN - 1
                If Ikei.θ <= 90 Then
                    ' And evaluates all three parts every time. Each part is a plain field
                    ' comparison, so their order does not change which panel matches.
                    If Men(i).Type = 1 And Men(i).Zo <> 0 And Men(i).VNo = RNumA - 1 Then Exit For
                Else
                    If Men(i).Type = 1 And Men(i).Zo <> 0 And Men(i).VNo = 0 Then Exit For
                End If
            Next
            ' A For loop that runs to completion leaves i at MenN. So i at most MenN - 1 means a
            ' panel matched and Exit For was taken.
            If i <= MenN - 1 Then
                ' Zo picks which panel edge's midpoint starts the arrow and which vertex
                ' funCal_vrt receives with length Atu.SokuIkei. A Zo outside 1 to 7 draws no
                ' arrow.
                If Men(i).Zo = 1 Then
                    ' Zo picks an edge and one of its vertices: 1 uses P1-P3 with P3, 2 uses P0-P1
                    ' with P1, 3 uses P2-P3 with P2, 4 uses P1-P2 with P2, 5 uses P0-P2 with P2, 6
                    ' uses P3-P4 with P3, and 7 uses P1-P4 with P4. Values 6 and 7 read P(4), so
                    ' those panels need five points.
                    p1xy.X = (Men(i).P(1).X + Men(i).P(3).X) / 2
                    p1xy.Y = (Men(i).P(1).Y + Men(i).P(3).Y) / 2
                    ' funCal_vrt works on plan coordinates before any conversion. It receives the
                    ' chosen vertex, the edge midpoint and Atu.SokuIkei, and fills p2xy, the
                    ' arrow's far end, which is converted next.
                    Call funCal_vrt(Men(i).P(3).X, Men(i).P(3).Y, p1xy.X, p1xy.Y, Atu.SokuIkei, p2xy.X, p2xy.Y)
                    Call funCal_cvt(p1xy.X, p1xy.Y, xc, yc, m11, m12, S, dw, dh, v4X.X, v4X.Y)
                    Call funCal_cvt(p2xy.X, p2xy.Y, xc, yc, m11, m12, S, dw, dh, v4Y.X, v4Y.Y)
                    If frmMain.GetIkeihoukou = 0 Then
                        DrawYa_PZK(v4X.Y, v4X.X, v4Y.Y, v4Y.X, " ", -9999999, 0, a, iTxt, 0, 3)
                    Else
                        DrawYa_PZK(v4X.X, v4X.Y, v4Y.X, v4Y.Y, " ", -9999999, 0, a, iTxt, 0, 3)
                    End If
                ElseIf Men(i).Zo = 2 Then
                    ' Worked example for Zo 2: P(0) at (0, 0) and P(1) at (2, 0) put the arrow
                    ' start at (1, 0), with P(1) handed to funCal_vrt.
                    p1xy.X = (Men(i).P(0).X + Men(i).P(1).X) / 2
                    p1xy.Y = (Men(i).P(0).Y + Men(i).P(1).Y) / 2
                    Call funCal_vrt(Men(i).P(1).X, Men(i).P(1).Y, p1xy.X, p1xy.Y, Atu.SokuIkei, p2xy.X, p2xy.Y)
                    Call funCal_cvt(p1xy.X, p1xy.Y, xc, yc, m11, m12, S, dw, dh, v4X.X, v4X.Y)
                    Call funCal_cvt(p2xy.X, p2xy.Y, xc, yc, m11, m12, S, dw, dh, v4Y.X, v4Y.Y)
                    If frmMain.GetIkeihoukou = 0 Then
                        DrawYa_PZK(v4X.Y, v4X.X, v4Y.Y, v4Y.X, " ", -9999999, 0, a, iTxt, 0, 3)
                    Else
                        DrawYa_PZK(v4X.X, v4X.Y, v4Y.X, v4Y.Y, " ", -9999999, 0, a, iTxt, 0, 3)
                    End If
                ElseIf Men(i).Zo = 3 Then
                    p1xy.X = (Men(i).P(2).X + Men(i).P(3).X) / 2
                    p1xy.Y = (Men(i).P(2).Y + Men(i).P(3).Y) / 2
                    Call funCal_vrt(Men(i).P(2).X, Men(i).P(2).Y, p1xy.X, p1xy.Y, Atu.SokuIkei, p2xy.X, p2xy.Y)
                    Call funCal_cvt(p1xy.X, p1xy.Y, xc, yc, m11, m12, S, dw, dh, v4X.X, v4X.Y)
                    Call funCal_cvt(p2xy.X, p2xy.Y, xc, yc, m11, m12, S, dw, dh, v4Y.X, v4Y.Y)
                    If frmMain.GetIkeihoukou = 0 Then
                        DrawYa_PZK(v4X.Y, v4X.X, v4Y.Y, v4Y.X, " ", -9999999, 0, a, iTxt, 0, 3)
                    Else
                        DrawYa_PZK(v4X.X, v4X.Y, v4Y.X, v4Y.Y, " ", -9999999, 0, a, iTxt, 0, 3)
                    End If
                ElseIf Men(i).Zo = 4 Then
                    p1xy.X = (Men(i).P(1).X + Men(i).P(2).X) / 2
                    p1xy.Y = (Men(i).P(1).Y + Men(i).P(2).Y) / 2
                    Call funCal_vrt(Men(i).P(2).X, Men(i).P(2).Y, p1xy.X, p1xy.Y, Atu.SokuIkei, p2xy.X, p2xy.Y)
                    Call funCal_cvt(p1xy.X, p1xy.Y, xc, yc, m11, m12, S, dw, dh, v4X.X, v4X.Y)
                    Call funCal_cvt(p2xy.X, p2xy.Y, xc, yc, m11, m12, S, dw, dh, v4Y.X, v4Y.Y)
                    If frmMain.GetIkeihoukou = 0 Then
                        DrawYa_PZK(v4X.Y, v4X.X, v4Y.Y, v4Y.X, " ", -9999999, 0, a, iTxt, 0, 3)
                    Else
                        DrawYa_PZK(v4X.X, v4X.Y, v4Y.X, v4Y.Y, " ", -9999999, 0, a, iTxt, 0, 3)
                    End If
                ElseIf Men(i).Zo = 5 Then
                    p1xy.X = (Men(i).P(0).X + Men(i).P(2).X) / 2
                    p1xy.Y = (Men(i).P(0).Y + Men(i).P(2).Y) / 2
                    Call funCal_vrt(Men(i).P(2).X, Men(i).P(2).Y, p1xy.X, p1xy.Y, Atu.SokuIkei, p2xy.X, p2xy.Y)
                    Call funCal_cvt(p1xy.X, p1xy.Y, xc, yc, m11, m12, S, dw, dh, v4X.X, v4X.Y)
                    Call funCal_cvt(p2xy.X, p2xy.Y, xc, yc, m11, m12, S, dw, dh, v4Y.X, v4Y.Y)
                    If frmMain.GetIkeihoukou = 0 Then
                        DrawYa_PZK(v4X.Y, v4X.X, v4Y.Y, v4Y.X, " ", -9999999, 0, a, iTxt, 0, 3)
                    Else
                        DrawYa_PZK(v4X.X, v4X.Y, v4Y.X, v4Y.Y, " ", -9999999, 0, a, iTxt, 0, 3)
                    End If
                ElseIf Men(i).Zo = 6 Then
                    p1xy.X = (Men(i).P(3).X + Men(i).P(4).X) / 2
                    p1xy.Y = (Men(i).P(3).Y + Men(i).P(4).Y) / 2
                    Call funCal_vrt(Men(i).P(3).X, Men(i).P(3).Y, p1xy.X, p1xy.Y, Atu.SokuIkei, p2xy.X, p2xy.Y)
                    Call funCal_cvt(p1xy.X, p1xy.Y, xc, yc, m11, m12, S, dw, dh, v4X.X, v4X.Y)
                    Call funCal_cvt(p2xy.X, p2xy.Y, xc, yc, m11, m12, S, dw, dh, v4Y.X, v4Y.Y)
                    If frmMain.GetIkeihoukou = 0 Then
                        DrawYa_PZK(v4X.Y, v4X.X, v4Y.Y, v4Y.X, " ", -9999999, 0, a, iTxt, 0, 3)
                    Else
                        DrawYa_PZK(v4X.X, v4X.Y, v4Y.X, v4Y.Y, " ", -9999999, 0, a, iTxt, 0, 3)
                    End If
                ElseIf Men(i).Zo = 7 Then
                    p1xy.X = (Men(i).P(1).X + Men(i).P(4).X) / 2
                    p1xy.Y = (Men(i).P(1).Y + Men(i).P(4).Y) / 2
                    Call funCal_vrt(Men(i).P(4).X, Men(i).P(4).Y, p1xy.X, p1xy.Y, Atu.SokuIkei, p2xy.X, p2xy.Y)
                    Call funCal_cvt(p1xy.X, p1xy.Y, xc, yc, m11, m12, S, dw, dh, v4X.X, v4X.Y)
                    Call funCal_cvt(p2xy.X, p2xy.Y, xc, yc, m11, m12, S, dw, dh, v4Y.X, v4Y.Y)
                    If frmMain.GetIkeihoukou = 0 Then
                        DrawYa_PZK(v4X.Y, v4X.X, v4Y.Y, v4Y.X, " ", -9999999, 0, a, iTxt, 0, 3)
                    Else
                        DrawYa_PZK(v4X.X, v4X.Y, v4Y.X, v4Y.Y, " ", -9999999, 0, a, iTxt, 0, 3)
                    End If
                End If
            End If

            'arrow symbol
            If i <= MenN - 1 AndAlso Men(i).Zo >= 1 AndAlso Men(i).Zo <= 7 Then
            If frmMain.GetIkeihoukou = 0 Then
                ' This label block runs only when a panel matched and its Zo is 1 to 7, so cs and
                ' the label position come from the arrow just drawn.
                cs = Getθ(v4X.Y, v4X.X, v4Y.Y, v4Y.X)
            Else
                cs = Getθ(v4X.X, v4X.Y, v4Y.X, v4Y.Y)
            End If
            If cs >= 1 AndAlso (cs > 89 And cs < 91) Then
                cs += 180
            End If

            ' FormatFY gets Atu.SokuIkei times 1000, so 0.3 becomes 300. adone and KList are
            ' passed as the Hanti block left them.
            UList = FormatFY(Atu.SokuIkei * 1000, 0, 0, 0, 0, 0, 0, adone, KList)

            ' n1 is the LenB of the label text, so a longer label pushes the anchor further from
            ' the arrow.
            Dim n1 As Integer = LenB(UList)

            angl = 70
            ' The offset grows with the label length: a LenB of 6 gives m1 = 420, and funCal_hrz
            ' receives 105 (m1 / 4). Its sign is negative when Ikei.θ is 90 or less and positive
            ' otherwise.
            m1 = n1 * angl
            If Ikei.θ <= 90 Then
                ' funCal_hrz works on converted points. It takes the arrow start v4X, the
                ' converted midpoint of the arrow and the offset, and fills pt_v4. For v4X (100,
                ' 200) and v4Y (140, 200) the midpoint is (120, 200). No funCal_cvt call follows,
                ' so the K record uses pt_v4 as it is.
                Call funCal_hrz(v4X.X, v4X.Y, (v4Y.X + v4X.X) / 2, (v4Y.Y + v4X.Y) / 2, -m1 / 4, pt_v4.X, pt_v4.Y)
            Else
                Call funCal_hrz(v4X.X, v4X.Y, (v4Y.X + v4X.X) / 2, (v4Y.Y + v4X.Y) / 2, m1 / 4, pt_v4.X, pt_v4.Y)
            End If
            ' This uses the same K record layout as the Hanti labels, followed by the SokuIkei
            ' text on its own line.
            t1 = defNameG + Format(angl, "0") + defNameG + Format(angl, "0") + defNameG + Format(-cs, "0000") + " 3"
            If frmMain.GetIkeihoukou = 0 Then
                PrintLine(a, "K " + Format(pt_v4.Y, "0") + defNameG + Format(pt_v4.X, "0") + t1)
            Else
                PrintLine(a, "K " + Format(pt_v4.X, "0") + defNameG + Format(pt_v4.Y, "0") + t1)
            End If
            PrintLine(a, UList)
            End If
        End If

        ' Both files are closed here; the job list, opened first, is closed last.
        FileClose(a)
        ' Both files stay open for the whole drawing. FileClose(no) ends the job list once the
        ' drawing it names has been closed.
        FileClose(no)

        ' Every path that reaches here returns 0, and no other value is returned. Errors show up
        ' as exceptions, not as a return code.
        Return 0
    End Function


End Module
