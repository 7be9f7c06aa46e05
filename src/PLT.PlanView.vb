Option Strict Off
Option Explicit On
Partial Module PLT
    ''' <summary>
    ''' Writes every surface in Men to Test平面図.PLT as DL line records, after a fixed header. It then
    ''' runs DXF2000.EXE to turn that file into a DXF beside the data file. It reads KihonPF1–4,
    ''' KihonP1–4, Keisya, KType, Men and MenN, along with the orientation and type settings from
    ''' frmMain. The function blocks until the converter exits.
    ''' </summary>
    Function HeimenZu_N_PLT()
        ' FNO is the file number of Test平面図.PLT. It is taken from FreeFile just before the open,
        ' and every header line and DL record up to FileClose(FNO) goes through it, so no other
        ' file may be opened under this number while the drawing is being written.
        Dim FNO As Integer
        ' txt6 is set once, before the first loop, and is used only between the four coordinates
        ' of a DL record. The fixed part of each record, "DL0," and ",-1,-1,-1,", carries its own
        ' commas inside the literal text.
        Dim txt6 As String

        ' CtrY and CtrX hold the drawing centre taken from the KihonPF points. They are set once
        ' in the orientation branch and then passed by value, unchanged, into every funCal_cvt
        ' call for the rest of the export.
        Dim CtrY As Double
        Dim CtrX As Double
        ' The sheet width and height as integers. They are assigned only after the header is
        ' written. Of everything derived from them, only their halves reach the conversion,
        ' through sTenkanX and sTenkanY.
        Dim MAX_SIZE_X As Integer
        Dim MAX_SIZE_Y As Integer
        ' sTenkan is the scale argument of funCal_cvt. Its last assignment before the loops is 10,
        ' and nothing in the loops changes it, so every converted point in the file uses that same
        ' scale.
        Dim sTenkan As Double
        ' sTenkanY and sTenkanX are the offsets handed to funCal_cvt. The orientation branch fills
        ' them with half the sheet height and half the sheet width, in opposite order in its two
        ' arms.
        Dim sTenkanY As Double
        Dim sTenkanX As Double
        ' w_Angle is 180 or 90, depending on GetIkeihoukou(). It is read only once, to compute sTx
        ' and sTy through Radians. Changing it after that point has no effect on any record.
        Dim w_Angle As Double
        ' i indexes the surfaces in both loops. Each loop runs from 0 to MenN - 1, so Men must
        ' hold at least MenN surfaces. Each surface must also have as many P, YH and XH entries as
        ' its branch reads.
        Dim i As Integer

        ' r and t normally hold input points, and rr and rrr hold converted ones. In the split and
        ' west-road blocks, rrr is an input and t an output instead. rr and rrr are reused across
        ' segments, so each record prints only what the two calls just before it produced.
        Dim r As PointF_ = Nothing
        Dim rr As PointF_ = Nothing
        Dim rrr As PointF_ = Nothing
        Dim t As PointF_ = Nothing
        ' FNO1 has two unrelated roles. While drawing, it is the style number written as FNO1 + 1
        ' in each DL record. After the PLT is closed, it is reused as the file number of the
        ' converter's parameter file.
        Dim FNO1 As Integer


        ' FreeFile returns a file number that is not open at this moment. Taking it right before
        ' FileOpen keeps the PLT from colliding with any file already open elsewhere in the
        ' program.
        FNO = FreeFile()
        '平面
        FileOpen(FNO, BRINERIA_PATH & "\" & "Test平面図.PLT", OpenMode.Output)
        ' OpenMode.Output creates the file or truncates an existing one, so each export replaces
        ' Test平面図.PLT under BRINERIA_PATH. This title line comes before all commands.
        PrintLine(FNO, "平面図")
        ' The sheet size given in EM and SZ repeats MAX_SIZE_X = 841 and MAX_SIZE_Y = 594 set
        ' below. The half sizes that place the drawing come from those variables, so the header
        ' and the variables have to change together.
        PrintLine(FNO, "SC100,0,0")
        PrintLine(FNO, "EM0,0,841,594")
        PrintLine(FNO, "SZ841,594")
        ' The four LT lines and the three LY lines after them are written verbatim and have no
        ' computed fields. The header is therefore identical for every export, and nothing below
        ' refers back to these entries except through the style value.
        PrintLine(FNO, "LT1,1,1,1,DOT10 - 10")
        PrintLine(FNO, "LT2,2,2,2,HIDDEN20 - 20")
        PrintLine(FNO, "LT10,1,3,3,CENTER100 - 10")
        PrintLine(FNO, "LT10,1,4,4,PHANTOM100 - 10")
        ' Of these three entries, only the third has 1 in its second field. Their fourth fields 1,
        ' 2 and 3 include both values that FNO1 + 1 produces, 1 and 3.
        PrintLine(FNO, "LY7,0,25,1,ブロック線実線")
        PrintLine(FNO, "LY7,0,25,2,ブロック線点線")
        PrintLine(FNO, "LY7,1,25,3,ブロック線破線")

        MAX_SIZE_Y = 594
        MAX_SIZE_X = 841
        Dim PosY As Double = 0.1

        ' GetIkeihoukou() is read here and again for every segment. The centre, offsets and angle
        ' chosen here only match the axis swap in each record if it returns the same value
        ' throughout the export.
        If frmMain.GetIkeihoukou() = 0 Then
            'ＣＡＤ図　縦方向
            CtrX = (KihonPF1.X + Math.Max(KihonPF2.X, KihonPF4.X)) / 2 '中心X座標
            ' Together with the CtrX line just above, this makes the centre the midpoint between
            ' KihonPF1 and the larger X of KihonPF2 and KihonPF4, and between KihonPF1 and
            ' KihonPF3 in Y. For example, KihonPF1 = (0, 0), KihonPF2.X = 30, KihonPF4.X = 40 and
            ' KihonPF3.Y = 60 give CtrX = 20 and CtrY = 30.
            CtrY = (KihonPF1.Y + KihonPF3.Y) / 2 '中心Y座標
            ' / is floating-point division even on Integer operands, so the half sizes keep their
            ' fractions. Here they are 297 and 420.5; the other branch swaps them to 420.5 and
            ' 297.
            sTenkanX = (MAX_SIZE_Y / 2)
            sTenkanY = (MAX_SIZE_X / 2)
            ' The angle is the only other difference between the branches: 180 here and 90 in the
            ' other. Its cosine and sine reach funCal_cvt as sTx and sTy.
            w_Angle = 180
        Else
            'ＣＡＤ図　横方向
            CtrX = (KihonPF1.X + Math.Max(KihonPF2.X, KihonPF4.X)) / 2 '中心X座標
            ' Each branch computes the centre separately with the same two formulas. A change to
            ' how the centre is found has to be made in both places, or the two orientations will
            ' place the drawing differently.
            CtrY = (KihonPF1.Y + KihonPF3.Y) / 2 '中心Y座標
            sTenkanX = (MAX_SIZE_X / 2)
            sTenkanY = (MAX_SIZE_Y / 2)
            w_Angle = 90
        End If

        MAX_SIZE_Y = MAX_SIZE_Y - 1400
        MAX_SIZE_X = MAX_SIZE_X - 1400

        Dim sTx As Double
        Dim sTy As Double
        Dim map_yousi As Double
        Dim map_xousi As Double
        '充填率
        Dim yousiX As Integer = MAX_SIZE_X
        Dim yousiY As Integer = MAX_SIZE_Y
        Dim zuX As Double = Math.Max(KihonPF2.X, KihonPF4.X) * (1 + PosY)
        Dim zuY As Double = KihonPF3.Y * (1 + PosY)
        map_yousi = yousiX / zuY
        map_xousi = yousiY / zuX

        If map_yousi < map_xousi Then
            sTenkan = map_yousi
        Else
            sTenkan = map_xousi
        End If

        ' From here on sTenkan is not assigned again, so every funCal_cvt call below receives 10
        ' as its scale.
        sTenkan = 10

        '縮尺（３０）
        sTx = Math.Cos(Radians(w_Angle))
        ' Both terms are computed once, before any DL record is written. A different angle only
        ' takes effect if w_Angle changes before this point.
        sTy = Math.Sin(Radians(w_Angle))

        ' Coordinates are joined with this comma. Doubles are turned into text with the current
        ' culture, so the records assume a period as the decimal separator.
        txt6 = ","
        ' FNO1 is the style selector for every DL record until the DXF step, where it is reused as
        ' a file number. It stays 0 for the whole first loop, so every non-road edge is written
        ' with value 1.
        FNO1 = 0
        ' The first pass draws every surface except types 1 and 4. Roads (type 1) are drawn by the
        ' second pass, and type 4 by neither pass. With MenN = 0 neither loop runs, and the file
        ' holds only the header plus, when GetKtype() = 2, the two west road lines.
        For i = 0 To MenN - 1 '道路以外
            ' Or evaluates both comparisons, and the test is true for every Type except 1 and 4,
            ' including values no branch here was written for. A new surface type therefore lands
            ' in this pass unless it is excluded in this test.
            If Not (Men(i).Type = 1 Or Men(i).Type = 4) Then
                ' N = 3 is the closed triangle P(0)→P(1)→P(2)→P(0), written as three records. An N
                ' other than 3, 4 or 5 writes nothing in either pass.
                If Men(i).N = 3 Then
                    ' This is the first of three edges, P(0)→P(1). Only the X and Y of r and t are
                    ' handed to the conversion, each wrapped so that the points themselves are
                    ' never written to.
                    r = Men(i).P(0)
                    t = Men(i).P(1)
                    ' Arguments wrapped in their own parentheses are passed by value even to ByRef
                    ' parameters. funCal_cvt therefore cannot change r, t, the centre, the angle
                    ' terms, the scale or the offsets. The bare rr.X and rr.Y at the end are the
                    ' only arguments it can write back.
                    funCal_cvt((r.X), (r.Y), (CtrX), (CtrY), (sTx), (sTy), (sTenkan), (sTenkanX), (sTenkanY), rr.X, rr.Y)
                    ' The start point converts into rr and the end point into rrr. The record
                    ' below prints them in that order, so each DL line runs from r to t.
                    funCal_cvt((t.X), (t.Y), (CtrX), (CtrY), (sTx), (sTy), (sTenkan), (sTenkanX), (sTenkanY), rrr.X, rrr.Y)
                    If frmMain.GetIkeihoukou() = 0 Then
                        ' + binds tighter than &, so FNO1 + 1 is added as a number before being
                        ' joined. FNO1 = 0 writes "DL0,1,-1,-1,-1,…" and FNO1 = 2 writes
                        ' "DL0,3,-1,-1,-1,…". In this orientation each converted point is written
                        ' with X and Y traded, and the new second value negated. For example, rr =
                        ' (100, 50) is written as 50,-100.
                        PrintLine(FNO, "DL0," & FNO1 + 1 & ",-1,-1,-1," & rr.Y & txt6 & -rr.X & txt6 & rrr.Y & txt6 & -rrr.X)
                    Else
                        ' In the other orientation the axes keep their places and only Y is
                        ' negated, so rr = (100, 50) is written as 100,-50.
                        PrintLine(FNO, "DL0," & FNO1 + 1 & ",-1,-1,-1," & rr.X & txt6 & -rr.Y & txt6 & rrr.X & txt6 & -rrr.Y)
                    End If

                    ' This is the second edge, P(1)→P(2). Its start is the previous edge's end, so
                    ' P(1) is converted a second time instead of reusing an earlier result.
                    r = Men(i).P(1)
                    t = Men(i).P(2)
                    funCal_cvt((r.X), (r.Y), (CtrX), (CtrY), (sTx), (sTy), (sTenkan), (sTenkanX), (sTenkanY), rr.X, rr.Y)
                    funCal_cvt((t.X), (t.Y), (CtrX), (CtrY), (sTx), (sTy), (sTenkan), (sTenkanX), (sTenkanY), rrr.X, rrr.Y)
                    If frmMain.GetIkeihoukou() = 0 Then
                        PrintLine(FNO, "DL0," & FNO1 + 1 & ",-1,-1,-1," & rr.Y & txt6 & -rr.X & txt6 & rrr.Y & txt6 & -rrr.X)
                    Else
                        PrintLine(FNO, "DL0," & FNO1 + 1 & ",-1,-1,-1," & rr.X & txt6 & -rr.Y & txt6 & rrr.X & txt6 & -rrr.Y)
                    End If

                    ' The closing edge P(2)→P(0) returns to the first point. The triangle thus
                    ' becomes a closed outline made of three separate DL records, not a single
                    ' polyline.
                    r = Men(i).P(2)
                    t = Men(i).P(0)
                    funCal_cvt((r.X), (r.Y), (CtrX), (CtrY), (sTx), (sTy), (sTenkan), (sTenkanX), (sTenkanY), rr.X, rr.Y)
                    funCal_cvt((t.X), (t.Y), (CtrX), (CtrY), (sTx), (sTy), (sTenkan), (sTenkanX), (sTenkanY), rrr.X, rrr.Y)
                    If frmMain.GetIkeihoukou() = 0 Then
                        PrintLine(FNO, "DL0," & FNO1 + 1 & ",-1,-1,-1," & rr.Y & txt6 & -rr.X & txt6 & rrr.Y & txt6 & -rrr.X)
                    Else
                        PrintLine(FNO, "DL0," & FNO1 + 1 & ",-1,-1,-1," & rr.X & txt6 & -rr.Y & txt6 & rrr.X & txt6 & -rrr.Y)
                    End If

                ElseIf Men(i).N = 4 Then
                    ' N = 4 traces P(0)→P(1)→P(3)→P(2)→P(0), so the perimeter visits P(3) before
                    ' P(2). Joining them in index order 0-1-2-3 would draw two crossing lines
                    ' instead of the outline.
                    r = Men(i).P(0)
                    ' This is edge P(0)→P(1), the first of four. Each quad edge is its own record,
                    ' so a non-road quad always yields exactly four DL lines in this pass, all
                    ' with value 1.
                    t = Men(i).P(1)
                    funCal_cvt((r.X), (r.Y), (CtrX), (CtrY), (sTx), (sTy), (sTenkan), (sTenkanX), (sTenkanY), rr.X, rr.Y)
                    funCal_cvt((t.X), (t.Y), (CtrX), (CtrY), (sTx), (sTy), (sTenkan), (sTenkanX), (sTenkanY), rrr.X, rrr.Y)
                    If frmMain.GetIkeihoukou() = 0 Then
                        PrintLine(FNO, "DL0," & FNO1 + 1 & ",-1,-1,-1," & rr.Y & txt6 & -rr.X & txt6 & rrr.Y & txt6 & -rrr.X)
                    Else
                        PrintLine(FNO, "DL0," & FNO1 + 1 & ",-1,-1,-1," & rr.X & txt6 & -rr.Y & txt6 & rrr.X & txt6 & -rrr.Y)
                    End If

                    ' This is the second edge. The shared corner P(1) is converted again as its
                    ' start, so the two records meet at the same printed coordinates as long as
                    ' funCal_cvt returns the same result for the same input.
                    r = Men(i).P(1)
                    t = Men(i).P(3)
                    funCal_cvt((r.X), (r.Y), (CtrX), (CtrY), (sTx), (sTy), (sTenkan), (sTenkanX), (sTenkanY), rr.X, rr.Y)
                    funCal_cvt((t.X), (t.Y), (CtrX), (CtrY), (sTx), (sTy), (sTenkan), (sTenkanX), (sTenkanY), rrr.X, rrr.Y)
                    If frmMain.GetIkeihoukou() = 0 Then
                        PrintLine(FNO, "DL0," & FNO1 + 1 & ",-1,-1,-1," & rr.Y & txt6 & -rr.X & txt6 & rrr.Y & txt6 & -rrr.X)
                    Else
                        PrintLine(FNO, "DL0," & FNO1 + 1 & ",-1,-1,-1," & rr.X & txt6 & -rr.Y & txt6 & rrr.X & txt6 & -rrr.Y)
                    End If

                    ' Edge P(3)→P(2) is the only step where the index goes down. If the order of
                    ' corners stored in P ever changes, this pair is the one to revisit first.
                    r = Men(i).P(3)
                    t = Men(i).P(2)
                    funCal_cvt((r.X), (r.Y), (CtrX), (CtrY), (sTx), (sTy), (sTenkan), (sTenkanX), (sTenkanY), rr.X, rr.Y)
                    funCal_cvt((t.X), (t.Y), (CtrX), (CtrY), (sTx), (sTy), (sTenkan), (sTenkanX), (sTenkanY), rrr.X, rrr.Y)
                    If frmMain.GetIkeihoukou() = 0 Then
                        PrintLine(FNO, "DL0," & FNO1 + 1 & ",-1,-1,-1," & rr.Y & txt6 & -rr.X & txt6 & rrr.Y & txt6 & -rrr.X)
                    Else
                        PrintLine(FNO, "DL0," & FNO1 + 1 & ",-1,-1,-1," & rr.X & txt6 & -rr.Y & txt6 & rrr.X & txt6 & -rrr.Y)
                    End If

                    ' The closing edge P(2)→P(0) completes the loop of four. P(0) is converted
                    ' again here because rr from the first edge has been overwritten several times
                    ' since.
                    r = Men(i).P(2)
                    t = Men(i).P(0)
                    funCal_cvt((r.X), (r.Y), (CtrX), (CtrY), (sTx), (sTy), (sTenkan), (sTenkanX), (sTenkanY), rr.X, rr.Y)
                    funCal_cvt((t.X), (t.Y), (CtrX), (CtrY), (sTx), (sTy), (sTenkan), (sTenkanX), (sTenkanY), rrr.X, rrr.Y)
                    If frmMain.GetIkeihoukou() = 0 Then
                        PrintLine(FNO, "DL0," & FNO1 + 1 & ",-1,-1,-1," & rr.Y & txt6 & -rr.X & txt6 & rrr.Y & txt6 & -rrr.X)
                    Else
                        PrintLine(FNO, "DL0," & FNO1 + 1 & ",-1,-1,-1," & rr.X & txt6 & -rr.Y & txt6 & rrr.X & txt6 & -rrr.Y)
                    End If

                ElseIf Men(i).N = 5 Then
                    ' N = 5 traces P(0)→P(1)→P(4)→P(3)→P(2)→P(0), five edges.
                    r = Men(i).P(0)
                    ' This is edge P(0)→P(1), the first of five. A non-road pentagon yields
                    ' exactly five records in this pass, all with value 1.
                    t = Men(i).P(1)
                    funCal_cvt((r.X), (r.Y), (CtrX), (CtrY), (sTx), (sTy), (sTenkan), (sTenkanX), (sTenkanY), rr.X, rr.Y)
                    funCal_cvt((t.X), (t.Y), (CtrX), (CtrY), (sTx), (sTy), (sTenkan), (sTenkanX), (sTenkanY), rrr.X, rrr.Y)
                    If frmMain.GetIkeihoukou() = 0 Then
                        PrintLine(FNO, "DL0," & FNO1 + 1 & ",-1,-1,-1," & rr.Y & txt6 & -rr.X & txt6 & rrr.Y & txt6 & -rrr.X)
                    Else
                        PrintLine(FNO, "DL0," & FNO1 + 1 & ",-1,-1,-1," & rr.X & txt6 & -rr.Y & txt6 & rrr.X & txt6 & -rrr.Y)
                    End If

                    ' Edge P(1)→P(4). After P(1) the perimeter jumps to the highest index and then
                    ' walks back down through P(3) and P(2).
                    r = Men(i).P(1)
                    t = Men(i).P(4)
                    funCal_cvt((r.X), (r.Y), (CtrX), (CtrY), (sTx), (sTy), (sTenkan), (sTenkanX), (sTenkanY), rr.X, rr.Y)
                    funCal_cvt((t.X), (t.Y), (CtrX), (CtrY), (sTx), (sTy), (sTenkan), (sTenkanX), (sTenkanY), rrr.X, rrr.Y)
                    If frmMain.GetIkeihoukou() = 0 Then
                        PrintLine(FNO, "DL0," & FNO1 + 1 & ",-1,-1,-1," & rr.Y & txt6 & -rr.X & txt6 & rrr.Y & txt6 & -rrr.X)
                    Else
                        PrintLine(FNO, "DL0," & FNO1 + 1 & ",-1,-1,-1," & rr.X & txt6 & -rr.Y & txt6 & rrr.X & txt6 & -rrr.Y)
                    End If

                    ' Edge P(4)→P(3) is the first step of that descending run.
                    r = Men(i).P(4)
                    t = Men(i).P(3)
                    funCal_cvt((r.X), (r.Y), (CtrX), (CtrY), (sTx), (sTy), (sTenkan), (sTenkanX), (sTenkanY), rr.X, rr.Y)
                    funCal_cvt((t.X), (t.Y), (CtrX), (CtrY), (sTx), (sTy), (sTenkan), (sTenkanX), (sTenkanY), rrr.X, rrr.Y)
                    If frmMain.GetIkeihoukou() = 0 Then
                        PrintLine(FNO, "DL0," & FNO1 + 1 & ",-1,-1,-1," & rr.Y & txt6 & -rr.X & txt6 & rrr.Y & txt6 & -rrr.X)
                    Else
                        PrintLine(FNO, "DL0," & FNO1 + 1 & ",-1,-1,-1," & rr.X & txt6 & -rr.Y & txt6 & rrr.X & txt6 & -rrr.Y)
                    End If

                    ' Edge P(3)→P(2) ends at the point where the closing edge starts.
                    r = Men(i).P(3)
                    t = Men(i).P(2)
                    funCal_cvt((r.X), (r.Y), (CtrX), (CtrY), (sTx), (sTy), (sTenkan), (sTenkanX), (sTenkanY), rr.X, rr.Y)
                    funCal_cvt((t.X), (t.Y), (CtrX), (CtrY), (sTx), (sTy), (sTenkan), (sTenkanX), (sTenkanY), rrr.X, rrr.Y)
                    If frmMain.GetIkeihoukou() = 0 Then
                        PrintLine(FNO, "DL0," & FNO1 + 1 & ",-1,-1,-1," & rr.Y & txt6 & -rr.X & txt6 & rrr.Y & txt6 & -rrr.X)
                    Else
                        PrintLine(FNO, "DL0," & FNO1 + 1 & ",-1,-1,-1," & rr.X & txt6 & -rr.Y & txt6 & rrr.X & txt6 & -rrr.Y)
                    End If

                    ' This closing edge is P(2)→P(0). In all three shapes the outline starts
                    ' P(0)→P(1) and ends P(2)→P(0), and the points in between are visited from the
                    ' highest index downwards.
                    r = Men(i).P(2)
                    t = Men(i).P(0)
                    funCal_cvt((r.X), (r.Y), (CtrX), (CtrY), (sTx), (sTy), (sTenkan), (sTenkanX), (sTenkanY), rr.X, rr.Y)
                    funCal_cvt((t.X), (t.Y), (CtrX), (CtrY), (sTx), (sTy), (sTenkan), (sTenkanX), (sTenkanY), rrr.X, rrr.Y)
                    If frmMain.GetIkeihoukou() = 0 Then
                        PrintLine(FNO, "DL0," & FNO1 + 1 & ",-1,-1,-1," & rr.Y & txt6 & -rr.X & txt6 & rrr.Y & txt6 & -rrr.X)
                    Else
                        PrintLine(FNO, "DL0," & FNO1 + 1 & ",-1,-1,-1," & rr.X & txt6 & -rr.Y & txt6 & rrr.X & txt6 & -rrr.Y)
                    End If

                End If
            End If
        Next i

        ' The second pass draws only road surfaces, and it draws them from YH and XH rather than
        ' P. P serves only to choose the layout and for the cut tests. Every layout indexes YH and
        ' XH from 0 to N - 1.
        For i = 0 To MenN - 1 '道路だけ
            ' Within this pass, only the N = 4 branch with KType = 2 ever sets FNO1 to 2. The
            ' triangle layouts, the pentagon layouts and the other quad layout write every record
            ' with value 1.
            If Men(i).Type = 1 Then

                ' For a road triangle, the layout depends only on P(0).X and P(1).X. The records
                ' join YH and XH points and never write a P point, yet P must still be filled for
                ' this test to choose correctly.
                If Men(i).N = 3 Then
                    ' P(0).X and P(1).X farther apart than 0.0001 select the '三角１' layout, and
                    ' anything closer selects the other. The tolerance sends values that differ
                    ' only by rounding to the second layout. Both layouts write nine records over
                    ' YH(0..2) and XH(0..2).
                    If Math.Abs(Men(i).P(0).X - Men(i).P(1).X) > 0.0001 Then
                        '三角１の場合
                        r = Men(i).YH(0)
                        ' The outline is YH(0)→XH(0)→XH(1)→YH(1)→XH(2)→YH(2)→YH(0), followed by
                        ' YH(0)–YH(1), XH(1)–YH(2) and XH(0)–XH(2).
                        t = Men(i).XH(0)
                        ' This is the first of six outline records, YH(0)→XH(0). Every record in
                        ' both triangle layouts joins two YH or XH points.
                        funCal_cvt((r.X), (r.Y), (CtrX), (CtrY), (sTx), (sTy), (sTenkan), (sTenkanX), (sTenkanY), rr.X, rr.Y)
                        funCal_cvt((t.X), (t.Y), (CtrX), (CtrY), (sTx), (sTy), (sTenkan), (sTenkanX), (sTenkanY), rrr.X, rrr.Y)
                        If frmMain.GetIkeihoukou() = 0 Then
                            PrintLine(FNO, "DL0," & FNO1 + 1 & ",-1,-1,-1," & rr.Y & txt6 & -rr.X & txt6 & rrr.Y & txt6 & -rrr.X)
                        Else
                            PrintLine(FNO, "DL0," & FNO1 + 1 & ",-1,-1,-1," & rr.X & txt6 & -rr.Y & txt6 & rrr.X & txt6 & -rrr.Y)
                        End If

                        ' This is the second outline record. It moves along the XH points from
                        ' index 0 to index 1.
                        r = Men(i).XH(0)
                        t = Men(i).XH(1)
                        funCal_cvt((r.X), (r.Y), (CtrX), (CtrY), (sTx), (sTy), (sTenkan), (sTenkanX), (sTenkanY), rr.X, rr.Y)
                        funCal_cvt((t.X), (t.Y), (CtrX), (CtrY), (sTx), (sTy), (sTenkan), (sTenkanX), (sTenkanY), rrr.X, rrr.Y)
                        If frmMain.GetIkeihoukou() = 0 Then
                            PrintLine(FNO, "DL0," & FNO1 + 1 & ",-1,-1,-1," & rr.Y & txt6 & -rr.X & txt6 & rrr.Y & txt6 & -rrr.X)
                        Else
                            PrintLine(FNO, "DL0," & FNO1 + 1 & ",-1,-1,-1," & rr.X & txt6 & -rr.Y & txt6 & rrr.X & txt6 & -rrr.Y)
                        End If

                        ' This is the third record. It crosses from the XH points back to the YH
                        ' points at index 1.
                        r = Men(i).XH(1)
                        t = Men(i).YH(1)
                        funCal_cvt((r.X), (r.Y), (CtrX), (CtrY), (sTx), (sTy), (sTenkan), (sTenkanX), (sTenkanY), rr.X, rr.Y)
                        funCal_cvt((t.X), (t.Y), (CtrX), (CtrY), (sTx), (sTy), (sTenkan), (sTenkanX), (sTenkanY), rrr.X, rrr.Y)
                        If frmMain.GetIkeihoukou() = 0 Then
                            PrintLine(FNO, "DL0," & FNO1 + 1 & ",-1,-1,-1," & rr.Y & txt6 & -rr.X & txt6 & rrr.Y & txt6 & -rrr.X)
                        Else
                            PrintLine(FNO, "DL0," & FNO1 + 1 & ",-1,-1,-1," & rr.X & txt6 & -rr.Y & txt6 & rrr.X & txt6 & -rrr.Y)
                        End If

                        ' This is the fourth record. From here the outline heads to index 2 of
                        ' both arrays before returning to YH(0).
                        r = Men(i).YH(1)
                        t = Men(i).XH(2)
                        funCal_cvt((r.X), (r.Y), (CtrX), (CtrY), (sTx), (sTy), (sTenkan), (sTenkanX), (sTenkanY), rr.X, rr.Y)
                        funCal_cvt((t.X), (t.Y), (CtrX), (CtrY), (sTx), (sTy), (sTenkan), (sTenkanX), (sTenkanY), rrr.X, rrr.Y)
                        If frmMain.GetIkeihoukou() = 0 Then
                            PrintLine(FNO, "DL0," & FNO1 + 1 & ",-1,-1,-1," & rr.Y & txt6 & -rr.X & txt6 & rrr.Y & txt6 & -rrr.X)
                        Else
                            PrintLine(FNO, "DL0," & FNO1 + 1 & ",-1,-1,-1," & rr.X & txt6 & -rr.Y & txt6 & rrr.X & txt6 & -rrr.Y)
                        End If

                        ' This is the fifth record. After it, the outline has reached all six YH
                        ' and XH points, and the next record only closes the loop.
                        r = Men(i).XH(2)
                        t = Men(i).YH(2)
                        funCal_cvt((r.X), (r.Y), (CtrX), (CtrY), (sTx), (sTy), (sTenkan), (sTenkanX), (sTenkanY), rr.X, rr.Y)
                        funCal_cvt((t.X), (t.Y), (CtrX), (CtrY), (sTx), (sTy), (sTenkan), (sTenkanX), (sTenkanY), rrr.X, rrr.Y)
                        If frmMain.GetIkeihoukou() = 0 Then
                            PrintLine(FNO, "DL0," & FNO1 + 1 & ",-1,-1,-1," & rr.Y & txt6 & -rr.X & txt6 & rrr.Y & txt6 & -rrr.X)
                        Else
                            PrintLine(FNO, "DL0," & FNO1 + 1 & ",-1,-1,-1," & rr.X & txt6 & -rr.Y & txt6 & rrr.X & txt6 & -rrr.Y)
                        End If

                        ' The sixth record closes the outline at YH(0). The three records that
                        ' follow join points already on the outline, so they add no new points to
                        ' the drawing.
                        r = Men(i).YH(2)
                        t = Men(i).YH(0)
                        funCal_cvt((r.X), (r.Y), (CtrX), (CtrY), (sTx), (sTy), (sTenkan), (sTenkanX), (sTenkanY), rr.X, rr.Y)
                        funCal_cvt((t.X), (t.Y), (CtrX), (CtrY), (sTx), (sTy), (sTenkan), (sTenkanX), (sTenkanY), rrr.X, rrr.Y)
                        If frmMain.GetIkeihoukou() = 0 Then
                            PrintLine(FNO, "DL0," & FNO1 + 1 & ",-1,-1,-1," & rr.Y & txt6 & -rr.X & txt6 & rrr.Y & txt6 & -rrr.X)
                        Else
                            PrintLine(FNO, "DL0," & FNO1 + 1 & ",-1,-1,-1," & rr.X & txt6 & -rr.Y & txt6 & rrr.X & txt6 & -rrr.Y)
                        End If

                        ' This is the seventh record and the first inner line. The inner lines are
                        ' written with the same value 1 as the outline, so the file does not tell
                        ' them apart by style.
                        r = Men(i).YH(0)
                        t = Men(i).YH(1)
                        funCal_cvt((r.X), (r.Y), (CtrX), (CtrY), (sTx), (sTy), (sTenkan), (sTenkanX), (sTenkanY), rr.X, rr.Y)
                        funCal_cvt((t.X), (t.Y), (CtrX), (CtrY), (sTx), (sTy), (sTenkan), (sTenkanX), (sTenkanY), rrr.X, rrr.Y)
                        If frmMain.GetIkeihoukou() = 0 Then
                            PrintLine(FNO, "DL0," & FNO1 + 1 & ",-1,-1,-1," & rr.Y & txt6 & -rr.X & txt6 & rrr.Y & txt6 & -rrr.X)
                        Else
                            PrintLine(FNO, "DL0," & FNO1 + 1 & ",-1,-1,-1," & rr.X & txt6 & -rr.Y & txt6 & rrr.X & txt6 & -rrr.Y)
                        End If

                        r = Men(i).XH(1)
                        t = Men(i).YH(2)
                        funCal_cvt((r.X), (r.Y), (CtrX), (CtrY), (sTx), (sTy), (sTenkan), (sTenkanX), (sTenkanY), rr.X, rr.Y)
                        funCal_cvt((t.X), (t.Y), (CtrX), (CtrY), (sTx), (sTy), (sTenkan), (sTenkanX), (sTenkanY), rrr.X, rrr.Y)
                        If frmMain.GetIkeihoukou() = 0 Then
                            PrintLine(FNO, "DL0," & FNO1 + 1 & ",-1,-1,-1," & rr.Y & txt6 & -rr.X & txt6 & rrr.Y & txt6 & -rrr.X)
                        Else
                            PrintLine(FNO, "DL0," & FNO1 + 1 & ",-1,-1,-1," & rr.X & txt6 & -rr.Y & txt6 & rrr.X & txt6 & -rrr.Y)
                        End If

                        ' This is the ninth and last record of this layout. Nothing carries over
                        ' to the next surface except r, t, rr and rrr, and the next block
                        ' overwrites all of them before use.
                        r = Men(i).XH(0)
                        t = Men(i).XH(2)
                        funCal_cvt((r.X), (r.Y), (CtrX), (CtrY), (sTx), (sTy), (sTenkan), (sTenkanX), (sTenkanY), rr.X, rr.Y)
                        funCal_cvt((t.X), (t.Y), (CtrX), (CtrY), (sTx), (sTy), (sTenkan), (sTenkanX), (sTenkanY), rrr.X, rrr.Y)
                        If frmMain.GetIkeihoukou() = 0 Then
                            PrintLine(FNO, "DL0," & FNO1 + 1 & ",-1,-1,-1," & rr.Y & txt6 & -rr.X & txt6 & rrr.Y & txt6 & -rrr.X)
                        Else
                            PrintLine(FNO, "DL0," & FNO1 + 1 & ",-1,-1,-1," & rr.X & txt6 & -rr.Y & txt6 & rrr.X & txt6 & -rrr.Y)
                        End If

                    Else
                        ' The outline is YH(0)→XH(0)→YH(2)→XH(2)→XH(1)→YH(1)→YH(0), followed by
                        ' YH(0)–XH(2), YH(2)–YH(1) and XH(0)–XH(1).
                        r = Men(i).YH(0)
                        ' The second triangle layout is taken when P(0).X and P(1).X lie within
                        ' 0.0001 of each other. Its first record is the same YH(0)→XH(0) as in the
                        ' other layout, and after that the order differs.
                        t = Men(i).XH(0)
                        funCal_cvt((r.X), (r.Y), (CtrX), (CtrY), (sTx), (sTy), (sTenkan), (sTenkanX), (sTenkanY), rr.X, rr.Y)
                        funCal_cvt((t.X), (t.Y), (CtrX), (CtrY), (sTx), (sTy), (sTenkan), (sTenkanX), (sTenkanY), rrr.X, rrr.Y)
                        If frmMain.GetIkeihoukou() = 0 Then
                            PrintLine(FNO, "DL0," & FNO1 + 1 & ",-1,-1,-1," & rr.Y & txt6 & -rr.X & txt6 & rrr.Y & txt6 & -rrr.X)
                        Else
                            PrintLine(FNO, "DL0," & FNO1 + 1 & ",-1,-1,-1," & rr.X & txt6 & -rr.Y & txt6 & rrr.X & txt6 & -rrr.Y)
                        End If

                        ' In this layout the outline goes from XH(0) straight to index 2, where
                        ' the first layout went on to XH(1).
                        r = Men(i).XH(0)
                        t = Men(i).YH(2)
                        funCal_cvt((r.X), (r.Y), (CtrX), (CtrY), (sTx), (sTy), (sTenkan), (sTenkanX), (sTenkanY), rr.X, rr.Y)
                        funCal_cvt((t.X), (t.Y), (CtrX), (CtrY), (sTx), (sTy), (sTenkan), (sTenkanX), (sTenkanY), rrr.X, rrr.Y)
                        If frmMain.GetIkeihoukou() = 0 Then
                            PrintLine(FNO, "DL0," & FNO1 + 1 & ",-1,-1,-1," & rr.Y & txt6 & -rr.X & txt6 & rrr.Y & txt6 & -rrr.X)
                        Else
                            PrintLine(FNO, "DL0," & FNO1 + 1 & ",-1,-1,-1," & rr.X & txt6 & -rr.Y & txt6 & rrr.X & txt6 & -rrr.Y)
                        End If

                        ' This is the third outline record, crossing from YH(2) to XH(2).
                        r = Men(i).YH(2)
                        t = Men(i).XH(2)
                        funCal_cvt((r.X), (r.Y), (CtrX), (CtrY), (sTx), (sTy), (sTenkan), (sTenkanX), (sTenkanY), rr.X, rr.Y)
                        funCal_cvt((t.X), (t.Y), (CtrX), (CtrY), (sTx), (sTy), (sTenkan), (sTenkanX), (sTenkanY), rrr.X, rrr.Y)
                        If frmMain.GetIkeihoukou() = 0 Then
                            PrintLine(FNO, "DL0," & FNO1 + 1 & ",-1,-1,-1," & rr.Y & txt6 & -rr.X & txt6 & rrr.Y & txt6 & -rrr.X)
                        Else
                            PrintLine(FNO, "DL0," & FNO1 + 1 & ",-1,-1,-1," & rr.X & txt6 & -rr.Y & txt6 & rrr.X & txt6 & -rrr.Y)
                        End If

                        ' XH(2)→XH(1) walks the XH points back down towards index 1.
                        r = Men(i).XH(2)
                        t = Men(i).XH(1)
                        funCal_cvt((r.X), (r.Y), (CtrX), (CtrY), (sTx), (sTy), (sTenkan), (sTenkanX), (sTenkanY), rr.X, rr.Y)
                        funCal_cvt((t.X), (t.Y), (CtrX), (CtrY), (sTx), (sTy), (sTenkan), (sTenkanX), (sTenkanY), rrr.X, rrr.Y)
                        If frmMain.GetIkeihoukou() = 0 Then
                            PrintLine(FNO, "DL0," & FNO1 + 1 & ",-1,-1,-1," & rr.Y & txt6 & -rr.X & txt6 & rrr.Y & txt6 & -rrr.X)
                        Else
                            PrintLine(FNO, "DL0," & FNO1 + 1 & ",-1,-1,-1," & rr.X & txt6 & -rr.Y & txt6 & rrr.X & txt6 & -rrr.Y)
                        End If

                        ' This is the fifth record. It crosses from XH(1) to YH(1), the last point
                        ' before the outline closes.
                        r = Men(i).XH(1)
                        t = Men(i).YH(1)
                        funCal_cvt((r.X), (r.Y), (CtrX), (CtrY), (sTx), (sTy), (sTenkan), (sTenkanX), (sTenkanY), rr.X, rr.Y)
                        funCal_cvt((t.X), (t.Y), (CtrX), (CtrY), (sTx), (sTy), (sTenkan), (sTenkanX), (sTenkanY), rrr.X, rrr.Y)
                        If frmMain.GetIkeihoukou() = 0 Then
                            PrintLine(FNO, "DL0," & FNO1 + 1 & ",-1,-1,-1," & rr.Y & txt6 & -rr.X & txt6 & rrr.Y & txt6 & -rrr.X)
                        Else
                            PrintLine(FNO, "DL0," & FNO1 + 1 & ",-1,-1,-1," & rr.X & txt6 & -rr.Y & txt6 & rrr.X & txt6 & -rrr.Y)
                        End If

                        ' This record closes the outline at YH(0). The remaining three records are
                        ' the inner lines.
                        r = Men(i).YH(1)
                        t = Men(i).YH(0)
                        funCal_cvt((r.X), (r.Y), (CtrX), (CtrY), (sTx), (sTy), (sTenkan), (sTenkanX), (sTenkanY), rr.X, rr.Y)
                        funCal_cvt((t.X), (t.Y), (CtrX), (CtrY), (sTx), (sTy), (sTenkan), (sTenkanX), (sTenkanY), rrr.X, rrr.Y)
                        If frmMain.GetIkeihoukou() = 0 Then
                            PrintLine(FNO, "DL0," & FNO1 + 1 & ",-1,-1,-1," & rr.Y & txt6 & -rr.X & txt6 & rrr.Y & txt6 & -rrr.X)
                        Else
                            PrintLine(FNO, "DL0," & FNO1 + 1 & ",-1,-1,-1," & rr.X & txt6 & -rr.Y & txt6 & rrr.X & txt6 & -rrr.Y)
                        End If

                        ' This is the first inner line, YH(0)–XH(2). The inner lines of this
                        ' layout pair different points from those of the first layout, so the two
                        ' cannot be swapped by reordering indices alone.
                        r = Men(i).YH(0)
                        t = Men(i).XH(2)
                        funCal_cvt((r.X), (r.Y), (CtrX), (CtrY), (sTx), (sTy), (sTenkan), (sTenkanX), (sTenkanY), rr.X, rr.Y)
                        funCal_cvt((t.X), (t.Y), (CtrX), (CtrY), (sTx), (sTy), (sTenkan), (sTenkanX), (sTenkanY), rrr.X, rrr.Y)
                        If frmMain.GetIkeihoukou() = 0 Then
                            PrintLine(FNO, "DL0," & FNO1 + 1 & ",-1,-1,-1," & rr.Y & txt6 & -rr.X & txt6 & rrr.Y & txt6 & -rrr.X)
                        Else
                            PrintLine(FNO, "DL0," & FNO1 + 1 & ",-1,-1,-1," & rr.X & txt6 & -rr.Y & txt6 & rrr.X & txt6 & -rrr.Y)
                        End If

                        ' This is the second inner line, between YH(2) and YH(1).
                        r = Men(i).YH(2)
                        t = Men(i).YH(1)
                        funCal_cvt((r.X), (r.Y), (CtrX), (CtrY), (sTx), (sTy), (sTenkan), (sTenkanX), (sTenkanY), rr.X, rr.Y)
                        funCal_cvt((t.X), (t.Y), (CtrX), (CtrY), (sTx), (sTy), (sTenkan), (sTenkanX), (sTenkanY), rrr.X, rrr.Y)
                        If frmMain.GetIkeihoukou() = 0 Then
                            PrintLine(FNO, "DL0," & FNO1 + 1 & ",-1,-1,-1," & rr.Y & txt6 & -rr.X & txt6 & rrr.Y & txt6 & -rrr.X)
                        Else
                            PrintLine(FNO, "DL0," & FNO1 + 1 & ",-1,-1,-1," & rr.X & txt6 & -rr.Y & txt6 & rrr.X & txt6 & -rrr.Y)
                        End If

                        ' The last record of this layout joins XH(0) and XH(1).
                        r = Men(i).XH(0)
                        t = Men(i).XH(1)
                        funCal_cvt((r.X), (r.Y), (CtrX), (CtrY), (sTx), (sTy), (sTenkan), (sTenkanX), (sTenkanY), rr.X, rr.Y)
                        funCal_cvt((t.X), (t.Y), (CtrX), (CtrY), (sTx), (sTy), (sTenkan), (sTenkanX), (sTenkanY), rrr.X, rrr.Y)
                        If frmMain.GetIkeihoukou() = 0 Then
                            PrintLine(FNO, "DL0," & FNO1 + 1 & ",-1,-1,-1," & rr.Y & txt6 & -rr.X & txt6 & rrr.Y & txt6 & -rrr.X)
                        Else
                            PrintLine(FNO, "DL0," & FNO1 + 1 & ",-1,-1,-1," & rr.X & txt6 & -rr.Y & txt6 & rrr.X & txt6 & -rrr.Y)
                        End If

                    End If

                ElseIf Men(i).N = 4 Then
                    ' The layout here depends on the module value KType, while the west road block
                    ' at the end reads frmMain.GetKtype() instead.
                    If KType <> 2 Then

                        ' This layout writes twelve records, all at value 1. The outline is
                        ' YH(0)→XH(0)→XH(1)→YH(1)→YH(3)→XH(3)→XH(2)→YH(2)→YH(0), followed by
                        ' YH(0)–YH(1), XH(1)–XH(3), YH(2)–YH(3) and XH(0)–XH(2).
                        r = Men(i).YH(0)
                        ' This layout and the KType = 2 layout list the same twelve edges in the
                        ' same order. Keeping them in step means the two outputs differ only in
                        ' the split pieces and their style values. The outline reads YH and XH
                        ' from index 0 to 3.
                        t = Men(i).XH(0)
                        funCal_cvt((r.X), (r.Y), (CtrX), (CtrY), (sTx), (sTy), (sTenkan), (sTenkanX), (sTenkanY), rr.X, rr.Y)
                        funCal_cvt((t.X), (t.Y), (CtrX), (CtrY), (sTx), (sTy), (sTenkan), (sTenkanX), (sTenkanY), rrr.X, rrr.Y)
                        If frmMain.GetIkeihoukou() = 0 Then
                            PrintLine(FNO, "DL0," & FNO1 + 1 & ",-1,-1,-1," & rr.Y & txt6 & -rr.X & txt6 & rrr.Y & txt6 & -rrr.X)
                        Else
                            PrintLine(FNO, "DL0," & FNO1 + 1 & ",-1,-1,-1," & rr.X & txt6 & -rr.Y & txt6 & rrr.X & txt6 & -rrr.Y)
                        End If

                        ' This is the second outline record, along the XH points from index 0 to
                        ' 1.
                        r = Men(i).XH(0)
                        t = Men(i).XH(1)
                        funCal_cvt((r.X), (r.Y), (CtrX), (CtrY), (sTx), (sTy), (sTenkan), (sTenkanX), (sTenkanY), rr.X, rr.Y)
                        funCal_cvt((t.X), (t.Y), (CtrX), (CtrY), (sTx), (sTy), (sTenkan), (sTenkanX), (sTenkanY), rrr.X, rrr.Y)
                        If frmMain.GetIkeihoukou() = 0 Then
                            PrintLine(FNO, "DL0," & FNO1 + 1 & ",-1,-1,-1," & rr.Y & txt6 & -rr.X & txt6 & rrr.Y & txt6 & -rrr.X)
                        Else
                            PrintLine(FNO, "DL0," & FNO1 + 1 & ",-1,-1,-1," & rr.X & txt6 & -rr.Y & txt6 & rrr.X & txt6 & -rrr.Y)
                        End If

                        ' This is the third record. It crosses back to the YH points at index 1.
                        r = Men(i).XH(1)
                        t = Men(i).YH(1)
                        funCal_cvt((r.X), (r.Y), (CtrX), (CtrY), (sTx), (sTy), (sTenkan), (sTenkanX), (sTenkanY), rr.X, rr.Y)
                        funCal_cvt((t.X), (t.Y), (CtrX), (CtrY), (sTx), (sTy), (sTenkan), (sTenkanX), (sTenkanY), rrr.X, rrr.Y)
                        If frmMain.GetIkeihoukou() = 0 Then
                            PrintLine(FNO, "DL0," & FNO1 + 1 & ",-1,-1,-1," & rr.Y & txt6 & -rr.X & txt6 & rrr.Y & txt6 & -rrr.X)
                        Else
                            PrintLine(FNO, "DL0," & FNO1 + 1 & ",-1,-1,-1," & rr.X & txt6 & -rr.Y & txt6 & rrr.X & txt6 & -rrr.Y)
                        End If

                        ' After index 1 the outline jumps to index 3, just as the non-road quad
                        ' jumps from P(1) to P(3).
                        r = Men(i).YH(1)
                        t = Men(i).YH(3)
                        funCal_cvt((r.X), (r.Y), (CtrX), (CtrY), (sTx), (sTy), (sTenkan), (sTenkanX), (sTenkanY), rr.X, rr.Y)
                        funCal_cvt((t.X), (t.Y), (CtrX), (CtrY), (sTx), (sTy), (sTenkan), (sTenkanX), (sTenkanY), rrr.X, rrr.Y)
                        If frmMain.GetIkeihoukou() = 0 Then
                            PrintLine(FNO, "DL0," & FNO1 + 1 & ",-1,-1,-1," & rr.Y & txt6 & -rr.X & txt6 & rrr.Y & txt6 & -rrr.X)
                        Else
                            PrintLine(FNO, "DL0," & FNO1 + 1 & ",-1,-1,-1," & rr.X & txt6 & -rr.Y & txt6 & rrr.X & txt6 & -rrr.Y)
                        End If

                        ' This is the fifth record, crossing from YH(3) to XH(3).
                        r = Men(i).YH(3)
                        t = Men(i).XH(3)
                        funCal_cvt((r.X), (r.Y), (CtrX), (CtrY), (sTx), (sTy), (sTenkan), (sTenkanX), (sTenkanY), rr.X, rr.Y)
                        funCal_cvt((t.X), (t.Y), (CtrX), (CtrY), (sTx), (sTy), (sTenkan), (sTenkanX), (sTenkanY), rrr.X, rrr.Y)
                        If frmMain.GetIkeihoukou() = 0 Then
                            PrintLine(FNO, "DL0," & FNO1 + 1 & ",-1,-1,-1," & rr.Y & txt6 & -rr.X & txt6 & rrr.Y & txt6 & -rrr.X)
                        Else
                            PrintLine(FNO, "DL0," & FNO1 + 1 & ",-1,-1,-1," & rr.X & txt6 & -rr.Y & txt6 & rrr.X & txt6 & -rrr.Y)
                        End If

                        ' XH(3)→XH(2) walks the XH points back down.
                        r = Men(i).XH(3)
                        t = Men(i).XH(2)
                        funCal_cvt((r.X), (r.Y), (CtrX), (CtrY), (sTx), (sTy), (sTenkan), (sTenkanX), (sTenkanY), rr.X, rr.Y)
                        funCal_cvt((t.X), (t.Y), (CtrX), (CtrY), (sTx), (sTy), (sTenkan), (sTenkanX), (sTenkanY), rrr.X, rrr.Y)
                        If frmMain.GetIkeihoukou() = 0 Then
                            PrintLine(FNO, "DL0," & FNO1 + 1 & ",-1,-1,-1," & rr.Y & txt6 & -rr.X & txt6 & rrr.Y & txt6 & -rrr.X)
                        Else
                            PrintLine(FNO, "DL0," & FNO1 + 1 & ",-1,-1,-1," & rr.X & txt6 & -rr.Y & txt6 & rrr.X & txt6 & -rrr.Y)
                        End If

                        ' This is the seventh record, crossing from XH(2) to YH(2).
                        r = Men(i).XH(2)
                        t = Men(i).YH(2)
                        funCal_cvt((r.X), (r.Y), (CtrX), (CtrY), (sTx), (sTy), (sTenkan), (sTenkanX), (sTenkanY), rr.X, rr.Y)
                        funCal_cvt((t.X), (t.Y), (CtrX), (CtrY), (sTx), (sTy), (sTenkan), (sTenkanX), (sTenkanY), rrr.X, rrr.Y)
                        If frmMain.GetIkeihoukou() = 0 Then
                            PrintLine(FNO, "DL0," & FNO1 + 1 & ",-1,-1,-1," & rr.Y & txt6 & -rr.X & txt6 & rrr.Y & txt6 & -rrr.X)
                        Else
                            PrintLine(FNO, "DL0," & FNO1 + 1 & ",-1,-1,-1," & rr.X & txt6 & -rr.Y & txt6 & rrr.X & txt6 & -rrr.Y)
                        End If

                        ' This closes the eight-record outline at YH(0). The four inner lines
                        ' follow.
                        r = Men(i).YH(2)
                        t = Men(i).YH(0)
                        funCal_cvt((r.X), (r.Y), (CtrX), (CtrY), (sTx), (sTy), (sTenkan), (sTenkanX), (sTenkanY), rr.X, rr.Y)
                        funCal_cvt((t.X), (t.Y), (CtrX), (CtrY), (sTx), (sTy), (sTenkan), (sTenkanX), (sTenkanY), rrr.X, rrr.Y)
                        If frmMain.GetIkeihoukou() = 0 Then
                            PrintLine(FNO, "DL0," & FNO1 + 1 & ",-1,-1,-1," & rr.Y & txt6 & -rr.X & txt6 & rrr.Y & txt6 & -rrr.X)
                        Else
                            PrintLine(FNO, "DL0," & FNO1 + 1 & ",-1,-1,-1," & rr.X & txt6 & -rr.Y & txt6 & rrr.X & txt6 & -rrr.Y)
                        End If

                        ' This is the first inner line, YH(0)–YH(1).
                        r = Men(i).YH(0)
                        t = Men(i).YH(1)
                        funCal_cvt((r.X), (r.Y), (CtrX), (CtrY), (sTx), (sTy), (sTenkan), (sTenkanX), (sTenkanY), rr.X, rr.Y)
                        funCal_cvt((t.X), (t.Y), (CtrX), (CtrY), (sTx), (sTy), (sTenkan), (sTenkanX), (sTenkanY), rrr.X, rrr.Y)
                        If frmMain.GetIkeihoukou() = 0 Then
                            PrintLine(FNO, "DL0," & FNO1 + 1 & ",-1,-1,-1," & rr.Y & txt6 & -rr.X & txt6 & rrr.Y & txt6 & -rrr.X)
                        Else
                            PrintLine(FNO, "DL0," & FNO1 + 1 & ",-1,-1,-1," & rr.X & txt6 & -rr.Y & txt6 & rrr.X & txt6 & -rrr.Y)
                        End If

                        ' This is the second inner line, XH(1)–XH(3).
                        r = Men(i).XH(1)
                        t = Men(i).XH(3)
                        funCal_cvt((r.X), (r.Y), (CtrX), (CtrY), (sTx), (sTy), (sTenkan), (sTenkanX), (sTenkanY), rr.X, rr.Y)
                        funCal_cvt((t.X), (t.Y), (CtrX), (CtrY), (sTx), (sTy), (sTenkan), (sTenkanX), (sTenkanY), rrr.X, rrr.Y)
                        If frmMain.GetIkeihoukou() = 0 Then
                            PrintLine(FNO, "DL0," & FNO1 + 1 & ",-1,-1,-1," & rr.Y & txt6 & -rr.X & txt6 & rrr.Y & txt6 & -rrr.X)
                        Else
                            PrintLine(FNO, "DL0," & FNO1 + 1 & ",-1,-1,-1," & rr.X & txt6 & -rr.Y & txt6 & rrr.X & txt6 & -rrr.Y)
                        End If

                        ' This is the third inner line, YH(2)–YH(3).
                        r = Men(i).YH(2)
                        t = Men(i).YH(3)
                        funCal_cvt((r.X), (r.Y), (CtrX), (CtrY), (sTx), (sTy), (sTenkan), (sTenkanX), (sTenkanY), rr.X, rr.Y)
                        funCal_cvt((t.X), (t.Y), (CtrX), (CtrY), (sTx), (sTy), (sTenkan), (sTenkanX), (sTenkanY), rrr.X, rrr.Y)
                        If frmMain.GetIkeihoukou() = 0 Then
                            PrintLine(FNO, "DL0," & FNO1 + 1 & ",-1,-1,-1," & rr.Y & txt6 & -rr.X & txt6 & rrr.Y & txt6 & -rrr.X)
                        Else
                            PrintLine(FNO, "DL0," & FNO1 + 1 & ",-1,-1,-1," & rr.X & txt6 & -rr.Y & txt6 & rrr.X & txt6 & -rrr.Y)
                        End If

                        ' XH(0)–XH(2) is the last of the twelve records, and like all the others
                        ' it has value 1.
                        r = Men(i).XH(0)
                        t = Men(i).XH(2)
                        funCal_cvt((r.X), (r.Y), (CtrX), (CtrY), (sTx), (sTy), (sTenkan), (sTenkanX), (sTenkanY), rr.X, rr.Y)
                        funCal_cvt((t.X), (t.Y), (CtrX), (CtrY), (sTx), (sTy), (sTenkan), (sTenkanX), (sTenkanY), rrr.X, rrr.Y)
                        If frmMain.GetIkeihoukou() = 0 Then
                            PrintLine(FNO, "DL0," & FNO1 + 1 & ",-1,-1,-1," & rr.Y & txt6 & -rr.X & txt6 & rrr.Y & txt6 & -rrr.X)
                        Else
                            PrintLine(FNO, "DL0," & FNO1 + 1 & ",-1,-1,-1," & rr.X & txt6 & -rr.Y & txt6 & rrr.X & txt6 & -rrr.Y)
                        End If

                    Else
                        '四角１の場合
                        r = Men(i).YH(0)
                        ' This branch has the same twelve edges in the same order as the other
                        ' layout. The YH(1)–YH(3), YH(0)–YH(2), XH(1)–XH(3) and XH(0)–XH(2) edges
                        ' may each become two records, giving at most sixteen. Some edges are then
                        ' written with value 3.
                        t = Men(i).XH(0)
                        ' The first three records match the other quad layout exactly. They are
                        ' always written with value 1, because FNO1 is 0 whenever a road surface
                        ' starts.
                        funCal_cvt((r.X), (r.Y), (CtrX), (CtrY), (sTx), (sTy), (sTenkan), (sTenkanX), (sTenkanY), rr.X, rr.Y)
                        funCal_cvt((t.X), (t.Y), (CtrX), (CtrY), (sTx), (sTy), (sTenkan), (sTenkanX), (sTenkanY), rrr.X, rrr.Y)
                        If frmMain.GetIkeihoukou() = 0 Then
                            PrintLine(FNO, "DL0," & FNO1 + 1 & ",-1,-1,-1," & rr.Y & txt6 & -rr.X & txt6 & rrr.Y & txt6 & -rrr.X)
                        Else
                            PrintLine(FNO, "DL0," & FNO1 + 1 & ",-1,-1,-1," & rr.X & txt6 & -rr.Y & txt6 & rrr.X & txt6 & -rrr.Y)
                        End If

                        ' The KihonP4 test and the KihonP3 test set the record count and how many
                        ' records have value 3. With neither test true there are 12 records, all
                        ' value 1. With only the KihonP3 test true there are 13, one of them value
                        ' 3. With only the KihonP4 test true there are 15, seven of them value 3.
                        ' With both true there are 16, eight of them value 3.
                        r = Men(i).XH(0)
                        t = Men(i).XH(1)
                        funCal_cvt((r.X), (r.Y), (CtrX), (CtrY), (sTx), (sTy), (sTenkan), (sTenkanX), (sTenkanY), rr.X, rr.Y)
                        funCal_cvt((t.X), (t.Y), (CtrX), (CtrY), (sTx), (sTy), (sTenkan), (sTenkanX), (sTenkanY), rrr.X, rrr.Y)
                        If frmMain.GetIkeihoukou() = 0 Then
                            PrintLine(FNO, "DL0," & FNO1 + 1 & ",-1,-1,-1," & rr.Y & txt6 & -rr.X & txt6 & rrr.Y & txt6 & -rrr.X)
                        Else
                            PrintLine(FNO, "DL0," & FNO1 + 1 & ",-1,-1,-1," & rr.X & txt6 & -rr.Y & txt6 & rrr.X & txt6 & -rrr.Y)
                        End If

                        ' XH(1)→YH(1) is the last record written before the first cut test.
                        r = Men(i).XH(1)
                        t = Men(i).YH(1)
                        funCal_cvt((r.X), (r.Y), (CtrX), (CtrY), (sTx), (sTy), (sTenkan), (sTenkanX), (sTenkanY), rr.X, rr.Y)
                        funCal_cvt((t.X), (t.Y), (CtrX), (CtrY), (sTx), (sTy), (sTenkan), (sTenkanX), (sTenkanY), rrr.X, rrr.Y)
                        If frmMain.GetIkeihoukou() = 0 Then
                            PrintLine(FNO, "DL0," & FNO1 + 1 & ",-1,-1,-1," & rr.Y & txt6 & -rr.X & txt6 & rrr.Y & txt6 & -rrr.X)
                        Else
                            PrintLine(FNO, "DL0," & FNO1 + 1 & ",-1,-1,-1," & rr.X & txt6 & -rr.Y & txt6 & rrr.X & txt6 & -rrr.Y)
                        End If

                        ' Men(i).Type = 1 always holds inside this loop, so the test reduces to
                        ' comparing the cut level KihonP4.Y - Keisya.HMae - Keisya.HAtu with
                        ' P(3).Y. When the cut is the smaller value, the YH(1)–YH(3) edge is
                        ' written as two records instead of one. The piece up to the cut keeps the
                        ' current style, and the piece from the cut to YH(3) is written with FNO1
                        ' = 2. For example, KihonP4.Y = 20, HMae = 3 and HAtu = 2 give a cut at
                        ' 15; with P(3).Y = 18 the edge splits at Y = 15. With P(3).Y = 15 or less
                        ' it stays whole.
                        If Men(i).Type = 1 And (KihonP4.Y - Keisya.HMae - Keisya.HAtu) < Men(i).P(3).Y Then
                            ' This is the first piece of the split edge, running from YH(1) to the
                            ' cut. For example, YH(1) = (5, 10), YH(3) = (5, 18) and a cut at 15
                            ' give this piece from (5, 10) to (5, 15), and the next piece from (5,
                            ' 15) to (5, 18).
                            r = Men(i).YH(1)
                            ' In the split blocks the roles of rrr and t are reversed. rrr holds
                            ' the raw cut point in drawing coordinates, and t receives its
                            ' converted position, so these DL records print t. Printing rrr here,
                            ' as the ordinary blocks do, would write unconverted coordinates.
                            rrr.X = Men(i).YH(1).X
                            ' The cut Y is recomputed here from KihonP4 and Keisya rather than
                            ' stored. It must stay the same expression as in the If, or the record
                            ' would split at a height other than the one tested.
                            rrr.Y = KihonP4.Y - Keisya.HMae - Keisya.HAtu
                            funCal_cvt((r.X), (r.Y), (CtrX), (CtrY), (sTx), (sTy), (sTenkan), (sTenkanX), (sTenkanY), rr.X, rr.Y)
                            funCal_cvt((rrr.X), (rrr.Y), (CtrX), (CtrY), (sTx), (sTy), (sTenkan), (sTenkanX), (sTenkanY), t.X, t.Y)
                            If frmMain.GetIkeihoukou() = 0 Then
                                PrintLine(FNO, "DL0," & FNO1 + 1 & ",-1,-1,-1," & rr.Y & txt6 & -rr.X & txt6 & t.Y & txt6 & -t.X)
                            Else
                                PrintLine(FNO, "DL0," & FNO1 + 1 & ",-1,-1,-1," & rr.X & txt6 & -rr.Y & txt6 & t.X & txt6 & -t.Y)
                            End If

                            ' The second piece starts at the cut, with its X taken from YH(1). The
                            ' two pieces lie on the original edge only when YH(1) and YH(3) share
                            ' the same X.
                            r.X = Men(i).YH(1).X
                            ' The second piece starts from the same raw point that ended the first
                            ' piece, so after conversion the two records meet exactly at the cut.
                            r.Y = KihonP4.Y - Keisya.HMae - Keisya.HAtu
                            ' rrr now takes the whole YH(3) point, replacing the cut point it held
                            ' for the first piece.
                            rrr = Men(i).YH(3)
                            funCal_cvt((r.X), (r.Y), (CtrX), (CtrY), (sTx), (sTy), (sTenkan), (sTenkanX), (sTenkanY), rr.X, rr.Y)
                            funCal_cvt((rrr.X), (rrr.Y), (CtrX), (CtrY), (sTx), (sTy), (sTenkan), (sTenkanX), (sTenkanY), t.X, t.Y)
                            ' FNO1 must change between the two PrintLine calls. The first piece
                            ' keeps style value 1, and only the piece from the cut to YH(3) is
                            ' written as 3.
                            FNO1 = 2
                            If frmMain.GetIkeihoukou() = 0 Then
                                PrintLine(FNO, "DL0," & FNO1 + 1 & ",-1,-1,-1," & rr.Y & txt6 & -rr.X & txt6 & t.Y & txt6 & -t.X)
                            Else
                                PrintLine(FNO, "DL0," & FNO1 + 1 & ",-1,-1,-1," & rr.X & txt6 & -rr.Y & txt6 & t.X & txt6 & -t.Y)
                            End If

                            ' Reset so the following edges start from value 1 again. The next test
                            ' sets it only where the same condition holds.
                            FNO1 = 0
                        Else
                            ' This is the unsplit case. Nothing is cut, but the block still
                            ' converts the end point from rrr into t and prints t, as the split
                            ' pieces do. The result is a single value-1 record from YH(1) to
                            ' YH(3).
                            r = Men(i).YH(1)
                            rrr = Men(i).YH(3)
                            funCal_cvt((r.X), (r.Y), (CtrX), (CtrY), (sTx), (sTy), (sTenkan), (sTenkanX), (sTenkanY), rr.X, rr.Y)
                            funCal_cvt((rrr.X), (rrr.Y), (CtrX), (CtrY), (sTx), (sTy), (sTenkan), (sTenkanX), (sTenkanY), t.X, t.Y)
                            If frmMain.GetIkeihoukou() = 0 Then
                                PrintLine(FNO, "DL0," & FNO1 + 1 & ",-1,-1,-1," & rr.Y & txt6 & -rr.X & txt6 & t.Y & txt6 & -t.X)
                            Else
                                PrintLine(FNO, "DL0," & FNO1 + 1 & ",-1,-1,-1," & rr.X & txt6 & -rr.Y & txt6 & t.X & txt6 & -t.Y)
                            End If

                        End If
                        ' This is the same condition, evaluated again. When the YH(1)–YH(3) edge
                        ' was split, the three edges YH(3)–XH(3), XH(3)–XH(2) and XH(2)–YH(2) are
                        ' all written with FNO1 = 2, up to the reset below.
                        If Men(i).Type = 1 And (KihonP4.Y - Keisya.HMae - Keisya.HAtu) < Men(i).P(3).Y Then
                            ' Because FNO1 is set once here and not inside each block, value 3
                            ' carries across all three records below. The reset after XH(2)–YH(2)
                            ' ends that run.
                            FNO1 = 2
                        End If
                        ' YH(3)→XH(3) is the first of the three records whose value depends on the
                        ' test just above.
                        r = Men(i).YH(3)
                        t = Men(i).XH(3)
                        funCal_cvt((r.X), (r.Y), (CtrX), (CtrY), (sTx), (sTy), (sTenkan), (sTenkanX), (sTenkanY), rr.X, rr.Y)
                        funCal_cvt((t.X), (t.Y), (CtrX), (CtrY), (sTx), (sTy), (sTenkan), (sTenkanX), (sTenkanY), rrr.X, rrr.Y)
                        If frmMain.GetIkeihoukou() = 0 Then
                            PrintLine(FNO, "DL0," & FNO1 + 1 & ",-1,-1,-1," & rr.Y & txt6 & -rr.X & txt6 & rrr.Y & txt6 & -rrr.X)
                        Else
                            PrintLine(FNO, "DL0," & FNO1 + 1 & ",-1,-1,-1," & rr.X & txt6 & -rr.Y & txt6 & rrr.X & txt6 & -rrr.Y)
                        End If

                        ' XH(3)→XH(2) is the second record of that run.
                        r = Men(i).XH(3)
                        t = Men(i).XH(2)
                        funCal_cvt((r.X), (r.Y), (CtrX), (CtrY), (sTx), (sTy), (sTenkan), (sTenkanX), (sTenkanY), rr.X, rr.Y)
                        funCal_cvt((t.X), (t.Y), (CtrX), (CtrY), (sTx), (sTy), (sTenkan), (sTenkanX), (sTenkanY), rrr.X, rrr.Y)
                        If frmMain.GetIkeihoukou() = 0 Then
                            PrintLine(FNO, "DL0," & FNO1 + 1 & ",-1,-1,-1," & rr.Y & txt6 & -rr.X & txt6 & rrr.Y & txt6 & -rrr.X)
                        Else
                            PrintLine(FNO, "DL0," & FNO1 + 1 & ",-1,-1,-1," & rr.X & txt6 & -rr.Y & txt6 & rrr.X & txt6 & -rrr.Y)
                        End If

                        ' XH(2)→YH(2) is the last record of the run and the final one written
                        ' before the reset.
                        r = Men(i).XH(2)
                        t = Men(i).YH(2)
                        funCal_cvt((r.X), (r.Y), (CtrX), (CtrY), (sTx), (sTy), (sTenkan), (sTenkanX), (sTenkanY), rr.X, rr.Y)
                        funCal_cvt((t.X), (t.Y), (CtrX), (CtrY), (sTx), (sTy), (sTenkan), (sTenkanX), (sTenkanY), rrr.X, rrr.Y)
                        If frmMain.GetIkeihoukou() = 0 Then
                            PrintLine(FNO, "DL0," & FNO1 + 1 & ",-1,-1,-1," & rr.Y & txt6 & -rr.X & txt6 & rrr.Y & txt6 & -rrr.X)
                        Else
                            PrintLine(FNO, "DL0," & FNO1 + 1 & ",-1,-1,-1," & rr.X & txt6 & -rr.Y & txt6 & rrr.X & txt6 & -rrr.Y)
                        End If

                        ' This must be back to 0 before the YH(2)–YH(0) edge. Otherwise that edge
                        ' and its first split piece would carry value 3 from the three edges
                        ' above.
                        FNO1 = 0
                        ' This test uses KihonP3.Y and P(2).Y, not KihonP4.Y and P(3).Y. The
                        ' YH(0)–YH(2) edge is cut at KihonP3.Y - HMae - HAtu: value 1 up to the
                        ' cut, value 3 from the cut to YH(2). Here too the split point takes its X
                        ' from YH(0).
                        If Men(i).Type = 1 And (KihonP3.Y - Keisya.HMae - Keisya.HAtu) < Men(i).P(2).Y Then
                            ' This is the first piece, from YH(0) to the KihonP3 cut, with value
                            ' 1. For example, KihonP3.Y = 30, HMae = 3 and HAtu = 2 put the cut at
                            ' 25; with P(2).Y = 28 the edge splits at Y = 25. The split pieces run
                            ' from YH(0) towards YH(2), while the unsplit record runs the other
                            ' way.
                            r = Men(i).YH(0)
                            rrr.X = Men(i).YH(0).X
                            rrr.Y = KihonP3.Y - Keisya.HMae - Keisya.HAtu
                            funCal_cvt((r.X), (r.Y), (CtrX), (CtrY), (sTx), (sTy), (sTenkan), (sTenkanX), (sTenkanY), rr.X, rr.Y)
                            funCal_cvt((rrr.X), (rrr.Y), (CtrX), (CtrY), (sTx), (sTy), (sTenkan), (sTenkanX), (sTenkanY), t.X, t.Y)
                            If frmMain.GetIkeihoukou() = 0 Then
                                PrintLine(FNO, "DL0," & FNO1 + 1 & ",-1,-1,-1," & rr.Y & txt6 & -rr.X & txt6 & t.Y & txt6 & -t.X)
                            Else
                                PrintLine(FNO, "DL0," & FNO1 + 1 & ",-1,-1,-1," & rr.X & txt6 & -rr.Y & txt6 & t.X & txt6 & -t.Y)
                            End If
                            ' Set between the two records, so only the piece from the cut to YH(2)
                            ' is written as 3.
                            FNO1 = 2
                            ' The second piece starts at the same raw cut point where the first
                            ' piece ended.
                            r.X = Men(i).YH(0).X
                            r.Y = KihonP3.Y - Keisya.HMae - Keisya.HAtu
                            ' rrr takes YH(2) whole, as the end of the value-3 piece.
                            rrr = Men(i).YH(2)
                            funCal_cvt((r.X), (r.Y), (CtrX), (CtrY), (sTx), (sTy), (sTenkan), (sTenkanX), (sTenkanY), rr.X, rr.Y)
                            funCal_cvt((rrr.X), (rrr.Y), (CtrX), (CtrY), (sTx), (sTy), (sTenkan), (sTenkanX), (sTenkanY), t.X, t.Y)
                            If frmMain.GetIkeihoukou() = 0 Then
                                PrintLine(FNO, "DL0," & FNO1 + 1 & ",-1,-1,-1," & rr.Y & txt6 & -rr.X & txt6 & t.Y & txt6 & -t.X)
                            Else
                                PrintLine(FNO, "DL0," & FNO1 + 1 & ",-1,-1,-1," & rr.X & txt6 & -rr.Y & txt6 & t.X & txt6 & -t.Y)
                            End If

                            ' FNO1 is reset right after the second piece, so the YH(0)–YH(1)
                            ' record below is written as 1.
                            FNO1 = 0
                        Else
                            ' This is the unsplit case. It writes one value-1 record in outline
                            ' direction, YH(2)→YH(0), the same direction the other quad layout
                            ' uses. Here t and rrr have their ordinary roles.
                            r = Men(i).YH(2)
                            t = Men(i).YH(0)
                            funCal_cvt((r.X), (r.Y), (CtrX), (CtrY), (sTx), (sTy), (sTenkan), (sTenkanX), (sTenkanY), rr.X, rr.Y)
                            funCal_cvt((t.X), (t.Y), (CtrX), (CtrY), (sTx), (sTy), (sTenkan), (sTenkanX), (sTenkanY), rrr.X, rrr.Y)
                            If frmMain.GetIkeihoukou() = 0 Then
                                PrintLine(FNO, "DL0," & FNO1 + 1 & ",-1,-1,-1," & rr.Y & txt6 & -rr.X & txt6 & rrr.Y & txt6 & -rrr.X)
                            Else
                                PrintLine(FNO, "DL0," & FNO1 + 1 & ",-1,-1,-1," & rr.X & txt6 & -rr.Y & txt6 & rrr.X & txt6 & -rrr.Y)
                            End If

                        End If
                        ' YH(0)–YH(1) is never split and is always written as 1, because FNO1 is 0
                        ' after either branch above.
                        r = Men(i).YH(0)
                        t = Men(i).YH(1)
                        funCal_cvt((r.X), (r.Y), (CtrX), (CtrY), (sTx), (sTy), (sTenkan), (sTenkanX), (sTenkanY), rr.X, rr.Y)
                        funCal_cvt((t.X), (t.Y), (CtrX), (CtrY), (sTx), (sTy), (sTenkan), (sTenkanX), (sTenkanY), rrr.X, rrr.Y)
                        If frmMain.GetIkeihoukou() = 0 Then
                            PrintLine(FNO, "DL0," & FNO1 + 1 & ",-1,-1,-1," & rr.Y & txt6 & -rr.X & txt6 & rrr.Y & txt6 & -rrr.X)
                        Else
                            PrintLine(FNO, "DL0," & FNO1 + 1 & ",-1,-1,-1," & rr.X & txt6 & -rr.Y & txt6 & rrr.X & txt6 & -rrr.Y)
                        End If

                        ' The XH(1)–XH(3) edge is split at the KihonP4-based cut, the same Y used
                        ' for the YH(1)–YH(3) edge. FNO1 is 0 on entry here because of the reset
                        ' above.
                        If Men(i).Type = 1 And (KihonP4.Y - Keisya.HMae - Keisya.HAtu) < Men(i).P(3).Y Then
                            ' This is the first piece, from XH(1) to the cut, with X taken from
                            ' XH(1). The cut Y is the same as for YH(1)–YH(3), so both splits fall
                            ' at one height in drawing coordinates.
                            r = Men(i).XH(1)
                            rrr.X = Men(i).XH(1).X
                            rrr.Y = KihonP4.Y - Keisya.HMae - Keisya.HAtu
                            funCal_cvt((r.X), (r.Y), (CtrX), (CtrY), (sTx), (sTy), (sTenkan), (sTenkanX), (sTenkanY), rr.X, rr.Y)
                            funCal_cvt((rrr.X), (rrr.Y), (CtrX), (CtrY), (sTx), (sTy), (sTenkan), (sTenkanX), (sTenkanY), t.X, t.Y)
                            If frmMain.GetIkeihoukou() = 0 Then
                                PrintLine(FNO, "DL0," & FNO1 + 1 & ",-1,-1,-1," & rr.Y & txt6 & -rr.X & txt6 & t.Y & txt6 & -t.X)
                            Else
                                PrintLine(FNO, "DL0," & FNO1 + 1 & ",-1,-1,-1," & rr.X & txt6 & -rr.Y & txt6 & t.X & txt6 & -t.Y)
                            End If
                            ' Value 3 is raised only between the two pieces, as in the other
                            ' splits.
                            FNO1 = 2
                            r.X = Men(i).XH(1).X
                            r.Y = KihonP4.Y - Keisya.HMae - Keisya.HAtu
                            rrr = Men(i).XH(3)
                            funCal_cvt((r.X), (r.Y), (CtrX), (CtrY), (sTx), (sTy), (sTenkan), (sTenkanX), (sTenkanY), rr.X, rr.Y)
                            funCal_cvt((rrr.X), (rrr.Y), (CtrX), (CtrY), (sTx), (sTy), (sTenkan), (sTenkanX), (sTenkanY), t.X, t.Y)
                            If frmMain.GetIkeihoukou() = 0 Then
                                PrintLine(FNO, "DL0," & FNO1 + 1 & ",-1,-1,-1," & rr.Y & txt6 & -rr.X & txt6 & t.Y & txt6 & -t.X)
                            Else
                                PrintLine(FNO, "DL0," & FNO1 + 1 & ",-1,-1,-1," & rr.X & txt6 & -rr.Y & txt6 & t.X & txt6 & -t.Y)
                            End If

                            ' FNO1 is reset so that YH(2)–YH(3) below starts from 0, and only its
                            ' own test can raise it.
                            FNO1 = 0
                        Else
                            ' This is the unsplit case. XH(1)→XH(3) is written as one value-1
                            ' record, printing t as the split pieces do.
                            r = Men(i).XH(1)
                            rrr = Men(i).XH(3)
                            funCal_cvt((r.X), (r.Y), (CtrX), (CtrY), (sTx), (sTy), (sTenkan), (sTenkanX), (sTenkanY), rr.X, rr.Y)
                            funCal_cvt((rrr.X), (rrr.Y), (CtrX), (CtrY), (sTx), (sTy), (sTenkan), (sTenkanX), (sTenkanY), t.X, t.Y)
                            If frmMain.GetIkeihoukou() = 0 Then
                                PrintLine(FNO, "DL0," & FNO1 + 1 & ",-1,-1,-1," & rr.Y & txt6 & -rr.X & txt6 & t.Y & txt6 & -t.X)
                            Else
                                PrintLine(FNO, "DL0," & FNO1 + 1 & ",-1,-1,-1," & rr.X & txt6 & -rr.Y & txt6 & t.X & txt6 & -t.Y)
                            End If

                        End If

                        ' Here the two points are converted before the style is chosen. FNO1 is a
                        ' local that funCal_cvt never receives, so moving the If above these calls
                        ' would not change the output.
                        r = Men(i).YH(2)
                        t = Men(i).YH(3)
                        funCal_cvt((r.X), (r.Y), (CtrX), (CtrY), (sTx), (sTy), (sTenkan), (sTenkanX), (sTenkanY), rr.X, rr.Y)
                        funCal_cvt((t.X), (t.Y), (CtrX), (CtrY), (sTx), (sTy), (sTenkan), (sTenkanX), (sTenkanY), rrr.X, rrr.Y)

                        ' The style is chosen after both points are converted and just before
                        ' printing. When the KihonP4 condition holds, the YH(2)–YH(3) edge is
                        ' written as 3.
                        If Men(i).Type = 1 And (KihonP4.Y - Keisya.HMae - Keisya.HAtu) < Men(i).P(3).Y Then
                            FNO1 = 2
                        End If
                        If frmMain.GetIkeihoukou() = 0 Then
                            PrintLine(FNO, "DL0," & FNO1 + 1 & ",-1,-1,-1," & rr.Y & txt6 & -rr.X & txt6 & rrr.Y & txt6 & -rrr.X)
                        Else
                            PrintLine(FNO, "DL0," & FNO1 + 1 & ",-1,-1,-1," & rr.X & txt6 & -rr.Y & txt6 & rrr.X & txt6 & -rrr.Y)
                        End If

                        ' Reset after that single edge, so the first piece of the XH(0)–XH(2)
                        ' split below is written as 1.
                        FNO1 = 0
                        ' The XH(0)–XH(2) edge is cut at the KihonP4-based level, not the KihonP3
                        ' level that the YH(0)–YH(2) test uses. As in the other splits, only the
                        ' part from the cut to XH(2) gets value 3.
                        If Men(i).Type = 1 And (KihonP4.Y - Keisya.HMae - Keisya.HAtu) < Men(i).P(3).Y Then
                            ' This is the first piece, from XH(0) to the KihonP4 cut, with value
                            ' 1.
                            r = Men(i).XH(0)
                            rrr.X = Men(i).XH(0).X
                            rrr.Y = KihonP4.Y - Keisya.HMae - Keisya.HAtu
                            funCal_cvt((r.X), (r.Y), (CtrX), (CtrY), (sTx), (sTy), (sTenkan), (sTenkanX), (sTenkanY), rr.X, rr.Y)
                            funCal_cvt((rrr.X), (rrr.Y), (CtrX), (CtrY), (sTx), (sTy), (sTenkan), (sTenkanX), (sTenkanY), t.X, t.Y)
                            If frmMain.GetIkeihoukou() = 0 Then
                                PrintLine(FNO, "DL0," & FNO1 + 1 & ",-1,-1,-1," & rr.Y & txt6 & -rr.X & txt6 & t.Y & txt6 & -t.X)
                            Else
                                PrintLine(FNO, "DL0," & FNO1 + 1 & ",-1,-1,-1," & rr.X & txt6 & -rr.Y & txt6 & t.X & txt6 & -t.Y)
                            End If
                            ' Value 3 applies only to the piece from the cut to XH(2).
                            FNO1 = 2
                            r.X = Men(i).XH(0).X
                            r.Y = KihonP4.Y - Keisya.HMae - Keisya.HAtu
                            rrr = Men(i).XH(2)
                            funCal_cvt((r.X), (r.Y), (CtrX), (CtrY), (sTx), (sTy), (sTenkan), (sTenkanX), (sTenkanY), rr.X, rr.Y)
                            funCal_cvt((rrr.X), (rrr.Y), (CtrX), (CtrY), (sTx), (sTy), (sTenkan), (sTenkanX), (sTenkanY), t.X, t.Y)
                            If frmMain.GetIkeihoukou() = 0 Then
                                PrintLine(FNO, "DL0," & FNO1 + 1 & ",-1,-1,-1," & rr.Y & txt6 & -rr.X & txt6 & t.Y & txt6 & -t.X)
                            Else
                                PrintLine(FNO, "DL0," & FNO1 + 1 & ",-1,-1,-1," & rr.X & txt6 & -rr.Y & txt6 & t.X & txt6 & -t.Y)
                            End If
                            ' This last reset of the layout means the next road surface, and the
                            ' west road lines, start from value 1.
                            FNO1 = 0
                        Else
                            ' This is the unsplit case. It writes a single value-1 record from
                            ' XH(0) to XH(2), with rrr and t in their ordinary roles.
                            r = Men(i).XH(0)
                            t = Men(i).XH(2)
                            funCal_cvt((r.X), (r.Y), (CtrX), (CtrY), (sTx), (sTy), (sTenkan), (sTenkanX), (sTenkanY), rr.X, rr.Y)
                            funCal_cvt((t.X), (t.Y), (CtrX), (CtrY), (sTx), (sTy), (sTenkan), (sTenkanX), (sTenkanY), rrr.X, rrr.Y)
                            If frmMain.GetIkeihoukou() = 0 Then
                                PrintLine(FNO, "DL0," & FNO1 + 1 & ",-1,-1,-1," & rr.Y & txt6 & -rr.X & txt6 & rrr.Y & txt6 & -rrr.X)
                            Else
                                PrintLine(FNO, "DL0," & FNO1 + 1 & ",-1,-1,-1," & rr.X & txt6 & -rr.Y & txt6 & rrr.X & txt6 & -rrr.Y)
                            End If

                        End If

                    End If
                ElseIf Men(i).N = 5 Then '台形
                    ' Road pentagons take '台形１' when P(1).X and P(4).X lie within 0.0001,
                    ' otherwise '台形２'. This is the reverse sense of the triangle test: near-equal
                    ' values pick the first layout. Both write fifteen records over YH(0..4) and
                    ' XH(0..4).
                    If Math.Abs(Men(i).P(1).X - Men(i).P(4).X) < 0.0001 Then
                        '台形１の場合
                        r = Men(i).YH(0)
                        ' The outline is
                        ' YH(0)→XH(0)→XH(1)→YH(1)→YH(4)→XH(4)→YH(3)→XH(3)→XH(2)→YH(2)→YH(0). It is
                        ' followed by YH(0)–YH(1), XH(1)–YH(4), YH(4)–XH(3), YH(2)–YH(3) and
                        ' XH(0)–XH(2).
                        t = Men(i).XH(0)
                        ' This is the first of ten outline records. The first three,
                        ' YH(0)→XH(0)→XH(1)→YH(1), match the second pentagon layout and both road
                        ' quad layouts.
                        funCal_cvt((r.X), (r.Y), (CtrX), (CtrY), (sTx), (sTy), (sTenkan), (sTenkanX), (sTenkanY), rr.X, rr.Y)
                        funCal_cvt((t.X), (t.Y), (CtrX), (CtrY), (sTx), (sTy), (sTenkan), (sTenkanX), (sTenkanY), rrr.X, rrr.Y)
                        If frmMain.GetIkeihoukou() = 0 Then
                            PrintLine(FNO, "DL0," & FNO1 + 1 & ",-1,-1,-1," & rr.Y & txt6 & -rr.X & txt6 & rrr.Y & txt6 & -rrr.X)
                        Else
                            PrintLine(FNO, "DL0," & FNO1 + 1 & ",-1,-1,-1," & rr.X & txt6 & -rr.Y & txt6 & rrr.X & txt6 & -rrr.Y)
                        End If
                        r = Men(i).XH(0)
                        t = Men(i).XH(1)
                        funCal_cvt((r.X), (r.Y), (CtrX), (CtrY), (sTx), (sTy), (sTenkan), (sTenkanX), (sTenkanY), rr.X, rr.Y)
                        funCal_cvt((t.X), (t.Y), (CtrX), (CtrY), (sTx), (sTy), (sTenkan), (sTenkanX), (sTenkanY), rrr.X, rrr.Y)
                        If frmMain.GetIkeihoukou() = 0 Then
                            PrintLine(FNO, "DL0," & FNO1 + 1 & ",-1,-1,-1," & rr.Y & txt6 & -rr.X & txt6 & rrr.Y & txt6 & -rrr.X)
                        Else
                            PrintLine(FNO, "DL0," & FNO1 + 1 & ",-1,-1,-1," & rr.X & txt6 & -rr.Y & txt6 & rrr.X & txt6 & -rrr.Y)
                        End If
                        r = Men(i).XH(1)
                        t = Men(i).YH(1)
                        funCal_cvt((r.X), (r.Y), (CtrX), (CtrY), (sTx), (sTy), (sTenkan), (sTenkanX), (sTenkanY), rr.X, rr.Y)
                        funCal_cvt((t.X), (t.Y), (CtrX), (CtrY), (sTx), (sTy), (sTenkan), (sTenkanX), (sTenkanY), rrr.X, rrr.Y)
                        If frmMain.GetIkeihoukou() = 0 Then
                            PrintLine(FNO, "DL0," & FNO1 + 1 & ",-1,-1,-1," & rr.Y & txt6 & -rr.X & txt6 & rrr.Y & txt6 & -rrr.X)
                        Else
                            PrintLine(FNO, "DL0," & FNO1 + 1 & ",-1,-1,-1," & rr.X & txt6 & -rr.Y & txt6 & rrr.X & txt6 & -rrr.Y)
                        End If
                        ' This layout follows the YH points from index 1 straight to index 4. The
                        ' second layout goes through XH(4) on the way instead.
                        r = Men(i).YH(1)
                        t = Men(i).YH(4)
                        funCal_cvt((r.X), (r.Y), (CtrX), (CtrY), (sTx), (sTy), (sTenkan), (sTenkanX), (sTenkanY), rr.X, rr.Y)
                        funCal_cvt((t.X), (t.Y), (CtrX), (CtrY), (sTx), (sTy), (sTenkan), (sTenkanX), (sTenkanY), rrr.X, rrr.Y)
                        If frmMain.GetIkeihoukou() = 0 Then
                            PrintLine(FNO, "DL0," & FNO1 + 1 & ",-1,-1,-1," & rr.Y & txt6 & -rr.X & txt6 & rrr.Y & txt6 & -rrr.X)
                        Else
                            PrintLine(FNO, "DL0," & FNO1 + 1 & ",-1,-1,-1," & rr.X & txt6 & -rr.Y & txt6 & rrr.X & txt6 & -rrr.Y)
                        End If
                        ' XH(4) is reached here and left in the very next record, towards YH(3).
                        r = Men(i).YH(4)
                        t = Men(i).XH(4)
                        funCal_cvt((r.X), (r.Y), (CtrX), (CtrY), (sTx), (sTy), (sTenkan), (sTenkanX), (sTenkanY), rr.X, rr.Y)
                        funCal_cvt((t.X), (t.Y), (CtrX), (CtrY), (sTx), (sTy), (sTenkan), (sTenkanX), (sTenkanY), rrr.X, rrr.Y)
                        If frmMain.GetIkeihoukou() = 0 Then
                            PrintLine(FNO, "DL0," & FNO1 + 1 & ",-1,-1,-1," & rr.Y & txt6 & -rr.X & txt6 & rrr.Y & txt6 & -rrr.X)
                        Else
                            PrintLine(FNO, "DL0," & FNO1 + 1 & ",-1,-1,-1," & rr.X & txt6 & -rr.Y & txt6 & rrr.X & txt6 & -rrr.Y)
                        End If
                        r = Men(i).XH(4)
                        t = Men(i).YH(3)
                        funCal_cvt((r.X), (r.Y), (CtrX), (CtrY), (sTx), (sTy), (sTenkan), (sTenkanX), (sTenkanY), rr.X, rr.Y)
                        funCal_cvt((t.X), (t.Y), (CtrX), (CtrY), (sTx), (sTy), (sTenkan), (sTenkanX), (sTenkanY), rrr.X, rrr.Y)
                        If frmMain.GetIkeihoukou() = 0 Then
                            PrintLine(FNO, "DL0," & FNO1 + 1 & ",-1,-1,-1," & rr.Y & txt6 & -rr.X & txt6 & rrr.Y & txt6 & -rrr.X)
                        Else
                            PrintLine(FNO, "DL0," & FNO1 + 1 & ",-1,-1,-1," & rr.X & txt6 & -rr.Y & txt6 & rrr.X & txt6 & -rrr.Y)
                        End If
                        ' YH(3)→XH(3) is the point where this layout and the second one share the
                        ' same order again until the outline closes.
                        r = Men(i).YH(3)
                        t = Men(i).XH(3)
                        funCal_cvt((r.X), (r.Y), (CtrX), (CtrY), (sTx), (sTy), (sTenkan), (sTenkanX), (sTenkanY), rr.X, rr.Y)
                        funCal_cvt((t.X), (t.Y), (CtrX), (CtrY), (sTx), (sTy), (sTenkan), (sTenkanX), (sTenkanY), rrr.X, rrr.Y)
                        If frmMain.GetIkeihoukou() = 0 Then
                            PrintLine(FNO, "DL0," & FNO1 + 1 & ",-1,-1,-1," & rr.Y & txt6 & -rr.X & txt6 & rrr.Y & txt6 & -rrr.X)
                        Else
                            PrintLine(FNO, "DL0," & FNO1 + 1 & ",-1,-1,-1," & rr.X & txt6 & -rr.Y & txt6 & rrr.X & txt6 & -rrr.Y)
                        End If
                        ' XH(3)→XH(2) walks the XH points back down.
                        r = Men(i).XH(3)
                        t = Men(i).XH(2)
                        funCal_cvt((r.X), (r.Y), (CtrX), (CtrY), (sTx), (sTy), (sTenkan), (sTenkanX), (sTenkanY), rr.X, rr.Y)
                        funCal_cvt((t.X), (t.Y), (CtrX), (CtrY), (sTx), (sTy), (sTenkan), (sTenkanX), (sTenkanY), rrr.X, rrr.Y)
                        If frmMain.GetIkeihoukou() = 0 Then
                            PrintLine(FNO, "DL0," & FNO1 + 1 & ",-1,-1,-1," & rr.Y & txt6 & -rr.X & txt6 & rrr.Y & txt6 & -rrr.X)
                        Else
                            PrintLine(FNO, "DL0," & FNO1 + 1 & ",-1,-1,-1," & rr.X & txt6 & -rr.Y & txt6 & rrr.X & txt6 & -rrr.Y)
                        End If
                        ' This record crosses from XH(2) to YH(2), the last point before the
                        ' outline closes.
                        r = Men(i).XH(2)
                        t = Men(i).YH(2)
                        funCal_cvt((r.X), (r.Y), (CtrX), (CtrY), (sTx), (sTy), (sTenkan), (sTenkanX), (sTenkanY), rr.X, rr.Y)
                        funCal_cvt((t.X), (t.Y), (CtrX), (CtrY), (sTx), (sTy), (sTenkan), (sTenkanX), (sTenkanY), rrr.X, rrr.Y)
                        If frmMain.GetIkeihoukou() = 0 Then
                            PrintLine(FNO, "DL0," & FNO1 + 1 & ",-1,-1,-1," & rr.Y & txt6 & -rr.X & txt6 & rrr.Y & txt6 & -rrr.X)
                        Else
                            PrintLine(FNO, "DL0," & FNO1 + 1 & ",-1,-1,-1," & rr.X & txt6 & -rr.Y & txt6 & rrr.X & txt6 & -rrr.Y)
                        End If
                        ' YH(2)→YH(0) closes the ten-record outline. The five inner lines follow,
                        ' and together with the outline they make the fifteen records.
                        r = Men(i).YH(2)
                        t = Men(i).YH(0)
                        funCal_cvt((r.X), (r.Y), (CtrX), (CtrY), (sTx), (sTy), (sTenkan), (sTenkanX), (sTenkanY), rr.X, rr.Y)
                        funCal_cvt((t.X), (t.Y), (CtrX), (CtrY), (sTx), (sTy), (sTenkan), (sTenkanX), (sTenkanY), rrr.X, rrr.Y)
                        If frmMain.GetIkeihoukou() = 0 Then
                            PrintLine(FNO, "DL0," & FNO1 + 1 & ",-1,-1,-1," & rr.Y & txt6 & -rr.X & txt6 & rrr.Y & txt6 & -rrr.X)
                        Else
                            PrintLine(FNO, "DL0," & FNO1 + 1 & ",-1,-1,-1," & rr.X & txt6 & -rr.Y & txt6 & rrr.X & txt6 & -rrr.Y)
                        End If
                        ' This is the first inner line, YH(0)–YH(1). It is the same in both
                        ' pentagon layouts.
                        r = Men(i).YH(0)
                        t = Men(i).YH(1)
                        funCal_cvt((r.X), (r.Y), (CtrX), (CtrY), (sTx), (sTy), (sTenkan), (sTenkanX), (sTenkanY), rr.X, rr.Y)
                        funCal_cvt((t.X), (t.Y), (CtrX), (CtrY), (sTx), (sTy), (sTenkan), (sTenkanX), (sTenkanY), rrr.X, rrr.Y)
                        If frmMain.GetIkeihoukou() = 0 Then
                            PrintLine(FNO, "DL0," & FNO1 + 1 & ",-1,-1,-1," & rr.Y & txt6 & -rr.X & txt6 & rrr.Y & txt6 & -rrr.X)
                        Else
                            PrintLine(FNO, "DL0," & FNO1 + 1 & ",-1,-1,-1," & rr.X & txt6 & -rr.Y & txt6 & rrr.X & txt6 & -rrr.Y)
                        End If
                        ' XH(1)–YH(4) is an inner line that both pentagon layouts draw.
                        r = Men(i).XH(1)
                        t = Men(i).YH(4)
                        funCal_cvt((r.X), (r.Y), (CtrX), (CtrY), (sTx), (sTy), (sTenkan), (sTenkanX), (sTenkanY), rr.X, rr.Y)
                        funCal_cvt((t.X), (t.Y), (CtrX), (CtrY), (sTx), (sTy), (sTenkan), (sTenkanX), (sTenkanY), rrr.X, rrr.Y)
                        If frmMain.GetIkeihoukou() = 0 Then
                            PrintLine(FNO, "DL0," & FNO1 + 1 & ",-1,-1,-1," & rr.Y & txt6 & -rr.X & txt6 & rrr.Y & txt6 & -rrr.X)
                        Else
                            PrintLine(FNO, "DL0," & FNO1 + 1 & ",-1,-1,-1," & rr.X & txt6 & -rr.Y & txt6 & rrr.X & txt6 & -rrr.Y)
                        End If
                        ' YH(4)–XH(3) is the one inner line that only this layout draws. The
                        ' second layout draws XH(4)–XH(3) instead.
                        r = Men(i).YH(4)
                        t = Men(i).XH(3)
                        funCal_cvt((r.X), (r.Y), (CtrX), (CtrY), (sTx), (sTy), (sTenkan), (sTenkanX), (sTenkanY), rr.X, rr.Y)
                        funCal_cvt((t.X), (t.Y), (CtrX), (CtrY), (sTx), (sTy), (sTenkan), (sTenkanX), (sTenkanY), rrr.X, rrr.Y)
                        If frmMain.GetIkeihoukou() = 0 Then
                            PrintLine(FNO, "DL0," & FNO1 + 1 & ",-1,-1,-1," & rr.Y & txt6 & -rr.X & txt6 & rrr.Y & txt6 & -rrr.X)
                        Else
                            PrintLine(FNO, "DL0," & FNO1 + 1 & ",-1,-1,-1," & rr.X & txt6 & -rr.Y & txt6 & rrr.X & txt6 & -rrr.Y)
                        End If
                        ' YH(2)–YH(3) is shared with the second layout.
                        r = Men(i).YH(2)
                        t = Men(i).YH(3)
                        funCal_cvt((r.X), (r.Y), (CtrX), (CtrY), (sTx), (sTy), (sTenkan), (sTenkanX), (sTenkanY), rr.X, rr.Y)
                        funCal_cvt((t.X), (t.Y), (CtrX), (CtrY), (sTx), (sTy), (sTenkan), (sTenkanX), (sTenkanY), rrr.X, rrr.Y)
                        If frmMain.GetIkeihoukou() = 0 Then
                            PrintLine(FNO, "DL0," & FNO1 + 1 & ",-1,-1,-1," & rr.Y & txt6 & -rr.X & txt6 & rrr.Y & txt6 & -rrr.X)
                        Else
                            PrintLine(FNO, "DL0," & FNO1 + 1 & ",-1,-1,-1," & rr.X & txt6 & -rr.Y & txt6 & rrr.X & txt6 & -rrr.Y)
                        End If
                        ' XH(0)–XH(2) is the last record. It appears in both pentagon layouts and
                        ' in both road quad layouts.
                        r = Men(i).XH(0)
                        t = Men(i).XH(2)
                        funCal_cvt((r.X), (r.Y), (CtrX), (CtrY), (sTx), (sTy), (sTenkan), (sTenkanX), (sTenkanY), rr.X, rr.Y)
                        funCal_cvt((t.X), (t.Y), (CtrX), (CtrY), (sTx), (sTy), (sTenkan), (sTenkanX), (sTenkanY), rrr.X, rrr.Y)
                        If frmMain.GetIkeihoukou() = 0 Then
                            PrintLine(FNO, "DL0," & FNO1 + 1 & ",-1,-1,-1," & rr.Y & txt6 & -rr.X & txt6 & rrr.Y & txt6 & -rrr.X)
                        Else
                            PrintLine(FNO, "DL0," & FNO1 + 1 & ",-1,-1,-1," & rr.X & txt6 & -rr.Y & txt6 & rrr.X & txt6 & -rrr.Y)
                        End If

                    Else
                        '台形２の場合
                        r = Men(i).YH(0)
                        ' The outline differs from the first layout only after YH(1), running
                        ' YH(1)→XH(4)→YH(4)→YH(3). The extra lines are YH(0)–YH(1), XH(1)–YH(4),
                        ' XH(4)–XH(3), YH(2)–YH(3) and XH(0)–XH(2).
                        t = Men(i).XH(0)
                        ' This layout starts with the same three records as the first pentagon
                        ' layout.
                        funCal_cvt((r.X), (r.Y), (CtrX), (CtrY), (sTx), (sTy), (sTenkan), (sTenkanX), (sTenkanY), rr.X, rr.Y)
                        funCal_cvt((t.X), (t.Y), (CtrX), (CtrY), (sTx), (sTy), (sTenkan), (sTenkanX), (sTenkanY), rrr.X, rrr.Y)
                        If frmMain.GetIkeihoukou() = 0 Then
                            PrintLine(FNO, "DL0," & FNO1 + 1 & ",-1,-1,-1," & rr.Y & txt6 & -rr.X & txt6 & rrr.Y & txt6 & -rrr.X)
                        Else
                            PrintLine(FNO, "DL0," & FNO1 + 1 & ",-1,-1,-1," & rr.X & txt6 & -rr.Y & txt6 & rrr.X & txt6 & -rrr.Y)
                        End If
                        r = Men(i).XH(0)
                        t = Men(i).XH(1)
                        funCal_cvt((r.X), (r.Y), (CtrX), (CtrY), (sTx), (sTy), (sTenkan), (sTenkanX), (sTenkanY), rr.X, rr.Y)
                        funCal_cvt((t.X), (t.Y), (CtrX), (CtrY), (sTx), (sTy), (sTenkan), (sTenkanX), (sTenkanY), rrr.X, rrr.Y)
                        If frmMain.GetIkeihoukou() = 0 Then
                            PrintLine(FNO, "DL0," & FNO1 + 1 & ",-1,-1,-1," & rr.Y & txt6 & -rr.X & txt6 & rrr.Y & txt6 & -rrr.X)
                        Else
                            PrintLine(FNO, "DL0," & FNO1 + 1 & ",-1,-1,-1," & rr.X & txt6 & -rr.Y & txt6 & rrr.X & txt6 & -rrr.Y)
                        End If
                        r = Men(i).XH(1)
                        t = Men(i).YH(1)
                        funCal_cvt((r.X), (r.Y), (CtrX), (CtrY), (sTx), (sTy), (sTenkan), (sTenkanX), (sTenkanY), rr.X, rr.Y)
                        funCal_cvt((t.X), (t.Y), (CtrX), (CtrY), (sTx), (sTy), (sTenkan), (sTenkanX), (sTenkanY), rrr.X, rrr.Y)
                        If frmMain.GetIkeihoukou() = 0 Then
                            PrintLine(FNO, "DL0," & FNO1 + 1 & ",-1,-1,-1," & rr.Y & txt6 & -rr.X & txt6 & rrr.Y & txt6 & -rrr.X)
                        Else
                            PrintLine(FNO, "DL0," & FNO1 + 1 & ",-1,-1,-1," & rr.X & txt6 & -rr.Y & txt6 & rrr.X & txt6 & -rrr.Y)
                        End If
                        ' YH(1)→XH(4) is the first record that differs from the first layout.
                        r = Men(i).YH(1)
                        t = Men(i).XH(4)
                        funCal_cvt((r.X), (r.Y), (CtrX), (CtrY), (sTx), (sTy), (sTenkan), (sTenkanX), (sTenkanY), rr.X, rr.Y)
                        funCal_cvt((t.X), (t.Y), (CtrX), (CtrY), (sTx), (sTy), (sTenkan), (sTenkanX), (sTenkanY), rrr.X, rrr.Y)
                        If frmMain.GetIkeihoukou() = 0 Then
                            PrintLine(FNO, "DL0," & FNO1 + 1 & ",-1,-1,-1," & rr.Y & txt6 & -rr.X & txt6 & rrr.Y & txt6 & -rrr.X)
                        Else
                            PrintLine(FNO, "DL0," & FNO1 + 1 & ",-1,-1,-1," & rr.X & txt6 & -rr.Y & txt6 & rrr.X & txt6 & -rrr.Y)
                        End If
                        ' XH(4)→YH(4) brings the outline back to the YH points at index 4.
                        r = Men(i).XH(4)
                        t = Men(i).YH(4)
                        funCal_cvt((r.X), (r.Y), (CtrX), (CtrY), (sTx), (sTy), (sTenkan), (sTenkanX), (sTenkanY), rr.X, rr.Y)
                        funCal_cvt((t.X), (t.Y), (CtrX), (CtrY), (sTx), (sTy), (sTenkan), (sTenkanX), (sTenkanY), rrr.X, rrr.Y)
                        If frmMain.GetIkeihoukou() = 0 Then
                            PrintLine(FNO, "DL0," & FNO1 + 1 & ",-1,-1,-1," & rr.Y & txt6 & -rr.X & txt6 & rrr.Y & txt6 & -rrr.X)
                        Else
                            PrintLine(FNO, "DL0," & FNO1 + 1 & ",-1,-1,-1," & rr.X & txt6 & -rr.Y & txt6 & rrr.X & txt6 & -rrr.Y)
                        End If
                        ' After YH(4)→YH(3) the outline rejoins the first layout's order, from
                        ' YH(3)→XH(3) on.
                        r = Men(i).YH(4)
                        t = Men(i).YH(3)
                        funCal_cvt((r.X), (r.Y), (CtrX), (CtrY), (sTx), (sTy), (sTenkan), (sTenkanX), (sTenkanY), rr.X, rr.Y)
                        funCal_cvt((t.X), (t.Y), (CtrX), (CtrY), (sTx), (sTy), (sTenkan), (sTenkanX), (sTenkanY), rrr.X, rrr.Y)
                        If frmMain.GetIkeihoukou() = 0 Then
                            PrintLine(FNO, "DL0," & FNO1 + 1 & ",-1,-1,-1," & rr.Y & txt6 & -rr.X & txt6 & rrr.Y & txt6 & -rrr.X)
                        Else
                            PrintLine(FNO, "DL0," & FNO1 + 1 & ",-1,-1,-1," & rr.X & txt6 & -rr.Y & txt6 & rrr.X & txt6 & -rrr.Y)
                        End If
                        r = Men(i).YH(3)
                        t = Men(i).XH(3)
                        funCal_cvt((r.X), (r.Y), (CtrX), (CtrY), (sTx), (sTy), (sTenkan), (sTenkanX), (sTenkanY), rr.X, rr.Y)
                        funCal_cvt((t.X), (t.Y), (CtrX), (CtrY), (sTx), (sTy), (sTenkan), (sTenkanX), (sTenkanY), rrr.X, rrr.Y)
                        If frmMain.GetIkeihoukou() = 0 Then
                            PrintLine(FNO, "DL0," & FNO1 + 1 & ",-1,-1,-1," & rr.Y & txt6 & -rr.X & txt6 & rrr.Y & txt6 & -rrr.X)
                        Else
                            PrintLine(FNO, "DL0," & FNO1 + 1 & ",-1,-1,-1," & rr.X & txt6 & -rr.Y & txt6 & rrr.X & txt6 & -rrr.Y)
                        End If
                        r = Men(i).XH(3)
                        t = Men(i).XH(2)
                        funCal_cvt((r.X), (r.Y), (CtrX), (CtrY), (sTx), (sTy), (sTenkan), (sTenkanX), (sTenkanY), rr.X, rr.Y)
                        funCal_cvt((t.X), (t.Y), (CtrX), (CtrY), (sTx), (sTy), (sTenkan), (sTenkanX), (sTenkanY), rrr.X, rrr.Y)
                        If frmMain.GetIkeihoukou() = 0 Then
                            PrintLine(FNO, "DL0," & FNO1 + 1 & ",-1,-1,-1," & rr.Y & txt6 & -rr.X & txt6 & rrr.Y & txt6 & -rrr.X)
                        Else
                            PrintLine(FNO, "DL0," & FNO1 + 1 & ",-1,-1,-1," & rr.X & txt6 & -rr.Y & txt6 & rrr.X & txt6 & -rrr.Y)
                        End If
                        r = Men(i).XH(2)
                        t = Men(i).YH(2)
                        funCal_cvt((r.X), (r.Y), (CtrX), (CtrY), (sTx), (sTy), (sTenkan), (sTenkanX), (sTenkanY), rr.X, rr.Y)
                        funCal_cvt((t.X), (t.Y), (CtrX), (CtrY), (sTx), (sTy), (sTenkan), (sTenkanX), (sTenkanY), rrr.X, rrr.Y)
                        If frmMain.GetIkeihoukou() = 0 Then
                            PrintLine(FNO, "DL0," & FNO1 + 1 & ",-1,-1,-1," & rr.Y & txt6 & -rr.X & txt6 & rrr.Y & txt6 & -rrr.X)
                        Else
                            PrintLine(FNO, "DL0," & FNO1 + 1 & ",-1,-1,-1," & rr.X & txt6 & -rr.Y & txt6 & rrr.X & txt6 & -rrr.Y)
                        End If
                        ' This record closes the ten-record outline at YH(0).
                        r = Men(i).YH(2)
                        t = Men(i).YH(0)
                        funCal_cvt((r.X), (r.Y), (CtrX), (CtrY), (sTx), (sTy), (sTenkan), (sTenkanX), (sTenkanY), rr.X, rr.Y)
                        funCal_cvt((t.X), (t.Y), (CtrX), (CtrY), (sTx), (sTy), (sTenkan), (sTenkanX), (sTenkanY), rrr.X, rrr.Y)
                        If frmMain.GetIkeihoukou() = 0 Then
                            PrintLine(FNO, "DL0," & FNO1 + 1 & ",-1,-1,-1," & rr.Y & txt6 & -rr.X & txt6 & rrr.Y & txt6 & -rrr.X)
                        Else
                            PrintLine(FNO, "DL0," & FNO1 + 1 & ",-1,-1,-1," & rr.X & txt6 & -rr.Y & txt6 & rrr.X & txt6 & -rrr.Y)
                        End If
                        ' The inner lines start here. Four of the five are the same as in the
                        ' first layout.
                        r = Men(i).YH(0)
                        t = Men(i).YH(1)
                        funCal_cvt((r.X), (r.Y), (CtrX), (CtrY), (sTx), (sTy), (sTenkan), (sTenkanX), (sTenkanY), rr.X, rr.Y)
                        funCal_cvt((t.X), (t.Y), (CtrX), (CtrY), (sTx), (sTy), (sTenkan), (sTenkanX), (sTenkanY), rrr.X, rrr.Y)
                        If frmMain.GetIkeihoukou() = 0 Then
                            PrintLine(FNO, "DL0," & FNO1 + 1 & ",-1,-1,-1," & rr.Y & txt6 & -rr.X & txt6 & rrr.Y & txt6 & -rrr.X)
                        Else
                            PrintLine(FNO, "DL0," & FNO1 + 1 & ",-1,-1,-1," & rr.X & txt6 & -rr.Y & txt6 & rrr.X & txt6 & -rrr.Y)
                        End If
                        r = Men(i).XH(1)
                        t = Men(i).YH(4)
                        funCal_cvt((r.X), (r.Y), (CtrX), (CtrY), (sTx), (sTy), (sTenkan), (sTenkanX), (sTenkanY), rr.X, rr.Y)
                        funCal_cvt((t.X), (t.Y), (CtrX), (CtrY), (sTx), (sTy), (sTenkan), (sTenkanX), (sTenkanY), rrr.X, rrr.Y)
                        If frmMain.GetIkeihoukou() = 0 Then
                            PrintLine(FNO, "DL0," & FNO1 + 1 & ",-1,-1,-1," & rr.Y & txt6 & -rr.X & txt6 & rrr.Y & txt6 & -rrr.X)
                        Else
                            PrintLine(FNO, "DL0," & FNO1 + 1 & ",-1,-1,-1," & rr.X & txt6 & -rr.Y & txt6 & rrr.X & txt6 & -rrr.Y)
                        End If
                        ' XH(4)–XH(3) is the one inner line this layout does not share with the
                        ' first.
                        r = Men(i).XH(4)
                        t = Men(i).XH(3)
                        funCal_cvt((r.X), (r.Y), (CtrX), (CtrY), (sTx), (sTy), (sTenkan), (sTenkanX), (sTenkanY), rr.X, rr.Y)
                        funCal_cvt((t.X), (t.Y), (CtrX), (CtrY), (sTx), (sTy), (sTenkan), (sTenkanX), (sTenkanY), rrr.X, rrr.Y)
                        If frmMain.GetIkeihoukou() = 0 Then
                            PrintLine(FNO, "DL0," & FNO1 + 1 & ",-1,-1,-1," & rr.Y & txt6 & -rr.X & txt6 & rrr.Y & txt6 & -rrr.X)
                        Else
                            PrintLine(FNO, "DL0," & FNO1 + 1 & ",-1,-1,-1," & rr.X & txt6 & -rr.Y & txt6 & rrr.X & txt6 & -rrr.Y)
                        End If
                        r = Men(i).YH(2)
                        t = Men(i).YH(3)
                        funCal_cvt((r.X), (r.Y), (CtrX), (CtrY), (sTx), (sTy), (sTenkan), (sTenkanX), (sTenkanY), rr.X, rr.Y)
                        funCal_cvt((t.X), (t.Y), (CtrX), (CtrY), (sTx), (sTy), (sTenkan), (sTenkanX), (sTenkanY), rrr.X, rrr.Y)
                        If frmMain.GetIkeihoukou() = 0 Then
                            PrintLine(FNO, "DL0," & FNO1 + 1 & ",-1,-1,-1," & rr.Y & txt6 & -rr.X & txt6 & rrr.Y & txt6 & -rrr.X)
                        Else
                            PrintLine(FNO, "DL0," & FNO1 + 1 & ",-1,-1,-1," & rr.X & txt6 & -rr.Y & txt6 & rrr.X & txt6 & -rrr.Y)
                        End If
                        ' This is the last record of this layout. No pentagon record changes FNO1,
                        ' so it is still 0 when the loop ends.
                        r = Men(i).XH(0)
                        t = Men(i).XH(2)
                        funCal_cvt((r.X), (r.Y), (CtrX), (CtrY), (sTx), (sTy), (sTenkan), (sTenkanX), (sTenkanY), rr.X, rr.Y)
                        funCal_cvt((t.X), (t.Y), (CtrX), (CtrY), (sTx), (sTy), (sTenkan), (sTenkanX), (sTenkanY), rrr.X, rrr.Y)
                        If frmMain.GetIkeihoukou() = 0 Then
                            PrintLine(FNO, "DL0," & FNO1 + 1 & ",-1,-1,-1," & rr.Y & txt6 & -rr.X & txt6 & rrr.Y & txt6 & -rrr.X)
                        Else
                            PrintLine(FNO, "DL0," & FNO1 + 1 & ",-1,-1,-1," & rr.X & txt6 & -rr.Y & txt6 & rrr.X & txt6 & -rrr.Y)
                        End If

                    End If
                End If
            End If
        Next i

        '西側道路がある場合

        If frmMain.GetKtype() = 2 Then
            ' With GetKtype() = 2, two lines spanning KihonP2.X to KihonP1.X are added: one at Y =
            ' KihonP4.Y - HMae and one at Y = KihonP4.Y - HMae - HAtu. For example, KihonP4.Y =
            ' 20, HMae = 3 and HAtu = 2 give lines at 17 and 15. Every road branch ends with FNO1
            ' = 0, so both lines are written as value 1.
            r.X = KihonP2.X
            ' Both ends of the first line share this Y, so the line is level in drawing
            ' coordinates. It runs from X = KihonP2.X to X = KihonP1.X.
            r.Y = KihonP4.Y - Keisya.HMae
            rrr.X = KihonP1.X
            rrr.Y = KihonP4.Y - Keisya.HMae
            ' r converts into rr and rrr converts into t. rrr itself is never printed here,
            ' because it holds raw coordinates.
            funCal_cvt((r.X), (r.Y), (CtrX), (CtrY), (sTx), (sTy), (sTenkan), (sTenkanX), (sTenkanY), rr.X, rr.Y)
            ' As in the split blocks, rrr is the raw point and t receives the converted one.
            funCal_cvt((rrr.X), (rrr.Y), (CtrX), (CtrY), (sTx), (sTy), (sTenkan), (sTenkanX), (sTenkanY), t.X, t.Y)
            If frmMain.GetIkeihoukou() = 0 Then
                PrintLine(FNO, "DL0," & FNO1 + 1 & ",-1,-1,-1," & rr.Y & txt6 & -rr.X & txt6 & t.Y & txt6 & -t.X)
            Else
                PrintLine(FNO, "DL0," & FNO1 + 1 & ",-1,-1,-1," & rr.X & txt6 & -rr.Y & txt6 & t.X & txt6 & -t.Y)
            End If

            ' The second line lies HAtu below the first, at the same cut level that the KType = 2
            ' quad splits test against. With HAtu = 0, both lines get the same coordinates and the
            ' file holds the same record twice.
            r.X = KihonP2.X
            r.Y = KihonP4.Y - Keisya.HMae - Keisya.HAtu
            rrr.X = KihonP1.X
            rrr.Y = KihonP4.Y - Keisya.HMae - Keisya.HAtu
            funCal_cvt((r.X), (r.Y), (CtrX), (CtrY), (sTx), (sTy), (sTenkan), (sTenkanX), (sTenkanY), rr.X, rr.Y)
            funCal_cvt((rrr.X), (rrr.Y), (CtrX), (CtrY), (sTx), (sTy), (sTenkan), (sTenkanX), (sTenkanY), t.X, t.Y)
            If frmMain.GetIkeihoukou() = 0 Then
                PrintLine(FNO, "DL0," & FNO1 + 1 & ",-1,-1,-1," & rr.Y & txt6 & -rr.X & txt6 & t.Y & txt6 & -t.X)
            Else
                PrintLine(FNO, "DL0," & FNO1 + 1 & ",-1,-1,-1," & rr.X & txt6 & -rr.Y & txt6 & t.X & txt6 & -t.Y)
            End If

        End If

        ' The PLT file is closed before the converter starts, so everything written is on disk
        ' when it reads the file.
        FileClose(FNO)

        ' Here FNO1 stops selecting styles and becomes the file number of the converter's
        ' parameter file. FreeFile returns a number not currently in use, and the PLT file is
        ' already closed.
        FNO1 = FreeFile()

        ' The converter's parameter file holds five lines: two numeric lines, a font name, the PLT
        ' path and the DXF path. OpenMode.Output rewrites it on every export.
        FileOpen(FNO1, BRINERIA_PATH & "\DXF_CONV.TMP", OpenMode.Output)
        ' The two numeric lines are literal text, not taken from any variable, so every export
        ' gives the converter the same first two values.
        PrintLine(FNO1, "0.000000")
        PrintLine(FNO1, "0.000000")
        ' The font name is also a literal, and this is the only place in the function where it is
        ' set.
        PrintLine(FNO1, "ＭＳ ゴシック")
        ' This must be the same path the PLT file was opened under above, or the converter reads a
        ' different file.
        PrintLine(FNO1, BRINERIA_PATH & "\" & "Test平面図.PLT")
        ' The DXF goes to BRINERIA_DATA_PATH rather than BRINERIA_PATH. It is named from BRINERIA_FILE without
        ' its extension, plus 平面図.DXF; for example, BRINERIA_FILE = site01.dat gives site01平面図.DXF.
        PrintLine(FNO1, BRINERIA_DATA_PATH & "\" & System.IO.Path.GetFileNameWithoutExtension(BRINERIA_FILE) & "平面図.DXF")
        ' The parameter file is closed before Process.Start, so all five lines are on disk when
        ' the converter starts.
        FileClose(FNO1)

        ' No arguments are passed to DXF2000.EXE on its command line. Anything the converter needs
        ' from this function has to come from files on disk.
        Dim myP As System.Diagnostics.Process

        ' The converter is started by bare file name, so Windows has to find DXF2000.EXE from the
        ' working directory or the search path. If it cannot, Process.Start throws, and the
        ' function ends with both the PLT and the parameter file already written.
        myP = System.Diagnostics.Process.Start("DXF2000.EXE")
        ' WaitForExit blocks this thread until the converter ends, so the function never returns
        ' while the conversion is still running. The exit code is not read.
        myP.WaitForExit()
        ' Close releases the handle to the finished process, and Dispose then releases the Process
        ' component itself.
        myP.Close()
        myP.Dispose()

        ' The result is always 0. Failures surface as exceptions, not as a return value.
        Return 0
    End Function

End Module
