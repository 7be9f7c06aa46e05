' Writes the ballast result drawing as two text files under BRINERIA_PATH: a .pdt file with a
' title, a time stamp built from BRINERIA_FILE and legend lines, and a .pzk file of L (line) and K
' (text) records. HeimenZu_Ballast fits the outline given by KihonPF1..KihonPF4 into the sheet to
' get one scale, Soroe, then passes every point through funCal_cvt with the same kx, ky, Cx, Sx,
' Soroe, px and py. Three passes over Men(0..MenN-1) follow: outer edges from P, inner outlines
' from YH and XH, then labels with FB, SB and TB values or a fill note. frmMain.GetIkeihoukou()
' sets the rotation and the coordinate order of every record, and PZType is state carried between
' the line passes.
Option Strict Off
Option Explicit On

Imports System.IO

Partial Module PZK
    ''' <summary>
    ''' Returns 0, boxed as Object, once both files are closed; nothing in the method catches
    ''' exceptions, so a failure in FileOpen or in any helper leaves the method early with the files
    ''' still open.
    ''' </summary>
    Public Function HeimenZu_Ballast() As Object
        Dim w1 As Integer
        Dim FNo As Integer
        Dim kx, ky As Double
        ' Start as the full sheet size, 6500 wide by 4200 high, are written to the size line, and
        ' are then reduced by 1400 each to give the room the outline is fitted into.
        Dim ZumenMaxX As Integer '最大幅
        Dim ZumenMaxY As Integer '最大高さ
        Dim FP1 As PointF_
        Dim FP2 As PointF_
        Dim HL1 As PointF_
        Dim HL2 As PointF_
        ' Half of each sheet dimension, handed to every funCal_cvt call; which half goes to px and
        ' which to py depends on the orientation branch.
        Dim px, py As Double  '表題位置
        ' Angle whose cosine and sine become Cx and Sx: 180 for orientation 0, 90 otherwise.
        Dim pa As Double

        Dim nS As Integer '文字数
        Dim NameP As PointF_

        Dim KakeF As Integer

        Dim K1 As Double
        Dim AX1 As Double, AY1 As Double, BX1 As Double, BY1 As Double

        ' Fixed at 1, so it never changes Soroe; it only exists as a multiplier on the fitted
        ' scale.
        Dim BitMojiNoKakudai As Double
        ' Common scale for both axes: the smaller of the two fit ratios, so the outline stays
        ' inside the room in both directions.
        Dim Soroe As Double

        Dim vv1 As PointF_
        Dim vv2 As PointF_


        'DP出力準備
        FNo = FreeFile()

        ' FreeFile gives the lowest unused file number, and w1 is requested only after this file
        ' is open, so the two files get different numbers; asking for both numbers before either
        ' open would return the same number twice. OpenMode.Output replaces any earlier file of
        ' this name.
        FileOpen(FNo, BRINERIA_PATH & "\40バラスト.pdt", OpenMode.Output)

        ' The .pdt file receives only header and legend text; all geometry goes to the .pzk file
        ' opened below.
        PrintLine(FNo, "バラスト投入結果")

        ' Time stamp line produced by CalTool.DateTimeforPrn2 from the name of BRINERIA_FILE with
        ' its folder and extension removed.
        PrintLine(FNo, CalTool.DateTimeforPrn2(Path.GetFileNameWithoutExtension(BRINERIA_FILE)))

        PrintLine(FNo, "$N0 バラスト投入結果図")
        ' This line names the same file name that w1 is opened with below, so a change to one of
        ' them must be made to both.
        PrintLine(FNo, "$0  6行.pfm           バラスト.pzk")

        ' Legend lines keyed 00, 02 and 03 are written on every call; 04 and 05 are added only
        ' when the checks below find something.
        PrintLine(FNo, "00  バラスト投入結果図")
        PrintLine(FNo, "02    FB:初期バラスト(m)")
        PrintLine(FNo, "03    SB:調整バラスト(m)")
        ' The TB legend appears only when ChkOsaAll() is above zero, and the fill legend only when
        ' ChkUmeAll() is; the label pass decides TB and fill per face through ChkOsa and
        ' FB.UmeFlg, independently of these two checks.
        If ChkOsaAll() > 0 Then
            PrintLine(FNo, "04    TB:押さえる部材(m)[FB/SBがある箇所のみ]")
        End If
        If ChkUmeAll() > 0 Then
            PrintLine(FNo, "05    充填:室を充填する")
        End If

        ' Requested after the .pdt file is open, so this number differs from FNo.
        w1 = FreeFile()

        ' Drawing file layout: a title line, a size line, then L records for segments and K
        ' records, each K record followed by exactly one text line.
        FileOpen(w1, BRINERIA_PATH & "\バラスト.pzk", OpenMode.Output)

        PrintLine(w1, "バラスト投入結果図")

        ' Size line: the values divided by 100 and rounded, height first, so 4200 and 6500 give
        ' "42 65".
        ZumenMaxX = 6500
        ZumenMaxY = 4200

        '表題出力
        PrintLine(w1, Format(ZumenMaxY / 100, "0") & " " & Format(ZumenMaxX / 100, "0"))

        '上下左右マージン
        Dim margin As Double = 0.1

        ' Orientation 0 turns by 180 with px = 3250 and py = 2100; any other value turns by 90 and
        ' swaps them to px = 2100 and py = 3250. Every record below checks the same flag again to
        ' pick Y-first or X-first output, so the rotation set here and the coordinate order
        ' written later must change together.
        If frmMain.GetIkeihoukou() = 0 Then
            '機首左上位置
            kx = (KihonPF1.X + Math.Max(KihonPF2.X, KihonPF4.X)) / 2.0
            ' Both branches compute the same centre: kx halfway between KihonPF1.X and the larger
            ' X of KihonPF2 and KihonPF4, ky halfway between KihonPF1.Y and KihonPF3.Y. For
            ' example PF1 = (0,0), PF2.X = 30, PF4.X = 28 and PF3.Y = 20 give kx = 15 and ky = 10.
            ky = (KihonPF1.Y + KihonPF3.Y) / 2.0
            '長手と短手方向スケール
            px = ZumenMaxX / 2.0
            py = ZumenMaxY / 2.0
            ' Orientation 0 uses 180 with px taken from the width half and py from the height
            ' half.
            pa = 180.0
        Else
            '機首左上位置
            kx = (KihonPF1.X + Math.Max(KihonPF2.X, KihonPF4.X)) / 2.0
            ky = (KihonPF1.Y + KihonPF3.Y) / 2.0
            '長手と短手方向スケール
            px = ZumenMaxY / 2.0
            ' The other orientation swaps the halves: px from the height, py from the width.
            py = ZumenMaxX / 2.0
            ' With 90, Cx and Sx below become the cosine and sine that funCal_cvt receives for
            ' this layout.
            pa = 90.0

        End If

        '正面図の外周サイズ
        ZumenMaxX = ZumenMaxX - 1400
        ' Removing 1400 from each side of the sheet leaves 5100 by 2800 for the outline; the
        ' remaining strip is not used when fitting.
        ZumenMaxY = ZumenMaxY - 1400


        ' px2 takes the reduced height (2800) and py2 the reduced width (5100); they are paired
        ' with the outline's Y and X extents below in both orientations.
        Dim px2 As Integer, py2 As Integer
        px2 = ZumenMaxY
        py2 = ZumenMaxX
        ' Extents are measured from zero, not from the smallest coordinate, and grown by margin
        ' (10%): with the larger X 30 and KihonPF3.Y 20, sizeX = 33 and sizeY = 22.
        Dim sizeX As Double = Math.Max(KihonPF2.X, KihonPF4.X) * (1.0 + margin)
        Dim sizeY As Double = KihonPF3.Y * (1.0 + margin)
        ' Room divided by extent on each axis: in the example scaleY = 2800 / 22 ≈ 127.3 and
        ' scaleX = 5100 / 33 ≈ 154.5.
        Dim scaleY As Double = px2 / sizeY
        Dim scaleX As Double = py2 / sizeX
        ' Keeping the smaller ratio makes the tighter axis decide, so the example gives Soroe ≈
        ' 127.3. A zero extent gives an infinite Double ratio, so the other ratio is taken.
        If scaleY < scaleX Then
            Soroe = scaleY
        Else
            Soroe = scaleX
        End If

        ' A factor of 1 leaves Soroe as fitted.
        BitMojiNoKakudai = 1
        Soroe = Soroe * BitMojiNoKakudai

        Dim Cx As Double, Sx As Double
        ' Computed once and handed, together with kx, ky, Soroe, px and py, to every funCal_cvt
        ' call, so lines and labels share one transform.
        Cx = System.Math.Cos(Radians(pa))
        Sx = System.Math.Sin(Radians(pa))

        Dim i As Integer

        Dim s1 As String

        ' Single space placed between every field of the L and K records.
        Dim s2 As String = " "

        '色No
        'DP内部名称での色No(1～15)
        Const ColoNo As Integer = &H0S
        '20111206
        Dim MojiSize As Double, MoziKaku As Double, aa As Double

        ' [BeginAdd] 2016/09/20
        Dim PZType As Integer = 0
        ' vv11 and vv22 receive the converted ends of each segment, while vv1 and vv2 hold the
        ' model points before conversion. PZType, declared just above, is written as the fifth
        ' field of every L record; it starts at 0 and is changed only by the N = 4 branch of the
        ' second pass.
        Dim vv11 As PointF_
        Dim vv22 As PointF_
        ' [EndAdd] 2016/09/20
        For i = 0 To MenN - 1
            ' First pass: outer edges from P for each face whose Type is neither 1 nor 4; those
            ' two types get only the inner outline and labels. A face whose N is not 3, 4 or 5
            ' draws nothing in this pass.
            If Men(i).Type <> 1 And Men(i).Type <> 4 Then
                ' Triangle: three edges P0-P1, P1-P2 and P2-P0, a closed path.
                If Men(i).N = 3 Then
                    vv1 = Men(i).P(0)
                    vv2 = Men(i).P(1)
                    ' The code reads vv11 and vv22 after these calls as the converted ends, so
                    ' funCal_cvt fills its last two arguments.
                    funCal_cvt(vv1.X, vv1.Y, kx, ky, Cx, Sx, Soroe, px, py, vv11.X, vv11.Y)
                    funCal_cvt(vv2.X, vv2.Y, kx, ky, Cx, Sx, Soroe, px, py, vv22.X, vv22.Y)
                    ' L record: first point, second point, PZType, then 1, rounded to whole units
                    ' by Format "0". Orientation 0 writes each point Y first: converted ends
                    ' (100,200) and (300,400) with PZType 0 give "L 200 100 400 300 0 1"; the
                    ' other orientation gives "L 100 200 300 400 0 1".
                    If frmMain.GetIkeihoukou() = 0 Then
                        PrintLine(w1, "L " & Format(vv11.Y, "0") & s2 & Format(vv11.X, "0") & s2 & Format(vv22.Y, "0") & s2 & Format(vv22.X, "0") & s2 & Format(PZType, "0") & s2 & "1")
                    Else
                        PrintLine(w1, "L " & Format(vv11.X, "0") & s2 & Format(vv11.Y, "0") & s2 & Format(vv22.X, "0") & s2 & Format(vv22.Y, "0") & s2 & Format(PZType, "0") & s2 & "1")
                    End If


                    ' Starts where the first edge ended, so the segments chain round the face.
                    vv1 = Men(i).P(1)
                    vv2 = Men(i).P(2)
                    funCal_cvt(vv1.X, vv1.Y, kx, ky, Cx, Sx, Soroe, px, py, vv11.X, vv11.Y)
                    funCal_cvt(vv2.X, vv2.Y, kx, ky, Cx, Sx, Soroe, px, py, vv22.X, vv22.Y)
                    If frmMain.GetIkeihoukou() = 0 Then
                        PrintLine(w1, "L " & Format(vv11.Y, "0") & s2 & Format(vv11.X, "0") & s2 & Format(vv22.Y, "0") & s2 & Format(vv22.X, "0") & s2 & Format(PZType, "0") & s2 & "1")
                    Else
                        PrintLine(w1, "L " & Format(vv11.X, "0") & s2 & Format(vv11.Y, "0") & s2 & Format(vv22.X, "0") & s2 & Format(vv22.Y, "0") & s2 & Format(PZType, "0") & s2 & "1")
                    End If


                    ' Returns to P0 and closes the triangle.
                    vv1 = Men(i).P(2)
                    vv2 = Men(i).P(0)
                    funCal_cvt(vv1.X, vv1.Y, kx, ky, Cx, Sx, Soroe, px, py, vv11.X, vv11.Y)
                    funCal_cvt(vv2.X, vv2.Y, kx, ky, Cx, Sx, Soroe, px, py, vv22.X, vv22.Y)
                    If frmMain.GetIkeihoukou() = 0 Then
                        PrintLine(w1, "L " & Format(vv11.Y, "0") & s2 & Format(vv11.X, "0") & s2 & Format(vv22.Y, "0") & s2 & Format(vv22.X, "0") & s2 & Format(PZType, "0") & s2 & "1")
                    Else
                        PrintLine(w1, "L " & Format(vv11.X, "0") & s2 & Format(vv11.Y, "0") & s2 & Format(vv22.X, "0") & s2 & Format(vv22.Y, "0") & s2 & Format(PZType, "0") & s2 & "1")
                    End If
                ElseIf Men(i).N = 4 Then
                    ' Quadrilateral: the closed path runs P0, P1, P3, P2 and back to P0, so P1-P2
                    ' and P0-P3 are never drawn; a change to how Men stores the corners must keep
                    ' this order.
                    vv1 = Men(i).P(0)
                    vv2 = Men(i).P(1)
                    funCal_cvt(vv1.X, vv1.Y, kx, ky, Cx, Sx, Soroe, px, py, vv11.X, vv11.Y)
                    funCal_cvt(vv2.X, vv2.Y, kx, ky, Cx, Sx, Soroe, px, py, vv22.X, vv22.Y)
                    If frmMain.GetIkeihoukou() = 0 Then
                        PrintLine(w1, "L " & Format(vv11.Y, "0") & s2 & Format(vv11.X, "0") & s2 & Format(vv22.Y, "0") & s2 & Format(vv22.X, "0") & s2 & Format(PZType, "0") & s2 & "1")
                    Else
                        PrintLine(w1, "L " & Format(vv11.X, "0") & s2 & Format(vv11.Y, "0") & s2 & Format(vv22.X, "0") & s2 & Format(vv22.Y, "0") & s2 & Format(PZType, "0") & s2 & "1")
                    End If


                    ' P1 is joined to P3, not to P2.
                    vv1 = Men(i).P(1)
                    vv2 = Men(i).P(3)
                    funCal_cvt(vv1.X, vv1.Y, kx, ky, Cx, Sx, Soroe, px, py, vv11.X, vv11.Y)
                    funCal_cvt(vv2.X, vv2.Y, kx, ky, Cx, Sx, Soroe, px, py, vv22.X, vv22.Y)
                    If frmMain.GetIkeihoukou() = 0 Then
                        PrintLine(w1, "L " & Format(vv11.Y, "0") & s2 & Format(vv11.X, "0") & s2 & Format(vv22.Y, "0") & s2 & Format(vv22.X, "0") & s2 & Format(PZType, "0") & s2 & "1")
                    Else
                        PrintLine(w1, "L " & Format(vv11.X, "0") & s2 & Format(vv11.Y, "0") & s2 & Format(vv22.X, "0") & s2 & Format(vv22.Y, "0") & s2 & Format(PZType, "0") & s2 & "1")
                    End If


                    ' P3 to P2, the third side of the path.
                    vv1 = Men(i).P(3)
                    vv2 = Men(i).P(2)
                    funCal_cvt(vv1.X, vv1.Y, kx, ky, Cx, Sx, Soroe, px, py, vv11.X, vv11.Y)
                    funCal_cvt(vv2.X, vv2.Y, kx, ky, Cx, Sx, Soroe, px, py, vv22.X, vv22.Y)
                    If frmMain.GetIkeihoukou() = 0 Then
                        PrintLine(w1, "L " & Format(vv11.Y, "0") & s2 & Format(vv11.X, "0") & s2 & Format(vv22.Y, "0") & s2 & Format(vv22.X, "0") & s2 & Format(PZType, "0") & s2 & "1")
                    Else
                        PrintLine(w1, "L " & Format(vv11.X, "0") & s2 & Format(vv11.Y, "0") & s2 & Format(vv22.X, "0") & s2 & Format(vv22.Y, "0") & s2 & Format(PZType, "0") & s2 & "1")
                    End If


                    ' P2 back to P0 closes the quadrilateral with the same closing edge as the
                    ' triangle.
                    vv1 = Men(i).P(2)
                    vv2 = Men(i).P(0)
                    funCal_cvt(vv1.X, vv1.Y, kx, ky, Cx, Sx, Soroe, px, py, vv11.X, vv11.Y)
                    funCal_cvt(vv2.X, vv2.Y, kx, ky, Cx, Sx, Soroe, px, py, vv22.X, vv22.Y)
                    If frmMain.GetIkeihoukou() = 0 Then
                        PrintLine(w1, "L " & Format(vv11.Y, "0") & s2 & Format(vv11.X, "0") & s2 & Format(vv22.Y, "0") & s2 & Format(vv22.X, "0") & s2 & Format(PZType, "0") & s2 & "1")
                    Else
                        PrintLine(w1, "L " & Format(vv11.X, "0") & s2 & Format(vv11.Y, "0") & s2 & Format(vv22.X, "0") & s2 & Format(vv22.Y, "0") & s2 & Format(PZType, "0") & s2 & "1")
                    End If

                ElseIf Men(i).N = 5 Then
                    ' Pentagon: the closed path runs P0, P1, P4, P3, P2 and back to P0, five
                    ' edges.
                    vv1 = Men(i).P(0)
                    vv2 = Men(i).P(1)
                    funCal_cvt(vv1.X, vv1.Y, kx, ky, Cx, Sx, Soroe, px, py, vv11.X, vv11.Y)
                    funCal_cvt(vv2.X, vv2.Y, kx, ky, Cx, Sx, Soroe, px, py, vv22.X, vv22.Y)
                    If frmMain.GetIkeihoukou() = 0 Then
                        PrintLine(w1, "L " & Format(vv11.Y, "0") & s2 & Format(vv11.X, "0") & s2 & Format(vv22.Y, "0") & s2 & Format(vv22.X, "0") & s2 & Format(PZType, "0") & s2 & "1")
                    Else
                        PrintLine(w1, "L " & Format(vv11.X, "0") & s2 & Format(vv11.Y, "0") & s2 & Format(vv22.X, "0") & s2 & Format(vv22.Y, "0") & s2 & Format(PZType, "0") & s2 & "1")
                    End If

                    ' P1 is joined to the last corner P4 before the path walks back through P3 to
                    ' P2.
                    vv1 = Men(i).P(1)
                    vv2 = Men(i).P(4)
                    funCal_cvt(vv1.X, vv1.Y, kx, ky, Cx, Sx, Soroe, px, py, vv11.X, vv11.Y)
                    funCal_cvt(vv2.X, vv2.Y, kx, ky, Cx, Sx, Soroe, px, py, vv22.X, vv22.Y)
                    If frmMain.GetIkeihoukou() = 0 Then
                        PrintLine(w1, "L " & Format(vv11.Y, "0") & s2 & Format(vv11.X, "0") & s2 & Format(vv22.Y, "0") & s2 & Format(vv22.X, "0") & s2 & Format(PZType, "0") & s2 & "1")
                    Else
                        PrintLine(w1, "L " & Format(vv11.X, "0") & s2 & Format(vv11.Y, "0") & s2 & Format(vv22.X, "0") & s2 & Format(vv22.Y, "0") & s2 & Format(PZType, "0") & s2 & "1")
                    End If


                    ' P4 to P3.
                    vv1 = Men(i).P(4)
                    vv2 = Men(i).P(3)
                    funCal_cvt(vv1.X, vv1.Y, kx, ky, Cx, Sx, Soroe, px, py, vv11.X, vv11.Y)
                    funCal_cvt(vv2.X, vv2.Y, kx, ky, Cx, Sx, Soroe, px, py, vv22.X, vv22.Y)
                    If frmMain.GetIkeihoukou() = 0 Then
                        PrintLine(w1, "L " & Format(vv11.Y, "0") & s2 & Format(vv11.X, "0") & s2 & Format(vv22.Y, "0") & s2 & Format(vv22.X, "0") & s2 & Format(PZType, "0") & s2 & "1")
                    Else
                        PrintLine(w1, "L " & Format(vv11.X, "0") & s2 & Format(vv11.Y, "0") & s2 & Format(vv22.X, "0") & s2 & Format(vv22.Y, "0") & s2 & Format(PZType, "0") & s2 & "1")
                    End If

                    ' P3 to P2.
                    vv1 = Men(i).P(3)
                    vv2 = Men(i).P(2)
                    funCal_cvt(vv1.X, vv1.Y, kx, ky, Cx, Sx, Soroe, px, py, vv11.X, vv11.Y)
                    funCal_cvt(vv2.X, vv2.Y, kx, ky, Cx, Sx, Soroe, px, py, vv22.X, vv22.Y)
                    If frmMain.GetIkeihoukou() = 0 Then
                        PrintLine(w1, "L " & Format(vv11.Y, "0") & s2 & Format(vv11.X, "0") & s2 & Format(vv22.Y, "0") & s2 & Format(vv22.X, "0") & s2 & Format(PZType, "0") & s2 & "1")
                    Else
                        PrintLine(w1, "L " & Format(vv11.X, "0") & s2 & Format(vv11.Y, "0") & s2 & Format(vv22.X, "0") & s2 & Format(vv22.Y, "0") & s2 & Format(PZType, "0") & s2 & "1")
                    End If

                    ' P2 back to P0 closes the pentagon.
                    vv1 = Men(i).P(2)
                    vv2 = Men(i).P(0)
                    funCal_cvt(vv1.X, vv1.Y, kx, ky, Cx, Sx, Soroe, px, py, vv11.X, vv11.Y)
                    funCal_cvt(vv2.X, vv2.Y, kx, ky, Cx, Sx, Soroe, px, py, vv22.X, vv22.Y)
                    If frmMain.GetIkeihoukou() = 0 Then
                        PrintLine(w1, "L " & Format(vv11.Y, "0") & s2 & Format(vv11.X, "0") & s2 & Format(vv22.Y, "0") & s2 & Format(vv22.X, "0") & s2 & Format(PZType, "0") & s2 & "1")
                    Else
                        PrintLine(w1, "L " & Format(vv11.X, "0") & s2 & Format(vv11.Y, "0") & s2 & Format(vv22.X, "0") & s2 & Format(vv22.Y, "0") & s2 & Format(PZType, "0") & s2 & "1")
                    End If
                End If
            End If

        Next i

        ' Second pass draws the inner outline of each face from its YH and XH points, skipping
        ' only faces with Type 4 and ZoAA 1; Type 1 faces, left out of the first pass, are drawn
        ' here.
        For i = 0 To MenN - 1

            If Not (Men(i).Type = 4 And Men(i).ZoAA = 1) Then
                ' Triangle outline: six segments over the same six points YH0–YH2 and XH0–XH2; the
                ' visiting order depends on whether P0 and P1 differ in X.
                If Men(i).N = 3 Then

                    '台形があるか
                    If Math.Abs(Men(i).P(0).X - Men(i).P(1).X) > 0.0001 Then

                        ' Taken when P0.X and P1.X differ by more than 0.0001: the path runs YH0,
                        ' XH0, XH1, YH1, XH2, YH2 and back to YH0.
                        vv1 = Men(i).YH(0)
                        vv2 = Men(i).XH(0)
                        funCal_cvt(vv1.X, vv1.Y, kx, ky, Cx, Sx, Soroe, px, py, vv11.X, vv11.Y)
                        funCal_cvt(vv2.X, vv2.Y, kx, ky, Cx, Sx, Soroe, px, py, vv22.X, vv22.Y)
                        If frmMain.GetIkeihoukou() = 0 Then
                            PrintLine(w1, "L " & Format(vv11.Y, "0") & s2 & Format(vv11.X, "0") & s2 & Format(vv22.Y, "0") & s2 & Format(vv22.X, "0") & s2 & Format(PZType, "0") & s2 & "1")
                        Else
                            PrintLine(w1, "L " & Format(vv11.X, "0") & s2 & Format(vv11.Y, "0") & s2 & Format(vv22.X, "0") & s2 & Format(vv22.Y, "0") & s2 & Format(PZType, "0") & s2 & "1")
                        End If

                        ' XH0 to XH1 is the only segment joining two XH points in this branch.
                        vv1 = Men(i).XH(0)
                        vv2 = Men(i).XH(1)
                        funCal_cvt(vv1.X, vv1.Y, kx, ky, Cx, Sx, Soroe, px, py, vv11.X, vv11.Y)
                        funCal_cvt(vv2.X, vv2.Y, kx, ky, Cx, Sx, Soroe, px, py, vv22.X, vv22.Y)
                        If frmMain.GetIkeihoukou() = 0 Then
                            PrintLine(w1, "L " & Format(vv11.Y, "0") & s2 & Format(vv11.X, "0") & s2 & Format(vv22.Y, "0") & s2 & Format(vv22.X, "0") & s2 & Format(PZType, "0") & s2 & "1")
                        Else
                            PrintLine(w1, "L " & Format(vv11.X, "0") & s2 & Format(vv11.Y, "0") & s2 & Format(vv22.X, "0") & s2 & Format(vv22.Y, "0") & s2 & Format(PZType, "0") & s2 & "1")
                        End If

                        ' XH1 to YH1.
                        vv1 = Men(i).XH(1)
                        vv2 = Men(i).YH(1)
                        funCal_cvt(vv1.X, vv1.Y, kx, ky, Cx, Sx, Soroe, px, py, vv11.X, vv11.Y)
                        funCal_cvt(vv2.X, vv2.Y, kx, ky, Cx, Sx, Soroe, px, py, vv22.X, vv22.Y)
                        If frmMain.GetIkeihoukou() = 0 Then
                            PrintLine(w1, "L " & Format(vv11.Y, "0") & s2 & Format(vv11.X, "0") & s2 & Format(vv22.Y, "0") & s2 & Format(vv22.X, "0") & s2 & Format(PZType, "0") & s2 & "1")
                        Else
                            PrintLine(w1, "L " & Format(vv11.X, "0") & s2 & Format(vv11.Y, "0") & s2 & Format(vv22.X, "0") & s2 & Format(vv22.Y, "0") & s2 & Format(PZType, "0") & s2 & "1")
                        End If

                        ' YH1 to XH2.
                        vv1 = Men(i).YH(1)
                        vv2 = Men(i).XH(2)
                        funCal_cvt(vv1.X, vv1.Y, kx, ky, Cx, Sx, Soroe, px, py, vv11.X, vv11.Y)
                        funCal_cvt(vv2.X, vv2.Y, kx, ky, Cx, Sx, Soroe, px, py, vv22.X, vv22.Y)
                        If frmMain.GetIkeihoukou() = 0 Then
                            PrintLine(w1, "L " & Format(vv11.Y, "0") & s2 & Format(vv11.X, "0") & s2 & Format(vv22.Y, "0") & s2 & Format(vv22.X, "0") & s2 & Format(PZType, "0") & s2 & "1")
                        Else
                            PrintLine(w1, "L " & Format(vv11.X, "0") & s2 & Format(vv11.Y, "0") & s2 & Format(vv22.X, "0") & s2 & Format(vv22.Y, "0") & s2 & Format(PZType, "0") & s2 & "1")
                        End If

                        ' XH2 to YH2.
                        vv1 = Men(i).XH(2)
                        vv2 = Men(i).YH(2)
                        funCal_cvt(vv1.X, vv1.Y, kx, ky, Cx, Sx, Soroe, px, py, vv11.X, vv11.Y)
                        funCal_cvt(vv2.X, vv2.Y, kx, ky, Cx, Sx, Soroe, px, py, vv22.X, vv22.Y)
                        If frmMain.GetIkeihoukou() = 0 Then
                            PrintLine(w1, "L " & Format(vv11.Y, "0") & s2 & Format(vv11.X, "0") & s2 & Format(vv22.Y, "0") & s2 & Format(vv22.X, "0") & s2 & Format(PZType, "0") & s2 & "1")
                        Else
                            PrintLine(w1, "L " & Format(vv11.X, "0") & s2 & Format(vv11.Y, "0") & s2 & Format(vv22.X, "0") & s2 & Format(vv22.Y, "0") & s2 & Format(PZType, "0") & s2 & "1")
                        End If


                        ' YH2 back to YH0 closes the outline.
                        vv1 = Men(i).YH(2)
                        vv2 = Men(i).YH(0)
                        funCal_cvt(vv1.X, vv1.Y, kx, ky, Cx, Sx, Soroe, px, py, vv11.X, vv11.Y)
                        funCal_cvt(vv2.X, vv2.Y, kx, ky, Cx, Sx, Soroe, px, py, vv22.X, vv22.Y)
                        If frmMain.GetIkeihoukou() = 0 Then
                            PrintLine(w1, "L " & Format(vv11.Y, "0") & s2 & Format(vv11.X, "0") & s2 & Format(vv22.Y, "0") & s2 & Format(vv22.X, "0") & s2 & Format(PZType, "0") & s2 & "1")
                        Else
                            PrintLine(w1, "L " & Format(vv11.X, "0") & s2 & Format(vv11.Y, "0") & s2 & Format(vv22.X, "0") & s2 & Format(vv22.Y, "0") & s2 & Format(PZType, "0") & s2 & "1")
                        End If
                    Else
                        ' P0 and P1 share X within 0.0001: the path runs YH0, XH0, YH2, XH2, XH1,
                        ' YH1 and back to YH0, the same six points in another order.
                        vv1 = Men(i).YH(0)
                        vv2 = Men(i).XH(0)
                        funCal_cvt(vv1.X, vv1.Y, kx, ky, Cx, Sx, Soroe, px, py, vv11.X, vv11.Y)
                        funCal_cvt(vv2.X, vv2.Y, kx, ky, Cx, Sx, Soroe, px, py, vv22.X, vv22.Y)
                        If frmMain.GetIkeihoukou() = 0 Then
                            PrintLine(w1, "L " & Format(vv11.Y, "0") & s2 & Format(vv11.X, "0") & s2 & Format(vv22.Y, "0") & s2 & Format(vv22.X, "0") & s2 & Format(PZType, "0") & s2 & "1")
                        Else
                            PrintLine(w1, "L " & Format(vv11.X, "0") & s2 & Format(vv11.Y, "0") & s2 & Format(vv22.X, "0") & s2 & Format(vv22.Y, "0") & s2 & Format(PZType, "0") & s2 & "1")
                        End If

                        ' XH0 goes to YH2 here rather than to XH1.
                        vv1 = Men(i).XH(0)
                        vv2 = Men(i).YH(2)
                        funCal_cvt(vv1.X, vv1.Y, kx, ky, Cx, Sx, Soroe, px, py, vv11.X, vv11.Y)
                        funCal_cvt(vv2.X, vv2.Y, kx, ky, Cx, Sx, Soroe, px, py, vv22.X, vv22.Y)
                        If frmMain.GetIkeihoukou() = 0 Then
                            PrintLine(w1, "L " & Format(vv11.Y, "0") & s2 & Format(vv11.X, "0") & s2 & Format(vv22.Y, "0") & s2 & Format(vv22.X, "0") & s2 & Format(PZType, "0") & s2 & "1")
                        Else
                            PrintLine(w1, "L " & Format(vv11.X, "0") & s2 & Format(vv11.Y, "0") & s2 & Format(vv22.X, "0") & s2 & Format(vv22.Y, "0") & s2 & Format(PZType, "0") & s2 & "1")
                        End If

                        ' YH2 to XH2.
                        vv1 = Men(i).YH(2)
                        vv2 = Men(i).XH(2)
                        funCal_cvt(vv1.X, vv1.Y, kx, ky, Cx, Sx, Soroe, px, py, vv11.X, vv11.Y)
                        funCal_cvt(vv2.X, vv2.Y, kx, ky, Cx, Sx, Soroe, px, py, vv22.X, vv22.Y)
                        If frmMain.GetIkeihoukou() = 0 Then
                            PrintLine(w1, "L " & Format(vv11.Y, "0") & s2 & Format(vv11.X, "0") & s2 & Format(vv22.Y, "0") & s2 & Format(vv22.X, "0") & s2 & Format(PZType, "0") & s2 & "1")
                        Else
                            PrintLine(w1, "L " & Format(vv11.X, "0") & s2 & Format(vv11.Y, "0") & s2 & Format(vv22.X, "0") & s2 & Format(vv22.Y, "0") & s2 & Format(PZType, "0") & s2 & "1")
                        End If

                        ' XH2 to XH1.
                        vv1 = Men(i).XH(2)
                        vv2 = Men(i).XH(1)
                        funCal_cvt(vv1.X, vv1.Y, kx, ky, Cx, Sx, Soroe, px, py, vv11.X, vv11.Y)
                        funCal_cvt(vv2.X, vv2.Y, kx, ky, Cx, Sx, Soroe, px, py, vv22.X, vv22.Y)
                        If frmMain.GetIkeihoukou() = 0 Then
                            PrintLine(w1, "L " & Format(vv11.Y, "0") & s2 & Format(vv11.X, "0") & s2 & Format(vv22.Y, "0") & s2 & Format(vv22.X, "0") & s2 & Format(PZType, "0") & s2 & "1")
                        Else
                            PrintLine(w1, "L " & Format(vv11.X, "0") & s2 & Format(vv11.Y, "0") & s2 & Format(vv22.X, "0") & s2 & Format(vv22.Y, "0") & s2 & Format(PZType, "0") & s2 & "1")
                        End If

                        ' XH1 to YH1.
                        vv1 = Men(i).XH(1)
                        vv2 = Men(i).YH(1)
                        funCal_cvt(vv1.X, vv1.Y, kx, ky, Cx, Sx, Soroe, px, py, vv11.X, vv11.Y)
                        funCal_cvt(vv2.X, vv2.Y, kx, ky, Cx, Sx, Soroe, px, py, vv22.X, vv22.Y)
                        If frmMain.GetIkeihoukou() = 0 Then
                            PrintLine(w1, "L " & Format(vv11.Y, "0") & s2 & Format(vv11.X, "0") & s2 & Format(vv22.Y, "0") & s2 & Format(vv22.X, "0") & s2 & Format(PZType, "0") & s2 & "1")
                        Else
                            PrintLine(w1, "L " & Format(vv11.X, "0") & s2 & Format(vv11.Y, "0") & s2 & Format(vv22.X, "0") & s2 & Format(vv22.Y, "0") & s2 & Format(PZType, "0") & s2 & "1")
                        End If

                        ' YH1 back to YH0 closes this variant.
                        vv1 = Men(i).YH(1)
                        vv2 = Men(i).YH(0)
                        funCal_cvt(vv1.X, vv1.Y, kx, ky, Cx, Sx, Soroe, px, py, vv11.X, vv11.Y)
                        funCal_cvt(vv2.X, vv2.Y, kx, ky, Cx, Sx, Soroe, px, py, vv22.X, vv22.Y)
                        If frmMain.GetIkeihoukou() = 0 Then
                            PrintLine(w1, "L " & Format(vv11.Y, "0") & s2 & Format(vv11.X, "0") & s2 & Format(vv22.Y, "0") & s2 & Format(vv22.X, "0") & s2 & Format(PZType, "0") & s2 & "1")
                        Else
                            PrintLine(w1, "L " & Format(vv11.X, "0") & s2 & Format(vv11.Y, "0") & s2 & Format(vv22.X, "0") & s2 & Format(vv22.Y, "0") & s2 & Format(PZType, "0") & s2 & "1")
                        End If

                    End If

                ElseIf Men(i).N = 4 Then
                    ' [BeginAdd] 2016/09/20
                    If Men(i).Type <> 4 Then
                        ' PZType becomes 2 for Type 4 faces and 0 otherwise. When KType is not 2
                        ' nothing resets it after this face, so N = 3 and N = 5 faces drawn later
                        ' in the pass, and the window lines after the loop, write the same value
                        ' until another N = 4 face sets it again.
                        PZType = 0
                    Else
                        PZType = 2
                    End If
                    ' Any KType other than 2 draws eight segments, YH0, XH0, XH1, YH1, YH3, XH3,
                    ' XH2, YH2 and back to YH0, all with the PZType set above.
                    If KType <> 2 Then '機首下右
                        vv1 = Men(i).YH(0)
                        vv2 = Men(i).XH(0)
                        funCal_cvt(vv1.X, vv1.Y, kx, ky, Cx, Sx, Soroe, px, py, vv11.X, vv11.Y)
                        funCal_cvt(vv2.X, vv2.Y, kx, ky, Cx, Sx, Soroe, px, py, vv22.X, vv22.Y)
                        If frmMain.GetIkeihoukou() = 0 Then
                            PrintLine(w1, "L " & Format(vv11.Y, "0") & s2 & Format(vv11.X, "0") & s2 & Format(vv22.Y, "0") & s2 & Format(vv22.X, "0") & s2 & Format(PZType, "0") & s2 & "1")
                        Else
                            PrintLine(w1, "L " & Format(vv11.X, "0") & s2 & Format(vv11.Y, "0") & s2 & Format(vv22.X, "0") & s2 & Format(vv22.Y, "0") & s2 & Format(PZType, "0") & s2 & "1")
                        End If

                        ' XH0 to XH1.
                        vv1 = Men(i).XH(0)
                        vv2 = Men(i).XH(1)
                        funCal_cvt(vv1.X, vv1.Y, kx, ky, Cx, Sx, Soroe, px, py, vv11.X, vv11.Y)
                        funCal_cvt(vv2.X, vv2.Y, kx, ky, Cx, Sx, Soroe, px, py, vv22.X, vv22.Y)
                        If frmMain.GetIkeihoukou() = 0 Then
                            PrintLine(w1, "L " & Format(vv11.Y, "0") & s2 & Format(vv11.X, "0") & s2 & Format(vv22.Y, "0") & s2 & Format(vv22.X, "0") & s2 & Format(PZType, "0") & s2 & "1")
                        Else
                            PrintLine(w1, "L " & Format(vv11.X, "0") & s2 & Format(vv11.Y, "0") & s2 & Format(vv22.X, "0") & s2 & Format(vv22.Y, "0") & s2 & Format(PZType, "0") & s2 & "1")
                        End If

                        ' XH1 to YH1.
                        vv1 = Men(i).XH(1)
                        vv2 = Men(i).YH(1)
                        funCal_cvt(vv1.X, vv1.Y, kx, ky, Cx, Sx, Soroe, px, py, vv11.X, vv11.Y)
                        funCal_cvt(vv2.X, vv2.Y, kx, ky, Cx, Sx, Soroe, px, py, vv22.X, vv22.Y)
                        If frmMain.GetIkeihoukou() = 0 Then
                            PrintLine(w1, "L " & Format(vv11.Y, "0") & s2 & Format(vv11.X, "0") & s2 & Format(vv22.Y, "0") & s2 & Format(vv22.X, "0") & s2 & Format(PZType, "0") & s2 & "1")
                        Else
                            PrintLine(w1, "L " & Format(vv11.X, "0") & s2 & Format(vv11.Y, "0") & s2 & Format(vv22.X, "0") & s2 & Format(vv22.Y, "0") & s2 & Format(PZType, "0") & s2 & "1")
                        End If

                        ' YH1 to YH3 joins two YH points; this is the side the KType 2 branch may
                        ' split.
                        vv1 = Men(i).YH(1)
                        vv2 = Men(i).YH(3)
                        funCal_cvt(vv1.X, vv1.Y, kx, ky, Cx, Sx, Soroe, px, py, vv11.X, vv11.Y)
                        funCal_cvt(vv2.X, vv2.Y, kx, ky, Cx, Sx, Soroe, px, py, vv22.X, vv22.Y)
                        If frmMain.GetIkeihoukou() = 0 Then
                            PrintLine(w1, "L " & Format(vv11.Y, "0") & s2 & Format(vv11.X, "0") & s2 & Format(vv22.Y, "0") & s2 & Format(vv22.X, "0") & s2 & Format(PZType, "0") & s2 & "1")
                        Else
                            PrintLine(w1, "L " & Format(vv11.X, "0") & s2 & Format(vv11.Y, "0") & s2 & Format(vv22.X, "0") & s2 & Format(vv22.Y, "0") & s2 & Format(PZType, "0") & s2 & "1")
                        End If

                        ' YH3 to XH3.
                        vv1 = Men(i).YH(3)
                        vv2 = Men(i).XH(3)
                        funCal_cvt(vv1.X, vv1.Y, kx, ky, Cx, Sx, Soroe, px, py, vv11.X, vv11.Y)
                        funCal_cvt(vv2.X, vv2.Y, kx, ky, Cx, Sx, Soroe, px, py, vv22.X, vv22.Y)
                        If frmMain.GetIkeihoukou() = 0 Then
                            PrintLine(w1, "L " & Format(vv11.Y, "0") & s2 & Format(vv11.X, "0") & s2 & Format(vv22.Y, "0") & s2 & Format(vv22.X, "0") & s2 & Format(PZType, "0") & s2 & "1")
                        Else
                            PrintLine(w1, "L " & Format(vv11.X, "0") & s2 & Format(vv11.Y, "0") & s2 & Format(vv22.X, "0") & s2 & Format(vv22.Y, "0") & s2 & Format(PZType, "0") & s2 & "1")
                        End If

                        ' XH3 to XH2.
                        vv1 = Men(i).XH(3)
                        vv2 = Men(i).XH(2)
                        funCal_cvt(vv1.X, vv1.Y, kx, ky, Cx, Sx, Soroe, px, py, vv11.X, vv11.Y)
                        funCal_cvt(vv2.X, vv2.Y, kx, ky, Cx, Sx, Soroe, px, py, vv22.X, vv22.Y)
                        If frmMain.GetIkeihoukou() = 0 Then
                            PrintLine(w1, "L " & Format(vv11.Y, "0") & s2 & Format(vv11.X, "0") & s2 & Format(vv22.Y, "0") & s2 & Format(vv22.X, "0") & s2 & Format(PZType, "0") & s2 & "1")
                        Else
                            PrintLine(w1, "L " & Format(vv11.X, "0") & s2 & Format(vv11.Y, "0") & s2 & Format(vv22.X, "0") & s2 & Format(vv22.Y, "0") & s2 & Format(PZType, "0") & s2 & "1")
                        End If

                        ' XH2 to YH2.
                        vv1 = Men(i).XH(2)
                        vv2 = Men(i).YH(2)
                        funCal_cvt(vv1.X, vv1.Y, kx, ky, Cx, Sx, Soroe, px, py, vv11.X, vv11.Y)
                        funCal_cvt(vv2.X, vv2.Y, kx, ky, Cx, Sx, Soroe, px, py, vv22.X, vv22.Y)
                        If frmMain.GetIkeihoukou() = 0 Then
                            PrintLine(w1, "L " & Format(vv11.Y, "0") & s2 & Format(vv11.X, "0") & s2 & Format(vv22.Y, "0") & s2 & Format(vv22.X, "0") & s2 & Format(PZType, "0") & s2 & "1")
                        Else
                            PrintLine(w1, "L " & Format(vv11.X, "0") & s2 & Format(vv11.Y, "0") & s2 & Format(vv22.X, "0") & s2 & Format(vv22.Y, "0") & s2 & Format(PZType, "0") & s2 & "1")
                        End If

                        ' YH2 back to YH0, the other side the KType 2 branch may split.
                        vv1 = Men(i).YH(2)
                        vv2 = Men(i).YH(0)
                        funCal_cvt(vv1.X, vv1.Y, kx, ky, Cx, Sx, Soroe, px, py, vv11.X, vv11.Y)
                        funCal_cvt(vv2.X, vv2.Y, kx, ky, Cx, Sx, Soroe, px, py, vv22.X, vv22.Y)
                        If frmMain.GetIkeihoukou() = 0 Then
                            PrintLine(w1, "L " & Format(vv11.Y, "0") & s2 & Format(vv11.X, "0") & s2 & Format(vv22.Y, "0") & s2 & Format(vv22.X, "0") & s2 & Format(PZType, "0") & s2 & "1")
                        Else
                            PrintLine(w1, "L " & Format(vv11.X, "0") & s2 & Format(vv11.Y, "0") & s2 & Format(vv22.X, "0") & s2 & Format(vv22.Y, "0") & s2 & Format(PZType, "0") & s2 & "1")
                        End If
                    Else
                        ' KType 2 walks the same eight-segment path, but for Type 1 faces each
                        ' YH-to-YH side can be cut in two with a different PZType on each part.
                        vv1 = Men(i).YH(0)
                        vv2 = Men(i).XH(0)
                        funCal_cvt(vv1.X, vv1.Y, kx, ky, Cx, Sx, Soroe, px, py, vv11.X, vv11.Y)
                        funCal_cvt(vv2.X, vv2.Y, kx, ky, Cx, Sx, Soroe, px, py, vv22.X, vv22.Y)
                        If frmMain.GetIkeihoukou() = 0 Then
                            PrintLine(w1, "L " & Format(vv11.Y, "0") & s2 & Format(vv11.X, "0") & s2 & Format(vv22.Y, "0") & s2 & Format(vv22.X, "0") & s2 & Format(PZType, "0") & s2 & "1")
                        Else
                            PrintLine(w1, "L " & Format(vv11.X, "0") & s2 & Format(vv11.Y, "0") & s2 & Format(vv22.X, "0") & s2 & Format(vv22.Y, "0") & s2 & Format(PZType, "0") & s2 & "1")
                        End If

                        ' XH0 to XH1.
                        vv1 = Men(i).XH(0)
                        vv2 = Men(i).XH(1)
                        funCal_cvt(vv1.X, vv1.Y, kx, ky, Cx, Sx, Soroe, px, py, vv11.X, vv11.Y)
                        funCal_cvt(vv2.X, vv2.Y, kx, ky, Cx, Sx, Soroe, px, py, vv22.X, vv22.Y)
                        If frmMain.GetIkeihoukou() = 0 Then
                            PrintLine(w1, "L " & Format(vv11.Y, "0") & s2 & Format(vv11.X, "0") & s2 & Format(vv22.Y, "0") & s2 & Format(vv22.X, "0") & s2 & Format(PZType, "0") & s2 & "1")
                        Else
                            PrintLine(w1, "L " & Format(vv11.X, "0") & s2 & Format(vv11.Y, "0") & s2 & Format(vv22.X, "0") & s2 & Format(vv22.Y, "0") & s2 & Format(PZType, "0") & s2 & "1")
                        End If


                        ' XH1 to YH1, before the side that may be split.
                        vv1 = Men(i).XH(1)
                        vv2 = Men(i).YH(1)
                        funCal_cvt(vv1.X, vv1.Y, kx, ky, Cx, Sx, Soroe, px, py, vv11.X, vv11.Y)
                        funCal_cvt(vv2.X, vv2.Y, kx, ky, Cx, Sx, Soroe, px, py, vv22.X, vv22.Y)
                        If frmMain.GetIkeihoukou() = 0 Then
                            PrintLine(w1, "L " & Format(vv11.Y, "0") & s2 & Format(vv11.X, "0") & s2 & Format(vv22.Y, "0") & s2 & Format(vv22.X, "0") & s2 & Format(PZType, "0") & s2 & "1")
                        Else
                            PrintLine(w1, "L " & Format(vv11.X, "0") & s2 & Format(vv11.Y, "0") & s2 & Format(vv22.X, "0") & s2 & Format(vv22.Y, "0") & s2 & Format(PZType, "0") & s2 & "1")
                        End If


                        '台形があるか
                        If Men(i).Type = 1 And KihonP4.Y - Keisya.HMae - Keisya.HAtu < Men(i).P(3).Y Then

                            ' Split when the face is Type 1 and the cut value KihonP4.Y -
                            ' Keisya.HMae - Keisya.HAtu is less than P3.Y: KihonP4.Y = 20, HMae =
                            ' 2 and HAtu = 1 give a cut at 17, so P3.Y = 18 splits. The first
                            ' part, from YH1 to the point at YH1's X and the cut value, keeps
                            ' PZType 0.
                            vv1 = Men(i).YH(1)
                            vv2.X = Men(i).YH(1).X
                            vv2.Y = KihonP4.Y - Keisya.HMae - Keisya.HAtu

                            funCal_cvt(vv1.X, vv1.Y, kx, ky, Cx, Sx, Soroe, px, py, vv11.X, vv11.Y)
                            funCal_cvt(vv2.X, vv2.Y, kx, ky, Cx, Sx, Soroe, px, py, vv22.X, vv22.Y)
                            If frmMain.GetIkeihoukou() = 0 Then
                                PrintLine(w1, "L " & Format(vv11.Y, "0") & s2 & Format(vv11.X, "0") & s2 & Format(vv22.Y, "0") & s2 & Format(vv22.X, "0") & s2 & Format(PZType, "0") & s2 & "1")
                            Else
                                PrintLine(w1, "L " & Format(vv11.X, "0") & s2 & Format(vv11.Y, "0") & s2 & Format(vv22.X, "0") & s2 & Format(vv22.Y, "0") & s2 & Format(PZType, "0") & s2 & "1")
                            End If

                            ' The second part runs from the cut point to YH3, so it ends at YH3's
                            ' own X. Only this part is written with PZType 2; the value goes back
                            ' to 0 right after.
                            vv1.X = Men(i).YH(1).X
                            vv1.Y = KihonP4.Y - Keisya.HMae - Keisya.HAtu
                            vv2 = Men(i).YH(3)

                            funCal_cvt(vv1.X, vv1.Y, kx, ky, Cx, Sx, Soroe, px, py, vv11.X, vv11.Y)
                            funCal_cvt(vv2.X, vv2.Y, kx, ky, Cx, Sx, Soroe, px, py, vv22.X, vv22.Y)
                            ' [EndAdd] 2016/09/20
                            PZType = 2
                            'END
                            If frmMain.GetIkeihoukou() = 0 Then
                                PrintLine(w1, "L " & Format(vv11.Y, "0") & s2 & Format(vv11.X, "0") & s2 & Format(vv22.Y, "0") & s2 & Format(vv22.X, "0") & s2 & Format(PZType, "0") & s2 & "1")
                            Else
                                PrintLine(w1, "L " & Format(vv11.X, "0") & s2 & Format(vv11.Y, "0") & s2 & Format(vv22.X, "0") & s2 & Format(vv22.Y, "0") & s2 & Format(PZType, "0") & s2 & "1")
                            End If
                            PZType = 0
                        Else

                            ' No split: one segment YH1 to YH3 with the face's PZType.
                            vv1 = Men(i).YH(1)
                            vv2 = Men(i).YH(3)

                            funCal_cvt(vv1.X, vv1.Y, kx, ky, Cx, Sx, Soroe, px, py, vv11.X, vv11.Y)
                            funCal_cvt(vv2.X, vv2.Y, kx, ky, Cx, Sx, Soroe, px, py, vv22.X, vv22.Y)
                            If frmMain.GetIkeihoukou() = 0 Then
                                PrintLine(w1, "L " & Format(vv11.Y, "0") & s2 & Format(vv11.X, "0") & s2 & Format(vv22.Y, "0") & s2 & Format(vv22.X, "0") & s2 & Format(PZType, "0") & s2 & "1")
                            Else
                                PrintLine(w1, "L " & Format(vv11.X, "0") & s2 & Format(vv11.Y, "0") & s2 & Format(vv22.X, "0") & s2 & Format(vv22.Y, "0") & s2 & Format(PZType, "0") & s2 & "1")
                            End If

                        End If
                        ' [BeginAdd] 2016/09/20
                        If Men(i).Type = 1 And KihonP4.Y - Keisya.HMae - Keisya.HAtu < Men(i).P(3).Y Then
                            'END
                            PZType = 2
                        End If

                        ' The split test is repeated: when the side was split, YH3-XH3, XH3-XH2
                        ' and XH2-YH2 are also written with PZType 2; otherwise they keep the
                        ' value set for the face, which is 2 for Type 4.
                        vv1 = Men(i).YH(3)
                        vv2 = Men(i).XH(3)

                        funCal_cvt(vv1.X, vv1.Y, kx, ky, Cx, Sx, Soroe, px, py, vv11.X, vv11.Y)
                        funCal_cvt(vv2.X, vv2.Y, kx, ky, Cx, Sx, Soroe, px, py, vv22.X, vv22.Y)
                        If frmMain.GetIkeihoukou() = 0 Then
                            PrintLine(w1, "L " & Format(vv11.Y, "0") & s2 & Format(vv11.X, "0") & s2 & Format(vv22.Y, "0") & s2 & Format(vv22.X, "0") & s2 & Format(PZType, "0") & s2 & "1")
                        Else
                            PrintLine(w1, "L " & Format(vv11.X, "0") & s2 & Format(vv11.Y, "0") & s2 & Format(vv22.X, "0") & s2 & Format(vv22.Y, "0") & s2 & Format(PZType, "0") & s2 & "1")
                        End If

                        ' XH3 to XH2.
                        vv1 = Men(i).XH(3)
                        vv2 = Men(i).XH(2)

                        funCal_cvt(vv1.X, vv1.Y, kx, ky, Cx, Sx, Soroe, px, py, vv11.X, vv11.Y)
                        funCal_cvt(vv2.X, vv2.Y, kx, ky, Cx, Sx, Soroe, px, py, vv22.X, vv22.Y)
                        If frmMain.GetIkeihoukou() = 0 Then
                            PrintLine(w1, "L " & Format(vv11.Y, "0") & s2 & Format(vv11.X, "0") & s2 & Format(vv22.Y, "0") & s2 & Format(vv22.X, "0") & s2 & Format(PZType, "0") & s2 & "1")
                        Else
                            PrintLine(w1, "L " & Format(vv11.X, "0") & s2 & Format(vv11.Y, "0") & s2 & Format(vv22.X, "0") & s2 & Format(vv22.Y, "0") & s2 & Format(PZType, "0") & s2 & "1")
                        End If

                        ' XH2 to YH2, the last segment before the reset.
                        vv1 = Men(i).XH(2)
                        vv2 = Men(i).YH(2)

                        funCal_cvt(vv1.X, vv1.Y, kx, ky, Cx, Sx, Soroe, px, py, vv11.X, vv11.Y)
                        funCal_cvt(vv2.X, vv2.Y, kx, ky, Cx, Sx, Soroe, px, py, vv22.X, vv22.Y)
                        If frmMain.GetIkeihoukou() = 0 Then
                            PrintLine(w1, "L " & Format(vv11.Y, "0") & s2 & Format(vv11.X, "0") & s2 & Format(vv22.Y, "0") & s2 & Format(vv22.X, "0") & s2 & Format(PZType, "0") & s2 & "1")
                        Else
                            PrintLine(w1, "L " & Format(vv11.X, "0") & s2 & Format(vv11.Y, "0") & s2 & Format(vv22.X, "0") & s2 & Format(vv22.Y, "0") & s2 & Format(PZType, "0") & s2 & "1")
                        End If
                        ' Reset before the YH2-YH0 side, so this side starts at 0 for every face
                        ' type, Type 4 included, and this branch always leaves PZType at 0.
                        PZType = 0
                        '台形があるか
                        If Men(i).Type = 1 And KihonP3.Y - Keisya.HMae - Keisya.HAtu < Men(i).P(2).Y Then

                            ' Second split, with KihonP3.Y and P2.Y in place of KihonP4.Y and
                            ' P3.Y: YH0 to the point at YH0's X and the cut value gets PZType 0.
                            vv1 = Men(i).YH(0)
                            vv2.X = Men(i).YH(0).X
                            vv2.Y = KihonP3.Y - Keisya.HMae - Keisya.HAtu

                            funCal_cvt(vv1.X, vv1.Y, kx, ky, Cx, Sx, Soroe, px, py, vv11.X, vv11.Y)
                            funCal_cvt(vv2.X, vv2.Y, kx, ky, Cx, Sx, Soroe, px, py, vv22.X, vv22.Y)
                            If frmMain.GetIkeihoukou() = 0 Then
                                PrintLine(w1, "L " & Format(vv11.Y, "0") & s2 & Format(vv11.X, "0") & s2 & Format(vv22.Y, "0") & s2 & Format(vv22.X, "0") & s2 & Format(PZType, "0") & s2 & "1")
                            Else
                                PrintLine(w1, "L " & Format(vv11.X, "0") & s2 & Format(vv11.Y, "0") & s2 & Format(vv22.X, "0") & s2 & Format(vv22.Y, "0") & s2 & Format(PZType, "0") & s2 & "1")
                            End If
                            ' [EndAdd] 2016/09/20
                            PZType = 2

                            ' The rest, from the cut point to YH2, is written with PZType 2, then
                            ' the value is reset to 0.
                            vv1.X = Men(i).YH(0).X
                            vv1.Y = KihonP3.Y - Keisya.HMae - Keisya.HAtu
                            vv2 = Men(i).YH(2)

                            funCal_cvt(vv1.X, vv1.Y, kx, ky, Cx, Sx, Soroe, px, py, vv11.X, vv11.Y)
                            funCal_cvt(vv2.X, vv2.Y, kx, ky, Cx, Sx, Soroe, px, py, vv22.X, vv22.Y)
                            If frmMain.GetIkeihoukou() = 0 Then
                                PrintLine(w1, "L " & Format(vv11.Y, "0") & s2 & Format(vv11.X, "0") & s2 & Format(vv22.Y, "0") & s2 & Format(vv22.X, "0") & s2 & Format(PZType, "0") & s2 & "1")
                            Else
                                PrintLine(w1, "L " & Format(vv11.X, "0") & s2 & Format(vv11.Y, "0") & s2 & Format(vv22.X, "0") & s2 & Format(vv22.Y, "0") & s2 & Format(PZType, "0") & s2 & "1")
                            End If
                            PZType = 0
                        Else
                            ' No split: YH2 back to YH0 closes the outline.
                            vv1 = Men(i).YH(2)
                            vv2 = Men(i).YH(0)

                            funCal_cvt(vv1.X, vv1.Y, kx, ky, Cx, Sx, Soroe, px, py, vv11.X, vv11.Y)
                            funCal_cvt(vv2.X, vv2.Y, kx, ky, Cx, Sx, Soroe, px, py, vv22.X, vv22.Y)
                            If frmMain.GetIkeihoukou() = 0 Then
                                PrintLine(w1, "L " & Format(vv11.Y, "0") & s2 & Format(vv11.X, "0") & s2 & Format(vv22.Y, "0") & s2 & Format(vv22.X, "0") & s2 & Format(PZType, "0") & s2 & "1")
                            Else
                                PrintLine(w1, "L " & Format(vv11.X, "0") & s2 & Format(vv11.Y, "0") & s2 & Format(vv22.X, "0") & s2 & Format(vv22.Y, "0") & s2 & Format(PZType, "0") & s2 & "1")
                            End If
                        End If
                        ' [EndAdd] 2016/09/20
                    End If

                ElseIf Men(i).N = 5 Then

                    '台形があるか
                    If Math.Abs(Men(i).P(1).X - Men(i).P(4).X) < 0.0001 Then

                        ' Taken when P1 and P4 share X within 0.0001, the opposite sense to the
                        ' triangle test: the path runs YH0, XH0, XH1, YH1, YH4, XH4, YH3, XH3,
                        ' XH2, YH2 and back to YH0, ten segments.
                        vv1 = Men(i).YH(0)
                        vv2 = Men(i).XH(0)
                        funCal_cvt(vv1.X, vv1.Y, kx, ky, Cx, Sx, Soroe, px, py, vv11.X, vv11.Y)
                        funCal_cvt(vv2.X, vv2.Y, kx, ky, Cx, Sx, Soroe, px, py, vv22.X, vv22.Y)
                        If frmMain.GetIkeihoukou() = 0 Then
                            PrintLine(w1, "L " & Format(vv11.Y, "0") & s2 & Format(vv11.X, "0") & s2 & Format(vv22.Y, "0") & s2 & Format(vv22.X, "0") & s2 & Format(PZType, "0") & s2 & "1")
                        Else
                            PrintLine(w1, "L " & Format(vv11.X, "0") & s2 & Format(vv11.Y, "0") & s2 & Format(vv22.X, "0") & s2 & Format(vv22.Y, "0") & s2 & Format(PZType, "0") & s2 & "1")
                        End If

                        ' XH0 to XH1.
                        vv1 = Men(i).XH(0)
                        vv2 = Men(i).XH(1)
                        funCal_cvt(vv1.X, vv1.Y, kx, ky, Cx, Sx, Soroe, px, py, vv11.X, vv11.Y)
                        funCal_cvt(vv2.X, vv2.Y, kx, ky, Cx, Sx, Soroe, px, py, vv22.X, vv22.Y)
                        If frmMain.GetIkeihoukou() = 0 Then
                            PrintLine(w1, "L " & Format(vv11.Y, "0") & s2 & Format(vv11.X, "0") & s2 & Format(vv22.Y, "0") & s2 & Format(vv22.X, "0") & s2 & Format(PZType, "0") & s2 & "1")
                        Else
                            PrintLine(w1, "L " & Format(vv11.X, "0") & s2 & Format(vv11.Y, "0") & s2 & Format(vv22.X, "0") & s2 & Format(vv22.Y, "0") & s2 & Format(PZType, "0") & s2 & "1")
                        End If

                        ' XH1 to YH1.
                        vv1 = Men(i).XH(1)
                        vv2 = Men(i).YH(1)
                        funCal_cvt(vv1.X, vv1.Y, kx, ky, Cx, Sx, Soroe, px, py, vv11.X, vv11.Y)
                        funCal_cvt(vv2.X, vv2.Y, kx, ky, Cx, Sx, Soroe, px, py, vv22.X, vv22.Y)
                        If frmMain.GetIkeihoukou() = 0 Then
                            PrintLine(w1, "L " & Format(vv11.Y, "0") & s2 & Format(vv11.X, "0") & s2 & Format(vv22.Y, "0") & s2 & Format(vv22.X, "0") & s2 & Format(PZType, "0") & s2 & "1")
                        Else
                            PrintLine(w1, "L " & Format(vv11.X, "0") & s2 & Format(vv11.Y, "0") & s2 & Format(vv22.X, "0") & s2 & Format(vv22.Y, "0") & s2 & Format(PZType, "0") & s2 & "1")
                        End If

                        ' YH1 to YH4.
                        vv1 = Men(i).YH(1)
                        vv2 = Men(i).YH(4)
                        funCal_cvt(vv1.X, vv1.Y, kx, ky, Cx, Sx, Soroe, px, py, vv11.X, vv11.Y)
                        funCal_cvt(vv2.X, vv2.Y, kx, ky, Cx, Sx, Soroe, px, py, vv22.X, vv22.Y)
                        If frmMain.GetIkeihoukou() = 0 Then
                            PrintLine(w1, "L " & Format(vv11.Y, "0") & s2 & Format(vv11.X, "0") & s2 & Format(vv22.Y, "0") & s2 & Format(vv22.X, "0") & s2 & Format(PZType, "0") & s2 & "1")
                        Else
                            PrintLine(w1, "L " & Format(vv11.X, "0") & s2 & Format(vv11.Y, "0") & s2 & Format(vv22.X, "0") & s2 & Format(vv22.Y, "0") & s2 & Format(PZType, "0") & s2 & "1")
                        End If

                        ' YH4 to XH4.
                        vv1 = Men(i).YH(4)
                        vv2 = Men(i).XH(4)
                        funCal_cvt(vv1.X, vv1.Y, kx, ky, Cx, Sx, Soroe, px, py, vv11.X, vv11.Y)
                        funCal_cvt(vv2.X, vv2.Y, kx, ky, Cx, Sx, Soroe, px, py, vv22.X, vv22.Y)
                        If frmMain.GetIkeihoukou() = 0 Then
                            PrintLine(w1, "L " & Format(vv11.Y, "0") & s2 & Format(vv11.X, "0") & s2 & Format(vv22.Y, "0") & s2 & Format(vv22.X, "0") & s2 & Format(PZType, "0") & s2 & "1")
                        Else
                            PrintLine(w1, "L " & Format(vv11.X, "0") & s2 & Format(vv11.Y, "0") & s2 & Format(vv22.X, "0") & s2 & Format(vv22.Y, "0") & s2 & Format(PZType, "0") & s2 & "1")
                        End If

                        ' XH4 to YH3.
                        vv1 = Men(i).XH(4)
                        vv2 = Men(i).YH(3)
                        funCal_cvt(vv1.X, vv1.Y, kx, ky, Cx, Sx, Soroe, px, py, vv11.X, vv11.Y)
                        funCal_cvt(vv2.X, vv2.Y, kx, ky, Cx, Sx, Soroe, px, py, vv22.X, vv22.Y)
                        If frmMain.GetIkeihoukou() = 0 Then
                            PrintLine(w1, "L " & Format(vv11.Y, "0") & s2 & Format(vv11.X, "0") & s2 & Format(vv22.Y, "0") & s2 & Format(vv22.X, "0") & s2 & Format(PZType, "0") & s2 & "1")
                        Else
                            PrintLine(w1, "L " & Format(vv11.X, "0") & s2 & Format(vv11.Y, "0") & s2 & Format(vv22.X, "0") & s2 & Format(vv22.Y, "0") & s2 & Format(PZType, "0") & s2 & "1")
                        End If

                        ' YH3 to XH3.
                        vv1 = Men(i).YH(3)
                        vv2 = Men(i).XH(3)
                        funCal_cvt(vv1.X, vv1.Y, kx, ky, Cx, Sx, Soroe, px, py, vv11.X, vv11.Y)
                        funCal_cvt(vv2.X, vv2.Y, kx, ky, Cx, Sx, Soroe, px, py, vv22.X, vv22.Y)
                        If frmMain.GetIkeihoukou() = 0 Then
                            PrintLine(w1, "L " & Format(vv11.Y, "0") & s2 & Format(vv11.X, "0") & s2 & Format(vv22.Y, "0") & s2 & Format(vv22.X, "0") & s2 & Format(PZType, "0") & s2 & "1")
                        Else
                            PrintLine(w1, "L " & Format(vv11.X, "0") & s2 & Format(vv11.Y, "0") & s2 & Format(vv22.X, "0") & s2 & Format(vv22.Y, "0") & s2 & Format(PZType, "0") & s2 & "1")
                        End If

                        ' XH3 to XH2.
                        vv1 = Men(i).XH(3)
                        vv2 = Men(i).XH(2)
                        funCal_cvt(vv1.X, vv1.Y, kx, ky, Cx, Sx, Soroe, px, py, vv11.X, vv11.Y)
                        funCal_cvt(vv2.X, vv2.Y, kx, ky, Cx, Sx, Soroe, px, py, vv22.X, vv22.Y)
                        If frmMain.GetIkeihoukou() = 0 Then
                            PrintLine(w1, "L " & Format(vv11.Y, "0") & s2 & Format(vv11.X, "0") & s2 & Format(vv22.Y, "0") & s2 & Format(vv22.X, "0") & s2 & Format(PZType, "0") & s2 & "1")
                        Else
                            PrintLine(w1, "L " & Format(vv11.X, "0") & s2 & Format(vv11.Y, "0") & s2 & Format(vv22.X, "0") & s2 & Format(vv22.Y, "0") & s2 & Format(PZType, "0") & s2 & "1")
                        End If

                        ' XH2 to YH2.
                        vv1 = Men(i).XH(2)
                        vv2 = Men(i).YH(2)
                        funCal_cvt(vv1.X, vv1.Y, kx, ky, Cx, Sx, Soroe, px, py, vv11.X, vv11.Y)
                        funCal_cvt(vv2.X, vv2.Y, kx, ky, Cx, Sx, Soroe, px, py, vv22.X, vv22.Y)
                        If frmMain.GetIkeihoukou() = 0 Then
                            PrintLine(w1, "L " & Format(vv11.Y, "0") & s2 & Format(vv11.X, "0") & s2 & Format(vv22.Y, "0") & s2 & Format(vv22.X, "0") & s2 & Format(PZType, "0") & s2 & "1")
                        Else
                            PrintLine(w1, "L " & Format(vv11.X, "0") & s2 & Format(vv11.Y, "0") & s2 & Format(vv22.X, "0") & s2 & Format(vv22.Y, "0") & s2 & Format(PZType, "0") & s2 & "1")
                        End If

                        ' YH2 back to YH0 closes the outline.
                        vv1 = Men(i).YH(2)
                        vv2 = Men(i).YH(0)
                        funCal_cvt(vv1.X, vv1.Y, kx, ky, Cx, Sx, Soroe, px, py, vv11.X, vv11.Y)
                        funCal_cvt(vv2.X, vv2.Y, kx, ky, Cx, Sx, Soroe, px, py, vv22.X, vv22.Y)
                        If frmMain.GetIkeihoukou() = 0 Then
                            PrintLine(w1, "L " & Format(vv11.Y, "0") & s2 & Format(vv11.X, "0") & s2 & Format(vv22.Y, "0") & s2 & Format(vv22.X, "0") & s2 & Format(PZType, "0") & s2 & "1")
                        Else
                            PrintLine(w1, "L " & Format(vv11.X, "0") & s2 & Format(vv11.Y, "0") & s2 & Format(vv22.X, "0") & s2 & Format(vv22.Y, "0") & s2 & Format(PZType, "0") & s2 & "1")
                        End If
                    Else
                        ' P1 and P4 differ in X: the same ten points, but YH1 goes to XH4 and then
                        ' YH4 to YH3, so the order around corner 4 is swapped.
                        vv1 = Men(i).YH(0)
                        vv2 = Men(i).XH(0)
                        funCal_cvt(vv1.X, vv1.Y, kx, ky, Cx, Sx, Soroe, px, py, vv11.X, vv11.Y)
                        funCal_cvt(vv2.X, vv2.Y, kx, ky, Cx, Sx, Soroe, px, py, vv22.X, vv22.Y)
                        If frmMain.GetIkeihoukou() = 0 Then
                            PrintLine(w1, "L " & Format(vv11.Y, "0") & s2 & Format(vv11.X, "0") & s2 & Format(vv22.Y, "0") & s2 & Format(vv22.X, "0") & s2 & Format(PZType, "0") & s2 & "1")
                        Else
                            PrintLine(w1, "L " & Format(vv11.X, "0") & s2 & Format(vv11.Y, "0") & s2 & Format(vv22.X, "0") & s2 & Format(vv22.Y, "0") & s2 & Format(PZType, "0") & s2 & "1")
                        End If

                        ' XH0 to XH1.
                        vv1 = Men(i).XH(0)
                        vv2 = Men(i).XH(1)
                        funCal_cvt(vv1.X, vv1.Y, kx, ky, Cx, Sx, Soroe, px, py, vv11.X, vv11.Y)
                        funCal_cvt(vv2.X, vv2.Y, kx, ky, Cx, Sx, Soroe, px, py, vv22.X, vv22.Y)
                        If frmMain.GetIkeihoukou() = 0 Then
                            PrintLine(w1, "L " & Format(vv11.Y, "0") & s2 & Format(vv11.X, "0") & s2 & Format(vv22.Y, "0") & s2 & Format(vv22.X, "0") & s2 & Format(PZType, "0") & s2 & "1")
                        Else
                            PrintLine(w1, "L " & Format(vv11.X, "0") & s2 & Format(vv11.Y, "0") & s2 & Format(vv22.X, "0") & s2 & Format(vv22.Y, "0") & s2 & Format(PZType, "0") & s2 & "1")
                        End If

                        ' XH1 to YH1.
                        vv1 = Men(i).XH(1)
                        vv2 = Men(i).YH(1)
                        funCal_cvt(vv1.X, vv1.Y, kx, ky, Cx, Sx, Soroe, px, py, vv11.X, vv11.Y)
                        funCal_cvt(vv2.X, vv2.Y, kx, ky, Cx, Sx, Soroe, px, py, vv22.X, vv22.Y)
                        If frmMain.GetIkeihoukou() = 0 Then
                            PrintLine(w1, "L " & Format(vv11.Y, "0") & s2 & Format(vv11.X, "0") & s2 & Format(vv22.Y, "0") & s2 & Format(vv22.X, "0") & s2 & Format(PZType, "0") & s2 & "1")
                        Else
                            PrintLine(w1, "L " & Format(vv11.X, "0") & s2 & Format(vv11.Y, "0") & s2 & Format(vv22.X, "0") & s2 & Format(vv22.Y, "0") & s2 & Format(PZType, "0") & s2 & "1")
                        End If

                        ' YH1 to XH4.
                        vv1 = Men(i).YH(1)
                        vv2 = Men(i).XH(4)
                        funCal_cvt(vv1.X, vv1.Y, kx, ky, Cx, Sx, Soroe, px, py, vv11.X, vv11.Y)
                        funCal_cvt(vv2.X, vv2.Y, kx, ky, Cx, Sx, Soroe, px, py, vv22.X, vv22.Y)
                        If frmMain.GetIkeihoukou() = 0 Then
                            PrintLine(w1, "L " & Format(vv11.Y, "0") & s2 & Format(vv11.X, "0") & s2 & Format(vv22.Y, "0") & s2 & Format(vv22.X, "0") & s2 & Format(PZType, "0") & s2 & "1")
                        Else
                            PrintLine(w1, "L " & Format(vv11.X, "0") & s2 & Format(vv11.Y, "0") & s2 & Format(vv22.X, "0") & s2 & Format(vv22.Y, "0") & s2 & Format(PZType, "0") & s2 & "1")
                        End If

                        ' XH4 to YH4.
                        vv1 = Men(i).XH(4)
                        vv2 = Men(i).YH(4)
                        funCal_cvt(vv1.X, vv1.Y, kx, ky, Cx, Sx, Soroe, px, py, vv11.X, vv11.Y)
                        funCal_cvt(vv2.X, vv2.Y, kx, ky, Cx, Sx, Soroe, px, py, vv22.X, vv22.Y)
                        If frmMain.GetIkeihoukou() = 0 Then
                            PrintLine(w1, "L " & Format(vv11.Y, "0") & s2 & Format(vv11.X, "0") & s2 & Format(vv22.Y, "0") & s2 & Format(vv22.X, "0") & s2 & Format(PZType, "0") & s2 & "1")
                        Else
                            PrintLine(w1, "L " & Format(vv11.X, "0") & s2 & Format(vv11.Y, "0") & s2 & Format(vv22.X, "0") & s2 & Format(vv22.Y, "0") & s2 & Format(PZType, "0") & s2 & "1")
                        End If

                        ' YH4 to YH3.
                        vv1 = Men(i).YH(4)
                        vv2 = Men(i).YH(3)
                        funCal_cvt(vv1.X, vv1.Y, kx, ky, Cx, Sx, Soroe, px, py, vv11.X, vv11.Y)
                        funCal_cvt(vv2.X, vv2.Y, kx, ky, Cx, Sx, Soroe, px, py, vv22.X, vv22.Y)
                        If frmMain.GetIkeihoukou() = 0 Then
                            PrintLine(w1, "L " & Format(vv11.Y, "0") & s2 & Format(vv11.X, "0") & s2 & Format(vv22.Y, "0") & s2 & Format(vv22.X, "0") & s2 & Format(PZType, "0") & s2 & "1")
                        Else
                            PrintLine(w1, "L " & Format(vv11.X, "0") & s2 & Format(vv11.Y, "0") & s2 & Format(vv22.X, "0") & s2 & Format(vv22.Y, "0") & s2 & Format(PZType, "0") & s2 & "1")
                        End If

                        ' YH3 to XH3.
                        vv1 = Men(i).YH(3)
                        vv2 = Men(i).XH(3)
                        funCal_cvt(vv1.X, vv1.Y, kx, ky, Cx, Sx, Soroe, px, py, vv11.X, vv11.Y)
                        funCal_cvt(vv2.X, vv2.Y, kx, ky, Cx, Sx, Soroe, px, py, vv22.X, vv22.Y)
                        If frmMain.GetIkeihoukou() = 0 Then
                            PrintLine(w1, "L " & Format(vv11.Y, "0") & s2 & Format(vv11.X, "0") & s2 & Format(vv22.Y, "0") & s2 & Format(vv22.X, "0") & s2 & Format(PZType, "0") & s2 & "1")
                        Else
                            PrintLine(w1, "L " & Format(vv11.X, "0") & s2 & Format(vv11.Y, "0") & s2 & Format(vv22.X, "0") & s2 & Format(vv22.Y, "0") & s2 & Format(PZType, "0") & s2 & "1")
                        End If

                        ' XH3 to XH2.
                        vv1 = Men(i).XH(3)
                        vv2 = Men(i).XH(2)
                        funCal_cvt(vv1.X, vv1.Y, kx, ky, Cx, Sx, Soroe, px, py, vv11.X, vv11.Y)
                        funCal_cvt(vv2.X, vv2.Y, kx, ky, Cx, Sx, Soroe, px, py, vv22.X, vv22.Y)
                        If frmMain.GetIkeihoukou() = 0 Then
                            PrintLine(w1, "L " & Format(vv11.Y, "0") & s2 & Format(vv11.X, "0") & s2 & Format(vv22.Y, "0") & s2 & Format(vv22.X, "0") & s2 & Format(PZType, "0") & s2 & "1")
                        Else
                            PrintLine(w1, "L " & Format(vv11.X, "0") & s2 & Format(vv11.Y, "0") & s2 & Format(vv22.X, "0") & s2 & Format(vv22.Y, "0") & s2 & Format(PZType, "0") & s2 & "1")
                        End If

                        ' XH2 to YH2.
                        vv1 = Men(i).XH(2)
                        vv2 = Men(i).YH(2)
                        funCal_cvt(vv1.X, vv1.Y, kx, ky, Cx, Sx, Soroe, px, py, vv11.X, vv11.Y)
                        funCal_cvt(vv2.X, vv2.Y, kx, ky, Cx, Sx, Soroe, px, py, vv22.X, vv22.Y)
                        If frmMain.GetIkeihoukou() = 0 Then
                            PrintLine(w1, "L " & Format(vv11.Y, "0") & s2 & Format(vv11.X, "0") & s2 & Format(vv22.Y, "0") & s2 & Format(vv22.X, "0") & s2 & Format(PZType, "0") & s2 & "1")
                        Else
                            PrintLine(w1, "L " & Format(vv11.X, "0") & s2 & Format(vv11.Y, "0") & s2 & Format(vv22.X, "0") & s2 & Format(vv22.Y, "0") & s2 & Format(PZType, "0") & s2 & "1")
                        End If

                        ' YH2 back to YH0 closes the outline.
                        vv1 = Men(i).YH(2)
                        vv2 = Men(i).YH(0)
                        funCal_cvt(vv1.X, vv1.Y, kx, ky, Cx, Sx, Soroe, px, py, vv11.X, vv11.Y)
                        funCal_cvt(vv2.X, vv2.Y, kx, ky, Cx, Sx, Soroe, px, py, vv22.X, vv22.Y)
                        If frmMain.GetIkeihoukou() = 0 Then
                            PrintLine(w1, "L " & Format(vv11.Y, "0") & s2 & Format(vv11.X, "0") & s2 & Format(vv22.Y, "0") & s2 & Format(vv22.X, "0") & s2 & Format(PZType, "0") & s2 & "1")
                        Else
                            PrintLine(w1, "L " & Format(vv11.X, "0") & s2 & Format(vv11.Y, "0") & s2 & Format(vv22.X, "0") & s2 & Format(vv22.Y, "0") & s2 & Format(PZType, "0") & s2 & "1")
                        End If

                    End If

                End If

            End If

        Next i

        '三角窓
        If frmMain.GetKtype() = 2 Then

            ' When frmMain.GetKtype() is 2, two lines run from KihonP2.X to KihonP1.X: one at
            ' KihonP4.Y - Keisya.HMae and one at that value minus Keisya.HAtu, the same cut value
            ' used for the KihonP4 split above. Both use whatever PZType the second pass left.
            vv1.X = KihonP2.X
            vv1.Y = KihonP4.Y - Keisya.HMae
            vv2.X = KihonP1.X
            vv2.Y = KihonP4.Y - Keisya.HMae

            funCal_cvt(vv1.X, vv1.Y, kx, ky, Cx, Sx, Soroe, px, py, vv11.X, vv11.Y)
            funCal_cvt(vv2.X, vv2.Y, kx, ky, Cx, Sx, Soroe, px, py, vv22.X, vv22.Y)
            If frmMain.GetIkeihoukou() = 0 Then
                PrintLine(w1, "L " & Format(vv11.Y, "0") & s2 & Format(vv11.X, "0") & s2 & Format(vv22.Y, "0") & s2 & Format(vv22.X, "0") & s2 & Format(PZType, "0") & s2 & "1")
            Else
                PrintLine(w1, "L " & Format(vv11.X, "0") & s2 & Format(vv11.Y, "0") & s2 & Format(vv22.X, "0") & s2 & Format(vv22.Y, "0") & s2 & Format(PZType, "0") & s2 & "1")
            End If

            ' Second line, at the cut value that includes HAtu.
            vv1.X = KihonP2.X
            vv1.Y = KihonP4.Y - Keisya.HMae - Keisya.HAtu
            vv2.X = KihonP1.X
            vv2.Y = KihonP4.Y - Keisya.HMae - Keisya.HAtu

            funCal_cvt(vv1.X, vv1.Y, kx, ky, Cx, Sx, Soroe, px, py, vv11.X, vv11.Y)
            funCal_cvt(vv2.X, vv2.Y, kx, ky, Cx, Sx, Soroe, px, py, vv22.X, vv22.Y)
            If frmMain.GetIkeihoukou() = 0 Then
                PrintLine(w1, "L " & Format(vv11.Y, "0") & s2 & Format(vv11.X, "0") & s2 & Format(vv22.Y, "0") & s2 & Format(vv22.X, "0") & s2 & Format(PZType, "0") & s2 & "1")
            Else
                PrintLine(w1, "L " & Format(vv11.X, "0") & s2 & Format(vv11.Y, "0") & s2 & Format(vv22.X, "0") & s2 & Format(vv22.Y, "0") & s2 & Format(PZType, "0") & s2 & "1")
            End If


        End If

        ' p1 turns a row index into a letter A–H and p2 a column index into a digit 1–8, so labels
        ' cover at most eight of each; an index outside 0..7 throws IndexOutOfRangeException.
        Dim p1(7), p2(7) As String

        p1(0) = "A"
        p1(1) = "B"
        p1(2) = "C"
        p1(3) = "D"
        p1(4) = "E"
        p1(5) = "F"
        p1(6) = "G"
        p1(7) = "H"

        p2(0) = "1"
        p2(1) = "2"
        p2(2) = "3"
        p2(3) = "4"
        p2(4) = "5"
        p2(5) = "6"
        p2(6) = "7"
        p2(7) = "8"

        Dim moji1 As Integer

        ' Third pass labels faces of Type 1 or 4; when ChkAAD() returns 1, Type 1 faces are
        ' skipped and only Type 4 faces get labels.
        For i = 0 To MenN - 1

            If Men(i).Type = 1 Or Men(i).Type = 4 Then

                If ChkAAD() = 1 And Men(i).Type = 1 Then
                    GoTo CONTINUE_PZK0

                End If

                '○記号
                s1 = p1(RNumA - Men(i).VNo - 1) + p2(Men(i).HNo)
                ' Type 1 labels count rows from the far end: RNumA = 5, VNo = 0 and HNo = 2 give
                ' p1(4) & p2(2) = "E3", while VNo = 4 gives "A3". Type 4 faces replace this with
                ' "A" plus the column digit and add ' when ZoAA is 1, so HNo = 0 gives "A1'". The
                ' row letter is still looked up first for Type 4.
                If Men(i).Type = 4 Then

                    If Not Men(i).ZoAA = 1 Then
                        s1 = "A" + p2(Men(i).HNo)
                    Else
                        s1 = "A" + p2(Men(i).HNo) + "'"
                    End If
                End If

                ' The trailing space is part of the label and is counted in its width.
                s1 = s1 & " " '後ろに半角空け

                '文字数
                moji1 = LenB(s1)

                ' Character size is 100 when RNumA and RNum1 are both 5 or less, otherwise 50.
                ' MoziKaku keeps this per-character size, while MojiSize becomes moji1 times it,
                ' the label's width.
                If RNumA <= 5 And RNum1 <= 5 Then
                    MojiSize = 100
                Else
                    MojiSize = 50
                End If
                MoziKaku = MojiSize

                ' With moji1 = 3 and size 100, MojiSize = 300, so the label moves back by 300 / 4
                ' = 75 along one axis and by 100 along the other.
                MojiSize = moji1 * MojiSize

                vv1 = Men(i).GA

                ' The label anchor is Men(i).GA, converted with the same transform as the line
                ' ends, so the shifts below are in sheet units.
                funCal_cvt(vv1.X, vv1.Y, kx, ky, Cx, Sx, Soroe, px, py, NameP.X, NameP.Y)

                ' K record tail: width and height both MoziKaku, a field from -aa in four-digit
                ' form, then 3. Nothing in this method assigns aa, so this field is the same for
                ' every K record.
                Dim s3 As String = s2 & Format(MoziKaku, "0") & s2 & Format(MoziKaku, "0") & s2 & Format(-aa, "0000") + " 3"

                ' Orientation 0 moves the converted Y by MojiSize/4 and X by MoziKaku and writes Y
                ' first, matching the L records; the other orientation applies the same shifts to
                ' X and Y the other way round and writes X first.
                If frmMain.GetIkeihoukou() = 0 Then
                    NameP.Y = NameP.Y - MojiSize / 4.0#
                    NameP.X = NameP.X - MoziKaku
                    PrintLine(w1, "K " & Format(NameP.Y, "0") & s2 & Format(NameP.X, "0") & s3)

                Else
                    NameP.X = NameP.X - MojiSize / 4.0#
                    NameP.Y = NameP.Y - MoziKaku
                    PrintLine(w1, "K " & Format(NameP.X, "0") & s2 & Format(NameP.Y, "0") & s3)

                End If

                ' Each K record is followed by exactly one text line, even when that text is
                ' empty; output added here must keep them paired.
                PrintLine(w1, s1)

                Dim L1 As PointF_

                ' L1 keeps the shifted label position; each value line below is placed 1, 2 or 3
                ' MoziKaku from it along sheet X under orientation 0, or along Y otherwise.
                L1 = NameP
                ' A face with FB.UmeFlg 1 gets only the fill note at one step; FB, SB and TB are
                ' not written for it.
                If FB.UmeFlg(Men(i).VNo, Men(i).HNo) = 1 Then

                    s1 = " 充填"
                    s3 = s2 & Format(MoziKaku, "0") & s2 & Format(MoziKaku, "0") & s2 & Format(-aa, "0000") + " 3"

                    If frmMain.GetIkeihoukou() = 0 Then
                        NameP.Y = L1.Y
                        NameP.X = L1.X + MoziKaku
                        PrintLine(w1, "K " & Format(NameP.Y, "0") & s2 & Format(NameP.X, "0") & s3)
                    Else
                        NameP.X = L1.X
                        NameP.Y = L1.Y + MoziKaku
                        PrintLine(w1, "K " & Format(NameP.X, "0") & s2 & Format(NameP.Y, "0") & s3)
                    End If

                    PrintLine(w1, s1)

                Else

                    ' Values that round to 0.000 print as an empty text line: 0.0004 gives "0.000"
                    ' and is hidden, while 1.25 gives " FB=1.250".
                    s1 = Format(FB.BalAtu(Men(i).VNo, Men(i).HNo), "0.000")
                    If s1 = "0.000" Then
                        s1 = ""
                    Else
                        s1 = " FB=" + s1
                    End If
                    s3 = s2 & Format(MoziKaku, "0") & s2 & Format(MoziKaku, "0") & s2 & Format(-aa, "0000") + " 3"

                    If frmMain.GetIkeihoukou() = 0 Then
                        NameP.Y = L1.Y
                        NameP.X = L1.X + MoziKaku
                        PrintLine(w1, "K " & Format(NameP.Y, "0") & s2 & Format(NameP.X, "0") & s3)
                    Else
                        NameP.X = L1.X
                        NameP.Y = L1.Y + MoziKaku
                        PrintLine(w1, "K " & Format(NameP.X, "0") & s2 & Format(NameP.Y, "0") & s3)
                    End If

                    PrintLine(w1, s1)


                    ' SB comes from the per-cell SB.BalAtu for ordinary faces and from SB.Bal2atu,
                    ' indexed by column only, when ZoAA is 1; zero again gives an empty line.
                    If Men(i).ZoAA <> 1 Then
                        s1 = Format(SB.BalAtu(Men(i).VNo, Men(i).HNo), "0.000")
                    Else
                        s1 = Format(SB.Bal2atu(Men(i).HNo), "0.000")
                    End If
                    If s1 = "0.000" Then
                        s1 = ""
                    Else
                        s1 = " SB=" + s1
                    End If
                    s3 = s2 & Format(MoziKaku, "0") & s2 & Format(MoziKaku, "0") & s2 & Format(-aa, "0000") + " 3"


                    ' SB sits two steps from the label, one past FB.
                    If frmMain.GetIkeihoukou() = 0 Then
                        NameP.Y = L1.Y
                        NameP.X = L1.X + MoziKaku * 2.0
                        PrintLine(w1, "K " & Format(NameP.Y, "0") & s2 & Format(NameP.X, "0") & s3)
                    Else
                        NameP.X = L1.X
                        NameP.Y = L1.Y + MoziKaku * 2.0
                        PrintLine(w1, "K " & Format(NameP.X, "0") & s2 & Format(NameP.Y, "0") & s3)
                    End If

                    PrintLine(w1, s1)

                    ' TB is written only when ChkOsa reports the cell, with last argument 0 for
                    ' ordinary faces and 1 for ZoAA faces; otherwise control jumps past the TB
                    ' line. Both GoTo targets are inside this Else block, so moving this code
                    ' means moving the labels with it.
                    If Men(i).ZoAA <> 1 Then
                        If ChkOsa(Men(i).VNo, Men(i).HNo, 0) Then
                            GoTo osa_pzk001
                        End If
                        GoTo NEXT_i_pzk
                    ElseIf ChkOsa(Men(i).VNo, Men(i).HNo, 1) Then
                        GoTo osa_pzk001
                    Else
                        GoTo NEXT_i_pzk
                    End If
osa_pzk001:
                    ' TB shows the single SB.OsaAtu value, not a per-cell one, so every reported
                    ' face shows the same number; zero gives an empty line.
                    s1 = Format(SB.OsaAtu, "0.000")
                    If s1 = "0.000" Then
                        s1 = ""
                    Else
                        s1 = " TB=" + s1
                    End If
                    s3 = s2 & Format(MoziKaku, "0") & s2 & Format(MoziKaku, "0") & s2 & Format(-aa, "0000") + " 3"

                    ' TB sits three steps from the label, after FB and SB.
                    If frmMain.GetIkeihoukou() = 0 Then
                        NameP.Y = L1.Y
                        NameP.X = L1.X + MoziKaku * 3.0
                        PrintLine(w1, "K " & Format(NameP.Y, "0") & s2 & Format(NameP.X, "0") & s3)
                    Else
                        NameP.X = L1.X
                        NameP.Y = L1.Y + MoziKaku * 3.0
                        PrintLine(w1, "K " & Format(NameP.X, "0") & s2 & Format(NameP.Y, "0") & s3)
                    End If
                    PrintLine(w1, s1)
                End If
' Target for faces that get no TB line; it falls through to the end of the Type test.
NEXT_i_pzk:
            End If
' Target for Type 1 faces skipped when ChkAAD() is 1; it has to stay directly before Next so the
' loop still advances.
CONTINUE_PZK0:
        Next i

        ' Both files are closed only here, so the header file stays open while the whole drawing
        ' is written.
        FileClose(w1)

        FileClose(FNo)

        ' The only return value; callers get no count or status from it.
        Return 0
    End Function

End Module
