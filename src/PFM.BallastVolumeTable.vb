Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
''' <summary>
''' Holds one routine. It turns the balance quantities kept per entry in Men into a printed table,
''' and it fills the KK_B, KVH_B, KHH_B and KSH_B slots for the case chosen by BalSw.
''' </summary>
Module PFM
    ''' <summary>
    ''' Prints one balance case (BalSw) of the compartment and haunch table, sorted by axis and
    ''' number. For each entry it handles the left span (j = 0) and then the right span (j = 1).
    ''' Each span has four parts: compartment, vertical haunch, horizontal haunch and joint haunch.
    ''' The signed V, G and VG of each part are stored for the balance calculation that follows.
    ''' </summary>
    Function Put_VGHyou_Bal_New(ByVal Title_ As String, _
                                ByVal BalSw As Integer, _
                                ByVal FNumPdt As Integer)
        ' Zi holds the label of a vertical haunch. It is rebuilt from jiku, suji and the Type 4
        ' rule each time a part is printed, so no label carries over from the entry before.
        Dim Zi As String
        ' Zj is shared by the horizontal and joint haunch labels. Each of those parts rebuilds it
        ' before printing, so the value left by the horizontal part is overwritten before the
        ' joint part uses it.
        Dim Zj As String
        ' MMarume is printed as the last factor of the vertical and joint haunch rows with Zo = 0.
        ' It is concatenated as a plain integer, so it carries no Format_DP padding.
        Dim MMarume As Integer
        ' S is the first factor printed in the Zo ≠ 0 rows. It is read from SA_B, SVH_B or SHH_B,
        ' and it stays 0 in the joint parts because they never read it.
        Dim S As Double
        Dim V As Double
        ' G and VG are PointF_ values with X, Y and Z fields. Each axis gets its own report row,
        ' and ini() resets them at the start of every part.
        Dim G As PointF_
        Dim VG As PointF_
        ' i becomes the Sw flag of the slot being written: 1 when |V| is above 0.0001 and 0
        ' otherwise. It is reset before each store.
        Dim i As Integer
        ' j picks the side: 0 for the left span and 1 for the right. It is the second index of
        ' every K*_B slot and of every per-side array read from Men.
        Dim j As Integer
        ' XM and XZ hold 65 slots (0 to 64), so MenN must not be more than 65.
        Dim XM(64) As Integer
        Dim XZ(64) As Integer
        ' n serves three loops: it builds the keys, drives the outer sort pass, and then walks the
        ' sorted positions. In that last loop it is a position in XM, not a Men index.
        Dim n As Integer
        ' jiku maps an axis index to a letter, and suji maps HNo to a digit character. Both are
        ' read-only tables after the assignments below.
        Dim jiku(7) As String
        Dim suji(7) As String
        Dim k As Integer
        ' The Marume variables hold only the factors printed in the formula columns. None of them
        ' feeds V, G, VG or the K*_B slots.
        Dim MarumeSA As Double
        Dim ZoAA As String
        Dim MarumeXA As Double
        Dim MarumeSB As Double
        Dim MarumeSAHH As Double
        Dim MarumeXAHH As Double
        ' SHi is the height of the current part. It decides whether the part is printed and stored
        ' at all, and it is printed as one of the factors.
        Dim SHi As Double

        ' jiku and suji have eight entries each. Every index taken from RNumA - VNo - 1 or from
        ' HNo must lie within 0 to 7.
        jiku(0) = "A"
        jiku(1) = "B"
        jiku(2) = "C"
        jiku(3) = "D"
        jiku(4) = "E"
        jiku(5) = "F"
        jiku(6) = "G"
        jiku(7) = "H"


        suji(0) = "1"
        suji(1) = "2"
        suji(2) = "3"
        suji(3) = "4"
        suji(4) = "5"
        suji(5) = "6"
        suji(6) = "7"
        suji(7) = "8"

        ' Every Atu member inside this block is written in full as Atu.Hanti, and no statement
        ' starts with a dot. So the block does not change how Men, MenN or RNumA are resolved.
        With Atu


            'ソート
            For n = 0 To MenN - 1
                ' Only Type 1 and Type 4 entries get an index and a key. Slots for any other type
                ' keep the 0 that Dim gave XM and XZ, so they take part in the sort with key 0.
                If Men(n).Type = 1 Or Men(n).Type = 4 Then
                    ' XM starts as the identity map, so that after the sort XM(n) tells which Men
                    ' entry is printed at position n. Slots of other types stay 0 and point at
                    ' Men(0).
                    XM(n) = n
                    ' The sort key puts the axis index, the same RNumA - VNo - 1 used to pick the
                    ' letter from jiku, in the tens and HNo in the units. For example, RNumA = 4,
                    ' VNo = 1 and HNo = 3 give (4 - 1 - 1) * 10 + 3 = 23. Because HNo must stay
                    ' within 0 to 7 to index suji, it never reaches the tens digit, so rows sort
                    ' by axis first and then by number.
                    XZ(n) = (RNumA - Men(n).VNo - 1) * 10 + Men(n).HNo
                End If
            Next

            ' This exchange sort swaps XM and XZ together, so each index in XM keeps its key. It
            ' swaps only when a key is strictly greater. Sorting runs over all MenN slots, and
            ' when MenN is 0 or 1 no pass is made.
            For n = 0 To MenN - 1 - 1
                For k = n + 1 To MenN - 1
                    If XZ(n) > XZ(k) Then
                        ' Both Swap calls exchange the same pair of positions. If only one array
                        ' were exchanged, an index would part from its key and entries would print
                        ' in the wrong order.
                        BRINERIACal.Swap(XM(n), XM(k))
                        BRINERIACal.Swap(XZ(n), XZ(k))
                    End If
                Next
            Next


            ' A file number of 0 or less turns off every PrintLine in this function. The KK_B,
            ' KVH_B, KHH_B and KSH_B slots are still filled, so the balance data is built with or
            ' without a report.
            If FNumPdt > 0 Then
                ' The header is written once per call, before any entry. It consists of a $R 8
                ' row, the 2行 layout with the title in field 00, and then two rows that name the
                ' G表H2 layout.
                PrintLine(FNumPdt, "$R  8")
                PrintLine(FNumPdt, "$0  2行.pfm")
                PrintLine(FNumPdt, "00  " & Title_)
                PrintLine(FNumPdt, "$H  G表H2.pfm")
                PrintLine(FNumPdt, "$0  G表H2.pfm")
            End If


            ' This loop walks positions in sorted order. Every Men access goes through XM(n), so
            ' an entry is printed in key order while its data stays at its own index in Men.
            For n = 0 To MenN - 1

                ' The sorted order can include slots whose type is neither 1 nor 4, so the type is
                ' tested again before anything is printed or stored.
                If Men(XM(n)).Type = 1 Or Men(XM(n)).Type = 4 Then


                    ' The empty branches skip an entry: BalSw 0 skips Type 4, and BalSw 1 skips
                    ' Type 1 when ChkAAD() returns 1. VB's And does not short-circuit, so ChkAAD()
                    ' is called whenever this ElseIf is tested, whatever BalSw is.
                    If BalSw = 0 And Men(XM(n)).Type = 4 Then

                    ElseIf BalSw = 1 And BRINERIACal.ChkAAD() = 1 And Men(XM(n)).Type = 1 Then


                    Else


                        '梁材料 左 スパン
                        j = 0
                        ' Each of the eight parts (four per side) starts by resetting G, S, V, VG
                        ' and SHi. A branch that leaves one of them unset therefore stores 0
                        ' rather than a value left by the part before.
                        G.ini()
                        S = 0
                        V = 0
                        VG.ini()
                        SHi = 0
                        ' A_BalH(j, BalSw) is the compartment height for this side and case. It
                        ' gates the part and is printed as the last factor of the compartment row.
                        SHi = Men(XM(n)).A_BalH(j, BalSw)
                        ' A part whose height is 0.0001 or less is neither printed nor stored. Its
                        ' KK_B slot for this side and case keeps whatever it held before this
                        ' call.
                        If SHi > 0.0001 Then
                            If FNumPdt > 0 Then
                                ' A $R 3 row opens each printed part. It is written only when the
                                ' part passes the height test, so skipped parts leave no rows
                                ' behind.
                                PrintLine(FNumPdt, "$R  3")
                            End If
                            ' The label is the axis letter plus the number. For example, RNumA =
                            ' 4, VNo = 0 and HNo = 2 give jiku(3) & suji(2) = "D3". Both indexes
                            ' must fall within 0 to 7, or jiku and suji throw.
                            ZoAA = jiku(RNumA - Men(XM(n)).VNo - 1) & suji(Men(XM(n)).HNo)

                            ' A Type 4 entry is labelled with "A" whatever its VNo is, with an
                            ' apostrophe added when ZoAA is 1. The local string ZoAA is the label,
                            ' while Men(...).ZoAA is the value compared with 1.
                            If Men(XM(n)).Type = 4 Then
                                If Men(XM(n)).ZoAA <> 1 Then
                                    ZoAA = "A" & suji(Men(XM(n)).HNo)
                                Else
                                    ZoAA = "A" & suji(Men(XM(n)).HNo) & "'"
                                End If
                            End If

                            ' Zo chooses how the compartment formula is shown. With Zo = 0 it
                            ' prints three factors worked out from point data. Otherwise it prints
                            ' the stored S and the height.
                            If Men(XM(n)).Zo = 0 Then
                                ' MarumeXA is the X distance from XH_B point 0 to point 1, passed
                                ' through funMarume with 0.001 and 0. For example, X values 1.0
                                ' and 3.5 give 2.5 before funMarume.
                                MarumeXA = funMarume((Men(XM(n)).XH_B(1, BalSw).X) - (Men(XM(n)).XH_B(0, BalSw).X), 0.001, 0)
                                ' MarumeSA is the Y distance from YH_B point 0 to point 2 for the
                                ' same case, passed through funMarume in the same way.
                                MarumeSA = funMarume((Men(XM(n)).YH_B(2, BalSw).Y) - (Men(XM(n)).YH_B(0, BalSw).Y), 0.001, 0)

                                ' The left compartment keeps the sign it was stored with. The
                                ' haunch parts on this side are the ones negated.
                                V = Men(XM(n)).VA_B(j, BalSw)
                                G = Men(XM(n)).GA_B(j, BalSw)
                                VG = Men(XM(n)).VGA_B(j, BalSw)
                                ' Each part writes three "G表Body2.pfm" rows, for X, Y and Z. Field
                                ' 02 holds G and field 03 holds VG for that axis. The Y row also
                                ' carries the label, the factors and V in field 01, and the last
                                ' row carries "/F".
                                If FNumPdt > 0 Then
                                    PrintLine(FNumPdt, "$0  G表Body2.pfm")
                                    PrintLine(FNumPdt, "02  " & Format_DP(6, 3, G.X))
                                    PrintLine(FNumPdt, "03  " & Format_DP(12, 3, VG.X))

                                    PrintLine(FNumPdt, "$0  G表Body2.pfm")
                                    PrintLine(FNumPdt, "00  隔室" & ZoAA)
                                    ' Fields 10, 12 and 14 show MarumeXA × MarumeSA × SHi as a
                                    ' formula. V in field 01 is read from VA_B and is not computed
                                    ' from these factors.
                                    PrintLine(FNumPdt, "10  " & Format_DP(7, 3, MarumeXA))
                                    PrintLine(FNumPdt, "11  ×")
                                    PrintLine(FNumPdt, "12  " & Format_DP(6, 3, MarumeSA))
                                    PrintLine(FNumPdt, "13  ×")
                                    PrintLine(FNumPdt, "14  " & Format_DP(6, 3, SHi))

                                    ' Field 01 (V) is written only in the middle, Y row. So each
                                    ' part reports one volume and three centroid or moment pairs.
                                    PrintLine(FNumPdt, "01  " & Format_DP(10, 3, V))
                                    PrintLine(FNumPdt, "02  " & Format_DP(6, 3, G.Y))
                                    PrintLine(FNumPdt, "03  " & Format_DP(12, 3, VG.Y))
                                    PrintLine(FNumPdt, "$0  G表Body2.pfm /F")
                                    If Men(XM(n)).Type = 4 Then
                                        ' Only Type 4 entries get a TitleUR row.
                                        PrintLine(FNumPdt, "00  " & TitleUR(Men(XM(n)).ZoAA))
                                    End If
                                    PrintLine(FNumPdt, "02  " & Format_DP(6, 3, G.Z))
                                    PrintLine(FNumPdt, "03  " & Format_DP(12, 3, VG.Z))

                                End If
                            Else
                                ' With Zo ≠ 0 the compartment row prints the stored S × SHi as two
                                ' factors instead of three, and V, G and VG still come from the
                                ' same per-side arrays.
                                S = Men(XM(n)).SA_B(j, BalSw)
                                V = Men(XM(n)).VA_B(j, BalSw)
                                G = Men(XM(n)).GA_B(j, BalSw)
                                VG = Men(XM(n)).VGA_B(j, BalSw)
                                If FNumPdt > 0 Then
                                    PrintLine(FNumPdt, "$0  G表Body2.pfm")
                                    PrintLine(FNumPdt, "02  " & Format_DP(6, 3, G.X))
                                    PrintLine(FNumPdt, "03  " & Format_DP(12, 3, VG.X))
                                    PrintLine(FNumPdt, "$0  G表Body2.pfm")
                                    PrintLine(FNumPdt, "00  隔室" & ZoAA)
                                    PrintLine(FNumPdt, "10  " & Format_DP(7, 3, S))
                                    PrintLine(FNumPdt, "11  ×")
                                    PrintLine(FNumPdt, "12  " & Format_DP(6, 3, SHi))
                                    PrintLine(FNumPdt, "01  " & Format_DP(10, 3, V))
                                    PrintLine(FNumPdt, "02  " & Format_DP(6, 3, G.Y))
                                    PrintLine(FNumPdt, "03  " & Format_DP(12, 3, VG.Y))
                                    PrintLine(FNumPdt, "$0  G表Body2.pfm /F")
                                    If Men(XM(n)).Type = 4 Then
                                        ' TitleUR is given the numeric ZoAA of the entry, not the
                                        ' local label string of the same name.
                                        PrintLine(FNumPdt, "00  " & TitleUR(Men(XM(n)).ZoAA))
                                    End If
                                    PrintLine(FNumPdt, "02  " & Format_DP(6, 3, G.Z))
                                    PrintLine(FNumPdt, "03  " & Format_DP(12, 3, VG.Z))
                                End If
                            End If
                            ' i is reset before the test, so a small V stores Sw = 0 even when the
                            ' previous part set it to 1.
                            i = 0
                            ' Sw is 1 only when the volume is larger than 0.0001 in size. G, V and
                            ' VG are still stored when it is 0.
                            If Math.Abs(V) > 0.0001 Then
                                i = 1
                            End If
                            If Men(XM(n)).Type = 4 And Men(XM(n)).ZoAA = 1 Then
                                ' KNo is 1-based. A Type 4 entry with ZoAA = 1 goes eight slots
                                ' further on, so for KNo = 3 the slot is 2 normally and 10 for a
                                ' primed Type 4 entry. The third index keeps each BalSw case
                                ' apart.
                                KK_B(Men(XM(n)).KNo + 8 - 1, j, BalSw).Sw = i
                                ' Sw, G, V and VG of one slot are written together, so a slot
                                ' always describes a single part of a single entry for this side
                                ' and case.
                                KK_B(Men(XM(n)).KNo + 8 - 1, j, BalSw).G = G
                                KK_B(Men(XM(n)).KNo + 8 - 1, j, BalSw).V = V
                                KK_B(Men(XM(n)).KNo + 8 - 1, j, BalSw).VG = VG
                            Else
                                ' A plain entry goes to slot KNo - 1. Two entries with the same
                                ' KNo, side and case write the same slot, and the later one in
                                ' sorted order wins.
                                KK_B(Men(XM(n)).KNo - 1, j, BalSw).Sw = i
                                KK_B(Men(XM(n)).KNo - 1, j, BalSw).G = G
                                KK_B(Men(XM(n)).KNo - 1, j, BalSw).V = V
                                KK_B(Men(XM(n)).KNo - 1, j, BalSw).VG = VG
                            End If
                        End If

                        '鉛直
                        G.ini()
                        S = 0
                        V = 0
                        VG.ini()
                        SHi = 0
                        ' VH_BalH(j, BalSw) is the vertical haunch height. At 0.0001 or below,
                        ' nothing is printed and the KVH_B slot for this side and case is left
                        ' untouched.
                        SHi = Men(XM(n)).VH_BalH(j, BalSw)
                        If SHi > 0.0001 Then
                            If FNumPdt > 0 Then
                                PrintLine(FNumPdt, "$R  3")
                            End If
                            ' The label is built exactly as the compartment label is. Its indexes
                            ' must stay within 0 to 7, or jiku and suji throw.
                            Zi = jiku(RNumA - Men(XM(n)).VNo - 1) & suji(Men(XM(n)).HNo)

                            If Men(XM(n)).Type = 4 Then
                                If Men(XM(n)).ZoAA <> 1 Then
                                    Zi = "A" & suji(Men(XM(n)).HNo)
                                Else
                                    Zi = "A" & suji(Men(XM(n)).HNo) & "'"
                                End If
                            End If

                            ' With Zo = 0 the vertical haunch row prints -0.5 × width × width ×
                            ' SHi × MMarume. Otherwise it prints the stored S × SHi.
                            If Men(XM(n)).Zo = 0 Then
                                If Men(XM(n)).Type = 4 Then
                                    ' MMarume is only the last printed factor: 2 for Type 4 and 4
                                    ' otherwise. The volume is taken from VVH_B and is not
                                    ' computed from it.
                                    MMarume = 2
                                Else
                                    MMarume = 4
                                End If

                                ' The 0.0001 tolerance lets a height equal to Hanti, give or take
                                ' float error, print as Hanti itself. For example, with Hanti =
                                ' 0.3 a height of 0.29995 prints 0.3 and a height of 0.25 prints
                                ' 0.25. Both widths use the same value, and they feed only the
                                ' printed formula, not V.
                                If SHi >= Atu.Hanti - 0.0001 Then
                                    MarumeXAHH = Atu.Hanti
                                    MarumeSAHH = Atu.Hanti
                                Else
                                    MarumeXAHH = SHi
                                    MarumeSAHH = SHi
                                End If
                                ' V, G and VG are read before the sign change below. Only the
                                ' printed and stored copies are negated, and the Men arrays keep
                                ' their values.
                                V = Men(XM(n)).VVH_B(j, BalSw)
                                G = Men(XM(n)).GVH_B(j, BalSw)
                                VG = Men(XM(n)).VGVH_B(j, BalSw)
                                ' On the left side the haunch parts (vertical, horizontal and
                                ' joint) are negated, and on the right side they are not. So a
                                ' haunch always carries the opposite sign to the compartment on
                                ' the same side. The KVH_B, KHH_B and KSH_B slots receive these
                                ' signed values.
                                V = -V
                                ' Only the three VG components are negated, and G is left as read.
                                ' The stored centroid keeps its position while the volume and
                                ' moment change sign.
                                VG.X = -VG.X
                                VG.Y = -VG.Y
                                VG.Z = -VG.Z
                                If FNumPdt > 0 Then
                                    PrintLine(FNumPdt, "$0  G表Body2.pfm")
                                    PrintLine(FNumPdt, "00  鉛直")
                                    PrintLine(FNumPdt, "02  " & Format_DP(6, 3, G.X))
                                    PrintLine(FNumPdt, "03  " & Format_DP(12, 3, VG.X))

                                    PrintLine(FNumPdt, "$0  G表Body2.pfm")
                                    PrintLine(FNumPdt, "00  ハンチ" & Zi)
                                    ' The -0.5 in field 10 is text only. It is a printed part of
                                    ' the formula and is not applied to any value in this code.
                                    PrintLine(FNumPdt, "10  -0.5× ")
                                    PrintLine(FNumPdt, "11  " & Format_DP(5, 3, MarumeXAHH))
                                    PrintLine(FNumPdt, "12  × ")
                                    PrintLine(FNumPdt, "13  " & Format_DP(5, 3, MarumeSAHH))
                                    PrintLine(FNumPdt, "14  ×")
                                    PrintLine(FNumPdt, "15  " & Format_DP(6, 3, SHi))
                                    PrintLine(FNumPdt, "16  × ")
                                    ' MMarume is concatenated directly, so the field holds "2" or
                                    ' "4" with no padding. The other numeric fields go through
                                    ' Format_DP.
                                    PrintLine(FNumPdt, "17  " & MMarume)
                                    PrintLine(FNumPdt, "01  " & Format_DP(10, 3, V))
                                    PrintLine(FNumPdt, "02  " & Format_DP(6, 3, G.Y))
                                    PrintLine(FNumPdt, "03  " & Format_DP(12, 3, VG.Y))
                                    PrintLine(FNumPdt, "$0  G表Body2.pfm /F")
                                    If Men(XM(n)).Type = 4 Then
                                        PrintLine(FNumPdt, "00  " & TitleUR(Men(XM(n)).ZoAA))
                                    End If
                                    PrintLine(FNumPdt, "02  " & Format_DP(6, 3, G.Z))
                                    PrintLine(FNumPdt, "03  " & Format_DP(12, 3, VG.Z))
                                End If
                            Else
                                ' With Zo ≠ 0, S is read from SVH_B and negated along with V, so
                                ' the factor printed in field 10 changes sign in step with the
                                ' volume.
                                S = Men(XM(n)).SVH_B(j, BalSw)
                                V = Men(XM(n)).VVH_B(j, BalSw)
                                G = Men(XM(n)).GVH_B(j, BalSw)
                                VG = Men(XM(n)).VGVH_B(j, BalSw)
                                S = -S
                                V = -V
                                VG.X = -VG.X
                                VG.Y = -VG.Y
                                VG.Z = -VG.Z
                                If FNumPdt > 0 Then
                                    PrintLine(FNumPdt, "$0  G表Body2.pfm")
                                    PrintLine(FNumPdt, "00  鉛直")
                                    PrintLine(FNumPdt, "02  " & Format_DP(6, 3, G.X))
                                    PrintLine(FNumPdt, "03  " & Format_DP(12, 3, VG.X))
                                    PrintLine(FNumPdt, "$0  G表Body2.pfm")
                                    PrintLine(FNumPdt, "00  ハンチ" & Zi)
                                    ' S is printed with four decimals here, unlike the three used
                                    ' for S in the compartment rows.
                                    PrintLine(FNumPdt, "10  " & Format_DP(5, 4, S))
                                    PrintLine(FNumPdt, "11  ×")
                                    PrintLine(FNumPdt, "12  " & Format_DP(6, 3, SHi))
                                    PrintLine(FNumPdt, "01  " & Format_DP(10, 3, V))
                                    PrintLine(FNumPdt, "02  " & Format_DP(6, 3, G.Y))
                                    PrintLine(FNumPdt, "03  " & Format_DP(12, 3, VG.Y))
                                    PrintLine(FNumPdt, "$0  G表Body2.pfm /F")
                                    If Men(XM(n)).Type = 4 Then
                                        PrintLine(FNumPdt, "00  " & TitleUR(Men(XM(n)).ZoAA))
                                    End If
                                    PrintLine(FNumPdt, "02  " & Format_DP(6, 3, G.Z))
                                    PrintLine(FNumPdt, "03  " & Format_DP(12, 3, VG.Z))
                                End If
                            End If
                            i = 0
                            ' Sw is decided from the already negated V. Math.Abs makes the sign
                            ' irrelevant to the test.
                            If Math.Abs(V) > 0.0001 Then
                                i = 1
                            End If
                            If Men(XM(n)).Type = 4 And Men(XM(n)).ZoAA = 1 Then
                                ' A primed Type 4 entry shifts to the upper range of KVH_B, using
                                ' the same KNo + 8 - 1 rule as KK_B.
                                KVH_B(Men(XM(n)).KNo + 8 - 1, j, BalSw).Sw = i
                                KVH_B(Men(XM(n)).KNo + 8 - 1, j, BalSw).G = G
                                KVH_B(Men(XM(n)).KNo + 8 - 1, j, BalSw).V = V
                                KVH_B(Men(XM(n)).KNo + 8 - 1, j, BalSw).VG = VG
                            Else
                                KVH_B(Men(XM(n)).KNo - 1, j, BalSw).Sw = i
                                KVH_B(Men(XM(n)).KNo - 1, j, BalSw).G = G
                                KVH_B(Men(XM(n)).KNo - 1, j, BalSw).V = V
                                KVH_B(Men(XM(n)).KNo - 1, j, BalSw).VG = VG
                            End If
                        End If

                        '水平
                        G.ini()
                        S = 0
                        V = 0
                        VG.ini()
                        SHi = 0
                        ' HH_BalH(j, BalSw) gates this part. A height of 0.0001 or less leaves the
                        ' KHH_B slot for this side and case as it was.
                        SHi = Men(XM(n)).HH_BalH(j, BalSw)
                        If SHi > 0.0001 Then
                            If FNumPdt > 0 Then
                                PrintLine(FNumPdt, "$R  3")
                            End If
                            Zj = jiku(RNumA - Men(XM(n)).VNo - 1) & suji(Men(XM(n)).HNo)

                            If Men(XM(n)).Type = 4 Then
                                If Men(XM(n)).ZoAA <> 1 Then
                                    Zj = "A" & suji(Men(XM(n)).HNo)
                                Else
                                    Zj = "A" & suji(Men(XM(n)).HNo) & "'"
                                End If
                            End If

                            ' This branch needs both Zo = 0 and Type 1. A Type 4 entry with Zo = 0
                            ' takes the Else branch and prints no factor row.
                            If Men(XM(n)).Zo = 0 And Men(XM(n)).Type = 1 Then
                                ' The row shows -0.5 × SHi × SHi × perimeter, because MarumeSAHH
                                ' and field 13 both carry SHi. For example, SHi = 0.3 with a
                                ' perimeter of 7.4 reads -0.5 × 0.3 × 0.3 × 7.4 = -0.333, but V is
                                ' still read from VHH_B.
                                MarumeSAHH = SHi
                                V = Men(XM(n)).VHH_B(j, BalSw)
                                G = Men(XM(n)).GHH_B(j, BalSw)
                                VG = Men(XM(n)).VGHH_B(j, BalSw)
                                V = -V
                                VG.X = -VG.X
                                VG.Y = -VG.Y
                                VG.Z = -VG.Z
                                ' This is twice the X span plus twice the Y span of SH_B points 0
                                ' to 2. For example, spans 2.5 and 1.2 give 2 * 2.5 + 2 * 1.2 =
                                ' 7.4. It is printed as the third factor of the horizontal haunch
                                ' row only.
                                MarumeXAHH = Math.Abs(Men(XM(n)).SH_B(1, BalSw).X - Men(XM(n)).SH_B(0, BalSw).X) * 2 _
                                             + Math.Abs(Men(XM(n)).SH_B(2, BalSw).Y - Men(XM(n)).SH_B(0, BalSw).Y) * 2
                                ' Rounding is applied to the sum of both spans, after the
                                ' doubling, not to each span separately.
                                MarumeXAHH = funMarume(MarumeXAHH, 0.001, 0)
                                If FNumPdt > 0 Then
                                    PrintLine(FNumPdt, "$0  G表Body2.pfm")
                                    PrintLine(FNumPdt, "00  水平")
                                    PrintLine(FNumPdt, "02  " & Format_DP(6, 3, G.X))
                                    PrintLine(FNumPdt, "03  " & Format_DP(12, 3, VG.X))
                                    PrintLine(FNumPdt, "$0  G表Body2.pfm")
                                    PrintLine(FNumPdt, "00  ハンチ" & Zj)
                                    ' The text -0.5× is printed as a label. The sign of V comes
                                    ' from the negation above, not from this factor.
                                    PrintLine(FNumPdt, "10  -0.5× ")
                                    PrintLine(FNumPdt, "11  " & Format_DP(5, 3, MarumeSAHH))
                                    PrintLine(FNumPdt, "12  × ")
                                    PrintLine(FNumPdt, "13  " & Format_DP(5, 3, SHi))
                                    PrintLine(FNumPdt, "14  ×")
                                    ' The perimeter gets width 7, wider than the height factors,
                                    ' so that larger sums still fit the field.
                                    PrintLine(FNumPdt, "15  " & Format_DP(7, 3, MarumeXAHH))

                                    PrintLine(FNumPdt, "01  " & Format_DP(10, 3, V))
                                    PrintLine(FNumPdt, "02  " & Format_DP(6, 3, G.Y))
                                    PrintLine(FNumPdt, "03  " & Format_DP(12, 3, VG.Y))
                                    PrintLine(FNumPdt, "$0  G表Body2.pfm /F")
                                    ' No TitleUR row is written here, because this branch is
                                    ' reached only for Type 1 and TitleUR rows are printed for
                                    ' Type 4 only.
                                    PrintLine(FNumPdt, "02  " & Format_DP(6, 3, G.Z))
                                    PrintLine(FNumPdt, "03  " & Format_DP(12, 3, VG.Z))
                                End If
                            Else
                                ' In the Else branch S is read from SHH_B and negated, but the row
                                ' written below has no factor fields.
                                S = Men(XM(n)).SHH_B(j, BalSw)
                                V = Men(XM(n)).VHH_B(j, BalSw)
                                G = Men(XM(n)).GHH_B(j, BalSw)
                                VG = Men(XM(n)).VGHH_B(j, BalSw)
                                S = -S
                                V = -V
                                VG.X = -VG.X
                                VG.Y = -VG.Y
                                VG.Z = -VG.Z
                                If FNumPdt > 0 Then
                                    PrintLine(FNumPdt, "$0  G表Body2.pfm")
                                    PrintLine(FNumPdt, "00  水平")
                                    PrintLine(FNumPdt, "02  " & Format_DP(6, 3, G.X))
                                    PrintLine(FNumPdt, "03  " & Format_DP(12, 3, VG.X))
                                    ' Only the label row, V, G and VG are written for this case.
                                    ' The report shows no formula for a horizontal haunch unless
                                    ' the entry is Type 1 with Zo = 0.
                                    PrintLine(FNumPdt, "$0  G表Body2.pfm")
                                    PrintLine(FNumPdt, "00  ハンチ" & Zj)
                                    PrintLine(FNumPdt, "01  " & Format_DP(10, 3, V))
                                    PrintLine(FNumPdt, "02  " & Format_DP(6, 3, G.Y))
                                    PrintLine(FNumPdt, "03  " & Format_DP(12, 3, VG.Y))
                                    PrintLine(FNumPdt, "$0  G表Body2.pfm /F")
                                    If Men(XM(n)).Type = 4 Then
                                        PrintLine(FNumPdt, "00  " & TitleUR(Men(XM(n)).ZoAA))
                                    End If
                                    PrintLine(FNumPdt, "02  " & Format_DP(6, 3, G.Z))
                                    PrintLine(FNumPdt, "03  " & Format_DP(12, 3, VG.Z))
                                End If
                            End If
                            i = 0
                            If Math.Abs(V) > 0.0001 Then
                                i = 1
                            End If
                            ' Type 4 entries can reach this store only through the Else branch
                            ' above, and the primed ones still go to the upper range of KHH_B.
                            If Men(XM(n)).Type = 4 And Men(XM(n)).ZoAA = 1 Then
                                KHH_B(Men(XM(n)).KNo + 8 - 1, j, BalSw).Sw = i
                                KHH_B(Men(XM(n)).KNo + 8 - 1, j, BalSw).G = G
                                KHH_B(Men(XM(n)).KNo + 8 - 1, j, BalSw).V = V
                                KHH_B(Men(XM(n)).KNo + 8 - 1, j, BalSw).VG = VG
                            Else
                                KHH_B(Men(XM(n)).KNo - 1, j, BalSw).Sw = i
                                KHH_B(Men(XM(n)).KNo - 1, j, BalSw).G = G
                                KHH_B(Men(XM(n)).KNo - 1, j, BalSw).V = V
                                KHH_B(Men(XM(n)).KNo - 1, j, BalSw).VG = VG
                            End If
                        End If

                        '接合
                        G.ini()
                        S = 0
                        V = 0
                        VG.ini()
                        SHi = 0
                        ' SH_BalH(j, BalSw) is the joint haunch height. It alone decides whether
                        ' this part is printed and stored.
                        SHi = Men(XM(n)).SH_BalH(j, BalSw)
                        If SHi > 0.0001 Then
                            If FNumPdt > 0 Then
                                PrintLine(FNumPdt, "$R  3")
                            End If
                            Zj = jiku(RNumA - Men(XM(n)).VNo - 1) & suji(Men(XM(n)).HNo)

                            If Men(XM(n)).Type = 4 Then
                                If Men(XM(n)).ZoAA <> 1 Then
                                    Zj = "A" & suji(Men(XM(n)).HNo)
                                Else
                                    Zj = "A" & suji(Men(XM(n)).HNo) & "'"
                                End If
                            End If

                            ' MMarume here follows the same Type rule as in the vertical haunch, 2
                            ' for Type 4 and 4 otherwise. It is printed as the last factor.
                            If Men(XM(n)).Zo = 0 Then
                                If Men(XM(n)).Type = 4 Then
                                    MMarume = 2
                                Else
                                    MMarume = 4
                                End If
                                ' The joint row prints -1/3 × SHi × SHi × SHi × MMarume. For
                                ' example, SHi = 0.2 with MMarume = 4 gives -1/3 × 0.008 × 4 ≈
                                ' -0.0107. The factors are display only, and V is read from VSH_B.
                                MarumeSB = SHi
                                V = Men(XM(n)).VSH_B(j, BalSw)
                                G = Men(XM(n)).GSH_B(j, BalSw)
                                VG = Men(XM(n)).VGSH_B(j, BalSw)
                                V = -V
                                VG.X = -VG.X
                                VG.Y = -VG.Y
                                VG.Z = -VG.Z
                                If FNumPdt > 0 Then
                                    PrintLine(FNumPdt, "$0  G表Body2.pfm")
                                    PrintLine(FNumPdt, "00  接合")
                                    PrintLine(FNumPdt, "02  " & Format_DP(6, 3, G.X))
                                    PrintLine(FNumPdt, "03  " & Format_DP(12, 3, VG.X))
                                    PrintLine(FNumPdt, "$0  G表Body2.pfm")
                                    PrintLine(FNumPdt, "00  ハンチ" & Zj)
                                    PrintLine(FNumPdt, "10  -1/3× ")
                                    PrintLine(FNumPdt, "11  " & Format_DP(5, 3, MarumeSB))
                                    PrintLine(FNumPdt, "12  × ")
                                    PrintLine(FNumPdt, "13  " & Format_DP(5, 3, MarumeSB))
                                    PrintLine(FNumPdt, "14  × ")
                                    PrintLine(FNumPdt, "15  " & Format_DP(5, 3, SHi))
                                    PrintLine(FNumPdt, "16  × ")
                                    PrintLine(FNumPdt, "17  " & MMarume)
                                    PrintLine(FNumPdt, "01  " & Format_DP(10, 3, V))
                                    PrintLine(FNumPdt, "02  " & Format_DP(6, 3, G.Y))
                                    PrintLine(FNumPdt, "03  " & Format_DP(12, 3, VG.Y))
                                    PrintLine(FNumPdt, "$0  G表Body2.pfm /F")
                                    If Men(XM(n)).Type = 4 Then
                                        PrintLine(FNumPdt, "00  " & TitleUR(Men(XM(n)).ZoAA))
                                    End If
                                    PrintLine(FNumPdt, "02  " & Format_DP(6, 3, G.Z))
                                    PrintLine(FNumPdt, "03  " & Format_DP(12, 3, VG.Z))
                                End If
                            Else
                                ' No S is read for the joint Else branch, so S keeps the 0 set at
                                ' the start of the part. The row carries no factor fields.
                                V = Men(XM(n)).VSH_B(j, BalSw)
                                G = Men(XM(n)).GSH_B(j, BalSw)
                                VG = Men(XM(n)).VGSH_B(j, BalSw)
                                V = -V
                                VG.X = -VG.X
                                VG.Y = -VG.Y
                                VG.Z = -VG.Z
                                If FNumPdt > 0 Then
                                    PrintLine(FNumPdt, "$0  G表Body2.pfm")
                                    PrintLine(FNumPdt, "00  接合")
                                    PrintLine(FNumPdt, "02  " & Format_DP(6, 3, G.X))
                                    PrintLine(FNumPdt, "03  " & Format_DP(12, 3, VG.X))
                                    PrintLine(FNumPdt, "$0  G表Body2.pfm")
                                    PrintLine(FNumPdt, "00  ハンチ" & Zj)
                                    PrintLine(FNumPdt, "01  " & Format_DP(10, 3, V))
                                    PrintLine(FNumPdt, "02  " & Format_DP(6, 3, G.Y))
                                    PrintLine(FNumPdt, "03  " & Format_DP(12, 3, VG.Y))
                                    PrintLine(FNumPdt, "$0  G表Body2.pfm /F")
                                    If Men(XM(n)).Type = 4 Then
                                        PrintLine(FNumPdt, "00  " & TitleUR(Men(XM(n)).ZoAA))
                                    End If
                                    PrintLine(FNumPdt, "02  " & Format_DP(6, 3, G.Z))
                                    PrintLine(FNumPdt, "03  " & Format_DP(12, 3, VG.Z))
                                End If
                            End If
                            ' V has already been negated, so the Sw test uses the magnitude of the
                            ' signed value that is about to be stored.
                            i = 0
                            If Math.Abs(V) > 0.0001 Then
                                i = 1
                            End If
                            If Men(XM(n)).Type = 4 And Men(XM(n)).ZoAA = 1 Then
                                KSH_B(Men(XM(n)).KNo + 8 - 1, j, BalSw).Sw = i
                                KSH_B(Men(XM(n)).KNo + 8 - 1, j, BalSw).G = G
                                KSH_B(Men(XM(n)).KNo + 8 - 1, j, BalSw).V = V
                                KSH_B(Men(XM(n)).KNo + 8 - 1, j, BalSw).VG = VG
                            Else
                                KSH_B(Men(XM(n)).KNo - 1, j, BalSw).Sw = i
                                KSH_B(Men(XM(n)).KNo - 1, j, BalSw).G = G
                                KSH_B(Men(XM(n)).KNo - 1, j, BalSw).V = V
                                KSH_B(Men(XM(n)).KNo - 1, j, BalSw).VG = VG
                            End If
                        End If

                        '梁材料 右 スパン
                        j = 1
                        G.ini()
                        S = 0
                        V = 0
                        VG.ini()
                        SHi = 0
                        ' A_BalH(1, BalSw) is the right compartment height. It is tested against
                        ' the same 0.0001 threshold as the left side.
                        SHi = Men(XM(n)).A_BalH(j, BalSw)
                        If SHi > 0.0001 Then
                            If FNumPdt > 0 Then
                                PrintLine(FNumPdt, "$R  3")
                            End If
                            ' The label uses the same jiku and suji indexes as the left span. The
                            ' ※ marker is added only in the printed row, so the label itself is
                            ' the same as on the left span.
                            ZoAA = jiku(RNumA - Men(XM(n)).VNo - 1) & suji(Men(XM(n)).HNo)

                            If Men(XM(n)).Type = 4 Then
                                If Men(XM(n)).ZoAA <> 1 Then
                                    ZoAA = "A" & suji(Men(XM(n)).HNo)
                                Else
                                    ZoAA = "A" & suji(Men(XM(n)).HNo) & "'"
                                End If
                            End If

                            If Men(XM(n)).Zo = 0 Then
                                ' The right compartment reads its dimensions from case BalSw - 1
                                ' rather than BalSw. For BalSw = 1 that is case 0, and for BalSw =
                                ' 2 it is case 1, possibly replaced by case 0 below.
                                MarumeXA = funMarume((Men(XM(n)).XH_B(1, BalSw - 1).X) - (Men(XM(n)).XH_B(0, BalSw - 1).X), 0.001, 0)
                                MarumeSA = funMarume((Men(XM(n)).YH_B(2, BalSw - 1).Y) - (Men(XM(n)).YH_B(0, BalSw - 1).Y), 0.001, 0)
                                ' For BalSw = 2 only: when both dimensions from case 1 come out
                                ' below 0.0001, the dimensions of case 0 are printed instead. This
                                ' affects only the printed factors. V is still read from VA_B of
                                ' case BalSw.
                                If BalSw = 2 And (MarumeXA < 0.0001 And MarumeSA < 0.0001) Then
                                    MarumeXA = funMarume((Men(XM(n)).XH_B(1, BalSw - 2).X) - (Men(XM(n)).XH_B(0, BalSw - 2).X), 0.001, 0)
                                    MarumeSA = funMarume((Men(XM(n)).YH_B(2, BalSw - 2).Y) - (Men(XM(n)).YH_B(0, BalSw - 2).Y), 0.001, 0)
                                End If
                                V = Men(XM(n)).VA_B(j, BalSw)
                                G = Men(XM(n)).GA_B(j, BalSw)
                                VG = Men(XM(n)).VGA_B(j, BalSw)
                                ' The right compartment is negated here, the reverse of the left
                                ' span, where the compartment keeps its sign and the haunches are
                                ' negated.
                                V = -V
                                VG.X = -VG.X
                                VG.Y = -VG.Y
                                VG.Z = -VG.Z
                                If FNumPdt > 0 Then
                                    PrintLine(FNumPdt, "$0  G表Body2.pfm")
                                    PrintLine(FNumPdt, "02  " & Format_DP(6, 3, G.X))
                                    PrintLine(FNumPdt, "03  " & Format_DP(12, 3, VG.X))

                                    PrintLine(FNumPdt, "$0  G表Body2.pfm")
                                    ' A ※ marks a right-span row in the report, and every
                                    ' right-side part label has it.
                                    PrintLine(FNumPdt, "00  ※隔室" & ZoAA)
                                    ' MarumeXA prints negated so that the factor row matches the
                                    ' negated V of the right span. The value itself is left
                                    ' positive.
                                    PrintLine(FNumPdt, "10  " & Format_DP(7, 3, -MarumeXA))
                                    PrintLine(FNumPdt, "11  ×")
                                    PrintLine(FNumPdt, "12  " & Format_DP(6, 3, MarumeSA))
                                    PrintLine(FNumPdt, "13  ×")
                                    PrintLine(FNumPdt, "14  " & Format_DP(6, 3, SHi))

                                    PrintLine(FNumPdt, "01  " & Format_DP(10, 3, V))
                                    PrintLine(FNumPdt, "02  " & Format_DP(6, 3, G.Y))
                                    PrintLine(FNumPdt, "03  " & Format_DP(12, 3, VG.Y))
                                    PrintLine(FNumPdt, "$0  G表Body2.pfm /F")
                                    If Men(XM(n)).Type = 4 Then
                                        PrintLine(FNumPdt, "00  " & TitleUR(Men(XM(n)).ZoAA))
                                    End If
                                    PrintLine(FNumPdt, "02  " & Format_DP(6, 3, G.Z))
                                    PrintLine(FNumPdt, "03  " & Format_DP(12, 3, VG.Z))
                                End If
                            Else
                                ' With Zo ≠ 0, S is read from SA_B for the right side and negated,
                                ' so field 10 shows a signed S and no separate negation is applied
                                ' when printing.
                                S = Men(XM(n)).SA_B(j, BalSw)
                                V = Men(XM(n)).VA_B(j, BalSw)
                                G = Men(XM(n)).GA_B(j, BalSw)
                                VG = Men(XM(n)).VGA_B(j, BalSw)
                                S = -S
                                V = -V
                                VG.X = -VG.X
                                VG.Y = -VG.Y
                                VG.Z = -VG.Z
                                If FNumPdt > 0 Then
                                    PrintLine(FNumPdt, "$0  G表Body2.pfm")
                                    PrintLine(FNumPdt, "02  " & Format_DP(6, 3, G.X))
                                    PrintLine(FNumPdt, "03  " & Format_DP(12, 3, VG.X))
                                    PrintLine(FNumPdt, "$0  G表Body2.pfm")
                                    PrintLine(FNumPdt, "00  ※隔室" & ZoAA)
                                    ' S is printed with width 7 and three decimals, the same
                                    ' format as the left compartment's S.
                                    PrintLine(FNumPdt, "10  " & Format_DP(7, 3, S))
                                    PrintLine(FNumPdt, "11  ×")
                                    PrintLine(FNumPdt, "12  " & Format_DP(6, 3, SHi))
                                    PrintLine(FNumPdt, "01  " & Format_DP(10, 3, V))
                                    PrintLine(FNumPdt, "02  " & Format_DP(6, 3, G.Y))
                                    PrintLine(FNumPdt, "03  " & Format_DP(12, 3, VG.Y))
                                    PrintLine(FNumPdt, "$0  G表Body2.pfm /F")
                                    If Men(XM(n)).Type = 4 Then
                                        PrintLine(FNumPdt, "00  " & TitleUR(Men(XM(n)).ZoAA))
                                    End If
                                    PrintLine(FNumPdt, "02  " & Format_DP(6, 3, G.Z))
                                    PrintLine(FNumPdt, "03  " & Format_DP(12, 3, VG.Z))
                                End If
                            End If
                            i = 0
                            If Math.Abs(V) > 0.0001 Then
                                i = 1
                            End If
                            ' The store rule matches the left compartment, with j = 1 keeping the
                            ' right-side values in their own slots.
                            If Men(XM(n)).Type = 4 And Men(XM(n)).ZoAA = 1 Then
                                KK_B(Men(XM(n)).KNo + 8 - 1, j, BalSw).Sw = i
                                KK_B(Men(XM(n)).KNo + 8 - 1, j, BalSw).G = G
                                KK_B(Men(XM(n)).KNo + 8 - 1, j, BalSw).V = V
                                KK_B(Men(XM(n)).KNo + 8 - 1, j, BalSw).VG = VG
                            Else
                                KK_B(Men(XM(n)).KNo - 1, j, BalSw).Sw = i
                                KK_B(Men(XM(n)).KNo - 1, j, BalSw).G = G
                                KK_B(Men(XM(n)).KNo - 1, j, BalSw).V = V
                                KK_B(Men(XM(n)).KNo - 1, j, BalSw).VG = VG
                            End If
                        End If

                        '鉛直
                        G.ini()
                        S = 0
                        V = 0
                        VG.ini()
                        SHi = 0
                        SHi = Men(XM(n)).VH_BalH(j, BalSw)
                        If SHi > 0.0001 Then
                            If FNumPdt > 0 Then
                                PrintLine(FNumPdt, "$R  3")
                            End If
                            Zi = jiku(RNumA - Men(XM(n)).VNo - 1) & suji(Men(XM(n)).HNo)

                            If Men(XM(n)).Type = 4 Then
                                If Men(XM(n)).ZoAA <> 1 Then
                                    Zi = "A" & suji(Men(XM(n)).HNo)
                                Else
                                    Zi = "A" & suji(Men(XM(n)).HNo) & "'"
                                End If
                            End If

                            If Men(XM(n)).Zo = 0 Then
                                If Men(XM(n)).Type = 4 Then
                                    MMarume = 2
                                Else
                                    MMarume = 4
                                End If
                                ' The same Hanti cap as the left vertical haunch applies. It is
                                ' display only, and V comes from VVH_B.
                                If SHi >= Atu.Hanti - 0.0001 Then
                                    MarumeXAHH = Atu.Hanti
                                    MarumeSAHH = Atu.Hanti
                                Else
                                    MarumeXAHH = SHi
                                    MarumeSAHH = SHi
                                End If
                                ' V, G and VG go to the report and to KVH_B exactly as read. On
                                ' this side the compartment carries the negative sign instead.
                                V = Men(XM(n)).VVH_B(j, BalSw)
                                G = Men(XM(n)).GVH_B(j, BalSw)
                                VG = Men(XM(n)).VGVH_B(j, BalSw)
                                If FNumPdt > 0 Then
                                    PrintLine(FNumPdt, "$0  G表Body2.pfm")
                                    ' The ※ in the part label is the only thing that tells this
                                    ' vertical haunch row from its left-side twin in the report.
                                    PrintLine(FNumPdt, "00  ※鉛直")
                                    PrintLine(FNumPdt, "02  " & Format_DP(6, 3, G.X))
                                    PrintLine(FNumPdt, "03  " & Format_DP(12, 3, VG.X))

                                    PrintLine(FNumPdt, "$0  G表Body2.pfm")
                                    PrintLine(FNumPdt, "00  ハンチ" & Zi)
                                    PrintLine(FNumPdt, "10  -0.5× ")
                                    PrintLine(FNumPdt, "11  " & Format_DP(5, 3, MarumeXAHH))
                                    PrintLine(FNumPdt, "12  × ")
                                    PrintLine(FNumPdt, "13  " & Format_DP(5, 3, MarumeSAHH))
                                    PrintLine(FNumPdt, "14  ×")
                                    PrintLine(FNumPdt, "15  " & Format_DP(6, 3, SHi))
                                    PrintLine(FNumPdt, "16  × ")
                                    PrintLine(FNumPdt, "17  " & MMarume)
                                    PrintLine(FNumPdt, "01  " & Format_DP(10, 3, V))
                                    PrintLine(FNumPdt, "02  " & Format_DP(6, 3, G.Y))
                                    PrintLine(FNumPdt, "03  " & Format_DP(12, 3, VG.Y))
                                    PrintLine(FNumPdt, "$0  G表Body2.pfm /F")
                                    If Men(XM(n)).Type = 4 Then
                                        PrintLine(FNumPdt, "00  " & TitleUR(Men(XM(n)).ZoAA))
                                    End If
                                    PrintLine(FNumPdt, "02  " & Format_DP(6, 3, G.Z))
                                    PrintLine(FNumPdt, "03  " & Format_DP(12, 3, VG.Z))
                                End If
                            Else
                                ' S is read from SVH_B and printed with four decimals, without
                                ' negation, matching the unnegated V on this side.
                                S = Men(XM(n)).SVH_B(j, BalSw)
                                V = Men(XM(n)).VVH_B(j, BalSw)
                                G = Men(XM(n)).GVH_B(j, BalSw)
                                VG = Men(XM(n)).VGVH_B(j, BalSw)
                                If FNumPdt > 0 Then
                                    PrintLine(FNumPdt, "$0  G表Body2.pfm")
                                    PrintLine(FNumPdt, "00  ※鉛直")
                                    PrintLine(FNumPdt, "02  " & Format_DP(6, 3, G.X))
                                    PrintLine(FNumPdt, "03  " & Format_DP(12, 3, VG.X))
                                    PrintLine(FNumPdt, "$0  G表Body2.pfm")
                                    PrintLine(FNumPdt, "00  ハンチ" & Zi)
                                    PrintLine(FNumPdt, "10  " & Format_DP(5, 4, S))
                                    PrintLine(FNumPdt, "11  ×")
                                    PrintLine(FNumPdt, "12  " & Format_DP(6, 3, SHi))
                                    PrintLine(FNumPdt, "01  " & Format_DP(10, 3, V))
                                    PrintLine(FNumPdt, "02  " & Format_DP(6, 3, G.Y))
                                    PrintLine(FNumPdt, "03  " & Format_DP(12, 3, VG.Y))
                                    PrintLine(FNumPdt, "$0  G表Body2.pfm /F")
                                    If Men(XM(n)).Type = 4 Then
                                        PrintLine(FNumPdt, "00  " & TitleUR(Men(XM(n)).ZoAA))
                                    End If
                                    PrintLine(FNumPdt, "02  " & Format_DP(6, 3, G.Z))
                                    PrintLine(FNumPdt, "03  " & Format_DP(12, 3, VG.Z))
                                End If
                            End If
                            i = 0
                            ' Sw is set from the unnegated V. The result is the same as with a
                            ' negated V, because only the magnitude is compared.
                            If Math.Abs(V) > 0.0001 Then
                                i = 1
                            End If
                            If Men(XM(n)).Type = 4 And Men(XM(n)).ZoAA = 1 Then
                                KVH_B(Men(XM(n)).KNo + 8 - 1, j, BalSw).Sw = i
                                KVH_B(Men(XM(n)).KNo + 8 - 1, j, BalSw).G = G
                                KVH_B(Men(XM(n)).KNo + 8 - 1, j, BalSw).V = V
                                KVH_B(Men(XM(n)).KNo + 8 - 1, j, BalSw).VG = VG
                            Else
                                KVH_B(Men(XM(n)).KNo - 1, j, BalSw).Sw = i
                                KVH_B(Men(XM(n)).KNo - 1, j, BalSw).G = G
                                KVH_B(Men(XM(n)).KNo - 1, j, BalSw).V = V
                                KVH_B(Men(XM(n)).KNo - 1, j, BalSw).VG = VG
                            End If
                        End If

                        '水平
                        G.ini()
                        S = 0
                        V = 0
                        VG.ini()
                        SHi = 0
                        ' HH_BalH(1, BalSw) gates the right horizontal haunch. Its formula branch
                        ' again needs Zo = 0 and Type 1.
                        SHi = Men(XM(n)).HH_BalH(j, BalSw)
                        If SHi > 0.0001 Then
                            If FNumPdt > 0 Then
                                PrintLine(FNumPdt, "$R  3")
                            End If
                            Zj = jiku(RNumA - Men(XM(n)).VNo - 1) & suji(Men(XM(n)).HNo)

                            If Men(XM(n)).Type = 4 Then
                                If Men(XM(n)).ZoAA <> 1 Then
                                    Zj = "A" & suji(Men(XM(n)).HNo)
                                Else
                                    Zj = "A" & suji(Men(XM(n)).HNo) & "'"
                                End If
                            End If

                            If Men(XM(n)).Zo = 0 And Men(XM(n)).Type = 1 Then
                                MarumeSAHH = SHi
                                V = Men(XM(n)).VHH_B(j, BalSw)
                                G = Men(XM(n)).GHH_B(j, BalSw)
                                VG = Men(XM(n)).VGHH_B(j, BalSw)
                                ' The perimeter reads SH_B of case BalSw, the same points as the
                                ' left horizontal haunch. Only the right compartment looks at
                                ' earlier cases.
                                MarumeXAHH = Math.Abs(Men(XM(n)).SH_B(1, BalSw).X - Men(XM(n)).SH_B(0, BalSw).X) * 2 _
                                             + Math.Abs(Men(XM(n)).SH_B(2, BalSw).Y - Men(XM(n)).SH_B(0, BalSw).Y) * 2
                                MarumeXAHH = funMarume(MarumeXAHH, 0.001, 0)
                                If FNumPdt > 0 Then
                                    PrintLine(FNumPdt, "$0  G表Body2.pfm")
                                    PrintLine(FNumPdt, "00  ※水平")
                                    PrintLine(FNumPdt, "02  " & Format_DP(6, 3, G.X))
                                    PrintLine(FNumPdt, "03  " & Format_DP(12, 3, VG.X))
                                    PrintLine(FNumPdt, "$0  G表Body2.pfm")
                                    PrintLine(FNumPdt, "00  ハンチ" & Zj)
                                    PrintLine(FNumPdt, "10  -0.5× ")
                                    PrintLine(FNumPdt, "11  " & Format_DP(5, 3, MarumeSAHH))
                                    PrintLine(FNumPdt, "12  × ")
                                    PrintLine(FNumPdt, "13  " & Format_DP(5, 3, SHi))
                                    PrintLine(FNumPdt, "14  ×")
                                    PrintLine(FNumPdt, "15  " & Format_DP(7, 3, MarumeXAHH))

                                    PrintLine(FNumPdt, "01  " & Format_DP(10, 3, V))
                                    PrintLine(FNumPdt, "02  " & Format_DP(6, 3, G.Y))
                                    PrintLine(FNumPdt, "03  " & Format_DP(12, 3, VG.Y))
                                    PrintLine(FNumPdt, "$0  G表Body2.pfm /F")
                                    ' No TitleUR row is written here, and none is needed, because
                                    ' this branch is reached only for Type 1.
                                    PrintLine(FNumPdt, "02  " & Format_DP(6, 3, G.Z))
                                    PrintLine(FNumPdt, "03  " & Format_DP(12, 3, VG.Z))
                                End If
                            Else
                                ' S is read from SHH_B but not printed, because the Else row has
                                ' no factor fields, as on the left side.
                                S = Men(XM(n)).SHH_B(j, BalSw)
                                V = Men(XM(n)).VHH_B(j, BalSw)
                                G = Men(XM(n)).GHH_B(j, BalSw)
                                VG = Men(XM(n)).VGHH_B(j, BalSw)

                                If FNumPdt > 0 Then
                                    PrintLine(FNumPdt, "$0  G表Body2.pfm")
                                    PrintLine(FNumPdt, "00  ※水平")
                                    PrintLine(FNumPdt, "02  " & Format_DP(6, 3, G.X))
                                    PrintLine(FNumPdt, "03  " & Format_DP(12, 3, VG.X))
                                    PrintLine(FNumPdt, "$0  G表Body2.pfm")
                                    PrintLine(FNumPdt, "00  ハンチ" & Zj)
                                    PrintLine(FNumPdt, "01  " & Format_DP(10, 3, V))
                                    PrintLine(FNumPdt, "02  " & Format_DP(6, 3, G.Y))
                                    PrintLine(FNumPdt, "03  " & Format_DP(12, 3, VG.Y))
                                    PrintLine(FNumPdt, "$0  G表Body2.pfm /F")
                                    If Men(XM(n)).Type = 4 Then
                                        PrintLine(FNumPdt, "00  " & TitleUR(Men(XM(n)).ZoAA))
                                    End If
                                    PrintLine(FNumPdt, "02  " & Format_DP(6, 3, G.Z))
                                    PrintLine(FNumPdt, "03  " & Format_DP(12, 3, VG.Z))
                                End If
                            End If
                            i = 0
                            If Math.Abs(V) > 0.0001 Then
                                i = 1
                            End If
                            ' The right horizontal haunch goes to the same KHH_B slot index as the
                            ' left one, separated only by j = 1.
                            If Men(XM(n)).Type = 4 And Men(XM(n)).ZoAA = 1 Then
                                KHH_B(Men(XM(n)).KNo + 8 - 1, j, BalSw).Sw = i
                                KHH_B(Men(XM(n)).KNo + 8 - 1, j, BalSw).G = G
                                KHH_B(Men(XM(n)).KNo + 8 - 1, j, BalSw).V = V
                                KHH_B(Men(XM(n)).KNo + 8 - 1, j, BalSw).VG = VG
                            Else
                                KHH_B(Men(XM(n)).KNo - 1, j, BalSw).Sw = i
                                KHH_B(Men(XM(n)).KNo - 1, j, BalSw).G = G
                                KHH_B(Men(XM(n)).KNo - 1, j, BalSw).V = V
                                KHH_B(Men(XM(n)).KNo - 1, j, BalSw).VG = VG
                            End If
                        End If

                        '接合
                        G.ini()
                        S = 0
                        V = 0
                        VG.ini()
                        SHi = 0
                        ' SH_BalH(1, BalSw) gates the right joint haunch. It prints the same -1/3
                        ' cubic formula as the left side, with V kept unnegated.
                        SHi = Men(XM(n)).SH_BalH(j, BalSw)
                        If SHi > 0.0001 Then
                            If FNumPdt > 0 Then
                                PrintLine(FNumPdt, "$R  3")
                            End If
                            Zj = jiku(RNumA - Men(XM(n)).VNo - 1) & suji(Men(XM(n)).HNo)

                            If Men(XM(n)).Type = 4 Then
                                If Men(XM(n)).ZoAA <> 1 Then
                                    Zj = "A" & suji(Men(XM(n)).HNo)
                                Else
                                    Zj = "A" & suji(Men(XM(n)).HNo) & "'"
                                End If
                            End If

                            If Men(XM(n)).Zo = 0 Then
                                If Men(XM(n)).Type = 4 Then
                                    MMarume = 2
                                Else
                                    MMarume = 4
                                End If
                                ' MarumeSB repeats SHi, as on the left, so the row shows -1/3 ×
                                ' SHi × SHi × SHi × MMarume. For example, SHi = 0.2 and MMarume =
                                ' 2 read -1/3 × 0.008 × 2 ≈ -0.0053.
                                MarumeSB = SHi
                                V = Men(XM(n)).VSH_B(j, BalSw)
                                G = Men(XM(n)).GSH_B(j, BalSw)
                                VG = Men(XM(n)).VGSH_B(j, BalSw)
                                If FNumPdt > 0 Then
                                    PrintLine(FNumPdt, "$0  G表Body2.pfm")
                                    PrintLine(FNumPdt, "00  ※接合")
                                    PrintLine(FNumPdt, "02  " & Format_DP(6, 3, G.X))
                                    PrintLine(FNumPdt, "03  " & Format_DP(12, 3, VG.X))
                                    PrintLine(FNumPdt, "$0  G表Body2.pfm")
                                    PrintLine(FNumPdt, "00  ハンチ" & Zj)
                                    PrintLine(FNumPdt, "10  -1/3× ")
                                    PrintLine(FNumPdt, "11  " & Format_DP(5, 3, MarumeSB))
                                    PrintLine(FNumPdt, "12  × ")
                                    PrintLine(FNumPdt, "13  " & Format_DP(5, 3, MarumeSB))
                                    PrintLine(FNumPdt, "14  × ")
                                    PrintLine(FNumPdt, "15  " & Format_DP(5, 3, SHi))
                                    PrintLine(FNumPdt, "16  × ")
                                    PrintLine(FNumPdt, "17  " & MMarume)
                                    PrintLine(FNumPdt, "01  " & Format_DP(10, 3, V))
                                    PrintLine(FNumPdt, "02  " & Format_DP(6, 3, G.Y))
                                    PrintLine(FNumPdt, "03  " & Format_DP(12, 3, VG.Y))
                                    PrintLine(FNumPdt, "$0  G表Body2.pfm /F")
                                    If Men(XM(n)).Type = 4 Then
                                        PrintLine(FNumPdt, "00  " & TitleUR(Men(XM(n)).ZoAA))
                                    End If
                                    PrintLine(FNumPdt, "02  " & Format_DP(6, 3, G.Z))
                                    PrintLine(FNumPdt, "03  " & Format_DP(12, 3, VG.Z))
                                End If
                            Else
                                ' The Else branch reads V, G and VG only. S stays 0, and the row
                                ' prints the label, V, G and VG.
                                V = Men(XM(n)).VSH_B(j, BalSw)
                                G = Men(XM(n)).GSH_B(j, BalSw)
                                VG = Men(XM(n)).VGSH_B(j, BalSw)
                                If FNumPdt > 0 Then
                                    PrintLine(FNumPdt, "$0  G表Body2.pfm")
                                    PrintLine(FNumPdt, "00  ※接合")
                                    PrintLine(FNumPdt, "02  " & Format_DP(6, 3, G.X))
                                    PrintLine(FNumPdt, "03  " & Format_DP(12, 3, VG.X))
                                    PrintLine(FNumPdt, "$0  G表Body2.pfm")
                                    PrintLine(FNumPdt, "00  ハンチ" & Zj)
                                    PrintLine(FNumPdt, "01  " & Format_DP(10, 3, V))
                                    PrintLine(FNumPdt, "02  " & Format_DP(6, 3, G.Y))
                                    PrintLine(FNumPdt, "03  " & Format_DP(12, 3, VG.Y))
                                    PrintLine(FNumPdt, "$0  G表Body2.pfm /F")
                                    If Men(XM(n)).Type = 4 Then
                                        PrintLine(FNumPdt, "00  " & TitleUR(Men(XM(n)).ZoAA))
                                    End If
                                    PrintLine(FNumPdt, "02  " & Format_DP(6, 3, G.Z))
                                    PrintLine(FNumPdt, "03  " & Format_DP(12, 3, VG.Z))
                                End If
                            End If
                            i = 0
                            If Math.Abs(V) > 0.0001 Then
                                i = 1
                            End If
                            ' This is the last store for the entry. After it, all eight slots for
                            ' this entry, side and case that passed their height test have been
                            ' refreshed, and the others keep their earlier contents.
                            If Men(XM(n)).Type = 4 And Men(XM(n)).ZoAA = 1 Then
                                KSH_B(Men(XM(n)).KNo + 8 - 1, j, BalSw).Sw = i
                                KSH_B(Men(XM(n)).KNo + 8 - 1, j, BalSw).G = G
                                KSH_B(Men(XM(n)).KNo + 8 - 1, j, BalSw).V = V
                                KSH_B(Men(XM(n)).KNo + 8 - 1, j, BalSw).VG = VG
                            Else
                                KSH_B(Men(XM(n)).KNo - 1, j, BalSw).Sw = i
                                KSH_B(Men(XM(n)).KNo - 1, j, BalSw).G = G
                                KSH_B(Men(XM(n)).KNo - 1, j, BalSw).V = V
                                KSH_B(Men(XM(n)).KNo - 1, j, BalSw).VG = VG
                            End If
                        End If


                    End If
                End If
            Next

        End With

        ' Always returns 0. Results are passed on only through the K*_B arrays and the report
        ' file.
        Put_VGHyou_Bal_New = 0

    End Function
End Module
