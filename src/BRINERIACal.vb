' Relates a height H, two horizontal positions L1 and L2 and an angle Kaku for point S. Index 1
' derives the angle from L1 and L2, Index 2 derives L1 from L2 and the angle, and any other Index
' derives L2 from L1 and the angle.
Partial Module BRINERIACal 'DRALEZA.dll
    'INPUT:座標値。点S、中心点の座標。INDEX:入力INDEXの場合1
    'INPUT:角度が入力されている場合２
#Region "点Sの座標を求める時"
    Public Function KakuL1L2(Kaku As Double, L1 As Double, L2 As Double, H As Double, Index As Integer) As Double
        ' Stays 0 when a mode's inputs fail their 0.001 check, so 0 also means no result.
        Dim intRtn As Double
        '---------------------
        If H < 0.001 Then
            KakuL1L2 = 0
        Else
            If Index = 1 Then

                If L1 > 0.001 And L2 > 0.001 Then
                    Dim l As Double
                    l = L1 - L2
                    Dim dblLen As Double
                    dblLen = (H ^ 2 + l ^ 2) ^ 0.5
                    Dim dblTheta1 As Double
                    ' Example: L1=5, L2=2, H=4 gives l=3, dblLen=5, Acos(0.6).
                    dblTheta1 = Math.Acos(l / dblLen)
                    intRtn = Degrees(dblTheta1)
                End If
            ElseIf Index = 2 Then
                If L2 > 0.001 And Kaku > 0.001 Then
                    Dim dblRadian As Double
                    dblRadian = Radians(Kaku)
                    Dim l As Double
                    l = H / Math.Tan(dblRadian)
                    intRtn = L2 + l
                End If
            Else
                If L1 > 0.001 And Kaku > 0.001 Then
                    Dim dblRadian As Double
                    dblRadian = Radians(Kaku)
                    Dim l As Double
                    ' Index 2 adds this run to L2 and this mode subtracts it from L1, which
                    ' inverts Index 1.
                    l = H / Math.Tan(dblRadian)
                    intRtn = L1 - l
                End If

            End If

        End If

        KakuL1L2 = intRtn
    End Function
#End Region

End Module
