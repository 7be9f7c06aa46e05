' Draws dimension annotations onto a WinForms Graphics during Paint: a full dimension (extension
' lines, dimension line, arrowheads and a rotated numeric label) and a bare arrow between two
' points. Both drawing functions build their geometry by repeated funCal_vrt and funCal_hrz calls
' from the segment A–B and small fixed offsets. They format the label through FormatFY, whose
' field width is measured in Shift_JIS bytes by LenB, and orient it with Getθ. The remaining
' functions are numeric helpers and checks over the shared module arrays (FB, Men, SlitPar) and
' the counts and type flags (RNumA, RNum1, MenN, KType) that other code must fill before they are
' called.
Option Strict Off
Option Explicit On

Imports System
Imports DRALEZA.Hensu
Imports DRALEZA.BRINERIACal
Imports DRALEZA.CalTool

Partial Module BRINERIACal
    
    ''' <summary>
    ''' Computes all points first, then draws, so every point must be ready before the drawing
    ''' block. A and B are the measured points; Dan stacks the dimension further out in tiers, HouSw
    ''' picks the side, MojiSukimaSw flips the label offset, and IkeihoukouSw selects whether stored
    ''' points are drawn as (Y, X) or (X, Y). AXD/AYD/BXD/BYD only matter when DSw is 1, 2 or 3. It
    ''' always returns 0.
    ''' </summary>
    Public Function DrawSunpo(ByVal AX As Double, ByVal AY As Double, ByVal BX As Double, ByVal BY As Double, ByVal Moji As String, ByVal Value As Double, ByVal USSw As Integer, ByVal Dan As Integer, ByVal e As System.Windows.Forms.PaintEventArgs, Optional ByVal IkeihoukouSw As Integer = 0, Optional ByVal HouSw As Integer = 0, Optional ByVal MojiSukimaSw As Integer = 0, Optional ByVal Yatype As Integer = 2, Optional ByVal AXD As Double = 0, Optional ByVal AYD As Double = 0, Optional ByVal BXD As Double = 0, Optional ByVal BYD As Double = 0, Optional ByVal DSw As Integer = 0) As Object
        
        ' Only arrow styles 2 and 3 exist here; any other value falls back to 2.
        If Yatype <> 3 Then
            Yatype = 2
        End If
        Dim M As Double
        Dim d1 As Double
        Dim div As Double
        Dim YKs As Double
        Dim YKe As Double
        Dim Bar As Double
        Dim UEs As PointF_
        Dim UEe As PointF_
        Dim Urs As PointF_
        Dim Ure As PointF_
        Dim SHs As PointF_
        Dim SHe As PointF_
        Dim Sys As PointF_
        Dim Sye As PointF_
        Dim Mys As PointF_
        Dim UEsD As PointF_
        Dim SHsD As PointF_
        Dim YKsH As PointF_
        Dim YKsE As PointF_
        Dim SHsH As PointF_
        Dim SHsE As PointF_
        Dim Mas As PointF_
        Dim Mae As PointF_
        Dim Cry As PointF_
        Dim BaseSunpoX As PointF_
        Dim Msw As Integer
        Dim sSW As Integer
        Dim aez As Double
        Dim sMoji As String
        Dim KASw As Integer
        KASw = 1
        Dim FgStr As String
        FgStr = ","
        ' A Value of about -9999999 or below draws the label text alone, with no number appended.
        If Value < -9999998.9999 Then
            sMoji = Moji
        Else
            ' KASw = 1 makes FormatFY insert FgStr as a thousands separator with no decimals, so
            ' 12345 with Moji "L=" becomes "L=12,345".
            sMoji = Moji & FormatFY(Value, 0, 0, 0, 0, 0, 0, KASw, FgStr)
        End If
        
        Dim TenSpc As Double
        Dim YBuki As PointF_
        Dim SunpoStr As PointF_
        
        Msw = LenB(sMoji)
        Dim Fs As Integer = 11
        With e.Graphics
            Dim myFont As New Font("ＭＳ ゴシック", Fs)
            ' The measured width (aez) and height drive the label centering and the tier spacing
            ' below, so they depend on this font and size.
            Dim MS As SizeF = .MeasureString(sMoji, myFont)
            aez = MS.Width
            
            Dim p1 As New System.Drawing.Pen(System.Drawing.Color.Aqua)
            Dim myBrush As New System.Drawing.SolidBrush(Color.Aqua)
            M = 5
            ' Each tier adds 1.2 text heights. With a height of 15, Dan 0 gives 25, Dan 1 gives 43
            ' and Dan 2 gives 61.
            d1 = 25 + MS.Height * 1.2 * Dan
            div = 5
            YKs = 4
            YKe = 6
            Bar = 8
            TenSpc = 1
            sSW = 0
            Dim Mye13K As Integer
            ' The sign multiplies every offset from the measured line, so HouSw moves the whole
            ' dimension to the opposite side.
            If HouSw = 0 Then
                Mye13K = 1
            Else
                Mye13K = -1
            End If
            Dim MojiFuk As Integer
            ' MojiFuk only flips the direction in which the label sits away from the dimension
            ' line.
            If MojiSukimaSw = 0 Then
                MojiFuk = 1
            Else
                MojiFuk = -1
            End If
            '-------------- 寸法補助線
            funCal_vrt(BX, BY, AX, AY, Mye13K * M, UEs.X, UEs.Y) '内法開始
            ' For Dan 0 the extension line runs from offset M = 5 to M + d1 = 30. The dimension
            ' line sits div = 5 short of its end, at 25, and the arrowhead base points lie YKs / 2
            ' either side of that, at 23 and 27.
            funCal_vrt(BX, BY, AX, AY, Mye13K * (M + d1), UEe.X, UEe.Y) '内法終了
            funCal_vrt(BX, BY, AX, AY, Mye13K * (M + d1 - div), Urs.X, Urs.Y) '寸法補助線開始
            funCal_vrt(BX, BY, AX, AY, Mye13K * (M + d1 - div - YKs / 2), YKsH.X, YKsH.Y) '引出中心
            funCal_vrt(BX, BY, AX, AY, Mye13K * (M + d1 - div + YKs / 2), YKsE.X, YKsE.Y) '引出中心
            ' Style 2 and style 3 compute the arrowhead wing points with opposite signs, so the
            ' heads at Urs face opposite ways.
            If Yatype = 2 Then
                funCal_vrt(YKsE.X, YKsE.Y, YKsH.X, YKsH.Y, Mye13K * -YKe, Sys.X, Sys.Y) '寸法
                funCal_vrt(YKsH.X, YKsH.Y, YKsE.X, YKsE.Y, Mye13K * YKe, Sye.X, Sye.Y) '寸法
            Else
                funCal_vrt(YKsE.X, YKsE.Y, YKsH.X, YKsH.Y, Mye13K * YKe, Sys.X, Sys.Y) '寸法
                funCal_vrt(YKsH.X, YKsH.Y, YKsE.X, YKsE.Y, Mye13K * -YKe, Sye.X, Sye.Y) '寸法
            End If
            
            ' Only the first extension line can start from the alternate pair; these points are
            ' used when DSw is 1 or 3.
            If DSw > 0 Then
                funCal_vrt(BXD, BYD, AXD, AYD, Mye13K * M, UEsD.X, UEsD.Y) '内法開始
            End If
            '-------------- 開始寸法中心
            If sSW = 1 Then
                If IkeihoukouSw = 0 Then
                    e.Graphics.DrawLine(System.Drawing.Pens.Aqua, CInt(UEs.Y) + 5, CInt(UEs.X), CInt(UEs.Y) - 5, CInt(UEs.X))
                    e.Graphics.DrawLine(System.Drawing.Pens.Aqua, CInt(UEs.Y), CInt(UEs.X) + 5, CInt(UEs.Y), CInt(UEs.X) - 5)
                Else
                    e.Graphics.DrawLine(System.Drawing.Pens.Aqua, CInt(UEs.X) + 5, CInt(UEs.Y), CInt(UEs.X) - 5, CInt(UEs.Y))
                    e.Graphics.DrawLine(System.Drawing.Pens.Aqua, CInt(UEs.X), CInt(UEs.Y) + 5, CInt(UEs.X), CInt(UEs.Y) - 5)
                End If
            End If
            ' The same construction is repeated from A toward B with negated offsets, giving the
            ' extension line, dimension-line end (Mys) and arrowhead wings at the other end.
            funCal_vrt(AX, AY, BX, BY, Mye13K * -M, SHs.X, SHs.Y) '内法開始
            
            funCal_vrt(AX, AY, BX, BY, Mye13K * (-M - d1), SHe.X, SHe.Y) '内法終了
            funCal_vrt(AX, AY, BX, BY, Mye13K * (-M - d1 + div), Mys.X, Mys.Y) '寸法補助線開始
            funCal_vrt(AX, AY, BX, BY, Mye13K * (-M - d1 + div + YKs / 2), SHsH.X, SHsH.Y) '引出中心
            funCal_vrt(AX, AY, BX, BY, Mye13K * (-M - d1 + div - YKs / 2), SHsE.X, SHsE.Y) '引出中心
            If Yatype = 2 Then
                funCal_vrt(SHsE.X, SHsE.Y, SHsH.X, SHsH.Y, Mye13K * YKe, Mas.X, Mas.Y) '寸法
                funCal_vrt(SHsH.X, SHsH.Y, SHsE.X, SHsE.Y, Mye13K * -YKe, Mae.X, Mae.Y) '寸法
            Else
                funCal_vrt(SHsE.X, SHsE.Y, SHsH.X, SHsH.Y, Mye13K * -YKe, Mas.X, Mas.Y) '寸法
                funCal_vrt(SHsH.X, SHsH.Y, SHsE.X, SHsE.Y, Mye13K * YKe, Mae.X, Mae.Y) '寸法
            End If
            ' Ure and Cry are taken from each end of the dimension line with the distance Bar. The
            ' drawing block uses them as the line's endpoints only for style 3.
            funCal_hrz(Mys.X, Mys.Y, Urs.X, Urs.Y, Bar, Ure.X, Ure.Y) '寸法開始
            funCal_hrz(Urs.X, Urs.Y, Mys.X, Mys.Y, Bar, Cry.X, Cry.Y) '開始

            If DSw > 0 Then
                funCal_vrt(AXD, AYD, BXD, BYD, Mye13K * -M, SHsD.X, SHsD.Y)
            End If
            ' The label is anchored relative to the midpoint of the dimension line.
            BaseSunpoX.X = (Urs.X + Mys.X) / 2
            BaseSunpoX.Y = (Urs.Y + Mys.Y) / 2
            If sSW = 1 Then
                If IkeihoukouSw = 0 Then
                    e.Graphics.DrawLine(System.Drawing.Pens.Violet, CInt(BaseSunpoX.Y) + 5, CInt(BaseSunpoX.X), CInt(BaseSunpoX.Y) - 5, CInt(BaseSunpoX.X))
                    e.Graphics.DrawLine(System.Drawing.Pens.Violet, CInt(BaseSunpoX.Y), CInt(BaseSunpoX.X) + 5, CInt(BaseSunpoX.Y), CInt(BaseSunpoX.X) - 5)
                Else
                    e.Graphics.DrawLine(System.Drawing.Pens.Violet, CInt(BaseSunpoX.X) + 5, CInt(BaseSunpoX.Y), CInt(BaseSunpoX.X) - 5, CInt(BaseSunpoX.Y))
                    e.Graphics.DrawLine(System.Drawing.Pens.Violet, CInt(BaseSunpoX.X), CInt(BaseSunpoX.Y) + 5, CInt(BaseSunpoX.X), CInt(BaseSunpoX.Y) - 5)
                End If
            End If
            
            ' With USSw = 0 the anchor is TenSpc away from the line. Otherwise it is a further
            ' text height away, so the text lands on the other side. MojiFuk flips either offset.
            If USSw = 0 Then '内法
                funCal_vrt(Mys.X, Mys.Y, BaseSunpoX.X, BaseSunpoX.Y, MojiFuk * -TenSpc, YBuki.X, YBuki.Y) 'TenSpc shita hukasa
            Else 'aez
                funCal_vrt(Mys.X, Mys.Y, BaseSunpoX.X, BaseSunpoX.Y, MojiFuk * (TenSpc + MS.Height), YBuki.X, YBuki.Y)
            End If

            If sSW = 1 Then
                If IkeihoukouSw = 0 Then
                    e.Graphics.DrawLine(System.Drawing.Pens.Green, CInt(YBuki.Y) + 5, CInt(YBuki.X), CInt(YBuki.Y) - 5, CInt(YBuki.X))
                    e.Graphics.DrawLine(System.Drawing.Pens.Green, CInt(YBuki.Y), CInt(YBuki.X) + 5, CInt(YBuki.Y), CInt(YBuki.X) - 5)
                Else
                    e.Graphics.DrawLine(System.Drawing.Pens.Green, CInt(YBuki.X) + 5, CInt(YBuki.Y), CInt(YBuki.X) - 5, CInt(YBuki.Y))
                    e.Graphics.DrawLine(System.Drawing.Pens.Green, CInt(YBuki.X), CInt(YBuki.Y) + 5, CInt(YBuki.X), CInt(YBuki.Y) - 5)
                End If
            End If
            
            Dim tns As Integer
            ' Because the draw axes swap with IkeihoukouSw, the sign of the half-width shift must
            ' flip too for the label to stay centered.
            If IkeihoukouSw = 0 Then
                tns = 1
            Else
                tns = -1
            End If
            
            ' Moving the anchor half the measured width back along the line centers the text. For
            ' a 60-pixel label that is 30 toward one end, and USSw reverses the direction to match
            ' the opposite text side.
            If USSw = 0 Then
                funCal_vrt(BaseSunpoX.X, BaseSunpoX.Y, YBuki.X, YBuki.Y, tns * aez / 2, SunpoStr.X, SunpoStr.Y)
            Else
                funCal_vrt(BaseSunpoX.X, BaseSunpoX.Y, YBuki.X, YBuki.Y, tns * -aez / 2, SunpoStr.X, SunpoStr.Y)
            End If
            If sSW = 1 Then
                If IkeihoukouSw = 0 Then
                    e.Graphics.DrawLine(System.Drawing.Pens.Yellow, CInt(SunpoStr.Y) + 5, CInt(SunpoStr.X), CInt(SunpoStr.Y) - 5, CInt(SunpoStr.X))
                    e.Graphics.DrawLine(System.Drawing.Pens.Yellow, CInt(SunpoStr.Y), CInt(SunpoStr.X) + 5, CInt(SunpoStr.Y), CInt(SunpoStr.X) - 5)
                Else
                    e.Graphics.DrawLine(System.Drawing.Pens.Yellow, CInt(SunpoStr.X) + 5, CInt(SunpoStr.Y), CInt(SunpoStr.X) - 5, CInt(SunpoStr.Y))
                    e.Graphics.DrawLine(System.Drawing.Pens.Yellow, CInt(SunpoStr.X), CInt(SunpoStr.Y) + 5, CInt(SunpoStr.X), CInt(SunpoStr.Y) - 5)
                End If
            End If
'------------------------------------------------------------------------------
            If IkeihoukouSw = 0 Then
                ' In this branch every stored point is drawn as (Y, X). DSw 1 or 3 starts the
                ' first extension line at UEsD instead of UEs.
                If DSw <> 1 And DSw <> 3 Then
                    e.Graphics.DrawLine(p1, CInt(UEs.Y), CInt(UEs.X), CInt(UEe.Y), CInt(UEe.X))
                Else
                    e.Graphics.DrawLine(p1, CInt(UEsD.Y), CInt(UEsD.X), CInt(UEe.Y), CInt(UEe.X))
                End If
                ' DSw 2 or 3 starts the second extension line at SHsD.
                If DSw <> 2 And DSw <> 3 Then
                    e.Graphics.DrawLine(p1, CInt(SHs.Y), CInt(SHs.X), CInt(SHe.Y), CInt(SHe.X))
                Else
                    e.Graphics.DrawLine(p1, CInt(SHsD.Y), CInt(SHsD.X), CInt(SHe.Y), CInt(SHe.X))
                End If
                ' Style 2 draws the dimension line between the arrow tips; style 3 draws it
                ' between the points beyond the ends.
                If Yatype = 2 Then
                    e.Graphics.DrawLine(p1, CInt(Urs.Y), CInt(Urs.X), CInt(Mys.Y), CInt(Mys.X))
                Else
                    e.Graphics.DrawLine(p1, CInt(Ure.Y), CInt(Ure.X), CInt(Cry.Y), CInt(Cry.X))
                End If
                
                ' The length is measured on rounded coordinates. A style-2 dimension no longer
                ' than 2 × YKe = 12 is drawn without arrowheads, while style 3 always gets them.
                If (((CInt(Urs.Y) - CInt(Mys.Y)) ^ 2 + (CInt(Urs.X) - CInt(Mys.X)) ^ 2) ^ 0.5 > YKe * 2 Or Yatype <> 2) Then
                    e.Graphics.DrawLine(p1, CInt(Urs.Y), CInt(Urs.X), CInt(Sys.Y), CInt(Sys.X))
                    e.Graphics.DrawLine(p1, CInt(Urs.Y), CInt(Urs.X), CInt(Sye.Y), CInt(Sye.X))
                    e.Graphics.DrawLine(p1, CInt(Mys.Y), CInt(Mys.X), CInt(Mas.Y), CInt(Mas.X))
                    e.Graphics.DrawLine(p1, CInt(Mys.Y), CInt(Mys.X), CInt(Mae.Y), CInt(Mae.X))
                End If

            Else
                ' In this branch points are drawn as stored (X, Y), with the same DSw, style and
                ' arrowhead rules as above.
                If DSw <> 1 And DSw <> 3 Then
                    e.Graphics.DrawLine(p1, CInt(UEs.X), CInt(UEs.Y), CInt(UEe.X), CInt(UEe.Y))
                Else
                    e.Graphics.DrawLine(p1, CInt(UEsD.X), CInt(UEsD.Y), CInt(UEe.X), CInt(UEe.Y))
                End If
                If DSw <> 2 And DSw <> 3 Then
                    e.Graphics.DrawLine(p1, CInt(SHs.X), CInt(SHs.Y), CInt(SHe.X), CInt(SHe.Y))
                Else
                    e.Graphics.DrawLine(p1, CInt(SHsD.X), CInt(SHsD.Y), CInt(SHe.X), CInt(SHe.Y))
                End If
                If Yatype = 2 Then
                    e.Graphics.DrawLine(p1, CInt(Urs.X), CInt(Urs.Y), CInt(Mys.X), CInt(Mys.Y))
                Else
                    e.Graphics.DrawLine(p1, CInt(Ure.X), CInt(Ure.Y), CInt(Cry.X), CInt(Cry.Y))
                End If
                If (((CInt(Urs.Y) - CInt(Mys.Y)) ^ 2 + (CInt(Urs.X) - CInt(Mys.X)) ^ 2) ^ 0.5 > YKe * 2 Or Yatype <> 2) Then
                    e.Graphics.DrawLine(p1, CInt(Urs.X), CInt(Urs.Y), CInt(Sys.X), CInt(Sys.Y))
                    e.Graphics.DrawLine(p1, CInt(Urs.X), CInt(Urs.Y), CInt(Sye.X), CInt(Sye.Y))
                    e.Graphics.DrawLine(p1, CInt(Mys.X), CInt(Mys.Y), CInt(Mas.X), CInt(Mas.Y))
                    e.Graphics.DrawLine(p1, CInt(Mys.X), CInt(Mys.Y), CInt(Mae.X), CInt(Mae.Y))
                End If
            End If
            
            Dim θ As Double
            ' The angle is taken in the same axis order used for drawing, so the rotated text
            ' follows the dimension line as it appears.
            If IkeihoukouSw = 0 Then
                θ = Getθ(Urs.Y, Urs.X, Mys.Y, Mys.X)
            Else
                θ = Getθ(Urs.X, Urs.Y, Mys.X, Mys.Y)
            End If
            ' Getθ returns -90 to 90. An angle strictly between 89 and 91 gets 180 added, so a
            ' vertical line (90) rotates the text by 270.
            If θ < 1 Then
            ElseIf θ > 89 And θ < 91 Then
                θ = θ + 180
            End If
            ' Near/Far alignment places the text's bottom-left corner at the drawing origin, so
            ' the text sits on the anchor side rather than hanging below it.
            Dim sf As New StringFormat()
            sf.Alignment = StringAlignment.Near
            sf.LineAlignment = StringAlignment.Far
            If IkeihoukouSw = 0 Then
                If sSW = 1 Then
                    e.Graphics.DrawString(sMoji, myFont, Brushes.Black, SunpoStr.Y, SunpoStr.X, sf)
                    e.Graphics.DrawString(sMoji, myFont, Brushes.Black, SunpoStr.Y, SunpoStr.X)
                End If
                ' Translating to the anchor and then rotating turns the text about its own anchor
                ' point instead of the Graphics origin.
                e.Graphics.TranslateTransform(SunpoStr.Y, SunpoStr.X)
                e.Graphics.RotateTransform(θ)
                If sSW = 1 Then
                    e.Graphics.DrawString(sMoji, myFont, Brushes.Black, 0, 0)
                End If
                e.Graphics.DrawString(sMoji, myFont, myBrush, 0, 0, sf)
                ' Rotation is undone before translation, the reverse of the order applied, which
                ' restores the transform for later drawing with the same Graphics.
                e.Graphics.RotateTransform(-θ)
                e.Graphics.TranslateTransform(-SunpoStr.Y, -SunpoStr.X)
            Else
                If sSW = 1 Then
                    e.Graphics.DrawString(sMoji, myFont, Brushes.Black, SunpoStr.X, SunpoStr.Y, sf)
                    e.Graphics.DrawString(sMoji, myFont, Brushes.Black, SunpoStr.X, SunpoStr.Y)
                End If
                e.Graphics.TranslateTransform(SunpoStr.X, SunpoStr.Y)
                e.Graphics.RotateTransform(θ)
                If sSW = 1 Then
                    e.Graphics.DrawString(sMoji, myFont, Brushes.Black, 0, 0)
                End If
                e.Graphics.DrawString(sMoji, myFont, myBrush, 0, 0, sf)
                e.Graphics.RotateTransform(-θ)
                e.Graphics.TranslateTransform(-SunpoStr.X, -SunpoStr.Y)
            End If
            ' All four GDI objects were created by this call and are released here.
            sf.Dispose()
            myFont.Dispose()
            p1.Dispose()
            myBrush.Dispose()
        End With
        Return 0
    End Function
    ''' <summary>
    ''' Draws an arrow from A to B in color Clr, using points as stored (X, Y) with no axis swap.
    ''' Yatype 1 draws a head only at B; 2 and 3 draw heads at both ends with opposite orientation.
    ''' It always returns 0.
    ''' </summary>
    Public Function DrawYa(ByVal AX As Double, ByVal AY As Double, ByVal BX As Double, ByVal BY As Double, ByVal Moji As String, ByVal Value As Double, ByVal USSw As Integer, ByVal Clr As System.Drawing.Color, ByVal e As System.Windows.Forms.PaintEventArgs, Optional ByVal HouSw As Integer = 0, Optional ByVal MojiSukimaSw As Integer = 0, Optional ByVal Yatype As Integer = 1) As Object
        Dim YaEs As PointF_
        Dim YaEe As PointF_
        Dim W1s As PointF_
        Dim W1e As PointF_
        Dim W2s As PointF_
        Dim W2e As PointF_
        Dim W2eB As PointF_
        Dim YaBar As PointF_
        Dim YaSen As PointF_
        Dim Yaline As PointF_
        Dim Msw As Integer
        Dim aez As Double
        Dim KASw As Integer
        KASw = 1
        Dim FgStr As String
        FgStr = ","
        Dim sMoji As String
        If Value < -9999998.9999 Then
            sMoji = Moji
        Else
            sMoji = Moji & FormatFY(Value, 0, 0, 0, 0, 0, 0, KASw, FgStr)
        End If
        
        Msw = LenB(sMoji)
        Dim Fs As Integer = 11
        With e.Graphics
            Dim myFont As New Font("ＭＳ ゴシック", Fs)
            Dim MS As SizeF = .MeasureString(sMoji, myFont)
            aez = MS.Width
            Dim p1 As New System.Drawing.Pen(Clr)
            Dim myBrush As New System.Drawing.SolidBrush(Clr)
            Dim YaK As Double
            YaK = 4
            Dim YaKe As Double
            YaKe = 6
            Dim Bar As Double
            Bar = 8
            Dim Haji As Integer
            ' Haji flips the sign of every sideways offset, mirroring the heads' construction to
            ' the other side of the line.
            If HouSw = 0 Then
                Haji = 1
            Else
                Haji = -1
            End If
            funCal_vrt(BX, BY, AX, AY, Haji * -YaK / 2, YaEs.X, YaEs.Y) '内法開始
            funCal_vrt(BX, BY, AX, AY, Haji * +YaK / 2, YaEe.X, YaEe.Y) '内法開始
            ' For style 1 both wing points collapse onto A, and the head at A is skipped when
            ' drawing.
            If Yatype = 1 Then
                W1s.X = AX
                W1s.Y = AY
                W1e.X = AX
                W1e.Y = AY
            ElseIf Yatype = 2 Then
                funCal_vrt(YaEe.X, YaEe.Y, YaEs.X, YaEs.Y, Haji * -YaKe, W1s.X, W1s.Y) '内法開始
                funCal_vrt(YaEs.X, YaEs.Y, YaEe.X, YaEe.Y, Haji * YaKe, W1e.X, W1e.Y) '内法開始
            Else
                funCal_vrt(YaEe.X, YaEe.Y, YaEs.X, YaEs.Y, Haji * YaKe, W1s.X, W1s.Y) '内法開始
                funCal_vrt(YaEs.X, YaEs.Y, YaEe.X, YaEe.Y, Haji * -YaKe, W1e.X, W1e.Y) '内法開始
            End If
            ' W2e and W2eB come from each end with the distance Bar and become the shaft endpoints
            ' only for style 3.
            funCal_hrz(AX, AY, BX, BY, Bar, W2e.X, W2e.Y) '内法開始
            funCal_vrt(AX, AY, BX, BY, Haji * +YaK / 2, YaBar.X, YaBar.Y)
            funCal_vrt(AX, AY, BX, BY, Haji * -YaK / 2, YaSen.X, YaSen.Y)
            ' YaSen
            If Yatype <= 2 Then
                ' The wings at B are built from base points YaK / 2 either side of the line at B,
                ' with the sign order reversed for style 3.
                funCal_vrt(YaSen.X, YaSen.Y, YaBar.X, YaBar.Y, Haji * YaKe, Yaline.X, Yaline.Y)
                funCal_vrt(YaBar.X, YaBar.Y, YaSen.X, YaSen.Y, Haji * -YaKe, W2s.X, W2s.Y)
            Else
                funCal_vrt(YaSen.X, YaSen.Y, YaBar.X, YaBar.Y, Haji * -YaKe, Yaline.X, Yaline.Y)
                funCal_vrt(YaBar.X, YaBar.Y, YaSen.X, YaSen.Y, Haji * YaKe, W2s.X, W2s.Y)
            End If
            funCal_hrz(BX, BY, AX, AY, Bar, W2eB.X, W2eB.Y)
            
            ' Styles 1 and 2 draw the shaft exactly from A to B.
            If Yatype <= 2 Then
                e.Graphics.DrawLine(p1, CInt(AX), CInt(AY), CInt(BX), CInt(BY))
            Else
                e.Graphics.DrawLine(p1, CInt(W2e.X), CInt(W2e.Y), CInt(W2eB.X), CInt(W2eB.Y))
            End If
            ' As in DrawSunpo, a style-2 arrow no longer than 12 on rounded coordinates gets no
            ' heads.
            If (((CInt(AX) - CInt(BX)) ^ 2 + (CInt(AY) - CInt(BY)) ^ 2) ^ 0.5 > YaKe * 2 Or Yatype <> 2) Then
                If Yatype <> 1 Then
                    e.Graphics.DrawLine(p1, CInt(AX), CInt(AY), CInt(W1s.X), CInt(W1s.Y))
                    e.Graphics.DrawLine(p1, CInt(AX), CInt(AY), CInt(W1e.X), CInt(W1e.Y))
                End If
                e.Graphics.DrawLine(p1, CInt(BX), CInt(BY), CInt(Yaline.X), CInt(Yaline.Y))
                e.Graphics.DrawLine(p1, CInt(BX), CInt(BY), CInt(W2s.X), CInt(W2s.Y))
            End If
            myFont.Dispose()
            p1.Dispose()
            myBrush.Dispose()
        End With
        Return 0
    End Function

    ''' <summary>
    ''' Straight-line distance between the two points; (0,0) to (3,4) gives 5.
    ''' </summary>
    Public Function GetSunpoValue(ByVal Ax As Double, ByVal Ay As Double, ByVal Bx As Double, ByVal By As Double) As Double
        
        '--------------------------------------------------------
        '   機能： 寸法の値を求める
        '--------------------------------------------------------
        Dim stSPValue As Double
        
        stSPValue = ((Ax - Bx) ^ 2 + (Ay - By) ^ 2) ^ 0.5
        
        GetSunpoValue = stSPValue
        
    End Function

    ''' <summary>
    ''' Builds a .NET Format$ pattern and pads the result to Haba in Shift_JIS bytes. RLSw = 0 pads
    ''' on the left (right-aligned); any other value pads on the right. A result already at or over
    ''' Haba is returned unpadded.
    ''' </summary>
    Public Function FormatFY(ByVal TargetVal As Double, ByVal Haba As Integer, ByVal Keta As Integer, Optional ByVal YKeta As Integer = 0, Optional ByVal YSw As Integer = 0, Optional ByVal FgSw As Integer = 0, Optional ByVal RLSw As Integer = 0, Optional ByVal KgSw As Integer = 0, Optional ByVal KgStr As String = ",") As String
        
        '--------------------------------------------------------
        '   機能： 値の出力用フォーマット(Haba:全体幅、Keta:少数点以下)
        '--------------------------------------------------------
        Dim stFFY As String
        Dim KetaS As Integer
        
        Dim stShoFmt As String
        Dim i As Integer
        Dim stShoFmt1 As String
        Dim Yspace As Integer
        Dim YPspace As Integer
        Dim stTDisp As String
        Dim nHaba As Integer
        
        KetaS = Marume.SKeta(TargetVal)
        
        '   小数点表示用
        stShoFmt = "0"
        
        ' Grows the pattern one "#" per digit beyond the first, with a KgStr before every third.
        ' With KetaS = 5 the steps are "#0", "##0", "#,##0", "##,##0".
        If KgSw = 1 Then
            For i = 1 To KetaS - 1
                If i Mod 3 = 0 Then stShoFmt = KgStr & stShoFmt
                stShoFmt = "#" & stShoFmt
            Next
        End If
        
        ' Keta zeros after a point; Keta = 0 leaves no decimal part.
        If YSw = 0 Then
            stShoFmt1 = ""
            For i = 0 To Keta - 1
                stShoFmt1 = stShoFmt1 & "0"
            Next
            If stShoFmt1 <> "" Then stShoFmt = stShoFmt & "." & stShoFmt1
        Else
            '   空白付き小数部表示
            '   整数部の右余白はつける（実寸換算では１桁ない場合）
            '   しかし、「例-150-270」ではつけない
            KetaS = Marume.SKeta(TargetVal)
            ' Example: YKeta 3, KetaS 1, Keta 3 gives Yspace 2 and YPspace 1, so "0.00 " is
            ' appended. When Yspace is 0, a space replaces the point.
            Yspace = YKeta - KetaS
            If Yspace < 0 Then Yspace = 0
            YPspace = Keta - Yspace
            If YPspace < 0 Then YPspace = 0
            stShoFmt1 = ""
            For i = 0 To Yspace - 1
                stShoFmt1 = stShoFmt1 & "0"
            Next
     
            stShoFmt1 = stShoFmt1 & Space(YPspace)
            If Yspace = 0 Then
                stShoFmt = stShoFmt & " " & stShoFmt1
            Else
                stShoFmt = stShoFmt & "." & stShoFmt1
            End If
        End If
        
        ' The pattern is applied once here. The plus sign and padding below work on the formatted
        ' text.
        stTDisp = Format$(TargetVal, stShoFmt)
        
        ' Zero and negative values get no "+", even with FgSw = 1.
        If TargetVal > 0 And FgSw = 1 Then stTDisp = "+" & stTDisp
    
        ' Full-width characters count as two bytes here, so padding keeps mixed text aligned by
        ' byte width.
        nHaba = LenB(stTDisp)        ' 全体幅文字列長
        If Haba - nHaba > 0 Then
            If RLSw = 0 Then
                stFFY = Space(Haba - nHaba) & stTDisp
            Else
                stFFY = stTDisp & Space(Haba - nHaba)
            End If
            
        Else
            stFFY = stTDisp
        End If

        Return stFFY
        
    End Function
    ''' <summary>
    ''' Byte length under the Shift_JIS code page: one byte for ASCII and two for typical full-width
    ''' characters.
    ''' </summary>
    Public Function LenB(ByVal stTarget As String) As Integer
        LenB = System.Text.Encoding.GetEncoding("Shift_JIS").GetByteCount(stTarget)
    End Function
    
    ''' <summary>
    ''' Linear interpolation: maps IC on the scale IA..IB to the corresponding value on PA..PB. IC
    ''' outside IA..IB extrapolates.
    ''' </summary>
    Public Function HireiHaibun(ByVal PA As Double, ByVal PB As Double, ByVal IA As Double, ByVal IB As Double, ByVal IC As Double) As Double
        ' Equal IA and IB would divide by zero, so PA is returned when PB equals it, and an error
        ' is shown otherwise.
        If Math.Abs(IB - IA) < 0.0000001 Then
            If Math.Abs(PB - PA) < 0.0000001 Then
                HireiHaibun = PA
            Else
                ' After the message the function returns 0, since nothing is assigned to its
                ' result.
                Call MsgBox("Function HireiHaibunでオーバーフローが発生しました", MsgBoxStyle.Critical, "エラー")
            End If
        Else
            ' Example: PA 10, PB 20, IA 0, IB 4, IC 1 gives 10 + 1/4 × 10 = 12.5.
            HireiHaibun = PA + (IC - IA) / (IB - IA) * (PB - PA)
        End If
    End Function
    
    Public Function Radians(ByVal Kakudo As Double) As Double
        Radians = Kakudo * Math.PI / 180
    End Function
    
    Public Function Degrees(ByVal Radian As Double) As Double
        Degrees = Radian / Math.PI * 180
    End Function
    
    ''' <summary>
    ''' Returns the line's slope angle in degrees from -90 to 90. Swapping A and B gives the same
    ''' result, so direction is not distinguished.
    ''' </summary>
    Public Function Getθ(ByVal Ax As Double, ByVal Ay As Double, ByVal Bx As Double, ByVal By As Double) As Double
        '--------------------------------------------------
        '   機能：ＡからＢ座標までの角度を求める
        '--------------------------------------------------
        Dim tx As Double
        Dim ty As Double
        
        Dim sθ As Double
        '   棒の角度を求める
        tx = Ax - Bx
        ty = Ay - By
        ' A near-zero X difference would make the division unstable, so such lines count as
        ' exactly 90 degrees.
        If Math.Abs(tx) < 0.000001 Then
            sθ = 90#
        Else
            ' Example: A (0,0), B (10,10) gives ty / tx = 1, so 45 degrees.
            sθ = Math.Atan(ty / tx)
            sθ = Degrees(sθ)
        End If
        Getθ = sθ
    
    End Function
    
    ''' <summary>
    ''' Scans SlitPar from N - 1 up to frmMain.GetRNum1 - 1 and returns the first index whose N is
    ''' positive. When none is found it returns 0, the same value as a hit at index 0.
    ''' </summary>
    Public Function GetYokoSlitN(ByVal N As Integer) As Integer
        '------------------------------------------------------
        'V加算スリット追加
        '   機能：隣のスリットを取得→入力されていればその値、なければ「０」
        '------------------------------------------------------
        Dim i As Integer
        For i = N - 1 To frmMain.GetRNum1 - 1
            If SlitPar(i).N > 0 Then
                GetYokoSlitN = i
                Exit Function
            End If
        Next
        GetYokoSlitN = 0
    End Function
    ''' <summary>
    ''' ChkUme yields -1 only when KType &lt;= 2 and 1 only otherwise. So the first filled room
    ''' either returns 1 (KType above 2) or shows the message and returns 0 (KType 2 or less). A
    ''' grid with no filled room returns 0.
    ''' </summary>
    Public Function ChkUmeAll() As Integer
        '--------------------------------------------------------
        '   機能：すべてに埋があるかどうか
        '--------------------------------------------------------
        'V異形埋
        Dim kai As Integer
        Dim Ro As Integer
        For kai = 0 To RNumA - 1
            For Ro = 0 To RNum1 - 1
                If ChkUme(kai, Ro) = 1 Then      '普通埋
                    ChkUmeAll = 1
                    Exit Function
                ElseIf ChkUme(kai, Ro) = -1 Then  '異形埋
                    If KType <= 2 Then
                        MsgBox("室の充填チェックは異形函以外では無効です[ChkUmeAll]", MsgBoxStyle.OkOnly, "計算時エラー")
                        ChkUmeAll = 0
                        Exit Function
                    End If
                End If
            Next
        Next
        ChkUmeAll = 0
        
    End Function
    ''' <summary>
    ''' Returns 1 only for the last row index (RNumA - 1) when KType is 1 or 4; every other case
    ''' returns 0.
    ''' </summary>
    Public Function ChkYusui(ByVal i As Integer, ByVal J As Integer) As Integer
        '--------------------------------------------------
        '   機能：有出チェック
        '--------------------------------------------------
        'V有出見切対応
        '   有出構造割り振り変数 1:あり、 0:なし
        
        If KType = 1 Or KType = 4 Then
            If i <> RNumA - 1 Then
                ChkYusui = 0
            Else
                ChkYusui = 1
            End If
        Else
            ChkYusui = 0
        End If
    
    End Function
    
    ''' <summary>
    ''' The sign of a filled result depends only on KType, with 2 or less meaning -1.
    ''' </summary>
    Public Function ChkUme(ByVal i As Integer, ByVal J As Integer) As Integer
        '--------------------------------------------------------
        '   機能：埋があるかどうか返す
        '   戻り値：　0 : 普通の室／1：普通の埋／-1：異形の埋
        '--------------------------------------------------------
        If FB.UmeFlg(i, J) = 1 Then
            If KType <= 2 Then
                ChkUme = -1
            Else
                ChkUme = 1
            End If
        Else
            ChkUme = 0
        End If
    End Function
    
    ''' <summary>
    ''' Only Men entries of Type 1 are checked. It returns 1 at the first one whose cell has any
    ''' floor (ChkFB above 0), otherwise 0.
    ''' </summary>
    Public Function ChkFBAll() As Integer
        Dim i As Integer
        
        For i = 0 To MenN - 1
            If Men(i).Type = 1 Then
                If ChkFB(Men(i).VNo, Men(i).HNo) > 0 Then
                    ChkFBAll = 1
                    Exit Function
                End If
            End If
        Next
        ChkFBAll = 0
        
    End Function
    
    ''' <summary>
    ''' Checks Men entries of Type 1 or 4 and returns 1 as soon as ChkSB reports a positive result
    ''' for one, otherwise 0.
    ''' </summary>
    Public Function ChkSBAll() As Integer
        '--------------------------------------------------------
        '   機能：床が敷砂利（敷砂利の想定がない仮名格子は除く）
        '--------------------------------------------------------
        Dim i As Integer
        
        For i = 0 To MenN - 1
            If Men(i).Type = 1 Or Men(i).Type = 4 Then
                If ChkSB(Men(i).VNo, Men(i).HNo, Men(i).ZoAA) > 0 Then
                    ChkSBAll = 1
                    Exit Function
                End If
            End If
        Next
        ChkSBAll = 0
        
    End Function
    
    ''' <summary>
    ''' Same scan over Men entries of Type 1 or 4, returning 1 at the first positive ChkOsa result.
    ''' </summary>
    Public Function ChkOsaAll() As Integer
        '--------------------------------------------------------
        '   機能：押さえ
        '--------------------------------------------------------
        Dim i As Integer
        
        For i = 0 To MenN - 1
            If Men(i).Type = 1 Or Men(i).Type = 4 Then     '函？
                If ChkOsa(Men(i).VNo, Men(i).HNo, Men(i).ZoAA) > 0 Then
                    ChkOsaAll = 1
                    Exit Function
                End If
            End If
        Next
        ChkOsaAll = 0
        
    End Function
    
    ''' <summary>
    ''' Classifies the floor of cell (i, J) by FB.BalAtu against the threshold Atu.Hanti, with a
    ''' 0.0001 tolerance at both limits.
    ''' </summary>
    Public Function ChkFB(ByVal i As Integer, ByVal J As Integer) As Integer
        '--------------------------------------------------------
        '   機能：床があるかどうか返す
        '   戻り値：　0 : なし／1：敷砂利／2：敷石
        '--------------------------------------------------------
        'V異形箇所の床張り
        If FB.UmeFlg(i, J) = 1 And ChkUme(i, J) <> 0 Then
            ' ChkUme is nonzero exactly when UmeFlg is 1, so any filled room reports no floor
            ' whatever its BalAtu.
            ChkFB = 0
        
        ElseIf FB.BalAtu(i, J) > 0.0001 And FB.BalAtu(i, J) < Atu.Hanti - 0.0001 Then
            ' A thickness above about 0 but below Hanti is class 1.
            ChkFB = 1
            
        ElseIf FB.BalAtu(i, J) > Atu.Hanti - 0.0001 Then
            ' A thickness from Hanti - 0.0001 upward is class 2; zero or negative thickness falls
            ' through to 0.
            ChkFB = 2
        Else
            ChkFB = 0
        End If
        
    End Function

End Module
