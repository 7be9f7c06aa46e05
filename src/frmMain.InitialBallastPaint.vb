' Paints the PictureBox初期バラスト box by converting model points to screen points with funCal_cvt and
' drawing them with GDI+. Faces of Type 1 are rebuilt on each paint as GraphicsPath polygons in
' the shared Path_FB array, with Path_FBCnt set to how many were built. Those paths are then
' filled, outlined and labelled. Next come the G and C points of Result(3), the line or arrow
' between them and a GCLimit circle, then white beam edges for faces of other types. The handler
' ends by calling frmMainResultDisp.
Imports System.Drawing.Drawing2D
Imports AecLicense2

Partial Public Class frmMain
    Inherits Form


    ''' <summary>
    ''' Runs on every repaint of the box and draws only from shared form state (Men, Result, FB,
    ''' Path_FB, the min/max extents and z_scl), so a change to that state appears on screen only at
    ''' the next repaint.
    ''' </summary>
    Private Sub PictureBox13_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles PictureBox初期バラスト.Paint


        ' While SunpoCheck(0) returns -1 nothing is drawn and the box keeps its background.
        If BRINERIACal.SunpoCheck(0) = -1 Then Exit Sub
        ' Drawing is also skipped when every coordinate of both Result(3).G and Result(3).C is
        ' within 0.001 of zero. A point at (0.0005, -0.0002, 0) counts as zero, while (0.002, 0,
        ' 0) does not.
        If Math.Abs(Result(3).G.X) < 0.001 And Math.Abs(Result(3).G.Y) < 0.001 And Math.Abs(Result(3).G.Z) < 0.001 And Math.Abs(Result(3).C.X) < 0.001 And Math.Abs(Result(3).C.Y) < 0.001 And Math.Abs(Result(3).C.Z) < 0.001 Then Exit Sub


        ' When Raver_DispSW is set, the rectangle between the two mouse corners is outlined in
        ' yellow as four separate lines. This works whichever corner is larger, because no width
        ' or height is ever computed.
        If Raver_DispSW = True Then
            e.Graphics.DrawLine(Pens.Yellow, Mouse_xa, Mouse_ya, Mouse_xa, Mouse_yb)
            e.Graphics.DrawLine(Pens.Yellow, Mouse_xa, Mouse_yb, Mouse_xb, Mouse_yb)
            e.Graphics.DrawLine(Pens.Yellow, Mouse_xb, Mouse_yb, Mouse_xb, Mouse_ya)
            e.Graphics.DrawLine(Pens.Yellow, Mouse_xb, Mouse_ya, Mouse_xa, Mouse_ya)

        End If

        '符号表示２つ追加()
        Dim t1(7), t2(7) As String
        ' Row letters A to H and column digits 1 to 8 for face labels; the label code indexes
        ' these arrays directly, so only eight rows and eight columns can be named.
        t1(0) = "A" : t1(1) = "B" : t1(2) = "C" : t1(3) = "D" : t1(4) = "E" : t1(5) = "F" : t1(6) = "G" : t1(7) = "H"
        t2(0) = "1" : t2(1) = "2" : t2(2) = "3" : t2(3) = "4" : t2(4) = "5" : t2(5) = "6" : t2(6) = "7" : t2(7) = "8"

        Dim Vcnt As Double
        Dim xx1, xx2, yy1, yy2 As Double
        ' Chooses the projection set-up. xx1 and yy1 are the centre of the x/y extents. When
        ' GetIkeihoukou() is 0, the z centre takes zy for xx2 and zx for yy2 with an angle of 180;
        ' otherwise it takes zx and zy with 90. Every later drawing step calls GetIkeihoukou()
        ' again and, for 0, swaps the X and Y that funCal_cvt returns, so its value must stay the
        ' same for the whole paint.
        If GetIkeihoukou() = 0 Then
            xx1 = (x_min + x_max) / 2
            yy1 = (y_min + y_max) / 2
            xx2 = (zy_min + zy_max) / 2        'z軸中心
            yy2 = (zx_min + zx_max) / 2        'z軸中心
            Vcnt = 180

        Else
            xx1 = (x_min + x_max) / 2
            yy1 = (y_min + y_max) / 2
            xx2 = (zx_min + zx_max) / 2        'z軸中心
            yy2 = (zy_min + zy_max) / 2        'z軸中心
            Vcnt = 90


        End If


        ' The cosine and sine are computed once here. They are passed, with the centres and z_scl,
        ' unchanged to every funCal_cvt call below, so all shapes share one projection.
        Dim c2 As Double = Math.Cos(Radians(Vcnt))
        Dim s2 As Double = Math.Sin(Radians(Vcnt))

        ' kk counts the paths built, so Path_FB(0) to Path_FB(kk-1) end up holding the Type 1
        ' faces in Men order.
        Dim kk As Integer
        kk = 0
        Dim i As Integer
        Dim MM As PointF_
        Dim MM2 As PointF_
        Dim KK2 As PointF_
        Dim Pstr As PointF_

        For i = 0 To MenN - 1
            If Men(i).Type = 1 Then
                ' The previous GraphicsPath in the slot is disposed before a new one replaces it,
                ' because every paint builds fresh paths.
                If Path_FB(kk).Area IsNot Nothing Then Path_FB(kk).Area.Dispose()
                Path_FB(kk).Area = New GraphicsPath
                Dim myPoint(3) As Point
                ' The size from the declaration is discarded; the array gets exactly N points, one
                ' per vertex of the face.
                ReDim myPoint(Men(i).N - 1)
                If Men(i).N = 3 Then        '三角形

                    For J As Integer = 0 To Men(i).N - 1
                        MM = Men(i).P(J)
                        funCal_cvt(MM.X, MM.Y, xx1, yy1, c2, s2, z_scl, xx2, yy2, KK2.X, KK2.Y)
                        If GetIkeihoukou() = 0 Then
                            ' In mode 0 the converted X and Y trade places. Storing them in a
                            ' Point turns them into whole pixel values.
                            myPoint(J).X = KK2.Y
                            myPoint(J).Y = KK2.X
                        Else
                            myPoint(J).X = KK2.X
                            myPoint(J).Y = KK2.Y
                        End If
                    Next J

                ElseIf Men(i).N = 4 Then        '四角形
                    ' Going round a quadrilateral visits P(0), P(1), P(3), P(2): P(3) is the
                    ' neighbour of P(1) and P(2) the neighbour of P(0). Taking the points in
                    ' stored order would give a self-crossing bow-tie. The white beam outline
                    ' below walks the same edges.
                    MM = Men(i).P(0)
                    funCal_cvt(MM.X, MM.Y, xx1, yy1, c2, s2, z_scl, xx2, yy2, KK2.X, KK2.Y)
                    If GetIkeihoukou() = 0 Then
                        myPoint(0).X = KK2.Y
                        myPoint(0).Y = KK2.X
                    Else
                        myPoint(0).X = KK2.X
                        myPoint(0).Y = KK2.Y
                    End If

                    MM = Men(i).P(1)
                    funCal_cvt(MM.X, MM.Y, xx1, yy1, c2, s2, z_scl, xx2, yy2, KK2.X, KK2.Y)
                    If GetIkeihoukou() = 0 Then
                        myPoint(1).X = KK2.Y
                        myPoint(1).Y = KK2.X
                    Else
                        myPoint(1).X = KK2.X
                        myPoint(1).Y = KK2.Y
                    End If

                    MM = Men(i).P(3)
                    funCal_cvt(MM.X, MM.Y, xx1, yy1, c2, s2, z_scl, xx2, yy2, KK2.X, KK2.Y)
                    If GetIkeihoukou() = 0 Then
                        myPoint(2).X = KK2.Y
                        myPoint(2).Y = KK2.X
                    Else
                        myPoint(2).X = KK2.X
                        myPoint(2).Y = KK2.Y
                    End If

                    MM = Men(i).P(2)
                    funCal_cvt(MM.X, MM.Y, xx1, yy1, c2, s2, z_scl, xx2, yy2, KK2.X, KK2.Y)

                    If GetIkeihoukou() = 0 Then
                        myPoint(3).X = KK2.Y
                        myPoint(3).Y = KK2.X
                    Else
                        myPoint(3).X = KK2.X
                        myPoint(3).Y = KK2.Y
                    End If

                Else        '台形

                    ' Any N other than 3 or 4 is handled as a five-vertex face, walked P(0), P(1),
                    ' P(4), P(3), P(2), the same order the N = 5 beam outline uses.
                    MM = Men(i).P(0)
                    funCal_cvt(MM.X, MM.Y, xx1, yy1, c2, s2, z_scl, xx2, yy2, KK2.X, KK2.Y)
                    If GetIkeihoukou() = 0 Then
                        myPoint(0).X = KK2.Y
                        myPoint(0).Y = KK2.X
                    Else
                        myPoint(0).X = KK2.X
                        myPoint(0).Y = KK2.Y
                    End If

                    MM = Men(i).P(1)
                    funCal_cvt(MM.X, MM.Y, xx1, yy1, c2, s2, z_scl, xx2, yy2, KK2.X, KK2.Y)
                    If GetIkeihoukou() = 0 Then
                        myPoint(1).X = KK2.Y
                        myPoint(1).Y = KK2.X
                    Else
                        myPoint(1).X = KK2.X
                        myPoint(1).Y = KK2.Y
                    End If

                    MM = Men(i).P(4)
                    funCal_cvt(MM.X, MM.Y, xx1, yy1, c2, s2, z_scl, xx2, yy2, KK2.X, KK2.Y)
                    If GetIkeihoukou() = 0 Then
                        myPoint(2).X = KK2.Y
                        myPoint(2).Y = KK2.X
                    Else
                        myPoint(2).X = KK2.X
                        myPoint(2).Y = KK2.Y
                    End If

                    MM = Men(i).P(3)
                    funCal_cvt(MM.X, MM.Y, xx1, yy1, c2, s2, z_scl, xx2, yy2, KK2.X, KK2.Y)
                    If GetIkeihoukou() = 0 Then
                        myPoint(3).X = KK2.Y
                        myPoint(3).Y = KK2.X
                    Else
                        myPoint(3).X = KK2.X
                        myPoint(3).Y = KK2.Y
                    End If

                    MM = Men(i).P(2)
                    funCal_cvt(MM.X, MM.Y, xx1, yy1, c2, s2, z_scl, xx2, yy2, KK2.X, KK2.Y)
                    If GetIkeihoukou() = 0 Then
                        myPoint(4).X = KK2.Y
                        myPoint(4).Y = KK2.X
                    Else
                        myPoint(4).X = KK2.X
                        myPoint(4).Y = KK2.Y
                    End If

                End If
                ' AddPolygon closes the figure from the last point back to the first. MenNo
                ' records the source face, so the later passes can look up its VNo, HNo, GA and
                ' label data.
                Path_FB(kk).Area.AddPolygon(myPoint)
                Path_FB(kk).MenNo = i
                kk = kk + 1
            End If
        Next
        ' Path_FB must have room for one entry per Type 1 face. Path_FBCnt marks how many entries
        ' are current, and entries beyond it are left untouched.
        Path_FBCnt = kk

        Dim BB As Integer

        For i = 0 To Path_FBCnt - 1

            BB = Path_FB(i).MenNo

            ' Faces whose FB.UmeFlg cell, indexed by the face's VNo and HNo, is 1 are filled gray
            ' before any outline, so the outlines stay visible on top.
            If FB.UmeFlg(Men(BB).VNo, Men(BB).HNo) = 1 Then e.Graphics.FillPath(Brushes.Gray, Path_FB(i).Area)
        Next i

        'Path_FBに設定されてる東西南北(4方向のみ)の小梁廻りを面表示

        For i = 0 To Path_FBCnt - 1
            ' Outlines are drawn in two passes, DFlg 0 in lime and then DFlg 1 in yellow, so where
            ' two paths share an edge the yellow line is on top. A path with any other DFlg value
            ' gets no outline.
            If Path_FB(i).DFlg = 0 Then e.Graphics.DrawPath(Pens.Lime, Path_FB(i).Area)
        Next i
        For i = 0 To Path_FBCnt - 1
            If Path_FB(i).DFlg = 1 Then e.Graphics.DrawPath(Pens.Yellow, Path_FB(i).Area)
        Next i

        'ラベル表示

        For i = 0 To Path_FBCnt - 1
            Dim CC As Color
            ' Labels use the same colours, except that every DFlg other than 0 is labelled in
            ' yellow.
            If Path_FB(i).DFlg = 0 Then
                CC = Color.Lime

            Else
                CC = Color.Yellow
            End If
            ' The brush, font and StringFormat are created for each label and disposed at the end
            ' of the same iteration.
            Dim mybrush As SolidBrush = New SolidBrush(CC)
            Dim fn4 As Integer = 11
            Dim font2 As New Font("ＭＳ ゴシック", fn4)
            ' fh, the height of one line in this font, is the offset between the name line and the
            ' value line.
            Dim size As SizeF = e.Graphics.MeasureString("Sample", font2)
            Dim fh As Double
            fh = size.Height
            Dim JJ As Integer = Path_FB(i).MenNo
            ' Rows are lettered from the far end, with letter index RNumA - VNo - 1. With RNumA =
            ' 4, VNo = 0 and HNo = 2, the label is t1(3) & t2(2) = "D3". An index outside 0 to 7
            ' throws IndexOutOfRangeException, so VNo must be below RNumA, RNumA - VNo at most 8,
            ' and HNo at most 7.
            Dim str As String = t1(RNumA - Men(JJ).VNo - 1) & t2(Men(JJ).HNo)
            If Men(JJ).Type = 4 Then
                If Men(JJ).ZoAA <> 1 Then
                    str = "A" & t2(Men(JJ).HNo)
                Else
                    str = "A" & t2(Men(JJ).HNo) & "'"
                End If
            End If

            Dim sf As New StringFormat
            ' Centred text with LineAlignment Far puts the bottom of the text at the anchor, so
            ' each string sits centred just above its point.
            sf.Alignment = StringAlignment.Center 'または、Near、Far
            sf.LineAlignment = StringAlignment.Far   'または、Near、Far
            ' Labels are anchored at the face's GA point, converted and axis-swapped like the
            ' vertices.
            MM = Men(JJ).GA
            funCal_cvt(MM.X, MM.Y, xx1, yy1, c2, s2, z_scl, xx2, yy2, KK2.X, KK2.Y)
            If GetIkeihoukou() = 0 Then
                e.Graphics.DrawString(str, font2, mybrush, CInt(KK2.Y), CInt(KK2.X), sf)

                ' The second line shows the face's FB.BalAtu value to three decimals, so 1.23456
                ' prints as "1.235", and a value that rounds to "0.000", such as 0.0004, leaves it
                ' blank. In mode 0, fh is added to KK2.X because that coordinate becomes the
                ' screen Y after the swap.
                str = Format(FB.BalAtu(Men(JJ).VNo, Men(JJ).HNo), "0.000")
                If str = "0.000" Then str = ""
                e.Graphics.DrawString(str, font2, mybrush, CInt(KK2.Y), CInt(KK2.X + fh), sf)
            Else
                e.Graphics.DrawString(str, font2, mybrush, CInt(KK2.X), CInt(KK2.Y), sf)

                str = Format(FB.BalAtu(Men(JJ).VNo, Men(JJ).HNo), "0.000")
                If str = "0.000" Then str = ""
                e.Graphics.DrawString(str, font2, mybrush, CInt(KK2.X), CInt(KK2.Y + fh), sf)

            End If

            sf.Dispose()
            font2.Dispose()
            mybrush.Dispose()
        Next i


        Dim AA As Integer
        ' Magnification factor from TxtBaiFB. Val reads the leading number of the text, so empty
        ' or non-numeric text gives 0, and anything below 1 becomes 1. Assignment to Integer
        ' rounds a fraction, so "2.6" gives 3. AA scales both the G–C distance and the GCLimit
        ' circle below.
        AA = Val(TxtBaiFB.Text)
        If AA < 1 Then AA = 1

        'GC表示

        Pstr = Result(3).G
        ' Result(3).G is marked with a yellow circle of diameter 6 centred on its screen point.
        ' Pstr keeps the model G until it is overwritten further down.
        funCal_cvt(Pstr.X, Pstr.Y, xx1, yy1, c2, s2, z_scl, xx2, yy2, KK2.X, KK2.Y)
        If GetIkeihoukou() = 0 Then
            e.Graphics.DrawEllipse(Pens.Yellow, KK2.Y - 3, KK2.X - 3, 6, 6)
        Else
            e.Graphics.DrawEllipse(Pens.Yellow, KK2.X - 3, KK2.Y - 3, 6, 6)

        End If

        'CP表示
        Dim MM0 As PointF_
        MM0 = Result(3).C
        Dim CR As Double
        ' CR is the plane distance from G to C, using X and Y only. With G = (0, 0) and C = (0.03,
        ' 0.04), CR = 0.05, so with AA = 10 funCal_hrz is given a length of 0.5.
        CR = (((Pstr.X - MM0.X) ^ 2 + (Pstr.Y - MM0.Y) ^ 2) ^ 0.5)
        Dim Pstr3 As PointF_
        ' The point that funCal_hrz returns through its last two arguments is what gets marked in
        ' cyan; when it returns -1, the unscaled C is marked instead.
        If funCal_hrz(Pstr.X, Pstr.Y, MM0.X, MM0.Y, CR * AA, Pstr3.X, Pstr3.Y) = -1 Then Pstr3 = MM0

        funCal_cvt(Pstr3.X, Pstr3.Y, xx1, yy1, c2, s2, z_scl, xx2, yy2, KK2.X, KK2.Y)
        If GetIkeihoukou() = 0 Then
            e.Graphics.DrawEllipse(Pens.Cyan, KK2.Y - 3, KK2.X - 3, 6, 6)
        Else
            e.Graphics.DrawEllipse(Pens.Cyan, KK2.X - 3, KK2.Y - 3, 6, 6)

        End If
        'GC、CP間線表示
        funCal_cvt(Pstr.X, Pstr.Y, xx1, yy1, c2, s2, z_scl, xx2, yy2, KK2.X, KK2.Y)
        ' KK2 now holds the screen point of G, and Pstr is overwritten with the screen point of
        ' Pstr3, so from here Pstr no longer holds the model G. KK2 stays at G until the beam loop
        ' reuses it.
        funCal_cvt(Pstr3.X, Pstr3.Y, xx1, yy1, c2, s2, z_scl, xx2, yy2, Pstr.X, Pstr.Y)
        Dim C1 As Color
        ' GCFlg sets both colour and style: 1 gives a plain cyan line, and any other value a red
        ' arrow drawn by DrawYa from G towards the marked point.
        If Result(3).GCFlg = 1 Then        'GC<0.2のとき
            C1 = Color.Cyan
        Else
            C1 = Color.Red
        End If
        Dim Fpen As Pen
        Fpen = New Pen(C1)

        If Result(3).GCFlg = 1 Then        'GC<0.2のとき
            If GetIkeihoukou() = 0 Then
                e.Graphics.DrawLine(Fpen, KK2.Y, KK2.X, Pstr.Y, Pstr.X)
            Else
                e.Graphics.DrawLine(Fpen, KK2.X, KK2.Y, Pstr.X, Pstr.Y)
            End If

        Else        '矢印表示

            If GetIkeihoukou() = 0 Then
                DrawYa(KK2.Y, KK2.X, Pstr.Y, Pstr.X, "", -9999999, 0, C1, e, 0, 0, 1)
            Else
                DrawYa(KK2.X, KK2.Y, Pstr.X, Pstr.Y, "", -9999999, 0, C1, e, 0, 0, 1)
            End If


        End If


        Dim RR As Integer
        ' The radius is GCLimit scaled by z_scl and by the same AA as the G–C distance, and the
        ' circle is centred on G in the line's colour. Assignment to Integer rounds it, and a
        ' radius of 0 or less draws nothing. For example, GCLimit 0.05, z_scl 200 and AA 2 give RR
        ' = 20, a 40-pixel circle.
        RR = GCLimit * z_scl * AA
        If RR > 0 Then        'GC長さ追加
            If GetIkeihoukou() = 0 Then
                e.Graphics.DrawEllipse(Fpen, KK2.Y - RR, KK2.X - RR, RR * 2, RR * 2)
            Else
                e.Graphics.DrawEllipse(Fpen, KK2.X - RR, KK2.Y - RR, RR * 2, RR * 2)
            End If

        End If

        ' The coloured pen is disposed, and the variable is reused for the white pen that draws
        ' all beam edges from here on.
        Fpen.Dispose()
        Fpen = New Pen(Color.White)


        '小梁表示

        For i = 0 To MenN - 1
            ' The second pass over all faces outlines those whose Type is neither 1 nor 4 with
            ' white lines. Each edge converts both endpoints and applies the same mode 0 swap as
            ' the polygons.
            If Men(i).Type <> 1 And Men(i).Type <> 4 Then
                If Men(i).N = 3 Then        '三角形
                    ' Triangle edges are P(0)-P(1), P(1)-P(2) and P(2)-P(0).
                    MM = Men(i).P(0)
                    MM2 = Men(i).P(1)
                    funCal_cvt(MM.X, MM.Y, xx1, yy1, c2, s2, z_scl, xx2, yy2, KK2.X, KK2.Y)
                    funCal_cvt(MM2.X, MM2.Y, xx1, yy1, c2, s2, z_scl, xx2, yy2, Pstr.X, Pstr.Y)
                    If GetIkeihoukou() = 0 Then
                        e.Graphics.DrawLine(Fpen, KK2.Y, KK2.X, Pstr.Y, Pstr.X)
                    Else
                        e.Graphics.DrawLine(Fpen, KK2.X, KK2.Y, Pstr.X, Pstr.Y)
                    End If

                    MM = Men(i).P(1)
                    MM2 = Men(i).P(2)
                    funCal_cvt(MM.X, MM.Y, xx1, yy1, c2, s2, z_scl, xx2, yy2, KK2.X, KK2.Y)
                    funCal_cvt(MM2.X, MM2.Y, xx1, yy1, c2, s2, z_scl, xx2, yy2, Pstr.X, Pstr.Y)
                    If GetIkeihoukou() = 0 Then
                        e.Graphics.DrawLine(Fpen, KK2.Y, KK2.X, Pstr.Y, Pstr.X)
                    Else
                        e.Graphics.DrawLine(Fpen, KK2.X, KK2.Y, Pstr.X, Pstr.Y)
                    End If

                    MM = Men(i).P(2)
                    MM2 = Men(i).P(0)
                    funCal_cvt(MM.X, MM.Y, xx1, yy1, c2, s2, z_scl, xx2, yy2, KK2.X, KK2.Y)
                    funCal_cvt(MM2.X, MM2.Y, xx1, yy1, c2, s2, z_scl, xx2, yy2, Pstr.X, Pstr.Y)
                    If GetIkeihoukou() = 0 Then
                        e.Graphics.DrawLine(Fpen, KK2.Y, KK2.X, Pstr.Y, Pstr.X)
                    Else
                        e.Graphics.DrawLine(Fpen, KK2.X, KK2.Y, Pstr.X, Pstr.Y)
                    End If

                ElseIf Men(i).N = 4 Then        '四角形
                    ' When GetKtype() is not 2, a quadrilateral is outlined P(0)-P(1), P(1)-P(3),
                    ' P(3)-P(2), P(2)-P(0), the same walk as the filled polygons.
                    If GetKtype() <> 2 Then
                        MM = Men(i).P(0)
                        MM2 = Men(i).P(1)
                        funCal_cvt(MM.X, MM.Y, xx1, yy1, c2, s2, z_scl, xx2, yy2, KK2.X, KK2.Y)
                        funCal_cvt(MM2.X, MM2.Y, xx1, yy1, c2, s2, z_scl, xx2, yy2, Pstr.X, Pstr.Y)
                        If GetIkeihoukou() = 0 Then
                            e.Graphics.DrawLine(Fpen, KK2.Y, KK2.X, Pstr.Y, Pstr.X)
                        Else
                            e.Graphics.DrawLine(Fpen, KK2.X, KK2.Y, Pstr.X, Pstr.Y)
                        End If

                        MM = Men(i).P(1)
                        MM2 = Men(i).P(3)
                        funCal_cvt(MM.X, MM.Y, xx1, yy1, c2, s2, z_scl, xx2, yy2, KK2.X, KK2.Y)
                        funCal_cvt(MM2.X, MM2.Y, xx1, yy1, c2, s2, z_scl, xx2, yy2, Pstr.X, Pstr.Y)
                        If GetIkeihoukou() = 0 Then
                            e.Graphics.DrawLine(Fpen, KK2.Y, KK2.X, Pstr.Y, Pstr.X)
                        Else
                            e.Graphics.DrawLine(Fpen, KK2.X, KK2.Y, Pstr.X, Pstr.Y)
                        End If

                        MM = Men(i).P(3)
                        MM2 = Men(i).P(2)
                        funCal_cvt(MM.X, MM.Y, xx1, yy1, c2, s2, z_scl, xx2, yy2, KK2.X, KK2.Y)
                        funCal_cvt(MM2.X, MM2.Y, xx1, yy1, c2, s2, z_scl, xx2, yy2, Pstr.X, Pstr.Y)
                        If GetIkeihoukou() = 0 Then
                            e.Graphics.DrawLine(Fpen, KK2.Y, KK2.X, Pstr.Y, Pstr.X)
                        Else
                            e.Graphics.DrawLine(Fpen, KK2.X, KK2.Y, Pstr.X, Pstr.Y)
                        End If

                        MM = Men(i).P(2)
                        MM2 = Men(i).P(0)
                        funCal_cvt(MM.X, MM.Y, xx1, yy1, c2, s2, z_scl, xx2, yy2, KK2.X, KK2.Y)
                        funCal_cvt(MM2.X, MM2.Y, xx1, yy1, c2, s2, z_scl, xx2, yy2, Pstr.X, Pstr.Y)
                        If GetIkeihoukou() = 0 Then
                            e.Graphics.DrawLine(Fpen, KK2.Y, KK2.X, Pstr.Y, Pstr.X)
                        Else
                            e.Graphics.DrawLine(Fpen, KK2.X, KK2.Y, Pstr.X, Pstr.Y)
                        End If


                    Else        '鉄骨
                        '横梁
                        MM = Men(i).P(0)
                        ' When GetKtype() is 2, the edge P(0)-P(1) is drawn first, and the
                        ' remaining sides follow in the steps below.
                        MM2 = Men(i).P(1)
                        funCal_cvt(MM.X, MM.Y, xx1, yy1, c2, s2, z_scl, xx2, yy2, KK2.X, KK2.Y)
                        funCal_cvt(MM2.X, MM2.Y, xx1, yy1, c2, s2, z_scl, xx2, yy2, Pstr.X, Pstr.Y)
                        If GetIkeihoukou() = 0 Then
                            e.Graphics.DrawLine(Fpen, KK2.Y, KK2.X, Pstr.Y, Pstr.X)
                        Else
                            e.Graphics.DrawLine(Fpen, KK2.X, KK2.Y, Pstr.X, Pstr.Y)
                        End If

                        '縦梁
                        '梁代表４
                        If Men(i).Type = 1 And KihonP4.Y - Keisya.HMae - Keisya.HAtu < Men(i).P(3).Y Then
                            '梁代表４と波黒梁代表部４が交わってる場合
                            MM = Men(i).P(1)
                            MM2.X = Men(i).P(1).X
                            MM2.Y = KihonP4.Y - Keisya.HMae - Keisya.HAtu
                            funCal_cvt(MM.X, MM.Y, xx1, yy1, c2, s2, z_scl, xx2, yy2, KK2.X, KK2.Y)
                            funCal_cvt(MM2.X, MM2.Y, xx1, yy1, c2, s2, z_scl, xx2, yy2, Pstr.X, Pstr.Y)
                            If GetIkeihoukou() = 0 Then
                                e.Graphics.DrawLine(Fpen, KK2.Y, KK2.X, Pstr.Y, Pstr.X)
                            Else
                                e.Graphics.DrawLine(Fpen, KK2.X, KK2.Y, Pstr.X, Pstr.Y)
                            End If
                            'ここから（2020/02/06）
                            Fpen.DashStyle = DashStyle.Dot
                            MM.X = Men(i).P(3).X
                            MM.Y = KihonP4.Y - Keisya.HMae - Keisya.HAtu
                            MM2 = Men(i).P(3)
                            funCal_cvt(MM.X, MM.Y, xx1, yy1, c2, s2, z_scl, xx2, yy2, KK2.X, KK2.Y)
                            funCal_cvt(MM2.X, MM2.Y, xx1, yy1, c2, s2, z_scl, xx2, yy2, Pstr.X, Pstr.Y)
                            If GetIkeihoukou() = 0 Then
                                e.Graphics.DrawLine(Fpen, KK2.Y, KK2.X, Pstr.Y, Pstr.X)
                            Else
                                e.Graphics.DrawLine(Fpen, KK2.X, KK2.Y, Pstr.X, Pstr.Y)
                            End If
                            Fpen.DashStyle = DashStyle.Solid
                            'ここまで（2020/02/06）
                        Else
                            ' Side edge from P(1) to P(3).
                            MM = Men(i).P(1)
                            MM2 = Men(i).P(3)
                            funCal_cvt(MM.X, MM.Y, xx1, yy1, c2, s2, z_scl, xx2, yy2, KK2.X, KK2.Y)
                            funCal_cvt(MM2.X, MM2.Y, xx1, yy1, c2, s2, z_scl, xx2, yy2, Pstr.X, Pstr.Y)
                            If GetIkeihoukou() = 0 Then
                                e.Graphics.DrawLine(Fpen, KK2.Y, KK2.X, Pstr.Y, Pstr.X)
                            Else
                                e.Graphics.DrawLine(Fpen, KK2.X, KK2.Y, Pstr.X, Pstr.Y)
                            End If
                        End If
                        'ここから（2020/02/06）
                        If Men(i).Type = 1 And KihonP4.Y - Keisya.HMae - Keisya.HAtu < Men(i).P(3).Y Then Fpen.DashStyle = DashStyle.Dot
                        'ここまで（2020/02/06）
                        MM = Men(i).P(3)
                        ' Edge from P(3) to P(2), opposite the first edge.
                        MM2 = Men(i).P(2)
                        funCal_cvt(MM.X, MM.Y, xx1, yy1, c2, s2, z_scl, xx2, yy2, KK2.X, KK2.Y)
                        funCal_cvt(MM2.X, MM2.Y, xx1, yy1, c2, s2, z_scl, xx2, yy2, Pstr.X, Pstr.Y)
                        If GetIkeihoukou() = 0 Then
                            e.Graphics.DrawLine(Fpen, KK2.Y, KK2.X, Pstr.Y, Pstr.X)
                        Else
                            e.Graphics.DrawLine(Fpen, KK2.X, KK2.Y, Pstr.X, Pstr.Y)
                        End If
                        'ここから（2020/02/06）
                        Fpen.DashStyle = DashStyle.Solid
                        'ここまで（2020/02/06）
                        'ここから（2020/02/06）
                        '梁代表
                        If Men(i).Type = 1 And KihonP3.Y - Keisya.HMae - Keisya.HAtu < Men(i).P(2).Y Then
                            '梁代表と波黒梁代表部が交わってる場合
                            MM = Men(i).P(0)
                            MM2.X = Men(i).P(0).X
                            MM2.Y = KihonP3.Y - Keisya.HMae - Keisya.HAtu
                            funCal_cvt(MM.X, MM.Y, xx1, yy1, c2, s2, z_scl, xx2, yy2, KK2.X, KK2.Y)
                            funCal_cvt(MM2.X, MM2.Y, xx1, yy1, c2, s2, z_scl, xx2, yy2, Pstr.X, Pstr.Y)
                            If GetIkeihoukou() = 0 Then
                                e.Graphics.DrawLine(Fpen, KK2.Y, KK2.X, Pstr.Y, Pstr.X)
                            Else
                                e.Graphics.DrawLine(Fpen, KK2.X, KK2.Y, Pstr.X, Pstr.Y)
                            End If
                            Fpen.DashStyle = DashStyle.Dot
                            MM.X = Men(i).P(0).X
                            MM.Y = KihonP3.Y - Keisya.HMae - Keisya.HAtu
                            MM2 = Men(i).P(2)
                            funCal_cvt(MM.X, MM.Y, xx1, yy1, c2, s2, z_scl, xx2, yy2, KK2.X, KK2.Y)
                            funCal_cvt(MM2.X, MM2.Y, xx1, yy1, c2, s2, z_scl, xx2, yy2, Pstr.X, Pstr.Y)
                            If GetIkeihoukou() = 0 Then
                                e.Graphics.DrawLine(Fpen, KK2.Y, KK2.X, Pstr.Y, Pstr.X)
                            Else
                                e.Graphics.DrawLine(Fpen, KK2.X, KK2.Y, Pstr.X, Pstr.Y)
                            End If
                            Fpen.DashStyle = DashStyle.Solid
                        Else
                            ' Side edge from P(2) back to P(0), closing the outline.
                            MM = Men(i).P(2)
                            MM2 = Men(i).P(0)
                            funCal_cvt(MM.X, MM.Y, xx1, yy1, c2, s2, z_scl, xx2, yy2, KK2.X, KK2.Y)
                            funCal_cvt(MM2.X, MM2.Y, xx1, yy1, c2, s2, z_scl, xx2, yy2, Pstr.X, Pstr.Y)
                            If GetIkeihoukou() = 0 Then
                                e.Graphics.DrawLine(Fpen, KK2.Y, KK2.X, Pstr.Y, Pstr.X)
                            Else
                                e.Graphics.DrawLine(Fpen, KK2.X, KK2.Y, Pstr.X, Pstr.Y)
                            End If
                        End If
                        'ここまで（2020/02/06）
                    End If

                ElseIf Men(i).N = 5 Then        '台形
                    ' Five-vertex faces are outlined P(0), P(1), P(4), P(3), P(2) and back to
                    ' P(0), matching the polygon order of the first pass.
                    MM = Men(i).P(0)
                    MM2 = Men(i).P(1)
                    funCal_cvt(MM.X, MM.Y, xx1, yy1, c2, s2, z_scl, xx2, yy2, KK2.X, KK2.Y)
                    funCal_cvt(MM2.X, MM2.Y, xx1, yy1, c2, s2, z_scl, xx2, yy2, Pstr.X, Pstr.Y)
                    If GetIkeihoukou() = 0 Then
                        e.Graphics.DrawLine(Fpen, KK2.Y, KK2.X, Pstr.Y, Pstr.X)
                    Else
                        e.Graphics.DrawLine(Fpen, KK2.X, KK2.Y, Pstr.X, Pstr.Y)
                    End If

                    MM = Men(i).P(1)
                    MM2 = Men(i).P(4)
                    funCal_cvt(MM.X, MM.Y, xx1, yy1, c2, s2, z_scl, xx2, yy2, KK2.X, KK2.Y)
                    funCal_cvt(MM2.X, MM2.Y, xx1, yy1, c2, s2, z_scl, xx2, yy2, Pstr.X, Pstr.Y)
                    If GetIkeihoukou() = 0 Then
                        e.Graphics.DrawLine(Fpen, KK2.Y, KK2.X, Pstr.Y, Pstr.X)
                    Else
                        e.Graphics.DrawLine(Fpen, KK2.X, KK2.Y, Pstr.X, Pstr.Y)
                    End If

                    MM = Men(i).P(4)
                    MM2 = Men(i).P(3)
                    funCal_cvt(MM.X, MM.Y, xx1, yy1, c2, s2, z_scl, xx2, yy2, KK2.X, KK2.Y)
                    funCal_cvt(MM2.X, MM2.Y, xx1, yy1, c2, s2, z_scl, xx2, yy2, Pstr.X, Pstr.Y)
                    If GetIkeihoukou() = 0 Then
                        e.Graphics.DrawLine(Fpen, KK2.Y, KK2.X, Pstr.Y, Pstr.X)
                    Else
                        e.Graphics.DrawLine(Fpen, KK2.X, KK2.Y, Pstr.X, Pstr.Y)
                    End If

                    MM = Men(i).P(3)
                    MM2 = Men(i).P(2)
                    funCal_cvt(MM.X, MM.Y, xx1, yy1, c2, s2, z_scl, xx2, yy2, KK2.X, KK2.Y)
                    funCal_cvt(MM2.X, MM2.Y, xx1, yy1, c2, s2, z_scl, xx2, yy2, Pstr.X, Pstr.Y)
                    If GetIkeihoukou() = 0 Then
                        e.Graphics.DrawLine(Fpen, KK2.Y, KK2.X, Pstr.Y, Pstr.X)
                    Else
                        e.Graphics.DrawLine(Fpen, KK2.X, KK2.Y, Pstr.X, Pstr.Y)
                    End If

                    MM = Men(i).P(2)
                    MM2 = Men(i).P(0)
                    funCal_cvt(MM.X, MM.Y, xx1, yy1, c2, s2, z_scl, xx2, yy2, KK2.X, KK2.Y)
                    funCal_cvt(MM2.X, MM2.Y, xx1, yy1, c2, s2, z_scl, xx2, yy2, Pstr.X, Pstr.Y)
                    If GetIkeihoukou() = 0 Then
                        e.Graphics.DrawLine(Fpen, KK2.Y, KK2.X, Pstr.Y, Pstr.X)
                    Else
                        e.Graphics.DrawLine(Fpen, KK2.X, KK2.Y, Pstr.X, Pstr.Y)
                    End If

                End If

            End If

        Next i

        ' When GetKtype() is 2, two extra lines span from KihonP2.X to KihonP1.X. One is at model
        ' Y = KihonP4.Y - Keisya.HMae, and the other is Keisya.HAtu lower in model Y.
        If GetKtype() = 2 Then        '鉄骨
            '横梁
            MM.X = KihonP2.X
            MM.Y = KihonP4.Y - Keisya.HMae
            MM2.X = KihonP1.X
            MM2.Y = KihonP4.Y - Keisya.HMae
            funCal_cvt(MM.X, MM.Y, xx1, yy1, c2, s2, z_scl, xx2, yy2, KK2.X, KK2.Y)
            funCal_cvt(MM2.X, MM2.Y, xx1, yy1, c2, s2, z_scl, xx2, yy2, Pstr.X, Pstr.Y)
            If GetIkeihoukou() = 0 Then
                e.Graphics.DrawLine(Fpen, KK2.Y, KK2.X, Pstr.Y, Pstr.X)
            Else
                e.Graphics.DrawLine(Fpen, KK2.X, KK2.Y, Pstr.X, Pstr.Y)
            End If

            MM.X = KihonP2.X
            MM.Y = KihonP4.Y - Keisya.HMae - Keisya.HAtu
            MM2.X = KihonP1.X
            MM2.Y = KihonP4.Y - Keisya.HMae - Keisya.HAtu
            funCal_cvt(MM.X, MM.Y, xx1, yy1, c2, s2, z_scl, xx2, yy2, KK2.X, KK2.Y)
            funCal_cvt(MM2.X, MM2.Y, xx1, yy1, c2, s2, z_scl, xx2, yy2, Pstr.X, Pstr.Y)
            If GetIkeihoukou() = 0 Then
                e.Graphics.DrawLine(Fpen, KK2.Y, KK2.X, Pstr.Y, Pstr.X)
            Else
                e.Graphics.DrawLine(Fpen, KK2.X, KK2.Y, Pstr.X, Pstr.Y)
            End If
        End If

        ' The white pen is disposed here, so no drawing with Fpen may follow.
        Fpen.Dispose()

        ' frmMainResultDisp runs after all drawing, on every paint that got past the two early
        ' exits.
        Call frmMainResultDisp()        '反力表示()

    End Sub

End Class
