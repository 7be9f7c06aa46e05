' Holds the program's shared calculation state as module-level globals, the structures that make
' up that state, and a few Win32 declarations. Each structure has an ini routine that zeroes or
' defaults its fields and sizes its arrays. Syokika calls these routines to reset everything, and
' the S_ routines load fixed sample configurations on top of whatever state already exists. Men
' entries are built in steps: MenTuika appends an entry and copies its points, SetMenLNN derives
' its lengths, and SetMenJI tags it with the grid numbers that SearchMenNfromJI later scans for.
' MenCheck tests a candidate point set against minimum lengths built from Atu.Hanti and an angle
' read from frmMain. KeisyaPara's Set routines form a chain in which later steps read fields
' filled by earlier ones.
Imports System.Drawing.Drawing2D
Imports System.Runtime.InteropServices

Module Hensu

    ''' <summary>
    ''' These Win32 entry points take handles as 32-bit Integer values. ShellExecute is bound to the
    ''' ANSI ShellExecuteA export, so its String arguments are marshalled as ANSI text.
    ''' </summary>
    Declare Function GetExitCodeProcess Lib "kernel32" (ByVal hProcess As Integer, ByRef lpExitCode As Integer) As Integer

    Declare Function OpenProcess Lib "kernel32" (ByVal dwDesiredAccess As Integer, ByVal bInheritHandle As Integer, ByVal dwProcessId As Integer) As Integer

    Declare Function GetDesktopWindow Lib "user32" () As Integer

    Declare Function ShellExecute Lib "shell32.dll" Alias "ShellExecuteA" ( _
            ByVal hWnd As Integer, _
            ByVal lpOperation As String, _
            ByVal lpFile As String, _
            ByVal lpParameters As String, _
            ByVal lpDirectory As String, _
            ByVal nShowCmd As Integer) _
        As Integer
    ''' <summary>
    ''' This is the access-rights flag passed as dwDesiredAccess to OpenProcess; GetExitCodeProcess
    ''' needs it on the handle it reads.
    ''' </summary>
    Public Const PROCESS_QUERY_INFORMATION = &H400

    Public Const Sunpo_MojiSize As Integer = 70 '図面出力フォントサイズ
    Public Const Gamen_FontSize As Integer = 11 '操作画面のフォントサイズ

    ''' <summary>
    ''' Path_FB and Path_SB each have 65 slots, indexed 0 to 64. The matching Cnt fields must
    ''' therefore stay at 65 or below.
    ''' </summary>
    Public Path_FB(64) As Path_KArea_Para
    Public Path_SB(64) As Path_KArea_Para
    Public Path_FBCnt As Integer
    Public Path_SBCnt As Integer

    Public TitleUR(1) As String

    Public GcImg() As Bitmap
    Public Structure IPara '断面係数用
        Public Io, S, D, SD2 As Double
        Public I As Double
        Public Sub ini()
            Io = 0 : S = 0 : D = 0 : SD2 = 0
            I = 0
        End Sub
    End Structure

    ''' <summary>
    ''' VGAdd sums only V, G and VG, so the Sw, W and WG of a sum are zero.
    ''' </summary>
    Public Structure VGPara
        Public Sw As Integer
        Public V As Double
        Public G As PointF_
        Public VG As PointF_
        Public W As Double
        Public WG As PointF_

        Public Sub ini()
            Sw = 0 : V = 0 : G.ini() : VG.ini() : W = 0 : WG.ini()
        End Sub

    End Structure

    ''' <summary>
    ''' Unlike most ini routines here, this one loads non-zero defaults instead of zeros.
    ''' </summary>
    Public Structure TanPara
        Public Tekkon As Double '鉄鉱石単積
        Public Mat As Double 'バラスト単積
        Public SeaWater As Double '海水単積
        Public Sub ini()
            Tekkon = 24 : Mat = 22.6 : SeaWater = 10.1
        End Sub
    End Structure

    ''' <summary>
    ''' Each Set routine stores its result in a field and also returns it. SetHAtu must run before
    ''' SetVDash, because SetVDash reads HAtu. SetKP1 and SetVDashHanti must run before SetKP2,
    ''' because SetKP2 reads KP1.X and VDashHanti.
    ''' </summary>
    Public Structure KeisyaPara

        Public Atu As Double
        Public θ As Double
        Public VMae As Double '鋼桁から第一小軌条まで垂直
        Public VK1 As Double '第一小軌条のみ垂直
        Public HAtu As Double
        Public HMae As Double
        Public HHanti As Double
        Public VDash As Double
        Public VDashHanti As Double
        Public KP1 As PointF_
        Public KP2 As PointF_
        Public Sub ini()
            Atu = 0 : θ = 0 : VMae = 0 : VK1 = 0
            HAtu = 0 : HMae = 0 : HHanti = 0
            VDash = 0 : VDashHanti = 0
        End Sub

        ''' <summary>
        ''' Divides Atu by the sine of Radians(θ). Unlike SetHMae there is no θ check, so a zero
        ''' sine gives an infinite or NaN Double rather than an exception.
        ''' </summary>
        Public Function SetHAtu() As Double
            HAtu = Atu / Math.Sin(Radians(θ))
            Return HAtu
        End Function
        ''' <summary>
        ''' HMae is reset to 0 first, so any θ at or below 0.0001 returns 0 instead of dividing by
        ''' the tangent. Example: VMae=3.2 with a tangent of 1 gives 3.2.
        ''' </summary>
        Public Function SetHMae() As Double
            HMae = 0
            If θ > 0.0001 Then
                HMae = VMae / Math.Tan(Radians(θ))
            End If
            Return HMae
        End Function
        ''' <summary>
        ''' Same form as SetHAtu, but it divides the Hanti argument rather than a field; the result
        ''' is stored only in HHanti.
        ''' </summary>
        Public Function SetHHanti(Hanti As Double) As Double
            HHanti = Hanti / Math.Sin(Radians(θ))
            Return HHanti
        End Function
        ''' <summary>
        ''' Uses the HAtu already stored, so SetHAtu must run first. Example: HAtu=0.7 and Mae=0.45
        ''' give dai=0.25, and with a tangent of 1 VDash is 0.25. A Mae larger than HAtu gives a
        ''' negative result.
        ''' </summary>
        Public Function SetVDash(Mae As Double) As Double
            VDash = 0
            Dim dai As Double
            dai = HAtu - Mae
            VDash = dai * Math.Tan(Radians(θ))
            Return VDash
        End Function
        ''' <summary>
        ''' Divides Hanti by the cosine; for example, Hanti=0.2 with a cosine of 0.8 gives 0.25.
        ''' SetKP2 later reads this field.
        ''' </summary>
        Public Function SetVDashHanti(Hanti As Double) As Double
            VDashHanti = Hanti / Math.Cos(Radians(θ))
            Return VDashHanti
        End Function
        ''' <summary>
        ''' KTakasa and Keisya.VMae are read from the module-level globals, not from this instance's
        ''' own VMae. The VDash argument shadows the VDash field. Example: KTakasa=19.7, VMae=3.2
        ''' and VDash=1 give KP1.X=15.5.
        ''' </summary>
        Public Function SetKP1(VDash As Double) As Double
            KP1.X = KTakasa - Keisya.VMae - VDash
            Return KP1.X
        End Function
        ''' <summary>
        ''' Takes h1 as KP1.X minus VDashHanti and h2 as KTakasa, then passes both, with AY, BY and
        ''' CY, to HireiHaibun. Only KP2.X is written. With KP1.X=15.5 and VDashHanti=0.25, h1 is
        ''' 15.25.
        ''' </summary>
        Public Function SetKP2(AY As Double, BY As Double, CY As Double) As Double
            Dim h1 As Double = KP1.X - VDashHanti
            Dim h2 As Double = KTakasa
            KP2.X = HireiHaibun(h1, h2, AY, BY, CY)
            Return KP2.X
        End Function
    End Structure

    Public Structure FuPara
        Public Haba As Double
        Public Sen As Double
        Public Tuke As Double
        Public Hanti As Double
        Public Sub Ini()
            Haba = 0 : Sen = 0 : Tuke = 0 : Hanti = 0
        End Sub
        ''' <summary>
        ''' Copies from this instance into V, not the other way round, so UFu.Copy(RFu) makes RFu
        ''' equal to UFu.
        ''' </summary>
        Public Sub Copy(ByRef V As FuPara)
            V.Haba = Haba : V.Sen = Sen : V.Tuke = Tuke : V.Hanti = Hanti
        End Sub
    End Structure

    Public Structure AtusaPara
        Public Mae As Double
        Public Kou As Double
        Public KouY As Double
        Public SokuHyou As Double
        Public SokuIkei As Double
        Public KakuCok As Double
        Public KakuHei As Double
        Public KakuY As Double
        Public Hanti As Double
        Public Tei As Double
        Public Mat As Double '丸太バーアタッチメント
        Public Sub ini()
            Mae = 0 : Kou = 0 : KouY = 0 : SokuHyou = 0 : SokuIkei = 0
            KakuCok = 0 : KakuHei = 0 : KakuY = 0
            Hanti = 0 : Tei = 0
            Mat = 0
        End Sub
    End Structure

    Public Structure IkeiPara
        Public Iti As Integer '0、なし,1、上辺底辺,2、片側斜辺,3、中間斜辺
        Public θ As Double
        Public L1 As Double
        Public L2 As Double
        Public Sub ini()
            Iti = 0 : θ = 0 : L1 = 0 : L2 = 0
        End Sub
    End Structure

    ''' <summary>
    ''' ini sizes B, Kankaku and BSoutai to six entries each, indexed 0 to 5. N is the count in use,
    ''' so loops bounded by N need N to be 6 or less.
    ''' </summary>
    Public Structure SlitPara
        Public H As Double
        Public Katan As Double
        Public C As Double 'C寸法
        Public N As Integer
        Public B() As Double '鉄筋断面寸法,ウエップ用、最大基本６列まで
        Public Kankaku() As Double
        Public BSoutai() As Double '鉄筋断面寸法,ウエップ用、最大基本６列まで
        Public Sub ini()
            H = 0 : Katan = 0 : C = 0 : N = 0
            ReDim B(5) : Dim I As Integer
            For I = 0 To 5 : B(I) = 0 : Next
            ReDim Kankaku(5)
            For I = 0 To 5 : Kankaku(I) = 0 : Next
            ReDim BSoutai(5) : Dim J As Integer
            For J = 0 To 5 : BSoutai(J) = 0 : Next
        End Sub
    End Structure

    Public Structure ETCKajyuPara '自動計算作業用
        Public Flg As Integer
        Public Name As String
        Public W As Double '質量
        Public G As PointF_ '重心
        Public Sub ini()
            Flg = 0 : Name = "" : W = 0 : G.ini()
        End Sub
    End Structure

    Public Structure ResultPara
        Public W As Double
        Public G As PointF_
        Public C As PointF_
        Public GM As Double
        Public D As Double
        Public D005 As Double
        Public GMFlg As Integer
        Public GCFlg As Integer
        Public Kangen As Double
        Public KangenFlg As Integer
        Public Suetuke As Double
        Public SuetukeFlg As Integer
        Public Sub ini()
            W = 0 : G.ini() : C.ini() : GM = 0 : D = 0 : D005 = 0
            GMFlg = 0 : GCFlg = 0
            Kangen = 0 : KangenFlg = 0
            Suetuke = 0 : SuetukeFlg = 0
        End Sub
    End Structure

    ''' <summary>
    ''' After ini, both 2-D arrays are 8 by 8, indexed 0 to 7 in each dimension.
    ''' </summary>
    Public Structure FirstBallastPara '一段目上増し
        Public UmeFlg(,) As Integer '0,なし　1,埋め
        Public BalAtu(,) As Double 'バラストの厚さ
        Public UmeTan As Double
        Public BalTan As Double
        ''' <summary>
        ''' Calls Umeini and Balini on the module-level FB rather than on Me, so it resets the
        ''' intended arrays only when invoked as FB.ini(). It then sets UmeTan and BalTan on the
        ''' instance itself.
        ''' </summary>
        Public Sub ini()
            FB.Umeini()
            FB.Balini()
            UmeTan = 24 : BalTan = 22.6
        End Sub
        ''' <summary>
        ''' ReDim discards any existing contents and allocates a fresh 8 by 8 array; the loop then
        ''' sets every cell to 0.
        ''' </summary>
        Public Sub Umeini()
            ReDim UmeFlg(7, 7) : Dim I As Integer, J As Integer
            For I = 0 To 7 : For J = 0 To 7
                    UmeFlg(I, J) = 0
                Next : Next
        End Sub
        Public Sub Balini()
            ReDim BalAtu(7, 7) : Dim I As Integer, J As Integer
            For I = 0 To 7 : For J = 0 To 7
                    BalAtu(I, J) = 0
                Next : Next
        End Sub
    End Structure

    Public Structure SecondBallastPara '二段目上増し

        Public BalAtu(,) As Double 'バラストの厚さ
        Public BalChk(,) As Integer
        Public Bal2atu() As Double '１枚鋼板の厚さ
        Public Bal2Chk() As Integer

        Public BalTan As Double

        Public OsaFlgMain As Integer
        Public OsaAtu As Double
        Public OsaTan As Double

        ''' <summary>
        ''' Like FirstBallastPara.ini, this resets arrays through the module-level SB. Neither ini
        ''' nor Balini allocates BalChk or Bal2Chk, so those stay Nothing until assigned.
        ''' </summary>
        Public Sub ini()
            SB.Balini()
            BalTan = 18
            OsaFlgMain = 0
            OsaAtu = 0 : OsaTan = 22.6
        End Sub
        ''' <summary>
        ''' Gives BalAtu 8 by 8 cells and Bal2atu 8 entries, all indexed 0 to 7 and all zero.
        ''' </summary>
        Public Sub Balini()
            ReDim BalAtu(7, 7) : Dim I As Integer, J As Integer
            For I = 0 To 7 : For J = 0 To 7
                    BalAtu(I, J) = 0
                Next : Next
            ReDim Bal2atu(7) : Dim K As Integer
            For K = 0 To 7 : Bal2atu(K) = 0 : Next
        End Sub
    End Structure

    ''' <summary>
    ''' A three-coordinate point held in Doubles. Unlike System.Drawing.PointF it also carries Z.
    ''' </summary>
    Public Structure PointF_
        Public X As Double
        Public Y As Double
        Public Z As Double
        Public Sub ini()
            X = 0 : Y = 0 : Z = 0
        End Sub
    End Structure

    ''' <summary>
    ''' The -1 values set by ini mark VNo, HNo, Type, Zo, ZoAA, OriMenN and KNo as unassigned.
    ''' SearchMenNfromJI matches on VNo, HNo, Type and ZoAA.
    ''' </summary>
    Public Structure MenPara
        Public N As Integer
        Public P() As PointF_
        Public P_B(,) As PointF_
        '番地
        Public VNo As Integer '埋め込みの時は 始点の座標が入る X=0,col=0,Y=0,Row=0,Zo=0
        Public HNo As Integer
        Public Type As Integer  '0 部材定義なし 枠で定めたものから問答無用,1部材終了,2部材の中から問答無用,3桁グループの中から問答無用,4Zグループの中から問答無用,
        '5航行の中から問答無用,6　Sグループ,7　Slit面,8 リブ面,9、縦通リブ面,10ウエップ,11、3次元目上増し、12連結部,13 ガセット,16 スラスト受
        Public Zo As Integer
        Public ZoAA As Integer

        Public OriMenN As Integer
        Public KNo As Integer 'K節点のインデックス index
        '断面積
        Public XH() As PointF_
        Public YH() As PointF_
        Public SH() As PointF_

        Public XH_B(,) As PointF_
        Public YH_B(,) As PointF_
        Public SH_B(,) As PointF_

        Public ZZ As Double
        Public L12, L24, L34, L13, LX5 As Double
        '補助
        Public SA As Double
        Public GA As PointF_
        Public VA As Double
        Public VGA As PointF_
        Public A_BalH(,) As Double
        Public SA_B(,) As Double
        Public GA_B(,) As PointF_
        Public VA_B(,) As Double
        Public VGA_B(,) As PointF_
        '水平
        Public SVH As Double
        Public GVH As PointF_
        Public VVH As Double
        Public VGVH As PointF_
        Public VH_BalH(,) As Double
        Public SVH_B(,) As Double
        Public GVH_B(,) As PointF_
        Public VVH_B(,) As Double
        Public VGVH_B(,) As PointF_
        '左傾斜
        Public SHH As Double
        Public GHH As PointF_
        Public VHH As Double
        Public VGHH As PointF_
        Public HH_BalH(,) As Double
        Public SHH_B(,) As Double
        Public GHH_B(,) As PointF_
        Public VHH_B(,) As Double
        Public VGHH_B(,) As PointF_
        '右傾斜
        Public SSH As Double
        Public GSH As PointF_
        Public VSH As Double
        Public VGSH As PointF_
        Public SH_BalH(,) As Double
        Public SSH_B(,) As Double
        Public GSH_B(,) As PointF_
        Public VSH_B(,) As Double
        Public VGSH_B(,) As PointF_
        '増し材　桁のみ
        Public ZHSw As Integer
        Public SZH As Double
        Public GZH As PointF_
        Public VZH As Double
        Public VGZH As PointF_

        '弾塑性計算用
        Public FBAtu As Double '1段目　バラスト厚
        Public SBAtu As Double '二段目バラスト厚
        Public KB_LX4 As Double
        Public KB_LY4 As Double
        Public KB_LX3 As Double
        Public KB_LY3 As Double
        Public KB_S4 As Double
        Public KB_S3 As Double
        Public KB_EX4 As Double
        Public KB_EX3 As Double
        Public KB_SEX4 As Double
        Public KB_SEX3 As Double
        Public KB_IX04 As Double
        Public KB_IX03 As Double
        Public KB_IX4 As Double
        Public KB_IX3 As Double
        Public KB_IX0S As Double
        Public KB_SEXS As Double
        Public KB_IXS As Double
        Public KB_EY4 As Double
        Public KB_EY3 As Double
        Public KB_SEY4 As Double
        Public KB_SEY3 As Double
        Public KB_IY04 As Double
        Public KB_IY03 As Double
        Public KB_IY4 As Double
        Public KB_IY3 As Double
        Public KB_IY0S As Double
        Public KB_SEYS As Double
        Public KB_IYS As Double
        Public KB_IXY4 As Double
        Public KB_IXY03 As Double
        Public KB_IXY3 As Double
        Public KB_IXY As Double

        ''' <summary>
        ''' N=-1 makes NewP take its else branch, so P gets one slot and P_B is left as it was. XH,
        ''' YH, SH and their _B forms are then resized again, to 5 entries and 5 by 4. Every _B
        ''' accumulator of the A, VH, HH and SH groups is 3 by 4.
        ''' </summary>
        Public Sub ini()
            N = -1 : NewP()
            VNo = -1 : HNo = -1
            Type = -1 : Zo = -1 : ZoAA = -1
            OriMenN = -1
            KNo = -1
            ReDim XH(4) : ReDim YH(4) : ReDim SH(4)
            ReDim XH_B(4, 3) : ReDim YH_B(4, 3) : ReDim SH_B(4, 3)
            ZZ = 0 : L12 = 0 : L24 = 0 : L34 = 0 : L13 = 0 : LX5 = 0
            SA = 0 : GA.ini() : VA = 0 : VGA.ini()
            ReDim A_BalH(2, 3)
            ReDim SA_B(2, 3)
            ReDim GA_B(2, 3)
            ReDim VA_B(2, 3)
            ReDim VGA_B(2, 3)

            SVH = 0 : GVH.ini() : VVH = 0 : VGVH.ini()
            ReDim VH_BalH(2, 3)
            ReDim SVH_B(2, 3)
            ReDim GVH_B(2, 3)
            ReDim VVH_B(2, 3)
            ReDim VGVH_B(2, 3)

            SHH = 0 : GHH.ini() : VHH = 0 : VGHH.ini()
            ReDim HH_BalH(2, 3)
            ReDim SHH_B(2, 3)
            ReDim GHH_B(2, 3)
            ReDim VHH_B(2, 3)
            ReDim VGHH_B(2, 3)

            SSH = 0 : GSH.ini() : VSH = 0 : VGSH.ini()
            ReDim SH_BalH(2, 3)
            ReDim SSH_B(2, 3)
            ReDim GSH_B(2, 3)
            ReDim VSH_B(2, 3)
            ReDim VGSH_B(2, 3)
            ZHSw = 0
            SZH = 0 : GZH.ini() : VZH = 0 : VGZH.ini()

            FBAtu = 0 : SBAtu = 0
            KB_LX4 = 0 : KB_LY4 = 0 : KB_LX3 = 0 : KB_LY3 = 0 : KB_S4 = 0 : KB_S3 = 0
            KB_EX4 = 0 : KB_EX3 = 0 : KB_SEX4 = 0 : KB_SEX3 = 0 : KB_IX04 = 0 : KB_IX03 = 0 : KB_IX4 = 0 : KB_IX3 = 0 : KB_IX0S = 0 : KB_SEXS = 0 : KB_IXS = 0
            KB_EY4 = 0 : KB_EY3 = 0 : KB_SEY4 = 0 : KB_SEY3 = 0 : KB_IY04 = 0 : KB_IY03 = 0 : KB_IY4 = 0 : KB_IY3 = 0 : KB_IY0S = 0 : KB_SEYS = 0 : KB_IYS = 0 : KB_IXY4 = 0 : KB_IXY03 = 0 : KB_IXY3 = 0

        End Sub

        ''' <summary>
        ''' Sizes the per-point arrays from N. For N=4, P, XH, YH and SH get indices 0 to 3, P_B is
        ''' 4 by 3, and the XH_B, YH_B and SH_B arrays are 4 by 4. ReDim without Preserve discards
        ''' existing points, so set N and call NewP before storing any points.
        ''' </summary>
        Public Sub NewP()
            If N > 0 Then
                ReDim P(N - 1)
                ReDim P_B(N - 1, 2)
                ReDim XH(N - 1)
                ReDim YH(N - 1)
                ReDim SH(N - 1)
                ReDim XH_B(N - 1, 3)
                ReDim YH_B(N - 1, 3)
                ReDim SH_B(N - 1, 3)
            Else
                ReDim P(0)
                ReDim XH(0)
                ReDim YH(0)
                ReDim SH(0)
                ReDim XH_B(0, 0)
                ReDim YH_B(0, 0)
                ReDim SH_B(0, 0)
            End If


        End Sub
    End Structure


    ''' <summary>
    ''' MenN is the count of filled Men entries. Syokika and the S_ routines leave Men with one
    ''' spare slot at index 0 and MenN=0.
    ''' </summary>
    Public MenN As Integer
    Public Men() As MenPara '面データ

    Public KihonP1, KihonP2, KihonP3, KihonP4 As PointF_ '基本法線ベクトル
    Public KihonPF1, KihonPF2, KihonPF3, KihonPF4 As PointF_ 'ベクトルの向き係数　0または1　＊を掛けるときは足される数を減じる
    Public KT, YT As VGPara '自重
    Public KSumT As VGPara 'KTからCIまで
    Public FBC, FB1, SB1, SBC, SBSum As VGPara 'バラスト
    Public KEtc, KSisui As VGPara 'その他
    Public KMat, KTB, KMn, KM3, KMS As VGPara '丸太バーアタッチメント
    Public KKo, KSk, KS3 As VGPara '格子
    Public KK11, KK1E, KKAK, KKA3 As VGPara '小軌条


    Public IX4, IX3, IXA, IY4, IY3, IYA, IXYA As IPara

    Public RSz1(7), RSz1Y(7), RSzA(7) As Double

    Public UFu, RFu As FuPara

    Public Atu As AtusaPara
    Public Tan As TanPara

    Public Keisya As KeisyaPara

    Public Ikei As IkeiPara

    Public SlitCom As SlitPara
    Public SlitPar(8) As SlitPara
    Public SlitCom_K, SlitPar_K As SlitPara

    Public EtcK(4) As ETCKajyuPara

    Public Sisuiban As ETCKajyuPara

    Public FB As FirstBallastPara

    Public SB As SecondBallastPara

    Public Result(4) As ResultPara

    ''' <summary>
    ''' These arrays share the 0 to 64 first-index range of Path_FB and Path_SB. The
    ''' three-dimensional forms are 65 by 2 by 4.
    ''' </summary>
    Public KHH(64, 4), KHH_Kara(64), KHH_Jyuten(64), KHH_B(64, 1, 3), KSH(64, 4), KSH_Kara(64), KSH_Jyuten(64), KSH_B(64, 1, 3) As VGPara
    Public KF(1), KFH(1) As VGPara
    Public KK(64, 4), KK_B(64, 1, 3) As VGPara
    Public KVH(64, 4), KVH_Kara(64), KVH_Jyuten(64), KVH_B(64, 1, 3) As VGPara
    Public KSlit(48), KSlit_K(48) As VGPara

    Public KSumAll(4) As VGPara '桁全て
    Public KSumC(4) As VGPara '桁のC書き部分

    Public KVHBn(8), KVHB1(8), KVHA1(8), KVHAS(8) As VGPara

    Public CalFlg, DataFlg, IncrementFlg As Integer
    Public SystemVer As String
    Public FileVer As Integer


    Public BRINERIA_PATH, BRINERIA_FILE, BRINERIA_DATA_PATH As String
    Public KType As Integer 'ユーザー値を取得
    Public MaruSw As Integer '1 丸形状
    Public RNum1 As Integer '乗客桁数
    Public RNumA As Integer
    Public KTakasa, YTakasa As Double 'フロアー高さ
    Public BLimit As Double '浮游船数以外のバラスト幅制限

    ''' <summary>
    ''' Fixed at 513 points, indexed 0 to 512; nothing in this module resizes it.
    ''' </summary>
    Public KP(512) As PointF_  '作業用グローバル変数

    Public KPN As Integer

    Public KyuSyuSw As Integer '給水船関連での改善
    Public KyuSyuValue As Double
    Public KaisuiBSw As Integer '給水船関連での改善　海水搭載平均幅

    '計算条件'
    Public GCLimit As Double
    Public KangenLimit As Double
    Public SuetukeLimit As Double
    Public SuetukeSuisin As Double
    '共通'
    Public CalPitch As Double
    Public FBPitch As Double
    Public SBPitch As Double

    ''' <summary>
    ''' Grows Men to MenN+1 entries with ReDim Preserve, keeping earlier entries, then fills the
    ''' entry at index MenN. MenN is not advanced here, so the caller must increment it afterwards,
    ''' or the next call overwrites the same entry. P must hold at least PN points; a PN of 0 or
    ''' less copies nothing.
    ''' </summary>
    Public Sub MenTuika(ByVal PN As Integer, ByVal P() As PointF_)
        ReDim Preserve Men(MenN)
        ' ini must run before N is set, because ini resets N to -1.
        Men(MenN).ini()
        Men(MenN).N = PN
        Men(MenN).NewP()
        Dim I As Integer
        For I = 0 To Men(MenN).N - 1
            Men(MenN).P(I) = P(I)
        Next
    End Sub
    ''' <summary>
    ''' Fills L12, L24, L34, L13 and LX5 by calling GetSunpoValue on pairs of points. The digits in
    ''' each name are 1-based point numbers, so for N=4, L24 uses P(1) and P(3). Entries whose N is
    ''' not 3, 4 or 5 are left unchanged, and LX5 is written only when N is 5.
    ''' </summary>
    Public Sub SetMenLNN(ByVal N As Integer)
        ' For three points the pairing depends on whether P(0) and P(1) share an X within 0.0001.
        ' If they differ, L34 is 0. If they match, L12 is 0 and the other three lengths use
        ' different pairs.
        If Men(N).N = 3 Then
            If Math.Abs(Men(N).P(0).X - Men(N).P(1).X) > 0.0001 Then
                Men(N).L12 = GetSunpoValue(Men(N).P(0).X, Men(N).P(0).Y, Men(N).P(1).X, Men(N).P(1).Y)
                Men(N).L24 = GetSunpoValue(Men(N).P(1).X, Men(N).P(1).Y, Men(N).P(2).X, Men(N).P(2).Y)
                Men(N).L34 = 0
                Men(N).L13 = GetSunpoValue(Men(N).P(0).X, Men(N).P(0).Y, Men(N).P(2).X, Men(N).P(2).Y)
            Else
                Men(N).L12 = 0
                Men(N).L24 = GetSunpoValue(Men(N).P(0).X, Men(N).P(0).Y, Men(N).P(2).X, Men(N).P(2).Y)
                Men(N).L34 = GetSunpoValue(Men(N).P(1).X, Men(N).P(1).Y, Men(N).P(2).X, Men(N).P(2).Y)
                Men(N).L13 = GetSunpoValue(Men(N).P(0).X, Men(N).P(0).Y, Men(N).P(1).X, Men(N).P(1).Y)
            End If
        ElseIf Men(N).N = 4 Then
            Men(N).L12 = GetSunpoValue(Men(N).P(0).X, Men(N).P(0).Y, Men(N).P(1).X, Men(N).P(1).Y)
            Men(N).L24 = GetSunpoValue(Men(N).P(1).X, Men(N).P(1).Y, Men(N).P(3).X, Men(N).P(3).Y)
            Men(N).L34 = GetSunpoValue(Men(N).P(2).X, Men(N).P(2).Y, Men(N).P(3).X, Men(N).P(3).Y)
            Men(N).L13 = GetSunpoValue(Men(N).P(0).X, Men(N).P(0).Y, Men(N).P(2).X, Men(N).P(2).Y)
        ElseIf Men(N).N = 5 Then
            Men(N).L12 = GetSunpoValue(Men(N).P(0).X, Men(N).P(0).Y, Men(N).P(1).X, Men(N).P(1).Y)
            Men(N).L13 = GetSunpoValue(Men(N).P(0).X, Men(N).P(0).Y, Men(N).P(2).X, Men(N).P(2).Y)
            Men(N).L34 = GetSunpoValue(Men(N).P(2).X, Men(N).P(2).Y, Men(N).P(3).X, Men(N).P(3).Y)
            ' When P(1) and P(4) share an X within 0.0001, the P(1)-P(4) pair goes to L24 and the
            ' P(3)-P(4) pair to LX5. Otherwise the two pairings swap.
            If Math.Abs(Men(N).P(1).X - Men(N).P(4).X) < 0.0001 Then
                Men(N).L24 = GetSunpoValue(Men(N).P(1).X, Men(N).P(1).Y, Men(N).P(4).X, Men(N).P(4).Y)
                Men(N).LX5 = GetSunpoValue(Men(N).P(3).X, Men(N).P(3).Y, Men(N).P(4).X, Men(N).P(4).Y)
            Else
                Men(N).L24 = GetSunpoValue(Men(N).P(3).X, Men(N).P(3).Y, Men(N).P(4).X, Men(N).P(4).Y)
                Men(N).LX5 = GetSunpoValue(Men(N).P(1).X, Men(N).P(1).Y, Men(N).P(4).X, Men(N).P(4).Y)
            End If
        End If
    End Sub
    ''' <summary>
    ''' Records the grid numbers that SearchMenNfromJI matches on. MN must be an existing index of
    ''' Men.
    ''' </summary>
    Public Sub SetMenJI(ByVal VN As Integer, ByVal HN As Integer, ByVal MN As Integer)
        Men(MN).VNo = VN
        Men(MN).HNo = HN
    End Sub
    ''' <summary>
    ''' Scans entries 0 to MenN-1 and returns the first whose VNo and HNo both match, or -1 if none
    ''' does. With MenType 0 only Type 1 entries qualify. Any other MenType admits only Type 4
    ''' entries. Among those, a ZoAA argument of 0 matches entries whose ZoAA is not 1, including
    ''' the ini value -1, and an argument of 1 matches entries whose ZoAA is 1. Any other ZoAA
    ''' argument never matches.
    ''' </summary>
    Public Function SearchMenNfromJI(ByVal VN As Integer, ByVal HN As Integer, Optional ByVal MenType As Integer = 0, Optional ZoAA As Integer = 0) As Integer
        Dim IM As Integer
        For IM = 0 To MenN - 1
            If Men(IM).VNo = VN And Men(IM).HNo = HN Then '座標で検索
                If MenType = 0 Then '普通
                    If Men(IM).Type = 1 Then
                        Return IM
                    End If
                Else
                    If Men(IM).Type = 4 Then
                        ' VB applies Not to the comparison alone, so this reads as (entry ZoAA is
                        ' not 1) And (argument is 0).
                        If Not Men(IM).ZoAA = 1 And ZoAA = 0 Then
                            Return IM
                        ElseIf Men(IM).ZoAA = 1 And ZoAA = 1 Then
                            Return IM
                        End If
                    End If

                End If
            End If
        Next
        Return -1
    End Function
    ''' <summary>
    ''' Returns 0 at once when the check box is unchecked. Otherwise it returns -1 at the first
    ''' tested edge of P that is shorter than its minimum, and 0 if every edge passes. Each minimum
    ''' adds 0.001, so an edge exactly at the bare limit still fails. Zo 0 to 3 read P(0) to P(3),
    ''' Zo 4 and 5 read P(0) to P(2), Zo 6 and 7 read P(0) to P(4), and any Zo above 7 tests nothing
    ''' and returns 0.
    ''' </summary>
    Public Function MenCheck(ByVal Zo As Integer, ByVal P() As PointF_) As Integer
        If frmMain.ChkMenChk.Checked = False Then
            Return 0
        End If
        Dim ChkLength As Double
        Dim θ As Double
        Dim hanti As Double
        θ = frmMain.GetTxtθ()
        hanti = Atu.Hanti * 1
        Dim h1, h2 As Double
        ' All four sides need at least twice hanti; with hanti=0.2, any side under 0.401 fails.
        If Zo = 0 Then
            ChkLength = hanti * 2 + 0.001
            If GetSunpoValue(P(0).X, P(0).Y, P(1).X, P(1).Y) < ChkLength Then Return -1
            If GetSunpoValue(P(1).X, P(1).Y, P(3).X, P(3).Y) < ChkLength Then Return -1
            If GetSunpoValue(P(3).X, P(3).Y, P(2).X, P(2).Y) < ChkLength Then Return -1
            If GetSunpoValue(P(2).X, P(2).Y, P(0).X, P(0).Y) < ChkLength Then Return -1
        ElseIf Zo = 1 Then
            h1 = hanti / Math.Sin(Radians(θ))
            h2 = hanti / Math.Tan(Radians(θ))
            '南北50度ライン判定
            ChkLength = hanti * 2 + 0.001
            If GetSunpoValue(P(1).X, P(1).Y, P(3).X, P(3).Y) < ChkLength Then Return -1
            If GetSunpoValue(P(2).X, P(2).Y, P(0).X, P(0).Y) < ChkLength Then Return -1
            '50度ライン判定優先
            ChkLength = hanti + h1 + 0.001
            If GetSunpoValue(P(0).X, P(0).Y, P(1).X, P(1).Y) < ChkLength Then Return -1
            ChkLength = hanti + h1 + 0.001
            If GetSunpoValue(P(2).X, P(2).Y, P(3).X, P(3).Y) < ChkLength Then Return -1
        ElseIf Zo = 2 Then
            h1 = Math.Abs(hanti / Math.Cos(Radians(θ)))
            h2 = Math.Abs(hanti * Math.Tan(Radians(θ)))
            '南北50度ライン判定
            ChkLength = hanti * 2 + 0.001
            If GetSunpoValue(P(0).X, P(0).Y, P(1).X, P(1).Y) < ChkLength Then Return -1
            If GetSunpoValue(P(3).X, P(3).Y, P(2).X, P(2).Y) < ChkLength Then Return -1
            ChkLength = hanti + h1 + 0.001
            If GetSunpoValue(P(0).X, P(0).Y, P(2).X, P(2).Y) < ChkLength Then Return -1
            ChkLength = hanti + h1 + 0.001
            If GetSunpoValue(P(1).X, P(1).Y, P(3).X, P(3).Y) < ChkLength Then Return -1
        ElseIf Zo = 3 Then
            h1 = Math.Abs(hanti / Math.Cos(Radians(θ)))
            h2 = Math.Abs(hanti * Math.Tan(Radians(θ)))
            '南北50度ライン判定
            ChkLength = hanti * 2 + 0.001
            If GetSunpoValue(P(0).X, P(0).Y, P(1).X, P(1).Y) < ChkLength Then Return -1
            If GetSunpoValue(P(3).X, P(3).Y, P(2).X, P(2).Y) < ChkLength Then Return -1
            ChkLength = hanti + h1 + 0.001
            If GetSunpoValue(P(0).X, P(0).Y, P(2).X, P(2).Y) < ChkLength Then Return -1
            ChkLength = hanti + h1 + 0.001
            If GetSunpoValue(P(1).X, P(1).Y, P(3).X, P(3).Y) < ChkLength Then Return -1
        ElseIf Zo <= 5 Then
            Dim h1t, h2t As Double
            If Zo = 4 Then
                h1 = Math.Abs(hanti / Math.Sin(Radians(θ)))
                h2 = Math.Abs(hanti / Math.Tan(Radians(θ)))
                h1t = Math.Abs(hanti / Math.Cos(Radians(θ)))
                h2t = Math.Abs(hanti * Math.Tan(Radians(θ)))

                '島幅判定
                ChkLength = h2 + h1 + hanti + 0.001
                If GetSunpoValue(P(0).X, P(0).Y, P(1).X, P(1).Y) < ChkLength Then Return -1
                ChkLength = h2t + h1t + hanti + 0.001
                If GetSunpoValue(P(2).X, P(2).Y, P(0).X, P(0).Y) < ChkLength Then Return -1
            Else
                h1 = Math.Abs(hanti / Math.Sin(Radians(θ)))
                h2 = Math.Abs(hanti / Math.Tan(Radians(θ)))
                h1t = Math.Abs(hanti / Math.Cos(Radians(θ)))
                h2t = Math.Abs(hanti * Math.Tan(Radians(θ)))
                '島幅判定
                ChkLength = h1 + h2 + hanti + 0.001
                If GetSunpoValue(P(2).X, P(2).Y, P(1).X, P(1).Y) < ChkLength Then Return -1
                ChkLength = h1t + h2t + hanti + 0.001
                If GetSunpoValue(P(1).X, P(1).Y, P(0).X, P(0).Y) < ChkLength Then Return -1
            End If
        ElseIf Zo <= 7 Then
            Dim h1t, h3 As Double
            ' For the five-point layouts, two sides are held to 2*hanti and two to hanti plus a
            ' sine- or cosine-based offset. The remaining diagonal side is held to the sum of two
            ' hypotenuses built from hanti.
            If Zo = 6 Then
                ChkLength = hanti * 2 + 0.001
                If GetSunpoValue(P(0).X, P(0).Y, P(1).X, P(1).Y) < ChkLength Then Return -1
                If GetSunpoValue(P(2).X, P(2).Y, P(0).X, P(0).Y) < ChkLength Then Return -1
                h1 = Math.Abs(hanti / Math.Sin(Radians(θ)))
                h2 = Math.Abs(hanti / Math.Tan(Radians(θ)))
                h1t = Math.Abs(hanti / Math.Cos(Radians(θ)))
                h3 = Math.Abs(hanti * Math.Tan(Radians(θ)))
                ChkLength = h1t + hanti + 0.001
                If GetSunpoValue(P(1).X, P(1).Y, P(4).X, P(4).Y) < ChkLength Then Return -1
                ChkLength = h1 + hanti + 0.001
                If GetSunpoValue(P(2).X, P(2).Y, P(3).X, P(3).Y) < ChkLength Then Return -1
                ' Example: hanti=0.2 with a tangent of 4/3 gives h2=0.15 and h3 of about 0.2667.
                ' The hypotenuses are then 0.25 and about 0.3333, so ChkLength is about 0.5843.
                ChkLength = (hanti ^ 2 + h2 ^ 2) ^ 0.5 + (hanti ^ 2 + h3 ^ 2) ^ 0.5 + 0.001
                If GetSunpoValue(P(3).X, P(3).Y, P(4).X, P(4).Y) < ChkLength Then Return -1

            Else
                ChkLength = hanti * 2 + 0.001
                If GetSunpoValue(P(3).X, P(3).Y, P(2).X, P(2).Y) < ChkLength Then Return -1
                If GetSunpoValue(P(2).X, P(2).Y, P(0).X, P(0).Y) < ChkLength Then Return -1
                h1 = Math.Abs(hanti / Math.Sin(Radians(θ)))
                h2 = Math.Abs(hanti / Math.Tan(Radians(θ)))
                Dim h1t1, h3t As Double
                h1t1 = Math.Abs(hanti / Math.Cos(Radians(θ)))
                h3t = Math.Abs(hanti * Math.Tan(Radians(θ)))
                ChkLength = h1 + hanti + 0.001
                If GetSunpoValue(P(0).X, P(0).Y, P(1).X, P(1).Y) < ChkLength Then Return -1
                ChkLength = h1t1 + hanti + 0.001
                If GetSunpoValue(P(3).X, P(3).Y, P(4).X, P(4).Y) < ChkLength Then Return -1
                ChkLength = (h2 ^ 2 + hanti ^ 2) ^ 0.5 + (hanti ^ 2 + h3t ^ 2) ^ 0.5 + 0.001
                If GetSunpoValue(P(1).X, P(1).Y, P(4).X, P(4).Y) < ChkLength Then Return -1
            End If
        End If
        Return 0
    End Function

    ''' <summary>
    ''' Resets every shared setting to its starting state: scalar defaults, each structure's ini,
    ''' Men back to a single empty entry with MenN=0, and the calculation limits and pitches. RSz1,
    ''' RSzA and RSz1Y are reallocated to 9 entries, indexed 0 to 8.
    ''' </summary>
    Public Sub Syokika()
        CalFlg = 0 '計算の可否
        DataFlg = 0 'データ入力、計算結果の可否
        FileVer = 1
        TitleUR(0) = "海側"
        TitleUR(1) = "陸側"
        KType = 0
        MaruSw = 0
        RNum1 = 1
        RNumA = 1
        KTakasa = 0
        YTakasa = 0 'フロアー高さ
        BLimit = 0.0
        KyuSyuSw = 0
        KyuSyuValue = 0.01
        KaisuiBSw = 0

        UFu.Ini()
        RFu.Ini()
        ' RFu.Ini above is followed by copying UFu into RFu, so both start out identical.
        UFu.Copy(RFu)
        Atu.ini()
        Tan.ini()
        Keisya.ini()


        ReDim RSz1(8) : ReDim RSzA(8) : ReDim RSz1Y(8)

        Ikei.ini()
        SlitCom.ini()
        Dim I As Integer
        ' Resets all nine SlitPar entries, 0 to 8, whereas S_Sinkaihatu resets only entries 0 to
        ' 7.
        For I = 0 To 8
            SlitPar(I).ini()
        Next
        SlitCom_K.ini()
        SlitPar_K.ini()
        Dim I2 As Integer
        For I2 = 0 To 4
            EtcK(I2).ini()
        Next

        Sisuiban.ini()

        FB.ini()
        SB.ini()

        MenN = 0
        ReDim Men(MenN)

        '計算条件'
        GCLimit = 0.005 'CM,CI
        KangenLimit = 1
        SuetukeLimit = 1
        SuetukeSuisin = 0
        '共通'
        CalPitch = 0.01
        FBPitch = 0.1
        SBPitch = 0.1

        ' frmMain's combo boxes must already hold at least three items, or WinForms throws
        ' ArgumentOutOfRangeException. Setting SelectedIndex also raises SelectedIndexChanged, so
        ' any attached handler runs after FBPitch and SBPitch have been assigned above.
        frmMain.cmbFBPitch.SelectedIndex = 2
        frmMain.cmbSBPitch.SelectedIndex = 2

    End Sub

    ''' <summary>
    ''' Loads one fixed sample configuration into the globals. Values not assigned here, such as
    ''' EtcK, KyuSyuSw or the calculation limits, keep what they held before, so the resulting state
    ''' depends on earlier calls such as Syokika.
    ''' </summary>
    Public Sub S_Sinkaihatu()
        KType = 4
        MaruSw = 0
        RNum1 = 4
        RNumA = 2
        KTakasa = 10 'フロアー高さ
        YTakasa = 10 'フロアー高さ

        UFu.Ini()
        UFu.Haba = 1
        UFu.Hanti = 0.2
        UFu.Sen = 1
        UFu.Tuke = 1
        RFu.Ini()
        ' RFu is cleared and then overwritten with UFu's four values, ending as Haba 1, Hanti 0.2,
        ' Sen 1 and Tuke 1.
        UFu.Copy(RFu)

        Atu.ini()
        Atu.Mae = 0.7
        Atu.Kou = 0.4
        Atu.KouY = 0.4
        Atu.KakuCok = 0.4
        Atu.KakuHei = Atu.KakuCok
        Atu.KakuY = 0.4
        Atu.Hanti = 0.2
        Atu.Tei = 0.6
        Atu.SokuHyou = 0.4
        Atu.SokuIkei = 0.4

        ' Only RSzA and RSz1 are reallocated and zeroed. RSz1Y keeps its size and earlier
        ' contents, and is overwritten only at indices 0 to 3.
        ReDim RSzA(8) : ReDim RSz1(8)
        RSzA(0) = 4.8 '乗客用
        RSzA(1) = 4.1 'Cargo用
        RSz1(0) = 4.4
        RSz1(1) = 4.6
        RSz1(2) = 4.6
        RSz1(3) = 5
        RSz1Y(0) = 4.4
        RSz1Y(1) = 4.6
        RSz1Y(2) = 4.6
        RSz1Y(3) = 5


        Keisya.ini()

        Ikei.ini()
        Ikei.Iti = 0
        Ikei.L1 = 20.9
        Ikei.L2 = 17.58
        Ikei.θ = 75

        SlitCom.ini()
        SlitCom.H = 6.3
        SlitCom.Katan = 3
        Dim I As Integer
        For I = 0 To 7
            SlitPar(I).ini()
        Next
        SlitPar(0).N = 3
        SlitPar(0).Kankaku(0) = 0.8
        SlitPar(0).B(0) = 0.7
        SlitPar(0).Kankaku(1) = 0.6
        SlitPar(0).B(1) = 0.6
        SlitPar(0).Kankaku(2) = 0.6
        SlitPar(0).B(2) = 0.7
        SlitPar(1).N = 3
        SlitPar(1).Kankaku(0) = 0.4
        SlitPar(1).B(0) = 0.7
        SlitPar(1).Kankaku(1) = 0.9
        SlitPar(1).B(1) = 0.6
        SlitPar(1).Kankaku(2) = 0.9
        SlitPar(1).B(2) = 0.7
        SlitPar(2).N = 3
        SlitPar(2).Kankaku(0) = 0.4
        SlitPar(2).B(0) = 0.7
        SlitPar(2).Kankaku(1) = 0.9
        SlitPar(2).B(1) = 0.6
        SlitPar(2).Kankaku(2) = 0.9
        SlitPar(2).B(2) = 0.7
        SlitPar(3).N = 3
        SlitPar(3).Kankaku(0) = 0.4
        SlitPar(3).B(0) = 0.75
        SlitPar(3).Kankaku(1) = 0.6
        SlitPar(3).B(1) = 0.75
        SlitPar(3).Kankaku(2) = 0.6
        SlitPar(3).B(2) = 0.75

        Sisuiban.ini()
        Sisuiban.W = 226.8
        Sisuiban.G.X = 10
        Sisuiban.G.Y = 11.4
        Sisuiban.G.Z = 6.15

        FB.ini()
        ' The row index is RNumA-2, so with RNumA=2 these writes go to row 0. An RNumA of 1 would
        ' give index -1 and throw IndexOutOfRangeException.
        FB.BalAtu(RNumA - 1 - 1, 0) = 0.7
        FB.BalAtu(RNumA - 1 - 1, 1) = 0.8
        FB.BalAtu(RNumA - 1 - 1, 2) = 0.7
        FB.BalAtu(RNumA - 1 - 1, 3) = 0.3
        ' Overrides the values FB.ini has just assigned.
        FB.BalTan = 18
        FB.UmeTan = 22.6
        SB.ini()

        MenN = 0
        ReDim Men(MenN)
    End Sub

    ''' <summary>
    ''' A further fixed sample. It leaves YTakasa, RSz1Y, Keisya, SlitPar and Sisuiban as they were,
    ''' and calls SlitCom.ini without setting any slit values.
    ''' </summary>
    Public Sub S_Kouritu()
        KType = 3
        MaruSw = 0
        RNum1 = 3
        RNumA = 1
        KTakasa = 8.9 'フロアー高さ

        UFu.Ini()
        UFu.Haba = 1
        UFu.Hanti = 0.2
        UFu.Sen = 0.5
        UFu.Tuke = 0.5
        RFu.Ini()
        UFu.Copy(RFu)

        Atu.ini()
        Atu.Mae = 0.4
        Atu.Kou = 0.4

        Atu.KakuCok = 0.2
        Atu.KakuHei = Atu.KakuCok

        Atu.Hanti = 0.2
        Atu.Tei = 0.5
        Atu.SokuHyou = 0.4
        Atu.SokuIkei = 0.4

        ReDim RSzA(8) : ReDim RSz1(8)
        RSzA(0) = 4.3 '乗客用
        RSz1(0) = 4.2
        RSz1(1) = 4.2
        RSz1(2) = 4.2

        Ikei.ini()
        Ikei.Iti = 0
        Ikei.L1 = 11.694
        Ikei.L2 = 13.865
        Ikei.θ = 107

        SlitCom.ini()

        FB.ini()
        FB.BalTan = 22.6
        SB.ini()
        SB.BalTan = 22.6
        MenN = 0
        ReDim Men(MenN)
    End Sub

    ''' <summary>
    ''' A sample that fills Keisya.Atu, θ and VMae, the inputs SetHAtu and SetHMae read. The derived
    ''' H and V fields stay 0 until those Set routines run.
    ''' </summary>
    Public Sub S_KeisyaJireisyu()
        KType = 2
        MaruSw = 0

        RNum1 = 5
        RNumA = 3
        KTakasa = 19.7 'フロアー高さ

        UFu.Ini()
        UFu.Haba = 1.5
        UFu.Hanti = 0.2
        UFu.Sen = 1
        UFu.Tuke = 1
        RFu.Ini()
        UFu.Copy(RFu)

        Atu.ini()
        Atu.Mae = 0.45
        Atu.Kou = 0.45

        Atu.KakuCok = 0.2
        Atu.KakuHei = Atu.KakuCok
        Atu.SokuHyou = 0.45
        Atu.SokuIkei = 0.45
        Atu.Tei = 0.7
        Atu.Hanti = 0.2
        Atu.Mat = 0

        ReDim RSzA(8) : ReDim RSz1(8)
        RSzA(0) = 4.5 '乗客用
        RSzA(1) = 4.5
        RSzA(2) = 4.5
        RSz1(0) = 4.6
        RSz1(1) = 4.7
        RSz1(2) = 4.7
        RSz1(3) = 4.7
        RSz1(4) = 4.6

        Keisya.ini()
        Keisya.Atu = 0.5
        Keisya.θ = 45
        Keisya.VMae = 3.2
        Keisya.VK1 = 3.2

        FB.ini()
        FB.BalTan = 11.1
        FB.UmeTan = 22.2
        SB.ini()

        MenN = 0
        ReDim Men(MenN)
    End Sub

    ''' <summary>
    ''' Unlike the earlier samples it does not ReDim RSzA or RSz1, so entries beyond those assigned
    ''' keep their earlier values. YTakasa is also left as it was.
    ''' </summary>
    Public Sub S_KeisenganH19()

        KType = 0
        MaruSw = 0
        RNum1 = 4
        RNumA = 2
        KTakasa = 16.5 'フロアー高さ
        UFu.Ini()
        UFu.Haba = 1.5
        UFu.Hanti = 0.2
        UFu.Sen = 1
        UFu.Tuke = 1
        RFu.Ini()
        UFu.Copy(RFu)

        Atu.ini()
        Atu.Mae = 0.4
        Atu.Kou = 0.4

        Atu.KakuCok = 0.2
        Atu.KakuHei = Atu.KakuCok
        Atu.SokuHyou = 0.4
        Atu.Tei = 0.6
        Atu.Mat = 0
        Atu.Hanti = 0.2

        RSzA(0) = 4.75 '乗客用
        RSzA(1) = 4.75
        RSz1(0) = 3.6
        RSz1(1) = 3.7
        RSz1(2) = 3.7
        RSz1(3) = 3.6

        Keisya.ini()
        FB.ini()
        SB.ini()

        MenN = 0
        ReDim Men(MenN)
    End Sub

    ''' <summary>
    ''' UFu and RFu are only cleared here, not filled or copied. RSz1Y is written without being
    ''' reallocated.
    ''' </summary>
    Public Sub S_BouhateiSlitH19()
        KType = 1
        MaruSw = 0
        RNum1 = 4
        RNumA = 3
        KTakasa = 10.5 'フロアー高さ
        YTakasa = 11.1 'フロアー高さ
        UFu.Ini()
        RFu.Ini()

        Atu.ini()
        Atu.Mae = 0.8
        Atu.Kou = 0.4
        Atu.KouY = 0.4

        Atu.KakuCok = 0.2
        Atu.KakuHei = Atu.KakuCok
        Atu.KakuY = 0.4
        Atu.Hanti = 0.2
        Atu.SokuHyou = 0.4
        Atu.Tei = 0.6
        Atu.Mat = 0 '丸太墜アタッチメント

        RSzA(0) = 3.2 '乗客用
        RSzA(1) = 3.3
        RSzA(2) = 3.3
        RSz1(0) = 3.4
        RSz1(1) = 3.4
        RSz1(2) = 3.4
        RSz1(3) = 3.4
        RSz1Y(0) = 3.25
        RSz1Y(1) = 3.25
        RSz1Y(2) = 3.25
        RSz1Y(3) = 3.25

        SlitCom.ini()

        SlitCom.H = 8
        SlitCom.Katan = 2.1
        SlitCom.N = 3
        Dim I As Integer
        ' Fills the first three entries with B=0.4 and Kankaku=0.6, then overrides Kankaku(0) with
        ' 0.5. N must stay at 6 or below, the size ini gave these arrays.
        For I = 0 To SlitCom.N - 1
            SlitCom.B(I) = 0.4
            SlitCom.Kankaku(I) = 0.6
        Next
        SlitCom.Kankaku(0) = 0.5

        Keisya.ini()
        FB.ini()
        SB.ini()

        MenN = 0
        ReDim Men(MenN)
    End Sub

    ''' <summary>
    ''' Returns the componentwise sum of X, Y and Z. Both arguments are ByVal copies, so the inputs
    ''' are not changed.
    ''' </summary>
    Public Function PFAdd(ByVal P1 As PointF_, ByVal P2 As PointF_) As PointF_
        Dim P As PointF_
        P.X = P1.X + P2.X : P.Y = P1.Y + P2.Y : P.Z = P1.Z + P2.Z
        Return P
    End Function
    ''' <summary>
    ''' Returns the mean of three points; for example, (0,0,0), (3,0,0) and (0,3,0) give (1,1,0).
    ''' </summary>
    Public Function PFGetS3(ByVal P1 As PointF_, ByVal P2 As PointF_, ByVal P3 As PointF_) As PointF_
        Dim P As PointF_
        P.X = (P1.X + P2.X + P3.X) / 3 : P.Y = (P1.Y + P2.Y + P3.Y) / 3 : P.Z = (P1.Z + P2.Z + P3.Z) / 3
        Return P
    End Function
    ''' <summary>
    ''' Adds G, V and VG only. Sw, W and WG are not summed and come back as 0, because the local V
    ''' starts at its default.
    ''' </summary>
    Public Function VGAdd(ByVal V1 As VGPara, ByVal V2 As VGPara) As VGPara
        Dim V As VGPara
        V.G = PFAdd(V1.G, V2.G) : V.V = V1.V + V2.V : V.VG = PFAdd(V1.VG, V2.VG)
        Return V
    End Function
    Public Structure Path_KArea_Para
        Public Area As GraphicsPath
        Public DFlg As Integer
        Public MenNo As Integer
        ''' <summary>
        ''' Disposes Area but leaves the reference in place. Area must hold a GraphicsPath
        ''' beforehand, since a Nothing Area throws NullReferenceException, and it must be given a
        ''' new GraphicsPath before its next use. MenNo goes back to -1, the same unassigned marker
        ''' MenPara.ini uses.
        ''' </summary>
        Public Sub ini()
            Area.Dispose()
            DFlg = 0
            MenNo = -1
        End Sub
    End Structure

    '---- ライセンス
    Public SP_MODE As Integer               '-1:評価版
    Public NetMode As Integer               '0:ｽｰﾊﾟｰﾌﾟﾛ 1:ﾊｰﾄﾞﾌﾟﾛﾃｸﾄ 2:ｳｪﾌﾞﾗｲｾﾝｽ -1:無し
    Public Srial_No As String = ""
    Public key_tbl(35) As String
    Public g_WebLicense As AECLicense2.Class1
    Public oSuperPro As Superpro
    Public g_UserName As String = ""
    Public g_UserID As String = ""
    Public g_UserPass As String = ""
    Public g_UserPcno As String = ""
    Public g_PDC As Integer
    Public g_ModeFlag As Integer
    Public LMDate As String = ""            '利用期限
    Public TDDate As String = ""
    Public g_VerCheckFlag As Boolean        '起動時に最新ﾊﾞｰｼﾞｮﾝをチェック
    Public AUTO_SW As Boolean               '終了時の保存確認をしない

End Module
