' Plane-geometry helpers for points given as separate X and Y doubles, plus small formatting,
' registry and drive utilities. The geometry rests on funCal_vec2, the 2D cross product of B−A and
' D−C, and funCal_vec1, their dot product. funCal_ktn, funCal_asi and funCal_vec3 build line
' parameters or distances from these. funCal_lsoto clips a segment to a rectangle by calling
' funCal_ktn once per edge. Results come back through ByRef arguments with an Integer status,
' where -1 marks a near-zero denominator below an absolute 1e-10 threshold and leaves the outputs
' unwritten; the module keeps no state between calls.
Option Strict Off
Option Explicit On

Module CalTool
    '***************************************************
    '線分の交点を求める(その1)
    '
    '　A(xa,ya),B(xb,yb)を含むベクトルと
    '　C(xc,yc),D(xd,yd)を含むベクトルが交わる点Kを算出する。
    '　分数表記で2つの直線が交わる点は異なるが、ここでは、
    '　どちらか単純な点の座標値からKを決定します
    '
    '　戻り値　0:交点Kが双方の線分（ベクトル）の内部にある
    '　　　　　2:交点はAB上だが、CDは延長した部分にある
    '　　　　　1:交点はCD上だが、ABは延長した部分にある
    '　　　　　3:2つの直線は交わるが、線分の延長上のみで交わる
    ' 　　　　　-1:2つの直線が平行で、交点が求まらない。
    '***************************************************
    Public Function funCal_ktn(ByVal xa As Double, ByVal ya As Double _
                   , ByVal xb As Double, ByVal yb As Double _
                   , ByVal xc As Double, ByVal yc As Double _
                   , ByVal xd As Double, ByVal yd As Double _
                   , ByRef xk As Double, ByRef yk As Double) As Integer

        '***************
        '２：定数定義部
        '***************

        '***************
        '３：変数定義部
        '***************
        Dim retcd As Integer

        ' tmp1 and tmp2 are the cross products AB×CD and CD×AB, so tmp2 equals -tmp1; tmp3 and
        ' tmp4 are the numerators of the line parameters along AB and CD.
        Dim tmp1 As Double
        Dim tmp2 As Double
        Dim tmp3 As Double
        Dim tmp4 As Double

        ' k1 and k2 are the positions of the crossing along AB and CD, 0 at A or C and 1 at B or
        ' D.
        Dim k1 As Double
        Dim k2 As Double
        '***************
        '４：処理定義部
        '***************

        '１：初期値採番
        retcd = 0

        '２：計算
        tmp1 = funCal_vec2(xa, ya, xb, yb, xc, yc, xd, yd)
        ' Cramer's rule gives k1 = ((C−A)×(D−C))/((B−A)×(D−C)) and k2 =
        ' ((A−C)×(B−A))/((D−C)×(B−A)). Example: A(0,0), B(2,0), C(1,-1), D(1,1) give tmp1 = 4,
        ' tmp3 = 2, tmp2 = -4 and tmp4 = -2, so k1 = k2 = 0.5 and K = (1,0).
        tmp2 = funCal_vec2(xc, yc, xd, yd, xa, ya, xb, yb)
        tmp3 = funCal_vec2(xa, ya, xc, yc, xc, yc, xd, yd)
        tmp4 = funCal_vec2(xc, yc, xa, ya, xa, ya, xb, yb)

        ' Because tmp2 equals -tmp1, this one test guards both divisions. On the -1 return xk and
        ' yk keep whatever the caller passed. The threshold is absolute and does not scale with
        ' the segment lengths.
        If (Math.Abs(tmp1) < 0.0000000001) Then
            retcd = -1  'ゼロ割エラー
            GoTo Proc_Exit
        End If

        k1 = tmp3 / tmp1
        k2 = tmp4 / tmp2

        ' Either line gives the same K in exact arithmetic. The point is taken from the parameter
        ' with the smaller magnitude, that is, from the line on which K lies fewer segment-lengths
        ' from its start point.
        If Math.Abs(k1) <= Math.Abs(k2) Then
            xk = xa * (1.0# - k1) + k1 * xb
            yk = ya * (1.0# - k1) + k1 * yb
        Else
            xk = xc * (1.0# - k2) + k2 * xd
            yk = yc * (1.0# - k2) + k2 * yd
        End If

        ' Both endpoints count as inside, since 0 and 1 are included. The two additions combine,
        ' so 3 means K lies outside both segments, for example k1 = 1.5 and k2 = -0.2.
        retcd = 0
        If k1 < 0 Or k1 > 1# Then retcd = retcd + 1 'ＡＢの外に出ているのは 1
        If k2 < 0 Or k2 > 1# Then retcd = retcd + 2 'ＣＤの外に出ているのは 2

Proc_Exit:
        '正常終了
        funCal_ktn = retcd
    End Function

    '***************************************************
    '線分への垂線を求める
    '
    '　A(xa,ya),B(xb,yb)を含むベクトルへ
    '　C(xc,yc)からの垂線が交わる点Kを算出する。
    '***************************************************
    Public Function funCal_asi(ByVal xa As Double, ByVal ya As Double _
                   , ByVal xb As Double, ByVal yb As Double _
                   , ByVal xc As Double, ByVal yc As Double _
                   , ByRef xk As Double, ByRef yk As Double) As Integer

        '***************
        '２：定数定義部
        '***************

        '***************
        '３：変数定義部
        '***************
        Dim retcd As Integer

        Dim tmp1 As Double
        Dim tmp2 As Double

        Dim k As Double
        '***************
        '４：処理定義部
        '***************

        '１：初期値採番
        retcd = 0

        '２：計算
        tmp1 = funCal_vec1(xa, ya, xb, yb, xa, ya, xc, yc)
        ' tmp1 is (B−A)·(C−A) and tmp2 is |AB|², so k = tmp1/tmp2 is the projection of C onto line
        ' AB in units of AB.
        tmp2 = (xa - xb) * (xa - xb) + (ya - yb) * (ya - yb)

        ' Catches A and B coinciding, with |AB| below about 1e-5. The -1 path leaves xk and yk
        ' untouched.
        If Math.Abs(tmp2) < 0.0000000001 Then
            retcd = -1   'ゼロ割エラー
            GoTo Proc_Exit
        End If

        k = tmp1 / tmp2

        ' Example: A(0,0), B(4,0), C(1,3) give tmp1 = 4, tmp2 = 16 and k = 0.25, so K = (1,0) and
        ' the status is 0.
        xk = xa * (1.0# - k) + k * xb
        yk = ya * (1.0# - k) + k * yb

        '３：線分内判定
        If k <= 1.0# And k >= 0 Then
            retcd = 0
        Else
            ' K is still written when it lies on the extension beyond A (k < 0) or beyond B (k >
            ' 1).
            retcd = 1
        End If

Proc_Exit:
        '正常終了
        funCal_asi = retcd
    End Function

    '************************************************
    'ベクトルAB方向に距離rl先の点を求める
    '************************************************
    Public Function funCal_hrz(ByVal xa As Double, ByVal ya As Double _
                   , ByVal xb As Double, ByVal yb As Double _
                   , ByVal rl As Double _
                   , ByRef xk As Double, ByRef yk As Double) As Integer

        '***************
        '２：定数定義部
        '***************

        '***************
        '３：変数定義部
        '***************
        Dim retcd As Integer

        Dim tmp1 As Double
        Dim k As Double
        '***************
        '４：処理定義部
        '***************

        '１：初期値採番
        retcd = 0

        '２：計算
        tmp1 = Math.Sqrt((xa - xb) * (xa - xb) + (ya - yb) * (ya - yb))

        ' A zero-length AB has no direction, so there is no point to return.
        If Math.Abs(tmp1) < 0.0000000001 Then
            retcd = -1   'ゼロ割エラー
            GoTo Proc_Exit
        End If

        ' k = (L + rl)/L places K at B plus rl along the unit vector from A to B; a negative rl
        ' moves back toward A. Example: A(0,0), B(3,4), L = 5 and rl = 5 give k = 2 and K = (6,8).
        k = (tmp1 + rl) / tmp1

        xk = xa * (1.0# - k) + k * xb
        yk = ya * (1.0# - k) + k * yb

        retcd = 0

Proc_Exit:
        '正常終了
        funCal_hrz = retcd
    End Function

    '************************************************
    'ベクトルABと直行する距離rl先の点を求める
    '************************************************
    Public Function funCal_vrt(ByVal xa As Double, ByVal ya As Double _
                   , ByVal xb As Double, ByVal yb As Double _
                   , ByVal rl As Double _
                   , ByRef xk As Double, ByRef yk As Double) As Integer

        '***************
        '２：定数定義部
        '***************

        '***************
        '３：変数定義部
        '***************
        Dim retcd As Integer

        Dim tmp1 As Double
        Dim k As Double
        '***************
        '４：処理定義部
        '***************

        '１：初期値採番
        retcd = 0

        '２：計算
        tmp1 = Math.Sqrt((xa - xb) * (xa - xb) + (ya - yb) * (ya - yb))

        If Math.Abs(tmp1) < 0.0000000001 Then
            retcd = -1   'ゼロ割エラー
            GoTo Proc_Exit
        End If

        ' k scales the length of AB to rl.
        k = rl / tmp1

        ' The two lines reduce to K = B + k·(−(yb−ya), xb−xa). The offset is AB turned a quarter
        ' turn counterclockwise (with Y up) and anchored at B, so a negative rl lands on the other
        ' side. Example: A(0,0), B(3,4), rl = 5 give k = 1 and K = (-1,7), 5 units from B.
        xk = xb * (1.0# - k) + k * (xb - yb + ya)
        yk = yb * (1.0# - k) + k * (yb - xa + xb)

        retcd = 0

Proc_Exit:
        '正常終了
        funCal_vrt = retcd
    End Function

    '***************************************************
    '内積を求める
    '
    '　A(xa,ya),B(xb,yb)を含むベクトルと
    '　C(xc,yc),D(xd,yd)を含むベクトルの内積を算出する。
    '***************************************************
    Public Function funCal_vec1(ByVal xa As Double, ByVal ya As Double _
                   , ByVal xb As Double, ByVal yb As Double _
                   , ByVal xc As Double, ByVal yc As Double _
                   , ByVal xd As Double, ByVal yd As Double) As Double

        '***************
        '２：定数定義部
        '***************

        '**************
        '３：変数定義部
        '**************
        Dim tmp1 As Double

        '**************
        '４：処理定義部
        '**************

        '２：計算
        tmp1 = (xb - xa) * (xd - xc) + (yb - ya) * (yd - yc)

        '正常終了
        funCal_vec1 = tmp1

    End Function

    '***************************************************
    '外積を求める
    '
    '　A(xa,ya),B(xb,yb)を含むベクトルと
    '　C(xc,yc),D(xd,yd)を含むベクトルの外積を算出する。
    '***************************************************
    Public Function funCal_vec2(ByVal xa As Double, ByVal ya As Double _
                   , ByVal xb As Double, ByVal yb As Double _
                   , ByVal xc As Double, ByVal yc As Double _
                   , ByVal xd As Double, ByVal yd As Double) As Double

        '***************
        '２：定数定義部
        '***************

        '***************
        '３：変数定義部
        '***************
        Dim tmp1 As Double

        '***************
        '４：処理定義部
        '***************

        '２：計算
        tmp1 = (xb - xa) * (yd - yc) - (yb - ya) * (xd - xc)

        '正常終了
        funCal_vec2 = tmp1

    End Function

    '***************************************************
    'ベクトルAB方向線へのCの倍率を求める
    '
    '　A(Xa,Ya),B(Xb,Yb)を含むベクトルと
    '　C(Xc,Yc)への倍率を求める
    '***************************************************
    Public Function funCal_vec3(ByVal Xa As Double, ByVal Ya As Double _
                   , ByVal Xb As Double, ByVal Yb As Double _
                   , ByVal Xc As Double, ByVal Yc As Double) As Double

        '***************
        '２：定数定義部
        '***************

        '***************
        '３：変数定義部
        '***************
        Dim R2 As Double
        Dim tmp2 As Double

        '***************
        '４：処理定義部
        '***************

        tmp2 = Math.Sqrt((Xb - Xa) * (Xb - Xa) + (Yb - Ya) * (Yb - Ya))
        ' With A and B coincident there is no line, so the unsigned distance from A to C is
        ' returned instead and the sign is lost.
        If tmp2 < 0.0000000001 Then
            R2 = Math.Sqrt((Xc - Xa) * (Xc - Xa) + (Yc - Ya) * (Yc - Ya))
        Else
            ' The cross product divided by |AB| is the signed perpendicular distance from C to
            ' line AB, positive when C is left of A→B with Y up. Example: A(0,0), B(4,0), C(1,3)
            ' give 12/4 = 3.
            R2 = funCal_vec2(Xa, Ya, Xb, Yb, Xa, Ya, Xc, Yc) / tmp2
        End If

        '正常終了
        funCal_vec3 = R2

    End Function

    '***************************************************
    '座標点の座標変換
    '***************************************************
    Public Function funCal_cvt(ByVal mx As Double, ByVal my As Double _
                   , ByVal zx As Double, ByVal zy As Double _
                   , ByVal cs As Double, ByVal sn As Double _
                   , ByVal scl As Double, ByVal kx As Double _
                   , ByVal ky As Double, ByRef ax As Double _
                   , ByRef ay As Double) As Integer

        '***************
        '２：定数定義部
        '***************

        '***************
        '３：変数定義部
        '***************
        Dim dx As Double
        Dim dy As Double
        Dim rx As Double
        Dim ry As Double
        Dim retcd As Integer

        ' The point is first taken relative to the source origin (zx,zy).
        dx = mx - zx
        dy = my - zy

        ' Applies the rotation matrix [cs −sn; sn cs], which turns counterclockwise with Y up when
        ' cs and sn are the cosine and sine of one angle, then scales by scl and moves to (kx,ky).
        ' Example: m(2,1), z(1,1), cs 0, sn 1, scl 10, k(100,200) give (100,210).
        rx = dx * cs - dy * sn
        ry = dx * sn + dy * cs

        ax = kx + rx * scl
        ay = ky + ry * scl

        ' No input makes this fail, so the status is always 0.
        retcd = 0
        funCal_cvt = retcd

    End Function

    '***************************************************
    'ベクトルABの線分を枠内にする
    '***************************************************
    Public Function funCal_lsoto(ByRef sx As Double, ByRef sy As Double _
                   , ByRef ex As Double, ByRef ey As Double _
                   , ByVal xmin As Double, ByVal ymin As Double _
                   , ByVal xmax As Double, ByVal ymax As Double) As Integer

        '***************
        '２：定数定義部
        '***************

        '***************
        '３：変数定義部
        '***************
        Dim st As Integer
        Dim ed As Integer
        Dim i As Integer
        Dim retcd As Integer

        ' These slots hold the crossings found. funCal_ktn writes slot i on every non-parallel
        ' edge, but i only advances for a kept point, so a rejected crossing is overwritten by the
        ' next edge.
        Dim x(4) As Double
        Dim y(4) As Double


        st = 0
        ed = 0
        i = 0

        ' An endpoint counts as outside only when it is strictly beyond a border, so one lying on
        ' the frame is inside. When both ends are inside, the segment is returned unchanged with
        ' status 0.
        If sx > xmax Then st = 1
        If sx < xmin Then st = 1
        If sy > ymax Then st = 1
        If sy < ymin Then st = 1
        If ex > xmax Then ed = 1
        If ex < xmin Then ed = 1
        If ey > ymax Then ed = 1
        If ey < ymin Then ed = 1

        If st <> 0 Or ed <> 0 Then
            ' The edges are tested in the order left, top, right, bottom, each passed as a segment
            ' along the frame. Only status 0 is kept, meaning the crossing lies on both the
            ' segment and the edge; parallel edges return -1 and add nothing.
            If funCal_ktn(sx, sy, ex, ey, xmin, ymin, xmin, ymax, x(i), y(i)) = 0 Then
                i = funCal_lsoto_cnt(x, y, i)
            End If

            If funCal_ktn(sx, sy, ex, ey, xmin, ymax, xmax, ymax, x(i), y(i)) = 0 Then
                i = funCal_lsoto_cnt(x, y, i)
            End If

            If funCal_ktn(sx, sy, ex, ey, xmax, ymax, xmax, ymin, x(i), y(i)) = 0 Then
                i = funCal_lsoto_cnt(x, y, i)
            End If

            If funCal_ktn(sx, sy, ex, ey, xmax, ymin, xmin, ymin, x(i), y(i)) = 0 Then
                i = funCal_lsoto_cnt(x, y, i)
            End If

            ' No crossing was kept, so status 1 is returned and the endpoints stay as passed.
            If i = 0 Then
                retcd = 1
                GoTo Proc_Exit
            End If

            ' x(0) comes from the earlier edge in the order above, so start and end can swap. A
            ' crossing at a corner is reported by both edges but counted only once.
            If i = 2 Then
                sx = x(0)
                ex = x(1)
                sy = y(0)
                ey = y(1)
            ElseIf i = 1 And st = 1 And ed = 1 Then
                ' A single crossing with both ends outside, such as a segment touching a corner,
                ' collapses the segment to that point.
                sx = x(0)
                sy = y(0)
                ex = x(0)
                ey = y(0)
            ElseIf i = 1 And st = 1 Then
                ' Example: with a frame of 0..10 on both axes and the segment (-5,5)→(5,5), only
                ' the left edge gives status 0, at (0,5); the right edge gives k1 = 1.5. The start
                ' becomes (0,5) and the end stays.
                sx = x(0)
                sy = y(0)
            ElseIf i = 1 And ed = 1 Then
                ex = x(0)
                ey = y(0)
            End If

        End If

        ' Status 0 covers both a segment that was already inside and one that has been clipped.
        retcd = 0

Proc_Exit:

        funCal_lsoto = retcd
    End Function

    ''' <summary>
    ''' Returns the slot count after the point just written at index i. The count is i+1 if the
    ''' point is new, or i if it matches an earlier slot, so the next edge overwrites it; this
    ''' merges a corner point reported by two adjacent edges.
    ''' </summary>
    Private Function funCal_lsoto_cnt(ByVal x() As Double, ByVal y() As Double, ByVal i As Integer) As Integer
        Dim j As Integer
        Dim tol As Double
        For j = 0 To i - 1
            ' The tolerance is 1e-9 times the earlier point's |x|+|y|, but never less than 1e-9.
            tol = 0.000000001 * Math.Max(1.0#, Math.Abs(x(j)) + Math.Abs(y(j)))
            If Math.Abs(x(j) - x(i)) <= tol And Math.Abs(y(j) - y(i)) <= tol Then
                Return i
            End If
        Next
        Return i + 1
    End Function

    '******************************************************************************
    '作業ログ用日時フォーマット関数
    '
    '@param    C ... 補足コメント
    '******************************************************************************
    Public Function DateTimeforPrn2(ByVal C As String) As String

        '********************************
        '変数定義
        '********************************
        Dim i As Integer
        Dim CC As String
        Dim KStr(5) As String
        Dim dt As Date

        dt = Now
        ' Val turns each two-digit field into a number, and Option Strict Off turns it back into
        ' text without the leading zero, so 07 becomes 7.
        KStr(0) = Val(Format(dt, "yy"))
        KStr(1) = Val(Format(dt, "MM"))
        KStr(2) = Val(Format(dt, "dd"))
        ' Val stops at the first colon, so this yields the hour; the Mid calls start at character
        ' 4 for minutes and at character 7 for seconds.
        KStr(3) = Val(Format(dt, "HH:mm:ss"))
        KStr(4) = Val(Mid(Format(dt, "HH:mm:ss"), 4))
        KStr(5) = Val(Mid(Format(dt, "HH:mm:ss"), 7))

        CC = ""
        i = 0
        Do
            ' Each of the six values is right-aligned in a four-character field, so 7 becomes
            ' three spaces and 7, making a 24-character stamp before the ten-space gap and C.
            CC = CC & Space(4 - Len(KStr(i))) & KStr(i)
            i = i + 1
            If i > 5 Then Exit Do
        Loop

        DateTimeforPrn2 = CC & Space(10) & C

        '****************
        '終了処理
        '****************
Proc_Exit:
    End Function

    '******************************************************************************
    '　小数点実数値を文字列に変換する
    '　戻り値：変換文字列
    '@param   AL ... 文字列全体の長さ
    '@param   SL ... 小数点位置
    '@param    d ... 実数値
    '******************************************************************************
    Public Function Format_DP(ByVal AL As Integer, ByVal SL As Integer, ByVal d As Object) As String

        '********************************
        '変数定義
        '********************************
        Dim Fmt As String
        Dim KStr As String


        ' SL from 0 to 15 picks that many decimals; any other value, including a negative one,
        ' gives 16.
        Select Case SL
            Case 0
                Fmt = "0"
            Case 1
                Fmt = "0.0"
            Case 2
                Fmt = "0.00"
            Case 3
                Fmt = "0.000"
            Case 4
                Fmt = "0.0000"
            Case 5
                Fmt = "0.00000"
            Case 6
                Fmt = "0.000000"
            Case 7
                Fmt = "0.0000000"
            Case 8
                Fmt = "0.00000000"
            Case 9
                Fmt = "0.000000000"
            Case 10
                Fmt = "0.0000000000"
            Case 11
                Fmt = "0.00000000000"
            Case 12
                Fmt = "0.000000000000"
            Case 13
                Fmt = "0.0000000000000"
            Case 14
                Fmt = "0.00000000000000"
            Case 15
                Fmt = "0.000000000000000"
            Case Else
                Fmt = "0.0000000000000000"
        End Select

        ' Format rounds to the chosen decimals; for example AL 8, SL 2 and 3.14159 give 3.14,
        ' padded on the left to eight characters.
        KStr = Format(d, Fmt)

        ' A result longer than AL is returned whole, not cut.
        If AL >= Len(KStr) Then
            Format_DP = Space(AL - Len(KStr)) & KStr
        Else
            Format_DP = KStr
        End If

        '*****************************************************
        '終了処理
        '*****************************************************
Proc_Exit:
    End Function

    ''' <summary>プログラムのフォルダ</summary>
    Public Function GetAppPath() As String
        Return My.Application.Info.DirectoryPath
    End Function

    ''' <summary>現在のユーザーのレジストリ(文字列)。無ければ ""</summary>
    Public Function GetRegValue(ByVal KeyName As String, ByVal ValueName As String) As String
        ' OpenSubKey opens the key read-only and returns Nothing for a missing key. A missing
        ' value yields the "" default, and CStr turns a non-string value, such as a DWORD, into
        ' its text.
        Using k As Microsoft.Win32.RegistryKey = Microsoft.Win32.Registry.CurrentUser.OpenSubKey(KeyName)
            If k Is Nothing Then Return ""
            Return CStr(k.GetValue(ValueName, ""))
        End Using
    End Function

    Public Sub SetRegValue(ByVal KeyName As String, ByVal ValueName As String, ByVal Value As String)
        ' CreateSubKey opens the key for writing, creating it and any missing parent keys first if
        ' needed; the value is stored as REG_SZ.
        Using k As Microsoft.Win32.RegistryKey = Microsoft.Win32.Registry.CurrentUser.CreateSubKey(KeyName)
            k.SetValue(ValueName, Value, Microsoft.Win32.RegistryValueKind.String)
        End Using
    End Sub

    ''' <summary>現在のユーザーのレジストリ(DWORD)。無ければ 0</summary>
    Public Function GetRegWORD(ByVal KeyName As String, ByVal ValueName As String) As Integer
        Using k As Microsoft.Win32.RegistryKey = Microsoft.Win32.Registry.CurrentUser.OpenSubKey(KeyName)
            If k Is Nothing Then Return 0
            ' A missing key or value gives 0; a string value is converted by CInt only if it reads
            ' as a number.
            Return CInt(k.GetValue(ValueName, 0))
        End Using
    End Function

    Public Sub SetRegWORD(ByVal KeyName As String, ByVal ValueName As String, ByVal Value As Integer)
        Using k As Microsoft.Win32.RegistryKey = Microsoft.Win32.Registry.CurrentUser.CreateSubKey(KeyName)
            ' The value is stored as a 32-bit DWORD, the kind GetRegWORD reads back.
            k.SetValue(ValueName, Value, Microsoft.Win32.RegistryValueKind.DWord)
        End Using
    End Sub

    ''' <summary>
    ''' Changes the current drive. A path with no drive letter (this system has none) leaves it.
    ''' </summary>
    Public Sub ChDrive(ByVal Drive As String)
        ' The character class lists both cases, so the match does not depend on Option Compare.
        If Drive Like "[A-Za-z]:*" Then FileSystem.ChDrive(Drive)
    End Sub

End Module
