Option Strict Off
Option Explicit On

Imports VB = Microsoft.VisualBasic
Imports System.Runtime.InteropServices
Imports System.Math

Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

    '   安定計算(安定計算１)
    Public Sub CalAntei(Optional ByVal InputSw As Integer = 1)
        ' Runs the whole floating check in fixed stages and keeps each stage's totals in its own
        ' index: 0 before ballast, 2 after initial ballast, 3 after adjusting ballast. Each stage
        ' builds on the totals of the stage before it, so the blocks must stay in this order. With
        ' InputSw <= 0 every calculation still runs, but no report is written and no CSV file is
        ' produced.
        Dim i As Integer
        ' j, k and m are loop indices: m walks Hensu.Men in the ballast loops, j walks a member's
        ' point arrays in the CSV writers and also sums stage heights, and k sums stage heights
        ' inside the point loop of the ballasted vertical-haunch file.
        Dim j As Integer
        Dim k As Integer
        Dim m As Integer
        ' kk is the file number handed to every PFM routine and tested by each direct PrintLine.
        ' PrnNo copies the number FreeFile gave kk, and the FileClose after the last stage closes
        ' that number.
        Dim kk As Integer, PrnNo As Integer
        ' mr has two roles in this method. It first chooses the page marker of the weight heading.
        ' It is then the stage index passed to Get_FSBalAtu, SetHantiorBallastZahyouAll and the
        ' table routines, and the second index of every *_B array.
        Dim mr As Integer
        Dim KaisetuS As Integer

        ' Clears the results of any earlier run before the stages below fill them again.
        CalDataReset()          '   計算データのクリア

        '   作業データを初期値にセット
        If Hensu.KType < 3 Then Hensu.FB.Umeini()

        '   部材データチェック
        If Hensu.DataFlg = 0 Then Hensu.DataFlg = GetValue(1)

        KaisetuS = GetValue(0)

        '   矩形の設定を行う
        NumberingAll(0)

        '   折線データ作成
        If Hensu.KType = 2 Then
            ' Only KType 2 builds the polyline points KP1 and KP2 here; every other type skips
            ' this block entirely.
            With Hensu.Keisya

                ' HAtu, HMae and HHanti must be set before SetKP2, which adds them, and VDash
                ' before SetKP1, which reads it.
                .SetHAtu()
                .SetHMae()
                ' SetHHanti and SetVDashHanti both take the same haunch value Hensu.Atu.Hanti,
                ' while SetVDash takes Atu.Mae. Keep these arguments paired this way if the calls
                ' are reordered.
                .SetHHanti(Hensu.Atu.Hanti)
                .SetVDashHanti(Hensu.Atu.Hanti)
                .SetVDash(Hensu.Atu.Mae)
                .SetKP1(.VDash)
                ' Overwrites the Y that SetKP1 produced; KP2.Y below is derived from this value
                ' and must follow it.
                .KP1.Y = GetKaku(GetRNumA() - 1, 0, 0)
                ' SetKP2 receives Atu.Mae, the summed heights HMae + HAtu + HHanti, and Mae +
                ' Hanti. Its Y is then replaced on the next line, so only its other coordinates
                ' come from this call.
                .SetKP2(Hensu.Atu.Mae, .HMae + .HAtu + .HHanti, Hensu.Atu.Mae + Hensu.Atu.Hanti)
                ' KP2 sits one haunch height below KP1. For example, KP1.Y = 10.0 with Hanti 0.5
                ' gives KP2.Y = 9.5.
                .KP2.Y = .KP1.Y - Hensu.Atu.Hanti

            End With

        End If

        ' The check list and coordinate table are report-only and are skipped when no report is
        ' wanted.
        If InputSw > 0 Then PFM.Put_CheckList()

        ' Neither of these two calls takes a file number, so nothing they write goes through kk,
        ' and both run before the gravity-report file is opened below.
        If InputSw > 0 Then PFM.Put_ZahyouHyou()

        If InputSw > 0 Then
            ' mr starts at 1 here but is set to 0 after the first chapter heading. Only the type
            ' check further down can set it back to 1 before the weight heading reads it.
            mr = 1

            ' FreeFile returns an unused file number. kk carries it into every PFM routine and
            ' every guarded PrintLine, and PrnNo keeps it for the close after all stages.
            kk = FreeFile()
            PrnNo = kk

            ' Output mode recreates the file on each run, so the report always reflects only this
            ' calculation.
            FileOpen(kk, Hensu.BRINERIA_PATH + "\30重心計算.pdt", OpenMode.Output)
            ' The report lines follow a fixed pattern used throughout this method: a $N heading
            ' line, a $0 or $1 line naming a .pfm layout, and a line starting with 00 that carries
            ' the caption text.
            PrintLine(kk, "重心計算")
            ' The title line carries the input file name without its extension.
            PrintLine(kk, CalTool.DateTimeforPrn2(System.IO.Path.GetFileNameWithoutExtension(Hensu.BRINERIA_FILE)))
            ' The report opens with the pre-ballast chapter, headed by $N0. The initial-ballast
            ' and adjusting-ballast chapters later start with their own $N0 lines, so the report
            ' has up to three chapters in stage order.
            PrintLine(kk, "$N0 バラスト未投入時")
            PrintLine(kk, "$1  2行.pfm")
            PrintLine(kk, "00  バラスト未投入時")
            ' Setting mr = 0 records that no member-centroid section has been written yet.
            mr = 0

            ' For types 2 and above, the parts table is preceded by its own section heading. The
            ' flag this sets changes the marker of the next heading.
            If GetKtype() >= 2 Then
                PrintLine(kk, "$N1 各部材の重心位置")
                PrintLine(kk, "$0  2行.pfm")
                PrintLine(kk, "00   各部材の重心位置")
                mr = 1
            End If

        Else
            ' Every PFM routine below gets this -1 as its file number, and each direct PrintLine
            ' here is guarded by kk > 0. Together these let the same code path compute results
            ' without writing a report; any new PrintLine must keep that guard.
            kk = -1
        End If

        ' This runs even when kk is -1, because the part weights it produces feed the totals used
        ' below.
        PFM.Put_CalVG_Parts(kk)

        If InputSw > 0 Then
            ' This heading is printed on every report run, whether or not the member-centroid
            ' section came before it.
            PrintLine(kk, "$N1 重量および重心位置")
            ' mr here only chooses the page marker. After the member-centroid section it is "$1",
            ' otherwise "$0". mr is reused below as the ballast stage index.
            If mr = 0 Then PrintLine(kk, "$0  2行.pfm") Else PrintLine(kk, "$1  2行.pfm")
            PrintLine(kk, "00   重量および重心位置")
        End If

        '   重量および重心位置
        If GetKtype() <> 2 Then Call PFM.Put_VGHyou_All_N(kk) Else Call PFM.Put_VGHyou_All_A(kk)
        ' The sum table follows whichever of the _N table (type other than 2) or the _A table
        ' (type 2) ran just before it.
        Call PFM.Put_VGHyou_All_Sum(kk)

        ' GSnum, TmpW, TmpWG and TmpG serve only the filled-cell block. Get_FSBalAtu receives the
        ' last three. TmpW is then stored as the fill height in both A_BalH and VH_BalH, so the
        ' cell and its vertical haunch share one height at stage 3.
        Dim GSnum As Integer
        Dim TmpW As Double
        Dim TmpWG As Double
        Dim TmpG As Double

        '   充填した箇所の排水容量および重心位置
        If ChkUmeAll() > 0 Then
            ' Stage index 3 holds the filled cells. Only Type 1 cells are considered, and their
            ' own full geometry is copied into slot 0 as the displaced volume.
            mr = 3
            ' Every member is scanned, but only index 3 is written. The stage-0, 1 and 2 entries
            ' that the later ballast loops fill are not touched here.
            For m = 0 To Hensu.MenN - 1
                If Hensu.Men(m).Type = 1 Then
                    ' The CInt around the return treats it as an integer code. A result below 1
                    ' leaves this cell out of the filled-cell entries, and its index-3 fields keep
                    ' whatever CalDataReset left.
                    If CInt(Get_FSBalAtu(m, mr, TmpW, TmpWG, TmpG)) >= 1 Then
                        ' Slot 0 is the only slot used at stage 3. Slot 1 is filled only by the
                        ' adjusting-ballast and holding-member stages.
                        GSnum = 0
                        With Hensu.Men(m)
                            .A_BalH(GSnum, mr) = TmpW
                            ' Area, volume and centroid of the cell are stored as absolute values.
                            ' The haunch values below are copied unchanged.
                            .SA_B(GSnum, mr) = Abs(.SA)
                            .GA_B(GSnum, mr) = .GA
                            .VA_B(GSnum, mr) = Abs(.VA)
                            .VGA_B(GSnum, mr).X = Abs(.VGA.X)
                            .VGA_B(GSnum, mr).Y = Abs(.VGA.Y)
                            .VGA_B(GSnum, mr).Z = Abs(.VGA.Z)

                            .VH_BalH(GSnum, mr) = TmpW
                            .SVH_B(GSnum, mr) = .SVH
                            .GVH_B(GSnum, mr) = .GVH
                            .VVH_B(GSnum, mr) = .VVH
                            .VGVH_B(GSnum, mr) = .VGVH

                            ' A filled cell has its horizontal and joint haunches taken at the
                            ' full haunch height, whatever the fill height TmpW is.
                            .HH_BalH(GSnum, mr) = Hensu.Atu.Hanti
                            .SHH_B(GSnum, mr) = .SHH
                            .GHH_B(GSnum, mr) = .GHH
                            .VHH_B(GSnum, mr) = .VHH
                            .VGHH_B(GSnum, mr) = .VGHH

                            .SH_BalH(GSnum, mr) = Hensu.Atu.Hanti
                            .SSH_B(GSnum, mr) = .SSH
                            .GSH_B(GSnum, mr) = .GSH
                            .VSH_B(GSnum, mr) = .VSH
                            .VGSH_B(GSnum, mr) = .VGSH
                        End With
                    End If

                End If
            Next m
            ' Only a spacer line is written before the filled-cell table. Unlike the later ballast
            ' tables, it has no $N heading of its own.
            If kk > 0 Then PrintLine(kk, "$0  1行.pfm")
            ' The table reads the index-3 entries just stored, so it must follow the loop for
            ' every filled cell to be included. The sum call after it returns the totals for the
            ' same index.
            Call PFM.Put_VGHyou_Bal_New(" 充填した箇所", mr, kk)
            ' FBC holds the filled-cell totals returned for stage 3.
            FBC = PFM.Put_VGHyou_Bal_Sum(mr, kk)

        End If

        ' Put_KGAll is called once, with kk, after any filled-cell totals are known and before the
        ' stage-0 draft is found, whether or not any cell was filled.
        Call PFM.Put_KGAll(kk)

        ' Stage 0 is the state before ballast: weight, centroid and draft come from the stage-0
        ' totals, and centre of buoyancy, GC limit and GM follow from the draft.
        Result(0).W = KSumAll(0).W
        Result(0).G = KSumAll(0).G
        If kk > 0 Then PrintLine(kk, "$0  1行.pfm")
        If kk > 0 Then PrintLine(kk, "$N1 きっ水")
        ' Put_Kissui takes the total weight W and its moment WG and returns the draft stored in
        ' Result(0).D. Every later check of this stage reads that draft, so it must come first.
        Result(0).D = PFM.Put_Kissui(KSumAll(0).W, KSumAll(0).WG, kk)
        If kk > 0 Then PrintLine(kk, "$0  1行.pfm")
        ' Put_KangenCheck receives Result(0).Kangen along with the draft and returns a flag. The
        ' Suetuke check two lines down follows the same pattern, so both checks read the draft
        ' found above.
        Result(0).KangenFlg = PFM.Put_KangenCheck(Result(0).D, Result(0).Kangen, kk)
        ' The spacer line is written only when the check returned a non-zero flag, so the report
        ' layout follows the check result.
        If Result(0).KangenFlg <> 0 And kk > 0 Then PrintLine(kk, "$0  1行.pfm")
        Result(0).SuetukeFlg = PFM.Put_SuetukeCheck(Result(0).D, Result(0).Suetuke, kk)
        If Result(0).SuetukeFlg <> 0 And kk > 0 Then PrintLine(kk, "$0  1行.pfm")

        '   浮心のＸ座標および容積(ΔdVd)
        If kk > 0 Then PrintLine(kk, "$N1 浮心位置")
        ' Put_C fills KSumC(0) from the draft. Its G field becomes the centre of buoyancy on the
        ' next line, and the whole KSumC(0) record is passed again to the GM check.
        PFM.Put_C(Result(0).D, KSumC(0), kk)
        Result(0).C = KSumC(0).G
        ' The GC check compares the stage's centre of gravity with the centre of buoyancy found
        ' from its draft, so it must come after Put_C.
        Result(0).GCFlg = PFM.Put_GCLimitCheck(Result(0).G, Result(0).C, kk)

        '   浮遊時の安定計算（償却を含む）
        If kk > 0 Then PrintLine(kk, "$N1 浮遊時の安定")

        ' MS is reassigned at each stage and only ever carries the latest second moment into the
        ' GM check that follows it.
        Dim MS As Double
        ' MS is the second moment passed to the GM check on the next line.
        MS = PFM.Put_2JiMoment(kk, 0)
        '   初期より浮遊時の不等沈下が著しく大きい場合に、GMのチェックでNGとなるのを解消
        Result(0).GMFlg = PFM.Put_GM005dCheck(Result(0).D, MS, KSumAll(0), KSumC(0), Result(0).GM, Result(0).D005, kk)

        ' q is the slot index and stays 0 in the initial-ballast loop. Bal, Bal_y and X are filled
        ' by Get_FSBalAtu and then passed to each Put_*_Bal1 call, so all four calls for a cell
        ' must use the values fetched for that same cell.
        Dim q As Integer
        Dim Bal As Double
        Dim Bal_y As Double
        Dim X As Double
        ' BalH, BalX, BalV, BalG and BalVG receive the outputs of each Put_*_Bal1 call. The first
        ' output goes to the height field, the second to the S field, the third to the V field and
        ' the fourth to the G field, the same positional mapping used in the adjusting and holding
        ' loops.
        Dim BalH As Double
        Dim BalX As Double
        Dim BalV As Double
        Dim BalG As Hensu.PointF_
        Dim BalVG As Hensu.PointF_

        '   バラスト算出および重量重心計算
        If ChkFBAll() > 0 Then
            ' The initial-ballast chapter starts with a new $N0 heading and the 0-line layout,
            ' separate from the pre-ballast chapter.
            If kk > 0 Then PrintLine(kk, "$N0 初期バラスト投入時")
            If kk > 0 Then PrintLine(kk, "$1  0行.pfm")

            ' In the per-cell *_B arrays, index 0 holds the initial ballast. In KSumAll and
            ' Result, index 0 is the state before ballast and index 2 the state after it, so the
            ' two families of arrays do not share the meaning of an index.
            mr = 0
            ' Sets up the ballast geometry for stage mr before any Get_FSBalAtu or Put_*_Bal1 call
            ' in the loop below reads it.
            Call SetHantiorBallastZahyouAll(1, mr)

            ' Every member is scanned, but only index mr is written, so the filled-cell entries
            ' stored at index 3 above stay as they are.
            For m = 0 To Hensu.MenN - 1
                If Hensu.Men(m).Type = 1 Or Hensu.Men(m).Type = 4 Then
                    ' Both Type 1 and Type 4 cells can carry initial ballast. A return below 1
                    ' leaves the cell's stage-0 entries as CalDataReset left them.
                    If CInt(Get_FSBalAtu(m, mr, Bal, Bal_y, X)) >= 1 Then
                        q = 0
                        ' File -1 keeps the per-cell working out of the report; only the outputs
                        ' BalH, BalX, BalV, BalG and BalVG are used, and each call overwrites
                        ' them.
                        PFM.Put_Kakushitu_Bal1(m, mr, X, Bal, BalH, BalX, BalV, BalG, BalVG, 0, -1)
                        ' A_BalH(0, 0) stored here is the first term of the cumulative ballast
                        ' height that every PBal CSV file sums, from stage 0 up to its own stage.
                        Hensu.Men(m).A_BalH(q, mr) = BalH
                        Hensu.Men(m).SA_B(q, mr) = BalX
                        Hensu.Men(m).GA_B(q, mr) = BalG
                        ' VA_B(q, mr) stored here is what the PBal CSV writers test (magnitude at
                        ' least 1e-9) to decide whether this cell appears in the stage-0 files.
                        Hensu.Men(m).VA_B(q, mr) = BalV
                        Hensu.Men(m).VGA_B(q, mr) = BalVG

                        PFM.Put_VHanti_Bal1_New(m, mr, X, Bal, BalH, BalX, BalV, BalG, BalVG, 0, -1)
                        Hensu.Men(m).VH_BalH(q, mr) = BalH
                        Hensu.Men(m).SVH_B(q, mr) = BalX
                        Hensu.Men(m).GVH_B(q, mr) = BalG
                        Hensu.Men(m).VVH_B(q, mr) = BalV
                        Hensu.Men(m).VGVH_B(q, mr) = BalVG

                        ' The horizontal and joint haunches take Bal_y and flag 1, where the cell
                        ' and vertical haunch take Bal and flag 0.
                        PFM.Put_HHanti_Bal1(m, mr, X, Bal_y, BalH, BalX, BalV, BalG, BalVG, 1, -1)
                        Hensu.Men(m).HH_BalH(q, mr) = BalH
                        Hensu.Men(m).SHH_B(q, mr) = BalX
                        Hensu.Men(m).GHH_B(q, mr) = BalG
                        Hensu.Men(m).VHH_B(q, mr) = BalV
                        Hensu.Men(m).VGHH_B(q, mr) = BalVG

                        PFM.Put_SHanti_Bal1(m, mr, X, Bal_y, BalH, BalX, BalV, BalG, BalVG, 1, -1)
                        Hensu.Men(m).SH_BalH(q, mr) = BalH
                        Hensu.Men(m).SSH_B(q, mr) = BalX
                        Hensu.Men(m).GSH_B(q, mr) = BalG
                        Hensu.Men(m).VSH_B(q, mr) = BalV
                        Hensu.Men(m).VGSH_B(q, mr) = BalVG
                    End If

                End If
            Next m

            ' Unlike the filled-cell table, the initial-ballast table gets a $N1 heading before
            ' it.
            If kk > 0 Then PrintLine(kk, "$N1 重量および重心位置")
            Call PFM.Put_VGHyou_Bal_New("初期バラスト投入時", mr, kk)
            ' FB1 holds the initial ballast totals used by the correction two lines below.
            FB1 = PFM.Put_VGHyou_Bal_Sum(mr, kk)

            ' FB1.W and FB1.WG are obtained from the initial ballast volume, its moment and
            ' FB.BalTan. The next line adds them to the stage-0 totals to give KSumAll(2).
            Call PFM.Put_WWXYZ1("", 0, FB1.V, FB1.VG, FB.BalTan, FB1.W, FB1.WG, kk)
            ' Put_GHosei1 takes the stage-0 weight and moment together with the ballast weight and
            ' moment, and writes the stage-2 W, WG and G through its last three arguments.
            Call PFM.Put_GHosei1("初期バラスト分補正", KSumAll(0).W, FB1.W, KSumAll(0).WG, FB1.WG, KSumAll(2).W, KSumAll(2).WG, KSumAll(2).G, kk)

            ' Stage 2 repeats the stage-0 sequence on the totals that include initial ballast:
            ' draft, Kangen and Suetuke checks, centre of buoyancy, GC limit, then GM. The fields
            ' of Result(2) therefore line up one for one with those of Result(0).
            Result(2).W = KSumAll(2).W
            Result(2).G = KSumAll(2).G
            If kk > 0 Then PrintLine(kk, "$0  1行.pfm")
            If kk > 0 Then PrintLine(kk, "$N1 きっ水")
            ' The draft is found from KSumAll(2), not KSumAll(0), because the initial ballast
            ' changes both the weight and its moment.
            Result(2).D = PFM.Put_Kissui(KSumAll(2).W, KSumAll(2).WG, kk)
            If kk > 0 Then PrintLine(kk, "$0  1行.pfm")
            Result(2).KangenFlg = PFM.Put_KangenCheck(Result(2).D, Result(2).Kangen, kk)
            If Result(2).KangenFlg <> 0 And kk > 0 Then PrintLine(kk, "$0  1行.pfm")
            Result(2).SuetukeFlg = PFM.Put_SuetukeCheck(Result(2).D, Result(2).Suetuke, kk)
            If Result(2).SuetukeFlg <> 0 And kk > 0 Then PrintLine(kk, "$0  1行.pfm")

            If kk > 0 Then PrintLine(kk, "$N1 浮心位置")
            ' KSumC(2) is a separate buoyancy record, so stage 0's KSumC(0) is still available
            ' after this call.
            PFM.Put_C(Result(2).D, KSumC(2), kk)
            Result(2).C = KSumC(2).G
            Result(2).GCFlg = PFM.Put_GCLimitCheck(Result(2).G, Result(2).C, kk)
            '   浮遊時の安定計算（償却を含む）
            If kk > 0 AndAlso Not (ChkSBAll() = 1 Or ChkOsaAll() = 1) Then PrintLine(kk, "$N1 浮遊時の安定")
            ' When adjusting ballast follows, the stage-2 stability is still computed for
            ' Result(2) but written with file -1. This keeps the report to the final stage; the
            ' heading above is suppressed under the same condition.
            If ChkSBAll() = 1 Or ChkOsaAll() = 1 Then MS = PFM.Put_2JiMoment(-1, 0) Else MS = PFM.Put_2JiMoment(kk, 0)
            ' This must use the same condition as the call above, so that the heading, the moment
            ' output and the GM output are either all printed or all omitted.
            If ChkSBAll() = 1 Or ChkOsaAll() = 1 Then
                Result(2).GMFlg = PFM.Put_GM005dCheck(Result(2).D, MS, KSumAll(2), KSumC(2), Result(2).GM, Result(2).D005, -1)
            Else
                Result(2).GMFlg = PFM.Put_GM005dCheck(Result(2).D, MS, KSumAll(2), KSumC(2), Result(2).GM, Result(2).D005, kk)
            End If

            '   調整バラスト分布（初期より補正）
        Else
            ' Without initial ballast, stage 2 is set equal to stage 0. This is needed because the
            ' adjusting-ballast correction and the stage-3 fallback read index 2.
            Result(2) = Result(0)
            KSumAll(2) = KSumAll(0)
        End If

        '   逐次ティップ法による都合
        '   ケイビング解除のための初期バラスト投入後の調整バラストを考える。
        '   但し,
        '   １.初期バラストがベンディングモーメント０のところより計算されていることから、
        '     サギングの場合、浮遊時に不足となるため安定が悪化(サギングとなりにくい）
        '   ２.ホギングの場合は、浮遊時に余剰となるため安定が過剰気味（ホギングとなりやすい）
        '   ３.最適化するため不足・余剰が均衡するまで、計算を行うことが求められる。
        '     均衡するまでだと計算ばかりを行わなければならない。
        '   ４.そこで、ケイビング解除のための初期バラストのみ調整であることを考えて、
        '     初期バラスト投入後の船体をランダウラインの浮遊時のベンディングモーメント
        '     図にあてはめて、ホギング側とサギング側を一様に設定してこれをバラスト調整値域と
        '     する。
        Dim x1 As Integer
        ' BalNo selects slot 0 (this stage's own ballast) or slot 1 (ballast taken from a lower
        ' stage) of the *_B arrays. BalRet keeps the Get_FSBalAtu code because it is tested twice:
        ' once to choose the slot-0 path and again for the slot-1 test.
        Dim BalNo As Integer
        Dim BalRet As Integer
        ' BalX1 is the flag passed to the geometry routines on the code-above-4 path of the
        ' adjusting stage, and that path is the only place it is set.
        Dim BalX1 As Integer
        ' V, VX, VY, VG and VA receive each Put_*_Bal1 result in the adjusting and holding stages.
        ' VY, the third output, is stored in the V field and VG, the fourth, in the G field,
        ' matching BalV and BalG in the initial-ballast loop.
        Dim V As Double
        Dim VX As Double
        Dim VY As Double
        Dim VG As Hensu.PointF_
        Dim VA As Hensu.PointF_

        ' The adjusting stage runs when there is adjusting ballast, holding members, or both. Each
        ' has its own stage index: 1 for adjusting ballast and 2 for holding members.
        If ChkSBAll() = 1 Or ChkOsaAll() = 1 Then    '　調整バラストがある場合（他の船級）
            ' x1 is cleared here for the adjusting stage and cleared again before the holding
            ' stage, so each excluded-ballast note reflects only its own table.
            x1 = 0
            ' This chapter heading is written once, whether adjusting ballast, holding members or
            ' both are present.
            If kk > 0 Then PrintLine(kk, "$N0 調整バラスト投入時")
            If kk > 0 Then PrintLine(kk, "$1  0行.pfm")

            If ChkSBAll() = 1 Then

                ' Stage index 1 for the adjusting ballast. The slot-1 data of code 3 and 4 cells
                ' comes from stage 0 (mr - 1).
                mr = 1
                '   喫水値はかえず、計算の場所のみ初期バラストがある状態にするため
                Call SetHantiorBallastZahyouAll(1, mr)
                '   隔壁に対するバラスト

                For m = 0 To Hensu.MenN - 1

                    If Hensu.Men(m).Type = 1 Or Hensu.Men(m).Type = 4 Then
                        ' When ChkAAD() is 1, Type 1 cells take no adjusting or holding ballast,
                        ' while Type 4 cells are always processed. The same test is repeated in
                        ' the holding-member loop below.
                        If Not CBool(ChkAAD() = 1 And Hensu.Men(m).Type = 1) Then
                            BalRet = Get_FSBalAtu(m, mr, Bal, Bal_y, X)

                            If BalRet >= 1 Then
                                ' Codes 1 to 4 fill all four parts (cell, vertical, horizontal and
                                ' joint haunch) of slot 0. Codes above 4 take the Else path, which
                                ' passes 1 as the flag and fills only the cell and vertical-haunch
                                ' parts.
                                If BalRet <= 4 Then
                                    ' Slot 0 takes this stage's own ballast. Each of the four
                                    ' parts reads the stage-mr geometry prepared by
                                    ' SetHantiorBallastZahyouAll(1, mr) before the loop.
                                    BalNo = 0
                                    PFM.Put_Kakushitu_Bal1(m, mr, X, Bal, V, VX, VY, VG, VA, 0, -1)
                                    ' A_BalH(0, 1) stored here is added on top of the stage-0
                                    ' height in the stage-1 and stage-2 PBal files.
                                    Hensu.Men(m).A_BalH(BalNo, mr) = V
                                    Hensu.Men(m).SA_B(BalNo, mr) = VX
                                    Hensu.Men(m).GA_B(BalNo, mr) = VG
                                    ' VA_B(0, 1) decides whether this cell appears in the stage-1
                                    ' PBal files.
                                    Hensu.Men(m).VA_B(BalNo, mr) = VY
                                    Hensu.Men(m).VGA_B(BalNo, mr) = VA

                                    '『隔壁を押さえる部材』に関する処理
                                    PFM.Put_VHanti_Bal1_New(m, mr, X, Bal, V, VX, VY, VG, VA, 0, -1)
                                    Hensu.Men(m).VH_BalH(BalNo, mr) = V
                                    Hensu.Men(m).SVH_B(BalNo, mr) = VX
                                    Hensu.Men(m).GVH_B(BalNo, mr) = VG
                                    Hensu.Men(m).VVH_B(BalNo, mr) = VY
                                    Hensu.Men(m).VGVH_B(BalNo, mr) = VA

                                    PFM.Put_HHanti_Bal1(m, mr, X, Bal_y, V, VX, VY, VG, VA, 1, -1)
                                    Hensu.Men(m).HH_BalH(BalNo, mr) = V
                                    Hensu.Men(m).SHH_B(BalNo, mr) = VX
                                    Hensu.Men(m).GHH_B(BalNo, mr) = VG
                                    Hensu.Men(m).VHH_B(BalNo, mr) = VY
                                    Hensu.Men(m).VGHH_B(BalNo, mr) = VA

                                    PFM.Put_SHanti_Bal1(m, mr, X, Bal_y, V, VX, VY, VG, VA, 1, -1)
                                    Hensu.Men(m).SH_BalH(BalNo, mr) = V
                                    Hensu.Men(m).SSH_B(BalNo, mr) = VX
                                    Hensu.Men(m).GSH_B(BalNo, mr) = VG
                                    Hensu.Men(m).VSH_B(BalNo, mr) = VY
                                    Hensu.Men(m).VGSH_B(BalNo, mr) = VA

                                Else
                                    BalNo = 0
                                    BalX1 = 1

                                    PFM.Put_Kakushitu_Bal1(m, mr, X, Bal, V, VX, VY, VG, VA, BalX1, -1)
                                    Hensu.Men(m).A_BalH(BalNo, mr) = V
                                    Hensu.Men(m).SA_B(BalNo, mr) = VX
                                    Hensu.Men(m).GA_B(BalNo, mr) = VG
                                    Hensu.Men(m).VA_B(BalNo, mr) = VY
                                    Hensu.Men(m).VGA_B(BalNo, mr) = VA

                                    PFM.Put_VHanti_Bal1_New(m, mr, X, Bal, V, VX, VY, VG, VA, BalX1, -1)
                                    Hensu.Men(m).VH_BalH(BalNo, mr) = V
                                    Hensu.Men(m).SVH_B(BalNo, mr) = VX
                                    Hensu.Men(m).GVH_B(BalNo, mr) = VG
                                    Hensu.Men(m).VVH_B(BalNo, mr) = VY
                                    Hensu.Men(m).VGVH_B(BalNo, mr) = VA

                                End If
                            End If

                            ' Codes 3 and 4 also record, in slot 1, the initial ballast (stage mr
                            ' - 1) for this cell. Get_FSBalAtu overwrites Bal, Bal_y and X here,
                            ' so the slot-0 values above must already be stored. x1 = 1 adds the
                            ' excluded-ballast note after the table.
                            If BalRet = 3 Or BalRet = 4 Then
                                x1 = 1
                                BalNo = 1

                                Get_FSBalAtu(m, mr - 1, Bal, Bal_y, X)

                                ' Each slot-1 call passes mr - 1 as the stage, so the stage-0
                                ' geometry is used, but the results are stored under index mr,
                                ' beside this stage's own slot-0 entry.
                                PFM.Put_Kakushitu_Bal1(m, mr - 1, X, Bal, V, VX, VY, VG, VA, 0, -1)
                                ' The CSV writers below read only slot 0, so within this method
                                ' slot-1 values are read only by the PFM routines that take index
                                ' mr.
                                Hensu.Men(m).A_BalH(BalNo, mr) = V
                                Hensu.Men(m).SA_B(BalNo, mr) = VX
                                Hensu.Men(m).GA_B(BalNo, mr) = VG
                                Hensu.Men(m).VA_B(BalNo, mr) = VY
                                Hensu.Men(m).VGA_B(BalNo, mr) = VA

                                PFM.Put_VHanti_Bal1_New(m, mr - 1, X, Bal, V, VX, VY, VG, VA, 0, -1)
                                Hensu.Men(m).VH_BalH(BalNo, mr) = V
                                Hensu.Men(m).SVH_B(BalNo, mr) = VX
                                Hensu.Men(m).GVH_B(BalNo, mr) = VG
                                Hensu.Men(m).VVH_B(BalNo, mr) = VY
                                Hensu.Men(m).VGVH_B(BalNo, mr) = VA

                                PFM.Put_HHanti_Bal1(m, mr - 1, X, Bal_y, V, VX, VY, VG, VA, 1, -1)
                                Hensu.Men(m).HH_BalH(BalNo, mr) = V
                                Hensu.Men(m).SHH_B(BalNo, mr) = VX
                                Hensu.Men(m).GHH_B(BalNo, mr) = VG
                                Hensu.Men(m).VHH_B(BalNo, mr) = VY
                                Hensu.Men(m).VGHH_B(BalNo, mr) = VA

                                PFM.Put_SHanti_Bal1(m, mr - 1, X, Bal_y, V, VX, VY, VG, VA, 1, -1)
                                Hensu.Men(m).SH_BalH(BalNo, mr) = V
                                Hensu.Men(m).SSH_B(BalNo, mr) = VX
                                Hensu.Men(m).GSH_B(BalNo, mr) = VG
                                Hensu.Men(m).VSH_B(BalNo, mr) = VY
                                Hensu.Men(m).VGSH_B(BalNo, mr) = VA
                            End If
                        End If

                    End If
                Next m

                ' The table and its sum both read stage index 1, so they must follow the loop that
                ' fills it.
                If kk > 0 Then PrintLine(kk, "$N1 重量および重心位置")
                Call PFM.Put_VGHyou_Bal_New("調整バラスト投入時", mr, kk)
                ' SB1 holds the adjusting-ballast totals used in the combined summary below.
                SB1 = PFM.Put_VGHyou_Bal_Sum(mr, kk)

                ' The note is printed only when some cell returned code 3 or 4, meaning its slot 1
                ' holds displaced ballast.
                If kk > 0 And x1 = 1 Then
                    PrintLine(kk, "$0  1行.pfm")
                    PrintLine(kk, "00    ※除外されるバラスト")
                End If
            End If

            '   バラストを押える部材
            x1 = 0
            ' The holding-member stage runs whether or not the adjusting stage ran. When the
            ' adjusting stage did run, its index-1 results become the first choice for this
            ' stage's slot 1.
            If ChkOsaAll() = 1 Then


                ' Stage index 2 for holding members. The excluded ballast of its slot 1 comes from
                ' stage 1 or stage 0.
                mr = 2

                ' The stage-2 geometry is prepared before the loop, as for the other stages, so
                ' that Get_FSBalAtu and the Put_* routines in the loop read positions for index 2.
                Call SetHantiorBallastZahyouAll(1, mr)

                For m = 0 To Hensu.MenN - 1
                    If Hensu.Men(m).Type = 1 Or Hensu.Men(m).Type = 4 Then

                        If Not CBool(ChkAAD() = 1 And Hensu.Men(m).Type = 1) Then
                            BalRet = Get_FSBalAtu(m, mr, Bal, Bal_y, X)

                            If BalRet >= 1 Then
                                ' The holding-member stage uses a lower split than the adjusting
                                ' stage (3 rather than 4). Codes above 3 fill only the cell and
                                ' vertical-haunch parts of slot 0, with flag Y2 = 1.
                                If BalRet <= 3 Then
                                    '- 20120419
                                    BalNo = 0
                                    PFM.Put_Kakushitu_Bal1(m, mr, X, Bal, V, VX, VY, VG, VA, 0, -1)
                                    ' A_BalH(0, 2) is the last term of the cumulative height
                                    ' summed in the stage-2 PBal files.
                                    Hensu.Men(m).A_BalH(BalNo, mr) = V
                                    Hensu.Men(m).SA_B(BalNo, mr) = VX
                                    Hensu.Men(m).GA_B(BalNo, mr) = VG
                                    Hensu.Men(m).VA_B(BalNo, mr) = VY
                                    Hensu.Men(m).VGA_B(BalNo, mr) = VA

                                    PFM.Put_VHanti_Bal1_New(m, mr, X, Bal, V, VX, VY, VG, VA, 0, -1)
                                    Hensu.Men(m).VH_BalH(BalNo, mr) = V
                                    Hensu.Men(m).SVH_B(BalNo, mr) = VX
                                    Hensu.Men(m).GVH_B(BalNo, mr) = VG
                                    Hensu.Men(m).VVH_B(BalNo, mr) = VY
                                    Hensu.Men(m).VGVH_B(BalNo, mr) = VA

                                    PFM.Put_HHanti_Bal1(m, mr, X, Bal_y, V, VX, VY, VG, VA, 1, -1)
                                    Hensu.Men(m).HH_BalH(BalNo, mr) = V
                                    Hensu.Men(m).SHH_B(BalNo, mr) = VX
                                    Hensu.Men(m).GHH_B(BalNo, mr) = VG
                                    Hensu.Men(m).VHH_B(BalNo, mr) = VY
                                    Hensu.Men(m).VGHH_B(BalNo, mr) = VA
                                    '-EndOf20120419

                                    PFM.Put_SHanti_Bal1(m, mr, X, Bal_y, V, VX, VY, VG, VA, 1, -1)
                                    Hensu.Men(m).SH_BalH(BalNo, mr) = V
                                    Hensu.Men(m).SSH_B(BalNo, mr) = VX
                                    Hensu.Men(m).GSH_B(BalNo, mr) = VG
                                    Hensu.Men(m).VSH_B(BalNo, mr) = VY
                                    Hensu.Men(m).VGSH_B(BalNo, mr) = VA


                                Else

                                    '- 20120419
                                    ' 押えバラストを算定したに戻す
                                    BalNo = 0
                                    ' Y2 plays the role BalX1 has in the adjusting stage: it is
                                    ' the flag of 1 passed to the cell and vertical-haunch calls
                                    ' on the code-above-3 path.
                                    Dim Y2 As Integer
                                    Y2 = 1
                                    PFM.Put_Kakushitu_Bal1(m, mr, X, Bal, V, VX, VY, VG, VA, Y2, -1)
                                    Hensu.Men(m).A_BalH(BalNo, mr) = V
                                    Hensu.Men(m).SA_B(BalNo, mr) = VX
                                    Hensu.Men(m).GA_B(BalNo, mr) = VG
                                    Hensu.Men(m).VA_B(BalNo, mr) = VY
                                    Hensu.Men(m).VGA_B(BalNo, mr) = VA

                                    PFM.Put_VHanti_Bal1_New(m, mr, X, Bal, V, VX, VY, VG, VA, Y2, -1)
                                    Hensu.Men(m).VH_BalH(BalNo, mr) = V
                                    Hensu.Men(m).SVH_B(BalNo, mr) = VX
                                    Hensu.Men(m).GVH_B(BalNo, mr) = VG
                                    Hensu.Men(m).VVH_B(BalNo, mr) = VY
                                    Hensu.Men(m).VGVH_B(BalNo, mr) = VA

                                    '- EndOf 20120419

                                End If

                                ' For codes 1 to 3, slot 1 also holds the ballast this stage
                                ' displaces, taken from a lower stage.
                                If BalRet <= 3 Then
                                    '   押えバラストと調整バラスト（除外される）
                                    x1 = 1
                                    ' BalNo = 1 stores the displaced ballast beside this stage's
                                    ' own slot-0 entry, under the same index mr.
                                    BalNo = 1
                                    '- 20120419

                                    Dim Y1 As Integer
                                    ' Slot 1 here takes the ballast of the stage just below
                                    ' (adjusting, mr - 1). If that is under 0.0001, it falls back
                                    ' to initial ballast (mr - 2), and Y1 records which stage the
                                    ' geometry routines must use, so that Bal, Bal_y, X and Y1
                                    ' stay consistent.
                                    Get_FSBalAtu(m, mr - 1, Bal, Bal_y, X)
                                    ' For example, if a cell had adjusting ballast 0.3 at stage 1,
                                    ' Y1 becomes 1. If the stage-1 Bal is 0, the cell is read
                                    ' again at stage 0 and Y1 becomes 0.
                                    If Bal < 0.0001 Then
                                        Get_FSBalAtu(m, mr - 2, Bal, Bal_y, X)
                                        Y1 = mr - 2
                                    Else
                                        Y1 = mr - 1
                                    End If

                                    '- End Of  20120419
                                    PFM.Put_Kakushitu_Bal1(m, Y1, X, Bal, V, VX, VY, VG, VA, 0, -1)
                                    ' All four slot-1 calls use Y1, not mr, as their stage, so the
                                    ' displaced ballast is computed with the geometry of the stage
                                    ' it came from.
                                    Hensu.Men(m).A_BalH(BalNo, mr) = V
                                    Hensu.Men(m).SA_B(BalNo, mr) = VX
                                    Hensu.Men(m).GA_B(BalNo, mr) = VG
                                    Hensu.Men(m).VA_B(BalNo, mr) = VY
                                    Hensu.Men(m).VGA_B(BalNo, mr) = VA

                                    PFM.Put_VHanti_Bal1_New(m, Y1, X, Bal, V, VX, VY, VG, VA, 0, -1)
                                    Hensu.Men(m).VH_BalH(BalNo, mr) = V
                                    Hensu.Men(m).SVH_B(BalNo, mr) = VX
                                    Hensu.Men(m).GVH_B(BalNo, mr) = VG
                                    Hensu.Men(m).VVH_B(BalNo, mr) = VY
                                    Hensu.Men(m).VGVH_B(BalNo, mr) = VA

                                    PFM.Put_HHanti_Bal1(m, Y1, X, Bal_y, V, VX, VY, VG, VA, 1, -1)
                                    Hensu.Men(m).HH_BalH(BalNo, mr) = V
                                    Hensu.Men(m).SHH_B(BalNo, mr) = VX
                                    Hensu.Men(m).GHH_B(BalNo, mr) = VG
                                    Hensu.Men(m).VHH_B(BalNo, mr) = VY
                                    Hensu.Men(m).VGHH_B(BalNo, mr) = VA

                                    PFM.Put_SHanti_Bal1(m, Y1, X, Bal_y, V, VX, VY, VG, VA, 1, -1)
                                    Hensu.Men(m).SH_BalH(BalNo, mr) = V
                                    Hensu.Men(m).SSH_B(BalNo, mr) = VX
                                    Hensu.Men(m).GSH_B(BalNo, mr) = VG
                                    Hensu.Men(m).VSH_B(BalNo, mr) = VY
                                    Hensu.Men(m).VGSH_B(BalNo, mr) = VA
                                End If
                            End If


                        End If

                    End If
                Next m

                If kk > 0 Then PrintLine(kk, "$0  1行.pfm")
                ' The table and sum read index 2, which the loop above has just filled for every
                ' holding-member cell.
                Call PFM.Put_VGHyou_Bal_New("バラストを押さえる部材", mr, kk)
                ' SBC holds the holding-member totals used in the combined summary below.
                SBC = PFM.Put_VGHyou_Bal_Sum(mr, kk)

                If kk > 0 And x1 = 1 Then
                    PrintLine(kk, "$0  1行.pfm")
                    PrintLine(kk, "00    ※は除外されるバラスト")
                End If
            End If
            ' SBSum is filled from whichever of the adjusting ballast (SB1) and the holding
            ' members (SBC) exist, or from both combined. The two unit values SB.BalTan and
            ' SB.OsaTan go with their own volumes.
            If ChkSBAll() = 1 And ChkOsaAll() = 0 Then
                ' When ChkSBAll and ChkOsaAll each return 0 or 1, exactly one of these branches
                ' matches, because the enclosing If has already excluded the case where both are
                ' 0.
                PFM.Put_WWXYZ1("", 0, SB1.V, SB1.VG, SB.BalTan, SBSum.W, SBSum.WG, kk)
            ElseIf ChkSBAll() = 0 And ChkOsaAll() = 1 Then
                PFM.Put_WWXYZ1("", 0, SBC.V, SBC.VG, SB.OsaTan, SBSum.W, SBSum.WG, kk)
            ElseIf ChkSBAll() = 1 And ChkOsaAll() = 1 Then
                ' Put_WWXYZ2 takes both volume and moment pairs, each with its own unit value, and
                ' returns a single combined W and WG in SBSum.
                PFM.Put_WWXYZ2("調整バラスト(押さえる部材含む)", 0, SB1.V, SB1.VG, SB.BalTan, SBC.V, SBC.VG, SB.OsaTan, SBSum.W, SBSum.WG, kk)
            End If
            ' Adds the adjusting-ballast weight and moment (SBSum) to the stage-2 totals to give
            ' stage 3. Stage 2 is already a copy of stage 0 when there was no initial ballast.
            Call PFM.Put_GHosei1("調整バラスト分補正", KSumAll(2).W, SBSum.W, KSumAll(2).WG, SBSum.WG, KSumAll(3).W, KSumAll(3).WG, KSumAll(3).G, kk)
            ' Stage 3 repeats the draft, buoyancy, GC and GM sequence a third time. As at stage 0,
            ' every stage-3 output goes to kk, so it reaches the report when one is written.
            Result(3).W = KSumAll(3).W
            Result(3).G = KSumAll(3).G
            If kk > 0 Then PrintLine(kk, "$0  1行.pfm")
            If kk > 0 Then PrintLine(kk, "$N1 きっ水")
            Result(3).D = PFM.Put_Kissui(KSumAll(3).W, KSumAll(3).WG, kk)
            If kk > 0 Then PrintLine(kk, "$0  1行.pfm")
            Result(3).KangenFlg = PFM.Put_KangenCheck(Result(3).D, Result(3).Kangen, kk)
            If Result(3).KangenFlg <> 0 And kk > 0 Then PrintLine(kk, "$0  1行.pfm")
            Result(3).SuetukeFlg = PFM.Put_SuetukeCheck(Result(3).D, Result(3).Suetuke, kk)
            If Result(3).SuetukeFlg <> 0 And kk > 0 Then PrintLine(kk, "$0  1行.pfm")

            If kk > 0 Then PrintLine(kk, "$N1 浮心位置")
            PFM.Put_C(Result(3).D, KSumC(3), kk)
            Result(3).C = KSumC(3).G
            Result(3).GCFlg = PFM.Put_GCLimitCheck(Result(3).G, Result(3).C, kk)
            '   浮遊時の安定計算（償却を含む）
            If kk > 0 Then PrintLine(kk, "$N1 浮遊時の安定")
            ' Unlike the stage 0 and 2 calls, this passes 1 as the second argument; MS feeds the
            ' stage-3 GM check on the next line.
            MS = PFM.Put_2JiMoment(kk, 1)
            Result(3).GMFlg = PFM.Put_GM005dCheck(Result(3).D, MS, KSumAll(3), KSumC(3), Result(3).GM, Result(3).D005, kk)

        Else
            ' Without adjusting ballast, stage 3 takes the latest stage that exists, so callers
            ' can always read index 3 as the final state.
            If ChkFBAll() > 0 Then
                ' Result and KSumAll are copied whole, so every field of stage 3, including the
                ' flags and GM, equals the copied stage.
                Result(3) = Result(2)
                KSumAll(3) = KSumAll(2)
            Else
                ' With neither initial nor adjusting ballast, stage 3 is the pre-ballast state.
                ' Stage 2 was already copied from stage 0 in that case, so either source gives the
                ' same numbers.
                Result(3) = Result(0)
                KSumAll(3) = KSumAll(0)
            End If
        End If

        ' The report file is closed once, after every stage. No PFM routine is passed kk after
        ' this point.
        FileClose(PrnNo)


        ' All the CSV coordinate files are written only on a report run. This method does not open
        ' them otherwise, so any files from an earlier run stay as they were.
        If InputSw > 0 Then
            Dim i2 As Integer

            ' Atesuu holds the current member's point count N and bounds every j loop over that
            ' member's point arrays.
            Dim Atesuu As Integer
            Dim strTitle As String

            Dim Temp As Integer
            ' TakasaFlg and HTakasa choose the top Z of a cell row: YTakasa or KTakasa through
            ' ChkYusui in the unballasted files, or Tei plus summed ballast heights in the PBal
            ' files.
            Dim TakasaFlg As Integer
            Dim HTakasa As Double
            Dim HHanti_B As Double

            ' WHi is the top Z of a footing block, or the haunch height added to Sen for a
            ' footing-haunch block.
            Dim WHi As Double


            '   二次元座標ファイル出力　20130708
            i2 = FreeFile()
            ' The file is overwritten on each run; each cell's outline and its X, Y and joint
            ' haunch points are written as separate blocks of N rows.
            FileOpen(i2, Hensu.BRINERIA_PATH + "\KPCSV.CSV", OpenMode.Output)

            For i = 0 To Hensu.MenN - 1
                If Hensu.Men(i).Type = 1 Or Hensu.Men(i).Type = 4 Then

                    If Hensu.Men(i).Type = 1 Then
                        ' A Type 4 cell's title takes the land-side suffix when ZoAA is 1,
                        ' otherwise the sea-side suffix. The later files use TitleUR(ZoAA) for the
                        ' suffix instead.
                        strTitle = "隔室" & CStr(Hensu.Men(i).KNo)
                    ElseIf Hensu.Men(i).Type = 4 Then
                        If Hensu.Men(i).ZoAA = 1 Then
                            strTitle = "隔室" & CStr(Hensu.Men(i).KNo) & "'陸側"
                        Else
                            strTitle = "隔室" & CStr(Hensu.Men(i).KNo) & "'海側"
                        End If
                    End If

                    '矩形構成点出力
                    Atesuu = Hensu.Men(i).N
                    ' The column header is repeated before every block, so each block can be read
                    ' on its own.
                    PrintLine(i2, "矩形構成点,点番号,X,Y")
                    For j = 0 To Atesuu - 1
                        ' Point numbers are written 1-based (j + 1) while the arrays are 0-based,
                        ' so the row numbered 3 in a block is P(2).
                        PrintLine(i2, strTitle & "," & CStr(j + 1) & "," & Hensu.Men(i).P(j).X & "," & Hensu.Men(i).P(j).Y)
                    Next j

                    'ここから20130710
                    'X軸ハンチ
                    PrintLine(i2, "X軸ハンチ,点番号,X,Y")
                    ' XH, YH and SH are walked with the same j and the same bound N as P, so each
                    ' must hold at least N points for these loops.
                    For j = 0 To Atesuu - 1
                        PrintLine(i2, strTitle & "," & CStr(j + 1) & "," & Hensu.Men(i).XH(j).X & "," & Hensu.Men(i).XH(j).Y)
                    Next j

                    'Y軸ハンチ
                    PrintLine(i2, "Y軸ハンチ,点番号,X,Y")
                    For j = 0 To Atesuu - 1
                        PrintLine(i2, strTitle & "," & CStr(j + 1) & "," & Hensu.Men(i).YH(j).X & "," & Hensu.Men(i).YH(j).Y)
                    Next j

                    '接合ハンチ
                    PrintLine(i2, "接合ハンチ,点番号,X,Y")
                    For j = 0 To Atesuu - 1
                        PrintLine(i2, strTitle & "," & CStr(j + 1) & "," & Hensu.Men(i).SH(j).X & "," & Hensu.Men(i).SH(j).Y)
                    Next j
                    'ここまで20130710
                End If
            Next i

            'フーチング
            '矩形構成点出力
            For i = 0 To Hensu.MenN - 1
                ' Only the outline points of Type 3 members (footing haunches) go into this file,
                ' with no Z values.
                If Hensu.Men(i).Type = 3 Then 'フーチングの場合


                    ' TitleUR is indexed by Zo here, whereas the cell titles in the later files
                    ' index it by ZoAA.
                    strTitle = "フーチングハンチ" & TitleUR(Hensu.Men(i).Zo)
                    Atesuu = Hensu.Men(i).N

                    ' The footing-haunch block has only the outline header. No X, Y or
                    ' joint-haunch sub-blocks are written for Type 3.
                    PrintLine(i2, "矩形構成点,点番号,X,Y")
                    For j = 0 To Atesuu - 1
                        PrintLine(i2, strTitle & "," & CStr(j + 1) & "," & Hensu.Men(i).P(j).X & "," & Hensu.Men(i).P(j).Y)
                    Next j

                End If
            Next i

            FileClose(i2)
            '   Ｐｃｓｖファイル　20130708ここまで

            '   二次元座標ファイル出力　20130712

            Temp = 0
            ' Temp is the number of Type 1 and Type 4 cells. It is written as the room count in
            ' the next three files, each of which writes one block per such cell.
            For i = 0 To Hensu.MenN - 1
                If Hensu.Men(i).Type = 1 Or Hensu.Men(i).Type = 4 Then
                    Temp = Temp + 1
                End If
            Next i


            i2 = FreeFile()
            ' This file holds, in order: the two header lines, one block per cell, the body, the
            ' footing count line, the footings and the footing haunches. A reader must take the
            ' blocks in that sequence.
            FileOpen(i2, Hensu.BRINERIA_PATH + "\隔壁P.CSV", OpenMode.Output)

            ' The leading number on the first line identifies the file kind: 0 for cells, 1 for
            ' horizontal haunches, 2 for vertical haunches and 3 for joint haunches.
            PrintLine(i2, CStr(0) & ",隔室")
            ' Temp counts only Type 1 and Type 4 members. The body and footing blocks that follow
            ' are not part of this count.
            PrintLine(i2, CStr(Temp) & ",室数")

            For i = 0 To Hensu.MenN - 1
                If Hensu.Men(i).Type = 1 Or Hensu.Men(i).Type = 4 Then

                    If Hensu.Men(i).Type = 1 Then
                        strTitle = "隔室" & CStr(Hensu.Men(i).KNo)
                    ElseIf Hensu.Men(i).Type = 4 Then
                        strTitle = "隔室" & CStr(Hensu.Men(i).KNo) & TitleUR(Hensu.Men(i).ZoAA)
                    End If

                    ' Each cell block is a centroid header and row, a line giving N and the column
                    ' names, then the point rows, so a reader can use N to know how many rows
                    ' follow.
                    PrintLine(i2, "重心位置,X,Y,Z")
                    PrintLine(i2, "重心位置," & Hensu.Men(i).GA.X & "," & Hensu.Men(i).GA.Y & "," & Hensu.Men(i).GA.Z)
                    PrintLine(i2, CStr(Hensu.Men(i).N) & ",点番号,X,Y,Z1,Z2")

                    ' A cell for which ChkYusui returns 1 is given YTakasa as its height; every
                    ' other cell gets KTakasa.
                    TakasaFlg = ChkYusui(Hensu.Men(i).VNo, Hensu.Men(i).HNo)
                    If TakasaFlg = 1 Then
                        HTakasa = Hensu.YTakasa
                    Else
                        HTakasa = Hensu.KTakasa
                    End If


                    ' Points are written in a shape-dependent sequence, not in index order: 4
                    ' points as 1,2,4,3; Zo 4 as 1,2,3; Zo 5 as 1,3,2; otherwise 5 points as
                    ' 1,2,5,4,3. Readers take rows in file order, so keep these sequences matched
                    ' with the point counts.
                    If Hensu.Men(i).Zo <= 3 Then

                        ' Z1 is Atu.Tei for every cell point and Z2 is the cell height chosen
                        ' above, so each row spans from Tei to that height at the point's X and Y.
                        PrintLine(i2, strTitle & ",①," & Hensu.Men(i).P(0).X & "," & Hensu.Men(i).P(0).Y & "," & Hensu.Atu.Tei & "," & HTakasa)
                        PrintLine(i2, strTitle & ",②," & Hensu.Men(i).P(1).X & "," & Hensu.Men(i).P(1).Y & "," & Hensu.Atu.Tei & "," & HTakasa)
                        PrintLine(i2, strTitle & ",④," & Hensu.Men(i).P(3).X & "," & Hensu.Men(i).P(3).Y & "," & Hensu.Atu.Tei & "," & HTakasa)
                        PrintLine(i2, strTitle & ",③," & Hensu.Men(i).P(2).X & "," & Hensu.Men(i).P(2).Y & "," & Hensu.Atu.Tei & "," & HTakasa)

                    ElseIf Hensu.Men(i).Zo = 4 Then
                        PrintLine(i2, strTitle & ",①," & Hensu.Men(i).P(0).X & "," & Hensu.Men(i).P(0).Y & "," & Hensu.Atu.Tei & "," & HTakasa)
                        PrintLine(i2, strTitle & ",②," & Hensu.Men(i).P(1).X & "," & Hensu.Men(i).P(1).Y & "," & Hensu.Atu.Tei & "," & HTakasa)
                        PrintLine(i2, strTitle & ",③," & Hensu.Men(i).P(2).X & "," & Hensu.Men(i).P(2).Y & "," & Hensu.Atu.Tei & "," & HTakasa)
                    ElseIf Hensu.Men(i).Zo = 5 Then
                        PrintLine(i2, strTitle & ",①," & Hensu.Men(i).P(0).X & "," & Hensu.Men(i).P(0).Y & "," & Hensu.Atu.Tei & "," & HTakasa)
                        PrintLine(i2, strTitle & ",③," & Hensu.Men(i).P(2).X & "," & Hensu.Men(i).P(2).Y & "," & Hensu.Atu.Tei & "," & HTakasa)
                        PrintLine(i2, strTitle & ",②," & Hensu.Men(i).P(1).X & "," & Hensu.Men(i).P(1).Y & "," & Hensu.Atu.Tei & "," & HTakasa)
                    Else
                        ' This branch also catches Zo values above 5 and reads P(4), so those
                        ' cells need at least five points.
                        PrintLine(i2, strTitle & ",①," & Hensu.Men(i).P(0).X & "," & Hensu.Men(i).P(0).Y & "," & Hensu.Atu.Tei & "," & HTakasa)
                        PrintLine(i2, strTitle & ",②," & Hensu.Men(i).P(1).X & "," & Hensu.Men(i).P(1).Y & "," & Hensu.Atu.Tei & "," & HTakasa)
                        PrintLine(i2, strTitle & ",⑤," & Hensu.Men(i).P(4).X & "," & Hensu.Men(i).P(4).Y & "," & Hensu.Atu.Tei & "," & HTakasa)
                        PrintLine(i2, strTitle & ",④," & Hensu.Men(i).P(3).X & "," & Hensu.Men(i).P(3).Y & "," & Hensu.Atu.Tei & "," & HTakasa)
                        PrintLine(i2, strTitle & ",③," & Hensu.Men(i).P(2).X & "," & Hensu.Men(i).P(2).Y & "," & Hensu.Atu.Tei & "," & HTakasa)

                    End If

                End If
            Next i

            '甲板
            For i = 0 To Hensu.MenN - 1
                ' Only the Type 0 member with Zo 1 is written as the body, spanning Z 0 to
                ' KTakasa.
                If Hensu.Men(i).Type = 0 And Hensu.Men(i).Zo = 1 Then
                    ' The body block uses kind number 1. Its point rows begin with a comma, which
                    ' leaves the title column empty.
                    PrintLine(i2, CStr(1) & ",堤体")
                    PrintLine(i2, "重心位置,X,Y,Z")
                    PrintLine(i2, "重心位置," & Hensu.Men(i).GA.X & "," & Hensu.Men(i).GA.Y & "," & Hensu.Men(i).GA.Z)
                    PrintLine(i2, CStr(Hensu.Men(i).N) & ",点番号,X,Y,Z1,Z2")
                    ' Z1 = 0 and Z2 = KTakasa, so the body spans from the base up to KTakasa,
                    ' independent of Tei.
                    PrintLine(i2, ",①," & Hensu.Men(i).P(0).X & "," & Hensu.Men(i).P(0).Y & "," & CStr(0) & "," & CStr(Hensu.KTakasa))
                    PrintLine(i2, ",②," & Hensu.Men(i).P(1).X & "," & Hensu.Men(i).P(1).Y & "," & CStr(0) & "," & CStr(Hensu.KTakasa))
                    PrintLine(i2, ",④," & Hensu.Men(i).P(3).X & "," & Hensu.Men(i).P(3).Y & "," & CStr(0) & "," & CStr(Hensu.KTakasa))
                    PrintLine(i2, ",③," & Hensu.Men(i).P(2).X & "," & Hensu.Men(i).P(2).Y & "," & CStr(0) & "," & CStr(Hensu.KTakasa))
                End If
            Next i

            'フーチング
            If GetFuType(0) < 0 And GetFuType(1) < 0 Then   'フーチングなし
                ' A negative GetFuType marks a side without a footing, as the branch comments
                ' state. The count written (0, 2 or 1) tells the reader how many footing blocks
                ' follow.
                PrintLine(i2, CStr(0) & ",フーチングなし")

            ElseIf GetFuType(0) >= 0 And GetFuType(1) >= 0 Then   'フーチング両側

                ' Both footings present writes 2. The Else covers the case where exactly one
                ' GetFuType is negative, and writes 1.
                PrintLine(i2, CStr(2) & ",フーチング両側あり")

            Else
                '片側

                PrintLine(i2, CStr(1) & ",フーチング片側あり")

            End If

            ' Zo 0 is the sea-side footing with height UFu.Sen; any other Zo is land side with
            ' RFu.Sen. Every footing runs from Z 0 to that height.
            For i = 0 To Hensu.MenN - 1
                ' Each Type 2 member gives a block headed by kind number 4, written before its
                ' centroid lines.
                If Hensu.Men(i).Type = 2 Then   'フーチングの場合
                    If Hensu.Men(i).Zo = 0 Then
                        PrintLine(i2, CStr(4) & ",フーチング海側")
                        WHi = Hensu.UFu.Sen
                    Else
                        PrintLine(i2, CStr(4) & ",フーチング陸側")
                        WHi = Hensu.RFu.Sen
                    End If

                    PrintLine(i2, "重心位置,X,Y,Z")
                    ' The centroid row uses GA as in the cell blocks, but the point rows span Z 0
                    ' to WHi instead of starting at Tei.
                    PrintLine(i2, "重心位置," & Hensu.Men(i).GA.X & "," & Hensu.Men(i).GA.Y & "," & Hensu.Men(i).GA.Z)
                    PrintLine(i2, CStr(Hensu.Men(i).N) & ",点番号,X,Y,Z1,Z2")
                    PrintLine(i2, ",①," & Hensu.Men(i).P(0).X & "," & Hensu.Men(i).P(0).Y & "," & CStr(0) & "," & CStr(WHi))
                    PrintLine(i2, ",②," & Hensu.Men(i).P(1).X & "," & Hensu.Men(i).P(1).Y & "," & CStr(0) & "," & CStr(WHi))
                    PrintLine(i2, ",④," & Hensu.Men(i).P(3).X & "," & Hensu.Men(i).P(3).Y & "," & CStr(0) & "," & CStr(WHi))
                    PrintLine(i2, ",③," & Hensu.Men(i).P(2).X & "," & Hensu.Men(i).P(2).Y & "," & CStr(0) & "," & CStr(WHi))
                End If
            Next i

            ' Footing haunches (Type 3) are written last, after all footings.
            For i = 0 To Hensu.MenN - 1
                If Hensu.Men(i).Type = 3 Then
                    'フーチングハンチpcsvh用


                    PrintLine(i2, "重心位置,X,Y,Z")
                    PrintLine(i2, "重心位置," & Hensu.Men(i).GA.X & "," & Hensu.Men(i).GA.Y & "," & Hensu.Men(i).GA.Z)
                    ' Unlike the footing block, the N line here comes before the kind-number line
                    ' and names a single Z column, because each haunch point carries one height.
                    PrintLine(i2, CStr(Hensu.Men(i).N) & ",点番号,X,Y,Z")
                    If Hensu.Men(i).Zo = 0 Then
                        PrintLine(i2, CStr(5) & ",フーチングハンチ海側")
                        'WHi = UFu.Hanti の0.0001は適当
                        If 0.0001 < (Hensu.UFu.Tuke - Hensu.UFu.Sen) Then
                            WHi = Hensu.UFu.Tuke - Hensu.UFu.Sen
                        Else
                            WHi = Hensu.UFu.Hanti
                        End If
                        ' On the sea side, points ① and ② sit at the haunch top and ④ and ③ sit at
                        ' Sen.
                        PrintLine(i2, ",①," & Hensu.Men(i).P(0).X & "," & Hensu.Men(i).P(0).Y & "," & CStr(Hensu.UFu.Sen + WHi))
                        PrintLine(i2, ",②," & Hensu.Men(i).P(1).X & "," & Hensu.Men(i).P(1).Y & "," & CStr(Hensu.UFu.Sen + WHi))

                        PrintLine(i2, ",④," & Hensu.Men(i).P(3).X & "," & Hensu.Men(i).P(3).Y & "," & CStr(Hensu.UFu.Sen))
                        PrintLine(i2, ",③," & Hensu.Men(i).P(2).X & "," & Hensu.Men(i).P(2).Y & "," & CStr(Hensu.UFu.Sen))

                    Else
                        PrintLine(i2, CStr(5) & ",フーチングハンチ陸側")
                        ' The land side mirrors the sea side: points ④ and ③ are at the top (Sen +
                        ' WHi) and ① and ② at Sen. This is the reverse of the sea-side block
                        ' above.
                        If 0.0001 < (Hensu.RFu.Tuke - Hensu.RFu.Sen) Then
                            ' For example, Sen 2.0 and Tuke 2.0 differ by 0, which is not above
                            ' 0.0001, so WHi falls back to RFu.Hanti.
                            WHi = Hensu.RFu.Tuke - Hensu.RFu.Sen
                        Else
                            WHi = Hensu.RFu.Hanti
                        End If
                        PrintLine(i2, ",④," & Hensu.Men(i).P(3).X & "," & Hensu.Men(i).P(3).Y & "," & CStr(Hensu.RFu.Sen + WHi))
                        PrintLine(i2, ",③," & Hensu.Men(i).P(2).X & "," & Hensu.Men(i).P(2).Y & "," & CStr(Hensu.RFu.Sen + WHi))

                        PrintLine(i2, ",①," & Hensu.Men(i).P(0).X & "," & Hensu.Men(i).P(0).Y & "," & CStr(Hensu.RFu.Sen))
                        PrintLine(i2, ",②," & Hensu.Men(i).P(1).X & "," & Hensu.Men(i).P(1).Y & "," & CStr(Hensu.RFu.Sen))

                    End If


                End If
            Next i

            FileClose(i2)


            '================================= 水平ハンチ P.CSV
            i2 = FreeFile()
            FileOpen(i2, Hensu.BRINERIA_PATH + "\水平ハンチP.CSV", OpenMode.Output)

            ' The file is headed by kind number 1. Temp still holds the Type 1 and Type 4 count
            ' taken for the cell file.
            PrintLine(i2, CStr(1) & ",水平ハンチ")
            PrintLine(i2, CStr(Temp) & ",室数")

            For i = 0 To Hensu.MenN - 1
                If Hensu.Men(i).Type = 1 Or Hensu.Men(i).Type = 4 Then

                    If Hensu.Men(i).Type = 1 Then
                        strTitle = "水平ハンチ" & CStr(Hensu.Men(i).KNo)
                    ElseIf Hensu.Men(i).Type = 4 Then
                        strTitle = "水平ハンチ" & CStr(Hensu.Men(i).KNo) & TitleUR(Hensu.Men(i).ZoAA)
                    End If

                    PrintLine(i2, "重心位置,X,Y,Z")
                    ' The centroid row uses GHH, the horizontal-haunch centroid, rather than the
                    ' cell's GA.
                    PrintLine(i2, "重心位置," & Hensu.Men(i).GHH.X & "," & Hensu.Men(i).GHH.Y & "," & Hensu.Men(i).GHH.Z)

                    ' Each side is written as four rows, two haunch-edge points at Tei + Hanti and
                    ' two joint points at Tei, so the number of sides matches the point count on
                    ' the header line.
                    If Hensu.Men(i).Zo <= 3 Then
                        ' Each side takes four rows, so this shape gives 4 × 4 = 16 rows. Zo 4 and
                        ' 5 give 3 × 4 = 12, and Zo 6 and the Else give 5 × 4 = 20.
                        PrintLine(i2, CStr(4) & ",点番号,X,Y,Z")
                        ' In this shape, XH points form the right and left sides and YH points the
                        ' top and bottom. Each side closes with two SH points taken in reverse
                        ' order.
                        PrintLine(i2, strTitle & "右,①XH," & Hensu.Men(i).XH(0).X & "," & Hensu.Men(i).XH(0).Y & "," & CStr(Hensu.Atu.Tei + Hensu.Atu.Hanti))
                        PrintLine(i2, strTitle & "右,②XH," & Hensu.Men(i).XH(1).X & "," & Hensu.Men(i).XH(1).Y & "," & CStr(Hensu.Atu.Tei + Hensu.Atu.Hanti))
                        PrintLine(i2, strTitle & "右,②SH," & Hensu.Men(i).SH(1).X & "," & Hensu.Men(i).SH(1).Y & "," & CStr(Hensu.Atu.Tei))
                        PrintLine(i2, strTitle & "右,①SH," & Hensu.Men(i).SH(0).X & "," & Hensu.Men(i).SH(0).Y & "," & CStr(Hensu.Atu.Tei))

                        PrintLine(i2, strTitle & "上,②YH," & Hensu.Men(i).YH(1).X & "," & Hensu.Men(i).YH(1).Y & "," & CStr(Hensu.Atu.Tei + Hensu.Atu.Hanti))
                        PrintLine(i2, strTitle & "上,④YH," & Hensu.Men(i).YH(3).X & "," & Hensu.Men(i).YH(3).Y & "," & CStr(Hensu.Atu.Tei + Hensu.Atu.Hanti))
                        PrintLine(i2, strTitle & "上,④SH," & Hensu.Men(i).SH(3).X & "," & Hensu.Men(i).SH(3).Y & "," & CStr(Hensu.Atu.Tei))
                        PrintLine(i2, strTitle & "上,②SH," & Hensu.Men(i).SH(1).X & "," & Hensu.Men(i).SH(1).Y & "," & CStr(Hensu.Atu.Tei))

                        PrintLine(i2, strTitle & "左,④XH," & Hensu.Men(i).XH(3).X & "," & Hensu.Men(i).XH(3).Y & "," & CStr(Hensu.Atu.Tei + Hensu.Atu.Hanti))
                        PrintLine(i2, strTitle & "左,③XH," & Hensu.Men(i).XH(2).X & "," & Hensu.Men(i).XH(2).Y & "," & CStr(Hensu.Atu.Tei + Hensu.Atu.Hanti))
                        PrintLine(i2, strTitle & "左,③SH," & Hensu.Men(i).SH(2).X & "," & Hensu.Men(i).SH(2).Y & "," & CStr(Hensu.Atu.Tei))
                        PrintLine(i2, strTitle & "左,④SH," & Hensu.Men(i).SH(3).X & "," & Hensu.Men(i).SH(3).Y & "," & CStr(Hensu.Atu.Tei))

                        PrintLine(i2, strTitle & "下,①YH," & Hensu.Men(i).YH(0).X & "," & Hensu.Men(i).YH(0).Y & "," & CStr(Hensu.Atu.Tei + Hensu.Atu.Hanti))
                        PrintLine(i2, strTitle & "下,③YH," & Hensu.Men(i).YH(2).X & "," & Hensu.Men(i).YH(2).Y & "," & CStr(Hensu.Atu.Tei + Hensu.Atu.Hanti))
                        PrintLine(i2, strTitle & "下,③SH," & Hensu.Men(i).SH(2).X & "," & Hensu.Men(i).SH(2).Y & "," & CStr(Hensu.Atu.Tei))
                        PrintLine(i2, strTitle & "下,①SH," & Hensu.Men(i).SH(0).X & "," & Hensu.Men(i).SH(0).Y & "," & CStr(Hensu.Atu.Tei))

                    ElseIf Hensu.Men(i).Zo = 4 Then
                        ' Zo 4 writes right, top and bottom sides with no left side. Its top side
                        ' pairs YH(1) with XH(2).
                        PrintLine(i2, CStr(3) & ",点番号,X,Y,Z")

                        PrintLine(i2, strTitle & "右,①XH," & Hensu.Men(i).XH(0).X & "," & Hensu.Men(i).XH(0).Y & "," & CStr(Hensu.Atu.Tei + Hensu.Atu.Hanti))
                        PrintLine(i2, strTitle & "右,②XH," & Hensu.Men(i).XH(1).X & "," & Hensu.Men(i).XH(1).Y & "," & CStr(Hensu.Atu.Tei + Hensu.Atu.Hanti))
                        PrintLine(i2, strTitle & "右,②SH," & Hensu.Men(i).SH(1).X & "," & Hensu.Men(i).SH(1).Y & "," & CStr(Hensu.Atu.Tei))
                        PrintLine(i2, strTitle & "右,①SH," & Hensu.Men(i).SH(0).X & "," & Hensu.Men(i).SH(0).Y & "," & CStr(Hensu.Atu.Tei))

                        PrintLine(i2, strTitle & "上,②YH," & Hensu.Men(i).YH(1).X & "," & Hensu.Men(i).YH(1).Y & "," & CStr(Hensu.Atu.Tei + Hensu.Atu.Hanti))
                        PrintLine(i2, strTitle & "上,③XH," & Hensu.Men(i).XH(2).X & "," & Hensu.Men(i).XH(2).Y & "," & CStr(Hensu.Atu.Tei + Hensu.Atu.Hanti))
                        PrintLine(i2, strTitle & "上,③SH," & Hensu.Men(i).SH(2).X & "," & Hensu.Men(i).SH(2).Y & "," & CStr(Hensu.Atu.Tei))
                        PrintLine(i2, strTitle & "上,②SH," & Hensu.Men(i).SH(1).X & "," & Hensu.Men(i).SH(1).Y & "," & CStr(Hensu.Atu.Tei))

                        PrintLine(i2, strTitle & "下,①YH," & Hensu.Men(i).YH(0).X & "," & Hensu.Men(i).YH(0).Y & "," & CStr(Hensu.Atu.Tei + Hensu.Atu.Hanti))
                        PrintLine(i2, strTitle & "下,③YH," & Hensu.Men(i).YH(2).X & "," & Hensu.Men(i).YH(2).Y & "," & CStr(Hensu.Atu.Tei + Hensu.Atu.Hanti))
                        PrintLine(i2, strTitle & "下,③SH," & Hensu.Men(i).SH(2).X & "," & Hensu.Men(i).SH(2).Y & "," & CStr(Hensu.Atu.Tei))
                        PrintLine(i2, strTitle & "下,①SH," & Hensu.Men(i).SH(0).X & "," & Hensu.Men(i).SH(0).Y & "," & CStr(Hensu.Atu.Tei))

                    ElseIf Hensu.Men(i).Zo = 5 Then
                        ' Zo 5 writes top, left and bottom sides with no right side.
                        PrintLine(i2, CStr(3) & ",点番号,X,Y,Z")
                        PrintLine(i2, strTitle & "上,①XH," & Hensu.Men(i).XH(0).X & "," & Hensu.Men(i).XH(0).Y & "," & CStr(Hensu.Atu.Tei + Hensu.Atu.Hanti))
                        PrintLine(i2, strTitle & "上,③YH," & Hensu.Men(i).YH(2).X & "," & Hensu.Men(i).YH(2).Y & "," & CStr(Hensu.Atu.Tei + Hensu.Atu.Hanti))
                        PrintLine(i2, strTitle & "上,③SH," & Hensu.Men(i).SH(2).X & "," & Hensu.Men(i).SH(2).Y & "," & CStr(Hensu.Atu.Tei))
                        PrintLine(i2, strTitle & "上,①SH," & Hensu.Men(i).SH(0).X & "," & Hensu.Men(i).SH(0).Y & "," & CStr(Hensu.Atu.Tei))

                        PrintLine(i2, strTitle & "左,③XH," & Hensu.Men(i).XH(2).X & "," & Hensu.Men(i).XH(2).Y & "," & CStr(Hensu.Atu.Tei + Hensu.Atu.Hanti))
                        PrintLine(i2, strTitle & "左,②XH," & Hensu.Men(i).XH(1).X & "," & Hensu.Men(i).XH(1).Y & "," & CStr(Hensu.Atu.Tei + Hensu.Atu.Hanti))
                        PrintLine(i2, strTitle & "左,②SH," & Hensu.Men(i).SH(1).X & "," & Hensu.Men(i).SH(1).Y & "," & CStr(Hensu.Atu.Tei))
                        PrintLine(i2, strTitle & "左,③SH," & Hensu.Men(i).SH(2).X & "," & Hensu.Men(i).SH(2).Y & "," & CStr(Hensu.Atu.Tei))

                        PrintLine(i2, strTitle & "下,②YH," & Hensu.Men(i).YH(1).X & "," & Hensu.Men(i).YH(1).Y & "," & CStr(Hensu.Atu.Tei + Hensu.Atu.Hanti))
                        PrintLine(i2, strTitle & "下,①YH," & Hensu.Men(i).YH(0).X & "," & Hensu.Men(i).YH(0).Y & "," & CStr(Hensu.Atu.Tei + Hensu.Atu.Hanti))
                        PrintLine(i2, strTitle & "下,①SH," & Hensu.Men(i).SH(0).X & "," & Hensu.Men(i).SH(0).Y & "," & CStr(Hensu.Atu.Tei))
                        PrintLine(i2, strTitle & "下,②SH," & Hensu.Men(i).SH(1).X & "," & Hensu.Men(i).SH(1).Y & "," & CStr(Hensu.Atu.Tei))

                    ElseIf Hensu.Men(i).Zo = 6 Then
                        ' Zo 6 writes five sides, with the 斜 side between points ⑤ and ④ placed
                        ' after the top.
                        PrintLine(i2, CStr(5) & ",点番号,X,Y,Z")

                        PrintLine(i2, strTitle & "右,①XH," & Hensu.Men(i).XH(0).X & "," & Hensu.Men(i).XH(0).Y & "," & CStr(Hensu.Atu.Tei + Hensu.Atu.Hanti))
                        PrintLine(i2, strTitle & "右,②XH," & Hensu.Men(i).XH(1).X & "," & Hensu.Men(i).XH(1).Y & "," & CStr(Hensu.Atu.Tei + Hensu.Atu.Hanti))
                        PrintLine(i2, strTitle & "右,②SH," & Hensu.Men(i).SH(1).X & "," & Hensu.Men(i).SH(1).Y & "," & CStr(Hensu.Atu.Tei))
                        PrintLine(i2, strTitle & "右,①SH," & Hensu.Men(i).SH(0).X & "," & Hensu.Men(i).SH(0).Y & "," & CStr(Hensu.Atu.Tei))

                        PrintLine(i2, strTitle & "上,②YH," & Hensu.Men(i).YH(1).X & "," & Hensu.Men(i).YH(1).Y & "," & CStr(Hensu.Atu.Tei + Hensu.Atu.Hanti))
                        PrintLine(i2, strTitle & "上,⑤YH," & Hensu.Men(i).YH(4).X & "," & Hensu.Men(i).YH(4).Y & "," & CStr(Hensu.Atu.Tei + Hensu.Atu.Hanti))
                        PrintLine(i2, strTitle & "上,⑤SH," & Hensu.Men(i).SH(4).X & "," & Hensu.Men(i).SH(4).Y & "," & CStr(Hensu.Atu.Tei))
                        PrintLine(i2, strTitle & "上,②SH," & Hensu.Men(i).SH(1).X & "," & Hensu.Men(i).SH(1).Y & "," & CStr(Hensu.Atu.Tei))


                        '**********20140220
                        PrintLine(i2, strTitle & "斜,⑤XH," & Hensu.Men(i).XH(4).X & "," & Hensu.Men(i).XH(4).Y & "," & CStr(Hensu.Atu.Tei + Hensu.Atu.Hanti)) '斜
                        PrintLine(i2, strTitle & "斜,④YH," & Hensu.Men(i).YH(3).X & "," & Hensu.Men(i).YH(3).Y & "," & CStr(Hensu.Atu.Tei + Hensu.Atu.Hanti)) '斜
                        PrintLine(i2, strTitle & "斜,④SH," & Hensu.Men(i).SH(3).X & "," & Hensu.Men(i).SH(3).Y & "," & CStr(Hensu.Atu.Tei))
                        PrintLine(i2, strTitle & "斜,⑤SH," & Hensu.Men(i).SH(4).X & "," & Hensu.Men(i).SH(4).Y & "," & CStr(Hensu.Atu.Tei))   '斜


                        PrintLine(i2, strTitle & "左,④XH," & Hensu.Men(i).XH(3).X & "," & Hensu.Men(i).XH(3).Y & "," & CStr(Hensu.Atu.Tei + Hensu.Atu.Hanti))
                        PrintLine(i2, strTitle & "左,③XH," & Hensu.Men(i).XH(2).X & "," & Hensu.Men(i).XH(2).Y & "," & CStr(Hensu.Atu.Tei + Hensu.Atu.Hanti))
                        PrintLine(i2, strTitle & "左,③SH," & Hensu.Men(i).SH(2).X & "," & Hensu.Men(i).SH(2).Y & "," & CStr(Hensu.Atu.Tei))
                        PrintLine(i2, strTitle & "左,④SH," & Hensu.Men(i).SH(3).X & "," & Hensu.Men(i).SH(3).Y & "," & CStr(Hensu.Atu.Tei))

                        PrintLine(i2, strTitle & "下,①YH," & Hensu.Men(i).YH(0).X & "," & Hensu.Men(i).YH(0).Y & "," & CStr(Hensu.Atu.Tei + Hensu.Atu.Hanti))
                        PrintLine(i2, strTitle & "下,③YH," & Hensu.Men(i).YH(2).X & "," & Hensu.Men(i).YH(2).Y & "," & CStr(Hensu.Atu.Tei + Hensu.Atu.Hanti))

                        PrintLine(i2, strTitle & "下,③SH," & Hensu.Men(i).SH(2).X & "," & Hensu.Men(i).SH(2).Y & "," & CStr(Hensu.Atu.Tei))
                        PrintLine(i2, strTitle & "下,①SH," & Hensu.Men(i).SH(0).X & "," & Hensu.Men(i).SH(0).Y & "," & CStr(Hensu.Atu.Tei))

                    Else

                        ' Any other Zo also writes five sides, but its 斜 side runs from ② to ⑤ and
                        ' comes second, right after the right side.
                        PrintLine(i2, CStr(5) & ",点番号,X,Y,Z")

                        PrintLine(i2, strTitle & "右,①XH," & Hensu.Men(i).XH(0).X & "," & Hensu.Men(i).XH(0).Y & "," & CStr(Hensu.Atu.Tei + Hensu.Atu.Hanti))
                        PrintLine(i2, strTitle & "右,②XH," & Hensu.Men(i).XH(1).X & "," & Hensu.Men(i).XH(1).Y & "," & CStr(Hensu.Atu.Tei + Hensu.Atu.Hanti))
                        PrintLine(i2, strTitle & "右,②SH," & Hensu.Men(i).SH(1).X & "," & Hensu.Men(i).SH(1).Y & "," & CStr(Hensu.Atu.Tei))
                        PrintLine(i2, strTitle & "右,①SH," & Hensu.Men(i).SH(0).X & "," & Hensu.Men(i).SH(0).Y & "," & CStr(Hensu.Atu.Tei))

                        PrintLine(i2, strTitle & "斜,②YH," & Hensu.Men(i).YH(1).X & "," & Hensu.Men(i).YH(1).Y & "," & CStr(Hensu.Atu.Tei + Hensu.Atu.Hanti))

                        PrintLine(i2, strTitle & "斜,⑤XH," & Hensu.Men(i).XH(4).X & "," & Hensu.Men(i).XH(4).Y & "," & CStr(Hensu.Atu.Tei + Hensu.Atu.Hanti))

                        PrintLine(i2, strTitle & "斜,⑤SH," & Hensu.Men(i).SH(4).X & "," & Hensu.Men(i).SH(4).Y & "," & CStr(Hensu.Atu.Tei))
                        PrintLine(i2, strTitle & "斜,②SH," & Hensu.Men(i).SH(1).X & "," & Hensu.Men(i).SH(1).Y & "," & CStr(Hensu.Atu.Tei))

                        PrintLine(i2, strTitle & "上,⑤YH," & Hensu.Men(i).YH(4).X & "," & Hensu.Men(i).YH(4).Y & "," & CStr(Hensu.Atu.Tei + Hensu.Atu.Hanti))

                        PrintLine(i2, strTitle & "上,④YH," & Hensu.Men(i).YH(3).X & "," & Hensu.Men(i).YH(3).Y & "," & CStr(Hensu.Atu.Tei + Hensu.Atu.Hanti))
                        PrintLine(i2, strTitle & "上,④SH," & Hensu.Men(i).SH(3).X & "," & Hensu.Men(i).SH(3).Y & "," & CStr(Hensu.Atu.Tei))
                        PrintLine(i2, strTitle & "上,⑤SH," & Hensu.Men(i).SH(4).X & "," & Hensu.Men(i).SH(4).Y & "," & CStr(Hensu.Atu.Tei))

                        PrintLine(i2, strTitle & "左,④XH," & Hensu.Men(i).XH(3).X & "," & Hensu.Men(i).XH(3).Y & "," & CStr(Hensu.Atu.Tei + Hensu.Atu.Hanti))
                        PrintLine(i2, strTitle & "左,③XH," & Hensu.Men(i).XH(2).X & "," & Hensu.Men(i).XH(2).Y & "," & CStr(Hensu.Atu.Tei + Hensu.Atu.Hanti))
                        PrintLine(i2, strTitle & "左,③SH," & Hensu.Men(i).SH(2).X & "," & Hensu.Men(i).SH(2).Y & "," & CStr(Hensu.Atu.Tei))
                        PrintLine(i2, strTitle & "左,④SH," & Hensu.Men(i).SH(3).X & "," & Hensu.Men(i).SH(3).Y & "," & CStr(Hensu.Atu.Tei))

                        PrintLine(i2, strTitle & "下,①YH," & Hensu.Men(i).YH(0).X & "," & Hensu.Men(i).YH(0).Y & "," & CStr(Hensu.Atu.Tei + Hensu.Atu.Hanti))
                        PrintLine(i2, strTitle & "下,③YH," & Hensu.Men(i).YH(2).X & "," & Hensu.Men(i).YH(2).Y & "," & CStr(Hensu.Atu.Tei + Hensu.Atu.Hanti))
                        PrintLine(i2, strTitle & "下,③SH," & Hensu.Men(i).SH(2).X & "," & Hensu.Men(i).SH(2).Y & "," & CStr(Hensu.Atu.Tei))
                        PrintLine(i2, strTitle & "下,①SH," & Hensu.Men(i).SH(0).X & "," & Hensu.Men(i).SH(0).Y & "," & CStr(Hensu.Atu.Tei))

                    End If

                End If
            Next i
            FileClose(i2)


            '================================= 鉛直ハンチP.CSV
            i2 = FreeFile()
            FileOpen(i2, Hensu.BRINERIA_PATH + "\鉛直ハンチP.CSV", OpenMode.Output)

            ' The file is headed by kind number 2, and Temp is again its room count.
            PrintLine(i2, CStr(2) & ",鉛直ハンチ")
            PrintLine(i2, CStr(Temp) & ",室数")

            For i = 0 To Hensu.MenN - 1
                If Hensu.Men(i).Type = 1 Or Hensu.Men(i).Type = 4 Then

                    If Hensu.Men(i).Type = 1 Then
                        strTitle = "鉛直ハンチ" & CStr(Hensu.Men(i).KNo)
                    ElseIf Hensu.Men(i).Type = 4 Then
                        strTitle = "鉛直ハンチ" & CStr(Hensu.Men(i).KNo) & TitleUR(Hensu.Men(i).ZoAA)
                    End If

                    PrintLine(i2, "重心位置,X,Y,Z")
                    PrintLine(i2, "重心位置," & Hensu.Men(i).GVH.X & "," & Hensu.Men(i).GVH.Y & "," & Hensu.Men(i).GVH.Z)


                    ' Here Zo 4 and 5 both give 3, and any Zo above 5 gives 5. The loop below
                    ' writes three rows per point, so the header gives the point count, not the
                    ' row count; a four-point cell has 12 rows.
                    If Hensu.Men(i).Zo <= 3 Then
                        PrintLine(i2, CStr(4) & ",点番号,X,Y,Z1,Z2")
                    ElseIf Hensu.Men(i).Zo <= 5 Then
                        PrintLine(i2, CStr(3) & ",点番号,X,Y,Z1,Z2")
                    Else
                        PrintLine(i2, CStr(5) & ",点番号,X,Y,Z1,Z2")
                    End If

                    Atesuu = Hensu.Men(i).N
                    For j = 0 To Atesuu - 1
                        ' ChkYusui depends only on the cell's VNo and HNo, so every point of one
                        ' cell gets the same height.
                        TakasaFlg = ChkYusui(Hensu.Men(i).VNo, Hensu.Men(i).HNo)
                        If TakasaFlg = 1 Then
                            HTakasa = Hensu.YTakasa
                        Else
                            HTakasa = Hensu.KTakasa
                        End If

                        ' Each outline point gives three rows (outline, X haunch, Y haunch). Each
                        ' row spans from Tei to the cell height chosen above.
                        PrintLine(i2, strTitle & "," & CStr(j + 1) & "," & Hensu.Men(i).P(j).X & "," & Hensu.Men(i).P(j).Y & "," & CStr(Hensu.Atu.Tei) & "," & HTakasa)
                        ' The XH and YH rows share the outline row's Z range, so the three rows of
                        ' a point differ only in X and Y.
                        PrintLine(i2, strTitle & "," & CStr(j + 1) & "XH," & Hensu.Men(i).XH(j).X & "," & Hensu.Men(i).XH(j).Y & "," & CStr(Hensu.Atu.Tei) & "," & HTakasa)
                        PrintLine(i2, strTitle & "," & CStr(j + 1) & "YH," & Hensu.Men(i).YH(j).X & "," & Hensu.Men(i).YH(j).Y & "," & CStr(Hensu.Atu.Tei) & "," & HTakasa)
                    Next j

                End If
            Next i
            FileClose(i2)


            '================================= 接合ハンチP.CSV
            i2 = FreeFile()
            FileOpen(i2, Hensu.BRINERIA_PATH + "\接合ハンチP.CSV", OpenMode.Output)

            PrintLine(i2, CStr(3) & ",接合ハンチ")
            PrintLine(i2, CStr(Temp) & ",室数")

            For i = 0 To Hensu.MenN - 1
                If Hensu.Men(i).Type = 1 Or Hensu.Men(i).Type = 4 Then

                    If Hensu.Men(i).Type = 1 Then
                        strTitle = "接合ハンチ" & CStr(Hensu.Men(i).KNo)
                    ElseIf Hensu.Men(i).Type = 4 Then
                        strTitle = "接合ハンチ" & CStr(Hensu.Men(i).KNo) & TitleUR(Hensu.Men(i).ZoAA)
                    End If

                    PrintLine(i2, "重心位置,X,Y,Z")
                    PrintLine(i2, "重心位置," & Hensu.Men(i).GSH.X & "," & Hensu.Men(i).GSH.Y & "," & Hensu.Men(i).GSH.Z)

                    If Hensu.Men(i).Zo <= 3 Then
                        PrintLine(i2, CStr(4) & ",点番号,X,Y,Z")
                    ElseIf Hensu.Men(i).Zo <= 5 Then
                        PrintLine(i2, CStr(3) & ",点番号,X,Y,Z")
                    Else
                        PrintLine(i2, CStr(5) & ",点番号,X,Y,Z")
                    End If
                    Atesuu = Hensu.Men(i).N
                    For j = 0 To Atesuu - 1
                        ' Joint points lie on Tei and both haunch points at Tei + Hanti, so each
                        ' point gives a bottom row and two top rows.
                        PrintLine(i2, strTitle & "," & CStr(j + 1) & "SH," & Hensu.Men(i).SH(j).X & "," & Hensu.Men(i).SH(j).Y & "," & CStr(Hensu.Atu.Tei))
                        PrintLine(i2, strTitle & "," & CStr(j + 1) & "XH," & Hensu.Men(i).XH(j).X & "," & Hensu.Men(i).XH(j).Y & "," & CStr(Hensu.Atu.Tei + Hensu.Atu.Hanti))
                        PrintLine(i2, strTitle & "," & CStr(j + 1) & "YH," & Hensu.Men(i).YH(j).X & "," & Hensu.Men(i).YH(j).Y & "," & CStr(Hensu.Atu.Tei + Hensu.Atu.Hanti))
                    Next j

                End If
            Next i
            FileClose(i2)

            Dim fileCnt As Integer

            ' One set of four files for each ballast stage 0, 1 and 2, with the stage number in
            ' the file name. Temp must be recounted for each stage because the included cells
            ' differ.
            For fileCnt = 0 To 2

                '================================= 新規 隔壁PBal0,1,2.CSV

                Temp = 0
                For i = 0 To Hensu.MenN - 1
                    If Hensu.Men(i).Type = 1 Or Hensu.Men(i).Type = 4 Then
                        ' Only cells whose slot-0 ballast volume for this stage is non-zero (at
                        ' least 1e-9 in magnitude) are counted. The same test guards the cell
                        ' blocks in all four PBal files, so this one Temp is the right room count
                        ' for each of them.
                        If Abs(Hensu.Men(i).VA_B(0, fileCnt)) >= 0.000000001 Then
                            Temp = Temp + 1
                        End If
                    End If
                Next i

                ' The file name carries the stage number, giving 隔壁PBal0 to 隔壁PBal2.
                i2 = FreeFile()
                FileOpen(i2, Hensu.BRINERIA_PATH + "\隔壁PBal" + CStr(fileCnt) + ".CSV", OpenMode.Output)

                PrintLine(i2, CStr(0) & ",隔室")
                PrintLine(i2, CStr(Temp) & ",室数")

                For i = 0 To Hensu.MenN - 1
                    If Hensu.Men(i).Type = 1 Or Hensu.Men(i).Type = 4 Then
                        If Abs(Hensu.Men(i).VA_B(0, fileCnt)) >= 0.000000001 Then

                            If Hensu.Men(i).Type = 1 Then
                                strTitle = "隔室" & CStr(Hensu.Men(i).KNo)
                            ElseIf Hensu.Men(i).Type = 4 Then
                                strTitle = "隔室" & CStr(Hensu.Men(i).KNo) & TitleUR(Hensu.Men(i).ZoAA)
                            End If

                            PrintLine(i2, "重心位置,X,Y,Z")
                            ' The centroid comes from GA_B for this stage and slot 0, not from the
                            ' cell's own GA.
                            PrintLine(i2, "重心位置," & Hensu.Men(i).GA_B(0, fileCnt).X & "," & Hensu.Men(i).GA_B(0, fileCnt).Y & "," & Hensu.Men(i).GA_B(0, fileCnt).Z)
                            ' The point count printed is still the cell's N, because the P_B
                            ' arrays are written in the same shape-dependent sequences as P.
                            PrintLine(i2, CStr(Hensu.Men(i).N) & ",点番号,X,Y,Z1,Z2")

                            ' The Z2 of a ballasted cell adds up slot-0 ballast heights from stage
                            ' 0 up to this stage. For example, Tei 0.8 with stage-0 height 1.2 and
                            ' stage-1 height 0.5 gives Z2 = 2.5 in the stage-1 file. Stage 3
                            ' (filled cells) is never added, because fileCnt stops at 2.
                            HTakasa = Hensu.Atu.Tei
                            For j = 0 To fileCnt
                                ' A_BalH(0, j) for j from 0 to fileCnt adds the slot-0 height of
                                ' each stage up to this one. Slot-1 heights are never included.
                                HTakasa = HTakasa + Hensu.Men(i).A_BalH(0, j)
                            Next j

                            ' Uses the same point sequences as the unballasted file, but takes the
                            ' stage's own P_B coordinates, so the two files line up row for row.
                            If Hensu.Men(i).Zo <= 3 Then

                                PrintLine(i2, strTitle & ",①," & Hensu.Men(i).P_B(0, fileCnt).X & "," & Hensu.Men(i).P_B(0, fileCnt).Y & "," & Hensu.Atu.Tei & "," & HTakasa)
                                PrintLine(i2, strTitle & ",②," & Hensu.Men(i).P_B(1, fileCnt).X & "," & Hensu.Men(i).P_B(1, fileCnt).Y & "," & Hensu.Atu.Tei & "," & HTakasa)
                                PrintLine(i2, strTitle & ",④," & Hensu.Men(i).P_B(3, fileCnt).X & "," & Hensu.Men(i).P_B(3, fileCnt).Y & "," & Hensu.Atu.Tei & "," & HTakasa)
                                PrintLine(i2, strTitle & ",③," & Hensu.Men(i).P_B(2, fileCnt).X & "," & Hensu.Men(i).P_B(2, fileCnt).Y & "," & Hensu.Atu.Tei & "," & HTakasa)

                            ElseIf Hensu.Men(i).Zo = 4 Then
                                PrintLine(i2, strTitle & ",①," & Hensu.Men(i).P_B(0, fileCnt).X & "," & Hensu.Men(i).P_B(0, fileCnt).Y & "," & Hensu.Atu.Tei & "," & HTakasa)
                                PrintLine(i2, strTitle & ",②," & Hensu.Men(i).P_B(1, fileCnt).X & "," & Hensu.Men(i).P_B(1, fileCnt).Y & "," & Hensu.Atu.Tei & "," & HTakasa)
                                PrintLine(i2, strTitle & ",③," & Hensu.Men(i).P_B(2, fileCnt).X & "," & Hensu.Men(i).P_B(2, fileCnt).Y & "," & Hensu.Atu.Tei & "," & HTakasa)

                            ElseIf Hensu.Men(i).Zo = 5 Then
                                PrintLine(i2, strTitle & ",①," & Hensu.Men(i).P_B(0, fileCnt).X & "," & Hensu.Men(i).P_B(0, fileCnt).Y & "," & Hensu.Atu.Tei & "," & HTakasa)
                                PrintLine(i2, strTitle & ",③," & Hensu.Men(i).P_B(2, fileCnt).X & "," & Hensu.Men(i).P_B(2, fileCnt).Y & "," & Hensu.Atu.Tei & "," & HTakasa)
                                PrintLine(i2, strTitle & ",②," & Hensu.Men(i).P_B(1, fileCnt).X & "," & Hensu.Men(i).P_B(1, fileCnt).Y & "," & Hensu.Atu.Tei & "," & HTakasa)
                            Else
                                PrintLine(i2, strTitle & ",①," & Hensu.Men(i).P_B(0, fileCnt).X & "," & Hensu.Men(i).P_B(0, fileCnt).Y & "," & Hensu.Atu.Tei & "," & HTakasa)
                                PrintLine(i2, strTitle & ",②," & Hensu.Men(i).P_B(1, fileCnt).X & "," & Hensu.Men(i).P_B(1, fileCnt).Y & "," & Hensu.Atu.Tei & "," & HTakasa)
                                PrintLine(i2, strTitle & ",⑤," & Hensu.Men(i).P_B(4, fileCnt).X & "," & Hensu.Men(i).P_B(4, fileCnt).Y & "," & Hensu.Atu.Tei & "," & HTakasa)
                                PrintLine(i2, strTitle & ",④," & Hensu.Men(i).P_B(3, fileCnt).X & "," & Hensu.Men(i).P_B(3, fileCnt).Y & "," & Hensu.Atu.Tei & "," & HTakasa)
                                PrintLine(i2, strTitle & ",③," & Hensu.Men(i).P_B(2, fileCnt).X & "," & Hensu.Men(i).P_B(2, fileCnt).Y & "," & Hensu.Atu.Tei & "," & HTakasa)
                            End If
                        End If
                    End If

                Next i

                '甲板
                For i = 0 To Hensu.MenN - 1
                    ' Body, footings and footing haunches are written exactly as in the
                    ' unballasted file, so each PBal file is complete on its own.
                    If Hensu.Men(i).Type = 0 And Hensu.Men(i).Zo = 1 Then
                        PrintLine(i2, CStr(1) & ",堤体")
                        PrintLine(i2, "重心位置,X,Y,Z")
                        PrintLine(i2, "重心位置," & Hensu.Men(i).GA.X & "," & Hensu.Men(i).GA.Y & "," & Hensu.Men(i).GA.Z)
                        PrintLine(i2, CStr(Hensu.Men(i).N) & ",点番号,X,Y,Z1,Z2")
                        PrintLine(i2, ",①," & Hensu.Men(i).P(0).X & "," & Hensu.Men(i).P(0).Y & "," & CStr(0) & "," & CStr(Hensu.KTakasa))
                        PrintLine(i2, ",②," & Hensu.Men(i).P(1).X & "," & Hensu.Men(i).P(1).Y & "," & CStr(0) & "," & CStr(Hensu.KTakasa))
                        PrintLine(i2, ",④," & Hensu.Men(i).P(3).X & "," & Hensu.Men(i).P(3).Y & "," & CStr(0) & "," & CStr(Hensu.KTakasa))
                        PrintLine(i2, ",③," & Hensu.Men(i).P(2).X & "," & Hensu.Men(i).P(2).Y & "," & CStr(0) & "," & CStr(Hensu.KTakasa))
                    End If
                Next i

                'フーチング
                If GetFuType(0) < 0 And GetFuType(1) < 0 Then   'フーチングなし
                    PrintLine(i2, CStr(0) & ",フーチングなし")

                ElseIf GetFuType(0) >= 0 And GetFuType(1) >= 0 Then   'フーチング両側

                    PrintLine(i2, CStr(2) & ",フーチング両側あり")

                Else
                    '片側

                    PrintLine(i2, CStr(1) & ",フーチング片側あり")

                End If

                ' Footing rows use the base P points and the Sen heights, so they are identical in
                ' all three stage files.
                For i = 0 To Hensu.MenN - 1
                    If Hensu.Men(i).Type = 2 Then   'フーチングの場合
                        If Hensu.Men(i).Zo = 0 Then
                            PrintLine(i2, CStr(4) & ",フーチング海側")
                            WHi = Hensu.UFu.Sen
                        Else
                            PrintLine(i2, CStr(4) & ",フーチング陸側")
                            WHi = Hensu.RFu.Sen
                        End If

                        PrintLine(i2, "重心位置,X,Y,Z")
                        PrintLine(i2, "重心位置," & Hensu.Men(i).GA.X & "," & Hensu.Men(i).GA.Y & "," & Hensu.Men(i).GA.Z)
                        PrintLine(i2, CStr(Hensu.Men(i).N) & ",点番号,X,Y,Z1,Z2")
                        PrintLine(i2, ",①," & Hensu.Men(i).P(0).X & "," & Hensu.Men(i).P(0).Y & "," & CStr(0) & "," & CStr(WHi))
                        PrintLine(i2, ",②," & Hensu.Men(i).P(1).X & "," & Hensu.Men(i).P(1).Y & "," & CStr(0) & "," & CStr(WHi))
                        PrintLine(i2, ",④," & Hensu.Men(i).P(3).X & "," & Hensu.Men(i).P(3).Y & "," & CStr(0) & "," & CStr(WHi))
                        PrintLine(i2, ",③," & Hensu.Men(i).P(2).X & "," & Hensu.Men(i).P(2).Y & "," & CStr(0) & "," & CStr(WHi))
                    End If
                Next i

                For i = 0 To Hensu.MenN - 1
                    If Hensu.Men(i).Type = 3 Then
                        'フーチングハンチpcsvh用

                        PrintLine(i2, "重心位置,X,Y,Z")
                        ' The footing-haunch block matches the unballasted file's, including the
                        ' fallback to Hanti when Tuke - Sen is not above 0.0001.
                        PrintLine(i2, "重心位置," & Hensu.Men(i).GA.X & "," & Hensu.Men(i).GA.Y & "," & Hensu.Men(i).GA.Z)
                        PrintLine(i2, CStr(Hensu.Men(i).N) & ",点番号,X,Y,Z")
                        If Hensu.Men(i).Zo = 0 Then
                            PrintLine(i2, CStr(5) & ",フーチングハンチ海側")
                            'WHi = UFu.Hanti の0.0001は適当
                            If 0.0001 < (Hensu.UFu.Tuke - Hensu.UFu.Sen) Then
                                WHi = Hensu.UFu.Tuke - Hensu.UFu.Sen
                            Else
                                WHi = Hensu.UFu.Hanti
                            End If
                            PrintLine(i2, ",①," & Hensu.Men(i).P(0).X & "," & Hensu.Men(i).P(0).Y & "," & CStr(Hensu.UFu.Sen + WHi))
                            PrintLine(i2, ",②," & Hensu.Men(i).P(1).X & "," & Hensu.Men(i).P(1).Y & "," & CStr(Hensu.UFu.Sen + WHi))

                            PrintLine(i2, ",④," & Hensu.Men(i).P(3).X & "," & Hensu.Men(i).P(3).Y & "," & CStr(Hensu.UFu.Sen))
                            PrintLine(i2, ",③," & Hensu.Men(i).P(2).X & "," & Hensu.Men(i).P(2).Y & "," & CStr(Hensu.UFu.Sen))

                        Else
                            PrintLine(i2, CStr(5) & ",フーチングハンチ陸側")
                            If 0.0001 < (Hensu.RFu.Tuke - Hensu.RFu.Sen) Then
                                WHi = Hensu.RFu.Tuke - Hensu.RFu.Sen
                            Else
                                WHi = Hensu.RFu.Hanti
                            End If
                            PrintLine(i2, ",④," & Hensu.Men(i).P(3).X & "," & Hensu.Men(i).P(3).Y & "," & CStr(Hensu.RFu.Sen + WHi))
                            PrintLine(i2, ",③," & Hensu.Men(i).P(2).X & "," & Hensu.Men(i).P(2).Y & "," & CStr(Hensu.RFu.Sen + WHi))

                            PrintLine(i2, ",①," & Hensu.Men(i).P(0).X & "," & Hensu.Men(i).P(0).Y & "," & CStr(Hensu.RFu.Sen))
                            PrintLine(i2, ",②," & Hensu.Men(i).P(1).X & "," & Hensu.Men(i).P(1).Y & "," & CStr(Hensu.RFu.Sen))

                        End If


                    End If
                Next i

                FileClose(i2)

                '================================= 新規 水平ハンチPBal0,1,2.CSV

                i2 = FreeFile()
                FileOpen(i2, Hensu.BRINERIA_PATH + "\水平ハンチPBal" + CStr(fileCnt) + ".CSV", OpenMode.Output)

                PrintLine(i2, CStr(1) & ",水平ハンチ")
                PrintLine(i2, CStr(Temp) & ",室数")

                For i = 0 To Hensu.MenN - 1
                    If Hensu.Men(i).Type = 1 Or Hensu.Men(i).Type = 4 Then
                        If Abs(Hensu.Men(i).VA_B(0, fileCnt)) >= 0.000000001 Then


                            If Hensu.Men(i).Type = 1 Then
                                strTitle = "水平ハンチ" & CStr(Hensu.Men(i).KNo)
                            ElseIf Hensu.Men(i).Type = 4 Then
                                strTitle = "水平ハンチ" & CStr(Hensu.Men(i).KNo) & TitleUR(Hensu.Men(i).ZoAA)
                            End If

                            PrintLine(i2, "重心位置,X,Y,Z")
                            ' GHH_B for this stage and slot 0 gives the centroid row of the
                            ' ballasted horizontal haunch.
                            PrintLine(i2, "重心位置," & Hensu.Men(i).GHH_B(0, fileCnt).X & "," & Hensu.Men(i).GHH_B(0, fileCnt).Y & "," & Hensu.Men(i).GHH_B(0, fileCnt).Z)
                            ' The sum starts from 0, not from Tei as in the cell file, because it
                            ' is compared with Hanti before Tei is added to each row's Z.
                            HHanti_B = 0
                            For j = 0 To fileCnt
                                HHanti_B = HHanti_B + Hensu.Men(i).A_BalH(0, j)
                            Next j

                            ' The haunch face cannot rise above the haunch itself, so the summed
                            ' ballast height is capped at Atu.Hanti. For example, with Hanti 0.5,
                            ' a sum of 1.2 gives 0.5 and a sum of 0.3 stays 0.3.
                            If HHanti_B >= Hensu.Atu.Hanti Then
                                HHanti_B = Hensu.Atu.Hanti
                            End If
                            ' Unlike the unballasted file, the haunch-edge rows here sit at Tei
                            ' plus the capped ballast height, and use the stage's XH_B, YH_B and
                            ' SH_B points.
                            If Hensu.Men(i).Zo <= 3 Then
                                PrintLine(i2, CStr(4) & ",点番号,X,Y,Z")
                                ' Only the edge rows use the capped height. The SH_B rows stay at
                                ' Tei whatever the ballast.
                                PrintLine(i2, strTitle & "右,①YH," & Hensu.Men(i).YH_B(0, fileCnt).X & "," & Hensu.Men(i).YH_B(0, fileCnt).Y & "," & CStr(Hensu.Atu.Tei + HHanti_B))
                                PrintLine(i2, strTitle & "右,②YH," & Hensu.Men(i).YH_B(1, fileCnt).X & "," & Hensu.Men(i).YH_B(1, fileCnt).Y & "," & CStr(Hensu.Atu.Tei + HHanti_B))
                                PrintLine(i2, strTitle & "右,②SH," & Hensu.Men(i).SH_B(1, fileCnt).X & "," & Hensu.Men(i).SH_B(1, fileCnt).Y & "," & CStr(Hensu.Atu.Tei))
                                PrintLine(i2, strTitle & "右,①SH," & Hensu.Men(i).SH_B(0, fileCnt).X & "," & Hensu.Men(i).SH_B(0, fileCnt).Y & "," & CStr(Hensu.Atu.Tei))

                                PrintLine(i2, strTitle & "上,②XH," & Hensu.Men(i).XH_B(1, fileCnt).X & "," & Hensu.Men(i).XH_B(1, fileCnt).Y & "," & CStr(Hensu.Atu.Tei + HHanti_B))
                                PrintLine(i2, strTitle & "上,④XH," & Hensu.Men(i).XH_B(3, fileCnt).X & "," & Hensu.Men(i).XH_B(3, fileCnt).Y & "," & CStr(Hensu.Atu.Tei + HHanti_B))

                                PrintLine(i2, strTitle & "上,④SH," & Hensu.Men(i).SH_B(3, fileCnt).X & "," & Hensu.Men(i).SH_B(3, fileCnt).Y & "," & CStr(Hensu.Atu.Tei))
                                PrintLine(i2, strTitle & "上,②SH," & Hensu.Men(i).SH_B(1, fileCnt).X & "," & Hensu.Men(i).SH_B(1, fileCnt).Y & "," & CStr(Hensu.Atu.Tei))

                                PrintLine(i2, strTitle & "左,④YH," & Hensu.Men(i).YH_B(3, fileCnt).X & "," & Hensu.Men(i).YH_B(3, fileCnt).Y & "," & CStr(Hensu.Atu.Tei + HHanti_B))
                                PrintLine(i2, strTitle & "左,③YH," & Hensu.Men(i).YH_B(2, fileCnt).X & "," & Hensu.Men(i).YH_B(2, fileCnt).Y & "," & CStr(Hensu.Atu.Tei + HHanti_B))
                                PrintLine(i2, strTitle & "左,③SH," & Hensu.Men(i).SH_B(2, fileCnt).X & "," & Hensu.Men(i).SH_B(2, fileCnt).Y & "," & CStr(Hensu.Atu.Tei))
                                PrintLine(i2, strTitle & "左,④SH," & Hensu.Men(i).SH_B(3, fileCnt).X & "," & Hensu.Men(i).SH_B(3, fileCnt).Y & "," & CStr(Hensu.Atu.Tei))

                                PrintLine(i2, strTitle & "下,①XH," & Hensu.Men(i).XH_B(0, fileCnt).X & "," & Hensu.Men(i).XH_B(0, fileCnt).Y & "," & CStr(Hensu.Atu.Tei + HHanti_B))
                                PrintLine(i2, strTitle & "下,③XH," & Hensu.Men(i).XH_B(2, fileCnt).X & "," & Hensu.Men(i).XH_B(2, fileCnt).Y & "," & CStr(Hensu.Atu.Tei + HHanti_B))

                                PrintLine(i2, strTitle & "下,③SH," & Hensu.Men(i).SH_B(2, fileCnt).X & "," & Hensu.Men(i).SH_B(2, fileCnt).Y & "," & CStr(Hensu.Atu.Tei))
                                PrintLine(i2, strTitle & "下,①SH," & Hensu.Men(i).SH_B(0, fileCnt).X & "," & Hensu.Men(i).SH_B(0, fileCnt).Y & "," & CStr(Hensu.Atu.Tei))

                            ElseIf Hensu.Men(i).Zo = 4 Then
                                PrintLine(i2, CStr(3) & ",点番号,X,Y,Z")
                                PrintLine(i2, strTitle & "右,①YH," & Hensu.Men(i).YH_B(0, fileCnt).X & "," & Hensu.Men(i).YH_B(0, fileCnt).Y & "," & CStr(Hensu.Atu.Tei + HHanti_B))
                                PrintLine(i2, strTitle & "右,②YH," & Hensu.Men(i).YH_B(1, fileCnt).X & "," & Hensu.Men(i).YH_B(1, fileCnt).Y & "," & CStr(Hensu.Atu.Tei + HHanti_B))
                                PrintLine(i2, strTitle & "右,②SH," & Hensu.Men(i).SH_B(1, fileCnt).X & "," & Hensu.Men(i).SH_B(1, fileCnt).Y & "," & CStr(Hensu.Atu.Tei))
                                PrintLine(i2, strTitle & "右,①SH," & Hensu.Men(i).SH_B(0, fileCnt).X & "," & Hensu.Men(i).SH_B(0, fileCnt).Y & "," & CStr(Hensu.Atu.Tei))

                                PrintLine(i2, strTitle & "上,②XH," & Hensu.Men(i).XH_B(1, fileCnt).X & "," & Hensu.Men(i).XH_B(1, fileCnt).Y & "," & CStr(Hensu.Atu.Tei + HHanti_B))
                                PrintLine(i2, strTitle & "上,③YH," & Hensu.Men(i).YH_B(2, fileCnt).X & "," & Hensu.Men(i).YH_B(2, fileCnt).Y & "," & CStr(Hensu.Atu.Tei + HHanti_B))
                                PrintLine(i2, strTitle & "上,③SH," & Hensu.Men(i).SH_B(2, fileCnt).X & "," & Hensu.Men(i).SH_B(2, fileCnt).Y & "," & CStr(Hensu.Atu.Tei))
                                PrintLine(i2, strTitle & "上,②SH," & Hensu.Men(i).SH_B(1, fileCnt).X & "," & Hensu.Men(i).SH_B(1, fileCnt).Y & "," & CStr(Hensu.Atu.Tei))

                                PrintLine(i2, strTitle & "下,①XH," & Hensu.Men(i).XH_B(0, fileCnt).X & "," & Hensu.Men(i).XH_B(0, fileCnt).Y & "," & CStr(Hensu.Atu.Tei + HHanti_B))
                                PrintLine(i2, strTitle & "下,③XH," & Hensu.Men(i).XH_B(2, fileCnt).X & "," & Hensu.Men(i).XH_B(2, fileCnt).Y & "," & CStr(Hensu.Atu.Tei + HHanti_B))
                                PrintLine(i2, strTitle & "下,③SH," & Hensu.Men(i).SH_B(2, fileCnt).X & "," & Hensu.Men(i).SH_B(2, fileCnt).Y & "," & CStr(Hensu.Atu.Tei))
                                PrintLine(i2, strTitle & "下,①SH," & Hensu.Men(i).SH_B(0, fileCnt).X & "," & Hensu.Men(i).SH_B(0, fileCnt).Y & "," & CStr(Hensu.Atu.Tei))

                            ElseIf Hensu.Men(i).Zo = 5 Then
                                PrintLine(i2, CStr(3) & ",点番号,X,Y,Z")
                                PrintLine(i2, strTitle & "上,①YH," & Hensu.Men(i).YH_B(0, fileCnt).X & "," & Hensu.Men(i).YH_B(0, fileCnt).Y & "," & CStr(Hensu.Atu.Tei + HHanti_B))
                                PrintLine(i2, strTitle & "上,③XH," & Hensu.Men(i).XH_B(2, fileCnt).X & "," & Hensu.Men(i).XH_B(2, fileCnt).Y & "," & CStr(Hensu.Atu.Tei + HHanti_B))
                                PrintLine(i2, strTitle & "上,③SH," & Hensu.Men(i).SH_B(2, fileCnt).X & "," & Hensu.Men(i).SH_B(2, fileCnt).Y & "," & CStr(Hensu.Atu.Tei))
                                PrintLine(i2, strTitle & "上,①SH," & Hensu.Men(i).SH_B(0, fileCnt).X & "," & Hensu.Men(i).SH_B(0, fileCnt).Y & "," & CStr(Hensu.Atu.Tei))

                                PrintLine(i2, strTitle & "左,③YH," & Hensu.Men(i).YH_B(2, fileCnt).X & "," & Hensu.Men(i).YH_B(2, fileCnt).Y & "," & CStr(Hensu.Atu.Tei + HHanti_B))
                                PrintLine(i2, strTitle & "左,②YH," & Hensu.Men(i).YH_B(1, fileCnt).X & "," & Hensu.Men(i).YH_B(1, fileCnt).Y & "," & CStr(Hensu.Atu.Tei + HHanti_B))
                                PrintLine(i2, strTitle & "左,②SH," & Hensu.Men(i).SH_B(1, fileCnt).X & "," & Hensu.Men(i).SH_B(1, fileCnt).Y & "," & CStr(Hensu.Atu.Tei))
                                PrintLine(i2, strTitle & "左,③SH," & Hensu.Men(i).SH_B(2, fileCnt).X & "," & Hensu.Men(i).SH_B(2, fileCnt).Y & "," & CStr(Hensu.Atu.Tei))

                                PrintLine(i2, strTitle & "下,②XH," & Hensu.Men(i).XH_B(1, fileCnt).X & "," & Hensu.Men(i).XH_B(1, fileCnt).Y & "," & CStr(Hensu.Atu.Tei + HHanti_B))
                                PrintLine(i2, strTitle & "下,①XH," & Hensu.Men(i).XH_B(0, fileCnt).X & "," & Hensu.Men(i).XH_B(0, fileCnt).Y & "," & CStr(Hensu.Atu.Tei + HHanti_B))
                                PrintLine(i2, strTitle & "下,①SH," & Hensu.Men(i).SH_B(0, fileCnt).X & "," & Hensu.Men(i).SH_B(0, fileCnt).Y & "," & CStr(Hensu.Atu.Tei))
                                PrintLine(i2, strTitle & "下,②SH," & Hensu.Men(i).SH_B(1, fileCnt).X & "," & Hensu.Men(i).SH_B(1, fileCnt).Y & "," & CStr(Hensu.Atu.Tei))

                            ElseIf Hensu.Men(i).Zo = 6 Then
                                PrintLine(i2, CStr(5) & ",点番号,X,Y,Z")
                                PrintLine(i2, strTitle & "右,①YH," & Hensu.Men(i).YH_B(0, fileCnt).X & "," & Hensu.Men(i).YH_B(0, fileCnt).Y & "," & CStr(Hensu.Atu.Tei + HHanti_B))
                                PrintLine(i2, strTitle & "右,②YH," & Hensu.Men(i).YH_B(1, fileCnt).X & "," & Hensu.Men(i).YH_B(1, fileCnt).Y & "," & CStr(Hensu.Atu.Tei + HHanti_B))
                                PrintLine(i2, strTitle & "右,②SH," & Hensu.Men(i).SH_B(1, fileCnt).X & "," & Hensu.Men(i).SH_B(1, fileCnt).Y & "," & CStr(Hensu.Atu.Tei))
                                PrintLine(i2, strTitle & "右,①SH," & Hensu.Men(i).SH_B(0, fileCnt).X & "," & Hensu.Men(i).SH_B(0, fileCnt).Y & "," & CStr(Hensu.Atu.Tei))

                                PrintLine(i2, strTitle & "上,②XH," & Hensu.Men(i).XH_B(1, fileCnt).X & "," & Hensu.Men(i).XH_B(1, fileCnt).Y & "," & CStr(Hensu.Atu.Tei + HHanti_B))
                                PrintLine(i2, strTitle & "上,⑤XH," & Hensu.Men(i).XH_B(4, fileCnt).X & "," & Hensu.Men(i).XH_B(4, fileCnt).Y & "," & CStr(Hensu.Atu.Tei + HHanti_B))
                                PrintLine(i2, strTitle & "上,⑤SH," & Hensu.Men(i).SH_B(4, fileCnt).X & "," & Hensu.Men(i).SH_B(4, fileCnt).Y & "," & CStr(Hensu.Atu.Tei))
                                PrintLine(i2, strTitle & "上,②SH," & Hensu.Men(i).SH_B(1, fileCnt).X & "," & Hensu.Men(i).SH_B(1, fileCnt).Y & "," & CStr(Hensu.Atu.Tei))


                                '**********20140220
                                PrintLine(i2, strTitle & "斜,⑤YH," & Hensu.Men(i).YH_B(4, fileCnt).X & "," & Hensu.Men(i).YH_B(4, fileCnt).Y & "," & CStr(Hensu.Atu.Tei + HHanti_B)) '斜
                                PrintLine(i2, strTitle & "斜,④XH," & Hensu.Men(i).XH_B(3, fileCnt).X & "," & Hensu.Men(i).XH_B(3, fileCnt).Y & "," & CStr(Hensu.Atu.Tei + HHanti_B)) '斜
                                PrintLine(i2, strTitle & "斜,④SH," & Hensu.Men(i).SH_B(3, fileCnt).X & "," & Hensu.Men(i).SH_B(3, fileCnt).Y & "," & CStr(Hensu.Atu.Tei))
                                PrintLine(i2, strTitle & "斜,⑤SH," & Hensu.Men(i).SH_B(4, fileCnt).X & "," & Hensu.Men(i).SH_B(4, fileCnt).Y & "," & CStr(Hensu.Atu.Tei))   '斜


                                PrintLine(i2, strTitle & "左,④YH," & Hensu.Men(i).YH_B(3, fileCnt).X & "," & Hensu.Men(i).YH_B(3, fileCnt).Y & "," & CStr(Hensu.Atu.Tei + HHanti_B))
                                PrintLine(i2, strTitle & "左,③YH," & Hensu.Men(i).YH_B(2, fileCnt).X & "," & Hensu.Men(i).YH_B(2, fileCnt).Y & "," & CStr(Hensu.Atu.Tei + HHanti_B))
                                PrintLine(i2, strTitle & "左,③SH," & Hensu.Men(i).SH_B(2, fileCnt).X & "," & Hensu.Men(i).SH_B(2, fileCnt).Y & "," & CStr(Hensu.Atu.Tei))
                                PrintLine(i2, strTitle & "左,④SH," & Hensu.Men(i).SH_B(3, fileCnt).X & "," & Hensu.Men(i).SH_B(3, fileCnt).Y & "," & CStr(Hensu.Atu.Tei))

                                PrintLine(i2, strTitle & "下,①XH," & Hensu.Men(i).XH_B(0, fileCnt).X & "," & Hensu.Men(i).XH_B(0, fileCnt).Y & "," & CStr(Hensu.Atu.Tei + HHanti_B))
                                PrintLine(i2, strTitle & "下,③XH," & Hensu.Men(i).XH_B(2, fileCnt).X & "," & Hensu.Men(i).XH_B(2, fileCnt).Y & "," & CStr(Hensu.Atu.Tei + HHanti_B))

                                PrintLine(i2, strTitle & "下,③SH," & Hensu.Men(i).SH_B(2, fileCnt).X & "," & Hensu.Men(i).SH_B(2, fileCnt).Y & "," & CStr(Hensu.Atu.Tei))
                                PrintLine(i2, strTitle & "下,①SH," & Hensu.Men(i).SH_B(0, fileCnt).X & "," & Hensu.Men(i).SH_B(0, fileCnt).Y & "," & CStr(Hensu.Atu.Tei))

                            Else

                                PrintLine(i2, CStr(5) & ",点番号,X,Y,Z")

                                PrintLine(i2, strTitle & "右,①YH," & Hensu.Men(i).YH_B(0, fileCnt).X & "," & Hensu.Men(i).YH_B(0, fileCnt).Y & "," & CStr(Hensu.Atu.Tei + HHanti_B))
                                PrintLine(i2, strTitle & "右,②YH," & Hensu.Men(i).YH_B(1, fileCnt).X & "," & Hensu.Men(i).YH_B(1, fileCnt).Y & "," & CStr(Hensu.Atu.Tei + HHanti_B))
                                PrintLine(i2, strTitle & "右,②SH," & Hensu.Men(i).SH_B(1, fileCnt).X & "," & Hensu.Men(i).SH_B(1, fileCnt).Y & "," & CStr(Hensu.Atu.Tei))
                                PrintLine(i2, strTitle & "右,①SH," & Hensu.Men(i).SH_B(0, fileCnt).X & "," & Hensu.Men(i).SH_B(0, fileCnt).Y & "," & CStr(Hensu.Atu.Tei))

                                PrintLine(i2, strTitle & "斜,②XH," & Hensu.Men(i).XH_B(1, fileCnt).X & "," & Hensu.Men(i).XH_B(1, fileCnt).Y & "," & CStr(Hensu.Atu.Tei + HHanti_B))

                                PrintLine(i2, strTitle & "斜,⑤YH," & Hensu.Men(i).YH_B(4, fileCnt).X & "," & Hensu.Men(i).YH_B(4, fileCnt).Y & "," & CStr(Hensu.Atu.Tei + HHanti_B))

                                PrintLine(i2, strTitle & "斜,⑤SH," & Hensu.Men(i).SH_B(4, fileCnt).X & "," & Hensu.Men(i).SH_B(4, fileCnt).Y & "," & CStr(Hensu.Atu.Tei))
                                PrintLine(i2, strTitle & "斜,②SH," & Hensu.Men(i).SH_B(1, fileCnt).X & "," & Hensu.Men(i).SH_B(1, fileCnt).Y & "," & CStr(Hensu.Atu.Tei))

                                PrintLine(i2, strTitle & "上,⑤XH," & Hensu.Men(i).XH_B(4, fileCnt).X & "," & Hensu.Men(i).XH_B(4, fileCnt).Y & "," & CStr(Hensu.Atu.Tei + HHanti_B))

                                PrintLine(i2, strTitle & "上,④XH," & Hensu.Men(i).XH_B(3, fileCnt).X & "," & Hensu.Men(i).XH_B(3, fileCnt).Y & "," & CStr(Hensu.Atu.Tei + HHanti_B))
                                PrintLine(i2, strTitle & "上,④SH," & Hensu.Men(i).SH_B(3, fileCnt).X & "," & Hensu.Men(i).SH_B(3, fileCnt).Y & "," & CStr(Hensu.Atu.Tei))
                                PrintLine(i2, strTitle & "上,⑤SH," & Hensu.Men(i).SH_B(4, fileCnt).X & "," & Hensu.Men(i).SH_B(4, fileCnt).Y & "," & CStr(Hensu.Atu.Tei))

                                PrintLine(i2, strTitle & "左,④YH," & Hensu.Men(i).YH_B(3, fileCnt).X & "," & Hensu.Men(i).YH_B(3, fileCnt).Y & "," & CStr(Hensu.Atu.Tei + HHanti_B))
                                PrintLine(i2, strTitle & "左,③YH," & Hensu.Men(i).YH_B(2, fileCnt).X & "," & Hensu.Men(i).YH_B(2, fileCnt).Y & "," & CStr(Hensu.Atu.Tei + HHanti_B))
                                PrintLine(i2, strTitle & "左,③SH," & Hensu.Men(i).SH_B(2, fileCnt).X & "," & Hensu.Men(i).SH_B(2, fileCnt).Y & "," & CStr(Hensu.Atu.Tei))
                                PrintLine(i2, strTitle & "左,④SH," & Hensu.Men(i).SH_B(3, fileCnt).X & "," & Hensu.Men(i).SH_B(3, fileCnt).Y & "," & CStr(Hensu.Atu.Tei))

                                PrintLine(i2, strTitle & "下,①XH," & Hensu.Men(i).XH_B(0, fileCnt).X & "," & Hensu.Men(i).XH_B(0, fileCnt).Y & "," & CStr(Hensu.Atu.Tei + HHanti_B))
                                PrintLine(i2, strTitle & "下,③XH," & Hensu.Men(i).XH_B(2, fileCnt).X & "," & Hensu.Men(i).XH_B(2, fileCnt).Y & "," & CStr(Hensu.Atu.Tei + HHanti_B))
                                PrintLine(i2, strTitle & "下,③SH," & Hensu.Men(i).SH_B(2, fileCnt).X & "," & Hensu.Men(i).SH_B(2, fileCnt).Y & "," & CStr(Hensu.Atu.Tei))
                                PrintLine(i2, strTitle & "下,①SH," & Hensu.Men(i).SH_B(0, fileCnt).X & "," & Hensu.Men(i).SH_B(0, fileCnt).Y & "," & CStr(Hensu.Atu.Tei))

                            End If

                        End If
                    End If
                Next i
                FileClose(i2)


                '================================= 新規 鉛直ハンチPBal0,1,2.CSV

                i2 = FreeFile()
                FileOpen(i2, Hensu.BRINERIA_PATH + "\鉛直ハンチPBal" + CStr(fileCnt) + ".CSV", OpenMode.Output)

                PrintLine(i2, CStr(2) & ",鉛直ハンチ")
                PrintLine(i2, CStr(Temp) & ",室数")

                For i = 0 To Hensu.MenN - 1
                    If Hensu.Men(i).Type = 1 Or Hensu.Men(i).Type = 4 Then
                        If Abs(Hensu.Men(i).VA_B(0, fileCnt)) >= 0.000000001 Then

                            If Hensu.Men(i).Type = 1 Then
                                strTitle = "鉛直ハンチ" & CStr(Hensu.Men(i).KNo)
                            ElseIf Hensu.Men(i).Type = 4 Then
                                strTitle = "鉛直ハンチ" & CStr(Hensu.Men(i).KNo) & TitleUR(Hensu.Men(i).ZoAA)
                            End If

                            PrintLine(i2, "重心位置,X,Y,Z")
                            ' The centroid comes from GVH_B for this stage and slot 0.
                            PrintLine(i2, "重心位置," & Hensu.Men(i).GVH_B(0, fileCnt).X & "," & Hensu.Men(i).GVH_B(0, fileCnt).Y & "," & Hensu.Men(i).GVH_B(0, fileCnt).Z)


                            ' As in the unballasted vertical-haunch file, the header count depends
                            ' on Zo, while N bounds the three-row loop below.
                            If Hensu.Men(i).Zo <= 3 Then
                                PrintLine(i2, CStr(4) & ",点番号,X,Y,Z1,Z2")
                            ElseIf Hensu.Men(i).Zo <= 5 Then
                                PrintLine(i2, CStr(3) & ",点番号,X,Y,Z1,Z2")
                            Else
                                PrintLine(i2, CStr(5) & ",点番号,X,Y,Z1,Z2")
                            End If

                            Atesuu = Hensu.Men(i).N
                            For j = 0 To Atesuu - 1
                                ' HTakasa is rebuilt from Tei for every point. It depends only on
                                ' the cell and fileCnt, so all rows of one cell share it.
                                HTakasa = Hensu.Atu.Tei
                                For k = 0 To fileCnt
                                    HTakasa = HTakasa + Hensu.Men(i).A_BalH(0, k)
                                Next k

                                ' Vertical haunch rows run from Tei up to the cumulative ballast
                                ' height of this stage, not to the cell height.
                                PrintLine(i2, strTitle & "," & CStr(j + 1) & "," & Hensu.Men(i).P_B(j, fileCnt).X & "," & Hensu.Men(i).P_B(j, fileCnt).Y & "," & CStr(Hensu.Atu.Tei) & "," & HTakasa)
                                PrintLine(i2, strTitle & "," & CStr(j + 1) & "XH," & Hensu.Men(i).XH_B(j, fileCnt).X & "," & Hensu.Men(i).XH_B(j, fileCnt).Y & "," & CStr(Hensu.Atu.Tei) & "," & HTakasa)
                                PrintLine(i2, strTitle & "," & CStr(j + 1) & "YH," & Hensu.Men(i).YH_B(j, fileCnt).X & "," & Hensu.Men(i).YH_B(j, fileCnt).Y & "," & CStr(Hensu.Atu.Tei) & "," & HTakasa)
                            Next j
                        End If
                    End If
                Next i
                FileClose(i2)


                '================================= 新規 接合ハンチPBal0,1,2.CSV

                i2 = FreeFile()
                FileOpen(i2, Hensu.BRINERIA_PATH + "\接合ハンチPBal" + CStr(fileCnt) + ".CSV", OpenMode.Output)

                PrintLine(i2, CStr(3) & ",接合ハンチ")
                PrintLine(i2, CStr(Temp) & ",室数")

                For i = 0 To Hensu.MenN - 1
                    If Hensu.Men(i).Type = 1 Or Hensu.Men(i).Type = 4 Then
                        If Abs(Hensu.Men(i).VA_B(0, fileCnt)) >= 0.000000001 Then

                            If Hensu.Men(i).Type = 1 Then
                                strTitle = "接合ハンチ" & CStr(Hensu.Men(i).KNo)
                            ElseIf Hensu.Men(i).Type = 4 Then
                                strTitle = "接合ハンチ" & CStr(Hensu.Men(i).KNo) & TitleUR(Hensu.Men(i).ZoAA)
                            End If

                            PrintLine(i2, "重心位置,X,Y,Z")
                            ' The centroid comes from GSH_B for this stage and slot 0.
                            PrintLine(i2, "重心位置," & Hensu.Men(i).GSH_B(0, fileCnt).X & "," & Hensu.Men(i).GSH_B(0, fileCnt).Y & "," & Hensu.Men(i).GSH_B(0, fileCnt).Z)

                            If Hensu.Men(i).Zo <= 3 Then
                                PrintLine(i2, CStr(4) & ",点番号,X,Y,Z")
                            ElseIf Hensu.Men(i).Zo <= 5 Then
                                PrintLine(i2, CStr(3) & ",点番号,X,Y,Z")
                            Else
                                PrintLine(i2, CStr(5) & ",点番号,X,Y,Z")
                            End If

                            ' Capping the sum at Hanti limits the XH and YH rows to the haunch
                            ' top. For example, a stage-0 height of 0.2 with Hanti 0.5 puts the
                            ' top rows at Tei + 0.2 in the stage-0 file.
                            HHanti_B = 0
                            For j = 0 To fileCnt
                                HHanti_B = HHanti_B + Hensu.Men(i).A_BalH(0, j)
                            Next j

                            If HHanti_B >= Hensu.Atu.Hanti Then
                                HHanti_B = Hensu.Atu.Hanti
                            End If

                            Atesuu = Hensu.Men(i).N
                            For j = 0 To Atesuu - 1
                                ' Same layout as the joint-haunch file, but with the top rows at
                                ' Tei plus the ballast height capped at Hanti.
                                PrintLine(i2, strTitle & "," & CStr(j + 1) & "SH," & Hensu.Men(i).SH_B(j, fileCnt).X & "," & Hensu.Men(i).SH_B(j, fileCnt).Y & "," & CStr(Hensu.Atu.Tei))
                                PrintLine(i2, strTitle & "," & CStr(j + 1) & "XH," & Hensu.Men(i).XH_B(j, fileCnt).X & "," & Hensu.Men(i).XH_B(j, fileCnt).Y & "," & CStr(Hensu.Atu.Tei + HHanti_B))
                                PrintLine(i2, strTitle & "," & CStr(j + 1) & "YH," & Hensu.Men(i).YH_B(j, fileCnt).X & "," & Hensu.Men(i).YH_B(j, fileCnt).Y & "," & CStr(Hensu.Atu.Tei + HHanti_B))
                            Next j
                        End If
                    End If
                Next i
                ' Each of the four PBal files is closed before the next is opened, so FreeFile can
                ' hand i2 a number again each time.
                FileClose(i2)

            Next fileCnt


        End If

    End Sub


End Class
