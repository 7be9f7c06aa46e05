' Writes a cross-section drawing as line records into a plot file, then runs an external converter
' to turn that file into a DXF file. DanmenZu_N_PLT reads its geometry from module-level values
' (KType, RNumA, KTakasa, YTakasa, the KihonP and KihonPF points, Atu, Keisya, SlitCom, SlitPar_K)
' and from frmMain getters. It maps every model point through funCal_cvt with one fixed center,
' angle and scale, and prints each segment as a DL record. For KType 2 it calls the Keisya setters
' first and writes the two computed slope points back into Keisya.KP1 and KP2 at the end. The plot
' file is closed before the converter's parameter file is written and the converter is started;
' the method then waits for the converter to exit.
Imports System.Math
Partial Module PLT
    '--------------------------------------
    'DAN MEN ZU PLT KAKUMOKU
    '--------------------------------------
    Public Function DanmenZu_N_PLT()
        ' FreeFile supplies a file number not in use, so the plot output cannot collide with other
        ' open VB file handles.
        Dim FileNum As Integer
        FileNum = FreeFile()
        ' OpenMode.Output creates the file or truncates an existing one, so each call replaces the
        ' previous drawing. There is no Try block: an I/O failure here or later leaves the
        ' function by exception.
        FileOpen(FileNum, BRINERIA_PATH & "\Test断面図.plt",
                 OpenMode.Output)
        ' The header records are written before any geometry, so every DL record that follows
        ' comes after them in the file.
        PrintLine(FileNum, "断面図")
        PrintLine(FileNum, "SC100,0,0")
        PrintLine(FileNum, "EM0,0,841,594")
        PrintLine(FileNum, "SZ841,594")
        PrintLine(FileNum, "LT1,1,1,1,DOT10 - 10")
        PrintLine(FileNum, "LT2,2,2,2,HIDDEN20 - 20")
        PrintLine(FileNum, "LT10,1,3,3,CENTER100 - 10")
        PrintLine(FileNum, "LT10,1,4,4,PHANTOM100 - 10")
        PrintLine(FileNum, "LY7,0,25,1,ブロック線")
        Dim X1 As Double, X2 As Double, X3 As Double
        Dim SinTH As Double, CosTH As Double
        Dim Zahyou3 As PointF_, Zahyou4 As PointF_
        Dim C As String
        Dim RATU As Double
        Dim TakaSa As Double, TakaSa2 As Double
        Dim TakaMax As Double
        Dim i As Integer
        Dim DANMEN_SCALE As Double

        Dim CenterX As Double
        Dim CenterY As Double '軸に対し垂直に向かった位置
        'パラメーター初期処理
        RATU = 0.1
        ' TakaSa is the working X extent and is reassigned several times below. TakaSa2 starts
        ' equal to it and differs only for KType 1 or 4, where YTakasa gives a second height.
        TakaSa = KTakasa
        TakaSa2 = TakaSa
        If KType = 1 Or KType = 4 Then
            TakaSa2 = YTakasa
        End If
        ' Example: KType 1, KTakasa 2 and YTakasa 3 give TakaSa2 = 3 and TakaMax = 3, so CenterX
        ' below is 1.5.
        TakaMax = Max(TakaSa, TakaSa2)
        Dim lZumen_Height As Integer = 594
        Dim lZumen_Width As Integer = 841
        Dim Center_X As Double, Center_Y As Double
        Dim Center_Angle As Double

        ' CenterX and CenterY are the model-space pivot, set halfway across the larger height and
        ' halfway between KihonPF1.Y and KihonPF3.Y. Center_X and Center_Y are half the 841 x 594
        ' sheet size given in the header.
        CenterX = TakaMax / 2
        CenterY = (KihonPF1.Y + KihonPF3.Y) / 2
        Center_Y = lZumen_Height / 2
        Center_X = lZumen_Width / 2
        Center_Angle = 180
        lZumen_Height = lZumen_Height - 1400
        lZumen_Width = lZumen_Width - 1400
        Dim HebaNum As PointF_
        HebaNum = KihonPF3
        DANMEN_SCALE = 10
        ' CosTH and SinTH are computed once, so every point in the drawing gets the same rotation
        ' about the same pivot.
        CosTH = Cos(Radians(Center_Angle))
        SinTH = Sin(Radians(Center_Angle))
        ' PointF_ must be a value type: fields are assigned right after initialising to Nothing,
        ' which would fail for a class. Assignments such as Zahyou4 = PXY1 therefore copy the
        ' coordinates.
        Dim PXY1 As PointF_ = Nothing, PXY2 As PointF_ = Nothing
        Dim OUT1 As PointF_ = Nothing, OUT2 As PointF_ = Nothing
        C = ","     'コマンドデリミタ
        'ブロック線１
        PXY1.X = 0
        ' The first edge line is vertical at X = 0 and runs from KihonPF1.Y to KihonPF3.Y.
        PXY1.Y = KihonPF1.Y
        PXY2.X = PXY1.X
        PXY2.Y = KihonPF3.Y
        ' Each segment is built the same way. Both endpoints go through funCal_cvt with the shared
        ' pivot, angle, scale and sheet center, and the converted points are read back from OUT1
        ' and OUT2.
        funCal_cvt(PXY1.X, PXY1.Y, CenterX, CenterY, CosTH, SinTH, DANMEN_SCALE,
                   Center_Y, Center_X, OUT1.X, OUT1.Y)
        funCal_cvt(PXY2.X, PXY2.Y, CenterX, CenterY, CosTH, SinTH, DANMEN_SCALE,
                   Center_Y, Center_X, OUT2.X, OUT2.Y)
        ' Each record prints the converted Y first and the negated X second. For example, OUT1 =
        ' (10, 20) and OUT2 = (12, 25) are written as 20,-10,25,-12 after the fixed DL prefix.
        ' Every DL line in this method uses this layout.
        PrintLine(FileNum, "DL0,1,-1,-1,-1," & OUT1.Y & C & -OUT1.X & C & OUT2.Y & C & -OUT2.X)

        'ブロック高い方
        If KType = 2 Then
            ' The setters run in this order because later calls take values set by earlier ones.
            ' SetKP1 is passed Keisya.VDash right after SetVDash, and SetKP2 is passed HMae + HAtu
            ' + HHanti after those three are set.
            Call Keisya.SetHAtu()
            Call Keisya.SetHMae()
            Call Keisya.SetHHanti(Atu.Hanti)
            Call Keisya.SetVDashHanti(Atu.Hanti)
            Call Keisya.SetVDash(Atu.Mae)
            Call Keisya.SetKP1(Keisya.VDash)
            ' The Y values of KP1 and KP2 are then overridden. KP1 sits on the last row's
            ' GetKaku(RNumA - 1, 0, 0), and KP2 sits Atu.Hanti below KP1 in Y.
            Keisya.KP1.Y = frmMain.GetKaku(RNumA - 1, 0, 0)
            Call Keisya.SetKP2(Atu.Mae, Keisya.HMae + Keisya.HAtu + Keisya.HHanti, Atu.Mae + Atu.Hanti)
            Keisya.KP2.Y = Keisya.KP1.Y - Atu.Hanti
        End If
        ' This second edge line is vertical at the block height. KType 0 and 3 draw one line at
        ' TakaSa across the full span from KihonP1.Y to KihonP3.Y.
        If KType = 0 Or KType = 3 Then
            'ブロック線２
            PXY1.X = TakaSa
            PXY1.Y = KihonP1.Y
            PXY2.X = TakaSa
            PXY2.Y = KihonP3.Y
            funCal_cvt(PXY1.X, PXY1.Y, CenterX, CenterY, CosTH, SinTH, DANMEN_SCALE,
                       Center_Y, Center_X, OUT1.X, OUT1.Y)
            funCal_cvt(PXY2.X, PXY2.Y, CenterX, CenterY, CosTH, SinTH, DANMEN_SCALE,
                       Center_Y, Center_X, OUT2.X, OUT2.Y)
            PrintLine(FileNum, "DL0,1,-1,-1,-1," & OUT1.Y & C & -OUT1.X & C & OUT2.Y & C & -OUT2.X)
        Else
            If KType = 1 Or KType = 4 Then
                ' For KType 1 or 4 with a single row, one line at the second height TakaSa2 spans
                ' the whole block.
                If RNumA = 1 Then
                    PXY1.X = TakaSa2
                    PXY1.Y = KihonP1.Y
                    PXY2.X = TakaSa2
                    PXY2.Y = KihonP3.Y
                    funCal_cvt(PXY1.X, PXY1.Y, CenterX, CenterY, CosTH, SinTH, DANMEN_SCALE,
                               Center_Y, Center_X, OUT1.X, OUT1.Y)
                    funCal_cvt(PXY2.X, PXY2.Y, CenterX, CenterY, CosTH, SinTH, DANMEN_SCALE,
                               Center_Y, Center_X, OUT2.X, OUT2.Y)
                    PrintLine(FileNum, "DL0,1,-1,-1,-1," & OUT1.Y & C & -OUT1.X & C & OUT2.Y & C & -OUT2.X)
                Else
                    ' With several rows the edge is split into two lines, one at TakaSa and one at
                    ' TakaSa2, both meeting at the Y of row RNumA - 2. The 0.0001 tolerance treats
                    ' nearly equal heights as equal; in that case the meeting point moves by
                    ' Atu.KouY.
                    PXY1.X = TakaSa
                    PXY1.Y = KihonP1.Y
                    PXY2.X = TakaSa
                    If TakaSa2 > TakaSa + 0.0001 Then
                        '８－６
                        PXY2.Y = frmMain.GetKaku(RNumA - 2, 0, 0)
                    Else
                        '８－５＋２，８
                        PXY2.Y = frmMain.GetKaku(RNumA - 2, 0, 0) + Atu.KouY
                    End If
                    funCal_cvt(PXY1.X, PXY1.Y, CenterX, CenterY, CosTH, SinTH, DANMEN_SCALE,
                               Center_Y, Center_X, OUT1.X, OUT1.Y)
                    funCal_cvt(PXY2.X, PXY2.Y, CenterX, CenterY, CosTH, SinTH, DANMEN_SCALE,
                               Center_Y, Center_X, OUT2.X, OUT2.Y)
                    PrintLine(FileNum, "DL0,1,-1,-1,-1," & OUT1.Y & C & -OUT1.X & C & OUT2.Y & C & -OUT2.X)

                    ' The second part of the split edge starts at the meeting point just computed
                    ' and runs to KihonP3.Y at TakaSa2.
                    PXY1.X = TakaSa2
                    If TakaSa2 > TakaSa + 0.0001 Then
                        PXY1.Y = frmMain.GetKaku(RNumA - 2, 0, 0)
                    Else
                        PXY1.Y = frmMain.GetKaku(RNumA - 2, 0, 0) + Atu.KouY
                    End If
                    PXY2.X = TakaSa2
                    PXY2.Y = KihonP3.Y
                    funCal_cvt(PXY1.X, PXY1.Y, CenterX, CenterY, CosTH, SinTH, DANMEN_SCALE,
                               Center_Y, Center_X, OUT1.X, OUT1.Y)
                    funCal_cvt(PXY2.X, PXY2.Y, CenterX, CenterY, CosTH, SinTH, DANMEN_SCALE,
                               Center_Y, Center_X, OUT2.X, OUT2.Y)
                    PrintLine(FileNum, "DL0,1,-1,-1,-1," & OUT1.Y & C & -OUT1.X & C & OUT2.Y & C & -OUT2.X)

                End If
            Else
                ' Every KType other than 0, 1, 3 and 4, which includes 2, ends this line
                ' Keisya.HMae short of KihonP3.Y. For KType 2 the sloped lines drawn after the row
                ' loop start from that point.
                PXY1.X = TakaSa
                PXY1.Y = KihonP1.Y
                PXY2.X = TakaSa
                PXY2.Y = KihonP3.Y - Keisya.HMae
                funCal_cvt(PXY1.X, PXY1.Y, CenterX, CenterY, CosTH, SinTH, DANMEN_SCALE,
                           Center_Y, Center_X, OUT1.X, OUT1.Y)
                funCal_cvt(PXY2.X, PXY2.Y, CenterX, CenterY, CosTH, SinTH, DANMEN_SCALE,
                           Center_Y, Center_X, OUT2.X, OUT2.Y)
                PrintLine(FileNum, "DL0,1,-1,-1,-1," & OUT1.Y & C & -OUT1.X & C & OUT2.Y & C & -OUT2.X)
            End If
        End If

        ' TakaSa is set again here so that the upper layers use YTakasa for KType 1 or 4.
        If KType = 1 Or KType = 4 Then
            TakaSa = YTakasa
        Else
            TakaSa = KTakasa
        End If

        'ブロック線上層1(左から右）
        If frmMain.GetFuType(0) >= 0 Then

            X1 = frmMain.GetFuSentan(0)
            X2 = frmMain.GetFuTukene(0)
            X3 = frmMain.GetFuHanti(0)
            PXY1.X = 0
            PXY1.Y = KihonPF3.Y

            PXY2.X = X1
            PXY2.Y = PXY1.Y

            funCal_cvt(PXY1.X, PXY1.Y, CenterX, CenterY, CosTH, SinTH, DANMEN_SCALE,
                       Center_Y, Center_X, OUT1.X, OUT1.Y)
            funCal_cvt(PXY2.X, PXY2.Y, CenterX, CenterY, CosTH, SinTH, DANMEN_SCALE,
                       Center_Y, Center_X, OUT2.X, OUT2.Y)

            PrintLine(FileNum, "DL0,1,-1,-1,-1," & OUT1.Y & C & -OUT1.X & C & OUT2.Y & C & -OUT2.X)

            ' Type 0 draws a vertical step from KihonPF3.Y to KihonP3.Y + X3 and then a 45-degree
            ' cut to (X1 + X3, KihonP3.Y). Example: X1 = 0.5 and X3 = 0.1 give the cut from (0.5,
            ' KihonP3.Y + 0.1) to (0.6, KihonP3.Y).
            If frmMain.GetFuType(0) = 0 Then
                PXY1.X = X1
                PXY1.Y = KihonPF3.Y
                PXY2.X = PXY1.X
                PXY2.Y = KihonP3.Y + X3
                funCal_cvt(PXY1.X, PXY1.Y, CenterX, CenterY, CosTH, SinTH, DANMEN_SCALE,
                           Center_Y, Center_X, OUT1.X, OUT1.Y)
                funCal_cvt(PXY2.X, PXY2.Y, CenterX, CenterY, CosTH, SinTH, DANMEN_SCALE,
                           Center_Y, Center_X, OUT2.X, OUT2.Y)
                PrintLine(FileNum, "DL0,1,-1,-1,-1," & OUT1.Y & C & -OUT1.X & C & OUT2.Y & C & -OUT2.X)

                PXY1.X = X1
                PXY1.Y = KihonP3.Y + X3
                PXY2.X = X1 + X3
                PXY2.Y = KihonP3.Y
                funCal_cvt(PXY1.X, PXY1.Y, CenterX, CenterY, CosTH, SinTH, DANMEN_SCALE,
                           Center_Y, Center_X, OUT1.X, OUT1.Y)
                funCal_cvt(PXY2.X, PXY2.Y, CenterX, CenterY, CosTH, SinTH, DANMEN_SCALE,
                           Center_Y, Center_X, OUT2.X, OUT2.Y)
                PrintLine(FileNum, "DL0,1,-1,-1,-1," & OUT1.Y & C & -OUT1.X & C & OUT2.Y & C & -OUT2.X)

                ' For KType 2 the closing run stops Keisya.VMae short of TakaSa. It ends where the
                ' sloped line drawn after the row loop begins.
                If KType <> 2 Then
                    PXY1.X = X1 + X3
                    PXY1.Y = KihonP3.Y
                    PXY2.X = TakaSa
                    PXY2.Y = PXY1.Y
                Else
                    PXY1.X = X1 + X3
                    PXY1.Y = KihonP3.Y
                    PXY2.X = TakaSa - Keisya.VMae
                    PXY2.Y = PXY1.Y
                End If

                funCal_cvt(PXY1.X, PXY1.Y, CenterX, CenterY, CosTH, SinTH, DANMEN_SCALE,
                           Center_Y, Center_X, OUT1.X, OUT1.Y)
                funCal_cvt(PXY2.X, PXY2.Y, CenterX, CenterY, CosTH, SinTH, DANMEN_SCALE,
                           Center_Y, Center_X, OUT2.X, OUT2.Y)
                PrintLine(FileNum, "DL0,1,-1,-1,-1," & OUT1.Y & C & -OUT1.X & C & OUT2.Y & C & -OUT2.X)
            Else
                ' Any other non-negative type draws one diagonal from (X1, KihonPF3.Y) straight to
                ' (X2, KihonP3.Y). X2 is used only in this branch.
                PXY1.X = X1
                PXY1.Y = KihonPF3.Y
                PXY2.X = X2
                PXY2.Y = KihonP3.Y
                funCal_cvt(PXY1.X, PXY1.Y, CenterX, CenterY, CosTH, SinTH, DANMEN_SCALE,
                           Center_Y, Center_X, OUT1.X, OUT1.Y)
                funCal_cvt(PXY2.X, PXY2.Y, CenterX, CenterY, CosTH, SinTH, DANMEN_SCALE,
                           Center_Y, Center_X, OUT2.X, OUT2.Y)
                PrintLine(FileNum, "DL0,1,-1,-1,-1," & OUT1.Y & C & -OUT1.X & C & OUT2.Y & C & -OUT2.X)

                If KType <> 2 Then
                    PXY1.X = X2
                    PXY1.Y = KihonP3.Y
                    PXY2.X = TakaSa
                    PXY2.Y = PXY1.Y
                Else
                    PXY1.X = X2
                    PXY1.Y = KihonP3.Y
                    PXY2.X = TakaSa - Keisya.VMae
                    PXY2.Y = PXY1.Y
                End If

                funCal_cvt(PXY1.X, PXY1.Y, CenterX, CenterY, CosTH, SinTH, DANMEN_SCALE,
                           Center_Y, Center_X, OUT1.X, OUT1.Y)
                funCal_cvt(PXY2.X, PXY2.Y, CenterX, CenterY, CosTH, SinTH, DANMEN_SCALE,
                           Center_Y, Center_X, OUT2.X, OUT2.Y)
                PrintLine(FileNum, "DL0,1,-1,-1,-1," & OUT1.Y & C & -OUT1.X & C & OUT2.Y & C & -OUT2.X)
            End If
        Else
            ' With no feature the line runs along KihonPF3.Y. As on the featured branches, KType 2
            ' shortens it by Keisya.VMae.
            If KType <> 2 Then
                PXY1.X = 0
                PXY1.Y = KihonPF3.Y
                PXY2.X = TakaSa
                PXY2.Y = KihonPF3.Y
            Else
                PXY1.X = 0
                PXY1.Y = KihonPF3.Y
                PXY2.X = TakaSa - Keisya.VMae
                PXY2.Y = KihonPF3.Y
            End If
            funCal_cvt(PXY1.X, PXY1.Y, CenterX, CenterY, CosTH, SinTH, DANMEN_SCALE,
                       Center_Y, Center_X, OUT1.X, OUT1.Y)
            funCal_cvt(PXY2.X, PXY2.Y, CenterX, CenterY, CosTH, SinTH, DANMEN_SCALE,
                       Center_Y, Center_X, OUT2.X, OUT2.Y)
            PrintLine(FileNum, "DL0,1,-1,-1,-1," & OUT1.Y & C & -OUT1.X & C & OUT2.Y & C & -OUT2.X)
        End If

        'ブロック線上層2(右から左へ）
        If KType = 1 Or KType = 4 Then
            If RNumA = 1 Then
                TakaSa = YTakasa
            Else
                TakaSa = KTakasa
            End If
        Else
            TakaSa = KTakasa
        End If

        ' This side mirrors the first layer on KihonPF1 and KihonP1, with the step going to
        ' KihonP1.Y - X3 instead of + X3. None of its lines is shortened for KType 2.
        If frmMain.GetFuType(1) >= 0 Then

            X1 = frmMain.GetFuSentan(1)
            X2 = frmMain.GetFuTukene(1)
            X3 = frmMain.GetFuHanti(1)
            PXY1.X = 0
            PXY1.Y = KihonPF1.Y
            PXY2.X = X1
            PXY2.Y = PXY1.Y

            funCal_cvt(PXY1.X, PXY1.Y, CenterX, CenterY, CosTH, SinTH, DANMEN_SCALE,
                       Center_Y, Center_X, OUT1.X, OUT1.Y)

            funCal_cvt(PXY2.X, PXY2.Y, CenterX, CenterY, CosTH, SinTH, DANMEN_SCALE,
                       Center_Y, Center_X, OUT2.X, OUT2.Y)

            PrintLine(FileNum, "DL0,1,-1,-1,-1," & OUT1.Y & C & -OUT1.X & C & OUT2.Y & C & -OUT2.X)

            If frmMain.GetFuType(1) = 0 Then   'うわばり
                PXY1.X = X1
                PXY1.Y = KihonPF1.Y
                PXY2.X = PXY1.X
                PXY2.Y = KihonP1.Y - X3
                funCal_cvt(PXY1.X, PXY1.Y, CenterX, CenterY, CosTH, SinTH, DANMEN_SCALE,
                           Center_Y, Center_X, OUT1.X, OUT1.Y)
                funCal_cvt(PXY2.X, PXY2.Y, CenterX, CenterY, CosTH, SinTH, DANMEN_SCALE,
                           Center_Y, Center_X, OUT2.X, OUT2.Y)
                PrintLine(FileNum, "DL0,1,-1,-1,-1," & OUT1.Y & C & -OUT1.X & C & OUT2.Y & C & -OUT2.X)

                PXY1.X = X1
                PXY1.Y = KihonP1.Y - X3
                PXY2.X = X1 + X3
                PXY2.Y = KihonP1.Y
                funCal_cvt(PXY1.X, PXY1.Y, CenterX, CenterY, CosTH, SinTH, DANMEN_SCALE,
                           Center_Y, Center_X, OUT1.X, OUT1.Y)
                funCal_cvt(PXY2.X, PXY2.Y, CenterX, CenterY, CosTH, SinTH, DANMEN_SCALE,
                           Center_Y, Center_X, OUT2.X, OUT2.Y)
                PrintLine(FileNum, "DL0,1,-1,-1,-1," & OUT1.Y & C & -OUT1.X & C & OUT2.Y & C & -OUT2.X)

                PXY1.X = X1 + X3
                PXY1.Y = KihonP1.Y
                PXY2.X = TakaSa
                PXY2.Y = PXY1.Y
                funCal_cvt(PXY1.X, PXY1.Y, CenterX, CenterY, CosTH, SinTH, DANMEN_SCALE,
                           Center_Y, Center_X, OUT1.X, OUT1.Y)
                funCal_cvt(PXY2.X, PXY2.Y, CenterX, CenterY, CosTH, SinTH, DANMEN_SCALE,
                           Center_Y, Center_X, OUT2.X, OUT2.Y)
                PrintLine(FileNum, "DL0,1,-1,-1,-1," & OUT1.Y & C & -OUT1.X & C & OUT2.Y & C & -OUT2.X)
            Else
                PXY1.X = X1
                PXY1.Y = KihonPF1.Y
                PXY2.X = X2
                PXY2.Y = KihonP1.Y
                funCal_cvt(PXY1.X, PXY1.Y, CenterX, CenterY, CosTH, SinTH, DANMEN_SCALE,
                           Center_Y, Center_X, OUT1.X, OUT1.Y)
                funCal_cvt(PXY2.X, PXY2.Y, CenterX, CenterY, CosTH, SinTH, DANMEN_SCALE,
                           Center_Y, Center_X, OUT2.X, OUT2.Y)
                PrintLine(FileNum, "DL0,1,-1,-1,-1," & OUT1.Y & C & -OUT1.X & C & OUT2.Y & C & -OUT2.X)

                PXY1.X = X2
                PXY1.Y = KihonP1.Y
                PXY2.X = TakaSa
                PXY2.Y = PXY1.Y
                funCal_cvt(PXY1.X, PXY1.Y, CenterX, CenterY, CosTH, SinTH, DANMEN_SCALE,
                           Center_Y, Center_X, OUT1.X, OUT1.Y)
                funCal_cvt(PXY2.X, PXY2.Y, CenterX, CenterY, CosTH, SinTH, DANMEN_SCALE,
                           Center_Y, Center_X, OUT2.X, OUT2.Y)
                PrintLine(FileNum, "DL0,1,-1,-1,-1," & OUT1.Y & C & -OUT1.X & C & OUT2.Y & C & -OUT2.X)
            End If
        Else
            PXY1.X = 0
            PXY1.Y = KihonPF1.Y
            PXY2.X = TakaSa
            PXY2.Y = KihonPF1.Y
            funCal_cvt(PXY1.X, PXY1.Y, CenterX, CenterY, CosTH, SinTH, DANMEN_SCALE,
                       Center_Y, Center_X, OUT1.X, OUT1.Y)
            funCal_cvt(PXY2.X, PXY2.Y, CenterX, CenterY, CosTH, SinTH, DANMEN_SCALE,
                       Center_Y, Center_X, OUT2.X, OUT2.Y)
            PrintLine(FileNum, "DL0,1,-1,-1,-1," & OUT1.Y & C & -OUT1.X & C & OUT2.Y & C & -OUT2.X)

        End If

        Dim LL As Double, YouMax As Double
        Dim LL_K As Double

        '****************************************************************
        '中層の床付水平線 これはすべてAtu.Mae と Atu.Ushiroをもっている
        '****************************************************************

        For i = 0 To RNumA - 1 Step 1
            ' On the last row of KType 1 or 4, the first horizontal uses the larger of the two
            ' heights. TakaSa is then reset at the next assignment to YTakasa itself, so the later
            ' lines of that row end at YTakasa.
            TakaSa = KTakasa
            If i = RNumA - 1 And (KType = 1 Or KType = 4) Then
                If YTakasa > KTakasa Then
                    TakaSa = YTakasa
                Else
                    TakaSa = KTakasa
                End If
            End If
            '中層

            If i = RNumA - 1 And KType = 2 Then
                PXY1.X = TakaSa - Keisya.VK1
            Else
                PXY1.X = TakaSa
            End If
            TakaSa = KTakasa
            If i = RNumA - 1 And (KType = 1 Or KType = 4) Then
                TakaSa = YTakasa
            End If
            PXY1.Y = frmMain.GetKaku(i, 1, 0)

            PXY2.X = Atu.Tei + Atu.Hanti
            PXY2.Y = PXY1.Y
            funCal_cvt(PXY1.X, PXY1.Y, CenterX, CenterY, CosTH, SinTH, DANMEN_SCALE,
                       Center_Y, Center_X, OUT1.X, OUT1.Y)
            funCal_cvt(PXY2.X, PXY2.Y, CenterX, CenterY, CosTH, SinTH, DANMEN_SCALE,
                       Center_Y, Center_X, OUT2.X, OUT2.Y)
            PrintLine(FileNum, "DL0,1,-1,-1,-1," & OUT1.Y & C & -OUT1.X & C & OUT2.Y & C & -OUT2.X)


            ' These four segments form the row's left profile. They go from (Tei + Hanti, y1) down
            ' the cut to (Tei, y1 + Hanti), along X = Tei to y0 - Hanti, and out the cut to (Tei +
            ' Hanti, y0).
            PXY1.X = Atu.Tei + Atu.Hanti
            PXY1.Y = frmMain.GetKaku(i, 1, 0)
            PXY2.X = Atu.Tei
            PXY2.Y = PXY1.Y + Atu.Hanti
            funCal_cvt(PXY1.X, PXY1.Y, CenterX, CenterY, CosTH, SinTH, DANMEN_SCALE,
                       Center_Y, Center_X, OUT1.X, OUT1.Y)
            funCal_cvt(PXY2.X, PXY2.Y, CenterX, CenterY, CosTH, SinTH, DANMEN_SCALE,
                       Center_Y, Center_X, OUT2.X, OUT2.Y)
            PrintLine(FileNum, "DL0,1,-1,-1,-1," & OUT1.Y & C & -OUT1.X & C & OUT2.Y & C & -OUT2.X)

            PXY1.X = Atu.Tei
            PXY1.Y = frmMain.GetKaku(i, 1, 0) + Atu.Hanti
            PXY2.X = PXY1.X
            PXY2.Y = frmMain.GetKaku(i, 0, 0) - Atu.Hanti
            funCal_cvt(PXY1.X, PXY1.Y, CenterX, CenterY, CosTH, SinTH, DANMEN_SCALE,
                       Center_Y, Center_X, OUT1.X, OUT1.Y)
            funCal_cvt(PXY2.X, PXY2.Y, CenterX, CenterY, CosTH, SinTH, DANMEN_SCALE,
                       Center_Y, Center_X, OUT2.X, OUT2.Y)
            PrintLine(FileNum, "DL0,1,-1,-1,-1," & OUT1.Y & C & -OUT1.X & C & OUT2.Y & C & -OUT2.X)

            PXY1.X = Atu.Tei
            PXY1.Y = frmMain.GetKaku(i, 0, 0) - Atu.Hanti
            PXY2.X = PXY1.X + Atu.Hanti
            PXY2.Y = frmMain.GetKaku(i, 0, 0)
            funCal_cvt(PXY1.X, PXY1.Y, CenterX, CenterY, CosTH, SinTH, DANMEN_SCALE,
                       Center_Y, Center_X, OUT1.X, OUT1.Y)
            funCal_cvt(PXY2.X, PXY2.Y, CenterX, CenterY, CosTH, SinTH, DANMEN_SCALE,
                       Center_Y, Center_X, OUT2.X, OUT2.Y)
            PrintLine(FileNum, "DL0,1,-1,-1,-1," & OUT1.Y & C & -OUT1.X & C & OUT2.Y & C & -OUT2.X)

            ' The end X of this horizontal depends on the row. For KType 2, row RNumA - 2 ends at
            ' TakaSa - VK1. The last row ends at TakaSa - VMae - VDash and records Zahyou3 at
            ' Keisya.KP1.X on this row's Y level. For KType 1 or 4, row RNumA - 2 uses TakaSa2
            ' when it is greater by more than 0.0001.
            PXY1.X = Atu.Tei + Atu.Hanti
            PXY1.Y = frmMain.GetKaku(i, 0, 0)
            PXY2.Y = PXY1.Y
            If i = RNumA - 2 And KType = 2 Then
                PXY2.X = TakaSa - Keisya.VK1
            ElseIf i = RNumA - 1 And KType = 2 Then

                PXY2.X = TakaSa - Keisya.VMae - Keisya.VDash
                Zahyou3.Y = frmMain.GetKaku(i, 0, 0)
                Zahyou3.X = Keisya.KP1.X

            ElseIf i = RNumA - 2 And (KType = 1 Or KType = 4) Then
                '8-1と8-2がある場合は8ー2が優先
                If TakaSa2 > TakaSa + 0.0001 Then
                    PXY2.X = TakaSa2
                Else
                    PXY2.X = TakaSa
                End If
            Else
                PXY2.X = TakaSa
            End If

            funCal_cvt(PXY1.X, PXY1.Y, CenterX, CenterY, CosTH, SinTH, DANMEN_SCALE,
                       Center_Y, Center_X, OUT1.X, OUT1.Y)
            funCal_cvt(PXY2.X, PXY2.Y, CenterX, CenterY, CosTH, SinTH, DANMEN_SCALE,
                       Center_Y, Center_X, OUT2.X, OUT2.Y)
            PrintLine(FileNum, "DL0,1,-1,-1,-1," & OUT1.Y & C & -OUT1.X & C & OUT2.Y & C & -OUT2.X)

            ' These are the inner lines, offset by Atu.Hanti from the outer horizontals and ending
            ' at X = Atu.Tei.
            If i = RNumA - 1 And KType = 2 Then
                PXY1.X = TakaSa - Keisya.VK1
            Else
                PXY1.X = TakaSa
            End If
            PXY1.Y = frmMain.GetKaku(i, 1, 0) + Atu.Hanti
            PXY2.X = Atu.Tei
            PXY2.Y = PXY1.Y
            funCal_cvt(PXY1.X, PXY1.Y, CenterX, CenterY, CosTH, SinTH, DANMEN_SCALE,
                       Center_Y, Center_X, OUT1.X, OUT1.Y)
            funCal_cvt(PXY2.X, PXY2.Y, CenterX, CenterY, CosTH, SinTH, DANMEN_SCALE,
                       Center_Y, Center_X, OUT2.X, OUT2.Y)
            PrintLine(FileNum, "DL0,1,-1,-1,-1," & OUT1.Y & C & -OUT1.X & C & OUT2.Y & C & -OUT2.X)

            PXY1.Y = frmMain.GetKaku(i, 0, 0) - Atu.Hanti
            If i = RNumA - 2 And KType = 2 Then
                PXY1.X = TakaSa - Keisya.VK1
            ElseIf i = RNumA - 1 And KType = 2 Then
                Dim A_X As Double
                A_X = HireiHaibun(Zahyou3.X, TakaSa,
                    frmMain.GetKaku(i, 0, 0), KihonP3.Y - Keisya.HMae - Keisya.HAtu,
                    frmMain.GetKaku(i, 0, 0) - Atu.Hanti)
                PXY1.X = A_X - Keisya.VDashHanti
                Zahyou4 = PXY1

            Else
                PXY1.X = TakaSa
            End If
            PXY2.X = Atu.Tei
            PXY2.Y = PXY1.Y
            funCal_cvt(PXY1.X, PXY1.Y, CenterX, CenterY, CosTH, SinTH, DANMEN_SCALE,
                       Center_Y, Center_X, OUT1.X, OUT1.Y)
            funCal_cvt(PXY2.X, PXY2.Y, CenterX, CenterY, CosTH, SinTH, DANMEN_SCALE,
                       Center_Y, Center_X, OUT2.X, OUT2.Y)
            PrintLine(FileNum, "DL0,1,-1,-1,-1," & OUT1.Y & C & -OUT1.X & C & OUT2.Y & C & -OUT2.X)


            ' A vertical at Tei + Hanti joins the row's two Y levels and closes the outline on
            ' that side.
            PXY1.X = Atu.Tei + Atu.Hanti
            PXY1.Y = frmMain.GetKaku(i, 0, 0)
            PXY2.X = PXY1.X
            PXY2.Y = frmMain.GetKaku(i, 1, 0)
            funCal_cvt(PXY1.X, PXY1.Y, CenterX, CenterY, CosTH, SinTH, DANMEN_SCALE,
                       Center_Y, Center_X, OUT1.X, OUT1.Y)
            funCal_cvt(PXY2.X, PXY2.Y, CenterX, CenterY, CosTH, SinTH, DANMEN_SCALE,
                       Center_Y, Center_X, OUT2.X, OUT2.Y)
            PrintLine(FileNum, "DL0,1,-1,-1,-1," & OUT1.Y & C & -OUT1.X & C & OUT2.Y & C & -OUT2.X)


        Next

        '********************************************************

        If KType = 2 Then
            ' After the loop TakaSa holds KTakasa here, because the loop ends with KTakasa for
            ' every KType other than 1 and 4. This first line is the slope from (TakaSa - VMae,
            ' KihonP3.Y) to (TakaSa, KihonP3.Y - HMae).
            PXY1.X = TakaSa - Keisya.VMae
            PXY1.Y = KihonP3.Y
            PXY2.X = TakaSa
            PXY2.Y = KihonP3.Y - Keisya.HMae
            funCal_cvt(PXY1.X, PXY1.Y, CenterX, CenterY, CosTH, SinTH, DANMEN_SCALE,
                       Center_Y, Center_X, OUT1.X, OUT1.Y)
            funCal_cvt(PXY2.X, PXY2.Y, CenterX, CenterY, CosTH, SinTH, DANMEN_SCALE,
                       Center_Y, Center_X, OUT2.X, OUT2.Y)
            PrintLine(FileNum, "DL0,1,-1,-1,-1," & OUT1.Y & C & -OUT1.X & C & OUT2.Y & C & -OUT2.X)

            ' Zahyou3 and Zahyou4 were filled only during the last loop iteration. They are the
            ' lower ends of the two further slope lines, which rise to the edge at HMae + HAtu and
            ' HMae + HAtu + HHanti below KihonP3.Y.
            PXY1 = Zahyou3
            PXY2.X = TakaSa
            PXY2.Y = KihonP3.Y - Keisya.HMae - Keisya.HAtu
            funCal_cvt(PXY1.X, PXY1.Y, CenterX, CenterY, CosTH, SinTH, DANMEN_SCALE,
                       Center_Y, Center_X, OUT1.X, OUT1.Y)
            funCal_cvt(PXY2.X, PXY2.Y, CenterX, CenterY, CosTH, SinTH, DANMEN_SCALE,
                       Center_Y, Center_X, OUT2.X, OUT2.Y)
            PrintLine(FileNum, "DL0,1,-1,-1,-1," & OUT1.Y & C & -OUT1.X & C & OUT2.Y & C & -OUT2.X)

            PXY1 = Zahyou4
            PXY2.X = TakaSa
            PXY2.Y = KihonP3.Y - Keisya.HMae - Keisya.HAtu - Keisya.HHanti
            funCal_cvt(PXY1.X, PXY1.Y, CenterX, CenterY, CosTH, SinTH, DANMEN_SCALE,
                       Center_Y, Center_X, OUT1.X, OUT1.Y)
            funCal_cvt(PXY2.X, PXY2.Y, CenterX, CenterY, CosTH, SinTH, DANMEN_SCALE,
                       Center_Y, Center_X, OUT2.X, OUT2.Y)
            PrintLine(FileNum, "DL0,1,-1,-1,-1," & OUT1.Y & C & -OUT1.X & C & OUT2.Y & C & -OUT2.X)


            ' With at least two rows, a vertical at TakaSa - VK1 joins the last row's inner top to
            ' the previous row's inner bottom. Both horizontals of those rows were shortened to
            ' this X in the loop.
            If RNumA > 1 Then
                PXY1.X = TakaSa - Keisya.VK1
                PXY1.Y = frmMain.GetKaku(RNumA - 1, 1, 0) + Atu.Hanti
                PXY2.X = TakaSa - Keisya.VK1
                PXY2.Y = frmMain.GetKaku(RNumA - 2, 0, 0) - Atu.Hanti
                funCal_cvt(PXY1.X, PXY1.Y, CenterX, CenterY, CosTH, SinTH, DANMEN_SCALE,
                           Center_Y, Center_X, OUT1.X, OUT1.Y)
                funCal_cvt(PXY2.X, PXY2.Y, CenterX, CenterY, CosTH, SinTH, DANMEN_SCALE,
                           Center_Y, Center_X, OUT2.X, OUT2.Y)
                PrintLine(FileNum, "DL0,1,-1,-1,-1," & OUT1.Y & C & -OUT1.X & C & OUT2.Y & C & -OUT2.X)
            End If

            ' The computed slope points replace the KP1 and KP2 values set at the start. Any code
            ' that reads Keisya.KP1 or KP2 after this call sees the drawn positions.
            Keisya.KP1 = Zahyou3
            Keisya.KP2 = Zahyou4

        End If


        '分割ブロックの作成
        LL = SlitCom.Katan
        ' The split-block figure is drawn only for KType 1 or 4 and only when SlitCom.H exceeds
        ' 0.0001. A zero or tiny height draws nothing.
        YouMax = SlitCom.H
        If (KType = 1 Or KType = 4) And YouMax > 0.0001 Then
            'ｙ方向がＭａｘでＬＬを求める

            PXY1.X = LL + YouMax
            PXY1.Y = KihonP3.Y
            PXY2.X = LL + YouMax
            PXY2.Y = frmMain.GetKaku(RNumA - 1, 0, 0)

            funCal_cvt(PXY1.X, PXY1.Y, CenterX, CenterY, CosTH, SinTH, DANMEN_SCALE,
                       Center_Y, Center_X, OUT1.X, OUT1.Y)
            funCal_cvt(PXY2.X, PXY2.Y, CenterX, CenterY, CosTH, SinTH, DANMEN_SCALE,
                       Center_Y, Center_X, OUT2.X, OUT2.Y)
            PrintLine(FileNum, "DL0,1,-1,-1,-1," & OUT1.Y & C & -OUT1.X & C & OUT2.Y & C & -OUT2.X)

            PXY1.X = LL
            PXY1.Y = KihonP3.Y
            PXY2.X = LL
            PXY2.Y = frmMain.GetKaku(RNumA - 1, 0, 0)

            funCal_cvt(PXY1.X, PXY1.Y, CenterX, CenterY, CosTH, SinTH, DANMEN_SCALE,
                       Center_Y, Center_X, OUT1.X, OUT1.Y)
            funCal_cvt(PXY2.X, PXY2.Y, CenterX, CenterY, CosTH, SinTH, DANMEN_SCALE,
                       Center_Y, Center_X, OUT2.X, OUT2.Y)
            PrintLine(FileNum, "DL0,1,-1,-1,-1," & OUT1.Y & C & -OUT1.X & C & OUT2.Y & C & -OUT2.X)

            PXY1.X = LL
            PXY1.Y = KihonP3.Y
            PXY2.X = LL + YouMax
            PXY2.Y = frmMain.GetKaku(RNumA - 1, 0, 0)

            funCal_cvt(PXY1.X, PXY1.Y, CenterX, CenterY, CosTH, SinTH, DANMEN_SCALE,
                       Center_Y, Center_X, OUT1.X, OUT1.Y)
            funCal_cvt(PXY2.X, PXY2.Y, CenterX, CenterY, CosTH, SinTH, DANMEN_SCALE,
                       Center_Y, Center_X, OUT2.X, OUT2.Y)
            PrintLine(FileNum, "DL0,1,-1,-1,-1," & OUT1.Y & C & -OUT1.X & C & OUT2.Y & C & -OUT2.X)

            PXY1.X = LL
            PXY1.Y = frmMain.GetKaku(RNumA - 1, 0, 0)

            PXY2.X = LL + YouMax
            PXY2.Y = KihonP3.Y

            funCal_cvt(PXY1.X, PXY1.Y, CenterX, CenterY, CosTH, SinTH, DANMEN_SCALE,
                       Center_Y, Center_X, OUT1.X, OUT1.Y)
            funCal_cvt(PXY2.X, PXY2.Y, CenterX, CenterY, CosTH, SinTH, DANMEN_SCALE,
                       Center_Y, Center_X, OUT2.X, OUT2.Y)
            PrintLine(FileNum, "DL0,1,-1,-1,-1," & OUT1.Y & C & -OUT1.X & C & OUT2.Y & C & -OUT2.X)

        End If

        Dim iLK3 As Double, iFLK3 As Double, iFHK3 As Double

        LL_K = SlitCom_K.Katan
        ' This block tests frmMain.GetKtype and GetRNum1, not the module's KType and RNumA, and
        ' needs at least two in GetRNum1.
        If (frmMain.GetKtype() = 1 Or frmMain.GetKtype() = 4) And frmMain.GetRNum1() >= 2 Then

            iFLK3 = SlitCom_K.C
            iFHK3 = SlitCom_K.H

            ' Each slit i is a rectangle iFHK3 wide in X and SlitPar_K.B(i) tall in Y. Its top
            ' edge is SlitPar_K.BSoutai(i) below KihonP3.Y, and its corners are cut by iFLK3.
            ' Slits with either size at or below 0.0001 are skipped.
            For i = 0 To SlitPar_K.N - 1
                iLK3 = SlitPar_K.B(i)
                ' The corner cut is reloaded on every pass because the checks below may have set
                ' it to 0 for an earlier slit.
                iFLK3 = SlitCom_K.C
                If iLK3 > 0.0001 And iFHK3 > 0.0001 Then

                    ' The cut is dropped when either side is shorter than twice the cut, so
                    ' opposite cuts never overlap. Example: B = 1, H = 0.5, C = 0.3 gives 0.5 <
                    ' 0.6, so the slit is drawn as a plain rectangle.
                    If iLK3 < iFLK3 * 2 Then
                        iFLK3 = 0
                    End If
                    If iFHK3 < iFLK3 * 2 Then
                        iFLK3 = 0
                    End If
                    '１
                    PXY1.X = LL_K + iFLK3
                    PXY1.Y = KihonP3.Y - SlitPar_K.BSoutai(i)
                    PXY2.X = LL_K + iFHK3 - iFLK3
                    PXY2.Y = PXY1.Y
                    funCal_cvt(PXY1.X, PXY1.Y, CenterX, CenterY, CosTH, SinTH, DANMEN_SCALE,
                               Center_Y, Center_X, OUT1.X, OUT1.Y)
                    funCal_cvt(PXY2.X, PXY2.Y, CenterX, CenterY, CosTH, SinTH, DANMEN_SCALE,
                               Center_Y, Center_X, OUT2.X, OUT2.Y)
                    PrintLine(FileNum, "DL0,1,-1,-1,-1," & OUT1.Y & C & -OUT1.X & C & OUT2.Y & C & -OUT2.X)

                    '２
                    PXY1.X = LL_K + iFHK3
                    PXY1.Y = KihonP3.Y - SlitPar_K.BSoutai(i) - iFLK3
                    PXY2.X = PXY1.X
                    PXY2.Y = KihonP3.Y - SlitPar_K.BSoutai(i) - iLK3 + iFLK3

                    funCal_cvt(PXY1.X, PXY1.Y, CenterX, CenterY, CosTH, SinTH, DANMEN_SCALE,
                               Center_Y, Center_X, OUT1.X, OUT1.Y)
                    funCal_cvt(PXY2.X, PXY2.Y, CenterX, CenterY, CosTH, SinTH, DANMEN_SCALE,
                               Center_Y, Center_X, OUT2.X, OUT2.Y)
                    PrintLine(FileNum, "DL0,1,-1,-1,-1," & OUT1.Y & C & -OUT1.X & C & OUT2.Y & C & -OUT2.X)

                    PXY1.X = LL_K + iFLK3
                    PXY1.Y = KihonP3.Y - SlitPar_K.BSoutai(i) - iLK3
                    PXY2.X = LL_K + iFHK3 - iFLK3
                    PXY2.Y = PXY1.Y

                    funCal_cvt(PXY1.X, PXY1.Y, CenterX, CenterY, CosTH, SinTH, DANMEN_SCALE,
                               Center_Y, Center_X, OUT1.X, OUT1.Y)
                    funCal_cvt(PXY2.X, PXY2.Y, CenterX, CenterY, CosTH, SinTH, DANMEN_SCALE,
                               Center_Y, Center_X, OUT2.X, OUT2.Y)
                    PrintLine(FileNum, "DL0,1,-1,-1,-1," & OUT1.Y & C & -OUT1.X & C & OUT2.Y & C & -OUT2.X)
                    '１
                    PXY1.X = LL_K
                    PXY1.Y = KihonP3.Y - SlitPar_K.BSoutai(i) - iFLK3
                    PXY2.X = PXY1.X
                    PXY2.Y = KihonP3.Y - SlitPar_K.BSoutai(i) - iLK3 + iFLK3
                    funCal_cvt(PXY1.X, PXY1.Y, CenterX, CenterY, CosTH, SinTH, DANMEN_SCALE,
                               Center_Y, Center_X, OUT1.X, OUT1.Y)
                    funCal_cvt(PXY2.X, PXY2.Y, CenterX, CenterY, CosTH, SinTH, DANMEN_SCALE,
                               Center_Y, Center_X, OUT2.X, OUT2.Y)
                    PrintLine(FileNum, "DL0,1,-1,-1,-1," & OUT1.Y & C & -OUT1.X & C & OUT2.Y & C & -OUT2.X)


                    ' The four diagonal corner lines are drawn only when a cut remains. When the
                    ' cut is 0 the shortened sides already meet at the corners.
                    If iFLK3 > 0.0001 Then
                        '３
                        PXY1.X = LL_K + iFLK3
                        PXY1.Y = KihonP3.Y - SlitPar_K.BSoutai(i)
                        PXY2.X = LL_K
                        PXY2.Y = KihonP3.Y - SlitPar_K.BSoutai(i) - iFLK3
                        funCal_cvt(PXY1.X, PXY1.Y, CenterX, CenterY, CosTH, SinTH, DANMEN_SCALE,
                                   Center_Y, Center_X, OUT1.X, OUT1.Y)
                        funCal_cvt(PXY2.X, PXY2.Y, CenterX, CenterY, CosTH, SinTH, DANMEN_SCALE,
                                   Center_Y, Center_X, OUT2.X, OUT2.Y)
                        PrintLine(FileNum, "DL0,1,-1,-1,-1," & OUT1.Y & C & -OUT1.X & C & OUT2.Y & C & -OUT2.X)

                        PXY1.X = LL_K + iFHK3 - iFLK3
                        PXY1.Y = KihonP3.Y - SlitPar_K.BSoutai(i)
                        PXY2.X = LL_K + iFHK3
                        PXY2.Y = KihonP3.Y - SlitPar_K.BSoutai(i) - iFLK3
                        funCal_cvt(PXY1.X, PXY1.Y, CenterX, CenterY, CosTH, SinTH, DANMEN_SCALE,
                                   Center_Y, Center_X, OUT1.X, OUT1.Y)
                        funCal_cvt(PXY2.X, PXY2.Y, CenterX, CenterY, CosTH, SinTH, DANMEN_SCALE,
                                   Center_Y, Center_X, OUT2.X, OUT2.Y)
                        PrintLine(FileNum, "DL0,1,-1,-1,-1," & OUT1.Y & C & -OUT1.X & C & OUT2.Y & C & -OUT2.X)

                        PXY1.X = LL_K + iFHK3
                        PXY1.Y = KihonP3.Y - SlitPar_K.BSoutai(i) - iLK3 + iFLK3
                        PXY2.X = LL_K + iFHK3 - iFLK3
                        PXY2.Y = KihonP3.Y - SlitPar_K.BSoutai(i) - iLK3
                        funCal_cvt(PXY1.X, PXY1.Y, CenterX, CenterY, CosTH, SinTH, DANMEN_SCALE,
                                   Center_Y, Center_X, OUT1.X, OUT1.Y)
                        funCal_cvt(PXY2.X, PXY2.Y, CenterX, CenterY, CosTH, SinTH, DANMEN_SCALE,
                                   Center_Y, Center_X, OUT2.X, OUT2.Y)
                        PrintLine(FileNum, "DL0,1,-1,-1,-1," & OUT1.Y & C & -OUT1.X & C & OUT2.Y & C & -OUT2.X)

                        PXY1.X = LL_K
                        PXY1.Y = KihonP3.Y - SlitPar_K.BSoutai(i) - iLK3 + iFLK3
                        PXY2.X = LL_K + iFLK3
                        PXY2.Y = KihonP3.Y - SlitPar_K.BSoutai(i) - iLK3
                        funCal_cvt(PXY1.X, PXY1.Y, CenterX, CenterY, CosTH, SinTH, DANMEN_SCALE,
                                   Center_Y, Center_X, OUT1.X, OUT1.Y)
                        funCal_cvt(PXY2.X, PXY2.Y, CenterX, CenterY, CosTH, SinTH, DANMEN_SCALE,
                                   Center_Y, Center_X, OUT2.X, OUT2.Y)
                        PrintLine(FileNum, "DL0,1,-1,-1,-1," & OUT1.Y & C & -OUT1.X & C & OUT2.Y & C & -OUT2.X)
                    End If
                End If
            Next
        End If

        ' The plot file is closed here, before the converter is started below, so its contents are
        ' complete when DXF2000.EXE runs.
        FileClose(FileNum)

        Dim ICI As Integer
        ICI = FreeFile()
        ' The parameter file has five lines: two fixed numeric values, a font name, the input plot
        ' path and the output DXF path.
        FileOpen(ICI, BRINERIA_PATH & "\DXF_CONV.TMP", OpenMode.Output)
        PrintLine(ICI, "0.000000")
        PrintLine(ICI, "0.000000")
        PrintLine(ICI, "ＭＳ ゴシック")
        PrintLine(ICI, BRINERIA_PATH & "\Test断面図.PLT")
        ' For example, BRINERIA_FILE abc.dat gives abc断面図.DXF under BRINERIA_DATA_PATH.
        PrintLine(ICI, BRINERIA_DATA_PATH & "\" & System.IO.Path.GetFileNameWithoutExtension(BRINERIA_FILE) & "断面図.DXF")
        FileClose(ICI)

        Dim IMExe As Process
        ' The converter is started by name with no arguments; the only paths this code prepares
        ' for it are those in DXF_CONV.TMP. WaitForExit blocks the caller until the converter
        ' ends.
        IMExe = Process.Start("DXF2000.EXE")
        IMExe.WaitForExit()
        IMExe.Close()
        IMExe.Dispose()

        ' When no exception has occurred, the function returns 0. It has no As clause, so its
        ' declared return type is Object.
        DanmenZu_N_PLT = 0
    End Function

End Module
