' Paints PictureBox17: after an early exit check it draws an optional yellow selection rectangle,
' white outlines for the Men entries, inner lines for entries of Type 1, chains of dimensions
' through BRINERIACal.DrawSunpo, and aqua arrows with rotated labels. Every model point passes
' through funCal_cvt with one centre, one cosine/sine pair and z_scl, all fixed at the start.
' GetIkeihoukou() decides at each draw whether screen X and Y are swapped. One white Pen serves
' all lines, so code that sets it to dotted must set it back to solid. Four counters are raised
' after each dimension group and passed to DrawSunpo, so the order of the groups decides their
' values.
Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Runs on every repaint of PictureBox17 and rebuilds the whole picture from form state: Men
    ''' and MenN, the Kihon points, Keisya, Atu and the min/max ranges. It keeps no state of its own
    ''' between calls. Drawing goes straight onto e.Graphics, so after any of these fields change,
    ''' the picture box has to be invalidated or refreshed before the change shows.
    ''' </summary>
    Private Sub PictureBox17_Paint(sender As Object, e As System.Windows.Forms.PaintEventArgs) Handles PictureBox17.Paint
        ' When BRINERIACal.SunpoCheck(0) returns -1, the paint ends before anything is drawn,
        ' including the selection rectangle.
        If BRINERIACal.SunpoCheck(0) = -1 Then Exit Sub

        '選択矩形
        If Raver_DispSW = True Then
            ' The four segments join the corners (Mouse_xa, Mouse_ya) and (Mouse_xb, Mouse_yb)
            ' into a closed rectangle in raw picture-box coordinates. They do not go through
            ' funCal_cvt, so the rectangle stays where the mouse put it whatever the centre or
            ' z_scl. It is drawn before the outlines, so white lines drawn later cover it where
            ' they cross. Pens.Yellow is a shared system pen and must not be disposed.
            e.Graphics.DrawLine(Pens.Yellow, Mouse_xa, Mouse_ya, Mouse_xa, Mouse_yb)
            e.Graphics.DrawLine(Pens.Yellow, Mouse_xa, Mouse_yb, Mouse_xb, Mouse_yb)
            e.Graphics.DrawLine(Pens.Yellow, Mouse_xb, Mouse_yb, Mouse_xb, Mouse_ya)
            e.Graphics.DrawLine(Pens.Yellow, Mouse_xb, Mouse_ya, Mouse_xa, Mouse_ya)
        End If


        ' This one pen draws every white line below, and its DashStyle is switched to Dot and back
        ' to Solid in several places. It is disposed only at the very end of the handler, so any
        ' Exit Sub added after this point would skip that Dispose.
        Dim pen As New Pen(Color.White)

        ' PX1/PY1 and PX2/PY2 are the two coordinate pairs handed to funCal_cvt with every model
        ' point. StrθDeg is the angle turned into the cosine and sine that every conversion
        ' shares.
        Dim PX1, PY1, PX2, PY2 As Double
        Dim StrθDeg As Double
        ' p3p1 and p3p2 hold model-space endpoints, pt1 and pt2 receive the converted picture-box
        ' endpoints, and xp1 receives the converted anchor for a text label. All of them are
        ' reused from block to block. Several blocks assign only X or only Y and rely on the other
        ' field keeping the value left by the statement before, so both fields must be checked
        ' when a block is moved.
        Dim p3p1, p3p2, pt1, pt2 As Hensu.PointF_
        Dim xp1 As Hensu.PointF_
        Dim xTheta As Double
        Dim ii As Integer

        '中心点
        If GetIkeihoukou() = 0 Then
            ' Each pair is the midpoint of a range; for example, x_min 0 and x_max 2000 give PX1 =
            ' 1000. The two branches differ only in which of the zx/zy ranges feeds PX2 and PY2,
            ' and in the angle: 180 when GetIkeihoukou() is 0 and 90 otherwise. The same
            ' GetIkeihoukou() result later decides the X/Y exchange at every draw call.
            PX1 = (x_min + x_max) / 2
            PY1 = (y_min + y_max) / 2
            PX2 = (zy_min + zy_max) / 2
            PY2 = (zx_min + zx_max) / 2
            StrθDeg = 180
        Else
            PX1 = (x_min + x_max) / 2
            PY1 = (y_min + y_max) / 2
            PX2 = (zx_min + zx_max) / 2
            PY2 = (zy_min + zy_max) / 2
            StrθDeg = 90
        End If

        Dim StrθFlg As Integer = 0 '文字の角度補正
        'StrθFlg = 1　寸法線、補助線を白黒反転
        'StrθFlg = 0　寸法線、補助線を白黒反転を行わない
        If StrθFlg = 1 Then
            PX1 = 0
            PY1 = 0
            PX2 = 0
            PY2 = 0
            StrθDeg = 0
        End If

        ' Math.Cos and Math.Sin take radians, so StrθDeg goes through BRINERIACal.Radians first. Both
        ' values are worked out once and reused by every funCal_cvt call in this handler. Example:
        ' 180 degrees gives cos -1 and sin about 1.2E-16, and 90 gives cos about 6.1E-17 and sin
        ' 1, so neither small term is exactly zero.
        Dim StrθCos As Double = Math.Cos(BRINERIACal.Radians(StrθDeg))
        Dim StrθSin As Double = Math.Sin(BRINERIACal.Radians(StrθDeg))


        '部材の外線
        For ii = 0 To MenN - 1
            ' Outline pass. Entries whose Type is 1 or 4 fall into the empty Then branch and draw
            ' nothing here; every other entry is drawn as a closed polygon of its P points. Only N
            ' of 3, 4 or 5 is handled, and any other N draws nothing. Every segment follows the
            ' same pattern: convert both ends with funCal_cvt, then draw with or without the X/Y
            ' swap.
            If Men(ii).Type = 1 Or Men(ii).Type = 4 Then
            Else
                ' Three points close as P0-P1, P1-P2 and P2-P0, so a three-point entry needs P(0)
                ' to P(2) filled in.
                If Men(ii).N = 3 Then
                    p3p1 = Men(ii).P(0)
                    p3p2 = Men(ii).P(1)
                    ' funCal_cvt receives the model point, the centre pair PX1/PY1, the cosine and
                    ' sine, z_scl and the pair PX2/PY2, and writes its result into its last two
                    ' arguments. pt1 and pt2 are overwritten for every segment, so nothing carries
                    ' over from the segment before.
                    funCal_cvt(p3p1.X, p3p1.Y, PX1, PY1, StrθCos, StrθSin, z_scl, PX2, PY2, pt1.X, pt1.Y)
                    funCal_cvt(p3p2.X, p3p2.Y, PX1, PY1, StrθCos, StrθSin, z_scl, PX2, PY2, pt2.X, pt2.Y)
                    If GetIkeihoukou() = 0 Then
                        ' When GetIkeihoukou() is 0, the converted Y is used as the screen X and
                        ' the converted X as the screen Y. For example, pt1 (30, 120) is drawn at
                        ' screen point (120, 30). Every DrawLine, DrawYa and DrawString in this
                        ' handler follows the same rule, so a new drawing call must copy it or it
                        ' will not line up with the rest.
                        e.Graphics.DrawLine(pen, pt1.Y, pt1.X, pt2.Y, pt2.X)
                    Else
                        e.Graphics.DrawLine(pen, pt1.X, pt1.Y, pt2.X, pt2.Y)
                    End If

                    p3p1 = Men(ii).P(1)
                    p3p2 = Men(ii).P(2)
                    funCal_cvt(p3p1.X, p3p1.Y, PX1, PY1, StrθCos, StrθSin, z_scl, PX2, PY2, pt1.X, pt1.Y)
                    funCal_cvt(p3p2.X, p3p2.Y, PX1, PY1, StrθCos, StrθSin, z_scl, PX2, PY2, pt2.X, pt2.Y)
                    If GetIkeihoukou() = 0 Then
                        e.Graphics.DrawLine(pen, pt1.Y, pt1.X, pt2.Y, pt2.X)
                    Else
                        e.Graphics.DrawLine(pen, pt1.X, pt1.Y, pt2.X, pt2.Y)
                    End If

                    p3p1 = Men(ii).P(2)
                    p3p2 = Men(ii).P(0)
                    funCal_cvt(p3p1.X, p3p1.Y, PX1, PY1, StrθCos, StrθSin, z_scl, PX2, PY2, pt1.X, pt1.Y)
                    funCal_cvt(p3p2.X, p3p2.Y, PX1, PY1, StrθCos, StrθSin, z_scl, PX2, PY2, pt2.X, pt2.Y)
                    If GetIkeihoukou() = 0 Then
                        e.Graphics.DrawLine(pen, pt1.Y, pt1.X, pt2.Y, pt2.X)
                    Else
                        e.Graphics.DrawLine(pen, pt1.X, pt1.Y, pt2.X, pt2.Y)
                    End If

                ElseIf Men(ii).N = 4 Then
                    ' Four points are not joined in index order. The edges are P0-P1, P1-P3, P3-P2
                    ' and P2-P0, so the outline is walked 0, 1, 3, 2. Points stored for a
                    ' four-point entry have to follow that order, or the drawn outline crosses
                    ' itself.
                    p3p1 = Men(ii).P(0)
                    p3p2 = Men(ii).P(1)
                    funCal_cvt(p3p1.X, p3p1.Y, PX1, PY1, StrθCos, StrθSin, z_scl, PX2, PY2, pt1.X, pt1.Y)
                    funCal_cvt(p3p2.X, p3p2.Y, PX1, PY1, StrθCos, StrθSin, z_scl, PX2, PY2, pt2.X, pt2.Y)
                    If GetIkeihoukou() = 0 Then
                        e.Graphics.DrawLine(pen, pt1.Y, pt1.X, pt2.Y, pt2.X)
                    Else
                        e.Graphics.DrawLine(pen, pt1.X, pt1.Y, pt2.X, pt2.Y)
                    End If

                    p3p1 = Men(ii).P(1)
                    p3p2 = Men(ii).P(3)
                    funCal_cvt(p3p1.X, p3p1.Y, PX1, PY1, StrθCos, StrθSin, z_scl, PX2, PY2, pt1.X, pt1.Y)
                    funCal_cvt(p3p2.X, p3p2.Y, PX1, PY1, StrθCos, StrθSin, z_scl, PX2, PY2, pt2.X, pt2.Y)
                    If GetIkeihoukou() = 0 Then
                        e.Graphics.DrawLine(pen, pt1.Y, pt1.X, pt2.Y, pt2.X)
                    Else
                        e.Graphics.DrawLine(pen, pt1.X, pt1.Y, pt2.X, pt2.Y)
                    End If

                    p3p1 = Men(ii).P(3)
                    p3p2 = Men(ii).P(2)
                    funCal_cvt(p3p1.X, p3p1.Y, PX1, PY1, StrθCos, StrθSin, z_scl, PX2, PY2, pt1.X, pt1.Y)
                    funCal_cvt(p3p2.X, p3p2.Y, PX1, PY1, StrθCos, StrθSin, z_scl, PX2, PY2, pt2.X, pt2.Y)
                    If GetIkeihoukou() = 0 Then
                        e.Graphics.DrawLine(pen, pt1.Y, pt1.X, pt2.Y, pt2.X)
                    Else
                        e.Graphics.DrawLine(pen, pt1.X, pt1.Y, pt2.X, pt2.Y)
                    End If

                    p3p1 = Men(ii).P(2)
                    p3p2 = Men(ii).P(0)
                    funCal_cvt(p3p1.X, p3p1.Y, PX1, PY1, StrθCos, StrθSin, z_scl, PX2, PY2, pt1.X, pt1.Y)
                    funCal_cvt(p3p2.X, p3p2.Y, PX1, PY1, StrθCos, StrθSin, z_scl, PX2, PY2, pt2.X, pt2.Y)
                    If GetIkeihoukou() = 0 Then
                        e.Graphics.DrawLine(pen, pt1.Y, pt1.X, pt2.Y, pt2.X)
                    Else
                        e.Graphics.DrawLine(pen, pt1.X, pt1.Y, pt2.X, pt2.Y)
                    End If

                ElseIf Men(ii).N = 5 Then
                    ' Five points are walked 0, 1, 4, 3, 2 and back to 0, so P(4) sits between
                    ' P(1) and P(3) on the outline rather than last.
                    p3p1 = Men(ii).P(0)
                    p3p2 = Men(ii).P(1)
                    funCal_cvt(p3p1.X, p3p1.Y, PX1, PY1, StrθCos, StrθSin, z_scl, PX2, PY2, pt1.X, pt1.Y)
                    funCal_cvt(p3p2.X, p3p2.Y, PX1, PY1, StrθCos, StrθSin, z_scl, PX2, PY2, pt2.X, pt2.Y)
                    If GetIkeihoukou() = 0 Then
                        e.Graphics.DrawLine(pen, pt1.Y, pt1.X, pt2.Y, pt2.X)
                    Else
                        e.Graphics.DrawLine(pen, pt1.X, pt1.Y, pt2.X, pt2.Y)
                    End If

                    p3p1 = Men(ii).P(1)
                    p3p2 = Men(ii).P(4)
                    funCal_cvt(p3p1.X, p3p1.Y, PX1, PY1, StrθCos, StrθSin, z_scl, PX2, PY2, pt1.X, pt1.Y)
                    funCal_cvt(p3p2.X, p3p2.Y, PX1, PY1, StrθCos, StrθSin, z_scl, PX2, PY2, pt2.X, pt2.Y)
                    If GetIkeihoukou() = 0 Then
                        e.Graphics.DrawLine(pen, pt1.Y, pt1.X, pt2.Y, pt2.X)
                    Else
                        e.Graphics.DrawLine(pen, pt1.X, pt1.Y, pt2.X, pt2.Y)
                    End If

                    p3p1 = Men(ii).P(4)
                    p3p2 = Men(ii).P(3)
                    funCal_cvt(p3p1.X, p3p1.Y, PX1, PY1, StrθCos, StrθSin, z_scl, PX2, PY2, pt1.X, pt1.Y)
                    funCal_cvt(p3p2.X, p3p2.Y, PX1, PY1, StrθCos, StrθSin, z_scl, PX2, PY2, pt2.X, pt2.Y)
                    If GetIkeihoukou() = 0 Then
                        e.Graphics.DrawLine(pen, pt1.Y, pt1.X, pt2.Y, pt2.X)
                    Else
                        e.Graphics.DrawLine(pen, pt1.X, pt1.Y, pt2.X, pt2.Y)
                    End If

                    p3p1 = Men(ii).P(3)
                    p3p2 = Men(ii).P(2)
                    funCal_cvt(p3p1.X, p3p1.Y, PX1, PY1, StrθCos, StrθSin, z_scl, PX2, PY2, pt1.X, pt1.Y)
                    funCal_cvt(p3p2.X, p3p2.Y, PX1, PY1, StrθCos, StrθSin, z_scl, PX2, PY2, pt2.X, pt2.Y)
                    If GetIkeihoukou() = 0 Then
                        e.Graphics.DrawLine(pen, pt1.Y, pt1.X, pt2.Y, pt2.X)
                    Else
                        e.Graphics.DrawLine(pen, pt1.X, pt1.Y, pt2.X, pt2.Y)
                    End If

                    p3p1 = Men(ii).P(2)
                    p3p2 = Men(ii).P(0)
                    funCal_cvt(p3p1.X, p3p1.Y, PX1, PY1, StrθCos, StrθSin, z_scl, PX2, PY2, pt1.X, pt1.Y)
                    funCal_cvt(p3p2.X, p3p2.Y, PX1, PY1, StrθCos, StrθSin, z_scl, PX2, PY2, pt2.X, pt2.Y)
                    If GetIkeihoukou() = 0 Then
                        e.Graphics.DrawLine(pen, pt1.Y, pt1.X, pt2.Y, pt2.X)
                    Else
                        e.Graphics.DrawLine(pen, pt1.X, pt1.Y, pt2.X, pt2.Y)
                    End If

                End If
            End If
        Next


        ' Second pass over the same array, this time only for entries of Type 1, drawing between
        ' their YH and XH points instead of P. The first pass skipped Type 1, so these entries get
        ' all of their lines from this pass. The branch taken depends on N, on a shape test per N
        ' and, for four points, on GetKtype().
        For ii = 0 To MenN - 1
            If Men(ii).Type = 1 Then
                If Men(ii).N = 3 Then
                    ' For three points the branch depends on whether P(0) and P(1) differ in X by
                    ' more than 0.0001 model units. A difference of 0.00005 counts as equal and
                    ' takes the Else branch marked L12 = 0. Both branches draw nine segments over
                    ' YH(0..2) and XH(0..2), but they pair the points differently.
                    If Math.Abs(Men(ii).P(0).X - Men(ii).P(1).X) > 0.0001 Then
                        ' The ring here runs YH0, XH0, XH1, YH1, XH2, YH2 and back to YH0. It is
                        ' followed by three joins: YH0-YH1, XH1-YH2 and XH0-XH2.
                        p3p1 = Men(ii).YH(0)
                        p3p2 = Men(ii).XH(0)
                        funCal_cvt(p3p1.X, p3p1.Y, PX1, PY1, StrθCos, StrθSin, z_scl, PX2, PY2, pt1.X, pt1.Y)
                        funCal_cvt(p3p2.X, p3p2.Y, PX1, PY1, StrθCos, StrθSin, z_scl, PX2, PY2, pt2.X, pt2.Y)
                        If GetIkeihoukou() = 0 Then
                            e.Graphics.DrawLine(pen, pt1.Y, pt1.X, pt2.Y, pt2.X)
                        Else
                            e.Graphics.DrawLine(pen, pt1.X, pt1.Y, pt2.X, pt2.Y)
                        End If

                        p3p1 = Men(ii).XH(0)
                        p3p2 = Men(ii).XH(1)
                        funCal_cvt(p3p1.X, p3p1.Y, PX1, PY1, StrθCos, StrθSin, z_scl, PX2, PY2, pt1.X, pt1.Y)
                        funCal_cvt(p3p2.X, p3p2.Y, PX1, PY1, StrθCos, StrθSin, z_scl, PX2, PY2, pt2.X, pt2.Y)
                        If GetIkeihoukou() = 0 Then
                            e.Graphics.DrawLine(pen, pt1.Y, pt1.X, pt2.Y, pt2.X)
                        Else
                            e.Graphics.DrawLine(pen, pt1.X, pt1.Y, pt2.X, pt2.Y)
                        End If

                        p3p1 = Men(ii).XH(1)
                        p3p2 = Men(ii).YH(1)
                        funCal_cvt(p3p1.X, p3p1.Y, PX1, PY1, StrθCos, StrθSin, z_scl, PX2, PY2, pt1.X, pt1.Y)
                        funCal_cvt(p3p2.X, p3p2.Y, PX1, PY1, StrθCos, StrθSin, z_scl, PX2, PY2, pt2.X, pt2.Y)
                        If GetIkeihoukou() = 0 Then
                            e.Graphics.DrawLine(pen, pt1.Y, pt1.X, pt2.Y, pt2.X)
                        Else
                            e.Graphics.DrawLine(pen, pt1.X, pt1.Y, pt2.X, pt2.Y)
                        End If

                        p3p1 = Men(ii).YH(1)
                        p3p2 = Men(ii).XH(2)
                        funCal_cvt(p3p1.X, p3p1.Y, PX1, PY1, StrθCos, StrθSin, z_scl, PX2, PY2, pt1.X, pt1.Y)
                        funCal_cvt(p3p2.X, p3p2.Y, PX1, PY1, StrθCos, StrθSin, z_scl, PX2, PY2, pt2.X, pt2.Y)
                        If GetIkeihoukou() = 0 Then
                            e.Graphics.DrawLine(pen, pt1.Y, pt1.X, pt2.Y, pt2.X)
                        Else
                            e.Graphics.DrawLine(pen, pt1.X, pt1.Y, pt2.X, pt2.Y)
                        End If

                        p3p1 = Men(ii).XH(2)
                        p3p2 = Men(ii).YH(2)
                        funCal_cvt(p3p1.X, p3p1.Y, PX1, PY1, StrθCos, StrθSin, z_scl, PX2, PY2, pt1.X, pt1.Y)
                        funCal_cvt(p3p2.X, p3p2.Y, PX1, PY1, StrθCos, StrθSin, z_scl, PX2, PY2, pt2.X, pt2.Y)
                        If GetIkeihoukou() = 0 Then
                            e.Graphics.DrawLine(pen, pt1.Y, pt1.X, pt2.Y, pt2.X)
                        Else
                            e.Graphics.DrawLine(pen, pt1.X, pt1.Y, pt2.X, pt2.Y)
                        End If

                        p3p1 = Men(ii).YH(2)
                        p3p2 = Men(ii).YH(0)
                        funCal_cvt(p3p1.X, p3p1.Y, PX1, PY1, StrθCos, StrθSin, z_scl, PX2, PY2, pt1.X, pt1.Y)
                        funCal_cvt(p3p2.X, p3p2.Y, PX1, PY1, StrθCos, StrθSin, z_scl, PX2, PY2, pt2.X, pt2.Y)
                        If GetIkeihoukou() = 0 Then
                            e.Graphics.DrawLine(pen, pt1.Y, pt1.X, pt2.Y, pt2.X)
                        Else
                            e.Graphics.DrawLine(pen, pt1.X, pt1.Y, pt2.X, pt2.Y)
                        End If

                        p3p1 = Men(ii).YH(0)
                        p3p2 = Men(ii).YH(1)
                        funCal_cvt(p3p1.X, p3p1.Y, PX1, PY1, StrθCos, StrθSin, z_scl, PX2, PY2, pt1.X, pt1.Y)
                        funCal_cvt(p3p2.X, p3p2.Y, PX1, PY1, StrθCos, StrθSin, z_scl, PX2, PY2, pt2.X, pt2.Y)
                        If GetIkeihoukou() = 0 Then
                            e.Graphics.DrawLine(pen, pt1.Y, pt1.X, pt2.Y, pt2.X)
                        Else
                            e.Graphics.DrawLine(pen, pt1.X, pt1.Y, pt2.X, pt2.Y)
                        End If

                        p3p1 = Men(ii).XH(1)
                        p3p2 = Men(ii).YH(2)
                        funCal_cvt(p3p1.X, p3p1.Y, PX1, PY1, StrθCos, StrθSin, z_scl, PX2, PY2, pt1.X, pt1.Y)
                        funCal_cvt(p3p2.X, p3p2.Y, PX1, PY1, StrθCos, StrθSin, z_scl, PX2, PY2, pt2.X, pt2.Y)
                        If GetIkeihoukou() = 0 Then
                            e.Graphics.DrawLine(pen, pt1.Y, pt1.X, pt2.Y, pt2.X)
                        Else
                            e.Graphics.DrawLine(pen, pt1.X, pt1.Y, pt2.X, pt2.Y)
                        End If

                        p3p1 = Men(ii).XH(0)
                        p3p2 = Men(ii).XH(2)
                        funCal_cvt(p3p1.X, p3p1.Y, PX1, PY1, StrθCos, StrθSin, z_scl, PX2, PY2, pt1.X, pt1.Y)
                        funCal_cvt(p3p2.X, p3p2.Y, PX1, PY1, StrθCos, StrθSin, z_scl, PX2, PY2, pt2.X, pt2.Y)
                        If GetIkeihoukou() = 0 Then
                            e.Graphics.DrawLine(pen, pt1.Y, pt1.X, pt2.Y, pt2.X)
                        Else
                            e.Graphics.DrawLine(pen, pt1.X, pt1.Y, pt2.X, pt2.Y)
                        End If

                    Else 'L12 = 0
                        ' In the equal-X case the ring runs YH0, XH0, YH2, XH2, XH1, YH1 and back
                        ' to YH0. It is followed by three joins: YH0-XH2, YH2-YH1 and XH0-XH1.
                        p3p1 = Men(ii).YH(0)
                        p3p2 = Men(ii).XH(0)
                        funCal_cvt(p3p1.X, p3p1.Y, PX1, PY1, StrθCos, StrθSin, z_scl, PX2, PY2, pt1.X, pt1.Y)
                        funCal_cvt(p3p2.X, p3p2.Y, PX1, PY1, StrθCos, StrθSin, z_scl, PX2, PY2, pt2.X, pt2.Y)
                        If GetIkeihoukou() = 0 Then
                            e.Graphics.DrawLine(pen, pt1.Y, pt1.X, pt2.Y, pt2.X)
                        Else
                            e.Graphics.DrawLine(pen, pt1.X, pt1.Y, pt2.X, pt2.Y)
                        End If

                        p3p1 = Men(ii).XH(0)
                        p3p2 = Men(ii).YH(2)
                        funCal_cvt(p3p1.X, p3p1.Y, PX1, PY1, StrθCos, StrθSin, z_scl, PX2, PY2, pt1.X, pt1.Y)
                        funCal_cvt(p3p2.X, p3p2.Y, PX1, PY1, StrθCos, StrθSin, z_scl, PX2, PY2, pt2.X, pt2.Y)
                        If GetIkeihoukou() = 0 Then
                            e.Graphics.DrawLine(pen, pt1.Y, pt1.X, pt2.Y, pt2.X)
                        Else
                            e.Graphics.DrawLine(pen, pt1.X, pt1.Y, pt2.X, pt2.Y)
                        End If

                        p3p1 = Men(ii).YH(2)
                        p3p2 = Men(ii).XH(2)
                        funCal_cvt(p3p1.X, p3p1.Y, PX1, PY1, StrθCos, StrθSin, z_scl, PX2, PY2, pt1.X, pt1.Y)
                        funCal_cvt(p3p2.X, p3p2.Y, PX1, PY1, StrθCos, StrθSin, z_scl, PX2, PY2, pt2.X, pt2.Y)
                        If GetIkeihoukou() = 0 Then
                            e.Graphics.DrawLine(pen, pt1.Y, pt1.X, pt2.Y, pt2.X)
                        Else
                            e.Graphics.DrawLine(pen, pt1.X, pt1.Y, pt2.X, pt2.Y)
                        End If

                        p3p1 = Men(ii).XH(2)
                        p3p2 = Men(ii).XH(1)
                        funCal_cvt(p3p1.X, p3p1.Y, PX1, PY1, StrθCos, StrθSin, z_scl, PX2, PY2, pt1.X, pt1.Y)
                        funCal_cvt(p3p2.X, p3p2.Y, PX1, PY1, StrθCos, StrθSin, z_scl, PX2, PY2, pt2.X, pt2.Y)
                        If GetIkeihoukou() = 0 Then
                            e.Graphics.DrawLine(pen, pt1.Y, pt1.X, pt2.Y, pt2.X)
                        Else
                            e.Graphics.DrawLine(pen, pt1.X, pt1.Y, pt2.X, pt2.Y)
                        End If

                        p3p1 = Men(ii).XH(1)
                        p3p2 = Men(ii).YH(1)
                        funCal_cvt(p3p1.X, p3p1.Y, PX1, PY1, StrθCos, StrθSin, z_scl, PX2, PY2, pt1.X, pt1.Y)
                        funCal_cvt(p3p2.X, p3p2.Y, PX1, PY1, StrθCos, StrθSin, z_scl, PX2, PY2, pt2.X, pt2.Y)
                        If GetIkeihoukou() = 0 Then
                            e.Graphics.DrawLine(pen, pt1.Y, pt1.X, pt2.Y, pt2.X)
                        Else
                            e.Graphics.DrawLine(pen, pt1.X, pt1.Y, pt2.X, pt2.Y)
                        End If

                        p3p1 = Men(ii).YH(1)
                        p3p2 = Men(ii).YH(0)
                        funCal_cvt(p3p1.X, p3p1.Y, PX1, PY1, StrθCos, StrθSin, z_scl, PX2, PY2, pt1.X, pt1.Y)
                        funCal_cvt(p3p2.X, p3p2.Y, PX1, PY1, StrθCos, StrθSin, z_scl, PX2, PY2, pt2.X, pt2.Y)
                        If GetIkeihoukou() = 0 Then
                            e.Graphics.DrawLine(pen, pt1.Y, pt1.X, pt2.Y, pt2.X)
                        Else
                            e.Graphics.DrawLine(pen, pt1.X, pt1.Y, pt2.X, pt2.Y)
                        End If

                        p3p1 = Men(ii).YH(0)
                        p3p2 = Men(ii).XH(2)
                        funCal_cvt(p3p1.X, p3p1.Y, PX1, PY1, StrθCos, StrθSin, z_scl, PX2, PY2, pt1.X, pt1.Y)
                        funCal_cvt(p3p2.X, p3p2.Y, PX1, PY1, StrθCos, StrθSin, z_scl, PX2, PY2, pt2.X, pt2.Y)
                        If GetIkeihoukou() = 0 Then
                            e.Graphics.DrawLine(pen, pt1.Y, pt1.X, pt2.Y, pt2.X)
                        Else
                            e.Graphics.DrawLine(pen, pt1.X, pt1.Y, pt2.X, pt2.Y)
                        End If

                        p3p1 = Men(ii).YH(2)
                        p3p2 = Men(ii).YH(1)
                        funCal_cvt(p3p1.X, p3p1.Y, PX1, PY1, StrθCos, StrθSin, z_scl, PX2, PY2, pt1.X, pt1.Y)
                        funCal_cvt(p3p2.X, p3p2.Y, PX1, PY1, StrθCos, StrθSin, z_scl, PX2, PY2, pt2.X, pt2.Y)
                        If GetIkeihoukou() = 0 Then
                            e.Graphics.DrawLine(pen, pt1.Y, pt1.X, pt2.Y, pt2.X)
                        Else
                            e.Graphics.DrawLine(pen, pt1.X, pt1.Y, pt2.X, pt2.Y)
                        End If

                        p3p1 = Men(ii).XH(0)
                        p3p2 = Men(ii).XH(1)
                        funCal_cvt(p3p1.X, p3p1.Y, PX1, PY1, StrθCos, StrθSin, z_scl, PX2, PY2, pt1.X, pt1.Y)
                        funCal_cvt(p3p2.X, p3p2.Y, PX1, PY1, StrθCos, StrθSin, z_scl, PX2, PY2, pt2.X, pt2.Y)
                        If GetIkeihoukou() = 0 Then
                            e.Graphics.DrawLine(pen, pt1.Y, pt1.X, pt2.Y, pt2.X)
                        Else
                            e.Graphics.DrawLine(pen, pt1.X, pt1.Y, pt2.X, pt2.Y)
                        End If

                    End If
                ElseIf Men(ii).N = 4 Then
                    ' With a GetKtype() other than 2, four points draw twelve plain segments. The
                    ' first eight form the ring YH0, XH0, XH1, YH1, YH3, XH3, XH2, YH2 and back to
                    ' YH0; the last four are the cross joins YH0-YH1, XH1-XH3, YH2-YH3 and
                    ' XH0-XH2. None of them change the pen's dash style.
                    If GetKtype() <> 2 Then
                        p3p1 = Men(ii).YH(0)
                        p3p2 = Men(ii).XH(0)
                        funCal_cvt(p3p1.X, p3p1.Y, PX1, PY1, StrθCos, StrθSin, z_scl, PX2, PY2, pt1.X, pt1.Y)
                        funCal_cvt(p3p2.X, p3p2.Y, PX1, PY1, StrθCos, StrθSin, z_scl, PX2, PY2, pt2.X, pt2.Y)
                        If GetIkeihoukou() = 0 Then
                            e.Graphics.DrawLine(pen, pt1.Y, pt1.X, pt2.Y, pt2.X)
                        Else
                            e.Graphics.DrawLine(pen, pt1.X, pt1.Y, pt2.X, pt2.Y)
                        End If

                        p3p1 = Men(ii).XH(0)
                        p3p2 = Men(ii).XH(1)
                        funCal_cvt(p3p1.X, p3p1.Y, PX1, PY1, StrθCos, StrθSin, z_scl, PX2, PY2, pt1.X, pt1.Y)
                        funCal_cvt(p3p2.X, p3p2.Y, PX1, PY1, StrθCos, StrθSin, z_scl, PX2, PY2, pt2.X, pt2.Y)
                        If GetIkeihoukou() = 0 Then
                            e.Graphics.DrawLine(pen, pt1.Y, pt1.X, pt2.Y, pt2.X)
                        Else
                            e.Graphics.DrawLine(pen, pt1.X, pt1.Y, pt2.X, pt2.Y)
                        End If

                        p3p1 = Men(ii).XH(1)
                        p3p2 = Men(ii).YH(1)
                        funCal_cvt(p3p1.X, p3p1.Y, PX1, PY1, StrθCos, StrθSin, z_scl, PX2, PY2, pt1.X, pt1.Y)
                        funCal_cvt(p3p2.X, p3p2.Y, PX1, PY1, StrθCos, StrθSin, z_scl, PX2, PY2, pt2.X, pt2.Y)
                        If GetIkeihoukou() = 0 Then
                            e.Graphics.DrawLine(pen, pt1.Y, pt1.X, pt2.Y, pt2.X)
                        Else
                            e.Graphics.DrawLine(pen, pt1.X, pt1.Y, pt2.X, pt2.Y)
                        End If

                        p3p1 = Men(ii).YH(1)
                        p3p2 = Men(ii).YH(3)
                        funCal_cvt(p3p1.X, p3p1.Y, PX1, PY1, StrθCos, StrθSin, z_scl, PX2, PY2, pt1.X, pt1.Y)
                        funCal_cvt(p3p2.X, p3p2.Y, PX1, PY1, StrθCos, StrθSin, z_scl, PX2, PY2, pt2.X, pt2.Y)
                        If GetIkeihoukou() = 0 Then
                            e.Graphics.DrawLine(pen, pt1.Y, pt1.X, pt2.Y, pt2.X)
                        Else
                            e.Graphics.DrawLine(pen, pt1.X, pt1.Y, pt2.X, pt2.Y)
                        End If

                        p3p1 = Men(ii).YH(3)
                        p3p2 = Men(ii).XH(3)
                        funCal_cvt(p3p1.X, p3p1.Y, PX1, PY1, StrθCos, StrθSin, z_scl, PX2, PY2, pt1.X, pt1.Y)
                        funCal_cvt(p3p2.X, p3p2.Y, PX1, PY1, StrθCos, StrθSin, z_scl, PX2, PY2, pt2.X, pt2.Y)
                        If GetIkeihoukou() = 0 Then
                            e.Graphics.DrawLine(pen, pt1.Y, pt1.X, pt2.Y, pt2.X)
                        Else
                            e.Graphics.DrawLine(pen, pt1.X, pt1.Y, pt2.X, pt2.Y)
                        End If

                        p3p1 = Men(ii).XH(3)
                        p3p2 = Men(ii).XH(2)
                        funCal_cvt(p3p1.X, p3p1.Y, PX1, PY1, StrθCos, StrθSin, z_scl, PX2, PY2, pt1.X, pt1.Y)
                        funCal_cvt(p3p2.X, p3p2.Y, PX1, PY1, StrθCos, StrθSin, z_scl, PX2, PY2, pt2.X, pt2.Y)
                        If GetIkeihoukou() = 0 Then
                            e.Graphics.DrawLine(pen, pt1.Y, pt1.X, pt2.Y, pt2.X)
                        Else
                            e.Graphics.DrawLine(pen, pt1.X, pt1.Y, pt2.X, pt2.Y)
                        End If

                        p3p1 = Men(ii).XH(2)
                        p3p2 = Men(ii).YH(2)
                        funCal_cvt(p3p1.X, p3p1.Y, PX1, PY1, StrθCos, StrθSin, z_scl, PX2, PY2, pt1.X, pt1.Y)
                        funCal_cvt(p3p2.X, p3p2.Y, PX1, PY1, StrθCos, StrθSin, z_scl, PX2, PY2, pt2.X, pt2.Y)
                        If GetIkeihoukou() = 0 Then
                            e.Graphics.DrawLine(pen, pt1.Y, pt1.X, pt2.Y, pt2.X)
                        Else
                            e.Graphics.DrawLine(pen, pt1.X, pt1.Y, pt2.X, pt2.Y)
                        End If

                        p3p1 = Men(ii).YH(2)
                        p3p2 = Men(ii).YH(0)
                        funCal_cvt(p3p1.X, p3p1.Y, PX1, PY1, StrθCos, StrθSin, z_scl, PX2, PY2, pt1.X, pt1.Y)
                        funCal_cvt(p3p2.X, p3p2.Y, PX1, PY1, StrθCos, StrθSin, z_scl, PX2, PY2, pt2.X, pt2.Y)
                        If GetIkeihoukou() = 0 Then
                            e.Graphics.DrawLine(pen, pt1.Y, pt1.X, pt2.Y, pt2.X)
                        Else
                            e.Graphics.DrawLine(pen, pt1.X, pt1.Y, pt2.X, pt2.Y)
                        End If

                        p3p1 = Men(ii).YH(0)
                        p3p2 = Men(ii).YH(1)
                        funCal_cvt(p3p1.X, p3p1.Y, PX1, PY1, StrθCos, StrθSin, z_scl, PX2, PY2, pt1.X, pt1.Y)
                        funCal_cvt(p3p2.X, p3p2.Y, PX1, PY1, StrθCos, StrθSin, z_scl, PX2, PY2, pt2.X, pt2.Y)
                        If GetIkeihoukou() = 0 Then
                            e.Graphics.DrawLine(pen, pt1.Y, pt1.X, pt2.Y, pt2.X)
                        Else
                            e.Graphics.DrawLine(pen, pt1.X, pt1.Y, pt2.X, pt2.Y)
                        End If

                        p3p1 = Men(ii).XH(1)
                        p3p2 = Men(ii).XH(3)
                        funCal_cvt(p3p1.X, p3p1.Y, PX1, PY1, StrθCos, StrθSin, z_scl, PX2, PY2, pt1.X, pt1.Y)
                        funCal_cvt(p3p2.X, p3p2.Y, PX1, PY1, StrθCos, StrθSin, z_scl, PX2, PY2, pt2.X, pt2.Y)
                        If GetIkeihoukou() = 0 Then
                            e.Graphics.DrawLine(pen, pt1.Y, pt1.X, pt2.Y, pt2.X)
                        Else
                            e.Graphics.DrawLine(pen, pt1.X, pt1.Y, pt2.X, pt2.Y)
                        End If

                        p3p1 = Men(ii).YH(2)
                        p3p2 = Men(ii).YH(3)
                        funCal_cvt(p3p1.X, p3p1.Y, PX1, PY1, StrθCos, StrθSin, z_scl, PX2, PY2, pt1.X, pt1.Y)
                        funCal_cvt(p3p2.X, p3p2.Y, PX1, PY1, StrθCos, StrθSin, z_scl, PX2, PY2, pt2.X, pt2.Y)
                        If GetIkeihoukou() = 0 Then
                            e.Graphics.DrawLine(pen, pt1.Y, pt1.X, pt2.Y, pt2.X)
                        Else
                            e.Graphics.DrawLine(pen, pt1.X, pt1.Y, pt2.X, pt2.Y)
                        End If

                        p3p1 = Men(ii).XH(0)
                        p3p2 = Men(ii).XH(2)
                        funCal_cvt(p3p1.X, p3p1.Y, PX1, PY1, StrθCos, StrθSin, z_scl, PX2, PY2, pt1.X, pt1.Y)
                        funCal_cvt(p3p2.X, p3p2.Y, PX1, PY1, StrθCos, StrθSin, z_scl, PX2, PY2, pt2.X, pt2.Y)
                        If GetIkeihoukou() = 0 Then
                            e.Graphics.DrawLine(pen, pt1.Y, pt1.X, pt2.Y, pt2.X)
                        Else
                            e.Graphics.DrawLine(pen, pt1.X, pt1.Y, pt2.X, pt2.Y)
                        End If

                    Else 'Ktype = 2
                        ' When GetKtype() is 2, the same twelve segments are drawn in the same
                        ' order, but several of them may be split or dotted against a level built
                        ' as KihonP4.Y - Keisya.HMae - Keisya.HAtu. Worked case: KihonP4.Y 100,
                        ' HMae 10 and HAtu 5 give a level of 85. With P(3).Y = 90 the test 85 < 90
                        ' holds and the split path runs; with P(3).Y = 80 the plain segments are
                        ' drawn.
                        p3p1 = Men(ii).YH(0)
                        p3p2 = Men(ii).XH(0)
                        funCal_cvt(p3p1.X, p3p1.Y, PX1, PY1, StrθCos, StrθSin, z_scl, PX2, PY2, pt1.X, pt1.Y)
                        funCal_cvt(p3p2.X, p3p2.Y, PX1, PY1, StrθCos, StrθSin, z_scl, PX2, PY2, pt2.X, pt2.Y)
                        If GetIkeihoukou() = 0 Then
                            e.Graphics.DrawLine(pen, pt1.Y, pt1.X, pt2.Y, pt2.X)
                        Else
                            e.Graphics.DrawLine(pen, pt1.X, pt1.Y, pt2.X, pt2.Y)
                        End If

                        p3p1 = Men(ii).XH(0)
                        p3p2 = Men(ii).XH(1)
                        funCal_cvt(p3p1.X, p3p1.Y, PX1, PY1, StrθCos, StrθSin, z_scl, PX2, PY2, pt1.X, pt1.Y)
                        funCal_cvt(p3p2.X, p3p2.Y, PX1, PY1, StrθCos, StrθSin, z_scl, PX2, PY2, pt2.X, pt2.Y)
                        If GetIkeihoukou() = 0 Then
                            e.Graphics.DrawLine(pen, pt1.Y, pt1.X, pt2.Y, pt2.X)
                        Else
                            e.Graphics.DrawLine(pen, pt1.X, pt1.Y, pt2.X, pt2.Y)
                        End If

                        p3p1 = Men(ii).XH(1)
                        p3p2 = Men(ii).YH(1)
                        funCal_cvt(p3p1.X, p3p1.Y, PX1, PY1, StrθCos, StrθSin, z_scl, PX2, PY2, pt1.X, pt1.Y)
                        funCal_cvt(p3p2.X, p3p2.Y, PX1, PY1, StrθCos, StrθSin, z_scl, PX2, PY2, pt2.X, pt2.Y)
                        If GetIkeihoukou() = 0 Then
                            e.Graphics.DrawLine(pen, pt1.Y, pt1.X, pt2.Y, pt2.X)
                        Else
                            e.Graphics.DrawLine(pen, pt1.X, pt1.Y, pt2.X, pt2.Y)
                        End If

                        ' Inside this Type 1 branch the first half of the test is already true, so
                        ' the height comparison alone decides. When it holds, the YH1-YH3 edge is
                        ' drawn in two pieces: a solid piece from YH1 to (YH1.X, level), and a
                        ' dotted piece from that point on to YH3.
                        If Men(ii).Type = 1 And KihonP4.Y - Keisya.HMae - Keisya.HAtu < Men(ii).P(3).Y Then
                            p3p1 = Men(ii).YH(1)
                            p3p2.X = Men(ii).YH(1).X
                            p3p2.Y = KihonP4.Y - Keisya.HMae - Keisya.HAtu
                            funCal_cvt(p3p1.X, p3p1.Y, PX1, PY1, StrθCos, StrθSin, z_scl, PX2, PY2, pt1.X, pt1.Y)
                            funCal_cvt(p3p2.X, p3p2.Y, PX1, PY1, StrθCos, StrθSin, z_scl, PX2, PY2, pt2.X, pt2.Y)
                            If GetIkeihoukou() = 0 Then
                                e.Graphics.DrawLine(pen, pt1.Y, pt1.X, pt2.Y, pt2.X)
                            Else
                                e.Graphics.DrawLine(pen, pt1.X, pt1.Y, pt2.X, pt2.Y)
                            End If
                            ' Dot is set just before the second piece and set back to Solid right
                            ' after it, because the same pen draws every later segment.
                            pen.DashStyle = Drawing.Drawing2D.DashStyle.Dot
                            p3p1.X = Men(ii).YH(1).X
                            p3p1.Y = KihonP4.Y - Keisya.HMae - Keisya.HAtu
                            p3p2 = Men(ii).YH(3)
                            funCal_cvt(p3p1.X, p3p1.Y, PX1, PY1, StrθCos, StrθSin, z_scl, PX2, PY2, pt1.X, pt1.Y)
                            funCal_cvt(p3p2.X, p3p2.Y, PX1, PY1, StrθCos, StrθSin, z_scl, PX2, PY2, pt2.X, pt2.Y)
                            If GetIkeihoukou() = 0 Then
                                e.Graphics.DrawLine(pen, pt1.Y, pt1.X, pt2.Y, pt2.X)
                            Else
                                e.Graphics.DrawLine(pen, pt1.X, pt1.Y, pt2.X, pt2.Y)
                            End If
                            pen.DashStyle = Drawing.Drawing2D.DashStyle.Solid
                        Else
                            p3p1 = Men(ii).YH(1)
                            p3p2 = Men(ii).YH(3)
                            funCal_cvt(p3p1.X, p3p1.Y, PX1, PY1, StrθCos, StrθSin, z_scl, PX2, PY2, pt1.X, pt1.Y)
                            funCal_cvt(p3p2.X, p3p2.Y, PX1, PY1, StrθCos, StrθSin, z_scl, PX2, PY2, pt2.X, pt2.Y)
                            If GetIkeihoukou() = 0 Then
                                e.Graphics.DrawLine(pen, pt1.Y, pt1.X, pt2.Y, pt2.X)
                            Else
                                e.Graphics.DrawLine(pen, pt1.X, pt1.Y, pt2.X, pt2.Y)
                            End If
                        End If

                        ' The same level test decides whether the next three edges, YH3-XH3,
                        ' XH3-XH2 and XH2-YH2, are drawn dotted as a group. The reset to Solid
                        ' after the third edge runs in both cases, so it does nothing when the
                        ' test failed.
                        If Men(ii).Type = 1 And KihonP4.Y - Keisya.HMae - Keisya.HAtu < Men(ii).P(3).Y Then
                            pen.DashStyle = Drawing.Drawing2D.DashStyle.Dot
                        End If
                        p3p1 = Men(ii).YH(3)
                        p3p2 = Men(ii).XH(3)
                        funCal_cvt(p3p1.X, p3p1.Y, PX1, PY1, StrθCos, StrθSin, z_scl, PX2, PY2, pt1.X, pt1.Y)
                        funCal_cvt(p3p2.X, p3p2.Y, PX1, PY1, StrθCos, StrθSin, z_scl, PX2, PY2, pt2.X, pt2.Y)
                        If GetIkeihoukou() = 0 Then
                            e.Graphics.DrawLine(pen, pt1.Y, pt1.X, pt2.Y, pt2.X)
                        Else
                            e.Graphics.DrawLine(pen, pt1.X, pt1.Y, pt2.X, pt2.Y)
                        End If

                        p3p1 = Men(ii).XH(3)
                        p3p2 = Men(ii).XH(2)
                        funCal_cvt(p3p1.X, p3p1.Y, PX1, PY1, StrθCos, StrθSin, z_scl, PX2, PY2, pt1.X, pt1.Y)
                        funCal_cvt(p3p2.X, p3p2.Y, PX1, PY1, StrθCos, StrθSin, z_scl, PX2, PY2, pt2.X, pt2.Y)
                        If GetIkeihoukou() = 0 Then
                            e.Graphics.DrawLine(pen, pt1.Y, pt1.X, pt2.Y, pt2.X)
                        Else
                            e.Graphics.DrawLine(pen, pt1.X, pt1.Y, pt2.X, pt2.Y)
                        End If

                        p3p1 = Men(ii).XH(2)
                        p3p2 = Men(ii).YH(2)
                        funCal_cvt(p3p1.X, p3p1.Y, PX1, PY1, StrθCos, StrθSin, z_scl, PX2, PY2, pt1.X, pt1.Y)
                        funCal_cvt(p3p2.X, p3p2.Y, PX1, PY1, StrθCos, StrθSin, z_scl, PX2, PY2, pt2.X, pt2.Y)
                        If GetIkeihoukou() = 0 Then
                            e.Graphics.DrawLine(pen, pt1.Y, pt1.X, pt2.Y, pt2.X)
                        Else
                            e.Graphics.DrawLine(pen, pt1.X, pt1.Y, pt2.X, pt2.Y)
                        End If
                        pen.DashStyle = Drawing.Drawing2D.DashStyle.Solid

                        ' This split of the YH2-YH0 edge compares KihonP3.Y minus the same two
                        ' offsets with P(2).Y, where the other splits use KihonP4.Y and P(3).Y.
                        ' The cut point keeps YH0's X. The solid piece starts at YH0 and the
                        ' dotted piece ends at YH2; the unsplit path draws the edge from YH2 to
                        ' YH0 instead.
                        If Men(ii).Type = 1 And KihonP3.Y - Keisya.HMae - Keisya.HAtu < Men(ii).P(2).Y Then
                            p3p1 = Men(ii).YH(0)
                            p3p2.X = Men(ii).YH(0).X
                            p3p2.Y = KihonP3.Y - Keisya.HMae - Keisya.HAtu
                            funCal_cvt(p3p1.X, p3p1.Y, PX1, PY1, StrθCos, StrθSin, z_scl, PX2, PY2, pt1.X, pt1.Y)
                            funCal_cvt(p3p2.X, p3p2.Y, PX1, PY1, StrθCos, StrθSin, z_scl, PX2, PY2, pt2.X, pt2.Y)
                            If GetIkeihoukou() = 0 Then
                                e.Graphics.DrawLine(pen, pt1.Y, pt1.X, pt2.Y, pt2.X)
                            Else
                                e.Graphics.DrawLine(pen, pt1.X, pt1.Y, pt2.X, pt2.Y)
                            End If
                            pen.DashStyle = Drawing.Drawing2D.DashStyle.Dot
                            p3p1.X = Men(ii).YH(0).X
                            p3p1.Y = KihonP3.Y - Keisya.HMae - Keisya.HAtu
                            p3p2 = Men(ii).YH(2)
                            funCal_cvt(p3p1.X, p3p1.Y, PX1, PY1, StrθCos, StrθSin, z_scl, PX2, PY2, pt1.X, pt1.Y)
                            funCal_cvt(p3p2.X, p3p2.Y, PX1, PY1, StrθCos, StrθSin, z_scl, PX2, PY2, pt2.X, pt2.Y)
                            If GetIkeihoukou() = 0 Then
                                e.Graphics.DrawLine(pen, pt1.Y, pt1.X, pt2.Y, pt2.X)
                            Else
                                e.Graphics.DrawLine(pen, pt1.X, pt1.Y, pt2.X, pt2.Y)
                            End If
                            pen.DashStyle = Drawing.Drawing2D.DashStyle.Solid
                        Else
                            p3p1 = Men(ii).YH(2)
                            p3p2 = Men(ii).YH(0)
                            funCal_cvt(p3p1.X, p3p1.Y, PX1, PY1, StrθCos, StrθSin, z_scl, PX2, PY2, pt1.X, pt1.Y)
                            funCal_cvt(p3p2.X, p3p2.Y, PX1, PY1, StrθCos, StrθSin, z_scl, PX2, PY2, pt2.X, pt2.Y)
                            If GetIkeihoukou() = 0 Then
                                e.Graphics.DrawLine(pen, pt1.Y, pt1.X, pt2.Y, pt2.X)
                            Else
                                e.Graphics.DrawLine(pen, pt1.X, pt1.Y, pt2.X, pt2.Y)
                            End If
                        End If

                        ' YH0-YH1 is drawn solid in every case; both paths of the block before
                        ' leave the pen set to Solid.
                        p3p1 = Men(ii).YH(0)
                        p3p2 = Men(ii).YH(1)
                        funCal_cvt(p3p1.X, p3p1.Y, PX1, PY1, StrθCos, StrθSin, z_scl, PX2, PY2, pt1.X, pt1.Y)
                        funCal_cvt(p3p2.X, p3p2.Y, PX1, PY1, StrθCos, StrθSin, z_scl, PX2, PY2, pt2.X, pt2.Y)
                        If GetIkeihoukou() = 0 Then
                            e.Graphics.DrawLine(pen, pt1.Y, pt1.X, pt2.Y, pt2.X)
                        Else
                            e.Graphics.DrawLine(pen, pt1.X, pt1.Y, pt2.X, pt2.Y)
                        End If

                        ' The same KihonP4.Y test as for YH1-YH3, here cutting the XH1-XH3 edge at
                        ' (XH1.X, level): solid from XH1 to the cut, dotted from the cut on to
                        ' XH3.
                        If Men(ii).Type = 1 And KihonP4.Y - Keisya.HMae - Keisya.HAtu < Men(ii).P(3).Y Then
                            p3p1 = Men(ii).XH(1)
                            p3p2.X = Men(ii).XH(1).X
                            p3p2.Y = KihonP4.Y - Keisya.HMae - Keisya.HAtu
                            funCal_cvt(p3p1.X, p3p1.Y, PX1, PY1, StrθCos, StrθSin, z_scl, PX2, PY2, pt1.X, pt1.Y)
                            funCal_cvt(p3p2.X, p3p2.Y, PX1, PY1, StrθCos, StrθSin, z_scl, PX2, PY2, pt2.X, pt2.Y)
                            If GetIkeihoukou() = 0 Then
                                e.Graphics.DrawLine(pen, pt1.Y, pt1.X, pt2.Y, pt2.X)
                            Else
                                e.Graphics.DrawLine(pen, pt1.X, pt1.Y, pt2.X, pt2.Y)
                            End If
                            pen.DashStyle = Drawing.Drawing2D.DashStyle.Dot
                            p3p1.X = Men(ii).XH(1).X
                            p3p1.Y = KihonP4.Y - Keisya.HMae - Keisya.HAtu
                            p3p2 = Men(ii).XH(3)
                            funCal_cvt(p3p1.X, p3p1.Y, PX1, PY1, StrθCos, StrθSin, z_scl, PX2, PY2, pt1.X, pt1.Y)
                            funCal_cvt(p3p2.X, p3p2.Y, PX1, PY1, StrθCos, StrθSin, z_scl, PX2, PY2, pt2.X, pt2.Y)
                            If GetIkeihoukou() = 0 Then
                                e.Graphics.DrawLine(pen, pt1.Y, pt1.X, pt2.Y, pt2.X)
                            Else
                                e.Graphics.DrawLine(pen, pt1.X, pt1.Y, pt2.X, pt2.Y)
                            End If
                            pen.DashStyle = Drawing.Drawing2D.DashStyle.Solid
                        Else
                            p3p1 = Men(ii).XH(1)
                            p3p2 = Men(ii).XH(3)
                            funCal_cvt(p3p1.X, p3p1.Y, PX1, PY1, StrθCos, StrθSin, z_scl, PX2, PY2, pt1.X, pt1.Y)
                            funCal_cvt(p3p2.X, p3p2.Y, PX1, PY1, StrθCos, StrθSin, z_scl, PX2, PY2, pt2.X, pt2.Y)
                            If GetIkeihoukou() = 0 Then
                                e.Graphics.DrawLine(pen, pt1.Y, pt1.X, pt2.Y, pt2.X)
                            Else
                                e.Graphics.DrawLine(pen, pt1.X, pt1.Y, pt2.X, pt2.Y)
                            End If
                        End If

                        ' Both ends of YH2-YH3 are converted before the dash style is chosen. The
                        ' order makes no difference, because DashStyle only affects DrawLine, and
                        ' the reset to Solid after the draw runs whether or not Dot was set.
                        p3p1 = Men(ii).YH(2)
                        p3p2 = Men(ii).YH(3)
                        funCal_cvt(p3p1.X, p3p1.Y, PX1, PY1, StrθCos, StrθSin, z_scl, PX2, PY2, pt1.X, pt1.Y)
                        funCal_cvt(p3p2.X, p3p2.Y, PX1, PY1, StrθCos, StrθSin, z_scl, PX2, PY2, pt2.X, pt2.Y)

                        If Men(ii).Type = 1 And KihonP4.Y - Keisya.HMae - Keisya.HAtu < Men(ii).P(3).Y Then
                            pen.DashStyle = Drawing.Drawing2D.DashStyle.Dot
                        End If

                        If GetIkeihoukou() = 0 Then
                            e.Graphics.DrawLine(pen, pt1.Y, pt1.X, pt2.Y, pt2.X)
                        Else
                            e.Graphics.DrawLine(pen, pt1.X, pt1.Y, pt2.X, pt2.Y)
                        End If
                        pen.DashStyle = Drawing.Drawing2D.DashStyle.Solid

                        ' The XH0-XH2 edge is split by the KihonP4.Y test against P(3).Y, the same
                        ' test used for XH1-XH3, not the KihonP3.Y test used for YH2-YH0.
                        If Men(ii).Type = 1 And KihonP4.Y - Keisya.HMae - Keisya.HAtu < Men(ii).P(3).Y Then
                            p3p1 = Men(ii).XH(0)
                            p3p2.X = Men(ii).XH(0).X
                            p3p2.Y = KihonP4.Y - Keisya.HMae - Keisya.HAtu
                            funCal_cvt(p3p1.X, p3p1.Y, PX1, PY1, StrθCos, StrθSin, z_scl, PX2, PY2, pt1.X, pt1.Y)
                            funCal_cvt(p3p2.X, p3p2.Y, PX1, PY1, StrθCos, StrθSin, z_scl, PX2, PY2, pt2.X, pt2.Y)
                            If GetIkeihoukou() = 0 Then
                                e.Graphics.DrawLine(pen, pt1.Y, pt1.X, pt2.Y, pt2.X)
                            Else
                                e.Graphics.DrawLine(pen, pt1.X, pt1.Y, pt2.X, pt2.Y)
                            End If
                            pen.DashStyle = Drawing.Drawing2D.DashStyle.Dot
                            p3p1.X = Men(ii).XH(0).X
                            p3p1.Y = KihonP4.Y - Keisya.HMae - Keisya.HAtu
                            p3p2 = Men(ii).XH(2)
                            funCal_cvt(p3p1.X, p3p1.Y, PX1, PY1, StrθCos, StrθSin, z_scl, PX2, PY2, pt1.X, pt1.Y)
                            funCal_cvt(p3p2.X, p3p2.Y, PX1, PY1, StrθCos, StrθSin, z_scl, PX2, PY2, pt2.X, pt2.Y)
                            If GetIkeihoukou() = 0 Then
                                e.Graphics.DrawLine(pen, pt1.Y, pt1.X, pt2.Y, pt2.X)
                            Else
                                e.Graphics.DrawLine(pen, pt1.X, pt1.Y, pt2.X, pt2.Y)
                            End If
                            pen.DashStyle = Drawing.Drawing2D.DashStyle.Solid
                        Else
                            p3p1 = Men(ii).XH(0)
                            p3p2 = Men(ii).XH(2)
                            funCal_cvt(p3p1.X, p3p1.Y, PX1, PY1, StrθCos, StrθSin, z_scl, PX2, PY2, pt1.X, pt1.Y)
                            funCal_cvt(p3p2.X, p3p2.Y, PX1, PY1, StrθCos, StrθSin, z_scl, PX2, PY2, pt2.X, pt2.Y)
                            If GetIkeihoukou() = 0 Then
                                e.Graphics.DrawLine(pen, pt1.Y, pt1.X, pt2.Y, pt2.X)
                            Else
                                e.Graphics.DrawLine(pen, pt1.X, pt1.Y, pt2.X, pt2.Y)
                            End If
                        End If

                    End If
                ElseIf Men(ii).N = 5 Then
                    ' For five points the branch depends on P(1) and P(4) sharing an X within
                    ' 0.0001. The sense is the opposite of the three-point test, which branches on
                    ' a difference larger than 0.0001. Both branches draw fifteen segments. In
                    ' this branch the ring passes YH1, YH4, XH4, YH3, and two of the joins are
                    ' XH1-XH4 and YH4-XH3.
                    If Math.Abs(Men(ii).P(1).X - Men(ii).P(4).X) < 0.0001 Then
                        p3p1 = Men(ii).YH(0)
                        p3p2 = Men(ii).XH(0)
                        funCal_cvt(p3p1.X, p3p1.Y, PX1, PY1, StrθCos, StrθSin, z_scl, PX2, PY2, pt1.X, pt1.Y)
                        funCal_cvt(p3p2.X, p3p2.Y, PX1, PY1, StrθCos, StrθSin, z_scl, PX2, PY2, pt2.X, pt2.Y)
                        If GetIkeihoukou() = 0 Then
                            e.Graphics.DrawLine(pen, pt1.Y, pt1.X, pt2.Y, pt2.X)
                        Else
                            e.Graphics.DrawLine(pen, pt1.X, pt1.Y, pt2.X, pt2.Y)
                        End If

                        p3p1 = Men(ii).XH(0)
                        p3p2 = Men(ii).XH(1)
                        funCal_cvt(p3p1.X, p3p1.Y, PX1, PY1, StrθCos, StrθSin, z_scl, PX2, PY2, pt1.X, pt1.Y)
                        funCal_cvt(p3p2.X, p3p2.Y, PX1, PY1, StrθCos, StrθSin, z_scl, PX2, PY2, pt2.X, pt2.Y)
                        If GetIkeihoukou() = 0 Then
                            e.Graphics.DrawLine(pen, pt1.Y, pt1.X, pt2.Y, pt2.X)
                        Else
                            e.Graphics.DrawLine(pen, pt1.X, pt1.Y, pt2.X, pt2.Y)
                        End If

                        p3p1 = Men(ii).XH(1)
                        p3p2 = Men(ii).YH(1)
                        funCal_cvt(p3p1.X, p3p1.Y, PX1, PY1, StrθCos, StrθSin, z_scl, PX2, PY2, pt1.X, pt1.Y)
                        funCal_cvt(p3p2.X, p3p2.Y, PX1, PY1, StrθCos, StrθSin, z_scl, PX2, PY2, pt2.X, pt2.Y)
                        If GetIkeihoukou() = 0 Then
                            e.Graphics.DrawLine(pen, pt1.Y, pt1.X, pt2.Y, pt2.X)
                        Else
                            e.Graphics.DrawLine(pen, pt1.X, pt1.Y, pt2.X, pt2.Y)
                        End If

                        p3p1 = Men(ii).YH(1)
                        p3p2 = Men(ii).YH(4)
                        funCal_cvt(p3p1.X, p3p1.Y, PX1, PY1, StrθCos, StrθSin, z_scl, PX2, PY2, pt1.X, pt1.Y)
                        funCal_cvt(p3p2.X, p3p2.Y, PX1, PY1, StrθCos, StrθSin, z_scl, PX2, PY2, pt2.X, pt2.Y)
                        If GetIkeihoukou() = 0 Then
                            e.Graphics.DrawLine(pen, pt1.Y, pt1.X, pt2.Y, pt2.X)
                        Else
                            e.Graphics.DrawLine(pen, pt1.X, pt1.Y, pt2.X, pt2.Y)
                        End If

                        p3p1 = Men(ii).YH(4)
                        p3p2 = Men(ii).XH(4)
                        funCal_cvt(p3p1.X, p3p1.Y, PX1, PY1, StrθCos, StrθSin, z_scl, PX2, PY2, pt1.X, pt1.Y)
                        funCal_cvt(p3p2.X, p3p2.Y, PX1, PY1, StrθCos, StrθSin, z_scl, PX2, PY2, pt2.X, pt2.Y)
                        If GetIkeihoukou() = 0 Then
                            e.Graphics.DrawLine(pen, pt1.Y, pt1.X, pt2.Y, pt2.X)
                        Else
                            e.Graphics.DrawLine(pen, pt1.X, pt1.Y, pt2.X, pt2.Y)
                        End If

                        p3p1 = Men(ii).XH(4)
                        p3p2 = Men(ii).YH(3)
                        funCal_cvt(p3p1.X, p3p1.Y, PX1, PY1, StrθCos, StrθSin, z_scl, PX2, PY2, pt1.X, pt1.Y)
                        funCal_cvt(p3p2.X, p3p2.Y, PX1, PY1, StrθCos, StrθSin, z_scl, PX2, PY2, pt2.X, pt2.Y)
                        If GetIkeihoukou() = 0 Then
                            e.Graphics.DrawLine(pen, pt1.Y, pt1.X, pt2.Y, pt2.X)
                        Else
                            e.Graphics.DrawLine(pen, pt1.X, pt1.Y, pt2.X, pt2.Y)
                        End If

                        p3p1 = Men(ii).YH(3)
                        p3p2 = Men(ii).XH(3)
                        funCal_cvt(p3p1.X, p3p1.Y, PX1, PY1, StrθCos, StrθSin, z_scl, PX2, PY2, pt1.X, pt1.Y)
                        funCal_cvt(p3p2.X, p3p2.Y, PX1, PY1, StrθCos, StrθSin, z_scl, PX2, PY2, pt2.X, pt2.Y)
                        If GetIkeihoukou() = 0 Then
                            e.Graphics.DrawLine(pen, pt1.Y, pt1.X, pt2.Y, pt2.X)
                        Else
                            e.Graphics.DrawLine(pen, pt1.X, pt1.Y, pt2.X, pt2.Y)
                        End If

                        p3p1 = Men(ii).XH(3)
                        p3p2 = Men(ii).XH(2)
                        funCal_cvt(p3p1.X, p3p1.Y, PX1, PY1, StrθCos, StrθSin, z_scl, PX2, PY2, pt1.X, pt1.Y)
                        funCal_cvt(p3p2.X, p3p2.Y, PX1, PY1, StrθCos, StrθSin, z_scl, PX2, PY2, pt2.X, pt2.Y)
                        If GetIkeihoukou() = 0 Then
                            e.Graphics.DrawLine(pen, pt1.Y, pt1.X, pt2.Y, pt2.X)
                        Else
                            e.Graphics.DrawLine(pen, pt1.X, pt1.Y, pt2.X, pt2.Y)
                        End If

                        p3p1 = Men(ii).XH(2)
                        p3p2 = Men(ii).YH(2)
                        funCal_cvt(p3p1.X, p3p1.Y, PX1, PY1, StrθCos, StrθSin, z_scl, PX2, PY2, pt1.X, pt1.Y)
                        funCal_cvt(p3p2.X, p3p2.Y, PX1, PY1, StrθCos, StrθSin, z_scl, PX2, PY2, pt2.X, pt2.Y)
                        If GetIkeihoukou() = 0 Then
                            e.Graphics.DrawLine(pen, pt1.Y, pt1.X, pt2.Y, pt2.X)
                        Else
                            e.Graphics.DrawLine(pen, pt1.X, pt1.Y, pt2.X, pt2.Y)
                        End If

                        p3p1 = Men(ii).YH(2)
                        p3p2 = Men(ii).YH(0)
                        funCal_cvt(p3p1.X, p3p1.Y, PX1, PY1, StrθCos, StrθSin, z_scl, PX2, PY2, pt1.X, pt1.Y)
                        funCal_cvt(p3p2.X, p3p2.Y, PX1, PY1, StrθCos, StrθSin, z_scl, PX2, PY2, pt2.X, pt2.Y)
                        If GetIkeihoukou() = 0 Then
                            e.Graphics.DrawLine(pen, pt1.Y, pt1.X, pt2.Y, pt2.X)
                        Else
                            e.Graphics.DrawLine(pen, pt1.X, pt1.Y, pt2.X, pt2.Y)
                        End If

                        p3p1 = Men(ii).YH(0)
                        p3p2 = Men(ii).YH(1)
                        funCal_cvt(p3p1.X, p3p1.Y, PX1, PY1, StrθCos, StrθSin, z_scl, PX2, PY2, pt1.X, pt1.Y)
                        funCal_cvt(p3p2.X, p3p2.Y, PX1, PY1, StrθCos, StrθSin, z_scl, PX2, PY2, pt2.X, pt2.Y)
                        If GetIkeihoukou() = 0 Then
                            e.Graphics.DrawLine(pen, pt1.Y, pt1.X, pt2.Y, pt2.X)
                        Else
                            e.Graphics.DrawLine(pen, pt1.X, pt1.Y, pt2.X, pt2.Y)
                        End If

                        p3p1 = Men(ii).XH(1)
                        p3p2 = Men(ii).XH(4)
                        funCal_cvt(p3p1.X, p3p1.Y, PX1, PY1, StrθCos, StrθSin, z_scl, PX2, PY2, pt1.X, pt1.Y)
                        funCal_cvt(p3p2.X, p3p2.Y, PX1, PY1, StrθCos, StrθSin, z_scl, PX2, PY2, pt2.X, pt2.Y)
                        If GetIkeihoukou() = 0 Then
                            e.Graphics.DrawLine(pen, pt1.Y, pt1.X, pt2.Y, pt2.X)
                        Else
                            e.Graphics.DrawLine(pen, pt1.X, pt1.Y, pt2.X, pt2.Y)
                        End If

                        p3p1 = Men(ii).YH(4)
                        p3p2 = Men(ii).XH(3)
                        funCal_cvt(p3p1.X, p3p1.Y, PX1, PY1, StrθCos, StrθSin, z_scl, PX2, PY2, pt1.X, pt1.Y)
                        funCal_cvt(p3p2.X, p3p2.Y, PX1, PY1, StrθCos, StrθSin, z_scl, PX2, PY2, pt2.X, pt2.Y)
                        If GetIkeihoukou() = 0 Then
                            e.Graphics.DrawLine(pen, pt1.Y, pt1.X, pt2.Y, pt2.X)
                        Else
                            e.Graphics.DrawLine(pen, pt1.X, pt1.Y, pt2.X, pt2.Y)
                        End If

                        p3p1 = Men(ii).YH(2)
                        p3p2 = Men(ii).YH(3)
                        funCal_cvt(p3p1.X, p3p1.Y, PX1, PY1, StrθCos, StrθSin, z_scl, PX2, PY2, pt1.X, pt1.Y)
                        funCal_cvt(p3p2.X, p3p2.Y, PX1, PY1, StrθCos, StrθSin, z_scl, PX2, PY2, pt2.X, pt2.Y)
                        If GetIkeihoukou() = 0 Then
                            e.Graphics.DrawLine(pen, pt1.Y, pt1.X, pt2.Y, pt2.X)
                        Else
                            e.Graphics.DrawLine(pen, pt1.X, pt1.Y, pt2.X, pt2.Y)
                        End If

                        p3p1 = Men(ii).XH(0)
                        p3p2 = Men(ii).XH(2)
                        funCal_cvt(p3p1.X, p3p1.Y, PX1, PY1, StrθCos, StrθSin, z_scl, PX2, PY2, pt1.X, pt1.Y)
                        funCal_cvt(p3p2.X, p3p2.Y, PX1, PY1, StrθCos, StrθSin, z_scl, PX2, PY2, pt2.X, pt2.Y)
                        If GetIkeihoukou() = 0 Then
                            e.Graphics.DrawLine(pen, pt1.Y, pt1.X, pt2.Y, pt2.X)
                        Else
                            e.Graphics.DrawLine(pen, pt1.X, pt1.Y, pt2.X, pt2.Y)
                        End If

                    Else
                        ' When P(1) and P(4) differ in X, XH4 and YH4 trade places. The ring
                        ' passes YH1, XH4, YH4, YH3, and the two joins become XH1-YH4 and XH4-XH3.
                        ' The other ten segments are the same as in the branch above.
                        p3p1 = Men(ii).YH(0)
                        p3p2 = Men(ii).XH(0)
                        funCal_cvt(p3p1.X, p3p1.Y, PX1, PY1, StrθCos, StrθSin, z_scl, PX2, PY2, pt1.X, pt1.Y)
                        funCal_cvt(p3p2.X, p3p2.Y, PX1, PY1, StrθCos, StrθSin, z_scl, PX2, PY2, pt2.X, pt2.Y)
                        If GetIkeihoukou() = 0 Then
                            e.Graphics.DrawLine(pen, pt1.Y, pt1.X, pt2.Y, pt2.X)
                        Else
                            e.Graphics.DrawLine(pen, pt1.X, pt1.Y, pt2.X, pt2.Y)
                        End If

                        p3p1 = Men(ii).XH(0)
                        p3p2 = Men(ii).XH(1)
                        funCal_cvt(p3p1.X, p3p1.Y, PX1, PY1, StrθCos, StrθSin, z_scl, PX2, PY2, pt1.X, pt1.Y)
                        funCal_cvt(p3p2.X, p3p2.Y, PX1, PY1, StrθCos, StrθSin, z_scl, PX2, PY2, pt2.X, pt2.Y)
                        If GetIkeihoukou() = 0 Then
                            e.Graphics.DrawLine(pen, pt1.Y, pt1.X, pt2.Y, pt2.X)
                        Else
                            e.Graphics.DrawLine(pen, pt1.X, pt1.Y, pt2.X, pt2.Y)
                        End If

                        p3p1 = Men(ii).XH(1)
                        p3p2 = Men(ii).YH(1)
                        funCal_cvt(p3p1.X, p3p1.Y, PX1, PY1, StrθCos, StrθSin, z_scl, PX2, PY2, pt1.X, pt1.Y)
                        funCal_cvt(p3p2.X, p3p2.Y, PX1, PY1, StrθCos, StrθSin, z_scl, PX2, PY2, pt2.X, pt2.Y)
                        If GetIkeihoukou() = 0 Then
                            e.Graphics.DrawLine(pen, pt1.Y, pt1.X, pt2.Y, pt2.X)
                        Else
                            e.Graphics.DrawLine(pen, pt1.X, pt1.Y, pt2.X, pt2.Y)
                        End If

                        p3p1 = Men(ii).YH(1)
                        p3p2 = Men(ii).XH(4)
                        funCal_cvt(p3p1.X, p3p1.Y, PX1, PY1, StrθCos, StrθSin, z_scl, PX2, PY2, pt1.X, pt1.Y)
                        funCal_cvt(p3p2.X, p3p2.Y, PX1, PY1, StrθCos, StrθSin, z_scl, PX2, PY2, pt2.X, pt2.Y)
                        If GetIkeihoukou() = 0 Then
                            e.Graphics.DrawLine(pen, pt1.Y, pt1.X, pt2.Y, pt2.X)
                        Else
                            e.Graphics.DrawLine(pen, pt1.X, pt1.Y, pt2.X, pt2.Y)
                        End If

                        p3p1 = Men(ii).XH(4)
                        p3p2 = Men(ii).YH(4)
                        funCal_cvt(p3p1.X, p3p1.Y, PX1, PY1, StrθCos, StrθSin, z_scl, PX2, PY2, pt1.X, pt1.Y)
                        funCal_cvt(p3p2.X, p3p2.Y, PX1, PY1, StrθCos, StrθSin, z_scl, PX2, PY2, pt2.X, pt2.Y)
                        If GetIkeihoukou() = 0 Then
                            e.Graphics.DrawLine(pen, pt1.Y, pt1.X, pt2.Y, pt2.X)
                        Else
                            e.Graphics.DrawLine(pen, pt1.X, pt1.Y, pt2.X, pt2.Y)
                        End If

                        p3p1 = Men(ii).YH(4)
                        p3p2 = Men(ii).YH(3)
                        funCal_cvt(p3p1.X, p3p1.Y, PX1, PY1, StrθCos, StrθSin, z_scl, PX2, PY2, pt1.X, pt1.Y)
                        funCal_cvt(p3p2.X, p3p2.Y, PX1, PY1, StrθCos, StrθSin, z_scl, PX2, PY2, pt2.X, pt2.Y)
                        If GetIkeihoukou() = 0 Then
                            e.Graphics.DrawLine(pen, pt1.Y, pt1.X, pt2.Y, pt2.X)
                        Else
                            e.Graphics.DrawLine(pen, pt1.X, pt1.Y, pt2.X, pt2.Y)
                        End If

                        p3p1 = Men(ii).YH(3)
                        p3p2 = Men(ii).XH(3)
                        funCal_cvt(p3p1.X, p3p1.Y, PX1, PY1, StrθCos, StrθSin, z_scl, PX2, PY2, pt1.X, pt1.Y)
                        funCal_cvt(p3p2.X, p3p2.Y, PX1, PY1, StrθCos, StrθSin, z_scl, PX2, PY2, pt2.X, pt2.Y)
                        If GetIkeihoukou() = 0 Then
                            e.Graphics.DrawLine(pen, pt1.Y, pt1.X, pt2.Y, pt2.X)
                        Else
                            e.Graphics.DrawLine(pen, pt1.X, pt1.Y, pt2.X, pt2.Y)
                        End If

                        p3p1 = Men(ii).XH(3)
                        p3p2 = Men(ii).XH(2)
                        funCal_cvt(p3p1.X, p3p1.Y, PX1, PY1, StrθCos, StrθSin, z_scl, PX2, PY2, pt1.X, pt1.Y)
                        funCal_cvt(p3p2.X, p3p2.Y, PX1, PY1, StrθCos, StrθSin, z_scl, PX2, PY2, pt2.X, pt2.Y)
                        If GetIkeihoukou() = 0 Then
                            e.Graphics.DrawLine(pen, pt1.Y, pt1.X, pt2.Y, pt2.X)
                        Else
                            e.Graphics.DrawLine(pen, pt1.X, pt1.Y, pt2.X, pt2.Y)
                        End If

                        p3p1 = Men(ii).XH(2)
                        p3p2 = Men(ii).YH(2)
                        funCal_cvt(p3p1.X, p3p1.Y, PX1, PY1, StrθCos, StrθSin, z_scl, PX2, PY2, pt1.X, pt1.Y)
                        funCal_cvt(p3p2.X, p3p2.Y, PX1, PY1, StrθCos, StrθSin, z_scl, PX2, PY2, pt2.X, pt2.Y)
                        If GetIkeihoukou() = 0 Then
                            e.Graphics.DrawLine(pen, pt1.Y, pt1.X, pt2.Y, pt2.X)
                        Else
                            e.Graphics.DrawLine(pen, pt1.X, pt1.Y, pt2.X, pt2.Y)
                        End If

                        p3p1 = Men(ii).YH(2)
                        p3p2 = Men(ii).YH(0)
                        funCal_cvt(p3p1.X, p3p1.Y, PX1, PY1, StrθCos, StrθSin, z_scl, PX2, PY2, pt1.X, pt1.Y)
                        funCal_cvt(p3p2.X, p3p2.Y, PX1, PY1, StrθCos, StrθSin, z_scl, PX2, PY2, pt2.X, pt2.Y)
                        If GetIkeihoukou() = 0 Then
                            e.Graphics.DrawLine(pen, pt1.Y, pt1.X, pt2.Y, pt2.X)
                        Else
                            e.Graphics.DrawLine(pen, pt1.X, pt1.Y, pt2.X, pt2.Y)
                        End If

                        p3p1 = Men(ii).YH(0)
                        p3p2 = Men(ii).YH(1)
                        funCal_cvt(p3p1.X, p3p1.Y, PX1, PY1, StrθCos, StrθSin, z_scl, PX2, PY2, pt1.X, pt1.Y)
                        funCal_cvt(p3p2.X, p3p2.Y, PX1, PY1, StrθCos, StrθSin, z_scl, PX2, PY2, pt2.X, pt2.Y)
                        If GetIkeihoukou() = 0 Then
                            e.Graphics.DrawLine(pen, pt1.Y, pt1.X, pt2.Y, pt2.X)
                        Else
                            e.Graphics.DrawLine(pen, pt1.X, pt1.Y, pt2.X, pt2.Y)
                        End If

                        p3p1 = Men(ii).XH(1)
                        p3p2 = Men(ii).YH(4)
                        funCal_cvt(p3p1.X, p3p1.Y, PX1, PY1, StrθCos, StrθSin, z_scl, PX2, PY2, pt1.X, pt1.Y)
                        funCal_cvt(p3p2.X, p3p2.Y, PX1, PY1, StrθCos, StrθSin, z_scl, PX2, PY2, pt2.X, pt2.Y)
                        If GetIkeihoukou() = 0 Then
                            e.Graphics.DrawLine(pen, pt1.Y, pt1.X, pt2.Y, pt2.X)
                        Else
                            e.Graphics.DrawLine(pen, pt1.X, pt1.Y, pt2.X, pt2.Y)
                        End If

                        p3p1 = Men(ii).XH(4)
                        p3p2 = Men(ii).XH(3)
                        funCal_cvt(p3p1.X, p3p1.Y, PX1, PY1, StrθCos, StrθSin, z_scl, PX2, PY2, pt1.X, pt1.Y)
                        funCal_cvt(p3p2.X, p3p2.Y, PX1, PY1, StrθCos, StrθSin, z_scl, PX2, PY2, pt2.X, pt2.Y)
                        If GetIkeihoukou() = 0 Then
                            e.Graphics.DrawLine(pen, pt1.Y, pt1.X, pt2.Y, pt2.X)
                        Else
                            e.Graphics.DrawLine(pen, pt1.X, pt1.Y, pt2.X, pt2.Y)
                        End If

                        p3p1 = Men(ii).YH(2)
                        p3p2 = Men(ii).YH(3)
                        funCal_cvt(p3p1.X, p3p1.Y, PX1, PY1, StrθCos, StrθSin, z_scl, PX2, PY2, pt1.X, pt1.Y)
                        funCal_cvt(p3p2.X, p3p2.Y, PX1, PY1, StrθCos, StrθSin, z_scl, PX2, PY2, pt2.X, pt2.Y)
                        If GetIkeihoukou() = 0 Then
                            e.Graphics.DrawLine(pen, pt1.Y, pt1.X, pt2.Y, pt2.X)
                        Else
                            e.Graphics.DrawLine(pen, pt1.X, pt1.Y, pt2.X, pt2.Y)
                        End If

                        p3p1 = Men(ii).XH(0)
                        p3p2 = Men(ii).XH(2)
                        funCal_cvt(p3p1.X, p3p1.Y, PX1, PY1, StrθCos, StrθSin, z_scl, PX2, PY2, pt1.X, pt1.Y)
                        funCal_cvt(p3p2.X, p3p2.Y, PX1, PY1, StrθCos, StrθSin, z_scl, PX2, PY2, pt2.X, pt2.Y)
                        If GetIkeihoukou() = 0 Then
                            e.Graphics.DrawLine(pen, pt1.Y, pt1.X, pt2.Y, pt2.X)
                        Else
                            e.Graphics.DrawLine(pen, pt1.X, pt1.Y, pt2.X, pt2.Y)
                        End If

                    End If
                End If
            End If
        Next

        ' For GetKtype() 2 only: two horizontal lines between KihonP2.X and KihonP1.X. One is at
        ' KihonP4.Y - Keisya.HMae; the other is a further Keisya.HAtu less, the same Y as the
        ' level used by the dotted splits above.
        If GetKtype() = 2 Then
            p3p1.X = KihonP2.X
            p3p1.Y = KihonP4.Y - Keisya.HMae
            p3p2.X = KihonP1.X
            p3p2.Y = KihonP4.Y - Keisya.HMae
            funCal_cvt(p3p1.X, p3p1.Y, PX1, PY1, StrθCos, StrθSin, z_scl, PX2, PY2, pt1.X, pt1.Y)
            funCal_cvt(p3p2.X, p3p2.Y, PX1, PY1, StrθCos, StrθSin, z_scl, PX2, PY2, pt2.X, pt2.Y)
            If GetIkeihoukou() = 0 Then
                e.Graphics.DrawLine(pen, pt1.Y, pt1.X, pt2.Y, pt2.X)
            Else
                e.Graphics.DrawLine(pen, pt1.X, pt1.Y, pt2.X, pt2.Y)
            End If

            p3p1.X = KihonP2.X
            p3p1.Y = KihonP4.Y - Keisya.HMae - Keisya.HAtu
            p3p2.X = KihonP1.X
            p3p2.Y = KihonP4.Y - Keisya.HMae - Keisya.HAtu
            funCal_cvt(p3p1.X, p3p1.Y, PX1, PY1, StrθCos, StrθSin, z_scl, PX2, PY2, pt1.X, pt1.Y)
            funCal_cvt(p3p2.X, p3p2.Y, PX1, PY1, StrθCos, StrθSin, z_scl, PX2, PY2, pt2.X, pt2.Y)
            If GetIkeihoukou() = 0 Then
                e.Graphics.DrawLine(pen, pt1.Y, pt1.X, pt2.Y, pt2.X)
            Else
                e.Graphics.DrawLine(pen, pt1.X, pt1.Y, pt2.X, pt2.Y)
            End If

        End If

        '上枠,下枠,右桁,左桁の補助線
        Dim tensun As Integer
        Dim stype As Integer
        Dim sitasun As Integer
        Dim asum1 As Integer
        Dim arrangeFlg1 As Integer
        Dim relm As Integer
        Dim label As String
        Dim hati As Integer
        Dim a1 As Double

        ' tensun, stype, sitasun and asum1 restart at zero on every paint. Each is passed to
        ' DrawSunpo as its eighth argument by one family of dimensions: tensun for the rows at
        ' KihonPF1.Y, sitasun for the rows at KihonPF3.Y, asum1 for the KihonP1.X column, and
        ' stype for the KihonP2/KihonP4 pieces. Each counter is raised after its group, so
        ' reordering the groups changes the value each group receives.
        tensun = 0
        stype = 0
        sitasun = 0
        asum1 = 0
        arrangeFlg1 = 0
        relm = 0

        ' For GetKtype() up to 2, the row at KihonPF1.Y is a full chain from KihonPF1 to
        ' KihonP2.X. It starts with a lead-in to GetKaku(0, 1, 1). Each index then adds a span
        ' from GetKaku(ii, 1, 1) to GetKaku(ii, 0, 1) and, except the last, a gap to GetKaku(ii +
        ' 1, 1, 1). A tail runs to KihonP2.X. With GetRNum1() = 2 that is five dimensions whose
        ' ends meet.
        If GetKtype() <= 2 Then
            '外法を示す寸法線１(上)
            p3p1 = KihonPF1
            p3p2.X = GetKaku(0, 1, 1)
            p3p2.Y = KihonPF1.Y
            funCal_cvt(p3p1.X, p3p1.Y, PX1, PY1, StrθCos, StrθSin, z_scl, PX2, PY2, pt1.X, pt1.Y)
            funCal_cvt(p3p2.X, p3p2.Y, PX1, PY1, StrθCos, StrθSin, z_scl, PX2, PY2, pt2.X, pt2.Y)
            ' The figure is measured between the model points p3p1 and p3p2, not the converted pt1
            ' and pt2, so it does not change with z_scl or the view angle. funMarume is given
            ' 0.001 and 0, and its result is multiplied by 1000; if it returns 1.234, a1 is 1234.
            ' DrawSunpo gets the converted points unswapped, with GetIkeihoukou() passed in,
            ' whereas the outline code swaps X and Y itself.
            a1 = Marume.funMarume(BRINERIACal.GetSunpoValue(p3p1.X, p3p1.Y, p3p2.X, p3p2.Y), 0.001, 0) * 1000
            BRINERIACal.DrawSunpo(pt1.X, pt1.Y, pt2.X, pt2.Y, "", a1, 1, tensun, e, GetIkeihoukou(), arrangeFlg1, 0, 2, 0, 0, 0, 0, 0)

            For ii = 0 To GetRNum1() - 1
                p3p1.X = GetKaku(ii, 1, 1)
                p3p1.Y = KihonPF1.Y
                p3p2.X = GetKaku(ii, 0, 1)
                p3p2.Y = p3p1.Y
                funCal_cvt(p3p1.X, p3p1.Y, PX1, PY1, StrθCos, StrθSin, z_scl, PX2, PY2, pt1.X, pt1.Y)
                funCal_cvt(p3p2.X, p3p2.Y, PX1, PY1, StrθCos, StrθSin, z_scl, PX2, PY2, pt2.X, pt2.Y)
                a1 = Marume.funMarume(BRINERIACal.GetSunpoValue(p3p1.X, p3p1.Y, p3p2.X, p3p2.Y), 0.001, 0) * 1000
                BRINERIACal.DrawSunpo(pt1.X, pt1.Y, pt2.X, pt2.Y, "", a1, 0, tensun, e, GetIkeihoukou(), arrangeFlg1, 0, 2, 0, 0, 0, 0, 0)

                ' The gap joins the end of this span to the start of the next one, so it is
                ' skipped on the last index, where there is no next span.
                If ii < GetRNum1() - 1 Then
                    p3p1.X = GetKaku(ii, 0, 1)
                    p3p1.Y = KihonPF1.Y
                    p3p2.X = GetKaku(ii + 1, 1, 1)
                    p3p2.Y = p3p1.Y
                    funCal_cvt(p3p1.X, p3p1.Y, PX1, PY1, StrθCos, StrθSin, z_scl, PX2, PY2, pt1.X, pt1.Y)
                    funCal_cvt(p3p2.X, p3p2.Y, PX1, PY1, StrθCos, StrθSin, z_scl, PX2, PY2, pt2.X, pt2.Y)
                    a1 = Marume.funMarume(BRINERIACal.GetSunpoValue(p3p1.X, p3p1.Y, p3p2.X, p3p2.Y), 0.001, 0) * 1000
                    BRINERIACal.DrawSunpo(pt1.X, pt1.Y, pt2.X, pt2.Y, "", a1, 1, tensun, e, GetIkeihoukou(), arrangeFlg1, 0, 2, 0, 0, 0, 0, 0)
                End If
            Next
            ' The tail starts at the end of the last span. It runs even when GetRNum1() is 0, in
            ' which case the index given to GetKaku is -1.
            p3p1.X = GetKaku(GetRNum1() - 1, 0, 1)
            p3p1.Y = KihonPF1.Y
            p3p2.X = KihonP2.X
            p3p2.Y = p3p1.Y
            funCal_cvt(p3p1.X, p3p1.Y, PX1, PY1, StrθCos, StrθSin, z_scl, PX2, PY2, pt1.X, pt1.Y)
            funCal_cvt(p3p2.X, p3p2.Y, PX1, PY1, StrθCos, StrθSin, z_scl, PX2, PY2, pt2.X, pt2.Y)
            a1 = Marume.funMarume(BRINERIACal.GetSunpoValue(p3p1.X, p3p1.Y, p3p2.X, p3p2.Y), 0.001, 0) * 1000
            BRINERIACal.DrawSunpo(pt1.X, pt1.Y, pt2.X, pt2.Y, "", a1, 1, tensun, e, GetIkeihoukou(), arrangeFlg1, 0, 2, 0, 0, 0, 0, 0)

        Else
            '外法を示す寸法線１(上)
            p3p1 = KihonPF1
            p3p2.X = GetKaku(0, 1, 1)
            p3p2.Y = p3p1.Y
            funCal_cvt(p3p1.X, p3p1.Y, PX1, PY1, StrθCos, StrθSin, z_scl, PX2, PY2, pt1.X, pt1.Y)
            funCal_cvt(p3p2.X, p3p2.Y, PX1, PY1, StrθCos, StrθSin, z_scl, PX2, PY2, pt2.X, pt2.Y)
            a1 = Marume.funMarume(BRINERIACal.GetSunpoValue(p3p1.X, p3p1.Y, p3p2.X, p3p2.Y), 0.001, 0) * 1000
            BRINERIACal.DrawSunpo(pt1.X, pt1.Y, pt2.X, pt2.Y, "", a1, 1, tensun, e, GetIkeihoukou(), arrangeFlg1, 0, 2, 0, 0, 0, 0, 0)

            ' For GetKtype() above 2, the row is built per index from the entry that
            ' SearchMenNfromJI(0, ii, 0, 0) returns. A negative result skips that index entirely,
            ' gap included. This branch has no tail dimension.
            For ii = 0 To GetRNum1() - 1
                hati = SearchMenNfromJI(0, ii, 0, 0)
                If hati >= 0 Then
                    ' When L12 and L34 agree within 0.0001, the span is measured as L12 from
                    ' GetKaku(ii, 1, 1) instead of being read from GetKaku. For example, a start
                    ' of 500 and L12 of 300 give a span ending at 800. The gap to the next index
                    ' is added only in this case.
                    If Math.Abs(Men(hati).L12 - Men(hati).L34) < 0.0001 Then
                        p3p1.X = GetKaku(ii, 1, 1)
                        p3p1.Y = KihonPF1.Y
                        p3p2.X = p3p1.X + Men(hati).L12
                        p3p2.Y = p3p1.Y
                        funCal_cvt(p3p1.X, p3p1.Y, PX1, PY1, StrθCos, StrθSin, z_scl, PX2, PY2, pt1.X, pt1.Y)
                        funCal_cvt(p3p2.X, p3p2.Y, PX1, PY1, StrθCos, StrθSin, z_scl, PX2, PY2, pt2.X, pt2.Y)
                        a1 = Marume.funMarume(BRINERIACal.GetSunpoValue(p3p1.X, p3p1.Y, p3p2.X, p3p2.Y), 0.001, 0) * 1000
                        BRINERIACal.DrawSunpo(pt1.X, pt1.Y, pt2.X, pt2.Y, "", a1, 0, tensun, e, GetIkeihoukou(), arrangeFlg1, 0, 2, 0, 0, 0, 0, 0)

                        If ii < GetRNum1() - 1 Then
                            p3p1.X = GetKaku(ii, 0, 1)
                            p3p1.Y = KihonPF1.Y
                            p3p2.X = GetKaku(ii + 1, 1, 1)
                            p3p2.Y = p3p1.Y
                            funCal_cvt(p3p1.X, p3p1.Y, PX1, PY1, StrθCos, StrθSin, z_scl, PX2, PY2, pt1.X, pt1.Y)
                            funCal_cvt(p3p2.X, p3p2.Y, PX1, PY1, StrθCos, StrθSin, z_scl, PX2, PY2, pt2.X, pt2.Y)
                            a1 = Marume.funMarume(BRINERIACal.GetSunpoValue(p3p1.X, p3p1.Y, p3p2.X, p3p2.Y), 0.001, 0) * 1000
                            BRINERIACal.DrawSunpo(pt1.X, pt1.Y, pt2.X, pt2.Y, "", a1, 1, tensun, e, GetIkeihoukou(), arrangeFlg1, 0, 2, 0, 0, 0, 0, 0)
                        End If
                    ElseIf Men(hati).L12 > 0.0001 Then
                        ' When L12 and L34 differ and L12 is above 0.0001, one dimension runs from
                        ' GetKaku(ii, 1, 1) to the end of the row; an L12 at or below 0.0001 draws
                        ' nothing for this index. The end is KihonPF2.X when GetTxtθ() is below
                        ' 89.99999, and KihonP2.X otherwise, so a value of exactly 90 uses
                        ' KihonP2.X.
                        p3p1.X = GetKaku(ii, 1, 1)
                        p3p1.Y = KihonPF1.Y
                        If GetTxtθ() < 89.99999 Then
                            p3p2.X = KihonPF2.X
                        Else
                            p3p2.X = KihonP2.X
                        End If
                        p3p2.Y = p3p1.Y
                        funCal_cvt(p3p1.X, p3p1.Y, PX1, PY1, StrθCos, StrθSin, z_scl, PX2, PY2, pt1.X, pt1.Y)
                        funCal_cvt(p3p2.X, p3p2.Y, PX1, PY1, StrθCos, StrθSin, z_scl, PX2, PY2, pt2.X, pt2.Y)
                        a1 = Marume.funMarume(BRINERIACal.GetSunpoValue(p3p1.X, p3p1.Y, p3p2.X, p3p2.Y), 0.001, 0) * 1000
                        BRINERIACal.DrawSunpo(pt1.X, pt1.Y, pt2.X, pt2.Y, "", a1, 0, tensun, e, GetIkeihoukou(), arrangeFlg1, 0, 2, 0, 0, 0, 0, 0)
                    End If
                End If
            Next

        End If

        '仕口長の記入
        tensun = tensun + 2

        ' tensun was raised by 2 just above, after the KihonPF1 row, so later groups that pass
        ' tensun receive 2 or more. For the next pieces, which pass stype, arrangeFlg1 becomes 1
        ' and relm takes GetIkeihoukou().
        arrangeFlg1 = 1
        relm = GetIkeihoukou()


        ' GetKtype() values 0 and 1 draw nothing in this group. Value 2 draws three pieces
        ' starting on X = KihonP4.X: KihonP4 to the HMae level, from there on by HAtu, and from
        ' that point to KihonP2. The last piece ends at KihonP2 itself, not at a point on that X.
        If GetKtype() <= 2 Then
            If GetKtype() = 2 Then
                stype = 0
                p3p1 = KihonP4
                p3p2.X = KihonP4.X
                p3p2.Y = KihonP4.Y - Keisya.HMae
                funCal_cvt(p3p1.X, p3p1.Y, PX1, PY1, StrθCos, StrθSin, z_scl, PX2, PY2, pt1.X, pt1.Y)
                funCal_cvt(p3p2.X, p3p2.Y, PX1, PY1, StrθCos, StrθSin, z_scl, PX2, PY2, pt2.X, pt2.Y)
                a1 = Marume.funMarume(BRINERIACal.GetSunpoValue(p3p1.X, p3p1.Y, p3p2.X, p3p2.Y), 0.001, 0) * 1000
                BRINERIACal.DrawSunpo(pt1.X, pt1.Y, pt2.X, pt2.Y, "", a1, 0, stype, e, GetIkeihoukou(), arrangeFlg1, relm, 2, 0, 0, 0, 0, 0)

                p3p1.X = KihonP4.X
                p3p1.Y = KihonP4.Y - Keisya.HMae
                p3p2.X = KihonP4.X
                p3p2.Y = KihonP4.Y - Keisya.HMae - Keisya.HAtu
                funCal_cvt(p3p1.X, p3p1.Y, PX1, PY1, StrθCos, StrθSin, z_scl, PX2, PY2, pt1.X, pt1.Y)
                funCal_cvt(p3p2.X, p3p2.Y, PX1, PY1, StrθCos, StrθSin, z_scl, PX2, PY2, pt2.X, pt2.Y)
                a1 = Marume.funMarume(BRINERIACal.GetSunpoValue(p3p1.X, p3p1.Y, p3p2.X, p3p2.Y), 0.001, 0) * 1000
                BRINERIACal.DrawSunpo(pt1.X, pt1.Y, pt2.X, pt2.Y, "", a1, 1, stype, e, GetIkeihoukou(), arrangeFlg1, relm, 2, 0, 0, 0, 0, 0)

                p3p1.X = KihonP4.X
                p3p1.Y = KihonP4.Y - Keisya.HMae - Keisya.HAtu
                p3p2 = KihonP2
                funCal_cvt(p3p1.X, p3p1.Y, PX1, PY1, StrθCos, StrθSin, z_scl, PX2, PY2, pt1.X, pt1.Y)
                funCal_cvt(p3p2.X, p3p2.Y, PX1, PY1, StrθCos, StrθSin, z_scl, PX2, PY2, pt2.X, pt2.Y)
                a1 = Marume.funMarume(BRINERIACal.GetSunpoValue(p3p1.X, p3p1.Y, p3p2.X, p3p2.Y), 0.001, 0) * 1000
                BRINERIACal.DrawSunpo(pt1.X, pt1.Y, pt2.X, pt2.Y, "", a1, 0, stype, e, GetIkeihoukou(), arrangeFlg1, relm, 2, 0, 0, 0, 0, 0)

            End If
        Else
            ' Above 2, this group is drawn when GetFuType(0) or GetFuType(1) is zero or more.
            ' KihonP2 to KihonPF2 is drawn only for GetFuType(1), KihonP4 to KihonP2 in both
            ' cases, and KihonPF4 to KihonP4 only for GetFuType(0). stype rises to 1 afterwards,
            ' so the later KihonPF4-KihonPF2 dimension gets 1 when this group ran and 0 when it
            ' did not.
            If GetFuType(0) >= 0 Or GetFuType(1) >= 0 Then
                stype = 0
                If GetFuType(1) >= 0 Then
                    p3p1 = KihonP2
                    p3p2 = KihonPF2
                    funCal_cvt(p3p1.X, p3p1.Y, PX1, PY1, StrθCos, StrθSin, z_scl, PX2, PY2, pt1.X, pt1.Y)
                    funCal_cvt(p3p2.X, p3p2.Y, PX1, PY1, StrθCos, StrθSin, z_scl, PX2, PY2, pt2.X, pt2.Y)
                    a1 = Marume.funMarume(BRINERIACal.GetSunpoValue(p3p1.X, p3p1.Y, p3p2.X, p3p2.Y), 0.001, 0) * 1000
                    BRINERIACal.DrawSunpo(pt1.X, pt1.Y, pt2.X, pt2.Y, "", a1, 0, stype, e, GetIkeihoukou(), arrangeFlg1, relm, 2, 0, 0, 0, 0, 0)
                End If

                p3p1 = KihonP4
                p3p2 = KihonP2
                funCal_cvt(p3p1.X, p3p1.Y, PX1, PY1, StrθCos, StrθSin, z_scl, PX2, PY2, pt1.X, pt1.Y)
                funCal_cvt(p3p2.X, p3p2.Y, PX1, PY1, StrθCos, StrθSin, z_scl, PX2, PY2, pt2.X, pt2.Y)
                a1 = Marume.funMarume(BRINERIACal.GetSunpoValue(p3p1.X, p3p1.Y, p3p2.X, p3p2.Y), 0.001, 0) * 1000
                BRINERIACal.DrawSunpo(pt1.X, pt1.Y, pt2.X, pt2.Y, "", a1, 0, stype, e, GetIkeihoukou(), arrangeFlg1, relm, 2, 0, 0, 0, 0, 0)

                If GetFuType(0) >= 0 Then
                    p3p1 = KihonPF4
                    p3p2 = KihonP4
                    funCal_cvt(p3p1.X, p3p1.Y, PX1, PY1, StrθCos, StrθSin, z_scl, PX2, PY2, pt1.X, pt1.Y)
                    funCal_cvt(p3p2.X, p3p2.Y, PX1, PY1, StrθCos, StrθSin, z_scl, PX2, PY2, pt2.X, pt2.Y)
                    a1 = Marume.funMarume(BRINERIACal.GetSunpoValue(p3p1.X, p3p1.Y, p3p2.X, p3p2.Y), 0.001, 0) * 1000
                    BRINERIACal.DrawSunpo(pt1.X, pt1.Y, pt2.X, pt2.Y, "", a1, 0, stype, e, GetIkeihoukou(), arrangeFlg1, relm, 2, 0, 0, 0, 0, 0)
                End If
                stype = stype + 1

            End If
        End If

        '===========================================
        '下枠外法寸法との調整
        arrangeFlg1 = 1
        ' Bottom row at KihonPF3.Y. sitasun is still 0 here and is passed to every piece;
        ' arrangeFlg1 stays 1 and relm stays 0 for the whole group.
        relm = 0

        ' Drawn for GetKtype() 1 and for values above 2; 0 and 2 skip it. Here the equal-length
        ' case measures L34 rather than L12, and the ElseIf requires L34 above 0.0001.
        If GetKtype() <> 0 And GetKtype() <> 2 Then
            '下枠外法寸法
            p3p1 = KihonPF3
            ' Types 1 and 4 take bottom-row positions from GetKaku with 2 as its last argument.
            ' Every other type drawn here uses 1, the same positions as the KihonPF1 row.
            If GetKtype() = 1 Or GetKtype() = 4 Then
                p3p2.X = GetKaku(0, 1, 2)
            Else
                p3p2.X = GetKaku(0, 1, 1)
            End If

            p3p2.Y = KihonPF3.Y
            funCal_cvt(p3p1.X, p3p1.Y, PX1, PY1, StrθCos, StrθSin, z_scl, PX2, PY2, pt1.X, pt1.Y)
            funCal_cvt(p3p2.X, p3p2.Y, PX1, PY1, StrθCos, StrθSin, z_scl, PX2, PY2, pt2.X, pt2.Y)
            a1 = Marume.funMarume(BRINERIACal.GetSunpoValue(p3p1.X, p3p1.Y, p3p2.X, p3p2.Y), 0.001, 0) * 1000
            BRINERIACal.DrawSunpo(pt1.X, pt1.Y, pt2.X, pt2.Y, "", a1, 1, sitasun, e, GetIkeihoukou(), arrangeFlg1, 0, 2, 0, 0, 0, 0, 0)

            For ii = 0 To GetRNum1() - 1
                ' hati is looked up with GetRNumA() - 1 as the first argument, where the top row
                ' used 0. As there, a negative result skips the index and its gap.
                hati = SearchMenNfromJI(GetRNumA() - 1, ii, 0, 0)
                If hati >= 0 Then
                    If Math.Abs(Men(hati).L12 - Men(hati).L34) < 0.0001 Then
                        If GetKtype() = 1 Or GetKtype() = 4 Then
                            p3p1.X = GetKaku(ii, 1, 2)
                            ' p3p1.Y is assigned to itself. It still holds KihonPF3.Y from the
                            ' copy of KihonPF3 before the loop, and nothing in the loop changes
                            ' it, so both ends of every piece stay on that row.
                            p3p1.Y = p3p1.Y
                            p3p2.X = GetKaku(ii, 1, 2) + Men(hati).L34
                            p3p2.Y = KihonPF3.Y
                        Else
                            p3p1.X = GetKaku(ii, 1, 1)
                            p3p1.Y = p3p1.Y
                            p3p2.X = GetKaku(ii, 1, 1) + Men(hati).L34
                            p3p2.Y = KihonPF3.Y
                        End If
                        funCal_cvt(p3p1.X, p3p1.Y, PX1, PY1, StrθCos, StrθSin, z_scl, PX2, PY2, pt1.X, pt1.Y)
                        funCal_cvt(p3p2.X, p3p2.Y, PX1, PY1, StrθCos, StrθSin, z_scl, PX2, PY2, pt2.X, pt2.Y)
                        a1 = Marume.funMarume(BRINERIACal.GetSunpoValue(p3p1.X, p3p1.Y, p3p2.X, p3p2.Y), 0.001, 0) * 1000
                        BRINERIACal.DrawSunpo(pt1.X, pt1.Y, pt2.X, pt2.Y, "", a1, 0, sitasun, e, GetIkeihoukou(), arrangeFlg1, 0, 2, 0, 0, 0, 0, 0)

                        If ii < GetRNum1() - 1 Then
                            If GetKtype() = 1 Or GetKtype() = 4 Then
                                p3p1.X = GetKaku(ii, 0, 2)
                                p3p1.Y = p3p1.Y
                                p3p2.X = GetKaku(ii + 1, 1, 2)
                                p3p2.Y = KihonPF3.Y
                            Else
                                p3p1.X = GetKaku(ii, 0, 1)
                                p3p1.Y = p3p1.Y
                                p3p2.X = GetKaku(ii + 1, 1, 1)
                                p3p2.Y = KihonPF3.Y
                            End If
                            funCal_cvt(p3p1.X, p3p1.Y, PX1, PY1, StrθCos, StrθSin, z_scl, PX2, PY2, pt1.X, pt1.Y)
                            funCal_cvt(p3p2.X, p3p2.Y, PX1, PY1, StrθCos, StrθSin, z_scl, PX2, PY2, pt2.X, pt2.Y)
                            a1 = Marume.funMarume(BRINERIACal.GetSunpoValue(p3p1.X, p3p1.Y, p3p2.X, p3p2.Y), 0.001, 0) * 1000
                            BRINERIACal.DrawSunpo(pt1.X, pt1.Y, pt2.X, pt2.Y, "", a1, 1, sitasun, e, GetIkeihoukou(), arrangeFlg1, 0, 2, 0, 0, 0, 0, 0)
                        End If
                    ElseIf Men(hati).L34 > 0.0001 Then
                        If GetKtype() = 1 Or GetKtype() = 4 Then
                            p3p1.X = GetKaku(ii, 1, 2)
                        Else
                            p3p1.X = GetKaku(ii, 1, 1)
                        End If
                        p3p1.Y = KihonPF3.Y
                        ' As in the top row, GetTxtθ() below 89.99999 picks one end and a value of
                        ' 90 picks the other, but the choice is mirrored: KihonP4.X below the
                        ' threshold, KihonPF4.X otherwise.
                        If GetTxtθ() < 89.99999 Then
                            p3p2.X = KihonP4.X
                        Else
                            p3p2.X = KihonPF4.X
                        End If
                        p3p2.Y = KihonPF3.Y
                        funCal_cvt(p3p1.X, p3p1.Y, PX1, PY1, StrθCos, StrθSin, z_scl, PX2, PY2, pt1.X, pt1.Y)
                        funCal_cvt(p3p2.X, p3p2.Y, PX1, PY1, StrθCos, StrθSin, z_scl, PX2, PY2, pt2.X, pt2.Y)
                        a1 = Marume.funMarume(BRINERIACal.GetSunpoValue(p3p1.X, p3p1.Y, p3p2.X, p3p2.Y), 0.001, 0) * 1000
                        BRINERIACal.DrawSunpo(pt1.X, pt1.Y, pt2.X, pt2.Y, "", a1, 0, sitasun, e, GetIkeihoukou(), arrangeFlg1, 0, 2, 0, 0, 0, 0, 0)
                    End If
                End If
            Next
            ' Only GetKtype() 1 closes the row with a tail from the end of the last span to
            ' KihonP4.X. Types above 2 end with the per-index pieces.
            If GetKtype() = 1 Then
                p3p1.X = GetKaku(GetRNum1() - 1, 0, 2)
                p3p1.Y = KihonPF3.Y
                p3p2.X = KihonP4.X
                p3p2.Y = p3p1.Y
                funCal_cvt(p3p1.X, p3p1.Y, PX1, PY1, StrθCos, StrθSin, z_scl, PX2, PY2, pt1.X, pt1.Y)
                funCal_cvt(p3p2.X, p3p2.Y, PX1, PY1, StrθCos, StrθSin, z_scl, PX2, PY2, pt2.X, pt2.Y)
                a1 = Marume.funMarume(BRINERIACal.GetSunpoValue(p3p1.X, p3p1.Y, p3p2.X, p3p2.Y), 0.001, 0) * 1000
                BRINERIACal.DrawSunpo(pt1.X, pt1.Y, pt2.X, pt2.Y, "", a1, 1, sitasun, e, GetIkeihoukou(), arrangeFlg1, 0, 2, 0, 0, 0, 0, 0)
            End If

            ' sitasun becomes 1 after the bottom row, and the later groups at KihonPF3 receive
            ' that value.
            sitasun = sitasun + 1

        End If
        '===================================================

        arrangeFlg1 = 0
        ' Left column at X = KihonP1.X, built like the top row but along Y. The lead-in runs from
        ' GetKaku(0, 1, 0) to KihonP1. Spans run from GetKaku(ii, 0, 0) to GetKaku(ii, 1, 0), and
        ' gaps from GetKaku(ii + 1, 1, 0) back to GetKaku(ii, 0, 0). arrangeFlg1 is 0 while relm
        ' carries GetIkeihoukou().
        relm = GetIkeihoukou()

        '高さ外法
        p3p1.X = KihonP1.X
        p3p1.Y = GetKaku(0, 1, 0)
        p3p2 = KihonP1
        funCal_cvt(p3p1.X, p3p1.Y, PX1, PY1, StrθCos, StrθSin, z_scl, PX2, PY2, pt1.X, pt1.Y)
        funCal_cvt(p3p2.X, p3p2.Y, PX1, PY1, StrθCos, StrθSin, z_scl, PX2, PY2, pt2.X, pt2.Y)
        a1 = Marume.funMarume(BRINERIACal.GetSunpoValue(p3p1.X, p3p1.Y, p3p2.X, p3p2.Y), 0.001, 0) * 1000
        BRINERIACal.DrawSunpo(pt1.X, pt1.Y, pt2.X, pt2.Y, "", a1, 0, asum1, e, GetIkeihoukou(), arrangeFlg1, relm, 2, 0, 0, 0, 0, 0)

        ' With GetRNumA() = 3 the column gets the lead-in, three spans, two gaps and the tail:
        ' seven dimensions, all passed asum1 = 0.
        For ii = 0 To GetRNumA() - 1
            p3p1.X = KihonP1.X
            p3p1.Y = GetKaku(ii, 0, 0)
            p3p2.X = KihonP1.X
            p3p2.Y = GetKaku(ii, 1, 0)
            funCal_cvt(p3p1.X, p3p1.Y, PX1, PY1, StrθCos, StrθSin, z_scl, PX2, PY2, pt1.X, pt1.Y)
            funCal_cvt(p3p2.X, p3p2.Y, PX1, PY1, StrθCos, StrθSin, z_scl, PX2, PY2, pt2.X, pt2.Y)
            a1 = Marume.funMarume(BRINERIACal.GetSunpoValue(p3p1.X, p3p1.Y, p3p2.X, p3p2.Y), 0.001, 0) * 1000
            BRINERIACal.DrawSunpo(pt1.X, pt1.Y, pt2.X, pt2.Y, "", a1, 0, asum1, e, GetIkeihoukou(), arrangeFlg1, relm, 2, 0, 0, 0, 0, 0)

            If ii < GetRNumA() - 1 Then
                p3p1.X = KihonP1.X
                p3p1.Y = GetKaku(ii + 1, 1, 0)
                p3p2.X = KihonP1.X
                p3p2.Y = GetKaku(ii, 0, 0)
                funCal_cvt(p3p1.X, p3p1.Y, PX1, PY1, StrθCos, StrθSin, z_scl, PX2, PY2, pt1.X, pt1.Y)
                funCal_cvt(p3p2.X, p3p2.Y, PX1, PY1, StrθCos, StrθSin, z_scl, PX2, PY2, pt2.X, pt2.Y)
                a1 = Marume.funMarume(BRINERIACal.GetSunpoValue(p3p1.X, p3p1.Y, p3p2.X, p3p2.Y), 0.001, 0) * 1000
                BRINERIACal.DrawSunpo(pt1.X, pt1.Y, pt2.X, pt2.Y, "", a1, 0, asum1, e, GetIkeihoukou(), arrangeFlg1, relm, 2, 0, 0, 0, 0, 0)
            End If
        Next
        ' The tail starts at KihonP3 and ends at the start of the last span, reading
        ' GetKaku(GetRNumA() - 1, 0, 0) with KihonP3.X as X.
        p3p1 = KihonP3
        p3p2.X = KihonP3.X
        p3p2.Y = GetKaku(GetRNumA() - 1, 0, 0)
        funCal_cvt(p3p1.X, p3p1.Y, PX1, PY1, StrθCos, StrθSin, z_scl, PX2, PY2, pt1.X, pt1.Y)
        funCal_cvt(p3p2.X, p3p2.Y, PX1, PY1, StrθCos, StrθSin, z_scl, PX2, PY2, pt2.X, pt2.Y)
        a1 = Marume.funMarume(BRINERIACal.GetSunpoValue(p3p1.X, p3p1.Y, p3p2.X, p3p2.Y), 0.001, 0) * 1000
        BRINERIACal.DrawSunpo(pt1.X, pt1.Y, pt2.X, pt2.Y, "", a1, 0, asum1, e, GetIkeihoukou(), arrangeFlg1, relm, 2, 0, 0, 0, 0, 0)
        ' asum1 becomes 1 before the optional left-column group and the bottom pitch below.
        asum1 = asum1 + 1

        '片上ホゾ
        If GetKtype() >= 3 And GetFuType(1) >= 0 Then
            ' Only for GetKtype() 3 and above with GetFuType(1) zero or more. The KihonPF1 row is
            ' split into two pieces at KihonPF2.X or KihonP2.X, chosen by GetTxtθ() against
            ' 89.99999. The calls pass literal zeros where other groups pass arrangeFlg1 and relm,
            ' and they receive tensun, which is 2 at this point.
            arrangeFlg1 = 0
            relm = 0
            p3p1 = KihonPF1
            If GetTxtθ() < 89.99999 Then
                p3p2.X = KihonPF2.X
            Else
                p3p2.X = KihonP2.X
            End If
            p3p2.Y = p3p1.Y
            funCal_cvt(p3p1.X, p3p1.Y, PX1, PY1, StrθCos, StrθSin, z_scl, PX2, PY2, pt1.X, pt1.Y)
            funCal_cvt(p3p2.X, p3p2.Y, PX1, PY1, StrθCos, StrθSin, z_scl, PX2, PY2, pt2.X, pt2.Y)
            a1 = Marume.funMarume(BRINERIACal.GetSunpoValue(p3p1.X, p3p1.Y, p3p2.X, p3p2.Y), 0.001, 0) * 1000
            BRINERIACal.DrawSunpo(pt1.X, pt1.Y, pt2.X, pt2.Y, "", a1, 0, tensun, e, GetIkeihoukou(), 0, 0, 2, 0, 0, 0, 0, 0)

            ' Below the threshold, the second piece runs from KihonPF2 to KihonP2.X at KihonPF2's
            ' Y. Otherwise it runs from (KihonP2.X, KihonPF2.Y) to KihonPF2. Either way one end is
            ' KihonPF2, and the direction flips with the test.
            If GetTxtθ() < 89.99999 Then
                p3p1 = KihonPF2
                p3p2.X = KihonP2.X
                p3p2.Y = p3p1.Y
            Else
                p3p1.X = KihonP2.X
                p3p1.Y = KihonPF2.Y
                p3p2 = KihonPF2
            End If
            funCal_cvt(p3p1.X, p3p1.Y, PX1, PY1, StrθCos, StrθSin, z_scl, PX2, PY2, pt1.X, pt1.Y)
            funCal_cvt(p3p2.X, p3p2.Y, PX1, PY1, StrθCos, StrθSin, z_scl, PX2, PY2, pt2.X, pt2.Y)
            a1 = Marume.funMarume(BRINERIACal.GetSunpoValue(p3p1.X, p3p1.Y, p3p2.X, p3p2.Y), 0.001, 0) * 1000
            BRINERIACal.DrawSunpo(pt1.X, pt1.Y, pt2.X, pt2.Y, "", a1, 0, tensun, e, GetIkeihoukou(), 0, 0, 2, 0, 0, 0, 0, 0)

            ' After this, the top pitch below is passed 3 instead of 2.
            tensun = tensun + 1
        End If
        '片下ホゾ
        If GetKtype() >= 3 And GetFuType(0) >= 0 Then
            ' The matching pair on the KihonPF3 row for GetFuType(0): first KihonPF3 to KihonP4.X
            ' or KihonPF4.X, then the rest between KihonP4.X and KihonPF4 at KihonPF4's Y. sitasun
            ' is 1 here, because the bottom row above also runs for every GetKtype() of 3 or more.
            arrangeFlg1 = 1
            relm = 0
            p3p1 = KihonPF3
            If GetTxtθ() < 89.99999 Then
                p3p2.X = KihonP4.X
            Else
                p3p2.X = KihonPF4.X
            End If
            p3p2.Y = KihonPF3.Y

            funCal_cvt(p3p1.X, p3p1.Y, PX1, PY1, StrθCos, StrθSin, z_scl, PX2, PY2, pt1.X, pt1.Y)
            funCal_cvt(p3p2.X, p3p2.Y, PX1, PY1, StrθCos, StrθSin, z_scl, PX2, PY2, pt2.X, pt2.Y)
            a1 = Marume.funMarume(BRINERIACal.GetSunpoValue(p3p1.X, p3p1.Y, p3p2.X, p3p2.Y), 0.001, 0) * 1000
            BRINERIACal.DrawSunpo(pt1.X, pt1.Y, pt2.X, pt2.Y, "", a1, 0, sitasun, e, GetIkeihoukou(), arrangeFlg1, 0, 2, 0, 0, 0, 0, 0)


            ' The two branches give the same pair of points in opposite order: (KihonP4.X,
            ' KihonPF4.Y) and KihonPF4.
            If GetTxtθ() < 89.99999 Then
                p3p1.X = KihonP4.X
                p3p1.Y = KihonPF4.Y
                p3p2 = KihonPF4
            Else
                p3p1 = KihonPF4
                p3p2.X = KihonP4.X
                p3p2.Y = KihonPF4.Y
            End If
            funCal_cvt(p3p1.X, p3p1.Y, PX1, PY1, StrθCos, StrθSin, z_scl, PX2, PY2, pt1.X, pt1.Y)
            funCal_cvt(p3p2.X, p3p2.Y, PX1, PY1, StrθCos, StrθSin, z_scl, PX2, PY2, pt2.X, pt2.Y)
            a1 = Marume.funMarume(BRINERIACal.GetSunpoValue(p3p1.X, p3p1.Y, p3p2.X, p3p2.Y), 0.001, 0) * 1000
            BRINERIACal.DrawSunpo(pt1.X, pt1.Y, pt2.X, pt2.Y, "", a1, 0, sitasun, e, GetIkeihoukou(), arrangeFlg1, 0, 2, 0, 0, 0, 0, 0)

            ' sitasun goes from 1 to 2, the value the final KihonPF3-KihonPF4 dimension receives.
            sitasun = sitasun + 1
        End If
        ' Left-column pieces for the optional parts: KihonP1 to KihonPF1 when GetFuType(1) is zero
        ' or more, KihonP3 to KihonP1 in both cases, and KihonPF3 to KihonP3 when GetFuType(0) is.
        ' Unlike the two groups above, this one runs for any GetKtype(). All three pieces pass
        ' asum1, which is 1 here and becomes 2 afterwards.
        If GetFuType(1) >= 0 Or GetFuType(0) >= 0 Then
            arrangeFlg1 = 0
            relm = GetIkeihoukou()
            If GetFuType(1) >= 0 Then
                p3p1 = KihonP1
                p3p2 = KihonPF1
                funCal_cvt(p3p1.X, p3p1.Y, PX1, PY1, StrθCos, StrθSin, z_scl, PX2, PY2, pt1.X, pt1.Y)
                funCal_cvt(p3p2.X, p3p2.Y, PX1, PY1, StrθCos, StrθSin, z_scl, PX2, PY2, pt2.X, pt2.Y)
                a1 = Marume.funMarume(BRINERIACal.GetSunpoValue(p3p1.X, p3p1.Y, p3p2.X, p3p2.Y), 0.001, 0) * 1000
                BRINERIACal.DrawSunpo(pt1.X, pt1.Y, pt2.X, pt2.Y, "", a1, 0, asum1, e, GetIkeihoukou(), arrangeFlg1, relm, 2, 0, 0, 0, 0, 0)
            End If

            p3p1 = KihonP3
            p3p2 = KihonP1
            funCal_cvt(p3p1.X, p3p1.Y, PX1, PY1, StrθCos, StrθSin, z_scl, PX2, PY2, pt1.X, pt1.Y)
            funCal_cvt(p3p2.X, p3p2.Y, PX1, PY1, StrθCos, StrθSin, z_scl, PX2, PY2, pt2.X, pt2.Y)
            a1 = Marume.funMarume(BRINERIACal.GetSunpoValue(p3p1.X, p3p1.Y, p3p2.X, p3p2.Y), 0.001, 0) * 1000
            BRINERIACal.DrawSunpo(pt1.X, pt1.Y, pt2.X, pt2.Y, "", a1, 0, asum1, e, GetIkeihoukou(), arrangeFlg1, relm, 2, 0, 0, 0, 0, 0)

            If GetFuType(0) >= 0 Then
                p3p1 = KihonPF3
                p3p2 = KihonP3
                funCal_cvt(p3p1.X, p3p1.Y, PX1, PY1, StrθCos, StrθSin, z_scl, PX2, PY2, pt1.X, pt1.Y)
                funCal_cvt(p3p2.X, p3p2.Y, PX1, PY1, StrθCos, StrθSin, z_scl, PX2, PY2, pt2.X, pt2.Y)
                a1 = Marume.funMarume(BRINERIACal.GetSunpoValue(p3p1.X, p3p1.Y, p3p2.X, p3p2.Y), 0.001, 0) * 1000
                BRINERIACal.DrawSunpo(pt1.X, pt1.Y, pt2.X, pt2.Y, "", a1, 0, asum1, e, GetIkeihoukou(), arrangeFlg1, relm, 2, 0, 0, 0, 0, 0)
            End If

            asum1 = asum1 + 1
        End If


        '三,四方差,入母屋の場合傾斜ありでも垂木ピッチを標準とする

        '上枠ピッチ
        arrangeFlg1 = 0
        ' Top pitch. For GetKtype() up to 2 it runs from KihonPF1 to KihonPF2. Above 2 it ends at
        ' KihonP2.X when GetTxtθ() is below 89.99999, and at KihonPF2 otherwise. It passes tensun,
        ' which is 2, or 3 when the GetFuType(1) pair was drawn.
        relm = 0
        If GetKtype() <= 2 Then
            p3p1 = KihonPF1
            p3p2 = KihonPF2
        Else
            If GetTxtθ() < 89.99999 Then
                p3p1 = KihonPF1
                p3p2.X = KihonP2.X
                p3p2.Y = p3p1.Y
            Else
                p3p1 = KihonPF1
                p3p2 = KihonPF2
            End If
        End If
        funCal_cvt(p3p1.X, p3p1.Y, PX1, PY1, StrθCos, StrθSin, z_scl, PX2, PY2, pt1.X, pt1.Y)
        funCal_cvt(p3p2.X, p3p2.Y, PX1, PY1, StrθCos, StrθSin, z_scl, PX2, PY2, pt2.X, pt2.Y)
        a1 = Marume.funMarume(BRINERIACal.GetSunpoValue(p3p1.X, p3p1.Y, p3p2.X, p3p2.Y), 0.001, 0) * 1000
        BRINERIACal.DrawSunpo(pt1.X, pt1.Y, pt2.X, pt2.Y, "", a1, 0, tensun, e, GetIkeihoukou(), 0, 0, 2, 0, 0, 0, 0, 0)


        '下枠ピッチ
        arrangeFlg1 = 0
        ' KihonPF3 to KihonPF1 passes asum1, which is 1 or 2 depending on whether the optional
        ' left-column group ran.
        relm = GetIkeihoukou()
        p3p1 = KihonPF3
        p3p2 = KihonPF1
        funCal_cvt(p3p1.X, p3p1.Y, PX1, PY1, StrθCos, StrθSin, z_scl, PX2, PY2, pt1.X, pt1.Y)
        funCal_cvt(p3p2.X, p3p2.Y, PX1, PY1, StrθCos, StrθSin, z_scl, PX2, PY2, pt2.X, pt2.Y)
        a1 = Marume.funMarume(BRINERIACal.GetSunpoValue(p3p1.X, p3p1.Y, p3p2.X, p3p2.Y), 0.001, 0) * 1000
        BRINERIACal.DrawSunpo(pt1.X, pt1.Y, pt2.X, pt2.Y, "", a1, 0, asum1, e, GetIkeihoukou(), arrangeFlg1, relm, 2, 0, 0, 0, 0, 0)

        ' For GetKtype() above 2, the KihonPF4-KihonPF2 dimension passes stype. That is 1 after
        ' the KihonP2/KihonP4 group ran and 0 when neither GetFuType value was zero or more.
        If GetKtype() > 2 Then
            arrangeFlg1 = 1
            relm = GetIkeihoukou()
            p3p1 = KihonPF4
            p3p2 = KihonPF2

            funCal_cvt(p3p1.X, p3p1.Y, PX1, PY1, StrθCos, StrθSin, z_scl, PX2, PY2, pt1.X, pt1.Y)
            funCal_cvt(p3p2.X, p3p2.Y, PX1, PY1, StrθCos, StrθSin, z_scl, PX2, PY2, pt2.X, pt2.Y)
            a1 = Marume.funMarume(BRINERIACal.GetSunpoValue(p3p1.X, p3p1.Y, p3p2.X, p3p2.Y), 0.001, 0) * 1000
            BRINERIACal.DrawSunpo(pt1.X, pt1.Y, pt2.X, pt2.Y, "", a1, 0, stype, e, GetIkeihoukou(), arrangeFlg1, relm, 2, 0, 0, 0, 0, 0)
        End If

        ' The last dimension, also only above 2, runs from KihonPF3 to KihonPF4, or to (KihonP4.X,
        ' KihonPF4.Y) when GetTxtθ() reaches 89.99999. It passes sitasun, which is 1 here, or 2
        ' after the GetFuType(0) pair.
        If GetKtype() > 2 Then
            arrangeFlg1 = 1
            relm = 0

            If GetTxtθ() < 89.99999 Then
                p3p1 = KihonPF3
                p3p2 = KihonPF4
            Else
                p3p1 = KihonPF3
                p3p2.X = KihonP4.X
                p3p2.Y = KihonPF4.Y
            End If
            funCal_cvt(p3p1.X, p3p1.Y, PX1, PY1, StrθCos, StrθSin, z_scl, PX2, PY2, pt1.X, pt1.Y)
            funCal_cvt(p3p2.X, p3p2.Y, PX1, PY1, StrθCos, StrθSin, z_scl, PX2, PY2, pt2.X, pt2.Y)
            a1 = Marume.funMarume(BRINERIACal.GetSunpoValue(p3p1.X, p3p1.Y, p3p2.X, p3p2.Y), 0.001, 0) * 1000
            BRINERIACal.DrawSunpo(pt1.X, pt1.Y, pt2.X, pt2.Y, "", a1, 0, sitasun, e, GetIkeihoukou(), arrangeFlg1, 0, 2, 0, 0, 0, 0, 0)

        End If

        '柱状中央記入
        Dim clrYa As Color = Color.Aqua
        Dim gaihen As String = ","

        ' CT2 is 1 and gaihen is a comma for both label blocks below; both are handed to FormatFY
        ' unchanged. clrYa is the arrow colour given to every DrawYa call.
        Dim CT2 As Integer = 1

        Dim tni As Integer

        ' The first label block depends on the entry that SearchMenNfromJI(0, 0, 0, 0) returns; a
        ' negative result skips both arrows and their labels. Each arrow is Atu.Hanti long in
        ' model units.
        tni = SearchMenNfromJI(0, 0, 0, 0)
        If tni >= 0 Then

            ' This first arrow runs along X from P(0).X, at the Y midway between P(0) and P(2).
            p3p1.X = Men(tni).P(0).X
            p3p1.Y = (Men(tni).P(0).Y + Men(tni).P(2).Y) / 2
            p3p2.X = Men(tni).P(0).X + Atu.Hanti
            p3p2.Y = (Men(tni).P(0).Y + Men(tni).P(2).Y) / 2
            funCal_cvt(p3p1.X, p3p1.Y, PX1, PY1, StrθCos, StrθSin, z_scl, PX2, PY2, pt1.X, pt1.Y)
            funCal_cvt(p3p2.X, p3p2.Y, PX1, PY1, StrθCos, StrθSin, z_scl, PX2, PY2, pt2.X, pt2.Y)

            ' DrawYa gets the same X/Y swap as DrawLine, unlike DrawSunpo. The empty text and
            ' -9999999 are passed as they stand, and the label is drawn separately below with
            ' DrawString.
            If GetIkeihoukou() = 0 Then
                BRINERIACal.DrawYa(pt1.Y, pt1.X, pt2.Y, pt2.X, "", -9999999, 0, clrYa, e, arrangeFlg1, 0, 3)
            Else
                BRINERIACal.DrawYa(pt1.X, pt1.Y, pt2.X, pt2.Y, "", -9999999, 0, clrYa, e, arrangeFlg1, 0, 3)
            End If

            ' The label is Atu.Hanti times 1000, formatted by FormatFY; for Atu.Hanti 0.05 the
            ' value passed is 50. The same string, font, brush and format serve both arrows, and
            ' all of them except the string are disposed at the end of this block.
            label = BRINERIACal.FormatFY(Atu.Hanti * 1000, 0, 0, 0, 0, 0, 0, CT2, gaihen)
            Dim brush As New SolidBrush(Color.Aqua)
            Dim labelLen As Integer = BRINERIACal.LenB(label)

            Dim intChrWidth As Integer
            intChrWidth = 11

            ' A fixed size of 11 in the named face, the same font the second label block uses
            ' further down.
            Dim fnt As Font = New Font("ＭＳ ゴシック", intChrWidth)

            ' テキストのサイズを取得
            Dim sz As SizeF = e.Graphics.MeasureString(label, fnt)
            Dim strW As Double = sz.Width
            ' Getθ receives the converted ends with the same swap as DrawLine, so the angle is
            ' taken from the arrow as it appears on screen.
            If GetIkeihoukou() = 0 Then
                xTheta = BRINERIACal.Getθ(pt1.Y, pt1.X, pt2.Y, pt2.X)
            Else
                xTheta = BRINERIACal.Getθ(pt1.X, pt1.Y, pt2.X, pt2.Y)
            End If

            ' The first test is implied by the second, so only angles strictly between 89 and 91
            ' are changed. For example, 90 becomes 270, which turns the text half a turn, while 89
            ' and 91 are left as they are.
            If xTheta >= 1 And xTheta > 89 And xTheta < 91 Then
                xTheta = xTheta + 180
            End If

            ' When GetIkeihoukou() is 0, the anchor moves to the far end of the arrow, P(0).X +
            ' Atu.Hanti; otherwise it stays at the start.
            If GetIkeihoukou() = 0 Then
                p3p1.X = p3p1.X + Atu.Hanti
            Else
                p3p1.X = p3p1.X
            End If
            p3p1.Y = p3p1.Y
            ' The anchor is converted into xp1 like any other model point, and the label is placed
            ' from xp1 rather than from pt1 or pt2.
            funCal_cvt(p3p1.X, p3p1.Y, PX1, PY1, StrθCos, StrθSin, z_scl, PX2, PY2, xp1.X, xp1.Y)

            Dim format As StringFormat = New StringFormat()
            'StringAlignment()は引数の位置に基づく文字列の配置を示す。

            format.Alignment = StringAlignment.Near

            ' Near alignment puts the start of the text at the anchor, and Far line alignment puts
            ' its bottom edge there. After the rotation, the text therefore sits along one side of
            ' the arrow.
            format.LineAlignment = StringAlignment.Far

            If GetIkeihoukou() = 0 Then

                If StrθFlg = 1 Then
                    e.Graphics.DrawString(label, fnt, Brushes.Black, xp1.Y, xp1.X, format)
                    e.Graphics.DrawString(label, fnt, Brushes.Black, xp1.Y, xp1.X)
                End If
                ' The text is placed by moving the origin to the anchor, rotating by xTheta and
                ' drawing at (0, 0). The undo runs in reverse order, rotate back first and then
                ' translate back. Both calls prepend to the world transform, so this restores it
                ' exactly; skipping either step would leave all later drawing in this paint
                ' shifted or turned.
                e.Graphics.TranslateTransform(xp1.Y, xp1.X)
                e.Graphics.RotateTransform(xTheta)
                If StrθFlg = 1 Then
                    e.Graphics.DrawString(label, fnt, Brushes.Black, 0, 0)
                End If
                e.Graphics.DrawString(label, fnt, brush, 0, 0, format)
                e.Graphics.RotateTransform(-xTheta)
                e.Graphics.TranslateTransform(-xp1.Y, -xp1.X)
            Else
                If StrθFlg = 1 Then
                    e.Graphics.DrawString(label, fnt, Brushes.Black, xp1.X, xp1.Y, format)
                    e.Graphics.DrawString(label, fnt, Brushes.Black, xp1.X, xp1.Y)
                End If
                e.Graphics.TranslateTransform(xp1.X, xp1.Y)
                e.Graphics.RotateTransform(xTheta)
                If StrθFlg = 1 Then
                    e.Graphics.DrawString(label, fnt, Brushes.Black, 0, 0)
                End If
                e.Graphics.DrawString(label, fnt, brush, 0, 0, format)
                e.Graphics.RotateTransform(-xTheta)
                e.Graphics.TranslateTransform(-xp1.X, -xp1.Y)
            End If

            ' Second arrow, along Y from P(0).Y, at the X midway between P(0) and P(1). Its label
            ' reuses the first arrow's string, font, brush and format, and xTheta is recomputed
            ' from this arrow's converted ends.
            p3p1.X = (Men(tni).P(0).X + Men(tni).P(1).X) / 2
            p3p1.Y = Men(tni).P(0).Y
            p3p2.X = (Men(tni).P(0).X + Men(tni).P(1).X) / 2
            p3p2.Y = Men(tni).P(0).Y + Atu.Hanti
            funCal_cvt(p3p1.X, p3p1.Y, PX1, PY1, StrθCos, StrθSin, z_scl, PX2, PY2, pt1.X, pt1.Y)
            funCal_cvt(p3p2.X, p3p2.Y, PX1, PY1, StrθCos, StrθSin, z_scl, PX2, PY2, pt2.X, pt2.Y)
            If GetIkeihoukou() = 0 Then
                BRINERIACal.DrawYa(pt1.Y, pt1.X, pt2.Y, pt2.X, "", -9999999, 0, clrYa, e, arrangeFlg1, 0, 3)
            Else
                BRINERIACal.DrawYa(pt1.X, pt1.Y, pt2.X, pt2.Y, "", -9999999, 0, clrYa, e, arrangeFlg1, 0, 3)
            End If

            If GetIkeihoukou() = 0 Then
                xTheta = BRINERIACal.Getθ(pt1.Y, pt1.X, pt2.Y, pt2.X)
            Else
                xTheta = BRINERIACal.Getθ(pt1.X, pt1.Y, pt2.X, pt2.Y)
            End If

            ' The same flip as for the first arrow: only angles strictly between 89 and 91 get 180
            ' added.
            If xTheta >= 1 And xTheta > 89 And xTheta < 91 Then
                xTheta = xTheta + 180
            End If

            ' The anchor here is the arrow's start in both orientations; p3p1 keeps the values set
            ' above.
            p3p1.X = p3p1.X
            p3p1.Y = p3p1.Y
            funCal_cvt(p3p1.X, p3p1.Y, PX1, PY1, StrθCos, StrθSin, z_scl, PX2, PY2, xp1.X, xp1.Y)

            format.Alignment = StringAlignment.Near

            format.LineAlignment = StringAlignment.Far
            If GetIkeihoukou() = 0 Then

                If StrθFlg = 1 Then
                    e.Graphics.DrawString(label, fnt, Brushes.Black, xp1.Y, xp1.X, format)
                    e.Graphics.DrawString(label, fnt, Brushes.Black, xp1.Y, xp1.X)
                End If
                e.Graphics.TranslateTransform(xp1.Y, xp1.X)
                e.Graphics.RotateTransform(xTheta)
                If StrθFlg = 1 Then
                    e.Graphics.DrawString(label, fnt, Brushes.Black, 0, 0)
                End If
                e.Graphics.DrawString(label, fnt, brush, 0, 0, format)
                e.Graphics.RotateTransform(-xTheta)
                e.Graphics.TranslateTransform(-xp1.Y, -xp1.X)
            Else

                If StrθFlg = 1 Then
                    e.Graphics.DrawString(label, fnt, Brushes.Black, xp1.X, xp1.Y, format)
                    e.Graphics.DrawString(label, fnt, Brushes.Black, xp1.X, xp1.Y)
                End If

                e.Graphics.TranslateTransform(xp1.X, xp1.Y)
                e.Graphics.RotateTransform(xTheta)
                If StrθFlg = 1 Then
                    e.Graphics.DrawString(label, fnt, Brushes.Black, 0, 0)
                End If
                e.Graphics.DrawString(label, fnt, brush, 0, 0, format)
                e.Graphics.RotateTransform(-xTheta)
                e.Graphics.TranslateTransform(-xp1.X, -xp1.Y)
            End If

            ' The brush, font and format are disposed here, so the second label block below has to
            ' create its own.
            brush.Dispose()
            fnt.Dispose()
            format.Dispose()
        End If

        '束,入母屋の場合傾斜ありでも束心を標準とする
        If KType = 3 Or KType = 4 Then
            '基本点の設定,補助線１の描画
            Dim brush As SolidBrush
            ' This block tests the field KType directly rather than GetKtype(). Its brush, font
            ' and format are declared here but created only when a label is drawn.
            Dim intChrWidth As Integer
            Dim fnt As Font
            Dim sz As SizeF
            Dim strW As Double
            Dim format As StringFormat

            ' The loop stops at the first entry with Type 1, a non-zero Zo, and a VNo of RNumA - 1
            ' when Ikei.θ is 90 or less, or 0 when it is larger. If no entry matches, the For loop
            ' leaves ii at MenN, so the ii <= MenN - 1 tests below are false and nothing is drawn.
            For ii = 0 To MenN - 1
                If Ikei.θ <= 90 Then
                    If Men(ii).Type = 1 And Men(ii).Zo <> 0 And Men(ii).VNo = RNumA - 1 Then
                        Exit For
                    End If
                Else
                    If Men(ii).Type = 1 And Men(ii).Zo <> 0 And Men(ii).VNo = 0 Then
                        Exit For
                    End If
                End If
            Next
            If ii <= MenN - 1 Then
                If Men(ii).Zo = 1 Then
                    ' Each Zo from 1 to 7 picks two of the entry's P points. p3p1 is their
                    ' midpoint, and funCal_vrt gets one of the two, the midpoint and Atu.SokuIkei,
                    ' then fills p3p2. The pairs are 1: P1/P3 (P3 given), 2: P0/P1 (P1), 3: P2/P3
                    ' (P2), 4: P1/P2 (P2), 5: P0/P2 (P2), 6: P3/P4 (P3), 7: P1/P4 (P4). Any other
                    ' Zo draws no arrow.
                    p3p1.X = (Men(ii).P(1).X + Men(ii).P(3).X) / 2
                    p3p1.Y = (Men(ii).P(1).Y + Men(ii).P(3).Y) / 2
                    ' The arrow then runs from the midpoint p3p1 to the point funCal_vrt wrote
                    ' into p3p2, and it is converted and drawn like the first two arrows.
                    funCal_vrt(Men(ii).P(3).X, Men(ii).P(3).Y, p3p1.X, p3p1.Y, Atu.SokuIkei, p3p2.X, p3p2.Y)

                    funCal_cvt(p3p1.X, p3p1.Y, PX1, PY1, StrθCos, StrθSin, z_scl, PX2, PY2, pt1.X, pt1.Y)
                    funCal_cvt(p3p2.X, p3p2.Y, PX1, PY1, StrθCos, StrθSin, z_scl, PX2, PY2, pt2.X, pt2.Y)

                    If GetIkeihoukou() = 0 Then
                        BRINERIACal.DrawYa(pt1.Y, pt1.X, pt2.Y, pt2.X, "", -9999999, 0, clrYa, e, arrangeFlg1, 0, 3)
                    Else
                        BRINERIACal.DrawYa(pt1.X, pt1.Y, pt2.X, pt2.Y, "", -9999999, 0, clrYa, e, arrangeFlg1, 0, 3)
                    End If

                ElseIf Men(ii).Zo = 2 Then
                    p3p1.X = (Men(ii).P(0).X + Men(ii).P(1).X) / 2
                    p3p1.Y = (Men(ii).P(0).Y + Men(ii).P(1).Y) / 2
                    funCal_vrt(Men(ii).P(1).X, Men(ii).P(1).Y, p3p1.X, p3p1.Y, Atu.SokuIkei, p3p2.X, p3p2.Y)

                    funCal_cvt(p3p1.X, p3p1.Y, PX1, PY1, StrθCos, StrθSin, z_scl, PX2, PY2, pt1.X, pt1.Y)
                    funCal_cvt(p3p2.X, p3p2.Y, PX1, PY1, StrθCos, StrθSin, z_scl, PX2, PY2, pt2.X, pt2.Y)

                    If GetIkeihoukou() = 0 Then
                        BRINERIACal.DrawYa(pt1.Y, pt1.X, pt2.Y, pt2.X, "", -9999999, 0, clrYa, e, arrangeFlg1, 0, 3)
                    Else
                        BRINERIACal.DrawYa(pt1.X, pt1.Y, pt2.X, pt2.Y, "", -9999999, 0, clrYa, e, arrangeFlg1, 0, 3)
                    End If

                ElseIf Men(ii).Zo = 3 Then
                    p3p1.X = (Men(ii).P(2).X + Men(ii).P(3).X) / 2
                    p3p1.Y = (Men(ii).P(2).Y + Men(ii).P(3).Y) / 2
                    funCal_vrt(Men(ii).P(2).X, Men(ii).P(2).Y, p3p1.X, p3p1.Y, Atu.SokuIkei, p3p2.X, p3p2.Y)

                    funCal_cvt(p3p1.X, p3p1.Y, PX1, PY1, StrθCos, StrθSin, z_scl, PX2, PY2, pt1.X, pt1.Y)
                    funCal_cvt(p3p2.X, p3p2.Y, PX1, PY1, StrθCos, StrθSin, z_scl, PX2, PY2, pt2.X, pt2.Y)

                    If GetIkeihoukou() = 0 Then
                        BRINERIACal.DrawYa(pt1.Y, pt1.X, pt2.Y, pt2.X, "", -9999999, 0, clrYa, e, arrangeFlg1, 0, 3)
                    Else
                        BRINERIACal.DrawYa(pt1.X, pt1.Y, pt2.X, pt2.Y, "", -9999999, 0, clrYa, e, arrangeFlg1, 0, 3)
                    End If
                ElseIf Men(ii).Zo = 4 Then
                    p3p1.X = (Men(ii).P(1).X + Men(ii).P(2).X) / 2
                    p3p1.Y = (Men(ii).P(1).Y + Men(ii).P(2).Y) / 2
                    funCal_vrt(Men(ii).P(2).X, Men(ii).P(2).Y, p3p1.X, p3p1.Y, Atu.SokuIkei, p3p2.X, p3p2.Y)

                    funCal_cvt(p3p1.X, p3p1.Y, PX1, PY1, StrθCos, StrθSin, z_scl, PX2, PY2, pt1.X, pt1.Y)
                    funCal_cvt(p3p2.X, p3p2.Y, PX1, PY1, StrθCos, StrθSin, z_scl, PX2, PY2, pt2.X, pt2.Y)

                    If GetIkeihoukou() = 0 Then
                        BRINERIACal.DrawYa(pt1.Y, pt1.X, pt2.Y, pt2.X, "", -9999999, 0, clrYa, e, arrangeFlg1, 0, 3)
                    Else
                        BRINERIACal.DrawYa(pt1.X, pt1.Y, pt2.X, pt2.Y, "", -9999999, 0, clrYa, e, arrangeFlg1, 0, 3)
                    End If


                ElseIf Men(ii).Zo = 5 Then
                    p3p1.X = (Men(ii).P(0).X + Men(ii).P(2).X) / 2
                    p3p1.Y = (Men(ii).P(0).Y + Men(ii).P(2).Y) / 2
                    funCal_vrt(Men(ii).P(2).X, Men(ii).P(2).Y, p3p1.X, p3p1.Y, Atu.SokuIkei, p3p2.X, p3p2.Y)

                    funCal_cvt(p3p1.X, p3p1.Y, PX1, PY1, StrθCos, StrθSin, z_scl, PX2, PY2, pt1.X, pt1.Y)
                    funCal_cvt(p3p2.X, p3p2.Y, PX1, PY1, StrθCos, StrθSin, z_scl, PX2, PY2, pt2.X, pt2.Y)

                    If GetIkeihoukou() = 0 Then
                        BRINERIACal.DrawYa(pt1.Y, pt1.X, pt2.Y, pt2.X, "", -9999999, 0, clrYa, e, arrangeFlg1, 0, 3)
                    Else
                        BRINERIACal.DrawYa(pt1.X, pt1.Y, pt2.X, pt2.Y, "", -9999999, 0, clrYa, e, arrangeFlg1, 0, 3)
                    End If
                ElseIf Men(ii).Zo = 6 Then
                    p3p1.X = (Men(ii).P(3).X + Men(ii).P(4).X) / 2
                    p3p1.Y = (Men(ii).P(3).Y + Men(ii).P(4).Y) / 2
                    funCal_vrt(Men(ii).P(3).X, Men(ii).P(3).Y, p3p1.X, p3p1.Y, Atu.SokuIkei, p3p2.X, p3p2.Y)

                    funCal_cvt(p3p1.X, p3p1.Y, PX1, PY1, StrθCos, StrθSin, z_scl, PX2, PY2, pt1.X, pt1.Y)
                    funCal_cvt(p3p2.X, p3p2.Y, PX1, PY1, StrθCos, StrθSin, z_scl, PX2, PY2, pt2.X, pt2.Y)

                    If GetIkeihoukou() = 0 Then
                        BRINERIACal.DrawYa(pt1.Y, pt1.X, pt2.Y, pt2.X, "", -9999999, 0, clrYa, e, arrangeFlg1, 0, 3)
                    Else
                        BRINERIACal.DrawYa(pt1.X, pt1.Y, pt2.X, pt2.Y, "", -9999999, 0, clrYa, e, arrangeFlg1, 0, 3)
                    End If
                ElseIf Men(ii).Zo = 7 Then
                    p3p1.X = (Men(ii).P(1).X + Men(ii).P(4).X) / 2
                    p3p1.Y = (Men(ii).P(1).Y + Men(ii).P(4).Y) / 2
                    funCal_vrt(Men(ii).P(4).X, Men(ii).P(4).Y, p3p1.X, p3p1.Y, Atu.SokuIkei, p3p2.X, p3p2.Y)

                    funCal_cvt(p3p1.X, p3p1.Y, PX1, PY1, StrθCos, StrθSin, z_scl, PX2, PY2, pt1.X, pt1.Y)
                    funCal_cvt(p3p2.X, p3p2.Y, PX1, PY1, StrθCos, StrθSin, z_scl, PX2, PY2, pt2.X, pt2.Y)

                    If GetIkeihoukou() = 0 Then
                        BRINERIACal.DrawYa(pt1.Y, pt1.X, pt2.Y, pt2.X, "", -9999999, 0, clrYa, e, arrangeFlg1, 0, 3)
                    Else
                        BRINERIACal.DrawYa(pt1.X, pt1.Y, pt2.X, pt2.Y, "", -9999999, 0, clrYa, e, arrangeFlg1, 0, 3)
                    End If

                End If
            End If

            ' AndAlso stops before Men(ii) is read when no entry was found and ii equals MenN. The
            ' Zo range limits the label to the cases above, which set pt1 and pt2 for this entry;
            ' without it, pt1 and pt2 would still hold the second arrow's points from the first
            ' label block.
            If ii <= MenN - 1 AndAlso Men(ii).Zo >= 1 AndAlso Men(ii).Zo <= 7 Then
            If GetIkeihoukou() = 0 Then
                xTheta = BRINERIACal.Getθ(pt1.Y, pt1.X, pt2.Y, pt2.X)
            Else
                xTheta = BRINERIACal.Getθ(pt1.X, pt1.Y, pt2.X, pt2.Y)
            End If


            Dim labelLen As Integer
            ' The label is Atu.SokuIkei times 1000. A new brush, font and format are created here
            ' on each paint and disposed at the end of this If.
            label = BRINERIACal.FormatFY(Atu.SokuIkei * 1000, 0, 0, 0, 0, 0, 0, CT2, gaihen)
            brush = New SolidBrush(Color.Aqua)

            labelLen = BRINERIACal.LenB(label)
            intChrWidth = 11

            fnt = New Font("ＭＳ ゴシック", intChrWidth)
            sz = e.Graphics.MeasureString(label, fnt)
            strW = sz.Width

            ' The same flip as in the first label block: only angles strictly between 89 and 91
            ' get 180 added.
            If xTheta >= 1 And xTheta > 89 And xTheta < 91 Then
                xTheta = xTheta + 180
            End If

            ' Unlike the first block, the anchor comes from the converted screen points.
            ' funCal_hrz gets pt1, the midpoint of pt1 and pt2, and half the measured text width,
            ' and writes into xp1. The half width is negative when Ikei.θ is 90 or less and
            ' positive otherwise; for a label 40 wide the value passed is -20 or 20.
            If Ikei.θ <= 90 Then
                funCal_hrz(pt1.X, pt1.Y, (pt2.X + pt1.X) / 2, (pt2.Y + pt1.Y) / 2, -strW / 2, xp1.X, xp1.Y)
            Else
                funCal_hrz(pt1.X, pt1.Y, (pt2.X + pt1.X) / 2, (pt2.Y + pt1.Y) / 2, strW / 2, xp1.X, xp1.Y)
            End If

            ' A fresh StringFormat with the same Near and Far alignment as the first block, so the
            ' start and bottom edge of the text sit at the anchor.
            format = New StringFormat()

            format.Alignment = StringAlignment.Near
            format.LineAlignment = StringAlignment.Far
            If GetIkeihoukou() = 0 Then
                If StrθFlg = 1 Then
                    e.Graphics.DrawString(label, fnt, Brushes.Black, xp1.Y, xp1.X, format)
                    e.Graphics.DrawString(label, fnt, Brushes.Black, xp1.Y, xp1.X)
                End If
                ' The same translate, rotate, draw, rotate back, translate back sequence as above,
                ' kept in reverse order so the transform is back to its starting state when the
                ' handler ends.
                e.Graphics.TranslateTransform(xp1.Y, xp1.X)
                e.Graphics.RotateTransform(xTheta)
                If StrθFlg = 1 Then
                    e.Graphics.DrawString(label, fnt, Brushes.Black, 0, 0)
                End If
                e.Graphics.DrawString(label, fnt, brush, 0, 0, format)
                e.Graphics.RotateTransform(-xTheta)
                e.Graphics.TranslateTransform(-xp1.Y, -xp1.X)
            Else
                If StrθFlg = 1 Then
                    e.Graphics.DrawString(label, fnt, Brushes.Black, xp1.X, xp1.Y, format)
                    e.Graphics.DrawString(label, fnt, Brushes.Black, xp1.X, xp1.Y)
                End If
                e.Graphics.TranslateTransform(xp1.X, xp1.Y)
                e.Graphics.RotateTransform(xTheta)
                If StrθFlg = 1 Then
                    e.Graphics.DrawString(label, fnt, Brushes.Black, 0, 0)
                End If
                e.Graphics.DrawString(label, fnt, brush, 0, 0, format)
                e.Graphics.RotateTransform(-xTheta)
                e.Graphics.TranslateTransform(-xp1.X, -xp1.Y)
            End If
            brush.Dispose()
            fnt.Dispose()
            format.Dispose()
            End If

        End If

        ' Only the pen is disposed here; the label blocks disposed their own brushes, fonts and
        ' formats. The shared Pens.Yellow and Brushes.Black are never disposed in this handler.
        pen.Dispose()
    End Sub

End Class
