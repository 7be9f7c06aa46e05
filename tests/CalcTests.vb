Public Class CalcTests
    <Fact>
    Public Sub FunMarumeRoundsToTheUnit()
        Hensu.MaruSw = 0
        Assert.Equal(1.235, funMarume(1.2345, 0.001, 0), 9)
        Assert.Equal(-2.5, funMarume(-2.45, 0.1, 0), 9)
    End Sub
End Class
