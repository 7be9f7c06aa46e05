' Totals the ballast volume and the volume-weighted centroid moments of the box girder for one
' ballast case. It can also write a per-face CSV breakdown and a block of records to a file the
' caller has already opened. Put_VGHyou_Bal_Sum builds the CSV from the shared Men face list, then
' sums the shared arrays KK_B, KVH_B, KHH_B and KSH_B and returns that total.
' Put_VGHyou_Bal_Sum_Old sums the two-index arrays KK, KVH, KHH and KSH instead, and it stores the
' total in a module global rather than returning it. Both depend on those arrays being filled
' before the call.
Option Strict Off
Option Explicit On
Imports System.IO.Directory
Imports System.IO.File
Imports VB = Microsoft.VisualBasic
Imports Microsoft.VisualBasic.FileIO
Imports AecLib2
Imports Microsoft.Office.Interop

Partial Module PFM


    ''' <summary>
    ''' BalSw picks the ballast case, both in the third index of the per-face arrays and in the CSV
    ''' name. FNumPdt is an open file number; zero or less suppresses both the CSV and the record
    ''' output, but the total is still computed and returned.
    ''' </summary>
    Function Put_VGHyou_Bal_Sum(ByVal BalSw As Integer, ByVal FNumPdt As Integer) As VGPara


        '***********************************************************************
        '     名称  :   Put_VGHyou_Bal_Sum（面読んで部材の体積と重心を呼び出す）
        '     機能  :   部材表を作成してＩ部材の単位体積重量,体積,重心データを書く
        '***********************************************************************
        Dim VGAll As New VGPara
        VGAll.ini()
        ' Sw is set to 1, the same flag value the summing loops below require of every entry they
        ' add.
        VGAll.Sw = 1

        ' Letter and digit tables for face labels; each holds eight entries, so the computed
        ' indices must stay within 0 to 7.
        Dim DBC() As String = {"A", "B", "C", "D", "E", "F", "G", "H"}
        Dim DBN() As String = {"1", "2", "3", "4", "5", "6", "7", "8"}
        Dim B_N As String		        '番号名
        Dim Hyou As String		        '符号名

        'ファイルオープン＆ヘッダー
        If FNumPdt > 0 Then
            Dim fnum_In As Integer = FreeFile()
            Dim File_Name As String
            ' Each ballast case gets its own file, e.g. BalSw 1 gives GSum1CSV.CSV under
            ' BRINERIA_PATH, and OpenMode.Output overwrites any existing file.
            File_Name = BRINERIA_PATH & "\GSum" & BalSw & "CSV.CSV"
            FileOpen(fnum_In, File_Name, OpenMode.Output)
            PrintLine(fnum_In, "名称,,,体積,G.X,G.Y,G.Z,V･G.X,V･G.Y,V･G.Z")

            Dim OutSdS(1) As String, Ch As Integer

            OutSdS(0) = "底版下～バラスト表面"
            OutSdS(1) = "底版下～バラスト下面"

            Ch = 0
            PrintLine(fnum_In, OutSdS(Ch))

            Dim I As Integer
            For I = 0 To MenN - 1
                ' Only faces of Type 1 or 4 produce rows, and Type 4 faces are left out when BalSw
                ' is 0.
                If (Men(I).Type = 1 Or Men(I).Type = 4) _
                AndAlso Not (BalSw = 0 And Men(I).Type = 4) Then

                    ' The letter is counted back from RNumA by VNo and the digit comes from HNo,
                    ' e.g. RNumA 3, VNo 0, HNo 1 gives DBC(2) & DBN(1) = C2.
                    Hyou = DBC(RNumA - Men(I).VNo - 1) &
                           DBN(Men(I).HNo)

                    ' Type 4 faces always use the letter A; with ZoAA 1 and HNo 1 the label
                    ' becomes A2 followed by an apostrophe.
                    If Men(I).Type = 4 Then
                        If Men(I).ZoAA = 1 Then         'TRUE:PC箱桁・下辺（")付き)
                            Hyou = "A" & DBN(Men(I).HNo) & "'"
                        Else
                            Hyou = "A" & DBN(Men(I).HNo)    'FALSE:RC箱桁下辺（'無し）
                        End If
                    End If

                    ' Ch 0 and 1 select the first index of the face's per-case arrays, and the Ch
                    ' 1 rows are labelled with a ※ prefix.
                    For Ch = 0 To 1
                        ' If the compartment volume for a side is below 0.0001 in magnitude, e.g.
                        ' 0.00005, none of that side's four rows are written, including its haunch
                        ' rows.
                        If Not (Math.Abs(Men(I).VA_B(Ch, BalSw)) < 0.0001) Then

                            Dim V As Double = Men(I).VA_B(Ch, BalSw)
                            Dim G As PointF_ = Men(I).GA_B(Ch, BalSw)
                            Dim VG As PointF_ = Men(I).VGA_B(Ch, BalSw)
                            '面積
                            If Ch = 0 Then
                                ' Signs are forced instead of taken from the data: on Ch 0 the
                                ' compartment volume and moments are positive, on Ch 1 negative. A
                                ' Ch 1 volume of 12.5 or -12.5 therefore prints as -12.5, while G
                                ' is printed as stored.
                                B_N = "隔室"
                                V = Math.Abs(V)
                                VG.X = Math.Abs(VG.X)
                                VG.Y = Math.Abs(VG.Y)
                                VG.Z = Math.Abs(VG.Z)
                            Else
                                B_N = "※隔室"
                                V = -Math.Abs(V)
                                VG.X = -Math.Abs(VG.X)
                                VG.Y = -Math.Abs(VG.Y)
                                VG.Z = -Math.Abs(VG.Z)
                            End If
                            ' Columns are label, face label, KNo, volume, centroid X/Y/Z and
                            ' moment X/Y/Z, joined with default number-to-string conversion.
                            PrintLine(fnum_In, B_N & "," & Hyou & "," & Men(I).KNo & "," & V & "," & G.X & "," & G.Y & "," & G.Z & "," & VG.X & "," & VG.Y & "," & VG.Z)

                            '--------------------------------------------------
                            V = Men(I).VVH_B(Ch, BalSw)
                            ' The vertical, horizontal and joint haunch rows reuse V, G and VG and
                            ' take the opposite sign to the compartment row of the same side.
                            G = Men(I).GVH_B(Ch, BalSw)
                            VG = Men(I).VGVH_B(Ch, BalSw)
                            '面積
                            If Ch = 0 Then
                                B_N = "鉛直ハンチ"
                                V = -Math.Abs(V)
                                VG.X = -Math.Abs(VG.X)
                                VG.Y = -Math.Abs(VG.Y)
                                VG.Z = -Math.Abs(VG.Z)
                            Else
                                B_N = "※鉛直ハンチ"
                                V = Math.Abs(V)
                                VG.X = Math.Abs(VG.X)
                                VG.Y = Math.Abs(VG.Y)
                                VG.Z = Math.Abs(VG.Z)
                            End If
                            PrintLine(fnum_In, B_N & "," & Hyou & "," & Men(I).KNo & "," & V & "," & G.X & "," & G.Y & "," & G.Z & "," & VG.X & "," & VG.Y & "," & VG.Z)

                            '--------------------------------------------------
                            V = Men(I).VHH_B(Ch, BalSw)
                            G = Men(I).GHH_B(Ch, BalSw)
                            VG = Men(I).VGHH_B(Ch, BalSw)
                            '面積
                            If Ch = 0 Then
                                B_N = "水平ハンチ"
                                V = -Math.Abs(V)
                                VG.X = -Math.Abs(VG.X)
                                VG.Y = -Math.Abs(VG.Y)
                                VG.Z = -Math.Abs(VG.Z)
                            Else
                                B_N = "※水平ハンチ"
                                V = Math.Abs(V)
                                VG.X = Math.Abs(VG.X)
                                VG.Y = Math.Abs(VG.Y)
                                VG.Z = Math.Abs(VG.Z)
                            End If
                            PrintLine(fnum_In, B_N & "," & Hyou & "," & Men(I).KNo & "," & V & "," & G.X & "," & G.Y & "," & G.Z & "," & VG.X & "," & VG.Y & "," & VG.Z)

                            '--------------------------------------------------
                            V = Men(I).VSH_B(Ch, BalSw)
                            G = Men(I).GSH_B(Ch, BalSw)
                            VG = Men(I).VGSH_B(Ch, BalSw)
                            '面積
                            If Ch = 0 Then
                                B_N = "接合ハンチ"
                                V = -Math.Abs(V)
                                VG.X = -Math.Abs(VG.X)
                                VG.Y = -Math.Abs(VG.Y)
                                VG.Z = -Math.Abs(VG.Z)
                            Else
                                B_N = "※接合ハンチ"
                                V = Math.Abs(V)
                                VG.X = Math.Abs(VG.X)
                                VG.Y = Math.Abs(VG.Y)
                                VG.Z = Math.Abs(VG.Z)
                            End If
                            PrintLine(fnum_In, B_N & "," & Hyou & "," & Men(I).KNo & "," & V & "," & G.X & "," & G.Y & "," & G.Z & "," & VG.X & "," & VG.Y & "," & VG.Z)
                        End If
                    Next
                End If
            Next
            ' The totals below are read from the K arrays, not from the signed values written to
            ' the CSV.
            FileClose(fnum_In)
        End If

        ' Covers 64 face slots and both sides (0 front, 1 back) for the chosen case, adding only
        ' entries whose Sw is 1; the four arrays are accumulated the same way, one after another.
        For ii As Integer = 0 To 63 '面基本データ ｶｳﾝﾀｰ
            For jj As Integer = 0 To 1  '表裏 0:表 1:裏
                If KK_B(ii, jj, BalSw).Sw = 1 Then
                    VGAll = VGAdd(VGAll, KK_B(ii, jj, BalSw))
                End If
            Next
        Next ii

        For ii As Integer = 0 To 63 '面基本データ ｶｳﾝﾀｰ
            For jj As Integer = 0 To 1  '表裏 0:表 1:裏
                If KVH_B(ii, jj, BalSw).Sw = 1 Then
                    VGAll = VGAdd(VGAll, KVH_B(ii, jj, BalSw))
                End If
            Next
        Next ii

        For ii As Integer = 0 To 63 '面基本データ ｶｳﾝﾀｰ
            For jj As Integer = 0 To 1  '表裏 0:表 1:裏
                If KHH_B(ii, jj, BalSw).Sw = 1 Then
                    VGAll = VGAdd(VGAll, KHH_B(ii, jj, BalSw))
                End If
            Next
        Next ii
        For ii As Integer = 0 To 63 '面基本データ ｶｳﾝﾀｰ
            For jj As Integer = 0 To 1  '表裏 0:表 1:裏
                If KSH_B(ii, jj, BalSw).Sw = 1 Then
                    VGAll = VGAdd(VGAll, KSH_B(ii, jj, BalSw))
                End If
            Next
        Next ii

        '    ’ﾌﾟﾛﾄﾞｯﾄﾌｧｲﾙ出力
        If FNumPdt > 0 Then
            ' Records go out in a fixed order: moment X, then the total row with volume and moment
            ' Y, then moment Z, each formatted by Format_DP with widths 12 or 10 and 3 decimals.
            PrintLine(FNumPdt, "$R  3")
            PrintLine(FNumPdt, "$0  G表Body2.pfm")
            PrintLine(FNumPdt, "03  " & Format_DP(12, 3, VGAll.VG.X))
            PrintLine(FNumPdt, "$0  G表Body2.pfm")
            PrintLine(FNumPdt, "00  合計")
            PrintLine(FNumPdt, "01  " & Format_DP(10, 3, VGAll.V))
            PrintLine(FNumPdt, "03  " & Format_DP(12, 3, VGAll.VG.Y))
            PrintLine(FNumPdt, "$0  G表Body2.pfm /F")
            PrintLine(FNumPdt, "03  " & Format_DP(12, 3, VGAll.VG.Z))
            PrintLine(FNumPdt, "$H")
        End If

        ' The total is returned whether or not any file output was written.
        Return VGAll

    End Function
    ''' <summary>
    ''' Sums the same four kinds of entry from two-index arrays whose second index is 1 + BalSw, so
    ''' BalSw 0 reads column 1.
    ''' </summary>
    Function Put_VGHyou_Bal_Sum_Old(ByVal BalSw As Integer, ByVal FNumPdt As Integer)


        '***********************************************************************
        '     名称  :   Put_VGHyou_Bal_Sum（面読んで部材の体積と重心を呼び出す）
        '     機能  :   部材表を作成してＩ部材の単位体積重量,体積,重心データを書く
        '***********************************************************************
        Dim VGAll As New VGPara
        VGAll.ini()
        VGAll.Sw = 1

        For ii As Integer = 0 To 63 '面基本データ ｶｳﾝﾀｰ
            If KK(ii, 1 + BalSw).Sw = 1 Then
                VGAll = VGAdd(VGAll, KK(ii, 1 + BalSw))
            End If
        Next ii

        For ii As Integer = 0 To 63 '面基本データ ｶｳﾝﾀｰ
            If KVH(ii, 1 + BalSw).Sw = 1 Then
                VGAll = VGAdd(VGAll, KVH(ii, 1 + BalSw))
            End If
        Next ii

        For ii As Integer = 0 To 63 '面基本データ ｶｳﾝﾀｰ
            If KHH(ii, 1 + BalSw).Sw = 1 Then
                VGAll = VGAdd(VGAll, KHH(ii, 1 + BalSw))
            End If
        Next ii
        For ii As Integer = 0 To 63 '面基本データ ｶｳﾝﾀｰ
            If KSH(ii, 1 + BalSw).Sw = 1 Then
                VGAll = VGAdd(VGAll, KSH(ii, 1 + BalSw))
            End If
        Next ii

        ' The total goes to a module global chosen by BalSw, e.g. 2 stores into SB1; a value
        ' outside 0 to 3 stores it nowhere.
        If BalSw = 0 Then
            FBC = VGAll
        ElseIf BalSw = 1 Then
            FB1 = VGAll
        ElseIf BalSw = 2 Then
            SB1 = VGAll
        ElseIf BalSw = 3 Then
            SBC = VGAll
        End If


        '    ’ﾌﾟﾛﾄﾞｯﾄﾌｧｲﾙ出力
        If FNumPdt > 0 Then
            ' Writes the same record block, in the same order, as Put_VGHyou_Bal_Sum.
            PrintLine(FNumPdt, "$R  3")
            PrintLine(FNumPdt, "$0  G表Body2.pfm")
            PrintLine(FNumPdt, "03  " & Format_DP(12, 3, VGAll.VG.X))
            PrintLine(FNumPdt, "$0  G表Body2.pfm")
            PrintLine(FNumPdt, "00  合計")
            PrintLine(FNumPdt, "01  " & Format_DP(10, 3, VGAll.V))
            PrintLine(FNumPdt, "03  " & Format_DP(12, 3, VGAll.VG.Y))
            PrintLine(FNumPdt, "$0  G表Body2.pfm /F")
            PrintLine(FNumPdt, "03  " & Format_DP(12, 3, VGAll.VG.Z))
            PrintLine(FNumPdt, "$H")
        End If

        ' No return type is declared and the value is always 0, so callers get the total only
        ' through the globals set above.
        Return 0

    End Function

End Module
