''' <summary>
''' Computes the product of inertia about the origin axes for a triangle given by its three corners.
''' The Double overload first takes the signed area from a shoelace sum and returns 0 for a
''' degenerate triangle. If the corners run clockwise, it swaps two of them so the result does not
''' depend on input order. It then sums the polygon edge term over the three edges and divides by
''' 24. The PointF overload widens its arguments and delegates to the Double overload.
''' </summary>
Module basIxy
    Public Structure PointD
        Public X As Double
        Public Y As Double

        Public Sub New(ByVal x As Double, ByVal y As Double)
            Me.X = x
            Me.Y = y
        End Sub
    End Structure

    Public Function Ixy0OfTriangle(ByVal p1 As PointD, ByVal p2 As PointD, ByVal p3 As PointD) As Double
        Dim pts() As PointD = {p1, p2, p3}

        ' ３点が重なっているなら面積 0 です。
        Dim area As Double = 0
        For i As Integer = 0 To 2
            Dim j As Integer = (i + 1) Mod 3
            ' Each term adds to twice the signed area, which is positive for counter-clockwise
            ' order. For (0,0),(1,0),(0,1) the terms are 0, 1 and 0, so the sum is 1.
            area += pts(i).X * pts(j).Y - pts(j).X * pts(i).Y
        Next i

        ' 面積が 0 なら Ixy0 も 0 です
        If Math.Abs(area) = 0 Then Return 0

        ' 時計回りに並んでいるなら反時計回りに並び替えます。
        If area < 0 Then
            ' Swapping the second and third corners reverses the winding, so a clockwise list
            ' gives the same value as the same triangle listed counter-clockwise.
            Dim temp As PointD = pts(1)
            pts(1) = pts(2)
            pts(2) = temp
        End If

        ' Ixy0 を計算します。
        Dim Ixy0 As Double = 0
        For i As Integer = 0 To 2
            Dim j As Integer = (i + 1) Mod 3
            Dim xi As Double = pts(i).X
            Dim yi As Double = pts(i).Y
            Dim xj As Double = pts(j).X
            Dim yj As Double = pts(j).Y

            Dim f As Double = xi * yj - xj * yi
            Dim a As Double = 2 * xi * yi + xi * yj + xj * yi + 2 * xj * yj
            Ixy0 += (a * f)
        Next i
        ' Example (0,0),(1,0),(0,1): only the edge from (1,0) to (0,1) contributes. There f = 1
        ' and a = 1, so the result is 1/24, about 0.0417.
        Ixy0 /= 24

        Return Ixy0
    End Function

    ''' <summary>
    ''' The single-precision coordinates are widened to Double, and the main overload does the work.
    ''' </summary>
    Public Function Ixy0OfTriangle(ByVal p1 As PointF, ByVal p2 As PointF, ByVal p3 As PointF) As Double
        Return Ixy0OfTriangle( _
                New PointD(p1.X, p1.Y), _
                New PointD(p2.X, p2.Y), _
                New PointD(p3.X, p3.Y))
    End Function
End Module
