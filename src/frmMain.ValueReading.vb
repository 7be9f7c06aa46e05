' Moves the design inputs on the main form into the shared Hensu record, or checks that the form
' still agrees with that record, and works out total widths straight from the form's text boxes.
' GetValue runs in one of two modes picked by CKSw: with 0 it copies every field, rounding most
' numbers through Marume.funMarume; with any other value it compares each field with what Hensu
' already holds and returns 1 when any differ. GetValue ends by filling SlitPar_K.BSoutai with
' running positions, which relies on Atu.Mae having been handled earlier in the same call. GetH
' adds up runner sizes and gaps for one of three directions, and both BtnICal1_Click and
' DispAllHaba use its result.
Imports System.Math
Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Every check runs even after a mismatch, and CKErrSw is only ever set to 1, never cleared, so
    ''' the result is 0 or 1. In check mode a matching field is still written back, which replaces
    ''' the stored value with the rounded form value, while a mismatching field keeps its old value.
    ''' Comparisons use the raw Val of the text rather than its rounded value, and Val turns empty
    ''' or non-numeric text into 0.
    ''' </summary>
    Public Function GetValue(ByVal CKSw As Integer) As Integer
        Dim CKErrSw As Integer
        Dim tsrB As Double

        'チェックワイワイスイッチ初期化
        CKErrSw = 0

        '表示種類
        If Hensu.KType = GetKtype() Or CKSw = 0 Then
            ' GetKtype is called once for the comparison and again for the write, and the two
            ' results are compared with = with no tolerance.
            Hensu.KType = GetKtype()
        Else
            CKErrSw = 1
        End If

        '文字
        If Hensu.TitleUR(0) = TxtNameUmi.Text Or CKSw = 0 Then
            ' Titles are compared with the string = operator and no tolerance, so any change to
            ' the text flags a mismatch.
            Hensu.TitleUR(0) = TxtNameUmi.Text
        Else
            CKErrSw = 1
        End If
        If Hensu.TitleUR(1) = TxtNameRiku.Text Or CKSw = 0 Then
            Hensu.TitleUR(1) = TxtNameRiku.Text
        Else
            CKErrSw = 1
        End If

        '計算区分の読込
        If OptMaru4.Checked Then
            ' The three options map to maruSw 0, 1 and -1. If none of them is checked, maruSw
            ' keeps its old value and no mismatch is recorded.
            If Hensu.maruSw = 0 Or CKSw = 0 Then
                Hensu.maruSw = 0
            Else
                CKErrSw = 1
            End If

        ElseIf OptMaru5.Checked Then
            If Hensu.maruSw = 1 Or CKSw = 0 Then
                Hensu.maruSw = 1
            Else
                CKErrSw = 1
            End If

        ElseIf OptMaruNo.Checked Then
            If Hensu.maruSw = -1 Or CKSw = 0 Then
                Hensu.maruSw = -1
            Else
                CKErrSw = 1
            End If
        End If

        '単位重量
        If Abs(Hensu.Tan.Tekkon - Val(TxtTanTKon.Text)) < 0.000001 Or CKSw = 0 Then
            ' Unit weights are rounded to 1/100, while the lengths further down use 1/1000 and
            ' GCLimit uses 1/10000. This group compares within 0.000001, while the group from
            ' Atu.Mae onward uses 0.0000001.
            Hensu.Tan.Tekkon = Marume.funMarume(Val(TxtTanTKon.Text), 1 / 100, 0)
        Else
            CKErrSw = 1
        End If
        If Abs(Hensu.Tan.Mat - Val(TxtTanMat.Text)) < 0.000001 Or CKSw = 0 Then
            Hensu.Tan.Mat = Marume.funMarume(Val(TxtTanMat.Text), 1 / 100, 0)
        Else
            CKErrSw = 1
        End If
        If Abs(Hensu.Tan.SeaWater - Val(TxtTanSWater.Text)) < 0.000001 Or CKSw = 0 Then
            Hensu.Tan.SeaWater = Marume.funMarume(Val(TxtTanSWater.Text), 1 / 100, 0)
        Else
            CKErrSw = 1
        End If

        'ソケット数の読込
        If Hensu.RNumA = GetRNumA() Or CKSw = 0 Then
            ' Socket counts are compared with = and no tolerance, and each getter is called twice,
            ' once for the check and once for the write.
            Hensu.RNumA = GetRNumA()
        Else
            CKErrSw = 1
        End If

        If Hensu.RNum1 = GetRNum1() Or CKSw = 0 Then
            Hensu.RNum1 = GetRNum1()
        Else
            CKErrSw = 1
        End If


        '高さのチェック
        If Abs(Hensu.KTakasa - Val(TxtKH.Text)) < 0.000001 Or CKSw = 0 Then
            Hensu.KTakasa = Marume.funMarume(Val(TxtKH.Text), 1 / 1000, 0)
        Else
            CKErrSw = 1
        End If
        If Abs(Hensu.YTakasa - Val(TxtYH.Text)) < 0.000001 Or CKSw = 0 Then
            Hensu.YTakasa = Marume.funMarume(Val(TxtYH.Text), 1 / 1000, 0)
        Else
            CKErrSw = 1
        End If

        'UFuの読込
        'hazi
        If Abs(Hensu.UFu.Haba - GetF(0)) < 0.000001 Or CKSw = 0 Then
            ' Index 0 of each getter feeds UFu and index 1 feeds RFu. These values are stored
            ' exactly as the getters return them, without funMarume.
            Hensu.UFu.Haba = GetF(0)
        Else
            CKErrSw = 1
        End If

        'sen
        If Abs(Hensu.UFu.Sen - GetFuSentan(0)) < 0.000001 Or CKSw = 0 Then
            Hensu.UFu.Sen = GetFuSentan(0)
        Else
            CKErrSw = 1
        End If

        'tuke
        If Abs(Hensu.UFu.Tuke - GetFuTukene(0)) < 0.000001 Or CKSw = 0 Then
            Hensu.UFu.Tuke = GetFuTukene(0)
        Else
            CKErrSw = 1
        End If

        'hanti
        If Abs(Hensu.UFu.Hanti - GetFuHanti(0)) < 0.000001 Or CKSw = 0 Then
            Hensu.UFu.Hanti = GetFuHanti(0)
        Else
            CKErrSw = 1
        End If

        'RFuの読込
        'Hazi
        If Abs(Hensu.RFu.Haba - GetF(1)) < 0.000001 Or CKSw = 0 Then
            Hensu.RFu.Haba = GetF(1)
        Else
            CKErrSw = 1
        End If


        'sen
        If Abs(Hensu.RFu.Sen - GetFuSentan(1)) < 0.000001 Or CKSw = 0 Then
            Hensu.RFu.Sen = GetFuSentan(1)
        Else
            CKErrSw = 1
        End If


        'tuke
        If Abs(Hensu.RFu.Tuke - GetFuTukene(1)) < 0.000001 Or CKSw = 0 Then
            Hensu.RFu.Tuke = GetFuTukene(1)
        Else
            CKErrSw = 1
        End If


        'hanti
        If Abs(Hensu.RFu.Hanti - GetFuHanti(1)) < 0.000001 Or CKSw = 0 Then
            Hensu.RFu.Hanti = GetFuHanti(1)
        Else
            CKErrSw = 1
        End If

        '任意荷重
        If Get_Grid_任意荷重(AeC_GRID任意荷重, CKSw) = 1 Then CKErrSw = 1

        '--------------------キュウシュウスイッチの読込-----------------------------------
        If ChkKyuSyuSw.Checked Then
            ' A checked box maps to 1 and a cleared box maps to 0. In check mode the flag is set
            ' when the stored value is anything other than that number.
            If Hensu.KyuSyuSw = 1 Or CKSw = 0 Then
                Hensu.KyuSyuSw = 1
            Else
                CKErrSw = 1
            End If
        Else
            If Hensu.KyuSyuSw = 0 Or CKSw = 0 Then
                Hensu.KyuSyuSw = 0
            Else
                CKErrSw = 1
            End If
        End If

        'キュウシュウの傾きの読込
        If Abs(Hensu.KyuSyuValue - Val(TxtKyuSyuValue.Text)) < 0.000001 Or CKSw = 0 Then
            ' The slope is rounded to 1/1000 before it is stored.
            Hensu.KyuSyuValue = Marume.funMarume(Val(TxtKyuSyuValue.Text), 1 / 1000, 0)
        Else
            CKErrSw = 1
        End If

        '開水面の設定
        If ChkKaisuiBSw.Checked Then
            If Hensu.KaisuiBSw = 1 Or CKSw = 0 Then
                Hensu.KaisuiBSw = 1
            Else
                CKErrSw = 1
            End If
        Else
            If Hensu.KaisuiBSw = 0 Or CKSw = 0 Then
                Hensu.KaisuiBSw = 0
            Else
                CKErrSw = 1
            End If
        End If

        'ランナの座標
        'A
        ReDim DammyTxt(8)
        ' DammyTxt is a shared array of text boxes that the A, A1 and A1Y rows reuse in turn, so
        ' one loop shape serves all three. ReDim gives it nine slots, 0 to 8, but only slots 0 to
        ' 7 are filled and read. Each group must reassign all eight slots before its loop.
        DammyTxt(0) = TxtRSzA1
        DammyTxt(1) = TxtRSzA2
        DammyTxt(2) = TxtRSzA3
        DammyTxt(3) = TxtRSzA4
        DammyTxt(4) = TxtRSzA5
        DammyTxt(5) = TxtRSzA6
        DammyTxt(6) = TxtRSzA7
        DammyTxt(7) = TxtRSzA8

        For i As Integer = 0 To 7
            ' Each coordinate is checked and stored separately. One mismatching box flags the
            ' whole result, while the matching boxes around it are still written.
            If Abs(Hensu.RSzA(i) - Val(DammyTxt(i).Text)) < 0.000001 Or CKSw = 0 Then
                Hensu.RSzA(i) = Marume.funMarume(Val(DammyTxt(i).Text), 1 / 1000, 0)
            Else
                CKErrSw = 1
            End If
        Next

        'A1
        DammyTxt(0) = TxtRSz11
        ' Slots 0 to 7 now point at the A1 row. The A row references are dropped, but their values
        ' are already in Hensu.RSzA.
        DammyTxt(1) = TxtRSz12
        DammyTxt(2) = TxtRSz13
        DammyTxt(3) = TxtRSz14
        DammyTxt(4) = TxtRSz15
        DammyTxt(5) = TxtRSz16
        DammyTxt(6) = TxtRSz17
        DammyTxt(7) = TxtRSz18

        For i As Integer = 0 To 7
            If Abs(Hensu.RSz1(i) - Val(DammyTxt(i).Text)) < 0.000001 Or CKSw = 0 Then
                Hensu.RSz1(i) = Marume.funMarume(Val(DammyTxt(i).Text), 1 / 1000, 0)
            Else
                CKErrSw = 1
            End If
        Next

        'A1Y
        DammyTxt(0) = TxtRSz1Y1
        ' The same eight slots are pointed at the A1Y row, which fills Hensu.RSz1Y.
        DammyTxt(1) = TxtRSz1Y2
        DammyTxt(2) = TxtRSz1Y3
        DammyTxt(3) = TxtRSz1Y4
        DammyTxt(4) = TxtRSz1Y5
        DammyTxt(5) = TxtRSz1Y6
        DammyTxt(6) = TxtRSz1Y7
        DammyTxt(7) = TxtRSz1Y8

        For i As Integer = 0 To 7
            If Abs(Hensu.RSz1Y(i) - Val(DammyTxt(i).Text)) < 0.000001 Or CKSw = 0 Then
                Hensu.RSz1Y(i) = Marume.funMarume(Val(DammyTxt(i).Text), 1 / 1000, 0)
            Else
                CKErrSw = 1
            End If
        Next

        '長さのチェック
        If Abs(Hensu.Atu.Mae - Val(TxtMae.Text)) < 0.0000001 Or CKSw = 0 Then
            ' From here on the tolerance is 0.0000001. For example, a stored 1.5 against a form
            ' value of 1.5001 differs by 0.0001 and is flagged.
            Hensu.Atu.Mae = Marume.funMarume(Val(TxtMae.Text), 1 / 1000, 0)
        Else
            CKErrSw = 1
        End If

        If Abs(Hensu.Atu.Kou - Val(TxtKou.Text)) < 0.0000001 Or CKSw = 0 Then
            Hensu.Atu.Kou = Marume.funMarume(Val(TxtKou.Text), 1 / 1000, 0)
        Else
            CKErrSw = 1
        End If

        If Abs(Hensu.Atu.KouY - Val(TxtKouY.Text)) < 0.0000001 Or CKSw = 0 Then
            Hensu.Atu.KouY = Marume.funMarume(Val(TxtKouY.Text), 1 / 1000, 0)
        Else
            CKErrSw = 1
        End If

        If Abs(Hensu.Atu.SokuIkei - Val(TxtSokuIkei.Text)) < 0.0000001 Or CKSw = 0 Then
            Hensu.Atu.SokuIkei = Marume.funMarume(Val(TxtSokuIkei.Text), 1 / 1000, 0)
        Else
            CKErrSw = 1
        End If

        If Abs(Hensu.Atu.SokuHyou - Val(TxtSokuHyou.Text)) < 0.0000001 Or CKSw = 0 Then
            Hensu.Atu.SokuHyou = Marume.funMarume(Val(TxtSokuHyou.Text), 1 / 1000, 0)
        Else
            CKErrSw = 1
        End If

        If Abs(Hensu.Atu.KakuCok - Val(TxtKakuCok.Text)) < 0.0000001 Or CKSw = 0 Then
            Hensu.Atu.KakuCok = Marume.funMarume(Val(TxtKakuCok.Text), 1 / 1000, 0)
        Else
            CKErrSw = 1
        End If

        If Abs(Hensu.Atu.KakuHei - Val(TxtKakuHei.Text)) < 0.0000001 Or CKSw = 0 Then
            Hensu.Atu.KakuHei = Marume.funMarume(Val(TxtKakuHei.Text), 1 / 1000, 0)
        Else
            CKErrSw = 1
        End If

        If Abs(Hensu.Atu.KakuY - Val(TxtKakuY.Text)) < 0.0000001 Or CKSw = 0 Then
            Hensu.Atu.KakuY = Marume.funMarume(Val(TxtKakuY.Text), 1 / 1000, 0)
        Else
            CKErrSw = 1
        End If

        If Abs(Hensu.Atu.Hanti - Val(TxtHanti.Text)) < 0.0000001 Or CKSw = 0 Then
            Hensu.Atu.Hanti = Marume.funMarume(Val(TxtHanti.Text), 1 / 1000, 0)
        Else
            CKErrSw = 1
        End If

        If Abs(Hensu.Atu.Tei - Val(TxtTei.Text)) < 0.0000001 Or CKSw = 0 Then
            Hensu.Atu.Tei = Marume.funMarume(Val(TxtTei.Text), 1 / 1000, 0)
        Else
            CKErrSw = 1
        End If

        If Abs(Hensu.Atu.Mat - Val(TxtMat.Text)) < 0.0000001 Or CKSw = 0 Then
            Hensu.Atu.Mat = Marume.funMarume(Val(TxtMat.Text), 1 / 1000, 0)
        Else
            CKErrSw = 1
        End If

        If Abs(Hensu.Keisya.Atu - Val(TxtKeisyaSoku.Text)) < 0.0000001 Or CKSw = 0 Then
            Hensu.Keisya.Atu = Marume.funMarume(Val(TxtKeisyaSoku.Text), 1 / 1000, 0)
        Else
            CKErrSw = 1
        End If

        ' The angle is rounded to 1/1000 like the lengths around it.
        If Abs(Hensu.Keisya.θ - Val(TxtKeisyaDo.Text)) < 0.0000001 Or CKSw = 0 Then
            Hensu.Keisya.θ = Marume.funMarume(Val(TxtKeisyaDo.Text), 1 / 1000, 0)
        Else
            CKErrSw = 1
        End If

        If Abs(Hensu.Keisya.VMae - Val(TxtKeisyaEnchoku.Text)) < 0.0000001 Or CKSw = 0 Then
            Hensu.Keisya.VMae = Marume.funMarume(Val(TxtKeisyaEnchoku.Text), 1 / 1000, 0)
        Else
            CKErrSw = 1
        End If

        If Abs(Hensu.Keisya.VK1 - Val(TxtKeisyaSizumi.Text)) < 0.0000001 Or CKSw = 0 Then
            Hensu.Keisya.VK1 = Marume.funMarume(Val(TxtKeisyaSizumi.Text), 1 / 1000, 0)
        Else
            CKErrSw = 1
        End If

        'ガントリークレーンとスーエツケの設定
        If Abs(Hensu.GCLimit - Val(TxtGCLimit.Text)) < 0.0000001 Or CKSw = 0 Then
            ' GCLimit is the only value here rounded to 1/10000, one more decimal place than the
            ' other limits.
            Hensu.GCLimit = Marume.funMarume(Val(TxtGCLimit.Text), 1 / 10000, 0)
        Else
            CKErrSw = 1
        End If

        If Abs(Hensu.KangenLimit - Val(TxtKangenLimit.Text)) < 0.0000001 Or CKSw = 0 Then
            Hensu.KangenLimit = Marume.funMarume(Val(TxtKangenLimit.Text), 1 / 1000, 0)
        Else
            CKErrSw = 1
        End If

        If Abs(Hensu.SuetukeLimit - Val(TxtSuetukeLimit.Text)) < 0.0000001 Or CKSw = 0 Then
            Hensu.SuetukeLimit = Marume.funMarume(Val(TxtSuetukeLimit.Text), 1 / 1000, 0)
        Else
            CKErrSw = 1
        End If

        '突起物の増分
        If Abs(Hensu.SuetukeSuisin - Val(TxtSuetukeSuisin.Text)) < 0.0000001 Or CKSw = 0 Then
            Hensu.SuetukeSuisin = Marume.funMarume(Val(TxtSuetukeSuisin.Text), 1 / 1000, 0)
        Else
            CKErrSw = 1
        End If

        '計算ピッチのチェック
        If Abs(Hensu.CalPitch - Val(TxtCalPitch.Text)) < 0.0000001 Or CKSw = 0 Then
            Hensu.CalPitch = Marume.funMarume(Val(TxtCalPitch.Text), 1 / 1000, 0)
        Else
            CKErrSw = 1
        End If

        '軸筋偏心
        If GetIkeiIti() = Hensu.Ikei.Iti Or CKSw = 0 Then
            ' GetIkeiIti is compared with = and no tolerance, like the other selector values.
            Hensu.Ikei.Iti = GetIkeiIti()
        Else
            CKErrSw = 1
        End If

        ' GetIkeiValue is called before the θ, L1 and L2 checks, which read GetTxtθ and GetL1L2,
        ' and nothing here reads a value back from it.
        GetIkeiValue()
        ' These three use a much looser tolerance of 0.1 and store the getter's value without
        ' funMarume. For example, a stored θ of 30.00 against 30.05 counts as a match and stores
        ' 30.05, while 30.2 is flagged.
        If Abs(Hensu.Ikei.θ - GetTxtθ()) < 0.1 Or CKSw = 0 Then
            Hensu.Ikei.θ = GetTxtθ()

        Else
            CKErrSw = 1
        End If

        If Abs(Hensu.Ikei.L1 - GetL1L2(1)) < 0.1 Or CKSw = 0 Then
            Hensu.Ikei.L1 = GetL1L2(1)

        Else
            CKErrSw = 1
        End If

        If Abs(Hensu.Ikei.L2 - GetL1L2(2)) < 0.1 Or CKSw = 0 Then
            Hensu.Ikei.L2 = GetL1L2(2)

        Else
            CKErrSw = 1
        End If


        'スリットの幅のチェック
        If Abs(Hensu.SlitCom.H - Val(TxtSlitH.Text)) < 0.0000001 Or CKSw = 0 Then
            Hensu.SlitCom.H = Marume.funMarume(Val(TxtSlitH.Text), 1 / 1000, 0)
        Else
            CKErrSw = 1
        End If

        If Abs(Hensu.SlitCom.Katan - Val(TxtSlitKatan.Text)) < 0.0000001 Or CKSw = 0 Then
            Hensu.SlitCom.Katan = Marume.funMarume(Val(TxtSlitKatan.Text), 1 / 1000, 0)
        Else
            CKErrSw = 1
        End If

        '個数はデフォルトで1個
        If Hensu.SlitCom.N = CInt(Val(TxtSlitN.Text)) Or CKSw = 0 Then
            ' The text goes through Val, here and in the condition above, so empty or non-numeric
            ' text gives 0, and CInt rounds a decimal count.
            Hensu.SlitCom.N = CInt(Val(TxtSlitN.Text))
        Else
            CKErrSw = 1
        End If

        ' Kankaku(0) comes from TxtSlitKyori and Kankaku(1) from TxtSlitKankaku, while only B(0)
        ' is set, from TxtSlitB.
        If Abs(Hensu.SlitCom.Kankaku(0) - Val(TxtSlitKyori.Text)) < 0.0000001 Or CKSw = 0 Then
            Hensu.SlitCom.Kankaku(0) = Marume.funMarume(Val(TxtSlitKyori.Text), 1 / 1000, 0)
        Else
            CKErrSw = 1
        End If


        If Abs(Hensu.SlitCom.B(0) - Val(TxtSlitB.Text)) < 0.0000001 Or CKSw = 0 Then
            Hensu.SlitCom.B(0) = Marume.funMarume(Val(TxtSlitB.Text), 1 / 1000, 0)
        Else
            CKErrSw = 1
        End If

        If Abs(Hensu.SlitCom.Kankaku(1) - Val(TxtSlitKankaku.Text)) < 0.0000001 Or CKSw = 0 Then
            Hensu.SlitCom.Kankaku(1) = Marume.funMarume(Val(TxtSlitKankaku.Text), 1 / 1000, 0)
        Else
            CKErrSw = 1
        End If

        '汐溜Banのチェック
        If Abs(Hensu.Sisuiban.W - Val(txtSisuibanW.Text)) < 0.0000001 Or CKSw = 0 Then
            ' The width W and the three coordinates of G are each rounded to 1/1000.
            Hensu.Sisuiban.W = Marume.funMarume(Val(txtSisuibanW.Text), 1 / 1000, 0)
        Else
            CKErrSw = 1
        End If

        If Abs(Hensu.Sisuiban.G.X - Val(txtSisuibanGX.Text)) < 0.0000001 Or CKSw = 0 Then
            Hensu.Sisuiban.G.X = Marume.funMarume(Val(txtSisuibanGX.Text), 1 / 1000, 0)
        Else
            CKErrSw = 1
        End If

        If Abs(Hensu.Sisuiban.G.Y - Val(txtSisuibanGY.Text)) < 0.0000001 Or CKSw = 0 Then
            Hensu.Sisuiban.G.Y = Marume.funMarume(Val(txtSisuibanGY.Text), 1 / 1000, 0)
        Else
            CKErrSw = 1
        End If

        If Abs(Hensu.Sisuiban.G.Z - Val(txtSisuibanGZ.Text)) < 0.0000001 Or CKSw = 0 Then
            Hensu.Sisuiban.G.Z = Marume.funMarume(Val(txtSisuibanGZ.Text), 1 / 1000, 0)
        Else
            CKErrSw = 1
        End If

        'フェンダーのチェック
        '単位重量
        If Abs(Hensu.FB.BalTan - Val(TxtFBBalTan.Text)) < 0.0000001 Or CKSw = 0 Then
            Hensu.FB.BalTan = Marume.funMarume(Val(TxtFBBalTan.Text), 1 / 1000, 0)
        Else
            CKErrSw = 1
        End If

        '梅単位重量
        If Abs(Hensu.FB.UmeTan - Val(TxtFBUmeTan.Text)) < 0.0000001 Or CKSw = 0 Then
            Hensu.FB.UmeTan = Marume.funMarume(Val(TxtFBUmeTan.Text), 1 / 1000, 0)
        Else
            CKErrSw = 1
        End If

        '防蝕ブロックのチェック
        '単位重量
        If Abs(Hensu.SB.BalTan - Val(TxtSBBalTan.Text)) < 0.0000001 Or CKSw = 0 Then
            Hensu.SB.BalTan = Marume.funMarume(Val(TxtSBBalTan.Text), 1 / 1000, 0)
        Else
            CKErrSw = 1
        End If

        'オサエスイッチ
        If ChkOsaeSw.Checked Then
            ' The checkbox maps to OsaFlgMain 1 when checked and 0 when cleared.
            If Hensu.SB.OsaFlgMain = 1 Or CKSw = 0 Then
                Hensu.SB.OsaFlgMain = 1
            Else
                CKErrSw = 1
            End If
        Else
            If Hensu.SB.OsaFlgMain = 0 Or CKSw = 0 Then
                Hensu.SB.OsaFlgMain = 0
            Else
                CKErrSw = 1
            End If
        End If

        '厚さ
        If Abs(Hensu.SB.OsaAtu - Val(TxtSBOsaeAtu.Text)) < 0.0000001 Or CKSw = 0 Then
            Hensu.SB.OsaAtu = Marume.funMarume(Val(TxtSBOsaeAtu.Text), 1 / 1000, 0)
        Else
            CKErrSw = 1
        End If

        '単位重量
        If Abs(Hensu.SB.OsaTan - Val(TxtSBOsaeTan.Text)) < 0.0000001 Or CKSw = 0 Then
            Hensu.SB.OsaTan = Marume.funMarume(Val(TxtSBOsaeTan.Text), 1 / 1000, 0)
        Else
            CKErrSw = 1
        End If

        'ブロック面積のチェック
        If Abs(Hensu.BLimit - Val(TxtBLimit.Text)) < 0.0000001 Or CKSw = 0 Then
            ' BLimit is the last field checked before the slit grid is read.
            Hensu.BLimit = Marume.funMarume(Val(TxtBLimit.Text), 1 / 1000, 0)
        Else
            CKErrSw = 1
        End If


        'ここから－－-スリット－-－----------------
        Get_Grid_Slit(AeC_GRIDスリット部)

        'ここからSlitPar_Kの計算------------------
        'ゾウトウ部の配列の計算
        tsrB = Hensu.Atu.Mae
        ' Get_Grid_Slit runs in both modes and its result is not checked, so the slit grid never
        ' flags a mismatch. The loop starts from Hensu.Atu.Mae, which in check mode after a
        ' mismatch is still the stored value. It adds each gap Kankaku(i), records BSoutai(i),
        ' then adds the width B(i). For example, with Mae 0.5, Kankaku 1.0 and 2.0, and B 0.3 and
        ' 0.4, BSoutai becomes 1.5 and 3.8. With N of 0 the loop does nothing.
        For i As Integer = 0 To Hensu.SlitPar_K.N - 1
            tsrB += Hensu.SlitPar_K.Kankaku(i)
            Hensu.SlitPar_K.BSoutai(i) = tsrB
            tsrB += Hensu.SlitPar_K.B(i)
        Next

        ' With CKSw 0 every condition above is true, so in that mode only the 任意荷重 grid call can
        ' set the flag.
        Return CKErrSw

    End Function

    ''' <summary>
    ''' Fills in whichever of θ, L1 and L2 is disabled by calling BRINERIACal.KakuL1L2 with mode 1,
    ''' 2 or 3. It passes all three current text values, including the disabled one's old text.
    ''' </summary>
    Private Sub BtnICal1_Click(sender As System.Object, e As System.EventArgs) Handles BtnICal1.Click

        Dim θ, L1, L2 As Double
        Dim Hindo As Double


        θ = Val(Txtθ.Text)
        L1 = Val(TxtL1.Text)
        L2 = Val(TxtL2.Text)
        ' Hindo is the perpendicular total width that GetH works out from the text boxes, not from
        ' Hensu, so it reflects edits not yet read by GetValue.
        Hindo = GetH(0)

        ' θ is tested first, then L1, then L2, so only one box is written per click. If none of
        ' the three is disabled, the click changes nothing.
        If Txtθ.Enabled = False Then
            Txtθ.Text = Format(BRINERIACal.KakuL1L2(θ, L1, L2, Hindo, 1), "0.000")

        ElseIf TxtL1.Enabled = False Then
            TxtL1.Text = Format(BRINERIACal.KakuL1L2(θ, L1, L2, Hindo, 2), "0.000")

        ElseIf TxtL2.Enabled = False Then
            TxtL2.Text = Format(BRINERIACal.KakuL1L2(θ, L1, L2, Hindo, 3), "0.000")
        End If

    End Sub

    ''' <summary>
    ''' Works out a total width from the text boxes for Sw 0, 1 or any other value. It adds the
    ''' sizes of the first RNumA runners to the front gap, the back gap, the gaps between runners
    ''' and, for Sw 0 only, the two GetF values. It then rounds the sum to 1/1000.
    ''' </summary>
    Public Function GetH(ByVal Sw As Integer) As Double
        Dim A, RNumA As Integer
        Dim Mae, Kou, KouY, KakuHei As Double
        ' RSz has nine slots, but each branch fills only slots 0 to 7. sumRSz starts at 0, and
        ' KouY stays 0 outside the Sw 0 branch.
        Dim RSz(8) As Double
        'sumRSzを求める
        Dim sumRSz, SumF As Double

        '0-Runner
        '1-Powerトレイン
        '2-逆鱗
        '-----------------------------------------------------------------------------
        If Sw = 0 Then
            ' Sw 0 reads the A row with its own front, back, KouY and between-runner gaps.
            RNumA = GetRNumA()

            Mae = Marume.funMarume(Val(TxtMae.Text), 1 / 1000, 0)
            Kou = Marume.funMarume(Val(TxtKou.Text), 1 / 1000, 0)
            KouY = Marume.funMarume(Val(TxtKouY.Text), 1 / 1000, 0)
            KakuHei = Marume.funMarume(Val(TxtKakuHei.Text), 1 / 1000, 0)

            RSz(0) = Marume.funMarume(Val(TxtRSzA1.Text), 1 / 1000, 0)
            RSz(1) = Marume.funMarume(Val(TxtRSzA2.Text), 1 / 1000, 0)
            RSz(2) = Marume.funMarume(Val(TxtRSzA3.Text), 1 / 1000, 0)
            RSz(3) = Marume.funMarume(Val(TxtRSzA4.Text), 1 / 1000, 0)
            RSz(4) = Marume.funMarume(Val(TxtRSzA5.Text), 1 / 1000, 0)
            RSz(5) = Marume.funMarume(Val(TxtRSzA6.Text), 1 / 1000, 0)
            RSz(6) = Marume.funMarume(Val(TxtRSzA7.Text), 1 / 1000, 0)
            RSz(7) = Marume.funMarume(Val(TxtRSzA8.Text), 1 / 1000, 0)
            ' Only the Sw 0 direction adds both GetF widths; the other two set SumF to 0.
            SumF = GetF(0) + GetF(1)

            '-----------------------------------------------------------------------------
        ElseIf Sw = 1 Then

            RNumA = GetRNum1()
            ' For Sw 1 and other values, the front and back gaps both come from TxtSokuHyou. The
            ' between-runner gap comes from TxtKakuCok here and from TxtKakuY in the branch below.
            Mae = Marume.funMarume(Val(TxtSokuHyou.Text), 1 / 1000, 0)
            Kou = Marume.funMarume(Val(TxtSokuHyou.Text), 1 / 1000, 0)
            KakuHei = Marume.funMarume(Val(TxtKakuCok.Text), 1 / 1000, 0)

            RSz(0) = Marume.funMarume(Val(TxtRSz11.Text), 1 / 1000, 0)
            RSz(1) = Marume.funMarume(Val(TxtRSz12.Text), 1 / 1000, 0)
            RSz(2) = Marume.funMarume(Val(TxtRSz13.Text), 1 / 1000, 0)
            RSz(3) = Marume.funMarume(Val(TxtRSz14.Text), 1 / 1000, 0)
            RSz(4) = Marume.funMarume(Val(TxtRSz15.Text), 1 / 1000, 0)
            RSz(5) = Marume.funMarume(Val(TxtRSz16.Text), 1 / 1000, 0)
            RSz(6) = Marume.funMarume(Val(TxtRSz17.Text), 1 / 1000, 0)
            RSz(7) = Marume.funMarume(Val(TxtRSz18.Text), 1 / 1000, 0)
            SumF = 0.0#
            '逆鱗
        Else
            RNumA = GetRNum1()
            Mae = Marume.funMarume(Val(TxtSokuHyou.Text), 1 / 1000, 0)
            Kou = Marume.funMarume(Val(TxtSokuHyou.Text), 1 / 1000, 0)
            KakuHei = Marume.funMarume(Val(TxtKakuY.Text), 1 / 1000, 0)

            RSz(0) = Marume.funMarume(Val(TxtRSz1Y1.Text), 1 / 1000, 0)
            RSz(1) = Marume.funMarume(Val(TxtRSz1Y2.Text), 1 / 1000, 0)
            RSz(2) = Marume.funMarume(Val(TxtRSz1Y3.Text), 1 / 1000, 0)
            RSz(3) = Marume.funMarume(Val(TxtRSz1Y4.Text), 1 / 1000, 0)
            RSz(4) = Marume.funMarume(Val(TxtRSz1Y5.Text), 1 / 1000, 0)
            RSz(5) = Marume.funMarume(Val(TxtRSz1Y6.Text), 1 / 1000, 0)
            RSz(6) = Marume.funMarume(Val(TxtRSz1Y7.Text), 1 / 1000, 0)
            RSz(7) = Marume.funMarume(Val(TxtRSz1Y8.Text), 1 / 1000, 0)
            SumF = 0.0#

        End If

        '--------------------------------------------------
        'Sumを求める
        For A = 0 To RNumA - 1
            ' Only the first RNumA entries count, and an RNumA of 0 adds nothing.
            sumRSz = sumRSz + RSz(A)
        Next

        ' For Sw 0 with Ktype 1 or 4, one of the gaps between runners uses KouY and the rest use
        ' KakuHei. For example, with three runners of 2 each, Mae 0.5, Kou 0.5, KouY 0.3, KakuHei
        ' 0.2 and SumF 1.0, this branch gives 6 + 0.5 + 0.3 + 0.2 + 0.5 + 1.0 = 8.5, while the
        ' other branch gives 6 + 0.5 + 0.4 + 0.5 + 1.0 = 8.4.
        If Sw = 0 And (GetKtype() = 1 Or _
                           GetKtype() = 4) Then
            Dim Counts1, Counts2 As Integer

            Counts1 = 0
            ' Counts1 is 1 when there are at least two runners, so there is a gap for KouY.
            If RNumA > 1 Then Counts1 = 1

            Counts2 = 0
            ' Counts2 counts the remaining gaps: RNumA - 2 when there are more than two runners,
            ' otherwise 0.
            If RNumA > 2 Then Counts2 = RNumA - 2

            '海、Ｐトレインがある場合
            sumRSz = sumRSz + Mae + KouY * Counts1 + KakuHei * Counts2 + Kou + SumF
        Else
            '鉄筋がない場合は総数
            sumRSz = sumRSz + Mae + KakuHei * (RNumA - 1) + Kou + SumF
        End If

        ' The sum is rounded to 1/1000, matching the precision of the parts, and it is also the
        ' value formatted with "0.000" by the callers.
        GetH = Marume.funMarume(sumRSz, 1 / 1000, 0)


    End Function

    ''' <summary>
    ''' 設計タブ幅更新: shows the total width in each direction (GetH) beside its label on both
    ''' pages that carry one.
    ''' </summary>
    Public Sub DispAllHaba()
        ' GetH(2) falls into GetH's last branch. Each call reads the text boxes again, so the
        ' labels show the current form rather than Hensu.
        LblRAll.Text = "法線直角方向 = " & Format(GetH(0), "0.000") & " m"
        Lbl1AllN.Text = "法線平行方向－通常 = " & Format(GetH(1), "0.000") & " m"
        Lbl1AllY.Text = "法線平行方向－遊水部 = " & Format(GetH(2), "0.000") & " m"
        LblRAll2.Text = LblRAll.Text
        Lbl1AllN2.Text = Lbl1AllN.Text
        Lbl1AllY2.Text = Lbl1AllY.Text
    End Sub

End Class
