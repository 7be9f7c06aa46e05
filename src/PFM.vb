' Two routines write report data files under BRINERIA_PATH from module-level state set elsewhere:
' a checklist of the input items, and a coordinate list with a companion CSV. Output lines are
' either markers starting with "$" (mostly naming a .pfm form) or a field number followed by a
' formatted value. Each routine takes a handle from FreeFile, opens its file in Output mode so an
' existing file is overwritten, closes the handle, and returns 0. KType, RNumA, RNum1, the FB/SB
' ballast arrays, KP and KPN must be filled before either routine is called.
Option Strict Off
Option Explicit On

Imports System.IO

Partial Module PFM

    ''' <summary>
    ''' Writes 00ChkList.pdt under BRINERIA_PATH, replacing any earlier file, and always returns 0.
    ''' </summary>
    Public Function Put_CheckList()
        Dim i As Integer
        Dim n As Integer, t As Integer
        Dim Lines(4) As String
        ' FreeFile returns the next unused file number; it must be taken before FileOpen, and F is
        ' reused for every PrintLine until FileClose.
        Dim F As Integer = FreeFile()

        FileOpen(F, BRINERIA_PATH & "\" & "00ChkList.pdt", OpenMode.Output)

        PrintLine(F, "チェックリスト")
        ' The second line is whatever DateTimeforPrn2 returns for the base name of BRINERIA_FILE,
        ' with the folder and extension removed.
        PrintLine(F, DateTimeforPrn2(Path.GetFileNameWithoutExtension(BRINERIA_FILE)))

        PrintLine(F, "$N0 入力項目一覧")
        PrintLine(F, "$1  2行.pfm")

        PrintLine(F, "00  入力項目一覧")
        PrintLine(F, "$0  Chk1.pfm")
        ' Lines is indexed directly by KType, so KType must be 0 to 4; for example KType = 3
        ' writes "00  3:異形函", and any other value throws IndexOutOfRangeException.
        Lines(0) = ":通常函"
        Lines(1) = ":通常函 スリット"
        Lines(2) = ":通常函 前壁傾斜型"
        Lines(3) = ":異形函"
        Lines(4) = ":異形函 スリット"
        PrintLine(F, "00  " & Format(KType, "0") & Lines(KType))


        PrintLine(F, "01  " & TitleUR(0))
        PrintLine(F, "02  " & TitleUR(1))
        PrintLine(F, "03  " & Format_DP(10, 4, GCLimit))
        PrintLine(F, "04  " & Format_DP(10, 3, KangenLimit))
        PrintLine(F, "05  " & Format_DP(10, 3, SuetukeLimit))
        PrintLine(F, "06  " & Format_DP(10, 3, SuetukeSuisin))
        PrintLine(F, "07  " & Format_DP(10, 3, CalPitch))
        PrintLine(F, "08  " & Format_DP(10, 2, Tan.Tekkon))
        PrintLine(F, "09  " & Format_DP(10, 2, Tan.Mat))
        PrintLine(F, "10  " & Format_DP(10, 2, Tan.SeaWater))

        ' Only 0 and 2 have their own labels; 1 or any other value falls to the third label.
        If MaruSw = 0 Then
            PrintLine(F, "11  四捨五入")
        ElseIf MaruSw = 2 Then
            PrintLine(F, "11  五捨五入")
        Else
            PrintLine(F, "11  丸めをしない")
        End If

        PrintLine(F, "12  " & Format_DP(10, 2, FB.BalTan))
        PrintLine(F, "13  " & Format_DP(10, 2, SB.BalTan))
        PrintLine(F, "14  " & Format_DP(10, 2, FB.UmeTan))
        PrintLine(F, "15  " & Format_DP(10, 2, SB.OsaTan))
        If SB.OsaFlgMain = 0 Then
            PrintLine(F, "16  無効")
        Else
            PrintLine(F, "16  有効")
        End If
        PrintLine(F, "17  " & Format_DP(10, 3, SB.OsaAtu))
        If KaisuiBSw = 0 Then
            PrintLine(F, "18  使用しない")
        Else
            PrintLine(F, "18  使用する")
        End If

        ' This scans the first five EtcK entries and stops at the first one with Flg = 1, so the
        ' Chk1_1 block is written only when at least one entry is enabled.
        n = 0
        For i = 0 To 4
            If EtcK(i).Flg = 1 Then
                n = 1 : Exit For
            End If
        Next i
        If n = 1 Then
            PrintLine(F, "$0  Chk1_1.pfm")
            ' Once the block is written, all five entries are listed, disabled ones with the "－"
            ' mark. Entry i uses fields 10*(i+1) through 10*(i+1)+5; for example i = 2 uses fields
            ' 30 to 35.
            For i = 0 To 4
                If EtcK(i).Flg = 1 Then
                    PrintLine(F, CStr(10 * (i + 1)) & "  " & "[◯]")
                Else
                    PrintLine(F, CStr(10 * (i + 1)) & "  " & "[－]")
                End If
                PrintLine(F, CStr(10 * (i + 1) + 1) & "  " & EtcK(i).Name)
                PrintLine(F, CStr(10 * (i + 1) + 2) & "  " & Format_DP(9, 3, EtcK(i).W))
                PrintLine(F, CStr(10 * (i + 1) + 3) & "  " & Format_DP(7, 3, EtcK(i).G.X))
                PrintLine(F, CStr(10 * (i + 1) + 4) & "  " & Format_DP(7, 3, EtcK(i).G.Y))
                PrintLine(F, CStr(10 * (i + 1) + 5) & "  " & Format_DP(7, 3, EtcK(i).G.Z))
            Next i
        End If

        PrintLine(F, "$0  Chk1_2.pfm")
        PrintLine(F, "20  " & Format_DP(10, 3, KTakasa))
        PrintLine(F, "21  " & Format_DP(10, 3, YTakasa))
        PrintLine(F, "22  " & Format_DP(10, 3, Atu.Mae))
        PrintLine(F, "23  " & Format_DP(10, 3, Atu.Kou))
        PrintLine(F, "24  " & Format_DP(10, 3, Atu.KouY))
        PrintLine(F, "25  " & Format_DP(10, 3, Atu.SokuHyou))
        PrintLine(F, "26  " & Format_DP(10, 3, Atu.SokuIkei))
        PrintLine(F, "27  " & Format_DP(10, 3, Atu.KakuCok))
        ' Fields are matched by number, not by position, so KakuHei goes out as field 80 even
        ' though it is written between fields 27 and 28.
        PrintLine(F, "80  " & Format_DP(10, 3, Atu.KakuHei))
        PrintLine(F, "28  " & Format_DP(10, 3, Atu.KakuY))
        PrintLine(F, "29  " & Format_DP(10, 3, Atu.Hanti))
        PrintLine(F, "30  " & Format_DP(10, 3, Atu.Tei))
        PrintLine(F, "31  " & Format_DP(10, 3, Atu.Mat))

        PrintLine(F, "32  " & Format_DP(10, 3, UFu.Haba))
        PrintLine(F, "33  " & Format_DP(10, 3, UFu.Sen))
        PrintLine(F, "34  " & Format_DP(10, 3, UFu.Tuke))
        PrintLine(F, "35  " & Format_DP(10, 3, UFu.Hanti))
        PrintLine(F, "36  " & Format_DP(10, 3, RFu.Haba))
        PrintLine(F, "37  " & Format_DP(10, 3, RFu.Sen))
        PrintLine(F, "38  " & Format_DP(10, 3, RFu.Tuke))
        PrintLine(F, "39  " & Format_DP(10, 3, RFu.Hanti))
        PrintLine(F, "40  " & Format(RNumA, "0"))
        PrintLine(F, "41  " & Format(RNum1, "0"))
        If Ikei.Iti = 0 Then
            PrintLine(F, "42  " & "0:右図で上側(1室は下から)")
        Else
            PrintLine(F, "42  " & "1:右図で下側(1室は上から)")
        End If
        ' Room sizes start at field 43, per-room values at 51, and Y values at 59. With eight or
        ' fewer entries per list the numbers stay distinct; for example RNumA = 3 gives 43, 44 and
        ' 45. A count of 0 skips its loop.
        For i = 0 To RNumA - 1
            PrintLine(F, Format(43 + i, "0") & "  " & Format_DP(10, 3, RSzA(i)))
        Next i
        For i = 0 To RNum1 - 1
            PrintLine(F, Format(51 + i, "0") & "  " & Format_DP(10, 3, RSz1(i)))
        Next i
        For i = 0 To RNum1 - 1
            PrintLine(F, Format(59 + i, "0") & "  " & Format_DP(10, 3, RSz1Y(i)))
        Next i

        ' Only KType 3 and 4, the two 異形函 labels above, add the Chk2 form.
        If KType >= 3 Then
            PrintLine(F, "$0  Chk2.pfm")
            PrintLine(F, "00  " & Format_DP(10, 3, Ikei.θ))
            PrintLine(F, "01  " & Format_DP(10, 3, Ikei.L1))
            PrintLine(F, "02  " & Format_DP(10, 3, Ikei.L2))
        End If

        ' Only the two スリット types, KType 1 and 4, add the slit form.
        If KType = 1 Or KType = 4 Then
            PrintLine(F, "$0  Chk3.pfm")
            PrintLine(F, "03  " & Format_DP(10, 3, SlitCom.H))
            PrintLine(F, "04  " & Format_DP(10, 3, SlitCom.Katan))
            PrintLine(F, "05  " & Format(SlitCom.N, "0"))
            PrintLine(F, "06  " & Format_DP(10, 3, SlitCom.Kankaku(0)))
            PrintLine(F, "07  " & Format_DP(10, 3, SlitCom.B(0)))
            PrintLine(F, "08  " & Format_DP(10, 3, SlitCom.Kankaku(1)))
            PrintLine(F, "09  " & Format_DP(10, 3, Sisuiban.W))
            PrintLine(F, "10  " & Format_DP(10, 3, Sisuiban.G.X))
            PrintLine(F, "11  " & Format_DP(10, 3, Sisuiban.G.Y))
            PrintLine(F, "12  " & Format_DP(10, 3, Sisuiban.G.Z))
            Dim tb As String
            For i = 0 To RNum1 - 1
                ' Each room i reserves 15 field numbers. 13+15i holds the slit count, then each
                ' slit t uses the pair 14+15i+2t and 15+15i+2t, so up to seven slits fit per room.
                ' For example i = 1, t = 2 gives fields 32 and 33.
                n = 13 + 15 * i
                tb = "  "
                ' From room 6 onward the numbers reach three digits (13+15*6 = 103), so the gap
                ' drops to one space to keep the value at the same column as in "13  ".
                If n >= 100 Then
                    tb = " "
                End If
                PrintLine(F, Format(n, "0") & tb & Format(SlitPar(i).N, "0"))
                For t = 0 To SlitPar(i).N - 1
                    n = 14 + 15 * i + 2 * t
                    tb = "  "
                    If n >= 100 Then
                        tb = " "
                    End If
                    ' Slit values are formatted with Format "0.000" rather than Format_DP.
                    PrintLine(F, Format(n, "0") & tb & Format(SlitPar(i).Kankaku(t), "0.000"))
                    n = 15 + 15 * i + 2 * t
                    tb = "  "
                    If n >= 100 Then
                        tb = " "
                    End If
                    PrintLine(F, Format(n, "0") & tb & Format(SlitPar(i).B(t), "0.000"))
                Next t
            Next i
        End If

        If KType = 2 Then
            PrintLine(F, "$0  Chk4.pfm")
            ' These fields are three digits long, so they are followed by a single space instead
            ' of two.
            PrintLine(F, "133 " & Format_DP(10, 3, Keisya.Atu))
            PrintLine(F, "134 " & Format_DP(10, 3, Keisya.θ))
            PrintLine(F, "135 " & Format_DP(10, 3, Keisya.VMae))
            PrintLine(F, "136 " & Format_DP(10, 3, Keisya.VK1))
        End If

        'バラスト表
        Dim Tate(7), Yoko(7) As String
        Dim jName As String, jData As String, tk As String
        Tate(0) = "A" : Tate(1) = "B" : Tate(2) = "C" : Tate(3) = "D"
        Tate(4) = "E" : Tate(5) = "F" : Tate(6) = "G" : Tate(7) = "H"
        Yoko(0) = "1" : Yoko(1) = "2" : Yoko(2) = "3" : Yoko(3) = "4"
        Yoko(4) = "5" : Yoko(5) = "6" : Yoko(6) = "7" : Yoko(7) = "8"

        ' The $R value is 2 + RNumA - 1, i.e. RNumA + 1; for example RNumA = 4 writes "$R  5".
        If ChkFBAll() > 0 Then
            PrintLine(F, "$R  " & CStr(2 + RNumA - 1))
            PrintLine(F, "$0  2行.pfm")
            PrintLine(F, "01   " & "初期バラスト(m)")
            For t = 0 To RNum1 - 1
                PrintLine(F, "$0  1行.pfm")
                jData = "  "
                ' Letter i reads row RNumA - i - 1, so the letters run in reverse row order. With
                ' RNumA = 3 and t = 0, A1 takes BalAtu(2,0), B1 takes BalAtu(1,0) and C1 takes
                ' BalAtu(0,0).
                For i = 0 To RNumA - 1
                    jName = Tate(i) & Yoko(t)
                    Dim aa As Double
                    aa = FB.BalAtu(RNumA - i - 1, t)
                    tk = "=" & Format_DP(6, 3, FB.BalAtu(RNumA - i - 1, t))
                    ' Values below 0.0001, negatives included, replace the whole "=value" with
                    ' seven spaces, so only the cell name shows. A comma separates cells but is
                    ' not added after the last.
                    If aa < 0.0001 Then tk = "       "
                    jData = jData & jName & tk
                    If i < RNumA - 1 Then jData = jData & ","
                Next i
                PrintLine(F, "00  " & jData)
            Next t
        End If

        If ChkSBAll() > 0 Then
            PrintLine(F, "$R  " & CStr(2 + RNumA - 1))
            PrintLine(F, "$0  2行.pfm")
            PrintLine(F, "01   " & "調整バラスト(m)")
            ' When ChkAAD returns nonzero, each row holds only two cells instead of the full grid:
            ' A from SB.BalAtu(0, t), read without the reversed row order, and A' from
            ' SB.Bal2atu(t).
            If ChkAAD() = 0 Then
                For t = 0 To RNum1 - 1
                    PrintLine(F, "$0  1行.pfm")
                    jData = "  "
                    For i = 0 To RNumA - 1
                        jName = Tate(i) & Yoko(t)
                        Dim aa As Double
                        aa = SB.BalAtu(RNumA - i - 1, t)
                        tk = "=" & Format_DP(6, 3, SB.BalAtu(RNumA - i - 1, t))
                        If aa < 0.0001 Then tk = "       "
                        jData = jData & jName & tk
                        If i < RNumA - 1 Then jData = jData & ","
                    Next i
                    PrintLine(F, "00  " & jData)
                Next t
            Else
                For t = 0 To RNum1 - 1
                    PrintLine(F, "$0  1行.pfm")
                    jData = "  "
                    jName = "A" & Yoko(t)
                    Dim aa As Double
                    aa = SB.BalAtu(0, t)
                    tk = "=" & Format_DP(6, 3, SB.BalAtu(0, t))
                    If aa < 0.0001 Then tk = "       "
                    jData = jData & jName & tk
                    jData = jData & ","
                    jName = "A" & Yoko(t) & "'"
                    aa = SB.Bal2atu(t)
                    tk = "=" & Format_DP(6, 3, SB.Bal2atu(t))
                    If aa < 0.0001 Then tk = "       "
                    jData = jData & jName & tk
                    PrintLine(F, "00  " & jData)
                Next t
            End If
        End If

        FileClose(F)

        Return (0)
    End Function

    ''' <summary>
    ''' Writes PCSV.CSV and 20座標一覧.pdt under BRINERIA_PATH, replacing earlier files, and always returns
    ''' 0.
    ''' </summary>
    Public Function Put_ZahyouHyou()

        '-----------------------------------------------------------------------------------
        '	座標表出力
        '-----------------------------------------------------------------------------------
        Dim i As Integer
        Dim F As Integer
        Dim Pitch As Integer
        Dim ln1 As Integer, ln2 As Integer '行数
        Dim pitch_sw As Integer

        F = FreeFile()
        FileOpen(F, BRINERIA_PATH & "\PCSV.CSV", OpenMode.Output)
        ' The CSV holds one line per point: a 1-based index, then X and Y converted by plain
        ' string concatenation rather than Format_DP.
        For i = 0 To KPN - 1
            PrintLine(F, CStr(i + 1) & "," & KP(i).X & "," & KP(i).Y)
        Next i
        FileClose(F)

        F = FreeFile()
        FileOpen(F, BRINERIA_PATH & "\20座標一覧.pdt", OpenMode.Output)

        Pitch = 0
        PrintLine(F, "座標一覧")
        PrintLine(F, DateTimeforPrn2(Path.GetFileNameWithoutExtension(BRINERIA_FILE)))
        PrintLine(F, "$N0 浮遊時の安定検討")
        PrintLine(F, "$1  2行.pfm")
        PrintLine(F, "00  浮遊時の安定検討")

        PrintLine(F, "$N0 座標")
        PrintLine(F, "$0  1行.pfm")
        PrintLine(F, "00   座標")

        ' A page has 60 rows of three columns, and row i shows points i, i+60 and i+120. pitch_sw
        ' counts how many of these exist. With KPN = 130, rows 0 to 9 get 3, rows 10 to 59 get 2;
        ' with KPN = 40, rows 0 to 39 get 1 and row 40 exits the loop.
        For i = Pitch To Pitch + 60 - 1 'Pitch行ごと
            ln1 = i + 60
            ln2 = i + 120
            pitch_sw = 0
            If ln2 <= KPN - 1 Then '3列とも出力する場合
                pitch_sw = 3

            ElseIf ln1 <= KPN - 1 Then '2列を出力する場合
                pitch_sw = 2
            ElseIf i <= KPN - 1 Then '1列だけの場合
                pitch_sw = 1
            Else
                Exit For
            End If


            ' The header form is chosen once per page, from the column count of the page's first
            ' row.
            If i = Pitch Then
                PrintLine(F, "$0  " & "Za表H" & CStr(pitch_sw) & ".pfm")
            End If

            ' The body form name follows that row's column count, for example "Za表B2.pfm" when
            ' only two columns exist.
            PrintLine(F, "$0  " & "Za表B" & CStr(pitch_sw) & ".pfm")

            If pitch_sw >= 1 Then
                PrintLine(F, "00  " & CStr(i + 1))
                PrintLine(F, "01  " & Format_DP(7, 3, KP(i).X))
                PrintLine(F, "02  " & Format_DP(7, 3, KP(i).Y))
            End If
            If pitch_sw >= 2 Then
                PrintLine(F, "03  " & CStr(ln1 + 1))
                PrintLine(F, "04  " & Format_DP(7, 3, KP(ln1).X))
                PrintLine(F, "05  " & Format_DP(7, 3, KP(ln1).Y))
            End If
            If pitch_sw >= 3 Then
                PrintLine(F, "06  " & CStr(ln2 + 1))
                PrintLine(F, "07  " & Format_DP(7, 3, KP(ln2).X))
                PrintLine(F, "08  " & Format_DP(7, 3, KP(ln2).Y))
            End If
        Next i

        ' A second page covering indices 180 to 359 is written only when more than 180 points
        ' exist, preceded by the "$1  0行.pfm" marker. Its rows follow the same three-column rule.
        If 180 < KPN Then
            Pitch = 180
            PrintLine(F, "$1  0行.pfm")
            For i = Pitch To Pitch + 60 - 1 'Pitch行ごと
                ln1 = i + 60
                ln2 = i + 120
                pitch_sw = 0
                If ln2 <= KPN - 1 Then '3列とも出力する場合
                    pitch_sw = 3

                ElseIf ln1 <= KPN - 1 Then '2列を出力する場合
                    pitch_sw = 2
                ElseIf i <= KPN - 1 Then '1列だけの場合
                    pitch_sw = 1
                Else
                    Exit For
                End If


                If i = Pitch Then
                    PrintLine(F, "$0  " & "Za表H" & CStr(pitch_sw) & ".pfm")
                End If

                PrintLine(F, "$0  " & "Za表B" & CStr(pitch_sw) & ".pfm")

                If pitch_sw >= 1 Then
                    PrintLine(F, "00  " & CStr(i + 1))
                    PrintLine(F, "01  " & Format_DP(7, 3, KP(i).X))
                    PrintLine(F, "02  " & Format_DP(7, 3, KP(i).Y))
                End If
                If pitch_sw >= 2 Then
                    PrintLine(F, "03  " & CStr(ln1 + 1))
                    PrintLine(F, "04  " & Format_DP(7, 3, KP(ln1).X))
                    PrintLine(F, "05  " & Format_DP(7, 3, KP(ln1).Y))
                End If
                If pitch_sw >= 3 Then
                    PrintLine(F, "06  " & CStr(ln2 + 1))
                    PrintLine(F, "07  " & Format_DP(7, 3, KP(ln2).X))
                    PrintLine(F, "08  " & Format_DP(7, 3, KP(ln2).Y))
                End If
            Next i

        End If

        ' The trailing $H line is written even when KPN is 0. In that case the first loop exits at
        ' once and only the headings come before it.
        PrintLine(F, "$H")

        FileClose(F)

        Return (0)

    End Function

End Module
