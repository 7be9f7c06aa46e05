' Rounds a double to a multiple of the unit mr, under a mode Sw and the shared switch
' Hensu.MaruSw, with helpers for floored modulo, base-10 log and digit counting. funMarume divides
' by mr, rounds the magnitude by mode, then restores the sign and multiplies by mr, e.g. 1234.5
' with mr 10 and Sw 1 gives 123.45, then 123, then 1230. A negative Hensu.MaruSw or Sw = 9 returns
' the value unchanged.
Option Strict Off
Option Explicit On
Module Marume
    ' ******************************************************************************
    ' *　機能      : 丸めを行う
    ' *　
    ' *　
    ' *　入力(ByVal): Value As Double  : 処理対象の数値
    ' *               mr As Double     : 指定された最小単位の反数を与える
    ' *               Sw As Integer    : 丸め条件（下記参照）
    ' *　      (OutPut) : なし
    ' *　返り値    : 丸めの結果
    ' *
    ' *　機能説明  :
    ' *  　
    ' *   
    ' ******************************************************************************
    Public Function funMarume(ByVal Value As Double, ByVal mr As Double, Optional Sw As Integer = 0) As Double
        Dim IntVal As Double
        Dim FUG As Double
        Dim FraVal As Double
        Dim Ret As Double
        Dim wVal As Double
        IntVal = 0
        If Hensu.MaruSw < 0 Then
            Ret = Value
        ElseIf Sw = 9 Then
            Ret = Value
        Else
            Value = Value / mr
            ' The sign is stripped so every mode works on the magnitude and FraVal puts it back,
            ' so truncation goes toward zero: -2.7 becomes 2.7, then 2, then -2.
            If Value < 0 Then
                FraVal = -1
                Value = -Value
            Else
                FraVal = 1
            End If

            Select Case Sw
                Case 0
                    If Hensu.MaruSw = 1 Then
                        '4捨5入（0.5は偶数丸め）
                        '微小値を加算On
                        FUG = Value - Fix(Value)
                        ' A fraction within 0.0001 of 0.5 counts as a tie and goes to the even
                        ' integer: 2.5 gives 2, 3.5 gives 4.
                        If FUG > 0.4999 And FUG < 0.5001 Then
                            If Fix(Value) Mod 2 = 0 Then
                                IntVal = Fix(Value)
                            Else
                                IntVal = Fix(Value) + 1
                            End If
                        Else
                            ' The added term is 10^(Int(log10 Value) - 15), scaled to the value's
                            ' magnitude so it only covers representation error: 123.45 adds 1e-13.
                            ' A zero value adds 1e-15 because Log10 returns 0.
                            Value = Value + 0.5 + (1 / 10 ^ (15 - Int(Log10(Value))))  '小数点第１位で切り捨てた場合を考慮
                            IntVal = Fix(Value)
                        End If
                    Else
                        '4捨5入
                        IntVal = Int(Value + 0.5 + (1 / 10 ^ (15 - Int(Log10(Value)))))    '微小値を加算
                    End If
                Case 1
                    '整数位四捨五入
                    IntVal = Int(Value + 0.5 + (1 / 10 ^ (15 - Int(Log10(Value)))))    '微小値を加算
                Case 2
                    '1位四捨五入 残額's
                    IntVal = Int(Value + 0.001)
                    wVal = Int(Value * 10 + 0.001)
                    If funFmod(Value * 10 + 0.001, 1) > 0.001 Then
                        IntVal = Int(Value + 0.501)
                    ElseIf funFmod(wVal, 10) = 5 Then
                        If funFmod(IntVal, 2) <> 0 Then
                            IntVal = IntVal + 1
                        End If
                    ElseIf funFmod(wVal, 10) > 5 Then
                        IntVal = IntVal + 1
                    End If
                Case 3
                    '10位切捨 残額's
                    IntVal = Int(Value + 0.001)
                    wVal = Int(Value * 10 + 0.001)
                    If funFmod(wVal, 10) = 5 Then
                        If funFmod(IntVal, 2) <> 0 Then
                            IntVal = IntVal + 1
                        End If
                    ElseIf funFmod(wVal, 10) > 5 Then
                        IntVal = IntVal + 1
                    End If
                Case 4
                    '整数切捨
                    IntVal = Int(Value + 0.001)
                Case 5
                    '整数切上
                    IntVal = Int(Value - 0.001) + 1
            End Select
            Ret = IntVal * FraVal * mr
        End If

        funMarume = Ret
    End Function
    Public Function funFmod(ByVal X As Double, ByVal y As Double) As Double
        Dim Ans As Double
        Dim I As Double

        ' Int floors, so the result takes the sign of y: funFmod(-1, 10) = 9.
        I = Int(X / y)
        Ans = X - (I * y)

        funFmod = Ans
    End Function
    ' ******************************************************************************
    ' *　機能      : Log10関数
    ' *　
    ' *　
    ' *　入力(ByVal): X As Double  
    ' *　      (OutPut) : なし
    ' *　返り値    : 万用対数
    ' *
    ' *　機能説明  : 
    ' * 
    ' *   
    ' ******************************************************************************
    Public Function Log10(ByVal X As Double)

        ' 相対誤差　約1.0E-16
        If X = 0 Then
            ' Zero returns 0 instead of negative infinity, which keeps the nudge formulas in
            ' funMarume and SKeta finite.
            Log10 = 0
        Else
            Log10 = Math.Log(X) / Math.Log(10)
        End If
    End Function
    ' ******************************************************************************
    ' *　機能      : SKeta 有効桁数
    ' *　
    ' *　
    ' *　入力(ByVal): X As Double  
    ' *　      (OutPut) : なし
    ' *　返り値    : 有効桁数
    ' *
    ' *　機能説明  : 
    ' * 
    ' *   
    ' ******************************************************************************
    Public Function SKeta(ByVal X As Double) As Integer
        If X = 0 Then
            SKeta = 0
        Else
            X = Math.Abs(X)
            ' Counts the digits before the decimal point: 123.4 gives Int(2.09) + 1 = 3. Values
            ' below 1 give zero or less: 0.05 gives -1.
            SKeta = Int(Log10(X + 1 / 10 ^ (14 - Int(Log10(X))))) + 1   '微小値を加算
        End If
    End Function
End Module
