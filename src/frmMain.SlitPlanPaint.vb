Imports AECLicense2

Partial Public Class frmMain
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Paints the rotated section of the current element in five stages: single outlines for faces
    ''' other than Types 1 and 4, doubled outlines for Type 1 faces, crossed boxes for slit
    ''' openings, crossed boxes for openings between slit groups, then dimension chains along both
    ''' axes. Every model point goes through funCal_cvt with the centre, angle and z_scl set at the
    ''' top, so all stages share one transform and line up with each other. The text boxes txtMae
    ''' and txtKakuY are read again on every repaint, so a change to them shows only once the panel
    ''' is invalidated.
    ''' </summary>
    Private Sub PictureBox2_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles PictureBox2.Paint
        ' pn is the only Pen this handler creates. Every outline, box and diagonal is stroked with
        ' it, while the yellow rectangle uses the shared Pens.Yellow.
        Dim pn As Pen
        ' x9 and y9 hold the centre of the model x and y ranges. They are passed to every
        ' funCal_cvt call in the same argument positions.
        Dim x9 As Double
        Dim y9 As Double
        ' dx9 and dy9 are the second pair of centre values given to funCal_cvt. Which of the zx
        ' and zy ranges feeds each one depends on flg.
        Dim dx9 As Double
        Dim dy9 As Double
        ' theta is in degrees and goes through Radians once, before any point is transformed.
        Dim theta As Double
        Dim Cos_theta As Double
        Dim Sin_theta As Double
        ' Every draw call reads flg, and flg is also passed to DrawSunpo, so the dimension drawing
        ' gets the same orientation choice as the outlines.
        Dim flg As Integer
        ' Mini is the face index for both outline passes, and each pass runs it from 0 to MenN - 1
        ' on its own.
        Dim Mini As Integer

        ' P1 and P2 usually hold model points and PP1 and PP2 the matching screen points. The
        ' slit-opening loop uses them the other way round, so check which pair a block fills
        ' before reusing them.
        Dim P1 As PointF_
        Dim P2 As PointF_
        Dim PP1 As PointF_
        Dim PP2 As PointF_
        Dim Sunpo As Double
        Dim xi As Integer
        Dim KakuKaisu As Integer
        ' BiIti first counts openings in the two box loops. It is then reset to 1 or 0 as a
        ' DrawSunpo argument, so its loop value never reaches the dimension stage.
        Dim BiIti As Integer
        ' sBiIti is set only in the dimension stage, where it is either 0 or equal to flg.
        Dim sBiIti As Integer
        ' Keta indexes the openings inside one SlitPar group during the horizontal dimension
        ' chain.
        Dim Keta As Integer
        ' KetaD is raised step by step in the vertical dimension stage and passed to each
        ' DrawSunpo call there, so later groups pass higher values.
        Dim KetaD As Integer

        Dim PO As PointF_
        Dim PO_old As PointF_
        ' PF2 carries the right end of the last dimensioned opening from one loop pass to the
        ' next, and on into the closing segment.
        Dim PF2 As PointF_
        Dim mojisiz As Single
        Dim tenkai As Single
        Dim N As Integer = 0
        Dim HH1 As Double
        Dim BB1 As Double
        Dim Kaku As Double
        Dim KakuD As Double
        ' BSP holds each dimension value after funMarume and the scaling by 1000, just before it
        ' is passed to DrawSunpo.
        Dim BSP As Double

        ' YouSlit_Bangou indexes SlitPar groups both in the slit-box loop and in the horizontal
        ' dimension chain, and each loop restarts it at 0.
        Dim YouSlit_Bangou As Integer
        Dim cnt_Sunpo As Integer
        ' ikakaku is first used for the gaps between slit groups. It is then reused for the items
        ' of the vertical chain, where it runs to GetRNumA() - 1 instead.
        Dim ikakaku As Integer
        ' Only element kinds 1 and 4 get this view; for any other GetKtype() value the handler
        ' draws nothing. This check comes before the Pen is created, so returning here leaves
        ' nothing to dispose.
        If GetKtype() <> 1 And GetKtype() <> 4 Then
            Exit Sub
        End If
        ' A SunpoCheck(0) result of -1 stops all drawing, including the yellow rectangle below.
        If SunpoCheck(0) = -1 Then
            Exit Sub
        End If

        ' The yellow rectangle between the Mouse_ corners is drawn first, so the white outline
        ' painted afterwards lies over it. It uses raw screen coordinates and does not go through
        ' funCal_cvt. Pens.Yellow is a shared system pen, so it must not be restyled or disposed.
        If Raver_DispSW = True Then
            ' The four lines go from xa,ya to xa,yb to xb,yb to xb,ya and back, so the rectangle
            ' closes whichever Mouse_ corner is larger. DrawRectangle would need the smaller
            ' corner first and a positive size.
            e.Graphics.DrawLine(Pens.Yellow, Mouse_xa, Mouse_ya, Mouse_xa, Mouse_yb)
            e.Graphics.DrawLine(Pens.Yellow, Mouse_xa, Mouse_yb, Mouse_xb, Mouse_yb)
            e.Graphics.DrawLine(Pens.Yellow, Mouse_xb, Mouse_yb, Mouse_xb, Mouse_ya)
            e.Graphics.DrawLine(Pens.Yellow, Mouse_xb, Mouse_ya, Mouse_xa, Mouse_ya)
        End If

        ' One white Pen serves every line below. Its DashStyle is switched to Dot and back to
        ' Solid around hidden edges, so each step must leave it Solid for the next. It is disposed
        ' only at the end of the handler, so any return added after this line has to dispose it as
        ' well.
        pn = New Pen(Color.White)

        ' flg chooses the screen orientation for every draw call below. It is 1 only when
        ' GetKtype() is 3 or more and GetIkeiIti() is 1, which among the kinds allowed above means
        ' kind 4.
        flg = 0
        If GetKtype() >= 3 And GetIkeiIti() = 1 Then
            flg = 1
        End If
        '////////////////////////////////////////////////////////
        ' 表示形状回転計算
        ' 軸別に中心求める
        '///////////////////////////////////////////////////////////
        If flg = 0 Then
            ' With flg = 0, dx9 takes the zy range and dy9 the zx range, the reverse of the flg =
            ' 1 branch. This pairs with the X/Y swap in every flg = 0 draw call below, where PP.Y
            ' becomes the horizontal pixel. The centre pairing and the swap have to change
            ' together, or the shape is drawn off centre.
            x9 = (x_min + x_max) / 2
            ' In both orientations x9 and y9 come from the x and y ranges. Only the pairing of dx9
            ' and dy9 with the zx and zy ranges differs.
            y9 = (y_min + y_max) / 2
            dx9 = (zy_min + zy_max) / 2
            dy9 = (zx_min + zx_max) / 2

            ' theta is given in degrees. 180 gives Cos_theta = -1 and Sin_theta of about 1.2E-16
            ' rather than exactly 0, a residue far below one pixel that CInt removes.
            theta = 180

        Else
            x9 = (x_min + x_max) / 2
            y9 = (y_min + y_max) / 2
            ' Here dx9 takes the zx range and dy9 the zy range, which matches the unswapped draw
            ' calls used when flg is 1.
            dx9 = (zx_min + zx_max) / 2
            dy9 = (zy_min + zy_max) / 2

            ' At 90 degrees Cos_theta is about 6.1E-17 and Sin_theta is 1, a quarter turn. In this
            ' orientation the converted X and Y go to the screen without being swapped.
            theta = 90

        End If
        ' These values are computed once and reused for every point, so the whole drawing shares
        ' one centre, one offset pair and one scale.
        Cos_theta = Math.Cos(Radians(theta))
        Sin_theta = Math.Sin(Radians(theta))

        ' First pass: a single outline for every face whose Type is neither 1 nor 4. Type 1 faces
        ' get their outline only from the second pass, and Type 4 faces are drawn by neither pass.
        ' A face whose N is not 3, 4 or 5 is passed over.
        For Mini = 0 To MenN - 1
            ' With MenN = 0 neither outline pass draws anything. The slit boxes and dimension
            ' chains below still run, since they do not read Men.
            If Not (Men(Mini).Type = 1 Or Men(Mini).Type = 4) Then
                If Men(Mini).N = 3 Then
                    ' The triangle is closed as 0-1, 1-2, 2-0. Each edge converts both of its
                    ' ends, so every vertex is converted twice per face.
                    P1 = Men(Mini).P(0)  ' 6/28   (0)->(1)
                    P2 = Men(Mini).P(1)
                    '座標変換
                    funCal_cvt(P1.X, P1.Y, x9, y9, Cos_theta, Sin_theta, z_scl, dx9, dy9, PP1.X, PP1.Y)
                    funCal_cvt(P2.X, P2.Y, x9, y9, Cos_theta, Sin_theta, z_scl, dx9, dy9, PP2.X, PP2.Y)
                    If flg = 0 Then
                        ' For flg = 0 the converted X and Y trade places on screen: PP.Y is the
                        ' horizontal pixel and PP.X the vertical one. Every draw call in this
                        ' handler repeats that pattern, so a new call must do the same. CInt
                        ' rounds halves to even, so 2.5 gives 2 and 3.5 gives 4. It throws
                        ' OverflowException outside the Int32 range.
                        e.Graphics.DrawLine(pn, CInt(PP1.Y), CInt(PP1.X), CInt(PP2.Y), CInt(PP2.X))
                    Else
                        ' With flg = 1 a converted point (120, 45) is drawn at pixel x 120, y 45.
                        ' The flg = 0 call above puts the same pair at x 45, y 120.
                        e.Graphics.DrawLine(pn, CInt(PP1.X), CInt(PP1.Y), CInt(PP2.X), CInt(PP2.Y))
                    End If

                    P1 = Men(Mini).P(1)  ' 6/28 (1)->(2)
                    P2 = Men(Mini).P(2)
                    '座標変換
                    funCal_cvt(P1.X, P1.Y, x9, y9, Cos_theta, Sin_theta, z_scl, dx9, dy9, PP1.X, PP1.Y)
                    funCal_cvt(P2.X, P2.Y, x9, y9, Cos_theta, Sin_theta, z_scl, dx9, dy9, PP2.X, PP2.Y)
                    If flg = 0 Then
                        e.Graphics.DrawLine(pn, CInt(PP1.Y), CInt(PP1.X), CInt(PP2.Y), CInt(PP2.X))
                    Else
                        e.Graphics.DrawLine(pn, CInt(PP1.X), CInt(PP1.Y), CInt(PP2.X), CInt(PP2.Y))
                    End If

                    P1 = Men(Mini).P(2) ' 6/28 (2)->(0)
                    P2 = Men(Mini).P(0)
                    '座標変換
                    funCal_cvt(P1.X, P1.Y, x9, y9, Cos_theta, Sin_theta, z_scl, dx9, dy9, PP1.X, PP1.Y)
                    funCal_cvt(P2.X, P2.Y, x9, y9, Cos_theta, Sin_theta, z_scl, dx9, dy9, PP2.X, PP2.Y)
                    If flg = 0 Then
                        e.Graphics.DrawLine(pn, CInt(PP1.Y), CInt(PP1.X), CInt(PP2.Y), CInt(PP2.X))
                    Else
                        e.Graphics.DrawLine(pn, CInt(PP1.X), CInt(PP1.Y), CInt(PP2.X), CInt(PP2.Y))
                    End If
                ElseIf Men(Mini).N = 4 Then
                    If GetKtype() <> 2 Then
                        ' Four-point faces are traced 0-1, 1-3, 3-2, 2-0. The stored order puts
                        ' P(3) after P(1) and P(2) before P(0), so the perimeter runs 0, 1, 3, 2.
                        ' Tracing 0-1-2-3 instead would draw the two diagonals of the face.
                        P1 = Men(Mini).P(0)
                        P2 = Men(Mini).P(1)
                        '座標変換
                        funCal_cvt(P1.X, P1.Y, x9, y9, Cos_theta, Sin_theta, z_scl, dx9, dy9, PP1.X, PP1.Y)
                        funCal_cvt(P2.X, P2.Y, x9, y9, Cos_theta, Sin_theta, z_scl, dx9, dy9, PP2.X, PP2.Y)
                        If flg = 0 Then
                            e.Graphics.DrawLine(pn, CInt(PP1.Y), CInt(PP1.X), CInt(PP2.Y), CInt(PP2.X))
                        Else
                            e.Graphics.DrawLine(pn, CInt(PP1.X), CInt(PP1.Y), CInt(PP2.X), CInt(PP2.Y))
                        End If

                        P1 = Men(Mini).P(1)
                        P2 = Men(Mini).P(3)
                        '座標変換
                        funCal_cvt(P1.X, P1.Y, x9, y9, Cos_theta, Sin_theta, z_scl, dx9, dy9, PP1.X, PP1.Y)
                        funCal_cvt(P2.X, P2.Y, x9, y9, Cos_theta, Sin_theta, z_scl, dx9, dy9, PP2.X, PP2.Y)
                        If flg = 0 Then
                            e.Graphics.DrawLine(pn, CInt(PP1.Y), CInt(PP1.X), CInt(PP2.Y), CInt(PP2.X))
                        Else
                            e.Graphics.DrawLine(pn, CInt(PP1.X), CInt(PP1.Y), CInt(PP2.X), CInt(PP2.Y))
                        End If

                        P1 = Men(Mini).P(3)
                        P2 = Men(Mini).P(2)
                        '座標変換
                        funCal_cvt(P1.X, P1.Y, x9, y9, Cos_theta, Sin_theta, z_scl, dx9, dy9, PP1.X, PP1.Y)
                        funCal_cvt(P2.X, P2.Y, x9, y9, Cos_theta, Sin_theta, z_scl, dx9, dy9, PP2.X, PP2.Y)
                        If flg = 0 Then
                            e.Graphics.DrawLine(pn, CInt(PP1.Y), CInt(PP1.X), CInt(PP2.Y), CInt(PP2.X))
                        Else
                            e.Graphics.DrawLine(pn, CInt(PP1.X), CInt(PP1.Y), CInt(PP2.X), CInt(PP2.Y))
                        End If

                        P1 = Men(Mini).P(2)
                        P2 = Men(Mini).P(0)
                        '座標変換
                        funCal_cvt(P1.X, P1.Y, x9, y9, Cos_theta, Sin_theta, z_scl, dx9, dy9, PP1.X, PP1.Y)
                        funCal_cvt(P2.X, P2.Y, x9, y9, Cos_theta, Sin_theta, z_scl, dx9, dy9, PP2.X, PP2.Y)
                        If flg = 0 Then
                            e.Graphics.DrawLine(pn, CInt(PP1.Y), CInt(PP1.X), CInt(PP2.Y), CInt(PP2.X))
                        Else
                            e.Graphics.DrawLine(pn, CInt(PP1.X), CInt(PP1.Y), CInt(PP2.X), CInt(PP2.Y))
                        End If
                    Else
                        P1 = Men(Mini).P(0)
                        P2 = Men(Mini).P(1)
                        '座標変換
                        funCal_cvt(P1.X, P1.Y, x9, y9, Cos_theta, Sin_theta, z_scl, dx9, dy9, PP1.X, PP1.Y)
                        funCal_cvt(P2.X, P2.Y, x9, y9, Cos_theta, Sin_theta, z_scl, dx9, dy9, PP2.X, PP2.Y)
                        If flg = 0 Then
                            e.Graphics.DrawLine(pn, CInt(PP1.Y), CInt(PP1.X), CInt(PP2.Y), CInt(PP2.X))
                        Else
                            e.Graphics.DrawLine(pn, CInt(PP1.X), CInt(PP1.Y), CInt(PP2.X), CInt(PP2.Y))
                        End If

                        If Men(Mini).Type = 1 And KihonP4.Y - Keisya.HMae - Keisya.HAtu < Men(Mini).P(3).Y Then
                            P1 = Men(Mini).P(1)
                            P2.X = Men(Mini).P(1).X
                            P2.Y = KihonP4.Y - Keisya.HMae - Keisya.HAtu
                            '座標変換
                            funCal_cvt(P1.X, P1.Y, x9, y9, Cos_theta, Sin_theta, z_scl, dx9, dy9, PP1.X, PP1.Y)
                            funCal_cvt(P2.X, P2.Y, x9, y9, Cos_theta, Sin_theta, z_scl, dx9, dy9, PP2.X, PP2.Y)
                            If flg = 0 Then
                                e.Graphics.DrawLine(pn, CInt(PP1.Y), CInt(PP1.X), CInt(PP2.Y), CInt(PP2.X))
                            Else
                                e.Graphics.DrawLine(pn, CInt(PP1.X), CInt(PP1.Y), CInt(PP2.X), CInt(PP2.Y))
                            End If

                            pn.DashStyle = System.Drawing.Drawing2D.DashStyle.Dot

                            P1.X = Men(Mini).P(3).X
                            P1.Y = KihonP4.Y - Keisya.HMae - Keisya.HAtu
                            P2 = Men(Mini).P(3)
                            '座標変換
                            funCal_cvt(P1.X, P1.Y, x9, y9, Cos_theta, Sin_theta, z_scl, dx9, dy9, PP1.X, PP1.Y)
                            funCal_cvt(P2.X, P2.Y, x9, y9, Cos_theta, Sin_theta, z_scl, dx9, dy9, PP2.X, PP2.Y)
                            If flg = 0 Then
                                e.Graphics.DrawLine(pn, CInt(PP1.Y), CInt(PP1.X), CInt(PP2.Y), CInt(PP2.X))
                            Else
                                e.Graphics.DrawLine(pn, CInt(PP1.X), CInt(PP1.Y), CInt(PP2.X), CInt(PP2.Y))
                            End If
                            pn.DashStyle = System.Drawing.Drawing2D.DashStyle.Solid
                        Else
                            P1 = Men(Mini).P(1)
                            P2 = Men(Mini).P(3)
                            '座標変換
                            funCal_cvt(P1.X, P1.Y, x9, y9, Cos_theta, Sin_theta, z_scl, dx9, dy9, PP1.X, PP1.Y)
                            funCal_cvt(P2.X, P2.Y, x9, y9, Cos_theta, Sin_theta, z_scl, dx9, dy9, PP2.X, PP2.Y)
                            If flg = 0 Then
                                e.Graphics.DrawLine(pn, CInt(PP1.Y), CInt(PP1.X), CInt(PP2.Y), CInt(PP2.X))
                            Else
                                e.Graphics.DrawLine(pn, CInt(PP1.X), CInt(PP1.Y), CInt(PP2.X), CInt(PP2.Y))
                            End If
                        End If


                        If Men(Mini).Type = 1 And KihonP4.Y - Keisya.HMae - Keisya.HAtu < Men(Mini).P(3).Y Then
                            pn.DashStyle = System.Drawing.Drawing2D.DashStyle.Dot
                        End If
                        P1 = Men(Mini).P(3)
                        P2 = Men(Mini).P(2)
                        '座標変換
                        funCal_cvt(P1.X, P1.Y, x9, y9, Cos_theta, Sin_theta, z_scl, dx9, dy9, PP1.X, PP1.Y)
                        funCal_cvt(P2.X, P2.Y, x9, y9, Cos_theta, Sin_theta, z_scl, dx9, dy9, PP2.X, PP2.Y)
                        If flg = 0 Then
                            e.Graphics.DrawLine(pn, CInt(PP1.Y), CInt(PP1.X), CInt(PP2.Y), CInt(PP2.X))
                        Else
                            e.Graphics.DrawLine(pn, CInt(PP1.X), CInt(PP1.Y), CInt(PP2.X), CInt(PP2.Y))
                        End If
                        pn.DashStyle = System.Drawing.Drawing2D.DashStyle.Solid

                        If Men(Mini).Type = 1 And KihonP3.Y - Keisya.HMae - Keisya.HAtu < Men(Mini).P(2).Y Then
                            P1 = Men(Mini).P(0)
                            P2.X = Men(Mini).P(0).X
                            P2.Y = KihonP3.Y - Keisya.HMae - Keisya.HAtu
                            '座標変換
                            funCal_cvt(P1.X, P1.Y, x9, y9, Cos_theta, Sin_theta, z_scl, dx9, dy9, PP1.X, PP1.Y)
                            funCal_cvt(P2.X, P2.Y, x9, y9, Cos_theta, Sin_theta, z_scl, dx9, dy9, PP2.X, PP2.Y)
                            If flg = 0 Then
                                e.Graphics.DrawLine(pn, CInt(PP1.Y), CInt(PP1.X), CInt(PP2.Y), CInt(PP2.X))
                            Else
                                e.Graphics.DrawLine(pn, CInt(PP1.X), CInt(PP1.Y), CInt(PP2.X), CInt(PP2.Y))
                            End If


                            pn.DashStyle = System.Drawing.Drawing2D.DashStyle.Dot

                            P1.X = Men(Mini).P(0).X
                            P1.Y = KihonP3.Y - Keisya.HMae - Keisya.HAtu
                            P2 = Men(Mini).P(2)
                            '座標変換
                            funCal_cvt(P1.X, P1.Y, x9, y9, Cos_theta, Sin_theta, z_scl, dx9, dy9, PP1.X, PP1.Y)
                            funCal_cvt(P2.X, P2.Y, x9, y9, Cos_theta, Sin_theta, z_scl, dx9, dy9, PP2.X, PP2.Y)
                            If flg = 0 Then
                                e.Graphics.DrawLine(pn, CInt(PP1.Y), CInt(PP1.X), CInt(PP2.Y), CInt(PP2.X))
                            Else
                                e.Graphics.DrawLine(pn, CInt(PP1.X), CInt(PP1.Y), CInt(PP2.X), CInt(PP2.Y))
                            End If
                            pn.DashStyle = System.Drawing.Drawing2D.DashStyle.Solid
                        Else
                            P1 = Men(Mini).P(2)
                            P2 = Men(Mini).P(0)
                            '座標変換
                            funCal_cvt(P1.X, P1.Y, x9, y9, Cos_theta, Sin_theta, z_scl, dx9, dy9, PP1.X, PP1.Y)
                            funCal_cvt(P2.X, P2.Y, x9, y9, Cos_theta, Sin_theta, z_scl, dx9, dy9, PP2.X, PP2.Y)
                            If flg = 0 Then
                                e.Graphics.DrawLine(pn, CInt(PP1.Y), CInt(PP1.X), CInt(PP2.Y), CInt(PP2.X))
                            Else
                                e.Graphics.DrawLine(pn, CInt(PP1.X), CInt(PP1.Y), CInt(PP2.X), CInt(PP2.Y))
                            End If
                        End If
                    End If

                ElseIf Men(Mini).N = 5 Then

                    ' Five-point faces follow the perimeter 0, 1, 4, 3, 2. P(4) comes straight
                    ' after P(1), and P(2) closes back to P(0).
                    P1 = Men(Mini).P(0)
                    P2 = Men(Mini).P(1)
                    '座標変換
                    funCal_cvt(P1.X, P1.Y, x9, y9, Cos_theta, Sin_theta, z_scl, dx9, dy9, PP1.X, PP1.Y)
                    funCal_cvt(P2.X, P2.Y, x9, y9, Cos_theta, Sin_theta, z_scl, dx9, dy9, PP2.X, PP2.Y)
                    If flg = 0 Then
                        e.Graphics.DrawLine(pn, CInt(PP1.Y), CInt(PP1.X), CInt(PP2.Y), CInt(PP2.X))
                    Else
                        e.Graphics.DrawLine(pn, CInt(PP1.X), CInt(PP1.Y), CInt(PP2.X), CInt(PP2.Y))
                    End If

                    P1 = Men(Mini).P(1)
                    P2 = Men(Mini).P(4)
                    '座標変換
                    funCal_cvt(P1.X, P1.Y, x9, y9, Cos_theta, Sin_theta, z_scl, dx9, dy9, PP1.X, PP1.Y)
                    funCal_cvt(P2.X, P2.Y, x9, y9, Cos_theta, Sin_theta, z_scl, dx9, dy9, PP2.X, PP2.Y)
                    If flg = 0 Then
                        e.Graphics.DrawLine(pn, CInt(PP1.Y), CInt(PP1.X), CInt(PP2.Y), CInt(PP2.X))
                    Else
                        e.Graphics.DrawLine(pn, CInt(PP1.X), CInt(PP1.Y), CInt(PP2.X), CInt(PP2.Y))
                    End If

                    P1 = Men(Mini).P(4)
                    P2 = Men(Mini).P(3)
                    '座標変換
                    funCal_cvt(P1.X, P1.Y, x9, y9, Cos_theta, Sin_theta, z_scl, dx9, dy9, PP1.X, PP1.Y)
                    funCal_cvt(P2.X, P2.Y, x9, y9, Cos_theta, Sin_theta, z_scl, dx9, dy9, PP2.X, PP2.Y)
                    If flg = 0 Then
                        e.Graphics.DrawLine(pn, CInt(PP1.Y), CInt(PP1.X), CInt(PP2.Y), CInt(PP2.X))
                    Else
                        e.Graphics.DrawLine(pn, CInt(PP1.X), CInt(PP1.Y), CInt(PP2.X), CInt(PP2.Y))
                    End If

                    P1 = Men(Mini).P(3)
                    P2 = Men(Mini).P(2)
                    '座標変換
                    funCal_cvt(P1.X, P1.Y, x9, y9, Cos_theta, Sin_theta, z_scl, dx9, dy9, PP1.X, PP1.Y)
                    funCal_cvt(P2.X, P2.Y, x9, y9, Cos_theta, Sin_theta, z_scl, dx9, dy9, PP2.X, PP2.Y)
                    If flg = 0 Then
                        e.Graphics.DrawLine(pn, CInt(PP1.Y), CInt(PP1.X), CInt(PP2.Y), CInt(PP2.X))
                    Else
                        e.Graphics.DrawLine(pn, CInt(PP1.X), CInt(PP1.Y), CInt(PP2.X), CInt(PP2.Y))
                    End If

                    P1 = Men(Mini).P(2)
                    P2 = Men(Mini).P(0)
                    '座標変換
                    funCal_cvt(P1.X, P1.Y, x9, y9, Cos_theta, Sin_theta, z_scl, dx9, dy9, PP1.X, PP1.Y)
                    funCal_cvt(P2.X, P2.Y, x9, y9, Cos_theta, Sin_theta, z_scl, dx9, dy9, PP2.X, PP2.Y)
                    If flg = 0 Then
                        e.Graphics.DrawLine(pn, CInt(PP1.Y), CInt(PP1.X), CInt(PP2.Y), CInt(PP2.X))
                    Else
                        e.Graphics.DrawLine(pn, CInt(PP1.X), CInt(PP1.Y), CInt(PP2.X), CInt(PP2.Y))
                    End If

                End If

            End If
        Next Mini

        'ダブル表示
        For Mini = 0 To MenN - 1
            ' Second pass, Type 1 faces only. Each vertex i has two points, YH(i) and XH(i), and
            ' the face is drawn as a doubled outline joining them, plus connecting lines. YH and
            ' XH must hold at least N entries for every Type 1 face.
            If Men(Mini).Type = 1 Then
                If Men(Mini).N = 3 Then
                    ' The 0.0001 tolerance, rather than an equality test, lets edges 0-1 whose X
                    ' values differ only by floating-point rounding take the vertical branch. The
                    ' two branches join the YH and XH points in different patterns, so this test
                    ' decides which pairs are connected.
                    If System.Math.Abs(Men(Mini).P(0).X - Men(Mini).P(1).X) > 0.0001 Then
                        ' Sloped 0-1 edge: the ring runs YH0, XH0, XH1, YH1, XH2, YH2 and back to
                        ' YH0. The links YH0-YH1, XH1-YH2 and XH0-XH2 follow.
                        P1 = Men(Mini).YH(0)   ' 0-1
                        P2 = Men(Mini).XH(0)
                        '座標変換
                        funCal_cvt(P1.X, P1.Y, x9, y9, Cos_theta, Sin_theta, z_scl, dx9, dy9, PP1.X, PP1.Y)
                        funCal_cvt(P2.X, P2.Y, x9, y9, Cos_theta, Sin_theta, z_scl, dx9, dy9, PP2.X, PP2.Y)
                        If flg = 0 Then
                            e.Graphics.DrawLine(pn, CInt(PP1.Y), CInt(PP1.X), CInt(PP2.Y), CInt(PP2.X))
                        Else
                            e.Graphics.DrawLine(pn, CInt(PP1.X), CInt(PP1.Y), CInt(PP2.X), CInt(PP2.Y))
                        End If


                        P1 = Men(Mini).XH(0)  ' 0-2 ・ 6/28  1->2
                        P2 = Men(Mini).XH(1)
                        '座標変換
                        funCal_cvt(P1.X, P1.Y, x9, y9, Cos_theta, Sin_theta, z_scl, dx9, dy9, PP1.X, PP1.Y)
                        funCal_cvt(P2.X, P2.Y, x9, y9, Cos_theta, Sin_theta, z_scl, dx9, dy9, PP2.X, PP2.Y)
                        If flg = 0 Then
                            e.Graphics.DrawLine(pn, CInt(PP1.Y), CInt(PP1.X), CInt(PP2.Y), CInt(PP2.X))
                        Else
                            e.Graphics.DrawLine(pn, CInt(PP1.X), CInt(PP1.Y), CInt(PP2.X), CInt(PP2.Y))
                        End If

                        P1 = Men(Mini).XH(1) ' 0-2 ・ 6/28  2->3
                        P2 = Men(Mini).YH(1)
                        '座標変換
                        funCal_cvt(P1.X, P1.Y, x9, y9, Cos_theta, Sin_theta, z_scl, dx9, dy9, PP1.X, PP1.Y)
                        funCal_cvt(P2.X, P2.Y, x9, y9, Cos_theta, Sin_theta, z_scl, dx9, dy9, PP2.X, PP2.Y)
                        If flg = 0 Then
                            e.Graphics.DrawLine(pn, CInt(PP1.Y), CInt(PP1.X), CInt(PP2.Y), CInt(PP2.X))
                        Else
                            e.Graphics.DrawLine(pn, CInt(PP1.X), CInt(PP1.Y), CInt(PP2.X), CInt(PP2.Y))
                        End If

                        P1 = Men(Mini).YH(1)  ' 0-2 ・ 6/28  3->4
                        P2 = Men(Mini).XH(2)
                        '座標変換
                        funCal_cvt(P1.X, P1.Y, x9, y9, Cos_theta, Sin_theta, z_scl, dx9, dy9, PP1.X, PP1.Y)
                        funCal_cvt(P2.X, P2.Y, x9, y9, Cos_theta, Sin_theta, z_scl, dx9, dy9, PP2.X, PP2.Y)
                        If flg = 0 Then
                            e.Graphics.DrawLine(pn, CInt(PP1.Y), CInt(PP1.X), CInt(PP2.Y), CInt(PP2.X))
                        Else
                            e.Graphics.DrawLine(pn, CInt(PP1.X), CInt(PP1.Y), CInt(PP2.X), CInt(PP2.Y))
                        End If

                        P1 = Men(Mini).XH(2)  ' 0-2 ・ 6/28  4->5
                        P2 = Men(Mini).YH(2)
                        '座標変換
                        funCal_cvt(P1.X, P1.Y, x9, y9, Cos_theta, Sin_theta, z_scl, dx9, dy9, PP1.X, PP1.Y)
                        funCal_cvt(P2.X, P2.Y, x9, y9, Cos_theta, Sin_theta, z_scl, dx9, dy9, PP2.X, PP2.Y)
                        If flg = 0 Then
                            e.Graphics.DrawLine(pn, CInt(PP1.Y), CInt(PP1.X), CInt(PP2.Y), CInt(PP2.X))
                        Else
                            e.Graphics.DrawLine(pn, CInt(PP1.X), CInt(PP1.Y), CInt(PP2.X), CInt(PP2.Y))
                        End If

                        P1 = Men(Mini).YH(2)  ' 0-2  ・   5->0（閉じる）
                        P2 = Men(Mini).YH(0)
                        '座標変換
                        funCal_cvt(P1.X, P1.Y, x9, y9, Cos_theta, Sin_theta, z_scl, dx9, dy9, PP1.X, PP1.Y)
                        funCal_cvt(P2.X, P2.Y, x9, y9, Cos_theta, Sin_theta, z_scl, dx9, dy9, PP2.X, PP2.Y)
                        If flg = 0 Then
                            e.Graphics.DrawLine(pn, CInt(PP1.Y), CInt(PP1.X), CInt(PP2.Y), CInt(PP2.X))
                        Else
                            e.Graphics.DrawLine(pn, CInt(PP1.X), CInt(PP1.Y), CInt(PP2.X), CInt(PP2.Y))
                        End If

                        ' These links run beside the ring lines of the same face edge. YH0-YH1
                        ' lies beside XH0-XH1 for edge 0-1, XH1-YH2 beside YH1-XH2 for edge 1-2,
                        ' and XH0-XH2 beside YH2-YH0 for edge 2-0. So here edge 1-2 joins its
                        ' points crosswise, while edges 0-1 and 2-0 join YH to YH and XH to XH.
                        P1 = Men(Mini).YH(0)  ' 0-2  ・   0->1
                        P2 = Men(Mini).YH(1)
                        '座標変換
                        funCal_cvt(P1.X, P1.Y, x9, y9, Cos_theta, Sin_theta, z_scl, dx9, dy9, PP1.X, PP1.Y)
                        funCal_cvt(P2.X, P2.Y, x9, y9, Cos_theta, Sin_theta, z_scl, dx9, dy9, PP2.X, PP2.Y)
                        If flg = 0 Then
                            e.Graphics.DrawLine(pn, CInt(PP1.Y), CInt(PP1.X), CInt(PP2.Y), CInt(PP2.X))
                        Else
                            e.Graphics.DrawLine(pn, CInt(PP1.X), CInt(PP1.Y), CInt(PP2.X), CInt(PP2.Y))
                        End If

                        P1 = Men(Mini).XH(1) ' 0-2  ・   1->5
                        P2 = Men(Mini).YH(2)
                        '座標変換
                        funCal_cvt(P1.X, P1.Y, x9, y9, Cos_theta, Sin_theta, z_scl, dx9, dy9, PP1.X, PP1.Y)
                        funCal_cvt(P2.X, P2.Y, x9, y9, Cos_theta, Sin_theta, z_scl, dx9, dy9, PP2.X, PP2.Y)
                        If flg = 0 Then
                            e.Graphics.DrawLine(pn, CInt(PP1.Y), CInt(PP1.X), CInt(PP2.Y), CInt(PP2.X))
                        Else
                            e.Graphics.DrawLine(pn, CInt(PP1.X), CInt(PP1.Y), CInt(PP2.X), CInt(PP2.Y))
                        End If

                        P1 = Men(Mini).XH(0) ' 0-2  ・   0->2
                        P2 = Men(Mini).XH(2)
                        '座標変換
                        funCal_cvt(P1.X, P1.Y, x9, y9, Cos_theta, Sin_theta, z_scl, dx9, dy9, PP1.X, PP1.Y)
                        funCal_cvt(P2.X, P2.Y, x9, y9, Cos_theta, Sin_theta, z_scl, dx9, dy9, PP2.X, PP2.Y)
                        If flg = 0 Then
                            e.Graphics.DrawLine(pn, CInt(PP1.Y), CInt(PP1.X), CInt(PP2.Y), CInt(PP2.X))
                        Else
                            e.Graphics.DrawLine(pn, CInt(PP1.X), CInt(PP1.Y), CInt(PP2.X), CInt(PP2.Y))
                        End If
                    Else
                        ' Vertical 0-1 edge: the ring runs YH0, XH0, YH2, XH2, XH1, YH1 and back
                        ' to YH0. The links YH0-XH2, YH2-YH1 and XH0-XH1 follow.
                        P1 = Men(Mini).YH(0)
                        P2 = Men(Mini).XH(0)
                        '座標変換
                        funCal_cvt(P1.X, P1.Y, x9, y9, Cos_theta, Sin_theta, z_scl, dx9, dy9, PP1.X, PP1.Y)
                        funCal_cvt(P2.X, P2.Y, x9, y9, Cos_theta, Sin_theta, z_scl, dx9, dy9, PP2.X, PP2.Y)
                        If flg = 0 Then
                            e.Graphics.DrawLine(pn, CInt(PP1.Y), CInt(PP1.X), CInt(PP2.Y), CInt(PP2.X))
                        Else
                            e.Graphics.DrawLine(pn, CInt(PP1.X), CInt(PP1.Y), CInt(PP2.X), CInt(PP2.Y))
                        End If

                        P1 = Men(Mini).XH(0)
                        P2 = Men(Mini).YH(2)
                        '座標変換
                        funCal_cvt(P1.X, P1.Y, x9, y9, Cos_theta, Sin_theta, z_scl, dx9, dy9, PP1.X, PP1.Y)
                        funCal_cvt(P2.X, P2.Y, x9, y9, Cos_theta, Sin_theta, z_scl, dx9, dy9, PP2.X, PP2.Y)
                        If flg = 0 Then
                            e.Graphics.DrawLine(pn, CInt(PP1.Y), CInt(PP1.X), CInt(PP2.Y), CInt(PP2.X))
                        Else
                            e.Graphics.DrawLine(pn, CInt(PP1.X), CInt(PP1.Y), CInt(PP2.X), CInt(PP2.Y))
                        End If

                        P1 = Men(Mini).YH(2)
                        P2 = Men(Mini).XH(2)
                        '座標変換
                        funCal_cvt(P1.X, P1.Y, x9, y9, Cos_theta, Sin_theta, z_scl, dx9, dy9, PP1.X, PP1.Y)
                        funCal_cvt(P2.X, P2.Y, x9, y9, Cos_theta, Sin_theta, z_scl, dx9, dy9, PP2.X, PP2.Y)
                        If flg = 0 Then
                            e.Graphics.DrawLine(pn, CInt(PP1.Y), CInt(PP1.X), CInt(PP2.Y), CInt(PP2.X))
                        Else
                            e.Graphics.DrawLine(pn, CInt(PP1.X), CInt(PP1.Y), CInt(PP2.X), CInt(PP2.Y))
                        End If

                        P1 = Men(Mini).XH(2)
                        P2 = Men(Mini).XH(1)
                        '座標変換
                        funCal_cvt(P1.X, P1.Y, x9, y9, Cos_theta, Sin_theta, z_scl, dx9, dy9, PP1.X, PP1.Y)
                        funCal_cvt(P2.X, P2.Y, x9, y9, Cos_theta, Sin_theta, z_scl, dx9, dy9, PP2.X, PP2.Y)
                        If flg = 0 Then
                            e.Graphics.DrawLine(pn, CInt(PP1.Y), CInt(PP1.X), CInt(PP2.Y), CInt(PP2.X))
                        Else
                            e.Graphics.DrawLine(pn, CInt(PP1.X), CInt(PP1.Y), CInt(PP2.X), CInt(PP2.Y))
                        End If

                        P1 = Men(Mini).XH(1)
                        P2 = Men(Mini).YH(1)
                        '座標変換
                        funCal_cvt(P1.X, P1.Y, x9, y9, Cos_theta, Sin_theta, z_scl, dx9, dy9, PP1.X, PP1.Y)
                        funCal_cvt(P2.X, P2.Y, x9, y9, Cos_theta, Sin_theta, z_scl, dx9, dy9, PP2.X, PP2.Y)
                        If flg = 0 Then
                            e.Graphics.DrawLine(pn, CInt(PP1.Y), CInt(PP1.X), CInt(PP2.Y), CInt(PP2.X))
                        Else
                            e.Graphics.DrawLine(pn, CInt(PP1.X), CInt(PP1.Y), CInt(PP2.X), CInt(PP2.Y))
                        End If

                        P1 = Men(Mini).YH(1)
                        P2 = Men(Mini).YH(0)
                        '座標変換
                        funCal_cvt(P1.X, P1.Y, x9, y9, Cos_theta, Sin_theta, z_scl, dx9, dy9, PP1.X, PP1.Y)
                        funCal_cvt(P2.X, P2.Y, x9, y9, Cos_theta, Sin_theta, z_scl, dx9, dy9, PP2.X, PP2.Y)
                        If flg = 0 Then
                            e.Graphics.DrawLine(pn, CInt(PP1.Y), CInt(PP1.X), CInt(PP2.Y), CInt(PP2.X))
                        Else
                            e.Graphics.DrawLine(pn, CInt(PP1.X), CInt(PP1.Y), CInt(PP2.X), CInt(PP2.Y))
                        End If

                        ' The links here are YH0-XH2 beside the ring's XH0-YH2 for edge 0-2,
                        ' YH2-YH1 beside XH2-XH1 for edge 1-2, and XH0-XH1 beside YH1-YH0 for edge
                        ' 0-1. With the three ties that again makes 9 lines.
                        P1 = Men(Mini).YH(0)
                        P2 = Men(Mini).XH(2)
                        '座標変換
                        funCal_cvt(P1.X, P1.Y, x9, y9, Cos_theta, Sin_theta, z_scl, dx9, dy9, PP1.X, PP1.Y)
                        funCal_cvt(P2.X, P2.Y, x9, y9, Cos_theta, Sin_theta, z_scl, dx9, dy9, PP2.X, PP2.Y)
                        If flg = 0 Then
                            e.Graphics.DrawLine(pn, CInt(PP1.Y), CInt(PP1.X), CInt(PP2.Y), CInt(PP2.X))
                        Else
                            e.Graphics.DrawLine(pn, CInt(PP1.X), CInt(PP1.Y), CInt(PP2.X), CInt(PP2.Y))
                        End If

                        P1 = Men(Mini).YH(2)
                        P2 = Men(Mini).YH(1)
                        '座標変換
                        funCal_cvt(P1.X, P1.Y, x9, y9, Cos_theta, Sin_theta, z_scl, dx9, dy9, PP1.X, PP1.Y)
                        funCal_cvt(P2.X, P2.Y, x9, y9, Cos_theta, Sin_theta, z_scl, dx9, dy9, PP2.X, PP2.Y)
                        If flg = 0 Then
                            e.Graphics.DrawLine(pn, CInt(PP1.Y), CInt(PP1.X), CInt(PP2.Y), CInt(PP2.X))
                        Else
                            e.Graphics.DrawLine(pn, CInt(PP1.X), CInt(PP1.Y), CInt(PP2.X), CInt(PP2.Y))
                        End If

                        P1 = Men(Mini).XH(0)
                        P2 = Men(Mini).XH(1)
                        '座標変換
                        funCal_cvt(P1.X, P1.Y, x9, y9, Cos_theta, Sin_theta, z_scl, dx9, dy9, PP1.X, PP1.Y)
                        funCal_cvt(P2.X, P2.Y, x9, y9, Cos_theta, Sin_theta, z_scl, dx9, dy9, PP2.X, PP2.Y)
                        If flg = 0 Then
                            e.Graphics.DrawLine(pn, CInt(PP1.Y), CInt(PP1.X), CInt(PP2.Y), CInt(PP2.X))
                        Else
                            e.Graphics.DrawLine(pn, CInt(PP1.X), CInt(PP1.Y), CInt(PP2.X), CInt(PP2.Y))
                        End If
                    End If
                ElseIf Men(Mini).N = 4 Then
                    If GetKtype() <> 2 Then

                        ' The ring follows the 0, 1, 3, 2 perimeter of four-point faces: YH0, XH0,
                        ' XH1, YH1, YH3, XH3, XH2, YH2 and back to YH0. The links YH0-YH1,
                        ' XH1-XH3, YH2-YH3 and XH0-XH2 follow.
                        P1 = Men(Mini).YH(0)
                        P2 = Men(Mini).XH(0)
                        '座標変換
                        funCal_cvt(P1.X, P1.Y, x9, y9, Cos_theta, Sin_theta, z_scl, dx9, dy9, PP1.X, PP1.Y)
                        funCal_cvt(P2.X, P2.Y, x9, y9, Cos_theta, Sin_theta, z_scl, dx9, dy9, PP2.X, PP2.Y)
                        If flg = 0 Then
                            e.Graphics.DrawLine(pn, CInt(PP1.Y), CInt(PP1.X), CInt(PP2.Y), CInt(PP2.X))
                        Else
                            e.Graphics.DrawLine(pn, CInt(PP1.X), CInt(PP1.Y), CInt(PP2.X), CInt(PP2.Y))
                        End If

                        P1 = Men(Mini).XH(0)
                        P2 = Men(Mini).XH(1)
                        '座標変換
                        funCal_cvt(P1.X, P1.Y, x9, y9, Cos_theta, Sin_theta, z_scl, dx9, dy9, PP1.X, PP1.Y)
                        funCal_cvt(P2.X, P2.Y, x9, y9, Cos_theta, Sin_theta, z_scl, dx9, dy9, PP2.X, PP2.Y)
                        If flg = 0 Then
                            e.Graphics.DrawLine(pn, CInt(PP1.Y), CInt(PP1.X), CInt(PP2.Y), CInt(PP2.X))
                        Else
                            e.Graphics.DrawLine(pn, CInt(PP1.X), CInt(PP1.Y), CInt(PP2.X), CInt(PP2.Y))
                        End If

                        P1 = Men(Mini).XH(1)
                        P2 = Men(Mini).YH(1)
                        '座標変換
                        funCal_cvt(P1.X, P1.Y, x9, y9, Cos_theta, Sin_theta, z_scl, dx9, dy9, PP1.X, PP1.Y)
                        funCal_cvt(P2.X, P2.Y, x9, y9, Cos_theta, Sin_theta, z_scl, dx9, dy9, PP2.X, PP2.Y)
                        If flg = 0 Then
                            e.Graphics.DrawLine(pn, CInt(PP1.Y), CInt(PP1.X), CInt(PP2.Y), CInt(PP2.X))
                        Else
                            e.Graphics.DrawLine(pn, CInt(PP1.X), CInt(PP1.Y), CInt(PP2.X), CInt(PP2.Y))
                        End If

                        P1 = Men(Mini).YH(1)
                        P2 = Men(Mini).YH(3)
                        '座標変換
                        funCal_cvt(P1.X, P1.Y, x9, y9, Cos_theta, Sin_theta, z_scl, dx9, dy9, PP1.X, PP1.Y)
                        funCal_cvt(P2.X, P2.Y, x9, y9, Cos_theta, Sin_theta, z_scl, dx9, dy9, PP2.X, PP2.Y)
                        If flg = 0 Then
                            e.Graphics.DrawLine(pn, CInt(PP1.Y), CInt(PP1.X), CInt(PP2.Y), CInt(PP2.X))
                        Else
                            e.Graphics.DrawLine(pn, CInt(PP1.X), CInt(PP1.Y), CInt(PP2.X), CInt(PP2.Y))
                        End If

                        P1 = Men(Mini).YH(3)
                        P2 = Men(Mini).XH(3)
                        '座標変換
                        funCal_cvt(P1.X, P1.Y, x9, y9, Cos_theta, Sin_theta, z_scl, dx9, dy9, PP1.X, PP1.Y)
                        funCal_cvt(P2.X, P2.Y, x9, y9, Cos_theta, Sin_theta, z_scl, dx9, dy9, PP2.X, PP2.Y)
                        If flg = 0 Then
                            e.Graphics.DrawLine(pn, CInt(PP1.Y), CInt(PP1.X), CInt(PP2.Y), CInt(PP2.X))
                        Else
                            e.Graphics.DrawLine(pn, CInt(PP1.X), CInt(PP1.Y), CInt(PP2.X), CInt(PP2.Y))
                        End If

                        P1 = Men(Mini).XH(3)
                        P2 = Men(Mini).XH(2)
                        '座標変換
                        funCal_cvt(P1.X, P1.Y, x9, y9, Cos_theta, Sin_theta, z_scl, dx9, dy9, PP1.X, PP1.Y)
                        funCal_cvt(P2.X, P2.Y, x9, y9, Cos_theta, Sin_theta, z_scl, dx9, dy9, PP2.X, PP2.Y)
                        If flg = 0 Then
                            e.Graphics.DrawLine(pn, CInt(PP1.Y), CInt(PP1.X), CInt(PP2.Y), CInt(PP2.X))
                        Else
                            e.Graphics.DrawLine(pn, CInt(PP1.X), CInt(PP1.Y), CInt(PP2.X), CInt(PP2.Y))
                        End If

                        P1 = Men(Mini).XH(2)
                        P2 = Men(Mini).YH(2)
                        '座標変換
                        funCal_cvt(P1.X, P1.Y, x9, y9, Cos_theta, Sin_theta, z_scl, dx9, dy9, PP1.X, PP1.Y)
                        funCal_cvt(P2.X, P2.Y, x9, y9, Cos_theta, Sin_theta, z_scl, dx9, dy9, PP2.X, PP2.Y)
                        If flg = 0 Then
                            e.Graphics.DrawLine(pn, CInt(PP1.Y), CInt(PP1.X), CInt(PP2.Y), CInt(PP2.X))
                        Else
                            e.Graphics.DrawLine(pn, CInt(PP1.X), CInt(PP1.Y), CInt(PP2.X), CInt(PP2.Y))
                        End If

                        P1 = Men(Mini).YH(2)
                        P2 = Men(Mini).YH(0)
                        '座標変換
                        funCal_cvt(P1.X, P1.Y, x9, y9, Cos_theta, Sin_theta, z_scl, dx9, dy9, PP1.X, PP1.Y)
                        funCal_cvt(P2.X, P2.Y, x9, y9, Cos_theta, Sin_theta, z_scl, dx9, dy9, PP2.X, PP2.Y)
                        If flg = 0 Then
                            e.Graphics.DrawLine(pn, CInt(PP1.Y), CInt(PP1.X), CInt(PP2.Y), CInt(PP2.X))
                        Else
                            e.Graphics.DrawLine(pn, CInt(PP1.X), CInt(PP1.Y), CInt(PP2.X), CInt(PP2.Y))
                        End If

                        ' Each link lies beside the ring line of the same face edge: YH0-YH1 with
                        ' XH0-XH1, XH1-XH3 with YH1-YH3, YH2-YH3 with XH3-XH2, and XH0-XH2 with
                        ' YH2-YH0. With the four vertex ties that gives 12 lines. Every edge of a
                        ' four-point face joins YH to YH and XH to XH, so no crosswise pairing
                        ' occurs.
                        P1 = Men(Mini).YH(0)
                        P2 = Men(Mini).YH(1)
                        '座標変換
                        funCal_cvt(P1.X, P1.Y, x9, y9, Cos_theta, Sin_theta, z_scl, dx9, dy9, PP1.X, PP1.Y)
                        funCal_cvt(P2.X, P2.Y, x9, y9, Cos_theta, Sin_theta, z_scl, dx9, dy9, PP2.X, PP2.Y)
                        If flg = 0 Then
                            e.Graphics.DrawLine(pn, CInt(PP1.Y), CInt(PP1.X), CInt(PP2.Y), CInt(PP2.X))
                        Else
                            e.Graphics.DrawLine(pn, CInt(PP1.X), CInt(PP1.Y), CInt(PP2.X), CInt(PP2.Y))
                        End If

                        P1 = Men(Mini).XH(1)
                        P2 = Men(Mini).XH(3)
                        '座標変換
                        funCal_cvt(P1.X, P1.Y, x9, y9, Cos_theta, Sin_theta, z_scl, dx9, dy9, PP1.X, PP1.Y)
                        funCal_cvt(P2.X, P2.Y, x9, y9, Cos_theta, Sin_theta, z_scl, dx9, dy9, PP2.X, PP2.Y)
                        If flg = 0 Then
                            e.Graphics.DrawLine(pn, CInt(PP1.Y), CInt(PP1.X), CInt(PP2.Y), CInt(PP2.X))
                        Else
                            e.Graphics.DrawLine(pn, CInt(PP1.X), CInt(PP1.Y), CInt(PP2.X), CInt(PP2.Y))
                        End If

                        P1 = Men(Mini).YH(2)
                        P2 = Men(Mini).YH(3)
                        '座標変換
                        funCal_cvt(P1.X, P1.Y, x9, y9, Cos_theta, Sin_theta, z_scl, dx9, dy9, PP1.X, PP1.Y)
                        funCal_cvt(P2.X, P2.Y, x9, y9, Cos_theta, Sin_theta, z_scl, dx9, dy9, PP2.X, PP2.Y)
                        If flg = 0 Then
                            e.Graphics.DrawLine(pn, CInt(PP1.Y), CInt(PP1.X), CInt(PP2.Y), CInt(PP2.X))
                        Else
                            e.Graphics.DrawLine(pn, CInt(PP1.X), CInt(PP1.Y), CInt(PP2.X), CInt(PP2.Y))
                        End If

                        P1 = Men(Mini).XH(0)
                        P2 = Men(Mini).XH(2)
                        '座標変換
                        funCal_cvt(P1.X, P1.Y, x9, y9, Cos_theta, Sin_theta, z_scl, dx9, dy9, PP1.X, PP1.Y)
                        funCal_cvt(P2.X, P2.Y, x9, y9, Cos_theta, Sin_theta, z_scl, dx9, dy9, PP2.X, PP2.Y)
                        If flg = 0 Then
                            e.Graphics.DrawLine(pn, CInt(PP1.Y), CInt(PP1.X), CInt(PP2.Y), CInt(PP2.X))
                        Else
                            e.Graphics.DrawLine(pn, CInt(PP1.X), CInt(PP1.Y), CInt(PP2.X), CInt(PP2.Y))
                        End If

                    Else
                        P1 = Men(Mini).YH(0)
                        P2 = Men(Mini).XH(0)
                        '座標変換
                        funCal_cvt(P1.X, P1.Y, x9, y9, Cos_theta, Sin_theta, z_scl, dx9, dy9, PP1.X, PP1.Y)
                        funCal_cvt(P2.X, P2.Y, x9, y9, Cos_theta, Sin_theta, z_scl, dx9, dy9, PP2.X, PP2.Y)
                        If flg = 0 Then
                            e.Graphics.DrawLine(pn, CInt(PP1.Y), CInt(PP1.X), CInt(PP2.Y), CInt(PP2.X))
                        Else
                            e.Graphics.DrawLine(pn, CInt(PP1.X), CInt(PP1.Y), CInt(PP2.X), CInt(PP2.Y))
                        End If

                        P1 = Men(Mini).XH(0)
                        P2 = Men(Mini).XH(1)
                        '座標変換
                        funCal_cvt(P1.X, P1.Y, x9, y9, Cos_theta, Sin_theta, z_scl, dx9, dy9, PP1.X, PP1.Y)
                        funCal_cvt(P2.X, P2.Y, x9, y9, Cos_theta, Sin_theta, z_scl, dx9, dy9, PP2.X, PP2.Y)
                        If flg = 0 Then
                            e.Graphics.DrawLine(pn, CInt(PP1.Y), CInt(PP1.X), CInt(PP2.Y), CInt(PP2.X))
                        Else
                            e.Graphics.DrawLine(pn, CInt(PP1.X), CInt(PP1.Y), CInt(PP2.X), CInt(PP2.Y))
                        End If

                        P1 = Men(Mini).XH(1)
                        P2 = Men(Mini).YH(1)
                        '座標変換
                        funCal_cvt(P1.X, P1.Y, x9, y9, Cos_theta, Sin_theta, z_scl, dx9, dy9, PP1.X, PP1.Y)
                        funCal_cvt(P2.X, P2.Y, x9, y9, Cos_theta, Sin_theta, z_scl, dx9, dy9, PP2.X, PP2.Y)
                        If flg = 0 Then
                            e.Graphics.DrawLine(pn, CInt(PP1.Y), CInt(PP1.X), CInt(PP2.Y), CInt(PP2.X))
                        Else
                            e.Graphics.DrawLine(pn, CInt(PP1.X), CInt(PP1.Y), CInt(PP2.X), CInt(PP2.Y))
                        End If


                        ' 破線処理を開始する
                        If Men(Mini).Type = 1 And KihonP4.Y - Keisya.HMae - Keisya.HAtu < Men(Mini).P(3).Y Then
                            P1 = Men(Mini).YH(1)
                            P2.X = Men(Mini).YH(1).X
                            P2.Y = KihonP4.Y - Keisya.HMae - Keisya.HAtu
                            '座標変換
                            funCal_cvt(P1.X, P1.Y, x9, y9, Cos_theta, Sin_theta, z_scl, dx9, dy9, PP1.X, PP1.Y)
                            funCal_cvt(P2.X, P2.Y, x9, y9, Cos_theta, Sin_theta, z_scl, dx9, dy9, PP2.X, PP2.Y)
                            If flg = 0 Then
                                e.Graphics.DrawLine(pn, CInt(PP1.Y), CInt(PP1.X), CInt(PP2.Y), CInt(PP2.X))
                            Else
                                e.Graphics.DrawLine(pn, CInt(PP1.X), CInt(PP1.Y), CInt(PP2.X), CInt(PP2.Y))
                            End If

                            pn.DashStyle = System.Drawing.Drawing2D.DashStyle.Dot

                            P1.X = Men(Mini).YH(1).X
                            P1.Y = KihonP4.Y - Keisya.HMae - Keisya.HAtu
                            P2 = Men(Mini).YH(3)
                            '座標変換
                            funCal_cvt(P1.X, P1.Y, x9, y9, Cos_theta, Sin_theta, z_scl, dx9, dy9, PP1.X, PP1.Y)
                            funCal_cvt(P2.X, P2.Y, x9, y9, Cos_theta, Sin_theta, z_scl, dx9, dy9, PP2.X, PP2.Y)
                            If flg = 0 Then
                                e.Graphics.DrawLine(pn, CInt(PP1.Y), CInt(PP1.X), CInt(PP2.Y), CInt(PP2.X))
                            Else
                                e.Graphics.DrawLine(pn, CInt(PP1.X), CInt(PP1.Y), CInt(PP2.X), CInt(PP2.Y))
                            End If
                            pn.DashStyle = System.Drawing.Drawing2D.DashStyle.Solid
                        Else
                            P1 = Men(Mini).YH(1)
                            P2 = Men(Mini).YH(3)
                            '座標変換
                            funCal_cvt(P1.X, P1.Y, x9, y9, Cos_theta, Sin_theta, z_scl, dx9, dy9, PP1.X, PP1.Y)
                            funCal_cvt(P2.X, P2.Y, x9, y9, Cos_theta, Sin_theta, z_scl, dx9, dy9, PP2.X, PP2.Y)
                            If flg = 0 Then
                                e.Graphics.DrawLine(pn, CInt(PP1.Y), CInt(PP1.X), CInt(PP2.Y), CInt(PP2.X))
                            Else
                                e.Graphics.DrawLine(pn, CInt(PP1.X), CInt(PP1.Y), CInt(PP2.X), CInt(PP2.Y))
                            End If
                        End If

                        If Men(Mini).Type = 1 And KihonP4.Y - Keisya.HMae - Keisya.HAtu < Men(Mini).P(3).Y Then
                            pn.DashStyle = System.Drawing.Drawing2D.DashStyle.Dot
                        End If

                        P1 = Men(Mini).YH(3)
                        P2 = Men(Mini).XH(3)
                        '座標変換
                        funCal_cvt(P1.X, P1.Y, x9, y9, Cos_theta, Sin_theta, z_scl, dx9, dy9, PP1.X, PP1.Y)
                        funCal_cvt(P2.X, P2.Y, x9, y9, Cos_theta, Sin_theta, z_scl, dx9, dy9, PP2.X, PP2.Y)
                        If flg = 0 Then
                            e.Graphics.DrawLine(pn, CInt(PP1.Y), CInt(PP1.X), CInt(PP2.Y), CInt(PP2.X))
                        Else
                            e.Graphics.DrawLine(pn, CInt(PP1.X), CInt(PP1.Y), CInt(PP2.X), CInt(PP2.Y))
                        End If

                        P1 = Men(Mini).XH(3)
                        P2 = Men(Mini).XH(2)
                        '座標変換
                        funCal_cvt(P1.X, P1.Y, x9, y9, Cos_theta, Sin_theta, z_scl, dx9, dy9, PP1.X, PP1.Y)
                        funCal_cvt(P2.X, P2.Y, x9, y9, Cos_theta, Sin_theta, z_scl, dx9, dy9, PP2.X, PP2.Y)
                        If flg = 0 Then
                            e.Graphics.DrawLine(pn, CInt(PP1.Y), CInt(PP1.X), CInt(PP2.Y), CInt(PP2.X))
                        Else
                            e.Graphics.DrawLine(pn, CInt(PP1.X), CInt(PP1.Y), CInt(PP2.X), CInt(PP2.Y))
                        End If

                        P1 = Men(Mini).XH(2)
                        P2 = Men(Mini).YH(2)
                        '座標変換
                        funCal_cvt(P1.X, P1.Y, x9, y9, Cos_theta, Sin_theta, z_scl, dx9, dy9, PP1.X, PP1.Y)
                        funCal_cvt(P2.X, P2.Y, x9, y9, Cos_theta, Sin_theta, z_scl, dx9, dy9, PP2.X, PP2.Y)
                        If flg = 0 Then
                            e.Graphics.DrawLine(pn, CInt(PP1.Y), CInt(PP1.X), CInt(PP2.Y), CInt(PP2.X))
                        Else
                            e.Graphics.DrawLine(pn, CInt(PP1.X), CInt(PP1.Y), CInt(PP2.X), CInt(PP2.Y))
                        End If
                        pn.DashStyle = System.Drawing.Drawing2D.DashStyle.Solid

                        If Men(Mini).Type = 1 And KihonP3.Y - Keisya.HMae - Keisya.HAtu < Men(Mini).P(2).Y Then
                            P1 = Men(Mini).YH(0)
                            P2.X = Men(Mini).YH(0).X
                            P2.Y = KihonP3.Y - Keisya.HMae - Keisya.HAtu
                            '座標変換
                            funCal_cvt(P1.X, P1.Y, x9, y9, Cos_theta, Sin_theta, z_scl, dx9, dy9, PP1.X, PP1.Y)
                            funCal_cvt(P2.X, P2.Y, x9, y9, Cos_theta, Sin_theta, z_scl, dx9, dy9, PP2.X, PP2.Y)
                            If flg = 0 Then
                                e.Graphics.DrawLine(pn, CInt(PP1.Y), CInt(PP1.X), CInt(PP2.Y), CInt(PP2.X))
                            Else
                                e.Graphics.DrawLine(pn, CInt(PP1.X), CInt(PP1.Y), CInt(PP2.X), CInt(PP2.Y))
                            End If


                            pn.DashStyle = System.Drawing.Drawing2D.DashStyle.Dot


                            P1.X = Men(Mini).YH(0).X
                            P1.Y = KihonP3.Y - Keisya.HMae - Keisya.HAtu
                            P2 = Men(Mini).YH(2)
                            '座標変換
                            funCal_cvt(P1.X, P1.Y, x9, y9, Cos_theta, Sin_theta, z_scl, dx9, dy9, PP1.X, PP1.Y)
                            funCal_cvt(P2.X, P2.Y, x9, y9, Cos_theta, Sin_theta, z_scl, dx9, dy9, PP2.X, PP2.Y)
                            If flg = 0 Then
                                e.Graphics.DrawLine(pn, CInt(PP1.Y), CInt(PP1.X), CInt(PP2.Y), CInt(PP2.X))
                            Else
                                e.Graphics.DrawLine(pn, CInt(PP1.X), CInt(PP1.Y), CInt(PP2.X), CInt(PP2.Y))
                            End If
                            pn.DashStyle = System.Drawing.Drawing2D.DashStyle.Solid
                        Else
                            P1 = Men(Mini).YH(2)
                            P2 = Men(Mini).YH(0)
                            '座標変換
                            funCal_cvt(P1.X, P1.Y, x9, y9, Cos_theta, Sin_theta, z_scl, dx9, dy9, PP1.X, PP1.Y)
                            funCal_cvt(P2.X, P2.Y, x9, y9, Cos_theta, Sin_theta, z_scl, dx9, dy9, PP2.X, PP2.Y)
                            If flg = 0 Then
                                e.Graphics.DrawLine(pn, CInt(PP1.Y), CInt(PP1.X), CInt(PP2.Y), CInt(PP2.X))
                            Else
                                e.Graphics.DrawLine(pn, CInt(PP1.X), CInt(PP1.Y), CInt(PP2.X), CInt(PP2.Y))
                            End If
                        End If

                        P1 = Men(Mini).YH(0)
                        P2 = Men(Mini).YH(1)
                        '座標変換
                        funCal_cvt(P1.X, P1.Y, x9, y9, Cos_theta, Sin_theta, z_scl, dx9, dy9, PP1.X, PP1.Y)
                        funCal_cvt(P2.X, P2.Y, x9, y9, Cos_theta, Sin_theta, z_scl, dx9, dy9, PP2.X, PP2.Y)
                        If flg = 0 Then
                            e.Graphics.DrawLine(pn, CInt(PP1.Y), CInt(PP1.X), CInt(PP2.Y), CInt(PP2.X))
                        Else
                            e.Graphics.DrawLine(pn, CInt(PP1.X), CInt(PP1.Y), CInt(PP2.X), CInt(PP2.Y))
                        End If


                        ' 破線処理を開始する
                        If Men(Mini).Type = 1 And KihonP4.Y - Keisya.HMae - Keisya.HAtu < Men(Mini).P(3).Y Then
                            P1 = Men(Mini).XH(1)
                            P2.X = Men(Mini).XH(1).X
                            P2.Y = KihonP4.Y - Keisya.HMae - Keisya.HAtu
                            '座標変換
                            funCal_cvt(P1.X, P1.Y, x9, y9, Cos_theta, Sin_theta, z_scl, dx9, dy9, PP1.X, PP1.Y)
                            funCal_cvt(P2.X, P2.Y, x9, y9, Cos_theta, Sin_theta, z_scl, dx9, dy9, PP2.X, PP2.Y)
                            If flg = 0 Then
                                e.Graphics.DrawLine(pn, CInt(PP1.Y), CInt(PP1.X), CInt(PP2.Y), CInt(PP2.X))
                            Else
                                e.Graphics.DrawLine(pn, CInt(PP1.X), CInt(PP1.Y), CInt(PP2.X), CInt(PP2.Y))
                            End If

                            pn.DashStyle = System.Drawing.Drawing2D.DashStyle.Dot

                            P1.X = Men(Mini).XH(1).X
                            P1.Y = KihonP4.Y - Keisya.HMae - Keisya.HAtu
                            P2 = Men(Mini).XH(3)
                            '座標変換
                            funCal_cvt(P1.X, P1.Y, x9, y9, Cos_theta, Sin_theta, z_scl, dx9, dy9, PP1.X, PP1.Y)
                            funCal_cvt(P2.X, P2.Y, x9, y9, Cos_theta, Sin_theta, z_scl, dx9, dy9, PP2.X, PP2.Y)
                            If flg = 0 Then
                                e.Graphics.DrawLine(pn, CInt(PP1.Y), CInt(PP1.X), CInt(PP2.Y), CInt(PP2.X))
                            Else
                                e.Graphics.DrawLine(pn, CInt(PP1.X), CInt(PP1.Y), CInt(PP2.X), CInt(PP2.Y))
                            End If
                            pn.DashStyle = System.Drawing.Drawing2D.DashStyle.Solid
                        Else
                            P1 = Men(Mini).XH(1)
                            P2 = Men(Mini).XH(3)
                            '座標変換
                            funCal_cvt(P1.X, P1.Y, x9, y9, Cos_theta, Sin_theta, z_scl, dx9, dy9, PP1.X, PP1.Y)
                            funCal_cvt(P2.X, P2.Y, x9, y9, Cos_theta, Sin_theta, z_scl, dx9, dy9, PP2.X, PP2.Y)
                            If flg = 0 Then
                                e.Graphics.DrawLine(pn, CInt(PP1.Y), CInt(PP1.X), CInt(PP2.Y), CInt(PP2.X))
                            Else
                                e.Graphics.DrawLine(pn, CInt(PP1.X), CInt(PP1.Y), CInt(PP2.X), CInt(PP2.Y))
                            End If
                        End If


                        P1 = Men(Mini).YH(2)
                        P2 = Men(Mini).YH(3)
                        '座標変換
                        funCal_cvt(P1.X, P1.Y, x9, y9, Cos_theta, Sin_theta, z_scl, dx9, dy9, PP1.X, PP1.Y)
                        funCal_cvt(P2.X, P2.Y, x9, y9, Cos_theta, Sin_theta, z_scl, dx9, dy9, PP2.X, PP2.Y)

                        If Men(Mini).Type = 1 And KihonP4.Y - Keisya.HMae - Keisya.HAtu < Men(Mini).P(3).Y Then
                            pn.DashStyle = System.Drawing.Drawing2D.DashStyle.Dot
                        End If

                        If flg = 0 Then
                            e.Graphics.DrawLine(pn, CInt(PP1.Y), CInt(PP1.X), CInt(PP2.Y), CInt(PP2.X))
                        Else
                            e.Graphics.DrawLine(pn, CInt(PP1.X), CInt(PP1.Y), CInt(PP2.X), CInt(PP2.Y))
                        End If
                        pn.DashStyle = System.Drawing.Drawing2D.DashStyle.Solid


                        If Men(Mini).Type = 1 And KihonP4.Y - Keisya.HMae - Keisya.HAtu < Men(Mini).P(3).Y Then
                            P1 = Men(Mini).XH(0)
                            P2.X = Men(Mini).XH(0).X
                            P2.Y = KihonP4.Y - Keisya.HMae - Keisya.HAtu
                            '座標変換
                            funCal_cvt(P1.X, P1.Y, x9, y9, Cos_theta, Sin_theta, z_scl, dx9, dy9, PP1.X, PP1.Y)
                            funCal_cvt(P2.X, P2.Y, x9, y9, Cos_theta, Sin_theta, z_scl, dx9, dy9, PP2.X, PP2.Y)
                            If flg = 0 Then
                                e.Graphics.DrawLine(pn, CInt(PP1.Y), CInt(PP1.X), CInt(PP2.Y), CInt(PP2.X))
                            Else
                                e.Graphics.DrawLine(pn, CInt(PP1.X), CInt(PP1.Y), CInt(PP2.X), CInt(PP2.Y))
                            End If

                            pn.DashStyle = System.Drawing.Drawing2D.DashStyle.Dot

                            P1.X = Men(Mini).XH(0).X
                            P1.Y = KihonP4.Y - Keisya.HMae - Keisya.HAtu
                            P2 = Men(Mini).XH(2)
                            '座標変換
                            funCal_cvt(P1.X, P1.Y, x9, y9, Cos_theta, Sin_theta, z_scl, dx9, dy9, PP1.X, PP1.Y)
                            funCal_cvt(P2.X, P2.Y, x9, y9, Cos_theta, Sin_theta, z_scl, dx9, dy9, PP2.X, PP2.Y)
                            If flg = 0 Then
                                e.Graphics.DrawLine(pn, CInt(PP1.Y), CInt(PP1.X), CInt(PP2.Y), CInt(PP2.X))
                            Else
                                e.Graphics.DrawLine(pn, CInt(PP1.X), CInt(PP1.Y), CInt(PP2.X), CInt(PP2.Y))
                            End If
                            pn.DashStyle = System.Drawing.Drawing2D.DashStyle.Solid
                        Else
                            P1 = Men(Mini).XH(0)
                            P2 = Men(Mini).XH(2)
                            '座標変換
                            funCal_cvt(P1.X, P1.Y, x9, y9, Cos_theta, Sin_theta, z_scl, dx9, dy9, PP1.X, PP1.Y)
                            funCal_cvt(P2.X, P2.Y, x9, y9, Cos_theta, Sin_theta, z_scl, dx9, dy9, PP2.X, PP2.Y)
                            If flg = 0 Then
                                e.Graphics.DrawLine(pn, CInt(PP1.Y), CInt(PP1.X), CInt(PP2.Y), CInt(PP2.X))
                            Else
                                e.Graphics.DrawLine(pn, CInt(PP1.X), CInt(PP1.Y), CInt(PP2.X), CInt(PP2.Y))
                            End If
                        End If


                    End If
                ElseIf Men(Mini).N = 5 Then
                    ' Five-point faces split on whether P(1) and P(4) share an X within 0.0001.
                    ' The two rings pass vertex 4's YH and XH points in opposite order, so this
                    ' test decides which of the two joins YH1.
                    If System.Math.Abs(Men(Mini).P(1).X - Men(Mini).P(4).X) < 0.0001 Then   '6/5 修正
                        ' Vertical 1-4: the ring runs YH0, XH0, XH1, YH1, YH4, XH4, YH3, XH3, XH2,
                        ' YH2 and back to YH0. The links YH0-YH1, XH1-XH4, YH4-XH3, YH2-YH3 and
                        ' XH0-XH2 follow.
                        P1 = Men(Mini).YH(0)
                        P2 = Men(Mini).XH(0)
                        '座標変換
                        funCal_cvt(P1.X, P1.Y, x9, y9, Cos_theta, Sin_theta, z_scl, dx9, dy9, PP1.X, PP1.Y)
                        funCal_cvt(P2.X, P2.Y, x9, y9, Cos_theta, Sin_theta, z_scl, dx9, dy9, PP2.X, PP2.Y)
                        If flg = 0 Then
                            e.Graphics.DrawLine(pn, CInt(PP1.Y), CInt(PP1.X), CInt(PP2.Y), CInt(PP2.X))
                        Else
                            e.Graphics.DrawLine(pn, CInt(PP1.X), CInt(PP1.Y), CInt(PP2.X), CInt(PP2.Y))
                        End If

                        P1 = Men(Mini).XH(0)
                        P2 = Men(Mini).XH(1)
                        '座標変換
                        funCal_cvt(P1.X, P1.Y, x9, y9, Cos_theta, Sin_theta, z_scl, dx9, dy9, PP1.X, PP1.Y)
                        funCal_cvt(P2.X, P2.Y, x9, y9, Cos_theta, Sin_theta, z_scl, dx9, dy9, PP2.X, PP2.Y)
                        If flg = 0 Then
                            e.Graphics.DrawLine(pn, CInt(PP1.Y), CInt(PP1.X), CInt(PP2.Y), CInt(PP2.X))
                        Else
                            e.Graphics.DrawLine(pn, CInt(PP1.X), CInt(PP1.Y), CInt(PP2.X), CInt(PP2.Y))
                        End If

                        P1 = Men(Mini).XH(1)
                        P2 = Men(Mini).YH(1)
                        '座標変換
                        funCal_cvt(P1.X, P1.Y, x9, y9, Cos_theta, Sin_theta, z_scl, dx9, dy9, PP1.X, PP1.Y)
                        funCal_cvt(P2.X, P2.Y, x9, y9, Cos_theta, Sin_theta, z_scl, dx9, dy9, PP2.X, PP2.Y)
                        If flg = 0 Then
                            e.Graphics.DrawLine(pn, CInt(PP1.Y), CInt(PP1.X), CInt(PP2.Y), CInt(PP2.X))
                        Else
                            e.Graphics.DrawLine(pn, CInt(PP1.X), CInt(PP1.Y), CInt(PP2.X), CInt(PP2.Y))
                        End If

                        P1 = Men(Mini).YH(1)
                        P2 = Men(Mini).YH(4)
                        '座標変換
                        funCal_cvt(P1.X, P1.Y, x9, y9, Cos_theta, Sin_theta, z_scl, dx9, dy9, PP1.X, PP1.Y)
                        funCal_cvt(P2.X, P2.Y, x9, y9, Cos_theta, Sin_theta, z_scl, dx9, dy9, PP2.X, PP2.Y)
                        If flg = 0 Then
                            e.Graphics.DrawLine(pn, CInt(PP1.Y), CInt(PP1.X), CInt(PP2.Y), CInt(PP2.X))
                        Else
                            e.Graphics.DrawLine(pn, CInt(PP1.X), CInt(PP1.Y), CInt(PP2.X), CInt(PP2.Y))
                        End If

                        P1 = Men(Mini).YH(4)
                        P2 = Men(Mini).XH(4)
                        '座標変換
                        funCal_cvt(P1.X, P1.Y, x9, y9, Cos_theta, Sin_theta, z_scl, dx9, dy9, PP1.X, PP1.Y)
                        funCal_cvt(P2.X, P2.Y, x9, y9, Cos_theta, Sin_theta, z_scl, dx9, dy9, PP2.X, PP2.Y)
                        If flg = 0 Then
                            e.Graphics.DrawLine(pn, CInt(PP1.Y), CInt(PP1.X), CInt(PP2.Y), CInt(PP2.X))
                        Else
                            e.Graphics.DrawLine(pn, CInt(PP1.X), CInt(PP1.Y), CInt(PP2.X), CInt(PP2.Y))
                        End If

                        P1 = Men(Mini).XH(4)
                        P2 = Men(Mini).YH(3)
                        '座標変換
                        funCal_cvt(P1.X, P1.Y, x9, y9, Cos_theta, Sin_theta, z_scl, dx9, dy9, PP1.X, PP1.Y)
                        funCal_cvt(P2.X, P2.Y, x9, y9, Cos_theta, Sin_theta, z_scl, dx9, dy9, PP2.X, PP2.Y)
                        If flg = 0 Then
                            e.Graphics.DrawLine(pn, CInt(PP1.Y), CInt(PP1.X), CInt(PP2.Y), CInt(PP2.X))
                        Else
                            e.Graphics.DrawLine(pn, CInt(PP1.X), CInt(PP1.Y), CInt(PP2.X), CInt(PP2.Y))
                        End If

                        P1 = Men(Mini).YH(3)
                        P2 = Men(Mini).XH(3)
                        '座標変換
                        funCal_cvt(P1.X, P1.Y, x9, y9, Cos_theta, Sin_theta, z_scl, dx9, dy9, PP1.X, PP1.Y)
                        funCal_cvt(P2.X, P2.Y, x9, y9, Cos_theta, Sin_theta, z_scl, dx9, dy9, PP2.X, PP2.Y)
                        If flg = 0 Then
                            e.Graphics.DrawLine(pn, CInt(PP1.Y), CInt(PP1.X), CInt(PP2.Y), CInt(PP2.X))
                        Else
                            e.Graphics.DrawLine(pn, CInt(PP1.X), CInt(PP1.Y), CInt(PP2.X), CInt(PP2.Y))
                        End If

                        P1 = Men(Mini).XH(3)
                        P2 = Men(Mini).XH(2)
                        '座標変換
                        funCal_cvt(P1.X, P1.Y, x9, y9, Cos_theta, Sin_theta, z_scl, dx9, dy9, PP1.X, PP1.Y)
                        funCal_cvt(P2.X, P2.Y, x9, y9, Cos_theta, Sin_theta, z_scl, dx9, dy9, PP2.X, PP2.Y)
                        If flg = 0 Then
                            e.Graphics.DrawLine(pn, CInt(PP1.Y), CInt(PP1.X), CInt(PP2.Y), CInt(PP2.X))
                        Else
                            e.Graphics.DrawLine(pn, CInt(PP1.X), CInt(PP1.Y), CInt(PP2.X), CInt(PP2.Y))
                        End If

                        P1 = Men(Mini).XH(2)
                        P2 = Men(Mini).YH(2)
                        '座標変換
                        funCal_cvt(P1.X, P1.Y, x9, y9, Cos_theta, Sin_theta, z_scl, dx9, dy9, PP1.X, PP1.Y)
                        funCal_cvt(P2.X, P2.Y, x9, y9, Cos_theta, Sin_theta, z_scl, dx9, dy9, PP2.X, PP2.Y)
                        If flg = 0 Then
                            e.Graphics.DrawLine(pn, CInt(PP1.Y), CInt(PP1.X), CInt(PP2.Y), CInt(PP2.X))
                        Else
                            e.Graphics.DrawLine(pn, CInt(PP1.X), CInt(PP1.Y), CInt(PP2.X), CInt(PP2.Y))
                        End If

                        P1 = Men(Mini).YH(2)
                        P2 = Men(Mini).YH(0)
                        '座標変換
                        funCal_cvt(P1.X, P1.Y, x9, y9, Cos_theta, Sin_theta, z_scl, dx9, dy9, PP1.X, PP1.Y)
                        funCal_cvt(P2.X, P2.Y, x9, y9, Cos_theta, Sin_theta, z_scl, dx9, dy9, PP2.X, PP2.Y)
                        If flg = 0 Then
                            e.Graphics.DrawLine(pn, CInt(PP1.Y), CInt(PP1.X), CInt(PP2.Y), CInt(PP2.X))
                        Else
                            e.Graphics.DrawLine(pn, CInt(PP1.X), CInt(PP1.Y), CInt(PP2.X), CInt(PP2.Y))
                        End If

                        ' The links of this branch are YH0-YH1 with ring line XH0-XH1, XH1-XH4
                        ' with YH1-YH4, YH4-XH3 with XH4-YH3, YH2-YH3 with XH3-XH2, and XH0-XH2
                        ' with YH2-YH0. Five ties plus ten edge lines make 15 lines, and only edge
                        ' 4-3 joins its points crosswise.
                        P1 = Men(Mini).YH(0)
                        P2 = Men(Mini).YH(1)
                        '座標変換
                        funCal_cvt(P1.X, P1.Y, x9, y9, Cos_theta, Sin_theta, z_scl, dx9, dy9, PP1.X, PP1.Y)
                        funCal_cvt(P2.X, P2.Y, x9, y9, Cos_theta, Sin_theta, z_scl, dx9, dy9, PP2.X, PP2.Y)
                        If flg = 0 Then
                            e.Graphics.DrawLine(pn, CInt(PP1.Y), CInt(PP1.X), CInt(PP2.Y), CInt(PP2.X))
                        Else
                            e.Graphics.DrawLine(pn, CInt(PP1.X), CInt(PP1.Y), CInt(PP2.X), CInt(PP2.Y))
                        End If

                        P1 = Men(Mini).XH(1)
                        P2 = Men(Mini).XH(4)
                        '座標変換
                        funCal_cvt(P1.X, P1.Y, x9, y9, Cos_theta, Sin_theta, z_scl, dx9, dy9, PP1.X, PP1.Y)
                        funCal_cvt(P2.X, P2.Y, x9, y9, Cos_theta, Sin_theta, z_scl, dx9, dy9, PP2.X, PP2.Y)
                        If flg = 0 Then
                            e.Graphics.DrawLine(pn, CInt(PP1.Y), CInt(PP1.X), CInt(PP2.Y), CInt(PP2.X))
                        Else
                            e.Graphics.DrawLine(pn, CInt(PP1.X), CInt(PP1.Y), CInt(PP2.X), CInt(PP2.Y))
                        End If

                        P1 = Men(Mini).YH(4)
                        P2 = Men(Mini).XH(3)
                        '座標変換
                        funCal_cvt(P1.X, P1.Y, x9, y9, Cos_theta, Sin_theta, z_scl, dx9, dy9, PP1.X, PP1.Y)
                        funCal_cvt(P2.X, P2.Y, x9, y9, Cos_theta, Sin_theta, z_scl, dx9, dy9, PP2.X, PP2.Y)
                        If flg = 0 Then
                            e.Graphics.DrawLine(pn, CInt(PP1.Y), CInt(PP1.X), CInt(PP2.Y), CInt(PP2.X))
                        Else
                            e.Graphics.DrawLine(pn, CInt(PP1.X), CInt(PP1.Y), CInt(PP2.X), CInt(PP2.Y))
                        End If

                        P1 = Men(Mini).YH(2)
                        P2 = Men(Mini).YH(3)
                        '座標変換
                        funCal_cvt(P1.X, P1.Y, x9, y9, Cos_theta, Sin_theta, z_scl, dx9, dy9, PP1.X, PP1.Y)
                        funCal_cvt(P2.X, P2.Y, x9, y9, Cos_theta, Sin_theta, z_scl, dx9, dy9, PP2.X, PP2.Y)
                        If flg = 0 Then
                            e.Graphics.DrawLine(pn, CInt(PP1.Y), CInt(PP1.X), CInt(PP2.Y), CInt(PP2.X))
                        Else
                            e.Graphics.DrawLine(pn, CInt(PP1.X), CInt(PP1.Y), CInt(PP2.X), CInt(PP2.Y))
                        End If

                        P1 = Men(Mini).XH(0)
                        P2 = Men(Mini).XH(2)
                        '座標変換
                        funCal_cvt(P1.X, P1.Y, x9, y9, Cos_theta, Sin_theta, z_scl, dx9, dy9, PP1.X, PP1.Y)
                        funCal_cvt(P2.X, P2.Y, x9, y9, Cos_theta, Sin_theta, z_scl, dx9, dy9, PP2.X, PP2.Y)
                        If flg = 0 Then
                            e.Graphics.DrawLine(pn, CInt(PP1.Y), CInt(PP1.X), CInt(PP2.Y), CInt(PP2.X))
                        Else
                            e.Graphics.DrawLine(pn, CInt(PP1.X), CInt(PP1.Y), CInt(PP2.X), CInt(PP2.Y))
                        End If

                    Else
                        ' Otherwise the ring runs YH0, XH0, XH1, YH1, XH4, YH4, YH3, XH3, XH2, YH2
                        ' and back to YH0. The links YH0-YH1, XH1-YH4, XH4-XH3, YH2-YH3 and
                        ' XH0-XH2 follow.
                        P1 = Men(Mini).YH(0)
                        P2 = Men(Mini).XH(0)
                        '座標変換
                        funCal_cvt(P1.X, P1.Y, x9, y9, Cos_theta, Sin_theta, z_scl, dx9, dy9, PP1.X, PP1.Y)
                        funCal_cvt(P2.X, P2.Y, x9, y9, Cos_theta, Sin_theta, z_scl, dx9, dy9, PP2.X, PP2.Y)
                        If flg = 0 Then
                            e.Graphics.DrawLine(pn, CInt(PP1.Y), CInt(PP1.X), CInt(PP2.Y), CInt(PP2.X))
                        Else
                            e.Graphics.DrawLine(pn, CInt(PP1.X), CInt(PP1.Y), CInt(PP2.X), CInt(PP2.Y))
                        End If

                        P1 = Men(Mini).XH(0)
                        P2 = Men(Mini).XH(1)
                        '座標変換
                        funCal_cvt(P1.X, P1.Y, x9, y9, Cos_theta, Sin_theta, z_scl, dx9, dy9, PP1.X, PP1.Y)
                        funCal_cvt(P2.X, P2.Y, x9, y9, Cos_theta, Sin_theta, z_scl, dx9, dy9, PP2.X, PP2.Y)
                        If flg = 0 Then
                            e.Graphics.DrawLine(pn, CInt(PP1.Y), CInt(PP1.X), CInt(PP2.Y), CInt(PP2.X))
                        Else
                            e.Graphics.DrawLine(pn, CInt(PP1.X), CInt(PP1.Y), CInt(PP2.X), CInt(PP2.Y))
                        End If

                        P1 = Men(Mini).XH(1)
                        P2 = Men(Mini).YH(1)
                        '座標変換
                        funCal_cvt(P1.X, P1.Y, x9, y9, Cos_theta, Sin_theta, z_scl, dx9, dy9, PP1.X, PP1.Y)
                        funCal_cvt(P2.X, P2.Y, x9, y9, Cos_theta, Sin_theta, z_scl, dx9, dy9, PP2.X, PP2.Y)
                        If flg = 0 Then
                            e.Graphics.DrawLine(pn, CInt(PP1.Y), CInt(PP1.X), CInt(PP2.Y), CInt(PP2.X))
                        Else
                            e.Graphics.DrawLine(pn, CInt(PP1.X), CInt(PP1.Y), CInt(PP2.X), CInt(PP2.Y))
                        End If

                        P1 = Men(Mini).YH(1)
                        P2 = Men(Mini).XH(4)
                        '座標変換
                        funCal_cvt(P1.X, P1.Y, x9, y9, Cos_theta, Sin_theta, z_scl, dx9, dy9, PP1.X, PP1.Y)
                        funCal_cvt(P2.X, P2.Y, x9, y9, Cos_theta, Sin_theta, z_scl, dx9, dy9, PP2.X, PP2.Y)
                        If flg = 0 Then
                            e.Graphics.DrawLine(pn, CInt(PP1.Y), CInt(PP1.X), CInt(PP2.Y), CInt(PP2.X))
                        Else
                            e.Graphics.DrawLine(pn, CInt(PP1.X), CInt(PP1.Y), CInt(PP2.X), CInt(PP2.Y))
                        End If

                        P1 = Men(Mini).XH(4)
                        P2 = Men(Mini).YH(4)
                        '座標変換
                        funCal_cvt(P1.X, P1.Y, x9, y9, Cos_theta, Sin_theta, z_scl, dx9, dy9, PP1.X, PP1.Y)
                        funCal_cvt(P2.X, P2.Y, x9, y9, Cos_theta, Sin_theta, z_scl, dx9, dy9, PP2.X, PP2.Y)
                        If flg = 0 Then
                            e.Graphics.DrawLine(pn, CInt(PP1.Y), CInt(PP1.X), CInt(PP2.Y), CInt(PP2.X))
                        Else
                            e.Graphics.DrawLine(pn, CInt(PP1.X), CInt(PP1.Y), CInt(PP2.X), CInt(PP2.Y))
                        End If

                        P1 = Men(Mini).YH(4)
                        P2 = Men(Mini).YH(3)
                        '座標変換
                        funCal_cvt(P1.X, P1.Y, x9, y9, Cos_theta, Sin_theta, z_scl, dx9, dy9, PP1.X, PP1.Y)
                        funCal_cvt(P2.X, P2.Y, x9, y9, Cos_theta, Sin_theta, z_scl, dx9, dy9, PP2.X, PP2.Y)
                        If flg = 0 Then
                            e.Graphics.DrawLine(pn, CInt(PP1.Y), CInt(PP1.X), CInt(PP2.Y), CInt(PP2.X))
                        Else
                            e.Graphics.DrawLine(pn, CInt(PP1.X), CInt(PP1.Y), CInt(PP2.X), CInt(PP2.Y))
                        End If

                        P1 = Men(Mini).YH(3)
                        P2 = Men(Mini).XH(3)
                        '座標変換
                        funCal_cvt(P1.X, P1.Y, x9, y9, Cos_theta, Sin_theta, z_scl, dx9, dy9, PP1.X, PP1.Y)
                        funCal_cvt(P2.X, P2.Y, x9, y9, Cos_theta, Sin_theta, z_scl, dx9, dy9, PP2.X, PP2.Y)
                        If flg = 0 Then
                            e.Graphics.DrawLine(pn, CInt(PP1.Y), CInt(PP1.X), CInt(PP2.Y), CInt(PP2.X))
                        Else
                            e.Graphics.DrawLine(pn, CInt(PP1.X), CInt(PP1.Y), CInt(PP2.X), CInt(PP2.Y))
                        End If

                        P1 = Men(Mini).XH(3)
                        P2 = Men(Mini).XH(2)
                        '座標変換
                        funCal_cvt(P1.X, P1.Y, x9, y9, Cos_theta, Sin_theta, z_scl, dx9, dy9, PP1.X, PP1.Y)
                        funCal_cvt(P2.X, P2.Y, x9, y9, Cos_theta, Sin_theta, z_scl, dx9, dy9, PP2.X, PP2.Y)
                        If flg = 0 Then
                            e.Graphics.DrawLine(pn, CInt(PP1.Y), CInt(PP1.X), CInt(PP2.Y), CInt(PP2.X))
                        Else
                            e.Graphics.DrawLine(pn, CInt(PP1.X), CInt(PP1.Y), CInt(PP2.X), CInt(PP2.Y))
                        End If

                        P1 = Men(Mini).XH(2)
                        P2 = Men(Mini).YH(2)
                        '座標変換
                        funCal_cvt(P1.X, P1.Y, x9, y9, Cos_theta, Sin_theta, z_scl, dx9, dy9, PP1.X, PP1.Y)
                        funCal_cvt(P2.X, P2.Y, x9, y9, Cos_theta, Sin_theta, z_scl, dx9, dy9, PP2.X, PP2.Y)
                        If flg = 0 Then
                            e.Graphics.DrawLine(pn, CInt(PP1.Y), CInt(PP1.X), CInt(PP2.Y), CInt(PP2.X))
                        Else
                            e.Graphics.DrawLine(pn, CInt(PP1.X), CInt(PP1.Y), CInt(PP2.X), CInt(PP2.Y))
                        End If

                        P1 = Men(Mini).YH(2)
                        P2 = Men(Mini).YH(0)
                        '座標変換
                        funCal_cvt(P1.X, P1.Y, x9, y9, Cos_theta, Sin_theta, z_scl, dx9, dy9, PP1.X, PP1.Y)
                        funCal_cvt(P2.X, P2.Y, x9, y9, Cos_theta, Sin_theta, z_scl, dx9, dy9, PP2.X, PP2.Y)
                        If flg = 0 Then
                            e.Graphics.DrawLine(pn, CInt(PP1.Y), CInt(PP1.X), CInt(PP2.Y), CInt(PP2.X))
                        Else
                            e.Graphics.DrawLine(pn, CInt(PP1.X), CInt(PP1.Y), CInt(PP2.X), CInt(PP2.Y))
                        End If

                        ' The links here are YH0-YH1 with XH0-XH1, XH1-YH4 with YH1-XH4, XH4-XH3
                        ' with YH4-YH3, YH2-YH3 with XH3-XH2, and XH0-XH2 with YH2-YH0. In this
                        ' branch edge 1-4 is the crosswise one and edge 4-3 joins like to like,
                        ' the reverse of the vertical branch.
                        P1 = Men(Mini).YH(0)
                        P2 = Men(Mini).YH(1)
                        '座標変換
                        funCal_cvt(P1.X, P1.Y, x9, y9, Cos_theta, Sin_theta, z_scl, dx9, dy9, PP1.X, PP1.Y)
                        funCal_cvt(P2.X, P2.Y, x9, y9, Cos_theta, Sin_theta, z_scl, dx9, dy9, PP2.X, PP2.Y)
                        If flg = 0 Then
                            e.Graphics.DrawLine(pn, CInt(PP1.Y), CInt(PP1.X), CInt(PP2.Y), CInt(PP2.X))
                        Else
                            e.Graphics.DrawLine(pn, CInt(PP1.X), CInt(PP1.Y), CInt(PP2.X), CInt(PP2.Y))
                        End If

                        P1 = Men(Mini).XH(1)
                        P2 = Men(Mini).YH(4)
                        '座標変換
                        funCal_cvt(P1.X, P1.Y, x9, y9, Cos_theta, Sin_theta, z_scl, dx9, dy9, PP1.X, PP1.Y)
                        funCal_cvt(P2.X, P2.Y, x9, y9, Cos_theta, Sin_theta, z_scl, dx9, dy9, PP2.X, PP2.Y)
                        If flg = 0 Then
                            e.Graphics.DrawLine(pn, CInt(PP1.Y), CInt(PP1.X), CInt(PP2.Y), CInt(PP2.X))
                        Else
                            e.Graphics.DrawLine(pn, CInt(PP1.X), CInt(PP1.Y), CInt(PP2.X), CInt(PP2.Y))
                        End If

                        P1 = Men(Mini).XH(4)
                        P2 = Men(Mini).XH(3)
                        '座標変換
                        funCal_cvt(P1.X, P1.Y, x9, y9, Cos_theta, Sin_theta, z_scl, dx9, dy9, PP1.X, PP1.Y)
                        funCal_cvt(P2.X, P2.Y, x9, y9, Cos_theta, Sin_theta, z_scl, dx9, dy9, PP2.X, PP2.Y)
                        If flg = 0 Then
                            e.Graphics.DrawLine(pn, CInt(PP1.Y), CInt(PP1.X), CInt(PP2.Y), CInt(PP2.X))
                        Else
                            e.Graphics.DrawLine(pn, CInt(PP1.X), CInt(PP1.Y), CInt(PP2.X), CInt(PP2.Y))
                        End If

                        P1 = Men(Mini).YH(2)
                        P2 = Men(Mini).YH(3)
                        '座標変換
                        funCal_cvt(P1.X, P1.Y, x9, y9, Cos_theta, Sin_theta, z_scl, dx9, dy9, PP1.X, PP1.Y)
                        funCal_cvt(P2.X, P2.Y, x9, y9, Cos_theta, Sin_theta, z_scl, dx9, dy9, PP2.X, PP2.Y)
                        If flg = 0 Then
                            e.Graphics.DrawLine(pn, CInt(PP1.Y), CInt(PP1.X), CInt(PP2.Y), CInt(PP2.X))
                        Else
                            e.Graphics.DrawLine(pn, CInt(PP1.X), CInt(PP1.Y), CInt(PP2.X), CInt(PP2.Y))
                        End If

                        P1 = Men(Mini).XH(0)
                        P2 = Men(Mini).XH(2)
                        '座標変換
                        funCal_cvt(P1.X, P1.Y, x9, y9, Cos_theta, Sin_theta, z_scl, dx9, dy9, PP1.X, PP1.Y)
                        funCal_cvt(P2.X, P2.Y, x9, y9, Cos_theta, Sin_theta, z_scl, dx9, dy9, PP2.X, PP2.Y)
                        If flg = 0 Then
                            e.Graphics.DrawLine(pn, CInt(PP1.Y), CInt(PP1.X), CInt(PP2.Y), CInt(PP2.X))
                        Else
                            e.Graphics.DrawLine(pn, CInt(PP1.X), CInt(PP1.Y), CInt(PP2.X), CInt(PP2.Y))
                        End If

                    End If
                End If
            End If
        Next Mini


        If GetKtype() = 2 Then                        ' 6/21追加
            P1.X = KihonP2.X
            P1.Y = KihonP4.Y - Keisya.HMae
            P2.X = KihonP1.X
            P2.Y = KihonP4.Y - Keisya.HMae

            funCal_cvt(P1.X, P1.Y, x9, y9, Cos_theta, Sin_theta, z_scl, dx9, dy9, PP1.X, PP1.Y)
            funCal_cvt(P2.X, P2.Y, x9, y9, Cos_theta, Sin_theta, z_scl, dx9, dy9, PP2.X, PP2.Y)

            If flg = 0 Then
                e.Graphics.DrawLine(pn, CInt(PP1.Y), CInt(PP1.X), CInt(PP2.Y), CInt(PP2.X))
            Else
                e.Graphics.DrawLine(pn, CInt(PP1.X), CInt(PP1.Y), CInt(PP2.X), CInt(PP2.Y))
            End If

            P1.X = KihonP2.X
            P1.Y = KihonP4.Y - Keisya.HMae - Keisya.HAtu
            P2.X = KihonP1.X
            P2.Y = KihonP4.Y - Keisya.HMae - Keisya.HAtu

            funCal_cvt(P1.X, P1.Y, x9, y9, Cos_theta, Sin_theta, z_scl, dx9, dy9, PP1.X, PP1.Y)
            funCal_cvt(P2.X, P2.Y, x9, y9, Cos_theta, Sin_theta, z_scl, dx9, dy9, PP2.X, PP2.Y)

            If flg = 0 Then
                e.Graphics.DrawLine(pn, CInt(PP1.Y), CInt(PP1.X), CInt(PP2.Y), CInt(PP2.X))
            Else
                e.Graphics.DrawLine(pn, CInt(PP1.X), CInt(PP1.Y), CInt(PP2.X), CInt(PP2.Y))
            End If
        End If                                                    ' 6/21追加終

        ' Val returns 0 for empty or non-numeric text and reads only a leading number, so "12abc"
        ' gives 12. A blank txtMae makes HH1 zero, and every slit box below collapses to a line on
        ' KihonP3.Y.
        HH1 = Val(txtMae.Text)
        ' funMarume is applied to the parsed depth with 0.001 and 0, the same arguments that every
        ' dimension value in this handler is passed through.
        HH1 = funMarume(HH1, 0.001, 0)

        BB1 = Val(txtSokuHyou.Text)
        BB1 = funMarume(BB1, 0.001, 0)

        ' Slit openings of each group. Each is a box from BSoutai to BSoutai + B along X and from
        ' KihonP3.Y - HH1 to KihonP3.Y in Y, crossed by both diagonals. In this loop PP1 and PP2
        ' hold the model points and P1 and P2 the converted screen ones, the reverse of the
        ' outline code above.
        For YouSlit_Bangou = 0 To (GetRNum1() - 1)

            ' A group whose SlitPar N is 0 draws nothing. BSoutai and B must hold at least N
            ' entries.
            For BiIti = 0 To SlitPar(YouSlit_Bangou).N - 1
                ' Example: BSoutai = 0.5, B = 0.2, HH1 = 0.3 and KihonP3.Y = 1.0 give a box from X
                ' 0.5 to 0.7 and from Y 0.7 to 1.0 in model units, before conversion.
                PP1.X = SlitPar(YouSlit_Bangou).BSoutai(BiIti)
                PP1.Y = KihonP3.Y - HH1
                ' The right edge is BSoutai plus B. A B of 0 therefore makes the box collapse to a
                ' line, with both diagonals lying on it.
                PP2.X = SlitPar(YouSlit_Bangou).BSoutai(BiIti) + SlitPar(YouSlit_Bangou).B(BiIti)
                PP2.Y = KihonP3.Y

                funCal_cvt(PP1.X, PP1.Y, x9, y9, Cos_theta, Sin_theta, z_scl, dx9, dy9, P1.X, P1.Y)
                funCal_cvt(PP2.X, PP2.Y, x9, y9, Cos_theta, Sin_theta, z_scl, dx9, dy9, P2.X, P2.Y)

                If flg = 0 Then
                    ' DrawRectangle takes an upper-left corner and a non-negative size. Abs keeps
                    ' the size positive when the rotation reverses an axis. The origin corner,
                    ' though, is fixed per orientation: P2 for flg = 0, and P2.X with P1.Y for flg
                    ' = 1. A change of theta or of funCal_cvt means rechecking these corners, or
                    ' the box no longer matches its diagonals.
                    Call e.Graphics.DrawRectangle(pn, CInt(P2.Y), CInt(P2.X), CInt(Math.Abs(P2.Y - P1.Y)), CInt(Math.Abs(P2.X - P1.X)))
                Else
                    ' The size is rounded from the unrounded difference, so it can differ by one
                    ' pixel from the gap between the rounded corners. Ends at 10.4 and 20.6 round
                    ' to 10 and 21, yet CInt(10.2) gives a size of 10.
                    Call e.Graphics.DrawRectangle(pn, CInt(P2.X), CInt(P1.Y), CInt(Math.Abs(P2.X - P1.X)), CInt(Math.Abs(P2.Y - P1.Y)))
                End If

                If flg = 0 Then
                    ' The two diagonals, P1-P2 and the opposite pair, mark the opening as a
                    ' crossed box. They follow the same axis swap as the outline.
                    Call e.Graphics.DrawLine(pn, CInt(P1.Y), CInt(P1.X), CInt(P2.Y), CInt(P2.X))  '6/28
                    ' The second diagonal joins the two corners that the first one leaves out,
                    ' taking X from one point and Y from the other, so together the lines cross
                    ' the box.
                    Call e.Graphics.DrawLine(pn, CInt(P2.Y), CInt(P1.X), CInt(P1.Y), CInt(P2.X))  '6/28
                Else
                    ' For flg = 1 the diagonals are P1-P2 and (P2.X, P1.Y)-(P1.X, P2.Y), the same
                    ' corner pairs as above without the axis swap.
                    Call e.Graphics.DrawLine(pn, CInt(P1.X), CInt(P1.Y), CInt(P2.X), CInt(P2.Y))  '6/28
                    Call e.Graphics.DrawLine(pn, CInt(P2.X), CInt(P1.Y), CInt(P1.X), CInt(P2.Y))  '6/28
                End If
            Next BiIti
        Next YouSlit_Bangou

        Dim aa As Double
        Dim aawork As Double
        ' Openings between neighbouring slit groups exist only with two or more groups. One set is
        ' drawn per gap, so ikakaku stops at GetRNum1() - 2.
        If GetRNum1() >= 2 Then
            ' A blank txtKakuY gives aa = 0, so the boxes between groups have zero width and only
            ' their diagonals remain as single lines.
            aawork = Val(txtKakuY.Text)
            ' Val reads only '.' as the decimal point, so '0,05' yields 0 and '0.05' yields 0.05
            ' whatever the regional settings. The value then goes through funMarume with the same
            ' arguments as HH1.
            aa = funMarume(aawork, 0.001, 0)

            ' With three groups, ikakaku takes the values 0 and 1, one pass for each neighbouring
            ' pair.
            For ikakaku = 0 To GetRNum1() - 2
                ' P1.X is fixed once per gap from GetKaku(ikakaku, 0, 2) and keeps that value for
                ' every SlitPar_K opening of the gap. Only the Y ends change inside the loop.
                P1.X = GetKaku(ikakaku, 0, 2)
                P1.Y = KihonP3.Y - HH1
                ' Each SlitPar_K opening spans, in Y, KihonP3.Y minus BSoutai minus B to KihonP3.Y
                ' minus BSoutai. In X it spans GetKaku(ikakaku, 0, 2) to that value plus aa. Here
                ' P1 and P2 are model points and PP1 and PP2 screen ones, the reverse of the slit
                ' loop above.
                For BiIti = 0 To SlitPar_K.N - 1
                    P1.X = P1.X
                    ' Example: KihonP3.Y = 1.0, BSoutai = 0.1 and B = 0.2 give Y from 0.7 to 0.9.
                    ' With GetKaku(ikakaku, 0, 2) = 2.0 and aa = 0.05 the box runs from X 2.0 to
                    ' 2.05. Every gap reuses the same SlitPar_K offsets, so only X differs between
                    ' gaps.
                    P1.Y = KihonP3.Y - SlitPar_K.BSoutai(BiIti) - SlitPar_K.B(BiIti)
                    P2.X = P1.X + aa
                    P2.Y = KihonP3.Y - SlitPar_K.BSoutai(BiIti)

                    funCal_cvt(P1.X, P1.Y, x9, y9, Cos_theta, Sin_theta, z_scl, dx9, dy9, PP1.X, PP1.Y)
                    funCal_cvt(P2.X, P2.Y, x9, y9, Cos_theta, Sin_theta, z_scl, dx9, dy9, PP2.X, PP2.Y)

                    If flg = 0 Then
                        ' The box origin follows the same per-orientation corner rule as the slit
                        ' boxes, with PP1 and PP2 in place of P1 and P2.
                        Call e.Graphics.DrawRectangle(pn, CInt(PP2.Y), CInt(PP2.X), CInt(Math.Abs(PP2.Y - PP1.Y)), CInt(Math.Abs(PP2.X - PP1.X)))
                    Else
                        Call e.Graphics.DrawRectangle(pn, CInt(PP2.X), CInt(PP1.Y), CInt(Math.Abs(PP2.X - PP1.X)), CInt(Math.Abs(PP2.Y - PP1.Y)))
                    End If

                    If flg = 0 Then
                        Call e.Graphics.DrawLine(pn, CInt(PP1.Y), CInt(PP1.X), CInt(PP2.Y), CInt(PP2.X))  '6/28
                        Call e.Graphics.DrawLine(pn, CInt(PP2.Y), CInt(PP1.X), CInt(PP1.Y), CInt(PP2.X))  '6/28
                    Else
                        Call e.Graphics.DrawLine(pn, CInt(PP1.X), CInt(PP1.Y), CInt(PP2.X), CInt(PP2.Y))  '6/28
                        Call e.Graphics.DrawLine(pn, CInt(PP2.X), CInt(PP1.Y), CInt(PP1.X), CInt(PP2.Y))  '6/28
                    End If

                Next BiIti
            Next ikakaku
        End If

        ' Horizontal dimension chain at KihonPF3.Y. Starting from KihonPF3, each opening adds a
        ' gap segment ending at its BSoutai and a segment for its width, and the last segment runs
        ' to KihonPF4. Example: KihonPF3.X = 0, KihonPF4.X = 3, and openings at 0.5 and 1.5, each
        ' 0.2 wide. The segments are 0.5, 0.2, 0.8, 0.2 and 1.3, which add up to 3 and are passed
        ' on as 500, 200, 800, 200 and 1300.
        KakuKaisu = 0
        ' The horizontal chain does not use KetaD. It starts at 0 here for the first vertical
        ' group.
        KetaD = 0
        BiIti = 1
        ' sBiIti is reset here, but the horizontal calls pass a literal 0 in its argument position
        ' rather than this variable.
        sBiIti = 0
        Dim Fu_SW As Integer
        ' Fu_SW stays 0 until the first opening has been dimensioned. It chooses whether the next
        ' segment, and the closing one, starts at KihonPF3 or at the previous opening's right end.
        Fu_SW = 0
        For YouSlit_Bangou = 0 To GetRNum1() - 1
            ' A group with N = 0 adds no segments and leaves Fu_SW and PF2 as they were. Groups
            ' are walked in index order, and openings within a group in Keta order.
            If SlitPar(YouSlit_Bangou).N > 0 Then

                ' Openings must be stored in increasing BSoutai order, across groups too. An
                ' opening that starts before the previous one ends gives a gap segment that runs
                ' backwards.
                For Keta = 0 To SlitPar(YouSlit_Bangou).N - 1
                    If (Fu_SW = 0) Then
                        ' The first gap segment starts at KihonPF3 itself. Later ones start at
                        ' PF2, the previous opening's right end.
                        P1 = KihonPF3
                    Else
                        P1 = PF2
                    End If

                    P2.X = SlitPar(YouSlit_Bangou).BSoutai(Keta)
                    ' Both ends of every gap and width segment lie at Y = KihonPF3.Y, and PF2
                    ' keeps that Y too. The whole chain up to the closing segment therefore stays
                    ' on one line.
                    P2.Y = KihonPF3.Y

                    funCal_cvt(P1.X, P1.Y, x9, y9, Cos_theta, Sin_theta, z_scl, dx9, dy9, PP1.X, PP1.Y)
                    funCal_cvt(P2.X, P2.Y, x9, y9, Cos_theta, Sin_theta, z_scl, dx9, dy9, PP2.X, PP2.Y)

                    ' The length is taken from the model points P1 and P2, not from the converted
                    ' PP1 and PP2, which only place the line on screen. The result is multiplied
                    ' by 1000 for the millimetre figure, so a measured 0.25 is passed on as 250.
                    BSP = funMarume(GetSunpoValue(P1.X, P1.Y, P2.X, P2.Y), 0.001, 0)
                    BSP = BSP * 1000
                    ' KakuKaisu stays 0 for the whole horizontal chain, so every segment of it
                    ' passes the same value in this argument position.
                    Call DrawSunpo(PP1.X, PP1.Y, PP2.X, PP2.Y, "", BSP, 0, KakuKaisu, e, flg, BiIti, 0, 2, 0, 0, 0, 0, 0)

                    ' The width segment starts exactly where the gap segment ended, at BSoutai.
                    ' Consecutive segments thus share endpoints, and no stretch of the line is
                    ' dimensioned twice.
                    P1.X = SlitPar(YouSlit_Bangou).BSoutai(Keta)
                    P1.Y = KihonPF3.Y
                    P2.X = SlitPar(YouSlit_Bangou).BSoutai(Keta) + SlitPar(YouSlit_Bangou).B(Keta)
                    P2.Y = KihonPF3.Y

                    funCal_cvt(P1.X, P1.Y, x9, y9, Cos_theta, Sin_theta, z_scl, dx9, dy9, PP1.X, PP1.Y)
                    funCal_cvt(P2.X, P2.Y, x9, y9, Cos_theta, Sin_theta, z_scl, dx9, dy9, PP2.X, PP2.Y)

                    BSP = funMarume(GetSunpoValue(P1.X, P1.Y, P2.X, P2.Y), 0.001, 0)
                    BSP = BSP * 1000
                    ' The seventh DrawSunpo argument is 1 only for opening widths; gap segments
                    ' and the closing segment pass 0.
                    Call DrawSunpo(PP1.X, PP1.Y, PP2.X, PP2.Y, "", BSP, 1, KakuKaisu, e, flg, BiIti, 0, 2, 0, 0, 0, 0, 0)

                    ' PF2 keeps the opening's right end in model coordinates, because it is
                    ' converted again as the start of the next segment. Storing the screen point
                    ' here would convert it twice.
                    PF2 = P2
                    ' Fu_SW only ever goes from 0 to 1. Once it is set, every later segment,
                    ' including the closing one, starts at PF2.
                    Fu_SW = 1
                Next Keta
            End If
        Next YouSlit_Bangou

        ' With no openings in any group, the closing segment covers KihonPF3 to KihonPF4 in one
        ' piece.
        If Fu_SW = 0 Then
            ' This branch also runs when GetRNum1() is 0, or when groups exist but every one has N
            ' = 0.
            P1 = KihonPF3
            P2 = KihonPF4
        Else
            P1 = PF2
            ' Only the closing segment uses both coordinates of KihonPF4. Every earlier point had
            ' its Y taken from KihonPF3.
            P2 = KihonPF4
        End If
        funCal_cvt(P1.X, P1.Y, x9, y9, Cos_theta, Sin_theta, z_scl, dx9, dy9, PP1.X, PP1.Y)
        funCal_cvt(P2.X, P2.Y, x9, y9, Cos_theta, Sin_theta, z_scl, dx9, dy9, PP2.X, PP2.Y)

        BSP = funMarume(GetSunpoValue(P1.X, P1.Y, P2.X, P2.Y), 0.001, 0)
        BSP = BSP * 1000
        ' The closing segment passes 0 as the seventh argument, like the gap segments, and the
        ' same BiIti = 1 and KakuKaisu as the rest of the chain.
        Call DrawSunpo(PP1.X, PP1.Y, PP2.X, PP2.Y, "", BSP, 0, KakuKaisu, e, flg, BiIti, 0, 2, 0, 0, 0, 0, 0)
        ' The vertical dimensions pass BiIti = 0 and sBiIti = flg. The horizontal chain above
        ' passed BiIti = 1 and sBiIti = 0.
        BiIti = 0
        sBiIti = flg

        ' Vertical chain along X = KihonP1.X. It runs KihonP1 to GetKaku(0, 1, 0), then for each
        ' item its own span from GetKaku(i, 0, 0) to GetKaku(i, 1, 0) and the gap to GetKaku(i +
        ' 1, 1, 0) of the next item. It ends with the final item's GetKaku(..., 0, 0) to KihonP3.
        ' The segments join end to end from KihonP1 to KihonP3. The first and last segments index
        ' item 0 and item GetRNumA() - 1, so the chain expects at least one item.
        P1.X = KihonP1.X
        ' Example with two items: KihonP1.Y = 0, GetKaku(0, 1, 0) = 0.5, GetKaku(0, 0, 0) = 0.8,
        ' GetKaku(1, 1, 0) = 1.2, GetKaku(1, 0, 0) = 1.6 and KihonP3.Y = 2.0. These give Y spans
        ' of 0.5, 0.3, 0.4, 0.4 and 0.4, which add up to the 2.0 from KihonP1 to KihonP3.
        P1.Y = GetKaku(0, 1, 0)
        ' P2 takes all of KihonP1, so this first segment shares X = KihonP1.X with the later ones,
        ' which set P1.X and P2.X to it explicitly.
        P2 = KihonP1

        funCal_cvt(P1.X, P1.Y, x9, y9, Cos_theta, Sin_theta, z_scl, dx9, dy9, PP1.X, PP1.Y)
        funCal_cvt(P2.X, P2.Y, x9, y9, Cos_theta, Sin_theta, z_scl, dx9, dy9, PP2.X, PP2.Y)

        BSP = funMarume(GetSunpoValue(P1.X, P1.Y, P2.X, P2.Y), 0.001, 0)
        BSP = BSP * 1000
        ' The vertical calls pass KetaD where the horizontal chain passed KakuKaisu, and the
        ' variable sBiIti where it passed a literal 0.
        Call DrawSunpo(PP1.X, PP1.Y, PP2.X, PP2.Y, "", BSP, 0, KetaD, e, flg, BiIti, sBiIti, 2, 0, 0, 0, 0, 0)

        ' With GetRNumA() = 1 this loop runs once and draws only that item's own span, because the
        ' gap segment is skipped for the last item.
        For ikakaku = 0 To GetRNumA() - 1
            P1.X = KihonP1.X
            P1.Y = GetKaku(ikakaku, 0, 0)
            P2.X = KihonP1.X
            ' GetKaku(i, 0, 0) is taken as P1 and GetKaku(i, 1, 0) as P2. With the example values,
            ' P1 is the end farther from KihonP1 in every segment of this chain.
            P2.Y = GetKaku(ikakaku, 1, 0)


            funCal_cvt(P1.X, P1.Y, x9, y9, Cos_theta, Sin_theta, z_scl, dx9, dy9, PP1.X, PP1.Y)
            funCal_cvt(P2.X, P2.Y, x9, y9, Cos_theta, Sin_theta, z_scl, dx9, dy9, PP2.X, PP2.Y)

            BSP = funMarume(GetSunpoValue(P1.X, P1.Y, P2.X, P2.Y), 0.001, 0)
            BSP = BSP * 1000
            Call DrawSunpo(PP1.X, PP1.Y, PP2.X, PP2.Y, "", BSP, 0, KetaD, e, flg, BiIti, sBiIti, 2, 0, 0, 0, 0, 0)

            ' No gap segment follows the last item; the closing segment to KihonP3 takes its
            ' place.
            If ikakaku < GetRNumA() - 1 Then
                P1.X = KihonP1.X
                ' The gap runs from the next item's GetKaku(..., 1, 0) back to this item's
                ' GetKaku(..., 0, 0). In the example that is 1.2 to 0.8, a span of 0.4.
                P1.Y = GetKaku((ikakaku + 1), 1, 0)
                P2.X = KihonP1.X
                P2.Y = GetKaku(ikakaku, 0, 0)

                funCal_cvt(P1.X, P1.Y, x9, y9, Cos_theta, Sin_theta, z_scl, dx9, dy9, PP1.X, PP1.Y)
                funCal_cvt(P2.X, P2.Y, x9, y9, Cos_theta, Sin_theta, z_scl, dx9, dy9, PP2.X, PP2.Y)

                BSP = funMarume(GetSunpoValue(P1.X, P1.Y, P2.X, P2.Y), 0.001, 0)
                BSP = BSP * 1000
                Call DrawSunpo(PP1.X, PP1.Y, PP2.X, PP2.Y, "", BSP, 0, KetaD, e, flg, BiIti, sBiIti, 2, 0, 0, 0, 0, 0)
            End If
        Next ikakaku

        P1 = KihonP3
        ' This closing segment takes its X from KihonP3.X, while every earlier vertical segment
        ' used KihonP1.X.
        P2.X = KihonP3.X
        ' GetRNumA() - 1 picks the last item, the one the loop ended on, so the closing span
        ' starts where that item's own span ended. In the example it runs from 1.6 to 2.0.
        P2.Y = GetKaku(GetRNumA() - 1, 0, 0)

        funCal_cvt(P1.X, P1.Y, x9, y9, Cos_theta, Sin_theta, z_scl, dx9, dy9, PP1.X, PP1.Y)
        funCal_cvt(P2.X, P2.Y, x9, y9, Cos_theta, Sin_theta, z_scl, dx9, dy9, PP2.X, PP2.Y)

        BSP = funMarume(GetSunpoValue(P1.X, P1.Y, P2.X, P2.Y), 0.001, 0)
        BSP = BSP * 1000
        Call DrawSunpo(PP1.X, PP1.Y, PP2.X, PP2.Y, "", BSP, 0, KetaD, e, flg, BiIti, sBiIti, 2, 0, 0, 0, 0, 0)


        ' KetaD goes 0 for the item chain, 1 for the KihonP1-KihonP3 group and 2 for the final
        ' KihonPF3-KihonPF1 dimension. When both GetFuType values are below 0 the middle group is
        ' skipped, and the final dimension gets 1.
        KetaD = KetaD + 1
        ' The KihonP1-KihonP3 group is drawn only when at least one GetFuType is 0 or more.
        ' GetFuType(1) adds KihonP1-KihonPF1 and GetFuType(0) adds KihonPF3-KihonP3 beside the
        ' main span.
        If GetFuType(0) >= 0 Or GetFuType(1) >= 0 Then
            ' Example: GetFuType(0) = -1 and GetFuType(1) = 0 draw KihonP1-KihonPF1 and
            ' KihonP3-KihonP1, both with KetaD = 1, and skip KihonPF3-KihonP3. KetaD is then left
            ' at 2 for the final dimension.
            BiIti = 0

            sBiIti = flg

            If GetFuType(1) >= 0 Then
                P1 = KihonP1
                P2 = KihonPF1
                funCal_cvt(P1.X, P1.Y, x9, y9, Cos_theta, Sin_theta, z_scl, dx9, dy9, PP1.X, PP1.Y)
                funCal_cvt(P2.X, P2.Y, x9, y9, Cos_theta, Sin_theta, z_scl, dx9, dy9, PP2.X, PP2.Y)
                BSP = funMarume(GetSunpoValue(P1.X, P1.Y, P2.X, P2.Y), 0.001, 0)
                BSP = BSP * 1000
                Call DrawSunpo(PP1.X, PP1.Y, PP2.X, PP2.Y, "", BSP, 0, KetaD, e, flg, BiIti, sBiIti, 2, 0, 0, 0, 0, 0)
            End If

            ' Within this group the KihonP3-KihonP1 span is always drawn. Only the two side pieces
            ' depend on their own GetFuType value.
            P1 = KihonP3
            P2 = KihonP1
            funCal_cvt(P1.X, P1.Y, x9, y9, Cos_theta, Sin_theta, z_scl, dx9, dy9, PP1.X, PP1.Y)
            funCal_cvt(P2.X, P2.Y, x9, y9, Cos_theta, Sin_theta, z_scl, dx9, dy9, PP2.X, PP2.Y)
            BSP = funMarume(GetSunpoValue(P1.X, P1.Y, P2.X, P2.Y), 0.001, 0)
            BSP = BSP * 1000
            Call DrawSunpo(PP1.X, PP1.Y, PP2.X, PP2.Y, "", BSP, 0, KetaD, e, flg, BiIti, sBiIti, 2, 0, 0, 0, 0, 0)

            If GetFuType(0) >= 0 Then

                P1 = KihonPF3
                P2 = KihonP3
                funCal_cvt(P1.X, P1.Y, x9, y9, Cos_theta, Sin_theta, z_scl, dx9, dy9, PP1.X, PP1.Y)
                funCal_cvt(P2.X, P2.Y, x9, y9, Cos_theta, Sin_theta, z_scl, dx9, dy9, PP2.X, PP2.Y)
                BSP = funMarume(GetSunpoValue(P1.X, P1.Y, P2.X, P2.Y), 0.001, 0)
                BSP = BSP * 1000
                Call DrawSunpo(PP1.X, PP1.Y, PP2.X, PP2.Y, "", BSP, 0, KetaD, e, flg, BiIti, sBiIti, 2, 0, 0, 0, 0, 0)
            End If
            KetaD = KetaD + 1

        End If

        ' The final dimension covers KihonPF3 to KihonPF1. It is drawn after every inner group so
        ' that it receives the highest KetaD value.
        BiIti = 0
        sBiIti = flg
        P1 = KihonPF3
        P2 = KihonPF1

        funCal_cvt(P1.X, P1.Y, x9, y9, Cos_theta, Sin_theta, z_scl, dx9, dy9, PP1.X, PP1.Y)
        funCal_cvt(P2.X, P2.Y, x9, y9, Cos_theta, Sin_theta, z_scl, dx9, dy9, PP2.X, PP2.Y)
        BSP = funMarume(GetSunpoValue(P1.X, P1.Y, P2.X, P2.Y), 0.001, 0)
        BSP = BSP * 1000
        Call DrawSunpo(PP1.X, PP1.Y, PP2.X, PP2.Y, "", BSP, 0, KetaD, e, flg, BiIti, sBiIti, 2, 0, 0, 0, 0, 0)

        ' Releases the pen created at the top of the handler; this is the only place it is
        ' disposed.
        pn.Dispose()

    End Sub


End Class
