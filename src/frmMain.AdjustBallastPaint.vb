' Paints the ballast-adjustment picture box from shared model arrays. Faces of type 1 or 4 are
' rebuilt as GraphicsPath outlines in Path_SB, with MenNo pointing back into Men and Path_SBCnt
' holding the count. These outlines are then filled, outlined and labelled. Next come the G point
' of Result(3), a point from funCal_hrz, the link between them and a limit circle, then joint
' lines of the other faces and, for GetKtype() = 2, two side-plate lines. Every model point passes
' through funCal_cvt with one shared centre and rotation, and screen X and Y are swapped when
' GetIkeihoukou() returns 0.
Imports System.Drawing.Drawing2D

Partial Public Class frmMain
    Inherits Form

    ''' <summary>
    ''' Runs on every repaint of the picture box, so all geometry, including the Path_SB outlines,
    ''' is recomputed from the current Men, Result(3) and KihonP values each time. Nothing is cached
    ''' between paints except what is written back into Path_SB and Path_SBCnt.
    ''' </summary>
    Private Sub PictureBox12_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles PictureBox調整バラスト.Paint

        ' Label lookup tables: WK_Str1 gives the letter for a row and WK_Str2 the digit for a
        ' column. Both are filled with eight entries below.
        Dim WK_Str1(), WK_Str2() As String
        ' One pen, recreated several times, is used for the G–C link, the limit circle, and later
        ' the white joint and side-plate lines. It is disposed before each replacement and once
        ' more at the end.
        Dim objPen2 As Pen
        Dim PB_cx, PB_cy, PB_cz, PB_cz2, WK_cos, WK_sin As Double
        Dim WK_r As Double, WK_m As Integer
        Dim p1, p2 As Integer
        Dim WK_Pa() As Point
        Dim WK_Color As Color
        ' WK_P1 and WK_P2 hold model-space endpoints. WK_P1_L_W and WK_P1_L_H receive the
        ' funCal_cvt results for the first and second endpoint of each line drawn.
        Dim WK_P1, WK_P2, WK_P1_L_W, WK_P1_L_H As PointF_
        ' WK_PG and WK_PC hold the G and C points of Result(3). WK_P1_L receives the point written
        ' by funCal_hrz, or C when that call returns -1.
        Dim WK_PG, WK_PC, WK_P1_L As PointF_

        ' Both early exits leave before Path_SB is rebuilt, so Path_SB and Path_SBCnt keep
        ' whatever the previous paint stored. In that case frmMainResultDisp is not called either.
        If SunpoCheck(0) = -1 Then Exit Sub  '寸法計算されていない時
        ' Each of the six components is tested against a tolerance of 0.001 rather than exact
        ' zero. For example, a G of (0.0004, 0, 0) together with a zero C still counts as not
        ' calculated.
        If Math.Abs(Result(3).G.X) < 0.001 And Math.Abs(Result(3).G.Y) < 0.001 And Math.Abs(Result(3).G.Z) < 0.001 And
            Math.Abs(Result(3).C.X) < 0.001 And Math.Abs(Result(3).C.Y) < 0.001 And Math.Abs(Result(3).C.Z) < 0.001 Then
            '両方ともゼロだとGc計算されていないので終る
            Exit Sub
        End If

        ' The selection rectangle is painted first, so every face, label and line drawn later lies
        ' on top of it. The four segments join the corners (Mouse_xa, Mouse_ya) and (Mouse_xb,
        ' Mouse_yb) in either order of the coordinates.
        If Raver_DispSW = True Then
            '選択範囲の表示
            e.Graphics.DrawLine(Pens.Yellow, Mouse_xa, Mouse_ya, Mouse_xa, Mouse_yb)
            e.Graphics.DrawLine(Pens.Yellow, Mouse_xa, Mouse_yb, Mouse_xb, Mouse_yb)
            e.Graphics.DrawLine(Pens.Yellow, Mouse_xb, Mouse_yb, Mouse_xb, Mouse_ya)
            e.Graphics.DrawLine(Pens.Yellow, Mouse_xb, Mouse_ya, Mouse_xa, Mouse_ya)
        End If

        ' Eight entries each means a label index must land in 0..7. A row index outside that
        ' range, or a column HNo above 7, raises an index error inside the paint handler.
        ReDim WK_Str1(7)
        ReDim WK_Str2(7)
        WK_Str1(0) = "A"
        WK_Str1(1) = "B"
        WK_Str1(2) = "C"
        WK_Str1(3) = "D"
        WK_Str1(4) = "E"
        WK_Str1(5) = "F"
        WK_Str1(6) = "G"
        WK_Str1(7) = "H"
        WK_Str2(0) = "1"
        WK_Str2(1) = "2"
        WK_Str2(2) = "3"
        WK_Str2(3) = "4"
        WK_Str2(4) = "5"
        WK_Str2(5) = "6"
        WK_Str2(6) = "7"
        WK_Str2(7) = "8"

        ' The view centre is the midpoint of each coordinate range. The two z ranges swap roles
        ' with the orientation, so PB_cz and PB_cz2 always feed funCal_cvt in the order the
        ' current orientation needs.
        If GetIkeihoukou() = 0 Then
            PB_cx = (x_min + x_max) / 2
            PB_cy = (y_min + y_max) / 2
            PB_cz = (zy_min + zy_max) / 2
            PB_cz2 = (zx_min + zx_max) / 2
            WK_r = 180
        Else
            PB_cx = (x_min + x_max) / 2
            PB_cy = (y_min + y_max) / 2
            PB_cz = (zx_min + zx_max) / 2
            PB_cz2 = (zy_min + zy_max) / 2
            WK_r = 90
        End If
        ' The cosine and sine are computed once from WK_r, in degrees via BRINERIACal.Radians, and
        ' passed to every later funCal_cvt call. Changing WK_r therefore rotates the whole picture
        ' consistently.
        WK_cos = Math.Cos(BRINERIACal.Radians(WK_r))
        WK_sin = Math.Sin(BRINERIACal.Radians(WK_r))

        '寸法線ベースに補正構造体を使用して描画
        WK_m = 0
        For p1 = 0 To MenN - 1
            If Men(p1).Type = 1 Or Men(p1).Type = 4 Then    '1:梁(吊ボルト) 4:デッキ(山)
                ' When ChkAAD() returns 1, type-1 faces are skipped here. They get no path, no
                ' fill, no outline and no label, while type-4 faces are still kept.
                If BRINERIACal.ChkAAD() = 1 And Men(p1).Type = 1 Then   '下がり天井選択時
                    Continue For
                End If
                ' The old GraphicsPath in this slot is disposed before being replaced, so repeated
                ' repaints do not leave undisposed paths behind. A slot that is never filled keeps
                ' Nothing and is skipped by the check.
                If Path_SB(WK_m).Area IsNot Nothing Then Path_SB(WK_m).Area.Dispose()
                Path_SB(WK_m).Area = New GraphicsPath
                ReDim WK_Pa(3)
                ReDim WK_Pa(Men(p1).N - 1)
                ' Triangles keep their stored vertex order. The point returned in WK_P1_L_W is
                ' swapped into WK_Pa when GetIkeihoukou() returns 0, the same swap every drawing
                ' call in this method makes.
                If Men(p1).N = 3 Then
                    For p2 = 0 To Men(p1).N - 1
                        WK_P1 = Men(p1).P(p2)
                        funCal_cvt(WK_P1.X, WK_P1.Y, PB_cx, PB_cy, WK_cos, WK_sin, z_scl, PB_cz, PB_cz2, WK_P1_L_W.X, WK_P1_L_W.Y)
                        If GetIkeihoukou() = 0 Then
                            WK_Pa(p2).X = WK_P1_L_W.Y
                            WK_Pa(p2).Y = WK_P1_L_W.X
                        Else
                            WK_Pa(p2).X = WK_P1_L_W.X
                            WK_Pa(p2).Y = WK_P1_L_W.Y
                        End If
                    Next
                ElseIf Men(p1).N = 4 Then
                    ' Quadrilaterals are walked as P(0), P(1), P(3), P(2) to give the polygon its
                    ' outline order. The joint lines drawn later for four-sided faces follow the
                    ' same sequence 0-1, 1-3, 3-2, 2-0.
                    WK_P1 = Men(p1).P(0)
                    funCal_cvt(WK_P1.X, WK_P1.Y, PB_cx, PB_cy, WK_cos, WK_sin, z_scl, PB_cz, PB_cz2, WK_P1_L_W.X, WK_P1_L_W.Y)
                    If GetIkeihoukou() = 0 Then
                        WK_Pa(0).X = WK_P1_L_W.Y
                        WK_Pa(0).Y = WK_P1_L_W.X
                    Else
                        WK_Pa(0).X = WK_P1_L_W.X
                        WK_Pa(0).Y = WK_P1_L_W.Y
                    End If

                    WK_P1 = Men(p1).P(1)
                    funCal_cvt(WK_P1.X, WK_P1.Y, PB_cx, PB_cy, WK_cos, WK_sin, z_scl, PB_cz, PB_cz2, WK_P1_L_W.X, WK_P1_L_W.Y)
                    If GetIkeihoukou() = 0 Then
                        WK_Pa(1).X = WK_P1_L_W.Y
                        WK_Pa(1).Y = WK_P1_L_W.X
                    Else
                        WK_Pa(1).X = WK_P1_L_W.X
                        WK_Pa(1).Y = WK_P1_L_W.Y
                    End If

                    WK_P1 = Men(p1).P(3)
                    funCal_cvt(WK_P1.X, WK_P1.Y, PB_cx, PB_cy, WK_cos, WK_sin, z_scl, PB_cz, PB_cz2, WK_P1_L_W.X, WK_P1_L_W.Y)
                    If GetIkeihoukou() = 0 Then
                        WK_Pa(2).X = WK_P1_L_W.Y
                        WK_Pa(2).Y = WK_P1_L_W.X
                    Else
                        WK_Pa(2).X = WK_P1_L_W.X
                        WK_Pa(2).Y = WK_P1_L_W.Y
                    End If

                    WK_P1 = Men(p1).P(2)
                    funCal_cvt(WK_P1.X, WK_P1.Y, PB_cx, PB_cy, WK_cos, WK_sin, z_scl, PB_cz, PB_cz2, WK_P1_L_W.X, WK_P1_L_W.Y)
                    If GetIkeihoukou() = 0 Then
                        WK_Pa(3).X = WK_P1_L_W.Y
                        WK_Pa(3).Y = WK_P1_L_W.X
                    Else
                        WK_Pa(3).X = WK_P1_L_W.X
                        WK_Pa(3).Y = WK_P1_L_W.Y
                    End If
                Else
                    '5角形以上の場合
                    WK_P1 = Men(p1).P(0)
                    funCal_cvt(WK_P1.X, WK_P1.Y, PB_cx, PB_cy, WK_cos, WK_sin, z_scl, PB_cz, PB_cz2, WK_P1_L_W.X, WK_P1_L_W.Y)
                    If GetIkeihoukou() = 0 Then
                        WK_Pa(0).X = WK_P1_L_W.Y
                        WK_Pa(0).Y = WK_P1_L_W.X
                    Else
                        WK_Pa(0).X = WK_P1_L_W.X
                        WK_Pa(0).Y = WK_P1_L_W.Y
                    End If

                    WK_P1 = Men(p1).P(1)
                    funCal_cvt(WK_P1.X, WK_P1.Y, PB_cx, PB_cy, WK_cos, WK_sin, z_scl, PB_cz, PB_cz2, WK_P1_L_W.X, WK_P1_L_W.Y)
                    If GetIkeihoukou() = 0 Then
                        WK_Pa(1).X = WK_P1_L_W.Y
                        WK_Pa(1).Y = WK_P1_L_W.X
                    Else
                        WK_Pa(1).X = WK_P1_L_W.X
                        WK_Pa(1).Y = WK_P1_L_W.Y
                    End If

                    WK_P1 = Men(p1).P(4)
                    funCal_cvt(WK_P1.X, WK_P1.Y, PB_cx, PB_cy, WK_cos, WK_sin, z_scl, PB_cz, PB_cz2, WK_P1_L_W.X, WK_P1_L_W.Y)
                    If GetIkeihoukou() = 0 Then
                        WK_Pa(2).X = WK_P1_L_W.Y
                        WK_Pa(2).Y = WK_P1_L_W.X
                    Else
                        WK_Pa(2).X = WK_P1_L_W.X
                        WK_Pa(2).Y = WK_P1_L_W.Y
                    End If

                    WK_P1 = Men(p1).P(3)
                    funCal_cvt(WK_P1.X, WK_P1.Y, PB_cx, PB_cy, WK_cos, WK_sin, z_scl, PB_cz, PB_cz2, WK_P1_L_W.X, WK_P1_L_W.Y)
                    If GetIkeihoukou() = 0 Then
                        WK_Pa(3).X = WK_P1_L_W.Y
                        WK_Pa(3).Y = WK_P1_L_W.X
                    Else
                        WK_Pa(3).X = WK_P1_L_W.X
                        WK_Pa(3).Y = WK_P1_L_W.Y
                    End If

                    WK_P1 = Men(p1).P(2)
                    funCal_cvt(WK_P1.X, WK_P1.Y, PB_cx, PB_cy, WK_cos, WK_sin, z_scl, PB_cz, PB_cz2, WK_P1_L_W.X, WK_P1_L_W.Y)
                    If GetIkeihoukou() = 0 Then
                        WK_Pa(4).X = WK_P1_L_W.Y
                        WK_Pa(4).Y = WK_P1_L_W.X
                    Else
                        WK_Pa(4).X = WK_P1_L_W.X
                        WK_Pa(4).Y = WK_P1_L_W.Y
                    End If
                End If
                ' MenNo records which Men entry this path came from. The fill, outline and label
                ' passes below read everything else about the face back through it.
                Path_SB(WK_m).Area.AddPolygon(WK_Pa)
                Path_SB(WK_m).MenNo = p1
                WK_m = WK_m + 1
            End If
        Next
        ' Path_SBCnt is written only after the loop, so it equals the number of paths built in
        ' this paint. Slots at or beyond that count are not touched by the passes below.
        Path_SBCnt = WK_m

        ' Filling comes before any outline is drawn, so the gray fill never covers an edge. Only
        ' faces whose FB.UmeFlg entry at (VNo, HNo) equals 1 are filled.
        For p1 = 0 To Path_SBCnt - 1
            '梅を塗りつぶす
            Dim WK_ChkNo As Integer = Path_SB(p1).MenNo
            If FB.UmeFlg(Men(WK_ChkNo).VNo, Men(WK_ChkNo).HNo) = 1 Then
                e.Graphics.FillPath(Brushes.Gray, Path_SB(p1).Area)
            End If
        Next

        ' All DFlg = 0 outlines are drawn in cyan before any flagged outline is drawn in yellow.
        ' Where two faces share an edge, the yellow one therefore ends up on top. DFlg is only
        ' read in this method.
        For p1 = 0 To Path_SBCnt - 1
            If Path_SB(p1).DFlg = 0 Then
                e.Graphics.DrawPath(Pens.Cyan, Path_SB(p1).Area)
            End If
        Next
        For p1 = 0 To Path_SBCnt - 1
            If Path_SB(p1).DFlg <> 0 Then
                e.Graphics.DrawPath(Pens.Yellow, Path_SB(p1).Area)
            End If
        Next

        Dim WK_TextColor As Color
        ' The text colour follows the same DFlg rule as the outline, so a face's label matches its
        ' border.
        For p1 = 0 To Path_SBCnt - 1
            If Path_SB(p1).DFlg = 0 Then
                WK_TextColor = Color.Cyan
            Else
                WK_TextColor = Color.Yellow
            End If

            ' A new brush, font and format are created for every face and disposed at the end of
            ' the same iteration. Nothing from one label carries into the next.
            Dim mySolidBrush As New SolidBrush(WK_TextColor)
            Dim WK_FontPt As Integer = 11
            Dim myFont As New Font("ＭＳ ゴシック", WK_FontPt)
            Dim WK_FontSize As SizeF = e.Graphics.MeasureString("Sample", myFont)  'フォントの文字列の大きさ
            ' The height of "Sample" in this font sets the vertical step between the code line and
            ' the ballast value drawn under it.
            Dim WK_W As Double = WK_FontSize.Height   '文字の高さ

            '記号をuserdataから表示
            Dim WK_TextData As String
            Dim WK_MenNo As Integer = Path_SB(p1).MenNo
            ' The row letter counts down from RNumA. For example, with RNumA = 3, VNo = 0 and HNo
            ' = 1, the index is 3 - 0 - 1 = 2, which gives "C", and the label is "C2".
            WK_TextData = WK_Str1(RNumA - Men(WK_MenNo).VNo - 1) & WK_Str2(Men(WK_MenNo).HNo)
            ' Deck faces replace that label with "A" plus the column digit. A prime mark is added
            ' when ZoAA is 1, so HNo = 0 with ZoAA = 1 gives "A1'".
            If Men(WK_MenNo).Type = 4 Then  'デッキの場合は小梁が無ければA2追加する
                If Men(WK_MenNo).ZoAA <> 1 Then
                    WK_TextData = "A" & WK_Str2(Men(WK_MenNo).HNo)
                Else
                    WK_TextData = "A" & WK_Str2(Men(WK_MenNo).HNo) & "'"
                End If
            End If

            ' Center and Far alignment put the text horizontally centred on the anchor, with its
            ' bottom edge resting on the anchor point.
            Dim myFormat As New System.Drawing.StringFormat
            myFormat.Alignment = StringAlignment.Center            '文字列「左,中央,右」揃え
            myFormat.LineAlignment = StringAlignment.Far      '行「上,中央,下」揃え

            ' Both text lines are anchored at the face's GA point after conversion. The second
            ' line is offset by one text height, WK_W, along screen Y, so it sits directly under
            ' the code.
            WK_P1 = Men(WK_MenNo).GA
            funCal_cvt(WK_P1.X, WK_P1.Y, PB_cx, PB_cy, WK_cos, WK_sin, z_scl, PB_cz, PB_cz2, WK_P1_L_W.X, WK_P1_L_W.Y)
            If GetIkeihoukou() = 0 Then
                ' In the swapped orientation the converted Y is used as screen X and the converted
                ' X as screen Y. That is why the WK_W offset is added to WK_P1_L_W.X here.
                e.Graphics.DrawString(WK_TextData, myFont, mySolidBrush, CInt(WK_P1_L_W.Y), CInt(WK_P1_L_W.X), myFormat)
                '数値バラストを表示
                If Men(WK_MenNo).ZoAA <> 1 Then
                    ' When ZoAA is not 1, the value comes from the two-index SB.BalAtu. When ZoAA
                    ' is 1, it comes from the column-only SB.Bal2atu. Either way it is formatted
                    ' to three decimals, so 1.25 shows as "1.250".
                    WK_TextData = Format(SB.BalAtu(Men(WK_MenNo).VNo, Men(WK_MenNo).HNo), "0.000")
                Else
                    WK_TextData = Format(SB.Bal2atu(Men(WK_MenNo).HNo), "0.000")
                End If
                ' A value that formats to exactly "0.000", such as 0.0004, is shown as an empty
                ' string, so faces without ballast carry only their code.
                If WK_TextData = "0.000" Then WK_TextData = ""
                e.Graphics.DrawString(WK_TextData, myFont, mySolidBrush, CInt(WK_P1_L_W.Y), CInt(WK_P1_L_W.X + WK_W), myFormat)
            Else
                e.Graphics.DrawString(WK_TextData, myFont, mySolidBrush, CInt(WK_P1_L_W.X), CInt(WK_P1_L_W.Y), myFormat)
                '数値バラストを表示
                If Men(WK_MenNo).ZoAA <> 1 Then
                    WK_TextData = Format(SB.BalAtu(Men(WK_MenNo).VNo, Men(WK_MenNo).HNo), "0.000")
                Else
                    WK_TextData = Format(SB.Bal2atu(Men(WK_MenNo).HNo), "0.000")
                End If
                If WK_TextData = "0.000" Then WK_TextData = ""
                e.Graphics.DrawString(WK_TextData, myFont, mySolidBrush, CInt(WK_P1_L_W.X), CInt(WK_P1_L_W.Y + WK_W), myFormat)
            End If
            myFormat.Dispose()
            myFont.Dispose()
            mySolidBrush.Dispose()
        Next

        'バー図用のGcとGc'を表示
        Dim WK_GCLimit As Integer
        Dim WK_BaiSB As Integer
        Dim UpDownCnt As Double

        ' Val returns 0 for text with no leading number. That 0, and any negative value, is raised
        ' to 1, so the factor is at least 1. A fractional entry such as "2.7" is rounded to 3 when
        ' it is stored in the Integer.
        WK_BaiSB = Val(TxtBaiSB.Text)
        If WK_BaiSB < 1 Then WK_BaiSB = 1

        ' G of Result(3) is marked as a 6-pixel yellow circle centred on its converted screen
        ' point.
        WK_PG = Result(3).G
        funCal_cvt(WK_PG.X, WK_PG.Y, PB_cx, PB_cy, WK_cos, WK_sin, z_scl, PB_cz, PB_cz2, WK_P1_L_W.X, WK_P1_L_W.Y)
        If GetIkeihoukou() = 0 Then
            e.Graphics.DrawEllipse(Pens.Yellow, WK_P1_L_W.Y - 3, WK_P1_L_W.X - 3, 6, 6)
        Else
            e.Graphics.DrawEllipse(Pens.Yellow, WK_P1_L_W.X - 3, WK_P1_L_W.Y - 3, 6, 6)
        End If

        WK_PC = Result(3).C
        ' UpDownCnt is the planar distance from G to C. For G = (0, 0) and C = (3, 4) it is 5, and
        ' with WK_BaiSB = 2 a length of 10 is handed to funCal_hrz. When funCal_hrz returns -1, C
        ' itself is used as the end point.
        UpDownCnt = Math.Pow(Math.Pow(WK_PG.X - WK_PC.X, 2) + Math.Pow(WK_PG.Y - WK_PC.Y, 2), 0.5)
        If funCal_hrz(WK_PG.X, WK_PG.Y, WK_PC.X, WK_PC.Y, UpDownCnt * WK_BaiSB, WK_P1_L.X, WK_P1_L.Y) = -1 Then
            WK_P1_L = WK_PC
        End If
        funCal_cvt(WK_P1_L.X, WK_P1_L.Y, PB_cx, PB_cy, WK_cos, WK_sin, z_scl, PB_cz, PB_cz2, WK_P1_L_W.X, WK_P1_L_W.Y)
        If GetIkeihoukou() = 0 Then
            e.Graphics.DrawEllipse(Pens.Lime, WK_P1_L_W.Y - 3, WK_P1_L_W.X - 3, 6, 6)
        Else
            e.Graphics.DrawEllipse(Pens.Lime, WK_P1_L_W.X - 3, WK_P1_L_W.Y - 3, 6, 6)
        End If

        ' G and the end point are converted again into two separate pairs. WK_P1_L_W now holds G
        ' on screen, and the limit circle below is centred on it.
        funCal_cvt(WK_PG.X, WK_PG.Y, PB_cx, PB_cy, WK_cos, WK_sin, z_scl, PB_cz, PB_cz2, WK_P1_L_W.X, WK_P1_L_W.Y)
        funCal_cvt(WK_P1_L.X, WK_P1_L.Y, PB_cx, PB_cy, WK_cos, WK_sin, z_scl, PB_cz, PB_cz2, WK_P1_L_H.X, WK_P1_L_H.Y)
        ' GCFlg = 1 selects lime and a plain line. Any other value selects red, and the same
        ' endpoints are handed to DrawYa instead.
        If Result(3).GCFlg = 1 Then
            WK_Color = Color.Lime
        Else
            WK_Color = Color.Red
        End If
        objPen2 = New Pen(WK_Color)

        If Result(3).GCFlg = 1 Then
            objPen2.Dispose()
            objPen2 = New Pen(WK_Color)
            If GetIkeihoukou() = 0 Then
                e.Graphics.DrawLine(objPen2, WK_P1_L_W.Y, WK_P1_L_W.X, WK_P1_L_H.Y, WK_P1_L_H.X)
            Else
                e.Graphics.DrawLine(objPen2, WK_P1_L_W.X, WK_P1_L_W.Y, WK_P1_L_H.X, WK_P1_L_H.Y)
            End If
        Else
            If GetIkeihoukou() = 0 Then
                Call DrawYa(WK_P1_L_W.Y, WK_P1_L_W.X, WK_P1_L_H.Y, WK_P1_L_H.X, "", -9999999.0#, 0, WK_Color, e, 0, 0, 1)
            Else
                Call DrawYa(WK_P1_L_W.X, WK_P1_L_W.Y, WK_P1_L_H.X, WK_P1_L_H.Y, "", -9999999.0#, 0, WK_Color, e, 0, 0, 1)
            End If
        End If

        ' The limit radius is GCLimit scaled by z_scl and WK_BaiSB and then held as a whole number
        ' of pixels. For example, 5 × 0.5 × 2 gives a radius of 5. A result of 0 or below draws no
        ' circle.
        WK_GCLimit = GCLimit * z_scl * WK_BaiSB
        If WK_GCLimit > 0 Then
            If GetIkeihoukou() = 0 Then
                e.Graphics.DrawEllipse(objPen2, WK_P1_L_W.Y - WK_GCLimit, WK_P1_L_W.X - WK_GCLimit, 2 * WK_GCLimit, 2 * WK_GCLimit)
            Else
                e.Graphics.DrawEllipse(objPen2, WK_P1_L_W.X - WK_GCLimit, WK_P1_L_W.Y - WK_GCLimit, 2 * WK_GCLimit, 2 * WK_GCLimit)
            End If
        End If

        ' The pen is swapped to white for the joint lines and side plates. It is created once here
        ' and used until the final Dispose.
        objPen2.Dispose()
        objPen2 = New Pen(Color.White)
        ' Faces of type 1 and 4 already have their outlines from Path_SB, so this loop draws edges
        ' only for the remaining faces.
        For p1 = 0 To MenN - 1
            If Men(p1).Type = 1 Or Men(p1).Type = 4 Then    '1:梁(吊ボルト) 4:デッキ(山)
                '除外する
            Else
                '目地を書く
                If Men(p1).N = 3 Then   '3角形のとき
                    ' Triangle joints are its three edges 0-1, 1-2 and 2-0.
                    WK_P1 = Men(p1).P(0)
                    WK_P2 = Men(p1).P(1)
                    funCal_cvt(WK_P1.X, WK_P1.Y, PB_cx, PB_cy, WK_cos, WK_sin, z_scl, PB_cz, PB_cz2, WK_P1_L_W.X, WK_P1_L_W.Y)
                    funCal_cvt(WK_P2.X, WK_P2.Y, PB_cx, PB_cy, WK_cos, WK_sin, z_scl, PB_cz, PB_cz2, WK_P1_L_H.X, WK_P1_L_H.Y)
                    If GetIkeihoukou() = 0 Then
                        e.Graphics.DrawLine(objPen2, WK_P1_L_W.Y, WK_P1_L_W.X, WK_P1_L_H.Y, WK_P1_L_H.X)
                    Else
                        e.Graphics.DrawLine(objPen2, WK_P1_L_W.X, WK_P1_L_W.Y, WK_P1_L_H.X, WK_P1_L_H.Y)
                    End If

                    WK_P1 = Men(p1).P(1)
                    WK_P2 = Men(p1).P(2)
                    funCal_cvt(WK_P1.X, WK_P1.Y, PB_cx, PB_cy, WK_cos, WK_sin, z_scl, PB_cz, PB_cz2, WK_P1_L_W.X, WK_P1_L_W.Y)
                    funCal_cvt(WK_P2.X, WK_P2.Y, PB_cx, PB_cy, WK_cos, WK_sin, z_scl, PB_cz, PB_cz2, WK_P1_L_H.X, WK_P1_L_H.Y)
                    If GetIkeihoukou() = 0 Then
                        e.Graphics.DrawLine(objPen2, WK_P1_L_W.Y, WK_P1_L_W.X, WK_P1_L_H.Y, WK_P1_L_H.X)
                    Else
                        e.Graphics.DrawLine(objPen2, WK_P1_L_W.X, WK_P1_L_W.Y, WK_P1_L_H.X, WK_P1_L_H.Y)
                    End If

                    WK_P1 = Men(p1).P(2)
                    WK_P2 = Men(p1).P(0)
                    funCal_cvt(WK_P1.X, WK_P1.Y, PB_cx, PB_cy, WK_cos, WK_sin, z_scl, PB_cz, PB_cz2, WK_P1_L_W.X, WK_P1_L_W.Y)
                    funCal_cvt(WK_P2.X, WK_P2.Y, PB_cx, PB_cy, WK_cos, WK_sin, z_scl, PB_cz, PB_cz2, WK_P1_L_H.X, WK_P1_L_H.Y)
                    If GetIkeihoukou() = 0 Then
                        e.Graphics.DrawLine(objPen2, WK_P1_L_W.Y, WK_P1_L_W.X, WK_P1_L_H.Y, WK_P1_L_H.X)
                    Else
                        e.Graphics.DrawLine(objPen2, WK_P1_L_W.X, WK_P1_L_W.Y, WK_P1_L_H.X, WK_P1_L_H.Y)
                    End If
                ElseIf Men(p1).N = 4 Then
                    '4角形の場合
                    If GetKtype() <> 2 Then
                        ' Unless GetKtype() returns 2, all four edges are drawn in the order 0-1,
                        ' 1-3, 3-2, 2-0, tracing the same outline order used for the paths.
                        WK_P1 = Men(p1).P(0)
                        WK_P2 = Men(p1).P(1)
                        funCal_cvt(WK_P1.X, WK_P1.Y, PB_cx, PB_cy, WK_cos, WK_sin, z_scl, PB_cz, PB_cz2, WK_P1_L_W.X, WK_P1_L_W.Y)
                        funCal_cvt(WK_P2.X, WK_P2.Y, PB_cx, PB_cy, WK_cos, WK_sin, z_scl, PB_cz, PB_cz2, WK_P1_L_H.X, WK_P1_L_H.Y)
                        If GetIkeihoukou() = 0 Then
                            e.Graphics.DrawLine(objPen2, WK_P1_L_W.Y, WK_P1_L_W.X, WK_P1_L_H.Y, WK_P1_L_H.X)
                        Else
                            e.Graphics.DrawLine(objPen2, WK_P1_L_W.X, WK_P1_L_W.Y, WK_P1_L_H.X, WK_P1_L_H.Y)
                        End If

                        WK_P1 = Men(p1).P(1)
                        WK_P2 = Men(p1).P(3)
                        funCal_cvt(WK_P1.X, WK_P1.Y, PB_cx, PB_cy, WK_cos, WK_sin, z_scl, PB_cz, PB_cz2, WK_P1_L_W.X, WK_P1_L_W.Y)
                        funCal_cvt(WK_P2.X, WK_P2.Y, PB_cx, PB_cy, WK_cos, WK_sin, z_scl, PB_cz, PB_cz2, WK_P1_L_H.X, WK_P1_L_H.Y)
                        If GetIkeihoukou() = 0 Then
                            e.Graphics.DrawLine(objPen2, WK_P1_L_W.Y, WK_P1_L_W.X, WK_P1_L_H.Y, WK_P1_L_H.X)
                        Else
                            e.Graphics.DrawLine(objPen2, WK_P1_L_W.X, WK_P1_L_W.Y, WK_P1_L_H.X, WK_P1_L_H.Y)
                        End If

                        WK_P1 = Men(p1).P(3)
                        WK_P2 = Men(p1).P(2)
                        funCal_cvt(WK_P1.X, WK_P1.Y, PB_cx, PB_cy, WK_cos, WK_sin, z_scl, PB_cz, PB_cz2, WK_P1_L_W.X, WK_P1_L_W.Y)
                        funCal_cvt(WK_P2.X, WK_P2.Y, PB_cx, PB_cy, WK_cos, WK_sin, z_scl, PB_cz, PB_cz2, WK_P1_L_H.X, WK_P1_L_H.Y)
                        If GetIkeihoukou() = 0 Then
                            e.Graphics.DrawLine(objPen2, WK_P1_L_W.Y, WK_P1_L_W.X, WK_P1_L_H.Y, WK_P1_L_H.X)
                        Else
                            e.Graphics.DrawLine(objPen2, WK_P1_L_W.X, WK_P1_L_W.Y, WK_P1_L_H.X, WK_P1_L_H.Y)
                        End If

                        WK_P1 = Men(p1).P(2)
                        WK_P2 = Men(p1).P(0)
                        funCal_cvt(WK_P1.X, WK_P1.Y, PB_cx, PB_cy, WK_cos, WK_sin, z_scl, PB_cz, PB_cz2, WK_P1_L_W.X, WK_P1_L_W.Y)
                        funCal_cvt(WK_P2.X, WK_P2.Y, PB_cx, PB_cy, WK_cos, WK_sin, z_scl, PB_cz, PB_cz2, WK_P1_L_H.X, WK_P1_L_H.Y)
                        If GetIkeihoukou() = 0 Then
                            e.Graphics.DrawLine(objPen2, WK_P1_L_W.Y, WK_P1_L_W.X, WK_P1_L_H.Y, WK_P1_L_H.X)
                        Else
                            e.Graphics.DrawLine(objPen2, WK_P1_L_W.X, WK_P1_L_W.Y, WK_P1_L_H.X, WK_P1_L_H.Y)
                        End If
                    Else
                        ' With GetKtype() = 2, edge 0-1 is always drawn. The other three edges are
                        ' chosen by the conditions that follow.
                        WK_P1 = Men(p1).P(0)
                        WK_P2 = Men(p1).P(1)
                        funCal_cvt(WK_P1.X, WK_P1.Y, PB_cx, PB_cy, WK_cos, WK_sin, z_scl, PB_cz, PB_cz2, WK_P1_L_W.X, WK_P1_L_W.Y)
                        funCal_cvt(WK_P2.X, WK_P2.Y, PB_cx, PB_cy, WK_cos, WK_sin, z_scl, PB_cz, PB_cz2, WK_P1_L_H.X, WK_P1_L_H.Y)
                        If GetIkeihoukou() = 0 Then
                            e.Graphics.DrawLine(objPen2, WK_P1_L_W.Y, WK_P1_L_W.X, WK_P1_L_H.Y, WK_P1_L_H.X)
                        Else
                            e.Graphics.DrawLine(objPen2, WK_P1_L_W.X, WK_P1_L_W.Y, WK_P1_L_H.X, WK_P1_L_H.Y)
                        End If

                        If Men(p1).Type = 1 And KihonP4.Y - Keisya.HMae - Keisya.HAtu < Men(p1).P(3).Y Then
                            '天井なしで一番上の梁なら寸法線が飛び出す
                            '点線を書く
                            WK_P1 = Men(p1).P(1)
                            WK_P2.X = Men(p1).P(1).X
                            WK_P2.Y = KihonP4.Y - Keisya.HMae - Keisya.HAtu
                            funCal_cvt(WK_P1.X, WK_P1.Y, PB_cx, PB_cy, WK_cos, WK_sin, z_scl, PB_cz, PB_cz2, WK_P1_L_W.X, WK_P1_L_W.Y)
                            funCal_cvt(WK_P2.X, WK_P2.Y, PB_cx, PB_cy, WK_cos, WK_sin, z_scl, PB_cz, PB_cz2, WK_P1_L_H.X, WK_P1_L_H.Y)
                            If GetIkeihoukou() = 0 Then
                                e.Graphics.DrawLine(objPen2, WK_P1_L_W.Y, WK_P1_L_W.X, WK_P1_L_H.Y, WK_P1_L_H.X)
                            Else
                                e.Graphics.DrawLine(objPen2, WK_P1_L_W.X, WK_P1_L_W.Y, WK_P1_L_H.X, WK_P1_L_H.Y)
                            End If

                            '横を点線で書く
                            objPen2.DashStyle = Drawing2D.DashStyle.Dot
                            WK_P1.X = Men(p1).P(3).X
                            WK_P1.Y = KihonP4.Y - Keisya.HMae - Keisya.HAtu
                            WK_P2 = Men(p1).P(3)
                            funCal_cvt(WK_P1.X, WK_P1.Y, PB_cx, PB_cy, WK_cos, WK_sin, z_scl, PB_cz, PB_cz2, WK_P1_L_W.X, WK_P1_L_W.Y)
                            funCal_cvt(WK_P2.X, WK_P2.Y, PB_cx, PB_cy, WK_cos, WK_sin, z_scl, PB_cz, PB_cz2, WK_P1_L_H.X, WK_P1_L_H.Y)
                            If GetIkeihoukou() = 0 Then
                                e.Graphics.DrawLine(objPen2, WK_P1_L_W.Y, WK_P1_L_W.X, WK_P1_L_H.Y, WK_P1_L_H.X)
                            Else
                                e.Graphics.DrawLine(objPen2, WK_P1_L_W.X, WK_P1_L_W.Y, WK_P1_L_H.X, WK_P1_L_H.Y)
                            End If
                            objPen2.DashStyle = Drawing2D.DashStyle.Solid
                        Else
                            ' Edge 1-3 of the four-sided face.
                            WK_P1 = Men(p1).P(1)
                            WK_P2 = Men(p1).P(3)
                            funCal_cvt(WK_P1.X, WK_P1.Y, PB_cx, PB_cy, WK_cos, WK_sin, z_scl, PB_cz, PB_cz2, WK_P1_L_W.X, WK_P1_L_W.Y)
                            funCal_cvt(WK_P2.X, WK_P2.Y, PB_cx, PB_cy, WK_cos, WK_sin, z_scl, PB_cz, PB_cz2, WK_P1_L_H.X, WK_P1_L_H.Y)
                            If GetIkeihoukou() = 0 Then
                                e.Graphics.DrawLine(objPen2, WK_P1_L_W.Y, WK_P1_L_W.X, WK_P1_L_H.Y, WK_P1_L_H.X)
                            Else
                                e.Graphics.DrawLine(objPen2, WK_P1_L_W.X, WK_P1_L_W.Y, WK_P1_L_H.X, WK_P1_L_H.Y)
                            End If
                        End If
                        If Men(p1).Type = 1 And KihonP4.Y - Keisya.HMae - Keisya.HAtu < Men(p1).P(3).Y Then
                            objPen2.DashStyle = Drawing2D.DashStyle.Dot
                        End If
                        ' Edge 3-2 is drawn next. The pen is then forced back to Solid, so no
                        ' dotted style can leak into later edges, faces or the side-plate lines.
                        WK_P1 = Men(p1).P(3)
                        WK_P2 = Men(p1).P(2)
                        funCal_cvt(WK_P1.X, WK_P1.Y, PB_cx, PB_cy, WK_cos, WK_sin, z_scl, PB_cz, PB_cz2, WK_P1_L_W.X, WK_P1_L_W.Y)
                        funCal_cvt(WK_P2.X, WK_P2.Y, PB_cx, PB_cy, WK_cos, WK_sin, z_scl, PB_cz, PB_cz2, WK_P1_L_H.X, WK_P1_L_H.Y)
                        If GetIkeihoukou() = 0 Then
                            e.Graphics.DrawLine(objPen2, WK_P1_L_W.Y, WK_P1_L_W.X, WK_P1_L_H.Y, WK_P1_L_H.X)
                        Else
                            e.Graphics.DrawLine(objPen2, WK_P1_L_W.X, WK_P1_L_W.Y, WK_P1_L_H.X, WK_P1_L_H.Y)
                        End If
                        objPen2.DashStyle = Drawing2D.DashStyle.Solid

                        If Men(p1).Type = 1 And KihonP3.Y - Keisya.HMae - Keisya.HAtu < Men(p1).P(2).Y Then
                            '点線を書く
                            WK_P1 = Men(p1).P(0)
                            WK_P2.X = Men(p1).P(0).X
                            WK_P2.Y = KihonP3.Y - Keisya.HMae - Keisya.HAtu
                            funCal_cvt(WK_P1.X, WK_P1.Y, PB_cx, PB_cy, WK_cos, WK_sin, z_scl, PB_cz, PB_cz2, WK_P1_L_W.X, WK_P1_L_W.Y)
                            funCal_cvt(WK_P2.X, WK_P2.Y, PB_cx, PB_cy, WK_cos, WK_sin, z_scl, PB_cz, PB_cz2, WK_P1_L_H.X, WK_P1_L_H.Y)
                            If GetIkeihoukou() = 0 Then
                                e.Graphics.DrawLine(objPen2, WK_P1_L_W.Y, WK_P1_L_W.X, WK_P1_L_H.Y, WK_P1_L_H.X)
                            Else
                                e.Graphics.DrawLine(objPen2, WK_P1_L_W.X, WK_P1_L_W.Y, WK_P1_L_H.X, WK_P1_L_H.Y)
                            End If

                            '横を点線で書く
                            objPen2.DashStyle = Drawing2D.DashStyle.Dot
                            WK_P1.X = Men(p1).P(0).X
                            WK_P1.Y = KihonP3.Y - Keisya.HMae - Keisya.HAtu
                            WK_P2 = Men(p1).P(2)
                            funCal_cvt(WK_P1.X, WK_P1.Y, PB_cx, PB_cy, WK_cos, WK_sin, z_scl, PB_cz, PB_cz2, WK_P1_L_W.X, WK_P1_L_W.Y)
                            funCal_cvt(WK_P2.X, WK_P2.Y, PB_cx, PB_cy, WK_cos, WK_sin, z_scl, PB_cz, PB_cz2, WK_P1_L_H.X, WK_P1_L_H.Y)
                            If GetIkeihoukou() = 0 Then
                                e.Graphics.DrawLine(objPen2, WK_P1_L_W.Y, WK_P1_L_W.X, WK_P1_L_H.Y, WK_P1_L_H.X)
                            Else
                                e.Graphics.DrawLine(objPen2, WK_P1_L_W.X, WK_P1_L_W.Y, WK_P1_L_H.X, WK_P1_L_H.Y)
                            End If
                            objPen2.DashStyle = Drawing2D.DashStyle.Solid
                        Else
                            ' Edge 2-0 closes the four-sided face.
                            WK_P1 = Men(p1).P(2)
                            WK_P2 = Men(p1).P(0)
                            funCal_cvt(WK_P1.X, WK_P1.Y, PB_cx, PB_cy, WK_cos, WK_sin, z_scl, PB_cz, PB_cz2, WK_P1_L_W.X, WK_P1_L_W.Y)
                            funCal_cvt(WK_P2.X, WK_P2.Y, PB_cx, PB_cy, WK_cos, WK_sin, z_scl, PB_cz, PB_cz2, WK_P1_L_H.X, WK_P1_L_H.Y)
                            If GetIkeihoukou() = 0 Then
                                e.Graphics.DrawLine(objPen2, WK_P1_L_W.Y, WK_P1_L_W.X, WK_P1_L_H.Y, WK_P1_L_H.X)
                            Else
                                e.Graphics.DrawLine(objPen2, WK_P1_L_W.X, WK_P1_L_W.Y, WK_P1_L_H.X, WK_P1_L_H.Y)
                            End If
                        End If

                    End If
                ElseIf Men(p1).N = 5 Then
                    ' Five-sided joints follow the same order as the path: 0-1, 1-4, 4-3, 3-2,
                    ' 2-0.
                    WK_P1 = Men(p1).P(0)
                    WK_P2 = Men(p1).P(1)
                    funCal_cvt(WK_P1.X, WK_P1.Y, PB_cx, PB_cy, WK_cos, WK_sin, z_scl, PB_cz, PB_cz2, WK_P1_L_W.X, WK_P1_L_W.Y)
                    funCal_cvt(WK_P2.X, WK_P2.Y, PB_cx, PB_cy, WK_cos, WK_sin, z_scl, PB_cz, PB_cz2, WK_P1_L_H.X, WK_P1_L_H.Y)
                    If GetIkeihoukou() = 0 Then
                        e.Graphics.DrawLine(objPen2, WK_P1_L_W.Y, WK_P1_L_W.X, WK_P1_L_H.Y, WK_P1_L_H.X)
                    Else
                        e.Graphics.DrawLine(objPen2, WK_P1_L_W.X, WK_P1_L_W.Y, WK_P1_L_H.X, WK_P1_L_H.Y)
                    End If

                    WK_P1 = Men(p1).P(1)
                    WK_P2 = Men(p1).P(4)
                    funCal_cvt(WK_P1.X, WK_P1.Y, PB_cx, PB_cy, WK_cos, WK_sin, z_scl, PB_cz, PB_cz2, WK_P1_L_W.X, WK_P1_L_W.Y)
                    funCal_cvt(WK_P2.X, WK_P2.Y, PB_cx, PB_cy, WK_cos, WK_sin, z_scl, PB_cz, PB_cz2, WK_P1_L_H.X, WK_P1_L_H.Y)
                    If GetIkeihoukou() = 0 Then
                        e.Graphics.DrawLine(objPen2, WK_P1_L_W.Y, WK_P1_L_W.X, WK_P1_L_H.Y, WK_P1_L_H.X)
                    Else
                        e.Graphics.DrawLine(objPen2, WK_P1_L_W.X, WK_P1_L_W.Y, WK_P1_L_H.X, WK_P1_L_H.Y)
                    End If

                    WK_P1 = Men(p1).P(4)
                    WK_P2 = Men(p1).P(3)
                    funCal_cvt(WK_P1.X, WK_P1.Y, PB_cx, PB_cy, WK_cos, WK_sin, z_scl, PB_cz, PB_cz2, WK_P1_L_W.X, WK_P1_L_W.Y)
                    funCal_cvt(WK_P2.X, WK_P2.Y, PB_cx, PB_cy, WK_cos, WK_sin, z_scl, PB_cz, PB_cz2, WK_P1_L_H.X, WK_P1_L_H.Y)
                    If GetIkeihoukou() = 0 Then
                        e.Graphics.DrawLine(objPen2, WK_P1_L_W.Y, WK_P1_L_W.X, WK_P1_L_H.Y, WK_P1_L_H.X)
                    Else
                        e.Graphics.DrawLine(objPen2, WK_P1_L_W.X, WK_P1_L_W.Y, WK_P1_L_H.X, WK_P1_L_H.Y)
                    End If

                    WK_P1 = Men(p1).P(3)
                    WK_P2 = Men(p1).P(2)
                    funCal_cvt(WK_P1.X, WK_P1.Y, PB_cx, PB_cy, WK_cos, WK_sin, z_scl, PB_cz, PB_cz2, WK_P1_L_W.X, WK_P1_L_W.Y)
                    funCal_cvt(WK_P2.X, WK_P2.Y, PB_cx, PB_cy, WK_cos, WK_sin, z_scl, PB_cz, PB_cz2, WK_P1_L_H.X, WK_P1_L_H.Y)
                    If GetIkeihoukou() = 0 Then
                        e.Graphics.DrawLine(objPen2, WK_P1_L_W.Y, WK_P1_L_W.X, WK_P1_L_H.Y, WK_P1_L_H.X)
                    Else
                        e.Graphics.DrawLine(objPen2, WK_P1_L_W.X, WK_P1_L_W.Y, WK_P1_L_H.X, WK_P1_L_H.Y)
                    End If

                    WK_P1 = Men(p1).P(2)
                    WK_P2 = Men(p1).P(0)
                    funCal_cvt(WK_P1.X, WK_P1.Y, PB_cx, PB_cy, WK_cos, WK_sin, z_scl, PB_cz, PB_cz2, WK_P1_L_W.X, WK_P1_L_W.Y)
                    funCal_cvt(WK_P2.X, WK_P2.Y, PB_cx, PB_cy, WK_cos, WK_sin, z_scl, PB_cz, PB_cz2, WK_P1_L_H.X, WK_P1_L_H.Y)
                    If GetIkeihoukou() = 0 Then
                        e.Graphics.DrawLine(objPen2, WK_P1_L_W.Y, WK_P1_L_W.X, WK_P1_L_H.Y, WK_P1_L_H.X)
                    Else
                        e.Graphics.DrawLine(objPen2, WK_P1_L_W.X, WK_P1_L_W.Y, WK_P1_L_H.X, WK_P1_L_H.Y)
                    End If
                End If
            End If
        Next

        ' The two side-plate lines run horizontally from KihonP2.X to KihonP1.X. For example, with
        ' KihonP4.Y = 1000, HMae = 50 and HAtu = 20, they are drawn at heights 950 and 930, HAtu
        ' apart.
        If GetKtype() = 2 Then
            '側板を書く
            WK_P1.X = KihonP2.X
            WK_P1.Y = KihonP4.Y - Keisya.HMae
            WK_P2.X = KihonP1.X
            WK_P2.Y = KihonP4.Y - Keisya.HMae
            funCal_cvt(WK_P1.X, WK_P1.Y, PB_cx, PB_cy, WK_cos, WK_sin, z_scl, PB_cz, PB_cz2, WK_P1_L_W.X, WK_P1_L_W.Y)
            funCal_cvt(WK_P2.X, WK_P2.Y, PB_cx, PB_cy, WK_cos, WK_sin, z_scl, PB_cz, PB_cz2, WK_P1_L_H.X, WK_P1_L_H.Y)
            If GetIkeihoukou() = 0 Then
                e.Graphics.DrawLine(objPen2, WK_P1_L_W.Y, WK_P1_L_W.X, WK_P1_L_H.Y, WK_P1_L_H.X)
            Else
                e.Graphics.DrawLine(objPen2, WK_P1_L_W.X, WK_P1_L_W.Y, WK_P1_L_H.X, WK_P1_L_H.Y)
            End If

            WK_P1.X = KihonP2.X
            WK_P1.Y = KihonP4.Y - Keisya.HMae - Keisya.HAtu
            WK_P2.X = KihonP1.X
            WK_P2.Y = KihonP4.Y - Keisya.HMae - Keisya.HAtu
            funCal_cvt(WK_P1.X, WK_P1.Y, PB_cx, PB_cy, WK_cos, WK_sin, z_scl, PB_cz, PB_cz2, WK_P1_L_W.X, WK_P1_L_W.Y)
            funCal_cvt(WK_P2.X, WK_P2.Y, PB_cx, PB_cy, WK_cos, WK_sin, z_scl, PB_cz, PB_cz2, WK_P1_L_H.X, WK_P1_L_H.Y)
            If GetIkeihoukou() = 0 Then
                e.Graphics.DrawLine(objPen2, WK_P1_L_W.Y, WK_P1_L_W.X, WK_P1_L_H.Y, WK_P1_L_H.X)
            Else
                e.Graphics.DrawLine(objPen2, WK_P1_L_W.X, WK_P1_L_W.Y, WK_P1_L_H.X, WK_P1_L_H.Y)
            End If
        End If

        ' The white pen is released before the result display is refreshed. frmMainResultDisp runs
        ' only when the whole picture has been painted.
        objPen2.Dispose()

        Call frmMainResultDisp()
    End Sub

End Class
