Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' This paints the cross-section from the model values and the text boxes, passing every model
    ''' point through funCal_cvt before drawing. For type 2 it also writes Keisya values.
    ''' </summary>
    Private Sub PictureBox4_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles PictureBox4.Paint
        ' FGPen is the white pen for every outline, side, fender and row line. Dimension text and
        ' lines go through DrawSunpo, and the C, G and M marks use aqua instead.
        Dim FGPen As System.Drawing.Pen

        ' These four midpoints are computed once per paint and passed unchanged to every
        ' funCal_cvt call, so all points in one paint share the same centre. For example, x_min =
        ' 0 and x_max = 10 give mXmid = 5.
        Dim mXmid, mYmid, mZYmid, mZXmid As Double

        ' ScanW is set to 1 before the C, G and M dimensions along KihonPF3.Y, and to 0 before the
        ' chains along the mat edge. ScanCnt walks the rows of the width chain, and ScanH is
        ' passed where those chains would otherwise pass HeiraiH.
        Dim ScanH, ScanW, ScanCnt As Integer
        ' Sunpo_Disp is zeroed once per paint and passed to every DrawSunpo call. It is copied
        ' into HeiraiH before each width-chain group, so any value DrawSunpo leaves in it carries
        ' into those later groups.
        Dim Sunpo_Disp As Integer
        Dim Kmin, Kzure As Double        '脚高(左、右)
        Dim aMat As Double      'マット厚

        ' aDst_tmp holds the fender tip X from GetFuSentan. The right side fills it first and the
        ' left side overwrites it, so each side block must read it only after its own GetFuSentan
        ' call.
        Dim aDst_tmp As Double

        ' These are fixed per paint by aMuki and fed to every conversion together with z_scl.
        Dim cos_th, sin_th As Double
        ' Pt0 and Pt1 are the model-space ends of the segment being drawn; each block overwrites
        ' both fields before converting. PtF0 and PtF1 receive the converted ends, and the draw
        ' calls read them with Y as screen x and X as screen y.
        Dim Pt0, Pt1 As Hensu.PointF_
        Dim PtF0, PtF1 As Hensu.PointF_
        ' PtS0 and PtS1 are extra model points at another Y that some dimensions pass to DrawSunpo
        ' after conversion into PtT0 and PtT1. Calls without them pass zeros and a final argument
        ' of 0.
        Dim PtS0, PtS1 As Hensu.PointF_
        Dim PtT0, PtT1 As Hensu.PointF_

        ' c2_P and c3_P carry the two slope start points out of the row loop. Only the last pass
        ' of a type 2 paint assigns them, and the block after the loop reads them and stores them
        ' in Keisya.
        Dim c2_P, c3_P As Hensu.PointF_

        Dim aSunpo As Double
        Dim aStr As String

        ' xx is the one System.Drawing.PointF here, built by hand from a converted point with X
        ' and Y swapped, and handed to Draw_SuiiMark.
        Dim xx As System.Drawing.PointF

        ' A return of -1 from SunpoCheck(0) skips all drawing.
        If -1 = SunpoCheck(0) Then
            ' This exit comes before any pen, brush or font is created, so nothing needs disposing
            ' on this path.
            Exit Sub
        End If
        ' When every component of both Result(3).G and Result(3).C is within 0.001 of zero, the
        ' Case True branch draws nothing. The picture stays empty until those results are
        ' non-zero.
        Select Case (Math.Abs(Hensu.Result(3).G.X) < 0.001 And Math.Abs(Hensu.Result(3).G.Y) < 0.001 And Math.Abs(Hensu.Result(3).G.Z) < 0.001) And (Math.Abs(Hensu.Result(3).C.X) < 0.001 And Math.Abs(Hensu.Result(3).C.Y) < 0.001 And Math.Abs(Hensu.Result(3).C.Z) < 0.001)

            ' With no result yet, none of the outline, the Keisya updates or the dimensions run.
            Case True

            ' GetKtype() and GetRNumA() are called again at each test instead of being cached, so
            ' every branch below reads their current values.
            Case Else

                ' The yellow rectangle follows the stored mouse corners while Raver_DispSW is set.
                If Raver_DispSW = True Then
                    ' The rectangle goes through the corners (xa,ya), (xa,yb), (xb,yb) and (xb,ya)
                    ' in screen pixels, without funCal_cvt. It is drawn first, so later white
                    ' lines paint over it.
                    e.Graphics.DrawLine(System.Drawing.Pens.Yellow, Mouse_xa, Mouse_ya, Mouse_xa, Mouse_yb)
                    e.Graphics.DrawLine(System.Drawing.Pens.Yellow, Mouse_xa, Mouse_yb, Mouse_xb, Mouse_yb)
                    e.Graphics.DrawLine(System.Drawing.Pens.Yellow, Mouse_xb, Mouse_yb, Mouse_xb, Mouse_ya)
                    e.Graphics.DrawLine(System.Drawing.Pens.Yellow, Mouse_xb, Mouse_ya, Mouse_xa, Mouse_ya)
                End If


                '寸法取得
                FGPen = New System.Drawing.Pen(System.Drawing.Color.White)


                '脚高         'KoashiHengaku
                Kmin = Marume.funMarume(Val(TxtKH.Text), 0.001, 0)
                ' Kzure starts equal to Kmin; only types 1 and 4 read a separate height from
                ' TxtYH. Val gives 0 for text that does not start with a number, so an empty box
                ' means height 0.
                Kzure = Kmin

                ' Types 1 and 4 are handled alike throughout this paint, as are types 0 and 3.
                ' Type 2 gets the Keisya slope, and any other value falls into the same Else
                ' branches as type 2.
                If GetKtype() = 1 Or GetKtype() = 4 Then
                    ' The YH box is rounded to a 0.001 step in the same way as TxtKH, so the
                    ' 0.0001 comparisons below only see real differences between the two heights.
                    Kzure = Marume.funMarume(Val(TxtYH.Text), 0.001, 0)
                End If

                ' A mat thickness of 0.0001 or less skips the mat rectangle below.
                aMat = Marume.funMarume(Val(TxtMat.Text), 0.001, 0)

                ' The y-range midpoint is computed the same way, as the average of its two bounds.
                mXmid = (x_min + x_max) / 2
                mYmid = (y_min + y_max) / 2

                ' The zy and zx midpoints are passed to funCal_cvt as separate arguments after
                ' z_scl.
                mZYmid = (zy_min + zy_max) / 2
                mZXmid = ((zx_min + zx_max) / 2)

                '向き            'VKSITA
                Dim aMuki As Double

                ' aMuki is fixed at 180, so cos_th and sin_th are the same on every paint.
                aMuki = 180.0# 'VKSITA()
                ' Both values are computed from the fixed aMuki, so all conversions in this paint
                ' use the same rotation.
                cos_th = Math.Cos(Radians(aMuki))
                sin_th = Math.Sin(Radians(aMuki))

                '防具縁

                Sunpo_Disp = 0

                'ある
                If aMat > 0.0001 Then

                    ' The mat spans from X = -aMat to X = 0 across the full fender-inclusive
                    ' width, KihonPF1.Y to KihonPF3.Y. For example, aMat = 0.05 gives a strip from
                    ' -0.05 to 0.
                    Pt0.X = -aMat
                    Pt0.Y = KihonPF1.Y
                    Pt1.X = 0
                    Pt1.Y = KihonPF3.Y

                    ' Model X runs along the screen's vertical axis. Every draw call passes the
                    ' converted Y as the screen x and the converted X as the screen y.
                    funCal_cvt(Pt0.X, Pt0.Y, mXmid, mYmid, cos_th, sin_th, z_scl, mZYmid, mZXmid, PtF0.X, PtF0.Y)
                    ' Both corners are converted with identical arguments, so the rectangle's size
                    ' on screen is the converted difference of the two corners.
                    funCal_cvt(Pt1.X, Pt1.Y, mXmid, mYmid, cos_th, sin_th, z_scl, mZYmid, mZXmid, PtF1.X, PtF1.Y)

                    ' Abs keeps width and height non-negative whichever converted corner is
                    ' larger.
                    e.Graphics.DrawRectangle(FGPen, CInt(PtF1.Y), CInt(PtF1.X), CInt(System.Math.Abs(PtF1.Y - PtF0.Y)), CInt(System.Math.Abs(PtF1.X - PtF0.X)))
                End If


                '水平線 2022/09/29
                Pt0.X = 0
                ' This line at X = 0 spans the fender-inclusive width and is drawn with or without
                ' a mat. Fender and row lines below start from X = 0 so that they meet it.
                Pt0.Y = KihonPF1.Y
                Pt1.X = Pt0.X
                Pt1.Y = KihonPF3.Y

                funCal_cvt(Pt0.X, Pt0.Y, mXmid, mYmid, cos_th, sin_th, z_scl, mZYmid, mZXmid, PtF0.X, PtF0.Y)
                funCal_cvt(Pt1.X, Pt1.Y, mXmid, mYmid, cos_th, sin_th, z_scl, mZYmid, mZXmid, PtF1.X, PtF1.Y)

                ' This is the base line; the mat rectangle, when present, ends on the same X = 0.
                e.Graphics.DrawLine(FGPen, CInt(PtF0.Y), CInt(PtF0.X), CInt(PtF1.Y), CInt(PtF1.X))

                ' SetKP1 reads Keisya.VDash, so SetVDash must run first. All three calls must
                ' happen before VMae, VDash, VK1, KP1 or VDashHanti are read further down in this
                ' paint.
                If GetKtype() = 2 Then
                    Keisya.SetVDash(Atu.Mae)
                    Keisya.SetKP1(Keisya.VDash)
                    Keisya.SetVDashHanti(Atu.Hanti)
                End If

                ' For types 0 and 3, one vertical at Kmin spans the body width KihonP1.Y to
                ' KihonP3.Y. That is narrower than the fender-inclusive span used by the base
                ' line.
                If GetKtype() = 0 Or GetKtype() = 3 Then
                    Pt0.X = Kmin
                    Pt0.Y = KihonP1.Y
                    Pt1.X = Kmin
                    Pt1.Y = KihonP3.Y

                    funCal_cvt(Pt0.X, Pt0.Y, mXmid, mYmid, cos_th, sin_th, z_scl, mZYmid, mZXmid, PtF0.X, PtF0.Y)
                    funCal_cvt(Pt1.X, Pt1.Y, mXmid, mYmid, cos_th, sin_th, z_scl, mZYmid, mZXmid, PtF1.X, PtF1.Y)

                    e.Graphics.DrawLine(FGPen, CInt(PtF0.Y), CInt(PtF0.X), CInt(PtF1.Y), CInt(PtF1.X))

                ElseIf GetKtype() = 1 Or GetKtype() = 4 Then
                    ' With a single row, the whole side is one vertical line at Kzure.
                    If GetRNumA() = 1 Then
                        ' The single row takes the YH height Kzure for its full width; Kmin plays
                        ' no part in the side line here.
                        Pt0.X = Kzure
                        Pt0.Y = KihonP1.Y
                        Pt1.X = Kzure
                        Pt1.Y = KihonP3.Y
                        funCal_cvt(Pt0.X, Pt0.Y, mXmid, mYmid, cos_th, sin_th, z_scl, mZYmid, mZXmid, PtF0.X, PtF0.Y)
                        funCal_cvt(Pt1.X, Pt1.Y, mXmid, mYmid, cos_th, sin_th, z_scl, mZYmid, mZXmid, PtF1.X, PtF1.Y)

                        e.Graphics.DrawLine(FGPen, CInt(PtF0.Y), CInt(PtF0.X), CInt(PtF1.Y), CInt(PtF1.X))
                    Else
                        ' With several rows the side is split: Kmin up to the second-to-last row
                        ' edge, then Kzure from there to KihonP3.Y.
                        Pt0.X = Kmin
                        ' The Kmin segment starts at the KihonP1.Y end; its other end depends on
                        ' whether Kzure is a real step above Kmin.
                        Pt0.Y = KihonP1.Y
                        Pt1.X = Kmin
                        ' The 0.0001 tolerance keeps equal heights from counting as a step.
                        ' Without a step, the vertical runs past the row edge by Atu.KouY.
                        If Kzure > Kmin + 0.0001 Then
                            ' With a step, the Kmin segment ends exactly at the second-to-last
                            ' row's edge 0. The row loop then draws the horizontal out to Kzure
                            ' there.
                            Pt1.Y = GetKaku(GetRNumA() - 2, 0, 0)
                        Else
                            Pt1.Y = GetKaku(GetRNumA() - 2, 0, 0) + Atu.KouY
                        End If

                        funCal_cvt(Pt0.X, Pt0.Y, mXmid, mYmid, cos_th, sin_th, z_scl, mZYmid, mZXmid, PtF0.X, PtF0.Y)
                        funCal_cvt(Pt1.X, Pt1.Y, mXmid, mYmid, cos_th, sin_th, z_scl, mZYmid, mZXmid, PtF1.X, PtF1.Y)
                        e.Graphics.DrawLine(FGPen, CInt(PtF0.Y), CInt(PtF0.X), CInt(PtF1.Y), CInt(PtF1.X))

                        ' This second segment starts at the same Y where the first one ended, so
                        ' the side stays continuous whichever branch chose that Y.
                        Pt0.X = Kzure
                        If Kzure > Kmin + 0.0001 Then
                            Pt0.Y = GetKaku(GetRNumA() - 2, 0, 0)
                        Else
                            Pt0.Y = GetKaku(GetRNumA() - 2, 0, 0) + Atu.KouY
                        End If

                        Pt1.X = Kzure
                        ' The Kzure segment always ends at KihonP3.Y, the same end that the
                        ' single-row case uses.
                        Pt1.Y = KihonP3.Y

                        funCal_cvt(Pt0.X, Pt0.Y, mXmid, mYmid, cos_th, sin_th, z_scl, mZYmid, mZXmid, PtF0.X, PtF0.Y)
                        funCal_cvt(Pt1.X, Pt1.Y, mXmid, mYmid, cos_th, sin_th, z_scl, mZYmid, mZXmid, PtF1.X, PtF1.Y)
                        e.Graphics.DrawLine(FGPen, CInt(PtF0.Y), CInt(PtF0.X), CInt(PtF1.Y), CInt(PtF1.X))
                    End If

                Else
                    '側屋根(前)     'KoashiHmae
                    Pt0.X = Kmin
                    Pt0.Y = KihonP1.Y
                    Pt1.X = Kmin
                    ' For type 2 and any type not listed above, the side stops HMae short of
                    ' KihonP3.Y. The slanted line after the row loop closes that gap from (Kmin -
                    ' VMae, KihonP3.Y) up to this end.
                    Pt1.Y = KihonP3.Y - Keisya.HMae
                    funCal_cvt(Pt0.X, Pt0.Y, mXmid, mYmid, cos_th, sin_th, z_scl, mZYmid, mZXmid, PtF0.X, PtF0.Y)
                    funCal_cvt(Pt1.X, Pt1.Y, mXmid, mYmid, cos_th, sin_th, z_scl, mZYmid, mZXmid, PtF1.X, PtF1.Y)
                    e.Graphics.DrawLine(FGPen, CInt(PtF0.Y), CInt(PtF0.X), CInt(PtF1.Y), CInt(PtF1.X))
                End If

                '進出
                If 1 = GetKtype() Or 4 = GetKtype() Then
                    ' Kmin is reloaded here, at 285, twice per loop pass and at 607. Each block
                    ' uses the value set just before it, so moving a block changes the heights it
                    ' draws.
                    Kmin = Marume.funMarume(Val(TxtYH.Text), 0.001, 0)
                Else
                    ' Types 0, 2 and 3 keep the KH height, which is also where their side line was
                    ' drawn. The right-side horizontals below therefore end on that side line.
                    Kmin = Marume.funMarume(Val(TxtKH.Text), 0.001, 0)
                End If

                '扶        'Bar_Fuchi
                If 0 <= GetFuType(0) Then      '右

                    ' A non-negative GetFuType(0) means a right fender is drawn; a negative value
                    ' skips to the plain base horizontal. aDst_tmp2 is only used by fender types
                    ' other than 0.
                    aDst_tmp = GetFuSentan(0)
                    Dim aDst_tmp2 As Double = GetFuTukene(0)
                    Dim aFuHanti As Double

                    aFuHanti = GetFuHanti(0)

                    ' The fender's outer edge runs along KihonPF3.Y from the base line at X = 0
                    ' out to the tip.
                    Pt0.X = 0
                    Pt0.Y = KihonPF3.Y
                    Pt1.X = aDst_tmp
                    Pt1.Y = Pt0.Y

                    funCal_cvt(Pt0.X, Pt0.Y, mXmid, mYmid, cos_th, sin_th, z_scl, mZYmid, mZXmid, PtF0.X, PtF0.Y)
                    funCal_cvt(Pt1.X, Pt1.Y, mXmid, mYmid, cos_th, sin_th, z_scl, mZYmid, mZXmid, PtF1.X, PtF1.Y)
                    e.Graphics.DrawLine(FGPen, CInt(PtF0.Y), CInt(PtF0.X), CInt(PtF1.Y), CInt(PtF1.X))

                    ' Type 0 draws a vertical from KihonPF3.Y, a cut with equal offsets of
                    ' aFuHanti in X and Y, then a horizontal to Kmin. Other non-negative types
                    ' draw one slanted line from aDst_tmp to aDst_tmp2.
                    If 0 = GetFuType(0) Then

                        ' Example: a tip at 0.3 and aFuHanti = 0.05 give a vertical from
                        ' KihonPF3.Y to KihonP3.Y + 0.05, then a cut to (0.35, KihonP3.Y), then a
                        ' horizontal from 0.35 to Kmin.
                        Pt0.X = aDst_tmp
                        Pt0.Y = KihonPF3.Y
                        Pt1.X = Pt0.X
                        Pt1.Y = KihonP3.Y + aFuHanti


                        funCal_cvt(Pt0.X, Pt0.Y, mXmid, mYmid, cos_th, sin_th, z_scl, mZYmid, mZXmid, PtF0.X, PtF0.Y)
                        funCal_cvt(Pt1.X, Pt1.Y, mXmid, mYmid, cos_th, sin_th, z_scl, mZYmid, mZXmid, PtF1.X, PtF1.Y)
                        e.Graphics.DrawLine(FGPen, CInt(PtF0.Y), CInt(PtF0.X), CInt(PtF1.Y), CInt(PtF1.X))

                        Pt0.X = aDst_tmp
                        Pt0.Y = KihonP3.Y + aFuHanti
                        ' The cut moves +aFuHanti in X and -aFuHanti in Y, landing on KihonP3.Y
                        ' where the horizontal starts.
                        Pt1.X = aDst_tmp + aFuHanti
                        Pt1.Y = KihonP3.Y

                        funCal_cvt(Pt0.X, Pt0.Y, mXmid, mYmid, cos_th, sin_th, z_scl, mZYmid, mZXmid, PtF0.X, PtF0.Y)
                        funCal_cvt(Pt1.X, Pt1.Y, mXmid, mYmid, cos_th, sin_th, z_scl, mZYmid, mZXmid, PtF1.X, PtF1.Y)
                        e.Graphics.DrawLine(FGPen, CInt(PtF0.Y), CInt(PtF0.X), CInt(PtF1.Y), CInt(PtF1.X))

                        ' For type 2, the horizontal stops short of Kmin by Keisya.VMae.
                        If Not GetKtype() = 2 Then
                            ' The horizontal starts at the end of the cut, so the three segments
                            ' form one connected path.
                            Pt0.X = aDst_tmp + aFuHanti
                            Pt0.Y = KihonP3.Y
                            Pt1.X = Kmin
                            Pt1.Y = Pt0.Y
                        Else
                            Pt0.X = aDst_tmp + aFuHanti
                            Pt0.Y = KihonP3.Y
                            ' For type 2, ending at Kmin - VMae meets the start of the slanted
                            ' line that runs from there to the side line.
                            Pt1.X = Kmin - Keisya.VMae
                            Pt1.Y = Pt0.Y
                        End If

                        funCal_cvt(Pt0.X, Pt0.Y, mXmid, mYmid, cos_th, sin_th, z_scl, mZYmid, mZXmid, PtF0.X, PtF0.Y)
                        funCal_cvt(Pt1.X, Pt1.Y, mXmid, mYmid, cos_th, sin_th, z_scl, mZYmid, mZXmid, PtF1.X, PtF1.Y)
                        e.Graphics.DrawLine(FGPen, CInt(PtF0.Y), CInt(PtF0.X), CInt(PtF1.Y), CInt(PtF1.X))
                    Else
                        ' Non-zero fender types replace the vertical and the cut with one straight
                        ' line from the tip on KihonPF3.Y to aDst_tmp2 on KihonP3.Y.
                        Pt0.X = aDst_tmp
                        Pt0.Y = KihonPF3.Y
                        Pt1.X = aDst_tmp2
                        Pt1.Y = KihonP3.Y

                        funCal_cvt(Pt0.X, Pt0.Y, mXmid, mYmid, cos_th, sin_th, z_scl, mZYmid, mZXmid, PtF0.X, PtF0.Y)
                        funCal_cvt(Pt1.X, Pt1.Y, mXmid, mYmid, cos_th, sin_th, z_scl, mZYmid, mZXmid, PtF1.X, PtF1.Y)
                        e.Graphics.DrawLine(FGPen, CInt(PtF0.Y), CInt(PtF0.X), CInt(PtF1.Y), CInt(PtF1.X))

                        If Not GetKtype() = 2 Then
                            ' The horizontal continues from aDst_tmp2, where the slanted line
                            ' ended.
                            Pt0.X = aDst_tmp2
                            Pt0.Y = KihonP3.Y
                            Pt1.X = Kmin
                            Pt1.Y = Pt0.Y
                        Else
                            Pt0.X = aDst_tmp2
                            Pt0.Y = KihonP3.Y
                            ' Type 2 is pulled in by VMae here as well, so it ends at the start of
                            ' the same slanted line as in the type 0 fender case.
                            Pt1.X = Kmin - Keisya.VMae
                            Pt1.Y = Pt0.Y
                        End If


                        funCal_cvt(Pt0.X, Pt0.Y, mXmid, mYmid, cos_th, sin_th, z_scl, mZYmid, mZXmid, PtF0.X, PtF0.Y)
                        funCal_cvt(Pt1.X, Pt1.Y, mXmid, mYmid, cos_th, sin_th, z_scl, mZYmid, mZXmid, PtF1.X, PtF1.Y)
                        e.Graphics.DrawLine(FGPen, CInt(PtF0.Y), CInt(PtF0.X), CInt(PtF1.Y), CInt(PtF1.X))
                    End If
                Else

                    ' Without a right fender, the horizontal lies on KihonPF3.Y instead of
                    ' KihonP3.Y, starting at X = 0.
                    If Not GetKtype() = 2 Then
                        Pt0.X = 0
                        Pt0.Y = KihonPF3.Y
                        Pt1.X = Kmin
                        Pt1.Y = KihonPF3.Y
                    Else
                        Pt0.X = 0
                        Pt0.Y = KihonPF3.Y
                        Pt1.X = Kmin - Keisya.VMae
                        Pt1.Y = KihonPF3.Y
                    End If

                    funCal_cvt(Pt0.X, Pt0.Y, mXmid, mYmid, cos_th, sin_th, z_scl, mZYmid, mZXmid, PtF0.X, PtF0.Y)
                    funCal_cvt(Pt1.X, Pt1.Y, mXmid, mYmid, cos_th, sin_th, z_scl, mZYmid, mZXmid, PtF1.X, PtF1.Y)
                    e.Graphics.DrawLine(FGPen, CInt(PtF0.Y), CInt(PtF0.X), CInt(PtF1.Y), CInt(PtF1.X))
                End If

                ' For the left side, types 1 and 4 use the YH height only when there is a single
                ' row.
                If 1 = GetKtype() Or 4 = GetKtype() Then
                    ' Types 1 and 4 with several rows put Kzure on the KihonP3.Y side of the side
                    ' line. The left end is therefore at the KH height, which matches the Kmin
                    ' segment drawn there.
                    If GetRNumA() = 1 Then
                        Kmin = Marume.funMarume(Val(TxtYH.Text), 0.001, 0)
                    Else
                        Kmin = Marume.funMarume(Val(TxtKH.Text), 0.001, 0)
                    End If
                Else
                    ' All other types use the KH height on the left, which matches their side line
                    ' at KihonP1.Y.
                    Kmin = Marume.funMarume(Val(TxtKH.Text), 0.001, 0)
                End If


                '扶        'Bar_Fuchi
                If 0 <= GetFuType(1) Then      '左
                    ' GetFuType(1), GetFuSentan(1), GetFuTukene(1) and GetFuHanti(1) are the
                    ' left-side counterparts of index 0. Their results overwrite the right side's
                    ' aDst_tmp.
                    aDst_tmp = GetFuSentan(1)
                    Dim aDst_tmp2 As Double = GetFuTukene(1)
                    Dim aFuHanti As Double

                    aFuHanti = GetFuHanti(1)

                    Pt0.X = 0
                    Pt0.Y = KihonPF1.Y
                    Pt1.X = aDst_tmp
                    Pt1.Y = Pt0.Y

                    funCal_cvt(Pt0.X, Pt0.Y, mXmid, mYmid, cos_th, sin_th, z_scl, mZYmid, mZXmid, PtF0.X, PtF0.Y)
                    funCal_cvt(Pt1.X, Pt1.Y, mXmid, mYmid, cos_th, sin_th, z_scl, mZYmid, mZXmid, PtF1.X, PtF1.Y)
                    e.Graphics.DrawLine(FGPen, CInt(PtF0.Y), CInt(PtF0.X), CInt(PtF1.Y), CInt(PtF1.X))

                    ' This mirrors the right side; the aFuHanti offsets are subtracted from
                    ' KihonP1.Y instead of added.
                    If 0 = GetFuType(1) Then
                        ' Unlike the right side, the left horizontals below have no type 2 VMae
                        ' shortening and always reach Kmin.
                        Pt0.X = aDst_tmp
                        Pt0.Y = KihonPF1.Y
                        Pt1.X = Pt0.X
                        Pt1.Y = KihonP1.Y - aFuHanti


                        funCal_cvt(Pt0.X, Pt0.Y, mXmid, mYmid, cos_th, sin_th, z_scl, mZYmid, mZXmid, PtF0.X, PtF0.Y)
                        funCal_cvt(Pt1.X, Pt1.Y, mXmid, mYmid, cos_th, sin_th, z_scl, mZYmid, mZXmid, PtF1.X, PtF1.Y)
                        e.Graphics.DrawLine(FGPen, CInt(PtF0.Y), CInt(PtF0.X), CInt(PtF1.Y), CInt(PtF1.X))

                        Pt0.X = aDst_tmp
                        Pt0.Y = KihonP1.Y - aFuHanti
                        ' The cut reaches KihonP1.Y at X = aDst_tmp + aFuHanti, where the next
                        ' horizontal starts.
                        Pt1.X = aDst_tmp + aFuHanti
                        Pt1.Y = KihonP1.Y

                        funCal_cvt(Pt0.X, Pt0.Y, mXmid, mYmid, cos_th, sin_th, z_scl, mZYmid, mZXmid, PtF0.X, PtF0.Y)
                        funCal_cvt(Pt1.X, Pt1.Y, mXmid, mYmid, cos_th, sin_th, z_scl, mZYmid, mZXmid, PtF1.X, PtF1.Y)
                        e.Graphics.DrawLine(FGPen, CInt(PtF0.Y), CInt(PtF0.X), CInt(PtF1.Y), CInt(PtF1.X))

                        Pt0.X = aDst_tmp + aFuHanti
                        Pt0.Y = KihonP1.Y
                        ' This uses the Kmin chosen just above, either the YH or the KH height.
                        Pt1.X = Kmin
                        Pt1.Y = Pt0.Y

                        funCal_cvt(Pt0.X, Pt0.Y, mXmid, mYmid, cos_th, sin_th, z_scl, mZYmid, mZXmid, PtF0.X, PtF0.Y)
                        funCal_cvt(Pt1.X, Pt1.Y, mXmid, mYmid, cos_th, sin_th, z_scl, mZYmid, mZXmid, PtF1.X, PtF1.Y)
                        e.Graphics.DrawLine(FGPen, CInt(PtF0.Y), CInt(PtF0.X), CInt(PtF1.Y), CInt(PtF1.X))
                    Else

                        Pt0.X = aDst_tmp
                        Pt0.Y = KihonPF1.Y
                        ' This slanted line runs from the tip on KihonPF1.Y to aDst_tmp2 on
                        ' KihonP1.Y, mirroring the right side.
                        Pt1.X = aDst_tmp2
                        Pt1.Y = KihonP1.Y

                        funCal_cvt(Pt0.X, Pt0.Y, mXmid, mYmid, cos_th, sin_th, z_scl, mZYmid, mZXmid, PtF0.X, PtF0.Y)
                        funCal_cvt(Pt1.X, Pt1.Y, mXmid, mYmid, cos_th, sin_th, z_scl, mZYmid, mZXmid, PtF1.X, PtF1.Y)
                        e.Graphics.DrawLine(FGPen, CInt(PtF0.Y), CInt(PtF0.X), CInt(PtF1.Y), CInt(PtF1.X))


                        Pt0.X = aDst_tmp2
                        Pt0.Y = KihonP1.Y
                        Pt1.X = Kmin
                        Pt1.Y = Pt0.Y


                        funCal_cvt(Pt0.X, Pt0.Y, mXmid, mYmid, cos_th, sin_th, z_scl, mZYmid, mZXmid, PtF0.X, PtF0.Y)
                        funCal_cvt(Pt1.X, Pt1.Y, mXmid, mYmid, cos_th, sin_th, z_scl, mZYmid, mZXmid, PtF1.X, PtF1.Y)
                        e.Graphics.DrawLine(FGPen, CInt(PtF0.Y), CInt(PtF0.X), CInt(PtF1.Y), CInt(PtF1.X))
                    End If
                Else
                    '水平線(上)
                    Pt0.X = 0
                    ' Without a left fender, the top horizontal lies on KihonPF1.Y from X = 0 to
                    ' Kmin.
                    Pt0.Y = KihonPF1.Y
                    Pt1.X = Kmin
                    Pt1.Y = KihonPF1.Y

                    funCal_cvt(Pt0.X, Pt0.Y, mXmid, mYmid, cos_th, sin_th, z_scl, mZYmid, mZXmid, PtF0.X, PtF0.Y)
                    funCal_cvt(Pt1.X, Pt1.Y, mXmid, mYmid, cos_th, sin_th, z_scl, mZYmid, mZXmid, PtF1.X, PtF1.Y)
                    e.Graphics.DrawLine(FGPen, CInt(PtF0.Y), CInt(PtF0.X), CInt(PtF1.Y), CInt(PtF1.X))

                End If

                '＿水平
                Dim Sc As Integer
                ' Each row draws an outline from Kmin out to Atu.Tei, with corners cut by
                ' Atu.Hanti, between GetKaku(Sc, 1, 0) and GetKaku(Sc, 0, 0). Inner lines are
                ' offset by Atu.Hanti.
                For Sc = 0 To GetRNumA() - 1

                    ' This value sets where the row's upper horizontals start. On the last row of
                    ' types 1 and 4 it is the YH height only when YTakasa exceeds KTakasa.
                    Kmin = Marume.funMarume(Val(TxtKH.Text), 0.001, 0)
                    ' On the last row of types 1 and 4, the start height depends on which of
                    ' Hensu.YTakasa and Hensu.KTakasa is larger. Every other row keeps the KH
                    ' height just loaded.
                    If Sc = GetRNumA() - 1 And (1 = GetKtype() Or 4 = GetKtype()) Then
                        If Hensu.YTakasa > Hensu.KTakasa Then
                            Kmin = Marume.funMarume(Val(TxtYH.Text), 0.001, 0)
                        Else
                            Kmin = Marume.funMarume(Val(TxtKH.Text), 0.001, 0)
                        End If
                    End If

                    ' On the last type 2 row the start is pulled in by Keisya.VK1.
                    If Sc = GetRNumA() - 1 And 2 = GetKtype() Then
                        ' Pt0.X is fixed here, before Kmin is reloaded, so the upper outer
                        ' horizontal keeps this start even if Kmin changes on the next lines.
                        Pt0.X = Kmin - Keisya.VK1
                    Else
                        Pt0.X = Kmin
                    End If

                    ' Kmin is loaded again for the lower horizontals of the same row. On the last
                    ' row of types 1 and 4 it is the YH height unconditionally, which can differ
                    ' from the value used at 392.
                    Kmin = Marume.funMarume(Val(TxtKH.Text), 0.001, 0)
                    ' From here to the end of the pass, Kmin is the lower-side height, used by the
                    ' lower horizontal and the inner lines.
                    If Sc = GetRNumA() - 1 And (1 = GetKtype() Or 4 = GetKtype()) Then
                        Kmin = Marume.funMarume(Val(TxtYH.Text), 0.001, 0)
                    End If

                    ' The upper outer horizontal lies on the row's edge 1 and runs from the start
                    ' X out to Atu.Tei + Atu.Hanti, where the first cut begins.
                    Pt0.Y = GetKaku(Sc, 1, 0)
                    Pt1.X = Hensu.Atu.Tei + Hensu.Atu.Hanti
                    Pt1.Y = Pt0.Y

                    funCal_cvt(Pt0.X, Pt0.Y, mXmid, mYmid, cos_th, sin_th, z_scl, mZYmid, mZXmid, PtF0.X, PtF0.Y)
                    funCal_cvt(Pt1.X, Pt1.Y, mXmid, mYmid, cos_th, sin_th, z_scl, mZYmid, mZXmid, PtF1.X, PtF1.Y)
                    e.Graphics.DrawLine(FGPen, CInt(PtF0.Y), CInt(PtF0.X), CInt(PtF1.Y), CInt(PtF1.X))

                    ' Each corner cut moves Atu.Hanti in both X and Y, a 45-degree chamfer. For
                    ' example, Hanti = 0.05 takes (Tei + 0.05, e1) to (Tei, e1 + 0.05).
                    Pt0.X = Hensu.Atu.Tei + Hensu.Atu.Hanti
                    Pt0.Y = GetKaku(Sc, 1, 0)
                    Pt1.X = Hensu.Atu.Tei
                    Pt1.Y = Pt0.Y + Atu.Hanti

                    funCal_cvt(Pt0.X, Pt0.Y, mXmid, mYmid, cos_th, sin_th, z_scl, mZYmid, mZXmid, PtF0.X, PtF0.Y)
                    funCal_cvt(Pt1.X, Pt1.Y, mXmid, mYmid, cos_th, sin_th, z_scl, mZYmid, mZXmid, PtF1.X, PtF1.Y)
                    e.Graphics.DrawLine(FGPen, CInt(PtF0.Y), CInt(PtF0.X), CInt(PtF1.Y), CInt(PtF1.X))

                    ' The far vertical at Atu.Tei is shortened by Hanti at both ends so it meets
                    ' both chamfers. Edges 1.0 and 2.0 with Hanti 0.05 give 1.05 to 1.95.
                    Pt0.X = Hensu.Atu.Tei
                    Pt0.Y = GetKaku(Sc, 1, 0) + Atu.Hanti
                    Pt1.X = Pt0.X
                    Pt1.Y = GetKaku(Sc, 0, 0) - Hensu.Atu.Hanti

                    funCal_cvt(Pt0.X, Pt0.Y, mXmid, mYmid, cos_th, sin_th, z_scl, mZYmid, mZXmid, PtF0.X, PtF0.Y)
                    funCal_cvt(Pt1.X, Pt1.Y, mXmid, mYmid, cos_th, sin_th, z_scl, mZYmid, mZXmid, PtF1.X, PtF1.Y)
                    e.Graphics.DrawLine(FGPen, CInt(PtF0.Y), CInt(PtF0.X), CInt(PtF1.Y), CInt(PtF1.X))

                    ' The second chamfer brings the outline back out to Tei + Hanti on edge 0.
                    Pt0.X = Hensu.Atu.Tei
                    Pt0.Y = GetKaku(Sc, 0, 0) - Atu.Hanti
                    Pt1.X = Pt0.X + Atu.Hanti
                    Pt1.Y = GetKaku(Sc, 0, 0)

                    funCal_cvt(Pt0.X, Pt0.Y, mXmid, mYmid, cos_th, sin_th, z_scl, mZYmid, mZXmid, PtF0.X, PtF0.Y)
                    funCal_cvt(Pt1.X, Pt1.Y, mXmid, mYmid, cos_th, sin_th, z_scl, mZYmid, mZXmid, PtF1.X, PtF1.Y)
                    e.Graphics.DrawLine(FGPen, CInt(PtF0.Y), CInt(PtF0.X), CInt(PtF1.Y), CInt(PtF1.X))

                    ' The lower outer horizontal starts at the end of the second chamfer; its
                    ' other end is chosen by type and row below.
                    Pt0.X = Hensu.Atu.Tei + Atu.Hanti
                    Pt0.Y = GetKaku(Sc, 0, 0)
                    Pt1.Y = Pt0.Y

                    ' For type 2, the second-to-last row ends at Kmin - VK1. The last row ends at
                    ' Kmin - VMae - VDash, and c2_P is recorded there for the slope drawn after
                    ' the loop.
                    If Sc = GetRNumA() - 2 And 2 = GetKtype() Then
                        ' For type 2, the second-to-last row ends at the VK1 step, where the
                        ' vertical drawn after the loop joins the last row.
                        Pt1.X = Kmin - Keisya.VK1
                    ElseIf Sc = GetRNumA() - 1 And 2 = GetKtype() Then
                        ' KP1.X here is the value SetKP1 gave earlier in this paint, so the slope
                        ' starts on this row's edge 0.
                        Pt1.X = Kmin - Keisya.VMae - Keisya.VDash
                        c2_P.Y = GetKaku(Sc, 0, 0)
                        c2_P.X = Keisya.KP1.X

                    ElseIf Sc = GetRNumA() - 2 And (1 = GetKtype() Or 4 = GetKtype()) Then
                        ' On the second-to-last row of types 1 and 4, a real step carries the
                        ' horizontal out to Kzure, where the Kzure side segment begins. Otherwise
                        ' it stops at Kmin.
                        If Kzure > Kmin + 0.0001 Then
                            Pt1.X = Kzure
                        Else
                            Pt1.X = Kmin
                        End If
                    Else
                        Pt1.X = Kmin
                    End If

                    funCal_cvt(Pt0.X, Pt0.Y, mXmid, mYmid, cos_th, sin_th, z_scl, mZYmid, mZXmid, PtF0.X, PtF0.Y)
                    funCal_cvt(Pt1.X, Pt1.Y, mXmid, mYmid, cos_th, sin_th, z_scl, mZYmid, mZXmid, PtF1.X, PtF1.Y)
                    e.Graphics.DrawLine(FGPen, CInt(PtF0.Y), CInt(PtF0.X), CInt(PtF1.Y), CInt(PtF1.X))

                    ' The inner lines are offset by Atu.Hanti from each edge. The last type 2 row
                    ' starts its upper inner line at Kmin - VK1, the same start as its outer line.
                    If Sc = GetRNumA() - 1 And 2 = GetKtype() Then
                        Pt0.X = Kmin - Keisya.VK1
                    Else
                        Pt0.X = Kmin
                    End If

                    ' Both inner horizontals end at Atu.Tei, the far vertical, not at Tei + Hanti.
                    Pt0.Y = GetKaku(Sc, 1, 0) + Atu.Hanti
                    Pt1.X = Hensu.Atu.Tei
                    Pt1.Y = Pt0.Y

                    funCal_cvt(Pt0.X, Pt0.Y, mXmid, mYmid, cos_th, sin_th, z_scl, mZYmid, mZXmid, PtF0.X, PtF0.Y)
                    funCal_cvt(Pt1.X, Pt1.Y, mXmid, mYmid, cos_th, sin_th, z_scl, mZYmid, mZXmid, PtF1.X, PtF1.Y)
                    e.Graphics.DrawLine(FGPen, CInt(PtF0.Y), CInt(PtF0.X), CInt(PtF1.Y), CInt(PtF1.X))


                    Pt0.Y = GetKaku(Sc, 0, 0) - Atu.Hanti


                    If Sc = GetRNumA() - 2 And 2 = GetKtype() Then
                        ' On the second-to-last type 2 row, the lower inner line starts at the
                        ' same VK1 step X as its outer line.
                        Pt0.X = Kmin - Keisya.VK1

                    ElseIf Sc = GetRNumA() - 1 And 2 = GetKtype() Then
                        Dim KaraH As Double
                        ' c3_P takes the X from HireiHaibun less VDashHanti, and is kept for the
                        ' slope line at 531.
                        KaraH = HireiHaibun(c2_P.X, Kmin, GetKaku(Sc, 0, 0), KihonP3.Y - Keisya.HMae - Keisya.HAtu, GetKaku(Sc, 0, 0) - Hensu.Atu.Hanti)
                        ' The inner slope point sits on the inner line Y, edge 0 minus Hanti. Its
                        ' X comes from HireiHaibun and is pulled in by VDashHanti.
                        Pt0.X = KaraH - Keisya.VDashHanti

                        ' Assigning the whole structure keeps both the X just computed and the
                        ' inner line Y set above it.
                        c3_P = Pt0

                    Else
                        ' Rows not singled out above start their lower inner line at the
                        ' lower-side Kmin loaded for this pass.
                        Pt0.X = Kmin
                    End If


                    ' Pt0.Y was already set before the branches, so every branch shares the same
                    ' inner line height.
                    Pt1.X = Hensu.Atu.Tei
                    Pt1.Y = Pt0.Y


                    funCal_cvt(Pt0.X, Pt0.Y, mXmid, mYmid, cos_th, sin_th, z_scl, mZYmid, mZXmid, PtF0.X, PtF0.Y)
                    funCal_cvt(Pt1.X, Pt1.Y, mXmid, mYmid, cos_th, sin_th, z_scl, mZYmid, mZXmid, PtF1.X, PtF1.Y)
                    e.Graphics.DrawLine(FGPen, CInt(PtF0.Y), CInt(PtF0.X), CInt(PtF1.Y), CInt(PtF1.X))

                    ' This closing vertical at Tei + Hanti joins the outer horizontals on both
                    ' edges and completes the outer outline of the row.
                    Pt0.X = Hensu.Atu.Tei + Atu.Hanti
                    Pt0.Y = GetKaku(Sc, 0, 0)
                    Pt1.X = Pt0.X
                    Pt1.Y = GetKaku(Sc, 1, 0)

                    funCal_cvt(Pt0.X, Pt0.Y, mXmid, mYmid, cos_th, sin_th, z_scl, mZYmid, mZXmid, PtF0.X, PtF0.Y)
                    funCal_cvt(Pt1.X, Pt1.Y, mXmid, mYmid, cos_th, sin_th, z_scl, mZYmid, mZXmid, PtF1.X, PtF1.Y)
                    e.Graphics.DrawLine(FGPen, CInt(PtF0.Y), CInt(PtF0.X), CInt(PtF1.Y), CInt(PtF1.X))


                Next Sc

                ' This block reads c2_P and c3_P, which only the last loop pass sets (Sc =
                ' GetRNumA() - 1 with type 2). Changing that pass or moving this block leaves them
                ' at earlier values.
                If 2 = GetKtype() Then
                    ' Kmin here holds the KH height left by the last loop pass, because type 2
                    ' never takes the YH branches. This slant joins the shortened base line to the
                    ' shortened side line.
                    Pt0.X = Kmin - Keisya.VMae
                    Pt0.Y = KihonP3.Y
                    Pt1.X = Kmin
                    Pt1.Y = KihonP3.Y - Keisya.HMae

                    funCal_cvt(Pt0.X, Pt0.Y, mXmid, mYmid, cos_th, sin_th, z_scl, mZYmid, mZXmid, PtF0.X, PtF0.Y)
                    funCal_cvt(Pt1.X, Pt1.Y, mXmid, mYmid, cos_th, sin_th, z_scl, mZYmid, mZXmid, PtF1.X, PtF1.Y)
                    e.Graphics.DrawLine(FGPen, CInt(PtF0.Y), CInt(PtF0.X), CInt(PtF1.Y), CInt(PtF1.X))

                    ' The outer slope runs from the last row's edge 0 up to the side line, HMae +
                    ' HAtu short of KihonP3.Y.
                    Pt0 = c2_P
                    Pt1.X = Kmin
                    Pt1.Y = KihonP3.Y - Keisya.HMae - Keisya.HAtu

                    funCal_cvt(Pt0.X, Pt0.Y, mXmid, mYmid, cos_th, sin_th, z_scl, mZYmid, mZXmid, PtF0.X, PtF0.Y)
                    funCal_cvt(Pt1.X, Pt1.Y, mXmid, mYmid, cos_th, sin_th, z_scl, mZYmid, mZXmid, PtF1.X, PtF1.Y)
                    e.Graphics.DrawLine(FGPen, CInt(PtF0.Y), CInt(PtF0.X), CInt(PtF1.Y), CInt(PtF1.X))

                    ' The inner slope sits a further HHanti along the side, matching the inner
                    ' line offset of the rows.
                    Pt0 = c3_P
                    Pt1.X = Kmin
                    Pt1.Y = KihonP3.Y - Keisya.HMae - Keisya.HAtu - Keisya.HHanti

                    funCal_cvt(Pt0.X, Pt0.Y, mXmid, mYmid, cos_th, sin_th, z_scl, mZYmid, mZXmid, PtF0.X, PtF0.Y)
                    funCal_cvt(Pt1.X, Pt1.Y, mXmid, mYmid, cos_th, sin_th, z_scl, mZYmid, mZXmid, PtF1.X, PtF1.Y)
                    e.Graphics.DrawLine(FGPen, CInt(PtF0.Y), CInt(PtF0.X), CInt(PtF1.Y), CInt(PtF1.X))

                    ' The VK1 vertical between the last two rows exists only when there is more
                    ' than one row.
                    If 1 < GetRNumA() Then
                        ' This vertical at Kmin - VK1 joins the inner lines of the last two rows,
                        ' from the last row's edge 1 + Hanti to the previous row's edge 0 - Hanti.
                        Pt0.X = Kmin - Keisya.VK1
                        Pt0.Y = GetKaku(GetRNumA() - 1, 1, 0) + Atu.Hanti
                        Pt1.X = Kmin - Keisya.VK1
                        Pt1.Y = GetKaku(GetRNumA() - 2, 0, 0) - Atu.Hanti

                        funCal_cvt(Pt0.X, Pt0.Y, mXmid, mYmid, cos_th, sin_th, z_scl, mZYmid, mZXmid, PtF0.X, PtF0.Y)
                        funCal_cvt(Pt1.X, Pt1.Y, mXmid, mYmid, cos_th, sin_th, z_scl, mZYmid, mZXmid, PtF1.X, PtF1.Y)
                        e.Graphics.DrawLine(FGPen, CInt(PtF0.Y), CInt(PtF0.X), CInt(PtF1.Y), CInt(PtF1.X))
                    End If
                    ' KP1 and KP2 keep the points found in this paint. The next type 2 paint calls
                    ' SetKP1 again before the loop reads KP1.X.
                    Keisya.KP1 = c2_P

                    ' KP2 is set here and is not read by this method.
                    Keisya.KP2 = c3_P

                End If

                '段
                Dim aT1, aT2 As Double

                ' The two slit values are read for every type, but only types 1 and 4 with aT2
                ' above 0.0001 draw anything from them.
                aT1 = Marume.funMarume(Val(TxtSlitKatan.Text), 0.001, 0)
                aT2 = Marume.funMarume(Val(TxtSlitH.Text), 0.001, 0)
                '양단단    'MSLIT
                If (1 = GetKtype() Or 4 = GetKtype()) And aT2 > 0.0001 Then      '양단
                    ' The mark is two verticals at aT1 and aT1 + aT2, spanning from KihonP3.Y to
                    ' the last row's edge 0, with two crossing diagonals between them.
                    Pt0.X = aT1 + aT2
                    Pt0.Y = KihonP3.Y
                    Pt1.X = aT1 + aT2
                    Pt1.Y = GetKaku(GetRNumA() - 1, 0, 0)

                    funCal_cvt(Pt0.X, Pt0.Y, mXmid, mYmid, cos_th, sin_th, z_scl, mZYmid, mZXmid, PtF0.X, PtF0.Y)
                    funCal_cvt(Pt1.X, Pt1.Y, mXmid, mYmid, cos_th, sin_th, z_scl, mZYmid, mZXmid, PtF1.X, PtF1.Y)
                    e.Graphics.DrawLine(FGPen, CInt(PtF0.Y), CInt(PtF0.X), CInt(PtF1.Y), CInt(PtF1.X))

                    '꺽임선
                    Pt0.X = aT1
                    ' This vertical at aT1 is the inner side of the same band.
                    Pt0.Y = KihonP3.Y
                    Pt1.X = aT1
                    Pt1.Y = GetKaku(GetRNumA() - 1, 0, 0)

                    funCal_cvt(Pt0.X, Pt0.Y, mXmid, mYmid, cos_th, sin_th, z_scl, mZYmid, mZXmid, PtF0.X, PtF0.Y)
                    funCal_cvt(Pt1.X, Pt1.Y, mXmid, mYmid, cos_th, sin_th, z_scl, mZYmid, mZXmid, PtF1.X, PtF1.Y)
                    e.Graphics.DrawLine(FGPen, CInt(PtF0.Y), CInt(PtF0.X), CInt(PtF1.Y), CInt(PtF1.X))

                    ' The two diagonals connect opposite corners of the band, forming an X.
                    Pt0.X = aT1
                    Pt0.Y = KihonP3.Y
                    Pt1.X = aT1 + aT2
                    Pt1.Y = GetKaku(GetRNumA() - 1, 0, 0)

                    funCal_cvt(Pt0.X, Pt0.Y, mXmid, mYmid, cos_th, sin_th, z_scl, mZYmid, mZXmid, PtF0.X, PtF0.Y)
                    funCal_cvt(Pt1.X, Pt1.Y, mXmid, mYmid, cos_th, sin_th, z_scl, mZYmid, mZXmid, PtF1.X, PtF1.Y)
                    e.Graphics.DrawLine(FGPen, CInt(PtF0.Y), CInt(PtF0.X), CInt(PtF1.Y), CInt(PtF1.X))

                    ' This second diagonal swaps which end sits on KihonP3.Y.
                    Pt0.X = aT1
                    Pt0.Y = GetKaku(GetRNumA() - 1, 0, 0)
                    Pt1.X = aT1 + aT2
                    Pt1.Y = KihonP3.Y

                    funCal_cvt(Pt0.X, Pt0.Y, mXmid, mYmid, cos_th, sin_th, z_scl, mZYmid, mZXmid, PtF0.X, PtF0.Y)
                    funCal_cvt(Pt1.X, Pt1.Y, mXmid, mYmid, cos_th, sin_th, z_scl, mZYmid, mZXmid, PtF1.X, PtF1.Y)
                    e.Graphics.DrawLine(FGPen, CInt(PtF0.Y), CInt(PtF0.X), CInt(PtF1.Y), CInt(PtF1.X))
                End If

                Dim aC1, aCg1, aDC1, aZenkutuMark As Double

                ' These four results are read once. C.Z and G.Z position the marks and dimensions,
                ' GM offsets M from G, and D sets the d dimension.
                aC1 = Result(3).G.Z
                aCg1 = Result(3).C.Z
                aDC1 = Result(3).GM
                aZenkutuMark = Result(3).D

                ' From here on, every dimension uses the KH height whatever the type, even where
                ' the outline used YH.
                Kmin = Marume.funMarume(Val(TxtKH.Text), 0.001, 0)        '脚高

                ' Each counter is passed to the DrawSunpo calls of one group and incremented after
                ' the group. SugaY is for the d row, SugaKs for the type 2 heights, SugaK for C, G
                ' and GM, and SugaT for the width chains.
                Dim SugaY, SugaKs, SugaK, SugaT As Integer
                SugaY = 0
                SugaKs = 0
                SugaK = 0
                SugaT = 0


                ' HeiraiH is zeroed or set from Sunpo_Disp before each group, and passed to
                ' DrawSunpo in the place ScanH takes in the chain calls.
                Dim HeiraiH As Integer
                ' For type 2 with more than one row, this dimensions the VK1 step at the
                ' second-to-last row.
                If 2 = GetKtype() And 1 < GetRNumA() Then
                    ' This step dimension runs along the second-to-last row's inner line, from
                    ' Kmin - VK1 to Kmin. Its value is therefore VK1 times 1000.
                    ScanW = 0
                    HeiraiH = 0
                    Pt0.X = Kmin - Keisya.VK1
                    Pt0.Y = GetKaku(GetRNumA() - 2, 0, 0) - Atu.Hanti
                    Pt1.X = Kmin
                    Pt1.Y = GetKaku(GetRNumA() - 2, 0, 0) - Atu.Hanti

                    funCal_cvt(Pt0.X, Pt0.Y, mXmid, mYmid, cos_th, sin_th, z_scl, mZYmid, mZXmid, PtF0.X, PtF0.Y)
                    funCal_cvt(Pt1.X, Pt1.Y, mXmid, mYmid, cos_th, sin_th, z_scl, mZYmid, mZXmid, PtF1.X, PtF1.Y)

                    ' Lengths are rounded to a step of 0.001 and multiplied by 1000 before
                    ' display, so a length of 1.25 shows as 1250.
                    aSunpo = Marume.funMarume(GetSunpoValue(Pt0.X, Pt0.Y, Pt1.X, Pt1.Y), 0.001, 0) * 1000

                    DrawSunpo(PtF0.X, PtF0.Y, PtF1.X, PtF1.Y, "", aSunpo, 0, SugaY, e, Sunpo_Disp, ScanW, HeiraiH, 2, 0, 0, 0, 0, 0)

                End If


                ' With a left fender the dimension sits at KihonPF1.Y, and the PtS points at
                ' KihonP1.Y go to DrawSunpo as extra points. Without one it sits at KihonP1.Y and
                ' those arguments are zero.
                If 0 <= GetFuType(1) Then
                    ' The first dimension spans D - Atu.Mat to Kmin; the second spans -Atu.Mat to
                    ' D - Atu.Mat. Both use the SugaY counter before it is incremented.
                    ScanW = 0
                    HeiraiH = 0
                    '＜寸法線＞     'DSUNPO()
                    Pt0.X = aZenkutuMark - Atu.Mat
                    Pt0.Y = KihonPF1.Y
                    Pt1.X = Kmin
                    Pt1.Y = KihonPF1.Y


                    PtS0.X = aZenkutuMark - Atu.Mat
                    PtS0.Y = KihonP1.Y
                    PtS1.X = Kmin
                    PtS1.Y = KihonP1.Y


                    funCal_cvt(Pt0.X, Pt0.Y, mXmid, mYmid, cos_th, sin_th, z_scl, mZYmid, mZXmid, PtF0.X, PtF0.Y)
                    funCal_cvt(Pt1.X, Pt1.Y, mXmid, mYmid, cos_th, sin_th, z_scl, mZYmid, mZXmid, PtF1.X, PtF1.Y)
                    funCal_cvt(PtS0.X, PtS0.Y, mXmid, mYmid, cos_th, sin_th, z_scl, mZYmid, mZXmid, PtT0.X, PtT0.Y)
                    funCal_cvt(PtS1.X, PtS1.Y, mXmid, mYmid, cos_th, sin_th, z_scl, mZYmid, mZXmid, PtT1.X, PtT1.Y)

                    ' The value is taken from the model points, not from the converted screen
                    ' points.
                    aSunpo = Marume.funMarume(GetSunpoValue(Pt0.X, Pt0.Y, Pt1.X, Pt1.Y), 0.001, 0) * 1000

                    DrawSunpo(PtF0.X, PtF0.Y, PtF1.X, PtF1.Y, "", aSunpo, 0, SugaY, e, Sunpo_Disp, ScanW, HeiraiH, 2, PtT0.X, PtT0.Y, PtT1.X, PtT1.Y, 2)

                    Pt0.X = -Atu.Mat
                    Pt0.Y = KihonPF1.Y
                    Pt1.X = aZenkutuMark - Atu.Mat
                    Pt1.Y = KihonPF1.Y


                    PtS0.X = -Atu.Mat
                    PtS0.Y = KihonP1.Y
                    PtS1.X = aZenkutuMark - Atu.Mat
                    PtS1.Y = KihonP1.Y


                    funCal_cvt(Pt0.X, Pt0.Y, mXmid, mYmid, cos_th, sin_th, z_scl, mZYmid, mZXmid, PtF0.X, PtF0.Y)
                    funCal_cvt(Pt1.X, Pt1.Y, mXmid, mYmid, cos_th, sin_th, z_scl, mZYmid, mZXmid, PtF1.X, PtF1.Y)

                    funCal_cvt(PtS0.X, PtS0.Y, mXmid, mYmid, cos_th, sin_th, z_scl, mZYmid, mZXmid, PtT0.X, PtT0.Y)
                    funCal_cvt(PtS1.X, PtS1.Y, mXmid, mYmid, cos_th, sin_th, z_scl, mZYmid, mZXmid, PtT1.X, PtT1.Y)

                    aSunpo = Marume.funMarume(GetSunpoValue(Pt0.X, Pt0.Y, Pt1.X, Pt1.Y), 0.001, 0) * 1000

                    ' This dimension runs from -Atu.Mat to D - Atu.Mat, so its value is D itself:
                    ' D = 0.8 gives "d = 800".
                    DrawSunpo(PtF0.X, PtF0.Y, PtF1.X, PtF1.Y, "d = ", aSunpo, 0, SugaY, e, Sunpo_Disp, ScanW, HeiraiH, 2, PtT0.X, PtT0.Y, PtT1.X, PtT1.Y, 2)

                    ' Both branches increment SugaY once, so any later use of SugaY sees 1.
                    SugaY = SugaY + 1
                Else

                    ScanW = 0
                    HeiraiH = 0
                    '＜寸法線＞     'DSUNPO()
                    Pt0.X = aZenkutuMark - Atu.Mat
                    ' These are the same two dimensions, but on the body edge KihonP1.Y and with
                    ' no extra points.
                    Pt0.Y = KihonP1.Y
                    Pt1.X = Kmin
                    Pt1.Y = KihonP1.Y

                    funCal_cvt(Pt0.X, Pt0.Y, mXmid, mYmid, cos_th, sin_th, z_scl, mZYmid, mZXmid, PtF0.X, PtF0.Y)
                    funCal_cvt(Pt1.X, Pt1.Y, mXmid, mYmid, cos_th, sin_th, z_scl, mZYmid, mZXmid, PtF1.X, PtF1.Y)
                    aSunpo = Marume.funMarume(GetSunpoValue(Pt0.X, Pt0.Y, Pt1.X, Pt1.Y), 0.001, 0) * 1000
                    DrawSunpo(PtF0.X, PtF0.Y, PtF1.X, PtF1.Y, "", aSunpo, 0, SugaY, e, Sunpo_Disp, ScanW, HeiraiH, 2, 0, 0, 0, 0, 0)


                    Pt0.X = -Atu.Mat
                    Pt0.Y = KihonP1.Y
                    Pt1.X = aZenkutuMark - Atu.Mat
                    Pt1.Y = KihonP1.Y

                    funCal_cvt(Pt0.X, Pt0.Y, mXmid, mYmid, cos_th, sin_th, z_scl, mZYmid, mZXmid, PtF0.X, PtF0.Y)
                    funCal_cvt(Pt1.X, Pt1.Y, mXmid, mYmid, cos_th, sin_th, z_scl, mZYmid, mZXmid, PtF1.X, PtF1.Y)
                    aSunpo = Marume.funMarume(GetSunpoValue(Pt0.X, Pt0.Y, Pt1.X, Pt1.Y), 0.001, 0) * 1000
                    DrawSunpo(PtF0.X, PtF0.Y, PtF1.X, PtF1.Y, "d = ", aSunpo, 0, SugaY, e, Sunpo_Disp, ScanW, HeiraiH, 2, 0, 0, 0, 0, 0)

                    SugaY = SugaY + 1
                End If


                Dim H_Haba, V_Haba As Double
                Dim font_siz As Integer
                ' The font is built once and used for all three labels; it is disposed with the
                ' brush and format after M is drawn.
                font_siz = 11
                Dim fmt2 As New System.Drawing.StringFormat
                Dim strLength As System.Drawing.SizeF

                '向き指定なし
                fmt2.Alignment = StringAlignment.Near
                ' These alignments place each label by its bottom-left point. The draw calls shift
                ' that point by half of the measured size of "C".
                fmt2.LineAlignment = StringAlignment.Far

                Dim f As New System.Drawing.Font("ＭＳ ゴシック", font_siz)

                Dim FGBrush2 As System.Drawing.SolidBrush

                FGBrush2 = New System.Drawing.SolidBrush(System.Drawing.Color.Aqua)

                ' All three labels share the aqua brush and are centred across the width at the
                ' midpoint of KihonPF1.Y and KihonPF3.Y.
                aStr = "C"

                strLength = e.Graphics.MeasureString(aStr, f)
                V_Haba = strLength.Height
                H_Haba = strLength.Width

                ' C sits at X = C.Z. For example, KihonPF1.Y = -3 and KihonPF3.Y = 3 put it at Y =
                ' 0.
                Pt0.X = aCg1
                Pt0.Y = (KihonPF1.Y + KihonPF3.Y) / 2

                funCal_cvt(Pt0.X, Pt0.Y, mXmid, mYmid, cos_th, sin_th, z_scl, mZYmid, mZXmid, PtF0.X, PtF0.Y)


                ' The label offset is half the size of "C", measured once at 731 and reused for G
                ' and M.
                e.Graphics.DrawString(aStr, f, FGBrush2, CSng(PtF0.Y + H_Haba / 2), CSng(PtF0.X + V_Haba / 2), fmt2)
                ' This is a 6-pixel circle centred on the converted point.
                e.Graphics.DrawEllipse(System.Drawing.Pens.Aqua, CInt(PtF0.Y - 3), CInt(PtF0.X - 3), 6, 6)

                aStr = "G"

                ' G uses G.Z at the same mid Y, so C, G and M sit on one line along X.
                Pt0.X = aC1
                Pt0.Y = (KihonPF1.Y + KihonPF3.Y) / 2

                funCal_cvt(Pt0.X, Pt0.Y, mXmid, mYmid, cos_th, sin_th, z_scl, mZYmid, mZXmid, PtF0.X, PtF0.Y)

                e.Graphics.DrawString(aStr, f, FGBrush2, CSng(PtF0.Y + H_Haba / 2), CSng(PtF0.X + V_Haba / 2), fmt2)
                e.Graphics.DrawEllipse(System.Drawing.Pens.Aqua, CInt(PtF0.Y - 3), CInt(PtF0.X - 3), 6, 6)

                aStr = "M"

                ' M is placed at G.Z + GM, so with G.Z = 1.2 and GM = 0.5 the mark sits at 1.7. A
                ' negative GM puts M below G.
                Pt0.X = aC1 + aDC1
                Pt0.Y = (KihonPF1.Y + KihonPF3.Y) / 2

                funCal_cvt(Pt0.X, Pt0.Y, mXmid, mYmid, cos_th, sin_th, z_scl, mZYmid, mZXmid, PtF0.X, PtF0.Y)

                e.Graphics.DrawString(aStr, f, FGBrush2, CSng(PtF0.Y + H_Haba / 2), CSng(PtF0.X + V_Haba / 2), fmt2)
                e.Graphics.DrawEllipse(System.Drawing.Pens.Aqua, CInt(PtF0.Y - 3), CInt(PtF0.X - 3), 6, 6)

                ' The pen, font, brush and format are no longer used to draw in this method;
                ' DrawSunpo and Draw_SuiiMark receive only e.
                FGPen.Dispose()
                f.Dispose()
                FGBrush2.Dispose()
                fmt2.Dispose()


                '<<本体寸法>>
                '奥行き

                ScanW = 1
                ' This C dimension runs from 0 to C.Z along KihonPF3.Y, with the mid-width points
                ' as extras. With C.Z = 1.25 it shows "C = 1250".
                HeiraiH = 0
                Pt0.X = 0
                Pt0.Y = KihonPF3.Y
                Pt1.X = 0 + aCg1
                Pt1.Y = KihonPF3.Y

                PtS0.X = 0
                PtS0.Y = (KihonPF1.Y + KihonPF3.Y) / 2
                PtS1.X = 0 + aCg1
                PtS1.Y = (KihonPF1.Y + KihonPF3.Y) / 2
                funCal_cvt(Pt0.X, Pt0.Y, mXmid, mYmid, cos_th, sin_th, z_scl, mZYmid, mZXmid, PtF0.X, PtF0.Y)
                funCal_cvt(Pt1.X, Pt1.Y, mXmid, mYmid, cos_th, sin_th, z_scl, mZYmid, mZXmid, PtF1.X, PtF1.Y)
                funCal_cvt(PtS0.X, PtS0.Y, mXmid, mYmid, cos_th, sin_th, z_scl, mZYmid, mZXmid, PtT0.X, PtT0.Y)
                funCal_cvt(PtS1.X, PtS1.Y, mXmid, mYmid, cos_th, sin_th, z_scl, mZYmid, mZXmid, PtT1.X, PtT1.Y)


                aSunpo = Marume.funMarume(GetSunpoValue(Pt0.X, Pt0.Y, Pt1.X, Pt1.Y), 0.001, 0) * 1000

                DrawSunpo(PtF0.X, PtF0.Y, PtF1.X, PtF1.Y, "C = ", aSunpo, 0, SugaK, e, Sunpo_Disp, ScanW, HeiraiH, 2, PtT0.X, PtT0.Y, PtT1.X, PtT1.Y, 2)

                ' The G dimension then uses counter 1, and the GM dimension steps it back to share
                ' that counter.
                SugaK = SugaK + 1

                ' The width chain uses ScanW 0 and the SugaT counter, and it is positioned along
                ' KihonP1.X - aMat, so the mat thickness from TxtMat shifts it.
                ScanW = 0
                HeiraiH = Sunpo_Disp

                Pt0.X = KihonP1.X - aMat
                ' The chain along KihonP1.X - aMat covers the first row edge to KihonP1.Y, each
                ' row, each gap between rows, and finally KihonP3.Y to the last row edge.
                Pt0.Y = GetKaku(0, 1, 0)
                Pt1.X = KihonP1.X - aMat
                Pt1.Y = KihonP1.Y

                funCal_cvt(Pt0.X, Pt0.Y, mXmid, mYmid, cos_th, sin_th, z_scl, mZYmid, mZXmid, PtF0.X, PtF0.Y)
                funCal_cvt(Pt1.X, Pt1.Y, mXmid, mYmid, cos_th, sin_th, z_scl, mZYmid, mZXmid, PtF1.X, PtF1.Y)
                aSunpo = Marume.funMarume(GetSunpoValue(Pt0.X, Pt0.Y, Pt1.X, Pt1.Y), 0.001, 0) * 1000
                DrawSunpo(PtF0.X, PtF0.Y, PtF1.X, PtF1.Y, "", aSunpo, 0, SugaT, e, Sunpo_Disp, ScanW, ScanH, 2, 0, 0, 0, 0, 0)

                ' Each pass adds the row's own span from edge 0 to edge 1, then the gap to the
                ' next row's edge 1. With three rows that is three row spans and two gaps.
                For ScanCnt = 0 To GetRNumA() - 1

                    Pt0.X = KihonP1.X - aMat
                    Pt0.Y = GetKaku(ScanCnt, 0, 0)
                    Pt1.X = KihonP1.X - aMat
                    Pt1.Y = GetKaku(ScanCnt, 1, 0)

                    funCal_cvt(Pt0.X, Pt0.Y, mXmid, mYmid, cos_th, sin_th, z_scl, mZYmid, mZXmid, PtF0.X, PtF0.Y)
                    funCal_cvt(Pt1.X, Pt1.Y, mXmid, mYmid, cos_th, sin_th, z_scl, mZYmid, mZXmid, PtF1.X, PtF1.Y)
                    aSunpo = Marume.funMarume(GetSunpoValue(Pt0.X, Pt0.Y, Pt1.X, Pt1.Y), 0.001, 0) * 1000
                    DrawSunpo(PtF0.X, PtF0.Y, PtF1.X, PtF1.Y, "", aSunpo, 0, SugaT, e, Sunpo_Disp, ScanW, ScanH, 2, 0, 0, 0, 0, 0)

                    ' There is no gap dimension after the last row.
                    If ScanCnt < GetRNumA() - 1 Then
                        Pt0.X = KihonP1.X - aMat
                        ' The gap is measured from the next row's edge 1 back to this row's edge
                        ' 0.
                        Pt0.Y = GetKaku(ScanCnt + 1, 1, 0)
                        Pt1.X = KihonP1.X - aMat
                        Pt1.Y = GetKaku(ScanCnt, 0, 0)

                        funCal_cvt(Pt0.X, Pt0.Y, mXmid, mYmid, cos_th, sin_th, z_scl, mZYmid, mZXmid, PtF0.X, PtF0.Y)
                        funCal_cvt(Pt1.X, Pt1.Y, mXmid, mYmid, cos_th, sin_th, z_scl, mZYmid, mZXmid, PtF1.X, PtF1.Y)
                        aSunpo = Marume.funMarume(GetSunpoValue(Pt0.X, Pt0.Y, Pt1.X, Pt1.Y), 0.001, 0) * 1000
                        DrawSunpo(PtF0.X, PtF0.Y, PtF1.X, PtF1.Y, "", aSunpo, 0, SugaT, e, Sunpo_Disp, ScanW, ScanH, 2, 0, 0, 0, 0, 0)
                    End If
                Next ScanCnt

                ' This closing link uses KihonP3.X - aMat, where the other links use KihonP1.X -
                ' aMat.
                Pt0.X = KihonP3.X - aMat
                Pt0.Y = KihonP3.Y
                Pt1.X = KihonP3.X - aMat
                Pt1.Y = GetKaku(GetRNumA() - 1, 0, 0)

                funCal_cvt(Pt0.X, Pt0.Y, mXmid, mYmid, cos_th, sin_th, z_scl, mZYmid, mZXmid, PtF0.X, PtF0.Y)
                funCal_cvt(Pt1.X, Pt1.Y, mXmid, mYmid, cos_th, sin_th, z_scl, mZYmid, mZXmid, PtF1.X, PtF1.Y)
                aSunpo = Marume.funMarume(GetSunpoValue(Pt0.X, Pt0.Y, Pt1.X, Pt1.Y), 0.001, 0) * 1000
                DrawSunpo(PtF0.X, PtF0.Y, PtF1.X, PtF1.Y, "", aSunpo, 0, SugaT, e, Sunpo_Disp, ScanW, ScanH, 2, 0, 0, 0, 0, 0)

                ' Incrementing SugaT puts the later fender and overall width chains on their own
                ' counter values.
                SugaT = SugaT + 1

                ' Type 2 adds the HMae height and the rest up to KihonP1.Y. The first also passes
                ' the points Keisya.VMae further in.
                If 2 = GetKtype() Then
                    ' The type 2 heights run along Kmin on the KihonP3.Y side. The first spans
                    ' HMae and passes the VMae-shifted twins with a final argument of 1.
                    ScanW = 1
                    HeiraiH = 0
                    Pt0.X = Kmin
                    Pt0.Y = KihonP3.Y
                    Pt1.X = Kmin
                    Pt1.Y = KihonP3.Y - Keisya.HMae
                    PtS0.X = Kmin - Keisya.VMae
                    PtS0.Y = KihonP3.Y
                    PtS1.X = Kmin - Keisya.VMae
                    PtS1.Y = KihonP3.Y - Keisya.HMae

                    funCal_cvt(Pt0.X, Pt0.Y, mXmid, mYmid, cos_th, sin_th, z_scl, mZYmid, mZXmid, PtF0.X, PtF0.Y)
                    funCal_cvt(Pt1.X, Pt1.Y, mXmid, mYmid, cos_th, sin_th, z_scl, mZYmid, mZXmid, PtF1.X, PtF1.Y)
                    funCal_cvt(PtS0.X, PtS0.Y, mXmid, mYmid, cos_th, sin_th, z_scl, mZYmid, mZXmid, PtT0.X, PtT0.Y)
                    funCal_cvt(PtS1.X, PtS1.Y, mXmid, mYmid, cos_th, sin_th, z_scl, mZYmid, mZXmid, PtT1.X, PtT1.Y)

                    aSunpo = Marume.funMarume(GetSunpoValue(Pt0.X, Pt0.Y, Pt1.X, Pt1.Y), 0.001, 0) * 1000
                    DrawSunpo(PtF0.X, PtF0.Y, PtF1.X, PtF1.Y, "", aSunpo, 0, SugaKs, e, Sunpo_Disp, ScanW, HeiraiH, 2, PtT0.X, PtT0.Y, PtT1.X, PtT1.Y, 1)

                    ' The second height covers the rest of the side, from KihonP3.Y - HMae to
                    ' KihonP1.Y, without extra points.
                    Pt0.X = Kmin
                    Pt0.Y = KihonP3.Y - Keisya.HMae
                    Pt1.X = Kmin
                    Pt1.Y = KihonP1.Y
                    funCal_cvt(Pt0.X, Pt0.Y, mXmid, mYmid, cos_th, sin_th, z_scl, mZYmid, mZXmid, PtF0.X, PtF0.Y)
                    funCal_cvt(Pt1.X, Pt1.Y, mXmid, mYmid, cos_th, sin_th, z_scl, mZYmid, mZXmid, PtF1.X, PtF1.Y)
                    aSunpo = Marume.funMarume(GetSunpoValue(Pt0.X, Pt0.Y, Pt1.X, Pt1.Y), 0.001, 0) * 1000
                    DrawSunpo(PtF0.X, PtF0.Y, PtF1.X, PtF1.Y, "", aSunpo, 0, SugaKs, e, Sunpo_Disp, ScanW, HeiraiH, 2, 0, 0, 0, 0, 0)

                    SugaKs = SugaKs + 1
                End If

                ScanW = 1


                HeiraiH = 0
                Pt0.X = 0
                Pt0.Y = KihonPF3.Y
                ' G spans 0 to G.Z along the same line as C, with mid-width extras.
                Pt1.X = aC1
                Pt1.Y = KihonPF3.Y

                PtS0.X = 0
                PtS0.Y = (KihonPF1.Y + KihonPF3.Y) / 2
                PtS1.X = 0 + aC1
                PtS1.Y = (KihonPF1.Y + KihonPF3.Y) / 2
                funCal_cvt(Pt0.X, Pt0.Y, mXmid, mYmid, cos_th, sin_th, z_scl, mZYmid, mZXmid, PtF0.X, PtF0.Y)
                funCal_cvt(Pt1.X, Pt1.Y, mXmid, mYmid, cos_th, sin_th, z_scl, mZYmid, mZXmid, PtF1.X, PtF1.Y)
                funCal_cvt(PtS0.X, PtS0.Y, mXmid, mYmid, cos_th, sin_th, z_scl, mZYmid, mZXmid, PtT0.X, PtT0.Y)
                funCal_cvt(PtS1.X, PtS1.Y, mXmid, mYmid, cos_th, sin_th, z_scl, mZYmid, mZXmid, PtT1.X, PtT1.Y)

                aSunpo = Marume.funMarume(GetSunpoValue(Pt0.X, Pt0.Y, Pt1.X, Pt1.Y), 0.001, 0) * 1000
                DrawSunpo(PtF0.X, PtF0.Y, PtF1.X, PtF1.Y, "G = ", aSunpo, 0, SugaK, e, Sunpo_Disp, ScanW, HeiraiH, 2, PtT0.X, PtT0.Y, PtT1.X, PtT1.Y, 2)
                SugaK = SugaK + 1

                ' With a fender on either side, the width chain adds each present fender's width
                ' around the body width KihonP3 to KihonP1.
                If 0 <= GetFuType(0) Or 0 <= GetFuType(1) Then

                    ' This group is drawn only when at least one fender exists. The body width
                    ' link in the middle is always part of it.
                    ScanW = 0
                    HeiraiH = Sunpo_Disp


                    If 0 <= GetFuType(1) Then      '左
                        ' The left fender link runs from KihonP1 to KihonPF1, both shifted by
                        ' aMat.
                        Pt0.X = KihonP1.X - aMat
                        Pt0.Y = KihonP1.Y
                        Pt1.X = KihonPF1.X - aMat
                        Pt1.Y = KihonPF1.Y

                        funCal_cvt(Pt0.X, Pt0.Y, mXmid, mYmid, cos_th, sin_th, z_scl, mZYmid, mZXmid, PtF0.X, PtF0.Y)
                        funCal_cvt(Pt1.X, Pt1.Y, mXmid, mYmid, cos_th, sin_th, z_scl, mZYmid, mZXmid, PtF1.X, PtF1.Y)
                        aSunpo = Marume.funMarume(GetSunpoValue(Pt0.X, Pt0.Y, Pt1.X, Pt1.Y), 0.001, 0) * 1000
                        DrawSunpo(PtF0.X, PtF0.Y, PtF1.X, PtF1.Y, "", aSunpo, 0, SugaT, e, Sunpo_Disp, ScanW, ScanH, 2, 0, 0, 0, 0, 0)

                    End If
                    ' The body link spans KihonP3 to KihonP1 at the same aMat-shifted X.
                    Pt0.X = KihonP3.X - aMat
                    Pt0.Y = KihonP3.Y
                    Pt1.X = KihonP1.X - aMat
                    Pt1.Y = KihonP1.Y

                    funCal_cvt(Pt0.X, Pt0.Y, mXmid, mYmid, cos_th, sin_th, z_scl, mZYmid, mZXmid, PtF0.X, PtF0.Y)
                    funCal_cvt(Pt1.X, Pt1.Y, mXmid, mYmid, cos_th, sin_th, z_scl, mZYmid, mZXmid, PtF1.X, PtF1.Y)
                    aSunpo = Marume.funMarume(GetSunpoValue(Pt0.X, Pt0.Y, Pt1.X, Pt1.Y), 0.001, 0) * 1000
                    DrawSunpo(PtF0.X, PtF0.Y, PtF1.X, PtF1.Y, "", aSunpo, 0, SugaT, e, Sunpo_Disp, ScanW, ScanH, 2, 0, 0, 0, 0, 0)

                    If 0 <= GetFuType(0) Then        '右

                        ' The right fender link runs from KihonPF3 to KihonP3.
                        Pt0.X = KihonPF3.X - aMat
                        Pt0.Y = KihonPF3.Y
                        Pt1.X = KihonP3.X - aMat
                        Pt1.Y = KihonP3.Y
                        funCal_cvt(Pt0.X, Pt0.Y, mXmid, mYmid, cos_th, sin_th, z_scl, mZYmid, mZXmid, PtF0.X, PtF0.Y)
                        funCal_cvt(Pt1.X, Pt1.Y, mXmid, mYmid, cos_th, sin_th, z_scl, mZYmid, mZXmid, PtF1.X, PtF1.Y)
                        aSunpo = Marume.funMarume(GetSunpoValue(Pt0.X, Pt0.Y, Pt1.X, Pt1.Y), 0.001, 0) * 1000
                        DrawSunpo(PtF0.X, PtF0.Y, PtF1.X, PtF1.Y, "", aSunpo, 0, SugaT, e, Sunpo_Disp, ScanW, ScanH, 2, 0, 0, 0, 0, 0)
                    End If
                    SugaT = SugaT + 1
                End If

                ' The GM dimension joins G.Z and G.Z + GM with mid-width extras and a final
                ' argument of 3.
                ScanW = 1
                HeiraiH = 0

                ' Both branches put the smaller X in Pt0 and Pt0's twin in PtS0. With a positive
                ' GM, SugaK is stepped back so this dimension gets the same counter the G
                ' dimension used at 896.
                If 0 < aDC1 Then
                    ' Example: G.Z = 1.2 and GM = 0.5 give Pt0.X = 1.2 and Pt1.X = 1.7, on the
                    ' same SugaK value the G dimension used.
                    SugaK = SugaK - 1
                    Pt0.X = aC1
                    Pt0.Y = KihonPF3.Y
                    Pt1.X = aC1 + aDC1
                    Pt1.Y = KihonPF3.Y

                    PtS0.X = aC1
                    PtS0.Y = (KihonPF1.Y + KihonPF3.Y) / 2
                    PtS1.X = aC1 + aDC1
                    PtS1.Y = (KihonPF1.Y + KihonPF3.Y) / 2
                Else
                    ' With GM of zero or less, SugaK is not stepped back, so this dimension takes
                    ' the next counter after G.
                    Pt0.X = aC1 + aDC1
                    Pt0.Y = KihonPF3.Y
                    Pt1.X = aC1
                    Pt1.Y = KihonPF3.Y

                    PtS0.X = aC1 + aDC1
                    PtS0.Y = (KihonPF1.Y + KihonPF3.Y) / 2
                    PtS1.X = aC1
                    PtS1.Y = (KihonPF1.Y + KihonPF3.Y) / 2
                End If

                funCal_cvt(Pt0.X, Pt0.Y, mXmid, mYmid, cos_th, sin_th, z_scl, mZYmid, mZXmid, PtF0.X, PtF0.Y)
                funCal_cvt(Pt1.X, Pt1.Y, mXmid, mYmid, cos_th, sin_th, z_scl, mZYmid, mZXmid, PtF1.X, PtF1.Y)
                funCal_cvt(PtS0.X, PtS0.Y, mXmid, mYmid, cos_th, sin_th, z_scl, mZYmid, mZXmid, PtT0.X, PtT0.Y)
                funCal_cvt(PtS1.X, PtS1.Y, mXmid, mYmid, cos_th, sin_th, z_scl, mZYmid, mZXmid, PtT1.X, PtT1.Y)

                aSunpo = Marume.funMarume(GetSunpoValue(Pt0.X, Pt0.Y, Pt1.X, Pt1.Y), 0.001, 0) * 1000
                DrawSunpo(PtF0.X, PtF0.Y, PtF1.X, PtF1.Y, "", aSunpo, 0, SugaK, e, Sunpo_Disp, ScanW, HeiraiH, 2, PtT0.X, PtT0.Y, PtT1.X, PtT1.Y, 3)

                ScanW = 0
                HeiraiH = Sunpo_Disp

                ' The overall span uses the fender-inclusive points KihonPF3 and KihonPF1.
                Pt0.X = KihonPF3.X - aMat
                ' This span covers the whole fender-inclusive width and is drawn whether or not
                ' any fender exists.
                Pt0.Y = KihonPF3.Y
                Pt1.X = KihonPF1.X - aMat
                Pt1.Y = KihonPF1.Y

                funCal_cvt(Pt0.X, Pt0.Y, mXmid, mYmid, cos_th, sin_th, z_scl, mZYmid, mZXmid, PtF0.X, PtF0.Y)
                funCal_cvt(Pt1.X, Pt1.Y, mXmid, mYmid, cos_th, sin_th, z_scl, mZYmid, mZXmid, PtF1.X, PtF1.Y)

                aSunpo = Marume.funMarume(GetSunpoValue(Pt0.X, Pt0.Y, Pt1.X, Pt1.Y), 0.001, 0) * 1000
                DrawSunpo(PtF0.X, PtF0.Y, PtF1.X, PtF1.Y, "", aSunpo, 0, SugaT, e, Sunpo_Disp, ScanW, ScanH, 2, 0, 0, 0, 0, 0)


                ' The d mark starts at D - Atu.Mat on KihonPF1.Y. Atu.Mat is used here, while
                ' TxtMat set aMat for the chains.
                Pt0.X = aZenkutuMark - Atu.Mat
                Pt0.Y = KihonPF1.Y

                funCal_cvt(Pt0.X, Pt0.Y, mXmid, mYmid, cos_th, sin_th, z_scl, mZYmid, mZXmid, PtF0.X, PtF0.Y)
                ' The mark line runs 50 pixels from the converted D - Atu.Mat point. xx takes its
                ' end with X and Y swapped for the screen.
                PtF1.X = PtF0.X
                ' PtF1.Y is used as the screen x, so the mark line is horizontal on screen and xx
                ' is its right-hand end.
                PtF1.Y = PtF0.Y + 50

                xx.X = PtF1.Y
                xx.Y = PtF1.X

                e.Graphics.DrawLine(System.Drawing.Pens.Aqua, CInt(PtF0.Y), CInt(PtF0.X), CInt(PtF1.Y), CInt(PtF1.X))

                ' Draw_SuiiMark is drawn at the end of the 50-pixel line, with the fixed 0.5
                ' argument.
                Call Draw_SuiiMark(e, xx, 0.5)

                FGPen.Dispose()
        End Select
    End Sub
End Class
