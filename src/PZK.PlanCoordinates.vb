' Writes a plan drawing of the current model as two text files in Hensu.BRINERIA_PATH: a short
' header file and the 平面図座標.pzk record file that the header names. HeimenZu_Zahyou reads the
' shared Hensu state, meaning the Kihon reference points, the Men face list, the KP points and the
' Keisya heights. From it, the function picks one centre, one rotation angle and one uniform scale
' so the model fits a fixed frame, then sends every model point through CalTool.funCal_cvt with
' those same parameters. The converted points become "L" line records for face outlines and ledger
' lines, "K" text records for face names and numbered KP markers, and two arrows drawn by
' DrawYa_PZK for the X and Y axes. frmMain.GetIkeihoukou() picks the rotation angle and whether
' each record writes the converted Y or X first, so its answer shapes every record.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic

Partial Module PZK
    '------------------------------------------------------------------------------
    '「平面図座標.pzk」を出力
    '   座標系:左上隅を原点,左から右へ,上から下へ正の座標軸をとる
    '
    'IN
    '　Men()
    '------------------------------------------------------------------------------
    Public Function HeimenZu_Zahyou() As Object
        ' Filenum holds the header file and filenum2 holds the drawing records; both stay open
        ' until the end of the function and are closed in reverse order.
        Dim Filenum, filenum2 As Integer
        Dim buf As String
        Dim Wx, Wy As Double
        ' mon is the fractional margin (0.1, i.e. 10%) added to the model extents, s0 is the final
        ' model-to-frame scale, and sc is an extra multiplier applied to s0.
        Dim s0, mon, sc As Double
        Dim mp As Hensu.PointF_

        Dim Mnam() As String
        Dim Hnam() As String
        Dim AR As Double
        Dim w1, w2 As Double
        Dim n1 As String

        ' Lookup tables for face labels: indexes 0 to 7 give the letters A to H and the digits 1
        ' to 8. Any face whose row or column number yields an index outside 0 to 7 raises an
        ' IndexOutOfRangeException in the label loop further down.
        ReDim Mnam(7)
        ReDim Hnam(7)
        Mnam(0) = "A"
        Mnam(1) = "B"
        Mnam(2) = "C"
        Mnam(3) = "D"
        Mnam(4) = "E"
        Mnam(5) = "F"
        Mnam(6) = "G"
        Mnam(7) = "H"
        Hnam(0) = "1"
        Hnam(1) = "2"
        Hnam(2) = "3"
        Hnam(3) = "4"
        Hnam(4) = "5"
        Hnam(5) = "6"
        Hnam(6) = "7"
        Hnam(7) = "8"

        '********************************************************************* 
        '「平面図座標(原点左上)」を出力
        '*********************************************************************
        Filenum = FreeFile()
        ' OpenMode.Output creates the file or truncates an existing one, so each run replaces the
        ' previous header completely.
        FileOpen(Filenum, Hensu.BRINERIA_PATH & "\25平面図座標.pdt", OpenMode.Output)
        buf = "平面図座標" : PrintLine(Filenum, buf)
        ' The second header line is whatever CalTool.DateTimeforPrn2 builds from the model file
        ' name with its folder and extension removed.
        buf = CalTool.DateTimeforPrn2(System.IO.Path.GetFileNameWithoutExtension(Hensu.BRINERIA_FILE)) : PrintLine(Filenum, buf)
        buf = "$N1 " & "平面図(座標)" : PrintLine(Filenum, buf)
        ' This line names 平面図座標.pzk, which is the file opened just below, so the two names must be
        ' changed together.
        buf = "$0  1行.pfm           平面図座標.pzk" : PrintLine(Filenum, buf)
        buf = "00  平面図座標" : PrintLine(Filenum, buf)

        filenum2 = FreeFile()
        ' All geometry and text records go to this file; the header file gets nothing beyond its
        ' five lines.
        FileOpen(filenum2, Hensu.BRINERIA_PATH & "\平面図座標.pzk", OpenMode.Output)
        buf = "平面図座標" : PrintLine(filenum2, buf)


        '***********************************************************************
        '*  座標変換をする
        '***********************************************************************

        '
        ' 図枠の大きさ
        '
        Dim ZwX As Integer = 650 * 10
        ' Frame size in output units: 6500 wide by 4200 high. Both values are reused below, first
        ' halved for the centre and then reduced for the fitting area.
        Dim ZwY As Integer = 420 * 10
        ' The first record after the title is the frame size divided by 100 and rounded by Format
        ' "0", height first: 4200/100 and 6500/100 give "42 65".
        buf = VB.Format(ZwY / 100, "0") & " " & VB.Format(ZwX / 100, "0")
        PrintLine(filenum2, buf)

        '
        ' 中心決定
        '
        '-----図形判定-------
        mon = 0.1
        ' Both branches compute the same model centre. They differ only in which frame half-size
        ' goes to w1 or w2 and in the rotation angle, so the model is turned to suit the chosen
        ' orientation before it is fitted.
        If frmMain.GetIkeihoukou() = 0 Then
            ' Wx is halfway between KihonPF1.X and the larger of KihonPF2.X and KihonPF4.X; for
            ' example 0 and max(9000, 10000) give Wx = 5000. Wy is halfway between KihonPF1.Y and
            ' KihonPF3.Y.
            Wx = (Hensu.KihonPF1.X + (Math.Max(Hensu.KihonPF2.X, Hensu.KihonPF4.X))) / 2
            Wy = (Hensu.KihonPF1.Y + Hensu.KihonPF3.Y) / 2
            w1 = ZwX / 2      ' 図枠の中心を 図面の中心に対応させる
            w2 = ZwY / 2

            ' The angle is given in degrees and is later turned into the cosine and sine passed to
            ' every conversion; 180 is used for orientation 0 and 90 otherwise.
            AR = 180.0
        Else
            Wx = (Hensu.KihonPF1.X + (Math.Max(Hensu.KihonPF2.X, Hensu.KihonPF4.X))) / 2
            Wy = (Hensu.KihonPF1.Y + Hensu.KihonPF3.Y) / 2
            ' Here w1 receives the half height (2100) and w2 the half width (3250), the reverse of
            ' the other branch, matching the 90-degree turn.
            w1 = ZwY / 2 ' 図枠の中心を 図面の中心に対応させる
            w2 = ZwX / 2

            AR = 90.0
        End If

        '-----対座標系用移動→縮小と共有する中心座標に移動-------
        ZwX = ZwX - 700
        ZwY = ZwY - 700
        ' The reduced height always pairs with the model Y extent and the reduced width with the
        ' model X extent, whichever orientation was chosen above.
        Dim s_w1f700 As Integer = ZwY
        Dim s_w2f700 As Integer = ZwX
        ' Each extent is taken from the coordinate value itself, scaled up by 1 + mon, not from a
        ' difference between two points. For example, max(PF2.X, PF4.X) = 10000 gives s_K1 =
        ' 11000.
        Dim s_K1 As Double = Math.Max(Hensu.KihonPF2.X, Hensu.KihonPF4.X) * (1.0 + mon)
        Dim s_K2 As Double = Hensu.KihonPF3.Y * (1.0 + mon)
        ' Worked case: with s_K1 = 11000 and PF3.Y = 5000, s_K2 = 5500. Then ss1 = 3500/5500 ≈
        ' 0.636 and ss2 = 5800/11000 ≈ 0.527.
        Dim ss1 As Double = s_w1f700 / s_K2
        Dim ss2 As Double = s_w2f700 / s_K1
        ' The smaller ratio wins so that both directions fit inside the reduced frame; in the
        ' example s0 ≈ 0.527. On a tie, ss2 is taken, which has the same value. A zero extent
        ' gives a Double infinity, which then loses the comparison.
        If ss1 < ss2 Then
            s0 = ss1
        Else
            s0 = ss2
        End If

        ' With sc at 1.0, s0 is unchanged. Changing sc rescales every converted model point, but
        ' not the fixed sizes below, such as the 100 and 50 text heights and the 200 and 400 axis
        ' offsets.
        sc = 1.0
        s0 = s0 * sc


        '-----実際に座標変換(index順に 座標変換)-------
        Dim WcosP As Double = Math.Cos(BRINERIACal.Radians(AR))
        Dim WsinP As Double = Math.Sin(BRINERIACal.Radians(AR))

        Dim index As Integer
        Dim ansP1, ansP2, henP1, henP2 As Hensu.PointF_
        ' A single space separates the fields of every L and K record.
        Dim Alignment As String = " "
        ' xPMType becomes the fifth field of each L record: 0 for ordinary faces, and 2 for Type 4
        ' faces and for segments below the cut level. Its value carries over from one face to the
        ' next, so each branch that raises it to 2 must set it back.
        Dim xPMType As Integer = 0
        Dim ConP1 As Hensu.PointF_
        Dim h, ms, t0 As Double
        Dim buf2 As String

        ' Faces are visited in index order from 0 to MenN - 1; when MenN is 0, no face outline is
        ' written.
        For index = 0 To Hensu.MenN - 1

            ' The empty Then skips outlines only for Type 4 faces whose ZoAA is 1; these faces
            ' still receive a primed label in the label loop.
            If Hensu.Men(index).Type = 4 And Hensu.Men(index).ZoAA = 1 Then
            Else
                If Hensu.Men(index).Type <> 4 Then
                    xPMType = 0
                Else
                    xPMType = 2
                End If
                '-----１つの面の各頂点について座標変換-------
                If Hensu.Men(index).N = 3 Then
                    ansP1 = Hensu.Men(index).P(0)
                    ansP2 = Hensu.Men(index).P(1)
                    ' Each edge sends both endpoints through the same conversion, and the code
                    ' then reads henP1 and henP2 as the frame coordinates of the edge ends.
                    Call CalTool.funCal_cvt(ansP1.X, ansP1.Y, _
                                    Wx, Wy, _
                                    WcosP, WsinP, _
                                    s0, w1, w2, _
                                    henP1.X, henP1.Y)
                    Call CalTool.funCal_cvt(ansP2.X, ansP2.Y, _
                                    Wx, Wy, _
                                    WcosP, WsinP, _
                                    s0, w1, w2, _
                                    henP2.X, henP2.Y)
                    ' For orientation 0, each record writes the converted Y before X for both
                    ' ends; otherwise X comes first. The DrawYa_PZK calls and K records below
                    ' follow the same rule.
                    If frmMain.GetIkeihoukou() = 0 Then
                        ' Example: henP1 = (3400.4, 1200.6), henP2 = (5100, 1200.6) and xPMType 0
                        ' give "L 1201 3400 1201 5100 0 1", because Format "0" rounds to whole
                        ' units. The last field is always 1.
                        buf = "L " & VB.Format(henP1.Y, "0") & Alignment & VB.Format(henP1.X, "0") & Alignment & VB.Format(henP2.Y, "0") & Alignment & VB.Format(henP2.X, "0") & Alignment & VB.Format(xPMType, "0") & Alignment & "1" : PrintLine(filenum2, buf)
                    Else
                        buf = "L " & VB.Format(henP1.X, "0") & Alignment & VB.Format(henP1.Y, "0") & Alignment & VB.Format(henP2.X, "0") & Alignment & VB.Format(henP2.Y, "0") & Alignment & VB.Format(xPMType, "0") & Alignment & "1" : PrintLine(filenum2, buf)
                    End If
                    ansP1 = Hensu.Men(index).P(1)
                    ansP2 = Hensu.Men(index).P(2)
                    Call CalTool.funCal_cvt(ansP1.X, ansP1.Y, _
                                    Wx, Wy, _
                                    WcosP, WsinP, _
                                    s0, w1, w2, _
                                    henP1.X, henP1.Y)
                    Call CalTool.funCal_cvt(ansP2.X, ansP2.Y, _
                                    Wx, Wy, _
                                    WcosP, WsinP, _
                                    s0, w1, w2, _
                                    henP2.X, henP2.Y)
                    If frmMain.GetIkeihoukou() = 0 Then
                        buf = "L " & VB.Format(henP1.Y, "0") & Alignment & VB.Format(henP1.X, "0") & Alignment & VB.Format(henP2.Y, "0") & Alignment & VB.Format(henP2.X, "0") & Alignment & VB.Format(xPMType, "0") & Alignment & "1" : PrintLine(filenum2, buf)
                    Else
                        buf = "L " & VB.Format(henP1.X, "0") & Alignment & VB.Format(henP1.Y, "0") & Alignment & VB.Format(henP2.X, "0") & Alignment & VB.Format(henP2.Y, "0") & Alignment & VB.Format(xPMType, "0") & Alignment & "1" : PrintLine(filenum2, buf)
                    End If
                    ansP1 = Hensu.Men(index).P(2)
                    ansP2 = Hensu.Men(index).P(0)
                    Call CalTool.funCal_cvt(ansP1.X, ansP1.Y, _
                                    Wx, Wy, _
                                    WcosP, WsinP, _
                                    s0, w1, w2, _
                                    henP1.X, henP1.Y)
                    Call CalTool.funCal_cvt(ansP2.X, ansP2.Y, _
                                    Wx, Wy, _
                                    WcosP, WsinP, _
                                    s0, w1, w2, _
                                    henP2.X, henP2.Y)
                    If frmMain.GetIkeihoukou() = 0 Then
                        buf = "L " & VB.Format(henP1.Y, "0") & Alignment & VB.Format(henP1.X, "0") & Alignment & VB.Format(henP2.Y, "0") & Alignment & VB.Format(henP2.X, "0") & Alignment & VB.Format(xPMType, "0") & Alignment & "1" : PrintLine(filenum2, buf)
                    Else
                        buf = "L " & VB.Format(henP1.X, "0") & Alignment & VB.Format(henP1.Y, "0") & Alignment & VB.Format(henP2.X, "0") & Alignment & VB.Format(henP2.Y, "0") & Alignment & VB.Format(xPMType, "0") & Alignment & "1" : PrintLine(filenum2, buf)
                    End If
                ElseIf Hensu.Men(index).N = 4 Then
                    ' Outside KType 2, a four-point face is traced P0→P1→P3→P2→P0, so P3, not P2,
                    ' is the corner that follows P1 around the outline.
                    If Hensu.KType <> 2 Then
                        ansP1 = Hensu.Men(index).P(0)
                        ansP2 = Hensu.Men(index).P(1)
                        Call CalTool.funCal_cvt(ansP1.X, ansP1.Y, _
                                        Wx, Wy, _
                                        WcosP, WsinP, _
                                        s0, w1, w2, _
                                        henP1.X, henP1.Y)
                        Call CalTool.funCal_cvt(ansP2.X, ansP2.Y, _
                                        Wx, Wy, _
                                        WcosP, WsinP, _
                                        s0, w1, w2, _
                                        henP2.X, henP2.Y)
                        If frmMain.GetIkeihoukou() = 0 Then
                            buf = "L " & VB.Format(henP1.Y, "0") & Alignment & VB.Format(henP1.X, "0") & Alignment & VB.Format(henP2.Y, "0") & Alignment & VB.Format(henP2.X, "0") & Alignment & VB.Format(xPMType, "0") & Alignment & "1" : PrintLine(filenum2, buf)
                        Else
                            buf = "L " & VB.Format(henP1.X, "0") & Alignment & VB.Format(henP1.Y, "0") & Alignment & VB.Format(henP2.X, "0") & Alignment & VB.Format(henP2.Y, "0") & Alignment & VB.Format(xPMType, "0") & Alignment & "1" : PrintLine(filenum2, buf)
                        End If
                        ansP1 = Hensu.Men(index).P(1)
                        ansP2 = Hensu.Men(index).P(3)
                        Call CalTool.funCal_cvt(ansP1.X, ansP1.Y, _
                                        Wx, Wy, _
                                        WcosP, WsinP, _
                                        s0, w1, w2, _
                                        henP1.X, henP1.Y)
                        Call CalTool.funCal_cvt(ansP2.X, ansP2.Y, _
                                        Wx, Wy, _
                                        WcosP, WsinP, _
                                        s0, w1, w2, _
                                        henP2.X, henP2.Y)
                        If frmMain.GetIkeihoukou() = 0 Then
                            buf = "L " & VB.Format(henP1.Y, "0") & Alignment & VB.Format(henP1.X, "0") & Alignment & VB.Format(henP2.Y, "0") & Alignment & VB.Format(henP2.X, "0") & Alignment & VB.Format(xPMType, "0") & Alignment & "1" : PrintLine(filenum2, buf)
                        Else
                            buf = "L " & VB.Format(henP1.X, "0") & Alignment & VB.Format(henP1.Y, "0") & Alignment & VB.Format(henP2.X, "0") & Alignment & VB.Format(henP2.Y, "0") & Alignment & VB.Format(xPMType, "0") & Alignment & "1" : PrintLine(filenum2, buf)
                        End If
                        ansP1 = Hensu.Men(index).P(3)
                        ansP2 = Hensu.Men(index).P(2)
                        Call CalTool.funCal_cvt(ansP1.X, ansP1.Y, _
                                        Wx, Wy, _
                                        WcosP, WsinP, _
                                        s0, w1, w2, _
                                        henP1.X, henP1.Y)
                        Call CalTool.funCal_cvt(ansP2.X, ansP2.Y, _
                                        Wx, Wy, _
                                        WcosP, WsinP, _
                                        s0, w1, w2, _
                                        henP2.X, henP2.Y)
                        If frmMain.GetIkeihoukou() = 0 Then
                            buf = "L " & VB.Format(henP1.Y, "0") & Alignment & VB.Format(henP1.X, "0") & Alignment & VB.Format(henP2.Y, "0") & Alignment & VB.Format(henP2.X, "0") & Alignment & VB.Format(xPMType, "0") & Alignment & "1" : PrintLine(filenum2, buf)
                        Else
                            buf = "L " & VB.Format(henP1.X, "0") & Alignment & VB.Format(henP1.Y, "0") & Alignment & VB.Format(henP2.X, "0") & Alignment & VB.Format(henP2.Y, "0") & Alignment & VB.Format(xPMType, "0") & Alignment & "1" : PrintLine(filenum2, buf)
                        End If
                        ansP1 = Hensu.Men(index).P(2)
                        ansP2 = Hensu.Men(index).P(0)
                        Call CalTool.funCal_cvt(ansP1.X, ansP1.Y, _
                                        Wx, Wy, _
                                        WcosP, WsinP, _
                                        s0, w1, w2, _
                                        henP1.X, henP1.Y)
                        Call CalTool.funCal_cvt(ansP2.X, ansP2.Y, _
                                        Wx, Wy, _
                                        WcosP, WsinP, _
                                        s0, w1, w2, _
                                        henP2.X, henP2.Y)
                        If frmMain.GetIkeihoukou() = 0 Then
                            buf = "L " & VB.Format(henP1.Y, "0") & Alignment & VB.Format(henP1.X, "0") & Alignment & VB.Format(henP2.Y, "0") & Alignment & VB.Format(henP2.X, "0") & Alignment & VB.Format(xPMType, "0") & Alignment & "1" : PrintLine(filenum2, buf)
                        Else
                            buf = "L " & VB.Format(henP1.X, "0") & Alignment & VB.Format(henP1.Y, "0") & Alignment & VB.Format(henP2.X, "0") & Alignment & VB.Format(henP2.Y, "0") & Alignment & VB.Format(xPMType, "0") & Alignment & "1" : PrintLine(filenum2, buf)
                        End If
                    Else
                        ' For KType 2 the face follows the same P0→P1→P3→P2→P0 path. For Type 1
                        ' faces, the edges that cross or lie beyond the cut level are split or
                        ' given type 2.
                        ansP1 = Hensu.Men(index).P(0)
                        ansP2 = Hensu.Men(index).P(1)
                        Call CalTool.funCal_cvt(ansP1.X, ansP1.Y, _
                                        Wx, Wy, _
                                        WcosP, WsinP, _
                                        s0, w1, w2, _
                                        henP1.X, henP1.Y)
                        Call CalTool.funCal_cvt(ansP2.X, ansP2.Y, _
                                        Wx, Wy, _
                                        WcosP, WsinP, _
                                        s0, w1, w2, _
                                        henP2.X, henP2.Y)
                        If frmMain.GetIkeihoukou() = 0 Then
                            buf = "L " & VB.Format(henP1.Y, "0") & Alignment & VB.Format(henP1.X, "0") & Alignment & VB.Format(henP2.Y, "0") & Alignment & VB.Format(henP2.X, "0") & Alignment & VB.Format(xPMType, "0") & Alignment & "1" : PrintLine(filenum2, buf)
                        Else
                            buf = "L " & VB.Format(henP1.X, "0") & Alignment & VB.Format(henP1.Y, "0") & Alignment & VB.Format(henP2.X, "0") & Alignment & VB.Format(henP2.Y, "0") & Alignment & VB.Format(xPMType, "0") & Alignment & "1" : PrintLine(filenum2, buf)
                        End If
                        '中破線対応
                        If Hensu.Men(index).Type = 1 And (Hensu.KihonP4.Y - Hensu.Keisya.HMae - Hensu.Keisya.HAtu) < Hensu.Men(index).P(3).Y Then
                            ' The first part runs from P1 to the cut level at P1's X and keeps the
                            ' current xPMType.
                            ansP1 = Hensu.Men(index).P(1)
                            ansP2.X = Hensu.Men(index).P(1).X
                            ansP2.Y = Hensu.KihonP4.Y - Hensu.Keisya.HMae - Hensu.Keisya.HAtu
                            Call CalTool.funCal_cvt(ansP1.X, ansP1.Y, Wx, Wy, WcosP, WsinP, s0, w1, w2, henP1.X, henP1.Y)
                            Call CalTool.funCal_cvt(ansP2.X, ansP2.Y, Wx, Wy, WcosP, WsinP, s0, w1, w2, henP2.X, henP2.Y)
                            If frmMain.GetIkeihoukou() = 0 Then
                                buf = "L " & VB.Format(henP1.Y, "0") & Alignment & VB.Format(henP1.X, "0") & Alignment & VB.Format(henP2.Y, "0") & Alignment & VB.Format(henP2.X, "0") & Alignment & VB.Format(xPMType, "0") & Alignment & "1" : PrintLine(filenum2, buf)
                            Else
                                buf = "L " & VB.Format(henP1.X, "0") & Alignment & VB.Format(henP1.Y, "0") & Alignment & VB.Format(henP2.X, "0") & Alignment & VB.Format(henP2.Y, "0") & Alignment & VB.Format(xPMType, "0") & Alignment & "1" : PrintLine(filenum2, buf)
                            End If
                            ' The second part runs from the cut level at P3's X down to P3 with
                            ' type 2. When P1.X and P3.X differ, the two parts start from
                            ' different X positions at the cut level.
                            xPMType = 2
                            ansP1.X = Hensu.Men(index).P(3).X
                            ansP1.Y = Hensu.KihonP4.Y - Hensu.Keisya.HMae - Hensu.Keisya.HAtu
                            ansP2 = Hensu.Men(index).P(3)
                            Call CalTool.funCal_cvt(ansP1.X, ansP1.Y, Wx, Wy, WcosP, WsinP, s0, w1, w2, henP1.X, henP1.Y)
                            Call CalTool.funCal_cvt(ansP2.X, ansP2.Y, Wx, Wy, WcosP, WsinP, s0, w1, w2, henP2.X, henP2.Y)
                            If frmMain.GetIkeihoukou() = 0 Then
                                buf = "L " & VB.Format(henP1.Y, "0") & Alignment & VB.Format(henP1.X, "0") & Alignment & VB.Format(henP2.Y, "0") & Alignment & VB.Format(henP2.X, "0") & Alignment & VB.Format(xPMType, "0") & Alignment & "1" : PrintLine(filenum2, buf)
                            Else
                                buf = "L " & VB.Format(henP1.X, "0") & Alignment & VB.Format(henP1.Y, "0") & Alignment & VB.Format(henP2.X, "0") & Alignment & VB.Format(henP2.Y, "0") & Alignment & VB.Format(xPMType, "0") & Alignment & "1" : PrintLine(filenum2, buf)
                            End If
                            ' Only Type 1 faces reach this point, and their xPMType was 0 on
                            ' entry, so this puts it back.
                            xPMType = 0
                        Else
                            ' When the cut level does not lie above P3, the P1→P3 edge is written
                            ' whole with the current type.
                            ansP1 = Hensu.Men(index).P(1)
                            ansP2 = Hensu.Men(index).P(3)
                            Call CalTool.funCal_cvt(ansP1.X, ansP1.Y, Wx, Wy, WcosP, WsinP, s0, w1, w2, henP1.X, henP1.Y)
                            Call CalTool.funCal_cvt(ansP2.X, ansP2.Y, Wx, Wy, WcosP, WsinP, s0, w1, w2, henP2.X, henP2.Y)
                            If frmMain.GetIkeihoukou() = 0 Then
                                buf = "L " & VB.Format(henP1.Y, "0") & Alignment & VB.Format(henP1.X, "0") & Alignment & VB.Format(henP2.Y, "0") & Alignment & VB.Format(henP2.X, "0") & Alignment & VB.Format(xPMType, "0") & Alignment & "1" : PrintLine(filenum2, buf)
                            Else
                                buf = "L " & VB.Format(henP1.X, "0") & Alignment & VB.Format(henP1.Y, "0") & Alignment & VB.Format(henP2.X, "0") & Alignment & VB.Format(henP2.Y, "0") & Alignment & VB.Format(xPMType, "0") & Alignment & "1" : PrintLine(filenum2, buf)
                            End If
                        End If
                        '中破線対応
                        If Hensu.Men(index).Type = 1 And (Hensu.KihonP4.Y - Hensu.Keisya.HMae - Hensu.Keisya.HAtu) < Hensu.Men(index).P(3).Y Then
                            xPMType = 2
                        End If
                        ansP1 = Hensu.Men(index).P(3)
                        ansP2 = Hensu.Men(index).P(2)
                        Call CalTool.funCal_cvt(ansP1.X, ansP1.Y, Wx, Wy, WcosP, WsinP, s0, w1, w2, henP1.X, henP1.Y)
                        Call CalTool.funCal_cvt(ansP2.X, ansP2.Y, Wx, Wy, WcosP, WsinP, s0, w1, w2, henP2.X, henP2.Y)
                        If frmMain.GetIkeihoukou() = 0 Then
                            buf = "L " & VB.Format(henP1.Y, "0") & Alignment & VB.Format(henP1.X, "0") & Alignment & VB.Format(henP2.Y, "0") & Alignment & VB.Format(henP2.X, "0") & Alignment & VB.Format(xPMType, "0") & Alignment & "1" : PrintLine(filenum2, buf)
                        Else
                            buf = "L " & VB.Format(henP1.X, "0") & Alignment & VB.Format(henP1.Y, "0") & Alignment & VB.Format(henP2.X, "0") & Alignment & VB.Format(henP2.Y, "0") & Alignment & VB.Format(xPMType, "0") & Alignment & "1" : PrintLine(filenum2, buf)
                        End If
                        ' Non-Type-4 faces return to type 0 before the last edge; Type 4 faces
                        ' keep type 2 throughout.
                        If Hensu.Men(index).Type <> 4 Then xPMType = 0
                        '中破線対応
                        If Hensu.Men(index).Type = 1 And (Hensu.KihonP3.Y - Hensu.Keisya.HMae - Hensu.Keisya.HAtu) < Hensu.Men(index).P(2).Y Then
                            ansP1 = Hensu.Men(index).P(0)
                            ansP2.X = Hensu.Men(index).P(0).X
                            ansP2.Y = Hensu.KihonP3.Y - Hensu.Keisya.HMae - Hensu.Keisya.HAtu
                            Call CalTool.funCal_cvt(ansP1.X, ansP1.Y, Wx, Wy, WcosP, WsinP, s0, w1, w2, henP1.X, henP1.Y)
                            Call CalTool.funCal_cvt(ansP2.X, ansP2.Y, Wx, Wy, WcosP, WsinP, s0, w1, w2, henP2.X, henP2.Y)
                            If frmMain.GetIkeihoukou() = 0 Then
                                buf = "L " & VB.Format(henP1.Y, "0") & Alignment & VB.Format(henP1.X, "0") & Alignment & VB.Format(henP2.Y, "0") & Alignment & VB.Format(henP2.X, "0") & Alignment & VB.Format(xPMType, "0") & Alignment & "1" : PrintLine(filenum2, buf)
                            Else
                                buf = "L " & VB.Format(henP1.X, "0") & Alignment & VB.Format(henP1.Y, "0") & Alignment & VB.Format(henP2.X, "0") & Alignment & VB.Format(henP2.Y, "0") & Alignment & VB.Format(xPMType, "0") & Alignment & "1" : PrintLine(filenum2, buf)
                            End If
                            xPMType = 2
                            ansP1.X = Hensu.Men(index).P(0).X
                            ansP1.Y = Hensu.KihonP3.Y - Hensu.Keisya.HMae - Hensu.Keisya.HAtu
                            ansP2 = Hensu.Men(index).P(2)
                            Call CalTool.funCal_cvt(ansP1.X, ansP1.Y, Wx, Wy, WcosP, WsinP, s0, w1, w2, henP1.X, henP1.Y)
                            Call CalTool.funCal_cvt(ansP2.X, ansP2.Y, Wx, Wy, WcosP, WsinP, s0, w1, w2, henP2.X, henP2.Y)
                            If frmMain.GetIkeihoukou() = 0 Then
                                buf = "L " & VB.Format(henP1.Y, "0") & Alignment & VB.Format(henP1.X, "0") & Alignment & VB.Format(henP2.Y, "0") & Alignment & VB.Format(henP2.X, "0") & Alignment & VB.Format(xPMType, "0") & Alignment & "1" : PrintLine(filenum2, buf)
                            Else
                                buf = "L " & VB.Format(henP1.X, "0") & Alignment & VB.Format(henP1.Y, "0") & Alignment & VB.Format(henP2.X, "0") & Alignment & VB.Format(henP2.Y, "0") & Alignment & VB.Format(xPMType, "0") & Alignment & "1" : PrintLine(filenum2, buf)
                            End If
                            xPMType = 0
                        Else
                            ansP1 = Hensu.Men(index).P(2)
                            ansP2 = Hensu.Men(index).P(0)
                            Call CalTool.funCal_cvt(ansP1.X, ansP1.Y, Wx, Wy, WcosP, WsinP, s0, w1, w2, henP1.X, henP1.Y)
                            Call CalTool.funCal_cvt(ansP2.X, ansP2.Y, Wx, Wy, WcosP, WsinP, s0, w1, w2, henP2.X, henP2.Y)
                            If frmMain.GetIkeihoukou() = 0 Then
                                buf = "L " & VB.Format(henP1.Y, "0") & Alignment & VB.Format(henP1.X, "0") & Alignment & VB.Format(henP2.Y, "0") & Alignment & VB.Format(henP2.X, "0") & Alignment & VB.Format(xPMType, "0") & Alignment & "1" : PrintLine(filenum2, buf)
                            Else
                                buf = "L " & VB.Format(henP1.X, "0") & Alignment & VB.Format(henP1.Y, "0") & Alignment & VB.Format(henP2.X, "0") & Alignment & VB.Format(henP2.Y, "0") & Alignment & VB.Format(xPMType, "0") & Alignment & "1" : PrintLine(filenum2, buf)
                            End If
                        End If
                    End If
                ElseIf Hensu.Men(index).N = 5 Then
                    ansP1 = Hensu.Men(index).P(0)
                    ansP2 = Hensu.Men(index).P(1)
                    Call CalTool.funCal_cvt(ansP1.X, ansP1.Y, _
                                    Wx, Wy, _
                                    WcosP, WsinP, _
                                    s0, w1, w2, _
                                    henP1.X, henP1.Y)
                    Call CalTool.funCal_cvt(ansP2.X, ansP2.Y, _
                                    Wx, Wy, _
                                    WcosP, WsinP, _
                                    s0, w1, w2, _
                                    henP2.X, henP2.Y)
                    If frmMain.GetIkeihoukou() = 0 Then
                        buf = "L " & VB.Format(henP1.Y, "0") & Alignment & VB.Format(henP1.X, "0") & Alignment & VB.Format(henP2.Y, "0") & Alignment & VB.Format(henP2.X, "0") & Alignment & VB.Format(xPMType, "0") & Alignment & "1" : PrintLine(filenum2, buf)
                    Else
                        buf = "L " & VB.Format(henP1.X, "0") & Alignment & VB.Format(henP1.Y, "0") & Alignment & VB.Format(henP2.X, "0") & Alignment & VB.Format(henP2.Y, "0") & Alignment & VB.Format(xPMType, "0") & Alignment & "1" : PrintLine(filenum2, buf)
                    End If
                    ansP1 = Hensu.Men(index).P(1)
                    ansP2 = Hensu.Men(index).P(4)
                    Call CalTool.funCal_cvt(ansP1.X, ansP1.Y, _
                                    Wx, Wy, _
                                    WcosP, WsinP, _
                                    s0, w1, w2, _
                                    henP1.X, henP1.Y)
                    Call CalTool.funCal_cvt(ansP2.X, ansP2.Y, _
                                    Wx, Wy, _
                                    WcosP, WsinP, _
                                    s0, w1, w2, _
                                    henP2.X, henP2.Y)
                    If frmMain.GetIkeihoukou() = 0 Then
                        buf = "L " & VB.Format(henP1.Y, "0") & Alignment & VB.Format(henP1.X, "0") & Alignment & VB.Format(henP2.Y, "0") & Alignment & VB.Format(henP2.X, "0") & Alignment & VB.Format(xPMType, "0") & Alignment & "1" : PrintLine(filenum2, buf)
                    Else
                        buf = "L " & VB.Format(henP1.X, "0") & Alignment & VB.Format(henP1.Y, "0") & Alignment & VB.Format(henP2.X, "0") & Alignment & VB.Format(henP2.Y, "0") & Alignment & VB.Format(xPMType, "0") & Alignment & "1" : PrintLine(filenum2, buf)
                    End If
                    ansP1 = Hensu.Men(index).P(4)
                    ansP2 = Hensu.Men(index).P(3)
                    Call CalTool.funCal_cvt(ansP1.X, ansP1.Y, _
                                    Wx, Wy, _
                                    WcosP, WsinP, _
                                    s0, w1, w2, _
                                    henP1.X, henP1.Y)
                    Call CalTool.funCal_cvt(ansP2.X, ansP2.Y, _
                                    Wx, Wy, _
                                    WcosP, WsinP, _
                                    s0, w1, w2, _
                                    henP2.X, henP2.Y)
                    If frmMain.GetIkeihoukou() = 0 Then
                        buf = "L " & VB.Format(henP1.Y, "0") & Alignment & VB.Format(henP1.X, "0") & Alignment & VB.Format(henP2.Y, "0") & Alignment & VB.Format(henP2.X, "0") & Alignment & VB.Format(xPMType, "0") & Alignment & "1" : PrintLine(filenum2, buf)
                    Else
                        buf = "L " & VB.Format(henP1.X, "0") & Alignment & VB.Format(henP1.Y, "0") & Alignment & VB.Format(henP2.X, "0") & Alignment & VB.Format(henP2.Y, "0") & Alignment & VB.Format(xPMType, "0") & Alignment & "1" : PrintLine(filenum2, buf)
                    End If
                    ansP1 = Hensu.Men(index).P(3)
                    ansP2 = Hensu.Men(index).P(2)
                    Call CalTool.funCal_cvt(ansP1.X, ansP1.Y, _
                                    Wx, Wy, _
                                    WcosP, WsinP, _
                                    s0, w1, w2, _
                                    henP1.X, henP1.Y)
                    Call CalTool.funCal_cvt(ansP2.X, ansP2.Y, _
                                    Wx, Wy, _
                                    WcosP, WsinP, _
                                    s0, w1, w2, _
                                    henP2.X, henP2.Y)
                    If frmMain.GetIkeihoukou() = 0 Then
                        buf = "L " & VB.Format(henP1.Y, "0") & Alignment & VB.Format(henP1.X, "0") & Alignment & VB.Format(henP2.Y, "0") & Alignment & VB.Format(henP2.X, "0") & Alignment & VB.Format(xPMType, "0") & Alignment & "1" : PrintLine(filenum2, buf)
                    Else
                        buf = "L " & VB.Format(henP1.X, "0") & Alignment & VB.Format(henP1.Y, "0") & Alignment & VB.Format(henP2.X, "0") & Alignment & VB.Format(henP2.Y, "0") & Alignment & VB.Format(xPMType, "0") & Alignment & "1" : PrintLine(filenum2, buf)
                    End If
                    ansP1 = Hensu.Men(index).P(2)
                    ansP2 = Hensu.Men(index).P(0)
                    Call CalTool.funCal_cvt(ansP1.X, ansP1.Y, _
                                    Wx, Wy, _
                                    WcosP, WsinP, _
                                    s0, w1, w2, _
                                    henP1.X, henP1.Y)
                    Call CalTool.funCal_cvt(ansP2.X, ansP2.Y, _
                                    Wx, Wy, _
                                    WcosP, WsinP, _
                                    s0, w1, w2, _
                                    henP2.X, henP2.Y)
                    If frmMain.GetIkeihoukou() = 0 Then
                        buf = "L " & VB.Format(henP1.Y, "0") & Alignment & VB.Format(henP1.X, "0") & Alignment & VB.Format(henP2.Y, "0") & Alignment & VB.Format(henP2.X, "0") & Alignment & VB.Format(xPMType, "0") & Alignment & "1" : PrintLine(filenum2, buf)
                    Else
                        buf = "L " & VB.Format(henP1.X, "0") & Alignment & VB.Format(henP1.Y, "0") & Alignment & VB.Format(henP2.X, "0") & Alignment & VB.Format(henP2.Y, "0") & Alignment & VB.Format(xPMType, "0") & Alignment & "1" : PrintLine(filenum2, buf)
                    End If
                End If
            End If
        Next index

        '----- 下端2本目持出線対応
        If Hensu.KType = 2 Then
            xPMType = 0
            '1本目
            ansP1.X = Hensu.KihonP2.X
            ' The first line lies HMae inside KihonP4.Y.
            ansP1.Y = Hensu.KihonP4.Y - Hensu.Keisya.HMae
            ansP2.X = Hensu.KihonP1.X
            ansP2.Y = Hensu.KihonP4.Y - Hensu.Keisya.HMae
            Call CalTool.funCal_cvt(ansP1.X, ansP1.Y, Wx, Wy, WcosP, WsinP, s0, w1, w2, henP1.X, henP1.Y)
            Call CalTool.funCal_cvt(ansP2.X, ansP2.Y, Wx, Wy, WcosP, WsinP, s0, w1, w2, henP2.X, henP2.Y)
            If frmMain.GetIkeihoukou() = 0 Then
                buf = "L " & VB.Format(henP1.Y, "0") & Alignment & VB.Format(henP1.X, "0") & Alignment & VB.Format(henP2.Y, "0") & Alignment & VB.Format(henP2.X, "0") & Alignment & VB.Format(xPMType, "0") & Alignment & "1" : PrintLine(filenum2, buf)
            Else
                buf = "L " & VB.Format(henP1.X, "0") & Alignment & VB.Format(henP1.Y, "0") & Alignment & VB.Format(henP2.X, "0") & Alignment & VB.Format(henP2.Y, "0") & Alignment & VB.Format(xPMType, "0") & Alignment & "1" : PrintLine(filenum2, buf)
            End If
            '2本目
            ansP1.X = Hensu.KihonP2.X
            ' The second line lies at the cut level, KihonP4.Y − HMae − HAtu, which is the same
            ' level where the Type 1 edges above were split.
            ansP1.Y = Hensu.KihonP4.Y - Hensu.Keisya.HMae - Hensu.Keisya.HAtu
            ansP2.X = Hensu.KihonP1.X
            ansP2.Y = Hensu.KihonP4.Y - Hensu.Keisya.HMae - Hensu.Keisya.HAtu
            Call CalTool.funCal_cvt(ansP1.X, ansP1.Y, Wx, Wy, WcosP, WsinP, s0, w1, w2, henP1.X, henP1.Y)
            Call CalTool.funCal_cvt(ansP2.X, ansP2.Y, Wx, Wy, WcosP, WsinP, s0, w1, w2, henP2.X, henP2.Y)
            If frmMain.GetIkeihoukou() = 0 Then
                buf = "L " & VB.Format(henP1.Y, "0") & Alignment & VB.Format(henP1.X, "0") & Alignment & VB.Format(henP2.Y, "0") & Alignment & VB.Format(henP2.X, "0") & Alignment & VB.Format(xPMType, "0") & Alignment & "1" : PrintLine(filenum2, buf)
            Else
                buf = "L " & VB.Format(henP1.X, "0") & Alignment & VB.Format(henP1.Y, "0") & Alignment & VB.Format(henP2.X, "0") & Alignment & VB.Format(henP2.Y, "0") & Alignment & VB.Format(xPMType, "0") & Alignment & "1" : PrintLine(filenum2, buf)
            End If
        End If

        '-----面名描画-------
        For index = 0 To Hensu.MenN - 1
            ' Type 1 and Type 4 faces are labelled, except Type 1 faces when ChkAAD() returns 1.
            ' Because the inner And does not short-circuit, ChkAAD is called for every Type 1 or
            ' Type 4 face.
            If (Hensu.Men(index).Type = 1 Or Hensu.Men(index).Type = 4) AndAlso Not CBool(BRINERIACal.ChkAAD() = 1 And Hensu.Men(index).Type = 1) Then
                ' The letter is counted back from RNumA: with RNumA = 3, VNo 0 gives Mnam(2) = "C"
                ' and VNo 2 gives "A"; HNo 0 gives the digit "1". This line also runs for Type 4
                ' faces, so their VNo must still produce a valid index.
                buf2 = Mnam(Hensu.RNumA - Hensu.Men(index).VNo - 1) & Hnam(Hensu.Men(index).HNo)
                ' Type 4 faces always get the letter A with their column digit, plus a trailing
                ' prime when ZoAA is 1, which covers the faces whose outline was skipped.
                If Hensu.Men(index).Type = 4 Then
                    If Hensu.Men(index).ZoAA <> 1 Then
                        buf2 = "A" & Hnam(Hensu.Men(index).HNo)
                    Else
                        buf2 = "A" & Hnam(Hensu.Men(index).HNo) & "'"
                    End If
                End If
                ' h is the label length estimate, computed as the value returned by LenB
                ' multiplied by the text size ms.
                Dim nLen As Integer = BRINERIACal.LenB(buf2)
                ' Labels use a fixed size of 100 frame units regardless of s0; t0 matches that
                ' size and is used for the cross-direction offset.
                ms = 100.0
                t0 = ms
                h = nLen * ms
                '-----文字列の基点を決める-------
                Call CalTool.funCal_cvt(Hensu.Men(index).GA.X, Hensu.Men(index).GA.Y, Wx, Wy, WcosP, WsinP, s0, w1, w2, mp.X, mp.Y)

                ' The tail after the position has the form " 100 100 0000 3": text size twice, a
                ' zero formatted as four digits, and a constant 3.
                n1 = Alignment & VB.Format(ms, "0") & Alignment & VB.Format(ms, "0") & Alignment & VB.Format(0, "0000") & " 3"
                If frmMain.GetIkeihoukou() = 0 Then
                    ' The anchor is moved back by a quarter of h along the text and forward by
                    ' half a character across it. If LenB returns 2, h = 200, so the moves are 50
                    ' and 50.
                    mp.Y = mp.Y - h / 4
                    mp.X = mp.X + t0 / 2
                    buf = "K " & VB.Format(mp.Y, "0") & Alignment & VB.Format(mp.X, "0") & n1
                Else
                    mp.X = mp.X - h / 4
                    mp.Y = mp.Y + t0 / 2
                    buf = "K " & VB.Format(mp.X, "0") & Alignment & VB.Format(mp.Y, "0") & n1
                End If
                ' Each K record is followed by a line holding only the text, so the pair must
                ' always be written together.
                PrintLine(filenum2, buf)
                PrintLine(filenum2, buf2)
            End If

        Next index

        '　通り芯の表示
        ms = 50.0
        t0 = ms
        For index = 0 To Hensu.KPN - 1

            ' Each KP point is converted and written at its exact position, with no centring
            ' offset, unlike the face labels.
            Call CalTool.funCal_cvt(Hensu.KP(index).X, Hensu.KP(index).Y, Wx, Wy, WcosP, WsinP, s0, w1, w2, mp.X, mp.Y)
            n1 = Alignment & VB.Format(ms, "0") & Alignment & VB.Format(ms, "0") & Alignment & VB.Format(0, "0000") & " 3"
            If frmMain.GetIkeihoukou() = 0 Then
                buf = "K " & VB.Format(mp.Y, "0") & Alignment & VB.Format(mp.X, "0") & n1
            Else
                buf = "K " & VB.Format(mp.X, "0") & Alignment & VB.Format(mp.Y, "0") & n1
            End If
            PrintLine(filenum2, buf)
            ' The marker text is the 1-based position in KP, so KP(0) is labelled "1".
            buf = CStr(index + 1)
            PrintLine(filenum2, buf)
        Next index

        '// ＸＹ軸マーク
        '// Ｘ軸描画 ////////////////////////////////////////////////

        Call CalTool.funCal_cvt(0.0, 0.0, _
                        Wx, Wy, _
                        WcosP, WsinP, _
                        s0, w1, w2, _
                        henP1.X, henP1.Y)
        ' The axis mark starts from the converted model origin (0, 0), moved by 200 frame units in
        ' each direction. These offsets are not multiplied by s0.
        If frmMain.GetIkeihoukou() = 0 Then

            henP1.X += 200# ' Ｘ軸ラインの起点を決める
            henP1.Y += 200#
            ' In orientation 0 the X arrow extends 400 units toward smaller X from the start
            ' point; in the other orientation it extends 400 units toward larger Y.
            henP2.X = henP1.X - 400 ' 同、終点を決める
            henP2.Y = henP1.Y

        Else
            henP1.X += 200#
            henP1.Y -= 200#
            henP2.X = henP1.X
            henP2.Y = henP1.Y + 400.0 ' 同、終点を決める

        End If
        ' DrawYa_PZK receives the endpoints in the same swapped order as the L records, so the
        ' arrow lines up with the geometry in both orientations.
        If frmMain.GetIkeihoukou() = 0 Then
            Call DrawYa_PZK(henP1.Y, _
                     henP1.X, _
                     henP2.Y, _
                     henP2.X, _
                  "", -9999999, 0, _
                     filenum2, 0, 0, 1)
        Else
            Call DrawYa_PZK(henP1.X, _
                    henP1.Y, _
                    henP2.X, _
                    henP2.Y, _
                  "", -9999999, 0, _
                    filenum2, 0, 0, 1)
        End If

        '// Ｘ軸文字列描画
        If frmMain.GetIkeihoukou() = 0 Then
            ' The X label sits at the arrow's end point in orientation 0; otherwise it is moved t0
            ' (50) further along Y.
            ConP1 = henP2
        Else
            ConP1.X = henP2.X
            ConP1.Y = henP2.Y + t0
        End If
        n1 = Alignment & VB.Format(ms, "0") & Alignment & VB.Format(ms, "0") & Alignment & VB.Format(0, "0000") & " 3"
        If frmMain.GetIkeihoukou() = 0 Then
            buf = "K " & VB.Format(ConP1.Y, "0") & Alignment & VB.Format(ConP1.X, "0") & n1
        Else
            buf = "K " & VB.Format(ConP1.X, "0") & Alignment & VB.Format(ConP1.Y, "0") & n1
        End If
        PrintLine(filenum2, buf)
        buf = "Ｘ"
        PrintLine(filenum2, buf)

        '// Ｙ軸描画 ////////////////////////////////////////////////
        If frmMain.GetIkeihoukou() = 0 Then
            ' The Y arrow starts from the same henP1 as the X arrow, since henP1 has not changed
            ' since the 200-unit offset. Only henP2 is recomputed, 400 units along the other
            ' direction.
            henP2.X = henP1.X
            henP2.Y = henP1.Y - 400.0 ' 終点を決める
        Else
            henP2.X = henP1.X - 400.0
            henP2.Y = henP1.Y
        End If
        If frmMain.GetIkeihoukou() = 0 Then
            Call DrawYa_PZK(henP1.Y, _
                             henP1.X, _
                             henP2.Y, _
                             henP2.X, _
                          "", -9999999, 0, _
                             filenum2, 0, 0, 1)
        Else
            Call DrawYa_PZK(henP1.X, _
                             henP1.Y, _
                             henP2.X, _
                             henP2.Y, _
                          "", -9999999, 0, _
                             filenum2, 0, 0, 1)
        End If

        '// Ｙ軸文字列描画
        If frmMain.GetIkeihoukou() = 0 Then
            ' In orientation 0 the Y label is moved 50 along X and back 50 along Y from the
            ' arrow's end; otherwise it is moved back 50 along X.
            ConP1.X = henP2.X + t0
            ConP1.Y = henP2.Y - ms
        Else
            ConP1.X = henP2.X - t0
            ConP1.Y = henP2.Y
        End If
        n1 = Alignment & VB.Format(ms, "0") & Alignment & VB.Format(ms, "0") & Alignment & VB.Format(0, "0000") & " 3"
        If frmMain.GetIkeihoukou() = 0 Then
            buf = "K " & VB.Format(ConP1.Y, "0") & Alignment & VB.Format(ConP1.X, "0") & n1
        Else
            buf = "K " & VB.Format(ConP1.X, "0") & Alignment & VB.Format(ConP1.Y, "0") & n1
        End If

        PrintLine(filenum2, buf)
        buf = "Ｙ"
        PrintLine(filenum2, buf)

        '********************************************************************* 
        '　終了
        '*********************************************************************
        FileClose(filenum2)
        ' No exception handling wraps the writes, so an error anywhere above leaves the function
        ' without reaching either FileClose call.
        FileClose(Filenum)


        ' The result is always 0, boxed as Object; it reports nothing about what was written.
        Return 0
    End Function

End Module
