Imports System.Runtime.CompilerServices

''' <summary>
''' The drawing code hands Double coordinates to Graphics; these take them as Single.
''' </summary>
Module GraphicsD
    <Extension()> Public Sub DrawLine(g As Graphics, p As Pen, x1 As Double, y1 As Double, x2 As Double, y2 As Double)
        g.DrawLine(p, CSng(x1), CSng(y1), CSng(x2), CSng(y2))
    End Sub
    <Extension()> Public Sub DrawEllipse(g As Graphics, p As Pen, x As Double, y As Double, w As Double, h As Double)
        g.DrawEllipse(p, CSng(x), CSng(y), CSng(w), CSng(h))
    End Sub
    <Extension()> Public Sub DrawRectangle(g As Graphics, p As Pen, x As Double, y As Double, w As Double, h As Double)
        g.DrawRectangle(p, CSng(x), CSng(y), CSng(w), CSng(h))
    End Sub
End Module
