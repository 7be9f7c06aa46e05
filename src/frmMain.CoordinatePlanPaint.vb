' Paints the plan view in PictureBox1 from the shared model in Hensu. It draws the outline of each
' face in Hensu.Men, a letter-and-digit label for labelled faces, chains of dimension values, and
' the number of each point in Hensu.KP. Every model point goes through CalTool.funCal_cvt with one
' set of centre, rotation and scale values fixed at the start of the handler. When GetIkeihoukou()
' is 0 the converted X and Y are swapped on screen. Dimension chains are grouped by four local
' counters (spcnt, SpCnt2, SpCnt3, SpCnt4), each handed to BRINERIACal.DrawSunpo for one group of
' chains and raised here between groups; outlines are drawn first so text lands over them.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Imports System.Drawing.Drawing2D
Imports System.Drawing
Imports Microsoft.Win32
Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The handler calls GetIkeihoukou, GetKtype, GetTxtθ, GetFuType and GetKaku again at every use
    ''' instead of caching them, so every branch relies on those getters returning the same value
    ''' for the whole of one paint.
    ''' </summary>
    Private Sub PictureBox1_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles PictureBox1.Paint
        Dim px As Pen
        ' xk, yk, Zkx and Zky are centre values, and sucl and ssin are the cosine and sine handed
        ' to funCal_cvt together with z_scl. They are set once below and shared by every
        ' conversion in this handler, so outlines, labels and dimensions all use the same view.
        ' Sunpo holds the number shown by the current dimension.
        Dim xk, yk, Zkx, Zky, angle, Sunpo, sucl, ssin As Double
        Dim i As Integer
        ' Men_P1 and Men_P2 hold the two model-space ends of the segment being drawn or measured,
        ' and p1 and p2 are read back as their converted screen positions after funCal_cvt.
        ' Because these variables are reused for every segment, any coordinate a block does not
        ' assign keeps the value from the previous segment.
        Dim Men_P1, Men_P2, p1, p2 As Hensu.PointF_

        ' When SunpoCheck(0) returns -1 the handler returns before any drawing, so neither the
        ' selection rectangle nor the model is painted by this handler.
        If BRINERIACal.SunpoCheck(0) = -1 Then Exit Sub
        ' While Raver_DispSW is set, a yellow rectangle with corners (Mouse_xa, Mouse_ya) and
        ' (Mouse_xb, Mouse_yb) is drawn as four lines. It uses screen pixels directly, without
        ' funCal_cvt, and is painted first, so model outlines are drawn over it.
        If Raver_DispSW Then
            e.Graphics.DrawLine(System.Drawing.Pens.Yellow, Mouse_xa, Mouse_ya, Mouse_xa, Mouse_yb)
            e.Graphics.DrawLine(System.Drawing.Pens.Yellow, Mouse_xa, Mouse_yb, Mouse_xb, Mouse_yb)
            e.Graphics.DrawLine(System.Drawing.Pens.Yellow, Mouse_xb, Mouse_yb, Mouse_xb, Mouse_ya)
            e.Graphics.DrawLine(System.Drawing.Pens.Yellow, Mouse_xb, Mouse_ya, Mouse_xa, Mouse_ya)
        End If
        ' moji supplies the row letters and moji2 the column digits for face labels. Both accept
        ' indexes 0 to 7 only, so a row index or HNo outside that range makes the label lookup
        ' throw IndexOutOfRangeException.
        Dim moji(7), moji2(7) As String

        moji(0) = "A"
        moji(1) = "B"
        moji(2) = "C"
        moji(3) = "D"
        moji(4) = "E"
        moji(5) = "F"
        moji(6) = "G"
        moji(7) = "H"

        moji2(0) = "1"
        moji2(1) = "2"
        moji2(2) = "3"
        moji2(3) = "4"
        moji2(4) = "5"
        moji2(5) = "6"
        moji2(6) = "7"
        moji2(7) = "8"

        ' The pen starts white and solid; its DashStyle is changed per face and per edge below,
        ' and it is shared by every outline line in this handler.
        px = New System.Drawing.Pen(System.Drawing.Color.White)

        ' The two view modes differ in which z range feeds which centre and in the rotation. Mode
        ' 0 pairs Zkx with the zy range and Zky with the zx range and rotates by 180; any other
        ' value pairs them the other way and rotates by 90. xk and yk are the midpoints of the x
        ' and y ranges in both modes, for example x_min 0 and x_max 2000 give xk = 1000.
        If GetIkeihoukou() = 0 Then
            xk = (x_min + x_max) / 2
            yk = (y_min + y_max) / 2
            Zkx = (zy_min + zy_max) / 2
            Zky = (zx_min + zx_max) / 2
            angle = 180
        Else
            xk = (x_min + x_max) / 2
            yk = (y_min + y_max) / 2
            Zkx = (zx_min + zx_max) / 2
            Zky = (zy_min + zy_max) / 2
            angle = 90
        End If
        ' Math.Cos and Math.Sin take radians, hence the conversion. For 180 this yields sucl = -1
        ' and ssin of about 1.2E-16 rather than exactly 0. For 90 it yields sucl of about 6.1E-17
        ' and ssin = 1, so funCal_cvt always receives tiny nonzero terms instead of exact zeros.
        sucl = Math.Cos(BRINERIACal.Radians(angle))
        ssin = Math.Sin(BRINERIACal.Radians(angle))

        ' r1 and IkeiHoukou are reset before each dimension group and passed to DrawSunpo. Several
        ' calls further down pass a literal 0 in those positions instead, so changing r1 or
        ' IkeiHoukou does not affect those calls.
        Dim r1, IkeiHoukou, spcnt, SpCnt2, SpCnt3, SpCnt4 As Integer

        '面の描画
        For i = 0 To Hensu.MenN - 1
            ' Faces with Type 4 and ZoAA = 1 get no outline here, but the labelling loop below
            ' still labels them, adding a trailing prime mark. Type 4 faces are outlined dotted
            ' and every other type solid. The style is set per face because a Type 4 face leaves
            ' the pen dotted for whichever face comes next.
            If Hensu.Men(i).Type = 4 And Hensu.Men(i).ZoAA = 1 Then
                GoTo NextLoop_Men
            End If

            If Hensu.Men(i).Type <> 4 Then
                px.DashStyle = DashStyle.Solid
            Else
                px.DashStyle = DashStyle.Dot
            End If

            ' A face with N = 3 is closed as the triangle P0-P1-P2-P0. Faces whose N is not 3, 4
            ' or 5 draw nothing in this loop.
            If Hensu.Men(i).N = 3 Then
                Men_P1 = Hensu.Men(i).P(0)
                Men_P2 = Hensu.Men(i).P(1)
                Call CalTool.funCal_cvt(Men_P1.X, Men_P1.Y, xk, yk, sucl, ssin, z_scl, Zkx, Zky, p1.X, p1.Y)
                Call CalTool.funCal_cvt(Men_P2.X, Men_P2.Y, xk, yk, sucl, ssin, z_scl, Zkx, Zky, p2.X, p2.Y)
                ' In mode 0 the converted coordinates reach DrawLine with X and Y exchanged, so
                ' the converted X becomes the screen's vertical position. CInt rounds halves to
                ' even: 10.5 draws at 10 and 11.5 at 12. A value outside the Integer range raises
                ' OverflowException.
                If GetIkeihoukou() = 0 Then
                    e.Graphics.DrawLine(px, CInt(p1.Y), CInt(p1.X), CInt(p2.Y), CInt(p2.X))
                Else
                    e.Graphics.DrawLine(px, CInt(p1.X), CInt(p1.Y), CInt(p2.X), CInt(p2.Y))
                End If

                Men_P1 = Hensu.Men(i).P(1)
                Men_P2 = Hensu.Men(i).P(2)
                Call CalTool.funCal_cvt(Men_P1.X, Men_P1.Y, xk, yk, sucl, ssin, z_scl, Zkx, Zky, p1.X, p1.Y)
                Call CalTool.funCal_cvt(Men_P2.X, Men_P2.Y, xk, yk, sucl, ssin, z_scl, Zkx, Zky, p2.X, p2.Y)
                If GetIkeihoukou() = 0 Then
                    e.Graphics.DrawLine(px, CInt(p1.Y), CInt(p1.X), CInt(p2.Y), CInt(p2.X))
                Else
                    e.Graphics.DrawLine(px, CInt(p1.X), CInt(p1.Y), CInt(p2.X), CInt(p2.Y))
                End If

                Men_P1 = Hensu.Men(i).P(2)
                Men_P2 = Hensu.Men(i).P(0)
                Call CalTool.funCal_cvt(Men_P1.X, Men_P1.Y, xk, yk, sucl, ssin, z_scl, Zkx, Zky, p1.X, p1.Y)
                Call CalTool.funCal_cvt(Men_P2.X, Men_P2.Y, xk, yk, sucl, ssin, z_scl, Zkx, Zky, p2.X, p2.Y)
                If GetIkeihoukou() = 0 Then
                    e.Graphics.DrawLine(px, CInt(p1.Y), CInt(p1.X), CInt(p2.Y), CInt(p2.X))
                Else
                    e.Graphics.DrawLine(px, CInt(p1.X), CInt(p1.Y), CInt(p2.X), CInt(p2.Y))
                End If
            ElseIf Hensu.Men(i).N = 4 Then
                ' For N = 4 the corners are joined P0-P1, P1-P3, P3-P2, P2-P0, so P2 faces P0 and
                ' P3 faces P1. Joining them in plain index order would draw crossed diagonals.
                ' This plain outline is used whenever GetKtype() is not 2.
                If GetKtype() <> 2 Then

                    Men_P1 = Hensu.Men(i).P(0)
                    Men_P2 = Hensu.Men(i).P(1)
                    Call CalTool.funCal_cvt(Men_P1.X, Men_P1.Y, xk, yk, sucl, ssin, z_scl, Zkx, Zky, p1.X, p1.Y)
                    Call CalTool.funCal_cvt(Men_P2.X, Men_P2.Y, xk, yk, sucl, ssin, z_scl, Zkx, Zky, p2.X, p2.Y)
                    If GetIkeihoukou() = 0 Then
                        e.Graphics.DrawLine(px, CInt(p1.Y), CInt(p1.X), CInt(p2.Y), CInt(p2.X))
                    Else
                        e.Graphics.DrawLine(px, CInt(p1.X), CInt(p1.Y), CInt(p2.X), CInt(p2.Y))
                    End If

                    Men_P1 = Hensu.Men(i).P(1)
                    Men_P2 = Hensu.Men(i).P(3)
                    Call CalTool.funCal_cvt(Men_P1.X, Men_P1.Y, xk, yk, sucl, ssin, z_scl, Zkx, Zky, p1.X, p1.Y)
                    Call CalTool.funCal_cvt(Men_P2.X, Men_P2.Y, xk, yk, sucl, ssin, z_scl, Zkx, Zky, p2.X, p2.Y)
                    If GetIkeihoukou() = 0 Then
                        e.Graphics.DrawLine(px, CInt(p1.Y), CInt(p1.X), CInt(p2.Y), CInt(p2.X))
                    Else
                        e.Graphics.DrawLine(px, CInt(p1.X), CInt(p1.Y), CInt(p2.X), CInt(p2.Y))
                    End If

                    Men_P1 = Hensu.Men(i).P(3)
                    Men_P2 = Hensu.Men(i).P(2)
                    Call CalTool.funCal_cvt(Men_P1.X, Men_P1.Y, xk, yk, sucl, ssin, z_scl, Zkx, Zky, p1.X, p1.Y)
                    Call CalTool.funCal_cvt(Men_P2.X, Men_P2.Y, xk, yk, sucl, ssin, z_scl, Zkx, Zky, p2.X, p2.Y)
                    If GetIkeihoukou() = 0 Then
                        e.Graphics.DrawLine(px, CInt(p1.Y), CInt(p1.X), CInt(p2.Y), CInt(p2.X))
                    Else
                        e.Graphics.DrawLine(px, CInt(p1.X), CInt(p1.Y), CInt(p2.X), CInt(p2.Y))
                    End If

                    Men_P1 = Hensu.Men(i).P(2)
                    Men_P2 = Hensu.Men(i).P(0)
                    Call CalTool.funCal_cvt(Men_P1.X, Men_P1.Y, xk, yk, sucl, ssin, z_scl, Zkx, Zky, p1.X, p1.Y)
                    Call CalTool.funCal_cvt(Men_P2.X, Men_P2.Y, xk, yk, sucl, ssin, z_scl, Zkx, Zky, p2.X, p2.Y)
                    If GetIkeihoukou() = 0 Then
                        e.Graphics.DrawLine(px, CInt(p1.Y), CInt(p1.X), CInt(p2.Y), CInt(p2.X))
                    Else
                        e.Graphics.DrawLine(px, CInt(p1.X), CInt(p1.Y), CInt(p2.X), CInt(p2.Y))
                    End If
                Else
                    '時代箪笥の場合のムダな線削除
                    Men_P1 = Hensu.Men(i).P(0)
                    ' For GetKtype() = 2 the edge P0-P1 is always drawn with the face's style. The
                    ' other three edges depend on a cut-off level that is compared with the face's
                    ' P(2) and P(3).
                    Men_P2 = Hensu.Men(i).P(1)
                    Call CalTool.funCal_cvt(Men_P1.X, Men_P1.Y, xk, yk, sucl, ssin, z_scl, Zkx, Zky, p1.X, p1.Y)
                    Call CalTool.funCal_cvt(Men_P2.X, Men_P2.Y, xk, yk, sucl, ssin, z_scl, Zkx, Zky, p2.X, p2.Y)
                    If GetIkeihoukou() = 0 Then
                        e.Graphics.DrawLine(px, CInt(p1.Y), CInt(p1.X), CInt(p2.Y), CInt(p2.X))
                    Else
                        e.Graphics.DrawLine(px, CInt(p1.X), CInt(p1.Y), CInt(p2.X), CInt(p2.Y))
                    End If

                    ' The level here is KihonP4.Y - Keisya.HMae - Keisya.HAtu. For a Type 1 face
                    ' whose P(3).Y exceeds it, edge P1-P3 is split at the level. For example,
                    ' KihonP4.Y 2000, HMae 100 and HAtu 30 give 1870, so a P(3).Y of 1900 splits
                    ' the edge at Y = 1870. Other faces draw P1-P3 whole.
                    If Hensu.Men(i).Type = 1 And (Hensu.KihonP4.Y - Hensu.Keisya.HMae - Hensu.Keisya.HAtu) < Hensu.Men(i).P(3).Y Then
                        '内法より下に建具があった場合
                        Men_P1 = Hensu.Men(i).P(1)
                        ' The solid piece ends at (P(1).X, level), while the dotted piece below
                        ' starts at (P(3).X, level). Each piece therefore keeps the X of its own
                        ' corner.
                        Men_P2.X = Hensu.Men(i).P(1).X
                        Men_P2.Y = Hensu.KihonP4.Y - Hensu.Keisya.HMae - Hensu.Keisya.HAtu
                        Call CalTool.funCal_cvt(Men_P1.X, Men_P1.Y, xk, yk, sucl, ssin, z_scl, Zkx, Zky, p1.X, p1.Y)
                        Call CalTool.funCal_cvt(Men_P2.X, Men_P2.Y, xk, yk, sucl, ssin, z_scl, Zkx, Zky, p2.X, p2.Y)
                        If GetIkeihoukou() = 0 Then
                            e.Graphics.DrawLine(px, CInt(p1.Y), CInt(p1.X), CInt(p2.Y), CInt(p2.X))
                        Else
                            e.Graphics.DrawLine(px, CInt(p1.X), CInt(p1.Y), CInt(p2.X), CInt(p2.Y))
                        End If
                        ' The pen is dotted only for the piece between the level and P3, then set
                        ' back to solid. That reset relies on this branch being reached only by
                        ' Type 1 faces, whose base style is solid.
                        px.DashStyle = DashStyle.Dot
                        Men_P1.X = Hensu.Men(i).P(3).X
                        Men_P1.Y = Hensu.KihonP4.Y - Hensu.Keisya.HMae - Hensu.Keisya.HAtu
                        Men_P2 = Hensu.Men(i).P(3)
                        Call CalTool.funCal_cvt(Men_P1.X, Men_P1.Y, xk, yk, sucl, ssin, z_scl, Zkx, Zky, p1.X, p1.Y)
                        Call CalTool.funCal_cvt(Men_P2.X, Men_P2.Y, xk, yk, sucl, ssin, z_scl, Zkx, Zky, p2.X, p2.Y)
                        If GetIkeihoukou() = 0 Then
                            e.Graphics.DrawLine(px, CInt(p1.Y), CInt(p1.X), CInt(p2.Y), CInt(p2.X))
                        Else
                            e.Graphics.DrawLine(px, CInt(p1.X), CInt(p1.Y), CInt(p2.X), CInt(p2.Y))
                        End If
                        px.DashStyle = DashStyle.Solid
                    Else
                        Men_P1 = Hensu.Men(i).P(1)
                        Men_P2 = Hensu.Men(i).P(3)
                        Call CalTool.funCal_cvt(Men_P1.X, Men_P1.Y, xk, yk, sucl, ssin, z_scl, Zkx, Zky, p1.X, p1.Y)
                        Call CalTool.funCal_cvt(Men_P2.X, Men_P2.Y, xk, yk, sucl, ssin, z_scl, Zkx, Zky, p2.X, p2.Y)
                        If GetIkeihoukou() = 0 Then
                            e.Graphics.DrawLine(px, CInt(p1.Y), CInt(p1.X), CInt(p2.Y), CInt(p2.X))
                        Else
                            e.Graphics.DrawLine(px, CInt(p1.X), CInt(p1.Y), CInt(p2.X), CInt(p2.Y))
                        End If
                    End If

                    ' Under the same test the edge P3-P2 is drawn dotted and the pen is set back
                    ' to solid right after it, so edge P2-P0 starts solid. This test compares
                    ' P(3).Y with the KihonP4-based level, while the next one compares P(2).Y with
                    ' a KihonP3-based level.
                    If Hensu.Men(i).Type = 1 And (Hensu.KihonP4.Y - Hensu.Keisya.HMae - Hensu.Keisya.HAtu) < Hensu.Men(i).P(3).Y Then
                        px.DashStyle = DashStyle.Dot
                    End If
                    Men_P1 = Hensu.Men(i).P(3)
                    Men_P2 = Hensu.Men(i).P(2)
                    Call CalTool.funCal_cvt(Men_P1.X, Men_P1.Y, xk, yk, sucl, ssin, z_scl, Zkx, Zky, p1.X, p1.Y)
                    Call CalTool.funCal_cvt(Men_P2.X, Men_P2.Y, xk, yk, sucl, ssin, z_scl, Zkx, Zky, p2.X, p2.Y)
                    If GetIkeihoukou() = 0 Then
                        e.Graphics.DrawLine(px, CInt(p1.Y), CInt(p1.X), CInt(p2.Y), CInt(p2.X))
                    Else
                        e.Graphics.DrawLine(px, CInt(p1.X), CInt(p1.Y), CInt(p2.X), CInt(p2.Y))
                    End If
                    If Hensu.Men(i).Type = 1 And (Hensu.KihonP4.Y - Hensu.Keisya.HMae - Hensu.Keisya.HAtu) < Hensu.Men(i).P(3).Y Then
                        px.DashStyle = DashStyle.Solid
                    End If

                    ' This is the same split for edge P0-P2, using KihonP3.Y - HMae - HAtu as the
                    ' level. The solid piece runs from P0 to (P(0).X, level) and the dotted piece
                    ' from (P(0).X, level) to P2. Both pieces share P0's X, unlike the P1-P3
                    ' split, which switches to P3's X.
                    If Hensu.Men(i).Type = 1 And (Hensu.KihonP3.Y - Hensu.Keisya.HMae - Hensu.Keisya.HAtu) < Hensu.Men(i).P(2).Y Then
                        '内法より下に建具があった場合
                        Men_P1 = Hensu.Men(i).P(0)
                        Men_P2.X = Hensu.Men(i).P(0).X
                        Men_P2.Y = Hensu.KihonP3.Y - Hensu.Keisya.HMae - Hensu.Keisya.HAtu
                        Call CalTool.funCal_cvt(Men_P1.X, Men_P1.Y, xk, yk, sucl, ssin, z_scl, Zkx, Zky, p1.X, p1.Y)
                        Call CalTool.funCal_cvt(Men_P2.X, Men_P2.Y, xk, yk, sucl, ssin, z_scl, Zkx, Zky, p2.X, p2.Y)
                        If GetIkeihoukou() = 0 Then
                            e.Graphics.DrawLine(px, CInt(p1.Y), CInt(p1.X), CInt(p2.Y), CInt(p2.X))
                        Else
                            e.Graphics.DrawLine(px, CInt(p1.X), CInt(p1.Y), CInt(p2.X), CInt(p2.Y))
                        End If
                        px.DashStyle = DashStyle.Dot
                        Men_P1.X = Hensu.Men(i).P(0).X
                        Men_P1.Y = Hensu.KihonP3.Y - Hensu.Keisya.HMae - Hensu.Keisya.HAtu
                        Men_P2 = Hensu.Men(i).P(2)
                        Call CalTool.funCal_cvt(Men_P1.X, Men_P1.Y, xk, yk, sucl, ssin, z_scl, Zkx, Zky, p1.X, p1.Y)
                        Call CalTool.funCal_cvt(Men_P2.X, Men_P2.Y, xk, yk, sucl, ssin, z_scl, Zkx, Zky, p2.X, p2.Y)
                        If GetIkeihoukou() = 0 Then
                            e.Graphics.DrawLine(px, CInt(p1.Y), CInt(p1.X), CInt(p2.Y), CInt(p2.X))
                        Else
                            e.Graphics.DrawLine(px, CInt(p1.X), CInt(p1.Y), CInt(p2.X), CInt(p2.Y))
                        End If
                        px.DashStyle = DashStyle.Solid
                    Else
                        Men_P1 = Hensu.Men(i).P(2)
                        Men_P2 = Hensu.Men(i).P(0)
                        Call CalTool.funCal_cvt(Men_P1.X, Men_P1.Y, xk, yk, sucl, ssin, z_scl, Zkx, Zky, p1.X, p1.Y)
                        Call CalTool.funCal_cvt(Men_P2.X, Men_P2.Y, xk, yk, sucl, ssin, z_scl, Zkx, Zky, p2.X, p2.Y)
                        If GetIkeihoukou() = 0 Then
                            e.Graphics.DrawLine(px, CInt(p1.Y), CInt(p1.X), CInt(p2.Y), CInt(p2.X))
                        Else
                            e.Graphics.DrawLine(px, CInt(p1.X), CInt(p1.Y), CInt(p2.X), CInt(p2.Y))
                        End If
                    End If
                End If
            ElseIf Hensu.Men(i).N = 5 Then
                ' A face with N = 5 is closed in the order P0-P1-P4-P3-P2-P0, so P4 lies between
                ' P1 and P3 on the outline rather than after P3.
                Men_P1 = Hensu.Men(i).P(0)
                Men_P2 = Hensu.Men(i).P(1)
                Call CalTool.funCal_cvt(Men_P1.X, Men_P1.Y, xk, yk, sucl, ssin, z_scl, Zkx, Zky, p1.X, p1.Y)
                Call CalTool.funCal_cvt(Men_P2.X, Men_P2.Y, xk, yk, sucl, ssin, z_scl, Zkx, Zky, p2.X, p2.Y)
                If GetIkeihoukou() = 0 Then
                    e.Graphics.DrawLine(px, CInt(p1.Y), CInt(p1.X), CInt(p2.Y), CInt(p2.X))
                Else
                    e.Graphics.DrawLine(px, CInt(p1.X), CInt(p1.Y), CInt(p2.X), CInt(p2.Y))
                End If

                Men_P1 = Hensu.Men(i).P(1)
                Men_P2 = Hensu.Men(i).P(4)
                Call CalTool.funCal_cvt(Men_P1.X, Men_P1.Y, xk, yk, sucl, ssin, z_scl, Zkx, Zky, p1.X, p1.Y)
                Call CalTool.funCal_cvt(Men_P2.X, Men_P2.Y, xk, yk, sucl, ssin, z_scl, Zkx, Zky, p2.X, p2.Y)
                If GetIkeihoukou() = 0 Then
                    e.Graphics.DrawLine(px, CInt(p1.Y), CInt(p1.X), CInt(p2.Y), CInt(p2.X))
                Else
                    e.Graphics.DrawLine(px, CInt(p1.X), CInt(p1.Y), CInt(p2.X), CInt(p2.Y))
                End If

                Men_P1 = Hensu.Men(i).P(4)
                Men_P2 = Hensu.Men(i).P(3)
                Call CalTool.funCal_cvt(Men_P1.X, Men_P1.Y, xk, yk, sucl, ssin, z_scl, Zkx, Zky, p1.X, p1.Y)
                Call CalTool.funCal_cvt(Men_P2.X, Men_P2.Y, xk, yk, sucl, ssin, z_scl, Zkx, Zky, p2.X, p2.Y)
                If GetIkeihoukou() = 0 Then
                    e.Graphics.DrawLine(px, CInt(p1.Y), CInt(p1.X), CInt(p2.Y), CInt(p2.X))
                Else
                    e.Graphics.DrawLine(px, CInt(p1.X), CInt(p1.Y), CInt(p2.X), CInt(p2.Y))
                End If

                Men_P1 = Hensu.Men(i).P(3)
                Men_P2 = Hensu.Men(i).P(2)
                Call CalTool.funCal_cvt(Men_P1.X, Men_P1.Y, xk, yk, sucl, ssin, z_scl, Zkx, Zky, p1.X, p1.Y)
                Call CalTool.funCal_cvt(Men_P2.X, Men_P2.Y, xk, yk, sucl, ssin, z_scl, Zkx, Zky, p2.X, p2.Y)
                If GetIkeihoukou() = 0 Then
                    e.Graphics.DrawLine(px, CInt(p1.Y), CInt(p1.X), CInt(p2.Y), CInt(p2.X))
                Else
                    e.Graphics.DrawLine(px, CInt(p1.X), CInt(p1.Y), CInt(p2.X), CInt(p2.Y))
                End If

                Men_P1 = Hensu.Men(i).P(2)
                Men_P2 = Hensu.Men(i).P(0)
                Call CalTool.funCal_cvt(Men_P1.X, Men_P1.Y, xk, yk, sucl, ssin, z_scl, Zkx, Zky, p1.X, p1.Y)
                Call CalTool.funCal_cvt(Men_P2.X, Men_P2.Y, xk, yk, sucl, ssin, z_scl, Zkx, Zky, p2.X, p2.Y)
                If GetIkeihoukou() = 0 Then
                    e.Graphics.DrawLine(px, CInt(p1.Y), CInt(p1.X), CInt(p2.Y), CInt(p2.X))
                Else
                    e.Graphics.DrawLine(px, CInt(p1.X), CInt(p1.Y), CInt(p2.X), CInt(p2.Y))
                End If

            End If
NextLoop_Men:
        Next i

        ' For GetKtype() = 2, two solid lines span from KihonP2.X to KihonP1.X. One is at
        ' KihonP4.Y - HMae and the other a further HAtu beyond it, matching the level used to
        ' split edges above. Solid is set first because the last face may have left the pen
        ' dotted.
        If GetKtype() = 2 Then
            px.DashStyle = DashStyle.Solid
            Men_P1.X = Hensu.KihonP2.X
            Men_P1.Y = Hensu.KihonP4.Y - Hensu.Keisya.HMae
            Men_P2.X = Hensu.KihonP1.X
            Men_P2.Y = Hensu.KihonP4.Y - Hensu.Keisya.HMae
            Call CalTool.funCal_cvt(Men_P1.X, Men_P1.Y, xk, yk, sucl, ssin, z_scl, Zkx, Zky, p1.X, p1.Y)
            Call CalTool.funCal_cvt(Men_P2.X, Men_P2.Y, xk, yk, sucl, ssin, z_scl, Zkx, Zky, p2.X, p2.Y)
            If GetIkeihoukou() = 0 Then
                e.Graphics.DrawLine(px, CInt(p1.Y), CInt(p1.X), CInt(p2.Y), CInt(p2.X))
            Else
                e.Graphics.DrawLine(px, CInt(p1.X), CInt(p1.Y), CInt(p2.X), CInt(p2.Y))
            End If
            Men_P1.X = Hensu.KihonP2.X
            Men_P1.Y = Hensu.KihonP4.Y - Hensu.Keisya.HMae - Hensu.Keisya.HAtu
            Men_P2.X = Hensu.KihonP1.X
            Men_P2.Y = Hensu.KihonP4.Y - Hensu.Keisya.HMae - Hensu.Keisya.HAtu
            Call CalTool.funCal_cvt(Men_P1.X, Men_P1.Y, xk, yk, sucl, ssin, z_scl, Zkx, Zky, p1.X, p1.Y)
            Call CalTool.funCal_cvt(Men_P2.X, Men_P2.Y, xk, yk, sucl, ssin, z_scl, Zkx, Zky, p2.X, p2.Y)
            If GetIkeihoukou() = 0 Then
                e.Graphics.DrawLine(px, CInt(p1.Y), CInt(p1.X), CInt(p2.Y), CInt(p2.X))
            Else
                e.Graphics.DrawLine(px, CInt(p1.X), CInt(p1.Y), CInt(p2.X), CInt(p2.Y))
            End If
        End If

        '面の番号の表示
        For i = 0 To Hensu.MenN - 1
            ' Only Type 1 and Type 4 faces are labelled, and Type 1 faces are skipped when
            ' ChkAAD() returns 1. A font, brush and string format are created for each label and
            ' disposed at the end of that iteration.
            If Hensu.Men(i).Type = 1 Or Hensu.Men(i).Type = 4 Then
                If BRINERIACal.ChkAAD() = 1 And Hensu.Men(i).Type = 1 Then GoTo NextLoop_Men2
                Dim moji_fontsize As Integer

                moji_fontsize = 11
                Dim f As New Font("ＭＳ ゴシック", moji_fontsize)
                Dim moji_Size As SizeF
                moji_Size = e.Graphics.MeasureString(CStr(i), f)
                Dim moji_w As Double
                moji_w = CDbl(moji_Size.Width)
                Dim myBrush As New SolidBrush(Color.Red)
                Dim sf As New StringFormat
                sf.Alignment = StringAlignment.Center
                sf.LineAlignment = StringAlignment.Center
                Dim moji_s As String

                ' A label is a row letter plus a column digit. The letter index counts back from
                ' the last row, RNumA - VNo - 1, and the digit is HNo + 1. With RNumA = 3, VNo = 0
                ' and HNo = 1 the index is 2, giving "C2"; VNo = 2 would give "A2". This line also
                ' runs for Type 4 faces before their label is replaced, so their VNo must keep the
                ' index within 0 to 7 as well.
                moji_s = moji(Hensu.RNumA - Hensu.Men(i).VNo - 1) & moji2(Hensu.Men(i).HNo)
                If Hensu.Men(i).Type = 4 Then
                    If Hensu.Men(i).ZoAA <> 1 Then
                        moji_s = "A" & moji2(Hensu.Men(i).HNo)
                    Else
                        moji_s = "A" & moji2(Hensu.Men(i).HNo) & "'"
                    End If
                End If

                ' Each label is centred on the face's GA point after conversion, using the same
                ' mode-0 axis swap as the outlines.
                Call CalTool.funCal_cvt(Hensu.Men(i).GA.X, Hensu.Men(i).GA.Y, xk, yk, sucl, ssin, z_scl, Zkx, Zky, p1.X, p1.Y)

                If GetIkeihoukou() = 0 Then
                    e.Graphics.DrawString(moji_s, f, myBrush, p1.Y, p1.X, sf)
                Else
                    e.Graphics.DrawString(moji_s, f, myBrush, p1.X, p1.Y, sf)
                End If

                myBrush.Dispose()
                f.Dispose()
                sf.Dispose()
            End If
NextLoop_Men2:
        Next i

        ' The dimension counters, r1 and IkeiHoukou start from 0 on every paint. Every printed
        ' value below is measured by GetSunpoValue from the model points Men_P1 and Men_P2; the
        ' screen points p1 and p2 only position the drawing.
        spcnt = 0
        SpCnt2 = 0
        SpCnt3 = 0
        SpCnt4 = 0
        r1 = 0
        IkeiHoukou = 0

        ' For GetKtype() up to 2, the chain along KihonPF1.Y runs as follows: from KihonPF1 to the
        ' first column start, then column spans GetKaku(i,1,1) to GetKaku(i,0,1) alternating with
        ' gaps to the next column start, ending at KihonP2.X. With GetRNum1() = 2 this gives five
        ' pieces: lead, column 0, gap, column 1 and tail. Column spans pass 0 as the seventh
        ' DrawSunpo argument; lead, gap and tail pass 1.
        If GetKtype() <= 2 Then
            Men_P1 = Hensu.KihonPF1
            Men_P2.X = GetKaku(0, 1, 1)
            Men_P2.Y = Hensu.KihonPF1.Y
            Call CalTool.funCal_cvt(Men_P1.X, Men_P1.Y, xk, yk, sucl, ssin, z_scl, Zkx, Zky, p1.X, p1.Y)
            Call CalTool.funCal_cvt(Men_P2.X, Men_P2.Y, xk, yk, sucl, ssin, z_scl, Zkx, Zky, p2.X, p2.Y)
            ' The measured length goes through funMarume with 0.001 and 0 and is then multiplied
            ' by 1000, so a rounded result of 0.91 is shown as 910. Every dimension in this
            ' handler uses this same formula.
            Sunpo = Marume.funMarume(BRINERIACal.GetSunpoValue(Men_P1.X, Men_P1.Y, Men_P2.X, Men_P2.Y), 0.001, 0) * 1000
            Call BRINERIACal.DrawSunpo(p1.X, p1.Y, p2.X, p2.Y, "", Sunpo, 1, spcnt, e, GetIkeihoukou(), r1, 0, 2, 0, 0, 0, 0, 0)

            ' Gaps are drawn only between neighbouring columns, hence the test on GetRNum1() - 1.
            ' The tail after the loop reads column GetRNum1() - 1, so this branch expects at least
            ' one column.
            For i = 0 To GetRNum1() - 1
                Men_P1.X = GetKaku(i, 1, 1)
                Men_P1.Y = Hensu.KihonPF1.Y
                Men_P2.X = GetKaku(i, 0, 1)
                Men_P2.Y = Men_P1.Y
                Call CalTool.funCal_cvt(Men_P1.X, Men_P1.Y, xk, yk, sucl, ssin, z_scl, Zkx, Zky, p1.X, p1.Y)
                Call CalTool.funCal_cvt(Men_P2.X, Men_P2.Y, xk, yk, sucl, ssin, z_scl, Zkx, Zky, p2.X, p2.Y)
                Sunpo = Marume.funMarume(BRINERIACal.GetSunpoValue(Men_P1.X, Men_P1.Y, Men_P2.X, Men_P2.Y), 0.001, 0) * 1000
                Call BRINERIACal.DrawSunpo(p1.X, p1.Y, p2.X, p2.Y, "", Sunpo, 0, spcnt, e, GetIkeihoukou(), r1, 0, 2, 0, 0, 0, 0, 0)
                If i < GetRNum1() - 1 Then
                    Men_P1.X = GetKaku(i, 0, 1)
                    Men_P1.Y = Hensu.KihonPF1.Y
                    Men_P2.X = GetKaku(i + 1, 1, 1)
                    Men_P2.Y = Men_P1.Y
                    Call CalTool.funCal_cvt(Men_P1.X, Men_P1.Y, xk, yk, sucl, ssin, z_scl, Zkx, Zky, p1.X, p1.Y)
                    Call CalTool.funCal_cvt(Men_P2.X, Men_P2.Y, xk, yk, sucl, ssin, z_scl, Zkx, Zky, p2.X, p2.Y)
                    Sunpo = Marume.funMarume(BRINERIACal.GetSunpoValue(Men_P1.X, Men_P1.Y, Men_P2.X, Men_P2.Y), 0.001, 0) * 1000
                    Call BRINERIACal.DrawSunpo(p1.X, p1.Y, p2.X, p2.Y, "", Sunpo, 1, spcnt, e, GetIkeihoukou(), r1, 0, 2, 0, 0, 0, 0, 0)
                End If
            Next i
            Men_P1.X = GetKaku(GetRNum1() - 1, 0, 1)
            Men_P1.Y = Hensu.KihonPF1.Y
            Men_P2.X = Hensu.KihonP2.X
            Men_P2.Y = Men_P1.Y
            Call CalTool.funCal_cvt(Men_P1.X, Men_P1.Y, xk, yk, sucl, ssin, z_scl, Zkx, Zky, p1.X, p1.Y)
            Call CalTool.funCal_cvt(Men_P2.X, Men_P2.Y, xk, yk, sucl, ssin, z_scl, Zkx, Zky, p2.X, p2.Y)
            Sunpo = Marume.funMarume(BRINERIACal.GetSunpoValue(Men_P1.X, Men_P1.Y, Men_P2.X, Men_P2.Y), 0.001, 0) * 1000
            Call BRINERIACal.DrawSunpo(p1.X, p1.Y, p2.X, p2.Y, "", Sunpo, 1, spcnt, e, GetIkeihoukou(), r1, 0, 2, 0, 0, 0, 0, 0)
        Else
            ' For types above 2 the chain starts the same way. Each column's span, however, comes
            ' from the face that SearchMenNfromJI(0, i, 0, 0) returns. There is no closing tail
            ' piece in this branch.
            Men_P1 = Hensu.KihonPF1
            Men_P2.X = GetKaku(0, 1, 1)
            Men_P2.Y = Men_P1.Y
            Call CalTool.funCal_cvt(Men_P1.X, Men_P1.Y, xk, yk, sucl, ssin, z_scl, Zkx, Zky, p1.X, p1.Y)
            Call CalTool.funCal_cvt(Men_P2.X, Men_P2.Y, xk, yk, sucl, ssin, z_scl, Zkx, Zky, p2.X, p2.Y)
            Sunpo = Marume.funMarume(BRINERIACal.GetSunpoValue(Men_P1.X, Men_P1.Y, Men_P2.X, Men_P2.Y), 0.001, 0) * 1000
            Call BRINERIACal.DrawSunpo(p1.X, p1.Y, p2.X, p2.Y, "", Sunpo, 1, spcnt, e, GetIkeihoukou(), r1, 0, 2, 0, 0, 0, 0, 0)
            For i = 0 To GetRNum1() - 1
                Dim r4 As Integer
                ' A negative result means no face for this column, and the column adds neither a
                ' span nor a following gap.
                r4 = Hensu.SearchMenNfromJI(0, i, 0, 0)
                If r4 >= 0 Then
                    ' When L12 and L34 differ by less than 0.0001, the span is GetKaku(i,1,1) plus
                    ' L12, followed by the gap to the next column. Otherwise, if L12 exceeds
                    ' 0.0001, a single dimension runs from the column start to the far edge with
                    ' no gap. A face with unequal lengths and L12 of 0.0001 or less adds nothing.
                    If Math.Abs(Hensu.Men(r4).L12 - Hensu.Men(r4).L34) < 0.0001 Then
                        Men_P1.X = GetKaku(i, 1, 1)
                        Men_P1.Y = Hensu.KihonPF1.Y
                        Men_P2.X = Men_P1.X + Hensu.Men(r4).L12
                        Men_P2.Y = Men_P1.Y
                        Call CalTool.funCal_cvt(Men_P1.X, Men_P1.Y, xk, yk, sucl, ssin, z_scl, Zkx, Zky, p1.X, p1.Y)
                        Call CalTool.funCal_cvt(Men_P2.X, Men_P2.Y, xk, yk, sucl, ssin, z_scl, Zkx, Zky, p2.X, p2.Y)
                        Sunpo = Marume.funMarume(BRINERIACal.GetSunpoValue(Men_P1.X, Men_P1.Y, Men_P2.X, Men_P2.Y), 0.001, 0) * 1000
                        Call BRINERIACal.DrawSunpo(p1.X, p1.Y, p2.X, p2.Y, "", Sunpo, 0, spcnt, e, GetIkeihoukou(), r1, 0, 2, 0, 0, 0, 0, 0)
                        If i < GetRNum1() - 1 Then
                            Men_P1.X = GetKaku(i, 0, 1)
                            Men_P1.Y = Hensu.KihonPF1.Y
                            Men_P2.X = GetKaku(i + 1, 1, 1)
                            Men_P2.Y = Men_P1.Y
                            Call CalTool.funCal_cvt(Men_P1.X, Men_P1.Y, xk, yk, sucl, ssin, z_scl, Zkx, Zky, p1.X, p1.Y)
                            Call CalTool.funCal_cvt(Men_P2.X, Men_P2.Y, xk, yk, sucl, ssin, z_scl, Zkx, Zky, p2.X, p2.Y)
                            Sunpo = Marume.funMarume(BRINERIACal.GetSunpoValue(Men_P1.X, Men_P1.Y, Men_P2.X, Men_P2.Y), 0.001, 0) * 1000
                            Call BRINERIACal.DrawSunpo(p1.X, p1.Y, p2.X, p2.Y, "", Sunpo, 1, spcnt, e, GetIkeihoukou(), r1, 0, 2, 0, 0, 0, 0, 0)
                        End If
                    ElseIf Hensu.Men(r4).L12 > 0.0001 Then
                        Men_P1.X = GetKaku(i, 1, 1)
                        Men_P1.Y = Hensu.KihonPF1.Y
                        ' A GetTxtθ() value below 89.99999 picks the KihonPF2 edge, and anything
                        ' from 89.99999 up picks KihonP2. The margin makes a value such as
                        ' 89.999995 count as 90. The same cut-off is used at every θ test in this
                        ' handler.
                        If GetTxtθ() < 89.99999 Then
                            Men_P2.X = Hensu.KihonPF2.X
                        Else
                            Men_P2.X = Hensu.KihonP2.X
                        End If
                        Men_P2.Y = Men_P1.Y
                        Call CalTool.funCal_cvt(Men_P1.X, Men_P1.Y, xk, yk, sucl, ssin, z_scl, Zkx, Zky, p1.X, p1.Y)
                        Call CalTool.funCal_cvt(Men_P2.X, Men_P2.Y, xk, yk, sucl, ssin, z_scl, Zkx, Zky, p2.X, p2.Y)
                        Sunpo = Marume.funMarume(BRINERIACal.GetSunpoValue(Men_P1.X, Men_P1.Y, Men_P2.X, Men_P2.Y), 0.001, 0) * 1000
                        Call BRINERIACal.DrawSunpo(p1.X, p1.Y, p2.X, p2.Y, "", Sunpo, 0, spcnt, e, GetIkeihoukou(), r1, 0, 2, 0, 0, 0, 0, 0)
                    End If
                End If
            Next i
        End If
        ' spcnt is raised by 2 after the first chain, and later pieces along KihonPF1.Y reuse it.
        ' r1 and IkeiHoukou are set here for the SpCnt2 group that follows.
        spcnt = spcnt + 2
        r1 = 1
        IkeiHoukou = GetIkeihoukou()

        ' For GetKtype() = 2 the SpCnt2 group stacks three pieces along KihonP4.X: HMae from
        ' KihonP4, then HAtu, then the rest up to KihonP2; types 0 and 1 add nothing. For types
        ' above 2 the group appears only when a GetFuType value is non-negative. It always
        ' contains the P4-P2 span, plus P2-PF2 when GetFuType(1) is non-negative and PF4-P4 when
        ' GetFuType(0) is.
        If GetKtype() <= 2 Then
            If GetKtype() = 2 Then
                SpCnt2 = 0
                Men_P1 = Hensu.KihonP4
                Men_P2.X = Hensu.KihonP4.X
                Men_P2.Y = Hensu.KihonP4.Y - Hensu.Keisya.HMae
                Call CalTool.funCal_cvt(Men_P1.X, Men_P1.Y, xk, yk, sucl, ssin, z_scl, Zkx, Zky, p1.X, p1.Y)
                Call CalTool.funCal_cvt(Men_P2.X, Men_P2.Y, xk, yk, sucl, ssin, z_scl, Zkx, Zky, p2.X, p2.Y)
                Sunpo = Marume.funMarume(BRINERIACal.GetSunpoValue(Men_P1.X, Men_P1.Y, Men_P2.X, Men_P2.Y), 0.001, 0) * 1000
                Call BRINERIACal.DrawSunpo(p1.X, p1.Y, p2.X, p2.Y, "", Sunpo, 0, SpCnt2, e, GetIkeihoukou(), r1, IkeiHoukou, 2, 0, 0, 0, 0, 0)
                Men_P1.X = Hensu.KihonP4.X
                Men_P1.Y = Hensu.KihonP4.Y - Hensu.Keisya.HMae
                Men_P2.X = Hensu.KihonP4.X
                Men_P2.Y = Hensu.KihonP4.Y - Hensu.Keisya.HMae - Hensu.Keisya.HAtu
                Call CalTool.funCal_cvt(Men_P1.X, Men_P1.Y, xk, yk, sucl, ssin, z_scl, Zkx, Zky, p1.X, p1.Y)
                Call CalTool.funCal_cvt(Men_P2.X, Men_P2.Y, xk, yk, sucl, ssin, z_scl, Zkx, Zky, p2.X, p2.Y)
                Sunpo = Marume.funMarume(BRINERIACal.GetSunpoValue(Men_P1.X, Men_P1.Y, Men_P2.X, Men_P2.Y), 0.001, 0) * 1000
                Call BRINERIACal.DrawSunpo(p1.X, p1.Y, p2.X, p2.Y, "", Sunpo, 1, SpCnt2, e, GetIkeihoukou(), r1, IkeiHoukou, 2, 0, 0, 0, 0, 0)
                Men_P1.X = Hensu.KihonP4.X
                Men_P1.Y = Hensu.KihonP4.Y - Hensu.Keisya.HMae - Hensu.Keisya.HAtu
                Men_P2 = Hensu.KihonP2
                Call CalTool.funCal_cvt(Men_P1.X, Men_P1.Y, xk, yk, sucl, ssin, z_scl, Zkx, Zky, p1.X, p1.Y)
                Call CalTool.funCal_cvt(Men_P2.X, Men_P2.Y, xk, yk, sucl, ssin, z_scl, Zkx, Zky, p2.X, p2.Y)
                Sunpo = Marume.funMarume(BRINERIACal.GetSunpoValue(Men_P1.X, Men_P1.Y, Men_P2.X, Men_P2.Y), 0.001, 0) * 1000
                Call BRINERIACal.DrawSunpo(p1.X, p1.Y, p2.X, p2.Y, "", Sunpo, 0, SpCnt2, e, GetIkeihoukou(), r1, IkeiHoukou, 2, 0, 0, 0, 0, 0)
            End If
        ElseIf GetFuType(0) >= 0 Or GetFuType(1) >= 0 Then
            SpCnt2 = 0
            If GetFuType(1) >= 0 Then
                Men_P1 = Hensu.KihonP2
                Men_P2 = Hensu.KihonPF2
                Call CalTool.funCal_cvt(Men_P1.X, Men_P1.Y, xk, yk, sucl, ssin, z_scl, Zkx, Zky, p1.X, p1.Y)
                Call CalTool.funCal_cvt(Men_P2.X, Men_P2.Y, xk, yk, sucl, ssin, z_scl, Zkx, Zky, p2.X, p2.Y)
                Sunpo = Marume.funMarume(BRINERIACal.GetSunpoValue(Men_P1.X, Men_P1.Y, Men_P2.X, Men_P2.Y), 0.001, 0) * 1000
                Call BRINERIACal.DrawSunpo(p1.X, p1.Y, p2.X, p2.Y, "", Sunpo, 0, SpCnt2, e, GetIkeihoukou(), r1, IkeiHoukou, 2, 0, 0, 0, 0, 0)
            End If
            Men_P1 = Hensu.KihonP4
            Men_P2 = Hensu.KihonP2
            Call CalTool.funCal_cvt(Men_P1.X, Men_P1.Y, xk, yk, sucl, ssin, z_scl, Zkx, Zky, p1.X, p1.Y)
            Call CalTool.funCal_cvt(Men_P2.X, Men_P2.Y, xk, yk, sucl, ssin, z_scl, Zkx, Zky, p2.X, p2.Y)
            Sunpo = Marume.funMarume(BRINERIACal.GetSunpoValue(Men_P1.X, Men_P1.Y, Men_P2.X, Men_P2.Y), 0.001, 0) * 1000
            Call BRINERIACal.DrawSunpo(p1.X, p1.Y, p2.X, p2.Y, "", Sunpo, 0, SpCnt2, e, GetIkeihoukou(), r1, IkeiHoukou, 2, 0, 0, 0, 0, 0)
            If GetFuType(0) >= 0 Then
                Men_P1 = Hensu.KihonPF4
                Men_P2 = Hensu.KihonP4
                Call CalTool.funCal_cvt(Men_P1.X, Men_P1.Y, xk, yk, sucl, ssin, z_scl, Zkx, Zky, p1.X, p1.Y)
                Call CalTool.funCal_cvt(Men_P2.X, Men_P2.Y, xk, yk, sucl, ssin, z_scl, Zkx, Zky, p2.X, p2.Y)
                Sunpo = Marume.funMarume(BRINERIACal.GetSunpoValue(Men_P1.X, Men_P1.Y, Men_P2.X, Men_P2.Y), 0.001, 0) * 1000
                Call BRINERIACal.DrawSunpo(p1.X, p1.Y, p2.X, p2.Y, "", Sunpo, 0, SpCnt2, e, GetIkeihoukou(), r1, IkeiHoukou, 2, 0, 0, 0, 0, 0)
            End If
            SpCnt2 = SpCnt2 + 1
        End If

        r1 = 1
        IkeiHoukou = 0
        ' Types 0 and 2 get no chain along KihonPF3.Y. For the other types it mirrors the KihonPF1
        ' chain, but it looks up faces in row GetRNumA() - 1 and compares on L34 instead of L12.
        ' Types 1 and 4 read column ends with a third GetKaku argument of 2, while other types use
        ' 1.
        If GetKtype() = 0 Or GetKtype() = 2 Then
            '二間戸や時代箪笥の場合
        Else
            Men_P1 = Hensu.KihonPF3
            If GetKtype() = 1 Or GetKtype() = 4 Then
                Men_P2.X = GetKaku(0, 1, 2)
            Else
                Men_P2.X = GetKaku(0, 1, 1)
            End If
            Men_P2.Y = Hensu.KihonPF3.Y
            Call CalTool.funCal_cvt(Men_P1.X, Men_P1.Y, xk, yk, sucl, ssin, z_scl, Zkx, Zky, p1.X, p1.Y)
            Call CalTool.funCal_cvt(Men_P2.X, Men_P2.Y, xk, yk, sucl, ssin, z_scl, Zkx, Zky, p2.X, p2.Y)
            Sunpo = Marume.funMarume(BRINERIACal.GetSunpoValue(Men_P1.X, Men_P1.Y, Men_P2.X, Men_P2.Y), 0.001, 0) * 1000
            Call BRINERIACal.DrawSunpo(p1.X, p1.Y, p2.X, p2.Y, "", Sunpo, 1, SpCnt3, e, GetIkeihoukou(), r1, 0, 2, 0, 0, 0, 0, 0)
            For i = 0 To GetRNum1() - 1 '間にある寸法表示
                Dim r5 As Integer
                r5 = Hensu.SearchMenNfromJI(GetRNumA() - 1, i, 0, 0)
                If r5 >= 0 Then
                    If Math.Abs(Hensu.Men(r5).L12 - Hensu.Men(r5).L34) < 0.0001 Then
                        If GetKtype() = 1 Or GetKtype() = 4 Then
                            Men_P1.X = GetKaku(i, 1, 2)
                            ' Men_P1.Y keeps the KihonPF3.Y it received at the start of this
                            ' block, because no path in this loop assigns it a different value.
                            Men_P1.Y = Men_P1.Y
                            Men_P2.X = GetKaku(i, 1, 2) + Hensu.Men(r5).L34
                            Men_P2.Y = Hensu.KihonPF3.Y
                        Else
                            Men_P1.X = GetKaku(i, 1, 1)
                            Men_P1.Y = Men_P1.Y
                            Men_P2.X = GetKaku(i, 1, 1) + Hensu.Men(r5).L34
                            Men_P2.Y = Hensu.KihonPF3.Y
                        End If
                        Call CalTool.funCal_cvt(Men_P1.X, Men_P1.Y, xk, yk, sucl, ssin, z_scl, Zkx, Zky, p1.X, p1.Y)
                        Call CalTool.funCal_cvt(Men_P2.X, Men_P2.Y, xk, yk, sucl, ssin, z_scl, Zkx, Zky, p2.X, p2.Y)
                        Sunpo = Marume.funMarume(BRINERIACal.GetSunpoValue(Men_P1.X, Men_P1.Y, Men_P2.X, Men_P2.Y), 0.001, 0) * 1000
                        Call BRINERIACal.DrawSunpo(p1.X, p1.Y, p2.X, p2.Y, "", Sunpo, 0, SpCnt3, e, GetIkeihoukou(), r1, 0, 2, 0, 0, 0, 0, 0)
                        If i < GetRNum1() - 1 Then
                            If GetKtype() = 1 Or GetKtype() = 4 Then
                                Men_P1.X = GetKaku(i, 0, 2)
                                Men_P1.Y = Men_P1.Y
                                Men_P2.X = GetKaku(i + 1, 1, 2)
                                Men_P2.Y = Hensu.KihonPF3.Y
                            Else
                                Men_P1.X = GetKaku(i, 0, 1)
                                Men_P1.Y = Men_P1.Y
                                Men_P2.X = GetKaku(i + 1, 1, 1)
                                Men_P2.Y = Hensu.KihonPF3.Y
                            End If
                            Call CalTool.funCal_cvt(Men_P1.X, Men_P1.Y, xk, yk, sucl, ssin, z_scl, Zkx, Zky, p1.X, p1.Y)
                            Call CalTool.funCal_cvt(Men_P2.X, Men_P2.Y, xk, yk, sucl, ssin, z_scl, Zkx, Zky, p2.X, p2.Y)
                            Sunpo = Marume.funMarume(BRINERIACal.GetSunpoValue(Men_P1.X, Men_P1.Y, Men_P2.X, Men_P2.Y), 0.001, 0) * 1000
                            Call BRINERIACal.DrawSunpo(p1.X, p1.Y, p2.X, p2.Y, "", Sunpo, 1, SpCnt3, e, GetIkeihoukou(), r1, 0, 2, 0, 0, 0, 0, 0)
                        End If
                    ElseIf Hensu.Men(r5).L34 > 0.0001 Then
                        ' When the lengths differ and L34 exceeds 0.0001, one piece runs from the
                        ' column start to KihonP4.X or KihonPF4.X, chosen by θ. This is the
                        ' reverse of the KihonPF1 chain, where the smaller θ picks the PF edge.
                        If GetKtype() = 1 Or GetKtype() = 4 Then
                            Men_P1.X = GetKaku(i, 1, 2)
                        Else
                            Men_P1.X = GetKaku(i, 1, 1)
                        End If
                        Men_P1.Y = Hensu.KihonPF3.Y
                        If GetTxtθ() < 89.99999 Then
                            Men_P2.X = Hensu.KihonP4.X
                        Else
                            Men_P2.X = Hensu.KihonPF4.X
                        End If
                        Men_P2.Y = Hensu.KihonPF3.Y
                        Call CalTool.funCal_cvt(Men_P1.X, Men_P1.Y, xk, yk, sucl, ssin, z_scl, Zkx, Zky, p1.X, p1.Y)
                        Call CalTool.funCal_cvt(Men_P2.X, Men_P2.Y, xk, yk, sucl, ssin, z_scl, Zkx, Zky, p2.X, p2.Y)
                        Sunpo = Marume.funMarume(BRINERIACal.GetSunpoValue(Men_P1.X, Men_P1.Y, Men_P2.X, Men_P2.Y), 0.001, 0) * 1000
                        Call BRINERIACal.DrawSunpo(p1.X, p1.Y, p2.X, p2.Y, "", Sunpo, 0, SpCnt3, e, GetIkeihoukou(), r1, 0, 2, 0, 0, 0, 0, 0)
                    End If
                End If
            Next i
            ' Only type 1 gets a closing piece from the last column end to KihonP4.X; the other
            ' types end this chain at their last column span.
            If GetKtype() = 1 Then
                Men_P1.X = GetKaku(GetRNum1() - 1, 0, 2)
                Men_P1.Y = Hensu.KihonPF3.Y
                Men_P2.X = Hensu.KihonP4.X
                Men_P2.Y = Men_P1.Y
                Call CalTool.funCal_cvt(Men_P1.X, Men_P1.Y, xk, yk, sucl, ssin, z_scl, Zkx, Zky, p1.X, p1.Y)
                Call CalTool.funCal_cvt(Men_P2.X, Men_P2.Y, xk, yk, sucl, ssin, z_scl, Zkx, Zky, p2.X, p2.Y)
                Sunpo = Marume.funMarume(BRINERIACal.GetSunpoValue(Men_P1.X, Men_P1.Y, Men_P2.X, Men_P2.Y), 0.001, 0) * 1000
                Call BRINERIACal.DrawSunpo(p1.X, p1.Y, p2.X, p2.Y, "", Sunpo, 1, SpCnt3, e, GetIkeihoukou(), r1, 0, 2, 0, 0, 0, 0, 0)
            End If
            SpCnt3 = SpCnt3 + 1
        End If

        ' The vertical chain along KihonP1.X uses SpCnt4. It runs from GetKaku(0,1,0) to KihonP1,
        ' then for each of the GetRNumA() rows the span GetKaku(i,0,0) to GetKaku(i,1,0) and the
        ' gap to the next row, and finally from KihonP3 to the last row. Here GetKaku results are
        ' used as Y values, and every X is KihonP1.X. Two rows give five pieces.
        r1 = 0
        IkeiHoukou = GetIkeihoukou()
        Men_P1.X = Hensu.KihonP1.X
        Men_P1.Y = GetKaku(0, 1, 0)
        Men_P2 = Hensu.KihonP1
        Call CalTool.funCal_cvt(Men_P1.X, Men_P1.Y, xk, yk, sucl, ssin, z_scl, Zkx, Zky, p1.X, p1.Y)
        Call CalTool.funCal_cvt(Men_P2.X, Men_P2.Y, xk, yk, sucl, ssin, z_scl, Zkx, Zky, p2.X, p2.Y)
        Sunpo = Marume.funMarume(BRINERIACal.GetSunpoValue(Men_P1.X, Men_P1.Y, Men_P2.X, Men_P2.Y), 0.001, 0) * 1000
        Call BRINERIACal.DrawSunpo(p1.X, p1.Y, p2.X, p2.Y, "", Sunpo, 0, SpCnt4, e, GetIkeihoukou(), r1, IkeiHoukou, 2, 0, 0, 0, 0, 0)
        For i = 0 To GetRNumA() - 1 '建具部分の寸法表示
            Men_P1.X = Hensu.KihonP1.X
            Men_P1.Y = GetKaku(i, 0, 0)
            Men_P2.X = Hensu.KihonP1.X
            Men_P2.Y = GetKaku(i, 1, 0)
            Call CalTool.funCal_cvt(Men_P1.X, Men_P1.Y, xk, yk, sucl, ssin, z_scl, Zkx, Zky, p1.X, p1.Y)
            Call CalTool.funCal_cvt(Men_P2.X, Men_P2.Y, xk, yk, sucl, ssin, z_scl, Zkx, Zky, p2.X, p2.Y)
            Sunpo = Marume.funMarume(BRINERIACal.GetSunpoValue(Men_P1.X, Men_P1.Y, Men_P2.X, Men_P2.Y), 0.001, 0) * 1000
            Call BRINERIACal.DrawSunpo(p1.X, p1.Y, p2.X, p2.Y, "", Sunpo, 0, SpCnt4, e, GetIkeihoukou(), r1, IkeiHoukou, 2, 0, 0, 0, 0, 0)
            If i < GetRNumA() - 1 Then
                Men_P1.X = Hensu.KihonP1.X
                Men_P1.Y = GetKaku(i + 1, 1, 0)
                Men_P2.X = Hensu.KihonP1.X
                Men_P2.Y = GetKaku(i, 0, 0)
                Call CalTool.funCal_cvt(Men_P1.X, Men_P1.Y, xk, yk, sucl, ssin, z_scl, Zkx, Zky, p1.X, p1.Y)
                Call CalTool.funCal_cvt(Men_P2.X, Men_P2.Y, xk, yk, sucl, ssin, z_scl, Zkx, Zky, p2.X, p2.Y)
                Sunpo = Marume.funMarume(BRINERIACal.GetSunpoValue(Men_P1.X, Men_P1.Y, Men_P2.X, Men_P2.Y), 0.001, 0) * 1000
                Call BRINERIACal.DrawSunpo(p1.X, p1.Y, p2.X, p2.Y, "", Sunpo, 0, SpCnt4, e, GetIkeihoukou(), r1, IkeiHoukou, 2, 0, 0, 0, 0, 0)
            End If
        Next i
        Men_P1 = Hensu.KihonP3
        Men_P2.X = Hensu.KihonP3.X
        Men_P2.Y = GetKaku(GetRNumA() - 1, 0, 0)
        Call CalTool.funCal_cvt(Men_P1.X, Men_P1.Y, xk, yk, sucl, ssin, z_scl, Zkx, Zky, p1.X, p1.Y)
        Call CalTool.funCal_cvt(Men_P2.X, Men_P2.Y, xk, yk, sucl, ssin, z_scl, Zkx, Zky, p2.X, p2.Y)
        Sunpo = Marume.funMarume(BRINERIACal.GetSunpoValue(Men_P1.X, Men_P1.Y, Men_P2.X, Men_P2.Y), 0.001, 0) * 1000
        Call BRINERIACal.DrawSunpo(p1.X, p1.Y, p2.X, p2.Y, "", Sunpo, 0, SpCnt4, e, GetIkeihoukou(), r1, IkeiHoukou, 2, 0, 0, 0, 0, 0)

        SpCnt4 = SpCnt4 + 1

        '防火区画(追加)
        If GetKtype() >= 3 And GetFuType(1) >= 0 Then
            ' When GetKtype() is 3 or more and GetFuType(1) is non-negative, the width at
            ' KihonPF1.Y is split into two pieces at KihonPF2.X or KihonP2.X, depending on θ. Both
            ' pieces go on spcnt with a literal 0 in place of r1, and spcnt is then raised so the
            ' overall width below uses the next value.
            r1 = 0
            IkeiHoukou = 0
            Men_P1 = Hensu.KihonPF1
            If GetTxtθ() < 89.99999 Then
                Men_P2.X = Hensu.KihonPF2.X
            Else
                Men_P2.X = Hensu.KihonP2.X
            End If
            Men_P2.Y = Men_P1.Y
            Call CalTool.funCal_cvt(Men_P1.X, Men_P1.Y, xk, yk, sucl, ssin, z_scl, Zkx, Zky, p1.X, p1.Y)
            Call CalTool.funCal_cvt(Men_P2.X, Men_P2.Y, xk, yk, sucl, ssin, z_scl, Zkx, Zky, p2.X, p2.Y)
            Sunpo = Marume.funMarume(BRINERIACal.GetSunpoValue(Men_P1.X, Men_P1.Y, Men_P2.X, Men_P2.Y), 0.001, 0) * 1000
            Call BRINERIACal.DrawSunpo(p1.X, p1.Y, p2.X, p2.Y, "", Sunpo, 0, spcnt, e, GetIkeihoukou(), 0, 0, 2, 0, 0, 0, 0, 0)
            ' Below 89.99999 the second piece runs from KihonPF2 to KihonP2.X at PF2's Y.
            ' Otherwise it runs from KihonP2.X at PF2's Y to KihonPF2, so the end order depends on
            ' θ.
            If GetTxtθ() < 89.99999 Then
                Men_P1 = Hensu.KihonPF2
                Men_P2.X = Hensu.KihonP2.X
                Men_P2.Y = Men_P1.Y
            Else
                Men_P1.X = Hensu.KihonP2.X
                Men_P1.Y = Hensu.KihonPF2.Y
                Men_P2 = Hensu.KihonPF2
            End If
            Call CalTool.funCal_cvt(Men_P1.X, Men_P1.Y, xk, yk, sucl, ssin, z_scl, Zkx, Zky, p1.X, p1.Y)
            Call CalTool.funCal_cvt(Men_P2.X, Men_P2.Y, xk, yk, sucl, ssin, z_scl, Zkx, Zky, p2.X, p2.Y)
            Sunpo = Marume.funMarume(BRINERIACal.GetSunpoValue(Men_P1.X, Men_P1.Y, Men_P2.X, Men_P2.Y), 0.001, 0) * 1000
            Call BRINERIACal.DrawSunpo(p1.X, p1.Y, p2.X, p2.Y, "", Sunpo, 0, spcnt, e, GetIkeihoukou(), 0, 0, 2, 0, 0, 0, 0, 0)
            spcnt = spcnt + 1
        End If

        ' This is the same two-piece split along KihonPF3.Y for GetFuType(0), placed on SpCnt3
        ' with r1 = 1. It splits at KihonP4.X below 89.99999 and at KihonPF4.X otherwise.
        If GetKtype() >= 3 And GetFuType(0) >= 0 Then
            r1 = 1
            IkeiHoukou = 0
            Men_P1 = Hensu.KihonPF3
            If GetTxtθ() < 89.99999 Then
                Men_P2.X = Hensu.KihonP4.X
            Else
                Men_P2.X = Hensu.KihonPF4.X
            End If
            Men_P2.Y = Hensu.KihonPF3.Y
            Call CalTool.funCal_cvt(Men_P1.X, Men_P1.Y, xk, yk, sucl, ssin, z_scl, Zkx, Zky, p1.X, p1.Y)
            Call CalTool.funCal_cvt(Men_P2.X, Men_P2.Y, xk, yk, sucl, ssin, z_scl, Zkx, Zky, p2.X, p2.Y)
            Sunpo = Marume.funMarume(BRINERIACal.GetSunpoValue(Men_P1.X, Men_P1.Y, Men_P2.X, Men_P2.Y), 0.001, 0) * 1000
            Call BRINERIACal.DrawSunpo(p1.X, p1.Y, p2.X, p2.Y, "", Sunpo, 0, SpCnt3, e, GetIkeihoukou(), r1, 0, 2, 0, 0, 0, 0, 0)
            If GetTxtθ() < 89.99999 Then
                Men_P1.X = Hensu.KihonP4.X
                Men_P1.Y = Hensu.KihonPF4.Y
                Men_P2 = Hensu.KihonPF4
            Else
                Men_P1 = Hensu.KihonPF4
                Men_P2.X = Hensu.KihonP4.X
                Men_P2.Y = Hensu.KihonPF4.Y
            End If
            Call CalTool.funCal_cvt(Men_P1.X, Men_P1.Y, xk, yk, sucl, ssin, z_scl, Zkx, Zky, p1.X, p1.Y)
            Call CalTool.funCal_cvt(Men_P2.X, Men_P2.Y, xk, yk, sucl, ssin, z_scl, Zkx, Zky, p2.X, p2.Y)
            Sunpo = Marume.funMarume(BRINERIACal.GetSunpoValue(Men_P1.X, Men_P1.Y, Men_P2.X, Men_P2.Y), 0.001, 0) * 1000
            Call BRINERIACal.DrawSunpo(p1.X, p1.Y, p2.X, p2.Y, "", Sunpo, 0, SpCnt3, e, GetIkeihoukou(), r1, 0, 2, 0, 0, 0, 0, 0)
            SpCnt3 = SpCnt3 + 1
        End If

        ' When a GetFuType value is non-negative, a second vertical group goes on SpCnt4. It
        ' always includes P3-P1, plus P1-PF1 for GetFuType(1) and PF3-P3 for GetFuType(0). SpCnt4
        ' is raised afterwards, so it is 1 or 2 for the overall height below.
        If GetFuType(1) >= 0 Or GetFuType(0) >= 0 Then
            r1 = 0
            IkeiHoukou = GetIkeihoukou()
            If GetFuType(1) >= 0 Then
                Men_P1 = Hensu.KihonP1
                Men_P2 = Hensu.KihonPF1
                Call CalTool.funCal_cvt(Men_P1.X, Men_P1.Y, xk, yk, sucl, ssin, z_scl, Zkx, Zky, p1.X, p1.Y)
                Call CalTool.funCal_cvt(Men_P2.X, Men_P2.Y, xk, yk, sucl, ssin, z_scl, Zkx, Zky, p2.X, p2.Y)
                Sunpo = Marume.funMarume(BRINERIACal.GetSunpoValue(Men_P1.X, Men_P1.Y, Men_P2.X, Men_P2.Y), 0.001, 0) * 1000
                Call BRINERIACal.DrawSunpo(p1.X, p1.Y, p2.X, p2.Y, "", Sunpo, 0, SpCnt4, e, GetIkeihoukou(), r1, IkeiHoukou, 2, 0, 0, 0, 0, 0)
            End If
            Men_P1 = Hensu.KihonP3
            Men_P2 = Hensu.KihonP1
            Call CalTool.funCal_cvt(Men_P1.X, Men_P1.Y, xk, yk, sucl, ssin, z_scl, Zkx, Zky, p1.X, p1.Y)
            Call CalTool.funCal_cvt(Men_P2.X, Men_P2.Y, xk, yk, sucl, ssin, z_scl, Zkx, Zky, p2.X, p2.Y)
            Sunpo = Marume.funMarume(BRINERIACal.GetSunpoValue(Men_P1.X, Men_P1.Y, Men_P2.X, Men_P2.Y), 0.001, 0) * 1000
            Call BRINERIACal.DrawSunpo(p1.X, p1.Y, p2.X, p2.Y, "", Sunpo, 0, SpCnt4, e, GetIkeihoukou(), r1, IkeiHoukou, 2, 0, 0, 0, 0, 0)
            If GetFuType(0) >= 0 Then
                Men_P1 = Hensu.KihonPF3
                Men_P2 = Hensu.KihonP3
                Call CalTool.funCal_cvt(Men_P1.X, Men_P1.Y, xk, yk, sucl, ssin, z_scl, Zkx, Zky, p1.X, p1.Y)
                Call CalTool.funCal_cvt(Men_P2.X, Men_P2.Y, xk, yk, sucl, ssin, z_scl, Zkx, Zky, p2.X, p2.Y)
                Sunpo = Marume.funMarume(BRINERIACal.GetSunpoValue(Men_P1.X, Men_P1.Y, Men_P2.X, Men_P2.Y), 0.001, 0) * 1000
                Call BRINERIACal.DrawSunpo(p1.X, p1.Y, p2.X, p2.Y, "", Sunpo, 0, SpCnt4, e, GetIkeihoukou(), r1, IkeiHoukou, 2, 0, 0, 0, 0, 0)
            End If
            SpCnt4 = SpCnt4 + 1
        End If

        ' The overall width at KihonPF1 runs to KihonPF2 for types up to 2, and for higher types
        ' when θ is at least 89.99999. For higher types with smaller θ it ends at KihonP2.X
        ' instead. It uses the current spcnt and literal zeros for r1 and IkeiHoukou.
        r1 = 0
        IkeiHoukou = 0
        If GetKtype() <= 2 Then
            Men_P1 = Hensu.KihonPF1
            Men_P2 = Hensu.KihonPF2
        ElseIf GetTxtθ() < 89.99999 Then
            Men_P1 = Hensu.KihonPF1
            Men_P2.X = Hensu.KihonP2.X
            Men_P2.Y = Men_P1.Y
        Else
            Men_P1 = Hensu.KihonPF1
            Men_P2 = Hensu.KihonPF2
        End If
        Call CalTool.funCal_cvt(Men_P1.X, Men_P1.Y, xk, yk, sucl, ssin, z_scl, Zkx, Zky, p1.X, p1.Y)
        Call CalTool.funCal_cvt(Men_P2.X, Men_P2.Y, xk, yk, sucl, ssin, z_scl, Zkx, Zky, p2.X, p2.Y)
        Sunpo = Marume.funMarume(BRINERIACal.GetSunpoValue(Men_P1.X, Men_P1.Y, Men_P2.X, Men_P2.Y), 0.001, 0) * 1000
        Call BRINERIACal.DrawSunpo(p1.X, p1.Y, p2.X, p2.Y, "", Sunpo, 0, spcnt, e, GetIkeihoukou(), 0, 0, 2, 0, 0, 0, 0, 0)

        ' The overall height runs from KihonPF3 to KihonPF1 on SpCnt4, after the vertical chains
        ' above have raised that counter.
        r1 = 0
        IkeiHoukou = GetIkeihoukou()
        Men_P1 = Hensu.KihonPF3
        Men_P2 = Hensu.KihonPF1
        Call CalTool.funCal_cvt(Men_P1.X, Men_P1.Y, xk, yk, sucl, ssin, z_scl, Zkx, Zky, p1.X, p1.Y)
        Call CalTool.funCal_cvt(Men_P2.X, Men_P2.Y, xk, yk, sucl, ssin, z_scl, Zkx, Zky, p2.X, p2.Y)
        Sunpo = Marume.funMarume(BRINERIACal.GetSunpoValue(Men_P1.X, Men_P1.Y, Men_P2.X, Men_P2.Y), 0.001, 0) * 1000
        Call BRINERIACal.DrawSunpo(p1.X, p1.Y, p2.X, p2.Y, "", Sunpo, 0, SpCnt4, e, GetIkeihoukou(), r1, IkeiHoukou, 2, 0, 0, 0, 0, 0)

        ' For types above 2 the span from KihonPF4 to KihonPF2 goes on SpCnt2. SpCnt2 is 1 here
        ' when the GetFuType group above ran, and 0 otherwise.
        If GetKtype() > 2 Then
            r1 = 1
            IkeiHoukou = GetIkeihoukou()
            Men_P1 = Hensu.KihonPF4
            Men_P2 = Hensu.KihonPF2
            Call CalTool.funCal_cvt(Men_P1.X, Men_P1.Y, xk, yk, sucl, ssin, z_scl, Zkx, Zky, p1.X, p1.Y)
            Call CalTool.funCal_cvt(Men_P2.X, Men_P2.Y, xk, yk, sucl, ssin, z_scl, Zkx, Zky, p2.X, p2.Y)
            Sunpo = Marume.funMarume(BRINERIACal.GetSunpoValue(Men_P1.X, Men_P1.Y, Men_P2.X, Men_P2.Y), 0.001, 0) * 1000
            Call BRINERIACal.DrawSunpo(p1.X, p1.Y, p2.X, p2.Y, "", Sunpo, 0, SpCnt2, e, GetIkeihoukou(), r1, IkeiHoukou, 2, 0, 0, 0, 0, 0)
        End If

        If GetKtype() > 2 Then
            r1 = 1
            IkeiHoukou = 0
            ' Below 89.99999 the width at KihonPF3 runs to KihonPF4. Otherwise it ends at
            ' KihonP4.X on PF4's Y. It goes on SpCnt3 after that counter's earlier raises.
            If GetTxtθ() < 89.99999 Then
                Men_P1 = Hensu.KihonPF3
                Men_P2 = Hensu.KihonPF4
            Else
                Men_P1 = Hensu.KihonPF3
                Men_P2.X = Hensu.KihonP4.X
                Men_P2.Y = Hensu.KihonPF4.Y
            End If
            Call CalTool.funCal_cvt(Men_P1.X, Men_P1.Y, xk, yk, sucl, ssin, z_scl, Zkx, Zky, p1.X, p1.Y)
            Call CalTool.funCal_cvt(Men_P2.X, Men_P2.Y, xk, yk, sucl, ssin, z_scl, Zkx, Zky, p2.X, p2.Y)
            Sunpo = Marume.funMarume(BRINERIACal.GetSunpoValue(Men_P1.X, Men_P1.Y, Men_P2.X, Men_P2.Y), 0.001, 0) * 1000
            Call BRINERIACal.DrawSunpo(p1.X, p1.Y, p2.X, p2.Y, "", Sunpo, 0, SpCnt3, e, GetIkeihoukou(), r1, 0, 2, 0, 0, 0, 0, 0)
        End If

        '点の番号の表示
        For i = 0 To Hensu.KPN - 1
            ' Point numbers are shown 1-based, so point 0 is labelled "1". Near horizontal and Far
            ' vertical alignment put the text's leading edge and bottom at the converted point, so
            ' the label sits beside the point instead of over it.
            Dim moji_fontsize As Integer = 11
            Dim f As New Font("ＭＳ ゴシック", moji_fontsize)
            Dim moji_Size As SizeF = e.Graphics.MeasureString(CStr(i), f)
            Dim moji_w As Double = CDbl(moji_Size.Width)
            Dim myBrush As New SolidBrush(Color.Red)
            Dim sf As New StringFormat
            sf.Alignment = StringAlignment.Near
            sf.LineAlignment = StringAlignment.Far
            Call CalTool.funCal_cvt(Hensu.KP(i).X, Hensu.KP(i).Y, xk, yk, sucl, ssin, z_scl, Zkx, Zky, p1.X, p1.Y)
            If GetIkeihoukou() = 0 Then
                e.Graphics.DrawString(CStr(i + 1), f, myBrush, p1.Y, p1.X, sf)
            Else
                e.Graphics.DrawString(CStr(i + 1), f, myBrush, p1.X, p1.Y, sf)
            End If
            ' px is released inside this loop, after every outline has been drawn. Any new drawing
            ' that needs px must be placed before this loop.
            px.Dispose()
            myBrush.Dispose()
            f.Dispose()
            sf.Dispose()
        Next i

    End Sub

End Class
